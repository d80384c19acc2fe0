' Draws the fixed furniture of one printed page onto a Graphics surface in millimetre units. It
' sets the shared page margins, writes two header lines, stamps a large silver text five times
' down the sheet, and optionally prints a page number. The method reads and advances the form's
' _pageNumber, so each page should be drawn once and in order. SharedState.PLeft and PTop, set
' here, are the origin later drawing on the same page can rely on.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    Private Sub DrawWallSpec2UpperPage(ByVal gr As System.Drawing.Graphics)
        Dim BRUSH_BLACK As New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim PEN_BLACK As New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim drawFont                             As System.Drawing.Font
        Dim pt                                    As Single
        Dim x                                      As Single
        Dim y                                      As Single
        Dim sf                                  As StringFormat
        Dim SizeCheck1 As SizeF

        pt = 9
        drawFont = New Font(SharedState.InsatuFont, pt, FontStyle.Regular)

        sf = New StringFormat()

        ' All coordinates below are millimetres from here on, so the margin constants and font
        ' sizes mix units: positions in mm, fonts in points.
        gr.PageUnit = GraphicsUnit.Millimeter
        ' Small printer offsets are subtracted from a nominal margin, larger ones give a fixed
        ' margin. For example, _leftOffset 3 gives PLeft 17, while 6 gives 15.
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
        ' The centred page number format shifts the whole page 4 mm left, and this shift applies
        ' to every position derived from PLeft.
        If Check頁印刷中央下.Checked Then
            SharedState.PLeft = SharedState.PLeft - 4
        End If
        Dim Version As String
        Version = ""
        Version = Messages.ikw() + Mid(SharedState.VERSION, 5)
        ' Val returns 0 for a blank or non-numeric prefix, so in that case a built-in lead text is
        ' used instead of _versionPrefix.
        If Val(_versionPrefix) = 0 Then
            _currentText = Messages.ikx() + Version + SharedState.VERSIONSUB + Messages.iky()
        Else
            _currentText = _versionPrefix & Messages.ikz() & Version & SharedState.VERSIONSUB & Messages.iky()
        End If

        pt = 8
        drawFont.Dispose()
        ' The version line's font depends on whether the chosen print font equals one particular
        ' name; the 8 pt size is the same either way.
        If SharedState.InsatuFont = Messages.ә() Then
            drawFont = New Font(Messages.hqg(), pt, FontStyle.Regular)
        Else
            drawFont = New Font(Messages.idx(), pt, FontStyle.Regular)
        End If
        x = SharedState.PLeft
        y = SharedState.PTop - 10
        gr.DrawString(_currentText, drawFont, Brushes.Black, x, y)

        drawFont.Dispose()
        drawFont = New Font(SharedState.InsatuFont, pt, FontStyle.Regular)
        ' Only values 0 to 5 are handled. For any other value _currentText still holds the version
        ' text, so that text is drawn a second time at PTop - 7.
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

        x = SharedState.PLeft
        y = SharedState.PTop - 7
        gr.DrawString(_currentText, drawFont, Brushes.Black, x, y)
        drawFont.Dispose()

        ' The silver text is centred on x = 205 mm when _layoutMode is 1.4 and on x = 105 mm
        ' otherwise. It is repeated at 50 mm steps from PTop + 40 to PTop + 240, each copy centred
        ' vertically on its line.
        If _layoutMode = 1.4 Then
            pt = 72
            drawFont = New Font(Messages.ә(), pt, FontStyle.Bold)
            _currentText = Messages.ilh()
            ' The measuring width of 5000 is far wider than the text, so the height returned is
            ' that of a single line.
            SizeCheck1 = gr.MeasureString(_currentText, drawFont, 5000, sf)
            x = 205 - SizeCheck1.Width / 2
            y = SharedState.PTop + 40 - SizeCheck1.Height / 2
            gr.DrawString(_currentText, drawFont, Brushes.Silver, x, y)

            x = 205 - SizeCheck1.Width / 2
            y = SharedState.PTop + 90 - SizeCheck1.Height / 2
            gr.DrawString(_currentText, drawFont, Brushes.Silver, x, y)

            x = 205 - SizeCheck1.Width / 2
            y = SharedState.PTop + 140 - SizeCheck1.Height / 2
            gr.DrawString(_currentText, drawFont, Brushes.Silver, x, y)

            x = 205 - SizeCheck1.Width / 2
            y = SharedState.PTop + 190 - SizeCheck1.Height / 2
            gr.DrawString(_currentText, drawFont, Brushes.Silver, x, y)

            x = 205 - SizeCheck1.Width / 2
            y = SharedState.PTop + 240 - SizeCheck1.Height / 2
            gr.DrawString(_currentText, drawFont, Brushes.Silver, x, y)

        Else
            pt = 72
            drawFont = New Font(Messages.ә(), pt, FontStyle.Bold)
            _currentText = Messages.ili()
            SizeCheck1 = gr.MeasureString(_currentText, drawFont, 5000, sf)
            x = 105 - SizeCheck1.Width / 2
            y = SharedState.PTop + 40 - SizeCheck1.Height / 2
            gr.DrawString(_currentText, drawFont, Brushes.Silver, x, y)
            x = 105 - SizeCheck1.Width / 2
            y = SharedState.PTop + 90 - SizeCheck1.Height / 2
            gr.DrawString(_currentText, drawFont, Brushes.Silver, x, y)
            x = 105 - SizeCheck1.Width / 2
            y = SharedState.PTop + 140 - SizeCheck1.Height / 2
            gr.DrawString(_currentText, drawFont, Brushes.Silver, x, y)
            x = 105 - SizeCheck1.Width / 2
            y = SharedState.PTop + 190 - SizeCheck1.Height / 2
            gr.DrawString(_currentText, drawFont, Brushes.Silver, x, y)
            x = 105 - SizeCheck1.Width / 2
            y = SharedState.PTop + 240 - SizeCheck1.Height / 2
            gr.DrawString(_currentText, drawFont, Brushes.Silver, x, y)

        End If

        pt = 10.5
        ' This releases the 72 pt font created in whichever branch ran above.
        drawFont.Dispose()
        drawFont = New Font(SharedState.InsatuFont, pt, FontStyle.Regular)
        If Checkページ印刷.Checked Then
            ' VB And does not short-circuit, so every condition, including the _sheetCounts
            ' lookups, is evaluated. When a 31 or 32 sheet's count-based number is ahead of
            ' _pageNumber, numbering jumps forward to it and the start-number offset is not
            ' applied. For example, _sheetCounts(5) = 4 and _pageNumber = 2 prints 5, then leaves
            ' _pageNumber at 6.
            If _sheetKind = 31 And Check平面図.Checked And (_sheetCounts(5) + 1 > 0) And (_sheetCounts(5) + 1 > _pageNumber) Then
                _currentText = Messages.inp() & (_sheetCounts(5) + 1)
                _pageNumber = _sheetCounts(5) + 1
            ElseIf _sheetKind = 32 And Check金物一覧表.Checked And Check平面図金物.Checked And (_sheetCounts(17) + SharedState.Kaidate + 1 > 0) And (_sheetCounts(17) + SharedState.Kaidate + 1 > _pageNumber) Then
                _currentText = Messages.inp() & (_sheetCounts(17) + SharedState.Kaidate + 1)
                _pageNumber = _sheetCounts(17) + SharedState.Kaidate + 1
            ElseIf _sheetKind = 32 And Check金物一覧表.Checked = False And Check平面図金物.Checked And (_sheetCounts(17) + 1 > 0) And (_sheetCounts(17) + 1 > _pageNumber) Then
                _currentText = Messages.inp() & (_sheetCounts(17) + 1)
                _pageNumber = _sheetCounts(17) + 1
            ElseIf Check表紙.Checked = True Then
                _currentText = Messages.inp() & _pageNumber
            ElseIf Fix(Val(Text印刷開始番号.Text)) <= 0 Then
                _currentText = Messages.inp() & _pageNumber
            Else
                _currentText = Messages.inp() & (_pageNumber + Fix(Val(Text印刷開始番号.Text)) - 1)
            End If
            ' The counter advances on every printed page whichever branch built the text.
            _pageNumber = _pageNumber + 1
            If Check頁印刷中央下.Checked Then
                _currentText = _currentText + Messages.inq()
                SizeCheck1 = gr.MeasureString(_currentText, drawFont, 1000, sf)
                ' Only _layoutMode exactly 1 uses the narrow centre at PLeft + 90. The value 1.4
                ' tested earlier falls to the wide branch at PLeft + 180.
                If _layoutMode = 1 Then
                    x = CSng(SharedState.PLeft + 90 - SizeCheck1.Width / 2)
                Else
                    x = CSng(SharedState.PLeft + 180 - SizeCheck1.Width / 2)
                End If
                ' The text's bottom edge sits at PTop + 275 because its measured height is
                ' subtracted.
                y = CSng(SharedState.PTop + 275 - SizeCheck1.Height)
                gr.DrawString(_currentText, drawFont, Brushes.Black, x, y)

            Else
                SizeCheck1 = gr.MeasureString(_currentText, drawFont, 1000, sf)
                If _layoutMode = 1 Then
                    ' Without centring, the number is right-aligned so that its right edge sits at
                    ' PLeft + 175 or PLeft + 385, on the same line as the version header.
                    x = CSng(SharedState.PLeft + 175 - SizeCheck1.Width)
                Else
                    x = CSng(SharedState.PLeft + 385 - SizeCheck1.Width)
                End If
                y = CSng(SharedState.PTop - 10)
                gr.DrawString(_currentText, drawFont, Brushes.Black, x, y)
            End If
        End If
        ' Every GDI+ object created in this method is released before it returns.
        drawFont.Dispose()
        sf.Dispose()
        BRUSH_BLACK.Dispose()
        PEN_BLACK.Dispose()
    End Sub

End Class
End Namespace
