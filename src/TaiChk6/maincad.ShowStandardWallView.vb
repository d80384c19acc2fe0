' Returns the plan to standard display mode 0 with only the standard-wall item checked, repaints,
' and then redraws the brace diagram.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad

    Private Sub ShowStandardWallView(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 標準壁表示ToolStripMenuItem.Click
        WallUsageDisplay = 0

        FloorDisplayChk = False
        標準壁表示ToolStripMenuItem.Checked = True
        接合部表示ToolStripMenuItem.Checked = False
        基礎表示ToolStripMenuItem.Checked = False
        改修壁表示ToolStripMenuItem.Checked = False
        劣化表示ToolStripMenuItem.Checked = False
        斜め壁表示ToolStripMenuItem.Checked = False
        筋かい内法補正ToolStripMenuItem.Checked = False
        面材高補正ToolStripMenuItem.Checked = False
        横架材上端高ToolStripMenuItem.Checked = False

        GamenSaihyoji()
        ShowBraceDiagram()
        ' Unlike the other views, this runs with no WorkSentakuSyile test. The brace table shows
        ' only when the direction item is checked, KanaKeisanCHK is at least 1 and サブパネル is
        ' checked; failing any of these hides it.
        If 筋かい方向表示ToolStripMenuItem.Checked = True And KanaKeisanCHK >= 1 Then
            If サブパネルToolStripMenuItem.Checked = True Then
                Panel筋かい表.Visible = True
            Else
                Panel筋かい表.Visible = False
            End If
        Else
            Panel筋かい表.Visible = False
        End If
    End Sub
End Class
End Namespace
