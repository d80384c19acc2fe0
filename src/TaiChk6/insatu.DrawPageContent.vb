' Draws the fixed furniture of one printed page onto a Graphics in millimetre units: a version
' header, a second header line chosen by SindanNaiyoChk, five large silver text stamps down the
' page and, optionally, a page number. Margins are derived from the printer offsets and stored in
' SharedState.PLeft and PTop before anything is placed. The page counter _pageNumber is read and
' then advanced once per call when page numbering is on, so calls must come one per page, in page
' order.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits Form

    ' 印刷

    Private Sub DrawPageContent(ByVal g As System.Drawing.Graphics)
        Dim fo As Font
        Dim i As Single
        Dim br As SolidBrush
        Dim p As Pen

        p = New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        br = New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
        i = 9
        fo = New Font(SharedState.InsatuFont, i, FontStyle.Regular)

        Dim x, y As Single
        Dim sf As New StringFormat
        ' Every coordinate and size below is in millimetres, measured from the page origin.
        g.PageUnit = GraphicsUnit.Millimeter

        ' Small offsets are subtracted from a 20 mm margin, so an offset of 3 gives PLeft 17,
        ' while any offset above 5 falls back to a fixed 15 mm.
        If _leftOffset <= 5 Then
            SharedState.PLeft = 20 - _leftOffset
        Else
            SharedState.PLeft = 15
        End If
        ' The same rule applied to the top: an offset of 4 gives PTop 11, and any offset above 5
        ' gives 10.
        If _topOffset <= 5 Then
            SharedState.PTop = 15 - _topOffset
        Else
            SharedState.PTop = 10
        End If
        ' A centred bottom page number moves the whole left margin 4 mm further left.
        If Check頁印刷中央下.Checked Then
            SharedState.PLeft -= 4
        End If

        Dim PrintP As String = ""
        PrintP = Messages.ikw() & Mid(SharedState.VERSION, 5)
        ' Val returns 0 for empty or non-numeric text, so either case selects the unprefixed
        ' header.
        If Val(_versionPrefix) = 0 Then
            _currentText = Messages.ikx() & PrintP & SharedState.VERSIONSUB & Messages.iky()
        Else
            _currentText = _versionPrefix & Messages.ikz() & PrintP & SharedState.VERSIONSUB & Messages.iky()
        End If

        i = 8
        fo.Dispose()
        ' When the print font equals the face from Messages.ә, the header is drawn in the face
        ' from hqg, otherwise in the one from idx.
        If SharedState.InsatuFont = Messages.ә() Then
            fo = New Font(Messages.hqg(), i, FontStyle.Regular)
        Else
            fo = New Font(Messages.idx(), i, FontStyle.Regular)
        End If
        x = CSng(SharedState.PLeft)
        y = CSng(SharedState.PTop - 10)
        g.DrawString(_currentText, fo, Brushes.Black, x, y)
        fo.Dispose()
        fo = New Font(SharedState.InsatuFont, i, FontStyle.Regular)
        ' Values of SindanNaiyoChk outside 0 to 5 leave _currentText unchanged, so the version
        ' header text is drawn again on the second line.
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
        x = CSng(SharedState.PLeft)
        y = CSng(SharedState.PTop - 7)
        g.DrawString(_currentText, fo, Brushes.Black, x, y)


        ' Only an exact _layoutMode of 1.4 centres the stamps at x 205; any other value centres
        ' them at x 105.
        If _layoutMode = 1.4 Then
            'A3横
            Dim s As SizeF
            i = 72
            fo.Dispose()
            fo = New Font(Messages.ә(), i, FontStyle.Bold)
            _currentText = Messages.ilh()
            ' MeasureString gives the stamp's size so that each copy can be centred on its point.
            s = g.MeasureString(_currentText, fo, 5000, sf)
            x = CSng(205 - s.Width / 2)
            ' The five copies are centred 50 mm apart; with PTop 15 their centres fall at y 55,
            ' 105, 155, 205 and 255.
            y = CSng(SharedState.PTop + 40 - s.Height / 2)
            g.DrawString(_currentText, fo, Brushes.Silver, x, y)

            x = CSng(205 - s.Width / 2)
            y = CSng(SharedState.PTop + 90 - s.Height / 2)
            g.DrawString(_currentText, fo, Brushes.Silver, x, y)

            x = CSng(205 - s.Width / 2)
            y = CSng(SharedState.PTop + 140 - s.Height / 2)
            g.DrawString(_currentText, fo, Brushes.Silver, x, y)

            x = CSng(205 - s.Width / 2)
            y = CSng(SharedState.PTop + 190 - s.Height / 2)
            g.DrawString(_currentText, fo, Brushes.Silver, x, y)

            x = CSng(205 - s.Width / 2)
            y = CSng(SharedState.PTop + 240 - s.Height / 2)
            g.DrawString(_currentText, fo, Brushes.Silver, x, y)

        Else
            Dim s As SizeF
            i = 72
            fo.Dispose()
            fo = New Font(Messages.ә(), i, FontStyle.Bold)
            _currentText = Messages.ili()
            s = g.MeasureString(_currentText, fo, 5000, sf)
            x = CSng(105 - s.Width / 2)
            y = CSng(SharedState.PTop + 40 - s.Height / 2)
            g.DrawString(_currentText, fo, Brushes.Silver, x, y)

            x = CSng(105 - s.Width / 2)
            y = CSng(SharedState.PTop + 90 - s.Height / 2)
            g.DrawString(_currentText, fo, Brushes.Silver, x, y)

            x = CSng(105 - s.Width / 2)
            y = CSng(SharedState.PTop + 140 - s.Height / 2)
            g.DrawString(_currentText, fo, Brushes.Silver, x, y)

            x = CSng(105 - s.Width / 2)
            y = CSng(SharedState.PTop + 190 - s.Height / 2)
            g.DrawString(_currentText, fo, Brushes.Silver, x, y)

            x = CSng(105 - s.Width / 2)
            y = CSng(SharedState.PTop + 240 - s.Height / 2)
            g.DrawString(_currentText, fo, Brushes.Silver, x, y)
        End If

        i = 10.5!
        fo.Dispose()
        fo = New Font(SharedState.InsatuFont, i, FontStyle.Regular)

        If Checkページ印刷.Checked = True Then
            ' When a plan sheet's count plus one exceeds the running counter, numbering jumps
            ' forward; with _sheetCounts(5) at 3 and _pageNumber at 2 the page shows 4.
            If (_sheetKind = 31 And Check平面図.Checked = True) And _sheetCounts(5) + 1 > 0 And _sheetCounts(5) + 1 > _pageNumber Then
                _currentText = Messages.inp() & (_sheetCounts(5) + 1)
                _pageNumber = _sheetCounts(5) + 1

            ElseIf (_sheetKind = 32 And Check金物一覧表.Checked = True And Check平面図金物.Checked = True) And _sheetCounts(17) + SharedState.Kaidate + 1 > 0 And _sheetCounts(17) + SharedState.Kaidate + 1 > _pageNumber Then
                _currentText = Messages.inp() & (_sheetCounts(17) + SharedState.Kaidate + 1)
                _pageNumber = _sheetCounts(17) + SharedState.Kaidate + 1

            ElseIf (_sheetKind = 32 And Check金物一覧表.Checked = False And Check平面図金物.Checked = True) And _sheetCounts(17) + 1 > 0 And _sheetCounts(17) + 1 > _pageNumber Then
                _currentText = Messages.inp() & (_sheetCounts(17) + 1)
                _pageNumber = _sheetCounts(17) + 1
            Else
                ' With a cover page the raw counter is shown; otherwise a positive start number
                ' shifts it, so start 5 on counter 1 prints 5.
                If Check表紙.Checked Then
                    _currentText = Messages.inp() & CStr(_pageNumber)
                Else
                    If Fix(Val(Text印刷開始番号.Text)) <= 0 Then
                        _currentText = Messages.inp() & CStr(_pageNumber)
                    Else
                        _currentText = Messages.inp() & CStr(_pageNumber + Fix(Val(Text印刷開始番号.Text)) - 1)
                    End If
                End If
            End If
            ' The counter advances after the number has been built, so the next call starts one
            ' higher, also after a jump.
            _pageNumber = _pageNumber + 1
            If Check頁印刷中央下.Checked Then
                _currentText += Messages.inq()
                Dim s As SizeF
                s = g.MeasureString(_currentText, fo, 1000, sf)
                ' A centred number is placed at PLeft plus 90 when _layoutMode is 1, otherwise at
                ' PLeft plus 180, with its bottom edge at PTop plus 275.
                If _layoutMode = 1 Then
                    x = CSng(SharedState.PLeft + 90 - s.Width / 2)
                Else
                    x = CSng(SharedState.PLeft + 180 - s.Width / 2)
                End If
                y = CSng(SharedState.PTop + 275 - s.Height)
                g.DrawString(_currentText, fo, Brushes.Black, x, y)
            Else
                Dim s As SizeF
                s = g.MeasureString(_currentText, fo, 1000, sf)
                ' Otherwise the number is right-aligned so it ends at PLeft plus 175 or 385, on
                ' the header baseline.
                If _layoutMode = 1 Then
                    x = CSng(SharedState.PLeft + 175 - s.Width)
                Else
                    x = CSng(SharedState.PLeft + 385 - s.Width)
                End If
                y = CSng(SharedState.PTop - 10)
                g.DrawString(_currentText, fo, Brushes.Black, x, y)
            End If

        End If

        ' The font, string format, brush and pen are created inside this method and released here.
        fo.Dispose()
        sf.Dispose()
        br.Dispose()
        p.Dispose()
    End Sub
End Class
End Namespace
