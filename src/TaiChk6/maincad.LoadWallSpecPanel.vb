' Opens the wall-specification editing panel for one row of SharedState.KabeYoso when any of the
' twenty wall-spec buttons is clicked. The handler works out a row index from the clicked button
' and disables the rest of the form, so only the panel can be used. It then fills the panel's
' label, combo boxes and radio buttons from that row. LoadWallSpecList1 and LoadComboItems must
' run before the combos get their text, and each reports trouble through the shared _loadFailed
' flag, which is reset first.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Row index into SharedState.KabeYoso for the wall being edited. It is kept at class level, so
    ''' it outlives this handler, and it is held as Object, so the arithmetic and comparisons on it
    ''' are late-bound.
    ''' </summary>
    Dim SelectedRow As Object

#Region "壁選択"

    ''' <summary>
    ''' The sender decides which row is edited. A property of the sender is read by name and shifted
    ''' by ItemOffset - 1, so a value of 3 with ItemOffset 20 gives row 22.
    ''' </summary>
    Private Sub LoadWallSpecPanel(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button壁仕様Ｔ.Click, Button壁仕様Ｓ.Click, Button壁仕様Ｒ.Click, Button壁仕様Ｑ.Click, Button壁仕様Ｐ.Click, Button壁仕様Ｏ.Click, Button壁仕様Ｎ.Click, Button壁仕様Ｍ.Click, Button壁仕様Ｌ.Click, Button壁仕様Ｋ.Click, Button壁仕様Ｊ.Click, Button壁仕様Ｉ.Click, Button壁仕様Ｈ.Click, Button壁仕様Ｇ.Click, Button壁仕様Ｆ.Click, Button壁仕様Ｅ.Click, Button壁仕様Ｄ.Click, Button壁仕様Ｃ.Click, Button壁仕様Ｂ.Click, Button壁仕様Ａ.Click

        'ＩＤ番号を数値化
        SelectedRow = CallByName(sender, Messages.ilo(), CallType.Get) + ItemOffset - 1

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
        ' DoEvents lets the window repaint the disabled group boxes before the remaining controls
        ' are switched off.
        System.Windows.Forms.Application.DoEvents()
        Panel入力状態.Enabled = False
        ToolStrip1.Enabled = False
        TabControl1.Enabled = False

        ' When TaiShindanKOHO is 3, the second combo and its button are locked, so that part of
        ' the spec can't be edited in this mode.
        If SharedState.TaiShindanKOHO = 3 Then
            WallSpecCombo2.Enabled = False
            WallSpecButton21.Enabled = False
        Else
            WallSpecCombo2.Enabled = True
            WallSpecButton21.Enabled = True
        End If

        ' Rows 0 to 39 each get their own caption; any other row leaves the label with its
        ' previous text.
        If (SelectedRow = 0) Then Label壁仕設新.Text = Messages.nwn()
        If (SelectedRow = 1) Then Label壁仕設新.Text = Messages.nwo()
        If (SelectedRow = 2) Then Label壁仕設新.Text = Messages.nwp()
        If (SelectedRow = 3) Then Label壁仕設新.Text = Messages.nwq()
        If (SelectedRow = 4) Then Label壁仕設新.Text = Messages.nwr()
        If (SelectedRow = 5) Then Label壁仕設新.Text = Messages.nws()
        If (SelectedRow = 6) Then Label壁仕設新.Text = Messages.nwt()
        If (SelectedRow = 7) Then Label壁仕設新.Text = Messages.nwu()
        If (SelectedRow = 8) Then Label壁仕設新.Text = Messages.nwv()
        If (SelectedRow = 9) Then Label壁仕設新.Text = Messages.nww()
        If (SelectedRow = 10) Then Label壁仕設新.Text = Messages.nwx()
        If (SelectedRow = 11) Then Label壁仕設新.Text = Messages.nwy()
        If (SelectedRow = 12) Then Label壁仕設新.Text = Messages.nwz()
        If (SelectedRow = 13) Then Label壁仕設新.Text = Messages.nxa()
        If (SelectedRow = 14) Then Label壁仕設新.Text = Messages.nxb()
        If (SelectedRow = 15) Then Label壁仕設新.Text = Messages.nxc()
        If (SelectedRow = 16) Then Label壁仕設新.Text = Messages.nxd()
        If (SelectedRow = 17) Then Label壁仕設新.Text = Messages.nxe()
        If (SelectedRow = 18) Then Label壁仕設新.Text = Messages.nxf()
        If (SelectedRow = 19) Then Label壁仕設新.Text = Messages.nxg()
        If (SelectedRow = 20) Then Label壁仕設新.Text = Messages.nxh()
        If (SelectedRow = 21) Then Label壁仕設新.Text = Messages.nxi()
        If (SelectedRow = 22) Then Label壁仕設新.Text = Messages.nxj()
        If (SelectedRow = 23) Then Label壁仕設新.Text = Messages.nxk()
        If (SelectedRow = 24) Then Label壁仕設新.Text = Messages.nxl()
        If (SelectedRow = 25) Then Label壁仕設新.Text = Messages.nxm()
        If (SelectedRow = 26) Then Label壁仕設新.Text = Messages.nxn()
        If (SelectedRow = 27) Then Label壁仕設新.Text = Messages.nxo()
        If (SelectedRow = 28) Then Label壁仕設新.Text = Messages.nxp()
        If (SelectedRow = 29) Then Label壁仕設新.Text = Messages.nxq()
        If (SelectedRow = 30) Then Label壁仕設新.Text = Messages.nxr()
        If (SelectedRow = 31) Then Label壁仕設新.Text = Messages.nxs()
        If (SelectedRow = 32) Then Label壁仕設新.Text = Messages.nxt()
        If (SelectedRow = 33) Then Label壁仕設新.Text = Messages.nxu()
        If (SelectedRow = 34) Then Label壁仕設新.Text = Messages.nxv()
        If (SelectedRow = 35) Then Label壁仕設新.Text = Messages.nxw()
        If (SelectedRow = 36) Then Label壁仕設新.Text = Messages.nxx()
        If (SelectedRow = 37) Then Label壁仕設新.Text = Messages.nxy()
        If (SelectedRow = 38) Then Label壁仕設新.Text = Messages.nxz()
        If (SelectedRow = 39) Then Label壁仕設新.Text = Messages.nya()

        Button壁仕設新12.Text = Messages.nsl()
        Button壁仕設新32.Text = Messages.nsm()

        ToolTip1.SetToolTip(Button壁仕設新12, Messages.nsw())
        ToolTip1.SetToolTip(Button壁仕設新32, Messages.nsn())

        ' The same TaiShindanKOHO rule locks or unlocks the two buttons just labelled.
        If SharedState.TaiShindanKOHO = 3 Then
            Button壁仕設新12.Enabled = False
            Button壁仕設新32.Enabled = False
        Else
            Button壁仕設新12.Enabled = True
            Button壁仕設新32.Enabled = True
        End If

        WallSpecCombo1.Items.Clear()
        WallSpecCombo3.Items.Clear()

        ' Reset before loading, so a failure left over from an earlier click doesn't stop this
        ' one.
        _loadFailed = False

        Call LoadWallSpecList1()

        ' If the first list fails to load, the handler returns with the form's controls still
        ' disabled and the panel not shown.
        If _loadFailed Then Exit Sub

        Call LoadComboItems()
        ' A failure while filling the combo items closes the whole form instead.
        If _loadFailed Then GoTo Endp1

        ' Columns 0 to 2 of the row hold the three combo texts; they are set only after the item
        ' lists are loaded.
        WallSpecCombo1.Text = CStr(SharedState.KabeYoso(SelectedRow, 0))
        WallSpecCombo2.Text = CStr(SharedState.KabeYoso(SelectedRow, 1))
        WallSpecCombo3.Text = CStr(SharedState.KabeYoso(SelectedRow, 2))


        ' When the second combo holds that particular entry but either other combo is non-empty,
        ' the user is asked; answering Yes blanks only the second combo.
        If WallSpecCombo2.Text = Messages.nvz() And (WallSpecCombo1.Text <> "" Or WallSpecCombo3.Text <> "") Then
            If MessageBox.Show(Messages.nyj(), Messages.nvz(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                WallSpecCombo2.Text = ""        '入力可に応じて、表示名称をクリア
            End If
        End If

        Group接合仕様低減.Enabled = True
        ' Column 12 chooses the radio: 1, 2 and 3 select WallSpecRadio1 to WallSpecRadio3, and 4
        ' selects WallSettingRadio.
        If SharedState.KabeYoso(SelectedRow, 12) = 1 Then
            WallSpecRadio1.Checked = True
        ElseIf SharedState.KabeYoso(SelectedRow, 12) = 2 Then
            WallSpecRadio2.Checked = True
        ElseIf SharedState.KabeYoso(SelectedRow, 12) = 3 Then
            WallSpecRadio3.Checked = True
        ElseIf SharedState.KabeYoso(SelectedRow, 12) = 4 Then
            WallSettingRadio.Checked = True
        Else
            ' Any other value clears all four radios and disables their group.
            WallSpecRadio1.Checked = False
            WallSpecRadio2.Checked = False
            WallSpecRadio3.Checked = False
            WallSettingRadio.Checked = False
            Group接合仕様低減.Enabled = False

            ' Even then, if column 1 contains both message substrings, WallSettingRadio is checked
            ' while its group stays disabled.
            If InStr(CStr(SharedState.KabeYoso(SelectedRow, 1)), Messages.jnp()) > 0 And InStr(CStr(SharedState.KabeYoso(SelectedRow, 1)), Messages.nvy()) > 0 Then
                WallSettingRadio.Checked = True
            End If
        End If



        ' Shown last, once every control holds the row's values.
        Panel壁仕様設定新.Visible = True

        Exit Sub

Endp1:
        ' Reached only through the GoTo after LoadComboItems fails.
        Me.Close()


    End Sub


#End Region

End Class
End Namespace
