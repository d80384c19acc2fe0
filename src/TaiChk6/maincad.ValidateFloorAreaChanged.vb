' Keeps per-floor area figures in SharedState in step with the form's floor-area spin controls and
' re-checks them against the matching Sum totals whenever one of those controls changes. The
' single handler reads a number from the sender through a late-bound property call and picks the
' floor and area category from it. It then stores that control's value, tints the control, and
' recomputes and shows that floor's TyokuSinseiMenseki figure. Finally it re-checks every stored
' figure against its total in a fixed floor order, cut short by Kaidate, and sets or clears
' CheckＤＦ床面積 and SharedState.TyokuYukaMensekiChk from the result.
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports System.IO.File
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One handler serves all seventeen floor-area controls, so the sender has to identify itself.
    ''' The property named by Messages.ilo() is read late-bound through CallByName, which needs
    ''' Option Strict Off. It must hold 0–5 for first-floor controls, 6–12 for second-floor controls
    ''' and 13–16 for third-floor controls. Any other value skips the per-floor update but still
    ''' runs the full consistency pass below.
    ''' </summary>
    Private Sub ValidateFloorAreaChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ThirdFloorExcludedUpDown.ValueChanged, _
        ThirdFloorAtriumUpDown.ValueChanged, ThirdFloorAtticUpDown.ValueChanged, ThirdFloorAreaUpDown.ValueChanged, _
        SecondFloorReplacedExcludedUpDown.ValueChanged, SecondFloorExcludedUpDown.ValueChanged, SecondFloorAtriumUpDown.ValueChanged, _
        SecondFloorOverhangUpDown.ValueChanged, SecondFloorBalconyUpDown.ValueChanged, SecondFloorAtticUpDown.ValueChanged, _
        SecondFloorAreaUpDown.ValueChanged, FirstFloorReplacedExcludedUpDown.ValueChanged, FirstFloorPorchUpDown.ValueChanged, _
        FirstFloorOverhangUpDown.ValueChanged, FirstFloorBalconyUpDown.ValueChanged, FirstFloorAtticUpDown.ValueChanged, _
        FirstFloorAreaUpDown.ValueChanged

        ' While UtiwakeYukaSiyoChk is set, nothing is stored, tinted or recomputed, and the
        ' CheckＤＦ床面積 flag keeps whatever state it already had.
        If SharedState.UtiwakeYukaSiyoChk Then Exit Sub

        ' The sender property is read again for each comparison and for the Select, so it must
        ' return the same number every time within one event.
        If CallByName(sender, Messages.ilo(), CallType.Get) >= 0 And CallByName(sender, Messages.ilo(), CallType.Get) <= 5 Then  '１階
            ' Cases 0–5 map to area, attic, balcony, overhang, porch and replaced-excluded, in
            ' that order. Each case follows the same pattern: it copies the control into its Tyoku
            ' slot, then tints only that control.
            Select Case CallByName(sender, Messages.ilo(), CallType.Get)
                Case 0
                    ' The control value is copied into TyokuYukaMenseki only when the matching
                    ' total is positive. If the total is zero or negative, the stored value keeps
                    ' whatever it held before, and that older value is what gets compared and
                    ' later re-checked.
                    If SharedState.SumYukaMenseki(1) > 0 Then
                        SharedState.TyokuYukaMenseki(1) = FirstFloorAreaUpDown.Value
                    End If
                    ' Floor area is compared to the raw total with a ±0.001 tolerance and no
                    ' truncation. A total of 45.678 matches only a control value strictly between
                    ' 45.677 and 45.679. A match gives white, and anything else gives the light
                    ' tint.
                    If SharedState.TyokuYukaMenseki(1) > SharedState.SumYukaMenseki(1) - 0.001 _
                        And SharedState.TyokuYukaMenseki(1) < SharedState.SumYukaMenseki(1) + 0.001 Then
                        FirstFloorAreaUpDown.BackColor = Color.White
                    Else
                        FirstFloorAreaUpDown.BackColor = Color.FromArgb(192, 255, 255)
                    End If
                Case 1
                    ' The attic figure is checked against the sum of two totals, SumKoyauraMenseki
                    ' and SumKoyauraSakujoMenseki, in both the guard and the comparison.
                    If SharedState.SumKoyauraMenseki(1) + SharedState.SumKoyauraSakujoMenseki(1) > 0 Then
                        SharedState.TyokuKoyaMenseki(1) = FirstFloorAtticUpDown.Value
                    End If
                    ' The total is truncated, not rounded, to two decimals by Fix(x*100)/100
                    ' before the ±0.001 comparison. For example, 10.2 + 3.459 = 13.659 becomes
                    ' Fix(1365.9) = 1365, which is 13.65. A control showing 13.65 turns white, and
                    ' 13.66 stays tinted.
                    If SharedState.TyokuKoyaMenseki(1) > Fix((SharedState.SumKoyauraMenseki(1) + SharedState.SumKoyauraSakujoMenseki(1)) * 100) / 100 - 0.001 _
                        And SharedState.TyokuKoyaMenseki(1) < Fix((SharedState.SumKoyauraMenseki(1) + SharedState.SumKoyauraSakujoMenseki(1)) * 100) / 100 + 0.001 Then
                        FirstFloorAtticUpDown.BackColor = Color.White
                    Else
                        FirstFloorAtticUpDown.BackColor = Color.FromArgb(192, 255, 255)
                    End If
                Case 2
                    If SharedState.SumBalMenseki(1) > 0 Then
                        SharedState.TyokuBalMenseki(1) = FirstFloorBalconyUpDown.Value
                    End If
                    ' Same two-decimal truncation as the attic case: a total of 7.899 compares as
                    ' 7.89.
                    If SharedState.TyokuBalMenseki(1) > Fix(SharedState.SumBalMenseki(1) * 100) / 100 - 0.001 _
                        And SharedState.TyokuBalMenseki(1) < Fix(SharedState.SumBalMenseki(1) * 100) / 100 + 0.001 Then
                        FirstFloorBalconyUpDown.BackColor = Color.White
                    Else
                        FirstFloorBalconyUpDown.BackColor = Color.FromArgb(192, 255, 255)
                    End If

                Case 3
                    If SharedState.SumOHMenseki(1) > 0 Then
                        SharedState.TyokuOHMenseki(1) = FirstFloorOverhangUpDown.Value
                    End If
                    If SharedState.TyokuOHMenseki(1) > Fix(SharedState.SumOHMenseki(1) * 100) / 100 - 0.001 _
                        And SharedState.TyokuOHMenseki(1) < Fix(SharedState.SumOHMenseki(1) * 100) / 100 + 0.001 Then
                        FirstFloorOverhangUpDown.BackColor = Color.White
                    Else
                        FirstFloorOverhangUpDown.BackColor = Color.FromArgb(192, 255, 255)
                    End If


                Case 4
                    If SharedState.SumPochMenseki(1) > 0 Then
                        SharedState.TyokuPochMenseki(1) = FirstFloorPorchUpDown.Value
                    End If
                    If SharedState.TyokuPochMenseki(1) > Fix(SharedState.SumPochMenseki(1) * 100) / 100 - 0.001 _
                        And SharedState.TyokuPochMenseki(1) < Fix(SharedState.SumPochMenseki(1) * 100) / 100 + 0.001 Then
                        FirstFloorPorchUpDown.BackColor = Color.White
                    Else
                        FirstFloorPorchUpDown.BackColor = Color.FromArgb(192, 255, 255)
                    End If


                ' Replaced-excluded is stored and tinted like the other categories. It only feeds
                ' the application area when YukamensekiKoryoChk is set.
                Case 5
                    If SharedState.SumKoryoHoseiMenseki(1) > 0 Then
                        SharedState.TyokuKoryoHoseiMenseki(1) = FirstFloorReplacedExcludedUpDown.Value
                    End If
                    If SharedState.TyokuKoryoHoseiMenseki(1) > Fix(SharedState.SumKoryoHoseiMenseki(1) * 100) / 100 - 0.001 _
                        And SharedState.TyokuKoryoHoseiMenseki(1) < Fix(SharedState.SumKoryoHoseiMenseki(1) * 100) / 100 + 0.001 Then
                        FirstFloorReplacedExcludedUpDown.BackColor = Color.White
                    Else
                        FirstFloorReplacedExcludedUpDown.BackColor = Color.FromArgb(192, 255, 255)
                    End If

            End Select
            ' The application area is built from the current control values, not the Tyoku array
            ' values. So a control whose total is zero, and which was therefore not stored above,
            ' still counts here.
            If SharedState.YukamensekiKoryoChk Then
                ' With YukamensekiKoryoChk set, replaced-excluded is added back. For example, area
                ' 60, balcony 2, attic 3, overhang 1, porch 1.5 and replaced-excluded 4 give
                ' 60−2−3−1−1.5+4 = 56.5.
                SharedState.TyokuSinseiMenseki(1) = Val(FirstFloorAreaUpDown.Value) - Val(FirstFloorBalconyUpDown.Value) - Val(FirstFloorAtticUpDown.Value) - Val(FirstFloorOverhangUpDown.Value) - Val(FirstFloorPorchUpDown.Value) + Val(FirstFloorReplacedExcludedUpDown.Value)


            Else

                ' Without the flag, the same four deductions apply and replaced-excluded is
                ' ignored, so the example above gives 52.5.
                SharedState.TyokuSinseiMenseki(1) = Val(FirstFloorAreaUpDown.Value) - Val(FirstFloorBalconyUpDown.Value) - Val(FirstFloorAtticUpDown.Value) - Val(FirstFloorOverhangUpDown.Value) - Val(FirstFloorPorchUpDown.Value)

            End If
            ' Only the label of the floor that was edited is refreshed. It uses the format string
            ' returned by Messages.ieo().
            Me.FirstFloorApplicationAreaLabel.Text = Format(SharedState.TyokuSinseiMenseki(1), Messages.ieo())


        ElseIf CallByName(sender, Messages.ilo(), CallType.Get) >= 6 And CallByName(sender, Messages.ilo(), CallType.Get) <= 12 Then '２階
            ' Cases 6–12 map to area, attic, balcony, overhang, atrium, excluded and
            ' replaced-excluded. Unlike the first floor, the second floor has atrium and excluded
            ' categories but no porch.
            Select Case CallByName(sender, Messages.ilo(), CallType.Get)
                Case 6
                    If SharedState.SumYukaMenseki(2) > 0 Then
                        SharedState.TyokuYukaMenseki(2) = SecondFloorAreaUpDown.Value
                    End If
                    ' As on the first floor, the floor-area total is compared untruncated, while
                    ' the other categories below use the two-decimal truncation.
                    If SharedState.TyokuYukaMenseki(2) > SharedState.SumYukaMenseki(2) - 0.001 _
                        And SharedState.TyokuYukaMenseki(2) < SharedState.SumYukaMenseki(2) + 0.001 Then
                        SecondFloorAreaUpDown.BackColor = Color.White
                    Else
                        SecondFloorAreaUpDown.BackColor = Color.FromArgb(192, 255, 255)
                    End If
                Case 7
                    If SharedState.SumKoyauraMenseki(2) + SharedState.SumKoyauraSakujoMenseki(2) > 0 Then
                        SharedState.TyokuKoyaMenseki(2) = SecondFloorAtticUpDown.Value
                    End If
                    If SharedState.TyokuKoyaMenseki(2) > Fix((SharedState.SumKoyauraMenseki(2) + SharedState.SumKoyauraSakujoMenseki(2)) * 100) / 100 - 0.001 _
                        And SharedState.TyokuKoyaMenseki(2) < Fix((SharedState.SumKoyauraMenseki(2) + SharedState.SumKoyauraSakujoMenseki(2)) * 100) / 100 + 0.001 Then
                        SecondFloorAtticUpDown.BackColor = Color.White
                    Else
                        SecondFloorAtticUpDown.BackColor = Color.FromArgb(192, 255, 255)
                    End If
                Case 8
                    If SharedState.SumBalMenseki(2) > 0 Then
                        SharedState.TyokuBalMenseki(2) = SecondFloorBalconyUpDown.Value
                    End If
                    If SharedState.TyokuBalMenseki(2) > Fix(SharedState.SumBalMenseki(2) * 100) / 100 - 0.001 _
                        And SharedState.TyokuBalMenseki(2) < Fix(SharedState.SumBalMenseki(2) * 100) / 100 + 0.001 Then
                        SecondFloorBalconyUpDown.BackColor = Color.White
                    Else
                        SecondFloorBalconyUpDown.BackColor = Color.FromArgb(192, 255, 255)
                    End If

                Case 9
                    If SharedState.SumOHMenseki(2) > 0 Then
                        SharedState.TyokuOHMenseki(2) = SecondFloorOverhangUpDown.Value
                    End If
                    If SharedState.TyokuOHMenseki(2) > Fix(SharedState.SumOHMenseki(2) * 100) / 100 - 0.001 _
                        And SharedState.TyokuOHMenseki(2) < Fix(SharedState.SumOHMenseki(2) * 100) / 100 + 0.001 Then
                        SecondFloorOverhangUpDown.BackColor = Color.White
                    Else
                        SecondFloorOverhangUpDown.BackColor = Color.FromArgb(192, 255, 255)
                    End If

                ' The atrium figure is compared against SumHukiMenseki(2), truncated to two
                ' decimals.
                Case 10
                    If SharedState.SumHukiMenseki(2) > 0 Then
                        SharedState.TyokuHukiMenseki(2) = SecondFloorAtriumUpDown.Value
                    End If
                    If SharedState.TyokuHukiMenseki(2) > Fix(SharedState.SumHukiMenseki(2) * 100) / 100 - 0.001 _
                        And SharedState.TyokuHukiMenseki(2) < Fix(SharedState.SumHukiMenseki(2) * 100) / 100 + 0.001 Then
                        SecondFloorAtriumUpDown.BackColor = Color.White
                    Else
                        SecondFloorAtriumUpDown.BackColor = Color.FromArgb(192, 255, 255)
                    End If
                ' Excluded and replaced-excluded are separate slots with separate totals:
                ' TyokuKoryoMenseki for case 11 and TyokuKoryoHoseiMenseki for case 12.
                Case 11
                    If SharedState.SumKoryoMenseki(2) > 0 Then
                        SharedState.TyokuKoryoMenseki(2) = SecondFloorExcludedUpDown.Value
                    End If
                    If SharedState.TyokuKoryoMenseki(2) > Fix(SharedState.SumKoryoMenseki(2) * 100) / 100 - 0.001 _
                        And SharedState.TyokuKoryoMenseki(2) < Fix(SharedState.SumKoryoMenseki(2) * 100) / 100 + 0.001 Then
                        SecondFloorExcludedUpDown.BackColor = Color.White
                    Else
                        SecondFloorExcludedUpDown.BackColor = Color.FromArgb(192, 255, 255)
                    End If
                Case 12
                    If SharedState.SumKoryoHoseiMenseki(2) > 0 Then
                        SharedState.TyokuKoryoHoseiMenseki(2) = SecondFloorReplacedExcludedUpDown.Value
                    End If
                    If SharedState.TyokuKoryoHoseiMenseki(2) > Fix(SharedState.SumKoryoHoseiMenseki(2) * 100) / 100 - 0.001 _
                        And SharedState.TyokuKoryoHoseiMenseki(2) < Fix(SharedState.SumKoryoHoseiMenseki(2) * 100) / 100 + 0.001 Then
                        SecondFloorReplacedExcludedUpDown.BackColor = Color.White
                    Else
                        SecondFloorReplacedExcludedUpDown.BackColor = Color.FromArgb(192, 255, 255)
                    End If
            End Select

            ' With YukamensekiKoryoChk set, the second-floor formula depends on Kaidate. Value 1
            ' subtracts the excluded area, and value 2 also adds replaced-excluded back. For any
            ' other Kaidate value, TyokuSinseiMenseki(2) is left unchanged, yet the label below is
            ' still rewritten from it.
            If SharedState.YukamensekiKoryoChk Then
                If SharedState.Kaidate = 1 Then
                    SharedState.TyokuSinseiMenseki(2) = Val(SecondFloorAreaUpDown.Value) - Val(SecondFloorExcludedUpDown.Value) - Val(SecondFloorBalconyUpDown.Value) - Val(SecondFloorAtticUpDown.Value) - Val(SecondFloorOverhangUpDown.Value) - Val(SecondFloorAtriumUpDown.Value)
                ElseIf SharedState.Kaidate = 2 Then
                    ' For example, area 50, excluded 5, balcony 2, attic 3, overhang 1, atrium 4
                    ' and replaced-excluded 2 give 50−5−2−3−1−4+2 = 37 here. With Kaidate = 1 they
                    ' give 35.
                    SharedState.TyokuSinseiMenseki(2) = Val(SecondFloorAreaUpDown.Value) - Val(SecondFloorExcludedUpDown.Value) - Val(SecondFloorBalconyUpDown.Value) - Val(SecondFloorAtticUpDown.Value) - Val(SecondFloorOverhangUpDown.Value) - Val(SecondFloorAtriumUpDown.Value) + Val(SecondFloorReplacedExcludedUpDown.Value)
                End If
            Else
                ' Without the flag, neither excluded nor replaced-excluded is used, so the example
                ' gives 50−2−3−1−4 = 40.
                SharedState.TyokuSinseiMenseki(2) = Val(SecondFloorAreaUpDown.Value) - Val(SecondFloorBalconyUpDown.Value) - Val(SecondFloorAtticUpDown.Value) - Val(SecondFloorOverhangUpDown.Value) - Val(SecondFloorAtriumUpDown.Value)
            End If
            Me.SecondFloorApplicationAreaLabel.Text = Format(SharedState.TyokuSinseiMenseki(2), Messages.ieo())


        ElseIf CallByName(sender, Messages.ilo(), CallType.Get) >= 13 And CallByName(sender, Messages.ilo(), CallType.Get) <= 16 Then '３階
            ' Cases 13–16 map to area, attic, atrium and excluded. The third floor has no balcony,
            ' overhang, porch or replaced-excluded slots.
            Select Case CallByName(sender, Messages.ilo(), CallType.Get)
                Case 13
                    If SharedState.SumYukaMenseki(3) > 0 Then
                        SharedState.TyokuYukaMenseki(3) = ThirdFloorAreaUpDown.Value
                    End If
                    If SharedState.TyokuYukaMenseki(3) > SharedState.SumYukaMenseki(3) - 0.001 _
                        And SharedState.TyokuYukaMenseki(3) < SharedState.SumYukaMenseki(3) + 0.001 Then
                        ThirdFloorAreaUpDown.BackColor = Color.White
                    Else
                        ThirdFloorAreaUpDown.BackColor = Color.FromArgb(192, 255, 255)
                    End If
                Case 14
                    If SharedState.SumKoyauraMenseki(3) + SharedState.SumKoyauraSakujoMenseki(3) > 0 Then
                        SharedState.TyokuKoyaMenseki(3) = ThirdFloorAtticUpDown.Value
                    End If
                    ' The attic check again uses the combined total of SumKoyauraMenseki and
                    ' SumKoyauraSakujoMenseki, truncated to two decimals.
                    If SharedState.TyokuKoyaMenseki(3) > Fix((SharedState.SumKoyauraMenseki(3) + SharedState.SumKoyauraSakujoMenseki(3)) * 100) / 100 - 0.001 _
                        And SharedState.TyokuKoyaMenseki(3) < Fix((SharedState.SumKoyauraMenseki(3) + SharedState.SumKoyauraSakujoMenseki(3)) * 100) / 100 + 0.001 Then
                        ThirdFloorAtticUpDown.BackColor = Color.White
                    Else
                        ThirdFloorAtticUpDown.BackColor = Color.FromArgb(192, 255, 255)
                    End If
                Case 15
                    If SharedState.SumHukiMenseki(3) > 0 Then
                        SharedState.TyokuHukiMenseki(3) = ThirdFloorAtriumUpDown.Value
                    End If
                    If SharedState.TyokuHukiMenseki(3) > Fix(SharedState.SumHukiMenseki(3) * 100) / 100 - 0.001 _
                        And SharedState.TyokuHukiMenseki(3) < Fix(SharedState.SumHukiMenseki(3) * 100) / 100 + 0.001 Then
                        ThirdFloorAtriumUpDown.BackColor = Color.White
                    Else
                        ThirdFloorAtriumUpDown.BackColor = Color.FromArgb(192, 255, 255)
                    End If
                Case 16
                    If SharedState.SumKoryoMenseki(3) > 0 Then
                        SharedState.TyokuKoryoMenseki(3) = ThirdFloorExcludedUpDown.Value
                    End If
                    If SharedState.TyokuKoryoMenseki(3) > Fix(SharedState.SumKoryoMenseki(3) * 100) / 100 - 0.001 _
                        And SharedState.TyokuKoryoMenseki(3) < Fix(SharedState.SumKoryoMenseki(3) * 100) / 100 + 0.001 Then
                        ThirdFloorExcludedUpDown.BackColor = Color.White
                    Else
                        ThirdFloorExcludedUpDown.BackColor = Color.FromArgb(192, 255, 255)
                    End If
            End Select
            If SharedState.YukamensekiKoryoChk Then
                ' On the third floor, the attic and atrium areas are always subtracted. The excluded
                ' area is subtracted only when YukamensekiKoryoChk is set.
                SharedState.TyokuSinseiMenseki(3) = Val(ThirdFloorAreaUpDown.Value) - Val(ThirdFloorExcludedUpDown.Value) - Val(ThirdFloorAtticUpDown.Value) - Val(ThirdFloorAtriumUpDown.Value)
            Else
                SharedState.TyokuSinseiMenseki(3) = Val(ThirdFloorAreaUpDown.Value) - Val(ThirdFloorAtticUpDown.Value) - Val(ThirdFloorAtriumUpDown.Value)
            End If

            ' As with the other floors, only this floor's label is refreshed, formatted with
            ' Messages.ieo().
            Me.ThirdFloorApplicationAreaLabel.Text = Format(SharedState.TyokuSinseiMenseki(3), Messages.ieo())

        End If

        ' The consistency pass re-checks stored Tyoku values, not control values, against their
        ' totals. It goes floor by floor, with the same tolerance and truncation as the tinting
        ' above. The empty Then branch means a match falls through to the next check. The first
        ' mismatch jumps to Enders, so later slots are not examined.
        If SharedState.TyokuYukaMenseki(1) > SharedState.SumYukaMenseki(1) - 0.001 _
            And SharedState.TyokuYukaMenseki(1) < SharedState.SumYukaMenseki(1) + 0.001 Then
        Else
            ' On any mismatch, the check box and the SharedState flag are both set, so the two
            ' stay in agreement.
            Me.CheckＤＦ床面積.Checked = True
            SharedState.TyokuYukaMensekiChk = True
            GoTo Enders
        End If
        ' The first-floor attic and porch checks come before the Kaidate test, so they run for
        ' every Kaidate value.
        If SharedState.TyokuKoyaMenseki(1) > Fix((SharedState.SumKoyauraMenseki(1) + SharedState.SumKoyauraSakujoMenseki(1)) * 100) / 100 - 0.001 _
            And SharedState.TyokuKoyaMenseki(1) < Fix((SharedState.SumKoyauraMenseki(1) + SharedState.SumKoyauraSakujoMenseki(1)) * 100) / 100 + 0.001 Then
        Else
            Me.CheckＤＦ床面積.Checked = True
            SharedState.TyokuYukaMensekiChk = True
            GoTo Enders
        End If

        If SharedState.TyokuPochMenseki(1) > Fix(SharedState.SumPochMenseki(1) * 100) / 100 - 0.001 _
                And SharedState.TyokuPochMenseki(1) < Fix(SharedState.SumPochMenseki(1) * 100) / 100 + 0.001 Then
        Else
            Me.CheckＤＦ床面積.Checked = True
            SharedState.TyokuYukaMensekiChk = True
            GoTo Enders
        End If

        ' When Kaidate is 0, passing the first-floor area, attic and porch checks is enough to
        ' clear the flag. Balcony, overhang and replaced-excluded, and every upper-floor slot, are
        ' then not examined.
        If SharedState.Kaidate = 0 Then GoTo 図


        ' From here on, the remaining first-floor categories and the second-floor area, attic,
        ' atrium and excluded slots are checked whenever Kaidate is not 0.
        If SharedState.TyokuBalMenseki(1) > Fix(SharedState.SumBalMenseki(1) * 100) / 100 - 0.001 _
            And SharedState.TyokuBalMenseki(1) < Fix(SharedState.SumBalMenseki(1) * 100) / 100 + 0.001 Then
        Else
            Me.CheckＤＦ床面積.Checked = True
            SharedState.TyokuYukaMensekiChk = True
            GoTo Enders
        End If


        If SharedState.TyokuOHMenseki(1) > Fix(SharedState.SumOHMenseki(1) * 100) / 100 - 0.001 _
            And SharedState.TyokuOHMenseki(1) < Fix(SharedState.SumOHMenseki(1) * 100) / 100 + 0.001 Then
        Else
            Me.CheckＤＦ床面積.Checked = True
            SharedState.TyokuYukaMensekiChk = True
            GoTo Enders
        End If
        If SharedState.TyokuKoryoHoseiMenseki(1) > Fix(SharedState.SumKoryoHoseiMenseki(1) * 100) / 100 - 0.001 _
            And SharedState.TyokuKoryoHoseiMenseki(1) < Fix(SharedState.SumKoryoHoseiMenseki(1) * 100) / 100 + 0.001 Then
        Else
            Me.CheckＤＦ床面積.Checked = True
            SharedState.TyokuYukaMensekiChk = True
            GoTo Enders
        End If
        If SharedState.TyokuYukaMenseki(2) > SharedState.SumYukaMenseki(2) - 0.001 _
            And SharedState.TyokuYukaMenseki(2) < SharedState.SumYukaMenseki(2) + 0.001 Then
        Else
            Me.CheckＤＦ床面積.Checked = True
            SharedState.TyokuYukaMensekiChk = True
            GoTo Enders
        End If

        If SharedState.TyokuKoyaMenseki(2) > Fix((SharedState.SumKoyauraMenseki(2) + SharedState.SumKoyauraSakujoMenseki(2)) * 100) / 100 - 0.001 _
            And SharedState.TyokuKoyaMenseki(2) < Fix((SharedState.SumKoyauraMenseki(2) + SharedState.SumKoyauraSakujoMenseki(2)) * 100) / 100 + 0.001 Then
        Else
            Me.CheckＤＦ床面積.Checked = True
            SharedState.TyokuYukaMensekiChk = True
            GoTo Enders
        End If

        If SharedState.TyokuHukiMenseki(2) > Fix(SharedState.SumHukiMenseki(2) * 100) / 100 - 0.001 _
            And SharedState.TyokuHukiMenseki(2) < Fix(SharedState.SumHukiMenseki(2) * 100) / 100 + 0.001 Then
        Else
            Me.CheckＤＦ床面積.Checked = True
            SharedState.TyokuYukaMensekiChk = True
            GoTo Enders
        End If

        If SharedState.TyokuKoryoMenseki(2) > Fix(SharedState.SumKoryoMenseki(2) * 100) / 100 - 0.001 _
            And SharedState.TyokuKoryoMenseki(2) < Fix(SharedState.SumKoryoMenseki(2) * 100) / 100 + 0.001 Then
        Else
            Me.CheckＤＦ床面積.Checked = True
            SharedState.TyokuYukaMensekiChk = True
            GoTo Enders
        End If
        ' When Kaidate is 1, checking stops after the second-floor excluded slot. The second-floor
        ' balcony, overhang and replaced-excluded slots and all third-floor slots are then
        ' ignored.
        If SharedState.Kaidate = 1 Then GoTo 図

        ' For any Kaidate other than 0 or 1, the rest of the second floor and all four third-floor
        ' slots must also match.
        If SharedState.TyokuBalMenseki(2) > Fix(SharedState.SumBalMenseki(2) * 100) / 100 - 0.001 _
            And SharedState.TyokuBalMenseki(2) < Fix(SharedState.SumBalMenseki(2) * 100) / 100 + 0.001 Then
        Else
            Me.CheckＤＦ床面積.Checked = True
            SharedState.TyokuYukaMensekiChk = True
            GoTo Enders
        End If

        If SharedState.TyokuOHMenseki(2) > Fix(SharedState.SumOHMenseki(2) * 100) / 100 - 0.001 _
                And SharedState.TyokuOHMenseki(2) < Fix(SharedState.SumOHMenseki(2) * 100) / 100 + 0.001 Then
        Else
            Me.CheckＤＦ床面積.Checked = True
            SharedState.TyokuYukaMensekiChk = True
            GoTo Enders
        End If

        If SharedState.TyokuKoryoHoseiMenseki(2) > Fix(SharedState.SumKoryoHoseiMenseki(2) * 100) / 100 - 0.001 _
            And SharedState.TyokuKoryoHoseiMenseki(2) < Fix(SharedState.SumKoryoHoseiMenseki(2) * 100) / 100 + 0.001 Then
        Else
            Me.CheckＤＦ床面積.Checked = True
            SharedState.TyokuYukaMensekiChk = True
            GoTo Enders
        End If
        ' The third-floor area is again compared without truncation, unlike the attic, atrium and
        ' excluded checks that follow.
        If SharedState.TyokuYukaMenseki(3) > SharedState.SumYukaMenseki(3) - 0.001 _
            And SharedState.TyokuYukaMenseki(3) < SharedState.SumYukaMenseki(3) + 0.001 Then
        Else
            Me.CheckＤＦ床面積.Checked = True
            SharedState.TyokuYukaMensekiChk = True
            GoTo Enders
        End If
        If SharedState.TyokuKoyaMenseki(3) > Fix((SharedState.SumKoyauraMenseki(3) + SharedState.SumKoyauraSakujoMenseki(3)) * 100) / 100 - 0.001 _
            And SharedState.TyokuKoyaMenseki(3) < Fix((SharedState.SumKoyauraMenseki(3) + SharedState.SumKoyauraSakujoMenseki(3)) * 100) / 100 + 0.001 Then
        Else
            Me.CheckＤＦ床面積.Checked = True
            SharedState.TyokuYukaMensekiChk = True
            GoTo Enders
        End If

        If SharedState.TyokuHukiMenseki(3) > Fix(SharedState.SumHukiMenseki(3) * 100) / 100 - 0.001 _
            And SharedState.TyokuHukiMenseki(3) < Fix(SharedState.SumHukiMenseki(3) * 100) / 100 + 0.001 Then
        Else
            Me.CheckＤＦ床面積.Checked = True
            SharedState.TyokuYukaMensekiChk = True
            GoTo Enders
        End If
        If SharedState.TyokuKoryoMenseki(3) > Fix(SharedState.SumKoryoMenseki(3) * 100) / 100 - 0.001 _
            And SharedState.TyokuKoryoMenseki(3) < Fix(SharedState.SumKoryoMenseki(3) * 100) / 100 + 0.001 Then
        Else
            Me.CheckＤＦ床面積.Checked = True
            SharedState.TyokuYukaMensekiChk = True
            GoTo Enders
        End If
図:
        ' This point is reached only when every slot examined for the current Kaidate matched. It
        ' clears both the check box and the SharedState flag.
        Me.CheckＤＦ床面積.Checked = False
        SharedState.TyokuYukaMensekiChk = False
        Me.CheckＤＦ床面積.Focus()
        ' The all-match path returns here, so UpdateSupportFloorLabels below runs only after a
        ' mismatch.
        Exit Sub

Enders:
        ' On a mismatch, the supporting labels are refreshed after the flag is set, so
        ' UpdateSupportFloorLabels already sees TyokuYukaMensekiChk as True.
        UpdateSupportFloorLabels()
        ' Both exit paths end by moving focus to CheckＤＦ床面積, away from the spin control that
        ' raised the event.
        Me.CheckＤＦ床面積.Focus()

    End Sub

End Class
End Namespace
