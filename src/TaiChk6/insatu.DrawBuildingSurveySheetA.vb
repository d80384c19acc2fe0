Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits Form

    ''' <summary>
    ''' Draws one report page onto g as a ruled form. _currentY moves down the page row by row. Most
    ''' rows are 5 units tall: adding 2.5 reaches the text centre line, and adding 2.5 more reaches
    ''' the rule under it. X positions are offsets from SharedState.PLeft, and the table is 180
    ''' units wide. Saved Y positions (_startY, _bottomOffset, _blockStartY, _columnWidth) mark
    ''' where vertical rules begin, so each vertical is drawn only after the rows it crosses. Any
    ''' runtime error jumps to errhandle, which keeps what was already drawn and prints a large grey
    ''' notice over it.
    ''' </summary>
    Private Sub DrawBuildingSurveySheetA(ByVal g As Graphics)

        ' RGB builds an OLE colour value, which ColorTranslator.FromOle converts. Both the pen and
        ' the brush start black.
        Dim HaniPen As New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        ' The brush is only used to paint the grey band in the non-type-2 header. Every string on
        ' the page is drawn with the stock Brushes.Black or Brushes.Silver, and those stock
        ' brushes are not among the objects disposed at the end.
        Dim sb As New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
        ' fontsize only feeds the Font constructor. Changing it alone has no effect on drawing,
        ' which is why each size change below is followed by disposing PrintFont and building a
        ' new Font from the new size.
        Dim fontsize As Single = 9
        ' PrintFont is replaced several times as the size changes. Each replacement disposes the
        ' previous Font first, so only one of these Font objects is live at a time, and the last
        ' one is disposed on both the normal and the error exit.
        Dim PrintFont As New Font(SharedState.InsatuFont, fontsize, FontStyle.Regular)    '印刷フォント
        ' printPosisionX and printPosisionY hold the top-left point passed to each DrawString.
        ' Every placement below computes them fresh from a fixed offset, the current row centre
        ' and, where centring is needed, the latest measurement.
        Dim printPosisionX As Single
        Dim printPosisionY As Single
        ' A default StringFormat that is passed only to MeasureString. The DrawString calls take
        ' just a font, a brush and a point, with no format argument.
        Dim sformat As New StringFormat
        ' Dim with an upper bound of 4 gives five Single slots, 0 through 4. The grey fill reads
        ' slots 1 to 4 as its rectangle.
        Dim drapos(4) As Single
        ' One SizeF is shared by every measurement on the page. Text that is drawn without its own
        ' MeasureString is centred vertically with whatever height the last measurement left here,
        ' so measuring anything in a different font changes those placements.
        Dim sizeF1 As SizeF

        ' From here on, any error jumps to errhandle, whether it comes from drawing or from
        ' reading SharedState.EhimeSyosiki. Rows drawn before the error stay on the page under the
        ' notice.
        On Error GoTo errhandle

        ' Report type 2 gets a 10-unit header with a 12pt title at the left and two labelled boxes
        ' on the right. Every other type gets a grey band with a centred 16pt title. Both branches
        ' leave _currentY at SharedState.PTop + 10.
        If SharedState.HokokusyoBango = 2 Then

            ' The header frame uses the 0.3 width. The pen switches to 0.1 only after the header's
            ' bottom rule, for the box verticals.
            HaniPen.Width = 0.3

            ' Both branches start at SharedState.PTop and set _startY there, for the header's own
            ' verticals.
            _currentY = SharedState.PTop
            _startY = _currentY
            '頭の横線（左,上,幅,長さ）
            g.DrawLine(HaniPen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

            ' The title of this header is set at 12pt. The font returns to 9pt before the two box
            ' labels and their items are measured.
            fontsize = 12
            ' Disposing before the reassignment releases the 9pt font created at the top. Without
            ' it the old Font would stay unreleased until garbage collection, since the reference
            ' is overwritten on the next line.
            PrintFont.Dispose()
            PrintFont = New Font(SharedState.InsatuFont, fontsize, FontStyle.Regular)    '印刷フォント
            _currentText = Messages.kdd
            ' 5000 is the layout width for measuring. A single line narrower than that measures
            ' without wrapping, giving the full width used for centring.
            sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)

            ' The title is left-aligned 5 units in from the left edge, so only sizeF1.Height from
            ' the measurement is used. Nothing limits its width before the first box vertical at
            ' 110.
            printPosisionX = SharedState.PLeft + 5
            ' +5 is half the 10-unit header height, so the text is centred vertically in the band.
            printPosisionY = _currentY + 5 - sizeF1.Height / 2
            ' The title sits in the open 0-110 part of the header band, which no vertical splits.
            g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

            ' Back to 9pt, so the two box labels and items 454 and 455 use the same size as the
            ' table text.
            fontsize = 9
            PrintFont.Dispose()
            PrintFont = New Font(SharedState.InsatuFont, fontsize, FontStyle.Regular)    '印刷フォント
            ' This label is measured so that its width can centre it in the 110-123 box.
            _currentText = Messages.ªΙ
            sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
            ' 116.5 is the midpoint between the verticals at 110 and 123, and 151.5 (at 59) is the
            ' midpoint between 145 and 158.
            printPosisionX = SharedState.PLeft + 116.5 - sizeF1.Width / 2
            printPosisionY = _currentY + 5 - sizeF1.Height / 2
            g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

            ' Item 454 is measured only for its height. It is left-aligned at 125, and nothing
            ' here limits its width within the 123-145 box.
            _currentText = SharedState.EhimeSyosiki(454)
            sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
            ' Item 454 starts 2 units right of the vertical at 123. Item 455 (at 65) likewise
            ' starts 2 units right of 158.
            printPosisionX = SharedState.PLeft + 125
            printPosisionY = _currentY + 5 - sizeF1.Height / 2
            g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

            ' The second label is measured and centred like the first, here in the 145-158 box.
            _currentText = Messages.ªΚ
            sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
            printPosisionX = SharedState.PLeft + 151.5 - sizeF1.Width / 2
            printPosisionY = _currentY + 5 - sizeF1.Height / 2
            g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

            ' Item 455 is placed like item 454, left-aligned at 160 in the 158-180 box and
            ' measured only for its height.
            _currentText = SharedState.EhimeSyosiki(455)
            sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
            printPosisionX = SharedState.PLeft + 160
            printPosisionY = _currentY + 5 - sizeF1.Height / 2
            g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

            ' The header row is 10 units tall, twice the normal row height.
            _currentY = _currentY + 10

            ' The pen is still 0.3 here, so the header band is closed above and below with thick
            ' rules before the thin verticals are drawn.
            g.DrawLine(HaniPen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

            ' Thin from here for all five header verticals, which share the same -10 reach back to
            ' the top rule.
            HaniPen.Width = 0.1
            ' -10 reaches back to the top rule, so these verticals cross only the header band.
            g.DrawLine(HaniPen, SharedState.PLeft + 110, _currentY - 10, SharedState.PLeft + 110, _currentY)
            ' For example, with PTop at 20 the header's top rule is at 20 and its bottom rule at
            ' 30, so each of these verticals spans 20 to 30.
            g.DrawLine(HaniPen, SharedState.PLeft + 123, _currentY - 10, SharedState.PLeft + 123, _currentY)
            g.DrawLine(HaniPen, SharedState.PLeft + 145, _currentY - 10, SharedState.PLeft + 145, _currentY)
            g.DrawLine(HaniPen, SharedState.PLeft + 158, _currentY - 10, SharedState.PLeft + 158, _currentY)
            ' The vertical at 180 closes the right side of the header. It is drawn thin, like the
            ' box separators, rather than at the 0.3 used for the header's horizontal rules.
            g.DrawLine(HaniPen, SharedState.PLeft + 180, _currentY - 10, SharedState.PLeft + 180, _currentY)


        Else
            ' The same 0.3 width as in the type 2 branch, used for the frame around the grey band.
            HaniPen.Width = 0.3

            ' As in the type 2 branch, the header starts at PTop, so both header styles occupy the
            ' same 10 units at the top of the page.
            _currentY = SharedState.PTop
            _startY = _currentY

            '塗色
            sb.Color = ColorTranslator.FromOle(RGB(208, 208, 208))
            ' drapos is filled from index 1 as left, top, width and height. The band is 180 wide
            ' and 10 high, the same as the header row.
            drapos(1) = SharedState.PLeft
            ' With PTop at 20 and PLeft at 15, the band covers X 15 to 195 and Y 20 to 30.
            drapos(2) = _currentY
            drapos(3) = 180
            drapos(4) = 10

            ' The grey fill must be painted before the rules and title. Painted later, it would
            ' cover the top rule and the text.
            g.FillRectangle(sb, drapos(1), drapos(2), drapos(3), drapos(4))    '塗色

            '頭の横線（左,上,幅,長さ）
            g.DrawLine(HaniPen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

            ' 16pt here, against 12pt for the type 2 title, and centred across the full width
            ' rather than left-aligned.
            fontsize = 16
            PrintFont.Dispose()
            PrintFont = New Font(SharedState.InsatuFont, fontsize, FontStyle.Regular)    '印刷フォント
            _currentText = Messages.kde
            ' Measured so that both its width, for horizontal centring, and its height, for
            ' vertical centring, come from the 16pt font.
            sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)

            ' This centres the title across the 180 width. For example, a title 60 wide starts at
            ' PLeft + 60.
            printPosisionX = SharedState.PLeft + ((180 - sizeF1.Width) / 2)
            ' Centred vertically on +5, the middle of the 10-unit band. A title taller than 10
            ' units would spread evenly above and below the band.
            printPosisionY = _currentY + 5 - sizeF1.Height / 2
            g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

            ' Bottom of the band, 10 units below PTop, which matches where the type 2 branch
            ' leaves _currentY.
            _currentY = _currentY + 10
            g.DrawLine(HaniPen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)    '遮断
            ' The side rules run from _startY, which still marks the header top at this point.
            g.DrawLine(HaniPen, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)    '左線縦線
            g.DrawLine(HaniPen, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)     '右線縦線

        End If

        ' From here on every table string uses this 9pt font. Only the error handler replaces it
        ' again.
        fontsize = 9
        PrintFont.Dispose()
        PrintFont = New Font(SharedState.InsatuFont, fontsize, FontStyle.Regular)    '印刷フォント
        _currentText = Messages.iyv
        ' Only the height of this measurement is used, to centre the labels of the next row
        ' vertically. Messages.iyv itself is not drawn.
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)

        ' The pen is shared and its width is set before each group of lines. The type 2 header
        ' ends with 0.1, so the width goes back to 0.3 for the table's top border.
        HaniPen.Width = 0.3

        ' A 4-unit gap separates the header from the table. _startY moves to the table top so that
        ' the outer verticals at 1357-1358 start here and not at the header.
        _currentY = _currentY + 4
        ' For example, with PTop at 20 the header ends at 30, and the table top and _startY both
        ' land at 34.
        _startY = _currentY  '保管

        '頭の横線（左,上,幅,長さ）
        g.DrawLine(HaniPen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)    '横線

        ' Half a row down from the top rule, to the first row's centre line. The second +2.5 comes
        ' after the row's text and gives the row's bottom rule.
        _currentY = _currentY + 2.5
        '項目名
        _currentText = Messages.kdf
        ' Labels start 2 units in from the left border. This one is not measured, so its vertical
        ' centring uses the height from the Messages.iyv measurement.
        printPosisionX = SharedState.PLeft + 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        '値
        _currentText = SharedState.EhimeSyosiki(72)
        ' Values start at 27, 2 units right of the vertical at 25, and labels start 2 units from
        ' the left edge. The same offsets are used on every row of the table.
        printPosisionX = SharedState.PLeft + 27
        ' Item 72 is drawn on the same centre line and with the same height as the label, without
        ' a measurement of its own.
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Item 0 is measured without trimming, so any surrounding spaces count in its centring
        ' width. Items 1 and 2 below are trimmed before measuring.
        _currentText = SharedState.EhimeSyosiki(0)
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        ' Items 0, 1 and 2 and the labels between them are centred 7 units apart (39, 46, 53, 60,
        ' 67, 74). Each piece keeps its own slot whatever its width.
        printPosisionX = SharedState.PLeft + 39 - sizeF1.Width / 2
        ' For example, if item 0 measures 10 wide, it is drawn from 34 to 44 around the centre at
        ' 39.
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        _currentText = Messages.kdg
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)

        ' Messages.kdg is measured so that its own width centres it on 46, between item 0 and item
        ' 1.
        printPosisionX = SharedState.PLeft + 46 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Trim drops leading and trailing spaces, so a value of "  5 " is measured and centred as
        ' "5" on 53.
        _currentText = Trim(SharedState.EhimeSyosiki(1))
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)

        printPosisionX = SharedState.PLeft + 53 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        _currentText = Messages.kdh
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)

        ' Messages.kdh is centred on 60, between items 1 and 2, with its width measured as for the
        ' other labels in this run.
        printPosisionX = SharedState.PLeft + 60 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        _currentText = Trim(SharedState.EhimeSyosiki(2))
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)

        printPosisionX = SharedState.PLeft + 67 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        _currentText = Messages.kdi
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)

        ' Messages.kdi closes the run at 74. Its measurement also sets the height used by the next
        ' string.
        printPosisionX = SharedState.PLeft + 74 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' The prefix and item 70 are joined before measuring, so the measured size covers both,
        ' but only the height is used. The text is left-aligned at 90, and this first row has no
        ' vertical at 115 to cross.
        _currentText = Messages.jul & SharedState.EhimeSyosiki(70)
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)

        printPosisionX = SharedState.PLeft + 90
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Bottom of the first row. With PTop at 20, the row runs from 34 to 39.
        _currentY = _currentY + 2.5
        ' _bottomOffset marks the bottom of this first row. The thick vertical at 115 drawn at
        ' 1041 starts here, so the first row is not split at 115.
        _bottomOffset = _currentY

        ' Thin for the following rows, except where a thick rule is set explicitly.
        HaniPen.Width = 0.1

        ' A full-width thin rule under the first row. The row above was opened with the thick top
        ' border.
        g.DrawLine(HaniPen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)    '遮断
        _currentY = _currentY + 2.5
        _currentText = Messages.kdj
        ' Measuring the label refreshes sizeF1.Height, which the unmeasured item 3 just below then
        ' uses for its centring.
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)

        printPosisionX = SharedState.PLeft + 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Item 3 goes left-aligned into the value column at 27, like items 4, 5 and 6 in the rows
        ' that follow.
        _currentText = SharedState.EhimeSyosiki(3)
        printPosisionX = SharedState.PLeft + 27
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Items 280-310 are compared with Messages.jue and pick one of two mark strings. Items
        ' 80-109 further down are compared with Messages.hnq instead.
        If SharedState.EhimeSyosiki(282) = Messages.jue Then
            ' Messages.ªΞ and Messages.ªΟ form one pair. An item equal to Messages.jue selects the
            ' first, and anything else, including an empty item, selects the second.
            _currentText = Messages.ªΞ
        Else
            _currentText = Messages.ªΟ
        End If
        ' The chosen mark is measured so that its width can centre it on 145.
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        ' 145 is the midpoint between the vertical at 140 (drawn at 321) and the one at 150 (drawn
        ' at 301). The label at 152 starts just right of 150.
        printPosisionX = SharedState.PLeft + 145 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        _currentText = Messages.kdk
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        ' Messages.kdk starts at a fixed 152, so its position does not depend on the width of the
        ' mark at 145.
        printPosisionX = SharedState.PLeft + 152
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)


        ' The width is already 0.1 here. Setting it again keeps this block's rules thin whatever
        ' width was last used above.
        HaniPen.Width = 0.1
        _currentY = _currentY + 2.5

        ' The gap from 115 to 140 leaves that column unruled across these rows. Messages.kdm
        ' stands in one merged cell there.
        g.DrawLine(HaniPen, SharedState.PLeft, _currentY, SharedState.PLeft + 115, _currentY)    '遮断
        ' The two segments, 0 to 115 and 140 to 180, leave the 115-140 cell open across this
        ' boundary.
        g.DrawLine(HaniPen, SharedState.PLeft + 140, _currentY, SharedState.PLeft + 180, _currentY)  '遮断

        ' Third row of the table. Its label at 2 and item 4 at 27 follow the same layout as the
        ' row above.
        _currentY = _currentY + 2.5
        _currentText = Messages.kdl
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)

        printPosisionX = SharedState.PLeft + 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        _currentText = SharedState.EhimeSyosiki(4)
        printPosisionX = SharedState.PLeft + 27
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Messages.kdm is the only text placed in the open 115-140 cell. It is drawn in this row,
        ' and the cell continues above and below it.
        _currentText = Messages.kdm
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        ' 127.5 is the midpoint between the verticals at 115 and 140.
        printPosisionX = SharedState.PLeft + 127.5 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Item 283 chooses from the second pair, Messages.ªΥ and Messages.ªΦ, and its mark goes to
        ' the same 145 slot as item 282's mark one row above.
        If SharedState.EhimeSyosiki(283) = Messages.jue Then
            _currentText = Messages.ªΥ
        Else
            _currentText = Messages.ªΦ
        End If
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 145 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Messages.kdn uses the same fixed 152 start as Messages.kdk, so the labels in this column
        ' line up.
        _currentText = Messages.kdn
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 152
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        ' Bottom of the third row. The rules below again skip 115-140 to keep the merged cell
        ' open.
        _currentY = _currentY + 2.5

        ' The same split rule as under the second row.
        g.DrawLine(HaniPen, SharedState.PLeft, _currentY, SharedState.PLeft + 115, _currentY)
        g.DrawLine(HaniPen, SharedState.PLeft + 140, _currentY, SharedState.PLeft + 180, _currentY)

        _currentY = _currentY + 2.5
        _currentText = Messages.kdo
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        _currentText = SharedState.EhimeSyosiki(5)
        printPosisionX = SharedState.PLeft + 27
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Item 284 chooses from the third pair, Messages.ªΩ and Messages.ªΪ. It is the last of the
        ' three marks stacked at 145.
        If SharedState.EhimeSyosiki(284) = Messages.jue Then
            _currentText = Messages.ªΩ
        Else
            _currentText = Messages.ªΪ
        End If
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 145 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        _currentText = Messages.kdp
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 152
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Bottom of the fourth row. The vertical at 150 below ends here, so the fifth row's
        ' 140-180 part is not split.
        _currentY = _currentY + 2.5

        ' Left segment of the split rule under the fourth row.
        g.DrawLine(HaniPen, SharedState.PLeft, _currentY, SharedState.PLeft + 115, _currentY)
        g.DrawLine(HaniPen, SharedState.PLeft + 140, _currentY, SharedState.PLeft + 180, _currentY)
        ' -15 reaches back to the top of the first of these three rows. The vertical at 150 splits
        ' only the rows holding marks at 145 and labels at 152.
        g.DrawLine(HaniPen, SharedState.PLeft + 150, _currentY - 15, SharedState.PLeft + 150, _currentY)


        ' The fifth row holds only a label and item 6. Its 115-180 part is left blank.
        _currentY = _currentY + 2.5
        ' sizeF1 is not re-measured for this label. Its vertical centring uses the height from the
        ' last measurement, which holds only while PrintFont is unchanged. The same applies to
        ' every unmeasured label below.
        _currentText = Messages.kdq
        printPosisionX = SharedState.PLeft + 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Item 6 is drawn at 27 with the height left from the last measured string.
        _currentText = SharedState.EhimeSyosiki(6)
        printPosisionX = SharedState.PLeft + 27
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        ' Bottom of the fifth row. The rule under it is thin on the left and thick on the right.
        _currentY = _currentY + 2.5
        ' The thin left segment, 0 to 115, stops at the point where the thick right segment
        ' begins.
        g.DrawLine(HaniPen, SharedState.PLeft, _currentY, SharedState.PLeft + 115, _currentY)
        ' The thick rule runs only from 115 to the right edge. It closes the right-hand group
        ' while the left column continues with thin rules.
        HaniPen.Width = 0.3

        g.DrawLine(HaniPen, SharedState.PLeft + 115, _currentY, SharedState.PLeft + 180, _currentY)   '遮断
        ' Back to thin before the vertical at 140, so that vertical does not take the thick width
        ' of the rule just drawn.
        HaniPen.Width = 0.1

        ' -20 spans the four rows above, the full height of the right-hand group.
        g.DrawLine(HaniPen, SharedState.PLeft + 140, _currentY - 20, SharedState.PLeft + 140, _currentY)

        ' The sixth row carries a label, two marks with their labels on the left, and one centred
        ' label on the right.
        _currentY = _currentY + 2.5
        _currentText = Messages.kdr
        printPosisionX = SharedState.PLeft + 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Item 280 uses the first mark pair again, now centred on 30 in the 25-35 cell of this
        ' row.
        If SharedState.EhimeSyosiki(280) = Messages.jue Then
            _currentText = Messages.ªΞ
        Else
            _currentText = Messages.ªΟ
        End If
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        ' 30 is the midpoint between the verticals at 25 and 35, and 75 (at 350) is the midpoint
        ' between 70 and 80. Both are drawn at 368-370.
        printPosisionX = SharedState.PLeft + 30 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Messages.kds starts 2 units right of the vertical at 35 and takes its height from the
        ' mark just measured.
        _currentText = Messages.kds
        printPosisionX = SharedState.PLeft + 37
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Item 281 uses the second pair, and its mark is centred on 75 between 70 and 80.
        If SharedState.EhimeSyosiki(281) = Messages.jue Then
            _currentText = Messages.ªΥ
        Else
            _currentText = Messages.ªΦ
        End If
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 75 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Messages.kdt starts 2 units right of the vertical at 80.
        _currentText = Messages.kdt
        printPosisionX = SharedState.PLeft + 82
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        _currentText = Messages.kdu
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        ' 147.5 is the midpoint of 115 and 180. The verticals at 140 and 150 end above this row,
        ' so Messages.kdu is centred across the whole right-hand cell.
        printPosisionX = SharedState.PLeft + 147.5 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Bottom of the sixth row. With PTop at 20, this row spans 59 to 64, and the three short
        ' verticals below span the same range.
        _currentY = _currentY + 2.5
        g.DrawLine(HaniPen, SharedState.PLeft, _currentY, SharedState.PLeft + 115, _currentY)
        ' Both segments are thin and meet at 115, so together they form one unbroken full-width
        ' rule.
        g.DrawLine(HaniPen, SharedState.PLeft + 115, _currentY, SharedState.PLeft + 180, _currentY)
        ' -5 limits these verticals to the row just drawn, around the marks at 30 and 75.
        g.DrawLine(HaniPen, SharedState.PLeft + 35, _currentY - 5, SharedState.PLeft + 35, _currentY)
        g.DrawLine(HaniPen, SharedState.PLeft + 70, _currentY - 5, SharedState.PLeft + 70, _currentY)
        g.DrawLine(HaniPen, SharedState.PLeft + 80, _currentY - 5, SharedState.PLeft + 80, _currentY)

        ' The seventh row's left half holds a label and item 7. Its right half holds a label, item
        ' 9 and a unit string.
        _currentY = _currentY + 2.5
        _currentText = Messages.kdv
        printPosisionX = SharedState.PLeft + 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        _currentText = SharedState.EhimeSyosiki(7)
        printPosisionX = SharedState.PLeft + 27
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        _currentText = Messages.kdw
        ' Messages.kdw starts 2 units right of the vertical at 115.
        printPosisionX = SharedState.PLeft + 117
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        _currentText = SharedState.EhimeSyosiki(9)
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        ' Item 9 is centred on 165. For example, a value 6 wide spans 162 to 168, which leaves 2
        ' units before Messages.kdx at 170.
        printPosisionX = SharedState.PLeft + 165 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        _currentText = Messages.kdx
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        ' Messages.kdx starts at a fixed 170 whatever the width of the value before it. It is
        ' measured only to refresh the height.
        printPosisionX = SharedState.PLeft + 170
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Bottom of the seventh row, ruled in two segments that meet at 115.
        _currentY = _currentY + 2.5
        g.DrawLine(HaniPen, SharedState.PLeft, _currentY, SharedState.PLeft + 115, _currentY)
        g.DrawLine(HaniPen, SharedState.PLeft + 115, _currentY, SharedState.PLeft + 180, _currentY)

        _currentY = _currentY + 2.5

        ' The eighth row repeats the seventh row's layout with Messages.kdy, item 8, Messages.kdz
        ' and item 10.
        _currentText = Messages.kdy
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        _currentText = SharedState.EhimeSyosiki(8)
        printPosisionX = SharedState.PLeft + 27
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        _currentText = Messages.kdz
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 117
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        _currentText = SharedState.EhimeSyosiki(10)
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        ' Item 10 is centred on 165 like item 9, so the two values line up in one column.
        printPosisionX = SharedState.PLeft + 165 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' The same unit string as in the row above, again at a fixed 170.
        _currentText = Messages.kdx
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 170
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        _currentY = _currentY + 2.5
        ' _blockStartY marks where the verticals at 130 and 140 drawn at 1044-1045 begin. The rows
        ' above this rule are split at 115, 140 and 150 instead.
        _blockStartY = _currentY

        '横線
        HaniPen.Width = 0.3
        ' A thick full-width rule closes the first group of rows. The next group splits its right
        ' side at 130 and 140 instead.
        g.DrawLine(HaniPen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        ' Thin again for the vertical at 140 and for the rows of the next group.
        HaniPen.Width = 0.1
        ' -10 carries the vertical at 140 over the two rows above this rule.
        g.DrawLine(HaniPen, SharedState.PLeft + 140, _currentY - 10, SharedState.PLeft + 140, _currentY)

        ' Centre of the ninth row, which holds the composed value text on the left and the first
        ' four-line block at 122.5.
        _currentY = _currentY + 2.5
        ' And evaluates both sides, so Val(EhimeSyosiki(482)) is read for every report type.
        ' The alternate label needs report type 4 and a value that Val reads as non-zero. For
        ' example, "2.5" qualifies, but "" or "abc" reads as 0 and does not.
        If SharedState.HokokusyoBango = 4 And (Val(SharedState.EhimeSyosiki(482)) <> 0) Then
            _currentText = Messages.kea
        Else
            _currentText = Messages.keb
        End If
        ' The chosen label is measured so that the strings drawn after it take its height.
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' The items are checked in the order 285, 286, 287, 288, 310, and each match overwrites
        ' the one before, so the last match decides the prefix. If none matches, _currentText
        ' still holds the label set at 447 or 449, and that text becomes the prefix.
        If SharedState.EhimeSyosiki(285) = Messages.jue Then
            _currentText = Messages.juf
        End If
        If SharedState.EhimeSyosiki(286) = Messages.jue Then
            _currentText = Messages.jug
        End If
        If SharedState.EhimeSyosiki(287) = Messages.jue Then
            _currentText = Messages.juh
        End If
        If SharedState.EhimeSyosiki(288) = Messages.jue Then
            _currentText = Messages.jui
        End If
        If SharedState.EhimeSyosiki(310) = Messages.jue Then
            _currentText = Messages.juj
        End If
        ' This must stay the same test as at 446, so that the label and its value text always come
        ' from the same case.
        If SharedState.HokokusyoBango = 4 And (Val(SharedState.EhimeSyosiki(482)) <> 0) Then
            ' The pieces are joined as the prefix, item 11, Messages.kec, item 482, then
            ' Messages.ked. Item 482 is printed as typed, so "2.50" stays "2.50" rather than
            ' becoming Val's 2.5.
            _currentText = _currentText & SharedState.EhimeSyosiki(11) & Messages.kec & SharedState.EhimeSyosiki(482) & Messages.ked
            printPosisionX = SharedState.PLeft + 27
            printPosisionY = _currentY - sizeF1.Height / 2
            g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        Else
            ' In every other case item 482 is left out, and Messages.juk follows item 11 instead.
            _currentText = _currentText & SharedState.EhimeSyosiki(11) & Messages.juk
            printPosisionX = SharedState.PLeft + 27
            printPosisionY = _currentY - sizeF1.Height / 2
            g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        End If

        ' The same Messages.jul prefix as in the first row, here with item 71 and left-aligned at
        ' 70.
        _currentText = Messages.jul & SharedState.EhimeSyosiki(71)
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 70
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        _currentText = Messages.ipy
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        ' 122.5 is the midpoint between the verticals at 115 and 130. The four lines step down 3.5
        ' apart (0, 3.5, 7, 10.5) through the rows below. The rules at 526-527 and 556-557 skip
        ' 115-130, so the text stays in one open cell.
        printPosisionX = SharedState.PLeft + 122.5 - sizeF1.Width / 2
        ' The first of four text lines, at +0. Each line is measured on its own, so lines of
        ' different widths still centre on 122.5.
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        _currentText = Messages.ipz
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 122.5 - sizeF1.Width / 2
        ' The second line, 3.5 below the first. Its Y uses the height measured for this line.
        printPosisionY = _currentY + 3.5 - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        _currentText = Messages.ipu
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 122.5 - sizeF1.Width / 2
        ' The third line, at +7, which falls inside the next row of the 115-130 cell.
        printPosisionY = _currentY + 7 - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        _currentText = Messages.kee
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 122.5 - sizeF1.Width / 2
        ' The fourth line, at +10.5, still inside the same open 115-130 cell.
        printPosisionY = _currentY + 10.5 - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Each item in the 80-109 group prints Messages.jzj when it equals Messages.hnq and
        ' Messages.jzk otherwise, so an empty item prints as Messages.jzk.
        If SharedState.EhimeSyosiki(84) = Messages.hnq Then
            _currentText = Messages.jzj
        Else
            ' The comparison is an exact string match, so any difference, such as an extra space,
            ' gives Messages.jzk.
            _currentText = Messages.jzk
        End If
        ' The chosen mark is measured so that its width centres it on 135 and its height serves
        ' the label after it.
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        ' 135 is the midpoint of the mark column between the verticals at 130 and 140 drawn at
        ' 1044-1045. Each item's label starts at 142, just right of that column.
        printPosisionX = SharedState.PLeft + 135 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        _currentText = Messages.kef
        ' Messages.kef starts at 142 with no measurement of its own.
        printPosisionX = SharedState.PLeft + 142
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Bottom of the ninth row. The rules skip 115-130 so the four centred lines above stay in
        ' one cell.
        _currentY = _currentY + 2.5
        HaniPen.Width = 0.1
        g.DrawLine(HaniPen, SharedState.PLeft, _currentY, SharedState.PLeft + 115, _currentY)   '遮断
        ' The right segment starts at 130 rather than 115, which leaves the 115-130 cell unruled.
        g.DrawLine(HaniPen, SharedState.PLeft + 130, _currentY, SharedState.PLeft + 180, _currentY) '遮断
        _currentY = _currentY + 2.5
        ' Label of the tenth row. It reuses the height from the mark measured in the row above.
        _currentText = Messages.keg
        printPosisionX = SharedState.PLeft + 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Item 12 is followed directly by Messages.juk with no separator, and the joined text is
        ' drawn unmeasured at 27.
        _currentText = SharedState.EhimeSyosiki(12) & Messages.juk
        printPosisionX = SharedState.PLeft + 27
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Item 85 sets the mark for this row's 130-140 cell, next to Messages.keh.
        If SharedState.EhimeSyosiki(85) = Messages.hnq Then
            _currentText = Messages.jzj
        Else
            _currentText = Messages.jzk
        End If
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 135 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        _currentText = Messages.keh
        printPosisionX = SharedState.PLeft + 142
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Bottom of the tenth row, split at 115-130 like the rule above it.
        _currentY = _currentY + 2.5
        HaniPen.Width = 0.1
        g.DrawLine(HaniPen, SharedState.PLeft, _currentY, SharedState.PLeft + 115, _currentY)   '遮断
        g.DrawLine(HaniPen, SharedState.PLeft + 130, _currentY, SharedState.PLeft + 180, _currentY) '遮断
        _currentY = _currentY + 2.5

        ' The eleventh row holds two values, item 14 at 27 and item 13 at 55, each wrapped in its
        ' own fixed strings.
        _currentText = Messages.kei
        printPosisionX = SharedState.PLeft + 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        ' Val reads "" and "abc" as 0, so blank or non-numeric entries print Messages.kej.
        ' Otherwise the raw item text is printed between Messages.kek and Messages.kel. For
        ' example, "12" prints as Messages.kek & "12" & Messages.kel, not as Val's result.
        If Val(SharedState.EhimeSyosiki(14)) = 0 Then
            _currentText = Messages.kej
        Else
            _currentText = Messages.kek & SharedState.EhimeSyosiki(14) & Messages.kel
        End If


        ' The chosen text is left-aligned at 27 and not measured, so its width has no effect on
        ' where item 13's text starts.
        printPosisionX = SharedState.PLeft + 27
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Same rule for item 13: zero, blank or text prints Messages.kem, and anything else prints
        ' Messages.ken & item 13 & Messages.kel.
        If Val(SharedState.EhimeSyosiki(13)) = 0 Then
            _currentText = Messages.kem
        Else
            _currentText = Messages.ken & SharedState.EhimeSyosiki(13) & Messages.kel
        End If

        ' Item 13's text starts at a fixed 55, 28 units right of item 14's text.
        printPosisionX = SharedState.PLeft + 55
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Item 86 gives this row's right-hand mark. Its measurement sets the height for
        ' Messages.keo after it.
        If SharedState.EhimeSyosiki(86) = Messages.hnq Then
            _currentText = Messages.jzj
        Else
            _currentText = Messages.jzk
        End If
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 135 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        _currentText = Messages.keo
        printPosisionX = SharedState.PLeft + 142
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Bottom of the eleventh row. With PTop at 20, this is 89, and the vertical at 35 later
        ' runs down from here.
        _currentY = _currentY + 2.5
        ' _columnWidth stores a Y position here. The vertical at 35 drawn at 811 starts from it,
        ' so only the rows below this rule are split at 35.
        _columnWidth = _currentY
        '横線

        HaniPen.Width = 0.1
        ' The left segment still starts at 0 here. The rules below start at 25 instead.
        g.DrawLine(HaniPen, SharedState.PLeft, _currentY, SharedState.PLeft + 115, _currentY)   '遮断
        g.DrawLine(HaniPen, SharedState.PLeft + 130, _currentY, SharedState.PLeft + 180, _currentY) '遮断

        ' The twelfth row has no label at 2. The 0-25 cell that starts here holds Messages.ket one
        ' row lower.
        _currentY = _currentY + 2.5

        ' Item 80 gives the first mark centred on 30, between 25 and the vertical at 35 that later
        ' runs down from _columnWidth.
        If SharedState.EhimeSyosiki(80) = Messages.hnq Then
            _currentText = Messages.jzj
        Else
            _currentText = Messages.jzk
        End If
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 30 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Only values 1, 2 and 3 set the text. For any other value, _currentText still holds the
        ' mark string set at 610-614, and that string is what gets drawn at 37.
        If SharedState.TaiShindanKOHO = 1 Then
            ' For example, TaiShindanKOHO 2 draws Messages.keq at 37. Values 1 and 3 select
            ' Messages.kep and Messages.ker.
            _currentText = Messages.kep
        ElseIf SharedState.TaiShindanKOHO = 2 Then
            _currentText = Messages.keq
        ElseIf SharedState.TaiShindanKOHO = 3 Then
            _currentText = Messages.ker
        End If

        ' The text at 37 is not measured. It uses the height from the mark measured for item 80.
        printPosisionX = SharedState.PLeft + 37
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Item 87 gives the right-hand mark of the twelfth row. Messages.kes follows at 142.
        If SharedState.EhimeSyosiki(87) = Messages.hnq Then
            _currentText = Messages.jzj
        Else
            _currentText = Messages.jzk
        End If
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 135 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        _currentText = Messages.kes
        printPosisionX = SharedState.PLeft + 142
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Bottom of the twelfth row, with rules from 25 to 115 and from 130 to 180.
        _currentY = _currentY + 2.5
        HaniPen.Width = 0.1
        ' These rules start at 25, which leaves the 0-25 label column unbroken across the rows of
        ' this block.
        g.DrawLine(HaniPen, SharedState.PLeft + 25, _currentY, SharedState.PLeft + 115, _currentY)   '遮断
        g.DrawLine(HaniPen, SharedState.PLeft + 130, _currentY, SharedState.PLeft + 180, _currentY) '遮断

        ' The thirteenth row; its label is written into the 0-25 cell that stays open from the
        ' rule under the eleventh row down to the thick rule under the sixteenth.
        _currentY = _currentY + 2.5
        ' Messages.ket is the only text in that tall 0-25 cell. It sits on this row's centre line,
        ' not the cell's.
        _currentText = Messages.ket
        printPosisionX = SharedState.PLeft + 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Item 81 gives this row's mark at 30, followed by Messages.keu at 37.
        If SharedState.EhimeSyosiki(81) = Messages.hnq Then
            _currentText = Messages.jzj
        Else
            _currentText = Messages.jzk
        End If
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 30 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        _currentText = Messages.keu
        printPosisionX = SharedState.PLeft + 37
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Item 107 is tested twice: once here for the mark and again below to decide whether item
        ' 480 is printed. Both tests must stay the same to keep the mark and the text in step.
        If SharedState.EhimeSyosiki(107) = Messages.hnq Then
            _currentText = Messages.jzj
        Else
            _currentText = Messages.jzk
        End If
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 135 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' The text from item 480 is printed only when item 107 equals Messages.hnq. Otherwise only
        ' the mark is drawn and the rest of the cell stays blank.
        If SharedState.EhimeSyosiki(107) = Messages.hnq Then
            _currentText = SharedState.EhimeSyosiki(480)
            printPosisionX = SharedState.PLeft + 142
            printPosisionY = _currentY - sizeF1.Height / 2
            g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        End If
        ' Bottom of the thirteenth row. The left part gets a thin rule and the right part a thick
        ' one.
        _currentY = _currentY + 2.5
        HaniPen.Width = 0.1
        g.DrawLine(HaniPen, SharedState.PLeft + 25, _currentY, SharedState.PLeft + 115, _currentY)   '遮断

        HaniPen.Width = 0.3
        ' The thick segment from 115 closes the right-hand group that began under the eighth row,
        ' while the left group continues.
        g.DrawLine(HaniPen, SharedState.PLeft + 115, _currentY, SharedState.PLeft + 180, _currentY) '遮断

        ' The fourteenth row opens a new right-hand group. Its first mark, from item 82, goes to
        ' 30 on the left.
        _currentY = _currentY + 2.5
        If SharedState.EhimeSyosiki(82) = Messages.hnq Then
            _currentText = Messages.jzj
        Else
            _currentText = Messages.jzk
        End If
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 30 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        _currentText = Messages.kev
        printPosisionX = SharedState.PLeft + 37
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Messages.jns opens a second four-line block at 122.5, laid out like the block in the
        ' ninth row, with Messages.ipu and Messages.kee again as its last two lines.
        _currentText = Messages.jns
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 122.5 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        _currentText = Messages.ixg
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 122.5 - sizeF1.Width / 2
        printPosisionY = _currentY + 3.5 - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        _currentText = Messages.ipu
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 122.5 - sizeF1.Width / 2
        printPosisionY = _currentY + 7 - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        _currentText = Messages.kee
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 122.5 - sizeF1.Width / 2
        printPosisionY = _currentY + 10.5 - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Item 88 gives this row's right-hand mark at 135, beside Messages.kew.
        If SharedState.EhimeSyosiki(88) = Messages.hnq Then
            _currentText = Messages.jzj
        Else
            _currentText = Messages.jzk
        End If
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 135 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        _currentText = Messages.kew
        printPosisionX = SharedState.PLeft + 142
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Bottom of the fourteenth row. As before, the 115-130 cell is left unruled for the
        ' centred block.
        _currentY = _currentY + 2.5
        HaniPen.Width = 0.1
        g.DrawLine(HaniPen, SharedState.PLeft + 25, _currentY, SharedState.PLeft + 115, _currentY)   '遮断
        g.DrawLine(HaniPen, SharedState.PLeft + 130, _currentY, SharedState.PLeft + 180, _currentY) '遮断

        ' The fifteenth row holds two label lines on the left, so its mark is centred between them
        ' rather than on the row line.
        _currentY = _currentY + 2.5
        If SharedState.EhimeSyosiki(83) = Messages.hnq Then
            _currentText = Messages.jzj
        Else
            _currentText = Messages.jzk
        End If
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 30 - sizeF1.Width / 2
        ' +1.75 is half the 3.5 line step. It centres the mark between the two label lines drawn
        ' at +0 and +3.5.
        printPosisionY = _currentY + 1.75 - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        ' Messages.kex and Messages.key are two lines at 37, 3.5 apart. The second runs into the
        ' sixteenth row's space, which the missing left rule below leaves open.
        _currentText = Messages.kex
        printPosisionX = SharedState.PLeft + 37
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        _currentText = Messages.key
        printPosisionX = SharedState.PLeft + 37
        printPosisionY = _currentY + 3.5 - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        ' Item 89 gives the fifteenth row's right-hand mark, placed on the row line as usual.
        If SharedState.EhimeSyosiki(89) = Messages.hnq Then
            _currentText = Messages.jzj
        Else
            _currentText = Messages.jzk
        End If
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 135 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        _currentText = Messages.kez
        printPosisionX = SharedState.PLeft + 142
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Bottom of the fifteenth row. Only the right-hand part gets a rule here.
        _currentY = _currentY + 2.5
        HaniPen.Width = 0.1

        ' Only the right-hand rule is drawn here. On the left, the row at 755 holds two label
        ' lines, so its cell stays open across this boundary.
        g.DrawLine(HaniPen, SharedState.PLeft + 130, _currentY, SharedState.PLeft + 180, _currentY) '遮断

        ' The sixteenth row draws only in the right-hand group. Its left part is the lower half of
        ' the two-line cell above.
        _currentY = _currentY + 2.5
        If SharedState.EhimeSyosiki(90) = Messages.hnq Then
            _currentText = Messages.jzj
        Else
            _currentText = Messages.jzk
        End If
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 135 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        _currentText = Messages.kfa
        printPosisionX = SharedState.PLeft + 142
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Bottom of the sixteenth row. With PTop at 20, this is 114, and the vertical at 35 spans
        ' 89 to 114.
        _currentY = _currentY + 2.5

        ' The left part closes with a thick rule, while the right group continues to be split by
        ' thin rules.
        HaniPen.Width = 0.3
        g.DrawLine(HaniPen, SharedState.PLeft, _currentY, SharedState.PLeft + 115, _currentY)   '遮断
        HaniPen.Width = 0.1
        ' This vertical runs from _columnWidth to the thick rule just drawn. It separates the
        ' marks centred at 30 from the labels starting at 37.
        g.DrawLine(HaniPen, SharedState.PLeft + 35, _columnWidth, SharedState.PLeft + 35, _currentY)
        ' The right-hand rule is thin, so this boundary is thick only on the left of 115.
        g.DrawLine(HaniPen, SharedState.PLeft + 130, _currentY, SharedState.PLeft + 180, _currentY) '遮断
        ' The seventeenth row opens the 50-unit left block that holds the wrapped text of item 15.
        _currentY = _currentY + 2.5

        _currentText = Messages.kfb
        printPosisionX = SharedState.PLeft + 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Messages.kfc is the second of two label lines in the 0-25 column, 3.5 below
        ' Messages.kfb.
        _currentText = Messages.kfc
        printPosisionX = SharedState.PLeft + 2
        printPosisionY = _currentY + 3.5 - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        _currentText = SharedState.EhimeSyosiki(15)
        ' _currentText and _byteLimit must be set before WrapTextToLines is called. The loop below
        ' then reads _lineCount and _lineBuffer, with _lineBuffer indexed from 0.
        _byteLimit = 54
        WrapTextToLines()

        ' At most 12 lines fit. With 3.5 between lines, the 12th line is centred 38.5 below the
        ' first. That keeps it inside the 50-unit block that ends at the thick rule drawn at 1040.
        ' Lines beyond 12 are dropped.
        If _lineCount > 12 Then _lineCount = 12
        ' When _lineCount is 0, the loop body never runs and the cell stays empty.
        For ii As Integer = 1 To CInt(_lineCount)
            printPosisionX = SharedState.PLeft + 27
            ' For example, the third wrapped line (ii = 3) is centred 7 below _currentY.
            ' _lineBuffer(ii - 1) turns the 1-based loop count into the 0-based buffer index.
            printPosisionY = _currentY + 3.5 * (ii - 1) - sizeF1.Height / 2
            g.DrawString(_lineBuffer(ii - 1), PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        Next

        ' The right-hand rows continue beside the wrapped text. Each has one mark at 135 and one
        ' label at 142.
        If SharedState.EhimeSyosiki(91) = Messages.hnq Then
            _currentText = Messages.jzj
        Else
            _currentText = Messages.jzk
        End If
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 135 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        _currentText = Messages.kfd
        printPosisionX = SharedState.PLeft + 142
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        ' Only the right group gets a rule, so the 0-115 area stays open for the wrapped lines of
        ' item 15.
        _currentY = _currentY + 2.5
        HaniPen.Width = 0.1
        g.DrawLine(HaniPen, SharedState.PLeft + 130, _currentY, SharedState.PLeft + 180, _currentY)    '遮断
        _currentY = _currentY + 2.5
        ' Item 92 and Messages.kfe form the eighteenth row's right-hand cells, laid out like the
        ' row above.
        If SharedState.EhimeSyosiki(92) = Messages.hnq Then
            _currentText = Messages.jzj
        Else
            _currentText = Messages.jzk
        End If
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 135 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        _currentText = Messages.kfe
        printPosisionX = SharedState.PLeft + 142
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        _currentY = _currentY + 2.5
        HaniPen.Width = 0.1
        g.DrawLine(HaniPen, SharedState.PLeft + 130, _currentY, SharedState.PLeft + 180, _currentY)    '遮断
        _currentY = _currentY + 2.5
        ' Item 93 and Messages.kff form the nineteenth row's right-hand cells.
        If SharedState.EhimeSyosiki(93) = Messages.hnq Then
            _currentText = Messages.jzj
        Else
            _currentText = Messages.jzk
        End If
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 135 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        _currentText = Messages.kff
        printPosisionX = SharedState.PLeft + 142
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        _currentY = _currentY + 2.5
        HaniPen.Width = 0.1
        g.DrawLine(HaniPen, SharedState.PLeft + 130, _currentY, SharedState.PLeft + 180, _currentY)    '遮断

        _currentY = _currentY + 2.5
        ' Item 108 gives this row's mark. The same item also decides below whether item 481 is
        ' printed.
        If SharedState.EhimeSyosiki(108) = Messages.hnq Then
            _currentText = Messages.jzj
        Else
            _currentText = Messages.jzk
        End If
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 135 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        ' Item 481 follows the same rule and is shown only when item 108 equals Messages.hnq.
        If SharedState.EhimeSyosiki(108) = Messages.hnq Then
            _currentText = SharedState.EhimeSyosiki(481)
            printPosisionX = SharedState.PLeft + 142
            printPosisionY = _currentY - sizeF1.Height / 2
            g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        End If
        ' Bottom of the twentieth row. The thick rule closes the right-hand group, while the
        ' wrapped cell on the left continues.
        _currentY = _currentY + 2.5

        HaniPen.Width = 0.3
        g.DrawLine(HaniPen, SharedState.PLeft + 115, _currentY, SharedState.PLeft + 180, _currentY)   '遮断
        ' The twenty-first row opens a group whose 115-130 cell holds two centred lines,
        ' Messages.kfg and Messages.kfh.
        _currentY = _currentY + 2.5
        _currentText = Messages.kfg
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 122.5 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        _currentText = Messages.kfh
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 122.5 - sizeF1.Width / 2
        ' The second line sits 3.5 below the first, inside the 115-130 cell that the next thin
        ' rule skips.
        printPosisionY = _currentY + 3.5 - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Item 94 gives the twenty-first row's mark, beside Messages.kfi at 142.
        If SharedState.EhimeSyosiki(94) = Messages.hnq Then
            _currentText = Messages.jzj
        Else
            _currentText = Messages.jzk
        End If
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 135 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        _currentText = Messages.kfi
        printPosisionX = SharedState.PLeft + 142
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Bottom of the twenty-first row, ruled only from 130 to 180.
        _currentY = _currentY + 2.5
        HaniPen.Width = 0.1
        g.DrawLine(HaniPen, SharedState.PLeft + 130, _currentY, SharedState.PLeft + 180, _currentY) '遮断

        _currentY = _currentY + 2.5
        ' Item 95 and Messages.kfj form the twenty-second row's right-hand cells.
        If SharedState.EhimeSyosiki(95) = Messages.hnq Then
            _currentText = Messages.jzj
        Else
            _currentText = Messages.jzk
        End If
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 135 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        _currentText = Messages.kfj
        printPosisionX = SharedState.PLeft + 142
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        _currentY = _currentY + 2.5
        HaniPen.Width = 0.1
        g.DrawLine(HaniPen, SharedState.PLeft + 130, _currentY, SharedState.PLeft + 180, _currentY) '遮断

        _currentY = _currentY + 2.5
        ' Item 109 is tested twice, once for the mark and once to decide whether item 110 is
        ' printed.
        If SharedState.EhimeSyosiki(109) = Messages.hnq Then
            _currentText = Messages.jzj
        Else
            _currentText = Messages.jzk
        End If
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 135 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        ' Item 110 follows the same rule and is shown only when item 109 equals Messages.hnq.
        If SharedState.EhimeSyosiki(109) = Messages.hnq Then
            _currentText = SharedState.EhimeSyosiki(110)
            printPosisionX = SharedState.PLeft + 142
            printPosisionY = _currentY - sizeF1.Height / 2
            g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        End If
        ' Bottom of the twenty-third row. The thick segment from 115 closes this group.
        _currentY = _currentY + 2.5
        HaniPen.Width = 0.3
        g.DrawLine(HaniPen, SharedState.PLeft + 115, _currentY, SharedState.PLeft + 180, _currentY)   '遮断

        ' The twenty-fourth row opens the last group of the section, with two centred lines
        ' Messages.kfk and Messages.kfl in the 115-130 cell.
        _currentY = _currentY + 2.5
        _currentText = Messages.kfk
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 122.5 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        _currentText = Messages.kfl
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 122.5 - sizeF1.Width / 2
        printPosisionY = _currentY + 3.5 - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Item 96 gives this row's mark, beside Messages.kfm.
        If SharedState.EhimeSyosiki(96) = Messages.hnq Then
            _currentText = Messages.jzj
        Else
            _currentText = Messages.jzk
        End If
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 135 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        _currentText = Messages.kfm
        printPosisionX = SharedState.PLeft + 142
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        _currentY = _currentY + 2.5
        HaniPen.Width = 0.1
        g.DrawLine(HaniPen, SharedState.PLeft + 130, _currentY, SharedState.PLeft + 180, _currentY) '遮断

        _currentY = _currentY + 2.5
        ' Item 97 gives the twenty-fifth row's mark, beside Messages.jqe.
        If SharedState.EhimeSyosiki(97) = Messages.hnq Then
            _currentText = Messages.jzj
        Else
            _currentText = Messages.jzk
        End If
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 135 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        _currentText = Messages.jqe
        printPosisionX = SharedState.PLeft + 142
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        _currentY = _currentY + 2.5
        HaniPen.Width = 0.1
        g.DrawLine(HaniPen, SharedState.PLeft + 130, _currentY, SharedState.PLeft + 180, _currentY) '遮断

        _currentY = _currentY + 2.5
        ' Item 98 gives the last row's mark in this section, beside Messages.kfn.
        If SharedState.EhimeSyosiki(98) = Messages.hnq Then
            _currentText = Messages.jzj
        Else
            _currentText = Messages.jzk
        End If
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 135 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        _currentText = Messages.kfn
        printPosisionX = SharedState.PLeft + 142
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        ' Bottom of the last row. With PTop at 20, this is 164, 50 units below the thick rule at
        ' 114 that opened the wrapped-text block.
        _currentY = _currentY + 2.5
        HaniPen.Width = 0.3
        ' This thick full-width rule ends the left block and every right-hand group at the same Y,
        ' so the verticals drawn next can all stop here.
        g.DrawLine(HaniPen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)   '遮断
        ' Drawn only now because its bottom end is known only after the last row of this section.
        ' It runs from _bottomOffset (set at 190) down to this rule.
        g.DrawLine(HaniPen, SharedState.PLeft + 115, _bottomOffset, SharedState.PLeft + 115, _currentY)
        HaniPen.Width = 0.1
        ' Runs from _startY, the table top, so the label column boundary at 25 crosses every row
        ' of this section, including the first.
        g.DrawLine(HaniPen, SharedState.PLeft + 25, _startY, SharedState.PLeft + 25, _currentY)
        ' The verticals at 130 and 140 both start at _blockStartY, the rule above the ninth row,
        ' so the eight rows above it stay free of them.
        g.DrawLine(HaniPen, SharedState.PLeft + 130, _blockStartY, SharedState.PLeft + 130, _currentY)
        g.DrawLine(HaniPen, SharedState.PLeft + 140, _blockStartY, SharedState.PLeft + 140, _currentY)    '遮断

        ' Messages.kfo sits alone in a full-width row. None of the next section's verticals reach
        ' it, since they start at its bottom rule.
        _currentY = _currentY + 2.5
        _currentText = Messages.kfo
        printPosisionX = SharedState.PLeft + 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        _currentY = _currentY + 2.5
        ' _bottomOffset is reused for the next section. The verticals at 1359-1364 start at the
        ' rule drawn just below.
        _bottomOffset = _currentY
        ' The rule under Messages.kfo is thick, which marks the top of the next block of columns.
        HaniPen.Width = 0.3
        '横線
        g.DrawLine(HaniPen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)   '遮断

        ' The next row holds three centred headings: Messages.kfp, Messages.kfq and the text
        ' chosen from item 45.
        _currentY = _currentY + 2.5

        _currentText = Messages.kfp
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        ' 90 is the midpoint between the verticals at 75 and 105 drawn after this section. The
        ' 0-50 part of this row stays empty.
        printPosisionX = SharedState.PLeft + 90 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        _currentText = Messages.kfq
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        ' 117.5 is the midpoint of 105 and 130.
        printPosisionX = SharedState.PLeft + 117.5 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' An empty item and Messages.hnq print the same text. Any value not listed leaves
        ' _currentText as Messages.kfq from above, which is then drawn again at 155.
        If SharedState.EhimeSyosiki(45) = "" Then
            _currentText = Messages.kfr
        ElseIf SharedState.EhimeSyosiki(45) = Messages.hnq Then
            _currentText = Messages.kfr
        ElseIf SharedState.EhimeSyosiki(45) = Messages.hno Then
            _currentText = Messages.kfs
        ElseIf SharedState.EhimeSyosiki(45) = Messages.hnl Then
            _currentText = Messages.kft
        End If
        ' Measured again because the chosen text can differ in width from Messages.kfq.
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        ' 155 is the midpoint of 130 and 180. The vertical at 140 starts one row lower, so this
        ' cell is not split.
        printPosisionX = SharedState.PLeft + 155 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Bottom of the heading row, ruled thin across the full width.
        _currentY = _currentY + 2.5
        HaniPen.Width = 0.1
        g.DrawLine(HaniPen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)   '遮断

        ' Messages.kfu takes the 0-25 cell. The next rule starts at 25, so this cell spans this
        ' row and the one below.
        _currentY = _currentY + 2.5
        _currentText = Messages.kfu
        printPosisionX = SharedState.PLeft + 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        If SharedState.EhimeSyosiki(289) = Messages.jue Then
            _currentText = Messages.ªΞ
        Else
            _currentText = Messages.ªΟ
        End If


        ' 30 is again the midpoint between the verticals at 25 and 35. Those are drawn for these
        ' rows at 1234-1235.
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 30 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        _currentText = Messages.kfv
        ' Messages.kfv starts 2 units right of 35, in the 35-50 cell.
        printPosisionX = SharedState.PLeft + 37
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        _currentText = Messages.kfw
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        ' 62.5 is the midpoint of 50 and 75.
        printPosisionX = SharedState.PLeft + 62.5 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Only values that Val reads as above 0 are printed, so 0, negatives, blanks and text
        ' leave the cell empty. The number is formatted with Messages.ieo and right-aligned so
        ' that its right edge sits at 92, 3 units before the label at 95. For example, a number 10
        ' wide starts at 82.
        If Val(SharedState.EhimeSyosiki(485)) > 0 Then

            _currentText = Format(Val(SharedState.EhimeSyosiki(485)), Messages.ieo)
            sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
            printPosisionX = SharedState.PLeft + 92 - sizeF1.Width
            printPosisionY = _currentY - sizeF1.Height / 2
            g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        End If

        ' Messages.kfx is drawn at 95 whether or not the number was printed, so an empty value
        ' still shows its unit text.
        _currentText = Messages.kfx
        printPosisionX = SharedState.PLeft + 95
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Same rule, with the right edge at 119 just before the label at 122, inside the cell
        ' between the verticals at 105 and 130.
        If Val(SharedState.EhimeSyosiki(486)) > 0 Then

            _currentText = Format(Val(SharedState.EhimeSyosiki(486)), Messages.ieo)
            sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
            printPosisionX = SharedState.PLeft + 119 - sizeF1.Width
            printPosisionY = _currentY - sizeF1.Height / 2
            g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        End If

        ' The same unit string at 122, 3 units right of the 119 edge used by item 486.
        _currentText = Messages.kfx
        printPosisionX = SharedState.PLeft + 122
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        _currentText = Messages.kfy
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        ' Messages.kfy is centred on 135, between 130 and 140.
        printPosisionX = SharedState.PLeft + 135 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Item 20 gets the Messages.jwb suffix only when Val reads it above 0. Otherwise the cell
        ' stays blank.
        If Val(SharedState.EhimeSyosiki(20)) > 0 Then

            ' The raw item text is printed, not Val's result. For example, "3.0" stays "3.0".
            _currentText = SharedState.EhimeSyosiki(20) & Messages.jwb
            printPosisionX = SharedState.PLeft + 142
            printPosisionY = _currentY - sizeF1.Height / 2
            g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        End If

        ' Bottom of the first row of the pair. The rule starts at 25 so the Messages.kfu cell
        ' stays open.
        _currentY = _currentY + 2.5
        HaniPen.Width = 0.1
        g.DrawLine(HaniPen, SharedState.PLeft + 25, _currentY, SharedState.PLeft + 180, _currentY)   '遮断

        ' The second row of the pair has no label at 2, since the 0-25 cell above covers it.
        _currentY = _currentY + 2.5
        If SharedState.EhimeSyosiki(290) = Messages.jue Then
            _currentText = Messages.ªΥ
        Else
            _currentText = Messages.ªΦ
        End If
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        ' Item 290's mark is centred on 30, like item 289's mark in the row above.
        printPosisionX = SharedState.PLeft + 30 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        _currentText = Messages.kfz
        printPosisionX = SharedState.PLeft + 37
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        _currentText = Messages.kga
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        ' Messages.kga is centred on 62.5 like Messages.kfw above, so the labels in the 50-75 cell
        ' line up.
        printPosisionX = SharedState.PLeft + 62.5 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' The same right-aligned number rule as for item 485, here for item 16 before the unit at
        ' 95.
        If Val(SharedState.EhimeSyosiki(16)) > 0 Then

            _currentText = Format(Val(SharedState.EhimeSyosiki(16)), Messages.ieo)
            sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
            printPosisionX = SharedState.PLeft + 92 - sizeF1.Width
            printPosisionY = _currentY - sizeF1.Height / 2
            g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        End If

        _currentText = Messages.kfx
        printPosisionX = SharedState.PLeft + 95
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Item 37 fills the 105-130 slot in the same way, with its right edge at 119.
        If Val(SharedState.EhimeSyosiki(37)) > 0 Then

            _currentText = Format(Val(SharedState.EhimeSyosiki(37)), Messages.ieo)
            sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
            printPosisionX = SharedState.PLeft + 119 - sizeF1.Width
            printPosisionY = _currentY - sizeF1.Height / 2
            g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        End If

        _currentText = Messages.kfx
        printPosisionX = SharedState.PLeft + 122
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Item 291 gives the mark for the 130-140 cell. Items 292 and 293 do the same in the rows
        ' below.
        If SharedState.EhimeSyosiki(291) = Messages.jue Then
            _currentText = Messages.ªΞ
        Else
            _currentText = Messages.ªΟ
        End If
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 135 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        _currentText = Messages.kgb
        printPosisionX = SharedState.PLeft + 142
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Bottom of the pair. With PTop at 20, the verticals at 25 and 35 below span 179 to 189.
        _currentY = _currentY + 2.5
        HaniPen.Width = 0.1
        g.DrawLine(HaniPen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)   '遮断

        ' -10 limits the verticals at 25 and 35 to the two rows above, the only rows in this
        ' section with marks at 30.
        g.DrawLine(HaniPen, SharedState.PLeft + 25, _currentY - 10, SharedState.PLeft + 25, _currentY)   '遮断
        g.DrawLine(HaniPen, SharedState.PLeft + 35, _currentY - 10, SharedState.PLeft + 35, _currentY)   '遮断

        ' From here the rows have no label at 2 and no mark at 30. No vertical at 25 or 35 reaches
        ' them, so 0-50 stays one blank cell.
        _currentY = _currentY + 2.5
        _currentText = Messages.kgc
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        ' Messages.kgc is centred in the 50-75 cell, in line with Messages.kfw and Messages.kga
        ' above.
        printPosisionX = SharedState.PLeft + 62.5 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Item 17 is right-aligned at 92 when Val reads it as above 0. Otherwise only the unit
        ' text is drawn.
        If Val(SharedState.EhimeSyosiki(17)) > 0 Then

            _currentText = Format(Val(SharedState.EhimeSyosiki(17)), Messages.ieo)
            sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
            printPosisionX = SharedState.PLeft + 92 - sizeF1.Width
            printPosisionY = _currentY - sizeF1.Height / 2
            g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        End If


        _currentText = Messages.kfx
        printPosisionX = SharedState.PLeft + 95
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Item 38 fills the 105-130 slot of this row under the same rule.
        If Val(SharedState.EhimeSyosiki(38)) > 0 Then

            _currentText = Format(Val(SharedState.EhimeSyosiki(38)), Messages.ieo)
            sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
            printPosisionX = SharedState.PLeft + 119 - sizeF1.Width
            printPosisionY = _currentY - sizeF1.Height / 2
            g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        End If

        _currentText = Messages.kfx
        printPosisionX = SharedState.PLeft + 122
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Item 292 chooses from the second mark pair for the 130-140 cell.
        If SharedState.EhimeSyosiki(292) = Messages.jue Then
            _currentText = Messages.ªΥ
        Else
            _currentText = Messages.ªΦ
        End If
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 135 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        _currentText = Messages.kgd
        printPosisionX = SharedState.PLeft + 142
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Bottom of the Messages.kgc row, ruled thin across the full width.
        _currentY = _currentY + 2.5
        HaniPen.Width = 0.1
        g.DrawLine(HaniPen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)   '遮断

        ' This row fills only the 50-105 cells and the mark and label on the right. Its 105-130
        ' cell stays blank.
        _currentY = _currentY + 2.5

        _currentText = Messages.kge
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 62.5 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Item 18 follows the same right-aligned rule at 92.
        If Val(SharedState.EhimeSyosiki(18)) > 0 Then

            _currentText = Format(Val(SharedState.EhimeSyosiki(18)), Messages.ieo)
            sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
            printPosisionX = SharedState.PLeft + 92 - sizeF1.Width
            printPosisionY = _currentY - sizeF1.Height / 2
            g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        End If


        _currentText = Messages.kfx
        printPosisionX = SharedState.PLeft + 95
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Item 293 chooses from the third pair, Messages.ªΩ and Messages.ªΪ.
        If SharedState.EhimeSyosiki(293) = Messages.jue Then
            _currentText = Messages.ªΩ
        Else
            _currentText = Messages.ªΪ
        End If
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 135 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        _currentText = Messages.kgf
        printPosisionX = SharedState.PLeft + 142
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        _currentY = _currentY + 2.5
        HaniPen.Width = 0.1
        g.DrawLine(HaniPen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)   '遮断

        ' The last row of this section fills only the 50-105 part. Its 105-180 cells stay blank.
        _currentY = _currentY + 2.5
        _currentText = Messages.kgg
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 62.5 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Item 19 follows the same right-aligned rule at 92.
        If Val(SharedState.EhimeSyosiki(19)) > 0 Then

            _currentText = Format(Val(SharedState.EhimeSyosiki(19)), Messages.ieo)
            sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
            printPosisionX = SharedState.PLeft + 92 - sizeF1.Width
            printPosisionY = _currentY - sizeF1.Height / 2
            g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        End If
        _currentText = Messages.kfx
        printPosisionX = SharedState.PLeft + 95
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' The pen turns thick before the row's bottom rule, which closes the section.
        HaniPen.Width = 0.3
        _currentY = _currentY + 2.5
        ' With PTop at 20, this closing rule is at 199.
        g.DrawLine(HaniPen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)   '遮断
        ' The outer borders are drawn after all rows, since only now is the bottom Y known.
        g.DrawLine(HaniPen, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)    '左線縦線
        g.DrawLine(HaniPen, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)    '右線縦線
        ' The verticals at 50 and 130 are thick. All four verticals start at _bottomOffset, the
        ' bottom of the Messages.kfo row, so that row stays unsplit.
        g.DrawLine(HaniPen, SharedState.PLeft + 50, _bottomOffset, SharedState.PLeft + 50, _currentY)
        g.DrawLine(HaniPen, SharedState.PLeft + 130, _bottomOffset, SharedState.PLeft + 130, _currentY)
        HaniPen.Width = 0.1
        ' The verticals at 75 and 105 are thin, like the inner cell boundaries elsewhere in the
        ' table.
        g.DrawLine(HaniPen, SharedState.PLeft + 75, _bottomOffset, SharedState.PLeft + 75, _currentY)
        g.DrawLine(HaniPen, SharedState.PLeft + 105, _bottomOffset, SharedState.PLeft + 105, _currentY)
        ' +5 starts this vertical one row lower. That leaves 130-180 as one cell in the first row
        ' for the text centred at 155.
        g.DrawLine(HaniPen, SharedState.PLeft + 140, _bottomOffset + 5, SharedState.PLeft + 140, _currentY)
        ' Back to thick for the last table's top rule.
        HaniPen.Width = 0.3
        ' Another 4-unit gap starts the last table. _startY moves here, so the verticals at 1622,
        ' 1623, 1643, 1644, 1894 and 1895 start at this table's top.
        _currentY = _currentY + 4
        _startY = _currentY
        ' With PTop at 20, the last section ends at 199, so this table's top rule is at 203.
        g.DrawLine(HaniPen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)    '横線
        _currentY = _currentY + 2.5

        _currentText = Messages.kgh
        ' Messages.kgh is the first of eight lines stacked in the 0-10 column. Each is measured so
        ' its own width centres it on 5.
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        ' Each of these lines is centred at 5, the midpoint of the 0-10 column, stepping down 3.5
        ' apart to +24.5. The rules below start at 10, so this column stays one cell. The seventh
        ' line is centred 27 below the table top, inside the 37 units before the rule at 1641.
        printPosisionX = SharedState.PLeft + 5 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        _currentText = Messages.kgi
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        ' Each line in this stack moves 3.5 further down. This one is at +3.5.
        printPosisionX = SharedState.PLeft + 5 - sizeF1.Width / 2
        printPosisionY = _currentY + 3.5 - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        _currentText = Messages.ªо
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        ' The third line, at +7.
        printPosisionX = SharedState.PLeft + 5 - sizeF1.Width / 2
        printPosisionY = _currentY + 7 - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        _currentText = Messages.ixj
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        ' The fourth line, at +10.5.
        printPosisionX = SharedState.PLeft + 5 - sizeF1.Width / 2
        printPosisionY = _currentY + 10.5 - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        _currentText = Messages.ªй
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        ' The fifth line, at +14, which is already below the header row and into the rows that
        ' follow.
        printPosisionX = SharedState.PLeft + 5 - sizeF1.Width / 2
        printPosisionY = _currentY + 14 - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        _currentText = Messages.ªи
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        ' The sixth line, at +17.5.
        printPosisionX = SharedState.PLeft + 5 - sizeF1.Width / 2
        printPosisionY = _currentY + 17.5 - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        _currentText = Messages.kgj
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        ' The seventh line, at +21.
        printPosisionX = SharedState.PLeft + 5 - sizeF1.Width / 2
        printPosisionY = _currentY + 21 - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        _currentText = Messages.kgk
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        ' The eighth line, at +24.5.
        printPosisionX = SharedState.PLeft + 5 - sizeF1.Width / 2
        printPosisionY = _currentY + 24.5 - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        _currentText = Messages.kgl
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        ' 22.5, 62.5, 102.5 and 147.5 are the midpoints of the cells between the verticals at 10,
        ' 35, 90, 115 and 180. Moving any of those verticals means moving the matching centre.
        printPosisionX = SharedState.PLeft + 22.5 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        _currentText = Messages.kgm
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        ' Messages.kgm is centred across 35-90. The verticals at 45, 65 and 75 start below this
        ' row, so that span is a single cell here.
        printPosisionX = SharedState.PLeft + 62.5 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        _currentText = Messages.kgn
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        ' 102.5 is the midpoint of 90 and 115, both of which split the header row.
        printPosisionX = SharedState.PLeft + 102.5 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        _currentText = Messages.kgo
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        ' 147.5 is the midpoint of 115 and 180. No vertical in this table divides that span.
        printPosisionX = SharedState.PLeft + 147.5 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Bottom of the header row. With PTop at 20, the header spans 203 to 208.
        _currentY = _currentY + 2.5
        ' _bottomOffset now marks the bottom of this header row. The verticals at 45, 65 and 75
        ' drawn at 1619-1621 start below it, so the header keeps 35-90 as one cell for
        ' Messages.kgm.
        _bottomOffset = _currentY
        ' Thin for the rules between the data rows.
        HaniPen.Width = 0.1
        g.DrawLine(HaniPen, SharedState.PLeft + 10, _currentY, SharedState.PLeft + 180, _currentY)   '遮断
        _currentY = _currentY + 2.5
        _currentText = SharedState.EhimeSyosiki(21)
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        ' Item 21 is centred on 22.5, the midpoint of 10 and 35.
        printPosisionX = SharedState.PLeft + 22.5 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Item 294 uses the first mark pair and is centred on 40.
        If SharedState.EhimeSyosiki(294) = Messages.jue Then
            _currentText = Messages.ªΞ
        Else
            _currentText = Messages.ªΟ
        End If
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        ' 40 and 70 are the midpoints of the cells 35-45 and 65-75, and 82.5 is the midpoint of
        ' 75-90. Values start 3 units right of the verticals at 90 and 115.
        printPosisionX = SharedState.PLeft + 40 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        _currentText = Messages.isr
        ' Messages.isr starts at 53, 8 units right of the vertical at 45, in the 45-65 cell.
        printPosisionX = SharedState.PLeft + 53
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        ' Item 295 uses the second mark pair and is centred on 70.
        If SharedState.EhimeSyosiki(295) = Messages.jue Then
            _currentText = Messages.ªΥ
        Else
            _currentText = Messages.ªΦ
        End If
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 70 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        _currentText = Messages.kgp
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        ' Messages.kgp is measured so that its width centres it on 82.5.
        printPosisionX = SharedState.PLeft + 82.5 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        _currentText = SharedState.EhimeSyosiki(22)
        ' Items 22 and 23 are left-aligned at 93 and 117. They are not measured, so their widths
        ' do not move anything else.
        printPosisionX = SharedState.PLeft + 93
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        _currentText = SharedState.EhimeSyosiki(23)
        printPosisionX = SharedState.PLeft + 117
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Bottom of the first data row. The next three rows repeat its layout with items 24 to 32
        ' and 296 to 301.
        _currentY = _currentY + 2.5
        g.DrawLine(HaniPen, SharedState.PLeft + 10, _currentY, SharedState.PLeft + 180, _currentY)    '横線
        _currentY = _currentY + 2.5
        _currentText = SharedState.EhimeSyosiki(24)
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        ' Item 24 is centred in the 10-35 cell like item 21.
        printPosisionX = SharedState.PLeft + 22.5 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Item 296 uses the first pair, and item 297 the second, just as items 294 and 295 did in
        ' the row above.
        If SharedState.EhimeSyosiki(296) = Messages.jue Then
            _currentText = Messages.ªΞ
        Else
            _currentText = Messages.ªΟ
        End If
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 40 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        _currentText = Messages.isr
        printPosisionX = SharedState.PLeft + 53
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        If SharedState.EhimeSyosiki(297) = Messages.jue Then
            _currentText = Messages.ªΥ
        Else
            _currentText = Messages.ªΦ
        End If
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 70 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        _currentText = Messages.kgp
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 82.5 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        _currentText = SharedState.EhimeSyosiki(25)
        printPosisionX = SharedState.PLeft + 93
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        _currentText = SharedState.EhimeSyosiki(26)
        printPosisionX = SharedState.PLeft + 117
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        _currentY = _currentY + 2.5
        g.DrawLine(HaniPen, SharedState.PLeft + 10, _currentY, SharedState.PLeft + 180, _currentY)    '横線
        _currentY = _currentY + 2.5
        _currentText = SharedState.EhimeSyosiki(27)
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        ' Item 27 is centred in the 10-35 cell for the third data row.
        printPosisionX = SharedState.PLeft + 22.5 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)


        ' Items 298 and 299 give the third row's two marks, in the same pairs as the rows above.
        If SharedState.EhimeSyosiki(298) = Messages.jue Then
            _currentText = Messages.ªΞ
        Else
            _currentText = Messages.ªΟ
        End If
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 40 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        _currentText = Messages.isr
        printPosisionX = SharedState.PLeft + 53
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        If SharedState.EhimeSyosiki(299) = Messages.jue Then
            _currentText = Messages.ªΥ
        Else
            _currentText = Messages.ªΦ
        End If
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 70 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        _currentText = Messages.kgp
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 82.5 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        _currentText = SharedState.EhimeSyosiki(28)
        printPosisionX = SharedState.PLeft + 93
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        _currentText = SharedState.EhimeSyosiki(29)
        printPosisionX = SharedState.PLeft + 117
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        _currentY = _currentY + 2.5
        g.DrawLine(HaniPen, SharedState.PLeft + 10, _currentY, SharedState.PLeft + 180, _currentY)    '横線
        _currentY = _currentY + 2.5
        _currentText = SharedState.EhimeSyosiki(30)
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        ' Item 30 is centred in the 10-35 cell for the fourth and last data row.
        printPosisionX = SharedState.PLeft + 22.5 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        ' Items 300 and 301 give the fourth row's marks.
        If SharedState.EhimeSyosiki(300) = Messages.jue Then
            _currentText = Messages.ªΞ
        Else
            _currentText = Messages.ªΟ
        End If
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 40 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        _currentText = Messages.isr
        printPosisionX = SharedState.PLeft + 53
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        If SharedState.EhimeSyosiki(301) = Messages.jue Then
            _currentText = Messages.ªΥ
        Else
            _currentText = Messages.ªΦ
        End If
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 70 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        _currentText = Messages.kgp
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 82.5 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        _currentText = SharedState.EhimeSyosiki(31)
        printPosisionX = SharedState.PLeft + 93
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        _currentText = SharedState.EhimeSyosiki(32)
        printPosisionX = SharedState.PLeft + 117
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Bottom of the fourth data row. The verticals for these rows are drawn once this Y is
        ' known.
        _currentY = _currentY + 2.5
        g.DrawLine(HaniPen, SharedState.PLeft + 10, _currentY, SharedState.PLeft + 180, _currentY)    '横線
        ' The verticals at 45, 65 and 75 run from the bottom of the header row, so Messages.kgm
        ' keeps its merged cell above them.
        g.DrawLine(HaniPen, SharedState.PLeft + 45, _bottomOffset, SharedState.PLeft + 45, _currentY)
        g.DrawLine(HaniPen, SharedState.PLeft + 65, _bottomOffset, SharedState.PLeft + 65, _currentY)
        g.DrawLine(HaniPen, SharedState.PLeft + 75, _bottomOffset, SharedState.PLeft + 75, _currentY)
        ' These two verticals start at _startY so that they also split the header row, unlike
        ' those at 45, 65 and 75.
        g.DrawLine(HaniPen, SharedState.PLeft + 90, _startY, SharedState.PLeft + 90, _currentY)
        g.DrawLine(HaniPen, SharedState.PLeft + 115, _startY, SharedState.PLeft + 115, _currentY)
        ' The next row holds a label in the 10-35 cell and item 33's wrapped text from 37 onward.
        _currentY = _currentY + 2.5
        _currentText = Messages.kfc
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        ' Messages.kfc, also used in the first table's wrapped-text block, is centred here at
        ' 22.5, between 10 and 35.
        printPosisionX = SharedState.PLeft + 22.5 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        _currentText = SharedState.EhimeSyosiki(33)
        ' This limit is larger than the 54 used at 826. This cell runs from 37 to the right border
        ' at 180, while that one stops at the vertical at 115.
        _byteLimit = 84
        WrapTextToLines()
        ' Only 3 lines fit here. They sit at +0, +3.5 and +7 from the row centre.
        If _lineCount > 3 Then _lineCount = 3
        ' For example, with 2 lines, they are centred at +0 and +3.5, and the row still ends 9.5
        ' below its centre line.
        For ii As Integer = 1 To CInt(_lineCount)
            ' Each wrapped line starts 2 units right of the vertical at 35.
            printPosisionX = SharedState.PLeft + 37
            printPosisionY = _currentY + 3.5 * (ii - 1) - sizeF1.Height / 2
            g.DrawString(_lineBuffer(ii - 1), PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        Next
        ' 9.5 = 2.5 + 7, so this cell is 12 units tall instead of the usual 5, enough for the
        ' three wrapped lines.
        _currentY = _currentY + 9.5
        ' The thick full rule closes the upper block of this table.
        HaniPen.Width = 0.3
        g.DrawLine(HaniPen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)    '横線
        HaniPen.Width = 0.1
        ' The verticals at 10 and 35 run from the table top to here, so they split every row
        ' above, including the header.
        g.DrawLine(HaniPen, SharedState.PLeft + 10, _startY, SharedState.PLeft + 10, _currentY)
        g.DrawLine(HaniPen, SharedState.PLeft + 35, _startY, SharedState.PLeft + 35, _currentY)

        ' The next block has a label in the 0-25 cell, a mark at 30 and labels at 37 on the left,
        ' and its own marks at 120 on the right.
        _currentY = _currentY + 2.5
        _currentText = Messages.kgq
        printPosisionX = SharedState.PLeft + 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)


        ' Item 99 gives the mark centred on 30, in the 25-35 cell.
        If SharedState.EhimeSyosiki(99) = Messages.hnq Then
            _currentText = Messages.jzj
        Else
            _currentText = Messages.jzk
        End If
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 30 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        _currentText = Messages.kgr
        printPosisionX = SharedState.PLeft + 37
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        _currentText = Messages.kgs
        ' Messages.kgs and Messages.kgt are two lines at 92, 3.5 apart. The rule below skips
        ' 90-115, so they share one cell across two rows.
        printPosisionX = SharedState.PLeft + 92
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        _currentText = Messages.kgt
        printPosisionX = SharedState.PLeft + 92
        printPosisionY = _currentY + 3.5 - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        ' Item 302 gives the mark at 120, followed by Messages.kgu at 127.
        If SharedState.EhimeSyosiki(302) = Messages.jue Then
            _currentText = Messages.ªΞ
        Else
            _currentText = Messages.ªΟ
        End If
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        ' 120 is the midpoint between the verticals at 115 and 125 drawn at 1729-1731.
        printPosisionX = SharedState.PLeft + 120 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        _currentText = Messages.kgu
        printPosisionX = SharedState.PLeft + 127
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Bottom of the first row of the block. Both segments leave gaps: 0-25 for the label cell
        ' and 90-115 for the two-line text.
        _currentY = _currentY + 2.5
        g.DrawLine(HaniPen, SharedState.PLeft + 25, _currentY, SharedState.PLeft + 90, _currentY)    '横線
        g.DrawLine(HaniPen, SharedState.PLeft + 115, _currentY, SharedState.PLeft + 180, _currentY)    '横線

        ' The second row of the block has no label at 2 and no text at 92, since both cells
        ' continue from the row above.
        _currentY = _currentY + 2.5
        If SharedState.EhimeSyosiki(100) = Messages.hnq Then
            _currentText = Messages.jzj
        Else
            _currentText = Messages.jzk
        End If
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 30 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        _currentText = Messages.kgv
        printPosisionX = SharedState.PLeft + 37
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Item 303 uses the second pair for this row's mark at 120.
        If SharedState.EhimeSyosiki(303) = Messages.jue Then
            _currentText = Messages.ªΥ
        Else
            _currentText = Messages.ªΦ
        End If
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 120 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        _currentText = Messages.kgw
        printPosisionX = SharedState.PLeft + 127
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Bottom of the two-row block. With the pen at 0.3, this rule closes the block.
        _currentY = _currentY + 2.5
        HaniPen.Width = 0.3
        ' A thick full rule ends the block at this Y.
        g.DrawLine(HaniPen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)   '遮断
        ' -10 covers the two rows above. The vertical at 90 is thick to match this block's border,
        ' while 115 and 125 are thin.
        g.DrawLine(HaniPen, SharedState.PLeft + 90, _currentY - 10, SharedState.PLeft + 90, _currentY)   '遮断
        HaniPen.Width = 0.1
        ' The verticals at 115 and 125 are thin, within the block's right-hand cells.
        g.DrawLine(HaniPen, SharedState.PLeft + 115, _currentY - 10, SharedState.PLeft + 115, _currentY)   '遮断

        g.DrawLine(HaniPen, SharedState.PLeft + 125, _currentY - 10, SharedState.PLeft + 125, _currentY)   '遮断


        ' The next block has five rows, each with a mark at 30 and a label at 37.
        _currentY = _currentY + 2.5
        _currentText = Messages.kgx
        printPosisionX = SharedState.PLeft + 2
        printPosisionY = _currentY - sizeF1.Height / 2
        ' Messages.kgx and Messages.ªΣ are two label lines at 2, 3.5 apart, in the 0-25 column
        ' that stays open for the five rows of this block.
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        _currentText = Messages.ªΣ
        printPosisionX = SharedState.PLeft + 2
        printPosisionY = _currentY + 3.5 - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        ' Item 304 uses the first mark pair for the first row of this block.
        If SharedState.EhimeSyosiki(304) = Messages.jue Then
            _currentText = Messages.ªΞ
        Else
            _currentText = Messages.ªΟ
        End If
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 30 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        _currentText = Messages.kgy
        printPosisionX = SharedState.PLeft + 37
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)


        ' Bottom of the first row. The rules in this block start at 25, which keeps the label
        ' column open.
        _currentY = _currentY + 2.5


        g.DrawLine(HaniPen, SharedState.PLeft + 25, _currentY, SharedState.PLeft + 180, _currentY)    '横線
        _currentY = _currentY + 2.5
        ' Item 305 uses the second mark pair.
        If SharedState.EhimeSyosiki(305) = Messages.jue Then
            _currentText = Messages.ªΥ
        Else
            _currentText = Messages.ªΦ
        End If
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 30 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        _currentText = Messages.qin
        printPosisionX = SharedState.PLeft + 37
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        _currentY = _currentY + 2.5
        g.DrawLine(HaniPen, SharedState.PLeft + 25, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 2.5
        ' Item 306 uses the third mark pair.
        If SharedState.EhimeSyosiki(306) = Messages.jue Then
            _currentText = Messages.ªΩ
        Else
            _currentText = Messages.ªΪ
        End If
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 30 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        _currentText = Messages.kgz
        printPosisionX = SharedState.PLeft + 37
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        _currentY = _currentY + 2.5
        g.DrawLine(HaniPen, SharedState.PLeft + 25, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 2.5
        ' Items 307 and 308 each choose between their own pair of mark strings, and neither pair
        ' appears elsewhere on the page.
        If SharedState.EhimeSyosiki(307) = Messages.jue Then
            _currentText = Messages.ªζ
        Else
            _currentText = Messages.ªη
        End If
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 30 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        _currentText = Messages.kha
        printPosisionX = SharedState.PLeft + 37
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        _currentY = _currentY + 2.5
        g.DrawLine(HaniPen, SharedState.PLeft + 25, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 2.5
        If SharedState.EhimeSyosiki(308) = Messages.jue Then
            _currentText = Messages.ªξ
        Else
            _currentText = Messages.ªο
        End If
        ' The last mark in this block is centred on 30 like the others.
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        printPosisionX = SharedState.PLeft + 30 - sizeF1.Width / 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        _currentText = Messages.khb
        printPosisionX = SharedState.PLeft + 37
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Bottom of the five-row block. The thick full rule closes it.
        _currentY = _currentY + 2.5
        HaniPen.Width = 0.3
        ' With the pen at 0.3, this rule is drawn thick across the full width.
        g.DrawLine(HaniPen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)   '遮断
        HaniPen.Width = 0.1
        ' -35 reaches back seven 5-unit rows to the thick rule drawn at 1641. This continues the
        ' vertical at 35 from 1644 down through these rows.
        g.DrawLine(HaniPen, SharedState.PLeft + 35, _currentY - 35, SharedState.PLeft + 35, _currentY)   '遮断

        ' The last row holds Messages.khc in the 0-25 cell and six texts chosen from items 101 to
        ' 106.
        _currentY = _currentY + 2.5
        _currentText = Messages.khc
        printPosisionX = SharedState.PLeft + 2
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        ' Items 101-106 each choose between their own pair of strings rather than a shared mark.
        ' They are placed 20 units apart from 27, with the last at 130.
        If SharedState.EhimeSyosiki(101) = Messages.hnq Then
            _currentText = Messages.khd
        Else
            _currentText = Messages.khe
        End If
        ' None of the six texts is measured, so each starts at its fixed X whatever the width of
        ' the text before it.
        printPosisionX = SharedState.PLeft + 27
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        If SharedState.EhimeSyosiki(102) = Messages.hnq Then
            _currentText = Messages.khf
        Else
            _currentText = Messages.khg
        End If
        printPosisionX = SharedState.PLeft + 47
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        If SharedState.EhimeSyosiki(103) = Messages.hnq Then
            _currentText = Messages.khh
        Else
            _currentText = Messages.khi
        End If
        printPosisionX = SharedState.PLeft + 67
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        If SharedState.EhimeSyosiki(104) = Messages.hnq Then
            _currentText = Messages.khj
        Else
            _currentText = Messages.khk
        End If
        printPosisionX = SharedState.PLeft + 87
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)
        ' Item 105's text is placed at 107, still on the 20-unit step from 27.
        If SharedState.EhimeSyosiki(105) = Messages.hnq Then
            _currentText = Messages.khl
        Else
            _currentText = Messages.khm
        End If
        printPosisionX = SharedState.PLeft + 107
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        If SharedState.EhimeSyosiki(106) = Messages.hnq Then
            _currentText = Messages.khn
        Else
            _currentText = Messages.kho
        End If
        ' Item 106's text starts at 130, 3 units further than the 20-unit step alone would give.
        printPosisionX = SharedState.PLeft + 130
        printPosisionY = _currentY - sizeF1.Height / 2
        g.DrawString(_currentText, PrintFont, Brushes.Black, printPosisionX, printPosisionY)

        HaniPen.Width = 0.3
        ' Bottom of the last row, and of the page's table.
        _currentY = _currentY + 2.5

        g.DrawLine(HaniPen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)   '遮断
        ' The outer borders of the last table run from _startY, its top rule, down to this final
        ' rule.
        g.DrawLine(HaniPen, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)    '左線縦線
        g.DrawLine(HaniPen, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)    '右線縦線

        ' Thin for the last inner vertical.
        HaniPen.Width = 0.1
        ' -40 reaches back eight rows to the rule drawn at 1641. It carries the vertical at 25
        ' through the last section, whose other rules start at 25.
        g.DrawLine(HaniPen, SharedState.PLeft + 25, _currentY - 40, SharedState.PLeft + 25, _currentY)
        ' These four objects are disposed on the normal path. The error path disposes the same
        ' four after drawing its notice.
        PrintFont.Dispose()
        HaniPen.Dispose()
        sb.Dispose()
        sformat.Dispose()
        ' Without this exit, the normal path would fall into errhandle and print the grey notice
        ' over a finished page.
        Exit Sub

' Fallback for any error above. An error raised inside this handler is not caught here and passes
' to the caller.
errhandle:

        ' 72pt bold is far larger than the 9pt table text. The font name comes from Messages.ә()
        ' rather than SharedState.InsatuFont.
        fontsize = 72
        ' The table's 9pt font is released before the larger notice font is created.
        PrintFont.Dispose()
        ' The font name comes from Messages.ә() and the style is bold, both unlike the table font.
        PrintFont = New Font(Messages.ә(), fontsize, FontStyle.Bold)    '印刷フォント

        ' The notice text is measured with the 72pt bold font, so its size gives the offsets used
        ' to centre it.
        _currentText = Messages.iqx
        sizeF1 = g.MeasureString(_currentText, PrintFont, 5000, sformat)
        ' X is a fixed 105 with no SharedState.PLeft added, while Y is offset from
        ' SharedState.PTop. The notice is centred on that point by subtracting half its measured
        ' size.
        printPosisionX = 105 - sizeF1.Width / 2
        ' For example, with PTop at 20 the notice is centred 160 units down the page.
        printPosisionY = SharedState.PTop + 140 - sizeF1.Height / 2
        ' The notice is drawn with the stock Silver brush rather than black, over whatever rows
        ' were already drawn.
        g.DrawString(_currentText, PrintFont, Brushes.Silver, printPosisionX, printPosisionY)
        ' These disposals follow the notice, so the font and other objects stay alive while they
        ' are in use.
        PrintFont.Dispose()
        HaniPen.Dispose()
        sb.Dispose()
        sformat.Dispose()


    End Sub


End Class
End Namespace
