' Handles the two buttons of the wall-spec panel for the row at SelectedRow. The apply path splits
' each of three combo-box texts on MSG62 into a name and numbers stored in KabeYoso columns. It
' sets a reduction factor in column 7 from keywords in the second name and the checked radio
' button, then combines the three specs into totals capped by TaiShindan. Afterwards it
' recalculates, redraws, clears pending KabeTeigen data and CadData columns 40–42, and reapplies
' form inputs. Both buttons end by re-enabling the menus and controls, hiding the panel and
' restoring Panel5's scroll offset.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One handler serves both buttons; the branch is picked by each button's Tag, and all paths
    ''' share the UI restore at the end.
    ''' </summary>
    Private Sub ApplyWallSpecChanges(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button壁仕設新設定.Click, Button壁仕設新戻る.Click
        Dim Kabe As Single, Madoko As Single, HSKATA As Single, HSTURI As Single
        Dim i As Integer, j As Integer
        Dim B As String

        Dim MYMSG As String

        MYMSG = ""

        ' These start at zero so that a second spec matching none of the keyword tests below
        ' leaves Kabe at 0, which falls into the lowest band (Kabe < 3) when the factor is chosen.
        Kabe = 0
        Madoko = 0
        HSKATA = 0
        HSTURI = 0

        ' Tag 1 runs the whole apply path. Tag 2, like any other Tag value, skips to the menu and
        ' panel restore after End Select.
        Select Case sender.Tag
            Case Is = 1 '決定

                ' Pending KabeTeigen entries are thrown away with a warning before the spec
                ' changes, so nothing from the old spec survives. The loops assume all three
                ' arrays have at least 101 by 36 elements.
                If KabeTeigen1Count > 0 Or KabeTeigen2Count > 0 Or KabeTeigen3Count > 0 Then
                    MessageBox.Show(MSG4076, MSG63, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    KabeTeigen1Count = 0
                    KabeTeigen2Count = 0
                    KabeTeigen3Count = 0
                    For i = 0 To 100
                        For j = 0 To 35
                            KabeTeigen1(i, j) = ""
                            KabeTeigen2(i, j) = ""
                            KabeTeigen3(i, j) = ""
                        Next j
                    Next i
                End If

                ' InStr is 1-based and returns 0 when MSG62 is absent. Non-empty text without
                ' MSG62 matches neither branch and leaves the row's columns 0, 3 and 8 as they
                ' were. For example, "A" & MSG62 & "2.5" & MSG62 & "480" stores "A" in column 0,
                ' 2.5 in column 3 and "480" in column 8.
                If WallSpecCombo1.Text <> "" And InStr(WallSpecCombo1.Text, MSG62) > 0 Then
                    KabeYoso(SelectedRow, 0) = Trim(Microsoft.VisualBasic.Left(WallSpecCombo1.Text, InStr(WallSpecCombo1.Text, MSG62) - 1))
                    B = WallSpecCombo1.Text
                    B = Mid(WallSpecCombo1.Text, InStr(WallSpecCombo1.Text, MSG62) + 1)

                    If InStr(B, MSG62) > 0 Then
                        ' Val reads the leading numeric part and gives 0 for text that doesn't
                        ' start with a number. The rest after the second MSG62 goes into column 8
                        ' unparsed.
                        KabeYoso(SelectedRow, 3) = Val(Microsoft.VisualBasic.Left(B, InStr(B, MSG62) - 1))
                        KabeYoso(SelectedRow, 8) = Mid(B, InStr(B, MSG62) + 1)
                    Else
                        ' With only one separator, the whole rest is the first value and column 8
                        ' is not written.
                        KabeYoso(SelectedRow, 3) = Val(B)
                    End If

                ElseIf WallSpecCombo1.Text = "" Then
                    KabeYoso(SelectedRow, 0) = ""
                    KabeYoso(SelectedRow, 3) = 0
                    KabeYoso(SelectedRow, 8) = 0
                End If

                ' The second spec is parsed like the first into columns 1, 4 and 9. Column 1
                ' drives all of the keyword tests that follow.
                If WallSpecCombo2.Text <> "" And InStr(WallSpecCombo2.Text, MSG62) > 0 Then
                    KabeYoso(SelectedRow, 1) = Trim(Microsoft.VisualBasic.Left(WallSpecCombo2.Text, InStr(WallSpecCombo2.Text, MSG62) - 1))
                    B = WallSpecCombo2.Text
                    B = Mid(WallSpecCombo2.Text, InStr(WallSpecCombo2.Text, MSG62) + 1)

                    If InStr(B, MSG62) > 0 Then
                        KabeYoso(SelectedRow, 4) = Val(Microsoft.VisualBasic.Left(B, InStr(B, MSG62) - 1))
                        KabeYoso(SelectedRow, 9) = Mid(B, InStr(B, MSG62) + 1)
                    Else
                        KabeYoso(SelectedRow, 4) = Val(B)
                    End If

                ElseIf WallSpecCombo2.Text = "" Then
                    ' An empty second spec also clears the factor (column 7) and the radio code
                    ' (column 12). The jump skips the factor logic; with column 1 now empty, none
                    ' of the keyword tests after PASS34 match either.
                    KabeYoso(SelectedRow, 1) = ""
                    KabeYoso(SelectedRow, 4) = 0
                    KabeYoso(SelectedRow, 7) = 0
                    KabeYoso(SelectedRow, 9) = 0
                    KabeYoso(SelectedRow, 12) = 0
                    GoTo PASS34
                End If

                ' The factor logic runs only when the second name contains MSG72. Otherwise column
                ' 7 keeps its earlier value, and that value later decides between the plain sum
                ' and the factored total.
                If InStr(KabeYoso(SelectedRow, 1), MSG72) <> 0 Then

                    ' With MSG3009 present, the factor is fixed at 1, the reduction group is
                    ' locked, and WallSettingRadio is checked. None of the band logic below runs
                    ' for this case.
                    If InStr(KabeYoso(SelectedRow, 1), MSG72) > 0 And InStr(KabeYoso(SelectedRow, 1), MSG3009) > 0 Then
                        Group接合仕様低減.Enabled = False
                        WallSettingRadio.Checked = True
                        KabeYoso(SelectedRow, 7) = 1
                    Else
                        ' These two prompts may switch the checked radio button before the factor
                        ' is picked. If the user answers OK, the factor is read from the newly
                        ' checked button, so they must stay above the band selection.
                        If InStr(KabeYoso(SelectedRow, 1), MSG72) > 0 And InStr(KabeYoso(SelectedRow, 1), MSG67) > 0 And InStr(KabeYoso(SelectedRow, 1), MSG3003) > 0 Then
                            If WallSpecRadio1.Checked = True Then
                                If MessageBox.Show(MSG3007, MSG3008, MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.OK Then
                                    WallSpecRadio2.Checked = True
                                End If

                            End If
                        End If

                        If InStr(KabeYoso(SelectedRow, 1), MSG72) > 0 And InStr(KabeYoso(SelectedRow, 1), MSG2685) > 0 And InStr(KabeYoso(SelectedRow, 1), MSG3003) > 0 Then
                            If WallSpecRadio2.Checked = True Then
                                If MessageBox.Show(MSG3010, MSG3008, MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.OK Then
                                    WallSpecRadio1.Checked = True
                                End If

                            End If
                        End If

                        If InStr(KabeYoso(SelectedRow, 1), MSG72) > 0 Then

                            ' Kabe is set only when MSG3004 or MSG3005 is also present together
                            ' with one of MSG2684–MSG2686. MSG3005 gives double the Kabe of
                            ' MSG3004 for the same keyword (2.4 to 4.8, 3.2 to 6.4, 4.8 to 9.6).
                            If InStr(KabeYoso(SelectedRow, 1), MSG3004) > 0 Then
                                If InStr(KabeYoso(SelectedRow, 1), MSG2684) > 0 Then
                                    Kabe = 2.4
                                    Madoko = 480
                                ElseIf InStr(KabeYoso(SelectedRow, 1), MSG2685) > 0 Then
                                    Kabe = 3.2
                                    Madoko = 650
                                ElseIf InStr(KabeYoso(SelectedRow, 1), MSG2686) > 0 Then
                                    Kabe = 4.8
                                    Madoko = 830
                                End If
                            ElseIf InStr(KabeYoso(SelectedRow, 1), MSG3005) > 0 Then
                                If InStr(KabeYoso(SelectedRow, 1), MSG2684) > 0 Then
                                    Kabe = 4.8
                                    Madoko = 960
                                ElseIf InStr(KabeYoso(SelectedRow, 1), MSG2685) > 0 Then
                                    Kabe = 6.4
                                    Madoko = 1300
                                ElseIf InStr(KabeYoso(SelectedRow, 1), MSG2686) > 0 Then
                                    Kabe = 9.6
                                    Madoko = 1660
                                End If
                            End If

                        End If

                        If InStr(KabeYoso(SelectedRow, 1), MSG3006) > 0 Then '筋違を含む場合の加算値
                            If InStr(KabeYoso(SelectedRow, 1), MSG2687) > 0 Then
                                HSKATA = 2.4
                                HSTURI = 480
                            ElseIf InStr(KabeYoso(SelectedRow, 1), MSG2688) > 0 Then
                                HSKATA = 2.8
                                HSTURI = 560
                            ElseIf InStr(KabeYoso(SelectedRow, 1), MSG2689) > 0 Then
                                HSKATA = 3.5
                                HSTURI = 680
                            ElseIf InStr(KabeYoso(SelectedRow, 1), MSG2690) > 0 Then
                                HSKATA = 3.9
                                HSTURI = 750
                            End If
                        End If

                        ' Column 12 is reset first, so the final Else branch leaves it at 0 while
                        ' the radio branches store codes 1–4.
                        KabeYoso(SelectedRow, 12) = 0
                        ' Each radio button maps the three Kabe bands to factors. Radio1 gives 1,
                        ' 0.9 or 0.8, Radio2 gives 0.9, 0.8 or 0.7, and Radio3 gives 0.8, 0.7 or
                        ' 0.6. For example, Kabe 4.8 under Radio2 is in the band below 5, so
                        ' column 7 becomes 0.8.
                        If WallSpecRadio1.Checked = True Then
                            If Kabe < 3 Then
                                KabeYoso(SelectedRow, 7) = 1
                            ElseIf Kabe < 5 Then
                                KabeYoso(SelectedRow, 7) = 0.9
                            Else
                                KabeYoso(SelectedRow, 7) = 0.8
                            End If
                            ' HashiraTeigen for the row is set to 0, 1, 2 or 3 alongside the radio
                            ' code in column 12.
                            HashiraTeigen(SelectedRow) = 0
                            KabeYoso(SelectedRow, 12) = 1
                        ElseIf WallSpecRadio2.Checked = True Then
                            If Kabe < 3 Then
                                KabeYoso(SelectedRow, 7) = 0.9
                            ElseIf Kabe < 5 Then
                                KabeYoso(SelectedRow, 7) = 0.8
                            Else
                                KabeYoso(SelectedRow, 7) = 0.7
                            End If
                            HashiraTeigen(SelectedRow) = 1
                            KabeYoso(SelectedRow, 12) = 2
                        ElseIf WallSpecRadio3.Checked = True Then
                            If Kabe < 3 Then
                                KabeYoso(SelectedRow, 7) = 0.8
                            ElseIf Kabe < 5 Then
                                KabeYoso(SelectedRow, 7) = 0.7
                            Else
                                KabeYoso(SelectedRow, 7) = 0.6
                            End If
                            HashiraTeigen(SelectedRow) = 2
                            KabeYoso(SelectedRow, 12) = 3
                        ElseIf WallSettingRadio.Checked = True Then
                            HashiraTeigen(SelectedRow) = 3
                            KabeYoso(SelectedRow, 7) = 1
                            KabeYoso(SelectedRow, 12) = 4
                        Else
                            KabeYoso(SelectedRow, 7) = 1
                            HashiraTeigen(SelectedRow) = 3
                        End If

                    End If

                End If


' The empty-second-spec jump rejoins here. Columns 19 and 20 are written only when column 1
' contains one of MSG2687–MSG2690. Under TaiShindan 1, column 20 is always 0. Under TaiShindan 2,
' it pairs with column 19 as 2.4/480, 2.8/560, 3.5/680 or 3.9/750.
PASS34:
                If TaiShindan = 1 Then
                    If InStr(KabeYoso(SelectedRow, 1), MSG2687) > 0 Then
                        KabeYoso(SelectedRow, 19) = 2.4
                        KabeYoso(SelectedRow, 20) = 0
                    ElseIf InStr(KabeYoso(SelectedRow, 1), MSG2688) > 0 Then
                        KabeYoso(SelectedRow, 19) = 2.8
                        KabeYoso(SelectedRow, 20) = 0
                    ElseIf InStr(KabeYoso(SelectedRow, 1), MSG2689) > 0 Then
                        KabeYoso(SelectedRow, 19) = 3.5
                        KabeYoso(SelectedRow, 20) = 0
                    ElseIf InStr(KabeYoso(SelectedRow, 1), MSG2690) > 0 Then
                        KabeYoso(SelectedRow, 19) = 3.9
                        KabeYoso(SelectedRow, 20) = 0
                    End If
                ElseIf TaiShindan = 2 Then
                    If InStr(KabeYoso(SelectedRow, 1), MSG2687) > 0 Then
                        KabeYoso(SelectedRow, 19) = 2.4
                        KabeYoso(SelectedRow, 20) = 480
                    ElseIf InStr(KabeYoso(SelectedRow, 1), MSG2688) > 0 Then
                        KabeYoso(SelectedRow, 19) = 2.8
                        KabeYoso(SelectedRow, 20) = 560
                    ElseIf InStr(KabeYoso(SelectedRow, 1), MSG2689) > 0 Then
                        KabeYoso(SelectedRow, 19) = 3.5
                        KabeYoso(SelectedRow, 20) = 680
                    ElseIf InStr(KabeYoso(SelectedRow, 1), MSG2690) > 0 Then
                        KabeYoso(SelectedRow, 19) = 3.9
                        KabeYoso(SelectedRow, 20) = 750
                    End If
                End If

                ' The third spec is parsed like the first into columns 2, 5 and 10. An empty text
                ' clears those columns.
                If WallSpecCombo3.Text <> "" And InStr(WallSpecCombo3.Text, MSG62) > 0 Then
                    KabeYoso(SelectedRow, 2) = Trim(Microsoft.VisualBasic.Left(WallSpecCombo3.Text, InStr(WallSpecCombo3.Text, MSG62) - 1))
                    B = WallSpecCombo3.Text
                    B = Mid(WallSpecCombo3.Text, InStr(WallSpecCombo3.Text, MSG62) + 1)

                    If InStr(B, MSG62) > 0 Then
                        KabeYoso(SelectedRow, 5) = Val(Microsoft.VisualBasic.Left(B, InStr(B, MSG62) - 1))
                        KabeYoso(SelectedRow, 10) = Mid(B, InStr(B, MSG62) + 1)
                    Else
                        KabeYoso(SelectedRow, 5) = Val(B)
                    End If

                ElseIf WallSpecCombo3.Text = "" Then
                    KabeYoso(SelectedRow, 2) = ""
                    KabeYoso(SelectedRow, 5) = 0
                    KabeYoso(SelectedRow, 10) = 0
                End If

                ' A zero factor means the three first values are simply added. Column 13 then
                ' holds the second value minus the base tied to MSG2680–MSG2683, or the whole
                ' value for a plain MSG72 name.
                If Val(KabeYoso(SelectedRow, 7)) = 0 Then


                    KabeYoso(SelectedRow, 6) = Val(KabeYoso(SelectedRow, 3)) + Val(KabeYoso(SelectedRow, 4)) + Val(KabeYoso(SelectedRow, 5))
                    KabeYoso(SelectedRow, 7) = 0
                    If InStr(KabeYoso(SelectedRow, 1), MSG2680) > 0 Then
                        KabeYoso(SelectedRow, 13) = Val(KabeYoso(SelectedRow, 4)) - 2.4
                    ElseIf InStr(KabeYoso(SelectedRow, 1), MSG2681) > 0 Then
                        KabeYoso(SelectedRow, 13) = Val(KabeYoso(SelectedRow, 4)) - 2.8
                    ElseIf InStr(KabeYoso(SelectedRow, 1), MSG2682) > 0 Then
                        KabeYoso(SelectedRow, 13) = Val(KabeYoso(SelectedRow, 4)) - 3.5
                    ElseIf InStr(KabeYoso(SelectedRow, 1), MSG2683) > 0 Then
                        KabeYoso(SelectedRow, 13) = Val(KabeYoso(SelectedRow, 4)) - 3.9
                    ElseIf InStr(KabeYoso(SelectedRow, 1), MSG72) > 0 Then
                        KabeYoso(SelectedRow, 13) = Val(KabeYoso(SelectedRow, 4))
                    Else
                        KabeYoso(SelectedRow, 13) = 0
                    End If
                Else
                    If InStr(KabeYoso(SelectedRow, 1), MSG2680) > 0 Then
                        ' Only the part of the second value above the base is scaled by the
                        ' factor. For example, with column 3 at 1.0, column 4 at 5.0, column 5 at
                        ' 0.5 and factor 0.9: 1.0 + 2.4 + 2.6 × 0.9 + 0.5 = 6.24. The ×100, +0.01,
                        ' Fix, /100 steps truncate to two decimals, and the 0.01 keeps a float
                        ' result such as 623.999 from dropping to 6.23.
                        KabeYoso(SelectedRow, 6) = Fix((Val(KabeYoso(SelectedRow, 3)) + 2.4 + (Val(KabeYoso(SelectedRow, 4)) - 2.4) * Val(KabeYoso(SelectedRow, 7)) + Val(KabeYoso(SelectedRow, 5))) * 100 + 0.01) / 100
                        KabeYoso(SelectedRow, 13) = Fix(((Val(KabeYoso(SelectedRow, 4)) - 2.4)) * Val(KabeYoso(SelectedRow, 7)) * 100 + 0.01) / 100
                    ElseIf InStr(KabeYoso(SelectedRow, 1), MSG2681) > 0 Then
                        KabeYoso(SelectedRow, 6) = Fix((Val(KabeYoso(SelectedRow, 3)) + 2.8 + (Val(KabeYoso(SelectedRow, 4)) - 2.8) * Val(KabeYoso(SelectedRow, 7)) + Val(KabeYoso(SelectedRow, 5))) * 100 + 0.01) / 100
                        KabeYoso(SelectedRow, 13) = Fix(((Val(KabeYoso(SelectedRow, 4)) - 2.8)) * Val(KabeYoso(SelectedRow, 7)) * 100 + 0.01) / 100
                    ElseIf InStr(KabeYoso(SelectedRow, 1), MSG2682) > 0 Then
                        KabeYoso(SelectedRow, 6) = Fix((Val(KabeYoso(SelectedRow, 3)) + 3.5 + (Val(KabeYoso(SelectedRow, 4)) - 3.5) * Val(KabeYoso(SelectedRow, 7)) + Val(KabeYoso(SelectedRow, 5))) * 100 + 0.01) / 100
                        KabeYoso(SelectedRow, 13) = Fix(((Val(KabeYoso(SelectedRow, 4)) - 3.5)) * Val(KabeYoso(SelectedRow, 7)) * 100 + 0.01) / 100

                    ElseIf InStr(KabeYoso(SelectedRow, 1), MSG2683) > 0 Then
                        KabeYoso(SelectedRow, 6) = Fix((Val(KabeYoso(SelectedRow, 3)) + 3.9 + (Val(KabeYoso(SelectedRow, 4)) - 3.9) * Val(KabeYoso(SelectedRow, 7)) + Val(KabeYoso(SelectedRow, 5))) * 100 + 0.01) / 100
                        KabeYoso(SelectedRow, 13) = Fix(((Val(KabeYoso(SelectedRow, 4)) - 3.9)) * Val(KabeYoso(SelectedRow, 7)) * 100 + 0.01) / 100
                    ElseIf InStr(KabeYoso(SelectedRow, 1), MSG72) > 0 Then
                        ' With MSG72 but none of the based keywords, the whole second value is
                        ' scaled. For example, 1.0 + 3.0 × 0.8 + 0 = 3.4.
                        KabeYoso(SelectedRow, 6) = Fix((Val(KabeYoso(SelectedRow, 3)) + Val(KabeYoso(SelectedRow, 4)) * Val(KabeYoso(SelectedRow, 7)) + Val(KabeYoso(SelectedRow, 5))) * 100 + 0.01) / 100
                        KabeYoso(SelectedRow, 13) = Fix((Val(KabeYoso(SelectedRow, 4)) * Val(KabeYoso(SelectedRow, 7))) * 100 + 0.01) / 100
                    Else
                        KabeYoso(SelectedRow, 6) = Val(KabeYoso(SelectedRow, 3)) + Val(KabeYoso(SelectedRow, 4)) + Val(KabeYoso(SelectedRow, 5))
                        KabeYoso(SelectedRow, 13) = 0
                    End If

                End If

                ' Column 18 keeps the uncapped total, because column 6 may be clamped in the next
                ' steps.
                KabeYoso(SelectedRow, 18) = KabeYoso(SelectedRow, 6)


                ' TaiShindan 1 caps the total at 10 and TaiShindan 2 caps it at 14. Other modes
                ' leave it uncapped.
                If TaiShindan = 1 And KabeYoso(SelectedRow, 6) > 10 Then
                    KabeYoso(SelectedRow, 6) = 10
                End If

                If TaiShindan = 2 Then

                    If KabeYoso(SelectedRow, 6) > 14 Then
                        KabeYoso(SelectedRow, 6) = 14
                    End If

                    ' The second set of values (columns 8–10) is combined only in TaiShindan 2,
                    ' using the same base-and-factor rule with whole-number truncation. For
                    ' example, with 100, 1300 and 50, MSG2680 and factor 0.8: 100 + 480 + 820 ×
                    ' 0.8 + 0.01 + 50 truncates to 1286, and column 15 becomes 656.
                    If Val(KabeYoso(SelectedRow, 7)) = 0 Then

                        KabeYoso(SelectedRow, 11) = Val(KabeYoso(SelectedRow, 8)) + Val(KabeYoso(SelectedRow, 9)) + Val(KabeYoso(SelectedRow, 10))

                        If (InStr(KabeYoso(SelectedRow, 1), MSG2680) > 0) Then
                            KabeYoso(SelectedRow, 15) = Val(KabeYoso(SelectedRow, 9)) - 480
                        ElseIf (InStr(KabeYoso(SelectedRow, 1), MSG2681) > 0) Then
                            KabeYoso(SelectedRow, 15) = Val(KabeYoso(SelectedRow, 9)) - 560
                        ElseIf (InStr(KabeYoso(SelectedRow, 1), MSG2682) > 0) Then
                            KabeYoso(SelectedRow, 15) = Val(KabeYoso(SelectedRow, 9)) - 680
                        ElseIf (InStr(KabeYoso(SelectedRow, 1), MSG2683) > 0) Then
                            KabeYoso(SelectedRow, 15) = Val(KabeYoso(SelectedRow, 9)) - 750
                        ElseIf (InStr(KabeYoso(SelectedRow, 1), MSG72) > 0) Then
                            KabeYoso(SelectedRow, 15) = KabeYoso(SelectedRow, 9)
                        Else
                            KabeYoso(SelectedRow, 15) = 0
                        End If

                    Else
                        If (InStr(KabeYoso(SelectedRow, 1), MSG2680) > 0) Then
                            KabeYoso(SelectedRow, 11) = Fix((Val(KabeYoso(SelectedRow, 8)) + 480 + ((Val(KabeYoso(SelectedRow, 9))) - 480) * Val(KabeYoso(SelectedRow, 7)) + 0.01) + ((Val(KabeYoso(SelectedRow, 10)))))
                            KabeYoso(SelectedRow, 15) = Fix(((Val(KabeYoso(SelectedRow, 9)) - 480) * Val(KabeYoso(SelectedRow, 7)) + 0.01))
                        ElseIf (InStr(KabeYoso(SelectedRow, 1), MSG2681) > 0) Then
                            KabeYoso(SelectedRow, 11) = Fix((Val(KabeYoso(SelectedRow, 8)) + 560 + ((Val(KabeYoso(SelectedRow, 9))) - 560) * Val(KabeYoso(SelectedRow, 7)) + 0.01) + ((Val(KabeYoso(SelectedRow, 10)))))
                            KabeYoso(SelectedRow, 15) = Fix(((Val(KabeYoso(SelectedRow, 9)) - 560) * Val(KabeYoso(SelectedRow, 7)) + 0.01))
                        ElseIf (InStr(KabeYoso(SelectedRow, 1), MSG2682) > 0) Then
                            KabeYoso(SelectedRow, 11) = Fix((Val(KabeYoso(SelectedRow, 8)) + 680 + ((Val(KabeYoso(SelectedRow, 9))) - 680) * Val(KabeYoso(SelectedRow, 7)) + 0.01) + ((Val(KabeYoso(SelectedRow, 10)))))
                            KabeYoso(SelectedRow, 15) = Fix(((Val(KabeYoso(SelectedRow, 9)) - 680) * Val(KabeYoso(SelectedRow, 7)) + 0.01))
                        ElseIf (InStr(KabeYoso(SelectedRow, 1), MSG2683) > 0) Then
                            KabeYoso(SelectedRow, 11) = Fix((Val(KabeYoso(SelectedRow, 8)) + 750 + ((Val(KabeYoso(SelectedRow, 9))) - 750) * Val(KabeYoso(SelectedRow, 7)) + 0.01) + ((Val(KabeYoso(SelectedRow, 10)))))
                            KabeYoso(SelectedRow, 15) = Fix(((Val(KabeYoso(SelectedRow, 9)) - 750) * Val(KabeYoso(SelectedRow, 7)) + 0.01))
                        ElseIf (InStr(KabeYoso(SelectedRow, 1), MSG72) > 0) Then
                            KabeYoso(SelectedRow, 11) = Fix((Val(KabeYoso(SelectedRow, 8)) + ((Val(KabeYoso(SelectedRow, 9))) * Val(KabeYoso(SelectedRow, 7)) + 0.01) + (Val(KabeYoso(SelectedRow, 10)))))
                            KabeYoso(SelectedRow, 15) = Fix((((Val(KabeYoso(SelectedRow, 9))) * Val(KabeYoso(SelectedRow, 7)) + 0.01)))
                        Else
                            KabeYoso(SelectedRow, 11) = Fix(Val(KabeYoso(SelectedRow, 8)) + (Val(KabeYoso(SelectedRow, 9))) + ((Val(KabeYoso(SelectedRow, 10)))))
                            KabeYoso(SelectedRow, 15) = 0
                        End If
                    End If

                End If

                ' Under TaiShindan 1, columns 8–11 are zeroed after use, so only the first set of
                ' values is kept for this mode.
                If TaiShindan = 1 Then
                    KabeYoso(SelectedRow, 8) = 0
                    KabeYoso(SelectedRow, 9) = 0
                    KabeYoso(SelectedRow, 10) = 0
                    KabeYoso(SelectedRow, 11) = 0
                End If
                ' The flag is set before the recalculation and redraw calls, which run on the row
                ' just updated.
                _useManualRow = 1
                CalculateRowScores()
                DrawDiagnosisSheet()

                ' The counts were zeroed at the start of this path, so a non-zero count here can
                ' only come from the recalculation or redraw calls.
                If KabeTeigen1Count > 0 Or KabeTeigen2Count > 0 Or KabeTeigen3Count > 0 Then
                    MessageBox.Show(MSG4078, MSG77, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End If

                ' All KabeTeigen data is cleared again after the message, so nothing pending
                ' survives the apply.
                KabeSujiHoseiChk = False
                For i = 0 To 100
                    For j = 0 To 35
                        KabeTeigen1(i, j) = ""
                        KabeTeigen2(i, j) = ""
                        KabeTeigen3(i, j) = ""
                    Next j
                Next i
                KabeTeigen1Count = 0
                KabeTeigen2Count = 0
                KabeTeigen3Count = 0

                ' Only CadData rows 1 to LineCount are scanned, and only rows whose column 0 is 4
                ' have columns 40–42 reset.
                If LineCount > 0 Then
                    For i = 1 To LineCount
                        If CadData(i, 0) = 4 Then
                            CadData(i, 40) = 0
                            CadData(i, 41) = 0
                            CadData(i, 42) = 0
                        End If
                    Next i
                End If
                ' Walls already drawn with this spec take its new strength (CadData columns 14, 15, ...).
                _isCalculating = True : ApplyFormInputs() : _isCalculating = False

            ' This path changes no data and only falls through to the restore below.
            Case Is = 2 '戻る

        End Select
        ファイルToolStripMenuItem.Enabled = True
        ' The history and second view menus come back only under their own conditions. The other
        ' menus, groups, toolbar and tabs are always re-enabled.
        If KOJIFOLDACount > 0 Then
            読込履歴ToolStripMenuItem.Enabled = True
        End If

        編集ToolStripMenuItem.Enabled = True
        表示ToolStripMenuItem.Enabled = True
        If KanaKeisanCHK = 1 Then
            表示２ToolStripMenuItem.Enabled = True
        End If

        印刷ToolStripMenuItem.Enabled = True
        環境設定ToolStripMenuItem.Enabled = True
        ヘルプToolStripMenuItem.Enabled = True
        GroupBox1.Enabled = True
        GroupBox2.Enabled = True
        ' Pending window messages are processed between enabling the group boxes and enabling the
        ' toolbar and tabs.
        System.Windows.Forms.Application.DoEvents()
        ToolStrip1.Enabled = True
        TabControl1.Enabled = True

        ' The vertical scroll offset is read before Panel特殊壁 is selected, because selecting a
        ' control can scroll its container. Reapplying the saved offset afterwards keeps the view
        ' where it was.
        Panel壁仕様設定新.Visible = False
        Dim DPos As Single
        DPos = Panel5.VerticalScroll.Value
        Panel特殊壁.Select()
        Panel5.AutoScrollPosition = New System.Drawing.Point(0, DPos)
    End Sub

End Class
End Namespace
