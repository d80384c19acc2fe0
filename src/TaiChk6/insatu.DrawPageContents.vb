' Draws the fixed parts of one printed page in millimetre units: a version label and a second
' label in the top margin, five large silver strings down the page, and optionally a page number.
' It first sets the shared left and top margins from the printer offsets, and every later position
' is measured from those margins. The page counter _pageNumber is read and advanced here, so one
' call per printed page keeps the numbering in step. For some sheet kinds the counter jumps
' forward to a precomputed sheet count.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    '印刷の開始縦横位置

'１ページに印刷
Private Sub DrawPageContents(ByVal graphics As Drawing.Graphics)
    Dim font As Drawing.Font
    Dim fontSize As Single
    Dim brush As Drawing.SolidBrush
    Dim pen As New System.Drawing.Pen(Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))
    brush = New Drawing.SolidBrush(Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))
    Dim x As Single                    '印刷位置
    Dim y As Single
    Dim format As New Drawing.StringFormat
    Dim size As SizeF
    Dim versionText As String
    fontSize = 9
    font = New Drawing.Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
    ' With millimetre units, every coordinate and measured size below is in millimetres.
    graphics.PageUnit = GraphicsUnit.Millimeter
    ' The margin shrinks as the printer offset grows, so the printed position stays fixed on
    ' paper. An offset of 3 gives left 17 and top 12. At an offset of 5 both formulas meet the
    ' fixed values 15 and 10, which are used for any larger offset.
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
    ' Bottom-centred numbering moves the left margin 4 mm, and this shifts every x position drawn
    ' later, not only the page number.
    If Check頁印刷中央下.Checked = True Then
        SharedState.PLeft = SharedState.PLeft - 4
    End If
    versionText = ""
    ' Mid from position 5 keeps the version string from its fifth character onward.
    versionText = Messages.ikw & Mid(SharedState.VERSION, 5)
    ' A prefix whose numeric value is 0, including text that does not start with a number, gives
    ' the label without the prefix part.
    If Val(_versionPrefix) = 0 Then
        _currentText = Messages.ikx & versionText & SharedState.VERSIONSUB & Messages.iky 'ラベルにバージョン印刷
    Else
        _currentText = _versionPrefix & Messages.ikz & versionText & SharedState.VERSIONSUB & Messages.iky 'ラベルにバージョン印刷
    End If
    fontSize = 8
    font.Dispose()
    ' The label font depends on the current print font. The label is drawn 10 mm above the top
    ' margin, inside the space the margin leaves.
    If SharedState.InsatuFont = Messages.ә Then
        font = New Drawing.Font(Messages.hqg, fontSize, FontStyle.Regular)
    Else
        font = New Drawing.Font(Messages.idx, fontSize, FontStyle.Regular)
    End If
    x = SharedState.PLeft
    y = SharedState.PTop - 10
    graphics.DrawString(_currentText, font, Drawing.Brushes.Black, x, y)
    font.Dispose()
    font = New Drawing.Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
    ' Values 0 to 5 pick the suffix. Any other value leaves _currentText holding the version
    ' label, which is then drawn again 3 mm lower.
    If SharedState.SindanNaiyoChk = 0 Then ''デフォルト対応
        _currentText = Messages.ila & SharedState.EhimeSyosiki(3) & Messages.ilb
    ElseIf SharedState.SindanNaiyoChk = 1 Then
        _currentText = Messages.ila & SharedState.EhimeSyosiki(3) & Messages.ilc
    ElseIf SharedState.SindanNaiyoChk = 2 Then
        _currentText = Messages.ila & SharedState.EhimeSyosiki(3) & Messages.ild
    ElseIf SharedState.SindanNaiyoChk = 3 Then
        _currentText = Messages.ila & SharedState.EhimeSyosiki(3) & Messages.ile
    ElseIf SharedState.SindanNaiyoChk = 4 Then
        _currentText = Messages.ila & SharedState.EhimeSyosiki(3) & Messages.ilf
    ElseIf SharedState.SindanNaiyoChk = 5 Then
        _currentText = Messages.ila & SharedState.EhimeSyosiki(3) & Messages.ilg
    End If
    x = SharedState.PLeft
    y = SharedState.PTop - 7
    graphics.DrawString(_currentText, font, Drawing.Brushes.Black, x, y)

    ' Both branches draw five copies 50 mm apart, from PTop+40 to PTop+240. Each copy is centred
    ' on its point by subtracting half the measured size. In the 1.4 layout the centre is 205 mm,
    ' otherwise 105 mm. For a string 60 mm wide in the other layout, x = 105 − 30 = 75.
    If _layoutMode = 1.4 Then
        fontSize = 72
        font.Dispose()
        font = New Drawing.Font(Messages.ә, fontSize, FontStyle.Bold)
        _currentText = Messages.ilh
        size = graphics.MeasureString(_currentText, font, 5000, format)
        x = 205 - size.Width / 2
        y = SharedState.PTop + 40 - size.Height / 2
        graphics.DrawString(_currentText, font, Drawing.Brushes.Silver, x, y)
        x = 205 - size.Width / 2
        y = SharedState.PTop + 90 - size.Height / 2
        graphics.DrawString(_currentText, font, Drawing.Brushes.Silver, x, y)
        x = 205 - size.Width / 2
        y = SharedState.PTop + 140 - size.Height / 2
        graphics.DrawString(_currentText, font, Drawing.Brushes.Silver, x, y)
        x = 205 - size.Width / 2
        y = SharedState.PTop + 190 - size.Height / 2
        graphics.DrawString(_currentText, font, Drawing.Brushes.Silver, x, y)
        x = 205 - size.Width / 2
        y = SharedState.PTop + 240 - size.Height / 2
        graphics.DrawString(_currentText, font, Drawing.Brushes.Silver, x, y)
    Else
        fontSize = 72
        font.Dispose()
        font = New Drawing.Font(Messages.ә, fontSize, FontStyle.Bold)
        _currentText = Messages.ili
        size = graphics.MeasureString(_currentText, font, 5000, format)
        x = 105 - size.Width / 2
        y = SharedState.PTop + 40 - size.Height / 2
        graphics.DrawString(_currentText, font, Drawing.Brushes.Silver, x, y)
        x = 105 - size.Width / 2
        y = SharedState.PTop + 90 - size.Height / 2
        graphics.DrawString(_currentText, font, Drawing.Brushes.Silver, x, y)
        x = 105 - size.Width / 2
        y = SharedState.PTop + 140 - size.Height / 2
        graphics.DrawString(_currentText, font, Drawing.Brushes.Silver, x, y)
        x = 105 - size.Width / 2
        y = SharedState.PTop + 190 - size.Height / 2
        graphics.DrawString(_currentText, font, Drawing.Brushes.Silver, x, y)
        x = 105 - size.Width / 2
        y = SharedState.PTop + 240 - size.Height / 2
        graphics.DrawString(_currentText, font, Drawing.Brushes.Silver, x, y)
    End If

    fontSize = 10.5
    font.Dispose()
    font = New Drawing.Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
    If Checkページ印刷.Checked = True Then
        'ラベル印刷最終ページ考慮・総括票
        If _sheetKind = 31 And Check平面図.Checked = True And _sheetCounts(5) + 1 > 0 And _sheetCounts(5) + 1 > _pageNumber Then
            _currentText = Messages.inp & _sheetCounts(5) + 1
            _pageNumber = _sheetCounts(5) + 1
            '金物一覧表と平面図金物が印刷される場合
        ElseIf _sheetKind = 32 And Check金物一覧表.Checked = True And Check平面図金物.Checked = True And _sheetCounts(17) + SharedState.Kaidate + 1 > 0 And _sheetCounts(17) + SharedState.Kaidate + 1 > _pageNumber Then
            _currentText = Messages.inp & (_sheetCounts(17) + SharedState.Kaidate) + 1
            _pageNumber = (_sheetCounts(17) + SharedState.Kaidate) + 1
            '金物一覧表はないが、平面図金物がある場合
        ElseIf _sheetKind = 32 And Check金物一覧表.Checked = False And Check平面図金物.Checked = True And _sheetCounts(17) + 1 > 0 And _sheetCounts(17) + 1 > _pageNumber Then
            _currentText = Messages.inp & _sheetCounts(17) + 1
            _pageNumber = _sheetCounts(17) + 1
        Else
            ' A start number of 1 or more offsets the printed number. With start 10 and counter 1,
            ' the page shows 10. A cover page always prints the raw counter.
            If Check表紙.Checked = True Then
                _currentText = Messages.inp & _pageNumber
            ElseIf Fix(Val(Text印刷開始番号.Text)) <= 0 Then
                _currentText = Messages.inp + CStr(_pageNumber)
            Else
                _currentText = Messages.inp + CStr(_pageNumber + Fix(Val(Text印刷開始番号.Text)) - 1)
            End If
        End If
        ' The counter advances after the text is built, so the next call prints the next number.
        _pageNumber = _pageNumber + 1
        If Check頁印刷中央下.Checked = True Then
            _currentText = _currentText & Messages.inq
            size = graphics.MeasureString(_currentText, font, 1000, format)
            ' The text is centred horizontally and its bottom sits at PTop+275 mm.
            If _layoutMode = 1 Then ''A4指定の時
                x = SharedState.PLeft + 90 - size.Width / 2
            Else
                x = SharedState.PLeft + 180 - size.Width / 2
            End If
            y = SharedState.PTop + 275 - size.Height
            graphics.DrawString(_currentText, font, Drawing.Brushes.Black, x, y)
        Else
            size = graphics.MeasureString(_currentText, font, 1000, format)
            ' The text is right-aligned, so its right edge sits at PLeft+175 in layout 1 and at
            ' PLeft+385 otherwise.
            If _layoutMode = 1 Then
                x = SharedState.PLeft + 175 - size.Width
            Else
                x = SharedState.PLeft + 385 - size.Width
            End If
            y = SharedState.PTop - 10
            graphics.DrawString(_currentText, font, Drawing.Brushes.Black, x, y)
        End If
    End If
    ' Each GDI object created in this method is released before returning. The font variable holds
    ' only the last font, because the earlier ones were disposed as they were replaced.
    font.Dispose()
    pen.Dispose()
    brush.Dispose()
    format.Dispose()
End Sub
End Class
End Namespace
