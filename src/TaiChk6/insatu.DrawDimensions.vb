' Draws the maximum-width dimension marks for the current section, but only when the calculation
' mode is 3. It places dashed lines at the quarter and three-quarter points between the stored X
' pair and between the stored Y pair, and labels each line. Coordinates come from SharedState at
' _sectionIndex. The lines span the _originX/_originY extents. Computed positions are written into
' the shared fields _markerA and _layoutContext. Each text pass flips the Graphics vertically and
' flips it back, so on a normal return the caller's transform is unchanged.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu

    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' The pen and brush start black; the Finally disposes whichever pen, brush and font are
    ''' current at exit, including these initial ones after an early Exit Sub.
    ''' </summary>
    Private Sub DrawDimensions(ByVal g As Graphics) '最大幅

        Dim coords(4) As Single '    座標
        Dim printFont As Font     '    印刷フォント
        Dim fontSize As Single   '    印字ピッチ
        Dim brush As SolidBrush
        Dim pen As New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        brush = New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))

        fontSize = 9
        printFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)

        Dim textX As Single
        Dim textY As Single
        Dim format As New StringFormat

        Try
        ' Any other mode leaves without drawing, and the Finally still releases the initial pen,
        ' brush and 9-point font.
        If SharedState.TairyokuKeisan <> 3 Then Exit Sub

        ' Size is in the Graphics' world units; in layout mode 1.4 it becomes Fix(800 / 1.4) =
        ' 571.
        fontSize = 800
        If _layoutMode = 1.4 Then
            fontSize = Fix(fontSize / 1.4)
        End If
        '    印刷フォント
        printFont.Dispose()
        If SharedState.InsatuFont = Messages.DefaultFontName() Then
            printFont = New Font(Messages.PrimaryFontName(), fontSize, FontStyle.Regular)
        Else
            printFont = New Font(Messages.SecondaryFontName(), fontSize, FontStyle.Regular)
        End If

        '------------------------------------------------------------------------------------------------------------
        If SharedState.MaxWidthX1(_sectionIndex) = SharedState.MaxWidthX2(_sectionIndex) Then Exit Sub
        ' Together with the X check above, a zero span on either axis skips all drawing, so both
        ' axes are drawn or neither.
        If SharedState.MaxWidthY1(_sectionIndex) = SharedState.MaxWidthY2(_sectionIndex) Then Exit Sub

        ' Offsets are measured from the smaller coordinate, so the order of the pair does not
        ' matter: X1 = 1000, X2 = 3000 gives _markerA = Fix(2000 / 4 + 1000) = 1500 and
        ' _layoutContext = Fix(3000 - 500) = 2500, and swapping them gives the same.
        If SharedState.MaxWidthX1(_sectionIndex) < SharedState.MaxWidthX2(_sectionIndex) Then
            _markerA = Fix((SharedState.MaxWidthX2(_sectionIndex) - SharedState.MaxWidthX1(_sectionIndex)) / 4 + SharedState.MaxWidthX1(_sectionIndex))
            _layoutContext = Fix(SharedState.MaxWidthX2(_sectionIndex) - (SharedState.MaxWidthX2(_sectionIndex) - SharedState.MaxWidthX1(_sectionIndex)) / 4)
        Else
            _markerA = Fix((SharedState.MaxWidthX1(_sectionIndex) - SharedState.MaxWidthX2(_sectionIndex)) / 4 + SharedState.MaxWidthX2(_sectionIndex))
            _layoutContext = Fix(SharedState.MaxWidthX1(_sectionIndex) - (SharedState.MaxWidthX1(_sectionIndex) - SharedState.MaxWidthX2(_sectionIndex)) / 4)
        End If
        ' The old objects are released before the variables are reassigned, leaving the Finally to
        ' dispose only the latest pen and brush.
        pen.Dispose()
        brush.Dispose()

        '    カラー印刷のとき色を設定
        If Checkカラー印刷.Checked = True Then
            pen = New Pen(ColorTranslator.FromOle(RGB(105, 51, 0)))
            brush = New SolidBrush(ColorTranslator.FromOle(RGB(105, 51, 0)))
        Else
            pen = New Pen(Brushes.Black)
            brush = New SolidBrush(Color.Black)
        End If

        coords(1) = _markerA
        coords(2) = -_originY
        coords(3) = _markerA
        coords(4) = _originY
        ' Width and dash style are set on the new pen and reused for the second line.
        pen.Width = 40
        pen.DashStyle = Drawing2D.DashStyle.Dash
        g.DrawLine(pen, coords(1), coords(2), coords(3), coords(4))

        coords(1) = _layoutContext
        coords(2) = -_originY
        coords(3) = _layoutContext
        coords(4) = _originY
        g.DrawLine(pen, coords(1), coords(2), coords(3), coords(4))
        ' Flipping Y keeps the text upright, which is why label Y positions are negated; the later
        ' flip restores orientation before the Y lines use unflipped coordinates.
        g.ScaleTransform(1, -1)

        _currentText = Messages.MaxWidthLabel()
        Dim textSize As SizeF
        textSize = g.MeasureString(_currentText, printFont, 2000, format)
        ' Centred horizontally on its line and placed 50 units in from -_originY in flipped space.
        textX = _markerA - (textSize.Width / 2)
        textY = -_originY + 50
        g.DrawString(_currentText, printFont, brush, textX, textY)

        textSize = g.MeasureString(_currentText, printFont, 2000, format)
        textX = _layoutContext - (textSize.Width / 2)
        textY = -_originY + 50
        g.DrawString(_currentText, printFont, brush, textX, textY)

        g.ScaleTransform(1, -1)

        ' Same quarter-point rule on the Y pair; this overwrites the X results held in _markerA
        ' and _layoutContext.
        If SharedState.MaxWidthY1(_sectionIndex) < SharedState.MaxWidthY2(_sectionIndex) Then
            _markerA = Fix((SharedState.MaxWidthY2(_sectionIndex) - SharedState.MaxWidthY1(_sectionIndex)) / 4 + SharedState.MaxWidthY1(_sectionIndex))
            _layoutContext = Fix(SharedState.MaxWidthY2(_sectionIndex) - (SharedState.MaxWidthY2(_sectionIndex) - SharedState.MaxWidthY1(_sectionIndex)) / 4)
        Else
            _markerA = Fix((SharedState.MaxWidthY1(_sectionIndex) - SharedState.MaxWidthY2(_sectionIndex)) / 4 + SharedState.MaxWidthY2(_sectionIndex))
            _layoutContext = Fix(SharedState.MaxWidthY1(_sectionIndex) - (SharedState.MaxWidthY1(_sectionIndex) - SharedState.MaxWidthY2(_sectionIndex)) / 4)
        End If
        pen.Dispose()
        brush.Dispose()

        '    カラー印刷のとき色を設定
        If Checkカラー印刷.Checked = True Then
            pen = New Pen(ColorTranslator.FromOle(RGB(105, 51, 0)))
            brush = New SolidBrush(ColorTranslator.FromOle(RGB(105, 51, 0)))
        Else
            pen = New Pen(Brushes.Black)
            brush = New SolidBrush(Color.Black)
        End If

        ' Horizontal lines span the full width, from -_originX to _originX.
        coords(1) = -_originX
        coords(2) = _markerA
        coords(3) = _originX
        coords(4) = _markerA
        pen.Width = 40
        pen.DashStyle = Drawing2D.DashStyle.Dash
        g.DrawLine(pen, coords(1), coords(2), coords(3), coords(4))

        coords(1) = -_originX
        coords(2) = _layoutContext
        coords(3) = _originX
        coords(4) = _layoutContext
        g.DrawLine(pen, coords(1), coords(2), coords(3), coords(4))
        g.ScaleTransform(1, -1)

        _currentText = Messages.MaxWidthLabel()
        textSize = g.MeasureString(_currentText, printFont, 2000, format)
        textX = -Int(_originX) + 150
        ' In flipped space, the line at y = _markerA lies at -_markerA, and subtracting half the
        ' text height centres the label on it, 150 units in from the left edge.
        textY = -_markerA - (textSize.Height / 2)
        g.DrawString(_currentText, printFont, brush, textX, textY)

        textSize = g.MeasureString(_currentText, printFont, 2000, format)
        textX = -_originX + 150
        textY = -_layoutContext - (textSize.Height / 2)
        g.DrawString(_currentText, printFont, brush, textX, textY)

        g.ScaleTransform(1, -1)

        Finally
            ' Runs on every exit, including the early Exit Sub paths.
            pen.Dispose()
            brush.Dispose()
            printFont.Dispose()
        End Try
    End Sub
End Class
End Namespace
