' Selects display mode 3 and checks only the renovation-wall item. When WorkSentakuSyile is 1, it
' draws legend D, shows the brace table panel and repaints.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad

    Private Sub ShowRenovationWallView(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 改修壁表示ToolStripMenuItem.Click
        WallUsageDisplay = 3
        ' This is the only view switch in these handlers that sets FloorDisplayChk to True; every
        ' other one clears it.
        FloorDisplayChk = True
        標準壁表示ToolStripMenuItem.Checked = False
        接合部表示ToolStripMenuItem.Checked = False
        基礎表示ToolStripMenuItem.Checked = False
        改修壁表示ToolStripMenuItem.Checked = True
        劣化表示ToolStripMenuItem.Checked = False
        斜め壁表示ToolStripMenuItem.Checked = False
        筋かい内法補正ToolStripMenuItem.Checked = False
        面材高補正ToolStripMenuItem.Checked = False
        横架材上端高ToolStripMenuItem.Checked = False

        If WorkSentakuSyile <> 1 Then Exit Sub
        ShowBraceLegendD()
        Panel筋かい表.Visible = True

        GamenSaihyoji()

    End Sub
End Class
End Namespace
