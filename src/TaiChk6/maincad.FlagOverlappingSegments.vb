' Decides whether the shape currently being entered crosses any existing line on the same floor,
' and sets SharedState.FloorDuplicatePresent to True when it does. WorkMode and SharedState
' settings choose the outline: an axis-aligned rectangle, a four-point quadrilateral or a
' three-point triangle. Each edge of that outline is intersected with every matching CadData row,
' leaving out the rows of the shape itself. A crossing counts only when it lies inside both
' segments and more than Tolerance from their ends. The method reads the outline fields and
' SharedState and writes only the flag, and it stops at the first crossing it finds.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

	''' <summary>
	''' Margin, in drawing units, that a crossing must keep from every segment end. Crossings at or
	''' near an endpoint, such as two lines meeting at a shared corner, are therefore not flagged.
	''' </summary>
	Dim Tolerance As Object

	''' <summary>
	''' The flag is only ever set to True here, never cleared, so any reset has to happen before
	''' this is called.
	''' </summary>
	Private Sub FlagOverlappingSegments()
        Dim coefA As Double
        Dim coefB As Double
        Dim coefC As Double
        Dim coefD As Double
        Dim constE As Double
        Dim constF As Double
        Dim determinant As Double
        Dim epsilon As Double
        Dim edgeDx As Double
        Dim lineDx As Double
        Dim edgeDy As Double
        Dim lineDy As Double
        Dim edgeIndex As Integer
        Dim lineIndex As Integer
        Dim crossX As Double
        Dim crossY As Double
        Dim edgeX1 As Double = 0.0#
        Dim edgeX2 As Double
        Dim lineX1 As Double
        Dim lineX2 As Double
        Dim edgeY1 As Double = 0.0#
        edgeX2 = 0.0#
        Dim edgeY2 As Double = 0.0#
        lineX1 = 0.0#
        Dim lineY1 As Double = 0.0#
        lineX2 = 0.0#
        Dim lineY2 As Double = 0.0#
        '誤差
        epsilon = 0.000001
        ' Up to four outline edges are tested. Triangle mode leaves the loop at edge 4.
        For edgeIndex = 1 To 4
            ' Rectangle mode builds four axis-parallel edges from the opposite corners (FirstX,
            ' FirstY) and (ThirdX, ThirdY): left side, right side, first-Y side, third-Y side.
            If (((WorkMode = 0) And ((SharedState.WorkStyle = 3) Or ((SharedState.WorkStyle = 35) And (SharedState.SutiNyurokuData(16) = 0) And (SharedState.SutiNyurokuData(17) = 0)))) Or (WorkMode = 41)) Then
                If (edgeIndex = 1) Then
                    edgeX1 = FirstX
                    edgeY1 = FirstY
                    edgeX2 = FirstX
                    edgeY2 = ThirdY
                ElseIf (edgeIndex = 2) Then
                    edgeX1 = ThirdX
                    edgeY1 = FirstY
                    edgeX2 = ThirdX
                    edgeY2 = ThirdY
                ElseIf (edgeIndex = 3) Then
                    edgeX1 = FirstX
                    edgeY1 = FirstY
                    edgeX2 = ThirdX
                    edgeY2 = FirstY
                ElseIf (edgeIndex = 4) Then
                    edgeX1 = FirstX
                    edgeY1 = ThirdY
                    edgeX2 = ThirdX
                    edgeY2 = ThirdY
                End If
            ElseIf ((((WorkMode = 0) And (SharedState.WorkStyle = 35) And (SharedState.SutiNyurokuData(16) = 0)) And (SharedState.SutiNyurokuData(17) <> 0)) Or (WorkMode = 42)) Then
                If (edgeIndex = 1) Then
                    edgeX1 = FirstX
                    edgeY1 = FirstY
                    edgeX2 = SecondX
                    edgeY2 = SecondY
                ElseIf (edgeIndex = 2) Then
                    edgeX1 = SecondX
                    edgeY1 = SecondY
                    edgeX2 = ThirdX
                    edgeY2 = ThirdY
                ElseIf (edgeIndex = 3) Then
                    edgeX1 = ThirdX
                    edgeY1 = ThirdY
                    edgeX2 = FourthX
                    edgeY2 = FourthY
                ElseIf (edgeIndex = 4) Then
                    edgeX1 = FourthX
                    edgeY1 = FourthY
                    edgeX2 = FirstX
                    edgeY2 = FirstY
                End If
            ElseIf (((WorkMode = 0) And ((SharedState.WorkStyle = 7) Or ((SharedState.WorkStyle = 35) And (SharedState.SutiNyurokuData(16) > 0)))) Or (WorkMode = 30)) Then
                If (edgeIndex = 1) Then
                    edgeX1 = PointXs(0)
                    edgeY1 = PointYs(0)
                    edgeX2 = PointXs(1)
                    edgeY2 = PointYs(1)
                ElseIf (edgeIndex = 2) Then
                    edgeX1 = PointXs(1)
                    edgeY1 = PointYs(1)
                    edgeX2 = PointXs(2)
                    edgeY2 = PointYs(2)
                ElseIf (edgeIndex = 3) Then
                    edgeX1 = PointXs(0)
                    edgeY1 = PointYs(0)
                    edgeX2 = PointXs(2)
                    edgeY2 = PointYs(2)
                ElseIf (edgeIndex = 4) Then
                    ' A triangle has only three edges.
                    Exit For
                End If
            End If
            'PからP´の直線とAからBの直線の交点Siを比べるものとする
            edgeDx = edgeX2 - edgeX1 : edgeDy = edgeY2 - edgeY1 '縦x横y
            ' Writes the edge as a·x + c·y + e = 0 with a = −dy, c = dx, e = x1·y2 − x2·y1.
            ' Putting (x1, y1) into it gives zero. Example: (0,0)→(10,0) gives a = 0, c = 10, e =
            ' 0.
            coefA = -edgeDy : coefC = edgeDx '縦a横c '直線式ax+by+c=0
            constE = edgeX1 * edgeY2 - edgeX2 * edgeY1 '定数項e,f
            ' Scans CadData rows 1 to LineCount. The columns used are 0 for line type, 1–4 for
            ' endpoints, 8 for floor and 9 for group.
            For lineIndex = 1 To SharedState.LineCount
                ' Only rows on the current floor (Kaisu) with line type 2, 21, 5 or 51 are
                ' compared.
                If (SharedState.CadData(lineIndex, 8) = SharedState.Kaisu And ((SharedState.CadData(lineIndex, 0) = 2 Or SharedState.CadData(lineIndex, 0) = 21 Or SharedState.CadData(lineIndex, 0) = 5) Or SharedState.CadData(lineIndex, 0) = 51)) Then
                    ' Rows from the shape being entered are skipped, matched by column 9, so the
                    ' shape is not tested against its own lines. Rectangle and quadrilateral modes
                    ' match types 2/21, and triangle modes match types 5/51.
                    If WorkMode = 0 And (SharedState.WorkStyle = 3 Or (SharedState.WorkStyle = 35 And SharedState.SutiNyurokuData(16) = 0)) _
                    And (SharedState.CadData(lineIndex, 0) = 2 Or SharedState.CadData(lineIndex, 0) = 21) _
                    And (SharedState.CadData(lineIndex, 9) = SharedState.Kaku4Count) Then
                        GoTo Last_1
                    ElseIf (WorkMode = 41 Or WorkMode = 42) And (SharedState.CadData(lineIndex, 0) = 2 Or SharedState.CadData(lineIndex, 0) = 21) _
                    And (SharedState.CadData(lineIndex, 9) = CurrentGroup) Then
                        GoTo Last_1
                    ElseIf WorkMode = 0 And (SharedState.WorkStyle = 7 Or (SharedState.WorkStyle = 35 And SharedState.SutiNyurokuData(16) > 0)) _
                    And (SharedState.CadData(lineIndex, 0) = 5 Or SharedState.CadData(lineIndex, 0) = 51) _
                    And (SharedState.CadData(lineIndex, 9) = SharedState.Kaku3Count) Then
                        GoTo Last_1
                    ElseIf (WorkMode = 30) And (SharedState.CadData(lineIndex, 0) = 5 Or SharedState.CadData(lineIndex, 0) = 51) _
                    And (SharedState.CadData(lineIndex, 9) = CurrentGroup) Then
                        GoTo Last_1
                    End If
                    'P2からP2´の直線とAからBの直線の交点Si2を比べるものとする
                    lineX1 = SharedState.CadData(lineIndex, 1) : lineY1 = SharedState.CadData(lineIndex, 2)
                    lineX2 = SharedState.CadData(lineIndex, 3) : lineY2 = SharedState.CadData(lineIndex, 4) : crossX = 0.0#
                    crossY = 0.0#
                    'Ｘ二次元直線式 ax + by + c = 0
                    lineDx = lineX2 - lineX1 : lineDy = lineY2 - lineY1 '縦x横y
                    ' The same form for the stored line: b·x + d·y + f = 0. Example: (5,−5)→(5,5)
                    ' gives b = −10, d = 0, f = 50.
                    coefB = -lineDy : coefD = lineDx '縦a横c '直線式bx+dy+f=0
                    constF = lineX1 * lineY2 - lineX2 * lineY1
                    ' Cramer's rule determinant a·d − b·c. In the example it is 0·0 − (−10)·10 =
                    ' 100.
                    determinant = coefA * coefD - coefB * coefC
                    ' A near-zero determinant means the lines are parallel or on the same line.
                    ' These are skipped, which also avoids dividing by zero, so overlapping
                    ' collinear segments are not flagged.
                    If Math.Abs(determinant) < epsilon Then GoTo Last_1
                    ' Solves both equations and cuts the result to one decimal toward zero. The
                    ' example gives x = (10·50 − 0)/100 = 5 and y = 0. A value of 3.47 becomes
                    ' 3.4, and −3.47 becomes −3.4.
                    crossX = Fix(((coefC * constF - coefD * constE) / determinant * 10)) / 10
                    crossY = Fix(((coefB * constE - coefA * constF) / determinant * 10)) / 10
                    ' The crossing must lie strictly inside the edge's X span, at least Tolerance
                    ' from each end. A vertical edge (equal X) has no X test and relies on the Y
                    ' test below. In the example, 5 lies well inside 0..10.
                    If edgeX1 < edgeX2 Then
                        If (crossX <= edgeX1 + Tolerance) Or (edgeX2 - Tolerance <= crossX) Then
                            GoTo Last_1
                        End If
                    ElseIf edgeX1 > edgeX2 Then
                        If (crossX <= edgeX2 + Tolerance) Or (edgeX1 - Tolerance <= crossX) Then
                            GoTo Last_1
                        End If
                    End If
                    ' Same test on Y. A horizontal edge such as the example skips it.
                    If edgeY1 < edgeY2 Then
                        If (crossY <= edgeY1 + Tolerance) Or (edgeY2 - Tolerance <= crossY) Then
                            GoTo Last_1
                        End If
                    ElseIf edgeY1 > edgeY2 Then
                        If (crossY <= edgeY2 + Tolerance) Or (edgeY1 - Tolerance <= crossY) Then
                            GoTo Last_1
                        End If
                    End If
                    ' Repeats the span tests for the stored line, so the crossing must be interior
                    ' to both segments. The example's vertical line skips X and passes Y, because
                    ' 0 is inside −5..5.
                    If lineX1 < lineX2 Then
                        If (crossX <= lineX1 + Tolerance) Or (lineX2 - Tolerance <= crossX) Then
                            GoTo Last_1
                        End If
                    ElseIf lineX1 > lineX2 Then
                        If (crossX <= lineX2 + Tolerance) Or (lineX1 - Tolerance <= crossX) Then
                            GoTo Last_1
                        End If
                    End If
                    If lineY1 < lineY2 Then
                        If (crossY <= lineY1 + Tolerance) Or (lineY2 - Tolerance <= crossY) Then
                            GoTo Last_1
                        End If
                    ElseIf lineY1 > lineY2 Then
                        If (crossY <= lineY2 + Tolerance) Or (lineY1 - Tolerance <= crossY) Then
                            GoTo Last_1
                        End If
                    End If
                    '２００６．７．３追加 
                    SharedState.FloorDuplicatePresent = True
                    ' One crossing is enough, so both loops are abandoned.
                    GoTo Last_2
                End If
' Target for every skip above: it moves on to the next CadData row.
Last_1:
            Next lineIndex
        Next edgeIndex
Last_2:
    End Sub

End Class
End Namespace
