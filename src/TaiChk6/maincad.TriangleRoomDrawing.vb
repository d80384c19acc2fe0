' Draws the CAD form's plan overlays onto the shared _graphics surface: red segments through the
' Takaku point list, a red pick line, the triangle being entered, the floor below as grey lines,
' and the stored floor triangles of the current floor. Each routine reads geometry from
' SharedState or from the pick arrays PointXs/PointYs, parses it with Val and floors it with Int
' before drawing. Room-name labels are drawn inside a ScaleTransform(1, -1) with a negated Y and
' then flipped back, so those two calls must stay paired. DrawFloorPolygons writes _labelText2 and
' SharedState.SitumeiHyoji, and DrawRoomTriangle later tests both to decide whether to draw its
' label.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits Form

    ''' <summary>
    ''' Joins consecutive Takaku points with a thick red polyline; index 0 of coords is never used.
    ''' </summary>
    Private Sub DrawTakakuLines()

        Dim coords() As Integer
        Dim i, j As Integer
        Dim linePen As Pen


        i = 0
        j = 0
        ReDim coords(4)

        linePen = New Pen(ColorTranslator.FromOle(RGB(255, 0, 0)))
        ' Pen width is in the current world units, so the visible thickness follows whatever
        ' transform _graphics holds.
        linePen.Width = 80

        ' Needs at least three entries, and the loop joins entry i to entry i + 1 up to
        ' TakakuCount - 1. For example, TakakuCount = 5 draws 1→2, 2→3 and 3→4.
        If SharedState.TakakuCount > 2 Then
            For i = 1 To SharedState.TakakuCount - 2
                ' Val reads the leading number and Int floors it, so 12.7 becomes 12 and -0.5
                ' becomes -1.
                coords(1) = Int(Val(SharedState.TakakuX(i)))
                coords(2) = Int(Val(SharedState.TakakuY(i)))
                coords(3) = Int(Val(SharedState.TakakuX(i + 1)))
                coords(4) = Int(Val(SharedState.TakakuY(i + 1)))
                _graphics.DrawLine(linePen, coords(1), coords(2), coords(3), coords(4))
            Next i
        End If
        linePen.Dispose()
    End Sub

    ''' <summary>
    ''' Draws a thin red line between the first two pick points, index 0 and index 1; any further
    ''' pick points are ignored here.
    ''' </summary>
    Private Sub DrawSelectionLine()

        Dim coords(4) As Integer
        Dim linePen As Pen

        linePen = New Pen(ColorTranslator.FromOle(RGB(255, 0, 0)))
        coords(1) = Int(PointXs(0))
        coords(2) = Int(PointYs(0))
        coords(3) = Int(PointXs(1))
        coords(4) = Int(PointYs(1))
        _graphics.DrawLine(linePen, coords(1), coords(2), coords(3), coords(4))
        linePen.Dispose()
    End Sub

    ''' <summary>
    ''' Draws the triangle defined by the first three pick points and optionally labels it with
    ''' SharedState.Situmei2 at its centroid. The Finally block disposes every GDI object, including
    ''' on each early Exit Sub.
    ''' </summary>
    Private Sub DrawRoomTriangle()
        Dim i As Integer
        Dim xs(3), ys(3) As Integer

        Dim points As Point()

        Dim linePen As Pen
        Dim fillBrush As SolidBrush

        Dim textFormat As StringFormat
        Dim textSize As SizeF

        Dim labelFont As Font
        Dim textX, textY As Single

        Dim fontSize As Integer

        ' Labels shrink as the scale factor grows past 0.04: with scaleFactor = 0.08, the size is
        ' Fix(250 * 0.04 / 0.08) = 125. At or below 0.04 it stays 250.
        fontSize = 250
        If SharedState.scaleFactor > 0.04 Then
            fontSize = Fix(fontSize * 0.04 / SharedState.scaleFactor)
        End If
        labelFont = New Font(Messages.ә(), fontSize, FontStyle.Regular)
        textFormat = New StringFormat

        ' Placeholder vertices, always replaced below before anything is drawn.
        ReDim points(2)
        points(0) = New Point(-3000, -3000)
        points(1) = New Point(-1000, -3000)
        points(2) = New Point(-2500, -500)


        linePen = New Pen(ColorTranslator.FromOle(RGB(51, 0, 204)))
        fillBrush = New SolidBrush(ColorTranslator.FromOle(RGB(245, 255, 255)))
        Try

        _pointXs(0) = Val(PointXs(0))
        _pointYs(0) = Val(PointYs(0))
        _pointXs(1) = Val(PointXs(1))
        _pointYs(1) = Val(PointYs(1))
        _pointXs(2) = Val(PointXs(2))
        _pointYs(2) = Val(PointYs(2))
        _pointXs(3) = Val(PointXs(3))
        _pointYs(3) = Val(PointYs(3))
        ' Point 3 is converted as well, but only points 0 to 2 form the polygon.
        For i = 0 To 3
            xs(i) = Int(Val(_pointXs(i)))
            ys(i) = Int(Val(_pointYs(i)))
        Next i

        ReDim points(2)
        points(0) = New Point(xs(0), ys(0))
        points(1) = New Point(xs(1), ys(1))
        points(2) = New Point(xs(2), ys(2))

        ' Work styles 4, 5, 6 and 110 draw in magenta with an unconditional fill, and then return
        ' without reaching the blue drawing path.
        If SharedState.WorkStyle = 4 Or _
            SharedState.WorkStyle = 5 Or _
            SharedState.WorkStyle = 6 Or _
            SharedState.WorkStyle = 110 Then

            linePen.Dispose()
            linePen = New Pen(ColorTranslator.FromOle(RGB(255, 0, 255)))
            fillBrush.Dispose()
            fillBrush = New SolidBrush(ColorTranslator.FromOle(RGB(255, 204, 255)))
            _graphics.FillPolygon(fillBrush, points, Drawing2D.FillMode.Winding)
            _graphics.DrawPolygon(linePen, points)
            ' The label is skipped when the room-name menu is unchecked, when SitumeiHyoji is 1,
            ' or when _labelText2 (last set by DrawFloorPolygons) equals Messages.П().
            If 部屋名表示ToolStripMenuItem.Checked = False Then Exit Sub
            If SharedState.SitumeiHyoji = 1 Then Exit Sub
            If _labelText2 = Messages.П() Then Exit Sub
            ' With the Y axis flipped, text is not drawn mirrored; the anchor's Y is negated to
            ' match, and the second ScaleTransform restores the previous transform.
            _graphics.ScaleTransform(1, -1)
            fillBrush.Dispose()
            fillBrush = New SolidBrush(ColorTranslator.FromOle(RGB(255, 0, 255)))
            ' Integer centroid of the three vertices: (0,0), (300,0) and (0,300) give (100, 100).
            xs(0) = Int((Val(xs(0)) + Val(xs(1)) + Val(xs(2))) / 3)
            ys(0) = Int((Val(ys(0)) + Val(ys(1)) + Val(ys(2))) / 3)
            textSize = Canvas.MeasureString(SharedState.Situmei2, labelFont, 3000, textFormat)
            ' Subtracting half the measured width and height centres the text box on the centroid;
            ' 3000 caps the layout width used for measuring.
            textX = xs(0) - Math.Round(textSize.Width / 2, 0)
            textY = -ys(0) - Math.Round(textSize.Height / 2, 0)
            _graphics.DrawString(SharedState.Situmei2, labelFont, fillBrush, textX, textY)
            _graphics.ScaleTransform(1, -1)
            Exit Sub

        End If

        ' The fill colour follows SharedState.FloorAttribute (1 or 2, otherwise the default) only
        ' when WorkSentakuSyile is 0. Otherwise the default pale brush created above is used. With
        ' the menu unchecked, only the outline is drawn.
        If 床入力時塗床表示ToolStripMenuItem.Checked Then
            If SharedState.WorkSentakuSyile = 0 Then
                fillBrush.Dispose()
                If SharedState.FloorAttribute = 1 Then
                    fillBrush = New SolidBrush(ColorTranslator.FromOle(RGB(215, 215, 255)))
                ElseIf SharedState.FloorAttribute = 2 Then
                    fillBrush = New SolidBrush(ColorTranslator.FromOle(RGB(235, 235, 235)))
                Else
                    fillBrush = New SolidBrush(ColorTranslator.FromOle(RGB(245, 255, 255)))
                End If
            End If
            _graphics.FillPolygon(fillBrush, points, Drawing2D.FillMode.Winding)

        End If

        linePen.Dispose()
        linePen = New Pen(ColorTranslator.FromOle(RGB(51, 0, 204)))
        _graphics.DrawPolygon(linePen, points)
        If 部屋名表示ToolStripMenuItem.Checked = False Then Exit Sub
        If SharedState.SitumeiHyoji = 1 Then Exit Sub
        If _labelText2 = Messages.П() Then Exit Sub
        _graphics.ScaleTransform(1, -1)
        fillBrush.Dispose()
        fillBrush = New SolidBrush(ColorTranslator.FromOle(RGB(51, 0, 204)))
        xs(0) = Int((Val(xs(0)) + Val(xs(1)) + Val(xs(2))) / 3)
        ys(0) = Int((Val(ys(0)) + Val(ys(1)) + Val(ys(2))) / 3)
        textSize = _graphics.MeasureString(SharedState.Situmei2, labelFont, 3000, textFormat)
        textX = xs(0) - Math.Round(textSize.Width / 2, 0)
        textY = -ys(0) - Math.Round(textSize.Height / 2, 0)
        _graphics.DrawString(SharedState.Situmei2, labelFont, fillBrush, textX, textY)
        _graphics.ScaleTransform(1, -1)
        Finally
            labelFont.Dispose()
            textFormat.Dispose()
            linePen.Dispose()
            fillBrush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Shows the floor directly below the current one as grey lines, taken from CadData rows of
    ''' type 2 or 5.
    ''' </summary>
    Private Sub DrawLowerFloorLines()
        Dim coords() As Integer
        Dim i As Integer
        Dim lineLabel As String
        Dim linePen As Pen

        linePen = New Pen(ColorTranslator.FromOle(RGB(100, 100, 100)))

        ReDim coords(4)

        lineLabel = ""
        If SharedState.LineCount <> 0 Then
            For i = 1 To SharedState.LineCount
                ' Only floors 2 and 3 have a floor below to show, and column 8 must equal Kaisu -
                ' 1.
                If SharedState.Kaisu = 2 Or SharedState.Kaisu = 3 Then
                    If Val(SharedState.CadData(i, 8)) = SharedState.Kaisu - 1 Then

                        lineLabel = ""
                        ' lineLabel takes column 5 only when Val of that text is 0, i.e. it is
                        ' zero or has no leading number. A row whose label equals Messages.ifj()
                        ' is drawn dotted, and every other type-2/5 row is drawn solid.
                        If (Val(SharedState.CadData(i, 0)) = 2 Or _
                            Val(SharedState.CadData(i, 0)) = 5) And _
                            Val(SharedState.CadData(i, 5)) = 0 Then
                            lineLabel = SharedState.CadData(i, 5)
                        End If

                        If (Val(SharedState.CadData(i, 0)) = 2 Or _
                            Val(SharedState.CadData(i, 0)) = 5) And _
                            (lineLabel = Messages.ifj()) Then
                            coords(1) = Int(Val(SharedState.CadData(i, 1)))
                            coords(2) = Int(Val(SharedState.CadData(i, 2)))
                            coords(3) = Int(Val(SharedState.CadData(i, 3)))
                            coords(4) = Int(Val(SharedState.CadData(i, 4)))
                            ' The one pen is reused for every row, so width and dash style are
                            ' reset before each line.
                            linePen.Width = 1
                            linePen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
                            _graphics.DrawLine(linePen, coords(1), coords(2), coords(3), coords(4))
                        Else
                            If Val(SharedState.CadData(i, 0)) = 2 Or Val(SharedState.CadData(i, 0)) = 5 Then
                                coords(1) = Int(Val(SharedState.CadData(i, 1)))
                                coords(2) = Int(Val(SharedState.CadData(i, 2)))
                                coords(3) = Int(Val(SharedState.CadData(i, 3)))
                                coords(4) = Int(Val(SharedState.CadData(i, 4)))
                                linePen.Width = 1
                                linePen.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
                                _graphics.DrawLine(linePen, coords(1), coords(2), coords(3), coords(4))
                            End If
                        End If
                    End If
                End If

            Next i
        End If
        linePen.Dispose()

    End Sub

    ''' <summary>
    ''' Draws each stored floor triangle of the current floor with an optional fill and room-name
    ''' label, and marks the CadData rows that formed it.
    ''' </summary>
    Private Sub DrawFloorPolygons()
        Dim xs(), ys() As Integer

        Dim triangleNo As Integer
        Dim lineNo As Integer

        Dim k As Integer

        Dim hitCount As Integer

        Dim points As Point()

        Dim linePen As Pen
        Dim fillBrush As SolidBrush

        Dim textFormat As StringFormat
        Dim textSize As SizeF

        Dim labelFont As Font
        Dim textX, textY As Single

        Dim fontSize As Integer

        fontSize = 250
        If SharedState.scaleFactor > 0.04 Then
            fontSize = Fix(fontSize * 0.04 / SharedState.scaleFactor)
        End If
        labelFont = New Font(Messages.ә(), fontSize, FontStyle.Regular)
        textFormat = New StringFormat

        ReDim xs(3)
        ReDim ys(3)

        ReDim points(2)
        points(0) = New Point(-3000, -3000)
        points(1) = New Point(-1000, -3000)
        points(2) = New Point(-2500, -500)


        linePen = New Pen(ColorTranslator.FromOle(RGB(51, 0, 204)))
        fillBrush = New SolidBrush(ColorTranslator.FromOle(RGB(245, 255, 255)))
        Try

        ' Exit Sub inside Try still runs the Finally block, so the GDI objects are disposed.
        If SharedState.LineCount = 0 Then Exit Sub
        If SharedState.Kaku3Count = 0 Then Exit Sub

        For triangleNo = 1 To SharedState.Kaku3Count

            hitCount = 0
            For lineNo = 1 To SharedState.LineCount
                ' A row belongs to triangle triangleNo when column 9 matches it, column 8 is the
                ' current floor and column 0 is type 5.
                If SharedState.CadData(lineNo, 9) = triangleNo And _
                    SharedState.CadData(lineNo, 8) = SharedState.Kaisu And _
                    SharedState.CadData(lineNo, 0) = 5 Then

                    hitCount = hitCount + 1

                    ' The start points of the first three matching rows become vertices 0, 1 and
                    ' 2, and vertex 3 repeats vertex 0. A triangle with fewer than three matching
                    ' rows is never drawn.
                    If hitCount = 1 Then
                        _pointXs(0) = SharedState.CadData(lineNo, 1)
                        _pointYs(0) = SharedState.CadData(lineNo, 2)
                        _pointXs(3) = SharedState.CadData(lineNo, 1)
                        _pointYs(3) = SharedState.CadData(lineNo, 2)
                        ' Each contributing row gets column 7 set to 7 and column 10 set to 8,
                        ' except when WorkStyle is 6 and SankakuChk is non-zero.
                        If SharedState.WorkStyle = 6 And SharedState.SankakuChk <> 0 Then
                            Continue For
                        End If
                        SharedState.CadData(lineNo, 7) = 7
                        SharedState.CadData(lineNo, 10) = 8
                        Continue For

                    ElseIf hitCount = 2 Then
                        _pointXs(1) = SharedState.CadData(lineNo, 1)
                        _pointYs(1) = SharedState.CadData(lineNo, 2)
                        If SharedState.WorkStyle = 6 And SharedState.SankakuChk <> 0 Then
                            Continue For
                        End If
                        SharedState.CadData(lineNo, 7) = 7
                        SharedState.CadData(lineNo, 10) = 8
                        Continue For

                    ElseIf hitCount = 3 Then
                        _pointXs(2) = SharedState.CadData(lineNo, 1)
                        _pointYs(2) = SharedState.CadData(lineNo, 2)
                        If Not (SharedState.WorkStyle = 6 And SharedState.SankakuChk <> 0) Then
                            SharedState.CadData(lineNo, 7) = 7
                            SharedState.CadData(lineNo, 10) = 8
                        End If
                    End If

                    ' Reached only on the third hit, because hits 1 and 2 continue the scan.
                    For k = 0 To 3
                        xs(k) = Int(Val(_pointXs(k)))
                        ys(k) = Int(Val(_pointYs(k)))
                    Next k

                    ReDim points(2)
                    points(0) = New Point(xs(0), ys(0))
                    points(1) = New Point(xs(1), ys(1))
                    points(2) = New Point(xs(2), ys(2))


                    If 床入力時塗床表示ToolStripMenuItem.Checked Then
                        fillBrush.Dispose()
                        ' The fill colour comes from column 15 of the third row: 1 and 2 select
                        ' their own tints, and any other value selects the default.
                        If SharedState.CadData(lineNo, 15) = 1 Then
                            fillBrush = New SolidBrush(ColorTranslator.FromOle(RGB(215, 215, 255)))
                        ElseIf SharedState.CadData(lineNo, 15) = 2 Then
                            fillBrush = New SolidBrush(ColorTranslator.FromOle(RGB(235, 235, 235)))
                        Else
                            fillBrush = New SolidBrush(ColorTranslator.FromOle(RGB(245, 255, 255)))
                        End If
                        _graphics.FillPolygon(fillBrush, points, Drawing2D.FillMode.Winding)
                    End If

                    _graphics.DrawPolygon(linePen, points)
                    ' These shared values keep the settings of the last triangle processed and are
                    ' read later by DrawRoomTriangle.
                    _labelText2 = SharedState.CadData(lineNo, 5)
                    SharedState.SitumeiHyoji = SharedState.CadData(lineNo, 14)

                    ' Every path after drawing leaves the row loop, so only the first three
                    ' matching rows shape a triangle, and the label is optional.
                    If 部屋名表示ToolStripMenuItem.Checked = False Then Exit For
                    If SharedState.SitumeiHyoji = 1 Then Exit For
                    If _labelText2 = Messages.П() Then Exit For
                    _graphics.ScaleTransform(1, -1)
                    fillBrush.Dispose()
                    fillBrush = New SolidBrush(ColorTranslator.FromOle(RGB(51, 0, 204)))
                    ' The centroid is taken from the raw vertex values rather than the floored
                    ' xs/ys, then floored once.
                    xs(0) = Int((Val(_pointXs(0)) + Val(_pointXs(1)) + Val(_pointXs(2))) / 3)
                    ys(0) = Int((Val(_pointYs(0)) + Val(_pointYs(1)) + Val(_pointYs(2))) / 3)
                    textSize = _graphics.MeasureString(_labelText2, labelFont, 3000, textFormat)
                    textX = xs(0) - Math.Round(textSize.Width / 2, 0)
                    textY = -ys(0) - Math.Round(textSize.Height / 2, 0)
                    _graphics.DrawString(_labelText2, labelFont, fillBrush, textX, textY)
                    _graphics.ScaleTransform(1, -1)
                    Exit For

                End If
            Next lineNo
        Next triangleNo
        Finally
            labelFont.Dispose()
            textFormat.Dispose()
            linePen.Dispose()
            fillBrush.Dispose()
        End Try
    End Sub

End Class
End Namespace
