' Two Save As routines for the main form share one sequence. They lock the menus and panels chosen
' by SharedState.AxisDisplay, clear the save-state flags, and run CheckCadDataRange,
' CheckWallErrors and ProcessCadData. They then show SaveFileDialog1 with a starting folder and
' default name, and unlock the same controls on every path that returns normally. After OK, a
' chosen name in which suuji_kumimoji() is found eleven times is refused; otherwise
' WriteBuildingFile writes the file, the history is updated and the window title is rebuilt from
' SharedState.SindanNaiyoChk. When SharedState.FileChk is 2, SaveFileAsChecked also keeps a hidden
' marker file beside the target holding host name, date and time, refuses the save when that file
' names another host, and tracks the marker this machine holds in SharedState.HAYAIMONOGATI and
' SharedState.KanriPCname.
Option Explicit On

Imports System.IO


Imports System.Security.Permissions


Imports System.Drawing.Printing


Imports VB = Microsoft.VisualBasic

Imports Microsoft.VisualBasic.PowerPacks
Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6
Imports System
Imports Microsoft.Win32
Imports System.Net.Sockets
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Save As that coordinates with other machines through a marker file when SharedState.FileChk
    ''' is 2; the two GoTo EnableMenus jumps abandon the save but still pass through the control
    ''' restore at the end, so neither leaves the form disabled.
    ''' </summary>
    Private Sub SaveFileAsChecked()
        Dim i As Integer = 0
        Dim j As Integer = 0
        Dim myResponse As DialogResult
        Dim strTmp As String = ""
        Dim zzz As String = ""
        Dim yyy As String = ""
        If SharedState.FileHozonChk = True Then

        End If
        ' Only AxisDisplay 0 and 4 lock anything: 0 disables the menu bar, panels and tool strip
        ' and hides the status strip, 4 disables just TabControl1, and any other value leaves the
        ' form usable while the dialog is up. The block at EnableMenus undoes exactly these
        ' changes, so the two must be kept in step.
        If SharedState.AxisDisplay = 0 Then
            ファイルToolStripMenuItem.Enabled = False
            読込履歴ToolStripMenuItem.Enabled = False
            編集ToolStripMenuItem.Enabled = False
            表示ToolStripMenuItem.Enabled = False
            印刷ToolStripMenuItem.Enabled = False
            環境設定ToolStripMenuItem.Enabled = False
            ヘルプToolStripMenuItem.Enabled = False
            ' DoEvents processes pending window messages so the menus repaint as disabled before
            ' the checks and the modal dialog run.
            Application.DoEvents()
            Panel入力状態.Enabled = False
            GroupBox1.Enabled = False
            GroupBox2.Enabled = False
            ToolStrip1.Enabled = False
            main_bord.Enabled = False
            StatusStrip1.Visible = False
        ElseIf SharedState.AxisDisplay = 4 Then

            TabControl1.Enabled = False
        End If
        ' HozonCHK is set False first and then copied, so all six ExtraFlag values end False too;
        ' this happens before the dialog, so cancelling still leaves them cleared.
        SharedState.HozonCHK = False
        SharedState.ExtraFlagA = SharedState.HozonCHK
        SharedState.ExtraFlagB = SharedState.HozonCHK
        SharedState.ExtraFlagC = SharedState.HozonCHK
        SharedState.ExtraFlagD = SharedState.HozonCHK
        SharedState.ExtraFlagE = SharedState.HozonCHK
        SharedState.ExtraFlagF = SharedState.HozonCHK
        SharedState.GaiyoSetteiCHK = False


        ' These run before the dialog and whatever the user answers, so a cancelled Save As has
        ' still had the data checked and processed, and HozonTime is reset to 0 either way.
        CheckCadDataRange()
        CheckWallErrors()
        ProcessCadData()
        SharedState.HozonTime = 0


        SaveFileDialog1.OverwritePrompt = True

        ' Only FileChk 2 sets the starting folder and filter; for other values SaveFileDialog1
        ' keeps the InitialDirectory and Filter it already had. The folder falls back in order:
        ' DATADRIVE if set and present, then KihonFolder if present, then My Documents.
        If SharedState.FileChk = 2 Then
            strTmp = SharedState.KihonFolder
            If SharedState.DATADRIVE = "" Then
                If System.IO.Directory.Exists(strTmp) Then
                    SaveFileDialog1.InitialDirectory = strTmp
                Else
                    SaveFileDialog1.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
                End If
            Else
                If System.IO.Directory.Exists(SharedState.DATADRIVE) Then
                    SaveFileDialog1.InitialDirectory = SharedState.DATADRIVE
                ElseIf System.IO.Directory.Exists(strTmp) Then
                    SaveFileDialog1.InitialDirectory = strTmp
                Else
                    SaveFileDialog1.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
                End If
            End If
            SaveFileDialog1.Filter = KosiFileName()
        End If
        If SharedState.FileName = "" Then
            SaveFileDialog1.FileName = ""
        Else
            ' The default name is cut at the first occurrence of mojiretu_kugiri(), working on the
            ' copy zzz so SharedState.FileName is untouched; with the separator at position 6,
            ' InStr gives 6 and Left keeps the first 5 characters.
            zzz = SharedState.FileName
            If InStr(zzz, mojiretu_kugiri()) > 0 Then
                zzz = Strings.Left(zzz, InStr(zzz, mojiretu_kugiri()) - 1)
            End If


            SaveFileDialog1.FileName = zzz
        End If


        ' OverwritePrompt was set above, so picking an existing file asks for confirmation inside
        ' the dialog before OK comes back.
        myResponse = SaveFileDialog1.ShowDialog

        If myResponse = System.Windows.Forms.DialogResult.OK Then
            zzz = SaveFileDialog1.FileName

            ' Each pass finds the first occurrence of suuji_kumimoji() and keeps only what follows
            ' the character where it starts. A name with two occurrences is cut on passes 1 and 2
            ' and exits on pass 3 with i = 3; only when all eleven passes find one does the loop
            ' run out with i = 12.
            For i = 1 To 11
                If InStr(zzz, suuji_kumimoji()) > 0 Then
                    j = InStr(zzz, suuji_kumimoji())
                    zzz = Mid(zzz, j + 1)

                Else
                    Exit For
                End If
            Next
            ' i passes 11 only when the loop runs out, so the warning is shown and nothing is
            ' written, but the controls are still restored at EnableMenus.
            If i > 11 Then
                MessageBox.Show(mes23_3(), yobidasi_name(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Else
                If SharedState.FileChk = 2 Then

                    ' The last 13 characters of the chosen path are compared with
                    ' hozonfile_name(); a match shows mes34_4 and abandons the save by jumping to
                    ' EnableMenus.
                    If Strings.Right(SaveFileDialog1.FileName, 13) = hozonfile_name() Then
                        MessageBox.Show(mes34_4(), yobidasi_name2(), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        GoTo EnableMenus
                    Else

                        ' The marker path is the chosen path with its last four characters dropped
                        ' and fileX() appended: for house.abc the dot and extension go, leaving
                        ' house, so the marker sits beside the data file in the same folder.
                        SharedState.YomikomiFileName = Strings.Left(SaveFileDialog1.FileName, Len(SaveFileDialog1.FileName) - 4)
                        SharedState.YomikomiFileName = SharedState.YomikomiFileName & fileX()

                        ' Dir with vbHidden matches hidden as well as normal files, so a marker
                        ' that was hidden when written is still found; an empty result means none
                        ' exists.
                        zzz = Dir(SharedState.YomikomiFileName, vbHidden) ' ファイル属性の取得

                        ' Date and time come from one DateTime so the written lines agree;
                        ' _lastSaveDate keeps only the date, as the long date string converts back
                        ' with its time at midnight.
                        Dim dt As DateTime = DateTime.Now
                        _lastSaveDate = CDate(dt.ToLongDateString())
                        SharedState.KidoTime = dt.ToLongTimeString()

                        If zzz = "" Then
                            '環境設定で速い方法にしていたら管理PC名ファイルをのぞく
                            If SharedState.HAYAIMONOGATI = True Then
                                ' SetAttr to vbNormal clears any read-only attribute first, since
                                ' File.Delete refuses read-only files; this removes the marker
                                ' held before, so it is not left behind when a new one is created.
                                yyy = Dir(SharedState.KanriPCname, vbHidden) ' ファイル属性の取得
                                If yyy <> "" Then
                                    SetAttr(SharedState.KanriPCname, vbNormal)
                                    System.IO.File.Delete(SharedState.KanriPCname)
                                End If
                            End If
                            ' Lines are written in the order host name, date, time, and the file
                            ' is closed before SetAttr hides it.
                            FileOpen(1, SharedState.YomikomiFileName, OpenMode.Output)
                            PrintLine(1, SharedState.Hostname)
                            PrintLine(1, _lastSaveDate)
                            PrintLine(1, SharedState.KidoTime)


                            FileClose(1)
                            SetAttr(SharedState.YomikomiFileName, vbHidden)

                            ' From here on this file is the lock this machine holds, and it is
                            ' deleted when a later save takes the lock of another file.
                            SharedState.HAYAIMONOGATI = True
                            SharedState.KanriPCname = SharedState.YomikomiFileName
                        Else
                            ' _closeRequested is cleared before ReadImportHeaderSecond so that a
                            ' True afterwards can only come from that call; in that case no
                            ' ownership decision is made and the save still goes on to
                            ' WriteBuildingFile.
                            _closeRequested = False
                            ReadImportHeaderSecond()
                            If _closeRequested = True Then
                                '' なにもしない
                            Else
                                ' The marker names this machine, so ownership is kept. Any other
                                ' marker held is released, compared case-insensitively so the same
                                ' path in different letter case is not deleted, and this one is
                                ' recorded as held.
                                If SharedState.Hostname = _fileNames(0) Then

                                    If SharedState.HAYAIMONOGATI = True And String.Compare(SharedState.KanriPCname, SharedState.YomikomiFileName, True) <> 0 Then
                                        yyy = Dir(SharedState.KanriPCname, vbHidden)
                                        If yyy <> "" Then
                                            SetAttr(SharedState.KanriPCname, vbNormal)
                                            System.IO.File.Delete(SharedState.KanriPCname)
                                        End If
                                    End If
                                    SharedState.HAYAIMONOGATI = True
                                    SharedState.KanriPCname = SharedState.YomikomiFileName
                                Else
                                    If SharedState.Hostname <> _fileNames(0) Then
                                        ' A marker naming another host blocks the save: the
                                        ' message quotes that host between mes34_5 and mes34_6,
                                        ' and the jump skips writing, history and title but still
                                        ' restores the controls.
                                        MessageBox.Show(mes34_5() & _fileNames(0) & mes34_6(), yobidasi_name2(), MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        GoTo EnableMenus
                                    End If
                                End If
                            End If
                        End If
                    End If


                ElseIf SharedState.FileChk = 10 Then
                    ' FileChk 10 drops marker handling: any marker held is deleted and all three
                    ' fields cleared, so a later FileChk 2 save starts with nothing held. Values
                    ' other than 2 and 10 leave the marker state as it was.
                    If SharedState.HAYAIMONOGATI = True Then
                        yyy = Dir(SharedState.KanriPCname, vbHidden)
                        If yyy <> "" Then
                            SetAttr(SharedState.KanriPCname, vbNormal)
                            System.IO.File.Delete(SharedState.KanriPCname)
                        End If
                    End If
                    SharedState.HAYAIMONOGATI = False
                    SharedState.KanriPCname = ""
                    SharedState.YomikomiFileName = ""
                End If

                ' Writing happens only once the marker step has passed; RirekiName is set from the
                ' trimmed path before AddToHistory and RefreshHistoryMenu run.
                WriteBuildingFile(SaveFileDialog1.FileName)
                SharedState.RirekiName = Trim(SaveFileDialog1.FileName)
                AddToHistory()
                RefreshHistoryMenu()


                ' The title is chosen by SindanNaiyoChk 1 to 5, each with its own suffix and
                ' default. Within each case, FormNameChk False shows EhimeSyosiki(3) when it is
                ' non-empty and a fixed default otherwise. True shows SharedState.FileName as it
                ' stands after WriteBuildingFile.
                If SharedState.SindanNaiyoChk = 1 Then


                    If SharedState.FormNameChk = False Then
                        If SharedState.EhimeSyosiki(3) <> "" Then
                            Me.Text = TitlePrefix() & SharedState.EhimeSyosiki(3) & TitleHomeSuffix()
                        Else
                            Me.Text = TitleHomeDefault()
                        End If
                    Else
                        Me.Text = TitlePrefix() + SharedState.FileName + TitleHomeFileSuffix()
                    End If

                ElseIf SharedState.SindanNaiyoChk = 2 Then

                    If SharedState.FormNameChk = False Then
                        If SharedState.EhimeSyosiki(3) <> "" Then
                            Me.Text = TitlePrefix() & SharedState.EhimeSyosiki(3) & TitleRegionSuffix()
                        Else
                            Me.Text = TitleRegionDefault()
                        End If
                    Else
                        Me.Text = TitlePrefix() + SharedState.FileName + TitleRegionFileSuffix()
                    End If

                ElseIf SharedState.SindanNaiyoChk = 3 Then

                    If SharedState.FormNameChk = False Then
                        If SharedState.EhimeSyosiki(3) <> "" Then
                            Me.Text = TitlePrefix() & SharedState.EhimeSyosiki(3) & TitleFacilitySuffix()
                        Else
                            Me.Text = TitleFacilityDefault()
                        End If
                    Else
                        Me.Text = TitlePrefix() + SharedState.FileName + TitleFacilityFileSuffix()
                    End If
                ElseIf SharedState.SindanNaiyoChk = 4 Then

                    If SharedState.FormNameChk = False Then
                        If SharedState.EhimeSyosiki(3) <> "" Then
                            Me.Text = TitlePrefix() & SharedState.EhimeSyosiki(3) & TitleGeneralSuffix()
                        Else
                            Me.Text = TitleGeneralDefault()
                        End If
                    Else
                        Me.Text = TitlePrefix() + SharedState.FileName + TitleGeneralFileSuffix()
                    End If

                ElseIf SharedState.SindanNaiyoChk = 5 Then

                    If SharedState.FormNameChk = False Then
                        If SharedState.EhimeSyosiki(3) <> "" Then
                            Me.Text = TitlePrefix() & SharedState.EhimeSyosiki(3) & TitleGeneralHomeSuffix()
                        Else
                            Me.Text = TitleGeneralHomeDefault()
                        End If
                    Else
                        Me.Text = TitlePrefix() + SharedState.FileName + TitleGeneralHomeFileSuffix()
                    End If
                Else

                    ' Any other SindanNaiyoChk value, 0 included, gets the bare prefix, with only
                    ' the default suffix when EhimeSyosiki(3) is set.
                    If SharedState.FormNameChk = False Then
                        If SharedState.EhimeSyosiki(3) <> "" Then
                            Me.Text = TitlePrefix() & SharedState.EhimeSyosiki(3) & TitleDefaultSuffix()
                        Else
                            Me.Text = TitlePrefix()
                        End If
                    Else
                        Me.Text = TitlePrefix() + SharedState.FileName
                    End If

                End If

            End If
        End If
' Reached by normal flow and by both GoTo jumps; it reverses the locking done at the start for the
' same AxisDisplay value.
EnableMenus:
        If SharedState.AxisDisplay = 0 Then
            ファイルToolStripMenuItem.Enabled = True
            ' The history menu is re-enabled only when KOJIFOLDACount is above zero, so with no
            ' entries it stays disabled after the save.
            If SharedState.KOJIFOLDACount > 0 Then
                読込履歴ToolStripMenuItem.Enabled = True
            End If
            編集ToolStripMenuItem.Enabled = True
            表示ToolStripMenuItem.Enabled = True
            印刷ToolStripMenuItem.Enabled = True
            環境設定ToolStripMenuItem.Enabled = True
            ヘルプToolStripMenuItem.Enabled = True
            Application.DoEvents()
            Panel入力状態.Enabled = True
            GroupBox1.Enabled = True
            GroupBox2.Enabled = True
            ToolStrip1.Enabled = True
            main_bord.Enabled = True
            StatusStrip1.Visible = True
        ElseIf SharedState.AxisDisplay = 4 Then

            TabControl1.Enabled = True
        End If
        ' FileChk 200 shows mes26_1 after the controls are back, whether the dialog was confirmed,
        ' cancelled or the save refused.
        If SharedState.FileChk = 200 Then
            MessageBox.Show(mes26_1(), yobidasi_name2(), MessageBoxButtons.OK, MessageBoxIcon.Information)

            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Save As without marker-file handling: it always sets a starting folder and the TC1FileName
    ''' filter, then writes the chosen file after the same name check.
    ''' </summary>
    Private Sub SaveFileAsSimple()
        Dim i As Integer = 0
        Dim j As Integer = 0
        Dim myResponse As DialogResult
        Dim strTmp As String = ""
        Dim zzz As String = ""
        Dim yyy As String = ""
        If SharedState.FileHozonChk = True Then

        End If
        ' Same locking as in SaveFileAsChecked; the restore at the end must mirror it.
        If SharedState.AxisDisplay = 0 Then
            ファイルToolStripMenuItem.Enabled = False
            読込履歴ToolStripMenuItem.Enabled = False
            編集ToolStripMenuItem.Enabled = False
            表示ToolStripMenuItem.Enabled = False
            印刷ToolStripMenuItem.Enabled = False
            環境設定ToolStripMenuItem.Enabled = False
            ヘルプToolStripMenuItem.Enabled = False
            Application.DoEvents()
            Panel入力状態.Enabled = False
            GroupBox1.Enabled = False
            GroupBox2.Enabled = False
            ToolStrip1.Enabled = False
            main_bord.Enabled = False
            StatusStrip1.Visible = False
        ElseIf SharedState.AxisDisplay = 4 Then

            TabControl1.Enabled = False
        End If
        SharedState.HozonCHK = False
        SharedState.ExtraFlagA = SharedState.HozonCHK
        SharedState.ExtraFlagB = SharedState.HozonCHK
        SharedState.ExtraFlagC = SharedState.HozonCHK
        SharedState.ExtraFlagD = SharedState.HozonCHK
        SharedState.ExtraFlagE = SharedState.HozonCHK
        SharedState.ExtraFlagF = SharedState.HozonCHK
        SharedState.GaiyoSetteiCHK = False
        ' As in SaveFileAsChecked, these run before the dialog, so their effects stay even if it
        ' is cancelled.
        CheckCadDataRange()
        CheckWallErrors()
        ProcessCadData()
        SharedState.HozonTime = 0
        SaveFileDialog1.OverwritePrompt = True
        ' A set DATADRIVE is used as the folder directly, while KihonFolder is used only if it
        ' exists, with My Documents as the last choice.
        If SharedState.DATADRIVE = "" Then
            If System.IO.Directory.Exists(SharedState.KihonFolder) Then
                SaveFileDialog1.InitialDirectory = SharedState.KihonFolder
            Else
                SaveFileDialog1.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
            End If
        Else
            SaveFileDialog1.InitialDirectory = SharedState.DATADRIVE
        End If
        SaveFileDialog1.Filter = TC1FileName()
        If SharedState.FileName = "" Then
            SaveFileDialog1.FileName = ""
        Else
            ' Unlike the checked version, this trims SharedState.FileName itself, so the cut name
            ' persists after the dialog, and a second Save As finds nothing left to cut.
            If InStr(SharedState.FileName, mojiretu_kugiri()) > 0 Then SharedState.FileName = Strings.Left(SharedState.FileName, InStr(SharedState.FileName, mojiretu_kugiri()) - 1)
            SaveFileDialog1.FileName = SharedState.FileName
        End If
        myResponse = SaveFileDialog1.ShowDialog
        If myResponse = System.Windows.Forms.DialogResult.OK Then
            zzz = SaveFileDialog1.FileName

            ' Same eleven-pass check as in SaveFileAsChecked: a name in which suuji_kumimoji() is
            ' found on all eleven passes leaves i at 12 and is refused.
            For i = 1 To 11
                If InStr(zzz, suuji_kumimoji()) > 0 Then
                    j = InStr(zzz, suuji_kumimoji())
                    zzz = Mid(zzz, j + 1)

                Else
                    Exit For
                End If
            Next
            If i > 11 Then
                MessageBox.Show(mes23_3(), yobidasi_name(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Else
                ' With no marker step here, the file is written as soon as the name check passes.
                WriteBuildingFile(SaveFileDialog1.FileName)
                SharedState.RirekiName = Trim(SaveFileDialog1.FileName)
                AddToHistory()
                RefreshHistoryMenu()
                ' Title selection repeats the SaveFileAsChecked rules case for case, so a change
                ' to one copy needs the same change in the other.
                If SharedState.SindanNaiyoChk = 1 Then


                    If SharedState.FormNameChk = False Then
                        If SharedState.EhimeSyosiki(3) <> "" Then
                            Me.Text = TitlePrefix() & SharedState.EhimeSyosiki(3) & TitleHomeSuffix()
                        Else
                            Me.Text = TitleHomeDefault()
                        End If
                    Else
                        Me.Text = TitlePrefix() + SharedState.FileName + TitleHomeFileSuffix()
                    End If

                ElseIf SharedState.SindanNaiyoChk = 2 Then

                    If SharedState.FormNameChk = False Then
                        If SharedState.EhimeSyosiki(3) <> "" Then
                            Me.Text = TitlePrefix() & SharedState.EhimeSyosiki(3) & TitleRegionSuffix()
                        Else
                            Me.Text = TitleRegionDefault()
                        End If
                    Else
                        Me.Text = TitlePrefix() + SharedState.FileName + TitleRegionFileSuffix()
                    End If

                ElseIf SharedState.SindanNaiyoChk = 3 Then

                    If SharedState.FormNameChk = False Then
                        If SharedState.EhimeSyosiki(3) <> "" Then
                            Me.Text = TitlePrefix() & SharedState.EhimeSyosiki(3) & TitleFacilitySuffix()
                        Else
                            Me.Text = TitleFacilityDefault()
                        End If
                    Else
                        Me.Text = TitlePrefix() + SharedState.FileName + TitleFacilityFileSuffix()
                    End If
                ElseIf SharedState.SindanNaiyoChk = 4 Then

                    If SharedState.FormNameChk = False Then
                        If SharedState.EhimeSyosiki(3) <> "" Then
                            Me.Text = TitlePrefix() & SharedState.EhimeSyosiki(3) & TitleGeneralSuffix()
                        Else
                            Me.Text = TitleGeneralDefault()
                        End If
                    Else
                        Me.Text = TitlePrefix() + SharedState.FileName + TitleGeneralFileSuffix()
                    End If

                ElseIf SharedState.SindanNaiyoChk = 5 Then

                    If SharedState.FormNameChk = False Then
                        If SharedState.EhimeSyosiki(3) <> "" Then
                            Me.Text = TitlePrefix() & SharedState.EhimeSyosiki(3) & TitleGeneralHomeSuffix()
                        Else
                            Me.Text = TitleGeneralHomeDefault()
                        End If
                    Else
                        Me.Text = TitlePrefix() + SharedState.FileName + TitleGeneralHomeFileSuffix()
                    End If
                Else

                    If SharedState.FormNameChk = False Then
                        If SharedState.EhimeSyosiki(3) <> "" Then
                            Me.Text = TitlePrefix() & SharedState.EhimeSyosiki(3) & TitleDefaultSuffix()
                        Else
                            Me.Text = TitlePrefix()
                        End If
                    Else
                        Me.Text = TitlePrefix() + SharedState.FileName
                    End If

                End If

            End If
        End If
        ' No label is needed here: the only refusal is the name check, which falls through to this
        ' restore just like a successful save, and there is no FileChk 200 message.
        If SharedState.AxisDisplay = 0 Then
            ファイルToolStripMenuItem.Enabled = True
            If SharedState.KOJIFOLDACount > 0 Then
                読込履歴ToolStripMenuItem.Enabled = True
            End If
            編集ToolStripMenuItem.Enabled = True
            表示ToolStripMenuItem.Enabled = True
            印刷ToolStripMenuItem.Enabled = True
            環境設定ToolStripMenuItem.Enabled = True
            ヘルプToolStripMenuItem.Enabled = True
            Application.DoEvents()
            Panel入力状態.Enabled = True
            GroupBox1.Enabled = True
            GroupBox2.Enabled = True
            ToolStrip1.Enabled = True
            main_bord.Enabled = True
            StatusStrip1.Visible = True
        ElseIf SharedState.AxisDisplay = 4 Then

            TabControl1.Enabled = True
        End If
    End Sub

End Class
End Namespace
