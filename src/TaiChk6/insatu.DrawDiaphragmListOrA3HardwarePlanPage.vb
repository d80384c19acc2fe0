' Draws one printed page's header, watermark and optional page number onto a Graphics measured in
' millimetres. It first sets the page margins in SharedState.PLeft and PTop, and every later
' position is taken from them, so they must be set before any drawing. It then writes a version
' line and a diagnosis-content line above the top margin and stamps a large silver text five times
' down the page. When page numbering is on, _pageNumber advances on each call, so pages must be
' drawn in order.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    '印刷物を作成する
    Private Sub DrawDiaphragmListOrA3HardwarePlanPage(ByVal g As Graphics)

        Dim The_Font As Font
        Dim Font_Size_PDF As Single

        Dim pn As New System.Drawing.Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim br As New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))

        Font_Size_PDF = 9
        The_Font = New Font(SharedState.InsatuFont, Font_Size_PDF, FontStyle.Regular)

        Dim X As Single
        Dim y As Single
        Dim fp As System.Drawing.StringFormat
        Dim sz2 As System.Drawing.SizeF
        Dim X2 As Single
        Dim y2 As Single

        fp = New System.Drawing.StringFormat()

        ' Every coordinate and offset below is in millimetres, not pixels.
        g.PageUnit = Drawing.GraphicsUnit.Millimeter

        ' The printer offset is folded into the margin only up to 5 mm: an offset of 3 gives PLeft
        ' = 17, while any offset above 5 gives a fixed 15.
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

        ' A centred page number in layout mode 1 shifts the whole left margin 4 mm further left.
        If Check頁印刷中央下.Checked And (_layoutMode = 1) Then
            SharedState.PLeft = SharedState.PLeft - 4
        End If

        Dim objString As String = ""

        ' Mid from position 5 drops the first four characters of the version string.
        objString = Messages.ikw() & Mid(SharedState.VERSION, 5)

        ' When the prefix's numeric value is zero, the prefix is left out and a different leading
        ' message is used.
        If Val(_versionPrefix) = 0 Then
            _currentText = Messages.ikx() & objString & SharedState.VERSIONSUB & Messages.iky()
        Else
            _currentText = _versionPrefix & Messages.ikz() & objString & SharedState.VERSIONSUB & Messages.iky()
        End If


        Font_Size_PDF = 8
        The_Font.Dispose()

        ' The version line uses one of two fixed families, chosen by whether the shared print font
        ' equals one particular name.
        If SharedState.InsatuFont = Messages.ә() Then
            The_Font = New Font(Messages.hqg(), Font_Size_PDF, FontStyle.Regular)
        Else
            The_Font = New Font(Messages.idx(), Font_Size_PDF, FontStyle.Regular)
        End If

        X = SharedState.PLeft
        ' The version line sits 10 mm above the top margin, and the next line sits 3 mm below it.
        y = SharedState.PTop - 10

        g.DrawString(_currentText, The_Font, Brushes.Black, X, y)
        The_Font.Dispose()
        The_Font = New Font(SharedState.InsatuFont, Font_Size_PDF, FontStyle.Regular)


        ' Only values 0 to 5 pick a suffix. Any other value leaves _currentText holding the
        ' version line, which is then drawn again 3 mm lower.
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

        X = SharedState.PLeft
        y = SharedState.PTop - 7

        g.DrawString(_currentText, The_Font, Brushes.Black, X, y)

        ' Layout 1.4 centres the watermark at x = 205 mm, and all other layouts centre it at 105
        ' mm. The five stamps are centred on PTop + 40, 90, 140, 190 and 240. For a stamp 60 mm
        ' wide, X2 = 205 - 30 = 175.
        If _layoutMode = 1.4 Then

            Font_Size_PDF = 72
            The_Font.Dispose()
            The_Font = New Font(Messages.ә(), Font_Size_PDF, FontStyle.Bold)

            _currentText = Messages.ilh()
            sz2 = g.MeasureString(_currentText, The_Font, 5000, fp)

            X2 = 205 - sz2.Width / 2
            y2 = SharedState.PTop + 40 - sz2.Height / 2 '・高さ方向中央

            g.DrawString(_currentText, The_Font, Brushes.Silver, X2, y2)

            X2 = 205 - sz2.Width / 2
            y2 = SharedState.PTop + 90 - sz2.Height / 2 '・高さ方向中央

            g.DrawString(_currentText, The_Font, Brushes.Silver, X2, y2)

            X2 = 205 - sz2.Width / 2
            y2 = SharedState.PTop + 140 - sz2.Height / 2 '・高さ方向中央

            g.DrawString(_currentText, The_Font, Brushes.Silver, X2, y2)

            X2 = 205 - sz2.Width / 2
            y2 = SharedState.PTop + 190 - sz2.Height / 2 '・高さ方向中央

            g.DrawString(_currentText, The_Font, Brushes.Silver, X2, y2)

            X2 = 205 - sz2.Width / 2
            y2 = SharedState.PTop + 240 - sz2.Height / 2 '・高さ方向中央

            g.DrawString(_currentText, The_Font, Brushes.Silver, X2, y2)


        Else

            Font_Size_PDF = 72
            The_Font.Dispose()
            The_Font = New Font(Messages.ә(), Font_Size_PDF, FontStyle.Bold)

            _currentText = Messages.ili()
            sz2 = g.MeasureString(_currentText, The_Font, 5000, fp)

            X2 = 105 - sz2.Width / 2
            y2 = SharedState.PTop + 40 - sz2.Height / 2 '・高さ方向中央

            g.DrawString(_currentText, The_Font, Brushes.Silver, X2, y2)

            X2 = 105 - sz2.Width / 2
            y2 = SharedState.PTop + 90 - sz2.Height / 2 '・高さ方向中央

            g.DrawString(_currentText, The_Font, Brushes.Silver, X2, y2)

            X2 = 105 - sz2.Width / 2
            y2 = SharedState.PTop + 140 - sz2.Height / 2 '・高さ方向中央

            g.DrawString(_currentText, The_Font, Brushes.Silver, X2, y2)

            X2 = 105 - sz2.Width / 2
            y2 = SharedState.PTop + 190 - sz2.Height / 2 '・高さ方向中央

            g.DrawString(_currentText, The_Font, Brushes.Silver, X2, y2)

            X2 = 105 - sz2.Width / 2
            y2 = SharedState.PTop + 240 - sz2.Height / 2 '・高さ方向中央

            g.DrawString(_currentText, The_Font, Brushes.Silver, X2, y2)

        End If

        ' The page number is drawn in the shared print font at 10.5 pt.
        Font_Size_PDF = 10.5
        The_Font.Dispose()
        The_Font = New Font(SharedState.InsatuFont, Font_Size_PDF, FontStyle.Regular)
        If Checkページ印刷.Checked Then
            ' A plan sheet jumps the counter to its section's starting page when that page is
            ' ahead. With _sheetCounts(5) = 4 and _pageNumber = 2, it prints 5 and stores 5, and
            ' the increment below then makes it 6.
            If (_sheetKind = 31 And Check平面図.Checked()) And (_sheetCounts(5) + 1 > 0) And (_sheetCounts(5) + 1 > _pageNumber) Then
                _currentText = Messages.inp() & (_sheetCounts(5) + 1)
                _pageNumber = _sheetCounts(5) + 1
            ElseIf (_sheetKind = 32 And Check金物一覧表.Checked() And Check平面図金物.Checked()) And (_sheetCounts(17) + SharedState.Kaidate + 1 > 0) And (_sheetCounts(17) + SharedState.Kaidate + 1 > _pageNumber) Then
                _currentText = Messages.inp() & (_sheetCounts(17) + SharedState.Kaidate + 1)
                _pageNumber = _sheetCounts(17) + SharedState.Kaidate + 1
            ElseIf (_sheetKind = 32 And Check金物一覧表.Checked() = False And Check平面図金物.Checked()) And (_sheetCounts(17) + 1 > 0) And (_sheetCounts(17) + 1 > _pageNumber) Then
                _currentText = Messages.inp() & (_sheetCounts(17) + 1)
                _pageNumber = _sheetCounts(17) + 1
            Else
                ' With a cover page, or with a start number of 0 or less, the raw counter is
                ' printed. Otherwise the number is shifted by start - 1, so a start of 3 with
                ' counter 2 prints 4.
                If Check表紙.Checked = True Then
                    _currentText = Messages.inp() & (_pageNumber)
                ElseIf Fix(Val(Text印刷開始番号.Text)) <= 0 Then
                    _currentText = Messages.inp() & (_pageNumber)
                Else
                    _currentText = Messages.inp() & (_pageNumber + Fix(Val(Text印刷開始番号.Text)) - 1)
                End If
            End If
            ' The counter advances after every numbered page, including pages that jumped above.
            _pageNumber = _pageNumber + 1
            If Check頁印刷中央下.Checked = True Then
                _currentText = _currentText & Messages.inq()
                ' The number is centred on PLeft + 90 in layout 1 and on PLeft + 180 otherwise.
                ' Its bottom edge sits at PTop + 275.
                sz2 = g.MeasureString(_currentText, The_Font, 1000, fp)
                If _layoutMode = 1 Then
                    X2 = SharedState.PLeft + 90 - sz2.Width / 2
                Else
                    X2 = SharedState.PLeft + 180 - sz2.Width / 2
                End If
                y2 = SharedState.PTop + 275 - sz2.Height
                g.DrawString(_currentText, The_Font, Brushes.Black, X2, y2)
            Else
                ' The number is right-aligned to PLeft + 175 in layout 1 and to PLeft + 385
                ' otherwise, at the same height as the version line.
                sz2 = g.MeasureString(_currentText, The_Font, 1000, fp)
                If _layoutMode = 1 Then
                    X2 = SharedState.PLeft + 175 - sz2.Width
                Else
                    X2 = SharedState.PLeft + 385 - sz2.Width
                End If
                y2 = SharedState.PTop - 10

                g.DrawString(_currentText, The_Font, Brushes.Black, X2, y2)
            End If
        End If

        ' The last font and the format object are released here because they were created inside
        ' this method.
        The_Font.Dispose()
        fp.Dispose()
        pn.Dispose()
        br.Dispose()

    End Sub
End Class
End Namespace
