' Draws the fixed header, repeated background text and optional page number of one printed page,
' in millimetres. It first sets the shared margins SharedState.PLeft and PTop from the printer
' offsets, and every later position is measured from them. It then draws a version line and a
' second heading line near the top, stamps one large silver string five times down the page, and
' can print a page number. _pageNumber persists between calls and is advanced once per call, or
' jumps forward to sheet counts for sheet kinds 31 and 32, so pages must be drawn in order.
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic.DateAndTime
Imports Microsoft.VisualBasic.FileIO
Imports System.Drawing
Imports StructuralCalc


Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    Private Sub DrawTraditionalAgingPage(ByVal g As System.Drawing.Graphics)
        Dim textFont As System.Drawing.Font
        Dim fontSize As Single
        Dim brush As System.Drawing.SolidBrush
        Dim pen As New System.Drawing.Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        brush = New System.Drawing.SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
        fontSize = 9
        textFont = New System.Drawing.Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
        Dim x, y As Single
        Dim sf As System.Drawing.StringFormat = New System.Drawing.StringFormat()
        Dim size As SizeF
        Dim title As String = ""

        g.PageUnit = GraphicsUnit.Millimeter

        ' The margins clamp continuously: a left offset of 3 gives PLeft 17, and 5 or more gives
        ' 15; a top offset of 2 gives PTop 13, and 5 or more gives 10.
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
        ' Shifts the whole page 4 mm left whenever the page number is centred at the bottom.
        If Check頁印刷中央下.Checked = True Then
            SharedState.PLeft = SharedState.PLeft - 4
        End If

        title = Messages.ikw() & Mid(SharedState.VERSION, 5)
        ' Val returns 0 for an empty or non-numeric prefix, so that case takes the first format
        ' without the prefix.
        If Val(_versionPrefix) = 0 Then
            _currentText = Messages.ikx() & title & SharedState.VERSIONSUB & Messages.iky()
        Else
            _currentText = _versionPrefix & Messages.ikz() & title & SharedState.VERSIONSUB & Messages.iky()
        End If
        ' The version line uses a fixed 8 pt face chosen by the configured print font; the next
        ' line goes back to the configured font at the same size.
        fontSize = 8
        textFont.Dispose()
        If SharedState.InsatuFont = Messages.ә() Then
            textFont = New System.Drawing.Font(Messages.hqg(), fontSize, FontStyle.Regular)
        Else
            textFont = New System.Drawing.Font(Messages.idx(), fontSize, FontStyle.Regular)
        End If
        x = SharedState.PLeft
        y = SharedState.PTop - 10
        g.DrawString(_currentText, textFont, Brushes.Black, x, y)

        textFont.Dispose()
        textFont = New System.Drawing.Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)

        ' Any SindanNaiyoChk value outside 0 to 5 leaves _currentText holding the version text,
        ' which is then drawn again 3 mm lower.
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
        g.DrawString(_currentText, textFont, Brushes.Black, x, y)

        textFont.Dispose()
        ' The string and font do not change across the five draws, so one measurement centres
        ' every copy; the centres run from PTop+40 to PTop+240 in 50 mm steps, about x 205 in this
        ' mode and x 105 otherwise.
        If _layoutMode = 1.4 Then
            fontSize = 72
            textFont = New System.Drawing.Font(Messages.ә(), fontSize, FontStyle.Bold)
            _currentText = Messages.ilh()
            size = g.MeasureString(_currentText, textFont, 5000, sf)
            x = 205 - size.Width / 2
            y = SharedState.PTop + 40 - (size.Height / 2)
            g.DrawString(_currentText, textFont, Brushes.Silver, x, y)
            x = 205 - size.Width / 2
            y = SharedState.PTop + 90 - (size.Height / 2)
            g.DrawString(_currentText, textFont, Brushes.Silver, x, y)
            x = 205 - size.Width / 2
            y = SharedState.PTop + 140 - (size.Height / 2)
            g.DrawString(_currentText, textFont, Brushes.Silver, x, y)
            x = 205 - size.Width / 2
            y = SharedState.PTop + 190 - (size.Height / 2)
            g.DrawString(_currentText, textFont, Brushes.Silver, x, y)
            x = 205 - size.Width / 2
            y = SharedState.PTop + 240 - (size.Height / 2)
            g.DrawString(_currentText, textFont, Brushes.Silver, x, y)
        Else
            fontSize = 72
            textFont = New System.Drawing.Font(Messages.ә(), fontSize, FontStyle.Bold)
            _currentText = Messages.ili()
            size = g.MeasureString(_currentText, textFont, 5000, sf)
            x = 105 - size.Width / 2
            y = SharedState.PTop + 40 - (size.Height / 2)
            g.DrawString(_currentText, textFont, Brushes.Silver, x, y)
            x = 105 - size.Width / 2
            y = SharedState.PTop + 90 - (size.Height / 2)
            g.DrawString(_currentText, textFont, Brushes.Silver, x, y)
            x = 105 - size.Width / 2
            y = SharedState.PTop + 140 - (size.Height / 2)
            g.DrawString(_currentText, textFont, Brushes.Silver, x, y)
            x = 105 - size.Width / 2
            y = SharedState.PTop + 190 - (size.Height / 2)
            g.DrawString(_currentText, textFont, Brushes.Silver, x, y)
            x = 105 - size.Width / 2
            y = SharedState.PTop + 240 - (size.Height / 2)
            g.DrawString(_currentText, textFont, Brushes.Silver, x, y)
        End If

        fontSize = 10.5
        textFont.Dispose()
        textFont = New System.Drawing.Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)

        ' For sheet kinds 31 and 32 the number can skip ahead. For example, _sheetCounts(5)=3 with
        ' _pageNumber 2 prints 4, sets _pageNumber to 4, and the increment below makes it 5.
        If Checkページ印刷.Checked = True Then

            If _sheetKind = 31 And Check平面図.Checked And _sheetCounts(5) + 1 > 0 And _sheetCounts(5) + 1 > _pageNumber Then
                _currentText = Messages.inp() & _sheetCounts(5) + 1
                _pageNumber = _sheetCounts(5) + 1
            ElseIf _sheetKind = 32 And Check金物一覧表.Checked And Check平面図金物.Checked And
                    _sheetCounts(17) + SharedState.Kaidate + 1 > 0 And _sheetCounts(17) + SharedState.Kaidate + 1 > _pageNumber Then
                _currentText = Messages.inp() & _sheetCounts(17) + SharedState.Kaidate + 1
                _pageNumber = _sheetCounts(17) + SharedState.Kaidate + 1
            ElseIf _sheetKind = 32 And Check金物一覧表.Checked = False And Check平面図金物.Checked And
                    _sheetCounts(17) + 1 > 0 And _sheetCounts(17) + 1 > _pageNumber Then
                _currentText = Messages.inp() & _sheetCounts(17) + 1
                _pageNumber = _sheetCounts(17) + 1
            Else
                If Check表紙.Checked Then
                    _currentText = Messages.inp() & _pageNumber
                Else
                    ' Fix(Val(...)) turns empty or unreadable text into 0. A start number of 5
                    ' with _pageNumber 1 prints 5, while the counter itself stays unshifted. With
                    ' Check表紙 checked the start number is ignored.
                    If Fix(Val(Text印刷開始番号.Text)) <= 0 Then
                        _currentText = Messages.inp() & _pageNumber
                    Else
                        _currentText = Messages.inp() & _pageNumber + Fix(Val(Text印刷開始番号.Text)) - 1
                    End If
                End If
            End If

            ' The counter advances only after the label is built, so each call prints the current
            ' number and leaves the next one ready.
            _pageNumber = _pageNumber + 1
            If Check頁印刷中央下.Checked = True Then
                _currentText = _currentText & Messages.inq()
                size = g.MeasureString(_currentText, textFont, 1000, sf)
                ' The number is centred on PLeft+90 in layout 1 and PLeft+180 otherwise, and its
                ' baseline sits so the text ends at PTop+275.
                If _layoutMode = 1 Then
                    x = SharedState.PLeft + 90 - size.Width / 2
                Else
                    x = SharedState.PLeft + 180 - size.Width / 2
                End If
                y = SharedState.PTop + 275 - size.Height
                g.DrawString(_currentText, textFont, Brushes.Black, x, y)
            Else
                ' Otherwise the number is right-aligned to PLeft+175 or PLeft+385, on the same top
                ' line as the version text.
                size = g.MeasureString(_currentText, textFont, 1000, sf)
                If _layoutMode = 1 Then
                    x = SharedState.PLeft + 175 - size.Width
                Else
                    x = SharedState.PLeft + 385 - size.Width
                End If
                y = SharedState.PTop - 10
                g.DrawString(_currentText, textFont, Brushes.Black, x, y)
            End If
        End If
        ' Only the last font is still alive here; each earlier font was disposed before it was
        ' replaced.
        textFont.Dispose()
        sf.Dispose()
        brush.Dispose()
        pen.Dispose()
    End Sub
End Class
End Namespace
