' Shared routines that work on module-level tables: one scans the CAD wall table for walls lying
' on top of each other, one turns an axis number into a display name, and one adds two column-10
' values into column 11. CheckWallOverlaps compares each pair of rows once, stops at the first
' overlap it finds and shows a warning. SakuzuGosa is the tolerance used in every coordinate
' comparison and must hold a number before the check runs. JikumeiHenko reads AxisDirection, the
' axis label settings and AxisNameNumber, and writes JikuNameHen. N1N2Keisan needs KeisanNo1 and
' KeisanNo2 to point at valid rows before it is called.
Namespace StructuralCalc
Partial Module SharedState

    ''' <summary>
    ''' Declared As Object, so every comparison that uses it is late-bound.
    ''' </summary>
    Public SakuzuGosa As Object                     '作図誤差

    ''' <summary>
    ''' Rows run from 1 to LineCount. Only rows whose column 0 is 4 are compared, and only pairs
    ''' that agree in column 8 and column 12.
    ''' </summary>
    Sub CheckWallOverlaps()
        ' With fewer than two rows there is no pair to compare.
        If LineCount < 2 Then
            Exit Sub
        End If

        ' Each unordered pair is visited once, because J only runs below i.
        For i As Integer = LineCount To 2 Step -1

            For J As Integer = i - 1 To 1 Step -1

                If CadData(i, 0) = 4 And CadData(J, 0) = 4 And CadData(i, 8) = CadData(J, 8) And CadData(i, 12) = CadData(J, 12) Then
                    '開口を除く　開口(12=1))、指示方向(12=1))が一致しＹ軸が同じ値なら
                    If CadData(i, 12) = 1 And CadData(i, 2) >= (CadData(J, 2) - SakuzuGosa) And CadData(i, 2) <= (CadData(J, 2) + SakuzuGosa) Then
                        ' (指示方向(12=1))かつ壁始点終点の上のみチェック
                        If CadData(i, 1) >= (CadData(J, 1) + SakuzuGosa) And CadData(i, 1) <= (CadData(J, 3) - SakuzuGosa) Then
                            ' Tolerance 5, J spanning X 0..1000: an i start at 500 passes 5..995
                            ' and is reported. An i start at exactly 1000 only touches J's end, so
                            ' it does not match here.
                            GoTo err01
                        End If
                        '終点だけの手直し2013/1/26
                        If CadData(i, 3) >= (CadData(J, 1) + SakuzuGosa) And CadData(i, 3) <= (CadData(J, 3) - SakuzuGosa) Then
                            GoTo err01
                        End If


                        ' This catches an i lying wholly inside J, with the tolerance widening J's
                        ' range. Ranges are built from column 1 up to column 3, so a wall stored
                        ' with its larger X first gives an empty range.
                        If CadData(i, 1) >= (CadData(J, 1) - SakuzuGosa) And CadData(i, 1) <= (CadData(J, 3) + SakuzuGosa) And _
                            CadData(i, 3) >= (CadData(J, 1) - SakuzuGosa) And CadData(i, 3) <= (CadData(J, 3) + SakuzuGosa) Then
                            GoTo err01
                        End If

                        ' Touching walls end to end, such as J at 0..1000 and i at 1000..2000,
                        ' fail every test and move on to the next J.
                        If Not (CadData(J, 1) >= (CadData(i, 1) - SakuzuGosa) And CadData(J, 1) <= (CadData(i, 3) + SakuzuGosa) And _
                                CadData(J, 3) >= (CadData(i, 1) - SakuzuGosa) And CadData(J, 3) <= (CadData(i, 3) + SakuzuGosa)) Then
                            Continue For
                        End If
                        ' J lies wholly inside i.
                        GoTo err01
                    End If
                    '  --------------------------------------------------------------
                    If CadData(i, 12) = 2 And CadData(i, 1) >= (CadData(J, 1) - SakuzuGosa) And CadData(i, 1) <= (CadData(J, 1) + SakuzuGosa) Then
                        ' (指示方向(12=2))かつ壁始点終点の左のみチェック
                        If CadData(i, 2) >= (CadData(J, 2) + SakuzuGosa) And CadData(i, 2) <= (CadData(J, 4) - SakuzuGosa) Then
                            ' This mirrors the direction-1 tests: the X values in column 1 must
                            ' match, and the spans run along Y from column 2 to column 4.
                            GoTo err01
                        End If
                        If CadData(i, 4) >= (CadData(J, 2) + SakuzuGosa) And CadData(i, 4) <= (CadData(J, 4) - SakuzuGosa) Then
                            GoTo err01
                        End If


                        If CadData(i, 2) >= (CadData(J, 2) - SakuzuGosa) And CadData(i, 2) <= (CadData(J, 4) + SakuzuGosa) And _
                            CadData(i, 4) >= (CadData(J, 2) - SakuzuGosa) And CadData(i, 4) <= (CadData(J, 4) + SakuzuGosa) Then
                            GoTo err01
                        End If

                        If Not (CadData(J, 2) >= (CadData(i, 2) - SakuzuGosa) And CadData(J, 2) <= (CadData(i, 4) + SakuzuGosa) And _
                                CadData(J, 4) >= (CadData(i, 2) - SakuzuGosa) And CadData(J, 4) <= (CadData(i, 4) + SakuzuGosa)) Then
                            Continue For
                        End If
                        GoTo err01
                    End If
                    ' ---------------------------------------------
                    If CadData(i, 12) = 3 Or CadData(i, 12) = 4 Then '斜めの壁
                        ' ---------------------------------------------
                        ' 角度計算
                        Dim k, kk
                        ' The slope is rise over run, taken the same way whichever end has the
                        ' smaller X. A wall whose two X values are equal keeps slope 0.
                        k = 0 : kk = 0
                        If CadData(i, 1) < CadData(i, 3) Then
                            k = ((CadData(i, 4) - CadData(i, 2)) / (CadData(i, 3) - CadData(i, 1)))
                        ElseIf CadData(i, 1) > CadData(i, 3) Then
                            k = ((CadData(i, 2) - CadData(i, 4)) / (CadData(i, 1) - CadData(i, 3)))
                        End If

                        If CadData(J, 1) < CadData(J, 3) Then
                            kk = ((CadData(J, 4) - CadData(J, 2)) / (CadData(J, 3) - CadData(J, 1)))
                        ElseIf CadData(J, 1) > CadData(J, 3) Then
                            kk = ((CadData(J, 2) - CadData(J, 4)) / (CadData(J, 1) - CadData(J, 3)))
                        End If

                        ' The two slopes only need to agree within 0.001.
                        If k >= (kk - 0.001) And k <= (kk + 0.001) Then    '角度が同じなら

                            If CadData(i, 1) >= (CadData(J, 1) + SakuzuGosa) And CadData(i, 1) <= (CadData(J, 3) - SakuzuGosa) Then
                                ' This places i's start on J's line, where y = (x − J's start X) ×
                                ' kk + J's start Y. J from (0,0) to (1000,1000) has kk = 1, so an
                                ' i start at (200,200) is expected at Y 200 and is reported.
                                If (CadData(i, 2) >= ((((CadData(i, 1) - CadData(J, 1)) * kk) + CadData(J, 2)) - SakuzuGosa)) And (CadData(i, 2) <= ((((CadData(i, 1) - CadData(J, 1)) * kk) + CadData(J, 2)) + SakuzuGosa)) Then
                                    '壁の始点付近
                                    GoTo err01
                                End If
                                ' Once i's start falls inside J's X span but off J's line, this
                                ' pair is settled and no further test runs for it.
                                Continue For
                            End If

                            If CadData(i, 3) >= (CadData(J, 1) + SakuzuGosa) And CadData(i, 3) <= (CadData(J, 3) - SakuzuGosa) Then
                                If (CadData(i, 4) >= ((((CadData(i, 3) - CadData(J, 1)) * kk) + CadData(J, 2)) - SakuzuGosa)) And (CadData(i, 4) <= ((((CadData(i, 3) - CadData(J, 1)) * kk) + CadData(J, 2)) + SakuzuGosa)) Then
                                    GoTo err01
                                End If
                                Continue For
                            End If

                            'ＪをＩの範囲に置き換える
                            If (CadData(J, 1) >= (CadData(i, 1) - SakuzuGosa)) And (CadData(J, 1) <= (CadData(i, 3) + SakuzuGosa)) And (CadData(J, 3) >= (CadData(i, 1) - SakuzuGosa)) And (CadData(J, 3) <= (CadData(i, 3) + SakuzuGosa)) Then
                                ' This is the reverse test: when both of J's X ends lie within i's
                                ' span, J's start is checked against i's line using k.
                                If (CadData(J, 2) >= ((((CadData(J, 1) - CadData(i, 1)) * k) + CadData(i, 2)) - SakuzuGosa)) And (CadData(J, 2) <= ((((CadData(J, 1) - CadData(i, 1)) * k) + CadData(i, 2)) + SakuzuGosa)) Then
                                    GoTo err01
                                End If
                            End If
                        End If
                    End If
                End If
            Next
        Next
        ' The loops finished without finding an overlap, so no message is shown.
        Exit Sub
err01:
        ' Any overlap jumps here, so only the first overlap found is reported and the rest of the
        ' scan is skipped.
        MessageBox.Show(Messages.nml, Messages.imf, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub
    Sub JikumeiHenko()
        '通り名変更

        Dim Hoko
        ' The label setting is taken from X or Y depending on AxisDirection. Any other direction
        ' leaves JikuNameHen unchanged.
        If AxisDirection = 1 Then
            Hoko = XAxisLabel
        ElseIf AxisDirection = 2 Then
            Hoko = YAxisLabel
        Else
            Exit Sub
        End If

        ' Only label values 1, 2, 4, 5 and 6 are handled. Any other value leaves JikuNameHen as it
        ' was.
        If Hoko = 1 Then
            ' Numbers up to the limit take the single character at that 1-based position of the
            ' lookup string. Larger numbers are written as digits, so 50 becomes "50". Mid raises
            ' an error for a position below 1.
            If AxisNameNumber <= 48 Then
                JikuNameHen = Mid(Messages.nmh, AxisNameNumber, 1)
            Else
                JikuNameHen = CStr(AxisNameNumber)
            End If
        ElseIf Hoko = 2 Then
            If AxisNameNumber <= 48 Then
                JikuNameHen = Mid(Messages.nmi, AxisNameNumber, 1)
            Else
                JikuNameHen = CStr(AxisNameNumber)
            End If
        ElseIf Hoko = 4 Then
            If AxisNameNumber <= 20 Then
                JikuNameHen = Mid(Messages.qjk, AxisNameNumber, 1)
            Else
                JikuNameHen = CStr(AxisNameNumber)
            End If
        ElseIf Hoko = 5 Then
            If AxisNameNumber <= 26 Then
                JikuNameHen = Mid(Messages.nmj, AxisNameNumber, 1)
            Else
                JikuNameHen = CStr(AxisNameNumber)
            End If
        ElseIf Hoko = 6 Then
            If AxisNameNumber <= 26 Then
                JikuNameHen = Mid(Messages.nmk, AxisNameNumber, 1)
            Else
                JikuNameHen = CStr(AxisNameNumber)
            End If
        End If
    End Sub
    Sub N1N2Keisan()
        Dim res8 As Single
        ' When the first value reads as 0, including text that Val cannot parse, the second value
        ' is copied across as is, with no truncation.
        If Val(KenkokuSetugo1(KeisanNo1, 10)) = 0 Then
            KenkokuSetugo1(KeisanNo1, 11) = KenkokuSetugo2(KeisanNo2, 10)
        Else
            If Val(KenkokuSetugo1(KeisanNo1, 10)) > 0 Then
                If Val(KenkokuSetugo2(KeisanNo2, 10)) > 0 Then
                    ' Each value is scaled by 100, nudged 0.001 away from zero and truncated,
                    ' which keeps two decimals. For example 1.237 gives Fix(123.701) = 123, so
                    ' 1.23, and -0.5 gives Fix(-50.001) = -50, so -0.5, making the sum 0.73. The
                    ' nudge keeps a value stored just under 0.29 from dropping to 0.28.
                    res8 = Fix(KenkokuSetugo1(KeisanNo1, 10) * 100 + 0.001) / 100 + Fix(KenkokuSetugo2(KeisanNo2, 10) * 100 + 0.001) / 100
                Else
                    res8 = Fix(KenkokuSetugo1(KeisanNo1, 10) * 100 + 0.001) / 100 + Fix(KenkokuSetugo2(KeisanNo2, 10) * 100 - 0.001) / 100
                End If
            ElseIf Val(KenkokuSetugo1(KeisanNo1, 10)) < 0 Then
                If Val(KenkokuSetugo2(KeisanNo2, 10)) > 0 Then
                    res8 = Fix(KenkokuSetugo1(KeisanNo1, 10) * 100 - 0.001) / 100 + Fix(KenkokuSetugo2(KeisanNo2, 10) * 100 + 0.001) / 100
                Else
                    res8 = Fix(KenkokuSetugo1(KeisanNo1, 10) * 100 - 0.001) / 100 + Fix(KenkokuSetugo2(KeisanNo2, 10) * 100 - 0.001) / 100
                End If
            End If
            ' A Single sum falling in the 0.01-wide band just below -0.15, -0.6, 1.05 or 4.2 is
            ' stored as that exact value. Any other sum is stored as computed.
            If res8 > -0.16F And res8 <= -0.15 Then
                KenkokuSetugo1(KeisanNo1, 11) = -0.15
            ElseIf res8 > -0.61 And res8 <= -0.6 Then
                KenkokuSetugo1(KeisanNo1, 11) = -0.6
            ElseIf res8 > 1.04 And res8 <= 1.05 Then
                KenkokuSetugo1(KeisanNo1, 11) = 1.05
            ElseIf res8 > 4.19F And res8 <= 4.2 Then
                KenkokuSetugo1(KeisanNo1, 11) = 4.2
            Else
                KenkokuSetugo1(KeisanNo1, 11) = res8
            End If
        End If
    End Sub

End Module
End Namespace
