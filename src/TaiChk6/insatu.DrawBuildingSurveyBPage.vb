' Prints one page onto a Graphics surface in millimetres: a version title, a line naming the
' diagnosis content, five large silver copies of a fixed caption running down the page, and, if
' enabled, a page number. Margins are computed from _leftOffset and _topOffset and stored in
' SharedState.PLeft and PTop, and every later position is measured from them. The page number
' comes from _pageNumber, a field that is read, sometimes jumped forward, and then incremented on
' each call, so successive calls number pages in sequence. Fonts are disposed before each
' replacement, and the last one is disposed at the end.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    Private Sub DrawBuildingSurveyBPage(baps As System.Drawing.Graphics)
        'A4 = 幅210・高さ297
        Dim fnt As System.Drawing.Font
        Dim sf As Single
        '-------------------------------------------------------------------------------
        Dim Pen As System.Drawing.Pen = New System.Drawing.Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim Brush As SolidBrush = New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
        '-------------------------------------------------------------------------------
        sf = 9.0!
        fnt = New Drawing.Font(SharedState.InsatuFont,  _
                                         sf, FontStyle.Regular)

        Dim sx, sy As Single
        Dim StrFormat As System.Drawing.StringFormat = New StringFormat()
        Dim Strsize As SizeF
        '-----------------------------ページ設定---------------------------------------
        With baps
            '上面と左面のマージンを設定
            .PageUnit = GraphicsUnit.Millimeter      '単位 mm
            ' An offset of 5 or less shrinks the left margin one-for-one (offset 3 gives 17 mm,
            ' offset -2 gives 22 mm), and any larger offset falls back to 15 mm, so the margin is
            ' continuous at offset 5.
            If _leftOffset <= 5 Then
                SharedState.PLeft = 20 - _leftOffset  '左側
            Else
                SharedState.PLeft = 15                '左位置
            End If
            ' Works like the left margin: an offset of 2 gives 13 mm, and any offset above 5 gives
            ' 10 mm.
            If _topOffset <= 5 Then
                SharedState.PTop = 15 - _topOffset    '上側
            Else
                SharedState.PTop = 10                 '上位置
            End If
            '-------------------頁印刷中央下------------------------------
            If Check頁印刷中央下.Checked = True Then
                ' Applied after the offset rule, so with the centre-bottom page number on and an
                ' offset of 3 the left margin is 13 mm.
                SharedState.PLeft = SharedState.PLeft - 4               'ズレ補正
            End If
            '------------------- 表題 -----------------------------------
            Dim wstr As String = ""
            ' Mid from position 5 drops the first four characters of VERSION, and yields an empty
            ' string if VERSION is shorter.
            wstr = Messages.ikw & Mid(SharedState.VERSION, 5)
        ' Val reads only the leading number, so a prefix that is not numeric counts as zero and is
        ' left out of the title.
        If Val(_versionPrefix) = 0 Then
                _currentText = Messages.ikx & wstr & SharedState.VERSIONSUB & Messages.iky
        Else
                _currentText = _versionPrefix & Messages.ikz & wstr & SharedState.VERSIONSUB & Messages.iky
        End If
            sf = 8.0!
            fnt.Dispose()
            ' The title font depends on whether the configured print font matches Messages.ә; the
            ' diagnosis line below goes back to the configured font at the same 8 pt size.
            If SharedState.InsatuFont = Messages.ә Then
            fnt = New System.Drawing.Font(Messages.hqg,  _
                                             sf, FontStyle.Regular)
        Else
            fnt = New System.Drawing.Font(Messages.idx,  _
                                             sf, FontStyle.Regular)
        End If
            sx = SharedState.PLeft
            ' The title sits 10 mm above the top margin, and the diagnosis line is drawn 3 mm
            ' below it.
            sy = SharedState.PTop - 10
            .DrawString(_currentText, fnt, System.Drawing.Brushes.Black, sx, sy)
            '------------------- 診断内容 -----------------------------------
            fnt.Dispose()
            fnt = New Drawing.Font(SharedState.InsatuFont,  _
                                         sf, FontStyle.Regular)
        ' SindanNaiyoChk selects one of six suffixes, and all six share the same leading text and
        ' EhimeSyosiki(3).
        If SharedState.SindanNaiyoChk = 0 Then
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
            sx = SharedState.PLeft
            sy = SharedState.PTop - 7
            .DrawString(_currentText, fnt, System.Drawing.Brushes.Black, sx, sy)
            fnt.Dispose()
            ' Only the exact value 1.4 moves the caption's centre from x = 105 to x = 205; every
            ' other mode centres it at 105 mm, half the 210 mm A4 width.
            If _layoutMode = 1.4 Then
                sf = 72.0!
                fnt = New System.Drawing.Font(Messages.ә,  _
                                                 sf, FontStyle.Bold)
                _currentText = Messages.ilh
                ' Measures once at 72 pt with a 5000 wide layout limit, so the caption stays on
                ' one line, and reuses that size for all five copies.
                Strsize = .MeasureString(_currentText, fnt, 5000, StrFormat)
                ' Subtracting half the measured size centres each copy on its anchor point: a 60
                ' mm wide caption starts at x = 205 - 30 = 175.
                sx = 105.0! + 100 - Strsize.Width / 2!
                ' The anchors are 50 mm apart, so with PTop = 15 the copies are centred at y = 55,
                ' 105, 155, 205 and 255 mm.
                sy = SharedState.PTop + 40 - Strsize.Height / 2!
                .DrawString(_currentText, fnt, System.Drawing.Brushes.Silver, sx, sy)
                sx = 105.0! + 100 - Strsize.Width / 2!
                sy = SharedState.PTop + 90 - Strsize.Height / 2!
                .DrawString(_currentText, fnt, System.Drawing.Brushes.Silver, sx, sy)
                sx = 105.0! + 100 - Strsize.Width / 2!
                sy = SharedState.PTop + 140 - Strsize.Height / 2!
                .DrawString(_currentText, fnt, System.Drawing.Brushes.Silver, sx, sy)
                sx = 105.0! + 100 - Strsize.Width / 2!
                sy = SharedState.PTop + 190 - Strsize.Height / 2!
                .DrawString(_currentText, fnt, System.Drawing.Brushes.Silver, sx, sy)
                sx = 105.0! + 100 - Strsize.Width / 2!
                sy = SharedState.PTop + 240 - Strsize.Height / 2!
                .DrawString(_currentText, fnt, System.Drawing.Brushes.Silver, sx, sy)
            Else
                sf = 72.0!
                fnt = New System.Drawing.Font(Messages.ә,  _
                                                 sf, FontStyle.Bold)
                _currentText = Messages.ili
                Strsize = .MeasureString(_currentText, fnt, 5000, StrFormat)
                sx = 105.0! - Strsize.Width / 2!
                sy = SharedState.PTop + 40 - Strsize.Height / 2!
                .DrawString(_currentText, fnt, System.Drawing.Brushes.Silver, sx, sy)
                sx = 105.0! - Strsize.Width / 2!
                sy = SharedState.PTop + 90 - Strsize.Height / 2!
                .DrawString(_currentText, fnt, System.Drawing.Brushes.Silver, sx, sy)
                sx = 105.0! - Strsize.Width / 2!
                sy = SharedState.PTop + 140 - Strsize.Height / 2!
                .DrawString(_currentText, fnt, System.Drawing.Brushes.Silver, sx, sy)
                sx = 105.0! - Strsize.Width / 2!
                sy = SharedState.PTop + 190 - Strsize.Height / 2!
                .DrawString(_currentText, fnt, System.Drawing.Brushes.Silver, sx, sy)
                sx = 105.0! - Strsize.Width / 2!
                sy = SharedState.PTop + 240 - Strsize.Height / 2!
                .DrawString(_currentText, fnt, System.Drawing.Brushes.Silver, sx, sy)
            End If
            fnt.Dispose()
            sf = 10.5!
            fnt = New System.Drawing.Font(SharedState.InsatuFont,  _
                                             sf, FontStyle.Regular)
            '----------------------------------------- ページ印刷
            If Checkページ印刷.Checked = True Then
                ' For sheet kind 31, the number jumps forward to _sheetCounts(5) + 1 whenever that
                ' is ahead of the running count: with a count of 4 and _pageNumber at 3, the page
                ' shows 5.
                If _sheetKind = 31 And Check平面図.Checked = True And _sheetCounts(5) + 1 > 0 And _sheetCounts(5) + 1 > _pageNumber Then
                    _currentText = Messages.inp() & _sheetCounts(5) + 1
                    _pageNumber = _sheetCounts(5) + 1
                ElseIf _sheetKind = 32 And Check金物一覧表.Checked = True And Check平面図金物.Checked = True And _sheetCounts(17) + SharedState.Kaidate + 1 > 0 And _sheetCounts(17) + SharedState.Kaidate + 1 > _pageNumber Then
                    _currentText = Messages.inp() & _sheetCounts(17) + SharedState.Kaidate + 1
                    _pageNumber = _sheetCounts(17) + SharedState.Kaidate + 1
                ElseIf _sheetKind = 32 And Check金物一覧表.Checked = False And Check平面図金物.Checked = True And _sheetCounts(17) + 1 > 0 And _sheetCounts(17) + 1 > _pageNumber Then
                    _currentText = Messages.inp() & _sheetCounts(17) + 1
                    _pageNumber = _sheetCounts(17) + 1
                Else
                    If Check表紙.Checked = True Then
                        _currentText = Messages.inp() & _pageNumber
                    Else
                        ' Fix(Val()) turns text that is blank or not numeric into 0, so only a
                        ' positive start number offsets the count.
                        If Fix(Val(Text印刷開始番号.Text)) <= 0 Then
                            _currentText = Messages.inp() & _pageNumber
                        Else
                            ' The printed number is shifted by the start number minus one: with a
                            ' start number of 10, page 2 prints as 11.
                            _currentText = Messages.inp() & (_pageNumber + Fix(Val(Text印刷開始番号.Text)) - 1)
                        End If
                    End If
                End If
                ' Runs on every numbered page, including after a jump (a page shown as 5 leaves
                ' _pageNumber at 6), so the next call continues the sequence.
                _pageNumber += 1
                If Check頁印刷中央下.Checked = True Then
                    _currentText += Messages.inq()
                    Strsize = .MeasureString(_currentText, fnt, 1000, StrFormat)
                    ' Layout mode 1 centres the number 90 mm right of the left margin; every other
                    ' mode, 1.4 included, uses 180 mm.
                    If _layoutMode = 1 Then
                        sx = SharedState.PLeft + 90 - Strsize.Width / 2
                    Else
                        sx = SharedState.PLeft + 180 - Strsize.Width / 2
                    End If
                    ' The text's bottom edge sits 275 mm below the top margin.
                    sy = SharedState.PTop + 275 - Strsize.Height
                    .DrawString(_currentText, fnt, System.Drawing.Brushes.Black, sx, sy)
                Else
                    Strsize = .MeasureString(_currentText, fnt, 1000, StrFormat)
                    If _layoutMode = 1 Then
                        ' The number is right-aligned so it ends 175 mm (mode 1) or 385 mm right
                        ' of the left margin, on the same line as the title.
                        sx = SharedState.PLeft + 175 - Strsize.Width
                    Else
                        sx = SharedState.PLeft + 385 - Strsize.Width
                    End If
                    sy = SharedState.PTop - 10
                    .DrawString(_currentText, fnt, System.Drawing.Brushes.Black, sx, sy)
                End If
            End If
        End With
        ' Each earlier font was disposed before being replaced, so this releases only the last,
        ' 10.5 pt one.
        fnt.Dispose()
        StrFormat.Dispose()
        Pen.Dispose()
        Brush.Dispose()
    End Sub
End Class
End Namespace
