' Checks rows of the shared CadData table for overlap with other rows that carry the same value in
' column 8, using SakuzuGosa as the position tolerance. CheckLastLineOverlap and
' CheckLastLineIntersection look only at the newest row, at index LineCount, and compare it with
' the earlier rows. The first compares points in columns 1 and 2 among type-6 rows; the second
' compares segments in columns 1 to 4 among rows of type 74 or 75. On a match each shows a
' warning, clears the newest row and decrements LineCount, so both expect the row to check to sit
' at LineCount. RemoveOverlappingLines sweeps all type-6 rows and zeroes later duplicates in
' place, leaving LineCount unchanged.
Imports System.IO '<---ƒtƒ@ƒCƒ‹“ü o—Íˆ——p

Namespace TaiChk6
Partial Public Class maincad
    Inherits Form


    ''' <summary>
    ''' Rejects the newest row when its point (columns 1 and 2) lies within SakuzuGosa, on both
    ''' axes, of an earlier row whose column 0 is 6 and column 8 equals Kaisu. The newest row's own
    ''' column 0 is not tested. Example: with SakuzuGosa 0.5, a new point (10, 20) against an
    ''' earlier type-6 point (10.3, 19.8) passes both range tests and is removed.
    ''' </summary>
    Private Sub CheckLastLineOverlap()

        Dim i, j As Integer

        ' With fewer than two rows there is nothing earlier to compare with. Rows are indexed from
        ' 1, and the loop stops before LineCount, so the newest row is never compared with itself.
        If StructuralCalc.SharedState.LineCount >= 2 Then
            For i = 1 To StructuralCalc.SharedState.LineCount - 1
                ' The tolerance box is inclusive, so a difference of exactly SakuzuGosa still
                ' counts as a duplicate. Both axes must match.
                If (StructuralCalc.SharedState.CadData(i, 0) = 6 And _
                   StructuralCalc.SharedState.CadData(i, 8) = StructuralCalc.SharedState.Kaisu) AndAlso _
                   (StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 2) >= StructuralCalc.SharedState.CadData(i, 2) - StructuralCalc.SharedState.SakuzuGosa And _
                    StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 2) <= StructuralCalc.SharedState.CadData(i, 2) + StructuralCalc.SharedState.SakuzuGosa) AndAlso _
                   (StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 1) >= StructuralCalc.SharedState.CadData(i, 1) - StructuralCalc.SharedState.SakuzuGosa And _
                    StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 1) <= StructuralCalc.SharedState.CadData(i, 1) + StructuralCalc.SharedState.SakuzuGosa) _
                Then
                    ' The first match is enough; the jump leaves the loop without checking the
                    ' remaining rows.
                    GoTo STEP_CHK_ERROR
                End If
            Next
        End If

        ' Skips the error block when no earlier row matched, leaving the table untouched.
        GoTo STEP_CHK_EXIT

STEP_CHK_ERROR:
        '2–{ˆÈã‚”‚¢‚µ‚Ü‚·Bˆêƒ‰ƒCƒ“‚·‚Á‚»‚è‚³‚ç‚µ‚ÜH
        MessageBox.Show(StructuralCalc.Messages.DuplicatePointMessage(), StructuralCalc.Messages.WarningCaption(), MessageBoxButtons.OK, MessageBoxIcon.Warning)
        ' Clears all 80 columns of the newest row before the count drops, so no value of the
        ' rejected entry remains at that index.
        For j = 0 To 79
            StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, j) = 0
        Next
        ' Decrementing undoes the append, so callers cannot assume LineCount is unchanged after
        ' this call.
        StructuralCalc.SharedState.LineCount = StructuralCalc.SharedState.LineCount - 1

STEP_CHK_EXIT:

    End Sub

    ''' <summary>
    ''' Compares every pair of type-6 rows with equal column 8 values by their point in columns 1
    ''' and 2, within SakuzuGosa. For each later row that duplicates an earlier one, it zeroes the
    ''' later row. The zeroed row stays in the table and LineCount is not reduced. Its column 0
    ''' becomes 0, so it no longer matches as type 6 in the comparisons that follow. No message is
    ''' shown, and column 8 is compared between the two rows rather than with Kaisu.
    ''' </summary>
    Private Sub RemoveOverlappingLines()
        Dim i, j As Integer

        If StructuralCalc.SharedState.LineCount >= 2 Then
            ' Walking i downward, with j always below i, keeps the lowest-indexed row of each
            ' duplicate group. Example: if rows 1 and 3 match, at i=3 the scan reaches j=1 and
            ' clears row 3; at i=2, row 2 is compared only with row 1.
            For i = StructuralCalc.SharedState.LineCount To 2 Step -1
                For j = i - 1 To 1 Step -1
                    If (StructuralCalc.SharedState.CadData(i, 0) = 6 And _
                        StructuralCalc.SharedState.CadData(j, 0) = 6 And _
                        StructuralCalc.SharedState.CadData(i, 8) = StructuralCalc.SharedState.CadData(j, 8)) AndAlso _
                       (StructuralCalc.SharedState.CadData(i, 2) >= StructuralCalc.SharedState.CadData(j, 2) - StructuralCalc.SharedState.SakuzuGosa And _
                        StructuralCalc.SharedState.CadData(i, 2) <= StructuralCalc.SharedState.CadData(j, 2) + StructuralCalc.SharedState.SakuzuGosa) AndAlso _
                       (StructuralCalc.SharedState.CadData(i, 1) >= StructuralCalc.SharedState.CadData(j, 1) - StructuralCalc.SharedState.SakuzuGosa And _
                        StructuralCalc.SharedState.CadData(i, 1) <= StructuralCalc.SharedState.CadData(j, 1) + StructuralCalc.SharedState.SakuzuGosa) _
                   Then
                        ' Leaves the inner loop at the first earlier match, since one match is
                        ' enough to clear row i.
                        GoTo STEP_CHK_ERROR
                    End If
                Next
                ' Reached only when no earlier row matched, so row i is kept.
                GoTo STEP_CHK_NEXT_J
STEP_CHK_ERROR:
                ' Reuses j as the column index, which works only because the jump has already left
                ' the inner loop over rows.
                For j = 0 To 79
                    StructuralCalc.SharedState.CadData(i, j) = 0
                Next
STEP_CHK_NEXT_J:

            Next
        End If

    End Sub

    ''' <summary>
    ''' Rejects the newest row when its segment overlaps the segment of an earlier row whose column
    ''' 0 is 74 or 75 and column 8 equals Kaisu. Columns 1 and 3 act as the x ends and columns 2 and
    ''' 4 as the y ends, as the slope formulas show. Only like pairs are compared: both horizontal,
    ''' both vertical, or both sloped and parallel. A horizontal against a vertical, or two crossing
    ''' sloped segments, are never flagged.
    ''' </summary>
    Private Sub CheckLastLineIntersection()

        Dim i, j As Integer

        ' Declared as Object, so the slope arithmetic and comparisons below are late bound.
        Dim lastSlope, otherSlope As Object

        ' As in CheckLastLineOverlap, a single row has nothing earlier to compare with.
        If StructuralCalc.SharedState.LineCount >= 2 Then
            For i = 1 To StructuralCalc.SharedState.LineCount - 1
                If (StructuralCalc.SharedState.CadData(i, 0) = 74 Or StructuralCalc.SharedState.CadData(i, 0) = 75) And _
                   StructuralCalc.SharedState.CadData(i, 8) = StructuralCalc.SharedState.Kaisu Then

                    '‚RŸŒ³ƒ`ƒFƒbƒN Ü¹Ü°Œ`ÀÔÀ°Ù“¯Žm‚Ì‚‚ç
                    If (StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 2) = StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 4) And _
                       StructuralCalc.SharedState.CadData(i, 2) = StructuralCalc.SharedState.CadData(i, 4)) And _
                       (StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 2) >= StructuralCalc.SharedState.CadData(i, 2) - StructuralCalc.SharedState.SakuzuGosa) And _
                       (StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 2) <= StructuralCalc.SharedState.CadData(i, 2) + StructuralCalc.SharedState.SakuzuGosa) Then

                        ' Both segments are horizontal and on the same y within tolerance. These
                        ' tests read the earlier row's span as column 1 to column 3, so they
                        ' assume its smaller x is stored in column 1. The first two tests catch an
                        ' end of the new segment lying strictly inside the earlier span, shrunk by
                        ' SakuzuGosa at each end, so segments that only touch end to end pass.
                        ' Example: SakuzuGosa 1, earlier span 0 to 10: a new span 10 to 20 passes,
                        ' while 5 to 20 fails because 5 lies within 1 to 9.
                        If (StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 1) >= StructuralCalc.SharedState.CadData(i, 1) + StructuralCalc.SharedState.SakuzuGosa) And _
                           (StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 1) <= StructuralCalc.SharedState.CadData(i, 3) - StructuralCalc.SharedState.SakuzuGosa) Then
                            GoTo STEP_CHK_ERROR
                        End If
                        If (StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 3) >= StructuralCalc.SharedState.CadData(i, 1) + StructuralCalc.SharedState.SakuzuGosa) And _
                           (StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 3) <= StructuralCalc.SharedState.CadData(i, 3) - StructuralCalc.SharedState.SakuzuGosa) Then
                            GoTo STEP_CHK_ERROR
                        End If
                        ' Catches the new segment lying wholly within the earlier span, widened by
                        ' SakuzuGosa. An identical copy is rejected here even though neither of
                        ' its ends is strictly inside.
                        If (StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 1) >= StructuralCalc.SharedState.CadData(i, 1) - StructuralCalc.SharedState.SakuzuGosa) And _
                           (StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 1) <= StructuralCalc.SharedState.CadData(i, 3) + StructuralCalc.SharedState.SakuzuGosa) And _
                           (StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 3) >= StructuralCalc.SharedState.CadData(i, 1) - StructuralCalc.SharedState.SakuzuGosa) And _
                           (StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 3) <= StructuralCalc.SharedState.CadData(i, 3) + StructuralCalc.SharedState.SakuzuGosa) Then
                            GoTo STEP_CHK_ERROR
                        End If
                        ' Reverse containment: the earlier segment lies within the new row's span,
                        ' read as its column 1 to column 3. Example: SakuzuGosa 1, earlier 2 to 8,
                        ' new 0 to 10. Neither new end lies within 3 to 7, but both 2 and 8 lie
                        ' within -1 to 11, so the new row is rejected here.
                        If (StructuralCalc.SharedState.CadData(i, 1) >= StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 1) - StructuralCalc.SharedState.SakuzuGosa) And _
                           (StructuralCalc.SharedState.CadData(i, 1) <= StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 3) + StructuralCalc.SharedState.SakuzuGosa) And _
                           (StructuralCalc.SharedState.CadData(i, 3) >= StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 1) - StructuralCalc.SharedState.SakuzuGosa) And _
                           (StructuralCalc.SharedState.CadData(i, 3) <= StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 3) + StructuralCalc.SharedState.SakuzuGosa) Then
                            GoTo STEP_CHK_ERROR
                        End If

                        '‚RŸŒ³ƒ`ƒFƒbƒN Ü¹Ü°Œ`ÀÔÀ°Ù“¯Žm‚Ì‚‚ç
                    ElseIf (StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 1) = StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 3) And _
                            StructuralCalc.SharedState.CadData(i, 1) = StructuralCalc.SharedState.CadData(i, 3)) And _
                           (StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 1) >= StructuralCalc.SharedState.CadData(i, 1) - StructuralCalc.SharedState.SakuzuGosa) And _
                           (StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 1) <= StructuralCalc.SharedState.CadData(i, 1) + StructuralCalc.SharedState.SakuzuGosa) Then

                        ' Applies the same four tests as the horizontal case to two vertical
                        ' segments on the same x, using the y ends in columns 2 and 4. The spans
                        ' again assume the smaller y is stored in column 2.
                        If (StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 2) >= StructuralCalc.SharedState.CadData(i, 2) + StructuralCalc.SharedState.SakuzuGosa) And _
                           (StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 2) <= StructuralCalc.SharedState.CadData(i, 4) - StructuralCalc.SharedState.SakuzuGosa) Then
                            GoTo STEP_CHK_ERROR
                        End If
                        If (StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 4) >= StructuralCalc.SharedState.CadData(i, 2) + StructuralCalc.SharedState.SakuzuGosa) And _
                           (StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 4) <= StructuralCalc.SharedState.CadData(i, 4) - StructuralCalc.SharedState.SakuzuGosa) Then
                            GoTo STEP_CHK_ERROR
                        End If
                        If (StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 2) >= StructuralCalc.SharedState.CadData(i, 2) - StructuralCalc.SharedState.SakuzuGosa) And _
                           (StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 2) <= StructuralCalc.SharedState.CadData(i, 4) + StructuralCalc.SharedState.SakuzuGosa) And _
                           (StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 4) >= StructuralCalc.SharedState.CadData(i, 2) - StructuralCalc.SharedState.SakuzuGosa) And _
                           (StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 4) <= StructuralCalc.SharedState.CadData(i, 4) + StructuralCalc.SharedState.SakuzuGosa) Then
                            GoTo STEP_CHK_ERROR
                        End If
                        If (StructuralCalc.SharedState.CadData(i, 2) >= StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 2) - StructuralCalc.SharedState.SakuzuGosa) And _
                           (StructuralCalc.SharedState.CadData(i, 2) <= StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 4) + StructuralCalc.SharedState.SakuzuGosa) And _
                           (StructuralCalc.SharedState.CadData(i, 4) >= StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 2) - StructuralCalc.SharedState.SakuzuGosa) And _
                           (StructuralCalc.SharedState.CadData(i, 4) <= StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 4) + StructuralCalc.SharedState.SakuzuGosa) Then
                            GoTo STEP_CHK_ERROR
                        End If

                        '‚RŸŒ³ƒ`ƒFƒbƒNŽOŠpŒ`‚Ì¸Þ€
                    ElseIf (StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 1) <> StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 3) And _
                            StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 2) <> StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 4) And _
                            StructuralCalc.SharedState.CadData(i, 1) <> StructuralCalc.SharedState.CadData(i, 3) And _
                            StructuralCalc.SharedState.CadData(i, 2) <> StructuralCalc.SharedState.CadData(i, 4)) Then

                        ' This branch runs only when neither segment is horizontal or vertical, so
                        ' neither x difference below is zero. Both arms give the same rise over
                        ' run; the arm only sets the order of subtraction by which end has the
                        ' smaller x. Example: ends (10, 10) and (0, 0) take the Else arm and give
                        ' (10-0)/(10-0) = 1.
                        If StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 1) < StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 3) Then
                            lastSlope = (StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 4) - StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 2)) / _
                                (StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 3) - StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 1))
                        Else
                            lastSlope = (StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 2) - StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 4)) / _
                                (StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 1) - StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 3))
                        End If
                        If StructuralCalc.SharedState.CadData(i, 1) < StructuralCalc.SharedState.CadData(i, 3) Then
                            otherSlope = (StructuralCalc.SharedState.CadData(i, 4) - StructuralCalc.SharedState.CadData(i, 2)) / _
                                (StructuralCalc.SharedState.CadData(i, 3) - StructuralCalc.SharedState.CadData(i, 1))
                        Else
                            otherSlope = (StructuralCalc.SharedState.CadData(i, 2) - StructuralCalc.SharedState.CadData(i, 4)) / _
                                (StructuralCalc.SharedState.CadData(i, 1) - StructuralCalc.SharedState.CadData(i, 3))
                        End If
                        ' Segments count as parallel when their slopes differ by at most a fixed
                        ' 0.001, independent of SakuzuGosa. Sloped segments that are not parallel
                        ' are never flagged, even when they cross.
                        If (lastSlope >= otherSlope - 0.001) And (lastSlope <= otherSlope + 0.001) Then

                            '3-1ŒðŽ»“_
                            If (StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 1) >= Math.Min(Val(StructuralCalc.SharedState.CadData(i, 1)), Val(StructuralCalc.SharedState.CadData(i, 3))) + StructuralCalc.SharedState.SakuzuGosa) And _
                               (StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 1) <= Math.Max(Val(StructuralCalc.SharedState.CadData(i, 1)), Val(StructuralCalc.SharedState.CadData(i, 3))) - StructuralCalc.SharedState.SakuzuGosa) Then
                                ' The enclosing test requires the new start's x to lie strictly
                                ' inside the earlier x span, shrunk by SakuzuGosa; Min and Max
                                ' make the order of the ends irrelevant. This test checks that the
                                ' new start lies on the earlier line, predicting y from the
                                ' earlier start point and otherSlope. Example: earlier
                                ' (0,0)-(10,10), new (5,5)-(15,15), SakuzuGosa 1: x 5 lies in 1 to
                                ' 9, predicted y is 5, and 5 lies in 4 to 6, so the new row is
                                ' rejected.
                                If (StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 2) >= ((StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 1) - StructuralCalc.SharedState.CadData(i, 1)) * otherSlope + StructuralCalc.SharedState.CadData(i, 2) - StructuralCalc.SharedState.SakuzuGosa)) And _
                                   (StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 2) <= ((StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 1) - StructuralCalc.SharedState.CadData(i, 1)) * otherSlope + StructuralCalc.SharedState.CadData(i, 2) + StructuralCalc.SharedState.SakuzuGosa)) Then
                                    ' A collinear start point inside the earlier span is enough to
                                    ' reject the new row.
                                    GoTo STEP_CHK_ERROR
                                End If
                            '3-2ŒðŽ»“_
                            ElseIf (StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 3) >= Math.Min(Val(StructuralCalc.SharedState.CadData(i, 1)), Val(StructuralCalc.SharedState.CadData(i, 3))) + StructuralCalc.SharedState.SakuzuGosa) And _
                                   (StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 3) <= Math.Max(Val(StructuralCalc.SharedState.CadData(i, 1)), Val(StructuralCalc.SharedState.CadData(i, 3))) - StructuralCalc.SharedState.SakuzuGosa) Then
                                ' Reached only when the new start's x fell outside the earlier
                                ' span, because the cases form an ElseIf chain. If the start's x
                                ' is inside but off the line, the end is never tried. This tests
                                ' the new end point, columns 3 and 4, against the earlier line in
                                ' the same way.
                                If (StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 4) >= ((StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 3) - StructuralCalc.SharedState.CadData(i, 1)) * otherSlope + StructuralCalc.SharedState.CadData(i, 2) - StructuralCalc.SharedState.SakuzuGosa)) And _
                                   (StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 4) <= ((StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 3) - StructuralCalc.SharedState.CadData(i, 1)) * otherSlope + StructuralCalc.SharedState.CadData(i, 2) + StructuralCalc.SharedState.SakuzuGosa)) Then
                                    GoTo STEP_CHK_ERROR
                                End If
                            '4-1ŒðŽ»“_Ü¹Ü°Œ`
                            ElseIf (StructuralCalc.SharedState.CadData(i, 1) >= Math.Min(Val(StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 1)), Val(StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 3))) - StructuralCalc.SharedState.SakuzuGosa) And _
                                   (StructuralCalc.SharedState.CadData(i, 1) <= Math.Max(Val(StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 1)), Val(StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 3))) + StructuralCalc.SharedState.SakuzuGosa) And _
                                   (StructuralCalc.SharedState.CadData(i, 3) >= Math.Min(Val(StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 1)), Val(StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 3))) - StructuralCalc.SharedState.SakuzuGosa) And _
                                   (StructuralCalc.SharedState.CadData(i, 3) <= Math.Max(Val(StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 1)), Val(StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 3))) + StructuralCalc.SharedState.SakuzuGosa) Then
                                ' Last case: both x ends of the earlier segment lie within the new
                                ' one's widened x span, and the earlier start point is tested
                                ' against the new line using lastSlope. Example: earlier
                                ' (20,20)-(30,30), new (0,0)-(50,50), SakuzuGosa 1: neither new
                                ' end is inside 21 to 29, both 20 and 30 lie in -1 to 51, and
                                ' predicted y 20 matches, so it is rejected. Collinear but
                                ' disjoint spans, such as 0 to 10 against 40 to 50, pass all three
                                ' cases.
                                If (StructuralCalc.SharedState.CadData(i, 2) >= ((StructuralCalc.SharedState.CadData(i, 1) - StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 1)) * lastSlope + StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 2) - StructuralCalc.SharedState.SakuzuGosa)) And _
                                   (StructuralCalc.SharedState.CadData(i, 2) <= ((StructuralCalc.SharedState.CadData(i, 1) - StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 1)) * lastSlope + StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 2) + StructuralCalc.SharedState.SakuzuGosa)) Then
                                    GoTo STEP_CHK_ERROR
                                End If
                            End If

                        End If

                    End If
                End If
            Next
        End If

        ' Keeps the normal path from falling into the error block below.
        Exit Sub

STEP_CHK_ERROR:
        '2–{ˆÈã‚”‚¢‚µ‚Ü‚·Bˆêƒ‰ƒCƒ“‚·‚Á‚»‚è‚³‚ç‚µ‚ÜH
        MessageBox.Show(StructuralCalc.Messages.OverlappingLineMessage(), StructuralCalc.Messages.WarningCaption(), MessageBoxButtons.OK, MessageBoxIcon.Warning)
        ' Same cleanup as in CheckLastLineOverlap: clear all 80 columns of the newest row, then
        ' lower the count, which undoes its append.
        For j = 0 To 79
            StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, j) = 0
        Next
        StructuralCalc.SharedState.LineCount = StructuralCalc.SharedState.LineCount - 1

    End Sub

End Class
End Namespace
