' Asks for confirmation when the wall-spec clear button is clicked, then blanks the three
' wall-spec combos and re-enables the first and third.
Namespace TaiChk6
    Partial Public Class maincad
        Inherits System.Windows.Forms.Form

        Private Sub ConfirmClearCombos(sender As Object, e As EventArgs) Handles WallSpecNewClearButton.Click
            ' Yes is the default button, so Enter confirms; No changes nothing.
            If MessageBox.Show(StructuralCalc.Messages.ClearConfirmMessage(), StructuralCalc.Messages.ClearConfirmCaption(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                WallSpecCombo1.Text = ""
                WallSpecCombo2.Text = ""
                WallSpecCombo3.Text = ""
                WallSpecCombo1.Enabled = True
                WallSpecCombo3.Enabled = True
            End If
        End Sub

    End Class
End Namespace
