' Draws the fixed parts of one printed page in millimetres: it sets the page margins, writes a
' version line and a heading at the top, stamps a large silver text five times down the page, and
' can add a page number. Margins and strings come through SharedState, and the form fields
' _currentText, _pageNumber, _layoutMode, _sheetKind and _sheetCounts carry state between calls.
' The margins must be set before anything is drawn, because every position is built from PLeft and
' PTop. While page printing is checked, each call adds one to _pageNumber, so the order in which
' pages are drawn sets their numbers.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    Private Sub DrawPreciseWallElementPage(ByVal Dc As Graphics)

        'ページ数印刷
        Dim objPen = New Pen(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim objBrush = New SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim iSize As Single = 9
        Dim objFont As System.Drawing.Font = New Font(SharedState.InsatuFont, iSize, FontStyle.Regular)
        Dim x As Single
        Dim y As Single
        Dim ary As SizeF

        Dim strFormat As StringFormat = New StringFormat()

        ' Every coordinate below is in millimetres because of this unit.
        Dc.PageUnit = GraphicsUnit.Millimeter
        ' An offset of 5 or less is taken off the base margin, so an offset of 4 gives PLeft 16. A
        ' larger offset gives a fixed 15, so an offset of 6 gives 15, not 14.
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

        ' A centred bottom page number moves the left margin 4 mm left. Every later x on this
        ' page, and any other code that reads SharedState.PLeft, sees the changed value.
        If Check頁印刷中央下.Checked Then
            SharedState.PLeft = SharedState.PLeft - 4
        End If

        Dim replaceMsg As String = ""
        ' Mid takes VERSION from its fifth character onward.
        replaceMsg = Messages.SP78 + Mid(SharedState.VERSION, 5)
        ' Val gives 0 for an empty or non-numeric prefix, so only a prefix with a non-zero number
        ' is put in front of the text.
        If Val(_versionPrefix) = 0 Then
            _currentText = Messages.SP80 + replaceMsg + SharedState.VERSIONSUB + Messages.SP81
        Else
            _currentText = _versionPrefix & Messages.SP79 & replaceMsg & SharedState.VERSIONSUB & Messages.SP81
        End If

        iSize = 8
        objFont.Dispose()
        ' The face of the 8-point header font depends on whether the print font equals gMjFont.
        If SharedState.InsatuFont = Messages.gMjFont Then
            objFont = New Font(Messages.SP6, iSize, FontStyle.Regular)
        Else
            objFont = New Font(Messages.SP7, iSize, FontStyle.Regular)
        End If
        x = SharedState.PLeft
        ' The version line sits 10 mm above the top margin, and the heading below sits 7 mm above
        ' it.
        y = SharedState.PTop - 10
        Dc.DrawString(_currentText, objFont, Brushes.Black, x, y)

        objFont.Dispose()
        objFont = New Font(SharedState.InsatuFont, iSize, FontStyle.Regular)

        ' If SindanNaiyoChk is outside 0 to 5, _currentText keeps the version line, and that line
        ' is drawn again at the heading position.
        If SharedState.SindanNaiyoChk = 0 Then
            _currentText = Messages.SP82 & SharedState.EhimeSyosiki(3) & Messages.SP83
        ElseIf SharedState.SindanNaiyoChk = 1 Then
            _currentText = Messages.SP82 & SharedState.EhimeSyosiki(3) & Messages.SP84
        ElseIf SharedState.SindanNaiyoChk = 2 Then
            _currentText = Messages.SP82 & SharedState.EhimeSyosiki(3) & Messages.SP85
        ElseIf SharedState.SindanNaiyoChk = 3 Then
            _currentText = Messages.SP82 & SharedState.EhimeSyosiki(3) & Messages.SP86
        ElseIf SharedState.SindanNaiyoChk = 4 Then
            _currentText = Messages.SP82 & SharedState.EhimeSyosiki(3) & Messages.SP87
        ElseIf SharedState.SindanNaiyoChk = 5 Then
            _currentText = Messages.SP82 & SharedState.EhimeSyosiki(3) & Messages.SP88
        End If

        x = SharedState.PLeft
        y = SharedState.PTop - 7
        Dc.DrawString(_currentText, objFont, Brushes.Black, x, y)

        objFont.Dispose()
        ' This is an exact Double comparison. With 1.4 the text is centred on x 205, otherwise on
        ' x 105. Each of the five copies is centred on PTop plus 40, 90, 140, 190 and 240 by
        ' subtracting half of its measured size.
        If _layoutMode = 1.4 Then
            iSize = 72
            objFont = New Font(Messages.gMjFont, iSize, FontStyle.Bold)
            _currentText = Messages.SP89
            ' A layout width of 5000 is far wider than the text, so the measured size is for a
            ' single unwrapped line.
            ary = Dc.MeasureString(_currentText, objFont, 5000, strFormat)
            x = 205 - (ary.Width / 2)
            y = SharedState.PTop + 40 - (ary.Height / 2)
            Dc.DrawString(_currentText, objFont, Brushes.Silver, x, y)
            x = 205 - (ary.Width / 2)
            y = SharedState.PTop + 90 - (ary.Height / 2)
            Dc.DrawString(_currentText, objFont, Brushes.Silver, x, y)
            x = 205 - (ary.Width / 2)
            y = SharedState.PTop + 140 - (ary.Height / 2)
            Dc.DrawString(_currentText, objFont, Brushes.Silver, x, y)
            x = 205 - (ary.Width / 2)
            y = SharedState.PTop + 190 - (ary.Height / 2)
            Dc.DrawString(_currentText, objFont, Brushes.Silver, x, y)
            x = 205 - (ary.Width / 2)
            y = SharedState.PTop + 240 - (ary.Height / 2)
            Dc.DrawString(_currentText, objFont, Brushes.Silver, x, y)
        Else
            iSize = 72
            objFont = New Font(Messages.gMjFont, iSize, FontStyle.Bold)
            _currentText = Messages.SP90
            ary = Dc.MeasureString(_currentText, objFont, 5000, strFormat)
            x = 105 - (ary.Width / 2)
            y = SharedState.PTop + 40 - (ary.Height / 2)
            Dc.DrawString(_currentText, objFont, Brushes.Silver, x, y)
            x = 105 - (ary.Width / 2)
            y = SharedState.PTop + 90 - (ary.Height / 2)
            Dc.DrawString(_currentText, objFont, Brushes.Silver, x, y)
            x = 105 - (ary.Width / 2)
            y = SharedState.PTop + 140 - (ary.Height / 2)
            Dc.DrawString(_currentText, objFont, Brushes.Silver, x, y)
            x = 105 - (ary.Width / 2)
            y = SharedState.PTop + 190 - (ary.Height / 2)
            Dc.DrawString(_currentText, objFont, Brushes.Silver, x, y)
            x = 105 - (ary.Width / 2)
            y = SharedState.PTop + 240 - (ary.Height / 2)
            Dc.DrawString(_currentText, objFont, Brushes.Silver, x, y)
        End If

        iSize = 10.5
        objFont.Dispose()
        objFont = New Font(SharedState.InsatuFont, iSize, FontStyle.Regular)

        If Checkページ印刷.Checked Then
            ' Sheet kinds 31 and 32 move the page number forward to a count-based value when it is
            ' larger. For example, with _sheetCounts(5)=3 and _pageNumber=2, the page shows 4 and
            ' _pageNumber ends at 5. And does not short-circuit, so every operand is evaluated.
            If _sheetKind = 31 And Check平面図.Checked = True And _sheetCounts(5) + 1 > 0 And _sheetCounts(5) + 1 > _pageNumber Then
                _currentText = Messages.SP27 & (_sheetCounts(5) + 1)
                _pageNumber = _sheetCounts(5) + 1
            ElseIf _sheetKind = 32 And Check金物一覧表.Checked = True And Check平面図金物.Checked = True And _sheetCounts(17) + SharedState.Kaidate + 1 > 0 And _sheetCounts(17) + SharedState.Kaidate + 1 > _pageNumber Then
                _currentText = Messages.SP27 & (_sheetCounts(17) + SharedState.Kaidate + 1)
                _pageNumber = _sheetCounts(17) + SharedState.Kaidate + 1
            ElseIf _sheetKind = 32 And Check金物一覧表.Checked = False And Check平面図金物.Checked = True And _sheetCounts(17) + 1 > 0 And _sheetCounts(17) + 1 > _pageNumber Then
                _currentText = Messages.SP27 & (_sheetCounts(17) + 1)
                _pageNumber = _sheetCounts(17) + 1
            Else
                ' When the cover is checked, the start number is ignored.
                If Check表紙.Checked Then
                    _currentText = Messages.SP27 & _pageNumber
                Else
                    ' Fix(Val()) turns "3.7" into 3 and non-numeric text into 0. A start number of
                    ' 5 with _pageNumber 1 prints 5.
                    If Fix(Val(Text印刷開始番号.Text)) <= 0 Then
                        _currentText = Messages.SP27 & _pageNumber
                    Else
                        _currentText = Messages.SP27 & CStr((_pageNumber + Fix(Val(Text印刷開始番号.Text))) - 1)
                    End If
                End If
            End If
            ' The increment comes after the text is built, so this page shows the value from
            ' before the increment.
            _pageNumber += 1
            If Check頁印刷中央下.Checked Then
                _currentText += Messages.SP28
                ary = Dc.MeasureString(_currentText, objFont, 1000, strFormat)
                ' Only a _layoutMode of exactly 1 centres on PLeft+90. Any other value, including
                ' 1.4, centres on PLeft+180. The text's bottom edge rests at PTop+275.
                If _layoutMode = 1 Then
                    x = SharedState.PLeft + 90 - ary.Width / 2
                Else
                    x = SharedState.PLeft + 180 - ary.Width / 2
                End If
                y = SharedState.PTop + 275 - ary.Height
                Dc.DrawString(_currentText, objFont, Brushes.Black, x, y)
            Else
                ' This right-aligns the number to PLeft+175 or PLeft+385, on the same line as the
                ' version text at PTop-10.
                ary = Dc.MeasureString(_currentText, objFont, 1000, strFormat)
                If _layoutMode = 1 Then
                    x = SharedState.PLeft + 175 - ary.Width
                Else
                    x = SharedState.PLeft + 385 - ary.Width
                End If
                y = SharedState.PTop - 10
                Dc.DrawString(_currentText, objFont, Brushes.Black, x, y)
            End If
        End If
        objFont.Dispose()
        objPen.Dispose()
        objBrush.Dispose()
    End Sub
End Class
End Namespace
