' Handles the twenty recent-file menu items, along with drawing, focus and arrow-key handlers for
' controls on the same form. A left click reopens the chosen path: it checks the file still
' exists, takes or checks a hidden companion file beside it, resets the view, loads the file, sets
' the title and re-enables the UI. A right click drops the entry from the list. Both paths share
' the twenty-slot SharedState.KOJIFOLDA array and KOJIFOLDACount, and repack the slots so they
' stay contiguous. HAYAIMONOGATI and KanriPCname carry, between calls, which companion file this
' instance may delete on the next open.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One handler serves all twenty items; which entry was clicked comes only from the sender's
    ''' property value, not from which item raised the event. Mouse buttons other than left and
    ''' right fall through the Select and do nothing.
    ''' </summary>
    Private Sub HandleRecentFileClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles readHistory01ToolStripMenuItem.MouseUp, readHistory02ToolStripMenuItem.MouseUp, readHistory03ToolStripMenuItem.MouseUp, readHistory04ToolStripMenuItem.MouseUp, readHistory05ToolStripMenuItem.MouseUp, readHistory06ToolStripMenuItem.MouseUp, readHistory07ToolStripMenuItem.MouseUp, readHistory08ToolStripMenuItem.MouseUp, readHistory09ToolStripMenuItem.MouseUp, readHistory10ToolStripMenuItem.MouseUp, readHistory11ToolStripMenuItem.MouseUp, readHistory12ToolStripMenuItem.MouseUp, readHistory13ToolStripMenuItem.MouseUp, readHistory14ToolStripMenuItem.MouseUp, readHistory15ToolStripMenuItem.MouseUp, readHistory16ToolStripMenuItem.MouseUp, readHistory17ToolStripMenuItem.MouseUp, readHistory18ToolStripMenuItem.MouseUp, readHistory19ToolStripMenuItem.MouseUp, readHistory20ToolStripMenuItem.MouseUp
        Dim index As Integer
        Dim count As Integer
        Dim remaining() As String
        Dim filePath, lockFound, found As String
        filePath = ""
        lockFound = ""
        found = ""
        ' Scratch buffer for repacking the list; ReDim(19) gives slots 0 to 19, matching
        ' KOJIFOLDA, and every slot starts empty so unused tail slots copy back as "".
        ReDim remaining(19)
        For index = 0 To 19
            remaining(index) = ""
        Next
        Select Case e.Button
            Case MouseButtons.Left
                Dim openTime As Date
                ' AndAlso means the prompt is shown only while HozonCHK is set; its default button
                ' is No, so pressing Enter cancels the whole open.
                If SharedState.HozonCHK AndAlso MessageBox.Show(Messages.nps(), Messages.npt(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                    Exit Sub
                End If
                ' The property named by Messages.ilo() holds a 1-based number, so item "1" maps to
                ' KOJIFOLDA(0); the same value is read again for right clicks.
                index = Val(CallByName(sender, Messages.ilo(), CallType.Get))
                filePath = Trim(SharedState.KOJIFOLDA(index - 1))
                SharedState.RirekiName = filePath
                ' Dir$ returns "" when nothing matches the path, which is treated as a missing
                ' file.
                found = Dir$(filePath)
                If found = "" Then
                    ' Default is Yes, so pressing Enter removes the stale entry; answering No
                    ' leaves the list untouched.
                    If MessageBox.Show(Messages.npu(), Messages.ilu(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.No Then
                        Exit Sub
                    End If
                    ' Clearing the slot and then copying the non-empty slots in order closes the
                    ' gap: entries A, B, C with B missing become A, C with a count of 2. The index
                    ' variable is reused as the loop counter here, so the clicked position is lost
                    ' after this point.
                    SharedState.KOJIFOLDA(index - 1) = ""
                    count = 0
                    For index = 0 To 19
                        If SharedState.KOJIFOLDA(index) <> "" Then
                            remaining(count) = SharedState.KOJIFOLDA(index)
                            count = count + 1
                            If count = 20 Then
                                Exit For
                            End If
                        End If
                    Next index
                    ' Once the list is empty, a file under KihonFolder is removed if present, and
                    ' every slot and the count are reset to zero.
                    If count = 0 Then
                        found = Dir$(SharedState.KihonFolder & Messages.npv())
                        If found <> "" Then
                            ' Both branches delete the same path; FozonHenkoChk2 only picks
                            ' between IO.File.Delete and the VB Kill statement.
                            If SharedState.FozonHenkoChk2 = True Then
                                IO.File.Delete(SharedState.KihonFolder & Messages.npv())
                            Else
                                Kill(SharedState.KihonFolder & Messages.npv())
                            End If
                        End If
                        For index = 0 To 19
                            SharedState.KOJIFOLDA(index) = ""
                        Next index
                        SharedState.KOJIFOLDACount = 0
                    Else
                        ' All twenty slots are blanked before the packed entries are written back,
                        ' so nothing from the old layout survives past index count - 1.
                        For index = 0 To 19
                            SharedState.KOJIFOLDA(index) = ""
                        Next index
                        SharedState.KOJIFOLDACount = count
                        For index = 0 To SharedState.KOJIFOLDACount - 1
                            SharedState.KOJIFOLDA(index) = remaining(index)
                        Next index
                    End If
                    ' The menu is rebuilt from the repacked array before leaving, since no file is
                    ' opened on this path.
                    RefreshHistoryMenu()
                    Exit Sub
                End If
                ファイルToolStripMenuItem.Enabled = False
                読込履歴ToolStripMenuItem.Enabled = False
                編集ToolStripMenuItem.Enabled = False
                表示ToolStripMenuItem.Enabled = False
                印刷ToolStripMenuItem.Enabled = False
                環境設定ToolStripMenuItem.Enabled = False
                ヘルプToolStripMenuItem.Enabled = False
                ' Every menu, group, tool strip, board and tab control stays disabled while the
                ' file is opened; each early exit below re-enables the same set before returning.
                GroupBox1.Enabled = False
                GroupBox2.Enabled = False
                ToolStrip1.Enabled = False
                main_bord.Enabled = False
                TabControl1.Enabled = False
                filePath = SharedState.RirekiName
                ' Only paths whose last four characters match Messages.npw() go through the
                ' companion-file handshake; the other two accepted endings skip it.
                If LCase(Strings.Right(filePath, 4)) = Messages.npw() Then
                    ' The companion path is the opened path with its last four characters replaced
                    ' by Messages.npx(), so it sits in the same folder under the same base name.
                    SharedState.YomikomiFileName = Strings.Left(filePath, Len(filePath) - 4)
                    SharedState.YomikomiFileName = SharedState.YomikomiFileName & Messages.npx()
                    ' FileAttribute.Hidden is passed so Dir$ also finds the companion file after
                    ' it has been hidden.
                    lockFound = Dir$(SharedState.YomikomiFileName, FileAttribute.Hidden)
                    ' One Now value feeds both the date and the time strings, so the two always
                    ' describe the same instant.
                    openTime = Now
                    _lastSaveDate = openTime.ToLongDateString
                    SharedState.KidoTime = openTime.ToLongTimeString
                    ' No companion file means no other open of this file is recorded, so one is
                    ' created and this instance takes ownership.
                    If lockFound = "" Then
                        If SharedState.HAYAIMONOGATI = True Then
                            ' The earlier companion file is made Normal before deletion, since it
                            ' was hidden when written.
                            found = Dir$(SharedState.KanriPCname, FileAttribute.Hidden)
                            If found <> "" Then
                                SetAttr(SharedState.KanriPCname, FileAttribute.Normal)
                                IO.File.Delete(SharedState.KanriPCname)
                            End If
                        End If
                        ' File number 1 gets three lines in order: host name, long date, long
                        ' time; the file is hidden only after FileClose so the write finishes
                        ' first.
                        FileOpen(1, SharedState.YomikomiFileName, OpenMode.Output)
                        PrintLine(1, SharedState.Hostname)
                        PrintLine(1, _lastSaveDate)
                        PrintLine(1, SharedState.KidoTime)
                        FileClose(1)
                        SetAttr(SharedState.YomikomiFileName, FileAttribute.Hidden)
                        ' HAYAIMONOGATI true together with KanriPCname records that this instance
                        ' created the lock. The next open of another file deletes it, whether or not
                        ' that file is locked.
                        SharedState.HAYAIMONOGATI = True
                        SharedState.KanriPCname = SharedState.YomikomiFileName
                    Else
                        ' ReadImportHeader may set _closeRequested, so it is cleared first; if
                        ' set, the form closes and the remaining steps are skipped.
                        _closeRequested = False
                        ReadImportHeader()
                        If _closeRequested = True Then
                            Close()
                            Exit Sub
                        End If
                        ' After ReadImportHeader, _fileNames(0) is compared with this machine's
                        ' host name to decide which confirmation path applies.
                        If SharedState.Hostname = _fileNames(0) Then
                            ' Same host: two confirmations, both defaulting to No, must be
                            ' accepted before the existing companion file is adopted as this
                            ' instance's own.
                            If MessageBox.Show(Messages.npy(), Messages.ilu(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                                If MessageBox.Show(Messages.npz(), Messages.ilu(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                                    ' The previous companion file is deleted only when it is a
                                    ' different path, compared case-insensitively, so adopting the
                                    ' same file twice does not remove it.
                                    If SharedState.HAYAIMONOGATI = True And String.Compare(SharedState.KanriPCname, SharedState.YomikomiFileName, True) <> 0 Then
                                        found = Dir$(SharedState.KanriPCname, FileAttribute.Hidden)
                                        If found <> "" Then
                                            SetAttr(SharedState.KanriPCname, FileAttribute.Normal)
                                            IO.File.Delete(SharedState.KanriPCname)
                                        End If
                                    End If
                                    SharedState.HAYAIMONOGATI = True
                                    SharedState.KanriPCname = SharedState.YomikomiFileName
                                Else
                                    ファイルToolStripMenuItem.Enabled = True
                                    読込履歴ToolStripMenuItem.Enabled = True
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
                                    Exit Sub
                                End If
                            Else
                                ファイルToolStripMenuItem.Enabled = True
                                読込履歴ToolStripMenuItem.Enabled = True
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
                                Exit Sub
                            End If
                        ElseIf SharedState.Hostname <> _fileNames(0) Then
                            ' Different host: the message includes _fileNames(0) and defaults to
                            ' Yes; on acceptance the file opens without taking ownership.
                            If MessageBox.Show(Messages.nqa() & _fileNames(0) & Messages.nqb(), Messages.imm(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                                If SharedState.HAYAIMONOGATI = True And String.Compare(SharedState.KanriPCname, SharedState.YomikomiFileName, True) <> 0 Then
                                    found = Dir$(SharedState.KanriPCname, FileAttribute.Hidden)
                                    If found <> "" Then
                                        SetAttr(SharedState.KanriPCname, FileAttribute.Normal)
                                        IO.File.Delete(SharedState.KanriPCname)
                                    End If
                                End If
                                ' Leaving HAYAIMONOGATI False while KanriPCname points at this
                                ' file means the later delete steps, which all check HAYAIMONOGATI
                                ' first, leave this companion file in place.
                                SharedState.HAYAIMONOGATI = False
                                SharedState.KanriPCname = SharedState.YomikomiFileName
                            Else
                                ファイルToolStripMenuItem.Enabled = True
                                読込履歴ToolStripMenuItem.Enabled = True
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
                                Exit Sub
                            End If
                        End If
                    End If
                Else
                    ' Endings matching Messages.nqc() (four characters) or Messages.nqd() (three
                    ' characters) are accepted with empty branches; any other ending shows a
                    ' warning and restores the UI.
                    If LCase(Strings.Right(filePath, 4)) = Messages.nqc() Then
                    ElseIf LCase(Strings.Right(filePath, 3)) = Messages.nqd() Then
                    Else
                        MessageBox.Show(Messages.nqe(), Messages.imf(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        ファイルToolStripMenuItem.Enabled = True
                        読込履歴ToolStripMenuItem.Enabled = True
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
                        Exit Sub
                    End If
                    ' These files use no companion file, so any one this instance still owns is
                    ' removed and the ownership state is cleared.
                    If SharedState.HAYAIMONOGATI = True Then
                        found = Dir$(SharedState.KanriPCname, FileAttribute.Hidden)
                        If found <> "" Then
                            SetAttr(SharedState.KanriPCname, FileAttribute.Normal)
                            IO.File.Delete(SharedState.KanriPCname)
                        End If
                    End If
                    SharedState.HAYAIMONOGATI = False
                    SharedState.KanriPCname = ""
                    SharedState.YomikomiFileName = ""
                End If
                ' Scale is linear in HyojunBairitu: a value of 10 gives 10 * 0.005 + 0.023 =
                ' 0.073; the origin is also reset to 0,0.
                SharedState.scaleFactor = (SharedState.HyojunBairitu * 0.005) + 0.023
                SharedState.GentenX = 0
                SharedState.GentenY = 0
                ToolStrip概要.Checked = False
                ToolStrip１階.Checked = False
                ToolStrip２階.Checked = False
                ToolStrip３階.Checked = False
                ToolStrip計算結果.Checked = False
                ToolStripＸ方向軸組.Checked = False
                YAxisFrameButton.Checked = False
                ToolStrip斜め軸組.Checked = False
                ListBox7.Visible = False
                ' The flag is set only for the duration of SharedState.FileNew() and cleared right
                ' after it.
                _isCreatingNewFile = True
                SharedState.FileNew()
                _isCreatingNewFile = False
                Text = Messages.lvb()
                SharedState.FileName = ""
                ' The auto-save timer is stopped while loading and restarted afterwards only if
                ' JidoHozonChk is set.
                Timer2.Enabled = False
                SharedState.FileChk = 111
                filePath = SharedState.RirekiName
                ' All three accepted endings call the same loader; any other ending has already
                ' exited above, so one of these branches always runs.
                If LCase(Strings.Right(filePath, 4)) = Messages.npw() Then
                    LoadBuildingFile()
                ElseIf LCase(Strings.Right(filePath, 4)) = Messages.nqc() Then
                    LoadBuildingFile()
                ElseIf LCase(Strings.Right(filePath, 3)) = Messages.nqd() Then
                    LoadBuildingFile()
                End If
                If SharedState.JidoHozonChk = True Then
                    Timer2.Enabled = True
                Else
                    Timer2.Enabled = False
                End If
                ' Auto-save state starts fresh after each load, with the suspended flag cleared
                ' and the elapsed counter at zero.
                _autoSaveSuspended = False
                SharedState.HozonTime = 0
                SharedState.DATADRIVE = ""
                filePath = SharedState.RirekiName
                ' Splits RirekiName at Messages.nqf(), moving up to eleven leading segments into
                ' DATADRIVE and leaving the last part in filePath. For a one-character separator
                ' S, "aSbSc" gives DATADRIVE "aSbS" and filePath "c" after the loop.
                For index = 0 To 10
                    If InStr(filePath, Messages.nqf()) > 0 Then
                        SharedState.DATADRIVE = SharedState.DATADRIVE & Strings.Left(filePath, InStr(filePath, Messages.nqf()))
                        filePath = Mid(filePath, InStr(filePath, Messages.nqf()) + 1)
                    Else
                        Exit For
                    End If
                Next index
                ' Dropping the last character removes the trailing separator, so the example
                ' becomes DATADRIVE "aSb".
                SharedState.DATADRIVE = Strings.Left(SharedState.DATADRIVE, Len(SharedState.DATADRIVE) - 1)
                ' FileName is just the part after the last separator handled, and the title and
                ' sample-name checks below compare against it.
                SharedState.FileName = filePath
                ' SindanNaiyoChk values 1 to 5 each pick their own title text; FormNameChk False
                ' shows EhimeSyosiki(3) when it is set, and True shows FileName.
                If SharedState.SindanNaiyoChk = 1 Then
                    If SharedState.FormNameChk = False Then
                        If SharedState.EhimeSyosiki(3) <> "" Then
                            Text = Messages.nqg() & SharedState.EhimeSyosiki(3) & Messages.nqh()
                        Else
                            Text = Messages.nqi()
                        End If
                    Else
                        Text = Messages.nqg() & SharedState.FileName & Messages.nqj()
                    End If
                ElseIf SharedState.SindanNaiyoChk = 2 Then
                    If SharedState.FormNameChk = False Then
                        If SharedState.EhimeSyosiki(3) <> "" Then
                            Text = Messages.nqg() & SharedState.EhimeSyosiki(3) & Messages.nqk()
                        Else
                            Text = Messages.nql()
                        End If
                    Else
                        Text = Messages.nqg() & SharedState.FileName & Messages.nqm()
                    End If
                ElseIf SharedState.SindanNaiyoChk = 3 Then
                    If SharedState.FormNameChk = False Then
                        If SharedState.EhimeSyosiki(3) <> "" Then
                            Text = Messages.nqg() & SharedState.EhimeSyosiki(3) & Messages.nqn()
                        Else
                            Text = Messages.nqo()
                        End If
                    Else
                        Text = Messages.nqg() & SharedState.FileName & Messages.nqp()
                    End If
                ElseIf SharedState.SindanNaiyoChk = 4 Then
                    If SharedState.FormNameChk = False Then
                        If SharedState.EhimeSyosiki(3) <> "" Then
                            Text = Messages.nqg() & SharedState.EhimeSyosiki(3) & Messages.nqq()
                        Else
                            Text = Messages.nqr()
                        End If
                    Else
                        Text = Messages.nqg() & SharedState.FileName & Messages.nqs()
                    End If
                ElseIf SharedState.SindanNaiyoChk = 5 Then
                    If SharedState.FormNameChk = False Then
                        If SharedState.EhimeSyosiki(3) <> "" Then
                            Text = Messages.nqg() & SharedState.EhimeSyosiki(3) & Messages.nqt()
                        Else
                            Text = Messages.nqu()
                        End If
                    Else
                        Text = Messages.nqg() & SharedState.FileName & Messages.nqv()
                    End If
                Else
                    ' Any SindanNaiyoChk outside 1 to 5 uses only the Messages.nqg() prefix, plus
                    ' a suffix when EhimeSyosiki(3) is set.
                    If SharedState.FormNameChk = False Then
                        If SharedState.EhimeSyosiki(3) <> "" Then
                            Text = Messages.nqg() & SharedState.EhimeSyosiki(3) & Messages.knv()
                        Else
                            Text = Messages.nqg()
                        End If
                    Else
                        Text = Messages.nqg() & SharedState.FileName
                    End If
                End If
                ' The opened path is recorded before the menu is rebuilt, so the refreshed list
                ' already contains it.
                AddToHistory()
                RefreshHistoryMenu()
                ' When 体験版Chk is set and FileName is one of five listed names, neither branch
                ' runs; otherwise a zero ThreeStoryNCheck shows a notice and sets HozonCHK, which
                ' makes the next recent-file open ask first, and a non-zero value is just reset.
                If SharedState.体験版Chk = True And (SharedState.FileName = Messages.nqw() Or SharedState.FileName = Messages.nqx() Or SharedState.FileName = Messages.nqy() Or SharedState.FileName = Messages.nqz() Or SharedState.FileName = Messages.nra()) Then
                ElseIf SharedState.ThreeStoryNCheck = 0 Then
                    MessageBox.Show(Messages.nrb(), Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    SharedState.HozonCHK = True
                Else
                    SharedState.ThreeStoryNCheck = 0
                End If
                ' This warning depends only on FileName matching one of three names, whatever
                ' 体験版Chk holds.
                If SharedState.FileName = Messages.nqw() Or SharedState.FileName = Messages.nqx() Or SharedState.FileName = Messages.nqy() Then
                    MessageBox.Show(Messages.nrc(), Messages.imf(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                End If
                ファイルToolStripMenuItem.Enabled = True
                ' On success, 編集, 表示 and 印刷 stay disabled here, and 読込履歴 is re-enabled only when
                ' the list has entries.
                If SharedState.KOJIFOLDACount > 0 Then
                    読込履歴ToolStripMenuItem.Enabled = True
                End If
                環境設定ToolStripMenuItem.Enabled = True
                ヘルプToolStripMenuItem.Enabled = True
                GroupBox1.Enabled = True
                GroupBox2.Enabled = True
                ToolStrip1.Enabled = True
                main_bord.Enabled = True
                TabControl1.Enabled = True
                Panel設計概要.Focus()
            ' A right click only edits the list and opens nothing, so the UI is never disabled on
            ' this path.
            Case Is = MouseButtons.Right
                ' Subtracting 1 here converts straight to the zero-based slot, unlike the
                ' left-click path, which subtracts at each use.
                index = Val(CallByName(sender, Messages.ilo(), CallType.Get)) - 1
                ' TopMost is set for the confirmation and cleared again on both the No and Yes
                ' outcomes.
                Me.TopMost = True
                If MessageBox.Show(Me, Messages.nrd(), Messages.ilu(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.No Then
                    Me.TopMost = False
                    Exit Sub
                End If
                Me.TopMost = False
                ' Same compaction as the missing-file path, except that an emptied list only sets
                ' the count to zero and does not delete any file.
                SharedState.KOJIFOLDA(index) = ""
                count = 0
                For index = 0 To 19
                    If SharedState.KOJIFOLDA(index) <> "" Then
                        remaining(count) = SharedState.KOJIFOLDA(index)
                        count = count + 1
                        If count = 20 Then
                            Exit For
                        End If
                    End If
                Next index
                SharedState.KOJIFOLDACount = count
                For index = 0 To 19
                    SharedState.KOJIFOLDA(index) = ""
                Next index
                For index = 0 To SharedState.KOJIFOLDACount - 1
                    SharedState.KOJIFOLDA(index) = remaining(index)
                Next index
                RefreshHistoryMenu()
        End Select
    End Sub

    ''' <summary>
    ''' Draws one combo item vertically centred in its bounds using the item's own foreground
    ''' colour. When e.Index is -1 the combo's current Text is drawn instead. For bounds 20 high and
    ''' text 14 high, the offset is (20 - 14) / 2 = 3. sender must be a ComboBox, or the CType
    ''' fails.
    ''' </summary>
    Private Sub DrawComboItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs)
        e.DrawBackground()
        Dim offsetY As Single
        Dim textBrush As Drawing.Brush
        Dim itemText As String
        With CType(sender, ComboBox)
            If e.Index > -1 Then
                itemText = .Items(e.Index).ToString()
            Else
                itemText = .Text
            End If
            ' 描画されるテキストの色を取得する
            textBrush = New SolidBrush(e.ForeColor)

            'テキストを描画する位置を決定する
            offsetY = (e.Bounds.Height - e.Graphics.MeasureString(itemText, .Font).Height) / 2

            'テキストを描画する（背景色無しの場合）
            e.Graphics.DrawString(itemText, .Font, textBrush, e.Bounds.X, e.Bounds.Y + offsetY)
        End With

        ' The brush is created on every draw, so it is disposed here after the With block.
        textBrush.Dispose()

        e.DrawFocusRectangle()
    End Sub

    ''' <summary>
    ''' Moving ActiveControl to Panel壁仕様設定新 takes focus away from the combo as soon as the pointer
    ''' leaves, so later keyboard input no longer reaches it.
    ''' </summary>
    Private Sub FocusWallSpecPanel(ByVal sender As Object, ByVal e As System.EventArgs) Handles WallSpecCombo1.MouseLeave, WallSpecCombo2.MouseLeave, WallSpecCombo3.MouseLeave
        Me.ActiveControl = Panel壁仕様設定新
    End Sub

    ''' <summary>
    ''' Focus also leaves the combo right after a selection changes, through the same panel as the
    ''' mouse-leave handler.
    ''' </summary>
    Private Sub FocusWallSpecPanelSecond(ByVal sender As Object, ByVal e As System.EventArgs) Handles WallSpecCombo1.SelectedIndexChanged, WallSpecCombo2.SelectedIndexChanged, WallSpecCombo3.SelectedIndexChanged
        Me.ActiveControl = Panel壁仕様設定新
    End Sub

    ''' <summary>
    ''' Draws each room name inside the item's bounds rectangle with the item's foreground colour;
    ''' the item is read from List室名一覧 directly and cast to String, so non-string items would fail
    ''' the cast.
    ''' </summary>
    Private Sub DrawRoomNameItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles List室名一覧.DrawItem
        e.DrawBackground()
        Dim textBrush As New SolidBrush(e.ForeColor)
        e.Graphics.DrawString(CType(List室名一覧.Items(e.Index), String), e.Font, textBrush, New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))
        textBrush.Dispose()
        e.DrawFocusRectangle()
    End Sub

    ''' <summary>
    ''' Up and Down both move to the exterior-wall field, because the roof and wall fields form a
    ''' two-field cycle; Left and Right are marked handled without moving focus.
    ''' </summary>
    Private Sub HandleRoofKeyNavigation(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text建物仕様屋根.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Text建物仕様外壁.Focus()
                e.Handled = True
            Case Keys.Left
                e.Handled = True
            Case Keys.Right
                e.Handled = True
            Case Keys.Down
                Text建物仕様外壁.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Mirror of the roof handler: Up and Down both return to the roof field.
    ''' </summary>
    Private Sub HandleWallKeyNavigation(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text建物仕様外壁.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Text建物仕様屋根.Focus()
                e.Handled = True
            Case Keys.Left
                e.Handled = True
            Case Keys.Right
                e.Handled = True
            Case Keys.Down
                Text建物仕様屋根.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Chr(Keys.Enter) is the carriage-return character, so Enter moves on to the wall field, and
    ''' Handled stops the character from reaching the text box.
    ''' </summary>
    Private Sub HandleRoofEnterKey(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text建物仕様屋根.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            Text建物仕様外壁.Focus()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter in the wall field returns to the roof field, closing the same two-field cycle used by
    ''' the arrow keys.
    ''' </summary>
    Private Sub HandleWallEnterKey(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text建物仕様外壁.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            Text建物仕様屋根.Focus()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up goes back to the phone field and Down goes on to the first address line; Left and Right
    ''' are marked handled.
    ''' </summary>
    Private Sub HandlePostalKeyNavigation(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text設計郵便.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Text設計電話.Focus()
                e.Handled = True
            Case Keys.Left
                e.Handled = True
            Case Keys.Right
                e.Handled = True
            Case Keys.Down
                Text設計住所１.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Enter advances the same way as Down, to the first address line.
    ''' </summary>
    Private Sub HandlePostalEnterKey(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text設計郵便.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            Text設計住所１.Focus()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up returns to the postal field and Down moves to the second address line, continuing the
    ''' chain from the postal handler.
    ''' </summary>
    Private Sub HandleAddress1KeyNavigation(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text設計住所１.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Text設計郵便.Focus()
                e.Handled = True
            Case Keys.Left
                e.Handled = True
            Case Keys.Right
                e.Handled = True
            Case Keys.Down
                Text設計住所２.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Enter matches Down and moves to the second address line.
    ''' </summary>
    Private Sub HandleAddress1EnterKey(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text設計住所１.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            Text設計住所２.Focus()
            e.Handled = True
        End If
    End Sub

End Class

End Namespace
