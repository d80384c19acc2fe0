' Part of the print form: draws the header furniture of one printed page onto a Graphics measured
' in millimetres. It first stores the page margins in SharedState.PLeft and PTop, and every later
' position here is measured from them, so that step must run first. It then writes a version line
' and a second heading line above the top margin, and repeats a large silver caption five times
' down the page. If page numbering is on, it prints a page number, which reads and advances the
' form's _pageNumber, so each call uses up one number.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    Private Sub DrawWallReductionListPage(ByVal ヘッダー印刷 As System.Drawing.Graphics)

        Dim WrFont As Font
        Dim WrFontsize As Single
        Dim WrBrush As SolidBrush
        Dim WrPen As New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        WrBrush = New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0))) '黒ブラシ
        WrFontsize = 9
        WrFont = New Font(SharedState.InsatuFont, WrFontsize, FontStyle.Regular)
        Dim LeftNarabe As Single
        Dim TopNarabe As Single
        Dim SGpara As New System.Drawing.StringFormat
        ヘッダー印刷.PageUnit = GraphicsUnit.Millimeter

        ' Small printer offsets are subtracted from the default 20 mm left and 15 mm top margins,
        ' and larger offsets fall back to fixed 15 and 10 mm margins. Example: _leftOffset 3 gives
        ' PLeft 17, and _topOffset 8 gives PTop 10.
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
        ' Bottom-centre numbering shifts the whole page 4 mm left, so PLeft 17 becomes 13, and
        ' every later x position inherits this shift.
        If Check頁印刷中央下.Checked Then
            SharedState.PLeft = SharedState.PLeft - 4
        End If

        Dim StrSize As SizeF
        Dim VerText As String = ""
        ' Mid starting at position 5 drops the first four characters of the version string.
        VerText = Messages.ikw() & Mid(SharedState.VERSION, 5)
        ' A prefix whose numeric value is zero, including text that does not start with a digit,
        ' gets the plain form; otherwise the prefix leads the line.
        If Val(_versionPrefix) = 0 Then
            _currentText = Messages.ikx() & VerText & SharedState.VERSIONSUB & Messages.iky()
        Else
            _currentText = _versionPrefix & Messages.ikz() & VerText & SharedState.VERSIONSUB & Messages.iky()
        End If
        WrPen.Dispose()
        WrBrush.Dispose()
        WrFont.Dispose()
        WrFontsize = 8
        ' The 8-point header font depends on whether the chosen print font matches one particular
        ' face.
        If SharedState.InsatuFont = Messages.ә() Then
            WrFont = New Font(Messages.hqg(), WrFontsize, FontStyle.Regular)
        Else
            WrFont = New Font(Messages.idx(), WrFontsize, FontStyle.Regular)
        End If
        LeftNarabe = SharedState.PLeft
        TopNarabe = SharedState.PTop - 10
        ヘッダー印刷.DrawString(_currentText, WrFont, Brushes.Black, LeftNarabe, TopNarabe)

        WrFont.Dispose()
        WrFont = New Font(SharedState.InsatuFont, WrFontsize, FontStyle.Regular)
        ' Each value from 0 to 5 appends a different closing text after EhimeSyosiki(3). Any other
        ' value leaves _currentText holding the version line, which is then drawn again at this
        ' position.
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
        LeftNarabe = SharedState.PLeft
        TopNarabe = SharedState.PTop - 7
        ヘッダー印刷.DrawString(_currentText, WrFont, Brushes.Black, LeftNarabe, TopNarabe)

        WrFont.Dispose()
        ' The caption is measured once and centred on x 205 mm in this mode, or 105 mm otherwise,
        ' with vertical centres 40, 90, 140, 190 and 240 mm below PTop. Subtracting half the
        ' measured width and height puts the text's centre on those points.
        If _layoutMode = 1.4 Then
            WrFontsize = 72
            WrFont = New Font(Messages.ә(), WrFontsize, FontStyle.Bold)
            _currentText = Messages.ilh()
            StrSize = ヘッダー印刷.MeasureString(_currentText, WrFont, 5000, SGpara)
            LeftNarabe = 205 - StrSize.Width / 2
            TopNarabe = SharedState.PTop + 40 - StrSize.Height / 2
            ヘッダー印刷.DrawString(_currentText, WrFont, Brushes.Silver, LeftNarabe, TopNarabe)
            LeftNarabe = 205 - StrSize.Width / 2
            TopNarabe = SharedState.PTop + 90 - StrSize.Height / 2
            ヘッダー印刷.DrawString(_currentText, WrFont, Brushes.Silver, LeftNarabe, TopNarabe)
            LeftNarabe = 205 - StrSize.Width / 2
            TopNarabe = SharedState.PTop + 140 - StrSize.Height / 2
            ヘッダー印刷.DrawString(_currentText, WrFont, Brushes.Silver, LeftNarabe, TopNarabe)
            LeftNarabe = 205 - StrSize.Width / 2
            TopNarabe = SharedState.PTop + 190 - StrSize.Height / 2
            ヘッダー印刷.DrawString(_currentText, WrFont, Brushes.Silver, LeftNarabe, TopNarabe)
            LeftNarabe = 205 - StrSize.Width / 2
            TopNarabe = SharedState.PTop + 240 - StrSize.Height / 2
            ヘッダー印刷.DrawString(_currentText, WrFont, Brushes.Silver, LeftNarabe, TopNarabe)
        Else
            WrFontsize = 72
            WrFont = New Font(Messages.ә(), WrFontsize, FontStyle.Bold)
            _currentText = Messages.ili()
            StrSize = ヘッダー印刷.MeasureString(_currentText, WrFont, 5000, SGpara)
            LeftNarabe = 105 - StrSize.Width / 2
            TopNarabe = SharedState.PTop + 40 - StrSize.Height / 2
            ヘッダー印刷.DrawString(_currentText, WrFont, Brushes.Silver, LeftNarabe, TopNarabe)
            LeftNarabe = 105 - StrSize.Width / 2
            TopNarabe = SharedState.PTop + 90 - StrSize.Height / 2
            ヘッダー印刷.DrawString(_currentText, WrFont, Brushes.Silver, LeftNarabe, TopNarabe)
            LeftNarabe = 105 - StrSize.Width / 2
            TopNarabe = SharedState.PTop + 140 - StrSize.Height / 2
            ヘッダー印刷.DrawString(_currentText, WrFont, Brushes.Silver, LeftNarabe, TopNarabe)
            LeftNarabe = 105 - StrSize.Width / 2
            TopNarabe = SharedState.PTop + 190 - StrSize.Height / 2
            ヘッダー印刷.DrawString(_currentText, WrFont, Brushes.Silver, LeftNarabe, TopNarabe)
            LeftNarabe = 105 - StrSize.Width / 2
            TopNarabe = SharedState.PTop + 240 - StrSize.Height / 2
            ヘッダー印刷.DrawString(_currentText, WrFont, Brushes.Silver, LeftNarabe, TopNarabe)
        End If

        WrFont.Dispose()
        WrFontsize = 10.5
        WrFont = New Font(SharedState.InsatuFont, WrFontsize, FontStyle.Regular)
        ' Three sheet-kind cases move the counter forward to a section's start page when that page
        ' is beyond the current one; otherwise the start-number box offsets the printed value.
        ' Because & binds looser than +, each sum is worked out before it is concatenated.
        If Checkページ印刷.Checked Then
            ' Example: with _sheetCounts(5) at 3 and _pageNumber at 2, this prints 4 and sets the
            ' counter to 4, and the increment below then leaves it at 5.
            If _sheetKind = 31 And Check平面図.Checked And _sheetCounts(5) + 1 > 0 And _sheetCounts(5) + 1 > _pageNumber Then
                _currentText = Messages.inp() & _sheetCounts(5) + 1
                _pageNumber = _sheetCounts(5) + 1
            ElseIf _sheetKind = 32 And Check金物一覧表.Checked And Check平面図金物.Checked And _sheetCounts(17) + SharedState.Kaidate + 1 > 0 And _sheetCounts(17) + SharedState.Kaidate + 1 > _pageNumber Then
                _currentText = Messages.inp() & _sheetCounts(17) + SharedState.Kaidate + 1
                _pageNumber = _sheetCounts(17) + SharedState.Kaidate + 1
            ElseIf _sheetKind = 32 And Not Check金物一覧表.Checked And Check平面図金物.Checked And _sheetCounts(17) + 1 > 0 And _sheetCounts(17) + 1 > _pageNumber Then
                _currentText = Messages.inp() & _sheetCounts(17) + 1
                _pageNumber = _sheetCounts(17) + 1
            ElseIf Check表紙.Checked Then
                _currentText = Messages.inp() & _pageNumber
            ElseIf Fix(Val(Text印刷開始番号.Text)) <= 0 Then
                _currentText = Messages.inp() & _pageNumber
            Else
                ' A start number of 5 with _pageNumber 2 prints 6, but only the printed text is
                ' offset, not the counter itself.
                _currentText = Messages.inp() & _pageNumber + Fix(Val(Text印刷開始番号.Text)) - 1
            End If
            ' The counter advances once per drawn page, whichever branch chose the text.
            _pageNumber = _pageNumber + 1
            If Check頁印刷中央下.Checked Then
                _currentText = _currentText & Messages.inq()
                StrSize = ヘッダー印刷.MeasureString(_currentText, WrFont, 1000, SGpara)
                If _layoutMode = 1 Then
                    LeftNarabe = SharedState.PLeft + 90 - StrSize.Width / 2
                Else
                    LeftNarabe = SharedState.PLeft + 180 - StrSize.Width / 2
                End If
                ' Bottom-centre: the text is centred on PLeft+90, or PLeft+180 in the other
                ' layout, and its bottom edge lands 275 mm below PTop.
                TopNarabe = SharedState.PTop + 275 - StrSize.Height
                ヘッダー印刷.DrawString(_currentText, WrFont, Brushes.Black, LeftNarabe, TopNarabe)
            Else
                ' Top-right: the text's right edge sits at PLeft+175, or PLeft+385 in the other
                ' layout, on the same line as the version header.
                StrSize = ヘッダー印刷.MeasureString(_currentText, WrFont, 1000, SGpara)
                If _layoutMode = 1 Then
                    LeftNarabe = SharedState.PLeft + 175 - StrSize.Width
                Else
                    LeftNarabe = SharedState.PLeft + 385 - StrSize.Width
                End If
                TopNarabe = SharedState.PTop - 10
                ヘッダー印刷.DrawString(_currentText, WrFont, Brushes.Black, LeftNarabe, TopNarabe)
            End If
            WrFont.Dispose()
            Exit Sub
        End If
        ' Reached only when page numbering is off, so the 10.5-point font is released on both
        ' paths.
        WrFont.Dispose()

    End Sub
End Class
End Namespace
