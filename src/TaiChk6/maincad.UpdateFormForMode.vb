' Reconfigures the main form for whichever of nine toolbar buttons was clicked, using a mode
' number read from that button: the summary tab, plan editing for floors one to three or the roof,
' a full calculation run, or the X, Y or diagonal axis-frame view. Each click first clears every
' button check, button image and input enable. A first Select Case does the work for the chosen
' mode and may exit early. A second one then finishes floor modes 16 to 18 and axis modes 20 to 22
' in a shared way. Private fields hold the status-bar text during axis views and remember the
' active axis view, so a refused switch can re-check its button.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits Form

#Region "　各メニュー作業順番ＳＷ"
    ''' <summary>
    ''' Runs for clicks on all nine mode buttons. Each button's Checked flag is cleared below before
    ''' the mode is examined. So every branch that accepts a mode must check its own button and set
    ''' its image again. Several refusal paths also re-check the button of the mode that stays in
    ''' force.
    ''' </summary>
    Private Sub UpdateFormForMode(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStrip概要.Click, ToolStrip１階.Click, ToolStrip２階.Click, ToolStrip３階.Click, ToolStripＲ階.Click, ToolStrip計算結果.Click, ToolStripＸ方向軸組.Click, YAxisFrameButton.Click, ToolStrip斜め軸組.Click
        ' Any positive _clickCount makes the whole click do nothing, so no button or panel state
        ' is touched while it is set.
        If _clickCount > 0 Then Exit Sub
        ' slw holds the raw ratio of wall amount to required strength. Only the seismic score
        ' branch of the calculation mode uses it, to decide how to round.
        Dim slw As Double = 0
        'メニューバー処理
        ToolStrip概要.Checked = False
        ' All nine buttons are unchecked here, even when the branch below later refuses the
        ' change. That is why the axis and calculation refusal paths check a floor or axis button
        ' again before they exit.
        ToolStrip１階.Checked = False
        ToolStrip２階.Checked = False
        ToolStrip３階.Checked = False
        ToolStripＲ階.Checked = False
        ToolStrip計算結果.Checked = False
        ToolStripＸ方向軸組.Checked = False
        YAxisFrameButton.Checked = False
        ToolStrip斜め軸組.Checked = False
        'メニューバー通常イメージ
        ToolStrip概要.Image = My.Resources.Settei1
        ' Each button goes back to its plain image. The branch that accepts the click swaps in the
        ' highlighted image for its own button only.
        ToolStrip１階.Image = My.Resources.Group1Image1
        ToolStrip２階.Image = My.Resources.Group2Image1
        ToolStrip３階.Image = My.Resources.Group3Image1
        ToolStripＲ階.Image = My.Resources.GroupRImage1
        ToolStrip計算結果.Image = My.Resources.keisan01
        ToolStripＸ方向軸組.Image = My.Resources.Xjiku1
        YAxisFrameButton.Image = My.Resources.Yjiku1
        ToolStrip斜め軸組.Image = My.Resources.Njiku1
        '入力メニュー初期化
        RadioButton床入力.Enabled = True
        RadioButton壁入力.Enabled = True
        RadioButton柱入力.Enabled = True
        RadioButton梁入力.Enabled = True
        RadioButton小屋裏物置.Enabled = True
        RadioButton部屋線消去.Enabled = True
        RadioButton通り芯入力.Enabled = True

        RadioButton床面積入力.Enabled = True
        ' Floor rigidity input is offered only when TaiShindan is 2. The area-line and
        ' wall-length-line buttons also need TairyokuKeisan to be 11. With any other TaiShindan
        ' all three are disabled.
        If SharedState.TaiShindan = 2 Then
            RadioButton床剛性.Enabled = True
            If SharedState.TairyokuKeisan = 11 Then
                RadioButton床面積ライン.Enabled = True
                RadioButton壁長ライン.Enabled = True
            Else
                RadioButton床面積ライン.Enabled = False
                RadioButton壁長ライン.Enabled = False
            End If
        Else
            RadioButton床剛性.Enabled = False
            RadioButton床面積ライン.Enabled = False
            RadioButton壁長ライン.Enabled = False
        End If
        ' i, j and c1 are loop counters and flags reused by several branches. FName receives the
        ' Dir result for the room-name file.
        Dim i As Integer
        Dim j As Integer
        Dim c1 As Integer
        Dim FName As String

        ' CallByName reads, at run time, the property named by Messages.ModePropertyName from the
        ' button that raised the event. The mode number therefore comes from the button itself
        ' rather than from comparing the sender with each control. With Option Strict Off, the
        ' returned Object is compared directly with the integer Case labels. A button whose value
        ' matches no label goes through both Select blocks and keeps only the resets above.
        Select Case CallByName(sender, Messages.ModePropertyName, CallType.Get)
            Case 15 '概要選択
                ' The reference drawing form is closed only when ReferenceDrawing is 100 and
                ' SankoFormChk is set. The calculation branch and the shared axis-view block
                ' repeat the same check.
                If SharedState.ReferenceDrawing = 100 And SharedState.SankoFormChk Then
                    My.Forms.SankozuSansyo.Close()
                End If
                ' Leaving the plan view clears _isConfirmed and brings WorkLineCount up to
                ' LineCount. The floor and axis blocks below do the same.
                _isConfirmed = False
                SharedState.WorkLineCount = SharedState.LineCount
                ListBox7.Visible = False
                直下壁柱ToolStripMenuItem.Checked = False
                ToolStrip概要.Checked = True
                ToolStrip概要.Image = My.Resources.Settei2
                ' AxisDisplay is 4 for the summary. The plan branches use 0 and the X, Y and
                ' diagonal views use 1, 2 and 3.
                SharedState.AxisDisplay = 4
                TabControl1.SelectedTab = TabPage1
                GroupBox1.Visible = False '作図パネルオプション
                GroupBox2.Visible = False '図面操作
                Panel座標面積.Visible = False
                main_bord.Visible = False
                Panel計測.Visible = False '計測パネル
                Panel属性移動.Visible = False 'パネル属性移動
                sub_bord.Visible = False 'サブパネル
                ShigutiMainBord.Visible = False
                Button接合金物一覧.Visible = False
                ' DoEvents lets the form repaint with the drawing panels hidden before the input
                ' panels are disabled, and again before the tab control is shown. Any click queued
                ' in the meantime is also handled at these two points.
                System.Windows.Forms.Application.DoEvents()
                Panel入力状態.Enabled = False
                Panelグリッド分割.Enabled = False
                Panel上下階枠.Enabled = False '上下階入力枠
                System.Windows.Forms.Application.DoEvents()
                GroupBox3.Visible = False
                TabControl1.Visible = True
                StatusStrip1.Visible = False
                List室名一覧.Visible = False '室名一覧表
                Panel筋かい表.Visible = False '筋かい表
                Group精密Box.Visible = False '精密入力ボタン群
                ' The calculation and axis-frame buttons are disabled here. The shared floor block
                ' re-enables the calculation button, and the axis buttons depending on Kaidate and
                ' KanaKeisanCHK.
                ToolStrip計算結果.Enabled = False
                ToolStripＸ方向軸組.Enabled = False 'Ｘ方向軸組
                YAxisFrameButton.Enabled = False 'Ｙ方向軸組
                ToolStrip斜め軸組.Enabled = False '斜め軸組
                ToolStrip印刷.Enabled = True
                ToolStrip再表示.Enabled = False
                ToolStrip戻る.Enabled = False
                ToolStrip標準.Enabled = False
                ZoomInButton1.Enabled = False
                ToolStrip縮小.Enabled = False
                ZoomInButton2.Enabled = False
                ToolStrip上移動.Enabled = False
                ToolStrip下移動.Enabled = False
                ToolStrip左移動.Enabled = False
                ToolStrip右移動.Enabled = False
                LoadBackupDataMenu.Enabled = False
                壁重複整理ToolStripMenuItem.Enabled = False
                部屋整理ToolStripMenuItem.Enabled = False
                ExportDxfMenu.Enabled = False
                読込バックデータ保存ToolStripMenuItem.Enabled = False
                読込バックデータ破棄ToolStripMenuItem.Enabled = False
                編集ToolStripMenuItem.Enabled = False
                表示ToolStripMenuItem.Enabled = False
                表示２ToolStripMenuItem.Enabled = False
                印刷ToolStripMenuItem.Enabled = True
                SharedState.DxfDisplayChk = False
                ' The stashed status texts are kept when label 2 still shows the axis-view hint
                ' set by the axis block, that is, when the summary is opened straight from an axis
                ' view. This lets the floor-plan texts be restored later. Otherwise the stash is
                ' emptied.
                If ToolStripStatusLabel2.Text = Messages.StatusAxisViewHint Then
                Else
                    _playerName = ""
                    _statusText = ""
                    _messageText = ""
                End If
                ' _isSaving records that the origin group was open during axis-line input. The
                ' roof branch and the floor block reopen Group原点 when they see this flag and the
                ' axis-line radio is still checked, then clear the flag.
                If RadioButton通り芯入力.Checked And Group原点.Visible Then
                    _isSaving = True
                End If
                Button接合金物一覧.Visible = False
                Group原点.Visible = False
                ' The summary mode leaves here, so the second Select Case never runs for it.
                Exit Sub
            Case 16 '１階メニュー
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                ' _isCreatingNewFile stays True while the panels are rebuilt. The shared floor
                ' block sets it back to False just before its final GamenSaihyoji call.
                _isCreatingNewFile = True '画面再表示
                直下壁柱ToolStripMenuItem.Checked = False

                ' Kaisu is the current floor number read by the rest of the handler. It is 1 to 3
                ' for the floors and 4 in the roof branch.
                SharedState.Kaisu = 1
                ToolStrip１階.Checked = True
                ToolStrip１階.Image = My.Resources.Group1Image2
                SharedState.AxisDisplay = 0
                SharedState.FocusCHK = False
                RadioButton下階.Enabled = False
                RadioButton上階.Enabled = True
                ' The joint radio for floor 1 follows WWSetugoNo(1). Values 1 to 4 select one of
                ' the four radios; any other value leaves the earlier selection. Floors 2 and 3
                ' use their own WWSetugoNo entries the same way.
                If SharedState.WWSetugoNo(1) = 1 Then
                    Radio精密接合1.Checked = True
                End If
                If SharedState.WWSetugoNo(1) = 2 Then
                    Radio精密接合2.Checked = True
                End If
                If SharedState.WWSetugoNo(1) = 3 Then
                    Radio精密接合3.Checked = True
                End If
                If SharedState.WWSetugoNo(1) = 4 Then
                    Radio精密接合4.Checked = True
                End If

                ' The foundation group is shown only on floor 1; the floor 2 and floor 3 branches
                ' hide it.
                Group精密基礎.Visible = True
                ' On floor 1 the foundation display menu is enabled only when wall input
                ' (WorkSentakuSyile 1) is the active work mode. The floor 3 branch disables it,
                ' and floor 2 leaves it as it was.
                If SharedState.WorkSentakuSyile = 1 Then
                    基礎表示ToolStripMenuItem.Enabled = True
                End If
                ' With WorkSentakuSyile 12 and TairyokuKeisan 11, floor 1 offers only the
                ' floor-area line. Floors 2 and 3 also enable the roof, attic and balcony lines.
                ' In each case the floor-area line becomes the checked one.
                If SharedState.TairyokuKeisan = 11 And SharedState.WorkSentakuSyile = 12 Then
                    RadioButton床面積ライン.Enabled = True
                    RadioButton屋根ライン.Enabled = False
                    RadioButton小屋裏ライン.Enabled = False
                    RadioButtonバルライン.Enabled = False
                    RadioButton床面積ライン.Checked = True
                End If
                ' When the non-wood surcharge box for floor 1 is ticked, wall, pillar and beam
                ' input are disabled for that floor. The shared block later moves any checked but
                ' disabled input radio back to floor input.
                If Check非木造割増1.Checked Then
                    RadioButton壁入力.Enabled = False
                    RadioButton柱入力.Enabled = False
                    RadioButton梁入力.Enabled = False
                Else
                    RadioButton壁入力.Enabled = True
                    RadioButton柱入力.Enabled = True
                    RadioButton梁入力.Enabled = True
                End If
            Case 17 '２階メニュー
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                _isCreatingNewFile = True '画面再表示
                SharedState.Kaisu = 2
                ToolStrip２階.Checked = True
                ToolStrip２階.Image = My.Resources.Group2Image2
                SharedState.AxisDisplay = 0
                SharedState.FocusCHK = False
                RadioButton下階.Enabled = True
                ' Upper-floor input is enabled for Kaidate 2 and disabled for Kaidate 1. Any other
                ' Kaidate value leaves the button as an earlier click set it.
                If SharedState.Kaidate = 2 Then
                    RadioButton上階.Enabled = True
                End If
                If SharedState.Kaidate = 1 Then
                    RadioButton上階.Enabled = False
                End If
                If SharedState.WWSetugoNo(2) = 1 Then
                    Radio精密接合1.Checked = True
                End If
                If SharedState.WWSetugoNo(2) = 2 Then
                    Radio精密接合2.Checked = True
                End If
                If SharedState.WWSetugoNo(2) = 3 Then
                    Radio精密接合3.Checked = True
                End If
                If SharedState.WWSetugoNo(2) = 4 Then
                    Radio精密接合4.Checked = True
                End If
                Group精密基礎.Visible = False
                If SharedState.TairyokuKeisan = 11 And SharedState.WorkSentakuSyile = 12 Then
                    RadioButton床面積ライン.Enabled = True
                    RadioButton屋根ライン.Enabled = True
                    RadioButton小屋裏ライン.Enabled = True
                    RadioButtonバルライン.Enabled = True
                    RadioButton床面積ライン.Checked = True
                End If
                If Check非木造割増2.Checked Then
                    RadioButton壁入力.Enabled = False
                    RadioButton柱入力.Enabled = False
                    RadioButton梁入力.Enabled = False
                Else
                    RadioButton壁入力.Enabled = True
                    RadioButton柱入力.Enabled = True
                    RadioButton梁入力.Enabled = True
                End If
            Case 18 '３階メニュー
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                _isCreatingNewFile = True '画面再表示
                SharedState.Kaisu = 3
                ToolStrip３階.Checked = True
                ToolStrip３階.Image = My.Resources.Group3Image2
                SharedState.AxisDisplay = 0
                SharedState.FocusCHK = False
                RadioButton下階.Enabled = True
                RadioButton上階.Enabled = False
                If SharedState.WWSetugoNo(3) = 1 Then
                    Radio精密接合1.Checked = True
                End If
                If SharedState.WWSetugoNo(3) = 2 Then
                    Radio精密接合2.Checked = True
                End If
                If SharedState.WWSetugoNo(3) = 3 Then
                    Radio精密接合3.Checked = True
                End If
                If SharedState.WWSetugoNo(3) = 4 Then
                    Radio精密接合4.Checked = True
                End If

                Group精密基礎.Visible = False
                基礎表示ToolStripMenuItem.Enabled = False
                If SharedState.TairyokuKeisan = 11 And SharedState.WorkSentakuSyile = 12 Then
                    RadioButton床面積ライン.Enabled = True
                    RadioButton屋根ライン.Enabled = True
                    RadioButton小屋裏ライン.Enabled = True
                    RadioButtonバルライン.Enabled = True
                    RadioButton床面積ライン.Checked = True
                End If
                ' Floor 3 has no surcharge box, so wall, pillar and beam input are re-enabled
                ' there unconditionally.
                RadioButton壁入力.Enabled = True
                RadioButton柱入力.Enabled = True
                RadioButton梁入力.Enabled = True
            ' The roof branch builds its whole view inside this Case, because the second Select
            ' Case has no entry for 25. Kaisu becomes 4. Most plan input radios are disabled, the
            ' roof and attic lines are enabled, and the roof line is checked.
            Case 25 'Ｒ（屋根）メニュー
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                _isCreatingNewFile = True '画面再表示
                ToolStripＲ階.Checked = True
                ToolStripＲ階.Image = My.Resources.GroupRImage3
                SharedState.AxisDisplay = 0
                SharedState.Kaisu = 4
                SharedState.FocusCHK = False
                RadioButton床入力.Enabled = False
                RadioButton壁入力.Enabled = False
                RadioButton柱入力.Enabled = False
                RadioButton梁入力.Enabled = False
                RadioButton小屋裏物置.Enabled = False
                RadioButton部屋線消去.Enabled = False
                RadioButton通り芯入力.Enabled = False
                RadioButton準耐力壁.Enabled = False
                RadioButton床剛性.Enabled = False
                RadioButton耐力壁線.Enabled = False
                RadioButton壁長ライン.Enabled = False

                ' Panel上下階枠 is made visible while the upper-floor button is disabled. Its Enabled
                ' state is decided a few lines below from whether the wall-input radio is still
                ' checked.
                Panel上下階枠.Visible = True
                RadioButton上階.Enabled = False
                RadioButton床面積ライン.Enabled = False
                RadioButtonバルライン.Enabled = False
                RadioButton小屋裏ライン.Enabled = True
                RadioButton屋根ライン.Enabled = True

                RadioButton屋根ライン.Checked = True
                SharedState.DxfDisplayChk = False

                編集ToolStripMenuItem.Enabled = True
                表示ToolStripMenuItem.Enabled = True
                印刷ToolStripMenuItem.Enabled = True
                '==============================================================
                Panel座標面積.Visible = True
                sub_bord.Visible = False 'サブパネル
                ShigutiMainBord.Visible = False
                Button接合金物一覧.Visible = False
                System.Windows.Forms.Application.DoEvents()
                Panel入力状態.Enabled = True
                If RadioButtonグリッド.Checked Then 'グリッド縦横分割
                    Panelグリッド分割.Enabled = True 'グリッド縦横分割
                End If
                If RadioButton壁入力.Checked Then
                    Panel上下階枠.Enabled = True '上下階入力枠
                End If
                ' The UI thread sleeps for 100 ms between the two DoEvents calls. Input that
                ' arrives during that time is processed by the DoEvents that follows. The shared
                ' floor block uses the same pair.
                System.Threading.Thread.Sleep(100)
                System.Windows.Forms.Application.DoEvents()
                GroupBox3.Visible = False
                TabControl1.Visible = False
                StatusStrip1.Visible = True
                ToolStrip計算結果.Enabled = False
                ToolStripＸ方向軸組.Enabled = False 'Ｘ方向軸組
                YAxisFrameButton.Enabled = False 'Ｙ方向軸組
                ToolStrip斜め軸組.Enabled = False '斜め軸組

                ToolStrip印刷.Enabled = True
                ToolStrip再表示.Enabled = True
                ToolStrip標準.Enabled = True
                ZoomInButton1.Enabled = True
                ToolStrip縮小.Enabled = True
                ZoomInButton2.Enabled = True
                ToolStrip上移動.Enabled = True
                ToolStrip下移動.Enabled = True
                ToolStrip左移動.Enabled = True
                ToolStrip右移動.Enabled = True

                LoadBackupDataMenu.Enabled = True
                壁重複整理ToolStripMenuItem.Enabled = True
                部屋整理ToolStripMenuItem.Enabled = True
                ' The brace diagram is drawn when the standard wall display menu is ticked, and
                ' the legend when the diagonal wall display is ticked. Both run if both menus are
                ' ticked.
                If 標準壁表示ToolStripMenuItem.Checked Then
                    ShowBraceDiagram()
                End If
                If 斜め壁表示ToolStripMenuItem.Checked Then
                    ShowBraceLegendA()
                End If
                Panel筋かい表.Visible = False
                ' Reopens the origin group that the summary branch closed, using the flag that
                ' branch set. The flag is cleared so this happens once.
                If RadioButton通り芯入力.Checked And _isSaving Then
                    Group原点.Visible = True
                    _isSaving = False
                End If
                '==============================================================

                main_bord.Visible = True
                ' _isCreatingNewFile and _isExporting are both cleared before GamenSaihyoji, so
                ' the redraw runs with both flags off. The shared floor block follows the same
                ' order.
                _isCreatingNewFile = False '画面再表示終了
                _isExporting = False
                Call GamenSaihyoji()
                GroupBox1.Visible = True '作図パネルオプション
                GroupBox2.Visible = True '図面操作
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                main_bord.Focus()
                ' ToolStripStatusLabel4 shows the active snap style. For grid style 3 the text
                ' also depends on the division radio. If none of the four division radios is
                ' checked, the label keeps its previous text, and unlisted PointStyle values leave
                ' it unchanged too.
                Select Case SharedState.PointStyle
                    Case 3
                        If RadioButton２分割.Checked Then
                            ToolStripStatusLabel4.Text = Messages.StatusGridDivide2
                        ElseIf RadioButton３分割.Checked Then
                            ToolStripStatusLabel4.Text = Messages.StatusGridDivide3
                        ElseIf RadioButton４分割.Checked Then
                            ToolStripStatusLabel4.Text = Messages.StatusGridDivide4
                        ElseIf RadioButton６分割.Checked Then
                            ToolStripStatusLabel4.Text = Messages.StatusGridDivide6
                        End If
                    Case 0
                        ToolStripStatusLabel4.Text = Messages.StatusPointFree
                    Case 1
                        ToolStripStatusLabel4.Text = Messages.StatusPointEnd
                    Case 2
                        ToolStripStatusLabel4.Text = Messages.StatusPointCross
                    Case 5
                        ToolStripStatusLabel4.Text = Messages.StatusPointOnLine
                    Case 6
                        ToolStripStatusLabel4.Text = Messages.StatusPointRightAngle
                    Case 4
                        ToolStripStatusLabel4.Text = Messages.StatusPointMiddle
                End Select
                ' A non-empty _playerName means an axis view has stashed the three status texts.
                ' They are put back and the stash is emptied, so the next axis view stashes fresh
                ' floor-plan text.
                If _playerName <> "" Then '保留したステータス表示を戻す
                    ToolStripStatusLabel1.Text = _playerName
                    ToolStripStatusLabel2.Text = _statusText
                    ToolStripStatusLabel3.Text = _messageText
                    _playerName = ""
                    _statusText = ""
                    _messageText = ""
                End If
                ' In WorkSentakuSyile 5 both direction radios are set, Y first and X second.
                If SharedState.WorkSentakuSyile = 5 Then
                    YDirection.Checked = True
                    XDirection.Checked = True
                End If

            ' The calculation mode checks the data, runs the calculation chain, fills the score
            ' labels and opens keisan_kekka. It then exits, so the second Select Case is not
            ' reached.
            Case 19 '入力データを元に計算結果を表示
                CheckDataFileSize()
                If SharedState.ReferenceDrawing = 100 And SharedState.SankoFormChk Then
                    My.Forms.SankozuSansyo.Close()
                End If
                _isConfirmed = False
                SharedState.WorkLineCount = SharedState.LineCount
                原点移動ToolStripMenuItem.Enabled = False
                MoveTwoPointsMenu.Enabled = False
                LoadBackupDataMenu.Enabled = False
                ToolStrip計算結果.Checked = True
                ToolStrip計算結果.Image = My.Resources.keisan02

                ' While HozonCHK is set, each run increments Kaisu21 and reports how many runs
                ' remain. Starting from 0: the first run raises it to 1 and shows 5 − 1 = 4, and
                ' the fifth run shows 0. On the sixth, Kaisu21 is 6 and the run stops with the
                ' save-required message. Each axis view keeps its own counter.
                If SharedState.HozonCHK Then
                    SharedState.Kaisu21 = SharedState.Kaisu21 + 1
                    If SharedState.Kaisu21 < 6 Then
                        ' In VB, subtraction binds tighter than &, so 5 − Kaisu21 is worked out as
                        ' a number before it is joined into the message text.
                        MessageBox.Show(Messages.SaveReminderPrefix & 5 - SharedState.Kaisu21 & Messages.SaveReminderSuffix, Messages.InfoTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Else
                        MessageBox.Show(Messages.SaveRequiredMessage, Messages.InfoTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        Exit Sub
                    End If
                End If
                ' ValidateStructureInputs runs first. Any nonzero KekkaFormChk afterwards ends the
                ' run before anything is calculated; the calculation button stays checked.
                ValidateStructureInputs()
                If Not SharedState.KekkaFormChk = 0 Then
                    Exit Sub
                End If

                ' With no lines drawn the run is abandoned. The top of the handler unchecked every
                ' button, so the floor button for Kaisu 1 to 3 is checked again. With Kaisu 4, no
                ' button is left checked.
                If SharedState.LineCount = 0 Then
                    ToolStrip計算結果.Checked = False
                    Select Case SharedState.Kaisu
                        Case 1
                            ToolStrip１階.Checked = True
                        Case 2
                            ToolStrip２階.Checked = True
                        Case 3
                            ToolStrip３階.Checked = True
                    End Select
                    Exit Sub
                End If
                '短い線分を検出
                For i = 1 To SharedState.LineCount
                    ' Type-4 rows are scanned for segments whose X extent or Y extent is non-zero
                    ' but at most 100. Example: a line from (0, 0) to (60, 2000) has an X extent
                    ' of 60 and is reported. A purely vertical line with X extent 0 and a long Y
                    ' extent is not. Only the first hit gives a message, and the run then
                    ' continues.
                    If SharedState.CadData(i, 0) = 4 Then
                        If (Math.Abs(SharedState.CadData(i, 1) - SharedState.CadData(i, 3)) <> 0 And
                            Math.Abs(SharedState.CadData(i, 1) - SharedState.CadData(i, 3)) <= 100) OrElse
                            (Math.Abs(SharedState.CadData(i, 2) - SharedState.CadData(i, 4)) <> 0 And
                            Math.Abs(SharedState.CadData(i, 2) - SharedState.CadData(i, 4)) <= 100) Then

                            MessageBox.Show(Messages.ShortSegmentMessage, Messages.ShortSegmentTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit For '１か所当たればＯＫ
                        End If
                    End If
                Next
                ' The wall-specification check jumps to PP, QQ or straight to PPP. With TaiShindan
                ' 1 and SindanNaiyoChk 2, 4 or 5, any of the 40 KabeYoso rows whose second column
                ' equals the unset keyword gives the missing-spec message. With 0, 1 or 3 the
                ' check is skipped. In all other cases, a row that contains the keyword and has
                ' text in its first or third column gives the incomplete-spec message.
                If SharedState.TaiShindan = 1 And (SharedState.SindanNaiyoChk = 2 Or SharedState.SindanNaiyoChk = 4 Or SharedState.SindanNaiyoChk = 5) Then
                    For i = 0 To 39
                        If SharedState.KabeYoso(i, 1) = Messages.UnsetWallKeyword Then
                            GoTo PP
                        End If
                    Next i
                    GoTo PPP
                ElseIf SharedState.TaiShindan = 1 And (SharedState.SindanNaiyoChk = 0 Or SharedState.SindanNaiyoChk = 1 Or SharedState.SindanNaiyoChk = 3) Then
                    GoTo PPP
                Else
                    For i = 0 To 39
                        If InStr(SharedState.KabeYoso(i, 1), Messages.UnsetWallKeyword) > 0 And (SharedState.KabeYoso(i, 0) <> "" Or SharedState.KabeYoso(i, 2) <> "") Then
                            GoTo QQ
                        End If
                    Next i
                    GoTo PPP
                End If
' PP shows its message and jumps over QQ, and QQ falls straight into PPP. Both messages are
' warnings only, so the calculation still goes on.
PP:
                MessageBox.Show(Messages.WallSpecMissingMessage, Messages.UnsetWallKeyword, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                GoTo PPP
QQ:
                MessageBox.Show(Messages.WallSpecIncompleteMessage, Messages.UnsetWallKeyword, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
PPP:
                ' These three data checks run before the progress panel appears, whichever path
                ' reached PPP.
                CheckInvalidLines()
                CheckCadDataRange()
                CheckWallErrors()

                ' The progress panel is brought to the front and reset to 0 before the long
                ' calculation. DoEvents lets it paint before the calls below occupy the UI thread.
                Cursor.Current = Cursors.WaitCursor
                ProgressBar進捗.Minimum = 0 '*** 2009.11.16 追加
                ProgressBar進捗.Maximum = 100
                Panel進捗.BringToFront()
                ProgressBar進捗.Value = 0
                Panel進捗.Visible = True '*** 2009.11.16 追加
                Label進捗.Text = Messages.CalculatingMessage
                Application.DoEvents()
                ' What was typed on 概要 (the snow depth) is read, and the storeys' required strength
                ' worked out with it before the walls are summed, as each option change does.
                _isCalculating = True : ApplyFormInputs() : _isCalculating = False
                ' These four calls run in this order, with the progress bar moved forward between
                ' them. The label code that follows reads SharedState totals for the current Kaisu
                ' after all four have run.
                ProcessCadData()
                CalculateFloorDiagnosis()
                ProgressBar進捗.Value = 10 '*** 2009.11.16 追加
                ProgressBar進捗.Value = 20
                ComputeWallAmounts()
                ProgressBar進捗.Value = 30
                CheckRequiredWallLines() '必要・不足耐力壁線
                ProgressBar進捗.Value = 50

                ' The labels shown depend on the work mode. Wall input shows the X and Y wall
                ' amounts, adding the Zatu amounts when TaiShindan is 1. Mode 0 puts the floor
                ' area and mode 6 the attic area into the X label. Other modes leave both labels
                ' unchanged.
                If SharedState.WorkSentakuSyile = 1 Then
                    If SharedState.TaiShindan = 1 Then
                        Label壁量Ｘ.Text = Format(SharedState.SumKabeRyoXK(SharedState.Kaisu) + SharedState.SumZatuKabeRyoXK(SharedState.Kaisu), Messages.NumberFormat)
                        Label壁量Ｙ.Text = Format(SharedState.SumKabeRyoYK(SharedState.Kaisu) + SharedState.SumZatuKabeRyoYK(SharedState.Kaisu), Messages.NumberFormat)
                    Else
                        Label壁量Ｘ.Text = Format(SharedState.SumKabeRyoXK(SharedState.Kaisu), Messages.NumberFormat)
                        Label壁量Ｙ.Text = Format(SharedState.SumKabeRyoYK(SharedState.Kaisu), Messages.NumberFormat)
                    End If
                    ' Scores are worked out only when the required strength for the floor is
                    ' positive, which also keeps the divisions below from dividing by zero.
                    ' Otherwise both score labels are blanked and given the normal control colour.
                    If SharedState.HituyoTairyoku(SharedState.Kaisu) > 0 Then
                        If SharedState.HanteiKabeRyoXK(SharedState.Kaisu) > 0 Then
                            If SharedState.TaiShindan = 1 Then
                                slw = SharedState.HanteiKabeRyoXK(SharedState.Kaisu) / SharedState.HituyoTairyoku(SharedState.Kaisu)
                                ' For TaiShindan 1, 0.01 is added to the percentage before it is
                                ' truncated to two decimals, except when the ratio is in [0.999,
                                ' 1). That band uses plain truncation, so a score just under 1
                                ' never shows as 1.00. Example: 9.995 over 10 is 0.9995, in the
                                ' band, so Fix(99.95)/100 shows 0.99. For 11.5 over 10, Fix(115 +
                                ' 0.01)/100 gives 1.15 even if the product came out as 114.9999.
                                If slw >= 0.999 And slw < 1 Then
                                    Label評点表X.Text = Format(Fix(SharedState.HanteiKabeRyoXK(SharedState.Kaisu) * 100 / SharedState.HituyoTairyoku(SharedState.Kaisu)) / 100, Messages.NumberFormat)
                                Else
                                    Label評点表X.Text = Format(Fix(SharedState.HanteiKabeRyoXK(SharedState.Kaisu) * 100 / SharedState.HituyoTairyoku(SharedState.Kaisu) + 0.01) / 100, Messages.NumberFormat)
                                End If
                            ElseIf SharedState.TaiShindan = 2 Then
                                ' For TaiShindan 2, 0.1 is added to the percentage before
                                ' truncation, so a ratio within 0.001 below the next hundredth is
                                ' lifted to it. Example: 0.9991 gives Fix(99.91 + 0.1) = 100,
                                ' shown as 1.00. Any other TaiShindan value leaves the text
                                ' unchanged but still recolours the label.
                                Label評点表X.Text = Format(Fix(SharedState.HanteiKabeRyoXK(SharedState.Kaisu) * 100 / SharedState.HituyoTairyoku(SharedState.Kaisu) + 0.1) / 100, Messages.NumberFormat)
                            End If
                            ' The colour bands read the formatted text back with Val, all on
                            ' black: under 0.7 red, under 1 light orange, under 1.5 yellow, and
                            ' 1.5 or more light cyan. Example: a score of 0.85 shows orange and
                            ' 1.2 shows yellow.
                            Label評点表X.BackColor = Color.Black
                            If Val(Label評点表X.Text) < 0.7 Then
                                Label評点表X.ForeColor = Color.Red
                            ElseIf Val(Label評点表X.Text) < 1 Then
                                Label評点表X.ForeColor = Color.FromArgb(255, 192, 128)
                            ElseIf Val(Label評点表X.Text) < 1.5 Then
                                Label評点表X.ForeColor = Color.Yellow
                            Else
                                Label評点表X.ForeColor = Color.FromArgb(128, 255, 255)
                            End If
                        Else
                            Label評点表X.Text = ""
                        End If
                        If SharedState.HanteiKabeRyoYK(SharedState.Kaisu) > 0 Then
                            If SharedState.TaiShindan = 1 Then
                                slw = SharedState.HanteiKabeRyoYK(SharedState.Kaisu) / SharedState.HituyoTairyoku(SharedState.Kaisu)
                                If slw >= 0.999 And slw < 1 Then
                                    Label評点表Y.Text = Format(Fix(SharedState.HanteiKabeRyoYK(SharedState.Kaisu) * 100 / SharedState.HituyoTairyoku(SharedState.Kaisu)) / 100, Messages.NumberFormat)
                                Else
                                    Label評点表Y.Text = Format(Fix(SharedState.HanteiKabeRyoYK(SharedState.Kaisu) * 100 / SharedState.HituyoTairyoku(SharedState.Kaisu) + 0.01) / 100, Messages.NumberFormat)
                                End If
                            ElseIf SharedState.TaiShindan = 2 Then
                                Label評点表Y.Text = Format(Fix(SharedState.HanteiKabeRyoYK(SharedState.Kaisu) * 100 / SharedState.HituyoTairyoku(SharedState.Kaisu) + 0.1) / 100, Messages.NumberFormat)
                            End If
                            Label評点表Y.BackColor = Color.Black
                            If Val(Label評点表Y.Text) < 0.7 Then
                                Label評点表Y.ForeColor = Color.Red
                            ElseIf Val(Label評点表Y.Text) < 1 Then
                                Label評点表Y.ForeColor = Color.FromArgb(255, 192, 128)
                            ElseIf Val(Label評点表Y.Text) < 1.5 Then
                                Label評点表Y.ForeColor = Color.Yellow
                            Else
                                Label評点表Y.ForeColor = Color.FromArgb(128, 255, 255)
                            End If
                        Else
                            Label評点表Y.Text = ""
                        End If
                        ' When the surcharge box for the current floor (1 or 2) is ticked, the
                        ' scores just worked out are blanked and both labels lose the black
                        ' background.
                        If (SharedState.Kaisu = 1 And Check非木造割増1.Checked) Or (SharedState.Kaisu = 2 And Check非木造割増2.Checked) Then
                            Label評点表X.Text = ""
                            Label評点表Y.Text = ""
                            Label評点表X.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                            Label評点表Y.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                        End If
                    Else
                        Label評点表X.Text = ""
                        Label評点表Y.Text = ""
                        Label評点表X.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                        Label評点表Y.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                    End If
                ElseIf SharedState.WorkSentakuSyile = 0 Then
                    Label壁量Ｘ.Text = Format(SharedState.SumYukaMenseki(SharedState.Kaisu), Messages.NumberFormat)
                ElseIf SharedState.WorkSentakuSyile = 6 Then
                    Label壁量Ｘ.Text = Format(SharedState.KoyauraMenseki(SharedState.Kaisu), Messages.NumberFormat)
                End If

                ファイルToolStripMenuItem.Enabled = False '計算中に誤って押されないように
                読込履歴ToolStripMenuItem.Enabled = False
                編集ToolStripMenuItem.Enabled = False
                表示ToolStripMenuItem.Enabled = False
                印刷ToolStripMenuItem.Enabled = False
                環境設定ToolStripMenuItem.Enabled = False
                ヘルプToolStripMenuItem.Enabled = False
                ' DoEvents paints the disabled menus before the input panels, toolbar and drawing
                ' panel below are locked.
                System.Windows.Forms.Application.DoEvents()

                ' The input panels, drawing panel, toolbar and tab control are disabled as a
                ' group. This branch does not enable them again before it exits.
                Panel入力状態.Enabled = False 'パネル一括制限
                GroupBox1.Enabled = False
                GroupBox2.Enabled = False
                Panel上下階枠.Enabled = False
                Button接合金物一覧.Enabled = False
                ToolStrip1.Enabled = False
                Panel座標面積.Enabled = False
                main_bord.Enabled = False

                TabControl1.Enabled = False
                ProgressBar進捗.Value = 80 '*** 2009.11.16 追加
                ' A ticked floor-1 surcharge with YukaMaisu(1) at 0 gives a warning. A YukaMaisu
                ' count over 65 on any of the three floors gives a warning naming that floor.
                ' Example: YukaMaisu(2) = 70 warns for floor 2 only.
                If Check非木造割増1.Checked And SharedState.YukaMaisu(1) = 0 Then
                    MessageBox.Show(Messages.NonWoodFloorMissingMessage, Messages.WarningTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
                If SharedState.YukaMaisu(1) > 65 Then
                    MessageBox.Show(Messages.FloorCountFirstPrefix & SharedState.YukaMaisu(1) & Messages.FloorCountSuffix & Messages.LineBreak & "" & Messages.LineBreak & Messages.FloorCountAdvice, Messages.WarningTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
                If SharedState.YukaMaisu(2) > 65 Then
                    MessageBox.Show(Messages.FloorCountSecondPrefix & SharedState.YukaMaisu(2) & Messages.FloorCountSuffix & Messages.LineBreak & "" & Messages.LineBreak & Messages.FloorCountAdvice, Messages.WarningTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
                If SharedState.YukaMaisu(3) > 65 Then
                    MessageBox.Show(Messages.FloorCountThirdPrefix & SharedState.YukaMaisu(3) & Messages.FloorCountSuffix & Messages.LineBreak & "" & Messages.LineBreak & Messages.FloorCountAdvice, Messages.WarningTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If

                ' The three update calls run before the nine Sujikai900Mimanchk flags are read.
                ' Each flag that is set raises its own message, so up to nine can appear in a row
                ' before the results form opens.
                UpdateSujikaiFlags()
                UpdateYChecks()
                UpdateNChecks()
                If SharedState.Sujikai900MimanChkX1 Then
                    MsgBox(Messages.ShortBraceX1, MsgBoxStyle.Exclamation, Messages.ShortBraceTitle)
                End If
                If SharedState.Sujikai900MimanChkX2 Then
                    MsgBox(Messages.ShortBraceX2, MsgBoxStyle.Exclamation, Messages.ShortBraceTitle)
                End If
                If SharedState.Sujikai900MimanChkX3 Then
                    MsgBox(Messages.ShortBraceX3, MsgBoxStyle.Exclamation, Messages.ShortBraceTitle)
                End If
                If SharedState.Sujikai900MimanChkY1 Then
                    MsgBox(Messages.ShortBraceY1, MsgBoxStyle.Exclamation, Messages.ShortBraceTitle)
                End If
                If SharedState.Sujikai900MimanChkY2 Then
                    MsgBox(Messages.ShortBraceY2, MsgBoxStyle.Exclamation, Messages.ShortBraceTitle)
                End If
                If SharedState.Sujikai900MimanChkY3 Then
                    MsgBox(Messages.ShortBraceY3, MsgBoxStyle.Exclamation, Messages.ShortBraceTitle)
                End If
                If SharedState.Sujikai900MimanChkN1 Then
                    MsgBox(Messages.ShortBraceN1, MsgBoxStyle.Exclamation, Messages.ShortBraceTitle)
                End If
                If SharedState.Sujikai900MimanChkN2 Then
                    MsgBox(Messages.ShortBraceN2, MsgBoxStyle.Exclamation, Messages.ShortBraceTitle)
                End If
                If SharedState.Sujikai900MimanChkN3 Then
                    MsgBox(Messages.ShortBraceN3, MsgBoxStyle.Exclamation, Messages.ShortBraceTitle)
                End If
                ProgressBar進捗.Value = 100 '*** 2009.11.16 追加
                Panel進捗.Visible = False
                ' keisan_kekka is shown modelessly with Show. The handler exits at once, with the
                ' progress panel already hidden.
                keisan_kekka.Show()
                Exit Sub
            ' The previous/next frame buttons are shown only when KanaKeisanCHK is neither 0 nor
            ' 2. This is set before the view is accepted or refused.
            Case 20 'Ｘ方向
                If SharedState.KanaKeisanCHK = 0 Or SharedState.KanaKeisanCHK = 2 Then
                    Button軸組前.Visible = False
                    Button軸組次.Visible = False
                Else
                    Button軸組前.Visible = True
                    Button軸組次.Visible = True
                End If

                ' YTori becomes the smallest column-9 value among axis rows with column 0 = 2 and
                ' column 7 = 2, with the first such row as the starting value. Example: matching
                ' values 3, 1 and 5 give 1. A positive result opens the view at abc; otherwise a
                ' message is shown. With no lines, the search is skipped and the switch is refused
                ' without a message.
                If SharedState.LineCount <> 0 Then
                    SharedState.YTori = 0
                    For i = 1 To SharedState.SinCount
                        If SharedState.SinData(i, 0) = 2 And SharedState.SinData(i, 7) = 2 Then
                            If SharedState.YTori = 0 Then
                                SharedState.YTori = SharedState.SinData(i, 9)
                            ElseIf SharedState.YTori > SharedState.SinData(i, 9) Then
                                SharedState.YTori = SharedState.SinData(i, 9)
                            End If
                        End If
                    Next i
                    If SharedState.YTori > 0 Then
                        GoTo abc
                    Else
                        MessageBox.Show(Messages.NoAxisLineMessage, Messages.ConfirmTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If
                ' A refused switch falls back. _axisFrameMode 0 returns to the floor plan and
                ' re-checks the floor button for Kaisu 1 to 3. Modes 2 and 3 re-check the Y or
                ' diagonal button that was active. With mode 1, the X view itself, no button is
                ' re-checked.
                If _axisFrameMode = 0 Then
                    SharedState.AxisDisplay = 0
                    Select Case SharedState.Kaisu
                        Case 1
                            ToolStrip１階.Checked = True
                        Case 2
                            ToolStrip２階.Checked = True
                        Case 3
                            ToolStrip３階.Checked = True
                    End Select
                    Exit Sub
                ElseIf _axisFrameMode = 2 Then
                    YAxisFrameButton.Checked = True
                    Exit Sub
                ElseIf _axisFrameMode = 3 Then
                    ToolStrip斜め軸組.Checked = True
                    Exit Sub
                End If
                Exit Sub
' From abc, the X flags are refreshed and their brace messages shown, then corner pillars are
' checked. The save reminder is counted on Kaisu31; once that counter reaches 6 the view is
' refused and no button is left checked.
abc:            ListBox7.Visible = False
                UpdateSujikaiFlags()
                If SharedState.Sujikai900MimanChkX1 Then
                    MsgBox(Messages.ShortBraceX1, MsgBoxStyle.Exclamation, Messages.ShortBraceTitle)
                End If
                If SharedState.Sujikai900MimanChkX2 Then
                    MsgBox(Messages.ShortBraceX2, MsgBoxStyle.Exclamation, Messages.ShortBraceTitle)
                End If
                If SharedState.Sujikai900MimanChkX3 Then
                    MsgBox(Messages.ShortBraceX3, MsgBoxStyle.Exclamation, Messages.ShortBraceTitle)
                End If

                CheckCornerPillars()
                Cursor.Current = Cursors.WaitCursor
                If SharedState.HozonCHK Then
                    SharedState.Kaisu31 = SharedState.Kaisu31 + 1
                    If SharedState.Kaisu31 < 6 Then
                        MessageBox.Show(Messages.SaveReminderPrefix & 5 - SharedState.Kaisu31 & Messages.SaveReminderSuffix, Messages.InfoTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Else
                        MessageBox.Show(Messages.SaveRequiredMessage, Messages.InfoTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        Exit Sub
                    End If
                End If
                ' The X view is accepted: its button is checked and AxisDisplay 1 selects the X
                ' frame. _axisFrameMode becomes 1, so later refusals come back here. The Case then
                ' ends and the second Select Case finishes the view.
                ToolStripＸ方向軸組.Checked = True
                ToolStripＸ方向軸組.Image = My.Resources.Xjiku2
                _axisFrameMode = 1
                SharedState.AxisDisplay = 1
            ' The Y view mirrors the X view. It searches axis rows with column 0 = 1 and stores
            ' the result in XTori, enters at bcd, counts saves on Kaisu32 and sets mode 2. The
            ' previous/next buttons are not touched here.
            Case 21 'Ｙ方向
                If SharedState.LineCount <> 0 Then
                    SharedState.XTori = 0
                    For i = 1 To SharedState.SinCount
                        If SharedState.SinData(i, 0) = 1 And SharedState.SinData(i, 7) = 2 Then
                            If SharedState.XTori = 0 Then
                                SharedState.XTori = SharedState.SinData(i, 9)
                            ElseIf SharedState.XTori > SharedState.SinData(i, 9) Then
                                SharedState.XTori = SharedState.SinData(i, 9)
                            End If
                        End If
                    Next i
                    If SharedState.XTori > 0 Then
                        GoTo bcd
                    Else
                        MessageBox.Show(Messages.NoAxisLineMessage, Messages.ConfirmTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If
                If _axisFrameMode = 0 Then
                    SharedState.AxisDisplay = 0
                    Select Case SharedState.Kaisu
                        Case 1
                            ToolStrip１階.Checked = True
                        Case 2
                            ToolStrip２階.Checked = True
                        Case 3
                            ToolStrip３階.Checked = True
                    End Select
                    Exit Sub
                ElseIf _axisFrameMode = 1 Then
                    ToolStripＸ方向軸組.Checked = True
                    Exit Sub
                ElseIf _axisFrameMode = 3 Then
                    ToolStrip斜め軸組.Checked = True
                    Exit Sub
                End If
                Exit Sub
bcd:            ListBox7.Visible = False
                UpdateYChecks()
                If SharedState.Sujikai900MimanChkY1 Then
                    MsgBox(Messages.ShortBraceY1, MsgBoxStyle.Exclamation, Messages.ShortBraceTitle)
                End If
                If SharedState.Sujikai900MimanChkY2 Then
                    MsgBox(Messages.ShortBraceY2, MsgBoxStyle.Exclamation, Messages.ShortBraceTitle)
                End If
                If SharedState.Sujikai900MimanChkY3 Then
                    MsgBox(Messages.ShortBraceY3, MsgBoxStyle.Exclamation, Messages.ShortBraceTitle)
                End If
                CheckCornerPillars()
                Cursor.Current = Cursors.WaitCursor
                If SharedState.HozonCHK Then
                    SharedState.Kaisu32 = SharedState.Kaisu32 + 1
                    If SharedState.Kaisu32 < 6 Then
                        MessageBox.Show(Messages.SaveReminderPrefix & 5 - SharedState.Kaisu32 & Messages.SaveReminderSuffix, Messages.InfoTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Else
                        MessageBox.Show(Messages.SaveRequiredMessage, Messages.InfoTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        Exit Sub
                    End If
                End If
                YAxisFrameButton.Checked = True
                YAxisFrameButton.Image = My.Resources.Yjiku2
                _axisFrameMode = 2
                SharedState.AxisDisplay = 2
            ' The diagonal view needs a non-zero NanameSinCount. It starts at NTori 1 instead of
            ' searching for a smallest value, and its refusal path returns to the floor, X or Y
            ' mode in the same way.
            Case 22 '斜め
                If SharedState.LineCount <> 0 Then
                    If SharedState.NanameSinCount = 0 Then
                        MessageBox.Show(Messages.NoDiagonalAxisMessage, Messages.ConfirmTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Else
                        SharedState.NTori = 1
                        GoTo cde
                    End If
                End If
                If _axisFrameMode = 0 Then
                    SharedState.AxisDisplay = 0
                    Select Case SharedState.Kaisu
                        Case 1
                            ToolStrip１階.Checked = True
                        Case 2
                            ToolStrip２階.Checked = True
                        Case 3
                            ToolStrip３階.Checked = True
                    End Select
                    Exit Sub
                ElseIf _axisFrameMode = 1 Then
                    ToolStripＸ方向軸組.Checked = True
                    Exit Sub
                ElseIf _axisFrameMode = 2 Then
                    YAxisFrameButton.Checked = True
                    Exit Sub
                End If
                Exit Sub
cde:            ListBox7.Visible = False
                UpdateNChecks()
                If SharedState.Sujikai900MimanChkN1 Then
                    MsgBox(Messages.ShortBraceN1, MsgBoxStyle.Exclamation, Messages.ShortBraceTitle)
                End If
                If SharedState.Sujikai900MimanChkN2 Then
                    MsgBox(Messages.ShortBraceN2, MsgBoxStyle.Exclamation, Messages.ShortBraceTitle)
                End If
                If SharedState.Sujikai900MimanChkN3 Then
                    MsgBox(Messages.ShortBraceN3, MsgBoxStyle.Exclamation, Messages.ShortBraceTitle)
                End If
                CheckCornerPillars()
                Cursor.Current = Cursors.WaitCursor
                If SharedState.HozonCHK Then
                    SharedState.Kaisu33 = SharedState.Kaisu33 + 1
                    If SharedState.Kaisu33 < 6 Then
                        MessageBox.Show(Messages.SaveReminderPrefix & 5 - SharedState.Kaisu33 & Messages.SaveReminderSuffix, Messages.InfoTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Else
                        MessageBox.Show(Messages.SaveRequiredMessage, Messages.InfoTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        Exit Sub
                    End If
                End If
                ' Accepting the diagonal view sets AxisDisplay 3 and mode 3, hides the brace table
                ' and disables サブパネルButton. The axis block re-enables that button only for
                ' AxisDisplay 1 or 2.
                ToolStrip斜め軸組.Checked = True
                ToolStrip斜め軸組.Image = My.Resources.Njiku2
                SharedState.AxisDisplay = 3
                _axisFrameMode = 3
                Panel筋かい表.Visible = False
                サブパネルButton.Enabled = False
        End Select

        ' The mode is read again from the sender. Only 16 to 18 and 20 to 22 still have work to do
        ' here: 15 and 19 have already exited, and 25 has no Case.
        Select Case CallByName(sender, Messages.ModePropertyName, CallType.Get)
            Case 16 To 18 '1,2,3階の時
                ' SeimituSinKai is reset. If WorkStyle is 4 or 5 and the status still shows a
                ' pending move, the pending lines are committed so the plan view does not reopen
                ' in the middle of a move.
                SharedState.SeimituSinKai = 0
                _isConfirmed = False
                SharedState.WorkLineCount = SharedState.LineCount
                UpdateWallTooltips()
                If (SharedState.WorkStyle = 4 Or SharedState.WorkStyle = 5) And ToolStripStatusLabel1.Text = Messages.StatusMovePending Then
                    CommitPendingLines()
                    Panel属性移動.Visible = False
                End If
                ' The story heights needed for the chosen number of storeys are read with Val, so
                ' an empty or non-numeric box counts as 0 and raises the warning. It is only a
                ' warning, and the switch continues.
                If Radio平家建.Checked Then '平家建の時
                    If Val(StoryHeightFirstFloorTextBox.Text) = 0 Then
                        MessageBox.Show(Messages.StoryHeightMissingMessage, Messages.WarningTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, _
     MessageBoxDefaultButton.Button1)
                    End If
                ElseIf Radio２階建.Checked Then '２階建の時
                    If Val(StoryHeightFirstFloorTextBox.Text) = 0 Or Val(StoryHeightSecondFloorTextBox.Text) = 0 Then
                        MessageBox.Show(Messages.StoryHeightMissingMessage, Messages.WarningTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, _
     MessageBoxDefaultButton.Button1)
                    End If
                ElseIf Radio３階建.Checked Then '３階建の時
                    If Val(StoryHeightFirstFloorTextBox.Text) = 0 Or Val(StoryHeightSecondFloorTextBox.Text) = 0 Or Val(StoryHeightThirdFloorTextBox.Text) = 0 Then
                        MessageBox.Show(Messages.StoryHeightMissingMessage, Messages.WarningTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, _
     MessageBoxDefaultButton.Button1)
                    End If
                End If
                ' PrepareWallCheck must run before HasWallMatch is read. The message depends on
                ' TaiShindan being 1 or 2; other values show nothing.
                PrepareWallCheck()
                If HasWallMatch Then
                    If SharedState.TaiShindan = 1 Then '耐震
                        MessageBox.Show(Messages.WallMismatchSeismicMessage, Messages.WallMismatchTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ElseIf SharedState.TaiShindan = 2 Then
                        MessageBox.Show(Messages.WallMismatchWindMessage, Messages.WallMismatchTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If
                ' For TaiShindan 2 with TairyokuKeisan 1, the floor-load button's colour is used
                ' as the flag. If it still has the default control colour, it is treated as not
                ' set and a warning is shown.
                If SharedState.TaiShindan = 2 And SharedState.TairyokuKeisan = 1 Then
                    If Button基準施行床荷重.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control) Then
                        MessageBox.Show(Messages.FloorLoadUnsetMessage, Messages.WarningTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, _
     MessageBoxDefaultButton.Button1)
                    End If
                End If

                ' ProcessCadData runs before this first redraw. A second GamenSaihyoji near the
                ' end of this block repeats the redraw after the flags and panels have been set.
                ProcessCadData()
                GamenSaihyoji() 'グリッド出力
                ' A Text１間寸法 value above 1000 is used as given, and GRID is a quarter of it.
                ' Anything else, including blank text, resets both values to 1820 and 455 and
                ' writes 1820 back into the box. Example: 2000 gives GRID 500, while 910 is reset
                ' to 1820.
                If Val(Text１間寸法.Text) > 1000 Then
                    SharedState.DfGRID = Val(Text１間寸法.Text)
                    SharedState.GRID = SharedState.DfGRID / 4
                Else
                    SharedState.DfGRID = 1820
                    SharedState.GRID = 455
                    Text１間寸法.Text = 1820
                End If
                ' AxisDisplay and _axisFrameMode go back to 0, meaning no axis view is active. The
                ' axis branches read this when a later switch is refused.
                SharedState.AxisDisplay = 0
                _axisFrameMode = 0
                SharedState.DxfDisplayChk = False 'DXF変換表示指定を解除
                ' On the first visit, the grid, floor input and rectangle-floor buttons are
                ' unchecked and then checked, so each one sees a Checked change even if it was
                ' already checked. SaisyoChk then sends later visits down the restore path.
                If SharedState.SaisyoChk = False Then '１回目の初期設定
                    RadioButtonグリッド.Checked = False
                    RadioButton床入力.Checked = False
                    RadioButton四角床.Checked = False
                    RadioButtonグリッド.Checked = True
                    RadioButton床入力.Checked = True
                    RadioButton四角床.Checked = True
                    SharedState.SaisyoChk = True
                Else '２回目
                    ' On later visits the saved PointStyle and WorkSentakuSyile are mapped back
                    ' onto the buttons. Free, every input mode and auxiliary line are cleared first
                    ' so that reselecting them still raises a change.
                    RadioButtonフリー.Checked = False
                    If SharedState.PointStyle = 0 Then '初期状態
                        RadioButtonフリー.Checked = True
                    End If
                    If SharedState.PointStyle = 1 Then
                        RadioButton端点.Checked = True
                    End If
                    If SharedState.PointStyle = 2 Then
                        RadioButton交点.Checked = True
                    End If
                    If SharedState.PointStyle = 3 Then
                        RadioButtonグリッド.Checked = True
                    End If
                    If SharedState.PointStyle = 4 Then
                        RadioButton中点.Checked = True
                    End If
                    If SharedState.PointStyle = 5 Then
                        RadioButton線上点.Checked = True
                    End If
                    If SharedState.PointStyle = 6 Then
                        RadioButton直角点.Checked = True
                    End If

                    ' WorkSentakuSyile values 0 to 7 and 11 to 13 each select one input radio. Any
                    ' other value leaves all of these radios unchecked. Value 6 also hides the
                    ' first two wall buttons.
                    RadioButton床入力.Checked = False
                    RadioButton壁入力.Checked = False
                    RadioButton通り芯入力.Checked = False
                    RadioButton柱入力.Checked = False
                    RadioButton梁入力.Checked = False
                    RadioButton床面積入力.Checked = False
                    RadioButton小屋裏物置.Checked = False
                    RadioButton部屋線消去.Checked = False
                    RadioButton床剛性.Checked = False
                    RadioButton面積ライン.Checked = False
                    RadioButton壁長ライン.Checked = False
                    If SharedState.WorkSentakuSyile = 0 Then
                        RadioButton床入力.Checked = True
                    End If
                    If SharedState.WorkSentakuSyile = 1 Then
                        RadioButton壁入力.Checked = True
                    End If
                    If SharedState.WorkSentakuSyile = 2 Then
                        RadioButton通り芯入力.Checked = True
                    End If
                    If SharedState.WorkSentakuSyile = 3 Then
                        RadioButton柱入力.Checked = True
                    End If
                    If SharedState.WorkSentakuSyile = 4 Then
                        RadioButton梁入力.Checked = True
                    End If
                    If SharedState.WorkSentakuSyile = 5 Then
                        RadioButton床面積入力.Checked = True
                    End If
                    If SharedState.WorkSentakuSyile = 6 Then
                        RadioButton小屋裏物置.Checked = True
                        RadioButton壁01.Visible = False
                        RadioButton壁02.Visible = False
                    End If
                    If SharedState.WorkSentakuSyile = 7 Then
                        RadioButton部屋線消去.Checked = True
                    End If
                    If SharedState.WorkSentakuSyile = 11 Then
                        RadioButton床剛性.Checked = True
                    End If
                    If SharedState.WorkSentakuSyile = 12 Then
                        RadioButton面積ライン.Checked = True
                    End If
                    If SharedState.WorkSentakuSyile = 13 Then
                        RadioButton壁長ライン.Checked = True
                    End If

                    ' WorkStyle values 0 to 24, 31, 32 and 35 to 68 each select one tool radio.
                    ' Unlisted values such as 25 to 30, 33 and 34 select no tool here, with only
                    ' the auxiliary-line button cleared.
                    RadioButton補助線.Checked = False
                    If SharedState.WorkStyle = 0 Then
                        RadioButton補助線.Checked = True
                    End If
                    If SharedState.WorkStyle = 1 Then
                        RadioButton単線削除.Checked = True
                    End If

                    If SharedState.WorkStyle = 2 Then
                        RadioButtonエリア削除.Checked = True
                    End If


                    If SharedState.WorkStyle = 3 Then
                        RadioButton四角床.Checked = True
                    End If
                    If SharedState.WorkStyle = 4 Then
                        RadioButton移動.Checked = True
                    End If
                    If SharedState.WorkStyle = 5 Then
                        RadioButton複写.Checked = True
                    End If
                    If SharedState.WorkStyle = 6 Then
                        RadioButton選択.Checked = True
                    End If
                    If SharedState.WorkStyle = 7 Then
                        RadioButton三角床.Checked = True
                    End If
                    If SharedState.WorkStyle = 8 Then
                        RadioButton壁01.Checked = True
                    End If
                    If SharedState.WorkStyle = 9 Then
                        RadioButton壁02.Checked = True
                    End If
                    If SharedState.WorkStyle = 10 Then
                        RadioButton壁03.Checked = True
                    End If
                    If SharedState.WorkStyle = 11 Then
                        RadioButton壁04.Checked = True
                    End If
                    If SharedState.WorkStyle = 12 Then
                        RadioButton壁05.Checked = True
                    End If
                    If SharedState.WorkStyle = 13 Then
                        RadioButton壁06.Checked = True
                    End If
                    If SharedState.WorkStyle = 14 Then
                        RadioButton壁07.Checked = True
                    End If
                    If SharedState.WorkStyle = 15 Then
                        RadioButton壁08.Checked = True
                    End If
                    If SharedState.WorkStyle = 16 Then
                        RadioButton壁09.Checked = True
                    End If
                    If SharedState.WorkStyle = 17 Then
                        RadioButton壁10.Checked = True
                    End If
                    If SharedState.WorkStyle = 18 Then
                        RadioButton平行複写.Checked = True
                    End If
                    If SharedState.WorkStyle = 19 Then
                        RadioButton単柱.Checked = True
                    End If
                    If SharedState.WorkStyle = 20 Then
                        RadioButton梁配置.Checked = True
                    End If
                    If SharedState.WorkStyle = 21 Then
                        XDirection.Checked = True
                    End If
                    If SharedState.WorkStyle = 22 Then
                        YDirection.Checked = True
                    End If
                    If SharedState.WorkStyle = 23 Then
                        RadioButton通し柱.Checked = True
                    End If
                    If SharedState.WorkStyle = 24 Then
                        RadioButton出隅柱.Checked = True
                    End If
                    If SharedState.WorkStyle = 31 Then
                        RadioButton多角入力.Checked = True
                    End If
                    If SharedState.WorkStyle = 32 Then
                        RadioButton火打.Checked = True
                    End If
                    If SharedState.WorkStyle = 35 Then
                        RadioButton数値入力.Checked = True
                    End If
                    If SharedState.WorkStyle = 36 Then
                        RadioButton制震金具.Checked = True
                    End If
                    If SharedState.WorkStyle = 37 Then
                        RadioButton垂れ壁.Checked = True
                    End If
                    If SharedState.WorkStyle = 38 Then
                        RadioButton壁11.Checked = True
                    End If
                    If SharedState.WorkStyle = 39 Then
                        RadioButton壁12.Checked = True
                    End If
                    If SharedState.WorkStyle = 40 Then
                        RadioButton壁13.Checked = True
                    End If
                    If SharedState.WorkStyle = 41 Then
                        RadioButton壁14.Checked = True
                    End If
                    If SharedState.WorkStyle = 42 Then
                        RadioButton壁15.Checked = True
                    End If
                    If SharedState.WorkStyle = 43 Then
                        RadioButton壁16.Checked = True
                    End If
                    If SharedState.WorkStyle = 44 Then
                        RadioButton壁17.Checked = True
                    End If
                    If SharedState.WorkStyle = 45 Then
                        RadioButton壁18.Checked = True
                    End If
                    If SharedState.WorkStyle = 46 Then
                        RadioButton壁19.Checked = True
                    End If
                    If SharedState.WorkStyle = 47 Then
                        RadioButton壁20.Checked = True
                    End If
                    If SharedState.WorkStyle = 48 Then
                        RadioButton制震壁.Checked = True
                    End If
                    If SharedState.WorkStyle = 49 Then
                        RadioButton特殊A.Checked = True
                    End If
                    If SharedState.WorkStyle = 50 Then
                        RadioButton特殊B.Checked = True
                    End If
                    If SharedState.WorkStyle = 51 Then
                        RadioButton特殊C.Checked = True
                    End If
                    If SharedState.WorkStyle = 52 Then
                        RadioButton特殊D.Checked = True
                    End If
                    If SharedState.WorkStyle = 53 Then
                        RadioButton特殊E.Checked = True
                    End If
                    If SharedState.WorkStyle = 54 Then
                        RadioButton特殊F.Checked = True
                    End If
                    If SharedState.WorkStyle = 55 Then
                        RadioButton特殊G.Checked = True
                    End If
                    If SharedState.WorkStyle = 56 Then
                        RadioButton特殊H.Checked = True
                    End If
                    If SharedState.WorkStyle = 57 Then
                        RadioButton特殊I.Checked = True
                    End If
                    If SharedState.WorkStyle = 58 Then
                        RadioButton特殊J.Checked = True
                    End If
                    If SharedState.WorkStyle = 59 Then
                        RadioButton特殊K.Checked = True
                    End If
                    If SharedState.WorkStyle = 60 Then
                        RadioButton特殊L.Checked = True
                    End If
                    If SharedState.WorkStyle = 61 Then
                        RadioButton特殊M.Checked = True
                    End If
                    If SharedState.WorkStyle = 62 Then
                        RadioButton特殊N.Checked = True
                    End If
                    If SharedState.WorkStyle = 63 Then
                        RadioButton特殊O.Checked = True
                    End If
                    If SharedState.WorkStyle = 64 Then
                        RadioButton特殊P.Checked = True
                    End If
                    If SharedState.WorkStyle = 65 Then
                        RadioButton特殊Q.Checked = True
                    End If
                    If SharedState.WorkStyle = 66 Then
                        RadioButton特殊R.Checked = True
                    End If
                    If SharedState.WorkStyle = 67 Then
                        RadioButton特殊S.Checked = True
                    End If
                    If SharedState.WorkStyle = 68 Then
                        RadioButton特殊T.Checked = True
                    End If
                End If
                ' After restoring, any input mode whose radio is checked but disabled on this
                ' floor is moved to floor input. An example is wall input with the surcharge box
                ' ticked.
                If RadioButton壁入力.Checked And RadioButton壁入力.Enabled = False Then
                    RadioButton床入力.Checked = True
                End If
                If RadioButton柱入力.Checked And RadioButton柱入力.Enabled = False Then
                    RadioButton床入力.Checked = True
                End If
                If RadioButton梁入力.Checked And RadioButton梁入力.Enabled = False Then
                    RadioButton床入力.Checked = True
                End If
                If RadioButton小屋裏物置.Checked And RadioButton小屋裏物置.Enabled = False Then
                    RadioButton床入力.Checked = True
                End If
                If RadioButton部屋線消去.Checked And RadioButton部屋線消去.Enabled = False Then
                    RadioButton床入力.Checked = True
                End If
                If RadioButton通り芯入力.Checked And RadioButton通り芯入力.Enabled = False Then
                    RadioButton床入力.Checked = True
                End If
                If RadioButton床剛性.Checked And RadioButton床剛性.Enabled = False Then
                    RadioButton床入力.Checked = True
                End If
                If RadioButton面積ライン.Checked And RadioButton面積ライン.Enabled = False Then
                    RadioButton床入力.Checked = True
                End If
                If RadioButton壁長ライン.Checked And RadioButton壁長ライン.Enabled = False Then
                    RadioButton床入力.Checked = True
                End If
                ' In wall input, WorkStyle 8 to 17, 38 to 47 and 49 to 68 are the wall buttons 壁01
                ' to 壁20 and 特殊A to 特殊T from the mapping above. For these, the detailed input
                ' group is shown and the opening group is hidden when TaiShindanKOHO is 2. The
                ' brace diagram is drawn when WallUsageDisplay is 0 and TaiShindanKOHO is below 3.
                ' WorkStyle 48 and all other tools hide the brace table instead.
                If SharedState.WorkSentakuSyile = 1 Then
                    If (SharedState.WorkStyle > 7 And SharedState.WorkStyle < 18) _
                        Or (SharedState.WorkStyle > 37 And SharedState.WorkStyle < 48) _
                        Or (SharedState.WorkStyle > 48 And SharedState.WorkStyle < 69) Then
                        ListBox7.Visible = True
                        Group精密Box.Visible = True
                        If SharedState.TaiShindanKOHO = 2 Then
                            Group精密開口.Visible = False
                        Else
                            Group精密開口.Visible = True
                        End If
                        If SharedState.WallUsageDisplay = 0 And SharedState.TaiShindanKOHO < 3 Then
                            ShowBraceDiagram()
                        End If
                    Else
                        Panel筋かい表.Visible = False
                    End If
                End If
                編集ToolStripMenuItem.Enabled = True
                表示ToolStripMenuItem.Enabled = True
                表示２ToolStripMenuItem.Enabled = True
                LoadBackupDataMenu.Enabled = True
                ExportDxfMenu.Enabled = True
                壁重複整理ToolStripMenuItem.Enabled = True
                部屋整理ToolStripMenuItem.Enabled = True
                印刷ToolStripMenuItem.Enabled = False
                System.Windows.Forms.Application.DoEvents()
                ' The input panel is re-enabled. The grid-division panel and the upper/lower floor
                ' panel are enabled only for the grid snap style and for wall input, respectively.
                Panel入力状態.Enabled = True
                If RadioButtonグリッド.Checked Then 'グリッド縦横分割
                    Panelグリッド分割.Enabled = True 'グリッド縦横分割
                End If
                If RadioButton壁入力.Checked Then
                    Panel上下階枠.Enabled = True '上下階入力枠
                End If
                System.Threading.Thread.Sleep(100)
                System.Windows.Forms.Application.DoEvents()
                GroupBox3.Visible = False
                TabControl1.Visible = False
                StatusStrip1.Visible = True
                ' FocusCHK becomes True here; each floor branch had set it to False.
                SharedState.FocusCHK = True
                Panel座標面積.Visible = True
                sub_bord.Visible = False 'サブパネル
                ShigutiMainBord.Visible = False

                '壁仕様・基礎仕様の変更を確認する
                If SharedState.LineCount <> 0 Then
                    ' Any line of type 4 or 201 sends control to afe to compare specifications. A
                    ' drawing without such lines just records the current WWSetugoNo and
                    ' KisoBunRui as the baseline and skips to afd.
                    For i = 1 To SharedState.LineCount

                        If SharedState.CadData(i, 0) = 4 Or SharedState.CadData(i, 0) = 201 Then

                            GoTo afe
                        End If
                    Next i

                    For j = 1 To 3
                        SharedState.KabeSiyoHenkoChk(j) = SharedState.WWSetugoNo(j)
                    Next j
                    SharedState.KisoSiyoHenkoChk = SharedState.KisoBunRui
                    GoTo afd
afe:
                    c1 = 0

                    ' Floors 1 to 3 are compared with the baseline. At the first floor that
                    ' differs, the user is asked, with No as the default. Yes copies all three
                    ' current values into the baseline. No leaves the baseline as it is, so the
                    ' question comes back on the next visit. Either way, c1 records that a change
                    ' was found.
                    For i = 1 To 3
                        If SharedState.KabeSiyoHenkoChk(i) <> SharedState.WWSetugoNo(i) Then
                            c1 = 1

                            If MessageBox.Show(Messages.WallSpecChangedMessage, Messages.ConfirmTitle, MessageBoxButtons.YesNo, _
                                       MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <>
                                       Windows.Forms.DialogResult.Yes Then
                                Exit For
                            End If
                            For j = 1 To 3
                                SharedState.KabeSiyoHenkoChk(j) = SharedState.WWSetugoNo(j)
                            Next j
                            Exit For
                        End If
                    Next i
                    ' The foundation class gets the same treatment with its own question. Only Yes
                    ' updates KisoSiyoHenkoChk.
                    If SharedState.KisoSiyoHenkoChk <> SharedState.KisoBunRui Then
                        c1 = 1
                        If MessageBox.Show(Messages.FoundationSpecChangedMessage, Messages.ConfirmTitle, MessageBoxButtons.YesNo, _
                                   MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) =
                                   Windows.Forms.DialogResult.Yes Then
                            SharedState.KisoSiyoHenkoChk = SharedState.KisoBunRui
                        End If
                    End If
                    ' The lines are checked for matches only when no change was found. c1 records
                    ' any wall line whose column 16 equals the relevant joint number. f1 records
                    ' any wall line on floor 1, or on floor 2 with Kaidate 2, whose column 23
                    ' equals KisoBunRui.
                    If c1 <> 1 Then
                        c1 = 0
                        Dim f1 = 0
                        For i = 1 To SharedState.LineCount
                            If SharedState.TaiShindan = 1 Then
                                ' And binds tighter than Or here, so each half reads as "type 4
                                ' and matching" or "type 201 and matching". With TaiShindan 1,
                                ' every line is compared with floor 1's number. With TaiShindan 2,
                                ' column 8 of the line picks the entry: a line with column 8 = 2
                                ' is compared with WWSetugoNo(2).
                                If SharedState.CadData(i, 0) = 4 And SharedState.CadData(i, 16) = SharedState.WWSetugoNo(1) _
                                        Or SharedState.CadData(i, 0) = 201 And SharedState.CadData(i, 16) = SharedState.WWSetugoNo(1) Then
                                    c1 = 1
                                End If
                            ElseIf SharedState.TaiShindan = 2 Then
                                If SharedState.CadData(i, 0) = 4 And SharedState.CadData(i, 16) = SharedState.WWSetugoNo(SharedState.CadData(i, 8)) _
                                        Or SharedState.CadData(i, 0) = 201 And SharedState.CadData(i, 16) = SharedState.WWSetugoNo(SharedState.CadData(i, 8)) Then
                                    c1 = 1
                                End If
                            End If
                            If (SharedState.CadData(i, 0) = 4 Or SharedState.CadData(i, 0) = 201) _
                                    And (SharedState.CadData(i, 8) = 1 Or (SharedState.CadData(i, 8) = 2 _
                                        And SharedState.Kaidate = 2)) And SharedState.CadData(i, 23) = SharedState.KisoBunRui Then
                                f1 = 1
                            End If
                        Next i
                        ' These messages are informational only. The first is shown when no line
                        ' matches the joint number; the second on floor 1, without the surcharge
                        ' box, when no foundation matches.
                        If c1 = 0 Then
                            MessageBox.Show(Messages.NoMatchingWallSpecMessage, Messages.InfoTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If

                        If SharedState.Kaisu = 1 And Check非木造割増1.Checked = False And f1 = 0 Then
                            MessageBox.Show(Messages.NoMatchingFoundationMessage, Messages.InfoTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If

                        ' The joint hardware list button is shown when Kaidate is below 2, there
                        ' are axis rows, KanaKeisanCHK is 1 and at least one row has column 7 = 2.
                        ' The first such row jumps to afg. Otherwise the button is hidden. This
                        ' whole block is skipped when a change was found.
                        If SharedState.Kaidate < 2 And SharedState.SinCount > 0 And SharedState.KanaKeisanCHK = 1 Then
                            For i = 1 To SharedState.SinCount
                                If SharedState.SinData(i, 7) = 2 Then
                                    Button接合金物一覧.Visible = True
                                    GoTo afg
                                End If
                            Next i
                            Button接合金物一覧.Visible = False
                        Else
                            Button接合金物一覧.Visible = False
                        End If
                    End If
afg:
                End If
' afd is also reached from the no-wall-line path, so the undo menus and view buttons below are set
' on every floor visit.
afd:            前に戻すToolStripMenuItem.Enabled = False '処理中は待機
                UndoTwoMenu.Enabled = False '処理中は待機
                前に戻す３ToolStripMenuItem.Enabled = False '処理中は待機
                ToolStrip戻る.Enabled = False '処理中は待機
                ToolStrip再表示.Enabled = True
                ToolStrip標準.Enabled = True
                ZoomInButton1.Enabled = True
                ToolStrip縮小.Enabled = True
                ZoomInButton2.Enabled = True
                ToolStrip上移動.Enabled = True
                ToolStrip下移動.Enabled = True
                ToolStrip左移動.Enabled = True
                ToolStrip右移動.Enabled = True
                ToolStrip印刷.Enabled = False
                読込バックデータ破棄ToolStripMenuItem.Enabled = True

                ToolStrip計算結果.Enabled = True
                ' The axis-frame buttons are disabled for Kaidate 2, enabled for KanaKeisanCHK 1
                ' and disabled for 0. Any other KanaKeisanCHK value leaves them as they were. The
                ' joint list button is hidden for Kaidate 2 whatever was decided above.
                If SharedState.Kaidate = 2 Then
                    ToolStripＸ方向軸組.Enabled = False 'Ｘ方向軸組
                    YAxisFrameButton.Enabled = False 'Ｙ方向軸組
                    ToolStrip斜め軸組.Enabled = False '斜め軸組
                    Button接合金物一覧.Visible = False
                ElseIf SharedState.KanaKeisanCHK = 1 Then
                    ToolStripＸ方向軸組.Enabled = True 'Ｘ方向軸組
                    YAxisFrameButton.Enabled = True 'Ｙ方向軸組
                    ToolStrip斜め軸組.Enabled = True '斜め軸組
                ElseIf SharedState.KanaKeisanCHK = 0 Then
                    ToolStripＸ方向軸組.Enabled = False 'Ｘ方向軸組
                    YAxisFrameButton.Enabled = False 'Ｙ方向軸組
                    ToolStrip斜め軸組.Enabled = False '斜め軸組
                End If
                SharedState.DataSeiriChk = True
                ToolStrip1.Enabled = True
                '仕様表表示
                If 接合部表示ToolStripMenuItem.Checked Or 基礎表示ToolStripMenuItem.Checked _
                    Or 改修壁表示ToolStripMenuItem.Checked Or 劣化表示ToolStripMenuItem.Checked Then
                    If サブパネルToolStripMenuItem.Checked Then
                        Panel筋かい表.Visible = True
                    End If
                End If
                ' Same reopening of the origin group as in the roof branch, based on the flag the
                ' summary branch set.
                If RadioButton通り芯入力.Checked And _isSaving Then
                    Group原点.Visible = True
                    _isSaving = False
                End If

                ' With floor input in WorkStyle 3 or 7, the room-name list is shown when
                ' Saisyo1Chk is False and Dir finds the room-name file in KihonFolder (Dir returns
                ' an empty string when no file matches). The list reaches the bottom of main_bord,
                ' or stops 3 pixels above the joint list button when that button is visible.
                If SharedState.WorkSentakuSyile = 0 And (SharedState.WorkStyle = 3 Or SharedState.WorkStyle = 7) Then
                    FName = Dir(SharedState.KihonFolder & Messages.RoomNameFile, FileAttribute.Normal)
                    If SharedState.Saisyo1Chk = False And FName <> "" Then
                        List室名一覧.Visible = True
                        If Button接合金物一覧.Visible = False Then
                            List室名一覧.Height = main_bord.Top + main_bord.Height - List室名一覧.Top
                        Else
                            List室名一覧.Height = Button接合金物一覧.Top - List室名一覧.Top - 3
                        End If
                    End If
                End If
                main_bord.Visible = True
                _isCreatingNewFile = False '画面再表示終了
                _isExporting = False
                Call GamenSaihyoji()
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                main_bord.Focus()
                ' Same snap-style label logic as the roof branch: grid style 3 depends on the
                ' division radio, and unlisted values keep the old text.
                Select Case SharedState.PointStyle '現在状態
                    Case 3
                        If RadioButton２分割.Checked Then
                            ToolStripStatusLabel4.Text = Messages.StatusGridDivide2
                        ElseIf RadioButton３分割.Checked Then
                            ToolStripStatusLabel4.Text = Messages.StatusGridDivide3
                        ElseIf RadioButton４分割.Checked Then
                            ToolStripStatusLabel4.Text = Messages.StatusGridDivide4
                        ElseIf RadioButton６分割.Checked Then
                            ToolStripStatusLabel4.Text = Messages.StatusGridDivide6
                        End If
                    Case 0
                        ToolStripStatusLabel4.Text = Messages.StatusPointFree
                    Case 1
                        ToolStripStatusLabel4.Text = Messages.StatusPointEnd
                    Case 2
                        ToolStripStatusLabel4.Text = Messages.StatusPointCross
                    Case 5
                        ToolStripStatusLabel4.Text = Messages.StatusPointOnLine
                    Case 6
                        ToolStripStatusLabel4.Text = Messages.StatusPointRightAngle
                    Case 4
                        ToolStripStatusLabel4.Text = Messages.StatusPointMiddle
                End Select
                ' Restores and clears the stashed status texts in the same way as the roof branch,
                ' so the next axis view starts a fresh stash.
                If _playerName <> "" Then '保留したステータス表示を戻す
                    ToolStripStatusLabel1.Text = _playerName
                    ToolStripStatusLabel2.Text = _statusText
                    ToolStripStatusLabel3.Text = _messageText
                    _playerName = ""
                    _statusText = ""
                    _messageText = ""
                End If
                ' In wall input, the wall-specification menus are enabled. 直下壁柱 is enabled only on
                ' floors 2 and 3, and the sub-panel menu only for TaiShindanKOHO below 3 with
                ' KanaKeisanCHK 1. The brace table is shown when the standard wall display is off,
                ' or when it is on and the sub-panel menu is checked.
                If SharedState.WorkSentakuSyile = 1 Then
                    If SharedState.Kaisu = 2 Or SharedState.Kaisu = 3 Then '２階と３階は直下壁柱を有効化
                        直下壁柱ToolStripMenuItem.Enabled = True
                    Else
                        直下壁柱ToolStripMenuItem.Enabled = False
                        直下壁柱ToolStripMenuItem.Checked = False
                    End If
                    壁仕様接合ToolStripMenuItem.Enabled = True
                    壁仕様ToolStripMenuItem.Enabled = True
                    壁基準ToolStripMenuItem.Enabled = True
                    壁倍率ToolStripMenuItem.Enabled = True
                    ' The Ta menu is enabled only while Radio必耐略算偏心1 is unchecked. This block does
                    ' not disable it otherwise, so it keeps its earlier state.
                    If Radio必耐略算偏心1.Checked = False Then
                        Ta壁端柱ToolStripMenuItem.Enabled = True
                    End If
                    壁仕様精密窓掃出ToolStripMenuItem.Enabled = True
                    筋かい方向表示ToolStripMenuItem.Enabled = True
                    If SharedState.TaiShindanKOHO < 3 And SharedState.KanaKeisanCHK = 1 Then
                        サブパネルToolStripMenuItem.Enabled = True
                    Else
                        サブパネルToolStripMenuItem.Enabled = False
                    End If
                    If 標準壁表示ToolStripMenuItem.Checked Then
                        If サブパネルToolStripMenuItem.Checked Then
                            Panel筋かい表.Visible = True
                        End If
                    Else
                        Panel筋かい表.Visible = True
                    End If
                Else
                    壁仕様接合ToolStripMenuItem.Enabled = False
                    壁仕様ToolStripMenuItem.Enabled = False
                    壁基準ToolStripMenuItem.Enabled = False
                    壁算定ToolStripMenuItem.Enabled = False
                    壁倍率ToolStripMenuItem.Enabled = False
                    Ta壁端柱ToolStripMenuItem.Enabled = False
                    壁仕様精密窓掃出ToolStripMenuItem.Enabled = False
                    筋かい方向表示ToolStripMenuItem.Enabled = False
                    サブパネルToolStripMenuItem.Enabled = False
                    ' Outside wall input, WorkStyle 19 (the RadioButton単柱 tool) shows the
                    ' attribute-move panel.
                    If SharedState.WorkStyle = 19 Then
                        Panel属性移動.Visible = True
                    End If
                End If
                ' KanaKeisanCHK 0 unticks the sub-panel menu and hides the brace table, whatever
                ' was decided above.
                If SharedState.KanaKeisanCHK = 0 Then
                    サブパネルToolStripMenuItem.Checked = False
                    Panel筋かい表.Visible = False
                End If

                ' For buildings that are not three storeys, with KanaKeisanCHK 0 and
                ' SetugoKeisanChk unset, the user is asked. Cancel sets SetugoKeisanChk so the
                ' question is not asked again. OK leaves it unset, so the question returns on the
                ' next floor visit.
                If Radio３階建.Checked = False Then
                    If SharedState.KanaKeisanCHK = 0 And SharedState.SetugoKeisanChk = False Then
                        If MessageBox.Show(Messages.JointCalcConfirmMessage, Messages.WarningTitle, MessageBoxButtons.OKCancel, _
                    MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1) <> Windows.Forms.DialogResult.OK Then
                            SharedState.SetugoKeisanChk = True
                        End If
                    End If
                End If

            ' Shared setup for the three axis views. It is reached only after the first Select
            ' Case accepted one of them; every refusal path exits earlier.
            Case 20 To 22 'Ｘ、Ｙ、斜めの時
                If SharedState.ReferenceDrawing = 100 And SharedState.SankoFormChk Then
                    My.Forms.SankozuSansyo.Close()
                End If
                _isConfirmed = False
                SharedState.WorkLineCount = SharedState.LineCount
                Panel筋かい表.Visible = False
                Panel計測.Visible = False '計測パネル

                ' The three floor-plan status texts are stashed only if nothing is stashed yet.
                ' Moving between axis views therefore does not overwrite them with the axis-view
                ' texts set a few lines below.
                If _playerName = "" Then
                    _playerName = ToolStripStatusLabel1.Text
                    _statusText = ToolStripStatusLabel2.Text
                    _messageText = ToolStripStatusLabel3.Text
                End If
                If (SharedState.WorkStyle = 4 Or SharedState.WorkStyle = 5) And ToolStripStatusLabel1.Text = Messages.StatusMovePending Then
                    CommitPendingLines()
                    Panel属性移動.Visible = False
                End If

                ' The toolbar and undo menus are disabled while the view is built. The toolbar is
                ' enabled again after the drawing calls below.
                ToolStrip1.Enabled = False
                前に戻すToolStripMenuItem.Enabled = False '処理中は待機
                UndoTwoMenu.Enabled = False '処理中は待機
                前に戻す３ToolStripMenuItem.Enabled = False '処理中は待機
                LoadBackupDataMenu.Enabled = False '処理中は待機
                ' When _needsRedraw is False, the plan is redrawn and the progress panel is
                ' centred with Left = Int((form width − panel width) / 2 − 3). Example: a
                ' 1200-wide form and a 400-wide panel give 397. The brace table is pinned to
                ' sub_bord's top-right corner here and again below.
                If _needsRedraw = False Then
                    Call GamenSaihyoji()
                    Panel進捗.Left = Int((Me.Width - Panel進捗.Width) / 2 - 3) '*** 2009.11.16
                    Panel進捗.Top = Int((Me.Height - Panel進捗.Height) / 2) '*** 2009.11.16
                    Panel筋かい表.Left = sub_bord.Left + sub_bord.Width - Panel筋かい表.Width 'Panel筋かい表の位置を右上隅にする
                    Panel筋かい表.Top = sub_bord.Top 'Panel筋かい表の位置を右上隅にする
                End If
                System.Windows.Forms.Application.DoEvents()
                Panel入力状態.Enabled = False 'パネル一括制限
                Panel上下階枠.Enabled = False '上下階入力枠

                Panelグリッド分割.Enabled = False 'グリッド縦横分割
                System.Windows.Forms.Application.DoEvents()
                GroupBox1.Visible = False '作図パネルオプション
                GroupBox2.Visible = False '図面操作
                Group特壁倍率.Visible = False
                Group特筋かい.Visible = False
                Group原点.Visible = False
                List室名一覧.Visible = False '室名一覧表
                Panel座標面積.Visible = False
                Group精密Box.Visible = False '精密入力ボタン群
                ToolStrip計算結果.Enabled = False

                ShigutiSubBord.Top = 0
                ShigutiSubBord.Left = 0
                ' The joint list button is shown for Kaidate below 2; for Kaidate 2 it keeps
                ' whatever visibility it had.
                If SharedState.Kaidate < 2 Then
                    Button接合金物一覧.Visible = True
                End If
                GroupBox3.Visible = True
                TabControl1.Visible = False
                StatusStrip1.Visible = True
                ' Label 2 receives the axis-view hint. The summary branch compares against this
                ' text to decide whether to keep the stash.
                ToolStripStatusLabel1.Text = Messages.StatusAxisView
                ToolStripStatusLabel2.Text = Messages.StatusAxisViewHint
                ToolStripStatusLabel3.Text = ""
                ToolStripStatusLabel4.Text = ""

                ExportDxfMenu.Enabled = False
                壁重複整理ToolStripMenuItem.Enabled = False
                部屋整理ToolStripMenuItem.Enabled = False
                読込バックデータ保存ToolStripMenuItem.Enabled = False
                読込バックデータ破棄ToolStripMenuItem.Enabled = False

                編集ToolStripMenuItem.Enabled = False
                表示ToolStripMenuItem.Enabled = False
                表示２ToolStripMenuItem.Enabled = False
                ZoomInButton2.Enabled = False
                ToolStrip計算結果.Enabled = False
                Panel筋かい表.Left = sub_bord.Left + sub_bord.Width - Panel筋かい表.Width 'Panel筋かい表の位置を右上隅にする
                Panel筋かい表.Top = sub_bord.Top 'Panel筋かい表の位置を右上隅にする
                ' scaleFactor is HyojunBairitu × 0.005 + 0.023. Example: HyojunBairitu 10 gives
                ' 0.073. The origin is reset to (0, 0), so each axis view starts without a shift.
                SharedState.scaleFactor = SharedState.HyojunBairitu * 0.005 + 0.023
                SharedState.GentenX = 0
                SharedState.GentenY = 0
                ' The data is processed, the canvas redrawn and the labels drawn, in that order.
                ' Only then does the toolbar come back and the no-data warning check run.
                ProcessCadData()
                RedrawCanvas()
                DrawKenkokuLabels()
                ToolStrip1.Enabled = True
                ShowNoDataWarning()

                ' Brace counts and the sub-board brace diagram are produced only for the X and Y
                ' views (AxisDisplay 1 or 2). The diagonal view (3) skips them and keeps
                ' サブパネルButton disabled.
                If SharedState.AxisDisplay = 1 Or SharedState.AxisDisplay = 2 Then
                    CountBraceTypes()
                    ShowSubBorderBraceDiagram()

                    If サブパネルToolStripMenuItem.Checked Then
                        Panel筋かい表.Visible = True
                    End If
                    サブパネルButton.Enabled = True
                End If
                ' The plan panel is hidden and sub_bord and ShigutiMainBord are shown. After
                ' ShigutiSubBord takes focus, the scroll position and ShigutiSubBord's location
                ' are reset to the top-left.
                main_bord.Visible = False
                sub_bord.Visible = True 'サブパネル
                ShigutiMainBord.Visible = True
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                ShigutiSubBord.Select()
                ShigutiMainBord.AutoScrollPosition = New Point(0, 0)
                ShigutiSubBord.Location = New Point(0, 0)

        End Select
    End Sub
#End Region

End Class
End Namespace
