' Picks a base score, and outside TaiShindan mode a base value, from hard-coded tables keyed by
' four selector fields of maincad (scoreTableType, variantRank, pitchRank and gradeRank), then
' derives reducedScore and reducedValue from them. The single method reads and writes
' StructuralCalc.SharedState. When TaiShindan is 1, it resets the deterioration settings, copies
' one score into both score fields and returns early. Otherwise it turns WRekaNo into the factor
' WRekaTeigen, picks a table cell and scales that pair by the factor. The selectors must be set
' before the call, because each comparison falls through to a catch-all branch rather than
' rejecting an unexpected value.
Namespace TaiChk6
Partial Public Class maincad
    Inherits Form

#Region "評点テーブル"

    ''' <summary>
    ''' 評点テーブルの値を設定し、劣化低減係数を反映する
    ''' </summary>
    Private Sub ApplyScoreTable()

        ' When TaiShindan is 1, the method uses a separate table of its own and leaves at the Exit
        ' Sub below. On this path scoreTableType is never read, and the deterioration block at the
        ' end of the method never runs.
        If StructuralCalc.SharedState.TaiShindan = 1 Then    '耐震診断時
            ' Both value fields are zeroed because this path produces only a score. Anything
            ' reading baseValue or reducedValue after a TaiShindan run sees 0 rather than whatever
            ' an earlier call left there.
            baseValue = 0 : reducedValue = 0
            ' Forcing WRekaNo and WRekaTeigen to 1 writes into shared state. Any later reader of
            ' SharedState sees the no-reduction setting, even if another WRekaNo had been chosen
            ' before this call; this matches the cells below copying each score unchanged into
            ' reducedScore.
            StructuralCalc.SharedState.WRekaNo = 1 : StructuralCalc.SharedState.WRekaTeigen = 1
            ' Any variantRank other than 1, including 0, goes to the v2 branch. The same two-way
            ' split is used in every table of the method.
            If variantRank = 1 Then                 'v1
                ' pitchRank is tested from 2 upward: 2, 3, 4 and 5 select pi1 to pi4, and every
                ' other value, including 1, 0 or anything above 5, lands in the pi5 branch.
                If pitchRank = 2 Then                 'pi1
                    ' gradeRank values 1 to 5 are matched explicitly, and any other value,
                    ' including 0, a negative number or 7, takes the g6 cell at the Else.
                    If gradeRank = 1 Then             'g1
                        ' Example: TaiShindan = 1, variantRank = 1, pitchRank = 2 and gradeRank =
                        ' 1 ends here with baseScore = reducedScore = 0.51 and both value fields
                        ' 0, whatever scoreTableType holds.
                        baseScore = 0.51 : reducedScore = 0.51
                    ElseIf gradeRank = 2 Then         'g2
                        baseScore = 0.9 : reducedScore = 0.9
                    ElseIf gradeRank = 3 Then         'g3
                        baseScore = 1.26 : reducedScore = 1.26
                    ElseIf gradeRank = 4 Then         'g4
                        baseScore = 1.59 : reducedScore = 1.59
                    ElseIf gradeRank = 5 Then         'g5
                        baseScore = 1.53 : reducedScore = 1.53
                    Else                              'g6
                        ' This Else is also the fallback for out-of-range grades, so a gradeRank
                        ' of 7 in the v1 pi1 row yields 0.66 for both score fields.
                        baseScore = 0.66 : reducedScore = 0.66
                    End If
                ElseIf pitchRank = 3 Then             'pi2
                    If gradeRank = 1 Then             'g1
                        baseScore = 0.54 : reducedScore = 0.54
                    ElseIf gradeRank = 2 Then         'g2
                        baseScore = 0.98 : reducedScore = 0.98
                    ElseIf gradeRank = 3 Then         'g3
                        baseScore = 1.37 : reducedScore = 1.37
                    ElseIf gradeRank = 4 Then         'g4
                        baseScore = 1.73 : reducedScore = 1.73
                    ElseIf gradeRank = 5 Then         'g5
                        ' Example: v1, pitchRank 3 and gradeRank 5 in TaiShindan mode give 2.08 in
                        ' both baseScore and reducedScore, with no truncation applied.
                        baseScore = 2.08 : reducedScore = 2.08
                    Else                              'g6
                        baseScore = 2.42 : reducedScore = 2.42
                    End If
                ElseIf pitchRank = 4 Then             'pi3
                    If gradeRank = 1 Then             'g1
                        baseScore = 0.56 : reducedScore = 0.56
                    ElseIf gradeRank = 2 Then         'g2
                        baseScore = 1.05 : reducedScore = 1.05
                    ElseIf gradeRank = 3 Then         'g3
                        baseScore = 1.48 : reducedScore = 1.48
                    ElseIf gradeRank = 4 Then         'g4
                        baseScore = 1.87 : reducedScore = 1.87
                    ElseIf gradeRank = 5 Then         'g5
                        baseScore = 2.25 : reducedScore = 2.25
                    Else                              'g6
                        baseScore = 2.61 : reducedScore = 2.61
                    End If
                ElseIf pitchRank = 5 Then             'pi4
                    If gradeRank = 1 Then             'g1
                        baseScore = 0.59 : reducedScore = 0.59
                    ElseIf gradeRank = 2 Then         'g2
                        baseScore = 1.13 : reducedScore = 1.13
                    ElseIf gradeRank = 3 Then         'g3
                        baseScore = 1.64 : reducedScore = 1.64
                    ElseIf gradeRank = 4 Then         'g4
                        baseScore = 2.11 : reducedScore = 2.11
                    ElseIf gradeRank = 5 Then         'g5
                        baseScore = 2.56 : reducedScore = 2.56
                    Else                              'g6
                        baseScore = 2.98 : reducedScore = 2.98
                    End If
                Else                                  'pi5
                    If gradeRank = 1 Then             'g1
                        baseScore = 0.61 : reducedScore = 0.61
                    ElseIf gradeRank = 2 Then         'g2
                        baseScore = 1.2 : reducedScore = 1.2
                    ElseIf gradeRank = 3 Then         'g3
                        baseScore = 1.77 : reducedScore = 1.77
                    ElseIf gradeRank = 4 Then         'g4
                        baseScore = 2.33 : reducedScore = 2.33
                    ElseIf gradeRank = 5 Then         'g5
                        baseScore = 2.87 : reducedScore = 2.87
                    Else                              'g6
                        ' 3.4 is the largest v1 score in this table. The v2 rows below reach
                        ' higher, up to 6.39 at pi5 g6.
                        baseScore = 3.4 : reducedScore = 3.4
                    End If
                End If
            Else                                      'v2
                If pitchRank = 2 Then                 'pi1
                    If gradeRank = 1 Then             'g1
                        baseScore = 0.9 : reducedScore = 0.9
                    ElseIf gradeRank = 2 Then         'g2
                        baseScore = 1.59 : reducedScore = 1.59
                    ElseIf gradeRank = 3 Then         'g3
                        baseScore = 0.66 : reducedScore = 0.66
                    ElseIf gradeRank = 4 Then         'g4
                        baseScore = 0.53 : reducedScore = 0.53
                    ElseIf gradeRank = 5 Then         'g5
                        baseScore = 0.5 : reducedScore = 0.5
                    Else                              'g6
                        ' Example: in TaiShindan mode, any variantRank other than 1 with pitchRank
                        ' 2 and gradeRank 0 falls to this cell and gets 0.48.
                        baseScore = 0.48 : reducedScore = 0.48
                    End If
                ElseIf pitchRank = 3 Then             'pi2
                    If gradeRank = 1 Then             'g1
                        baseScore = 0.98 : reducedScore = 0.98
                    ElseIf gradeRank = 2 Then         'g2
                        baseScore = 1.73 : reducedScore = 1.73
                    ElseIf gradeRank = 3 Then         'g3
                        baseScore = 2.42 : reducedScore = 2.42
                    ElseIf gradeRank = 4 Then         'g4
                        baseScore = 1.08 : reducedScore = 1.08
                    ElseIf gradeRank = 5 Then         'g5
                        baseScore = 0.85 : reducedScore = 0.85
                    Else                              'g6
                        baseScore = 0.76 : reducedScore = 0.76
                    End If
                ElseIf pitchRank = 4 Then             'pi3
                    If gradeRank = 1 Then             'g1
                        baseScore = 1.05 : reducedScore = 1.05
                    ElseIf gradeRank = 2 Then         'g2
                        baseScore = 1.87 : reducedScore = 1.87
                    ElseIf gradeRank = 3 Then         'g3
                        baseScore = 2.61 : reducedScore = 2.61
                    ElseIf gradeRank = 4 Then         'g4
                        baseScore = 3.31 : reducedScore = 3.31
                    ElseIf gradeRank = 5 Then         'g5
                        baseScore = 3.97 : reducedScore = 3.97
                    Else                              'g6
                        baseScore = 1.38 : reducedScore = 1.38
                    End If
                ElseIf pitchRank = 5 Then             'pi4
                    If gradeRank = 1 Then             'g1
                        baseScore = 1.13 : reducedScore = 1.13
                    ElseIf gradeRank = 2 Then         'g2
                        baseScore = 2.11 : reducedScore = 2.11
                    ElseIf gradeRank = 3 Then         'g3
                        baseScore = 2.98 : reducedScore = 2.98
                    ElseIf gradeRank = 4 Then         'g4
                        baseScore = 3.77 : reducedScore = 3.77
                    ElseIf gradeRank = 5 Then         'g5
                        baseScore = 4.52 : reducedScore = 4.52
                    Else                              'g6
                        ' Example: v2, pitchRank 5 and gradeRank 6 give 5.25. Because the
                        ' reduction block is skipped, reducedScore stays 5.25 here as well.
                        baseScore = 5.25 : reducedScore = 5.25
                    End If
                Else                                  'pi5
                    If gradeRank = 1 Then             'g1
                        baseScore = 1.2 : reducedScore = 1.2
                    ElseIf gradeRank = 2 Then         'g2
                        baseScore = 2.33 : reducedScore = 2.33
                    ElseIf gradeRank = 3 Then         'g3
                        baseScore = 3.4 : reducedScore = 3.4
                    ElseIf gradeRank = 4 Then         'g4
                        baseScore = 4.43 : reducedScore = 4.43
                    ElseIf gradeRank = 5 Then         'g5
                        baseScore = 5.43 : reducedScore = 5.43
                    Else                              'g6
                        ' 6.39 is the largest score in the TaiShindan table. It is reached by v2
                        ' with pitchRank outside 2 to 5 and gradeRank outside 1 to 5, so unset
                        ' selectors of 0 produce this maximum.
                        baseScore = 6.39 : reducedScore = 6.39
                    End If
                End If
            End If
            ' Without this exit, the code below would read WRekaNo again, pick a new baseScore and
            ' baseValue from the scoreTableType tables, and overwrite both the score set above and
            ' the zeroed values.
            Exit Sub
        End If

        ' Maps WRekaNo to the factor WRekaTeigen: 1 gives 1 (no reduction), 2 gives 0.5, and every
        ' other value, such as 0 or 3, gives 0. The factor is written before the table lookup,
        ' which never reads it, and it is used only by the reduction block at the end.
        If StructuralCalc.SharedState.WRekaNo = 1 Then
            StructuralCalc.SharedState.WRekaTeigen = 1
        ElseIf StructuralCalc.SharedState.WRekaNo = 2 Then
            ' 0.5 is the only fractional factor set here, so the truncating branch at the end of
            ' the method runs only when WRekaNo is 2.
            StructuralCalc.SharedState.WRekaTeigen = 0.5
        Else
            ' An unrecognised WRekaNo is not rejected. It makes the final block set both
            ' reducedScore and reducedValue to 0, while baseScore and baseValue still hold the
            ' looked-up cell.
            StructuralCalc.SharedState.WRekaTeigen = 0
        End If
        ' scoreTableType chooses among three parallel tables, labelled 1-1, 1-2 and 1-3 in the
        ' code. Only 1 and 2 are matched, and any other value uses 1-3. Unlike the TaiShindan
        ' table, each cell here sets baseScore and baseValue together and leaves the reduced
        ' fields to the block at the end.
        If scoreTableType = 1 Then                 '1-1
            ' The selector layout is the same as in the TaiShindan table: variantRank 1 versus
            ' anything else, pitchRank 2 to 5 with a pi5 fallback, and gradeRank 1 to 5 with a g6
            ' fallback.
            If variantRank = 1 Then                 'v1
                If pitchRank = 2 Then                 'pi1
                    If gradeRank = 1 Then             'g1
                        ' Example: table 1-1, v1, pi1 and g1 give baseScore 0.5 and baseValue 84.
                        ' With WRekaNo 2, the end block makes reducedScore Fix(0.5 * 0.5 * 100) /
                        ' 100 = 0.25 and reducedValue Fix(0.5 * 84) = 42.
                        baseScore = 0.5 : baseValue = 84
                    ElseIf gradeRank = 2 Then         'g2
                        baseScore = 0.88 : baseValue = 136
                    ElseIf gradeRank = 3 Then         'g3
                        ' Example: this cell gives 1.23 and 176. With factor 0.5 the score becomes
                        ' Fix(61.5) / 100 = 0.61 and the value 88, so the dropped half is
                        ' truncated away rather than rounded up to 0.62.
                        baseScore = 1.23 : baseValue = 176
                    ElseIf gradeRank = 4 Then         'g4
                        baseScore = 1.56 : baseValue = 208
                    ElseIf gradeRank = 5 Then         'g5
                        baseScore = 1.82 : baseValue = 234
                    Else                              'g6
                        ' In this row baseValue rises with gradeRank, from 84 at g1 to 258 here.
                        ' Any gradeRank outside 1 to 5 also receives 258.
                        baseScore = 0.68 : baseValue = 258
                    End If
                ElseIf pitchRank = 3 Then             'pi2
                    If gradeRank = 1 Then             'g1
                        baseScore = 0.53 : baseValue = 92
                    ElseIf gradeRank = 2 Then         'g2
                        baseScore = 0.96 : baseValue = 158
                    ElseIf gradeRank = 3 Then         'g3
                        baseScore = 1.34 : baseValue = 208
                    ElseIf gradeRank = 4 Then         'g4
                        baseScore = 1.7 : baseValue = 250
                    ElseIf gradeRank = 5 Then         'g5
                        baseScore = 2.04 : baseValue = 288
                    Else                              'g6
                        baseScore = 2.37 : baseValue = 320
                    End If
                ElseIf pitchRank = 4 Then             'pi3
                    If gradeRank = 1 Then             'g1
                        baseScore = 0.55 : baseValue = 100
                    ElseIf gradeRank = 2 Then         'g2
                        baseScore = 1.03 : baseValue = 176
                    ElseIf gradeRank = 3 Then         'g3
                        baseScore = 1.45 : baseValue = 238
                    ElseIf gradeRank = 4 Then         'g4
                        baseScore = 1.84 : baseValue = 290
                    ElseIf gradeRank = 5 Then         'g5
                        baseScore = 2.2 : baseValue = 338
                    Else                              'g6
                        baseScore = 2.56 : baseValue = 380
                    End If
                ElseIf pitchRank = 5 Then             'pi4
                    If gradeRank = 1 Then             'g1
                        baseScore = 0.57 : baseValue = 110
                    ElseIf gradeRank = 2 Then         'g2
                        baseScore = 1.1 : baseValue = 202
                    ElseIf gradeRank = 3 Then         'g3
                        baseScore = 1.6 : baseValue = 284
                    ElseIf gradeRank = 4 Then         'g4
                        baseScore = 2.07 : baseValue = 356
                    ElseIf gradeRank = 5 Then         'g5
                        baseScore = 2.51 : baseValue = 422
                    Else                              'g6
                        baseScore = 2.93 : baseValue = 482
                    End If
                Else                                  'pi5
                    If gradeRank = 1 Then             'g1
                        ' pitchRank values outside 2 to 5 fall into this row. So pitchRank 1 with
                        ' v1 and g1 in table 1-1 gives 0.59 and 116.
                        baseScore = 0.59 : baseValue = 116
                    ElseIf gradeRank = 2 Then         'g2
                        baseScore = 1.17 : baseValue = 226
                    ElseIf gradeRank = 3 Then         'g3
                        baseScore = 1.73 : baseValue = 330
                    ElseIf gradeRank = 4 Then         'g4
                        baseScore = 2.28 : baseValue = 430
                    ElseIf gradeRank = 5 Then         'g5
                        baseScore = 2.81 : baseValue = 524
                    Else                              'g6
                        baseScore = 3.33 : baseValue = 614
                    End If
                End If
            Else                                      'v2
                ' As in the TaiShindan table, v2 grades 1 to 3 repeat v1 grades 2, 4 and 6 of the
                ' same row for both score and value. The pi1 values 136, 208 and 258 here match
                ' the v1 cells above.
                If pitchRank = 2 Then                 'pi1
                    If gradeRank = 1 Then             'g1
                        baseScore = 0.88 : baseValue = 136
                    ElseIf gradeRank = 2 Then         'g2
                        baseScore = 1.56 : baseValue = 208
                    ElseIf gradeRank = 3 Then         'g3
                        baseScore = 0.68 : baseValue = 258
                    ElseIf gradeRank = 4 Then         'g4
                        ' From grade 4 onward, the v2 row carries its own baseValue entries past
                        ' the end of the v1 row, here 294, 322 and 342.
                        baseScore = 0.54 : baseValue = 294
                    ElseIf gradeRank = 5 Then         'g5
                        baseScore = 0.49 : baseValue = 322
                    Else                              'g6
                        baseScore = 0.47 : baseValue = 342
                    End If
                ElseIf pitchRank = 3 Then             'pi2
                    If gradeRank = 1 Then             'g1
                        baseScore = 0.96 : baseValue = 158
                    ElseIf gradeRank = 2 Then         'g2
                        baseScore = 1.7 : baseValue = 250
                    ElseIf gradeRank = 3 Then         'g3
                        baseScore = 2.37 : baseValue = 320
                    ElseIf gradeRank = 4 Then         'g4
                        baseScore = 2.3 : baseValue = 376
                    ElseIf gradeRank = 5 Then         'g5
                        baseScore = 0.86 : baseValue = 422
                    Else                              'g6
                        baseScore = 0.76 : baseValue = 458
                    End If
                ElseIf pitchRank = 4 Then             'pi3
                    If gradeRank = 1 Then             'g1
                        baseScore = 1.03 : baseValue = 176
                    ElseIf gradeRank = 2 Then         'g2
                        baseScore = 1.84 : baseValue = 290
                    ElseIf gradeRank = 3 Then         'g3
                        baseScore = 2.56 : baseValue = 380
                    ElseIf gradeRank = 4 Then         'g4
                        baseScore = 3.25 : baseValue = 452
                    ElseIf gradeRank = 5 Then         'g5
                        baseScore = 3.89 : baseValue = 516
                    Else                              'g6
                        baseScore = 1.41 : baseValue = 570
                    End If
                ElseIf pitchRank = 5 Then             'pi4
                    If gradeRank = 1 Then             'g1
                        baseScore = 1.1 : baseValue = 202
                    ElseIf gradeRank = 2 Then         'g2
                        baseScore = 2.07 : baseValue = 356
                    ElseIf gradeRank = 3 Then         'g3
                        baseScore = 2.93 : baseValue = 482
                    ElseIf gradeRank = 4 Then         'g4
                        baseScore = 3.7 : baseValue = 588
                    ElseIf gradeRank = 5 Then         'g5
                        baseScore = 4.44 : baseValue = 684
                    Else                              'g6
                        baseScore = 5.16 : baseValue = 770
                    End If
                Else                                  'pi5
                    If gradeRank = 1 Then             'g1
                        baseScore = 1.17 : baseValue = 226
                    ElseIf gradeRank = 2 Then         'g2
                        baseScore = 2.28 : baseValue = 430
                    ElseIf gradeRank = 3 Then         'g3
                        baseScore = 3.33 : baseValue = 614
                    ElseIf gradeRank = 4 Then         'g4
                        baseScore = 4.35 : baseValue = 782
                    ElseIf gradeRank = 5 Then         'g5
                        baseScore = 5.32 : baseValue = 938
                    Else                              'g6
                        ' 1084 is the largest baseValue in table 1-1. With factor 0.5 it becomes
                        ' reducedValue 542, and 6.27 becomes Fix(313.5) / 100 = 3.13.
                        baseScore = 6.27 : baseValue = 1084
                    End If
                End If
            End If
        ElseIf scoreTableType = 2 Then         '1-2
            ' Table 1-2 is used only when scoreTableType is exactly 2. Its branch layout and
            ' fallbacks match table 1-1 cell for cell; only the numbers differ.
            If variantRank = 1 Then         'v1
                If pitchRank = 2 Then             'pi1
                    If gradeRank = 1 Then             'g1
                        ' Example: table 1-2, v1, pi1 and g1 give 0.52 and 88. With factor 0.5
                        ' these become Fix(26) / 100 = 0.26 and 44.
                        baseScore = 0.52 : baseValue = 88
                    ElseIf gradeRank = 2 Then         'g2
                        baseScore = 0.93 : baseValue = 148
                    ElseIf gradeRank = 3 Then         'g3
                        baseScore = 1.29 : baseValue = 192
                    ElseIf gradeRank = 4 Then         'g4
                        baseScore = 1.64 : baseValue = 230
                    ElseIf gradeRank = 5 Then         'g5
                        baseScore = 1.96 : baseValue = 262
                    Else                              'g6
                        baseScore = 2.24 : baseValue = 292
                    End If
                ElseIf pitchRank = 3 Then         'pi2
                    If gradeRank = 1 Then             'g1
                        baseScore = 0.54 : baseValue = 98
                    ElseIf gradeRank = 2 Then         'g2
                        ' With factor 0.5, this whole-number score gives reducedScore Fix(50) /
                        ' 100 = 0.5, and baseValue 168 gives reducedValue 84.
                        baseScore = 1 : baseValue = 168
                    ElseIf gradeRank = 3 Then         'g3
                        baseScore = 1.41 : baseValue = 226
                    ElseIf gradeRank = 4 Then         'g4
                        baseScore = 1.78 : baseValue = 274
                    ElseIf gradeRank = 5 Then         'g5
                        baseScore = 2.14 : baseValue = 318
                    Else                              'g6
                        baseScore = 2.48 : baseValue = 356
                    End If
                ElseIf pitchRank = 4 Then             'pi3
                    If gradeRank = 1 Then             'g1
                        baseScore = 0.56 : baseValue = 104
                    ElseIf gradeRank = 2 Then         'g2
                        baseScore = 1.06 : baseValue = 186
                    ElseIf gradeRank = 3 Then         'g3
                        baseScore = 1.51 : baseValue = 254
                    ElseIf gradeRank = 4 Then         'g4
                        baseScore = 1.92 : baseValue = 314
                    ElseIf gradeRank = 5 Then         'g5
                        baseScore = 2.31 : baseValue = 366
                    Else                              'g6
                        baseScore = 2.68 : baseValue = 414
                    End If
                ElseIf pitchRank = 5 Then             'pi4
                    If gradeRank = 1 Then             'g1
                        baseScore = 0.58 : baseValue = 112
                    ElseIf gradeRank = 2 Then         'g2
                        baseScore = 1.12 : baseValue = 210
                    ElseIf gradeRank = 3 Then         'g3
                        baseScore = 1.64 : baseValue = 298
                    ElseIf gradeRank = 4 Then         'g4
                        baseScore = 2.13 : baseValue = 376
                    ElseIf gradeRank = 5 Then         'g5
                        baseScore = 2.6 : baseValue = 448
                    Else                              'g6
                        baseScore = 3.04 : baseValue = 514
                    End If
                Else                                  'pi5
                    If gradeRank = 1 Then             'g1
                        baseScore = 0.6 : baseValue = 116
                    ElseIf gradeRank = 2 Then         'g2
                        baseScore = 1.18 : baseValue = 228
                    ElseIf gradeRank = 3 Then         'g3
                        baseScore = 1.75 : baseValue = 336
                    ElseIf gradeRank = 4 Then         'g4
                        baseScore = 2.31 : baseValue = 440
                    ElseIf gradeRank = 5 Then         'g5
                        baseScore = 2.85 : baseValue = 538
                    Else                              'g6
                        baseScore = 3.39 : baseValue = 634
                    End If
                End If
            Else                            'v2
                ' v2 of table 1-2 keeps the same twin pattern: the pi1 pairs for grades 1 to 3
                ' (0.93 with 148, 1.64 with 230, 2.24 with 292) mirror v1 grades 2, 4 and 6 of the
                ' same row.
                If pitchRank = 2 Then             'pi1
                    If gradeRank = 1 Then             'g1
                        baseScore = 0.93 : baseValue = 148
                    ElseIf gradeRank = 2 Then         'g2
                        baseScore = 1.64 : baseValue = 230
                    ElseIf gradeRank = 3 Then         'g3
                        baseScore = 2.24 : baseValue = 292
                    ElseIf gradeRank = 4 Then         'g4
                        baseScore = 0.75 : baseValue = 338
                    ElseIf gradeRank = 5 Then         'g5
                        baseScore = 0.64 : baseValue = 374
                    Else                              'g6
                        baseScore = 0.6 : baseValue = 402
                    End If
                ElseIf pitchRank = 3 Then         'pi2
                    If gradeRank = 1 Then             'g1
                        baseScore = 1 : baseValue = 168
                    ElseIf gradeRank = 2 Then         'g2
                        baseScore = 1.78 : baseValue = 274
                    ElseIf gradeRank = 3 Then         'g3
                        baseScore = 2.48 : baseValue = 356
                    ElseIf gradeRank = 4 Then         'g4
                        baseScore = 3.15 : baseValue = 422
                    ElseIf gradeRank = 5 Then         'g5
                        baseScore = 1.31 : baseValue = 476
                    Else                              'g6
                        baseScore = 1.05 : baseValue = 524
                    End If
                ElseIf pitchRank = 4 Then         'pi3
                    If gradeRank = 1 Then             'g1
                        baseScore = 1.06 : baseValue = 186
                    ElseIf gradeRank = 2 Then         'g2
                        baseScore = 1.92 : baseValue = 314
                    ElseIf gradeRank = 3 Then         'g3
                        baseScore = 2.68 : baseValue = 414
                    ElseIf gradeRank = 4 Then         'g4
                        baseScore = 3.39 : baseValue = 498
                    ElseIf gradeRank = 5 Then         'g5
                        baseScore = 4.08 : baseValue = 572
                    Else                              'g6
                        baseScore = 4.74 : baseValue = 638
                    End If
                ElseIf pitchRank = 5 Then         'pi4
                    If gradeRank = 1 Then             'g1
                        baseScore = 1.12 : baseValue = 210
                    ElseIf gradeRank = 2 Then         'g2
                        baseScore = 2.13 : baseValue = 376
                    ElseIf gradeRank = 3 Then         'g3
                        baseScore = 3.04 : baseValue = 514
                    ElseIf gradeRank = 4 Then         'g4
                        baseScore = 3.87 : baseValue = 636
                    ElseIf gradeRank = 5 Then         'g5
                        baseScore = 4.66 : baseValue = 742
                    Else                              'g6
                        baseScore = 5.4 : baseValue = 840
                    End If
                Else                        'pi5
                    If gradeRank = 1 Then             'g1
                        baseScore = 1.18 : baseValue = 228
                    ElseIf gradeRank = 2 Then         'g2
                        baseScore = 2.31 : baseValue = 440
                    ElseIf gradeRank = 3 Then         'g3
                        baseScore = 3.39 : baseValue = 634
                    ElseIf gradeRank = 4 Then         'g4
                        baseScore = 4.43 : baseValue = 814
                    ElseIf gradeRank = 5 Then         'g5
                        baseScore = 5.45 : baseValue = 984
                    Else                              'g6
                        ' 1142 is the largest baseValue in table 1-2. Halved, it becomes 571; at
                        ' factor 1 it passes through unchanged.
                        baseScore = 6.43 : baseValue = 1142
                    End If
                End If
            End If
        Else                        '1-3
            ' Every scoreTableType other than 1 or 2, including 0 or 3, reaches this 1-3 table. An
            ' unset selector therefore still produces numbers rather than an error.
            If variantRank = 1 Then             'v1
                If pitchRank = 2 Then             'pi1
                    If gradeRank = 1 Then             'g1
                        ' Example: table 1-3, v1, pi1 and g1 give 0.51 and 86. With factor 0.5
                        ' these become Fix(25.5) / 100 = 0.25 and 43.
                        baseScore = 0.51 : baseValue = 86
                    ElseIf gradeRank = 2 Then         'g2
                        baseScore = 0.9 : baseValue = 142
                    ElseIf gradeRank = 3 Then         'g3
                        baseScore = 1.26 : baseValue = 184
                    ElseIf gradeRank = 4 Then         'g4
                        baseScore = 1.6 : baseValue = 220
                    ElseIf gradeRank = 5 Then         'g5
                        baseScore = 1.91 : baseValue = 250
                    Else                              'g6
                        baseScore = 2.15 : baseValue = 276
                    End If
                ElseIf pitchRank = 3 Then         'pi2
                    If gradeRank = 1 Then             'g1
                        baseScore = 0.53 : baseValue = 96
                    ElseIf gradeRank = 2 Then         'g2
                        baseScore = 0.98 : baseValue = 164
                    ElseIf gradeRank = 3 Then         'g3
                        baseScore = 1.38 : baseValue = 218
                    ElseIf gradeRank = 4 Then         'g4
                        baseScore = 1.74 : baseValue = 264
                    ElseIf gradeRank = 5 Then         'g5
                        baseScore = 2.09 : baseValue = 304
                    Else                              'g6
                        baseScore = 2.43 : baseValue = 340
                    End If
                ElseIf pitchRank = 4 Then         'pi3
                    If gradeRank = 1 Then             'g1
                        baseScore = 0.55 : baseValue = 102
                    ElseIf gradeRank = 2 Then         'g2
                        baseScore = 1.05 : baseValue = 182
                    ElseIf gradeRank = 3 Then         'g3
                        baseScore = 1.48 : baseValue = 246
                    ElseIf gradeRank = 4 Then         'g4
                        baseScore = 1.88 : baseValue = 302
                    ElseIf gradeRank = 5 Then         'g5
                        baseScore = 2.26 : baseValue = 352
                    Else                              'g6
                        baseScore = 2.62 : baseValue = 398
                    End If
                ElseIf pitchRank = 5 Then         'pi4
                    If gradeRank = 1 Then             'g1
                        baseScore = 0.58 : baseValue = 110
                    ElseIf gradeRank = 2 Then         'g2
                        baseScore = 1.11 : baseValue = 206
                    ElseIf gradeRank = 3 Then         'g3
                        baseScore = 1.62 : baseValue = 292
                    ElseIf gradeRank = 4 Then         'g4
                        baseScore = 2.1 : baseValue = 366
                    ElseIf gradeRank = 5 Then         'g5
                        baseScore = 2.56 : baseValue = 436
                    Else                              'g6
                        baseScore = 2.99 : baseValue = 500
                    End If
                Else                    'pi5
                    If gradeRank = 1 Then             'g1
                        ' pitchRank 1 or 6 in table 1-3 lands here, so v1 with g1 gives 0.59 and
                        ' 116, the same pair that the pi5 row of table 1-1 holds.
                        baseScore = 0.59 : baseValue = 116
                    ElseIf gradeRank = 2 Then         'g2
                        baseScore = 1.18 : baseValue = 228
                    ElseIf gradeRank = 3 Then         'g3
                        baseScore = 1.74 : baseValue = 334
                    ElseIf gradeRank = 4 Then         'g4
                        baseScore = 2.29 : baseValue = 436
                    ElseIf gradeRank = 5 Then         'g5
                        baseScore = 2.83 : baseValue = 532
                    Else                              'g6
                        baseScore = 3.36 : baseValue = 626
                    End If
                End If
            Else                        'v2
                ' v2 of table 1-3 follows the same twin rule: the pi1 pairs for grades 1 to 3 are
                ' 0.9 with 142, 1.6 with 220 and 2.15 with 276, copied from v1 grades 2, 4 and 6.
                If pitchRank = 2 Then             'pi1
                    If gradeRank = 1 Then             'g1
                        baseScore = 0.9 : baseValue = 142
                    ElseIf gradeRank = 2 Then         'g2
                        baseScore = 1.6 : baseValue = 220
                    ElseIf gradeRank = 3 Then         'g3
                        baseScore = 2.15 : baseValue = 276
                    ElseIf gradeRank = 4 Then         'g4
                        baseScore = 0.84 : baseValue = 316
                    ElseIf gradeRank = 5 Then         'g5
                        baseScore = 0.71 : baseValue = 348
                    Else                              'g6
                        baseScore = 0.66 : baseValue = 374
                    End If
                ElseIf pitchRank = 3 Then         'pi2
                    If gradeRank = 1 Then             'g1
                        baseScore = 0.98 : baseValue = 164
                    ElseIf gradeRank = 2 Then         'g2
                        baseScore = 1.74 : baseValue = 264
                    ElseIf gradeRank = 3 Then         'g3
                        baseScore = 2.43 : baseValue = 340
                    ElseIf gradeRank = 4 Then         'g4
                        baseScore = 3.06 : baseValue = 400
                    ElseIf gradeRank = 5 Then         'g5
                        baseScore = 2.92 : baseValue = 450
                    Else                              'g6
                        baseScore = 1.19 : baseValue = 492
                    End If
                ElseIf pitchRank = 4 Then             'pi3
                    If gradeRank = 1 Then             'g1
                        baseScore = 1.05 : baseValue = 182
                    ElseIf gradeRank = 2 Then         'g2
                        baseScore = 1.88 : baseValue = 302
                    ElseIf gradeRank = 3 Then         'g3
                        baseScore = 2.62 : baseValue = 398
                    ElseIf gradeRank = 4 Then         'g4
                        baseScore = 3.32 : baseValue = 478
                    ElseIf gradeRank = 5 Then         'g5
                        baseScore = 3.99 : baseValue = 546
                    Else                              'g6
                        baseScore = 4.62 : baseValue = 606
                    End If
                ElseIf pitchRank = 5 Then             'pi4
                    If gradeRank = 1 Then             'g1
                        baseScore = 1.11 : baseValue = 206
                    ElseIf gradeRank = 2 Then         'g2
                        baseScore = 2.1 : baseValue = 366
                    ElseIf gradeRank = 3 Then         'g3
                        baseScore = 2.99 : baseValue = 500
                    ElseIf gradeRank = 4 Then         'g4
                        baseScore = 3.8 : baseValue = 614
                    ElseIf gradeRank = 5 Then         'g5
                        baseScore = 4.55 : baseValue = 714
                    Else                              'g6
                        baseScore = 5.28 : baseValue = 806
                    End If
                Else                            'pi5
                    If gradeRank = 1 Then             'g1
                        baseScore = 1.18 : baseValue = 228
                    ElseIf gradeRank = 2 Then         'g2
                        baseScore = 2.29 : baseValue = 436
                    ElseIf gradeRank = 3 Then         'g3
                        ' Example: table 1-3, any variantRank other than 1, pitchRank 0 and
                        ' gradeRank 3 give 3.36 and 626. Halved, the value becomes 313.
                        baseScore = 3.36 : baseValue = 626
                    ElseIf gradeRank = 4 Then         'g4
                        baseScore = 4.39 : baseValue = 800
                    ElseIf gradeRank = 5 Then         'g5
                        baseScore = 5.39 : baseValue = 964
                    Else                              'g6
                        ' 1116 is the largest baseValue in table 1-3. Halved it becomes 558, and
                        ' at factor 0 both reduced outputs are 0 regardless of this cell.
                        baseScore = 6.36 : baseValue = 1116
                    End If
                End If
            End If
        End If

        '劣化低減
        If StructuralCalc.SharedState.WRekaTeigen = 1 Then
            ' Factor 1 copies both base figures unchanged, so no truncation is applied and a score
            ' such as 1.23 stays 1.23 in reducedScore.
            reducedScore = baseScore : reducedValue = baseValue
        ElseIf StructuralCalc.SharedState.WRekaTeigen = 0 Then
            ' Factor 0 zeroes both outputs outright. This is the result for every WRekaNo other
            ' than 1 or 2, while the base fields keep the looked-up cell.
            reducedScore = 0 : reducedValue = 0
        Else
            ' The only fractional factor set above is 0.5. The product is scaled by 100, truncated
            ' toward zero with Fix and scaled back, keeping two decimals without rounding:
            ' baseScore 1.17 gives Fix(58.5) / 100 = 0.58, not 0.59. All table scores are
            ' positive, so truncating toward zero here is the same as rounding down.
            reducedScore = Fix(StructuralCalc.SharedState.WRekaTeigen * baseScore * 100) / 100
            ' baseValue is truncated to whole units with Fix but not rescaled. For example, 176
            ' halves to 88 and 1142 halves to 571.
            reducedValue = Fix(StructuralCalc.SharedState.WRekaTeigen * baseValue)
        End If
    End Sub
#End Region
End Class
End Namespace
