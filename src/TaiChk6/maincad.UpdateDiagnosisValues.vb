Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the shared values ezs, ezt, ezu and ezv from fixed tables keyed on ezp, ezr, ezo and
    ''' ezq. When SharedState.TaiShindan is 1, ezs and ezu come from one table and ezt and ezv are
    ''' zeroed. Otherwise ezs and ezt come from the table picked by ezp, and ezu and ezv are those
    ''' values reduced by SharedState.WRekaTeigen.
    ''' </summary>
    Private Sub UpdateDiagnosisValues()
        ' Only the value 1 takes this branch. Any other TaiShindan value, including 0, uses the
        ' reduced lookup below.
        If SharedState.TaiShindan = 1 Then

            ' This branch has no second value, so ezt and ezv are forced to 0 rather than left
            ' from an earlier run. ezp is not read here.
            ezt = 0
            ' Both second-column outputs are zeroed together. The rest of this branch writes only
            ' ezs and ezu, so after this call ezt and ezv read 0 for every combination of ezr, ezo
            ' and ezq.
            ezv = 0
            ' Overwrites the shared count and ratio with 1. A WRekaNo set before a switch to this
            ' mode is lost and must be set again before returning to the other mode.
            SharedState.WRekaNo = 1
            ' This branch never reads the 1 written here, because it copies each table value
            ' straight into ezu. The other branch reads the ratio only after overwriting it from
            ' WRekaNo. So within this method the value matters only to code that runs after this
            ' call.
            SharedState.WRekaTeigen = 1
            ' Each chain below ends in Else, so ezs and ezu are always assigned. Any ezr other
            ' than 1, any ezo outside 2 to 5 (including 0 or 1), and any ezq outside 1 to 5
            ' (including 0 or 6 and up) falls to the last row. Keep a final Else when adding rows.
            If ezr = 1 Then
                ' In this ezr = 1 part, a larger ezo row never gives a smaller value at the same
                ' ezq. At ezq 2 the rows give 0.36, 0.39, 0.42, 0.45 and 0.48 for ezo 2, 3, 4, 5
                ' and the fallback row. Keep that order in mind when editing a single row.
                If ezo = 2 Then
                    ' ezs and ezu get the same number in every row because no reduction applies in
                    ' this mode.
                    If ezq = 1 Then
                        ' Example: with TaiShindan 1, ezr 1, ezo 2 and ezq 1, both ezs and ezu
                        ' become 0.2. ezt and ezv are 0, and WRekaNo and WRekaTeigen are left at
                        ' 1.
                        ezs = 0.2
                        ezu = 0.2
                    ElseIf ezq = 2 Then
                        ezs = 0.36
                        ezu = 0.36
                    ElseIf ezq = 3 Then
                        ezs = 0.49
                        ezu = 0.49
                    ElseIf ezq = 4 Then
                        ezs = 0.6
                        ezu = 0.6
                    ElseIf ezq = 5 Then
                        ezs = 0.7
                        ezu = 0.7
                    Else
                        ' An ezq of 0, a negative ezq, or any ezq from 6 up lands in this
                        ' fallback. It yields 0.48 for both outputs and raises no error.
                        ezs = 0.48
                        ezu = 0.48
                    End If
                ElseIf ezo = 3 Then
                    ' Example: ezr 1, ezo 3 and ezq 4 select this row's fourth entry, so ezs and
                    ' ezu are both 0.68.
                    If ezq = 1 Then
                        ezs = 0.22
                        ezu = 0.22
                    ElseIf ezq = 2 Then
                        ezs = 0.39
                        ezu = 0.39
                    ElseIf ezq = 3 Then
                        ezs = 0.54
                        ezu = 0.54
                    ElseIf ezq = 4 Then
                        ezs = 0.68
                        ezu = 0.68
                    ElseIf ezq = 5 Then
                        ezs = 0.8
                        ezu = 0.8
                    Else
                        ezs = 0.92
                        ezu = 0.92
                    End If
                ElseIf ezo = 4 Then
                    ' Example: ezr 1, ezo 4 and ezq 3 give 0.59 for both outputs. The row rises
                    ' steadily from 0.23 at ezq 1 to 1.02 in the fallback.
                    If ezq = 1 Then
                        ezs = 0.23
                        ezu = 0.23
                    ElseIf ezq = 2 Then
                        ezs = 0.42
                        ezu = 0.42
                    ElseIf ezq = 3 Then
                        ezs = 0.59
                        ezu = 0.59
                    ElseIf ezq = 4 Then
                        ezs = 0.75
                        ezu = 0.75
                    ElseIf ezq = 5 Then
                        ezs = 0.89
                        ezu = 0.89
                    Else
                        ezs = 1.02
                        ezu = 1.02
                    End If
                ElseIf ezo = 5 Then
                    ' ezo 5 is the last row matched explicitly. An ezo of 6 skips this test and
                    ' uses the Else row below, which happens to give the same 0.24 at ezq 1 but
                    ' larger values from ezq 2 on.
                    If ezq = 1 Then
                        ezs = 0.24
                        ezu = 0.24
                    ElseIf ezq = 2 Then
                        ezs = 0.45
                        ezu = 0.45
                    ElseIf ezq = 3 Then
                        ezs = 0.65
                        ezu = 0.65
                    ElseIf ezq = 4 Then
                        ezs = 0.84
                        ezu = 0.84
                    ElseIf ezq = 5 Then
                        ezs = 1.02
                        ezu = 1.02
                    Else
                        ezs = 1.19
                        ezu = 1.19
                    End If
                Else
                    ' This row takes ezo 0, 1, negatives and 6 upward. It holds the largest values
                    ' of the ezr = 1 part. At ezq 5 it gives 1.15, against 0.7 for ezo 2.
                    If ezq = 1 Then
                        ezs = 0.24
                        ezu = 0.24
                    ElseIf ezq = 2 Then
                        ezs = 0.48
                        ezu = 0.48
                    ElseIf ezq = 3 Then
                        ezs = 0.71
                        ezu = 0.71
                    ElseIf ezq = 4 Then
                        ezs = 0.93
                        ezu = 0.93
                    ElseIf ezq = 5 Then
                        ezs = 1.15
                        ezu = 1.15
                    Else
                        ezs = 1.36
                        ezu = 1.36
                    End If
                End If
            Else
                ' Any ezr other than 1, including 0, 2 and negatives, comes here. For ezo 4, 5 and
                ' the Else row, the ezq 1, 2 and 3 entries repeat the ezr = 1 entries at ezq 2,
                ' ezq 4 and the fallback of the same row. For ezo 5 these are 0.45, 0.84 and 1.19.
                ' ezo 2 and 3 follow this only in part, so check each value against the ezr = 1
                ' rows when editing.
                If ezo = 2 Then
                    If ezq = 1 Then
                        ezs = 0.36
                        ezu = 0.36
                    ElseIf ezq = 2 Then
                        ezs = 0.48
                        ezu = 0.48
                    ElseIf ezq = 3 Then
                        ' In this row the value peaks at ezq 2 with 0.48 and then falls to 0.45,
                        ' 0.44 and 0.43. A larger ezq therefore does not always give a larger
                        ' output here.
                        ezs = 0.45
                        ezu = 0.45
                    ElseIf ezq = 4 Then
                        ezs = 0.44
                        ezu = 0.44
                    ElseIf ezq = 5 Then
                        ' ezq 5 and the fallback both give 0.43 in this row. The same holds in the
                        ' ezo 3 row, where both give 0.64, so ezq 6 and up behave like ezq 5 in
                        ' these two rows.
                        ezs = 0.43
                        ezu = 0.43
                    Else
                        ezs = 0.43
                        ezu = 0.43
                    End If
                ElseIf ezo = 3 Then
                    If ezq = 1 Then
                        ezs = 0.39
                        ezu = 0.39
                    ElseIf ezq = 2 Then
                        ezs = 0.68
                        ezu = 0.68
                    ElseIf ezq = 3 Then
                        ezs = 0.71
                        ezu = 0.71
                    ElseIf ezq = 4 Then
                        ezs = 0.66
                        ezu = 0.66
                    ElseIf ezq = 5 Then
                        ezs = 0.64
                        ezu = 0.64
                    Else
                        ezs = 0.64
                        ezu = 0.64
                    End If
                ElseIf ezo = 4 Then
                    ' This row rises to 1.02 at ezq 3, holds 1.02 at ezq 4, then drops to 0.94 for
                    ' ezq 5 and the fallback.
                    If ezq = 1 Then
                        ezs = 0.42
                        ezu = 0.42
                    ElseIf ezq = 2 Then
                        ezs = 0.75
                        ezu = 0.75
                    ElseIf ezq = 3 Then
                        ezs = 1.02
                        ezu = 1.02
                    ElseIf ezq = 4 Then
                        ' This gives the same 1.02 as ezq 3 just above. Both keys produce
                        ' identical ezs and ezu in this row.
                        ezs = 1.02
                        ezu = 1.02
                    ElseIf ezq = 5 Then
                        ezs = 0.94
                        ezu = 0.94
                    Else
                        ezs = 0.94
                        ezu = 0.94
                    End If
                ElseIf ezo = 5 Then
                    ' Unlike the ezo 2, 3 and 4 rows of this ezr part, the ezo 5 row rises at
                    ' every step, from 0.45 up to 2.06 in the fallback.
                    If ezq = 1 Then
                        ezs = 0.45
                        ezu = 0.45
                    ElseIf ezq = 2 Then
                        ezs = 0.84
                        ezu = 0.84
                    ElseIf ezq = 3 Then
                        ezs = 1.19
                        ezu = 1.19
                    ElseIf ezq = 4 Then
                        ezs = 1.5
                        ezu = 1.5
                    ElseIf ezq = 5 Then
                        ezs = 1.79
                        ezu = 1.79
                    Else
                        ezs = 2.06
                        ezu = 2.06
                    End If
                Else
                    ' This row takes every ezo outside 2 to 5 when ezr is not 1, and holds the
                    ' largest values of this mode. It runs from 0.48 to 2.54, so an unexpected ezo
                    ' here gives the highest result for each ezq.
                    If ezq = 1 Then
                        ezs = 0.48
                        ezu = 0.48
                    ElseIf ezq = 2 Then
                        ezs = 0.93
                        ezu = 0.93
                    ElseIf ezq = 3 Then
                        ezs = 1.36
                        ezu = 1.36
                    ElseIf ezq = 4 Then
                        ezs = 1.77
                        ezu = 1.77
                    ElseIf ezq = 5 Then
                        ezs = 2.17
                        ezu = 2.17
                    Else
                        ezs = 2.54
                        ezu = 2.54
                    End If
                End If
            End If
        Else
            ' The ratio must be set here, before the lookup, because the scaling at the end reads
            ' it. The mapping is WRekaNo 1 to 1, 2 to 0.5, and anything else to 0.
            If SharedState.WRekaNo = 1 Then
                ' With WRekaNo 1 the scaling at the end takes its first branch, and ezu and ezv
                ' become exact copies of ezs and ezt.
                SharedState.WRekaTeigen = 1
            ElseIf SharedState.WRekaNo = 2 Then
                ' With WRekaNo 2 the scaling at the end takes its last branch. That branch halves
                ' ezs and truncates it to two decimals, and halves ezt and truncates it to a whole
                ' number.
                SharedState.WRekaTeigen = 0.5
            Else
                ' WRekaNo 0, 3, negatives and any other value all land here. The table lookup
                ' below still runs and fills ezs and ezt, but ezu and ezv end as 0.
                SharedState.WRekaTeigen = 0
            End If
            ' ezp selects one of three tables: 1, 2, or any other value. Each table is split by
            ' ezr = 1 or not, then by ezo and ezq with the same fallbacks as the branch above.
            ' Every path sets both ezs and ezt.
            If ezp = 1 Then
                ' In each ezr = 1 table, ezt rises with ezq within an ezo row.
                If ezr = 1 Then
                    ' This is the ezp 1, ezr 1 table. Its ezo and ezq fallbacks match the other
                    ' mode: ezo 0, 1 and 6 up use the Else row, and ezq outside 1 to 5 uses each
                    ' row's last entry.
                    If ezo = 2 Then
                        If ezq = 1 Then
                            ' Example: ezp 1, ezr 1, ezo 2 and ezq 1 give 0.2 and 34. With WRekaNo
                            ' 2 these reduce to ezu 0.1 and ezv 17.
                            ezs = 0.2
                            ezt = 34
                        ElseIf ezq = 2 Then
                            ezs = 0.35
                            ezt = 54
                        ElseIf ezq = 3 Then
                            ezs = 0.48
                            ezt = 64
                        ElseIf ezq = 4 Then
                            ezs = 0.6
                            ezt = 70
                        ElseIf ezq = 5 Then
                            ezs = 0.7
                            ezt = 74
                        Else
                            ' In this fallback ezs drops to 0.47, below the 0.7 at ezq 5, while
                            ' ezt reaches its row maximum of 78. With WRekaNo 2: 0.5 * 0.47 * 100
                            ' = 23.5, Fix gives 23, so ezu = 0.23, and ezv = 39.
                            ezs = 0.47
                            ezt = 78
                        End If
                    ElseIf ezo = 3 Then
                        ' This row's ezs rises through every entry, from 0.21 to 0.91, and ezt
                        ' rises from 40 to 110.
                        If ezq = 1 Then
                            ezs = 0.21
                            ezt = 40
                        ElseIf ezq = 2 Then
                            ezs = 0.39
                            ezt = 66
                        ElseIf ezq = 3 Then
                            ezs = 0.54
                            ezt = 84
                        ElseIf ezq = 4 Then
                            ezs = 0.67
                            ezt = 96
                        ElseIf ezq = 5 Then
                            ezs = 0.8
                            ezt = 104
                        Else
                            ezs = 0.91
                            ezt = 110
                        End If
                    ElseIf ezo = 4 Then
                        ' Example: ezp 1, ezr 1, ezo 4 and ezq 4 give 0.74 and 118. With WRekaNo 2
                        ' the reduced values are 0.37 and 59.
                        If ezq = 1 Then
                            ezs = 0.22
                            ezt = 42
                        ElseIf ezq = 2 Then
                            ezs = 0.41
                            ezt = 74
                        ElseIf ezq = 3 Then
                            ezs = 0.59
                            ezt = 100
                        ElseIf ezq = 4 Then
                            ezs = 0.74
                            ezt = 118
                        ElseIf ezq = 5 Then
                            ezs = 0.88
                            ezt = 134
                        Else
                            ezs = 1.02
                            ezt = 144
                        End If
                    ElseIf ezo = 5 Then
                        ' ezo 5 is the last explicit row in this table. Both ezs and ezt rise at
                        ' every step here, ending at 1.18 and 202.
                        If ezq = 1 Then
                            ezs = 0.23
                            ezt = 44
                        ElseIf ezq = 2 Then
                            ezs = 0.45
                            ezt = 86
                        ElseIf ezq = 3 Then
                            ezs = 0.65
                            ezt = 120
                        ElseIf ezq = 4 Then
                            ezs = 0.84
                            ezt = 152
                        ElseIf ezq = 5 Then
                            ezs = 1.02
                            ezt = 180
                        Else
                            ezs = 1.18
                            ezt = 202
                        End If
                    Else
                        ' This row takes every ezo outside 2 to 5 for ezp 1 and ezr 1. Its
                        ' fallback of 1.36 and 260 is the largest pair in this ezr part.
                        If ezq = 1 Then
                            ezs = 0.24
                            ezt = 46
                        ElseIf ezq = 2 Then
                            ezs = 0.47
                            ezt = 92
                        ElseIf ezq = 3 Then
                            ' Every other ezt in the three tables is even, so this is the only
                            ' entry where halving leaves a fraction. With WRekaNo 2: 0.5 * 139 =
                            ' 69.5, and Fix gives ezv = 69.
                            ezs = 0.7
                            ezt = 139
                        ElseIf ezq = 4 Then
                            ezs = 0.93
                            ezt = 180
                        ElseIf ezq = 5 Then
                            ezs = 1.15
                            ezt = 220
                        Else
                            ezs = 1.36
                            ezt = 260
                        End If
                    End If
                ElseIf ezo = 2 Then
                    ' In every ezr <> 1 table of this mode, the entry for ezq 1, 2 and 3 repeats
                    ' the ezr = 1 entry for ezq 2, 4 and the fallback row of the same ezp and ezo.
                    ' For example, 0.35/54, 0.6/70 and 0.47/78 here match 0.35/54, 0.6/70 and
                    ' 0.47/78 above. Past ezq 3 the ezr <> 1 rows carry their own values. Edit
                    ' both tables together to keep this match.
                    If ezq = 1 Then
                        ' ezs and ezt are separate columns. Here ezs falls after ezq 2 while ezt
                        ' keeps rising, so neither can be derived from the other.
                        ezs = 0.35
                        ezt = 54
                    ElseIf ezq = 2 Then
                        ezs = 0.6
                        ezt = 70
                    ElseIf ezq = 3 Then
                        ezs = 0.47
                        ezt = 78
                    ElseIf ezq = 4 Then
                        ezs = 0.44
                        ezt = 82
                    ElseIf ezq = 5 Then
                        ezs = 0.43
                        ezt = 84
                    Else
                        ezs = 0.43
                        ezt = 86
                    End If
                ElseIf ezo = 3 Then
                    ' Across the ezp 1, ezr other than 1 rows, the position of ezs's peak moves
                    ' with ezo. ezo 2 peaks at ezq 2 (0.6), ezo 3 at ezq 3 (0.91), and ezo 4 at
                    ' ezq 4 (1.26). ezo 5 and the Else row keep rising.
                    If ezq = 1 Then
                        ezs = 0.39
                        ezt = 66
                    ElseIf ezq = 2 Then
                        ezs = 0.67
                        ezt = 96
                    ElseIf ezq = 3 Then
                        ezs = 0.91
                        ezt = 110
                    ElseIf ezq = 4 Then
                        ' Here ezs falls from 0.91 at ezq 3 to 0.7, while ezt keeps climbing from
                        ' 110 to 120. The two outputs move independently past the peak.
                        ezs = 0.7
                        ezt = 120
                    ElseIf ezq = 5 Then
                        ezs = 0.65
                        ezt = 126
                    Else
                        ezs = 0.63
                        ezt = 130
                    End If
                ElseIf ezo = 4 Then
                    ' Example: ezp 1, ezr 2, ezo 4 and ezq 4 give 1.26 and 162. With WRekaNo 2:
                    ' 0.5 * 1.26 * 100 = 63, so ezu is 0.63, and ezv is 81.
                    If ezq = 1 Then
                        ezs = 0.41
                        ezt = 74
                    ElseIf ezq = 2 Then
                        ezs = 0.74
                        ezt = 118
                    ElseIf ezq = 3 Then
                        ezs = 1.02
                        ezt = 144
                    ElseIf ezq = 4 Then
                        ezs = 1.26
                        ezt = 162
                    ElseIf ezq = 5 Then
                        ezs = 1.02
                        ezt = 174
                    Else
                        ezs = 0.94
                        ezt = 182
                    End If
                ElseIf ezo = 5 Then
                    ' This row has no peak. ezs climbs to 2.06 and ezt to 296 in the fallback.
                    If ezq = 1 Then
                        ezs = 0.45
                        ezt = 86
                    ElseIf ezq = 2 Then
                        ezs = 0.84
                        ezt = 152
                    ElseIf ezq = 3 Then
                        ezs = 1.18
                        ezt = 202
                    ElseIf ezq = 4 Then
                        ezs = 1.5
                        ezt = 242
                    ElseIf ezq = 5 Then
                        ezs = 1.79
                        ezt = 272
                    Else
                        ezs = 2.06
                        ezt = 296
                    End If
                Else
                    ' This row holds the largest pair of the ezp 1 table, 2.54 and 464. It is the
                    ' result for ezr not 1 with an unmatched ezo and an unmatched ezq.
                    If ezq = 1 Then
                        ezs = 0.47
                        ezt = 92
                    ElseIf ezq = 2 Then
                        ezs = 0.93
                        ezt = 180
                    ElseIf ezq = 3 Then
                        ezs = 1.36
                        ezt = 260
                    ElseIf ezq = 4 Then
                        ezs = 1.77
                        ezt = 334
                    ElseIf ezq = 5 Then
                        ezs = 2.16
                        ezt = 402
                    Else
                        ezs = 2.54
                        ezt = 464
                    End If
                End If
            Else
                ' The second table, used only when ezp is exactly 2.
                If ezp = 2 Then
                    ' For the same keys the three tables differ only slightly. For example, ezr 1,
                    ' ezo 2 and ezq 3 give ezt 64, 74 and 70 for ezp 1, ezp 2 and any other ezp.
                    If ezr = 1 Then
                        ' Example: ezp 2, ezr 1, ezo 2 and ezq 1 give 0.21 and 38. With WRekaNo 2:
                        ' 0.5 * 0.21 * 100 = 10.5, Fix gives 10, so ezu = 0.1, and ezv = 19.
                        If ezo = 2 Then
                            If ezq = 1 Then
                                ezs = 0.21
                                ezt = 38
                            ElseIf ezq = 2 Then
                                ezs = 0.37
                                ezt = 60
                            ElseIf ezq = 3 Then
                                ezs = 0.51
                                ezt = 74
                            ElseIf ezq = 4 Then
                                ezs = 0.64
                                ezt = 84
                            ElseIf ezq = 5 Then
                                ezs = 0.75
                                ezt = 90
                            Else
                                ' Unlike the ezp 1 table, this fallback keeps rising: 0.86 is
                                ' above the 0.75 at ezq 5, and 94 is above the 90 at ezq 5.
                                ezs = 0.86
                                ezt = 94
                            End If
                        ElseIf ezo = 3 Then
                            If ezq = 1 Then
                                ezs = 0.22
                                ezt = 40
                            ElseIf ezq = 2 Then
                                ezs = 0.4
                                ezt = 72
                            ElseIf ezq = 3 Then
                                ezs = 0.57
                                ezt = 94
                            ElseIf ezq = 4 Then
                                ezs = 0.71
                                ezt = 110
                            ElseIf ezq = 5 Then
                                ezs = 0.85
                                ezt = 122
                            Else
                                ezs = 0.98
                                ezt = 130
                            End If
                        ElseIf ezo = 4 Then
                            ' Example: ezp 2, ezr 1, ezo 4 and ezq 2 give 0.43 and 80. With
                            ' WRekaNo 2 these become 0.21 and 40, because 0.5 * 0.43 * 100 = 21.5
                            ' truncates to 21.
                            If ezq = 1 Then
                                ezs = 0.23
                                ezt = 44
                            ElseIf ezq = 2 Then
                                ezs = 0.43
                                ezt = 80
                            ElseIf ezq = 3 Then
                                ezs = 0.61
                                ezt = 108
                            ElseIf ezq = 4 Then
                                ezs = 0.78
                                ezt = 132
                            ElseIf ezq = 5 Then
                                ezs = 0.93
                                ezt = 150
                            Else
                                ezs = 1.08
                                ezt = 166
                            End If
                        ElseIf ezo = 5 Then
                            ' This row rises at every step. Its 0.46 and 88 at ezq 2 reappear as
                            ' the ezq 1 entry of the ezr other than 1, ezo 5 row further down.
                            If ezq = 1 Then
                                ezs = 0.23
                                ezt = 46
                            ElseIf ezq = 2 Then
                                ezs = 0.46
                                ezt = 88
                            ElseIf ezq = 3 Then
                                ezs = 0.67
                                ezt = 126
                            ElseIf ezq = 4 Then
                                ezs = 0.86
                                ezt = 160
                            ElseIf ezq = 5 Then
                                ezs = 1.05
                                ezt = 192
                            Else
                                ezs = 1.23
                                ezt = 220
                            End If
                        Else
                            ' This is the Else row for ezp 2 and ezr 1. It covers ezo 0, 1,
                            ' negatives and 6 upward, and ends at 1.38 and 266.
                            If ezq = 1 Then
                                ezs = 0.24
                                ezt = 48
                            ElseIf ezq = 2 Then
                                ezs = 0.48
                                ezt = 94
                            ElseIf ezq = 3 Then
                                ezs = 0.71
                                ezt = 138
                            ElseIf ezq = 4 Then
                                ezs = 0.94
                                ezt = 182
                            ElseIf ezq = 5 Then
                                ezs = 1.16
                                ezt = 226
                            Else
                                ezs = 1.38
                                ezt = 266
                            End If
                        End If
                    ElseIf ezo = 2 Then
                        ' Here the three copied pairs are 0.37/60, 0.64/84 and 0.86/94, taken from
                        ' the ezp 2, ezr 1, ezo 2 row. The ezs peak also sits one column later
                        ' than in the ezp 1 table: ezq 3 for ezo 2, ezq 4 for ezo 3, and ezq 5 for
                        ' ezo 4.
                        If ezq = 1 Then
                            ezs = 0.37
                            ezt = 60
                        ElseIf ezq = 2 Then
                            ezs = 0.64
                            ezt = 84
                        ElseIf ezq = 3 Then
                            ezs = 0.86
                            ezt = 94
                        ElseIf ezq = 4 Then
                            ' ezs drops from 0.86 to 0.56 here, while ezt rises from 94 to 100.
                            ' With WRekaNo 2 this gives ezu 0.28 and ezv 50.
                            ezs = 0.56
                            ezt = 100
                        ElseIf ezq = 5 Then
                            ezs = 0.53
                            ezt = 104
                        Else
                            ezs = 0.52
                            ezt = 106
                        End If
                    ElseIf ezo = 3 Then
                        ' In this row ezs peaks at ezq 4 with 1.21, then falls to 0.84 and 0.79.
                        ' ezt rises throughout, from 72 to 160.
                        If ezq = 1 Then
                            ezs = 0.4
                            ezt = 72
                        ElseIf ezq = 2 Then
                            ezs = 0.71
                            ezt = 110
                        ElseIf ezq = 3 Then
                            ezs = 0.98
                            ezt = 130
                        ElseIf ezq = 4 Then
                            ezs = 1.21
                            ezt = 144
                        ElseIf ezq = 5 Then
                            ezs = 0.84
                            ezt = 152
                        Else
                            ezs = 0.79
                            ezt = 160
                        End If
                    ElseIf ezo = 4 Then
                        ' Example: ezp 2, ezr 0, ezo 4 and ezq 5 give 1.59 and 206, the highest
                        ' ezs in this row.
                        If ezq = 1 Then
                            ezs = 0.43
                            ezt = 80
                        ElseIf ezq = 2 Then
                            ezs = 0.78
                            ezt = 132
                        ElseIf ezq = 3 Then
                            ezs = 1.08
                            ezt = 166
                        ElseIf ezq = 4 Then
                            ezs = 1.35
                            ezt = 190
                        ElseIf ezq = 5 Then
                            ezs = 1.59
                            ezt = 206
                        Else
                            ' This fallback ezs of 1.24 is below the 1.59 at ezq 5, while ezt
                            ' rises to 218. So ezq 6 and up give a smaller ezs than ezq 5 in this
                            ' row.
                            ezs = 1.24
                            ezt = 218
                        End If
                    ElseIf ezo = 5 Then
                        ' This row rises at every step, from 0.46/88 to 2.18/338.
                        If ezq = 1 Then
                            ezs = 0.46
                            ezt = 88
                        ElseIf ezq = 2 Then
                            ezs = 0.86
                            ezt = 160
                        ElseIf ezq = 3 Then
                            ezs = 1.23
                            ezt = 220
                        ElseIf ezq = 4 Then
                            ezs = 1.57
                            ezt = 268
                        ElseIf ezq = 5 Then
                            ezs = 1.88
                            ezt = 306
                        Else
                            ezs = 2.18
                            ezt = 338
                        End If
                    Else
                        ' This row holds the largest pair in all three tables, 2.62 and 488. With
                        ' WRekaNo 2 it reduces to ezu 1.31 and ezv 244.
                        If ezq = 1 Then
                            ezs = 0.48
                            ezt = 94
                        ElseIf ezq = 2 Then
                            ezs = 0.94
                            ezt = 182
                        ElseIf ezq = 3 Then
                            ezs = 1.38
                            ezt = 266
                        ElseIf ezq = 4 Then
                            ezs = 1.81
                            ezt = 346
                        ElseIf ezq = 5 Then
                            ezs = 2.22
                            ezt = 418
                        Else
                            ezs = 2.62
                            ezt = 488
                        End If
                    End If
                Else
                    ' The third table. It covers every ezp other than 1 or 2, including 0 and
                    ' negatives.
                    If ezr = 1 Then
                        ' Example: ezp 0 or 3, with ezr 1, ezo 2 and ezq 3, gives 0.5 and 70. With
                        ' WRekaNo 2: 0.5 * 0.5 * 100 = 25, so ezu is 0.25, and ezv is 35.
                        If ezo = 2 Then
                            If ezq = 1 Then
                                ezs = 0.2
                                ezt = 36
                            ElseIf ezq = 2 Then
                                ezs = 0.36
                                ezt = 56
                            ElseIf ezq = 3 Then
                                ezs = 0.5
                                ezt = 70
                            ElseIf ezq = 4 Then
                                ezs = 0.62
                                ezt = 76
                            ElseIf ezq = 5 Then
                                ezs = 0.73
                                ezt = 82
                            Else
                                ' This fallback keeps the rise going, with 0.83 above the 0.73 at
                                ' ezq 5. Its pair 0.83/86 is reused as the ezq 3 entry of the ezr
                                ' other than 1, ezo 2 row below.
                                ezs = 0.83
                                ezt = 86
                            End If
                        ElseIf ezo = 3 Then
                            ' This row rises at every step. Its ezq 2 and ezq 4 pairs, 0.4/68 and
                            ' 0.7/102, reappear as ezq 1 and ezq 2 in the matching ezr other than
                            ' 1 row.
                            If ezq = 1 Then
                                ezs = 0.21
                                ezt = 40
                            ElseIf ezq = 2 Then
                                ezs = 0.4
                                ezt = 68
                            ElseIf ezq = 3 Then
                                ezs = 0.55
                                ezt = 88
                            ElseIf ezq = 4 Then
                                ezs = 0.7
                                ezt = 102
                            ElseIf ezq = 5 Then
                                ezs = 0.83
                                ezt = 114
                            Else
                                ezs = 0.95
                                ezt = 120
                            End If
                        ElseIf ezo = 4 Then
                            ' Example: any ezp other than 1 or 2, with ezr 1, ezo 4 and ezq 5,
                            ' gives 0.91 and 142. With WRekaNo 2 these become 0.45 and 71, since
                            ' 0.5 * 0.91 * 100 = 45.5 truncates to 45.
                            If ezq = 1 Then
                                ezs = 0.22
                                ezt = 42
                            ElseIf ezq = 2 Then
                                ezs = 0.42
                                ezt = 78
                            ElseIf ezq = 3 Then
                                ezs = 0.6
                                ezt = 104
                            ElseIf ezq = 4 Then
                                ezs = 0.76
                                ezt = 126
                            ElseIf ezq = 5 Then
                                ezs = 0.91
                                ezt = 142
                            Else
                                ezs = 1.05
                                ezt = 156
                            End If
                        ElseIf ezo = 5 Then
                            ' ezo 5 is the last explicit row of this table. An ezo of 6 falls to
                            ' the Else row, which gives 0.24/46 at ezq 1, against 0.23/46 here.
                            If ezq = 1 Then
                                ezs = 0.23
                                ezt = 46
                            ElseIf ezq = 2 Then
                                ezs = 0.45
                                ezt = 86
                            ElseIf ezq = 3 Then
                                ezs = 0.66
                                ezt = 124
                            ElseIf ezq = 4 Then
                                ezs = 0.85
                                ezt = 156
                            ElseIf ezq = 5 Then
                                ezs = 1.04
                                ezt = 186
                            Else
                                ezs = 1.21
                                ezt = 212
                            End If
                        Else
                            ' This is the catch-all row when ezp, ezr and ezo all miss their
                            ' explicit values. A fully out-of-range key therefore still yields
                            ' numbers, from 0.24/46 up to 1.37/264.
                            If ezq = 1 Then
                                ezs = 0.24
                                ezt = 46
                            ElseIf ezq = 2 Then
                                ezs = 0.48
                                ezt = 94
                            ElseIf ezq = 3 Then
                                ezs = 0.71
                                ezt = 138
                            ElseIf ezq = 4 Then
                                ezs = 0.93
                                ezt = 182
                            ElseIf ezq = 5 Then
                                ezs = 1.16
                                ezt = 224
                            Else
                                ezs = 1.37
                                ezt = 264
                            End If
                        End If
                    ElseIf ezo = 2 Then
                        ' The copied pairs in this row are 0.36/56, 0.62/76 and 0.83/86. After
                        ' them ezs falls to 0.62, 0.59 and 0.58, while ezt rises to 96.
                        If ezq = 1 Then
                            ezs = 0.36
                            ezt = 56
                        ElseIf ezq = 2 Then
                            ezs = 0.62
                            ezt = 76
                        ElseIf ezq = 3 Then
                            ezs = 0.83
                            ezt = 86
                        ElseIf ezq = 4 Then
                            ezs = 0.62
                            ezt = 90
                        ElseIf ezq = 5 Then
                            ezs = 0.59
                            ezt = 94
                        Else
                            ezs = 0.58
                            ezt = 96
                        End If
                    ElseIf ezo = 3 Then
                        ' Here ezs peaks at ezq 4 with 1.17, then drops to 0.94 and 0.88. ezt
                        ' rises throughout, from 68 to 144.
                        If ezq = 1 Then
                            ezs = 0.4
                            ezt = 68
                        ElseIf ezq = 2 Then
                            ezs = 0.7
                            ezt = 102
                        ElseIf ezq = 3 Then
                            ezs = 0.95
                            ezt = 120
                        ElseIf ezq = 4 Then
                            ezs = 1.17
                            ezt = 132
                        ElseIf ezq = 5 Then
                            ezs = 0.94
                            ezt = 140
                        Else
                            ezs = 0.88
                            ezt = 144
                        End If
                    ElseIf ezo = 4 Then
                        ' Unlike the ezo 4 rows of the ezp 1 and ezp 2 tables, this row keeps
                        ' rising through the fallback and ends at 1.77 and 200.
                        If ezq = 1 Then
                            ezs = 0.42
                            ezt = 78
                        ElseIf ezq = 2 Then
                            ezs = 0.76
                            ezt = 126
                        ElseIf ezq = 3 Then
                            ezs = 1.05
                            ezt = 156
                        ElseIf ezq = 4 Then
                            ezs = 1.31
                            ezt = 176
                        ElseIf ezq = 5 Then
                            ezs = 1.54
                            ezt = 190
                        Else
                            ezs = 1.77
                            ezt = 200
                        End If
                    ElseIf ezo = 5 Then
                        ' Example: ezp 5, ezr 0, ezo 5 and ezq 3 give 1.21 and 212. With WRekaNo 2
                        ' these reduce to 0.6 and 106, since 0.5 * 1.21 * 100 = 60.5 truncates to
                        ' 60.
                        If ezq = 1 Then
                            ezs = 0.45
                            ezt = 86
                        ElseIf ezq = 2 Then
                            ezs = 0.85
                            ezt = 156
                        ElseIf ezq = 3 Then
                            ezs = 1.21
                            ezt = 212
                        ElseIf ezq = 4 Then
                            ezs = 1.54
                            ezt = 256
                        ElseIf ezq = 5 Then
                            ezs = 1.84
                            ezt = 290
                        Else
                            ezs = 2.12
                            ezt = 318
                        End If
                    Else
                        ' This row takes ezo outside 2 to 5 when ezr is not 1. It gives the
                        ' largest pair of this table, 2.58 and 476.
                        If ezq = 1 Then
                            ezs = 0.48
                            ezt = 94
                        ElseIf ezq = 2 Then
                            ezs = 0.93
                            ezt = 182
                        ElseIf ezq = 3 Then
                            ezs = 1.37
                            ezt = 264
                        ElseIf ezq = 4 Then
                            ezs = 1.79
                            ezt = 340
                        ElseIf ezq = 5 Then
                            ezs = 2.19
                            ezt = 412
                        Else
                            ezs = 2.58
                            ezt = 476
                        End If
                    End If
                End If
            End If
            ' These exact comparisons on a fractional value hold because WRekaTeigen was assigned
            ' a literal 1, 0.5 or 0 a few lines above and nothing in between changes it.
            If SharedState.WRekaTeigen = 1 Then
                ' A full ratio copies the looked-up values unchanged, with no truncation.
                ezu = ezs
                ' Every path through the three tables assigns ezt, so this copy never picks up a
                ' value left from an earlier call. Example: ezp 2, ezr 1, ezo 3, ezq 2 with
                ' WRekaNo 1 gives 0.4 and 72 for both pairs.
                ezv = ezt
            ElseIf SharedState.WRekaTeigen = 0 Then
                ' A zero ratio gives zero directly, without multiplying.
                ezu = 0
                ' The lookup above still ran, so ezs and ezt keep their table values while only
                ' the reduced pair reads 0. Code that wants the unreduced values can still use ezs
                ' and ezt.
                ezv = 0
            Else
                ' Only a ratio of 0.5 reaches this branch. ezu is truncated toward zero to two
                ' decimals, not rounded. For example, with ezs = 0.35: 0.5 * 0.35 * 100 = 17.5,
                ' Fix gives 17, and ezu = 0.17. Removing the *100 and /100 would truncate to a
                ' whole number and give 0.
                ezu = Fix(SharedState.WRekaTeigen * ezs * 100) / 100
                ' ezv is truncated to a whole number. For example, with ezt = 54, 0.5 * 54 = 27
                ' exactly, and with ezt = 439 the result would be 219.5, which truncates to 219.
                ezv = Fix(SharedState.WRekaTeigen * ezt)
            End If
        End If

    End Sub

End Class
End Namespace
