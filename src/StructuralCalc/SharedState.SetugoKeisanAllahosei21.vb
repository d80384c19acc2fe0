' Grades one row of the shared two-dimensional array KenkokuSetugo1, the row chosen by the shared
' index MMeasure, and writes one adjustment to column 7. It reads two code/value pairs: the code
' in column 3 with its value in column 2, and the code in column 5 with its value in column 4. The
' first two branches cover rows where one side's code is 0, 20 or 30, and the second branch is the
' first with the sides swapped and every sign flipped. The later branches cover rows where both
' sides hold codes: each side is graded as upper, lower or neither, and the grades are combined.
' The branches are tested in order and some code pairs fit more than one, so moving a branch
' changes results.
Namespace StructuralCalc
    Partial Module SharedState
        ''' <summary>
        ''' Takes no arguments and returns nothing. It reads columns 2 to 5 of row MMeasure and only
        ''' ever writes column 7, so MMeasure must already be a valid row index. There is no final
        ''' Else, so a code pair that no branch lists leaves column 7 holding whatever it held
        ''' before the call. For example, column 3 = 19 with column 5 = 1, or both codes 0, match
        ''' nothing. All comparisons are exact equality, so a value such as 1.5 matches only when
        ''' stored exactly.
        ''' </summary>
        Public Sub SetugoKeisanAllahosei21()
            ' One-sided case on the column 3 side: column 3 is non-zero and column 5 is 0, 20 or
            ' 30, so only columns 2 and 3 count and the results are mostly negative. The three If
            ' blocks below run one after another. The first always writes column 7, and the later
            ' two only overwrite it when their codes match. When column 3 is 20 and column 5 is
            ' 20, this branch wins over the next one because it is tested first.
            If KenkokuSetugo1(MMeasure, 3) <> 0 And (KenkokuSetugo1(MMeasure, 5) = 0 Or KenkokuSetugo1(MMeasure, 5) = 20 Or KenkokuSetugo1(MMeasure, 5) = 30) Then
                '国保組合搬送分
                If KenkokuSetugo1(MMeasure, 3) = 1 And (KenkokuSetugo1(MMeasure, 2) = 1.5 Or KenkokuSetugo1(MMeasure, 2) = 2) Then
                    ' Code 1 grades on column 2. For example, column 3 = 1 and column 2 = 1.5 give
                    ' -0.5. Column 2 = 1 matches neither this test nor the next one and falls to
                    ' the Else, giving 0.
                    KenkokuSetugo1(MMeasure, 7) = -0.5
                ElseIf KenkokuSetugo1(MMeasure, 3) = 1 And KenkokuSetugo1(MMeasure, 2) = 3 Then
                    ' Code 1 with column 2 = 3 is the larger step: -2 instead of -0.5.
                    KenkokuSetugo1(MMeasure, 7) = -2
                ElseIf KenkokuSetugo1(MMeasure, 3) = 5 And (KenkokuSetugo1(MMeasure, 2) = 2 Or KenkokuSetugo1(MMeasure, 2) = 2.5) Then
                    ' Code 5 uses the same two steps as code 1, but its values are shifted up by
                    ' 0.5: 2 or 2.5 for the small step and 3.5 for the large one.
                    KenkokuSetugo1(MMeasure, 7) = -0.5
                ElseIf KenkokuSetugo1(MMeasure, 3) = 5 And KenkokuSetugo1(MMeasure, 2) = 3.5 Then
                    KenkokuSetugo1(MMeasure, 7) = -2
                ElseIf KenkokuSetugo1(MMeasure, 3) = 2 And (KenkokuSetugo1(MMeasure, 2) = 1.5 Or KenkokuSetugo1(MMeasure, 2) = 2) Then
                    ' Codes 2 and 6 use the same column 2 values as codes 1 and 5, but give the
                    ' positive amounts +0.5 and +2 instead of -0.5 and -2.
                    KenkokuSetugo1(MMeasure, 7) = 0.5
                ElseIf KenkokuSetugo1(MMeasure, 3) = 2 And KenkokuSetugo1(MMeasure, 2) = 3 Then
                    KenkokuSetugo1(MMeasure, 7) = 2
                ElseIf KenkokuSetugo1(MMeasure, 3) = 6 And (KenkokuSetugo1(MMeasure, 2) = 2 Or KenkokuSetugo1(MMeasure, 2) = 2.5) Then
                    KenkokuSetugo1(MMeasure, 7) = 0.5
                ElseIf KenkokuSetugo1(MMeasure, 3) = 6 And KenkokuSetugo1(MMeasure, 2) = 3.5 Then
                    KenkokuSetugo1(MMeasure, 7) = 2
                Else
                    ' Resets column 7 to 0 for any other code or value, for example column 3 = 40
                    ' or 20. This stops an earlier value in column 7 from surviving, and it gives
                    ' the two blocks below a 0 baseline to keep when they do not match.
                    KenkokuSetugo1(MMeasure, 7) = 0
                End If
                '出来高分
                If KenkokuSetugo1(MMeasure, 3) = 31 Or KenkokuSetugo1(MMeasure, 3) = 34 Then
                    ' Codes 31 and 34 overwrite the first block's result without looking at column
                    ' 2, because this block tests the code alone. For codes other than 31, 32, 34,
                    ' 35, 37 and 38, column 7 keeps the first block's result.
                    KenkokuSetugo1(MMeasure, 7) = -0.5
                ElseIf KenkokuSetugo1(MMeasure, 3) = 37 Then
                    ' Code 37 is the larger negative step, again with no column 2 test.
                    KenkokuSetugo1(MMeasure, 7) = -2
                ElseIf KenkokuSetugo1(MMeasure, 3) = 32 Or KenkokuSetugo1(MMeasure, 3) = 35 Then
                    ' Codes 32 and 35 give +0.5, the positive counterparts of 31 and 34.
                    KenkokuSetugo1(MMeasure, 7) = 0.5
                ElseIf KenkokuSetugo1(MMeasure, 3) = 38 Then
                    ' Code 38 gives +2, the positive counterpart of 37.
                    KenkokuSetugo1(MMeasure, 7) = 2
                End If
                '入院時食事療養費
                If KenkokuSetugo1(MMeasure, 3) = 40 And (KenkokuSetugo1(MMeasure, 2) = 2.5 Or KenkokuSetugo1(MMeasure, 2) = 3 Or KenkokuSetugo1(MMeasure, 2) = 3.5) Then
                    ' Codes 40 to 43 grade on column 2 again. For example, column 3 = 40, column 2
                    ' = 4 and column 5 = 0: the first block writes 0, the middle block skips, and
                    ' this test is passed over for the next one, which gives -2. Code 40 with a
                    ' column 2 value not listed here, such as 2, keeps the 0 from the first block.
                    KenkokuSetugo1(MMeasure, 7) = -0.5
                ElseIf KenkokuSetugo1(MMeasure, 3) = 40 And KenkokuSetugo1(MMeasure, 2) = 4 Then
                    KenkokuSetugo1(MMeasure, 7) = -2
                ElseIf KenkokuSetugo1(MMeasure, 3) = 42 And (KenkokuSetugo1(MMeasure, 2) = 3 Or KenkokuSetugo1(MMeasure, 2) = 3.5) Then
                    KenkokuSetugo1(MMeasure, 7) = -0.5
                ElseIf KenkokuSetugo1(MMeasure, 3) = 42 And KenkokuSetugo1(MMeasure, 2) = 4.5 Then
                    ' Code 42 uses values shifted up by 0.5 from code 40: 3 or 3.5 for -0.5, and
                    ' 4.5 for -2.
                    KenkokuSetugo1(MMeasure, 7) = -2

                ElseIf KenkokuSetugo1(MMeasure, 3) = 41 And (KenkokuSetugo1(MMeasure, 2) = 2.5 Or KenkokuSetugo1(MMeasure, 2) = 3 Or KenkokuSetugo1(MMeasure, 2) = 3.5) Then
                    ' Codes 41 and 43 use the same values as 40 and 42, but give the positive
                    ' amounts +0.5 and +2.
                    KenkokuSetugo1(MMeasure, 7) = 0.5
                ElseIf KenkokuSetugo1(MMeasure, 3) = 41 And KenkokuSetugo1(MMeasure, 2) = 4 Then
                    KenkokuSetugo1(MMeasure, 7) = 2
                ElseIf KenkokuSetugo1(MMeasure, 3) = 43 And (KenkokuSetugo1(MMeasure, 2) = 3 Or KenkokuSetugo1(MMeasure, 2) = 3.5) Then
                    KenkokuSetugo1(MMeasure, 7) = 0.5
                ElseIf KenkokuSetugo1(MMeasure, 3) = 43 And KenkokuSetugo1(MMeasure, 2) = 4.5 Then
                    KenkokuSetugo1(MMeasure, 7) = 2
                End If
            ElseIf (KenkokuSetugo1(MMeasure, 3) = 0 Or KenkokuSetugo1(MMeasure, 3) = 20 Or KenkokuSetugo1(MMeasure, 3) = 30) And (KenkokuSetugo1(MMeasure, 5) <> 0) Then
                '国保組合搬送分
                If KenkokuSetugo1(MMeasure, 5) = 1 And (KenkokuSetugo1(MMeasure, 4) = 1.5 Or KenkokuSetugo1(MMeasure, 4) = 2) Then
                    ' Mirror of the first branch. Here column 5 is the coded side, graded on
                    ' column 4, and column 3 is 0, 20 or 30. Every sign is flipped: column 5 = 1
                    ' with column 4 = 1.5 gives +0.5, where the same pair on the column 3 side
                    ' gives -0.5. A change to a threshold in one branch needs the matching change
                    ' in the other, or the two sides stop being symmetric.
                    KenkokuSetugo1(MMeasure, 7) = 0.5
                ElseIf KenkokuSetugo1(MMeasure, 5) = 1 And KenkokuSetugo1(MMeasure, 4) = 3 Then
                    KenkokuSetugo1(MMeasure, 7) = 2
                ElseIf KenkokuSetugo1(MMeasure, 5) = 5 And (KenkokuSetugo1(MMeasure, 4) = 2 Or KenkokuSetugo1(MMeasure, 4) = 2.5) Then
                    KenkokuSetugo1(MMeasure, 7) = 0.5
                ElseIf KenkokuSetugo1(MMeasure, 5) = 5 And KenkokuSetugo1(MMeasure, 4) = 3.5 Then
                    KenkokuSetugo1(MMeasure, 7) = 2
                ElseIf KenkokuSetugo1(MMeasure, 5) = 2 And (KenkokuSetugo1(MMeasure, 4) = 1.5 Or KenkokuSetugo1(MMeasure, 4) = 2) Then
                    KenkokuSetugo1(MMeasure, 7) = -0.5
                ElseIf KenkokuSetugo1(MMeasure, 5) = 2 And KenkokuSetugo1(MMeasure, 4) = 3 Then
                    KenkokuSetugo1(MMeasure, 7) = -2
                ElseIf KenkokuSetugo1(MMeasure, 5) = 6 And (KenkokuSetugo1(MMeasure, 4) = 2 Or KenkokuSetugo1(MMeasure, 4) = 2.5) Then
                    KenkokuSetugo1(MMeasure, 7) = -0.5
                ElseIf KenkokuSetugo1(MMeasure, 5) = 6 And KenkokuSetugo1(MMeasure, 4) = 3.5 Then
                    KenkokuSetugo1(MMeasure, 7) = -2
                Else
                    ' Same reset as in the first branch: any other code or value starts from 0,
                    ' and the blocks below overwrite it only when their codes match.
                    KenkokuSetugo1(MMeasure, 7) = 0
                End If
                '出来高分
                If KenkokuSetugo1(MMeasure, 5) = 31 Or KenkokuSetugo1(MMeasure, 5) = 34 Then
                    ' Codes 31 and 34 on the column 5 side give +0.5, with no column 4 test.
                    KenkokuSetugo1(MMeasure, 7) = 0.5
                ElseIf KenkokuSetugo1(MMeasure, 5) = 37 Then
                    ' Code 37 gives +2 here, the opposite sign of the column 3 side.
                    KenkokuSetugo1(MMeasure, 7) = 2
                ElseIf KenkokuSetugo1(MMeasure, 5) = 32 Or KenkokuSetugo1(MMeasure, 5) = 35 Then
                    ' Codes 32 and 35 give -0.5 on this side.
                    KenkokuSetugo1(MMeasure, 7) = -0.5
                ElseIf KenkokuSetugo1(MMeasure, 5) = 38 Then
                    ' Code 38 gives -2 on this side.
                    KenkokuSetugo1(MMeasure, 7) = -2
                End If
                '入院時食事療養費
                If KenkokuSetugo1(MMeasure, 5) = 40 And (KenkokuSetugo1(MMeasure, 4) = 2.5 Or KenkokuSetugo1(MMeasure, 4) = 3 Or KenkokuSetugo1(MMeasure, 4) = 3.5) Then
                    ' Codes 40 to 43 grade on column 4 with the same values as the column 3 side,
                    ' signs flipped. For example, column 5 = 40 with column 4 = 3 gives +0.5.
                    KenkokuSetugo1(MMeasure, 7) = 0.5
                ElseIf KenkokuSetugo1(MMeasure, 5) = 40 And KenkokuSetugo1(MMeasure, 4) = 4 Then
                    KenkokuSetugo1(MMeasure, 7) = 2
                ElseIf KenkokuSetugo1(MMeasure, 5) = 42 And (KenkokuSetugo1(MMeasure, 4) = 3 Or KenkokuSetugo1(MMeasure, 4) = 3.5) Then
                    KenkokuSetugo1(MMeasure, 7) = 0.5
                ElseIf KenkokuSetugo1(MMeasure, 5) = 42 And KenkokuSetugo1(MMeasure, 4) = 4.5 Then
                    ' Code 42 with column 4 = 4.5 is the larger positive step.
                    KenkokuSetugo1(MMeasure, 7) = 2

                ElseIf KenkokuSetugo1(MMeasure, 5) = 41 And (KenkokuSetugo1(MMeasure, 4) = 2.5 Or KenkokuSetugo1(MMeasure, 4) = 3 Or KenkokuSetugo1(MMeasure, 4) = 3.5) Then
                    ' Codes 41 and 43 give negative amounts on this side.
                    KenkokuSetugo1(MMeasure, 7) = -0.5
                ElseIf KenkokuSetugo1(MMeasure, 5) = 41 And KenkokuSetugo1(MMeasure, 4) = 4 Then
                    KenkokuSetugo1(MMeasure, 7) = -2
                ElseIf KenkokuSetugo1(MMeasure, 5) = 43 And (KenkokuSetugo1(MMeasure, 4) = 3 Or KenkokuSetugo1(MMeasure, 4) = 3.5) Then
                    KenkokuSetugo1(MMeasure, 7) = -0.5
                ElseIf KenkokuSetugo1(MMeasure, 5) = 43 And KenkokuSetugo1(MMeasure, 4) = 4.5 Then
                    ' Code 43 with column 4 = 4.5 is the larger negative step.
                    KenkokuSetugo1(MMeasure, 7) = -2
                End If
            ElseIf (KenkokuSetugo1(MMeasure, 3) = 1 Or KenkokuSetugo1(MMeasure, 3) = 5 Or _
                    KenkokuSetugo1(MMeasure, 3) = 31 Or KenkokuSetugo1(MMeasure, 3) = 34 Or KenkokuSetugo1(MMeasure, 3) = 37 Or _
                    KenkokuSetugo1(MMeasure, 3) = 40 Or KenkokuSetugo1(MMeasure, 3) = 42) And _
                   (KenkokuSetugo1(MMeasure, 5) = 2 Or KenkokuSetugo1(MMeasure, 5) = 6 Or KenkokuSetugo1(MMeasure, 5) = 10 Or KenkokuSetugo1(MMeasure, 5) = 13 Or _
                    KenkokuSetugo1(MMeasure, 5) = 15 Or KenkokuSetugo1(MMeasure, 5) = 17 Or KenkokuSetugo1(MMeasure, 5) = 32 Or KenkokuSetugo1(MMeasure, 5) = 35 Or _
                    KenkokuSetugo1(MMeasure, 5) = 38 Or KenkokuSetugo1(MMeasure, 5) = 41 Or KenkokuSetugo1(MMeasure, 5) = 43) Then
                ' Both sides coded. These code pairs give 0 whatever the values in columns 2 and
                ' 4. This test has to stay ahead of the graded branches below, because many of its
                ' pairs would otherwise land there. For example, column 3 = 1 with column 5 = 2
                ' would enter the next branch, and column 3 = 37 with column 5 = 38 would get 4 in
                ' the branch that grades two codes from 31 to 38.
                KenkokuSetugo1(MMeasure, 7) = 0

            ElseIf (KenkokuSetugo1(MMeasure, 3) = 1 Or KenkokuSetugo1(MMeasure, 3) = 2 Or KenkokuSetugo1(MMeasure, 3) = 5 Or KenkokuSetugo1(MMeasure, 3) = 6) And _
                   (KenkokuSetugo1(MMeasure, 5) = 1 Or KenkokuSetugo1(MMeasure, 5) = 2 Or KenkokuSetugo1(MMeasure, 5) = 5 Or KenkokuSetugo1(MMeasure, 5) = 6) Then
                ' Codes 1, 2, 5 or 6 on both sides. Each side is graded: upper when its value is 3
                ' or 3.5; lower when it is 1 with code 1 or 2, or 1.5 with code 5 or 6; otherwise
                ' neither. Column 2 grades the column 3 side and column 4 grades the column 5
                ' side. Two upper sides give the largest amount, 4.
                If (KenkokuSetugo1(MMeasure, 2) = 3 Or KenkokuSetugo1(MMeasure, 2) = 3.5) And (KenkokuSetugo1(MMeasure, 4) = 3 Or KenkokuSetugo1(MMeasure, 4) = 3.5) Then
                    KenkokuSetugo1(MMeasure, 7) = 4
                ElseIf ((KenkokuSetugo1(MMeasure, 2) = 1 And (KenkokuSetugo1(MMeasure, 3) = 1 Or KenkokuSetugo1(MMeasure, 3) = 2)) Or (KenkokuSetugo1(MMeasure, 2) = 1.5 And (KenkokuSetugo1(MMeasure, 3) = 5 Or KenkokuSetugo1(MMeasure, 3) = 6))) And _
                       ((KenkokuSetugo1(MMeasure, 4) = 1 And (KenkokuSetugo1(MMeasure, 5) = 1 Or KenkokuSetugo1(MMeasure, 5) = 2)) Or (KenkokuSetugo1(MMeasure, 4) = 1.5 And (KenkokuSetugo1(MMeasure, 5) = 5 Or KenkokuSetugo1(MMeasure, 5) = 6))) Then
                    ' Two lower sides cancel to 0. For example, column 2 = 1, column 3 = 2, column
                    ' 4 = 1.5 and column 5 = 5 give 0.
                    KenkokuSetugo1(MMeasure, 7) = 0
                ElseIf ((KenkokuSetugo1(MMeasure, 2) = 3 Or KenkokuSetugo1(MMeasure, 2) = 3.5) And _
                        ((KenkokuSetugo1(MMeasure, 4) = 1 And (KenkokuSetugo1(MMeasure, 5) = 1 Or KenkokuSetugo1(MMeasure, 5) = 2)) Or (KenkokuSetugo1(MMeasure, 4) = 1.5 And (KenkokuSetugo1(MMeasure, 5) = 5 Or KenkokuSetugo1(MMeasure, 5) = 6)))) Or _
                       ((KenkokuSetugo1(MMeasure, 4) = 3 Or KenkokuSetugo1(MMeasure, 4) = 3.5) And _
                        ((KenkokuSetugo1(MMeasure, 2) = 1 And (KenkokuSetugo1(MMeasure, 3) = 1 Or KenkokuSetugo1(MMeasure, 3) = 2)) Or (KenkokuSetugo1(MMeasure, 2) = 1.5 And (KenkokuSetugo1(MMeasure, 3) = 5 Or KenkokuSetugo1(MMeasure, 3) = 6)))) Then
                    ' One upper side and one lower side give 2. For example, column 2 = 3, column
                    ' 3 = 2, column 4 = 1 and column 5 = 1 give 2. This test must come before the
                    ' 0.5 test below, which also matches any row with a lower side and would turn
                    ' this 2 into 0.5.
                    KenkokuSetugo1(MMeasure, 7) = 2
                ElseIf ((KenkokuSetugo1(MMeasure, 2) = 1 And (KenkokuSetugo1(MMeasure, 3) = 1 Or KenkokuSetugo1(MMeasure, 3) = 2)) Or (KenkokuSetugo1(MMeasure, 2) = 1.5 And (KenkokuSetugo1(MMeasure, 3) = 5 Or KenkokuSetugo1(MMeasure, 3) = 6))) Or _
                       ((KenkokuSetugo1(MMeasure, 4) = 1 And (KenkokuSetugo1(MMeasure, 5) = 1 Or KenkokuSetugo1(MMeasure, 5) = 2)) Or (KenkokuSetugo1(MMeasure, 4) = 1.5 And (KenkokuSetugo1(MMeasure, 5) = 5 Or KenkokuSetugo1(MMeasure, 5) = 6))) Then
                    ' After the tests above, this means one lower side and a neither side. For
                    ' example, column 2 = 1, column 3 = 2, column 4 = 2 and column 5 = 1 give 0.5,
                    ' because column 4 = 2 is neither 1 nor 3.
                    KenkokuSetugo1(MMeasure, 7) = 0.5
                ElseIf (KenkokuSetugo1(MMeasure, 2) = 3 Or KenkokuSetugo1(MMeasure, 2) = 3.5) Or (KenkokuSetugo1(MMeasure, 4) = 3 Or KenkokuSetugo1(MMeasure, 4) = 3.5) Then
                    ' One upper side and a neither side give 2.5. For example, column 2 = 3.5 with
                    ' column 3 = 6 and column 4 = 2 with column 5 = 1.
                    KenkokuSetugo1(MMeasure, 7) = 2.5
                Else
                    ' Neither side upper nor lower gives the middle amount 1. For example, column
                    ' 2 = 2 with code 2 and column 4 = 2 with code 1.
                    KenkokuSetugo1(MMeasure, 7) = 1
                End If

            ElseIf (KenkokuSetugo1(MMeasure, 3) = 1 Or KenkokuSetugo1(MMeasure, 3) = 2 Or KenkokuSetugo1(MMeasure, 3) = 5 Or KenkokuSetugo1(MMeasure, 3) = 6) And _
                   (KenkokuSetugo1(MMeasure, 5) = 31 Or KenkokuSetugo1(MMeasure, 5) = 32 Or KenkokuSetugo1(MMeasure, 5) = 34 Or KenkokuSetugo1(MMeasure, 5) = 35 Or _
                    KenkokuSetugo1(MMeasure, 5) = 37 Or KenkokuSetugo1(MMeasure, 5) = 38) Then
                ' Column 3 code 1, 2, 5 or 6 against a column 5 code from 31 to 38. The column 5
                ' side is graded by its code alone: 37 or 38 counts as upper, and that side has no
                ' lower grade. Pairs of 1 or 5 with 32, 35 or 38 were already set to 0 by the
                ' earlier branch. For example, column 2 = 3, column 3 = 2 and column 5 = 37 give
                ' 4.
                If (KenkokuSetugo1(MMeasure, 2) = 3 Or KenkokuSetugo1(MMeasure, 2) = 3.5) And (KenkokuSetugo1(MMeasure, 5) = 37 Or KenkokuSetugo1(MMeasure, 5) = 38) Then
                    KenkokuSetugo1(MMeasure, 7) = 4
                ElseIf ((KenkokuSetugo1(MMeasure, 2) = 1 And (KenkokuSetugo1(MMeasure, 3) = 1 Or KenkokuSetugo1(MMeasure, 3) = 2)) Or (KenkokuSetugo1(MMeasure, 2) = 1.5 And (KenkokuSetugo1(MMeasure, 3) = 5 Or KenkokuSetugo1(MMeasure, 3) = 6))) And _
                       (KenkokuSetugo1(MMeasure, 5) = 37 Or KenkokuSetugo1(MMeasure, 5) = 38) Then
                    ' Lower on the column 3 side with code 37 or 38 on the other gives 2.
                    KenkokuSetugo1(MMeasure, 7) = 2
                ElseIf (KenkokuSetugo1(MMeasure, 2) = 1 And (KenkokuSetugo1(MMeasure, 3) = 1 Or KenkokuSetugo1(MMeasure, 3) = 2)) Or (KenkokuSetugo1(MMeasure, 2) = 1.5 And (KenkokuSetugo1(MMeasure, 3) = 5 Or KenkokuSetugo1(MMeasure, 3) = 6)) Then
                    ' Lower on the column 3 side with code 31, 32, 34 or 35 gives 0.5. For
                    ' example, column 2 = 1, column 3 = 2 and column 5 = 31.
                    KenkokuSetugo1(MMeasure, 7) = 0.5
                ElseIf (KenkokuSetugo1(MMeasure, 2) = 3 Or KenkokuSetugo1(MMeasure, 2) = 3.5) Or (KenkokuSetugo1(MMeasure, 5) = 37 Or KenkokuSetugo1(MMeasure, 5) = 38) Then
                    ' Either an upper column 2 value or code 37 or 38 alone gives 2.5.
                    KenkokuSetugo1(MMeasure, 7) = 2.5
                Else
                    ' No upper or lower grade on either side gives 1. For example, column 2 = 2,
                    ' column 3 = 2 and column 5 = 34.
                    KenkokuSetugo1(MMeasure, 7) = 1
                End If
            ElseIf (KenkokuSetugo1(MMeasure, 3) = 1 Or KenkokuSetugo1(MMeasure, 3) = 2 Or KenkokuSetugo1(MMeasure, 3) = 5 Or KenkokuSetugo1(MMeasure, 3) = 6) And _
                   (KenkokuSetugo1(MMeasure, 5) = 40 Or KenkokuSetugo1(MMeasure, 5) = 41 Or KenkokuSetugo1(MMeasure, 5) = 42 Or KenkokuSetugo1(MMeasure, 5) = 43) Then
                ' Column 3 code 1, 2, 5 or 6 against a column 5 code from 40 to 43. The column 5
                ' side is upper when column 4 is 4 with code 40 or 41, or 4.5 with code 42 or 43.
                ' It is lower when column 4 is 2 with code 40 or 41, or 2.5 with code 42 or 43.
                ' For example, column 2 = 3.5, column 3 = 6, column 4 = 4.5 and column 5 = 42 give
                ' 4.
                If (KenkokuSetugo1(MMeasure, 2) = 3 Or KenkokuSetugo1(MMeasure, 2) = 3.5) And _
                   ((KenkokuSetugo1(MMeasure, 4) = 4 And (KenkokuSetugo1(MMeasure, 5) = 40 Or KenkokuSetugo1(MMeasure, 5) = 41)) Or (KenkokuSetugo1(MMeasure, 4) = 4.5 And (KenkokuSetugo1(MMeasure, 5) = 42 Or KenkokuSetugo1(MMeasure, 5) = 43))) Then
                    KenkokuSetugo1(MMeasure, 7) = 4
                ElseIf ((KenkokuSetugo1(MMeasure, 2) = 1 And (KenkokuSetugo1(MMeasure, 3) = 1 Or KenkokuSetugo1(MMeasure, 3) = 2)) Or (KenkokuSetugo1(MMeasure, 2) = 1.5 And (KenkokuSetugo1(MMeasure, 3) = 5 Or KenkokuSetugo1(MMeasure, 3) = 6))) And _
                       ((KenkokuSetugo1(MMeasure, 4) = 2 And (KenkokuSetugo1(MMeasure, 5) = 40 Or KenkokuSetugo1(MMeasure, 5) = 41)) Or (KenkokuSetugo1(MMeasure, 4) = 2.5 And (KenkokuSetugo1(MMeasure, 5) = 42 Or KenkokuSetugo1(MMeasure, 5) = 43))) Then
                    ' Both sides lower gives 0. For example, column 2 = 1.5, column 3 = 5, column
                    ' 4 = 2 and column 5 = 40.
                    KenkokuSetugo1(MMeasure, 7) = 0
                ElseIf ((KenkokuSetugo1(MMeasure, 2) = 3 Or KenkokuSetugo1(MMeasure, 2) = 3.5) And _
                        ((KenkokuSetugo1(MMeasure, 4) = 2 And (KenkokuSetugo1(MMeasure, 5) = 40 Or KenkokuSetugo1(MMeasure, 5) = 41)) Or (KenkokuSetugo1(MMeasure, 4) = 2.5 And (KenkokuSetugo1(MMeasure, 5) = 42 Or KenkokuSetugo1(MMeasure, 5) = 43)))) Or _
                       (((KenkokuSetugo1(MMeasure, 4) = 4 And (KenkokuSetugo1(MMeasure, 5) = 40 Or KenkokuSetugo1(MMeasure, 5) = 41)) Or (KenkokuSetugo1(MMeasure, 4) = 4.5 And (KenkokuSetugo1(MMeasure, 5) = 42 Or KenkokuSetugo1(MMeasure, 5) = 43))) And _
                        ((KenkokuSetugo1(MMeasure, 2) = 1 And (KenkokuSetugo1(MMeasure, 3) = 1 Or KenkokuSetugo1(MMeasure, 3) = 2)) Or (KenkokuSetugo1(MMeasure, 2) = 1.5 And (KenkokuSetugo1(MMeasure, 3) = 5 Or KenkokuSetugo1(MMeasure, 3) = 6)))) Then
                    ' An upper side paired with a lower side, in either order, gives 2. It sits
                    ' ahead of the 0.5 test for the same reason as in the branch above.
                    KenkokuSetugo1(MMeasure, 7) = 2
                ElseIf ((KenkokuSetugo1(MMeasure, 2) = 1 And (KenkokuSetugo1(MMeasure, 3) = 1 Or KenkokuSetugo1(MMeasure, 3) = 2)) Or (KenkokuSetugo1(MMeasure, 2) = 1.5 And (KenkokuSetugo1(MMeasure, 3) = 5 Or KenkokuSetugo1(MMeasure, 3) = 6))) Or _
                       ((KenkokuSetugo1(MMeasure, 4) = 2 And (KenkokuSetugo1(MMeasure, 5) = 40 Or KenkokuSetugo1(MMeasure, 5) = 41)) Or (KenkokuSetugo1(MMeasure, 4) = 2.5 And (KenkokuSetugo1(MMeasure, 5) = 42 Or KenkokuSetugo1(MMeasure, 5) = 43))) Then
                    ' One lower side and a neither side gives 0.5.
                    KenkokuSetugo1(MMeasure, 7) = 0.5
                ElseIf (KenkokuSetugo1(MMeasure, 2) = 3 Or KenkokuSetugo1(MMeasure, 2) = 3.5) Or _
                       ((KenkokuSetugo1(MMeasure, 4) = 4 And (KenkokuSetugo1(MMeasure, 5) = 40 Or KenkokuSetugo1(MMeasure, 5) = 41)) Or (KenkokuSetugo1(MMeasure, 4) = 4.5 And (KenkokuSetugo1(MMeasure, 5) = 42 Or KenkokuSetugo1(MMeasure, 5) = 43))) Then
                    ' One upper side and a neither side gives 2.5.
                    KenkokuSetugo1(MMeasure, 7) = 2.5
                Else
                    ' Neither side graded gives 1. For example, column 4 = 3 with column 5 = 40 is
                    ' neither, and column 2 = 2 with column 3 = 1 is neither.
                    KenkokuSetugo1(MMeasure, 7) = 1
                End If
            ElseIf (KenkokuSetugo1(MMeasure, 3) = 31 Or KenkokuSetugo1(MMeasure, 3) = 32 Or KenkokuSetugo1(MMeasure, 3) = 34 Or _
                    KenkokuSetugo1(MMeasure, 3) = 35 Or KenkokuSetugo1(MMeasure, 3) = 37 Or KenkokuSetugo1(MMeasure, 3) = 38) And _
                   (KenkokuSetugo1(MMeasure, 5) = 1 Or KenkokuSetugo1(MMeasure, 5) = 2 Or KenkokuSetugo1(MMeasure, 5) = 5 Or KenkokuSetugo1(MMeasure, 5) = 6) Then
                ' Mirror of the 1, 2, 5, 6 against 31–38 branch, with the sides swapped. Column 3
                ' code 37 or 38 counts as upper on its own. Column 5 is graded by column 4: upper
                ' at 3 or 3.5, lower at 1 with code 1 or 2, or at 1.5 with code 5 or 6. The signs
                ' stay positive here.
                If (KenkokuSetugo1(MMeasure, 4) = 3 Or KenkokuSetugo1(MMeasure, 4) = 3.5) And (KenkokuSetugo1(MMeasure, 3) = 37 Or KenkokuSetugo1(MMeasure, 3) = 38) Then
                    KenkokuSetugo1(MMeasure, 7) = 4
                ElseIf ((KenkokuSetugo1(MMeasure, 4) = 1 And (KenkokuSetugo1(MMeasure, 5) = 1 Or KenkokuSetugo1(MMeasure, 5) = 2)) Or (KenkokuSetugo1(MMeasure, 4) = 1.5 And (KenkokuSetugo1(MMeasure, 5) = 5 Or KenkokuSetugo1(MMeasure, 5) = 6))) And _
                       (KenkokuSetugo1(MMeasure, 3) = 37 Or KenkokuSetugo1(MMeasure, 3) = 38) Then
                    ' Code 37 or 38 on the column 3 side with a lower column 5 side gives 2.
                    KenkokuSetugo1(MMeasure, 7) = 2
                ElseIf (KenkokuSetugo1(MMeasure, 4) = 1 And (KenkokuSetugo1(MMeasure, 5) = 1 Or KenkokuSetugo1(MMeasure, 5) = 2)) Or (KenkokuSetugo1(MMeasure, 4) = 1.5 And (KenkokuSetugo1(MMeasure, 5) = 5 Or KenkokuSetugo1(MMeasure, 5) = 6)) Then
                    ' A lower column 5 side with column 3 code 31, 32, 34 or 35 gives 0.5.
                    KenkokuSetugo1(MMeasure, 7) = 0.5
                ElseIf (KenkokuSetugo1(MMeasure, 4) = 3 Or KenkokuSetugo1(MMeasure, 4) = 3.5) Or (KenkokuSetugo1(MMeasure, 3) = 37 Or KenkokuSetugo1(MMeasure, 3) = 38) Then
                    ' Either code 37 or 38 alone, or a column 4 value of 3 or 3.5 alone, gives
                    ' 2.5.
                    KenkokuSetugo1(MMeasure, 7) = 2.5
                Else
                    ' No graded side gives 1. For example, column 3 = 32, column 4 = 2 and column
                    ' 5 = 1.
                    KenkokuSetugo1(MMeasure, 7) = 1
                End If
            ElseIf (KenkokuSetugo1(MMeasure, 3) = 31 Or KenkokuSetugo1(MMeasure, 3) = 32 Or KenkokuSetugo1(MMeasure, 3) = 34 Or _
                    KenkokuSetugo1(MMeasure, 3) = 35 Or KenkokuSetugo1(MMeasure, 3) = 37 Or KenkokuSetugo1(MMeasure, 3) = 38) And _
                   (KenkokuSetugo1(MMeasure, 5) = 31 Or KenkokuSetugo1(MMeasure, 5) = 32 Or KenkokuSetugo1(MMeasure, 5) = 34 Or _
                    KenkokuSetugo1(MMeasure, 5) = 35 Or KenkokuSetugo1(MMeasure, 5) = 37 Or KenkokuSetugo1(MMeasure, 5) = 38) Then
                ' Both codes are from 31 to 38, and columns 2 and 4 are not read at all. Only
                ' codes 37 and 38 count as upper. For example, column 3 = 38 with column 5 = 37
                ' gives 4. Column 3 = 37 with column 5 = 38 never reaches here, because the
                ' earlier pair branch already set it to 0.
                If (KenkokuSetugo1(MMeasure, 3) = 37 Or KenkokuSetugo1(MMeasure, 3) = 38) And (KenkokuSetugo1(MMeasure, 5) = 37 Or KenkokuSetugo1(MMeasure, 5) = 38) Then
                    KenkokuSetugo1(MMeasure, 7) = 4
                ElseIf (KenkokuSetugo1(MMeasure, 3) = 37 Or KenkokuSetugo1(MMeasure, 3) = 38) Or (KenkokuSetugo1(MMeasure, 5) = 37 Or KenkokuSetugo1(MMeasure, 5) = 38) Then
                    ' Exactly one side with code 37 or 38 gives 2.5. For example, column 3 = 38
                    ' with column 5 = 31.
                    KenkokuSetugo1(MMeasure, 7) = 2.5
                Else
                    ' Neither side 37 or 38 gives 1. For example, column 3 = 32 with column 5 =
                    ' 35.
                    KenkokuSetugo1(MMeasure, 7) = 1
                End If
            ElseIf (KenkokuSetugo1(MMeasure, 3) = 31 Or KenkokuSetugo1(MMeasure, 3) = 32 Or KenkokuSetugo1(MMeasure, 3) = 34 Or _
                    KenkokuSetugo1(MMeasure, 3) = 35 Or KenkokuSetugo1(MMeasure, 3) = 37 Or KenkokuSetugo1(MMeasure, 3) = 38) And _
                   (KenkokuSetugo1(MMeasure, 5) = 40 Or KenkokuSetugo1(MMeasure, 5) = 41 Or KenkokuSetugo1(MMeasure, 5) = 42 Or KenkokuSetugo1(MMeasure, 5) = 43) Then
                ' Column 3 code from 31 to 38 against a column 5 code from 40 to 43. This ladder
                ' has no 0 or 0.5 rung, so a lower column 5 side on its own still ends at 1.
                ' Column 3 code 37 or 38 with an upper column 5 side gives 4.
                If (KenkokuSetugo1(MMeasure, 3) = 37 Or KenkokuSetugo1(MMeasure, 3) = 38) And _
                   ((KenkokuSetugo1(MMeasure, 4) = 4 And (KenkokuSetugo1(MMeasure, 5) = 40 Or KenkokuSetugo1(MMeasure, 5) = 41)) Or (KenkokuSetugo1(MMeasure, 4) = 4.5 And (KenkokuSetugo1(MMeasure, 5) = 42 Or KenkokuSetugo1(MMeasure, 5) = 43))) Then
                    KenkokuSetugo1(MMeasure, 7) = 4
                ElseIf (KenkokuSetugo1(MMeasure, 3) = 37 Or KenkokuSetugo1(MMeasure, 3) = 38) And _
                       ((KenkokuSetugo1(MMeasure, 4) = 2 And (KenkokuSetugo1(MMeasure, 5) = 40 Or KenkokuSetugo1(MMeasure, 5) = 41)) Or (KenkokuSetugo1(MMeasure, 4) = 2.5 And (KenkokuSetugo1(MMeasure, 5) = 42 Or KenkokuSetugo1(MMeasure, 5) = 43))) Then
                    ' Column 3 code 37 or 38 with a lower column 5 side gives 2. For example,
                    ' column 3 = 38, column 4 = 2.5 and column 5 = 43.
                    KenkokuSetugo1(MMeasure, 7) = 2
                ElseIf (KenkokuSetugo1(MMeasure, 3) = 37 Or KenkokuSetugo1(MMeasure, 3) = 38) Or _
                       ((KenkokuSetugo1(MMeasure, 4) = 4 And (KenkokuSetugo1(MMeasure, 5) = 40 Or KenkokuSetugo1(MMeasure, 5) = 41)) Or (KenkokuSetugo1(MMeasure, 4) = 4.5 And (KenkokuSetugo1(MMeasure, 5) = 42 Or KenkokuSetugo1(MMeasure, 5) = 43))) Then
                    ' Either upper side alone gives 2.5.
                    KenkokuSetugo1(MMeasure, 7) = 2.5
                Else
                    ' Everything else gives 1, including a lower column 5 side paired with code 31
                    ' or 34, such as column 3 = 31, column 4 = 2 and column 5 = 41.
                    KenkokuSetugo1(MMeasure, 7) = 1
                End If
            ElseIf (KenkokuSetugo1(MMeasure, 5) = 1 Or KenkokuSetugo1(MMeasure, 5) = 2 Or KenkokuSetugo1(MMeasure, 5) = 5 Or KenkokuSetugo1(MMeasure, 5) = 6) And _
                   (KenkokuSetugo1(MMeasure, 3) = 40 Or KenkokuSetugo1(MMeasure, 3) = 41 Or KenkokuSetugo1(MMeasure, 3) = 42 Or KenkokuSetugo1(MMeasure, 3) = 43) Then
                ' Column 5 code 1, 2, 5 or 6 against a column 3 code from 40 to 43. This mirrors
                ' the 1, 2, 5, 6 against 40–43 branch with the roles of columns 2 and 4 exchanged.
                ' Upper on the column 3 side is column 2 = 4 with code 40 or 41, or 4.5 with 42 or
                ' 43. Lower is 2 with 40 or 41, or 2.5 with 42 or 43.
                If (KenkokuSetugo1(MMeasure, 4) = 3 Or KenkokuSetugo1(MMeasure, 4) = 3.5) And _
                   ((KenkokuSetugo1(MMeasure, 2) = 4 And (KenkokuSetugo1(MMeasure, 3) = 40 Or KenkokuSetugo1(MMeasure, 3) = 41)) Or (KenkokuSetugo1(MMeasure, 2) = 4.5 And (KenkokuSetugo1(MMeasure, 3) = 42 Or KenkokuSetugo1(MMeasure, 3) = 43))) Then
                    KenkokuSetugo1(MMeasure, 7) = 4
                ElseIf ((KenkokuSetugo1(MMeasure, 4) = 1 And (KenkokuSetugo1(MMeasure, 5) = 1 Or KenkokuSetugo1(MMeasure, 5) = 2)) Or (KenkokuSetugo1(MMeasure, 4) = 1.5 And (KenkokuSetugo1(MMeasure, 5) = 5 Or KenkokuSetugo1(MMeasure, 5) = 6))) And _
                       ((KenkokuSetugo1(MMeasure, 2) = 2 And (KenkokuSetugo1(MMeasure, 3) = 40 Or KenkokuSetugo1(MMeasure, 3) = 41)) Or (KenkokuSetugo1(MMeasure, 2) = 2.5 And (KenkokuSetugo1(MMeasure, 3) = 42 Or KenkokuSetugo1(MMeasure, 3) = 43))) Then
                    ' Both sides lower gives 0. For example, column 2 = 2, column 3 = 41, column 4
                    ' = 1 and column 5 = 2.
                    KenkokuSetugo1(MMeasure, 7) = 0
                ElseIf ((KenkokuSetugo1(MMeasure, 4) = 3 Or KenkokuSetugo1(MMeasure, 4) = 3.5) And _
                        ((KenkokuSetugo1(MMeasure, 2) = 2 And (KenkokuSetugo1(MMeasure, 3) = 40 Or KenkokuSetugo1(MMeasure, 3) = 41)) Or (KenkokuSetugo1(MMeasure, 2) = 2.5 And (KenkokuSetugo1(MMeasure, 3) = 42 Or KenkokuSetugo1(MMeasure, 3) = 43)))) Or _
                       (((KenkokuSetugo1(MMeasure, 2) = 4 And (KenkokuSetugo1(MMeasure, 3) = 40 Or KenkokuSetugo1(MMeasure, 3) = 41)) Or (KenkokuSetugo1(MMeasure, 2) = 4.5 And (KenkokuSetugo1(MMeasure, 3) = 42 Or KenkokuSetugo1(MMeasure, 3) = 43))) And _
                        ((KenkokuSetugo1(MMeasure, 4) = 1 And (KenkokuSetugo1(MMeasure, 5) = 1 Or KenkokuSetugo1(MMeasure, 5) = 2)) Or (KenkokuSetugo1(MMeasure, 4) = 1.5 And (KenkokuSetugo1(MMeasure, 5) = 5 Or KenkokuSetugo1(MMeasure, 5) = 6)))) Then
                    ' Upper on one side with lower on the other gives 2. This test must stay ahead
                    ' of the 0.5 test.
                    KenkokuSetugo1(MMeasure, 7) = 2
                ElseIf ((KenkokuSetugo1(MMeasure, 4) = 1 And (KenkokuSetugo1(MMeasure, 5) = 1 Or KenkokuSetugo1(MMeasure, 5) = 2)) Or (KenkokuSetugo1(MMeasure, 4) = 1.5 And (KenkokuSetugo1(MMeasure, 5) = 5 Or KenkokuSetugo1(MMeasure, 5) = 6))) Or _
                       ((KenkokuSetugo1(MMeasure, 2) = 2 And (KenkokuSetugo1(MMeasure, 3) = 40 Or KenkokuSetugo1(MMeasure, 3) = 41)) Or (KenkokuSetugo1(MMeasure, 2) = 2.5 And (KenkokuSetugo1(MMeasure, 3) = 42 Or KenkokuSetugo1(MMeasure, 3) = 43))) Then
                    ' One lower side and a neither side gives 0.5.
                    KenkokuSetugo1(MMeasure, 7) = 0.5
                ElseIf (KenkokuSetugo1(MMeasure, 4) = 3 Or KenkokuSetugo1(MMeasure, 4) = 3.5) Or _
                       ((KenkokuSetugo1(MMeasure, 2) = 4 And (KenkokuSetugo1(MMeasure, 3) = 40 Or KenkokuSetugo1(MMeasure, 3) = 41)) Or (KenkokuSetugo1(MMeasure, 2) = 4.5 And (KenkokuSetugo1(MMeasure, 3) = 42 Or KenkokuSetugo1(MMeasure, 3) = 43))) Then
                    ' One upper side and a neither side gives 2.5.
                    KenkokuSetugo1(MMeasure, 7) = 2.5
                Else
                    ' No graded side gives 1.
                    KenkokuSetugo1(MMeasure, 7) = 1
                End If
            ElseIf (KenkokuSetugo1(MMeasure, 5) = 31 Or KenkokuSetugo1(MMeasure, 5) = 32 Or KenkokuSetugo1(MMeasure, 5) = 34 Or _
                    KenkokuSetugo1(MMeasure, 5) = 35 Or KenkokuSetugo1(MMeasure, 5) = 37 Or KenkokuSetugo1(MMeasure, 5) = 38) And _
                   (KenkokuSetugo1(MMeasure, 3) = 40 Or KenkokuSetugo1(MMeasure, 3) = 41 Or KenkokuSetugo1(MMeasure, 3) = 42 Or KenkokuSetugo1(MMeasure, 3) = 43) Then
                ' Column 5 code from 31 to 38 against a column 3 code from 40 to 43, the mirror of
                ' the 31–38 against 40–43 branch. Column 5 code 37 or 38 counts as upper. The
                ' column 3 side is graded by column 2. As in that branch, there is no 0 or 0.5
                ' rung.
                If (KenkokuSetugo1(MMeasure, 5) = 37 Or KenkokuSetugo1(MMeasure, 5) = 38) And _
                   ((KenkokuSetugo1(MMeasure, 2) = 4 And (KenkokuSetugo1(MMeasure, 3) = 40 Or KenkokuSetugo1(MMeasure, 3) = 41)) Or (KenkokuSetugo1(MMeasure, 2) = 4.5 And (KenkokuSetugo1(MMeasure, 3) = 42 Or KenkokuSetugo1(MMeasure, 3) = 43))) Then
                    KenkokuSetugo1(MMeasure, 7) = 4
                ElseIf (KenkokuSetugo1(MMeasure, 5) = 37 Or KenkokuSetugo1(MMeasure, 5) = 38) And _
                       ((KenkokuSetugo1(MMeasure, 2) = 2 And (KenkokuSetugo1(MMeasure, 3) = 40 Or KenkokuSetugo1(MMeasure, 3) = 41)) Or (KenkokuSetugo1(MMeasure, 2) = 2.5 And (KenkokuSetugo1(MMeasure, 3) = 42 Or KenkokuSetugo1(MMeasure, 3) = 43))) Then
                    ' Column 5 code 37 or 38 with a lower column 3 side gives 2.
                    KenkokuSetugo1(MMeasure, 7) = 2
                ElseIf (KenkokuSetugo1(MMeasure, 5) = 37 Or KenkokuSetugo1(MMeasure, 5) = 38) Or _
                       ((KenkokuSetugo1(MMeasure, 2) = 4 And (KenkokuSetugo1(MMeasure, 3) = 40 Or KenkokuSetugo1(MMeasure, 3) = 41)) Or (KenkokuSetugo1(MMeasure, 2) = 4.5 And (KenkokuSetugo1(MMeasure, 3) = 42 Or KenkokuSetugo1(MMeasure, 3) = 43))) Then
                    ' Either upper side alone gives 2.5.
                    KenkokuSetugo1(MMeasure, 7) = 2.5
                Else
                    ' Everything else gives 1.
                    KenkokuSetugo1(MMeasure, 7) = 1
                End If
            ElseIf (KenkokuSetugo1(MMeasure, 3) = 40 Or KenkokuSetugo1(MMeasure, 3) = 41 Or KenkokuSetugo1(MMeasure, 3) = 42 Or KenkokuSetugo1(MMeasure, 3) = 43) And _
                   (KenkokuSetugo1(MMeasure, 5) = 40 Or KenkokuSetugo1(MMeasure, 5) = 41 Or KenkokuSetugo1(MMeasure, 5) = 42 Or KenkokuSetugo1(MMeasure, 5) = 43) Then
                ' Both codes from 40 to 43, each side graded by its own value. Codes 40 and 41 use
                ' 4 for upper and 2 for lower; 42 and 43 use 4.5 and 2.5. For example, column 2 =
                ' 4, column 3 = 41, column 4 = 4.5 and column 5 = 43 give 4. Pairs such as 40 with
                ' 41, or 42 with 43, were already set to 0 by the earlier pair branch.
                If ((KenkokuSetugo1(MMeasure, 2) = 4 And (KenkokuSetugo1(MMeasure, 3) = 40 Or KenkokuSetugo1(MMeasure, 3) = 41)) Or (KenkokuSetugo1(MMeasure, 2) = 4.5 And (KenkokuSetugo1(MMeasure, 3) = 42 Or KenkokuSetugo1(MMeasure, 3) = 43))) And _
                   ((KenkokuSetugo1(MMeasure, 4) = 4 And (KenkokuSetugo1(MMeasure, 5) = 40 Or KenkokuSetugo1(MMeasure, 5) = 41)) Or (KenkokuSetugo1(MMeasure, 4) = 4.5 And (KenkokuSetugo1(MMeasure, 5) = 42 Or KenkokuSetugo1(MMeasure, 5) = 43))) Then
                    KenkokuSetugo1(MMeasure, 7) = 4
                ElseIf ((KenkokuSetugo1(MMeasure, 2) = 2 And (KenkokuSetugo1(MMeasure, 3) = 40 Or KenkokuSetugo1(MMeasure, 3) = 41)) Or (KenkokuSetugo1(MMeasure, 2) = 2.5 And (KenkokuSetugo1(MMeasure, 3) = 42 Or KenkokuSetugo1(MMeasure, 3) = 43))) And _
                       ((KenkokuSetugo1(MMeasure, 4) = 2 And (KenkokuSetugo1(MMeasure, 5) = 40 Or KenkokuSetugo1(MMeasure, 5) = 41)) Or (KenkokuSetugo1(MMeasure, 4) = 2.5 And (KenkokuSetugo1(MMeasure, 5) = 42 Or KenkokuSetugo1(MMeasure, 5) = 43))) Then
                    ' Both sides lower gives 0.
                    KenkokuSetugo1(MMeasure, 7) = 0
                ElseIf (((KenkokuSetugo1(MMeasure, 2) = 4 And (KenkokuSetugo1(MMeasure, 3) = 40 Or KenkokuSetugo1(MMeasure, 3) = 41)) Or (KenkokuSetugo1(MMeasure, 2) = 4.5 And (KenkokuSetugo1(MMeasure, 3) = 42 Or KenkokuSetugo1(MMeasure, 3) = 43))) And _
                        ((KenkokuSetugo1(MMeasure, 4) = 2 And (KenkokuSetugo1(MMeasure, 5) = 40 Or KenkokuSetugo1(MMeasure, 5) = 41)) Or (KenkokuSetugo1(MMeasure, 4) = 2.5 And (KenkokuSetugo1(MMeasure, 5) = 42 Or KenkokuSetugo1(MMeasure, 5) = 43)))) Or _
                       (((KenkokuSetugo1(MMeasure, 4) = 4 And (KenkokuSetugo1(MMeasure, 5) = 40 Or KenkokuSetugo1(MMeasure, 5) = 41)) Or (KenkokuSetugo1(MMeasure, 4) = 4.5 And (KenkokuSetugo1(MMeasure, 5) = 42 Or KenkokuSetugo1(MMeasure, 5) = 43))) And _
                        ((KenkokuSetugo1(MMeasure, 2) = 2 And (KenkokuSetugo1(MMeasure, 3) = 40 Or KenkokuSetugo1(MMeasure, 3) = 41)) Or (KenkokuSetugo1(MMeasure, 2) = 2.5 And (KenkokuSetugo1(MMeasure, 3) = 42 Or KenkokuSetugo1(MMeasure, 3) = 43)))) Then
                    ' Upper on one side with lower on the other gives 2. For example, column 2 =
                    ' 4, column 3 = 41, column 4 = 2.5 and column 5 = 42.
                    KenkokuSetugo1(MMeasure, 7) = 2
                ElseIf ((KenkokuSetugo1(MMeasure, 2) = 2 And (KenkokuSetugo1(MMeasure, 3) = 40 Or KenkokuSetugo1(MMeasure, 3) = 41)) Or (KenkokuSetugo1(MMeasure, 2) = 2.5 And (KenkokuSetugo1(MMeasure, 3) = 42 Or KenkokuSetugo1(MMeasure, 3) = 43))) Or _
                       ((KenkokuSetugo1(MMeasure, 4) = 2 And (KenkokuSetugo1(MMeasure, 5) = 40 Or KenkokuSetugo1(MMeasure, 5) = 41)) Or (KenkokuSetugo1(MMeasure, 4) = 2.5 And (KenkokuSetugo1(MMeasure, 5) = 42 Or KenkokuSetugo1(MMeasure, 5) = 43))) Then
                    ' One lower side and a neither side gives 0.5.
                    KenkokuSetugo1(MMeasure, 7) = 0.5
                ElseIf ((KenkokuSetugo1(MMeasure, 2) = 4 And (KenkokuSetugo1(MMeasure, 3) = 40 Or KenkokuSetugo1(MMeasure, 3) = 41)) Or (KenkokuSetugo1(MMeasure, 2) = 4.5 And (KenkokuSetugo1(MMeasure, 3) = 42 Or KenkokuSetugo1(MMeasure, 3) = 43))) Or _
                       ((KenkokuSetugo1(MMeasure, 4) = 4 And (KenkokuSetugo1(MMeasure, 5) = 40 Or KenkokuSetugo1(MMeasure, 5) = 41)) Or (KenkokuSetugo1(MMeasure, 4) = 4.5 And (KenkokuSetugo1(MMeasure, 5) = 42 Or KenkokuSetugo1(MMeasure, 5) = 43))) Then
                    ' One upper side and a neither side gives 2.5.
                    KenkokuSetugo1(MMeasure, 7) = 2.5
                Else
                    ' Values matching neither grade on both sides give 1. For example, column 2 =
                    ' 3 with code 41 and column 4 = 3 with code 40.
                    KenkokuSetugo1(MMeasure, 7) = 1
                End If
            ElseIf (KenkokuSetugo1(MMeasure, 3) = 2 Or KenkokuSetugo1(MMeasure, 3) = 6) And _
                   (KenkokuSetugo1(MMeasure, 5) = 3 Or KenkokuSetugo1(MMeasure, 5) = 4 Or _
                    (KenkokuSetugo1(MMeasure, 5) >= 7 And KenkokuSetugo1(MMeasure, 5) <= 18) Or _
                    KenkokuSetugo1(MMeasure, 5) = 33 Or KenkokuSetugo1(MMeasure, 5) = 36 Or _
                    KenkokuSetugo1(MMeasure, 5) = 39 Or KenkokuSetugo1(MMeasure, 5) >= 44) Then
                If KenkokuSetugo1(MMeasure, 2) = 3 Or KenkokuSetugo1(MMeasure, 2) = 3.5 Then
                    ' Column 3 code 2 or 6 against a column 5 code outside the graded groups: 3,
                    ' 4, 7 to 18, 33, 36, 39, or 44 and above. Only column 2 matters here. 7 to 18
                    ' is a range test rather than a list of equalities, unlike the lists in the
                    ' branches that follow. A column 2 value of 3 or 3.5 gives 2.
                    KenkokuSetugo1(MMeasure, 7) = 2
                ElseIf (KenkokuSetugo1(MMeasure, 2) = 1 And KenkokuSetugo1(MMeasure, 3) = 2) Or (KenkokuSetugo1(MMeasure, 2) = 1.5 And KenkokuSetugo1(MMeasure, 3) = 6) Then
                    ' The lower value for the code, 1 with code 2 or 1.5 with code 6, gives 0.
                    KenkokuSetugo1(MMeasure, 7) = 0
                Else
                    ' Any other column 2 value gives 0.5. For example, column 2 = 2 with column 3
                    ' = 2.
                    KenkokuSetugo1(MMeasure, 7) = 0.5
                End If
            ElseIf (KenkokuSetugo1(MMeasure, 3) = 1 Or KenkokuSetugo1(MMeasure, 3) = 5) And _
                   (KenkokuSetugo1(MMeasure, 5) = 3 Or KenkokuSetugo1(MMeasure, 5) = 4 Or KenkokuSetugo1(MMeasure, 5) = 7 Or _
                    KenkokuSetugo1(MMeasure, 5) = 8 Or KenkokuSetugo1(MMeasure, 5) = 9 Or KenkokuSetugo1(MMeasure, 5) = 10 Or _
                    KenkokuSetugo1(MMeasure, 5) = 11 Or KenkokuSetugo1(MMeasure, 5) = 18 Or KenkokuSetugo1(MMeasure, 5) = 12 Or _
                    KenkokuSetugo1(MMeasure, 5) = 13 Or KenkokuSetugo1(MMeasure, 5) = 14 Or KenkokuSetugo1(MMeasure, 5) = 15 Or _
                    KenkokuSetugo1(MMeasure, 5) = 16 Or KenkokuSetugo1(MMeasure, 5) = 17 Or KenkokuSetugo1(MMeasure, 5) = 33 Or _
                    KenkokuSetugo1(MMeasure, 5) = 36 Or KenkokuSetugo1(MMeasure, 5) = 39 Or KenkokuSetugo1(MMeasure, 5) >= 44) Then
                ' Column 3 code 1 or 5 against the same ungraded column 5 codes gives 0, whatever
                ' column 2 holds. Codes 10, 13, 15 and 17 reach 0 even earlier, through the pair
                ' branch.
                KenkokuSetugo1(MMeasure, 7) = 0
            ElseIf (KenkokuSetugo1(MMeasure, 3) = 31 Or KenkokuSetugo1(MMeasure, 3) = 32 Or KenkokuSetugo1(MMeasure, 3) = 34 Or _
                    KenkokuSetugo1(MMeasure, 3) = 35 Or KenkokuSetugo1(MMeasure, 3) = 37 Or KenkokuSetugo1(MMeasure, 3) = 38) And _
                   (KenkokuSetugo1(MMeasure, 5) = 3 Or KenkokuSetugo1(MMeasure, 5) = 4 Or KenkokuSetugo1(MMeasure, 5) = 7 Or _
                    KenkokuSetugo1(MMeasure, 5) = 8 Or KenkokuSetugo1(MMeasure, 5) = 9 Or KenkokuSetugo1(MMeasure, 5) = 10 Or _
                    KenkokuSetugo1(MMeasure, 5) = 11 Or KenkokuSetugo1(MMeasure, 5) = 18 Or KenkokuSetugo1(MMeasure, 5) = 12 Or _
                    KenkokuSetugo1(MMeasure, 5) = 13 Or KenkokuSetugo1(MMeasure, 5) = 14 Or KenkokuSetugo1(MMeasure, 5) = 15 Or _
                    KenkokuSetugo1(MMeasure, 5) = 16 Or KenkokuSetugo1(MMeasure, 5) = 17 Or KenkokuSetugo1(MMeasure, 5) = 33 Or _
                    KenkokuSetugo1(MMeasure, 5) = 36 Or KenkokuSetugo1(MMeasure, 5) = 39 Or KenkokuSetugo1(MMeasure, 5) >= 44) Then
                If KenkokuSetugo1(MMeasure, 3) = 31 Or KenkokuSetugo1(MMeasure, 3) = 34 Or _
                   KenkokuSetugo1(MMeasure, 3) = 37 Then
                    ' Column 3 code 31, 34 or 37 against an ungraded column 5 code gives 0. Code
                    ' 37 falls in this group, so it gives 0 here even though it is upper
                    ' elsewhere.
                    KenkokuSetugo1(MMeasure, 7) = 0
                ElseIf KenkokuSetugo1(MMeasure, 3) = 38 Then
                    ' Column 3 code 38 is the only code in this group that gives 2.
                    KenkokuSetugo1(MMeasure, 7) = 2
                Else
                    ' The remaining codes, 32 and 35, give 0.5.
                    KenkokuSetugo1(MMeasure, 7) = 0.5
                End If
            ElseIf (KenkokuSetugo1(MMeasure, 3) = 40 Or KenkokuSetugo1(MMeasure, 3) = 41 Or KenkokuSetugo1(MMeasure, 3) = 42 Or KenkokuSetugo1(MMeasure, 3) = 43) And _
                   (KenkokuSetugo1(MMeasure, 5) = 3 Or KenkokuSetugo1(MMeasure, 5) = 4 Or KenkokuSetugo1(MMeasure, 5) = 7 Or _
                    KenkokuSetugo1(MMeasure, 5) = 8 Or KenkokuSetugo1(MMeasure, 5) = 9 Or KenkokuSetugo1(MMeasure, 5) = 10 Or _
                    KenkokuSetugo1(MMeasure, 5) = 11 Or KenkokuSetugo1(MMeasure, 5) = 18 Or KenkokuSetugo1(MMeasure, 5) = 12 Or _
                    KenkokuSetugo1(MMeasure, 5) = 13 Or KenkokuSetugo1(MMeasure, 5) = 14 Or KenkokuSetugo1(MMeasure, 5) = 15 Or _
                    KenkokuSetugo1(MMeasure, 5) = 16 Or KenkokuSetugo1(MMeasure, 5) = 17 Or KenkokuSetugo1(MMeasure, 5) = 33 Or _
                    KenkokuSetugo1(MMeasure, 5) = 36 Or KenkokuSetugo1(MMeasure, 5) = 39 Or KenkokuSetugo1(MMeasure, 5) >= 44) Then
                If KenkokuSetugo1(MMeasure, 3) = 40 Or KenkokuSetugo1(MMeasure, 3) = 42 Then
                    ' Column 3 code 40 or 42 against an ungraded column 5 code gives 0, whatever
                    ' column 2 holds.
                    KenkokuSetugo1(MMeasure, 7) = 0
                ElseIf (KenkokuSetugo1(MMeasure, 3) = 41 And KenkokuSetugo1(MMeasure, 2) = 4) Or _
                       (KenkokuSetugo1(MMeasure, 3) = 43 And KenkokuSetugo1(MMeasure, 2) = 4.5) Then
                    ' Codes 41 and 43 are graded by column 2. The upper value (4 for 41, 4.5 for
                    ' 43) gives 2.
                    KenkokuSetugo1(MMeasure, 7) = 2
                ElseIf (KenkokuSetugo1(MMeasure, 3) = 41 And KenkokuSetugo1(MMeasure, 2) = 2) Or _
                       (KenkokuSetugo1(MMeasure, 3) = 43 And KenkokuSetugo1(MMeasure, 2) = 2.5) Then
                    ' The lower value (2 for 41, 2.5 for 43) gives 0.
                    KenkokuSetugo1(MMeasure, 7) = 0
                Else
                    ' Any other value with code 41 or 43 gives 0.5. For example, column 3 = 41
                    ' with column 2 = 3.
                    KenkokuSetugo1(MMeasure, 7) = 0.5
                End If
            ElseIf (KenkokuSetugo1(MMeasure, 3) = 3 Or KenkokuSetugo1(MMeasure, 3) = 4 Or KenkokuSetugo1(MMeasure, 3) = 7 Or _
                    KenkokuSetugo1(MMeasure, 3) = 8 Or KenkokuSetugo1(MMeasure, 3) = 9 Or KenkokuSetugo1(MMeasure, 3) = 10 Or _
                    KenkokuSetugo1(MMeasure, 3) = 11 Or KenkokuSetugo1(MMeasure, 3) = 18 Or KenkokuSetugo1(MMeasure, 3) = 12 Or _
                    KenkokuSetugo1(MMeasure, 3) = 13 Or KenkokuSetugo1(MMeasure, 3) = 14 Or KenkokuSetugo1(MMeasure, 3) = 15 Or _
                    KenkokuSetugo1(MMeasure, 3) = 16 Or KenkokuSetugo1(MMeasure, 3) = 17 Or KenkokuSetugo1(MMeasure, 3) = 33 Or _
                    KenkokuSetugo1(MMeasure, 3) = 36 Or KenkokuSetugo1(MMeasure, 3) = 39 Or KenkokuSetugo1(MMeasure, 3) >= 44) And _
                   (KenkokuSetugo1(MMeasure, 5) = 1 Or KenkokuSetugo1(MMeasure, 5) = 5) Then
                ' An ungraded column 3 code (3, 4, 7 to 18, 33, 36, 39, or 44 and above) against
                ' column 5 code 1 or 5. Only column 4 matters, and 3 or 3.5 gives 2. Codes 2 and 6
                ' in column 5 are handled separately further down.
                If KenkokuSetugo1(MMeasure, 4) = 3 Or KenkokuSetugo1(MMeasure, 4) = 3.5 Then
                    KenkokuSetugo1(MMeasure, 7) = 2
                ElseIf (KenkokuSetugo1(MMeasure, 4) = 1 And KenkokuSetugo1(MMeasure, 5) = 1) Or _
                       (KenkokuSetugo1(MMeasure, 4) = 1.5 And KenkokuSetugo1(MMeasure, 5) = 5) Then
                    ' Column 4 at the lower value for its code, 1 with code 1 or 1.5 with code 5,
                    ' gives 0.
                    KenkokuSetugo1(MMeasure, 7) = 0
                Else
                    ' Any other column 4 value gives 0.5. For example, column 4 = 2 with column 5
                    ' = 1.
                    KenkokuSetugo1(MMeasure, 7) = 0.5
                End If
            ElseIf (KenkokuSetugo1(MMeasure, 3) = 3 Or KenkokuSetugo1(MMeasure, 3) = 4 Or KenkokuSetugo1(MMeasure, 3) = 7 Or _
                    KenkokuSetugo1(MMeasure, 3) = 8 Or KenkokuSetugo1(MMeasure, 3) = 9 Or KenkokuSetugo1(MMeasure, 3) = 10 Or _
                    KenkokuSetugo1(MMeasure, 3) = 11 Or KenkokuSetugo1(MMeasure, 3) = 18 Or KenkokuSetugo1(MMeasure, 3) = 12 Or _
                    KenkokuSetugo1(MMeasure, 3) = 13 Or KenkokuSetugo1(MMeasure, 3) = 14 Or KenkokuSetugo1(MMeasure, 3) = 15 Or _
                    KenkokuSetugo1(MMeasure, 3) = 16 Or KenkokuSetugo1(MMeasure, 3) = 17 Or KenkokuSetugo1(MMeasure, 3) = 33 Or _
                    KenkokuSetugo1(MMeasure, 3) = 36 Or KenkokuSetugo1(MMeasure, 3) = 39 Or KenkokuSetugo1(MMeasure, 3) >= 44) And _
                   (KenkokuSetugo1(MMeasure, 5) = 9 Or KenkokuSetugo1(MMeasure, 5) = 12 Or KenkokuSetugo1(MMeasure, 5) = 14 Or KenkokuSetugo1(MMeasure, 5) = 16) Then
                ' Column 5 codes 9, 12, 14 and 16 always give 0.5, except code 9 with column 4 =
                ' 5, which gives 2.
                If KenkokuSetugo1(MMeasure, 5) = 9 And KenkokuSetugo1(MMeasure, 4) = 5 Then
                    KenkokuSetugo1(MMeasure, 7) = 2
                Else
                    KenkokuSetugo1(MMeasure, 7) = 0.5
                End If
            ElseIf (KenkokuSetugo1(MMeasure, 3) = 3 Or KenkokuSetugo1(MMeasure, 3) = 4 Or KenkokuSetugo1(MMeasure, 3) = 7 Or _
                    KenkokuSetugo1(MMeasure, 3) = 8 Or KenkokuSetugo1(MMeasure, 3) = 9 Or KenkokuSetugo1(MMeasure, 3) = 10 Or _
                    KenkokuSetugo1(MMeasure, 3) = 11 Or KenkokuSetugo1(MMeasure, 3) = 18 Or KenkokuSetugo1(MMeasure, 3) = 12 Or _
                    KenkokuSetugo1(MMeasure, 3) = 13 Or KenkokuSetugo1(MMeasure, 3) = 14 Or KenkokuSetugo1(MMeasure, 3) = 15 Or _
                    KenkokuSetugo1(MMeasure, 3) = 16 Or KenkokuSetugo1(MMeasure, 3) = 17 Or KenkokuSetugo1(MMeasure, 3) = 33 Or _
                    KenkokuSetugo1(MMeasure, 3) = 36 Or KenkokuSetugo1(MMeasure, 3) = 39 Or KenkokuSetugo1(MMeasure, 3) >= 44) And _
                   (KenkokuSetugo1(MMeasure, 5) = 2 Or KenkokuSetugo1(MMeasure, 5) = 6 Or KenkokuSetugo1(MMeasure, 5) = 10 Or _
                    KenkokuSetugo1(MMeasure, 5) = 13 Or KenkokuSetugo1(MMeasure, 5) = 15 Or KenkokuSetugo1(MMeasure, 5) = 17) Then
                ' Column 5 codes 2, 6, 10, 13, 15 and 17 against an ungraded column 3 code give 0,
                ' whatever the values.
                KenkokuSetugo1(MMeasure, 7) = 0
            ElseIf (KenkokuSetugo1(MMeasure, 3) = 3 Or KenkokuSetugo1(MMeasure, 3) = 4 Or KenkokuSetugo1(MMeasure, 3) = 7 Or _
                    KenkokuSetugo1(MMeasure, 3) = 8 Or KenkokuSetugo1(MMeasure, 3) = 9 Or KenkokuSetugo1(MMeasure, 3) = 10 Or _
                    KenkokuSetugo1(MMeasure, 3) = 11 Or KenkokuSetugo1(MMeasure, 3) = 18 Or KenkokuSetugo1(MMeasure, 3) = 12 Or _
                    KenkokuSetugo1(MMeasure, 3) = 13 Or KenkokuSetugo1(MMeasure, 3) = 14 Or KenkokuSetugo1(MMeasure, 3) = 15 Or _
                    KenkokuSetugo1(MMeasure, 3) = 16 Or KenkokuSetugo1(MMeasure, 3) = 17 Or KenkokuSetugo1(MMeasure, 3) = 33 Or _
                    KenkokuSetugo1(MMeasure, 3) = 36 Or KenkokuSetugo1(MMeasure, 3) = 39 Or KenkokuSetugo1(MMeasure, 3) >= 44) And _
                   (KenkokuSetugo1(MMeasure, 5) = 31 Or KenkokuSetugo1(MMeasure, 5) = 32 Or KenkokuSetugo1(MMeasure, 5) = 34 Or _
                    KenkokuSetugo1(MMeasure, 5) = 35 Or KenkokuSetugo1(MMeasure, 5) = 37 Or KenkokuSetugo1(MMeasure, 5) = 38) Then
                If KenkokuSetugo1(MMeasure, 5) = 32 Or KenkokuSetugo1(MMeasure, 5) = 35 Or _
                   KenkokuSetugo1(MMeasure, 5) = 38 Then
                    ' Column 5 codes 32, 35 and 38 give 0 here. This is the reverse of the column
                    ' 3 side, where 31, 34 and 37 give 0.
                    KenkokuSetugo1(MMeasure, 7) = 0
                ElseIf KenkokuSetugo1(MMeasure, 5) = 37 Then
                    ' Column 5 code 37 gives 2, mirroring column 3 code 38 in the branch above.
                    KenkokuSetugo1(MMeasure, 7) = 2
                Else
                    ' Column 5 codes 31 and 34 give 0.5.
                    KenkokuSetugo1(MMeasure, 7) = 0.5
                End If
            ElseIf (KenkokuSetugo1(MMeasure, 3) = 3 Or KenkokuSetugo1(MMeasure, 3) = 4 Or KenkokuSetugo1(MMeasure, 3) = 7 Or _
                    KenkokuSetugo1(MMeasure, 3) = 8 Or KenkokuSetugo1(MMeasure, 3) = 9 Or KenkokuSetugo1(MMeasure, 3) = 10 Or _
                    KenkokuSetugo1(MMeasure, 3) = 11 Or KenkokuSetugo1(MMeasure, 3) = 18 Or KenkokuSetugo1(MMeasure, 3) = 12 Or _
                    KenkokuSetugo1(MMeasure, 3) = 13 Or KenkokuSetugo1(MMeasure, 3) = 14 Or KenkokuSetugo1(MMeasure, 3) = 15 Or _
                    KenkokuSetugo1(MMeasure, 3) = 16 Or KenkokuSetugo1(MMeasure, 3) = 17 Or KenkokuSetugo1(MMeasure, 3) = 33 Or _
                    KenkokuSetugo1(MMeasure, 3) = 36 Or KenkokuSetugo1(MMeasure, 3) = 39 Or KenkokuSetugo1(MMeasure, 3) >= 44) And _
                   (KenkokuSetugo1(MMeasure, 5) = 40 Or KenkokuSetugo1(MMeasure, 5) = 41 Or KenkokuSetugo1(MMeasure, 5) = 42 Or KenkokuSetugo1(MMeasure, 5) = 43) Then
                If KenkokuSetugo1(MMeasure, 5) = 41 Or KenkokuSetugo1(MMeasure, 5) = 43 Then
                    ' Column 5 codes 41 and 43 give 0 whatever column 4 holds, mirroring codes 40
                    ' and 42 on the column 3 side.
                    KenkokuSetugo1(MMeasure, 7) = 0
                ElseIf (KenkokuSetugo1(MMeasure, 5) = 40 And KenkokuSetugo1(MMeasure, 4) = 4) Or _
                       (KenkokuSetugo1(MMeasure, 5) = 42 And KenkokuSetugo1(MMeasure, 4) = 4.5) Then
                    ' Column 5 code 40 with column 4 = 4, or code 42 with column 4 = 4.5, gives 2.
                    KenkokuSetugo1(MMeasure, 7) = 2
                ElseIf (KenkokuSetugo1(MMeasure, 5) = 40 And KenkokuSetugo1(MMeasure, 4) = 2) Or _
                       (KenkokuSetugo1(MMeasure, 5) = 42 And KenkokuSetugo1(MMeasure, 4) = 2.5) Then
                    ' The lower values (2 for code 40, 2.5 for code 42) give 0.
                    KenkokuSetugo1(MMeasure, 7) = 0
                Else
                    ' Any other column 4 value gives 0.5. For example, column 5 = 40 with column 4
                    ' = 3. Code pairs that reach the end of the whole chain without matching leave
                    ' column 7 unchanged.
                    KenkokuSetugo1(MMeasure, 7) = 0.5
                End If
            End If
        End Sub

    End Module
End Namespace
