Imports StructuralCalc
Imports StructuralCalc.Messages
Imports StructuralCalc.SharedState

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws the body of one report section: a title band, then the roof, solar panel and attic,
    ''' exterior wall, interior wall, floor and balcony weight tables. The tables are drawn twice.
    ''' The first pass uses the controls ending in 1 together with 階高３階 (floorMode 3). The second
    ''' pass jumps back to L0 and uses the controls ending in 2 together with 階高２階 (floorMode 4).
    ''' Every coordinate is in millimetres from PLeft and _currentY, and every table is 180 mm wide.
    ''' </summary>
    Private Sub DrawRoofDetails(ByVal g As Drawing.Graphics)
        ' weight, area and openingWeight are Single, so every Fix(...) / 100 result and every
        ' product is narrowed to Single when it is stored. textSize holds MeasureString results.
        ' After the PageUnit change below these are in millimetres, so half a width or height can
        ' be subtracted straight from the millimetre cell centres. nextPass starts empty. Only the
        ' balcony header of a floorMode 3 pass sets it to Kmk228, and that is the only condition
        ' that runs the tables a second time.
        Dim weight As Single, area As Single, textY As Single, textX As Single,
        textFont As Drawing.Font, floorMode As Integer, fontSize As Single,
        fillBrush As Drawing.SolidBrush, linePen As Drawing.Pen, halfWidth As Single, strFormat As Drawing.StringFormat, textSize As SizeF, nextPass As String = "", openingWeight As Single, wallTotal As Single

        ' Replaced before any text is drawn: the title band sets its own font and the tables start
        ' at 9 pt.
        textFont = New Drawing.Font(KomokuFont(), 9, Drawing.FontStyle.Regular)
        ' One default StringFormat is shared by every MeasureString call in both passes and is
        ' disposed at the end. The DrawString calls pass no format, so the measured sizes are used
        ' only to place text (centring it, or lifting it by half its height), never to wrap or
        ' align it.
        strFormat = New Drawing.StringFormat
        ' weight and area are scratch values reused by every computed cell. Each computed cell
        ' assigns weight immediately before formatting it.
        weight = 0 : area = 0 : fontSize = 9
        Dim DaiRec(4) As Single
        ' The brush starts black, but FillRectangle is its only use. That happens only in the
        ' non-type-2 branch, after the colour is changed to grey, so the black is never painted.
        fillBrush = New Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))
        ' One pen serves every rule in the method. Its Width is set to 0.1 or 0.3 before each
        ' group of lines, so any DrawLine uses whatever width was last assigned, including the
        ' width left over when a GoTo lands in the middle of a table.
        linePen = New Drawing.Pen(Drawing.Color.Black)
        ' Thin 0.1 mm rules separate rows and columns. 0.3 mm rules mark table tops and bottoms,
        ' the block ends and the centre divider.
        linePen.Width = 0.1


        ' Calls alternate through _sectionIndex. A call that finds 5 draws only the title band
        ' (floorMode 5 skips every table) and puts the index back to 1. The next call then draws
        ' the full tables and leaves the index at 5 again.
        If _sectionIndex = 5 Then
            floorMode = 5
            _sectionIndex = 1
        Else
            ' Every call that does not find 5 starts with the suffix 1 controls. The switch to the
            ' suffix 2 controls happens only at the bottom of the loop body, after the balcony
            ' table.
            floorMode = 3
        End If

        ' The band title is fetched once from KaisouMojisyu(). The type 2 branch wraps it in
        ' KomokuKakko and KomokuKakkoTojiru, and the other branch draws it unchanged. The first
        ' table cell overwrites _currentText, so nothing after the band reads this title.
        _currentText = KaisouMojisyu()
        ' Set before anything is drawn, so every coordinate, length and pen width below, including
        ' the 0.1 and 0.3 pen widths, is read as millimetres.
        g.PageUnit = Drawing.GraphicsUnit.Millimeter

        ' Report type 2 gets a left-aligned 12 pt title in brackets between two rules. Any other
        ' value gets a centred 16 pt title in a grey box with side lines. Both bands are 10 mm
        ' tall, so _currentY ends 10 mm below PTop either way.
        If SharedState.HokokusyoBango = 2 Then
            ' Both branches open the band at PTop with a 0.3 mm rule. The pen stays at that width
            ' until the thick rule before the tables, which assigns 0.3 again anyway.
            linePen.Width = 0.3
            _currentY = PTop
            ' Nothing in the type 2 branch reads _startY. When tables follow, L0 replaces it with
            ' the thick rule's position. In the other branch it is the top end of the two grey-box
            ' side lines.
            _startY = _currentY
            g.DrawLine(linePen, PLeft, _currentY, PLeft + 180, _currentY)
            fontSize = 12
            ' Each font change disposes the previous Font before it creates the next one, so at
            ' most one Font made by this method is alive at a time. Every later switch between
            ' KomokuFont(), KomokuFont4() and the two sizes follows the same Dispose-then-New
            ' pattern.
            textFont.Dispose() : textFont = New Drawing.Font(SharedState.InsatuFont, fontSize, Drawing.FontStyle.Regular)
            _currentText = KomokuKakko & _currentText & KomokuKakkoTojiru
            ' Only the height of this measurement is used. The bracketed title is left-aligned at
            ' PLeft + 5, so its width never enters a coordinate.
            textSize = g.MeasureString(_currentText, textFont, 5000, strFormat)
            ' The text centre sits 5 mm below the top rule, which is the middle of the 10 mm band.
            textX = PLeft + 5 : textY = _currentY + 5 - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            ' With PTop at 20, the type 2 rules sit at 20 and 30 and the title centre at 25. The
            ' table part below then starts from 30.
            _currentY += 10
            g.DrawLine(linePen, PLeft, _currentY, PLeft + 180, _currentY)
        Else
            linePen.Width = 0.3
            _currentY = PTop
            _startY = _currentY
            ' RGB packs the three components into an OLE colour value, and FromOle turns that back
            ' into a Color. With all three components at 208 the band is a neutral light grey.
            fillBrush.Color = ColorTranslator.FromOle(RGB(208, 208, 208))
            ' DaiRec(1) to DaiRec(4) hold x, y, width and height of the band; element 0 is not
            ' used.
            DaiRec(1) = PLeft : DaiRec(2) = _currentY
            DaiRec(3) = 180 : DaiRec(4) = 10
            ' The fill is painted first, and the top rule, title, bottom rule and side lines are
            ' drawn over it. Moving the fill later would cover the top rule and the title.
            g.FillRectangle(fillBrush, DaiRec(1), DaiRec(2), DaiRec(3), DaiRec(4))
            g.DrawLine(linePen, PLeft, _currentY, PLeft + 180, _currentY)
            fontSize = 16
            textFont.Dispose() : textFont = New Drawing.Font(SharedState.InsatuFont, fontSize, Drawing.FontStyle.Regular)

            textSize = g.MeasureString(_currentText, textFont, 5000, strFormat)
            ' Centres the title across the 180 mm width: a 60 mm wide title starts at PLeft + 60.
            textX = PLeft + ((180 - textSize.Width) / 2) : textY = _currentY + 5 - textSize.Height / 2
            ' The title is drawn after the fill, so it stays visible on the grey. Its x comes from
            ' the 16 pt measurement above, so changing fontSize between measuring and drawing
            ' would break the centring.
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            _currentY += 10
            g.DrawLine(linePen, PLeft, _currentY, PLeft + 180, _currentY)

            ' The side lines run from the band top kept in _startY down to the new _currentY and
            ' close the grey box. The type 2 band has only its two horizontal rules.
            g.DrawLine(linePen, PLeft, _startY, PLeft, _currentY)
            g.DrawLine(linePen, PLeft + 180, _startY, PLeft + 180, _currentY)

        End If

        ' Cells up to the first last-column total use SharedState.InsatuFont at 9 pt. After that
        ' total, ordinary cells use KomokuFont4() for the rest of both passes.
        fontSize = 9
        textFont.Dispose() : textFont = New Drawing.Font(SharedState.InsatuFont, fontSize, Drawing.FontStyle.Regular)

        '部材リスト
        _currentY += 5

        ' floorMode 5 ends here with just the title band drawn; _sectionIndex was already reset to
        ' 1 at entry.
        If floorMode <> 5 Then

            ' The thick top rule is drawn once, before the loop. The second pass reuses the first
            ' pass's thick bottom rule as its top.
            linePen.Width = 0.3
            ' With PTop at 20 this thick rule lands at 35: 10 mm of band plus the 5 mm gap. Both
            ' passes hang below it, because L0 comes after this line and the jump back never
            ' redraws it.
            g.DrawLine(linePen, PLeft, _currentY, PLeft + 180, _currentY)

' Loop head for both passes. _startY marks the top of this pass's outer frame. Its left and right
' edges are drawn only after the balcony table, once the final _currentY is known. On the second
' pass _startY is the thick bottom rule of the first pass, so the two frames touch.
L0:
            _startY = _currentY
            linePen.Width = 0.1
            ' Row spacing rule for every table: a rule, 2 mm down to the text centre, 2 mm down to
            ' the next rule. A second header line sits 3 mm below the first. Changing one step
            ' moves every later row and divider.
            _currentY += 2

            '屋根
            If floorMode = 3 Then
                ' A zero roof seismic weight skips the whole roof table. Val returns 0 for an
                ' empty box, or for text that does not start with a number, so those cases skip it
                ' too.
                If Val(maincad.Text屋根地震時重量1.Text) = 0 Then GoTo L1
            ElseIf floorMode = 4 Then
                ' A skipped roof table reaches L1 with _currentY already 2 mm below the thick
                ' rule. That is the same title-row centre every table starts from, so the next
                ' table's title lines up with no gap and no extra rule.
                If Val(maincad.Text屋根地震時重量2.Text) = 0 Then GoTo L1
            End If


            ' Each table's title changes with the pass. For the roof it is Kmk96 on the suffix 1
            ' pass and Kmk30 on the suffix 2 pass.
            If floorMode = 3 Then
                _currentText = Kmk96
            ElseIf floorMode = 4 Then
                _currentText = Kmk30
            End If
            ' Row positions from the thick rule at T: this title centres at T + 2 and the rule
            ' under it is at T + 4. The two header lines centre at T + 6 and T + 9, the next rule
            ' is at T + 11, the value row centres at T + 13 and the rule below it is at T + 15.
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            ' _currentY is the vertical centre of the row being written. Subtracting half the
            ' measured height centres the text on it, and every cell below uses the same pattern.
            textX = PLeft + 5 : textY = _currentY - textSize.Height / 2
            ' The title is left-aligned at PLeft + 5, not centred like the grid cells, so only its
            ' measured height is used here.
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            ' The finish line is Kmk128 followed by the caption of the checked radio button. One
            ' button per group is expected to be checked. The free-text option prints nothing when
            ' its box is empty, rather than Kmk128 on its own.
            If floorMode = 3 Then
                ' The first checked button in the chain decides the text. The order tested is 11,
                ' 12, 13, 14 and then the free-text button 10.
                If maincad.Radio屋根仕上11.Checked = True Then
                    _currentText = Kmk128 & maincad.Radio屋根仕上11.Text
                ElseIf maincad.Radio屋根仕上12.Checked = True Then
                    _currentText = Kmk128 & maincad.Radio屋根仕上12.Text
                ElseIf maincad.Radio屋根仕上13.Checked = True Then
                    _currentText = Kmk128 & maincad.Radio屋根仕上13.Text
                ElseIf maincad.Radio屋根仕上14.Checked = True Then
                    _currentText = Kmk128 & maincad.Radio屋根仕上14.Text
                ElseIf maincad.Radio屋根仕上10.Checked = True Then
                    ' The test is for an exactly empty box. A box holding only spaces still prints
                    ' Kmk128 followed by those spaces.
                    If maincad.Text屋根仕上10.Text = "" Then
                        _currentText = ""
                    Else
                        _currentText = Kmk128 & maincad.Text屋根仕上10.Text
                    End If
                End If
            ElseIf floorMode = 4 Then
                ' The same chain for the suffix 2 group, tested in the order 21, 22, 23, 24 and
                ' then 20, with Text屋根仕上20 as the free-text box.
                If maincad.Radio屋根仕上21.Checked = True Then
                    _currentText = Kmk128 & maincad.Radio屋根仕上21.Text
                ElseIf maincad.Radio屋根仕上22.Checked = True Then
                    _currentText = Kmk128 & maincad.Radio屋根仕上22.Text
                ElseIf maincad.Radio屋根仕上23.Checked = True Then
                    _currentText = Kmk128 & maincad.Radio屋根仕上23.Text
                ElseIf maincad.Radio屋根仕上24.Checked = True Then
                    _currentText = Kmk128 & maincad.Radio屋根仕上24.Text
                ElseIf maincad.Radio屋根仕上20.Checked = True Then
                    If maincad.Text屋根仕上20.Text = "" Then
                        _currentText = ""
                    Else
                        _currentText = Kmk128 & maincad.Text屋根仕上20.Text
                    End If
                End If
            End If
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            ' The finish line is left-aligned on the title row at PLeft + 20, 15 mm to the right
            ' of where the title starts. Its own measured height centres it on the row.
            textX = PLeft + 20 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            ' The snow amount in the title row appears only when Radio積雪多雪 is checked. A zero
            ' depth prints Kmk131 in place of a figure.
            If maincad.Radio積雪多雪.Checked = True Then

                ' Val returns 0 for an empty or non-numeric depth box, so those cases also print
                ' Kmk131 in place of a computed figure.
                If Val(maincad.Text最深積雪量.Text) = 0 Then
                    _currentText = Kmk131
                Else
                    If floorMode = 3 Then
                        ' Snow unit weight is depth × 屋根仕上重量15 × 0.35, scaled by 1/10 and cut to
                        ' two decimals. It rounds up only when the dropped part is 0.1 hundredth
                        ' or more. Example: depth 33 and weight 1 give 11.55; 115.5 + 0.9 = 116.4;
                        ' Fix gives 116, so the result is 1.16. The snow row further down repeats
                        ' this exact formula, so both places must change together.
                        weight = Fix(Val(maincad.Text最深積雪量.Text) * Val(maincad.Text屋根仕上重量15.Text) * 0.35 * 10 + 0.9) / 100
                    ElseIf floorMode = 4 Then
                        ' This is the second-pass twin of the formula above. It reads 屋根仕上重量25
                        ' instead of 屋根仕上重量15, while the depth box Text最深積雪量 is shared by both
                        ' passes.
                        weight = Fix(Val(maincad.Text最深積雪量.Text) * Val(maincad.Text屋根仕上重量25.Text) * 0.35 * 10 + 0.9) / 100
                    End If
                    ' The note is built as one string: Kmk132, then the unit value formatted with
                    ' KmFMTcm, then Kmk103. It is therefore measured and placed as one piece.
                    _currentText = Kmk132 & Format(weight, KmFMTcm) & Kmk103
                End If
                textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
                ' Starts at x = 126, the left edge of the snow column, so the figure lines up over
                ' that column.
                textX = PLeft + 126 : textY = _currentY - textSize.Height / 2
                ' Because the note is left-aligned from x = 126, a long one runs right over the
                ' 135, 153 and 171 columns of the title row. The dividers start at the rule below,
                ' so they do not cut through it.
                g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            End If
            ' _bottomOffset remembers the rule under each block's title line. The thin column
            ' dividers start there, so they never cross the title text. Each block sets its own
            ' value before drawing its dividers.
            _currentY += 2
            _bottomOffset = _currentY
            ' This full-width thin rule sits under the title row. The pen is still 0.1 from the
            ' start of L0.
            g.DrawLine(linePen, PLeft, _currentY, PLeft + 180, _currentY)
            _currentY += 2

            '屋根名称*****************************************************
            _currentText = Kmk135
            ' Each header cell is measured on its own, because the centring formula needs that
            ' string's width. A string replaced without a new MeasureString call is centred with
            ' the old width.
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            ' Columns are 18 mm wide, with centres at 9, 27, 45 and so on up to 171 mm from PLeft.
            ' Each cell is centred by subtracting half its measured width: a 6 mm wide string in
            ' the 45 column starts at PLeft + 39.
            textX = PLeft + 9 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)


            _currentText = Kmk136
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 27 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)


            _currentText = Kmk137
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 45 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            _currentText = Kmk138
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 63 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            _currentText = Kmk139
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 81 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            _currentText = Kmk43
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 99 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            _currentText = Kmk140
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 117 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            ' The first header line fills the eight columns centred at 9 to 135. The 153 and 171
            ' columns of the roof's upper half stay empty on both header lines and on its value
            ' row.
            _currentText = Kmk141
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 135 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            '2行目*****************************************************
            _currentY += 3
            ' The second header line sits 3 mm under the first with no rule between them, so each
            ' pair reads as one two-line heading. Kmk142 fills the 9, 27, 45 and 81 columns of
            ' this line.
            _currentText = Kmk142
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 9 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)


            _currentText = Kmk142
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 27 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)


            _currentText = Kmk142
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 45 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            If floorMode = 3 Then
                ' The pitch cell depends on which button is checked. Button 11 gives the typed
                ' pitch followed by Kmk143, and button 10 gives button 10's own caption.
                If maincad.Radio屋根勾配11.Checked = True Then
                    ' Val followed by CStr normalises the typed pitch before Kmk143 is appended.
                    ' "4.50" prints as 4.5, and text without a leading number prints 0.
                    _currentText = CStr(Val(maincad.Text屋根勾配1.Text))
                    _currentText &= Kmk143
                ElseIf maincad.Radio屋根勾配10.Checked = True Then
                    _currentText = maincad.Radio屋根勾配10.Text
                End If
            ElseIf floorMode = 4 Then
                If maincad.Radio屋根勾配21.Checked = True Then
                    ' The second-pass twin, reading Text屋根勾配2 with buttons 21 and 20.
                    _currentText = CStr(Val(maincad.Text屋根勾配2.Text))
                    _currentText &= Kmk143
                ElseIf maincad.Radio屋根勾配20.Checked = True Then
                    _currentText = maincad.Radio屋根勾配20.Text
                End If
            End If
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 63 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            _currentText = Kmk142
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 81 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            _currentText = Kmk144
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 99 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            If floorMode = 3 Then
                If maincad.Radio軒の出10.Checked = True Then
                    ' Button 10 prints its own caption, and button 11 prints the typed eaves
                    ' length followed by Kmk151. Here button 10 is tested first, the reverse of
                    ' the pitch chain.
                    _currentText = maincad.Radio軒の出10.Text
                ElseIf maincad.Radio軒の出11.Checked = True Then
                    ' Same normalisation for the typed eaves length, before Kmk151 is appended.
                    _currentText = CStr(Val(maincad.Text軒の出1.Text))
                    _currentText &= Kmk151
                End If
            ElseIf floorMode = 4 Then
                If maincad.Radio軒の出20.Checked = True Then
                    ' The second-pass twin, with buttons 20 and 21 and the box Text軒の出2.
                    _currentText = maincad.Radio軒の出20.Text
                ElseIf maincad.Radio軒の出21.Checked = True Then
                    _currentText = CStr(Val(maincad.Text軒の出2.Text))
                    _currentText &= Kmk151
                End If
            End If
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 117 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            ' The header at x = 135 is always printed; it switches between Kmk134 and Kmk133 with
            ' the snow setting, while the lines under it appear only with snow.
            If maincad.Radio積雪多雪.Checked = True Then
                _currentText = Kmk134
            Else
                _currentText = Kmk133
            End If
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 135 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            ' This rule separates the heading pair from the value row. With the thick rule at T,
            ' it lands at T + 11.
            _currentY += 2
            g.DrawLine(linePen, PLeft, _currentY, PLeft + 180, _currentY)
            _currentY += 2

            If floorMode = 3 Then
                ' Format(Val(...)) prints the parsed number, not the typed text. An empty or
                ' non-numeric box shows 0 formatted with KmFMTcm, and "1.50kg" shows 1.5 formatted
                ' the same way.
                _currentText = Format(Val(maincad.Text屋根仕上重量11.Text), KmFMTcm)
            ElseIf floorMode = 4 Then
                _currentText = Format(Val(maincad.Text屋根仕上重量21.Text), KmFMTcm)
            End If
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 9 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            If floorMode = 3 Then
                _currentText = Format(Val(maincad.Text屋根仕上重量12.Text), KmFMTcm)
            ElseIf floorMode = 4 Then
                _currentText = Format(Val(maincad.Text屋根仕上重量22.Text), KmFMTcm)
            End If
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 27 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            If floorMode = 3 Then
                _currentText = Format(Val(maincad.Text屋根地震時積載1.Text), KmFMTcm)
            ElseIf floorMode = 4 Then
                _currentText = Format(Val(maincad.Text屋根地震時積載2.Text), KmFMTcm)
            End If
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 45 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            If floorMode = 3 Then
                ' The pitch coefficient, the eaves coefficient and the roof area in this row are
                ' printed exactly as typed, without Val or Format. The neighbouring cells, by
                ' contrast, are parsed and formatted.
                _currentText = maincad.Text屋根勾配係数1.Text
            ElseIf floorMode = 4 Then
                _currentText = maincad.Text屋根勾配係数2.Text
            End If
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 63 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            If floorMode = 3 Then
                _currentText = Format(Val(maincad.Text屋根地震時単位重量1.Text), KmFMTcm)
            ElseIf floorMode = 4 Then
                _currentText = Format(Val(maincad.Text屋根地震時単位重量2.Text), KmFMTcm)
            End If
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 81 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)


            If floorMode = 3 Then
                ' The 99 column shows 屋根面積01, parsed and formatted. The 135 column on this row
                ' shows 屋根面積1 exactly as typed. These are two different boxes, and the snow
                ' product in the lower half multiplies by the second one.
                _currentText = Format(Val(maincad.Text屋根面積01.Text), KmFMTcm)
            ElseIf floorMode = 4 Then
                _currentText = Format(Val(maincad.Text屋根面積02.Text), KmFMTcm)
            End If
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 99 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            If floorMode = 3 Then
                _currentText = maincad.Text軒の出係数1.Text
            ElseIf floorMode = 4 Then
                _currentText = maincad.Text軒の出係数2.Text
            End If
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 117 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)


            If floorMode = 3 Then
                _currentText = maincad.Text屋根面積1.Text
            ElseIf floorMode = 4 Then
                _currentText = maincad.Text屋根面積2.Text
            End If
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 135 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            ' After the value row, T + 13 becomes T + 15, where the rule closing the roof's upper
            ' half is drawn.
            _currentY += 2

            ' The dividers are drawn only after the last row of the block, because they run from
            ' _bottomOffset down to the current rule. They sit every 18 mm from PLeft + 18 to
            ' PLeft + 162.
            linePen.Width = 0.1
            g.DrawLine(linePen, PLeft, _currentY, PLeft + 180, _currentY)
            linePen.Width = 0.1
            g.DrawLine(linePen, PLeft + 18, _bottomOffset, PLeft + 18, _currentY)
            g.DrawLine(linePen, PLeft + 36, _bottomOffset, PLeft + 36, _currentY)
            g.DrawLine(linePen, PLeft + 54, _bottomOffset, PLeft + 54, _currentY)
            g.DrawLine(linePen, PLeft + 72, _bottomOffset, PLeft + 72, _currentY)
            g.DrawLine(linePen, PLeft + 90, _bottomOffset, PLeft + 90, _currentY)
            g.DrawLine(linePen, PLeft + 108, _bottomOffset, PLeft + 108, _currentY)
            g.DrawLine(linePen, PLeft + 126, _bottomOffset, PLeft + 126, _currentY)
            g.DrawLine(linePen, PLeft + 144, _bottomOffset, PLeft + 144, _currentY)
            g.DrawLine(linePen, PLeft + 162, _bottomOffset, PLeft + 162, _currentY)

            ' The lower half of the roof table starts here without setting a new _bottomOffset.
            ' The dividers drawn under its thick bottom rule therefore start from the roof's title
            ' rule and run down through both halves.
            _currentY += 2

            ' The lower-half headings always fill columns 9, 27, 45 and 63. Column 135 is filled
            ' only with snow, and the 171 total column is drawn in the total font.
            _currentText = Kmk146
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 9 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            _currentText = Kmk147
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 27 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            _currentText = Kmk139
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 45 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            If floorMode = 3 Then
                ' The 63 heading changes with the pass: Kmk148 on the first pass and Kmk149 on the
                ' second.
                _currentText = Kmk148
            ElseIf floorMode = 4 Then
                _currentText = Kmk149
            End If
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 63 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            ' The snow heading at 135 appears under the same condition as the snow value cell
            ' below. Without snow, the whole 135 column of the lower half is empty.
            If maincad.Radio積雪多雪.Checked = True Then
                _currentText = Kmk150
                textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
                textX = PLeft + 135 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
                g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            End If

            ' Every total in the last column (x = 171) is drawn in KomokuFont(). The font switches
            ' back to KomokuFont4() right after, before the next cell is measured. MeasureString
            ' uses whatever font is current, so moving a switch shifts the centring of the
            ' following cells.
            textFont.Dispose() : textFont = New Drawing.Font(KomokuFont(), 9, Drawing.FontStyle.Regular)
            ' Kmk145 heads the total column here and in every later table. Kmk114 sits under it on
            ' the second heading line.
            _currentText = Kmk145
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 171 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            ' From here to the end of both passes, ordinary cells are measured and drawn in
            ' KomokuFont4() at 9 pt.
            textFont.Dispose() : textFont = New Drawing.Font(KomokuFont4(), 9, Drawing.FontStyle.Regular)

            ' This is the second heading line, 3 mm below the first, with the same spacing as the
            ' upper half.
            _currentY += 3

            _currentText = Kmk142
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 9 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)


            _currentText = Kmk142
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 27 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)


            _currentText = Kmk142
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 45 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            _currentText = Kmk144
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 63 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            If maincad.Radio積雪多雪.Checked = True Then
                _currentText = Kmk152
                textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
                textX = PLeft + 135 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
                g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            End If

            textFont.Dispose() : textFont = New Drawing.Font(KomokuFont(), 9, Drawing.FontStyle.Regular)
            _currentText = Kmk114
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 171 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            textFont.Dispose() : textFont = New Drawing.Font(KomokuFont4(), 9, Drawing.FontStyle.Regular)

            _currentY += 2
            ' This rule separates the lower half's headings from its value row, 2 mm above the
            ' values' centre.
            g.DrawLine(linePen, PLeft, _currentY, PLeft + 180, _currentY)
            _currentY += 2

            If floorMode = 3 Then
                ' The lower-half values are 屋根仕上重量13 at 9, 屋根仕上重量14 at 27, 屋根単位重量11 at 45 and
                ' 屋根床面積1 at 63. Each is parsed with Val and formatted with KmFMTcm. The suffix 2
                ' pass reads the 23, 24 and 21 boxes and 屋根床面積2.
                _currentText = Format(Val(maincad.Text屋根仕上重量13.Text), KmFMTcm)
            ElseIf floorMode = 4 Then
                _currentText = Format(Val(maincad.Text屋根仕上重量23.Text), KmFMTcm)
            End If
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 9 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            If floorMode = 3 Then
                _currentText = Format(Val(maincad.Text屋根仕上重量14.Text), KmFMTcm)
            ElseIf floorMode = 4 Then
                _currentText = Format(Val(maincad.Text屋根仕上重量24.Text), KmFMTcm)
            End If
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 27 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            If floorMode = 3 Then
                _currentText = Format(Val(maincad.Text屋根単位重量11.Text), KmFMTcm)
            ElseIf floorMode = 4 Then
                _currentText = Format(Val(maincad.Text屋根単位重量21.Text), KmFMTcm)
            End If
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 45 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            If floorMode = 3 Then
                _currentText = Format(Val(maincad.Text屋根床面積1.Text), KmFMTcm)
            ElseIf floorMode = 4 Then
                _currentText = Format(Val(maincad.Text屋根床面積2.Text), KmFMTcm)
            End If
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 63 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            ' The snow row's value is the rounded unit snow weight times the roof area, cut again
            ' to two decimals with the same +0.9 rule. Example: 1.16 × 12.3 = 14.268; 1426.8 + 0.9
            ' = 1427.7; Fix gives 1427, so the cell shows 14.27.
            If maincad.Radio積雪多雪.Checked = True Then

                If floorMode = 3 Then
                    If Val(maincad.Text最深積雪量.Text) = 0 Then
                        _currentText = KmFMTcm
                    Else
                        weight = Fix(Val(maincad.Text最深積雪量.Text) * Val(maincad.Text屋根仕上重量15.Text) * 0.35 * 10 + 0.9) / 100
                        ' This reads the box the upper half prints as typed at x = 135, so a typed
                        ' "12.3" enters the product as 12.3.
                        area = Val(maincad.Text屋根面積1.Text)
                        ' weight already holds the two-decimal unit value at this point. The total
                        ' is therefore rounded twice: once per unit area and once for the product,
                        ' not once on the raw depth × weight × area.
                        weight = Fix(weight * area * 100 + 0.9) / 100
                        _currentText = Format(weight, KmFMTcm)
                    End If
                ElseIf floorMode = 4 Then
                    If Val(maincad.Text最深積雪量.Text) = 0 Then
                        _currentText = KmFMTcm
                    Else
                        weight = Fix(Val(maincad.Text最深積雪量.Text) * Val(maincad.Text屋根仕上重量25.Text) * 0.35 * 10 + 0.9) / 100
                        area = Val(maincad.Text屋根面積2.Text)
                        weight = Fix(weight * area * 100 + 0.9) / 100
                        _currentText = Format(weight, KmFMTcm)
                    End If
                End If

                ' The snow value is centred in the lower half's 135 column. Without snow nothing
                ' is drawn there, and the row keeps only the other cells.
                textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
                textX = PLeft + 135 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
                g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            End If
            ' The font switches to the total font only for the roof's seismic weight in the 171
            ' column, then switches back.
            textFont.Dispose() : textFont = New Drawing.Font(KomokuFont(), 9, Drawing.FontStyle.Regular)

            If floorMode = 3 Then
                ' This is printed from Text屋根地震時重量 as it stands. Nothing in this method rebuilds
                ' it from the cells on this row, so the two can only agree if the form keeps them
                ' in step.
                _currentText = Format(Val(maincad.Text屋根地震時重量1.Text), KmFMTcm)
            ElseIf floorMode = 4 Then
                _currentText = Format(Val(maincad.Text屋根地震時重量2.Text), KmFMTcm)
            End If
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 171 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            textFont.Dispose() : textFont = New Drawing.Font(KomokuFont4(), 9, Drawing.FontStyle.Regular)

            ' The thick rule closes the roof table; its dividers still run from the roof's own
            ' _bottomOffset.
            _currentY += 2
            ' The thick rule closing the roof table sits 2 mm below its last value row. The
            ' following dividers span from the title rule to here.
            linePen.Width = 0.3
            g.DrawLine(linePen, PLeft, _currentY, PLeft + 180, _currentY)

            linePen.Width = 0.1
            g.DrawLine(linePen, PLeft + 18, _bottomOffset, PLeft + 18, _currentY)
            g.DrawLine(linePen, PLeft + 36, _bottomOffset, PLeft + 36, _currentY)
            g.DrawLine(linePen, PLeft + 54, _bottomOffset, PLeft + 54, _currentY)
            g.DrawLine(linePen, PLeft + 72, _bottomOffset, PLeft + 72, _currentY)
            g.DrawLine(linePen, PLeft + 90, _bottomOffset, PLeft + 90, _currentY)
            g.DrawLine(linePen, PLeft + 108, _bottomOffset, PLeft + 108, _currentY)
            g.DrawLine(linePen, PLeft + 126, _bottomOffset, PLeft + 126, _currentY)
            g.DrawLine(linePen, PLeft + 144, _bottomOffset, PLeft + 144, _currentY)
            g.DrawLine(linePen, PLeft + 162, _bottomOffset, PLeft + 162, _currentY)
            ' This is 2 mm below the thick rule: the title-row centre for the next table. It is
            ' also where a skipped roof reaches L1, so both routes arrive at the same y.
            _currentY += 2


' The combined solar panel and attic table is left out only when both weights are zero. When just
' one is zero, its half of the table stays blank and the other half prints.
L1:
            '太陽Ｐ
            If floorMode = 3 Then
                ' Both weights are tested before anything is drawn. When both are zero, the jump
                ' skips the whole table with its rules and dividers and lands at the exterior wall
                ' title with _currentY unchanged.
                If Val(maincad.Text太陽Ｐ重量1.Text) = 0 And Val(maincad.Text小屋裏地震時重量1.Text) = 0 Then
                    GoTo L16
                End If
            ElseIf floorMode = 4 Then
                If Val(maincad.Text太陽Ｐ重量2.Text) = 0 And Val(maincad.Text小屋裏地震時重量2.Text) = 0 Then
                    GoTo L16
                End If
            End If

            _blockStartY = _currentY
            If floorMode = 3 Then
                ' The solar panel title starts at x = 5 and the attic title at x = 95, on either
                ' side of the thick divider at x = 90.
                _currentText = Kmk194
            ElseIf floorMode = 4 Then
                _currentText = Kmk195
            End If
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 5 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            ' This row carries two titles: Kmk194 or Kmk195 for the solar panel half, and Kmk196
            ' or Kmk197 for the attic half, chosen by pass.
            If floorMode = 3 Then
                _currentText = Kmk196
            ElseIf floorMode = 4 Then
                _currentText = Kmk197
            End If
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 95 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            _currentY += 2
            ' The thin dividers of this table start at this rule, and the thick centre divider
            ' starts 4 mm above it.
            _bottomOffset = _currentY
            g.DrawLine(linePen, PLeft, _currentY, PLeft + 180, _currentY)
            _currentY += 2


            ' Each half is tested again on every row (L5, L7, L9, L11, L13, L15). The solar panel
            ' half uses the columns centred at 9 to 45; the attic half uses 99 to 171. A new row
            ' in either half needs the same guard.
            If floorMode = 3 Then
                ' With no solar panel weight, the solar headings are skipped. _currentY does not
                ' change inside the guarded part, so the attic headings still print on this same
                ' row.
                If Val(maincad.Text太陽Ｐ重量1.Text) = 0 Then
                    GoTo L5
                End If
            ElseIf floorMode = 4 Then
                If Val(maincad.Text太陽Ｐ重量2.Text) = 0 Then
                    GoTo L5
                End If
            End If

            _currentText = Kmk198
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 9 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            _currentText = Kmk199
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 27 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            ' The solar half's total column is at 45, so its heading switches to the total font
            ' that the other tables use only for the 171 column.
            textFont.Dispose() : textFont = New Drawing.Font(KomokuFont(), 9, Drawing.FontStyle.Regular)

            _currentText = Kmk145
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 45 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            textFont.Dispose() : textFont = New Drawing.Font(KomokuFont4(), 9, Drawing.FontStyle.Regular)

' Both routes reach this label with _currentY still on the first heading line, so the attic
' headings share the row with the solar ones.
L5:


            If floorMode = 3 Then
                If Val(maincad.Text小屋裏地震時重量1.Text) = 0 Then
                    GoTo L7
                End If
            ElseIf floorMode = 4 Then
                If Val(maincad.Text小屋裏地震時重量2.Text) = 0 Then
                    GoTo L7
                End If
            End If

            ' The attic headings fill five columns: 99, 117, 135, 153 and the 171 total.
            _currentText = Kmk120
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 99 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            _currentText = Kmk137
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 117 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            _currentText = Kmk139
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 135 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            _currentText = Kmk199
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 153 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            textFont.Dispose() : textFont = New Drawing.Font(KomokuFont(), 9, Drawing.FontStyle.Regular)

            _currentText = Kmk145
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 171 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            textFont.Dispose() : textFont = New Drawing.Font(KomokuFont4(), 9, Drawing.FontStyle.Regular)

L7:

            ' The 3 mm step is outside both guards, so the second heading line moves down even
            ' when one half is blank. The two halves stay on common rows.
            _currentY += 3


            If floorMode = 3 Then
                If Val(maincad.Text太陽Ｐ重量1.Text) = 0 Then
                    GoTo L9
                End If
            ElseIf floorMode = 4 Then
                If Val(maincad.Text太陽Ｐ重量2.Text) = 0 Then
                    GoTo L9
                End If
            End If

            _currentText = Kmk142
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 9 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            _currentText = Kmk144
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 27 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            textFont.Dispose() : textFont = New Drawing.Font(KomokuFont(), 9, Drawing.FontStyle.Regular)
            _currentText = Kmk114
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 45 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            textFont.Dispose() : textFont = New Drawing.Font(KomokuFont4(), 9, Drawing.FontStyle.Regular)

' Both routes reach this label on the second heading line, whether or not the solar cells were
' drawn.
L9:

            If floorMode = 3 Then
                If Val(maincad.Text小屋裏地震時重量1.Text) = 0 Then
                    GoTo L11
                End If
            ElseIf floorMode = 4 Then
                If Val(maincad.Text小屋裏地震時重量2.Text) = 0 Then
                    GoTo L11
                End If
            End If

            ' The attic second heading line puts Kmk142 at 99, 117 and 135, Kmk144 at 153 and
            ' Kmk114 in the total column.
            _currentText = Kmk142
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 99 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)


            ' Kmk142 has not changed since the last measurement, so textSize is reused for the
            ' next two columns. If the text for these cells is changed, it must be measured again.
            textX = PLeft + 117 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)


            textX = PLeft + 135 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            _currentText = Kmk144
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 153 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            textFont.Dispose() : textFont = New Drawing.Font(KomokuFont(), 9, Drawing.FontStyle.Regular)

            _currentText = Kmk114
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 171 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            textFont.Dispose() : textFont = New Drawing.Font(KomokuFont4(), 9, Drawing.FontStyle.Regular)
' Both heading lines are done. The rule below spans the full width even if one half printed
' nothing above it.
L11:

            _currentY += 2
            g.DrawLine(linePen, PLeft, _currentY, PLeft + 180, _currentY)
            _currentY += 2

            '荷重****************************************************************
            If floorMode = 3 Then
                ' The value-row guard for the solar half uses the same test as its headings, so a
                ' half is either filled on every row or blank on every row.
                If Val(maincad.Text太陽Ｐ重量1.Text) = 0 Then
                    GoTo L13
                End If
            ElseIf floorMode = 4 Then
                If Val(maincad.Text太陽Ｐ重量2.Text) = 0 Then
                    GoTo L13
                End If
            End If

            If floorMode = 3 Then
                ' The solar values are 太陽Ｐ荷重 at 9 and 太陽Ｐ面積 at 27. They are printed side by side,
                ' and nothing here multiplies them.
                _currentText = Format(Val(maincad.Text太陽Ｐ荷重1.Text), KmFMTcm)
            ElseIf floorMode = 4 Then
                _currentText = Format(Val(maincad.Text太陽Ｐ荷重2.Text), KmFMTcm)
            End If
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 9 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            If floorMode = 3 Then
                _currentText = Format(Val(maincad.Text太陽Ｐ面積1.Text), KmFMTcm)
            ElseIf floorMode = 4 Then
                _currentText = Format(Val(maincad.Text太陽Ｐ面積2.Text), KmFMTcm)
            End If
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 27 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            textFont.Dispose() : textFont = New Drawing.Font(KomokuFont(), 9, Drawing.FontStyle.Regular)

            If floorMode = 3 Then
                ' The 45 cell shows 太陽Ｐ重量 itself in the total font. A weight that does not equal
                ' the load times the area is printed unchanged.
                _currentText = Format(Val(maincad.Text太陽Ｐ重量1.Text), KmFMTcm)
            ElseIf floorMode = 4 Then
                _currentText = Format(Val(maincad.Text太陽Ｐ重量2.Text), KmFMTcm)
            End If
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 45 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            textFont.Dispose() : textFont = New Drawing.Font(KomokuFont4(), 9, Drawing.FontStyle.Regular)

L13:

            If floorMode = 3 Then
                If Val(maincad.Text小屋裏地震時重量1.Text) = 0 Then
                    GoTo L15
                End If
            ElseIf floorMode = 4 Then
                If Val(maincad.Text小屋裏地震時重量2.Text) = 0 Then
                    GoTo L15
                End If
            End If

            If floorMode = 3 Then
                ' The attic values are 小屋裏荷重 at 99, 小屋裏地震時積載 at 117, their sum at 135 and 小屋裏面積 at
                ' 153.
                _currentText = Format(Val(maincad.Text小屋裏荷重1.Text), KmFMTcm)
            ElseIf floorMode = 4 Then
                _currentText = Format(Val(maincad.Text小屋裏荷重2.Text), KmFMTcm)
            End If
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 99 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            If floorMode = 3 Then
                _currentText = Format(Val(maincad.Text小屋裏地震時積載1.Text), KmFMTcm)
            ElseIf floorMode = 4 Then
                _currentText = Format(Val(maincad.Text小屋裏地震時積載2.Text), KmFMTcm)
            End If
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 117 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            If floorMode = 3 Then
                ' The attic value per unit area is summed here from 小屋裏荷重 and 小屋裏地震時積載 rather than
                ' read from a box. For example, 0.5 and 0.3 print as 0.8.
                _currentText = Format(Val(maincad.Text小屋裏荷重1.Text) + Val(maincad.Text小屋裏地震時積載1.Text), KmFMTcm)
            ElseIf floorMode = 4 Then
                _currentText = Format(Val(maincad.Text小屋裏荷重2.Text) + Val(maincad.Text小屋裏地震時積載2.Text), KmFMTcm)
            End If
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 135 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            If floorMode = 3 Then
                _currentText = Format(Val(maincad.Text小屋裏面積1.Text), KmFMTcm)
            ElseIf floorMode = 4 Then
                _currentText = Format(Val(maincad.Text小屋裏面積2.Text), KmFMTcm)
            End If
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 153 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            textFont.Dispose() : textFont = New Drawing.Font(KomokuFont(), 9, Drawing.FontStyle.Regular)

            ' The attic total at 171 is 小屋裏地震時重量, parsed and formatted. It is not the 135 sum
            ' times the 153 area.
            If floorMode = 3 Then
                _currentText = Format(Val(maincad.Text小屋裏地震時重量1.Text), KmFMTcm)
            ElseIf floorMode = 4 Then
                _currentText = Format(Val(maincad.Text小屋裏地震時重量2.Text), KmFMTcm)
            End If
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 171 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            textFont.Dispose() : textFont = New Drawing.Font(KomokuFont4(), 9, Drawing.FontStyle.Regular)
L15:

            ' The closing thick rule sits 2 mm below the value row. The pen stays at 0.3 so the
            ' centre divider drawn next is thick too.
            _currentY += 2
            linePen.Width = 0.3
            g.DrawLine(linePen, PLeft, _currentY, PLeft + 180, _currentY) 'tousenn
            ' The thick centre divider starts 4 mm above _bottomOffset, on the rule above the
            ' block title. It therefore also splits the title row between the solar panel half and
            ' the attic half.
            g.DrawLine(linePen, PLeft + 90, _bottomOffset - 4, PLeft + 90, _currentY)

            linePen.Width = 0.1
            ' The thin divider at x = 90 is left out here because the thick centre divider already
            ' covers that position.
            g.DrawLine(linePen, PLeft + 18, _bottomOffset, PLeft + 18, _currentY)
            g.DrawLine(linePen, PLeft + 36, _bottomOffset, PLeft + 36, _currentY)
            g.DrawLine(linePen, PLeft + 54, _bottomOffset, PLeft + 54, _currentY)
            g.DrawLine(linePen, PLeft + 72, _bottomOffset, PLeft + 72, _currentY)

            g.DrawLine(linePen, PLeft + 108, _bottomOffset, PLeft + 108, _currentY)
            g.DrawLine(linePen, PLeft + 126, _bottomOffset, PLeft + 126, _currentY)
            g.DrawLine(linePen, PLeft + 144, _bottomOffset, PLeft + 144, _currentY)
            g.DrawLine(linePen, PLeft + 162, _bottomOffset, PLeft + 162, _currentY)
            ' This leaves _currentY 2 mm below the thick rule, the title-row centre for the
            ' exterior wall. A jump to L16 also arrives at that position when this table is
            ' absent.
            _currentY += 2

' The exterior wall table is always printed, whatever its values, and so are the interior wall,
' floor and balcony tables after it.
L16:
            halfWidth = 90
            If floorMode = 3 Then
                ' The exterior wall title changes with the pass: Kmk200 on the first pass, Kmk201
                ' on the second.
                _currentText = Kmk200
            ElseIf floorMode = 4 Then
                _currentText = Kmk201
            End If
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 5 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            If floorMode = 3 Then
                ' Unlike the roof, interior and floor chains, each button here prints a fixed
                ' string (Kmk202 to Kmk205), not its caption. The test order is 11, 12, 13 and
                ' then 10.
                If maincad.Radio外壁仕上11.Checked = True Then
                    _currentText = Kmk202
                ElseIf maincad.Radio外壁仕上12.Checked = True Then
                    _currentText = Kmk203
                ElseIf maincad.Radio外壁仕上13.Checked = True Then
                    _currentText = Kmk204
                ElseIf maincad.Radio外壁仕上10.Checked = True Then
                    _currentText = Kmk205
                End If
            ElseIf floorMode = 4 Then
                ' The second-pass twin, tested in the order 21, 22, 23 and then 20.
                If maincad.Radio外壁仕上21.Checked = True Then
                    _currentText = Kmk202
                ElseIf maincad.Radio外壁仕上22.Checked = True Then
                    _currentText = Kmk203
                ElseIf maincad.Radio外壁仕上23.Checked = True Then
                    _currentText = Kmk204
                ElseIf maincad.Radio外壁仕上20.Checked = True Then
                    _currentText = Kmk205
                End If
            End If
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            ' The finish label is left-aligned at PLeft + 20 on the title row, as in the roof
            ' table.
            textX = PLeft + 20 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            ' The opening note is both measured and drawn in 7 pt KomokuFont4(), so its smaller
            ' height still centres on the title row.
            textFont.Dispose() : textFont = New Drawing.Font(KomokuFont4(), 7, Drawing.FontStyle.Regular)
            If floorMode = 3 Then
                If maincad.Check開口部加算1.Checked = True Then
                    ' Opening addition = opening area × 外壁仕上重量15; an area of 2.5 and 0.4 gives 1.
                    ' The note, in 7 pt at x = 108 in the title row, shows both factors as typed
                    ' and the product formatted with KmFMTcm.
                    openingWeight = Val(maincad.Text外壁開口面積1.Text) * Val(maincad.Text外壁仕上重量15.Text)
                    ' InStr returns 0 when Kmk209 is not found. So the note starts with Kmk208
                    ' only when the label contains Kmk209, and with Kmk216 otherwise.
                    If InStr(maincad.Label638.Text, Kmk209) > 0 Then
                        ' The note repeats the opening area and 外壁仕上重量15 exactly as typed, while
                        ' the product uses their Val values. A box reading "2.5m" prints "2.5m" in
                        ' the note but multiplies as 2.5.
                        _currentText = Kmk208 & maincad.Text外壁開口面積1.Text & Kmk206 & maincad.Text外壁仕上重量15.Text & Kmk207 & Format(openingWeight, KmFMTcm) & Kmk232
                    Else
                        _currentText = Kmk216 & maincad.Text外壁開口面積1.Text & Kmk206 & maincad.Text外壁仕上重量15.Text & Kmk207 & Format(openingWeight, KmFMTcm) & Kmk232
                    End If
                Else
                    ' With the check box cleared, the note is an empty string, so the DrawString
                    ' below places no visible text.
                    _currentText = ""
                End If
            ElseIf floorMode = 4 Then
                If maincad.Check開口部加算2.Checked = True Then
                    ' The second-pass note multiplies 外壁開口面積2 by 外壁仕上重量25, and Label639 chooses
                    ' its prefix.
                    openingWeight = Val(maincad.Text外壁開口面積2.Text) * Val(maincad.Text外壁仕上重量25.Text)
                    If InStr(maincad.Label639.Text, Kmk209) > 0 Then
                        _currentText = Kmk208 & maincad.Text外壁開口面積2.Text & Kmk206 & maincad.Text外壁仕上重量25.Text & Kmk207 & Format(openingWeight, KmFMTcm) & Kmk232
                    Else
                        _currentText = Kmk216 & maincad.Text外壁開口面積2.Text & Kmk206 & maincad.Text外壁仕上重量25.Text & Kmk207 & Format(openingWeight, KmFMTcm) & Kmk232
                    End If
                Else
                    _currentText = ""
                End If
            End If
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            ' The note starts at PLeft + 108, the left edge of the 117 column, and runs to the
            ' right from there.
            textX = PLeft + 108 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            ' Back to 9 pt after the 7 pt note; the header cells below are measured with this
            ' font.
            textFont.Dispose() : textFont = New Drawing.Font(KomokuFont4(), 9, Drawing.FontStyle.Regular)
            wallTotal = 0
            _currentY += 2
            ' The exterior wall dividers start at this rule, under the title and note row.
            _bottomOffset = _currentY
            g.DrawLine(linePen, PLeft, _currentY, PLeft + 180, _currentY)
            _currentY += 2
            ' The exterior headings use all ten columns, 9 through 153, plus the 171 total in the
            ' total font.
            _currentText = Kmk210
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 9 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            _currentText = Kmk211
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 27 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)


            _currentText = Kmk29
            ' On the second pass, with Kaidate 1 or 2, this header cell shows the caption of
            ' Button外壁名称1 instead of Kmk29.
            If (Kaidate = 1 Or Kaidate = 2) And floorMode = 4 Then _currentText = maincad.Button外壁名称1.Text
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 45 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            _currentText = Kmk147
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 63 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            _currentText = Kmk139
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 81 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            _currentText = Kmk212
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 99 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            _currentText = Kmk213
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 117 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            _currentText = Kmk214
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 135 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            _currentText = Kmk199
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 153 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            textFont.Dispose() : textFont = New Drawing.Font(KomokuFont(), 9, Drawing.FontStyle.Regular)
            _currentText = Kmk145
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 171 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            textFont.Dispose() : textFont = New Drawing.Font(KomokuFont4(), 9, Drawing.FontStyle.Regular)
            '2行目
            _currentY += 3
            ' The second heading line has Kmk142 under the first five columns, Kmk151 under 99 and
            ' 117, the opening ratio at 135, Kmk144 at 153 and Kmk114 in the total column.
            _currentText = Kmk142
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 9 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            ' One measurement of Kmk142 serves these five header cells; the two Kmk151 cells below
            ' likewise share a single measurement.
            textX = PLeft + 27 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            textX = PLeft + 45 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            textX = PLeft + 63 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            textX = PLeft + 81 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            _currentText = Kmk151
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 99 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            textX = PLeft + 117 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            If floorMode = 3 Then
                ' The 135 heading carries the ratio itself: Kmk225 followed by the parsed ratio
                ' formatted with KmFMTcm. The ratio therefore appears in the heading, and as 1
                ' minus it in the value row below.
                _currentText = Kmk225 & Format(Val(maincad.Text外壁開口率1.Text), KmFMTcm)
            ElseIf floorMode = 4 Then
                _currentText = Kmk225 & Format(Val(maincad.Text外壁開口率2.Text), KmFMTcm)
            End If
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 135 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)


            _currentText = Kmk144
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 153 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            textFont.Dispose() : textFont = New Drawing.Font(KomokuFont(), 9, Drawing.FontStyle.Regular)
            _currentText = Kmk114
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 171 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            textFont.Dispose() : textFont = New Drawing.Font(KomokuFont4(), 9, Drawing.FontStyle.Regular)
            '3行目********************************************************
            _currentY += 2
            g.DrawLine(linePen, PLeft, _currentY, PLeft + 180, _currentY)
            _currentY += 2
            If floorMode = 3 Then
                ' The exterior values follow the headings column for column. Four finish weights
                ' sit at 9, 27, 45 and 63, their sum at 81 and 外壁長 at 99. Storey height is at 117,
                ' the wall factor at 135, 外壁面積 at 153 and 外壁重量 at 171.
                _currentText = Format(Val(maincad.Text外壁仕上重量11.Text), KmFMTcm)
            ElseIf floorMode = 4 Then
                _currentText = Format(Val(maincad.Text外壁仕上重量21.Text), KmFMTcm)
            End If
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 9 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            If floorMode = 3 Then
                _currentText = Format(Val(maincad.Text外壁仕上重量12.Text), KmFMTcm)
            ElseIf floorMode = 4 Then
                _currentText = Format(Val(maincad.Text外壁仕上重量22.Text), KmFMTcm)
            End If
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 27 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            If floorMode = 3 Then
                _currentText = Format(Val(maincad.Text外壁仕上重量13.Text), KmFMTcm)
            ElseIf floorMode = 4 Then
                _currentText = Format(Val(maincad.Text外壁仕上重量23.Text), KmFMTcm)
            End If
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 45 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            If floorMode = 3 Then
                _currentText = Format(Val(maincad.Text外壁仕上重量14.Text), KmFMTcm)
            ElseIf floorMode = 4 Then
                _currentText = Format(Val(maincad.Text外壁仕上重量24.Text), KmFMTcm)
            End If
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 63 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            If floorMode = 3 Then
                ' The unit weight column is the sum of the four finish weights printed to its
                ' left: 0.3 + 0.2 + 0.15 + 0.1 gives 0.75.
                weight = Val(maincad.Text外壁仕上重量11.Text) + Val(maincad.Text外壁仕上重量12.Text) + Val(maincad.Text外壁仕上重量13.Text) + Val(maincad.Text外壁仕上重量14.Text)
            ElseIf floorMode = 4 Then
                weight = Val(maincad.Text外壁仕上重量21.Text) + Val(maincad.Text外壁仕上重量22.Text) + Val(maincad.Text外壁仕上重量23.Text) + Val(maincad.Text外壁仕上重量24.Text)
            End If
            _currentText = Format(weight, KmFMTcm)
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 81 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            If floorMode = 3 Then
                _currentText = Format(Val(maincad.Text外壁長1.Text), KmFMTcm)
            ElseIf floorMode = 4 Then
                _currentText = Format(Val(maincad.Text外壁長2.Text), KmFMTcm)
            End If
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 99 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            If floorMode = 3 Then
                ' The storey height is divided by 1000 and formatted with Kmk215, so 2900 prints
                ' as 2.9. The first pass uses 階高３階 and the second 階高２階.
                weight = Val(maincad.StoryHeightThirdFloorTextBox.Text) / 1000
            ElseIf floorMode = 4 Then
                weight = Val(maincad.StoryHeightSecondFloorTextBox.Text) / 1000
            End If
            ' The storey height is the only cell in this row formatted with Kmk215 instead of
            ' KmFMTcm.
            _currentText = Format(weight, Kmk215)
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 117 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            If floorMode = 3 Then
                ' The wall factor is 1 minus the opening ratio: 0.15 gives 0.85, and an empty
                ' ratio box gives 1.
                weight = 1 - Val(maincad.Text外壁開口率1.Text)
            ElseIf floorMode = 4 Then
                weight = 1 - Val(maincad.Text外壁開口率2.Text)
            End If
            ' The factor is printed as computed, so a ratio of 1.2 would print -0.2 formatted with
            ' KmFMTcm.
            _currentText = Format(weight, KmFMTcm)
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 135 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            If floorMode = 3 Then
                _currentText = Format(Val(maincad.Text外壁面積1.Text), KmFMTcm)
            ElseIf floorMode = 4 Then
                _currentText = Format(Val(maincad.Text外壁面積2.Text), KmFMTcm)
            End If
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 153 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            textFont.Dispose() : textFont = New Drawing.Font(KomokuFont(), 9, Drawing.FontStyle.Regular)

            If floorMode = 3 Then
                ' 外壁重量 is printed from its box, parsed and formatted. It is not rebuilt from this
                ' row's length, height, factor or area cells.
                _currentText = Format(Val(maincad.Text外壁重量1.Text), KmFMTcm)
            ElseIf floorMode = 4 Then
                _currentText = Format(Val(maincad.Text外壁重量2.Text), KmFMTcm)
            End If
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 171 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            textFont.Dispose() : textFont = New Drawing.Font(KomokuFont4(), 9, Drawing.FontStyle.Regular)

            ' The eaves-wall rows print only when the label's value is above zero. Zero, negative
            ' or empty text jumps to L17, which closes the table at the current row.
            If floorMode = 3 Then
                If Val(maincad.Label外壁重量R層軒上.Text) <= 0 Then
                    GoTo L17
                End If
            ElseIf floorMode = 4 Then
                ' The second pass reads Label下外壁重量3層軒上, a different label from the first pass's
                ' Label外壁重量R層軒上.
                If Val(maincad.Label下外壁重量3層軒上.Text) <= 0 Then
                    GoTo L17
                End If
            End If

            ' This rule is drawn with the pen still at 0.1, because on every route into the wall
            ' table the last width assigned is the thin divider width.
            _currentY += 2
            g.DrawLine(linePen, PLeft, _currentY, PLeft + 180, _currentY) 'tousenn

            linePen.Width = 0.1
            _currentY += 2

            ' The eaves-wall rows use only two columns: 81, and the 171 total in the total font.
            _currentText = Kmk217
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 81 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            textFont.Dispose() : textFont = New Drawing.Font(KomokuFont(), 9, Drawing.FontStyle.Regular)
            _currentText = Kmk145
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 171 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            textFont.Dispose() : textFont = New Drawing.Font(KomokuFont4(), 9, Drawing.FontStyle.Regular)

            _currentY += 3
            _currentText = Kmk144
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 81 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            textFont.Dispose() : textFont = New Drawing.Font(KomokuFont(), 9, Drawing.FontStyle.Regular)
            _currentText = Kmk114
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 171 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            textFont.Dispose() : textFont = New Drawing.Font(KomokuFont4(), 9, Drawing.FontStyle.Regular)
            _currentY += 2
            '4行目************************************************************************
            g.DrawLine(linePen, PLeft, _currentY, PLeft + 180, _currentY)
            _currentY += 2

            If floorMode = 3 Then
                ' 軒上壁面積11 goes under 81, and 軒上壁面積12 goes in the total column in the total font.
                ' The suffix 2 pass reads 21 and 22.
                _currentText = Format(Val(maincad.Text軒上壁面積11.Text), KmFMTcm)
            ElseIf floorMode = 4 Then
                _currentText = Format(Val(maincad.Text軒上壁面積21.Text), KmFMTcm)
            End If
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 81 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            textFont.Dispose() : textFont = New Drawing.Font(KomokuFont(), 9, Drawing.FontStyle.Regular)

            If floorMode = 3 Then
                _currentText = Format(Val(maincad.Text軒上壁面積12.Text), KmFMTcm)
            ElseIf floorMode = 4 Then
                _currentText = Format(Val(maincad.Text軒上壁面積22.Text), KmFMTcm)
            End If
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 171 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            textFont.Dispose() : textFont = New Drawing.Font(KomokuFont4(), 9, Drawing.FontStyle.Regular)

L17:
            ' Both routes into L17 leave _currentY at the centre of the last printed row. That
            ' lets the bottom rule and the dividers end in the same place either way.
            _currentY += 2
            linePen.Width = 0.3
            g.DrawLine(linePen, PLeft, _currentY, PLeft + 180, _currentY) 'tousenn

            linePen.Width = 0.1
            g.DrawLine(linePen, PLeft + 18, _bottomOffset, PLeft + 18, _currentY)
            g.DrawLine(linePen, PLeft + 36, _bottomOffset, PLeft + 36, _currentY)
            g.DrawLine(linePen, PLeft + 54, _bottomOffset, PLeft + 54, _currentY)
            g.DrawLine(linePen, PLeft + 72, _bottomOffset, PLeft + 72, _currentY)
            ' This table draws the 90 divider too, because unlike the solar and attic table it has
            ' no thick centre line.
            g.DrawLine(linePen, PLeft + 90, _bottomOffset, PLeft + 90, _currentY)
            g.DrawLine(linePen, PLeft + 108, _bottomOffset, PLeft + 108, _currentY)
            g.DrawLine(linePen, PLeft + 126, _bottomOffset, PLeft + 126, _currentY)
            g.DrawLine(linePen, PLeft + 144, _bottomOffset, PLeft + 144, _currentY)
            g.DrawLine(linePen, PLeft + 162, _bottomOffset, PLeft + 162, _currentY)
            ' This is 2 mm below the thick rule, the title-row centre for the interior wall table.
            _currentY += 2
            ' nextPass is cleared here and set again only in the balcony header, which alone
            ' decides whether the tables repeat.
            nextPass = ""

            If floorMode = 3 Then
                ' The interior title changes with the pass: Kmk218 on the first pass, Kmk219 on
                ' the second.
                _currentText = Kmk218
            ElseIf floorMode = 4 Then
                _currentText = Kmk219
            End If
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 5 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            If floorMode = 3 Then
                ' Buttons 11 and 12 print Kmk128 followed by their caption. Button 10 prints
                ' nothing, and this group has no free-text box like the roof's.
                If maincad.Radio内壁仕上11.Checked = True Then
                    _currentText = Kmk128 & maincad.Radio内壁仕上11.Text
                ElseIf maincad.Radio内壁仕上12.Checked = True Then
                    _currentText = Kmk128 & maincad.Radio内壁仕上12.Text
                ElseIf maincad.Radio内壁仕上10.Checked = True Then
                    _currentText = ""
                End If
            ElseIf floorMode = 4 Then
                If maincad.Radio内壁仕上21.Checked = True Then
                    _currentText = Kmk128 & maincad.Radio内壁仕上21.Text
                ElseIf maincad.Radio内壁仕上22.Checked = True Then
                    _currentText = Kmk128 & maincad.Radio内壁仕上22.Text
                ElseIf maincad.Radio内壁仕上20.Checked = True Then
                    _currentText = ""
                End If
            End If
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            ' The finish line is left-aligned at PLeft + 20 on the title row.
            textX = PLeft + 20 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            _currentY += 2
            ' The interior dividers start at this rule.
            _bottomOffset = _currentY
            g.DrawLine(linePen, PLeft, _currentY, PLeft + 180, _currentY)
            _currentY += 2
            ' The interior headings fill nine columns, 9 to 135 plus the 171 total. The 153 column
            ' is empty throughout this table.
            _currentText = Kmk210
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 9 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            _currentText = Kmk211
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 27 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)


            _currentText = Kmk29
            ' The same second-pass Kaidate swap as the exterior wall header, here using the
            ' caption of Button内壁名称1.
            If (Kaidate = 1 Or Kaidate = 2) And floorMode = 4 Then _currentText = maincad.Button内壁名称1.Text
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 45 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            _currentText = Kmk139
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 63 - textSize.Width / 2
            textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            _currentText = Kmk212
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 81 - textSize.Width / 2
            textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            _currentText = Kmk213
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 99 - textSize.Width / 2
            textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            _currentText = Kmk214
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 117 - textSize.Width / 2
            textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            _currentText = Kmk199
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 135 - textSize.Width / 2
            textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            textFont.Dispose() : textFont = New Drawing.Font(KomokuFont(), 9, Drawing.FontStyle.Regular)
            _currentText = Kmk145
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 171 - textSize.Width / 2
            textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            textFont.Dispose() : textFont = New Drawing.Font(KomokuFont4(), 9, Drawing.FontStyle.Regular)
            '2行目
            _currentY += 3
            ' The second heading line has Kmk142 under four columns, Kmk151 under 81 and 99, the
            ' ratio at 117, Kmk144 at 135 and Kmk114 in the total column.
            _currentText = Kmk142
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 9 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            textX = PLeft + 27 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            textX = PLeft + 45 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            textX = PLeft + 63 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            _currentText = Kmk151
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 81 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            textX = PLeft + 99 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)


            If floorMode = 3 Then
                ' This is the same ratio-in-heading pattern as the exterior table, reading 内壁開口率1
                ' or 2.
                _currentText = Kmk225 & Format(Val(maincad.Text内壁開口率1.Text), KmFMTcm)
            ElseIf floorMode = 4 Then
                _currentText = Kmk225 & Format(Val(maincad.Text内壁開口率2.Text), KmFMTcm)
            End If
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 117 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            _currentText = Kmk144
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 135 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            textFont.Dispose() : textFont = New Drawing.Font(KomokuFont(), 9, Drawing.FontStyle.Regular)

            _currentText = Kmk114
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 171 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            textFont.Dispose() : textFont = New Drawing.Font(KomokuFont4(), 9, Drawing.FontStyle.Regular)
            '3行目********************************************************
            _currentY += 2
            g.DrawLine(linePen, PLeft, _currentY, PLeft + 180, _currentY)
            _currentY += 2
            If floorMode = 3 Then
                ' The interior values are three finish weights at 9, 27 and 45 and their sum at
                ' 63. 内壁長 is at 81, storey height at 99, the factor at 117, 内壁面積 at 135 and 内壁重量
                ' at 171.
                _currentText = Format(Val(maincad.Text内壁仕上重量11.Text), KmFMTcm)
            ElseIf floorMode = 4 Then
                _currentText = Format(Val(maincad.Text内壁仕上重量21.Text), KmFMTcm)
            End If
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 9 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            If floorMode = 3 Then
                _currentText = Format(Val(maincad.Text内壁仕上重量12.Text), KmFMTcm)
            ElseIf floorMode = 4 Then
                _currentText = Format(Val(maincad.Text内壁仕上重量22.Text), KmFMTcm)
            End If
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 27 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            If floorMode = 3 Then
                _currentText = Format(Val(maincad.Text内壁仕上重量13.Text), KmFMTcm)
            ElseIf floorMode = 4 Then
                _currentText = Format(Val(maincad.Text内壁仕上重量23.Text), KmFMTcm)
            End If
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 45 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            If floorMode = 3 Then
                ' The interior unit weight is the sum of the three finish weights printed to its
                ' left: 0.2 + 0.1 + 0.05 gives 0.35.
                weight = Val(maincad.Text内壁仕上重量11.Text) + Val(maincad.Text内壁仕上重量12.Text) + Val(maincad.Text内壁仕上重量13.Text)
            ElseIf floorMode = 4 Then
                weight = Val(maincad.Text内壁仕上重量21.Text) + Val(maincad.Text内壁仕上重量22.Text) + Val(maincad.Text内壁仕上重量23.Text)
            End If
            _currentText = Format(weight, KmFMTcm)
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 63 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            If floorMode = 3 Then
                _currentText = Format(Val(maincad.Text内壁長1.Text), KmFMTcm)
            ElseIf floorMode = 4 Then
                _currentText = Format(Val(maincad.Text内壁長2.Text), KmFMTcm)
            End If
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 81 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            If floorMode = 3 Then
                ' Same storey height conversion as the exterior wall: divided by 1000 and
                ' formatted with Kmk215.
                weight = Val(maincad.StoryHeightThirdFloorTextBox.Text) / 1000
            ElseIf floorMode = 4 Then
                weight = Val(maincad.StoryHeightSecondFloorTextBox.Text) / 1000
            End If
            _currentText = Format(weight, Kmk215)
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 99 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            If floorMode = 3 Then
                ' Same factor as the exterior wall, from the interior opening ratio: 0.1 gives
                ' 0.9.
                weight = 1 - Val(maincad.Text内壁開口率1.Text)
            ElseIf floorMode = 4 Then
                weight = 1 - Val(maincad.Text内壁開口率2.Text)
            End If
            _currentText = Format(weight, KmFMTcm)
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 117 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            If floorMode = 3 Then
                _currentText = Format(Val(maincad.Text内壁面積1.Text), KmFMTcm)
            ElseIf floorMode = 4 Then
                _currentText = Format(Val(maincad.Text内壁面積2.Text), KmFMTcm)
            End If
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 135 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            textFont.Dispose() : textFont = New Drawing.Font(KomokuFont(), 9, Drawing.FontStyle.Regular)

            If floorMode = 3 Then
                ' 内壁重量 is printed from its box, parsed and formatted, not rebuilt from this row.
                _currentText = Format(Val(maincad.Text内壁重量1.Text), KmFMTcm)
            ElseIf floorMode = 4 Then
                _currentText = Format(Val(maincad.Text内壁重量2.Text), KmFMTcm)
            End If
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 171 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            textFont.Dispose() : textFont = New Drawing.Font(KomokuFont4(), 9, Drawing.FontStyle.Regular)

            ' The interior table closes with a thick rule 2 mm below the values, then all nine
            ' thin dividers from its title rule.
            _currentY += 2

            linePen.Width = 0.3
            g.DrawLine(linePen, PLeft, _currentY, PLeft + 180, _currentY) 'tousenn

            linePen.Width = 0.1
            g.DrawLine(linePen, PLeft + 18, _bottomOffset, PLeft + 18, _currentY)
            g.DrawLine(linePen, PLeft + 36, _bottomOffset, PLeft + 36, _currentY)
            g.DrawLine(linePen, PLeft + 54, _bottomOffset, PLeft + 54, _currentY)
            g.DrawLine(linePen, PLeft + 72, _bottomOffset, PLeft + 72, _currentY)
            g.DrawLine(linePen, PLeft + 90, _bottomOffset, PLeft + 90, _currentY)
            g.DrawLine(linePen, PLeft + 108, _bottomOffset, PLeft + 108, _currentY)
            g.DrawLine(linePen, PLeft + 126, _bottomOffset, PLeft + 126, _currentY)
            g.DrawLine(linePen, PLeft + 144, _bottomOffset, PLeft + 144, _currentY)
            g.DrawLine(linePen, PLeft + 162, _bottomOffset, PLeft + 162, _currentY)
            ' Inside the loop floorMode is only ever 3 or 4, so exactly one of these two lines
            ' sets the floor title.
            If floorMode = 3 Then _currentText = Kmk220
            If floorMode = 4 Then _currentText = Kmk221
            ' This is the floor title-row centre, 2 mm below the interior table's thick rule.
            _currentY += 2
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 5 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            If floorMode = 3 Then
                ' This is the same two-caption chain as the interior finish, with buttons 11, 12
                ' and 10 or 21, 22 and 20.
                If maincad.Radio床仕上11.Checked = True Then
                    _currentText = Kmk128 & maincad.Radio床仕上11.Text
                ElseIf maincad.Radio床仕上12.Checked = True Then
                    _currentText = Kmk128 & maincad.Radio床仕上12.Text
                ElseIf maincad.Radio床仕上10.Checked = True Then
                    _currentText = ""
                End If
            ElseIf floorMode = 4 Then
                If maincad.Radio床仕上21.Checked = True Then
                    _currentText = Kmk128 & maincad.Radio床仕上21.Text
                ElseIf maincad.Radio床仕上22.Checked = True Then
                    _currentText = Kmk128 & maincad.Radio床仕上22.Text
                ElseIf maincad.Radio床仕上20.Checked = True Then
                    _currentText = ""
                End If
            End If
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 20 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            '2行目************************************************************************************
            _currentY += 2
            ' The floor dividers start at this rule.
            _bottomOffset = _currentY
            g.DrawLine(linePen, PLeft, _currentY, PLeft + 180, _currentY)
            _currentY += 2


            ' The floor headings are Kmk222 at 9, a button caption at 27, Kmk224 at 45, then 63,
            ' 81, 99 and the 171 total. Columns 117 to 153 stay empty in this table.
            _currentText = Kmk222
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 9 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            _currentText = Kmk223
            If floorMode = 3 Then
                ' The 27 heading is the caption of Button床名称1 on the first pass and Button床名称2 on
                ' the second.
                _currentText = maincad.Button床名称1.Text
            ElseIf floorMode = 4 Then
                _currentText = maincad.Button床名称2.Text
            End If

            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 27 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            _currentText = Kmk224
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 45 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            _currentText = Kmk137
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 63 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            _currentText = Kmk139
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 81 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            _currentText = Kmk199
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 99 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            textFont.Dispose() : textFont = New Drawing.Font(KomokuFont(), 9, Drawing.FontStyle.Regular)


            _currentText = Kmk145
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 171 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            textFont.Dispose() : textFont = New Drawing.Font(KomokuFont4(), 9, Drawing.FontStyle.Regular)

            '3行目
            _currentY += 3
            ' The second heading line has Kmk142 under the first five columns, Kmk144 at 99 and
            ' Kmk114 in the total column.
            _currentText = Kmk142
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 9 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            textX = PLeft + 27 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            textX = PLeft + 45 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            textX = PLeft + 63 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            textX = PLeft + 81 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            _currentText = Kmk144
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 99 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            textFont.Dispose() : textFont = New Drawing.Font(KomokuFont(), 9, Drawing.FontStyle.Regular)

            _currentText = Kmk114
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 171 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            textFont.Dispose() : textFont = New Drawing.Font(KomokuFont4(), 9, Drawing.FontStyle.Regular)

            _currentY += 2
            g.DrawLine(linePen, PLeft, _currentY, PLeft + 180, _currentY)
            _currentY += 2

            If floorMode = 3 Then
                ' The floor values are three finish weights at 9, 27 and 45, the seismic live load
                ' at 63, their sum at 81, 床面積 at 99 and 床地震時重量 at 171.
                _currentText = Format(Val(maincad.Text床仕上重量11.Text), KmFMTcm)
            ElseIf floorMode = 4 Then
                _currentText = Format(Val(maincad.Text床仕上重量21.Text), KmFMTcm)
            End If
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 9 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            If floorMode = 3 Then
                _currentText = Format(Val(maincad.Text床仕上重量12.Text), KmFMTcm)
            ElseIf floorMode = 4 Then
                _currentText = Format(Val(maincad.Text床仕上重量22.Text), KmFMTcm)
            End If
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 27 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            If floorMode = 3 Then
                _currentText = Format(Val(maincad.Text床仕上重量13.Text), KmFMTcm)
            ElseIf floorMode = 4 Then
                _currentText = Format(Val(maincad.Text床仕上重量23.Text), KmFMTcm)
            End If
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 45 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            If floorMode = 3 Then
                _currentText = Format(Val(maincad.Text床地震時積載荷重1.Text), KmFMTcm)
            ElseIf floorMode = 4 Then
                _currentText = Format(Val(maincad.Text床地震時積載荷重2.Text), KmFMTcm)
            End If
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 63 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            If floorMode = 3 Then
                ' The floor unit weight adds the seismic live load to the three finish weights:
                ' 0.3 + 0.2 + 0.1 + 0.6 gives 1.2.
                weight = Val(maincad.Text床仕上重量11.Text) + Val(maincad.Text床仕上重量12.Text) + Val(maincad.Text床仕上重量13.Text) + Val(maincad.Text床地震時積載荷重1.Text)
            ElseIf floorMode = 4 Then
                weight = Val(maincad.Text床仕上重量21.Text) + Val(maincad.Text床仕上重量22.Text) + Val(maincad.Text床仕上重量23.Text) + Val(maincad.Text床地震時積載荷重2.Text)
            End If
            _currentText = Format(weight, KmFMTcm)
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 81 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            If floorMode = 3 Then
                _currentText = Format(Val(maincad.Text床面積1.Text), KmFMTcm)
            ElseIf floorMode = 4 Then
                _currentText = Format(Val(maincad.Text床面積2.Text), KmFMTcm)
            End If
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 99 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            textFont.Dispose() : textFont = New Drawing.Font(KomokuFont(), 9, Drawing.FontStyle.Regular)

            If floorMode = 3 Then
                ' The floor seismic weight is printed from 床地震時重量 as it stands, not computed from
                ' the row.
                weight = Val(maincad.Text床地震時重量1.Text)
            ElseIf floorMode = 4 Then
                weight = Val(maincad.Text床地震時重量2.Text)
            End If
            _currentText = Format(weight, KmFMTcm)
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 171 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            textFont.Dispose() : textFont = New Drawing.Font(KomokuFont4(), 9, Drawing.FontStyle.Regular)

            ' The floor table closes with a thick rule and nine thin dividers from its title rule.
            _currentY += 2
            linePen.Width = 0.3
            g.DrawLine(linePen, PLeft, _currentY, PLeft + 180, _currentY) 'tousenn

            linePen.Width = 0.1
            g.DrawLine(linePen, PLeft + 18, _bottomOffset, PLeft + 18, _currentY)
            g.DrawLine(linePen, PLeft + 36, _bottomOffset, PLeft + 36, _currentY)
            g.DrawLine(linePen, PLeft + 54, _bottomOffset, PLeft + 54, _currentY)
            g.DrawLine(linePen, PLeft + 72, _bottomOffset, PLeft + 72, _currentY)
            g.DrawLine(linePen, PLeft + 90, _bottomOffset, PLeft + 90, _currentY)
            g.DrawLine(linePen, PLeft + 108, _bottomOffset, PLeft + 108, _currentY)
            g.DrawLine(linePen, PLeft + 126, _bottomOffset, PLeft + 126, _currentY)
            g.DrawLine(linePen, PLeft + 144, _bottomOffset, PLeft + 144, _currentY)
            g.DrawLine(linePen, PLeft + 162, _bottomOffset, PLeft + 162, _currentY)
            ' This is the balcony title-row centre, 2 mm below the floor table's thick rule.
            _currentY += 2
            'バルコニー
            If floorMode = 3 Then
                ' The balcony title sets nextPass as well as the text. Kmk228 on the first pass is
                ' what makes the check after this table run the tables again.
                _currentText = Kmk226 & maincad.Buttonバル床名称1.Text & Kmk227 : nextPass = Kmk228
            ElseIf floorMode = 4 Then
                ' The second pass clears nextPass here. Reaching this line on the suffix 2 pass
                ' therefore always ends the repeat.
                _currentText = Kmk229 & maincad.Buttonバル床名称2.Text & Kmk227 : nextPass = ""
            End If
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 5 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            _currentY += 2
            ' The balcony dividers start at this rule.
            _bottomOffset = _currentY
            g.DrawLine(linePen, PLeft, _currentY, PLeft + 180, _currentY)
            _currentY += 2

            ' Kmk120 heads the 9 column in both layouts.
            _currentText = Kmk120
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 9 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            ' With snow, a snow column is inserted at x = 27 and the later columns move one 18 mm
            ' step to the right. The second header line and the value row below follow the same
            ' two layouts.
            If maincad.Radio積雪多雪.Checked = True Then
                ' With snow: Kmk121 at 27, Kmk147 at 45, Kmk137 at 63, Kmk139 at 81 and Kmk199 at
                ' 99. Each heading sits one step right of its place in the Else branch.
                _currentText = Kmk121
                textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
                textX = PLeft + 27 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
                g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

                _currentText = Kmk147
                textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
                textX = PLeft + 45 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
                g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

                _currentText = Kmk137
                textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
                textX = PLeft + 63 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
                g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

                _currentText = Kmk139
                textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
                textX = PLeft + 81 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
                g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

                _currentText = Kmk199
                textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
                textX = PLeft + 99 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
                g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            Else
                ' Without snow: Kmk147 at 27, Kmk137 at 45, Kmk139 at 63 and Kmk199 at 81. Columns
                ' 99 to 153 stay empty.
                _currentText = Kmk147
                textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
                textX = PLeft + 27 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
                g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

                _currentText = Kmk137
                textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
                textX = PLeft + 45 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
                g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

                _currentText = Kmk139
                textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
                textX = PLeft + 63 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
                g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

                _currentText = Kmk199
                textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
                textX = PLeft + 81 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
                g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            End If

            ' The total heading is in the 171 column in both layouts, because only the columns to
            ' its left shift.
            textFont.Dispose() : textFont = New Drawing.Font(KomokuFont(), 9, Drawing.FontStyle.Regular)
            _currentText = Kmk145
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 171 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            textFont.Dispose() : textFont = New Drawing.Font(KomokuFont4(), 9, Drawing.FontStyle.Regular)


            '2行目
            _currentY += 3
            ' Kmk142 at 9 is measured once, and that width is reused for every Kmk142 cell on this
            ' line in either branch.
            _currentText = Kmk142
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 9 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            ' With snow, Kmk142 fills five columns and Kmk144 falls at x = 99. Without snow,
            ' Kmk142 fills four columns and Kmk144 falls at x = 81.
            If maincad.Radio積雪多雪.Checked = True Then
                textX = PLeft + 27 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
                g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

                textX = PLeft + 45 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
                g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

                textX = PLeft + 63 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
                g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

                textX = PLeft + 81 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
                g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

                _currentText = Kmk144
                textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
                textX = PLeft + 99 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
                g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            Else
                textX = PLeft + 27 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
                g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
                textX = PLeft + 45 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
                g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
                textX = PLeft + 63 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
                g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

                _currentText = Kmk144
                textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
                textX = PLeft + 81 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
                g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            End If

            ' Kmk114 under the total heading, in the total font.
            textFont.Dispose() : textFont = New Drawing.Font(KomokuFont(), 9, Drawing.FontStyle.Regular)
            _currentText = Kmk114
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 171 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            textFont.Dispose() : textFont = New Drawing.Font(KomokuFont4(), 9, Drawing.FontStyle.Regular)
            '3行目********************************************************

            _currentY += 2
            ' This rule separates the balcony headings from its value row.
            g.DrawLine(linePen, PLeft, _currentY, PLeft + 180, _currentY) 'tousenn
            _currentY += 2
            If floorMode = 3 Then
                ' The balcony load at 9 prints in both layouts. The snow branch decides where
                ' every other value cell goes.
                _currentText = Format(Val(maincad.Textバル荷重1.Text), KmFMTcm)
            ElseIf floorMode = 4 Then
                _currentText = Format(Val(maincad.Textバル荷重2.Text), KmFMTcm)
            End If
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 9 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            ' With snow, the value columns are: load 9, snow 27, insulation 45, live load 63,
            ' total 81 and area 99.
            If maincad.Radio積雪多雪.Checked = True Then
                If floorMode = 3 Then
                    _currentText = Format(Val(maincad.Textバル積雪荷重1.Text), KmFMTcm)
                ElseIf floorMode = 4 Then
                    _currentText = Format(Val(maincad.Textバル積雪荷重2.Text), KmFMTcm)
                End If
                textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
                textX = PLeft + 27 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
                g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

                If floorMode = 3 Then
                    _currentText = Format(Val(maincad.Textバル断熱荷重1.Text), KmFMTcm)
                ElseIf floorMode = 4 Then
                    _currentText = Format(Val(maincad.Textバル断熱荷重2.Text), KmFMTcm)
                End If
                textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
                textX = PLeft + 45 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
                g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

                If floorMode = 3 Then
                    _currentText = Format(Val(maincad.Textバル地震時積載1.Text), KmFMTcm)
                ElseIf floorMode = 4 Then
                    _currentText = Format(Val(maincad.Textバル地震時積載2.Text), KmFMTcm)
                End If
                textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
                textX = PLeft + 63 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
                g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

                ' The total with snow is load + live load + insulation + snow: 0.6 + 0.5 + 0.1 +
                ' 0.3 gives 1.5.
                If floorMode = 3 Then
                    weight = Val(maincad.Textバル荷重1.Text) + Val(maincad.Textバル地震時積載1.Text) + Val(maincad.Textバル断熱荷重1.Text) + Val(maincad.Textバル積雪荷重1.Text)
                ElseIf floorMode = 4 Then
                    weight = Val(maincad.Textバル荷重2.Text) + Val(maincad.Textバル地震時積載2.Text) + Val(maincad.Textバル断熱荷重2.Text) + Val(maincad.Textバル積雪荷重2.Text)
                End If
                _currentText = Format(weight, KmFMTcm)
                textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
                textX = PLeft + 81 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
                g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)


                If floorMode = 3 Then
                    _currentText = Format(Val(maincad.Textバル面積1.Text), KmFMTcm)
                ElseIf floorMode = 4 Then
                    _currentText = Format(Val(maincad.Textバル面積2.Text), KmFMTcm)
                End If
                textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
                textX = PLeft + 99 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
                g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            Else
                ' Without snow, insulation moves to 27, live load to 45, the total to 63 and the
                ' area to 81.
                If floorMode = 3 Then
                    _currentText = Format(Val(maincad.Textバル断熱荷重1.Text), KmFMTcm)
                ElseIf floorMode = 4 Then
                    _currentText = Format(Val(maincad.Textバル断熱荷重2.Text), KmFMTcm)
                End If
                textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
                textX = PLeft + 27 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
                g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

                If floorMode = 3 Then
                    _currentText = Format(Val(maincad.Textバル地震時積載1.Text), KmFMTcm)
                ElseIf floorMode = 4 Then
                    _currentText = Format(Val(maincad.Textバル地震時積載2.Text), KmFMTcm)
                End If
                textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
                textX = PLeft + 45 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
                g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

                If floorMode = 3 Then
                    ' The same total without the snow term: 0.6 + 0.5 + 0.1 gives 1.2.
                    weight = Val(maincad.Textバル荷重1.Text) + Val(maincad.Textバル地震時積載1.Text) + Val(maincad.Textバル断熱荷重1.Text)
                ElseIf floorMode = 4 Then
                    weight = Val(maincad.Textバル荷重2.Text) + Val(maincad.Textバル地震時積載2.Text) + Val(maincad.Textバル断熱荷重2.Text)
                End If
                _currentText = Format(weight, KmFMTcm)
                textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
                textX = PLeft + 63 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
                g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

                If floorMode = 3 Then
                    _currentText = Format(Val(maincad.Textバル面積1.Text), KmFMTcm)
                ElseIf floorMode = 4 Then
                    _currentText = Format(Val(maincad.Textバル面積2.Text), KmFMTcm)
                End If
                textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
                textX = PLeft + 81 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
                g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            End If

            ' The font switches to the total font for the balcony seismic weight in the 171
            ' column.
            textFont.Dispose() : textFont = New Drawing.Font(KomokuFont(), 9, Drawing.FontStyle.Regular)

            If floorMode = 3 Then
                ' The balcony seismic weight is printed from バル地震時重量 as it stands, in the total
                ' column.
                weight = Val(maincad.Textバル地震時重量1.Text)
            ElseIf floorMode = 4 Then
                weight = Val(maincad.Textバル地震時重量2.Text)
            End If
            _currentText = Format(weight, KmFMTcm)
            textSize = g.MeasureString(_currentText, textFont, 1000, strFormat)
            textX = PLeft + 171 - textSize.Width / 2 : textY = _currentY - textSize.Height / 2
            g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)

            textFont.Dispose() : textFont = New Drawing.Font(KomokuFont4(), 9, Drawing.FontStyle.Regular)

            _currentY += 2
            ' The thick rule closing the balcony table is also the bottom of this pass's outer
            ' frame.
            linePen.Width = 0.3
            g.DrawLine(linePen, PLeft, _currentY, PLeft + 180, _currentY) 'tousenn
            ' The outer frame edges run from this pass's _startY to the balcony's bottom rule, so
            ' each pass gets one closed box.
            g.DrawLine(linePen, PLeft, _startY, PLeft, _currentY)
            g.DrawLine(linePen, PLeft + 180, _startY, PLeft + 180, _currentY)

            linePen.Width = 0.1
            ' These are the balcony table's thin dividers, from its title rule to the frame
            ' bottom.
            g.DrawLine(linePen, PLeft + 18, _bottomOffset, PLeft + 18, _currentY)
            g.DrawLine(linePen, PLeft + 36, _bottomOffset, PLeft + 36, _currentY)
            g.DrawLine(linePen, PLeft + 54, _bottomOffset, PLeft + 54, _currentY)
            g.DrawLine(linePen, PLeft + 72, _bottomOffset, PLeft + 72, _currentY)
            g.DrawLine(linePen, PLeft + 90, _bottomOffset, PLeft + 90, _currentY)
            g.DrawLine(linePen, PLeft + 108, _bottomOffset, PLeft + 108, _currentY)
            g.DrawLine(linePen, PLeft + 126, _bottomOffset, PLeft + 126, _currentY)
            g.DrawLine(linePen, PLeft + 144, _bottomOffset, PLeft + 144, _currentY)
            g.DrawLine(linePen, PLeft + 162, _bottomOffset, PLeft + 162, _currentY)
            ' Set after every pass. After the first pass it switches the repeat to the suffix 2
            ' controls; on the second pass it is already 4 and has no effect.
            floorMode = 4
            ' Only the floorMode 3 pass sets nextPass to Kmk228; the floorMode 4 pass sets it to
            ' empty in the balcony header. So this jump repeats the whole parts list once, with
            ' the suffix 2 controls, and the second pass falls through to the footnotes. Any new
            ' exit or GoTo inside the loop has to reach the balcony header, or the loop decision
            ' changes.
            If nextPass = Kmk228 Then GoTo L0

            ' The footnotes use 7 pt KomokuFont4(), and each is measured with the 5000 mm width,
            ' like the title band.
            textFont.Dispose() : textFont = New Drawing.Font(KomokuFont4(), 7, Drawing.FontStyle.Regular)
            ' These footnotes print once, after both passes, each 3 mm below the last one, in 7
            ' pt. The test is an exact equality on the Val result, so "0.42" and "0.420" match,
            ' but a nearby value does not.
            If Val(maincad.Text小屋裏荷重1.Text) = 0.42 Or Val(maincad.Text小屋裏荷重2.Text) = 0.42 Then
                ' Both passes' 小屋裏荷重 boxes are tested, so either one at 0.42 prints Kmk230, and it
                ' prints once.
                _currentY += 3
                _currentText = Kmk230
                textSize = g.MeasureString(_currentText, textFont, 5000, strFormat)
                ' Left-aligned at PLeft + 3, 3 mm right of the frame's left edge, with its centre
                ' 3 mm below the frame bottom.
                textX = PLeft + 3 : textY = _currentY - textSize.Height / 2
                g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            End If

            ' Checked only against the first balcony's 荷重 box, after both passes, with the same
            ' exact comparison.
            If Val(maincad.Textバル荷重1.Text) = 0.52 Then
                ' This adds 3 mm to the last y used, either the frame bottom or the first
                ' footnote's centre, so its centre sits 3 mm below whichever was drawn last.
                _currentY += 3
                _currentText = Kmk231
                textSize = g.MeasureString(_currentText, textFont, 5000, strFormat)
                textX = PLeft + 3 : textY = _currentY - textSize.Height / 2
                g.DrawString(_currentText, textFont, Drawing.Brushes.Black, textX, textY)
            End If

            ' The font goes back to 9 pt before the index is set. It is disposed just after the
            ' If.
            textFont.Dispose() : textFont = New Drawing.Font(KomokuFont4(), 9, Drawing.FontStyle.Regular)
            ' Leaves the index at 5 so the next call prints only the title band and then resets
            ' it.
            _sectionIndex = 5
        End If

        ' This is reached after both the title-only call and the full call. It releases the last
        ' Font, the brush, the pen and the StringFormat created at entry.
        textFont.Dispose()
        fillBrush.Dispose()
        linePen.Dispose()
        strFormat.Dispose()
    End Sub

End Class
End Namespace
