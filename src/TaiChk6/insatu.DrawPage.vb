' Draws the fixed furniture of one printed page onto a Graphics in millimetre units: a version
' header, a second header line picked by SharedState.SindanNaiyoChk, five large silver watermark
' strings down the page, and an optional page number. The margins it computes are written into
' SharedState.PLeft and SharedState.PTop, so any drawing that reads them afterwards uses these
' values. Each time a page number is printed, _pageNumber is advanced, so the method must run once
' per page, in page order. One Font variable is disposed and recreated at every size or face
' change, and the last one is disposed at the end.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits Form

    '****************************************************************
    '   印刷(DrawString)
    '****************************************************************
    Private Sub DrawPage(ByVal g As System.Drawing.Graphics)

        Dim printFont As Font
        Dim fontSize As Single
        Dim blackBrush As SolidBrush
        Dim blackPen As New Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))
        blackBrush = New SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))
        fontSize = 9
        printFont = New Font(SharedState.InsatuFont, fontSize, System.Drawing.FontStyle.Regular)

        Dim posX As Single       'X軸
        Dim posY As Single       'Y軸
        Dim format As New StringFormat
        Dim textSize As SizeF

        ' Every coordinate below is in millimetres only because the unit is set before the first
        ' draw; moving this later would misplace everything drawn before it.
        g.PageUnit = GraphicsUnit.Millimeter                                   'mm を使用

        '印刷位置の指定（左）
        If _leftOffset <= 5 Then
            ' Small offsets are subtracted from a 20 mm base (offset 3 gives 17 mm). Any offset
            ' above 5 falls back to a fixed 15 mm.
            SharedState.PLeft = 20 - _leftOffset
        Else
            SharedState.PLeft = 15
        End If

        '印刷位置の指定（上）
        If _topOffset <= 5 Then
            ' The top margin follows the same rule from a 15 mm base (offset 2 gives 13 mm). Above
            ' 5 it falls back to 10 mm.
            SharedState.PTop = 15 - _topOffset
        Else
            SharedState.PTop = 10
        End If

        If Check頁印刷中央下.Checked = True Then
            ' When the page number goes at bottom centre, the whole layout moves 4 mm left,
            ' because every later X position is based on PLeft.
            SharedState.PLeft -= 4
        End If

        Dim versionText As String = ""
        ' Mid from position 5 drops the first four characters of SharedState.VERSION.
        versionText = Messages.ikw & Mid(SharedState.VERSION, 5)
        ' Val returns 0 for an empty or non-numeric prefix, so in that case the header is built
        ' without the prefix.
        If Val(_versionPrefix) = 0 Then
            _currentText = Messages.ikx & versionText & SharedState.VERSIONSUB & Messages.iky
        Else
            _currentText = _versionPrefix & Messages.ikz & versionText & SharedState.VERSIONSUB & Messages.iky
        End If

        fontSize = 8

        printFont.Dispose()
        ' The header face is chosen by comparing the current print font name with Messages.ә.
        If SharedState.InsatuFont = Messages.ә Then
            printFont = New Font(Messages.hqg, fontSize, System.Drawing.FontStyle.Regular)
        Else
            printFont = New Font(Messages.idx, fontSize, System.Drawing.FontStyle.Regular)
        End If

        posX = SharedState.PLeft
        ' Both header lines sit above the top margin, this one 10 mm above it and the next 7 mm
        ' above it.
        posY = SharedState.PTop - 10
        g.DrawString(_currentText, printFont, Brushes.Black, posX, posY)

        printFont.Dispose()
        printFont = New Font(SharedState.InsatuFont, fontSize, System.Drawing.FontStyle.Regular)

        ' If SindanNaiyoChk is outside 0 to 5, no branch runs and _currentText still holds the
        ' version header, which is then drawn again on the second line.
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

        posX = SharedState.PLeft
        posY = SharedState.PTop - 7
        g.DrawString(_currentText, printFont, Brushes.Black, posX, posY)


        ' The watermark is centred horizontally on 205 mm here and on 105 mm in the other branch.
        ' Five copies are stacked 50 mm apart, from PTop+40 to PTop+240. The 5000 mm layout width
        ' keeps the text on one line. Example: a text 60 mm wide gives posX = 205 − 30 = 175.
        If _layoutMode = 1.4 Then
            fontSize = 72
            printFont.Dispose()
            printFont = New Font(Messages.ә, fontSize, System.Drawing.FontStyle.Bold)
            _currentText = Messages.ilh
            textSize = g.MeasureString(_currentText, printFont, 5000, format)
            posX = 205 - textSize.Width / 2
            posY = SharedState.PTop + 40 - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Silver, posX, posY)

            posX = 205 - textSize.Width / 2
            posY = SharedState.PTop + 90 - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Silver, posX, posY)

            posX = 205 - textSize.Width / 2
            posY = SharedState.PTop + 140 - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Silver, posX, posY)

            posX = 205 - textSize.Width / 2
            posY = SharedState.PTop + 190 - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Silver, posX, posY)

            posX = 205 - textSize.Width / 2
            posY = SharedState.PTop + 240 - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Silver, posX, posY)

        Else
            fontSize = 72
            printFont.Dispose()
            printFont = New Font(Messages.ә, fontSize, System.Drawing.FontStyle.Bold)
            _currentText = Messages.ili
            textSize = g.MeasureString(_currentText, printFont, 5000, format)
            posX = 105 - textSize.Width / 2
            posY = SharedState.PTop + 40 - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Silver, posX, posY)

            posX = 105 - textSize.Width / 2
            posY = SharedState.PTop + 90 - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Silver, posX, posY)

            posX = 105 - textSize.Width / 2
            posY = SharedState.PTop + 140 - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Silver, posX, posY)

            posX = 105 - textSize.Width / 2
            posY = SharedState.PTop + 190 - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Silver, posX, posY)

            posX = 105 - textSize.Width / 2
            posY = SharedState.PTop + 240 - textSize.Height / 2
            g.DrawString(_currentText, printFont, Brushes.Silver, posX, posY)

        End If

        fontSize = 10.5
        printFont.Dispose()
        printFont = New Font(SharedState.InsatuFont, fontSize, System.Drawing.FontStyle.Regular)

        If Checkページ印刷.Checked = True Then

            ' For sheet kinds 31 and 32, with the matching boxes ticked, the number jumps forward
            ' to the _sheetCounts entry plus one (plus Kaidate when the hardware list is also
            ' printed), but only when that is larger than the current _pageNumber. Example:
            ' _sheetCounts(5)=3 and _pageNumber=2 prints 4 and sets _pageNumber to 4.
            If _sheetKind = 31 And Check平面図.Checked = True And _sheetCounts(5) + 1 > 0 And _sheetCounts(5) + 1 > _pageNumber Then
                _currentText = Messages.inp & CStr(_sheetCounts(5) + 1)
                _pageNumber = _sheetCounts(5) + 1
            ElseIf _sheetKind = 32 And Check金物一覧表.Checked = True And Check平面図金物.Checked = True And _sheetCounts(17) + SharedState.Kaidate + 1 > 0 And _sheetCounts(17) + SharedState.Kaidate + 1 > _pageNumber Then
                _currentText = Messages.inp & CStr(_sheetCounts(17) + SharedState.Kaidate + 1)
                _pageNumber = _sheetCounts(17) + SharedState.Kaidate + 1
            ElseIf _sheetKind = 32 And Check金物一覧表.Checked = False And Check平面図金物.Checked = True And _sheetCounts(17) + 1 > 0 And _sheetCounts(17) + 1 > _pageNumber Then
                _currentText = Messages.inp & CStr(_sheetCounts(17) + 1)
                _pageNumber = _sheetCounts(17) + 1
            Else
                '文字列ページ表示
                If Check表紙.Checked = True Then
                    _currentText = Messages.inp & _pageNumber
                Else
                    ' Fix(Val) turns blank or non-numeric input into 0, and 0 means no offset. A
                    ' start number of 10 on page 1 prints 10. When Check表紙 is ticked, the start
                    ' number is ignored.
                    If Fix(Val(Text印刷開始番号.Text)) <= 0 Then
                        _currentText = Messages.inp & _pageNumber
                    Else
                        _currentText = Messages.inp & _pageNumber + Fix(Val(Text印刷開始番号.Text)) - 1
                    End If
                End If
            End If

            ' The counter is incremented after the text is built, so the next call prints the
            ' following number.
            _pageNumber += 1

            If Check頁印刷中央下.Checked = True Then
                _currentText += Messages.inq
                ' At bottom centre the text is centred on PLeft+90 in layout mode 1 and on
                ' PLeft+180 otherwise. Its bottom edge lands at PTop+275.
                textSize = g.MeasureString(_currentText, printFont, 1000, format)
                If _layoutMode = 1 Then
                    posX = SharedState.PLeft + 90 - textSize.Width / 2
                Else
                    posX = SharedState.PLeft + 180 - textSize.Width / 2
                End If

                posY = SharedState.PTop + 275 - textSize.Height
                g.DrawString(_currentText, printFont, Brushes.Black, posX, posY)
            Else
                ' Otherwise the number is right-aligned, ending at PLeft+175 in layout mode 1 and
                ' at PLeft+385 otherwise, on the same row as the version header.
                textSize = g.MeasureString(_currentText, printFont, 1000, format)
                If _layoutMode = 1 Then
                    posX = SharedState.PLeft + 175 - (textSize.Width)
                Else
                    posX = SharedState.PLeft + 385 - (textSize.Width)
                End If
                posY = SharedState.PTop - 10
                g.DrawString(_currentText, printFont, Brushes.Black, posX, posY)
            End If
        End If

        ' Only objects created in this method are disposed. Brushes.Black and Brushes.Silver are
        ' shared system brushes and must not be disposed.
        printFont.Dispose()
        format.Dispose()
        blackBrush.Dispose()
        blackPen.Dispose()

    End Sub

End Class
End Namespace
