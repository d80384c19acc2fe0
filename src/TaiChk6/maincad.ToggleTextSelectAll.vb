' Flips the check mark on テキスト全選択ToolStripMenuItem on each click and copies the new state into
' TextSentakuChk and slot 98 of KankyoSettei in StructuralCalc.SharedState.
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic.PowerPacks
Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    Private Sub ToggleTextSelectAll(ByVal sender As Object, ByVal e As EventArgs) Handles テキスト全選択ToolStripMenuItem.Click
        If テキスト全選択ToolStripMenuItem.Checked = False Then
            テキスト全選択ToolStripMenuItem.Checked = True
            StructuralCalc.SharedState.TextSentakuChk = True
            ' Slot 98 gets the value of Messages.jue() while checked and of Messages.iss() while
            ' unchecked, so it changes together with TextSentakuChk.
            StructuralCalc.SharedState.KankyoSettei(98) = StructuralCalc.Messages.jue()
        Else
            テキスト全選択ToolStripMenuItem.Checked = False
            StructuralCalc.SharedState.TextSentakuChk = False
            StructuralCalc.SharedState.KankyoSettei(98) = StructuralCalc.Messages.iss()
        End If
    End Sub

End Class
End Namespace
