' Switches the plan to display mode 7 and makes the brace inner-dimension correction item the only
' checked view option. It first requires a nonzero story height for every floor that the selected
' story count uses. When WorkSentakuSyile is 1, it then draws the two-brace counts and repaints.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad

    Private Sub ApplyBraceInnerCorrection(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 筋かい内法補正ToolStripMenuItem.Click

        ' Val yields 0 for blank or non-numeric text, so an empty height box stops the switch. For
        ' example, a two-story plan with a first height of 2700 and a blank second box exits here.
        ' With no story radio checked, nothing is validated.
        If Radio平家建.Checked = True Then
            If Val(StoryHeightFirstFloorTextBox.Text) = 0 Then
                MessageBox.Show(m2, m3, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
        ElseIf Radio２階建.Checked = True Then
            If Val(StoryHeightFirstFloorTextBox.Text) = 0 Or Val(StoryHeightSecondFloorTextBox.Text) = 0 Then
                MessageBox.Show(m2, m3, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
        ElseIf Radio３階建.Checked = True Then
            If Val(StoryHeightFirstFloorTextBox.Text) = 0 Or Val(StoryHeightSecondFloorTextBox.Text) = 0 Or Val(StoryHeightThirdFloorTextBox.Text) = 0 Then
                MessageBox.Show(m2, m3, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
        End If

        ' Mode 7 and the menu checks below are set before the WorkSentakuSyile test, so they
        ' change even when drawing is skipped.
        WallUsageDisplay = 7

        FloorDisplayChk = False
        標準壁表示ToolStripMenuItem.Checked = False
        接合部表示ToolStripMenuItem.Checked = False
        基礎表示ToolStripMenuItem.Checked = False
        改修壁表示ToolStripMenuItem.Checked = False
        劣化表示ToolStripMenuItem.Checked = False
        斜め壁表示ToolStripMenuItem.Checked = False
        筋かい内法補正ToolStripMenuItem.Checked = True
        面材高補正ToolStripMenuItem.Checked = False
        横架材上端高ToolStripMenuItem.Checked = False

        If WorkSentakuSyile <> 1 Then Exit Sub
        ShowTwoBraceCounts()
        GamenSaihyoji()
    End Sub

End Class
End Namespace
