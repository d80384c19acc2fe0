' Draws the top of a printed page in millimetres: a 180 mm wide title band at PLeft, PTop, then a
' two-column table placed 195 mm below PTop. The band's wording and style depend on
' SharedState.HokokusyoBango, PartIndex and _sectionIndex. It is a plain, left-aligned 12 pt title
' when HokokusyoBango is 2 and a grey-filled, centred 16 pt title otherwise. Before the table is
' filled, MensekiData rows for the current section set four flags, and for sections 2 and 4 of
' part 1 CadData is scanned for one more flag. Table rows are written one by one by stepping the
' shared _currentY down 6 mm, with values read from text boxes on My.Forms.maincad chosen by
' SharedState.Kaidate and the section. The method reads _leftOffset, PartIndex and _sectionIndex
' as the caller set them and leaves _currentY and _startY changed.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws straight onto the Graphics passed in and returns nothing. Every coordinate below is in
    ''' millimetres because PageUnit is switched on that Graphics object, so the caller's Graphics
    ''' keeps the millimetre unit after the call.
    ''' </summary>
    Private Sub DrawLineDiagramHeading(ByVal e As System.Drawing.Graphics)

        ' kk becomes True only through the CadData scans of part 1 sections 2 and 4; in every
        ' other case it stays False and the ifa/ifb row is never printed.
        Dim kk As Boolean = False
        Dim fP As New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))                      '黒ペンを作成
        Dim fB As New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))                          '黒ブラシを作成
        ' The 9 pt font is replaced by the 12 or 16 pt title font and then re-created at 9 pt for
        ' the table. Each swap disposes the old Font first, so its GDI handle is not left open.
        Dim fn As New Font(SharedState.InsatuFont, 9, FontStyle.Regular)
        Dim fnSm As New System.Drawing.SizeF                   '文字列サイズ
        Dim fnSf As New System.Drawing.StringFormat            '文字列書式
        ' fx is indexed from 1, so element 0 is unused; it only carries the rectangle of the grey
        ' title fill.
        Dim fx(4) As Single
        Dim fi As Integer = 0
        Dim kakugaku As Integer = 0
        ' st1 to st4 record which of the values 1 to 4 appear in column 7 of the MensekiData rows
        ' for this section. Each flag decides whether the ien label and a value are printed on its
        ' row, and when all four stay False an extra ifg row is added.
        Dim st1 As Boolean = False
        Dim st2 As Boolean = False
        Dim st3 As Boolean = False
        Dim st4 As Boolean = False
        Dim x As Single
        Dim y As Single
        e.PageUnit = GraphicsUnit.Millimeter                                    '単位をmmに指定

        ' Report type 2 gets a plain heading; any other HokokusyoBango value takes the Else
        ' branch. Both branches choose titles from the same PartIndex/_sectionIndex pairs and run
        ' the same CadData scans. They differ only in the Messages used, the font size, the fill
        ' and the alignment.
        If SharedState.HokokusyoBango = 2 Then
            ' _startY keeps the top of the band so that the side lines drawn after the If can span
            ' from it to the band's bottom.
            fP.Width = 0.3 : _currentY = SharedState.PTop : _startY = _currentY
            e.DrawLine(fP, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
            fn.Dispose()
            fn = New Font(SharedState.InsatuFont, 12, FontStyle.Regular)
            ' Only the five PartIndex/_sectionIndex pairs below set a title. For any other pair,
            ' _currentText keeps whatever value the field already held, and that value is what
            ' gets printed.
            If PartIndex = 1 And _sectionIndex = 1 Then
                _currentText = Messages.iea()
            ElseIf PartIndex = 1 And _sectionIndex = 2 Then
                _currentText = Messages.ieb()
                ' For each kakugaku from 1 to Kaku4Count, every CadData row is checked for column
                ' 9 equal to kakugaku, column 0 equal to 10, column 8 equal to 1 and column 15
                ' equal to 1. Exit For leaves only the inner loop, so the outer loop keeps
                ' running, but kk stays True once set. With Kaku4Count or LineCount at 0 neither
                ' loop runs and kk stays False.
                For kakugaku = 1 To SharedState.Kaku4Count
                    For fi = 1 To SharedState.LineCount
                        If SharedState.CadData(fi, 9) = kakugaku And SharedState.CadData(fi, 0) = 10 And SharedState.CadData(fi, 8) = 1 Then
                            If SharedState.CadData(fi, 15) = 1 Then
                                kk = True
                                Exit For
                            End If
                        End If
                    Next
                Next
            ElseIf PartIndex = 1 And _sectionIndex = 4 Then
                _currentText = Messages.iec()
                ' Same scan as for section 2, but matching 2 in column 8.
                For kakugaku = 1 To SharedState.Kaku4Count
                    For fi = 1 To SharedState.LineCount
                        If SharedState.CadData(fi, 9) = kakugaku And SharedState.CadData(fi, 0) = 10 And SharedState.CadData(fi, 8) = 2 Then
                            If SharedState.CadData(fi, 15) = 1 Then
                                kk = True
                                Exit For
                            End If
                        End If
                    Next
                Next
            ElseIf PartIndex = 2 And _sectionIndex = 1 Then
                _currentText = Messages.ied()
            ElseIf PartIndex = 2 And _sectionIndex = 2 Then
                _currentText = Messages.iee()
            End If
            ' The 5000 mm layout width is far wider than the page, so the title is measured as a
            ' single line. Only its height is used here, to centre it vertically: a 5 mm tall
            ' title gives y = _currentY + 2.5, which puts its middle 5 mm below the top line.
            fnSm = e.MeasureString(_currentText, fn, 5000, fnSf)
            ' Type 2 titles start 5 mm inside the left edge instead of being centred.
            x = SharedState.PLeft + 5
            y = _currentY + 5 - fnSm.Height / 2
            e.DrawString(_currentText, fn, System.Drawing.Brushes.Black, x, y)
            ' _currentY moves to the band's bottom, 10 mm under PTop, where the second horizontal
            ' line is drawn.
            _currentY = _currentY + 10
            e.DrawLine(fP, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        Else
            fP.Width = 0.3 : _currentY = SharedState.PTop : _startY = _currentY
            ' The black brush fB is recoloured light grey for the band fill. It is used nowhere
            ' else, so the type 2 branch never fills its band.
            fB.Color = ColorTranslator.FromOle(RGB(208, 208, 208))

            ' The fill covers the whole 180 by 10 mm band and is painted before the lines and the
            ' title, so they stay on top of it.
            fx(1) = SharedState.PLeft
            fx(2) = _currentY
            fx(3) = 180
            fx(4) = 10
            e.FillRectangle(fB, fx(1), fx(2), fx(3), fx(4))

            e.DrawLine(fP, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
            fn.Dispose()
            fn = New Font(SharedState.InsatuFont, 16, FontStyle.Regular)
            If PartIndex = 1 And _sectionIndex = 1 Then
                _currentText = Messages.ief()
            ElseIf PartIndex = 1 And _sectionIndex = 2 Then
                _currentText = Messages.ieg()
                ' Same CadData scans as in the type 2 branch, so kk does not depend on the report
                ' type.
                For kakugaku = 1 To SharedState.Kaku4Count
                    For fi = 1 To SharedState.LineCount
                        If SharedState.CadData(fi, 9) = kakugaku And SharedState.CadData(fi, 0) = 10 And SharedState.CadData(fi, 8) = 1 Then
                            If SharedState.CadData(fi, 15) = 1 Then
                                kk = True
                                Exit For
                            End If
                        End If
                    Next
                Next
            ElseIf PartIndex = 1 And _sectionIndex = 4 Then
                _currentText = Messages.ieh()
                For kakugaku = 1 To SharedState.Kaku4Count
                    For fi = 1 To SharedState.LineCount
                        If SharedState.CadData(fi, 9) = kakugaku And SharedState.CadData(fi, 0) = 10 And SharedState.CadData(fi, 8) = 2 Then
                            If SharedState.CadData(fi, 15) = 1 Then
                                kk = True
                                Exit For
                            End If
                        End If
                    Next
                Next
            ElseIf PartIndex = 2 And _sectionIndex = 1 Then
                _currentText = Messages.iei()
            ElseIf PartIndex = 2 And _sectionIndex = 2 Then
                _currentText = Messages.iej()
            End If
            ' For the other report types this centres the heading across the 180 mm box, so a title
            ' 60 mm wide starts at PLeft + 60. y puts its middle 5 mm below _currentY, the middle of a
            ' 10 mm band.
            fnSm = e.MeasureString(_currentText, fn, 5000, fnSf)
            x = SharedState.PLeft + (180 - fnSm.Width) / 2
            y = _currentY + 5 - fnSm.Height / 2
            e.DrawString(_currentText, fn, System.Drawing.Brushes.Black, x, y)
            ' _currentY ends on the band's bottom line, PTop + 10, which the side lines below also
            ' use.
            _currentY = _currentY + 10
            e.DrawLine(fP, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        End If

        ' Closes the band with its left and right sides, from _startY down to _currentY, giving a
        ' 180 by 10 mm box in both branches.
        e.DrawLine(fP, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
        e.DrawLine(fP, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)

        fn.Dispose()
        fn = New Font(SharedState.InsatuFont, 9, FontStyle.Regular)
        ' The table uses a thinner 0.2 mm pen than the 0.3 mm band frame.
        fP.Width = 0.2
        Dim fScal As Object
        ' fScal is the table's left edge, measured from the page origin rather than from PLeft. It
        ' is 50 - _leftOffset for offsets up to 5 and a fixed 45 otherwise. An offset of 3 gives
        ' 47 and an offset of 5 gives 45, so the two cases meet at 5; an offset of 8 also gives
        ' 45.
        If _leftOffset <= 5 Then
            fScal = 50 - _leftOffset
        Else
            fScal = 45
        End If
        ' Mba is the table's reference height, 195 mm below PTop; the first grid line sits 6 mm
        ' under it, at Mba + 6.
        Dim Mba As Object = SharedState.PTop + 195
        ' Part 1 and part 2 draw different grids and rows; any other PartIndex gets only the title
        ' band.
        If PartIndex = 1 Then
            If SharedState.MensekiCount > 0 Then
                ' A MensekiData row belongs to this section when Val of column 0 equals
                ' _sectionIndex, and then column 7 selects the flag. Column 7 values other than 1
                ' to 4 set nothing. With MensekiCount at 0 the loop is skipped and all four flags
                ' stay False.
                For fi = 0 To SharedState.MensekiCount - 1
                    If Val(SharedState.MensekiData(fi, 0)) = _sectionIndex Then
                        If Val(SharedState.MensekiData(fi, 7)) = 1 Then
                            st1 = True
                        ElseIf Val(SharedState.MensekiData(fi, 7)) = 2 Then
                            st2 = True
                        ElseIf Val(SharedState.MensekiData(fi, 7)) = 3 Then
                            st3 = True
                        ElseIf Val(SharedState.MensekiData(fi, 7)) = 4 Then
                            st4 = True
                        End If
                    End If
                Next
            End If
            For fi = 1 To 10
                e.DrawLine(fP, fScal, Mba + fi * 6, fScal + 90, Mba + fi * 6)
            Next
            e.DrawLine(fP, fScal, Mba + 6, fScal, Mba + 60)                             '縦
            e.DrawLine(fP, fScal + 32, Mba + 6, fScal + 32, Mba + 60)                           '縦
            e.DrawLine(fP, fScal + 90, Mba + 6, fScal + 90, Mba + 60)                           '縦

            ' _currentY starts 3 mm above the first line, and every row adds 6 mm before drawing.
            ' The first row's text is therefore centred at Mba + 9, midway between the lines at
            ' Mba + 6 and Mba + 12, and each later row stays centred in its cell.
            _currentY = Mba + 3
            ' Part 1 section 4 skips this first row and several rows below, so its remaining rows
            ' move up to fill the top of the grid.
            If PartIndex = 1 And _sectionIndex = 4 Then
            Else
                _currentY = _currentY + 6
                _currentText = Messages.iel()
                fnSm = e.MeasureString(_currentText, fn, 1000, fnSf)
                ' Column text starts 5 mm inside each cell: fScal + 5 for the first column and
                ' fScal + 37 for the second.
                x = fScal + 5
                y = _currentY - fnSm.Height / 2
                e.DrawString(_currentText, fn, System.Drawing.Brushes.Black, x, y)

                _currentText = Messages.iem()
                fnSm = e.MeasureString(_currentText, fn, 1000, fnSf)
                x = fScal + 37
                y = _currentY - fnSm.Height / 2
                e.DrawString(_currentText, fn, System.Drawing.Brushes.Black, x, y)

                ' When st1 is set, the ien label is placed at fScal + 92, 2 mm outside the table's
                ' right edge. The value is right-aligned to fScal + 89, 1 mm inside that edge, by
                ' subtracting its measured width.
                If st1 = True Then
                    _currentText = Messages.ien()
                    fnSm = e.MeasureString(_currentText, fn, 1000, fnSf)
                    x = fScal + 92
                    y = _currentY - fnSm.Height / 2
                    e.DrawString(_currentText, fn, System.Drawing.Brushes.Black, x, y)
                    ' The maincad text box is picked by Kaidate and the section. For Kaidate 1 or
                    ' 2 its number is Kaidate + 2 - _sectionIndex: Kaidate 2 with section 3 reads
                    ' Text床面積1, and with section 1 reads Text床面積3. Kaidate 0 reads box 1 for any
                    ' section, and combinations not listed print only the label. Val reads blank
                    ' text as 0, and the number is formatted with the pattern from Messages.ieo
                    ' and followed by Messages.iep.
                    If SharedState.Kaidate = 0 Then
                        _currentText = Format(Val(My.Forms.maincad.Text床面積1.Text), Messages.ieo()) & Messages.iep()
                        fnSm = e.MeasureString(_currentText, fn, 1000, fnSf)
                        x = fScal + 89 - fnSm.Width
                        y = _currentY - fnSm.Height / 2
                        e.DrawString(_currentText, fn, System.Drawing.Brushes.Black, x, y)
                    ElseIf SharedState.Kaidate = 1 Then
                        If _sectionIndex = 1 Then
                            _currentText = Format(Val(My.Forms.maincad.Text床面積2.Text), Messages.ieo()) & Messages.iep()
                            fnSm = e.MeasureString(_currentText, fn, 1000, fnSf)
                            x = fScal + 89 - fnSm.Width
                            y = _currentY - fnSm.Height / 2
                            e.DrawString(_currentText, fn, System.Drawing.Brushes.Black, x, y)
                        ElseIf _sectionIndex = 2 Then
                            _currentText = Format(Val(My.Forms.maincad.Text床面積1.Text), Messages.ieo()) & Messages.iep()
                            fnSm = e.MeasureString(_currentText, fn, 1000, fnSf)
                            x = fScal + 89 - fnSm.Width
                            y = _currentY - fnSm.Height / 2
                            e.DrawString(_currentText, fn, System.Drawing.Brushes.Black, x, y)
                        End If
                    ElseIf SharedState.Kaidate = 2 Then
                        If _sectionIndex = 1 Then
                            _currentText = Format(Val(My.Forms.maincad.Text床面積3.Text), Messages.ieo()) & Messages.iep()
                            fnSm = e.MeasureString(_currentText, fn, 1000, fnSf)
                            x = fScal + 89 - fnSm.Width
                            y = _currentY - fnSm.Height / 2
                            e.DrawString(_currentText, fn, System.Drawing.Brushes.Black, x, y)
                        ElseIf _sectionIndex = 2 Then
                            _currentText = Format(Val(My.Forms.maincad.Text床面積2.Text), Messages.ieo()) & Messages.iep()
                            fnSm = e.MeasureString(_currentText, fn, 1000, fnSf)
                            x = fScal + 89 - fnSm.Width
                            y = _currentY - fnSm.Height / 2
                            e.DrawString(_currentText, fn, System.Drawing.Brushes.Black, x, y)
                        ElseIf _sectionIndex = 3 Then
                            _currentText = Format(Val(My.Forms.maincad.Text床面積1.Text), Messages.ieo()) & Messages.iep()
                            fnSm = e.MeasureString(_currentText, fn, 1000, fnSf)
                            x = fScal + 89 - fnSm.Width
                            y = _currentY - fnSm.Height / 2
                            e.DrawString(_currentText, fn, System.Drawing.Brushes.Black, x, y)
                        End If
                    End If
                End If
            End If
            ' This row appears for every part 1 section above 1, including section 4. Its value
            ' depends on st4: section 4 reads Text屋根面積01, section 2 reads Text屋根面積02, and section
            ' 3 shows only the label.
            If PartIndex = 1 And _sectionIndex > 1 Then
                _currentY = _currentY + 6
                _currentText = Messages.ieq()
                fnSm = e.MeasureString(_currentText, fn, 1000, fnSf)
                x = fScal + 5
                y = _currentY - fnSm.Height / 2
                e.DrawString(_currentText, fn, System.Drawing.Brushes.Black, x, y)

                _currentText = Messages.ier()
                fnSm = e.MeasureString(_currentText, fn, 1000, fnSf)
                x = fScal + 37
                y = _currentY - fnSm.Height / 2
                e.DrawString(_currentText, fn, System.Drawing.Brushes.Black, x, y)
                If st4 = True Then
                    _currentText = Messages.ien()
                    fnSm = e.MeasureString(_currentText, fn, 1000, fnSf)
                    x = fScal + 92
                    y = _currentY - fnSm.Height / 2
                    e.DrawString(_currentText, fn, System.Drawing.Brushes.Black, x, y)
                    If _sectionIndex = 4 Then
                        _currentText = Format(Val(My.Forms.maincad.Text屋根面積01.Text), Messages.ieo()) & Messages.iep()
                        fnSm = e.MeasureString(_currentText, fn, 1000, fnSf)
                        x = fScal + 89 - fnSm.Width
                        y = _currentY - fnSm.Height / 2
                        e.DrawString(_currentText, fn, System.Drawing.Brushes.Black, x, y)
                    ElseIf _sectionIndex = 2 Then
                        _currentText = Format(Val(My.Forms.maincad.Text屋根面積02.Text), Messages.ieo()) & Messages.iep()
                        fnSm = e.MeasureString(_currentText, fn, 1000, fnSf)
                        x = fScal + 89 - fnSm.Width
                        y = _currentY - fnSm.Height / 2
                        e.DrawString(_currentText, fn, System.Drawing.Brushes.Black, x, y)
                    End If
                End If
                ' Section 4 skips the st2 row. For sections 2 and 3 the value always comes from
                ' Textバル面積1, with no Kaidate or section choice.
                If PartIndex = 1 And _sectionIndex = 4 Then
                Else
                    _currentY = _currentY + 6
                    _currentText = Messages.ies()
                    fnSm = e.MeasureString(_currentText, fn, 1000, fnSf)
                    x = fScal + 5
                    y = _currentY - fnSm.Height / 2
                    e.DrawString(_currentText, fn, System.Drawing.Brushes.Black, x, y)

                    _currentText = Messages.iet()
                    fnSm = e.MeasureString(_currentText, fn, 1000, fnSf)
                    x = fScal + 37
                    y = _currentY - fnSm.Height / 2
                    e.DrawString(_currentText, fn, System.Drawing.Brushes.Black, x, y)
                    If st2 = True Then
                        _currentText = Messages.ien()
                        fnSm = e.MeasureString(_currentText, fn, 1000, fnSf)
                        x = fScal + 92
                        y = _currentY - fnSm.Height / 2
                        e.DrawString(_currentText, fn, System.Drawing.Brushes.Black, x, y)
                        _currentText = Format(Val(My.Forms.maincad.Textバル面積1.Text), Messages.ieo()) & Messages.iep()
                        fnSm = e.MeasureString(_currentText, fn, 1000, fnSf)
                        x = fScal + 89 - fnSm.Width
                        y = _currentY - fnSm.Height / 2
                        e.DrawString(_currentText, fn, System.Drawing.Brushes.Black, x, y)
                    End If
                End If
                ' The st3 row is printed for every part 1 section above 1. Sections 4 and 2 both
                ' read Text小屋裏面積1, and section 3 prints only the label.
                _currentY = _currentY + 6
                _currentText = Messages.ieu()
                fnSm = e.MeasureString(_currentText, fn, 1000, fnSf)
                x = fScal + 5
                y = _currentY - fnSm.Height / 2
                e.DrawString(_currentText, fn, System.Drawing.Brushes.Black, x, y)

                _currentText = Messages.iev()
                fnSm = e.MeasureString(_currentText, fn, 1000, fnSf)
                x = fScal + 37
                y = _currentY - fnSm.Height / 2
                e.DrawString(_currentText, fn, System.Drawing.Brushes.Black, x, y)
                If st3 = True Then
                    _currentText = Messages.ien()
                    fnSm = e.MeasureString(_currentText, fn, 1000, fnSf)
                    x = fScal + 92
                    y = _currentY - fnSm.Height / 2
                    e.DrawString(_currentText, fn, System.Drawing.Brushes.Black, x, y)
                    If _sectionIndex = 4 Then
                        _currentText = Format(Val(My.Forms.maincad.Text小屋裏面積1.Text), Messages.ieo()) & Messages.iep()
                        fnSm = e.MeasureString(_currentText, fn, 1000, fnSf)
                        x = fScal + 89 - fnSm.Width
                        y = _currentY - fnSm.Height / 2
                        e.DrawString(_currentText, fn, System.Drawing.Brushes.Black, x, y)
                    ElseIf _sectionIndex = 2 Then
                        _currentText = Format(Val(My.Forms.maincad.Text小屋裏面積1.Text), Messages.ieo()) & Messages.iep()
                        fnSm = e.MeasureString(_currentText, fn, 1000, fnSf)
                        x = fScal + 89 - fnSm.Width
                        y = _currentY - fnSm.Height / 2
                        e.DrawString(_currentText, fn, System.Drawing.Brushes.Black, x, y)
                    End If
                End If
            End If
            ' Apart from the first row, the iew/iex row is the only one part 1 section 1 prints,
            ' because every other part 1 row needs _sectionIndex above 1. Section 4 skips it.
            If PartIndex = 1 And _sectionIndex = 4 Then
            Else
                _currentY = _currentY + 6
                _currentText = Messages.iew()
                fnSm = e.MeasureString(_currentText, fn, 1000, fnSf)
                x = fScal + 5
                y = _currentY - fnSm.Height / 2
                e.DrawString(_currentText, fn, System.Drawing.Brushes.Black, x, y)

                _currentText = Messages.iex()
                fnSm = e.MeasureString(_currentText, fn, 1000, fnSf)
                x = fScal + 37
                y = _currentY - fnSm.Height / 2
                e.DrawString(_currentText, fn, System.Drawing.Brushes.Black, x, y)
            End If
            ' Rows from here to the end of part 1 appear only when _sectionIndex is above 1.
            If _sectionIndex > 1 Then
                If PartIndex = 1 Then
                    _currentY = _currentY + 6
                    _currentText = Messages.iey()
                    fnSm = e.MeasureString(_currentText, fn, 1000, fnSf)
                    x = fScal + 5
                    y = _currentY - fnSm.Height / 2
                    e.DrawString(_currentText, fn, System.Drawing.Brushes.Black, x, y)

                    _currentText = Messages.iez()
                    fnSm = e.MeasureString(_currentText, fn, 1000, fnSf)
                    x = fScal + 37
                    y = _currentY - fnSm.Height / 2
                    e.DrawString(_currentText, fn, System.Drawing.Brushes.Black, x, y)
                End If
                ' The ifa/ifb row needs both kk from the CadData scan and a positive
                ' TaiyoPmenseki. kk is only ever set for sections 2 and 4, so section 3 never
                ' prints this row.
                If kk = True And SharedState.TaiyoPmenseki > 0 Then
                    _currentY = _currentY + 6
                    _currentText = Messages.ifa()
                    fnSm = e.MeasureString(_currentText, fn, 1000, fnSf)
                    x = fScal + 5
                    y = _currentY - fnSm.Height / 2
                    e.DrawString(_currentText, fn, System.Drawing.Brushes.Black, x, y)

                    _currentText = Messages.ifb()
                    fnSm = e.MeasureString(_currentText, fn, 1000, fnSf)
                    x = fScal + 37
                    y = _currentY - fnSm.Height / 2
                    e.DrawString(_currentText, fn, System.Drawing.Brushes.Black, x, y)
                End If
                If PartIndex = 1 And _sectionIndex = 4 Then
                Else
                    _currentY = _currentY + 6
                    _currentText = Messages.ifc()
                    fnSm = e.MeasureString(_currentText, fn, 1000, fnSf)
                    x = fScal + 5
                    y = _currentY - fnSm.Height / 2
                    e.DrawString(_currentText, fn, System.Drawing.Brushes.Black, x, y)

                    _currentText = Messages.ifd()
                    fnSm = e.MeasureString(_currentText, fn, 1000, fnSf)
                    x = fScal + 37
                    y = _currentY - fnSm.Height / 2
                    e.DrawString(_currentText, fn, System.Drawing.Brushes.Black, x, y)
                End If
                ' The ife/iff row is printed for every section above 1, after all other rows
                ' except ifg.
                _currentY = _currentY + 6
                _currentText = Messages.ife()
                fnSm = e.MeasureString(_currentText, fn, 1000, fnSf)
                x = fScal + 5
                y = _currentY - fnSm.Height / 2
                e.DrawString(_currentText, fn, System.Drawing.Brushes.Black, x, y)

                _currentText = Messages.iff()
                fnSm = e.MeasureString(_currentText, fn, 1000, fnSf)
                x = fScal + 37
                y = _currentY - fnSm.Height / 2
                e.DrawString(_currentText, fn, System.Drawing.Brushes.Black, x, y)
                ' When no MensekiData row of this section carried 1 to 4 in column 7, one more row
                ' is added below it, holding only the ifg text in the second column.
                If st1 = False And st2 = False And st3 = False And st4 = False Then
                    _currentY = _currentY + 6
                    _currentText = Messages.ifg()
                    fnSm = e.MeasureString(_currentText, fn, 1000, fnSf)
                    x = fScal + 37
                    y = _currentY - fnSm.Height / 2
                    e.DrawString(_currentText, fn, System.Drawing.Brushes.Black, x, y)
                End If

            End If
        ElseIf PartIndex = 2 Then
            ' Part 2 draws eight lines from Mba + 6 to Mba + 48, giving seven rows, with the same
            ' column split and row spacing as part 1.
            For fi = 1 To 8
                e.DrawLine(fP, fScal, Mba + fi * 6, fScal + 90, Mba + fi * 6)
            Next
            e.DrawLine(fP, fScal, Mba + 6, fScal, Mba + 48)                             '縦
            e.DrawLine(fP, fScal + 32, Mba + 6, fScal + 32, Mba + 48)                           '縦
            e.DrawLine(fP, fScal + 90, Mba + 6, fScal + 90, Mba + 48)                           '縦

            ' As in part 1, the first row is centred at Mba + 9; part 2 prints this row for every
            ' section.
            _currentY = Mba + 3
            _currentY = _currentY + 6
            _currentText = Messages.iel()
            fnSm = e.MeasureString(_currentText, fn, 1000, fnSf)
            x = fScal + 5
            y = _currentY - fnSm.Height / 2
            e.DrawString(_currentText, fn, System.Drawing.Brushes.Black, x, y)

            _currentText = Messages.ifh()
            fnSm = e.MeasureString(_currentText, fn, 1000, fnSf)
            x = fScal + 37
            y = _currentY - fnSm.Height / 2
            e.DrawString(_currentText, fn, System.Drawing.Brushes.Black, x, y)
            ' Uses the same Kaidate selection as part 1, but only for Kaidate 0 and 1. Kaidate 0
            ' reads Text外壁長1; Kaidate 1 reads box 2 for section 1 and box 1 for section 2. Kaidate
            ' 2, or any other section, leaves this row's value blank.
            If SharedState.Kaidate = 0 Then
                _currentText = Format(Val(My.Forms.maincad.Text外壁長1.Text), Messages.ieo()) & Messages.iep()
                fnSm = e.MeasureString(_currentText, fn, 1000, fnSf)
                x = fScal + 89 - fnSm.Width
                y = _currentY - fnSm.Height / 2
                e.DrawString(_currentText, fn, System.Drawing.Brushes.Black, x, y)
            ElseIf SharedState.Kaidate = 1 Then
                If _sectionIndex = 1 Then
                    _currentText = Format(Val(My.Forms.maincad.Text外壁長2.Text), Messages.ieo()) & Messages.iep()
                    fnSm = e.MeasureString(_currentText, fn, 1000, fnSf)
                    x = fScal + 89 - fnSm.Width
                    y = _currentY - fnSm.Height / 2
                    e.DrawString(_currentText, fn, System.Drawing.Brushes.Black, x, y)
                ElseIf _sectionIndex = 2 Then
                    _currentText = Format(Val(My.Forms.maincad.Text外壁長1.Text), Messages.ieo()) & Messages.iep()
                    fnSm = e.MeasureString(_currentText, fn, 1000, fnSf)
                    x = fScal + 89 - fnSm.Width
                    y = _currentY - fnSm.Height / 2
                    e.DrawString(_currentText, fn, System.Drawing.Brushes.Black, x, y)
                End If
            End If
            _currentY = _currentY + 6
            _currentText = Messages.ies()
            fnSm = e.MeasureString(_currentText, fn, 1000, fnSf)
            x = fScal + 5
            y = _currentY - fnSm.Height / 2
            e.DrawString(_currentText, fn, System.Drawing.Brushes.Black, x, y)

            _currentText = Messages.ifi()
            fnSm = e.MeasureString(_currentText, fn, 1000, fnSf)
            x = fScal + 37
            y = _currentY - fnSm.Height / 2
            e.DrawString(_currentText, fn, System.Drawing.Brushes.Black, x, y)
            ' This row repeats the same Kaidate and section choice over Text内壁長1 and Text内壁長2, so
            ' it is also blank for Kaidate 2.
            If SharedState.Kaidate = 0 Then
                _currentText = Format(Val(My.Forms.maincad.Text内壁長1.Text), Messages.ieo()) & Messages.iep()
                fnSm = e.MeasureString(_currentText, fn, 1000, fnSf)
                x = fScal + 89 - fnSm.Width
                y = _currentY - fnSm.Height / 2
                e.DrawString(_currentText, fn, System.Drawing.Brushes.Black, x, y)
            ElseIf SharedState.Kaidate = 1 Then
                If _sectionIndex = 1 Then
                    _currentText = Format(Val(My.Forms.maincad.Text内壁長2.Text), Messages.ieo()) & Messages.iep()
                    fnSm = e.MeasureString(_currentText, fn, 1000, fnSf)
                    x = fScal + 89 - fnSm.Width
                    y = _currentY - fnSm.Height / 2
                    e.DrawString(_currentText, fn, System.Drawing.Brushes.Black, x, y)
                ElseIf _sectionIndex = 2 Then
                    _currentText = Format(Val(My.Forms.maincad.Text内壁長1.Text), Messages.ieo()) & Messages.iep()
                    fnSm = e.MeasureString(_currentText, fn, 1000, fnSf)
                    x = fScal + 89 - fnSm.Width
                    y = _currentY - fnSm.Height / 2
                    e.DrawString(_currentText, fn, System.Drawing.Brushes.Black, x, y)
                End If
            End If
            _currentY = _currentY + 6
            _currentText = Messages.iew()
            fnSm = e.MeasureString(_currentText, fn, 1000, fnSf)
            x = fScal + 5
            y = _currentY - fnSm.Height / 2
            e.DrawString(_currentText, fn, System.Drawing.Brushes.Black, x, y)

            _currentText = Messages.iex()
            fnSm = e.MeasureString(_currentText, fn, 1000, fnSf)
            x = fScal + 37
            y = _currentY - fnSm.Height / 2
            e.DrawString(_currentText, fn, System.Drawing.Brushes.Black, x, y)
            ' Sections above 1 add the ifc/ifd and ife/iff rows, reusing the same Messages texts
            ' as part 1's closing rows. Part 2 has no flag rows, so ifa and ifg never appear here.
            If _sectionIndex > 1 Then
                _currentY = _currentY + 6
                _currentText = Messages.ifc()
                fnSm = e.MeasureString(_currentText, fn, 1000, fnSf)
                x = fScal + 5
                y = _currentY - fnSm.Height / 2
                e.DrawString(_currentText, fn, System.Drawing.Brushes.Black, x, y)

                _currentText = Messages.ifd()
                fnSm = e.MeasureString(_currentText, fn, 1000, fnSf)
                x = fScal + 37
                y = _currentY - fnSm.Height / 2
                e.DrawString(_currentText, fn, System.Drawing.Brushes.Black, x, y)

                _currentY = _currentY + 6
                _currentText = Messages.ife()
                fnSm = e.MeasureString(_currentText, fn, 1000, fnSf)
                x = fScal + 5
                y = _currentY - fnSm.Height / 2
                e.DrawString(_currentText, fn, System.Drawing.Brushes.Black, x, y)

                _currentText = Messages.iff()
                fnSm = e.MeasureString(_currentText, fn, 1000, fnSf)
                x = fScal + 37
                y = _currentY - fnSm.Height / 2
                e.DrawString(_currentText, fn, System.Drawing.Brushes.Black, x, y)
            End If
        End If

        ' The font, string format, brush and pen created in this method are disposed here. The
        ' stock Brushes.Black used for every string is a shared system brush and is not disposed.
        fn.Dispose()
        fnSf.Dispose()
        fB.Dispose()
        fP.Dispose()
    End Sub
End Class
End Namespace
