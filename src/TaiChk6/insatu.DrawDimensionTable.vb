Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits Form

    ''' <summary>
    ''' Draws one table from SharedState.KenkokuSetugo1 or KenkokuSetugo2 onto aa, one cell per
    ''' shown entry. It writes PLeft, PTop, _currentY, _startY, _footerState and _detailState, which
    ''' stay set after return. When an axis name comes from JikumeiHenko, it also overwrites
    ''' SharedState.AxisDirection and AxisNameNumber.
    ''' </summary>
    Private Sub DrawDimensionTable(ByVal aa As System.Drawing.Graphics)
        ' Str2 holds 0, 1 or 2 as a boxed number and is compared with 1 and 2 after each heading.
        ' It stays Nothing until the heading loop is about to start, and nothing outside that loop
        ' reads it.
        Dim Str2 As Object
        ' The pen and the solid brush are both black, built from the OLE colour that RGB(0, 0, 0)
        ' returns. Both are disposed at the end of the method, together with the font and the
        ' string format.
        Dim myPen As New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim drawBrush As New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))
        ' 9 is the unscaled font size. Both layout branches below dispose the font built from it
        ' and build a new one at the scaled size before the first text is measured, so every
        ' measurement and drawing uses the scaled font.
        Dim fP! = 9
        Dim drawFont As New System.Drawing.Font(SharedState.InsatuFont, fP, System.Drawing.FontStyle.Regular)
        Dim X!, Y!
        ' strFormat is a default StringFormat passed to each MeasureString call, so all measured
        ' widths and heights come from one set of layout rules. It is disposed at the end of the
        ' method.
        Dim strFormat As New System.Drawing.StringFormat
        ' pt(1) and pt(2) hold the x and y of a line's start, and pt(3) and pt(4) hold its end.
        ' Each DrawLine call reads them in that order, right after they are set.
        Dim pt(4) As Single
        Dim rectSize As System.Drawing.SizeF
        ' In every loop Sps_Str receives column 15 of the current entry. The entry is drawn only
        ' when that text equals Messages.isr(), so the same entries appear in every row.
        Dim Sps_Str As String = ""
        Dim t As Integer = 0
        Dim i As Integer
        ' Every rule and border uses this pen. The width is in the page units of aa.
        myPen.Width = 0.1

        ' _cachedFeedSetting = 1 selects the half-scale layout, where the font, cell widths and
        ' row steps below are halved or reduced. The other values give the full layout.
        If _cachedFeedSetting = 1 Then
            ' The two ResetMarker branches differ only in the top margin: a base of 22 against
            ' 157, so the table starts 135 units lower in the second case.
            If ResetMarker = 1 Then
                ' Offsets up to 5 are subtracted from the base. Any offset above 5 gives the same
                ' margin as exactly 5 (60 - 5 = 55), so the shift is capped, while a negative
                ' offset widens the margin.
                If _leftOffset <= 5 Then
                    ' For example, _leftOffset = 3 gives a left margin of 57 and _leftOffset = -4
                    ' gives 64.
                    SharedState.PLeft = 60 - _leftOffset
                Else
                    SharedState.PLeft = 55
                End If
                If _topOffset <= 5 Then
                    ' With _topOffset = 2 the table's top reference becomes PTop = 20, and every
                    ' later y position is measured down from it.
                    SharedState.PTop = 22 - _topOffset
                Else
                    SharedState.PTop = 17
                End If
            Else
                If _leftOffset <= 5 Then
                    SharedState.PLeft = 60 - _leftOffset
                Else
                    SharedState.PLeft = 55
                End If
                If _topOffset <= 5 Then
                    ' The same offset rule applies here: _topOffset = 2 gives 155, and any offset
                    ' above 5 gives 152.
                    SharedState.PTop = 157 - _topOffset
                Else
                    SharedState.PTop = 152
                End If
            End If
        Else
            ' The full layout uses bases 20 and 15 with the same cap at an offset of 5.
            If _leftOffset <= 5 Then
                ' _leftOffset = 0 keeps the full-layout margin at 20, and an offset of 8 is held
                ' to 15.
                SharedState.PLeft = 20 - _leftOffset
            Else
                SharedState.PLeft = 15
            End If
            If _topOffset <= 5 Then
                ' _topOffset = 5 gives 10, which is the same margin as any larger offset.
                SharedState.PTop = 15 - _topOffset
            Else
                SharedState.PTop = 10
            End If
        End If

        ' This is the centre line of the title row: 53 below PTop in the half layout and 110 in
        ' the full one.
        If _cachedFeedSetting = 1 Then
            ' With PTop = 20 the title row is centred at 73, and the top rule then falls at 75,
            ' which is 55 below PTop.
            _currentY = SharedState.PTop + 53
        Else
            ' With PTop = 15 the title is centred at 125, and the top rule falls at 129, which is
            ' 114 below PTop.
            _currentY = SharedState.PTop + 110
        End If

        ' Column scaling keeps one rule: the label cell (25 × _detailState) plus _footerState data
        ' cells (15 × _detailState each) spans 175 units, halved when _cachedFeedSetting is 1.
        ' _footerState is the number of cell dividers drawn at the bottom.
        If _cachedFeedSetting = 1 Then
            ' Up to 10 columns the half layout is (25 + 10 × 15) / 2 = 87.5 wide. This matches the
            ' shorter rules drawn for that case.
            If SharedState.KenkokuSetugoCount < 11 Then
                ' Ten dividers are drawn even for a single entry. With ds = 1 in the half layout,
                ' a small table therefore always shows a 12.5-unit label cell and ten cells of 7.5
                ' units, filled or empty.
                _footerState = 10
                _detailState = 1
            Else
                ' In the half layout, more than 10 columns moves the table back to the full-layout
                ' left margin and widens it to 175: (25 + 25 × 15) × 0.875 / 2 = 175.
                If _leftOffset <= 5 Then
                    ' Only PLeft moves back to the full-layout margin. PTop keeps the half-layout
                    ' value chosen above, so the table still starts at the half-layout height
                    ' while spanning the full 175 width.
                    SharedState.PLeft = 20 - _leftOffset
                Else
                    SharedState.PLeft = 15
                End If
                ' With ds = 0.875 there are 25 cells, each 15 × 0.875 / 2 ≈ 6.56 wide, after a
                ' label cell of about 10.94. This holds for any entry count above 10, so 12
                ' entries leave 13 of those cells empty.
                _footerState = 25
                _detailState = 1 - 0.125
            End If
            ' The font follows the same scale: 9 × 1 / 2 = 4.5 for up to 10 columns, and 9 × 0.875
            ' / 2 ≈ 3.94 beyond that.
            fP! = (9 * _detailState) / 2
            ' The first font is disposed before the reference is replaced, so only the scaled font
            ' remains to be disposed at the end.
            drawFont.Dispose()
            drawFont = New System.Drawing.Font(SharedState.InsatuFont, fP, System.Drawing.FontStyle.Regular)
        Else
            If SharedState.KenkokuSetugoCount < 11 Then
                ' In the full layout with 10 or fewer entries, the cells are 15 wide after a
                ' 25-unit label cell: 25 + 10 × 15 = 175.
                _footerState = 10
                _detailState = 1
            Else
                ' With 11 to 25 columns the scale is chosen so that (25 + 15 × count) ×
                ' _detailState = 175. For 20 columns that is 175 / 325 ≈ 0.538, which gives a font
                ' of about 4.85.
                If SharedState.KenkokuSetugoCount < 26 Then
                    ' This gives one divider per entry. With 14 entries there are 14 cells, and
                    ' the last divider lands exactly on the right border.
                    _footerState = SharedState.KenkokuSetugoCount
                    ' For 11 entries ds = 175 / 190 ≈ 0.921, and for 25 it is 175 / 400 = 0.4375.
                    ' In Visual Basic the / operator returns a Double even for integer operands,
                    ' so the quotient is not truncated.
                    _detailState = 175 / (25 + 15 * SharedState.KenkokuSetugoCount)
                ElseIf SharedState.KenkokuSetugoCount >= 26 Then
                    _footerState = 25
                    ' 1 - 0.5625 = 0.4375 = 175 / 400, which is exactly the 25-entry scale. From
                    ' 26 entries up, the table is therefore fixed at 25 cells of 6.5625 units
                    ' each.
                    _detailState = 1 - 0.5625
                End If
            End If
            ' In the full layout the font is 9 × _detailState, so it stays 9 only for 10 columns
            ' or fewer.
            fP! = 9 * _detailState
            ' The 9-point font is disposed before the scaled one replaces it, as in the
            ' half-layout branch.
            drawFont.Dispose()
            drawFont = New System.Drawing.Font(SharedState.InsatuFont, fP, System.Drawing.FontStyle.Regular)
        End If

        ' This three-way width test recurs in every row. Here it picks the heading text; in the
        ' loops it picks KenkokuSetugo1 over KenkokuSetugo2. Headings and values only line up
        ' while every copy of the test agrees.
        If SharedState.AxisDisplay = 1 And SharedState.XWidth2(0) = SharedState.XWidth2(1) And SharedState.HariXWidth2 = 0 Then
            ' Messages.ivo() titles the table in the cases where the value rows read
            ' KenkokuSetugo1.
            _currentText = Messages.ivo()
        ElseIf SharedState.AxisDisplay = 2 And SharedState.YWidth2(0) = SharedState.YWidth2(1) And SharedState.HariYWidth2 = 0 Then
            _currentText = Messages.ivo()
        ElseIf SharedState.AxisDisplay = 3 And ((SharedState.NanameSinData(SharedState.NTori, 0) = 3 And SharedState.XWidth2(0) = SharedState.XWidth2(1)) Or (SharedState.NanameSinData(SharedState.NTori, 0) = 4 And SharedState.YWidth2(0) = SharedState.YWidth2(1))) Then
            _currentText = Messages.ivo()
        Else
            ' Every other case gets Messages.iwf(), including an AxisDisplay outside 1 to 3. This
            ' matches the final branch of the value rows, which reads KenkokuSetugo2.
            _currentText = Messages.iwf()
        End If
        ' Text is measured with a 3000-unit layout width. Y then centres each label vertically on
        ' _currentY.
        rectSize = aa.MeasureString(_currentText, drawFont, 3000, strFormat)
        If _cachedFeedSetting = 1 Then
            ' Row labels sit 3 × _detailState inside the left border, or half that in the half
            ' layout.
            X = SharedState.PLeft + ((3 * _detailState) / 2)
        Else
            X = SharedState.PLeft + (3 * _detailState)
        End If
        ' Y is the top of the text box. With a measured height of 4 and _currentY = 73, the text
        ' is drawn from 71.
        Y = _currentY - (rectSize.Height / 2)
        aa.DrawString(_currentText, drawFont, drawBrush, X, Y)

        ' The gap from the title to the top rule is 2 in the half layout and 4 in the full one.
        If _cachedFeedSetting = 1 Then
            ' The title's centre ends up 2 units (half layout) or 4 units (full layout) above the
            ' top rule. Every vertical line starts at that rule, so the title sits outside the
            ' grid.
            _currentY = _currentY + 2
        Else
            _currentY = _currentY + 4
        End If
        ' _startY marks the top rule. Every vertical grid line runs from here down to the last
        ' rule.
        _startY = _currentY
        ' Rule widths are 175, or 87.5 in the half layout with 10 or fewer columns. The same three
        ' cases repeat for every rule below.
        If _cachedFeedSetting = 1 And SharedState.KenkokuSetugoCount > 10 Then
            ' The half layout with more than 10 entries uses the full 175 width, because its PLeft
            ' was moved back to the full-layout margin above.
            pt(1) = SharedState.PLeft
            pt(2) = _currentY
            pt(3) = SharedState.PLeft + 175
            pt(4) = _currentY
            aa.DrawLine(myPen, pt(1), pt(2), pt(3), pt(4))
        ElseIf _cachedFeedSetting = 1 And SharedState.KenkokuSetugoCount <= 10 Then
            pt(1) = SharedState.PLeft
            pt(2) = _currentY
            ' 87.5 is half of 175, which is the width of the 10-cell half-layout table at ds = 1.
            pt(3) = SharedState.PLeft + 87.5
            pt(4) = _currentY
            aa.DrawLine(myPen, pt(1), pt(2), pt(3), pt(4))
        Else
            pt(1) = SharedState.PLeft
            pt(2) = _currentY
            pt(3) = SharedState.PLeft + 175
            pt(4) = _currentY
            aa.DrawLine(myPen, pt(1), pt(2), pt(3), pt(4))
        End If
        ' After each rule the next row centre sits 1.5 lower (2.5 in full). With the 1 or 2.5
        ' added before each rule, the row pitch is 2.5 or 5.
        If _cachedFeedSetting = 1 Then
            _currentY = _currentY + 1.5
        Else
            _currentY = _currentY + 2.5
        End If

        '荷重条件名称
        _currentText = Messages.ivp()
        ' The label text is measured only for its height, because its x is the fixed left inset.
        rectSize = aa.MeasureString(_currentText, drawFont, 3000, strFormat)
        If _cachedFeedSetting = 1 Then
            X = SharedState.PLeft + ((3 * _detailState) / 2)
        Else
            X = SharedState.PLeft + (3 * _detailState)
        End If
        Y = _currentY - (rectSize.Height / 2)
        aa.DrawString(_currentText, drawFont, drawBrush, X, Y)
        ' Str2 records which array named the column, so the marker check after the heading reads
        ' the same array. Str2 is not reset per column, but a skipped column jumps past the check.
        If SharedState.KenkokuSetugoCount <> 0 Then
            ' A value of 0 means no marker check is armed. Str2 becomes 1 or 2 only after an entry
            ' passes both the column 15 filter and the column 0 filter.
            Str2 = 0
            ' The loop starts at 1 + _orientation and places each entry by i - _orientation, so
            ' the first entry shown always goes in cell 1.
            For i = (1 + _orientation) To SharedState.KenkokuSetugoCount
                ' The KenkokuSetugo1 branches also require HariXWidth2 or HariYWidth2 to be zero,
                ' or a diagonal case matching the axis. Otherwise the label comes from
                ' KenkokuSetugo2.
                If ((SharedState.AxisDisplay = 1 And SharedState.HariXWidth2 = 0) Or (SharedState.AxisDisplay = 3 And SharedState.NanameSinData(SharedState.NTori, 0) = 3)) _
                        And SharedState.XWidth2(0) = SharedState.XWidth2(1) Then
                    ' An entry is shown only when column 15 equals Messages.isr(). The heading row
                    ' also skips entries whose column 0 is zero, while the value rows below test
                    ' column 15 alone.
                    Sps_Str = SharedState.KenkokuSetugo1(i, 15)
                    If Sps_Str = Messages.isr() Then
                        ' This jump also skips the Str2 assignment and the marker check. An entry
                        ' whose column 0 is zero therefore leaves its heading cell empty, while
                        ' its values still appear in the rows below.
                        If SharedState.KenkokuSetugo1(i, 0) = 0 Then GoTo lod000
                        ' The label source is the custom-name menu first, then the default menu,
                        ' then XAxisLabel: 0 gives the ist prefix plus the number, 3 gives the
                        ' bare number, and other values ask JikumeiHenko.
                        If My.Forms.maincad.任意軸名ToolStripMenuItem.Checked Then
                            ' A custom name equal to Messages.П() prints as blank.
                            If SharedState.KenkokuSetugo1(i, 20) = Messages.П() Then _currentText = "" Else _currentText = SharedState.KenkokuSetugo1(i, 20)
                        ElseIf My.Forms.maincad.デフォルトToolStripMenuItem.Checked Then
                            ' The menu state is read from the default instance of maincad, so the
                            ' label style follows that form's current menu. The custom-name item
                            ' wins whenever it is checked, even if the default item is checked
                            ' too. Entry number 3 prints as Messages.ist() followed by 3.
                            _currentText = Messages.ist() & SharedState.KenkokuSetugo1(i, 0)
                        Else
                            If SharedState.XAxisLabel = 0 Then
                                _currentText = Messages.ist() & SharedState.KenkokuSetugo1(i, 0)
                            ElseIf SharedState.XAxisLabel = 3 Then
                                ' Only the number is shown here, with no prefix, so labels in this
                                ' style are shorter than in the two prefixed styles.
                                _currentText = SharedState.KenkokuSetugo1(i, 0)
                            Else
                                ' X branches set AxisDirection 1 and Y branches set 2 before
                                ' JikumeiHenko runs. JikuNameHen is read only after the call.
                                SharedState.AxisDirection = 1
                                ' CInt rounds a fractional value half to even before storing it,
                                ' so 2.5 would become 2 and 3.5 would become 4.
                                SharedState.AxisNameNumber = CInt(SharedState.KenkokuSetugo1(i, 0))
                                ' The call is made once for each shown entry in this style. Its
                                ' result is taken from SharedState.JikuNameHen, not from a return
                                ' value, so that field must be read before the next entry
                                ' overwrites it.
                                SharedState.JikumeiHenko()
                                _currentText = SharedState.JikuNameHen
                            End If
                        End If

                        ' Str2 = 1 arms the marker check against KenkokuSetugo1 for this entry
                        ' only.
                        Str2 = 1
                    Else
                        ' An entry whose column 15 is not Messages.isr() is drawn nowhere in the
                        ' table, because every value row applies the same filter to the same
                        ' index.
                        GoTo lod000
                    End If
                ElseIf ((SharedState.AxisDisplay = 2 And SharedState.HariYWidth2 = 0) Or (SharedState.AxisDisplay = 3 And SharedState.NanameSinData(SharedState.NTori, 0) = 4)) _
                        And SharedState.YWidth2(0) = SharedState.YWidth2(1) Then
                    ' This is the Y counterpart: it uses the isu prefix, YAxisLabel and
                    ' AxisDirection 2.
                    Sps_Str = SharedState.KenkokuSetugo1(i, 15)
                    If Sps_Str = Messages.isr() Then
                        If SharedState.KenkokuSetugo1(i, 0) = 0 Then GoTo lod000
                        If My.Forms.maincad.任意軸名ToolStripMenuItem.Checked Then
                            ' The blanking rule matches the X branch: a custom name equal to
                            ' Messages.П() prints as nothing.
                            If SharedState.KenkokuSetugo1(i, 20) = Messages.П() Then _currentText = "" Else _currentText = SharedState.KenkokuSetugo1(i, 20)
                        ElseIf My.Forms.maincad.デフォルトToolStripMenuItem.Checked Then
                            ' Entry number 3 prints as Messages.isu() followed by 3.
                            _currentText = Messages.isu() & SharedState.KenkokuSetugo1(i, 0)
                        Else
                            If SharedState.YAxisLabel = 0 Then
                                _currentText = Messages.isu() & SharedState.KenkokuSetugo1(i, 0)
                            ElseIf SharedState.YAxisLabel = 3 Then
                                _currentText = SharedState.KenkokuSetugo1(i, 0)
                            Else
                                SharedState.AxisDirection = 2
                                SharedState.AxisNameNumber = CInt(SharedState.KenkokuSetugo1(i, 0))
                                ' This is the same call as in the X branch, but it runs with
                                ' AxisDirection 2.
                                SharedState.JikumeiHenko()
                                _currentText = SharedState.JikuNameHen
                            End If
                        End If
                        ' This arms the KenkokuSetugo1 marker check, as in the X branch.
                        Str2 = 1
                    Else
                        GoTo lod000
                    End If
                ElseIf SharedState.AxisDisplay = 1 Or (SharedState.AxisDisplay = 3 And SharedState.NanameSinData(SharedState.NTori, 0) = 3) Then

                    ' When the width test fails, labels come from KenkokuSetugo2, and Str2 = 2
                    ' sends the 0.8 marker check to that array.
                    Sps_Str = SharedState.KenkokuSetugo2(i, 15)
                    If Sps_Str = Messages.isr() Then
                        ' KenkokuSetugo2 has the same column 0 filter, so an entry with a zero
                        ' number gets no heading here either.
                        If SharedState.KenkokuSetugo2(i, 0) = 0 Then GoTo lod000
                        If My.Forms.maincad.任意軸名ToolStripMenuItem.Checked Then
                            If SharedState.KenkokuSetugo2(i, 20) = Messages.П() Then _currentText = "" Else _currentText = SharedState.KenkokuSetugo2(i, 20)
                        ElseIf My.Forms.maincad.デフォルトToolStripMenuItem.Checked Then
                            _currentText = Messages.ist() & SharedState.KenkokuSetugo2(i, 0)
                        Else
                            If SharedState.XAxisLabel = 0 Then
                                _currentText = Messages.ist() & SharedState.KenkokuSetugo2(i, 0)
                            ElseIf SharedState.XAxisLabel = 3 Then
                                _currentText = SharedState.KenkokuSetugo2(i, 0)
                            Else
                                SharedState.AxisDirection = 1
                                SharedState.AxisNameNumber = CInt(SharedState.KenkokuSetugo2(i, 0))
                                SharedState.JikumeiHenko()
                                _currentText = SharedState.JikuNameHen
                            End If
                        End If

                        Str2 = 2
                    Else
                        GoTo lod000
                    End If
                ElseIf SharedState.AxisDisplay = 2 Or (SharedState.AxisDisplay = 3 And SharedState.NanameSinData(SharedState.NTori, 0) = 4) Then
                    ' This is the Y counterpart of the KenkokuSetugo2 branch. It uses the isu
                    ' prefix, YAxisLabel, AxisDirection 2 and Str2 = 2.
                    Sps_Str = SharedState.KenkokuSetugo2(i, 15)
                    If Sps_Str = Messages.isr() Then
                        If SharedState.KenkokuSetugo2(i, 0) = 0 Then GoTo lod000
                        If My.Forms.maincad.任意軸名ToolStripMenuItem.Checked Then
                            If SharedState.KenkokuSetugo2(i, 20) = Messages.П() Then _currentText = "" Else _currentText = SharedState.KenkokuSetugo2(i, 20)
                        ElseIf My.Forms.maincad.デフォルトToolStripMenuItem.Checked Then
                            _currentText = Messages.isu() & SharedState.KenkokuSetugo2(i, 0)
                        Else
                            If SharedState.YAxisLabel = 0 Then
                                _currentText = Messages.isu() & SharedState.KenkokuSetugo2(i, 0)
                            ElseIf SharedState.YAxisLabel = 3 Then
                                _currentText = SharedState.KenkokuSetugo2(i, 0)
                            Else
                                SharedState.AxisDirection = 2
                                SharedState.AxisNameNumber = CInt(SharedState.KenkokuSetugo2(i, 0))
                                SharedState.JikumeiHenko()
                                _currentText = SharedState.JikuNameHen
                            End If
                        End If
                        Str2 = 2
                    Else
                        ' As in the other three branches, a failed column 15 test leaves the cell
                        ' empty in every row.
                        GoTo lod000
                    End If
                End If
                ' This centres the heading in cell k = i - _orientation. Cell k runs from 25 × ds
                ' + (k - 1) × 15 × ds to 25 × ds + k × 15 × ds, and the formula gives its midpoint
                ' minus half the text width. With ds = 1 and k = 1 the cell is 25..40, so the
                ' centre is 32.5.
                rectSize = aa.MeasureString(_currentText, drawFont, 3000, strFormat)
                If _cachedFeedSetting = 1 Then
                    ' In the half layout every term is halved. For ds = 1 and k = 1 this is PLeft
                    ' + 12.5 + 7.5 − (w + 7.5) / 2 = PLeft + 16.25 − w / 2, which centres the text
                    ' at 16.25, the midpoint of the cell from 12.5 to 20.
                    X = SharedState.PLeft + ((25 * _detailState) / 2) + (((i - _orientation) * 15 * _detailState) / 2) - ((rectSize.Width + ((15 * _detailState) / 2)) / 2)
                Else
                    ' With ds = 175 / 325 and k = 1, the cell runs from about 13.46 to 21.54 and
                    ' the text is centred at 17.5.
                    X = SharedState.PLeft + (25 * _detailState) + ((i - _orientation) * 15 * _detailState) - ((rectSize.Width + ((15 * _detailState))) / 2)
                End If
                ' Headings are centred vertically on the row line, the same way as the row labels.
                Y = _currentY - (rectSize.Height / 2)
                aa.DrawString(_currentText, drawFont, drawBrush, X, Y)
                ' Str2 still holds the value set by the branch that just ran, so this check reads
                ' the same array that supplied the heading.
                If Str2 = 1 Then
                    ' An entry whose column 8 equals exactly 0.8 gets the ivq marker, centred in
                    ' the same cell 6 units above the heading (3 in the half layout). The test is
                    ' an exact comparison with 0.8.
                    If SharedState.KenkokuSetugo1(i, 8) = 0.8 Then
                        _currentText = Messages.ivq()
                        rectSize = aa.MeasureString(_currentText, drawFont, 3000, strFormat)
                        If _cachedFeedSetting = 1 Then
                            X = SharedState.PLeft + ((25 * _detailState) / 2) + (((i - _orientation) * 15 * _detailState) / 2) - ((rectSize.Width + ((15 * _detailState) / 2)) / 2)
                            ' In the half layout the marker rises 3 units, which is 1.2 row
                            ' pitches, the same fraction as the full layout's 6 over its 5-unit
                            ' pitch. Its centre is at _startY − 1.5, which is 0.5 below the title
                            ' centre at _startY − 2.
                            Y = _currentY - 3.0 - (rectSize.Height / 2)
                        Else
                            X = SharedState.PLeft + (25 * _detailState) + ((i - _orientation) * 15 * _detailState) - ((rectSize.Width + ((15 * _detailState))) / 2)
                            ' The heading row is centred at _startY + 2.5, so the marker centre is
                            ' at _startY − 3.5. That is above the top rule and 0.5 below the title
                            ' centre at _startY − 4.
                            Y = _currentY - 6 - (rectSize.Height / 2)
                        End If
                        aa.DrawString(_currentText, drawFont, drawBrush, X, Y)
                    End If
                ElseIf Str2 = 2 Then
                    ' The same exact-0.8 marker rule is applied to column 8 of KenkokuSetugo2.
                    If SharedState.KenkokuSetugo2(i, 8) = 0.8 Then
                        _currentText = Messages.ivq()
                        rectSize = aa.MeasureString(_currentText, drawFont, 3000, strFormat)
                        If _cachedFeedSetting = 1 Then
                            X = SharedState.PLeft + ((25 * _detailState) / 2) + (((i - _orientation) * 15 * _detailState) / 2) - ((rectSize.Width + ((15 * _detailState) / 2)) / 2)
                            Y = _currentY - 3.0 - (rectSize.Height / 2)
                        Else
                            X = SharedState.PLeft + (25 * _detailState) + ((i - _orientation) * 15 * _detailState) - ((rectSize.Width + ((15 * _detailState))) / 2)
                            Y = _currentY - 6 - (rectSize.Height / 2)
                        End If
                        aa.DrawString(_currentText, drawFont, drawBrush, X, Y)
                    End If
                End If
' Every skip in the heading loop lands here, so the loop moves on to the next i without drawing
' anything for the skipped entry.
lod000:
            Next i
        End If

        ' Closes the heading row. Every later row repeats the same pattern: step down, draw the
        ' rule, step down, draw the label, then draw one value per shown entry.
        If _cachedFeedSetting = 1 And SharedState.KenkokuSetugoCount > 10 Then
            ' In the half layout, 1 before the rule plus 1.5 after it gives the 2.5 row pitch.
            _currentY = _currentY + 1
            pt(1) = SharedState.PLeft
            pt(2) = _currentY
            pt(3) = SharedState.PLeft + 175
            pt(4) = _currentY
            aa.DrawLine(myPen, pt(1), pt(2), pt(3), pt(4))
        ElseIf _cachedFeedSetting = 1 And SharedState.KenkokuSetugoCount <= 10 Then
            _currentY = _currentY + 1
            pt(1) = SharedState.PLeft
            pt(2) = _currentY
            pt(3) = SharedState.PLeft + 87.5
            pt(4) = _currentY
            aa.DrawLine(myPen, pt(1), pt(2), pt(3), pt(4))
        Else
            ' In the full layout, 2.5 before the rule plus 2.5 after it gives the 5-unit row
            ' pitch.
            _currentY = _currentY + 2.5
            pt(1) = SharedState.PLeft
            pt(2) = _currentY
            pt(3) = SharedState.PLeft + 175
            pt(4) = _currentY
            aa.DrawLine(myPen, pt(1), pt(2), pt(3), pt(4))
        End If
        If _cachedFeedSetting = 1 Then
            _currentY = _currentY + 1.5
        Else
            _currentY = _currentY + 2.5
        End If

        ' Unlike the title test, this label test has no AxisDisplay = 3 case. Diagonal axes
        ' therefore get Messages.iwg() here even when the values come from KenkokuSetugo1.
        If SharedState.AxisDisplay = 1 And SharedState.XWidth2(0) = SharedState.XWidth2(1) And SharedState.HariXWidth2 = 0 Then
            _currentText = Messages.ivr()
        ElseIf SharedState.AxisDisplay = 2 And SharedState.YWidth2(0) = SharedState.YWidth2(1) And SharedState.HariYWidth2 = 0 Then
            _currentText = Messages.ivr()
        Else
            _currentText = Messages.iwg()
        End If
        rectSize = aa.MeasureString(_currentText, drawFont, 3000, strFormat)
        If _cachedFeedSetting = 1 Then
            X = SharedState.PLeft + ((3 * _detailState) / 2)
        Else
            X = SharedState.PLeft + (3 * _detailState)
        End If
        Y = _currentY - (rectSize.Height / 2)
        aa.DrawString(_currentText, drawFont, drawBrush, X, Y)

        ' Column 6 of each shown entry fills this row.
        If SharedState.KenkokuSetugoCount <> 0 Then
            For i = (1 + _orientation) To SharedState.KenkokuSetugoCount
                ' This uses the same array choice as the headings, written as four separate tests.
                If SharedState.AxisDisplay = 1 And SharedState.XWidth2(0) = SharedState.XWidth2(1) And SharedState.HariXWidth2 = 0 Then
                    Sps_Str = SharedState.KenkokuSetugo1(i, 15)
                    If Sps_Str = Messages.isr() Then
                        ' Column 6 is formatted with the pattern from Messages.ieo(). Every
                        ' numeric row uses this pattern except the column 12 row.
                        _currentText = Format(SharedState.KenkokuSetugo1(i, 6), Messages.ieo())
                    Else
                        GoTo Next_Shori00
                    End If
                ElseIf SharedState.AxisDisplay = 2 And SharedState.YWidth2(0) = SharedState.YWidth2(1) And SharedState.HariYWidth2 = 0 Then
                    Sps_Str = SharedState.KenkokuSetugo1(i, 15)
                    If Sps_Str = Messages.isr() Then
                        _currentText = Format(SharedState.KenkokuSetugo1(i, 6), Messages.ieo())
                    Else
                        GoTo Next_Shori00
                    End If
                ElseIf (SharedState.AxisDisplay = 3 And SharedState.NanameSinData(SharedState.NTori, 0) = 3) And SharedState.XWidth2(0) = SharedState.XWidth2(1) Then
                    Sps_Str = SharedState.KenkokuSetugo1(i, 15)
                    If Sps_Str = Messages.isr() Then
                        _currentText = Format(SharedState.KenkokuSetugo1(i, 6), Messages.ieo())
                    Else
                        GoTo Next_Shori00
                    End If
                ElseIf (SharedState.AxisDisplay = 3 And SharedState.NanameSinData(SharedState.NTori, 0) = 4) And SharedState.YWidth2(0) = SharedState.YWidth2(1) Then
                    Sps_Str = SharedState.KenkokuSetugo1(i, 15)
                    If Sps_Str = Messages.isr() Then
                        _currentText = Format(SharedState.KenkokuSetugo1(i, 6), Messages.ieo())
                    Else
                        GoTo Next_Shori00
                    End If
                Else
                    ' Every case that the four tests above miss reads KenkokuSetugo2, including
                    ' AxisDisplay values outside 1 to 3.
                    Sps_Str = SharedState.KenkokuSetugo2(i, 15)
                    If Sps_Str = Messages.isr() Then
                        _currentText = Format(SharedState.KenkokuSetugo2(i, 6), Messages.ieo())
                    Else
                        GoTo Next_Shori00
                    End If
                End If
                ' Values are left-padded to 10 characters before they are measured.
                _currentText = Space(10 - Len(_currentText)) & _currentText
                ' A 4-character value gets 6 leading spaces, for example, so every value is
                ' measured as a 10-character string before it is right-aligned.
                rectSize = aa.MeasureString(_currentText, drawFont, 3000, strFormat)
                ' Values are right-aligned: the right edge lands at 22 × ds + k × 15 × ds, which
                ' is 3 × ds inside the divider of cell k. With ds = 1 and k = 1 the text ends at
                ' 37 and the divider is at 40.
                If _cachedFeedSetting = 1 Then
                    ' In the half layout with ds = 1 and k = 1, the right edge is at 11 + 7.5 =
                    ' 18.5, which is 1.5 inside the divider at 20.
                    X = SharedState.PLeft + ((22 * _detailState) / 2) + (((i - _orientation) * 15 * _detailState) / 2) - rectSize.Width
                    Y = _currentY - (rectSize.Height / 2)
                Else
                    X = SharedState.PLeft + (22 * _detailState) + ((i - _orientation) * 15 * _detailState) - rectSize.Width
                    Y = _currentY - (rectSize.Height / 2)
                End If
                aa.DrawString(_currentText, drawFont, drawBrush, X, Y)
' Hidden entries land here, so their cells in this row stay empty.
Next_Shori00:
            Next i
        End If

        If _cachedFeedSetting = 1 And SharedState.KenkokuSetugoCount > 10 Then
            _currentY = _currentY + 1
            pt(1) = SharedState.PLeft
            pt(2) = _currentY
            pt(3) = SharedState.PLeft + 175
            pt(4) = _currentY
            aa.DrawLine(myPen, pt(1), pt(2), pt(3), pt(4))
        ElseIf _cachedFeedSetting = 1 And SharedState.KenkokuSetugoCount <= 10 Then
            _currentY = _currentY + 1
            pt(1) = SharedState.PLeft
            pt(2) = _currentY
            pt(3) = SharedState.PLeft + 87.5
            pt(4) = _currentY
            aa.DrawLine(myPen, pt(1), pt(2), pt(3), pt(4))
        Else
            _currentY = _currentY + 2.5
            pt(1) = SharedState.PLeft
            pt(2) = _currentY
            pt(3) = SharedState.PLeft + 175
            pt(4) = _currentY
            aa.DrawLine(myPen, pt(1), pt(2), pt(3), pt(4))
        End If
        If _cachedFeedSetting = 1 Then
            _currentY = _currentY + 1.5
        Else
            _currentY = _currentY + 2.5
        End If
        ' This label is the same whichever array supplies the values.
        _currentText = Messages.ivs()
        rectSize = aa.MeasureString(_currentText, drawFont, 3000, strFormat)
        If _cachedFeedSetting = 1 Then
            X = SharedState.PLeft + ((3 * _detailState) / 2)
        Else
            X = SharedState.PLeft + (3 * _detailState)
        End If
        Y = _currentY - (rectSize.Height / 2)
        aa.DrawString(_currentText, drawFont, drawBrush, X, Y)
        ' Column 7 fills this row, with the same array choice and the same column 15 filter as the
        ' column 6 row.
        If SharedState.KenkokuSetugoCount <> 0 Then
            For i = (1 + _orientation) To SharedState.KenkokuSetugoCount
                If SharedState.AxisDisplay = 1 And SharedState.XWidth2(0) = SharedState.XWidth2(1) And SharedState.HariXWidth2 = 0 Then
                    Sps_Str = SharedState.KenkokuSetugo1(i, 15)
                    If Sps_Str = Messages.isr() Then
                        _currentText = Format(SharedState.KenkokuSetugo1(i, 7), Messages.ieo())
                    Else
                        GoTo Next_Shori01
                    End If
                ElseIf SharedState.AxisDisplay = 2 And SharedState.YWidth2(0) = SharedState.YWidth2(1) And SharedState.HariYWidth2 = 0 Then
                    Sps_Str = SharedState.KenkokuSetugo1(i, 15)
                    If Sps_Str = Messages.isr() Then
                        _currentText = Format(SharedState.KenkokuSetugo1(i, 7), Messages.ieo())
                    Else
                        GoTo Next_Shori01
                    End If
                ElseIf (SharedState.AxisDisplay = 3 And SharedState.NanameSinData(SharedState.NTori, 0) = 3) And SharedState.XWidth2(0) = SharedState.XWidth2(1) Then
                    Sps_Str = SharedState.KenkokuSetugo1(i, 15)
                    If Sps_Str = Messages.isr() Then
                        _currentText = Format(SharedState.KenkokuSetugo1(i, 7), Messages.ieo())
                    Else
                        GoTo Next_Shori01
                    End If
                ElseIf (SharedState.AxisDisplay = 3 And SharedState.NanameSinData(SharedState.NTori, 0) = 4) And SharedState.YWidth2(0) = SharedState.YWidth2(1) Then
                    Sps_Str = SharedState.KenkokuSetugo1(i, 15)
                    If Sps_Str = Messages.isr() Then
                        _currentText = Format(SharedState.KenkokuSetugo1(i, 7), Messages.ieo())
                    Else
                        GoTo Next_Shori01
                    End If
                Else
                    Sps_Str = SharedState.KenkokuSetugo2(i, 15)
                    If Sps_Str = Messages.isr() Then
                        _currentText = Format(SharedState.KenkokuSetugo2(i, 7), Messages.ieo())
                    Else
                        GoTo Next_Shori01
                    End If
                End If
                ' Formatted text must be at most 10 characters long. A longer string makes the
                ' count negative, and Space raises an ArgumentException for a negative count.
                _currentText = Space(10 - Len(_currentText)) & _currentText
                rectSize = aa.MeasureString(_currentText, drawFont, 3000, strFormat)
                If _cachedFeedSetting = 1 Then
                    X = SharedState.PLeft + ((22 * _detailState) / 2) + (((i - _orientation) * 15 * _detailState) / 2) - rectSize.Width
                    Y = _currentY - (rectSize.Height / 2)
                Else
                    X = SharedState.PLeft + (22 * _detailState) + ((i - _orientation) * 15 * _detailState) - rectSize.Width
                    Y = _currentY - (rectSize.Height / 2)
                End If
                aa.DrawString(_currentText, drawFont, drawBrush, X, Y)
Next_Shori01:
            Next i
        End If

        If _cachedFeedSetting = 1 And SharedState.KenkokuSetugoCount > 10 Then
            _currentY = _currentY + 1
            pt(1) = SharedState.PLeft
            pt(2) = _currentY
            pt(3) = SharedState.PLeft + 175
            pt(4) = _currentY
            aa.DrawLine(myPen, pt(1), pt(2), pt(3), pt(4))
        ElseIf _cachedFeedSetting = 1 And SharedState.KenkokuSetugoCount <= 10 Then
            _currentY = _currentY + 1
            pt(1) = SharedState.PLeft
            pt(2) = _currentY
            pt(3) = SharedState.PLeft + 87.5
            pt(4) = _currentY
            aa.DrawLine(myPen, pt(1), pt(2), pt(3), pt(4))
        Else
            _currentY = _currentY + 2.5
            pt(1) = SharedState.PLeft
            pt(2) = _currentY
            pt(3) = SharedState.PLeft + 175
            pt(4) = _currentY
            aa.DrawLine(myPen, pt(1), pt(2), pt(3), pt(4))
        End If
        If _cachedFeedSetting = 1 Then
            _currentY = _currentY + 1.5
        Else
            _currentY = _currentY + 2.5
        End If

        ' The label is chosen by the same two-way test as the column 6 row: ivt for the
        ' KenkokuSetugo1 cases with AxisDisplay 1 or 2, and iwh otherwise.
        If SharedState.AxisDisplay = 1 And SharedState.XWidth2(0) = SharedState.XWidth2(1) And SharedState.HariXWidth2 = 0 Then
            _currentText = Messages.ivt()
        ElseIf SharedState.AxisDisplay = 2 And SharedState.YWidth2(0) = SharedState.YWidth2(1) And SharedState.HariYWidth2 = 0 Then
            _currentText = Messages.ivt()
        Else
            _currentText = Messages.iwh()
        End If
        rectSize = aa.MeasureString(_currentText, drawFont, 3000, strFormat)
        If _cachedFeedSetting = 1 Then
            X = SharedState.PLeft + ((3 * _detailState) / 2)
        Else
            X = SharedState.PLeft + (3 * _detailState)
        End If
        Y = _currentY - (rectSize.Height / 2)
        aa.DrawString(_currentText, drawFont, drawBrush, X, Y)
        ' Column 8 fills this row.
        If SharedState.KenkokuSetugoCount <> 0 Then
            For i = (1 + _orientation) To SharedState.KenkokuSetugoCount
                If SharedState.AxisDisplay = 1 And SharedState.XWidth2(0) = SharedState.XWidth2(1) And SharedState.HariXWidth2 = 0 Then
                    Sps_Str = SharedState.KenkokuSetugo1(i, 15)
                    If Sps_Str = Messages.isr() Then
                        ' Column 8 is the value whose exact 0.8 put the Messages.ivq() marker
                        ' above the heading, so the marked entries can be read off in this row.
                        _currentText = Format(SharedState.KenkokuSetugo1(i, 8), Messages.ieo())
                    Else
                        GoTo Next_Shori02
                    End If
                ElseIf SharedState.AxisDisplay = 2 And SharedState.YWidth2(0) = SharedState.YWidth2(1) And SharedState.HariYWidth2 = 0 Then
                    Sps_Str = SharedState.KenkokuSetugo1(i, 15)
                    If Sps_Str = Messages.isr() Then
                        _currentText = Format(SharedState.KenkokuSetugo1(i, 8), Messages.ieo())
                    Else
                        GoTo Next_Shori02
                    End If
                ElseIf (SharedState.AxisDisplay = 3 And SharedState.NanameSinData(SharedState.NTori, 0) = 3) And SharedState.XWidth2(0) = SharedState.XWidth2(1) Then
                    Sps_Str = SharedState.KenkokuSetugo1(i, 15)
                    If Sps_Str = Messages.isr() Then
                        _currentText = Format(SharedState.KenkokuSetugo1(i, 8), Messages.ieo())
                    Else
                        GoTo Next_Shori02
                    End If
                ElseIf (SharedState.AxisDisplay = 3 And SharedState.NanameSinData(SharedState.NTori, 0) = 4) And SharedState.YWidth2(0) = SharedState.YWidth2(1) Then
                    Sps_Str = SharedState.KenkokuSetugo1(i, 15)
                    If Sps_Str = Messages.isr() Then
                        _currentText = Format(SharedState.KenkokuSetugo1(i, 8), Messages.ieo())
                    Else
                        GoTo Next_Shori02
                    End If
                Else
                    Sps_Str = SharedState.KenkokuSetugo2(i, 15)
                    If Sps_Str = Messages.isr() Then
                        _currentText = Format(SharedState.KenkokuSetugo2(i, 8), Messages.ieo())
                    Else
                        GoTo Next_Shori02
                    End If
                End If
                _currentText = Space(10 - Len(_currentText)) & _currentText
                rectSize = aa.MeasureString(_currentText, drawFont, 3000, strFormat)
                If _cachedFeedSetting = 1 Then
                    X = SharedState.PLeft + ((22 * _detailState) / 2) + (((i - _orientation) * 15 * _detailState) / 2) - rectSize.Width
                    Y = _currentY - (rectSize.Height / 2)
                Else
                    X = SharedState.PLeft + (22 * _detailState) + ((i - _orientation) * 15 * _detailState) - rectSize.Width
                    Y = _currentY - (rectSize.Height / 2)
                End If
                aa.DrawString(_currentText, drawFont, drawBrush, X, Y)
Next_Shori02:
            Next i
        End If

        If _cachedFeedSetting = 1 And SharedState.KenkokuSetugoCount > 10 Then
            _currentY = _currentY + 1
            pt(1) = SharedState.PLeft
            pt(2) = _currentY
            pt(3) = SharedState.PLeft + 175
            pt(4) = _currentY
            aa.DrawLine(myPen, pt(1), pt(2), pt(3), pt(4))
        ElseIf _cachedFeedSetting = 1 And SharedState.KenkokuSetugoCount <= 10 Then
            _currentY = _currentY + 1
            pt(1) = SharedState.PLeft
            pt(2) = _currentY
            pt(3) = SharedState.PLeft + 87.5
            pt(4) = _currentY
            aa.DrawLine(myPen, pt(1), pt(2), pt(3), pt(4))
        Else
            _currentY = _currentY + 2.5
            pt(1) = SharedState.PLeft
            pt(2) = _currentY
            pt(3) = SharedState.PLeft + 175
            pt(4) = _currentY
            aa.DrawLine(myPen, pt(1), pt(2), pt(3), pt(4))
        End If

        If _cachedFeedSetting = 1 Then
            _currentY = _currentY + 1.5
        Else
            _currentY = _currentY + 2.5
        End If

        ' The label is ivu or iwi, chosen by the same test as the rows above.
        If SharedState.AxisDisplay = 1 And SharedState.XWidth2(0) = SharedState.XWidth2(1) And SharedState.HariXWidth2 = 0 Then
            _currentText = Messages.ivu()
        ElseIf SharedState.AxisDisplay = 2 And SharedState.YWidth2(0) = SharedState.YWidth2(1) And SharedState.HariYWidth2 = 0 Then
            _currentText = Messages.ivu()
        Else
            _currentText = Messages.iwi()
        End If
        rectSize = aa.MeasureString(_currentText, drawFont, 3000, strFormat)
        If _cachedFeedSetting = 1 Then
            X = SharedState.PLeft + ((3 * _detailState) / 2)
        Else
            X = SharedState.PLeft + (3 * _detailState)
        End If
        Y = _currentY - (rectSize.Height / 2)
        aa.DrawString(_currentText, drawFont, drawBrush, X, Y)
        ' Column 9 fills this row.
        If SharedState.KenkokuSetugoCount <> 0 Then
            For i = (1 + _orientation) To SharedState.KenkokuSetugoCount
                If SharedState.AxisDisplay = 1 And SharedState.XWidth2(0) = SharedState.XWidth2(1) And SharedState.HariXWidth2 = 0 Then
                    Sps_Str = SharedState.KenkokuSetugo1(i, 15)
                    If Sps_Str = Messages.isr() Then
                        _currentText = Format(SharedState.KenkokuSetugo1(i, 9), Messages.ieo())
                    Else
                        GoTo Next_Shori03
                    End If
                ElseIf SharedState.AxisDisplay = 2 And SharedState.YWidth2(0) = SharedState.YWidth2(1) And SharedState.HariYWidth2 = 0 Then
                    Sps_Str = SharedState.KenkokuSetugo1(i, 15)
                    If Sps_Str = Messages.isr() Then
                        _currentText = Format(SharedState.KenkokuSetugo1(i, 9), Messages.ieo())
                    Else
                        GoTo Next_Shori03
                    End If
                ElseIf (SharedState.AxisDisplay = 3 And SharedState.NanameSinData(SharedState.NTori, 0) = 3) And SharedState.XWidth2(0) = SharedState.XWidth2(1) Then
                    Sps_Str = SharedState.KenkokuSetugo1(i, 15)
                    If Sps_Str = Messages.isr() Then
                        _currentText = Format(SharedState.KenkokuSetugo1(i, 9), Messages.ieo())
                    Else
                        GoTo Next_Shori03
                    End If
                ElseIf (SharedState.AxisDisplay = 3 And SharedState.NanameSinData(SharedState.NTori, 0) = 4) And SharedState.YWidth2(0) = SharedState.YWidth2(1) Then
                    Sps_Str = SharedState.KenkokuSetugo1(i, 15)
                    If Sps_Str = Messages.isr() Then
                        _currentText = Format(SharedState.KenkokuSetugo1(i, 9), Messages.ieo())
                    Else
                        GoTo Next_Shori03
                    End If
                Else
                    Sps_Str = SharedState.KenkokuSetugo2(i, 15)
                    If Sps_Str = Messages.isr() Then
                        _currentText = Format(SharedState.KenkokuSetugo2(i, 9), Messages.ieo())
                    Else
                        GoTo Next_Shori03
                    End If
                End If
                _currentText = Space(10 - Len(_currentText)) & _currentText
                rectSize = aa.MeasureString(_currentText, drawFont, 3000, strFormat)
                If _cachedFeedSetting = 1 Then
                    X = SharedState.PLeft + ((22 * _detailState) / 2) + (((i - _orientation) * 15 * _detailState) / 2) - rectSize.Width
                    Y = _currentY - (rectSize.Height / 2)
                Else
                    X = SharedState.PLeft + (22 * _detailState) + ((i - _orientation) * 15 * _detailState) - rectSize.Width
                    Y = _currentY - (rectSize.Height / 2)
                End If
                aa.DrawString(_currentText, drawFont, drawBrush, X, Y)
Next_Shori03:
            Next i
        End If

        If _cachedFeedSetting = 1 And SharedState.KenkokuSetugoCount > 10 Then
            _currentY = _currentY + 1
            pt(1) = SharedState.PLeft
            pt(2) = _currentY
            pt(3) = SharedState.PLeft + 175
            pt(4) = _currentY
            aa.DrawLine(myPen, pt(1), pt(2), pt(3), pt(4))
        ElseIf _cachedFeedSetting = 1 And SharedState.KenkokuSetugoCount <= 10 Then
            _currentY = _currentY + 1
            pt(1) = SharedState.PLeft
            pt(2) = _currentY
            pt(3) = SharedState.PLeft + 87.5
            pt(4) = _currentY
            aa.DrawLine(myPen, pt(1), pt(2), pt(3), pt(4))
        Else
            _currentY = _currentY + 2.5
            pt(1) = SharedState.PLeft
            pt(2) = _currentY
            pt(3) = SharedState.PLeft + 175
            pt(4) = _currentY
            aa.DrawLine(myPen, pt(1), pt(2), pt(3), pt(4))
        End If
        If _cachedFeedSetting = 1 Then
            _currentY = _currentY + 1.5
        Else
            _currentY = _currentY + 2.5
        End If

        ' The label is ivv or iwj, chosen by the same test. Column 10 fills this row, and column
        ' 32 of each entry decides its prefix.
        If SharedState.AxisDisplay = 1 And SharedState.XWidth2(0) = SharedState.XWidth2(1) And SharedState.HariXWidth2 = 0 Then
            _currentText = Messages.ivv()
        ElseIf SharedState.AxisDisplay = 2 And SharedState.YWidth2(0) = SharedState.YWidth2(1) And SharedState.HariYWidth2 = 0 Then
            _currentText = Messages.ivv()
        Else
            _currentText = Messages.iwj()
        End If
        rectSize = aa.MeasureString(_currentText, drawFont, 3000, strFormat)
        If _cachedFeedSetting = 1 Then
            X = SharedState.PLeft + ((3 * _detailState) / 2)
        Else
            X = SharedState.PLeft + (3 * _detailState)
        End If
        Y = _currentY - (rectSize.Height / 2)
        aa.DrawString(_currentText, drawFont, drawBrush, X, Y)
        If SharedState.KenkokuSetugoCount <> 0 Then
            ' t is cleared per table and becomes 1 if any shown entry has column 32 = 2. It then
            ' picks the ending of the closing note, so a single such entry changes the note for
            ' the whole table.
            t = 0
            For i = (1 + _orientation) To SharedState.KenkokuSetugoCount
                If SharedState.AxisDisplay = 1 And SharedState.XWidth2(0) = SharedState.XWidth2(1) And SharedState.HariXWidth2 = 0 Then
                    Sps_Str = SharedState.KenkokuSetugo1(i, 15)
                    If Sps_Str = Messages.isr() Then
                        ' Column 32 chooses the prefix: 1 adds imu, 2 adds ivw, and any other
                        ' value shows the number alone.
                        If SharedState.KenkokuSetugo1(i, 32) = 1 Then
                            ' With column 32 = 1 the text is Messages.imu() followed by the
                            ' formatted value. The whole string, prefix included, still has to fit
                            ' the 10-character padding.
                            _currentText = Messages.imu() & Format(SharedState.KenkokuSetugo1(i, 10), Messages.ieo())
                        ElseIf SharedState.KenkokuSetugo1(i, 32) = 2 Then
                            t = 1 '縦方向
                            ' The ivw prefix marks exactly the entries that set t, so the closing
                            ' note's ending agrees with what this row shows.
                            _currentText = Messages.ivw() & Format(SharedState.KenkokuSetugo1(i, 10), Messages.ieo())
                        Else
                            ' Any other value in column 32, including 0, shows the bare formatted
                            ' value.
                            _currentText = Format(SharedState.KenkokuSetugo1(i, 10), Messages.ieo())
                        End If
                    Else
                        GoTo Next_Shori04
                    End If
                ElseIf SharedState.AxisDisplay = 2 And SharedState.YWidth2(0) = SharedState.YWidth2(1) And SharedState.HariYWidth2 = 0 Then
                    Sps_Str = SharedState.KenkokuSetugo1(i, 15)
                    If Sps_Str = Messages.isr() Then
                        If SharedState.KenkokuSetugo1(i, 32) = 1 Then
                            _currentText = Messages.imu() & Format(SharedState.KenkokuSetugo1(i, 10), Messages.ieo())
                        ElseIf SharedState.KenkokuSetugo1(i, 32) = 2 Then
                            t = 1 '縦方向
                            _currentText = Messages.ivw() & Format(SharedState.KenkokuSetugo1(i, 10), Messages.ieo())
                        Else
                            _currentText = Format(SharedState.KenkokuSetugo1(i, 10), Messages.ieo())
                        End If
                    Else
                        GoTo Next_Shori04
                    End If
                ElseIf (SharedState.AxisDisplay = 3 And SharedState.NanameSinData(SharedState.NTori, 0) = 3) And SharedState.XWidth2(0) = SharedState.XWidth2(1) Then
                    Sps_Str = SharedState.KenkokuSetugo1(i, 15)
                    If Sps_Str = Messages.isr() Then
                        If SharedState.KenkokuSetugo1(i, 32) = 1 Then
                            _currentText = Messages.imu() & Format(SharedState.KenkokuSetugo1(i, 10), Messages.ieo())
                        ElseIf SharedState.KenkokuSetugo1(i, 32) = 2 Then
                            t = 1 '縦方向
                            _currentText = Messages.ivw() & Format(SharedState.KenkokuSetugo1(i, 10), Messages.ieo())
                        Else
                            _currentText = Format(SharedState.KenkokuSetugo1(i, 10), Messages.ieo())
                        End If
                    Else
                        GoTo Next_Shori04
                    End If
                ElseIf (SharedState.AxisDisplay = 3 And SharedState.NanameSinData(SharedState.NTori, 0) = 4) And SharedState.YWidth2(0) = SharedState.YWidth2(1) Then
                    Sps_Str = SharedState.KenkokuSetugo1(i, 15)
                    If Sps_Str = Messages.isr() Then
                        If SharedState.KenkokuSetugo1(i, 32) = 1 Then
                            _currentText = Messages.imu() & Format(SharedState.KenkokuSetugo1(i, 10), Messages.ieo())
                        ElseIf SharedState.KenkokuSetugo1(i, 32) = 2 Then
                            t = 1 '縦方向
                            _currentText = Messages.ivw() & Format(SharedState.KenkokuSetugo1(i, 10), Messages.ieo())
                        Else
                            _currentText = Format(SharedState.KenkokuSetugo1(i, 10), Messages.ieo())
                        End If
                    Else
                        GoTo Next_Shori04
                    End If
                Else
                    ' The KenkokuSetugo2 case sets t in the same way, so the closing note's ending
                    ' reflects whichever array this row read.
                    Sps_Str = SharedState.KenkokuSetugo2(i, 15)
                    If Sps_Str = Messages.isr() Then
                        If SharedState.KenkokuSetugo2(i, 32) = 1 Then
                            _currentText = Messages.imu() & Format(SharedState.KenkokuSetugo2(i, 10), Messages.ieo())
                        ElseIf SharedState.KenkokuSetugo2(i, 32) = 2 Then
                            t = 1 '縦方向
                            _currentText = Messages.ivw() & Format(SharedState.KenkokuSetugo2(i, 10), Messages.ieo())
                        Else
                            _currentText = Format(SharedState.KenkokuSetugo2(i, 10), Messages.ieo())
                        End If
                    Else
                        GoTo Next_Shori04
                    End If
                End If
                ' The prefix counts toward the 10 characters, so a prefixed value gets fewer
                ' leading spaces and its right edge stays at the same x.
                _currentText = Space(10 - Len(_currentText)) & _currentText
                rectSize = aa.MeasureString(_currentText, drawFont, 3000, strFormat)
                If _cachedFeedSetting = 1 Then
                    X = SharedState.PLeft + ((22 * _detailState) / 2) + (((i - _orientation) * 15 * _detailState) / 2) - rectSize.Width
                    Y = _currentY - (rectSize.Height / 2)
                Else
                    X = SharedState.PLeft + (22 * _detailState) + ((i - _orientation) * 15 * _detailState) - rectSize.Width
                    Y = _currentY - (rectSize.Height / 2)
                End If
                aa.DrawString(_currentText, drawFont, drawBrush, X, Y)
Next_Shori04:
            Next i
        End If

        ' TasetuTiku = 2 adds two rows: column 21 with the isd prefix, and column 22. Their
        ' half-layout steps are 1.25 + 1.25 instead of 1 + 1.5, which keeps the 2.5 row pitch.
        If SharedState.TasetuTiku = 2 Then
            If _cachedFeedSetting = 1 And SharedState.KenkokuSetugoCount > 10 Then
                ' In the half layout the step before the rule is 1.25.
                _currentY = _currentY + 1.25
                pt(1) = SharedState.PLeft
                pt(2) = _currentY
                pt(3) = SharedState.PLeft + 175
                pt(4) = _currentY
                aa.DrawLine(myPen, pt(1), pt(2), pt(3), pt(4))
            ElseIf _cachedFeedSetting = 1 And SharedState.KenkokuSetugoCount <= 10 Then
                _currentY = _currentY + 1.25
                pt(1) = SharedState.PLeft
                pt(2) = _currentY
                pt(3) = SharedState.PLeft + 87.5
                pt(4) = _currentY
                aa.DrawLine(myPen, pt(1), pt(2), pt(3), pt(4))
            Else
                ' The full layout keeps its 2.5 steps, so only the half layout changes its spacing
                ' in these two rows.
                _currentY = _currentY + 2.5
                pt(1) = SharedState.PLeft
                pt(2) = _currentY
                pt(3) = SharedState.PLeft + 175
                pt(4) = _currentY
                aa.DrawLine(myPen, pt(1), pt(2), pt(3), pt(4))
            End If
            If _cachedFeedSetting = 1 Then
                _currentY = _currentY + 1.25
            Else
                _currentY = _currentY + 2.5
            End If
            ' Messages.ivy() labels the column 21 row.
            _currentText = Messages.ivy()
            ' These two labels are measured against a 5000-unit layout width and drawn with the
            ' stock black brush.
            rectSize = aa.MeasureString(_currentText, drawFont, 5000, strFormat)
            If _cachedFeedSetting = 1 Then
                X = SharedState.PLeft + ((3 * _detailState) / 2)
            Else
                X = SharedState.PLeft + (3 * _detailState)
            End If
            Y = _currentY - (rectSize.Height / 2)
            ' Brushes.Black is a shared system brush. The text is drawn with it, but it is not
            ' among the objects disposed at the end.
            aa.DrawString(_currentText, drawFont, System.Drawing.Brushes.Black, X, Y)
            ' Column 21 fills this row, and each value is prefixed with Messages.isd(), which also
            ' counts toward the 10-character padding.
            If SharedState.KenkokuSetugoCount <> 0 Then
                For i = (1 + _orientation) To SharedState.KenkokuSetugoCount
                    If SharedState.AxisDisplay = 1 And SharedState.XWidth2(0) = SharedState.XWidth2(1) And SharedState.HariXWidth2 = 0 Then
                        Sps_Str = SharedState.KenkokuSetugo1(i, 15)
                        If Sps_Str = Messages.isr() Then
                            _currentText = Messages.isd() & Format(SharedState.KenkokuSetugo1(i, 21), Messages.ieo())
                        Else
                            GoTo Next_Shori05
                        End If
                    ElseIf SharedState.AxisDisplay = 2 And SharedState.YWidth2(0) = SharedState.YWidth2(1) And SharedState.HariYWidth2 = 0 Then
                        Sps_Str = SharedState.KenkokuSetugo1(i, 15)
                        If Sps_Str = Messages.isr() Then
                            _currentText = Messages.isd() & Format(SharedState.KenkokuSetugo1(i, 21), Messages.ieo())
                        Else
                            GoTo Next_Shori05
                        End If
                    ElseIf (SharedState.AxisDisplay = 3 And SharedState.NanameSinData(SharedState.NTori, 0) = 3) And SharedState.XWidth2(0) = SharedState.XWidth2(1) Then
                        Sps_Str = SharedState.KenkokuSetugo1(i, 15)
                        If Sps_Str = Messages.isr() Then
                            _currentText = Messages.isd() & Format(SharedState.KenkokuSetugo1(i, 21), Messages.ieo())
                        Else
                            GoTo Next_Shori05
                        End If
                    ElseIf (SharedState.AxisDisplay = 3 And SharedState.NanameSinData(SharedState.NTori, 0) = 4) And SharedState.YWidth2(0) = SharedState.YWidth2(1) Then
                        Sps_Str = SharedState.KenkokuSetugo1(i, 15)
                        If Sps_Str = Messages.isr() Then
                            _currentText = Messages.isd() & Format(SharedState.KenkokuSetugo1(i, 21), Messages.ieo())
                        Else
                            GoTo Next_Shori05
                        End If
                    Else
                        Sps_Str = SharedState.KenkokuSetugo2(i, 15)
                        If Sps_Str = Messages.isr() Then
                            _currentText = Messages.isd() & Format(SharedState.KenkokuSetugo2(i, 21), Messages.ieo())
                        Else
                            GoTo Next_Shori05
                        End If
                    End If
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    rectSize = aa.MeasureString(_currentText, drawFont, 3000, strFormat)
                    If _cachedFeedSetting = 1 Then
                        X = SharedState.PLeft + ((22 * _detailState) / 2) + (((i - _orientation) * 15 * _detailState) / 2) - rectSize.Width
                    Else
                        X = SharedState.PLeft + (22 * _detailState) + ((i - _orientation) * 15 * _detailState) - rectSize.Width
                    End If
                    ' Here Y is computed once, after the layout test. The result is the same as in
                    ' the rows above, since Y does not depend on the layout.
                    Y = _currentY - (rectSize.Height / 2)
                    aa.DrawString(_currentText, drawFont, drawBrush, X, Y)
Next_Shori05:
                Next i
            End If

            If _cachedFeedSetting = 1 And SharedState.KenkokuSetugoCount > 10 Then
                _currentY = _currentY + 1.25
                pt(1) = SharedState.PLeft
                pt(2) = _currentY
                pt(3) = SharedState.PLeft + 175
                pt(4) = _currentY
                aa.DrawLine(myPen, pt(1), pt(2), pt(3), pt(4))
            ElseIf _cachedFeedSetting = 1 And SharedState.KenkokuSetugoCount <= 10 Then
                _currentY = _currentY + 1.25
                pt(1) = SharedState.PLeft
                pt(2) = _currentY
                pt(3) = SharedState.PLeft + 87.5
                pt(4) = _currentY
                aa.DrawLine(myPen, pt(1), pt(2), pt(3), pt(4))
            Else
                _currentY = _currentY + 2.5
                pt(1) = SharedState.PLeft
                pt(2) = _currentY
                pt(3) = SharedState.PLeft + 175
                pt(4) = _currentY
                aa.DrawLine(myPen, pt(1), pt(2), pt(3), pt(4))
            End If
            If _cachedFeedSetting = 1 Then
                _currentY = _currentY + 1.25
            Else
                _currentY = _currentY + 2.5
            End If
            ' Messages.ivz() labels the column 22 row.
            _currentText = Messages.ivz()
            rectSize = aa.MeasureString(_currentText, drawFont, 5000, strFormat)
            If _cachedFeedSetting = 1 Then
                X = SharedState.PLeft + ((3 * _detailState) / 2)
            Else
                X = SharedState.PLeft + (3 * _detailState)
            End If
            Y = _currentY - (rectSize.Height / 2)
            aa.DrawString(_currentText, drawFont, System.Drawing.Brushes.Black, X, Y)
            ' Column 22 fills this row, with no prefix.
            If SharedState.KenkokuSetugoCount <> 0 Then
                For i = (1 + _orientation) To SharedState.KenkokuSetugoCount
                    If SharedState.AxisDisplay = 1 And SharedState.XWidth2(0) = SharedState.XWidth2(1) And SharedState.HariXWidth2 = 0 Then
                        Sps_Str = SharedState.KenkokuSetugo1(i, 15)
                        If Sps_Str = Messages.isr() Then
                            _currentText = Format(SharedState.KenkokuSetugo1(i, 22), Messages.ieo())
                        Else
                            GoTo Next_Shori06
                        End If
                    ElseIf SharedState.AxisDisplay = 2 And SharedState.YWidth2(0) = SharedState.YWidth2(1) And SharedState.HariYWidth2 = 0 Then
                        Sps_Str = SharedState.KenkokuSetugo1(i, 15)
                        If Sps_Str = Messages.isr() Then
                            _currentText = Format(SharedState.KenkokuSetugo1(i, 22), Messages.ieo())
                        Else
                            GoTo Next_Shori06
                        End If
                    ElseIf (SharedState.AxisDisplay = 3 And SharedState.NanameSinData(SharedState.NTori, 0) = 3) And SharedState.XWidth2(0) = SharedState.XWidth2(1) Then
                        Sps_Str = SharedState.KenkokuSetugo1(i, 15)
                        If Sps_Str = Messages.isr() Then
                            _currentText = Format(SharedState.KenkokuSetugo1(i, 22), Messages.ieo())
                        Else
                            GoTo Next_Shori06
                        End If
                    ElseIf (SharedState.AxisDisplay = 3 And SharedState.NanameSinData(SharedState.NTori, 0) = 4) And SharedState.YWidth2(0) = SharedState.YWidth2(1) Then
                        Sps_Str = SharedState.KenkokuSetugo1(i, 15)
                        If Sps_Str = Messages.isr() Then
                            _currentText = Format(SharedState.KenkokuSetugo1(i, 22), Messages.ieo())
                        Else
                            GoTo Next_Shori06
                        End If
                    Else
                        Sps_Str = SharedState.KenkokuSetugo2(i, 15)
                        If Sps_Str = Messages.isr() Then
                            _currentText = Format(SharedState.KenkokuSetugo2(i, 22), Messages.ieo())
                        Else
                            GoTo Next_Shori06
                        End If
                    End If
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    rectSize = aa.MeasureString(_currentText, drawFont, 3000, strFormat)
                    If _cachedFeedSetting = 1 Then
                        X = SharedState.PLeft + ((22 * _detailState) / 2) + (((i - _orientation) * 15 * _detailState) / 2) - rectSize.Width
                    Else
                        X = SharedState.PLeft + (22 * _detailState) + ((i - _orientation) * 15 * _detailState) - rectSize.Width
                    End If
                    Y = _currentY - (rectSize.Height / 2)
                    aa.DrawString(_currentText, drawFont, drawBrush, X, Y)
Next_Shori06:
                Next i
            End If
        End If

        ' This rule closes the column 10 row, or the column 22 row when TasetuTiku = 2. The half
        ' layout returns to 1 before the rule and 1.5 after it.
        If _cachedFeedSetting = 1 And SharedState.KenkokuSetugoCount > 10 Then
            _currentY = _currentY + 1
            pt(1) = SharedState.PLeft
            pt(2) = _currentY
            pt(3) = SharedState.PLeft + 175
            pt(4) = _currentY
            aa.DrawLine(myPen, pt(1), pt(2), pt(3), pt(4))
        ElseIf _cachedFeedSetting = 1 And SharedState.KenkokuSetugoCount <= 10 Then
            _currentY = _currentY + 1
            pt(1) = SharedState.PLeft
            pt(2) = _currentY
            pt(3) = SharedState.PLeft + 87.5
            pt(4) = _currentY
            aa.DrawLine(myPen, pt(1), pt(2), pt(3), pt(4))
        Else
            _currentY = _currentY + 2.5
            pt(1) = SharedState.PLeft
            pt(2) = _currentY
            pt(3) = SharedState.PLeft + 175
            pt(4) = _currentY
            aa.DrawLine(myPen, pt(1), pt(2), pt(3), pt(4))
        End If
        If _cachedFeedSetting = 1 Then
            _currentY = _currentY + 1.5
        Else
            _currentY = _currentY + 2.5
        End If
        ' Messages.iwa() labels the column 12 row for both arrays.
        _currentText = Messages.iwa()
        rectSize = aa.MeasureString(_currentText, drawFont, 3000, strFormat)
        If _cachedFeedSetting = 1 Then
            X = SharedState.PLeft + ((3 * _detailState) / 2)
        Else
            X = SharedState.PLeft + (3 * _detailState)
        End If
        Y = _currentY - (rectSize.Height / 2)
        aa.DrawString(_currentText, drawFont, drawBrush, X, Y)
        If SharedState.KenkokuSetugoCount <> 0 Then
            For i = (1 + _orientation) To SharedState.KenkokuSetugoCount
                If SharedState.AxisDisplay = 1 And SharedState.XWidth2(0) = SharedState.XWidth2(1) And SharedState.HariXWidth2 = 0 Then
                    Sps_Str = SharedState.KenkokuSetugo1(i, 15)
                    If Sps_Str = Messages.isr() Then
                        ' With Check接合 off, every shown entry prints column 12. With it on, only
                        ' entries whose column 28 or 29 equals 1 print it; the rest get blank text
                        ' and nothing is drawn.
                        If Not Check接合.Checked Or (Check接合.Checked And (SharedState.KenkokuSetugo1(i, 28) = 1 Or SharedState.KenkokuSetugo1(i, 29) = 1)) Then
                            ' Column 12 uses the Messages.idb() pattern instead of ieo, and
                            ' Messages.imu() is appended as a suffix rather than a prefix. With
                            ' Check接合 on, columns 28 = 0 and 29 = 1 print the value, while 28 = 0
                            ' and 29 = 0 leave the cell blank.
                            _currentText = Format(SharedState.KenkokuSetugo1(i, 12), Messages.idb()) & Messages.imu()
                        Else
                            _currentText = ""
                        End If
                    Else
                        GoTo Next_Shori07
                    End If
                ElseIf SharedState.AxisDisplay = 2 And SharedState.YWidth2(0) = SharedState.YWidth2(1) And SharedState.HariYWidth2 = 0 Then
                    Sps_Str = SharedState.KenkokuSetugo1(i, 15)
                    If Sps_Str = Messages.isr() Then
                        If Not Check接合.Checked Or (Check接合.Checked And (SharedState.KenkokuSetugo1(i, 28) = 1 Or SharedState.KenkokuSetugo1(i, 29) = 1)) Then
                            _currentText = Format(SharedState.KenkokuSetugo1(i, 12), Messages.idb()) & Messages.imu()
                        Else
                            _currentText = ""
                        End If
                    Else
                        GoTo Next_Shori07
                    End If
                ElseIf (SharedState.AxisDisplay = 3 And SharedState.NanameSinData(SharedState.NTori, 0) = 3) And SharedState.XWidth2(0) = SharedState.XWidth2(1) Then
                    Sps_Str = SharedState.KenkokuSetugo1(i, 15)
                    If Sps_Str = Messages.isr() Then
                        If Not Check接合.Checked Or (Check接合.Checked And (SharedState.KenkokuSetugo1(i, 28) = 1 Or SharedState.KenkokuSetugo1(i, 29) = 1)) Then
                            _currentText = Format(SharedState.KenkokuSetugo1(i, 12), Messages.idb()) & Messages.imu()
                        Else
                            _currentText = ""
                        End If
                    Else
                        GoTo Next_Shori07
                    End If
                ElseIf (SharedState.AxisDisplay = 3 And SharedState.NanameSinData(SharedState.NTori, 0) = 4) And SharedState.YWidth2(0) = SharedState.YWidth2(1) Then
                    Sps_Str = SharedState.KenkokuSetugo1(i, 15)
                    If Sps_Str = Messages.isr() Then
                        If Not Check接合.Checked Or (Check接合.Checked And (SharedState.KenkokuSetugo1(i, 28) = 1 Or SharedState.KenkokuSetugo1(i, 29) = 1)) Then
                            _currentText = Format(SharedState.KenkokuSetugo1(i, 12), Messages.idb()) & Messages.imu()
                        Else
                            _currentText = ""
                        End If
                    Else
                        GoTo Next_Shori07
                    End If
                Else
                    Sps_Str = SharedState.KenkokuSetugo2(i, 15)
                    If Sps_Str = Messages.isr() Then
                        ' The same Check接合 filter reads columns 28 and 29 of KenkokuSetugo2.
                        If Not Check接合.Checked Or (Check接合.Checked And (SharedState.KenkokuSetugo2(i, 28) = 1 Or SharedState.KenkokuSetugo2(i, 29) = 1)) Then
                            _currentText = Format(SharedState.KenkokuSetugo2(i, 12), Messages.idb()) & Messages.imu()
                        Else
                            _currentText = ""
                        End If
                    Else
                        GoTo Next_Shori07
                    End If
                End If
                ' Blank text from the Check接合 filter is not drawn, so the cell stays empty.
                If _currentText <> "" Then
                    ' The padding counts the suffix, so x is computed for the full
                    ' 10-or-more-character string. The shortened text is then drawn from that same
                    ' x.
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    rectSize = aa.MeasureString(_currentText, drawFont, 3000, strFormat)
                    If _cachedFeedSetting = 1 Then
                        X = SharedState.PLeft + ((22 * _detailState) / 2) + (((i - _orientation) * 15 * _detailState) / 2) - rectSize.Width
                    Else
                        X = SharedState.PLeft + (22 * _detailState) + ((i - _orientation) * 15 * _detailState) - rectSize.Width
                    End If
                    Y = _currentY - (rectSize.Height / 2)
                    ' The position is computed from the full text, then the final character is
                    ' dropped before drawing. The visible text therefore ends short of the usual
                    ' right inset by that character's width.
                    _currentText = Strings.Left(_currentText, Len(_currentText) - 1)
                    ' The character removed is the last character of the Messages.imu() text
                    ' appended above.
                    aa.DrawString(_currentText, drawFont, drawBrush, X, Y)
                End If
Next_Shori07:
            Next i
        End If

        ' This rule closes the column 12 row.
        If _cachedFeedSetting = 1 And SharedState.KenkokuSetugoCount > 10 Then
            _currentY = _currentY + 1
            pt(1) = SharedState.PLeft
            pt(2) = _currentY
            pt(3) = SharedState.PLeft + 175
            pt(4) = _currentY
            aa.DrawLine(myPen, pt(1), pt(2), pt(3), pt(4))
        ElseIf _cachedFeedSetting = 1 And SharedState.KenkokuSetugoCount <= 10 Then
            _currentY = _currentY + 1
            pt(1) = SharedState.PLeft
            pt(2) = _currentY
            pt(3) = SharedState.PLeft + 87.5
            pt(4) = _currentY
            aa.DrawLine(myPen, pt(1), pt(2), pt(3), pt(4))
        Else
            _currentY = _currentY + 2.5
            pt(1) = SharedState.PLeft
            pt(2) = _currentY
            pt(3) = SharedState.PLeft + 175
            pt(4) = _currentY
            aa.DrawLine(myPen, pt(1), pt(2), pt(3), pt(4))
        End If
        If _cachedFeedSetting = 1 Then
            _currentY = _currentY + 1.5
        Else
            _currentY = _currentY + 2.5
        End If
        ' KanaKanriCHK only chooses the row label; the values below do not depend on it.
        If SharedState.KanaKanriCHK Then
            _currentText = Messages.iwb()
        Else
            _currentText = Messages.iwc()
        End If
        rectSize = aa.MeasureString(_currentText, drawFont, 3000, strFormat)
        If _cachedFeedSetting = 1 Then
            X = SharedState.PLeft + ((3 * _detailState) / 2)
        Else
            X = SharedState.PLeft + (3 * _detailState)
        End If
        Y = _currentY - (rectSize.Height / 2)
        aa.DrawString(_currentText, drawFont, drawBrush, X, Y)
        If SharedState.KenkokuSetugoCount <> 0 Then
            ' This row shows either column 13 or a status text from Messages, depending on Check接合
            ' and columns 28 and 29.
            For i = (1 + _orientation) To SharedState.KenkokuSetugoCount
                If SharedState.AxisDisplay = 1 And SharedState.XWidth2(0) = SharedState.XWidth2(1) And SharedState.HariXWidth2 = 0 Then
                    Sps_Str = SharedState.KenkokuSetugo1(i, 15)
                    If Sps_Str = Messages.isr() Then
                        ' With Check接合 checked, the status is read from columns 28 and 29 in this
                        ' order: both 0 gives isc, either 1 gives column 13, either 2 gives irz,
                        ' either 3 gives isa, and anything else gives isb. Because of the order,
                        ' 28 = 2 with 29 = 1 yields column 13. With Check接合 unchecked, column 13
                        ' is always shown.
                        If Check接合.Checked Then
                            If SharedState.KenkokuSetugo1(i, 28) = 0 And SharedState.KenkokuSetugo1(i, 29) = 0 Then
                                ' For this entry, both 0 gives Messages.isc() and nothing from
                                ' column 13.
                                _currentText = Messages.isc()
                            ElseIf SharedState.KenkokuSetugo1(i, 28) = 1 Or SharedState.KenkokuSetugo1(i, 29) = 1 Then
                                ' For example, 28 = 0 with 29 = 1 fails the first test because 29
                                ' is not 0, and it then shows column 13.
                                _currentText = SharedState.KenkokuSetugo1(i, 13)
                            ElseIf SharedState.KenkokuSetugo1(i, 28) = 2 Or SharedState.KenkokuSetugo1(i, 29) = 2 Then
                                ' For example, 28 = 3 with 29 = 2 gives Messages.irz(), because
                                ' the test for 2 comes before the test for 3.
                                _currentText = Messages.irz()
                            ElseIf SharedState.KenkokuSetugo1(i, 28) = 3 Or SharedState.KenkokuSetugo1(i, 29) = 3 Then
                                ' For example, 28 = 0 with 29 = 3 passes none of the earlier tests
                                ' and gives Messages.isa().
                                _currentText = Messages.isa()
                            Else
                                ' Any other pair gives Messages.isb(), such as 28 = 4 with 29 = 0,
                                ' or 28 = -1 with 29 = 0.
                                _currentText = Messages.isb()
                            End If
                        Else
                            ' With Check接合 unchecked, column 13 is shown for every shown entry,
                            ' whatever columns 28 and 29 hold.
                            _currentText = SharedState.KenkokuSetugo1(i, 13)
                        End If
                    Else
                        GoTo Next_Shori08
                    End If
                ElseIf SharedState.AxisDisplay = 2 And SharedState.YWidth2(0) = SharedState.YWidth2(1) And SharedState.HariYWidth2 = 0 Then
                    Sps_Str = SharedState.KenkokuSetugo1(i, 15)
                    If Sps_Str = Messages.isr() Then
                        If Check接合.Checked Then
                            If SharedState.KenkokuSetugo1(i, 28) = 0 And SharedState.KenkokuSetugo1(i, 29) = 0 Then
                                _currentText = Messages.isc()
                            ElseIf SharedState.KenkokuSetugo1(i, 28) = 1 Or SharedState.KenkokuSetugo1(i, 29) = 1 Then
                                _currentText = SharedState.KenkokuSetugo1(i, 13)
                            ElseIf SharedState.KenkokuSetugo1(i, 28) = 2 Or SharedState.KenkokuSetugo1(i, 29) = 2 Then
                                _currentText = Messages.irz()
                            ElseIf SharedState.KenkokuSetugo1(i, 28) = 3 Or SharedState.KenkokuSetugo1(i, 29) = 3 Then
                                _currentText = Messages.isa()
                            Else
                                _currentText = Messages.isb()
                            End If
                        Else
                            _currentText = SharedState.KenkokuSetugo1(i, 13)
                        End If
                    Else
                        GoTo Next_Shori08
                    End If
                ElseIf (SharedState.AxisDisplay = 3 And SharedState.NanameSinData(SharedState.NTori, 0) = 3) And SharedState.XWidth2(0) = SharedState.XWidth2(1) Then
                    Sps_Str = SharedState.KenkokuSetugo1(i, 15)
                    If Sps_Str = Messages.isr() Then
                        If Check接合.Checked Then
                            If SharedState.KenkokuSetugo1(i, 28) = 0 And SharedState.KenkokuSetugo1(i, 29) = 0 Then
                                _currentText = Messages.isc()
                            ElseIf SharedState.KenkokuSetugo1(i, 28) = 1 Or SharedState.KenkokuSetugo1(i, 29) = 1 Then
                                _currentText = SharedState.KenkokuSetugo1(i, 13)
                            ElseIf SharedState.KenkokuSetugo1(i, 28) = 2 Or SharedState.KenkokuSetugo1(i, 29) = 2 Then
                                _currentText = Messages.irz()
                            ElseIf SharedState.KenkokuSetugo1(i, 28) = 3 Or SharedState.KenkokuSetugo1(i, 29) = 3 Then
                                _currentText = Messages.isa()
                            Else
                                _currentText = Messages.isb()
                            End If
                        Else
                            _currentText = SharedState.KenkokuSetugo1(i, 13)
                        End If
                    Else
                        GoTo Next_Shori08
                    End If
                ElseIf (SharedState.AxisDisplay = 3 And SharedState.NanameSinData(SharedState.NTori, 0) = 4) And SharedState.YWidth2(0) = SharedState.YWidth2(1) Then
                    Sps_Str = SharedState.KenkokuSetugo1(i, 15)
                    If Sps_Str = Messages.isr() Then
                        If Check接合.Checked Then
                            If SharedState.KenkokuSetugo1(i, 28) = 0 And SharedState.KenkokuSetugo1(i, 29) = 0 Then
                                _currentText = Messages.isc()
                            ElseIf SharedState.KenkokuSetugo1(i, 28) = 1 Or SharedState.KenkokuSetugo1(i, 29) = 1 Then
                                _currentText = SharedState.KenkokuSetugo1(i, 13)
                            ElseIf SharedState.KenkokuSetugo1(i, 28) = 2 Or SharedState.KenkokuSetugo1(i, 29) = 2 Then
                                _currentText = Messages.irz()
                            ElseIf SharedState.KenkokuSetugo1(i, 28) = 3 Or SharedState.KenkokuSetugo1(i, 29) = 3 Then
                                _currentText = Messages.isa()
                            Else
                                _currentText = Messages.isb()
                            End If
                        Else
                            _currentText = SharedState.KenkokuSetugo1(i, 13)
                        End If
                    Else
                        GoTo Next_Shori08
                    End If
                Else
                    Sps_Str = SharedState.KenkokuSetugo2(i, 15)
                    If Sps_Str = Messages.isr() Then
                        If Check接合.Checked Then
                            ' KenkokuSetugo2 uses the same order of tests, so the worked examples
                            ' above apply to it unchanged.
                            If SharedState.KenkokuSetugo2(i, 28) = 0 And SharedState.KenkokuSetugo2(i, 29) = 0 Then
                                _currentText = Messages.isc()
                            ElseIf SharedState.KenkokuSetugo2(i, 28) = 1 Or SharedState.KenkokuSetugo2(i, 29) = 1 Then
                                _currentText = SharedState.KenkokuSetugo2(i, 13)
                            ElseIf SharedState.KenkokuSetugo2(i, 28) = 2 Or SharedState.KenkokuSetugo2(i, 29) = 2 Then
                                _currentText = Messages.irz()
                            ElseIf SharedState.KenkokuSetugo2(i, 28) = 3 Or SharedState.KenkokuSetugo2(i, 29) = 3 Then
                                _currentText = Messages.isa()
                            Else
                                _currentText = Messages.isb()
                            End If
                        Else
                            _currentText = SharedState.KenkokuSetugo2(i, 13)
                        End If
                    Else
                        GoTo Next_Shori08
                    End If
                End If
                ' Status texts from Messages are padded the same way and must also fit within 10
                ' characters.
                _currentText = Space(10 - Len(_currentText)) & _currentText
                rectSize = aa.MeasureString(_currentText, drawFont, 3000, strFormat)
                If _cachedFeedSetting = 1 Then
                    X = SharedState.PLeft + ((22 * _detailState) / 2) + (((i - _orientation) * 15 * _detailState) / 2) - rectSize.Width
                Else
                    X = SharedState.PLeft + (22 * _detailState) + ((i - _orientation) * 15 * _detailState) - rectSize.Width
                End If
                Y = _currentY - (rectSize.Height / 2)
                aa.DrawString(_currentText, drawFont, drawBrush, X, Y)
Next_Shori08:
            Next i
        End If

        ' The closing grid is the bottom rule, the right border, the label-cell divider at 25 × ds
        ' (halved in the half layout), and _footerState cell dividers, all running from _startY to
        ' the bottom rule.
        If _cachedFeedSetting = 1 And SharedState.KenkokuSetugoCount > 10 Then
            ' The grid height follows from the row pitch. In the half layout, eight rows put the
            ' bottom rule 8 × 2.5 = 20 below _startY, and the ten rows drawn when TasetuTiku = 2
            ' put it 25 below.
            _currentY = _currentY + 1
            pt(1) = SharedState.PLeft
            pt(2) = _currentY
            pt(3) = SharedState.PLeft + 175
            pt(4) = _currentY
            aa.DrawLine(myPen, pt(1), pt(2), pt(3), pt(4))
            ' The right border sits at 175, the same x as the 25th divider drawn below.
            pt(1) = SharedState.PLeft + 175
            pt(2) = _startY
            pt(3) = SharedState.PLeft + 175
            pt(4) = _currentY
            aa.DrawLine(myPen, pt(1), pt(2), pt(3), pt(4))
            ' In the half layout every divider position is halved, including the label-cell
            ' divider.
            pt(1) = SharedState.PLeft + ((25 * _detailState) / 2)
            pt(2) = _startY
            pt(3) = SharedState.PLeft + ((25 * _detailState) / 2)
            pt(4) = _currentY
            aa.DrawLine(myPen, pt(1), pt(2), pt(3), pt(4))
            ' Dividers are drawn for _footerState cells, not for the entries actually shown. With
            ' fewer than 10 entries, the empty cells up to 10 still appear.
            For i = 1 To _footerState
                ' With ds = 0.875, divider 1 is at 10.94 + 6.56 = 17.5, and divider 25 is at 10.94
                ' + 164.06 = 175, exactly on the right border.
                pt(1) = SharedState.PLeft + ((25 * _detailState) / 2) + ((i * 15 * _detailState) / 2)
                pt(2) = _startY
                pt(3) = SharedState.PLeft + ((25 * _detailState) / 2) + ((i * 15 * _detailState) / 2)
                pt(4) = _currentY
                aa.DrawLine(myPen, pt(1), pt(2), pt(3), pt(4))
            Next i
        ElseIf _cachedFeedSetting = 1 And SharedState.KenkokuSetugoCount <= 10 Then
            _currentY = _currentY + 1
            pt(1) = SharedState.PLeft
            pt(2) = _currentY
            pt(3) = SharedState.PLeft + 87.5
            pt(4) = _currentY
            aa.DrawLine(myPen, pt(1), pt(2), pt(3), pt(4))
            ' The right border at 87.5 coincides with divider 10 below: 12.5 + 10 × 7.5 = 87.5.
            pt(1) = SharedState.PLeft + 87.5
            pt(2) = _startY
            pt(3) = SharedState.PLeft + 87.5
            pt(4) = _currentY
            aa.DrawLine(myPen, pt(1), pt(2), pt(3), pt(4))
            pt(1) = SharedState.PLeft + ((25 * _detailState) / 2)
            pt(2) = _startY
            pt(3) = SharedState.PLeft + ((25 * _detailState) / 2)
            pt(4) = _currentY
            aa.DrawLine(myPen, pt(1), pt(2), pt(3), pt(4))
            For i = 1 To _footerState
                ' With ds = 1 the dividers fall at 20, 27.5, 35 and onward, 7.5 apart.
                pt(1) = SharedState.PLeft + ((25 * _detailState) / 2) + ((i * 15 * _detailState) / 2)
                pt(2) = _startY
                pt(3) = SharedState.PLeft + ((25 * _detailState) / 2) + ((i * 15 * _detailState) / 2)
                pt(4) = _currentY
                aa.DrawLine(myPen, pt(1), pt(2), pt(3), pt(4))
            Next i
        Else
            ' In the full layout the row pitch is 5, so eight rows put the bottom rule 40 below
            ' _startY, and ten rows put it 50 below.
            _currentY = _currentY + 2.5
            pt(1) = SharedState.PLeft
            pt(2) = _currentY
            pt(3) = SharedState.PLeft + 175
            pt(4) = _currentY
            aa.DrawLine(myPen, pt(1), pt(2), pt(3), pt(4))
            ' The right border matches the last divider. For 14 entries, 25 × ds + 14 × 15 × ds =
            ' 235 × 175 / 235 = 175.
            pt(1) = SharedState.PLeft + 175
            pt(2) = _startY
            pt(3) = SharedState.PLeft + 175
            pt(4) = _currentY
            aa.DrawLine(myPen, pt(1), pt(2), pt(3), pt(4))
            ' The label divider is at 25 × ds. That is 25 for 10 or fewer entries and about 10.94
            ' for 26 or more.
            pt(1) = SharedState.PLeft + (25 * _detailState)
            pt(2) = _startY
            pt(3) = SharedState.PLeft + (25 * _detailState)
            pt(4) = _currentY
            aa.DrawLine(myPen, pt(1), pt(2), pt(3), pt(4))

            ' Only the full layout truncates divider positions with Int, while headings and values
            ' use unrounded positions. For example, with PLeft 15, ds = 175 / 325 and i = 1, the
            ' edge at 36.54 is drawn at 36.
            For i = 1 To _footerState
                pt(1) = Int(SharedState.PLeft + (25 * _detailState) + (i * 15 * _detailState))
                ' With an integer PTop, _startY = PTop + 114 and the bottom rule at _startY + 40
                ' or + 50 are whole numbers, so Int leaves these y values unchanged.
                pt(2) = Int(_startY)
                pt(3) = Int(SharedState.PLeft + (25 * _detailState) + (i * 15 * _detailState))
                pt(4) = Int(_currentY)
                aa.DrawLine(myPen, pt(1), pt(2), pt(3), pt(4))
            Next i
        End If
        ' The left border is drawn for every layout.
        pt(1) = SharedState.PLeft
        pt(2) = _startY
        pt(3) = SharedState.PLeft
        pt(4) = _currentY
        aa.DrawLine(myPen, pt(1), pt(2), pt(3), pt(4))

        ' The closing note appears only when the check flag is set and 構造Ｎ値 is not 1. Index 1 and
        ' KenkokuTakaChk1 pair with the KenkokuSetugo1 case; index 2 and KenkokuTakaChk2 pair with
        ' the KenkokuSetugo2 case.
        If SharedState.AxisDisplay = 1 And SharedState.XWidth2(0) = SharedState.XWidth2(1) And SharedState.HariXWidth2 = 0 Then
            ' With KenkokuTakaChk1 off the note is skipped, and the flow goes straight to the test
            ' for the Check接合 note.
            If SharedState.KenkokuTakaChk1 Then
                ' A 構造Ｎ値(1) of exactly 1 also skips the note.
                If SharedState.構造Ｎ値(1) <> 1 Then
                    ' 縦向き・横向き
                    If t = 1 Then
                        ' With t = 1 the note ends with Messages.iwe(). The value between the
                        ' prefix and the ending is 構造Ｎ値(1), formatted with Messages.ieo().
                        _currentText = Messages.iwd() & Format(SharedState.構造Ｎ値(1), Messages.ieo()) & Messages.iwe()
                    Else
                        ' When no shown entry has column 32 = 2, the note ends with
                        ' Messages.iwk().
                        _currentText = Messages.iwd() & Format(SharedState.構造Ｎ値(1), Messages.ieo()) & Messages.iwk()
                    End If
                Else
                    GoTo Next_Shori
                End If
            Else
                GoTo Next_Shori
            End If
        ElseIf SharedState.AxisDisplay = 2 And SharedState.YWidth2(0) = SharedState.YWidth2(1) And SharedState.HariYWidth2 = 0 Then
            ' The AxisDisplay = 2 case uses the same flag, index and texts as AxisDisplay = 1.
            If SharedState.KenkokuTakaChk1 Then
                If SharedState.構造Ｎ値(1) <> 1 Then
                    ' 縦向き・横向き
                    If t = 1 Then
                        _currentText = Messages.iwd() & Format(SharedState.構造Ｎ値(1), Messages.ieo()) & Messages.iwe()
                    Else
                        _currentText = Messages.iwd() & Format(SharedState.構造Ｎ値(1), Messages.ieo()) & Messages.iwk()
                    End If
                Else
                    GoTo Next_Shori
                End If
            Else
                GoTo Next_Shori
            End If
        ElseIf SharedState.AxisDisplay = 3 And ((SharedState.NanameSinData(SharedState.NTori, 0) = 3 And SharedState.XWidth2(0) = SharedState.XWidth2(1)) Or (SharedState.NanameSinData(SharedState.NTori, 0) = 4 And SharedState.YWidth2(0) = SharedState.YWidth2(1))) Then
            ' The diagonal case also reads KenkokuTakaChk1 and index 1, so its note goes with the
            ' KenkokuSetugo1 values.
            If SharedState.KenkokuTakaChk1 Then
                If SharedState.構造Ｎ値(1) <> 1 Then
                    ' 縦向き・横向き
                    If t = 1 Then
                        _currentText = Messages.iwd() & Format(SharedState.構造Ｎ値(1), Messages.ieo()) & Messages.iwe()
                    Else
                        _currentText = Messages.iwd() & Format(SharedState.構造Ｎ値(1), Messages.ieo()) & Messages.iwk()
                    End If
                Else
                    GoTo Next_Shori
                End If
            Else
                GoTo Next_Shori
            End If
        Else
            ' For the KenkokuSetugo2 case, t chooses between the iwm and iwn endings.
            If SharedState.KenkokuTakaChk2 Then
                ' A 構造Ｎ値(2) of exactly 1 skips the note.
                If SharedState.構造Ｎ値(2) <> 1 Then
                    ' 縦向き・横向き
                    If t = 1 Then
                        ' In this case the note starts with Messages.iwl() instead of iwd.
                        _currentText = Messages.iwl() & Format(SharedState.構造Ｎ値(2), Messages.ieo()) & Messages.iwm()
                    Else
                        _currentText = Messages.iwl() & Format(SharedState.構造Ｎ値(2), Messages.ieo()) & Messages.iwn()
                    End If
                Else
                    GoTo Next_Shori
                End If
            Else
                GoTo Next_Shori
            End If
        End If
        ' The note is measured only for the height used in Y, since its x is fixed.
        rectSize = aa.MeasureString(_currentText, drawFont, 3000, strFormat)
        ' The note sits a fixed 3 units from PLeft, not scaled, and 3 below the last rule.
        ' _currentY then advances only 2.
        X = SharedState.PLeft + 3
        Y = _currentY + 3 - (rectSize.Height / 2)
        aa.DrawString(_currentText, drawFont, drawBrush, X, Y)
        ' This 2-unit step moves the Check接合 note below 2 units lower than it would sit without
        ' the closing note.
        _currentY = _currentY + 2

' Reached both after the note and when no note is drawn.
Next_Shori:

        ' The Check接合 note appears only in the KenkokuSetugo1 case. The empty branches are the
        ' passing tests, and anything else jumps past the note.
        If Check接合.Checked Then
            If (SharedState.AxisDisplay = 1 And SharedState.XWidth2(0) = SharedState.XWidth2(1) And SharedState.HariXWidth2 = 0) Then
            ElseIf (SharedState.AxisDisplay = 2 And SharedState.YWidth2(0) = SharedState.YWidth2(1) And SharedState.HariYWidth2 = 0) Then
            ElseIf (SharedState.AxisDisplay = 3 And ((SharedState.NanameSinData(SharedState.NTori, 0) = 3 And SharedState.XWidth2(0) = SharedState.XWidth2(1)) Or (SharedState.NanameSinData(SharedState.NTori, 0) = 4 And SharedState.YWidth2(0) = SharedState.YWidth2(1)))) Then
            Else
                ' Only the KenkokuSetugo2 case reaches this jump, so that case never shows the
                ' Check接合 note.
                GoTo Next_Shori2
            End If

            ' Steps below the bottom rule, or below the closing note when one was drawn.
            If _cachedFeedSetting = 1 Then
                ' In the full layout the Check接合 note is centred 2.5 below the bottom rule, or 4.5
                ' when the closing note moved _currentY by 2. In the half layout these are 1.5 and
                ' 3.5.
                _currentY = _currentY + 1.5
            Else
                _currentY = _currentY + 2.5
            End If

            ' The note is placed at a fixed 3 units from PLeft and is not scaled by _detailState.
            _currentText = Messages.isq()
            rectSize = aa.MeasureString(_currentText, drawFont, 3000, strFormat)
            X = SharedState.PLeft + 3
            Y = _currentY - (rectSize.Height / 2)
            aa.DrawString(_currentText, drawFont, drawBrush, X, Y)
        End If

' Every normal path through the method passes this label, so the four disposals run for all
' layouts and for every note case.
Next_Shori2:
        ' This disposes the scaled font built in the layout branch. The first 9-point font was
        ' already disposed there.
        drawFont.Dispose()
        strFormat.Dispose()
        ' Only the brush created in this method is disposed here; the shared Brushes.Black used
        ' for two labels is left alone.
        drawBrush.Dispose()
        myPen.Dispose()

    End Sub
End Class
End Namespace
