' Draws the page header, a large silver watermark and the page number onto one printed page,
' working in millimetres. It first sets the shared left and top margins from the stored offsets,
' then writes two header lines built from version text and a choice on SindanNaiyoChk. Next it
' stamps one large text five times down the page, and finally draws a page number whose value and
' position depend on the sheet kind, the checkboxes and _layoutMode. It reads and advances
' _pageNumber and overwrites _currentText, so successive calls number successive pages.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits Form

    ''' <summary>
    ''' Draws only onto the supplied Graphics and frees the fonts, brush, pen and format it creates.
    ''' </summary>
    Private Sub DrawJointPlanPage(ByVal g As Graphics)
        ' グラフオブジェクトを作成
        Dim printFont As Font
        Dim fontSize As Single
        Dim textBrush As SolidBrush
        Dim linePen As New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))

        textBrush = New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
        fontSize = 9 '文字の大きさ
        printFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)

        Dim posX, posY As Single
        Dim textFormat As New StringFormat()

        'mm単位に設定
        g.PageUnit = GraphicsUnit.Millimeter

        '用紙左の位置決定
        If _leftOffset <= 5 Then
            ' Offsets up to 5 shrink the margin one for one, e.g. _leftOffset 3 gives PLeft 17; at
            ' 5 it reaches 15, the same value used for any larger offset.
            SharedState.PLeft = 20 - _leftOffset
        Else
            SharedState.PLeft = 15
        End If

        '用紙上の位置決定
        If _topOffset <= 5 Then
            ' Same rule for the top: _topOffset 2 gives PTop 13, and anything above 5 gives 10.
            SharedState.PTop = 15 - _topOffset
        Else
            SharedState.PTop = 10
        End If

        ' A centred page number moves the whole layout 4 mm left, because every later X position
        ' is measured from PLeft.
        If Check頁印刷中央下.Checked Then SharedState.PLeft = SharedState.PLeft - 4

        Dim textSize As SizeF

        '出力
        Dim downrightstring As String = ""
        ' Mid from position 5 keeps VERSION from its fifth character onward.
        downrightstring = Messages.ikw() & Mid(SharedState.VERSION, 5)
        ' A prefix whose numeric value is zero, or which is not numeric, selects the form without
        ' _versionPrefix.
        If Val(_versionPrefix) = 0 Then
            _currentText = Messages.ikx() & downrightstring & SharedState.VERSIONSUB & Messages.iky()
        Else
            _currentText = _versionPrefix & Messages.ikz() & downrightstring & SharedState.VERSIONSUB & Messages.iky()
        End If

        '2行目
        fontSize = 8
        ' Each Font is disposed before the variable is reassigned so the previous GDI font is
        ' released.
        printFont.Dispose()
        'TimesNewRoma = Tahoma = Arial
        If SharedState.InsatuFont = Messages.ә() Then
            printFont = New Font(Messages.hqg(), fontSize, FontStyle.Regular)  'フォント、文字サイスs、スタイル
        Else
            printFont = New Font(Messages.idx(), fontSize, FontStyle.Regular)  'フォント、文字サイスs、スタイル
        End If
        posX = SharedState.PLeft  'グラフオブジェクトのX位置
        ' The header sits above the top margin; with PTop 13 the first line lands at y = 3 mm and
        ' the second at 6 mm.
        posY = SharedState.PTop - 10  'グラフオブジェクトのY位置
        g.DrawString(_currentText, printFont, Brushes.Black, posX, posY)

        printFont.Dispose()
        printFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)  'フォント、文字サイスs、スタイル

        ' For SindanNaiyoChk outside 0 to 5 no branch runs, so _currentText still holds the first
        ' header line and that text is drawn again 3 mm lower.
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

        posX = SharedState.PLeft  'グラフオブジェクトのX位置
        posY = SharedState.PTop - 7 'グラフオブジェクトのY位置
        g.DrawString(_currentText, printFont, Brushes.Black, posX, posY)
        '********************* 新 *********************************************************
        '表示する文字列を表すグラフィックオブジェクトを作成

        printFont.Dispose()
        ' Layout 1.4 centres the watermark around x = 205 mm, every other layout around x = 105
        ' mm.
        If _layoutMode = 1.4 Then
            fontSize = 72
            'TimesNewRoma = Tahoma = Arial
            printFont = New Font(Messages.ә(), fontSize, FontStyle.Bold)  'フォント、文字サイス、スタイル
            _currentText = Messages.ilh()
            textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
            ' Centring subtracts half the measured width, e.g. a 60 mm wide text gives posX = 205
            ' − 30 = 175.
            posX = 205 - textSize.Width / 2
            ' The five copies are 50 mm apart, from PTop + 40 to PTop + 240, each centred on its
            ' own height.
            posY = SharedState.PTop + 40 - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Silver, posX, posY)
            posX = 205 - textSize.Width / 2
            posY = SharedState.PTop + 90 - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Silver, posX, posY)
            posX = 205 - textSize.Width / 2
            posY = SharedState.PTop + 140 - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Silver, posX, posY)
            posX = 205 - textSize.Width / 2
            posY = SharedState.PTop + 190 - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Silver, posX, posY)
            posX = 205 - textSize.Width / 2
            posY = SharedState.PTop + 240 - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Silver, posX, posY)
        Else
            fontSize = 72
            'TimesNewRoma = Tahoma = Arial
            printFont = New Font(Messages.ә(), fontSize, FontStyle.Bold)  'フォント、文字サイス、スタイル
            _currentText = Messages.ili()
            textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)
            posX = 105 - textSize.Width / 2
            posY = SharedState.PTop + 40 - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Silver, posX, posY)
            posX = 105 - textSize.Width / 2
            posY = SharedState.PTop + 90 - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Silver, posX, posY)
            posX = 105 - textSize.Width / 2
            posY = SharedState.PTop + 140 - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Silver, posX, posY)
            posX = 105 - textSize.Width / 2
            posY = SharedState.PTop + 190 - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Silver, posX, posY)
            posX = 105 - textSize.Width / 2
            posY = SharedState.PTop + 240 - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Silver, posX, posY)
        End If
        '********************* 新 *********************************************************
        fontSize = 10.5  '文字の大きさ
        printFont.Dispose()
        printFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)

        ' The page number is drawn only when page printing is checked, and only then does
        ' _pageNumber advance.
        If Checkページ印刷.Checked Then
            ' For these sheet kinds the number can only move forward: with _sheetCounts(5) = 4 and
            ' _pageNumber 3 the label shows 5, _pageNumber becomes 5 and is then raised to 6
            ' below.
            If _sheetKind = 31 And Check平面図.Checked And _sheetCounts(5) + 1 > 0 And _sheetCounts(5) + 1 > _pageNumber Then
                _currentText = Messages.inp() & _sheetCounts(5) + 1  'ラベル
                _pageNumber = _sheetCounts(5) + 1
            ElseIf _sheetKind = 32 And Check金物一覧表.Checked And Check平面図金物.Checked And _sheetCounts(17) + SharedState.Kaidate + 1 > 0 And _sheetCounts(17) + SharedState.Kaidate + 1 > _pageNumber Then
                _currentText = Messages.inp() & _sheetCounts(17) + SharedState.Kaidate + 1  'ラベル
                _pageNumber = _sheetCounts(17) + SharedState.Kaidate + 1
            ElseIf _sheetKind = 32 And Check金物一覧表.Checked = False And Check平面図金物.Checked And _sheetCounts(17) + 1 > 0 And _sheetCounts(17) + 1 > _pageNumber Then
                _currentText = Messages.inp() & _sheetCounts(17) + 1  'ラベル
                _pageNumber = _sheetCounts(17) + 1
            Else
                If Check表紙.Checked Then
                    _currentText = Messages.inp() & _pageNumber
                Else
                    ' A start number of 0 or less is ignored; otherwise it shifts the label, e.g.
                    ' start 10 with _pageNumber 1 shows 10 while _pageNumber itself stays
                    ' unshifted.
                    If Fix(Val(Text印刷開始番号.Text)) <= 0 Then
                        _currentText = Messages.inp() & _pageNumber
                    Else
                        _currentText = Messages.inp() & _pageNumber + Fix(Val(Text印刷開始番号.Text)) - 1
                    End If
                End If

            End If
            ' Incremented after every branch so the next call prints the following number.
            _pageNumber = _pageNumber + 1

            '頁数をページの中央下に表示する場合
            If Check頁印刷中央下.Checked Then
                _currentText = _currentText & Messages.inq()

                '表示する文字列を表すグラフィックオブジェクトを作成
                textSize = g.MeasureString(_currentText, printFont, 1000, textFormat)
                ' The number is centred at PLeft + 90 for layout 1, otherwise PLeft + 180; with
                ' PLeft 11 and a 20 mm wide label, layout 1 gives x = 91.
                If _layoutMode = 1 Then
                    posX = SharedState.PLeft + 90 - textSize.Width / 2
                Else
                    posX = SharedState.PLeft + 180 - textSize.Width / 2
                End If
                ' Subtracting the full height puts the text's bottom edge at PTop + 275.
                posY = SharedState.PTop + 275 - textSize.Height
                g.DrawString(_currentText, printFont, Brushes.Black, posX, posY)

            Else
                '表示する文字列を表すグラフィックオブジェクトを作成
                textSize = g.MeasureString(_currentText, printFont, 1000, textFormat)
                If _layoutMode = 1 Then
                    ' Otherwise the number is right-aligned at PLeft + 175 or PLeft + 385, on the
                    ' same baseline as the first header line.
                    posX = SharedState.PLeft + 175 - textSize.Width
                Else
                    posX = SharedState.PLeft + 385 - textSize.Width
                End If
                posY = SharedState.PTop - 10
                g.DrawString(_currentText, printFont, Brushes.Black, posX, posY)
            End If
        End If

        ' Releases the drawing objects created in this call; the Graphics belongs to the caller
        ' and is left open.
        printFont.Dispose()
        textFormat.Dispose()
        textBrush.Dispose()
        linePen.Dispose()
    End Sub

End Class
End Namespace
