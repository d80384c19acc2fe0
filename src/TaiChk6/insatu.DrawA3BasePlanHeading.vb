' Draws the fixed heading area of a page onto the supplied Graphics in three blocks, all starting
' at SharedState.PTop. The first block is a 180-unit-wide title band at PLeft, with a
' right-aligned note beneath it. The second is a small ruled table at LPX that shows two
' coordinate rows, each divided by 1000 and optionally shown relative to a MaxWidth value. The
' third is a legend column at x = 290 with hand-drawn markers. The fields _currentY and _startY
' serve as a vertical cursor and a box-top marker shared by every block, and each block resets
' them. The output depends on _sectionIndex, _labelSource, _leftOffset and several SharedState
' switches.
Option Strict Off
Option Explicit On

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The whole result is drawn into g, and the method writes the class fields _currentY, _startY,
    ''' _currentText and _lastState as it goes. When _sectionIndex is not 1, 2 or 3, no title text
    ''' is assigned, so the band shows whatever _currentText already held.
    ''' </summary>
    Private Sub DrawA3BasePlanHeading(ByVal g As System.Drawing.Graphics)
        Dim nn As System.Drawing.Pen
        Dim [not] As Single

        ' ColorTranslator.FromOle(RGB(0, 0, 0)) yields black. This single pen is reused for every
        ' line, and its Width is changed before each group of strokes.
        nn = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))
        ' The brush starts black and is recoloured to light grey only in the filled-band branch
        ' before FillRectangle.
        Dim sb As New SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))
        [not] = 9
        ' The font size is kept in [not] and the font is rebuilt whenever the size changes. This
        ' constructor takes the size in points.
        Dim XLABEL As New System.Drawing.Font(StructuralCalc.SharedState.InsatuFont, CType([not], Single), System.Drawing.FontStyle.Regular)
        Dim mojix As Single
        Dim mojiy As Single
        ' One default StringFormat is shared by every MeasureString call. The 5000 width limit
        ' keeps ordinary single-line labels from wrapping, so moji.Height is one line tall.
        Dim shosen As StringFormat = New StringFormat()
        Dim moji As SizeF
        Dim LPX As Integer
        Dim LPY As Integer
        Dim P1 As System.Drawing.Point = New System.Drawing.Point(-3000, -3000)
        Dim p2 As System.Drawing.Point = New System.Drawing.Point(-1000, -3000)
        Dim p3 As System.Drawing.Point = New System.Drawing.Point(-2500, -500)
        Dim XPTs() As System.Drawing.Point = {P1, p2, p3}
        Dim LX(0 To 4) As Single

        Dim M As Integer

        ' A HokokusyoBango value of 2 gives a plain ruled band with a left-aligned 12-point title.
        ' Any other value gives a grey filled band with a centred 16-point title and a closed box.
        If StructuralCalc.SharedState.HokokusyoBango = 2 Then

            '一覧表
            nn.Width = 0.3
            _currentY = StructuralCalc.SharedState.PTop
            ' _startY keeps the band top so that later vertical border lines can run from it down
            ' to the moving cursor.
            _startY = _currentY
            g.DrawLine(nn, StructuralCalc.SharedState.PLeft, _currentY, StructuralCalc.SharedState.PLeft + 180, _currentY)

            [not] = 12
            ' The previous font is disposed before it is replaced, because each Font holds a GDI
            ' handle. The final Dispose at the end only covers the last instance.
            XLABEL.Dispose()
            XLABEL = New System.Drawing.Font(StructuralCalc.SharedState.InsatuFont, CType([not], Single), System.Drawing.FontStyle.Regular)
            If _sectionIndex = 1 Then _currentText = StructuralCalc.Messages.jax
            If _sectionIndex = 2 Then _currentText = StructuralCalc.Messages.jay
            If _sectionIndex = 3 Then _currentText = StructuralCalc.Messages.jaz

            moji = g.MeasureString(_currentText, XLABEL, 5000, shosen)

            mojix = StructuralCalc.SharedState.PLeft + 5
            ' The band is 10 units tall, so the text is centred on _currentY + 5. For example,
            ' with PTop = 20 and moji.Height = 6, mojiy = 20 + 5 - 3 = 22.
            mojiy = _currentY + 5 - moji.Height / 2
            g.DrawString(_currentText, XLABEL, Brushes.Black, mojix, mojiy)

            ' The cursor moves down by the band height, and the bottom rule is drawn at the new
            ' position.
            _currentY = _currentY + 10
            g.DrawLine(nn, StructuralCalc.SharedState.PLeft, _currentY, StructuralCalc.SharedState.PLeft + 180, _currentY)
        Else
            '一覧表
            nn.Width = 0.3
            _currentY = StructuralCalc.SharedState.PTop

            _startY = _currentY
            sb.Color = System.Drawing.ColorTranslator.FromOle(RGB(208, 208, 208))
            ' LX(1) to LX(4) hold x, y, width and height for FillRectangle here. Later in the
            ' method the same array is reused as left, top, right and bottom.
            LX(1) = StructuralCalc.SharedState.PLeft
            LX(2) = _currentY
            LX(3) = 180
            LX(4) = 10
            g.FillRectangle(sb, LX(1), LX(2), LX(3), LX(4))

            g.DrawLine(nn, StructuralCalc.SharedState.PLeft, _currentY, StructuralCalc.SharedState.PLeft + 180, _currentY)

            [not] = 16
            XLABEL.Dispose()
            XLABEL = New System.Drawing.Font(StructuralCalc.SharedState.InsatuFont, CType([not], Single), System.Drawing.FontStyle.Regular)
            If _sectionIndex = 1 Then _currentText = StructuralCalc.Messages.jba
            If _sectionIndex = 2 Then _currentText = StructuralCalc.Messages.jbb
            If _sectionIndex = 3 Then _currentText = StructuralCalc.Messages.jbc

            moji = g.MeasureString(_currentText, XLABEL, 5000, shosen)

            ' The title is centred within the 180-unit band. For example, a measured width of 60
            ' gives mojix = PLeft + 60.
            mojix = StructuralCalc.SharedState.PLeft + (180 - moji.Width) / 2
            mojiy = _currentY + 5 - moji.Height / 2
            g.DrawString(_currentText, XLABEL, Brushes.Black, mojix, mojiy)

            _currentY = _currentY + 10
            g.DrawLine(nn, StructuralCalc.SharedState.PLeft, _currentY, StructuralCalc.SharedState.PLeft + 180, _currentY)
            ' The two side lines close the box from _startY to the bottom rule. Only this branch
            ' draws them.
            g.DrawLine(nn, StructuralCalc.SharedState.PLeft, _startY, StructuralCalc.SharedState.PLeft, _currentY)
            g.DrawLine(nn, StructuralCalc.SharedState.PLeft + 180, _startY, StructuralCalc.SharedState.PLeft + 180, _currentY)
        End If

        [not] = 9
        XLABEL.Dispose()
        XLABEL = New System.Drawing.Font(StructuralCalc.SharedState.InsatuFont, CType([not], Single), System.Drawing.FontStyle.Regular)

        ' The note is placed 3 units below the band, with its vertical centre on _currentY. Its
        ' right edge is aligned to PLeft + 165 by subtracting the measured width.
        _currentY = _currentY + 3
        _currentText = StructuralCalc.Messages.iry
        moji = g.MeasureString(_currentText, XLABEL, 5000, shosen)
        mojix = StructuralCalc.SharedState.PLeft + 165 - moji.Width
        mojiy = _currentY - moji.Height / 2
        g.DrawString(_currentText, XLABEL, Brushes.Black, mojix, mojiy)

        nn.Width = 0.2

        ' Table x position: if _leftOffset is 5 or less, LPX = 225 - _leftOffset (for example, 3
        ' gives 222 and 0 gives 225). Otherwise LPX is fixed at 220.
        If _leftOffset <= 5 Then
            LPX = 225 - _leftOffset
        Else
            LPX = 220
        End If

        M = StructuralCalc.SharedState.PTop

        nn.Width = 0.3
        ' The table starts again at PTop, independent of where the title block ended. _startY is
        ' reset here for this box's borders.
        _currentY = M
        _startY = _currentY
        ' The table is 60 units wide, with three 20-unit columns at LPX, +20 and +40, and rows 3.5
        ' units tall. Each step of 3.5 alternates between a row's text mid-line and its rule.
        g.DrawLine(nn, LPX, _currentY, LPX + 60, _currentY)
        _currentY = _currentY + 3.5
        [not] = 9
        XLABEL.Dispose()
        XLABEL = New System.Drawing.Font(StructuralCalc.SharedState.InsatuFont, CType([not], Single), System.Drawing.FontStyle.Regular)

        ' The two header labels are centred at LPX + 30 and LPX + 50, which are the middles of the
        ' second and third columns. _labelSource 0 picks jbd and jbf, and any other value picks
        ' jbe and jbg.
        If _labelSource = 0 Then _currentText = StructuralCalc.Messages.jbd Else _currentText = StructuralCalc.Messages.jbe
        moji = g.MeasureString(_currentText, XLABEL, 5000, shosen)
        mojix = (LPX + 30) - moji.Width / 2
        mojiy = _currentY - moji.Height / 2
        g.DrawString(_currentText, XLABEL, Brushes.Black, mojix, mojiy)

        If _labelSource = 0 Then _currentText = StructuralCalc.Messages.jbf Else _currentText = StructuralCalc.Messages.jbg
        moji = g.MeasureString(_currentText, XLABEL, 5000, shosen)
        mojix = (LPX + 50) - moji.Width / 2
        mojiy = _currentY - moji.Height / 2
        g.DrawString(_currentText, XLABEL, Brushes.Black, mojix, mojiy)

        nn.Width = 0.1
        _currentY = _currentY + 3.5
        g.DrawLine(nn, LPX, _currentY, LPX + 60, _currentY)
        ' This diagonal runs from the table's top-left corner to the bottom of the header row at
        ' LPX + 20, which splits the first header cell.
        g.DrawLine(nn, LPX, _startY, LPX + 20, _currentY)
        _currentY = _currentY + 3.5

        _currentText = StructuralCalc.Messages.jbh
        moji = g.MeasureString(_currentText, XLABEL, 5000, shosen)
        ' Row labels are centred in the first column at LPX + 10.
        mojix = (LPX + 10) - moji.Width / 2
        mojiy = _currentY - moji.Height / 2
        g.DrawString(_currentText, XLABEL, Brushes.Black, mojix, mojiy)

        ' With _labelSource 0 the raw JusinX value is shown divided by 1000. For values 1 to 4 the
        ' code shows -(MaxWidth - JusinX)/1000, which is the offset from the MaxWidth value. For
        ' example, MaxWidthX1 = 8000 and JusinX = 3000 gives -5, formatted with the ihk pattern.
        ' If _labelSource is outside 0 to 4, nothing is assigned and jbh is printed again.
        If _labelSource = 0 Then _currentText = Format(StructuralCalc.SharedState.JusinX(_sectionIndex) / 1000, StructuralCalc.Messages.ihk)
        ' For the X value, _labelSource 1 and 2 measure against MaxWidthX1, and 3 and 4 measure
        ' against MaxWidthX2.
        If _labelSource = 1 Then _currentText = Format(-(StructuralCalc.SharedState.MaxWidthX1(_sectionIndex) - StructuralCalc.SharedState.JusinX(_sectionIndex)) / 1000, StructuralCalc.Messages.ihk)
        If _labelSource = 2 Then _currentText = Format(-(StructuralCalc.SharedState.MaxWidthX1(_sectionIndex) - StructuralCalc.SharedState.JusinX(_sectionIndex)) / 1000, StructuralCalc.Messages.ihk)
        If _labelSource = 3 Then _currentText = Format(-(StructuralCalc.SharedState.MaxWidthX2(_sectionIndex) - StructuralCalc.SharedState.JusinX(_sectionIndex)) / 1000, StructuralCalc.Messages.ihk)
        If _labelSource = 4 Then _currentText = Format(-(StructuralCalc.SharedState.MaxWidthX2(_sectionIndex) - StructuralCalc.SharedState.JusinX(_sectionIndex)) / 1000, StructuralCalc.Messages.ihk)
        moji = g.MeasureString(_currentText, XLABEL, 5000, shosen)
        ' Numbers are right-aligned 5 units inside their column's right border: LPX + 35 for the X
        ' column, and LPX + 55 for the Y column below.
        mojix = (LPX + 35) - moji.Width
        mojiy = _currentY - moji.Height / 2
        g.DrawString(_currentText, XLABEL, Brushes.Black, mojix, mojiy)

        If _labelSource = 0 Then _currentText = Format(StructuralCalc.SharedState.JusinY(_sectionIndex) / 1000, StructuralCalc.Messages.ihk)
        ' For the Y value the pairing differs from X: _labelSource 1 and 4 use MaxWidthY1, and 2
        ' and 3 use MaxWidthY2.
        If _labelSource = 1 Then _currentText = Format(-(StructuralCalc.SharedState.MaxWidthY1(_sectionIndex) - StructuralCalc.SharedState.JusinY(_sectionIndex)) / 1000, StructuralCalc.Messages.ihk)
        If _labelSource = 2 Then _currentText = Format(-(StructuralCalc.SharedState.MaxWidthY2(_sectionIndex) - StructuralCalc.SharedState.JusinY(_sectionIndex)) / 1000, StructuralCalc.Messages.ihk)
        If _labelSource = 3 Then _currentText = Format(-(StructuralCalc.SharedState.MaxWidthY2(_sectionIndex) - StructuralCalc.SharedState.JusinY(_sectionIndex)) / 1000, StructuralCalc.Messages.ihk)
        If _labelSource = 4 Then _currentText = Format(-(StructuralCalc.SharedState.MaxWidthY1(_sectionIndex) - StructuralCalc.SharedState.JusinY(_sectionIndex)) / 1000, StructuralCalc.Messages.ihk)
        moji = g.MeasureString(_currentText, XLABEL, 5000, shosen)
        mojix = (LPX + 55) - moji.Width
        mojiy = _currentY - moji.Height / 2
        g.DrawString(_currentText, XLABEL, Brushes.Black, mojix, mojiy)

        _currentY = _currentY + 3.5

        ' This is the thin rule between the first data row and the second. The cursor then moves
        ' to the second row's mid-line.
        g.DrawLine(nn, LPX, _currentY, LPX + 60, _currentY)
        _currentY = _currentY + 3.5

        _currentText = StructuralCalc.Messages.jbi
        moji = g.MeasureString(_currentText, XLABEL, 5000, shosen)
        mojix = (LPX + 10) - moji.Width / 2
        mojiy = _currentY - moji.Height / 2
        g.DrawString(_currentText, XLABEL, Brushes.Black, mojix, mojiy)

        ' A TaiShindan value of 2 takes the second row from GosinX and GosinY. Any other value
        ' uses GosinXK and GosinYK. The same _labelSource offset rules as the first row apply.
        If StructuralCalc.SharedState.TaiShindan = 2 Then
            If _labelSource = 0 Then _currentText = Format(StructuralCalc.SharedState.GosinX(_sectionIndex) / 1000, StructuralCalc.Messages.ihk)
            If _labelSource = 1 Then _currentText = Format(-(StructuralCalc.SharedState.MaxWidthX1(_sectionIndex) - StructuralCalc.SharedState.GosinX(_sectionIndex)) / 1000, StructuralCalc.Messages.ihk)
            If _labelSource = 2 Then _currentText = Format(-(StructuralCalc.SharedState.MaxWidthX1(_sectionIndex) - StructuralCalc.SharedState.GosinX(_sectionIndex)) / 1000, StructuralCalc.Messages.ihk)
            If _labelSource = 3 Then _currentText = Format(-(StructuralCalc.SharedState.MaxWidthX2(_sectionIndex) - StructuralCalc.SharedState.GosinX(_sectionIndex)) / 1000, StructuralCalc.Messages.ihk)
            If _labelSource = 4 Then _currentText = Format(-(StructuralCalc.SharedState.MaxWidthX2(_sectionIndex) - StructuralCalc.SharedState.GosinX(_sectionIndex)) / 1000, StructuralCalc.Messages.ihk)
        Else
            If _labelSource = 0 Then _currentText = Format(StructuralCalc.SharedState.GosinXK(_sectionIndex) / 1000, StructuralCalc.Messages.ihk)
            If _labelSource = 1 Then _currentText = Format(-(StructuralCalc.SharedState.MaxWidthX1(_sectionIndex) - StructuralCalc.SharedState.GosinXK(_sectionIndex)) / 1000, StructuralCalc.Messages.ihk)
            If _labelSource = 2 Then _currentText = Format(-(StructuralCalc.SharedState.MaxWidthX1(_sectionIndex) - StructuralCalc.SharedState.GosinXK(_sectionIndex)) / 1000, StructuralCalc.Messages.ihk)
            If _labelSource = 3 Then _currentText = Format(-(StructuralCalc.SharedState.MaxWidthX2(_sectionIndex) - StructuralCalc.SharedState.GosinXK(_sectionIndex)) / 1000, StructuralCalc.Messages.ihk)
            If _labelSource = 4 Then _currentText = Format(-(StructuralCalc.SharedState.MaxWidthX2(_sectionIndex) - StructuralCalc.SharedState.GosinXK(_sectionIndex)) / 1000, StructuralCalc.Messages.ihk)
        End If

        moji = g.MeasureString(_currentText, XLABEL, 5000, shosen)
        mojix = (LPX + 35) - moji.Width
        mojiy = _currentY - moji.Height / 2
        g.DrawString(_currentText, XLABEL, Brushes.Black, mojix, mojiy)

        ' The Y value of the second row follows the same MaxWidthY1 and MaxWidthY2 pairing as the
        ' first row's Y value.
        If StructuralCalc.SharedState.TaiShindan = 2 Then
            If _labelSource = 0 Then _currentText = Format(StructuralCalc.SharedState.GosinY(_sectionIndex) / 1000, StructuralCalc.Messages.ihk)
            If _labelSource = 1 Then _currentText = Format(-(StructuralCalc.SharedState.MaxWidthY1(_sectionIndex) - StructuralCalc.SharedState.GosinY(_sectionIndex)) / 1000, StructuralCalc.Messages.ihk)
            If _labelSource = 2 Then _currentText = Format(-(StructuralCalc.SharedState.MaxWidthY2(_sectionIndex) - StructuralCalc.SharedState.GosinY(_sectionIndex)) / 1000, StructuralCalc.Messages.ihk)
            If _labelSource = 3 Then _currentText = Format(-(StructuralCalc.SharedState.MaxWidthY2(_sectionIndex) - StructuralCalc.SharedState.GosinY(_sectionIndex)) / 1000, StructuralCalc.Messages.ihk)
            If _labelSource = 4 Then _currentText = Format(-(StructuralCalc.SharedState.MaxWidthY1(_sectionIndex) - StructuralCalc.SharedState.GosinY(_sectionIndex)) / 1000, StructuralCalc.Messages.ihk)
        Else
            If _labelSource = 0 Then _currentText = Format(StructuralCalc.SharedState.GosinYK(_sectionIndex) / 1000, StructuralCalc.Messages.ihk)
            If _labelSource = 1 Then _currentText = Format(-(StructuralCalc.SharedState.MaxWidthY1(_sectionIndex) - StructuralCalc.SharedState.GosinYK(_sectionIndex)) / 1000, StructuralCalc.Messages.ihk)
            If _labelSource = 2 Then _currentText = Format(-(StructuralCalc.SharedState.MaxWidthY2(_sectionIndex) - StructuralCalc.SharedState.GosinYK(_sectionIndex)) / 1000, StructuralCalc.Messages.ihk)
            If _labelSource = 3 Then _currentText = Format(-(StructuralCalc.SharedState.MaxWidthY2(_sectionIndex) - StructuralCalc.SharedState.GosinYK(_sectionIndex)) / 1000, StructuralCalc.Messages.ihk)
            If _labelSource = 4 Then _currentText = Format(-(StructuralCalc.SharedState.MaxWidthY1(_sectionIndex) - StructuralCalc.SharedState.GosinYK(_sectionIndex)) / 1000, StructuralCalc.Messages.ihk)
        End If

        moji = g.MeasureString(_currentText, XLABEL, 5000, shosen)
        mojix = (LPX + 55) - moji.Width
        mojiy = _currentY - moji.Height / 2
        g.DrawString(_currentText, XLABEL, Brushes.Black, mojix, mojiy)

        _currentY = _currentY + 3.5
        ' The outer border is drawn at width 0.3 from _startY to the table bottom. The two inner
        ' column dividers at +20 and +40 use the thinner 0.1 pen.
        nn.Width = 0.3
        g.DrawLine(nn, LPX, _currentY, LPX + 60, _currentY)
        g.DrawLine(nn, LPX, _startY, LPX, _currentY)
        g.DrawLine(nn, LPX + 60, _startY, LPX + 60, _currentY)
        nn.Width = 0.1
        g.DrawLine(nn, LPX + 20, _startY, LPX + 20, _currentY)
        g.DrawLine(nn, LPX + 40, _startY, LPX + 40, _currentY)

        ' The legend block restarts at PTop at a fixed x of 290. It does not depend on LPX as
        ' computed from _leftOffset above.
        _currentY = StructuralCalc.SharedState.PTop
        LPX = 290
        ' TaiShindan = 1 uses jbj as the first legend heading, and other values use jbp. Only
        ' _sectionIndex = 1 gets a framed heading followed by four rows. Other sections draw an
        ' unframed heading with fewer rows.
        If StructuralCalc.SharedState.TaiShindan = 1 Then
            If _sectionIndex = 1 Then
                _currentText = StructuralCalc.Messages.jbj
                moji = g.MeasureString(_currentText, XLABEL, 5000, shosen)
                mojix = LPX
                mojiy = _currentY - moji.Height / 2
                g.DrawString(_currentText, XLABEL, Brushes.Black, mojix, mojiy)

                nn.Width = 0.1
                ' This is a frame around the measured heading text with 0.5 units of padding,
                ' stored as left, top, right and bottom in LX(1) to LX(4).
                LX(1) = LPX - 0.5
                LX(2) = _currentY - moji.Height / 2 - 0.5
                LX(3) = LPX + moji.Width + 0.5
                LX(4) = _currentY + moji.Height / 2 + 0.5
                g.DrawLine(nn, LX(1), LX(2), LX(3), LX(2))
                g.DrawLine(nn, LX(1), LX(4), LX(3), LX(4))
                g.DrawLine(nn, LX(1), LX(2), LX(1), LX(4))
                g.DrawLine(nn, LX(3), LX(2), LX(3), LX(4))

                _currentText = StructuralCalc.Messages.jbk
                ' Legend text starts at LPX + 12, leaving the first 12 units for markers. Each
                ' line reuses the height measured for the heading instead of measuring its own
                ' text.
                mojix = LPX + 12
                mojiy = _currentY - moji.Height / 2
                g.DrawString(_currentText, XLABEL, Brushes.Black, mojix, mojiy)

                ' Each further legend line is 3.5 units below the previous one.
                _currentY = _currentY + 3.5
                _currentText = StructuralCalc.Messages.jbl
                mojix = LPX + 12
                mojiy = _currentY - moji.Height / 2
                g.DrawString(_currentText, XLABEL, Brushes.Black, mojix, mojiy)

                _currentY = _currentY + 3.5
                _currentText = StructuralCalc.Messages.jbm
                mojix = LPX + 12
                mojiy = _currentY - moji.Height / 2
                g.DrawString(_currentText, XLABEL, Brushes.Black, mojix, mojiy)

                _currentY = _currentY + 3.5
                _currentText = StructuralCalc.Messages.jbn
                mojix = LPX + 12
                mojiy = _currentY - moji.Height / 2
                g.DrawString(_currentText, XLABEL, Brushes.Black, mojix, mojiy)
            Else
                ' When TaiShindan = 1 and the section is not 1, only the jbo heading and the jbk
                ' line are drawn, both on the first line.
                _currentText = StructuralCalc.Messages.jbo
                moji = g.MeasureString(_currentText, XLABEL, 5000, shosen)
                mojix = LPX
                mojiy = _currentY - moji.Height / 2
                g.DrawString(_currentText, XLABEL, Brushes.Black, mojix, mojiy)

                _currentText = StructuralCalc.Messages.jbk
                mojix = LPX + 12
                mojiy = _currentY - moji.Height / 2
                g.DrawString(_currentText, XLABEL, Brushes.Black, mojix, mojiy)
            End If
        Else
            If _sectionIndex = 1 Then
                _currentText = StructuralCalc.Messages.jbp
                moji = g.MeasureString(_currentText, XLABEL, 5000, shosen)
                mojix = LPX
                mojiy = _currentY - moji.Height / 2
                g.DrawString(_currentText, XLABEL, Brushes.Black, mojix, mojiy)

                nn.Width = 0.1
                LX(1) = LPX - 0.5
                LX(2) = _currentY - moji.Height / 2 - 0.5
                LX(3) = LPX + moji.Width + 0.5
                LX(4) = _currentY + moji.Height / 2 + 0.5
                g.DrawLine(nn, LX(1), LX(2), LX(3), LX(2))
                g.DrawLine(nn, LX(1), LX(4), LX(3), LX(4))
                g.DrawLine(nn, LX(1), LX(2), LX(1), LX(4))
                g.DrawLine(nn, LX(3), LX(2), LX(3), LX(4))

                _currentText = StructuralCalc.Messages.jbk
                mojix = LPX + 12
                mojiy = _currentY - moji.Height / 2
                g.DrawString(_currentText, XLABEL, Brushes.Black, mojix, mojiy)

                _currentY = _currentY + 3.5
                _currentText = StructuralCalc.Messages.jbq
                mojix = LPX + 12
                mojiy = _currentY - moji.Height / 2
                g.DrawString(_currentText, XLABEL, Brushes.Black, mojix, mojiy)

                _currentY = _currentY + 3.5
                _currentText = StructuralCalc.Messages.jbm
                mojix = LPX + 12
                mojiy = _currentY - moji.Height / 2
                g.DrawString(_currentText, XLABEL, Brushes.Black, mojix, mojiy)

                _currentY = _currentY + 3.5
                _currentText = StructuralCalc.Messages.jbn
                mojix = LPX + 12
                mojiy = _currentY - moji.Height / 2
                g.DrawString(_currentText, XLABEL, Brushes.Black, mojix, mojiy)
            Else
                ' When TaiShindan is not 1 and the section is not 1, the jbp heading and jbk share
                ' the first line, and jbq follows one row lower.
                _currentText = StructuralCalc.Messages.jbp
                moji = g.MeasureString(_currentText, XLABEL, 5000, shosen)
                mojix = LPX
                mojiy = _currentY - moji.Height / 2
                g.DrawString(_currentText, XLABEL, Brushes.Black, mojix, mojiy)

                _currentText = StructuralCalc.Messages.jbk
                mojix = LPX + 12
                mojiy = _currentY - moji.Height / 2
                g.DrawString(_currentText, XLABEL, Brushes.Black, mojix, mojiy)

                _currentY = _currentY + 3.5
                _currentText = StructuralCalc.Messages.jbq
                mojix = LPX + 12
                mojiy = _currentY - moji.Height / 2
                g.DrawString(_currentText, XLABEL, Brushes.Black, mojix, mojiy)
            End If
        End If

        ' Rows from here on follow whichever branch ran, so their position varies. With TaiShindan
        ' = 1, section 1 ends at PTop + 10.5 and this row lands at PTop + 14. In the TaiShindan =
        ' 1, other-section case this row is at PTop + 3.5.
        _currentY = _currentY + 3.5
        _currentText = StructuralCalc.Messages.jbr
        moji = g.MeasureString(_currentText, XLABEL, 5000, shosen)
        mojix = LPX
        mojiy = _currentY - moji.Height / 2
        g.DrawString(_currentText, XLABEL, Brushes.Black, mojix, mojiy)

        _currentText = StructuralCalc.Messages.jcc
        moji = g.MeasureString(_currentText, XLABEL, 5000, shosen)
        mojix = LPX + 12
        mojiy = _currentY - moji.Height / 2
        g.DrawString(_currentText, XLABEL, Brushes.Black, mojix, mojiy)

        _currentY = _currentY + 3.5
        _currentText = StructuralCalc.Messages.jcd
        moji = g.MeasureString(_currentText, XLABEL, 5000, shosen)
        mojix = LPX + 12
        mojiy = _currentY - moji.Height / 2
        g.DrawString(_currentText, XLABEL, Brushes.Black, mojix, mojiy)

        ' The marker rows are preceded by a wider 4.5 gap. With KanaKeisanCHK = 0 the marker is a
        ' circle of diameter 2 centred near (LPX + 3, _currentY). Otherwise it is a right-pointing
        ' triangle with its tip at LPX + 4.
        If StructuralCalc.SharedState.KanaKeisanCHK = 0 Then
            nn.Width = 0.3
            _currentY = _currentY + 4.5
            _currentText = StructuralCalc.Messages.jbt
            moji = g.MeasureString(_currentText, XLABEL, 5000, shosen)
            mojix = LPX + 12
            mojiy = _currentY - moji.Height / 2
            g.DrawString(_currentText, XLABEL, Brushes.Black, mojix, mojiy)
            g.DrawEllipse(nn, LPX + 2, _currentY - 1, 2, 2)
        Else
            nn.Width = 0.3
            _currentY = _currentY + 4.5
            _currentText = StructuralCalc.Messages.jbu
            moji = g.MeasureString(_currentText, XLABEL, 5000, shosen)
            mojix = LPX + 12
            mojiy = _currentY - moji.Height / 2
            g.DrawString(_currentText, XLABEL, Brushes.Black, mojix, mojiy)
            g.DrawLine(nn, LPX + 4, _currentY, LPX + 2, _currentY + 1)
            g.DrawLine(nn, LPX + 4, _currentY, LPX + 2, _currentY - 1)
            g.DrawLine(nn, LPX + 2, _currentY - 1, LPX + 2, _currentY + 1)
        End If

        ' With KanaKeisanCHK = 0 the next marker is an X-shaped cross centred at LPX + 3.
        ' Otherwise the same cross gets vertical bars at LPX + 2 and LPX + 4.
        If StructuralCalc.SharedState.KanaKeisanCHK = 0 Then
            nn.Width = 0.3
            _currentY = _currentY + 3.5
            _currentText = StructuralCalc.Messages.jbv
            moji = g.MeasureString(_currentText, XLABEL, 5000, shosen)
            mojix = LPX + 12
            mojiy = _currentY - moji.Height / 2
            g.DrawString(_currentText, XLABEL, Brushes.Black, mojix, mojiy)
            g.DrawLine(nn, LPX + 3, _currentY, LPX + 2, _currentY + 1)
            g.DrawLine(nn, LPX + 3, _currentY, LPX + 2, _currentY - 1)
            g.DrawLine(nn, LPX + 3, _currentY, LPX + 4, _currentY + 1)
            g.DrawLine(nn, LPX + 3, _currentY, LPX + 4, _currentY - 1)
        Else
            nn.Width = 0.3
            _currentY = _currentY + 3.5
            _currentText = StructuralCalc.Messages.jbv
            moji = g.MeasureString(_currentText, XLABEL, 5000, shosen)
            mojix = LPX + 12
            mojiy = _currentY - moji.Height / 2
            g.DrawString(_currentText, XLABEL, Brushes.Black, mojix, mojiy)
            g.DrawLine(nn, LPX + 3, _currentY, LPX + 2, _currentY + 1)
            g.DrawLine(nn, LPX + 3, _currentY, LPX + 2, _currentY - 1)
            g.DrawLine(nn, LPX + 2, _currentY - 1, LPX + 2, _currentY + 1)
            g.DrawLine(nn, LPX + 3, _currentY, LPX + 4, _currentY + 1)
            g.DrawLine(nn, LPX + 3, _currentY, LPX + 4, _currentY - 1)
            g.DrawLine(nn, LPX + 4, _currentY - 1, LPX + 4, _currentY + 1)
        End If

        ' The extra legend rows are considered only when KanaKeisanCHK is 1. They are drawn if any
        ' CadData row from 1 to LineCount matches all of the following: column 8 equals
        ' _sectionIndex, column 0 equals 4, column 20 equals 0, and the KabeYoso entry at index
        ' (column 9 value - 1), second column, contains ixm or ixn.
        If StructuralCalc.SharedState.KanaKeisanCHK = 1 Then
            For LPY = 1 To StructuralCalc.SharedState.LineCount
                If Val(StructuralCalc.SharedState.CadData(LPY, 8)) = _sectionIndex And Val(StructuralCalc.SharedState.CadData(LPY, 0)) = 4 And Val(StructuralCalc.SharedState.CadData(LPY, 20)) = 0 Then
                    ' The first matching row jumps straight to FJSN. Later rows are not examined,
                    ' so the extra rows are drawn at most once.
                    If InStr(StructuralCalc.SharedState.KabeYoso(Val(StructuralCalc.SharedState.CadData(LPY, 9)) - 1, 1), StructuralCalc.Messages.ixm) > 0 Or InStr(StructuralCalc.SharedState.KabeYoso(Val(StructuralCalc.SharedState.CadData(LPY, 9)) - 1, 1), StructuralCalc.Messages.ixn) > 0 Then GoTo FJSN
                End If
            Next

            ' When no row matched, the jump skips the extra rows. NonFJS sits after the If block,
            ' so other KanaKeisanCHK values reach the same cleanup by falling through.
            GoTo NonFJS
FJSN:
            nn.Width = 0.3
            _currentY = _currentY + 3.5
            _currentText = StructuralCalc.Messages.jbw
            moji = g.MeasureString(_currentText, XLABEL, 5000, shosen)
            mojix = LPX + 12
            mojiy = _currentY - moji.Height / 2
            g.DrawString(_currentText, XLABEL, Brushes.Black, mojix, mojiy)
            ' The extra rows reuse the circle and cross marker shapes from the KanaKeisanCHK = 0
            ' rows above, each 3.5 units lower.
            g.DrawEllipse(nn, LPX + 2, _currentY - 1, 2, 2)

            nn.Width = 0.3
            _currentY = _currentY + 3.5
            _currentText = StructuralCalc.Messages.jbx
            moji = g.MeasureString(_currentText, XLABEL, 5000, shosen)
            mojix = LPX + 12
            mojiy = _currentY - moji.Height / 2
            g.DrawString(_currentText, XLABEL, Brushes.Black, mojix, mojiy)
            g.DrawLine(nn, LPX + 3, _currentY, LPX + 2, _currentY + 1)
            g.DrawLine(nn, LPX + 3, _currentY, LPX + 2, _currentY - 1)
            g.DrawLine(nn, LPX + 3, _currentY, LPX + 4, _currentY + 1)
            g.DrawLine(nn, LPX + 3, _currentY, LPX + 4, _currentY - 1)

        End If
NonFJS:
        ' _lastState is set to 1 on every path through the method, including the jump taken from
        ' inside the loop. After that, the last font, the string format, the brush and the pen are
        ' released.
        _lastState = 1
        XLABEL.Dispose()
        shosen.Dispose()
        sb.Dispose()
        nn.Dispose()
    End Sub
End Class
End Namespace
