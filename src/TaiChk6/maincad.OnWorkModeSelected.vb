Imports System.Drawing.Drawing2D
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared CheckedChanged handler for every drawing and editing tool button. A switch raises it
    ''' twice: once for the button being unchecked and once for the one being checked. The common
    ''' reset below runs on both calls. Each case then leaves early unless its own button is the
    ''' checked one, so only the second call sets the new mode. A button added to the Handles list
    ''' also needs its FlatStyle reset below, or its highlight will stay on.
    ''' </summary>
    Private Sub OnWorkModeSelected(sender As System.Object, e As System.EventArgs) Handles RadioButton特殊H.CheckedChanged, RadioButton特殊G.CheckedChanged, RadioButton特殊F.CheckedChanged, RadioButton特殊E.CheckedChanged, RadioButton特殊D.CheckedChanged, RadioButton特殊C.CheckedChanged, RadioButton特殊B.CheckedChanged, RadioButton特殊A.CheckedChanged, RadioButton制震金具.CheckedChanged, RadioButton数値入力.CheckedChanged, RadioButton特殊壁.CheckedChanged, RadioButton耐壁線.CheckedChanged, RadioButton火打.CheckedChanged, RadioButton多角入力.CheckedChanged, RadioButton準壁6.CheckedChanged, RadioButton準壁5.CheckedChanged, RadioButton準壁4.CheckedChanged, RadioButton準壁3.CheckedChanged, RadioButton準壁2.CheckedChanged, RadioButton出隅柱.CheckedChanged, RadioButton準壁1.CheckedChanged, RadioButton通し柱.CheckedChanged, YDirection.CheckedChanged, XDirection.CheckedChanged, RadioButton梁配置.CheckedChanged, RadioButton単柱.CheckedChanged, RadioButton平行複写.CheckedChanged, RadioButton壁10.CheckedChanged, RadioButton壁09.CheckedChanged, RadioButton壁08.CheckedChanged, RadioButton壁07.CheckedChanged, RadioButton壁06.CheckedChanged, RadioButton壁05.CheckedChanged, RadioButton壁04.CheckedChanged, RadioButton壁03.CheckedChanged, RadioButton壁02.CheckedChanged, RadioButton壁01.CheckedChanged, RadioButton三角床.CheckedChanged, RadioButton複写.CheckedChanged, RadioButton選択.CheckedChanged, RadioButton移動.CheckedChanged, RadioButton四角床.CheckedChanged, RadioButtonエリア削除.CheckedChanged, RadioButton単線削除.CheckedChanged, RadioButton補助線.CheckedChanged, RadioButton特殊T.CheckedChanged, RadioButton特殊S.CheckedChanged, RadioButton特殊R.CheckedChanged, RadioButton特殊Q.CheckedChanged, RadioButton特殊P.CheckedChanged, RadioButton特殊O.CheckedChanged, RadioButton特殊N.CheckedChanged, RadioButton特殊M.CheckedChanged, RadioButton特殊L.CheckedChanged, RadioButton特殊K.CheckedChanged, RadioButton特殊J.CheckedChanged, RadioButton特殊I.CheckedChanged, RadioButton壁20.CheckedChanged, RadioButton壁19.CheckedChanged, RadioButton壁18.CheckedChanged, RadioButton壁17.CheckedChanged, RadioButton壁16.CheckedChanged, RadioButton壁15.CheckedChanged, RadioButton壁14.CheckedChanged, RadioButton壁13.CheckedChanged, RadioButton壁12.CheckedChanged, RadioButton壁11.CheckedChanged, RadioButton制震壁.CheckedChanged, RadioButton垂れ壁.CheckedChanged, RadioButton垂腰壁.CheckedChanged, RadioButton三角編集.CheckedChanged, RadioButton計測.CheckedChanged, RadioButton選択2.CheckedChanged, RadioButton境界線.CheckedChanged, RadioButton内壁ライン.CheckedChanged, RadioButton外壁ライン.CheckedChanged, RadioButton小屋裏ライン.CheckedChanged, RadioButtonバルライン.CheckedChanged, RadioButton屋根ライン.CheckedChanged, RadioButton床面積ライン.CheckedChanged
        ' While ToolStrip概要 is checked, mode changes are ignored completely.
        If ToolStrip概要.Checked = True Then Exit Sub
        ' The wait cursor is set on both calls of a switch. It goes back to Default only on paths
        ' that reach the end of the Select or the end of ts3. An early Exit Sub leaves it as set
        ' here: the unchecking call, auxiliary lines in modes 7 and 2, the OffsetBord cases and
        ' numeric input.
        Cursor.Current = Cursors.WaitCursor
        ' All tool buttons go back to Standard here. The chosen case then sets its own button to
        ' Popup, so only one button looks pressed.
        RadioButton補助線.FlatStyle = FlatStyle.Standard
        ' This reset runs on the unchecking call too. During that call no case sets Popup
        ' afterwards, so for a moment every tool button looks released until the checking call
        ' marks the new one.
        RadioButton単線削除.FlatStyle = FlatStyle.Standard
        RadioButtonエリア削除.FlatStyle = FlatStyle.Standard

        RadioButton四角床.FlatStyle = FlatStyle.Standard

        RadioButton移動.FlatStyle = FlatStyle.Standard
        RadioButton複写.FlatStyle = FlatStyle.Standard
        RadioButton選択.FlatStyle = FlatStyle.Standard
        RadioButton三角床.FlatStyle = FlatStyle.Standard
        RadioButton壁01.FlatStyle = FlatStyle.Standard
        RadioButton壁02.FlatStyle = FlatStyle.Standard
        RadioButton壁03.FlatStyle = FlatStyle.Standard
        RadioButton壁04.FlatStyle = FlatStyle.Standard
        RadioButton壁05.FlatStyle = FlatStyle.Standard
        RadioButton壁06.FlatStyle = FlatStyle.Standard
        RadioButton壁07.FlatStyle = FlatStyle.Standard
        RadioButton壁08.FlatStyle = FlatStyle.Standard
        RadioButton壁09.FlatStyle = FlatStyle.Standard
        RadioButton壁10.FlatStyle = FlatStyle.Standard
        RadioButton平行複写.FlatStyle = FlatStyle.Standard
        RadioButton単柱.FlatStyle = FlatStyle.Standard
        RadioButton梁配置.FlatStyle = FlatStyle.Standard
        XDirection.FlatStyle = FlatStyle.Standard
        YDirection.FlatStyle = FlatStyle.Standard
        RadioButton通し柱.FlatStyle = FlatStyle.Standard
        RadioButton出隅柱.FlatStyle = FlatStyle.Standard
        RadioButton準壁1.FlatStyle = FlatStyle.Standard
        RadioButton準壁2.FlatStyle = FlatStyle.Standard
        RadioButton準壁3.FlatStyle = FlatStyle.Standard
        RadioButton準壁4.FlatStyle = FlatStyle.Standard
        RadioButton準壁5.FlatStyle = FlatStyle.Standard
        RadioButton準壁6.FlatStyle = FlatStyle.Standard
        RadioButton多角入力.FlatStyle = FlatStyle.Standard
        RadioButton火打.FlatStyle = FlatStyle.Standard

        ' The wall-line and special-wall buttons are reset with the rest, although this handler
        ' has no case that sets their FlatStyle to Popup.
        RadioButton耐壁線.FlatStyle = FlatStyle.Standard
        RadioButton特殊壁.FlatStyle = FlatStyle.Standard

        RadioButton数値入力.FlatStyle = FlatStyle.Standard
        RadioButton制震金具.FlatStyle = FlatStyle.Standard

        RadioButton垂れ壁.FlatStyle = FlatStyle.Standard
        RadioButton垂腰壁.FlatStyle = FlatStyle.Standard

        ' Wall buttons 11 to 20 need this reset because cases 38 to 47 each set their own button
        ' to Popup.
        RadioButton壁11.FlatStyle = FlatStyle.Standard
        RadioButton壁12.FlatStyle = FlatStyle.Standard
        RadioButton壁13.FlatStyle = FlatStyle.Standard
        RadioButton壁14.FlatStyle = FlatStyle.Standard
        RadioButton壁15.FlatStyle = FlatStyle.Standard
        RadioButton壁16.FlatStyle = FlatStyle.Standard
        RadioButton壁17.FlatStyle = FlatStyle.Standard
        RadioButton壁18.FlatStyle = FlatStyle.Standard
        RadioButton壁19.FlatStyle = FlatStyle.Standard
        RadioButton壁20.FlatStyle = FlatStyle.Standard

        RadioButton制震壁.FlatStyle = FlatStyle.Standard
        ' Special buttons A to T match cases 49 to 68 one for one. Each of those cases sets only
        ' its own button back to Popup.
        RadioButton特殊A.FlatStyle = FlatStyle.Standard
        RadioButton特殊B.FlatStyle = FlatStyle.Standard
        RadioButton特殊C.FlatStyle = FlatStyle.Standard
        RadioButton特殊D.FlatStyle = FlatStyle.Standard
        RadioButton特殊E.FlatStyle = FlatStyle.Standard
        RadioButton特殊F.FlatStyle = FlatStyle.Standard
        RadioButton特殊G.FlatStyle = FlatStyle.Standard
        RadioButton特殊H.FlatStyle = FlatStyle.Standard
        RadioButton特殊I.FlatStyle = FlatStyle.Standard
        RadioButton特殊J.FlatStyle = FlatStyle.Standard
        RadioButton特殊K.FlatStyle = FlatStyle.Standard
        RadioButton特殊L.FlatStyle = FlatStyle.Standard
        RadioButton特殊M.FlatStyle = FlatStyle.Standard
        RadioButton特殊N.FlatStyle = FlatStyle.Standard
        RadioButton特殊O.FlatStyle = FlatStyle.Standard
        RadioButton特殊P.FlatStyle = FlatStyle.Standard
        RadioButton特殊Q.FlatStyle = FlatStyle.Standard
        RadioButton特殊R.FlatStyle = FlatStyle.Standard
        RadioButton特殊S.FlatStyle = FlatStyle.Standard
        RadioButton特殊T.FlatStyle = FlatStyle.Standard

        RadioButton三角編集.FlatStyle = FlatStyle.Standard

        RadioButton計測.FlatStyle = FlatStyle.Standard

        RadioButton選択2.FlatStyle = FlatStyle.Standard

        ' The boundary and area-line buttons belong to cases 300 and 120 to 125. These cases
        ' switch the button style the same way as the drawing tools.
        RadioButton境界線.FlatStyle = FlatStyle.Standard
        RadioButton床面積ライン.FlatStyle = FlatStyle.Standard
        RadioButton屋根ライン.FlatStyle = FlatStyle.Standard
        RadioButtonバルライン.FlatStyle = FlatStyle.Standard
        RadioButton小屋裏ライン.FlatStyle = FlatStyle.Standard
        RadioButton外壁ライン.FlatStyle = FlatStyle.Standard
        RadioButton内壁ライン.FlatStyle = FlatStyle.Standard

        '###50729
        ListBox7.Visible = False
        ' These undo what earlier modes changed. Case 6 and parallel copy disable ToolStrip1, case
        ' 19 hides the set button, and the wall tools and damping wall show ListBox7.
        RadioButton単線削除.Enabled = True
        ' Case 19 is the only case here that shows Panel属性移動 again, after resizing it and hiding
        ' the set button. Every other mode leaves the panel hidden.
        Panel属性移動.Visible = False
        Button属性移動設定.Visible = True
        ToolStrip1.Enabled = True

        ' Both coordinate labels get the same Messages text on every switch. Nothing in the cases
        ' below writes them, so the new mode starts with that text in both.
        LabelＸ座標D.Text = Messages.П()
        LabelＹ座標D.Text = Messages.П()

        ' The room-name list stays visible only when a floor-area tool is being chosen. Cases 3
        ' and 7 decide its final state.
        If RadioButton三角床.Checked = True Or RadioButton四角床.Checked = True Then
        Else
            ' The room-name list is hidden here only when neither floor-area button is checked.
            ' When one of them is, the list keeps its current state until case 3 or 7 decides it.
            List室名一覧.Visible = False
        End If

        ' Hidden on every switch. The wall and special-wall cases show it again.
        Group精密Box.Visible = False

        ' WorkStyle still holds the previous mode here, because the new value is set only inside
        ' the Select. Leaving move or copy with that status text showing commits the pending
        ' lines. This runs before _pendingLineCount is cleared below.
        If (WorkStyle = 4 Or WorkStyle = 5) And ToolStripStatusLabel1.Text = Messages.oto() Then  '移動・複写
            ' CommitPendingLines runs here before the counters below are cleared, so it can still
            ' work with the pending lines from the move or copy.
            CommitPendingLines()
            Panel属性移動.Visible = False
        End If

        ' These clear the previous tool's partly entered input, so the new mode starts at its
        ' first step.
        drawFlag = False

        ' Clearing _pendingLineCount after the commit means a later switch that also meets the
        ' move or copy condition has no leftover lines to commit.
        _pendingLineCount = 0
        MoveCopyChk = False
        ParallelCopyChk = False
        ' SankakuChk and _inputStep return to 0, so a tool that was halfway through its steps
        ' starts from its first step in the next mode.
        SankakuChk = 0
        _inputStep = 0

        ' Case 19 and the other cases do not set main_bord.Cursor, so every mode begins with the
        ' default cursor on the drawing board.
        main_bord.Cursor = Cursors.Default

        ' Both panels are placed over the top-left corner of main_bord.
        Panel属性移動.Left = main_bord.Left
        ' The panel is placed on every switch, so it follows main_bord when the board has moved or
        ' been resized since the last switch.
        Panel属性移動.Top = main_bord.Top

        ' Panel計測 is placed at the same top-left corner as Panel属性移動. Only one of them is made
        ' visible later: case 111 shows the measurement panel and case 19 shows the other.
        Panel計測.Left = main_bord.Left
        Panel計測.Top = main_bord.Top
        ' Case 111 is the only case that shows the measurement panel again and clears its label.
        Panel計測.Visible = False

        属性編集ToolStripMenuItem.Enabled = False
        ' Undo menus are disabled on every mode switch. Case 6 disables redisplay again for its
        ' own mode.
        ToolStrip再表示.Enabled = True
        前に戻すToolStripMenuItem.Enabled = False
        ' These undo items are disabled on every switch and no case re-enables them here, so undo
        ' stays off until something outside this handler turns it on.
        UndoTwoMenu.Enabled = False
        前に戻す３ToolStripMenuItem.Enabled = False

        表示座標範囲線表示ToolStripMenuItem.Enabled = True

        ' No case in this handler shows these two groups again, so they stay hidden after any mode
        ' change.
        Group特壁倍率.Visible = False
        Group特筋かい.Visible = False

        補助線表示ToolStripMenuItem.Enabled = True

        ' The wall display toggle is enabled only in mode 1. Case 31 can override this in mode 11.
        If WorkSentakuSyile = 1 Then
            ' In mode 11 case 31 turns the toggle on again after this, and in other modes it turns
            ' it off, so the outcome for case 31 does not depend on this line.
            Button壁表示切替.Enabled = True
        Else
            Button壁表示切替.Enabled = False
        End If

        ' The hardware-list check runs only when WorkSentakuSyile is 1 and Kaidate is below 2. If
        ' either condition fails, the button's visibility is left as it was.
        If WorkSentakuSyile = 1 And Kaidate < 2 Then
            ' The hardware-list button appears when any record from 1 to SinCount has SinData(I,
            ' 7) = 2. A SinCount of 0 skips the check. Nothing here hides the button again once it
            ' is shown.
            If SinCount > 0 And Button接合金物一覧.Visible = False Then

                Dim I As Integer
                ' Example: with SinCount 3 and SinData(2, 7) = 2, the loop stops at I = 2 and
                ' shows the button without reading record 3.
                For I = 1 To SinCount
                    ' The GoTo leaves the loop at the first match. ts2 skips the button when no
                    ' record matches.
                    If SinData(I, 7) = 2 Then GoTo ts1
                Next I

                ' The loop only reaches this jump when no record from 1 to SinCount matches, so
                ' the button stays hidden.
                GoTo ts2

' ts1 is reached only through the GoTo in the loop, so this line runs only after a match is found.
ts1:            Button接合金物一覧.Visible = True
            End If
        End If
' ts2 is also reached by falling through when the button is already visible, SinCount is 0, or the
' mode or Kaidate condition fails.
ts2:

        ' The focus set here runs on both calls of a switch, before the case runs. Paths that
        ' reach the end of the Select or of ts3 move focus to main_bord again afterwards.
        If SaisyoChk = True Then
            If DxfDisplayChk = True Then
                sub_bord.Focus()
            Else
                If FocusCHK = True Then main_bord.Focus()
            End If
        End If

        ' CallByName reads a property of the sender, named by the Messages string, and its value
        ' picks the case. Cases 25 to 30, 33 and 34 are empty and go straight to the redraw below.
        ' Case 69 sits between 37 and 38, but case order has no effect.
        Select Case CallByName(sender, Messages.ilo(), CallType.Get)
            ' Each Case value below is also the WorkStyle it sets, except the empty cases. For
            ' example, the sender that reads 8 sets WorkStyle 8 for the first wall tool.
            Case (0) '補助線
                If RadioButton補助線.Checked = False Then Exit Sub
                WorkStyle = 0
                ' Modes that set _isConfirmed True (auxiliary line, walls, special walls, and
                ' numeric input in mode 1) take the LineCount snapshot only when coming from a
                ' mode that cleared the flag. Switching between two such modes keeps the first
                ' snapshot. The other modes always take a fresh snapshot and clear the flag.
                If _isConfirmed = False Then WorkLineCount = LineCount
                _isConfirmed = True
                RadioButton補助線.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel3.Text = Messages.lwd()

                ' In modes 7 and 2, Exit Sub leaves right after the status text. It skips the
                ' display forcing, the ts3 block, the redraw, the focus call and the cursor reset.
                If WorkSentakuSyile = 7 Then  '###50702
                    ToolStripStatusLabel1.Text = Messages.otf()
                    ' ToolStripStatusLabel2 is written only here in mode 7 and by the direction
                    ' cases in mode 2. Other switches leave whatever text it had.
                    ToolStripStatusLabel2.Text = Messages.lwh()
                    ToolStripStatusLabel3.Text = Messages.ovq()
                    Exit Sub
                End If

                If WorkSentakuSyile = 2 Then '###51219
                    ' Mode 2 sets only Label1 and Label3, so Label2 keeps its previous text in
                    ' this mode.
                    ToolStripStatusLabel1.Text = Messages.otg()
                    ToolStripStatusLabel3.Text = Messages.ovr()
                    Exit Sub
                End If

                If 補助線表示ToolStripMenuItem.Checked = False Then
                    補助線表示ToolStripMenuItem.Checked = True
                    補助線表示ToolStripMenuItem.Enabled = False
                    GamenSaihyoji()
                End If
                ' The jump to ts3 skips the _skipRedraw check, so a pending _skipRedraw stays set
                ' and is used by a later switch that ends at the normal redraw.
                GoTo ts3

            ' This case clears _isConfirmed without taking a LineCount snapshot, so WorkLineCount
            ' keeps its last value. Cases 2, 6, 21, 22, 110 to 112, 120 to 125 and 300 do the
            ' same.
            Case (1) '単線削除
                If RadioButton単線削除.Checked = False Then Exit Sub
                WorkStyle = 1
                _isConfirmed = False
                RadioButton単線削除.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel3.Text = Messages.ldw()
                ' Back is disabled while deleting. The direction cases re-enable it only when
                ' SinCount is above DFSinCount.
                ToolStrip戻る.Enabled = False
                戻るToolStripMenuItem.Enabled = False
                ' Label1 gets a message chosen by WorkSentakuSyile. Mode 4 sets it only when
                ' TaiShindanKOHO is 1 or 2, so any other value leaves the previous mode's Label1
                ' text.
                If WorkSentakuSyile = 0 Then '###50712
                    ToolStripStatusLabel1.Text = Messages.ovs()
                ElseIf WorkSentakuSyile = 2 Then
                    ToolStripStatusLabel1.Text = Messages.ovt()
                ElseIf WorkSentakuSyile = 4 Then
                    If TaiShindanKOHO = 1 Then
                        ToolStripStatusLabel1.Text = Messages.ovu()   '###60627
                    ElseIf TaiShindanKOHO = 2 Then
                        ToolStripStatusLabel1.Text = Messages.ovv()   '###60713
                    End If

                ElseIf WorkSentakuSyile = 5 Then
                    ToolStripStatusLabel1.Text = Messages.ovw()
                ElseIf WorkSentakuSyile = 6 Then
                    ToolStripStatusLabel1.Text = Messages.ovx()       '###60520
                ElseIf WorkSentakuSyile = 11 Then
                    ToolStripStatusLabel1.Text = Messages.ovy()
                Else
                    ToolStripStatusLabel1.Text = Messages.ovz()       '###60914
                End If

            ' Area delete shares its Label3 message and its disabled Back controls with
            ' single-line delete. Only mode 2 gets its own Label1 text.
            Case (2) 'エリア削除
                If RadioButtonエリア削除.Checked = False Then Exit Sub
                WorkStyle = 2
                _isConfirmed = False
                RadioButtonエリア削除.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel3.Text = Messages.ldw()

                ToolStrip戻る.Enabled = False
                戻るToolStripMenuItem.Enabled = False
                If WorkSentakuSyile = 2 Then '###51227
                    ToolStripStatusLabel1.Text = Messages.owa()
                Else
                    ToolStripStatusLabel1.Text = Messages.owb()
                End If

            ' Case 3 clears TansenSakujoChk and EriaSerchChk itself because it does not reach ts3,
            ' where those two flags are otherwise cleared.
            Case (3) '床面積四角
                If RadioButton四角床.Checked = False Then Exit Sub
                WorkStyle = 3
                WorkLineCount = LineCount
                _isConfirmed = False
                RadioButton四角床.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel1.Text = Messages.nmy()
                TansenSakujoChk = False
                EriaSerchChk = False
                ' Label3 is set only in modes 0 and 6. In any other mode it keeps the text from
                ' the previous mode.
                If WorkSentakuSyile = 0 Then    '###51209 
                    ' Dir returns an empty string when the file is missing, so the room-name list
                    ' shows only when that file exists under KihonFolder. It stays hidden while
                    ' Saisyo1Chk is True.
                    If Dir(KihonFolder & Messages.RoomNameFile()) = "" Then    '###60314   
                        List室名一覧.Visible = False
                    Else
                        ' Saisyo1Chk only blocks making the list visible. The height is still
                        ' recalculated, so the list has the right size if it is shown later.
                        If Saisyo1Chk = False Then
                            List室名一覧.Visible = True
                        End If
                        If Button接合金物一覧.Visible = False Then
                            ' The list stretches to the bottom of main_bord. For example,
                            ' main_bord.Top 50, Height 600 and list Top 100 give a height of 550.
                            List室名一覧.Height = main_bord.Top + main_bord.Height - List室名一覧.Top
                        Else
                            ' With the hardware-list button showing, the list stops 3 px above it.
                            ' For example, button Top 500 and list Top 100 give a height of 397.
                            List室名一覧.Height = Button接合金物一覧.Top - List室名一覧.Top - 3
                        End If
                    End If

                    ToolStripStatusLabel3.Text = Messages.ldl()   '###60314
                ElseIf WorkSentakuSyile = 6 Then
                    ToolStripStatusLabel3.Text = Messages.owc()   '###60528
                End If


            ' Move and copy show the same Label1 message in modes 0 and 6. They differ only in the
            ' other modes and in the Label3 message.
            Case (4) '移動
                If RadioButton移動.Checked = False Then Exit Sub
                WorkStyle = 4
                WorkLineCount = LineCount
                _isConfirmed = False
                RadioButton移動.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel3.Text = Messages.njw()
                ToolStrip戻る.Enabled = False
                戻るToolStripMenuItem.Enabled = False
                If WorkSentakuSyile = 0 Then    '###51209
                    ToolStripStatusLabel1.Text = Messages.ohq()
                ElseIf WorkSentakuSyile = 6 Then    '###60528
                    ToolStripStatusLabel1.Text = Messages.oum()
                Else

                    ToolStripStatusLabel1.Text = Messages.ohr()

                End If

            ' Copy takes a fresh WorkLineCount snapshot, as move does. When either tool is later
            ' left with the move-or-copy status text showing, the pending-line commit runs at the
            ' top of this handler.
            Case (5) '複写
                If RadioButton複写.Checked = False Then Exit Sub
                WorkStyle = 5
                WorkLineCount = LineCount
                _isConfirmed = False
                RadioButton複写.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel3.Text = Messages.njy()
                ' Copy starts with no selection made.
                _selectionStarted = False
                ToolStrip戻る.Enabled = False
                戻るToolStripMenuItem.Enabled = False
                If WorkSentakuSyile = 0 Then
                    ToolStripStatusLabel1.Text = Messages.ohq()
                ElseIf WorkSentakuSyile = 6 Then
                    ToolStripStatusLabel1.Text = Messages.oum()
                Else
                    ToolStripStatusLabel1.Text = Messages.ohs()
                End If

            ' Select mode takes no LineCount snapshot. What it shows and enables depends on
            ' WorkSentakuSyile, and only mode 2 opens another form from here.
            Case (6) '選択
                If RadioButton選択.Checked = False Then Exit Sub
                WorkStyle = 6
                _isConfirmed = False
                RadioButton選択.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel3.Text = Messages.owd()
                ' SaisyoChk stays True after this, so later mode switches run the focus logic
                ' above.
                SaisyoChk = True
                ToolStrip再表示.Enabled = False
                ' In mode 1 the Label1 message is chosen by whether KanaKeisanCHK equals 1. Any
                ' other value, including 0, gives the second message.
                If WorkSentakuSyile = 1 Then
                    If KanaKeisanCHK = 1 Then
                        ToolStripStatusLabel1.Text = Messages.kzg()
                    Else
                        ToolStripStatusLabel1.Text = Messages.kzh()
                    End If
                ElseIf WorkSentakuSyile = 0 Then
                    ToolStripStatusLabel1.Text = Messages.kzi()
                ElseIf WorkSentakuSyile = 2 Then
                    ' Attribute editing needs at least one record. With none, the user is told and
                    ' moved to the X-direction tool.
                    If SinCount > 0 Then
                        ToolStripStatusLabel1.Text = Messages.owe()
                        ' When 任意軸名 is unchecked, the user is asked first. Answering Yes makes it
                        ' the checked item and unchecks the other two, so attribute editing always
                        ' starts with that item checked.
                        If 任意軸名ToolStripMenuItem.Checked = False Then
                            ' Answering No switches to the X-direction button. That raises
                            ' CheckedChanged again and re-enters this handler for case 21 before
                            ' this call exits.
                            If MessageBox.Show(Messages.owf(), Messages.owg(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then

                                XDirection.Checked = True
                                ' The nested call for case 21 has already run its redraw and focus
                                ' before control returns here, so this call just leaves.
                                Exit Sub
                            Else
                                任意軸名ToolStripMenuItem.Checked = True
                                環境設定内容ToolStripMenuItem.Checked = False
                                デフォルトToolStripMenuItem.Checked = False
                            End If
                        End If

                        ファイルToolStripMenuItem.Enabled = False
                        読込履歴ToolStripMenuItem.Enabled = False
                        編集ToolStripMenuItem.Enabled = False
                        表示ToolStripMenuItem.Enabled = False
                        印刷ToolStripMenuItem.Enabled = False
                        環境設定ToolStripMenuItem.Enabled = False
                        ヘルプToolStripMenuItem.Enabled = False
                        ' DoEvents lets the disabled menus repaint before the form is shown.
                        Application.DoEvents()

                        ' Unlike the guide-button lock, this one also disables Group原点 but leaves
                        ' main_bord enabled.
                        Panel入力状態.Enabled = False
                        GroupBox1.Enabled = False
                        GroupBox2.Enabled = False
                        Group原点.Enabled = False
                        ToolStrip1.Enabled = False
                        ' Timer1 is started just before the attribute editor is shown. Its tick
                        ' period is 500 ms.
                        Timer1.Enabled = True
                        Timer1.Interval = 500
                        ' Show returns at once and does not wait for the form to close. Until it
                        ' closes, the disabled menus, panels and ToolStrip1 are what keep the user
                        ' in the attribute editor. This handler only re-enables ToolStrip1, at its
                        ' next call.
                        AttributeEditForm.Show()
                    Else
                        MessageBox.Show(Messages.owh(), Messages.kzr(), MessageBoxButtons.OK, MessageBoxIcon.Information)   '###51216
                        ' Setting XDirection here re-enters this handler for case 21 while this
                        ' call is still running. After that, this call carries on to the redraw
                        ' below.
                        XDirection.Checked = True
                    End If

                ElseIf WorkSentakuSyile = 3 Then
                    ' Modes 0 and 6 share one Label1 message in select mode. Modes 3, 11 and 12
                    ' each have their own. Mode 4 sets one only when TaiShindanKOHO is 1 or 2, and
                    ' any mode not listed keeps the old text.
                    ToolStripStatusLabel1.Text = Messages.kzj()
                ElseIf WorkSentakuSyile = 4 Then    '###60627
                    If TaiShindanKOHO = 1 Then
                        ToolStripStatusLabel1.Text = Messages.kzk()
                    ElseIf TaiShindanKOHO = 2 Then
                        ToolStripStatusLabel1.Text = Messages.kzl()
                    End If
                ElseIf WorkSentakuSyile = 6 Then
                    ToolStripStatusLabel1.Text = Messages.kzi()
                ElseIf WorkSentakuSyile = 11 Then
                    ToolStripStatusLabel1.Text = Messages.kzm()
                ElseIf WorkSentakuSyile = 12 Then
                    ToolStripStatusLabel1.Text = Messages.otu()
                End If

            ' The triangular floor tool follows case 3, but it does not clear TansenSakujoChk and
            ' EriaSerchChk. It also writes its own messages to Label1 and, in modes 0 and 6, to
            ' Label3.
            Case (7) '床面積三角
                If RadioButton三角床.Checked = False Then Exit Sub
                WorkStyle = 7
                WorkLineCount = LineCount
                _isConfirmed = False
                RadioButton三角床.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel1.Text = Messages.oth()
                If WorkSentakuSyile = 0 Then
                    ' Same room-name list rule as the rectangular floor tool.
                    If Dir(KihonFolder & Messages.RoomNameFile()) = "" Then    '###60314   
                        List室名一覧.Visible = False
                    Else
                        If Saisyo1Chk = False Then
                            List室名一覧.Visible = True
                        End If
                        If Button接合金物一覧.Visible = False Then
                            ' The list height is worked out the same way as for the rectangular
                            ' tool. It reaches the bottom of main_bord, or stops 3 px above the
                            ' hardware-list button when that button is visible.
                            List室名一覧.Height = main_bord.Top + main_bord.Height - List室名一覧.Top
                        Else
                            List室名一覧.Height = Button接合金物一覧.Top - List室名一覧.Top - 3
                        End If
                    End If
                    ToolStripStatusLabel3.Text = Messages.lwf()   '###60314
                ElseIf WorkSentakuSyile = 6 Then
                    ToolStripStatusLabel3.Text = Messages.owi()   '###60528
                End If

            ' Cases 8 to 17, 38 to 47 and 49 to 68 share this pattern. They keep the snapshot
            ' through _isConfirmed, show Group精密Box, set their own button to Popup and Label3
            ' text, then jump to ts3.
            Case (8) '壁01
                If RadioButton壁01.Checked = False Then Exit Sub
                WorkStyle = 8
                If _isConfirmed = False Then WorkLineCount = LineCount

                _isConfirmed = True
                ' Group精密Box is hidden at the top of every switch, so each wall case has to show
                ' it again here.
                Group精密Box.Visible = True
                RadioButton壁01.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel3.Text = Messages.owj()
                ' The jump skips the normal redraw. The wall tools redraw nothing themselves and
                ' rely on ts3 for the opening group and result list.
                GoTo ts3

            Case (9) '壁02
                If RadioButton壁02.Checked = False Then Exit Sub
                WorkStyle = 9
                If _isConfirmed = False Then WorkLineCount = LineCount
                _isConfirmed = True
                Group精密Box.Visible = True
                RadioButton壁02.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel3.Text = Messages.owk()
                GoTo ts3

            Case (10) '壁03
                If RadioButton壁03.Checked = False Then Exit Sub
                WorkStyle = 10
                If _isConfirmed = False Then WorkLineCount = LineCount
                _isConfirmed = True
                Group精密Box.Visible = True
                RadioButton壁03.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel3.Text = Messages.owl()
                GoTo ts3

            Case (11) '壁04
                If RadioButton壁04.Checked = False Then Exit Sub
                WorkStyle = 11
                If _isConfirmed = False Then WorkLineCount = LineCount
                _isConfirmed = True

                Group精密Box.Visible = True
                RadioButton壁04.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel3.Text = Messages.owm()
                GoTo ts3

            Case (12) '壁05
                If RadioButton壁05.Checked = False Then Exit Sub
                WorkStyle = 12
                If _isConfirmed = False Then WorkLineCount = LineCount
                _isConfirmed = True

                Group精密Box.Visible = True
                RadioButton壁05.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel3.Text = Messages.own()
                GoTo ts3

            Case (13) '壁06
                If RadioButton壁06.Checked = False Then Exit Sub
                WorkStyle = 13
                If _isConfirmed = False Then WorkLineCount = LineCount
                _isConfirmed = True

                Group精密Box.Visible = True
                RadioButton壁06.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel3.Text = Messages.owo()
                GoTo ts3

            Case (14) '壁07
                If RadioButton壁07.Checked = False Then Exit Sub
                WorkStyle = 14
                If _isConfirmed = False Then WorkLineCount = LineCount
                _isConfirmed = True

                Group精密Box.Visible = True
                RadioButton壁07.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel3.Text = Messages.owp()
                GoTo ts3

            Case (15) '壁08
                If RadioButton壁08.Checked = False Then Exit Sub
                WorkStyle = 15
                If _isConfirmed = False Then WorkLineCount = LineCount
                _isConfirmed = True

                Group精密Box.Visible = True
                RadioButton壁08.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel3.Text = Messages.owq()
                GoTo ts3

            Case (16) '壁09
                If RadioButton壁09.Checked = False Then Exit Sub
                WorkStyle = 16
                If _isConfirmed = False Then WorkLineCount = LineCount
                _isConfirmed = True

                Group精密Box.Visible = True
                RadioButton壁09.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel3.Text = Messages.owr()
                GoTo ts3

            Case (17) '壁10
                If RadioButton壁10.Checked = False Then Exit Sub
                WorkStyle = 17
                If _isConfirmed = False Then WorkLineCount = LineCount
                _isConfirmed = True

                Group精密Box.Visible = True
                RadioButton壁10.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel3.Text = Messages.ows()
                GoTo ts3

            ' Parallel copy takes a fresh snapshot and in modes 0, 6 and 11 shows one Label1
            ' message, with another message in every other mode. It then locks the main screen and
            ' opens OffsetBord.
            Case (18) '平行複写
                If RadioButton平行複写.Checked = False Then Exit Sub
                WorkStyle = 18
                WorkLineCount = LineCount
                _isConfirmed = False
                RadioButton平行複写.FlatStyle = FlatStyle.Popup
                If WorkSentakuSyile = 0 Or WorkSentakuSyile = 6 Or WorkSentakuSyile = 11 Then '###60520
                    ToolStripStatusLabel1.Text = Messages.owt()
                Else
                    ToolStripStatusLabel1.Text = Messages.owu()
                End If
                ToolStripStatusLabel3.Text = Messages.owv()
                ToolStrip戻る.Enabled = False
                戻るToolStripMenuItem.Enabled = False
                ファイルToolStripMenuItem.Enabled = False
                読込履歴ToolStripMenuItem.Enabled = False
                編集ToolStripMenuItem.Enabled = False
                表示ToolStripMenuItem.Enabled = False
                印刷ToolStripMenuItem.Enabled = False
                環境設定ToolStripMenuItem.Enabled = False
                ヘルプToolStripMenuItem.Enabled = False
                Application.DoEvents()
                ' Unlike select mode in mode 2, this lock also disables main_bord but leaves
                ' Group原点 enabled.
                Panel入力状態.Enabled = False
                GroupBox1.Enabled = False
                GroupBox2.Enabled = False
                ToolStrip1.Enabled = False
                main_bord.Enabled = False
                ' HiutiChk tells OffsetBord which tool opened it. 1 is parallel copy, 2 is the
                ' brace tool and 3 is the damping-hardware tool.
                HiutiChk = 1
                OffsetBord.Show()
                ' Exit Sub skips the redraw, the focus call and the cursor reset. main_bord stays
                ' disabled.
                Exit Sub

            ' The single-post tool reuses Panel属性移動 as a small offset entry panel, rebuilding its
            ' layout each time the tool is chosen.
            Case (19) '単柱
                If RadioButton単柱.Checked = False Then Exit Sub
                WorkStyle = 19
                WorkLineCount = LineCount
                _isConfirmed = False
                RadioButton単柱.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel1.Text = Messages.oww()
                ToolStripStatusLabel3.Text = Messages.lwl()

                ' The panel becomes 135 by 60 px. Labels sit at x 12, text boxes at x 61 and the
                ' second pair of labels at x 114, in two rows. Each text box sits 3 px above its
                ' label, for example row one at y 4 against y 7.
                Panel属性移動.Width = 135
                Panel属性移動.Height = 60
                Text属性移動Ｘ.Text = ""
                Text属性移動Ｙ.Text = ""
                LabelＸ方向.Left = 12
                LabelＸ方向.Top = 7
                LabelＹ方向.Left = 12
                LabelＹ方向.Top = 30
                Text属性移動Ｘ.Left = 61
                Text属性移動Ｘ.Top = 4
                Text属性移動Ｙ.Left = 61
                Text属性移動Ｙ.Top = 27
                Label97.Left = 114
                Label97.Top = 7
                Label98.Left = 114
                Label98.Top = 30

                Label座標.Visible = False
                Labelオフセット.Visible = False
                Text属性移動座標Ｘ.Visible = False
                Text属性移動座標Ｙ.Visible = False
                Button属性移動設定.Visible = False

                Panel属性移動.Visible = True
                ' Both text boxes were cleared just above, so Val returns 0 and ptSakuzu(0) starts
                ' at 0,0. The Y value is stored negated. For example, 2.5 with scaleFactor 100
                ' gives X 250 and Y -250.
                ptSakuzu(0).X = Int(Val(Text属性移動Ｘ.Text) * scaleFactor)
                ptSakuzu(0).Y = -Int(Val(Text属性移動Ｙ.Text) * scaleFactor)

                ' drawFlag is set True again after being cleared above, so this tool starts ready
                ' to draw. ptEnd starts at -500000 on both axes while ptSakuzu(0) holds the
                ' entered offset.
                drawFlag = True
                ptEnd.X = -500000
                ptEnd.Y = -500000

            ' Beam placement always sets the same Label1 message. Label3 is set only when
            ' TaiShindanKOHO is 1 or 2, and otherwise keeps the previous text.
            Case (20) '梁せい配置
                If RadioButton梁配置.Checked = False Then Exit Sub
                WorkStyle = 20
                WorkLineCount = LineCount
                _isConfirmed = False
                RadioButton梁配置.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel1.Text = Messages.nuj()
                If TaiShindanKOHO = 1 Then
                    ToolStripStatusLabel3.Text = Messages.owx()  '###70121
                ElseIf TaiShindanKOHO = 2 Then
                    ToolStripStatusLabel3.Text = Messages.owy()  '###70212
                End If

            ' The direction tools take no LineCount snapshot. Apart from the Label3 message and
            ' the highlight, they change the status and Back controls only in mode 2 when
            ' DxfDisplayChk is False.
            Case (21) 'Ｘ方向
                If XDirection.Checked = False Then Exit Sub
                WorkStyle = 21
                _isConfirmed = False
                XDirection.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel3.Text = Messages.hzq()
                ' With DxfDisplayChk set, or in mode 5, only the highlight and Label3 change.
                If DxfDisplayChk = True Then
                Else
                    If WorkSentakuSyile = 5 Then
                    ElseIf WorkSentakuSyile = 2 Then
                        ToolStripStatusLabel1.Text = Messages.owz()
                        ToolStripStatusLabel2.Text = Messages.θ()
                        ' Back is offered only while SinCount is above DFSinCount.
                        If SinCount > DFSinCount Then
                            ToolStrip戻る.Enabled = True
                            戻るToolStripMenuItem.Enabled = True
                        Else
                            ToolStrip戻る.Enabled = False
                            戻るToolStripMenuItem.Enabled = False
                        End If
                    End If
                End If

            ' The Y-direction case mirrors the X-direction case and differs only in its Label1 and
            ' Label3 messages.
            Case (22) 'Ｙ方向
                If YDirection.Checked = False Then Exit Sub
                WorkStyle = 22
                _isConfirmed = False
                YDirection.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel3.Text = Messages.hzo()
                If DxfDisplayChk = True Then
                Else
                    If WorkSentakuSyile = 5 Then
                    ElseIf WorkSentakuSyile = 2 Then
                        ToolStripStatusLabel1.Text = Messages.oxa()
                        ToolStripStatusLabel2.Text = Messages.θ()
                        If SinCount > DFSinCount Then
                            ToolStrip戻る.Enabled = True
                            戻るToolStripMenuItem.Enabled = True
                        Else
                            ToolStrip戻る.Enabled = False
                            戻るToolStripMenuItem.Enabled = False
                        End If
                    End If
                End If

            ' Through posts and corner posts share one Label1 message and differ only in Label3.
            Case (23) '通し柱
                If RadioButton通し柱.Checked = False Then Exit Sub
                WorkStyle = 23
                WorkLineCount = LineCount
                _isConfirmed = False
                RadioButton通し柱.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel1.Text = Messages.oxb()
                ToolStripStatusLabel3.Text = Messages.ixp()

            Case (24) '出隅柱
                If RadioButton出隅柱.Checked = False Then Exit Sub
                WorkStyle = 24
                WorkLineCount = LineCount
                _isConfirmed = False
                RadioButton出隅柱.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel1.Text = Messages.oxb()
                ToolStripStatusLabel3.Text = Messages.ivq()

            Case (25)
            Case (26)
            Case (27)
            Case (28)
            Case (29)
            Case (30)
            ' Polygon input takes a fresh snapshot. In mode 11 it also sets HorizontalFloorNo to 1
            ' and shows an information box before the redraw, so the message appears while the old
            ' drawing is still on screen.
            Case (31) '####50805
                If RadioButton多角入力.Checked = False Then Exit Sub
                WorkStyle = 31
                WorkLineCount = LineCount
                _isConfirmed = False
                RadioButton多角入力.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel1.Text = Messages.oxc()
                ToolStripStatusLabel3.Text = Messages.oxd()

                If WorkSentakuSyile = 11 Then  '###60520
                    HorizontalFloorNo = 1
                    Button壁表示切替.Enabled = True
                    MessageBox.Show(Messages.oxe(), Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Else
                    Button壁表示切替.Enabled = False
                End If

            ' The brace tool disables the main menus, the two group boxes and main_bord like
            ' parallel copy. It also disables file, redisplay, zoom, scroll, floor and help
            ' buttons one by one, and it leaves Panel入力状態 and ToolStrip1 enabled.
            Case (32) '火打
                If RadioButton火打.Checked = False Then Exit Sub
                WorkStyle = 32
                WorkLineCount = LineCount
                _isConfirmed = False
                RadioButton火打.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel1.Text = Messages.oxf()
                ToolStripStatusLabel3.Text = Messages.oxg()
                ToolStrip戻る.Enabled = False
                戻るToolStripMenuItem.Enabled = False
                ファイルToolStripMenuItem.Enabled = False
                読込履歴ToolStripMenuItem.Enabled = False
                編集ToolStripMenuItem.Enabled = False
                表示ToolStripMenuItem.Enabled = False
                印刷ToolStripMenuItem.Enabled = False
                環境設定ToolStripMenuItem.Enabled = False
                ヘルプToolStripMenuItem.Enabled = False
                GroupBox1.Enabled = False
                GroupBox2.Enabled = False
                ToolStrip新規作成.Enabled = False
                ToolStrip開く.Enabled = False
                ToolStrip保存.Enabled = False
                ' Redisplay is disabled here as well, so the drawing cannot be refreshed from the
                ' toolbar while OffsetBord is open for the brace tool.
                ToolStrip再表示.Enabled = False

                ToolStrip標準.Enabled = False
                ZoomInButton1.Enabled = False
                ToolStrip縮小.Enabled = False
                ZoomInButton2.Enabled = False
                ToolStrip上移動.Enabled = False
                ToolStrip下移動.Enabled = False
                ToolStrip左移動.Enabled = False
                ToolStrip右移動.Enabled = False
                ToolStrip概要.Enabled = False
                ToolStrip１階.Enabled = False
                ToolStrip２階.Enabled = False
                ToolStrip３階.Enabled = False
                ToolStrip計算結果.Enabled = False
                ToolStripヘルプ.Enabled = False

                main_bord.Enabled = False
                HiutiChk = 2
                OffsetBord.Show()
                ' Same as parallel copy, but more of the toolbar is locked, including the floor,
                ' zoom and scroll buttons. This keeps the view fixed while OffsetBord is open.
                Exit Sub

            Case (33)
            Case (34)
            Case (35)
                ' Numeric input is the only non-wall tool that can keep the old snapshot. It does
                ' so only in mode 1, where _isConfirmed decides whether LineCount is copied.
                If RadioButton数値入力.Checked = False Then Exit Sub
                WorkStyle = 35
                ' In mode 1, numeric input keeps the line snapshot the way wall tools do. In other
                ' modes it takes a fresh snapshot.
                If WorkSentakuSyile = 1 Then    '###50708
                    If _isConfirmed = False Then WorkLineCount = LineCount
                    _isConfirmed = True
                Else
                    _isConfirmed = False
                    WorkLineCount = LineCount
                End If
                RadioButton数値入力.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel3.Text = Messages.oxh()
                ' Label1 is chosen for modes 0 and 6, with one message for all other modes, before
                ' the attribute editor opens.
                If WorkSentakuSyile = 0 Then
                    ToolStripStatusLabel1.Text = Messages.oxi()
                ElseIf WorkSentakuSyile = 6 Then '###60520
                    ToolStripStatusLabel1.Text = Messages.oxj()
                Else
                    ToolStripStatusLabel1.Text = Messages.oxk()
                End If
                ' Exit Sub skips the redraw and focus. The attribute editor opened here handles
                ' what comes next.
                OpenAttributeEditorWithSelection()
                Exit Sub


            ' The damping-hardware tool locks the same menus, groups and main_bord as the brace
            ' tool. It leaves the toolbar buttons, Back, Panel入力状態 and ToolStrip1 as they are.
            Case (36) '制震金具
                If RadioButton制震金具.Checked = False Then Exit Sub
                WorkStyle = 36
                WorkLineCount = LineCount
                _isConfirmed = False
                RadioButton制震金具.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel1.Text = Messages.oxl()
                ToolStripStatusLabel3.Text = Messages.oxm()

                ファイルToolStripMenuItem.Enabled = False
                読込履歴ToolStripMenuItem.Enabled = False
                編集ToolStripMenuItem.Enabled = False
                表示ToolStripMenuItem.Enabled = False
                印刷ToolStripMenuItem.Enabled = False
                環境設定ToolStripMenuItem.Enabled = False
                ヘルプToolStripMenuItem.Enabled = False
                GroupBox1.Enabled = False
                GroupBox2.Enabled = False
                main_bord.Enabled = False
                HiutiChk = 3
                OffsetBord.Show()
                ' Leaves with main_bord disabled and without a redraw, as in the other OffsetBord
                ' cases.
                Exit Sub

            ' The two hanging-wall cases share the Label1 message and differ in Label3. Both take
            ' a fresh snapshot and end with the normal redraw.
            Case (37) '垂れ壁モード
                If RadioButton垂れ壁.Checked = False Then Exit Sub
                WorkStyle = 37
                WorkLineCount = LineCount
                _isConfirmed = False
                RadioButton垂れ壁.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel1.Text = Messages.oxn()
                ToolStripStatusLabel3.Text = Messages.oxo()
            ' WorkStyle 69 sits outside the 49 to 68 range only by value. It takes a fresh
            ' snapshot instead of keeping one, and does not jump to ts3.
            Case (69) '垂腰壁モード
                If RadioButton垂腰壁.Checked = False Then Exit Sub
                WorkStyle = 69
                WorkLineCount = LineCount
                _isConfirmed = False
                RadioButton垂腰壁.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel1.Text = Messages.oxn()
                ToolStripStatusLabel3.Text = Messages.oxp()

            ' Cases 38 to 47 continue the wall numbering, so WorkStyle runs from 38 for the
            ' eleventh wall tool to 47 for the twentieth.
            Case (38) '壁11
                If RadioButton壁11.Checked = False Then Exit Sub
                WorkStyle = 38
                If _isConfirmed = False Then WorkLineCount = LineCount
                _isConfirmed = True

                Group精密Box.Visible = True
                RadioButton壁11.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel3.Text = Messages.oxq()
                GoTo ts3

            Case (39) '壁12
                If RadioButton壁12.Checked = False Then Exit Sub
                WorkStyle = 39
                If _isConfirmed = False Then WorkLineCount = LineCount
                _isConfirmed = True

                Group精密Box.Visible = True
                RadioButton壁12.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel3.Text = Messages.oxr()
                GoTo ts3

            ' Cases 39 and 40 show the same Label3 message.
            Case (40) '壁13
                If RadioButton壁13.Checked = False Then Exit Sub
                WorkStyle = 40
                If _isConfirmed = False Then WorkLineCount = LineCount
                _isConfirmed = True

                Group精密Box.Visible = True
                RadioButton壁13.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel3.Text = Messages.oxr()
                GoTo ts3

            Case (41) '壁14
                If RadioButton壁14.Checked = False Then Exit Sub
                WorkStyle = 41
                If _isConfirmed = False Then WorkLineCount = LineCount
                _isConfirmed = True

                Group精密Box.Visible = True
                RadioButton壁14.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel3.Text = Messages.oxs()
                GoTo ts3

            Case (42) '壁15
                If RadioButton壁15.Checked = False Then Exit Sub
                WorkStyle = 42
                If _isConfirmed = False Then WorkLineCount = LineCount
                _isConfirmed = True

                Group精密Box.Visible = True
                RadioButton壁15.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel3.Text = Messages.oxt()
                GoTo ts3

            Case (43) '壁16
                If RadioButton壁16.Checked = False Then Exit Sub
                WorkStyle = 43
                If _isConfirmed = False Then WorkLineCount = LineCount
                _isConfirmed = True

                Group精密Box.Visible = True
                RadioButton壁16.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel3.Text = Messages.oxu()
                GoTo ts3

            Case (44) '壁17
                If RadioButton壁17.Checked = False Then Exit Sub
                WorkStyle = 44
                If _isConfirmed = False Then WorkLineCount = LineCount
                _isConfirmed = True

                Group精密Box.Visible = True
                RadioButton壁17.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel3.Text = Messages.oxv()
                GoTo ts3

            Case (45) '壁18
                If RadioButton壁18.Checked = False Then Exit Sub
                WorkStyle = 45
                If _isConfirmed = False Then WorkLineCount = LineCount
                _isConfirmed = True

                Group精密Box.Visible = True
                RadioButton壁18.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel3.Text = Messages.oxw()
                GoTo ts3

            Case (46) '壁19
                If RadioButton壁19.Checked = False Then Exit Sub
                WorkStyle = 46
                If _isConfirmed = False Then WorkLineCount = LineCount
                _isConfirmed = True


                Group精密Box.Visible = True
                RadioButton壁19.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel3.Text = Messages.oxx()
                GoTo ts3

            Case (47) '壁20
                If RadioButton壁20.Checked = False Then Exit Sub
                WorkStyle = 47
                If _isConfirmed = False Then WorkLineCount = LineCount
                _isConfirmed = True

                Group精密Box.Visible = True
                RadioButton壁20.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel3.Text = Messages.oxy()
                GoTo ts3

            ' The damping wall takes a fresh snapshot and clears _isConfirmed, so switching from
            ' it to a wall tool takes a new snapshot there.
            Case (48) '制震壁
                If RadioButton制震壁.Checked = False Then Exit Sub
                WorkStyle = 48
                WorkLineCount = LineCount
                _isConfirmed = False
                RadioButton制震壁.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel1.Text = Messages.oxz()
                ToolStripStatusLabel3.Text = Messages.oya()
                ' The damping wall fills and shows the result list directly, because it does not
                ' go through ts3.
                FillResultList()
                ' ListBox7 is shown after FillResultList, and the normal redraw follows after the
                ' Select.
                ListBox7.Visible = True


            ' The special-wall cases repeat the wall pattern exactly. WorkStyle 49 to 68 matches
            ' buttons A to T, and each has its own Label3 message.
            Case (49) '特殊A
                If RadioButton特殊A.Checked = False Then Exit Sub
                WorkStyle = 49
                If _isConfirmed = False Then WorkLineCount = LineCount
                _isConfirmed = True

                Group精密Box.Visible = True
                RadioButton特殊A.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel3.Text = Messages.oyb()
                GoTo ts3

            Case (50) '特殊B
                If RadioButton特殊B.Checked = False Then Exit Sub
                WorkStyle = 50
                If _isConfirmed = False Then WorkLineCount = LineCount
                _isConfirmed = True

                Group精密Box.Visible = True
                RadioButton特殊B.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel3.Text = Messages.oyc()
                GoTo ts3

            Case (51) '特殊C
                If RadioButton特殊C.Checked = False Then Exit Sub
                WorkStyle = 51
                If _isConfirmed = False Then WorkLineCount = LineCount
                _isConfirmed = True

                Group精密Box.Visible = True
                RadioButton特殊C.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel3.Text = Messages.oyd()
                GoTo ts3

            Case (52) '特殊D
                If RadioButton特殊D.Checked = False Then Exit Sub
                WorkStyle = 52
                If _isConfirmed = False Then WorkLineCount = LineCount
                _isConfirmed = True

                Group精密Box.Visible = True
                RadioButton特殊D.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel3.Text = Messages.oye()
                GoTo ts3

            Case (53) '特殊E
                If RadioButton特殊E.Checked = False Then Exit Sub
                WorkStyle = 53
                If _isConfirmed = False Then WorkLineCount = LineCount
                _isConfirmed = True

                Group精密Box.Visible = True
                RadioButton特殊E.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel3.Text = Messages.oyf()
                GoTo ts3

            Case (54) '特殊F
                If RadioButton特殊F.Checked = False Then Exit Sub
                WorkStyle = 54
                If _isConfirmed = False Then WorkLineCount = LineCount
                _isConfirmed = True

                Group精密Box.Visible = True
                RadioButton特殊F.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel3.Text = Messages.oyg()
                GoTo ts3

            Case (55) '特殊G
                If RadioButton特殊G.Checked = False Then Exit Sub
                WorkStyle = 55
                If _isConfirmed = False Then WorkLineCount = LineCount
                _isConfirmed = True

                Group精密Box.Visible = True
                RadioButton特殊G.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel3.Text = Messages.oyh()
                GoTo ts3

            Case (56) '特殊H
                If RadioButton特殊H.Checked = False Then Exit Sub
                WorkStyle = 56
                If _isConfirmed = False Then WorkLineCount = LineCount
                _isConfirmed = True

                Group精密Box.Visible = True
                RadioButton特殊H.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel3.Text = Messages.oyi()
                GoTo ts3

            Case (57) '特殊I
                If RadioButton特殊I.Checked = False Then Exit Sub
                WorkStyle = 57
                If _isConfirmed = False Then WorkLineCount = LineCount
                _isConfirmed = True

                Group精密Box.Visible = True
                RadioButton特殊I.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel3.Text = Messages.oyj()
                GoTo ts3

            Case (58) '特殊J
                If RadioButton特殊J.Checked = False Then Exit Sub
                WorkStyle = 58
                If _isConfirmed = False Then WorkLineCount = LineCount
                _isConfirmed = True

                Group精密Box.Visible = True
                RadioButton特殊J.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel3.Text = Messages.oyk()
                GoTo ts3

            Case (59) '特殊K
                If RadioButton特殊K.Checked = False Then Exit Sub
                WorkStyle = 59
                If _isConfirmed = False Then WorkLineCount = LineCount
                _isConfirmed = True

                Group精密Box.Visible = True
                RadioButton特殊K.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel3.Text = Messages.oyl()
                GoTo ts3

            Case (60) '特殊L
                If RadioButton特殊L.Checked = False Then Exit Sub
                WorkStyle = 60
                If _isConfirmed = False Then WorkLineCount = LineCount
                _isConfirmed = True

                Group精密Box.Visible = True
                RadioButton特殊L.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel3.Text = Messages.oym()
                GoTo ts3

            Case (61) '特殊M
                If RadioButton特殊M.Checked = False Then Exit Sub
                WorkStyle = 61
                If _isConfirmed = False Then WorkLineCount = LineCount
                _isConfirmed = True

                Group精密Box.Visible = True
                RadioButton特殊M.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel3.Text = Messages.oyn()
                GoTo ts3

            Case (62) '特殊N
                If RadioButton特殊N.Checked = False Then Exit Sub
                WorkStyle = 62
                If _isConfirmed = False Then WorkLineCount = LineCount
                _isConfirmed = True

                Group精密Box.Visible = True
                RadioButton特殊N.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel3.Text = Messages.oyo()
                GoTo ts3

            Case (63) '特殊O
                If RadioButton特殊O.Checked = False Then Exit Sub
                WorkStyle = 63
                If _isConfirmed = False Then WorkLineCount = LineCount
                _isConfirmed = True

                Group精密Box.Visible = True
                RadioButton特殊O.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel3.Text = Messages.oyp()
                GoTo ts3

            Case (64) '特殊P
                If RadioButton特殊P.Checked = False Then Exit Sub
                WorkStyle = 64
                If _isConfirmed = False Then WorkLineCount = LineCount
                _isConfirmed = True

                Group精密Box.Visible = True
                RadioButton特殊P.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel3.Text = Messages.oyq()
                GoTo ts3

            Case (65) '特殊Q
                If RadioButton特殊Q.Checked = False Then Exit Sub
                WorkStyle = 65
                If _isConfirmed = False Then WorkLineCount = LineCount
                _isConfirmed = True

                Group精密Box.Visible = True
                RadioButton特殊Q.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel3.Text = Messages.oyr()
                GoTo ts3

            Case (66) '特殊R
                If RadioButton特殊R.Checked = False Then Exit Sub
                WorkStyle = 66
                If _isConfirmed = False Then WorkLineCount = LineCount
                _isConfirmed = True

                Group精密Box.Visible = True
                RadioButton特殊R.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel3.Text = Messages.oys()
                GoTo ts3

            Case (67) '特殊S
                If RadioButton特殊S.Checked = False Then Exit Sub
                WorkStyle = 67
                If _isConfirmed = False Then WorkLineCount = LineCount
                _isConfirmed = True

                Group精密Box.Visible = True
                RadioButton特殊S.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel3.Text = Messages.oyt()
                GoTo ts3

            Case (68) '特殊T
                If RadioButton特殊T.Checked = False Then Exit Sub
                WorkStyle = 68
                If _isConfirmed = False Then WorkLineCount = LineCount
                _isConfirmed = True

                Group精密Box.Visible = True
                RadioButton特殊T.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel3.Text = Messages.oyu()
                GoTo ts3

            ' Triangle editing sets both status labels only in modes 0, 1, 3, 4, 6, 11 and 12.
            ' Modes 3, 4 and 6 share one Label3 message, and any other mode keeps the old status
            ' text.
            Case (110) ' 三角編集
                If RadioButton三角編集.Checked = False Then Exit Sub
                WorkStyle = 110
                _isConfirmed = False
                RadioButton三角編集.FlatStyle = FlatStyle.Popup

                ' Starts a new selection for triangle editing, clearing anything already picked.
                SentakuZumiChk = False
                If WorkSentakuSyile = 0 Then  '###50624
                    ToolStripStatusLabel1.Text = Messages.ouf()
                    ToolStripStatusLabel3.Text = Messages.oyv()
                ElseIf WorkSentakuSyile = 1 Then '###50622
                    ToolStripStatusLabel1.Text = Messages.qjn()
                    ToolStripStatusLabel3.Text = Messages.oyw()
                ElseIf WorkSentakuSyile = 3 Or WorkSentakuSyile = 4 Or WorkSentakuSyile = 6 Then
                    ToolStripStatusLabel1.Text = Messages.qjn()
                    ToolStripStatusLabel3.Text = Messages.oyx()
                ElseIf WorkSentakuSyile = 11 Then
                    ToolStripStatusLabel1.Text = Messages.qjn()
                    ToolStripStatusLabel3.Text = Messages.oyy()
                ElseIf WorkSentakuSyile = 12 Then
                    ToolStripStatusLabel1.Text = Messages.qjn()
                    ToolStripStatusLabel3.Text = Messages.oyz()
                End If

                ' The selection is reset so the next click starts a new one.
                _selectionStarted = False
                ' As with the delete tools, Back is disabled. Only the direction cases in mode 2
                ' can turn it on again in this handler.
                ToolStrip戻る.Enabled = False
                戻るToolStripMenuItem.Enabled = False
            Case (111) ' '計測
                If RadioButton計測.Checked = False Then Exit Sub
                WorkStyle = 111
                _isConfirmed = False
                RadioButton計測.FlatStyle = FlatStyle.Popup

                ToolStripStatusLabel1.Text = Messages.oza()
                ToolStripStatusLabel3.Text = Messages.ozb()
                ToolStrip戻る.Enabled = False
                戻るToolStripMenuItem.Enabled = False

                ' The measurement panel was already placed at main_bord's top-left corner above.
                ' Its label is cleared so no earlier measurement shows.
                Panel計測.Visible = True
                Label計測表示.Text = ""

            ' The second select tool only sets its status text and the highlight, then gets the
            ' normal redraw.
            Case (112) '選択2
                If RadioButton選択2.Checked = False Then Exit Sub
                WorkStyle = 112
                _isConfirmed = False
                RadioButton選択2.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel1.Text = Messages.ouk()
                ToolStripStatusLabel3.Text = Messages.ozc()

            Case (120) ' '床面積ライン
                If RadioButton床面積ライン.Checked = False Then Exit Sub
                WorkStyle = 120
                _isConfirmed = False

                RadioButton床面積ライン.FlatStyle = FlatStyle.Popup
                ' The status text is set only in modes 12 and 20. In any other mode Label1 and
                ' Label3 keep the previous mode's text.
                If WorkSentakuSyile = 12 Then
                    ' In modes 12 and 20, the tooltip text changes along with the status text.
                    ' Other modes keep the last tooltip set.
                    ToolTip1.SetToolTip(RadioButton床面積ライン, Messages.ozd()) '###70115
                    ToolStripStatusLabel3.Text = Messages.ozd()    '###70117
                    ToolStripStatusLabel1.Text = Messages.oxc()    '###70115                    
                ElseIf WorkSentakuSyile = 20 Then
                    ToolTip1.SetToolTip(RadioButton床面積ライン, Messages.oze())  '###70115   
                    ToolStripStatusLabel3.Text = Messages.oze() '###70117
                    ToolStripStatusLabel1.Text = Messages.oxc()    '###70115
                End If

            Case (121) ' '屋根面ライン

                If RadioButton屋根ライン.Checked = False Then Exit Sub
                WorkStyle = 121
                _isConfirmed = False

                RadioButton屋根ライン.FlatStyle = FlatStyle.Popup
                ' The roof-line case follows the floor-area-line case, with its own tooltip and
                ' Label3 text for modes 12 and 20.
                If WorkSentakuSyile = 12 Then
                    ToolTip1.SetToolTip(RadioButton屋根ライン, Messages.ozf()) '###70115
                    ToolStripStatusLabel3.Text = Messages.ozf()    '###70117
                    ToolStripStatusLabel1.Text = Messages.oxc()    '###70115
                ElseIf WorkSentakuSyile = 20 Then
                    ToolTip1.SetToolTip(RadioButton屋根ライン, Messages.ozg())  '###70115
                    ToolStripStatusLabel3.Text = Messages.ozg() '###70117
                    ToolStripStatusLabel1.Text = Messages.oxc()    '###70115
                End If

            ' The balcony and attic line cases set the same Label1 message in every mode and
            ' differ only in Label3.
            Case (122) ' 'バルライン
                If RadioButtonバルライン.Checked = False Then Exit Sub
                WorkStyle = 122
                _isConfirmed = False

                RadioButtonバルライン.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel3.Text = Messages.ozh()
                ToolStripStatusLabel1.Text = Messages.oxc()

            Case (123) ' '小屋裏ライン
                If RadioButton小屋裏ライン.Checked = False Then Exit Sub
                WorkStyle = 123
                _isConfirmed = False

                RadioButton小屋裏ライン.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel3.Text = Messages.ozi()
                ToolStripStatusLabel1.Text = Messages.oxc()

            Case (124) '外壁ライン
                If RadioButton外壁ライン.Checked = False Then Exit Sub
                WorkStyle = 124
                _isConfirmed = False
                RadioButton外壁ライン.FlatStyle = FlatStyle.Popup
                ' Outer and inner wall lines set their status only in modes 13 and 20. Both share
                ' the same Label3 message in mode 20.
                If WorkSentakuSyile = 13 Then
                    ToolStripStatusLabel3.Text = Messages.ozj() '###70117
                    ToolStripStatusLabel1.Text = Messages.nuj() '###70117
                ElseIf WorkSentakuSyile = 20 Then
                    ToolStripStatusLabel3.Text = Messages.ozk() '###70117
                    ToolStripStatusLabel1.Text = Messages.nuj() '###70117
                End If


            Case (125) '内壁ライン
                If RadioButton内壁ライン.Checked = False Then Exit Sub
                WorkStyle = 125
                _isConfirmed = False
                RadioButton内壁ライン.FlatStyle = FlatStyle.Popup
                If WorkSentakuSyile = 13 Then
                    ToolStripStatusLabel3.Text = Messages.ozl() '###70117
                    ToolStripStatusLabel1.Text = Messages.nuj() '###70117
                ElseIf WorkSentakuSyile = 20 Then
                    ToolStripStatusLabel3.Text = Messages.ozk() '###70117
                    ToolStripStatusLabel1.Text = Messages.nuj() '###70117
                End If

            Case (300)
                If RadioButton境界線.Checked = False Then Exit Sub
                WorkStyle = 300
                _isConfirmed = False
                RadioButton境界線.FlatStyle = FlatStyle.Popup
                ToolStripStatusLabel3.Text = Messages.ozm()    '###70117
                ToolStripStatusLabel1.Text = Messages.nuj()
                表示座標範囲線表示ToolStripMenuItem.Checked = True
                表示座標範囲線表示ToolStripMenuItem.Enabled = False



        End Select

        ' _skipRedraw is a one-shot flag. It suppresses one redraw and then clears itself.
        If _skipRedraw = True Then
            ' Clearing the flag here means only one redraw is skipped. The next switch that ends
            ' at this point redraws again.
            _skipRedraw = False
        Else
            GamenSaihyoji()
        End If

        ' This focus call runs after the SaisyoChk focus logic, so on this path main_bord ends up
        ' with focus even when sub_bord was focused above.
        main_bord.Focus()
        Cursor.Current = Cursors.Default
        ' This Exit Sub keeps the cases that fall out of the Select from running the ts3 block
        ' below.
        Exit Sub

' Only wall, special-wall and auxiliary-line tools reach this label. Because they jump here, they
' skip the redraw above, so case 0 redraws for itself only when it turns auxiliary lines on.
' WorkStyle 0 skips the opening and result-list setup, but still gets the flag resets and status
' text below.
ts3:    If WorkStyle <> 0 Then

            ' The fine-opening group stays hidden whenever TaiShindanKOHO is 2.
            If TaiShindanKOHO = 2 Then
                ' Group精密開口 is shown for any TaiShindanKOHO other than 2, including 0 and 1.
                Group精密開口.Visible = False
            Else
                Group精密開口.Visible = True
            End If

            ' When fine-opening input is on, UpdateWallMatchFlag may set _openingCancelled. In
            ' that case the user is told, and input falls back to no openings.
            If Radio精密開口有.Checked = True Then

                ' UpdateWallMatchFlag runs only when fine openings are on, so _openingCancelled is
                ' read only when it has just been updated.
                UpdateWallMatchFlag()

                If _openingCancelled = True Then
                    MessageBox.Show(Messages.kxo(), Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Information)   '###51216
                    ' Checking the no-openings option clears the fine-openings choice, so later
                    ' wall switches skip this check until it is turned on again.
                    Radio精密開口無.Checked = True
                End If
            End If

            ' The result list is filled before it is shown, so ListBox7 never appears with the
            ' previous mode's contents.
            FillResultList()
            ListBox7.Visible = True
        End If

        ' These flags are cleared on the ts3 path for the auxiliary-line tool as well, since the
        ' WorkStyle test above does not cover these lines.
        TansenSakujoChk = False
        EriaSerchChk = False

        ' This overwrites any Label1 text set in the case above.
        ToolStripStatusLabel1.Text = Messages.nuj()
        ' On the ts3 path no redraw happens here. The only redraw is the one case 0 makes when it
        ' turns auxiliary lines on.
        main_bord.Focus()
        Cursor.Current = Cursors.Default
    End Sub

End Class
End Namespace
