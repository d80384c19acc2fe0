' Keeps the survey form's dependent inputs consistent with the options that control them. Each
' handler reacts to CheckedChanged on a check box or a radio group. When the controlling option is
' selected, it enables the follow-up text boxes, labels, check boxes or group boxes; otherwise it
' empties or unchecks them and then disables them. Every handler first sets the shared flag
' StructuralCalc.SharedState.HozonCHK to True, so any change to these options is recorded,
' including one that deselects. None of the controls these handlers modify is itself a trigger for
' another of these handlers, so they never set each other off.
Namespace TaiChk6
Partial Public Class SankozuSansyo
    Inherits Form

    ''' <summary>
    ''' Check調査屋根材５ gates the free-text roof material box. Checked makes Text調査屋根材 editable;
    ''' unchecked wipes the text and locks the box. A value typed earlier does not survive
    ''' withdrawing the option, and re-checking later gives an empty box.
    ''' </summary>
    Private Sub ToggleRoofMaterialInput(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check調査屋根材５.CheckedChanged
        ' Set before the branch so that unchecking also marks the shared state, even when the only
        ' effect is clearing a box that was already empty.
        StructuralCalc.SharedState.HozonCHK = True
        If Check調査屋根材５.Checked = True Then
            Text調査屋根材.Enabled = True
        Else
            ' The text is cleared in the same step as disabling, so a disabled box never holds
            ' text the user can no longer edit or see as active.
            Text調査屋根材.Text = ""
            Text調査屋根材.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same gate as the roof handler, here for the wall material: Check調査外壁材７ controls Text調査外壁材.
    ''' The text is emptied whenever the check is removed.
    ''' </summary>
    Private Sub ToggleWallMaterialInput(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check調査外壁材７.CheckedChanged
        StructuralCalc.SharedState.HozonCHK = True
        If Check調査外壁材７.Checked = True Then
            Text調査外壁材.Enabled = True
        Else
            ' Clearing first means that re-checking Check調査外壁材７ re-enables an empty box rather
            ' than the earlier entry.
            Text調査外壁材.Text = ""
            Text調査外壁材.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same gate for the gutter material: Check調査樋材３ controls Text調査樋材. Unchecking discards the
    ''' typed text before the box is locked.
    ''' </summary>
    Private Sub ToggleGutterMaterialInput(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check調査樋材３.CheckedChanged
        StructuralCalc.SharedState.HozonCHK = True
        If Check調査樋材３.Checked = True Then
            Text調査樋材.Enabled = True
        Else
            Text調査樋材.Text = ""
            Text調査樋材.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Wired to all three AxisJointRadio1x buttons. One click on another option raises
    ''' CheckedChanged for both the button losing the mark and the one gaining it, so this usually
    ''' runs twice. Because it tests the buttons' current Checked values instead of sender, both
    ''' runs end in the same state. If none of 11 to 13 is checked, neither branch runs and
    ''' GroupBox29 keeps its current state.
    ''' </summary>
    Private Sub ApplyAxisJointRadioState(ByVal sender As Object, ByVal e As System.EventArgs) Handles AxisJointRadio13.CheckedChanged, AxisJointRadio12.CheckedChanged, AxisJointRadio11.CheckedChanged
        StructuralCalc.SharedState.HozonCHK = True
        If AxisJointRadio11.Checked = True Then
            GroupBox29.Enabled = True
            ' Selecting 11 always forces AxisJointRadio24 as the chosen sub-option. Example: pick
            ' 11, change to 22, switch to 12 (21 to 24 all cleared), then back to 11; 24 is
            ' selected, not 22.
            AxisJointRadio24.Checked = True
        ElseIf AxisJointRadio12.Checked = True Or AxisJointRadio13.Checked = True Then
            ' Disabling a WinForms container also disables the controls placed inside it. The
            ' explicit unchecks that follow leave none of 21 to 24 selected while 12 or 13 is in
            ' effect.
            GroupBox29.Enabled = False
            AxisJointRadio21.Checked = False
            AxisJointRadio22.Checked = False
            AxisJointRadio23.Checked = False
            AxisJointRadio24.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the axis-joint group, for RadioFireBrace11 to 13. Option 11 enables
    ''' GroupBox34 and defaults to sub-option 22. Options 12 and 13 disable the box and clear both
    ''' sub-options. With no option checked, nothing changes.
    ''' </summary>
    Private Sub ApplyBraceRadioState(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioFireBrace13.CheckedChanged, RadioFireBrace12.CheckedChanged, RadioFireBrace11.CheckedChanged
        StructuralCalc.SharedState.HozonCHK = True
        If RadioFireBrace11.Checked = True Then
            GroupBox34.Enabled = True
            ' Example: with 11 selected, the user picks 21; moving to 13 clears both; returning to
            ' 11 selects 22 again, not 21.
            RadioFireBrace22.Checked = True
        ElseIf RadioFireBrace12.Checked = True Or RadioFireBrace13.Checked = True Then
            ' Only two sub-options exist in this group, so clearing 21 and 22 leaves it with no
            ' selection at all.
            GroupBox34.Enabled = False
            RadioFireBrace21.Checked = False
            RadioFireBrace22.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Two-way choice. RadioAtrium1 opens the two dimension boxes and their four captions;
    ''' RadioAtrium2 empties and locks them. The handler is attached to both buttons and reads their
    ''' current states, so the duplicate event raised by one switch repeats the same outcome.
    ''' </summary>
    Private Sub ToggleAtriumInputs(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioAtrium2.CheckedChanged, RadioAtrium1.CheckedChanged
        StructuralCalc.SharedState.HozonCHK = True
        If RadioAtrium1.Checked = True Then
            Text調査吹抜縦.Enabled = True
            Text調査吹抜横.Enabled = True
            ' The labels are enabled together with the boxes so that the captions and units match
            ' the editability of the fields beside them.
            Label89.Enabled = True
            Label90.Enabled = True
            Label91.Enabled = True
            Label92.Enabled = True
        ElseIf RadioAtrium2.Checked = True Then
            ' Both dimensions are wiped before locking. Otherwise earlier figures would remain in
            ' disabled boxes and still be readable through their Text properties.
            Text調査吹抜縦.Text = ""
            Text調査吹抜横.Text = ""
            Text調査吹抜縦.Enabled = False
            Text調査吹抜横.Enabled = False
            Label89.Enabled = False
            Label90.Enabled = False
            Label91.Enabled = False
            Label92.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Option 1 of the three RadioInterviewBrace buttons enables Text聞取筋１, Text聞取筋２ and Labels 99,
    ''' 100 and 102; options 2 and 3 clear and disable them. The label numbers are not a contiguous
    ''' range: 101 and 104 belong to the plaster handler, and 103 and 105 to the other-item handler.
    ''' Edit by name, not by range.
    ''' </summary>
    Private Sub ToggleHearingReinforcementInputs(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioInterviewBrace3.CheckedChanged, RadioInterviewBrace2.CheckedChanged, RadioInterviewBrace1.CheckedChanged
        StructuralCalc.SharedState.HozonCHK = True
        If RadioInterviewBrace1.Checked = True Then
            Text聞取筋１.Enabled = True
            Text聞取筋２.Enabled = True
            Label99.Enabled = True
            Label100.Enabled = True
            Label102.Enabled = True
        ElseIf RadioInterviewBrace2.Checked = True Or RadioInterviewBrace3.Checked = True Then
            ' Both text boxes are emptied before being disabled, so switching away from option 1
            ' discards both entries together and never just one.
            Text聞取筋１.Text = ""
            Text聞取筋２.Text = ""
            Text聞取筋１.Enabled = False
            Text聞取筋２.Enabled = False
            Label99.Enabled = False
            Label100.Enabled = False
            Label102.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Three-way choice for the plaster entry. Radio聞取土塗１ enables the thickness box Text聞取土塗厚 with
    ''' Labels 101 and 104; options 2 and 3 blank and lock it. If all three are unchecked, the box
    ''' keeps its current state.
    ''' </summary>
    Private Sub ToggleHearingPlasterInput(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Radio聞取土塗３.CheckedChanged, Radio聞取土塗２.CheckedChanged, Radio聞取土塗１.CheckedChanged
        StructuralCalc.SharedState.HozonCHK = True
        If Radio聞取土塗１.Checked = True Then
            Text聞取土塗厚.Enabled = True
            Label101.Enabled = True
            Label104.Enabled = True
        ElseIf Radio聞取土塗２.Checked = True Or Radio聞取土塗３.Checked = True Then
            ' Clearing the thickness here means a value typed under option 1 is dropped as soon as
            ' option 2 or 3 is chosen. Returning to option 1 starts from an empty box.
            Text聞取土塗厚.Text = ""
            Text聞取土塗厚.Enabled = False
            Label101.Enabled = False
            Label104.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Single check box gating a free-text entry. CheckInterviewOther7 enables Text聞取他 with Labels
    ''' 103 and 105; unchecking empties the text and greys out all three.
    ''' </summary>
    Private Sub ToggleHearingOtherInput(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckInterviewOther7.CheckedChanged
        StructuralCalc.SharedState.HozonCHK = True
        If CheckInterviewOther7.Checked = True Then
            Text聞取他.Enabled = True
            Label103.Enabled = True
            Label105.Enabled = True
        Else
            Text聞取他.Text = ""
            Text聞取他.Enabled = False
            Label103.Enabled = False
            Label105.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Parent/child check boxes: AgedStorageCheck10 governs five children, 11 to 15. Checked, the
    ''' children become editable and keep whatever ticks they have. Unchecked, every child is
    ''' unticked and then disabled. After the parent has been cleared, no child is left ticked.
    ''' </summary>
    Private Sub ToggleOldExteriorChecks10(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AgedStorageCheck10.CheckedChanged
        StructuralCalc.SharedState.HozonCHK = True
        If AgedStorageCheck10.Checked = True Then
            AgedStorageCheck11.Enabled = True
            AgedStorageCheck12.Enabled = True
            AgedStorageCheck13.Enabled = True
            AgedStorageCheck14.Enabled = True
            AgedStorageCheck15.Enabled = True
        Else
            ' Unticking comes before disabling so the group ends empty. Re-checking 10 later only
            ' re-enables the children and does not restore earlier ticks.
            AgedStorageCheck11.Checked = False
            AgedStorageCheck12.Checked = False
            AgedStorageCheck13.Checked = False
            AgedStorageCheck14.Checked = False
            AgedStorageCheck15.Checked = False
            AgedStorageCheck11.Enabled = False
            AgedStorageCheck12.Enabled = False
            AgedStorageCheck13.Enabled = False
            AgedStorageCheck14.Enabled = False
            AgedStorageCheck15.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same parent/child rule for AgedStorageCheck20, which has four children, 21 to 24.
    ''' </summary>
    Private Sub ToggleOldExteriorChecks20(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AgedStorageCheck20.CheckedChanged
        StructuralCalc.SharedState.HozonCHK = True
        If AgedStorageCheck20.Checked = True Then
            AgedStorageCheck21.Enabled = True
            AgedStorageCheck22.Enabled = True
            AgedStorageCheck23.Enabled = True
            AgedStorageCheck24.Enabled = True
        Else
            AgedStorageCheck21.Checked = False
            AgedStorageCheck22.Checked = False
            AgedStorageCheck23.Checked = False
            AgedStorageCheck24.Checked = False
            AgedStorageCheck21.Enabled = False
            AgedStorageCheck22.Enabled = False
            AgedStorageCheck23.Enabled = False
            AgedStorageCheck24.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same rule for AgedStorageCheck30 and its five children, 31 to 35.
    ''' </summary>
    Private Sub ToggleOldExteriorChecks30(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AgedStorageCheck30.CheckedChanged
        StructuralCalc.SharedState.HozonCHK = True
        If AgedStorageCheck30.Checked = True Then
            AgedStorageCheck31.Enabled = True
            AgedStorageCheck32.Enabled = True
            AgedStorageCheck33.Enabled = True
            AgedStorageCheck34.Enabled = True
            AgedStorageCheck35.Enabled = True
        Else
            AgedStorageCheck31.Checked = False
            AgedStorageCheck32.Checked = False
            AgedStorageCheck33.Checked = False
            AgedStorageCheck34.Checked = False
            AgedStorageCheck35.Checked = False
            AgedStorageCheck31.Enabled = False
            AgedStorageCheck32.Enabled = False
            AgedStorageCheck33.Enabled = False
            AgedStorageCheck34.Enabled = False
            AgedStorageCheck35.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same rule for AgedStorageCheck40 and its five children, 41 to 45.
    ''' </summary>
    Private Sub ToggleOldExteriorChecks40(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AgedStorageCheck40.CheckedChanged
        StructuralCalc.SharedState.HozonCHK = True
        If AgedStorageCheck40.Checked = True Then
            AgedStorageCheck41.Enabled = True
            AgedStorageCheck42.Enabled = True
            AgedStorageCheck43.Enabled = True
            AgedStorageCheck44.Enabled = True
            AgedStorageCheck45.Enabled = True
        Else
            AgedStorageCheck41.Checked = False
            AgedStorageCheck42.Checked = False
            AgedStorageCheck43.Checked = False
            AgedStorageCheck44.Checked = False
            AgedStorageCheck45.Checked = False
            AgedStorageCheck41.Enabled = False
            AgedStorageCheck42.Enabled = False
            AgedStorageCheck43.Enabled = False
            AgedStorageCheck44.Enabled = False
            AgedStorageCheck45.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same rule for AgedStorageCheck50, which has six children, 51 to 56. Adding a child means
    ''' adding it to both the enable list and the clear list.
    ''' </summary>
    Private Sub ToggleOldExteriorChecks50(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AgedStorageCheck50.CheckedChanged
        StructuralCalc.SharedState.HozonCHK = True
        If AgedStorageCheck50.Checked = True Then
            AgedStorageCheck51.Enabled = True
            AgedStorageCheck52.Enabled = True
            AgedStorageCheck53.Enabled = True
            AgedStorageCheck54.Enabled = True
            AgedStorageCheck55.Enabled = True
            AgedStorageCheck56.Enabled = True
        Else
            AgedStorageCheck51.Checked = False
            AgedStorageCheck52.Checked = False
            AgedStorageCheck53.Checked = False
            AgedStorageCheck54.Checked = False
            AgedStorageCheck55.Checked = False
            AgedStorageCheck56.Checked = False
            AgedStorageCheck51.Enabled = False
            AgedStorageCheck52.Enabled = False
            AgedStorageCheck53.Enabled = False
            AgedStorageCheck54.Enabled = False
            AgedStorageCheck55.Enabled = False
            AgedStorageCheck56.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same rule for AgedStorageCheck60 and its five children, 61 to 65.
    ''' </summary>
    Private Sub ToggleOldExteriorChecks60(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AgedStorageCheck60.CheckedChanged
        StructuralCalc.SharedState.HozonCHK = True
        If AgedStorageCheck60.Checked = True Then
            AgedStorageCheck61.Enabled = True
            AgedStorageCheck62.Enabled = True
            AgedStorageCheck63.Enabled = True
            AgedStorageCheck64.Enabled = True
            AgedStorageCheck65.Enabled = True
        Else
            AgedStorageCheck61.Checked = False
            AgedStorageCheck62.Checked = False
            AgedStorageCheck63.Checked = False
            AgedStorageCheck64.Checked = False
            AgedStorageCheck65.Checked = False
            AgedStorageCheck61.Enabled = False
            AgedStorageCheck62.Enabled = False
            AgedStorageCheck63.Enabled = False
            AgedStorageCheck64.Enabled = False
            AgedStorageCheck65.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same rule for AgedStorageCheck70. This is the largest group in the AgedStorageCheck set,
    ''' with seven children, 71 to 77; each appears once in the enable list and twice in the else
    ''' branch.
    ''' </summary>
    Private Sub ToggleOldExteriorChecks70(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AgedStorageCheck70.CheckedChanged
        StructuralCalc.SharedState.HozonCHK = True
        If AgedStorageCheck70.Checked = True Then
            AgedStorageCheck71.Enabled = True
            AgedStorageCheck72.Enabled = True
            AgedStorageCheck73.Enabled = True
            AgedStorageCheck74.Enabled = True
            AgedStorageCheck75.Enabled = True
            AgedStorageCheck76.Enabled = True
            AgedStorageCheck77.Enabled = True
        Else
            AgedStorageCheck71.Checked = False
            AgedStorageCheck72.Checked = False
            AgedStorageCheck73.Checked = False
            AgedStorageCheck74.Checked = False
            AgedStorageCheck75.Checked = False
            AgedStorageCheck76.Checked = False
            AgedStorageCheck77.Checked = False
            AgedStorageCheck71.Enabled = False
            AgedStorageCheck72.Enabled = False
            AgedStorageCheck73.Enabled = False
            AgedStorageCheck74.Enabled = False
            AgedStorageCheck75.Enabled = False
            AgedStorageCheck76.Enabled = False
            AgedStorageCheck77.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same rule for AgedStorageCheck80, which has three children, 81 to 83.
    ''' </summary>
    Private Sub ToggleOldExteriorChecks80(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AgedStorageCheck80.CheckedChanged
        StructuralCalc.SharedState.HozonCHK = True
        If AgedStorageCheck80.Checked = True Then
            AgedStorageCheck81.Enabled = True
            AgedStorageCheck82.Enabled = True
            AgedStorageCheck83.Enabled = True
        Else
            AgedStorageCheck81.Checked = False
            AgedStorageCheck82.Checked = False
            AgedStorageCheck83.Checked = False
            AgedStorageCheck81.Enabled = False
            AgedStorageCheck82.Enabled = False
            AgedStorageCheck83.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same rule for AgedStorageCheck90 and its five children, 91 to 95.
    ''' </summary>
    Private Sub ToggleOldExteriorChecks90(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AgedStorageCheck90.CheckedChanged
        StructuralCalc.SharedState.HozonCHK = True
        If AgedStorageCheck90.Checked = True Then
            AgedStorageCheck91.Enabled = True
            AgedStorageCheck92.Enabled = True
            AgedStorageCheck93.Enabled = True
            AgedStorageCheck94.Enabled = True
            AgedStorageCheck95.Enabled = True
        Else
            AgedStorageCheck91.Checked = False
            AgedStorageCheck92.Checked = False
            AgedStorageCheck93.Checked = False
            AgedStorageCheck94.Checked = False
            AgedStorageCheck95.Checked = False
            AgedStorageCheck91.Enabled = False
            AgedStorageCheck92.Enabled = False
            AgedStorageCheck93.Enabled = False
            AgedStorageCheck94.Enabled = False
            AgedStorageCheck95.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Parent Check老朽Ｂ存１０ governs six children named AgedStorageBCheck11 to 16. The parent and
    ''' children use different naming schemes, so search for both when tracing this group.
    ''' </summary>
    Private Sub ToggleOldBExteriorChecks10(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check老朽Ｂ存１０.CheckedChanged
        StructuralCalc.SharedState.HozonCHK = True
        If Check老朽Ｂ存１０.Checked = True Then
            AgedStorageBCheck11.Enabled = True
            AgedStorageBCheck12.Enabled = True
            AgedStorageBCheck13.Enabled = True
            AgedStorageBCheck14.Enabled = True
            AgedStorageBCheck15.Enabled = True
            AgedStorageBCheck16.Enabled = True
        Else
            ' Example: with 11 and 14 ticked, unchecking the parent clears both ticks. Re-checking
            ' it gives six enabled but unticked boxes.
            AgedStorageBCheck11.Checked = False
            AgedStorageBCheck12.Checked = False
            AgedStorageBCheck13.Checked = False
            AgedStorageBCheck14.Checked = False
            AgedStorageBCheck15.Checked = False
            AgedStorageBCheck16.Checked = False
            AgedStorageBCheck11.Enabled = False
            AgedStorageBCheck12.Enabled = False
            AgedStorageBCheck13.Enabled = False
            AgedStorageBCheck14.Enabled = False
            AgedStorageBCheck15.Enabled = False
            AgedStorageBCheck16.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same rule with the parent Check老朽Ｂ存２０ and five children, AgedStorageBCheck21 to 25.
    ''' </summary>
    Private Sub ToggleOldBExteriorChecks20(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check老朽Ｂ存２０.CheckedChanged
        StructuralCalc.SharedState.HozonCHK = True
        If Check老朽Ｂ存２０.Checked = True Then
            AgedStorageBCheck21.Enabled = True
            AgedStorageBCheck22.Enabled = True
            AgedStorageBCheck23.Enabled = True
            AgedStorageBCheck24.Enabled = True
            AgedStorageBCheck25.Enabled = True
        Else
            AgedStorageBCheck21.Checked = False
            AgedStorageBCheck22.Checked = False
            AgedStorageBCheck23.Checked = False
            AgedStorageBCheck24.Checked = False
            AgedStorageBCheck25.Checked = False
            AgedStorageBCheck21.Enabled = False
            AgedStorageBCheck22.Enabled = False
            AgedStorageBCheck23.Enabled = False
            AgedStorageBCheck24.Enabled = False
            AgedStorageBCheck25.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same rule with the parent Check老朽Ｂ存３０ and seven children, AgedStorageBCheck31 to 37, the
    ''' largest group in the B set.
    ''' </summary>
    Private Sub ToggleOldBExteriorChecks30(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check老朽Ｂ存３０.CheckedChanged
        StructuralCalc.SharedState.HozonCHK = True
        If Check老朽Ｂ存３０.Checked = True Then
            AgedStorageBCheck31.Enabled = True
            AgedStorageBCheck32.Enabled = True
            AgedStorageBCheck33.Enabled = True
            AgedStorageBCheck34.Enabled = True
            AgedStorageBCheck35.Enabled = True
            AgedStorageBCheck36.Enabled = True
            AgedStorageBCheck37.Enabled = True
        Else
            AgedStorageBCheck31.Checked = False
            AgedStorageBCheck32.Checked = False
            AgedStorageBCheck33.Checked = False
            AgedStorageBCheck34.Checked = False
            AgedStorageBCheck35.Checked = False
            AgedStorageBCheck36.Checked = False
            AgedStorageBCheck37.Checked = False
            AgedStorageBCheck31.Enabled = False
            AgedStorageBCheck32.Enabled = False
            AgedStorageBCheck33.Enabled = False
            AgedStorageBCheck34.Enabled = False
            AgedStorageBCheck35.Enabled = False
            AgedStorageBCheck36.Enabled = False
            AgedStorageBCheck37.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same rule, but here the parent uses the AgedStorageBCheck naming itself: AgedStorageBCheck40
    ''' governs four children, 41 to 44.
    ''' </summary>
    Private Sub ToggleOldBExteriorChecks40(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AgedStorageBCheck40.CheckedChanged
        StructuralCalc.SharedState.HozonCHK = True
        If AgedStorageBCheck40.Checked = True Then
            AgedStorageBCheck41.Enabled = True
            AgedStorageBCheck42.Enabled = True
            AgedStorageBCheck43.Enabled = True
            AgedStorageBCheck44.Enabled = True
        Else
            AgedStorageBCheck41.Checked = False
            AgedStorageBCheck42.Checked = False
            AgedStorageBCheck43.Checked = False
            AgedStorageBCheck44.Checked = False
            AgedStorageBCheck41.Enabled = False
            AgedStorageBCheck42.Enabled = False
            AgedStorageBCheck43.Enabled = False
            AgedStorageBCheck44.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Smallest B group: AgedStorageBCheck50 governs only 51 and 52.
    ''' </summary>
    Private Sub ToggleOldBExteriorChecks50(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AgedStorageBCheck50.CheckedChanged
        StructuralCalc.SharedState.HozonCHK = True
        If AgedStorageBCheck50.Checked = True Then
            AgedStorageBCheck51.Enabled = True
            AgedStorageBCheck52.Enabled = True
        Else
            AgedStorageBCheck51.Checked = False
            AgedStorageBCheck52.Checked = False
            AgedStorageBCheck51.Enabled = False
            AgedStorageBCheck52.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Interior checklist, same parent/child rule: Check老朽内存１０ governs four children, １１ to １４.
    ''' These names use full-width digits, which are different identifiers from ASCII-digit names
    ''' that look similar.
    ''' </summary>
    Private Sub ToggleOldInteriorChecks10(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check老朽内存１０.CheckedChanged
        StructuralCalc.SharedState.HozonCHK = True
        If Check老朽内存１０.Checked = True Then
            Check老朽内存１１.Enabled = True
            Check老朽内存１２.Enabled = True
            Check老朽内存１３.Enabled = True
            Check老朽内存１４.Enabled = True
        Else
            Check老朽内存１１.Checked = False
            Check老朽内存１２.Checked = False
            Check老朽内存１３.Checked = False
            Check老朽内存１４.Checked = False
            Check老朽内存１１.Enabled = False
            Check老朽内存１２.Enabled = False
            Check老朽内存１３.Enabled = False
            Check老朽内存１４.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same rule for Check老朽内存２０, which has two children, ２１ and ２２.
    ''' </summary>
    Private Sub ToggleOldInteriorChecks20(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check老朽内存２０.CheckedChanged
        StructuralCalc.SharedState.HozonCHK = True
        If Check老朽内存２０.Checked = True Then
            Check老朽内存２１.Enabled = True
            Check老朽内存２２.Enabled = True
        Else
            Check老朽内存２１.Checked = False
            Check老朽内存２２.Checked = False
            Check老朽内存２１.Enabled = False
            Check老朽内存２２.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same rule for Check老朽内存３０, which has six children, ３１ to ３６.
    ''' </summary>
    Private Sub ToggleOldInteriorChecks30(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check老朽内存３０.CheckedChanged
        StructuralCalc.SharedState.HozonCHK = True
        If Check老朽内存３０.Checked = True Then
            Check老朽内存３１.Enabled = True
            Check老朽内存３２.Enabled = True
            Check老朽内存３３.Enabled = True
            Check老朽内存３４.Enabled = True
            Check老朽内存３５.Enabled = True
            Check老朽内存３６.Enabled = True
        Else
            Check老朽内存３１.Checked = False
            Check老朽内存３２.Checked = False
            Check老朽内存３３.Checked = False
            Check老朽内存３４.Checked = False
            Check老朽内存３５.Checked = False
            Check老朽内存３６.Checked = False
            Check老朽内存３１.Enabled = False
            Check老朽内存３２.Enabled = False
            Check老朽内存３３.Enabled = False
            Check老朽内存３４.Enabled = False
            Check老朽内存３５.Enabled = False
            Check老朽内存３６.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same rule for Check老朽内存４０, which has three children, ４１ to ４３.
    ''' </summary>
    Private Sub ToggleOldInteriorChecks40(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check老朽内存４０.CheckedChanged
        StructuralCalc.SharedState.HozonCHK = True
        If Check老朽内存４０.Checked = True Then
            Check老朽内存４１.Enabled = True
            Check老朽内存４２.Enabled = True
            Check老朽内存４３.Enabled = True
        Else
            Check老朽内存４１.Checked = False
            Check老朽内存４２.Checked = False
            Check老朽内存４３.Checked = False
            Check老朽内存４１.Enabled = False
            Check老朽内存４２.Enabled = False
            Check老朽内存４３.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same rule for Check老朽内存５０, which has three children, ５１ to ５３.
    ''' </summary>
    Private Sub ToggleOldInteriorChecks50(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check老朽内存５０.CheckedChanged
        StructuralCalc.SharedState.HozonCHK = True
        If Check老朽内存５０.Checked = True Then
            Check老朽内存５１.Enabled = True
            Check老朽内存５２.Enabled = True
            Check老朽内存５３.Enabled = True
        Else
            Check老朽内存５１.Checked = False
            Check老朽内存５２.Checked = False
            Check老朽内存５３.Checked = False
            Check老朽内存５１.Enabled = False
            Check老朽内存５２.Enabled = False
            Check老朽内存５３.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Single-child case: Check老朽内存６０ only enables, or unticks and disables, Check老朽内存６１.
    ''' </summary>
    Private Sub ToggleOldInteriorChecks60(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check老朽内存６０.CheckedChanged
        StructuralCalc.SharedState.HozonCHK = True
        If Check老朽内存６０.Checked = True Then
            Check老朽内存６１.Enabled = True
        Else
            Check老朽内存６１.Checked = False
            Check老朽内存６１.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same rule for Check老朽内存７０, which has three children, ７１ to ７３. Like every handler here, it
    ''' sets the shared flag even when the parent is only being cleared.
    ''' </summary>
    Private Sub ToggleOldInteriorChecks70(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check老朽内存７０.CheckedChanged
        StructuralCalc.SharedState.HozonCHK = True
        If Check老朽内存７０.Checked = True Then
            Check老朽内存７１.Enabled = True
            Check老朽内存７２.Enabled = True
            Check老朽内存７３.Enabled = True
        Else
            Check老朽内存７１.Checked = False
            Check老朽内存７２.Checked = False
            Check老朽内存７３.Checked = False
            Check老朽内存７１.Enabled = False
            Check老朽内存７２.Enabled = False
            Check老朽内存７３.Enabled = False
        End If
    End Sub

End Class
End Namespace
