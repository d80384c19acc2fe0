' Draws the printed page's header, a repeated watermark and an optional page number onto a
' Graphics surface in millimetre units. It first writes the left and top margins into
' SharedState.PLeft and SharedState.PTop, and every later position is measured from them.
' _currentText is reused as a scratch buffer for each string. _pageNumber is read and then
' advanced on every call, so successive calls number pages in the order they are drawn.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    Private Sub DrawFloorAreaPage(ByVal g As Graphics)
        '印刷内容
        Dim printFont As Font
        Dim fontSize As Single
        Dim blackBrush As SolidBrush

        Dim framePen As New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))   '枠線の色指定

        blackBrush = New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
        fontSize = 9
        printFont = New Drawing.Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)

        Dim posX As Single
        Dim posY As Single

        Dim textFormat As New StringFormat
        g.PageUnit = GraphicsUnit.Millimeter
        ' An offset of 5 or less, including negative values, is subtracted from a base margin, and
        ' a larger offset uses a fixed margin. For example, _leftOffset 3 gives PLeft 17,
        ' _leftOffset -2 gives 22 and _leftOffset 8 gives 15.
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
        ' The 4 mm shift applies to everything drawn afterwards, the title line included, not only
        ' the centred page number.
        If Check頁印刷中央下.Checked Then
            SharedState.PLeft = SharedState.PLeft - 4
        End If
        Dim textSize As SizeF

        '上段
        Dim versionText As String = ""

        ' Mid from position 5 drops the first four characters of the version string, and yields an
        ' empty string when the version is shorter than five characters.
        versionText = Messages.VersionLabel & Mid(SharedState.VERSION, 5)
        ' Val returns 0 for an empty or non-numeric prefix as well as for "0", so each of those
        ' cases uses the default title prefix.
        If Val(_versionPrefix) = 0 Then
            _currentText = Messages.TitlePrefix & versionText & SharedState.VERSIONSUB & Messages.TitleSuffix
        Else
            _currentText = _versionPrefix & Messages.TitleSeparator & versionText & SharedState.VERSIONSUB & Messages.TitleSuffix

        End If
        'タイトル

        fontSize = 8
        printFont.Dispose()
        ' The title font is chosen by the print font, so the title gets a different face when the
        ' print font is the one the watermark uses.
        If SharedState.InsatuFont = Messages.PopFontName Then
            printFont = New Drawing.Font(Messages.AltTitleFontName, fontSize, FontStyle.Regular)
        Else
            printFont = New Drawing.Font(Messages.TitleFontName, fontSize, FontStyle.Regular)
        End If

        posX = SharedState.PLeft
        posY = SharedState.PTop - 10

        g.DrawString(_currentText, printFont, Brushes.Black, posX, posY)
        '上段左
        printFont.Dispose()
        printFont = New Drawing.Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
        ' When SindanNaiyoChk is outside 0 to 5, no branch matches and _currentText still holds
        ' the title, which is then drawn again on the diagnosis line.
        If SharedState.SindanNaiyoChk = 0 Then
            _currentText = Messages.DiagnosisPrefix & SharedState.EhimeSyosiki(3) & Messages.DiagnosisKind0
        ElseIf SharedState.SindanNaiyoChk = 1 Then
            _currentText = Messages.DiagnosisPrefix & SharedState.EhimeSyosiki(3) & Messages.DiagnosisKind1
        ElseIf SharedState.SindanNaiyoChk = 2 Then
            _currentText = Messages.DiagnosisPrefix & SharedState.EhimeSyosiki(3) & Messages.DiagnosisKind2
        ElseIf SharedState.SindanNaiyoChk = 3 Then
            _currentText = Messages.DiagnosisPrefix & SharedState.EhimeSyosiki(3) & Messages.DiagnosisKind3
        ElseIf SharedState.SindanNaiyoChk = 4 Then
            _currentText = Messages.DiagnosisPrefix & SharedState.EhimeSyosiki(3) & Messages.DiagnosisKind4
        ElseIf SharedState.SindanNaiyoChk = 5 Then
            _currentText = Messages.DiagnosisPrefix & SharedState.EhimeSyosiki(3) & Messages.DiagnosisKind5
        End If


        '「新築」「既存」の描画　_layoutModeを見て横位置を決定
        posX = SharedState.PLeft
        posY = SharedState.PTop - 7

        g.DrawString(_currentText, printFont, Brushes.Black, posX, posY)

        ' Each watermark branch creates a new font into printFont, so the previous one is disposed
        ' first.
        printFont.Dispose()
        ' The layout mode picks the watermark's horizontal centre, 205 mm or 105 mm. Five copies
        ' are centred on PTop+40, +90, +140, +190 and +240 mm. For example, a measured width of 60
        ' mm gives posX = 205 - 30 = 175.
        If _layoutMode = 1.4 Then

            fontSize = 72
            printFont = New Drawing.Font(Messages.PopFontName, fontSize, FontStyle.Bold)
            _currentText = Messages.WatermarkTextWide

            textSize = g.MeasureString(_currentText, printFont, 5000, textFormat)

            posX = 205 - textSize.Width / 2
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
            printFont = New Drawing.Font(Messages.PopFontName, fontSize, FontStyle.Bold)
            _currentText = Messages.WatermarkTextNarrow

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

        fontSize = 10.5
        printFont.Dispose()
        printFont = New Drawing.Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)

        If Checkページ印刷.Checked Then
            If _sheetKind = 31 And Check平面図.Checked And (_sheetCounts(5) + 1 > 0) And (_sheetCounts(5) + 1 > _pageNumber) Then
                ' Concatenation binds looser than addition, so the count plus one is summed
                ' numerically before it is appended.
                _currentText = Messages.PageLabelPrefix & _sheetCounts(5) + 1
                _pageNumber = _sheetCounts(5) + 1
            ElseIf _sheetKind = 32 And Check金物一覧表.Checked And Check平面図金物.Checked And ((_sheetCounts(17) + SharedState.Kaidate) + 1 > 0) And ((_sheetCounts(17) + SharedState.Kaidate) + 1 > _pageNumber) Then
                _currentText = Messages.PageLabelPrefix & (_sheetCounts(17) + SharedState.Kaidate) + 1
                _pageNumber = (_sheetCounts(17) + SharedState.Kaidate) + 1
            ElseIf _sheetKind = 32 And Check金物一覧表.Checked = False And Check平面図金物.Checked And ((_sheetCounts(17) + 1) > 0) And ((_sheetCounts(17) + 1) > _pageNumber) Then
                _currentText = Messages.PageLabelPrefix & (_sheetCounts(17) + 1)
                _pageNumber = (_sheetCounts(17) + 1)
            Else
                ' Without a cover, a positive start number offsets the label. For example, a start
                ' of 10 and _pageNumber 2 print 11. Fix(Val(...)) truncates "3.7" to 3 and turns
                ' non-numeric text into 0, which means no offset.
                If Check表紙.Checked = True Then
                    _currentText = Messages.PageLabelPrefix & _pageNumber
                ElseIf Fix(Val(Text印刷開始番号.Text)) <= 0 Then
                    _currentText = Messages.PageLabelPrefix & _pageNumber
                Else
                    _currentText = Messages.PageLabelPrefix & (_pageNumber + Fix(Val(Text印刷開始番号.Text)) - 1)
                End If

            End If
            ' The increment comes after the label is built, so the next call starts from the
            ' following page.
            _pageNumber = _pageNumber + 1
            If Check頁印刷中央下.Checked = True Then
                _currentText = _currentText & Messages.PageLabelSuffix
                textSize = g.MeasureString(_currentText, printFont, 1000, textFormat)

                ' The centred label's midpoint sits 90 mm or 180 mm right of the left margin, and
                ' its bottom edge sits at PTop+275 mm.
                If _layoutMode = 1 Then
                    posX = SharedState.PLeft + 90 - (textSize.Width / 2)
                Else
                    posX = SharedState.PLeft + 180 - (textSize.Width / 2)
                End If
                posY = SharedState.PTop + 275 - textSize.Height
                g.DrawString(_currentText, printFont, Brushes.Black, posX, posY)
            Else
                textSize = g.MeasureString(_currentText, printFont, 1000, textFormat)
                ' Without centring, the label is right-aligned at PLeft+175 or PLeft+385 mm, on
                ' the title line's height.
                If _layoutMode = 1 Then
                    posX = SharedState.PLeft + 175 - textSize.Width
                Else
                    posX = SharedState.PLeft + 385 - textSize.Width
                End If

                posY = SharedState.PTop - 10
                g.DrawString(_currentText, printFont, Brushes.Black, posX, posY)
            End If
        End If
        printFont.Dispose()
        blackBrush.Dispose()
        framePen.Dispose()
    End Sub


End Class
End Namespace
