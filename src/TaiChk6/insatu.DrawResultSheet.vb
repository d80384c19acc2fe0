' Renders one page of a results table onto the given Graphics. It draws a bordered two-row header,
' then up to 15 records read from ListBox4. Each record string is split into numbered fields, and
' each field is printed at a fixed offset from SharedState.PLeft. Vertical position lives in the
' shared fields _currentY, _startY and _bottomOffset: the caller sets _currentY to where the table
' starts and finds it at the table's bottom afterwards. _pageCounter selects which block of 15
' items prints, and SharedState.TaiShindan adds extra columns and widens the shading when it is 2.
' Any trapped runtime error abandons the table and prints a large silver notice instead.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits Form

    ''' <summary>
    ''' Every text item is measured before it is drawn. Centred items use x = column centre minus
    ''' half the measured width, and right-aligned items use x = right edge minus the full width. y
    ''' is a target line minus half the height, so each string is vertically centred on that line
    ''' and _currentY marks a row's middle rather than its top. The frame and record separators use
    ''' pen width 0.5 and inner rules use 0.1, with myPen.Width switched before each group.
    ''' </summary>
    Private Sub DrawResultSheet(ByVal aa As Graphics)
        Dim myPen As Pen
        Dim myFont As Font
        Dim bLoop As Integer
        Dim nn As Integer
        Dim wData() As String
        Dim FSize As Single
        Dim mySolidBrush As SolidBrush
        Dim PX() As Single
        Dim at As Single
        Dim at2 As Single
        Dim at3 As Single
        Dim myStringAlignment As StringFormat

        ' Both start black. The brush is recoloured light grey later and is used only by
        ' FillRectangle, for the row shading.
        myPen = New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        mySolidBrush = New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))

        ' This 9-point font is disposed and replaced by an 8-point one once the error handler is
        ' armed below, so only the 8-point size reaches the page.
        FSize = 9
        myFont = New Font(SharedState.InsatuFont, FSize, FontStyle.Regular)

        ' Used only for measuring. The 5000 layout width passed with it keeps these short labels
        ' measured on a single line.
        myStringAlignment = New StringFormat

        ' PX uses indices 1 to 4 only. It holds x, y, width, height for the shading rectangle and
        ' x1, y1, x2, y2 for the rule above the last row.
        ReDim PX(4)
        ' wData receives one record's fields at indices 1 to 34; indices 0 and 35 are cleared each
        ' pass but never filled or read.
        ReDim wData(35)

        ' From here on, any error, such as a malformed record or a drawing failure, jumps to hh,
        ' which prints a notice instead of finishing the table. Whatever was already drawn stays
        ' on the page.
        On Error GoTo hh
        FSize = 8
        myFont.Dispose()
        myFont = New Font(SharedState.InsatuFont, FSize, FontStyle.Regular)

        ' 0.5 is the frame weight, used for the outer borders and for the horizontal rules between
        ' records.
        myPen.Width = 0.5

        ' _startY marks the table's top border. Every full-height column divider drawn at the end
        ' runs from here down to the final _currentY.
        _currentY += 14
        _startY = _currentY
        ' Top border, 180 units wide from PLeft; the matching bottom border is drawn after the
        ' records.
        aa.DrawLine(myPen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY += 3
        ' Column centres sit 5, 15, 28, 47, 65, 81, 99, 117, 135, 153 and 171 units right of
        ' PLeft, each midway between two dividers (0, 10, 20, 36, 58, 72, 90, 108, 126, 144, 162,
        ' 180). The labels at 5, 15, 65 and 99 are drawn 1.5 lower because those columns have no
        ' second-row label. With the second row 3 below this one, +1.5 centres them across both
        ' rows.
        _currentText = Messages.iqj
        at2 = aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Width
        at = (SharedState.PLeft + 5) - (at2 / 2)
        at3 = _currentY + 1.5 - (aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Height / 2)
        aa.DrawString(_currentText, myFont, Brushes.Black, at, at3)

        _currentText = Messages.jfd
        at2 = aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Width
        at = (SharedState.PLeft + 15) - (at2 / 2)
        at3 = _currentY + 1.5 - (aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Height / 2)
        aa.DrawString(_currentText, myFont, Brushes.Black, at, at3)

        _currentText = Messages.jtl
        at2 = aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Width
        at = (SharedState.PLeft + 28) - (at2 / 2)
        at3 = _currentY - aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Height / 2
        aa.DrawString(_currentText, myFont, Brushes.Black, at, at3)

        _currentText = Messages.jml
        at2 = aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Width
        at = (SharedState.PLeft + 47) - (at2 / 2)
        at3 = _currentY - aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Height / 2
        aa.DrawString(_currentText, myFont, Brushes.Black, at, at3)

        _currentText = Messages.jtb
        at2 = aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Width
        at = (SharedState.PLeft + 65) - (at2 / 2)
        at3 = _currentY + 1.5 - (aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Height / 2)
        aa.DrawString(_currentText, myFont, Brushes.Black, at, at3)

        _currentText = Messages.ihh
        at2 = aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Width
        at = (SharedState.PLeft + 81) - (at2 / 2)
        at3 = _currentY - aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Height / 2
        aa.DrawString(_currentText, myFont, Brushes.Black, at, at3)

        _currentText = Messages.jtm
        at2 = aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Width
        at = (SharedState.PLeft + 99) - (at2 / 2)
        at3 = _currentY + 1.5 - (aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Height / 2)
        aa.DrawString(_currentText, myFont, Brushes.Black, at, at3)

        _currentText = Messages.jtn
        at2 = aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Width
        at = (SharedState.PLeft + 117) - (at2 / 2)
        at3 = _currentY - aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Height / 2
        aa.DrawString(_currentText, myFont, Brushes.Black, at, at3)

        ' The 135 and 171 columns are labelled only when TaiShindan is 2. In any other mode those
        ' header cells stay blank, though their dividers are still drawn.
        If SharedState.TaiShindan = 2 Then
            _currentText = Messages.jto
            at2 = aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Width
            at = (SharedState.PLeft + 135) - (at2 / 2)
            at3 = _currentY - aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Height / 2
            aa.DrawString(_currentText, myFont, Brushes.Black, at, at3)
        End If

        _currentText = Messages.jpy
        at2 = aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Width
        at = (SharedState.PLeft + 153) - (at2 / 2)
        at3 = _currentY - aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Height / 2
        aa.DrawString(_currentText, myFont, Brushes.Black, at, at3)

        If SharedState.TaiShindan = 2 Then
            _currentText = Messages.jss
            at2 = aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Width
            at = (SharedState.PLeft + 171) - (at2 / 2)
            at3 = _currentY - aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Height / 2
            aa.DrawString(_currentText, myFont, Brushes.Black, at, at3)
        End If

        ' Second header row, 3 below the first. It fills only the columns whose first-row label
        ' was not centred across both rows.
        _currentY += 3
        _currentText = Messages.jtp
        at2 = aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Width
        at = (SharedState.PLeft + 28) - (at2 / 2)
        at3 = _currentY - aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Height / 2
        aa.DrawString(_currentText, myFont, Brushes.Black, at, at3)

        _currentText = Messages.jtq
        at2 = aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Width
        at = (SharedState.PLeft + 47) - (at2 / 2)
        at3 = _currentY - aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Height / 2
        aa.DrawString(_currentText, myFont, Brushes.Black, at, at3)

        _currentText = Messages.ige
        at2 = aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Width
        at = (SharedState.PLeft + 81) - (at2 / 2)
        at3 = _currentY - aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Height / 2
        aa.DrawString(_currentText, myFont, Brushes.Black, at, at3)

        _currentText = Messages.jmw
        at2 = aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Width
        at = (SharedState.PLeft + 117) - (at2 / 2)
        at3 = _currentY - aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Height / 2
        aa.DrawString(_currentText, myFont, Brushes.Black, at, at3)

        If SharedState.TaiShindan = 2 Then
            _currentText = Messages.jmx
            at2 = aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Width
            at = (SharedState.PLeft + 135) - (at2 / 2)
            at3 = _currentY - aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Height / 2
            aa.DrawString(_currentText, myFont, Brushes.Black, at, at3)
        End If

        ' Columns 153 and 171 reuse the sub-labels of 117 and 135, so the two column pairs carry
        ' matching second-row headings.
        _currentText = Messages.jmw
        at2 = aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Width
        at = (SharedState.PLeft + 153) - (at2 / 2)
        at3 = _currentY - aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Height / 2
        aa.DrawString(_currentText, myFont, Brushes.Black, at, at3)

        If SharedState.TaiShindan = 2 Then
            _currentText = Messages.jmx
            at2 = aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Width
            at = (SharedState.PLeft + 171) - (at2 / 2)
            at3 = _currentY - aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Height / 2
            aa.DrawString(_currentText, myFont, Brushes.Black, at, at3)
        End If

        ' The header is 9 units tall (three steps of 3 from _startY). These four dividers cover
        ' only the header. The body redraws 72, 90 and 162 over the first three rows of each
        ' record, and 126 and 162 over the whole record, leaving some body cells unsplit.
        _currentY += 3
        myPen.Width = 0.1
        aa.DrawLine(myPen, SharedState.PLeft + 72, _startY, SharedState.PLeft + 72, _currentY)
        aa.DrawLine(myPen, SharedState.PLeft + 90, _startY, SharedState.PLeft + 90, _currentY)
        aa.DrawLine(myPen, SharedState.PLeft + 126, _startY, SharedState.PLeft + 126, _currentY)
        aa.DrawLine(myPen, SharedState.PLeft + 162, _startY, SharedState.PLeft + 162, _currentY)

        ' _bottomOffset holds the top edge of the current record. For the first record it is this
        ' header bottom; each later record moves it to its own separator.
        _bottomOffset = _currentY
        myPen.Width = 0.5
        aa.DrawLine(myPen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        FSize = 8
        myFont.Dispose()
        myFont = New Font(SharedState.InsatuFont, FSize, FontStyle.Regular)
        ' Item range for the page: with _pageCounter 1 the loop covers items 0 to 14, with 2 it
        ' covers 15 to 29, and so on.
        For bLoop = (_pageCounter - 1) * 15 To (_pageCounter - 1) * 15 + 14
            ' Stops early on a short last page. With an empty ListBox4 no records print, but the
            ' header and the closing frame below still do.
            If ListBox4.Items.Count - 1 < bLoop Then Exit For
            For nn = 0 To 35
                wData(nn) = ""
            Next
            ' Each item's text must hold at least 33 Messages.ilj separators. With fewer, InStr
            ' returns 0, Strings.Left receives a length of -1 and throws, and control passes to
            ' hh.
            _currentText = ListBox4.Items.Item(bLoop).ToString

            ' Peels off fields 1 to 33 in order. Each pass copies the text before the first
            ' separator, then keeps what follows, starting one character past the separator's
            ' position. With a one-character separator S and a record aSbS…, field 1 becomes a and
            ' the remainder starts at b.
            For nn = 1 To 33
                wData(nn) = Strings.Left(_currentText, InStr(_currentText, Messages.ilj) - 1)
                _currentText = Mid(_currentText, InStr(_currentText, Messages.ilj) + 1)
            Next
            ' Everything left after the 33rd separator becomes field 34, including any further
            ' separators; it is compared with field 21 in the fourth row.
            wData(34) = _currentText

            ' Every record but the first on the page gets a full-width 0.5 separator at its top,
            ' and _bottomOffset moves there. The first record sits directly under the header rule
            ' already drawn.
            If bLoop <> (_pageCounter - 1) * 15 Then
                _bottomOffset = _currentY
                myPen.Width = 0.5
                aa.DrawLine(myPen, (SharedState.PLeft), _currentY, SharedState.PLeft + 180, _currentY)
                myPen.Width = 0.1
            End If
            ' + +1.5 is a plain addition of 1.5 (unary plus). A record is built from rows 3 apart,
            ' and this half-step puts _currentY on the centre of the first row.
            _currentY = _currentY + +1.5

            _currentText = Messages.jtr
            at2 = aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Width
            at = (SharedState.PLeft + 65) - (at2 / 2)
            at3 = _currentY - aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Height / 2
            aa.DrawString(_currentText, myFont, Brushes.Black, at, at3)
            ' Val returns 0 for a blank or non-numeric field, so a blank field 27 leaves the 81
            ' and 99 cells of this row empty. Fields 26 and 27 print together or not at all.
            If Val(wData(27)) > 0 Then
                _currentText = Format(CDbl(Val(wData(26))), Messages.ihk)
                at2 = aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Width
                at = (SharedState.PLeft + 81) - (at2 / 2)
                at3 = _currentY - aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Height / 2
                aa.DrawString(_currentText, myFont, Brushes.Black, at, at3)

                _currentText = Format(CDbl(Val(wData(27))), Messages.ihk)
                at2 = aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Width
                at = (SharedState.PLeft + 99) - (at2 / 2)
                at3 = _currentY - aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Height / 2
                aa.DrawString(_currentText, myFont, Brushes.Black, at, at3)
            End If

            ' Field 15 gates all four right-hand values of this row. Right-aligned values end at
            ' 121, 139, 157 and 175, each 5 units inside the divider to its right (126, 144, 162,
            ' 180).
            If Val(wData(15)) > 0 Then
                _currentText = Format(CDbl((Val(wData(15)))), Messages.idb)
                at2 = aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Width
                at = (SharedState.PLeft + 121) - (at2)
                at3 = _currentY - aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Height / 2
                aa.DrawString(_currentText, myFont, Brushes.Black, at, at3)

                If SharedState.TaiShindan = 2 Then
                    ' Fields 16 and 29 pass through Val and CStr without a format pattern. A field
                    ' of 1.50 therefore prints as 1.5, and any text after the leading number is
                    ' dropped.
                    _currentText = CStr((Val(wData(16))))
                    at2 = aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Width
                    at = (SharedState.PLeft + 139) - (at2)
                    at3 = _currentY - aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Height / 2
                    aa.DrawString(_currentText, myFont, Brushes.Black, at, at3)
                End If

                _currentText = Format(CDbl((Val(wData(28)))), Messages.idb)
                at2 = aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Width
                at = (SharedState.PLeft + 157) - (at2)
                at3 = _currentY - aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Height / 2
                aa.DrawString(_currentText, myFont, Brushes.Black, at, at3)

                If SharedState.TaiShindan = 2 Then
                    _currentText = CStr((Val(wData(29))))
                    at2 = aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Width
                    at = (SharedState.PLeft + 175) - (at2)
                    at3 = _currentY - aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Height / 2
                    aa.DrawString(_currentText, myFont, Brushes.Black, at, at3)
                End If
            End If

            ' This rule closes the first row only from column 58 rightwards. The columns left of
            ' 58 hold values that span the whole record, so they are not split.
            myPen.Width = 0.1
            _currentY = _currentY + +1.5
            aa.DrawLine(myPen, SharedState.PLeft + 58, _currentY, SharedState.PLeft + 180, _currentY)

            ' The left block is centred on the line between the first and second rows. Fields 3
            ' and 4 sit on that line. Fields 2 and 1 (right-aligned at 33) and fields 5 and 6
            ' (centred at 47) are stacked 1.5 above and 1.5 below it.
            _currentText = wData(3)
            at2 = aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Width
            at = (SharedState.PLeft + 5) - (at2 / 2)
            at3 = _currentY - aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Height / 2
            aa.DrawString(_currentText, myFont, Brushes.Black, at, at3)

            _currentText = wData(4)
            at2 = aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Width
            at = (SharedState.PLeft + 15) - (at2 / 2)
            at3 = _currentY - aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Height / 2
            aa.DrawString(_currentText, myFont, Brushes.Black, at, at3)

            _currentText = Format(CDbl(Val(wData(2))), Messages.ihk)
            at2 = aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Width
            at = (SharedState.PLeft + 33) - at2
            at3 = _currentY - 1.5 - aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Height / 2
            aa.DrawString(_currentText, myFont, Brushes.Black, at, at3)

            _currentText = Format(CDbl(Val(wData(1))), Messages.ihk)
            at2 = aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Width
            at = (SharedState.PLeft + 33) - at2
            at3 = _currentY + 1.5 - aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Height / 2
            aa.DrawString(_currentText, myFont, Brushes.Black, at, at3)

            _currentText = wData(5)
            at2 = aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Width
            at = (SharedState.PLeft + 47) - (at2 / 2)
            at3 = _currentY - 1.5 - aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Height / 2
            aa.DrawString(_currentText, myFont, Brushes.Black, at, at3)

            _currentText = Format(CDbl(Val(wData(6))), Messages.ihk)
            at2 = aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Width
            at = (SharedState.PLeft + 47) - (at2 / 2)
            at3 = _currentY + 1.5 - aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Height / 2
            aa.DrawString(_currentText, myFont, Brushes.Black, at, at3)
            ' Moves to the centre of the second row, which holds text only when field 9 or field
            ' 13 is positive.
            _currentY = _currentY + +1.5
            ' Field 9 gates the Messages.jnp line. Within it, field 8 separately gates the 7/8
            ' pair, fields 9 and 10 use the Messages.idb pattern, and mode 2 adds fields 11 and 12
            ' as raw text.
            If Val(wData(9)) > 0 Then
                _currentText = Messages.jnp
                at2 = aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Width
                at = (SharedState.PLeft + 65) - (at2 / 2)
                at3 = _currentY - aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Height / 2
                aa.DrawString(_currentText, myFont, Brushes.Black, at, at3)

                If Val(wData(8)) > 0 Then
                    _currentText = Format(CDbl(Val(wData(7))), Messages.ihk)
                    at2 = aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Width
                    at = (SharedState.PLeft + 81) - (at2 / 2)
                    at3 = _currentY - aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Height / 2
                    aa.DrawString(_currentText, myFont, Brushes.Black, at, at3)

                    _currentText = Format(CDbl(Val(wData(8))), Messages.ihk)
                    at2 = aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Width
                    at = (SharedState.PLeft + 99) - (at2 / 2)
                    at3 = _currentY - aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Height / 2
                    aa.DrawString(_currentText, myFont, Brushes.Black, at, at3)
                End If

                _currentText = Format(CDbl(Val(wData(9))), Messages.idb)
                at2 = aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Width
                at = (SharedState.PLeft + 121) - (at2)
                at3 = _currentY - aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Height / 2
                aa.DrawString(_currentText, myFont, Brushes.Black, at, at3)
                If SharedState.TaiShindan = 2 Then
                    _currentText = wData(11)
                    at2 = aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Width
                    at = (SharedState.PLeft + 139) - (at2)
                    at3 = _currentY - aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Height / 2
                    aa.DrawString(_currentText, myFont, Brushes.Black, at, at3)
                End If
                _currentText = Format(CDbl(Val(wData(10))), Messages.idb)
                at2 = aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Width
                at = (SharedState.PLeft + 157) - (at2)
                at3 = _currentY - aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Height / 2
                aa.DrawString(_currentText, myFont, Brushes.Black, at, at3)
                If SharedState.TaiShindan = 2 Then
                    _currentText = wData(12)
                    at2 = aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Width
                    at = (SharedState.PLeft + 175) - (at2)
                    at3 = _currentY - aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Height / 2
                    aa.DrawString(_currentText, myFont, Brushes.Black, at, at3)
                End If
            End If


            ' Field 13 adds the Messages.jts line. Field 13 prints in both the 121 and 157 cells,
            ' and field 14 in both mode-2 cells. If field 9's line was also drawn, this line moves
            ' 2.5 lower and the record grows by 2.5; otherwise it takes that line's place.
            If Val(wData(13)) > 0 Then
                If Val(wData(9)) > 0 Then
                    _currentY = _currentY + 2.5
                End If

                _currentText = Messages.jts
                at2 = aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Width
                at = (SharedState.PLeft + 65) - (at2 / 2)
                at3 = _currentY - aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Height / 2
                aa.DrawString(_currentText, myFont, Brushes.Black, at, at3)

                _currentText = Format(CDbl(Val(wData(13))), Messages.idb)
                at2 = aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Width
                at = (SharedState.PLeft + 121) - (at2)
                at3 = _currentY - aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Height / 2
                aa.DrawString(_currentText, myFont, Brushes.Black, at, at3)
                If SharedState.TaiShindan = 2 Then
                    _currentText = wData(14)
                    at2 = aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Width
                    at = (SharedState.PLeft + 139) - (at2)
                    at3 = _currentY - aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Height / 2
                    aa.DrawString(_currentText, myFont, Brushes.Black, at, at3)
                End If
                _currentText = Format(CDbl(Val(wData(13))), Messages.idb)
                at2 = aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Width
                at = (SharedState.PLeft + 157) - (at2)
                at3 = _currentY - aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Height / 2
                aa.DrawString(_currentText, myFont, Brushes.Black, at, at3)
                If SharedState.TaiShindan = 2 Then
                    _currentText = wData(14)
                    at2 = aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Width
                    at = (SharedState.PLeft + 175) - (at2)
                    at3 = _currentY - aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Height / 2
                    aa.DrawString(_currentText, myFont, Brushes.Black, at, at3)
                End If
            End If

            ' Rule closing the second row, again only from column 58 across.
            _currentY = _currentY + 1.5
            aa.DrawLine(myPen, SharedState.PLeft + 58, _currentY, SharedState.PLeft + 180, _currentY)

            _currentY = _currentY + +1.5
            ' The Messages.jtt label and field 25 occupy the 47 column across the third and fourth
            ' rows: the label on the third row's centre and the value 3 lower. They print when
            ' either field 27 or field 31 is positive.
            If Val(wData(27)) > 0 Or Val(wData(31)) > 0 Then
                _currentText = Messages.jtt
                at2 = aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Width
                at = (SharedState.PLeft + 47) - (at2 / 2)
                at3 = _currentY - aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Height / 2
                aa.DrawString(_currentText, myFont, Brushes.Black, at, at3)
                _currentText = Format(CDbl(Val(wData(25))), Messages.ihk)
                at2 = aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Width
                at = (SharedState.PLeft + 47) - (at2 / 2)
                at3 = _currentY + 3 - aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Height / 2
                aa.DrawString(_currentText, myFont, Brushes.Black, at, at3)
            End If

            ' Third row. Its label always prints; field 31 gates the 30/31 pair, and field 17
            ' gates the right-hand values 17, 18, 32 and 33.
            _currentText = Messages.jtu
            at2 = aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Width
            at = (SharedState.PLeft + 65) - (at2 / 2)
            at3 = _currentY - aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Height / 2
            aa.DrawString(_currentText, myFont, Brushes.Black, at, at3)

            If Val(wData(31)) > 0 Then
                _currentText = Format(CDbl(Val(wData(30))), Messages.ihk)
                at2 = aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Width
                at = (SharedState.PLeft + 81) - (at2 / 2)
                at3 = _currentY - aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Height / 2
                aa.DrawString(_currentText, myFont, Brushes.Black, at, at3)

                _currentText = Format(CDbl(Val(wData(31))), Messages.ihk)
                at2 = aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Width
                at = (SharedState.PLeft + 99) - (at2 / 2)
                at3 = _currentY - aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Height / 2
                aa.DrawString(_currentText, myFont, Brushes.Black, at, at3)
            End If

            If Val(wData(17)) > 0 Then
                _currentText = Format(CDbl(Val(wData(17))), Messages.idb)
                at2 = aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Width
                at = (SharedState.PLeft + 121) - (at2)
                at3 = _currentY - aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Height / 2
                aa.DrawString(_currentText, myFont, Brushes.Black, at, at3)
                If SharedState.TaiShindan = 2 Then
                    _currentText = wData(18)
                    at2 = aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Width
                    at = (SharedState.PLeft + 139) - (at2)
                    at3 = _currentY - aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Height / 2
                    aa.DrawString(_currentText, myFont, Brushes.Black, at, at3)
                End If

                _currentText = Format(CDbl(Val(wData(32))), Messages.idb)
                at2 = aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Width
                at = (SharedState.PLeft + 157) - (at2)
                at3 = _currentY - aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Height / 2
                aa.DrawString(_currentText, myFont, Brushes.Black, at, at3)
                If SharedState.TaiShindan = 2 Then
                    _currentText = wData(33)
                    at2 = aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Width
                    at = (SharedState.PLeft + 175) - (at2)
                    at3 = _currentY - aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Height / 2
                    aa.DrawString(_currentText, myFont, Brushes.Black, at, at3)
                End If

            End If

            ' Dividers at 72, 90 and 162 run from the record top to the bottom of the third row
            ' only. The fourth row has no 72 or 90 divider, so its span from 58 to 108 is one
            ' undivided cell.
            _currentY = _currentY + +1.5
            myPen.Width = 0.1
            aa.DrawLine(myPen, SharedState.PLeft + 72, _bottomOffset, SharedState.PLeft + 72, _currentY)
            aa.DrawLine(myPen, SharedState.PLeft + 90, _bottomOffset, SharedState.PLeft + 90, _currentY)
            aa.DrawLine(myPen, SharedState.PLeft + 162, _bottomOffset, SharedState.PLeft + 162, _currentY)

            _currentY = _currentY + +1.5

            ' Grey band behind the fourth row, painted before its text and top rule so both stay
            ' visible. It starts at column 144, 3 tall and centred on the row, and is 18 wide (to
            ' 162) in mode 1 or 36 wide (to 180) in mode 2. Other TaiShindan values get no band.
            If SharedState.TaiShindan = 1 Then
                mySolidBrush.Color = ColorTranslator.FromOle(RGB(208, 208, 208))
                PX(1) = (SharedState.PLeft + 144)
                PX(2) = _currentY - 1.5
                PX(3) = 18
                PX(4) = 3

                aa.FillRectangle(mySolidBrush, PX(1), PX(2), PX(3), PX(4))

            ElseIf SharedState.TaiShindan = 2 Then
                mySolidBrush.Color = ColorTranslator.FromOle(RGB(208, 208, 208))
                PX(1) = (SharedState.PLeft + 144)
                PX(2) = _currentY - 1.5
                PX(3) = 36
                PX(4) = 3

                aa.FillRectangle(mySolidBrush, PX(1), PX(2), PX(3), PX(4))

            End If

            ' Fourth row: the label, field 19 right-aligned at 121 and, in mode 2, field 20 as raw
            ' text.
            _currentText = Messages.jrs
            at2 = aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Width
            at = (SharedState.PLeft + 65) - (at2 / 2)
            at3 = _currentY - aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Height / 2
            aa.DrawString(_currentText, myFont, Brushes.Black, at, at3)

            _currentText = Format(CDbl(Val(wData(19))), Messages.idb)
            at2 = aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Width
            at = (SharedState.PLeft + 121) - (at2)
            at3 = _currentY - aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Height / 2
            aa.DrawString(_currentText, myFont, Brushes.Black, at, at3)

            If SharedState.TaiShindan = 2 Then
                _currentText = wData(20)
                at2 = aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Width
                at = (SharedState.PLeft + 139) - (at2)
                at3 = _currentY - aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Height / 2
                aa.DrawString(_currentText, myFont, Brushes.Black, at, at3)
            End If

            ' When field 34 is numerically larger than field 21, one string is centred on the 153
            ' column: field 21, Messages.jql, field 34, then Messages.ihu. Otherwise field 21
            ' alone is right-aligned at 157. Fields 21 = 1.2 and 34 = 1.5 take the combined form;
            ' a blank field 34 (Val 0) takes it only if field 21 is negative.
            If CDbl(Val(wData(34))) > CDbl(Val(wData(21))) Then
                _currentText = Format(CDbl(Val(wData(21))), Messages.idb) & Messages.jql & Format(CDbl(Val(wData(34))), Messages.idb) & Messages.ihu
                at2 = aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Width
                at = (SharedState.PLeft + 153) - (at2 / 2)
                at3 = _currentY - aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Height / 2
                aa.DrawString(_currentText, myFont, Brushes.Black, at, at3)
            Else
                _currentText = Format(CDbl(Val(wData(21))), Messages.idb)
                at2 = aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Width
                at = (SharedState.PLeft + 157) - (at2)
                at3 = _currentY - aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Height / 2
                aa.DrawString(_currentText, myFont, Brushes.Black, at, at3)
            End If

            If SharedState.TaiShindan = 2 Then
                _currentText = wData(22)
                at2 = aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Width
                at = (SharedState.PLeft + 175) - (at2)
                at3 = _currentY - aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Height / 2
                aa.DrawString(_currentText, myFont, Brushes.Black, at, at3)
            End If

            ' Top edge of the fourth row, drawn from column 58 across after the grey band so the
            ' band does not cover it.
            PX(1) = (SharedState.PLeft + 58)
            PX(2) = _currentY - 1.5
            PX(3) = (SharedState.PLeft + 180)
            PX(4) = _currentY - 1.5
            aa.DrawLine(myPen, PX(1), PX(2), PX(3), PX(4))

            ' _currentY is now the record's bottom edge. That is eight steps of 1.5, or 12 below
            ' its top, when the extra 2.5 shift did not occur; fifteen such records make the body
            ' 180 tall.
            _currentY = _currentY + +1.5

            ' Dividers at 126 and 162 span the whole record, including the fourth row. The 162
            ' line overlaps the shorter one drawn above.
            myPen.Width = 0.1
            aa.DrawLine(myPen, SharedState.PLeft + 126, _bottomOffset, SharedState.PLeft + 126, _currentY)
            aa.DrawLine(myPen, SharedState.PLeft + 162, _bottomOffset, SharedState.PLeft + 162, _currentY)

        Next

        ' Closing frame: the bottom border, then the left and right borders from _startY, all at
        ' 0.5.
        myPen.Width = 0.5

        aa.DrawLine(myPen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        aa.DrawLine(myPen, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
        aa.DrawLine(myPen, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)

        ' These inner dividers run unbroken through the header and every record. 72, 90, 126 and
        ' 162 are left to the header and per-record code because some rows leave them out.
        myPen.Width = 0.1
        aa.DrawLine(myPen, (SharedState.PLeft + 10), _startY, (SharedState.PLeft + 10), _currentY)
        aa.DrawLine(myPen, (SharedState.PLeft + 20), _startY, (SharedState.PLeft + 20), _currentY)
        aa.DrawLine(myPen, (SharedState.PLeft + 36), _startY, (SharedState.PLeft + 36), _currentY)
        aa.DrawLine(myPen, (SharedState.PLeft + 58), _startY, (SharedState.PLeft + 58), _currentY)
        aa.DrawLine(myPen, (SharedState.PLeft + 108), _startY, (SharedState.PLeft + 108), _currentY)
        aa.DrawLine(myPen, (SharedState.PLeft + 144), _startY, (SharedState.PLeft + 144), _currentY)

        ' The normal path releases the drawing objects and leaves before reaching the handler.
        myFont.Dispose()
        myPen.Dispose()
        mySolidBrush.Dispose()
        Exit Sub
hh:
        ' Fallback after any trapped error: a 72-point bold Messages.ә font draws Messages.iqx in
        ' silver over whatever was already drawn. It is centred at x = 105, which is not offset by
        ' PLeft, and at y = PTop + 140. An error raised inside this handler is not trapped again
        ' and goes to the caller. _currentY stays wherever the failure left it.
        FSize = 72

        myFont.Dispose()
        myFont = New Font(Messages.ә, FSize, FontStyle.Bold)

        _currentText = Messages.iqx
        at2 = aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Width
        at = 105 - (at2 / 2)
        at3 = (SharedState.PTop + 140) - (aa.MeasureString(_currentText, myFont, 5000, myStringAlignment).Height / 2)
        aa.DrawString(_currentText, myFont, Brushes.Silver, at, at3)
        myFont.Dispose()
        myPen.Dispose()
        mySolidBrush.Dispose()

    End Sub
End Class
End Namespace
