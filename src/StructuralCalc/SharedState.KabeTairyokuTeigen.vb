Namespace StructuralCalc
Partial Module SharedState
    ''' <summary>
    ''' Computes WKaikoTeigen, KaikoKijunTairyoku, WSetugoTeigen and WW部分階数検討 (through
    ''' KabeTairyokuTeigen2 when TasetuTiku is 2). It takes no arguments and returns nothing:
    ''' inputs and results are module-level fields, so the wall's fields must be loaded before the
    ''' call and the results read afterwards.
    ''' </summary>
    Public Sub KabeTairyokuTeigen()
        ' Only the foundation class 2 formulas use these, as the two halves of an average.
        Dim tairyoku1, tairyoku2 As Single
        ' This holds WHasiraSetugoTa capped at 5. It is assigned only in the formula branches for
        ' teigenKubun 0 and 1.
        Dim tigirikeisu As Single
        ' This selects the table or formula set, from 0 to 3. It stays 0 whenever no storey rule
        ' assigns it.
        Dim teigenKubun As Integer = 0
        ' Both fields are module-level and keep their values between calls. TaityokuRitu is
        ' assigned only by the interpolating branches, so the reset here leaves it at 0 after a
        ' branch that assigns a fixed value.
        KaikoKijunTairyoku = 0
        ' After any call, TaityokuRitu holds the step fraction from the last interpolating branch.
        ' It holds 0 when the key sat exactly on a breakpoint, fell below 1, or landed in a
        ' fixed-value band, and also after the formula path, because the formulas never assign it.
        TaityokuRitu = 0
        ''開口低減率
        If WKaikoHaba = 0 Then
            ' Only a width of exactly zero skips the reduction. Any nonzero width, however small,
            ' takes one of the length-based formulas below, and the width's size plays no part in
            ' them.
            WKaikoTeigen = 1
        ElseIf WKaikoBetu = 1 Then
            ' The result is truncated to whole percent. Example: WKabeNagasa 0.91 gives 40 / 0.91
            ' = 43.96, Fix gives 43, so the factor is 0.43. The other opening kind uses 20 instead
            ' of 40, so the same wall gives 0.21.
            WKaikoTeigen = Fix(40 / WKabeNagasa) / 100
        Else
            ' Example: WKabeNagasa 1.82 gives 20 / 1.82 = 10.99, which Fix turns into 10, so the
            ' factor is 0.10. The same wall with the other opening kind gives 40 / 1.82 = 21.98,
            ' so 0.21. A shorter wall gives a larger factor, and at a length of 0.2 this line
            ' reaches 1.00.
            WKaikoTeigen = Fix(20 / WKabeNagasa) / 100
        End If
        ' The opening factor scales the table key only when KaikoKijunTairyokuChk is 1. Example:
        ' 3.5 * 0.43 = 1.505 becomes the key. Any other value keys the tables on WKabeTiryoku
        ' unchanged.
        If KaikoKijunTairyokuChk = 1 Then
            ' Scaling moves the key along the table, so an opening can carry a wall into a lower
            ' band. Example: WKabeTiryoku 2.5 with a factor of 0.43 gives 1.075, which is read
            ' from the 1 to 2 band and not the 2 to 3 band.
            KaikoKijunTairyoku = WKaikoTeigen * WKabeTiryoku
        Else
            ' Unscaled, the key equals the stored strength, so a strength of exactly 2, 3, 5, 7 or
            ' 10 reaches the matching exact-point branch. WKaikoTeigen is still computed above and
            ' left in its field for callers.
            KaikoKijunTairyoku = WKabeTiryoku
        End If
        ' This check must stay after the two steps above. The TasetuTiku 2 path skips everything
        ' below, so WKaikoTeigen and KaikoKijunTairyoku have to be set before KabeTairyokuTeigen2
        ' runs: it keys its tables on KaikoKijunTairyoku as Fw, and its Kj is the joint factor.
        ' Its ranks are the WSetugoNo columns below at foundation class 1: 1 and 21, then 2, then
        ' 3, 4 and any other.
        If TasetuTiku = 2 Then
            ' The key value is handed over through a module field, because KabeTairyokuTeigen2
            ' takes no arguments.
            LintelStrengthFw = KaikoKijunTairyoku
            ' Rank 3 is the default for WSetugoNo 3, 4 and any other value. The two Ifs that
            ' follow test disjoint values, so their order between themselves does not matter, but
            ' both must come after this default.
            RekkaRanku = 3
            If WSetugoNo = 2 Then RekkaRanku = 2
            If WSetugoNo = 1 Or WSetugoNo = 21 Then RekkaRanku = 1
            ' This call must come after LintelStrengthFw and RekkaRanku are set, because it reads
            ' them from module fields.
            KabeTairyokuTeigen2()
            ' WW部分階数検討 is not assigned on this path, so it keeps whatever an earlier call left in
            ' it.
            WSetugoTeigen = RekkaSetugoTeigenKj
            ' Leaving here skips both 耐力低減計算 branches, so that switch is never read when
            ' TasetuTiku is 2.
            Exit Sub
        End If
        ' 耐力低減計算 1 selects the stepped tables that follow. Any other value goes to the formula
        ' path after the Else.
        If 耐力低減計算 = 1 Then
            ' The storey rules decide teigenKubun as follows. Kaidate 0 gives 0. For Kaidate 1,
            ' WWCount 1 gives 0 only when JokaiChk1 and JokaiChk2 are both True, and 1 otherwise;
            ' any other WWCount gives 2. For Kaidate 2, WWCount 1 follows the same pattern as
            ' Kaidate 1. WWCount 2 gives 2 when both checks are True, and 3 otherwise; any other
            ' WWCount gives 2. A Kaidate outside 0 to 2 leaves teigenKubun at 0 and leaves
            ' WW部分階数検討 unchanged.
            If Kaidate = 0 Then
                ' Kaidate 0 keeps teigenKubun at 0 whatever the values of WWCount and the two
                ' checks.
                WW部分階数検討 = Messages.SHZS()
            ElseIf Kaidate = 1 Then
                If WWCount = 1 Then
                    If JokaiChk1 = True Then
                        If JokaiChk2 = True Then
                            ' Only when both checks are True does Kaidate 1 keep teigenKubun 0,
                            ' the same table that Kaidate 0 uses.
                            WW部分階数検討 = Messages.SHZS()
                        Else
                            WW部分階数検討 = Messages.WJCP1()
                            ' In this table path teigenKubun 1 has no branch of its own. It falls
                            ' through to the final Else table together with teigenKubun 3.
                            teigenKubun = 1
                        End If
                    Else
                        WW部分階数検討 = Messages.WJCP1()
                        ' A False JokaiChk1 gives teigenKubun 1 without JokaiChk2 being read.
                        teigenKubun = 1
                    End If
                Else
                    ' Every WWCount other than 1 lands here, including 0.
                    WW部分階数検討 = Messages.WJCP3()
                    ' teigenKubun 2 selects the table below that does not split by foundation
                    ' class.
                    teigenKubun = 2
                End If
            ElseIf Kaidate = 2 Then
                If WWCount = 1 Then
                    If JokaiChk1 = True Then
                        If JokaiChk2 = True Then
                            ' With WWCount 1, Kaidate 2 shows a different message from Kaidate 1,
                            ' but the teigenKubun it chooses follows the same pattern.
                            WW部分階数検討 = Messages.SHZS()
                        Else
                            WW部分階数検討 = Messages.WJCP7()
                            teigenKubun = 1
                        End If
                    Else
                        WW部分階数検討 = Messages.WJCP7()
                        teigenKubun = 1
                    End If
                ElseIf WWCount = 2 Then
                    If JokaiChk1 = True Then
                        If JokaiChk2 = True Then
                            ' For Kaidate 2, two counted items with both checks True lead to
                            ' teigenKubun 2, where the same checks with WWCount 1 would lead to 0.
                            WW部分階数検討 = Messages.WJCP3()
                            teigenKubun = 2
                        Else
                            WW部分階数検討 = Messages.WJCP8()
                            ' teigenKubun 3, like 1, reaches the final Else table, because only 0
                            ' and 2 are tested by name.
                            teigenKubun = 3
                        End If
                    Else
                        WW部分階数検討 = Messages.WJCP8()
                        teigenKubun = 3
                    End If
                Else
                    ' This covers every WWCount other than 1 and 2 for Kaidate 2.
                    WW部分階数検討 = Messages.WJCP9()
                    ' Kaidate 2 shows WJCP9 here, not WJCP3, yet it selects the same teigenKubun 2
                    ' table.
                    teigenKubun = 2
                End If
            End If
            ' This is the teigenKubun 0 table. It is keyed by KaikoKijunTairyoku with breakpoints
            ' 1, 2, 3, 5, 7 and 10, then by WKisoBunRui (1, 2, or any other value as the third
            ' column), then by WSetugoNo. Between breakpoints the factor is linear. TaityokuRitu
            ' is the fraction of the step covered, and each formula starts at the value tabulated
            ' for the lower breakpoint and reaches the upper one at fraction 1. To change a
            ' tabulated figure, change the exact-point branch and both neighbouring interpolation
            ' lines together.
            If teigenKubun = 0 Then
                ' Keys below 1, including zero and negative keys, give no reduction in any column.
                If KaikoKijunTairyoku < 1 Then
                    ' Every foundation class and every WSetugoNo gets 1 here, and TaityokuRitu
                    ' stays at its reset value of 0.
                    WSetugoTeigen = 1
                ElseIf KaikoKijunTairyoku < 2 Then
                    If WKisoBunRui = 1 Then
                        ' WSetugoNo 1 and 21 share the same figures throughout this table.
                        If WSetugoNo = 1 Then
                            ' In foundation class 1 this table never reduces WSetugoNo 1 or 21 at
                            ' any key.
                            WSetugoTeigen = 1
                        ElseIf WSetugoNo = 21 Then
                            WSetugoTeigen = 1
                        ElseIf WSetugoNo = 2 Then
                            ' For a one-unit step the fraction is the key minus the lower
                            ' breakpoint. Example: key 1.25 gives 0.25.
                            TaityokuRitu = KaikoKijunTairyoku - 1
                            ' Fix(v * 100 + 0.01) / 100 truncates to two decimals. The 0.01 lifts
                            ' a product such as 93.99999, which should be 94, before Fix drops the
                            ' fraction. Example: key 1.5 gives 1 - 0.06 * 0.5 = 0.97.
                            WSetugoTeigen = Fix((1 - (1 - 0.94) * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 3 Then
                            TaityokuRitu = KaikoKijunTairyoku - 1
                            ' This truncates rather than rounds. Key 1.3 gives 1 - 0.31 * 0.3 =
                            ' 0.907; with the nudge that is 90.71, so the factor is 0.90, not
                            ' 0.91.
                            WSetugoTeigen = Fix((1 - (1 - 0.69) * TaityokuRitu) * 100 + 0.01) / 100
                        Else
                            TaityokuRitu = KaikoKijunTairyoku - 1
                            ' This Else takes WSetugoNo 4, 0 and every other value not named
                            ' above. In this table they share the WSetugoNo 3 figures.
                            WSetugoTeigen = Fix((1 - (1 - 0.69) * TaityokuRitu) * 100 + 0.01) / 100
                        End If
                    ElseIf WKisoBunRui = 2 Then
                        If WSetugoNo = 1 Then
                            TaityokuRitu = KaikoKijunTairyoku - 1
                            ' This line takes the factor from 1 at key 1 down to 0.88 at key 2,
                            ' matching the exact-point figure. Example: key 1.5 gives 1 - 0.06 =
                            ' 0.94, which the nudge keeps at 0.94.
                            WSetugoTeigen = Fix((1 - 0.12 * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 21 Then
                            TaityokuRitu = KaikoKijunTairyoku - 1
                            WSetugoTeigen = Fix((1 - 0.12 * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 2 Then
                            TaityokuRitu = KaikoKijunTairyoku - 1
                            ' The end point is 0.85 at key 2. Example: key 1.2 gives 1 - 0.15 *
                            ' 0.2 = 0.97.
                            WSetugoTeigen = Fix((1 - (1 - 0.85) * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 3 Then
                            TaityokuRitu = KaikoKijunTairyoku - 1
                            ' The end point is 0.55 at key 2. Example: key 1.8 gives 1 - 0.45 *
                            ' 0.8 = 0.64.
                            WSetugoTeigen = Fix((1 - (1 - 0.55) * TaityokuRitu) * 100 + 0.01) / 100
                        Else
                            TaityokuRitu = KaikoKijunTairyoku - 1
                            WSetugoTeigen = Fix((1 - (1 - 0.55) * TaityokuRitu) * 100 + 0.01) / 100
                        End If
                    Else
                        If WSetugoNo = 1 Then
                            TaityokuRitu = KaikoKijunTairyoku - 1
                            ' Here 0.24 is the drop from 1 to 0.76, the exact-point figure for
                            ' foundation class 3 at key 2. Example: key 1.5 gives 0.88.
                            WSetugoTeigen = Fix((1 - 0.24 * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 21 Then
                            TaityokuRitu = KaikoKijunTairyoku - 1
                            WSetugoTeigen = Fix((1 - 0.24 * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 2 Then
                            TaityokuRitu = KaikoKijunTairyoku - 1
                            WSetugoTeigen = Fix((1 - 0.24 * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 3 Then
                            TaityokuRitu = KaikoKijunTairyoku - 1
                            ' Example: key 1.5 gives 1 - 0.59 * 0.5 = 0.705. With the nudge that
                            ' is 70.51, which truncates to 0.70.
                            WSetugoTeigen = Fix((1 - (1 - 0.41) * TaityokuRitu) * 100 + 0.01) / 100
                        Else
                            TaityokuRitu = KaikoKijunTairyoku - 1
                            WSetugoTeigen = Fix((1 - (1 - 0.41) * TaityokuRitu) * 100 + 0.01) / 100
                        End If
                    End If
                ElseIf KaikoKijunTairyoku = 2 Then
                    ' This branch is reached only when the key equals 2 exactly. A key just below
                    ' it, such as 1.99, uses the interpolation and lands on the same figure:
                    ' WSetugoNo 2 gives 1 - 0.06 * 0.99 = 0.9406, so 0.94.
                    If WKisoBunRui = 1 Then
                        If WSetugoNo = 1 Then
                            WSetugoTeigen = 1
                        ElseIf WSetugoNo = 21 Then
                            WSetugoTeigen = 1
                        ElseIf WSetugoNo = 2 Then
                            ' 0.94 is the end point of the 1 to 2 interpolation and the start
                            ' point of the 2 to 3 one, so the factor has no jump at key 2.
                            WSetugoTeigen = 0.94
                        ElseIf WSetugoNo = 3 Then
                            WSetugoTeigen = 0.69
                        Else
                            WSetugoTeigen = 0.69
                        End If
                    ElseIf WKisoBunRui = 2 Then
                        If WSetugoNo = 1 Then
                            ' The same 0.88 ends the foundation class 2 line that runs from key 1.
                            WSetugoTeigen = 0.88
                        ElseIf WSetugoNo = 21 Then
                            WSetugoTeigen = 0.88
                        ElseIf WSetugoNo = 2 Then
                            WSetugoTeigen = 0.85
                        ElseIf WSetugoNo = 3 Then
                            WSetugoTeigen = 0.55
                        Else
                            WSetugoTeigen = 0.55
                        End If
                    Else
                        ' In the third foundation column, WSetugoNo 2 takes the same figures as 1
                        ' and 21.
                        If WSetugoNo = 1 Then
                            ' 0.76 ends the 0.24 drop used in foundation class 3 for WSetugoNo 1,
                            ' 21 and 2.
                            WSetugoTeigen = 0.76
                        ElseIf WSetugoNo = 21 Then
                            WSetugoTeigen = 0.76
                        ElseIf WSetugoNo = 2 Then
                            WSetugoTeigen = 0.76
                        ElseIf WSetugoNo = 3 Then
                            WSetugoTeigen = 0.41
                        Else
                            WSetugoTeigen = 0.41
                        End If
                    End If
                ElseIf KaikoKijunTairyoku < 3 Then
                    ' Both key-independent values (1 for WSetugoNo 1 and 21) and interpolated
                    ' values sit in this band, so TaityokuRitu is assigned only on the
                    ' interpolating lines.
                    If WKisoBunRui = 1 Then
                        If WSetugoNo = 1 Then
                            WSetugoTeigen = 1
                        ElseIf WSetugoNo = 21 Then
                            WSetugoTeigen = 1
                        ElseIf WSetugoNo = 2 Then
                            TaityokuRitu = KaikoKijunTairyoku - 2
                            ' Example: key 2.5 gives 0.94 - 0.04 * 0.5 = 0.92.
                            WSetugoTeigen = Fix((0.94 - (0.94 - 0.9) * TaityokuRitu) * 100 + 0.01) / 100
                        Else
                            ' WSetugoNo 3 and every other value share this line. The constant 0.94
                            ' - 0.9 is a step of 0.04, taking the factor from 0.69 at key 2 to
                            ' 0.65 at key 3.
                            TaityokuRitu = KaikoKijunTairyoku - 2
                            WSetugoTeigen = Fix((0.69 - (0.94 - 0.9) * TaityokuRitu) * 100 + 0.01) / 100
                        End If
                    ElseIf WKisoBunRui = 2 Then
                        If WSetugoNo = 1 Then
                            TaityokuRitu = KaikoKijunTairyoku - 2
                            ' This column drops only 0.01 across the whole band. Example: key 2.5
                            ' gives 0.875, which truncates to 0.87.
                            WSetugoTeigen = Fix((0.88 - (0.88 - 0.87) * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 21 Then
                            TaityokuRitu = KaikoKijunTairyoku - 2
                            WSetugoTeigen = Fix((0.88 - (0.88 - 0.87) * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 2 Then
                            TaityokuRitu = KaikoKijunTairyoku - 2
                            ' Example: key 2.5 gives 0.85 - 0.03 * 0.5 = 0.835, which truncates to
                            ' 0.83.
                            WSetugoTeigen = Fix((0.85 - (0.85 - 0.82) * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 3 Then
                            TaityokuRitu = KaikoKijunTairyoku - 2
                            WSetugoTeigen = Fix((0.55 - (0.55 - 0.52) * TaityokuRitu) * 100 + 0.01) / 100
                        Else
                            TaityokuRitu = KaikoKijunTairyoku - 2
                            WSetugoTeigen = Fix((0.55 - (0.55 - 0.52) * TaityokuRitu) * 100 + 0.01) / 100
                        End If
                    Else
                        If WSetugoNo = 1 Then
                            TaityokuRitu = KaikoKijunTairyoku - 2
                            ' WSetugoNo 1, 21 and 2 share this line in foundation class 3.
                            ' Example: key 2.5 gives 0.745, which truncates to 0.74.
                            WSetugoTeigen = Fix((0.76 - (0.76 - 0.73) * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 21 Then
                            TaityokuRitu = KaikoKijunTairyoku - 2
                            WSetugoTeigen = Fix((0.76 - (0.76 - 0.73) * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 2 Then
                            TaityokuRitu = KaikoKijunTairyoku - 2
                            WSetugoTeigen = Fix((0.76 - (0.76 - 0.73) * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 3 Then
                            TaityokuRitu = KaikoKijunTairyoku - 2
                            ' Example: key 2.5 gives 0.41 - 0.015 = 0.395, which truncates to
                            ' 0.39.
                            WSetugoTeigen = Fix((0.41 - (0.41 - 0.38) * TaityokuRitu) * 100 + 0.01) / 100
                        Else
                            TaityokuRitu = KaikoKijunTairyoku - 2
                            WSetugoTeigen = Fix((0.41 - (0.41 - 0.38) * TaityokuRitu) * 100 + 0.01) / 100
                        End If
                    End If
                ElseIf KaikoKijunTairyoku = 3 Then
                    ' As at key 2, only an exact 3 lands here. Each figure matches the end of the
                    ' 2 to 3 line and the start of the 3 to 5 line.
                    If WKisoBunRui = 1 Then
                        If WSetugoNo = 1 Then
                            WSetugoTeigen = 1
                        ElseIf WSetugoNo = 21 Then
                            WSetugoTeigen = 1
                        ElseIf WSetugoNo = 2 Then
                            ' 0.9 ends the 0.94 to 0.9 line and begins the 0.9 to 0.83 line.
                            WSetugoTeigen = 0.9
                        ElseIf WSetugoNo = 3 Then
                            WSetugoTeigen = 0.65
                        Else
                            WSetugoTeigen = 0.65
                        End If
                    ElseIf WKisoBunRui = 2 Then
                        If WSetugoNo = 1 Then
                            WSetugoTeigen = 0.87
                        ElseIf WSetugoNo = 21 Then
                            WSetugoTeigen = 0.87
                        ElseIf WSetugoNo = 2 Then
                            WSetugoTeigen = 0.82
                        ElseIf WSetugoNo = 3 Then
                            WSetugoTeigen = 0.52
                        Else
                            WSetugoTeigen = 0.52
                        End If
                    Else
                        If WSetugoNo = 1 Then
                            WSetugoTeigen = 0.73
                        ElseIf WSetugoNo = 21 Then
                            WSetugoTeigen = 0.73
                        ElseIf WSetugoNo = 2 Then
                            WSetugoTeigen = 0.73
                        ElseIf WSetugoNo = 3 Then
                            WSetugoTeigen = 0.38
                        Else
                            WSetugoTeigen = 0.38
                        End If
                    End If
                ElseIf KaikoKijunTairyoku < 5 Then
                    ' The step from 3 to 5 is two units wide, so every line in this band divides
                    ' the distance from 3 by 2.
                    If WKisoBunRui = 1 Then
                        If WSetugoNo = 1 Then
                            WSetugoTeigen = 1
                        ElseIf WSetugoNo = 21 Then
                            WSetugoTeigen = 1
                        ElseIf WSetugoNo = 2 Then
                            ' This is a two-unit step, so the fraction is halved. Key 4 gives
                            ' TaityokuRitu 0.5, and WSetugoNo 2 gets 0.9 - 0.07 * 0.5 = 0.865,
                            ' which truncates to 0.86.
                            TaityokuRitu = (KaikoKijunTairyoku - 3) / 2
                            WSetugoTeigen = Fix((0.9 - (0.9 - 0.83) * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 3 Then
                            TaityokuRitu = (KaikoKijunTairyoku - 3) / 2
                            ' Example: key 4 gives 0.65 - 0.07 * 0.5 = 0.615, which truncates to
                            ' 0.61.
                            WSetugoTeigen = Fix((0.65 - (0.65 - 0.58) * TaityokuRitu) * 100 + 0.01) / 100
                        Else
                            TaityokuRitu = (KaikoKijunTairyoku - 3) / 2
                            WSetugoTeigen = Fix((0.65 - (0.65 - 0.58) * TaityokuRitu) * 100 + 0.01) / 100
                        End If
                    ElseIf WKisoBunRui = 2 Then
                        If WSetugoNo = 1 Then
                            TaityokuRitu = (KaikoKijunTairyoku - 3) / 2
                            ' Example: key 4 gives 0.87 - 0.04 * 0.5 = 0.85.
                            WSetugoTeigen = Fix((0.87 - (0.87 - 0.83) * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 21 Then
                            TaityokuRitu = (KaikoKijunTairyoku - 3) / 2
                            WSetugoTeigen = Fix((0.87 - (0.87 - 0.83) * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 2 Then
                            TaityokuRitu = (KaikoKijunTairyoku - 3) / 2
                            ' Example: key 4 gives 0.82 - 0.035 = 0.785, which truncates to 0.78.
                            WSetugoTeigen = Fix((0.82 - (0.82 - 0.75) * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 3 Then
                            TaityokuRitu = (KaikoKijunTairyoku - 3) / 2
                            ' Here 0.07 is the drop from 0.52 at key 3 to 0.45 at key 5. Some
                            ' lines write the drop as a plain number rather than as a difference
                            ' of the two figures.
                            WSetugoTeigen = Fix((0.52 - 0.07 * TaityokuRitu) * 100 + 0.01) / 100
                        Else
                            TaityokuRitu = (KaikoKijunTairyoku - 3) / 2
                            WSetugoTeigen = Fix((0.52 - 0.07 * TaityokuRitu) * 100 + 0.01) / 100
                        End If
                    Else
                        If WSetugoNo = 1 Then
                            TaityokuRitu = (KaikoKijunTairyoku - 3) / 2
                            ' Example: key 3.5 gives TaityokuRitu 0.25 and 0.73 - 0.06 * 0.25 =
                            ' 0.715, which truncates to 0.71.
                            WSetugoTeigen = Fix((0.73 - (0.73 - 0.67) * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 21 Then
                            TaityokuRitu = (KaikoKijunTairyoku - 3) / 2
                            WSetugoTeigen = Fix((0.73 - (0.73 - 0.67) * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 2 Then
                            TaityokuRitu = (KaikoKijunTairyoku - 3) / 2
                            WSetugoTeigen = Fix((0.73 - (0.73 - 0.67) * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 3 Then
                            TaityokuRitu = (KaikoKijunTairyoku - 3) / 2
                            ' Here 0.06 is the drop from 0.38 at key 3 to 0.32 at key 5. Example:
                            ' key 4 gives 0.35.
                            WSetugoTeigen = Fix((0.38 - 0.06 * TaityokuRitu) * 100 + 0.01) / 100
                        Else
                            TaityokuRitu = (KaikoKijunTairyoku - 3) / 2
                            WSetugoTeigen = Fix((0.38 - 0.06 * TaityokuRitu) * 100 + 0.01) / 100
                        End If
                    End If
                ElseIf KaikoKijunTairyoku = 5 Then
                    ' Each figure here closes the 3 to 5 line and opens the 5 to 7 line for the
                    ' same column and WSetugoNo.
                    If WKisoBunRui = 1 Then
                        If WSetugoNo = 1 Then
                            WSetugoTeigen = 1
                        ElseIf WSetugoNo = 21 Then
                            WSetugoTeigen = 1
                        ElseIf WSetugoNo = 2 Then
                            WSetugoTeigen = 0.83
                        ElseIf WSetugoNo = 3 Then
                            WSetugoTeigen = 0.58
                        Else
                            WSetugoTeigen = 0.58
                        End If
                    ElseIf WKisoBunRui = 2 Then
                        If WSetugoNo = 1 Then
                            WSetugoTeigen = 0.83
                        ElseIf WSetugoNo = 21 Then
                            WSetugoTeigen = 0.83
                        ElseIf WSetugoNo = 2 Then
                            WSetugoTeigen = 0.75
                        ElseIf WSetugoNo = 3 Then
                            WSetugoTeigen = 0.45
                        Else
                            WSetugoTeigen = 0.45
                        End If
                    Else
                        If WSetugoNo = 1 Then
                            WSetugoTeigen = 0.67
                        ElseIf WSetugoNo = 21 Then
                            WSetugoTeigen = 0.67
                        ElseIf WSetugoNo = 2 Then
                            WSetugoTeigen = 0.67
                        ElseIf WSetugoNo = 3 Then
                            WSetugoTeigen = 0.32
                        Else
                            WSetugoTeigen = 0.32
                        End If
                    End If
                ElseIf KaikoKijunTairyoku < 7 Then
                    If WKisoBunRui = 1 Then
                        If WSetugoNo = 1 Then
                            WSetugoTeigen = 1
                        ElseIf WSetugoNo = 21 Then
                            WSetugoTeigen = 1
                        ElseIf WSetugoNo = 2 Then
                            TaityokuRitu = (KaikoKijunTairyoku - 5) / 2
                            ' The step from 5 to 7 is two units wide. Example: key 6 gives
                            ' TaityokuRitu 0.5 and 0.83 - 0.08 * 0.5 = 0.79.
                            WSetugoTeigen = Fix((0.83 - (0.83 - 0.75) * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 3 Then
                            TaityokuRitu = (KaikoKijunTairyoku - 5) / 2
                            ' Example: key 6 gives 0.58 - 0.04 = 0.54.
                            WSetugoTeigen = Fix((0.58 - (0.58 - 0.5) * TaityokuRitu) * 100 + 0.01) / 100
                        Else
                            TaityokuRitu = (KaikoKijunTairyoku - 5) / 2
                            WSetugoTeigen = Fix((0.58 - (0.58 - 0.5) * TaityokuRitu) * 100 + 0.01) / 100
                        End If
                    ElseIf WKisoBunRui = 2 Then
                        If WSetugoNo = 1 Then
                            TaityokuRitu = (KaikoKijunTairyoku - 5) / 2
                            ' Example: key 6 gives 0.83 - 0.015 = 0.815, which truncates to 0.81.
                            WSetugoTeigen = Fix((0.83 - (0.83 - 0.8) * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 21 Then
                            TaityokuRitu = (KaikoKijunTairyoku - 5) / 2
                            WSetugoTeigen = Fix((0.83 - (0.83 - 0.8) * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 2 Then
                            TaityokuRitu = (KaikoKijunTairyoku - 5) / 2
                            ' Example: key 6 gives 0.75 - 0.035 = 0.715, which truncates to 0.71.
                            WSetugoTeigen = Fix((0.75 - (0.75 - 0.68) * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 3 Then
                            TaityokuRitu = (KaikoKijunTairyoku - 5) / 2
                            ' Here 0.07 is the drop from 0.45 at key 5 to 0.38 at key 7. Example:
                            ' key 6 gives 0.415, which truncates to 0.41.
                            WSetugoTeigen = Fix((0.45 - 0.07 * TaityokuRitu) * 100 + 0.01) / 100
                        Else
                            TaityokuRitu = (KaikoKijunTairyoku - 5) / 2
                            WSetugoTeigen = Fix((0.45 - 0.07 * TaityokuRitu) * 100 + 0.01) / 100
                        End If
                    Else
                        If WSetugoNo = 1 Then
                            TaityokuRitu = (KaikoKijunTairyoku - 5) / 2
                            ' Example: key 6 gives 0.67 - 0.035 = 0.635, which truncates to 0.63.
                            WSetugoTeigen = Fix((0.67 - (0.67 - 0.6) * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 21 Then
                            TaityokuRitu = (KaikoKijunTairyoku - 5) / 2
                            WSetugoTeigen = Fix((0.67 - (0.67 - 0.6) * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 2 Then
                            TaityokuRitu = (KaikoKijunTairyoku - 5) / 2
                            WSetugoTeigen = Fix((0.67 - (0.67 - 0.6) * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 3 Then
                            TaityokuRitu = (KaikoKijunTairyoku - 5) / 2
                            ' Here 0.07 is the drop from 0.32 to 0.25. Example: key 6 gives 0.285,
                            ' which truncates to 0.28.
                            WSetugoTeigen = Fix((0.32 - 0.07 * TaityokuRitu) * 100 + 0.01) / 100
                        Else
                            TaityokuRitu = (KaikoKijunTairyoku - 5) / 2
                            WSetugoTeigen = Fix((0.32 - 0.07 * TaityokuRitu) * 100 + 0.01) / 100
                        End If
                    End If
                ElseIf KaikoKijunTairyoku = 7 Then
                    ' The figures at key 7 begin the three-unit band that ends at 10.
                    If WKisoBunRui = 1 Then
                        If WSetugoNo = 1 Then
                            WSetugoTeigen = 1
                        ElseIf WSetugoNo = 21 Then
                            WSetugoTeigen = 1
                        ElseIf WSetugoNo = 2 Then
                            WSetugoTeigen = 0.75
                        ElseIf WSetugoNo = 3 Then
                            WSetugoTeigen = 0.5
                        Else
                            WSetugoTeigen = 0.5
                        End If
                    ElseIf WKisoBunRui = 2 Then
                        If WSetugoNo = 1 Then
                            WSetugoTeigen = 0.8
                        ElseIf WSetugoNo = 21 Then
                            WSetugoTeigen = 0.8
                        ElseIf WSetugoNo = 2 Then
                            WSetugoTeigen = 0.68
                        ElseIf WSetugoNo = 3 Then
                            WSetugoTeigen = 0.38
                        Else
                            WSetugoTeigen = 0.38
                        End If
                    Else
                        If WSetugoNo = 1 Then
                            WSetugoTeigen = 0.6
                        ElseIf WSetugoNo = 21 Then
                            WSetugoTeigen = 0.6
                        ElseIf WSetugoNo = 2 Then
                            WSetugoTeigen = 0.6
                        ElseIf WSetugoNo = 3 Then
                            WSetugoTeigen = 0.25
                        Else
                            WSetugoTeigen = 0.25
                        End If
                    End If
                ElseIf KaikoKijunTairyoku < 10 Then
                    If WKisoBunRui = 1 Then
                        If WSetugoNo = 1 Then
                            WSetugoTeigen = 1
                        ElseIf WSetugoNo = 21 Then
                            WSetugoTeigen = 1
                        ElseIf WSetugoNo = 2 Then
                            ' This is a three-unit step from 7 to 10. Key 8.5 gives TaityokuRitu
                            ' 0.5, and WSetugoNo 2 gets 0.75 - 0.14 * 0.5 = 0.68, which the 0.01
                            ' nudge keeps at 0.68.
                            TaityokuRitu = (KaikoKijunTairyoku - 7) / 3
                            WSetugoTeigen = Fix((0.75 - 0.14 * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 3 Then
                            TaityokuRitu = (KaikoKijunTairyoku - 7) / 3
                            ' Here 0.14 is the drop from 0.5 at key 7 to 0.36 at key 10. Example:
                            ' key 8.5 gives 0.43.
                            WSetugoTeigen = Fix((0.5 - 0.14 * TaityokuRitu) * 100 + 0.01) / 100
                        Else
                            TaityokuRitu = (KaikoKijunTairyoku - 7) / 3
                            WSetugoTeigen = Fix((0.5 - 0.14 * TaityokuRitu) * 100 + 0.01) / 100
                        End If
                    ElseIf WKisoBunRui = 2 Then
                        If WSetugoNo = 1 Then
                            TaityokuRitu = (KaikoKijunTairyoku - 7) / 3
                            ' Example: key 8.5 gives 0.8 - 0.04 * 0.5 = 0.78.
                            WSetugoTeigen = Fix((0.8 - (0.8 - 0.76) * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 21 Then
                            TaityokuRitu = (KaikoKijunTairyoku - 7) / 3
                            WSetugoTeigen = Fix((0.8 - (0.8 - 0.76) * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 2 Then
                            TaityokuRitu = (KaikoKijunTairyoku - 7) / 3
                            ' Here 0.12 is the drop from 0.68 at key 7 to 0.56 at key 10.
                            WSetugoTeigen = Fix((0.68 - 0.12 * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 3 Then
                            TaityokuRitu = (KaikoKijunTairyoku - 7) / 3
                            ' Here 0.12 is the drop from 0.38 to 0.26 at key 10.
                            WSetugoTeigen = Fix((0.38 - 0.12 * TaityokuRitu) * 100 + 0.01) / 100
                        Else
                            TaityokuRitu = (KaikoKijunTairyoku - 7) / 3
                            WSetugoTeigen = Fix((0.38 - 0.12 * TaityokuRitu) * 100 + 0.01) / 100
                        End If
                    Else
                        If WSetugoNo = 1 Then
                            TaityokuRitu = (KaikoKijunTairyoku - 7) / 3
                            ' Example: key 8.5 gives 0.6 - 0.045 = 0.555, which truncates to 0.55.
                            WSetugoTeigen = Fix((0.6 - (0.6 - 0.51) * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 21 Then
                            TaityokuRitu = (KaikoKijunTairyoku - 7) / 3
                            WSetugoTeigen = Fix((0.6 - (0.6 - 0.51) * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 2 Then
                            TaityokuRitu = (KaikoKijunTairyoku - 7) / 3
                            WSetugoTeigen = Fix((0.6 - (0.6 - 0.51) * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 3 Then
                            TaityokuRitu = (KaikoKijunTairyoku - 7) / 3
                            ' Here 0.09 is the drop from 0.25 to 0.16 at key 10.
                            WSetugoTeigen = Fix((0.25 - 0.09 * TaityokuRitu) * 100 + 0.01) / 100
                        Else
                            TaityokuRitu = (KaikoKijunTairyoku - 7) / 3
                            WSetugoTeigen = Fix((0.25 - 0.09 * TaityokuRitu) * 100 + 0.01) / 100
                        End If
                    End If
                Else
                    ' Key 10 and every larger key take these fixed figures, so the factor stops
                    ' falling at 10 however large the key grows.
                    If WKisoBunRui = 1 Then
                        If WSetugoNo = 1 Then
                            WSetugoTeigen = 1
                        ElseIf WSetugoNo = 21 Then
                            WSetugoTeigen = 1
                        ElseIf WSetugoNo = 2 Then
                            ' 0.61 is where the 0.75 - 0.14 line ends at key 10.
                            WSetugoTeigen = 0.61
                        ElseIf WSetugoNo = 3 Then
                            WSetugoTeigen = 0.36
                        Else
                            WSetugoTeigen = 0.36
                        End If
                    ElseIf WKisoBunRui = 2 Then
                        If WSetugoNo = 1 Then
                            WSetugoTeigen = 0.76
                        ElseIf WSetugoNo = 21 Then
                            WSetugoTeigen = 0.76
                        ElseIf WSetugoNo = 2 Then
                            WSetugoTeigen = 0.56
                        ElseIf WSetugoNo = 3 Then
                            WSetugoTeigen = 0.26
                        Else
                            WSetugoTeigen = 0.26
                        End If
                    Else
                        If WSetugoNo = 1 Then
                            WSetugoTeigen = 0.51
                        ElseIf WSetugoNo = 21 Then
                            WSetugoTeigen = 0.51
                        ElseIf WSetugoNo = 2 Then
                            WSetugoTeigen = 0.51
                        ElseIf WSetugoNo = 3 Then
                            WSetugoTeigen = 0.16
                        Else
                            WSetugoTeigen = 0.16
                        End If
                    End If
                End If
            ElseIf teigenKubun = 2 Then
                ' Unlike the tables on either side, this one never reads WKisoBunRui, so every
                ' foundation class gets the same figures. WSetugoNo 3 also has figures of its own
                ' here, apart from the Else values.
                If KaikoKijunTairyoku < 1 Then
                    WSetugoTeigen = 1
                ElseIf KaikoKijunTairyoku < 2 Then
                    If WSetugoNo = 1 Then
                        ' WSetugoNo 1 and 21 stay at 1 at every key in this table.
                        WSetugoTeigen = 1
                    ElseIf WSetugoNo = 21 Then
                        WSetugoTeigen = 1
                    ElseIf WSetugoNo = 2 Then
                        TaityokuRitu = KaikoKijunTairyoku - 1
                        WSetugoTeigen = Fix((1 - (1 - 0.94) * TaityokuRitu) * 100 + 0.01) / 100
                    ElseIf WSetugoNo = 3 Then
                        TaityokuRitu = KaikoKijunTairyoku - 1
                        ' Here 0.25 is the drop from 1 at key 1 to 0.75 at key 2.
                        WSetugoTeigen = Fix((1 - 0.25 * TaityokuRitu) * 100 + 0.01) / 100
                    Else
                        TaityokuRitu = KaikoKijunTairyoku - 1
                        ' Values other than 1, 21, 2 and 3 fall from 1 to 0.69 at key 2, while
                        ' WSetugoNo 3 falls only to 0.75.
                        WSetugoTeigen = Fix((1 - (1 - 0.69) * TaityokuRitu) * 100 + 0.01) / 100
                    End If
                ElseIf KaikoKijunTairyoku = 2 Then
                    If WSetugoNo = 1 Then
                        WSetugoTeigen = 1
                    ElseIf WSetugoNo = 21 Then
                        WSetugoTeigen = 1
                    ElseIf WSetugoNo = 2 Then
                        WSetugoTeigen = 0.94
                    ElseIf WSetugoNo = 3 Then
                        ' At key 2, WSetugoNo 3 takes 0.75 here, where the teigenKubun 0 table
                        ' gives it 0.69.
                        WSetugoTeigen = 0.75
                    Else
                        WSetugoTeigen = 0.69
                    End If
                ElseIf KaikoKijunTairyoku < 3 Then
                    If WSetugoNo = 1 Then
                        WSetugoTeigen = 1
                    ElseIf WSetugoNo = 21 Then
                        WSetugoTeigen = 1
                    ElseIf WSetugoNo = 2 Then
                        TaityokuRitu = KaikoKijunTairyoku - 2
                        WSetugoTeigen = Fix((0.94 - (0.94 - 0.9) * TaityokuRitu) * 100 + 0.01) / 100
                    ElseIf WSetugoNo = 3 Then
                        TaityokuRitu = KaikoKijunTairyoku - 2
                        ' Example: key 2.5 gives 0.75 - 0.04 * 0.5 = 0.73.
                        WSetugoTeigen = Fix((0.75 - (0.75 - 0.71) * TaityokuRitu) * 100 + 0.01) / 100
                    Else
                        TaityokuRitu = KaikoKijunTairyoku - 2
                        ' Example: key 2.5 gives 0.69 - 0.02 = 0.67.
                        WSetugoTeigen = Fix((0.69 - (0.69 - 0.65) * TaityokuRitu) * 100 + 0.01) / 100
                    End If
                ElseIf KaikoKijunTairyoku = 3 Then
                    If WSetugoNo = 1 Then
                        WSetugoTeigen = 1
                    ElseIf WSetugoNo = 21 Then
                        WSetugoTeigen = 1
                    ElseIf WSetugoNo = 2 Then
                        WSetugoTeigen = 0.9
                    ElseIf WSetugoNo = 3 Then
                        WSetugoTeigen = 0.71
                    Else
                        WSetugoTeigen = 0.65
                    End If
                ElseIf KaikoKijunTairyoku < 5 Then
                    If WSetugoNo = 1 Then
                        WSetugoTeigen = 1
                    ElseIf WSetugoNo = 21 Then
                        WSetugoTeigen = 1
                    ElseIf WSetugoNo = 2 Then
                        TaityokuRitu = (KaikoKijunTairyoku - 3) / 2
                        WSetugoTeigen = Fix((0.9 - (0.9 - 0.83) * TaityokuRitu) * 100 + 0.01) / 100
                    ElseIf WSetugoNo = 3 Then
                        TaityokuRitu = (KaikoKijunTairyoku - 3) / 2
                        ' Example: key 4 gives 0.71 - 0.035 = 0.675, which truncates to 0.67.
                        WSetugoTeigen = Fix((0.71 - (0.71 - 0.64) * TaityokuRitu) * 100 + 0.01) / 100
                    Else
                        TaityokuRitu = (KaikoKijunTairyoku - 3) / 2
                        WSetugoTeigen = Fix((0.65 - (0.65 - 0.58) * TaityokuRitu) * 100 + 0.01) / 100
                    End If
                ElseIf KaikoKijunTairyoku = 5 Then
                    If WSetugoNo = 1 Then
                        WSetugoTeigen = 1
                    ElseIf WSetugoNo = 21 Then
                        WSetugoTeigen = 1
                    ElseIf WSetugoNo = 2 Then
                        WSetugoTeigen = 0.83
                    ElseIf WSetugoNo = 3 Then
                        WSetugoTeigen = 0.64
                    Else
                        WSetugoTeigen = 0.58
                    End If
                ElseIf KaikoKijunTairyoku < 7 Then
                    If WSetugoNo = 1 Then
                        WSetugoTeigen = 1
                    ElseIf WSetugoNo = 21 Then
                        WSetugoTeigen = 1
                    ElseIf WSetugoNo = 2 Then
                        TaityokuRitu = (KaikoKijunTairyoku - 5) / 2
                        WSetugoTeigen = Fix((0.83 - (0.83 - 0.75) * TaityokuRitu) * 100 + 0.01) / 100
                    ElseIf WSetugoNo = 3 Then
                        TaityokuRitu = (KaikoKijunTairyoku - 5) / 2
                        ' Example: key 6 gives 0.64 - 0.04 = 0.60. If the product comes out a hair
                        ' below 60, the 0.01 nudge keeps it from truncating to 0.59.
                        WSetugoTeigen = Fix((0.64 - (0.64 - 0.56) * TaityokuRitu) * 100 + 0.01) / 100
                    Else
                        TaityokuRitu = (KaikoKijunTairyoku - 5) / 2
                        WSetugoTeigen = Fix((0.58 - (0.58 - 0.5) * TaityokuRitu) * 100 + 0.01) / 100
                    End If
                ElseIf KaikoKijunTairyoku = 7 Then
                    If WSetugoNo = 1 Then
                        WSetugoTeigen = 1
                    ElseIf WSetugoNo = 21 Then
                        WSetugoTeigen = 1
                    ElseIf WSetugoNo = 2 Then
                        WSetugoTeigen = 0.75
                    ElseIf WSetugoNo = 3 Then
                        WSetugoTeigen = 0.56
                    Else
                        WSetugoTeigen = 0.5
                    End If
                ElseIf KaikoKijunTairyoku < 10 Then
                    If WSetugoNo = 1 Then
                        WSetugoTeigen = 1
                    ElseIf WSetugoNo = 21 Then
                        WSetugoTeigen = 1
                    ElseIf WSetugoNo = 2 Then
                        TaityokuRitu = (KaikoKijunTairyoku - 7) / 3
                        ' Here 0.14 is the drop from 0.75 at key 7 to 0.61 at key 10.
                        WSetugoTeigen = Fix((0.75 - 0.14 * TaityokuRitu) * 100 + 0.01) / 100
                    ElseIf WSetugoNo = 3 Then
                        TaityokuRitu = (KaikoKijunTairyoku - 7) / 3
                        ' Example: key 8.5 gives 0.56 - 0.07 = 0.49.
                        WSetugoTeigen = Fix((0.56 - (0.56 - 0.42) * TaityokuRitu) * 100 + 0.01) / 100
                    Else
                        TaityokuRitu = (KaikoKijunTairyoku - 7) / 3
                        WSetugoTeigen = Fix((0.5 - 0.14 * TaityokuRitu) * 100 + 0.01) / 100
                    End If
                Else
                    ' At key 10 and above the figures stay fixed, the same as in the other tables.
                    If WSetugoNo = 1 Then
                        WSetugoTeigen = 1
                    ElseIf WSetugoNo = 21 Then
                        WSetugoTeigen = 1
                    ElseIf WSetugoNo = 2 Then
                        WSetugoTeigen = 0.61
                    ElseIf WSetugoNo = 3 Then
                        WSetugoTeigen = 0.42
                    Else
                        WSetugoTeigen = 0.36
                    End If
                End If
            Else
                ' This table serves teigenKubun 1 and 3, the only other values the storey rules
                ' can set. It splits again by foundation class, and WSetugoNo 3 and the Else
                ' values each have their own figures.
                If KaikoKijunTairyoku < 1 Then
                    WSetugoTeigen = 1
                ElseIf KaikoKijunTairyoku < 2 Then
                    If WKisoBunRui = 1 Then
                        If WSetugoNo = 1 Then
                            WSetugoTeigen = 1
                        ElseIf WSetugoNo = 21 Then
                            WSetugoTeigen = 1
                        ElseIf WSetugoNo = 2 Then
                            ' In this column, WSetugoNo 2 stays at 1 up to key 2 and only starts
                            ' to fall after that.
                            WSetugoTeigen = 1
                        ElseIf WSetugoNo = 3 Then
                            TaityokuRitu = KaikoKijunTairyoku - 1
                            ' Example: key 1.5 gives 1 - 0.2 * 0.5 = 0.9.
                            WSetugoTeigen = Fix((1 - (1 - 0.8) * TaityokuRitu) * 100 + 0.01) / 100
                        Else
                            TaityokuRitu = KaikoKijunTairyoku - 1
                            ' The Else values fall from 1 to 0.78 at key 2. Example: key 1.5 gives
                            ' 0.89.
                            WSetugoTeigen = Fix((1 - (1 - 0.78) * TaityokuRitu) * 100 + 0.01) / 100
                        End If
                    ElseIf WKisoBunRui = 2 Then
                        If WSetugoNo = 1 Then
                            TaityokuRitu = KaikoKijunTairyoku - 1
                            ' In foundation class 2, WSetugoNo 1, 21 and 2 all fall to 0.89.
                            ' Example: key 1.5 gives 0.945, which truncates to 0.94.
                            WSetugoTeigen = Fix((1 - (1 - 0.89) * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 21 Then
                            TaityokuRitu = KaikoKijunTairyoku - 1
                            WSetugoTeigen = Fix((1 - (1 - 0.89) * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 2 Then
                            TaityokuRitu = KaikoKijunTairyoku - 1
                            WSetugoTeigen = Fix((1 - (1 - 0.89) * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 3 Then
                            TaityokuRitu = KaikoKijunTairyoku - 1
                            WSetugoTeigen = Fix((1 - (1 - 0.78) * TaityokuRitu) * 100 + 0.01) / 100
                        Else
                            TaityokuRitu = KaikoKijunTairyoku - 1
                            ' Here 0.24 is the drop from 1 to 0.76 at key 2.
                            WSetugoTeigen = Fix((1 - 0.24 * TaityokuRitu) * 100 + 0.01) / 100
                        End If
                    Else
                        If WSetugoNo = 1 Then
                            TaityokuRitu = KaikoKijunTairyoku - 1
                            ' In foundation class 3, WSetugoNo 1, 21 and 2 share the fall from 1
                            ' to 0.78 at key 2.
                            WSetugoTeigen = Fix((1 - (1 - 0.78) * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 21 Then
                            TaityokuRitu = KaikoKijunTairyoku - 1
                            WSetugoTeigen = Fix((1 - (1 - 0.78) * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 2 Then
                            TaityokuRitu = KaikoKijunTairyoku - 1
                            WSetugoTeigen = Fix((1 - (1 - 0.78) * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 3 Then
                            TaityokuRitu = KaikoKijunTairyoku - 1
                            ' Here 0.24 ends at 0.76 and 0.27 below ends at 0.73, the key 2
                            ' figures for WSetugoNo 3 and the Else values.
                            WSetugoTeigen = Fix((1 - 0.24 * TaityokuRitu) * 100 + 0.01) / 100
                        Else
                            TaityokuRitu = KaikoKijunTairyoku - 1
                            WSetugoTeigen = Fix((1 - 0.27 * TaityokuRitu) * 100 + 0.01) / 100
                        End If
                    End If
                ElseIf KaikoKijunTairyoku = 2 Then
                    If WKisoBunRui = 1 Then
                        If WSetugoNo = 1 Then
                            WSetugoTeigen = 1
                        ElseIf WSetugoNo = 21 Then
                            WSetugoTeigen = 1
                        ElseIf WSetugoNo = 2 Then
                            ' 1 here closes the flat run for WSetugoNo 2 in foundation class 1.
                            ' Reduction for it starts only above key 2.
                            WSetugoTeigen = 1
                        ElseIf WSetugoNo = 3 Then
                            WSetugoTeigen = 0.8
                        Else
                            WSetugoTeigen = 0.78
                        End If
                    ElseIf WKisoBunRui = 2 Then
                        If WSetugoNo = 1 Then
                            WSetugoTeigen = 0.89
                        ElseIf WSetugoNo = 21 Then
                            WSetugoTeigen = 0.89
                        ElseIf WSetugoNo = 2 Then
                            WSetugoTeigen = 0.89
                        ElseIf WSetugoNo = 3 Then
                            WSetugoTeigen = 0.78
                        Else
                            WSetugoTeigen = 0.76
                        End If
                    Else
                        If WSetugoNo = 1 Then
                            WSetugoTeigen = 0.78
                        ElseIf WSetugoNo = 21 Then
                            WSetugoTeigen = 0.78
                        ElseIf WSetugoNo = 2 Then
                            WSetugoTeigen = 0.78
                        ElseIf WSetugoNo = 3 Then
                            WSetugoTeigen = 0.76
                        Else
                            WSetugoTeigen = 0.73
                        End If
                    End If
                ElseIf KaikoKijunTairyoku < 3 Then
                    If WKisoBunRui = 1 Then
                        If WSetugoNo = 1 Then
                            WSetugoTeigen = 1
                        ElseIf WSetugoNo = 21 Then
                            WSetugoTeigen = 1
                        ElseIf WSetugoNo = 2 Then
                            TaityokuRitu = KaikoKijunTairyoku - 2
                            ' 1 - 0.79 is the drop from 1 at key 2 to 0.79 at key 3.
                            WSetugoTeigen = Fix((1 - (1 - 0.79) * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 3 Then
                            TaityokuRitu = KaikoKijunTairyoku - 2
                            ' Example: key 2.5 gives 0.8 - 0.015 = 0.785, which truncates to 0.78.
                            WSetugoTeigen = Fix((0.8 - (0.8 - 0.77) * TaityokuRitu) * 100 + 0.01) / 100
                        Else
                            TaityokuRitu = KaikoKijunTairyoku - 2
                            WSetugoTeigen = Fix((0.78 - (0.78 - 0.74) * TaityokuRitu) * 100 + 0.01) / 100
                        End If
                    ElseIf WKisoBunRui = 2 Then
                        If WSetugoNo = 1 Then
                            TaityokuRitu = KaikoKijunTairyoku - 2
                            WSetugoTeigen = Fix((0.89 - (0.89 - 0.87) * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 21 Then
                            TaityokuRitu = KaikoKijunTairyoku - 2
                            WSetugoTeigen = Fix((0.89 - (0.89 - 0.87) * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 2 Then
                            TaityokuRitu = KaikoKijunTairyoku - 2
                            ' Here 0.12 is the drop from 0.89 at key 2 to 0.77 at key 3.
                            WSetugoTeigen = Fix((0.89 - 0.12 * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 3 Then
                            TaityokuRitu = KaikoKijunTairyoku - 2
                            WSetugoTeigen = Fix((0.78 - (0.78 - 0.74) * TaityokuRitu) * 100 + 0.01) / 100
                        Else
                            TaityokuRitu = KaikoKijunTairyoku - 2
                            WSetugoTeigen = Fix((0.76 - (0.76 - 0.72) * TaityokuRitu) * 100 + 0.01) / 100
                        End If
                    Else
                        If WSetugoNo = 1 Then
                            TaityokuRitu = KaikoKijunTairyoku - 2
                            WSetugoTeigen = Fix((0.78 - (0.78 - 0.74) * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 21 Then
                            TaityokuRitu = KaikoKijunTairyoku - 2
                            WSetugoTeigen = Fix((0.78 - (0.78 - 0.74) * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 2 Then
                            TaityokuRitu = KaikoKijunTairyoku - 2
                            WSetugoTeigen = Fix((0.78 - (0.78 - 0.74) * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 3 Then
                            TaityokuRitu = KaikoKijunTairyoku - 2
                            WSetugoTeigen = Fix((0.76 - (0.76 - 0.72) * TaityokuRitu) * 100 + 0.01) / 100
                        Else
                            TaityokuRitu = KaikoKijunTairyoku - 2
                            ' The Else values in foundation class 3 go from 0.73 to 0.69 across
                            ' this band.
                            WSetugoTeigen = Fix((0.73 - (0.73 - 0.69) * TaityokuRitu) * 100 + 0.01) / 100
                        End If
                    End If
                ElseIf KaikoKijunTairyoku = 3 Then
                    If WKisoBunRui = 1 Then
                        If WSetugoNo = 1 Then
                            WSetugoTeigen = 1
                        ElseIf WSetugoNo = 21 Then
                            WSetugoTeigen = 1
                        ElseIf WSetugoNo = 2 Then
                            WSetugoTeigen = 0.79
                        ElseIf WSetugoNo = 3 Then
                            WSetugoTeigen = 0.77
                        Else
                            WSetugoTeigen = 0.74
                        End If
                    ElseIf WKisoBunRui = 2 Then
                        If WSetugoNo = 1 Then
                            WSetugoTeigen = 0.87
                        ElseIf WSetugoNo = 21 Then
                            WSetugoTeigen = 0.87
                        ElseIf WSetugoNo = 2 Then
                            WSetugoTeigen = 0.77
                        ElseIf WSetugoNo = 3 Then
                            WSetugoTeigen = 0.74
                        Else
                            WSetugoTeigen = 0.72
                        End If
                    Else
                        If WSetugoNo = 1 Then
                            WSetugoTeigen = 0.74
                        ElseIf WSetugoNo = 21 Then
                            WSetugoTeigen = 0.74
                        ElseIf WSetugoNo = 2 Then
                            WSetugoTeigen = 0.74
                        ElseIf WSetugoNo = 3 Then
                            WSetugoTeigen = 0.72
                        Else
                            WSetugoTeigen = 0.69
                        End If
                    End If
                ElseIf KaikoKijunTairyoku < 5 Then
                    If WKisoBunRui = 1 Then
                        If WSetugoNo = 1 Then
                            WSetugoTeigen = 1
                        ElseIf WSetugoNo = 21 Then
                            WSetugoTeigen = 1
                        ElseIf WSetugoNo = 2 Then
                            TaityokuRitu = (KaikoKijunTairyoku - 3) / 2
                            ' Example: key 4 gives 0.79 - 0.035 = 0.755, which truncates to 0.75.
                            WSetugoTeigen = Fix((0.79 - (0.79 - 0.72) * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 3 Then
                            TaityokuRitu = (KaikoKijunTairyoku - 3) / 2
                            WSetugoTeigen = Fix((0.77 - (0.77 - 0.69) * TaityokuRitu) * 100 + 0.01) / 100
                        Else
                            TaityokuRitu = (KaikoKijunTairyoku - 3) / 2
                            WSetugoTeigen = Fix((0.74 - (0.74 - 0.67) * TaityokuRitu) * 100 + 0.01) / 100
                        End If
                    ElseIf WKisoBunRui = 2 Then
                        If WSetugoNo = 1 Then
                            TaityokuRitu = (KaikoKijunTairyoku - 3) / 2
                            WSetugoTeigen = Fix((0.87 - (0.87 - 0.82) * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 21 Then
                            TaityokuRitu = (KaikoKijunTairyoku - 3) / 2
                            WSetugoTeigen = Fix((0.87 - (0.87 - 0.82) * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 2 Then
                            TaityokuRitu = (KaikoKijunTairyoku - 3) / 2
                            ' Example: key 4 gives 0.77 - 0.045 = 0.725, which truncates to 0.72.
                            WSetugoTeigen = Fix((0.77 - (0.77 - 0.68) * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 3 Then
                            TaityokuRitu = (KaikoKijunTairyoku - 3) / 2
                            WSetugoTeigen = Fix((0.74 - (0.74 - 0.66) * TaityokuRitu) * 100 + 0.01) / 100
                        Else
                            TaityokuRitu = (KaikoKijunTairyoku - 3) / 2
                            WSetugoTeigen = Fix((0.72 - (0.72 - 0.63) * TaityokuRitu) * 100 + 0.01) / 100
                        End If
                    Else
                        If WSetugoNo = 1 Then
                            TaityokuRitu = (KaikoKijunTairyoku - 3) / 2
                            WSetugoTeigen = Fix((0.74 - (0.74 - 0.65) * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 21 Then
                            TaityokuRitu = (KaikoKijunTairyoku - 3) / 2
                            WSetugoTeigen = Fix((0.74 - (0.74 - 0.65) * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 2 Then
                            TaityokuRitu = (KaikoKijunTairyoku - 3) / 2
                            WSetugoTeigen = Fix((0.74 - (0.74 - 0.65) * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 3 Then
                            TaityokuRitu = (KaikoKijunTairyoku - 3) / 2
                            WSetugoTeigen = Fix((0.72 - (0.72 - 0.62) * TaityokuRitu) * 100 + 0.01) / 100
                        Else
                            TaityokuRitu = (KaikoKijunTairyoku - 3) / 2
                            ' Example: key 4 gives 0.69 - 0.045 = 0.645, which truncates to 0.64.
                            WSetugoTeigen = Fix((0.69 - (0.69 - 0.6) * TaityokuRitu) * 100 + 0.01) / 100
                        End If
                    End If
                ElseIf KaikoKijunTairyoku = 5 Then
                    If WKisoBunRui = 1 Then
                        If WSetugoNo = 1 Then
                            WSetugoTeigen = 1
                        ElseIf WSetugoNo = 21 Then
                            WSetugoTeigen = 1
                        ElseIf WSetugoNo = 2 Then
                            WSetugoTeigen = 0.72
                        ElseIf WSetugoNo = 3 Then
                            WSetugoTeigen = 0.69
                        Else
                            WSetugoTeigen = 0.67
                        End If
                    ElseIf WKisoBunRui = 2 Then
                        If WSetugoNo = 1 Then
                            WSetugoTeigen = 0.82
                        ElseIf WSetugoNo = 21 Then
                            WSetugoTeigen = 0.82
                        ElseIf WSetugoNo = 2 Then
                            WSetugoTeigen = 0.68
                        ElseIf WSetugoNo = 3 Then
                            WSetugoTeigen = 0.66
                        Else
                            WSetugoTeigen = 0.63
                        End If
                    Else
                        If WSetugoNo = 1 Then
                            WSetugoTeigen = 0.65
                        ElseIf WSetugoNo = 21 Then
                            WSetugoTeigen = 0.65
                        ElseIf WSetugoNo = 2 Then
                            WSetugoTeigen = 0.65
                        ElseIf WSetugoNo = 3 Then
                            WSetugoTeigen = 0.62
                        Else
                            WSetugoTeigen = 0.6
                        End If
                    End If
                ElseIf KaikoKijunTairyoku < 7 Then
                    If WKisoBunRui = 1 Then
                        If WSetugoNo = 1 Then
                            WSetugoTeigen = 1
                        ElseIf WSetugoNo = 21 Then
                            WSetugoTeigen = 1
                        ElseIf WSetugoNo = 2 Then
                            TaityokuRitu = (KaikoKijunTairyoku - 5) / 2
                            ' Example: key 6 gives 0.72 - 0.045 = 0.675, which truncates to 0.67.
                            WSetugoTeigen = Fix((0.72 - (0.72 - 0.63) * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 3 Then
                            TaityokuRitu = (KaikoKijunTairyoku - 5) / 2
                            WSetugoTeigen = Fix((0.69 - (0.69 - 0.61) * TaityokuRitu) * 100 + 0.01) / 100
                        Else
                            TaityokuRitu = (KaikoKijunTairyoku - 5) / 2
                            WSetugoTeigen = Fix((0.67 - (0.67 - 0.58) * TaityokuRitu) * 100 + 0.01) / 100
                        End If
                    ElseIf WKisoBunRui = 2 Then
                        If WSetugoNo = 1 Then
                            TaityokuRitu = (KaikoKijunTairyoku - 5) / 2
                            WSetugoTeigen = Fix((0.82 - (0.82 - 0.77) * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 21 Then
                            TaityokuRitu = (KaikoKijunTairyoku - 5) / 2
                            WSetugoTeigen = Fix((0.82 - (0.82 - 0.77) * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 2 Then
                            TaityokuRitu = (KaikoKijunTairyoku - 5) / 2
                            WSetugoTeigen = Fix((0.68 - (0.68 - 0.59) * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 3 Then
                            TaityokuRitu = (KaikoKijunTairyoku - 5) / 2
                            WSetugoTeigen = Fix((0.66 - (0.66 - 0.57) * TaityokuRitu) * 100 + 0.01) / 100
                        Else
                            TaityokuRitu = (KaikoKijunTairyoku - 5) / 2
                            ' Example: key 6 gives 0.63 - 0.045 = 0.585, which truncates to 0.58.
                            WSetugoTeigen = Fix((0.63 - (0.63 - 0.54) * TaityokuRitu) * 100 + 0.01) / 100
                        End If
                    Else
                        If WSetugoNo = 1 Then
                            TaityokuRitu = (KaikoKijunTairyoku - 5) / 2
                            WSetugoTeigen = Fix((0.65 - (0.65 - 0.55) * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 21 Then
                            TaityokuRitu = (KaikoKijunTairyoku - 5) / 2
                            WSetugoTeigen = Fix((0.65 - (0.65 - 0.55) * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 2 Then
                            TaityokuRitu = (KaikoKijunTairyoku - 5) / 2
                            WSetugoTeigen = Fix((0.65 - (0.65 - 0.55) * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 3 Then
                            TaityokuRitu = (KaikoKijunTairyoku - 5) / 2
                            WSetugoTeigen = Fix((0.62 - (0.62 - 0.52) * TaityokuRitu) * 100 + 0.01) / 100
                        Else
                            TaityokuRitu = (KaikoKijunTairyoku - 5) / 2
                            ' Example: key 6 gives 0.6 - 0.05 = 0.55.
                            WSetugoTeigen = Fix((0.6 - (0.6 - 0.5) * TaityokuRitu) * 100 + 0.01) / 100
                        End If
                    End If
                ElseIf KaikoKijunTairyoku = 7 Then
                    If WKisoBunRui = 1 Then
                        If WSetugoNo = 1 Then
                            WSetugoTeigen = 1
                        ElseIf WSetugoNo = 21 Then
                            WSetugoTeigen = 1
                        ElseIf WSetugoNo = 2 Then
                            WSetugoTeigen = 0.63
                        ElseIf WSetugoNo = 3 Then
                            WSetugoTeigen = 0.61
                        Else
                            WSetugoTeigen = 0.58
                        End If
                    ElseIf WKisoBunRui = 2 Then
                        If WSetugoNo = 1 Then
                            WSetugoTeigen = 0.77
                        ElseIf WSetugoNo = 21 Then
                            WSetugoTeigen = 0.77
                        ElseIf WSetugoNo = 2 Then
                            WSetugoTeigen = 0.59
                        ElseIf WSetugoNo = 3 Then
                            WSetugoTeigen = 0.57
                        Else
                            WSetugoTeigen = 0.54
                        End If
                    Else
                        If WSetugoNo = 1 Then
                            WSetugoTeigen = 0.55
                        ElseIf WSetugoNo = 21 Then
                            WSetugoTeigen = 0.55
                        ElseIf WSetugoNo = 2 Then
                            WSetugoTeigen = 0.55
                        ElseIf WSetugoNo = 3 Then
                            WSetugoTeigen = 0.52
                        Else
                            WSetugoTeigen = 0.5
                        End If
                    End If
                ElseIf KaikoKijunTairyoku < 10 Then
                    If WKisoBunRui = 1 Then
                        If WSetugoNo = 1 Then
                            WSetugoTeigen = 1
                        ElseIf WSetugoNo = 21 Then
                            ' From key 7 up, WSetugoNo 21 separates from WSetugoNo 1 in the first
                            ' two foundation columns. In column 1, WSetugoNo 21 falls from 1 to
                            ' 0.51 by key 10, while WSetugoNo 1 stays at 1.
                            TaityokuRitu = (KaikoKijunTairyoku - 7) / 3
                            ' Example: key 8.5 gives 1 - 0.245 = 0.755, which truncates to 0.75.
                            WSetugoTeigen = Fix((1 - 0.49 * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 2 Then
                            TaityokuRitu = (KaikoKijunTairyoku - 7) / 3
                            ' Here 0.14 is the drop from 0.63 to 0.49 at key 10. Example: key 8.5
                            ' gives 0.56.
                            WSetugoTeigen = Fix((0.63 - 0.14 * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 3 Then
                            TaityokuRitu = (KaikoKijunTairyoku - 7) / 3
                            WSetugoTeigen = Fix((0.61 - (0.61 - 0.46) * TaityokuRitu) * 100 + 0.01) / 100
                        Else
                            TaityokuRitu = (KaikoKijunTairyoku - 7) / 3
                            WSetugoTeigen = Fix((0.58 - (0.58 - 0.44) * TaityokuRitu) * 100 + 0.01) / 100
                        End If
                    ElseIf WKisoBunRui = 2 Then
                        If WSetugoNo = 1 Then
                            TaityokuRitu = (KaikoKijunTairyoku - 7) / 3
                            ' Example: key 8.5 gives 0.77 - 0.045 = 0.725, which truncates to
                            ' 0.72.
                            WSetugoTeigen = Fix((0.77 - (0.77 - 0.68) * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 21 Then
                            TaityokuRitu = (KaikoKijunTairyoku - 7) / 3
                            ' Here 0.33 is the drop from 0.77 at key 7 to 0.44 at key 10.
                            WSetugoTeigen = Fix((0.77 - 0.33 * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 2 Then
                            TaityokuRitu = (KaikoKijunTairyoku - 7) / 3
                            WSetugoTeigen = Fix((0.59 - (0.59 - 0.43) * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 3 Then
                            TaityokuRitu = (KaikoKijunTairyoku - 7) / 3
                            WSetugoTeigen = Fix((0.57 - (0.57 - 0.4) * TaityokuRitu) * 100 + 0.01) / 100
                        Else
                            TaityokuRitu = (KaikoKijunTairyoku - 7) / 3
                            WSetugoTeigen = Fix((0.54 - (0.54 - 0.38) * TaityokuRitu) * 100 + 0.01) / 100
                        End If
                    Else
                        If WSetugoNo = 1 Then
                            TaityokuRitu = (KaikoKijunTairyoku - 7) / 3
                            ' In foundation class 3, WSetugoNo 1, 21 and 2 still share one line.
                            ' Example: key 8.5 gives 0.55 - 0.09 = 0.46.
                            WSetugoTeigen = Fix((0.55 - (0.55 - 0.37) * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 21 Then
                            TaityokuRitu = (KaikoKijunTairyoku - 7) / 3
                            WSetugoTeigen = Fix((0.55 - (0.55 - 0.37) * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 2 Then
                            TaityokuRitu = (KaikoKijunTairyoku - 7) / 3
                            WSetugoTeigen = Fix((0.55 - (0.55 - 0.37) * TaityokuRitu) * 100 + 0.01) / 100
                        ElseIf WSetugoNo = 3 Then
                            TaityokuRitu = (KaikoKijunTairyoku - 7) / 3
                            ' Here 0.18 is the drop from 0.52 to 0.34, and the next line drops 0.5
                            ' to 0.32 by the same amount.
                            WSetugoTeigen = Fix((0.52 - 0.18 * TaityokuRitu) * 100 + 0.01) / 100
                        Else
                            TaityokuRitu = (KaikoKijunTairyoku - 7) / 3
                            WSetugoTeigen = Fix((0.5 - 0.18 * TaityokuRitu) * 100 + 0.01) / 100
                        End If
                    End If
                Else
                    If WKisoBunRui = 1 Then
                        If WSetugoNo = 1 Then
                            WSetugoTeigen = 1
                        ElseIf WSetugoNo = 21 Then
                            ' At key 10 and above, WSetugoNo 21 gives 0.51 while WSetugoNo 1 stays
                            ' at 1.
                            WSetugoTeigen = 0.51
                        ElseIf WSetugoNo = 2 Then
                            WSetugoTeigen = 0.49
                        ElseIf WSetugoNo = 3 Then
                            WSetugoTeigen = 0.46
                        Else
                            WSetugoTeigen = 0.44
                        End If
                    ElseIf WKisoBunRui = 2 Then
                        If WSetugoNo = 1 Then
                            ' At key 10 and above in foundation class 2, WSetugoNo 1 ends at 0.68
                            ' while 21 ends at 0.44.
                            WSetugoTeigen = 0.68
                        ElseIf WSetugoNo = 21 Then
                            WSetugoTeigen = 0.44
                        ElseIf WSetugoNo = 2 Then
                            WSetugoTeigen = 0.43
                        ElseIf WSetugoNo = 3 Then
                            WSetugoTeigen = 0.4
                        Else
                            WSetugoTeigen = 0.38
                        End If
                    Else
                        If WSetugoNo = 1 Then
                            WSetugoTeigen = 0.37
                        ElseIf WSetugoNo = 21 Then
                            WSetugoTeigen = 0.37
                        ElseIf WSetugoNo = 2 Then
                            WSetugoTeigen = 0.37
                        ElseIf WSetugoNo = 3 Then
                            WSetugoTeigen = 0.34
                        Else
                            WSetugoTeigen = 0.32
                        End If
                    End If
                End If
            End If
        Else
            ' Every 耐力低減計算 value other than 1 reaches the formulas below. Only 2 runs the storey
            ' rules; any other value leaves teigenKubun at 0 and WW部分階数検討 unchanged.
            If 耐力低減計算 = 2 Then
                ' These are the same storey rules as in the table path. Keep the two copies in
                ' step whenever either one changes.
                If Kaidate = 0 Then
                    WW部分階数検討 = Messages.SHZS()
                ElseIf Kaidate = 1 Then
                    If WWCount = 1 Then
                        If JokaiChk1 = True Then
                            If JokaiChk2 = True Then
                                WW部分階数検討 = Messages.SHZS()
                            Else
                                WW部分階数検討 = Messages.WJCP1()
                                teigenKubun = 1
                            End If
                        Else
                            WW部分階数検討 = Messages.WJCP1()
                            teigenKubun = 1
                        End If
                    Else
                        WW部分階数検討 = Messages.WJCP3()
                        ' Every WWCount other than 1 lands here, so the formula below uses the
                        ' teigenKubun 0 T0 with the foundation class 1 formula, whatever the
                        ' foundation class.
                        teigenKubun = 2
                    End If
                ElseIf Kaidate = 2 Then
                    If WWCount = 1 Then
                        If JokaiChk1 = True Then
                            If JokaiChk2 = True Then
                                WW部分階数検討 = Messages.SHZS()
                            Else
                                WW部分階数検討 = Messages.WJCP7()
                                teigenKubun = 1
                            End If
                        Else
                            WW部分階数検討 = Messages.WJCP7()
                            teigenKubun = 1
                        End If
                    ElseIf WWCount = 2 Then
                        If JokaiChk1 = True Then
                            If JokaiChk2 = True Then
                                WW部分階数検討 = Messages.WJCP3()
                                teigenKubun = 2
                            Else
                                WW部分階数検討 = Messages.WJCP8()
                                ' teigenKubun 3 reaches the last Else formula, which uses the
                                ' teigenKubun 1 T0.
                                teigenKubun = 3
                            End If
                        Else
                            WW部分階数検討 = Messages.WJCP8()
                            teigenKubun = 3
                        End If
                    Else
                        WW部分階数検討 = Messages.WJCP9()
                        teigenKubun = 2
                    End If
                End If
            End If

            ' The formula path starts here. T0 is built from WKabeTiryoku itself, so neither the
            ' opening factor nor KaikoKijunTairyoku enters any formula below.
            If teigenKubun = 0 Then
                ' Val reads the leading number of the text and gives 0 when there is none. The cap
                ' at 5 reaches only the foundation-3 term (and the foundation-3 half of class 2);
                ' the foundation-1 term squares the uncapped value.
                If Val(WHasiraSetugoTa) > 5 Then
                    ' Example of the cap: Ta "7" with T0 5.75 gives the foundation class 3 term
                    ' 0.07 * (5 - 8.625) + 1 = 0.74625, so 0.74. Without the cap it would be
                    ' 0.88625.
                    tigirikeisu = 5
                Else
                    ' Empty or non-numeric text gives Ta 0. Foundation class 1 with T0 5.75 then
                    ' gives 1 - 0.330625 = 0.669375; times 100 plus 0.1 is 67.04, so the factor is
                    ' 0.67.
                    tigirikeisu = Val(WHasiraSetugoTa)
                End If
                ' T0 for teigenKubun 0 is 0.3 * WKabeTiryoku + 5, truncated to two decimals with
                ' no nudge. Example: WKabeTiryoku 2.5 gives 0.75 + 5 = 5.75.
                WHasiraSetugoT0 = Fix((0.3 * Val(WKabeTiryoku) + 5) * 100) / 100
                ' For a WKisoBunRui outside 1 to 3, no branch assigns WSetugoTeigen. It then keeps
                ' the value left in the field by the last call, and only the cap below applies.
                If WKisoBunRui = 1 Then
                    ' Foundation 1 uses 0.01 * (Ta^2 - T0^2) + 1. Example with Ta 4 and T0 5.75:
                    ' 16 - 33.0625 = -17.0625, giving 0.829375; times 100 plus 0.1 is 83.04, which
                    ' truncates to 0.83. The nudge here is 0.1, ten times the 0.01 the tables use.
                    WSetugoTeigen = Fix((0.01 * ((Val(WHasiraSetugoTa) ^ 2) - (Val(WHasiraSetugoT0) ^ 2)) + 1) * 100 + 0.1) / 100
                ElseIf WKisoBunRui = 2 Then
                    ' Foundation 2 is the average of the foundation-1 and foundation-3 terms, each
                    ' truncated to three decimals first. Example with Ta 4 and T0 5.75: 0.829 and
                    ' 0.676.
                    tairyoku1 = Fix((0.01 * ((Val(WHasiraSetugoTa) ^ 2) - (Val(WHasiraSetugoT0) ^ 2)) + 1) * 1000) / 1000
                    ' The foundation-3 term is 0.07 * (capped Ta - 1.5 * T0) + 1. Example with
                    ' capped Ta 4 and T0 5.75: 4 - 8.625 = -4.625, giving 0.67625, truncated to
                    ' 0.676.
                    tairyoku2 = Fix((0.07 * (tigirikeisu - 1.5 * Val(WHasiraSetugoT0)) + 1) * 1000) / 1000
                    ' Multiplying by 100 and dividing by 2 halves the sum and moves it to percent
                    ' in one step. Example: 0.829 + 0.676 = 1.505 gives 75.25; plus 0.1 is 75.35,
                    ' so the factor is 0.75.
                    WSetugoTeigen = Fix((tairyoku1 + tairyoku2) * 100 / 2 + 0.1) / 100
                ElseIf WKisoBunRui = 3 Then
                    ' Example with capped Ta 4 and T0 5.75: 0.67625 becomes 67.725 after the
                    ' nudge, so the factor is 0.67.
                    WSetugoTeigen = Fix((0.07 * (tigirikeisu - 1.5 * Val(WHasiraSetugoT0)) + 1) * 100 + 0.1) / 100
                End If
            ElseIf teigenKubun = 1 Then
                ' The cap at 5 reaches only the terms that square tigirikeisu. The foundation-1
                ' term uses the uncapped value.
                If Val(WHasiraSetugoTa) > 5 Then
                    ' As in the teigenKubun 0 branch, Ta above 5 is held at 5 only where
                    ' tigirikeisu is read.
                    tigirikeisu = 5
                Else
                    tigirikeisu = Val(WHasiraSetugoTa)
                End If
                ' T0 for teigenKubun 1 is 0.35 * WKabeTiryoku + 4. Example: 2.5 gives 4.875, which
                ' truncates to 4.87 because this line has no nudge.
                WHasiraSetugoT0 = Fix((0.35 * Val(WKabeTiryoku) + 4) * 100) / 100
                ' As with teigenKubun 0, a WKisoBunRui outside 1 to 3 leaves WSetugoTeigen
                ' unassigned on this branch.
                If WKisoBunRui = 1 Then
                    ' Example with Ta 4 and T0 4.87: 16 - 23.7169 gives 0.922831; times 100 plus
                    ' 0.1 is 92.38, so the factor is 0.92.
                    WSetugoTeigen = Fix((0.01 * ((Val(WHasiraSetugoTa) ^ 2) - (Val(WHasiraSetugoT0) ^ 2)) + 1) * 100 + 0.1) / 100
                ElseIf WKisoBunRui = 2 Then
                    tairyoku1 = Fix((0.01 * ((Val(WHasiraSetugoTa) ^ 2) - (Val(WHasiraSetugoT0) ^ 2)) + 1) * 1000) / 1000
                    ' The foundation-3 term for this class squares 1.1 * T0 instead of using the
                    ' linear 1.5 * T0 form. Example with capped Ta 4 and T0 4.87: 1.1 * 4.87 =
                    ' 5.357, which squares to 28.697, so the term is 0.873.
                    tairyoku2 = Fix((0.01 * ((tigirikeisu ^ 2) - ((1.1 * Val(WHasiraSetugoT0)) ^ 2)) + 1) * 1000) / 1000
                    ' Example with Ta 4 and T0 4.87: tairyoku1 0.922 and tairyoku2 0.873 sum to
                    ' 1.795. That gives 89.75, plus 0.1 is 89.85, so the factor is 0.89.
                    WSetugoTeigen = Fix((tairyoku1 + tairyoku2) * 100 / 2 + 0.1) / 100
                ElseIf WKisoBunRui = 3 Then
                    ' Example with capped Ta 4 and T0 4.87: 0.87303 becomes 87.403 after the
                    ' nudge, so the factor is 0.87.
                    WSetugoTeigen = Fix((0.01 * ((tigirikeisu ^ 2) - ((1.1 * Val(WHasiraSetugoT0)) ^ 2)) + 1) * 100 + 0.1) / 100
                End If
            ElseIf teigenKubun = 2 Then
                ' teigenKubun 2 takes the teigenKubun 0 T0 and applies the foundation-1 formula to
                ' every foundation class. Neither WKisoBunRui nor the cap at 5 is read on this
                ' branch.
                WHasiraSetugoT0 = Fix((0.3 * Val(WKabeTiryoku) + 5) * 100) / 100
                ' Example with Ta 4 and WKabeTiryoku 2.5: T0 5.75 gives 0.83 for every foundation
                ' class, where the teigenKubun 0 branch would give foundation class 3 only 0.67.
                WSetugoTeigen = Fix((0.01 * ((Val(WHasiraSetugoTa) ^ 2) - (Val(WHasiraSetugoT0) ^ 2)) + 1) * 100 + 0.1) / 100
            Else
                ' This branch is reached for teigenKubun 3. It takes the teigenKubun 1 T0 and
                ' applies the foundation-1 formula to every foundation class.
                WHasiraSetugoT0 = Fix((0.35 * Val(WKabeTiryoku) + 4) * 100) / 100
                ' Example with Ta 4 and WKabeTiryoku 2.5: T0 4.87 gives 0.92 for every foundation
                ' class. An empty WKabeTiryoku reads as 0 and gives T0 4.
                WSetugoTeigen = Fix((0.01 * ((Val(WHasiraSetugoTa) ^ 2) - (Val(WHasiraSetugoT0) ^ 2)) + 1) * 100 + 0.1) / 100
            End If
            ' Formula results go above 1 whenever Ta is greater than T0. For example, Ta 7 with T0
            ' 5.75 gives 1 + 0.01 * (49 - 33.0625) = 1.159, so the factor is held at 1. Table
            ' values never exceed 1, so the table path needs no such cap.
            If WSetugoTeigen > 1 Then WSetugoTeigen = 1
        End If
    End Sub

End Module
End Namespace
