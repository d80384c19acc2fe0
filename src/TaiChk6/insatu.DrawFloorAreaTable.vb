Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws the boxed section for the storey in _sectionIndex (1 to 3) onto g, starting a little
    ''' below _currentY and leaving _currentY at the bottom edge of the box. The field _currentText
    ''' serves as scratch for every string and as the input of TruncatePrintText. This method may
    ''' lower SharedState.YukaMaisu(_sectionIndex) to 65. DrawString takes the top of the text, so
    ''' header and total lines subtract half the measured height to centre on _currentY, while table
    ''' rows are placed by their top.
    ''' </summary>
    Private Sub DrawFloorAreaTable(ByVal g As Graphics)
        Dim columnWidths() As Single
        Dim printFont As Font
        Dim i As Integer
        ' There is no As clause on this Dim, so both names are Object. The column-9 scan that runs
        ' just before the second table stores its Boolean results in them.
        Dim hasMarkedRows, hasDeductedRows
        ' In the first table, skipped counts the rows left out so far. The height of the row area
        ' is later computed as (count - skipped) * 3, so skipped must still hold its final value
        ' when the loop ends. Nothing may reset it between the loop and those height sums.
        Dim skipped As Integer
        Dim fontSize As Single
        Dim blackBrush As SolidBrush
        ' One pen draws every rule in the box, and only its Width changes: 0.3 for the top edge
        ' and 0.1 for the rules inside.
        Dim linePen As New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        blackBrush = New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
        fontSize = 9.0!
        ' This 9pt font is replaced by the 10.5pt title font before any text is drawn.
        printFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
        ' Both x and y are Single in this Dim. Together they hold the top-left point passed to
        ' each DrawString call.
        Dim x, y As Single
        ' Every MeasureString call gets this default StringFormat and a 5000 layout width. That
        ' width keeps measured strings on one line, so the widths used for right alignment are
        ' single-line widths.
        Dim drawFormat As New System.Drawing.StringFormat
        ReDim columnWidths(4)
        Dim textSize As SizeF
        ' noteText holds column 8 of the current row as a string. The note rules compare it with
        ' Messages.ifj to choose the note column's text.
        Dim noteText As String = ""

        ' Any run-time error from here on jumps to L4. That includes a Space call with a negative
        ' count. Whatever was already drawn stays on the page, and the grey notice is painted over
        ' it. _currentY is left wherever the failing step had moved it, and the box is never
        ' closed because L3 is skipped.
        On Error GoTo L4
        ' The 0.3 width is used for the top edge only. The header rules further down switch the
        ' pen to 0.1.
        linePen.Width = 0.3!

        ' The 5 step is the gap between this box and whatever the caller last drew at _currentY.
        _currentY = _currentY + 5
        ' _startY records the top of the box. The side lines drawn at L3 run from here, so it must
        ' be set before anything else moves _currentY.
        _startY = _currentY
        ' Every horizontal rule in this method runs from PLeft to PLeft + 180. That is the same
        ' span as the two side lines drawn at L3, so the rules meet the frame.
        g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        ' The title text is centred 3 below the top edge and the rule under it sits 3 further
        ' down, which makes a title band 6 high.
        _currentY = _currentY + 3

        fontSize = 10.5!
        printFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
        ' Only sections 1, 2 and 3 get a title. Any other value leaves _currentText as it was.
        If _sectionIndex = 1 Then
            ' The three titles differ only in text. The layout that follows does not depend on
            ' which one is shown.
            _currentText = Messages.jrb()
        End If
        If _sectionIndex = 2 Then
            _currentText = Messages.jrc()
        End If
        If _sectionIndex = 3 Then
            _currentText = Messages.jrd()
        End If
        ' The 5000 width keeps the title on one line, so the centring uses its full width.
        textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
        ' The title is centred in the 180-wide box: a title 40 wide starts at PLeft + 70.
        x = SharedState.PLeft + (180.0! - textSize.Width) / 2.0!
        ' Subtracting half the height centres the text vertically on the line at _currentY.
        y = _currentY - textSize.Height / 2
        ' The title is drawn with Brushes.Black. Every string in the box uses that brush, and only
        ' the failure notice uses a different one.
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        ' From here on the headings, rows and totals all use 9pt, apart from the 6pt captions
        ' inside rows.
        fontSize = 9.0!
        printFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
        _currentY = _currentY + 3
        g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)


        ' The heading line is centred 3 below the rule that closes the title band.
        _currentY = _currentY + 3
        _currentText = Messages.jre()
        textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
        ' These heading right edges (23, 46, 74, 94, 115, 138, 159) are the same right edges the
        ' row values use, so each heading lines up with its column.
        x = SharedState.PLeft + 23 - textSize.Width
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentText = Messages.jrf()
        textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
        x = SharedState.PLeft + 46 - textSize.Width
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentText = Messages.jrg()
        textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
        x = SharedState.PLeft + 74 - textSize.Width
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentText = Messages.jrh()
        textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
        x = SharedState.PLeft + 94 - textSize.Width
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentText = Messages.jri()
        textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
        x = SharedState.PLeft + 115 - textSize.Width
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentText = Messages.jrj()
        textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
        x = SharedState.PLeft + 138 - textSize.Width
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentText = Messages.jrk()
        textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
        x = SharedState.PLeft + 159 - textSize.Width
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        ' jrl is left-aligned at 162. It reuses the height measured for jrk, which is in the same
        ' font, so no new measurement is needed.
        _currentText = Messages.jrl()
        ' Unlike the other headings, jrl is not right-aligned. It starts at 162, just right of the
        ' last value column's right edge at 159, and heads the notes, which each row draws from
        ' 161.
        x = SharedState.PLeft + 162
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)


        ' Rules inside the box are 0.1 wide, thinner than the 0.3 frame. The width stays 0.1 until
        ' L3.
        linePen.Width = 0.1!
        ' The header band is also 6 high: 3 above the heading line and 3 below it.
        _currentY = _currentY + 3
        g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        ' Backing up 1.5 puts row i's top at the rule + (i - skipped) * 3 - 1.5, so the first
        ' drawn row starts 1.5 below the rule.
        _currentY = _currentY - 1.5
        ' skipped starts at 0 on every call, so a count left by an earlier section never shifts
        ' this section's rows.
        skipped = 0

        ' Rows run from 1 to YukaMaisu(_sectionIndex). With a count of 0, no row is drawn and only
        ' the 4.5 gap separates the header rule from the next one.
        For i = 1 To SharedState.YukaMaisu(_sectionIndex)
            ' For any one row, only the section block that matches _sectionIndex runs. The three
            ' blocks differ in the data array they read (YukaSyuturyokuData1, 2 or 3) and in the
            ' MaxKoyaTakasa index.
            If _sectionIndex = 1 Then
                ' A row is left out of this table only when its column 9 is 2 and deduction mode
                ' is off, meaning YukamensekiKoryoChk is false or TairyokuKeisan is 1. Not applies
                ' to YukamensekiKoryoChk alone. Skipped rows add to skipped, so later rows close
                ' up. With row 2 skipped, row 3 is drawn (3 - 1) * 3 = 6 below the base instead of
                ' 9. For sections 2 and 3, the second table further down lists rows whose column 9
                ' is 2 or more.
                If (Not SharedState.YukamensekiKoryoChk Or SharedState.TairyokuKeisan = 1) And SharedState.YukaSyuturyokuData1(i, 9) = 2 Then
                    ' The row is counted before anything is drawn for it, so the next row that is
                    ' drawn takes this row's slot.
                    skipped = skipped + 1
                    ' The jump lands on L0 at the end of the loop body. None of the row's columns,
                    ' markers or note is drawn, but the 65-row test after L0 still runs.
                    GoTo L0
                End If
                ' Column 5 selects the row layout. A value of 2 prints the two dimension columns.
                ' A value of 10 prints them as well, plus a small MaxKoyaTakasa caption; sections
                ' 1 and 2 draw the caption only when column 2 is not 99999999. Any other value
                ' prints column 1 as is at 6pt instead of the dimensions.
                If SharedState.YukaSyuturyokuData1(i, 5) = 2 Then
                    ' Columns 0 to 3 hold values 1000 times what is printed, so 3640 is printed
                    ' from 3.64. Columns 4, 6 and 7 are printed unscaled.
                    _currentText = Format(SharedState.YukaSyuturyokuData1(i, 0) / 1000, Messages.jqt)
                    ' Space raises an error for a negative count, so any formatted value longer
                    ' than 10 characters sends the whole section to L4. The leading spaces are
                    ' included in the measured width. Because x is the column edge minus that
                    ' width, the padding widens the text to the left without moving its right end.
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
                    x = SharedState.PLeft + 23 - textSize.Width
                    ' Row text is placed by its top. For example, with the rule at 100, _currentY
                    ' is 98.5, so row 1 is drawn from 101.5 and row 2 from 104.5 when nothing is
                    ' skipped.
                    y = _currentY + (i - skipped) * 3
                    g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                    ' Column 1 fills the second dimension slot, right-aligned at 46 under jrf. It
                    ' gets the same division by 1000 and the same padding as column 0.
                    _currentText = Format(SharedState.YukaSyuturyokuData1(i, 1) / 1000, Messages.jqt)
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
                    x = SharedState.PLeft + 46 - textSize.Width
                    y = _currentY + (i - skipped) * 3
                    g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                Else
                    ' Layout 10 keeps both dimension cells and can also put a small caption at the
                    ' left edge of the same row.
                    If SharedState.YukaSyuturyokuData1(i, 5) = 10 Then
                        ' Column 2 equal to 99999999 marks an empty cell. In that case the caption
                        ' is left out, but the two dimension values are still drawn.
                        If SharedState.YukaSyuturyokuData1(i, 2) < 99999999 Then
                            ' The caption is 6pt and dropped by 0.5 inside the row. The font goes
                            ' back to 9pt before the dimension values are drawn.
                            fontSize = 6.0!
                            printFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
                            ' MaxKoyaTakasa(1) is joined to jrm by plain string concatenation, so
                            ' it appears in its default text form rather than through one of the
                            ' format strings.
                            _currentText = Messages.jrm & SharedState.MaxKoyaTakasa(1)
                            x = SharedState.PLeft + 1
                            ' The caption starts at PLeft + 1, inside the first dimension column,
                            ' and sits 0.5 below the row top used by the 9pt values.
                            y = _currentY + (i - skipped) * 3 + 0.5
                            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                            fontSize = 9.0!
                            printFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
                        End If
                        ' Once the caption is done, layout 10 formats, pads and places its
                        ' dimension values exactly as layout 2 does.
                        _currentText = Format(SharedState.YukaSyuturyokuData1(i, 0) / 1000, Messages.jqt)
                        _currentText = Space(10 - Len(_currentText)) & _currentText
                        textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
                        x = SharedState.PLeft + 23 - textSize.Width
                        y = _currentY + (i - skipped) * 3
                        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                        _currentText = Format(SharedState.YukaSyuturyokuData1(i, 1) / 1000, Messages.jqt)
                        _currentText = Space(10 - Len(_currentText)) & _currentText
                        textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
                        x = SharedState.PLeft + 46 - textSize.Width
                        y = _currentY + (i - skipped) * 3
                        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                    Else
                        ' This branch leaves the font at 6pt. It is set back to 9pt after the
                        ' section branches, before the remaining columns.
                        fontSize = 6.0!
                        printFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
                        ' Column 1 is printed unscaled here, unlike the divided-by-1000 form used
                        ' for dimension rows.
                        _currentText = SharedState.YukaSyuturyokuData1(i, 1)
                        x = SharedState.PLeft + 1
                        ' The 6pt text is left-aligned at PLeft + 1, so a long value can run
                        ' across both dimension columns.
                        y = _currentY + (i - skipped) * 3 + 0.5
                        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                    End If
                End If
            End If

            ' Section 2 repeats section 1's row logic against YukaSyuturyokuData2 and
            ' MaxKoyaTakasa(2). A change to one section's branch needs the same change in the
            ' others.
            If _sectionIndex = 2 Then
                ' This is the same skip test as in section 1, applied to column 9 of
                ' YukaSyuturyokuData2. A skipped row still takes part in the 65-row test at L0.
                If (Not SharedState.YukamensekiKoryoChk Or SharedState.TairyokuKeisan = 1) And SharedState.YukaSyuturyokuData2(i, 9) = 2 Then
                    skipped = skipped + 1
                    GoTo L0
                End If
                If SharedState.YukaSyuturyokuData2(i, 5) = 2 Then
                    _currentText = Format(SharedState.YukaSyuturyokuData2(i, 0) / 1000, Messages.jqt)
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
                    x = SharedState.PLeft + 23 - textSize.Width
                    y = _currentY + (i - skipped) * 3
                    g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                    _currentText = Format(SharedState.YukaSyuturyokuData2(i, 1) / 1000, Messages.jqt)
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
                    x = SharedState.PLeft + 46 - textSize.Width
                    y = _currentY + (i - skipped) * 3
                    g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                Else
                    If SharedState.YukaSyuturyokuData2(i, 5) = 10 Then
                        If SharedState.YukaSyuturyokuData2(i, 2) < 99999999 Then
                            fontSize = 6.0!
                            printFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
                            ' Section 2's caption takes MaxKoyaTakasa(2). Apart from that, its
                            ' placement matches section 1's.
                            _currentText = Messages.jrm & SharedState.MaxKoyaTakasa(2)
                            x = SharedState.PLeft + 1
                            y = _currentY + (i - skipped) * 3 + 0.5
                            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                            fontSize = 9.0!
                            printFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
                        End If
                        _currentText = Format(SharedState.YukaSyuturyokuData2(i, 0) / 1000, Messages.jqt)
                        _currentText = Space(10 - Len(_currentText)) & _currentText
                        textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
                        x = SharedState.PLeft + 23 - textSize.Width
                        y = _currentY + (i - skipped) * 3
                        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                        _currentText = Format(SharedState.YukaSyuturyokuData2(i, 1) / 1000, Messages.jqt)
                        _currentText = Space(10 - Len(_currentText)) & _currentText
                        textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
                        x = SharedState.PLeft + 46 - textSize.Width
                        y = _currentY + (i - skipped) * 3
                        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                    Else
                        fontSize = 6.0!
                        printFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
                        _currentText = SharedState.YukaSyuturyokuData2(i, 1)
                        x = SharedState.PLeft + 1
                        y = _currentY + (i - skipped) * 3 + 0.5
                        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                    End If
                End If
            End If

            ' Section 3 differs from the other two in two ways. Its type-10 caption is drawn
            ' without testing column 2, and its later columns are formatted without the 99999999
            ' test.
            If _sectionIndex = 3 Then
                ' Section 3 applies the same skip rule to YukaSyuturyokuData3, so its rows close
                ' up in the same way.
                If (Not SharedState.YukamensekiKoryoChk Or SharedState.TairyokuKeisan = 1) And SharedState.YukaSyuturyokuData3(i, 9) = 2 Then
                    skipped = skipped + 1
                    GoTo L0
                End If
                If SharedState.YukaSyuturyokuData3(i, 5) = 2 Then
                    _currentText = Format(SharedState.YukaSyuturyokuData3(i, 0) / 1000, Messages.jqt)
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
                    x = SharedState.PLeft + 23 - textSize.Width
                    y = _currentY + (i - skipped) * 3
                    g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                    _currentText = Format(SharedState.YukaSyuturyokuData3(i, 1) / 1000, Messages.jqt)
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
                    x = SharedState.PLeft + 46 - textSize.Width
                    y = _currentY + (i - skipped) * 3
                    g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                Else
                    If SharedState.YukaSyuturyokuData3(i, 5) = 10 Then
                        fontSize = 6.0!
                        printFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
                        ' Section 3's caption takes MaxKoyaTakasa(3), joined to jrm in the same
                        ' way as in the other sections.
                        _currentText = Messages.jrm & SharedState.MaxKoyaTakasa(3)
                        x = SharedState.PLeft + 1
                        y = _currentY + (i - skipped) * 3 + 0.5
                        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                        fontSize = 9.0!
                        printFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
                        _currentText = Format(SharedState.YukaSyuturyokuData3(i, 0) / 1000, Messages.jqt)
                        _currentText = Space(10 - Len(_currentText)) & _currentText
                        textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
                        x = SharedState.PLeft + 23 - textSize.Width
                        y = _currentY + (i - skipped) * 3
                        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                        _currentText = Format(SharedState.YukaSyuturyokuData3(i, 1) / 1000, Messages.jqt)
                        _currentText = Space(10 - Len(_currentText)) & _currentText
                        textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
                        x = SharedState.PLeft + 46 - textSize.Width
                        y = _currentY + (i - skipped) * 3
                        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                    Else
                        fontSize = 6.0!
                        printFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
                        _currentText = SharedState.YukaSyuturyokuData3(i, 1)
                        x = SharedState.PLeft + 1
                        y = _currentY + (i - skipped) * 3 + 0.5
                        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                    End If
                End If
            End If

            ' Setting 9pt again on every row is needed because the layout branches above can leave
            ' the font at 6pt. Without it, the value columns of those rows would be drawn small.
            fontSize = 9.0!
            printFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)

            If _sectionIndex = 1 Then
                ' Column 4 is formatted with jqt and without the division by 1000 that the
                ' dimension columns get.
                _currentText = Format(SharedState.YukaSyuturyokuData1(i, 4), Messages.jqt)
                ' Column 9 equal to 1 marks a row. jnv is put before the values in columns 4, 6
                ' and 7, and jnw is drawn just right of those columns.
                If SharedState.YukaSyuturyokuData1(i, 9) = 1 Then
                    ' The jnv prefix is added before padding, so for a marked row the prefix and
                    ' the digits share the 10-character field.
                    _currentText = Messages.jnv & _currentText
                End If
            ElseIf _sectionIndex = 2 Then
                _currentText = Format(SharedState.YukaSyuturyokuData2(i, 4), Messages.jqt)
                If SharedState.YukaSyuturyokuData2(i, 9) = 1 Then
                    _currentText = Messages.jnv & _currentText
                End If
            ElseIf _sectionIndex = 3 Then
                _currentText = Format(SharedState.YukaSyuturyokuData3(i, 4), Messages.jqt)
                If SharedState.YukaSyuturyokuData3(i, 9) = 1 Then
                    _currentText = Messages.jnv & _currentText
                End If
            End If
            _currentText = Space(10 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
            ' The right edge at 74 matches the jrg heading above this column.
            x = SharedState.PLeft + 74 - textSize.Width
            y = _currentY + (i - skipped) * 3
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)

            ' _currentText is cleared first, so an unmarked row draws an empty string here instead
            ' of the padded value from the column before.
            _currentText = ""
            If _sectionIndex = 1 Then
                If SharedState.YukaSyuturyokuData1(i, 9) = 1 Then _currentText = Messages.jnw
            ElseIf _sectionIndex = 2 Then
                If SharedState.YukaSyuturyokuData2(i, 9) = 1 Then _currentText = Messages.jnw
            ElseIf _sectionIndex = 3 Then
                If SharedState.YukaSyuturyokuData3(i, 9) = 1 Then _currentText = Messages.jnw
            End If

            ' jnw starts at the column's right edge, so it follows the value. An empty string is
            ' drawn for rows that are not marked.
            x = SharedState.PLeft + 74
            y = _currentY + (i - skipped) * 3
            ' jnw is drawn at the row top in the same 9pt font as the value it follows.
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)

            If _sectionIndex = 1 Then
                ' For sections 1 and 2, 99999999 in columns 2, 3, 6 and 7 marks an empty cell,
                ' which is printed as blanks after padding.
                If SharedState.YukaSyuturyokuData1(i, 2) = 99999999 Then
                    _currentText = ""
                Else
                    ' Column 2 is divided by 1000 like the dimension columns, but it is formatted
                    ' with ihk rather than jqt.
                    _currentText = Format(SharedState.YukaSyuturyokuData1(i, 2) / 1000, Messages.ihk)
                End If
            ElseIf _sectionIndex = 2 Then
                If SharedState.YukaSyuturyokuData2(i, 2) = 99999999 Then
                    _currentText = ""
                Else
                    _currentText = Format(SharedState.YukaSyuturyokuData2(i, 2) / 1000, Messages.ihk)
                End If
            ElseIf _sectionIndex = 3 Then
                _currentText = Format(SharedState.YukaSyuturyokuData3(i, 2) / 1000, Messages.ihk)
            End If
            _currentText = Space(10 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
            ' The right edge at 94 matches the jrh heading.
            x = SharedState.PLeft + 94 - textSize.Width
            y = _currentY + (i - skipped) * 3
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)

            If _sectionIndex = 1 Then
                If SharedState.YukaSyuturyokuData1(i, 6) = 99999999 Then
                    _currentText = ""
                Else
                    ' Column 6 is printed unscaled with ihk. The jnv prefix is added only when the
                    ' cell holds a value, so an empty cell stays blank even on a marked row.
                    _currentText = Format(SharedState.YukaSyuturyokuData1(i, 6), Messages.ihk)
                    If SharedState.YukaSyuturyokuData1(i, 9) = 1 Then
                        _currentText = Messages.jnv & _currentText
                    End If
                End If
            ElseIf _sectionIndex = 2 Then
                If SharedState.YukaSyuturyokuData2(i, 6) = 99999999 Then
                    _currentText = ""
                Else
                    _currentText = Format(SharedState.YukaSyuturyokuData2(i, 6), Messages.ihk)
                    If SharedState.YukaSyuturyokuData2(i, 9) = 1 Then
                        _currentText = Messages.jnv & _currentText
                    End If
                End If
            ElseIf _sectionIndex = 3 Then
                _currentText = Format(SharedState.YukaSyuturyokuData3(i, 6), Messages.ihk)
                If SharedState.YukaSyuturyokuData3(i, 9) = 1 Then
                    _currentText = Messages.jnv & _currentText
                End If
            End If
            _currentText = Space(10 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
            ' The right edge at 115 matches the jri heading. The same edge is used later for the
            ' NX totals.
            x = SharedState.PLeft + 115 - textSize.Width
            y = _currentY + (i - skipped) * 3
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)

            ' As after column 4, the marker text is reset, so only marked rows show jnw after
            ' column 6.
            _currentText = ""
            If _sectionIndex = 1 Then
                If SharedState.YukaSyuturyokuData1(i, 9) = 1 Then _currentText = Messages.jnw
            ElseIf _sectionIndex = 2 Then
                If SharedState.YukaSyuturyokuData2(i, 9) = 1 Then _currentText = Messages.jnw
            ElseIf _sectionIndex = 3 Then
                If SharedState.YukaSyuturyokuData3(i, 9) = 1 Then _currentText = Messages.jnw
            End If

            x = SharedState.PLeft + 115
            y = _currentY + (i - skipped) * 3
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)

            If _sectionIndex = 1 Then
                If SharedState.YukaSyuturyokuData1(i, 3) = 99999999 Then
                    _currentText = ""
                Else
                    ' Column 3 is divided by 1000, formatted with ihk and right-aligned at 138
                    ' under jrj.
                    _currentText = Format(SharedState.YukaSyuturyokuData1(i, 3) / 1000, Messages.ihk)
                End If
            ElseIf _sectionIndex = 2 Then
                If SharedState.YukaSyuturyokuData2(i, 3) = 99999999 Then
                    _currentText = ""
                Else
                    _currentText = Format(SharedState.YukaSyuturyokuData2(i, 3) / 1000, Messages.ihk)
                End If
            ElseIf _sectionIndex = 3 Then
                _currentText = Format(SharedState.YukaSyuturyokuData3(i, 3) / 1000, Messages.ihk)
            End If
            _currentText = Space(10 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
            x = SharedState.PLeft + 138 - textSize.Width
            y = _currentY + (i - skipped) * 3
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)

            If _sectionIndex = 1 Then
                If SharedState.YukaSyuturyokuData1(i, 7) = 99999999 Then
                    _currentText = ""
                Else
                    ' Column 7 follows the same rules as column 6: unscaled, formatted with ihk,
                    ' and given jnv only when the cell is filled on a marked row.
                    _currentText = Format(SharedState.YukaSyuturyokuData1(i, 7), Messages.ihk)
                    If SharedState.YukaSyuturyokuData1(i, 9) = 1 Then
                        _currentText = Messages.jnv & _currentText
                    End If
                End If
            ElseIf _sectionIndex = 2 Then
                If SharedState.YukaSyuturyokuData2(i, 7) = 99999999 Then
                    _currentText = ""
                Else
                    _currentText = Format(SharedState.YukaSyuturyokuData2(i, 7), Messages.ihk)
                    If SharedState.YukaSyuturyokuData2(i, 9) = 1 Then
                        _currentText = Messages.jnv & _currentText
                    End If
                End If
            ElseIf _sectionIndex = 3 Then
                _currentText = Format(SharedState.YukaSyuturyokuData3(i, 7), Messages.ihk)
                If SharedState.YukaSyuturyokuData3(i, 9) = 1 Then
                    _currentText = Messages.jnv & _currentText
                End If
            End If
            _currentText = Space(10 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
            ' The right edge at 159 matches the jrk heading. The NY totals below share this edge.
            x = SharedState.PLeft + 159 - textSize.Width
            y = _currentY + (i - skipped) * 3
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)

            _currentText = ""
            If _sectionIndex = 1 Then
                If SharedState.YukaSyuturyokuData1(i, 9) = 1 Then _currentText = Messages.jnw
            ElseIf _sectionIndex = 2 Then
                If SharedState.YukaSyuturyokuData2(i, 9) = 1 Then _currentText = Messages.jnw
            ElseIf _sectionIndex = 3 Then
                If SharedState.YukaSyuturyokuData3(i, 9) = 1 Then _currentText = Messages.jnw
            End If

            ' The third jnw marker starts at 159, just before the note text that begins at 161.
            x = SharedState.PLeft + 159
            y = _currentY + (i - skipped) * 3
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)


            ' The note column comes from column 8. For type 2, a note equal to ifj is replaced by
            ' jrn, and any other note gets the prefix jro. Type 10 shows ilj when column 7 is
            ' 99999999 and ifl otherwise; section 3 always shows ifl. All other types get the
            ' prefix jrp.
            If _sectionIndex = 1 Then
                ' Column 8 becomes a string when it is assigned here. The ifj test below therefore
                ' compares text.
                noteText = SharedState.YukaSyuturyokuData1(i, 8)
                ' For layout 2, a note equal to ifj is not printed at all, and the fixed text jrn
                ' takes its place.
                If SharedState.YukaSyuturyokuData1(i, 5) = 2 And noteText = Messages.ifj Then
                    _currentText = Messages.jrn
                ElseIf SharedState.YukaSyuturyokuData1(i, 5) = 2 And noteText <> Messages.ifj Then
                    ' Only notes longer than 3 characters are passed to TruncatePrintText. Shorter
                    ' notes are joined to the prefix directly, without the call.
                    If Len(SharedState.YukaSyuturyokuData1(i, 8)) > 3 Then
                        _currentText = SharedState.YukaSyuturyokuData1(i, 8)
                        ' TruncatePrintText takes no argument and works on _currentText. The note
                        ' is therefore loaded first and the prefix added afterwards, outside
                        ' whatever the call does to the text. Notes of 3 characters or fewer skip
                        ' the call.
                        TruncatePrintText()
                        _currentText = Messages.jro & _currentText
                    Else
                        _currentText = Messages.jro & SharedState.YukaSyuturyokuData1(i, 8)
                    End If
                ElseIf SharedState.YukaSyuturyokuData1(i, 5) = 10 And SharedState.YukaSyuturyokuData1(i, 7) = 99999999 Then
                    ' A layout-10 row whose column 7 holds 99999999 gets ilj. This test must come
                    ' before the plain layout-10 test, or every layout-10 row would get ifl.
                    _currentText = Messages.ilj
                ElseIf SharedState.YukaSyuturyokuData1(i, 5) = 10 Then
                    _currentText = Messages.ifl
                Else
                    ' Any layout other than 2 and 10 gets jrp in front of its note. The same
                    ' 3-character rule decides whether TruncatePrintText runs.
                    If Len(SharedState.YukaSyuturyokuData1(i, 8)) > 3 Then
                        _currentText = SharedState.YukaSyuturyokuData1(i, 8)
                        TruncatePrintText()
                        _currentText = Messages.jrp() & _currentText
                    Else
                        _currentText = Messages.jrp() & SharedState.YukaSyuturyokuData1(i, 8)
                    End If
                End If
            ElseIf _sectionIndex = 2 Then
                ' Section 2 uses the same note rules as section 1, applied to YukaSyuturyokuData2.
                noteText = SharedState.YukaSyuturyokuData2(i, 8)
                If SharedState.YukaSyuturyokuData2(i, 5) = 2 And noteText = Messages.ifj Then
                    _currentText = Messages.jrn
                ElseIf SharedState.YukaSyuturyokuData2(i, 5) = 2 And noteText <> Messages.ifj Then
                    If Len(SharedState.YukaSyuturyokuData2(i, 8)) > 3 Then
                        _currentText = SharedState.YukaSyuturyokuData2(i, 8)
                        TruncatePrintText()
                        _currentText = Messages.jro & _currentText
                    Else
                        _currentText = Messages.jro & SharedState.YukaSyuturyokuData2(i, 8)
                    End If
                ElseIf SharedState.YukaSyuturyokuData2(i, 5) = 10 And SharedState.YukaSyuturyokuData2(i, 7) = 99999999 Then
                    _currentText = Messages.ilj
                ElseIf SharedState.YukaSyuturyokuData2(i, 5) = 10 Then
                    _currentText = Messages.ifl
                Else
                    If Len(SharedState.YukaSyuturyokuData2(i, 8)) > 3 Then
                        _currentText = SharedState.YukaSyuturyokuData2(i, 8)
                        TruncatePrintText()
                        _currentText = Messages.jrp() & _currentText
                    Else
                        _currentText = Messages.jrp() & SharedState.YukaSyuturyokuData2(i, 8)
                    End If
                End If
            ElseIf _sectionIndex = 3 Then
                ' Section 3 keeps the ifj test and the length rule, but for layout 10 it does not
                ' look at column 7.
                noteText = SharedState.YukaSyuturyokuData3(i, 8)
                If SharedState.YukaSyuturyokuData3(i, 5) = 2 And noteText = Messages.ifj Then
                    _currentText = Messages.jrn
                ElseIf SharedState.YukaSyuturyokuData3(i, 5) = 2 And noteText <> Messages.ifj Then
                    If Len(SharedState.YukaSyuturyokuData3(i, 8)) > 3 Then
                        _currentText = SharedState.YukaSyuturyokuData3(i, 8)
                        TruncatePrintText()
                        _currentText = Messages.jro & _currentText
                    Else
                        _currentText = Messages.jro & SharedState.YukaSyuturyokuData3(i, 8)
                    End If
                ElseIf SharedState.YukaSyuturyokuData3(i, 5) = 10 Then
                    _currentText = Messages.ifl()
                Else
                    If Len(SharedState.YukaSyuturyokuData3(i, 8)) > 3 Then
                        _currentText = SharedState.YukaSyuturyokuData3(i, 8)
                        TruncatePrintText()
                        _currentText = Messages.jrp() & _currentText
                    Else
                        _currentText = Messages.jrp() & SharedState.YukaSyuturyokuData3(i, 8)
                    End If
                End If
            End If
            ' The note column is left-aligned at 161, past the last value column.
            x = SharedState.PLeft + 161
            y = _currentY + (i - skipped) * 3
            ' The note is drawn at the row top in 9pt and left-aligned at 161, so it can run up to
            ' the box's right edge.
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
L0:
            ' This test sits after the L0 label, so skipped rows are counted too. Once row 65 has
            ' been handled, the loop ends and SharedState.YukaMaisu(_sectionIndex) is overwritten
            ' with 65. The height sums below, the second table and any later reader of that count
            ' all see 65 from then on. With 65 rows or fewer the test never changes anything.
            If i = 65 Then
                SharedState.YukaMaisu(_sectionIndex) = 65
                Exit For
            End If
        Next

        ' The line under the rows appears only for section 1, and only in deduction mode when
        ' SumKoryoMenseki(2) is positive.
        If _sectionIndex = 1 And SharedState.YukamensekiKoryoChk And SharedState.TairyokuKeisan > 1 And SharedState.SumKoryoMenseki(2) > 0 Then
            ' The row area is added to _currentY here because the extra line needs a position
            ' under the rows. The spacing block after this If relies on that and must keep the
            ' same condition.
            _currentY = _currentY + (SharedState.YukaMaisu(_sectionIndex) - skipped) * 3 + 4
            ' The area is truncated to 2 decimals in the same way, so 8.456 is printed from 8.45.
            ' The HituyoTAK values appear with the higher index first, the same order as in the
            ' ratio on the amount line.
            _currentText = Format(Fix(SharedState.SumKoryoMenseki(2) * 100.0!) / 100.0!, Messages.ieo) & Messages.jrq & SharedState.HituyoTAK(2) & Messages.iky & SharedState.HituyoTAK(1) & Messages.ihu
            ' The area text starts at PLeft + 10 and is placed by its top at the new _currentY
            ' rather than centred on it.
            x = SharedState.PLeft + 10
            y = _currentY
            ' y is the top of the text, so the 4 added above is the gap between the last row's
            ' slot and this text.
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            ' The amount printed is SumKoryoMenseki(2) * (1 - HituyoTAK(2) / HituyoTAK(1)),
            ' truncated rather than rounded to 4 decimals by Fix on the value times 10000.
            ' Example: 8.0 with 21 and 33 gives 8 * 0.363636... = 2.90909..., which is printed
            ' from 2.909. Section 2 moves every index up by one, using 3 over 2.
            _currentText = Messages.isd & Format(Fix(SharedState.SumKoryoMenseki(2) * 10000.0! * (1.0! - SharedState.HituyoTAK(2) / SharedState.HituyoTAK(1))) / 10000.0!, Messages.jqt)
            _currentText = Space(10 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
            ' The amount is right-aligned at 74, the same edge as column 4 of the rows.
            x = SharedState.PLeft + 74 - textSize.Width
            y = _currentY
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            _currentText = Messages.jrr()
            ' jrr starts at PLeft + 146 on the same line, to the right of the amount.
            x = SharedState.PLeft + 146
            y = _currentY
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        ElseIf _sectionIndex = 2 And SharedState.YukamensekiKoryoChk And SharedState.TairyokuKeisan > 1 And SharedState.SumKoryoMenseki(3) > 0 Then
            ' Section 2 moves _currentY by the same row-area formula as section 1. Its text reads
            ' SumKoryoMenseki(3) and HituyoTAK(3) over HituyoTAK(2).
            _currentY = _currentY + (SharedState.YukaMaisu(_sectionIndex) - skipped) * 3 + 4
            _currentText = Format(Fix(SharedState.SumKoryoMenseki(3) * 100.0!) / 100.0!, Messages.ieo) & Messages.jrq & SharedState.HituyoTAK(3) & Messages.iky & SharedState.HituyoTAK(2) & Messages.ihu
            x = SharedState.PLeft + 10
            y = _currentY
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            _currentText = Messages.isd & Format(Fix(SharedState.SumKoryoMenseki(3) * 10000.0! * (1.0! - SharedState.HituyoTAK(3) / SharedState.HituyoTAK(2))) / 10000.0!, Messages.jqt)
            _currentText = Space(10 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
            x = SharedState.PLeft + 74 - textSize.Width
            y = _currentY
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            _currentText = Messages.jrr()
            x = SharedState.PLeft + 146
            y = _currentY
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        End If

        ' These conditions repeat the ones at the extra line above. When that line was drawn, the
        ' rows' height was already added to _currentY, so only the 4.5 gap is added here.
        ' Otherwise the rows' height, (count - skipped) * 3, is added together with the gap. If
        ' the two sets of conditions drift apart, the rows are counted twice or not at all.
        ' Example: 12 rows with 2 skipped and no extra line put the rule 10 * 3 + 4.5 = 34.5 below
        ' the base.
        If _sectionIndex = 1 And SharedState.YukamensekiKoryoChk And SharedState.TairyokuKeisan > 1 And SharedState.SumKoryoMenseki(2) > 0 Then
            _currentY = _currentY + 4.5

        ElseIf _sectionIndex = 2 And SharedState.YukamensekiKoryoChk And SharedState.TairyokuKeisan > 1 And SharedState.SumKoryoMenseki(3) > 0 Then
            _currentY = _currentY + 4.5

        Else

            _currentY = _currentY + (SharedState.YukaMaisu(_sectionIndex) - skipped) * 3 + 4.5
        End If

        ' This rule separates the rows, and any deduction line under them, from the totals
        ' heading.
        g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        ' The totals heading is centred 3 below that rule.
        _currentY = _currentY + 3
        ' jrs is the left label. jrt, jru and jrv are right-aligned at 74, 115 and 159, the same
        ' edges as the area, NX and NY values under them.
        _currentText = Messages.jrs
        textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
        x = SharedState.PLeft + 1
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentText = Messages.jrt
        textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
        x = SharedState.PLeft + 74 - textSize.Width
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentText = Messages.jru
        textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
        x = SharedState.PLeft + 115 - textSize.Width
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentText = Messages.jrv
        textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
        x = SharedState.PLeft + 159 - textSize.Width
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        ' The values line sits 4 below the heading line, with no rule between them.
        _currentY = _currentY + 4

        _currentText = Messages.jrw

        ' y reuses the height measured for jrv on the line above, which is in the same font.
        x = SharedState.PLeft + 1
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        ' TyokuYukaMensekiChk picks the Tyoku* area figures over the Sum* ones. The same switch is
        ' repeated in every area total below.
        If SharedState.TyokuYukaMensekiChk Then
            ' The area total is formatted with ieo, while the NX and NY totals that follow use
            ' ihk.
            _currentText = Format(SharedState.TyokuYukaMenseki(_sectionIndex), Messages.ieo)
        Else
            _currentText = Format(SharedState.SumYukaMenseki(_sectionIndex), Messages.ieo)
        End If
        _currentText = Space(10 - Len(_currentText)) & _currentText
        textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
        x = SharedState.PLeft + 74 - textSize.Width
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        ' SumNX and SumNY for this section are printed unscaled at 115 and 159.
        _currentText = Format(SharedState.SumNX(_sectionIndex), Messages.ihk)
        _currentText = Space(10 - Len(_currentText)) & _currentText
        textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
        x = SharedState.PLeft + 115 - textSize.Width
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentText = Format(SharedState.SumNY(_sectionIndex), Messages.ihk)
        _currentText = Space(10 - Len(_currentText)) & _currentText
        textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
        x = SharedState.PLeft + 159 - textSize.Width
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        ' Kaidate 0 skips everything up to the load lines: the extra deduction lines, the second
        ' table and the subtotal. For section 1 with SumKoryoMenseki(2) above 0, only the
        ' deduction lines can be drawn, and only in deduction mode. The second table and the
        ' subtotal in the Else part are never reached in that case.
        If SharedState.Kaidate = 0 Then

        ElseIf _sectionIndex = 1 And SharedState.SumKoryoMenseki(2) > 0 Then
            ' The deduction lines also need deduction mode. Outside that mode this branch draws
            ' nothing, and the second table and subtotal in the Else part are skipped too.
            If SharedState.YukamensekiKoryoChk And SharedState.TairyokuKeisan > 1 Then

                ' jrr repeats under the totals the deduction amount shown under the rows. The jrx
                ' line after it is the area plus the KoryoHosei area.
                _currentY = _currentY + 3
                ' A rule followed by a 3 step opens each added line. Every line below the totals
                ' repeats this pattern.
                g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
                _currentY = _currentY + 3

                ' y is centred using the height last measured, from the SumNY text at 159. That
                ' text uses the same font, so the height carries over.
                _currentText = Messages.jrr()
                x = SharedState.PLeft + 1
                y = _currentY - textSize.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                ' This uses the same formula and 4-decimal truncation as the amount drawn under
                ' the rows.
                _currentText = Format(Fix(SharedState.SumKoryoMenseki(2) * 10000.0! * (1.0! - SharedState.HituyoTAK(2) / SharedState.HituyoTAK(1))) / 10000.0!, Messages.jqt)
                _currentText = Space(10 - Len(_currentText)) & _currentText
                textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
                x = SharedState.PLeft + 74 - textSize.Width
                y = _currentY - textSize.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)


                ' The jrx line follows 3.5 below without a rule, so the two lines read as one
                ' block.
                _currentY = _currentY + 3.5
                _currentText = Messages.jrx
                x = SharedState.PLeft + 1
                y = _currentY - textSize.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                If SharedState.TyokuYukaMensekiChk Then
                    ' Index 1 is written out here rather than taken from _sectionIndex. This
                    ' branch is reached only by section 1.
                    _currentText = Format(SharedState.TyokuYukaMenseki(1) + SharedState.TyokuKoryoHoseiMenseki(1), Messages.ieo)
                Else
                    _currentText = Format(SharedState.SumYukaMenseki(1) + SharedState.SumKoryoHoseiMenseki(1), Messages.ieo)
                End If
                _currentText = Space(10 - Len(_currentText)) & _currentText
                textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
                x = SharedState.PLeft + 74 - textSize.Width
                y = _currentY - textSize.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)

            End If
        Else
            ' This Else is reached when Kaidate is not 0 and the section-1 case above does not
            ' apply. For section 2 it can draw the deduction lines before the second table.
            If _sectionIndex = 2 And SharedState.SumKoryoMenseki(3) > 0 Then
                If SharedState.YukamensekiKoryoChk And SharedState.TairyokuKeisan > 1 Then

                    _currentY = _currentY + 3
                    g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
                    _currentY = _currentY + 3

                    _currentText = Messages.jrr()
                    x = SharedState.PLeft + 1
                    y = _currentY - textSize.Height / 2
                    g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                    ' Section 2's deduction amount uses SumKoryoMenseki(3) and the ratio
                    ' HituyoTAK(3) / HituyoTAK(2), truncated to 4 decimals in the same way as
                    ' section 1's.
                    _currentText = Format(Fix(SharedState.SumKoryoMenseki(3) * 10000.0! * (1.0! - SharedState.HituyoTAK(3) / SharedState.HituyoTAK(2))) / 10000.0!, Messages.jqt)
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
                    x = SharedState.PLeft + 74 - textSize.Width
                    y = _currentY - textSize.Height / 2
                    g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                    _currentY = _currentY + 3.5
                    _currentText = Messages.jrx
                    x = SharedState.PLeft + 1
                    y = _currentY - textSize.Height / 2
                    g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                    If SharedState.TyokuYukaMensekiChk Then
                        ' Index 2 is written out here, matching the section tested above. The area
                        ' and the KoryoHosei area are added before formatting.
                        _currentText = Format(SharedState.TyokuYukaMenseki(2) + SharedState.TyokuKoryoHoseiMenseki(2), Messages.ieo)
                    Else
                        _currentText = Format(SharedState.SumYukaMenseki(2) + SharedState.SumKoryoHoseiMenseki(2), Messages.ieo)
                    End If
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
                    x = SharedState.PLeft + 74 - textSize.Width
                    y = _currentY - textSize.Height / 2
                    g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                End If
            End If

            ' _floorSelected(_sectionIndex) decides whether the second table and its label line
            ' appear at all. Without it the code goes straight to the subtotal test.
            If _floorSelected(_sectionIndex) Then
                ' Both flags are reset before the scan, so their values depend only on this
                ' section's rows.
                hasMarkedRows = False
                hasDeductedRows = False
                ' Only sections 2 and 3 are scanned. For any other section both flags stay False,
                ' so the label further down gets jrz appended. A single row with column 9 equal to
                ' 1 sets hasMarkedRows, which blanks that label in deduction mode.
                If _sectionIndex = 2 Then

                    ' The scan covers the same rows as the tables. If the 65-row cap took effect
                    ' above, YukaMaisu(2) is already 65 here.
                    For i = 1 To SharedState.YukaMaisu(2)
                        If SharedState.YukaSyuturyokuData2(i, 9) = 1 Then
                            hasMarkedRows = True
                        ElseIf SharedState.YukaSyuturyokuData2(i, 9) = 2 Then
                            hasDeductedRows = True
                        End If
                    Next
                ElseIf _sectionIndex = 3 Then

                    For i = 1 To SharedState.YukaMaisu(3)
                        If SharedState.YukaSyuturyokuData3(i, 9) = 1 Then
                            hasMarkedRows = True
                        ElseIf SharedState.YukaSyuturyokuData3(i, 9) = 2 Then
                            hasDeductedRows = True
                        End If
                    Next
                End If

                ' The second table opens with a rule 3 below the last line drawn, like the other
                ' blocks in the box.
                _currentY = _currentY + 3


                g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
                ' As with the first table, row k of this table (skipped = k) has its top at the
                ' rule + 3k - 1.5.
                _currentY = _currentY - 1.5

                If SharedState.YukamensekiKoryoChk And SharedState.TairyokuKeisan > 1 Then
                    _currentText = Messages.jry
                    x = SharedState.PLeft + 1
                    ' jry is printed only in deduction mode, in the slot of the first listed row:
                    ' _currentY + 3 equals the y used when skipped is 1. That mode suppresses the
                    ' left-hand cells of every row in this table, so the label does not collide
                    ' with row text.
                    y = _currentY + 3
                    g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                End If

                ' skipped is reused here as the count of rows listed so far. It is increased
                ' before a row is drawn, so the first listed row sits at offset 3. Rows with
                ' column 9 set at indexes 3 and 7 land at offsets 3 and 6, whatever their index.
                skipped = 0
                ' The loop visits every row again but draws only those whose column 9 is 2 or
                ' more.
                For i = 1 To SharedState.YukaMaisu(_sectionIndex)
                    ' The font is set back to 9pt at the start of each row, because the caption
                    ' and text branches switch it to 6pt.
                    fontSize = 9.0!
                    printFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
                    If _sectionIndex = 2 Then

                        ' Rows with column 9 below 2 are left out of this table. That covers
                        ' unmarked rows and rows marked 1.
                        If SharedState.YukaSyuturyokuData2(i, 9) < 2 Then
                            ' L1 is the end of the loop body. A row that is left out draws nothing
                            ' and does not advance skipped.
                            GoTo L1
                        Else
                            skipped = skipped + 1
                        End If
                        If SharedState.YukaSyuturyokuData2(i, 5) = 2 Then
                            _currentText = Format(SharedState.YukaSyuturyokuData2(i, 0) / 1000, Messages.jqt)
                            _currentText = Space(10 - Len(_currentText)) & _currentText
                            textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
                            x = SharedState.PLeft + 23 - textSize.Width
                            ' _currentY does not change inside this loop. Only skipped moves each
                            ' listed row down.
                            y = _currentY + skipped * 3

                            ' In deduction mode (YukamensekiKoryoChk with TairyokuKeisan above 1)
                            ' the main table has already listed these rows. Here the dimension
                            ' cells and captions are still computed but not drawn, and columns 4,
                            ' 6 and 7 are printed negated as deductions. Otherwise the rows were
                            ' skipped above, and they appear here with their dimension cells and
                            ' their signs unchanged.
                            If (Not SharedState.YukamensekiKoryoChk) Or SharedState.TairyokuKeisan = 1 Then
                                ' The string is built and measured before the test, so deduction
                                ' mode suppresses only the DrawString call.
                                g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                            End If
                            _currentText = Format(SharedState.YukaSyuturyokuData2(i, 1) / 1000, Messages.jqt)
                            _currentText = Space(10 - Len(_currentText)) & _currentText
                            textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
                            x = SharedState.PLeft + 46 - textSize.Width
                            y = _currentY + skipped * 3

                            If (Not SharedState.YukamensekiKoryoChk) Or SharedState.TairyokuKeisan = 1 Then
                                g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                            End If
                        Else
                            If SharedState.YukaSyuturyokuData2(i, 5) = 10 Then
                                If SharedState.YukaSyuturyokuData2(i, 2) < 99999999 Then
                                    fontSize = 6.0!
                                    printFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
                                    _currentText = Messages.jrm & SharedState.MaxKoyaTakasa(2)
                                    ' The caption is measured, but its x is fixed at PLeft + 1, so
                                    ' the width is not used.
                                    textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
                                    x = SharedState.PLeft + 1
                                    ' In this table the caption drops 1.0 inside its row, where
                                    ' the first table used 0.5.
                                    y = _currentY + skipped * 3 + 1.0!

                                    If (Not SharedState.YukamensekiKoryoChk) Or SharedState.TairyokuKeisan = 1 Then
                                        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                                    End If
                                    fontSize = 9.0!
                                    printFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
                                End If
                                _currentText = Format(SharedState.YukaSyuturyokuData2(i, 0) / 1000, Messages.jqt)
                                _currentText = Space(10 - Len(_currentText)) & _currentText
                                textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
                                x = SharedState.PLeft + 23 - textSize.Width
                                y = _currentY + skipped * 3
                                If (Not SharedState.YukamensekiKoryoChk) Or SharedState.TairyokuKeisan = 1 Then
                                    g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                                End If
                                _currentText = Format(SharedState.YukaSyuturyokuData2(i, 1) / 1000, Messages.jqt)
                                _currentText = Space(10 - Len(_currentText)) & _currentText
                                textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
                                x = SharedState.PLeft + 46 - textSize.Width
                                y = _currentY + skipped * 3
                                If (Not SharedState.YukamensekiKoryoChk) Or SharedState.TairyokuKeisan = 1 Then
                                    g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                                End If
                            Else
                                fontSize = 6.0!
                                printFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
                                _currentText = SharedState.YukaSyuturyokuData2(i, 1)
                                textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
                                x = SharedState.PLeft + 1
                                ' The unscaled column-1 text drops 0.5, the same as in the first
                                ' table.
                                y = _currentY + skipped * 3 + 0.5
                                If (Not SharedState.YukamensekiKoryoChk) Or SharedState.TairyokuKeisan = 1 Then
                                    g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                                End If
                            End If
                        End If
                    End If
                    ' Section 3 has a separate If rather than an ElseIf. Only one of the two
                    ' blocks matches a given _sectionIndex.
                    If _sectionIndex = 3 Then

                        If SharedState.YukaSyuturyokuData3(i, 9) < 2 Then
                            GoTo L1
                        Else
                            skipped = skipped + 1
                        End If
                        If SharedState.YukaSyuturyokuData3(i, 5) = 2 Then
                            _currentText = Format(SharedState.YukaSyuturyokuData3(i, 0) / 1000, Messages.jqt)
                            _currentText = Space(10 - Len(_currentText)) & _currentText
                            textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
                            x = SharedState.PLeft + 23 - textSize.Width
                            y = _currentY + skipped * 3
                            If (Not SharedState.YukamensekiKoryoChk) Or SharedState.TairyokuKeisan = 1 Then
                                g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                            End If
                            _currentText = Format(SharedState.YukaSyuturyokuData3(i, 1) / 1000, Messages.jqt)
                            _currentText = Space(10 - Len(_currentText)) & _currentText
                            textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
                            x = SharedState.PLeft + 46 - textSize.Width
                            y = _currentY + skipped * 3
                            If (Not SharedState.YukamensekiKoryoChk) Or SharedState.TairyokuKeisan = 1 Then
                                g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                            End If
                        Else
                            ' As in the first table, section 3 draws the layout-10 caption without
                            ' testing column 2.
                            If SharedState.YukaSyuturyokuData3(i, 5) = 10 Then
                                fontSize = 6.0!
                                printFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
                                _currentText = Messages.jrm & SharedState.MaxKoyaTakasa(3)
                                textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
                                x = SharedState.PLeft + 1
                                y = _currentY + skipped * 3 + 1.0!
                                If (Not SharedState.YukamensekiKoryoChk) Or SharedState.TairyokuKeisan = 1 Then
                                    g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                                End If
                                fontSize = 9.0!
                                printFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
                                _currentText = Format(SharedState.YukaSyuturyokuData3(i, 0) / 1000, Messages.jqt)
                                _currentText = Space(10 - Len(_currentText)) & _currentText
                                textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
                                x = SharedState.PLeft + 23 - textSize.Width
                                y = _currentY + skipped * 3
                                If (Not SharedState.YukamensekiKoryoChk) Or SharedState.TairyokuKeisan = 1 Then
                                    g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                                End If
                                _currentText = Format(SharedState.YukaSyuturyokuData3(i, 1) / 1000, Messages.jqt)
                                _currentText = Space(10 - Len(_currentText)) & _currentText
                                textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
                                x = SharedState.PLeft + 46 - textSize.Width
                                y = _currentY + skipped * 3
                                If (Not SharedState.YukamensekiKoryoChk) Or SharedState.TairyokuKeisan = 1 Then
                                    g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                                End If
                            Else
                                fontSize = 6.0!
                                printFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
                                _currentText = SharedState.YukaSyuturyokuData3(i, 1)
                                textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
                                x = SharedState.PLeft + 1
                                y = _currentY + skipped * 3 + 0.5
                                If (Not SharedState.YukamensekiKoryoChk) Or SharedState.TairyokuKeisan = 1 Then
                                    g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                                End If
                            End If
                        End If
                    End If

                    fontSize = 9.0!
                    printFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
                    ' Deduction mode negates columns 4, 6 and 7 before formatting. For example, a
                    ' column 4 of 12.5 is passed to Format as -12.5.
                    If SharedState.YukamensekiKoryoChk And SharedState.TairyokuKeisan > 1 Then
                        If _sectionIndex = 2 Then
                            _currentText = Format(-SharedState.YukaSyuturyokuData2(i, 4), Messages.jqt)
                        ElseIf _sectionIndex = 3 Then
                            _currentText = Format(-SharedState.YukaSyuturyokuData3(i, 4), Messages.jqt)
                        End If
                    Else
                        If _sectionIndex = 2 Then
                            _currentText = Format(SharedState.YukaSyuturyokuData2(i, 4), Messages.jqt)
                        ElseIf _sectionIndex = 3 Then
                            _currentText = Format(SharedState.YukaSyuturyokuData3(i, 4), Messages.jqt)
                        End If
                    End If
                    ' Padding comes after negation, so whatever Format returns for the negated
                    ' value must fit in the 10-character field.
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
                    x = SharedState.PLeft + 74 - textSize.Width
                    y = _currentY + skipped * 3
                    g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                    If _sectionIndex = 2 Then
                        ' Column 2 keeps its sign in both modes. Only section 2 checks it for
                        ' 99999999.
                        If SharedState.YukaSyuturyokuData2(i, 2) = 99999999 Then
                            _currentText = ""
                        Else
                            _currentText = Format(SharedState.YukaSyuturyokuData2(i, 2) / 1000, Messages.ihk)
                        End If
                    ElseIf _sectionIndex = 3 Then
                        _currentText = Format(SharedState.YukaSyuturyokuData3(i, 2) / 1000, Messages.ihk)
                    End If
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
                    x = SharedState.PLeft + 94 - textSize.Width
                    y = _currentY + skipped * 3
                    g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                    If SharedState.YukamensekiKoryoChk And SharedState.TairyokuKeisan > 1 Then
                        If _sectionIndex = 2 Then
                            If SharedState.YukaSyuturyokuData2(i, 6) = 99999999 Then
                                _currentText = ""
                            Else
                                ' Column 6 is negated only when it holds a value, so the 99999999
                                ' check still gives a blank cell.
                                _currentText = Format(-SharedState.YukaSyuturyokuData2(i, 6), Messages.ihk)
                            End If
                        ElseIf _sectionIndex = 3 Then
                            _currentText = Format(-SharedState.YukaSyuturyokuData3(i, 6), Messages.ihk)
                        End If
                    Else
                        If _sectionIndex = 2 Then
                            If SharedState.YukaSyuturyokuData2(i, 6) = 99999999 Then
                                _currentText = ""
                            Else
                                _currentText = Format(SharedState.YukaSyuturyokuData2(i, 6), Messages.ihk)
                            End If
                        ElseIf _sectionIndex = 3 Then
                            _currentText = Format(SharedState.YukaSyuturyokuData3(i, 6), Messages.ihk)
                        End If
                    End If


                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
                    x = SharedState.PLeft + 115 - textSize.Width
                    y = _currentY + skipped * 3
                    g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                    ' Column 3 is never negated. In section 2 it keeps the same blank rule as
                    ' column 2.
                    If _sectionIndex = 2 Then
                        If SharedState.YukaSyuturyokuData2(i, 3) = 99999999 Then
                            _currentText = ""
                        Else
                            _currentText = Format(SharedState.YukaSyuturyokuData2(i, 3) / 1000, Messages.ihk)
                        End If
                    ElseIf _sectionIndex = 3 Then
                        _currentText = Format(SharedState.YukaSyuturyokuData3(i, 3) / 1000, Messages.ihk)
                    End If
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
                    x = SharedState.PLeft + 138 - textSize.Width
                    y = _currentY + skipped * 3
                    g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                    If SharedState.YukamensekiKoryoChk And SharedState.TairyokuKeisan > 1 Then
                        If _sectionIndex = 2 Then
                            If SharedState.YukaSyuturyokuData2(i, 7) = 99999999 Then
                                _currentText = ""
                            Else
                                ' Column 7 follows column 6: negated in deduction mode, and blank
                                ' in section 2 when it holds 99999999.
                                _currentText = Format(-SharedState.YukaSyuturyokuData2(i, 7), Messages.ihk)
                            End If
                        ElseIf _sectionIndex = 3 Then
                            _currentText = Format(-SharedState.YukaSyuturyokuData3(i, 7), Messages.ihk)
                        End If
                    Else
                        If _sectionIndex = 2 Then
                            If SharedState.YukaSyuturyokuData2(i, 7) = 99999999 Then
                                _currentText = ""
                            Else
                                _currentText = Format(SharedState.YukaSyuturyokuData2(i, 7), Messages.ihk)
                            End If
                        ElseIf _sectionIndex = 3 Then
                            _currentText = Format(SharedState.YukaSyuturyokuData3(i, 7), Messages.ihk)
                        End If
                    End If


                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
                    x = SharedState.PLeft + 159 - textSize.Width
                    y = _currentY + skipped * 3
                    g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                    ' The notes in this table follow the same rules as in the first table for the
                    ' matching section.
                    If _sectionIndex = 2 Then
                        noteText = SharedState.YukaSyuturyokuData2(i, 8)
                        If SharedState.YukaSyuturyokuData2(i, 5) = 2 And noteText = Messages.ifj Then
                            _currentText = Messages.jrn
                        ElseIf SharedState.YukaSyuturyokuData2(i, 5) = 2 And noteText <> Messages.ifj Then
                            If Len(SharedState.YukaSyuturyokuData2(i, 8)) > 3 Then
                                _currentText = SharedState.YukaSyuturyokuData2(i, 8)
                                TruncatePrintText()
                                _currentText = Messages.jro & _currentText
                            Else
                                _currentText = Messages.jro & SharedState.YukaSyuturyokuData2(i, 8)
                            End If
                        ElseIf SharedState.YukaSyuturyokuData2(i, 5) = 10 And SharedState.YukaSyuturyokuData2(i, 7) = 99999999 Then
                            _currentText = Messages.ilj
                        ElseIf SharedState.YukaSyuturyokuData2(i, 5) = 10 Then
                            _currentText = Messages.ifl
                        Else
                            If Len(SharedState.YukaSyuturyokuData2(i, 8)) > 3 Then
                                _currentText = SharedState.YukaSyuturyokuData2(i, 8)
                                TruncatePrintText()
                                _currentText = Messages.jrp() & _currentText
                            Else
                                _currentText = Messages.jrp() & SharedState.YukaSyuturyokuData2(i, 8)
                            End If
                        End If


                    ElseIf _sectionIndex = 3 Then
                        noteText = SharedState.YukaSyuturyokuData3(i, 8)
                        If SharedState.YukaSyuturyokuData3(i, 5) = 2 And noteText = Messages.ifj Then
                            _currentText = Messages.jrn
                        ElseIf SharedState.YukaSyuturyokuData3(i, 5) = 2 And noteText <> Messages.ifj Then
                            If Len(SharedState.YukaSyuturyokuData3(i, 8)) > 3 Then
                                _currentText = SharedState.YukaSyuturyokuData3(i, 8)
                                TruncatePrintText()
                                _currentText = Messages.jro & _currentText
                            Else
                                _currentText = Messages.jro & SharedState.YukaSyuturyokuData3(i, 8)
                            End If
                        ElseIf SharedState.YukaSyuturyokuData3(i, 5) = 10 Then
                            _currentText = Messages.ifl()
                        Else
                            If Len(SharedState.YukaSyuturyokuData3(i, 8)) > 3 Then
                                _currentText = SharedState.YukaSyuturyokuData3(i, 8)
                                TruncatePrintText()
                                _currentText = Messages.jrp() & _currentText
                            Else
                                _currentText = Messages.jrp() & SharedState.YukaSyuturyokuData3(i, 8)
                            End If
                        End If
                    End If

                    x = SharedState.PLeft + 161
                    ' The note uses the same offset as the values, skipped * 3 below the backed-up
                    ' _currentY.
                    y = _currentY + skipped * 3
                    g.DrawString(_currentText, printFont, Brushes.Black, x, y)
L1:

                Next

                ' This moves past the listed rows plus a 5.5 gap. With no listed rows, only the
                ' gap is added.
                _currentY = _currentY + skipped * 3 + 5.5

                ' The section label is taken first. The mode test below decides whether that label
                ' is kept, extended or replaced.
                If _sectionIndex = 2 Then
                    _currentText = Messages.hqa
                End If
                If _sectionIndex = 3 Then

                    _currentText = Messages.hqc

                End If

                ' In deduction mode the label is cleared when any row is marked 1, and otherwise
                ' the section label gets jrz appended. Outside that mode the label is jsa alone.
                If SharedState.YukamensekiKoryoChk And SharedState.TairyokuKeisan > 1 Then
                    If hasMarkedRows = True Then
                        _currentText = ""
                    Else
                        _currentText = _currentText & Messages.jrz
                    End If
                Else
                    ' Outside deduction mode, jsa replaces the section label entirely.
                    _currentText = Messages.jsa
                End If

                ' The label is centred on _currentY, 5.5 below the offset of the last listed row.
                textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
                x = SharedState.PLeft + 1
                y = _currentY - textSize.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                ' In deduction mode the deducted area (TyokuKoryoMenseki or SumYukaMensekiDSub) is
                ' subtracted after the KoryoHosei area is added. Otherwise the Koryo or DSub area
                ' is added. Example: 60 + 3 - 5 = 58 in deduction mode, against 60 + 5 = 65
                ' otherwise.
                If SharedState.YukamensekiKoryoChk And SharedState.TairyokuKeisan > 1 Then

                    If SharedState.TyokuYukaMensekiChk Then
                        ' Every term here uses _sectionIndex, unlike the index-2 and index-3 load
                        ' lines further down, which use fixed or shifted indexes.
                        _currentText = Format(SharedState.TyokuYukaMenseki(_sectionIndex) + SharedState.TyokuKoryoHoseiMenseki(_sectionIndex) - SharedState.TyokuKoryoMenseki(_sectionIndex), Messages.ieo)
                    Else
                        _currentText = Format(SharedState.SumYukaMenseki(_sectionIndex) + SharedState.SumKoryoHoseiMenseki(_sectionIndex) - SharedState.SumYukaMensekiDSub(_sectionIndex), Messages.ieo)
                    End If
                Else
                    If SharedState.TyokuYukaMensekiChk Then
                        _currentText = Format(SharedState.TyokuYukaMenseki(_sectionIndex) + SharedState.TyokuKoryoMenseki(_sectionIndex), Messages.ieo)
                    Else
                        _currentText = Format(SharedState.SumYukaMenseki(_sectionIndex) + SharedState.SumYukaMensekiDSub(_sectionIndex), Messages.ieo)
                    End If
                End If
                _currentText = Space(10 - Len(_currentText)) & _currentText
                textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
                x = SharedState.PLeft + 74 - textSize.Width
                y = _currentY - textSize.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)

                ' NX and NY follow the same sign rule: the DSub figure is subtracted in deduction
                ' mode and added otherwise.
                If SharedState.YukamensekiKoryoChk And SharedState.TairyokuKeisan > 1 Then
                    ' For example, SumNX of 20 with SumNXDSub of 4 prints 16 in deduction mode and
                    ' 24 outside it.
                    _currentText = Format(SharedState.SumNX(_sectionIndex) - SharedState.SumNXDSub(_sectionIndex), Messages.ihk)
                Else
                    _currentText = Format(SharedState.SumNX(_sectionIndex) + SharedState.SumNXDSub(_sectionIndex), Messages.ihk)
                End If
                _currentText = Space(10 - Len(_currentText)) & _currentText
                textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
                x = SharedState.PLeft + 115 - textSize.Width
                y = _currentY - textSize.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                If SharedState.YukamensekiKoryoChk And SharedState.TairyokuKeisan > 1 Then
                    _currentText = Format(SharedState.SumNY(_sectionIndex) - SharedState.SumNYDSub(_sectionIndex), Messages.ihk)
                Else
                    _currentText = Format(SharedState.SumNY(_sectionIndex) + SharedState.SumNYDSub(_sectionIndex), Messages.ihk)
                End If
                _currentText = Space(10 - Len(_currentText)) & _currentText
                textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
                x = SharedState.PLeft + 159 - textSize.Width
                y = _currentY - textSize.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            End If


            ' _pageSelected(_sectionIndex) adds a line with the *Sub totals. The load lines below
            ' use those *Sub figures in place of the per-row sums when the matching flag is set.
            If _pageSelected(_sectionIndex) Then
                ' The subtotal line does not depend on _floorSelected. It follows whichever block
                ' ran above it.
                _currentY = _currentY + 3
                g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
                _currentY = _currentY + 3


                ' jsb labels the line, and the three *Sub totals line up at 74, 115 and 159 like
                ' the totals above.
                _currentText = Messages.jsb
                textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
                x = SharedState.PLeft + 1
                y = _currentY - textSize.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                ' SumYukaMensekiSub is formatted with ieo, and the NX and NY subtotals with ihk,
                ' as on the other totals lines.
                _currentText = Format(SharedState.SumYukaMensekiSub(_sectionIndex), Messages.ieo)
                _currentText = Space(10 - Len(_currentText)) & _currentText
                textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
                x = SharedState.PLeft + 74 - textSize.Width
                y = _currentY - textSize.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                _currentText = Format(SharedState.SumNXSub(_sectionIndex), Messages.ihk)
                _currentText = Space(10 - Len(_currentText)) & _currentText
                textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
                x = SharedState.PLeft + 115 - textSize.Width
                y = _currentY - textSize.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)
                _currentText = Format(SharedState.SumNYSub(_sectionIndex), Messages.ihk)
                _currentText = Space(10 - Len(_currentText)) & _currentText
                textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
                x = SharedState.PLeft + 159 - textSize.Width
                y = _currentY - textSize.Height / 2
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            End If
        End If

        ' Routing by Kaidate. With 0, the code goes straight to closing the box. With 1, section 2
        ' closes the box and section 1 goes on. With 2, section 3 closes the box, section 2 jumps
        ' to L2 (where its own roof line is drawn from index 2), and section 1 draws every block.
        ' The blocks below assign _currentText only for the sections that reach them. A section
        ' that got through without its branch would print the previous string again.
        If SharedState.Kaidate = 0 Then
            GoTo L3

        ElseIf SharedState.Kaidate = 1 Then
            If _sectionIndex = 2 Then GoTo L3

        ElseIf SharedState.Kaidate = 2 Then
            If _sectionIndex = 3 Then GoTo L3
            If _sectionIndex = 2 Then GoTo L2

        End If


        ' This block is reached by section 1 when Kaidate is 1 or 2. It draws the roof line for
        ' index _sectionIndex, weighted by YaneJuryo.
        _currentY = _currentY + 3
        ' Each load line starts with a rule, and its text is centred 3 below that rule.
        g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 3


        ' jsc labels the roof line at the left edge of the box.
        _currentText = Messages.jsc
        textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
        x = SharedState.PLeft + 1
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        ' Deduction mode adds the KoryoHosei area. When KoyauraSakujoMenseki(_sectionIndex) is not
        ' 0, the area is shown as jql, area, jsd, deducted area, ihu. The deducted area is the
        ' storey's own: TyokuKoyaMenseki or KoyauraSakujoMenseki at _sectionIndex.
        If SharedState.YukamensekiKoryoChk And SharedState.TairyokuKeisan > 1 Then
            ' Only KoyauraSakujoMenseki decides whether the deducted part is shown. This holds
            ' even when TyokuYukaMensekiChk selects the Tyoku figures.
            If SharedState.KoyauraSakujoMenseki(_sectionIndex) = 0 Then
                If SharedState.TyokuYukaMensekiChk Then
                    _currentText = Format(SharedState.TyokuYukaMenseki(_sectionIndex) + SharedState.TyokuKoryoHoseiMenseki(_sectionIndex), Messages.ieo)
                Else
                    _currentText = Format(SharedState.SumYukaMenseki(_sectionIndex) + SharedState.SumKoryoHoseiMenseki(_sectionIndex), Messages.ieo)
                End If
            Else
                If SharedState.TyokuYukaMensekiChk Then
                    ' With Tyoku figures, the deducted part shown is TyokuKoyaMenseki, although
                    ' KoyauraSakujoMenseki still decides which form is used.
                    _currentText = Messages.jql() & Format(SharedState.TyokuYukaMenseki(_sectionIndex) + SharedState.TyokuKoryoHoseiMenseki(_sectionIndex), Messages.ieo) & Messages.jsd & Format(SharedState.TyokuKoyaMenseki(_sectionIndex), Messages.ieo) & Messages.ihu
                Else
                    _currentText = Messages.jql() & Format(SharedState.SumYukaMenseki(_sectionIndex) + SharedState.SumKoryoHoseiMenseki(_sectionIndex), Messages.ieo) & Messages.jsd & Format(SharedState.KoyauraSakujoMenseki(_sectionIndex), Messages.ieo) & Messages.ihu
                End If
            End If
        Else
            ' Outside deduction mode, the KoryoHosei area is left out of the area shown.
            If SharedState.KoyauraSakujoMenseki(_sectionIndex) = 0 Then
                If SharedState.TyokuYukaMensekiChk Then
                    _currentText = Format(SharedState.TyokuYukaMenseki(_sectionIndex), Messages.ieo)
                Else
                    _currentText = Format(SharedState.SumYukaMenseki(_sectionIndex), Messages.ieo)
                End If
            Else
                If SharedState.TyokuYukaMensekiChk Then
                    _currentText = Messages.jql() & Format(SharedState.TyokuYukaMenseki(_sectionIndex), Messages.ieo) & Messages.jsd & Format(SharedState.TyokuKoyaMenseki(_sectionIndex), Messages.ieo) & Messages.ihu
                Else
                    _currentText = Messages.jql() & Format(SharedState.SumYukaMenseki(_sectionIndex), Messages.ieo) & Messages.jsd & Format(SharedState.KoyauraSakujoMenseki(_sectionIndex), Messages.ieo) & Messages.ihu
                End If
            End If
        End If
        ' Unlike the value columns, this string is not padded. The prefixed form with a deduction
        ' in it can therefore run past 10 characters without reaching Space. It is right-aligned
        ' at 45, and the load text drawn next starts at 45, so the two read as one phrase.
        textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
        ' This text is right-aligned at 45 so that the load text drawn from 45 continues it.
        x = SharedState.PLeft + 45 - textSize.Width
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        ' jse, the load value and jsf make up the load text that follows the area. The same text
        ' is repeated after the NX and NY values.
        _currentText = Messages.jse & Format(SharedState.YaneJuryo, Messages.ieo) & Messages.jsf

        textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
        ' The load text starts at 45, where the area text ends.
        x = SharedState.PLeft + 45
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        ' Roof weight is (area + KoryoHosei area - deducted area) * YaneJuryo in deduction mode,
        ' and the same without the KoryoHosei term otherwise. Example: 50 + 2.5 - 6 = 46.5, and
        ' 46.5 * 1.3 gives 60.45. The deducted area is subtracted here even when it is 0.
        If SharedState.YukamensekiKoryoChk And SharedState.TairyokuKeisan > 1 Then
            If SharedState.TyokuYukaMensekiChk Then
                ' The roof weight is formatted with ieo, like the area it is computed from.
                _currentText = Format((SharedState.TyokuYukaMenseki(_sectionIndex) + SharedState.TyokuKoryoHoseiMenseki(_sectionIndex) - SharedState.TyokuKoyaMenseki(_sectionIndex)) * SharedState.YaneJuryo, Messages.ieo)
            Else
                _currentText = Format((SharedState.SumYukaMenseki(_sectionIndex) + SharedState.SumKoryoHoseiMenseki(_sectionIndex) - SharedState.KoyauraSakujoMenseki(_sectionIndex)) * SharedState.YaneJuryo, Messages.ieo)
            End If

        Else
            If SharedState.TyokuYukaMensekiChk Then
                _currentText = Format((SharedState.TyokuYukaMenseki(_sectionIndex) - SharedState.TyokuKoyaMenseki(_sectionIndex)) * SharedState.YaneJuryo, Messages.ieo)
            Else
                _currentText = Format((SharedState.SumYukaMenseki(_sectionIndex) - SharedState.KoyauraSakujoMenseki(_sectionIndex)) * SharedState.YaneJuryo, Messages.ieo)
            End If
        End If
        _currentText = Space(10 - Len(_currentText)) & _currentText
        textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
        ' The weight is right-aligned at 74, the same edge as the area totals above it.
        x = SharedState.PLeft + 74 - textSize.Width
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        ' Each direction takes three cells: the value is right-aligned at 90 (NY at 141), the load
        ' text starts at that same x, and the product is right-aligned at 121 (NY at 172).
        ' Example: SumNX of 20 with YaneJuryo 1.3 prints 26 as the product.
        _currentText = Format(SharedState.SumNX(_sectionIndex), Messages.ihk)
        _currentText = Space(10 - Len(_currentText)) & _currentText
        textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
        ' SumNX is right-aligned at 90, and the load text then starts at 90.
        x = SharedState.PLeft + 90 - textSize.Width
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentText = Messages.jse & Format(SharedState.YaneJuryo, Messages.ieo) & Messages.jsf

        textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
        x = SharedState.PLeft + 90
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        ' The NX product uses ihk, the same format as SumNX, and is right-aligned at 121.
        _currentText = Format(SharedState.SumNX(_sectionIndex) * SharedState.YaneJuryo, Messages.ihk)
        _currentText = Space(10 - Len(_currentText)) & _currentText
        textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
        x = SharedState.PLeft + 121 - textSize.Width
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        ' The NY group repeats the NX group 51 further right: the value ends at 141, the load text
        ' starts at 141 and the product ends at 172.
        _currentText = Format(SharedState.SumNY(_sectionIndex), Messages.ihk)
        _currentText = Space(10 - Len(_currentText)) & _currentText
        textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
        x = SharedState.PLeft + 141 - textSize.Width
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentText = Messages.jse & Format(SharedState.YaneJuryo, Messages.ieo) & Messages.jsf
        textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
        x = SharedState.PLeft + 141
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        _currentText = Format(SharedState.SumNY(_sectionIndex) * SharedState.YaneJuryo, Messages.ihk)
        _currentText = Space(10 - Len(_currentText)) & _currentText
        textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
        x = SharedState.PLeft + 172 - textSize.Width
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

' For section 1 this line covers index 2, weighted by FloorLoad2 and labelled jsg. For section 2,
' which arrives here by the jump, it is its own roof line at index 2, weighted by YaneJuryo and
' labelled jsc like the block above.
L2:

        ' This rule opens the second load line. Section 2, which jumps to L2, starts its load
        ' lines here.
        _currentY = _currentY + 3
        g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 3


        ' Section 3 never gets here, so one of these two lines always sets the label.
        If _sectionIndex = 1 Then _currentText = Messages.jsg
        If _sectionIndex = 2 Then _currentText = Messages.jsc
        ' The label is centred on _currentY at the left edge, as on the roof line.
        textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
        x = SharedState.PLeft + 1
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        ' For section 2 this is its own roof area. For section 1 it is index 2: the *Sub total
        ' when _pageSelected(2) is set, and otherwise area + KoryoHosei area - Koryo area.
        If SharedState.YukamensekiKoryoChk And SharedState.TairyokuKeisan > 1 Then
            ' Section 2 uses its own index for the whole line. Section 1 reads index 2 here.
            If _sectionIndex = 2 Then
                If SharedState.KoyauraSakujoMenseki(2) = 0 Then
                    If SharedState.TyokuYukaMensekiChk Then

                        _currentText = Format(SharedState.TyokuYukaMenseki(2) + SharedState.TyokuKoryoHoseiMenseki(2), Messages.ieo)
                    Else

                        _currentText = Format(SharedState.SumYukaMenseki(2) + SharedState.SumKoryoHoseiMenseki(2), Messages.ieo)
                    End If
                Else
                    If SharedState.TyokuYukaMensekiChk Then
                        _currentText = Messages.jql() & Format(SharedState.TyokuYukaMenseki(2) + SharedState.TyokuKoryoHoseiMenseki(2), Messages.ieo) & Messages.jsd & Format(SharedState.TyokuKoyaMenseki(2), Messages.ieo) & Messages.ihu
                    Else
                        _currentText = Messages.jql() & Format(SharedState.SumYukaMenseki(2) + SharedState.SumKoryoHoseiMenseki(2), Messages.ieo) & Messages.jsd & Format(SharedState.KoyauraSakujoMenseki(2), Messages.ieo) & Messages.ihu
                    End If
                End If
            ElseIf _pageSelected(2) Then
                ' When _pageSelected(2) is set, section 1's index-2 area is the *Sub total alone,
                ' without the KoryoHosei or Koryo terms.
                _currentText = Format(SharedState.SumYukaMensekiSub(2), Messages.ieo)
            Else
                If SharedState.TyokuYukaMensekiChk Then
                    ' For example, an area of 35 with a KoryoHosei area of 2 and a Koryo area of 4
                    ' is shown as 33.
                    _currentText = Format(SharedState.TyokuYukaMenseki(2) + SharedState.TyokuKoryoHoseiMenseki(2) - SharedState.TyokuKoryoMenseki(2), Messages.ieo)
                Else
                    _currentText = Format(SharedState.SumYukaMenseki(2) + SharedState.SumKoryoHoseiMenseki(2) - SharedState.SumKoryoMenseki(2), Messages.ieo)
                End If
            End If
        Else
            ' Outside deduction mode, section 2 adds its Koryo or DSub area. Section 1 reads the
            ' index-2 *Sub total, except that with Tyoku figures and no _pageSelected(2) it reads
            ' TyokuYukaMenseki(2) directly.
            If _sectionIndex = 2 Then
                If SharedState.TyokuYukaMensekiChk Then
                    ' As on the roof line, the KoyauraSakujoMenseki test picks the form even when
                    ' Tyoku figures are used.
                    If SharedState.KoyauraSakujoMenseki(_sectionIndex) = 0 Then
                        _currentText = Format(SharedState.TyokuYukaMenseki(_sectionIndex) + SharedState.TyokuKoryoMenseki(_sectionIndex), Messages.ieo)
                    Else
                        _currentText = Messages.jql & Format(SharedState.TyokuYukaMenseki(_sectionIndex) + SharedState.TyokuKoryoMenseki(_sectionIndex), Messages.ieo) & Messages.jsd & Format(SharedState.TyokuKoyaMenseki(_sectionIndex), Messages.ieo) & Messages.ihu()
                    End If
                Else
                    If SharedState.KoyauraSakujoMenseki(_sectionIndex) = 0 Then
                        ' Outside deduction mode, section 2 adds SumYukaMensekiDSub(2) to its
                        ' area, both in the plain form and in the form with the deduction shown.
                        _currentText = Format(SharedState.SumYukaMenseki(_sectionIndex) + SharedState.SumYukaMensekiDSub(_sectionIndex), Messages.ieo)
                    Else
                        _currentText = Messages.jql & Format(SharedState.SumYukaMenseki(_sectionIndex) + SharedState.SumYukaMensekiDSub(_sectionIndex), Messages.ieo) & Messages.jsd & Format(SharedState.KoyauraSakujoMenseki(_sectionIndex), Messages.ieo) & Messages.ihu()
                    End If
                End If
            Else
                If SharedState.TyokuYukaMensekiChk Then
                    If _pageSelected(2) Then
                        ' For section 1, _sectionIndex + 1 names index 2.
                        _currentText = Format(SharedState.SumYukaMensekiSub(_sectionIndex + 1), Messages.ieo)
                    Else
                        _currentText = Format(SharedState.TyokuYukaMenseki(_sectionIndex + 1), Messages.ieo)
                    End If
                Else
                    _currentText = Format(SharedState.SumYukaMensekiSub(_sectionIndex + 1), Messages.ieo)
                End If
            End If
        End If
        ' This area text is not padded either, so it may be long when it includes the deduction.
        textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
        x = SharedState.PLeft + 45 - textSize.Width
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        ' Section 2's line is a roof line and uses YaneJuryo. Section 1's line is index 2 and uses
        ' FloorLoad2.
        If _sectionIndex = 2 Then
            ' Only the load differs between the sections: YaneJuryo for section 2's roof line and
            ' FloorLoad2 for section 1's index-2 line.
            _currentText = Messages.jse & Format(SharedState.YaneJuryo, Messages.ieo) & Messages.jsf
        Else
            _currentText = Messages.jse & Format(SharedState.FloorLoad2, Messages.ieo) & Messages.jsf
        End If
        textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
        x = SharedState.PLeft + 45
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        If SharedState.YukamensekiKoryoChk And SharedState.TairyokuKeisan > 1 Then

            If _sectionIndex = 2 Then
                If SharedState.TyokuYukaMensekiChk Then
                    If SharedState.KoyauraSakujoMenseki(_sectionIndex) = 0 Then
                        ' When KoyauraSakujoMenseki(2) is 0, the deducted term is left out of the
                        ' product. Otherwise TyokuKoyaMenseki is subtracted before multiplying.
                        _currentText = Format((SharedState.TyokuYukaMenseki(_sectionIndex) + SharedState.TyokuKoryoHoseiMenseki(_sectionIndex)) * SharedState.YaneJuryo, Messages.ieo)
                    Else
                        _currentText = Format(((SharedState.TyokuYukaMenseki(_sectionIndex) + SharedState.TyokuKoryoHoseiMenseki(_sectionIndex) - SharedState.TyokuKoyaMenseki(_sectionIndex)) * SharedState.YaneJuryo), Messages.ieo)
                    End If
                Else
                    If SharedState.KoyauraSakujoMenseki(_sectionIndex) = 0 Then
                        _currentText = Format((SharedState.SumYukaMenseki(_sectionIndex) + SharedState.SumKoryoHoseiMenseki(_sectionIndex)) * SharedState.YaneJuryo, Messages.ieo)
                    Else
                        _currentText = Format((SharedState.SumYukaMenseki(_sectionIndex) + SharedState.SumKoryoHoseiMenseki(_sectionIndex) - SharedState.KoyauraSakujoMenseki(_sectionIndex)) * SharedState.YaneJuryo, Messages.ieo)
                    End If

                End If


            ElseIf _pageSelected(2) Then
                ' For example, SumYukaMensekiSub(2) of 35 with a FloorLoad2 of 0.6 gives 21.
                _currentText = Format(SharedState.SumYukaMensekiSub(2) * SharedState.FloorLoad2, Messages.ieo)
            Else
                If SharedState.TyokuYukaMensekiChk Then
                    ' This product uses the same area as the one shown on this line for this case:
                    ' the index-2 area plus its KoryoHosei area, minus its Koryo area, times
                    ' FloorLoad2.
                    _currentText = Format(((SharedState.TyokuYukaMenseki(_sectionIndex + 1) + SharedState.TyokuKoryoHoseiMenseki(_sectionIndex + 1) - SharedState.TyokuKoryoMenseki(_sectionIndex + 1)) * SharedState.FloorLoad2), Messages.ieo)
                Else
                    _currentText = Format(((SharedState.SumYukaMenseki(_sectionIndex + 1) + SharedState.SumKoryoHoseiMenseki(_sectionIndex + 1) - SharedState.SumKoryoMenseki(_sectionIndex + 1)) * SharedState.FloorLoad2), Messages.ieo)
                End If
            End If
        Else
            If _sectionIndex = 2 Then
                If SharedState.TyokuYukaMensekiChk Then
                    If SharedState.KoyauraSakujoMenseki(_sectionIndex) = 0 Then
                        ' Outside deduction mode, section 2's Tyoku product adds
                        ' TyokuKoryoMenseki(2), the same term as in the area shown for this case.
                        _currentText = Format((SharedState.TyokuYukaMenseki(2) + SharedState.TyokuKoryoMenseki(2)) * SharedState.YaneJuryo, Messages.ieo)
                    Else
                        _currentText = Format((SharedState.TyokuYukaMenseki(2) + SharedState.TyokuKoryoMenseki(2) - SharedState.TyokuKoyaMenseki(2)) * SharedState.YaneJuryo, Messages.ieo)
                    End If
                Else
                    If SharedState.KoyauraSakujoMenseki(_sectionIndex) = 0 Then
                        ' The Sum form adds SumYukaMensekiDSub(2), again the same term as in the
                        ' area shown.
                        _currentText = Format((SharedState.SumYukaMenseki(2) + SharedState.SumYukaMensekiDSub(2)) * SharedState.YaneJuryo, Messages.ieo)
                    Else
                        _currentText = Format((SharedState.SumYukaMenseki(2) + SharedState.SumYukaMensekiDSub(2) - SharedState.KoyauraSakujoMenseki(2)) * SharedState.YaneJuryo, Messages.ieo)
                    End If
                End If
            Else
                If SharedState.TyokuYukaMensekiChk Then
                    If _pageSelected(2) Then
                        _currentText = Format(SharedState.SumYukaMensekiSub(_sectionIndex + 1) * SharedState.FloorLoad2, Messages.ieo)
                    Else
                        ' For section 1 with Tyoku figures and no _pageSelected(2), the product
                        ' multiplies TyokuYukaMenseki(2) directly.
                        _currentText = Format(SharedState.TyokuYukaMenseki(_sectionIndex + 1) * SharedState.FloorLoad2, Messages.ieo)
                    End If
                Else
                    _currentText = Format(SharedState.SumYukaMensekiSub(_sectionIndex + 1) * SharedState.FloorLoad2, Messages.ieo)
                End If
            End If

        End If
        ' The product is padded and right-aligned at 74, like the roof weight on the line above.
        _currentText = Space(10 - Len(_currentText)) & _currentText
        textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
        x = SharedState.PLeft + 74 - textSize.Width
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)


        ' In deduction mode section 2 uses SumNX(2) alone; otherwise it adds SumNXDSub(2). Section
        ' 1 reads SumNXSub(2).
        If _sectionIndex = 2 Then
            If SharedState.YukamensekiKoryoChk And SharedState.TairyokuKeisan > 1 Then
                ' In deduction mode, section 2's NX cell is SumNX(2) alone and is not changed by
                ' SumNXDSub.
                _currentText = Format(SharedState.SumNX(2), Messages.ihk)
            Else
                _currentText = Format(SharedState.SumNX(2) + SharedState.SumNXDSub(2), Messages.ihk)
            End If
        Else
            ' For section 1, _sectionIndex + 1 names index 2, so this is the index-2 NX subtotal.
            _currentText = Format(SharedState.SumNXSub(_sectionIndex + 1), Messages.ihk)
        End If
        _currentText = Space(10 - Len(_currentText)) & _currentText
        textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
        ' The three NX cells use the same x positions as on the roof line: the value ends at 90,
        ' the load text starts at 90 and the product ends at 121.
        x = SharedState.PLeft + 90 - textSize.Width
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        If _sectionIndex = 2 Then
            _currentText = Messages.jse & Format(SharedState.YaneJuryo, Messages.ieo) & Messages.jsf
        Else
            _currentText = Messages.jse & Format(SharedState.FloorLoad2, Messages.ieo) & Messages.jsf
        End If

        textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
        x = SharedState.PLeft + 90
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        ' The NX product is the value cell's figure times this line's load. For example,
        ' SumNXSub(2) of 18 with FloorLoad2 of 0.6 gives 10.8.
        If _sectionIndex = 2 Then
            If SharedState.YukamensekiKoryoChk And SharedState.TairyokuKeisan > 1 Then

                _currentText = Format(SharedState.SumNX(2) * SharedState.YaneJuryo, Messages.ihk)
            Else
                _currentText = Format((SharedState.SumNX(2) + SharedState.SumNXDSub(2)) * SharedState.YaneJuryo, Messages.ihk)
            End If
        Else
            _currentText = Format(SharedState.SumNXSub(_sectionIndex + 1) * SharedState.FloorLoad2, Messages.ihk)
        End If
        _currentText = Space(10 - Len(_currentText)) & _currentText
        textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
        x = SharedState.PLeft + 121 - textSize.Width
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)


        If _sectionIndex = 2 Then
            If SharedState.YukamensekiKoryoChk And SharedState.TairyokuKeisan > 1 Then

                _currentText = Format(SharedState.SumNY(2), Messages.ihk)
            Else
                _currentText = Format(SharedState.SumNY(2) + SharedState.SumNYDSub(2), Messages.ihk)
            End If
        Else
            ' NY mirrors NX on this line: the value ends at 141 and its product at 172.
            _currentText = Format(SharedState.SumNYSub(_sectionIndex + 1), Messages.ihk)
        End If
        _currentText = Space(10 - Len(_currentText)) & _currentText
        textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
        x = SharedState.PLeft + 141 - textSize.Width
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        If _sectionIndex = 2 Then
            _currentText = Messages.jse & Format(SharedState.YaneJuryo, Messages.ieo) & Messages.jsf
        Else
            _currentText = Messages.jse & Format(SharedState.FloorLoad2, Messages.ieo) & Messages.jsf
        End If
        textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
        x = SharedState.PLeft + 141
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        If _sectionIndex = 2 Then
            If SharedState.YukamensekiKoryoChk And SharedState.TairyokuKeisan > 1 Then

                _currentText = Format(SharedState.SumNY(2) * SharedState.YaneJuryo, Messages.ihk)
            Else
                _currentText = Format((SharedState.SumNY(2) + SharedState.SumNYDSub(2)) * SharedState.YaneJuryo, Messages.ihk)
            End If
        Else
            _currentText = Format(SharedState.SumNYSub(_sectionIndex + 1) * SharedState.FloorLoad2, Messages.ihk)
        End If
        _currentText = Space(10 - Len(_currentText)) & _currentText
        textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
        x = SharedState.PLeft + 172 - textSize.Width
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)


        ' With Kaidate 1, section 1 has only the index-2 line above. Every other section that
        ' reaches this point gets a further line for index 3, weighted by FloorLoad.
        If SharedState.Kaidate = 1 And _sectionIndex = 1 Then


        Else

            ' This third load line covers index 3 and is labelled jsh.
            _currentY = _currentY + 3
            g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
            _currentY = _currentY + 3
            _currentText = Messages.jsh
            textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
            x = SharedState.PLeft + 1
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            ' The index-3 area is the *Sub total when _pageSelected(3) is set. In deduction mode
            ' without that flag it is the area minus the Koryo area. Both sections use FloorLoad
            ' on this line.
            If SharedState.YukamensekiKoryoChk And SharedState.TairyokuKeisan > 1 Then
                ' SumYukaMensekiSub(3) is used whenever _pageSelected(3) is set. It is also used
                ' outside deduction mode when TyokuYukaMensekiChk is off.
                If _pageSelected(3) Then
                    _currentText = Format(SharedState.SumYukaMensekiSub(3), Messages.ieo)
                Else
                    If SharedState.TyokuYukaMensekiChk Then
                        ' For example, TyokuYukaMenseki(3) of 30 minus TyokuKoryoMenseki(3) of 4
                        ' is shown as 26.
                        _currentText = Format(SharedState.TyokuYukaMenseki(3) - SharedState.TyokuKoryoMenseki(3), Messages.ieo)
                    Else
                        _currentText = Format(SharedState.SumYukaMenseki(3) - SharedState.SumKoryoMenseki(3), Messages.ieo)
                    End If
                End If
            Else
                If SharedState.TyokuYukaMensekiChk Then
                    If _pageSelected(3) Then
                        _currentText = Format(SharedState.SumYukaMensekiSub(3), Messages.ieo)
                    Else
                        _currentText = Format(SharedState.TyokuYukaMenseki(3), Messages.ieo)
                    End If
                Else
                    _currentText = Format(SharedState.SumYukaMensekiSub(3), Messages.ieo)
                End If
            End If

            ' This area text is padded like the value columns, unlike the area text on the two
            ' load lines above.
            _currentText = Space(10 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
            x = SharedState.PLeft + 45 - textSize.Width
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            ' Both sections use FloorLoad on this line, so the two branches build the same text.
            If _sectionIndex = 2 Then
                _currentText = Messages.jse & Format(SharedState.FloorLoad, Messages.ieo) & Messages.jsf
            Else
                _currentText = Messages.jse & Format(SharedState.FloorLoad, Messages.ieo) & Messages.jsf
            End If
            textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
            x = SharedState.PLeft + 45
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            ' The product makes the same choice as the area above it and multiplies by FloorLoad.
            ' For example, 26 * 0.6 = 15.6.
            If SharedState.YukamensekiKoryoChk And SharedState.TairyokuKeisan > 1 Then
                If _pageSelected(3) Then
                    _currentText = Format(SharedState.SumYukaMensekiSub(3) * SharedState.FloorLoad, Messages.ieo)
                Else
                    If SharedState.TyokuYukaMensekiChk Then
                        _currentText = Format((SharedState.TyokuYukaMenseki(3) - SharedState.TyokuKoryoMenseki(3)) * SharedState.FloorLoad, Messages.ieo)
                    Else
                        _currentText = Format((SharedState.SumYukaMenseki(3) - SharedState.SumKoryoMenseki(3)) * SharedState.FloorLoad, Messages.ieo)
                    End If
                End If
            Else
                If SharedState.TyokuYukaMensekiChk Then
                    If _pageSelected(3) Then
                        _currentText = Format(SharedState.SumYukaMensekiSub(3) * SharedState.FloorLoad, Messages.ieo)
                    Else
                        _currentText = Format(SharedState.TyokuYukaMenseki(3) * SharedState.FloorLoad, Messages.ieo)
                    End If
                Else
                    _currentText = Format(SharedState.SumYukaMensekiSub(3) * SharedState.FloorLoad, Messages.ieo)
                End If
            End If
            _currentText = Space(10 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
            x = SharedState.PLeft + 74 - textSize.Width
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)

            If _sectionIndex = 2 Then
                ' For section 2, _sectionIndex + 1 names index 3.
                _currentText = Format(SharedState.SumNXSub(_sectionIndex + 1), Messages.ihk)
            Else
                ' Both offsets name index 3: section 2 adds 1 and section 1 adds 2. The same
                ' pairing is repeated for the product and for NY below.
                _currentText = Format(SharedState.SumNXSub(_sectionIndex + 2), Messages.ihk)
            End If
            _currentText = Space(10 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
            x = SharedState.PLeft + 90 - textSize.Width
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)

            If _sectionIndex = 2 Then
                _currentText = Messages.jse & Format(SharedState.FloorLoad, Messages.ieo) & Messages.jsf
            Else
                _currentText = Messages.jse & Format(SharedState.FloorLoad, Messages.ieo) & Messages.jsf
            End If

            textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
            x = SharedState.PLeft + 90
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            ' This is the index-3 NX subtotal times FloorLoad, right-aligned at 121.
            If _sectionIndex = 2 Then
                _currentText = Format(SharedState.SumNXSub(_sectionIndex + 1) * SharedState.FloorLoad, Messages.ihk)
            Else
                _currentText = Format(SharedState.SumNXSub(_sectionIndex + 2) * SharedState.FloorLoad, Messages.ihk)
            End If
            _currentText = Space(10 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
            x = SharedState.PLeft + 121 - textSize.Width
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            If _sectionIndex = 2 Then
                _currentText = Format(SharedState.SumNYSub(_sectionIndex + 1), Messages.ihk)
            Else
                _currentText = Format(SharedState.SumNYSub(_sectionIndex + 2), Messages.ihk)
            End If
            _currentText = Space(10 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
            x = SharedState.PLeft + 141 - textSize.Width
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)

            If _sectionIndex = 2 Then
                _currentText = Messages.jse & Format(SharedState.FloorLoad, Messages.ieo) & Messages.jsf
            Else
                _currentText = Messages.jse & Format(SharedState.FloorLoad, Messages.ieo) & Messages.jsf
            End If

            textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
            x = SharedState.PLeft + 141
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)

            ' The NY product at 172 is the last cell of the index-3 line.
            If _sectionIndex = 2 Then
                _currentText = Format(SharedState.SumNYSub(_sectionIndex + 1) * SharedState.FloorLoad, Messages.ihk)
            Else
                _currentText = Format(SharedState.SumNYSub(_sectionIndex + 2) * SharedState.FloorLoad, Messages.ihk)
            End If
            _currentText = Space(10 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
            x = SharedState.PLeft + 172 - textSize.Width
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        End If


        ' This is the final line. The jsi label comes first, then the total weight right-aligned
        ' at 74, then the NX and NY totals right-aligned at 121 and 172, each preceded by its
        ' label (jsk, jsl) right-aligned at 101 and 152.
        _currentY = _currentY + 3
        ' The final line gets its own rule, like each load line before it.
        g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 3


        _currentText = Messages.jsi
        textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
        x = SharedState.PLeft + 1
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        ' jsj is right-aligned at 56, just before the weight total, which ends at 74.
        _currentText = Messages.jsj
        textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
        x = SharedState.PLeft + 56 - textSize.Width
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        ' The total weight for the section is the roof area times YaneJuryo plus the area of each
        ' lower index times its load. With Kaidate 2, index 2 takes FloorLoad2 and index 3 takes
        ' FloorLoad. With Kaidate 1, index 2 takes FloorLoad. Example (Kaidate 2, section 1): 40 *
        ' 1.3 + 35 * 0.6 + 30 * 0.6 = 52 + 21 + 18 = 91.
        If SharedState.YukamensekiKoryoChk And SharedState.TairyokuKeisan > 1 Then
            ' For Kaidate 1, the total does not depend on _sectionIndex. For Kaidate 2, a separate
            ' total is built for section 1 and for section 2.
            If SharedState.Kaidate = 1 Then
                If _pageSelected(2) Or _pageSelected(3) Then
                    ' For example, SumYukaMensekiSub(2) of 35 at FloorLoad 0.6 gives 21, and 40 +
                    ' 2 - 0 = 42 at YaneJuryo 1.3 gives 54.6, for a total of 75.6.
                    _currentText = Format(SharedState.SumYukaMensekiSub(2) * SharedState.FloorLoad + (SharedState.SumYukaMenseki(1) + SharedState.SumKoryoHoseiMenseki(1) - SharedState.KoyauraSakujoMenseki(1)) * SharedState.YaneJuryo, Messages.ieo)
                Else
                    If SharedState.TyokuYukaMensekiChk Then
                        _currentText = Format((SharedState.TyokuYukaMenseki(2) - SharedState.TyokuKoryoMenseki(2)) * SharedState.FloorLoad + (SharedState.TyokuYukaMenseki(1) + SharedState.TyokuKoryoHoseiMenseki(1) - SharedState.TyokuKoyaMenseki(1)) * SharedState.YaneJuryo, Messages.ieo)
                    Else
                        _currentText = Format(SharedState.SumYukaMensekiSub(2) * SharedState.FloorLoad + (SharedState.SumYukaMenseki(1) + SharedState.SumKoryoHoseiMenseki(1) - SharedState.KoyauraSakujoMenseki(1)) * SharedState.YaneJuryo, Messages.ieo)

                    End If

                End If
            ElseIf SharedState.Kaidate = 2 Then
                If _pageSelected(2) Or _pageSelected(3) Then
                    If _sectionIndex = 1 Then
                        ' When _pageSelected(2) or (3) is set, the roof term reads the Tyoku*
                        ' figures whatever TyokuYukaMensekiChk says. The lower indexes use the
                        ' *Sub totals.
                        _currentText = Format((SharedState.TyokuYukaMenseki(1) + SharedState.TyokuKoryoHoseiMenseki(1) - SharedState.TyokuKoyaMenseki(1)) * SharedState.YaneJuryo + SharedState.SumYukaMensekiSub(2) * SharedState.FloorLoad2 + SharedState.SumYukaMensekiSub(3) * SharedState.FloorLoad, Messages.ieo)
                    End If
                    If _sectionIndex = 2 Then
                        ' For section 2, the roof term is its own index 2 at YaneJuryo, and index
                        ' 3 at FloorLoad is the only lower term.
                        _currentText = Format((SharedState.TyokuYukaMenseki(2) + SharedState.TyokuKoryoHoseiMenseki(2) - SharedState.TyokuKoyaMenseki(2)) * SharedState.YaneJuryo + SharedState.SumYukaMensekiSub(3) * SharedState.FloorLoad, Messages.ieo)
                    End If
                Else
                    If SharedState.TyokuYukaMensekiChk Then
                        If _sectionIndex = 1 Then
                            ' Each term here uses the same area as its load line in deduction mode
                            ' with Tyoku figures: the roof with KoryoHosei and Koya deduction,
                            ' index 2 with KoryoHosei minus Koryo, and index 3 minus Koryo.
                            _currentText = Format((SharedState.TyokuYukaMenseki(1) + SharedState.TyokuKoryoHoseiMenseki(1) - SharedState.TyokuKoyaMenseki(1)) * SharedState.YaneJuryo + (SharedState.TyokuYukaMenseki(2) + SharedState.TyokuKoryoHoseiMenseki(2) - SharedState.TyokuKoryoMenseki(2)) * SharedState.FloorLoad2 + (SharedState.TyokuYukaMenseki(3) - SharedState.TyokuKoryoMenseki(3)) * SharedState.FloorLoad, Messages.ieo)
                        End If
                        If _sectionIndex = 2 Then
                            ' In section 2's index-3 term, TyokuKoryoHoseiMenseki(3) is added and
                            ' TyokuKoryoMenseki(3) is subtracted.
                            _currentText = Format((SharedState.TyokuYukaMenseki(2) + SharedState.TyokuKoryoHoseiMenseki(2) - SharedState.TyokuKoyaMenseki(2)) * SharedState.YaneJuryo + (SharedState.TyokuYukaMenseki(3) + SharedState.TyokuKoryoHoseiMenseki(3) - SharedState.TyokuKoryoMenseki(3)) * SharedState.FloorLoad, Messages.ieo)
                        End If
                    Else
                        If _sectionIndex = 1 Then
                            ' This is the Sum form of the same total, with KoyauraSakujoMenseki(1)
                            ' as the roof deduction.
                            _currentText = Format((SharedState.SumYukaMenseki(1) + SharedState.SumKoryoHoseiMenseki(1) - SharedState.KoyauraSakujoMenseki(1)) * SharedState.YaneJuryo + (SharedState.SumYukaMenseki(2) + SharedState.SumKoryoHoseiMenseki(2) - SharedState.SumKoryoMenseki(2)) * SharedState.FloorLoad2 + (SharedState.SumYukaMenseki(3) - SharedState.SumKoryoMenseki(3)) * SharedState.FloorLoad, Messages.ieo)
                        End If
                        If _sectionIndex = 2 Then
                            ' Section 2's index-3 term subtracts both SumKoryoMenseki(3) and
                            ' KoyauraSakujoMenseki(3).
                            _currentText = Format((SharedState.SumYukaMenseki(2) + SharedState.SumKoryoHoseiMenseki(2) - SharedState.KoyauraSakujoMenseki(2)) * SharedState.YaneJuryo + (SharedState.SumYukaMenseki(3) + SharedState.SumKoryoHoseiMenseki(3) - SharedState.SumKoryoMenseki(3) - SharedState.KoyauraSakujoMenseki(3)) * SharedState.FloorLoad, Messages.ieo)
                        End If
                    End If
                End If
            End If
        Else
            ' Outside deduction mode, no KoryoHosei term appears anywhere in the total.
            If SharedState.Kaidate = 1 Then
                If _pageSelected(2) Or _pageSelected(3) Then
                    _currentText = Format(SharedState.SumYukaMensekiSub(2) * SharedState.FloorLoad + (SharedState.SumYukaMenseki(1) - SharedState.KoyauraSakujoMenseki(1)) * SharedState.YaneJuryo, Messages.ieo)
                Else
                    If SharedState.TyokuYukaMensekiChk Then
                        ' With Tyoku figures and neither _pageSelected flag set, index 2 is
                        ' TyokuYukaMenseki(2) at FloorLoad. The roof term is index 1 minus
                        ' TyokuKoyaMenseki(1), at YaneJuryo.
                        _currentText = Format(SharedState.TyokuYukaMenseki(2) * SharedState.FloorLoad + (SharedState.TyokuYukaMenseki(1) - SharedState.TyokuKoyaMenseki(1)) * SharedState.YaneJuryo, Messages.ieo)
                    Else
                        _currentText = Format(SharedState.SumYukaMensekiSub(2) * SharedState.FloorLoad + (SharedState.SumYukaMenseki(1) - SharedState.KoyauraSakujoMenseki(1)) * SharedState.YaneJuryo, Messages.ieo)
                    End If
                End If
            ElseIf SharedState.Kaidate = 2 Then
                If _pageSelected(2) Or _pageSelected(3) Then
                    If _sectionIndex = 1 Then
                        ' Section 1's total is the roof minus KoyauraSakujoMenseki(1) at
                        ' YaneJuryo, plus the index-2 and index-3 *Sub totals at FloorLoad2 and
                        ' FloorLoad.
                        _currentText = Format((SharedState.SumYukaMenseki(1) - SharedState.KoyauraSakujoMenseki(1)) * SharedState.YaneJuryo + SharedState.SumYukaMensekiSub(2) * SharedState.FloorLoad2 + SharedState.SumYukaMensekiSub(3) * SharedState.FloorLoad, Messages.ieo)
                    End If
                    If _sectionIndex = 2 Then
                        ' Section 2 adds SumYukaMensekiDSub(2) to its roof area and subtracts
                        ' KoyauraSakujoMenseki(3) from the index-3 *Sub total.
                        _currentText = Format((SharedState.SumYukaMenseki(2) + SharedState.SumYukaMensekiDSub(2) - SharedState.KoyauraSakujoMenseki(2)) * SharedState.YaneJuryo + (SharedState.SumYukaMensekiSub(3) - SharedState.KoyauraSakujoMenseki(3)) * SharedState.FloorLoad, Messages.ieo)
                    End If
                Else
                    If SharedState.TyokuYukaMensekiChk Then
                        If _sectionIndex = 1 Then
                            ' With Tyoku figures, the lower indexes use TyokuYukaMenseki(2) and
                            ' (3) directly rather than *Sub totals.
                            _currentText = Format((SharedState.TyokuYukaMenseki(1) - SharedState.TyokuKoyaMenseki(1)) * SharedState.YaneJuryo + SharedState.TyokuYukaMenseki(2) * SharedState.FloorLoad2 + SharedState.TyokuYukaMenseki(3) * SharedState.FloorLoad, Messages.ieo)
                        End If
                        If _sectionIndex = 2 Then
                            ' Section 2 adds TyokuKoryoMenseki(2) to its roof area and subtracts
                            ' TyokuKoyaMenseki(3) from the index-3 area.
                            _currentText = Format((SharedState.TyokuYukaMenseki(2) + SharedState.TyokuKoryoMenseki(2) - SharedState.TyokuKoyaMenseki(2)) * SharedState.YaneJuryo + (SharedState.TyokuYukaMenseki(3) - SharedState.TyokuKoyaMenseki(3)) * SharedState.FloorLoad, Messages.ieo)
                        End If
                    Else
                        If _sectionIndex = 1 Then
                            _currentText = Format((SharedState.SumYukaMenseki(1) - SharedState.KoyauraSakujoMenseki(1)) * SharedState.YaneJuryo + SharedState.SumYukaMensekiSub(2) * SharedState.FloorLoad2 + SharedState.SumYukaMensekiSub(3) * SharedState.FloorLoad, Messages.ieo)
                        End If
                        If _sectionIndex = 2 Then
                            _currentText = Format((SharedState.SumYukaMenseki(2) + SharedState.SumYukaMensekiDSub(2) - SharedState.KoyauraSakujoMenseki(2)) * SharedState.YaneJuryo + (SharedState.SumYukaMensekiSub(3) - SharedState.KoyauraSakujoMenseki(3)) * SharedState.FloorLoad, Messages.ieo)
                        End If
                    End If
                End If
            End If
        End If
        ' The weight total is padded and right-aligned at 74, the edge of the area column.
        _currentText = Space(10 - Len(_currentText)) & _currentText
        textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
        x = SharedState.PLeft + 74 - textSize.Width
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        ' jsk ends at 101 and the NX total after it ends at 121.
        _currentText = Messages.jsk
        textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
        x = SharedState.PLeft + 101 - textSize.Width
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        ' The NX total follows the same pattern: SumNX of this index times YaneJuryo plus the
        ' lower SumNXSub values times their loads. Example (Kaidate 1): 20 * 1.3 + 18 * 0.6 = 26 +
        ' 10.8 = 36.8.
        If SharedState.Kaidate = 1 Then
            _currentText = Format(SharedState.SumNX(_sectionIndex) * SharedState.YaneJuryo + SharedState.SumNXSub(_sectionIndex + 1) * SharedState.FloorLoad, Messages.ihk)
        ElseIf SharedState.Kaidate = 2 Then
            ' For Kaidate 2, the two modes differ only in section 2. Outside deduction mode,
            ' SumNXDSub(2) is added to SumNX(2) before the roof load is applied.
            If SharedState.YukamensekiKoryoChk And SharedState.TairyokuKeisan > 1 Then
                If _sectionIndex = 1 Then
                    _currentText = Format(SharedState.SumNX(1) * SharedState.YaneJuryo + SharedState.SumNXSub(2) * SharedState.FloorLoad2 + SharedState.SumNXSub(3) * SharedState.FloorLoad, Messages.ihk)
                End If
                If _sectionIndex = 2 Then
                    _currentText = Format(SharedState.SumNX(2) * SharedState.YaneJuryo + SharedState.SumNXSub(3) * SharedState.FloorLoad, Messages.ihk)
                End If

            Else
                If _sectionIndex = 1 Then
                    _currentText = Format(SharedState.SumNX(1) * SharedState.YaneJuryo + SharedState.SumNXSub(2) * SharedState.FloorLoad2 + SharedState.SumNXSub(3) * SharedState.FloorLoad, Messages.ihk)
                End If
                If _sectionIndex = 2 Then
                    _currentText = Format((SharedState.SumNX(2) + SharedState.SumNXDSub(2)) * SharedState.YaneJuryo + SharedState.SumNXSub(3) * SharedState.FloorLoad, Messages.ihk)
                End If
            End If
        End If
        ' The NX total is right-aligned at 121, the same edge as the NX products on the load
        ' lines.
        _currentText = Space(10 - Len(_currentText)) & _currentText
        textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
        x = SharedState.PLeft + 121 - textSize.Width
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        ' jsl ends at 152 and the NY total after it ends at 172.
        _currentText = Messages.jsl
        textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
        x = SharedState.PLeft + 152 - textSize.Width
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

        ' The NY total mirrors the NX total above, with SumNY, SumNYSub and SumNYDSub in place of
        ' the NX figures.
        If SharedState.Kaidate = 1 Then
            ' For example, SumNY of 25 at 1.3 plus SumNYSub of 18 at 0.6 gives 32.5 + 10.8 = 43.3.
            _currentText = Format(SharedState.SumNY(_sectionIndex) * SharedState.YaneJuryo + SharedState.SumNYSub(_sectionIndex + 1) * SharedState.FloorLoad, Messages.ihk)

        ElseIf SharedState.Kaidate = 2 Then
            If SharedState.YukamensekiKoryoChk And SharedState.TairyokuKeisan > 1 Then
                If _sectionIndex = 1 Then
                    _currentText = Format(SharedState.SumNY(1) * SharedState.YaneJuryo + SharedState.SumNYSub(2) * SharedState.FloorLoad2 + SharedState.SumNYSub(3) * SharedState.FloorLoad, Messages.ihk)
                End If
                If _sectionIndex = 2 Then
                    _currentText = Format(SharedState.SumNY(2) * SharedState.YaneJuryo + SharedState.SumNYSub(3) * SharedState.FloorLoad, Messages.ihk)
                End If
            Else
                If _sectionIndex = 1 Then
                    _currentText = Format(SharedState.SumNY(1) * SharedState.YaneJuryo + SharedState.SumNYSub(2) * SharedState.FloorLoad2 + SharedState.SumNYSub(3) * SharedState.FloorLoad, Messages.ihk)
                End If
                If _sectionIndex = 2 Then
                    _currentText = Format((SharedState.SumNY(2) + SharedState.SumNYDSub(2)) * SharedState.YaneJuryo + SharedState.SumNYSub(3) * SharedState.FloorLoad, Messages.ihk)
                End If
            End If
        End If
        ' The NY total is padded and right-aligned at 172, the edge of the NY products above it.
        _currentText = Space(10 - Len(_currentText)) & _currentText
        textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
        x = SharedState.PLeft + 172 - textSize.Width
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)

' All paths, Kaidate 0 included, end here. The bottom rule and the two side lines from _startY
' close the box. The pen goes back to width 0.3 from the 0.1 used inside the box.
L3:

        ' The bottom rule sits 3 below the centre of the last line drawn.
        _currentY = _currentY + 3
        linePen.Width = 0.3!
        g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        g.DrawLine(linePen, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
        g.DrawLine(linePen, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)


        ' The note is drawn at 7pt, 2 below the box, right-aligned to the box's right edge.
        ' _currentY is not advanced past it.
        If SharedState.KoyauraSakujoMenseki(_sectionIndex) > 0 Then
            ' This test reads KoyauraSakujoMenseki for this section only. A value of 0 or less
            ' leaves no note.
            fontSize = 7.0!
            printFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
            _currentText = Messages.jsm
            textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
            ' The note is right-aligned to PLeft + 180, the box's right side line.
            x = SharedState.PLeft + 180 - textSize.Width
            y = _currentY + 2 - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        End If
        ' Without this Return, the normal path would fall into L4 and paint the failure notice
        ' over a finished report.
        Return

' This draws the failure notice: 72pt bold silver text, centred on the fixed x of 105 rather than
' on PLeft, at PTop + 140. An error raised while this handler runs is not caught again by On Error
' GoTo L4. It goes to the caller.
L4:
        fontSize = 72.0!
        ' The font name comes from Messages.ә() rather than SharedState.InsatuFont, so the notice
        ' does not follow the report font.
        printFont = New Font(Messages.ә(), fontSize, FontStyle.Bold)
        ' iqx supplies the notice text. It is measured with the 5000 width so that it stays on one
        ' line for centring.
        _currentText = Messages.iqx()
        textSize = g.MeasureString(_currentText, printFont, 5000, drawFormat)
        x = 105.0! - (textSize.Width / 2.0!)
        y = SharedState.PTop + 140 - (textSize.Height / 2.0!)
        g.DrawString(_currentText, printFont, Brushes.Silver, x, y)

    End Sub

End Class
End Namespace
