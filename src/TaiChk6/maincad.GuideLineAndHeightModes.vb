' Two menu handlers put the form into a guide-line mode, and a button handler prepares and shows
' the floor-height panel. Each guide-line handler saves the status bar text in _previousStatusText
' and shows its own guidance message. It then disables the menus, lists, panels and back controls
' and sets _clickCount to 1 or 2; nothing here turns those controls back on. RefreshFloorHeights
' locks a wider set of controls and then checks which story-count radio button is set. It either
' fills the height, beam and N fields from the floor-indexed SharedState arrays, or resets both
' the fields and those arrays to defaults, and finally centres and shows Panel階高設定.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits Form

    ''' <summary>
    ''' Disables the same controls as the connect handler. Only the guidance message and the value
    ''' of _clickCount differ, so both lists have to be edited together, and with the list
    ''' PickGuideLine gives back.
    ''' </summary>
    Private Sub BeginGuideLineExtend(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 補助線延長ToolStripMenuItem.Click
        ' The old status text has to be saved before the next line overwrites it with the guidance
        ' message.
        _previousStatusText = ToolStripStatusLabel1.Text '元
        ToolStripStatusLabel1.Text = Messages.補助線延長_案内()
        ファイルToolStripMenuItem.Enabled = False
        読込履歴ToolStripMenuItem.Enabled = False
        編集ToolStripMenuItem.Enabled = False
        表示ToolStripMenuItem.Enabled = False
        環境設定ToolStripMenuItem.Enabled = False
        ヘルプToolStripMenuItem.Enabled = False
        ' Turning off the group boxes, list boxes, panels and hardware-list button keeps the user
        ' from editing other data while the mode is active.
        GroupBox1.Enabled = False
        GroupBox2.Enabled = False
        Panel属性移動.Enabled = False
        ListBox7.Enabled = False
        Group精密Box.Enabled = False
        List室名一覧.Enabled = False
        Button接合金物一覧.Enabled = False
        Panel筋かい表.Enabled = False
        戻るToolStripMenuItem.Enabled = False
        ' The back action is reachable from both a menu item and a toolbar button, so both are
        ' switched off.
        ToolStrip戻る.Enabled = False
        ' _clickCount is a single shared field. BeginGuideLineJoin writes 2 into it, so whichever
        ' of the two handlers ran last decides which mode the field reports.
        _clickCount = 1
    End Sub
    ''' <summary>
    ''' This handler locks exactly the same controls as BeginGuideLineExtend, so adding a control to
    ''' one list means adding it to the other.
    ''' </summary>
    Private Sub BeginGuideLineJoin(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 補助線連結ToolStripMenuItem.Click
        _previousStatusText = ToolStripStatusLabel1.Text '元
        ToolStripStatusLabel1.Text = Messages.補助線連結_案内()
        ファイルToolStripMenuItem.Enabled = False
        読込履歴ToolStripMenuItem.Enabled = False
        編集ToolStripMenuItem.Enabled = False
        表示ToolStripMenuItem.Enabled = False
        環境設定ToolStripMenuItem.Enabled = False
        ヘルプToolStripMenuItem.Enabled = False
        GroupBox1.Enabled = False
        GroupBox2.Enabled = False
        Panel属性移動.Enabled = False
        ListBox7.Enabled = False
        Group精密Box.Enabled = False
        List室名一覧.Enabled = False
        Button接合金物一覧.Enabled = False
        Panel筋かい表.Enabled = False
        戻るToolStripMenuItem.Enabled = False
        ToolStrip戻る.Enabled = False
        _clickCount = 2
    End Sub
    ''' <summary>
    ''' The text boxes are filled from SharedState, or both are reset to defaults when any needed
    ''' height reads as zero. The panel is then shown, with menus and tabs left disabled.
    ''' </summary>
    Private Sub RefreshFloorHeights(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button階高呼出.Click
        ファイルToolStripMenuItem.Enabled = False
        読込履歴ToolStripMenuItem.Enabled = False
        編集ToolStripMenuItem.Enabled = False
        表示ToolStripMenuItem.Enabled = False
        表示２ToolStripMenuItem.Enabled = False
        印刷ToolStripMenuItem.Enabled = False
        環境設定ToolStripMenuItem.Enabled = False
        ヘルプToolStripMenuItem.Enabled = False
        GroupBox1.Enabled = False
        GroupBox2.Enabled = False
        ' DoEvents runs pending window messages at this point, so the menus and group boxes
        ' already turned off can repaint as disabled before the rest of the handler runs.
        Application.DoEvents()
        Panel入力状態.Enabled = False
        ToolStrip1.Enabled = False
        TabControl1.Enabled = False
        ' If no story-count radio button is checked, no field or array is touched, but the
        ' controls stay locked and the panel is still shown.
        If Radio平家建.Checked Then
            ' Val reads leading numeric characters and gives 0 for text it cannot read. An empty
            ' box or "abc" gives 0 and triggers the defaults, while "2.9m" reads as 2.9 and keeps
            ' the stored values.
            If Val(StoryHeightFirstFloorTextBox.Text) = 0 Then
                MessageBox.Show(Messages.階高_平屋入力時(), Messages.平屋_未設定(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                StoryHeightFirstFloorTextBox.Text = Messages.階高1_平屋用()
                BeamStoryHeightFirstFloorTextBox.Text = Messages.階高1_平屋用()
                NCorrectionFirstFloorTextBox.Text = Messages.初期_N値()
                BeamSpanFirstFloorTextBox.Text = Messages.横架材1_平屋用()
                ' The SharedState arrays are indexed by floor number, so index 1 holds the first
                ' floor. The defaults are written to the arrays as well as to the boxes, so both
                ' hold matching values afterwards.
                SharedState.構造階高(1) = 3.0
                SharedState.構造横階高(1) = 3.0
                SharedState.構造Ｎ値(1) = 1.0
                SharedState.構造横架(1) = 2.895
            Else
                ' When the first-floor height is non-zero, the boxes show the stored array values
                ' instead of what was typed. Each value is formatted with a format string taken
                ' from Messages.
                StoryHeightFirstFloorTextBox.Text = Format(SharedState.構造階高(1), Messages.階高_書式())
                BeamStoryHeightFirstFloorTextBox.Text = Format(SharedState.構造横階高(1), Messages.階高_書式())
                NCorrectionFirstFloorTextBox.Text = Format(SharedState.構造Ｎ値(1), Messages.N値_書式())
                BeamSpanFirstFloorTextBox.Text = Format(SharedState.構造横架(1), Messages.階高_書式())
            End If
        ElseIf Radio２階建.Checked Then
            ' Because Or evaluates both sides, a zero on either floor resets both floors. For
            ' example, 0 on the first floor and 2.9 on the second loses the 2.9.
            If Val(StoryHeightFirstFloorTextBox.Text) = 0 Or Val(StoryHeightSecondFloorTextBox.Text) = 0 Then
                MessageBox.Show(Messages.階高_平屋入力時(), Messages.平屋_未設定(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                StoryHeightFirstFloorTextBox.Text = Messages.階高1_平屋用()
                BeamStoryHeightFirstFloorTextBox.Text = Messages.階高1_平屋用()
                NCorrectionFirstFloorTextBox.Text = Messages.初期_N値()
                BeamSpanFirstFloorTextBox.Text = Messages.横架材1_２階用()
                StoryHeightSecondFloorTextBox.Text = Messages.階高２_２階以上()
                BeamStoryHeightSecondFloorTextBox.Text = Messages.階高２_２階以上()
                NCorrectionSecondFloorTextBox.Text = Messages.初期_N値()
                BeamSpanSecondFloorTextBox.Text = Messages.横架材2_２階用()
                SharedState.構造階高(1) = 3.0
                SharedState.構造横階高(1) = 3.0
                SharedState.構造Ｎ値(1) = 1.0
                SharedState.構造横架(1) = 2.88
                SharedState.構造階高(2) = 2.9
                SharedState.構造横階高(2) = 2.9
                SharedState.構造Ｎ値(2) = 1.0
                SharedState.構造横架(2) = 2.795
            Else
                StoryHeightFirstFloorTextBox.Text = Format(SharedState.構造階高(1), Messages.階高_書式())
                BeamStoryHeightFirstFloorTextBox.Text = Format(SharedState.構造横階高(1), Messages.階高_書式())
                NCorrectionFirstFloorTextBox.Text = Format(SharedState.構造Ｎ値(1), Messages.N値_書式())
                BeamSpanFirstFloorTextBox.Text = Format(SharedState.構造横架(1), Messages.階高_書式())
                StoryHeightSecondFloorTextBox.Text = Format(SharedState.構造階高(2), Messages.階高_書式())
                BeamStoryHeightSecondFloorTextBox.Text = Format(SharedState.構造横階高(2), Messages.階高_書式())
                NCorrectionSecondFloorTextBox.Text = Format(SharedState.構造Ｎ値(2), Messages.N値_書式())
                BeamSpanSecondFloorTextBox.Text = Format(SharedState.構造横架(2), Messages.階高_書式())
            End If
        ElseIf Radio３階建.Checked Then
            ' Unlike the one- and two-story branches, this reset writes no N correction text box
            ' and stores 0.0 in 構造Ｎ値 for all three floors.
            If Val(StoryHeightFirstFloorTextBox.Text) = 0 Or Val(StoryHeightSecondFloorTextBox.Text) = 0 Or Val(StoryHeightThirdFloorTextBox.Text) = 0 Then
                MessageBox.Show(Messages.階高_３階仮設定(), Messages.平屋_未設定(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                StoryHeightFirstFloorTextBox.Text = Messages.階高1_平屋用()
                BeamStoryHeightFirstFloorTextBox.Text = Messages.階高1_平屋用()
                BeamSpanFirstFloorTextBox.Text = Messages.横架材1_２階用()
                StoryHeightSecondFloorTextBox.Text = Messages.階高２_２階以上()
                BeamStoryHeightSecondFloorTextBox.Text = Messages.階高２_２階以上()
                BeamSpanSecondFloorTextBox.Text = Messages.横架材2_２階用()
                StoryHeightThirdFloorTextBox.Text = Messages.階高２_２階以上()
                BeamStoryHeightThirdFloorTextBox.Text = Messages.階高２_２階以上()
                Text横架３階.Text = Messages.横架材2_２階用()
                SharedState.構造階高(1) = 3.0
                SharedState.構造横階高(1) = 3.0
                SharedState.構造Ｎ値(1) = 0.0
                SharedState.構造横架(1) = 2.88
                SharedState.構造階高(2) = 2.9
                SharedState.構造横階高(2) = 2.9
                SharedState.構造Ｎ値(2) = 0.0
                SharedState.構造横架(2) = 2.795
                SharedState.構造階高(3) = 2.9
                SharedState.構造横階高(3) = 2.9
                SharedState.構造Ｎ値(3) = 0.0
                SharedState.構造横架(3) = 2.795
            Else
                StoryHeightFirstFloorTextBox.Text = Format(SharedState.構造階高(1), Messages.階高_書式())
                BeamStoryHeightFirstFloorTextBox.Text = Format(SharedState.構造横階高(1), Messages.階高_書式())
                BeamSpanFirstFloorTextBox.Text = Format(SharedState.構造横架(1), Messages.階高_書式())
                StoryHeightSecondFloorTextBox.Text = Format(SharedState.構造階高(2), Messages.階高_書式())
                BeamStoryHeightSecondFloorTextBox.Text = Format(SharedState.構造横階高(2), Messages.階高_書式())
                BeamSpanSecondFloorTextBox.Text = Format(SharedState.構造横架(2), Messages.階高_書式())
                StoryHeightThirdFloorTextBox.Text = Format(SharedState.構造階高(3), Messages.階高_書式())
                BeamStoryHeightThirdFloorTextBox.Text = Format(SharedState.構造横階高(3), Messages.階高_書式())
                ' The third floor's beam value goes to Text横架３階, and no N value is formatted in
                ' this branch.
                Text横架３階.Text = Format(SharedState.構造横架(3), Messages.階高_書式())
            End If
        End If
        ' The panel is centred horizontally with a 3-pixel shift to the left. For example, a form
        ' 1000 wide and a panel 600 wide give Int(400 / 2 - 3) = 197.
        Panel階高設定.Left = Int((Me.Width - Panel階高設定.Width) / 2 - 3)
        Panel階高設定.Top = 150
        ' The panel is made visible only after every field has been filled, so it never appears
        ' with stale values.
        Panel階高設定.Visible = True
    End Sub
End Class
End Namespace
