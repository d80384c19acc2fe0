' Drives the height and deterioration controls of the attribute edit form. Buttons fill the wall
' clear-height and floor-height fields from per-floor structure values held in SharedState, or
' derive clear height from a typed floor height. Checkboxes enable their dependent inputs, or
' clear and disable them. The radio buttons record the chosen deterioration grade in SharedState.
' The handlers read SharedState values (Kaisu, Kaidate, W2KaikoBetu, and the CadData row at
' WWorkLine), so these must be set before the form's events fire.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class AttributeEditForm
    Inherits System.Windows.Forms.Form

    Private Sub OnConfirmWallHeightUpdateClick(ByVal sender As Object, ByVal e As EventArgs) Handles Buttonデフォルト横架材間複写.Click
        ' Yes copies the stored structure value for the current floor, No derives clear height
        ' from the typed floor height, and Cancel changes nothing.
        Select Case MessageBox.Show(Messages.Ｈ259(), Messages.Ｈ15E(), MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)

            Case System.Windows.Forms.DialogResult.Yes
                Text壁内法高.Text = Format(SharedState.構造横架(SharedState.Kaisu), Messages.Ｈ15D)
            Case System.Windows.Forms.DialogResult.No
                ' Val returns 0 for empty or non-numeric text, so a blank field gets this message
                ' rather than the range warning.
                If Val(Text階高変更.Text) = 0 Then
                    MessageBox.Show(Messages.Ｈ25A(), Messages.Ｈ167(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)

                ElseIf (Val(Text階高変更.Text) < 2) Or (Val(Text階高変更.Text) > 5) Then
                    ' Accepted floor heights run from 2 to 5 inclusive, so 1.5 or 5.2 lands here.
                    MessageBox.Show(Messages.Ｈ25B(), Messages.Ｈ167(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)

                ElseIf SharedState.Kaidate = 0 Then
                    ' With Kaidate 0 the current floor is not consulted; for example, 2.9 minus
                    ' 0.105 gives 2.795 before formatting.
                    Text壁内法高.Text = Format(Val(Text階高変更.Text) - 0.105, Messages.Ｈ15D)
                ElseIf SharedState.Kaidate = 1 Then
                    ' If Kaisu matches no branch, the field keeps its old text and no message is
                    ' shown.
                    If SharedState.Kaisu = 1 Then
                        Text壁内法高.Text = Format(Val(Text階高変更.Text) - 0.12, Messages.Ｈ15D)
                    ElseIf (SharedState.Kaisu) = 2 Then
                        Text壁内法高.Text = Format(Val(Text階高変更.Text) - 0.105, Messages.Ｈ15D)
                    End If
                ElseIf SharedState.Kaidate = 2 Then
                    ' With Kaidate 2, Kaisu 1 and 2 subtract 0.12 and Kaisu 3 subtracts 0.105; so
                    ' 3.0 on floor 3 gives 2.895.
                    If SharedState.Kaisu = 1 Then
                        Text壁内法高.Text = Format(Val(Text階高変更.Text) - 0.12, Messages.Ｈ15D)
                    ElseIf SharedState.Kaisu = 2 Then
                        Text壁内法高.Text = Format(Val(Text階高変更.Text) - 0.12, Messages.Ｈ15D)
                    ElseIf SharedState.Kaisu = 3 Then
                        Text壁内法高.Text = Format(Val(Text階高変更.Text) - 0.105, Messages.Ｈ15D)
                    End If
                End If
        End Select
    End Sub

    Private Sub OnSyncFloorHeightFromStructureClick(ByVal sender As Object, ByVal e As EventArgs) Handles Buttonデフォルト横架上上複写.Click
        ' The prompt depends on whether the clear-height field is enabled, and that field is
        ' overwritten only when it is.
        If Text壁内法高.Enabled = True Then
            If MessageBox.Show(Messages.Ｈ25C(), Messages.Ｈ15E(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.Yes Then
                Text階高変更.Text = Format(SharedState.構造横階高(SharedState.Kaisu), Messages.Ｈ15D)
                If Text壁内法高.Enabled = True Then
                    Text壁内法高.Text = Format(SharedState.構造横架(SharedState.Kaisu), Messages.Ｈ15D)
                End If
            End If
        Else
            If MessageBox.Show(Messages.Ｈ25D(), Messages.Ｈ15E(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.Yes Then
                Text階高変更.Text = Format(SharedState.構造横階高(SharedState.Kaisu), Messages.Ｈ15D)
            End If
        End If
    End Sub

    Private Sub OnBeamTopToTopCheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Check横架材上端上端.CheckedChanged
        If Check横架材上端上端.Checked Then
            Text階高変更.Enabled = True
            Button横架材上端上端.Enabled = True
            Buttonデフォルト横架上上複写.Enabled = True
        Else
            ' The text is cleared before disabling, so re-checking the box starts from an empty
            ' field.
            Text階高変更.Text = ""
            Text階高変更.Enabled = False
            Button横架材上端上端.Enabled = False
            Buttonデフォルト横架上上複写.Enabled = False
        End If
    End Sub

    Private Sub OnShowHelpNoteOneClick(ByVal sender As Object, ByVal e As EventArgs) Handles Button横架材上端上端.Click
        MessageBox.Show(Messages.Ｈ25E(), Messages.Ｈ25F(), MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
    End Sub

    Private Sub OnShowHelpNoteTwoClick(ByVal sender As Object, ByVal e As EventArgs) Handles Button柱頭柱脚接合部説明.Click
        MessageBox.Show(Messages.Ｈ260(), Messages.Ｈ261(), MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
    End Sub


    Private Sub OnOpeningReductionCheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Check開口低減方法.CheckedChanged
        If Check開口低減方法.Checked = True Then
            ' A W2KaikoBetu of 1 enables both inputs, 2 enables only the 垂れ壁 input and clears the
            ' other, and any other value leaves the controls as they were.
            If SharedState.W2KaikoBetu = 1 Then
                Text開口垂れ壁.Enabled = True
                Text開口腰壁.Enabled = True
                Label29.Enabled = True
                Label32.Enabled = True
                Label33.Enabled = True
                Label34.Enabled = True

            ElseIf SharedState.W2KaikoBetu = 2 Then
                Text開口垂れ壁.Enabled = True
                Text開口腰壁.Enabled = False
                Text開口腰壁.Text = ""
                Label29.Enabled = True
                Label32.Enabled = False
                Label33.Enabled = True
                Label34.Enabled = False
            End If
        Else
            Text開口垂れ壁.Enabled = False
            Text開口腰壁.Enabled = False
            Text開口垂れ壁.Text = ""
            Text開口腰壁.Text = ""
            Label29.Enabled = False
            Label32.Enabled = False
            Label33.Enabled = False
            Label34.Enabled = False
        End If

        ' Called in both branches so the wall list always matches the new checkbox state.
        RefreshWallList()
    End Sub

    Private Sub OnDeteriorationCheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Check劣化程度.CheckedChanged
        If Check劣化程度.Checked = True Then
            Radio劣変1.Enabled = True
            Radio劣変2.Enabled = True
            Radio劣変3.Enabled = True
            ' Restores the grade from column 18 of the current CadData row: 2 and 3 pick their
            ' radio, and anything else, including empty, picks grade 1.
            If Val(SharedState.CadData(SharedState.WWorkLine, 18)) = 2 Then
                Radio劣変2.Checked = True
            ElseIf Val(SharedState.CadData(SharedState.WWorkLine, 18)) = 3 Then
                Radio劣変3.Checked = True
            Else
                Radio劣変1.Checked = True
            End If
            ' Checking the repair box here does not enable it; it is enabled when selecting grade
            ' 1 fires OnDeteriorationRepairChanged.
            If Val(SharedState.CadData(SharedState.WWorkLine, 24)) = 1 Then
                Check劣変改修.Checked = True
            End If
        Else
            ' Unchecking the radios below fires OnDeteriorationRepairChanged for each one that was
            ' checked, and that handler rewrites W2RekaNo.
            Radio劣変1.Enabled = False
            Radio劣変2.Enabled = False
            Radio劣変3.Enabled = False
            Check劣変改修.Enabled = False
            Radio劣変1.Checked = False
            Radio劣変2.Checked = False
            Radio劣変3.Checked = False
            Check劣変改修.Checked = False

            Check劣変改修.Enabled = False
        End If
    End Sub

    Private Sub OnDeteriorationRepairChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Radio劣変3.CheckedChanged, Radio劣変2.CheckedChanged, Radio劣変1.CheckedChanged
        ' The property named by Messages is read from whichever radio fired, and one more than its
        ' value is stored. The radio losing its check also fires this handler.
        SharedState.W2RekaNo = CallByName(sender, Messages.Ｈ20C(), CallType.Get) + 1
        ' Only a value of 0 can enable the repair box, and only while the group is enabled; any
        ' other value disables and unchecks it.
        If CallByName(sender, Messages.Ｈ20C(), CallType.Get) = 0 Then
            If Group劣化程度.Enabled Then
                Check劣変改修.Enabled = True
            Else
                Check劣変改修.Enabled = False
            End If
        Else
            Check劣変改修.Enabled = False
            Check劣変改修.Checked = False
        End If
    End Sub

    Private Sub OpenReferenceDrawing(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button建告1460呼出.Click
        ' This form and maincad are both disabled, so input goes only to the reference drawing
        ' form.
        Me.Enabled = False
        My.Forms.maincad.Enabled = False
        ' The drawing selector is set before Show is called.
        SharedState.ReferenceDrawing = 240
        My.Forms.SankozuSansyo.Show()
    End Sub
End Class
End Namespace
