' Clears wall reduction input after the user confirms. For each CAD line whose column 0 is 4 and
' whose column 39 is above zero, it zeroes columns 40 to 42. It then blanks the three KabeTeigen
' tables, resets their counts and KabeSujiHoseiChk, and reports how many lines were changed.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.PowerPacks
Imports System.Drawing.Drawing2D
Imports System.Math
Imports VB = Microsoft.VisualBasic
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    '****************************************
    '   階高低減の入力をクリア（枠組は終了）
    '****************************************
    Private Sub DeleteUnusedBracingClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 階高低減内容クリアToolStripMenuItem.Click
        Dim num As Single
        Dim i As Integer = 0, count As Integer = 0
        Dim j As Integer
        num = 0
        '枠組工法なら終了
        If Radio枠組工法.Checked = True Then Exit Sub
        ' With all three counts at zero there is nothing to clear, so no prompt is shown.
        If SharedState.KabeTeigen1Count = 0 And SharedState.KabeTeigen2Count = 0 And SharedState.KabeTeigen3Count = 0 Then Exit Sub
        If MessageBox.Show(Messages.ClearStoryHeightReductionConfirm(), Messages.ConfirmTitle(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
            For i = 1 To SharedState.LineCount
                ' Val gives 0 for non-numeric text, so such lines are skipped; "12.5" gives 12.5
                ' and qualifies.
                num = Val(SharedState.CadData(i, 39))
                If SharedState.CadData(i, 0) = 4 And num > 0 Then
                    count += 1
                    SharedState.CadData(i, 40) = 0
                    SharedState.CadData(i, 41) = 0
                    SharedState.CadData(i, 42) = 0
                End If
            Next
            ' The fixed bounds blank every slot up to 100 by 35, whatever the counts say.
            For i = 0 To 100
                For j = 0 To 35
                    SharedState.KabeTeigen1(i, j) = ""
                    SharedState.KabeTeigen2(i, j) = ""
                    SharedState.KabeTeigen3(i, j) = ""
                Next
            Next
            SharedState.KabeTeigen1Count = 0
            SharedState.KabeTeigen2Count = 0
            SharedState.KabeTeigen3Count = 0
            SharedState.KabeSujiHoseiChk = False
            ' count tallies only changed CAD lines, because the tables are cleared either way.
            If count = 0 Then
                MessageBox.Show(Messages.NoStoryHeightReductionCleared(), Messages.InformationTitle(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Else
                MessageBox.Show(count & Messages.StoryHeightReductionClearedSuffix(), Messages.InformationTitle(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                ' HozonCHK is set only when a CAD line changed.
                SharedState.HozonCHK = True
            End If
        End If
    End Sub
End Class
End Namespace
