Namespace StructuralCalc
Partial Module SharedState
    ''' <summary>
    ''' Sets RekkaSetugokDj from LintelStrengthFw and RekkaRanku, then RekkaSetugoTeigenKj from it,
    ''' WHasiraSetugoTa, TasetuTiku, WKisoBunRui and SekisetuHukasa. It also sets the message in
    ''' WW部分階数検討. Kj is truncated to two decimals and capped at 1.
    ''' </summary>
    Public Sub KabeTairyokuTeigen2()
        ' Holds the square-form result for foundation class 2 only, so it can be averaged with the
        ' linear-form result in RekkaSetugoTeigenKj1. Both start at 0 on each call and are not
        ' read by any other class.
        Dim RekkaSetugoTeigenKj0 As Single = 0
        Dim RekkaSetugoTeigenKj1 As Single = 0
        ' Reset so a fraction from an earlier call does not carry over, since only the interval
        ' branches set it.
        TaityokuRitu = 0
        ' The message and the choice of Dj table are decided together. A Kaidate other than 0, 1
        ' or 2 leaves WW部分階数検討 as it was and falls through to the Line17 table.
        If Kaidate = 0 Then
            WW部分階数検討 = Messages.RekkaNasi()
        ElseIf Kaidate = 1 Then
            ' With a WWCount of 1, both checks ticked pairs the RekkaNasi message with the Line17
            ' table. Either check cleared pairs RekkaTari with the Line18 table.
            If WWCount = 1 Then
                If JokaiChk1 = True Then
                    If JokaiChk2 = True Then
                        WW部分階数検討 = Messages.RekkaNasi()
                        ' Line17 is the label directly below this If block, so this jump has the
                        ' same effect as falling through. Only the GoTo Line18 jumps actually skip
                        ' code.
                        GoTo Line17
                    Else
                        WW部分階数検討 = Messages.RekkaTari()
                        GoTo Line18
                    End If
                Else
                    WW部分階数検討 = Messages.RekkaTari()
                    GoTo Line18
                End If
            Else
                ' Any WWCount other than 1 under Kaidate 1 gets RekkaBoth here and reaches the
                ' Line17 table by falling through.
                WW部分階数検討 = Messages.RekkaBoth()
            End If
        ElseIf Kaidate = 2 Then
            ' Kaidate 2 repeats the WWCount 1 pattern of Kaidate 1, using the RekkaHasi message.
            ' It also gives WWCount 2 its own split on the two checks.
            If WWCount = 1 Then
                If JokaiChk1 = True Then
                    If JokaiChk2 = True Then
                        WW部分階数検討 = Messages.RekkaNasi()
                        GoTo Line17
                    Else
                        WW部分階数検討 = Messages.RekkaHasi()
                        GoTo Line18
                    End If
                Else
                    WW部分階数検討 = Messages.RekkaHasi()
                    GoTo Line18
                End If
            ElseIf WWCount = 2 Then
                ' With a WWCount of 2, both checks ticked gives RekkaBoth and the Line17 table.
                ' Either check cleared gives RekkaHasitari and the Line18 table.
                If JokaiChk1 = True Then
                    If JokaiChk2 = True Then
                        WW部分階数検討 = Messages.RekkaBoth()
                        GoTo Line17
                    Else
                        WW部分階数検討 = Messages.RekkaHasitari()
                        GoTo Line18
                    End If
                Else
                    WW部分階数検討 = Messages.RekkaHasitari()
                    GoTo Line18
                End If
            Else
                ' A WWCount above 2 falls through to the Line17 table with this message.
                WW部分階数検討 = Messages.RekkaHasihasi()
            End If
        End If
' Line17 table, linear between Fw = 1, 2, 3, 5, 7, 10 and 14. Besides the GoTo cases, these fall
' through to here: Kaidate 0, Kaidate 1 with WWCount other than 1, and Kaidate 2 with WWCount
' above 2. Rank 1 is always 1.
Line17:
        ' At or below Fw = 1 every rank gets 1, including a rank outside 1 to 3. In the other
        ' branches, a rank outside 1 to 3 leaves RekkaSetugokDj at whatever value it already held.
        If LintelStrengthFw <= 1 Then
            RekkaSetugokDj = 1
        ElseIf LintelStrengthFw < 2 Then
            TaityokuRitu = LintelStrengthFw - 1
            If RekkaRanku = 1 Then
                RekkaSetugokDj = 1
            ElseIf RekkaRanku = 2 Then
                ' TaityokuRitu is the 0 to 1 fraction across the interval. The + 0.01 before Fix
                ' stops a value such as 0.94 held as 0.93999 from truncating to 0.93. Example Fw =
                ' 1.5: 1 - 0.06 × 0.5 = 0.97, and 97.01 truncates to 97, giving 0.97.
                RekkaSetugokDj = Fix((1 - ((1 - 0.94) * TaityokuRitu)) * 100 + 0.01) / 100
            ElseIf RekkaRanku = 3 Then
                ' Example Fw = 1.5, rank 3: 1 - 0.31 × 0.5 = 0.845, and 84.51 truncates to 84,
                ' giving 0.84.
                RekkaSetugokDj = Fix((1 - ((1 - 0.69) * TaityokuRitu)) * 100 + 0.01) / 100
            End If
        ElseIf LintelStrengthFw = 2 Then
            ' TaityokuRitu in the branch above never reaches 1, so the breakpoint value itself is
            ' set here by exact comparison. Each breakpoint value is the end point of the
            ' interpolation on both sides.
            If RekkaRanku = 1 Then
                RekkaSetugokDj = 1
            ElseIf RekkaRanku = 2 Then
                RekkaSetugokDj = 0.94
            ElseIf RekkaRanku = 3 Then
                RekkaSetugokDj = 0.69
            End If
        ElseIf LintelStrengthFw < 3 Then
            ' Example Fw = 2.5, rank 2: 0.94 - 0.04 × 0.5 = 0.92. Rank 3 gives 0.69 - 0.02 = 0.67.
            TaityokuRitu = LintelStrengthFw - 2
            If RekkaRanku = 1 Then
                RekkaSetugokDj = 1
            ElseIf RekkaRanku = 2 Then
                RekkaSetugokDj = Fix((0.94 - ((0.94 - 0.9) * TaityokuRitu)) * 100 + 0.01) / 100
            ElseIf RekkaRanku = 3 Then
                RekkaSetugokDj = Fix((0.69 - ((0.69 - 0.65) * TaityokuRitu)) * 100 + 0.01) / 100
            End If
        ElseIf LintelStrengthFw = 3 Then
            If RekkaRanku = 1 Then
                RekkaSetugokDj = 1
            ElseIf RekkaRanku = 2 Then
                RekkaSetugokDj = 0.9
            ElseIf RekkaRanku = 3 Then
                RekkaSetugokDj = 0.65
            End If
        ElseIf LintelStrengthFw < 5 Then
            ' Intervals of width 2, 3 and 4 divide by that width. Example Fw = 4 gives 0.5, and
            ' rank 3 gives 0.65 - 0.07 × 0.5 = 0.615, truncated to 0.61.
            TaityokuRitu = (LintelStrengthFw - 3) / 2
            If RekkaRanku = 1 Then
                RekkaSetugokDj = 1
            ElseIf RekkaRanku = 2 Then
                ' Example Fw = 4, rank 2: 0.9 - 0.07 × 0.5 = 0.865, and 86.51 truncates to 86,
                ' giving 0.86.
                RekkaSetugokDj = Fix((0.9 - ((0.9 - 0.83) * TaityokuRitu)) * 100 + 0.01) / 100
            ElseIf RekkaRanku = 3 Then
                RekkaSetugokDj = Fix((0.65 - ((0.65 - 0.58) * TaityokuRitu)) * 100 + 0.01) / 100
            End If
        ElseIf LintelStrengthFw = 5 Then
            If RekkaRanku = 1 Then
                RekkaSetugokDj = 1
            ElseIf RekkaRanku = 2 Then
                RekkaSetugokDj = 0.83
            ElseIf RekkaRanku = 3 Then
                RekkaSetugokDj = 0.58
            End If
        ElseIf LintelStrengthFw < 7 Then
            ' Example Fw = 6 gives a fraction of 0.5. Rank 2 gives 0.83 - 0.04 = 0.79, and rank 3
            ' gives 0.58 - 0.04 = 0.54.
            TaityokuRitu = (LintelStrengthFw - 5) / 2
            If RekkaRanku = 1 Then
                RekkaSetugokDj = 1
            ElseIf RekkaRanku = 2 Then
                RekkaSetugokDj = Fix((0.83 - ((0.83 - 0.75) * TaityokuRitu)) * 100 + 0.01) / 100
            ElseIf RekkaRanku = 3 Then
                RekkaSetugokDj = Fix((0.58 - ((0.58 - 0.5) * TaityokuRitu)) * 100 + 0.01) / 100
            End If
        ElseIf LintelStrengthFw = 7 Then
            If RekkaRanku = 1 Then
                RekkaSetugokDj = 1
            ElseIf RekkaRanku = 2 Then
                RekkaSetugokDj = 0.75
            ElseIf RekkaRanku = 3 Then
                RekkaSetugokDj = 0.5
            End If
        ElseIf LintelStrengthFw < 10 Then
            ' Example Fw = 8.5 gives (8.5 - 7) / 3 = 0.5. Rank 3 gives 0.5 - 0.14 × 0.5 = 0.43.
            TaityokuRitu = (LintelStrengthFw - 7) / 3
            If RekkaRanku = 1 Then
                RekkaSetugokDj = 1
            ElseIf RekkaRanku = 2 Then
                RekkaSetugokDj = Fix((0.75 - ((0.75 - 0.61) * TaityokuRitu)) * 100 + 0.01) / 100
            ElseIf RekkaRanku = 3 Then
                RekkaSetugokDj = Fix((0.5 - ((0.5 - 0.36) * TaityokuRitu)) * 100 + 0.01) / 100
            End If
        ElseIf LintelStrengthFw = 10 Then
            If RekkaRanku = 1 Then
                RekkaSetugokDj = 1
            ElseIf RekkaRanku = 2 Then
                RekkaSetugokDj = 0.61
            ElseIf RekkaRanku = 3 Then
                RekkaSetugokDj = 0.36
            End If
        ElseIf LintelStrengthFw < 14 Then
            TaityokuRitu = (LintelStrengthFw - 10) / 4
            If RekkaRanku = 1 Then
                RekkaSetugokDj = 1
            ElseIf RekkaRanku = 2 Then
                ' Example Fw = 12, rank 2: 0.61 - 0.21 × 0.5 = 0.505, and 50.51 truncates to 50,
                ' giving 0.5. Rank 3 gives 0.255, which truncates to 0.25.
                RekkaSetugokDj = Fix((0.61 - ((0.61 - 0.4) * TaityokuRitu)) * 100 + 0.01) / 100
            ElseIf RekkaRanku = 3 Then
                RekkaSetugokDj = Fix((0.36 - ((0.36 - 0.15) * TaityokuRitu)) * 100 + 0.01) / 100
            End If
        ElseIf LintelStrengthFw = 14 Then
            If RekkaRanku = 1 Then
                RekkaSetugokDj = 1
            ElseIf RekkaRanku = 2 Then
                RekkaSetugokDj = 0.4
            ElseIf RekkaRanku = 3 Then
                RekkaSetugokDj = 0.15
            End If
        End If
        ' Skips the Line18 table, which would otherwise overwrite RekkaSetugokDj.
        GoTo Line20
' Second table with the same breakpoints. Here rank 2 stays 1 up to Fw = 2.
Line18:
        If LintelStrengthFw <= 1 Then
            RekkaSetugokDj = 1
        ElseIf LintelStrengthFw < 2 Then
            TaityokuRitu = LintelStrengthFw - 1
            ' As in the Line17 table, rank 1 is 1 in every branch. Only ranks 2 and 3 change.
            If RekkaRanku = 1 Then
                RekkaSetugokDj = 1
            ElseIf RekkaRanku = 2 Then
                RekkaSetugokDj = 1
            ElseIf RekkaRanku = 3 Then
                ' Example Fw = 1.5, rank 3: 1 - 0.22 × 0.5 = 0.89.
                RekkaSetugokDj = Fix((1 - ((1 - 0.78) * TaityokuRitu)) * 100 + 0.01) / 100
            End If
        ElseIf LintelStrengthFw = 2 Then
            If RekkaRanku = 1 Then
                RekkaSetugokDj = 1
            ElseIf RekkaRanku = 2 Then
                RekkaSetugokDj = 1
            ElseIf RekkaRanku = 3 Then
                RekkaSetugokDj = 0.78
            End If
        ElseIf LintelStrengthFw < 3 Then
            TaityokuRitu = LintelStrengthFw - 2
            If RekkaRanku = 1 Then
                RekkaSetugokDj = 1
            ElseIf RekkaRanku = 2 Then
                ' Rank 2 first drops here, from 1 at Fw = 2 to 0.79 at Fw = 3. Example Fw = 2.5: 1
                ' - 0.105 = 0.895, and 89.51 truncates to 89, giving 0.89.
                RekkaSetugokDj = Fix((1 - ((1 - 0.79) * TaityokuRitu)) * 100 + 0.01) / 100
            ElseIf RekkaRanku = 3 Then
                RekkaSetugokDj = Fix((0.78 - ((0.78 - 0.74) * TaityokuRitu)) * 100 + 0.01) / 100
            End If
        ElseIf LintelStrengthFw = 3 Then
            If RekkaRanku = 1 Then
                RekkaSetugokDj = 1
            ElseIf RekkaRanku = 2 Then
                RekkaSetugokDj = 0.79
            ElseIf RekkaRanku = 3 Then
                RekkaSetugokDj = 0.74
            End If
        ElseIf LintelStrengthFw < 5 Then
            TaityokuRitu = (LintelStrengthFw - 3) / 2
            If RekkaRanku = 1 Then
                RekkaSetugokDj = 1
            ElseIf RekkaRanku = 2 Then
                ' Example Fw = 4, rank 2: 0.79 - 0.035 = 0.755, giving 0.75. Rank 3 gives 0.74 -
                ' 0.035 = 0.705, giving 0.7.
                RekkaSetugokDj = Fix((0.79 - ((0.79 - 0.72) * TaityokuRitu)) * 100 + 0.01) / 100
            ElseIf RekkaRanku = 3 Then
                RekkaSetugokDj = Fix((0.74 - ((0.74 - 0.67) * TaityokuRitu)) * 100 + 0.01) / 100
            End If
        ElseIf LintelStrengthFw = 5 Then
            If RekkaRanku = 1 Then
                RekkaSetugokDj = 1
            ElseIf RekkaRanku = 2 Then
                RekkaSetugokDj = 0.72
            ElseIf RekkaRanku = 3 Then
                RekkaSetugokDj = 0.67
            End If
        ElseIf LintelStrengthFw < 7 Then
            TaityokuRitu = (LintelStrengthFw - 5) / 2
            If RekkaRanku = 1 Then
                RekkaSetugokDj = 1
            ElseIf RekkaRanku = 2 Then
                ' Example Fw = 6, rank 2: 0.72 - 0.045 = 0.675, and 67.51 truncates to 67, giving
                ' 0.67.
                RekkaSetugokDj = Fix((0.72 - ((0.72 - 0.63) * TaityokuRitu)) * 100 + 0.01) / 100
            ElseIf RekkaRanku = 3 Then
                RekkaSetugokDj = Fix((0.67 - ((0.67 - 0.58) * TaityokuRitu)) * 100 + 0.01) / 100
            End If
        ElseIf LintelStrengthFw = 7 Then
            If RekkaRanku = 1 Then
                RekkaSetugokDj = 1
            ElseIf RekkaRanku = 2 Then
                RekkaSetugokDj = 0.63
            ElseIf RekkaRanku = 3 Then
                RekkaSetugokDj = 0.58
            End If
        ElseIf LintelStrengthFw < 10 Then
            TaityokuRitu = (LintelStrengthFw - 7) / 3
            If RekkaRanku = 1 Then
                RekkaSetugokDj = 1
            ElseIf RekkaRanku = 2 Then
                ' Example Fw = 8.5, rank 2: 0.63 - 0.14 × 0.5 = 0.56.
                RekkaSetugokDj = Fix((0.63 - ((0.63 - 0.49) * TaityokuRitu)) * 100 + 0.01) / 100
            ElseIf RekkaRanku = 3 Then
                RekkaSetugokDj = Fix((0.58 - ((0.58 - 0.44) * TaityokuRitu)) * 100 + 0.01) / 100
            End If
        ElseIf LintelStrengthFw = 10 Then
            If RekkaRanku = 1 Then
                RekkaSetugokDj = 1
            ElseIf RekkaRanku = 2 Then
                RekkaSetugokDj = 0.49
            ElseIf RekkaRanku = 3 Then
                RekkaSetugokDj = 0.44
            End If
        ElseIf LintelStrengthFw < 14 Then
            TaityokuRitu = (LintelStrengthFw - 10) / 4
            If RekkaRanku = 1 Then
                RekkaSetugokDj = 1
            ElseIf RekkaRanku = 2 Then
                RekkaSetugokDj = Fix((0.49 - ((0.49 - 0.26) * TaityokuRitu)) * 100 + 0.01) / 100
            ElseIf RekkaRanku = 3 Then
                ' Example Fw = 12, rank 3: 0.44 - 0.23 × 0.5 = 0.325, giving 0.32.
                RekkaSetugokDj = Fix((0.44 - ((0.44 - 0.21) * TaityokuRitu)) * 100 + 0.01) / 100
            End If
        ElseIf LintelStrengthFw = 14 Then
            If RekkaRanku = 1 Then
                RekkaSetugokDj = 1
            ElseIf RekkaRanku = 2 Then
                RekkaSetugokDj = 0.26
            ElseIf RekkaRanku = 3 Then
                RekkaSetugokDj = 0.21
            End If
        End If
Line20:
        ' This routing repeats the Kaidate, WWCount and JokaiChk conditions used for the message
        ' at the top. Change both together, or the message and the formula will disagree. Kaidate
        ' 0 and the single-count case with both checks ticked drop through to the 0.3 × Fw + 5
        ' formulas, which split by foundation class.
        If Kaidate = 0 Then
        ElseIf Kaidate = 1 Then
            ' Each path that used the Line18 table ends in Line25 or Line29. Each path that used
            ' the Line17 table ends in Line27 or in the formulas below. A Kaidate outside 0 to 2
            ' also reaches those formulas.
            If WWCount = 1 Then
                If JokaiChk1 = False OrElse JokaiChk2 = False Then GoTo Line25
            Else
                GoTo Line27
            End If
        ElseIf Kaidate = 2 Then
            If WWCount = 1 Then
                If JokaiChk1 = False OrElse JokaiChk2 = False Then GoTo Line25
            ElseIf WWCount = 2 Then
                ' For a WWCount of 2, either check cleared goes to Line29, and both ticked goes to
                ' Line27. The line after this one handles the both-ticked case.
                If JokaiChk1 = False OrElse JokaiChk2 = False Then GoTo Line29
                GoTo Line27
            Else
                GoTo Line27
            End If
        End If
        ' A TasetuTiku other than 1 or 2 sets neither T0 nor Kj. Only the cap below then runs on
        ' the previous RekkaSetugoTeigenKj.
        If TasetuTiku = 1 Then
            ' T0 is rounded to two decimals by adding 0.5 before Fix. Example Fw = 4: 1.2 + 5 =
            ' 6.2.
            RekkaHasiraSetugoT0 = Fix((0.3 * Val(LintelStrengthFw) + 5) * 100 + 0.5) / 100
            ' Kj here is truncated with Fix and has no nudge. A negative result truncates toward
            ' zero, so -0.345 becomes -0.34.
            If WKisoBunRui = 1 Then
                ' Example Ta = 5, Dj = 0.9, T0 = 6.2: 0.01 × (20.25 - 38.44) + 1 = 0.8181,
                ' truncated to 0.81.
                RekkaSetugoTeigenKj = Fix((0.01 * ((Val(WHasiraSetugoTa) * RekkaSetugokDj) ^ 2 - Val(RekkaHasiraSetugoT0) ^ 2) + 1) * 100) / 100
            ElseIf WKisoBunRui = 2 Then
                RekkaSetugoTeigenKj0 = Fix((0.01 * ((Val(WHasiraSetugoTa) * RekkaSetugokDj) ^ 2 - Val(RekkaHasiraSetugoT0) ^ 2) + 1) * 100) / 100
                ' Same example for the linear form: 0.07 × (4.5 - 9.3) + 1 = 0.664, giving 0.66.
                RekkaSetugoTeigenKj1 = Fix((0.07 * (Val(WHasiraSetugoTa) * RekkaSetugokDj - 1.5 * Val(RekkaHasiraSetugoT0)) + 1) * 100) / 100
                ' Class 2 is the mean of the class 1 and class 3 results, truncated again.
                ' Example: (0.81 + 0.66) / 2 = 0.735, giving 0.73.
                RekkaSetugoTeigenKj = Fix(((RekkaSetugoTeigenKj0 + RekkaSetugoTeigenKj1) * 100 / 2)) / 100
            ElseIf WKisoBunRui = 3 Then
                ' The class 2 branch uses the same expression for RekkaSetugoTeigenKj1, so change
                ' the two together.
                RekkaSetugoTeigenKj = Fix((0.07 * (Val(WHasiraSetugoTa) * RekkaSetugokDj - 1.5 * Val(RekkaHasiraSetugoT0)) + 1) * 100) / 100
            End If
        ElseIf TasetuTiku = 2 Then
            ' Snow depth lowers T0 by 14 × SekisetuHukasa / Fw, so Fw must be nonzero here.
            ' Example Fw = 4, depth 1: 6.2 - 3.5 = 2.7.
            RekkaHasiraSetugoT0 = Fix((0.3 * Val(LintelStrengthFw) + 5 - ((14 * SekisetuHukasa) / Val(LintelStrengthFw))) * 100 + 0.5) / 100
            ' Floored at 0 so a large snow depth cannot make T0 negative. In the linear form, a
            ' negative T0 would raise Kj.
            If Val(RekkaHasiraSetugoT0) < 0 Then RekkaHasiraSetugoT0 = 0
            If WKisoBunRui = 1 Then
                ' With T0 at 0 the square form is 0.01 × (Ta × Dj)² + 1, which is at least 1. The
                ' cap below therefore always yields 1.
                If RekkaHasiraSetugoT0 = 0 Then
                    ' With T0 at 0 this matches the general form, because the branch only drops
                    ' the zero term.
                    RekkaSetugoTeigenKj = Fix((0.01 * (Val(WHasiraSetugoTa) * RekkaSetugokDj) ^ 2 + 1) * 100) / 100
                Else
                    RekkaSetugoTeigenKj = Fix((0.01 * ((Val(WHasiraSetugoTa) * RekkaSetugokDj) ^ 2 - Val(RekkaHasiraSetugoT0) ^ 2) + 1) * 100) / 100
                End If
            ElseIf WKisoBunRui = 2 Then
                If RekkaHasiraSetugoT0 = 0 Then
                    RekkaSetugoTeigenKj0 = Fix((0.01 * (Val(WHasiraSetugoTa) * RekkaSetugokDj) ^ 2 + 1) * 100) / 100
                    ' With T0 at 0 the linear form is 0.07 × Ta × Dj + 1. It is at least 1, and so
                    ' is capped to 1, whenever Ta × Dj is not negative.
                    RekkaSetugoTeigenKj1 = Fix((0.07 * (Val(WHasiraSetugoTa) * RekkaSetugokDj) + 1) * 100) / 100
                Else
                    RekkaSetugoTeigenKj0 = Fix((0.01 * ((Val(WHasiraSetugoTa) * RekkaSetugokDj) ^ 2 - Val(RekkaHasiraSetugoT0) ^ 2) + 1) * 100) / 100
                    RekkaSetugoTeigenKj1 = Fix((0.07 * (Val(WHasiraSetugoTa) * RekkaSetugokDj - 1.5 * Val(RekkaHasiraSetugoT0)) + 1) * 100) / 100
                End If
                ' The average truncates again after the two parts have each been truncated. Both
                ' parts must be set before this line, and each branch above sets both.
                RekkaSetugoTeigenKj = Fix(((RekkaSetugoTeigenKj0 + RekkaSetugoTeigenKj1) * 100 / 2)) / 100
            ElseIf WKisoBunRui = 3 Then
                If RekkaHasiraSetugoT0 = 0 Then
                    ' This is the same reduced linear form as RekkaSetugoTeigenKj1 in class 2 with
                    ' T0 at 0.
                    RekkaSetugoTeigenKj = Fix((0.07 * (Val(WHasiraSetugoTa) * RekkaSetugokDj) + 1) * 100) / 100
                Else
                    RekkaSetugoTeigenKj = Fix((0.07 * (Val(WHasiraSetugoTa) * RekkaSetugokDj - 1.5 * Val(RekkaHasiraSetugoT0)) + 1) * 100) / 100
                End If
            End If
        End If
        ' Kj is a reduction factor and is never left above 1.
        If RekkaSetugoTeigenKj > 1 Then RekkaSetugoTeigenKj = 1
        ' Each block ends with Exit Sub. Without it, execution would run on into the next label
        ' and overwrite Kj.
        Exit Sub
' Reached when WWCount is 1 and either JokaiChk is False. T0 here is 0.35 × Fw + 4, and class 3
' uses the square form with 1.1 × T0 instead of the linear one. Example Fw = 4: 1.4 + 4 = 5.4.
Line25:
        ' In Line25 the classes differ only in the T0 multiplier: class 1 uses T0, class 3 uses
        ' 1.1 × T0, and class 2 averages the two results.
        If TasetuTiku = 1 Then
            RekkaHasiraSetugoT0 = Fix((0.35 * Val(LintelStrengthFw) + 4) * 100 + 0.5) / 100
            If WKisoBunRui = 1 Then
                RekkaSetugoTeigenKj = Fix((0.01 * ((Val(WHasiraSetugoTa) * RekkaSetugokDj) ^ 2 - Val(RekkaHasiraSetugoT0) ^ 2) + 1) * 100) / 100
            ElseIf WKisoBunRui = 2 Then
                RekkaSetugoTeigenKj0 = Fix((0.01 * ((Val(WHasiraSetugoTa) * RekkaSetugokDj) ^ 2 - Val(RekkaHasiraSetugoT0) ^ 2) + 1) * 100) / 100
                ' Example Ta = 5, Dj = 0.9, T0 = 5.4: 1.1 × 5.4 = 5.94. Then 0.01 × (20.25 -
                ' 35.28) + 1 = 0.8497, giving 0.84. Kj0 is 0.9109, giving 0.91. The mean (0.91 +
                ' 0.84) / 2 = 0.875 truncates to 0.87.
                RekkaSetugoTeigenKj1 = Fix((0.01 * ((Val(WHasiraSetugoTa) * RekkaSetugokDj) ^ 2 - (1.1 * Val(RekkaHasiraSetugoT0)) ^ 2) + 1) * 100) / 100
                RekkaSetugoTeigenKj = Fix(((RekkaSetugoTeigenKj0 + RekkaSetugoTeigenKj1) * 100 / 2)) / 100
            ElseIf WKisoBunRui = 3 Then
                RekkaSetugoTeigenKj = Fix((0.01 * ((Val(WHasiraSetugoTa) * RekkaSetugokDj) ^ 2 - (1.1 * Val(RekkaHasiraSetugoT0)) ^ 2) + 1) * 100) / 100
            End If
        ElseIf TasetuTiku = 2 Then
            ' Example Fw = 4, snow depth 1: 1.4 + 4 - 3.5 = 1.9. Fw must be nonzero here as well.
            RekkaHasiraSetugoT0 = Fix((0.35 * Val(LintelStrengthFw) + 4 - ((14 * SekisetuHukasa) / Val(LintelStrengthFw))) * 100 + 0.5) / 100
            If Val(RekkaHasiraSetugoT0) < 0 Then RekkaHasiraSetugoT0 = 0
            If WKisoBunRui = 1 Then
                If RekkaHasiraSetugoT0 = 0 Then
                    RekkaSetugoTeigenKj = Fix((0.01 * (Val(WHasiraSetugoTa) * RekkaSetugokDj) ^ 2 + 1) * 100) / 100
                Else
                    RekkaSetugoTeigenKj = Fix((0.01 * ((Val(WHasiraSetugoTa) * RekkaSetugokDj) ^ 2 - Val(RekkaHasiraSetugoT0) ^ 2) + 1) * 100) / 100
                End If
            ElseIf WKisoBunRui = 2 Then
                If RekkaHasiraSetugoT0 = 0 Then
                    RekkaSetugoTeigenKj0 = Fix((0.01 * (Val(WHasiraSetugoTa) * RekkaSetugokDj) ^ 2 + 1) * 100) / 100
                    ' With T0 at 0 the 1.1 factor has nothing to scale. Kj0 and Kj1 are then the
                    ' same expression, and the average equals either of them.
                    RekkaSetugoTeigenKj1 = Fix((0.01 * (Val(WHasiraSetugoTa) * RekkaSetugokDj) ^ 2 + 1) * 100) / 100
                Else
                    RekkaSetugoTeigenKj0 = Fix((0.01 * ((Val(WHasiraSetugoTa) * RekkaSetugokDj) ^ 2 - Val(RekkaHasiraSetugoT0) ^ 2) + 1) * 100) / 100
                    RekkaSetugoTeigenKj1 = Fix((0.01 * ((Val(WHasiraSetugoTa) * RekkaSetugokDj) ^ 2 - (1.1 * Val(RekkaHasiraSetugoT0)) ^ 2) + 1) * 100) / 100
                End If
                RekkaSetugoTeigenKj = Fix(((RekkaSetugoTeigenKj0 + RekkaSetugoTeigenKj1) * 100 / 2)) / 100
            ElseIf WKisoBunRui = 3 Then
                If RekkaHasiraSetugoT0 = 0 Then
                    RekkaSetugoTeigenKj = Fix((0.01 * (Val(WHasiraSetugoTa) * RekkaSetugokDj) ^ 2 + 1) * 100) / 100
                Else
                    RekkaSetugoTeigenKj = Fix((0.01 * ((Val(WHasiraSetugoTa) * RekkaSetugokDj) ^ 2 - (1.1 * Val(RekkaHasiraSetugoT0)) ^ 2) + 1) * 100) / 100
                End If
            End If
        End If
        ' The cap and Exit Sub are needed here for the same reason as in the earlier block.
        ' Without Exit Sub, execution would run on into Line27 and overwrite Kj.
        If RekkaSetugoTeigenKj > 1 Then RekkaSetugoTeigenKj = 1
        Exit Sub
' Used for the higher WWCount cases. There is no foundation class split here; only the class 1
' form applies.
Line27:
        ' WKisoBunRui is not read in Line27 or Line29. Every foundation class gets the square form
        ' with T0 unscaled.
        If TasetuTiku = 1 Then
            RekkaHasiraSetugoT0 = Fix((0.3 * Val(LintelStrengthFw) + 5) * 100 + 0.5) / 100
            RekkaSetugoTeigenKj = Fix((0.01 * ((Val(WHasiraSetugoTa) * RekkaSetugokDj) ^ 2 - Val(RekkaHasiraSetugoT0) ^ 2) + 1) * 100) / 100
        ElseIf TasetuTiku = 2 Then
            ' This uses the same snow-depth reduction and zero floor as the main block. Fw must be
            ' nonzero.
            RekkaHasiraSetugoT0 = Fix((0.3 * Val(LintelStrengthFw) + 5 - ((14 * SekisetuHukasa) / Val(LintelStrengthFw))) * 100 + 0.5) / 100
            If Val(RekkaHasiraSetugoT0) < 0 Then RekkaHasiraSetugoT0 = 0
            If RekkaHasiraSetugoT0 = 0 Then
                RekkaSetugoTeigenKj = Fix((0.01 * (Val(WHasiraSetugoTa) * RekkaSetugokDj) ^ 2 + 1) * 100) / 100
            Else
                RekkaSetugoTeigenKj = Fix((0.01 * ((Val(WHasiraSetugoTa) * RekkaSetugokDj) ^ 2 - Val(RekkaHasiraSetugoT0) ^ 2) + 1) * 100) / 100
            End If
        End If
        If RekkaSetugoTeigenKj > 1 Then RekkaSetugoTeigenKj = 1
        ' Without this Exit Sub, execution would run on into Line29 and overwrite both T0 and Kj.
        Exit Sub
' Reached for Kaidate 2, WWCount 2 with either JokaiChk False. Works like Line27, but with T0 =
' 0.35 × Fw + 4.
Line29:
        ' Line29 differs from Line27 only in T0 = 0.35 × Fw + 4. Example Fw = 4: T0 = 5.4 rather
        ' than 6.2, which gives a larger Kj for the same Ta and Dj.
        If TasetuTiku = 1 Then
            RekkaHasiraSetugoT0 = Fix((0.35 * Val(LintelStrengthFw) + 4) * 100 + 0.5) / 100
            RekkaSetugoTeigenKj = Fix((0.01 * ((Val(WHasiraSetugoTa) * RekkaSetugokDj) ^ 2 - Val(RekkaHasiraSetugoT0) ^ 2) + 1) * 100) / 100
        ElseIf TasetuTiku = 2 Then
            RekkaHasiraSetugoT0 = Fix((0.35 * Val(LintelStrengthFw) + 4 - ((14 * SekisetuHukasa) / Val(LintelStrengthFw))) * 100 + 0.5) / 100
            If Val(RekkaHasiraSetugoT0) < 0 Then RekkaHasiraSetugoT0 = 0
            If RekkaHasiraSetugoT0 = 0 Then
                RekkaSetugoTeigenKj = Fix((0.01 * (Val(WHasiraSetugoTa) * RekkaSetugokDj) ^ 2 + 1) * 100) / 100
            Else
                RekkaSetugoTeigenKj = Fix((0.01 * ((Val(WHasiraSetugoTa) * RekkaSetugokDj) ^ 2 - Val(RekkaHasiraSetugoT0) ^ 2) + 1) * 100) / 100
            End If
        End If
        ' Line29 is the last block, so End Sub follows the cap directly and no Exit Sub is needed.
        If RekkaSetugoTeigenKj > 1 Then RekkaSetugoTeigenKj = 1
    End Sub
End Module
End Namespace
