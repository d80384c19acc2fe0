' Draws the fixed frame of a printed page onto a Graphics measured in millimetres: a two-line
' header at the top, five large silver copies of one message down the middle, and, when page
' numbering is checked, a page number. The margins are recomputed on each call from the printer
' offsets and stored in PLeft and PTop, and every position below is measured from them. When
' numbering is on, each call shows _pageNumber and then advances it by one, so the numbers follow
' the order of the calls.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 指定頁出力
    ''' </summary>
    Private Sub DrawGroundFoundationFrame(ByVal grap As System.Drawing.Graphics)
        Dim Pen1 As New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim sb As New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim p As Single = 9
        Dim fnt As Drawing.Font = New System.Drawing.Font(SharedState.InsatuFont, p, System.Drawing.FontStyle.Regular)
        Dim X1, Y1 As Single
        Dim sf As New StringFormat
        grap.PageUnit = System.Drawing.GraphicsUnit.Millimeter
        Dim s As SizeF

        ' A hard left offset of 5 mm or less is compensated so the margin from the paper edge
        ' stays 20 mm; for example, an offset of 3 gives PLeft 17. Larger offsets use a fixed 15.
        If _leftOffset <= 5 Then
            '印刷できないので上にずらす
            PLeft = 20 - _leftOffset
        Else
            PLeft = 15
        End If

        ' Same rule for the top: an offset of 4 gives PTop 11, and larger offsets give 10.
        If _topOffset <= 5 Then
            '印刷できないので上にずらす
            PTop = 15 - _topOffset
        Else
            PTop = 10
        End If

        If Check頁印刷中央下.Checked = True Then
            ' Bottom-centre numbering moves the whole frame 4 mm to the left.
            PLeft = PLeft - 4
        End If

        Dim S2 As String = ""
        ' Mid(VERSION, 5) keeps VERSION from its fifth character onward.
        S2 = Messages.MsgHeadInsatu3 & Mid(VERSION, 5)
        ' Val gives 0 for an empty or non-numeric prefix, and then the prefix is left out of the
        ' header.
        If Val(_versionPrefix) = 0 Then
            _currentText = Messages.MsgHeadInsatu1 & S2 & VERSIONSUB & Messages.MsgHeadInsatu2
        Else
            _currentText = _versionPrefix & Messages.MsgHeadInsatu4 & S2 & VERSIONSUB & Messages.MsgHeadInsatu2
        End If

        '新EN製図用ヘッダー *******************************************************************
        p = 8
        ' The previous font is disposed before each reassignment, so only one Font is held at a
        ' time.
        fnt.Dispose()
        If SharedState.InsatuFont = Messages.InsatuFont Then
            fnt = New System.Drawing.Font(Messages.GetInsatuFont(), p, System.Drawing.FontStyle.Regular)
        Else
            fnt = New System.Drawing.Font(Messages.HeadInsatuFont(), p, System.Drawing.FontStyle.Regular)
        End If
        ' The first header line sits 10 mm above the top margin, and the second sits 7 mm above
        ' it.
        X1 = PLeft : Y1 = PTop - 10
        grap.DrawString(_currentText, fnt, System.Drawing.Brushes.Black, X1, Y1)

        fnt.Dispose()
        fnt = New System.Drawing.Font(SharedState.InsatuFont, p, System.Drawing.FontStyle.Regular)
        ' Values 0 to 5 choose the ending of the second line. Any other value leaves _currentText
        ' as the version header, which is then drawn again at the second position.
        If SindanNaiyoChk = 0 Then
            _currentText = Messages.MsgHeadInsatu5() & EhimeSyosiki(3) & Messages.MsgHeadInsatu6()
        ElseIf SindanNaiyoChk = 1 Then
            _currentText = Messages.MsgHeadInsatu5() & EhimeSyosiki(3) & Messages.MsgHeadInsatu7()
        ElseIf SindanNaiyoChk = 2 Then
            _currentText = Messages.MsgHeadInsatu5() & EhimeSyosiki(3) & Messages.MsgHeadInsatu8()
        ElseIf SindanNaiyoChk = 3 Then
            _currentText = Messages.MsgHeadInsatu5() & EhimeSyosiki(3) & Messages.MsgHeadInsatu9()
        ElseIf SindanNaiyoChk = 4 Then
            _currentText = Messages.MsgHeadInsatu5() & EhimeSyosiki(3) & Messages.MsgHeadInsatu10()
        ElseIf SindanNaiyoChk = 5 Then
            _currentText = Messages.MsgHeadInsatu5() & EhimeSyosiki(3) & Messages.MsgHeadInsatu11()
        End If
        X1 = PLeft : Y1 = PTop - 7
        grap.DrawString(_currentText, fnt, System.Drawing.Brushes.Black, X1, Y1)
        '新EN製図用ヘッダー *******************************************************************
        If _layoutMode = 1.4 Then
            p = 72
            fnt.Dispose()
            fnt = New System.Drawing.Font(Messages.InsatuFont(), p, System.Drawing.FontStyle.Bold)
            _currentText = Messages.MsgHeadInsatu13()
            ' A layout width of 5000 keeps the 72 pt text on one line, so Width and Height
            ' describe the whole string.
            s = grap.MeasureString(_currentText, fnt, 5000, sf)
            X1 = 205 - s.Width / 2
            Y1 = PTop + 40 - s.Height / 2
            grap.DrawString(_currentText, fnt, System.Drawing.Brushes.Silver, X1, Y1)
            X1 = 205 - s.Width / 2
            Y1 = PTop + 90 - s.Height / 2
            grap.DrawString(_currentText, fnt, System.Drawing.Brushes.Silver, X1, Y1)
            X1 = 205 - s.Width / 2
            Y1 = PTop + 140 - s.Height / 2
            grap.DrawString(_currentText, fnt, System.Drawing.Brushes.Silver, X1, Y1)
            X1 = 205 - s.Width / 2
            Y1 = PTop + 190 - s.Height / 2
            grap.DrawString(_currentText, fnt, System.Drawing.Brushes.Silver, X1, Y1)
            X1 = 205 - s.Width / 2
            Y1 = PTop + 240 - s.Height / 2
            grap.DrawString(_currentText, fnt, System.Drawing.Brushes.Silver, X1, Y1)
        Else
            p = 72
            fnt.Dispose()
            fnt = New System.Drawing.Font(Messages.InsatuFont(), p, System.Drawing.FontStyle.Bold)
            _currentText = Messages.MsgHeadInsatu14()
            s = grap.MeasureString(_currentText, fnt, 5000, sf)
            X1 = 105 - s.Width / 2
            Y1 = PTop + 40 - s.Height / 2
            grap.DrawString(_currentText, fnt, System.Drawing.Brushes.Silver, X1, Y1)
            X1 = 105 - s.Width / 2
            Y1 = PTop + 90 - s.Height / 2
            grap.DrawString(_currentText, fnt, System.Drawing.Brushes.Silver, X1, Y1)
            X1 = 105 - s.Width / 2
            Y1 = PTop + 140 - s.Height / 2
            grap.DrawString(_currentText, fnt, System.Drawing.Brushes.Silver, X1, Y1)
            X1 = 105 - s.Width / 2
            Y1 = PTop + 190 - s.Height / 2
            grap.DrawString(_currentText, fnt, System.Drawing.Brushes.Silver, X1, Y1)
            X1 = 105 - s.Width / 2
            Y1 = PTop + 240 - s.Height / 2
            grap.DrawString(_currentText, fnt, System.Drawing.Brushes.Silver, X1, Y1)
        End If

        p = 10.5
        fnt.Dispose()
        fnt = New System.Drawing.Font(SharedState.InsatuFont, p, System.Drawing.FontStyle.Regular)
        If Checkページ印刷.Checked Then
            ' For sheet kind 31 with the plan view checked, the number jumps ahead to
            ' _sheetCounts(5)+1 if that is larger. For example, a count of 3 with _pageNumber 2
            ' prints 4, and the counter then becomes 5.
            If _sheetKind = 31 And Check平面図.Checked = True And _sheetCounts(5) + 1 > 0 And _sheetCounts(5) + 1 > _pageNumber Then
                _currentText = Messages.insprint & (_sheetCounts(5) + 1)
                _pageNumber = _sheetCounts(5) + 1
            ElseIf _sheetKind = 32 And Check金物一覧表.Checked = True And Check平面図金物.Checked = True And (_sheetCounts(17) + Kaidate) + 1 > 0 And (_sheetCounts(17) + Kaidate) + 1 > _pageNumber Then
                _currentText = Messages.insprint & ((_sheetCounts(17) + Kaidate) + 1)
                _pageNumber = (_sheetCounts(17) + Kaidate) + 1
            ElseIf _sheetKind = 32 And Check金物一覧表.Checked = False And Check平面図金物.Checked = True And (_sheetCounts(17)) + 1 > 0 And (_sheetCounts(17)) + 1 > _pageNumber Then
                _currentText = Messages.insprint & (_sheetCounts(17) + 1)
                _pageNumber = _sheetCounts(17) + 1
            Else
                ' A cover page, or a start number of 0 or less, prints the raw counter. Otherwise
                ' the counter is shifted so the first page carries the start number: start 10 and
                ' counter 1 print 10.
                If Check表紙.Checked = True Then
                    _currentText = Messages.insprint & _pageNumber
                ElseIf Fix(Val(Text印刷開始番号.Text)) <= 0 Then
                    _currentText = Messages.insprint & _pageNumber
                Else
                    _currentText = Messages.insprint & (_pageNumber + Fix(Val(Text印刷開始番号.Text)) - 1)
                End If
            End If
            ' The counter is advanced after its text is built, so the next call prints the
            ' following number.
            _pageNumber = _pageNumber + 1
            ' Bottom-centre numbering appends insprint2 and centres the text at PLeft+90 (layout
            ' 1) or PLeft+180, with its bottom edge at PTop+275.
            If Check頁印刷中央下.Checked = True Then
                _currentText = _currentText & Messages.insprint2
                s = grap.MeasureString(_currentText, fnt, 1000, sf)
                If _layoutMode = 1 Then
                    X1 = PLeft + 90 - s.Width / 2
                Else
                    X1 = PLeft + 180 - s.Width / 2
                End If
                Y1 = PTop + 275 - s.Height
                grap.DrawString(_currentText, fnt, System.Drawing.Brushes.Black, X1, Y1)
            Else
                ' Otherwise the number is right-aligned to PLeft+175 (layout 1) or PLeft+385, on
                ' the same line as the first header line.
                s = grap.MeasureString(_currentText, fnt, 1000, sf)
                If _layoutMode = 1 Then
                    X1 = PLeft + 175 - s.Width
                Else
                    X1 = PLeft + 385 - s.Width
                End If
                Y1 = PTop - 10
                grap.DrawString(_currentText, fnt, System.Drawing.Brushes.Black, X1, Y1)
            End If
            fnt.Dispose()
            Pen1.Dispose()
            sb.Dispose()
            Exit Sub
        End If
        ' When numbering is off, the same resources are released here.
        fnt.Dispose()
        Pen1.Dispose()
        sb.Dispose()
    End Sub

End Class
End Namespace
