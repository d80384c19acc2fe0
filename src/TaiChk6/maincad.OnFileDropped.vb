' Handles two jobs on the main form: brace-length flags and opening a building file dropped onto a
' drag-and-drop panel. UpdateYChecks and UpdateNChecks scan the CadData rows and raise per-group
' flags for short braces. OnOpenRequested shows the drop panel and disables the rest of the form,
' OnDragEnterFile accepts only file lists, and CloseDropPanel backs out. OnFileDropped takes
' exactly one file, claims or respects a hidden lock file beside CAD files, resets the view, loads
' the file, records history, sets the title and re-enables the form. HAYAIMONOGATI and KanriPCname
' carry lock ownership from one drop to the next.
Option Strict Off
Option Explicit On
Imports StructuralCalc
Imports StructuralCalc.SharedState
Imports System.IO

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

#Region "筋交い900未満のチェック"
    ''=========================================================
    ''筋交い長さ900未満のチェック
    ''=========================================================
    Private Sub UpdateYChecks()

        'Ｙ通り
        Sujikai900MimanChkY1 = False
        ' All three flags are cleared before the scan, so a flag left true from an earlier call
        ' cannot survive once its short braces are gone.
        Sujikai900MimanChkY2 = False
        Sujikai900MimanChkY3 = False

        If LineCount > 0 Then

            For I As Integer = 1 To LineCount
                ' A row counts when its type code is 4, both X values are equal (the member runs
                ' along Y) and the truncated length is below 899. For example, a length of 898.9
                ' truncates to 898 and is flagged, while 899.5 truncates to 899 and is not. With
                ' plain And, all three parts are always evaluated.
                If CadData(I, 0) = 4 And CadData(I, 1) = CadData(I, 3) And Fix(Math.Sqrt((CadData(I, 3) - CadData(I, 1)) ^ 2 + (CadData(I, 4) - CadData(I, 2)) ^ 2)) < 899 Then
                    ' Only rows whose column 13 holds a whole number from 1 to 9 are counted. Any
                    ' other value, including 0, is skipped.
                    If CadData(I, 13) = 1 Or CadData(I, 13) = 2 Or CadData(I, 13) = 3 Or CadData(I, 13) = 4 Or CadData(I, 13) = 5 Or CadData(I, 13) = 6 Or CadData(I, 13) = 7 Or CadData(I, 13) = 8 Or CadData(I, 13) = 9 Then
                        ' Column 8 picks the flag: 1, 2 or 3. Rows with any other value pass every
                        ' earlier test but set nothing.
                        If CadData(I, 8) = 1 Then
                            Sujikai900MimanChkY1 = True
                        ElseIf CadData(I, 8) = 2 Then
                            Sujikai900MimanChkY2 = True
                        ElseIf CadData(I, 8) = 3 Then
                            Sujikai900MimanChkY3 = True
                        End If
                    End If
                End If
            Next I
        End If

    End Sub


    ''=========================================================
    ''筋交い長さ900未満のチェック
    ''=========================================================
    Private Sub UpdateNChecks()

        'Ｎ通り
        Sujikai900MimanChkN1 = False
        ' These flags are reset up front for the same reason as the Y flags.
        Sujikai900MimanChkN2 = False
        Sujikai900MimanChkN3 = False

        If LineCount > 0 Then

            For I As Integer = 1 To LineCount
                ' This test differs from the Y scan: both the X and the Y values must differ, so
                ' only diagonal members qualify. For example, offsets of 600 and 600 give
                ' sqrt(720000) ≈ 848.5, which truncates to 848 and is flagged.
                If CadData(I, 0) = 4 And CadData(I, 1) <> CadData(I, 3) And CadData(I, 2) <> CadData(I, 4) And Fix(Math.Sqrt((CadData(I, 3) - CadData(I, 1)) ^ 2 + (CadData(I, 4) - CadData(I, 2)) ^ 2)) < 899 Then
                    ' The same 1–9 filter on column 13 as in the Y scan.
                    If CadData(I, 13) = 1 Or CadData(I, 13) = 2 Or CadData(I, 13) = 3 Or CadData(I, 13) = 4 Or CadData(I, 13) = 5 Or CadData(I, 13) = 6 Or CadData(I, 13) = 7 Or CadData(I, 13) = 8 Or CadData(I, 13) = 9 Then
                        ' Column 8 again selects which of the three N flags is raised.
                        If CadData(I, 8) = 1 Then
                            Sujikai900MimanChkN1 = True
                        ElseIf CadData(I, 8) = 2 Then
                            Sujikai900MimanChkN2 = True
                        ElseIf CadData(I, 8) = 3 Then
                            Sujikai900MimanChkN3 = True
                        End If
                    End If
                End If
            Next I
        End If

    End Sub

#End Region


    Private Sub OnOpenRequested(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripヘルプ.Click
        If HozonCHK = True Then
            ' The default button is No, so pressing Enter keeps the unsaved work and leaves the
            ' panel hidden.
            If MessageBox.Show(Messages.UnsavedChangesMessage(), Messages.UnsavedChangesTitle(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
        End If

        ' The panel is shown first, and then every other menu and control is disabled, so only the
        ' drop panel can take input until a drop or CloseDropPanel restores them.
        Panelドラッグドロップ.Visible = True

        ファイルToolStripMenuItem.Enabled = False
        読込履歴ToolStripMenuItem.Enabled = False
        編集ToolStripMenuItem.Enabled = False
        表示ToolStripMenuItem.Enabled = False
        印刷ToolStripMenuItem.Enabled = False
        環境設定ToolStripMenuItem.Enabled = False
        ヘルプToolStripMenuItem.Enabled = False
        GroupBox1.Enabled = False
        GroupBox2.Enabled = False
        ToolStrip1.Enabled = False
        main_bord.Enabled = False
        TabControl1.Enabled = False
    End Sub

    Private Sub CloseDropPanel(ByVal sender As Object, ByVal e As EventArgs) Handles Panelドラッグドロップ.DoubleClick, ButtonDragDrop.Click
        Panelドラッグドロップ.Visible = False

        ファイルToolStripMenuItem.Enabled = True
        ' The history menu comes back only when KOJIFOLDACount is positive; the other menus and
        ' controls are always re-enabled.
        If KOJIFOLDACount > 0 Then
            読込履歴ToolStripMenuItem.Enabled = True
        End If
        編集ToolStripMenuItem.Enabled = True
        表示ToolStripMenuItem.Enabled = True
        印刷ToolStripMenuItem.Enabled = True
        環境設定ToolStripMenuItem.Enabled = True
        ヘルプToolStripMenuItem.Enabled = True
        GroupBox1.Enabled = True
        GroupBox2.Enabled = True
        ToolStrip1.Enabled = True
        main_bord.Enabled = True
        TabControl1.Enabled = True
    End Sub


    Private Sub OnFileDropped(ByVal sender As Object, ByVal e As DragEventArgs) Handles Panelドラッグドロップ.DragDrop

        Dim strFiles() As String

        Dim fname As String = ""
        Dim FileLoadResult As String = ""
        Dim KanriPcKen As String = ""


        ' The ListBox is cleared first because it holds the dropped path and is read back several
        ' times later in this method.
        ListBox1.Items.Clear()

        'ファイル名を全て取得する
        strFiles = CType(e.Data.GetData(DataFormats.FileDrop, False), String())

        'ListBox1に表示する
        ListBox1.Items.AddRange(strFiles)

        ' An empty drop or a multi-file drop ends here, before any lock file is touched or the
        ' current model is cleared.
        If ListBox1.Items.Count = 0 Then
            Exit Sub
        End If

        If ListBox1.Items.Count > 1 Then
            MessageBox.Show(Messages.MultipleFilesMessage(), Messages.WarningTitle(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        fname = ListBox1.Items.Item(0).ToString

        ' The extension test lower-cases the last four characters, so upper- or mixed-case
        ' extensions match too.
        If LCase(Microsoft.VisualBasic.Right(fname, 4)) = Messages.CadFileExtension() Then
            ' The lock path is the dropped path with its four-character extension replaced by the
            ' lock extension, placed in the same folder.
            YomikomiFileName = Strings.Left(fname, Len(fname) - 4)
            YomikomiFileName = YomikomiFileName & Messages.LockFileExtension()

            ' Dir with the Hidden attribute returns the name if the hidden lock exists and an
            ' empty string if it does not.
            FileLoadResult = Dir(YomikomiFileName, FileAttribute.Hidden)

            ' The date and time are captured before the branch; they are written into a new lock
            ' and are also left set when an existing lock is found.
            Dim myDateTime As System.DateTime = System.DateTime.Now
            _lastSaveDate = myDateTime.ToLongDateString()
            KidoTime = myDateTime.ToLongTimeString()

            ' With no lock present, this instance creates one and becomes its owner.
            If FileLoadResult = "" Then
                ' Any lock this instance already owns is released first. Its attributes are
                ' cleared to normal before File.Delete.
                If HAYAIMONOGATI = True Then
                    KanriPcKen = Dir(KanriPCname, FileAttribute.Hidden)
                    If Not KanriPcKen = "" Then
                        SetAttr(KanriPCname, 0)
                        File.Delete(KanriPCname)
                    End If
                End If
                ' The lock holds three lines in this order: host name, long date, long time.
                FileOpen(1, YomikomiFileName, OpenMode.Output)
                PrintLine(1, Hostname)
                PrintLine(1, _lastSaveDate)
                PrintLine(1, KidoTime)
                FileClose(1)

                ' The lock is hidden once it has been written and closed, so later Dir calls with
                ' Hidden still find it.
                SetAttr(YomikomiFileName, vbHidden)

                ' HAYAIMONOGATI true marks KanriPCname as a lock this instance may delete on the
                ' next drop.
                HAYAIMONOGATI = True
                KanriPCname = YomikomiFileName
            Else
                ' The flag is cleared before ReadImportHeader so that only a close request raised
                ' during that call closes the form.
                _closeRequested = False
                ReadImportHeader()
                If _closeRequested Then
                    Me.Close()

                    Exit Sub
                End If

                ' _fileNames(0), as left by ReadImportHeader, is compared with this machine's host
                ' name to tell whether the existing lock belongs to this machine.
                If Hostname = _fileNames(0) Then
                    ' Taking over this machine's own lock needs two Yes answers, and both dialogs
                    ' default to No; answering No to either leaves everything unchanged.
                    If MessageBox.Show(Messages.OwnLockMessage(), Messages.ConfirmTitle(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                        If MessageBox.Show(Messages.OwnLockConfirmMessage(), Messages.ConfirmTitle(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                            ' A previously owned lock is deleted only when it is a different file.
                            ' The comparison ignores case, so re-dropping the same file keeps its
                            ' lock.
                            If HAYAIMONOGATI = True And String.Compare(KanriPCname, YomikomiFileName, True) <> 0 Then
                                KanriPcKen = Dir(KanriPCname, FileAttribute.Hidden)
                                If Not KanriPcKen = "" Then
                                    SetAttr(KanriPCname, 0)
                                    File.Delete(KanriPCname)
                                End If
                            End If
                            HAYAIMONOGATI = True
                            KanriPCname = YomikomiFileName
                        Else
                            Exit Sub
                        End If
                    Else
                        Exit Sub
                    End If
                ElseIf Hostname <> _fileNames(0) Then
                    ' Here the default is Yes. Accepting opens the file without taking the other
                    ' machine's lock.
                    If MessageBox.Show(Messages.OtherLockMessagePrefix() & _fileNames(0) & Messages.OtherLockMessageSuffix(), Messages.InfoTitle(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.Yes Then
                        If HAYAIMONOGATI = True And String.Compare(KanriPCname, YomikomiFileName, True) <> 0 Then
                            KanriPcKen = Dir(KanriPCname, FileAttribute.Hidden)
                            If Not KanriPcKen = "" Then
                                SetAttr(KanriPCname, 0)
                                File.Delete(KanriPCname)
                            End If
                        End If
                        ' HAYAIMONOGATI is set false while KanriPCname points at the other
                        ' machine's lock, so the release paths that check HAYAIMONOGATI leave that
                        ' file alone.
                        HAYAIMONOGATI = False
                        KanriPCname = YomikomiFileName
                    Else
                        Exit Sub
                    End If
                End If
            End If

        Else
            ' The two accepted non-CAD extensions fall through the empty branches. Anything else
            ' is rejected before the current model is cleared.
            If LCase(Microsoft.VisualBasic.Right(fname, 4)) = Messages.DatabaseFileExtension() Then
            ElseIf LCase(Microsoft.VisualBasic.Right(fname, 3)) = Messages.ShortFileExtension() Then
            Else
                MessageBox.Show(Messages.UnsupportedFileMessage(), Messages.WarningTitle(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' Non-CAD files use no lock, so any held lock is released and all lock state is
            ' cleared.
            If HAYAIMONOGATI = True Then
                KanriPcKen = Dir(KanriPCname, FileAttribute.Hidden)
                If Not KanriPcKen = "" Then
                    SetAttr(KanriPCname, 0)
                    File.Delete(KanriPCname)
                End If
            End If

            HAYAIMONOGATI = False
            KanriPCname = ""
            YomikomiFileName = ""
        End If

        ' The zoom factor is derived linearly from HyojunBairitu, and the origin is reset. For
        ' example, HyojunBairitu = 10 gives 10 × 0.005 + 0.023 = 0.073.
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

        ' _isCreatingNewFile is true only for the duration of the FileNew call that clears the
        ' current model before loading.
        _isCreatingNewFile = True
        FileNew()
        _isCreatingNewFile = False

        Me.Text = Messages.DefaultFormTitle()
        FileName = ""
        Timer2.Enabled = False

        ' FileChk is set to 110 before the load step runs.
        FileChk = 110

        fname = ListBox1.Items.Item(0).ToString

        ' Each accepted extension leads to the same LoadBuildingFile call; the earlier validation
        ' means one of these branches always matches.
        If LCase(Microsoft.VisualBasic.Right(fname, 4)) = Messages.CadFileExtension() Then
            LoadBuildingFile()
        ElseIf LCase(Microsoft.VisualBasic.Right(fname, 4)) = Messages.DatabaseFileExtension() Then
            LoadBuildingFile()
        ElseIf LCase(Microsoft.VisualBasic.Right(fname, 3)) = Messages.ShortFileExtension() Then
            LoadBuildingFile()
        End If

        ' Auto-save follows JidoHozonChk, and the suspension flag and elapsed counter are reset so
        ' the timer starts fresh for the new file.
        If JidoHozonChk = True Then
            Timer2.Enabled = True
        Else
            Timer2.Enabled = False
        End If

        _autoSaveSuspended = False
        HozonTime = 0
        DATADRIVE = ""
        fname = ListBox1.Items.Item(0).ToString
        RirekiName = ListBox1.Items.Item(0).ToString

        ' Up to eleven leading segments, each ending in the separator, are moved from fname into
        ' DATADRIVE, leaving the bare file name. For example, with a backslash separator,
        ' C:\a\b.ext gives DATADRIVE "C:\a\" and fname "b.ext". Any segments past the eleventh
        ' stay in fname.
        For KKjj As Integer = 0 To 10
            If InStr(fname, Messages.PathSeparator()) > 0 Then
                DATADRIVE = DATADRIVE & Strings.Left(fname, InStr(fname, Messages.PathSeparator()))
                fname = Mid(fname, InStr(fname, Messages.PathSeparator()) + 1)
            Else
                Exit For
            End If
        Next KKjj

        ' The trailing separator is trimmed, so DATADRIVE ends up as the folder path, for example
        ' "C:\a".
        DATADRIVE = Strings.Left(DATADRIVE, Len(DATADRIVE) - 1)

        FileName = fname

        ' The full dropped path in RirekiName is added to history before the menu is rebuilt from
        ' it.
        AddToHistory()
        RefreshHistoryMenu()


        ' In trial mode the five sample files skip this check. Otherwise, a ThreeStoryNCheck of 0
        ' after loading shows a notice and marks the model unsaved, and any other value is reset
        ' to 0.
        If 体験版Chk = True And (FileName = Messages.SampleFileName1() Or FileName = Messages.SampleFileName2() Or FileName = Messages.SampleFileName3() Or FileName = Messages.SampleFileName4() Or FileName = Messages.SampleFileName5()) Then

        ElseIf ThreeStoryNCheck = 0 Then

            MessageBox.Show(Messages.ThreeStoryNCheckMessage(), Messages.InfoTitle(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            HozonCHK = True

        Else
            ThreeStoryNCheck = 0

        End If

        ' Only the first three sample names trigger this notice, and it appears whether or not
        ' trial mode is on.
        If FileName = Messages.SampleFileName1() Or FileName = Messages.SampleFileName2() Or FileName = Messages.SampleFileName3() Then
            MessageBox.Show(Messages.SampleFileNotice(), Messages.WarningTitle(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
        End If


        ' SindanNaiyoChk values 1 to 5 pick the title suffix, and any other value uses the plain
        ' prefix. FormNameChk decides whether the file name is shown or the text in
        ' EhimeSyosiki(3).
        If SindanNaiyoChk = 1 Then
            If FormNameChk = False Then
                ' When the EhimeSyosiki(3) text is empty, the mode's fixed title is used instead.
                If EhimeSyosiki(3) <> "" Then
                    Me.Text = Messages.FormTitlePrefix() & EhimeSyosiki(3) & Messages.TitleSuffixMode1()
                Else
                    Me.Text = Messages.TitleMode1()
                End If
            Else
                Me.Text = Messages.FormTitlePrefix() & FileName & Messages.FileTitleSuffixMode1()
            End If
        ElseIf SindanNaiyoChk = 2 Then
            If FormNameChk = False Then
                If EhimeSyosiki(3) <> "" Then
                    Me.Text = Messages.FormTitlePrefix() & EhimeSyosiki(3) & Messages.TitleSuffixMode2()
                Else
                    Me.Text = Messages.TitleMode2()
                End If
            Else
                Me.Text = Messages.FormTitlePrefix() & FileName & Messages.FileTitleSuffixMode2()
            End If
        ElseIf SindanNaiyoChk = 3 Then
            If FormNameChk = False Then
                If EhimeSyosiki(3) <> "" Then
                    Me.Text = Messages.FormTitlePrefix() & EhimeSyosiki(3) & Messages.TitleSuffixMode3()
                Else
                    Me.Text = Messages.TitleMode3()
                End If
            Else
                Me.Text = Messages.FormTitlePrefix() & FileName & Messages.FileTitleSuffixMode3()
            End If
        ElseIf SindanNaiyoChk = 4 Then
            If FormNameChk = False Then
                If EhimeSyosiki(3) <> "" Then
                    Me.Text = Messages.FormTitlePrefix() & EhimeSyosiki(3) & Messages.TitleSuffixMode4()
                Else
                    Me.Text = Messages.TitleMode4()
                End If
            Else
                Me.Text = Messages.FormTitlePrefix() & FileName & Messages.FileTitleSuffixMode4()
            End If
        ElseIf SindanNaiyoChk = 5 Then
            If FormNameChk = False Then
                If EhimeSyosiki(3) <> "" Then
                    Me.Text = Messages.FormTitlePrefix() & EhimeSyosiki(3) & Messages.TitleSuffixMode5()
                Else
                    Me.Text = Messages.TitleMode5()
                End If
            Else
                Me.Text = Messages.FormTitlePrefix() & FileName & Messages.FileTitleSuffixMode5()
            End If

        Else
            If FormNameChk = False Then
                If EhimeSyosiki(3) <> "" Then
                    Me.Text = Messages.FormTitlePrefix() & EhimeSyosiki(3) & Messages.TitleSuffixDefault()
                Else
                    Me.Text = Messages.FormTitlePrefix()
                End If
            Else
                Me.Text = Messages.FormTitlePrefix() & FileName
            End If

        End If


        ファイルToolStripMenuItem.Enabled = True
        ' Unlike CloseDropPanel, the edit, view and print menus are not re-enabled here. The
        ' history menu is enabled only when KOJIFOLDACount is above 0.
        If KOJIFOLDACount > 0 Then
            読込履歴ToolStripMenuItem.Enabled = True
        End If
        環境設定ToolStripMenuItem.Enabled = True
        ヘルプToolStripMenuItem.Enabled = True
        ' The groups, toolbar, board and tabs are re-enabled before the panel is hidden and focus
        ' moves to the overview panel.
        GroupBox1.Enabled = True
        GroupBox2.Enabled = True
        ToolStrip1.Enabled = True
        main_bord.Enabled = True
        TabControl1.Enabled = True

        ' The drop panel is hidden only on this success path. Every early Exit Sub above leaves it
        ' visible with the form still disabled.
        Panelドラッグドロップ.Visible = False

        Panel設計概要.Focus()
    End Sub


    Private Sub OnDragEnterFile(ByVal sender As Object, ByVal e As DragEventArgs) Handles Panelドラッグドロップ.DragEnter
        ' Only file lists get the Copy effect. Other data gets None, so dropping it does not raise
        ' DragDrop.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If

    End Sub


    Private Sub OnDropPanelMouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panelドラッグドロップ.MouseMove
    End Sub


    ''' <summary>
    ''' A mouse-up over the drop panel clears the stored click point to Point.Empty.
    ''' </summary>
    Private Sub OnMouseUpReset(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Panelドラッグドロップ.MouseUp
        'Point変数をクリアする
        _lastClickPoint = Point.Empty
    End Sub

End Class
End Namespace
