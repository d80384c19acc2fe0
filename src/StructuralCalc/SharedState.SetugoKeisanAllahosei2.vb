' Assigns a value to column 7 of every row of the shared KenkokuSetugo2 table from that row's
' columns 2 to 5, then calls SetugoKeisanAllahosei21 once per row. Columns 3 and 5 hold codes that
' are compared against fixed sets, and columns 2 and 4 hold values that are compared against
' half-step numbers tied to those codes. When one code column is 0, 20 or 30, the row gets a
' signed result from the other column alone. Otherwise the pair of codes picks a branch that
' writes 0, 0.5, 1, 2, 2.5 or 4. The table, the row count KenkokuSetugoCount and the row index
' MMeasure are all module-level state, and MMeasure is set to each row just before the per-row
' call.
Namespace StructuralCalc
Partial Module SharedState
    ''' <summary>
    ''' Makes one pass over the rows, and each row's column 7 depends only on its own columns 2 to
    ''' 5. A row that matches none of the top-level branches keeps whatever column 7 held before.
    ''' Both code columns being 0 is one such case: the first branch needs column 3 to be non-zero,
    ''' the second needs column 5 to be non-zero, and no later branch lists 0. Column 3 = 3 with
    ''' column 5 = 3 is another.
    ''' </summary>
    Public Sub SetugoKeisanAllahosei2()

        ' Current row; the same number is copied into MMeasure before each call.
        Dim iop As Integer


        ' Rows are 1-based and run up to KenkokuSetugoCount inclusive, so the table's second
        ' dimension must reach index 7. If KenkokuSetugoCount is 0 or less, the body never runs
        ' and SetugoKeisanAllahosei21 is not called.
        For iop = 1 To KenkokuSetugoCount

            ' The top-level ElseIf chain is tested in order, and only the first matching branch
            ' writes column 7, so a code pair listed in two branches takes the earlier one. Within
            ' a condition, And binds tighter than Or, so A And B Or C And D reads as (A And B) Or
            ' (C And D). This branch takes a non-zero column-3 code with a column-5 code of 0, 20
            ' or 30, and grades from columns 3 and 2 only.
            If KenkokuSetugo2(iop, 3) <> 0 And (KenkokuSetugo2(iop, 5) = 0 Or KenkokuSetugo2(iop, 5) = 20 Or KenkokuSetugo2(iop, 5) = 30) Then
                ' Codes 1 and 5 give negative results and codes 2 and 6 give positive ones. For
                ' codes 1 and 2, column 2 of 1.5 or 2 gives magnitude 0.5 and 3 gives 2; codes 5
                ' and 6 use steps shifted up by 0.5 (2 or 2.5, then 3.5). Example: column 3 = 2
                ' with column 2 = 3 gives 2, and column 3 = 1 with the same value gives -2.
                ' Matching is exact equality, so a value like 2.4 hits no step and gets 0.
                If KenkokuSetugo2(iop, 3) = 1 And (KenkokuSetugo2(iop, 2) = 1.5 Or KenkokuSetugo2(iop, 2) = 2) Then
                    KenkokuSetugo2(iop, 7) = -0.5
                ElseIf KenkokuSetugo2(iop, 3) = 1 And (KenkokuSetugo2(iop, 2) = 3) Then
                    KenkokuSetugo2(iop, 7) = -2
                ElseIf KenkokuSetugo2(iop, 3) = 5 And (KenkokuSetugo2(iop, 2) = 2 Or KenkokuSetugo2(iop, 2) = 2.5) Then
                    KenkokuSetugo2(iop, 7) = -0.5
                ElseIf KenkokuSetugo2(iop, 3) = 5 And (KenkokuSetugo2(iop, 2) = 3.5) Then
                    KenkokuSetugo2(iop, 7) = -2
                ElseIf KenkokuSetugo2(iop, 3) = 2 And (KenkokuSetugo2(iop, 2) = 1.5 Or KenkokuSetugo2(iop, 2) = 2) Then
                    KenkokuSetugo2(iop, 7) = 0.5
                ElseIf KenkokuSetugo2(iop, 3) = 2 And (KenkokuSetugo2(iop, 2) = 3) Then
                    KenkokuSetugo2(iop, 7) = 2
                ElseIf KenkokuSetugo2(iop, 3) = 6 And (KenkokuSetugo2(iop, 2) = 2 Or KenkokuSetugo2(iop, 2) = 2.5) Then
                    KenkokuSetugo2(iop, 7) = 0.5
                ElseIf KenkokuSetugo2(iop, 3) = 6 And (KenkokuSetugo2(iop, 2) = 3.5) Then
                    KenkokuSetugo2(iop, 7) = 2
                Else
                    ' Resets column 7 to 0 for every other code or value, including codes 31 to
                    ' 43. It must come before the two blocks below, which only assign on a match.
                    ' Placed after them it would wipe their results, and without it an older
                    ' column-7 value would survive for unmatched rows.
                    KenkokuSetugo2(iop, 7) = 0
                End If

                ' Codes 31, 34 and 37 are negative and 32, 35 and 38 positive, and the magnitude
                ' depends on the code alone, not on column 2. Example: column 3 = 31 first falls
                ' to the Else above and gets 0, then this block overwrites it with -0.5; column 3
                ' = 38 ends as 2.
                If KenkokuSetugo2(iop, 3) = 31 Or KenkokuSetugo2(iop, 3) = 34 Then
                    KenkokuSetugo2(iop, 7) = -0.5
                ElseIf KenkokuSetugo2(iop, 3) = 37 Then
                    KenkokuSetugo2(iop, 7) = -2
                ElseIf KenkokuSetugo2(iop, 3) = 32 Or KenkokuSetugo2(iop, 3) = 35 Then
                    KenkokuSetugo2(iop, 7) = 0.5
                ElseIf KenkokuSetugo2(iop, 3) = 38 Then
                    KenkokuSetugo2(iop, 7) = 2
                End If

                ' Codes 40 and 42 are negative and 41 and 43 positive, with the magnitude set by
                ' column 2. For 40 and 41, a value of 2.5, 3 or 3.5 gives 0.5 and 4 gives 2; for
                ' 42 and 43, 3 or 3.5 gives 0.5 and 4.5 gives 2. Any other value, such as column 3
                ' = 40 with column 2 = 2, matches nothing here and keeps the 0 from the first
                ' block.
                If KenkokuSetugo2(iop, 3) = 40 And (KenkokuSetugo2(iop, 2) = 2.5 Or KenkokuSetugo2(iop, 2) = 3 Or KenkokuSetugo2(iop, 2) = 3.5) Then
                    KenkokuSetugo2(iop, 7) = -0.5
                ElseIf KenkokuSetugo2(iop, 3) = 40 And (KenkokuSetugo2(iop, 2) = 4) Then
                    KenkokuSetugo2(iop, 7) = -2
                ElseIf KenkokuSetugo2(iop, 3) = 42 And (KenkokuSetugo2(iop, 2) = 3 Or KenkokuSetugo2(iop, 2) = 3.5) Then
                    KenkokuSetugo2(iop, 7) = -0.5
                ElseIf KenkokuSetugo2(iop, 3) = 42 And (KenkokuSetugo2(iop, 2) = 4.5) Then
                    KenkokuSetugo2(iop, 7) = -2
                ElseIf KenkokuSetugo2(iop, 3) = 41 And (KenkokuSetugo2(iop, 2) = 2.5 Or KenkokuSetugo2(iop, 2) = 3 Or KenkokuSetugo2(iop, 2) = 3.5) Then
                    KenkokuSetugo2(iop, 7) = 0.5
                ElseIf KenkokuSetugo2(iop, 3) = 41 And (KenkokuSetugo2(iop, 2) = 4) Then
                    KenkokuSetugo2(iop, 7) = 2
                ElseIf KenkokuSetugo2(iop, 3) = 43 And (KenkokuSetugo2(iop, 2) = 3 Or KenkokuSetugo2(iop, 2) = 3.5) Then
                    KenkokuSetugo2(iop, 7) = 0.5
                ElseIf KenkokuSetugo2(iop, 3) = 43 And (KenkokuSetugo2(iop, 2) = 4.5) Then
                    KenkokuSetugo2(iop, 7) = 2
                End If

            ElseIf ((KenkokuSetugo2(iop, 3) = 0 Or KenkokuSetugo2(iop, 3) = 20 Or KenkokuSetugo2(iop, 3) = 30) And KenkokuSetugo2(iop, 5) <> 0) Then
                ' Mirrors the branch above for a column-3 code of 0, 20 or 30 with a non-zero
                ' column-5 code: columns 5 and 4 replace columns 3 and 2, and every sign is
                ' reversed. Example: column 5 = 1 with column 4 = 3 gives 2, where column 3 = 1
                ' with column 2 = 3 gave -2. Rows with 20 or 30 in both columns never reach here,
                ' because the first branch takes them.
                If KenkokuSetugo2(iop, 5) = 1 And (KenkokuSetugo2(iop, 4) = 1.5 Or KenkokuSetugo2(iop, 4) = 2) Then
                    KenkokuSetugo2(iop, 7) = 0.5
                ElseIf KenkokuSetugo2(iop, 5) = 1 And (KenkokuSetugo2(iop, 4) = 3) Then
                    KenkokuSetugo2(iop, 7) = 2
                ElseIf KenkokuSetugo2(iop, 5) = 5 And (KenkokuSetugo2(iop, 4) = 2 Or KenkokuSetugo2(iop, 4) = 2.5) Then
                    KenkokuSetugo2(iop, 7) = 0.5
                ElseIf KenkokuSetugo2(iop, 5) = 5 And (KenkokuSetugo2(iop, 4) = 3.5) Then
                    KenkokuSetugo2(iop, 7) = 2
                ElseIf KenkokuSetugo2(iop, 5) = 2 And (KenkokuSetugo2(iop, 4) = 1.5 Or KenkokuSetugo2(iop, 4) = 2) Then
                    KenkokuSetugo2(iop, 7) = -0.5
                ElseIf KenkokuSetugo2(iop, 5) = 2 And (KenkokuSetugo2(iop, 4) = 3) Then
                    KenkokuSetugo2(iop, 7) = -2
                ElseIf KenkokuSetugo2(iop, 5) = 6 And (KenkokuSetugo2(iop, 4) = 2 Or KenkokuSetugo2(iop, 4) = 2.5) Then
                    KenkokuSetugo2(iop, 7) = -0.5
                ElseIf KenkokuSetugo2(iop, 5) = 6 And (KenkokuSetugo2(iop, 4) = 3.5) Then
                    KenkokuSetugo2(iop, 7) = -2
                Else
                    ' Same reset-then-override order as on the column-3 side: this Else must stay
                    ' ahead of the two blocks below, which only assign on a match.
                    KenkokuSetugo2(iop, 7) = 0
                End If

                ' On this side codes 31 and 34 give 0.5 and 37 gives 2, while 32, 35 and 38 are
                ' negative; column 4 is not consulted.
                If KenkokuSetugo2(iop, 5) = 31 Or KenkokuSetugo2(iop, 5) = 34 Then
                    KenkokuSetugo2(iop, 7) = 0.5
                ElseIf KenkokuSetugo2(iop, 5) = 37 Then
                    KenkokuSetugo2(iop, 7) = 2
                ElseIf KenkokuSetugo2(iop, 5) = 32 Or KenkokuSetugo2(iop, 5) = 35 Then
                    KenkokuSetugo2(iop, 7) = -0.5
                ElseIf KenkokuSetugo2(iop, 5) = 38 Then
                    KenkokuSetugo2(iop, 7) = -2
                End If

                ' Same value steps as the column-3 side (2.5 to 4 for codes 40 and 41, 3 to 4.5
                ' for 42 and 43), but now 40 and 42 are positive and 41 and 43 negative.
                If KenkokuSetugo2(iop, 5) = 40 And (KenkokuSetugo2(iop, 4) = 2.5 Or KenkokuSetugo2(iop, 4) = 3 Or KenkokuSetugo2(iop, 4) = 3.5) Then
                    KenkokuSetugo2(iop, 7) = 0.5
                ElseIf KenkokuSetugo2(iop, 5) = 40 And (KenkokuSetugo2(iop, 4) = 4) Then
                    KenkokuSetugo2(iop, 7) = 2
                ElseIf KenkokuSetugo2(iop, 5) = 42 And (KenkokuSetugo2(iop, 4) = 3 Or KenkokuSetugo2(iop, 4) = 3.5) Then
                    KenkokuSetugo2(iop, 7) = 0.5
                ElseIf KenkokuSetugo2(iop, 5) = 42 And (KenkokuSetugo2(iop, 4) = 4.5) Then
                    KenkokuSetugo2(iop, 7) = 2
                ElseIf KenkokuSetugo2(iop, 5) = 41 And (KenkokuSetugo2(iop, 4) = 2.5 Or KenkokuSetugo2(iop, 4) = 3 Or KenkokuSetugo2(iop, 4) = 3.5) Then
                    KenkokuSetugo2(iop, 7) = -0.5
                ElseIf KenkokuSetugo2(iop, 5) = 41 And (KenkokuSetugo2(iop, 4) = 4) Then
                    KenkokuSetugo2(iop, 7) = -2
                ElseIf KenkokuSetugo2(iop, 5) = 43 And (KenkokuSetugo2(iop, 4) = 3 Or KenkokuSetugo2(iop, 4) = 3.5) Then
                    KenkokuSetugo2(iop, 7) = -0.5
                ElseIf KenkokuSetugo2(iop, 5) = 43 And (KenkokuSetugo2(iop, 4) = 4.5) Then
                    KenkokuSetugo2(iop, 7) = -2
                End If

            ElseIf (KenkokuSetugo2(iop, 3) = 1 Or KenkokuSetugo2(iop, 3) = 5 Or KenkokuSetugo2(iop, 3) = 31 Or KenkokuSetugo2(iop, 3) = 34 Or KenkokuSetugo2(iop, 3) = 37 Or KenkokuSetugo2(iop, 3) = 40 Or KenkokuSetugo2(iop, 3) = 42) And
                    (KenkokuSetugo2(iop, 5) = 2 Or KenkokuSetugo2(iop, 5) = 6 Or KenkokuSetugo2(iop, 5) = 10 Or KenkokuSetugo2(iop, 5) = 13 Or KenkokuSetugo2(iop, 5) = 15 Or KenkokuSetugo2(iop, 5) = 17 Or KenkokuSetugo2(iop, 5) = 32 Or KenkokuSetugo2(iop, 5) = 35 Or KenkokuSetugo2(iop, 5) = 38 Or KenkokuSetugo2(iop, 5) = 41 Or KenkokuSetugo2(iop, 5) = 43) Then
                ' Column 3 holds a code that is negative in the one-sided branch (1, 5, 31, 34,
                ' 37, 40, 42). Column 5 holds a code that is negative on its own side (2, 6, 32,
                ' 35, 38, 41, 43) or is 10, 13, 15 or 17. The result is 0 whatever columns 2 and 4
                ' hold. Because this branch comes first, these pairs never reach the graded
                ' branches below; column 3 = 1, column 5 = 2, column 2 = 3 gives 0 here.
                KenkokuSetugo2(iop, 7) = 0

            ElseIf (KenkokuSetugo2(iop, 3) = 1 Or KenkokuSetugo2(iop, 3) = 2 Or KenkokuSetugo2(iop, 3) = 5 Or KenkokuSetugo2(iop, 3) = 6) And (KenkokuSetugo2(iop, 5) = 1 Or KenkokuSetugo2(iop, 5) = 2 Or KenkokuSetugo2(iop, 5) = 5 Or KenkokuSetugo2(iop, 5) = 6) Then
                ' Both codes are in 1, 2, 5 or 6, minus the pairs zeroed above, so either column 3
                ' is 2 or 6 or column 5 is 1 or 5. A side is high when its value is 3 or 3.5, and
                ' low when it is 1 with code 1 or 2, or 1.5 with code 5 or 6; otherwise it is
                ' middle. The tests run in order: both high gives 4, both low 0, high with low 2,
                ' one low 0.5, one high 2.5, else 1.
                If (KenkokuSetugo2(iop, 2) = 3 Or KenkokuSetugo2(iop, 2) = 3.5) And (KenkokuSetugo2(iop, 4) = 3 Or KenkokuSetugo2(iop, 4) = 3.5) Then
                    KenkokuSetugo2(iop, 7) = 4
                ElseIf (KenkokuSetugo2(iop, 2) = 1 And (KenkokuSetugo2(iop, 3) = 1 Or KenkokuSetugo2(iop, 3) = 2) Or
                    KenkokuSetugo2(iop, 2) = 1.5 And (KenkokuSetugo2(iop, 3) = 5 Or KenkokuSetugo2(iop, 3) = 6)) And
                    (KenkokuSetugo2(iop, 4) = 1 And (KenkokuSetugo2(iop, 5) = 1 Or KenkokuSetugo2(iop, 5) = 2) Or
                    KenkokuSetugo2(iop, 4) = 1.5 And (KenkokuSetugo2(iop, 5) = 5 Or KenkokuSetugo2(iop, 5) = 6)) Then
                    ' Example: column 3 = 5 with column 2 = 1.5 and column 5 = 1 with column 4 = 1
                    ' are both low, giving 0.
                    KenkokuSetugo2(iop, 7) = 0
                ElseIf ((KenkokuSetugo2(iop, 2) = 3 Or KenkokuSetugo2(iop, 2) = 3.5) And
                    (KenkokuSetugo2(iop, 4) = 1 And (KenkokuSetugo2(iop, 5) = 1 Or KenkokuSetugo2(iop, 5) = 2) Or
                    KenkokuSetugo2(iop, 4) = 1.5 And (KenkokuSetugo2(iop, 5) = 5 Or KenkokuSetugo2(iop, 5) = 6))) Or
                    ((KenkokuSetugo2(iop, 4) = 3 Or KenkokuSetugo2(iop, 4) = 3.5) And
                    (KenkokuSetugo2(iop, 2) = 1 And (KenkokuSetugo2(iop, 3) = 1 Or KenkokuSetugo2(iop, 3) = 2) Or
                    KenkokuSetugo2(iop, 2) = 1.5 And (KenkokuSetugo2(iop, 3) = 5 Or KenkokuSetugo2(iop, 3) = 6))) Then
                    ' Example: column 3 = 2 with column 2 = 3 (high) and column 5 = 5 with column
                    ' 4 = 1.5 (low) fails the two tests above and matches here, giving 2.
                    KenkokuSetugo2(iop, 7) = 2
                ElseIf (KenkokuSetugo2(iop, 2) = 1 And (KenkokuSetugo2(iop, 3) = 1 Or KenkokuSetugo2(iop, 3) = 2) Or
                    KenkokuSetugo2(iop, 2) = 1.5 And (KenkokuSetugo2(iop, 3) = 5 Or KenkokuSetugo2(iop, 3) = 6)) Or
                    (KenkokuSetugo2(iop, 4) = 1 And (KenkokuSetugo2(iop, 5) = 1 Or KenkokuSetugo2(iop, 5) = 2) Or
                    KenkokuSetugo2(iop, 4) = 1.5 And (KenkokuSetugo2(iop, 5) = 5 Or KenkokuSetugo2(iop, 5) = 6)) Then
                    ' Example: column 3 = 2 with column 2 = 1 (low) and column 5 = 6 with column 4
                    ' = 2 (middle) gives 0.5.
                    KenkokuSetugo2(iop, 7) = 0.5
                ElseIf (KenkokuSetugo2(iop, 2) = 3 Or KenkokuSetugo2(iop, 2) = 3.5) Or (KenkokuSetugo2(iop, 4) = 3 Or KenkokuSetugo2(iop, 4) = 3.5) Then
                    KenkokuSetugo2(iop, 7) = 2.5
                Else
                    ' Both sides are middle here. Column 3 = 1 with column 2 = 1.5 is middle, not
                    ' low, because 1.5 counts as low only for codes 5 and 6. Paired with column 5
                    ' = 1 and column 4 = 2, it gives 1.
                    KenkokuSetugo2(iop, 7) = 1
                End If

            ElseIf (KenkokuSetugo2(iop, 3) = 1 Or KenkokuSetugo2(iop, 3) = 2 Or KenkokuSetugo2(iop, 3) = 5 Or KenkokuSetugo2(iop, 3) = 6) And
                    (KenkokuSetugo2(iop, 5) = 31 Or KenkokuSetugo2(iop, 5) = 32 Or KenkokuSetugo2(iop, 5) = 34 Or KenkokuSetugo2(iop, 5) = 35 Or KenkokuSetugo2(iop, 5) = 37 Or KenkokuSetugo2(iop, 5) = 38) Then
                ' Column 3 is 1, 2, 5 or 6, and column 5 is 31, 32, 34, 35, 37 or 38, minus the
                ' pairs zeroed above, so codes 1 and 5 arrive only with 31, 34 or 37. Column 3 is
                ' rated from column 2 as in the previous branch. Column 5 counts only as high, at
                ' 37 or 38, and never as low, so this branch yields 4, 2, 0.5, 2.5 or 1 but never
                ' 0.
                If (KenkokuSetugo2(iop, 2) = 3 Or KenkokuSetugo2(iop, 2) = 3.5) And (KenkokuSetugo2(iop, 5) = 37 Or KenkokuSetugo2(iop, 5) = 38) Then
                    KenkokuSetugo2(iop, 7) = 4
                ElseIf (KenkokuSetugo2(iop, 2) = 1 And (KenkokuSetugo2(iop, 3) = 1 Or KenkokuSetugo2(iop, 3) = 2) Or
                    KenkokuSetugo2(iop, 2) = 1.5 And (KenkokuSetugo2(iop, 3) = 5 Or KenkokuSetugo2(iop, 3) = 6)) And
                    (KenkokuSetugo2(iop, 5) = 37 Or KenkokuSetugo2(iop, 5) = 38) Then
                    KenkokuSetugo2(iop, 7) = 2
                ElseIf (KenkokuSetugo2(iop, 2) = 1 And (KenkokuSetugo2(iop, 3) = 1 Or KenkokuSetugo2(iop, 3) = 2) Or
                    KenkokuSetugo2(iop, 2) = 1.5 And (KenkokuSetugo2(iop, 3) = 5 Or KenkokuSetugo2(iop, 3) = 6)) Then
                    ' A low column 3 with column 5 of 31, 32, 34 or 35 gives 0.5. Example: column
                    ' 3 = 5, column 2 = 1.5, column 5 = 31.
                    KenkokuSetugo2(iop, 7) = 0.5
                ElseIf (KenkokuSetugo2(iop, 2) = 3 Or KenkokuSetugo2(iop, 2) = 3.5) Or (KenkokuSetugo2(iop, 5) = 37 Or KenkokuSetugo2(iop, 5) = 38) Then
                    KenkokuSetugo2(iop, 7) = 2.5
                Else
                    KenkokuSetugo2(iop, 7) = 1
                End If

            ElseIf (KenkokuSetugo2(iop, 3) = 1 Or KenkokuSetugo2(iop, 3) = 2 Or KenkokuSetugo2(iop, 3) = 5 Or KenkokuSetugo2(iop, 3) = 6) And
                    (KenkokuSetugo2(iop, 5) = 40 Or KenkokuSetugo2(iop, 5) = 41 Or KenkokuSetugo2(iop, 5) = 42 Or KenkokuSetugo2(iop, 5) = 43) Then
                ' Column 5 is 40 to 43 and is rated from column 4. It is high at 4 with code 40 or
                ' 41, or 4.5 with 42 or 43, and low at 2 with 40 or 41, or 2.5 with 42 or 43.
                ' Column 3 is rated as in the 1, 2, 5, 6 pairing, and the same test order yields
                ' 4, 0, 2, 0.5, 2.5 or 1. Codes 1 and 5 arrive only with 40 or 42, since 41 and 43
                ' were zeroed earlier.
                If (KenkokuSetugo2(iop, 2) = 3 Or KenkokuSetugo2(iop, 2) = 3.5) And
                    (KenkokuSetugo2(iop, 4) = 4 And (KenkokuSetugo2(iop, 5) = 40 Or KenkokuSetugo2(iop, 5) = 41) Or
                    KenkokuSetugo2(iop, 4) = 4.5 And (KenkokuSetugo2(iop, 5) = 42 Or KenkokuSetugo2(iop, 5) = 43)) Then
                    KenkokuSetugo2(iop, 7) = 4
                ElseIf (KenkokuSetugo2(iop, 2) = 1 And (KenkokuSetugo2(iop, 3) = 1 Or KenkokuSetugo2(iop, 3) = 2) Or
                    KenkokuSetugo2(iop, 2) = 1.5 And (KenkokuSetugo2(iop, 3) = 5 Or KenkokuSetugo2(iop, 3) = 6)) And
                    (KenkokuSetugo2(iop, 4) = 2 And (KenkokuSetugo2(iop, 5) = 40 Or KenkokuSetugo2(iop, 5) = 41) Or
                    KenkokuSetugo2(iop, 4) = 2.5 And (KenkokuSetugo2(iop, 5) = 42 Or KenkokuSetugo2(iop, 5) = 43)) Then
                    KenkokuSetugo2(iop, 7) = 0
                ElseIf ((KenkokuSetugo2(iop, 2) = 3 Or KenkokuSetugo2(iop, 2) = 3.5) And
                    (KenkokuSetugo2(iop, 4) = 2 And (KenkokuSetugo2(iop, 5) = 40 Or KenkokuSetugo2(iop, 5) = 41) Or
                    KenkokuSetugo2(iop, 4) = 2.5 And (KenkokuSetugo2(iop, 5) = 42 Or KenkokuSetugo2(iop, 5) = 43))) Or
                    ((KenkokuSetugo2(iop, 4) = 4 And (KenkokuSetugo2(iop, 5) = 40 Or KenkokuSetugo2(iop, 5) = 41) Or
                    KenkokuSetugo2(iop, 4) = 4.5 And (KenkokuSetugo2(iop, 5) = 42 Or KenkokuSetugo2(iop, 5) = 43)) And
                    (KenkokuSetugo2(iop, 2) = 1 And (KenkokuSetugo2(iop, 3) = 1 Or KenkokuSetugo2(iop, 3) = 2) Or
                    KenkokuSetugo2(iop, 2) = 1.5 And (KenkokuSetugo2(iop, 3) = 5 Or KenkokuSetugo2(iop, 3) = 6))) Then
                    ' Example: column 3 = 6 with column 2 = 3 (high) and column 5 = 42 with column
                    ' 4 = 2.5 (low) gives 2.
                    KenkokuSetugo2(iop, 7) = 2
                ElseIf (KenkokuSetugo2(iop, 2) = 1 And (KenkokuSetugo2(iop, 3) = 1 Or KenkokuSetugo2(iop, 3) = 2) Or
                    KenkokuSetugo2(iop, 2) = 1.5 And (KenkokuSetugo2(iop, 3) = 5 Or KenkokuSetugo2(iop, 3) = 6)) Or
                    (KenkokuSetugo2(iop, 4) = 2 And (KenkokuSetugo2(iop, 5) = 40 Or KenkokuSetugo2(iop, 5) = 41) Or
                    KenkokuSetugo2(iop, 4) = 2.5 And (KenkokuSetugo2(iop, 5) = 42 Or KenkokuSetugo2(iop, 5) = 43)) Then
                    KenkokuSetugo2(iop, 7) = 0.5
                ElseIf (KenkokuSetugo2(iop, 2) = 3 Or KenkokuSetugo2(iop, 2) = 3.5) Or
                    (KenkokuSetugo2(iop, 4) = 4 And (KenkokuSetugo2(iop, 5) = 40 Or KenkokuSetugo2(iop, 5) = 41) Or
                    KenkokuSetugo2(iop, 4) = 4.5 And (KenkokuSetugo2(iop, 5) = 42 Or KenkokuSetugo2(iop, 5) = 43)) Then
                    KenkokuSetugo2(iop, 7) = 2.5
                Else
                    KenkokuSetugo2(iop, 7) = 1
                End If

            ElseIf (KenkokuSetugo2(iop, 3) = 31 Or KenkokuSetugo2(iop, 3) = 32 Or KenkokuSetugo2(iop, 3) = 34 Or KenkokuSetugo2(iop, 3) = 35 Or KenkokuSetugo2(iop, 3) = 37 Or KenkokuSetugo2(iop, 3) = 38) And
                    (KenkokuSetugo2(iop, 5) = 1 Or KenkokuSetugo2(iop, 5) = 2 Or KenkokuSetugo2(iop, 5) = 5 Or KenkokuSetugo2(iop, 5) = 6) Then
                ' Mirrors the 31-to-38 pairing above with the sides swapped. Column 3 is 31 to 38
                ' and counts as high only at 37 or 38. Column 5 is 1, 2, 5 or 6 and is rated from
                ' column 4: high at 3 or 3.5, low at 1 with code 1 or 2, or 1.5 with code 5 or 6.
                ' Codes 31, 34 and 37 arrive only with column 5 = 1 or 5, because the zero branch
                ' took 2 and 6.
                If (KenkokuSetugo2(iop, 4) = 3 Or KenkokuSetugo2(iop, 4) = 3.5) And (KenkokuSetugo2(iop, 3) = 37 Or KenkokuSetugo2(iop, 3) = 38) Then
                    KenkokuSetugo2(iop, 7) = 4
                ElseIf (KenkokuSetugo2(iop, 4) = 1 And (KenkokuSetugo2(iop, 5) = 1 Or KenkokuSetugo2(iop, 5) = 2) Or
                    KenkokuSetugo2(iop, 4) = 1.5 And (KenkokuSetugo2(iop, 5) = 5 Or KenkokuSetugo2(iop, 5) = 6)) And
                    (KenkokuSetugo2(iop, 3) = 37 Or KenkokuSetugo2(iop, 3) = 38) Then
                    KenkokuSetugo2(iop, 7) = 2
                ElseIf (KenkokuSetugo2(iop, 4) = 1 And (KenkokuSetugo2(iop, 5) = 1 Or KenkokuSetugo2(iop, 5) = 2) Or
                    KenkokuSetugo2(iop, 4) = 1.5 And (KenkokuSetugo2(iop, 5) = 5 Or KenkokuSetugo2(iop, 5) = 6)) Then
                    KenkokuSetugo2(iop, 7) = 0.5
                ElseIf (KenkokuSetugo2(iop, 4) = 3 Or KenkokuSetugo2(iop, 4) = 3.5) Or (KenkokuSetugo2(iop, 3) = 37 Or KenkokuSetugo2(iop, 3) = 38) Then
                    KenkokuSetugo2(iop, 7) = 2.5
                Else
                    KenkokuSetugo2(iop, 7) = 1
                End If

            ElseIf (KenkokuSetugo2(iop, 3) = 31 Or KenkokuSetugo2(iop, 3) = 32 Or KenkokuSetugo2(iop, 3) = 34 Or KenkokuSetugo2(iop, 3) = 35 Or KenkokuSetugo2(iop, 3) = 37 Or KenkokuSetugo2(iop, 3) = 38) And
                    (KenkokuSetugo2(iop, 5) = 31 Or KenkokuSetugo2(iop, 5) = 32 Or KenkokuSetugo2(iop, 5) = 34 Or KenkokuSetugo2(iop, 5) = 35 Or KenkokuSetugo2(iop, 5) = 37 Or KenkokuSetugo2(iop, 5) = 38) Then
                ' Both codes are among 31, 32, 34, 35, 37 and 38, and only 37 or 38 counts, as
                ' high; columns 2 and 4 are ignored. Two high codes give 4, one gives 2.5, none
                ' gives 1. Column 3 = 37 with column 5 = 38 was already set to 0 by the zero
                ' branch, so 4 comes only from 37 with 37, 38 with 37, or 38 with 38.
                If (KenkokuSetugo2(iop, 3) = 37 Or KenkokuSetugo2(iop, 3) = 38) And (KenkokuSetugo2(iop, 5) = 37 Or KenkokuSetugo2(iop, 5) = 38) Then
                    KenkokuSetugo2(iop, 7) = 4
                ElseIf (KenkokuSetugo2(iop, 3) = 37 Or KenkokuSetugo2(iop, 3) = 38) Or (KenkokuSetugo2(iop, 5) = 37 Or KenkokuSetugo2(iop, 5) = 38) Then
                    KenkokuSetugo2(iop, 7) = 2.5
                Else
                    KenkokuSetugo2(iop, 7) = 1
                End If

            ElseIf (KenkokuSetugo2(iop, 3) = 31 Or KenkokuSetugo2(iop, 3) = 32 Or KenkokuSetugo2(iop, 3) = 34 Or KenkokuSetugo2(iop, 3) = 35 Or KenkokuSetugo2(iop, 3) = 37 Or KenkokuSetugo2(iop, 3) = 38) And
                (KenkokuSetugo2(iop, 5) = 40 Or KenkokuSetugo2(iop, 5) = 41 Or KenkokuSetugo2(iop, 5) = 42 Or KenkokuSetugo2(iop, 5) = 43) Then
                ' Column 3 counts as high only at 37 or 38, and column 5 (40 to 43) is rated from
                ' column 4 with the steps used before. The results are 4 for both high, 2 for high
                ' column 3 with low column 5, 2.5 when either is high, and 1 otherwise. There is
                ' no 0.5 case, so a low column 5 with column 3 = 31 gives 1. Codes 31, 34 and 37
                ' arrive only with 40 or 42.
                If (KenkokuSetugo2(iop, 3) = 37 Or KenkokuSetugo2(iop, 3) = 38) And
                    (KenkokuSetugo2(iop, 4) = 4 And (KenkokuSetugo2(iop, 5) = 40 Or KenkokuSetugo2(iop, 5) = 41) Or
                    KenkokuSetugo2(iop, 4) = 4.5 And (KenkokuSetugo2(iop, 5) = 42 Or KenkokuSetugo2(iop, 5) = 43)) Then
                    KenkokuSetugo2(iop, 7) = 4
                ElseIf (KenkokuSetugo2(iop, 3) = 37 Or KenkokuSetugo2(iop, 3) = 38) And
                    (KenkokuSetugo2(iop, 4) = 2 And (KenkokuSetugo2(iop, 5) = 40 Or KenkokuSetugo2(iop, 5) = 41) Or
                    KenkokuSetugo2(iop, 4) = 2.5 And (KenkokuSetugo2(iop, 5) = 42 Or KenkokuSetugo2(iop, 5) = 43)) Then
                    KenkokuSetugo2(iop, 7) = 2
                ElseIf (KenkokuSetugo2(iop, 3) = 37 Or KenkokuSetugo2(iop, 3) = 38) Or
                    (KenkokuSetugo2(iop, 4) = 4 And (KenkokuSetugo2(iop, 5) = 40 Or KenkokuSetugo2(iop, 5) = 41) Or
                    KenkokuSetugo2(iop, 4) = 4.5 And (KenkokuSetugo2(iop, 5) = 42 Or KenkokuSetugo2(iop, 5) = 43)) Then
                    KenkokuSetugo2(iop, 7) = 2.5
                Else
                    KenkokuSetugo2(iop, 7) = 1
                End If

            ElseIf (KenkokuSetugo2(iop, 5) = 1 Or KenkokuSetugo2(iop, 5) = 2 Or KenkokuSetugo2(iop, 5) = 5 Or KenkokuSetugo2(iop, 5) = 6) And
                    (KenkokuSetugo2(iop, 3) = 40 Or KenkokuSetugo2(iop, 3) = 41 Or KenkokuSetugo2(iop, 3) = 42 Or KenkokuSetugo2(iop, 3) = 43) Then
                ' Mirrors the pairing of 1, 2, 5 or 6 with 40 to 43. Column 3 is 40 to 43, high at
                ' column 2 = 4 (codes 40, 41) or 4.5 (42, 43) and low at 2 or 2.5. Column 5 is 1,
                ' 2, 5 or 6 and is rated from column 4. The same test order yields 4, 0, 2, 0.5,
                ' 2.5 or 1. Codes 40 and 42 arrive only with column 5 = 1 or 5.
                If (KenkokuSetugo2(iop, 4) = 3 Or KenkokuSetugo2(iop, 4) = 3.5) And
                    (KenkokuSetugo2(iop, 2) = 4 And (KenkokuSetugo2(iop, 3) = 40 Or KenkokuSetugo2(iop, 3) = 41) Or
                    KenkokuSetugo2(iop, 2) = 4.5 And (KenkokuSetugo2(iop, 3) = 42 Or KenkokuSetugo2(iop, 3) = 43)) Then
                    KenkokuSetugo2(iop, 7) = 4
                ElseIf (KenkokuSetugo2(iop, 4) = 1 And (KenkokuSetugo2(iop, 5) = 1 Or KenkokuSetugo2(iop, 5) = 2) Or
                    KenkokuSetugo2(iop, 4) = 1.5 And (KenkokuSetugo2(iop, 5) = 5 Or KenkokuSetugo2(iop, 5) = 6)) And
                    (KenkokuSetugo2(iop, 2) = 2 And (KenkokuSetugo2(iop, 3) = 40 Or KenkokuSetugo2(iop, 3) = 41) Or
                    KenkokuSetugo2(iop, 2) = 2.5 And (KenkokuSetugo2(iop, 3) = 42 Or KenkokuSetugo2(iop, 3) = 43)) Then
                    KenkokuSetugo2(iop, 7) = 0
                ElseIf ((KenkokuSetugo2(iop, 4) = 3 Or KenkokuSetugo2(iop, 4) = 3.5) And
                    (KenkokuSetugo2(iop, 2) = 2 And (KenkokuSetugo2(iop, 3) = 40 Or KenkokuSetugo2(iop, 3) = 41) Or
                    KenkokuSetugo2(iop, 2) = 2.5 And (KenkokuSetugo2(iop, 3) = 42 Or KenkokuSetugo2(iop, 3) = 43))) Or
                    ((KenkokuSetugo2(iop, 2) = 4 And (KenkokuSetugo2(iop, 3) = 40 Or KenkokuSetugo2(iop, 3) = 41) Or
                    KenkokuSetugo2(iop, 2) = 4.5 And (KenkokuSetugo2(iop, 3) = 42 Or KenkokuSetugo2(iop, 3) = 43)) And
                    (KenkokuSetugo2(iop, 4) = 1 And (KenkokuSetugo2(iop, 5) = 1 Or KenkokuSetugo2(iop, 5) = 2) Or
                    KenkokuSetugo2(iop, 4) = 1.5 And (KenkokuSetugo2(iop, 5) = 5 Or KenkokuSetugo2(iop, 5) = 6))) Then
                    KenkokuSetugo2(iop, 7) = 2
                ElseIf (KenkokuSetugo2(iop, 4) = 1 And (KenkokuSetugo2(iop, 5) = 1 Or KenkokuSetugo2(iop, 5) = 2) Or
                    KenkokuSetugo2(iop, 4) = 1.5 And (KenkokuSetugo2(iop, 5) = 5 Or KenkokuSetugo2(iop, 5) = 6)) Or
                    (KenkokuSetugo2(iop, 2) = 2 And (KenkokuSetugo2(iop, 3) = 40 Or KenkokuSetugo2(iop, 3) = 41) Or
                    KenkokuSetugo2(iop, 2) = 2.5 And (KenkokuSetugo2(iop, 3) = 42 Or KenkokuSetugo2(iop, 3) = 43)) Then
                    KenkokuSetugo2(iop, 7) = 0.5
                ElseIf (KenkokuSetugo2(iop, 4) = 3 Or KenkokuSetugo2(iop, 4) = 3.5) Or
                    (KenkokuSetugo2(iop, 2) = 4 And (KenkokuSetugo2(iop, 3) = 40 Or KenkokuSetugo2(iop, 3) = 41) Or
                    KenkokuSetugo2(iop, 2) = 4.5 And (KenkokuSetugo2(iop, 3) = 42 Or KenkokuSetugo2(iop, 3) = 43)) Then
                    KenkokuSetugo2(iop, 7) = 2.5
                Else
                    KenkokuSetugo2(iop, 7) = 1
                End If

            ElseIf (KenkokuSetugo2(iop, 5) = 31 Or KenkokuSetugo2(iop, 5) = 32 Or KenkokuSetugo2(iop, 5) = 34 Or KenkokuSetugo2(iop, 5) = 35 Or KenkokuSetugo2(iop, 5) = 37 Or KenkokuSetugo2(iop, 5) = 38) And
                    (KenkokuSetugo2(iop, 3) = 40 Or KenkokuSetugo2(iop, 3) = 41 Or KenkokuSetugo2(iop, 3) = 42 Or KenkokuSetugo2(iop, 3) = 43) Then
                ' Mirrors the 31-to-38 with 40-to-43 pairing: column 5 counts as high only at 37
                ' or 38, and column 3 is rated from column 2. A low column 3 with column 5 = 37 or
                ' 38 gives 2. A low column 3 alone gives 1, because this branch has no 0.5 case.
                If (KenkokuSetugo2(iop, 5) = 37 Or KenkokuSetugo2(iop, 5) = 38) And
                    (KenkokuSetugo2(iop, 2) = 4 And (KenkokuSetugo2(iop, 3) = 40 Or KenkokuSetugo2(iop, 3) = 41) Or
                    KenkokuSetugo2(iop, 2) = 4.5 And (KenkokuSetugo2(iop, 3) = 42 Or KenkokuSetugo2(iop, 3) = 43)) Then
                    KenkokuSetugo2(iop, 7) = 4
                ElseIf (KenkokuSetugo2(iop, 5) = 37 Or KenkokuSetugo2(iop, 5) = 38) And
                    (KenkokuSetugo2(iop, 2) = 2 And (KenkokuSetugo2(iop, 3) = 40 Or KenkokuSetugo2(iop, 3) = 41) Or
                    KenkokuSetugo2(iop, 2) = 2.5 And (KenkokuSetugo2(iop, 3) = 42 Or KenkokuSetugo2(iop, 3) = 43)) Then
                    KenkokuSetugo2(iop, 7) = 2
                ElseIf (KenkokuSetugo2(iop, 5) = 37 Or KenkokuSetugo2(iop, 5) = 38) Or
                    (KenkokuSetugo2(iop, 2) = 4 And (KenkokuSetugo2(iop, 3) = 40 Or KenkokuSetugo2(iop, 3) = 41) Or
                    KenkokuSetugo2(iop, 2) = 4.5 And (KenkokuSetugo2(iop, 3) = 42 Or KenkokuSetugo2(iop, 3) = 43)) Then
                    KenkokuSetugo2(iop, 7) = 2.5
                Else
                    KenkokuSetugo2(iop, 7) = 1
                End If

            ElseIf (KenkokuSetugo2(iop, 3) = 40 Or KenkokuSetugo2(iop, 3) = 41 Or KenkokuSetugo2(iop, 3) = 42 Or KenkokuSetugo2(iop, 3) = 43) And
                    (KenkokuSetugo2(iop, 5) = 40 Or KenkokuSetugo2(iop, 5) = 41 Or KenkokuSetugo2(iop, 5) = 42 Or KenkokuSetugo2(iop, 5) = 43) Then
                ' Both codes are 40 to 43, each rated from its own value column: high at 4 for
                ' codes 40 and 41 or 4.5 for 42 and 43, low at 2 or 2.5. The grades follow the 1,
                ' 2, 5, 6 pairing order. Example: column 3 = 41 with column 2 = 4 (high) and
                ' column 5 = 40 with column 4 = 3 (middle) gives 2.5. Column 3 = 40 or 42 with
                ' column 5 = 41 or 43 was zeroed earlier.
                If (KenkokuSetugo2(iop, 2) = 4 And (KenkokuSetugo2(iop, 3) = 40 Or KenkokuSetugo2(iop, 3) = 41) Or
                    KenkokuSetugo2(iop, 2) = 4.5 And (KenkokuSetugo2(iop, 3) = 42 Or KenkokuSetugo2(iop, 3) = 43)) And
                    (KenkokuSetugo2(iop, 4) = 4 And (KenkokuSetugo2(iop, 5) = 40 Or KenkokuSetugo2(iop, 5) = 41) Or
                    KenkokuSetugo2(iop, 4) = 4.5 And (KenkokuSetugo2(iop, 5) = 42 Or KenkokuSetugo2(iop, 5) = 43)) Then
                    KenkokuSetugo2(iop, 7) = 4
                ElseIf (KenkokuSetugo2(iop, 2) = 2 And (KenkokuSetugo2(iop, 3) = 40 Or KenkokuSetugo2(iop, 3) = 41) Or
                    KenkokuSetugo2(iop, 2) = 2.5 And (KenkokuSetugo2(iop, 3) = 42 Or KenkokuSetugo2(iop, 3) = 43)) And
                    (KenkokuSetugo2(iop, 4) = 2 And (KenkokuSetugo2(iop, 5) = 40 Or KenkokuSetugo2(iop, 5) = 41) Or
                    KenkokuSetugo2(iop, 4) = 2.5 And (KenkokuSetugo2(iop, 5) = 42 Or KenkokuSetugo2(iop, 5) = 43)) Then
                    KenkokuSetugo2(iop, 7) = 0
                ElseIf ((KenkokuSetugo2(iop, 2) = 4 And (KenkokuSetugo2(iop, 3) = 40 Or KenkokuSetugo2(iop, 3) = 41) Or
                    KenkokuSetugo2(iop, 2) = 4.5 And (KenkokuSetugo2(iop, 3) = 42 Or KenkokuSetugo2(iop, 3) = 43)) And
                    (KenkokuSetugo2(iop, 4) = 2 And (KenkokuSetugo2(iop, 5) = 40 Or KenkokuSetugo2(iop, 5) = 41) Or
                    KenkokuSetugo2(iop, 4) = 2.5 And (KenkokuSetugo2(iop, 5) = 42 Or KenkokuSetugo2(iop, 5) = 43))) Or
                    ((KenkokuSetugo2(iop, 4) = 4 And (KenkokuSetugo2(iop, 5) = 40 Or KenkokuSetugo2(iop, 5) = 41) Or
                    KenkokuSetugo2(iop, 4) = 4.5 And (KenkokuSetugo2(iop, 5) = 42 Or KenkokuSetugo2(iop, 5) = 43)) And
                    (KenkokuSetugo2(iop, 2) = 2 And (KenkokuSetugo2(iop, 3) = 40 Or KenkokuSetugo2(iop, 3) = 41) Or
                    KenkokuSetugo2(iop, 2) = 2.5 And (KenkokuSetugo2(iop, 3) = 42 Or KenkokuSetugo2(iop, 3) = 43))) Then
                    KenkokuSetugo2(iop, 7) = 2
                ElseIf (KenkokuSetugo2(iop, 2) = 2 And (KenkokuSetugo2(iop, 3) = 40 Or KenkokuSetugo2(iop, 3) = 41) Or
                    KenkokuSetugo2(iop, 2) = 2.5 And (KenkokuSetugo2(iop, 3) = 42 Or KenkokuSetugo2(iop, 3) = 43)) Or
                    (KenkokuSetugo2(iop, 4) = 2 And (KenkokuSetugo2(iop, 5) = 40 Or KenkokuSetugo2(iop, 5) = 41) Or
                    KenkokuSetugo2(iop, 4) = 2.5 And (KenkokuSetugo2(iop, 5) = 42 Or KenkokuSetugo2(iop, 5) = 43)) Then
                    KenkokuSetugo2(iop, 7) = 0.5
                ElseIf (KenkokuSetugo2(iop, 2) = 4 And (KenkokuSetugo2(iop, 3) = 40 Or KenkokuSetugo2(iop, 3) = 41) Or
                    KenkokuSetugo2(iop, 2) = 4.5 And (KenkokuSetugo2(iop, 3) = 42 Or KenkokuSetugo2(iop, 3) = 43)) Or
                    (KenkokuSetugo2(iop, 4) = 4 And (KenkokuSetugo2(iop, 5) = 40 Or KenkokuSetugo2(iop, 5) = 41) Or
                    KenkokuSetugo2(iop, 4) = 4.5 And (KenkokuSetugo2(iop, 5) = 42 Or KenkokuSetugo2(iop, 5) = 43)) Then
                    KenkokuSetugo2(iop, 7) = 2.5
                Else
                    KenkokuSetugo2(iop, 7) = 1
                End If

            ElseIf (KenkokuSetugo2(iop, 3) = 2 Or KenkokuSetugo2(iop, 3) = 6) And
                    (KenkokuSetugo2(iop, 5) = 3 Or KenkokuSetugo2(iop, 5) = 4 Or (KenkokuSetugo2(iop, 5) >= 7 And KenkokuSetugo2(iop, 5) <= 18) Or KenkokuSetugo2(iop, 5) = 33 Or KenkokuSetugo2(iop, 5) = 36 Or KenkokuSetugo2(iop, 5) = 39 Or KenkokuSetugo2(iop, 5) >= 44) Then
                ' Column 3 is 2 or 6, and column 5 is one of the remaining codes (3, 4, 7 to 18,
                ' 33, 36, 39, or 44 and above). Only column 2 matters: 3 or 3.5 gives 2, the
                ' code's low value (1 for code 2, 1.5 for code 6) gives 0, and anything else gives
                ' 0.5. The column-5 test is a range here, so any value from 7 to 18 matches, not
                ' just whole numbers.
                If (KenkokuSetugo2(iop, 2) = 3 Or KenkokuSetugo2(iop, 2) = 3.5) Then
                    KenkokuSetugo2(iop, 7) = 2
                ElseIf (KenkokuSetugo2(iop, 2) = 1 And KenkokuSetugo2(iop, 3) = 2 Or KenkokuSetugo2(iop, 2) = 1.5 And KenkokuSetugo2(iop, 3) = 6) Then
                    KenkokuSetugo2(iop, 7) = 0
                Else
                    KenkokuSetugo2(iop, 7) = 0.5
                End If

            ElseIf (KenkokuSetugo2(iop, 3) = 1 Or KenkokuSetugo2(iop, 3) = 5) And
                    (KenkokuSetugo2(iop, 5) = 3 Or KenkokuSetugo2(iop, 5) = 4 Or KenkokuSetugo2(iop, 5) = 7 Or KenkokuSetugo2(iop, 5) = 8 Or KenkokuSetugo2(iop, 5) = 9 Or KenkokuSetugo2(iop, 5) = 10 Or KenkokuSetugo2(iop, 5) = 11 Or KenkokuSetugo2(iop, 5) = 18 Or KenkokuSetugo2(iop, 5) = 12 Or KenkokuSetugo2(iop, 5) = 13 Or KenkokuSetugo2(iop, 5) = 14 Or KenkokuSetugo2(iop, 5) = 15 Or KenkokuSetugo2(iop, 5) = 16 Or KenkokuSetugo2(iop, 5) = 17 Or KenkokuSetugo2(iop, 5) = 33 Or KenkokuSetugo2(iop, 5) = 36 Or KenkokuSetugo2(iop, 5) = 39 Or KenkokuSetugo2(iop, 5) >= 44) Then
                ' Codes 1 and 5 in column 3 give 0 against these column-5 codes, whatever columns
                ' 2 and 4 hold. This list names 7 to 18 one by one, so only whole numbers in that
                ' range match. Codes 10, 13, 15 and 17 never arrive here, because the zero branch
                ' took them.
                KenkokuSetugo2(iop, 7) = 0

            ElseIf (KenkokuSetugo2(iop, 3) = 31 Or KenkokuSetugo2(iop, 3) = 32 Or KenkokuSetugo2(iop, 3) = 34 Or KenkokuSetugo2(iop, 3) = 35 Or KenkokuSetugo2(iop, 3) = 37 Or KenkokuSetugo2(iop, 3) = 38) And
                    (KenkokuSetugo2(iop, 5) = 3 Or KenkokuSetugo2(iop, 5) = 4 Or KenkokuSetugo2(iop, 5) = 7 Or KenkokuSetugo2(iop, 5) = 8 Or KenkokuSetugo2(iop, 5) = 9 Or KenkokuSetugo2(iop, 5) = 10 Or KenkokuSetugo2(iop, 5) = 11 Or KenkokuSetugo2(iop, 5) = 18 Or KenkokuSetugo2(iop, 5) = 12 Or KenkokuSetugo2(iop, 5) = 13 Or KenkokuSetugo2(iop, 5) = 14 Or KenkokuSetugo2(iop, 5) = 15 Or KenkokuSetugo2(iop, 5) = 16 Or KenkokuSetugo2(iop, 5) = 17 Or KenkokuSetugo2(iop, 5) = 33 Or KenkokuSetugo2(iop, 5) = 36 Or KenkokuSetugo2(iop, 5) = 39 Or KenkokuSetugo2(iop, 5) >= 44) Then
                ' Same column-5 codes against a column-3 code from the 31-to-38 group. Codes that
                ' were negative in the one-sided branch (31, 34, 37) give 0. The positive ones are
                ' graded by code alone: 38 gives 2, and 32 and 35 give 0.5.
                If (KenkokuSetugo2(iop, 3) = 31 Or KenkokuSetugo2(iop, 3) = 34 Or KenkokuSetugo2(iop, 3) = 37) Then
                    KenkokuSetugo2(iop, 7) = 0
                ElseIf (KenkokuSetugo2(iop, 3) = 38) Then
                    KenkokuSetugo2(iop, 7) = 2
                Else
                    KenkokuSetugo2(iop, 7) = 0.5
                End If

            ElseIf (KenkokuSetugo2(iop, 3) = 40 Or KenkokuSetugo2(iop, 3) = 41 Or KenkokuSetugo2(iop, 3) = 42 Or KenkokuSetugo2(iop, 3) = 43) And
                    (KenkokuSetugo2(iop, 5) = 3 Or KenkokuSetugo2(iop, 5) = 4 Or KenkokuSetugo2(iop, 5) = 7 Or KenkokuSetugo2(iop, 5) = 8 Or KenkokuSetugo2(iop, 5) = 9 Or KenkokuSetugo2(iop, 5) = 10 Or KenkokuSetugo2(iop, 5) = 11 Or KenkokuSetugo2(iop, 5) = 18 Or KenkokuSetugo2(iop, 5) = 12 Or KenkokuSetugo2(iop, 5) = 13 Or KenkokuSetugo2(iop, 5) = 14 Or KenkokuSetugo2(iop, 5) = 15 Or KenkokuSetugo2(iop, 5) = 16 Or KenkokuSetugo2(iop, 5) = 17 Or KenkokuSetugo2(iop, 5) = 33 Or KenkokuSetugo2(iop, 5) = 36 Or KenkokuSetugo2(iop, 5) = 39 Or KenkokuSetugo2(iop, 5) >= 44) Then
                ' Column 3 is 40 to 43 against the same column-5 codes. Codes 40 and 42 give 0.
                ' Codes 41 and 43 are graded by column 2: 2 at 4 or 4.5 respectively, 0 at 2 or
                ' 2.5, otherwise 0.5. Example: column 3 = 43 with column 2 = 3 gives 0.5.
                If (KenkokuSetugo2(iop, 3) = 40 Or KenkokuSetugo2(iop, 3) = 42) Then
                    KenkokuSetugo2(iop, 7) = 0
                ElseIf (KenkokuSetugo2(iop, 3) = 41 And KenkokuSetugo2(iop, 2) = 4 Or KenkokuSetugo2(iop, 3) = 43 And KenkokuSetugo2(iop, 2) = 4.5) Then
                    KenkokuSetugo2(iop, 7) = 2
                ElseIf (KenkokuSetugo2(iop, 3) = 41 And KenkokuSetugo2(iop, 2) = 2 Or KenkokuSetugo2(iop, 3) = 43 And KenkokuSetugo2(iop, 2) = 2.5) Then
                    KenkokuSetugo2(iop, 7) = 0
                Else
                    KenkokuSetugo2(iop, 7) = 0.5
                End If

            ElseIf (KenkokuSetugo2(iop, 3) = 3 Or KenkokuSetugo2(iop, 3) = 4 Or KenkokuSetugo2(iop, 3) = 7 Or KenkokuSetugo2(iop, 3) = 8 Or KenkokuSetugo2(iop, 3) = 9 Or KenkokuSetugo2(iop, 3) = 10 Or KenkokuSetugo2(iop, 3) = 11 Or KenkokuSetugo2(iop, 3) = 18 Or KenkokuSetugo2(iop, 3) = 12 Or KenkokuSetugo2(iop, 3) = 13 Or KenkokuSetugo2(iop, 3) = 14 Or KenkokuSetugo2(iop, 3) = 15 Or KenkokuSetugo2(iop, 3) = 16 Or KenkokuSetugo2(iop, 3) = 17 Or KenkokuSetugo2(iop, 3) = 33 Or KenkokuSetugo2(iop, 3) = 36 Or KenkokuSetugo2(iop, 3) = 39 Or KenkokuSetugo2(iop, 3) >= 44) And
                    (KenkokuSetugo2(iop, 5) = 1 Or KenkokuSetugo2(iop, 5) = 5) Then
                ' From here on, column 3 holds one of the remaining codes and column 5 decides the
                ' branch. Column 5 = 1 or 5 is graded by column 4 the way column 3 = 2 or 6 was
                ' graded by column 2: 2 at 3 or 3.5, 0 at the code's low value (1 for code 1, 1.5
                ' for code 5), otherwise 0.5. Example: column 5 = 5 with column 4 = 2 gives 0.5.
                If (KenkokuSetugo2(iop, 4) = 3 Or KenkokuSetugo2(iop, 4) = 3.5) Then
                    KenkokuSetugo2(iop, 7) = 2
                ElseIf (KenkokuSetugo2(iop, 4) = 1 And KenkokuSetugo2(iop, 5) = 1 Or KenkokuSetugo2(iop, 4) = 1.5 And KenkokuSetugo2(iop, 5) = 5) Then
                    KenkokuSetugo2(iop, 7) = 0
                Else
                    KenkokuSetugo2(iop, 7) = 0.5
                End If

            ElseIf (KenkokuSetugo2(iop, 3) = 3 Or KenkokuSetugo2(iop, 3) = 4 Or KenkokuSetugo2(iop, 3) = 7 Or KenkokuSetugo2(iop, 3) = 8 Or KenkokuSetugo2(iop, 3) = 9 Or KenkokuSetugo2(iop, 3) = 10 Or KenkokuSetugo2(iop, 3) = 11 Or KenkokuSetugo2(iop, 3) = 18 Or KenkokuSetugo2(iop, 3) = 12 Or KenkokuSetugo2(iop, 3) = 13 Or KenkokuSetugo2(iop, 3) = 14 Or KenkokuSetugo2(iop, 3) = 15 Or KenkokuSetugo2(iop, 3) = 16 Or KenkokuSetugo2(iop, 3) = 17 Or KenkokuSetugo2(iop, 3) = 33 Or KenkokuSetugo2(iop, 3) = 36 Or KenkokuSetugo2(iop, 3) = 39 Or KenkokuSetugo2(iop, 3) >= 44) And
                    (KenkokuSetugo2(iop, 5) = 9 Or KenkokuSetugo2(iop, 5) = 12 Or KenkokuSetugo2(iop, 5) = 14 Or KenkokuSetugo2(iop, 5) = 16) Then
                ' Column 5 of 9, 12, 14 or 16 gives 0.5, except 9 with column 4 = 5, which gives
                ' 2. No other value of column 4 changes the result.
                If (KenkokuSetugo2(iop, 5) = 9 And KenkokuSetugo2(iop, 4) = 5) Then
                    KenkokuSetugo2(iop, 7) = 2
                Else
                    KenkokuSetugo2(iop, 7) = 0.5
                End If

            ElseIf (KenkokuSetugo2(iop, 3) = 3 Or KenkokuSetugo2(iop, 3) = 4 Or KenkokuSetugo2(iop, 3) = 7 Or KenkokuSetugo2(iop, 3) = 8 Or KenkokuSetugo2(iop, 3) = 9 Or KenkokuSetugo2(iop, 3) = 10 Or KenkokuSetugo2(iop, 3) = 11 Or KenkokuSetugo2(iop, 3) = 18 Or KenkokuSetugo2(iop, 3) = 12 Or KenkokuSetugo2(iop, 3) = 13 Or KenkokuSetugo2(iop, 3) = 14 Or KenkokuSetugo2(iop, 3) = 15 Or KenkokuSetugo2(iop, 3) = 16 Or KenkokuSetugo2(iop, 3) = 17 Or KenkokuSetugo2(iop, 3) = 33 Or KenkokuSetugo2(iop, 3) = 36 Or KenkokuSetugo2(iop, 3) = 39 Or KenkokuSetugo2(iop, 3) >= 44) And
                    (KenkokuSetugo2(iop, 5) = 2 Or KenkokuSetugo2(iop, 5) = 6 Or KenkokuSetugo2(iop, 5) = 10 Or KenkokuSetugo2(iop, 5) = 13 Or KenkokuSetugo2(iop, 5) = 15 Or KenkokuSetugo2(iop, 5) = 17) Then
                ' Column 5 of 2, 6, 10, 13, 15 or 17 gives 0 with any value in column 4.
                KenkokuSetugo2(iop, 7) = 0

            ElseIf (KenkokuSetugo2(iop, 3) = 3 Or KenkokuSetugo2(iop, 3) = 4 Or KenkokuSetugo2(iop, 3) = 7 Or KenkokuSetugo2(iop, 3) = 8 Or KenkokuSetugo2(iop, 3) = 9 Or KenkokuSetugo2(iop, 3) = 10 Or KenkokuSetugo2(iop, 3) = 11 Or KenkokuSetugo2(iop, 3) = 18 Or KenkokuSetugo2(iop, 3) = 12 Or KenkokuSetugo2(iop, 3) = 13 Or KenkokuSetugo2(iop, 3) = 14 Or KenkokuSetugo2(iop, 3) = 15 Or KenkokuSetugo2(iop, 3) = 16 Or KenkokuSetugo2(iop, 3) = 17 Or KenkokuSetugo2(iop, 3) = 33 Or KenkokuSetugo2(iop, 3) = 36 Or KenkokuSetugo2(iop, 3) = 39 Or KenkokuSetugo2(iop, 3) >= 44) And
                    (KenkokuSetugo2(iop, 5) = 31 Or KenkokuSetugo2(iop, 5) = 32 Or KenkokuSetugo2(iop, 5) = 34 Or KenkokuSetugo2(iop, 5) = 35 Or KenkokuSetugo2(iop, 5) = 37 Or KenkokuSetugo2(iop, 5) = 38) Then
                ' Column 5 in the 31-to-38 group is graded by code alone. Codes 32, 35 and 38,
                ' which are negative on this side in the one-sided branch, give 0; 37 gives 2; 31
                ' and 34 give 0.5.
                If (KenkokuSetugo2(iop, 5) = 32 Or KenkokuSetugo2(iop, 5) = 35 Or KenkokuSetugo2(iop, 5) = 38) Then
                    KenkokuSetugo2(iop, 7) = 0
                ElseIf (KenkokuSetugo2(iop, 5) = 37) Then
                    KenkokuSetugo2(iop, 7) = 2
                Else
                    KenkokuSetugo2(iop, 7) = 0.5
                End If

            ElseIf (KenkokuSetugo2(iop, 3) = 3 Or KenkokuSetugo2(iop, 3) = 4 Or KenkokuSetugo2(iop, 3) = 7 Or KenkokuSetugo2(iop, 3) = 8 Or KenkokuSetugo2(iop, 3) = 9 Or KenkokuSetugo2(iop, 3) = 10 Or KenkokuSetugo2(iop, 3) = 11 Or KenkokuSetugo2(iop, 3) = 18 Or KenkokuSetugo2(iop, 3) = 12 Or KenkokuSetugo2(iop, 3) = 13 Or KenkokuSetugo2(iop, 3) = 14 Or KenkokuSetugo2(iop, 3) = 15 Or KenkokuSetugo2(iop, 3) = 16 Or KenkokuSetugo2(iop, 3) = 17 Or KenkokuSetugo2(iop, 3) = 33 Or KenkokuSetugo2(iop, 3) = 36 Or KenkokuSetugo2(iop, 3) = 39 Or KenkokuSetugo2(iop, 3) >= 44) And
                    (KenkokuSetugo2(iop, 5) = 40 Or KenkokuSetugo2(iop, 5) = 41 Or KenkokuSetugo2(iop, 5) = 42 Or KenkokuSetugo2(iop, 5) = 43) Then
                ' Codes 41 and 43 give 0. Codes 40 and 42 are graded by column 4: 2 at 4 or 4.5
                ' respectively, 0 at 2 or 2.5, otherwise 0.5. A pair that falls through every
                ' branch, such as column 3 = 3 with column 5 = 3, leaves column 7 unchanged.
                If (KenkokuSetugo2(iop, 5) = 41 Or KenkokuSetugo2(iop, 5) = 43) Then
                    KenkokuSetugo2(iop, 7) = 0
                ElseIf (KenkokuSetugo2(iop, 5) = 40 And KenkokuSetugo2(iop, 4) = 4 Or KenkokuSetugo2(iop, 5) = 42 And KenkokuSetugo2(iop, 4) = 4.5) Then
                    KenkokuSetugo2(iop, 7) = 2
                ElseIf (KenkokuSetugo2(iop, 5) = 40 And KenkokuSetugo2(iop, 4) = 2 Or KenkokuSetugo2(iop, 5) = 42 And KenkokuSetugo2(iop, 4) = 2.5) Then
                    KenkokuSetugo2(iop, 7) = 0
                Else
                    KenkokuSetugo2(iop, 7) = 0.5
                End If
            End If

            ' Set after column 7 of this row is written and before the call below, so the call
            ' always runs with MMeasure equal to the row just classified.
            MMeasure = iop

            ' Called inside the loop, so it runs KenkokuSetugoCount times, each time after that
            ' row's column 7 is final. Moving it after Next would call it only once, with MMeasure
            ' left at the last row.
            SetugoKeisanAllahosei21()
        Next

    End Sub

End Module
End Namespace
