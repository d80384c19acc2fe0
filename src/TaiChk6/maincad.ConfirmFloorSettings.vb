' Handles the story-height panel of the main form: it tidies the typed values, asks before
' overwriting the stored structure data, and copies floor heights, beam values, N values and joint
' values into SharedState arrays. ConfirmFloorSettings reformats the boxes, checks each used
' floor's values against a 2 to 4 range, calls ClearStoredFloorValues and then writes the arrays.
' It then recomputes or resets load settings, drops any wall-reduction tables and re-enables the
' main menus and controls. EnableMainControls does only that final re-enabling step, so leaving
' the panel that way stores nothing.
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports Microsoft.VisualBasic
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

#Region "階高設定"

    ''' <summary>
    ''' Runs in stages: reformat the inputs, confirm with the user, validate, store into
    ''' SharedState, adjust dependent settings, then restore the main UI. Answering No at the dialog
    ''' leaves SharedState untouched and the panel open, although the boxes already show the
    ''' reformatted text.
    ''' </summary>
    Private Sub ConfirmFloorSettings(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button階高設定.Click

        ' Val reads only a leading number and gives 0 for text it cannot read, so "2.7m" becomes
        ' 2.7 and a blank box becomes a formatted zero before any check runs.
        If Radio平家建.Checked = True Then
            StoryHeightFirstFloorTextBox.Text = Format(Val(StoryHeightFirstFloorTextBox.Text), My.Resources.prn_ihk)
            BeamStoryHeightFirstFloorTextBox.Text = Format(Val(BeamStoryHeightFirstFloorTextBox.Text), My.Resources.prn_ihk)
            NCorrectionFirstFloorTextBox.Text = Format(Val(NCorrectionFirstFloorTextBox.Text), My.Resources.prn_ieo)
            BeamSpanFirstFloorTextBox.Text = Format(Val(BeamSpanFirstFloorTextBox.Text), My.Resources.prn_ihk)
        ElseIf Radio２階建.Checked = True Then
            StoryHeightFirstFloorTextBox.Text = Format(Val(StoryHeightFirstFloorTextBox.Text), My.Resources.prn_ihk)
            BeamStoryHeightFirstFloorTextBox.Text = Format(Val(BeamStoryHeightFirstFloorTextBox.Text), My.Resources.prn_ihk)
            NCorrectionFirstFloorTextBox.Text = Format(Val(NCorrectionFirstFloorTextBox.Text), My.Resources.prn_ieo)
            BeamSpanFirstFloorTextBox.Text = Format(Val(BeamSpanFirstFloorTextBox.Text), My.Resources.prn_ihk)
            StoryHeightSecondFloorTextBox.Text = Format(Val(StoryHeightSecondFloorTextBox.Text), My.Resources.prn_ihk)
            BeamStoryHeightSecondFloorTextBox.Text = Format(Val(BeamStoryHeightSecondFloorTextBox.Text), My.Resources.prn_ihk)
            NCorrectionSecondFloorTextBox.Text = Format(Val(NCorrectionSecondFloorTextBox.Text), My.Resources.prn_ieo)
            BeamSpanSecondFloorTextBox.Text = Format(Val(BeamSpanSecondFloorTextBox.Text), My.Resources.prn_ihk)
        ElseIf Radio３階建.Checked = True Then
            ' The three-story branch never reformats the NCorrection boxes, unlike the one- and
            ' two-story branches.
            StoryHeightFirstFloorTextBox.Text = Format(Val(StoryHeightFirstFloorTextBox.Text), My.Resources.prn_ihk)
            BeamStoryHeightFirstFloorTextBox.Text = Format(Val(BeamStoryHeightFirstFloorTextBox.Text), My.Resources.prn_ihk)
            BeamSpanFirstFloorTextBox.Text = Format(Val(BeamSpanFirstFloorTextBox.Text), My.Resources.prn_ihk)
            StoryHeightSecondFloorTextBox.Text = Format(Val(StoryHeightSecondFloorTextBox.Text), My.Resources.prn_ihk)
            BeamStoryHeightSecondFloorTextBox.Text = Format(Val(BeamStoryHeightSecondFloorTextBox.Text), My.Resources.prn_ihk)
            BeamSpanSecondFloorTextBox.Text = Format(Val(BeamSpanSecondFloorTextBox.Text), My.Resources.prn_ihk)
            StoryHeightThirdFloorTextBox.Text = Format(Val(StoryHeightThirdFloorTextBox.Text), My.Resources.prn_ihk)
            BeamStoryHeightThirdFloorTextBox.Text = Format(Val(BeamStoryHeightThirdFloorTextBox.Text), My.Resources.prn_ihk)
            Text横架３階.Text = Format(Val(Text横架３階.Text), My.Resources.prn_ihk)
        End If
        ' The joint boxes are reformatted whatever the floor count, and they are later stored
        ' without any range check.
        JointRank1TextBox.Text = Format(Val(JointRank1TextBox.Text), My.Resources.prn_idb)
        JointRank21TextBox.Text = Format(Val(JointRank21TextBox.Text), My.Resources.prn_idb)
        JointRank2TextBox.Text = Format(Val(JointRank2TextBox.Text), My.Resources.prn_idb)
        JointRank3TextBox.Text = Format(Val(JointRank3TextBox.Text), My.Resources.prn_idb)
        JointRank4TextBox.Text = Format(Val(JointRank4TextBox.Text), My.Resources.prn_idb)

        ' Nothing below runs unless the user answers Yes; the default button is Yes.
        If MessageBox.Show(My.Resources.mesg_ydataYN, "構造データの更新", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) _
            = Windows.Forms.DialogResult.Yes Then

            'アイテムラベル初期化実行
            Label建物の仕様.Text = ""
            ' These labels are cleared before validation, so they stay blank even when a later
            ' check rejects the input and exits.
            Label３層名.Text = ""
            Label補正積雪.Text = ""

            ' Used only as the outer counter of the wall-reduction clearing loop further down.
            Dim k As Integer

            '階高設定
            If Radio平家建.Checked = True Then
                ' If a check fails the method exits before the arrays are cleared, so they keep
                ' their earlier values and the panel stays open until valid input is confirmed.
                If Val(StoryHeightFirstFloorTextBox.Text) = 0 Or Val(NCorrectionFirstFloorTextBox.Text) = 0 Or Val(BeamSpanFirstFloorTextBox.Text) = 0 Then
                    ' The zero check comes first, so a blank box shows this message rather than
                    ' the below-minimum one, even though 0 is also below 2.
                    MessageBox.Show(My.Resources.mesg_T, My.Resources.mesgbox1, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
                ' Story height and beam span must lie within 2 to 4 inclusive: 1.5 fails here, 4.5
                ' fails the next check, and 2 or 4 pass. BeamStoryHeight has no range check.
                If Val(StoryHeightFirstFloorTextBox.Text) < 2 Or Val(BeamSpanFirstFloorTextBox.Text) < 2 Then
                    MessageBox.Show(My.Resources.mesg_ks, My.Resources.mesgbox1, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
                If Val(StoryHeightFirstFloorTextBox.Text) > 4 Or Val(BeamSpanFirstFloorTextBox.Text) > 4 Then
                    MessageBox.Show(My.Resources.mesg_lc, My.Resources.mesgbox1, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
                ' Clearing first makes sure that slots for floors above the chosen count hold 0
                ' rather than values from an earlier, taller setting.
                ClearStoredFloorValues()
                SharedState.構造階高(1) = Val(StoryHeightFirstFloorTextBox.Text)
                SharedState.構造横階高(1) = Val(BeamStoryHeightFirstFloorTextBox.Text)
                SharedState.構造Ｎ値(1) = Val(NCorrectionFirstFloorTextBox.Text)
                SharedState.構造横架(1) = Val(BeamSpanFirstFloorTextBox.Text)
            ElseIf Radio２階建.Checked = True Then
                ' Every floor in use needs a non-zero N value in the one- and two-story modes.
                If Val(StoryHeightFirstFloorTextBox.Text) = 0 Or Val(NCorrectionFirstFloorTextBox.Text) = 0 Or Val(BeamSpanFirstFloorTextBox.Text) = 0 Or _
                   Val(StoryHeightSecondFloorTextBox.Text) = 0 Or Val(NCorrectionSecondFloorTextBox.Text) = 0 Or Val(BeamSpanSecondFloorTextBox.Text) = 0 Then
                    MessageBox.Show(My.Resources.mesg_T, My.Resources.mesgbox1, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
                If Val(StoryHeightFirstFloorTextBox.Text) < 2 Or Val(BeamSpanFirstFloorTextBox.Text) < 2 Or Val(StoryHeightSecondFloorTextBox.Text) < 2 Or Val(BeamSpanSecondFloorTextBox.Text) < 2 Then
                    MessageBox.Show(My.Resources.mesg_ks, My.Resources.mesgbox1, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
                If Val(StoryHeightFirstFloorTextBox.Text) > 4 Or Val(BeamSpanFirstFloorTextBox.Text) > 4 Or _
                   Val(StoryHeightSecondFloorTextBox.Text) > 4 Or Val(BeamSpanSecondFloorTextBox.Text) > 4 Then
                    MessageBox.Show(My.Resources.mesg_lc, My.Resources.mesgbox1, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
                ClearStoredFloorValues()
                SharedState.構造階高(1) = Val(StoryHeightFirstFloorTextBox.Text)
                SharedState.構造横階高(1) = Val(BeamStoryHeightFirstFloorTextBox.Text)
                SharedState.構造Ｎ値(1) = Val(NCorrectionFirstFloorTextBox.Text)
                SharedState.構造横架(1) = Val(BeamSpanFirstFloorTextBox.Text)
                SharedState.構造階高(2) = Val(StoryHeightSecondFloorTextBox.Text)
                SharedState.構造横階高(2) = Val(BeamStoryHeightSecondFloorTextBox.Text)
                SharedState.構造Ｎ値(2) = Val(NCorrectionSecondFloorTextBox.Text)
                SharedState.構造横架(2) = Val(BeamSpanSecondFloorTextBox.Text)
            ElseIf Radio３階建.Checked = True Then
                ' The three-story checks leave out the N values, which matches the zeros stored
                ' for all three floors below.
                If Val(StoryHeightFirstFloorTextBox.Text) = 0 Or Val(BeamSpanFirstFloorTextBox.Text) = 0 Or Val(StoryHeightSecondFloorTextBox.Text) = 0 Or _
                   Val(BeamSpanSecondFloorTextBox.Text) = 0 Or Val(StoryHeightThirdFloorTextBox.Text) = 0 Or Val(Text横架３階.Text) = 0 Then
                    MessageBox.Show(My.Resources.mesg_T, My.Resources.mesgbox1, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
                If Val(StoryHeightFirstFloorTextBox.Text) < 2 Or Val(BeamSpanFirstFloorTextBox.Text) < 2 Or Val(StoryHeightSecondFloorTextBox.Text) < 2 Or _
                Val(BeamSpanSecondFloorTextBox.Text) < 2 Or Val(StoryHeightThirdFloorTextBox.Text) < 2 Or Val(Text横架３階.Text) < 2 Then
                    MessageBox.Show(My.Resources.mesg_ks, My.Resources.mesgbox1, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
                If Val(StoryHeightFirstFloorTextBox.Text) > 4 Or Val(BeamSpanFirstFloorTextBox.Text) > 4 Or Val(StoryHeightSecondFloorTextBox.Text) > 4 Or _
                Val(BeamSpanSecondFloorTextBox.Text) > 4 Or Val(StoryHeightThirdFloorTextBox.Text) > 4 Or Val(Text横架３階.Text) > 4 Then
                    MessageBox.Show(My.Resources.mesg_lc, My.Resources.mesgbox1, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If

                ClearStoredFloorValues()
                SharedState.構造階高(1) = Val(StoryHeightFirstFloorTextBox.Text)
                SharedState.構造横階高(1) = Val(BeamStoryHeightFirstFloorTextBox.Text)
                ' In three-story mode each floor's N value is stored as 0, whatever its box holds.
                SharedState.構造Ｎ値(1) = 0
                SharedState.構造横架(1) = Val(BeamSpanFirstFloorTextBox.Text)
                SharedState.構造階高(2) = Val(StoryHeightSecondFloorTextBox.Text)
                SharedState.構造横階高(2) = Val(BeamStoryHeightSecondFloorTextBox.Text)
                SharedState.構造Ｎ値(2) = 0
                SharedState.構造横架(2) = Val(BeamSpanSecondFloorTextBox.Text)
                SharedState.構造階高(3) = Val(StoryHeightThirdFloorTextBox.Text)
                SharedState.構造横階高(3) = Val(BeamStoryHeightThirdFloorTextBox.Text)
                SharedState.構造Ｎ値(3) = 0
                SharedState.構造横架(3) = Val(Text横架３階.Text)
            Else
                ' With no floor-count radio checked, every floor slot and every joint slot ends up
                ' zero.
                ClearStoredFloorValues()
            End If

            '接合部設定
            SharedState.接合部KN(1) = Val(JointRank1TextBox.Text)
            ' Slot 2 takes JointRank21 and slots 3 to 5 take JointRank2 to JointRank4, so the box
            ' names do not match their slot numbers.
            SharedState.接合部KN(2) = Val(JointRank21TextBox.Text)
            SharedState.接合部KN(3) = Val(JointRank2TextBox.Text)
            SharedState.接合部KN(4) = Val(JointRank3TextBox.Text)
            SharedState.接合部KN(5) = Val(JointRank4TextBox.Text)

            ' Only a warning: saving continues. It reads all three story-height boxes whatever the
            ' floor count, so text left in an unused floor's box also counts toward the 3.4 limit.
            If Radio一般診断.Checked = True And (Val(StoryHeightFirstFloorTextBox.Text) > 3.4 Or _
               Val(StoryHeightSecondFloorTextBox.Text) > 3.4 Or Val(StoryHeightThirdFloorTextBox.Text) > 3.4) Then
                MessageBox.Show(My.Resources.mesg_i, My.Resources.mesgbox1, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            End If

            ' A beam story height above 3.4 also only warns, but it turns off the joint group and
            ' forces the no-joint-calculation option. A later confirm with every value at 3.4 or
            ' below turns the group back on.
            If Val(BeamStoryHeightFirstFloorTextBox.Text) > 3.4 Or Val(BeamStoryHeightSecondFloorTextBox.Text) > 3.4 Or Val(BeamStoryHeightThirdFloorTextBox.Text) > 3.4 Then
                MessageBox.Show(My.Resources.mesg_ih, My.Resources.mesgbox1, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                GroupBox7.Enabled = False
                Check概要接合部.Checked = False
                Radio接合金物計算無.Checked = True
            Else
                GroupBox7.Enabled = True
            End If

            ' VB's And and Or evaluate every operand. A blank box reads as 0 and passes the 3.2
            ' limit, so unused floors never block this branch.
            If SharedState.TasetuTiku = 1 And Val(StoryHeightFirstFloorTextBox.Text) <= 3.2 And Val(StoryHeightSecondFloorTextBox.Text) <= 3.2 And Val(StoryHeightThirdFloorTextBox.Text) <= 3.2 Then

                ' Each roof type from 0 to 2 sets one roof weight and one floor load, and
                ' FloorLoad2 always gets the same value as FloorLoad; any other YaneSyurui leaves
                ' all three values as they were. For example, type 1 gives 2 and 2.61.
                If SharedState.YaneSyurui = 0 Then
                    '瓦
                    SharedState.YaneJuryo = 1.43 : SharedState.FloorLoad = 2.16 : SharedState.FloorLoad2 = 2.16

                ElseIf SharedState.YaneSyurui = 1 Then
                    'スレート
                    SharedState.YaneJuryo = 2 : SharedState.FloorLoad = 2.61 : SharedState.FloorLoad2 = 2.61

                ElseIf SharedState.YaneSyurui = 2 Then
                    '金属板
                    SharedState.YaneJuryo = 3.23 : SharedState.FloorLoad = 2.86 : SharedState.FloorLoad2 = 2.86

                End If

                'アイテムラベル初期化実行
                Label重量３層.Text = ""
                ' The per-floor weight and correction labels and boxes are emptied, and the Ju
                ' flags are zeroed, so that no earlier correction stays on screen or in state.
                Label重量２層.Text = ""
                Label重量１層.Text = ""
                Label補正積雪.Text = ""
                Label補正３層.Text = ""
                Label補正２層.Text = ""
                Label補正１層.Text = ""
                Text補正重量３層.Text = ""
                Text補正重量２層.Text = ""
                Text補正重量１層.Text = ""
                SharedState.JuYaneSyurui = 0
                SharedState.JuTasetuTiku = 0
                SharedState.JuSekisetu = 0
            Else
                ' Taken whenever the TasetuTiku value is not 1 or any story height is above 3.2.
                Call ValidateStructureInputs()
            End If
            '壁低減変更などの場合
            If SharedState.KabeTeigen1Count > 0 Or SharedState.KabeTeigen2Count > 0 Or SharedState.KabeTeigen3Count > 0 Then
                MessageBox.Show(My.Resources.mesg_hs, My.Resources.mesgbox1, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                ' Clears rows 0 to 100 and columns 0 to 35 of all three tables, 101 by 36 cells
                ' each.
                For k = 0 To 100 Step 1
                    For j As Integer = 0 To 35 Step 1
                        SharedState.KabeTeigen1(k, j) = ""
                        SharedState.KabeTeigen2(k, j) = ""
                        SharedState.KabeTeigen3(k, j) = ""
                    Next
                Next
                ' The counts are reset after the tables are emptied, so the next confirm skips
                ' this block.
                SharedState.KabeTeigen1Count = 0
                SharedState.KabeTeigen2Count = 0
                SharedState.KabeTeigen3Count = 0
            End If

            'メニュー表示
            ファイルToolStripMenuItem.Enabled = True
            読込履歴ToolStripMenuItem.Enabled = True
            編集ToolStripMenuItem.Enabled = True
            表示ToolStripMenuItem.Enabled = True
            表示２ToolStripMenuItem.Enabled = True
            印刷ToolStripMenuItem.Enabled = True
            環境設定ToolStripMenuItem.Enabled = True
            ヘルプToolStripMenuItem.Enabled = True
            ' From here on the steps repeat EnableMainControls step for step, so a change to one
            ' should be matched in the other.
            GroupBox1.Enabled = True
            GroupBox2.Enabled = True
            ' Lets pending messages, such as the repaint of the newly enabled controls, run before
            ' the panel is hidden.
            Application.DoEvents()

            '入力状態表示
            Panel入力状態.Enabled = True
            ToolStrip1.Enabled = True
            TabControl1.Enabled = True
            ' Hiding the panel is the last step, so every early Exit Sub above leaves it open for
            ' correction.
            Panel階高設定.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Zeroes floor slots 0 to 3 of the four per-floor arrays and joint slots 1 to 5. Slot 0 is
    ''' cleared even though ConfirmFloorSettings writes only slots 1 to 3. The joint slots are
    ''' cleared here and then written again by ConfirmFloorSettings straight after.
    ''' </summary>
    Private Sub ClearStoredFloorValues()
        '構造計算初期設定
        Dim k As Integer
        ' The bound of 3 means each per-floor array must have at least four slots.
        For k = 0 To 3 Step 1
            SharedState.構造階高(k) = 0
            SharedState.構造横階高(k) = 0
            SharedState.構造Ｎ値(k) = 0
            SharedState.構造横架(k) = 0
        Next

        SharedState.接合部KN(1) = 0
        SharedState.接合部KN(2) = 0
        SharedState.接合部KN(3) = 0
        SharedState.接合部KN(4) = 0
        SharedState.接合部KN(5) = 0
    End Sub

    ''' <summary>
    ''' Linked to the back button: it restores the menus and controls and hides the panel, but
    ''' writes nothing to SharedState and leaves the boxes as they are. Any reformatting already
    ''' done by an earlier confirm attempt stays visible.
    ''' </summary>
    Private Sub EnableMainControls(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button階高設定戻る.Click

        'メニュー表示
        ファイルToolStripMenuItem.Enabled = True
        読込履歴ToolStripMenuItem.Enabled = True
        編集ToolStripMenuItem.Enabled = True
        表示ToolStripMenuItem.Enabled = True
        表示２ToolStripMenuItem.Enabled = True
        印刷ToolStripMenuItem.Enabled = True
        環境設定ToolStripMenuItem.Enabled = True
        ヘルプToolStripMenuItem.Enabled = True
        GroupBox1.Enabled = True
        GroupBox2.Enabled = True
        ' This matches the DoEvents call in ConfirmFloorSettings, so both exits give the enabled
        ' controls a chance to repaint before the panel disappears.
        Application.DoEvents()

        '入力状態表示
        Panel入力状態.Enabled = True
        ToolStrip1.Enabled = True
        TabControl1.Enabled = True
        Panel階高設定.Visible = False
    End Sub

#End Region

End Class
End Namespace
