' Draws two kinds of printed page content in millimetre units from the margins kept in
' SharedState.PLeft and SharedState.PTop. DrawHardwareListPage sets those margins from the stored
' offsets. It then draws a version header, a diagnosis-type line, five large silver copies of one
' message down the page and, when page printing is on, a page number, advancing _pageNumber.
' DrawJointPlanTitle reads the margins without setting them, so it relies on them already holding
' values such as those DrawHardwareListPage computes. It draws a 180 mm wide title band for the
' current _sectionIndex, then a right-aligned label and an optional note, leaving _currentY below
' the band and setting _lastState to 3.
Imports StructuralCalc

Namespace TaiChk6
Partial Class insatu
    Inherits System.Windows.Forms.Form


    Private Sub DrawHardwareListPage(ByVal g As Graphics)
        Dim printFont As Font
        Dim fontSize As Single
        Dim printBrush As SolidBrush
        Dim printPen As New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        printBrush = New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
        fontSize = 9
        printFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
        Dim x, y As Single
        Dim format As New StringFormat()
        ' Every coordinate and size below is in millimetres, so the 180 mm widths and the +275
        ' footer position depend on this unit.
        g.PageUnit = GraphicsUnit.Millimeter
        ' Small offsets are subtracted from a 20 mm base, and anything above 5 falls back to a
        ' fixed 15 mm; for example an offset of 3 gives PLeft 17, and an offset of -2 gives 22.
        If _leftOffset <= 5 Then
            SharedState.PLeft = 20 - _leftOffset
        Else
            SharedState.PLeft = 15
        End If
        ' The top margin uses the same rule with a 15 mm base and a 10 mm fallback; for example an
        ' offset of 2 gives PTop 13.
        If _topOffset <= 5 Then
            SharedState.PTop = 15 - _topOffset
        Else
            SharedState.PTop = 10
        End If
        ' When the page number goes at the bottom centre, the whole page is shifted 4 mm further
        ' left.
        If Check頁印刷中央下.Checked Then
            SharedState.PLeft = SharedState.PLeft - 4
        End If
        Dim textSize As SizeF
        Dim versionText As String = ""
        ' Mid from position 5 keeps VERSION from its fifth character to the end.
        versionText = Messages.ikw() & Mid(SharedState.VERSION, 5)
        ' Val returns 0 both for non-numeric text and for a literal zero, so either case prints
        ' the header without the prefix.
        If Val(_versionPrefix) = 0 Then
            _currentText = Messages.ikx() & versionText & SharedState.VERSIONSUB & Messages.iky()
        Else
            _currentText = _versionPrefix & Messages.ikz() & versionText & SharedState.VERSIONSUB & Messages.iky()
        End If
        fontSize = 8
        ' The header font depends on whether the print font equals one particular message-supplied
        ' font name.
        If SharedState.InsatuFont = Messages.ә() Then
            printFont = New Font(Messages.hqg(), fontSize, FontStyle.Regular)
        Else
            printFont = New Font(Messages.idx(), fontSize, FontStyle.Regular)
        End If
        x = CSng(SharedState.PLeft)
        ' The header sits 10 mm above PTop, inside the top margin, and the next line sits 3 mm
        ' lower, at PTop - 7.
        y = CSng(SharedState.PTop - 10)
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        printFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
        ' SindanNaiyoChk values 0 to 5 each pick a suffix; any other value leaves _currentText as
        ' the version header, so that text is drawn again on the second line.
        If SharedState.SindanNaiyoChk = 0 Then
            _currentText = Messages.ila() & SharedState.EhimeSyosiki(3) & Messages.ilb()
        ElseIf SharedState.SindanNaiyoChk = 1 Then
            _currentText = Messages.ila() & SharedState.EhimeSyosiki(3) & Messages.ilc()
        ElseIf SharedState.SindanNaiyoChk = 2 Then
            _currentText = Messages.ila() & SharedState.EhimeSyosiki(3) & Messages.ild()
        ElseIf SharedState.SindanNaiyoChk = 3 Then
            _currentText = Messages.ila() & SharedState.EhimeSyosiki(3) & Messages.ile()
        ElseIf SharedState.SindanNaiyoChk = 4 Then
            _currentText = Messages.ila() & SharedState.EhimeSyosiki(3) & Messages.ilf()
        ElseIf SharedState.SindanNaiyoChk = 5 Then
            _currentText = Messages.ila() & SharedState.EhimeSyosiki(3) & Messages.ilg()
        End If
        x = CSng(SharedState.PLeft)
        y = CSng(SharedState.PTop - 7)
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        ' The wide layout centres the text at x = 205 mm and the other layout at 105 mm. Each copy
        ' is centred on PTop + 40, 90, 140, 190 and 240; for example, with PTop 10 and a text
        ' height of 25, the first copy's top is at 10 + 40 - 12.5 = 37.5.
        If _layoutMode = 1.4 Then
            fontSize = 72
            printFont = New Font(Messages.ә(), fontSize, FontStyle.Bold)
            _currentText = Messages.ilh()
            textSize = g.MeasureString(_currentText, printFont, 5000, format)
            x = 205 - textSize.Width / 2
            y = CSng(SharedState.PTop + 40 - textSize.Height / 2)
            g.DrawString(_currentText, printFont, Brushes.Silver, x, y)
            x = 205 - textSize.Width / 2
            y = CSng(SharedState.PTop + 90 - textSize.Height / 2)
            g.DrawString(_currentText, printFont, Brushes.Silver, x, y)
            x = 205 - textSize.Width / 2
            y = CSng(SharedState.PTop + 140 - textSize.Height / 2)
            g.DrawString(_currentText, printFont, Brushes.Silver, x, y)
            x = 205 - textSize.Width / 2
            y = CSng(SharedState.PTop + 190 - textSize.Height / 2)
            g.DrawString(_currentText, printFont, Brushes.Silver, x, y)
            x = 205 - textSize.Width / 2
            y = CSng(SharedState.PTop + 240 - textSize.Height / 2)
            g.DrawString(_currentText, printFont, Brushes.Silver, x, y)
        Else
            fontSize = 72
            printFont = New Font(Messages.ә(), fontSize, FontStyle.Bold)
            _currentText = Messages.ili()
            textSize = g.MeasureString(_currentText, printFont, 5000, format)
            x = 105 - textSize.Width / 2
            y = CSng(SharedState.PTop + 40 - textSize.Height / 2)
            g.DrawString(_currentText, printFont, Brushes.Silver, x, y)
            x = 105 - textSize.Width / 2
            y = CSng(SharedState.PTop + 90 - textSize.Height / 2)
            g.DrawString(_currentText, printFont, Brushes.Silver, x, y)
            x = 105 - textSize.Width / 2
            y = CSng(SharedState.PTop + 140 - textSize.Height / 2)
            g.DrawString(_currentText, printFont, Brushes.Silver, x, y)
            x = 105 - textSize.Width / 2
            y = CSng(SharedState.PTop + 190 - textSize.Height / 2)
            g.DrawString(_currentText, printFont, Brushes.Silver, x, y)
            x = 105 - textSize.Width / 2
            y = CSng(SharedState.PTop + 240 - textSize.Height / 2)
            g.DrawString(_currentText, printFont, Brushes.Silver, x, y)
        End If
        fontSize = 10.5
        printFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
        ' Without the page-print check the method ends after the large text and _pageNumber is
        ' left unchanged.
        If Checkページ印刷.Checked Then
            ' For sheet kinds 31 and 32, the number can jump forward to a count taken from
            ' _sheetCounts but never backward. For example, _sheetCounts(17) = 4 and Kaidate = 2
            ' give 7; if _pageNumber is 5, the page prints 7, and the increment below makes the
            ' next page 8.
            If _sheetKind = 31 And Check平面図.Checked And _sheetCounts(5) + 1 > 0 And _sheetCounts(5) + 1 > _pageNumber Then
                _currentText = Messages.inp() & _sheetCounts(5) + 1
                _pageNumber = _sheetCounts(5) + 1
            ElseIf _sheetKind = 32 And Check金物一覧表.Checked And Check平面図金物.Checked And _sheetCounts(17) + SharedState.Kaidate + 1 > 0 And _sheetCounts(17) + SharedState.Kaidate + 1 > _pageNumber Then
                _currentText = Messages.inp() & _sheetCounts(17) + SharedState.Kaidate + 1
                _pageNumber = _sheetCounts(17) + SharedState.Kaidate + 1
            ElseIf _sheetKind = 32 And Not Check金物一覧表.Checked And Check平面図金物.Checked And _sheetCounts(17) + 1 > 0 And _sheetCounts(17) + 1 > _pageNumber Then
                _currentText = Messages.inp() & _sheetCounts(17) + 1
                _pageNumber = _sheetCounts(17) + 1
            ElseIf Check表紙.Checked Then
                _currentText = Messages.inp() & _pageNumber
            ElseIf Fix(Val(Text印刷開始番号.Text)) <= 0 Then
                _currentText = Messages.inp() & _pageNumber
            Else
                ' A positive start number shifts the counter; for example, start 10 on the first
                ' page (_pageNumber 1) prints 10.
                _currentText = Messages.inp() & _pageNumber + Fix(Val(Text印刷開始番号.Text)) - 1
            End If
            ' The counter advances after the text is built, so the next call prints the following
            ' number.
            _pageNumber += 1
            ' When centred at the bottom, the text is centred on PLeft + 90 (layout 1) or PLeft +
            ' 180, with its bottom edge at PTop + 275. Otherwise it is right-aligned to PLeft +
            ' 175 or PLeft + 385 on the header row.
            If Check頁印刷中央下.Checked Then
                _currentText &= Messages.inq()
                textSize = g.MeasureString(_currentText, printFont, 1000, format)
                If _layoutMode = 1 Then
                    x = CSng(SharedState.PLeft + 90 - textSize.Width / 2)
                Else
                    x = CSng(SharedState.PLeft + 180 - textSize.Width / 2)
                End If
                y = CSng(SharedState.PTop + 275 - textSize.Height)
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            Else
                textSize = g.MeasureString(_currentText, printFont, 1000, format)
                If _layoutMode = 1 Then
                    x = CSng(SharedState.PLeft + 175 - textSize.Width)
                Else
                    x = CSng(SharedState.PLeft + 385 - textSize.Width)
                End If
                y = CSng(SharedState.PTop - 10)
                g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            End If
            Exit Sub
        End If
    End Sub

    Private Sub DrawJointPlanTitle(ByVal g As Graphics)
        Dim rect() As Single
        Dim work1(1) As Object
        Dim work2(1) As Object
        Dim printFont As Font
        Dim i, found As Integer
        Dim fontSize As Single
        Dim printBrush As SolidBrush
        Dim printPen As New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        printBrush = New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
        fontSize = 9
        printFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
        Dim points() As Point
        Dim x, y As Single
        Dim format As New StringFormat()
        Dim textSize As SizeF
        Dim baseX, baseY As Object
        points = New Point() {New Point(-3000, -3000), New Point(-1000, -3000), New Point(-2500, -500)}
        rect = New Single(4) {}
        g.PageUnit = GraphicsUnit.Millimeter
        ' Report number 2 gets a plain style: a rule, 12 pt text left-aligned at PLeft + 5 and a
        ' second rule 10 mm lower. Every other value gets a grey filled 10 mm band boxed on all
        ' four sides, with 16 pt centred text.
        If SharedState.HokokusyoBango = 2 Then
            printPen.Width = 0.3F
            _currentY = CSng(SharedState.PTop)
            _startY = _currentY
            g.DrawLine(printPen, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)
            fontSize = 12
            printFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
            ' Only section indexes 1 to 3 set a title; any other index keeps whatever _currentText
            ' already held.
            If _sectionIndex = 1 Then
                _currentText = Messages.jai()
            End If
            If _sectionIndex = 2 Then
                _currentText = Messages.jaj()
            End If
            If _sectionIndex = 3 Then
                _currentText = Messages.jak()
            End If
            textSize = g.MeasureString(_currentText, printFont, 5000, format)
            x = CSng(SharedState.PLeft + 5)
            y = _currentY + 5 - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            _currentY += 10
            g.DrawLine(printPen, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)
        Else
            printPen.Width = 0.3F
            _currentY = CSng(SharedState.PTop)
            _startY = _currentY
            printBrush.Color = ColorTranslator.FromOle(RGB(208, 208, 208))
            ' Only elements 1 to 4 of rect are used, holding left, top, width and height of the
            ' band.
            rect(1) = CSng(SharedState.PLeft)
            rect(2) = _currentY
            rect(3) = 180
            rect(4) = 10
            g.FillRectangle(printBrush, rect(1), rect(2), rect(3), rect(4))
            g.DrawLine(printPen, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)
            fontSize = 16
            printFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
            If _sectionIndex = 1 Then
                _currentText = Messages.jal()
            End If
            If _sectionIndex = 2 Then
                _currentText = Messages.jam()
            End If
            If _sectionIndex = 3 Then
                _currentText = Messages.jan()
            End If
            textSize = g.MeasureString(_currentText, printFont, 5000, format)
            ' The title is centred in the 180 mm band; for example, a 60 mm wide text starts at
            ' PLeft + 60.
            x = CSng(SharedState.PLeft + (180 - textSize.Width) / 2)
            y = _currentY + 5 - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
            _currentY += 10
            g.DrawLine(printPen, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 180), _currentY)
            g.DrawLine(printPen, CSng(SharedState.PLeft), _startY, CSng(SharedState.PLeft), _currentY)
            g.DrawLine(printPen, CSng(SharedState.PLeft + 180), _startY, CSng(SharedState.PLeft + 180), _currentY)
        End If
        ' found becomes 1 at the first CadData row (1 to LineCount) whose column 8 equals this
        ' section, whose column 0 is 4 and whose column 25 is 1. The scan stops there.
        found = 0
        For i = 1 To SharedState.LineCount
            If Val(SharedState.CadData(i, 8)) = _sectionIndex And Val(SharedState.CadData(i, 0)) = 4 AndAlso Val(SharedState.CadData(i, 25)) = 1 Then
                found = 1
                Exit For
            End If
        Next
        fontSize = 9
        printFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
        ' The label is centred vertically 3 mm below the band's bottom rule, and its right edge is
        ' at PLeft + 165.
        _currentY += 3
        _currentText = Messages.iry()
        textSize = g.MeasureString(_currentText, printFont, 5000, format)
        x = CSng(SharedState.PLeft + 165 - textSize.Width)
        y = _currentY - textSize.Height / 2
        g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        fontSize = 9
        printFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
        printPen.Width = 0.2F
        ' Layout 1 places the note at y = PTop + 195, with x from a 60 mm base when DanperUMUchk
        ' is false and from a 22 mm base otherwise. Other layouts use PTop + 30 and a 305 mm base.
        ' Each base has the page offset subtracted, as the margins do, and falls back to the base
        ' minus 5 when the offset is above 5.
        If _layoutMode = 1 Then
            If Not SharedState.DanperUMUchk Then
                If _leftOffset <= 5 Then
                    baseX = 60 - _leftOffset
                Else
                    baseX = 55
                End If
                baseY = SharedState.PTop + 195
            Else
                If _leftOffset <= 5 Then
                    baseX = 22 - _leftOffset
                Else
                    baseX = 17
                End If
                baseY = SharedState.PTop + 195
            End If
        Else
            If _leftOffset <= 5 Then
                baseX = 305 - _leftOffset
            Else
                baseX = 300
            End If
            baseY = SharedState.PTop + 30
        End If
        ' The two empty branches suppress the note for section 1 or 2 when the matching maincad
        ' non-wooden option is checked, even if a matching CadData row was found.
        If _sectionIndex = 1 And My.Forms.maincad.Check非木造割増1.Checked Then
        ElseIf _sectionIndex = 2 And My.Forms.maincad.Check非木造割増2.Checked Then
        ElseIf found <> 0 Then
            ' The measured height centres the note vertically on baseY + 3.5, and the note starts
            ' 10 mm right of baseX.
            _currentText = Messages.iyv()
            textSize = g.MeasureString(_currentText, printFont, 5000, format)
            _currentY = CSng(baseY + 3.5)
            _currentText = Messages.jao()
            x = CSng(baseX + 10)
            y = _currentY - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Black, x, y)
        End If
        ' _lastState becomes 3 on every path, whether or not the note was drawn.
        _lastState = 3
    End Sub
End Class
End Namespace
