' Selects display mode 4 and makes the deterioration item the only checked view option. Legend E
' and the repaint run only when WorkSentakuSyile is 1, with no story-height check, and the brace
' table panel is left as it is.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad

    Private Sub ShowDeteriorationView(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 劣化表示ToolStripMenuItem.Click
        WallUsageDisplay = 4

        FloorDisplayChk = False
        標準壁表示ToolStripMenuItem.Checked = False
        接合部表示ToolStripMenuItem.Checked = False
        基礎表示ToolStripMenuItem.Checked = False
        改修壁表示ToolStripMenuItem.Checked = False
        劣化表示ToolStripMenuItem.Checked = True
        斜め壁表示ToolStripMenuItem.Checked = False
        筋かい内法補正ToolStripMenuItem.Checked = False
        面材高補正ToolStripMenuItem.Checked = False
        横架材上端高ToolStripMenuItem.Checked = False

        If WorkSentakuSyile <> 1 Then Exit Sub
        ShowBraceLegendE()
        GamenSaihyoji()
    End Sub

End Class
End Namespace
