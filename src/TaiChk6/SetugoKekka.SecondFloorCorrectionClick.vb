Namespace TaiChk6
Partial Public Class SetugoKekka
    Inherits System.Windows.Forms.Form

    Private Sub SecondFloorCorrectionClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button２階からの補正.Click
        ' The button shows on the 1st floor of a two-storey house only. It switches the L of a
        ' 1st-floor column under a 2nd-floor corner column (L1HasiraCHK, read by NanameL: True
        ' gives 1.0, False 1.2), as the main window's Ｌ１１階中柱２階出隅柱 items do.
        SharedState.L1HasiraCHK = Not SharedState.L1HasiraCHK
        maincad.Ｌ１１０ToolStripMenuItem.Checked = SharedState.L1HasiraCHK
        maincad.Ｌ１１２ToolStripMenuItem.Checked = Not SharedState.L1HasiraCHK

        ' Load rebuilds the tables while SetugoKekkaKeisanCHK is False, reporting on the main
        ' window's progress panel as when the window is opened, and redraws the 1st floor.
        maincad.ProgressBar進捗.Value = 0
        maincad.Panel進捗.Visible = True
        SharedState.SetugoKekkaKeisanCHK = False
        OnSetugoKekkaLoad(sender, e)
    End Sub

End Class
End Namespace
