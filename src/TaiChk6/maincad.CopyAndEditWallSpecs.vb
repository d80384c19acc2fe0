' Handles clicks and selection changes on the wall specification panel of the maincad form. Two
' buttons copy the text of one specification combo box into the other, but only when that text
' contains the Messages.jta substring. A third handler is wired to three buttons. It hides the
' wall specification panel and picks a registration file from a property of the clicked control
' and two SharedState flags. It then loads that file line by line into the room-name editor and
' shows the editor panel on the form. Selecting in WallSpecCombo2 sets the joint-reduction radio
' buttons and enables or disables combos 1 and 3, which the copy handlers read and write.
Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies combo 3 into combo 1. Text that is empty or lacks Messages.jta brings up an
    ''' informational box instead, and combo 1 keeps its value.
    ''' </summary>
    Private Sub ApplyWallSpec3To1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button壁仕設新１０.Click

        '⑧▼▼一括設定'
        If WallSpecCombo3.Text <> "" And InStr(WallSpecCombo3.Text, StructuralCalc.Messages.jta) > 0 Then
            WallSpecCombo1.Text = WallSpecCombo3.Text
        Else
            MessageBox.Show(StructuralCalc.Messages.nwf, StructuralCalc.Messages.nwe, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End If
        '⑧▲▲一括設定'
    End Sub
    ''' <summary>
    ''' Mirror of ApplyWallSpec3To1 in the other direction; apart from the direction, only the
    ''' message text (nwd instead of nwf) differs.
    ''' </summary>
    Private Sub ApplyWallSpec1To3(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button壁仕設新３０.Click

        '⑧▼▼一括設定'
        If WallSpecCombo1.Text <> "" And InStr(WallSpecCombo1.Text, StructuralCalc.Messages.jta) > 0 Then
            WallSpecCombo3.Text = WallSpecCombo1.Text
        Else
            MessageBox.Show(StructuralCalc.Messages.nwd, StructuralCalc.Messages.nwe, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End If
        '⑧▲▲一括設定'
    End Sub


    ''' <summary>
    ''' Shared by three buttons; the value read from the sender below, not the handled event,
    ''' decides which registration file is opened.
    ''' </summary>
    Private Sub LoadRoomNameEditor(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button壁仕設新１１.Click, WallSpecButton21.Click, Button壁仕設新３１.Click
        Dim strBuffer As String = ""

        Label344.Visible = True
        Label345.Visible = True
        Label346.Visible = True
        Label347.Visible = True
        Label348.Visible = True
        Label349.Visible = True
        Text部屋名編集.Text = ""

        ' Hidden before any file check, so each early Exit Sub below returns with this panel
        ' hidden and the editor panel not shown.
        Panel壁仕様設定新.Visible = False

        ' Late-bound read of the property whose name is in Messages.ilo, so the sender must expose
        ' it. Values 1, 2 and 3 pick a branch and set WallSpecMode to 0, 1 and 2. Any other value
        ' skips all branches, and the editor opens empty with the previous CurrentFileName.
        Dim cns As Object = CallByName(sender, StructuralCalc.Messages.ilo, CallType.Get)

        If cns = 1 Then
            '①分類による登録ファイル選択/
            WallSpecMode = 0
            ' TaiShindanKOHO = 3 chooses one pair of files, and within a pair TaiShindan = 1 takes
            ' the first file and hides Label347; Label346 gets the same text either way.
            If StructuralCalc.SharedState.TaiShindanKOHO = 3 Then
                If StructuralCalc.SharedState.TaiShindan = 1 Then
                    CurrentFileName = StructuralCalc.Messages.nso
                    Label346.Text = StructuralCalc.Messages.jpy
                    Label347.Visible = False
                Else
                    CurrentFileName = StructuralCalc.Messages.nsp
                    Label346.Text = StructuralCalc.Messages.jpy
                    Label347.Visible = True
                End If
            Else
                If StructuralCalc.SharedState.TaiShindan = 1 Then
                    CurrentFileName = StructuralCalc.Messages.nsx
                    Label346.Text = StructuralCalc.Messages.jpy
                    Label347.Visible = False
                Else
                    CurrentFileName = StructuralCalc.Messages.nsy
                    Label346.Text = StructuralCalc.Messages.jpy
                    Label347.Visible = True
                End If
            End If
            ''編集するファイルの存在確認
            If Dir(StructuralCalc.SharedState.KihonFolder & CurrentFileName) = "" Then
                ' Dir returns an empty string when nothing matches the path, so a missing file
                ' ends the handler after this warning, with the editor text already cleared.
                MessageBox.Show(StructuralCalc.Messages.nss & CurrentFileName & StructuralCalc.Messages.nst, StructuralCalc.Messages.kyh, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            ''データの呼び出し
            '１　FreeFile　関数で未使用のファイル番号を取得
            _fileNumber = FreeFile()
            '２　FileOpen　ステートメントでファイルを開く
            FileOpen(_fileNumber, StructuralCalc.SharedState.KihonFolder & CurrentFileName, OpenMode.Input)
            '３　Line Inputステートメントでデータを読み込む
            Do Until EOF(_fileNumber)
                ' Each line is followed by the Messages.imb separator: a three-line file gives
                ' line1, separator, line2, separator, line3, separator before the trim below.
                strBuffer = LineInput(_fileNumber)
                Text部屋名編集.Text = Text部屋名編集.Text + strBuffer + StructuralCalc.Messages.imb
            Loop
            '４　FileCloseステートメントでファイルを閉じる
            FileClose(_fileNumber)
            ' If any line was read, this drops the separator added after the last
            ' line, which the code takes to be two characters long.
            Text部屋名編集.Text = Strings.Left(Text部屋名編集.Text, Math.Max(0, Len(Text部屋名編集.Text) - 2))
        ElseIf cns = 2 Then
            WallSpecMode = 1
            '①分類による登録ファイル選択/
            If StructuralCalc.SharedState.TaiShindanKOHO = 3 Then
                If StructuralCalc.SharedState.TaiShindan = 1 Then
                    ' This group has no file for TaiShindanKOHO = 3 with TaiShindan = 1, so the
                    ' handler returns without a message, leaving WallSpecMode already set to 1.
                    Exit Sub
                End If
                CurrentFileName = StructuralCalc.Messages.nwa
                Label346.Text = StructuralCalc.Messages.jpy
                Label347.Visible = True
            Else
                If StructuralCalc.SharedState.TaiShindan = 1 Then
                    CurrentFileName = StructuralCalc.Messages.nwb
                    Label346.Text = StructuralCalc.Messages.jpy
                    Label347.Visible = False
                Else
                    CurrentFileName = StructuralCalc.Messages.nwc
                    Label346.Text = StructuralCalc.Messages.jpy
                    Label347.Visible = True
                End If
            End If
            ''編集するファイルの存在確認
            If Dir(StructuralCalc.SharedState.KihonFolder & CurrentFileName) = "" Then
                MessageBox.Show(StructuralCalc.Messages.nss & CurrentFileName & StructuralCalc.Messages.nst, StructuralCalc.Messages.kyh, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            ''データの呼び出し
            '１　FreeFile　関数で未使用のファイル番号を取得
            _fileNumber = FreeFile()
            '２　FileOpen　ステートメントでファイルを開く
            FileOpen(_fileNumber, StructuralCalc.SharedState.KihonFolder & CurrentFileName, OpenMode.Input)
            '３　Line Inputステートメントでデータを読み込む
            Do Until EOF(_fileNumber)
                strBuffer = LineInput(_fileNumber)
                Text部屋名編集.Text = Text部屋名編集.Text + strBuffer + StructuralCalc.Messages.imb
            Loop
            '４　FileCloseステートメントでファイルを閉じる
            FileClose(_fileNumber)
            ' Same trimming as the first branch: if any line was read, the last two
            ' characters are removed.
            Text部屋名編集.Text = Strings.Left(Text部屋名編集.Text, Math.Max(0, Len(Text部屋名編集.Text) - 2))
        ElseIf cns = 3 Then
            ' When TaiShindanKOHO is 3 this group opens the same nso and nsp files as the first
            ' group; it differs only in nsq and nsr and in WallSpecMode.
            WallSpecMode = 2
            '①分類による登録ファイル選択/
            If StructuralCalc.SharedState.TaiShindanKOHO = 3 Then
                If StructuralCalc.SharedState.TaiShindan = 1 Then
                    CurrentFileName = StructuralCalc.Messages.nso
                    Label346.Text = StructuralCalc.Messages.jpy
                    Label347.Visible = False
                Else
                    CurrentFileName = StructuralCalc.Messages.nsp
                    Label346.Text = StructuralCalc.Messages.jpy
                    Label347.Visible = True
                End If
            Else
                If StructuralCalc.SharedState.TaiShindan = 1 Then
                    CurrentFileName = StructuralCalc.Messages.nsq
                    Label346.Text = StructuralCalc.Messages.jpy
                    Label347.Visible = False
                Else
                    CurrentFileName = StructuralCalc.Messages.nsr
                    Label346.Text = StructuralCalc.Messages.jpy
                    Label347.Visible = True
                End If
            End If
            ''編集するファイルの存在確認
            If Dir(StructuralCalc.SharedState.KihonFolder & CurrentFileName) = "" Then
                MessageBox.Show(StructuralCalc.Messages.nss & CurrentFileName & StructuralCalc.Messages.nst, StructuralCalc.Messages.kyh, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            ''データの呼び出し
            '１　FreeFile　関数で未使用のファイル番号を取得
            _fileNumber = FreeFile()
            '２　FileOpen　ステートメントでファイルを開く
            FileOpen(_fileNumber, StructuralCalc.SharedState.KihonFolder & CurrentFileName, OpenMode.Input)
            '３　Line Inputステートメントでデータを読み込む
            Do Until EOF(_fileNumber)
                strBuffer = LineInput(_fileNumber)
                Text部屋名編集.Text = Text部屋名編集.Text + strBuffer + StructuralCalc.Messages.imb
            Loop
            '４　FileCloseステートメントでファイルを閉じる
            FileClose(_fileNumber)
            ' Same trimming as the first branch: if any line was read, the last two
            ' characters are removed.
            Text部屋名編集.Text = Strings.Left(Text部屋名編集.Text, Math.Max(0, Len(Text部屋名編集.Text) - 2))
        End If
        ' Shows the file name without its first character, so a seven-character name appears as
        ' its last six.
        Label99.Text = Mid(CurrentFileName, 2)
        Label99.Top = 4
        Text部屋名編集.Top = 22
        ' Centres the panel horizontally, shifted 3 pixels left: form Width 1000 and panel Width
        ' 600 give Int(400 / 2 - 3) = 197.
        Panel部屋名編集.Left = CInt(Int((Width - Panel部屋名編集.Width) / 2 - 3))
        Panel部屋名編集.Top = 70
        Panel部屋名編集.Visible = True
    End Sub


    ' Runs before FocusWallSpecPanelSecond (maincad.HandleRecentFileClick.vb): the handlers of one
    ' event are wired in the order of their files' names.
    Private Sub WallSpecCombo2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles WallSpecCombo2.SelectedIndexChanged
        ' 建具枠複数選択対応　接合仕様　低減OFF
        If InStr(WallSpecCombo2.Text, StructuralCalc.Messages.jnp) > 0 Then
            ' Order matters when the text also contains several of jnq, ixn and nvy: jnq is tested
            ' before ixn, and ixn before nvy.
            If InStr(WallSpecCombo2.Text, StructuralCalc.Messages.jnq) > 0 Then
                WallSpecRadio1.Checked = False
                WallSpecRadio2.Checked = False
                WallSpecRadio3.Checked = False
                Group接合仕様低減.Enabled = False
            ElseIf InStr(WallSpecCombo2.Text, StructuralCalc.Messages.ixn) > 0 Then
                ' The ixn and nvy branches do the same two things in swapped order, selecting
                ' WallSettingRadio and leaving the reduction group disabled.
                WallSettingRadio.Checked = True
                Group接合仕様低減.Enabled = False
            ElseIf InStr(WallSpecCombo2.Text, StructuralCalc.Messages.nvy) > 0 Then
                Group接合仕様低減.Enabled = False
                WallSettingRadio.Checked = True
            Else
                ' Only this case enables the reduction group, and it preselects WallSpecRadio3.
                Group接合仕様低減.Enabled = True
                WallSpecRadio3.Checked = True
            End If
        Else
            ' Without jnp all three reduction radios are cleared, and WallSettingRadio is not set
            ' here.
            WallSpecRadio1.Checked = False
            WallSpecRadio2.Checked = False
            WallSpecRadio3.Checked = False
            Group接合仕様低減.Enabled = False
        End If

        ' 耐震、制震、新制震　土台のみの納まりのとき、梁がないため梁筋かい「1.梁筋かいブレースを接合する」「2.通し柱を２本建てとし梁を同内法幅のボックス梁とする」を選択できなくする
        If StructuralCalc.SharedState.TaiShindan = 1 And (InStr(WallSpecCombo2.Text, StructuralCalc.Messages.nvz) > 0) Then
            ' Once cleared, combos 1 and 3 are empty, so both copy buttons show their message
            ' until text is entered again.
            WallSpecCombo1.Text = ""
            WallSpecCombo3.Text = ""
            WallSpecCombo1.Enabled = False
            WallSpecCombo3.Enabled = False
        Else
            ' Re-enables both combos but does not restore text cleared by the branch above.
            WallSpecCombo1.Enabled = True
            WallSpecCombo3.Enabled = True
        End If
    End Sub


End Class

End Namespace
