' Draws the fixed header furniture of a printed page onto a GDI+ Graphics measured in millimetres.
' It first works out the left and top margins and stores them in SharedState.PLeft and
' SharedState.PTop. Above the top margin it draws a version line and a title line chosen by
' SharedState.SindanNaiyoChk. It then stamps a large silver word five times down the page and,
' when page printing is ticked, a page number. The number comes from _pageNumber, which advances
' on every call that prints one, so pages must be drawn in order.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    '印刷

    ''' <summary>
    ''' Draws the page's header, the repeated grey title and the optional page number. All positions
    ''' are in millimetres from the page origin.
    ''' </summary>
    Private Sub DrawPreciseWallAmountPage(ByVal gr As System.Drawing.Graphics)

        Dim 文字列フォント As Font
        Dim 文字列ペン As System.Drawing.Pen
        Dim 文字列サイズ As Single
        Dim 文字列ブラシ As System.Drawing.SolidBrush

        文字列ペン = New Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))
        文字列ブラシ = New SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))

        文字列サイズ = 9
        文字列フォント = New Font(SharedState.InsatuFont, 文字列サイズ, FontStyle.Regular)

        Dim GyouSt As Single
        Dim MozTop As Single
        Dim sf As New StringFormat

        ' Switching the page unit to millimetres makes every coordinate and measured size below a
        ' millimetre value.
        gr.PageUnit = GraphicsUnit.Millimeter
        ' A printer offset of up to 5 mm is taken off a 20 mm margin, and larger offsets use a
        ' fixed 15 mm. The two branches meet at 5: an offset of 3 gives 17, while 5 and 8 both
        ' give 15. The top margin follows the same pattern with 15 and 10.
        If _leftOffset <= 5 Then
            SharedState.PLeft = 20 - _leftOffset '左余白
        Else
            SharedState.PLeft = 15 '左余白
        End If
        If _topOffset <= 5 Then
            SharedState.PTop = 15 - _topOffset '上余白
        Else
            SharedState.PTop = 10 '上余白
        End If
        ' The bottom-centre page number option moves the whole page 4 mm to the left, header lines
        ' included.
        If Check頁印刷中央下.Checked = True Then
            SharedState.PLeft = SharedState.PLeft - 4
        End If

        Dim Mozi文字列サイズ As SizeF
        Dim TM As String = ""

        ' Mid from position 5 drops the first four characters of SharedState.VERSION.
        TM = Messages.ikw() & Mid(SharedState.VERSION, 5)
        ' Val gives 0 for an empty or non-numeric prefix, so such a prefix takes the form without
        ' it.
        If Val(_versionPrefix) = 0 Then
            _currentText = Messages.ikx() & TM & SharedState.VERSIONSUB & Messages.iky()
        Else
            _currentText = _versionPrefix & Messages.ikz() & TM & SharedState.VERSIONSUB & Messages.iky()
        End If

        'タイトル

        文字列サイズ = 8

        文字列フォント.Dispose()
        ' The version line's font depends on whether the print font matches one particular name.
        ' The print font is restored straight after for the title line.
        If SharedState.InsatuFont = Messages.ә() Then
            文字列フォント = New Font(Messages.hqg(), 文字列サイズ, FontStyle.Regular)
        Else
            文字列フォント = New Font(Messages.idx(), 文字列サイズ, FontStyle.Regular)
        End If

        GyouSt = SharedState.PLeft
        MozTop = SharedState.PTop - 10
        gr.DrawString(_currentText, 文字列フォント, Brushes.Black, GyouSt, MozTop)

        文字列フォント.Dispose()
        文字列フォント = New Font(SharedState.InsatuFont, 文字列サイズ, FontStyle.Regular)

        ' Only values 0 to 5 build a title. Any other value leaves _currentText holding the
        ' version text, so that text is drawn a second time on the title line.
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

        GyouSt = SharedState.PLeft
        MozTop = SharedState.PTop - 7
        gr.DrawString(_currentText, 文字列フォント, Brushes.Black, GyouSt, MozTop)

        文字列フォント.Dispose()
        ' An exact match with 1.4 centres the watermark on x = 205 mm, and anything else centres
        ' it on 105 mm. Its five copies sit 50 mm apart, from PTop+40 to PTop+240.
        If _layoutMode = 1.4 Then
            文字列サイズ = 72
            文字列フォント = New Font(Messages.ә(), 文字列サイズ, FontStyle.Bold)
            _currentText = Messages.ilh()
            ' The text is measured once, with a 5000 mm layout width so it does not wrap, and the
            ' size is reused for all five copies. Subtracting half the width and half the height
            ' centres each copy on its point.
            Mozi文字列サイズ = gr.MeasureString(_currentText, 文字列フォント, 5000, sf)
            GyouSt = 205 - Mozi文字列サイズ.Width / 2
            MozTop = SharedState.PTop + (40) - (Mozi文字列サイズ.Height / 2)
            gr.DrawString(_currentText, 文字列フォント, Brushes.Silver, GyouSt, MozTop)

            GyouSt = 205 - Mozi文字列サイズ.Width / 2
            MozTop = SharedState.PTop + (90) - (Mozi文字列サイズ.Height / 2)
            gr.DrawString(_currentText, 文字列フォント, Brushes.Silver, GyouSt, MozTop)

            GyouSt = 205 - Mozi文字列サイズ.Width / 2
            MozTop = SharedState.PTop + (140) - (Mozi文字列サイズ.Height / 2)
            gr.DrawString(_currentText, 文字列フォント, Brushes.Silver, GyouSt, MozTop)

            GyouSt = 205 - Mozi文字列サイズ.Width / 2
            MozTop = SharedState.PTop + (190) - (Mozi文字列サイズ.Height / 2)
            gr.DrawString(_currentText, 文字列フォント, Brushes.Silver, GyouSt, MozTop)

            GyouSt = 205 - Mozi文字列サイズ.Width / 2
            MozTop = SharedState.PTop + (240) - (Mozi文字列サイズ.Height / 2)
            gr.DrawString(_currentText, 文字列フォント, Brushes.Silver, GyouSt, MozTop)
        Else
            文字列サイズ = 72
            文字列フォント = New Font(Messages.ә(), 文字列サイズ, FontStyle.Bold)
            _currentText = Messages.ili()
            Mozi文字列サイズ = gr.MeasureString(_currentText, 文字列フォント, 5000, sf)
            GyouSt = 105 - Mozi文字列サイズ.Width / 2
            MozTop = SharedState.PTop + (40) - (Mozi文字列サイズ.Height / 2)
            gr.DrawString(_currentText, 文字列フォント, Brushes.Silver, GyouSt, MozTop)

            GyouSt = 105 - Mozi文字列サイズ.Width / 2
            MozTop = SharedState.PTop + (90) - (Mozi文字列サイズ.Height / 2)
            gr.DrawString(_currentText, 文字列フォント, Brushes.Silver, GyouSt, MozTop)

            GyouSt = 105 - Mozi文字列サイズ.Width / 2
            MozTop = SharedState.PTop + (140) - (Mozi文字列サイズ.Height / 2)
            gr.DrawString(_currentText, 文字列フォント, Brushes.Silver, GyouSt, MozTop)

            GyouSt = 105 - Mozi文字列サイズ.Width / 2
            MozTop = SharedState.PTop + (190) - (Mozi文字列サイズ.Height / 2)
            gr.DrawString(_currentText, 文字列フォント, Brushes.Silver, GyouSt, MozTop)

            GyouSt = 105 - Mozi文字列サイズ.Width / 2
            MozTop = SharedState.PTop + (240) - (Mozi文字列サイズ.Height / 2)
            gr.DrawString(_currentText, 文字列フォント, Brushes.Silver, GyouSt, MozTop)

        End If


        文字列サイズ = 10.5
        文字列フォント.Dispose()

        文字列フォント = New Font(SharedState.InsatuFont, 文字列サイズ, FontStyle.Regular)

        If Checkページ印刷.Checked = True Then

            ' For sheet kinds 31 and 32 the number can jump forward to the sheet count plus one,
            ' but only when that is larger than the current number. For example, _sheetCounts(5) =
            ' 3 with _pageNumber = 2 prints 4, and the number then moves on to 5.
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
                ' A start number of zero or less, or text that is not a number, prints the raw
                ' counter. Otherwise the counter is shifted so the first page shows the start
                ' number: a start of 10 on page 1 prints 10.
                If Fix(Val(Text印刷開始番号.Text)) <= 0 Then
                    _currentText = Messages.inp() & _pageNumber
                Else
                    _currentText = Messages.inp() & (_pageNumber + Fix(Val(Text印刷開始番号.Text))) - 1
                End If
            End If
            ' The counter advances after every printed number, including after a jump above.
            _pageNumber = _pageNumber + 1
            ' The centred number is placed on PLeft+90 when _layoutMode is 1 and on PLeft+180
            ' otherwise. Its bottom edge sits at PTop+275.
            If Check頁印刷中央下.Checked = True Then
                _currentText = _currentText & Messages.inq()
                Mozi文字列サイズ = gr.MeasureString(_currentText, 文字列フォント, 1000, sf)
                If _layoutMode = 1 Then
                    GyouSt = SharedState.PLeft + 90 - (Mozi文字列サイズ.Width / 2)
                Else
                    GyouSt = SharedState.PLeft + 180 - (Mozi文字列サイズ.Width / 2)
                End If
                MozTop = (SharedState.PTop + 275) - Mozi文字列サイズ.Height
                gr.DrawString(_currentText, 文字列フォント, Brushes.Black, GyouSt, MozTop)
            Else
                ' Without centring, the number is right-aligned at PLeft+175 or PLeft+385 and
                ' shares the version line's height, PTop-10.
                Mozi文字列サイズ = gr.MeasureString(_currentText, 文字列フォント, 1000, sf)
                If _layoutMode = 1 Then
                    GyouSt = (SharedState.PLeft + 175) - Mozi文字列サイズ.Width
                Else
                    GyouSt = (SharedState.PLeft + 385) - Mozi文字列サイズ.Width
                End If
                MozTop = SharedState.PTop - 10
                gr.DrawString(_currentText, 文字列フォント, Brushes.Black, GyouSt, MozTop)
            End If
        End If

        文字列フォント.Dispose()
        文字列ペン.Dispose()
        文字列ブラシ.Dispose()
        ' Disposing the StringFormat with the other GDI objects releases them before the next page
        ' is drawn.
        sf.Dispose()
    End Sub
End Class
End Namespace
