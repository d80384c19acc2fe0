' Draws the header, a tiled watermark and an optional page number for one printed page, working in
' millimetres. It first sets the shared print origin SharedState.PLeft/PTop from the form's
' offsets, then places every later element relative to that origin. The page number uses the form
' field _pageNumber, which each call reads and advances, so successive calls number pages in
' sequence. Fonts are recreated and disposed between sections, so each font serves only one block
' of drawing.
Imports System.Math
Imports System.Drawing
Imports System.Drawing.Printing
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    Private Sub DrawFoundationPlanPage(ByVal g As Graphics)
        Dim myPen As New Drawing.Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim mySolidBrush As SolidBrush = New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim ページ内容フォント As Font
        Dim 日本語フォントの大きさ As Single = 9
        ページ内容フォント = New Font(SharedState.InsatuFont, 日本語フォントの大きさ, FontStyle.Regular)
        Dim 文字列x As Single
        Dim 文字列y As Single
        Dim sf As New StringFormat
        '次の行は追加
        g.PageUnit = GraphicsUnit.Millimeter
        '印刷スタート位置　左
        If _leftOffset <= 5 Then
            ' Offsets up to 5 are subtracted from a 20 mm margin, so a _leftOffset of 3 gives
            ' PLeft 17. Any larger offset falls back to a fixed 15 mm.
            SharedState.PLeft = 20 - _leftOffset
        Else

            SharedState.PLeft = 15
        End If
        '印刷スタート位置　上
        If _topOffset <= 5 Then
            ' Works the same way from a 15 mm base: a _topOffset of 2 gives PTop 13, and larger
            ' offsets give a fixed 10 mm.
            SharedState.PTop = 15 - _topOffset
        Else
            SharedState.PTop = 10
        End If

        ' Moves the whole page 4 mm left when the number goes at the bottom centre. The footer
        ' position further down is measured from this adjusted PLeft.
        If Check頁印刷中央下.Checked = True Then
            SharedState.PLeft = SharedState.PLeft - 4
        End If

        'ページ内容　上
        Dim 文字 As String
        Dim textSize As SizeF
        文字 = ""
        文字 = Messages.氏名の取得() + Mid(SharedState.VERSION, 5)

        ' Val gives 0 for a prefix that does not read as a nonzero number, and then the header
        ' uses a different leading message. Otherwise the prefix itself starts the line.
        If Val(_versionPrefix) = 0 Then
            _currentText = Messages.建築主の住所カナ() + 文字 + SharedState.VERSIONSUB + Messages.現在のページ情報のa4縦ページ文字列()
        Else
            _currentText = _versionPrefix & Messages.行政の住所() & 文字 & SharedState.VERSIONSUB & Messages.現在のページ情報のa4縦ページ文字列()
        End If
        日本語フォントの大きさ = 8
        ページ内容フォント.Dispose()
        ' The 8 pt header font depends on whether the chosen print font is the standard Japanese
        ' font.
        If SharedState.InsatuFont = Messages.日本フォント標準() Then
            ページ内容フォント = New Font(Messages.カナフォント名称取得_P1(), 日本語フォントの大きさ, FontStyle.Regular)
        Else
            ページ内容フォント = New Font(Messages.住所データフォント名称取得_代理人_P1(), 日本語フォントの大きさ, FontStyle.Regular)
        End If

        文字列x = SharedState.PLeft
        文字列y = SharedState.PTop - 10
        ' The first header line sits 10 mm above the print origin, in the top margin.
        g.DrawString(_currentText, ページ内容フォント, Brushes.Black, 文字列x, 文字列y)

        ページ内容フォント.Dispose()
        ページ内容フォント = New Font(SharedState.InsatuFont, 日本語フォントの大きさ, FontStyle.Regular)

        ' SindanNaiyoChk picks one of six title suffixes (0 to 5). Any other value leaves
        ' _currentText holding the first header line, which is then drawn again 3 mm lower.
        If SharedState.SindanNaiyoChk = 0 Then

            _currentText = Messages.検査表_フルネーム1() & SharedState.EhimeSyosiki(3) & Messages.検査表_診断名称0()
        ElseIf SharedState.SindanNaiyoChk = 1 Then
            _currentText = Messages.検査表_フルネーム1() & SharedState.EhimeSyosiki(3) & Messages.検査表_診断名称1()

        ElseIf SharedState.SindanNaiyoChk = 2 Then
            _currentText = Messages.検査表_フルネーム1() & SharedState.EhimeSyosiki(3) & Messages.検査表_診断名称2()
        ElseIf SharedState.SindanNaiyoChk = 3 Then
            _currentText = Messages.検査表_フルネーム1() & SharedState.EhimeSyosiki(3) & Messages.検査表_診断名称3()
        ElseIf SharedState.SindanNaiyoChk = 4 Then
            _currentText = Messages.検査表_フルネーム1() & SharedState.EhimeSyosiki(3) & Messages.検査表_診断名称4()
        ElseIf SharedState.SindanNaiyoChk = 5 Then
            _currentText = Messages.検査表_フルネーム1() & SharedState.EhimeSyosiki(3) & Messages.検査表_診断名称5()

        End If


        文字列x = SharedState.PLeft
        文字列y = SharedState.PTop - 7


        g.DrawString(_currentText, ページ内容フォント, Brushes.Black, 文字列x, 文字列y)


        ページ内容フォント.Dispose()
        ' This is an exact floating-point comparison, so only the value 1.4 selects the wide
        ' layout, which centres the watermark at x = 205 mm instead of 105 mm.
        If _layoutMode = 1.4 Then
            日本語フォントの大きさ = 72
            ページ内容フォント = New Font(Messages.日本フォント標準(), 日本語フォントの大きさ, FontStyle.Bold)
            _currentText = Messages.検査表_見本システム用1()

            ' The 5000 width keeps the 72 pt text on one line. Because PageUnit is millimetres,
            ' the measured size is also in millimetres, which lets the centring arithmetic
            ' subtract half of it directly.
            textSize = g.MeasureString(_currentText, ページ内容フォント, 5000, sf)
            文字列x = 205 - textSize.Width / 2
            文字列y = SharedState.PTop + 40 - textSize.Height / 2
            ' Five silver copies are centred vertically at PTop + 40, 90, 140, 190 and 240. With
            ' PTop 10, the first copy is centred at y = 50 mm.
            g.DrawString(_currentText, ページ内容フォント, Brushes.Silver, 文字列x, 文字列y)

            文字列x = 205 - textSize.Width / 2
            文字列y = SharedState.PTop + 90 - textSize.Height / 2
            g.DrawString(_currentText, ページ内容フォント, Brushes.Silver, 文字列x, 文字列y)

            文字列x = 205 - textSize.Width / 2
            文字列y = SharedState.PTop + 140 - textSize.Height / 2
            g.DrawString(_currentText, ページ内容フォント, Brushes.Silver, 文字列x, 文字列y)

            文字列x = 205 - textSize.Width / 2
            文字列y = SharedState.PTop + 190 - textSize.Height / 2
            g.DrawString(_currentText, ページ内容フォント, Brushes.Silver, 文字列x, 文字列y)

            文字列x = 205 - textSize.Width / 2
            文字列y = SharedState.PTop + 240 - textSize.Height / 2
            g.DrawString(_currentText, ページ内容フォント, Brushes.Silver, 文字列x, 文字列y)



        Else
            日本語フォントの大きさ = 72
            ページ内容フォント = New Font(Messages.日本フォント標準(), 日本語フォントの大きさ, FontStyle.Bold)
            _currentText = Messages.検査表_見本システム用()

            textSize = g.MeasureString(_currentText, ページ内容フォント, 5000, sf)

            文字列x = 105 - textSize.Width / 2
            文字列y = SharedState.PTop + 40 - textSize.Height / 2
            g.DrawString(_currentText, ページ内容フォント, Brushes.Silver, 文字列x, 文字列y)

            文字列x = 105 - textSize.Width / 2
            文字列y = SharedState.PTop + 90 - textSize.Height / 2
            g.DrawString(_currentText, ページ内容フォント, Brushes.Silver, 文字列x, 文字列y)

            文字列x = 105 - textSize.Width / 2
            文字列y = SharedState.PTop + 140 - textSize.Height / 2
            g.DrawString(_currentText, ページ内容フォント, Brushes.Silver, 文字列x, 文字列y)

            文字列x = 105 - textSize.Width / 2
            文字列y = SharedState.PTop + 190 - textSize.Height / 2
            g.DrawString(_currentText, ページ内容フォント, Brushes.Silver, 文字列x, 文字列y)

            文字列x = 105 - textSize.Width / 2
            文字列y = SharedState.PTop + 240 - textSize.Height / 2
            g.DrawString(_currentText, ページ内容フォント, Brushes.Silver, 文字列x, 文字列y)


        End If


        日本語フォントの大きさ = 10.5
        ページ内容フォント.Dispose()
        ページ内容フォント = New Font(SharedState.InsatuFont, 日本語フォントの大きさ, FontStyle.Regular)

        If (Me.Checkページ印刷.Checked = True) Then

            ' For sheet kind 31, the number jumps ahead to _sheetCounts(5)+1 only if that is
            ' larger than the current _pageNumber. For example, a count of 3 with _pageNumber 2
            ' prints 4. _pageNumber is then set to 4 and becomes 5 after the increment below.
            If _sheetKind = 31 And Check平面図.Checked = True And _sheetCounts(5) + 1 > 0 And _sheetCounts(5) + 1 > _pageNumber Then


                _currentText = Messages.連番図面番号() & (_sheetCounts(5) + 1)
                _pageNumber = _sheetCounts(5) + 1

            ElseIf _sheetKind = 32 And Check金物一覧表.Checked = True And Check平面図金物.Checked = True And _sheetCounts(17) + SharedState.Kaidate + 1 > 0 And _sheetCounts(17) + SharedState.Kaidate + 1 > _pageNumber Then

                ' When the hardware list is also printed, SharedState.Kaidate is added to the jump
                ' target, on top of the sheet count.
                _currentText = Messages.連番図面番号() & (_sheetCounts(17) + SharedState.Kaidate + 1)
                _pageNumber = _sheetCounts(17) + SharedState.Kaidate + 1

            ElseIf _sheetKind = 32 And Check金物一覧表.Checked = False And Check平面図金物.Checked = True And _sheetCounts(17) + 1 > 0 And _sheetCounts(17) + 1 > _pageNumber Then

                _currentText = Messages.連番図面番号() & (_sheetCounts(17) + 1)
                _pageNumber = _sheetCounts(17) + 1

            Else


                If Check表紙.Checked = True Then
                    _currentText = Messages.連番図面番号() & _pageNumber
                Else
                    ' The start number shifts the printed value only, not _pageNumber. For
                    ' example, page 3 with a start of 10 prints 12. Fix truncates the input, and
                    ' values of 0 or less are ignored. A checked cover skips the offset entirely.
                    If Fix(Val(Text印刷開始番号.Text)) <= 0 Then
                        _currentText = Messages.連番図面番号() & _pageNumber
                    Else
                        _currentText = Messages.連番図面番号() & _pageNumber + Fix(Val(Text印刷開始番号.Text)) - 1
                    End If
                End If

            End If
            ' The increment happens after the number is built, including after a jump above, so
            ' the next page prints the following number.
            _pageNumber = _pageNumber + 1

            If Check頁印刷中央下.Checked = True Then

                _currentText = _currentText + Messages.頁とに()
                textSize = g.MeasureString(_currentText, ページ内容フォント, 1000, sf)
                ' For a bottom-centre number, the text is centred on PLeft+90 in layout 1 and
                ' PLeft+180 otherwise. Its bottom edge sits at PTop+275.
                If _layoutMode = 1 Then
                    文字列x = SharedState.PLeft + 90 - textSize.Width / 2
                Else
                    文字列x = SharedState.PLeft + 180 - textSize.Width / 2
                End If

                文字列y = SharedState.PTop + 275 - textSize.Height
            Else
                '頁付け　上
                textSize = g.MeasureString(_currentText, ページ内容フォント, 1000, sf)
                ' The top-right alternative right-aligns the text at PLeft+175 or PLeft+385, on
                ' the same baseline as the first header line.
                If _layoutMode = 1 Then
                    文字列x = SharedState.PLeft + 175 - textSize.Width
                Else
                    文字列x = SharedState.PLeft + 385 - textSize.Width
                End If

                文字列y = SharedState.PTop - 10
            End If
            g.DrawString(_currentText, ページ内容フォント, Brushes.Black, 文字列x, 文字列y)

        End If

        ページ内容フォント.Dispose()
        myPen.Dispose()
        mySolidBrush.Dispose()
        sf.Dispose()
    End Sub


End Class
End Namespace
