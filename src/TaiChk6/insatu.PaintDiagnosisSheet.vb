' Draws up to two ruled tables onto the given Graphics, starting at the shared vertical cursor
' _currentY and leaving it below whatever was drawn, so later painting continues underneath. The
' first table is drawn only when DanperUMUchk and _isLeftSide are both set. It shows DanperName
' and two blocks of three rows, filled from _leftGrid, _rightGrid and the DanperBairitu
' multiplier. The second table is drawn only when Danper2UMUchk and _isRightSide are both set. It
' lists the delimited rows held in ListBox3 and pads the list to ten rows. When TaiShindan is 2,
' both tables also fill their last column, and any runtime error diverts to a handler that draws a
' large silver message before the shared disposal at the end.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits Form

    ''' <summary>
    ''' Reads and overwrites the fields _currentY, _startY, _bottomOffset and _currentText, so the
    ''' caller must set _currentY to the top of the free space before calling and can read it
    ''' afterwards.
    ''' </summary>
    Private Sub PaintDiagnosisSheet(ByVal g As Graphics)

        Dim pout As New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim brush1 As SolidBrush
        Dim Font1 As Font
        Dim FontSize As Single
        Dim M_Space As SizeF                'モニター上の文字列の大きさ
        Dim lngWariai() As Single
        Dim sf1 As New StringFormat
        Dim strS1 As String
        Dim ss As Integer

        brush1 = New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
        FontSize = 9
        Font1 = New Font(SharedState.InsatuFont, FontSize, FontStyle.Regular)
        ' Only indices 1 to 4 are used, as the x1, y1, x2 and y2 of one line; index 0 stays
        ' unused.
        ReDim lngWariai(4)
        strS1 = ""

        ' Any runtime error from here on jumps to Err1, which draws a notice and then falls
        ' through to the disposal at L999.
        On Error GoTo Err1

        ' When the first table is turned off, control jumps straight to the second table at L900.
        If SharedState.DanperUMUchk = False Then
            GoTo L900
        End If


        If _isLeftSide = False Then
            GoTo L900
        End If

        FontSize = 9
        ' The old font is disposed before it is replaced, so its GDI handle is not left open.
        Font1.Dispose()
        Font1 = New Font(SharedState.InsatuFont, FontSize, FontStyle.Regular)

        _currentText = Messages.iyv
        ' Only the Height of this measurement is used by the next two DrawString calls, to centre
        ' their text on _currentY; all strings share Font1, so the height fits them too.
        M_Space = g.MeasureString(_currentText, Font1, 5000, sf1)
        pout.Width = 0.3
        ' Leaves a gap of 8 above the table. _startY records the top edge so the outer vertical
        ' borders drawn at the end can run from it.
        _currentY = _currentY + 8
        _startY = _currentY
        ' The outer frame uses pen width 0.3 and the inner rules use 0.1; the width is switched
        ' back and forth on the same pen.
        g.DrawLine(pout, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)
        _currentY = _currentY + 4
        _currentText = Messages.jsn
        g.DrawString(_currentText, Font1, Brushes.Black, CSng((SharedState.PLeft + 15)), CSng(_currentY - M_Space.Height / 2))
        _currentText = SharedState.DanperName
        g.DrawString(_currentText, Font1, Brushes.Black, CSng((SharedState.PLeft + 90)), CSng(_currentY - M_Space.Height / 2))
        pout.Width = 0.1
        _currentY = _currentY + 4
        ' Marks the bottom of the name row. The column separators drawn at the end start here, so
        ' they do not cut through the name row.
        _bottomOffset = _currentY

        g.DrawLine(pout, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)
        _currentY = _currentY + 4

        _currentText = Messages.jso
        M_Space = g.MeasureString(_currentText, Font1, 5000, sf1)
        ' Each heading is centred between two column separators by drawing at centre minus half
        ' its width. The separators sit at 0, 15, 60, 100, 140, 160 and 180 from PLeft, which
        ' gives centres of 7.5, 37.5, 80, 120, 150 and 170.
        g.DrawString(_currentText, Font1, Brushes.Black, CSng(SharedState.PLeft + 7.5 - M_Space.Width / 2), CSng(_currentY - M_Space.Height / 2))
        _currentText = Messages.jsp
        M_Space = g.MeasureString(_currentText, Font1, 5000, sf1)
        g.DrawString(_currentText, Font1, Brushes.Black, CSng(SharedState.PLeft + 37.5 - M_Space.Width / 2), CSng(_currentY - M_Space.Height / 2))
        _currentText = Messages.jsq
        M_Space = g.MeasureString(_currentText, Font1, 5000, sf1)
        g.DrawString(_currentText, Font1, Brushes.Black, CSng(SharedState.PLeft + 80 - M_Space.Width / 2), CSng(_currentY - M_Space.Height / 2))
        _currentText = Messages.jsr
        M_Space = g.MeasureString(_currentText, Font1, 5000, sf1)
        g.DrawString(_currentText, Font1, Brushes.Black, CSng(SharedState.PLeft + 120 - M_Space.Width / 2), CSng(_currentY - M_Space.Height / 2))
        _currentText = Messages.jpy
        M_Space = g.MeasureString(_currentText, Font1, 5000, sf1)
        ' Offsets of -1.5 and +1.5 stack two short lines in one row: these go in the upper half,
        ' and the ones at 80 onward go in the lower half.
        g.DrawString(_currentText, Font1, Brushes.Black, CSng(SharedState.PLeft + 150 - M_Space.Width / 2), CSng(_currentY - 1.5 - M_Space.Height / 2))

        ' The column from 160 to 180 is filled only when TaiShindan is 2. Its separator at 160 is
        ' drawn in every case, so otherwise the column stays empty.
        If SharedState.TaiShindan = 2 Then
            _currentText = Messages.jss
            M_Space = g.MeasureString(_currentText, Font1, 5000, sf1)
            g.DrawString(_currentText, Font1, Brushes.Black, CSng(SharedState.PLeft + 170 - M_Space.Width / 2), CSng(_currentY - 1.5 - M_Space.Height / 2))
        End If
        _currentText = Messages.ign
        M_Space = g.MeasureString(_currentText, Font1, 5000, sf1)
        g.DrawString(_currentText, Font1, Brushes.Black, CSng(SharedState.PLeft + 150 - M_Space.Width / 2), CSng(_currentY + 1.5 - M_Space.Height / 2))

        If SharedState.TaiShindan = 2 Then
            _currentText = Messages.jnb
            M_Space = g.MeasureString(_currentText, Font1, 5000, sf1)
            g.DrawString(_currentText, Font1, Brushes.Black, CSng(SharedState.PLeft + 170 - M_Space.Width / 2), CSng(_currentY + 1.5 - M_Space.Height / 2))
        End If


        _currentY = _currentY + 4
        g.DrawLine(pout, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)
        _currentY = _currentY + 3

        ' Each block holds three sub-rows, read from grid row indices 3, 2 and 1 in turn. Column
        ' index 0 feeds the first block and index 1 feeds the second. A value of zero or less
        ' leaves that cell blank.
        If _leftGrid(3, 0) > 0 Then
            _currentText = Messages.jst
            ' The label starts at +65. The number assigned next is converted to text implicitly
            ' and drawn with its right edge at +90, which keeps the whole cell inside the 60 to
            ' 100 column. For example, a value 90 units wide would be drawn starting at +0 from
            ' its own right edge at +90.
            g.DrawString(_currentText, Font1, Brushes.Black, CSng(SharedState.PLeft + 65), CSng(_currentY - M_Space.Height / 2))
            _currentText = _leftGrid(3, 0)
            M_Space = g.MeasureString(_currentText, Font1, 5000, sf1)
            g.DrawString(_currentText, Font1, Brushes.Black, CSng(SharedState.PLeft + 90 - M_Space.Width), CSng(_currentY - M_Space.Height / 2))
        End If
        ' The right-hand grid uses the same layout shifted into the 100 to 140 column: the label
        ' starts at +105 and the value is right-aligned at +130.
        If _rightGrid(3, 0) > 0 Then
            _currentText = Messages.jst
            g.DrawString(_currentText, Font1, Brushes.Black, CSng(SharedState.PLeft + 105), CSng(_currentY - M_Space.Height / 2))
            _currentText = _rightGrid(3, 0)
            M_Space = g.MeasureString(_currentText, Font1, 5000, sf1)
            g.DrawString(_currentText, Font1, Brushes.Black, CSng(SharedState.PLeft + 130 - M_Space.Width), CSng(_currentY - M_Space.Height / 2))
        End If

        _currentY = _currentY + 3
        ' This rule spans only 60 to 140, so the sub-rows divide the two grid columns while the
        ' label and multiplier columns stay as one tall cell.
        g.DrawLine(pout, CSng(SharedState.PLeft + 60), _currentY, CSng(SharedState.PLeft + 140), _currentY)
        _currentY = _currentY + 3

        pout.Width = 0.3

        ' Draws a vertical stroke at +8 plus two diagonals that meet at +6. Together they outline
        ' a small left-pointing triangle that marks the first block.
        g.DrawLine(pout, CSng(SharedState.PLeft + 8), _currentY - 2, CSng(SharedState.PLeft + 8), _currentY + 2)

        g.DrawLine(pout, CSng(SharedState.PLeft + 6), _currentY, CSng(SharedState.PLeft + 8), _currentY - 2)
        g.DrawLine(pout, CSng(SharedState.PLeft + 6), _currentY, CSng(SharedState.PLeft + 8), _currentY + 2)

        pout.Width = 0.1

        _currentText = Messages.jsu
        M_Space = g.MeasureString(_currentText, Font1, 5000, sf1)
        g.DrawString(_currentText, Font1, Brushes.Black, CSng(SharedState.PLeft + 37.5 - M_Space.Width / 2), CSng(_currentY - M_Space.Height / 2))
        If _leftGrid(2, 0) > 0 Then
            _currentText = Messages.jsv
            g.DrawString(_currentText, Font1, Brushes.Black, CSng(SharedState.PLeft + 65), CSng(_currentY - M_Space.Height / 2))
            _currentText = _leftGrid(2, 0)
            M_Space = g.MeasureString(_currentText, Font1, 5000, sf1)
            g.DrawString(_currentText, Font1, Brushes.Black, CSng(SharedState.PLeft + 90 - M_Space.Width), CSng(_currentY - M_Space.Height / 2))
        End If
        If _rightGrid(2, 0) > 0 Then
            _currentText = Messages.jsv
            g.DrawString(_currentText, Font1, Brushes.Black, CSng(SharedState.PLeft + 105), CSng(_currentY - M_Space.Height / 2))
            _currentText = _rightGrid(2, 0)
            M_Space = g.MeasureString(_currentText, Font1, 5000, sf1)
            g.DrawString(_currentText, Font1, Brushes.Black, CSng(SharedState.PLeft + 130 - M_Space.Width), CSng(_currentY - M_Space.Height / 2))
        End If

        ' The multiplier is formatted with the Messages.ieo pattern and left-padded to ten
        ' characters. It is then drawn with its right edge at +153, and the TaiShindan value below
        ' it with its right edge at +173.
        _currentText = Format(SharedState.DanperBairitu, Messages.ieo)
        _currentText = Space(10 - Len(_currentText)) & _currentText
        M_Space = g.MeasureString(_currentText, Font1, 5000, sf1)
        g.DrawString(_currentText, Font1, Brushes.Black, CSng(SharedState.PLeft + 153 - M_Space.Width), CSng(_currentY - M_Space.Height / 2))

        If SharedState.TaiShindan = 2 Then
            ' This value is converted to text implicitly, without the Messages.ieo pattern applied
            ' to the value above it.
            _currentText = SharedState.DanperBairitu1
            _currentText = Space(10 - Len(_currentText)) & _currentText
            M_Space = g.MeasureString(_currentText, Font1, 5000, sf1)
            g.DrawString(_currentText, Font1, Brushes.Black, CSng(SharedState.PLeft + 173 - M_Space.Width), CSng(_currentY - M_Space.Height / 2))
        End If

        _currentY = _currentY + 3
        g.DrawLine(pout, CSng(SharedState.PLeft + 60), _currentY, CSng(SharedState.PLeft + 140), _currentY)
        _currentY = _currentY + 3
        If _leftGrid(1, 0) > 0 Then
            _currentText = Messages.jsw
            g.DrawString(_currentText, Font1, Brushes.Black, CSng(SharedState.PLeft + 65), CSng(_currentY - M_Space.Height / 2))
            _currentText = _leftGrid(1, 0)
            M_Space = g.MeasureString(_currentText, Font1, 5000, sf1)
            g.DrawString(_currentText, Font1, Brushes.Black, CSng(SharedState.PLeft + 90 - M_Space.Width), CSng(_currentY - M_Space.Height / 2))
        End If
        If _rightGrid(1, 0) > 0 Then
            _currentText = Messages.jsw
            g.DrawString(_currentText, Font1, Brushes.Black, CSng(SharedState.PLeft + 105), CSng(_currentY - M_Space.Height / 2))
            _currentText = _rightGrid(1, 0)
            M_Space = g.MeasureString(_currentText, Font1, 5000, sf1)
            g.DrawString(_currentText, Font1, Brushes.Black, CSng(SharedState.PLeft + 130 - M_Space.Width), CSng(_currentY - M_Space.Height / 2))
        End If


        _currentY = _currentY + 3
        ' This full-width rule separates the first block of three sub-rows from the second.
        g.DrawLine(pout, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)
        _currentY = _currentY + 3

        If _leftGrid(3, 1) > 0 Then
            _currentText = Messages.jst
            g.DrawString(_currentText, Font1, Brushes.Black, CSng(SharedState.PLeft + 65), CSng(_currentY - M_Space.Height / 2))
            _currentText = _leftGrid(3, 1)
            M_Space = g.MeasureString(_currentText, Font1, 5000, sf1)
            g.DrawString(_currentText, Font1, Brushes.Black, CSng(SharedState.PLeft + 90 - M_Space.Width), CSng(_currentY - M_Space.Height / 2))
        End If

        If _rightGrid(3, 1) > 0 Then
            _currentText = Messages.jst
            g.DrawString(_currentText, Font1, Brushes.Black, CSng(SharedState.PLeft + 105), CSng(_currentY - M_Space.Height / 2))
            _currentText = _rightGrid(3, 1)
            M_Space = g.MeasureString(_currentText, Font1, 5000, sf1)
            g.DrawString(_currentText, Font1, Brushes.Black, CSng(SharedState.PLeft + 130 - M_Space.Width), CSng(_currentY - M_Space.Height / 2))
        End If

        _currentY = _currentY + 3
        g.DrawLine(pout, CSng(SharedState.PLeft + 60), _currentY, CSng(SharedState.PLeft + 140), _currentY)
        _currentY = _currentY + 3

        pout.Width = 0.3
        g.DrawLine(pout, CSng(SharedState.PLeft + 8), _currentY - 2, CSng(SharedState.PLeft + 8), _currentY + 2)

        g.DrawLine(pout, CSng(SharedState.PLeft + 6), _currentY, CSng(SharedState.PLeft + 8), _currentY - 2)
        g.DrawLine(pout, CSng(SharedState.PLeft + 6), _currentY, CSng(SharedState.PLeft + 8), _currentY + 2)


        ' Fills the triangle marker for the second block with ten vertical strokes that widen
        ' toward +8. Stroke ss sits at x = 6 + 0.2·ss and spans ±0.2·ss around _currentY. For
        ' example, ss = 5 gives x = +7 spanning ±1, and ss = 10 meets the outline at +8, ±2.
        For ss = 1 To 10
            lngWariai(1) = SharedState.PLeft + 6 + (2 * ss) / 10
            lngWariai(2) = _currentY - ((2 * ss) / 10)
            lngWariai(3) = SharedState.PLeft + 6 + (2 * ss) / 10
            lngWariai(4) = _currentY + ((2 * ss) / 10)
            g.DrawLine(pout, lngWariai(1), lngWariai(2), lngWariai(3), lngWariai(4))
        Next ss

        pout.Width = 0.1

        _currentText = Messages.jsx
        M_Space = g.MeasureString(_currentText, Font1, 5000, sf1)
        g.DrawString(_currentText, Font1, Brushes.Black, CSng(SharedState.PLeft + 37.5 - M_Space.Width / 2), CSng(_currentY - M_Space.Height / 2))
        If _leftGrid(2, 1) > 0 Then
            _currentText = Messages.jsv
            g.DrawString(_currentText, Font1, Brushes.Black, CSng(SharedState.PLeft + 65), CSng(_currentY - M_Space.Height / 2))
            _currentText = _leftGrid(2, 1)
            M_Space = g.MeasureString(_currentText, Font1, 5000, sf1)
            g.DrawString(_currentText, Font1, Brushes.Black, CSng(SharedState.PLeft + 90 - M_Space.Width), CSng(_currentY - M_Space.Height / 2))
        End If

        If _rightGrid(2, 1) > 0 Then
            _currentText = Messages.jsv
            g.DrawString(_currentText, Font1, Brushes.Black, CSng(SharedState.PLeft + 105), CSng(_currentY - M_Space.Height / 2))
            _currentText = _rightGrid(2, 1)
            M_Space = g.MeasureString(_currentText, Font1, 5000, sf1)
            g.DrawString(_currentText, Font1, Brushes.Black, CSng(SharedState.PLeft + 130 - M_Space.Width), CSng(_currentY - M_Space.Height / 2))
        End If

        ' The second block shows twice the multiplier. For example, a DanperBairitu of 1.5 prints
        ' as 3, formatted with Messages.ieo.
        _currentText = Format(SharedState.DanperBairitu * 2, Messages.ieo)
        _currentText = Space(10 - Len(_currentText)) & _currentText
        M_Space = g.MeasureString(_currentText, Font1, 5000, sf1)
        g.DrawString(_currentText, Font1, Brushes.Black, CSng(SharedState.PLeft + 153 - M_Space.Width), CSng(_currentY - M_Space.Height / 2))

        If SharedState.TaiShindan = 2 Then
            _currentText = SharedState.DanperBairitu1 * 2
            _currentText = Space(10 - Len(_currentText)) & _currentText
            M_Space = g.MeasureString(_currentText, Font1, 5000, sf1)
            g.DrawString(_currentText, Font1, Brushes.Black, CSng(SharedState.PLeft + 173 - M_Space.Width), CSng(_currentY - M_Space.Height / 2))
        End If

        _currentY = _currentY + 3
        g.DrawLine(pout, CSng(SharedState.PLeft + 60), _currentY, CSng(SharedState.PLeft + 140), _currentY)
        _currentY = _currentY + 3

        If _leftGrid(1, 1) > 0 Then
            _currentText = Messages.jsw
            g.DrawString(_currentText, Font1, Brushes.Black, CSng(SharedState.PLeft + 65), CSng(_currentY - M_Space.Height / 2))
            _currentText = _leftGrid(1, 1)
            M_Space = g.MeasureString(_currentText, Font1, 5000, sf1)
            g.DrawString(_currentText, Font1, Brushes.Black, CSng(SharedState.PLeft + 90 - M_Space.Width), CSng(_currentY - M_Space.Height / 2))
        End If

        If _rightGrid(1, 1) > 0 Then
            _currentText = Messages.jsw
            g.DrawString(_currentText, Font1, Brushes.Black, CSng(SharedState.PLeft + 105), CSng(_currentY - M_Space.Height / 2))
            _currentText = _rightGrid(1, 1)
            M_Space = g.MeasureString(_currentText, Font1, 5000, sf1)
            g.DrawString(_currentText, Font1, Brushes.Black, CSng(SharedState.PLeft + 130 - M_Space.Width), CSng(_currentY - M_Space.Height / 2))
        End If

        pout.Width = 0.3

        ' Closes the table: a bottom border, plus left and right borders from _startY. The inner
        ' separators follow, running from _bottomOffset to the same bottom edge.
        _currentY = _currentY + 3
        g.DrawLine(pout, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)
        g.DrawLine(pout, CSng(SharedState.PLeft), _startY, CSng(SharedState.PLeft), _currentY)
        g.DrawLine(pout, CSng(SharedState.PLeft + 180), _startY, CSng(SharedState.PLeft + 180), _currentY)
        pout.Width = 0.1


        g.DrawLine(pout, CSng(SharedState.PLeft + 15), _bottomOffset, CSng(SharedState.PLeft + 15), _currentY)
        g.DrawLine(pout, CSng(SharedState.PLeft + 60), _bottomOffset, CSng(SharedState.PLeft + 60), _currentY)
        g.DrawLine(pout, CSng(SharedState.PLeft + 100), _bottomOffset, CSng(SharedState.PLeft + 100), _currentY)
        g.DrawLine(pout, CSng(SharedState.PLeft + 140), _bottomOffset, CSng(SharedState.PLeft + 140), _currentY)
        g.DrawLine(pout, CSng(SharedState.PLeft + 160), _bottomOffset, CSng(SharedState.PLeft + 160), _currentY)
L900:

        ' The second table is drawn only when it is enabled and this is the right side; otherwise
        ' control jumps to cleanup.
        If SharedState.Danper2UMUchk = False Then
            GoTo L999
        End If
        If _isRightSide = False Then
            GoTo L999
        End If

        FontSize = 9
        Font1.Dispose()
        Font1 = New Font(SharedState.InsatuFont, FontSize, FontStyle.Regular)
        pout.Width = 0.3
        ' The gap of 5 is taken from wherever _currentY stands, which is below the first table if
        ' it was drawn or at the caller's position if it was not.
        _currentY = _currentY + 5
        _startY = _currentY
        g.DrawLine(pout, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)
        _currentY = _currentY + 4

        _currentText = Messages.jsy
        g.DrawString(_currentText, Font1, Brushes.Black, CSng((SharedState.PLeft + 15)), CSng(_currentY - M_Space.Height / 2))
        pout.Width = 0.1
        _currentY = _currentY + 4
        _bottomOffset = _currentY

        g.DrawLine(pout, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)
        _currentY = _currentY + 4

        _currentText = Messages.jso
        M_Space = g.MeasureString(_currentText, Font1, 5000, sf1)
        g.DrawString(_currentText, Font1, Brushes.Black, CSng(SharedState.PLeft + 7.5 - M_Space.Width / 2), CSng(_currentY - M_Space.Height / 2))
        _currentText = Messages.jsz
        M_Space = g.MeasureString(_currentText, Font1, 5000, sf1)
        ' The second table has separators only at 15, 140 and 160, so this heading is centred at
        ' 77.5, halfway between 15 and 140.
        g.DrawString(_currentText, Font1, Brushes.Black, CSng(SharedState.PLeft + 77.5 - M_Space.Width / 2), CSng(_currentY - M_Space.Height / 2))
        _currentText = Messages.jpy
        M_Space = g.MeasureString(_currentText, Font1, 5000, sf1)
        g.DrawString(_currentText, Font1, Brushes.Black, CSng(SharedState.PLeft + 150 - M_Space.Width / 2), CSng(_currentY - 1.5 - M_Space.Height / 2))

        If SharedState.TaiShindan = 2 Then
            _currentText = Messages.jss
            M_Space = g.MeasureString(_currentText, Font1, 5000, sf1)
            g.DrawString(_currentText, Font1, Brushes.Black, CSng(SharedState.PLeft + 170 - M_Space.Width / 2), CSng(_currentY - 1.5 - M_Space.Height / 2))
        End If
        _currentText = Messages.jmw
        M_Space = g.MeasureString(_currentText, Font1, 5000, sf1)
        g.DrawString(_currentText, Font1, Brushes.Black, CSng(SharedState.PLeft + 150 - M_Space.Width / 2), CSng(_currentY + 1.5 - M_Space.Height / 2))
        If SharedState.TaiShindan = 2 Then
            _currentText = Messages.jmx
            M_Space = g.MeasureString(_currentText, Font1, 5000, sf1)
            g.DrawString(_currentText, Font1, Brushes.Black, CSng(SharedState.PLeft + 170 - M_Space.Width / 2), CSng(_currentY + 1.5 - M_Space.Height / 2))
        End If

        _currentY = _currentY + 4
        g.DrawLine(pout, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)
        _currentY = _currentY + 3
        pout.Width = 0.3


        ' The four strokes form a diamond 6 wide and 3 tall, centred at +7.5 in the marker column.
        lngWariai(1) = SharedState.PLeft + 4.5
        lngWariai(2) = _currentY
        lngWariai(3) = SharedState.PLeft + 7.5
        lngWariai(4) = _currentY + 1.5
        g.DrawLine(pout, lngWariai(1), lngWariai(2), lngWariai(3), lngWariai(4))

        lngWariai(1) = SharedState.PLeft + 4.5
        lngWariai(2) = _currentY
        lngWariai(3) = SharedState.PLeft + 7.5
        lngWariai(4) = _currentY - 1.5
        g.DrawLine(pout, lngWariai(1), lngWariai(2), lngWariai(3), lngWariai(4))


        lngWariai(1) = SharedState.PLeft + 10.5
        lngWariai(2) = _currentY
        lngWariai(3) = SharedState.PLeft + 7.5
        lngWariai(4) = _currentY + 1.5
        g.DrawLine(pout, lngWariai(1), lngWariai(2), lngWariai(3), lngWariai(4))

        lngWariai(1) = SharedState.PLeft + 10.5
        lngWariai(2) = _currentY
        lngWariai(3) = SharedState.PLeft + 7.5
        lngWariai(4) = _currentY - 1.5
        g.DrawLine(pout, lngWariai(1), lngWariai(2), lngWariai(3), lngWariai(4))
        ' ListBox3 must hold at least one item here; with none, indexing item 0 raises an error
        ' and jumps to Err1.
        strS1 = ListBox3.Items(0).ToString

        ' Each item is read as a name, the delimiter Messages.jta, a number, the delimiter again,
        ' and a trailing value. For example, name + delimiter + "1.25" + delimiter + "2" gives the
        ' name at +25, Val("1.25") formatted at +153 and, when TaiShindan is 2, "2" at +173. The
        ' first row is skipped entirely if no delimiter is found.
        If InStr(strS1, Messages.jta) > 0 Then
            _currentText = Strings.Left(strS1, InStr(strS1, Messages.jta) - 1)

            g.DrawString(_currentText, Font1, Brushes.Black, CSng((SharedState.PLeft + 25)), CSng(_currentY - M_Space.Height / 2))

            ' Mid from the delimiter's position + 1 skips exactly one character, so the delimiter
            ' is treated as a single character.
            strS1 = Mid(strS1, InStr(strS1, Messages.jta) + 1)
            _currentText = Format(Val(Strings.Left(strS1, InStr(strS1, Messages.jta) - 1)), Messages.ieo)
            _currentText = Space(10 - Len(_currentText)) & _currentText
            M_Space = g.MeasureString(_currentText, Font1, 5000, sf1)

            g.DrawString(_currentText, Font1, Brushes.Black, CSng(SharedState.PLeft + 153 - M_Space.Width), CSng(_currentY - M_Space.Height / 2))
            If SharedState.TaiShindan = 2 Then
                _currentText = Mid(strS1, InStr(strS1, Messages.jta) + 1)
                _currentText = Space(10 - Len(_currentText)) & _currentText
                M_Space = g.MeasureString(_currentText, Font1, 5000, sf1)

                g.DrawString(_currentText, Font1, Brushes.Black, CSng(SharedState.PLeft + 173 - M_Space.Width), CSng(_currentY - M_Space.Height / 2))
            End If
        End If

        ' Each further item gets its own row, with a rule drawn only from +15 rightward so that
        ' the marker column stays merged. Unlike the first row, these rows have no check for the
        ' delimiter: an item without one gives Left a length of -1, which raises an error and
        ' jumps to Err1.
        If ListBox3.Items.Count <> 1 Then
            For ss = 1 To ListBox3.Items.Count - 1
                _currentY = _currentY + 3
                g.DrawLine(pout, CSng(SharedState.PLeft + 15), _currentY, CSng(SharedState.PLeft + 180), _currentY)
                _currentY = _currentY + 3
                strS1 = ListBox3.Items(ss).ToString
                _currentText = Strings.Left(strS1, InStr(strS1, Messages.jta) - 1)
                g.DrawString(_currentText, Font1, Brushes.Black, CSng((SharedState.PLeft + 25)), CSng(_currentY - M_Space.Height / 2))
                strS1 = Mid(strS1, InStr(strS1, Messages.jta) + 1)
                _currentText = Format(Val(Strings.Left(strS1, InStr(strS1, Messages.jta) - 1)), Messages.ieo)
                _currentText = Space(10 - Len(_currentText)) & _currentText
                M_Space = g.MeasureString(_currentText, Font1, 5000, sf1)

                g.DrawString(_currentText, Font1, Brushes.Black, CSng(SharedState.PLeft + 153 - M_Space.Width), CSng(_currentY - M_Space.Height / 2))
                If SharedState.TaiShindan = 2 Then
                    _currentText = Mid(strS1, InStr(strS1, Messages.jta) + 1)
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    M_Space = g.MeasureString(_currentText, Font1, 5000, sf1)
                    g.DrawString(_currentText, Font1, Brushes.Black, CSng(SharedState.PLeft + 173 - M_Space.Width), CSng(_currentY - M_Space.Height / 2))
                End If
            Next ss
        End If

        ' Adds blank ruled rows until the table holds ten rows. For example, 3 items get 7 blank
        ' rows; 10 or more items get none, so the table grows with the list.
        If ListBox3.Items.Count < 10 Then
            For ss = 1 To 10 - ListBox3.Items.Count
                _currentY = _currentY + 3
                g.DrawLine(pout, CSng(SharedState.PLeft + 15), _currentY, CSng(SharedState.PLeft + 180), _currentY)
                _currentY = _currentY + 3
            Next ss
        End If
        pout.Width = 0.3
        ' The bottom edge sits 3.5 below the last row centre, a little lower than the 3 used
        ' inside the rows.
        _currentY = _currentY + 3.5
        g.DrawLine(pout, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)
        g.DrawLine(pout, CSng(SharedState.PLeft), _startY, CSng(SharedState.PLeft), _currentY)
        g.DrawLine(pout, CSng(SharedState.PLeft + 180), _startY, CSng(SharedState.PLeft + 180), _currentY)
        pout.Width = 0.1
        ' Only three inner separators are drawn here, matching the second table's columns at 15,
        ' 140 and 160.
        g.DrawLine(pout, CSng(SharedState.PLeft + 15), _bottomOffset, CSng(SharedState.PLeft + 15), _currentY)
        g.DrawLine(pout, CSng(SharedState.PLeft + 140), _bottomOffset, CSng(SharedState.PLeft + 140), _currentY)
        g.DrawLine(pout, CSng(SharedState.PLeft + 160), _bottomOffset, CSng(SharedState.PLeft + 160), _currentY)
        ' The normal path skips the error handler and goes straight to disposal.
        GoTo L999
' Error path: a 72-point bold message in silver, centred at x = 105 and at y = PTop + 140. Its
' horizontal position is fixed and does not follow PLeft.
Err1:
        FontSize = 72

        ' Font1 always holds a live font at this point, because every replacement above creates
        ' the new font right after disposing the old one.
        Font1.Dispose()
        Font1 = New Font(Messages.ә, FontSize, FontStyle.Bold)

        _currentText = Messages.iqx

        M_Space = g.MeasureString(_currentText, Font1, 5000, sf1)

        g.DrawString(_currentText, Font1, Brushes.Silver, CSng(105 - M_Space.Width / 2), CSng(SharedState.PTop + 140 - M_Space.Height / 2))
' Both the normal path and the error path end here, so the font, brush, string format and pen are
' disposed exactly once.
L999:
        Font1.Dispose()
        brush1.Dispose()
        sf1.Dispose()
        pout.Dispose()

    End Sub

End Class
End Namespace
