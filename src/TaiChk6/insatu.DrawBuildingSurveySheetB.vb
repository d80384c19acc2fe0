' Draws one fixed-layout form page onto a Graphics surface, using SharedState.PLeft and
' SharedState.PTop as the origin and a drawing width of 180 units. DrawBuildingSurveySheetB walks
' down the page with the class field _currentY: first a title band, then a column-heading row,
' then groups of 5-unit rows whose marks are picked by comparing SharedState.EhimeSyosiki entries
' with Messages values. The Y positions kept in _startY, _bottomOffset, _blockStartY and
' _columnWidth must be saved before the vertical rules that start from them are drawn, which
' happens near the end of each group. Any runtime error jumps to EventExit, which draws a large
' silver message instead.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Renders the whole sheet in one top-to-bottom pass. Every coordinate is a bare number added
    ''' to PLeft or PTop, so it is read in whatever page unit and transform g already has. The
    ''' method creates its own pen, brush, font and StringFormat and disposes them on both the
    ''' normal and the error path. On normal exit _currentY is left at the table's bottom border.
    ''' </summary>
    Private Sub DrawBuildingSurveySheetB(ByVal g As System.Drawing.Graphics)
        ' One pen serves every rule. Its Width switches between 0.3 for outer and group borders
        ' and 0.1 for inner rules, and each change holds for every line drawn until the next
        ' change.
        Dim pen1 As New System.Drawing.Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim fmsize As Single
        Dim FontM As System.Drawing.Font
        Dim i As Integer
        ' Used only to paint the grey title band in the non-2 layout. All text is drawn with
        ' Brushes.Black, or with Brushes.Silver on the error path.
        Dim brush1 As System.Drawing.SolidBrush

        ' Top-left corner handed to DrawString. Each string's position is computed into these from
        ' a column anchor and the measured size f, so one string can be left-aligned,
        ' right-aligned or centred on the same anchor.
        Dim fputx As Single
        Dim fputy As Single

        ' Size of the string measured most recently. Many later strings are drawn without being
        ' measured, so they take their vertical centring from the height of whatever was measured
        ' just before them. Their width is never needed, because they are all left-aligned.
        Dim f As System.Drawing.SizeF

        ' Default StringFormat passed to every MeasureString. The layout width of 5000 used with
        ' it is far wider than any cell, so a single-line label is measured without being wrapped.
        Dim strFormat As New StringFormat
        Dim pPoint() As Single
        brush1 = New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))

        ' Sized 0 to 4, but only slots 1 to 4 are used. They hold x, y, width and height of the
        ' grey title band.
        ReDim pPoint(4)

        ' Text starts at 9 points in SharedState.InsatuFont. At each later change of size or
        ' family the current Font is disposed before the next one is created, so no font handle is
        ' left behind.
        fmsize = 9

        FontM = New System.Drawing.Font(SharedState.InsatuFont, fmsize, FontStyle.Regular)

        ' From here on, any runtime error raised in the drawing code sends control to EventExit
        ' instead of to the caller. Whatever was drawn before the error stays on the page.
        On Error GoTo EventExit

        ' There are two title layouts. Value 2 gives a 10-high row with a 12-point title on the
        ' left and two label/value cell pairs on the right. Any other value gives a grey band with
        ' a centred 16-point title. Both branches leave _currentY 10 below PTop, and the shared
        ' code after End If relies on that.
        If SharedState.HokokusyoBango = 2 Then

            pen1.Width = 0.3
            ' _startY marks the top of the title row here for the verticals of this branch. It is
            ' overwritten later with the table top, before the outer borders use it.
            _currentY = SharedState.PTop
            _startY = _currentY

            ' Top rule of the title row, across the full 180 width.
            g.DrawLine(pen1, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)


            ' 行の中に文字列を描く
            fmsize = 12
            FontM.Dispose()
            FontM = New System.Drawing.Font(SharedState.InsatuFont, fmsize, FontStyle.Regular)

            ' The title sits 5 in from PLeft and is centred on the middle of the 10-high row. For
            ' example, with _currentY = 20 and a measured height of 6, fputy = 20 + 5 - 3 = 22, so
            ' the text spans 22 to 28 around the centre at 25.
            _currentText = Messages.ªЭ()
            f = g.MeasureString(_currentText, FontM, 5000, strFormat)
            fputx = SharedState.PLeft + 5
            fputy = _currentY + 5 - f.Height / 2

            g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

            ' Back to 9 points for the small label and value cells to the right of the title.
            fmsize = 9
            FontM.Dispose()
            FontM = New System.Drawing.Font(SharedState.InsatuFont, fmsize, FontStyle.Regular)

            _currentText = Messages.ªΙ()
            f = g.MeasureString(_currentText, FontM, 5000, strFormat)
            ' Centred in the cell between the dividers at 110 and 123, whose midpoint is 116.5. A
            ' label 7 wide therefore starts at PLeft + 113.
            fputx = SharedState.PLeft + 116.5 - f.Width / 2
            fputy = _currentY + 5 - f.Height / 2

            g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

            ' The value comes straight from entry 454 of SharedState.EhimeSyosiki and is
            ' left-aligned 2 units inside the cell that starts at 123.
            _currentText = SharedState.EhimeSyosiki(454)
            f = g.MeasureString(_currentText, FontM, 5000, strFormat)
            fputx = SharedState.PLeft + 125
            fputy = _currentY + 5 - f.Height / 2

            g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

            _currentText = Messages.ªΚ()
            f = g.MeasureString(_currentText, FontM, 5000, strFormat)
            ' Centred between the dividers at 145 and 158, whose midpoint is 151.5.
            fputx = SharedState.PLeft + 151.5 - f.Width / 2
            fputy = _currentY + 5 - f.Height / 2

            g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

            ' Entry 455 is left-aligned at 160, 2 units inside the cell that starts at 158.
            _currentText = SharedState.EhimeSyosiki(455)
            f = g.MeasureString(_currentText, FontM, 5000, strFormat)
            fputx = SharedState.PLeft + 160
            fputy = _currentY + 5 - f.Height / 2

            g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

            ' Move to the bottom of the title row. The dividers drawn next reach back up exactly
            ' 10 units to the top rule.
            _currentY = _currentY + 10

            g.DrawLine(pen1, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

            ' Thin cell dividers at 110, 123, 145 and 158, plus the right edge at 180, each
            ' spanning the 10-high title row.
            pen1.Width = 0.1
            g.DrawLine(pen1, SharedState.PLeft + 110, _currentY - 10, SharedState.PLeft + 110, _currentY)
            g.DrawLine(pen1, SharedState.PLeft + 123, _currentY - 10, SharedState.PLeft + 123, _currentY)
            g.DrawLine(pen1, SharedState.PLeft + 145, _currentY - 10, SharedState.PLeft + 145, _currentY)
            g.DrawLine(pen1, SharedState.PLeft + 158, _currentY - 10, SharedState.PLeft + 158, _currentY)
            g.DrawLine(pen1, SharedState.PLeft + 180, _currentY - 10, SharedState.PLeft + 180, _currentY)

        Else

            ' 行の中に文字列を描く
            pen1.Width = 0.3
            _currentY = SharedState.PTop
            _startY = _currentY

            ' The grey fill, 180 by 10 at RGB 208,208,208, is painted before the rules and text so
            ' that they are drawn over it and not covered by it.
            brush1.Color = ColorTranslator.FromOle(RGB(208, 208, 208))
            pPoint(1) = SharedState.PLeft : pPoint(2) = _currentY : pPoint(3) = 180 : pPoint(4) = 10
            g.FillRectangle(brush1, pPoint(1), pPoint(2), pPoint(3), pPoint(4))

            g.DrawLine(pen1, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

            ' This layout uses a 16-point title.
            fmsize = 16
            FontM.Dispose()
            FontM = New System.Drawing.Font(SharedState.InsatuFont, fmsize, FontStyle.Regular)

            _currentText = Messages.ªЮ()
            f = g.MeasureString(_currentText, FontM, 5000, strFormat)
            ' Centred across the full 180 width. A title 60 wide gives fputx = PLeft + (180 - 60)
            ' / 2 = PLeft + 60.
            fputx = SharedState.PLeft + (180 - f.Width) / 2
            fputy = _currentY + 5 - f.Height / 2

            g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

            ' Bottom rule of the band. The left and right edges from _startY then close the band
            ' into a box.
            _currentY = _currentY + 10

            g.DrawLine(pen1, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

            g.DrawLine(pen1, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
            g.DrawLine(pen1, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)

        End If

        ' Both branches rejoin here at 9 points in the printing font. fmsize stays 9 for the rest
        ' of the sheet, including for the alternative-family fonts created further down.
        fmsize = 9
        FontM.Dispose()
        FontM = New System.Drawing.Font(SharedState.InsatuFont, fmsize, FontStyle.Regular)

        ' Only the measured height is used from this message. The string drawn next is a different
        ' one, centred vertically on _currentY using that height.
        _currentText = Messages.iyv()
        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        ' Leaves a 7-unit gap below the title band. The caption is centred on this y, 10 units in
        ' from PLeft.
        _currentY = _currentY + 7

        _currentText = Messages.ªЯ()
        fputx = SharedState.PLeft + 10
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        pen1.Width = 0.3

        ' The table top sits 3 below the caption centre, which is 10 below the title band. _startY
        ' is reset here, and from this point on it anchors the outer borders and the dividers at
        ' 36 and 90 that run the full height of the table.
        _currentY = _currentY + 3
        _startY = _currentY
        g.DrawLine(pen1, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        ' Every row follows the same rule: add 2.5 to reach the row's centre line, draw text
        ' centred on it, then add 2.5 more to reach the row's bottom and draw its rule. This gives
        ' rows 5 units high.
        _currentY = _currentY + 2.5

        ' Column headings are centred on column midpoints: 18 is the middle of 0 to 36, 63 the
        ' middle of 36 to 90, and 135 the middle of 90 to 180.
        _currentText = Messages.ªа()
        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 18 - f.Width / 2
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªб()
        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 63 - f.Width / 2
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªв()
        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 135 - f.Width / 2
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        pen1.Width = 0.1

        _currentY = _currentY + 2.5
        ' _bottomOffset holds the y of the heading row's bottom rule, not an offset. It is the top
        ' end of the later dividers at 24, 100, 125 and 135, so it must be set before any of them
        ' is drawn.
        _bottomOffset = _currentY
        g.DrawLine(pen1, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        ' The first group's left-hand labels are stacked one per 3.5 units, from 10 to 27.5 below
        ' this row's centre. Subtracting the full width right-aligns them to end at 11.5. For
        ' example, a label 9 wide starts at PLeft + 2.5.
        _currentY = _currentY + 2.5

        _currentText = Messages.ªг()
        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 11.5 - f.Width
        fputy = _currentY + 10 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªд()
        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 11.5 - f.Width
        fputy = _currentY + 13.5 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªе()
        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 11.5 - f.Width
        fputy = _currentY + 17 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªж()
        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 11.5 - f.Width
        fputy = _currentY + 20.5 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªз()
        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 11.5 - f.Width
        fputy = _currentY + 24 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªи()
        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 11.5 - f.Width
        fputy = _currentY + 27.5 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        ' The paired stack is left-aligned at 12.5, one unit right of the stack that ends at 11.5.
        ' It has five entries to the other's six.
        _currentText = Messages.iqf()
        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 12.5
        fputy = _currentY + 10 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªй()
        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 12.5
        fputy = _currentY + 13.5 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªк()
        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 12.5
        fputy = _currentY + 17 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªл()
        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 12.5
        fputy = _currentY + 20.5 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªм()
        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 12.5
        fputy = _currentY + 24 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        ' A second right/left pair of stacks, ending at 29.5 and starting at 30.5, with the same
        ' 3.5 spacing and six entries in each.
        _currentText = Messages.ªн()
        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 29.5 - f.Width
        fputy = _currentY + 10 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªо()
        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 29.5 - f.Width
        fputy = _currentY + 13.5 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ixh()
        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 29.5 - f.Width
        fputy = _currentY + 17 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªп()
        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 29.5 - f.Width
        fputy = _currentY + 20.5 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªр()
        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 29.5 - f.Width
        fputy = _currentY + 24 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªс()
        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 29.5 - f.Width
        fputy = _currentY + 27.5 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        ' These six strings are not measured. They take their vertical centring from the height of
        ' the last string measured above them.
        _currentText = Messages.ªт()
        fputx = SharedState.PLeft + 30.5
        fputy = _currentY + 10 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ipu()
        fputx = SharedState.PLeft + 30.5
        fputy = _currentY + 13.5 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªу()
        fputx = SharedState.PLeft + 30.5
        fputy = _currentY + 17 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªф()
        fputx = SharedState.PLeft + 30.5
        fputy = _currentY + 20.5 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ipt()
        fputx = SharedState.PLeft + 30.5
        fputy = _currentY + 24 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªч()
        fputx = SharedState.PLeft + 30.5
        fputy = _currentY + 27.5 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªц()
        fputx = SharedState.PLeft + 37
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªΣ()
        fputx = SharedState.PLeft + 37
        fputy = _currentY + 3.5 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        ' Each check cell shows one of two marks. The first appears when the EhimeSyosiki entry
        ' equals Messages.jue, and the second appears for any other value. The mark is centred at
        ' 95, the midpoint of the 90 to 100 cell, and its label starts at 101.
        If SharedState.EhimeSyosiki(320) = Messages.jue Then
            _currentText = Messages.ªΞ()
        Else
            _currentText = Messages.ªΟ()
        End If

        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 95 - f.Width / 2
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.qim()
        fputx = SharedState.PLeft + 101
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        ' Same row, second check column. Entry 323 chooses the mark centred at 130, the midpoint
        ' of the 125 to 135 cell, and its label starts at 136.
        If SharedState.EhimeSyosiki(323) = Messages.jue Then
            _currentText = Messages.ªΞ()
        Else
            _currentText = Messages.ªΟ()
        End If

        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 130 - f.Width / 2
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªш()
        fputx = SharedState.PLeft + 136
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentY = _currentY + 2.5
        ' This rule spans only 90 to 180, so the description cell to its left stays merged across
        ' all of the item's mark rows.
        g.DrawLine(pen1, SharedState.PLeft + 90, _currentY, SharedState.PLeft + 180, _currentY)

        _currentY = _currentY + 2.5

        ' The second row of the item switches to the ªΥ/ªΦ pair and the third row to ªΩ/ªΪ. The
        ' same row order is used by the items further down.
        If SharedState.EhimeSyosiki(321) = Messages.jue Then
            _currentText = Messages.ªΥ()
        Else
            _currentText = Messages.ªΦ()
        End If

        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 95 - f.Width / 2
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªщ()
        fputx = SharedState.PLeft + 101
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        If SharedState.EhimeSyosiki(324) = Messages.jue Then
            _currentText = Messages.ªΥ()
        Else
            _currentText = Messages.ªΦ()
        End If

        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 130 - f.Width / 2
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªъ()
        fputx = SharedState.PLeft + 136
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentY = _currentY + 2.5
        g.DrawLine(pen1, SharedState.PLeft + 90, _currentY, SharedState.PLeft + 180, _currentY)

        _currentY = _currentY + 2.5

        If SharedState.EhimeSyosiki(322) = Messages.jue Then
            _currentText = Messages.ªΩ()
        Else
            _currentText = Messages.ªΪ()
        End If

        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 95 - f.Width / 2
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªы()
        fputx = SharedState.PLeft + 101
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        If SharedState.EhimeSyosiki(325) = Messages.jue Then
            _currentText = Messages.ªΩ()
        Else
            _currentText = Messages.ªΪ()
        End If

        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 130 - f.Width / 2
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªы()
        fputx = SharedState.PLeft + 136
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentY = _currentY + 2.5
        ' The closing rule of this item starts at 36, leaving the label columns on the left open
        ' because the group continues below.
        g.DrawLine(pen1, SharedState.PLeft + 36, _currentY, SharedState.PLeft + 180, _currentY)

        _currentY = _currentY + 2.5

        ' Second item: a single description line and one mark at 95. On the right it has a stack
        ' of sub-rows between 125 and 180. A two-line sub-row is 2.5 + 3.5 + 2.5 = 8.5 high, and a
        ' three-line sub-row is 2.5 + 7 + 2.5 = 12 high.
        _currentText = Messages.ªь()
        fputx = SharedState.PLeft + 37
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        If SharedState.EhimeSyosiki(326) = Messages.jue Then
            _currentText = Messages.ªΞ()
        Else
            _currentText = Messages.ªΟ()
        End If

        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 95 - f.Width / 2
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªэ()
        fputx = SharedState.PLeft + 101
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        ' Each mark in the right-hand sub-rows is drawn in another font family at the same 9
        ' points. It uses Messages.hqg() when the printing font equals Messages.ә, and
        ' Messages.idx() otherwise.
        FontM.Dispose()
        If Messages.ә = SharedState.InsatuFont Then
            FontM = New System.Drawing.Font(Messages.hqg(), fmsize, FontStyle.Regular)
        Else
            FontM = New System.Drawing.Font(Messages.idx(), fmsize, FontStyle.Regular)
        End If

        ' This sub-row mark depends on two entries. The first mark appears only when entry 326,
        ' which drives this item's own mark at 95, and entry 329 both equal Messages.jue. If 326
        ' is jue but 329 is not, or if 326 has any other value, the second mark is drawn.
        If SharedState.EhimeSyosiki(326) = Messages.jue And SharedState.EhimeSyosiki(329) = Messages.jue Then
            _currentText = Messages.ªю()
        Else
            _currentText = Messages.ªя()
        End If

        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 130 - f.Width / 2
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        ' The printing font is restored straight after the mark, so the sub-row labels go back to
        ' it.
        FontM.Dispose()
        FontM = New System.Drawing.Font(SharedState.InsatuFont, fmsize, FontStyle.Regular)

        ' The sub-row label is two lines at 136. They are centred using the height of the mark
        ' just measured in the alternative font.
        _currentText = Messages.ªё()
        fputx = SharedState.PLeft + 136
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªђ()
        fputx = SharedState.PLeft + 136
        fputy = _currentY + 3.5 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        ' The sub-row rule spans 125 to 180 only, so the rest of this item stays one merged cell.
        _currentY = _currentY + 6
        g.DrawLine(pen1, SharedState.PLeft + 125, _currentY, SharedState.PLeft + 180, _currentY)

        _currentY = _currentY + 2.5

        FontM.Dispose()
        If Messages.ә = SharedState.InsatuFont Then
            FontM = New System.Drawing.Font(Messages.hqg(), fmsize, FontStyle.Regular)
        Else
            FontM = New System.Drawing.Font(Messages.idx(), fmsize, FontStyle.Regular)
        End If

        ' The same two-entry rule applies, with entry 330 paired with 326.
        If SharedState.EhimeSyosiki(326) = Messages.jue And SharedState.EhimeSyosiki(330) = Messages.jue Then
            _currentText = Messages.ªѓ()
        Else
            _currentText = Messages.ªє()
        End If

        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 130 - f.Width / 2
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        FontM.Dispose()
        FontM = New System.Drawing.Font(SharedState.InsatuFont, fmsize, FontStyle.Regular)

        _currentText = Messages.ªѕ()
        fputx = SharedState.PLeft + 136
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªі()
        fputx = SharedState.PLeft + 136
        fputy = _currentY + 3.5 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªї()
        fputx = SharedState.PLeft + 136
        fputy = _currentY + 7 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentY = _currentY + 9.5
        g.DrawLine(pen1, SharedState.PLeft + 125, _currentY, SharedState.PLeft + 180, _currentY)

        _currentY = _currentY + 2.5

        FontM.Dispose()
        If Messages.ә = SharedState.InsatuFont Then
            FontM = New System.Drawing.Font(Messages.hqg(), fmsize, FontStyle.Regular)
        Else
            FontM = New System.Drawing.Font(Messages.idx(), fmsize, FontStyle.Regular)
        End If

        ' Entry 331 is paired with 326 for this three-line sub-row.
        If SharedState.EhimeSyosiki(326) = Messages.jue And SharedState.EhimeSyosiki(331) = Messages.jue Then
            _currentText = Messages.ªј()
        Else
            _currentText = Messages.ªљ()
        End If

        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 130 - f.Width / 2
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        FontM.Dispose()
        FontM = New System.Drawing.Font(SharedState.InsatuFont, fmsize, FontStyle.Regular)

        _currentText = Messages.ªњ()
        fputx = SharedState.PLeft + 136
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªћ()
        fputx = SharedState.PLeft + 136
        fputy = _currentY + 3.5 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªќ()
        fputx = SharedState.PLeft + 136
        fputy = _currentY + 7 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentY = _currentY + 9.5
        g.DrawLine(pen1, SharedState.PLeft + 125, _currentY, SharedState.PLeft + 180, _currentY)

        _currentY = _currentY + 2.5

        FontM.Dispose()
        If Messages.ә = SharedState.InsatuFont Then
            FontM = New System.Drawing.Font(Messages.hqg(), fmsize, FontStyle.Regular)
        Else
            FontM = New System.Drawing.Font(Messages.idx(), fmsize, FontStyle.Regular)
        End If

        ' Entry 332 is paired with 326 for the last sub-row of the stack.
        If SharedState.EhimeSyosiki(326) = Messages.jue And SharedState.EhimeSyosiki(332) = Messages.jue Then
            _currentText = Messages.ªў()
        Else
            _currentText = Messages.ªџ()
        End If

        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 130 - f.Width / 2
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        FontM.Dispose()
        FontM = New System.Drawing.Font(SharedState.InsatuFont, fmsize, FontStyle.Regular)

        _currentText = Messages.ªњ()
        fputx = SharedState.PLeft + 136
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªҐ()
        fputx = SharedState.PLeft + 136
        fputy = _currentY + 3.5 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        ' This closes the item's first row. The dividers at 125 and 135 are drawn only now, each
        ' running from _bottomOffset down to here, so one stroke covers both items' right-hand
        ' cells.
        _currentY = _currentY + 6
        g.DrawLine(pen1, SharedState.PLeft + 90, _currentY, SharedState.PLeft + 180, _currentY)
        g.DrawLine(pen1, SharedState.PLeft + 125, _bottomOffset, SharedState.PLeft + 125, _currentY)
        g.DrawLine(pen1, SharedState.PLeft + 135, _bottomOffset, SharedState.PLeft + 135, _currentY)

        ' The remaining two rows of this item carry only a mark and a label, in rows spanning 90
        ' to 180 with no divider at 125.
        _currentY = _currentY + 2.5

        If SharedState.EhimeSyosiki(327) = Messages.jue Then
            _currentText = Messages.ªΥ()
        Else
            _currentText = Messages.ªΦ()
        End If

        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 95 - f.Width / 2
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªґ()
        fputx = SharedState.PLeft + 101
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentY = _currentY + 2.5

        g.DrawLine(pen1, SharedState.PLeft + 90, _currentY, SharedState.PLeft + 180, _currentY)

        _currentY = _currentY + 2.5

        If SharedState.EhimeSyosiki(328) = Messages.jue Then
            _currentText = Messages.ªΩ()
        Else
            _currentText = Messages.ªΪ()
        End If

        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 95 - f.Width / 2
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªы()
        fputx = SharedState.PLeft + 101
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentY = _currentY + 2.5

        ' _blockStartY marks the thick rule that opens the next group. This group's divider at 125
        ' is drawn later, starting from this y.
        _blockStartY = _currentY
        pen1.Width = 0.3
        g.DrawLine(pen1, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        pen1.Width = 0.1

        _currentY = _currentY + 2.5

        ' The group heading is centred at 12, over the 0 to 24 column. The labels below it are
        ' centred at 30, the middle of 24 to 36.
        _currentText = Messages.ªҒ()
        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 12 - f.Width / 2
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªғ()
        fputx = SharedState.PLeft + 37
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªҖ()
        fputx = SharedState.PLeft + 37
        fputy = _currentY + 3.5 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ixh()
        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 30 - f.Width / 2
        fputy = _currentY + 10 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªп()
        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 30 - f.Width / 2
        fputy = _currentY + 13.5 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªҗ()
        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 30 - f.Width / 2
        fputy = _currentY + 17 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªҚ()
        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 30 - f.Width / 2
        fputy = _currentY + 20.5 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        If SharedState.EhimeSyosiki(333) = Messages.jue Then
            _currentText = Messages.ªΞ()
        Else
            _currentText = Messages.ªΟ()
        End If

        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 95 - f.Width / 2
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªқ()
        fputx = SharedState.PLeft + 101
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        ' A two-line note at 126, one unit inside the 125 divider. This item's rules run only from
        ' 90 to 125, so the note cell stays merged across all three rows.
        _currentText = Messages.ªҜ()
        fputx = SharedState.PLeft + 126
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªҝ()
        fputx = SharedState.PLeft + 126
        fputy = _currentY + 3.5 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentY = _currentY + 2.5
        g.DrawLine(pen1, SharedState.PLeft + 90, _currentY, SharedState.PLeft + 125, _currentY)

        _currentY = _currentY + 2.5

        If SharedState.EhimeSyosiki(334) = Messages.jue Then
            _currentText = Messages.ªΥ()
        Else
            _currentText = Messages.ªΦ()
        End If

        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 95 - f.Width / 2
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªҢ()
        fputx = SharedState.PLeft + 101
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentY = _currentY + 2.5

        g.DrawLine(pen1, SharedState.PLeft + 90, _currentY, SharedState.PLeft + 125, _currentY)

        _currentY = _currentY + 2.5

        If SharedState.EhimeSyosiki(335) = Messages.jue Then
            _currentText = Messages.ªΩ()
        Else
            _currentText = Messages.ªΪ()
        End If

        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 95 - f.Width / 2
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªы()
        fputx = SharedState.PLeft + 101
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        ' This rule skips 24 to 36, so the cell in that column continues into the next item, while
        ' 0 to 24 and 36 to 180 are closed.
        _currentY = _currentY + 2.5
        g.DrawLine(pen1, SharedState.PLeft, _currentY, SharedState.PLeft + 24, _currentY)
        g.DrawLine(pen1, SharedState.PLeft + 36, _currentY, SharedState.PLeft + 180, _currentY)

        _currentY = _currentY + 2.5

        ' The next heading is centred at 12 again, over 0 to 24.
        _currentText = Messages.ªң()
        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 12 - f.Width / 2
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªҮ()
        fputx = SharedState.PLeft + 37
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        If SharedState.EhimeSyosiki(336) = Messages.jue Then
            _currentText = Messages.ªΞ()
        Else
            _currentText = Messages.ªΟ()
        End If

        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 95 - f.Width / 2
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªэ()
        fputx = SharedState.PLeft + 101
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        ' A three-line note at 126, in a cell that again stays merged because the rules below stop
        ' at 125.
        _currentText = Messages.ªү()
        fputx = SharedState.PLeft + 126
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªҰ()
        fputx = SharedState.PLeft + 126
        fputy = _currentY + 3.5 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªұ()
        fputx = SharedState.PLeft + 126
        fputy = _currentY + 7 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentY = _currentY + 2.5
        g.DrawLine(pen1, SharedState.PLeft + 90, _currentY, SharedState.PLeft + 125, _currentY)

        _currentY = _currentY + 2.5

        If SharedState.EhimeSyosiki(337) = Messages.jue Then
            _currentText = Messages.ªΥ()
        Else
            _currentText = Messages.ªΦ()
        End If

        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 95 - f.Width / 2
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªґ()
        fputx = SharedState.PLeft + 101
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentY = _currentY + 2.5
        g.DrawLine(pen1, SharedState.PLeft + 90, _currentY, SharedState.PLeft + 125, _currentY)

        _currentY = _currentY + 2.5

        If SharedState.EhimeSyosiki(338) = Messages.jue Then
            _currentText = Messages.ªΩ()
        Else
            _currentText = Messages.ªΪ()
        End If

        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 95 - f.Width / 2
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªы()
        fputx = SharedState.PLeft + 101
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentY = _currentY + 2.5
        ' _columnWidth stores this rule's y, not a width. It is the point where the divider at 12
        ' begins, which splits the following rows into a 0 to 12 column and a 12 to 24 column.
        _columnWidth = _currentY
        g.DrawLine(pen1, SharedState.PLeft, _currentY, SharedState.PLeft + 24, _currentY)
        g.DrawLine(pen1, SharedState.PLeft + 36, _currentY, SharedState.PLeft + 180, _currentY)

        _currentY = _currentY + 2.5

        ' Seven labels stacked in the 0 to 12 column, centred at 6 and spaced 3.5 apart from 5 to
        ' 26 below the row centre.
        _currentText = Messages.iqd()
        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 6 - f.Width / 2
        fputy = _currentY + 5 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.iqe()
        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 6 - f.Width / 2
        fputy = _currentY + 8.5 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.jcb()
        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 6 - f.Width / 2
        fputy = _currentY + 12 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªҲ()
        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 6 - f.Width / 2
        fputy = _currentY + 15.5 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªу()
        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 6 - f.Width / 2
        fputy = _currentY + 19 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªҳ()
        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 6 - f.Width / 2
        fputy = _currentY + 22.5 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªҸ()
        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 6 - f.Width / 2
        fputy = _currentY + 26 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        ' Six labels stacked in the 12 to 24 column, centred at 18, with the same spacing.
        _currentText = Messages.ipx()
        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 18 - f.Width / 2
        fputy = _currentY + 5 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ipt()
        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 18 - f.Width / 2
        fputy = _currentY + 8.5 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªо()
        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 18 - f.Width / 2
        fputy = _currentY + 12 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªҹ()
        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 18 - f.Width / 2
        fputy = _currentY + 15.5 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ipy()
        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 18 - f.Width / 2
        fputy = _currentY + 19 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ipt()
        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 18 - f.Width / 2
        fputy = _currentY + 22.5 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªҺ()
        fputx = SharedState.PLeft + 37
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªһ()
        fputx = SharedState.PLeft + 37
        fputy = _currentY + 3.5 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªӘ()
        fputx = SharedState.PLeft + 37
        fputy = _currentY + 7 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªә()
        fputx = SharedState.PLeft + 37
        fputy = _currentY + 10.5 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        ' This item's mark and label sit 2.5 below the row centre, halfway between two 5-unit
        ' rows, so they are centred across the two right-hand sub-rows beside them.
        If SharedState.EhimeSyosiki(339) = Messages.jue Then
            _currentText = Messages.ªΞ()
        Else
            _currentText = Messages.ªΟ()
        End If

        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 95 - f.Width / 2
        fputy = _currentY + 2.5 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªӨ()
        fputx = SharedState.PLeft + 101
        fputy = _currentY + 2.5 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        ' The right-hand sub-marks again require the item's entry 339 as well as their own. The
        ' first sub-mark needs 339 and 342 both equal to jue, and the second needs 339 and 343.
        If SharedState.EhimeSyosiki(339) = Messages.jue And SharedState.EhimeSyosiki(342) = Messages.jue Then
            _currentText = Messages.ªΞ()
        Else
            _currentText = Messages.ªΟ()
        End If

        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 130 - f.Width / 2
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªэ()
        fputx = SharedState.PLeft + 136
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentY = _currentY + 2.5
        g.DrawLine(pen1, SharedState.PLeft + 125, _currentY, SharedState.PLeft + 180, _currentY)

        _currentY = _currentY + 2.5

        If SharedState.EhimeSyosiki(339) = Messages.jue And SharedState.EhimeSyosiki(343) = Messages.jue Then
            _currentText = Messages.ªΥ()
        Else
            _currentText = Messages.ªΦ()
        End If

        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 130 - f.Width / 2
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªґ()
        fputx = SharedState.PLeft + 136
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        ' This closes the two-row item. The divider at 135 spans the last 10 units, which is
        ' exactly those two rows.
        _currentY = _currentY + 2.5
        g.DrawLine(pen1, SharedState.PLeft + 90, _currentY, SharedState.PLeft + 180, _currentY)
        g.DrawLine(pen1, SharedState.PLeft + 135, _currentY - 10, SharedState.PLeft + 135, _currentY)

        _currentY = _currentY + 2.5

        If SharedState.EhimeSyosiki(340) = Messages.jue Then
            _currentText = Messages.ªΥ()
        Else
            _currentText = Messages.ªΦ()
        End If

        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 95 - f.Width / 2
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªө()
        fputx = SharedState.PLeft + 101
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentY = _currentY + 2.5

        g.DrawLine(pen1, SharedState.PLeft + 90, _currentY, SharedState.PLeft + 125, _currentY)

        _currentY = _currentY + 2.5

        If SharedState.EhimeSyosiki(341) = Messages.jue Then
            _currentText = Messages.ªΩ()
        Else
            _currentText = Messages.ªΪ()
        End If

        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 95 - f.Width / 2
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªы()
        fputx = SharedState.PLeft + 101
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentY = _currentY + 2.5
        g.DrawLine(pen1, SharedState.PLeft + 90, _currentY, SharedState.PLeft + 180, _currentY)

        _currentY = _currentY + 2.5

        ' Entries 344 to 346 follow the three-row pattern, each mark with its own label at 101.
        If SharedState.EhimeSyosiki(344) = Messages.jue Then
            _currentText = Messages.ªΞ()
        Else
            _currentText = Messages.ªΟ()
        End If

        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 95 - f.Width / 2
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.kbx()
        fputx = SharedState.PLeft + 101
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentY = _currentY + 2.5

        g.DrawLine(pen1, SharedState.PLeft + 90, _currentY, SharedState.PLeft + 125, _currentY)

        _currentY = _currentY + 2.5

        If SharedState.EhimeSyosiki(345) = Messages.jue Then
            _currentText = Messages.ªΥ()
        Else
            _currentText = Messages.ªΦ()
        End If

        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 95 - f.Width / 2
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.kby()
        fputx = SharedState.PLeft + 101
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentY = _currentY + 2.5

        g.DrawLine(pen1, SharedState.PLeft + 90, _currentY, SharedState.PLeft + 125, _currentY)

        _currentY = _currentY + 2.5

        If SharedState.EhimeSyosiki(346) = Messages.jue Then
            _currentText = Messages.ªΩ()
        Else
            _currentText = Messages.ªΪ()
        End If

        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 95 - f.Width / 2
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªы()
        fputx = SharedState.PLeft + 101
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentY = _currentY + 2.5
        ' This rule leaves out 0 to 12, because the tall column that starts at _columnWidth
        ' continues, and 24 to 36, because that column also continues.
        g.DrawLine(pen1, SharedState.PLeft + 12, _currentY, SharedState.PLeft + 24, _currentY)
        g.DrawLine(pen1, SharedState.PLeft + 36, _currentY, SharedState.PLeft + 180, _currentY)

        _currentY = _currentY + 2.5

        ' Two stacks of labels inside the 12 to 24 column. The first is right-aligned to end at
        ' 17.5 and the second is left-aligned from 18.5, one unit apart.
        _currentText = Messages.kbz()
        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 17.5 - f.Width
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªт()
        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 17.5 - f.Width
        fputy = _currentY + 3.5 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.kca()
        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 17.5 - f.Width
        fputy = _currentY + 7 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.kcb()
        fputx = SharedState.PLeft + 18.5
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.kcc()
        fputx = SharedState.PLeft + 18.5
        fputy = _currentY + 3.5 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.kcd()
        fputx = SharedState.PLeft + 18.5
        fputy = _currentY + 7 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.kce()
        fputx = SharedState.PLeft + 37
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.kcf()
        fputx = SharedState.PLeft + 37
        fputy = _currentY + 3.5 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        ' The item mark again sits 2.5 below the row centre, between the two right-hand sub-rows.
        If SharedState.EhimeSyosiki(347) = Messages.jue Then
            _currentText = Messages.ªΞ()
        Else
            _currentText = Messages.ªΟ()
        End If

        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 95 - f.Width / 2
        fputy = _currentY + 2.5 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.kcg()
        fputx = SharedState.PLeft + 101
        fputy = _currentY + 2.5 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        ' The right-hand sub-row holds a caption centred at 130, a number taken from entry 40, and
        ' a trailing Messages.ige() text at 150.
        _currentText = Messages.kch()
        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 130 - f.Width / 2
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        ' The number is printed only when Val of entry 40 is above zero. Val returns 0 for text
        ' that does not begin with a number, so such text, zero and negative values all leave the
        ' number out, while Messages.ige() is still drawn. For example, "12.5" gives 12.5, which
        ' is formatted with Messages.ihk() and right-aligned to end at 148.
        If Val(SharedState.EhimeSyosiki(40)) > 0 Then
            _currentText = Format(Val(SharedState.EhimeSyosiki(40)), Messages.ihk())
            f = g.MeasureString(_currentText, FontM, 5000, strFormat)
            fputx = SharedState.PLeft + 148 - f.Width
            fputy = _currentY - f.Height / 2
            g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)
        End If

        _currentText = Messages.ige()
        fputx = SharedState.PLeft + 150
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentY = _currentY + 2.5
        g.DrawLine(pen1, SharedState.PLeft + 125, _currentY, SharedState.PLeft + 180, _currentY)

        _currentY = _currentY + 2.5

        _currentText = Messages.kci()
        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 130 - f.Width / 2
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        ' The same rule applies to entry 41 on the second sub-row.
        If Val(SharedState.EhimeSyosiki(41)) > 0 Then
            _currentText = Format(Val(SharedState.EhimeSyosiki(41)), Messages.ihk())
            f = g.MeasureString(_currentText, FontM, 5000, strFormat)
            fputx = SharedState.PLeft + 148 - f.Width
            fputy = _currentY - f.Height / 2
            g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)
        End If

        _currentText = Messages.ige()
        fputx = SharedState.PLeft + 150
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentY = _currentY + 2.5
        g.DrawLine(pen1, SharedState.PLeft + 90, _currentY, SharedState.PLeft + 180, _currentY)
        ' The divider at 125 runs from _blockStartY through the whole group. The divider at 135
        ' covers only the last two rows.
        g.DrawLine(pen1, SharedState.PLeft + 125, _blockStartY, SharedState.PLeft + 125, _currentY)
        g.DrawLine(pen1, SharedState.PLeft + 135, _currentY - 10, SharedState.PLeft + 135, _currentY)

        _currentY = _currentY + 2.5

        If SharedState.EhimeSyosiki(348) = Messages.jue Then
            _currentText = Messages.ªΥ()
        Else
            _currentText = Messages.ªΦ()
        End If

        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 95 - f.Width / 2
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.kcj()
        fputx = SharedState.PLeft + 101
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        ' A thick rule ends the group. The divider at 12 then drops from _columnWidth and the
        ' divider at 24 runs from _bottomOffset, so each one is drawn once over its full height.
        _currentY = _currentY + 2.5
        pen1.Width = 0.3
        g.DrawLine(pen1, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        pen1.Width = 0.1

        g.DrawLine(pen1, SharedState.PLeft + 12, _columnWidth, SharedState.PLeft + 12, _currentY)
        g.DrawLine(pen1, SharedState.PLeft + 24, _bottomOffset, SharedState.PLeft + 24, _currentY)

        _currentY = _currentY + 2.5

        _currentText = Messages.kck()
        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 18 - f.Width / 2
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.kcl()
        fputx = SharedState.PLeft + 37
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.kcm()
        fputx = SharedState.PLeft + 37
        fputy = _currentY + 3.5 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        ' Two more three-row items follow, driven by entries 349 to 351 and 352 to 354, each in
        ' its own thick-ruled band.
        If SharedState.EhimeSyosiki(349) = Messages.jue Then
            _currentText = Messages.ªΞ()
        Else
            _currentText = Messages.ªΟ()
        End If

        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 95 - f.Width / 2
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªэ()
        fputx = SharedState.PLeft + 101
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentY = _currentY + 2.5
        g.DrawLine(pen1, SharedState.PLeft + 90, _currentY, SharedState.PLeft + 125, _currentY)

        _currentY = _currentY + 2.5

        If SharedState.EhimeSyosiki(350) = Messages.jue Then
            _currentText = Messages.ªΥ()
        Else
            _currentText = Messages.ªΦ()
        End If

        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 95 - f.Width / 2
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªґ()
        fputx = SharedState.PLeft + 101
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentY = _currentY + 2.5
        g.DrawLine(pen1, SharedState.PLeft + 90, _currentY, SharedState.PLeft + 125, _currentY)

        _currentY = _currentY + 2.5

        If SharedState.EhimeSyosiki(351) = Messages.jue Then
            _currentText = Messages.ªΩ()
        Else
            _currentText = Messages.ªΪ()
        End If

        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 95 - f.Width / 2
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªы()
        fputx = SharedState.PLeft + 101
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentY = _currentY + 2.5
        pen1.Width = 0.3
        g.DrawLine(pen1, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        pen1.Width = 0.1

        ' The divider at 125 covers the three rows of this item, 15 units in all.
        g.DrawLine(pen1, SharedState.PLeft + 125, _currentY - 15, SharedState.PLeft + 125, _currentY)

        _currentY = _currentY + 2.5

        _currentText = Messages.kcn()
        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 18 - f.Width / 2
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.kco()
        fputx = SharedState.PLeft + 37
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.ªΣ()
        fputx = SharedState.PLeft + 37
        fputy = _currentY + 3.5 - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        If SharedState.EhimeSyosiki(352) = Messages.jue Then
            _currentText = Messages.ªΞ()
        Else
            _currentText = Messages.ªΟ()
        End If

        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 95 - f.Width / 2
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.kcp()
        fputx = SharedState.PLeft + 101
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentY = _currentY + 2.5
        ' The rules in this item run to 180, because there are no right-hand sub-cells here.
        g.DrawLine(pen1, SharedState.PLeft + 90, _currentY, SharedState.PLeft + 180, _currentY)

        _currentY = _currentY + 2.5

        If SharedState.EhimeSyosiki(353) = Messages.jue Then
            _currentText = Messages.ªΥ()
        Else
            _currentText = Messages.ªΦ()
        End If

        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 95 - f.Width / 2
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.kcq()
        fputx = SharedState.PLeft + 101
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentY = _currentY + 2.5

        g.DrawLine(pen1, SharedState.PLeft + 90, _currentY, SharedState.PLeft + 180, _currentY)

        _currentY = _currentY + 2.5

        If SharedState.EhimeSyosiki(354) = Messages.jue Then
            _currentText = Messages.ªΩ()
        Else
            _currentText = Messages.ªΪ()
        End If

        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 95 - f.Width / 2
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.kcr()
        fputx = SharedState.PLeft + 101
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentY = _currentY + 2.5
        pen1.Width = 0.3
        g.DrawLine(pen1, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        pen1.Width = 0.1

        _currentY = _currentY + 2.5

        _currentText = Messages.kcs()
        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 18 - f.Width / 2
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.kct()
        fputx = SharedState.PLeft + 37
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        ' This group compares entries 120 to 127 with Messages.hnq instead of Messages.jue, and
        ' chooses between Messages.jzj() and Messages.jzk(). Row by row, entries 120 to 123 fill
        ' the mark column centred at 95 and entries 124 to 127 fill the one centred at 140.
        If SharedState.EhimeSyosiki(120) = Messages.hnq Then
            _currentText = Messages.jzj()
        Else
            _currentText = Messages.jzk()
        End If

        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 95 - f.Width / 2
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.kcu()
        fputx = SharedState.PLeft + 101
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        If SharedState.EhimeSyosiki(124) = Messages.hnq Then
            _currentText = Messages.jzj()
        Else
            _currentText = Messages.jzk()
        End If

        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        ' The second mark column is centred at 140, the midpoint of the 135 to 145 cell whose
        ' dividers are drawn at the end of this group.
        fputx = SharedState.PLeft + 140 - f.Width / 2
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.kcv()
        fputx = SharedState.PLeft + 146
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentY = _currentY + 2.5

        g.DrawLine(pen1, SharedState.PLeft + 90, _currentY, SharedState.PLeft + 180, _currentY)

        _currentY = _currentY + 2.5

        If SharedState.EhimeSyosiki(121) = Messages.hnq Then
            _currentText = Messages.jzj()
        Else
            _currentText = Messages.jzk()
        End If

        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 95 - f.Width / 2
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.kcw()
        fputx = SharedState.PLeft + 101
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        If SharedState.EhimeSyosiki(125) = Messages.hnq Then
            _currentText = Messages.jzj()
        Else
            _currentText = Messages.jzk()
        End If

        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 140 - f.Width / 2
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.kcx()
        fputx = SharedState.PLeft + 146
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentY = _currentY + 2.5

        g.DrawLine(pen1, SharedState.PLeft + 90, _currentY, SharedState.PLeft + 180, _currentY)

        _currentY = _currentY + 2.5

        If SharedState.EhimeSyosiki(122) = Messages.hnq Then
            _currentText = Messages.jzj()
        Else
            _currentText = Messages.jzk()
        End If

        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 95 - f.Width / 2
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.kcy()
        fputx = SharedState.PLeft + 101
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        If SharedState.EhimeSyosiki(126) = Messages.hnq Then
            _currentText = Messages.jzj()
        Else
            _currentText = Messages.jzk()
        End If

        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 140 - f.Width / 2
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.kcz()
        fputx = SharedState.PLeft + 146
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentY = _currentY + 2.5

        g.DrawLine(pen1, SharedState.PLeft + 90, _currentY, SharedState.PLeft + 180, _currentY)

        _currentY = _currentY + 2.5

        If SharedState.EhimeSyosiki(123) = Messages.hnq Then
            _currentText = Messages.jzj()
        Else
            _currentText = Messages.jzk()
        End If

        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 95 - f.Width / 2
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.kda()
        fputx = SharedState.PLeft + 101
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        If SharedState.EhimeSyosiki(127) = Messages.hnq Then
            _currentText = Messages.jzj()
        Else
            _currentText = Messages.jzk()
        End If

        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 140 - f.Width / 2
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = Messages.kdb()
        fputx = SharedState.PLeft + 146
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentY = _currentY + 2.5
        pen1.Width = 0.3
        g.DrawLine(pen1, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        pen1.Width = 0.1

        ' Full-height dividers come next. The one at 90 runs from _startY and the one at 100 from
        ' _bottomOffset. The ones at 135 and 145 cover only the last four rows, 4 × 5 = 20 units.
        g.DrawLine(pen1, SharedState.PLeft + 90, _startY, SharedState.PLeft + 90, _currentY)
        g.DrawLine(pen1, SharedState.PLeft + 100, _bottomOffset, SharedState.PLeft + 100, _currentY)
        g.DrawLine(pen1, SharedState.PLeft + 135, _currentY - 20, SharedState.PLeft + 135, _currentY)
        g.DrawLine(pen1, SharedState.PLeft + 145, _currentY - 20, SharedState.PLeft + 145, _currentY)

        _currentY = _currentY + 2.5

        ' Final section: a heading centred at 18, then the free text from entry 42 wrapped into
        ' lines starting at 37.
        _currentText = Messages.kdc()
        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        fputx = SharedState.PLeft + 18 - f.Width / 2
        fputy = _currentY - f.Height / 2
        g.DrawString(_currentText, FontM, Brushes.Black, fputx, fputy)

        _currentText = SharedState.EhimeSyosiki(42)

        ' WrapTextToLines is called with _currentText and _byteLimit set just before it. The loop
        ' then reads _lineCount and _lineBuffer, so this order of setting, calling and reading has
        ' to be kept.
        _byteLimit = 84
        WrapTextToLines()

        ' At most three lines are printed, and any further wrapped lines are dropped, because the
        ' cell below is sized for three.
        If _lineCount > 3 Then
            _lineCount = 3
        End If

        ' Lines are spaced 3.5 apart from the row centre, at +0, +3.5 and +7 for three lines. Each
        ' is centred using the height of the heading measured above.
        For i = 1 To _lineCount
            fputx = SharedState.PLeft + 37
            fputy = _currentY + 3.5 * (i - 1) - f.Height / 2

            g.DrawString(_lineBuffer(i - 1), FontM, Brushes.Black, fputx, fputy)
        Next

        ' The bottom rule sits 9.5 below the first line's centre, which is 2.5 below the third
        ' line. That makes this cell 12 high however many lines were printed.
        _currentY = _currentY + 9.5
        pen1.Width = 0.3
        g.DrawLine(pen1, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        ' The outer left and right borders and the divider at 36 are drawn only now, from _startY
        ' at the table top down to the final rule, so they run unbroken past every group.
        g.DrawLine(pen1, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
        g.DrawLine(pen1, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)
        pen1.Width = 0.1

        g.DrawLine(pen1, SharedState.PLeft + 36, _startY, SharedState.PLeft + 36, _currentY)

        ' Cleanup on the normal path. Exit Sub keeps control from falling through into EventExit,
        ' which would otherwise print the error banner over every finished sheet.
        FontM.Dispose()
        pen1.Dispose()
        brush1.Dispose()
        strFormat.Dispose()

        Exit Sub


EventExit:
        ' Error path, reached through On Error from anywhere after the handler was set. It swaps
        ' in a 72-point bold font from the Messages.ә family and draws Messages.iqx() in silver
        ' over whatever was already drawn.
        FontM.Dispose()
        fmsize = 72
        FontM = New System.Drawing.Font(Messages.ә, fmsize, FontStyle.Bold)
        _currentText = Messages.iqx()

        f = g.MeasureString(_currentText, FontM, 5000, strFormat)
        ' Centred on x = 105 in page coordinates, not offset by PLeft, and on y = PTop + 140. For
        ' example, a text 100 wide spans 55 to 155.
        fputx = 105 - f.Width / 2
        fputy = SharedState.PTop + 140 - f.Height / 2

        g.DrawString(_currentText, FontM, Brushes.Silver, fputx, fputy)

        ' The same four objects are disposed here as on the normal path, since the normal path's
        ' cleanup is skipped when an error occurs.
        FontM.Dispose()
        pen1.Dispose()
        brush1.Dispose()
        strFormat.Dispose()

    End Sub
End Class
End Namespace
