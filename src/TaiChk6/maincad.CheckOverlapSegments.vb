' Checks closed three-point figures from SharedState.CadData against horizontal reference lines,
' and sets SharedState.FloorDuplicatePresent when a reference X value falls inside a figure. For
' each figure number up to Kaku3Count, the first three matching rows become a triangle in
' _pointXs/_pointYs, with slot 3 repeating slot 0 so that the edges close. WorkMode, WorkStyle and
' SutiNyurokuData choose between two lines (FirstY, ThirdY) and four lines (FirstY to FourthY).
' Each line is intersected with the triangle's edges, and the matching X is tested against the
' span between the two crossings. The first hit ends the whole scan.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits Form

    ''' <summary>
    ''' The method takes no arguments and returns nothing. It writes _scaledWidth and the slots of
    ''' _pointXs and _pointYs, and may set FloorDuplicatePresent. Nothing here sets that flag to
    ''' False, so a True left from an earlier call stays.
    ''' </summary>
    Private Sub CheckOverlapSegments()
        Dim x1, y1, x2, y2 As Double
        Dim x3, y3, x4, y4 As Double
        ' Each line is kept as a*x + b*y + c = 0, with a = -dy, b = dx and c = x1*y2 - x2*y1, so
        ' that a reference line and an edge can be solved together by Cramer's rule.
        Dim dx1, dy1, dx2, dy2 As Double
        Dim a1, b1, c1 As Double
        Dim a2, b2, c2 As Double
        ' sk is the determinant a1*b2 - a2*b1. When it is near zero, the reference line and the
        ' edge are parallel and have no single crossing.
        Dim sk As Double
        ' flg counts the CadData rows found for the current figure. The test runs only when it
        ' reaches 3.
        Dim flg As Integer
        ' At counts the crossings found on the current reference line (0 to 2) and indexes
        ' F_Mensyu and S_Mensyu.
        Dim At As Integer
        Dim lineStartX, lineEndX As Integer

        ' These arrays hold the two crossings of one line: X values here and Y values below. An
        ' upper bound of 1 gives exactly the two slots that At fills before the test runs.
        Dim F_Mensyu(1) As Double
        Dim S_Mensyu(1) As Double
        ' This is the threshold on |sk|. For a horizontal reference line, sk equals the edge's dy
        ' times 200000 (the line's length), so edges flatter than about 5e-12 in Y are treated as
        ' parallel and skipped.
        Dim dataKOSA As Double = 0.000001
        ' Mode 30 skips the check entirely and leaves the flag untouched.
        If WorkMode = 30 Then
            Exit Sub
        End If
        ' With both counts zero there is nothing to test. Only figures up to Kaku3Count are
        ' examined below, so a nonzero Kaku4Count only gets past this guard.
        If SharedState.Kaku4Count + SharedState.Kaku3Count < 1 Then
            Exit Sub
        End If

        'スケール
        _scaledWidth = CInt(Int(main_bord.Width / SharedState.scaleFactor))
        ' _scaledWidth above is the board width divided by the scale, floored by Int and then
        ' converted, so 800 / 2.5 gives 320. The reference lines run from -100000 to 100000 in X,
        ' so they cross any figure lying within that span.
        lineStartX = -100000
        lineEndX = 100000

        'ロールとロール重なりチェックだと記入
        If SharedState.Kaku3Count > 0 Then
            For i1 As Integer = 1 To SharedState.Kaku3Count

                ' flg is reset for each figure, so slots 0 to 3 are refilled from that figure's
                ' own rows before any test.
                flg = 0
                For j1 As Integer = 1 To SharedState.LineCount

                    ' A row belongs to figure i1 when column 9 is i1, column 8 equals
                    ' SharedState.Kaisu and column 0 is 5 or 51. Columns 1 and 2 give the point.
                    If SharedState.CadData(j1, 9) = i1 And SharedState.CadData(j1, 8) = SharedState.Kaisu And (SharedState.CadData(j1, 0) = 5 Or SharedState.CadData(j1, 0) = 51) Then
                        flg = flg + 1
                        ' The first point also goes to slot 3, so that edge j2 = 2 (slot 2 to slot
                        ' 3) closes the triangle back to its start.
                        If flg = 1 Then
                            'すみづけ用ＨＩＫＩSAKI
                            _pointXs(0) = SharedState.CadData(j1, 1)
                            _pointYs(0) = SharedState.CadData(j1, 2)
                            'すみづけ用begin-end
                            _pointXs(3) = SharedState.CadData(j1, 1)
                            _pointYs(3) = SharedState.CadData(j1, 2)
                        ElseIf flg = 2 Then
                            'すみづけ用ＨＩＫＩSAKI
                            _pointXs(1) = SharedState.CadData(j1, 1)
                            _pointYs(1) = SharedState.CadData(j1, 2)
                        ElseIf flg = 3 Then
                            'すみづけ用ＨＩＫＩSAKI
                            _pointXs(2) = SharedState.CadData(j1, 1)
                            _pointYs(2) = SharedState.CadData(j1, 2)

                            ' The third point completes the figure. This branch tests two lines
                            ' and the next one tests four. Any other combination of WorkMode,
                            ' WorkStyle and SutiNyurokuData(16)/(17) leaves the figure untested.
                            If (WorkMode = 0 And (SharedState.WorkStyle = 3 Or (SharedState.WorkStyle = 35 And SharedState.SutiNyurokuData(16) = 0 And SharedState.SutiNyurokuData(17) = 0))) Or WorkMode = 41 Then
                                For j24 As Integer = 0 To 1

                                    ' j24 picks the reference line. Pass 0 uses FirstY, and its
                                    ' crossings are later tested against FirstX. Pass 1 uses
                                    ' ThirdY and ThirdX.
                                    If j24 = 0 Then
                                        x1 = lineStartX
                                        y1 = FirstY
                                        x2 = lineEndX
                                        y2 = FirstY
                                    Else
                                        x1 = lineStartX
                                        y1 = ThirdY
                                        x2 = lineEndX
                                        y2 = ThirdY
                                    End If

                                    ' For this horizontal line dy1 is 0, so a1 = 0, b1 = 200000
                                    ' and c1 = -200000*y, which is the line y = FirstY or y =
                                    ' ThirdY.
                                    dx1 = x2 - x1
                                    dy1 = y2 - y1
                                    a1 = -dy1
                                    b1 = dx1
                                    c1 = x1 * y2 - x2 * y1

                                    ' Crossings are counted afresh for each reference line.
                                    At = 0
                                    ' Edges 0-1, 1-2 and 2-3 are walked in this order. The
                                    ' shared-vertex skip at DOUBLE0 relies on it, because it looks
                                    ' back at slot j2-1.
                                    For j2 As Integer = 0 To 2

                                        x3 = _pointXs(j2)
                                        y3 = _pointYs(j2)
                                        x4 = _pointXs(j2 + 1)
                                        y4 = _pointYs(j2 + 1)
                                        dx2 = x4 - x3
                                        dy2 = y4 - y3
                                        a2 = -dy2
                                        b2 = dx2
                                        ' The edge from slot j2 to slot j2+1 gets the same line
                                        ' form as the reference line.
                                        c2 = x3 * y4 - x4 * y3
                                        sk = a1 * b2 - a2 * b1

                                        ' A parallel edge has no single crossing, so the loop goes
                                        ' on to the next edge.
                                        If Math.Abs(sk) < dataKOSA Then
                                            GoTo CHK4
                                        End If

                                        '交点
                                        _pointXs(4) = (b1 * c2 - b2 * c1) / sk
                                        ' Both crossing coordinates are kept at full precision.
                                        ' The range tests below compare that point. Slot 4 of both
                                        ' arrays is scratch space, so they need at least five
                                        ' elements.
                                        _pointYs(4) = (a2 * c1 - a1 * c2) / sk


                                        '判定
                                        If _pointXs(j2) = _pointXs(j2 + 1) Then

                                            ' Cramer's rule only gives the point where the
                                            ' infinite lines meet, so the point must also lie on
                                            ' the edge. A vertical edge is tested on Y alone.
                                            ' Bounds are inclusive when the coordinate rises from
                                            ' start to end, and strict when it falls. So a
                                            ' crossing exactly at a vertex is accepted by a rising
                                            ' edge and rejected by a falling one.
                                            If (_pointYs(j2) <= _pointYs(j2 + 1)) And (_pointYs(j2) <= _pointYs(4)) And (_pointYs(4) <= _pointYs(j2 + 1)) Then
                                                GoTo DOUBLE0
                                            ElseIf (_pointYs(j2) > _pointYs(j2 + 1)) And (_pointYs(j2) > _pointYs(4)) And (_pointYs(4) > _pointYs(j2 + 1)) Then
                                                GoTo DOUBLE0
                                            End If

                                        Else

                                            ' For a sloped edge, the crossing must lie within both
                                            ' the X range and the Y range, each under the same
                                            ' rule of inclusive when rising and strict when
                                            ' falling.
                                            If (_pointXs(j2) <= _pointXs(j2 + 1)) And (_pointXs(j2) <= _pointXs(4)) And (_pointXs(4) <= _pointXs(j2 + 1)) Then
                                                If (_pointYs(j2) <= _pointYs(j2 + 1)) And (_pointYs(j2) <= _pointYs(4)) And (_pointYs(4) <= _pointYs(j2 + 1)) Then
                                                    GoTo DOUBLE0
                                                ElseIf (_pointYs(j2) > _pointYs(j2 + 1)) And (_pointYs(j2) > _pointYs(4)) And (_pointYs(4) > _pointYs(j2 + 1)) Then
                                                    GoTo DOUBLE0
                                                End If
                                            ElseIf (_pointXs(j2) > _pointXs(j2 + 1)) And (_pointXs(j2) > _pointXs(4)) And (_pointXs(4) > _pointXs(j2 + 1)) Then
                                                If (_pointYs(j2) <= _pointYs(j2 + 1)) And (_pointYs(j2) <= _pointYs(4)) And (_pointYs(4) <= _pointYs(j2 + 1)) Then
                                                    GoTo DOUBLE0
                                                ElseIf (_pointYs(j2) > _pointYs(j2 + 1)) And (_pointYs(j2) > _pointYs(4)) And (_pointYs(4) > _pointYs(j2 + 1)) Then
                                                    GoTo DOUBLE0
                                                End If
                                            End If

                                        End If
                                        ' The point lies outside this edge, so the loop tries the
                                        ' next edge.
                                        GoTo CHK4
DOUBLE0:
                                        ' A vertex on the line that the previous edge rose into,
                                        ' not leftward, was already counted there.
                                        If At = 1 AndAlso j2 > 0 AndAlso y1 = _pointYs(j2) AndAlso _pointYs(j2 - 1) < _pointYs(j2) AndAlso _pointXs(j2 - 1) <= _pointXs(j2) Then GoTo CHK4
                                        ' The skip above compares doubles exactly, so it applies
                                        ' only when the vertex Y equals the line's Y. Worked
                                        ' example: triangle (0,0), (10,0), (0,10) and the line y =
                                        ' 5. Edge 0-1 is horizontal, so sk = 0 and it is skipped.
                                        ' Edge 1-2 gives sk = 2000000 and the crossing (5,5),
                                        ' stored as F_Mensyu(0) = 5. Edge 2-3 is vertical, with sk
                                        ' = -2000000 and the crossing (0,5), stored as F_Mensyu(1)
                                        ' = 0.
                                        F_Mensyu(At) = _pointXs(4)
                                        S_Mensyu(At) = _pointYs(4)
                                        At = At + 1
                                        ' Two crossings bound the triangle's chord on this line.
                                        ' Only X is compared, because both crossings share the
                                        ' line's Y. The matching X must lie strictly inside the
                                        ' chord by more than Tolerance.
                                        If At = 2 Then
                                            If j24 = 0 Then
                                                ' F_Mensyu(0) may be the larger value, so both
                                                ' orders are handled. In the example the order is 5
                                                ' then 0, so the Else test applies. FirstX = 3 with
                                                ' a small Tolerance gives 3 < 5 - Tolerance and 3 >
                                                ' 0 + Tolerance, and the flag is set.
                                                If F_Mensyu(0) < F_Mensyu(1) Then
                                                    If FirstX > F_Mensyu(0) + Tolerance And FirstX < F_Mensyu(1) - Tolerance Then
                                                        SharedState.FloorDuplicatePresent = True
                                                        ' One hit is enough, so the jump leaves every loop
                                                        ' at once.
                                                        GoTo OUTRoll
                                                    End If
                                                Else
                                                    If FirstX < F_Mensyu(0) - Tolerance And FirstX > F_Mensyu(1) + Tolerance Then
                                                        SharedState.FloorDuplicatePresent = True
                                                        GoTo OUTRoll
                                                    End If
                                                End If
                                            Else
                                                If F_Mensyu(0) < F_Mensyu(1) Then
                                                    If ThirdX > F_Mensyu(0) + Tolerance And ThirdX < F_Mensyu(1) - Tolerance Then
                                                        SharedState.FloorDuplicatePresent = True
                                                        GoTo OUTRoll
                                                    End If
                                                Else
                                                    If ThirdX < F_Mensyu(0) - Tolerance And ThirdX > F_Mensyu(1) + Tolerance Then
                                                        SharedState.FloorDuplicatePresent = True
                                                        GoTo OUTRoll
                                                    End If
                                                End If
                                            End If
                                            ' The chord was checked without a hit, so the edge
                                            ' loop stops and the next reference line starts. A
                                            ' line that gathers fewer than two crossings is never
                                            ' tested.
                                            Exit For
                                        End If

' Rejected or skipped edges land here, and Next continues with the following edge.
CHK4:
                                    Next

                                Next
                            ElseIf (WorkMode = 0 And SharedState.WorkStyle = 35 And SharedState.SutiNyurokuData(16) = 0 And SharedState.SutiNyurokuData(17) <> 0) Or WorkMode = 42 Then
                                ' This follows the same procedure as the two-line branch, but over
                                ' four lines whose Y values are FirstY, SecondY, ThirdY and
                                ' FourthY in turn.
                                For j24 As Integer = 0 To 3

                                    If j24 = 0 Then
                                        x1 = lineStartX
                                        y1 = FirstY
                                        x2 = lineEndX
                                        y2 = FirstY
                                    ElseIf j24 = 1 Then
                                        x1 = lineStartX
                                        y1 = SecondY
                                        x2 = lineEndX
                                        y2 = SecondY
                                    ElseIf j24 = 2 Then
                                        x1 = lineStartX
                                        y1 = ThirdY
                                        x2 = lineEndX
                                        y2 = ThirdY
                                    ElseIf j24 = 3 Then
                                        x1 = lineStartX
                                        y1 = FourthY
                                        x2 = lineEndX
                                        y2 = FourthY
                                    End If

                                    dx1 = x2 - x1
                                    dy1 = y2 - y1
                                    a1 = -dy1
                                    b1 = dx1
                                    c1 = x1 * y2 - x2 * y1

                                    At = 0
                                    For j2 As Integer = 0 To 2

                                        x3 = _pointXs(j2)
                                        y3 = _pointYs(j2)
                                        x4 = _pointXs(j2 + 1)
                                        y4 = _pointYs(j2 + 1)
                                        dx2 = x4 - x3
                                        dy2 = y4 - y3
                                        a2 = -dy2
                                        b2 = dx2
                                        c2 = x3 * y4 - x4 * y3
                                        sk = a1 * b2 - a2 * b1

                                        If Math.Abs(sk) < dataKOSA Then
                                            GoTo CHK5
                                        End If

                                        '交点
                                        _pointXs(4) = (b1 * c2 - b2 * c1) / sk
                                        ' These are the same crossing formulas as above, with slot
                                        ' 4 used again as scratch.
                                        _pointYs(4) = (a2 * c1 - a1 * c2) / sk


                                        '判定
                                        If _pointXs(j2) = _pointXs(j2 + 1) Then

                                            If (_pointYs(j2) <= _pointYs(j2 + 1)) And (_pointYs(j2) <= _pointYs(4)) And (_pointYs(4) <= _pointYs(j2 + 1)) Then
                                                GoTo DOUBLE1
                                            ElseIf (_pointYs(j2) > _pointYs(j2 + 1)) And (_pointYs(j2) > _pointYs(4)) And (_pointYs(4) > _pointYs(j2 + 1)) Then
                                                GoTo DOUBLE1
                                            End If

                                        Else

                                            If (_pointXs(j2) <= _pointXs(j2 + 1)) And (_pointXs(j2) <= _pointXs(4)) And (_pointXs(4) <= _pointXs(j2 + 1)) Then
                                                If (_pointYs(j2) <= _pointYs(j2 + 1)) And (_pointYs(j2) <= _pointYs(4)) And (_pointYs(4) <= _pointYs(j2 + 1)) Then
                                                    GoTo DOUBLE1
                                                ElseIf (_pointYs(j2) > _pointYs(j2 + 1)) And (_pointYs(j2) > _pointYs(4)) And (_pointYs(4) > _pointYs(j2 + 1)) Then
                                                    GoTo DOUBLE1
                                                End If
                                            ElseIf (_pointXs(j2) > _pointXs(j2 + 1)) And (_pointXs(j2) > _pointXs(4)) And (_pointXs(4) > _pointXs(j2 + 1)) Then
                                                If (_pointYs(j2) <= _pointYs(j2 + 1)) And (_pointYs(j2) <= _pointYs(4)) And (_pointYs(4) <= _pointYs(j2 + 1)) Then
                                                    GoTo DOUBLE1
                                                ElseIf (_pointYs(j2) > _pointYs(j2 + 1)) And (_pointYs(j2) > _pointYs(4)) And (_pointYs(4) > _pointYs(j2 + 1)) Then
                                                    GoTo DOUBLE1
                                                End If
                                            End If

                                        End If
                                        GoTo CHK5
DOUBLE1:
                                        ' A vertex on the line that the previous edge rose into,
                                        ' not leftward, was already counted there.
                                        If At = 1 AndAlso j2 > 0 AndAlso y1 = _pointYs(j2) AndAlso _pointYs(j2 - 1) < _pointYs(j2) AndAlso _pointXs(j2 - 1) <= _pointXs(j2) Then GoTo CHK5
                                        ' The shared-vertex skip above works as in the two-line
                                        ' branch. Then the crossing is recorded, and the pair is
                                        ' tested once two are held.
                                        F_Mensyu(At) = _pointXs(4)
                                        S_Mensyu(At) = _pointYs(4)
                                        At = At + 1
                                        If At = 2 Then
                                            ' Each j24 is paired with the X that matches its Y: 0
                                            ' with FirstX, 1 with SecondX, 2 with ThirdX and 3
                                            ' with FourthX.
                                            If j24 = 0 Then
                                                If F_Mensyu(0) < F_Mensyu(1) Then
                                                    If FirstX > F_Mensyu(0) + Tolerance And FirstX < F_Mensyu(1) - Tolerance Then
                                                        SharedState.FloorDuplicatePresent = True
                                                        GoTo OUTRoll
                                                    End If
                                                Else
                                                    If FirstX < F_Mensyu(0) - Tolerance And FirstX > F_Mensyu(1) + Tolerance Then
                                                        SharedState.FloorDuplicatePresent = True
                                                        GoTo OUTRoll
                                                    End If
                                                End If
                                            ElseIf j24 = 1 Then
                                                If F_Mensyu(0) < F_Mensyu(1) Then
                                                    If SecondX > F_Mensyu(0) + Tolerance And SecondX < F_Mensyu(1) - Tolerance Then
                                                        SharedState.FloorDuplicatePresent = True
                                                        GoTo OUTRoll
                                                    End If
                                                Else
                                                    If SecondX < F_Mensyu(0) - Tolerance And SecondX > F_Mensyu(1) + Tolerance Then
                                                        SharedState.FloorDuplicatePresent = True
                                                        GoTo OUTRoll
                                                    End If
                                                End If
                                            ElseIf j24 = 2 Then
                                                If F_Mensyu(0) < F_Mensyu(1) Then
                                                    If ThirdX > F_Mensyu(0) + Tolerance And ThirdX < F_Mensyu(1) - Tolerance Then
                                                        SharedState.FloorDuplicatePresent = True
                                                        GoTo OUTRoll
                                                    End If
                                                Else
                                                    If ThirdX < F_Mensyu(0) - Tolerance And ThirdX > F_Mensyu(1) + Tolerance Then
                                                        SharedState.FloorDuplicatePresent = True
                                                        GoTo OUTRoll
                                                    End If
                                                End If
                                            ElseIf j24 = 3 Then
                                                If F_Mensyu(0) < F_Mensyu(1) Then
                                                    If FourthX > F_Mensyu(0) + Tolerance And FourthX < F_Mensyu(1) - Tolerance Then
                                                        SharedState.FloorDuplicatePresent = True
                                                        GoTo OUTRoll
                                                    End If
                                                Else
                                                    If FourthX < F_Mensyu(0) - Tolerance And FourthX > F_Mensyu(1) + Tolerance Then
                                                        SharedState.FloorDuplicatePresent = True
                                                        GoTo OUTRoll
                                                    End If
                                                End If
                                            End If

                                            ' There was no hit on this line, so the loop moves on
                                            ' to the next reference line.
                                            Exit For
                                        End If

CHK5:
                                    Next

                                Next
                            End If
                            ' Only the first three matching rows form the figure. Later rows with
                            ' the same number are ignored, and the scan moves on to the next
                            ' figure.
                            Exit For
                        End If
                    End If
                Next
            Next
        End If
' Control reaches here after a hit or after every figure has been scanned. Without a hit, the flag
' keeps whatever value it had before the call.
OUTRoll:
    End Sub
End Class
End Namespace
