' Cleans up and numbers the drawing data shared through StructuralCalc.SharedState. One routine
' compares CadData rows in pairs and blanks a later row whose segment overlaps an earlier one. It
' handles horizontal, vertical and sloped segments separately and uses SakuzuGosa as the position
' tolerance. The other routine loads SinData values of type 1, then type 2, into ListBox2 and
' writes each row's 1-based position in that list into column 9, counting from the front or the
' back depending on SinGenten. Both routines change the shared arrays in place.
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rows are blanked, not removed, so LineCount stays the same and later code must skip rows
    ''' whose column 0 is 0. The outer loop runs from the last row down and compares each row only
    ''' with rows before it, so of two overlapping segments the one with the higher index is the one
    ''' cleared.
    ''' </summary>
    Private Sub RemoveDuplicateSegments()

        Dim i1, i2 As Integer
        If StructuralCalc.SharedState.LineCount >= 2 Then
            For i1 = StructuralCalc.SharedState.LineCount To 2 Step -1
                For i2 = i1 - 1 To 1 Step -1
                    ' A pair is compared only when both rows have 74 or 75 in column 0 and the
                    ' same value in column 8. Columns 1 and 2 are read as the start point's x and
                    ' y, and columns 3 and 4 as the end point's.
                    If (StructuralCalc.SharedState.CadData(i1, 0) = 74 Or StructuralCalc.SharedState.CadData(i1, 0) = 75) And (StructuralCalc.SharedState.CadData(i2, 0) = 74 Or StructuralCalc.SharedState.CadData(i2, 0) = 75) And _
                       StructuralCalc.SharedState.CadData(i1, 8) = StructuralCalc.SharedState.CadData(i2, 8) Then

                        ' Horizontal case: each row has equal columns 2 and 4, and the two y
                        ' values agree within SakuzuGosa. The range tests below take column 1 of
                        ' row i2 as the low end of its x span and column 3 as the high end.
                        If StructuralCalc.SharedState.CadData(i1, 2) = StructuralCalc.SharedState.CadData(i1, 4) And StructuralCalc.SharedState.CadData(i2, 2) = StructuralCalc.SharedState.CadData(i2, 4) And _
                           StructuralCalc.SharedState.CadData(i1, 2) >= StructuralCalc.SharedState.CadData(i2, 2) - StructuralCalc.SharedState.SakuzuGosa And StructuralCalc.SharedState.CadData(i1, 2) <= StructuralCalc.SharedState.CadData(i2, 2) + StructuralCalc.SharedState.SakuzuGosa Then
                            'yoko
                            If StructuralCalc.SharedState.CadData(i1, 1) >= StructuralCalc.SharedState.CadData(i2, 1) + StructuralCalc.SharedState.SakuzuGosa And StructuralCalc.SharedState.CadData(i1, 1) <= StructuralCalc.SharedState.CadData(i2, 3) - StructuralCalc.SharedState.SakuzuGosa Then
                                ' Reached when i1's start x lies at least SakuzuGosa inside i2's
                                ' span. Example with SakuzuGosa 0.5: i2 spans x 0 to 10 and i1
                                ' spans 3 to 12. Since 3 falls in 0.5..9.5, i1 is cleared even
                                ' though it reaches past i2.
                                GoTo QL1
                            End If
                            If StructuralCalc.SharedState.CadData(i1, 3) >= StructuralCalc.SharedState.CadData(i2, 1) + StructuralCalc.SharedState.SakuzuGosa And StructuralCalc.SharedState.CadData(i1, 3) <= StructuralCalc.SharedState.CadData(i2, 3) - StructuralCalc.SharedState.SakuzuGosa Then
                                GoTo QL1
                            End If
                            ' The first two tests need an endpoint strictly inside i2 by the
                            ' tolerance, while this test and the next accept full containment with
                            ' the span widened by the tolerance.
                            If StructuralCalc.SharedState.CadData(i1, 1) >= StructuralCalc.SharedState.CadData(i2, 1) - StructuralCalc.SharedState.SakuzuGosa And StructuralCalc.SharedState.CadData(i1, 1) <= StructuralCalc.SharedState.CadData(i2, 3) + StructuralCalc.SharedState.SakuzuGosa And _
                               StructuralCalc.SharedState.CadData(i1, 3) >= StructuralCalc.SharedState.CadData(i2, 1) - StructuralCalc.SharedState.SakuzuGosa And StructuralCalc.SharedState.CadData(i1, 3) <= StructuralCalc.SharedState.CadData(i2, 3) + StructuralCalc.SharedState.SakuzuGosa Then
                                GoTo QL1
                            End If
                            ' Even when i2 lies inside i1, it is the covering row i1 that gets
                            ' cleared and i2 that stays.
                            If StructuralCalc.SharedState.CadData(i2, 1) >= StructuralCalc.SharedState.CadData(i1, 1) - StructuralCalc.SharedState.SakuzuGosa And StructuralCalc.SharedState.CadData(i2, 1) <= StructuralCalc.SharedState.CadData(i1, 3) + StructuralCalc.SharedState.SakuzuGosa And _
                               StructuralCalc.SharedState.CadData(i2, 3) >= StructuralCalc.SharedState.CadData(i1, 1) - StructuralCalc.SharedState.SakuzuGosa And StructuralCalc.SharedState.CadData(i2, 3) <= StructuralCalc.SharedState.CadData(i1, 3) + StructuralCalc.SharedState.SakuzuGosa Then
                                GoTo QL1
                            End If
                        ElseIf StructuralCalc.SharedState.CadData(i1, 1) = StructuralCalc.SharedState.CadData(i1, 3) And StructuralCalc.SharedState.CadData(i2, 1) = StructuralCalc.SharedState.CadData(i2, 3) And _
                               StructuralCalc.SharedState.CadData(i1, 1) >= StructuralCalc.SharedState.CadData(i2, 1) - StructuralCalc.SharedState.SakuzuGosa And StructuralCalc.SharedState.CadData(i1, 1) <= StructuralCalc.SharedState.CadData(i2, 1) + StructuralCalc.SharedState.SakuzuGosa Then
                            'tate
                            If StructuralCalc.SharedState.CadData(i1, 2) >= StructuralCalc.SharedState.CadData(i2, 2) + StructuralCalc.SharedState.SakuzuGosa And StructuralCalc.SharedState.CadData(i1, 2) <= StructuralCalc.SharedState.CadData(i2, 4) - StructuralCalc.SharedState.SakuzuGosa Then
                                ' The vertical case repeats the four horizontal tests with the
                                ' roles swapped: columns 1 and 3 must match within SakuzuGosa, and
                                ' the spans come from columns 2 and 4.
                                GoTo QL1
                            End If
                            If StructuralCalc.SharedState.CadData(i1, 4) >= StructuralCalc.SharedState.CadData(i2, 2) + StructuralCalc.SharedState.SakuzuGosa And StructuralCalc.SharedState.CadData(i1, 4) <= StructuralCalc.SharedState.CadData(i2, 4) - StructuralCalc.SharedState.SakuzuGosa Then
                                GoTo QL1
                            End If
                            If StructuralCalc.SharedState.CadData(i1, 2) >= StructuralCalc.SharedState.CadData(i2, 2) - StructuralCalc.SharedState.SakuzuGosa And StructuralCalc.SharedState.CadData(i1, 2) <= StructuralCalc.SharedState.CadData(i2, 4) + StructuralCalc.SharedState.SakuzuGosa And _
                               StructuralCalc.SharedState.CadData(i1, 4) >= StructuralCalc.SharedState.CadData(i2, 2) - StructuralCalc.SharedState.SakuzuGosa And StructuralCalc.SharedState.CadData(i1, 4) <= StructuralCalc.SharedState.CadData(i2, 4) + StructuralCalc.SharedState.SakuzuGosa Then
                                GoTo QL1
                            End If
                            If StructuralCalc.SharedState.CadData(i2, 2) >= StructuralCalc.SharedState.CadData(i1, 2) - StructuralCalc.SharedState.SakuzuGosa And StructuralCalc.SharedState.CadData(i2, 2) <= StructuralCalc.SharedState.CadData(i1, 4) + StructuralCalc.SharedState.SakuzuGosa And _
                               StructuralCalc.SharedState.CadData(i2, 4) >= StructuralCalc.SharedState.CadData(i1, 2) - StructuralCalc.SharedState.SakuzuGosa And StructuralCalc.SharedState.CadData(i2, 4) <= StructuralCalc.SharedState.CadData(i1, 4) + StructuralCalc.SharedState.SakuzuGosa Then
                                GoTo QL1
                            End If
                        ElseIf StructuralCalc.SharedState.CadData(i1, 1) <> StructuralCalc.SharedState.CadData(i1, 3) And StructuralCalc.SharedState.CadData(i1, 2) <> StructuralCalc.SharedState.CadData(i1, 4) And _
                                    StructuralCalc.SharedState.CadData(i2, 1) <> StructuralCalc.SharedState.CadData(i2, 3) And StructuralCalc.SharedState.CadData(i2, 2) <> StructuralCalc.SharedState.CadData(i2, 4) Then

                            'kaku
                            Dim ky1, ky2 As Object
                            ' The sloped case is reached only when neither row is horizontal or
                            ' vertical, so the x difference in these divisions is never zero. Both
                            ' branches give the segment's rise over run.
                            If StructuralCalc.SharedState.CadData(i1, 1) < StructuralCalc.SharedState.CadData(i1, 3) Then
                                ky1 = (StructuralCalc.SharedState.CadData(i1, 4) - StructuralCalc.SharedState.CadData(i1, 2)) / (StructuralCalc.SharedState.CadData(i1, 3) - StructuralCalc.SharedState.CadData(i1, 1))
                            Else
                                ky1 = (StructuralCalc.SharedState.CadData(i1, 2) - StructuralCalc.SharedState.CadData(i1, 4)) / (StructuralCalc.SharedState.CadData(i1, 1) - StructuralCalc.SharedState.CadData(i1, 3))
                            End If
                            If StructuralCalc.SharedState.CadData(i2, 1) < StructuralCalc.SharedState.CadData(i2, 3) Then
                                ky2 = (StructuralCalc.SharedState.CadData(i2, 4) - StructuralCalc.SharedState.CadData(i2, 2)) / (StructuralCalc.SharedState.CadData(i2, 3) - StructuralCalc.SharedState.CadData(i2, 1))
                            Else
                                ky2 = (StructuralCalc.SharedState.CadData(i2, 2) - StructuralCalc.SharedState.CadData(i2, 4)) / (StructuralCalc.SharedState.CadData(i2, 1) - StructuralCalc.SharedState.CadData(i2, 3))
                            End If
                            ' Slopes count as equal within a fixed 0.001, separate from
                            ' SakuzuGosa. Because ky1 and ky2 are declared Object, this comparison
                            ' and the arithmetic below are late-bound.
                            If ky1 >= ky2 - 0.001 And ky1 <= ky2 + 0.001 Then
                                ' Each branch checks one point of one row against the other row's
                                ' line, y = (x − start x) × slope + start y, within SakuzuGosa.
                                ' The branches exclude each other: if i1's start x lies inside
                                ' i2's span but its y misses the line, the end point is not tried.
                                If StructuralCalc.SharedState.CadData(i1, 1) >= StructuralCalc.SharedState.CadData(i2, 1) + StructuralCalc.SharedState.SakuzuGosa And StructuralCalc.SharedState.CadData(i1, 1) <= StructuralCalc.SharedState.CadData(i2, 3) - StructuralCalc.SharedState.SakuzuGosa Then
                                    ' Example: i2 from (0,0) to (10,5) gives ky2 = 0.5. For i1
                                    ' starting at (4,2), the expected y is (4 − 0) × 0.5 + 0 = 2,
                                    ' which matches, so i1 is cleared.
                                    If StructuralCalc.SharedState.CadData(i1, 2) >= ((StructuralCalc.SharedState.CadData(i1, 1) - StructuralCalc.SharedState.CadData(i2, 1)) * ky2 + StructuralCalc.SharedState.CadData(i2, 2) - StructuralCalc.SharedState.SakuzuGosa) And StructuralCalc.SharedState.CadData(i1, 2) <= ((StructuralCalc.SharedState.CadData(i1, 1) - StructuralCalc.SharedState.CadData(i2, 1)) * ky2 + StructuralCalc.SharedState.CadData(i2, 2) + StructuralCalc.SharedState.SakuzuGosa) Then
                                        GoTo QL1
                                    End If

                                ElseIf StructuralCalc.SharedState.CadData(i1, 3) >= StructuralCalc.SharedState.CadData(i2, 1) + StructuralCalc.SharedState.SakuzuGosa And StructuralCalc.SharedState.CadData(i1, 3) <= StructuralCalc.SharedState.CadData(i2, 3) - StructuralCalc.SharedState.SakuzuGosa Then
                                    If StructuralCalc.SharedState.CadData(i1, 4) >= ((StructuralCalc.SharedState.CadData(i1, 3) - StructuralCalc.SharedState.CadData(i2, 1)) * ky2 + StructuralCalc.SharedState.CadData(i2, 2) - StructuralCalc.SharedState.SakuzuGosa) And StructuralCalc.SharedState.CadData(i1, 4) <= ((StructuralCalc.SharedState.CadData(i1, 3) - StructuralCalc.SharedState.CadData(i2, 1)) * ky2 + StructuralCalc.SharedState.CadData(i2, 2) + StructuralCalc.SharedState.SakuzuGosa) Then
                                        GoTo QL1
                                    End If

                                ElseIf (StructuralCalc.SharedState.CadData(i2, 1) >= StructuralCalc.SharedState.CadData(i1, 1) - StructuralCalc.SharedState.SakuzuGosa And StructuralCalc.SharedState.CadData(i2, 1) <= StructuralCalc.SharedState.CadData(i1, 3) + StructuralCalc.SharedState.SakuzuGosa And _
                                   StructuralCalc.SharedState.CadData(i2, 3) >= StructuralCalc.SharedState.CadData(i1, 1) - StructuralCalc.SharedState.SakuzuGosa And StructuralCalc.SharedState.CadData(i2, 3) <= StructuralCalc.SharedState.CadData(i1, 3) + StructuralCalc.SharedState.SakuzuGosa) AndAlso _
                                   (StructuralCalc.SharedState.CadData(i2, 2) >= ((StructuralCalc.SharedState.CadData(i2, 1) - StructuralCalc.SharedState.CadData(i1, 1)) * ky1 + StructuralCalc.SharedState.CadData(i1, 2) - StructuralCalc.SharedState.SakuzuGosa) And StructuralCalc.SharedState.CadData(i2, 2) <= ((StructuralCalc.SharedState.CadData(i2, 1) - StructuralCalc.SharedState.CadData(i1, 1)) * ky1 + StructuralCalc.SharedState.CadData(i1, 2) + StructuralCalc.SharedState.SakuzuGosa)) Then
                                    ' Here i2 lies within i1's x span, and i2's start point is
                                    ' tested against i1's line using ky1. As in the other cases,
                                    ' i1 is the row cleared.
                                    GoTo QL1
                                End If
                            End If

                        End If

                    End If
                    ' A pair that passes none of the tests skips the clearing step and moves on to
                    ' the next earlier row.
                    Continue For
QL1:
                    ' Clears columns 0 through 79 of row i1, reusing i2 as the column counter.
                    ' With column 0 now 0, the row fails the 74/75 test in every later comparison,
                    ' so it is neither checked again nor used to clear another row.
                    i2 = 0
                    Do
                        StructuralCalc.SharedState.CadData(i1, i2) = 0
                        i2 += 1
                    Loop While i2 <= 79
                Next
            Next

        End If


    End Sub

    ''' <summary>
    ''' Sets column 9 of each SinData row of type 1 or 2 to a 1-based rank from ListBox2. Type 1
    ''' rows are matched on column 1 and type 2 rows on column 2, each within SakuzuGosa. Unmatched
    ''' rows keep whatever column 9 already held.
    ''' </summary>
    Private Sub MatchSinData()

        Dim i, i2 As Integer

        ' With no rows, the routine returns before touching ListBox2.
        If StructuralCalc.SharedState.SinCount = 0 Then Exit Sub
        ' ListBox2 is a scratch list whose order decides the ranks; the code here adds values in
        ' SinData row order.
        ListBox2.Items.Clear()
        For i = 1 To StructuralCalc.SharedState.SinCount
            If StructuralCalc.SharedState.SinData(i, 0) = 1 Then
                ' Values are stored as value × 10 + 500000 and decoded below as (Val(text) −
                ' 500000) / 10. For example, 12.5 is stored as 500125 and read back as 12.5.
                ListBox2.Items.Add(StructuralCalc.SharedState.SinData(i, 1) * 10 + 500000)
            End If
        Next
        ' A non-zero item count converts to True.
        If ListBox2.Items.Count Then
            ' SinGenten 0 or 1 ranks type 1 rows from the front of the list, and 2 or 3 from the
            ' back. Any other value leaves type 1 rows unranked.
            If StructuralCalc.SharedState.SinGenten = 0 Or StructuralCalc.SharedState.SinGenten = 1 Then
                For i2 = 0 To ListBox2.Items.Count - 1
                    For i = 1 To StructuralCalc.SharedState.SinCount
                        ' Every row within SakuzuGosa of the entry gets that entry's rank, so rows
                        ' with near-equal values share a rank. A row close to several entries
                        ' keeps the rank of the last entry checked.
                        If StructuralCalc.SharedState.SinData(i, 0) = 1 And StructuralCalc.SharedState.SinData(i, 1) - StructuralCalc.SharedState.SakuzuGosa <= (Val(ListBox2.Items(i2).ToString) - 500000) / 10 And StructuralCalc.SharedState.SinData(i, 1) + StructuralCalc.SharedState.SakuzuGosa >= (Val(ListBox2.Items(i2).ToString) - 500000) / 10 Then
                            StructuralCalc.SharedState.SinData(i, 9) = i2 + 1
                        End If
                    Next
                Next

            ElseIf StructuralCalc.SharedState.SinGenten = 2 Or StructuralCalc.SharedState.SinGenten = 3 Then

                For i2 = 0 To ListBox2.Items.Count - 1
                    For i = 1 To StructuralCalc.SharedState.SinCount
                        ' The entry at Count − 1 − i2 is read, so the last list entry gets rank 1.
                        ' With three entries, i2 = 0 reads index 2.
                        If StructuralCalc.SharedState.SinData(i, 0) = 1 And StructuralCalc.SharedState.SinData(i, 1) - StructuralCalc.SharedState.SakuzuGosa <= (Val(ListBox2.Items(ListBox2.Items.Count - 1 - i2).ToString) - 500000) / 10 And StructuralCalc.SharedState.SinData(i, 1) + StructuralCalc.SharedState.SakuzuGosa >= (Val(ListBox2.Items(ListBox2.Items.Count - 1 - i2).ToString) - 500000) / 10 Then
                            StructuralCalc.SharedState.SinData(i, 9) = i2 + 1
                        End If
                    Next
                Next
            End If
        End If
        ' The list is emptied and refilled with type 2 values, so the two types are numbered from
        ' 1 independently.
        ListBox2.Items.Clear()

        For i = 1 To StructuralCalc.SharedState.SinCount
            If StructuralCalc.SharedState.SinData(i, 0) = 2 Then
                ListBox2.Items.Add(StructuralCalc.SharedState.SinData(i, 2) * 10 + 500000)
            End If
        Next

        If ListBox2.Items.Count Then
            ' For type 2 rows the pairing differs: SinGenten 0 or 3 counts from the front, and 1
            ' or 2 from the back.
            If StructuralCalc.SharedState.SinGenten = 0 Or StructuralCalc.SharedState.SinGenten = 3 Then
                For i2 = 0 To ListBox2.Items.Count - 1
                    For i = 1 To StructuralCalc.SharedState.SinCount
                        If StructuralCalc.SharedState.SinData(i, 0) = 2 And StructuralCalc.SharedState.SinData(i, 2) - StructuralCalc.SharedState.SakuzuGosa <= (Val(ListBox2.Items(i2).ToString) - 500000) / 10 And StructuralCalc.SharedState.SinData(i, 2) + StructuralCalc.SharedState.SakuzuGosa >= (Val(ListBox2.Items(i2).ToString) - 500000) / 10 Then
                            StructuralCalc.SharedState.SinData(i, 9) = i2 + 1
                        End If
                    Next

                Next
            ElseIf StructuralCalc.SharedState.SinGenten = 1 Or StructuralCalc.SharedState.SinGenten = 2 Then
                ' Uses the same reversed indexing as for type 1. ListBox2 still holds the type 2
                ' values when the routine returns.
                For i2 = 0 To ListBox2.Items.Count - 1
                    For i = 1 To StructuralCalc.SharedState.SinCount
                        If StructuralCalc.SharedState.SinData(i, 0) = 2 And StructuralCalc.SharedState.SinData(i, 2) - StructuralCalc.SharedState.SakuzuGosa <= (Val(ListBox2.Items(ListBox2.Items.Count - 1 - i2).ToString) - 500000) / 10 And StructuralCalc.SharedState.SinData(i, 2) + StructuralCalc.SharedState.SakuzuGosa >= (Val(ListBox2.Items(ListBox2.Items.Count - 1 - i2).ToString) - 500000) / 10 Then
                            StructuralCalc.SharedState.SinData(i, 9) = i2 + 1
                        End If
                    Next
                Next
            End If
        End If

    End Sub

End Class
End Namespace
