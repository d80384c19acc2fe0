' Opens a project file picked in a dialog, and checks the ground, terrain and foundation radio
' buttons against entries of the shared SharedState.EhimeSyosiki array. OpenProjectFile disables
' the menus and panels and then shows the dialog. For files ending in Messages.npw it also creates
' or reads a hidden companion file holding host name, date and time, tracked through HAYAIMONOGATI
' and KanriPCname. It then resets the view, calls SharedState.FileNew and LoadBuildingFile, splits
' the path into SharedState.DATADRIVE and SharedState.FileName, builds the window title and
' updates the history. Exits after the dialog re-enable what was disabled, apart from the path
' that closes the form.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports StructuralCalc
Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only the date part of the moment a Messages.npw file was opened, since CDate of the long
    ''' date string drops the time; it is written as the second line of a new companion file.
    ''' </summary>
    Dim _lastSaveDate As Date

    Public Sub data_read2()

    End Sub
    ''' <summary>
    ''' Replaces SharedState.WorkPasswordD, read as Base64, with the UTF-8 text of its bytes;
    ''' Convert.FromBase64String throws FormatException on text that is not valid Base64, and then
    ''' the field keeps its old value.
    ''' </summary>
    Private Sub DecodeStoredPassword3()

        Dim to64 As Byte()
        Dim tout64 As String
        tout64 = SharedState.WorkPasswordD
        to64 = System.Convert.FromBase64String(tout64)
        SharedState.WorkPasswordD = System.Text.Encoding.UTF8.GetString(to64)


    End Sub
    Public Sub data_read3()

    End Sub
    Public Sub data_read4()


    End Sub

    Private Sub CheckDataDrive()

    End Sub
    ''' <summary>
    ''' Runs three independent sections (ground, terrain, foundation), each testing that the
    ''' EhimeSyosiki entries tied to the selected radio button hold Messages.jue, so one call can
    ''' show up to three messages. A section whose buttons are all unchecked is skipped and counts
    ''' as passing.
    ''' </summary>
    Private Sub ValidateGroundConditions()

        '-------------------------------------------------------------------
        '   地盤の状態チェック　2007/06/14
        '-------------------------------------------------------------------
        Dim wCHK As Integer
        wCHK = 0
        If Radio地盤良い.Checked = True Then
            ' Passes if any one of entries 410, 411, 412 or 422 equals Messages.jue; for example,
            ' 411 alone matching is enough, while all four differing shows Messages.ogb.
            If Not (SharedState.EhimeSyosiki(410) = Messages.jue Or
                               SharedState.EhimeSyosiki(411) = Messages.jue Or
                               SharedState.EhimeSyosiki(412) = Messages.jue Or
                               SharedState.EhimeSyosiki(422) = Messages.jue) Then
                wCHK = 1
                MessageBox.Show(Messages.ogb, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If
        ElseIf Radio地盤普通.Checked = True Then
            If Not (SharedState.EhimeSyosiki(413) = Messages.jue Or
                               SharedState.EhimeSyosiki(414) = Messages.jue Or
                               SharedState.EhimeSyosiki(423) = Messages.jue) Then
                wCHK = 1
                MessageBox.Show(Messages.ogb, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If
        ElseIf GroundBadRadio1.Checked = True Or GroundBadRadio2.Checked = True Or GroundBadRadio3.Checked = True Then
            If Not (SharedState.EhimeSyosiki(415) = Messages.jue Or
                               SharedState.EhimeSyosiki(416) = Messages.jue Or
                               SharedState.EhimeSyosiki(417) = Messages.jue) Then
                wCHK = 1
                MessageBox.Show(Messages.ogb, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If
        End If
        '-------------------------------------------------------------------
        '   擁壁,ブロック塀の地形チェック　2007/06/14
        '-------------------------------------------------------------------
        If Radio地形平坦.Checked = True Then
            ' Flat terrain needs entry 418 itself to equal Messages.jue, while the three
            ' cut-terrain buttons share an any-of test on entries 419 to 421.
            If SharedState.EhimeSyosiki(418) <> Messages.jue Then
                wCHK = 1
                MessageBox.Show(Messages.ogc, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If
        ElseIf TerrainCutRadio1.Checked = True Or TerrainCutRadio2.Checked = True Or TerrainCutRadio3.Checked = True Then
            If Not (SharedState.EhimeSyosiki(419) = Messages.jue Or
                               SharedState.EhimeSyosiki(420) = Messages.jue Or
                               SharedState.EhimeSyosiki(421) = Messages.jue) Then
                wCHK = 1
                MessageBox.Show(Messages.ogc, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If
        End If
        '-------------------------------------------------------------------
        '   擁壁 基礎種類チェック　2007/10/15
        '-------------------------------------------------------------------
        If FoundationRebarRadio1.Checked = True Or FoundationRebarRadio2.Checked = True Then
            ' The rebar group and the cobble/other group each test a single entry (376 and 378),
            ' while the plain-foundation group accepts either 377 or 379.
            If SharedState.EhimeSyosiki(376) <> Messages.jue Then
                wCHK = 1
                MessageBox.Show(Messages.ogd, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If
        ElseIf FoundationPlainRadio1.Checked = True Or FoundationPlainRadio2.Checked = True Then
            If Not (SharedState.EhimeSyosiki(377) = Messages.jue Or
            SharedState.EhimeSyosiki(379) = Messages.jue) Then
                wCHK = 1
                MessageBox.Show(Messages.ogd, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If
        ElseIf FoundationCobbleRadio1.Checked = True Or FoundationCobbleRadio2.Checked = True Or Radio基礎その他.Checked = True Then
            If SharedState.EhimeSyosiki(378) <> Messages.jue Then
                wCHK = 1
                MessageBox.Show(Messages.ogd, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If
        End If
        ' Still 0 only when no section found a mismatch, which includes the case where no button
        ' in any section is checked.
        If wCHK = 0 Then
            MessageBox.Show(Messages.oge, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Return
        End If

    End Sub
    ''' <summary>
    ''' Warns when a foundation group is selected but none of the three Basic…Radio buttons carrying
    ''' that group's number is checked. It changes no state, and does nothing when no foundation
    ''' button is checked.
    ''' </summary>
    Private Sub CheckFoundationChoices()

        If FoundationRebarRadio1.Checked = True Or FoundationRebarRadio2.Checked = True Then
            If BasicGoodRadio1.Checked = True Or BasicSomewhatPoorRadio1.Checked = True Or BasicVeryPoorRadio1.Checked = True Then
            Else
                MessageBox.Show(Messages.ofy, Messages.imf, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            End If
        ElseIf FoundationPlainRadio1.Checked = True Or FoundationPlainRadio2.Checked = True Then
            If BasicGoodRadio2.Checked = True Or BasicSomewhatPoorRadio2.Checked = True Or BasicVeryPoorRadio2.Checked = True Then
            Else
                MessageBox.Show(Messages.ofz, Messages.imf, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            End If
        ElseIf FoundationCobbleRadio1.Checked = True Or FoundationCobbleRadio2.Checked = True Or Radio基礎その他.Checked = True Then
            If BasicGoodRadio3.Checked = True Or BasicSomewhatPoorRadio3.Checked = True Or RadioFoundationVeryPoor3.Checked = True Then
            Else
                MessageBox.Show(Messages.oga, Messages.imf, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Handles the open-file command end to end. It does nothing while SharedState.DxfDisplayChk is
    ''' True, and stops before touching any control if the user declines the Messages.nps prompt
    ''' shown when HozonCHK is set.
    ''' </summary>
    Private Sub OpenProjectFile()

        Dim sSPC As Integer
        Dim Result As DialogResult
        Dim StrSDCT_FileName As String
        Dim StrSDCT_FileNames As String
        Dim StrSDCT_FileNamel As String
        ' After the depth loop, its value tells whether that loop ended through Exit For or ran
        ' all its passes.
        Dim LOOPI As Integer
        ' The edit, view and print menus as the page shown before the dialog had them. A refused
        ' file or a cancelled dialog leaves that page, so they are given back; a loaded file keeps
        ' what FileNew sets.
        Dim menusWere As Boolean() = Nothing

        sSPC = 0

        StrSDCT_FileName = ""
        StrSDCT_FileNames = ""
        StrSDCT_FileNamel = ""
        ' Closes the reference drawing window only when ReferenceDrawing is 100 and SankoFormChk
        ' marks it open, before anything else happens.
        If SharedState.ReferenceDrawing = 100 And SharedState.SankoFormChk = True Then
            My.Forms.SankozuSansyo.Close()
        End If
        If SharedState.DxfDisplayChk = False Then
            If SharedState.HozonCHK = True Then
                If MessageBox.Show(Messages.nps, Messages.npt, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                    Exit Sub
                End If
            End If

            menusWere = {編集ToolStripMenuItem.Enabled, 表示ToolStripMenuItem.Enabled, 印刷ToolStripMenuItem.Enabled}
            ファイルToolStripMenuItem.Enabled = False
            読込履歴ToolStripMenuItem.Enabled = False
            編集ToolStripMenuItem.Enabled = False
            表示ToolStripMenuItem.Enabled = False
            印刷ToolStripMenuItem.Enabled = False
            環境設定ToolStripMenuItem.Enabled = False
            ヘルプToolStripMenuItem.Enabled = False
            Panel入力状態.Enabled = False
            GroupBox1.Enabled = False
            GroupBox2.Enabled = False
            ' Lets the disabled menus repaint before the remaining controls are disabled and the
            ' modal dialog opens.
            System.Windows.Forms.Application.DoEvents()
            ToolStrip1.Enabled = False
            main_bord.Enabled = False
            TabControl1.Enabled = False
            '--　ファイルのオープン　--

            OpenFileDialog1.Title = Messages.ofm
            OpenFileDialog1.Multiselect = False 'マルチセレクトはFALSEを基本にする
            OpenFileDialog1.AddExtension = True
            OpenFileDialog1.CheckFileExists = True  'ファイルが存在しない場合は警告を出す
            OpenFileDialog1.ValidateNames = True

            StrSDCT_FileName = SharedState.KihonFolder
            ' Start folder order: DATADRIVE when set and still present, then
            ' SharedState.KihonFolder if it exists, then My Documents; when DATADRIVE is empty the
            ' KihonFolder test comes first.
            If DATADRIVE = "" Then
                If System.IO.Directory.Exists(StrSDCT_FileName) Then
                    OpenFileDialog1.InitialDirectory = StrSDCT_FileName
                Else
                    OpenFileDialog1.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
                End If
            Else
                If System.IO.Directory.Exists(DATADRIVE) Then
                    OpenFileDialog1.InitialDirectory = DATADRIVE
                Else
                    If System.IO.Directory.Exists(StrSDCT_FileName) Then
                        OpenFileDialog1.InitialDirectory = StrSDCT_FileName
                    Else
                        OpenFileDialog1.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
                    End If
                End If
            End If

            ' The filter and the blank file name are set only when FileChk is 1; otherwise the
            ' dialog keeps the filter and name it last had.
            If FileChk = 1 Then
                OpenFileDialog1.Filter = Messages.oft
                OpenFileDialog1.FileName = ""
            End If
            Result = OpenFileDialog1.ShowDialog()
            'OK ボタンがクリックされたとき
            If Result = Windows.Forms.DialogResult.OK Then
                StrSDCT_FileNames = OpenFileDialog1.FileName
                ' Counts Messages.nqf separators by cutting the path after each one, for at most
                ' 11 passes. With 10 separators the 11th pass finds none and exits with LOOPI =
                ' 11. With 11 or more, every pass succeeds and the loop ends with LOOPI = 12, so
                ' the path is rejected.
                For LOOPI = 1 To 11 Step 1
                    If InStr(StrSDCT_FileNames, Messages.nqf) > 0 Then
                        sSPC = InStr(StrSDCT_FileNames, Messages.nqf)
                        StrSDCT_FileNames = Mid(StrSDCT_FileNames, sSPC + 1)
                    Else
                        Exit For
                    End If
                Next

                If LOOPI > 11 Then
                    MessageBox.Show(Messages.ofo, Messages.imf, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    GoTo Btn6_Link4
                End If

                ' A Messages.npw file gets a companion whose name swaps the last four characters
                ' for Messages.npx. Dir with vbHidden returns an empty result when that file is
                ' absent, whether or not it is hidden.
                If LCase(VB.Right(OpenFileDialog1.FileName, 4)) = Messages.npw Then
                    '                            キーファイルを読み込む
                    YomikomiFileName = VB.Left(OpenFileDialog1.FileName, VB.Len(OpenFileDialog1.FileName) - 4)
                    YomikomiFileName = YomikomiFileName & Messages.npx
                    StrSDCT_FileNames = Dir(YomikomiFileName, vbHidden)
                    ' A single clock read feeds both values, so the recorded date and time come
                    ' from the same moment.
                    Dim sysTime As Date = DateTime.Now
                    _lastSaveDate = CDate(sysTime.ToLongDateString)
                    KidoTime = sysTime.ToLongTimeString
                    ' With no companion yet, the one this program last created or took over is
                    ' deleted first if it still exists. Its attributes are cleared so File.Delete
                    ' is not refused by a read-only flag.
                    If StrSDCT_FileNames = "" Then
                        'ファイル無し
                        If HAYAIMONOGATI = True Then
                            StrSDCT_FileNamel = Dir(KanriPCname, vbHidden)
                            If StrSDCT_FileNamel <> "" Then
                                FileSystem.SetAttr(KanriPCname, FileAttribute.Normal)
                                IO.File.Delete(KanriPCname)
                            End If
                        End If
                        ' Writes host name, date and time on three lines through legacy file
                        ' number 1. The file is closed before it is hidden, and it then becomes
                        ' the held companion.
                        FileSystem.FileOpen(1, YomikomiFileName, OpenMode.Output)
                        PrintLine(1, Hostname)
                        PrintLine(1, _lastSaveDate)
                        PrintLine(1, KidoTime)
                        FileSystem.FileClose(1)
                        FileSystem.SetAttr(YomikomiFileName, vbHidden)
                        HAYAIMONOGATI = True
                        KanriPCname = YomikomiFileName
                    Else
                        ' After ReadImportHeader runs, _fileNames(0) is compared with Hostname. If
                        ' ReadImportHeader set _closeRequested, the whole form closes without
                        ' re-enabling its controls.
                        _closeRequested = False
                        ReadImportHeader()
                        If _closeRequested = True Then
                            GoTo Btn6_CloseForm
                        End If
                        ' Same host: two Yes/No prompts, both defaulting to No, must both be
                        ' answered Yes; either No restores the controls without loading. The old
                        ' held companion is deleted only if it is a different file (compared
                        ' case-insensitively), so reopening the same project keeps its companion.
                        If Hostname = _fileNames(0) Then
                            If MessageBox.Show(Messages.npy, Messages.ilu, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                                If MessageBox.Show(Messages.ofu, Messages.ilu, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                                    If HAYAIMONOGATI = True And String.Compare(KanriPCname, YomikomiFileName, True) <> 0 Then
                                        StrSDCT_FileNamel = Dir(KanriPCname, vbHidden)
                                        If StrSDCT_FileNamel <> "" Then
                                            FileSystem.SetAttr(KanriPCname, FileAttribute.Normal)
                                            IO.File.Delete(KanriPCname)
                                        End If
                                    End If
                                    HAYAIMONOGATI = True
                                    KanriPCname = YomikomiFileName
                                Else
                                    GoTo Btn6_Link4 'Exit Sub
                                End If
                            Else
                                GoTo Btn6_Link4 'Exit Sub
                            End If
                        Else
                            ' Different host: one prompt, defaulting to Yes. On Yes the old held
                            ' companion is removed the same way, but HAYAIMONOGATI becomes False,
                            ' so this companion is named in KanriPCname yet no later open deletes
                            ' it.
                            If Hostname <> _fileNames(0) Then
                                If MessageBox.Show(Messages.nqa() & _fileNames(0) & Messages.ofv, Messages.ilu, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                                    If HAYAIMONOGATI = True And String.Compare(KanriPCname, YomikomiFileName, True) <> 0 Then
                                        StrSDCT_FileNamel = Dir(KanriPCname, vbHidden)
                                        If StrSDCT_FileNamel <> "" Then
                                            FileSystem.SetAttr(KanriPCname, FileAttribute.Normal)
                                            IO.File.Delete(KanriPCname)
                                        End If
                                    End If
                                    HAYAIMONOGATI = False
                                    KanriPCname = YomikomiFileName
                                Else
                                    GoTo Btn6_Link4 'Exit Sub
                                End If
                            End If
                        End If
                    End If

                Else
                    ' Other files are accepted only with the four-character ending Messages.nqc or
                    ' the three-character ending Messages.nqd; anything else shows Messages.ofw
                    ' and restores the controls.
                    If LCase(VB.Right(OpenFileDialog1.FileName, 4)) = Messages.nqc Then
                    ElseIf LCase(VB.Right(OpenFileDialog1.FileName, 3)) = Messages.nqd Then
                    Else
                        MessageBox.Show(Messages.ofw, Messages.ofx, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        GoTo Btn6_Link4 'Exit Sub
                    End If

                    ' Opening a non-companion file releases any companion this program held, and
                    ' clears both names so no later open tries to delete it again.
                    If HAYAIMONOGATI = True Then
                        StrSDCT_FileNamel = Dir(KanriPCname, vbHidden)
                        If StrSDCT_FileNamel <> "" Then
                            FileSystem.SetAttr(KanriPCname, FileAttribute.Normal)
                            IO.File.Delete(KanriPCname)
                        End If
                    End If
                    HAYAIMONOGATI = False
                    KanriPCname = ""
                    YomikomiFileName = ""
                End If

                ' Zoom comes from the standard magnification: HyojunBairitu 100 gives 100 × 0.005
                ' + 0.023 = 0.523. The origin returns to 0,0 and every view toggle is cleared.
                scaleFactor = (HyojunBairitu * 0.005) + 0.023
                GentenX = 0#
                GentenY = 0#
                ToolStrip概要.Checked = False
                ToolStrip１階.Checked = False
                ToolStrip２階.Checked = False
                ToolStrip３階.Checked = False
                ToolStrip計算結果.Checked = False
                ToolStripＸ方向軸組.Checked = False
                YAxisFrameButton.Checked = False
                ToolStrip斜め軸組.Checked = False
                _isCreatingNewFile = True              'ダイアログが複数回実行されないように
                SharedState.FileNew()
                _isCreatingNewFile = False              'ダイアログが複数回実行されないように
                ' A successful load falls through into Btn6_Link4; clearing this makes that block
                ' skip the menu restore.
                menusWere = Nothing
                ' The guide-line undo belongs to the plan FileNew replaces.
                _guideLineUndo = False
                ' The title and file name are blanked before loading and are rebuilt from the path
                ' afterwards.
                Me.Text = Messages.lvb
                SharedState.FileName = ""
                ' Every accepted ending leads to the same LoadBuildingFile call, because the
                ' ending was already validated before FileNew.
                If LCase(VB.Right(OpenFileDialog1.FileName, 4)) = Messages.npw Then
                    LoadBuildingFile()
                Else
                    If LCase(VB.Right(OpenFileDialog1.FileName, 4)) = Messages.nqc Then
                        LoadBuildingFile()
                    Else
                        If LCase(VB.Right(OpenFileDialog1.FileName, 3)) = Messages.nqd Then
                            LoadBuildingFile()
                        Else
                            MessageBox.Show(Messages.ofw, Messages.ofx, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            GoTo Btn6_Link4 'Exit Sub
                        End If
                    End If

                End If
                ' Each pass moves the text up to and including the next separator into DATADRIVE,
                ' leaving the last segment in StrSDCT_FileNames. With separator S, "CSdataSplan"
                ' gives "CSdataS" and file name "plan". The depth check keeps the count under 11,
                ' so the loop always ends through Exit For.
                SharedState.DATADRIVE = ""
                StrSDCT_FileNames = OpenFileDialog1.FileName
                SharedState.RirekiName = OpenFileDialog1.FileName
                For LOOPI = 0 To 10 Step 1
                    If InStr(StrSDCT_FileNames, Messages.nqf) > 0 Then
                        SharedState.DATADRIVE = SharedState.DATADRIVE & VB.Left(StrSDCT_FileNames, InStr(StrSDCT_FileNames, Messages.nqf))
                        StrSDCT_FileNames = Mid(StrSDCT_FileNames, InStr(StrSDCT_FileNames, Messages.nqf) + 1)
                    Else
                        Exit For
                    End If
                Next

                ' Drops the trailing separator, so the example "CSdataS" becomes "CSdata", which
                ' is stored in SharedState.DATADRIVE.
                SharedState.DATADRIVE = VB.Left(SharedState.DATADRIVE, VB.Len(SharedState.DATADRIVE) - 1)

                '------------------------------------------------------------------------------------------
                'フォームのタイトル名　------------　190604
                SharedState.FileName = StrSDCT_FileNames
                ' SindanNaiyoChk values 1 to 5 each choose their own suffix texts, and any other
                ' value uses the plain Messages.nqg title. With FormNameChk False the title shows
                ' EhimeSyosiki(3) when it is not empty, otherwise a fixed text; with True it shows
                ' the file name.
                If SharedState.SindanNaiyoChk = 1 Then
                    If SharedState.FormNameChk = False Then
                        If SharedState.EhimeSyosiki(3) <> "" Then
                            Me.Text = Messages.nqg & SharedState.EhimeSyosiki(3) & Messages.nqh
                        Else
                            Me.Text = Messages.nqi
                        End If
                    Else
                        Me.Text = Messages.nqg & SharedState.FileName & Messages.nqj
                    End If
                ElseIf SharedState.SindanNaiyoChk = 2 Then
                    If SharedState.FormNameChk = False Then
                        If SharedState.EhimeSyosiki(3) <> "" Then
                            Me.Text = Messages.nqg & SharedState.EhimeSyosiki(3) & Messages.nqk
                        Else
                            Me.Text = Messages.nql
                        End If
                    Else
                        Me.Text = Messages.nqg & SharedState.FileName & Messages.nqm
                    End If
                ElseIf SharedState.SindanNaiyoChk = 3 Then
                    If SharedState.FormNameChk = False Then
                        If SharedState.EhimeSyosiki(3) <> "" Then
                            Me.Text = Messages.nqg & SharedState.EhimeSyosiki(3) & Messages.nqn
                        Else
                            Me.Text = Messages.nqo
                        End If
                    Else
                        Me.Text = Messages.nqg & SharedState.FileName & Messages.nqp
                    End If
                ElseIf SharedState.SindanNaiyoChk = 4 Then
                    If SharedState.FormNameChk = False Then
                        If SharedState.EhimeSyosiki(3) <> "" Then
                            Me.Text = Messages.nqg & SharedState.EhimeSyosiki(3) & Messages.nqq
                        Else
                            Me.Text = Messages.nqr
                        End If
                    Else
                        Me.Text = Messages.nqg & SharedState.FileName & Messages.nqs
                    End If
                ElseIf SharedState.SindanNaiyoChk = 5 Then
                    If SharedState.FormNameChk = False Then
                        If SharedState.EhimeSyosiki(3) <> "" Then
                            Me.Text = Messages.nqg & SharedState.EhimeSyosiki(3) & Messages.nqt
                        Else
                            Me.Text = Messages.nqu
                        End If
                    Else
                        Me.Text = Messages.nqg & SharedState.FileName & Messages.nqv
                    End If
                Else
                    If SharedState.FormNameChk = False Then
                        If SharedState.EhimeSyosiki(3) <> "" Then
                            Me.Text = Messages.nqg & SharedState.EhimeSyosiki(3) & Messages.knv
                        Else
                            Me.Text = Messages.nqg
                        End If
                    Else
                        Me.Text = Messages.nqg & SharedState.FileName
                    End If
                End If
                ' Runs after RirekiName, FileName and the title have been set from the new path.
                AddToHistory()
                RefreshHistoryMenu()
                ' In the trial edition the five listed names skip this step. Otherwise
                ' Messages.nrb is shown and HozonCHK is set so the next open asks first, unless
                ' ThreeStoryNCheck is nonzero, in which case that flag is only reset to 0.
                If SharedState.体験版Chk = True And (SharedState.FileName = Messages.nqw Or SharedState.FileName = Messages.nqx Or SharedState.FileName = Messages.nqy Or SharedState.FileName = Messages.nqz Or SharedState.FileName = Messages.nra) Then
                Else
                    If SharedState.ThreeStoryNCheck = 0 Then
                        MessageBox.Show(Messages.nrb, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        SharedState.HozonCHK = True
                    Else
                        SharedState.ThreeStoryNCheck = 0
                    End If
                End If

                ' Three of those names raise Messages.nrc whether or not the trial flag is set.
                If SharedState.FileName = Messages.nqw Or SharedState.FileName = Messages.nqx Or SharedState.FileName = Messages.nqy Then
                    MessageBox.Show(Messages.nrc, Messages.imf, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                End If
            Else
                ファイルToolStripMenuItem.Enabled = True
                ' The history menu returns only when KOJIFOLDACount is above zero; edit, view and
                ' print take back their captured states.
                If KOJIFOLDACount > 0 Then
                    読込履歴ToolStripMenuItem.Enabled = True
                End If
                編集ToolStripMenuItem.Enabled = menusWere(0)
                表示ToolStripMenuItem.Enabled = menusWere(1)
                印刷ToolStripMenuItem.Enabled = menusWere(2)
                環境設定ToolStripMenuItem.Enabled = True
                ヘルプToolStripMenuItem.Enabled = True
                System.Windows.Forms.Application.DoEvents()
                Panel入力状態.Enabled = True
                GroupBox1.Enabled = True
                GroupBox2.Enabled = True
                ToolStrip1.Enabled = True
                main_bord.Enabled = True
                TabControl1.Enabled = True
                ' Cancel returns here and skips the focus change done at Btn6_Link4.
                Return 'Exit Sub
            End If
' Reached by a jump after a rejection or a declined prompt, and by fall-through after a successful
' load.
Btn6_Link4:

            ファイルToolStripMenuItem.Enabled = True
            If KOJIFOLDACount > 0 Then
                読込履歴ToolStripMenuItem.Enabled = True
            End If
            ' Nothing after a load, so the menu states FileNew set stay; otherwise the states
            ' captured before the dialog come back.
            If menusWere IsNot Nothing Then
                編集ToolStripMenuItem.Enabled = menusWere(0)
                表示ToolStripMenuItem.Enabled = menusWere(1)
                印刷ToolStripMenuItem.Enabled = menusWere(2)
            End If
            環境設定ToolStripMenuItem.Enabled = True
            ヘルプToolStripMenuItem.Enabled = True
            System.Windows.Forms.Application.DoEvents()
            Panel入力状態.Enabled = True
            GroupBox1.Enabled = True
            GroupBox2.Enabled = True
            ToolStrip1.Enabled = True
            main_bord.Enabled = True
            TabControl1.Enabled = True
            ' Focus goes to the design summary panel on every path through this block.
            Panel設計概要.Focus()
            Return
' Reached only by the jump taken when _closeRequested is set; the form closes with its controls
' still disabled.
Btn6_CloseForm:
            Me.Close()
        End If

    End Sub

End Class
End Namespace
