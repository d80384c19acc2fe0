Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits Form

    ''' <summary>
    ''' Collects the joint positions lying on diagonal grid line NTori, fills KenkokuSetugo1 (floor
    ''' 1) and KenkokuSetugo2 (floor 2) with one row per position, then recalculates and redraws.
    ''' Row j + 1 in both tables refers to the same position, the j-th key in ListBox2, so the two
    ''' tables stay aligned by index.
    ''' </summary>
    Private Sub BuildJointTables()
        ' Every row and column is zeroed first, so nothing from a previously chosen diagonal
        ' carries over, and any field a branch below does not write reads as 0.
        For i As Integer = 0 To 53
            ' Columns 0 to 35 are cleared, but the fills below write only columns 0 to 5, 15, 16,
            ' 18, 20 and 28 to 31. Every other column leaves this method as 0.
            For j As Integer = 0 To 35
                ' Rows 0 to 53 are cleared, and at most rows 1 to 50 are refilled, so row 0 and
                ' rows 51 to 53 end every run as zero.
                KenkokuSetugo1(i, j) = 0
                ' Both tables are cleared in the same pass because a key found on only one floor
                ' still owns the same row number in the other floor's table. There that row must
                ' read as empty.
                KenkokuSetugo2(i, j) = 0
            Next j
        Next i

        ' Both flags are reset to False here and this method does not set them again. A True value
        ' after a run can come only from other code.
        KenkokuTakaChk1 = False
        KenkokuTakaChk2 = False


        ' These hold the smallest and largest key coordinate seen on each floor. Index 0 is the
        ' minimum and index 1 the maximum.
        For i As Integer = 0 To 1
            ' If no matching point lies on floor 1, XWidth1 stays at 0 to 0, the same values a
            ' single joint at coordinate 0 would give.
            XWidth1(i) = 0
            YWidth1(i) = 0
            ' XWidth2 and YWidth2 are cleared on every run. A kind 3 diagonal writes only the X
            ' ranges and kind 4 only the Y ranges, so the unused pair reads 0 to 0 afterwards.
            XWidth2(i) = 0
            YWidth2(i) = 0
        Next i

        ' ListBox2 holds the encoded joint keys for this run. Its item index later becomes the
        ' table row (index + 1), so it must be emptied before collecting.
        ListBox2.Items.Clear()

        ' Util1 is Single, so the slope keeps only about seven significant digits. For a slope of
        ' 1/3 the stored value is off by about 1e-8, which moves a prediction 10000 units from
        ' point 1 by about 0.0001.
        Dim Util1 As Single
        ' LLength and MMeasure act here only as "first line seen" flags for floor 1 and floor 2.
        ' While a flag is 0, the next match seeds both ends of that floor's range instead of
        ' comparing against the zeroed values.
        LLength = 0
        ' Both flags must start at 0 for this run. With a leftover 1, the first floor-1 x of 910
        ' would be compared against the zeroed minimum, and XWidth1(0) would stay 0 instead of
        ' becoming 910.
        MMeasure = 0

        ' Kind 3 treats the diagonal as y in terms of x, and keys are x coordinates. Kind 4 treats
        ' it as x in terms of y, and keys are y coordinates. For any other kind nothing is
        ' collected, both tables stay zero, and the recalculation and redraw below still run.
        If NanameSinData(NTori, 0) = 3 Then
            ' Slope dy/dx between the two points of the diagonal. For example, (0,0) to
            ' (3640,1820) gives 0.5, so a point at x = 910 lies on the line if its y is within
            ' SakuzuGosa of 455.
            Util1 = (NanameSinData(NTori, 4) - NanameSinData(NTori, 2)) / (NanameSinData(NTori, 3) - NanameSinData(NTori, 1))
            ' Phase 1 walks every drawn line and records each distinct x at which a wall or column
            ' point sits on the diagonal.
            For i As Integer = 1 To LineCount
                ' This tests the start point. Types 4, 41 and 6 take part. The x range test
                ' assumes point 1 of the diagonal has the smaller x; with the points reversed the
                ' range is empty and nothing matches.
                If ((CadData(i, 0) = 4 Or CadData(i, 0) = 41 Or CadData(i, 0) = 6) And CadData(i, 1) >= NanameSinData(NTori, 1) - SakuzuGosa And CadData(i, 1) <= NanameSinData(NTori, 3) + SakuzuGosa) AndAlso (CadData(i, 2) >= (CadData(i, 1) - NanameSinData(NTori, 1)) * Util1 + NanameSinData(NTori, 2) - SakuzuGosa And CadData(i, 2) <= (CadData(i, 1) - NanameSinData(NTori, 1)) * Util1 + NanameSinData(NTori, 2) + SakuzuGosa) Then
                    ' JJJ is declared inside the If, so it starts at 0 for every candidate point.
                    ' It turns 1 only when some existing key lies within tolerance.
                    Dim JJJ As Integer = 0
                    ' With an empty list the loop body does not run and JJJ stays 0, so the first
                    ' qualifying point becomes item 0 and therefore row 1. Each later candidate
                    ' costs one pass over all keys collected so far.
                    For j As Integer = 0 To ListBox2.Items.Count - 1
                        ' Keys are decoded as (value - 500000) / 10. A point within SakuzuGosa of
                        ' an existing key is treated as the same joint and adds nothing, so the
                        ' first coordinate seen becomes the key. For example, with a tolerance of
                        ' 5, points at 1820 and 1823 share one key.
                        If (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 >= CadData(i, 1) - SakuzuGosa And (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 <= CadData(i, 1) + SakuzuGosa Then
                            ' The scan does not stop at the first match. Later matches only set
                            ' the same flag again, so the outcome depends only on whether any key
                            ' is close enough.
                            JJJ = 1
                        End If
                    Next j
                    ' Encoding is x * 10 + 500000. For example, x = 1820.5 is stored as 518205 and
                    ' decodes back to 1820.5. One decimal place survives, and any x down to -50000
                    ' stays non-negative.
                    If JJJ = 0 Then
                        ' Keys are added in the order points are met: by line index, and within
                        ' one line the start before the end. The list is never sorted, so row 1 is
                        ' the first joint discovered, not the one with the smallest coordinate.
                        ' For example, with a tolerance of 5 and points met in the order 1820,
                        ' 1824 and 1828, the keys are 1820 and 1828. The point 1824 is within 5 of
                        ' 1820, but 1828 is 8 away, and points are compared only with existing
                        ' keys, never chained.
                        ListBox2.Items.Add(CadData(i, 1) * 10 + 500000)
                    End If
                    ' Only floors 1 and 2 widen a range. A line on any other floor still adds a
                    ' key but leaves the ranges alone.
                    If CadData(i, 8) = 1 Then
                        ' The range is updated for every qualifying point, whether or not it added
                        ' a new key. A point folded into an existing key still widens the floor's
                        ' range with its own coordinate.
                        If LLength = 0 Then
                            XWidth1(0) = CadData(i, 1)
                            XWidth1(1) = CadData(i, 1)
                            LLength = 1
                        Else
                            ' For example, floor-1 points met in the order 910, 0 and 2730 leave
                            ' XWidth1 at 0 to 2730. The first seeds both ends, the second lowers
                            ' the minimum and the third raises the maximum.
                            If XWidth1(0) > CadData(i, 1) Then XWidth1(0) = CadData(i, 1)
                            If XWidth1(1) < CadData(i, 1) Then XWidth1(1) = CadData(i, 1)
                        End If
                    ElseIf CadData(i, 8) = 2 Then
                        ' Floor 2 has its own seeding flag, so its range is seeded by its own
                        ' first match even when floor 1 matched earlier.
                        If MMeasure = 0 Then
                            XWidth2(0) = CadData(i, 1)
                            XWidth2(1) = CadData(i, 1)
                            MMeasure = 1
                        Else
                            If XWidth2(0) > CadData(i, 1) Then XWidth2(0) = CadData(i, 1)
                            If XWidth2(1) < CadData(i, 1) Then XWidth2(1) = CadData(i, 1)
                        End If
                    End If
                End If
                ' This tests the end point. Only types 4 and 41 are checked here, so a type 6 line
                ' takes part through its first point only.
                If ((CadData(i, 0) = 4 Or CadData(i, 0) = 41) And CadData(i, 3) >= NanameSinData(NTori, 1) - SakuzuGosa And CadData(i, 3) <= NanameSinData(NTori, 3) + SakuzuGosa) AndAlso (CadData(i, 4) >= (CadData(i, 3) - NanameSinData(NTori, 1)) * Util1 + NanameSinData(NTori, 2) - SakuzuGosa And CadData(i, 4) <= (CadData(i, 3) - NanameSinData(NTori, 1)) * Util1 + NanameSinData(NTori, 2) + SakuzuGosa) Then
                    Dim JJJ As Integer = 0
                    For j As Integer = 0 To ListBox2.Items.Count - 1
                        ' Stored keys are decoded again from their text here, so the key just
                        ' added for this line's start point is already visible. For example, with
                        ' a tolerance of 5, a line with start x 1820 and end x 1823 on the
                        ' diagonal yields only the key 1820.
                        If (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 >= CadData(i, 3) - SakuzuGosa And (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 <= CadData(i, 3) + SakuzuGosa Then
                            JJJ = 1
                        End If
                    Next j
                    If JJJ = 0 Then
                        ListBox2.Items.Add(CadData(i, 3) * 10 + 500000)
                    End If
                    ' Both ends of one line use that line's floor column, so they widen the same
                    ' floor's range.
                    If CadData(i, 8) = 1 Then
                        If LLength = 0 Then
                            XWidth1(0) = CadData(i, 3)
                            XWidth1(1) = CadData(i, 3)
                            LLength = 1
                        Else
                            If XWidth1(0) > CadData(i, 3) Then XWidth1(0) = CadData(i, 3)
                            If XWidth1(1) < CadData(i, 3) Then XWidth1(1) = CadData(i, 3)
                        End If
                    ElseIf CadData(i, 8) = 2 Then
                        If MMeasure = 0 Then
                            XWidth2(0) = CadData(i, 3)
                            XWidth2(1) = CadData(i, 3)
                            MMeasure = 1
                        Else
                            If XWidth2(0) > CadData(i, 3) Then XWidth2(0) = CadData(i, 3)
                            If XWidth2(1) < CadData(i, 3) Then XWidth2(1) = CadData(i, 3)
                        End If
                    End If
                End If
            Next i
        ElseIf NanameSinData(NTori, 0) = 4 Then
            ' The reciprocal slope dx/dy is used because kind 4 is parametrised by y. This avoids
            ' the vertical case that would break dy/dx. The y range test assumes point 1 has the
            ' smaller y.
            Util1 = (NanameSinData(NTori, 3) - NanameSinData(NTori, 1)) / (NanameSinData(NTori, 4) - NanameSinData(NTori, 2))
            ' Phase 1 for kind 4 has the same structure as kind 3. Discovery order, duplicate
            ' folding and range seeding follow the same rules, with y in place of x.
            For i As Integer = 1 To LineCount
                ' This mirrors the kind 3 start-point test with the roles of x and y swapped. Keys
                ' here are y coordinates, and YWidth1 and YWidth2 take the ranges.
                If ((CadData(i, 0) = 4 Or CadData(i, 0) = 41 Or CadData(i, 0) = 6) And CadData(i, 2) >= NanameSinData(NTori, 2) - SakuzuGosa And CadData(i, 2) <= NanameSinData(NTori, 4) + SakuzuGosa) AndAlso (CadData(i, 1) >= (CadData(i, 2) - NanameSinData(NTori, 2)) * Util1 + NanameSinData(NTori, 1) - SakuzuGosa And CadData(i, 1) <= (CadData(i, 2) - NanameSinData(NTori, 2)) * Util1 + NanameSinData(NTori, 1) + SakuzuGosa) Then
                    Dim JJJ As Integer = 0
                    ' Duplicates are judged on y alone, since along a diagonal described as x in
                    ' terms of y each y fixes one x.
                    For j As Integer = 0 To ListBox2.Items.Count - 1
                        If (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 >= CadData(i, 2) - SakuzuGosa And (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 <= CadData(i, 2) + SakuzuGosa Then
                            JJJ = 1
                        End If
                    Next j
                    If JJJ = 0 Then
                        ' The y is encoded the same way as x in kind 3, so a y of 910 is stored as
                        ' 509100.
                        ListBox2.Items.Add(CadData(i, 2) * 10 + 500000)
                    End If
                    If CadData(i, 8) = 1 Then
                        ' Kind 4 reuses the LLength and MMeasure flags. Only one kind runs per
                        ' call, so here YWidth1 and YWidth2 are filled while the X ranges stay 0
                        ' to 0.
                        If LLength = 0 Then
                            YWidth1(0) = CadData(i, 2)
                            YWidth1(1) = CadData(i, 2)
                            LLength = 1
                        Else
                            If YWidth1(0) > CadData(i, 2) Then YWidth1(0) = CadData(i, 2)
                            If YWidth1(1) < CadData(i, 2) Then YWidth1(1) = CadData(i, 2)
                        End If
                    ElseIf CadData(i, 8) = 2 Then
                        If MMeasure = 0 Then
                            YWidth2(0) = CadData(i, 2)
                            YWidth2(1) = CadData(i, 2)
                            MMeasure = 1
                        Else
                            If YWidth2(0) > CadData(i, 2) Then YWidth2(0) = CadData(i, 2)
                            If YWidth2(1) < CadData(i, 2) Then YWidth2(1) = CadData(i, 2)
                        End If
                    End If
                End If
                ' This mirrors the kind 3 end-point test with the roles of x and y swapped. Only
                ' types 4 and 41 are checked.
                If ((CadData(i, 0) = 4 Or CadData(i, 0) = 41) And CadData(i, 4) >= NanameSinData(NTori, 2) - SakuzuGosa And CadData(i, 4) <= NanameSinData(NTori, 4) + SakuzuGosa) AndAlso (CadData(i, 3) >= (CadData(i, 4) - NanameSinData(NTori, 2)) * Util1 + NanameSinData(NTori, 1) - SakuzuGosa And CadData(i, 3) <= (CadData(i, 4) - NanameSinData(NTori, 2)) * Util1 + NanameSinData(NTori, 1) + SakuzuGosa) Then
                    Dim JJJ As Integer = 0
                    For j As Integer = 0 To ListBox2.Items.Count - 1
                        If (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 >= CadData(i, 4) - SakuzuGosa And (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 <= CadData(i, 4) + SakuzuGosa Then
                            JJJ = 1
                        End If
                    Next j
                    If JJJ = 0 Then
                        ListBox2.Items.Add(CadData(i, 4) * 10 + 500000)
                    End If
                    If CadData(i, 8) = 1 Then
                        If LLength = 0 Then
                            YWidth1(0) = CadData(i, 4)
                            YWidth1(1) = CadData(i, 4)
                            LLength = 1
                        Else
                            If YWidth1(0) > CadData(i, 4) Then YWidth1(0) = CadData(i, 4)
                            If YWidth1(1) < CadData(i, 4) Then YWidth1(1) = CadData(i, 4)
                        End If
                    ElseIf CadData(i, 8) = 2 Then
                        If MMeasure = 0 Then
                            YWidth2(0) = CadData(i, 4)
                            YWidth2(1) = CadData(i, 4)
                            MMeasure = 1
                        Else
                            If YWidth2(0) > CadData(i, 4) Then YWidth2(0) = CadData(i, 4)
                            If YWidth2(1) < CadData(i, 4) Then YWidth2(1) = CadData(i, 4)
                        End If
                    End If
                End If
            Next i
        End If
        ' Phase 2 revisits every line for each collected key and fills the row for that key. Util1
        ' is recomputed from the same two points, so it equals the phase 1 value.
        If NanameSinData(NTori, 0) = 3 Then
            ' Each pass reads the keys back from ListBox2 by index, so the list must not change
            ' between phase 1 and here. Row j + 1 belongs to item j.
            Util1 = (NanameSinData(NTori, 4) - NanameSinData(NTori, 2)) / (NanameSinData(NTori, 3) - NanameSinData(NTori, 1))
            ' Row j + 1 is written, so row 0 is never used.
            For j As Integer = 0 To ListBox2.Items.Count - 1
                ' Every line is scanned even after a match. When several lines meet the same
                ' joint, later lines overwrite the shared fields of the row (0, 1, 15, 16, 20).
                For i As Integer = 1 To LineCount
                    ' Lines of any other type are skipped at this level, so none of the branches
                    ' below can write a row for them.
                    If CadData(i, 0) = 4 Or CadData(i, 0) = 41 Or CadData(i, 0) = 6 Then
                        ' A line on a floor other than 1 or 2 fails both this test and the floor 2
                        ' test, so it writes no row even if it created a key in phase 1. Such a
                        ' key keeps an all-zero row in both tables.
                        If CadData(i, 8) = 1 Then
                            ' Type 4 wall lying wholly on the diagonal (both ends within
                            ' tolerance) whose start point is at this joint. Its connection data
                            ' goes to the start-side columns 2, 3, 28 and 30.
                            If CadData(i, 0) = 4 And (CadData(i, 2) >= (CadData(i, 1) - NanameSinData(NTori, 1)) * Util1 + NanameSinData(NTori, 2) - SakuzuGosa And CadData(i, 2) <= (CadData(i, 1) - NanameSinData(NTori, 1)) * Util1 + NanameSinData(NTori, 2) + SakuzuGosa) And (CadData(i, 4) >= (CadData(i, 3) - NanameSinData(NTori, 1)) * Util1 + NanameSinData(NTori, 2) - SakuzuGosa And CadData(i, 4) <= (CadData(i, 3) - NanameSinData(NTori, 1)) * Util1 + NanameSinData(NTori, 2) + SakuzuGosa) And CadData(i, 1) >= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 - SakuzuGosa And CadData(i, 1) <= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 + SakuzuGosa Then
                                ' Only grid lines of kind 1 whose x matches the key take part. The
                                ' loop does not stop at a match, so when several grid lines match,
                                ' the last one supplies columns 0 and 20.
                                For k As Integer = 1 To SinCount
                                    ' Grid lines are matched on their x (SinData column 1) against
                                    ' the decoded key. A joint with no kind 1 grid line within
                                    ' tolerance leaves columns 0 and 20 at 0.
                                    If SinData(k, 0) = 1 And (SinData(k, 1) >= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 - SakuzuGosa And SinData(k, 1) <= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 + SakuzuGosa) Then
                                        ' Column 0 copies SinData column 9 and column 20 copies
                                        ' SinData column 18. Both are rewritten for every line
                                        ' that reaches this joint, not only the first.
                                        KenkokuSetugo1(j + 1, 0) = SinData(k, 9)
                                        KenkokuSetugo1(j + 1, 20) = SinData(k, 18)
                                    End If
                                Next k
                                ' Column 1 holds the joint x (the decoded key) and column 16 holds
                                ' the y of the matching end. Both are written before the length
                                ' check, so a skipped short wall still registers the joint
                                ' position.
                                KenkokuSetugo1(j + 1, 1) = (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10
                                ' Column 1 holds the decoded key, not the line's own start x,
                                ' while column 16 holds the line's own start y. For example, with
                                ' key 1820, a start at (1823, 912) stores 1820 in column 1 and 912
                                ' in column 16, even though the slope through (0,0) at 0.5
                                ' predicts 910.
                                KenkokuSetugo1(j + 1, 16) = CadData(i, 2)
                                ' Wall length truncated to an integer. For example, (0,0) to
                                ' (600,600) gives sqrt(720000) = 848.53, truncated to 848.
                                SumSyahen = Fix(Math.Sqrt((CadData(i, 3) - CadData(i, 1)) ^ 2 + (CadData(i, 4) - CadData(i, 2)) ^ 2))
                                ' Miman900Chk selects the short-wall threshold: below 899 when it
                                ' is False, below 599 when it is True. With the numbers above, 848
                                ' is checked as short under the first threshold and passes
                                ' directly under the second.
                                If Miman900Chk = False Then
                                    ' The test is strict, and Fix truncates before it. A true
                                    ' length of 899.4 becomes 899 and counts as long, while 898.99
                                    ' becomes 898 and counts as short.
                                    If SumSyahen < 899 Then
                                        ' When DFRenkabe is False, every short wall is skipped
                                        ' outright, with no continuity check.
                                        If DFRenkabe = False Then GoTo JJUMP201
                                        ' Slots 0 to 6 receive, in order, the line's type, its
                                        ' start x and y, its end x and y, its floor and CadData
                                        ' column 12. RenkabeChk reads them from RenkabeDATAChk
                                        ' rather than from the loop variables.
                                        RenkabeDATAChk(0) = CadData(i, 0)
                                        RenkabeDATAChk(1) = CadData(i, 1)
                                        RenkabeDATAChk(2) = CadData(i, 2)
                                        RenkabeDATAChk(3) = CadData(i, 3)
                                        RenkabeDATAChk(4) = CadData(i, 4)
                                        RenkabeDATAChk(5) = CadData(i, 8)
                                        RenkabeDATAChk(6) = CadData(i, 12)
                                        ' RenkabeChk works on the line copied into RenkabeDATAChk
                                        ' just above, and its verdict is read from Renkabe. The
                                        ' copy must be complete before the call.
                                        Call RenkabeChk()
                                        ' A short wall that is not part of a continuous wall keeps
                                        ' only its position. Its bracing, connection and height
                                        ' columns stay 0.
                                        If Renkabe = False Then GoTo JJUMP201
                                    End If
                                Else
                                    ' Under the alternate threshold, a truncated length of exactly
                                    ' 599 counts as long and 598 counts as short.
                                    If SumSyahen < 599 Then
                                        If DFRenkabe = False Then GoTo JJUMP201
                                        RenkabeDATAChk(0) = CadData(i, 0)
                                        RenkabeDATAChk(1) = CadData(i, 1)
                                        RenkabeDATAChk(2) = CadData(i, 2)
                                        RenkabeDATAChk(3) = CadData(i, 3)
                                        RenkabeDATAChk(4) = CadData(i, 4)
                                        RenkabeDATAChk(5) = CadData(i, 8)
                                        RenkabeDATAChk(6) = CadData(i, 12)
                                        Call RenkabeChk()
                                        If Renkabe = False Then GoTo JJUMP201
                                    End If
                                End If
                                ' Columns 2 and 3 are filled only when CadData(i, 20) is 0.
                                ' Columns 28 and 30 below are written regardless.
                                If CadData(i, 20) = 0 Then
                                    ' Column 2 copies CadData column 65, and column 3 stores 30
                                    ' plus CadData column 13. For example, a column-13 value of 2
                                    ' stores 32.
                                    KenkokuSetugo1(j + 1, 2) = CadData(i, 65)
                                    KenkokuSetugo1(j + 1, 3) = 30 + CadData(i, 13)
                                End If
                                ' Column 28 is written whatever column 20 holds. A line with a
                                ' non-zero column 20 still sets column 28 and the height, but
                                ' leaves columns 2 and 3 as earlier lines at this joint left them.
                                KenkokuSetugo1(j + 1, 28) = CadData(i, 16)
                                ' A height of 0, or one equal to the floor's standard height,
                                ' stores the standard height. Any other value stores the wall's
                                ' own height.
                                If Val(CadData(i, 39)) = 0 Or Val(CadData(i, 39)) = 構造横階高(1) Then
                                    ' For example, if 構造横階高(1) is 2800, a stored height of 0 or
                                    ' 2800 writes 2800 and a stored 2400 writes 2400. Val reads
                                    ' only a leading number, so text with none reads as 0 and
                                    ' takes the default.
                                    KenkokuSetugo1(j + 1, 30) = 構造横階高(1)
                                Else
                                    ' This branch stores CadData column 39 directly, without
                                    ' passing it through Val.
                                    KenkokuSetugo1(j + 1, 30) = CadData(i, 39)
                                End If

' Both skipped and recorded walls reach this point, so column 15 is always refreshed.
JJUMP201:
                                ' isr() is called again for every matching line, so the call made
                                ' for the last matching line sets column 15.
                                KenkokuSetugo1(j + 1, 15) = isr()


                            ElseIf CadData(i, 0) = 4 And (CadData(i, 2) >= (CadData(i, 1) - NanameSinData(NTori, 1)) * Util1 + NanameSinData(NTori, 2) - SakuzuGosa And CadData(i, 2) <= (CadData(i, 1) - NanameSinData(NTori, 1)) * Util1 + NanameSinData(NTori, 2) + SakuzuGosa) And (CadData(i, 4) >= (CadData(i, 3) - NanameSinData(NTori, 1)) * Util1 + NanameSinData(NTori, 2) - SakuzuGosa And CadData(i, 4) <= (CadData(i, 3) - NanameSinData(NTori, 1)) * Util1 + NanameSinData(NTori, 2) + SakuzuGosa) And CadData(i, 3) >= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 - SakuzuGosa And CadData(i, 3) <= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 + SakuzuGosa Then
                                ' This end-point branch is tried only after the start-point test
                                ' failed for this key. A wall lying on the diagonal therefore
                                ' gives its start-side data to the row of the key at its start,
                                ' and its end-side data to the row of the key at its end. For
                                ' example, a wall from x 0 to x 1820 fills columns 2, 3, 28 and 30
                                ' of the row for key 0, and columns 4, 5, 29 and 31 of the row for
                                ' key 1820.
                                For k As Integer = 1 To SinCount
                                    If SinData(k, 0) = 1 And (SinData(k, 1) >= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 - SakuzuGosa And SinData(k, 1) <= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 + SakuzuGosa) Then
                                        KenkokuSetugo1(j + 1, 0) = SinData(k, 9)
                                        KenkokuSetugo1(j + 1, 20) = SinData(k, 18)
                                    End If
                                Next k
                                KenkokuSetugo1(j + 1, 1) = (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10
                                ' The end y is stored this time, so column 16 records the y of
                                ' whichever end met the joint.
                                KenkokuSetugo1(j + 1, 16) = CadData(i, 4)
                                ' The length is measured from both ends whichever end matched. The
                                ' same wall therefore gets the same short-wall verdict at its
                                ' start row and at its end row.
                                SumSyahen = Fix(Math.Sqrt((CadData(i, 3) - CadData(i, 1)) ^ 2 + (CadData(i, 4) - CadData(i, 2)) ^ 2))
                                If Miman900Chk = False Then
                                    If SumSyahen < 899 Then
                                        If DFRenkabe = False Then GoTo JJUMP202
                                        RenkabeDATAChk(0) = CadData(i, 0)
                                        RenkabeDATAChk(1) = CadData(i, 1)
                                        RenkabeDATAChk(2) = CadData(i, 2)
                                        RenkabeDATAChk(3) = CadData(i, 3)
                                        RenkabeDATAChk(4) = CadData(i, 4)
                                        RenkabeDATAChk(5) = CadData(i, 8)
                                        RenkabeDATAChk(6) = CadData(i, 12)
                                        Call RenkabeChk()
                                        If Renkabe = False Then GoTo JJUMP202
                                    End If
                                Else
                                    If SumSyahen < 599 Then
                                        If DFRenkabe = False Then GoTo JJUMP202
                                        RenkabeDATAChk(0) = CadData(i, 0)
                                        RenkabeDATAChk(1) = CadData(i, 1)
                                        RenkabeDATAChk(2) = CadData(i, 2)
                                        RenkabeDATAChk(3) = CadData(i, 3)
                                        RenkabeDATAChk(4) = CadData(i, 4)
                                        RenkabeDATAChk(5) = CadData(i, 8)
                                        RenkabeDATAChk(6) = CadData(i, 12)
                                        Call RenkabeChk()
                                        If Renkabe = False Then GoTo JJUMP202
                                    End If
                                End If
                                If CadData(i, 20) = 0 Then
                                    ' Columns 4 and 5 are the end-side partners of columns 2 and
                                    ' 3, filled from the same CadData columns 65 and 13.
                                    KenkokuSetugo1(j + 1, 4) = CadData(i, 65)
                                    KenkokuSetugo1(j + 1, 5) = 30 + CadData(i, 13)
                                End If
                                ' Column 29 is the end-side partner of column 28, and the height
                                ' below goes to column 31 instead of 30, with the same default
                                ' rule.
                                KenkokuSetugo1(j + 1, 29) = CadData(i, 16)
                                If Val(CadData(i, 39)) = 0 Or Val(CadData(i, 39)) = 構造横階高(1) Then
                                    KenkokuSetugo1(j + 1, 31) = 構造横階高(1)
                                Else
                                    KenkokuSetugo1(j + 1, 31) = CadData(i, 39)
                                End If

JJUMP202:

                                KenkokuSetugo1(j + 1, 15) = isr()


                            ElseIf (CadData(i, 0) = 4 Or CadData(i, 0) = 41) And (CadData(i, 2) >= (CadData(i, 1) - NanameSinData(NTori, 1)) * Util1 + NanameSinData(NTori, 2) - SakuzuGosa And CadData(i, 2) <= (CadData(i, 1) - NanameSinData(NTori, 1)) * Util1 + NanameSinData(NTori, 2) + SakuzuGosa And CadData(i, 1) >= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 - SakuzuGosa And CadData(i, 1) <= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 + SakuzuGosa) Or (CadData(i, 4) >= (CadData(i, 3) - NanameSinData(NTori, 1)) * Util1 + NanameSinData(NTori, 2) - SakuzuGosa And CadData(i, 4) <= (CadData(i, 3) - NanameSinData(NTori, 1)) * Util1 + NanameSinData(NTori, 2) + SakuzuGosa And CadData(i, 3) >= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 - SakuzuGosa And CadData(i, 3) <= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 + SakuzuGosa) Then
                                ' Type 41 lines, and type 4 lines with only one end on the
                                ' diagonal, reach this branch when that end is at this key. It
                                ' records only the grid data, position and column 15. There is no
                                ' length test or continuity check, and columns 2 to 5 and 28 to 31
                                ' are not written.
                                For k As Integer = 1 To SinCount
                                    If SinData(k, 0) = 1 And (SinData(k, 1) >= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 - SakuzuGosa And SinData(k, 1) <= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 + SakuzuGosa) Then
                                        KenkokuSetugo1(j + 1, 0) = SinData(k, 9)
                                        KenkokuSetugo1(j + 1, 20) = SinData(k, 18)
                                    End If
                                Next k
                                KenkokuSetugo1(j + 1, 1) = (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10
                                ' Column 16 takes the y of whichever end sits at the joint,
                                ' preferring the start point.
                                If CadData(i, 2) >= (CadData(i, 1) - NanameSinData(NTori, 1)) * Util1 + NanameSinData(NTori, 2) - SakuzuGosa And CadData(i, 2) <= (CadData(i, 1) - NanameSinData(NTori, 1)) * Util1 + NanameSinData(NTori, 2) + SakuzuGosa And CadData(i, 1) >= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 - SakuzuGosa And CadData(i, 1) <= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 + SakuzuGosa Then
                                    KenkokuSetugo1(j + 1, 16) = CadData(i, 2)
                                Else
                                    ' This is the fallback when the start point is not the one on
                                    ' the diagonal at this key, so the end y is taken.
                                    KenkokuSetugo1(j + 1, 16) = CadData(i, 4)
                                End If
                                KenkokuSetugo1(j + 1, 15) = isr()


                            ElseIf CadData(i, 0) = 6 And (CadData(i, 2) >= (CadData(i, 1) - NanameSinData(NTori, 1)) * Util1 + NanameSinData(NTori, 2) - SakuzuGosa And CadData(i, 2) <= (CadData(i, 1) - NanameSinData(NTori, 1)) * Util1 + NanameSinData(NTori, 2) + SakuzuGosa) And CadData(i, 1) >= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 - SakuzuGosa And CadData(i, 1) <= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 + SakuzuGosa Then
                                ' Type 6 lines are tested on their start point only, the same
                                ' point phase 1 recorded for them. Each type 6 line can reach only
                                ' the row whose key matches its start.
                                For k As Integer = 1 To SinCount
                                    If SinData(k, 0) = 1 And (SinData(k, 1) >= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 - SakuzuGosa And SinData(k, 1) <= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 + SakuzuGosa) Then
                                        KenkokuSetugo1(j + 1, 0) = SinData(k, 9)
                                        KenkokuSetugo1(j + 1, 20) = SinData(k, 18)
                                    End If
                                Next k
                                ' As with walls, column 1 takes the decoded key rather than the
                                ' line's own start x.
                                KenkokuSetugo1(j + 1, 1) = (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10
                                KenkokuSetugo1(j + 1, 16) = CadData(i, 2)
                                KenkokuSetugo1(j + 1, 15) = isr()


                            End If
                        ElseIf CadData(i, 8) = 2 Then
                            ' Floor 2 follows the same rules as floor 1. It writes to
                            ' KenkokuSetugo2 and defaults heights to 構造横階高(2).
                            If CadData(i, 0) = 4 And (CadData(i, 2) >= (CadData(i, 1) - NanameSinData(NTori, 1)) * Util1 + NanameSinData(NTori, 2) - SakuzuGosa And CadData(i, 2) <= (CadData(i, 1) - NanameSinData(NTori, 1)) * Util1 + NanameSinData(NTori, 2) + SakuzuGosa) And (CadData(i, 4) >= (CadData(i, 3) - NanameSinData(NTori, 1)) * Util1 + NanameSinData(NTori, 2) - SakuzuGosa And CadData(i, 4) <= (CadData(i, 3) - NanameSinData(NTori, 1)) * Util1 + NanameSinData(NTori, 2) + SakuzuGosa) And CadData(i, 1) >= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 - SakuzuGosa And CadData(i, 1) <= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 + SakuzuGosa Then
                                For k As Integer = 1 To SinCount
                                    If SinData(k, 0) = 1 And (SinData(k, 1) >= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 - SakuzuGosa And SinData(k, 1) <= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 + SakuzuGosa) Then
                                        KenkokuSetugo2(j + 1, 0) = SinData(k, 9)
                                        KenkokuSetugo2(j + 1, 20) = SinData(k, 18)
                                    End If
                                Next k
                                ' A floor 2 match uses the same row number j + 1 as floor 1 for
                                ' the same key, so one row index describes the joint on both
                                ' floors.
                                KenkokuSetugo2(j + 1, 1) = (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10
                                KenkokuSetugo2(j + 1, 16) = CadData(i, 2)
                                ' Floor 2 applies the same 899 and 599 thresholds and the same
                                ' RenkabeDATAChk copy, with slot 5 now receiving the floor value
                                ' 2.
                                SumSyahen = Fix(Math.Sqrt((CadData(i, 3) - CadData(i, 1)) ^ 2 + (CadData(i, 4) - CadData(i, 2)) ^ 2))
                                If Miman900Chk = False Then
                                    If SumSyahen < 899 Then
                                        If DFRenkabe = False Then GoTo JJUMP101
                                        RenkabeDATAChk(0) = CadData(i, 0)
                                        RenkabeDATAChk(1) = CadData(i, 1)
                                        RenkabeDATAChk(2) = CadData(i, 2)
                                        RenkabeDATAChk(3) = CadData(i, 3)
                                        RenkabeDATAChk(4) = CadData(i, 4)
                                        RenkabeDATAChk(5) = CadData(i, 8)
                                        RenkabeDATAChk(6) = CadData(i, 12)
                                        Call RenkabeChk()
                                        If Renkabe = False Then GoTo JJUMP101
                                    End If
                                Else
                                    If SumSyahen < 599 Then
                                        If DFRenkabe = False Then GoTo JJUMP101
                                        RenkabeDATAChk(0) = CadData(i, 0)
                                        RenkabeDATAChk(1) = CadData(i, 1)
                                        RenkabeDATAChk(2) = CadData(i, 2)
                                        RenkabeDATAChk(3) = CadData(i, 3)
                                        RenkabeDATAChk(4) = CadData(i, 4)
                                        RenkabeDATAChk(5) = CadData(i, 8)
                                        RenkabeDATAChk(6) = CadData(i, 12)
                                        Call RenkabeChk()
                                        If Renkabe = False Then GoTo JJUMP101
                                    End If
                                End If
                                If CadData(i, 20) = 0 Then
                                    KenkokuSetugo2(j + 1, 2) = CadData(i, 65)
                                    KenkokuSetugo2(j + 1, 3) = 30 + CadData(i, 13)
                                End If
                                KenkokuSetugo2(j + 1, 28) = CadData(i, 16)
                                ' For example, if 構造横階高(2) is 2700, a stored 0 writes 2700 for a
                                ' floor 2 wall. A wall on this floor is compared against the
                                ' second entry, not the first.
                                If Val(CadData(i, 39)) = 0 Or Val(CadData(i, 39)) = 構造横階高(2) Then
                                    KenkokuSetugo2(j + 1, 30) = 構造横階高(2)
                                Else
                                    KenkokuSetugo2(j + 1, 30) = CadData(i, 39)
                                End If
JJUMP101:
                                ' Both recorded and skipped floor 2 walls reach this call, so
                                ' column 15 of the floor 2 row is refreshed either way.
                                KenkokuSetugo2(j + 1, 15) = isr()


                            ElseIf CadData(i, 0) = 4 And (CadData(i, 2) >= (CadData(i, 1) - NanameSinData(NTori, 1)) * Util1 + NanameSinData(NTori, 2) - SakuzuGosa And CadData(i, 2) <= (CadData(i, 1) - NanameSinData(NTori, 1)) * Util1 + NanameSinData(NTori, 2) + SakuzuGosa) And (CadData(i, 4) >= (CadData(i, 3) - NanameSinData(NTori, 1)) * Util1 + NanameSinData(NTori, 2) - SakuzuGosa And CadData(i, 4) <= (CadData(i, 3) - NanameSinData(NTori, 1)) * Util1 + NanameSinData(NTori, 2) + SakuzuGosa) And CadData(i, 3) >= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 - SakuzuGosa And CadData(i, 3) <= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 + SakuzuGosa Then
                                For k As Integer = 1 To SinCount
                                    If SinData(k, 0) = 1 And (SinData(k, 1) >= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 - SakuzuGosa And SinData(k, 1) <= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 + SakuzuGosa) Then
                                        KenkokuSetugo2(j + 1, 0) = SinData(k, 9)
                                        KenkokuSetugo2(j + 1, 20) = SinData(k, 18)
                                    End If
                                Next k
                                KenkokuSetugo2(j + 1, 1) = (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10
                                KenkokuSetugo2(j + 1, 16) = CadData(i, 4)
                                SumSyahen = Fix(Math.Sqrt((CadData(i, 3) - CadData(i, 1)) ^ 2 + (CadData(i, 4) - CadData(i, 2)) ^ 2))
                                If Miman900Chk = False Then
                                    If SumSyahen < 899 Then
                                        If DFRenkabe = False Then GoTo JJUMP102
                                        RenkabeDATAChk(0) = CadData(i, 0)
                                        RenkabeDATAChk(1) = CadData(i, 1)
                                        RenkabeDATAChk(2) = CadData(i, 2)
                                        RenkabeDATAChk(3) = CadData(i, 3)
                                        RenkabeDATAChk(4) = CadData(i, 4)
                                        RenkabeDATAChk(5) = CadData(i, 8)
                                        RenkabeDATAChk(6) = CadData(i, 12)
                                        Call RenkabeChk()
                                        If Renkabe = False Then GoTo JJUMP102
                                    End If
                                Else
                                    If SumSyahen < 599 Then
                                        If DFRenkabe = False Then GoTo JJUMP102
                                        RenkabeDATAChk(0) = CadData(i, 0)
                                        RenkabeDATAChk(1) = CadData(i, 1)
                                        RenkabeDATAChk(2) = CadData(i, 2)
                                        RenkabeDATAChk(3) = CadData(i, 3)
                                        RenkabeDATAChk(4) = CadData(i, 4)
                                        RenkabeDATAChk(5) = CadData(i, 8)
                                        RenkabeDATAChk(6) = CadData(i, 12)
                                        Call RenkabeChk()
                                        If Renkabe = False Then GoTo JJUMP102
                                    End If
                                End If
                                If CadData(i, 20) = 0 Then
                                    KenkokuSetugo2(j + 1, 4) = CadData(i, 65)
                                    KenkokuSetugo2(j + 1, 5) = 30 + CadData(i, 13)
                                End If
                                KenkokuSetugo2(j + 1, 29) = CadData(i, 16)
                                If Val(CadData(i, 39)) = 0 Or Val(CadData(i, 39)) = 構造横階高(2) Then
                                    KenkokuSetugo2(j + 1, 31) = 構造横階高(2)
                                Else
                                    KenkokuSetugo2(j + 1, 31) = CadData(i, 39)
                                End If

JJUMP102:
                                KenkokuSetugo2(j + 1, 15) = isr()


                            ElseIf (CadData(i, 0) = 4 Or CadData(i, 0) = 41) And (CadData(i, 2) >= (CadData(i, 1) - NanameSinData(NTori, 1)) * Util1 + NanameSinData(NTori, 2) - SakuzuGosa And CadData(i, 2) <= (CadData(i, 1) - NanameSinData(NTori, 1)) * Util1 + NanameSinData(NTori, 2) + SakuzuGosa And CadData(i, 1) >= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 - SakuzuGosa And CadData(i, 1) <= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 + SakuzuGosa) Then
                                For k As Integer = 1 To SinCount
                                    If SinData(k, 0) = 1 And (SinData(k, 1) >= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 - SakuzuGosa And SinData(k, 1) <= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 + SakuzuGosa) Then
                                        KenkokuSetugo2(j + 1, 0) = SinData(k, 9)
                                        KenkokuSetugo2(j + 1, 20) = SinData(k, 18)
                                    End If
                                Next k
                                KenkokuSetugo2(j + 1, 1) = (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10
                                KenkokuSetugo2(j + 1, 16) = CadData(i, 2)
                                KenkokuSetugo2(j + 1, 15) = isr()


                            ElseIf (CadData(i, 0) = 4 Or CadData(i, 0) = 41) And (CadData(i, 4) >= (CadData(i, 3) - NanameSinData(NTori, 1)) * Util1 + NanameSinData(NTori, 2) - SakuzuGosa And CadData(i, 4) <= (CadData(i, 3) - NanameSinData(NTori, 1)) * Util1 + NanameSinData(NTori, 2) + SakuzuGosa And CadData(i, 3) >= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 - SakuzuGosa And CadData(i, 3) <= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 + SakuzuGosa) Then
                                For k As Integer = 1 To SinCount
                                    If SinData(k, 0) = 1 And (SinData(k, 1) >= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 - SakuzuGosa And SinData(k, 1) <= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 + SakuzuGosa) Then
                                        KenkokuSetugo2(j + 1, 0) = SinData(k, 9)
                                        KenkokuSetugo2(j + 1, 20) = SinData(k, 18)
                                    End If
                                Next k
                                KenkokuSetugo2(j + 1, 1) = (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10
                                KenkokuSetugo2(j + 1, 16) = CadData(i, 4)
                                KenkokuSetugo2(j + 1, 15) = isr()


                            ElseIf CadData(i, 0) = 6 And (CadData(i, 2) >= (CadData(i, 1) - NanameSinData(NTori, 1)) * Util1 + NanameSinData(NTori, 2) - SakuzuGosa And CadData(i, 2) <= (CadData(i, 1) - NanameSinData(NTori, 1)) * Util1 + NanameSinData(NTori, 2) + SakuzuGosa) And CadData(i, 1) >= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 - SakuzuGosa And CadData(i, 1) <= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 + SakuzuGosa Then
                                For k As Integer = 1 To SinCount
                                    If SinData(k, 0) = 1 And (SinData(k, 1) >= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 - SakuzuGosa And SinData(k, 1) <= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 + SakuzuGosa) Then
                                        KenkokuSetugo2(j + 1, 0) = SinData(k, 9)
                                        KenkokuSetugo2(j + 1, 20) = SinData(k, 18)
                                    End If
                                Next k
                                KenkokuSetugo2(j + 1, 1) = (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10
                                KenkokuSetugo2(j + 1, 16) = CadData(i, 2)
                                KenkokuSetugo2(j + 1, 15) = isr()

                            End If
                        End If
                    End If
                Next i
                ' Only the first 50 keys get rows (1 to 50). Later keys are left out of both
                ' tables.
                If j = 49 Then Exit For
            Next j
        ElseIf NanameSinData(NTori, 0) = 4 Then
            ' Kind 4 fills the same tables, but keys are y coordinates. Column 1 takes the wall's
            ' x, column 16 the decoded key, and column 18 is set to 4. Kind 3 rows leave column 18
            ' at 0.
            Util1 = (NanameSinData(NTori, 3) - NanameSinData(NTori, 1)) / (NanameSinData(NTori, 4) - NanameSinData(NTori, 2))
            ' The dx/dy slope is used again, so every on-line test below predicts x from y,
            ' mirroring kind 3 with the roles of x and y swapped.
            For j As Integer = 0 To ListBox2.Items.Count - 1
                ' Every line is scanned for every key, and every grid line for every match, so the
                ' work grows with keys times lines times grid lines. At the 50-row cap that is 50
                ' full passes over CadData.
                For i As Integer = 1 To LineCount
                    If CadData(i, 0) = 4 Or CadData(i, 0) = 41 Or CadData(i, 0) = 6 Then
                        If CadData(i, 8) = 1 Then
                            ' Type 4 wall wholly on the diagonal whose start y is at this joint.
                            If CadData(i, 0) = 4 And (CadData(i, 1) >= (CadData(i, 2) - NanameSinData(NTori, 2)) * Util1 + NanameSinData(NTori, 1) - SakuzuGosa And CadData(i, 1) <= (CadData(i, 2) - NanameSinData(NTori, 2)) * Util1 + NanameSinData(NTori, 1) + SakuzuGosa) And (CadData(i, 3) >= (CadData(i, 4) - NanameSinData(NTori, 2)) * Util1 + NanameSinData(NTori, 1) - SakuzuGosa And CadData(i, 3) <= (CadData(i, 4) - NanameSinData(NTori, 2)) * Util1 + NanameSinData(NTori, 1) + SakuzuGosa) And CadData(i, 2) >= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 - SakuzuGosa And CadData(i, 2) <= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 + SakuzuGosa Then
                                For k As Integer = 1 To SinCount
                                    ' Here grid lines of kind 2 are matched on their y (SinData
                                    ' column 2), not kind 1 on x.
                                    If SinData(k, 0) = 2 And (SinData(k, 2) >= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 - SakuzuGosa And SinData(k, 2) <= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 + SakuzuGosa) Then
                                        ' Columns 0 and 20 still come from SinData columns 9 and
                                        ' 18. Only the grid kind and the coordinate compared
                                        ' differ from kind 3.
                                        KenkokuSetugo1(j + 1, 0) = SinData(k, 9)
                                        KenkokuSetugo1(j + 1, 20) = SinData(k, 18)
                                    End If
                                Next k
                                ' Column 1 takes the wall's own start x, while column 16 takes the
                                ' decoded key, the reverse of kind 3. For example, key 910 with a
                                ' start at (1823, 912) stores 1823 in column 1 and 910 in column
                                ' 16.
                                KenkokuSetugo1(j + 1, 1) = CadData(i, 1)
                                KenkokuSetugo1(j + 1, 16) = (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10
                                KenkokuSetugo1(j + 1, 18) = 4
                                ' The length uses both coordinates, as in kind 3. For example, a
                                ' wall from (0,0) to (300,900) gives sqrt(900000) = 948.68,
                                ' truncated to 948, which counts as long under either threshold.
                                SumSyahen = Fix(Math.Sqrt((CadData(i, 3) - CadData(i, 1)) ^ 2 + (CadData(i, 4) - CadData(i, 2)) ^ 2))
                                If Miman900Chk = False Then
                                    If SumSyahen < 899 Then
                                        If DFRenkabe = False Then GoTo JJUMP1
                                        RenkabeDATAChk(0) = CadData(i, 0)
                                        RenkabeDATAChk(1) = CadData(i, 1)
                                        RenkabeDATAChk(2) = CadData(i, 2)
                                        RenkabeDATAChk(3) = CadData(i, 3)
                                        RenkabeDATAChk(4) = CadData(i, 4)
                                        RenkabeDATAChk(5) = CadData(i, 8)
                                        RenkabeDATAChk(6) = CadData(i, 12)
                                        Call RenkabeChk()
                                        If Renkabe = False Then GoTo JJUMP1
                                    End If
                                Else
                                    If SumSyahen < 599 Then
                                        If DFRenkabe = False Then GoTo JJUMP1
                                        RenkabeDATAChk(0) = CadData(i, 0)
                                        RenkabeDATAChk(1) = CadData(i, 1)
                                        RenkabeDATAChk(2) = CadData(i, 2)
                                        RenkabeDATAChk(3) = CadData(i, 3)
                                        RenkabeDATAChk(4) = CadData(i, 4)
                                        RenkabeDATAChk(5) = CadData(i, 8)
                                        RenkabeDATAChk(6) = CadData(i, 12)
                                        Call RenkabeChk()
                                        If Renkabe = False Then GoTo JJUMP1
                                    End If
                                End If
                                ' In kind 4, the slot depends on wall direction, not on which end
                                ' matched. A wall running toward larger y from the joint fills 2,
                                ' 3, 28 and 30. A wall coming from smaller y fills 4, 5, 29 and
                                ' 31. The branch at 522 applies the same rule from the end point.
                                If CadData(i, 2) < CadData(i, 4) Then
                                    ' For example, a wall drawn from (0,0) to (455,910) whose
                                    ' start matches key 0 takes this branch and fills columns 2,
                                    ' 3, 28 and 30. Drawn the other way, from (455,910) to (0,0),
                                    ' its start would match key 910, and with start y above end y
                                    ' it would fill columns 4, 5, 29 and 31 of that row.
                                    If CadData(i, 20) = 0 Then
                                        KenkokuSetugo1(j + 1, 2) = CadData(i, 65)
                                        KenkokuSetugo1(j + 1, 3) = 30 + CadData(i, 13)
                                    End If
                                    KenkokuSetugo1(j + 1, 28) = CadData(i, 16)
                                    If Val(CadData(i, 39)) = 0 Or Val(CadData(i, 39)) = 構造横階高(1) Then
                                        KenkokuSetugo1(j + 1, 30) = 構造横階高(1)
                                    Else
                                        KenkokuSetugo1(j + 1, 30) = CadData(i, 39)
                                    End If
                                Else
                                    ' A wall whose two ends share the same y also lands here,
                                    ' because the strict test above fails when the y values are
                                    ' equal.
                                    If CadData(i, 20) = 0 Then
                                        KenkokuSetugo1(j + 1, 4) = CadData(i, 65)
                                        KenkokuSetugo1(j + 1, 5) = 30 + CadData(i, 13)
                                    End If
                                    KenkokuSetugo1(j + 1, 29) = CadData(i, 16)
                                    If Val(CadData(i, 39)) = 0 Or Val(CadData(i, 39)) = 構造横階高(1) Then
                                        KenkokuSetugo1(j + 1, 31) = 構造横階高(1)
                                    Else
                                        KenkokuSetugo1(j + 1, 31) = CadData(i, 39)
                                    End If
                                End If
' Skipped short walls land here with columns 1, 16 and 18 already written.
JJUMP1:

                                KenkokuSetugo1(j + 1, 15) = isr()


                            ElseIf CadData(i, 0) = 4 And (CadData(i, 1) >= (CadData(i, 2) - NanameSinData(NTori, 2)) * Util1 + NanameSinData(NTori, 1) - SakuzuGosa And CadData(i, 1) <= (CadData(i, 2) - NanameSinData(NTori, 2)) * Util1 + NanameSinData(NTori, 1) + SakuzuGosa) And (CadData(i, 3) >= (CadData(i, 4) - NanameSinData(NTori, 2)) * Util1 + NanameSinData(NTori, 1) - SakuzuGosa And CadData(i, 3) <= (CadData(i, 4) - NanameSinData(NTori, 2)) * Util1 + NanameSinData(NTori, 1) + SakuzuGosa) And CadData(i, 4) >= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 - SakuzuGosa And CadData(i, 4) <= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 + SakuzuGosa Then
                                For k As Integer = 1 To SinCount
                                    If SinData(k, 0) = 2 And (SinData(k, 2) >= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 - SakuzuGosa And SinData(k, 2) <= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 + SakuzuGosa) Then
                                        KenkokuSetugo1(j + 1, 0) = SinData(k, 9)
                                        KenkokuSetugo1(j + 1, 20) = SinData(k, 18)
                                    End If
                                Next k
                                ' The end is the point at this joint, so column 1 takes the end x.
                                KenkokuSetugo1(j + 1, 1) = CadData(i, 3)
                                KenkokuSetugo1(j + 1, 16) = (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10
                                KenkokuSetugo1(j + 1, 18) = 4
                                SumSyahen = Fix(Math.Sqrt((CadData(i, 3) - CadData(i, 1)) ^ 2 + (CadData(i, 4) - CadData(i, 2)) ^ 2))
                                If Miman900Chk = False Then
                                    If SumSyahen < 899 Then
                                        If DFRenkabe = False Then GoTo JJUMP2
                                        RenkabeDATAChk(0) = CadData(i, 0)
                                        RenkabeDATAChk(1) = CadData(i, 1)
                                        RenkabeDATAChk(2) = CadData(i, 2)
                                        RenkabeDATAChk(3) = CadData(i, 3)
                                        RenkabeDATAChk(4) = CadData(i, 4)
                                        RenkabeDATAChk(5) = CadData(i, 8)
                                        RenkabeDATAChk(6) = CadData(i, 12)
                                        Call RenkabeChk()
                                        If Renkabe = False Then GoTo JJUMP2
                                    End If
                                Else
                                    If SumSyahen < 599 Then
                                        If DFRenkabe = False Then GoTo JJUMP2
                                        RenkabeDATAChk(0) = CadData(i, 0)
                                        RenkabeDATAChk(1) = CadData(i, 1)
                                        RenkabeDATAChk(2) = CadData(i, 2)
                                        RenkabeDATAChk(3) = CadData(i, 3)
                                        RenkabeDATAChk(4) = CadData(i, 4)
                                        RenkabeDATAChk(5) = CadData(i, 8)
                                        RenkabeDATAChk(6) = CadData(i, 12)
                                        Call RenkabeChk()
                                        If Renkabe = False Then GoTo JJUMP2
                                    End If
                                End If
                                ' The joint is at the end here, so the slot choice is reversed
                                ' relative to the start-point branch. A wall from y 0 to y 910
                                ' whose end matches key 910 fills columns 4, 5, 29 and 31. Either
                                ' way, the side of the joint toward smaller y lands in 4, 5, 29
                                ' and 31, and the side toward larger y lands in 2, 3, 28 and 30.
                                If CadData(i, 2) < CadData(i, 4) Then
                                    If CadData(i, 20) = 0 Then
                                        KenkokuSetugo1(j + 1, 4) = CadData(i, 65)
                                        KenkokuSetugo1(j + 1, 5) = 30 + CadData(i, 13)
                                    End If
                                    KenkokuSetugo1(j + 1, 29) = CadData(i, 16)
                                    If Val(CadData(i, 39)) = 0 Or Val(CadData(i, 39)) = 構造横階高(1) Then
                                        KenkokuSetugo1(j + 1, 31) = 構造横階高(1)
                                    Else
                                        KenkokuSetugo1(j + 1, 31) = CadData(i, 39)
                                    End If
                                Else
                                    If CadData(i, 20) = 0 Then
                                        KenkokuSetugo1(j + 1, 2) = CadData(i, 65)
                                        KenkokuSetugo1(j + 1, 3) = 30 + CadData(i, 13)
                                    End If
                                    KenkokuSetugo1(j + 1, 28) = CadData(i, 16)
                                    If Val(CadData(i, 39)) = 0 Or Val(CadData(i, 39)) = 構造横階高(1) Then
                                        KenkokuSetugo1(j + 1, 30) = 構造横階高(1)
                                    Else
                                        KenkokuSetugo1(j + 1, 30) = CadData(i, 39)
                                    End If
                                End If
JJUMP2:

                                KenkokuSetugo1(j + 1, 15) = isr()


                            ElseIf (CadData(i, 0) = 4 Or CadData(i, 0) = 41) And (CadData(i, 1) >= (CadData(i, 2) - NanameSinData(NTori, 2)) * Util1 + NanameSinData(NTori, 1) - SakuzuGosa And CadData(i, 1) <= (CadData(i, 2) - NanameSinData(NTori, 2)) * Util1 + NanameSinData(NTori, 1) + SakuzuGosa And CadData(i, 2) >= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 - SakuzuGosa And CadData(i, 2) <= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 + SakuzuGosa) Or (CadData(i, 3) >= (CadData(i, 4) - NanameSinData(NTori, 2)) * Util1 + NanameSinData(NTori, 1) - SakuzuGosa And CadData(i, 3) <= (CadData(i, 4) - NanameSinData(NTori, 2)) * Util1 + NanameSinData(NTori, 1) + SakuzuGosa And CadData(i, 4) >= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 - SakuzuGosa And CadData(i, 4) <= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 + SakuzuGosa) Then
                                For k As Integer = 1 To SinCount
                                    If SinData(k, 0) = 2 And (SinData(k, 2) >= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 - SakuzuGosa And SinData(k, 2) <= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 + SakuzuGosa) Then
                                        KenkokuSetugo1(j + 1, 0) = SinData(k, 9)
                                        KenkokuSetugo1(j + 1, 20) = SinData(k, 18)
                                    End If
                                Next k
                                ' Column 1 takes the x of whichever end sits at the joint,
                                ' preferring the start point.
                                If CadData(i, 1) >= (CadData(i, 2) - NanameSinData(NTori, 2)) * Util1 + NanameSinData(NTori, 1) - SakuzuGosa And CadData(i, 1) <= (CadData(i, 2) - NanameSinData(NTori, 2)) * Util1 + NanameSinData(NTori, 1) + SakuzuGosa And CadData(i, 2) >= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 - SakuzuGosa And CadData(i, 2) <= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 + SakuzuGosa Then
                                    ' The start x is used when the start lies on the diagonal at
                                    ' this key. Otherwise the end must have matched, and its x is
                                    ' stored.
                                    KenkokuSetugo1(j + 1, 1) = CadData(i, 1)
                                Else
                                    KenkokuSetugo1(j + 1, 1) = CadData(i, 3)
                                End If
                                KenkokuSetugo1(j + 1, 16) = (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10
                                KenkokuSetugo1(j + 1, 18) = 4
                                KenkokuSetugo1(j + 1, 15) = isr()


                            ElseIf CadData(i, 0) = 6 And (CadData(i, 1) >= (CadData(i, 2) - NanameSinData(NTori, 2)) * Util1 + NanameSinData(NTori, 1) - SakuzuGosa And CadData(i, 1) <= (CadData(i, 2) - NanameSinData(NTori, 2)) * Util1 + NanameSinData(NTori, 1) + SakuzuGosa) And CadData(i, 2) >= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 - SakuzuGosa And CadData(i, 2) <= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 + SakuzuGosa Then
                                For k As Integer = 1 To SinCount
                                    If SinData(k, 0) = 2 And (SinData(k, 2) >= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 - SakuzuGosa And SinData(k, 2) <= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 + SakuzuGosa) Then
                                        KenkokuSetugo1(j + 1, 0) = SinData(k, 9)
                                        KenkokuSetugo1(j + 1, 20) = SinData(k, 18)
                                    End If
                                Next k
                                ' A type 6 line is matched on its start only, so its start x is
                                ' the one stored.
                                KenkokuSetugo1(j + 1, 1) = CadData(i, 1)
                                KenkokuSetugo1(j + 1, 16) = (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10
                                KenkokuSetugo1(j + 1, 18) = 4
                                KenkokuSetugo1(j + 1, 15) = isr()


                            End If
                        ElseIf CadData(i, 8) = 2 Then
                            ' Floor 2 counterpart of 456. The direction rule at 494 applies, with
                            ' 構造横階高(2) as the default height.
                            If CadData(i, 0) = 4 And (CadData(i, 1) >= (CadData(i, 2) - NanameSinData(NTori, 2)) * Util1 + NanameSinData(NTori, 1) - SakuzuGosa And CadData(i, 1) <= (CadData(i, 2) - NanameSinData(NTori, 2)) * Util1 + NanameSinData(NTori, 1) + SakuzuGosa) And (CadData(i, 3) >= (CadData(i, 4) - NanameSinData(NTori, 2)) * Util1 + NanameSinData(NTori, 1) - SakuzuGosa And CadData(i, 3) <= (CadData(i, 4) - NanameSinData(NTori, 2)) * Util1 + NanameSinData(NTori, 1) + SakuzuGosa) And CadData(i, 2) >= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 - SakuzuGosa And CadData(i, 2) <= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 + SakuzuGosa Then
                                For k As Integer = 1 To SinCount
                                    If SinData(k, 0) = 2 And (SinData(k, 2) >= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 - SakuzuGosa And SinData(k, 2) <= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 + SakuzuGosa) Then
                                        KenkokuSetugo2(j + 1, 0) = SinData(k, 9)
                                        KenkokuSetugo2(j + 1, 20) = SinData(k, 18)
                                    End If
                                Next k
                                KenkokuSetugo2(j + 1, 1) = CadData(i, 1)
                                KenkokuSetugo2(j + 1, 16) = (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10
                                KenkokuSetugo2(j + 1, 18) = 4
                                SumSyahen = Fix(Math.Sqrt((CadData(i, 3) - CadData(i, 1)) ^ 2 + (CadData(i, 4) - CadData(i, 2)) ^ 2))
                                If Miman900Chk = False Then
                                    If SumSyahen < 899 Then
                                        If DFRenkabe = False Then GoTo JJUMP103
                                        RenkabeDATAChk(0) = CadData(i, 0)
                                        RenkabeDATAChk(1) = CadData(i, 1)
                                        RenkabeDATAChk(2) = CadData(i, 2)
                                        RenkabeDATAChk(3) = CadData(i, 3)
                                        RenkabeDATAChk(4) = CadData(i, 4)
                                        RenkabeDATAChk(5) = CadData(i, 8)
                                        RenkabeDATAChk(6) = CadData(i, 12)
                                        Call RenkabeChk()
                                        If Renkabe = False Then GoTo JJUMP103
                                    End If
                                Else
                                    If SumSyahen < 599 Then
                                        If DFRenkabe = False Then GoTo JJUMP103
                                        RenkabeDATAChk(0) = CadData(i, 0)
                                        RenkabeDATAChk(1) = CadData(i, 1)
                                        RenkabeDATAChk(2) = CadData(i, 2)
                                        RenkabeDATAChk(3) = CadData(i, 3)
                                        RenkabeDATAChk(4) = CadData(i, 4)
                                        RenkabeDATAChk(5) = CadData(i, 8)
                                        RenkabeDATAChk(6) = CadData(i, 12)
                                        Call RenkabeChk()
                                        If Renkabe = False Then GoTo JJUMP103
                                    End If
                                End If
                                ' Same direction rule as 494. A wall running toward larger y fills
                                ' 2, 3, 28 and 30.
                                If CadData(i, 2) < CadData(i, 4) Then
                                    If CadData(i, 20) = 0 Then
                                        KenkokuSetugo2(j + 1, 2) = CadData(i, 65)
                                        KenkokuSetugo2(j + 1, 3) = 30 + CadData(i, 13)
                                    End If
                                    KenkokuSetugo2(j + 1, 28) = CadData(i, 16)
                                    If Val(CadData(i, 39)) = 0 Or Val(CadData(i, 39)) = 構造横階高(2) Then
                                        KenkokuSetugo2(j + 1, 30) = 構造横階高(2)
                                    Else
                                        KenkokuSetugo2(j + 1, 30) = CadData(i, 39)
                                    End If
                                Else
                                    If CadData(i, 20) = 0 Then
                                        KenkokuSetugo2(j + 1, 4) = CadData(i, 65)
                                        KenkokuSetugo2(j + 1, 5) = 30 + CadData(i, 13)
                                    End If
                                    KenkokuSetugo2(j + 1, 29) = CadData(i, 16)
                                    If Val(CadData(i, 39)) = 0 Or Val(CadData(i, 39)) = 構造横階高(2) Then
                                        KenkokuSetugo2(j + 1, 31) = 構造横階高(2)
                                    Else
                                        KenkokuSetugo2(j + 1, 31) = CadData(i, 39)
                                    End If
                                End If
JJUMP103:

                                KenkokuSetugo2(j + 1, 15) = isr()


                            ElseIf CadData(i, 0) = 4 And (CadData(i, 1) >= (CadData(i, 2) - NanameSinData(NTori, 2)) * Util1 + NanameSinData(NTori, 1) - SakuzuGosa And CadData(i, 1) <= (CadData(i, 2) - NanameSinData(NTori, 2)) * Util1 + NanameSinData(NTori, 1) + SakuzuGosa) And (CadData(i, 3) >= (CadData(i, 4) - NanameSinData(NTori, 2)) * Util1 + NanameSinData(NTori, 1) - SakuzuGosa And CadData(i, 3) <= (CadData(i, 4) - NanameSinData(NTori, 2)) * Util1 + NanameSinData(NTori, 1) + SakuzuGosa) And CadData(i, 4) >= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 - SakuzuGosa And CadData(i, 4) <= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 + SakuzuGosa Then
                                For k As Integer = 1 To SinCount
                                    If SinData(k, 0) = 2 And (SinData(k, 2) >= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 - SakuzuGosa And SinData(k, 2) <= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 + SakuzuGosa) Then
                                        KenkokuSetugo2(j + 1, 0) = SinData(k, 9)
                                        KenkokuSetugo2(j + 1, 20) = SinData(k, 18)
                                    End If
                                Next k
                                KenkokuSetugo2(j + 1, 1) = CadData(i, 3)
                                KenkokuSetugo2(j + 1, 16) = (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10
                                KenkokuSetugo2(j + 1, 18) = 4
                                SumSyahen = Fix(Math.Sqrt((CadData(i, 3) - CadData(i, 1)) ^ 2 + (CadData(i, 4) - CadData(i, 2)) ^ 2))
                                If Miman900Chk = False Then
                                    If SumSyahen < 899 Then
                                        If DFRenkabe = False Then GoTo JJUMP104
                                        RenkabeDATAChk(0) = CadData(i, 0)
                                        RenkabeDATAChk(1) = CadData(i, 1)
                                        RenkabeDATAChk(2) = CadData(i, 2)
                                        RenkabeDATAChk(3) = CadData(i, 3)
                                        RenkabeDATAChk(4) = CadData(i, 4)
                                        RenkabeDATAChk(5) = CadData(i, 8)
                                        RenkabeDATAChk(6) = CadData(i, 12)
                                        Call RenkabeChk()
                                        If Renkabe = False Then GoTo JJUMP104
                                    End If
                                Else
                                    If SumSyahen < 599 Then
                                        If DFRenkabe = False Then GoTo JJUMP104
                                        RenkabeDATAChk(0) = CadData(i, 0)
                                        RenkabeDATAChk(1) = CadData(i, 1)
                                        RenkabeDATAChk(2) = CadData(i, 2)
                                        RenkabeDATAChk(3) = CadData(i, 3)
                                        RenkabeDATAChk(4) = CadData(i, 4)
                                        RenkabeDATAChk(5) = CadData(i, 8)
                                        RenkabeDATAChk(6) = CadData(i, 12)
                                        Call RenkabeChk()
                                        If Renkabe = False Then GoTo JJUMP104
                                    End If
                                End If
                                ' The reversed slot choice at the end point applies to floor 2 as
                                ' well, with both slot pairs defaulting to 構造横階高(2).
                                If CadData(i, 2) < CadData(i, 4) Then
                                    If CadData(i, 20) = 0 Then
                                        KenkokuSetugo2(j + 1, 4) = CadData(i, 65)
                                        KenkokuSetugo2(j + 1, 5) = 30 + CadData(i, 13)
                                    End If
                                    KenkokuSetugo2(j + 1, 29) = CadData(i, 16)
                                    If Val(CadData(i, 39)) = 0 Or Val(CadData(i, 39)) = 構造横階高(2) Then
                                        KenkokuSetugo2(j + 1, 31) = 構造横階高(2)
                                    Else
                                        KenkokuSetugo2(j + 1, 31) = CadData(i, 39)
                                    End If
                                Else
                                    If CadData(i, 20) = 0 Then
                                        KenkokuSetugo2(j + 1, 2) = CadData(i, 65)
                                        KenkokuSetugo2(j + 1, 3) = 30 + CadData(i, 13)
                                    End If
                                    KenkokuSetugo2(j + 1, 28) = CadData(i, 16)
                                    If Val(CadData(i, 39)) = 0 Or Val(CadData(i, 39)) = 構造横階高(2) Then
                                        KenkokuSetugo2(j + 1, 30) = 構造横階高(2)
                                    Else
                                        KenkokuSetugo2(j + 1, 30) = CadData(i, 39)
                                    End If
                                End If
JJUMP104:

                                KenkokuSetugo2(j + 1, 15) = isr()


                            ElseIf (CadData(i, 0) = 4 Or CadData(i, 0) = 41) And (CadData(i, 1) >= (CadData(i, 2) - NanameSinData(NTori, 2)) * Util1 + NanameSinData(NTori, 1) - SakuzuGosa And CadData(i, 1) <= (CadData(i, 2) - NanameSinData(NTori, 2)) * Util1 + NanameSinData(NTori, 1) + SakuzuGosa And CadData(i, 2) >= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 - SakuzuGosa And CadData(i, 2) <= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 + SakuzuGosa) Then
                                For k As Integer = 1 To SinCount
                                    If SinData(k, 0) = 2 And (SinData(k, 2) >= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 - SakuzuGosa And SinData(k, 2) <= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 + SakuzuGosa) Then
                                        KenkokuSetugo2(j + 1, 0) = SinData(k, 9)
                                        KenkokuSetugo2(j + 1, 20) = SinData(k, 18)
                                    End If
                                Next k
                                ' Floor 2 of kind 4 also splits the single-end case. Column 1 is
                                ' the start x in this branch and the end x in the next, with the
                                ' start branch tested first.
                                KenkokuSetugo2(j + 1, 1) = CadData(i, 1)
                                KenkokuSetugo2(j + 1, 16) = (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10
                                KenkokuSetugo2(j + 1, 18) = 4
                                KenkokuSetugo2(j + 1, 15) = isr()


                            ElseIf (CadData(i, 0) = 4 Or CadData(i, 0) = 41) And (CadData(i, 3) >= (CadData(i, 4) - NanameSinData(NTori, 2)) * Util1 + NanameSinData(NTori, 1) - SakuzuGosa And CadData(i, 3) <= (CadData(i, 4) - NanameSinData(NTori, 2)) * Util1 + NanameSinData(NTori, 1) + SakuzuGosa And CadData(i, 4) >= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 - SakuzuGosa And CadData(i, 4) <= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 + SakuzuGosa) Then
                                For k As Integer = 1 To SinCount
                                    If SinData(k, 0) = 2 And (SinData(k, 2) >= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 - SakuzuGosa And SinData(k, 2) <= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 + SakuzuGosa) Then
                                        KenkokuSetugo2(j + 1, 0) = SinData(k, 9)
                                        KenkokuSetugo2(j + 1, 20) = SinData(k, 18)
                                    End If
                                Next k
                                KenkokuSetugo2(j + 1, 1) = CadData(i, 3)
                                KenkokuSetugo2(j + 1, 16) = (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10
                                KenkokuSetugo2(j + 1, 18) = 4
                                KenkokuSetugo2(j + 1, 15) = isr()


                            ElseIf CadData(i, 0) = 6 And (CadData(i, 1) >= (CadData(i, 2) - NanameSinData(NTori, 2)) * Util1 + NanameSinData(NTori, 1) - SakuzuGosa And CadData(i, 1) <= (CadData(i, 2) - NanameSinData(NTori, 2)) * Util1 + NanameSinData(NTori, 1) + SakuzuGosa) And CadData(i, 2) >= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 - SakuzuGosa And CadData(i, 2) <= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 + SakuzuGosa Then
                                For k As Integer = 1 To SinCount
                                    If SinData(k, 0) = 2 And (SinData(k, 2) >= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 - SakuzuGosa And SinData(k, 2) <= (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10 + SakuzuGosa) Then
                                        KenkokuSetugo2(j + 1, 0) = SinData(k, 9)
                                        KenkokuSetugo2(j + 1, 20) = SinData(k, 18)
                                    End If
                                Next k
                                KenkokuSetugo2(j + 1, 1) = CadData(i, 1)
                                KenkokuSetugo2(j + 1, 16) = (Val(ListBox2.Items.Item(j).ToString) - 500000) / 10
                                KenkokuSetugo2(j + 1, 18) = 4
                                KenkokuSetugo2(j + 1, 15) = isr()

                            End If
                        End If
                    End If
                Next i
                ' Same 50-row limit as the kind 3 path.
                If j = 49 Then Exit For
            Next j
        End If

        ' The count covers keys from both floors, since phase 1 collects them into one list.
        KenkokuSetugoCount = ListBox2.Items.Count
        ' Rows exist only for the first 50 keys, so the count is capped to match. The message
        ' reports the real number of keys found.
        If KenkokuSetugoCount > 50 Then
            KenkokuSetugoCount = 50
            ' Str puts a leading space before a non-negative number, so 53 appears as " 53"
            ' between the okj() and okk() texts, and lwv() supplies the caption. After the message
            ' the method continues with the capped count.
            MessageBox.Show(okj() & Str(ListBox2.Items.Count) & okk(), lwv(), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End If
        ' The recalculation must run after both tables are fully filled. The redraw comes after it
        ' so it shows the recalculated connections.
        SetugoKeisanAll()

        Call RenderDiagram()

    End Sub
End Class
End Namespace
