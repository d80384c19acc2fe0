' Selects display mode 6, the same mode the short-line removal shows before its prompt, and checks
' only the slanted-wall item. When WorkSentakuSyile is 1, it draws legend A, shows the brace table
' panel and repaints.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad

    Private Sub ShowDiagonalWallView(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 斜め壁表示ToolStripMenuItem.Click
        WallUsageDisplay = 6

        FloorDisplayChk = False
        標準壁表示ToolStripMenuItem.Checked = False
        接合部表示ToolStripMenuItem.Checked = False
        基礎表示ToolStripMenuItem.Checked = False
        改修壁表示ToolStripMenuItem.Checked = False
        劣化表示ToolStripMenuItem.Checked = False
        斜め壁表示ToolStripMenuItem.Checked = True
        筋かい内法補正ToolStripMenuItem.Checked = False
        面材高補正ToolStripMenuItem.Checked = False
        横架材上端高ToolStripMenuItem.Checked = False

        If WorkSentakuSyile <> 1 Then Exit Sub
        ShowBraceLegendA()
        Panel筋かい表.Visible = True
        GamenSaihyoji()
    End Sub

End Class
End Namespace
