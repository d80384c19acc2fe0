' Draws one printed page onto a Graphics in millimetre units. The top of the page gets a heading
' band and a right-aligned caption. Unless a maincad checkbox for the current section is ticked, a
' 60 mm wide table of two value rows follows, then legend lines with small hand-drawn symbols.
' Layout runs downward through the shared field _currentY, while _startY keeps the top of each
' boxed region so vertical borders can be drawn after its rows. _sectionIndex picks texts and
' array elements, _labelSource picks how values are derived, and _layoutMode and _leftOffset place
' the table.
Namespace TaiChk6
Partial Public Class insatu
    Inherits Form

    ''' <summary>
    ''' Sets aa.PageUnit to Millimeter and leaves it that way, so every coordinate and pen width
    ''' below is in millimetres relative to SharedState.PLeft and PTop. It disposes every pen,
    ''' brush, font and StringFormat it creates, but not aa. On return, _currentY, _startY and
    ''' _currentText hold the last values written, and _lastState is 1.
    ''' </summary>
    Private Sub DrawDiagramSheet(ByVal aa As Graphics)
        Dim arx As Integer
        Dim ary As Integer
        ' pan and br both start black, and their widths or colours are changed before each
        ' element. br is only used for the shaded heading band.
        Dim pan As New Pen(ColorTranslator.FromOle(RGB(&H0, &H0, &H0)))
        Dim br As New SolidBrush(ColorTranslator.FromOle(RGB(&H0, &H0, &H0)))
        Dim fn_size As Single = 9
        ' fnt1 is rebuilt every time the size changes. Each rebuild disposes the old Font first,
        ' so only one font created here is alive at a time.
        Dim fnt1 As New Font(StructuralCalc.SharedState.InsatuFont, fn_size, FontStyle.Regular)
        ' A default StringFormat is used for every measurement. The 5000 layout width passed to
        ' MeasureString is far wider than any label, so text is measured as one unwrapped line.
        Dim strFormat As New StringFormat
        Dim fh As SizeF
        Dim strx As Single
        Dim stry As Single
        Dim pofset(2) As Point
        pofset(0) = New Point(-3000, -3000)
        pofset(1) = New Point(-1000, -3000)
        pofset(2) = New Point(-2500, -500)
        ' rct0 is used in two ways: as x, y, width and height for the filled heading rectangle,
        ' and as left, top, right and bottom corners for the boxes drawn around legend labels.
        Dim rct0(4) As Single
        ' PageUnit must be set before any drawing, so that values such as 180, 10 and 0.3 are read
        ' as millimetres.
        aa.PageUnit = GraphicsUnit.Millimeter

        ' When HokokusyoBango is 2, the heading is a plain 10 mm band with only top and bottom
        ' rules and left-aligned 12 pt text. Any other value gives a grey-filled, fully boxed band
        ' with centred 16 pt text.
        If StructuralCalc.SharedState.HokokusyoBango = 2 Then
            pan.Width = 0.3
            _currentY = StructuralCalc.SharedState.PTop
            _startY = _currentY

            aa.DrawLine(pan, StructuralCalc.SharedState.PLeft, _currentY, StructuralCalc.SharedState.PLeft + 180, _currentY)
            fn_size = 12
            fnt1.Dispose()
            fnt1 = New Font(StructuralCalc.SharedState.InsatuFont, fn_size, FontStyle.Regular)
            ' Only _sectionIndex values 1 to 3 set a heading. Any other value leaves _currentText
            ' as it was from earlier use, and that text is what gets drawn.
            If _sectionIndex = 1 Then _currentText = StructuralCalc.Messages.jax
            If _sectionIndex = 2 Then _currentText = StructuralCalc.Messages.jay
            If _sectionIndex = 3 Then _currentText = StructuralCalc.Messages.jaz
            fh = aa.MeasureString(_currentText, fnt1, 5000, strFormat)
            strx = StructuralCalc.SharedState.PLeft + 5
            ' The text is centred vertically on the band's midline at _currentY + 5. For example,
            ' a measured height of 6 mm puts the top of the text 2 mm below the band's top rule.
            stry = _currentY + 5 - fh.Height / 2
            aa.DrawString(_currentText, fnt1, Brushes.Black, strx, stry)
            ' Moves _currentY to the bottom of the 10 mm band, where the closing rule is drawn.
            _currentY = _currentY + 10
            aa.DrawLine(pan, StructuralCalc.SharedState.PLeft, _currentY, StructuralCalc.SharedState.PLeft + 180, _currentY)
        Else
            pan.Width = 0.3
            _currentY = StructuralCalc.SharedState.PTop
            _startY = _currentY
            ' The light grey fill is painted before any rule, so the rules drawn afterwards stay
            ' visible on top of it.
            br.Color = ColorTranslator.FromOle(RGB(&HD0, &HD0, &HD0))
            ' Fills a rectangle 180 mm wide and 10 mm tall that exactly matches the band between
            ' the two horizontal rules.
            rct0(1) = StructuralCalc.SharedState.PLeft
            rct0(2) = _currentY
            rct0(3) = 180
            rct0(4) = 10
            aa.FillRectangle(br, rct0(1), rct0(2), rct0(3), rct0(4))
            aa.DrawLine(pan, StructuralCalc.SharedState.PLeft, _currentY, StructuralCalc.SharedState.PLeft + 180, _currentY)

            fn_size = 16
            fnt1.Dispose()
            fnt1 = New Font(StructuralCalc.SharedState.InsatuFont, fn_size, FontStyle.Regular)
            If _sectionIndex = 1 Then _currentText = StructuralCalc.Messages.jba
            If _sectionIndex = 2 Then _currentText = StructuralCalc.Messages.jbb
            If _sectionIndex = 3 Then _currentText = StructuralCalc.Messages.jbc
            fh = aa.MeasureString(_currentText, fnt1, 5000, strFormat)
            ' Centres the text in the 180 mm band width. For example, a 60 mm wide title starts at
            ' PLeft + 60.
            strx = StructuralCalc.SharedState.PLeft + (180 - fh.Width) / 2
            stry = _currentY + 5 - fh.Height / 2
            aa.DrawString(_currentText, fnt1, Brushes.Black, strx, stry)
            _currentY = _currentY + 10
            aa.DrawLine(pan, StructuralCalc.SharedState.PLeft, _currentY, StructuralCalc.SharedState.PLeft + 180, _currentY)
            ' The side borders run from _startY, the band top, down to the bottom rule, closing
            ' the box.
            aa.DrawLine(pan, StructuralCalc.SharedState.PLeft, _startY, StructuralCalc.SharedState.PLeft, _currentY)
            aa.DrawLine(pan, StructuralCalc.SharedState.PLeft + 180, _startY, StructuralCalc.SharedState.PLeft + 180, _currentY)
        End If

        fn_size = 9
        fnt1.Dispose()
        fnt1 = New Font(StructuralCalc.SharedState.InsatuFont, fn_size, FontStyle.Regular)
        ' Both heading variants end with _currentY at the band bottom, so the caption's midline
        ' sits 3 mm below the band in either case.
        _currentY = _currentY + 3
        _currentText = StructuralCalc.Messages.iry
        fh = aa.MeasureString(_currentText, fnt1, 5000, strFormat)
        ' Right-aligns the caption so that it ends at PLeft + 165. For example, a 40 mm wide
        ' caption starts at PLeft + 125.
        strx = StructuralCalc.SharedState.PLeft + 165 - fh.Width
        stry = _currentY - fh.Height / 2
        aa.DrawString(_currentText, fnt1, Brushes.Black, strx, stry)



        fn_size = 9
        fnt1.Dispose()
        fnt1 = New Font(StructuralCalc.SharedState.InsatuFont, fn_size, FontStyle.Regular)
        ' Works out arx and ary, the top-left anchor of the table and legend, in page millimetres.
        pan.Width = 0.2
        ' _layoutMode 1 puts the block 195 mm below PTop, with its x set by DanperUMUchk. Any
        ' other mode puts it 30 mm below PTop near x = 300. Up to an offset of 5, x moves left by
        ' _leftOffset. Above 5, x stays at the value an offset of 5 would give. For example, 60 -
        ' 5 = 55 and 305 - 5 = 300, so the x position is continuous at the switch.
        If _layoutMode = 1 Then
            If StructuralCalc.SharedState.DanperUMUchk = False Then
                If _leftOffset <= 5 Then
                    arx = 60 - _leftOffset
                Else
                    arx = 55
                End If
                ary = StructuralCalc.SharedState.PTop + 195
            Else
                If _leftOffset <= 5 Then
                    arx = 22 - _leftOffset
                Else
                    arx = 17
                End If
                ary = StructuralCalc.SharedState.PTop + 195
            End If
        Else
            If _leftOffset <= 5 Then
                ' The expression reduces to 305 - _leftOffset. For example, an offset of 2 gives x
                ' = 303.
                arx = 30 - 30 + 305 - _leftOffset
            Else
                arx = 300
            End If
            ary = StructuralCalc.SharedState.PTop + 30
        End If

        ' For section 1 with Check非木造割増1 ticked, or section 2 with Check非木造割増2 ticked, the table
        ' and legend are skipped entirely, leaving only the heading and caption. Section 3 is
        ' never skipped here. Because And is used, both operands of each test are evaluated.
        If _sectionIndex = 1 And My.Forms.maincad.Check非木造割増1.Checked = True Then
        Else
            If _sectionIndex = 2 And My.Forms.maincad.Check非木造割増2.Checked = True Then
            Else

                ' The table has columns bounded at arx, arx+20, arx+40 and arx+60. Each row is 7
                ' mm tall, built from two 3.5 mm steps, and text is centred on each row's midline.
                pan.Width = 0.3
                ' The table top is 6 mm below ary. _startY records that top so the vertical
                ' borders drawn later can start there.
                _currentY = ary + 6
                _startY = _currentY
                aa.DrawLine(pan, arx, _currentY, arx + 60, _currentY)
                _currentY = _currentY + 3.5
                fn_size = 9
                fnt1.Dispose()
                fnt1 = New Font(StructuralCalc.SharedState.InsatuFont, fn_size, FontStyle.Regular)
                ' These are the headings for the second and third columns, centred at arx+30 and
                ' arx+50, the column midpoints. _labelSource 0 selects jbd and jbf, and any other
                ' value selects jbe and jbg.
                If _labelSource = 0 Then _currentText = StructuralCalc.Messages.jbd Else _currentText = StructuralCalc.Messages.jbe
                fh = aa.MeasureString(_currentText, fnt1, 5000, strFormat)
                strx = arx + 30 - fh.Width / 2
                stry = _currentY - fh.Height / 2
                aa.DrawString(_currentText, fnt1, Brushes.Black, strx, stry)
                If _labelSource = 0 Then _currentText = StructuralCalc.Messages.jbf Else _currentText = StructuralCalc.Messages.jbg
                fh = aa.MeasureString(_currentText, fnt1, 5000, strFormat)
                strx = arx + 50 - fh.Width / 2
                stry = _currentY - fh.Height / 2
                aa.DrawString(_currentText, fnt1, Brushes.Black, strx, stry)
                pan.Width = 0.1
                _currentY = _currentY + 3.5
                aa.DrawLine(pan, arx, _currentY, arx + 60, _currentY)
                ' Draws a diagonal across the top-left header cell, from the table's top-left
                ' corner to the cell's bottom-right corner at arx+20.
                aa.DrawLine(pan, arx, _startY, arx + 20, _currentY)
                _currentY = _currentY + 3.5
                _currentText = StructuralCalc.Messages.jbh
                fh = aa.MeasureString(_currentText, fnt1, 5000, strFormat)
                ' Row labels are centred in the first column at arx+10.
                strx = arx + 10 - fh.Width / 2
                stry = _currentY - fh.Height / 2
                aa.DrawString(_currentText, fnt1, Brushes.Black, strx, stry)
                ' Each value is divided by 1000 and formatted with Messages.ihk. Source 0 shows
                ' JusinX as stored. Sources 1 to 4 show JusinX minus a MaxWidth value, with X1 for
                ' sources 1 and 2 and X2 for sources 3 and 4. For example, with MaxWidthX1 = 9100
                ' and JusinX = 4550, the result is -4550 / 1000 = -4.55 before formatting. A
                ' source outside 0 to 4 leaves the row label jbh in _currentText.
                If _labelSource = 0 Then _currentText = Format(StructuralCalc.SharedState.JusinX(_sectionIndex) / 1000, StructuralCalc.Messages.ihk)
                If _labelSource = 1 Then _currentText = Format((-(StructuralCalc.SharedState.MaxWidthX1(_sectionIndex) - StructuralCalc.SharedState.JusinX(_sectionIndex))) / 1000, StructuralCalc.Messages.ihk)
                If _labelSource = 2 Then _currentText = Format((-(StructuralCalc.SharedState.MaxWidthX1(_sectionIndex) - StructuralCalc.SharedState.JusinX(_sectionIndex))) / 1000, StructuralCalc.Messages.ihk)
                If _labelSource = 3 Then _currentText = Format((-(StructuralCalc.SharedState.MaxWidthX2(_sectionIndex) - StructuralCalc.SharedState.JusinX(_sectionIndex))) / 1000, StructuralCalc.Messages.ihk)
                If _labelSource = 4 Then _currentText = Format((-(StructuralCalc.SharedState.MaxWidthX2(_sectionIndex) - StructuralCalc.SharedState.JusinX(_sectionIndex))) / 1000, StructuralCalc.Messages.ihk)
                fh = aa.MeasureString(_currentText, fnt1, 5000, strFormat)
                ' Right-aligns the number so it ends 5 mm inside the second column's right border
                ' at arx+40.
                strx = arx + 35 - fh.Width
                stry = _currentY - fh.Height / 2
                aa.DrawString(_currentText, fnt1, Brushes.Black, strx, stry)
                ' The Y row pairs sources with references differently from the X row: MaxWidthY1
                ' is used for sources 1 and 4, and MaxWidthY2 for sources 2 and 3.
                If _labelSource = 0 Then _currentText = Format(StructuralCalc.SharedState.JusinY(_sectionIndex) / 1000, StructuralCalc.Messages.ihk)
                If _labelSource = 1 Then _currentText = Format((-(StructuralCalc.SharedState.MaxWidthY1(_sectionIndex) - StructuralCalc.SharedState.JusinY(_sectionIndex))) / 1000, StructuralCalc.Messages.ihk)
                If _labelSource = 2 Then _currentText = Format((-(StructuralCalc.SharedState.MaxWidthY2(_sectionIndex) - StructuralCalc.SharedState.JusinY(_sectionIndex))) / 1000, StructuralCalc.Messages.ihk)
                If _labelSource = 3 Then _currentText = Format((-(StructuralCalc.SharedState.MaxWidthY2(_sectionIndex) - StructuralCalc.SharedState.JusinY(_sectionIndex))) / 1000, StructuralCalc.Messages.ihk)
                If _labelSource = 4 Then _currentText = Format((-(StructuralCalc.SharedState.MaxWidthY1(_sectionIndex) - StructuralCalc.SharedState.JusinY(_sectionIndex))) / 1000, StructuralCalc.Messages.ihk)
                fh = aa.MeasureString(_currentText, fnt1, 5000, strFormat)
                ' Right-aligns the number so it ends 5 mm inside the third column's right border
                ' at arx+60.
                strx = arx + 55 - fh.Width
                stry = _currentY - fh.Height / 2
                aa.DrawString(_currentText, fnt1, Brushes.Black, strx, stry)
                _currentY = _currentY + 3.5
                aa.DrawLine(pan, arx, _currentY, arx + 60, _currentY)
                _currentY = _currentY + 3.5

                _currentText = StructuralCalc.Messages.jbi
                fh = aa.MeasureString(_currentText, fnt1, 5000, strFormat)
                strx = arx + 10 - fh.Width / 2
                stry = _currentY - fh.Height / 2
                aa.DrawString(_currentText, fnt1, Brushes.Black, strx, stry)
                ' When TaiShindan is 2, this row uses GosinX and GosinY. Any other value uses
                ' GosinXK and GosinYK. The source-to-MaxWidth pairing matches the first value row
                ' on each axis.
                If StructuralCalc.SharedState.TaiShindan = 2 Then
                    If _labelSource = 0 Then _currentText = Format(StructuralCalc.SharedState.GosinX(_sectionIndex) / 1000, StructuralCalc.Messages.ihk)
                    If _labelSource = 1 Then _currentText = Format((-(StructuralCalc.SharedState.MaxWidthX1(_sectionIndex) - StructuralCalc.SharedState.GosinX(_sectionIndex))) / 1000, StructuralCalc.Messages.ihk)
                    If _labelSource = 2 Then _currentText = Format((-(StructuralCalc.SharedState.MaxWidthX1(_sectionIndex) - StructuralCalc.SharedState.GosinX(_sectionIndex))) / 1000, StructuralCalc.Messages.ihk)
                    If _labelSource = 3 Then _currentText = Format((-(StructuralCalc.SharedState.MaxWidthX2(_sectionIndex) - StructuralCalc.SharedState.GosinX(_sectionIndex))) / 1000, StructuralCalc.Messages.ihk)
                    If _labelSource = 4 Then _currentText = Format((-(StructuralCalc.SharedState.MaxWidthX2(_sectionIndex) - StructuralCalc.SharedState.GosinX(_sectionIndex))) / 1000, StructuralCalc.Messages.ihk)
                Else
                    If _labelSource = 0 Then _currentText = Format(StructuralCalc.SharedState.GosinXK(_sectionIndex) / 1000, StructuralCalc.Messages.ihk)
                    If _labelSource = 1 Then _currentText = Format((-(StructuralCalc.SharedState.MaxWidthX1(_sectionIndex) - StructuralCalc.SharedState.GosinXK(_sectionIndex))) / 1000, StructuralCalc.Messages.ihk)
                    If _labelSource = 2 Then _currentText = Format((-(StructuralCalc.SharedState.MaxWidthX1(_sectionIndex) - StructuralCalc.SharedState.GosinXK(_sectionIndex))) / 1000, StructuralCalc.Messages.ihk)
                    If _labelSource = 3 Then _currentText = Format((-(StructuralCalc.SharedState.MaxWidthX2(_sectionIndex) - StructuralCalc.SharedState.GosinXK(_sectionIndex))) / 1000, StructuralCalc.Messages.ihk)
                    If _labelSource = 4 Then _currentText = Format((-(StructuralCalc.SharedState.MaxWidthX2(_sectionIndex) - StructuralCalc.SharedState.GosinXK(_sectionIndex))) / 1000, StructuralCalc.Messages.ihk)
                End If
                fh = aa.MeasureString(_currentText, fnt1, 5000, strFormat)
                strx = arx + 35 - fh.Width
                stry = _currentY - fh.Height / 2
                aa.DrawString(_currentText, fnt1, Brushes.Black, strx, stry)

                If StructuralCalc.SharedState.TaiShindan = 2 Then
                    If _labelSource = 0 Then _currentText = Format(StructuralCalc.SharedState.GosinY(_sectionIndex) / 1000, StructuralCalc.Messages.ihk)
                    If _labelSource = 1 Then _currentText = Format((-(StructuralCalc.SharedState.MaxWidthY1(_sectionIndex) - StructuralCalc.SharedState.GosinY(_sectionIndex))) / 1000, StructuralCalc.Messages.ihk)
                    If _labelSource = 2 Then _currentText = Format((-(StructuralCalc.SharedState.MaxWidthY2(_sectionIndex) - StructuralCalc.SharedState.GosinY(_sectionIndex))) / 1000, StructuralCalc.Messages.ihk)
                    If _labelSource = 3 Then _currentText = Format((-(StructuralCalc.SharedState.MaxWidthY2(_sectionIndex) - StructuralCalc.SharedState.GosinY(_sectionIndex))) / 1000, StructuralCalc.Messages.ihk)
                    If _labelSource = 4 Then _currentText = Format((-(StructuralCalc.SharedState.MaxWidthY1(_sectionIndex) - StructuralCalc.SharedState.GosinY(_sectionIndex))) / 1000, StructuralCalc.Messages.ihk)
                Else
                    If _labelSource = 0 Then _currentText = Format(StructuralCalc.SharedState.GosinYK(_sectionIndex) / 1000, StructuralCalc.Messages.ihk)
                    If _labelSource = 1 Then _currentText = Format((-(StructuralCalc.SharedState.MaxWidthY1(_sectionIndex) - StructuralCalc.SharedState.GosinYK(_sectionIndex))) / 1000, StructuralCalc.Messages.ihk)
                    If _labelSource = 2 Then _currentText = Format((-(StructuralCalc.SharedState.MaxWidthY2(_sectionIndex) - StructuralCalc.SharedState.GosinYK(_sectionIndex))) / 1000, StructuralCalc.Messages.ihk)
                    If _labelSource = 3 Then _currentText = Format((-(StructuralCalc.SharedState.MaxWidthY2(_sectionIndex) - StructuralCalc.SharedState.GosinYK(_sectionIndex))) / 1000, StructuralCalc.Messages.ihk)
                    If _labelSource = 4 Then _currentText = Format((-(StructuralCalc.SharedState.MaxWidthY1(_sectionIndex) - StructuralCalc.SharedState.GosinYK(_sectionIndex))) / 1000, StructuralCalc.Messages.ihk)
                End If
                fh = aa.MeasureString(_currentText, fnt1, 5000, strFormat)
                strx = arx + 55 - fh.Width
                stry = _currentY - fh.Height / 2
                aa.DrawString(_currentText, fnt1, Brushes.Black, strx, stry)
                _currentY = _currentY + 3.5
                ' The outer frame is drawn with a 0.3 mm pen and the inner column dividers with
                ' 0.1 mm. All of them span from _startY to the last row's bottom, which is why
                ' they are drawn only after every row is done.
                pan.Width = 0.3
                aa.DrawLine(pan, arx, _currentY, arx + 60, _currentY)
                aa.DrawLine(pan, arx, _startY, arx, _currentY)
                aa.DrawLine(pan, arx + 60, _startY, arx + 60, _currentY)
                pan.Width = 0.1
                aa.DrawLine(pan, arx + 20, _startY, arx + 20, _currentY)
                aa.DrawLine(pan, arx + 40, _startY, arx + 40, _currentY)
                ' Legend lines follow below the table at 3.5 mm spacing. Each has a marker or
                ' short label at arx and its text at arx+12.
                _currentY = _currentY + 3.5
                ' TaiShindan 1 draws jbj in section 1 and jbo in other sections. Any other value
                ' draws jbp, with jbq in place of jbl. Only section 1 boxes the first label and
                ' adds the jbm and jbn lines.
                If StructuralCalc.SharedState.TaiShindan = 1 Then
                    If _sectionIndex = 1 Then
                        _currentText = StructuralCalc.Messages.jbj
                        fh = aa.MeasureString(_currentText, fnt1, 5000, strFormat)
                        strx = arx
                        stry = _currentY - fh.Height / 2
                        aa.DrawString(_currentText, fnt1, Brushes.Black, strx, stry)
                        '囲い
                        pan.Width = 0.1
                        ' Builds the box corners from the measured text, with a 0.5 mm margin on
                        ' every side. For example, text 8 mm wide at arx gives a box from arx-0.5
                        ' to arx+8.5.
                        rct0(1) = arx - 0.5
                        rct0(2) = _currentY - fh.Height / 2 - 0.5
                        rct0(3) = arx + fh.Width + 0.5
                        rct0(4) = _currentY + fh.Height / 2 + 0.5
                        aa.DrawLine(pan, rct0(1), rct0(2), rct0(3), rct0(2))
                        aa.DrawLine(pan, rct0(1), rct0(4), rct0(3), rct0(4))
                        aa.DrawLine(pan, rct0(1), rct0(2), rct0(1), rct0(4))
                        aa.DrawLine(pan, rct0(3), rct0(2), rct0(3), rct0(4))

                        ' fh is not measured again for the next legend lines. Their vertical
                        ' centring reuses the boxed label's height, which works because all of
                        ' them use the same 9 pt font.
                        _currentText = StructuralCalc.Messages.jbk
                        strx = arx + 12
                        stry = _currentY - fh.Height / 2
                        aa.DrawString(_currentText, fnt1, Brushes.Black, strx, stry)

                        _currentY = _currentY + 3.5
                        _currentText = StructuralCalc.Messages.jbl
                        strx = arx + 12
                        stry = _currentY - fh.Height / 2
                        aa.DrawString(_currentText, fnt1, Brushes.Black, strx, stry)

                        _currentY = _currentY + 3.5
                        _currentText = StructuralCalc.Messages.jbm
                        strx = arx + 12
                        stry = _currentY - fh.Height / 2
                        aa.DrawString(_currentText, fnt1, Brushes.Black, strx, stry)

                        _currentY = _currentY + 3.5
                        _currentText = StructuralCalc.Messages.jbn
                        strx = arx + 12
                        stry = _currentY - fh.Height / 2
                        aa.DrawString(_currentText, fnt1, Brushes.Black, strx, stry)

                    Else
                        ' Sections other than 1 get a single unboxed legend line, with jbo beside
                        ' jbk.
                        _currentText = StructuralCalc.Messages.jbo
                        fh = aa.MeasureString(_currentText, fnt1, 5000, strFormat)
                        strx = arx
                        stry = _currentY - fh.Height / 2
                        aa.DrawString(_currentText, fnt1, Brushes.Black, strx, stry)
                        _currentText = StructuralCalc.Messages.jbk
                        strx = arx + 12
                        stry = _currentY - fh.Height / 2
                        aa.DrawString(_currentText, fnt1, Brushes.Black, strx, stry)
                    End If
                Else
                    If _sectionIndex = 1 Then
                        _currentText = StructuralCalc.Messages.jbp
                        fh = aa.MeasureString(_currentText, fnt1, 5000, strFormat)
                        strx = arx
                        stry = _currentY - fh.Height / 2
                        aa.DrawString(_currentText, fnt1, Brushes.Black, strx, stry)
                        '囲い
                        pan.Width = 0.1
                        rct0(1) = arx - 0.5
                        rct0(2) = _currentY - fh.Height / 2 - 0.5
                        rct0(3) = arx + fh.Width + 0.5
                        rct0(4) = _currentY + fh.Height / 2 + 0.5
                        aa.DrawLine(pan, rct0(1), rct0(2), rct0(3), rct0(2))
                        aa.DrawLine(pan, rct0(1), rct0(4), rct0(3), rct0(4))
                        aa.DrawLine(pan, rct0(1), rct0(2), rct0(1), rct0(4))
                        aa.DrawLine(pan, rct0(3), rct0(2), rct0(3), rct0(4))

                        _currentText = StructuralCalc.Messages.jbk
                        strx = arx + 12
                        stry = _currentY - fh.Height / 2
                        aa.DrawString(_currentText, fnt1, Brushes.Black, strx, stry)

                        _currentY = _currentY + 3.5
                        _currentText = StructuralCalc.Messages.jbq
                        strx = arx + 12
                        stry = _currentY - fh.Height / 2
                        aa.DrawString(_currentText, fnt1, Brushes.Black, strx, stry)

                        _currentY = _currentY + 3.5
                        _currentText = StructuralCalc.Messages.jbm
                        strx = arx + 12
                        stry = _currentY - fh.Height / 2
                        aa.DrawString(_currentText, fnt1, Brushes.Black, strx, stry)

                        _currentY = _currentY + 3.5
                        _currentText = StructuralCalc.Messages.jbn
                        strx = arx + 12
                        stry = _currentY - fh.Height / 2
                        aa.DrawString(_currentText, fnt1, Brushes.Black, strx, stry)


                    Else
                        ' When TaiShindan is not 1 and the section is not 1, two unboxed lines are
                        ' drawn, jbk and then jbq, and jbm and jbn are left out.
                        _currentText = StructuralCalc.Messages.jbp
                        fh = aa.MeasureString(_currentText, fnt1, 5000, strFormat)
                        strx = arx
                        stry = _currentY - fh.Height / 2
                        aa.DrawString(_currentText, fnt1, Brushes.Black, strx, stry)

                        _currentText = StructuralCalc.Messages.jbk
                        strx = arx + 12
                        stry = _currentY - fh.Height / 2
                        aa.DrawString(_currentText, fnt1, Brushes.Black, strx, stry)

                        _currentY = _currentY + 3.5
                        _currentText = StructuralCalc.Messages.jbq
                        strx = arx + 12
                        stry = _currentY - fh.Height / 2
                        aa.DrawString(_currentText, fnt1, Brushes.Black, strx, stry)

                    End If
                End If
                ' The jbr and jbs line is drawn after every one of the legend variants above.
                _currentY = _currentY + 3.5
                _currentText = StructuralCalc.Messages.jbr
                fh = aa.MeasureString(_currentText, fnt1, 5000, strFormat)
                strx = arx
                stry = _currentY - fh.Height / 2
                aa.DrawString(_currentText, fnt1, Brushes.Black, strx, stry)

                _currentText = StructuralCalc.Messages.jbs
                fh = aa.MeasureString(_currentText, fnt1, 5000, strFormat)
                strx = arx + 12
                stry = _currentY - fh.Height / 2
                aa.DrawString(_currentText, fnt1, Brushes.Black, strx, stry)


                ' KanaKeisanCHK 0 marks this line with a circle. Any other value marks it with a
                ' right-pointing triangle. Both symbols fit in the 2 mm square from arx+2 to
                ' arx+4.
                If StructuralCalc.SharedState.KanaKeisanCHK = 0 Then
                    pan.Width = 0.3
                    _currentY = _currentY + 4.5
                    _currentText = StructuralCalc.Messages.jbt
                    fh = aa.MeasureString(_currentText, fnt1, 5000, strFormat)
                    strx = arx + 12
                    stry = _currentY - fh.Height / 2
                    aa.DrawString(_currentText, fnt1, Brushes.Black, strx, stry)

                    ' A bounding box at (arx+2, _currentY-1) of size 2 by 2 gives a circle of
                    ' radius 1 mm centred at arx+3 on the text midline.
                    aa.DrawEllipse(pan, arx + 2, _currentY - 1, 2, 2)
                Else
                    pan.Width = 0.3
                    _currentY = _currentY + 4.5
                    _currentText = StructuralCalc.Messages.jbu
                    fh = aa.MeasureString(_currentText, fnt1, 5000, strFormat)
                    strx = arx + 12
                    stry = _currentY - fh.Height / 2
                    aa.DrawString(_currentText, fnt1, Brushes.Black, strx, stry)
                    ' The triangle's tip is at arx+4 on the midline. The third segment closes its
                    ' vertical base at arx+2, which spans 1 mm above and below the midline.
                    aa.DrawLine(pan, arx + 4, _currentY, arx + 2, _currentY + 1)
                    aa.DrawLine(pan, arx + 4, _currentY, arx + 2, _currentY - 1)
                    aa.DrawLine(pan, arx + 2, _currentY - 1, arx + 2, _currentY + 1)
                End If

                ' For the jbv line, KanaKeisanCHK 0 draws an X centred at arx+3. Any other value
                ' draws two triangles that meet at that point, with closed bases at arx+2 and
                ' arx+4.
                If StructuralCalc.SharedState.KanaKeisanCHK = 0 Then
                    pan.Width = 0.3
                    _currentY = _currentY + 3.5
                    _currentText = StructuralCalc.Messages.jbv
                    fh = aa.MeasureString(_currentText, fnt1, 5000, strFormat)
                    strx = arx + 12
                    stry = _currentY - fh.Height / 2
                    aa.DrawString(_currentText, fnt1, Brushes.Black, strx, stry)

                    ' Four segments from the centre at arx+3 to the corners of the 2 mm square
                    ' form the X.
                    aa.DrawLine(pan, arx + 3, _currentY, arx + 2, _currentY + 1)
                    aa.DrawLine(pan, arx + 3, _currentY, arx + 2, _currentY - 1)
                    aa.DrawLine(pan, arx + 3, _currentY, arx + 4, _currentY + 1)
                    aa.DrawLine(pan, arx + 3, _currentY, arx + 4, _currentY - 1)

                Else
                    pan.Width = 0.3
                    _currentY = _currentY + 3.5
                    _currentText = StructuralCalc.Messages.jbv
                    fh = aa.MeasureString(_currentText, fnt1, 5000, strFormat)
                    strx = arx + 12
                    stry = _currentY - fh.Height / 2
                    aa.DrawString(_currentText, fnt1, Brushes.Black, strx, stry)
                    aa.DrawLine(pan, arx + 3, _currentY, arx + 2, _currentY + 1)
                    aa.DrawLine(pan, arx + 3, _currentY, arx + 2, _currentY - 1)
                    aa.DrawLine(pan, arx + 2, _currentY - 1, arx + 2, _currentY + 1)

                    aa.DrawLine(pan, arx + 3, _currentY, arx + 4, _currentY + 1)
                    aa.DrawLine(pan, arx + 3, _currentY, arx + 4, _currentY - 1)
                    aa.DrawLine(pan, arx + 4, _currentY - 1, arx + 4, _currentY + 1)
                End If

                ' The scan runs only when KanaKeisanCHK is exactly 1. Values other than 0 and 1
                ' still get the triangle symbols above, but no extra lines.
                If StructuralCalc.SharedState.KanaKeisanCHK = 1 Then

                    ' The scan looks through CadData rows 1 to LineCount. The first matching row
                    ' adds one circle line (jbw) and one X line (jbx), then ends the loop.
                    For io As Integer = 1 To StructuralCalc.SharedState.LineCount
                        ' A row matches when its column 8 equals this section, column 0 is 4 and
                        ' column 20 is 0. Val reads the leading number in each cell, so a
                        ' non-numeric cell counts as 0.
                        If Val(StructuralCalc.SharedState.CadData(io, 8)) = _sectionIndex And Val(StructuralCalc.SharedState.CadData(io, 0)) = 4 And Val(StructuralCalc.SharedState.CadData(io, 20)) = 0 Then
                            ' Column 9 minus 1 gives the row index into KabeYoso. InStr returns a
                            ' 1-based position, so a result above 0 means ixm or ixn occurs in
                            ' that entry's text. OrElse skips the second search once the first one
                            ' succeeds.
                            If InStr(StructuralCalc.SharedState.KabeYoso(Val(StructuralCalc.SharedState.CadData(io, 9)) - 1, 1), StructuralCalc.Messages.ixm) > 0 OrElse InStr(StructuralCalc.SharedState.KabeYoso(Val(StructuralCalc.SharedState.CadData(io, 9)) - 1, 1), StructuralCalc.Messages.ixn) > 0 Then
                                pan.Width = 0.3
                                _currentY = _currentY + 3.5
                                _currentText = StructuralCalc.Messages.jbw
                                fh = aa.MeasureString(_currentText, fnt1, 5000, strFormat)
                                strx = arx + 12
                                stry = _currentY - fh.Height / 2
                                aa.DrawString(_currentText, fnt1, Brushes.Black, strx, stry)

                                aa.DrawEllipse(pan, arx + 2, _currentY - 1, 2, 2)

                                pan.Width = 0.3
                                _currentY = _currentY + 3.5
                                _currentText = StructuralCalc.Messages.jbx
                                fh = aa.MeasureString(_currentText, fnt1, 5000, strFormat)
                                strx = arx + 12
                                stry = _currentY - fh.Height / 2
                                aa.DrawString(_currentText, fnt1, Brushes.Black, strx, stry)

                                aa.DrawLine(pan, arx + 3, _currentY, arx + 2, _currentY + 1)
                                aa.DrawLine(pan, arx + 3, _currentY, arx + 2, _currentY - 1)
                                aa.DrawLine(pan, arx + 3, _currentY, arx + 4, _currentY + 1)
                                aa.DrawLine(pan, arx + 3, _currentY, arx + 4, _currentY - 1)

                                ' Leaving the loop here means the two extra legend lines appear at
                                ' most once, however many rows match.
                                Exit For
                            End If
                        End If
                    Next
                End If

            End If
        End If

        ' Releases the GDI objects created in this method. The caller's Graphics stays open.
        fnt1.Dispose()
        strFormat.Dispose()
        br.Dispose()
        pan.Dispose()
        ' _lastState is set to 1 even when the table and legend were skipped for a ticked section.
        _lastState = 1
    End Sub


End Class
End Namespace
