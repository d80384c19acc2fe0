' Draws one printed page onto a GDI+ surface in millimetre units. It first sets the page margins
' in SharedState.PLeft and PTop, and every position below is measured from them. It then writes a
' version header and a second header line chosen by SharedState.SindanNaiyoChk. Next it stamps one
' large silver text five times down the page. If page numbering is checked, it prints a number
' built from _pageNumber and advances that field, so consecutive calls carry the numbering
' forward.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    Private Sub DrawDiaphragmOrA3DeteriorationPlanPage(ByVal g As Graphics)

        Dim drawFont As Font
        Dim fontSize As Single

        Dim blackBrush As SolidBrush

        Dim blackPen As Pen = New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        blackBrush = New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))

        fontSize = 9
        drawFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)

        Dim x As Single, y As Single

        Dim format As New StringFormat()


        ' Every coordinate, offset and text measurement from here on is in millimetres, so
        ' constants such as 205, 105 and 275 are page distances.
        g.PageUnit = GraphicsUnit.Millimeter

        ' An offset of 5 or less is subtracted from a base margin, and a larger offset gets a
        ' fixed margin. For example, a left offset of 3 gives 17, while 5 and 6 both give 15, so
        ' the margin has no jump at the boundary.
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
        ' A bottom-centred page number in layout mode 1 moves the left margin 4 mm further left.
        If (Check頁印刷中央下.Checked = True) And (_layoutMode = 1) Then
            SharedState.PLeft = SharedState.PLeft - 4
        End If


        Dim textSize As SizeF

        Dim versionText As String = ""

        ' Mid from position 5 drops the first four characters of SharedState.VERSION.
        versionText = Messages.ikw() & Mid(SharedState.VERSION, 5)
        ' Val returns 0 for an empty or non-numeric prefix, so either case takes this first format
        ' without the prefix.
        If Val(_versionPrefix) = 0 Then
            _currentText = Messages.ikx() & versionText & SharedState.VERSIONSUB & Messages.iky()
        Else
            _currentText = _versionPrefix & Messages.ikz() & versionText & SharedState.VERSIONSUB & Messages.iky()
        End If

        drawFont.Dispose()
        fontSize = 8
        ' The 8 pt header font depends on whether the configured print font equals one particular
        ' font name.
        If SharedState.InsatuFont = Messages.ә() Then
            drawFont = New Font(Messages.hqg(), fontSize, FontStyle.Regular)
        Else
            drawFont = New Font(Messages.idx(), fontSize, FontStyle.Regular)
        End If

        x = SharedState.PLeft
        ' The version line sits 10 mm above the top margin, and the next line sits 7 mm above it.
        y = SharedState.PTop - 10

        g.DrawString(_currentText, drawFont, Brushes.Black, x, y)

        drawFont.Dispose()
        drawFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)

        ' For any SindanNaiyoChk value outside 0 to 5, no branch runs and _currentText still holds
        ' the version line, which is then drawn again below in the print font.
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
        g.DrawString(_currentText, drawFont, Brushes.Black, x, y)

        drawFont.Dispose()
        If _layoutMode = 1.4 Then

            fontSize = 72
            drawFont = New Font(Messages.ә(), fontSize, FontStyle.Bold)
            _currentText = Messages.ilh()

            ' A measuring width of 5000 keeps the 72 pt text on one line. Each copy is centred on
            ' x = 205 and on y = PTop + 40, 90, 140, 190 and 240, which places them 50 mm apart.
            textSize = g.MeasureString(_currentText, drawFont, 5000, format)
            x = (205) - (textSize.Width / 2)
            y = SharedState.PTop + 40 - (textSize.Height / 2)
            g.DrawString(_currentText, drawFont, Brushes.Silver, x, y)

            x = (205) - (textSize.Width / 2)
            y = SharedState.PTop + 90 - (textSize.Height / 2)
            g.DrawString(_currentText, drawFont, Brushes.Silver, x, y)

            x = (205) - (textSize.Width / 2)
            y = SharedState.PTop + 140 - (textSize.Height / 2)
            g.DrawString(_currentText, drawFont, Brushes.Silver, x, y)

            x = (205) - (textSize.Width / 2)
            y = SharedState.PTop + 190 - (textSize.Height / 2)
            g.DrawString(_currentText, drawFont, Brushes.Silver, x, y)

            x = (205) - (textSize.Width / 2)
            y = SharedState.PTop + 240 - (textSize.Height / 2)
            g.DrawString(_currentText, drawFont, Brushes.Silver, x, y)
        Else
            fontSize = 72
            drawFont = New Font(Messages.ә(), fontSize, FontStyle.Bold)
            _currentText = Messages.ili()

            ' This branch stamps the same five rows as the other one, centred on x = 105 instead.
            textSize = g.MeasureString(_currentText, drawFont, 5000, format)
            x = (105) - (textSize.Width / 2)
            y = SharedState.PTop + 40 - (textSize.Height / 2)
            g.DrawString(_currentText, drawFont, Brushes.Silver, x, y)

            x = (105) - (textSize.Width / 2)
            y = SharedState.PTop + 90 - (textSize.Height / 2)
            g.DrawString(_currentText, drawFont, Brushes.Silver, x, y)

            x = (105) - (textSize.Width / 2)
            y = SharedState.PTop + 140 - (textSize.Height / 2)
            g.DrawString(_currentText, drawFont, Brushes.Silver, x, y)

            x = (105) - (textSize.Width / 2)
            y = SharedState.PTop + 190 - (textSize.Height / 2)
            g.DrawString(_currentText, drawFont, Brushes.Silver, x, y)

            x = (105) - (textSize.Width / 2)
            y = SharedState.PTop + 240 - (textSize.Height / 2)
            g.DrawString(_currentText, drawFont, Brushes.Silver, x, y)
        End If

        drawFont.Dispose()
        fontSize = 10.5
        drawFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)

        If Checkページ印刷.Checked = True Then
            ' Here the page number jumps to the sheet count plus one, but only when that is
            ' greater than the current number, so numbering never goes backwards. For example,
            ' with _sheetCounts(5) = 3 and _pageNumber = 2, it prints 4 and stores 4, which the
            ' increment below turns into 5.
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
                    ' A start number of zero, a negative one or a non-numeric one prints
                    ' _pageNumber unchanged. Otherwise the number is shifted so that page 1 shows
                    ' the start value: a start of 10 with _pageNumber 2 prints 11.
                    If Fix(Val(Text印刷開始番号.Text)) <= 0 Then
                        _currentText = Messages.inp() & _pageNumber
                    Else
                        _currentText = Messages.inp() & _pageNumber + Fix(Val(Text印刷開始番号.Text)) - 1
                    End If
                End If
            End If
            ' The increment comes after the text is built, so the next call prints the following
            ' number.
            _pageNumber = _pageNumber + 1

            If Check頁印刷中央下.Checked = True Then
                _currentText = _currentText & Messages.inq()
                ' The bottom-centre number is centred 90 mm or 180 mm right of the margin, and its
                ' bottom edge sits at PTop + 275.
                textSize = g.MeasureString(_currentText, drawFont, 1000, format)
                If _layoutMode = 1 Then
                    x = SharedState.PLeft + 90 - (textSize.Width / 2)
                Else
                    x = SharedState.PLeft + 180 - (textSize.Width / 2)
                End If
                y = SharedState.PTop + 275 - textSize.Height
                g.DrawString(_currentText, drawFont, Brushes.Black, x, y)
            Else

                ' Otherwise the number is right-aligned so it ends 175 mm or 385 mm right of the
                ' margin, on the same row as the version header.
                textSize = g.MeasureString(_currentText, drawFont, 1000, format)
                If _layoutMode = 1 Then
                    x = SharedState.PLeft + 175 - textSize.Width
                Else
                    x = SharedState.PLeft + 385 - textSize.Width
                End If
                y = SharedState.PTop - 10
                g.DrawString(_currentText, drawFont, Brushes.Black, x, y)
            End If
        End If

        ' Every GDI object this method created is released here, including the pen and brush,
        ' which are never used for drawing.
        drawFont.Dispose()
        blackPen.Dispose()
        blackBrush.Dispose()
        format.Dispose()
    End Sub

End Class
End Namespace
