' Reconfigures the main form when the required-strength calculation method changes, choosing the
' mode by which of four radio buttons is currently checked rather than by the sender. Each branch
' writes the mode codes into SharedState, highlights the selected button, and switches between the
' general and precise input groups, tabs 7 and 8, and menu items. Floor inputs and result labels
' are enabled or shown according to SharedState.Kaidate: 0 covers the first floor only, 1 adds the
' second, and 2 covers all three. Every branch ends with RefreshAll so that the refresh sees the
' finished state, and the 精算重量 branch calls UpdateFloorLayout just before it.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    '**********************************************************************************コンボボックス, ラジオボタン
    '----------------------------------------------------------------------------基準法施行令82条
    '耐力計算方法
    Private Sub RadioModeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Radio必耐略算偏心2.CheckedChanged, Radio必耐精算重量.CheckedChanged, Radio必耐基準施行.CheckedChanged
        ' Both line-mode buttons start disabled, and only the 精算重量 branch turns them back on.
        ' Every other mode, and the case where none of the four buttons is checked, leaves them
        ' disabled.
        RadioButton面積ライン.Enabled = False
        RadioButton壁長ライン.Enabled = False
        ' The buttons are tested in a fixed order and the first checked one wins. Because the
        ' choice comes from Checked state, calls for both the unchecked and the newly checked
        ' button end in the same state.
        If Radio必耐基準施行.Checked = True Then
            Radio必耐略算偏心1.BackColor = SystemColors.Control
            Radio必耐略算偏心2.BackColor = SystemColors.Control
            ' The pale cyan (192, 255, 255) marks the active method, and the other three are reset
            ' to SystemColors.Control. Every branch repeats this pattern so that only one button
            ' stays highlighted.
            Radio必耐基準施行.BackColor = Color.FromArgb(192, 255, 255)
            Radio必耐精算重量.BackColor = SystemColors.Control
            Label21.Visible = True
            Label22.Visible = True
            Label建物仕様.Visible = True
            Label建物荷重.Visible = True
            ' The mode codes written by the branches are 1 for 基準施行, 11 for 精算重量, 2 for 略算偏心1 and
            ' 22 for 略算偏心2. 耐力低減計算 is 2 in every branch except 略算偏心1, which sets 1.
            SharedState.TairyokuKeisan = 1
            SharedState.耐力低減計算 = 2
            ' Label386 and Text式低減Ta are shown exactly in the branches that set 耐力低減計算 to 2.
            Label386.Visible = True
            Text式低減Ta.Visible = True
            ' Tabs 7 and 8 are hidden here and shown only by the 精算重量 branch. The two 略算 branches
            ' never touch them, so those tabs keep whatever visibility the previous mode left.
            _tabHelper.ChangeTabPageVisible(7, False)
            _tabHelper.ChangeTabPageVisible(8, False)
            ' The floor-load button is enabled only in this mode. Its highlight is decided further
            ' down, once the load label has been checked.
            Button基準施行床荷重.Enabled = True
            Group必要耐力一般.Visible = False
            Group必要耐力精密.Visible = True
            重心剛心の基点距離ToolStripMenuItem.Visible = True
            許容偏心距離表示ToolStripMenuItem.Visible = True
            ToolStripSeparator34.Visible = True

            ' Only Kaidate values 0, 1 and 2 are handled. Any other value leaves every floor input
            ' in its previous enabled state.
            If SharedState.Kaidate = 0 Then
                ' First-floor entry uses PreciseLoadFloor1Input3 to Input7 and two cargo boxes.
                ' The upper floors use Input4 to Input7 and three cargo boxes.
                PreciseFirstFloorHeightBox.Enabled = True
                CargoSetting1Floor1Box.Enabled = True
                CargoSetting1Floor2Box.Enabled = True
                PreciseLoadFloor1Input3.Enabled = True
                PreciseLoadFloor1Input4.Enabled = True
                PreciseLoadFloor1Input5.Enabled = True
                PreciseLoadFloor1Input6.Enabled = True
                PreciseLoadFloor1Input7.Enabled = True

                ' Upper-floor boxes are disabled here so they cannot be edited while only one
                ' floor is in use.
                PreciseSecondFloorHeightBox.Enabled = False
                PreciseThirdFloorHeightBox.Enabled = False
                CargoSetting2Floor1Box.Enabled = False
                CargoSetting2Floor2Box.Enabled = False
                CargoSetting2Floor3Box.Enabled = False
                PreciseLoadFloor2Input4.Enabled = False
                PreciseLoadFloor2Input5.Enabled = False
                PreciseLoadFloor2Input6.Enabled = False
                PreciseLoadFloor2Input7.Enabled = False
                CargoSetting3Floor1Box.Enabled = False
                CargoSetting3Floor2Box.Enabled = False
                CargoSetting3Floor3Box.Enabled = False
                PreciseLoadFloor3Input4.Enabled = False
                PreciseLoadFloor3Input5.Enabled = False
                PreciseLoadFloor3Input6.Enabled = False
                PreciseLoadFloor3Input7.Enabled = False

                ' These floor labels are only ever made visible by this handler; nothing here
                ' hides them again when the floor count drops.
                CargoSetting1Floor1Label.Visible = True
                CargoSetting1Floor2Label.Visible = True
                CargoSetting1Floor3Label.Visible = True
                CargoSetting1Floor4Label.Visible = True
                CargoSetting1Floor5Label.Visible = True

            ElseIf SharedState.Kaidate = 1 Then
                PreciseFirstFloorHeightBox.Enabled = True
                PreciseSecondFloorHeightBox.Enabled = True
                PreciseThirdFloorHeightBox.Enabled = False
                CargoSetting1Floor1Box.Enabled = True
                CargoSetting1Floor2Box.Enabled = True
                PreciseLoadFloor1Input3.Enabled = True
                PreciseLoadFloor1Input4.Enabled = True
                PreciseLoadFloor1Input5.Enabled = True
                PreciseLoadFloor1Input6.Enabled = True
                PreciseLoadFloor1Input7.Enabled = True
                CargoSetting2Floor1Box.Enabled = True
                CargoSetting2Floor2Box.Enabled = True
                CargoSetting2Floor3Box.Enabled = True
                PreciseLoadFloor2Input4.Enabled = True
                PreciseLoadFloor2Input5.Enabled = True
                PreciseLoadFloor2Input6.Enabled = True
                PreciseLoadFloor2Input7.Enabled = True

                CargoSetting3Floor1Box.Enabled = False
                CargoSetting3Floor2Box.Enabled = False
                CargoSetting3Floor3Box.Enabled = False
                PreciseLoadFloor3Input4.Enabled = False
                PreciseLoadFloor3Input5.Enabled = False
                PreciseLoadFloor3Input6.Enabled = False
                PreciseLoadFloor3Input7.Enabled = False

                CargoSetting1Floor1Label.Visible = True
                CargoSetting1Floor2Label.Visible = True
                CargoSetting1Floor3Label.Visible = True
                CargoSetting1Floor4Label.Visible = True
                CargoSetting1Floor5Label.Visible = True
                CargoSetting2Floor1Label.Visible = True
                CargoSetting2Floor2Label.Visible = True
                CargoSetting2Floor3Label.Visible = True
                CargoSetting2Floor4Label.Visible = True
                CargoSetting2Floor5Label.Visible = True
            ElseIf SharedState.Kaidate = 2 Then
                PreciseFirstFloorHeightBox.Enabled = True
                PreciseSecondFloorHeightBox.Enabled = True
                PreciseThirdFloorHeightBox.Enabled = True
                CargoSetting1Floor1Box.Enabled = True
                CargoSetting1Floor2Box.Enabled = True
                PreciseLoadFloor1Input3.Enabled = True
                PreciseLoadFloor1Input4.Enabled = True
                PreciseLoadFloor1Input5.Enabled = True
                PreciseLoadFloor1Input6.Enabled = True
                PreciseLoadFloor1Input7.Enabled = True
                CargoSetting2Floor1Box.Enabled = True
                CargoSetting2Floor2Box.Enabled = True
                CargoSetting2Floor3Box.Enabled = True
                PreciseLoadFloor2Input4.Enabled = True
                PreciseLoadFloor2Input5.Enabled = True
                PreciseLoadFloor2Input6.Enabled = True
                PreciseLoadFloor2Input7.Enabled = True
                CargoSetting3Floor1Box.Enabled = True
                CargoSetting3Floor2Box.Enabled = True
                CargoSetting3Floor3Box.Enabled = True
                PreciseLoadFloor3Input4.Enabled = True
                PreciseLoadFloor3Input5.Enabled = True
                PreciseLoadFloor3Input6.Enabled = True
                PreciseLoadFloor3Input7.Enabled = True

                CargoSetting1Floor1Label.Visible = True
                CargoSetting1Floor2Label.Visible = True
                CargoSetting1Floor3Label.Visible = True
                CargoSetting1Floor4Label.Visible = True
                CargoSetting1Floor5Label.Visible = True
                CargoSetting2Floor1Label.Visible = True
                CargoSetting2Floor2Label.Visible = True
                CargoSetting2Floor3Label.Visible = True
                CargoSetting2Floor4Label.Visible = True
                CargoSetting2Floor5Label.Visible = True
                CargoSetting3Floor1Label.Visible = True
                CargoSetting3Floor2Label.Visible = True
                CargoSetting3Floor3Label.Visible = True
                CargoSetting3Floor4Label.Visible = True
                CargoSetting3Floor5Label.Visible = True
            End If
            ' Val returns 0 for an empty or non-numeric string, so a missing coefficient is
            ' replaced by the default before use. For example, "" gives 0 and the default is
            ' stored, while "0.2abc" gives 0.2 and is kept.
            If Val(SharedState.Sekoreikaju(21)) = 0 Then SharedState.Sekoreikaju(21) = Messages.GetDefaultShearCoefficient()
            SharedState.C0sendanryoku = Val(SharedState.Sekoreikaju(21))

            ' The shape-increase option is cleared and locked in the precise modes. The 略算
            ' branches re-enable it but do not restore its checked state.
            Check形状割増.Checked = False
            Check形状割増.Enabled = False
            ' The split-line menu item and its separators are hidden and the item is unchecked in
            ' all four branches.
            ToolStripSeparator39.Visible = False
            分割ライン表示ToolStripMenuItem.Visible = False
            分割ライン表示ToolStripMenuItem.Checked = False
            ToolStripSeparator42.Visible = False

            ' A non-empty building-load label is taken to mean a load has been entered, so the
            ' button gets the active highlight. Otherwise the highlight is removed.
            If Label建物荷重.Text <> "" Then
                Button基準施行床荷重.BackColor = Color.FromArgb(192, 255, 255)
            Else
                Button基準施行床荷重.BackColor = SystemColors.Control
            End If

            ' RefreshAll runs last so that it sees the mode codes, C0sendanryoku and the control
            ' states set above.
            RefreshAll()

        ElseIf Radio必耐精算重量.Checked = True Then
            Radio必耐略算偏心1.BackColor = SystemColors.Control
            Radio必耐略算偏心2.BackColor = SystemColors.Control
            Radio必耐基準施行.BackColor = SystemColors.Control
            Radio必耐精算重量.BackColor = Color.FromArgb(192, 255, 255)

            ' The building specification and load labels belong to the 基準施行 mode and are hidden
            ' here.
            Label21.Visible = False
            Label22.Visible = False
            Label建物仕様.Visible = False
            Label建物荷重.Visible = False
            ' Code 11 keeps reduction mode 2, the same as 基準施行, so the reduction field stays
            ' visible.
            SharedState.TairyokuKeisan = 11
            SharedState.耐力低減計算 = 2
            Label386.Visible = True
            Text式低減Ta.Visible = True
            _tabHelper.ChangeTabPageVisible(7, True)
            _tabHelper.ChangeTabPageVisible(8, True)
            Button基準施行床荷重.Enabled = False
            ' The button is disabled and its highlight cleared, so a highlight left over from 基準施行
            ' does not linger.
            Button基準施行床荷重.BackColor = SystemColors.Control
            Group必要耐力一般.Visible = False
            Group必要耐力精密.Visible = True
            重心剛心の基点距離ToolStripMenuItem.Visible = True
            許容偏心距離表示ToolStripMenuItem.Visible = True
            ToolStripSeparator34.Visible = True
            ' This is the only mode that offers the area-line and wall-length-line choice.
            RadioButton面積ライン.Enabled = True
            RadioButton壁長ライン.Enabled = True


            ' The Kaidate matrix here matches the 基準施行 branch exactly, so a change to one should
            ' be mirrored in the other.
            If SharedState.Kaidate = 0 Then
                PreciseFirstFloorHeightBox.Enabled = True
                CargoSetting1Floor1Box.Enabled = True
                CargoSetting1Floor2Box.Enabled = True
                PreciseLoadFloor1Input3.Enabled = True
                PreciseLoadFloor1Input4.Enabled = True
                PreciseLoadFloor1Input5.Enabled = True
                PreciseLoadFloor1Input6.Enabled = True
                PreciseLoadFloor1Input7.Enabled = True

                PreciseSecondFloorHeightBox.Enabled = False
                PreciseThirdFloorHeightBox.Enabled = False
                CargoSetting2Floor1Box.Enabled = False
                CargoSetting2Floor2Box.Enabled = False
                CargoSetting2Floor3Box.Enabled = False
                PreciseLoadFloor2Input4.Enabled = False
                PreciseLoadFloor2Input5.Enabled = False
                PreciseLoadFloor2Input6.Enabled = False
                PreciseLoadFloor2Input7.Enabled = False
                CargoSetting3Floor1Box.Enabled = False
                CargoSetting3Floor2Box.Enabled = False
                CargoSetting3Floor3Box.Enabled = False
                PreciseLoadFloor3Input4.Enabled = False
                PreciseLoadFloor3Input5.Enabled = False
                PreciseLoadFloor3Input6.Enabled = False
                PreciseLoadFloor3Input7.Enabled = False

                CargoSetting1Floor1Label.Visible = True
                CargoSetting1Floor2Label.Visible = True
                CargoSetting1Floor3Label.Visible = True
                CargoSetting1Floor4Label.Visible = True
                CargoSetting1Floor5Label.Visible = True

            ElseIf SharedState.Kaidate = 1 Then
                PreciseFirstFloorHeightBox.Enabled = True
                PreciseSecondFloorHeightBox.Enabled = True
                PreciseThirdFloorHeightBox.Enabled = False
                CargoSetting1Floor1Box.Enabled = True
                CargoSetting1Floor2Box.Enabled = True
                PreciseLoadFloor1Input3.Enabled = True
                PreciseLoadFloor1Input4.Enabled = True
                PreciseLoadFloor1Input5.Enabled = True
                PreciseLoadFloor1Input6.Enabled = True
                PreciseLoadFloor1Input7.Enabled = True
                CargoSetting2Floor1Box.Enabled = True
                CargoSetting2Floor2Box.Enabled = True
                CargoSetting2Floor3Box.Enabled = True
                PreciseLoadFloor2Input4.Enabled = True
                PreciseLoadFloor2Input5.Enabled = True
                PreciseLoadFloor2Input6.Enabled = True
                PreciseLoadFloor2Input7.Enabled = True

                CargoSetting3Floor1Box.Enabled = False
                CargoSetting3Floor2Box.Enabled = False
                CargoSetting3Floor3Box.Enabled = False
                PreciseLoadFloor3Input4.Enabled = False
                PreciseLoadFloor3Input5.Enabled = False
                PreciseLoadFloor3Input6.Enabled = False
                PreciseLoadFloor3Input7.Enabled = False

                CargoSetting1Floor1Label.Visible = True
                CargoSetting1Floor2Label.Visible = True
                CargoSetting1Floor3Label.Visible = True
                CargoSetting1Floor4Label.Visible = True
                CargoSetting1Floor5Label.Visible = True
                CargoSetting2Floor1Label.Visible = True
                CargoSetting2Floor2Label.Visible = True
                CargoSetting2Floor3Label.Visible = True
                CargoSetting2Floor4Label.Visible = True
                CargoSetting2Floor5Label.Visible = True

            ElseIf SharedState.Kaidate = 2 Then
                PreciseFirstFloorHeightBox.Enabled = True
                PreciseSecondFloorHeightBox.Enabled = True
                PreciseThirdFloorHeightBox.Enabled = True
                CargoSetting1Floor1Box.Enabled = True
                CargoSetting1Floor2Box.Enabled = True
                PreciseLoadFloor1Input3.Enabled = True
                PreciseLoadFloor1Input4.Enabled = True
                PreciseLoadFloor1Input5.Enabled = True
                PreciseLoadFloor1Input6.Enabled = True
                PreciseLoadFloor1Input7.Enabled = True
                CargoSetting2Floor1Box.Enabled = True
                CargoSetting2Floor2Box.Enabled = True
                CargoSetting2Floor3Box.Enabled = True
                PreciseLoadFloor2Input4.Enabled = True
                PreciseLoadFloor2Input5.Enabled = True
                PreciseLoadFloor2Input6.Enabled = True
                PreciseLoadFloor2Input7.Enabled = True
                CargoSetting3Floor1Box.Enabled = True
                CargoSetting3Floor2Box.Enabled = True
                CargoSetting3Floor3Box.Enabled = True
                PreciseLoadFloor3Input4.Enabled = True
                PreciseLoadFloor3Input5.Enabled = True
                PreciseLoadFloor3Input6.Enabled = True
                PreciseLoadFloor3Input7.Enabled = True

                CargoSetting1Floor1Label.Visible = True
                CargoSetting1Floor2Label.Visible = True
                CargoSetting1Floor3Label.Visible = True
                CargoSetting1Floor4Label.Visible = True
                CargoSetting1Floor5Label.Visible = True
                CargoSetting2Floor1Label.Visible = True
                CargoSetting2Floor2Label.Visible = True
                CargoSetting2Floor3Label.Visible = True
                CargoSetting2Floor4Label.Visible = True
                CargoSetting2Floor5Label.Visible = True
                CargoSetting3Floor1Label.Visible = True
                CargoSetting3Floor2Label.Visible = True
                CargoSetting3Floor3Label.Visible = True
                CargoSetting3Floor4Label.Visible = True
                CargoSetting3Floor5Label.Visible = True

            End If
            ' This is the same default-coefficient rule as in the 基準施行 branch: a slot 21 value
            ' that parses to zero is replaced before C0sendanryoku is set.
            If Val(SharedState.Sekoreikaju(21)) = 0 Then SharedState.Sekoreikaju(21) = Messages.GetDefaultShearCoefficient()
            SharedState.C0sendanryoku = Val(SharedState.Sekoreikaju(21))

            ' Shape-increase and split-line settings are reset just as in the 基準施行 branch.
            Check形状割増.Checked = False
            Check形状割増.Enabled = False
            ToolStripSeparator39.Visible = False
            分割ライン表示ToolStripMenuItem.Visible = False
            分割ライン表示ToolStripMenuItem.Checked = False
            ToolStripSeparator42.Visible = False

            ' UpdateFloorLayout is called only in this branch, and it runs before RefreshAll so
            ' the refresh uses the updated layout.
            UpdateFloorLayout()

            RefreshAll()
        ElseIf Radio必耐略算偏心1.Checked = True Then
            Radio必耐略算偏心1.BackColor = Color.FromArgb(192, 255, 255)
            Radio必耐略算偏心2.BackColor = SystemColors.Control
            Radio必耐基準施行.BackColor = SystemColors.Control
            Radio必耐精算重量.BackColor = SystemColors.Control
            ' Leaving the precise modes turns off per-floor area calculation and unchecks direct
            ' floor-area entry. Unchecking can raise that checkbox's own CheckedChanged handler if
            ' it was checked.
            SharedState.KakuMensekiKeisan = False
            Check精層面直入.Checked = False
            ' Slots 28 through 43 inclusive, 16 entries, are zeroed. Slot 21 is outside this
            ' range, so the shear coefficient survives the switch.
            For i1 As Integer = 28 To 43
                SharedState.Sekoreikaju(i1) = 0
            Next
            SharedState.TairyokuKeisan = 2
            ' 耐力低減計算 is 1 only in this branch, which is why the reduction label and text box are
            ' hidden here.
            SharedState.耐力低減計算 = 1
            Label386.Visible = False
            Text式低減Ta.Visible = False

            ' The floor-load button belongs to 基準施行 only, so it is disabled and its highlight
            ' removed.
            Button基準施行床荷重.Enabled = False
            Button基準施行床荷重.BackColor = SystemColors.Control


            ' The general group replaces the precise one for both 略算 modes.
            Group必要耐力一般.Visible = True
            Group必要耐力精密.Visible = False

            重心剛心の基点距離ToolStripMenuItem.Visible = True
            許容偏心距離表示ToolStripMenuItem.Visible = True
            ToolStripSeparator34.Visible = True
            ' With Kaidate 1 only Rf1, K1 and K2 are shown, while Kaidate 2 shows Rf1 to Rf2 and
            ' K1 to K6. Each value label is paired with its caption label. Kaidate 0 is not
            ' handled, so the labels keep their previous visibility.
            If SharedState.Kaidate = 1 Then
                Label必Rf1数値.Visible = True
                Label必Rf2数値.Visible = False
                Label必K1数値.Visible = True
                Label必K2数値.Visible = True
                Label必K3数値.Visible = False
                Label必K4数値.Visible = False
                Label必K5数値.Visible = False
                Label必K6数値.Visible = False
                Label必Rf1.Visible = True
                Label必Rf2.Visible = False
                Label必K1.Visible = True
                Label必K2.Visible = True
                Label必K3.Visible = False
                Label必K4.Visible = False
                Label必K5.Visible = False
                Label必K6.Visible = False
            ElseIf SharedState.Kaidate = 2 Then
                Label必Rf1数値.Visible = True
                Label必Rf2数値.Visible = True
                Label必K1数値.Visible = True
                Label必K2数値.Visible = True
                Label必K3数値.Visible = True
                Label必K4数値.Visible = True
                Label必K5数値.Visible = True
                Label必K6数値.Visible = True
                Label必Rf1.Visible = True
                Label必Rf2.Visible = True
                Label必K1.Visible = True
                Label必K2.Visible = True
                Label必K3.Visible = True
                Label必K4.Visible = True
                Label必K5.Visible = True
                Label必K6.Visible = True
            End If

            ' The option is re-enabled, but it stays unchecked if a precise mode cleared it
            ' earlier.
            Check形状割増.Enabled = True
            ' The split-line menu item and its separators are hidden and the item is unchecked
            ' here as in every branch.
            ToolStripSeparator39.Visible = False
            分割ライン表示ToolStripMenuItem.Visible = False
            分割ライン表示ToolStripMenuItem.Checked = False
            ToolStripSeparator42.Visible = False

            ' RefreshAll recomputes with TairyokuKeisan 2 and reduction mode 1.
            RefreshAll()
        ElseIf Radio必耐略算偏心2.Checked = True Then
            Radio必耐略算偏心1.BackColor = SystemColors.Control
            Radio必耐略算偏心2.BackColor = Color.FromArgb(192, 255, 255)
            Radio必耐基準施行.BackColor = SystemColors.Control
            Radio必耐精算重量.BackColor = SystemColors.Control
            ' This branch makes the same resets as 略算偏心1: per-floor area calculation off, direct
            ' entry unchecked, and slots 28 to 43 zeroed.
            SharedState.KakuMensekiKeisan = False
            Check精層面直入.Checked = False
            For i1 As Integer = 28 To 43
                SharedState.Sekoreikaju(i1) = 0
            Next
            ' Apart from these two codes, this branch differs from 略算偏心1 only in that the
            ' reduction label and text box are visible, because reduction mode is 2.
            SharedState.TairyokuKeisan = 22
            SharedState.耐力低減計算 = 2
            Label386.Visible = True
            Text式低減Ta.Visible = True

            ' The floor-load button is disabled and its highlight cleared as in the other non-基準施行
            ' branches.
            Button基準施行床荷重.Enabled = False
            Button基準施行床荷重.BackColor = SystemColors.Control
            Group必要耐力一般.Visible = True
            Group必要耐力精密.Visible = False

            重心剛心の基点距離ToolStripMenuItem.Visible = True
            許容偏心距離表示ToolStripMenuItem.Visible = True
            ToolStripSeparator34.Visible = True

            ' This uses the same label visibility matrix as the 略算偏心1 branch, so the two should be
            ' kept in step.
            If SharedState.Kaidate = 1 Then
                Label必Rf1数値.Visible = True
                Label必Rf2数値.Visible = False
                Label必K1数値.Visible = True
                Label必K2数値.Visible = True
                Label必K3数値.Visible = False
                Label必K4数値.Visible = False
                Label必K5数値.Visible = False
                Label必K6数値.Visible = False
                Label必Rf1.Visible = True
                Label必Rf2.Visible = False
                Label必K1.Visible = True
                Label必K2.Visible = True
                Label必K3.Visible = False
                Label必K4.Visible = False
                Label必K5.Visible = False
                Label必K6.Visible = False
            ElseIf SharedState.Kaidate = 2 Then
                Label必Rf1数値.Visible = True
                Label必Rf2数値.Visible = True
                Label必K1数値.Visible = True
                Label必K2数値.Visible = True
                Label必K3数値.Visible = True
                Label必K4数値.Visible = True
                Label必K5数値.Visible = True
                Label必K6数値.Visible = True
                Label必Rf1.Visible = True
                Label必Rf2.Visible = True
                Label必K1.Visible = True
                Label必K2.Visible = True
                Label必K3.Visible = True
                Label必K4.Visible = True
                Label必K5.Visible = True
                Label必K6.Visible = True
            End If

            ' Shape increase is available again in this mode but is not re-checked.
            Check形状割増.Enabled = True
            ToolStripSeparator39.Visible = False
            分割ライン表示ToolStripMenuItem.Visible = False
            分割ライン表示ToolStripMenuItem.Checked = False
            ToolStripSeparator42.Visible = False

            ' RefreshAll recomputes with TairyokuKeisan 22 and the values already stored in
            ' SharedState.
            RefreshAll()
        End If
    End Sub

End Class
End Namespace
