' Two private routines paint page furniture onto a Graphics in millimetre units for this print
' form. DrawDiagonalAxisFramePage sets the shared margins SharedState.PLeft and PTop from
' _leftOffset and _topOffset. It then draws a small version header and a content line above the
' top margin, five large silver overlay strings down the page, and an optional page number that
' advances _pageNumber. DrawA3JointPlanTitle reads those margins without setting them and draws a
' section title band whose layout depends on SharedState.HokokusyoBango. It then scans
' SharedState.CadData to decide whether to add a note, and leaves _currentY 3 mm below the band.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    Private Sub DrawDiagonalAxisFramePage(ByVal g As Graphics)

        Dim pen As New Pen(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim sb As New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim size As Single = 9
        Dim fonts As New System.Drawing.Font(SharedState.InsatuFont, size, System.Drawing.FontStyle.Regular)
        Dim X As Single
        Dim Y As Single
        Dim SF As New System.Drawing.StringFormat
        g.PageUnit = GraphicsUnit.Millimeter

        ' Offsets of 5 or less shrink the base margin: a _leftOffset of 3 gives PLeft 17. Larger
        ' offsets fall back to a fixed 15 rather than 20 minus the offset. The result is written
        ' to SharedState, so later drawing uses it.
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

        ' This runs after the margin clamp, so centred page numbering moves the whole page left,
        ' for example from 17 to 13.
        If Check頁印刷中央下.Checked = True Then
            SharedState.PLeft = SharedState.PLeft - 4
        End If

        Dim KS As Drawing.SizeF
        Dim buffer1 As String = ""

        ' Mid takes VERSION from its fifth character onward, counting from 1.
        buffer1 = Messages.ikw + Mid(SharedState.VERSION, 5)

        ' Val returns 0 for an empty or non-numeric prefix, so only a prefix that parses as a
        ' nonzero number is printed ahead of the version.
        If Val(_versionPrefix) = 0 Then

            _currentText = Messages.ikx + buffer1 + SharedState.VERSIONSUB + Messages.iky
        Else
            _currentText = _versionPrefix & Messages.ikz & buffer1 & SharedState.VERSIONSUB & Messages.iky

        End If

        size = 8
        fonts.Dispose()
        ' The 8-point header font family depends on whether the current printing font equals
        ' Messages.ә().
        If SharedState.InsatuFont = Messages.ә() Then
            fonts = New Drawing.Font(Messages.hqg, size, System.Drawing.FontStyle.Regular)
        Else
            fonts = New Drawing.Font(Messages.idx, size, System.Drawing.FontStyle.Regular)
        End If


        X = SharedState.PLeft
        ' The header sits 10 mm above PTop, and the content line below it sits 7 mm above PTop.
        Y = SharedState.PTop - 10
        g.DrawString(_currentText, fonts, Brushes.Black, X, Y)

        fonts.Dispose()
        fonts = New System.Drawing.Font(SharedState.InsatuFont, size, System.Drawing.FontStyle.Regular)

        ' SindanNaiyoChk values 0 to 5 choose the suffix. Any other value leaves _currentText
        ' holding the version header, which is then drawn again 3 mm lower.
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
        X = SharedState.PLeft
        Y = SharedState.PTop - 7
        g.DrawString(_currentText, fonts, Brushes.Black, X, Y)
        fonts.Dispose()

        ' The exact comparison with 1.4 picks an overlay centre of 205 mm instead of 105 mm. Five
        ' copies are centred on points 50 mm apart, from PTop+40 to PTop+240, all using the single
        ' measurement KS.
        If _layoutMode = 1.4 Then
            size = 72
            fonts = New Drawing.Font(Messages.ә, size, System.Drawing.FontStyle.Bold)
            _currentText = Messages.ilh
            ' The 5000 width limit keeps the 72-point text on one line when it is measured, so the
            ' half-width and half-height offsets centre it.
            KS = g.MeasureString(_currentText, fonts, 5000, SF)
            X = 205 - (KS.Width / 2)
            Y = SharedState.PTop + 40 - (KS.Height / 2)
            g.DrawString(_currentText, fonts, Drawing.Brushes.Silver, X, Y)

            X = 205 - (KS.Width / 2)
            Y = SharedState.PTop + 90 - (KS.Height / 2)
            g.DrawString(_currentText, fonts, Drawing.Brushes.Silver, X, Y)

            X = 205 - (KS.Width / 2)
            Y = SharedState.PTop + 140 - (KS.Height / 2)
            g.DrawString(_currentText, fonts, Drawing.Brushes.Silver, X, Y)

            X = 205 - (KS.Width / 2)
            Y = SharedState.PTop + 190 - (KS.Height / 2)
            g.DrawString(_currentText, fonts, Drawing.Brushes.Silver, X, Y)

            X = 205 - (KS.Width / 2)
            Y = SharedState.PTop + 240 - (KS.Height / 2)
            g.DrawString(_currentText, fonts, Drawing.Brushes.Silver, X, Y)
        Else
            size = 72
            fonts = New Drawing.Font(Messages.ә, size, System.Drawing.FontStyle.Bold)
            _currentText = Messages.ili
            KS = g.MeasureString(_currentText, fonts, 5000, SF)
            X = 105 - (KS.Width / 2)
            Y = SharedState.PTop + 40 - (KS.Height / 2)
            g.DrawString(_currentText, fonts, Drawing.Brushes.Silver, X, Y)

            X = 105 - (KS.Width / 2)
            Y = SharedState.PTop + 90 - (KS.Height / 2)
            g.DrawString(_currentText, fonts, Drawing.Brushes.Silver, X, Y)

            X = 105 - (KS.Width / 2)
            Y = SharedState.PTop + 140 - (KS.Height / 2)
            g.DrawString(_currentText, fonts, Drawing.Brushes.Silver, X, Y)
            X = 105 - (KS.Width / 2)
            Y = SharedState.PTop + 190 - (KS.Height / 2)
            g.DrawString(_currentText, fonts, Drawing.Brushes.Silver, X, Y)

            X = 105 - (KS.Width / 2)
            Y = SharedState.PTop + 240 - (KS.Height / 2)
            g.DrawString(_currentText, fonts, Drawing.Brushes.Silver, X, Y)
        End If

        size = 10.5
        fonts.Dispose()
        fonts = New System.Drawing.Font(SharedState.InsatuFont, size, System.Drawing.FontStyle.Regular)

        ' Page numbering happens only when this box is checked, and only then does _pageNumber
        ' advance.
        If Checkページ印刷.Checked = True Then

            ' Sheet kind 31 jumps the counter forward to _sheetCounts(5)+1, but only when that
            ' number is positive and larger. For example, _sheetCounts(5)=4 and _pageNumber=2
            ' prints 5, and the increment below leaves the counter at 6.
            If _sheetKind = 31 And Check平面図.Checked = True And (_sheetCounts(5) + 1 > 0) And (_sheetCounts(5) + 1 > _pageNumber) Then
                _currentText = Messages.inp & (_sheetCounts(5) + 1)
                _pageNumber = _sheetCounts(5) + 1
            ElseIf _sheetKind = 32 And Check金物一覧表.Checked = True And Check平面図金物.Checked = True And (_sheetCounts(17) + SharedState.Kaidate + 1 > 0) And (_sheetCounts(17) + SharedState.Kaidate + 1 > _pageNumber) Then
                _currentText = Messages.inp & (_sheetCounts(17) + SharedState.Kaidate + 1)
                _pageNumber = _sheetCounts(17) + SharedState.Kaidate + 1
            ElseIf _sheetKind = 32 And Check金物一覧表.Checked = False And Check平面図金物.Checked = True And (_sheetCounts(17) + 1 > 0) And (_sheetCounts(17) + 1 > _pageNumber) Then
                _currentText = Messages.inp & (_sheetCounts(17) + 1)
                _pageNumber = _sheetCounts(17) + 1

            ElseIf Check表紙.Checked = True Then
                _currentText = Messages.inp & _pageNumber
            Else
                ' A start number shifts only the printed value, not the counter. Start 10 with
                ' _pageNumber 3 prints 12. A blank or non-positive start prints the raw counter,
                ' and Fix truncates 2.7 to 2.
                If Fix(Val(Text印刷開始番号.Text)) <= 0 Then
                    _currentText = Messages.inp & _pageNumber
                Else
                    _currentText = Messages.inp & (_pageNumber + Fix(Val(Text印刷開始番号.Text)) - 1)
                End If

            End If
            _pageNumber += 1

            ' The centred number is bottom-aligned at PTop+275. Its centre is PLeft+90 for layout
            ' 1 and PLeft+180 otherwise, so layout 1.4 takes the wider position.
            If Check頁印刷中央下.Checked = True Then
                _currentText = _currentText + Messages.inq
                KS = g.MeasureString(_currentText, fonts, 1000, SF)

                If _layoutMode = 1 Then
                    X = SharedState.PLeft + 90 - (KS.Width / 2)
                Else
                    X = SharedState.PLeft + 180 - (KS.Width / 2)
                End If
                Y = SharedState.PTop + 275 - KS.Height
                g.DrawString(_currentText, fonts, Brushes.Black, X, Y)

            Else
                ' Otherwise the number is right-aligned at PLeft+175 or PLeft+385, level with the
                ' version header.
                KS = g.MeasureString(_currentText, fonts, 1000, SF)

                If _layoutMode = 1 Then
                    X = SharedState.PLeft + 175 - KS.Width
                Else
                    X = SharedState.PLeft + 385 - KS.Width
                End If
                Y = SharedState.PTop - 10
                g.DrawString(_currentText, fonts, Brushes.Black, X, Y)
            End If
        End If

        fonts.Dispose()
        pen.Dispose()
        sb.Dispose()
        SF.Dispose()
    End Sub

    Private Sub DrawA3JointPlanTitle(ByVal g As Graphics)
        Dim kosuu(1) As Object
        Dim hantei(1) As Object

        Dim buffer As Object

        Dim pen As New Pen(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim sb As New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))

        Dim size As Single = 9

        Dim fonts As New System.Drawing.Font(SharedState.InsatuFont, size, System.Drawing.FontStyle.Regular)
        Dim SF As New System.Drawing.StringFormat
        Dim point As Point() = {New Point(-3000, -3000), New Point(-1000, -3000), New Point(-2500, -500)}
        Dim points(4) As Single
        Dim X As Single
        Dim Y As Single
        Dim out_zu As Integer
        Dim i As Integer

        Dim KS As Drawing.SizeF
        g.PageUnit = GraphicsUnit.Millimeter

        ' Report kind 2 gets an open title with top and bottom rules and a left-aligned 12-point
        ' title. Every other value gets a grey-filled, fully boxed band with a centred 16-point
        ' title. Both bands are 180 mm wide and 10 mm tall.
        If SharedState.HokokusyoBango = 2 Then

            pen.Width = 0.3
            _currentY = SharedState.PTop
            _startY = _currentY
            g.DrawLine(pen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

            size = 12
            fonts.Dispose()
            fonts = New Drawing.Font(SharedState.InsatuFont, size, System.Drawing.FontStyle.Regular)

            ' Only section indexes 1 to 3 set a title. Any other value leaves _currentText as it
            ' was before this call.
            If _sectionIndex = 1 Then
                _currentText = Messages.jai
            End If
            If _sectionIndex = 2 Then
                _currentText = Messages.jaj
            End If
            If _sectionIndex = 3 Then
                _currentText = Messages.jak
            End If

            KS = g.MeasureString(_currentText, fonts, 5000, SF)
            X = SharedState.PLeft + 5
            Y = _currentY + 5 - (KS.Height / 2)
            g.DrawString(_currentText, fonts, Brushes.Black, X, Y)
            _currentY += 10
            g.DrawLine(pen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        Else


            pen.Width = 0.3
            _currentY = SharedState.PTop
            _startY = _currentY
            ' The brush is recoloured grey here because its only use is the band fill.
            sb.Color = ColorTranslator.FromOle(RGB(208, 208, 208))
            ' The array is used from index 1 as x, y, width and height of the band.
            points(1) = SharedState.PLeft     'x
            points(2) = _currentY        'y
            points(3) = 180         'w
            points(4) = 10          'h

            g.FillRectangle(sb, points(1), points(2), points(3), points(4))

            g.DrawLine(pen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

            size = 16
            fonts.Dispose()
            fonts = New Drawing.Font(SharedState.InsatuFont, size, System.Drawing.FontStyle.Regular)


            If _sectionIndex = 1 Then
                _currentText = Messages.jal
            End If
            If _sectionIndex = 2 Then
                _currentText = Messages.jam
            End If

            If _sectionIndex = 3 Then
                _currentText = Messages.jan
            End If
            KS = g.MeasureString(_currentText, fonts, 5000, SF)
            ' The title is centred within the 180 mm band: a 60 mm wide title gives X = PLeft +
            ' 60.
            X = SharedState.PLeft + ((180 - KS.Width) / 2)
            Y = _currentY + 5 - (KS.Height / 2)
            g.DrawString(_currentText, fonts, Brushes.Black, X, Y)

            _currentY += 10
            g.DrawLine(pen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

            ' The vertical sides run from _startY to the bottom rule and close the box.
            g.DrawLine(pen, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
            g.DrawLine(pen, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)

        End If

        ' The scan finds the first CadData row whose column 8 equals this section, column 0 equals
        ' 4 and column 25 equals 1. Rows run from 1 to LineCount, and the loop stops at the first
        ' match.
        out_zu = 0
        For i = 1 To SharedState.LineCount
            If Val(SharedState.CadData(i, 8)) = _sectionIndex And Val(SharedState.CadData(i, 0)) = 4 Then
                If Val(SharedState.CadData(i, 25)) = 1 Then
                    out_zu = 1
                    Exit For
                End If
            End If
        Next

        size = 9
        fonts.Dispose()
        fonts = New System.Drawing.Font(SharedState.InsatuFont, size, System.Drawing.FontStyle.Regular)

        ' The label sits 3 mm below the band and is right-aligned at PLeft+165.
        _currentY += 3
        _currentText = Messages.iry

        KS = g.MeasureString(_currentText, fonts, 5000, SF)
        X = SharedState.PLeft + 165 - (KS.Width)
        Y = _currentY - (KS.Height / 2)
        g.DrawString(_currentText, fonts, Brushes.Black, X, Y)

        size = 9
        fonts.Dispose()
        fonts = New System.Drawing.Font(SharedState.InsatuFont, size, System.Drawing.FontStyle.Regular)

        pen.Width = 0.2

        ' The note's x position is absolute, not relative to PLeft. It uses the same clamp as the
        ' margin: an offset of 5 or less gives 305 minus the offset, otherwise 300.
        If _leftOffset <= 5 Then
            buffer = 305 - _leftOffset
        Else
            buffer = 300
        End If

        ' For section 1 or 2 with the matching checkbox on maincad checked, no note is drawn,
        ' whatever the CadData scan found.
        If _sectionIndex = 1 And My.Forms.maincad.Check非木造割増1.Checked = True Then

        ElseIf _sectionIndex = 2 And My.Forms.maincad.Check非木造割増2.Checked = True Then

        Else
            If out_zu <> 0 Then
                _currentText = Messages.iyv
                ' Vertical centring uses the height measured for Messages.iyv, while the text
                ' drawn is Messages.jao.
                KS = g.MeasureString(_currentText, fonts, 5000, SF)
                _currentText = Messages.jao

                X = buffer + 10
                Y = _currentY - (KS.Height / 2)
                g.DrawString(_currentText, fonts, Brushes.Black, X, Y)
            End If
        End If

        ' _lastState is set to 3 after the title is drawn, and the band state in _currentY and
        ' _startY is left as computed.
        _lastState = 3

        fonts.Dispose()
        pen.Dispose()
        sb.Dispose()
        SF.Dispose()
    End Sub

End Class
End Namespace
