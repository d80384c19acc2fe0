' Hit-tests the room quadrilaterals of the current floor against a probe and draws the room that
' is hit. For each room index it takes corner coordinates from the CadData rows whose type matches
' the selection mode. It then lays a horizontal line at height BaseOffset across the four edges
' and counts the room as hit when ClickX falls strictly between the two crossings. On a hit it
' either records the room index in SentakuKaku4Count (WorkStyle 6) or moves the room's rows into
' SavedCadData and zeroes them in CadData. It then highlights the room on _graphics according to
' WorkStyle and sets _pendingLineCount to 4. With no hit it clears SentakuKaku4Count and
' _pendingLineCount; both exits dispose the font, string format, pen and brush.
Option Strict Off
Option Explicit On

Imports System.Math
Imports System.Drawing.Drawing2D
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    Private Sub DrawRoomPolygons()
        ' A1, C1, E1 describe the probe line and B1, D1, F1 the current edge, each in the form a*x
        ' + c*y + e = 0. Det is the determinant of the pair, and Eps is the bound below which the
        ' two lines count as parallel.
        Dim A1, B1, C1, D1, E1, F1 As Double
        Dim Det As Double, Eps As Double, LineDx As Double, SegDx As Double
        Dim HyoujiMoji As Font
        Dim LineDy As Double, SegDy As Double
        Dim i As Integer, j As Integer, roomIdx As Integer, cnt As Integer, rowNo As Integer, col As Integer, fontSize As Integer
        Dim tujie As SolidBrush
        Dim solidpen As Pen
        Dim hitCount As Integer
        Dim pts As Point()
        Dim textX As Single, textY As Single
        Dim sf As StringFormat
        Dim textSize As SizeF
        Dim roomKind As Object
        ' Holds at most two crossings. The hit test runs as soon as the second crossing is stored
        ' and then either returns or leaves the row loop, so index 2 is never written.
        Dim hitX(1) As Double, hitY(1) As Double
        Dim roomNo As Object
        Dim k As Integer
        Dim lineX1 As Double = 0, lineY1 As Double = 0, lineX2 As Double = 0, lineY2 As Double = 0, segX1 As Double = 0, segY1 As Double = 0, segX2 As Double = 0, segY2 As Double = 0
        Eps = 0.000001
        ' Slots 0 to 3 hold the four corners in CadData row order. Slot 4 repeats corner 0, so
        ' edge k runs from slot k to k+1 and the fourth edge closes the shape. Slot 5 holds the
        ' latest crossing point.
        Dim xp(5) As Single, yp(5) As Single

        ' The label is 250 at a scale of 0.04 or less and shrinks in inverse proportion above it.
        ' A scale of 0.08 gives 125 and 0.1 gives 100. Above a scale of 10 the size is held at 1
        ' rather than truncating to 0.
        fontSize = 250
        If SharedState.scaleFactor > 0.04 Then
            fontSize = Max(1, CInt(Fix(fontSize * 0.04 / SharedState.scaleFactor)))
        End If
        HyoujiMoji = New Font(Messages.FontFamilyName(), fontSize, FontStyle.Regular)
        sf = New StringFormat()
        pts = New Point() {New Point(-3000, -3000), New Point(-1000, -3000), New Point(-2500, -500)}
        ' The pen and brush are created once and recoloured in each branch. They start as a blue
        ' outline and a near-white fill.
        solidpen = New Pen(ColorTranslator.FromOle(RGB(51, 0, 204)))
        tujie = New SolidBrush(ColorTranslator.FromOle(RGB(245, 255, 255)))
        Dim bb(4) As Integer, cc(4) As Integer

        lineX1 = 0
        lineX2 = 0
        lineY1 = 0
        lineY2 = 0
        roomKind = 0
        ' Cleared first so it stays False unless a room is selected under WorkStyle 4, 5 or 6.
        SharedState.SentakuZumiChk = False
        ' With no lines or no rooms nothing is hit-tested, and control falls through to the reset
        ' at the end.
        If SharedState.LineCount <> 0 And SharedState.Kaku4Count <> 0 Then
            For roomIdx = 1 To SharedState.Kaku4Count
                ' cnt counts this room's matching rows, and corners are assigned in the order
                ' those rows appear in CadData.
                cnt = 0
                For j = 1 To SharedState.LineCount
                    ' Row filter: column 9 must equal the room index, column 8 the current Kaisu,
                    ' and column 11 must be nonzero. And binds tighter than Or, so the bracket
                    ' pairs mode 0 with type 2, mode 10 with type 21 and mode 6 with type 10. Val
                    ' yields 0 for a non-numeric cell, so such a cell never matches a room or
                    ' type.
                    If Val(SharedState.CadData(j, 9)) = roomIdx And Val(SharedState.CadData(j, 8)) = SharedState.Kaisu And (SharedState.WorkSentakuSyile = 0 And Val(SharedState.CadData(j, 0)) = 2 Or SharedState.WorkSentakuSyile = 10 And Val(SharedState.CadData(j, 0)) = 21 Or SharedState.WorkSentakuSyile = 6 And Val(SharedState.CadData(j, 0)) = 10) And Val(SharedState.CadData(j, 11)) <> 0 Then
                        cnt = cnt + 1
                        If cnt = 1 Then
                            xp(0) = Val(SharedState.CadData(j, 1))
                            yp(0) = Val(SharedState.CadData(j, 2))
                            ' Copying corner 0 into slot 4 lets the edge loop close the polygon
                            ' without wrapping its index.
                            xp(4) = Val(SharedState.CadData(j, 1))
                            yp(4) = Val(SharedState.CadData(j, 2))
                        ElseIf cnt = 2 Then
                            xp(1) = Val(SharedState.CadData(j, 1))
                            yp(1) = Val(SharedState.CadData(j, 2))
                        ElseIf cnt = 3 Then
                            xp(2) = Val(SharedState.CadData(j, 1))
                            yp(2) = Val(SharedState.CadData(j, 2))
                        Else
                            ' The edge test runs on the fourth matching row and again on any later
                            ' one. Later rows leave the corners as they are but reload the label
                            ' fields, reset hitCount and repeat the test.
                            If cnt = 4 Then
                                xp(3) = Val(SharedState.CadData(j, 1))
                                yp(3) = Val(SharedState.CadData(j, 2))
                            End If
                            ' The label text, roomKind, the name-display flag (column 14) and the
                            ' floor attribute (column 15) come from the row that triggers the
                            ' test. Type 10 labels are numeric and are formatted with
                            ' RoomNumberFormat.
                            If Val(SharedState.CadData(j, 0)) = 2 Then
                                SharedState.Situmei = CStr(SharedState.CadData(j, 5))
                                roomKind = 2
                            End If
                            If Val(SharedState.CadData(j, 0)) = 10 Then
                                SharedState.Situmei = Format(Val(SharedState.CadData(j, 5)), Messages.RoomNumberFormat())
                                roomKind = 10
                            End If
                            If Val(SharedState.CadData(j, 0)) = 21 Then
                                SharedState.Situmei = CStr(SharedState.CadData(j, 5))
                                roomKind = 21
                            End If
                            SharedState.SitumeiHyoji = SharedState.CadData(j, 14)
                            SharedState.FloorAttribute = SharedState.CadData(j, 15)
                            ' The probe runs horizontally at height BaseOffset from x = -100000 to
                            ' 100000. Because LineDy is 0, A1 is 0, C1 is 200000 and E1 is -200000
                            ' * BaseOffset, so the line reduces to y = BaseOffset.
                            lineX1 = -100000
                            lineY1 = CDbl(BaseOffset)
                            lineX2 = 100000
                            lineY2 = CDbl(BaseOffset)
                            LineDx = lineX2 - lineX1
                            LineDy = lineY2 - lineY1
                            A1 = -LineDy
                            C1 = LineDx
                            E1 = lineX1 * lineY2 - lineX2 * lineY1
                            hitCount = 0
                            k = 0
                            ' Visits edges k = 0 to 3, i.e. corner 0 to 1, 1 to 2, 2 to 3 and 3
                            ' back to 0 through slot 4.
                            Do
                                segX1 = xp(k)
                                segY1 = yp(k)
                                segX2 = xp(k + 1)
                                segY2 = yp(k + 1)
                                SegDx = segX2 - segX1
                                SegDy = segY2 - segY1
                                ' Builds the edge from (segX1, segY1) to (segX2, segY2) in the
                                ' same form as the probe, so the two can be solved together.
                                B1 = -SegDy
                                D1 = SegDx
                                F1 = segX1 * segY2 - segX2 * segY1
                                ' Because A1 is 0, Det equals 200000 * SegDy. Only horizontal
                                ' edges fall under Eps and are skipped, since they never cross the
                                ' probe at a single point.
                                Det = A1 * D1 - B1 * C1
                                If Abs(Det) < Eps Then
                                Else
                                    ' Cramer's rule gives the crossing, and the y result works out
                                    ' to BaseOffset. Fix(v * 10) / 10 truncates toward zero to one
                                    ' decimal, so 123.47 becomes 123.4 and -123.47 becomes -123.4.
                                    xp(5) = CSng(Fix((C1 * F1 - D1 * E1) / Det * 10) / 10)
                                    yp(5) = CSng(Fix((B1 * E1 - A1 * F1) / Det * 10) / 10)
                                    ' The crossing is kept only if it lies on the edge. A vertical
                                    ' edge passes the x test outright; otherwise x must lie
                                    ' between the end points. The y value must lie between the end
                                    ' points too. Both ranges are inclusive when the first end
                                    ' point is the lower one and strict when it is the higher one.
                                    If (xp(k) = xp(k + 1) Or xp(k) <= xp(k + 1) And xp(k) <= xp(5) And xp(5) <= xp(k + 1) Or xp(k) > xp(k + 1) And xp(k) > xp(5) And xp(5) > xp(k + 1)) And (yp(k) <= yp(k + 1) And yp(k) <= yp(5) And yp(5) <= yp(k + 1) Or yp(k) > yp(k + 1) And yp(k) > yp(5) And yp(5) > yp(k + 1)) Then
                                        hitX(hitCount) = xp(5)
                                        hitY(hitCount) = yp(5)
                                        hitCount = hitCount + 1
                                        If hitCount = 2 Then
                                            ' The room is hit when ClickX lies strictly between
                                            ' the two crossings in either order. For crossings at
                                            ' 100 and 400, a ClickX of 250 hits, while 100 or 400
                                            ' misses.
                                            If (hitX(0) <= hitX(1) And hitX(0) < ClickX And ClickX < hitX(1)) OrElse (hitX(0) > hitX(1) And hitX(0) > ClickX And ClickX > hitX(1)) Then
                                                ' WorkStyle 6 only records the hit room index; every
                                                ' other style moves that room's rows out of CadData.
                                                If SharedState.WorkStyle = 6 Then
                                                    SharedState.SentakuKaku4Count = roomIdx
                                                    ' Room 1 stays 1 when any row of room 1 on this
                                                    ' floor has type 2, 21 or 10 and a nonzero column
                                                    ' 11; otherwise Kaku4Count is used in its place.
                                                    If SharedState.SentakuKaku4Count = 1 Then
                                                        rowNo = 0
                                                        For i = 1 To SharedState.LineCount
                                                            If Val(SharedState.CadData(i, 9)) = 1 And Val(SharedState.CadData(i, 8)) = SharedState.Kaisu And (Val(SharedState.CadData(i, 0)) = 2 Or Val(SharedState.CadData(i, 0)) = 21 Or Val(SharedState.CadData(i, 0)) = 10) And Val(SharedState.CadData(i, 11)) <> 0 Then
                                                                rowNo = 1
                                                            End If
                                                        Next
                                                        If rowNo = 1 Then
                                                            SharedState.SentakuKaku4Count = 1
                                                        Else
                                                            SharedState.SentakuKaku4Count = SharedState.Kaku4Count
                                                        End If
                                                    End If
                                                Else
                                                    roomNo = roomIdx
                                                    ' Same room-1 fallback as above, applied to the room
                                                    ' whose rows are about to be moved.
                                                    If roomNo = 1 Then
                                                        rowNo = 0
                                                        For i = 1 To SharedState.LineCount
                                                            If Val(SharedState.CadData(i, 9)) = 1 And Val(SharedState.CadData(i, 8)) = SharedState.Kaisu And (Val(SharedState.CadData(i, 0)) = 2 Or Val(SharedState.CadData(i, 0)) = 21 Or Val(SharedState.CadData(i, 0)) = 10) And Val(SharedState.CadData(i, 11)) <> 0 Then
                                                                rowNo = 1
                                                            End If
                                                        Next
                                                        If rowNo = 1 Then
                                                            roomNo = 1
                                                        Else
                                                            roomNo = SharedState.Kaku4Count
                                                        End If
                                                    End If
                                                    ' Copies all 80 columns (0 to 79) of each matching
                                                    ' row of the chosen room into SavedCadData, starting
                                                    ' at row 1, then zeroes the source row. The zeroed
                                                    ' type and column 11 keep those rows out of every
                                                    ' later CadData filter of this kind.
                                                    rowNo = 0
                                                    For i = 1 To SharedState.LineCount
                                                        If Val(SharedState.CadData(i, 9)) = roomNo And Val(SharedState.CadData(i, 8)) = SharedState.Kaisu And (Val(SharedState.CadData(i, 0)) = 2 Or Val(SharedState.CadData(i, 0)) = 21 Or Val(SharedState.CadData(i, 0)) = 10) And Val(SharedState.CadData(i, 11)) <> 0 Then
                                                            rowNo = rowNo + 1
                                                            For col = 0 To 79
                                                                SavedCadData(rowNo, col) = SharedState.CadData(i, col)
                                                                SharedState.CadData(i, col) = 0
                                                            Next
                                                        End If
                                                    Next
                                                End If
                                                ' WorkStyle 1 outlines the hit room in white. Int
                                                ' truncates toward negative infinity here, whereas
                                                ' the CInt used in the other branches rounds.
                                                If SharedState.WorkStyle = 1 Then
                                                    pts = New Point() {New Point(CInt(Int(Val(xp(0)))), CInt(Int(Val(yp(0))))), New Point(CInt(Int(Val(xp(1)))), CInt(Int(Val(yp(1))))), New Point(CInt(Int(Val(xp(2)))), CInt(Int(Val(yp(2))))), New Point(CInt(Int(Val(xp(3)))), CInt(Int(Val(yp(3)))))}
                                                    _graphics.DrawPolygon(Pens.White, pts)
                                                ElseIf SharedState.WorkStyle = 4 Or SharedState.WorkStyle = 5 Or SharedState.WorkStyle = 6 Then
                                                    ' Corners 0 and 2, the diagonal of the
                                                    ' quadrilateral, are stored as the selection extent.
                                                    SharedState.WCoordX1 = xp(0)
                                                    SharedState.WCoordY1 = yp(0)
                                                    SharedState.WCoordX2 = xp(2)
                                                    SharedState.WCoordY2 = yp(2)
                                                    属性編集ToolStripMenuItem.Enabled = True
                                                    SharedState.SentakuZumiChk = True
                                                    ' Type 2 rooms are filled and outlined in magenta.
                                                    ' The label appears only when the room-name menu
                                                    ' item is checked, the row's column 14 is not 1, and
                                                    ' _labelText2 differs from the no-name text.
                                                    If roomKind = 2 Then
                                                        pts = New Point() {New Point(CInt(xp(0)), CInt(yp(0))), New Point(CInt(xp(1)), CInt(yp(1))), New Point(CInt(xp(2)), CInt(yp(2))), New Point(CInt(xp(3)), CInt(yp(3)))}
                                                        If SharedState.WorkStyle = 4 Or SharedState.WorkStyle = 5 Or SharedState.WorkStyle = 6 Then
                                                            solidpen.Color = ColorTranslator.FromOle(RGB(255, 0, 255))
                                                            tujie.Color = ColorTranslator.FromOle(RGB(255, 204, 255))
                                                            _graphics.FillPolygon(tujie, pts, FillMode.Winding)
                                                            _graphics.DrawPolygon(solidpen, pts)
                                                            If 部屋名表示ToolStripMenuItem.Checked AndAlso SharedState.SitumeiHyoji <> 1 AndAlso _labelText2 <> Messages.NoRoomNameText() Then
                                                                ' The y axis is flipped for the text and the label's
                                                                ' centre y is negated to match, so the text lands
                                                                ' over the room. The second ScaleTransform(1, -1)
                                                                ' undoes the flip for later drawing.
                                                                _graphics.ScaleTransform(1, -1)
                                                                tujie.Color = ColorTranslator.FromOle(RGB(255, 0, 255))
                                                                textSize = Canvas.MeasureString(SharedState.Situmei, HyoujiMoji, 3000, sf)
                                                                ' The label is centred on the midpoint of corners 0
                                                                ' and 2 using its measured size, with a wrap width
                                                                ' of 3000. For corners (0, 0) and (1000, 600) and a
                                                                ' 200 by 50 label, textX = 500 - 100 = 400 and textY
                                                                ' = -300 - 25 = -325.
                                                                textX = (xp(0) + xp(2)) / 2 - textSize.Width / 2
                                                                textY = -((yp(0) + yp(2)) / 2) - textSize.Height / 2
                                                                _graphics.DrawString(SharedState.Situmei, HyoujiMoji, tujie, textX, textY)
                                                                _graphics.ScaleTransform(1, -1)
                                                            End If
                                                        Else
                                                            ' The fill tint depends on the mode. In mode 0,
                                                            ' floor attributes 1 and 2 get their own tints and
                                                            ' any other value gets the default; mode 10 gets a
                                                            ' pale yellow; in other modes the brush keeps its
                                                            ' current colour.
                                                            If 床入力時塗床表示ToolStripMenuItem.Checked Then
                                                                If SharedState.WorkSentakuSyile = 0 Then
                                                                    If SharedState.FloorAttribute = 1 Then
                                                                        tujie.Color = ColorTranslator.FromOle(RGB(215, 215, 255))
                                                                    ElseIf SharedState.FloorAttribute = 2 Then
                                                                        tujie.Color = ColorTranslator.FromOle(RGB(235, 235, 235))
                                                                    Else
                                                                        tujie.Color = ColorTranslator.FromOle(RGB(245, 255, 255))
                                                                    End If
                                                                ElseIf SharedState.WorkSentakuSyile = 10 Then
                                                                    tujie.Color = ColorTranslator.FromOle(RGB(255, 255, 235))
                                                                End If
                                                                _graphics.FillPolygon(tujie, pts, FillMode.Winding)
                                                            End If
                                                            solidpen.Color = ColorTranslator.FromOle(RGB(51, 0, 204))
                                                            _graphics.DrawPolygon(solidpen, pts)
                                                            If 部屋名表示ToolStripMenuItem.Checked AndAlso SharedState.SitumeiHyoji <> 1 AndAlso _labelText2 <> Messages.NoRoomNameText() Then
                                                                _graphics.ScaleTransform(1, -1)
                                                                tujie.Color = ColorTranslator.FromOle(RGB(51, 0, 204))
                                                                textSize = _graphics.MeasureString(SharedState.Situmei, HyoujiMoji, 3000, sf)
                                                                textX = (xp(0) + xp(2)) / 2 - textSize.Width / 2
                                                                textY = -((yp(0) + yp(2)) / 2) - textSize.Height / 2
                                                                _graphics.DrawString(SharedState.Situmei, HyoujiMoji, tujie, textX, textY)
                                                                _graphics.ScaleTransform(1, -1)
                                                            End If
                                                        End If
                                                    ElseIf roomKind = 10 Then
                                                        pts = New Point() {New Point(CInt(xp(0)), CInt(yp(0))), New Point(CInt(xp(1)), CInt(yp(1))), New Point(CInt(xp(2)), CInt(yp(2))), New Point(CInt(xp(3)), CInt(yp(3)))}
                                                        If SharedState.WorkStyle = 4 Or SharedState.WorkStyle = 5 Or SharedState.WorkStyle = 6 Then
                                                            solidpen.Color = ColorTranslator.FromOle(RGB(255, 0, 255))
                                                            tujie.Color = ColorTranslator.FromOle(RGB(255, 204, 255))
                                                            _graphics.FillPolygon(tujie, pts, FillMode.Winding)
                                                            _graphics.DrawPolygon(solidpen, pts)
                                                        Else
                                                            If 床入力時塗床表示ToolStripMenuItem.Checked Then
                                                                If SharedState.WorkSentakuSyile = 0 Then
                                                                    If SharedState.FloorAttribute = 1 Then
                                                                        tujie.Color = ColorTranslator.FromOle(RGB(215, 215, 255))
                                                                    ElseIf SharedState.FloorAttribute = 2 Then
                                                                        tujie.Color = ColorTranslator.FromOle(RGB(235, 235, 235))
                                                                    Else
                                                                        tujie.Color = ColorTranslator.FromOle(RGB(245, 255, 255))
                                                                    End If
                                                                ElseIf SharedState.WorkSentakuSyile = 10 Then
                                                                    tujie.Color = ColorTranslator.FromOle(RGB(255, 255, 235))
                                                                End If
                                                                _graphics.FillPolygon(tujie, pts, FillMode.Winding)
                                                            End If
                                                            solidpen.Color = ColorTranslator.FromOle(RGB(51, 0, 204))
                                                            _graphics.DrawPolygon(solidpen, pts)
                                                        End If
                                                        ' Same flip, centre and unflip sequence as for type
                                                        ' 2 labels, drawn with the magenta brush.
                                                        _graphics.ScaleTransform(1, -1)
                                                        tujie.Color = ColorTranslator.FromOle(RGB(255, 0, 255))
                                                        SharedState.Situmei = Messages.RoomNumberPrefix() & SharedState.Situmei
                                                        textSize = _graphics.MeasureString(SharedState.Situmei, HyoujiMoji, 3000, sf)
                                                        textX = (xp(0) + xp(2)) / 2 - textSize.Width / 2
                                                        textY = -((yp(0) + yp(2)) / 2) - textSize.Height / 2
                                                        _graphics.DrawString(SharedState.Situmei, HyoujiMoji, tujie, textX, textY)
                                                        _graphics.ScaleTransform(1, -1)
                                                    End If
                                                End If
                                                ' A value of 4 marks a hit for other code. The GDI
                                                ' objects are disposed here because Exit Sub skips
                                                ' the cleanup at the end of the routine.
                                                _pendingLineCount = 4
                                                HyoujiMoji.Dispose()
                                                sf.Dispose()
                                                solidpen.Dispose()
                                                tujie.Dispose()
                                                Exit Sub
                                            Else
                                                ' Exit For leaves the row loop, not just the edge
                                                ' loop, so this room is abandoned and the next
                                                ' roomIdx starts with cnt reset.
                                                Exit For
                                            End If
                                        End If
                                    End If
                                End If
                                k = k + 1
                            Loop While k <= 3
                        End If
                    End If
                Next
            Next
        End If
        ' Reached only when no room was hit: clears the selected room index and the pending count,
        ' then releases the drawing objects.
        SharedState.SentakuKaku4Count = 0
        _pendingLineCount = 0
        HyoujiMoji.Dispose()
        sf.Dispose()
        solidpen.Dispose()
        tujie.Dispose()
    End Sub

End Class
End Namespace
