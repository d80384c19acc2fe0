' Handlers for two parts of the main form. One toggles the unevaluated-weight check box, tinting
' the weight input groups whose value is zero and restoring the default colour when unchecked. The
' other confirms with the user, then opens the reference drawing window. Before opening it, that
' handler locks the menus, toolbar, panels and board, and it records a value in SharedState.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form
    Private Sub OnUncalculatedCheckChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check未計算.CheckedChanged
        ' The checked branch only tints groups. Groups whose value is nonzero are not touched, so
        ' they keep whatever colour they already had.
        If Check未計算.Checked = True Then
            Check未計算.BackColor = Color.FromArgb(0, 192, 0)
            'グループ枠の色
            If Val(Text屋根地震時重量1.Text) = 0 Then
                Group屋根重量1.BackColor = Color.FromArgb(230, 255, 230)
            End If
            If Val(Text外壁重量1.Text) = 0 Then
                Group外壁重量1.BackColor = Color.FromArgb(230, 255, 230)
            End If
            If Val(Text内壁重量1.Text) = 0 Then
                Group内壁重量1.BackColor = Color.FromArgb(230, 255, 230)
            End If
            If Val(Text床地震時重量1.Text) = 0 Then
                Group床重量1.BackColor = Color.FromArgb(230, 255, 230)
            End If
            If Val(Textバル地震時重量1.Text) = 0 Then
                Groupバルコニー重量1.BackColor = Color.FromArgb(230, 255, 230)
            End If
            '----
            If Val(Text屋根地震時重量2.Text) = 0 Then
                Group屋根重量2.BackColor = Color.FromArgb(230, 255, 230)
            End If
            If Val(Text外壁重量2.Text) = 0 Then
                Group外壁重量2.BackColor = Color.FromArgb(230, 255, 230)
            End If
            If Val(Text内壁重量2.Text) = 0 Then
                Group内壁重量2.BackColor = Color.FromArgb(230, 255, 230)
            End If
            If Val(Text床地震時重量2.Text) = 0 Then
                Group床重量2.BackColor = Color.FromArgb(230, 255, 230)
            End If
            If Val(Textバル地震時重量2.Text) = 0 Then
                Groupバルコニー重量2.BackColor = Color.FromArgb(230, 255, 230)
            End If
            '----
            If Val(Text屋根地震時重量3.Text) = 0 Then
                Group屋根重量3.BackColor = Color.FromArgb(230, 255, 230)
            End If
            If Val(Text外壁重量3.Text) = 0 Then
                Group外壁重量3.BackColor = Color.FromArgb(230, 255, 230)
            End If
            If Val(Text内壁重量3.Text) = 0 Then
                Group内壁重量3.BackColor = Color.FromArgb(230, 255, 230)
            End If
        Else
            ' Unchecking resets all 13 tintable groups, plus GroupBox64, to the system Control
            ' colour, whatever their values are.
            Check未計算.BackColor = Color.Gray
            'グループ枠の色
            Group屋根重量1.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
            GroupBox64.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Group外壁重量1.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Group内壁重量1.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Group床重量1.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Groupバルコニー重量1.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Group屋根重量2.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Group外壁重量2.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Group内壁重量2.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Group床重量2.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Groupバルコニー重量2.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Group屋根重量3.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Group外壁重量3.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Group内壁重量3.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        End If
    End Sub


    ''' <summary>
    ''' One handler serves all three outer-wall help buttons, so every level shows the same guide
    ''' and the same window.
    ''' </summary>
    Private Sub ConfirmAndShowSankozu(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button外壁補助説明1.Click, Button外壁補助説明2.Click, Button外壁補助説明3.Click
        Dim w_ans As Integer
        ' With Option Strict Off, the DialogResult converts implicitly to Integer.
        ' DialogResult.Yes has the same value as vbYes, which the comparison below relies on.
        w_ans = MessageBox.Show(Messages.Zyuuryousetti_Guide_Msg, Messages.TITLE_MSG, _
        MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
        If w_ans <> vbYes Then
            Exit Sub
        End If
        ' If SharedState.SankoFormChk is already True, the handler returns before any control is
        ' disabled, so the form stays usable.
        If SharedState.SankoFormChk = True Then
            Exit Sub
        End If

        ファイルToolStripMenuItem.Enabled = False
        読込履歴ToolStripMenuItem.Enabled = False
        編集ToolStripMenuItem.Enabled = False
        表示ToolStripMenuItem.Enabled = False
        印刷ToolStripMenuItem.Enabled = False
        環境設定ToolStripMenuItem.Enabled = False
        ヘルプToolStripMenuItem.Enabled = False 'ヘルプ
        Panel入力状態.Enabled = False
        GroupBox1.Enabled = False
        GroupBox2.Enabled = False
        ToolStrip1.Enabled = False 'ツールバー
        main_bord.Enabled = False
        ' The window-opening path stores 230 here before showing SankozuSansyo.
        SharedState.ReferenceDrawing = 230

        '参考図ウィンドウ表示
        SankozuSansyo.Show()

    End Sub


End Class
End Namespace
