' Draws the heading of a wall-height plan page onto a Graphics surface measured in millimetres. It
' lays out a 180 mm title band at the page origin, a right-aligned caption below it, and a
' three-row line-style legend whose position depends on the layout mode. The form's fields
' _currentY and _startY carry the running vertical position and the top of the box being outlined,
' so each step places itself from where the previous one ended. The title text and band style come
' from _sectionIndex and SharedState, and _lastState is set to 6 once drawing is done.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Switches g.PageUnit to millimetres, so every coordinate and pen width below is in mm. The
    ''' font, pens, brush and StringFormat created here are disposed before returning.
    ''' </summary>
    Private Sub DrawWallHeightPlanHeading(ByVal g As Graphics)
        Dim rect(4) As Single
        Dim work1(1), work2(1)
        Dim drawFont As Font
        Dim index, collarFlag As Integer
        Dim fontSize As Single
        Dim brush As SolidBrush
        Dim pen As System.Drawing.Pen

        'ペン
        pen = New Pen(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))

        'ブラシ
        brush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))
        fontSize = 9
        drawFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
        Dim arrowPoints() As Point
        Dim textX, textY As Single
        Dim format As New StringFormat
        Dim textSize As SizeF
        Dim legendX, legendY
        arrowPoints = {New Point(-3000, -3000), New Point(-1000, -3000), New Point(-2500, -500)}
        g.PageUnit = GraphicsUnit.Millimeter
        Dim lineIndex As Integer
        ' Report number 2 gets a plain band with rules above and below and a left-aligned 12 pt
        ' title. Any other value gets a grey-filled, fully boxed band with a centred 16 pt title.
        ' Both bands are 10 mm tall.
        If SharedState.HokokusyoBango = 2 Then
            pen.Width = 0.3
            _currentY = SharedState.PTop
            _startY = _currentY
            g.DrawLine(pen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
            fontSize = 12
            drawFont.Dispose()
            drawFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
            ' A _sectionIndex outside 1 to 3 sets no title, so whatever text is left in
            ' _currentText from earlier drawing is printed.
            If _sectionIndex = 1 Then _currentText = Messages.izq()
            If _sectionIndex = 2 Then _currentText = Messages.izr()
            If _sectionIndex = 3 Then _currentText = Messages.izs()
            ' A layout width of 5000 is far wider than the page, so the measured size is that of
            ' the text on a single line.
            textSize = g.MeasureString(_currentText, drawFont, 5000, format)
            textX = SharedState.PLeft + 5
            ' Subtracting half the measured height from the band's midline (top + 5) centres the
            ' text vertically in the 10 mm band.
            textY = _currentY + 5 - textSize.Height / 2
            g.DrawString(_currentText, drawFont, Brushes.Black, textX, textY)
            _currentY += 10
            g.DrawLine(pen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        Else
            pen.Width = 0.3
            _currentY = SharedState.PTop
            _startY = _currentY
            brush.Color = System.Drawing.ColorTranslator.FromOle(RGB(208, 208, 208))
            rect(1) = SharedState.PLeft
            rect(2) = _currentY
            rect(3) = 180
            rect(4) = 10
            g.FillRectangle(brush, rect(1), rect(2), rect(3), rect(4))
            g.DrawLine(pen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
            fontSize = 16
            drawFont.Dispose()
            drawFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
            If _sectionIndex = 1 Then _currentText = Messages.izt()
            If _sectionIndex = 2 Then _currentText = Messages.izu()
            If _sectionIndex = 3 Then _currentText = Messages.izv()
            textSize = g.MeasureString(_currentText, drawFont, 5000, format)
            ' Centring example: a title measuring 60 mm wide starts at PLeft + (180 - 60) / 2 =
            ' PLeft + 60.
            textX = SharedState.PLeft + (180 - textSize.Width) / 2
            textY = _currentY + 5 - textSize.Height / 2
            g.DrawString(_currentText, drawFont, Brushes.Black, textX, textY)
            _currentY += 10
            g.DrawLine(pen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
            g.DrawLine(pen, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
            g.DrawLine(pen, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)
        End If


        collarFlag = 0
        For lineIndex = 1 To SharedState.LineCount
            ' Looks for a CAD row that belongs to this section, has 4 in column 0 and has 1 in
            ' column 24; the loop stops at the first match.
            If Val(SharedState.CadData(lineIndex, 8)) = _sectionIndex And Val(SharedState.CadData(lineIndex, 0)) = 4 AndAlso Val(SharedState.CadData(lineIndex, 24)) = 1 Then
                collarFlag = 1
                Exit For
            End If
        Next

        fontSize = 9
        drawFont.Dispose()
        drawFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
        _currentY += 3
        _currentText = Messages.iry()
        textSize = g.MeasureString(_currentText, drawFont, 5000, format)
        textX = (SharedState.PLeft + 165) - textSize.Width
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, drawFont, Brushes.Black, textX, textY)
        fontSize = 9
        drawFont.Dispose()
        drawFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
        pen.Width = 0.2
        ' _leftOffset moves the legend left by at most 5 mm, because the fixed values used for
        ' offsets above 5 equal the offset-5 result, e.g. 62 - 2 - 5 = 55 = 57 - 2. With
        ' _layoutMode 1 the legend sits 195 mm below the top, further left when DanperUMUchk is
        ' set. Otherwise it goes to about x = 300, 30 mm down.
        If _layoutMode = 1 Then
            If SharedState.DanperUMUchk = False Then
                If _leftOffset <= 5 Then
                    legendX = 62 - 2 - _leftOffset
                Else
                    legendX = 57 - 2
                End If
                legendY = SharedState.PTop + 195
            Else
                If _leftOffset <= 5 Then
                    legendX = 22 - _leftOffset
                Else
                    legendX = 17
                End If
                legendY = SharedState.PTop + 195
            End If
        Else
            If _leftOffset <= 5 Then
                legendX = 305 - _leftOffset
            Else
                legendX = 300
            End If
            legendY = SharedState.PTop + 30
        End If

        fontSize = 9
        drawFont.Dispose()
        drawFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
        pen.Width = 0.3
        ' The legend table starts 6 mm below legendY and is 80 mm wide. _startY keeps its top edge
        ' so the side borders can be drawn once the height is known.
        _currentY = legendY + 6
        _startY = _currentY
        g.DrawLine(pen, legendX, _currentY, legendX + 80, _currentY)
        _currentY = _currentY + 3.5
        pen.Dispose()
        ' Each row draws a 14 mm sample stroke from legendX + 3 and its label at legendX + 25.
        ' With colour printing off, the samples fall back to black, dim grey and silver, so the
        ' three rows stay distinguishable.
        If Checkカラー印刷.Checked Then
            pen = New Pen(System.Drawing.ColorTranslator.FromOle(RGB(255, 0, 0)))
        Else
            pen = New Pen(Brushes.Black)
        End If
        pen.Width = 1
        g.DrawLine(pen, legendX + 3, _currentY, legendX + 17, _currentY)
        _currentText = Messages.izw()
        textSize = g.MeasureString(_currentText, drawFont, 5000, format)
        textX = legendX + 25
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, drawFont, Brushes.Black, textX, textY)

        ' The pen is disposed and recreated between steps because the sample strokes and the thin
        ' separators need different colours and widths.
        pen.Dispose()
        pen = New Pen(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))
        pen.Width = 0.1
        ' Each row takes 7 mm: 3.5 mm down to the separator and another 3.5 mm to the next
        ' stroke's centre line.
        _currentY = _currentY + 3.5
        g.DrawLine(pen, legendX, _currentY, legendX + 80, _currentY)
        _currentY = _currentY + 3.5
        pen.Dispose()
        If Checkカラー印刷.Checked Then
            pen = New Pen(System.Drawing.ColorTranslator.FromOle(RGB(128, 255, 255)))
        Else
            pen = New Pen(Brushes.DimGray)
        End If
        pen.Width = 1
        g.DrawLine(pen, legendX + 3, _currentY, legendX + 17, _currentY)
        _currentText = Messages.izx()
        textSize = g.MeasureString(_currentText, drawFont, 5000, format)
        textX = legendX + 25
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, drawFont, Brushes.Black, textX, textY)


        pen.Dispose()
        pen = New Pen(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))
        pen.Width = 0.1
        _currentY = _currentY + 3.5
        g.DrawLine(pen, legendX, _currentY, legendX + 80, _currentY)
        _currentY = _currentY + 3.5
        pen.Dispose()
        If Checkカラー印刷.Checked Then
            pen = New Pen(System.Drawing.ColorTranslator.FromOle(RGB(100, 100, 100)))
        Else
            pen = New Pen(Brushes.Silver)
        End If

        pen.Width = 1
        g.DrawLine(pen, legendX + 3, _currentY, legendX + 17, _currentY)
        _currentText = Messages.izy()
        textSize = g.MeasureString(_currentText, drawFont, 5000, format)
        textX = legendX + 25
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, drawFont, Brushes.Black, textX, textY)

        ' After three rows the box is 21 mm tall, made of six 3.5 mm steps from _startY.
        _currentY = _currentY + 3.5
        pen.Dispose()
        pen = New Pen(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))
        pen.Width = 0.3
        g.DrawLine(pen, legendX, _currentY, legendX + 80, _currentY)
        g.DrawLine(pen, legendX, _startY, legendX, _currentY)
        g.DrawLine(pen, legendX + 80, _startY, legendX + 80, _currentY)

        pen.Width = 0.1
        ' The thin vertical line at legendX + 20 divides the sample-stroke column from the label
        ' column.
        g.DrawLine(pen, legendX + 20, _startY, legendX + 20, _currentY)
        _currentY = _currentY + 3.5
        ' The note is placed 3.5 mm below the box, left-aligned with the box's left edge.
        _currentText = Messages.qid()
        textSize = g.MeasureString(_currentText, drawFont, 5000, format)
        textX = legendX
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, drawFont, Brushes.Black, textX, textY)

        ' _currentY is left at the note's centre line, below the legend box.
        pen.Dispose()
        drawFont.Dispose()
        brush.Dispose()
        format.Dispose()
        _lastState = 6

    End Sub

End Class
End Namespace
