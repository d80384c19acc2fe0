Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws one wall table at _currentY and leaves _currentY at the bottom rule of its frame.
    ''' _isAlternate selects the X arrays and X totals, otherwise the Y ones. _sectionIndex (1 to 3)
    ''' picks which of the three arrays is read. _sheetCount picks the rows for this page and
    ''' whether totals follow. Horizontal positions are offsets from PLeft across a table 181 wide.
    ''' </summary>
    Private Sub PrintWallReport(ByVal g As System.Drawing.Graphics)

        ' The pen is 0.3 wide for the frame and the title rule, and 0.1 for the inner rules. Its
        ' width is switched several times in this method.
        Dim Pen1 = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim PenBrush1 = New SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))
        ' fontsize follows the size of fnt only where it is set before a new Font is built;
        ' several later switches pass 6, 7, 8 or 9 directly and leave fontsize at its earlier
        ' value.
        Dim fontsize As Single = 9
        Dim fnt As System.Drawing.Font = New System.Drawing.Font(SharedState.InsatuFont, fontsize, FontStyle.Regular)
        ' kijun1 is the x and kijun2 the y passed to each DrawString; every draw recomputes both,
        ' so no position carries over from one text to the next.
        Dim kijun1, kijun2 As Single
        ' st1 and st2 are the first and last row indices of this page's loop. st1 also appears in
        ' every row's y formula, so the first row drawn sits at the same height whichever row
        ' number it is.
        Dim st1, st2 As Integer
        ' Declared at method scope because its value after Next sets how far _currentY moves once
        ' the rows are drawn.
        Dim i As Integer
        ' One default StringFormat serves every measurement. The 5000 width passed with it keeps
        ' each text on a single line.
        Dim stringFormat1 = New StringFormat
        Dim ten(4) As Single
        ' Holds the size from the most recent MeasureString. Each right-aligned or centred x is
        ' built from it, so it has to be measured with the same font the draw uses.
        Dim sz1 As SizeF
        ' Holds two different things: the suffix chosen by column 13 for the label, and the text
        ' looked up from KabeYoso for the notes at 37. Each use assigns it before reading it.
        Dim Kouryo As String = ""

        ' Any runtime error after this point jumps to ExitSub. That includes an array index out of
        ' range or a negative count given to Space. Whatever was already drawn stays on the page,
        ' and a large silver notice is drawn over it.
        On Error GoTo ExitSub
        ' Title and both header rows use 9 point until the 8-point row font is set after the
        ' header rule.
        fontsize = 9
        fnt = New System.Drawing.Font(SharedState.InsatuFont, fontsize, FontStyle.Regular)
        ' A 5-unit gap above the frame separates this table from whatever the caller drew before
        ' it.
        _currentY += 5
        ' The frame's top edge and the rule under the title use this heavier 0.3 width.
        Pen1.Width = 0.3
        _startY = _currentY
        ' Top edge of the frame. _startY records it so the side lines can be drawn once the
        ' table's height is known.
        g.DrawLine(Pen1, CSng(SharedState.PLeft), _currentY, SharedState.PLeft + 181, _currentY)
        ' The title line is centred 3 below the top edge.
        _currentY += 3
        ' A _sectionIndex outside 1 to 3 assigns no title, so the text already held in
        ' _currentText is drawn as the title.
        If _isAlternate Then
            ' Each section test is its own If, not ElseIf. Because the values differ, at most one
            ' of them assigns the title.
            If _sectionIndex = 1 Then
                _currentText = Messages.jmf()
            End If
            If _sectionIndex = 2 Then
                _currentText = Messages.jmg()
            End If
            If _sectionIndex = 3 Then
                _currentText = Messages.jmh()
            End If
        Else
            ' The Y titles follow the same 1 to 3 selection as the X titles.
            If _sectionIndex = 1 Then
                _currentText = Messages.jmi()
            End If
            If _sectionIndex = 2 Then
                _currentText = Messages.jmj()
            End If
            If _sectionIndex = 3 Then
                _currentText = Messages.jmk()
            End If
        End If
        ' Measured at 9 point so the centring below matches the size it is drawn in.
        sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
        ' Centred across the 181-wide table. Example: a title 41 wide starts at PLeft + (181 - 41)
        ' / 2 = PLeft + 70.
        kijun1 = SharedState.PLeft + (181 - sz1.Width) / 2
        ' Subtracting half the text height centres the line vertically on _currentY.
        kijun2 = _currentY - sz1.Height / 2
        g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)

        ' The title rule goes 3 below the title line, at _startY + 6.
        _currentY += 3
        ' Records where the rule under the title goes. It is drawn only after both header rows,
        ' with the frame pen.
        _blockStartY = _currentY
        ' The first header row is centred 3 below the title rule.
        _currentY += 3
        ' The two leading header texts swap with _isAlternate. The rows below always put column 0
        ' at 13 and the position at 26, in both directions.
        If _isAlternate Then
            _currentText = Messages.jbf()
        Else
            _currentText = Messages.jbd()
        End If
        ' Width is needed because this header is right-aligned.
        sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
        ' Right-aligned so the text ends at PLeft + 13, the same edge the row values use.
        kijun1 = SharedState.PLeft + 13 - sz1.Width
        kijun2 = _currentY - sz1.Height / 2
        g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)

        ' This is the opposite choice to the header at 13, so jbd and jbf both appear in every
        ' table, only in swapped order.
        If _isAlternate Then
            _currentText = Messages.jbd()
        Else
            _currentText = Messages.jbf()
        End If
        ' Measured anew because the text changed, even though the font did not.
        sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
        ' Right-aligned at 26, the right edge of the position values in each row.
        kijun1 = SharedState.PLeft + 26 - sz1.Width
        kijun2 = _currentY - sz1.Height / 2
        g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)

        _currentText = Messages.jml()
        sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
        ' Left-aligned at 32, where each row's label text also starts, so this header needs no
        ' width.
        kijun1 = SharedState.PLeft + 32
        kijun2 = _currentY - sz1.Height / 2
        g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)
        ' jmm is assigned here and measured after the blank line. The header at 52 is centred, so
        ' only half its width is used.
        _currentText = Messages.jmm()

        sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
        ' Centred on 52: x is the anchor minus half the width. Example: a text 8 wide starts at
        ' PLeft + 48.
        kijun1 = SharedState.PLeft + 52 - sz1.Width / 2
        kijun2 = _currentY - sz1.Height / 2
        g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)

        _currentText = Messages.jmn()
        sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
        ' Centred on 62, the same anchor the second header row uses for jmw.
        kijun1 = SharedState.PLeft + 62 - sz1.Width / 2
        kijun2 = _currentY - sz1.Height / 2
        g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)

        _currentText = Messages.jmo()
        sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
        ' Centred on 72. The second header row puts a 6-point text on the same anchor.
        kijun1 = SharedState.PLeft + 72 - sz1.Width / 2
        kijun2 = _currentY - sz1.Height / 2
        g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)

        _currentText = Messages.jmp()
        sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
        ' Centred on 97, where each row's column-17 value is also centred.
        kijun1 = SharedState.PLeft + 97 - sz1.Width / 2
        kijun2 = _currentY - sz1.Height / 2
        g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)

        _currentText = Messages.jmq()
        sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
        ' Centred on 108, the same anchor as ign in the second header row.
        kijun1 = SharedState.PLeft + 108 - sz1.Width / 2
        kijun2 = _currentY - sz1.Height / 2
        g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)

        _currentText = Messages.jmr()
        sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
        ' Right-aligned at 126, the same edge as jnb on the second header row.
        kijun1 = SharedState.PLeft + 126 - sz1.Width
        kijun2 = _currentY - sz1.Height / 2
        g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)

        ' One text heads both the 143 and 170 columns. The second draw reuses this sz1, so no
        ' other measurement may come between the two.
        If _isAlternate Then
            ' Which text heads both the 143 and 170 columns depends on _isAlternate.
            _currentText = Messages.jms()
        Else
            _currentText = Messages.jmt()
        End If
        sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
        ' Right edge at 143.
        kijun1 = SharedState.PLeft + 143 - sz1.Width
        kijun2 = _currentY - sz1.Height / 2
        g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)

        ' kijun2 is recomputed from the same sz1, so this copy lines up vertically with the one at
        ' 143.
        kijun1 = SharedState.PLeft + 170 - sz1.Width
        kijun2 = _currentY - sz1.Height / 2
        g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)

        If _isAlternate Then
            ' This header, at 153, also swaps with _isAlternate.
            _currentText = Messages.jmu()
        Else
            _currentText = Messages.jmv()
        End If
        sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
        ' Right-aligned at 153, which puts it between the two copies drawn at 143 and 170.
        kijun1 = SharedState.PLeft + 153 - sz1.Width
        kijun2 = _currentY - sz1.Height / 2
        g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)

        ' jle is measured once and drawn at both the 153 and 170 anchors, 1.5 above the top of the
        ' header text.
        _currentText = Messages.jle()
        ' Measured once here; both copies below share this width.
        sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
        ' Right edge at 153, above the header drawn just before.
        kijun1 = SharedState.PLeft + 153 - sz1.Width
        ' The y is the full height plus 1.5 above _currentY, so the whole text lies above the
        ' header line.
        kijun2 = _currentY - sz1.Height - 1.5
        g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)
        ' Second copy of jle with its right edge at 170.
        kijun1 = SharedState.PLeft + 170 - sz1.Width
        kijun2 = _currentY - sz1.Height - 1.5
        g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)

        ' A 7-point mark just right of the 170 column, level with the bottom of the header row.
        ' The font goes back to 9 point afterwards.
        fontsize = 7
        fnt = New System.Drawing.Font(SharedState.InsatuFont, fontsize, FontStyle.Regular)
        _currentText = Messages.hno()
        ' Measured at 7 point because its y uses the small font's full height.
        sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
        ' Left-aligned at 170, so the mark starts where the right-aligned text at 170 ends.
        kijun1 = SharedState.PLeft + 170
        ' The bottom of the mark sits on _currentY.
        kijun2 = _currentY - sz1.Height
        g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)
        fontsize = 9
        fnt = New System.Drawing.Font(SharedState.InsatuFont, fontsize, FontStyle.Regular)

        ' This header cell, and the one in the second header row, appear only when KanaKeisanCHK =
        ' 1, the same flag that fills the column at 177 in each row.
        If SharedState.KanaKeisanCHK = 1 Then
            ' The size is passed directly as 8, so fontsize stays 9 while this header cell is
            ' drawn.
            fnt = New System.Drawing.Font(SharedState.InsatuFont, 8, FontStyle.Regular)
            _currentText = Messages.hym()
            sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
            ' Centred on 177, the same anchor as the column-49 values in each row.
            kijun1 = SharedState.PLeft + 177 - sz1.Width / 2
            kijun2 = _currentY - sz1.Height / 2
            g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)
            ' Back to 9 point for the rest of the header row.
            fnt = New System.Drawing.Font(SharedState.InsatuFont, 9, FontStyle.Regular)
        End If
        ' The second header row sits 4 below the first.
        _currentY += 4
        ' The second header row starts here at 9 point.
        _currentText = Messages.ige()
        sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
        ' Right-aligned at 10, which is 3 short of the 13 edge used by the first header and the
        ' row values.
        kijun1 = SharedState.PLeft + 10 - sz1.Width
        kijun2 = _currentY - sz1.Height / 2
        g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)
        ' ige is measured once and drawn right-aligned at both 10 and 23.
        kijun1 = SharedState.PLeft + 23 - sz1.Width
        kijun2 = _currentY - sz1.Height / 2
        g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)

        ' Measured again although the text and font are unchanged, so sz1 still matches.
        _currentText = Messages.ige()
        sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
        ' Centred on 52 under jmm.
        kijun1 = SharedState.PLeft + 52 - sz1.Width / 2
        kijun2 = _currentY - sz1.Height / 2
        g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)
        ' jmw is centred on 62, under jmn.
        _currentText = Messages.jmw()
        sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
        kijun1 = SharedState.PLeft + 62 - sz1.Width / 2
        kijun2 = _currentY - sz1.Height / 2
        g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)

        ' 6 point for the narrow header centred on 72. The font goes back to 9 point right after.
        fnt = New System.Drawing.Font(SharedState.InsatuFont, 6, FontStyle.Regular)
        _currentText = Messages.jmx()
        sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
        ' Centred on 72 under jmo, at 6 point.
        kijun1 = SharedState.PLeft + 72 - sz1.Width / 2
        kijun2 = _currentY - sz1.Height / 2
        g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)
        fnt = New System.Drawing.Font(SharedState.InsatuFont, 9, FontStyle.Regular)

        ' Back at 9 point, and centred on 80.
        _currentText = Messages.jmy()
        sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
        ' The 80 and 89 anchors have headers only in this second row.
        kijun1 = SharedState.PLeft + 80 - sz1.Width / 2
        kijun2 = _currentY - sz1.Height / 2
        g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)

        _currentText = Messages.jmz()
        sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
        ' Centred on 89.
        kijun1 = SharedState.PLeft + 89 - sz1.Width / 2
        kijun2 = _currentY - sz1.Height / 2
        g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)

        _currentText = Messages.jna()
        sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
        ' Centred on 97 under jmp.
        kijun1 = SharedState.PLeft + 97 - sz1.Width / 2
        kijun2 = _currentY - sz1.Height / 2
        g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)
        _currentText = Messages.ign()
        sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
        ' ign is centred on 108 under jmq.
        kijun1 = SharedState.PLeft + 108 - sz1.Width / 2
        kijun2 = _currentY - sz1.Height / 2
        g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)
        _currentText = Messages.jnb()
        sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
        ' jnb is right-aligned at 126, under jmr.
        kijun1 = SharedState.PLeft + 126 - sz1.Width
        kijun2 = _currentY - sz1.Height / 2
        g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)

        ' 7 point for the header right-aligned at 155. The font goes back to 9 point right after.
        fnt = New System.Drawing.Font(SharedState.InsatuFont, 7, FontStyle.Regular)
        If _isAlternate Then
            _currentText = Messages.jnc()
        Else
            _currentText = Messages.jnd()
        End If
        sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
        ' Right-aligned at 155, the same edge as each row's column-27 value.
        kijun1 = SharedState.PLeft + 155 - sz1.Width
        kijun2 = _currentY - sz1.Height / 2
        g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)
        fnt = New System.Drawing.Font(SharedState.InsatuFont, 9, FontStyle.Regular)
        ' Second KanaKeisanCHK header cell, below hym, also at 8 point and centred on 177.
        If SharedState.KanaKeisanCHK = 1 Then
            fnt = New System.Drawing.Font(SharedState.InsatuFont, 8, FontStyle.Regular)
            _currentText = Messages.jne()
            sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
            kijun1 = SharedState.PLeft + 177 - sz1.Width / 2
            kijun2 = _currentY - sz1.Height / 2
            g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)
            ' Back to 9 point. The row font is set to 8 after the header rule, so this size is not
            ' used for rows.
            fnt = New System.Drawing.Font(SharedState.InsatuFont, 9, FontStyle.Regular)
        End If
        ' The pen is still 0.3 here, so the rule under the title has the frame's weight. It can be
        ' drawn now because _blockStartY was recorded before the header rows.
        g.DrawLine(Pen1, CSng(SharedState.PLeft), _blockStartY, SharedState.PLeft + 181, _blockStartY)

        ' Every rule from here until the frame is the thin 0.1 weight.
        Pen1.Width = 0.1

        ' Measured from _startY: title at +3, title rule at +6, first header row at +9, second
        ' header row at +13, and this rule at +16. The first data row then starts at +17.5.
        _currentY += 3
        ' This thin rule closes the header block. Its y is also the reference the row offsets
        ' count from.
        g.DrawLine(Pen1, CSng(SharedState.PLeft), _currentY, SharedState.PLeft + 181, _currentY)

        ' 8 point is the row font. Each smaller note in the loop switches back to it afterwards.
        fontsize = 8
        fnt = New System.Drawing.Font(SharedState.InsatuFont, fontsize, FontStyle.Regular)
        ' Each row's y is _currentY + (i - st1 + 1) * 3. Stepping back 1.5 puts the first row's
        ' top 1.5 below the rule just drawn, and each later row 3 further down.
        _currentY = _currentY - 1.5
        If _isAlternate Then
            ' _sheetCount 1 or 2 prints every row on this page. 3 prints rows 1 to 67 and leaves
            ' out the totals. 4 prints row 68 onward and then the totals. Any other value leaves
            ' st1 and st2 at 0, so the loop runs once with i = 0.
            If _sheetCount = 1 Or _sheetCount = 2 Then
                st1 = 1
                ' KabeMaisuDataX(_sectionIndex) is the row count of the selected X array. A count
                ' of 0 makes st2 smaller than st1, so the loop body does not run and only the
                ' frame and totals are drawn.
                st2 = SharedState.KabeMaisuDataX(_sectionIndex)
            ElseIf _sheetCount = 3 Then
                st1 = 1
                ' 67 rows at 3 each fill 201 units on this page.
                st2 = 67
            ElseIf _sheetCount = 4 Then
                ' _sheetCount is set to 1 before the end-of-table checks run. So sheet 4 prints
                ' the totals and the rule above them, like a single sheet. The caller sees 1
                ' afterwards.
                _sheetCount = 1
                st1 = 68
                ' From row 68 to the row count. If the count is below 68 the loop body does not
                ' run.
                st2 = SharedState.KabeMaisuDataX(_sectionIndex)
            End If
            ' The row y is _currentY + (i - st1 + 1) * 3, so the first row on each page is 3 below
            ' the reference whatever st1 is. Example: on sheet 4 row 68 gets offset 3 and row 69
            ' gets 6.
            For i = st1 To st2
                ' Each section index reads its own array: 1 reads KabeSyuturyokuData1X, 2 reads
                ' ...2X and 3 reads ...3X. The same pattern repeats for every column below.
                If _sectionIndex = 1 Then
                    ' Column 0 is stored scaled by 1000 and divided before formatting. Example:
                    ' 2730 becomes 2.73.
                    _currentText = Format(SharedState.KabeSyuturyokuData1X(i, 0) / 1000, Messages.ihk())
                End If
                If _sectionIndex = 2 Then
                    _currentText = Format(SharedState.KabeSyuturyokuData2X(i, 0) / 1000, Messages.ihk())
                End If
                If _sectionIndex = 3 Then
                    _currentText = Format(SharedState.KabeSyuturyokuData3X(i, 0) / 1000, Messages.ihk())
                End If
                ' Padding to 10 characters does not move the text. MeasureString counts leading
                ' spaces, and x is the column edge minus the whole measured width, so the right
                ' edge stays on the column line.
                If Len(_currentText) < 10 Then
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                End If
                sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
                ' Right-aligned at 13, under the first header.
                kijun1 = SharedState.PLeft + 13 - sz1.Width
                ' Base line for every value in this row. The 7-point notes add 0.2 to it and the
                ' 6-point labels add 0.5.
                kijun2 = _currentY + (i - st1 + 1) * 3
                g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)

                If _sectionIndex = 1 Then
                    ' The X position is the Y position mirrored about the same 200 offset. A
                    ' stored 50000 prints here as 400 - (50 + 200) = 150, while the Y table prints
                    ' 50 - 200 = -150.
                    _currentText = Format(400 - (SharedState.KabeSyuturyokuData1X(i, 8) / 1000 + 200), Messages.ihk())
                End If
                If _sectionIndex = 2 Then
                    _currentText = Format(400 - (SharedState.KabeSyuturyokuData2X(i, 8) / 1000 + 200), Messages.ihk())
                End If
                If _sectionIndex = 3 Then
                    _currentText = Format(400 - (SharedState.KabeSyuturyokuData3X(i, 8) / 1000 + 200), Messages.ihk())
                End If
                If Len(_currentText) < 10 Then
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                End If
                sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
                ' Right-aligned at 26, under the second header.
                kijun1 = SharedState.PLeft + 26 - sz1.Width
                kijun2 = _currentY + (i - st1 + 1) * 3
                g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)

                ' Codes 1 to 40 each select one label. Any other code leaves the label empty
                ' unless a later branch fills it.
                _currentText = ""
                If _sectionIndex = 1 Then
                    ' Every code test runs because each is a separate If. Since the codes differ,
                    ' at most one assigns the label.
                    If SharedState.KabeSyuturyokuData1X(i, 1) = 1 Then
                        _currentText = Messages.iqy()
                    End If
                    If SharedState.KabeSyuturyokuData1X(i, 1) = 2 Then
                        _currentText = Messages.iqz()
                    End If
                    If SharedState.KabeSyuturyokuData1X(i, 1) = 3 Then
                        _currentText = Messages.ira()
                    End If
                    If SharedState.KabeSyuturyokuData1X(i, 1) = 4 Then
                        _currentText = Messages.irb()
                    End If
                    If SharedState.KabeSyuturyokuData1X(i, 1) = 5 Then
                        _currentText = Messages.irc()
                    End If
                    If SharedState.KabeSyuturyokuData1X(i, 1) = 6 Then
                        _currentText = Messages.ird()
                    End If
                    If SharedState.KabeSyuturyokuData1X(i, 1) = 7 Then
                        _currentText = Messages.ire()
                    End If
                    If SharedState.KabeSyuturyokuData1X(i, 1) = 8 Then
                        _currentText = Messages.irf()
                    End If
                    If SharedState.KabeSyuturyokuData1X(i, 1) = 9 Then
                        _currentText = Messages.irg()
                    End If
                    If SharedState.KabeSyuturyokuData1X(i, 1) = 10 Then
                        _currentText = Messages.irh()
                    End If
                    If SharedState.KabeSyuturyokuData1X(i, 1) = 11 Then
                        _currentText = Messages.iri()
                    End If
                    If SharedState.KabeSyuturyokuData1X(i, 1) = 12 Then
                        _currentText = Messages.irj()
                    End If
                    If SharedState.KabeSyuturyokuData1X(i, 1) = 13 Then
                        _currentText = Messages.irk()
                    End If
                    If SharedState.KabeSyuturyokuData1X(i, 1) = 14 Then
                        _currentText = Messages.qib()
                    End If
                    If SharedState.KabeSyuturyokuData1X(i, 1) = 15 Then
                        _currentText = Messages.irl()
                    End If
                    If SharedState.KabeSyuturyokuData1X(i, 1) = 16 Then
                        _currentText = Messages.irm()
                    End If
                    If SharedState.KabeSyuturyokuData1X(i, 1) = 17 Then
                        _currentText = Messages.irn()
                    End If
                    If SharedState.KabeSyuturyokuData1X(i, 1) = 18 Then
                        _currentText = Messages.iro()
                    End If
                    If SharedState.KabeSyuturyokuData1X(i, 1) = 19 Then
                        _currentText = Messages.iup()
                    End If
                    If SharedState.KabeSyuturyokuData1X(i, 1) = 20 Then
                        _currentText = Messages.iuq()
                    End If
                    If SharedState.KabeSyuturyokuData1X(i, 1) = 21 Then
                        _currentText = Messages.iur()
                    End If
                    If SharedState.KabeSyuturyokuData1X(i, 1) = 22 Then
                        _currentText = Messages.ius()
                    End If
                    If SharedState.KabeSyuturyokuData1X(i, 1) = 23 Then
                        _currentText = Messages.iut()
                    End If
                    If SharedState.KabeSyuturyokuData1X(i, 1) = 24 Then
                        _currentText = Messages.iuu()
                    End If
                    If SharedState.KabeSyuturyokuData1X(i, 1) = 25 Then
                        _currentText = Messages.iuv()
                    End If
                    If SharedState.KabeSyuturyokuData1X(i, 1) = 26 Then
                        _currentText = Messages.iuw()
                    End If
                    If SharedState.KabeSyuturyokuData1X(i, 1) = 27 Then
                        _currentText = Messages.iux()
                    End If
                    If SharedState.KabeSyuturyokuData1X(i, 1) = 28 Then
                        _currentText = Messages.iuy()
                    End If
                    If SharedState.KabeSyuturyokuData1X(i, 1) = 29 Then
                        _currentText = Messages.iuz()
                    End If
                    If SharedState.KabeSyuturyokuData1X(i, 1) = 30 Then
                        _currentText = Messages.iva()
                    End If
                    If SharedState.KabeSyuturyokuData1X(i, 1) = 31 Then
                        _currentText = Messages.ivb()
                    End If
                    If SharedState.KabeSyuturyokuData1X(i, 1) = 32 Then
                        _currentText = Messages.ivc()
                    End If
                    If SharedState.KabeSyuturyokuData1X(i, 1) = 33 Then
                        _currentText = Messages.ivd()
                    End If
                    If SharedState.KabeSyuturyokuData1X(i, 1) = 34 Then
                        _currentText = Messages.ive()
                    End If
                    If SharedState.KabeSyuturyokuData1X(i, 1) = 35 Then
                        _currentText = Messages.ivf()
                    End If
                    If SharedState.KabeSyuturyokuData1X(i, 1) = 36 Then
                        _currentText = Messages.ivg()
                    End If
                    If SharedState.KabeSyuturyokuData1X(i, 1) = 37 Then
                        _currentText = Messages.ivh()
                    End If
                    If SharedState.KabeSyuturyokuData1X(i, 1) = 38 Then
                        _currentText = Messages.ivi()
                    End If
                    If SharedState.KabeSyuturyokuData1X(i, 1) = 39 Then
                        _currentText = Messages.ivj()
                    End If
                    If SharedState.KabeSyuturyokuData1X(i, 1) = 40 Then
                        _currentText = Messages.ivk()
                    End If
                    ' Kouryo is cleared before column 13 picks the suffix. When column 13 is
                    ' neither 1 nor 2, no suffix is appended.
                    If Val(SharedState.KabeSyuturyokuData1X(i, 12)) > 0 Then
                        Kouryo = ""
                        If SharedState.KabeSyuturyokuData1X(i, 13) = 1 Then
                            Kouryo = Messages.ixd()
                        End If
                        If SharedState.KabeSyuturyokuData1X(i, 13) = 2 Then
                            Kouryo = Messages.ixe()
                        End If
                        ' A row with a positive column 12 always has Kouryo appended, even when it
                        ' is empty.
                        _currentText = _currentText & Kouryo
                    End If
                    ' Under TaiShindanKOHO = 2, a code-100 row builds its label here: column 4 (1
                    ' to 3) picks the base, column 3 (1 to 6) appends a part, and column 7 = 30
                    ' adds ixc, any other value ixb. If column 4 is outside 1 to 3, the base is
                    ' not replaced and these parts are appended to the text built so far.
                    If SharedState.TaiShindanKOHO = 2 And SharedState.KabeSyuturyokuData1X(i, 1) = 100 Then
                        ' Column 4 picks the base label for code-100 rows. ElseIf means only the
                        ' first match applies.
                        If SharedState.KabeSyuturyokuData1X(i, 4) = 1 Then
                            _currentText = Messages.jnf()
                        ElseIf SharedState.KabeSyuturyokuData1X(i, 4) = 2 Then
                            _currentText = Messages.jng()
                        ElseIf SharedState.KabeSyuturyokuData1X(i, 4) = 3 Then
                            _currentText = Messages.jnh()
                        End If
                        ' Column 3 appends at most one part, because the tests form a single
                        ' ElseIf chain.
                        If SharedState.KabeSyuturyokuData1X(i, 3) = 1 Then
                            _currentText = _currentText & Messages.jni()
                        ElseIf SharedState.KabeSyuturyokuData1X(i, 3) = 2 Then
                            _currentText = _currentText & Messages.jnj()
                        ElseIf SharedState.KabeSyuturyokuData1X(i, 3) = 3 Then
                            _currentText = _currentText & Messages.jnk()
                        ElseIf SharedState.KabeSyuturyokuData1X(i, 3) = 4 Then
                            _currentText = _currentText & Messages.jnl()
                        ElseIf SharedState.KabeSyuturyokuData1X(i, 3) = 5 Then
                            _currentText = _currentText & Messages.jnm()
                        ElseIf SharedState.KabeSyuturyokuData1X(i, 3) = 6 Then
                            _currentText = _currentText & Messages.jnn()
                        End If
                        ' Exactly one of ixc and ixb is appended to each code-100 row under
                        ' TaiShindanKOHO = 2.
                        If SharedState.KabeSyuturyokuData1X(i, 7) = 30 Then
                            _currentText = _currentText & Messages.ixc()
                        Else
                            _currentText = _currentText & Messages.ixb()
                        End If
                    End If

                ElseIf _sectionIndex = 2 Then
                    ' Section 2 maps the codes to the same labels as section 1, reading
                    ' KabeSyuturyokuData2X instead.
                    If SharedState.KabeSyuturyokuData2X(i, 1) = 1 Then
                        _currentText = Messages.iqy()
                    End If
                    If SharedState.KabeSyuturyokuData2X(i, 1) = 2 Then
                        _currentText = Messages.iqz()
                    End If
                    If SharedState.KabeSyuturyokuData2X(i, 1) = 3 Then
                        _currentText = Messages.ira()
                    End If
                    If SharedState.KabeSyuturyokuData2X(i, 1) = 4 Then
                        _currentText = Messages.irb()
                    End If
                    If SharedState.KabeSyuturyokuData2X(i, 1) = 5 Then
                        _currentText = Messages.irc()
                    End If
                    If SharedState.KabeSyuturyokuData2X(i, 1) = 6 Then
                        _currentText = Messages.ird()
                    End If
                    If SharedState.KabeSyuturyokuData2X(i, 1) = 7 Then
                        _currentText = Messages.ire()
                    End If
                    If SharedState.KabeSyuturyokuData2X(i, 1) = 8 Then
                        _currentText = Messages.irf()
                    End If
                    If SharedState.KabeSyuturyokuData2X(i, 1) = 9 Then
                        _currentText = Messages.irg()
                    End If
                    If SharedState.KabeSyuturyokuData2X(i, 1) = 10 Then
                        _currentText = Messages.irh()
                    End If
                    If SharedState.KabeSyuturyokuData2X(i, 1) = 11 Then
                        _currentText = Messages.iri()
                    End If
                    If SharedState.KabeSyuturyokuData2X(i, 1) = 12 Then
                        _currentText = Messages.irj()
                    End If
                    If SharedState.KabeSyuturyokuData2X(i, 1) = 13 Then
                        _currentText = Messages.irk()
                    End If
                    If SharedState.KabeSyuturyokuData2X(i, 1) = 14 Then
                        _currentText = Messages.qib()
                    End If
                    If SharedState.KabeSyuturyokuData2X(i, 1) = 15 Then
                        _currentText = Messages.irl()
                    End If
                    If SharedState.KabeSyuturyokuData2X(i, 1) = 16 Then
                        _currentText = Messages.irm()
                    End If
                    If SharedState.KabeSyuturyokuData2X(i, 1) = 17 Then
                        _currentText = Messages.irn()
                    End If
                    If SharedState.KabeSyuturyokuData2X(i, 1) = 18 Then
                        _currentText = Messages.iro()
                    End If
                    If SharedState.KabeSyuturyokuData2X(i, 1) = 19 Then
                        _currentText = Messages.iup()
                    End If
                    If SharedState.KabeSyuturyokuData2X(i, 1) = 20 Then
                        _currentText = Messages.iuq()
                    End If
                    If SharedState.KabeSyuturyokuData2X(i, 1) = 21 Then
                        _currentText = Messages.iur()
                    End If
                    If SharedState.KabeSyuturyokuData2X(i, 1) = 22 Then
                        _currentText = Messages.ius()
                    End If
                    If SharedState.KabeSyuturyokuData2X(i, 1) = 23 Then
                        _currentText = Messages.iut()
                    End If
                    If SharedState.KabeSyuturyokuData2X(i, 1) = 24 Then
                        _currentText = Messages.iuu()
                    End If
                    If SharedState.KabeSyuturyokuData2X(i, 1) = 25 Then
                        _currentText = Messages.iuv()
                    End If
                    If SharedState.KabeSyuturyokuData2X(i, 1) = 26 Then
                        _currentText = Messages.iuw()
                    End If
                    If SharedState.KabeSyuturyokuData2X(i, 1) = 27 Then
                        _currentText = Messages.iux()
                    End If
                    If SharedState.KabeSyuturyokuData2X(i, 1) = 28 Then
                        _currentText = Messages.iuy()
                    End If
                    If SharedState.KabeSyuturyokuData2X(i, 1) = 29 Then
                        _currentText = Messages.iuz()
                    End If
                    If SharedState.KabeSyuturyokuData2X(i, 1) = 30 Then
                        _currentText = Messages.iva()
                    End If
                    If SharedState.KabeSyuturyokuData2X(i, 1) = 31 Then
                        _currentText = Messages.ivb()
                    End If
                    If SharedState.KabeSyuturyokuData2X(i, 1) = 32 Then
                        _currentText = Messages.ivc()
                    End If
                    If SharedState.KabeSyuturyokuData2X(i, 1) = 33 Then
                        _currentText = Messages.ivd()
                    End If
                    If SharedState.KabeSyuturyokuData2X(i, 1) = 34 Then
                        _currentText = Messages.ive()
                    End If
                    If SharedState.KabeSyuturyokuData2X(i, 1) = 35 Then
                        _currentText = Messages.ivf()
                    End If
                    If SharedState.KabeSyuturyokuData2X(i, 1) = 36 Then
                        _currentText = Messages.ivg()
                    End If
                    If SharedState.KabeSyuturyokuData2X(i, 1) = 37 Then
                        _currentText = Messages.ivh()
                    End If
                    If SharedState.KabeSyuturyokuData2X(i, 1) = 38 Then
                        _currentText = Messages.ivi()
                    End If
                    If SharedState.KabeSyuturyokuData2X(i, 1) = 39 Then
                        _currentText = Messages.ivj()
                    End If
                    If SharedState.KabeSyuturyokuData2X(i, 1) = 40 Then
                        _currentText = Messages.ivk()
                    End If
                    ' Same suffix rule as section 1, using columns 12 and 13 of the section-2
                    ' array.
                    If Val(SharedState.KabeSyuturyokuData2X(i, 12)) > 0 Then
                        Kouryo = ""
                        If SharedState.KabeSyuturyokuData2X(i, 13) = 1 Then
                            Kouryo = Messages.ixd()
                        End If
                        If SharedState.KabeSyuturyokuData2X(i, 13) = 2 Then
                            Kouryo = Messages.ixe()
                        End If
                        _currentText = _currentText & Kouryo
                    End If
                    ' Same code-100 label assembly as section 1.
                    If SharedState.TaiShindanKOHO = 2 And SharedState.KabeSyuturyokuData2X(i, 1) = 100 Then
                        If SharedState.KabeSyuturyokuData2X(i, 4) = 1 Then
                            _currentText = Messages.jnf()
                        ElseIf SharedState.KabeSyuturyokuData2X(i, 4) = 2 Then
                            _currentText = Messages.jng()
                        ElseIf SharedState.KabeSyuturyokuData2X(i, 4) = 3 Then
                            _currentText = Messages.jnh()
                        End If
                        If SharedState.KabeSyuturyokuData2X(i, 3) = 1 Then
                            _currentText = _currentText & Messages.jni()
                        ElseIf SharedState.KabeSyuturyokuData2X(i, 3) = 2 Then
                            _currentText = _currentText & Messages.jnj()
                        ElseIf SharedState.KabeSyuturyokuData2X(i, 3) = 3 Then
                            _currentText = _currentText & Messages.jnk()
                        ElseIf SharedState.KabeSyuturyokuData2X(i, 3) = 4 Then
                            _currentText = _currentText & Messages.jnl()
                        ElseIf SharedState.KabeSyuturyokuData2X(i, 3) = 5 Then
                            _currentText = _currentText & Messages.jnm()
                        ElseIf SharedState.KabeSyuturyokuData2X(i, 3) = 6 Then
                            _currentText = _currentText & Messages.jnn()
                        End If
                        If SharedState.KabeSyuturyokuData2X(i, 7) = 30 Then
                            _currentText = _currentText & Messages.ixc()
                        Else
                            _currentText = _currentText & Messages.ixb()
                        End If
                    End If

                ElseIf _sectionIndex = 3 Then
                    ' Section 3 uses the same code-to-label mapping, reading KabeSyuturyokuData3X.
                    If SharedState.KabeSyuturyokuData3X(i, 1) = 1 Then
                        _currentText = Messages.iqy()
                    End If
                    If SharedState.KabeSyuturyokuData3X(i, 1) = 2 Then
                        _currentText = Messages.iqz()
                    End If
                    If SharedState.KabeSyuturyokuData3X(i, 1) = 3 Then
                        _currentText = Messages.ira()
                    End If
                    If SharedState.KabeSyuturyokuData3X(i, 1) = 4 Then
                        _currentText = Messages.irb()
                    End If
                    If SharedState.KabeSyuturyokuData3X(i, 1) = 5 Then
                        _currentText = Messages.irc()
                    End If
                    If SharedState.KabeSyuturyokuData3X(i, 1) = 6 Then
                        _currentText = Messages.ird()
                    End If
                    If SharedState.KabeSyuturyokuData3X(i, 1) = 7 Then
                        _currentText = Messages.ire()
                    End If
                    If SharedState.KabeSyuturyokuData3X(i, 1) = 8 Then
                        _currentText = Messages.irf()
                    End If
                    If SharedState.KabeSyuturyokuData3X(i, 1) = 9 Then
                        _currentText = Messages.irg()
                    End If
                    If SharedState.KabeSyuturyokuData3X(i, 1) = 10 Then
                        _currentText = Messages.irh()
                    End If
                    If SharedState.KabeSyuturyokuData3X(i, 1) = 11 Then
                        _currentText = Messages.iri()
                    End If
                    If SharedState.KabeSyuturyokuData3X(i, 1) = 12 Then
                        _currentText = Messages.irj()
                    End If
                    If SharedState.KabeSyuturyokuData3X(i, 1) = 13 Then
                        _currentText = Messages.irk()
                    End If
                    If SharedState.KabeSyuturyokuData3X(i, 1) = 14 Then
                        _currentText = Messages.qib()
                    End If
                    If SharedState.KabeSyuturyokuData3X(i, 1) = 15 Then
                        _currentText = Messages.irl()
                    End If
                    If SharedState.KabeSyuturyokuData3X(i, 1) = 16 Then
                        _currentText = Messages.irm()
                    End If
                    If SharedState.KabeSyuturyokuData3X(i, 1) = 17 Then
                        _currentText = Messages.irn()
                    End If
                    If SharedState.KabeSyuturyokuData3X(i, 1) = 18 Then
                        _currentText = Messages.iro()
                    End If
                    If SharedState.KabeSyuturyokuData3X(i, 1) = 19 Then
                        _currentText = Messages.iup()
                    End If
                    If SharedState.KabeSyuturyokuData3X(i, 1) = 20 Then
                        _currentText = Messages.iuq()
                    End If
                    If SharedState.KabeSyuturyokuData3X(i, 1) = 21 Then
                        _currentText = Messages.iur()
                    End If
                    If SharedState.KabeSyuturyokuData3X(i, 1) = 22 Then
                        _currentText = Messages.ius()
                    End If
                    If SharedState.KabeSyuturyokuData3X(i, 1) = 23 Then
                        _currentText = Messages.iut()
                    End If
                    If SharedState.KabeSyuturyokuData3X(i, 1) = 24 Then
                        _currentText = Messages.iuu()
                    End If
                    If SharedState.KabeSyuturyokuData3X(i, 1) = 25 Then
                        _currentText = Messages.iuv()
                    End If
                    If SharedState.KabeSyuturyokuData3X(i, 1) = 26 Then
                        _currentText = Messages.iuw()
                    End If
                    If SharedState.KabeSyuturyokuData3X(i, 1) = 27 Then
                        _currentText = Messages.iux()
                    End If
                    If SharedState.KabeSyuturyokuData3X(i, 1) = 28 Then
                        _currentText = Messages.iuy()
                    End If
                    If SharedState.KabeSyuturyokuData3X(i, 1) = 29 Then
                        _currentText = Messages.iuz()
                    End If
                    If SharedState.KabeSyuturyokuData3X(i, 1) = 30 Then
                        _currentText = Messages.iva()
                    End If
                    If SharedState.KabeSyuturyokuData3X(i, 1) = 31 Then
                        _currentText = Messages.ivb()
                    End If
                    If SharedState.KabeSyuturyokuData3X(i, 1) = 32 Then
                        _currentText = Messages.ivc()
                    End If
                    If SharedState.KabeSyuturyokuData3X(i, 1) = 33 Then
                        _currentText = Messages.ivd()
                    End If
                    If SharedState.KabeSyuturyokuData3X(i, 1) = 34 Then
                        _currentText = Messages.ive()
                    End If
                    If SharedState.KabeSyuturyokuData3X(i, 1) = 35 Then
                        _currentText = Messages.ivf()
                    End If
                    If SharedState.KabeSyuturyokuData3X(i, 1) = 36 Then
                        _currentText = Messages.ivg()
                    End If
                    If SharedState.KabeSyuturyokuData3X(i, 1) = 37 Then
                        _currentText = Messages.ivh()
                    End If
                    If SharedState.KabeSyuturyokuData3X(i, 1) = 38 Then
                        _currentText = Messages.ivi()
                    End If
                    If SharedState.KabeSyuturyokuData3X(i, 1) = 39 Then
                        _currentText = Messages.ivj()
                    End If
                    If SharedState.KabeSyuturyokuData3X(i, 1) = 40 Then
                        _currentText = Messages.ivk()
                    End If
                    ' Same suffix rule, using the section-3 array.
                    If Val(SharedState.KabeSyuturyokuData3X(i, 12)) > 0 Then
                        Kouryo = ""
                        If SharedState.KabeSyuturyokuData3X(i, 13) = 1 Then
                            Kouryo = Messages.ixd()
                        End If
                        If SharedState.KabeSyuturyokuData3X(i, 13) = 2 Then
                            Kouryo = Messages.ixe()
                        End If
                        _currentText = _currentText & Kouryo
                    End If
                    ' Same code-100 label assembly, using the section-3 array.
                    If SharedState.TaiShindanKOHO = 2 And SharedState.KabeSyuturyokuData3X(i, 1) = 100 Then
                        If SharedState.KabeSyuturyokuData3X(i, 4) = 1 Then
                            _currentText = Messages.jnf()
                        ElseIf SharedState.KabeSyuturyokuData3X(i, 4) = 2 Then
                            _currentText = Messages.jng()
                        ElseIf SharedState.KabeSyuturyokuData3X(i, 4) = 3 Then
                            _currentText = Messages.jnh()
                        End If
                        If SharedState.KabeSyuturyokuData3X(i, 3) = 1 Then
                            _currentText = _currentText & Messages.jni()
                        ElseIf SharedState.KabeSyuturyokuData3X(i, 3) = 2 Then
                            _currentText = _currentText & Messages.jnj()
                        ElseIf SharedState.KabeSyuturyokuData3X(i, 3) = 3 Then
                            _currentText = _currentText & Messages.jnk()
                        ElseIf SharedState.KabeSyuturyokuData3X(i, 3) = 4 Then
                            _currentText = _currentText & Messages.jnl()
                        ElseIf SharedState.KabeSyuturyokuData3X(i, 3) = 5 Then
                            _currentText = _currentText & Messages.jnm()
                        ElseIf SharedState.KabeSyuturyokuData3X(i, 3) = 6 Then
                            _currentText = _currentText & Messages.jnn()
                        End If
                        If SharedState.KabeSyuturyokuData3X(i, 7) = 30 Then
                            _currentText = _currentText & Messages.ixc()
                        Else
                            _currentText = _currentText & Messages.ixb()
                        End If
                    End If
                End If
                sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
                ' Left-aligned at 32 under the jml header, so the measured width is not part of
                ' the x.
                kijun1 = SharedState.PLeft + 32
                kijun2 = _currentY + (i - st1 + 1) * 3
                g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)
                ' Cleared before the column-62 check. If the mark is skipped, the notes below
                ' start from an empty string.
                _currentText = ""
                ' A row with column 62 = 1 gets jno right-aligned at 33, just left of the label
                ' text that starts at 32. It is set in 7 point and moved 0.2 down to sit level
                ' with the 8-point row text.
                If _sectionIndex = 1 Then
                    ' Val turns the element into a number, so a blank or non-numeric element
                    ' counts as 0 and the mark is skipped.
                    If Val(SharedState.KabeSyuturyokuData1X(i, 62)) <> 1 Then
                        GoTo KANAJUMP1
                    End If
                ElseIf _sectionIndex = 2 Then
                    If Val(SharedState.KabeSyuturyokuData2X(i, 62)) <> 1 Then
                        GoTo KANAJUMP1
                    End If
                ElseIf _sectionIndex = 3 Then
                    If Val(SharedState.KabeSyuturyokuData3X(i, 62)) <> 1 Then
                        GoTo KANAJUMP1
                    End If
                End If
                _currentText = Messages.jno()
                ' The smaller 7-point font keeps the mark from reaching into the label that starts
                ' at 32.
                fnt = New System.Drawing.Font(SharedState.InsatuFont, 7, FontStyle.Regular)
                sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
                kijun1 = SharedState.PLeft + 33 - sz1.Width
                kijun2 = _currentY + 0.2 + (i - st1 + 1) * 3
                g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)
' Both paths arrive here, so the font is back to 8 point whether or not the mark was drawn.
KANAJUMP1:
                fnt = New System.Drawing.Font(SharedState.InsatuFont, 8, FontStyle.Regular)

                ' The notes are built by concatenation, so they have to start from an empty
                ' string.
                _currentText = ""
                ' The notes at 37 apply only to rows whose column 12 is not positive. Rows with a
                ' positive column 12 get the text at 37.5 below instead, so the two texts normally
                ' never share a row. A negative column 12 passes both tests, and then both are
                ' drawn.
                If _sectionIndex = 1 Then
                    If Val(SharedState.KabeSyuturyokuData1X(i, 12)) > 0 Then
                        GoTo KANAJUMP2
                    End If
                    ' Column 34 is a 1-based row index into KabeYoso. A 0 there becomes index -1,
                    ' which raises an error into ExitSub. jnr is chosen only when column 31 is
                    ' above 3.2 and the looked-up text contains jnp but neither jnq nor ixn.
                    If Val(SharedState.KabeSyuturyokuData1X(i, 31)) > 3.2 Then
                        Kouryo = SharedState.KabeYoso(SharedState.KabeSyuturyokuData1X(i, 34) - 1, 1)
                        ' InStr returns a 1-based position, or 0 when the text is not found, so >
                        ' 0 means the looked-up text contains jnp.
                        If InStr(Kouryo, Messages.jnp()) > 0 Then
                            ' The empty Then branch is the exclusion: text containing jnq or ixn
                            ' gets no note.
                            If InStr(Kouryo, Messages.jnq()) > 0 Or InStr(Kouryo, Messages.ixn()) > 0 Then
                            Else
                                _currentText = Messages.jnr()
                            End If
                        End If
                    End If
                    ' These notes are appended after jnr, so one row can carry several of them in
                    ' a single string.
                    If Val(SharedState.KabeSyuturyokuData1X(i, 44)) > 0 Then
                        ' Column 44 and column 33 each add one note when positive. Example: a row
                        ' with both positive and no jnr gets jns followed by jjw.
                        _currentText = _currentText & Messages.jns()
                    End If
                    If Val(SharedState.KabeSyuturyokuData1X(i, 33)) > 0 Then
                        _currentText = _currentText & Messages.jjw()
                    End If

                ElseIf _sectionIndex = 2 Then
                    ' Section 2 uses the same note rules on KabeSyuturyokuData2X.
                    If Val(SharedState.KabeSyuturyokuData2X(i, 12)) > 0 Then
                        GoTo KANAJUMP2
                    End If

                    If Val(SharedState.KabeSyuturyokuData2X(i, 31)) > 3.2 Then
                        Kouryo = SharedState.KabeYoso(SharedState.KabeSyuturyokuData2X(i, 34) - 1, 1)
                        If InStr(Kouryo, Messages.jnp()) > 0 Then
                            If InStr(Kouryo, Messages.jnq()) > 0 Or InStr(Kouryo, Messages.ixn()) > 0 Then
                            Else
                                _currentText = Messages.jnr()
                            End If
                        End If
                    End If
                    If Val(SharedState.KabeSyuturyokuData2X(i, 44)) > 0 Then
                        _currentText = _currentText & Messages.jns()
                    End If
                    If Val(SharedState.KabeSyuturyokuData2X(i, 33)) > 0 Then
                        _currentText = _currentText & Messages.jjw()
                    End If

                ElseIf _sectionIndex = 3 Then
                    ' Section 3 uses the same note rules on KabeSyuturyokuData3X.
                    If Val(SharedState.KabeSyuturyokuData3X(i, 12)) > 0 Then
                        GoTo KANAJUMP2
                    End If

                    If Val(SharedState.KabeSyuturyokuData3X(i, 31)) > 3.2 Then
                        Kouryo = SharedState.KabeYoso(SharedState.KabeSyuturyokuData3X(i, 34) - 1, 1)
                        If InStr(Kouryo, Messages.jnp()) > 0 Then
                            If InStr(Kouryo, Messages.jnq()) > 0 Or InStr(Kouryo, Messages.ixn()) > 0 Then
                            Else
                                _currentText = Messages.jnr()
                            End If
                        End If
                    End If
                    If Val(SharedState.KabeSyuturyokuData3X(i, 44)) > 0 Then
                        _currentText = _currentText & Messages.jns()
                    End If
                    If Val(SharedState.KabeSyuturyokuData3X(i, 33)) > 0 Then
                        _currentText = _currentText & Messages.jjw()
                    End If
                End If
                ' Nothing was collected, so the 7-point font switch and the draw are skipped.
                If _currentText = "" Then
                    GoTo KANAJUMP2
                End If
                ' The notes are drawn at 7 point, matching the mark at 33.
                fnt = New System.Drawing.Font(SharedState.InsatuFont, 7, FontStyle.Regular)
                sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
                ' Left-aligned at 37, just after the label that starts at 32.
                kijun1 = SharedState.PLeft + 37
                kijun2 = _currentY + 0.2 + (i - st1 + 1) * 3
                g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)
' Reached with either 7-point or 8-point text set, depending on whether the notes were drawn. The
' next line settles it at 8.
KANAJUMP2:
                ' Restores 8 point on both paths.
                fnt = New System.Drawing.Font(SharedState.InsatuFont, 8, FontStyle.Regular)

                ' Under TaiShindanKOHO = 2 this always draws at the anchor used for the column-62
                ' mark, right-aligned at 33. Rows that are not code 100 draw an empty string here,
                ' which leaves no mark.
                If SharedState.TaiShindanKOHO = 2 Then
                    ' Cleared so a row that is not code 100 measures and draws an empty string.
                    _currentText = ""
                    If _sectionIndex = 1 And SharedState.KabeSyuturyokuData1X(i, 1) = 100 Then
                        ' For code-100 rows, column 60 = 1 selects jnt and any other value selects
                        ' jnu.
                        If SharedState.KabeSyuturyokuData1X(i, 60) = 1 Then
                            _currentText = Messages.jnt
                        Else
                            _currentText = Messages.jnu
                        End If
                    ElseIf _sectionIndex = 2 And SharedState.KabeSyuturyokuData2X(i, 1) = 100 Then
                        If SharedState.KabeSyuturyokuData2X(i, 60) = 1 Then
                            _currentText = Messages.jnt
                        Else
                            _currentText = Messages.jnu
                        End If
                    ElseIf _sectionIndex = 3 And SharedState.KabeSyuturyokuData3X(i, 1) = 100 Then
                        If SharedState.KabeSyuturyokuData3X(i, 60) = 1 Then
                            _currentText = Messages.jnt
                        Else
                            _currentText = Messages.jnu
                        End If
                    End If
                    ' 7 point and the 0.2 shift match the column-62 mark at the same anchor.
                    fnt = New System.Drawing.Font(SharedState.InsatuFont, 7, FontStyle.Regular)
                    sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
                    kijun1 = SharedState.PLeft + 33 - sz1.Width
                    kijun2 = _currentY + 0.2 + (i - st1 + 1) * 3
                    g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)
                    fnt = New System.Drawing.Font(SharedState.InsatuFont, 8, FontStyle.Regular)
                End If

                ' The empty branches mean "skip". Code-100 rows under TaiShindanKOHO = 2 get
                ' neither the column-12 text nor the column-15 value.
                If SharedState.TaiShindanKOHO = 2 And _sectionIndex = 1 And SharedState.KabeSyuturyokuData1X(i, 1) = 100 Then
                ElseIf SharedState.TaiShindanKOHO = 2 And _sectionIndex = 2 And SharedState.KabeSyuturyokuData2X(i, 1) = 100 Then
                ElseIf SharedState.TaiShindanKOHO = 2 And _sectionIndex = 3 And SharedState.KabeSyuturyokuData3X(i, 1) = 100 Then
                Else
                    ' Cleared so a column-13 value other than 1 or 2 draws nothing at 37.5.
                    _currentText = ""
                    If _sectionIndex = 1 Then
                        ' A row with column 12 equal to 0 has no text here, but still gets its
                        ' column-15 value after the label.
                        If Val(SharedState.KabeSyuturyokuData1X(i, 12)) = 0 Then
                            GoTo BB0
                        End If
                        ' When column 64 is 1, column 65 is printed between jnv and jnw. Otherwise
                        ' column 13 picks jnx for 1 or jny for 2, and any other value draws an
                        ' empty string.
                        If Val(SharedState.KabeSyuturyokuData1X(i, 64)) = 1 Then
                            _currentText = Messages.jnv & Format(SharedState.KabeSyuturyokuData1X(i, 65), Messages.ihk()) & Messages.jnw
                        Else
                            If SharedState.KabeSyuturyokuData1X(i, 13) = 1 Then
                                _currentText = Messages.jnx()
                            End If
                            If SharedState.KabeSyuturyokuData1X(i, 13) = 2 Then
                                _currentText = Messages.jny()
                            End If
                        End If
                    ElseIf _sectionIndex = 2 Then
                        ' Section 2 follows the same column-12, 64 and 13 rules.
                        If Val(SharedState.KabeSyuturyokuData2X(i, 12)) = 0 Then
                            GoTo BB0
                        End If
                        If Val(SharedState.KabeSyuturyokuData2X(i, 64)) = 1 Then
                            _currentText = Messages.jnv & Format(SharedState.KabeSyuturyokuData2X(i, 65), Messages.ihk()) & Messages.jnw
                        Else
                            If SharedState.KabeSyuturyokuData2X(i, 13) = 1 Then
                                _currentText = Messages.jnx()
                            End If
                            If SharedState.KabeSyuturyokuData2X(i, 13) = 2 Then
                                _currentText = Messages.jny()
                            End If
                        End If
                    ElseIf _sectionIndex = 3 Then
                        ' Section 3 follows the same column-12, 64 and 13 rules.
                        If Val(SharedState.KabeSyuturyokuData3X(i, 12)) = 0 Then
                            GoTo BB0
                        End If
                        If Val(SharedState.KabeSyuturyokuData3X(i, 64)) = 1 Then
                            _currentText = Messages.jnv & Format(SharedState.KabeSyuturyokuData3X(i, 65), Messages.ihk()) & Messages.jnw
                        Else
                            If SharedState.KabeSyuturyokuData3X(i, 13) = 1 Then
                                _currentText = Messages.jnx()
                            End If
                            If SharedState.KabeSyuturyokuData3X(i, 13) = 2 Then
                                _currentText = Messages.jny()
                            End If
                        End If
                    End If
                    ' The text at 37.5 is set in 7 point, like the notes at 37.
                    fnt = New System.Drawing.Font(SharedState.InsatuFont, 7, FontStyle.Regular)
                    sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
                    ' Half a unit to the right of the notes' anchor at 37.
                    kijun1 = SharedState.PLeft + 37.5
                    ' Unlike the 7-point notes at 37, this text has no 0.2 downward shift.
                    kijun2 = _currentY + (i - st1 + 1) * 3
                    g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)
' Reached after drawing the text and also straight from the column-12 check. In both cases the
' value columns go back to the 8-point font.
BB0:
                    fnt = New System.Drawing.Font(SharedState.InsatuFont, 8, FontStyle.Regular)
                    If _sectionIndex = 1 Then
                        ' And binds tighter than Or, so code 200 blanks this cell whatever
                        ' TaiShindanKOHO is. Code 100 under TaiShindanKOHO = 2 never gets this
                        ' far, because the enclosing test sends those rows past this block.
                        If SharedState.TaiShindanKOHO = 2 And SharedState.KabeSyuturyokuData1X(i, 1) = 100 Or SharedState.KabeSyuturyokuData1X(i, 1) = 200 Then
                            _currentText = ""
                        Else
                            ' Column 15 uses the ihk format, the same one used for the first two
                            ' columns.
                            _currentText = Format(SharedState.KabeSyuturyokuData1X(i, 15), Messages.ihk())
                        End If
                    ElseIf _sectionIndex = 2 Then
                        If SharedState.TaiShindanKOHO = 2 And SharedState.KabeSyuturyokuData2X(i, 1) = 100 Or SharedState.KabeSyuturyokuData2X(i, 1) = 200 Then
                            _currentText = ""
                        Else
                            _currentText = Format(SharedState.KabeSyuturyokuData2X(i, 15), Messages.ihk())
                        End If
                    ElseIf _sectionIndex = 3 Then
                        If SharedState.TaiShindanKOHO = 2 And SharedState.KabeSyuturyokuData3X(i, 1) = 100 Or SharedState.KabeSyuturyokuData3X(i, 1) = 200 Then
                            _currentText = ""
                        Else
                            _currentText = Format(SharedState.KabeSyuturyokuData3X(i, 15), Messages.ihk())
                        End If
                    End If
                    ' Cells shorter than 10 characters are padded, so the right edge stays at the
                    ' anchor.
                    If Len(_currentText) < 10 Then
                        _currentText = Space(10 - Len(_currentText)) & _currentText
                    End If
                    sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
                    ' Right-aligned at 56.
                    kijun1 = SharedState.PLeft + 56 - sz1.Width
                    kijun2 = _currentY + (i - st1 + 1) * 3
                    g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)
                End If
                ' Code-100 rows under TaiShindanKOHO = 2 get a 6-point label right-aligned at 58
                ' in place of the omitted column-15 value. Column 7 = 30 selects jnz; any other
                ' value selects joa.
                If _sectionIndex = 1 And SharedState.TaiShindanKOHO = 2 And SharedState.KabeSyuturyokuData1X(i, 1) = 100 Then
                    If SharedState.KabeSyuturyokuData1X(i, 7) = 30 Then
                        _currentText = Messages.jnz()
                    Else
                        _currentText = Messages.joa()
                    End If
                ElseIf _sectionIndex = 2 And SharedState.TaiShindanKOHO = 2 And SharedState.KabeSyuturyokuData2X(i, 1) = 100 Then
                    If SharedState.KabeSyuturyokuData2X(i, 7) = 30 Then
                        _currentText = Messages.jnz()
                    Else
                        _currentText = Messages.joa()
                    End If
                ElseIf _sectionIndex = 3 And SharedState.TaiShindanKOHO = 2 And SharedState.KabeSyuturyokuData3X(i, 1) = 100 Then
                    If SharedState.KabeSyuturyokuData3X(i, 7) = 30 Then
                        _currentText = Messages.jnz()
                    Else
                        _currentText = Messages.joa()
                    End If
                Else
                    GoTo KANAJUMP3
                End If
                ' Moved 0.5 down so the 6-point label sits level with the 8-point values.
                fnt = New System.Drawing.Font(SharedState.InsatuFont, 6, FontStyle.Regular)
                sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
                ' Right-aligned at 58, two units right of where the column-15 value would end.
                kijun1 = SharedState.PLeft + 58 - sz1.Width
                kijun2 = _currentY + 0.5 + (i - st1 + 1) * 3
                g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)
                ' Back to 8 point before the column-54 value.
                fnt = New System.Drawing.Font(SharedState.InsatuFont, 8, FontStyle.Regular)
' Reached by every row. Rows without the label at 58 arrive here with the 8-point font still set.
KANAJUMP3:

                ' Column 54 is printed for every row, including the code-100 rows.
                If _sectionIndex = 1 Then
                    _currentText = Format(SharedState.KabeSyuturyokuData1X(i, 54), Messages.ieo())
                ElseIf _sectionIndex = 2 Then
                    _currentText = Format(SharedState.KabeSyuturyokuData2X(i, 54), Messages.ieo())
                ElseIf _sectionIndex = 3 Then
                    _currentText = Format(SharedState.KabeSyuturyokuData3X(i, 54), Messages.ieo())
                End If
                sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
                ' Right-aligned at 65 with no padding. The x already takes the full width, so
                ' padding would not move the right edge.
                kijun1 = SharedState.PLeft + 65 - sz1.Width
                kijun2 = _currentY + (i - st1 + 1) * 3
                g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)

                ' This label is left-aligned at 74, so it starts where the right-aligned column-55
                ' value below ends.
                If _sectionIndex = 1 And SharedState.TaiShindanKOHO = 2 And SharedState.KabeSyuturyokuData1X(i, 1) = 100 Then
                    If SharedState.KabeSyuturyokuData1X(i, 7) = 30 Then
                        _currentText = Messages.job()
                    Else
                        _currentText = Messages.joc()
                    End If
                ElseIf _sectionIndex = 2 And SharedState.TaiShindanKOHO = 2 And SharedState.KabeSyuturyokuData2X(i, 1) = 100 Then
                    If SharedState.KabeSyuturyokuData2X(i, 7) = 30 Then
                        _currentText = Messages.job()
                    Else
                        _currentText = Messages.joc()
                    End If
                ElseIf _sectionIndex = 3 And SharedState.TaiShindanKOHO = 2 And SharedState.KabeSyuturyokuData3X(i, 1) = 100 Then
                    If SharedState.KabeSyuturyokuData3X(i, 7) = 30 Then
                        _currentText = Messages.job()
                    Else
                        _currentText = Messages.joc()
                    End If
                Else
                    GoTo KANAJUMP4
                End If
                ' 6 point, matching the label at 58.
                fnt = New System.Drawing.Font(SharedState.InsatuFont, 6, FontStyle.Regular)
                sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
                ' Left-aligned, so no width is subtracted.
                kijun1 = SharedState.PLeft + 74
                kijun2 = _currentY + 0.5 + (i - st1 + 1) * 3
                g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)

                fnt = New System.Drawing.Font(SharedState.InsatuFont, 8, FontStyle.Regular)
' Every row passes here with 8 point set.
KANAJUMP4:

                ' Column 55, and column 21 further on, are assigned without Format, so they print
                ' as the elements convert to text.
                If _sectionIndex = 1 Then
                    _currentText = SharedState.KabeSyuturyokuData1X(i, 55)
                End If
                If _sectionIndex = 2 Then
                    _currentText = SharedState.KabeSyuturyokuData2X(i, 55)
                End If
                If _sectionIndex = 3 Then
                    _currentText = SharedState.KabeSyuturyokuData3X(i, 55)
                End If
                If Len(_currentText) < 10 Then
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                End If
                sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
                ' Right-aligned at 74, so it ends where the job or joc label starts.
                kijun1 = SharedState.PLeft + 74 - sz1.Width
                kijun2 = _currentY + (i - st1 + 1) * 3
                g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)
                ' Code-100 rows under TaiShindanKOHO = 2 have no columns 45 and 46. Other rows
                ' leave both cells empty when column 16 is 1 or 21 and column 22 is 1.
                If SharedState.TaiShindanKOHO = 2 And _sectionIndex = 1 And SharedState.KabeSyuturyokuData1X(i, 1) = 100 Then
                ElseIf SharedState.TaiShindanKOHO = 2 And _sectionIndex = 2 And SharedState.KabeSyuturyokuData2X(i, 1) = 100 Then
                ElseIf SharedState.TaiShindanKOHO = 2 And _sectionIndex = 3 And SharedState.KabeSyuturyokuData3X(i, 1) = 100 Then
                Else
                    If _sectionIndex = 1 Then
                        ' The parentheses group the two column-16 values, so column 22 must be 1
                        ' in either case for the cell to be blank.
                        If (SharedState.KabeSyuturyokuData1X(i, 16) = 1 Or SharedState.KabeSyuturyokuData1X(i, 16) = 21) And SharedState.KabeSyuturyokuData1X(i, 22) = 1 Then
                            _currentText = ""
                        Else
                            _currentText = Format(SharedState.KabeSyuturyokuData1X(i, 45), Messages.idb())
                        End If
                    ElseIf _sectionIndex = 2 Then
                        If (SharedState.KabeSyuturyokuData2X(i, 16) = 1 Or SharedState.KabeSyuturyokuData2X(i, 16) = 21) And SharedState.KabeSyuturyokuData2X(i, 22) = 1 Then
                            _currentText = ""
                        Else
                            _currentText = Format(SharedState.KabeSyuturyokuData2X(i, 45), Messages.idb())
                        End If
                    ElseIf _sectionIndex = 3 Then
                        If (SharedState.KabeSyuturyokuData3X(i, 16) = 1 Or SharedState.KabeSyuturyokuData3X(i, 16) = 21) And SharedState.KabeSyuturyokuData3X(i, 22) = 1 Then
                            _currentText = ""
                        Else
                            _currentText = Format(SharedState.KabeSyuturyokuData3X(i, 45), Messages.idb())
                        End If
                    End If
                    If Len(_currentText) < 10 Then
                        _currentText = Space(10 - Len(_currentText)) & _currentText
                    End If
                    sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
                    ' Right-aligned at 82.
                    kijun1 = SharedState.PLeft + 82 - sz1.Width
                    kijun2 = _currentY + (i - st1 + 1) * 3
                    g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)
                    If _sectionIndex = 1 Then
                        If (SharedState.KabeSyuturyokuData1X(i, 16) = 1 Or SharedState.KabeSyuturyokuData1X(i, 16) = 21) And SharedState.KabeSyuturyokuData1X(i, 22) = 1 Then
                            _currentText = ""
                        Else
                            ' Column 46 uses the ieo format while column 45 uses idb. The blanking
                            ' rule is the same test repeated.
                            _currentText = Format(SharedState.KabeSyuturyokuData1X(i, 46), Messages.ieo())
                        End If
                    ElseIf _sectionIndex = 2 Then
                        If (SharedState.KabeSyuturyokuData2X(i, 16) = 1 Or SharedState.KabeSyuturyokuData2X(i, 16) = 21) And SharedState.KabeSyuturyokuData2X(i, 22) = 1 Then
                            _currentText = ""
                        Else
                            _currentText = Format(SharedState.KabeSyuturyokuData2X(i, 46), Messages.ieo())
                        End If
                    ElseIf _sectionIndex = 3 Then
                        If (SharedState.KabeSyuturyokuData3X(i, 16) = 1 Or SharedState.KabeSyuturyokuData3X(i, 16) = 21) And SharedState.KabeSyuturyokuData3X(i, 22) = 1 Then
                            _currentText = ""
                        Else
                            _currentText = Format(SharedState.KabeSyuturyokuData3X(i, 46), Messages.ieo())
                        End If
                    End If
                    If Len(_currentText) < 10 Then
                        _currentText = Space(10 - Len(_currentText)) & _currentText
                    End If
                    sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
                    ' Right-aligned at 91.
                    kijun1 = SharedState.PLeft + 91 - sz1.Width
                    kijun2 = _currentY + (i - st1 + 1) * 3
                    g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)
                End If
                ' Only code-100 rows under TaiShindanKOHO = 2 reach the jod label; every other row
                ' jumps past it.
                If _sectionIndex = 1 And SharedState.TaiShindanKOHO = 2 And SharedState.KabeSyuturyokuData1X(i, 1) = 100 Then
                ElseIf _sectionIndex = 2 And SharedState.TaiShindanKOHO = 2 And SharedState.KabeSyuturyokuData2X(i, 1) = 100 Then
                ElseIf _sectionIndex = 3 And SharedState.TaiShindanKOHO = 2 And SharedState.KabeSyuturyokuData3X(i, 1) = 100 Then
                Else
                    GoTo KANAJUMP5
                End If
                ' 6 point, like the other code-100 labels at 58 and 74.
                fnt = New System.Drawing.Font(SharedState.InsatuFont, 6, FontStyle.Regular)
                _currentText = Messages.jod()
                sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
                ' Right-aligned at 93, two units past the column-46 edge at 91, in place of the
                ' two omitted columns.
                kijun1 = SharedState.PLeft + 93 - sz1.Width
                kijun2 = _currentY + 0.5 + (i - st1 + 1) * 3
                g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)
                fnt = New System.Drawing.Font(SharedState.InsatuFont, 8, FontStyle.Regular)
' Every row continues here at 8 point.
KANAJUMP5:
                If _sectionIndex = 1 Then
                    ' Column 17 goes through the ieo format and is drawn for every row.
                    _currentText = Format(SharedState.KabeSyuturyokuData1X(i, 17), Messages.ieo())
                ElseIf _sectionIndex = 2 Then
                    _currentText = Format(SharedState.KabeSyuturyokuData2X(i, 17), Messages.ieo())
                ElseIf _sectionIndex = 3 Then
                    _currentText = Format(SharedState.KabeSyuturyokuData3X(i, 17), Messages.ieo())
                End If
                sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
                ' Centred on 97 under its header, unlike the right-aligned columns around it.
                kijun1 = SharedState.PLeft + 97 - sz1.Width / 2
                kijun2 = _currentY + (i - st1 + 1) * 3
                g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)
                If _sectionIndex = 1 Then
                    ' Column 20 uses the ieo format and is drawn for every row.
                    _currentText = Format(SharedState.KabeSyuturyokuData1X(i, 20), Messages.ieo())
                End If
                If _sectionIndex = 2 Then
                    _currentText = Format(SharedState.KabeSyuturyokuData2X(i, 20), Messages.ieo())
                End If
                If _sectionIndex = 3 Then
                    _currentText = Format(SharedState.KabeSyuturyokuData3X(i, 20), Messages.ieo())
                End If
                If Len(_currentText) < 10 Then
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                End If
                sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
                ' Right-aligned at 112, the same edge as the first sum and the jof label in the
                ' totals.
                kijun1 = SharedState.PLeft + 112 - sz1.Width
                kijun2 = _currentY + (i - st1 + 1) * 3
                g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)

                If _sectionIndex = 1 Then
                    ' Assigned straight into the string, so the element's own conversion to text
                    ' decides what is printed.
                    _currentText = SharedState.KabeSyuturyokuData1X(i, 21)
                End If
                If _sectionIndex = 2 Then
                    _currentText = SharedState.KabeSyuturyokuData2X(i, 21)
                End If
                If _sectionIndex = 3 Then
                    _currentText = SharedState.KabeSyuturyokuData3X(i, 21)
                End If
                If Len(_currentText) < 10 Then
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                End If
                sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
                ' Right-aligned at 124, the edge the second sum and jog use in the totals.
                kijun1 = SharedState.PLeft + 124 - sz1.Width
                kijun2 = _currentY + (i - st1 + 1) * 3
                g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)

                If _sectionIndex = 1 Then
                    ' Column 26 uses the idb format.
                    _currentText = Format(SharedState.KabeSyuturyokuData1X(i, 26), Messages.idb())
                End If
                If _sectionIndex = 2 Then
                    _currentText = Format(SharedState.KabeSyuturyokuData2X(i, 26), Messages.idb())
                End If
                If _sectionIndex = 3 Then
                    _currentText = Format(SharedState.KabeSyuturyokuData3X(i, 26), Messages.idb())
                End If
                ' There is no length check before this Space call. Formatted text longer than 15
                ' characters gives Space a negative count, which raises an error and ends the
                ' table through ExitSub.
                _currentText = Space(15 - Len(_currentText)) & _currentText
                sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
                ' Right-aligned at 141, the same edge as the third sum in the totals.
                kijun1 = SharedState.PLeft + 141 - sz1.Width
                kijun2 = _currentY + (i - st1 + 1) * 3
                g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)

                If _sectionIndex = 1 Then
                    ' Column 27 uses the ihk format.
                    _currentText = Format(SharedState.KabeSyuturyokuData1X(i, 27), Messages.ihk())
                End If
                If _sectionIndex = 2 Then
                    _currentText = Format(SharedState.KabeSyuturyokuData2X(i, 27), Messages.ihk())
                End If
                If _sectionIndex = 3 Then
                    _currentText = Format(SharedState.KabeSyuturyokuData3X(i, 27), Messages.ihk())
                End If
                If Len(_currentText) < 10 Then
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                End If
                sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
                ' Right-aligned at 155, under the jnc or jnd header.
                kijun1 = SharedState.PLeft + 155 - sz1.Width
                kijun2 = _currentY + (i - st1 + 1) * 3
                g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)

                If _sectionIndex = 1 Then
                    ' Column 28 uses the idb format.
                    _currentText = Format(SharedState.KabeSyuturyokuData1X(i, 28), Messages.idb())
                End If
                If _sectionIndex = 2 Then
                    _currentText = Format(SharedState.KabeSyuturyokuData2X(i, 28), Messages.idb())
                End If
                If _sectionIndex = 3 Then
                    _currentText = Format(SharedState.KabeSyuturyokuData3X(i, 28), Messages.idb())
                End If
                ' Padded to 15 characters with no length check, as column 26 is.
                _currentText = Space(15 - Len(_currentText)) & _currentText
                sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
                ' Right-aligned at 170, the same edge as the fourth sum in the totals.
                kijun1 = SharedState.PLeft + 170 - sz1.Width
                kijun2 = _currentY + (i - st1 + 1) * 3
                g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)

                ' Code-100 rows under TaiShindanKOHO = 2 never print column 49.
                If SharedState.TaiShindanKOHO = 2 And _sectionIndex = 1 And SharedState.KabeSyuturyokuData1X(i, 1) = 100 Then
                    ' Jumps straight to the end of the row, past the KanaKeisanCHK column.
                    GoTo KANAJUMP7
                ElseIf SharedState.TaiShindanKOHO = 2 And _sectionIndex = 2 And SharedState.KabeSyuturyokuData2X(i, 1) = 100 Then
                    GoTo KANAJUMP7
                ElseIf SharedState.TaiShindanKOHO = 2 And _sectionIndex = 3 And SharedState.KabeSyuturyokuData3X(i, 1) = 100 Then
                    GoTo KANAJUMP7
                End If
                ' The column at 177 exists only when KanaKeisanCHK = 1, the same flag that draws
                ' its two header cells. A row with a positive column 12 leaves that column empty.
                If SharedState.KanaKeisanCHK = 1 Then
                    If _sectionIndex = 1 Then
                        If Val(SharedState.KabeSyuturyokuData1X(i, 12)) > 0 Then
                            GoTo KANAJUMP7
                        End If
                    ElseIf _sectionIndex = 2 Then
                        If Val(SharedState.KabeSyuturyokuData2X(i, 12)) > 0 Then
                            GoTo KANAJUMP7
                        End If
                    ElseIf _sectionIndex = 3 Then
                        If Val(SharedState.KabeSyuturyokuData3X(i, 12)) > 0 Then
                            GoTo KANAJUMP7
                        End If
                    End If
                    If _sectionIndex = 1 Then
                        ' Column 49 uses the idb format and is centred rather than right-aligned.
                        _currentText = Format(SharedState.KabeSyuturyokuData1X(i, 49), Messages.idb())
                    End If
                    If _sectionIndex = 2 Then
                        _currentText = Format(SharedState.KabeSyuturyokuData2X(i, 49), Messages.idb())
                    End If
                    If _sectionIndex = 3 Then
                        _currentText = Format(SharedState.KabeSyuturyokuData3X(i, 49), Messages.idb())
                    End If
                    sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
                    ' Centred on 177 under the hym and jne header cells.
                    kijun1 = SharedState.PLeft + 177 - sz1.Width / 2
                    kijun2 = _currentY + (i - st1 + 1) * 3
                    g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)

                End If
' This label sits just before Next, so every skip above ends only the current row.
KANAJUMP7:

            Next i
        Else

            ' Same page split as the X table. 1 or 2 prints all rows, 3 prints rows 1 to 67, and 4
            ' prints row 68 onward. Any other value leaves st1 and st2 at 0.
            If _sheetCount = 1 Or _sheetCount = 2 Then
                st1 = 1
                ' Row count of the selected Y array. As in the X table, a count of 0 skips the
                ' loop body.
                st2 = SharedState.KabeMaisuDataY(_sectionIndex)
            ElseIf _sheetCount = 3 Then
                st1 = 1
                ' Same 67-row limit as the X table.
                st2 = 67
            ElseIf _sheetCount = 4 Then
                ' Set to 1 here, as in the X table, so the end-of-table checks print the totals.
                ' The caller sees 1 afterwards.
                _sheetCount = 1
                st1 = 68
                st2 = SharedState.KabeMaisuDataY(_sectionIndex)
            End If
            ' Rows use the same y formula as the X table, so both tables share the 3-unit row
            ' pitch.
            For i = st1 To st2
                ' The Y loop reads KabeSyuturyokuData1Y, 2Y or 3Y by section. Its column layout
                ' matches the X arrays column by column.
                If _sectionIndex = 1 Then
                    _currentText = Format(SharedState.KabeSyuturyokuData1Y(i, 0) / 1000, Messages.ihk())
                End If
                If _sectionIndex = 2 Then
                    _currentText = Format(SharedState.KabeSyuturyokuData2Y(i, 0) / 1000, Messages.ihk())
                End If
                If _sectionIndex = 3 Then
                    _currentText = Format(SharedState.KabeSyuturyokuData3Y(i, 0) / 1000, Messages.ihk())
                End If
                If Len(_currentText) < 10 Then
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                End If
                sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
                ' Right-aligned at 13, as in the X table.
                kijun1 = SharedState.PLeft + 13 - sz1.Width
                kijun2 = _currentY + (i - st1 + 1) * 3
                g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)

                If _sectionIndex = 1 Then
                    ' The Y position is the stored value / 1000 minus 200. Example: 350000 prints
                    ' as 150. The X table prints 200 minus the same quotient instead.
                    _currentText = Format((SharedState.KabeSyuturyokuData1Y(i, 8) / 1000) - 200, Messages.ihk())
                End If
                If _sectionIndex = 2 Then
                    _currentText = Format((SharedState.KabeSyuturyokuData2Y(i, 8) / 1000) - 200, Messages.ihk())
                End If
                If _sectionIndex = 3 Then
                    _currentText = Format((SharedState.KabeSyuturyokuData3Y(i, 8) / 1000) - 200, Messages.ihk())
                End If
                If Len(_currentText) < 10 Then
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                End If
                sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
                ' Right-aligned at 26.
                kijun1 = SharedState.PLeft + 26 - sz1.Width
                kijun2 = _currentY + (i - st1 + 1) * 3
                g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)

                ' Codes outside 1 to 40 leave the label empty unless a later branch fills it.
                _currentText = ""
                If _sectionIndex = 1 Then
                    ' The code-to-label mapping is identical to the X table, including code 14
                    ' mapping to qib.
                    If SharedState.KabeSyuturyokuData1Y(i, 1) = 1 Then
                        _currentText = Messages.iqy()
                    End If
                    If SharedState.KabeSyuturyokuData1Y(i, 1) = 2 Then
                        _currentText = Messages.iqz()
                    End If
                    If SharedState.KabeSyuturyokuData1Y(i, 1) = 3 Then
                        _currentText = Messages.ira()
                    End If
                    If SharedState.KabeSyuturyokuData1Y(i, 1) = 4 Then
                        _currentText = Messages.irb()
                    End If
                    If SharedState.KabeSyuturyokuData1Y(i, 1) = 5 Then
                        _currentText = Messages.irc()
                    End If
                    If SharedState.KabeSyuturyokuData1Y(i, 1) = 6 Then
                        _currentText = Messages.ird()
                    End If
                    If SharedState.KabeSyuturyokuData1Y(i, 1) = 7 Then
                        _currentText = Messages.ire()
                    End If
                    If SharedState.KabeSyuturyokuData1Y(i, 1) = 8 Then
                        _currentText = Messages.irf()
                    End If
                    If SharedState.KabeSyuturyokuData1Y(i, 1) = 9 Then
                        _currentText = Messages.irg()
                    End If
                    If SharedState.KabeSyuturyokuData1Y(i, 1) = 10 Then
                        _currentText = Messages.irh()
                    End If
                    If SharedState.KabeSyuturyokuData1Y(i, 1) = 11 Then
                        _currentText = Messages.iri()
                    End If
                    If SharedState.KabeSyuturyokuData1Y(i, 1) = 12 Then
                        _currentText = Messages.irj()
                    End If
                    If SharedState.KabeSyuturyokuData1Y(i, 1) = 13 Then
                        _currentText = Messages.irk()
                    End If
                    If SharedState.KabeSyuturyokuData1Y(i, 1) = 14 Then
                        _currentText = Messages.qib()
                    End If
                    If SharedState.KabeSyuturyokuData1Y(i, 1) = 15 Then
                        _currentText = Messages.irl()
                    End If
                    If SharedState.KabeSyuturyokuData1Y(i, 1) = 16 Then
                        _currentText = Messages.irm()
                    End If
                    If SharedState.KabeSyuturyokuData1Y(i, 1) = 17 Then
                        _currentText = Messages.irn()
                    End If
                    If SharedState.KabeSyuturyokuData1Y(i, 1) = 18 Then
                        _currentText = Messages.iro()
                    End If
                    If SharedState.KabeSyuturyokuData1Y(i, 1) = 19 Then
                        _currentText = Messages.iup()
                    End If
                    If SharedState.KabeSyuturyokuData1Y(i, 1) = 20 Then
                        _currentText = Messages.iuq()
                    End If
                    If SharedState.KabeSyuturyokuData1Y(i, 1) = 21 Then
                        _currentText = Messages.iur()
                    End If
                    If SharedState.KabeSyuturyokuData1Y(i, 1) = 22 Then
                        _currentText = Messages.ius()
                    End If
                    If SharedState.KabeSyuturyokuData1Y(i, 1) = 23 Then
                        _currentText = Messages.iut()
                    End If
                    If SharedState.KabeSyuturyokuData1Y(i, 1) = 24 Then
                        _currentText = Messages.iuu()
                    End If
                    If SharedState.KabeSyuturyokuData1Y(i, 1) = 25 Then
                        _currentText = Messages.iuv()
                    End If
                    If SharedState.KabeSyuturyokuData1Y(i, 1) = 26 Then
                        _currentText = Messages.iuw()
                    End If
                    If SharedState.KabeSyuturyokuData1Y(i, 1) = 27 Then
                        _currentText = Messages.iux()
                    End If
                    If SharedState.KabeSyuturyokuData1Y(i, 1) = 28 Then
                        _currentText = Messages.iuy()
                    End If
                    If SharedState.KabeSyuturyokuData1Y(i, 1) = 29 Then
                        _currentText = Messages.iuz()
                    End If
                    If SharedState.KabeSyuturyokuData1Y(i, 1) = 30 Then
                        _currentText = Messages.iva()
                    End If
                    If SharedState.KabeSyuturyokuData1Y(i, 1) = 31 Then
                        _currentText = Messages.ivb()
                    End If
                    If SharedState.KabeSyuturyokuData1Y(i, 1) = 32 Then
                        _currentText = Messages.ivc()
                    End If
                    If SharedState.KabeSyuturyokuData1Y(i, 1) = 33 Then
                        _currentText = Messages.ivd()
                    End If
                    If SharedState.KabeSyuturyokuData1Y(i, 1) = 34 Then
                        _currentText = Messages.ive()
                    End If
                    If SharedState.KabeSyuturyokuData1Y(i, 1) = 35 Then
                        _currentText = Messages.ivf()
                    End If
                    If SharedState.KabeSyuturyokuData1Y(i, 1) = 36 Then
                        _currentText = Messages.ivg()
                    End If
                    If SharedState.KabeSyuturyokuData1Y(i, 1) = 37 Then
                        _currentText = Messages.ivh()
                    End If
                    If SharedState.KabeSyuturyokuData1Y(i, 1) = 38 Then
                        _currentText = Messages.ivi()
                    End If
                    If SharedState.KabeSyuturyokuData1Y(i, 1) = 39 Then
                        _currentText = Messages.ivj()
                    End If
                    If SharedState.KabeSyuturyokuData1Y(i, 1) = 40 Then
                        _currentText = Messages.ivk()
                    End If
                    ' Kouryo is cleared before column 13 picks the suffix. When column 13 is
                    ' neither 1 nor 2, no suffix is appended.
                    If Val(SharedState.KabeSyuturyokuData1Y(i, 12)) > 0 Then
                        Kouryo = ""
                        If SharedState.KabeSyuturyokuData1Y(i, 13) = 1 Then
                            Kouryo = Messages.ixd()
                        End If
                        If SharedState.KabeSyuturyokuData1Y(i, 13) = 2 Then
                            Kouryo = Messages.ixe()
                        End If
                        _currentText = _currentText & Kouryo
                    End If
                    ' Code-100 rows under TaiShindanKOHO = 2 replace the label with parts chosen
                    ' by columns 4, 3 and 7, as in the X table.
                    If SharedState.TaiShindanKOHO = 2 And SharedState.KabeSyuturyokuData1Y(i, 1) = 100 Then
                        If SharedState.KabeSyuturyokuData1Y(i, 4) = 1 Then
                            _currentText = Messages.jnf()
                        ElseIf SharedState.KabeSyuturyokuData1Y(i, 4) = 2 Then
                            _currentText = Messages.jng()
                        ElseIf SharedState.KabeSyuturyokuData1Y(i, 4) = 3 Then
                            _currentText = Messages.jnh()
                        End If
                        If SharedState.KabeSyuturyokuData1Y(i, 3) = 1 Then
                            _currentText = _currentText & Messages.jni()
                        ElseIf SharedState.KabeSyuturyokuData1Y(i, 3) = 2 Then
                            _currentText = _currentText & Messages.jnj()
                        ElseIf SharedState.KabeSyuturyokuData1Y(i, 3) = 3 Then
                            _currentText = _currentText & Messages.jnk()
                        ElseIf SharedState.KabeSyuturyokuData1Y(i, 3) = 4 Then
                            _currentText = _currentText & Messages.jnl()
                        ElseIf SharedState.KabeSyuturyokuData1Y(i, 3) = 5 Then
                            _currentText = _currentText & Messages.jnm()
                        ElseIf SharedState.KabeSyuturyokuData1Y(i, 3) = 6 Then
                            _currentText = _currentText & Messages.jnn()
                        End If
                        If SharedState.KabeSyuturyokuData1Y(i, 7) = 30 Then
                            _currentText = _currentText & Messages.ixc()
                        Else
                            _currentText = _currentText & Messages.ixb()
                        End If
                    End If

                ElseIf _sectionIndex = 2 Then
                    ' Section 2 of the Y table uses the same mapping.
                    If SharedState.KabeSyuturyokuData2Y(i, 1) = 1 Then
                        _currentText = Messages.iqy()
                    End If
                    If SharedState.KabeSyuturyokuData2Y(i, 1) = 2 Then
                        _currentText = Messages.iqz()
                    End If
                    If SharedState.KabeSyuturyokuData2Y(i, 1) = 3 Then
                        _currentText = Messages.ira()
                    End If
                    If SharedState.KabeSyuturyokuData2Y(i, 1) = 4 Then
                        _currentText = Messages.irb()
                    End If
                    If SharedState.KabeSyuturyokuData2Y(i, 1) = 5 Then
                        _currentText = Messages.irc()
                    End If
                    If SharedState.KabeSyuturyokuData2Y(i, 1) = 6 Then
                        _currentText = Messages.ird()
                    End If
                    If SharedState.KabeSyuturyokuData2Y(i, 1) = 7 Then
                        _currentText = Messages.ire()
                    End If
                    If SharedState.KabeSyuturyokuData2Y(i, 1) = 8 Then
                        _currentText = Messages.irf()
                    End If
                    If SharedState.KabeSyuturyokuData2Y(i, 1) = 9 Then
                        _currentText = Messages.irg()
                    End If
                    If SharedState.KabeSyuturyokuData2Y(i, 1) = 10 Then
                        _currentText = Messages.irh()
                    End If
                    If SharedState.KabeSyuturyokuData2Y(i, 1) = 11 Then
                        _currentText = Messages.iri()
                    End If
                    If SharedState.KabeSyuturyokuData2Y(i, 1) = 12 Then
                        _currentText = Messages.irj()
                    End If
                    If SharedState.KabeSyuturyokuData2Y(i, 1) = 13 Then
                        _currentText = Messages.irk()
                    End If
                    If SharedState.KabeSyuturyokuData2Y(i, 1) = 14 Then
                        _currentText = Messages.qib()
                    End If
                    If SharedState.KabeSyuturyokuData2Y(i, 1) = 15 Then
                        _currentText = Messages.irl()
                    End If
                    If SharedState.KabeSyuturyokuData2Y(i, 1) = 16 Then
                        _currentText = Messages.irm()
                    End If
                    If SharedState.KabeSyuturyokuData2Y(i, 1) = 17 Then
                        _currentText = Messages.irn()
                    End If
                    If SharedState.KabeSyuturyokuData2Y(i, 1) = 18 Then
                        _currentText = Messages.iro()
                    End If
                    If SharedState.KabeSyuturyokuData2Y(i, 1) = 19 Then
                        _currentText = Messages.iup()
                    End If
                    If SharedState.KabeSyuturyokuData2Y(i, 1) = 20 Then
                        _currentText = Messages.iuq()
                    End If
                    If SharedState.KabeSyuturyokuData2Y(i, 1) = 21 Then
                        _currentText = Messages.iur()
                    End If
                    If SharedState.KabeSyuturyokuData2Y(i, 1) = 22 Then
                        _currentText = Messages.ius()
                    End If
                    If SharedState.KabeSyuturyokuData2Y(i, 1) = 23 Then
                        _currentText = Messages.iut()
                    End If
                    If SharedState.KabeSyuturyokuData2Y(i, 1) = 24 Then
                        _currentText = Messages.iuu()
                    End If
                    If SharedState.KabeSyuturyokuData2Y(i, 1) = 25 Then
                        _currentText = Messages.iuv()
                    End If
                    If SharedState.KabeSyuturyokuData2Y(i, 1) = 26 Then
                        _currentText = Messages.iuw()
                    End If
                    If SharedState.KabeSyuturyokuData2Y(i, 1) = 27 Then
                        _currentText = Messages.iux()
                    End If
                    If SharedState.KabeSyuturyokuData2Y(i, 1) = 28 Then
                        _currentText = Messages.iuy()
                    End If
                    If SharedState.KabeSyuturyokuData2Y(i, 1) = 29 Then
                        _currentText = Messages.iuz()
                    End If
                    If SharedState.KabeSyuturyokuData2Y(i, 1) = 30 Then
                        _currentText = Messages.iva()
                    End If
                    If SharedState.KabeSyuturyokuData2Y(i, 1) = 31 Then
                        _currentText = Messages.ivb()
                    End If
                    If SharedState.KabeSyuturyokuData2Y(i, 1) = 32 Then
                        _currentText = Messages.ivc()
                    End If
                    If SharedState.KabeSyuturyokuData2Y(i, 1) = 33 Then
                        _currentText = Messages.ivd()
                    End If
                    If SharedState.KabeSyuturyokuData2Y(i, 1) = 34 Then
                        _currentText = Messages.ive()
                    End If
                    If SharedState.KabeSyuturyokuData2Y(i, 1) = 35 Then
                        _currentText = Messages.ivf()
                    End If
                    If SharedState.KabeSyuturyokuData2Y(i, 1) = 36 Then
                        _currentText = Messages.ivg()
                    End If
                    If SharedState.KabeSyuturyokuData2Y(i, 1) = 37 Then
                        _currentText = Messages.ivh()
                    End If
                    If SharedState.KabeSyuturyokuData2Y(i, 1) = 38 Then
                        _currentText = Messages.ivi()
                    End If
                    If SharedState.KabeSyuturyokuData2Y(i, 1) = 39 Then
                        _currentText = Messages.ivj()
                    End If
                    If SharedState.KabeSyuturyokuData2Y(i, 1) = 40 Then
                        _currentText = Messages.ivk()
                    End If
                    If Val(SharedState.KabeSyuturyokuData2Y(i, 12)) > 0 Then
                        Kouryo = ""
                        If SharedState.KabeSyuturyokuData2Y(i, 13) = 1 Then
                            Kouryo = Messages.ixd()
                        End If
                        If SharedState.KabeSyuturyokuData2Y(i, 13) = 2 Then
                            Kouryo = Messages.ixe()
                        End If
                        _currentText = _currentText & Kouryo
                    End If
                    If SharedState.TaiShindanKOHO = 2 And SharedState.KabeSyuturyokuData2Y(i, 1) = 100 Then
                        If SharedState.KabeSyuturyokuData2Y(i, 4) = 1 Then
                            _currentText = Messages.jnf()
                        ElseIf SharedState.KabeSyuturyokuData2Y(i, 4) = 2 Then
                            _currentText = Messages.jng()
                        ElseIf SharedState.KabeSyuturyokuData2Y(i, 4) = 3 Then
                            _currentText = Messages.jnh()
                        End If
                        If SharedState.KabeSyuturyokuData2Y(i, 3) = 1 Then
                            _currentText = _currentText & Messages.jni()
                        ElseIf SharedState.KabeSyuturyokuData2Y(i, 3) = 2 Then
                            _currentText = _currentText & Messages.jnj()
                        ElseIf SharedState.KabeSyuturyokuData2Y(i, 3) = 3 Then
                            _currentText = _currentText & Messages.jnk()
                        ElseIf SharedState.KabeSyuturyokuData2Y(i, 3) = 4 Then
                            _currentText = _currentText & Messages.jnl()
                        ElseIf SharedState.KabeSyuturyokuData2Y(i, 3) = 5 Then
                            _currentText = _currentText & Messages.jnm()
                        ElseIf SharedState.KabeSyuturyokuData2Y(i, 3) = 6 Then
                            _currentText = _currentText & Messages.jnn()
                        End If
                        If SharedState.KabeSyuturyokuData2Y(i, 7) = 30 Then
                            _currentText = _currentText & Messages.ixc()
                        Else
                            _currentText = _currentText & Messages.ixb()
                        End If
                    End If

                ElseIf _sectionIndex = 3 Then
                    ' Section 3 of the Y table uses the same mapping.
                    If SharedState.KabeSyuturyokuData3Y(i, 1) = 1 Then
                        _currentText = Messages.iqy()
                    End If
                    If SharedState.KabeSyuturyokuData3Y(i, 1) = 2 Then
                        _currentText = Messages.iqz()
                    End If
                    If SharedState.KabeSyuturyokuData3Y(i, 1) = 3 Then
                        _currentText = Messages.ira()
                    End If
                    If SharedState.KabeSyuturyokuData3Y(i, 1) = 4 Then
                        _currentText = Messages.irb()
                    End If
                    If SharedState.KabeSyuturyokuData3Y(i, 1) = 5 Then
                        _currentText = Messages.irc()
                    End If
                    If SharedState.KabeSyuturyokuData3Y(i, 1) = 6 Then
                        _currentText = Messages.ird()
                    End If
                    If SharedState.KabeSyuturyokuData3Y(i, 1) = 7 Then
                        _currentText = Messages.ire()
                    End If
                    If SharedState.KabeSyuturyokuData3Y(i, 1) = 8 Then
                        _currentText = Messages.irf()
                    End If
                    If SharedState.KabeSyuturyokuData3Y(i, 1) = 9 Then
                        _currentText = Messages.irg()
                    End If
                    If SharedState.KabeSyuturyokuData3Y(i, 1) = 10 Then
                        _currentText = Messages.irh()
                    End If
                    If SharedState.KabeSyuturyokuData3Y(i, 1) = 11 Then
                        _currentText = Messages.iri()
                    End If
                    If SharedState.KabeSyuturyokuData3Y(i, 1) = 12 Then
                        _currentText = Messages.irj()
                    End If
                    If SharedState.KabeSyuturyokuData3Y(i, 1) = 13 Then
                        _currentText = Messages.irk()
                    End If
                    If SharedState.KabeSyuturyokuData3Y(i, 1) = 14 Then
                        _currentText = Messages.qib()
                    End If
                    If SharedState.KabeSyuturyokuData3Y(i, 1) = 15 Then
                        _currentText = Messages.irl()
                    End If
                    If SharedState.KabeSyuturyokuData3Y(i, 1) = 16 Then
                        _currentText = Messages.irm()
                    End If
                    If SharedState.KabeSyuturyokuData3Y(i, 1) = 17 Then
                        _currentText = Messages.irn()
                    End If
                    If SharedState.KabeSyuturyokuData3Y(i, 1) = 18 Then
                        _currentText = Messages.iro()
                    End If
                    If SharedState.KabeSyuturyokuData3Y(i, 1) = 19 Then
                        _currentText = Messages.iup()
                    End If
                    If SharedState.KabeSyuturyokuData3Y(i, 1) = 20 Then
                        _currentText = Messages.iuq()
                    End If
                    If SharedState.KabeSyuturyokuData3Y(i, 1) = 21 Then
                        _currentText = Messages.iur()
                    End If
                    If SharedState.KabeSyuturyokuData3Y(i, 1) = 22 Then
                        _currentText = Messages.ius()
                    End If
                    If SharedState.KabeSyuturyokuData3Y(i, 1) = 23 Then
                        _currentText = Messages.iut()
                    End If
                    If SharedState.KabeSyuturyokuData3Y(i, 1) = 24 Then
                        _currentText = Messages.iuu()
                    End If
                    If SharedState.KabeSyuturyokuData3Y(i, 1) = 25 Then
                        _currentText = Messages.iuv()
                    End If
                    If SharedState.KabeSyuturyokuData3Y(i, 1) = 26 Then
                        _currentText = Messages.iuw()
                    End If
                    If SharedState.KabeSyuturyokuData3Y(i, 1) = 27 Then
                        _currentText = Messages.iux()
                    End If
                    If SharedState.KabeSyuturyokuData3Y(i, 1) = 28 Then
                        _currentText = Messages.iuy()
                    End If
                    If SharedState.KabeSyuturyokuData3Y(i, 1) = 29 Then
                        _currentText = Messages.iuz()
                    End If
                    If SharedState.KabeSyuturyokuData3Y(i, 1) = 30 Then
                        _currentText = Messages.iva()
                    End If
                    If SharedState.KabeSyuturyokuData3Y(i, 1) = 31 Then
                        _currentText = Messages.ivb()
                    End If
                    If SharedState.KabeSyuturyokuData3Y(i, 1) = 32 Then
                        _currentText = Messages.ivc()
                    End If
                    If SharedState.KabeSyuturyokuData3Y(i, 1) = 33 Then
                        _currentText = Messages.ivd()
                    End If
                    If SharedState.KabeSyuturyokuData3Y(i, 1) = 34 Then
                        _currentText = Messages.ive()
                    End If
                    If SharedState.KabeSyuturyokuData3Y(i, 1) = 35 Then
                        _currentText = Messages.ivf()
                    End If
                    If SharedState.KabeSyuturyokuData3Y(i, 1) = 36 Then
                        _currentText = Messages.ivg()
                    End If
                    If SharedState.KabeSyuturyokuData3Y(i, 1) = 37 Then
                        _currentText = Messages.ivh()
                    End If
                    If SharedState.KabeSyuturyokuData3Y(i, 1) = 38 Then
                        _currentText = Messages.ivi()
                    End If
                    If SharedState.KabeSyuturyokuData3Y(i, 1) = 39 Then
                        _currentText = Messages.ivj()
                    End If
                    If SharedState.KabeSyuturyokuData3Y(i, 1) = 40 Then
                        _currentText = Messages.ivk()
                    End If
                    If Val(SharedState.KabeSyuturyokuData3Y(i, 12)) > 0 Then
                        Kouryo = ""
                        If SharedState.KabeSyuturyokuData3Y(i, 13) = 1 Then
                            Kouryo = Messages.ixd()
                        End If
                        If SharedState.KabeSyuturyokuData3Y(i, 13) = 2 Then
                            Kouryo = Messages.ixe()
                        End If
                        _currentText = _currentText & Kouryo
                    End If
                    If SharedState.TaiShindanKOHO = 2 And SharedState.KabeSyuturyokuData3Y(i, 1) = 100 Then
                        If SharedState.KabeSyuturyokuData3Y(i, 4) = 1 Then
                            _currentText = Messages.jnf()
                        ElseIf SharedState.KabeSyuturyokuData3Y(i, 4) = 2 Then
                            _currentText = Messages.jng()
                        ElseIf SharedState.KabeSyuturyokuData3Y(i, 4) = 3 Then
                            _currentText = Messages.jnh()
                        End If
                        If SharedState.KabeSyuturyokuData3Y(i, 3) = 1 Then
                            _currentText = _currentText & Messages.jni()
                        ElseIf SharedState.KabeSyuturyokuData3Y(i, 3) = 2 Then
                            _currentText = _currentText & Messages.jnj()
                        ElseIf SharedState.KabeSyuturyokuData3Y(i, 3) = 3 Then
                            _currentText = _currentText & Messages.jnk()
                        ElseIf SharedState.KabeSyuturyokuData3Y(i, 3) = 4 Then
                            _currentText = _currentText & Messages.jnl()
                        ElseIf SharedState.KabeSyuturyokuData3Y(i, 3) = 5 Then
                            _currentText = _currentText & Messages.jnm()
                        ElseIf SharedState.KabeSyuturyokuData3Y(i, 3) = 6 Then
                            _currentText = _currentText & Messages.jnn()
                        End If
                        If SharedState.KabeSyuturyokuData3Y(i, 7) = 30 Then
                            _currentText = _currentText & Messages.ixc()
                        Else
                            _currentText = _currentText & Messages.ixb()
                        End If
                    End If
                End If
                sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
                ' Left-aligned at 32, as in the X table.
                kijun1 = SharedState.PLeft + 32
                kijun2 = _currentY + (i - st1 + 1) * 3
                g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)
                _currentText = ""
                ' Column 62 = 1 adds the jno mark right-aligned at 33.
                If _sectionIndex = 1 Then
                    ' A row whose column 62 is not 1 skips the jno mark.
                    If Val(SharedState.KabeSyuturyokuData1Y(i, 62)) <> 1 Then
                        GoTo KANAJUMP11
                    End If
                ElseIf _sectionIndex = 2 Then
                    If Val(SharedState.KabeSyuturyokuData2Y(i, 62)) <> 1 Then
                        GoTo KANAJUMP11
                    End If
                ElseIf _sectionIndex = 3 Then
                    If Val(SharedState.KabeSyuturyokuData3Y(i, 62)) <> 1 Then
                        GoTo KANAJUMP11
                    End If
                End If
                _currentText = Messages.jno()
                ' 7 point, moved 0.2 down, right-aligned at 33, as in the X table.
                fnt = New System.Drawing.Font(SharedState.InsatuFont, 7, FontStyle.Regular)
                sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
                kijun1 = SharedState.PLeft + 33 - sz1.Width
                kijun2 = _currentY + 0.2 + (i - st1 + 1) * 3
                g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)
' Both paths meet here, and the next line restores 8 point.
KANAJUMP11:
                fnt = New System.Drawing.Font(SharedState.InsatuFont, 8, FontStyle.Regular)

                ' Cleared so the notes build from an empty string.
                _currentText = ""
                ' Notes at 37 are only for rows whose column 12 is not positive. The 37.5 text
                ' below serves the rows with a positive column 12.
                If _sectionIndex = 1 Then
                    If Val(SharedState.KabeSyuturyokuData1Y(i, 12)) > 0 Then
                        GoTo KANAJUMP22
                    End If
                    ' A column-34 value of 0 indexes KabeYoso at -1, which raises an error into
                    ' ExitSub.
                    If Val(SharedState.KabeSyuturyokuData1Y(i, 31)) > 3.2 Then
                        Kouryo = SharedState.KabeYoso(SharedState.KabeSyuturyokuData1Y(i, 34) - 1, 1)
                        ' InStr > 0 means the looked-up text contains jnp. jnr is then chosen only
                        ' when it contains neither jnq nor ixn.
                        If InStr(Kouryo, Messages.jnp()) > 0 Then
                            If InStr(Kouryo, Messages.jnq()) > 0 Or InStr(Kouryo, Messages.ixn()) > 0 Then
                            Else
                                _currentText = Messages.jnr()
                            End If
                        End If
                    End If
                    ' Column 44 adds jns and column 33 adds jjw, each appended after any jnr.
                    If Val(SharedState.KabeSyuturyokuData1Y(i, 44)) > 0 Then
                        _currentText = _currentText & Messages.jns()
                    End If
                    If Val(SharedState.KabeSyuturyokuData1Y(i, 33)) > 0 Then
                        _currentText = _currentText & Messages.jjw()
                    End If

                ElseIf _sectionIndex = 2 Then
                    If Val(SharedState.KabeSyuturyokuData2Y(i, 12)) > 0 Then
                        GoTo KANAJUMP22
                    End If

                    If Val(SharedState.KabeSyuturyokuData2Y(i, 31)) > 3.2 Then
                        Kouryo = SharedState.KabeYoso(SharedState.KabeSyuturyokuData2Y(i, 34) - 1, 1)
                        If InStr(Kouryo, Messages.jnp()) > 0 Then
                            If InStr(Kouryo, Messages.jnq()) > 0 Or InStr(Kouryo, Messages.ixn()) > 0 Then
                            Else
                                _currentText = Messages.jnr()
                            End If
                        End If
                    End If
                    If Val(SharedState.KabeSyuturyokuData2Y(i, 44)) > 0 Then
                        _currentText = _currentText & Messages.jns()
                    End If
                    If Val(SharedState.KabeSyuturyokuData2Y(i, 33)) > 0 Then
                        _currentText = _currentText & Messages.jjw()
                    End If

                ElseIf _sectionIndex = 3 Then
                    If Val(SharedState.KabeSyuturyokuData3Y(i, 12)) > 0 Then
                        GoTo KANAJUMP22
                    End If

                    If Val(SharedState.KabeSyuturyokuData3Y(i, 31)) > 3.2 Then
                        Kouryo = SharedState.KabeYoso(SharedState.KabeSyuturyokuData3Y(i, 34) - 1, 1)
                        If InStr(Kouryo, Messages.jnp()) > 0 Then
                            If InStr(Kouryo, Messages.jnq()) > 0 Or InStr(Kouryo, Messages.ixn()) > 0 Then
                            Else
                                _currentText = Messages.jnr()
                            End If
                        End If
                    End If
                    If Val(SharedState.KabeSyuturyokuData3Y(i, 44)) > 0 Then
                        _currentText = _currentText & Messages.jns()
                    End If
                    If Val(SharedState.KabeSyuturyokuData3Y(i, 33)) > 0 Then
                        _currentText = _currentText & Messages.jjw()
                    End If
                End If
                ' With no notes collected, the 7-point draw is skipped.
                If _currentText = "" Then
                    GoTo KANAJUMP22
                End If
                fnt = New System.Drawing.Font(SharedState.InsatuFont, 7, FontStyle.Regular)
                sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
                kijun1 = SharedState.PLeft + 37
                ' 0.2 below the row's base line, as for the other 7-point text.
                kijun2 = _currentY + 0.2 + (i - st1 + 1) * 3
                g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)
' Reached with 7 or 8 point depending on the path; the next line sets 8.
KANAJUMP22:
                fnt = New System.Drawing.Font(SharedState.InsatuFont, 8, FontStyle.Regular)

                ' Rows that are not code 100 draw an empty string at this anchor.
                If SharedState.TaiShindanKOHO = 2 Then
                    ' Cleared so rows that are not code 100 draw an empty string.
                    _currentText = ""
                    If _sectionIndex = 1 And SharedState.KabeSyuturyokuData1Y(i, 1) = 100 Then
                        ' Column 60 = 1 selects jnt; any other value selects jnu.
                        If SharedState.KabeSyuturyokuData1Y(i, 60) = 1 Then
                            _currentText = Messages.jnt
                        Else
                            _currentText = Messages.jnu
                        End If
                    ElseIf _sectionIndex = 2 And SharedState.KabeSyuturyokuData2Y(i, 1) = 100 Then
                        If SharedState.KabeSyuturyokuData2Y(i, 60) = 1 Then
                            _currentText = Messages.jnt
                        Else
                            _currentText = Messages.jnu
                        End If
                    ElseIf _sectionIndex = 3 And SharedState.KabeSyuturyokuData3Y(i, 1) = 100 Then
                        If SharedState.KabeSyuturyokuData3Y(i, 60) = 1 Then
                            _currentText = Messages.jnt
                        Else
                            _currentText = Messages.jnu
                        End If
                    End If
                    fnt = New System.Drawing.Font(SharedState.InsatuFont, 7, FontStyle.Regular)
                    sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
                    kijun1 = SharedState.PLeft + 33 - sz1.Width
                    kijun2 = _currentY + 0.2 + (i - st1 + 1) * 3
                    g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)
                    fnt = New System.Drawing.Font(SharedState.InsatuFont, 8, FontStyle.Regular)
                End If

                ' The empty branches skip the column-12 text and the column-15 value for code-100
                ' rows under TaiShindanKOHO = 2.
                If SharedState.TaiShindanKOHO = 2 And _sectionIndex = 1 And SharedState.KabeSyuturyokuData1Y(i, 1) = 100 Then
                ElseIf SharedState.TaiShindanKOHO = 2 And _sectionIndex = 2 And SharedState.KabeSyuturyokuData2Y(i, 1) = 100 Then
                ElseIf SharedState.TaiShindanKOHO = 2 And _sectionIndex = 3 And SharedState.KabeSyuturyokuData3Y(i, 1) = 100 Then
                Else
                    ' Cleared so a column-13 value other than 1 or 2 draws nothing.
                    _currentText = ""
                    If _sectionIndex = 1 Then
                        If Val(SharedState.KabeSyuturyokuData1Y(i, 12)) = 0 Then
                            GoTo BB01
                        End If
                        ' Column 64 = 1 prints column 65 between jnv and jnw. Otherwise column 13
                        ' picks jnx for 1 or jny for 2.
                        If Val(SharedState.KabeSyuturyokuData1Y(i, 64)) = 1 Then
                            _currentText = Messages.jnv & Format(SharedState.KabeSyuturyokuData1Y(i, 65), Messages.ihk()) & Messages.jnw
                        Else
                            If SharedState.KabeSyuturyokuData1Y(i, 13) = 1 Then
                                _currentText = Messages.jnx()
                            End If
                            If SharedState.KabeSyuturyokuData1Y(i, 13) = 2 Then
                                _currentText = Messages.jny()
                            End If
                        End If
                    ElseIf _sectionIndex = 2 Then
                        If Val(SharedState.KabeSyuturyokuData2Y(i, 12)) = 0 Then
                            GoTo BB01
                        End If
                        If Val(SharedState.KabeSyuturyokuData2Y(i, 64)) = 1 Then
                            _currentText = Messages.jnv & Format(SharedState.KabeSyuturyokuData2Y(i, 65), Messages.ihk()) & Messages.jnw
                        Else
                            If SharedState.KabeSyuturyokuData2Y(i, 13) = 1 Then
                                _currentText = Messages.jnx()
                            End If
                            If SharedState.KabeSyuturyokuData2Y(i, 13) = 2 Then
                                _currentText = Messages.jny()
                            End If
                        End If
                    ElseIf _sectionIndex = 3 Then
                        If Val(SharedState.KabeSyuturyokuData3Y(i, 12)) = 0 Then
                            GoTo BB01
                        End If
                        If Val(SharedState.KabeSyuturyokuData3Y(i, 64)) = 1 Then
                            _currentText = Messages.jnv & Format(SharedState.KabeSyuturyokuData3Y(i, 65), Messages.ihk()) & Messages.jnw
                        Else
                            If SharedState.KabeSyuturyokuData3Y(i, 13) = 1 Then
                                _currentText = Messages.jnx()
                            End If
                            If SharedState.KabeSyuturyokuData3Y(i, 13) = 2 Then
                                _currentText = Messages.jny()
                            End If
                        End If
                    End If
                    ' 7 point for the text at 37.5, drawn without the 0.2 shift.
                    fnt = New System.Drawing.Font(SharedState.InsatuFont, 7, FontStyle.Regular)
                    sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
                    kijun1 = SharedState.PLeft + 37.5
                    kijun2 = _currentY + (i - st1 + 1) * 3
                    g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)
BB01:
                    ' Both paths reach the column-15 value at 8 point.
                    fnt = New System.Drawing.Font(SharedState.InsatuFont, 8, FontStyle.Regular)
                    If _sectionIndex = 1 Then
                        ' Same precedence as in the X table. Only code 200 blanks the cell here,
                        ' since code-100 rows under TaiShindanKOHO = 2 are already routed past
                        ' this block.
                        If SharedState.TaiShindanKOHO = 2 And SharedState.KabeSyuturyokuData1Y(i, 1) = 100 Or SharedState.KabeSyuturyokuData1Y(i, 1) = 200 Then
                            _currentText = ""
                        Else
                            ' Column 15 uses the ihk format.
                            _currentText = Format(SharedState.KabeSyuturyokuData1Y(i, 15), Messages.ihk())
                        End If
                    ElseIf _sectionIndex = 2 Then
                        If SharedState.TaiShindanKOHO = 2 And SharedState.KabeSyuturyokuData2Y(i, 1) = 100 Or SharedState.KabeSyuturyokuData2Y(i, 1) = 200 Then
                            _currentText = ""
                        Else
                            _currentText = Format(SharedState.KabeSyuturyokuData2Y(i, 15), Messages.ihk())
                        End If
                    ElseIf _sectionIndex = 3 Then
                        If SharedState.TaiShindanKOHO = 2 And SharedState.KabeSyuturyokuData3Y(i, 1) = 100 Or SharedState.KabeSyuturyokuData3Y(i, 1) = 200 Then
                            _currentText = ""
                        Else
                            _currentText = Format(SharedState.KabeSyuturyokuData3Y(i, 15), Messages.ihk())
                        End If
                    End If
                    If Len(_currentText) < 10 Then
                        _currentText = Space(10 - Len(_currentText)) & _currentText
                    End If
                    sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
                    ' Right-aligned at 56.
                    kijun1 = SharedState.PLeft + 56 - sz1.Width
                    kijun2 = _currentY + (i - st1 + 1) * 3
                    g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)
                End If
                ' The 6-point label at 58 takes the place of the column-15 value for code-100
                ' rows. Column 7 = 30 selects jnz; any other value selects joa.
                If _sectionIndex = 1 And SharedState.TaiShindanKOHO = 2 And SharedState.KabeSyuturyokuData1Y(i, 1) = 100 Then
                    If SharedState.KabeSyuturyokuData1Y(i, 7) = 30 Then
                        _currentText = Messages.jnz()
                    Else
                        _currentText = Messages.joa()
                    End If
                ElseIf _sectionIndex = 2 And SharedState.TaiShindanKOHO = 2 And SharedState.KabeSyuturyokuData2Y(i, 1) = 100 Then
                    If SharedState.KabeSyuturyokuData2Y(i, 7) = 30 Then
                        _currentText = Messages.jnz()
                    Else
                        _currentText = Messages.joa()
                    End If
                ElseIf _sectionIndex = 3 And SharedState.TaiShindanKOHO = 2 And SharedState.KabeSyuturyokuData3Y(i, 1) = 100 Then
                    If SharedState.KabeSyuturyokuData3Y(i, 7) = 30 Then
                        _currentText = Messages.jnz()
                    Else
                        _currentText = Messages.joa()
                    End If
                Else
                    GoTo KANAJUMP33
                End If
                ' 6 point, moved 0.5 down, right-aligned at 58.
                fnt = New System.Drawing.Font(SharedState.InsatuFont, 6, FontStyle.Regular)
                sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
                kijun1 = SharedState.PLeft + 58 - sz1.Width
                kijun2 = _currentY + 0.5 + (i - st1 + 1) * 3
                g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)
                fnt = New System.Drawing.Font(SharedState.InsatuFont, 8, FontStyle.Regular)
' Every row passes here with 8 point set.
KANAJUMP33:

                If _sectionIndex = 1 Then
                    ' Column 54 is printed unpadded with the ieo format.
                    _currentText = Format(SharedState.KabeSyuturyokuData1Y(i, 54), Messages.ieo())
                ElseIf _sectionIndex = 2 Then
                    _currentText = Format(SharedState.KabeSyuturyokuData2Y(i, 54), Messages.ieo())
                ElseIf _sectionIndex = 3 Then
                    _currentText = Format(SharedState.KabeSyuturyokuData3Y(i, 54), Messages.ieo())
                End If
                sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
                ' Right-aligned at 65.
                kijun1 = SharedState.PLeft + 65 - sz1.Width
                kijun2 = _currentY + (i - st1 + 1) * 3
                g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)

                ' Left-aligned at 74, directly after the right-aligned column-55 value.
                If _sectionIndex = 1 And SharedState.TaiShindanKOHO = 2 And SharedState.KabeSyuturyokuData1Y(i, 1) = 100 Then
                    If SharedState.KabeSyuturyokuData1Y(i, 7) = 30 Then
                        _currentText = Messages.job()
                    Else
                        _currentText = Messages.joc()
                    End If
                ElseIf _sectionIndex = 2 And SharedState.TaiShindanKOHO = 2 And SharedState.KabeSyuturyokuData2Y(i, 1) = 100 Then
                    If SharedState.KabeSyuturyokuData2Y(i, 7) = 30 Then
                        _currentText = Messages.job()
                    Else
                        _currentText = Messages.joc()
                    End If
                ElseIf _sectionIndex = 3 And SharedState.TaiShindanKOHO = 2 And SharedState.KabeSyuturyokuData3Y(i, 1) = 100 Then
                    If SharedState.KabeSyuturyokuData3Y(i, 7) = 30 Then
                        _currentText = Messages.job()
                    Else
                        _currentText = Messages.joc()
                    End If
                Else
                    GoTo KANAJUMP44
                End If
                ' 6 point, left-aligned at 74.
                fnt = New System.Drawing.Font(SharedState.InsatuFont, 6, FontStyle.Regular)
                sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
                kijun1 = SharedState.PLeft + 74
                kijun2 = _currentY + 0.5 + (i - st1 + 1) * 3
                g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)

                fnt = New System.Drawing.Font(SharedState.InsatuFont, 8, FontStyle.Regular)
' Every row continues here at 8 point.
KANAJUMP44:

                If _sectionIndex = 1 Then
                    ' Assigned without Format, as in the X table.
                    _currentText = SharedState.KabeSyuturyokuData1Y(i, 55)
                End If
                If _sectionIndex = 2 Then
                    _currentText = SharedState.KabeSyuturyokuData2Y(i, 55)
                End If
                If _sectionIndex = 3 Then
                    _currentText = SharedState.KabeSyuturyokuData3Y(i, 55)
                End If
                If Len(_currentText) < 10 Then
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                End If
                sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
                ' Right-aligned at 74.
                kijun1 = SharedState.PLeft + 74 - sz1.Width
                kijun2 = _currentY + (i - st1 + 1) * 3
                g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)
                ' Columns 45 and 46 are left out for code-100 rows under TaiShindanKOHO = 2. Both
                ' are empty when column 16 is 1 or 21 and column 22 is 1.
                If SharedState.TaiShindanKOHO = 2 And _sectionIndex = 1 And SharedState.KabeSyuturyokuData1Y(i, 1) = 100 Then
                ElseIf SharedState.TaiShindanKOHO = 2 And _sectionIndex = 2 And SharedState.KabeSyuturyokuData2Y(i, 1) = 100 Then
                ElseIf SharedState.TaiShindanKOHO = 2 And _sectionIndex = 3 And SharedState.KabeSyuturyokuData3Y(i, 1) = 100 Then
                Else
                    If _sectionIndex = 1 Then
                        ' Both cells are blank when column 16 is 1 or 21 and column 22 is 1.
                        If (SharedState.KabeSyuturyokuData1Y(i, 16) = 1 Or SharedState.KabeSyuturyokuData1Y(i, 16) = 21) And SharedState.KabeSyuturyokuData1Y(i, 22) = 1 Then
                            _currentText = ""
                        Else
                            _currentText = Format(SharedState.KabeSyuturyokuData1Y(i, 45), Messages.idb())
                        End If
                    ElseIf _sectionIndex = 2 Then
                        If (SharedState.KabeSyuturyokuData2Y(i, 16) = 1 Or SharedState.KabeSyuturyokuData2Y(i, 16) = 21) And SharedState.KabeSyuturyokuData2Y(i, 22) = 1 Then
                            _currentText = ""
                        Else
                            _currentText = Format(SharedState.KabeSyuturyokuData2Y(i, 45), Messages.idb())
                        End If
                    ElseIf _sectionIndex = 3 Then
                        If (SharedState.KabeSyuturyokuData3Y(i, 16) = 1 Or SharedState.KabeSyuturyokuData3Y(i, 16) = 21) And SharedState.KabeSyuturyokuData3Y(i, 22) = 1 Then
                            _currentText = ""
                        Else
                            _currentText = Format(SharedState.KabeSyuturyokuData3Y(i, 45), Messages.idb())
                        End If
                    End If
                    If Len(_currentText) < 10 Then
                        _currentText = Space(10 - Len(_currentText)) & _currentText
                    End If
                    sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
                    ' Right-aligned at 82.
                    kijun1 = SharedState.PLeft + 82 - sz1.Width
                    kijun2 = _currentY + (i - st1 + 1) * 3
                    g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)
                    If _sectionIndex = 1 Then
                        If (SharedState.KabeSyuturyokuData1Y(i, 16) = 1 Or SharedState.KabeSyuturyokuData1Y(i, 16) = 21) And SharedState.KabeSyuturyokuData1Y(i, 22) = 1 Then
                            _currentText = ""
                        Else
                            ' Column 46 uses ieo, column 45 idb.
                            _currentText = Format(SharedState.KabeSyuturyokuData1Y(i, 46), Messages.ieo())
                        End If
                    ElseIf _sectionIndex = 2 Then
                        If (SharedState.KabeSyuturyokuData2Y(i, 16) = 1 Or SharedState.KabeSyuturyokuData2Y(i, 16) = 21) And SharedState.KabeSyuturyokuData2Y(i, 22) = 1 Then
                            _currentText = ""
                        Else
                            _currentText = Format(SharedState.KabeSyuturyokuData2Y(i, 46), Messages.ieo())
                        End If
                    ElseIf _sectionIndex = 3 Then
                        If (SharedState.KabeSyuturyokuData3Y(i, 16) = 1 Or SharedState.KabeSyuturyokuData3Y(i, 16) = 21) And SharedState.KabeSyuturyokuData3Y(i, 22) = 1 Then
                            _currentText = ""
                        Else
                            _currentText = Format(SharedState.KabeSyuturyokuData3Y(i, 46), Messages.ieo())
                        End If
                    End If
                    If Len(_currentText) < 10 Then
                        _currentText = Space(10 - Len(_currentText)) & _currentText
                    End If
                    sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
                    ' Right-aligned at 91.
                    kijun1 = SharedState.PLeft + 91 - sz1.Width
                    kijun2 = _currentY + (i - st1 + 1) * 3
                    g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)
                End If
                ' Only code-100 rows under TaiShindanKOHO = 2 get the jod label.
                If _sectionIndex = 1 And SharedState.TaiShindanKOHO = 2 And SharedState.KabeSyuturyokuData1Y(i, 1) = 100 Then
                ElseIf _sectionIndex = 2 And SharedState.TaiShindanKOHO = 2 And SharedState.KabeSyuturyokuData2Y(i, 1) = 100 Then
                ElseIf _sectionIndex = 3 And SharedState.TaiShindanKOHO = 2 And SharedState.KabeSyuturyokuData3Y(i, 1) = 100 Then
                Else
                    GoTo KANAJUMP55
                End If
                fnt = New System.Drawing.Font(SharedState.InsatuFont, 6, FontStyle.Regular)
                _currentText = Messages.jod()
                sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
                ' Right-aligned at 93.
                kijun1 = SharedState.PLeft + 93 - sz1.Width
                kijun2 = _currentY + 0.5 + (i - st1 + 1) * 3
                g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)
                fnt = New System.Drawing.Font(SharedState.InsatuFont, 8, FontStyle.Regular)
KANAJUMP55:
                If _sectionIndex = 1 Then
                    ' Column 17 is centred on 97.
                    _currentText = Format(SharedState.KabeSyuturyokuData1Y(i, 17), Messages.ieo())
                ElseIf _sectionIndex = 2 Then
                    _currentText = Format(SharedState.KabeSyuturyokuData2Y(i, 17), Messages.ieo())
                ElseIf _sectionIndex = 3 Then
                    _currentText = Format(SharedState.KabeSyuturyokuData3Y(i, 17), Messages.ieo())
                End If
                sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
                kijun1 = SharedState.PLeft + 97 - sz1.Width / 2
                kijun2 = _currentY + (i - st1 + 1) * 3
                g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)
                If _sectionIndex = 1 Then
                    ' Column 20 uses ieo and is right-aligned at 112.
                    _currentText = Format(SharedState.KabeSyuturyokuData1Y(i, 20), Messages.ieo())
                End If
                If _sectionIndex = 2 Then
                    _currentText = Format(SharedState.KabeSyuturyokuData2Y(i, 20), Messages.ieo())
                End If
                If _sectionIndex = 3 Then
                    _currentText = Format(SharedState.KabeSyuturyokuData3Y(i, 20), Messages.ieo())
                End If
                If Len(_currentText) < 10 Then
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                End If
                sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
                kijun1 = SharedState.PLeft + 112 - sz1.Width
                kijun2 = _currentY + (i - st1 + 1) * 3
                g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)

                If _sectionIndex = 1 Then
                    ' Column 21 is assigned without Format and right-aligned at 124.
                    _currentText = SharedState.KabeSyuturyokuData1Y(i, 21)
                End If
                If _sectionIndex = 2 Then
                    _currentText = SharedState.KabeSyuturyokuData2Y(i, 21)
                End If
                If _sectionIndex = 3 Then
                    _currentText = SharedState.KabeSyuturyokuData3Y(i, 21)
                End If
                If Len(_currentText) < 10 Then
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                End If
                sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
                kijun1 = SharedState.PLeft + 124 - sz1.Width
                kijun2 = _currentY + (i - st1 + 1) * 3
                g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)

                If _sectionIndex = 1 Then
                    ' Column 26 uses idb and is right-aligned at 141.
                    _currentText = Format(SharedState.KabeSyuturyokuData1Y(i, 26), Messages.idb())
                End If
                If _sectionIndex = 2 Then
                    _currentText = Format(SharedState.KabeSyuturyokuData2Y(i, 26), Messages.idb())
                End If
                If _sectionIndex = 3 Then
                    _currentText = Format(SharedState.KabeSyuturyokuData3Y(i, 26), Messages.idb())
                End If
                ' Same unguarded 15-character padding as in the X table. A longer value raises an
                ' error into ExitSub.
                _currentText = Space(15 - Len(_currentText)) & _currentText
                sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
                kijun1 = SharedState.PLeft + 141 - sz1.Width
                kijun2 = _currentY + (i - st1 + 1) * 3
                g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)

                If _sectionIndex = 1 Then
                    ' Column 27 uses ihk and is right-aligned at 155.
                    _currentText = Format(SharedState.KabeSyuturyokuData1Y(i, 27), Messages.ihk())
                End If
                If _sectionIndex = 2 Then
                    _currentText = Format(SharedState.KabeSyuturyokuData2Y(i, 27), Messages.ihk())
                End If
                If _sectionIndex = 3 Then
                    _currentText = Format(SharedState.KabeSyuturyokuData3Y(i, 27), Messages.ihk())
                End If
                If Len(_currentText) < 10 Then
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                End If
                sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
                kijun1 = SharedState.PLeft + 155 - sz1.Width
                kijun2 = _currentY + (i - st1 + 1) * 3
                g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)

                If _sectionIndex = 1 Then
                    ' Column 28 uses idb and is right-aligned at 170.
                    _currentText = Format(SharedState.KabeSyuturyokuData1Y(i, 28), Messages.idb())
                End If
                If _sectionIndex = 2 Then
                    _currentText = Format(SharedState.KabeSyuturyokuData2Y(i, 28), Messages.idb())
                End If
                If _sectionIndex = 3 Then
                    _currentText = Format(SharedState.KabeSyuturyokuData3Y(i, 28), Messages.idb())
                End If
                ' Padded to 15 characters with no length check, as column 26 is.
                _currentText = Space(15 - Len(_currentText)) & _currentText
                sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
                kijun1 = SharedState.PLeft + 170 - sz1.Width
                kijun2 = _currentY + (i - st1 + 1) * 3
                g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)

                ' Code-100 rows under TaiShindanKOHO = 2 never print column 49.
                If SharedState.TaiShindanKOHO = 2 And _sectionIndex = 1 And SharedState.KabeSyuturyokuData1Y(i, 1) = 100 Then
                    ' Code-100 rows skip straight to the end of the row.
                    GoTo KANAJUMP77
                ElseIf SharedState.TaiShindanKOHO = 2 And _sectionIndex = 2 And SharedState.KabeSyuturyokuData2Y(i, 1) = 100 Then
                    GoTo KANAJUMP77
                ElseIf SharedState.TaiShindanKOHO = 2 And _sectionIndex = 3 And SharedState.KabeSyuturyokuData3Y(i, 1) = 100 Then
                    GoTo KANAJUMP77
                End If
                ' Column 49 prints only under KanaKeisanCHK = 1, and only for rows whose column 12
                ' is not positive.
                If SharedState.KanaKeisanCHK = 1 Then
                    ' Rows with a positive column 12 leave the 177 column empty.
                    If _sectionIndex = 1 Then
                        If Val(SharedState.KabeSyuturyokuData1Y(i, 12)) > 0 Then
                            GoTo KANAJUMP77
                        End If
                    ElseIf _sectionIndex = 2 Then
                        If Val(SharedState.KabeSyuturyokuData2Y(i, 12)) > 0 Then
                            GoTo KANAJUMP77
                        End If
                    ElseIf _sectionIndex = 3 Then
                        If Val(SharedState.KabeSyuturyokuData3Y(i, 12)) > 0 Then
                            GoTo KANAJUMP77
                        End If
                    End If
                    If _sectionIndex = 1 Then
                        ' Column 49 uses idb and is centred on 177.
                        _currentText = Format(SharedState.KabeSyuturyokuData1Y(i, 49), Messages.idb())
                    End If
                    If _sectionIndex = 2 Then
                        _currentText = Format(SharedState.KabeSyuturyokuData2Y(i, 49), Messages.idb())
                    End If
                    If _sectionIndex = 3 Then
                        _currentText = Format(SharedState.KabeSyuturyokuData3Y(i, 49), Messages.idb())
                    End If
                    sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
                    kijun1 = SharedState.PLeft + 177 - sz1.Width / 2
                    kijun2 = _currentY + (i - st1 + 1) * 3
                    g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)

                End If
' Every skip above ends only the current row.
KANAJUMP77:

            Next i
        End If

        ' When a For loop ends, i holds st2 + 1, or st1 if no row ran. This step therefore moves
        ' past every drawn row, one more 3-unit pitch, and a 2-unit gap. Example: rows 1 to 67 end
        ' with i = 68, so 68 * 3 + 2 = 206. With zero rows, i = 1, so 3 + 2 = 5. Anything that
        ' changes i between Next and this line shifts everything below.
        _currentY = _currentY + 2 + ((i - st1 + 1) * 3)
        ' Records the row-to-totals separator here; it is drawn after the frame. Example: with 10
        ' rows after a rule at R, rows sit at R + 1.5 to R + 28.5, and the separator lands at R -
        ' 1.5 + 2 + 33 = R + 33.5.
        _blockStartY = _currentY
        ' Sheet 3 holds only the first 67 rows. It gets no totals block, and _currentY stays just
        ' below the last row. The totals appear after the rows from 68 onward.
        If _sheetCount = 3 Then

        Else

            ' Totals block: the labels sit 3 below the row separator and the sums 4 lower. The
            ' bottom rule comes 3 after that, 10 below the separator in all.
            fontsize = 9
            ' The totals use 9 point, the same size as the header.
            fnt = New System.Drawing.Font(SharedState.InsatuFont, fontsize, FontStyle.Regular)
            ' The label line is centred 3 below the separator.
            _currentY = _currentY + 3

            _currentText = Messages.joe()
            sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
            ' joe is left-aligned at 5, near the frame's left edge.
            kijun1 = SharedState.PLeft + 5
            kijun2 = _currentY - sz1.Height / 2
            g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)

            _currentText = Messages.jof()
            sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
            ' jof is right-aligned at 112, over the first sum.
            kijun1 = SharedState.PLeft + 112 - sz1.Width
            kijun2 = _currentY - sz1.Height / 2
            g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)

            _currentText = Messages.jog()
            sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
            ' jog is right-aligned at 124, over the second sum.
            kijun1 = SharedState.PLeft + 124 - sz1.Width
            kijun2 = _currentY - sz1.Height / 2
            g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)

            If _isAlternate Then
                ' joh or joi is right-aligned at 145, four units right of the third sum's edge at
                ' 141.
                _currentText = Messages.joh()
            Else
                _currentText = Messages.joi()
            End If
            sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
            kijun1 = SharedState.PLeft + 145 - sz1.Width
            kijun2 = _currentY - sz1.Height / 2
            g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)

            If _isAlternate Then
                ' joj or jok is right-aligned at 174, four units right of the fourth sum's edge at
                ' 170.
                _currentText = Messages.joj()
            Else
                _currentText = Messages.jok()
            End If
            sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
            kijun1 = SharedState.PLeft + 174 - sz1.Width
            kijun2 = _currentY - sz1.Height / 2
            g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)

            ' Only the 170.5 anchor gets jle here, half a unit right of where it sits in the
            ' header.
            _currentText = Messages.jle()
            sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
            ' The y puts the whole text above the label line, as in the header.
            kijun1 = SharedState.PLeft + 170.5 - sz1.Width
            kijun2 = _currentY - sz1.Height - 1.5
            g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)

            fontsize = 7
            ' 7-point mark left-aligned at 170.5, with its bottom on the label line.
            fnt = New System.Drawing.Font(SharedState.InsatuFont, fontsize, FontStyle.Regular)
            _currentText = Messages.hno()
            sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
            kijun1 = SharedState.PLeft + 170.5
            kijun2 = _currentY - sz1.Height
            g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)
            fontsize = 9
            ' Back to 9 point for the sums.
            fnt = New System.Drawing.Font(SharedState.InsatuFont, fontsize, FontStyle.Regular)

            ' The sum line is 4 below the label line.
            _currentY += 4
            If _isAlternate Then
                ' The first sum goes through the ieo pattern, the second is printed unformatted,
                ' and the last two use idb. All four are padded to 15 characters with no length
                ' check, so a longer text raises an error into ExitSub.
                _currentText = Format(SharedState.SumKabeRyoXK(_sectionIndex), Messages.ieo())
                _currentText = Space(15 - Len(_currentText)) & _currentText
                sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
                ' Right-aligned at 112, the same edge as column 20 in the rows.
                kijun1 = SharedState.PLeft + 112 - sz1.Width
                kijun2 = _currentY - sz1.Height / 2
                g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)

                ' Assigned without Format, so the value's own conversion to text is printed.
                _currentText = SharedState.SumKabeRyoX(_sectionIndex)
                _currentText = Space(15 - Len(_currentText)) & _currentText
                sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
                ' Right-aligned at 124, the same edge as column 21.
                kijun1 = SharedState.PLeft + 124 - sz1.Width
                kijun2 = _currentY - sz1.Height / 2
                g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)

                ' idb format, right-aligned at 141 below.
                _currentText = Format(SharedState.SumKabeKryoriX(_sectionIndex), Messages.idb())
                _currentText = Space(15 - Len(_currentText)) & _currentText
                sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
                ' Same edge as column 26 in the rows.
                kijun1 = SharedState.PLeft + 141 - sz1.Width
                kijun2 = _currentY - sz1.Height / 2
                g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)

                ' idb format, right-aligned at 170 below.
                _currentText = Format(SharedState.SumKabeNejiriX(_sectionIndex), Messages.idb())
                _currentText = Space(15 - Len(_currentText)) & _currentText
                sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
                ' Same edge as column 28 in the rows.
                kijun1 = SharedState.PLeft + 170 - sz1.Width
                kijun2 = _currentY - sz1.Height / 2
                g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)
            Else
                ' Same four sums for the Y direction, with the same formats and the same unguarded
                ' padding to 15 characters.
                _currentText = Format(SharedState.SumKabeRyoYK(_sectionIndex), Messages.ieo())
                _currentText = Space(15 - Len(_currentText)) & _currentText
                sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
                ' Right-aligned at 112.
                kijun1 = SharedState.PLeft + 112 - sz1.Width
                kijun2 = _currentY - sz1.Height / 2
                g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)

                ' Assigned without Format, as in the X branch.
                _currentText = SharedState.SumKabeRyoY(_sectionIndex)
                _currentText = Space(15 - Len(_currentText)) & _currentText
                sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
                ' Right-aligned at 124.
                kijun1 = SharedState.PLeft + 124 - sz1.Width
                kijun2 = _currentY - sz1.Height / 2
                g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)

                _currentText = Format(SharedState.SumKabeKryoriY(_sectionIndex), Messages.idb())
                _currentText = Space(15 - Len(_currentText)) & _currentText
                sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
                ' Right-aligned at 141.
                kijun1 = SharedState.PLeft + 141 - sz1.Width
                kijun2 = _currentY - sz1.Height / 2
                g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)

                _currentText = Format(SharedState.SumKabeNejiriY(_sectionIndex), Messages.idb())
                _currentText = Space(15 - Len(_currentText)) & _currentText
                sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
                ' Right-aligned at 170.
                kijun1 = SharedState.PLeft + 170 - sz1.Width
                kijun2 = _currentY - sz1.Height / 2
                g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)

            End If

            fontsize = 7
            ' Both notes below are set in 7 point.
            fnt = New System.Drawing.Font(SharedState.InsatuFont, fontsize, FontStyle.Regular)
            ' jol sits 3 above jom. Both start at 32, close to the label line and the sum line.
            _currentText = Messages.jol()
            sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
            kijun1 = SharedState.PLeft + 32
            ' Centred 3 above the sum line, which is level with the label line.
            kijun2 = _currentY - 3 - sz1.Height / 2
            g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)

            _currentText = Messages.jom()
            sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
            kijun1 = SharedState.PLeft + 32
            ' Centred on the sum line.
            kijun2 = _currentY - sz1.Height / 2
            g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)

            fontsize = 9
            fnt = New System.Drawing.Font(SharedState.InsatuFont, fontsize, FontStyle.Regular)
            ' Closes the totals block. _currentY now sits where the bottom rule is drawn, 10 below
            ' the separator.
            _currentY += 3
        End If

        ' The frame's bottom and sides are drawn last because its height is known only now. Its
        ' top is the rule drawn at _startY at the start. Only the left and right sides are drawn
        ' as vertical lines.
        Pen1.Width = 0.3
        ' Bottom rule at _currentY. On sheet 3 this is 2 + 3 below the last row's base line.
        g.DrawLine(Pen1, CSng(SharedState.PLeft), _currentY, SharedState.PLeft + 181, _currentY)
        g.DrawLine(Pen1, CSng(SharedState.PLeft), _startY, CSng(SharedState.PLeft), _currentY)
        g.DrawLine(Pen1, CSng(SharedState.PLeft + 181), _startY, CSng(SharedState.PLeft + 181), _currentY)
        ' The separator uses the thin rule weight, like the inner rules.
        Pen1.Width = 0.1
        ' The rule between the rows and the totals is left out on sheet 3 because no totals follow
        ' there.
        If _sheetCount <> 3 Then
            ' Drawn at the y recorded right after the rows, which lies between the last row and
            ' the labels.
            g.DrawLine(Pen1, CSng(SharedState.PLeft), _blockStartY, SharedState.PLeft + 181, _blockStartY)
        End If
        fontsize = 8
        ' The line under the frame is set in 8 point.
        fnt = New System.Drawing.Font(SharedState.InsatuFont, fontsize, FontStyle.Regular)
        ' Drawn 2.5 below the bottom rule without moving _currentY. The caller has to leave room
        ' for this line and the warning beside it.
        _currentText = Messages.jon()
        sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
        ' jon is left-aligned at 5.
        kijun1 = SharedState.PLeft + 5
        ' Centred 2.5 below the bottom rule. _currentY is not moved, so the caller continues from
        ' the rule.
        kijun2 = _currentY + 2.5 - sz1.Height / 2
        g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)
        ' This test does not depend on _sheetCount, so the warning also prints under sheet 3,
        ' where the totals are not shown. It appears only when the first sum is strictly below the
        ' second; equal sums draw nothing.
        If _isAlternate Then
            If SharedState.SumKabeRyoXK(_sectionIndex) < SharedState.SumKabeRyoXMU(_sectionIndex) Then
                _currentText = Messages.joo()
                sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
                ' joo is left-aligned at 115, on the same line as jon.
                kijun1 = SharedState.PLeft + 115
                kijun2 = _currentY + 2.5 - sz1.Height / 2
                g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)
            End If
        Else
            ' The Y comparison uses SumKabeRyoYK and SumKabeRyoYMU for the same section.
            If SharedState.SumKabeRyoYK(_sectionIndex) < SharedState.SumKabeRyoYMU(_sectionIndex) Then
                _currentText = Messages.joo()
                sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
                kijun1 = SharedState.PLeft + 115
                kijun2 = _currentY + 2.5 - sz1.Height / 2
                g.DrawString(_currentText, fnt, Brushes.Black, kijun1, kijun2)
            End If
        End If


        ' Keeps the normal path out of the handler below, so the notice appears only after an
        ' error.
        Exit Sub
' Only On Error reaches this point. The notice is centred on x = 105 and y = PTop + 140, whatever
' PLeft and _currentY are. _currentY and _sheetCount keep the values they had when the error was
' raised. An error raised while this handler runs is not trapped here and goes to the caller.
ExitSub:
        fontsize = 72
        ' The same face, 72-point bold and silver brush that PrintPage uses for its watermark
        ' lines.
        fnt = New System.Drawing.Font(Messages.ә(), fontsize, FontStyle.Bold)
        _currentText = Messages.iqx()
        sz1 = g.MeasureString(_currentText, fnt, 5000, stringFormat1)
        ' Centres the text on 105. Example: a 60-wide notice starts at 105 - 30 = 75.
        kijun1 = (105 - sz1.Width / 2)
        ' PTop + 140 is the middle of PrintPage's five watermark rows, at offsets 40 to 240, and x
        ' = 105 is the centre PrintPage uses for those rows when _layoutMode is not 1.4.
        kijun2 = SharedState.PTop + 140 - (sz1.Height / 2)
        g.DrawString(_currentText, fnt, Brushes.Silver, kijun1, kijun2)
    End Sub


End Class
End Namespace
