' Sets SharedState.FloorDuplicatePresent to True when the point (CenterX, CenterY) lies inside a
' triangle built from the first three matching CadData records of any checked group. In WorkStyle
' 3 it also sets the flag when a triangle corner lies strictly inside the rectangle from (FirstX,
' FirstY) to (ThirdX, ThirdY). The inside test draws a horizontal segment through CenterY, crosses
' it with the three triangle edges and asks whether CenterX lies between the two crossings by more
' than Tolerance. Corners and crossings pass through the shared _pointXs and _pointYs arrays:
' slots 0 to 3 hold the closed triangle and slot 4 holds the latest crossing. This code only ever
' sets the flag and never clears it.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stops at the first overlap found by jumping to CheckDone; if nothing overlaps, the flag
    ''' keeps whatever value it already had.
    ''' </summary>
    Private Sub CheckYukaOverlap()
        Dim lineA#, edgeA#, lineB#, edgeB#, lineC#, edgeC#, determinant#, epsilon#
        Dim lineDx#, edgeDx#, lineDy#, edgeDy#
        Dim lineIndex%, groupIndex%, pointCount%
        Dim edgeIndex%
        Dim maxY, minY
        Dim hitCount%
        Dim hitXs#(1), hitYs#(1)
        Dim lineX1# = 0, lineY1# = 0, lineX2# = 0, lineY2# = 0
        Dim edgeX1# = 0, edgeY1# = 0, edgeX2# = 0, edgeY2# = 0
        Dim groupCount% = 0

        ' An edge whose determinant is smaller than this counts as parallel to the horizontal test
        ' line and is skipped.
        epsilon = 1.0E-06

        If SharedState.LineCount = 0 Or SharedState.Kaku3Count = 0 Then Exit Sub
        _scaledWidth = Int(main_bord.Width / SharedState.scaleFactor)

        ' The test segment runs from x = -100000 to x = 100000 at height CenterY.
        Dim lineStartX% = -100000, lineEndX% = 100000
        ' And binds tighter than Or, so this reads (WorkMode = 0 And WorkStyle = 3) Or WorkMode
        ' 41, 42 or 30. The "- 1" branches leave out the last group, and any other mode leaves
        ' groupCount at 0 so nothing is checked.
        If WorkMode = 0 And SharedState.WorkStyle = 3 Or WorkMode = 41 Or WorkMode = 42 Or WorkMode = 30 Then
            groupCount = SharedState.Kaku3Count
        ElseIf WorkMode = 0 And SharedState.WorkStyle = 7 Then
            groupCount = SharedState.Kaku3Count - 1
        ElseIf WorkMode = 0 And SharedState.WorkStyle = 35 And SharedState.SutiNyurokuData(16) = 0 Then
            groupCount = SharedState.Kaku3Count
        ElseIf WorkMode = 0 And SharedState.WorkStyle = 35 And SharedState.SutiNyurokuData(16) > 0 Then
            groupCount = SharedState.Kaku3Count - 1
        End If
        For groupIndex = 1 To groupCount
            pointCount = 0
            For lineIndex = 1 To SharedState.LineCount
                ' Only records of type 5 or 51 that belong to this group and have column 8 equal
                ' to Kaisu supply corners, taken in stored order; columns 1 and 2 hold x and y.
                If SharedState.CadData(lineIndex, 9) = groupIndex And _
                    SharedState.CadData(lineIndex, 8) = SharedState.Kaisu And _
                    (SharedState.CadData(lineIndex, 0) = 5 Or _
                    SharedState.CadData(lineIndex, 0) = 51) Then

                    ' In mode 30 the group equal to CurrentGroup is skipped entirely, because the
                    ' record loop is left at its first matching record, before three corners are
                    ' gathered.
                    If WorkMode = 30 And CurrentGroup = groupIndex Then Exit For
                    pointCount += 1
                    ' Slot 3 repeats the first corner, so edge 2 runs from corner 2 back to corner
                    ' 0 and closes the triangle.
                    If pointCount = 1 Then
                        _pointXs(0) = SharedState.CadData(lineIndex, 1)
                        _pointYs(0) = SharedState.CadData(lineIndex, 2)
                        _pointXs(3) = SharedState.CadData(lineIndex, 1)
                        _pointYs(3) = SharedState.CadData(lineIndex, 2)
                    ElseIf pointCount = 2 Then
                        _pointXs(1) = SharedState.CadData(lineIndex, 1)
                        _pointYs(1) = SharedState.CadData(lineIndex, 2)
                    Else
                        ' From the fourth record on, the corners are not replaced, so the same
                        ' triangle is tested again.
                        If pointCount = 3 Then
                            _pointXs(2) = SharedState.CadData(lineIndex, 1)
                            _pointYs(2) = SharedState.CadData(lineIndex, 2)
                        End If
                        maxY = _pointYs(0) : If maxY < _pointYs(1) Then maxY = _pointYs(1)
                        If maxY < _pointYs(2) Then maxY = _pointYs(2)
                        minY = _pointYs(0) : If minY > _pointYs(1) Then minY = _pointYs(1)
                        If minY > _pointYs(2) Then minY = _pointYs(2)

                        ' With both ends at CenterY, lineA is 0 and lineB is 200000, so the
                        ' determinant below reduces to 200000 times the edge's change in y; each
                        ' line is kept as A*x + B*y + C = 0.
                        lineX1 = lineStartX : lineY1 = CenterY : lineX2 = lineEndX : lineY2 = CenterY
                        lineDx = lineX2 - lineX1
                        lineDy = lineY2 - lineY1
                        lineA = -lineDy
                        lineB = lineDx
                        lineC = (lineX1 * lineY2) - (lineX2 * lineY1)
                        hitCount = 0
                        For edgeIndex = 0 To 2
                            edgeX1 = _pointXs(edgeIndex)
                            edgeY1 = _pointYs(edgeIndex)
                            edgeX2 = _pointXs(edgeIndex + 1)
                            edgeY2 = _pointYs(edgeIndex + 1)

                            ' Only the start points, slots 0 to 2, are tested here, so each corner
                            ' is checked exactly once.
                            If SharedState.WorkStyle = 3 Then
                                ' The comparisons are strict, so a corner on the rectangle border
                                ' does not count. The rectangle corners may come in either order.
                                If edgeX1 > Math.Min(FirstX, ThirdX) And edgeX1 < Math.Max(FirstX, ThirdX) And edgeY1 > Math.Min(FirstY, ThirdY) And edgeY1 < Math.Max(FirstY, ThirdY) Then
                                    SharedState.FloorDuplicatePresent = True
                                    GoTo CheckDone
                                End If
                            End If

                            edgeDx = edgeX2 - edgeX1
                            edgeDy = edgeY2 - edgeY1
                            edgeA = -edgeDy
                            edgeB = edgeDx
                            edgeC = (edgeX1 * edgeY2) - (edgeX2 * edgeY1)
                            determinant = (lineA * edgeB) - (edgeA * lineB)

                            ' A horizontal edge gives a zero determinant and has no single
                            ' crossing with the test line.
                            If Math.Abs(determinant) < epsilon Then GoTo NextEdge

                            ' For the triangle (0,0), (10,0), (0,10) with CenterY 4: edge 0 is
                            ' horizontal and skipped, edge 1 gives determinant 2000000 and
                            ' crossing (6, 4), and edge 2 gives (0, 4). Fix truncates toward zero
                            ' at one decimal, so 6.37 becomes 6.3 and -6.37 becomes -6.3.
                            _pointXs(4) = Fix(((lineB * edgeC) - (edgeB * lineC)) / determinant * 10) / 10
                            _pointYs(4) = Fix(((edgeA * lineC) - (lineA * edgeC)) / determinant * 10) / 10
                            ' The crossing must lie within the edge's x and y spans; a vertical
                            ' edge is checked on y only, since its x span is a single value.
                            ' Ascending spans include their ends, while descending spans exclude
                            ' them.
                            If _pointXs(edgeIndex) = _pointXs(edgeIndex + 1) Then
                                If _pointYs(edgeIndex) <= _pointYs(edgeIndex + 1) And _pointYs(edgeIndex) <= _pointYs(4) And _pointYs(4) <= _pointYs(edgeIndex + 1) Then
                                ElseIf _pointYs(edgeIndex) > _pointYs(edgeIndex + 1) And _pointYs(edgeIndex) > _pointYs(4) And _pointYs(4) > _pointYs(edgeIndex + 1) Then
                                Else
                                    GoTo NextEdge
                                End If
                            Else
                                If _pointXs(edgeIndex) <= _pointXs(edgeIndex + 1) And _pointXs(edgeIndex) <= _pointXs(4) And _pointXs(4) <= _pointXs(edgeIndex + 1) Then
                                    If _pointYs(edgeIndex) <= _pointYs(edgeIndex + 1) And _pointYs(edgeIndex) <= _pointYs(4) And _pointYs(4) <= _pointYs(edgeIndex + 1) Then
                                    ElseIf _pointYs(edgeIndex) > _pointYs(edgeIndex + 1) And _pointYs(edgeIndex) > _pointYs(4) And _pointYs(4) > _pointYs(edgeIndex + 1) Then
                                    Else
                                        GoTo NextEdge
                                    End If
                                ElseIf _pointXs(edgeIndex) > _pointXs(edgeIndex + 1) And _pointXs(edgeIndex) > _pointXs(4) And _pointXs(4) > _pointXs(edgeIndex + 1) Then
                                    If _pointYs(edgeIndex) <= _pointYs(edgeIndex + 1) And _pointYs(edgeIndex) <= _pointYs(4) And _pointYs(4) <= _pointYs(edgeIndex + 1) Then
                                    ElseIf _pointYs(edgeIndex) > _pointYs(edgeIndex + 1) And _pointYs(edgeIndex) > _pointYs(4) And _pointYs(4) > _pointYs(edgeIndex + 1) Then
                                    Else
                                        GoTo NextEdge
                                    End If
                                Else
                                    GoTo NextEdge
                                End If
                            End If

                            ' Two edges that meet at a corner both report that corner as a
                            ' crossing; the repeat is ignored so it does not count as the second
                            ' crossing.
                            If hitCount = 1 And hitXs(0) = _pointXs(4) And hitYs(0) = _pointYs(4) Then GoTo NextEdge
                            hitXs(hitCount) = _pointXs(4)
                            hitYs(hitCount) = _pointYs(4)
                            hitCount += 1
                            ' Continuing the example, the crossings 6 and 0 arrive in descending
                            ' order, so the ElseIf applies: with Tolerance 0.5, CenterX 3 is
                            ' flagged but CenterX 0.3 is not.
                            If hitCount = 2 Then

                                If hitXs(0) < hitXs(1) Then
                                    If CenterX > hitXs(0) + Tolerance And CenterX < hitXs(1) - Tolerance Then
                                        SharedState.FloorDuplicatePresent = True
                                        GoTo CheckDone
                                    End If
                                ElseIf CenterX < hitXs(0) - Tolerance And CenterX > hitXs(1) + Tolerance Then
                                    SharedState.FloorDuplicatePresent = True
                                    GoTo CheckDone
                                End If
                                ' Two crossings settle this triangle, and leaving the edge loop
                                ' here means hitCount is never used as index 2.
                                Exit For
                            End If
NextEdge:
                        Next edgeIndex
                    End If
                End If
            Next lineIndex
        Next groupIndex
' Every overlap jumps here, which ends all the loops at once.
CheckDone:

    End Sub

End Class
End Namespace
