' Flags when the new triangle held in PointXs/PointYs (corners 0 to 2) would cover an endpoint of
' an existing line of type 2, 21, 5 or 51 on the level equal to Kaisu, by setting
' FloorDuplicatePresent and returning early. For each such endpoint it draws a long horizontal
' line through the endpoint's Y and intersects it with the triangle's edges. If two crossings are
' found and the endpoint's X lies strictly between them, beyond Tolerance, the endpoint is inside.
' The caller must fill the point arrays before the call and read FloorDuplicatePresent afterwards;
' this routine only ever sets it to True.
Option Strict Off
Option Explicit On
Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    Private Sub CheckLineOverlap()

        Dim a1, a2, b1, b2, c1, c2, det, eps, dx1, dx2, dy1, dy2 As Double
        Dim i, ll As Integer
        Dim j, k As Integer
        Dim crossX(1) As Double
        Dim crossY(1) As Double
        Dim lowLimit, highLimit As Integer
        Dim x1 As Double = 0
        Dim x2, x3, x4 As Double
        Dim y1 As Double = 0
        x2 = 0
        Dim y2 As Double = 0
        x3 = 0
        Dim y3 As Double = 0
        x4 = 0
        Dim y4 As Double = 0

        ' Because det equals 200000 times the edge's Y span, this threshold treats an edge whose Y
        ' span is below 5e-12 as parallel to the scan line.
        eps = 0.000001

        If WorkMode = 41 Or WorkMode = 42 Then Exit Sub

        If (WorkMode = 0) And (StructuralCalc.SharedState.WorkStyle = 3 Or (StructuralCalc.SharedState.WorkStyle = 35 And StructuralCalc.SharedState.SutiNyurokuData(16) = 0)) Then
            Exit Sub
        End If

        ' With neither count at least one there is nothing to compare against, so the check is
        ' skipped.
        If (StructuralCalc.SharedState.Kaku4Count + StructuralCalc.SharedState.Kaku3Count) < 1 Then Exit Sub

        _scaledWidth = Int(main_bord.Width / StructuralCalc.SharedState.scaleFactor)

        ' These X bounds make the scan line much wider than any expected coordinate, so it spans
        ' the whole triangle.
        lowLimit = -100000
        highLimit = 100000

        ' Works on copies of the caller's corner arrays, because slot 4 of the copies is
        ' overwritten with each intersection point.
        _pointXs(0) = PointXs(0)
        _pointYs(0) = PointYs(0)
        _pointXs(1) = PointXs(1)
        _pointYs(1) = PointYs(1)

        _pointXs(2) = PointXs(2)
        _pointYs(2) = PointYs(2)
        _pointXs(3) = PointXs(3)
        _pointYs(3) = PointYs(3)

        For i = 1 To StructuralCalc.SharedState.LineCount
            If (StructuralCalc.SharedState.CadData(i, 8) = StructuralCalc.SharedState.Kaisu) And (StructuralCalc.SharedState.CadData(i, 0) = 2 Or StructuralCalc.SharedState.CadData(i, 0) = 21 Or StructuralCalc.SharedState.CadData(i, 0) = 5 Or StructuralCalc.SharedState.CadData(i, 0) = 51) Then
                ' This leaves the whole line loop, not just this line, so no line after the first
                ' match is checked in these modes.
                If (WorkMode = 0 And (StructuralCalc.SharedState.WorkStyle = 7 Or (StructuralCalc.SharedState.WorkStyle = 35 And StructuralCalc.SharedState.SutiNyurokuData(16) > 0))) And (StructuralCalc.SharedState.CadData(i, 0) = 5 Or StructuralCalc.SharedState.CadData(i, 0) = 51) And StructuralCalc.SharedState.CadData(i, 9) = StructuralCalc.SharedState.Kaku3Count Then
                    Exit For
                End If
                ' In mode 30, lines whose column 9 equals CurrentGroup are skipped, so that group
                ' is excluded from the check.
                If WorkMode = 30 And (StructuralCalc.SharedState.CadData(i, 0) = 5 Or StructuralCalc.SharedState.CadData(i, 0) = 51) And StructuralCalc.SharedState.CadData(i, 9) = CurrentGroup Then
                    Continue For
                End If
                ' Pass 0 tests the endpoint (column 1, column 2) and pass 1 tests (column 3,
                ' column 4); columns 2 and 4 give the scan line's Y.
                For ll = 0 To 1
                    x1 = lowLimit
                    y1 = StructuralCalc.SharedState.CadData(i, (2 + ll * 2))
                    x2 = highLimit
                    y2 = StructuralCalc.SharedState.CadData(i, (2 + ll * 2))
                    dx1 = x2 - x1
                    dy1 = y2 - y1
                    ' Builds the line form a*x + b*y; here a1 is 0, b1 is 200000 and c1 is -200000
                    ' times the endpoint's Y.
                    a1 = -dy1
                    b1 = dx1
                    c1 = x1 * y2 - x2 * y1
                    k = 0
                    crossX(0) = 0
                    crossY(0) = 0
                    crossX(1) = 0
                    crossY(1) = 0
                    ' This tests the edges from corner 0 to 1, 1 to 2 and 2 back to 0. Slot 3 is no
                    ' corner: the callers fill only corners 0 to 2 of the new triangle.
                    For j = 0 To 2
                        Dim nextCorner As Integer = (j + 1) Mod 3
                        x3 = _pointXs(j)
                        y3 = _pointYs(j)
                        x4 = _pointXs(nextCorner)
                        y4 = _pointYs(nextCorner)
                        dx2 = x4 - x3
                        dy2 = y4 - y3
                        a2 = -dy2
                        b2 = dx2
                        c2 = x3 * y4 - x4 * y3
                        det = a1 * b2 - a2 * b1
                        ' A horizontal edge cannot give a single crossing, so it is skipped.
                        If Math.Abs(det) < eps Then GoTo L28
                        ' The crossing is truncated toward zero to one decimal, so edges and
                        ' endpoints are compared at that precision.
                        _pointXs(4) = Fix((b1 * c2 - b2 * c1) / det * 10) / 10
                        _pointYs(4) = Fix((a2 * c1 - a1 * c2) / det * 10) / 10
                        ' The crossing counts only if it lies within the edge's X and Y ranges; a
                        ' vertical edge is judged by its Y range alone.
                        If _pointXs(j) = _pointXs(nextCorner) Then
                            If ((_pointYs(j) <= _pointYs(nextCorner)) And (_pointYs(j) <= _pointYs(4)) And (_pointYs(4) <= _pointYs(nextCorner))) Then GoTo L27
                            If ((_pointYs(j) > _pointYs(nextCorner)) And (_pointYs(j) > _pointYs(4)) And (_pointYs(4) > _pointYs(nextCorner))) Then GoTo L27
                            GoTo L28
                        ElseIf ((_pointXs(j) <= _pointXs(nextCorner)) And (_pointXs(j) <= _pointXs(4)) And (_pointXs(4) <= _pointXs(nextCorner))) Then
                            If ((_pointYs(j) <= _pointYs(nextCorner)) And (_pointYs(j) <= _pointYs(4)) And (_pointYs(4) <= _pointYs(nextCorner))) Then GoTo L27
                            If ((_pointYs(j) > _pointYs(nextCorner)) And (_pointYs(j) > _pointYs(4)) And (_pointYs(4) > _pointYs(nextCorner))) Then GoTo L27
                            GoTo L28
                        Else
                            ' This branch covers edges running toward smaller X and needs the
                            ' crossing strictly inside that range.
                            If Not ((_pointXs(j) > _pointXs(nextCorner)) And (_pointXs(j) > _pointXs(4)) And (_pointXs(4) > _pointXs(nextCorner))) Then GoTo L28
                            If ((_pointYs(j) <= _pointYs(nextCorner)) And (_pointYs(j) <= _pointYs(4)) And (_pointYs(4) <= _pointYs(nextCorner))) Then GoTo L27
                            If ((_pointYs(j) > _pointYs(nextCorner)) And (_pointYs(j) > _pointYs(4)) And (_pointYs(4) > _pointYs(nextCorner))) Then GoTo L27
                            GoTo L28
                        End If
L27:
                        crossX(k) = _pointXs(4)
                        crossY(k) = _pointYs(4)
                        k = k + 1
                        ' Example: with the triangle (0,0), (10,0), (0,10) and an endpoint at Y 5,
                        ' the edge 0 to 1 is skipped as horizontal. The other two edges give
                        ' crossings at X 5 and X 0. An endpoint X of 2 lies between 0 and 5,
                        ' beyond Tolerance, so it is flagged.
                        If k = 2 Then
                            If ll = 0 Then
                                If crossX(0) < crossX(1) Then
                                    If StructuralCalc.SharedState.CadData(i, 1) > crossX(0) + Tolerance And StructuralCalc.SharedState.CadData(i, 1) < crossX(1) - Tolerance Then
                                        StructuralCalc.SharedState.FloorDuplicatePresent = True
                                        Exit Sub
                                    End If
                                ElseIf StructuralCalc.SharedState.CadData(i, 1) < crossX(0) - Tolerance And StructuralCalc.SharedState.CadData(i, 1) > crossX(1) + Tolerance Then
                                    StructuralCalc.SharedState.FloorDuplicatePresent = True
                                    Exit Sub
                                End If
                            ElseIf ll = 1 Then
                                If crossX(0) < crossX(1) Then
                                    If StructuralCalc.SharedState.CadData(i, 3) > crossX(0) + Tolerance And StructuralCalc.SharedState.CadData(i, 3) < crossX(1) - Tolerance Then
                                        StructuralCalc.SharedState.FloorDuplicatePresent = True
                                        Exit Sub
                                    End If
                                ElseIf StructuralCalc.SharedState.CadData(i, 3) < crossX(0) - Tolerance And StructuralCalc.SharedState.CadData(i, 3) > crossX(1) + Tolerance Then
                                    StructuralCalc.SharedState.FloorDuplicatePresent = True
                                    Exit Sub
                                End If
                            End If
                            ' After two crossings the decision for this endpoint is made, so the
                            ' remaining edges are not examined.
                            Exit For
                        End If
' If fewer than two crossings are found, the endpoint is not flagged.
L28:
                    Next j
                Next ll
            End If
        Next i

    End Sub

End Class
End Namespace
