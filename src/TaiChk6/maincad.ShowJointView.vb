' Selects display mode 1 and checks only the joint item among the view options. When
' WorkSentakuSyile is 1, it draws legend B, shows the brace table panel and repaints; otherwise
' only the mode and checks change.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad

    Private Sub ShowJointView(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 接合部表示ToolStripMenuItem.Click
        WallUsageDisplay = 1

        FloorDisplayChk = False
        標準壁表示ToolStripMenuItem.Checked = False
        接合部表示ToolStripMenuItem.Checked = True
        基礎表示ToolStripMenuItem.Checked = False
        改修壁表示ToolStripMenuItem.Checked = False
        劣化表示ToolStripMenuItem.Checked = False
        斜め壁表示ToolStripMenuItem.Checked = False
        筋かい内法補正ToolStripMenuItem.Checked = False
        面材高補正ToolStripMenuItem.Checked = False
        横架材上端高ToolStripMenuItem.Checked = False

        If WorkSentakuSyile <> 1 Then Exit Sub
        ShowBraceLegendB()
        Panel筋かい表.Visible = True
        GamenSaihyoji()
    End Sub

End Class
End Namespace
