Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits Form

    ''' <summary>
    ''' Takes no arguments. It reads RenkabeDATAChk, CadData, LineCount, SakuzuGosa and Miman900Chk
    ''' from SharedState, so all of them must be filled before the call. It leaves by one of three
    ''' exits: after the first scan with no hit, after the second scan with no hit, or through X7845
    ''' with the flag set True.
    ''' </summary>
    Private Sub RunKaikokabeCheck()

        ' Slope of the CAD line under test, taken with the endpoint of smaller x first; it stays 0
        ' when both ends of the line have the same x, because neither ordering branch then assigns
        ' it.
        Dim chkc As Object
        ' Slope of the checked segment, built the same way as chkc so that the two values can be
        ' compared directly.
        Dim syokei As Object
        ' Scratch endpoints: row 0 is the checked segment and row 1 the CAD line. Columns 0 and 1
        ' hold the two x values and columns 2 and 3 the y values paired with them, so (col 0, col
        ' 2) is one end and (col 1, col 3) the other once a branch has ordered them.
        Dim penc(1, 3) As Object
        Dim i As Integer

        ' Cleared up front so that every exit other than X7845 reports False.
        SharedState.KaikokabeKeisanChk2 = False


        ' First scan: looks for any line with an endpoint on the start end of the checked segment.
        ' A hit jumps to X7844 and abandons the rest of this loop.
        For i = 1 To SharedState.LineCount
            ' Zeroed for each line; every branch below fills the rows it compares before it tests
            ' them.
            penc(0, 0) = 0
            penc(0, 1) = 0
            penc(0, 2) = 0
            penc(0, 3) = 0
            penc(1, 0) = 0
            penc(1, 1) = 0
            penc(1, 2) = 0
            penc(1, 3) = 0

            ' A line is considered only when the segment and the line both have 4 at index 0 and
            ' column 0, the segment has a positive value at index 7, the line has 0 in column 20,
            ' and index 5 equals column 8. Any other line is passed over untested.
            If SharedState.RenkabeDATAChk(0) = 4 And SharedState.CadData(i, 0) = 4 And Val(SharedState.RenkabeDATAChk(7)) > 0 _
                And SharedState.CadData(i, 20) = 0 And SharedState.RenkabeDATAChk(5) = SharedState.CadData(i, 8) Then
                ' Length of line i truncated toward zero; for example, (0,0) to (300,400) gives
                ' Fix(500) = 500. The last value computed remains in SharedState.SumSyahen after
                ' the call.
                SharedState.SumSyahen = Fix(Math.Sqrt((SharedState.CadData(i, 3) - SharedState.CadData(i, 1)) ^ 2 + (SharedState.CadData(i, 4) - SharedState.CadData(i, 2)) ^ 2))
                ' Short lines flagged 5 in column 33 are skipped, and Miman900Chk lowers the
                ' cutoff from 899 to 599. A 500-long flagged line is skipped either way, while a
                ' 700-long one is skipped only when Miman900Chk is False.
                If SharedState.Miman900Chk = False Then
                    If SharedState.SumSyahen < 899 And Val(SharedState.CadData(i, 33)) = 5 Then Continue For
                Else
                    If SharedState.SumSyahen < 599 And Val(SharedState.CadData(i, 33)) = 5 Then Continue For
                End If
                ' When the code at index 6 equals the line's column 12, they are compared
                ' directly. Code 1 is treated as a run along x at a fixed y, code 2 as a run along
                ' y at a fixed x, and codes 3 and 4 through their slopes.
                If SharedState.RenkabeDATAChk(6) = SharedState.CadData(i, 12) Then
                    ' Code 1: the segment's y1 must lie within SakuzuGosa of the line's start y.
                    ' For example, with SakuzuGosa 5, a value of 1000 matches 1003 because 995 <=
                    ' 1000 <= 1005.
                    If SharedState.RenkabeDATAChk(6) = 1 And SharedState.RenkabeDATAChk(2) >= SharedState.CadData(i, 2) - SharedState.SakuzuGosa And SharedState.RenkabeDATAChk(2) <= SharedState.CadData(i, 2) + SharedState.SakuzuGosa Then
                        ' Either end of the line may meet the segment's start, so x1 is tried
                        ' against both stored x values.
                        If Val(SharedState.RenkabeDATAChk(1)) >= SharedState.CadData(i, 1) - SharedState.SakuzuGosa And Val(SharedState.RenkabeDATAChk(1)) <= SharedState.CadData(i, 1) + SharedState.SakuzuGosa Then GoTo X7844
                        If Val(SharedState.RenkabeDATAChk(1)) >= SharedState.CadData(i, 3) - SharedState.SakuzuGosa And Val(SharedState.RenkabeDATAChk(1)) <= SharedState.CadData(i, 3) + SharedState.SakuzuGosa Then GoTo X7844
                    ElseIf SharedState.RenkabeDATAChk(6) = 2 And SharedState.RenkabeDATAChk(1) >= SharedState.CadData(i, 1) - SharedState.SakuzuGosa And SharedState.RenkabeDATAChk(1) <= SharedState.CadData(i, 1) + SharedState.SakuzuGosa Then
                        ' Code 2 mirrors code 1 with the axes swapped. The enclosing test has
                        ' already required x1 near the line's start x, and y1 may now match either
                        ' y end.
                        If Val(SharedState.RenkabeDATAChk(2)) >= SharedState.CadData(i, 2) - SharedState.SakuzuGosa And Val(SharedState.RenkabeDATAChk(2)) <= SharedState.CadData(i, 2) + SharedState.SakuzuGosa Then GoTo X7844
                        If Val(SharedState.RenkabeDATAChk(2)) >= SharedState.CadData(i, 4) - SharedState.SakuzuGosa And Val(SharedState.RenkabeDATAChk(2)) <= SharedState.CadData(i, 4) + SharedState.SakuzuGosa Then GoTo X7844
                    ElseIf SharedState.RenkabeDATAChk(6) = 3 Or SharedState.RenkabeDATAChk(6) = 4 Then
                        ' Codes 3 and 4 with equal codes. Both slopes are reset here, so a segment
                        ' or line with equal x at both ends keeps slope 0.
                        syokei = 0
                        chkc = 0
                        ' Dividing the y difference by the x difference in increasing x order
                        ' gives the same slope whichever end was stored first; (0,0)-(1000,500)
                        ' and (1000,500)-(0,0) both give 0.5.
                        If Val(SharedState.RenkabeDATAChk(1)) < Val(SharedState.RenkabeDATAChk(3)) Then
                            syokei = (Val(SharedState.RenkabeDATAChk(4)) - Val(SharedState.RenkabeDATAChk(2))) / (Val(SharedState.RenkabeDATAChk(3)) - Val(SharedState.RenkabeDATAChk(1)))
                        ElseIf Val(SharedState.RenkabeDATAChk(1)) > Val(SharedState.RenkabeDATAChk(3)) Then
                            syokei = (Val(SharedState.RenkabeDATAChk(2)) - Val(SharedState.RenkabeDATAChk(4))) / (Val(SharedState.RenkabeDATAChk(1)) - Val(SharedState.RenkabeDATAChk(3)))
                        End If
                        If SharedState.CadData(i, 1) < SharedState.CadData(i, 3) Then
                            chkc = (SharedState.CadData(i, 4) - SharedState.CadData(i, 2)) / (SharedState.CadData(i, 3) - SharedState.CadData(i, 1))
                        ElseIf SharedState.CadData(i, 1) > SharedState.CadData(i, 3) Then
                            chkc = (SharedState.CadData(i, 2) - SharedState.CadData(i, 4)) / (SharedState.CadData(i, 1) - SharedState.CadData(i, 3))
                        End If
                        ' The slopes must agree within 0.001 before the ends are compared, so only
                        ' lines running in the same direction as the segment count here.
                        If syokei >= chkc - 0.001 And syokei <= chkc + 0.001 Then '角度一致のとき
                            ' Row 0 is ordered by x, so (col 0, col 2) is the segment's left end
                            ' whatever order RenkabeDATAChk stores the ends in.
                            If Val(SharedState.RenkabeDATAChk(1)) < Val(SharedState.RenkabeDATAChk(3)) Then
                                penc(0, 0) = Val(SharedState.RenkabeDATAChk(1))
                                penc(0, 1) = Val(SharedState.RenkabeDATAChk(3))
                                penc(0, 2) = Val(SharedState.RenkabeDATAChk(2))
                                penc(0, 3) = Val(SharedState.RenkabeDATAChk(4))
                            Else
                                penc(0, 0) = Val(SharedState.RenkabeDATAChk(3))
                                penc(0, 1) = Val(SharedState.RenkabeDATAChk(1))
                                penc(0, 2) = Val(SharedState.RenkabeDATAChk(4))
                                penc(0, 3) = Val(SharedState.RenkabeDATAChk(2))
                            End If
                            ' Row 1 is ordered the same way, which makes (col 1, col 3) the CAD
                            ' line's right end.
                            If SharedState.CadData(i, 1) < SharedState.CadData(i, 3) Then
                                penc(1, 0) = SharedState.CadData(i, 1)
                                penc(1, 1) = SharedState.CadData(i, 3)
                                penc(1, 2) = SharedState.CadData(i, 2)
                                penc(1, 3) = SharedState.CadData(i, 4)
                            Else
                                penc(1, 0) = SharedState.CadData(i, 3)
                                penc(1, 1) = SharedState.CadData(i, 1)
                                penc(1, 2) = SharedState.CadData(i, 4)
                                penc(1, 3) = SharedState.CadData(i, 2)
                            End If
                            ' A hit needs the segment's left end to sit on the line's right end in
                            ' both x and y, that is, the line continues the segment toward smaller
                            ' x.
                            If penc(0, 0) >= penc(1, 1) - SharedState.SakuzuGosa And penc(0, 0) <= penc(1, 1) + SharedState.SakuzuGosa And _
                               penc(0, 2) >= penc(1, 3) - SharedState.SakuzuGosa And penc(0, 2) <= penc(1, 3) + SharedState.SakuzuGosa Then GoTo X7844
                        End If
                    End If
                ElseIf SharedState.CadData(i, 12) <> 2 Then
                    ' Codes differ and the line is not coded 2. For segment code 1, the line may
                    ' rise at most 1.01 in y per unit of x, about 45 degrees; (0,0)-(100,101) has
                    ' a ratio of 1.01 and still qualifies.
                    If SharedState.RenkabeDATAChk(6) = 1 And (Math.Abs(SharedState.CadData(i, 2) - SharedState.CadData(i, 4)) / Math.Abs(SharedState.CadData(i, 1) - SharedState.CadData(i, 3))) <= 1.01 Then
                        ' The same x ordering as in the slope branches, so the test below again
                        ' pairs the segment's left end with the line's right end.
                        If Val(SharedState.RenkabeDATAChk(1)) < Val(SharedState.RenkabeDATAChk(3)) Then
                            penc(0, 0) = Val(SharedState.RenkabeDATAChk(1))
                            penc(0, 1) = Val(SharedState.RenkabeDATAChk(3))
                            penc(0, 2) = Val(SharedState.RenkabeDATAChk(2))
                            penc(0, 3) = Val(SharedState.RenkabeDATAChk(4))
                        Else
                            penc(0, 0) = Val(SharedState.RenkabeDATAChk(3))
                            penc(0, 1) = Val(SharedState.RenkabeDATAChk(1))
                            penc(0, 2) = Val(SharedState.RenkabeDATAChk(4))
                            penc(0, 3) = Val(SharedState.RenkabeDATAChk(2))
                        End If
                        If SharedState.CadData(i, 1) < SharedState.CadData(i, 3) Then
                            penc(1, 0) = SharedState.CadData(i, 1)
                            penc(1, 1) = SharedState.CadData(i, 3)
                            penc(1, 2) = SharedState.CadData(i, 2)
                            penc(1, 3) = SharedState.CadData(i, 4)
                        Else
                            penc(1, 0) = SharedState.CadData(i, 3)
                            penc(1, 1) = SharedState.CadData(i, 1)
                            penc(1, 2) = SharedState.CadData(i, 4)
                            penc(1, 3) = SharedState.CadData(i, 2)
                        End If
                        ' Both coordinates of that end must agree within SakuzuGosa to move on to
                        ' the second scan.
                        If penc(0, 0) >= penc(1, 1) - SharedState.SakuzuGosa And penc(0, 0) <= penc(1, 1) + SharedState.SakuzuGosa And _
                           penc(0, 2) >= penc(1, 3) - SharedState.SakuzuGosa And penc(0, 2) <= penc(1, 3) + SharedState.SakuzuGosa Then
                            GoTo X7844
                        End If

                    ElseIf SharedState.RenkabeDATAChk(6) = 2 And (Math.Abs(SharedState.CadData(i, 2) - SharedState.CadData(i, 4)) / Math.Abs(SharedState.CadData(i, 1) - SharedState.CadData(i, 3))) >= 0.99 Then
                        ' Segment code 2 accepts lines with a ratio of at least 0.99, so the
                        ' (0,0)-(100,101) line passes this test too. Here the ends are ordered by
                        ' y instead of x, so col 2 holds the lower y and col 0 its x.
                        If Val(SharedState.RenkabeDATAChk(2)) < Val(SharedState.RenkabeDATAChk(4)) Then
                            penc(0, 0) = Val(SharedState.RenkabeDATAChk(1))
                            penc(0, 1) = Val(SharedState.RenkabeDATAChk(3))
                            penc(0, 2) = Val(SharedState.RenkabeDATAChk(2))
                            penc(0, 3) = Val(SharedState.RenkabeDATAChk(4))
                        Else
                            penc(0, 0) = Val(SharedState.RenkabeDATAChk(3))
                            penc(0, 1) = Val(SharedState.RenkabeDATAChk(1))
                            penc(0, 2) = Val(SharedState.RenkabeDATAChk(4))
                            penc(0, 3) = Val(SharedState.RenkabeDATAChk(2))
                        End If

                        ' The line is ordered by y as well, which makes (col 1, col 3) its upper
                        ' end.
                        If SharedState.CadData(i, 2) < SharedState.CadData(i, 4) Then
                            penc(1, 0) = SharedState.CadData(i, 1)
                            penc(1, 1) = SharedState.CadData(i, 3)
                            penc(1, 2) = SharedState.CadData(i, 2)
                            penc(1, 3) = SharedState.CadData(i, 4)
                        Else
                            penc(1, 0) = SharedState.CadData(i, 3)
                            penc(1, 1) = SharedState.CadData(i, 1)
                            penc(1, 2) = SharedState.CadData(i, 4)
                            penc(1, 3) = SharedState.CadData(i, 2)
                        End If
                        ' Hit when the segment's lower end meets the line's upper end.
                        If penc(0, 0) >= penc(1, 1) - SharedState.SakuzuGosa And penc(0, 0) <= penc(1, 1) + SharedState.SakuzuGosa And _
                           penc(0, 2) >= penc(1, 3) - SharedState.SakuzuGosa And penc(0, 2) <= penc(1, 3) + SharedState.SakuzuGosa Then
                            GoTo X7844
                        End If

                    ElseIf SharedState.RenkabeDATAChk(6) = 3 Then
                        ' Segment code 3 against a line with another code: the two directions need
                        ' only be within 0.79 radians, about 45 degrees, of each other rather than
                        ' equal.
                        syokei = 0
                        chkc = 0
                        If Val(SharedState.RenkabeDATAChk(1)) < Val(SharedState.RenkabeDATAChk(3)) Then
                            syokei = (Val(SharedState.RenkabeDATAChk(4)) - Val(SharedState.RenkabeDATAChk(2))) / (Val(SharedState.RenkabeDATAChk(3)) - Val(SharedState.RenkabeDATAChk(1)))
                        ElseIf Val(SharedState.RenkabeDATAChk(1)) > Val(SharedState.RenkabeDATAChk(3)) Then
                            syokei = (Val(SharedState.RenkabeDATAChk(2)) - Val(SharedState.RenkabeDATAChk(4))) / (Val(SharedState.RenkabeDATAChk(1)) - Val(SharedState.RenkabeDATAChk(3)))
                        End If
                        If SharedState.CadData(i, 1) < SharedState.CadData(i, 3) Then
                            chkc = (SharedState.CadData(i, 4) - SharedState.CadData(i, 2)) / (SharedState.CadData(i, 3) - SharedState.CadData(i, 1))
                        ElseIf SharedState.CadData(i, 1) > SharedState.CadData(i, 3) Then
                            chkc = (SharedState.CadData(i, 2) - SharedState.CadData(i, 4)) / (SharedState.CadData(i, 1) - SharedState.CadData(i, 3))
                        End If
                        ' Math.Atan turns each slope into an angle between -pi/2 and pi/2. For
                        ' example, slopes 1 and 0 give 0.785 and 0, a difference just inside 0.79.
                        If Math.Atan(chkc) - Math.Atan(syokei) < 0.79 And Math.Atan(chkc) - Math.Atan(syokei) > -0.79 Then
                            If Val(SharedState.RenkabeDATAChk(1)) < Val(SharedState.RenkabeDATAChk(3)) Then
                                penc(0, 0) = Val(SharedState.RenkabeDATAChk(1))
                                penc(0, 1) = Val(SharedState.RenkabeDATAChk(3))
                                penc(0, 2) = Val(SharedState.RenkabeDATAChk(2))
                                penc(0, 3) = Val(SharedState.RenkabeDATAChk(4))
                            Else
                                penc(0, 0) = Val(SharedState.RenkabeDATAChk(3))
                                penc(0, 1) = Val(SharedState.RenkabeDATAChk(1))
                                penc(0, 2) = Val(SharedState.RenkabeDATAChk(4))
                                penc(0, 3) = Val(SharedState.RenkabeDATAChk(2))
                            End If
                            If SharedState.CadData(i, 1) < SharedState.CadData(i, 3) Then
                                penc(1, 0) = SharedState.CadData(i, 1)
                                penc(1, 1) = SharedState.CadData(i, 3)
                                penc(1, 2) = SharedState.CadData(i, 2)
                                penc(1, 3) = SharedState.CadData(i, 4)
                            Else
                                penc(1, 0) = SharedState.CadData(i, 3)
                                penc(1, 1) = SharedState.CadData(i, 1)
                                penc(1, 2) = SharedState.CadData(i, 4)
                                penc(1, 3) = SharedState.CadData(i, 2)
                            End If
                            If penc(0, 0) >= penc(1, 1) - SharedState.SakuzuGosa And penc(0, 0) <= penc(1, 1) + SharedState.SakuzuGosa And _
                               penc(0, 2) >= penc(1, 3) - SharedState.SakuzuGosa And penc(0, 2) <= penc(1, 3) + SharedState.SakuzuGosa Then
                                GoTo X7844
                            End If
                        End If
                    ElseIf SharedState.RenkabeDATAChk(6) = 4 Then
                        ' Segment code 4 is handled like code 3, but only against lines coded 3 or
                        ' 4.
                        syokei = 0
                        chkc = 0
                        If Val(SharedState.RenkabeDATAChk(1)) < Val(SharedState.RenkabeDATAChk(3)) Then
                            syokei = (Val(SharedState.RenkabeDATAChk(4)) - Val(SharedState.RenkabeDATAChk(2))) / (Val(SharedState.RenkabeDATAChk(3)) - Val(SharedState.RenkabeDATAChk(1)))
                        ElseIf Val(SharedState.RenkabeDATAChk(1)) > Val(SharedState.RenkabeDATAChk(3)) Then
                            syokei = (Val(SharedState.RenkabeDATAChk(2)) - Val(SharedState.RenkabeDATAChk(4))) / (Val(SharedState.RenkabeDATAChk(1)) - Val(SharedState.RenkabeDATAChk(3)))
                        End If
                        ' A line coded 1 falls through untested, because this branch compares only
                        ' sloped codes; the line's slope is computed only inside this test.
                        If SharedState.CadData(i, 12) = 3 Or SharedState.CadData(i, 12) = 4 Then
                            If SharedState.CadData(i, 1) < SharedState.CadData(i, 3) Then
                                chkc = (SharedState.CadData(i, 4) - SharedState.CadData(i, 2)) / (SharedState.CadData(i, 3) - SharedState.CadData(i, 1))
                            ElseIf SharedState.CadData(i, 1) > SharedState.CadData(i, 3) Then
                                chkc = (SharedState.CadData(i, 2) - SharedState.CadData(i, 4)) / (SharedState.CadData(i, 1) - SharedState.CadData(i, 3))
                            End If
                            ' Same 0.79 radian window as for code 3 with the operands swapped; the
                            ' window is symmetric, so the result is the same.
                            If Math.Atan(syokei) - Math.Atan(chkc) < 0.79 And Math.Atan(syokei) - Math.Atan(chkc) > -0.79 Then
                                If Val(SharedState.RenkabeDATAChk(1)) < Val(SharedState.RenkabeDATAChk(3)) Then
                                    penc(0, 0) = Val(SharedState.RenkabeDATAChk(1))
                                    penc(0, 1) = Val(SharedState.RenkabeDATAChk(3))
                                    penc(0, 2) = Val(SharedState.RenkabeDATAChk(2))
                                    penc(0, 3) = Val(SharedState.RenkabeDATAChk(4))
                                Else
                                    penc(0, 0) = Val(SharedState.RenkabeDATAChk(3))
                                    penc(0, 1) = Val(SharedState.RenkabeDATAChk(1))
                                    penc(0, 2) = Val(SharedState.RenkabeDATAChk(4))
                                    penc(0, 3) = Val(SharedState.RenkabeDATAChk(2))
                                End If
                                If SharedState.CadData(i, 1) < SharedState.CadData(i, 3) Then
                                    penc(1, 0) = SharedState.CadData(i, 1)
                                    penc(1, 1) = SharedState.CadData(i, 3)
                                    penc(1, 2) = SharedState.CadData(i, 2)
                                    penc(1, 3) = SharedState.CadData(i, 4)
                                Else
                                    penc(1, 0) = SharedState.CadData(i, 3)
                                    penc(1, 1) = SharedState.CadData(i, 1)
                                    penc(1, 2) = SharedState.CadData(i, 4)
                                    penc(1, 3) = SharedState.CadData(i, 2)
                                End If
                                ' A hit is the segment's left end meeting the line's right end, as
                                ' in the other x-ordered branches of this scan.
                                If penc(0, 0) >= penc(1, 1) - SharedState.SakuzuGosa And penc(0, 0) <= penc(1, 1) + SharedState.SakuzuGosa And _
                                   penc(0, 2) >= penc(1, 3) - SharedState.SakuzuGosa And penc(0, 2) <= penc(1, 3) + SharedState.SakuzuGosa Then
                                    GoTo X7844
                                End If
                            End If
                        End If
                    End If
                Else
                    ' Remaining case: the line is coded 2 and the segment is not. Only segments
                    ' coded 3 or 4 are tested, and no line slope is needed.
                    If SharedState.RenkabeDATAChk(6) = 3 Or SharedState.RenkabeDATAChk(6) = 4 Then
                        syokei = 0
                        chkc = 0
                        If Val(SharedState.RenkabeDATAChk(1)) < Val(SharedState.RenkabeDATAChk(3)) Then
                            syokei = (Val(SharedState.RenkabeDATAChk(4)) - Val(SharedState.RenkabeDATAChk(2))) / (Val(SharedState.RenkabeDATAChk(3)) - Val(SharedState.RenkabeDATAChk(1)))
                        ElseIf Val(SharedState.RenkabeDATAChk(1)) > Val(SharedState.RenkabeDATAChk(3)) Then
                            syokei = (Val(SharedState.RenkabeDATAChk(2)) - Val(SharedState.RenkabeDATAChk(4))) / (Val(SharedState.RenkabeDATAChk(1)) - Val(SharedState.RenkabeDATAChk(3)))
                        End If
                        ' Only steep segments qualify, with an absolute Atan(slope) above 0.78.
                        ' For example, (0,0)-(1000,1000) gives 0.785 and passes, while
                        ' (0,0)-(1000,500) gives 0.46 and does not.
                        If Math.Atan(syokei) > 0.78 Or Math.Atan(syokei) < -0.78 Then
                            If Val(SharedState.RenkabeDATAChk(1)) < Val(SharedState.RenkabeDATAChk(3)) Then
                                penc(0, 0) = Val(SharedState.RenkabeDATAChk(1))
                                penc(0, 1) = Val(SharedState.RenkabeDATAChk(3))
                                penc(0, 2) = Val(SharedState.RenkabeDATAChk(2))
                                penc(0, 3) = Val(SharedState.RenkabeDATAChk(4))
                            Else
                                penc(0, 0) = Val(SharedState.RenkabeDATAChk(3))
                                penc(0, 1) = Val(SharedState.RenkabeDATAChk(1))
                                penc(0, 2) = Val(SharedState.RenkabeDATAChk(4))
                                penc(0, 3) = Val(SharedState.RenkabeDATAChk(2))
                            End If
                            ' Only the line's y values are ordered here. Col 2 is always the lower
                            ' y and col 3 the higher, while col 0 keeps the stored start x and col
                            ' 1 the stored end x.
                            If SharedState.CadData(i, 2) < SharedState.CadData(i, 4) Then
                                penc(1, 0) = SharedState.CadData(i, 1)
                                penc(1, 1) = SharedState.CadData(i, 3)
                                penc(1, 2) = SharedState.CadData(i, 2)
                                penc(1, 3) = SharedState.CadData(i, 4)
                            Else
                                penc(1, 0) = SharedState.CadData(i, 1)
                                penc(1, 1) = SharedState.CadData(i, 3)
                                penc(1, 2) = SharedState.CadData(i, 4)
                                penc(1, 3) = SharedState.CadData(i, 2)
                            End If
                            ' The outer test already requires a size above 0.78, so these two
                            ' tests split only on the sign of the slope.
                            If Math.Atan(syokei) > 0.77 Then

                                ' Rising segment: its left end is also its lower end, and it is
                                ' compared with the line's stored end x and higher y.
                                If penc(0, 0) >= penc(1, 1) - SharedState.SakuzuGosa And penc(0, 0) <= penc(1, 1) + SharedState.SakuzuGosa And
                                    penc(0, 2) >= penc(1, 3) - SharedState.SakuzuGosa And penc(0, 2) <= penc(1, 3) + SharedState.SakuzuGosa Then GoTo X7844
                            ElseIf Math.Atan(syokei) < -0.77 Then
                                ' Falling segment: its left end is its higher end, and it is
                                ' compared with the line's stored start x and lower y.
                                If penc(0, 0) >= penc(1, 0) - SharedState.SakuzuGosa And penc(0, 0) <= penc(1, 0) + SharedState.SakuzuGosa And
                                    penc(0, 2) >= penc(1, 2) - SharedState.SakuzuGosa And penc(0, 2) <= penc(1, 2) + SharedState.SakuzuGosa Then GoTo X7844
                            End If

                        End If
                    End If

                End If
            End If
        Next i
        ' Reached when no line touched the start end; the second scan never runs and the result
        ' stays False.
        SharedState.KaikokabeKeisanChk2 = False
        Exit Sub
' Second scan, entered only after a start-end hit. It applies the same filter and branch structure
' to the far end of the segment, and a hit jumps to X7845.
X7844:
        ' Starts again from the first line, and nothing stops it from matching the same line the
        ' first scan found.
        For i = 1 To SharedState.LineCount
            penc(0, 0) = 0
            penc(0, 1) = 0
            penc(0, 2) = 0
            penc(0, 3) = 0
            penc(1, 0) = 0
            penc(1, 1) = 0
            penc(1, 2) = 0
            penc(1, 3) = 0
            ' Same eligibility filter as the first scan, so both scans consider the same set of
            ' lines.
            If SharedState.RenkabeDATAChk(0) = 4 And SharedState.CadData(i, 0) = 4 And Val(SharedState.RenkabeDATAChk(7)) > 0 _
                And SharedState.CadData(i, 20) = 0 And SharedState.RenkabeDATAChk(5) = SharedState.CadData(i, 8) Then
                ' Recomputed per line; short lines flagged 5 in column 33 are skipped under the
                ' same cutoffs as in the first scan.
                SharedState.SumSyahen = Fix(Math.Sqrt((SharedState.CadData(i, 3) - SharedState.CadData(i, 1)) ^ 2 + (SharedState.CadData(i, 4) - SharedState.CadData(i, 2)) ^ 2))
                If SharedState.Miman900Chk = False Then
                    If SharedState.SumSyahen < 899 And Val(SharedState.CadData(i, 33)) = 5 Then Continue For
                Else
                    If SharedState.SumSyahen < 599 And Val(SharedState.CadData(i, 33)) = 5 Then Continue For
                End If
                ' Equal codes: this mirrors the first scan's branch, with index 3 or 4 taking the
                ' place of index 1 or 2.
                If SharedState.RenkabeDATAChk(6) = SharedState.CadData(i, 12) Then
                    If SharedState.RenkabeDATAChk(6) = 1 And SharedState.RenkabeDATAChk(2) >= SharedState.CadData(i, 2) - SharedState.SakuzuGosa And SharedState.RenkabeDATAChk(2) <= SharedState.CadData(i, 2) + SharedState.SakuzuGosa Then
                        ' Code 1: x2 at index 3 must hit either end of the line, while the y test
                        ' above still reads index 2.
                        If Val(SharedState.RenkabeDATAChk(3)) >= SharedState.CadData(i, 1) - SharedState.SakuzuGosa And Val(SharedState.RenkabeDATAChk(3)) <= SharedState.CadData(i, 1) + SharedState.SakuzuGosa Then GoTo X7845
                        If Val(SharedState.RenkabeDATAChk(3)) >= SharedState.CadData(i, 3) - SharedState.SakuzuGosa And Val(SharedState.RenkabeDATAChk(3)) <= SharedState.CadData(i, 3) + SharedState.SakuzuGosa Then GoTo X7845
                    ElseIf SharedState.RenkabeDATAChk(6) = 2 And SharedState.RenkabeDATAChk(1) >= SharedState.CadData(i, 1) - SharedState.SakuzuGosa And SharedState.RenkabeDATAChk(1) <= SharedState.CadData(i, 1) + SharedState.SakuzuGosa Then
                        ' Code 2: x1 near the line's start x is still required, and y2 at index 4
                        ' may match either y end.
                        If Val(SharedState.RenkabeDATAChk(4)) >= SharedState.CadData(i, 2) - SharedState.SakuzuGosa And Val(SharedState.RenkabeDATAChk(4)) <= SharedState.CadData(i, 2) + SharedState.SakuzuGosa Then GoTo X7845
                        If Val(SharedState.RenkabeDATAChk(4)) >= SharedState.CadData(i, 4) - SharedState.SakuzuGosa And Val(SharedState.RenkabeDATAChk(4)) <= SharedState.CadData(i, 4) + SharedState.SakuzuGosa Then GoTo X7845
                    ElseIf SharedState.RenkabeDATAChk(6) = 3 Or SharedState.RenkabeDATAChk(6) = 4 Then
                        syokei = 0
                        chkc = 0
                        ' Slopes are computed exactly as in the first scan; only the end being
                        ' compared changes.
                        If Val(SharedState.RenkabeDATAChk(1)) < Val(SharedState.RenkabeDATAChk(3)) Then
                            syokei = (Val(SharedState.RenkabeDATAChk(4)) - Val(SharedState.RenkabeDATAChk(2))) / (Val(SharedState.RenkabeDATAChk(3)) - Val(SharedState.RenkabeDATAChk(1)))
                        ElseIf Val(SharedState.RenkabeDATAChk(1)) > Val(SharedState.RenkabeDATAChk(3)) Then
                            syokei = (Val(SharedState.RenkabeDATAChk(2)) - Val(SharedState.RenkabeDATAChk(4))) / (Val(SharedState.RenkabeDATAChk(1)) - Val(SharedState.RenkabeDATAChk(3)))
                        End If
                        If SharedState.CadData(i, 1) < SharedState.CadData(i, 3) Then
                            chkc = (SharedState.CadData(i, 4) - SharedState.CadData(i, 2)) / (SharedState.CadData(i, 3) - SharedState.CadData(i, 1))
                        ElseIf SharedState.CadData(i, 1) > SharedState.CadData(i, 3) Then
                            chkc = (SharedState.CadData(i, 2) - SharedState.CadData(i, 4)) / (SharedState.CadData(i, 1) - SharedState.CadData(i, 3))
                        End If
                        ' The same 0.001 slope agreement is required before any end comparison.
                        If syokei >= chkc - 0.001 And syokei <= chkc + 0.001 Then '角度一致のとき
                            If Val(SharedState.RenkabeDATAChk(1)) < Val(SharedState.RenkabeDATAChk(3)) Then
                                penc(0, 0) = Val(SharedState.RenkabeDATAChk(1))
                                penc(0, 1) = Val(SharedState.RenkabeDATAChk(3))
                                penc(0, 2) = Val(SharedState.RenkabeDATAChk(2))
                                penc(0, 3) = Val(SharedState.RenkabeDATAChk(4))
                            Else
                                penc(0, 0) = Val(SharedState.RenkabeDATAChk(3))
                                penc(0, 1) = Val(SharedState.RenkabeDATAChk(1))
                                penc(0, 2) = Val(SharedState.RenkabeDATAChk(4))
                                penc(0, 3) = Val(SharedState.RenkabeDATAChk(2))
                            End If
                            If SharedState.CadData(i, 1) < SharedState.CadData(i, 3) Then
                                penc(1, 0) = SharedState.CadData(i, 1)
                                penc(1, 1) = SharedState.CadData(i, 3)
                                penc(1, 2) = SharedState.CadData(i, 2)
                                penc(1, 3) = SharedState.CadData(i, 4)
                            Else
                                penc(1, 0) = SharedState.CadData(i, 3)
                                penc(1, 1) = SharedState.CadData(i, 1)
                                penc(1, 2) = SharedState.CadData(i, 4)
                                penc(1, 3) = SharedState.CadData(i, 2)
                            End If
                            ' A hit now needs the segment's right end (col 1, col 3) on the line's
                            ' left end (col 0, col 2), that is, the line continues the segment
                            ' toward larger x.
                            If penc(0, 1) >= penc(1, 0) - SharedState.SakuzuGosa And penc(0, 1) <= penc(1, 0) + SharedState.SakuzuGosa And _
                               penc(0, 3) >= penc(1, 2) - SharedState.SakuzuGosa And penc(0, 3) <= penc(1, 2) + SharedState.SakuzuGosa Then GoTo X7845
                        End If
                    End If
                ElseIf SharedState.CadData(i, 12) <> 2 Then
                    ' Codes differ and the line is not coded 2: same ratio limits as the first
                    ' scan, 1.01 for segment code 1 and 0.99 for code 2.
                    If SharedState.RenkabeDATAChk(6) = 1 And (Math.Abs(SharedState.CadData(i, 2) - SharedState.CadData(i, 4)) / Math.Abs(SharedState.CadData(i, 1) - SharedState.CadData(i, 3))) <= 1.01 Then
                        If Val(SharedState.RenkabeDATAChk(1)) < Val(SharedState.RenkabeDATAChk(3)) Then
                            penc(0, 0) = Val(SharedState.RenkabeDATAChk(1))
                            penc(0, 1) = Val(SharedState.RenkabeDATAChk(3))
                            penc(0, 2) = Val(SharedState.RenkabeDATAChk(2))
                            penc(0, 3) = Val(SharedState.RenkabeDATAChk(4))
                        Else
                            penc(0, 0) = Val(SharedState.RenkabeDATAChk(3))
                            penc(0, 1) = Val(SharedState.RenkabeDATAChk(1))
                            penc(0, 2) = Val(SharedState.RenkabeDATAChk(4))
                            penc(0, 3) = Val(SharedState.RenkabeDATAChk(2))
                        End If
                        If SharedState.CadData(i, 1) < SharedState.CadData(i, 3) Then
                            penc(1, 0) = SharedState.CadData(i, 1)
                            penc(1, 1) = SharedState.CadData(i, 3)
                            penc(1, 2) = SharedState.CadData(i, 2)
                            penc(1, 3) = SharedState.CadData(i, 4)
                        Else
                            penc(1, 0) = SharedState.CadData(i, 3)
                            penc(1, 1) = SharedState.CadData(i, 1)
                            penc(1, 2) = SharedState.CadData(i, 4)
                            penc(1, 3) = SharedState.CadData(i, 2)
                        End If
                        ' The segment's right end against the line's left end, within SakuzuGosa
                        ' on both axes.
                        If penc(0, 1) >= penc(1, 0) - SharedState.SakuzuGosa And penc(0, 1) <= penc(1, 0) + SharedState.SakuzuGosa And _
                           penc(0, 3) >= penc(1, 2) - SharedState.SakuzuGosa And penc(0, 3) <= penc(1, 2) + SharedState.SakuzuGosa Then
                            GoTo X7845
                        End If
                    ElseIf SharedState.RenkabeDATAChk(6) = 2 And (Math.Abs(SharedState.CadData(i, 2) - SharedState.CadData(i, 4)) / Math.Abs(SharedState.CadData(i, 1) - SharedState.CadData(i, 3))) >= 0.99 Then
                        ' Ordered by y again, so this branch pairs the segment's upper end with
                        ' the line's lower end.
                        If Val(SharedState.RenkabeDATAChk(2)) < Val(SharedState.RenkabeDATAChk(4)) Then
                            penc(0, 0) = Val(SharedState.RenkabeDATAChk(1))
                            penc(0, 1) = Val(SharedState.RenkabeDATAChk(3))
                            penc(0, 2) = Val(SharedState.RenkabeDATAChk(2))
                            penc(0, 3) = Val(SharedState.RenkabeDATAChk(4))
                        Else
                            penc(0, 0) = Val(SharedState.RenkabeDATAChk(3))
                            penc(0, 1) = Val(SharedState.RenkabeDATAChk(1))
                            penc(0, 2) = Val(SharedState.RenkabeDATAChk(4))
                            penc(0, 3) = Val(SharedState.RenkabeDATAChk(2))
                        End If
                        If SharedState.CadData(i, 2) < SharedState.CadData(i, 4) Then
                            penc(1, 0) = SharedState.CadData(i, 1)
                            penc(1, 1) = SharedState.CadData(i, 3)
                            penc(1, 2) = SharedState.CadData(i, 2)
                            penc(1, 3) = SharedState.CadData(i, 4)
                        Else
                            penc(1, 0) = SharedState.CadData(i, 3)
                            penc(1, 1) = SharedState.CadData(i, 1)
                            penc(1, 2) = SharedState.CadData(i, 4)
                            penc(1, 3) = SharedState.CadData(i, 2)
                        End If
                        ' Hit when the segment's upper end meets the line's lower end.
                        If penc(0, 1) >= penc(1, 0) - SharedState.SakuzuGosa And penc(0, 1) <= penc(1, 0) + SharedState.SakuzuGosa And _
                           penc(0, 3) >= penc(1, 2) - SharedState.SakuzuGosa And penc(0, 3) <= penc(1, 2) + SharedState.SakuzuGosa Then
                            GoTo X7845
                        End If

                    ElseIf SharedState.RenkabeDATAChk(6) = 3 Then
                        ' Segment code 3 in the second scan, with the same 0.79 radian angle
                        ' window as before.
                        syokei = 0
                        chkc = 0
                        If Val(SharedState.RenkabeDATAChk(1)) < Val(SharedState.RenkabeDATAChk(3)) Then
                            syokei = (Val(SharedState.RenkabeDATAChk(4)) - Val(SharedState.RenkabeDATAChk(2))) / (Val(SharedState.RenkabeDATAChk(3)) - Val(SharedState.RenkabeDATAChk(1)))
                        ElseIf Val(SharedState.RenkabeDATAChk(1)) > Val(SharedState.RenkabeDATAChk(3)) Then
                            syokei = (Val(SharedState.RenkabeDATAChk(2)) - Val(SharedState.RenkabeDATAChk(4))) / (Val(SharedState.RenkabeDATAChk(1)) - Val(SharedState.RenkabeDATAChk(3)))
                        End If
                        If SharedState.CadData(i, 1) < SharedState.CadData(i, 3) Then
                            chkc = (SharedState.CadData(i, 4) - SharedState.CadData(i, 2)) / (SharedState.CadData(i, 3) - SharedState.CadData(i, 1))
                        ElseIf SharedState.CadData(i, 1) > SharedState.CadData(i, 3) Then
                            chkc = (SharedState.CadData(i, 2) - SharedState.CadData(i, 4)) / (SharedState.CadData(i, 1) - SharedState.CadData(i, 3))
                        End If
                        If Math.Atan(chkc) - Math.Atan(syokei) < 0.79 And Math.Atan(chkc) - Math.Atan(syokei) > -0.79 Then
                            If Val(SharedState.RenkabeDATAChk(1)) < Val(SharedState.RenkabeDATAChk(3)) Then
                                penc(0, 0) = Val(SharedState.RenkabeDATAChk(1))
                                penc(0, 1) = Val(SharedState.RenkabeDATAChk(3))
                                penc(0, 2) = Val(SharedState.RenkabeDATAChk(2))
                                penc(0, 3) = Val(SharedState.RenkabeDATAChk(4))
                            Else
                                penc(0, 0) = Val(SharedState.RenkabeDATAChk(3))
                                penc(0, 1) = Val(SharedState.RenkabeDATAChk(1))
                                penc(0, 2) = Val(SharedState.RenkabeDATAChk(4))
                                penc(0, 3) = Val(SharedState.RenkabeDATAChk(2))
                            End If
                            If SharedState.CadData(i, 1) < SharedState.CadData(i, 3) Then
                                penc(1, 0) = SharedState.CadData(i, 1)
                                penc(1, 1) = SharedState.CadData(i, 3)
                                penc(1, 2) = SharedState.CadData(i, 2)
                                penc(1, 3) = SharedState.CadData(i, 4)
                            Else
                                penc(1, 0) = SharedState.CadData(i, 3)
                                penc(1, 1) = SharedState.CadData(i, 1)
                                penc(1, 2) = SharedState.CadData(i, 4)
                                penc(1, 3) = SharedState.CadData(i, 2)
                            End If
                            ' The segment's right end against the line's left end.
                            If penc(0, 1) >= penc(1, 0) - SharedState.SakuzuGosa And penc(0, 1) <= penc(1, 0) + SharedState.SakuzuGosa And _
                               penc(0, 3) >= penc(1, 2) - SharedState.SakuzuGosa And penc(0, 3) <= penc(1, 2) + SharedState.SakuzuGosa Then
                                GoTo X7845
                            End If
                        End If
                    ElseIf SharedState.RenkabeDATAChk(6) = 4 Then
                        ' Segment code 4: again only lines coded 3 or 4 are tested.
                        syokei = 0
                        chkc = 0
                        If Val(SharedState.RenkabeDATAChk(1)) < Val(SharedState.RenkabeDATAChk(3)) Then
                            syokei = (Val(SharedState.RenkabeDATAChk(4)) - Val(SharedState.RenkabeDATAChk(2))) / (Val(SharedState.RenkabeDATAChk(3)) - Val(SharedState.RenkabeDATAChk(1)))
                        ElseIf Val(SharedState.RenkabeDATAChk(1)) > Val(SharedState.RenkabeDATAChk(3)) Then
                            syokei = (Val(SharedState.RenkabeDATAChk(2)) - Val(SharedState.RenkabeDATAChk(4))) / (Val(SharedState.RenkabeDATAChk(1)) - Val(SharedState.RenkabeDATAChk(3)))
                        End If
                        If SharedState.CadData(i, 12) = 3 Or SharedState.CadData(i, 12) = 4 Then
                            If SharedState.CadData(i, 1) < SharedState.CadData(i, 3) Then
                                chkc = (SharedState.CadData(i, 4) - SharedState.CadData(i, 2)) / (SharedState.CadData(i, 3) - SharedState.CadData(i, 1))
                            ElseIf SharedState.CadData(i, 1) > SharedState.CadData(i, 3) Then
                                chkc = (SharedState.CadData(i, 2) - SharedState.CadData(i, 4)) / (SharedState.CadData(i, 1) - SharedState.CadData(i, 3))
                            End If
                            If Math.Atan(syokei) - Math.Atan(chkc) < 0.79 And Math.Atan(syokei) - Math.Atan(chkc) > -0.79 Then
                                If Val(SharedState.RenkabeDATAChk(1)) < Val(SharedState.RenkabeDATAChk(3)) Then
                                    penc(0, 0) = Val(SharedState.RenkabeDATAChk(1))
                                    penc(0, 1) = Val(SharedState.RenkabeDATAChk(3))
                                    penc(0, 2) = Val(SharedState.RenkabeDATAChk(2))
                                    penc(0, 3) = Val(SharedState.RenkabeDATAChk(4))
                                Else
                                    penc(0, 0) = Val(SharedState.RenkabeDATAChk(3))
                                    penc(0, 1) = Val(SharedState.RenkabeDATAChk(1))
                                    penc(0, 2) = Val(SharedState.RenkabeDATAChk(4))
                                    penc(0, 3) = Val(SharedState.RenkabeDATAChk(2))
                                End If
                                If SharedState.CadData(i, 1) < SharedState.CadData(i, 3) Then
                                    penc(1, 0) = SharedState.CadData(i, 1)
                                    penc(1, 1) = SharedState.CadData(i, 3)
                                    penc(1, 2) = SharedState.CadData(i, 2)
                                    penc(1, 3) = SharedState.CadData(i, 4)
                                Else
                                    penc(1, 0) = SharedState.CadData(i, 3)
                                    penc(1, 1) = SharedState.CadData(i, 1)
                                    penc(1, 2) = SharedState.CadData(i, 4)
                                    penc(1, 3) = SharedState.CadData(i, 2)
                                End If
                                ' Right end against left end, as in the other x-ordered branches
                                ' of this scan.
                                If penc(0, 1) >= penc(1, 0) - SharedState.SakuzuGosa And penc(0, 1) <= penc(1, 0) + SharedState.SakuzuGosa And _
                                   penc(0, 3) >= penc(1, 2) - SharedState.SakuzuGosa And penc(0, 3) <= penc(1, 2) + SharedState.SakuzuGosa Then
                                    GoTo X7845
                                End If
                            End If
                        End If
                    End If
                Else
                    ' Line coded 2 with a sloped segment: only steep segments are tested, as in
                    ' the first scan.
                    If SharedState.RenkabeDATAChk(6) = 3 Or SharedState.RenkabeDATAChk(6) = 4 Then
                        syokei = 0
                        chkc = 0
                        If Val(SharedState.RenkabeDATAChk(1)) < Val(SharedState.RenkabeDATAChk(3)) Then
                            syokei = (Val(SharedState.RenkabeDATAChk(4)) - Val(SharedState.RenkabeDATAChk(2))) / (Val(SharedState.RenkabeDATAChk(3)) - Val(SharedState.RenkabeDATAChk(1)))
                        ElseIf Val(SharedState.RenkabeDATAChk(1)) > Val(SharedState.RenkabeDATAChk(3)) Then
                            syokei = (Val(SharedState.RenkabeDATAChk(2)) - Val(SharedState.RenkabeDATAChk(4))) / (Val(SharedState.RenkabeDATAChk(1)) - Val(SharedState.RenkabeDATAChk(3)))
                        End If
                        If Math.Atan(syokei) > 0.78 Or Math.Atan(syokei) < -0.78 Then
                            If Val(SharedState.RenkabeDATAChk(1)) < Val(SharedState.RenkabeDATAChk(3)) Then
                                penc(0, 0) = Val(SharedState.RenkabeDATAChk(1))
                                penc(0, 1) = Val(SharedState.RenkabeDATAChk(3))
                                penc(0, 2) = Val(SharedState.RenkabeDATAChk(2))
                                penc(0, 3) = Val(SharedState.RenkabeDATAChk(4))
                            Else
                                penc(0, 0) = Val(SharedState.RenkabeDATAChk(3))
                                penc(0, 1) = Val(SharedState.RenkabeDATAChk(1))
                                penc(0, 2) = Val(SharedState.RenkabeDATAChk(4))
                                penc(0, 3) = Val(SharedState.RenkabeDATAChk(2))
                            End If
                            ' The line's ends are ordered by y only; its x columns stay in stored
                            ' order, as in the first scan.
                            If SharedState.CadData(i, 2) < SharedState.CadData(i, 4) Then
                                penc(1, 0) = SharedState.CadData(i, 1)
                                penc(1, 1) = SharedState.CadData(i, 3)
                                penc(1, 2) = SharedState.CadData(i, 2)
                                penc(1, 3) = SharedState.CadData(i, 4)
                            Else
                                penc(1, 0) = SharedState.CadData(i, 1)
                                penc(1, 1) = SharedState.CadData(i, 3)
                                penc(1, 2) = SharedState.CadData(i, 4)
                                penc(1, 3) = SharedState.CadData(i, 2)
                            End If
                            ' The sign of the slope decides which end of the line the segment's
                            ' right end is compared with.
                            If Math.Atan(syokei) > 0.77 Then
                                ' Rising segment: its right end is its upper end, compared with
                                ' the line's stored start x and lower y.
                                If penc(0, 1) >= penc(1, 0) - SharedState.SakuzuGosa And penc(0, 1) <= penc(1, 0) + SharedState.SakuzuGosa And
                                    penc(0, 3) >= penc(1, 2) - SharedState.SakuzuGosa And penc(0, 3) <= penc(1, 2) + SharedState.SakuzuGosa Then GoTo X7845
                            ElseIf Math.Atan(syokei) < -0.77 Then
                                ' Falling segment: its right end is its lower end, compared with
                                ' the line's stored end x and higher y.
                                If penc(0, 1) >= penc(1, 1) - SharedState.SakuzuGosa And penc(0, 1) <= penc(1, 1) + SharedState.SakuzuGosa And
                                    penc(0, 3) >= penc(1, 3) - SharedState.SakuzuGosa And penc(0, 3) <= penc(1, 3) + SharedState.SakuzuGosa Then GoTo X7845
                            End If
                        End If
                    End If

                End If
            End If
        Next i
        ' The start end matched but no line touched the far end, so the result is False.
        SharedState.KaikokabeKeisanChk2 = False
        Exit Sub
' Reached only from a far-end hit in the second scan, which itself runs only after a start-end
' hit.
X7845:
        ' True therefore means a qualifying line was found at each end of the checked segment.
        SharedState.KaikokabeKeisanChk2 = True
    End Sub


End Class
End Namespace
