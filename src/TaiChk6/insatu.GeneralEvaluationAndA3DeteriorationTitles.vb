' Draws two parts of a printed page onto a Graphics surface measured in millimetres.
' DrawGeneralEvaluationPage sets the PLeft and PTop margins from _leftOffset and _topOffset. It
' then draws a small header, five large silver stamps down the page and, when page printing is
' checked, a page number that advances _pageNumber. DrawSectionTable reads PLeft and PTop but
' never sets them, so it relies on margins left by an earlier call. It draws a section title box,
' tracks its vertical position in _currentY and _startY, may add a note, and sets _lastState.
' _currentText is shared scratch text for every string drawn.
Imports StructuralCalc.SharedState
Imports StructuralCalc.Messages
Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    Private Sub DrawGeneralEvaluationPage(ByVal gr As System.Drawing.Graphics)
        Dim fnt As Font
        Dim fontSize As Single
        Dim brush As SolidBrush
        Dim pen As New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        brush = New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))

        fontSize = 9
        fnt = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)

        '書き込み開始位置
        Dim x As Single
        Dim y As Single
        Dim sf As New StringFormat '文字列の書式設定（フォーマット）を扱うオブジェクトの生成
        gr.PageUnit = GraphicsUnit.Millimeter


        ' Offsets up to 5 are subtracted from a base margin, and larger offsets fall back to a
        ' fixed value. For example, _leftOffset 3 gives PLeft 17 and _leftOffset 8 gives 15;
        ' _topOffset 2 gives PTop 13.
        If _leftOffset <= 5 Then
            PLeft = 20 - _leftOffset
        Else
            PLeft = 15
        End If
        If _topOffset <= 5 Then
            PTop = 15 - _topOffset
        Else
            PTop = 10
        End If
        ' Bottom-centre page numbering shifts every later x position on the page 4 mm to the left.
        If Check頁印刷中央下.Checked = True Then
            PLeft -= 4
        End If

        '---------ページタイトル-------------
        Dim textSize As SizeF

        Dim versionText As String = ""
        ' Mid from position 5 drops the first four characters of VERSION before the suffix is
        ' appended.
        versionText = 県略 + Mid(VERSION, 5)

        ' Val returns 0 for an empty or non-numeric prefix, so those cases use the first header
        ' form without the prefix.
        If Val(_versionPrefix) = 0 Then
            _currentText = 節用1 + versionText + VERSIONSUB + 節用2
        Else
            _currentText = _versionPrefix & 節用7 & versionText & VERSIONSUB & 節用2
        End If

        fontSize = 8

        If SharedState.InsatuFont = フォント厚 Then
            fnt = New Font(フォント明朝体, fontSize, FontStyle.Regular)
        Else
            fnt = New Font(フォント教科書体, fontSize, FontStyle.Regular)
        End If

        x = PLeft
        y = PTop - 10

        gr.DrawString(_currentText, fnt, Brushes.Black, x, y)

        ' The second header line uses the print font at size 8. If SindanNaiyoChk is outside 0 to
        ' 5, none of the branches run, so _currentText keeps the header text and it is drawn again
        ' 3 mm lower.
        fnt = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)

        '診断書式のデータ表示選択に応じて文章追加
        If SindanNaiyoChk = 0 Then
            _currentText = 節建診1 & EhimeSyosiki(3) & 節建診1a
        ElseIf SindanNaiyoChk = 1 Then
            _currentText = 節建診1 & EhimeSyosiki(3) & 節建診1b
        ElseIf SindanNaiyoChk = 2 Then
            _currentText = 節建診1 & EhimeSyosiki(3) & 節建診1c
        ElseIf SindanNaiyoChk = 3 Then
            _currentText = 節建診1 & EhimeSyosiki(3) & 節建診1d
        ElseIf SindanNaiyoChk = 4 Then
            _currentText = 節建診1 & EhimeSyosiki(3) & 節建診1e
        ElseIf SindanNaiyoChk = 5 Then
            _currentText = 節建診1 & EhimeSyosiki(3) & 節建診1f
        End If

        x = PLeft
        y = PTop - 7

        gr.DrawString(_currentText, fnt, Brushes.Black, x, y)

        '-------------丸印------------
        If _layoutMode = 1.4 Then
            ' _layoutMode 1.4 centres the stamps on x = 205, and any other mode centres them on x
            ' = 105. The text is measured once and reused for all five copies, placed 50 mm apart.
            ' With PTop 15, the centres fall at y = 55, 105, 155, 205 and 255.
            fontSize = 72
            fnt = New Font(フォント厚, fontSize, FontStyle.Bold) 'WA_フォント設定
            _currentText = 節水五角
            textSize = gr.MeasureString(_currentText, fnt, 5000, sf)
            x = 205 - (textSize.Width / 2)
            y = PTop + 40 - (textSize.Height / 2)
            gr.DrawString(_currentText, fnt, Brushes.Silver, x, y)

            x = 205 - (textSize.Width / 2)
            y = PTop + 90 - (textSize.Height / 2)
            gr.DrawString(_currentText, fnt, Brushes.Silver, x, y)

            x = 205 - (textSize.Width / 2)
            y = PTop + 140 - (textSize.Height / 2)
            gr.DrawString(_currentText, fnt, Brushes.Silver, x, y)

            x = 205 - (textSize.Width / 2)
            y = PTop + 190 - (textSize.Height / 2)
            gr.DrawString(_currentText, fnt, Brushes.Silver, x, y)

            x = 205 - (textSize.Width / 2)
            y = PTop + 240 - (textSize.Height / 2)
            gr.DrawString(_currentText, fnt, Brushes.Silver, x, y)
        Else

            ' Same five-stamp column as above, but with a different stamp text and centred on x =
            ' 105.
            fontSize = 72
            fnt = New Font(フォント厚, fontSize, FontStyle.Bold) 'WA_フォント設定
            _currentText = 節水小角

            textSize = gr.MeasureString(_currentText, fnt, 5000, sf)
            x = 105 - (textSize.Width / 2)
            y = PTop + 40 - (textSize.Height / 2)
            gr.DrawString(_currentText, fnt, Brushes.Silver, x, y)

            x = 105 - (textSize.Width / 2)
            y = PTop + 90 - (textSize.Height / 2)
            gr.DrawString(_currentText, fnt, Brushes.Silver, x, y)

            x = 105 - (textSize.Width / 2)
            y = PTop + 140 - (textSize.Height / 2)
            gr.DrawString(_currentText, fnt, Brushes.Silver, x, y)

            x = 105 - (textSize.Width / 2)
            y = PTop + 190 - (textSize.Height / 2)
            gr.DrawString(_currentText, fnt, Brushes.Silver, x, y)

            x = 105 - (textSize.Width / 2)
            y = PTop + 240 - (textSize.Height / 2)
            gr.DrawString(_currentText, fnt, Brushes.Silver, x, y)
        End If
        '----------------------------

        '-------------ページコマンドPrint-----------
        fontSize = 10.5
        fnt = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)

        If Checkページ印刷.Checked = True Then

            ' For sheet kind 31 with the checkbox on, the number jumps to _sheetCounts(5)+1 only
            ' when that is ahead of _pageNumber. _pageNumber is then moved there so later pages
            ' continue from it. Example: _sheetCounts(5) = 3 and _pageNumber = 2 print 4, and the
            ' increment below leaves 5.
            If (_sheetKind = 31 And Check平面図.Checked = True) And ((_sheetCounts(5) + 1) > 0 And (_sheetCounts(5) + 1) > _pageNumber) Then
                _currentText = 節丸印 & (_sheetCounts(5) + 1)
                _pageNumber = (_sheetCounts(5) + 1)
            ElseIf (_sheetKind = 32 And Check金物一覧表.Checked = True And Check平面図金物.Checked = True) And ((_sheetCounts(17) + Kaidate + 1) > 0 And (_sheetCounts(17) + Kaidate + 1) > _pageNumber) Then
                _currentText = 節丸印 & (_sheetCounts(17) + Kaidate + 1)
                _pageNumber = (_sheetCounts(17) + Kaidate + 1)
            ElseIf (_sheetKind = 32 And Check金物一覧表.Checked = False And Check平面図金物.Checked = True) And ((_sheetCounts(17) + 1) > 0 And (_sheetCounts(17) + 1) > _pageNumber) Then
                _currentText = 節丸印 & (_sheetCounts(17) + 1)
                _pageNumber = (_sheetCounts(17) + 1)
            ElseIf Check表紙.Checked = True Then
                _currentText = 節丸印 & _pageNumber
            Else
                ' A start number in the text box offsets the printed number but not _pageNumber
                ' itself. Fix truncates "2.7" to 2, and a blank, non-numeric or non-positive entry
                ' prints _pageNumber unchanged. Example: entry "5" with _pageNumber 1 prints 5.
                If Fix(Val(Text印刷開始番号.Text)) <= 0 Then
                    _currentText = 節丸印 & _pageNumber
                Else
                    _currentText = 節丸印 & (_pageNumber + Fix(Val(Text印刷開始番号.Text)) - 1)
                End If
            End If

            ' The increment happens after the text is built in every branch, so the next numbered
            ' page gets the following number.
            _pageNumber += 1

            '診断書の場合
            If Check頁印刷中央下.Checked = True Then

                ' Bottom-centre numbering centres the text on PLeft+90 for layout 1 or PLeft+180
                ' otherwise. Its bottom edge sits at PTop+275.
                _currentText = _currentText + 節計_頁

                textSize = gr.MeasureString(_currentText, fnt, 1000, sf)
                If _layoutMode = 1 Then
                    x = PLeft + 90 - (textSize.Width / 2) '罫線の上をつぶすために半分
                Else
                    x = PLeft + 180 - (textSize.Width / 2) '罫線の上をつぶすために半分
                End If
                y = PTop + 275 - textSize.Height
                gr.DrawString(_currentText, fnt, Brushes.Black, x, y)
            Else
                ' Otherwise the number is right-aligned to PLeft+175 or PLeft+385, on the same
                ' line as the header text at PTop-10.
                textSize = gr.MeasureString(_currentText, fnt, 1000, sf)
                If _layoutMode = 1 Then
                    x = PLeft + 175 - textSize.Width
                Else
                    x = PLeft + 385 - textSize.Width
                End If

                y = PTop - 10
                gr.DrawString(_currentText, fnt, Brushes.Black, x, y)
            End If
        End If
        '------------------------------------------
    End Sub

    ''' <summary>
    ''' Draws the section heading box at PTop, then a right-aligned label 3 mm below it. A note is
    ''' added when a matching CadData row is flagged and the section's maincad checkbox is off. All
    ''' lines are 180 mm wide from PLeft.
    ''' </summary>
    Private Sub DrawSectionTable(ByVal gr As System.Drawing.Graphics)
        Dim rect() As Single
        Dim work1(1) As Object
        Dim work2(1) As Object
        Dim fnt As Font
        Dim found As Int32
        Dim i As Int32
        Dim fontSize As Single
        Dim brush As SolidBrush
        Dim pen As New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        brush = New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))

        fontSize = 9
        fnt = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)

        '書き込み開始位置
        Dim corners() As Point
        Dim x As Single
        Dim y As Single
        Dim sf As New StringFormat '文字列の書式設定（フォーマット）を扱うオブジェクトの生成
        Dim textSize As SizeF
        Dim noteX As Object
        Dim p1, p2, p3 As Point
        Dim lastLine As Int32

        Dim pts(2) As Point
        p1 = New Point(-3000, -3000)
        pts(0) = p1
        p2 = New Point(-1000, -3000)
        pts(1) = p2
        p3 = New Point(-2500, -500)
        pts(2) = p3
        corners = pts

        ReDim rect(4)

        gr.PageUnit = GraphicsUnit.Millimeter

        ' HokokusyoBango 2 gives an open form: two horizontal rules 10 mm apart with a
        ' left-aligned 12-point title. Any other value gives a grey-filled, fully bordered 10 mm
        ' box with a centred 16-point title.
        If HokokusyoBango = 2 Then

            pen.Width = 0.3 '細い線
            _currentY = PTop '位置
            _startY = _currentY
            '水平線To罫線1
            gr.DrawLine(pen, PLeft, _currentY, PLeft + 180, _currentY)
            fontSize = 12 'WA_文字サイズ設定
            fnt = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular) 'WA_フォント設定

            ' If _sectionIndex is not 1, 2 or 3, no title is assigned and whatever _currentText
            ' already holds is drawn.
            If _sectionIndex = 1 Then
                _currentText = 節診_断住
            End If
            If _sectionIndex = 2 Then
                _currentText = 節診_断住計
            End If
            If _sectionIndex = 3 Then
                _currentText = 節診_断住耐
            End If

            textSize = gr.MeasureString(_currentText, fnt, 5000, sf) '表示するドットの位置
            x = PLeft + 5
            ' Adding 5 and subtracting half the text height centres the title vertically in the 10
            ' mm row.
            y = _currentY + 5 - textSize.Height / 2
            gr.DrawString(_currentText, fnt, Brushes.Black, x, y)

            _currentY += 10 'WA_ボックス行調整
            gr.DrawLine(pen, PLeft, _currentY, PLeft + 180, _currentY)
            '水平線To罫線1
        Else 'WA_Start　新様式
            pen.Width = 0.3 '細い線
            _currentY = PTop '位置
            _startY = _currentY
            '上部矩形グレー
            brush.Color = System.Drawing.ColorTranslator.FromOle(RGB(208, 208, 208))
            rect(1) = PLeft
            rect(2) = _currentY
            rect(3) = 180
            rect(4) = 10
            gr.FillRectangle(brush, rect(1), rect(2), rect(3), rect(4))
            gr.DrawLine(pen, PLeft, _currentY, PLeft + 180, _currentY)
            fontSize = 16
            fnt = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular) 'WA_フォント設定

            If _sectionIndex = 1 Then
                _currentText = 節診_断住屋
            End If
            If _sectionIndex = 2 Then
                _currentText = 節診_断住渡
            End If
            If _sectionIndex = 3 Then
                _currentText = 節診_断住融
            End If
            textSize = gr.MeasureString(_currentText, fnt, 5000, sf) '表示するドットの位置 'WA_漢字反映

            ' Horizontal centring within the 180 mm box: a title 40 mm wide starts at PLeft+70.
            x = PLeft + (180 - textSize.Width) / 2 '表示するドットの位置 'WA_漢字反映
            y = _currentY + 5 - textSize.Height / 2

            gr.DrawString(_currentText, fnt, Brushes.Black, x, y) 'WA_ドット位置更新

            _currentY += 10 'WA_ボックス行調整
            gr.DrawLine(pen, PLeft, _currentY, PLeft + 180, _currentY)
            gr.DrawLine(pen, PLeft, _startY, PLeft, _currentY)
            gr.DrawLine(pen, PLeft + 180, _startY, PLeft + 180, _currentY)
        End If

        '単体707の場合の企画型表現
        found = 0
        ' Scans rows 1 to LineCount for the first row whose column 8 equals the section, column 0
        ' equals 4 and column 24 equals 1. With LineCount 0, found stays 0 and no note is drawn.
        For i = 1 To LineCount
            If Val(CadData(i, 8)) = _sectionIndex And Val(CadData(i, 0)) = 4 Then
                If Val(CadData(i, 24)) = 1 Then
                    found = 1
                    Exit For
                End If
            End If
        Next

        fontSize = 9
        fnt = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
        ' The label sits 3 mm below the box, centred on that line and right-aligned to PLeft+165.
        _currentY += 3
        _currentText = 節工法
        textSize = gr.MeasureString(_currentText, fnt, 5000, sf) '表示するドットの位置
        x = PLeft + 165 - textSize.Width
        y = _currentY - textSize.Height / 2
        gr.DrawString(_currentText, fnt, Brushes.Black, x, y)

        fontSize = 9
        fnt = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)

        pen.Width = 0.2 '細い線
        ' noteX follows the same offset rule as the margins: _leftOffset 3 gives 305 - 3 = 302,
        ' and anything above 5 gives 300. The note text starts 10 mm further right.
        If _leftOffset <= 5 Then
            noteX = 305 - _leftOffset
        Else
            noteX = 300
        End If

        ' The empty branches suppress the note for section 1 or 2 when the matching checkbox is
        ' on.
        If (_sectionIndex = 1 And maincad.Check非木造割増1.Checked = True) Then

        ElseIf (_sectionIndex = 2 And maincad.Check非木造割増2.Checked = True) Then

        Else
            If found <> 0 Then
                _currentText = 節割増
                ' The vertical position comes from the measured height of 節割増, while 節割増2 is the
                ' text actually drawn.
                textSize = gr.MeasureString(_currentText, fnt, 5000, sf)
                _currentText = 節割増2
                x = noteX + 10
                y = _currentY - textSize.Height / 2
                gr.DrawString(_currentText, fnt, Brushes.Black, x, y)
            End If
        End If

        ' _lastState is set to 5 on every path through this method, whether or not the note was
        ' drawn.
        _lastState = 5 'WA_番号設定

    End Sub

End Class
End Namespace
