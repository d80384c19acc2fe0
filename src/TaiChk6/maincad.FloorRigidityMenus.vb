' Handles the main form's floor-rigidity menu and check button: it opens a reference window,
' toggles a shading option and redraws, or runs check-item validation once a marker entry is found
' in shared data.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form



    '参照書
    Private Sub ShowFloorRigidityTable(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles 床剛性一覧表ToolStripMenuItem.Click
        ' Skips opening while the shared flag is set, and sets the drawing selector to 100 before
        ' showing the window.
        If SharedState.SankoFormChk = False Then
            SharedState.ReferenceDrawing = 100
            My.Forms.SankozuSansyo.Show()
        End If
    End Sub

    '床剛性範囲の表示
    Private Sub ToggleFloorRigidityMenu(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles 床剛性範囲下地塗ToolStripMenuItem.Click

        ' Flips the check mark, then redraws the screen.
        If 床剛性範囲下地塗ToolStripMenuItem.Checked = True Then
            床剛性範囲下地塗ToolStripMenuItem.Checked = False
        Else
            床剛性範囲下地塗ToolStripMenuItem.Checked = True
        End If

        Call GamenSaihyoji()
    End Sub


    Private Sub CheckDeteriorationDifference(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button劣化度差違.Click
        Dim index As Integer

        ' Checks entries 140 through 251 for Messages.hnq(); with no match the loop leaves index
        ' at 112, so the message shows and validation is skipped.
        For index = 0 To 111
            If SharedState.EhimeSyosiki(140 + index) = Messages.hnq() Then
                Exit For
            End If
        Next index
        If index >= 112 Then
            MessageBox.Show(Messages.nru(), Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        ' Clears the resize flag before validation runs.
        _isResizing = False
        Call ValidateCheckItems()

    End Sub

End Class
End Namespace
