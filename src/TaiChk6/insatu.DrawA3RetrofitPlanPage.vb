' Draws one millimetre-unit print page: a small version header, a line whose wording is picked by
' SharedState.SindanNaiyoChk, five large silver copies of a message stacked down the page, and,
' when page printing is on, a page number. It sets the shared margins SharedState.PLeft and PTop
' from _leftOffset and _topOffset and positions everything from them. _pageNumber goes up by one
' on each call with page printing on, so successive calls number successive pages. Fonts are
' created and disposed in turn, so only one is held at a time.
Imports StructuralCalc
Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    Private Sub DrawA3RetrofitPlanPage(ByVal gr As Graphics)
        Dim FONTATTR As System.Drawing.Font
        Dim FONTSIZE As Single
        Dim BRS1 As SolidBrush
        Dim PENR As System.Drawing.Pen

        PENR = New System.Drawing.Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        BRS1 = New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
        FONTSIZE = 9
        FONTATTR = New Font(SharedState.InsatuFont, FONTSIZE,
                                       FontStyle.Regular)
        Dim Xd, Yd As Single
        Dim SF As System.Drawing.StringFormat
        SF = New System.Drawing.StringFormat
        ' Every coordinate below is a millimetre distance from the page origin.
        gr.PageUnit = GraphicsUnit.Millimeter
        ' Offsets up to 5 are taken off a 20 mm base, so an offset of 3 gives PLeft 17. Larger
        ' offsets fall back to a fixed 15 mm.
        If _leftOffset <= 5 Then
            SharedState.PLeft = 20 - _leftOffset
        Else
            SharedState.PLeft = 15
        End If
        ' The same rule with a 15 mm base and a 10 mm fallback. An offset of exactly 5 gives 10,
        ' which matches the fallback.
        If _topOffset <= 5 Then
            SharedState.PTop = 15 - _topOffset
        Else
            SharedState.PTop = 10
        End If
        ' With bottom-centred numbering in layout mode 1, the whole page moves 4 mm to the left.
        ' The centring at the end of the method measures from this shifted PLeft.
        If Check頁印刷中央下.Checked And _layoutMode = 1 Then
            SharedState.PLeft = SharedState.PLeft - 4
        End If
        Dim prccsXY As System.Drawing.SizeF
        Dim VERSIONSTR As String = ""
        ' Mid from position 5 keeps the version string from its fifth character onward.
        VERSIONSTR = Messages.VersionLabel() & Mid(SharedState.VERSION, 5)
        ' A prefix that reads as zero or non-numeric gets the default header prefix. Otherwise the
        ' prefix text itself starts the header.
        If Val(_versionPrefix) = 0 Then
            _currentText = Messages.HeaderPrefix() & VERSIONSTR & SharedState.VERSIONSUB & Messages.HeaderSuffix()
        Else
            _currentText = _versionPrefix & Messages.HeaderSeparator() & VERSIONSTR & SharedState.VERSIONSUB & Messages.HeaderSuffix()
        End If

        FONTATTR.Dispose()
        FONTSIZE = 8
        ' The 8 pt header font depends on which print font is selected. The regular print font is
        ' restored right after the header is drawn.
        If SharedState.InsatuFont = Messages.EhimeFONT() Then
            FONTATTR = New Font(Messages.EhimeFontname(), FONTSIZE,
                                       FontStyle.Regular)
        Else
            FONTATTR = New Font(Messages.EhimeFontMin(), FONTSIZE,
                                       FontStyle.Regular)
        End If
        Xd = SharedState.PLeft
        ' The header sits 10 mm above the top margin, and the next line sits 3 mm below it at
        ' PTop-7.
        Yd = SharedState.PTop - 10
        gr.DrawString(_currentText, FONTATTR, Brushes.Black, Xd, Yd)
        FONTATTR.Dispose()
        FONTATTR = New Font(SharedState.InsatuFont, FONTSIZE,
                                       FontStyle.Regular)

        ' Values 0 to 5 each pick a different ending. Any other value leaves _currentText holding
        ' the header, so the header text is drawn a second time at PTop-7.
        If SharedState.SindanNaiyoChk = 0 Then
            _currentText = Messages.INSModelKame() & SharedState.EhimeSyosiki(3) & Messages.INSModelKame2()
        ElseIf SharedState.SindanNaiyoChk = 1 Then
            _currentText = Messages.INSModelKame() & SharedState.EhimeSyosiki(3) & Messages.INSModelKame22()
        ElseIf SharedState.SindanNaiyoChk = 2 Then
            _currentText = Messages.INSModelKame() & SharedState.EhimeSyosiki(3) & Messages.INSModelKame23()
        ElseIf SharedState.SindanNaiyoChk = 3 Then
            _currentText = Messages.INSModelKame() & SharedState.EhimeSyosiki(3) & Messages.INSModelKame24()
        ElseIf SharedState.SindanNaiyoChk = 4 Then
            _currentText = Messages.INSModelKame() & SharedState.EhimeSyosiki(3) & Messages.INSModelKame25()
        ElseIf SharedState.SindanNaiyoChk = 5 Then
            _currentText = Messages.INSModelKame() & SharedState.EhimeSyosiki(3) & Messages.INSModelKame26()
        End If
        Xd = SharedState.PLeft
        Yd = SharedState.PTop - 7
        gr.DrawString(_currentText, FONTATTR, Brushes.Black, Xd, Yd)
        FONTATTR.Dispose()
        ' Mode 1.4 centres the message on x = 205 mm, and every other mode centres it on x = 105
        ' mm. Either way, five copies are vertically centred at PTop+40, +90, +140, +190 and +240,
        ' 50 mm apart.
        If _layoutMode = 1.4 Then
            FONTSIZE = 72
            FONTATTR = New Font(Messages.EhimeFONT(), FONTSIZE,
                                       FontStyle.Bold)
            _currentText = Messages.INSModelKame4()
            ' The 5000 layout width keeps the 72 pt text on one line. Its measured size gives the
            ' centring: a width of 60 mm puts Xd at 205 - 30 = 175.
            prccsXY = gr.MeasureString(_currentText, FONTATTR, 5000, SF)
            Xd = 205.0F - prccsXY.Width / 2.0F
            Yd = SharedState.PTop + 40 - prccsXY.Height / 2.0F
            gr.DrawString(_currentText, FONTATTR, Brushes.Silver, Xd, Yd)
            Xd = 205.0F - prccsXY.Width / 2.0F
            Yd = SharedState.PTop + 90 - prccsXY.Height / 2.0F
            gr.DrawString(_currentText, FONTATTR, Brushes.Silver, Xd, Yd)
            Xd = 205.0F - prccsXY.Width / 2.0F
            Yd = SharedState.PTop + 140 - prccsXY.Height / 2.0F
            gr.DrawString(_currentText, FONTATTR, Brushes.Silver, Xd, Yd)
            Xd = 205.0F - prccsXY.Width / 2.0F
            Yd = SharedState.PTop + 190 - prccsXY.Height / 2.0F
            gr.DrawString(_currentText, FONTATTR, Brushes.Silver, Xd, Yd)
            Xd = 205.0F - prccsXY.Width / 2.0F
            Yd = SharedState.PTop + 240 - prccsXY.Height / 2.0F
            gr.DrawString(_currentText, FONTATTR, Brushes.Silver, Xd, Yd)
        Else
            FONTSIZE = 72
            FONTATTR = New Font(Messages.EhimeFONT(), FONTSIZE,
                                       FontStyle.Bold)
            _currentText = Messages.INSModelKame3()

            prccsXY = gr.MeasureString(_currentText, FONTATTR, 5000, SF)

            Xd = 105.0F - prccsXY.Width / 2.0F
            Yd = SharedState.PTop + 40 - prccsXY.Height / 2.0F
            gr.DrawString(_currentText, FONTATTR, Brushes.Silver, Xd, Yd)
            Xd = 105.0F - prccsXY.Width / 2.0F
            Yd = SharedState.PTop + 90 - prccsXY.Height / 2.0F
            gr.DrawString(_currentText, FONTATTR, Brushes.Silver, Xd, Yd)
            Xd = 105.0F - prccsXY.Width / 2.0F
            Yd = SharedState.PTop + 140 - prccsXY.Height / 2.0F
            gr.DrawString(_currentText, FONTATTR, Brushes.Silver, Xd, Yd)
            Xd = 105.0F - prccsXY.Width / 2.0F
            Yd = SharedState.PTop + 190 - prccsXY.Height / 2.0F
            gr.DrawString(_currentText, FONTATTR, Brushes.Silver, Xd, Yd)
            Xd = 105.0F - prccsXY.Width / 2.0F
            Yd = SharedState.PTop + 240 - prccsXY.Height / 2.0F
            gr.DrawString(_currentText, FONTATTR, Brushes.Silver, Xd, Yd)
        End If
        FONTATTR.Dispose()
        FONTSIZE = 10.5
        FONTATTR = New Font(SharedState.InsatuFont, FONTSIZE,
                                       FontStyle.Regular)
        If Checkページ印刷.Checked = True Then
            ' For these sheet kinds, the counter jumps forward to the section count plus one when
            ' that is ahead of it. For example, _sheetCounts(5) = 3 and _pageNumber = 2 prints 4,
            ' and the increment below then leaves 5. A count that is already behind the counter
            ' falls through to the later branches.
            If (_sheetKind = 31) And (Check平面図.Checked = True) And (_sheetCounts(5) + 1 > 0) And (_sheetCounts(5) + 1 > _pageNumber) Then
                _currentText = Messages.INSMultiModel3() & _sheetCounts(5) + 1       '連続用
                _pageNumber = _sheetCounts(5) + 1   '連続用
            ElseIf (_sheetKind = 32) And (Check金物一覧表.Checked = True) And (Check平面図金物.Checked = True) And (_sheetCounts(17) + SharedState.Kaidate + 1 > 0) And (_sheetCounts(17) + SharedState.Kaidate + 1 > _pageNumber) Then
                _currentText = Messages.INSMultiModel3() & _sheetCounts(17) + SharedState.Kaidate + 1
                _pageNumber = _sheetCounts(17) + SharedState.Kaidate + 1
            ElseIf (_sheetKind = 32) And (Check金物一覧表.Checked = False) And (Check平面図金物.Checked = True) And (_sheetCounts(17) + 1 > 0) And (_sheetCounts(17) + 1 > _pageNumber) Then
                _currentText = Messages.INSMultiModel3() & _sheetCounts(17) + 1
                _pageNumber = _sheetCounts(17) + 1
            ElseIf Check表紙.Checked = True Then
                _currentText = Messages.INSMultiModel3() & _pageNumber
            Else
                ' Fix(Val(...)) truncates the start field to a whole number, and zero or negative
                ' values are ignored. A start of 10 with _pageNumber 1 prints 10, and the stored
                ' counter stays relative to 1.
                If Fix(Val(Text印刷開始番号.Text)) <= 0 Then
                    _currentText = Messages.INSMultiModel3() & _pageNumber
                Else
                    _currentText = Messages.INSMultiModel3() & _pageNumber + Fix(Val(Text印刷開始番号.Text)) - 1
                End If
            End If
            ' The counter advances after the text is built on every path, including right after a
            ' jump.
            _pageNumber = _pageNumber + 1   '連続用
            ' For bottom-centred numbering, the suffix is appended first so the full string is
            ' measured. It is then centred on PLeft+90 in mode 1 or PLeft+180 otherwise, with its
            ' bottom edge at PTop+275.
            If Check頁印刷中央下.Checked = True Then
                _currentText = _currentText & Messages.INSMultiMadoMokuroku()
                prccsXY = gr.MeasureString(_currentText, FONTATTR, 1000, SF)
                If _layoutMode = 1 Then
                    Xd = SharedState.PLeft + 90 - prccsXY.Width / 2.0F
                Else
                    Xd = SharedState.PLeft + 180 - prccsXY.Width / 2.0F
                End If
                Yd = SharedState.PTop + 275 - prccsXY.Height
                gr.DrawString(_currentText, FONTATTR, Brushes.Black, Xd, Yd)
            Else
                ' Otherwise the number is right-aligned, ending at PLeft+175 in mode 1 or
                ' PLeft+385 otherwise, on the header line at PTop-10.
                prccsXY = gr.MeasureString(_currentText, FONTATTR, 1000, SF)
                If _layoutMode = 1 Then
                    Xd = SharedState.PLeft + 175 - prccsXY.Width
                Else
                    Xd = SharedState.PLeft + 385 - prccsXY.Width
                End If
                Yd = SharedState.PTop - 10
                gr.DrawString(_currentText, FONTATTR, Brushes.Black, Xd, Yd)
            End If
        End If
        ' The last font and the drawing objects are released here, so nothing made in this call
        ' outlives it.
        FONTATTR.Dispose()
        SF.Dispose()
        PENR.Dispose()
        BRS1.Dispose()
    End Sub
End Class
End Namespace
