' Draws the fixed furniture of one printed page onto the given Graphics in millimetres: a version
' header line and a second title line above the frame, a column of five large silver watermark
' strings, and, when enabled, a page number. The frame origin is worked out from the printer
' offsets and written to SharedState.PLeft and PTop, where other code can read it. The page number
' both reads and advances _pageNumber, so the method has to run once per page, in print order.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    '印刷する文字列を格納

    'ヘッダー・透かし・ページ番号印刷
    Private Sub DrawGeneralRequiredStrengthPage(ByVal g As Graphics)

        '文字列の描画に使用する変数
        Dim font As Font
        Dim fontSize As Single
        Dim blackBrush As SolidBrush = _
            New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0))) '黒
        Dim blackPen As Pen = _
            New Pen(ColorTranslator.FromOle(RGB(0, 0, 0))) '黒
        Dim x As Single    '描画する文字列のX座標
        Dim y As Single    '描画する文字列のY座標
        Dim format As New StringFormat()    '書式パラメータ
        Dim textSize As SizeF     '描画する文字列のサイズ
        Dim versionText As String = ""

        'フォントの作成
        fontSize = 9
        font = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)

        g.PageUnit = GraphicsUnit.Millimeter


        '枠の開始座標
        If _leftOffset <= 5 Then
            SharedState.PLeft = 20 - _leftOffset
        Else
            SharedState.PLeft = 15
        End If
        If _topOffset <= 5 Then
            SharedState.PTop = 15 - _topOffset
        Else
            SharedState.PTop = 10
        End If
        ' A centred bottom page number shifts the whole frame 4 mm left, so the header lines move
        ' too.
        If Check頁印刷中央下.Checked = True Then
            SharedState.PLeft = SharedState.PLeft - 4
        End If

        ' Mid from position 5 keeps the version text from its fifth character onward.
        versionText = Messages.ikw() + Mid(SharedState.VERSION, 5)

        ' Val gives 0 for empty or non-numeric prefixes as well as "0", and all of these take the
        ' default wording.
        If Val(_versionPrefix) = 0 Then
            _currentText = Messages.ikx() + versionText + SharedState.VERSIONSUB + Messages.iky()
        Else
            _currentText = _versionPrefix & Messages.ikz() & versionText & SharedState.VERSIONSUB & Messages.iky()
        End If

        fontSize = 8
        font.Dispose()

        ' The header font depends on which print font is selected, but its size is always 8.
        If SharedState.InsatuFont = Messages.ә() Then
            font = New Font(Messages.hqg(), fontSize, FontStyle.Regular)
        Else
            font = New Font(Messages.idx(), fontSize, FontStyle.Regular)
        End If


        x = SharedState.PLeft
        y = SharedState.PTop - 10

        g.DrawString(_currentText, font, Brushes.Black, x, y)

        'フォントの作成
        font.Dispose()
        font = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)

        ' Only values 0 to 5 build a new title. Any other value leaves the header text in
        ' _currentText, and that text is drawn again on the title line.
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

        x = SharedState.PLeft
        y = SharedState.PTop - 7

        g.DrawString(_currentText, font, Brushes.Black, x, y)


        ' Layout 1.4 centres the watermark on x = 205 mm and every other value centres it on x =
        ' 105 mm. In both branches five copies run down the page in 50 mm steps, from PTop + 40 to
        ' PTop + 240.
        If _layoutMode = 1.4 Then

            'フォントの作成
            fontSize = 72
            font.Dispose()
            font = New Font(Messages.ә(), fontSize, FontStyle.Bold)

            _currentText = Messages.ilh()
            ' A 5000 mm layout width keeps the 72-point text on one line, so half its measured
            ' width and height centre each copy on its point.
            textSize = g.MeasureString(_currentText, font, 5000, format)

            x = 205 - textSize.Width / 2
            y = SharedState.PTop + 40 - textSize.Height / 2
            g.DrawString(_currentText, font, Brushes.Silver, x, y)

            x = 205 - textSize.Width / 2
            y = SharedState.PTop + 90 - textSize.Height / 2
            g.DrawString(_currentText, font, Brushes.Silver, x, y)

            x = 205 - textSize.Width / 2
            y = SharedState.PTop + 140 - textSize.Height / 2
            g.DrawString(_currentText, font, Brushes.Silver, x, y)

            x = 205 - textSize.Width / 2
            y = SharedState.PTop + 190 - textSize.Height / 2
            g.DrawString(_currentText, font, Brushes.Silver, x, y)

            x = 205 - textSize.Width / 2
            y = SharedState.PTop + 240 - textSize.Height / 2
            g.DrawString(_currentText, font, Brushes.Silver, x, y)

        Else

            'フォントの作成
            fontSize = 72
            font.Dispose()
            font = New Font(Messages.ә(), fontSize, FontStyle.Bold)

            _currentText = Messages.ili()
            textSize = g.MeasureString(_currentText, font, 5000, format)


            '横位置
            x = 105 - textSize.Width / 2
            y = SharedState.PTop + 40 - textSize.Height / 2
            g.DrawString(_currentText, font, Brushes.Silver, x, y)

            x = 105 - textSize.Width / 2
            y = SharedState.PTop + 90 - textSize.Height / 2
            g.DrawString(_currentText, font, Brushes.Silver, x, y)

            x = 105 - textSize.Width / 2
            y = SharedState.PTop + 140 - textSize.Height / 2
            g.DrawString(_currentText, font, Brushes.Silver, x, y)

            x = 105 - textSize.Width / 2
            y = SharedState.PTop + 190 - textSize.Height / 2
            g.DrawString(_currentText, font, Brushes.Silver, x, y)

            x = 105 - textSize.Width / 2
            y = SharedState.PTop + 240 - textSize.Height / 2
            g.DrawString(_currentText, font, Brushes.Silver, x, y)
        End If

        '印刷文字列を生成
        fontSize = 10.5
        font.Dispose()
        font = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)

        ' For these sheets the number jumps forward to a count-based page when that is larger.
        ' With _sheetCounts(5) = 4 and _pageNumber = 2, the page prints 5, the counter is set to 5
        ' and then it rises to 6. Otherwise a start number is added: start 10 with _pageNumber 1
        ' prints 10.
        If Checkページ印刷.Checked = True Then
            If _sheetKind = 31 And Check平面図.Checked = True And _sheetCounts(5) + 1 > 0 And _sheetCounts(5) + 1 > _pageNumber Then
                _currentText = Messages.inp() & _sheetCounts(5) + 1
                _pageNumber = _sheetCounts(5) + 1
            ElseIf _sheetKind = 32 And Check金物一覧表.Checked = True And Check平面図金物.Checked = True And _sheetCounts(17) + SharedState.Kaidate + 1 > 0 And _sheetCounts(17) + SharedState.Kaidate + 1 > _pageNumber Then
                _currentText = Messages.inp() & _sheetCounts(17) + SharedState.Kaidate + 1
                _pageNumber = _sheetCounts(17) + SharedState.Kaidate + 1
            ElseIf _sheetKind = 32 And Check金物一覧表.Checked = False And Check平面図金物.Checked = True And _sheetCounts(17) + 1 > 0 And _sheetCounts(17) + 1 > _pageNumber Then
                _currentText = Messages.inp() & _sheetCounts(17) + 1
                _pageNumber = _sheetCounts(17) + 1
            ElseIf Check表紙.Checked = True Then
                _currentText = Messages.inp() & _pageNumber
            Else
                If Fix(Val(Text印刷開始番号.Text)) <= 0 Then
                    _currentText = Messages.inp() & _pageNumber
                Else
                    _currentText = Messages.inp() & _pageNumber + Fix(Val(Text印刷開始番号.Text)) - 1
                End If
            End If

            ' The counter advances after every numbered page, including pages whose number was
            ' forced.
            _pageNumber = _pageNumber + 1

            ' A centred number has " " text appended, is centred at PLeft + 90 (layout 1) or +
            ' 180, and has its bottom edge at PTop + 275. Otherwise the number is right-aligned at
            ' PLeft + 175 or + 385, level with the header.
            If Check頁印刷中央下.Checked = True Then
                _currentText = _currentText & Messages.inq()
                textSize = g.MeasureString(_currentText, font, 1000, format)
                If _layoutMode = 1 Then
                    x = SharedState.PLeft + 90 - textSize.Width / 2
                Else
                    x = SharedState.PLeft + 180 - textSize.Width / 2
                End If
                y = SharedState.PTop + 275 - textSize.Height
                g.DrawString(_currentText, font, Brushes.Black, x, y)
            Else
                textSize = g.MeasureString(_currentText, font, 1000, format)
                If _layoutMode = 1 Then
                    x = SharedState.PLeft + 175 - textSize.Width
                Else
                    x = SharedState.PLeft + 385 - textSize.Width
                End If
                y = SharedState.PTop - 10
                g.DrawString(_currentText, font, Brushes.Black, x, y)
            End If
        End If

        ' The last font created is released here; each earlier font was disposed before it was
        ' replaced.
        font.Dispose()
        blackBrush.Dispose()
        blackPen.Dispose()
        format.Dispose()
    End Sub
End Class
End Namespace
