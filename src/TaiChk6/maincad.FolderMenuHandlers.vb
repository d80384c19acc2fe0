' Handlers on the main form that gate menu items, switch the active data folder between
' KihonFolder and TaihiDRIVE, copy computed floor-area values into the input boxes, drag panels
' and the scrollable board, and scan CadData for short lines. Both folder-switch handlers and the
' AUTO開く handler end the same way: they stop Timer2, do their file work, turn Timer2 back on only
' if JidoHozonChk is set, then clear _autoSaveSuspended and HozonTime. The drag flag _isDragging2
' and the offset _dragOrigin are shared by the wall-panel and board handlers. The MouseMove
' handlers move nothing unless that flag is already set, and the MouseUp handlers here only clear
' it.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits Form

    ''' <summary>
    ''' A double-click on any listed control hides the panel and unchecks its menu item in the same
    ''' step, so the menu check keeps matching the panel's visibility.
    ''' </summary>
    Private Sub HideDiagonalBracePanel(sender As Object, e As EventArgs) Handles GroupBox54.DoubleClick, Panel筋かい表.DoubleClick, Label筋かい数１.DoubleClick, Label筋かい数２.DoubleClick, Label筋かい数３.DoubleClick, Label筋かい数４.DoubleClick, Label筋かい階１.DoubleClick, Label筋かい階２.DoubleClick, Label筋かい階３.DoubleClick, Label筋かい階４.DoubleClick
        サブパネルToolStripMenuItem.Checked = False
        Panel筋かい表.Visible = False
    End Sub

    Private Sub DoNothing()
    End Sub

    ''' <summary>
    ''' Copies values into the thirteen input boxes from one of two sources, then enables or clears
    ''' the boxes by Kaidate. The Label支持 labels are used first. If they are empty, the computed
    ''' labels are used instead. The Kaidate step runs after the copy, so a value just copied into a
    ''' box that Kaidate disables is wiped. For example, with Kaidate = 1 and Label支持２層面1 = "12.5",
    ''' Layer2Direct1Box gets "12.5" and then is cleared.
    ''' </summary>
    Private Sub RefreshFloorInputs(sender As Object, e As EventArgs) Handles Button床面積内訳転写.Click
        ' Val returns 0 for blank or non-numeric text, so an empty first label sends control to
        ' the fallback branch.
        If Val(Label支持１階面1.Text) > 0 Then
            FirstFloorFaceStraight1Box.Text = Label支持１階面1.Text
            Layer1Direct1Box.Text = Label支持１層面1.Text
            Layer1Direct2Box.Text = Label支持１層面2.Text
            Layer1Direct3Box.Text = Label支持１層面3.Text
            Layer1Direct4Box.Text = Label支持１層面4.Text
            Layer2Direct1Box.Text = Label支持２層面1.Text
            Layer2Direct2Box.Text = Label支持２層面2.Text
            Layer2Direct3Box.Text = Label支持２層面3.Text
            Layer2Direct4Box.Text = Label支持２層面4.Text
            Layer3Direct1Box.Text = Label支持３層面1.Text
            Layer3Direct2Box.Text = Label支持３層面2.Text
            Layer3Direct3Box.Text = Label支持３層面3.Text
            Layer3Direct4Box.Text = Label支持３層面4.Text
        ElseIf Val(RequiredFloor1Floor.Text) > 0 Then
            MessageBox.Show(Messages.Get_GMSGFORMG0525(), Messages.Get_GTITLE001(), MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' A zero Face1Direct1Label triggers ComputeCenterOfMass before any of the layer labels
            ' below are read.
            If Val(Face1Direct1Label.Text) = 0 Then
                Call ComputeCenterOfMass()
            End If
            FirstFloorFaceStraight1Box.Text = RequiredFloor1Floor.Text
            ' In this branch only positive label values overwrite a box. A zero or blank label
            ' leaves whatever the box already holds.
            If Val(Layer1Direct1Label.Text) > 0 Then
                Layer1Direct1Box.Text = Layer1Direct1Label.Text
            End If
            If Val(Layer1Direct2Label.Text) > 0 Then
                Layer1Direct2Box.Text = Layer1Direct2Label.Text
            End If
            If Val(Layer1Direct3Label.Text) > 0 Then
                Layer1Direct3Box.Text = Layer1Direct3Label.Text
            End If
            If Val(Layer1Direct4Label.Text) > 0 Then
                Layer1Direct4Box.Text = Layer1Direct4Label.Text
            End If
            If Val(Layer2Direct1Label.Text) > 0 Then
                Layer2Direct1Box.Text = Layer2Direct1Label.Text
            End If
            If Val(Layer2Direct2Label.Text) > 0 Then
                Layer2Direct2Box.Text = Layer2Direct2Label.Text
            End If
            If Val(Layer2Direct3Label.Text) > 0 Then
                Layer2Direct3Box.Text = Layer2Direct3Label.Text
            End If
            If Val(Layer2Direct4Label.Text) > 0 Then
                Layer2Direct4Box.Text = Layer2Direct4Label.Text
            End If
            If Val(Layer3Direct1Label.Text) > 0 Then
                Layer3Direct1Box.Text = Layer3Direct1Label.Text
            End If
            If Val(Layer3Direct2Label.Text) > 0 Then
                Layer3Direct2Box.Text = Layer3Direct2Label.Text
            End If
            If Val(Layer3Direct3Label.Text) > 0 Then
                Layer3Direct3Box.Text = Layer3Direct3Label.Text
            End If
            If Val(Layer3Direct4Label.Text) > 0 Then
                Layer3Direct4Box.Text = Layer3Direct4Label.Text
            End If
        End If
        ' In each Kaidate case, the highest enabled layer keeps only its boxes 2 and 4 (1 and 3
        ' are cleared and disabled), and all layers above it are cleared and disabled. Any Kaidate
        ' value other than 0, 1 or 2 leaves the enabled state of every box unchanged.
        If Kaidate = 0 Then
            FirstFloorFaceStraight1Box.Enabled = True
            Layer1Direct1Box.Text = ""
            Layer1Direct1Box.Enabled = False
            Layer1Direct2Box.Enabled = True
            Layer1Direct3Box.Text = ""
            Layer1Direct3Box.Enabled = False
            Layer1Direct4Box.Enabled = True
            Layer2Direct1Box.Text = ""
            Layer2Direct2Box.Text = ""
            Layer2Direct3Box.Text = ""
            Layer2Direct4Box.Text = ""
            Layer3Direct1Box.Text = ""
            Layer3Direct2Box.Text = ""
            Layer3Direct3Box.Text = ""
            Layer3Direct4Box.Text = ""
            Layer2Direct1Box.Enabled = False
            Layer2Direct2Box.Enabled = False
            Layer2Direct3Box.Enabled = False
            Layer2Direct4Box.Enabled = False
            Layer3Direct1Box.Enabled = False
            Layer3Direct2Box.Enabled = False
            Layer3Direct3Box.Enabled = False
            Layer3Direct4Box.Enabled = False
        ElseIf Kaidate = 1 Then
            FirstFloorFaceStraight1Box.Enabled = True
            Layer1Direct1Box.Enabled = True
            Layer1Direct2Box.Enabled = True
            Layer1Direct3Box.Enabled = True
            Layer1Direct4Box.Enabled = True
            Layer2Direct1Box.Text = ""
            Layer2Direct1Box.Enabled = False
            Layer2Direct2Box.Enabled = True
            Layer2Direct3Box.Text = ""
            Layer2Direct3Box.Enabled = False
            Layer2Direct4Box.Enabled = True
            Layer3Direct1Box.Text = ""
            Layer3Direct2Box.Text = ""
            Layer3Direct3Box.Text = ""
            Layer3Direct4Box.Text = ""
            Layer3Direct1Box.Enabled = False
            Layer3Direct2Box.Enabled = False
            Layer3Direct3Box.Enabled = False
            Layer3Direct4Box.Enabled = False
        ElseIf Kaidate = 2 Then
            FirstFloorFaceStraight1Box.Enabled = True
            Layer1Direct1Box.Enabled = True
            Layer1Direct2Box.Enabled = True
            Layer1Direct3Box.Enabled = True
            Layer1Direct4Box.Enabled = True
            Layer2Direct1Box.Enabled = True
            Layer2Direct2Box.Enabled = True
            Layer2Direct3Box.Enabled = True
            Layer2Direct4Box.Enabled = True
            Layer3Direct1Box.Text = ""
            Layer3Direct1Box.Enabled = False
            Layer3Direct2Box.Enabled = True
            Layer3Direct3Box.Text = ""
            Layer3Direct3Box.Enabled = False
            Layer3Direct4Box.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Only disables the two items, and only when a floor tool button is checked and all three Dxf
    ''' counts are zero. This handler never sets them back to True.
    ''' </summary>
    Private Sub UpdateBackupMenuState(sender As Object, e As EventArgs) Handles ファイルToolStripMenuItem.MouseEnter, ファイルToolStripMenuItem.Click
        If ToolStrip１階.Checked = True Or ToolStrip２階.Checked = True Or ToolStrip３階.Checked = True Then
            If DxfData1count = 0 And DxfData2count = 0 And DxfData3count = 0 Then
                読込バックデータ破棄ToolStripMenuItem.Enabled = False
                読込バックデータ保存ToolStripMenuItem.Enabled = False
            End If
        End If
    End Sub

    Private Sub UpdateEvacuationMenuState(sender As Object, e As EventArgs) Handles フォルダ変更ToolStripMenuItem.MouseEnter
        ' An empty TaihiDRIVE means there is no alternate folder to switch to, so its menu item is
        ' disabled.
        If TaihiDRIVE = "" Then
            退避フォルダToolStripMenuItem.Enabled = False
        Else
            退避フォルダToolStripMenuItem.Enabled = True
        End If

    End Sub

    Private Sub UpdateLoadDataMenuState(sender As Object, e As EventArgs) Handles LoadBackupDataMenu.MouseEnter
        Dim strPath As String
        Dim strFileName As String

        ' The file path is plain concatenation, so KihonFolder needs its own trailing separator.
        ' Dir returns "" when nothing matches, which leaves the item disabled until that file
        ' exists.
        strPath = KihonFolder & Messages.CSF_keep_Tatefuda_kihon_Data_DAT()
        strFileName = Dir(strPath)

        If strFileName = "" Then
            LoadSavedDataMenu.Enabled = False
        Else
            LoadSavedDataMenu.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Switches DATADRIVE back to KihonFolder. If the current folder is neither the default nor
    ''' TaihiDRIVE, a second Yes swaps it into TaihiDRIVE. For example, with DATADRIVE = P,
    ''' KihonFolder = Q and TaihiDRIVE = R, answering Yes twice gives DATADRIVE = Q and TaihiDRIVE =
    ''' P, while answering No to the second question gives DATADRIVE = Q and keeps TaihiDRIVE = R.
    ''' </summary>
    Private Sub デフォルトフォルダToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles デフォルトフォルダToolStripMenuItem.Click

        Dim OLDDrive As String = ""
        Dim NewDrive As String = ""
        OpenFileDialog1.InitialDirectory = KihonFolder
        OLDDrive = OpenFileDialog1.InitialDirectory
        If DATADRIVE = OLDDrive Then
            MessageBox.Show(Messages.MSGFORMG0035(), Messages.Get_GTITLE009(), MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            If MessageBox.Show(Messages.MSGFORMG0037() + DATADRIVE + Messages.ERR23() + OLDDrive + Messages.ERR26() + TaihiDRIVE + Messages.ERR27(), Messages.INF1(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                If DATADRIVE = TaihiDRIVE Then
                    DATADRIVE = OLDDrive
                Else
                    If MessageBox.Show(Messages.MSGFORMG0040(), Messages.INF1(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                        NewDrive = DATADRIVE
                        DATADRIVE = OLDDrive
                        TaihiDRIVE = NewDrive
                    Else
                        DATADRIVE = OLDDrive
                    End If
                End If
            End If
        End If

        ' The project is reopened even when the folder did not change, for example after the
        ' information box or a No answer.
        Timer2.Enabled = False
        FileChk = 1
        Call OpenProjectFile()
        If JidoHozonChk = True Then
            Timer2.Enabled = True
        Else
            Timer2.Enabled = False
        End If

        _autoSaveSuspended = False
        HozonTime = 0
        Panel設計概要.Select()

    End Sub

    ''' <summary>
    ''' The reverse of the default-folder handler: it makes TaihiDRIVE the data folder. If the
    ''' current folder is not the default, a second Yes moves it into TaihiDRIVE, so the two values
    ''' trade places. With DATADRIVE = P, KihonFolder = Q and TaihiDRIVE = R, Yes twice gives
    ''' DATADRIVE = R and TaihiDRIVE = P.
    ''' </summary>
    Private Sub MoveDataToBackupDrive(sender As Object, e As EventArgs) Handles 退避フォルダToolStripMenuItem.Click
        Dim OLDDrive As String = ""
        Dim NewDrive As String = ""
        OpenFileDialog1.InitialDirectory = KihonFolder
        OLDDrive = OpenFileDialog1.InitialDirectory
        If DATADRIVE = TaihiDRIVE Then
            MessageBox.Show(Messages.ERR25() & TaihiDRIVE & Messages.ERR25Suffix(), Messages.Get_GTITLE009(), MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            If TaihiDRIVE = "" Then
                MessageBox.Show(Messages.ERR24(), Messages.INF1(), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                If MessageBox.Show(Messages.MSGFORMG0037() + DATADRIVE + Messages.ERR23() + OLDDrive + Messages.ERR26() + TaihiDRIVE + Messages.ERR28(), Messages.INF1(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    ' When the current folder is the default one, TaihiDRIVE keeps its value and
                    ' no second question is asked.
                    If DATADRIVE = OLDDrive Then
                        DATADRIVE = TaihiDRIVE
                    Else
                        If MessageBox.Show(Messages.MSGFORMG0040(), Messages.INF1(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                            NewDrive = DATADRIVE
                            DATADRIVE = TaihiDRIVE
                            TaihiDRIVE = NewDrive
                        Else
                            DATADRIVE = TaihiDRIVE
                        End If
                    End If
                End If
            End If
        End If
        ' As in the default-folder handler, the reopen runs after every outcome, including the
        ' message-only paths.
        Timer2.Enabled = False
        FileChk = 1
        Call OpenProjectFile()
        If JidoHozonChk = True Then
            Timer2.Enabled = True
        Else
            Timer2.Enabled = False
        End If

        _autoSaveSuspended = False
        HozonTime = 0
        Panel設計概要.Select()


    End Sub

    Private Sub フォルダクリップToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles フォルダクリップToolStripMenuItem.Click
        Dim RET1 As DialogResult
        If DATADRIVE = "" Then
        Else
            RET1 = MessageBox.Show(Messages.MSGFORMG0044(), Messages.INF1(), MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            If RET1 = Windows.Forms.DialogResult.Yes Then
                ' Passing True keeps the copied text on the clipboard after the application exits.
                Clipboard.SetDataObject(DATADRIVE, True)
            End If
        End If

    End Sub

    Private Sub AUTO開くToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AUTO開くToolStripMenuItem.Click
        Dim ARET1 As DialogResult '確認ダイアログボックスの応答
        Dim OLDDrive As String
        Dim Newdrive As String
        OLDDrive = ""
        Newdrive = ""

        ' Button2 is the default, so pressing Enter at this prompt cancels without touching the
        ' current file.
        If HozonCHK = True Then
            ARET1 = MessageBox.Show(Messages.MSGFORMG0001(), Messages.Get_GTITLE012(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If ARET1 = Windows.Forms.DialogResult.No Then Exit Sub

        End If
        FileChk = 100
        Timer2.Enabled = False

        ファイルToolStripMenuItem.Enabled = False
        読込履歴ToolStripMenuItem.Enabled = False
        編集ToolStripMenuItem.Enabled = False
        表示ToolStripMenuItem.Enabled = False
        印刷ToolStripMenuItem.Enabled = False
        環境設定ToolStripMenuItem.Enabled = False
        ヘルプToolStripMenuItem.Enabled = False
        ' DoEvents lets the disabled menus repaint before the long file work starts.
        System.Windows.Forms.Application.DoEvents()

        Panel入力状態.Enabled = False
        GroupBox1.Enabled = False
        GroupBox2.Enabled = False
        System.Windows.Forms.Application.DoEvents()

        ToolStrip1.Enabled = False
        main_bord.Enabled = False
        TabControl1.Enabled = False

        ' Resets zoom and origin for the file being loaded. For example, HyojunBairitu = 10 gives
        ' scaleFactor = 0.073.
        scaleFactor = HyojunBairitu * 0.005 + 0.023
        GentenX = 0
        GentenY = 0


        ToolStrip概要.Checked = False
        ToolStrip１階.Checked = False
        ToolStrip２階.Checked = False
        ToolStrip３階.Checked = False
        ToolStrip計算結果.Checked = False
        ToolStripＸ方向軸組.Checked = False
        YAxisFrameButton.Checked = False
        ToolStrip斜め軸組.Checked = False

        ' _isCreatingNewFile is True only for the duration of FileNew and is cleared before
        ' LoadBuildingFile runs.
        _isCreatingNewFile = True
        FileNew()
        _isCreatingNewFile = False

        LoadBuildingFile()

        FileName = Messages.IniWork()
        ファイルToolStripMenuItem.Enabled = True

        ' Only a subset of the controls disabled above is re-enabled here. The 編集, 表示 and 印刷 menus
        ' and Panel入力状態 keep the disabled state this handler gave them.
        If KOJIFOLDACount > 0 Then
            読込履歴ToolStripMenuItem.Enabled = True
        End If

        環境設定ToolStripMenuItem.Enabled = True

        ヘルプToolStripMenuItem.Enabled = True
        GroupBox1.Enabled = True
        GroupBox2.Enabled = True
        ToolStrip1.Enabled = True
        main_bord.Enabled = True
        TabControl1.Enabled = True

        If JidoHozonChk = True Then
            Timer2.Enabled = True
        Else
            Timer2.Enabled = False
        End If

        _autoSaveSuspended = False
        HozonTime = 0

        Panel設計概要.Focus()
    End Sub

    ''' <summary>
    ''' Needs SinCount &gt; 0. It stores the axis-label mode in MMeasure, forces the default mode
    ''' and redraws, then locks the main UI and shows SankozuSansyo non-modally. Nothing in this
    ''' handler re-enables the controls it locks.
    ''' </summary>
    Private Sub OpenReferenceDiagram(sender As Object, e As EventArgs) Handles 通芯任意一括ToolStripMenuItem.Click
        If SinCount = 0 Then
            Exit Sub
        End If
        ReferenceDrawing = 10
        ' If several items are checked, the later line wins, so 3 takes priority over 2 and 2 over
        ' 1. If none is checked, MMeasure keeps its earlier value.
        If デフォルトToolStripMenuItem.Checked = True Then MMeasure = 1
        If 環境設定内容ToolStripMenuItem.Checked = True Then MMeasure = 2
        If 任意軸名ToolStripMenuItem.Checked = True Then MMeasure = 3
        デフォルトToolStripMenuItem.Checked = True
        環境設定内容ToolStripMenuItem.Checked = False
        任意軸名ToolStripMenuItem.Checked = False
        Call GamenSaihyoji()

        Cursor.Current = Cursors.WaitCursor
        ファイルToolStripMenuItem.Enabled = False
        読込履歴ToolStripMenuItem.Enabled = False
        編集ToolStripMenuItem.Enabled = False
        表示ToolStripMenuItem.Enabled = False
        印刷ToolStripMenuItem.Enabled = False
        環境設定ToolStripMenuItem.Enabled = False
        ヘルプToolStripMenuItem.Enabled = False
        System.Windows.Forms.Application.DoEvents()
        Panel入力状態.Enabled = False
        GroupBox1.Enabled = False
        GroupBox2.Enabled = False
        ToolStrip1.Enabled = False
        main_bord.Enabled = False

        My.Forms.SankozuSansyo.Show()

    End Sub

    ''' <summary>
    ''' Same UI lock and form as the first reference handler, but with ReferenceDrawing = 11 and no
    ''' change to the axis-label mode or redraw.
    ''' </summary>
    Private Sub OpenSecondReferenceDiagram(sender As Object, e As EventArgs) Handles 通芯座標一括ToolStripMenuItem.Click
        If SinCount = 0 Then Exit Sub
        ReferenceDrawing = 11
        Cursor.Current = Cursors.WaitCursor

        ファイルToolStripMenuItem.Enabled = False
        読込履歴ToolStripMenuItem.Enabled = False
        編集ToolStripMenuItem.Enabled = False
        表示ToolStripMenuItem.Enabled = False
        印刷ToolStripMenuItem.Enabled = False
        環境設定ToolStripMenuItem.Enabled = False
        ヘルプToolStripMenuItem.Enabled = False
        System.Windows.Forms.Application.DoEvents()
        Panel入力状態.Enabled = False
        GroupBox1.Enabled = False
        GroupBox2.Enabled = False
        ToolStrip1.Enabled = False
        main_bord.Enabled = False

        My.Forms.SankozuSansyo.Show()
    End Sub

    Private Sub DragWallPanels(sender As Object, e As MouseEventArgs) Handles Panel壁仕様複写.MouseMove, Panel壁仕様設定新.MouseMove, Panel壁仕様変更表.MouseMove
        ' CallByName reads a sender property by name at run time, and its value 1, 2 or 3 chooses
        ' which panel moves. Any other value moves nothing.
        Dim panelKey As Object = CallByName(sender, Messages.SenderKeyPropertyName(), CallType.Get)
        If panelKey = 1 Then
            If _isDragging2 Then
                ' e is relative to the panel, which moves with the mouse, so the fixed _dragOrigin
                ' still gives the step. For example, Location (100,50), origin (10,10) and e
                ' (15,12) give (105,52).
                Panel壁仕様設定新.Location = New Point(Panel壁仕様設定新.Location.X + e.X - _dragOrigin.X, Panel壁仕様設定新.Location.Y + e.Y - _dragOrigin.Y)
            End If
        ElseIf panelKey = 2 Then
            If _isDragging2 Then
                Panel壁仕様変更表.Location = New Point(Panel壁仕様変更表.Location.X + e.X - _dragOrigin.X, Panel壁仕様変更表.Location.Y + e.Y - _dragOrigin.Y)
            End If
        ElseIf panelKey = 3 Then
            If _isDragging2 Then
                Panel壁仕様複写.Location = New Point(Panel壁仕様複写.Location.X + e.X - _dragOrigin.X, Panel壁仕様複写.Location.Y + e.Y - _dragOrigin.Y)
            End If

        End If
    End Sub

    ''' <summary>
    ''' A left-button release ends the drag for all three panels at once, because they share one
    ''' flag.
    ''' </summary>
    Private Sub EndPanelDrag(sender As Object, e As MouseEventArgs) Handles Panel壁仕様複写.MouseUp, Panel壁仕様設定新.MouseUp, Panel壁仕様変更表.MouseUp
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            _isDragging2 = False
            Panel壁仕様設定新.Cursor = Cursors.Default
            Panel壁仕様変更表.Cursor = Cursors.Default
            Panel壁仕様複写.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Selecting Panel3 can make the tab page scroll to show it. The offset is read first and
    ''' written back, so the view does not jump. AutoScrollPosition takes a positive offset when
    ''' set.
    ''' </summary>
    Private Sub SyncTabPageScroll(sender As Object, e As EventArgs) Handles TabPage4.Click, Panel3.Click, GroupBox21.Click, GroupBox24.Click, GroupBox25.Click, GroupBox23.Click
        Dim ency As Single
        ency = TabPage4.VerticalScroll.Value
        Panel3.Select()
        TabPage4.AutoScrollPosition = New Point(0, ency)
    End Sub

    Private Sub SyncShigutiScrollPosition(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShigutiMainBord.MouseEnter
        Dim ency As Single
        ' Same read, select and restore pattern as the tab page, applied to the Shiguti boards.
        ency = ShigutiMainBord.VerticalScroll.Value
        ShigutiSubBord.Select()
        ShigutiMainBord.AutoScrollPosition = New Point(0, ency)
    End Sub

    Private Sub ShigutiSubBord_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShigutiSubBord.MouseEnter
        Dim ency As Single
        ency = ShigutiMainBord.VerticalScroll.Value
        ShigutiSubBord.Select()
        ShigutiMainBord.AutoScrollPosition = New Point(0, ency)
    End Sub

    Private Sub ResetShigutiCursor(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShigutiSubBord.MouseLeave
        ' Only the cursor is reset here. A drag flag still set when the mouse leaves stays set.
        ShigutiSubBord.Cursor = Cursors.Default
    End Sub

    Private Sub FocusSubBoard(ByVal sender As Object, ByVal e As System.EventArgs) Handles sub_bord.MouseEnter
        ' Focusing on hover lets the board get keyboard and mouse-wheel input without a click.
        sub_bord.Focus()
    End Sub

    Private Sub DragShigutiBoard(sender As Object, e As MouseEventArgs) Handles ShigutiSubBord.MouseMove

        Dim x, y As Integer

        ' Dragging is allowed only when the sub board is larger than the main board in at least
        ' one dimension.
        If (ShigutiSubBord.Width > ShigutiMainBord.Width) Or (ShigutiSubBord.Height > ShigutiMainBord.Height) Then

            If _isDragging2 Then
                If ShigutiSubBord.Width > ShigutiMainBord.Width Then

                    ' x is clamped to the range from main width minus sub width up to 0. For
                    ' example, with widths 500 and 800, x stays between -300 and 0, so a computed
                    ' x = 200 becomes 0 and x = -400 becomes -300.
                    x = ShigutiSubBord.Location.X + e.X - _dragOrigin.X

                    If x > 0 Then x = 0
                    If ShigutiSubBord.Width + x < ShigutiMainBord.Width Then
                        x = ShigutiMainBord.Width - ShigutiSubBord.Width
                    End If
                Else
                    ' A dimension that already fits is pinned to 0 and cannot move.
                    x = 0
                End If
                If ShigutiSubBord.Height > ShigutiMainBord.Height Then

                    y = ShigutiSubBord.Location.Y + e.Y - _dragOrigin.Y
                    If y > 0 Then y = 0
                    If ShigutiSubBord.Height + y < ShigutiMainBord.Height Then
                        y = ShigutiMainBord.Height - ShigutiSubBord.Height
                    End If
                Else
                    y = 0
                End If
                ShigutiSubBord.Location = New Point(x, y)

                ' Every branch sets the scroll position to the negated location, so the scrollbars
                ' follow the dragged board.
                If x = 0 And y = 0 Then
                    ShigutiMainBord.AutoScrollPosition = New Point(0, 0)
                ElseIf x = 0 Then
                    ShigutiMainBord.AutoScrollPosition = New Point(0, -y)
                ElseIf y = 0 Then
                    ShigutiMainBord.AutoScrollPosition = New Point(-x, 0)
                Else
                    ShigutiMainBord.AutoScrollPosition = New Point(-x, -y)
                End If
            End If
        End If
    End Sub

    Private Sub EndShigutiDrag(sender As Object, e As MouseEventArgs) Handles ShigutiSubBord.MouseUp
        ' When the sub board fits inside the main board, the drag flag and cursor are left
        ' unchanged.
        If (ShigutiSubBord.Width > ShigutiMainBord.Width) Or (ShigutiSubBord.Height > ShigutiMainBord.Height) Then
            If e.Button = System.Windows.Forms.MouseButtons.Left Then
                _isDragging2 = False
                ShigutiSubBord.Cursor = Cursors.Default
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears the three flags, then scans CadData rows 1 to LineCount. A flag is set for a row with
    ''' column 0 = 4, equal columns 2 and 4, a column 13 value from 1 to 9, and a truncated length
    ''' of (1,2)–(3,4) below 899. Column 8 (1, 2 or 3) picks which flag is set, and any other value
    ''' is ignored.
    ''' </summary>
    Private Sub UpdateSujikaiFlags()
        Sujikai900MimanChkX1 = False
        Sujikai900MimanChkX2 = False
        Sujikai900MimanChkX3 = False
        If LineCount > 0 Then
            For I As Integer = 1 To LineCount
                ' Fix truncates before the comparison. A length of 898.9 gives 898 and counts,
                ' while 899.0 does not. One matching row is enough, since the loop never resets a
                ' flag.
                If CadData(I, 0) = 4 And CadData(I, 2) = CadData(I, 4) And Fix(Math.Sqrt((CadData(I, 3) - CadData(I, 1)) ^ 2 + (CadData(I, 4) - CadData(I, 2)) ^ 2)) < 899 Then
                    If CadData(I, 13) = 1 Or CadData(I, 13) = 2 Or CadData(I, 13) = 3 Or CadData(I, 13) = 4 Or CadData(I, 13) = 5 Or CadData(I, 13) = 6 Or CadData(I, 13) = 7 Or CadData(I, 13) = 8 Or CadData(I, 13) = 9 Then
                        If CadData(I, 8) = 1 Then
                            Sujikai900MimanChkX1 = True
                        ElseIf CadData(I, 8) = 2 Then
                            Sujikai900MimanChkX2 = True
                        ElseIf CadData(I, 8) = 3 Then
                            Sujikai900MimanChkX3 = True
                        End If
                    End If
                End If
            Next
        End If
    End Sub


End Class
End Namespace
