' Prints one sheet's floor plan and its page header and footer onto a Graphics surface, using
' coordinates held in the shared SharedState tables. DrawPlan walks the CAD rows and draws walls
' as lines with square end markers and columns as filled squares. It then draws each diagonal from
' NanameSinData as a grey line, labelled with its 1-based index at its midpoint. DrawHeaderFooter
' switches the surface to millimetres and sets the PLeft/PTop margins, which it then uses to place
' the version line, the style line, five silver watermark strings and an optional page number.
' Both methods write the form field _currentText, and DrawHeaderFooter advances _pageNumber on
' each call that prints a page number.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits Form

    ''' <summary>
    ''' Column 0 of each CadData row selects the kind: 4 draws a wall from columns 1–4, 6 draws a
    ''' column square at columns 1–2, and any other value is skipped.
    ''' </summary>
    Private Sub DrawPlan(ByVal ga As Graphics)
        Dim pn As Pen, Br1 As SolidBrush

        pn = New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Br1 = New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))

        Dim ix As Single, iy As Single
        Dim dd(6) As Single
        Dim fT As Font
        Dim sf As New StringFormat
        Dim fs As Single

        fs = 9
        fT = New Font(SharedState.InsatuFont, fs, FontStyle.Regular)

        fs = 600
        fT.Dispose()
        If SharedState.InsatuFont = Messages.GetDefaultFontName() Then
            fT = New Font(Messages.GetMSGOTHICFont(), fs, FontStyle.Regular)
        Else
            fT = New Font(Messages.GetOCRBFont(), fs, FontStyle.Regular)
        End If

        ' With no CAD rows, everything is released and nothing is drawn, so diagonals are not
        ' printed even when NanameSinCount is above zero.
        If SharedState.LineCount = 0 Then
            fT.Dispose()
            pn.Dispose()
            Br1.Dispose()
            sf.Dispose()
            Exit Sub
        End If

        Dim ii As Integer, i As Integer, j As Integer
        For ii = 1 To SharedState.LineCount
            If SharedState.CadData(ii, 0) = 4 Then '壁行だったら
                ' The previous pen is remembered so it is disposed only when a new pen actually
                ' replaced it. In colour mode, a column 7 value outside 10–20 creates no pen, so
                ' the row reuses the last pen. For example, a row coded 25 after a row coded 12 is
                ' drawn cyan.
                Dim prevPn As Pen = pn
                If Checkカラー印刷.Checked Then     '壁カラー印刷
                    ' Column 7 holds the wall colour code. Each code from 10 to 20 maps to its own
                    ' fixed RGB colour.
                    If SharedState.CadData(ii, 7) = 10 Then pn = New Pen(ColorTranslator.FromOle(RGB(255, 153, 204)))
                    If SharedState.CadData(ii, 7) = 11 Then pn = New Pen(ColorTranslator.FromOle(RGB(153, 102, 50)))
                    If SharedState.CadData(ii, 7) = 12 Then pn = New Pen(ColorTranslator.FromOle(RGB(0, 255, 255)))
                    If SharedState.CadData(ii, 7) = 13 Then pn = New Pen(ColorTranslator.FromOle(RGB(255, 0, 102)))
                    If SharedState.CadData(ii, 7) = 14 Then pn = New Pen(ColorTranslator.FromOle(RGB(51, 255, 51)))
                    If SharedState.CadData(ii, 7) = 15 Then pn = New Pen(ColorTranslator.FromOle(RGB(153, 0, 204)))
                    If SharedState.CadData(ii, 7) = 16 Then pn = New Pen(ColorTranslator.FromOle(RGB(204, 0, 0)))
                    If SharedState.CadData(ii, 7) = 17 Then pn = New Pen(ColorTranslator.FromOle(RGB(0, 102, 50)))
                    If SharedState.CadData(ii, 7) = 18 Then pn = New Pen(ColorTranslator.FromOle(RGB(0, 0, 255)))
                    If SharedState.CadData(ii, 7) = 19 Then pn = New Pen(ColorTranslator.FromOle(RGB(255, 0, 0)))
                    If SharedState.CadData(ii, 7) = 20 Then pn = New Pen(ColorTranslator.FromOle(RGB(119, 119, 119)))
                Else
                    ' In monochrome printing, KabeIroChk chooses between black and grey walls.
                    If SharedState.KabeIroChk Then
                        pn = New Pen(ColorTranslator.FromOle(RGB(0, 0, 0))) '黒
                    Else
                        pn = New Pen(ColorTranslator.FromOle(RGB(128, 128, 128))) 'グレー
                    End If
                End If
                If pn IsNot prevPn Then prevPn.Dispose()
                ' KabeHotomeChk chooses the thicker 120-unit stroke instead of 80.
                If SharedState.KabeHotomeChk = False Then
                    pn.Width = 80
                Else
                    pn.Width = 120
                End If
                ' Columns 1–4 are x1, y1, x2, y2. Val turns text without a leading number into 0.
                For j = 1 To 4
                    dd(j) = Val(SharedState.CadData(ii, j))
                Next j

                ga.DrawLine(pn, dd(1), dd(2), dd(3), dd(4))
                ' Each wall end gets a 160×160 black square centred on the point (±80), whatever
                ' colour the wall line has.
                ga.FillRectangle(Brushes.Black, dd(1) - 80, dd(2) - 80, 160, 160)
                ga.FillRectangle(Brushes.Black, dd(3) - 80, dd(4) - 80, 160, 160)
            ElseIf SharedState.CadData(ii, 0) = 6 Then '柱情報
                ' Column squares use the same 160-unit size as wall end markers. They are teal in
                ' colour mode and black otherwise.
                Br1.Dispose()
                If Checkカラー印刷.Checked Then
                    Br1 = New SolidBrush(ColorTranslator.FromOle(RGB(0, 153, 153)))
                Else
                    Br1 = New SolidBrush(Color.Black)
                End If
                For j = 1 To 2
                    dd(j) = Val(SharedState.CadData(ii, j))
                Next j
                ga.FillRectangle(Br1, dd(1) - 80, dd(2) - 80, 160, 160)
            End If
        Next ii

        '斜め符号印字
        If SharedState.NanameSinCount > 0 Then
            ' A 1500-size font is used for the diagonal index labels.
            fs = 1500
            fT.Dispose()

            If SharedState.InsatuFont = Messages.GetDefaultFontName() Then
                fT = New Font(Messages.GetMSGOTHICFont(), fs, FontStyle.Regular)
            Else
                fT = New Font(Messages.GetOCRBFont(), fs, FontStyle.Regular)
            End If

            pn.Dispose()
            pn = New Pen(ColorTranslator.FromOle(RGB(128, 128, 128))) 'グレー
            pn.Width = 150

            ' Diagonals are numbered from 1 in table order. Each one is drawn as a grey 150-wide
            ' line, and its number is printed at its midpoint.
            For i = 1 To SharedState.NanameSinCount
                For j = 1 To 4
                    dd(j) = Val(SharedState.NanameSinData(i, j))
                Next j
                ga.DrawLine(pn, dd(1), dd(2), dd(3), dd(4))

                ' The Y axis is flipped here so the label text reads upright. The Y coordinate
                ' below is negated to match, and the second flip restores the axis for the next
                ' line. For example, endpoints (0,0) and (1000,2000) give midpoint (500,1000), so
                ' the text is drawn at x = 500 − w/2 and y = −1000 − h/2.
                ga.ScaleTransform(1, -1)    '画面倒立のため正立に戻す 
                Br1.Dispose()
                Br1 = New SolidBrush(Color.Black)
                _currentText = CStr(i)
                ' The measured size centres the label on the midpoint. 2000 is only the layout
                ' width limit for measuring.
                Dim msrSz As SizeF = ga.MeasureString(_currentText, fT, 2000, sf)
                ix = (Val(SharedState.NanameSinData(i, 1)) + Val(SharedState.NanameSinData(i, 3))) / 2 - msrSz.Width / 2
                iy = -(Val(SharedState.NanameSinData(i, 2)) + Val(SharedState.NanameSinData(i, 4))) / 2 - msrSz.Height / 2
                ga.DrawString(_currentText, fT, Br1, ix, iy)
                ga.ScaleTransform(1, -1)    '画面倒立のため正立に戻す 
            Next i
        End If
        fT.Dispose()
        pn.Dispose()
        Br1.Dispose()
        sf.Dispose()
    End Sub

    ''' <summary>
    ''' From here on, all coordinates are millimetres. The page-unit change stays on the Graphics
    ''' after this method returns.
    ''' </summary>
    Private Sub DrawHeaderFooter(ByVal ga As Graphics)
        Dim pn As Pen, Br1 As SolidBrush

        pn = New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Br1 = New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))

        Dim fT As Font, fs As Single

        fs = 9
        fT = New Font(SharedState.InsatuFont, fs, FontStyle.Regular)

        Dim ix As Single, iy As Single

        Dim sf As New StringFormat

        ga.PageUnit = GraphicsUnit.Millimeter

        ' Small offsets (up to 5 mm) are subtracted so the printed margin from the paper edge
        ' stays 20 mm. For example, an offset of 3 gives PLeft 17. Larger offsets fall back to a
        ' fixed 15. The top margin follows the same scheme with 15 and 10.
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
        ' A centred bottom page number moves the whole left margin 4 mm to the left.
        If Check頁印刷中央下.Checked Then
            SharedState.PLeft = SharedState.PLeft - 4
        End If

        'バージョン印字

        Dim style As String = ""
        ' The version mark is followed by VERSION from its fifth character on.
        style = Messages.GetVersionMark() & Mid(SharedState.VERSION, 5)

        ' When _versionPrefix has no non-zero leading number under Val, the standard head text is
        ' used instead of the prefix and separator.
        If Val(_versionPrefix) = 0 Then
            _currentText = Messages.GetVersionHead() & style & SharedState.VERSIONSUB & Messages.GetVersionTail()
        Else
            _currentText = _versionPrefix & Messages.GetVersionSeparator() & style & SharedState.VERSIONSUB & Messages.GetVersionTail()
        End If

        fs = 8
        fT.Dispose()

        If SharedState.InsatuFont = Messages.GetDefaultFontName() Then
            fT = New Font(Messages.GetMSGOTHICFont(), fs, FontStyle.Regular)
        Else
            fT = New Font(Messages.GetOCRBFont(), fs, FontStyle.Regular)
        End If

        ix = SharedState.PLeft
        iy = SharedState.PTop - 10
        ga.DrawString(_currentText, fT, Brushes.Black, ix, iy)

        fT.Dispose()
        fT = New Font(SharedState.InsatuFont, fs, FontStyle.Regular)

        ' SindanNaiyoChk values 0–5 each pick a suffix. Any other value leaves _currentText
        ' holding the version text, which is then drawn again here in the InsatuFont.
        If SharedState.SindanNaiyoChk = 0 Then '審査用 
            _currentText = Messages.GetStyleLabel() & SharedState.EhimeSyosiki(3) & Messages.GetStyleSuffix0()

        ElseIf SharedState.SindanNaiyoChk = 1 Then 'GL決定用

            _currentText = Messages.GetStyleLabel() & SharedState.EhimeSyosiki(3) & Messages.GetStyleSuffix1()
        ElseIf SharedState.SindanNaiyoChk = 2 Then 'GL決定用

            _currentText = Messages.GetStyleLabel() & SharedState.EhimeSyosiki(3) & Messages.GetStyleSuffix2()
        ElseIf SharedState.SindanNaiyoChk = 3 Then ' 施工用
            _currentText = Messages.GetStyleLabel() & SharedState.EhimeSyosiki(3) & Messages.GetStyleSuffix3()
        ElseIf SharedState.SindanNaiyoChk = 4 Then
            _currentText = Messages.GetStyleLabel() & SharedState.EhimeSyosiki(3) & Messages.GetStyleSuffix4()
        ElseIf SharedState.SindanNaiyoChk = 5 Then
            _currentText = Messages.GetStyleLabel() & SharedState.EhimeSyosiki(3) & Messages.GetStyleSuffix5()
        End If
        ix = SharedState.PLeft
        iy = SharedState.PTop - 7
        ga.DrawString(_currentText, fT, Brushes.Black, ix, iy)

        ' Layout mode 1.4 centres the watermark at x = 205 mm and every other mode at x = 105 mm.
        ' Both draw five silver copies at PTop + 40, 90, 140, 190 and 240 mm.
        If _layoutMode = 1.4 Then

            fs = 72
            fT.Dispose()
            fT = New Font(Messages.GetDefaultFontName(), fs, FontStyle.Bold)

            _currentText = Messages.GetWatermarkWide()
            Dim msrSz As SizeF = ga.MeasureString(_currentText, fT, 5000, sf)
            ix = 205 - msrSz.Width / 2
            iy = SharedState.PTop + 40 - (msrSz.Height / 2)
            ga.DrawString(_currentText, fT, Brushes.Silver, ix, iy)
            ix = 205 - msrSz.Width / 2
            iy = SharedState.PTop + 90 - (msrSz.Height / 2)
            ga.DrawString(_currentText, fT, Brushes.Silver, ix, iy)
            ix = 205 - msrSz.Width / 2
            iy = SharedState.PTop + 140 - (msrSz.Height / 2)
            ga.DrawString(_currentText, fT, Brushes.Silver, ix, iy)
            ix = 205 - msrSz.Width / 2
            iy = SharedState.PTop + 190 - (msrSz.Height / 2)
            ga.DrawString(_currentText, fT, Brushes.Silver, ix, iy)
            ix = 205 - msrSz.Width / 2
            iy = SharedState.PTop + 240 - (msrSz.Height / 2)
            ga.DrawString(_currentText, fT, Brushes.Silver, ix, iy)
        Else

            fs = 72
            fT.Dispose()
            fT = New Font(Messages.GetDefaultFontName(), fs, FontStyle.Bold)

            _currentText = Messages.GetWatermarkNarrow()
            Dim msrSz As SizeF = ga.MeasureString(_currentText, fT, 5000, sf)
            ix = 105 - msrSz.Width / 2
            iy = SharedState.PTop + 40 - (msrSz.Height / 2)
            ga.DrawString(_currentText, fT, Brushes.Silver, ix, iy)
            ix = 105 - msrSz.Width / 2
            iy = SharedState.PTop + 90 - (msrSz.Height / 2)
            ga.DrawString(_currentText, fT, Brushes.Silver, ix, iy)
            ix = 105 - msrSz.Width / 2
            iy = SharedState.PTop + 140 - (msrSz.Height / 2)
            ga.DrawString(_currentText, fT, Brushes.Silver, ix, iy)
            ix = 105 - msrSz.Width / 2
            iy = SharedState.PTop + 190 - (msrSz.Height / 2)
            ga.DrawString(_currentText, fT, Brushes.Silver, ix, iy)
            ix = 105 - msrSz.Width / 2
            iy = SharedState.PTop + 240 - (msrSz.Height / 2)
            ga.DrawString(_currentText, fT, Brushes.Silver, ix, iy)
        End If

        fs = 10.5
        fT.Dispose()

        fT = New Font(SharedState.InsatuFont, fs, FontStyle.Regular)

        ' On sheet kinds 31 and 32, the page number jumps forward to the section's sheet count + 1
        ' when that exceeds the current count. Kind 32 also adds Kaidate when the hardware list is
        ' printed. For example, _sheetCounts(5) = 3 with _pageNumber = 2 prints 4, and the counter
        ' ends at 5. The start-number offset is not applied on these jumps.
        If Checkページ印刷.Checked = True Then
            If _sheetKind = 31 And Check平面図.Checked = True And (_sheetCounts(5) + 1 > 0) And (_sheetCounts(5) + 1 > _pageNumber) Then '金物数があれば
                _currentText = Messages.GetPagePrefix() & (_sheetCounts(5) + 1) 'シートの最大を求める
                _pageNumber = (_sheetCounts(5) + 1)
            ElseIf _sheetKind = 32 And Check金物一覧表.Checked = True And Check平面図金物.Checked = True And (_sheetCounts(17) + SharedState.Kaidate + 1 > 0) And (_sheetCounts(17) + SharedState.Kaidate + 1 > _pageNumber) Then '平面図金物があれば
                _currentText = Messages.GetPagePrefix() & (_sheetCounts(17) + SharedState.Kaidate + 1) 'シートの最大を求める
                _pageNumber = (_sheetCounts(17) + SharedState.Kaidate + 1)
            ElseIf _sheetKind = 32 And Check金物一覧表.Checked = False And Check平面図金物.Checked = True And (_sheetCounts(17) + 1 > 0) And (_sheetCounts(17) + 1 > _pageNumber) Then '平面図金物があれば
                _currentText = Messages.GetPagePrefix() & (_sheetCounts(17) + 1) 'シートの最大を求める
                _pageNumber = (_sheetCounts(17) + 1)
            ElseIf Check表紙.Checked = True Then
                _currentText = Messages.GetPagePrefix() & _pageNumber
            ElseIf Fix(Val(Text印刷開始番号.Text)) <= 0 Then
                _currentText = Messages.GetPagePrefix() & _pageNumber
            Else
                ' Otherwise the start number shifts the count: _pageNumber 3 with a start of 10
                ' prints 12.
                _currentText = Messages.GetPagePrefix() & _pageNumber + Fix(Val(Text印刷開始番号.Text)) - 1
            End If
            ' The counter advances only when page printing is on.
            _pageNumber = _pageNumber + 1
            ' Centred numbers get a suffix and sit 275 mm below PTop, centred at PLeft + 90 in
            ' mode 1 and at PLeft + 180 otherwise. Numbers that are not centred are right-aligned
            ' to PLeft + 175 or PLeft + 385 on the version line.
            If Check頁印刷中央下.Checked Then
                _currentText = _currentText & Messages.GetPageSuffix()
                Dim msrSz As SizeF = ga.MeasureString(_currentText, fT, 1000, sf)
                If _layoutMode = 1 Then
                    ix = SharedState.PLeft + 90 - (msrSz.Width / 2)
                Else
                    ix = SharedState.PLeft + 180 - (msrSz.Width / 2)
                End If
                iy = SharedState.PTop + 275 - msrSz.Height
                ga.DrawString(_currentText, fT, Brushes.Black, ix, iy)
            Else
                Dim msrSz As SizeF = ga.MeasureString(_currentText, fT, 1000, sf)
                If _layoutMode = 1 Then
                    ix = SharedState.PLeft + 175 - msrSz.Width
                Else
                    ix = SharedState.PLeft + 385 - msrSz.Width
                End If
                iy = SharedState.PTop - 10
                ga.DrawString(_currentText, fT, Brushes.Black, ix, iy)
            End If
        End If
        fT.Dispose()
        pn.Dispose()
        Br1.Dispose()
        sf.Dispose()
    End Sub


End Class
End Namespace
