' Reconfigures the drawing form whenever one of the fourteen input-mode radio buttons changes
' state. Each call first returns the shared controls to a neutral layout: it hides tool buttons,
' context-menu items and labels, re-enables the snap options, resets the display checks and runs
' ProcessCadData. A Select Case on a property of the sender, read by name through CallByName with
' Messages.ilo, then shows and places the tools for the one mode whose button is checked and
' records that mode in SharedState.WorkSentakuSyile. Last, GamenSaihyoji redraws, and for value 2
' a brace legend is chosen from WallUsageDisplay.
Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles all fourteen mode buttons, so it runs for a button losing its check as well as for
    ''' the one gaining it. The common reset before the Select Case runs on both calls. A case with
    ''' a guard exits when its own button is unchecked, which leaves GroupBox2 hidden and the wait
    ''' cursor set until the checked button's call completes. The locals i, ipp and wPas2 serve only
    ''' the SinData and CadData scans and the Dir lookup below.
    ''' </summary>
    Private Sub InputMode_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RadioButton耐力壁線.CheckedChanged, RadioButton床剛性.CheckedChanged, RadioButton面積ライン.CheckedChanged, RadioButton壁長ライン.CheckedChanged, RadioButton通り芯入力.CheckedChanged, RadioButton部屋線消去.CheckedChanged, RadioButton小屋裏物置.CheckedChanged, RadioButton柱入力.CheckedChanged, RadioButton梁入力.CheckedChanged, RadioButton準耐力壁.CheckedChanged, RadioButton床面積入力.CheckedChanged, RadioButtonバルコニー.CheckedChanged, RadioButton壁入力.CheckedChanged, RadioButton床入力.CheckedChanged
        Dim i As Integer
        Dim ipp As Integer
        Dim wPas2 As String

        ' While ToolStrip概要 is checked, mode buttons change state without any reconfiguration. The
        ' full layout is applied only on a later change made after it is unchecked.
        If ToolStrip概要.Checked = True Then Exit Sub

        ' The cursor goes back to Default only in the last step. Any early Exit Sub inside a case
        ' skips that restore.
        Cursor.Current = Cursors.WaitCursor

        ' GroupBox2 stays hidden while its buttons are hidden and moved, and becomes visible again
        ' only at the end. Its fixed width of 55 is what Case 2 adds to GroupBox2.Left when it
        ' puts Group精密Box beside the box.
        GroupBox2.Visible = False
        GroupBox2.Width = 55
        ' ToolStripＲ階 is disabled on every switch, and only Case 13 enables it again.
        ToolStripＲ階.Enabled = False

        ' The area-line and wall-length-line modes disable the result and axis-frame buttons. In
        ' every other mode results are enabled, and the three axis-frame buttons are enabled only
        ' when Radio枠組工法 is unchecked. With 枠組工法 checked they keep whatever state they already
        ' had, although Case 11 later disables them explicitly.
        If RadioButton面積ライン.Checked = True Or RadioButton壁長ライン.Checked = True Then
            ToolStrip計算結果.Enabled = False
            ToolStripＸ方向軸組.Enabled = False
            YAxisFrameButton.Enabled = False
            ToolStrip斜め軸組.Enabled = False
        Else
            ToolStrip計算結果.Enabled = True
            If Radio枠組工法.Checked = False Then
                ToolStripＸ方向軸組.Enabled = True
                YAxisFrameButton.Enabled = True
                ToolStrip斜め軸組.Enabled = True
            End If
        End If
        ' Each switch clears the undo entry points and _isConfirmed, so no undo or confirmation
        ' carries over from the previous mode.
        ToolStrip戻る.Enabled = False
        戻るToolStripMenuItem.Enabled = False
        _isConfirmed = False

        ' Case 6 repeats this same copy after it has checked 補助線.
        StructuralCalc.SharedState.WorkLineCount = StructuralCalc.SharedState.LineCount '補助線を消すため
        ' All coordinate labels start visible. Cases 3 and 7 hide the D pair again, and Case 11
        ' hides the D pair as well.
        LabelＸ座標題.Visible = True
        LabelＹ座標題.Visible = True
        LabelＸ座標D題.Visible = True '=====130
        LabelＹ座標D題.Visible = True '=====130
        LabelＸ座標D.Visible = True '=====130
        LabelＹ座標D.Visible = True '=====130
        LabelＸ座標.Visible = True
        LabelＹ座標.Visible = True


        ' Six modes hide the wall-amount labels, and the rest start with them visible. Cases 1 and
        ' 5 then retitle the X label with Messages.ozq and hide the Y pair, while Case 2 retitles
        ' both titles. Case 11 hides all four labels even though it falls in the visible branch
        ' here.
        If RadioButton面積ライン.Checked = True Or RadioButton壁長ライン.Checked = True _
        Or RadioButton柱入力.Checked = True Or RadioButton梁入力.Checked = True _
        Or RadioButton部屋線消去.Checked = True Or RadioButton通り芯入力.Checked = True Then
            Label壁量Ｘ題.Visible = False
            Label壁量Ｙ題.Visible = False
            Label壁量Ｘ.Visible = False
            Label壁量Ｙ.Visible = False
        Else
            Label壁量Ｘ題.Visible = True
            Label壁量Ｙ題.Visible = True
            Label壁量Ｘ.Visible = True
            Label壁量Ｙ.Visible = True
        End If

        ' All seven snap options are re-enabled on every switch. No case disables them again in
        ' this handler.
        RadioButtonグリッド.Enabled = True
        RadioButtonフリー.Enabled = True
        RadioButton端点.Enabled = True
        RadioButton交点.Enabled = True
        RadioButton線上点.Enabled = True
        RadioButton直角点.Enabled = True
        RadioButton中点.Enabled = True

        ' The reference-drawing form is closed only when ReferenceDrawing is exactly 100 and
        ' SankoFormChk is True. With any other ReferenceDrawing value the form is left open.
        If StructuralCalc.SharedState.ReferenceDrawing = 100 And StructuralCalc.SharedState.SankoFormChk = True Then
            My.Forms.SankozuSansyo.Close()
        End If

        ' This runs only while Kaidate is below 2, SinCount is above 0 and the hardware-list
        ' button is still hidden. Once the button is shown, this block is skipped on later
        ' switches, so the five modes below do not hide it here; Cases 11, 13 and 14 hide it
        ' themselves.
        If StructuralCalc.SharedState.Kaidate < 2 And StructuralCalc.SharedState.SinCount > 0 And Button接合金物一覧.Visible = False Then
            For i = 1 To StructuralCalc.SharedState.SinCount
                ' The scan stops at the first row whose column 7 equals 2. If no row in
                ' 1..SinCount has that value, control jumps past the visibility logic. For
                ' example, SinCount 3 with SinData(2, 7) = 2 reaches the mode test on the second
                ' row.
                If StructuralCalc.SharedState.SinData(i, 7) = 2 Then GoTo Label_composeview
            Next i
            GoTo Label_viewNO
Label_composeview:
            ' When a row with code 2 exists, the hardware-list button stays hidden in the five
            ' listed modes. In any other mode it is shown, but only when Radio枠組工法 is unchecked.
            If RadioButton耐力壁線.Checked = True Or RadioButton準耐力壁.Checked = True _
           Or RadioButton床剛性.Checked = True Or RadioButton面積ライン.Checked = True _
            Or RadioButton壁長ライン.Checked = True Then
                Button接合金物一覧.Visible = False
            Else
                If Radio枠組工法.Checked = False Then Button接合金物一覧.Visible = True
            End If
        End If
Label_viewNO:

        ' The D-coordinate captions come back to their Messages texts, and both values show
        ' Messages.П until new coordinates are written. The Y value is also forced back to black.
        LabelＸ座標D題.Text = StructuralCalc.Messages.ozn  'X座標D=====130
        LabelＹ座標D題.Text = StructuralCalc.Messages.ozo  'Y座標D=====130
        LabelＸ座標D.Text = StructuralCalc.Messages.П '=====130
        LabelＹ座標D.Text = StructuralCalc.Messages.П '=====130

        LabelＹ座標D.ForeColor = Color.Black


        ' When WorkStyle is 4 or 5 and status label 1 still shows Messages.oto, the pending lines
        ' are committed and the attribute-move panel is hidden. This happens before ProcessCadData
        ' runs on the data. Cases 6 and 7 overwrite that status label later in the call.
        If (StructuralCalc.SharedState.WorkStyle = 4 Or StructuralCalc.SharedState.WorkStyle = 5) And ToolStripStatusLabel1.Text = StructuralCalc.Messages.oto Then
            CommitPendingLines()
            Panel属性移動.Visible = False
        End If

        ' The measuring panel and two menu separators are hidden by default. Each case that shows
        ' its own delete items turns separator 14 back on, and Cases 13 and 14 also show separator
        ' 33.
        Panel計測.Visible = False
        ToolStripSeparator14.Visible = False  'ｾﾊﾟﾚｰﾀｰ９
        ToolStripSeparator33.Visible = False  'ｾﾊﾟﾚｰﾀｰ7

        四角床全削除ToolStripMenuItem.Visible = False
        三角床全削除ToolStripMenuItem.Visible = False
        小屋裏物置全削除ToolStripMenuItem.Visible = False
        単柱全削除ToolStripMenuItem.Visible = False
        通し柱全削除ToolStripMenuItem.Visible = False
        出隅柱全削除ToolStripMenuItem.Visible = False
        梁全削除ToolStripMenuItem.Visible = False
        垂壁全削除ToolStripMenuItem.Visible = False
        耐力壁全削除ToolStripMenuItem.Visible = False
        制震金全削除ToolStripMenuItem.Visible = False
        斜め壁削除ToolStripMenuItem.Visible = False
        通り芯全削除ToolStripMenuItem.Visible = False
        通り芯一括作成ToolStripMenuItem.Visible = False
        通芯任意一括ToolStripMenuItem.Visible = False
        通芯座標一括ToolStripMenuItem.Visible = False

        部屋線消去全削除ToolStripMenuItem.Visible = False
        床剛性全削除ToolStripMenuItem.Visible = False
        火打全削除ToolStripMenuItem.Visible = False
        室名リストの修正ToolStripMenuItem.Visible = False
        Ｌ１１階中柱２階出隅柱ToolStripMenuItem.Visible = False


        面積ライン削除ToolStripMenuItem.Visible = False
        壁長ライン削除ToolStripMenuItem.Visible = False
        階高変更低減ToolStripMenuItem.Visible = False  '============121 去
        階高低減内容クリアToolStripMenuItem.Visible = False  '============121 去
        階高変更低減一覧ToolStripMenuItem.Visible = False  '============121 去
        ' The auxiliary-line menu group is visible by default. Cases 6 and 7 hide it again.
        ToolStripSeparator13.Visible = True  'ｾﾊﾟﾚｰﾀｰ6
        補助線全削除ToolStripMenuItem.Visible = True
        補助線延長ToolStripMenuItem.Visible = True
        補助線連結ToolStripMenuItem.Visible = True
        補助線延長ToolStripMenuItem.Enabled = True

        補助線連結ToolStripMenuItem.Enabled = True
        原点移動ToolStripMenuItem.Enabled = True
        ' Origin moves and two-point moves are always available after a switch, while 前に戻す is
        ' disabled.
        MoveTwoPointsMenu.Enabled = True
        前に戻すToolStripMenuItem.Enabled = False
        ' The floor and floor-rigidity display items are hidden by default. Cases 1 and 5 show the
        ' first two, and Case 11 shows all except 床入力時塗床表示.
        ToolStripSeparator30.Visible = False '床剛性
        床小屋裏床剛性入力時柱壁表示ToolStripMenuItem.Visible = False '床剛性
        床入力時塗床表示ToolStripMenuItem.Visible = False '床剛性
        床剛性範囲下地塗ToolStripMenuItem.Visible = False '床剛性
        床剛性一覧表ToolStripMenuItem.Visible = False '床剛性
        ' The wall-display items are hidden by default. Only Case 2 shows them, and it shows 劣化表示
        ' only when TaiShindan is 2.
        ToolStripSeparator31.Visible = False '壁線
        標準壁表示ToolStripMenuItem.Visible = False '壁線
        改修壁表示ToolStripMenuItem.Visible = False '壁線
        接合部表示ToolStripMenuItem.Visible = False '壁線
        基礎表示ToolStripMenuItem.Visible = False '壁線
        劣化表示ToolStripMenuItem.Visible = False '壁線
        斜め壁表示ToolStripMenuItem.Visible = False '壁線
        横架材上端高ToolStripMenuItem.Visible = False '壁線
        筋かい内法補正ToolStripMenuItem.Visible = False '壁線
        面材高補正ToolStripMenuItem.Visible = False '壁線
        ToolStripSeparator28.Visible = False
        壁仕様接合ToolStripMenuItem.Visible = False '壁指定
        壁仕様精密窓掃出ToolStripMenuItem.Visible = False '壁指定
        壁仕様ToolStripMenuItem.Visible = False '壁指定
        壁基準ToolStripMenuItem.Visible = False '壁指定
        壁算定ToolStripMenuItem.Visible = False '壁指定
        ' 壁倍率 is hidden here only when KanaKeisanCHK is 1, and Case 2 shows it under the same
        ' condition. With any other value, this handler does not touch its visibility.
        If StructuralCalc.SharedState.KanaKeisanCHK = 1 Then
            壁倍率ToolStripMenuItem.Visible = False
        End If
        Ta壁端柱ToolStripMenuItem.Visible = False '壁指定
        ToolStripSeparator29.Visible = False
        耐力壁配置確認ToolStripMenuItem.Visible = False '耐力壁
        直下壁柱ToolStripMenuItem.Visible = False '耐力壁
        ToolStripSeparator36.Visible = False
        筋かい方向表示ToolStripMenuItem.Visible = False '耐力壁

        サブパネルToolStripMenuItem.Visible = False '耐力壁
        ToolStripSeparator42.Visible = False
        壁入替ToolStripMenuItem.Visible = False
        ToolStripSeparator41.Visible = False
        金物平面表示ToolStripMenuItem.Visible = False
        金物Ｎ値平面表示ToolStripMenuItem.Visible = False
        金物い平面表示無ToolStripMenuItem.Visible = False
        金物数量一覧ToolStripMenuItem.Visible = False
        ToolStripSeparator32.Visible = False
        接合部仕様ToolStripMenuItem.Visible = False

        ' These two tooltips are restored on every switch. Cases 6 and 7 replace the 補助線 tooltip,
        ' and Case 7 also replaces the 選択 tooltip.
        ToolTip1.SetToolTip(RadioButton補助線, StructuralCalc.Messages.lwd)
        ToolTip1.SetToolTip(RadioButton選択, StructuralCalc.Messages.ozp)

        ToolStrip1.Enabled = True

        ' Area-line and wall-length-line modes move 単線削除, 平行複写 and 選択. Their default positions
        ' are restored here on every switch, before any case places them again.
        RadioButtonエリア削除.Top = 33
        RadioButton選択.Left = 27
        RadioButton選択.Top = 10

        RadioButton平行複写.Left = 4
        RadioButton平行複写.Top = 79

        RadioButton単線削除.Top = 33
        RadioButton単線削除.Left = 4
        ' 選択 and 選択2 are re-enabled here because Case 4 with TaiShindanKOHO 2, and Case 14,
        ' disable them.
        RadioButton選択.Enabled = True
        RadioButton選択2.Enabled = True
        RadioButton選択.Enabled = True
        ' KekkaFormChk is cleared, ProcessCadData runs and _modeSwitchDone is set on every call
        ' that passes the ToolStrip概要 check. That includes the call for a button being unchecked.
        ' All of this happens before the tool buttons are hidden and before WorkSentakuSyile is
        ' updated for the new mode.
        StructuralCalc.SharedState.KekkaFormChk = 0
        ProcessCadData()
        _modeSwitchDone = True

        ' All fourteen mode buttons go back to Standard. The matching case then sets its own
        ' button to Popup to mark the active mode. 床面積入力, バルコニー, 準耐力壁 and 耐力壁線 have no guarded
        ' case, so this handler leaves them Standard.
        RadioButton床入力.FlatStyle = FlatStyle.Standard
        RadioButton壁入力.FlatStyle = FlatStyle.Standard
        RadioButton柱入力.FlatStyle = FlatStyle.Standard
        RadioButton梁入力.FlatStyle = FlatStyle.Standard
        RadioButton小屋裏物置.FlatStyle = FlatStyle.Standard
        RadioButton部屋線消去.FlatStyle = FlatStyle.Standard
        RadioButton通り芯入力.FlatStyle = FlatStyle.Standard
        RadioButton床面積入力.FlatStyle = FlatStyle.Standard
        RadioButtonバルコニー.FlatStyle = FlatStyle.Standard
        RadioButton準耐力壁.FlatStyle = FlatStyle.Standard
        RadioButton床剛性.FlatStyle = FlatStyle.Standard
        RadioButton耐力壁線.FlatStyle = FlatStyle.Standard
        RadioButton面積ライン.FlatStyle = FlatStyle.Standard
        RadioButton壁長ライン.FlatStyle = FlatStyle.Standard

        ' Every tool button in GroupBox2 is hidden. Each case then shows only its own set and may
        ' move those buttons.
        RadioButton補助線.Visible = False
        RadioButton単線削除.Visible = False
        RadioButtonエリア削除.Visible = False
        RadioButton四角床.Visible = False
        RadioButton移動.Visible = False
        RadioButton複写.Visible = False
        RadioButton選択.Visible = False
        RadioButton三角床.Visible = False
        RadioButton壁01.Visible = False
        RadioButton壁02.Visible = False
        RadioButton壁03.Visible = False
        RadioButton壁04.Visible = False
        RadioButton壁05.Visible = False
        RadioButton壁06.Visible = False
        RadioButton壁07.Visible = False
        RadioButton壁08.Visible = False
        RadioButton壁09.Visible = False
        RadioButton壁10.Visible = False
        RadioButton壁11.Visible = False
        RadioButton壁12.Visible = False
        RadioButton壁13.Visible = False
        RadioButton壁14.Visible = False
        RadioButton壁15.Visible = False
        RadioButton壁16.Visible = False
        RadioButton壁17.Visible = False
        RadioButton壁18.Visible = False
        RadioButton壁19.Visible = False
        RadioButton壁20.Visible = False

        RadioButton平行複写.Visible = False
        RadioButton単柱.Visible = False
        RadioButton梁配置.Visible = False
        XDirection.Visible = False
        YDirection.Visible = False
        RadioButton通し柱.Visible = False
        RadioButton出隅柱.Visible = False

        RadioButton準壁1.Visible = False
        RadioButton準壁2.Visible = False
        RadioButton準壁3.Visible = False
        RadioButton準壁4.Visible = False
        RadioButton準壁5.Visible = False
        RadioButton準壁6.Visible = False

        RadioButton多角入力.Visible = False
        RadioButton火打.Visible = False
        RadioButton耐壁線.Visible = False
        RadioButton特殊壁.Visible = False

        RadioButton数値入力.Visible = False
        RadioButton制震金具.Visible = False
        RadioButton垂れ壁.Visible = False
        RadioButton垂腰壁.Visible = False
        RadioButton制震壁.Visible = False

        RadioButton特殊A.Visible = False
        RadioButton特殊B.Visible = False
        RadioButton特殊C.Visible = False
        RadioButton特殊D.Visible = False
        RadioButton特殊E.Visible = False
        RadioButton特殊F.Visible = False
        RadioButton特殊G.Visible = False
        RadioButton特殊H.Visible = False
        RadioButton特殊I.Visible = False
        RadioButton特殊J.Visible = False
        RadioButton特殊K.Visible = False
        RadioButton特殊L.Visible = False
        RadioButton特殊M.Visible = False
        RadioButton特殊N.Visible = False
        RadioButton特殊O.Visible = False
        RadioButton特殊P.Visible = False
        RadioButton特殊Q.Visible = False
        RadioButton特殊R.Visible = False
        RadioButton特殊S.Visible = False
        RadioButton特殊T.Visible = False
        RadioButton三角編集.Visible = False
        RadioButton計測.Visible = False
        RadioButton選択2.Visible = False
        Button通り芯一括.Visible = False

        RadioButton境界線.Visible = False

        RadioButton床面積ライン.Visible = False
        RadioButton屋根ライン.Visible = False
        RadioButtonバルライン.Visible = False
        RadioButton小屋裏ライン.Visible = False
        RadioButton外壁ライン.Visible = False
        RadioButton内壁ライン.Visible = False

        RadioButton平行複写.Left = 4
        RadioButton平行複写.Top = 79
        RadioButtonエリア削除.Top = 33
        ' The room-name list is hidden by default. Only Case 1 can show it again, and only when
        ' 四角床 was already checked.
        List室名一覧.Visible = False
        GroupBox1.Visible = True

        ' Processes queued window messages so the hidden controls repaint before the mode layout
        ' is applied. Other event handlers can run during this call.
        System.Windows.Forms.Application.DoEvents()

        ' The upper/lower-floor panel is disabled by default. Case 1 enables it when バックデータ表示 is
        ' checked, and Case 2 enables it when Kaidate is above 0.
        Panel上下階枠.Enabled = False
        Group原点.Visible = False
        ' The brace table is hidden here, and its menu items are disabled. After the Select Case,
        ' the wall mode may show the table again depending on WallUsageDisplay and サブパネル.
        Panel筋かい表.Visible = False '耐力壁サブパネル用

        サブパネルToolStripMenuItem.Enabled = False '耐力壁サブパネル用
        筋かい方向表示ToolStripMenuItem.Enabled = False '耐力壁サブパネル用

        壁仕様接合ToolStripMenuItem.Enabled = False '壁指定
        壁仕様ToolStripMenuItem.Enabled = False '壁指定
        壁基準ToolStripMenuItem.Enabled = False '壁指定
        壁算定ToolStripMenuItem.Enabled = False '壁指定
        壁倍率ToolStripMenuItem.Enabled = False '壁指定
        Ta壁端柱ToolStripMenuItem.Enabled = False '壁指定
        壁仕様精密窓掃出ToolStripMenuItem.Enabled = False '壁指定

        ' WallUsageDisplay is reset to 0 with 標準壁表示 as the only checked display item. The
        ' wall-mode legend choice after the Select Case therefore starts from 0, unless a handler
        ' run since then has changed it.
        Button壁表示切替.Visible = False ' 壁入力時
        Group精密Box.Visible = False
        StructuralCalc.SharedState.WallUsageDisplay = 0
        標準壁表示ToolStripMenuItem.Checked = True
        改修壁表示ToolStripMenuItem.Checked = False
        接合部表示ToolStripMenuItem.Checked = False
        基礎表示ToolStripMenuItem.Checked = False
        劣化表示ToolStripMenuItem.Checked = False
        斜め壁表示ToolStripMenuItem.Checked = False
        筋かい内法補正ToolStripMenuItem.Checked = False
        面材高補正ToolStripMenuItem.Checked = False
        横架材上端高ToolStripMenuItem.Checked = False

        標準壁表示ToolStripMenuItem.Enabled = False
        改修壁表示ToolStripMenuItem.Enabled = False
        接合部表示ToolStripMenuItem.Enabled = False
        基礎表示ToolStripMenuItem.Enabled = False
        劣化表示ToolStripMenuItem.Enabled = False
        斜め壁表示ToolStripMenuItem.Enabled = False
        ToolStripSeparator36.Visible = False
        筋かい内法補正ToolStripMenuItem.Enabled = False
        面材高補正ToolStripMenuItem.Enabled = False
        床剛性範囲下地塗ToolStripMenuItem.Enabled = False
        床剛性一覧表ToolStripMenuItem.Enabled = False
        直下壁柱ToolStripMenuItem.Checked = False '耐力壁
        直下壁柱ToolStripMenuItem.Enabled = False '耐力壁

        ' _isFullscreen is True only while 当階 is being checked, so any handler that reads it
        ' during that change sees True. Afterwards it is False.
        _isFullscreen = True
        RadioButton当階.Checked = True
        _isFullscreen = False

        ' The property named by Messages.ilo is read from the sender at run time. Values 1 to 7,
        ' 11, 13 and 14 have setup code, values 8 to 10 do nothing, and any other value skips
        ' straight to the redraw.
        Select Case CallByName(eventSender, StructuralCalc.Messages.ilo, CallType.Get)

            Case 1
                ' Each guarded case exits when its own button is unchecked. Because of this, the
                ' call raised for the button that lost its check does none of the mode setup and
                ' none of the final steps.
                If RadioButton床入力.Checked = False Then
                    Exit Sub
                End If
                ' Each case records its mode in WorkSentakuSyile with its own number. Case 1
                ' stores 0, Case 2 stores 1, Case 7 stores 2, Cases 3 and 4 store 3 and 4, Case 5
                ' stores 6, Case 6 stores 7, Case 11 stores 11, Case 13 stores 12 and Case 14
                ' stores 13.
                StructuralCalc.SharedState.WorkSentakuSyile = 0

                ToolStripStatusLabel2.Text = StructuralCalc.Messages.nmz

                RadioButton床入力.FlatStyle = FlatStyle.Popup

                ' Floor input shows the square- and triangle-floor delete items, the room-list
                ' editor and the floor display items.
                ToolStripSeparator14.Visible = True '＝＝＝＝＝＝＝＝＝130
                四角床全削除ToolStripMenuItem.Visible = True
                三角床全削除ToolStripMenuItem.Visible = True
                室名リストの修正ToolStripMenuItem.Visible = True
                ToolStripSeparator30.Visible = True
                床小屋裏床剛性入力時柱壁表示ToolStripMenuItem.Visible = True
                床入力時塗床表示ToolStripMenuItem.Visible = True

                ' In floor mode only the X wall-amount title is kept, retitled with Messages.ozq.
                ' The Y pair and all score labels are hidden.
                Label壁量Ｘ題.Text = StructuralCalc.Messages.ozq
                Label壁量Ｙ題.Visible = False
                Label壁量Ｙ.Visible = False
                Label評点X.Visible = False
                Label評点表X.Visible = False
                Label評点Y.Visible = False
                Label評点表Y.Visible = False

                RadioButton補助線.Visible = True
                RadioButton単線削除.Visible = True

                RadioButton四角床.Visible = True
                RadioButton移動.Visible = True
                RadioButton複写.Visible = True
                RadioButton選択.Visible = True
                RadioButton三角床.Visible = True
                RadioButton平行複写.Visible = True
                RadioButton数値入力.Visible = True
                RadioButton三角編集.Visible = True
                RadioButton計測.Visible = True
                RadioButton境界線.Visible = True

                ' 四角床 and 三角床 share Top 125. The 単線削除 and 平行複写 positions come from the defaults
                ' restored before the case.
                RadioButton四角床.Top = 125
                RadioButton三角床.Top = 125

                RadioButton数値入力.Top = 102
                RadioButton三角編集.Top = 33
                RadioButton三角編集.Left = 27
                RadioButton計測.Top = 79
                RadioButton計測.Left = 27

                RadioButton境界線.Top = 102
                RadioButton境界線.Left = 4

                ToolTip1.SetToolTip(RadioButton単線削除, StructuralCalc.Messages.ozr)
                ToolTip1.SetToolTip(RadioButton数値入力, StructuralCalc.Messages.kzq)
                ToolTip1.SetToolTip(RadioButton三角編集, StructuralCalc.Messages.ozs)
                ToolTip1.SetToolTip(RadioButton四角床, StructuralCalc.Messages.ldl)


                ' The room list sits 3 below GroupBox2 and fills the space down to the bottom of
                ' main_bord, or down to 3 above the hardware-list button when that button is
                ' shown. For example, with GroupBox2.Top 10 the list top is 10+153+3 = 166. With
                ' main_bord spanning 0 to 600 the height is 434. With the button at Top 500 the
                ' height is 500−166−3 = 331.
                GroupBox2.Height = 153
                List室名一覧.Top = GroupBox2.Top + GroupBox2.Height + 3
                If Button接合金物一覧.Visible = False Then
                    List室名一覧.Height = main_bord.Top + main_bord.Height - List室名一覧.Top
                Else
                    List室名一覧.Height = Button接合金物一覧.Top - List室名一覧.Top - 3
                End If


                ' When 四角床 is already checked, the room list appears only if Saisyo1Chk is False
                ' and Dir finds a file in KihonFolder matching Messages.RoomNameFile. Dir returns "" when
                ' nothing matches. Otherwise 四角床 is checked here, which raises its own
                ' CheckedChanged, and this branch does not show the list.
                If RadioButton四角床.Checked = True Then
                    wPas2 = Dir(StructuralCalc.SharedState.KihonFolder & StructuralCalc.Messages.RoomNameFile, FileAttribute.Normal)
                    If StructuralCalc.SharedState.Saisyo1Chk = False And wPas2 <> "" Then
                        List室名一覧.Visible = True
                    End If
                Else
                    RadioButton四角床.Checked = True
                End If

                ' Status label 3 shows the 四角床 text in both branches above, whichever way 四角床
                ' became checked.
                ToolStripStatusLabel3.Text = StructuralCalc.Messages.ldl

                RadioButton多角入力.Visible = False

                ' Messages are pumped again after 四角床 may have raised its own CheckedChanged, and
                ' before the panel and 補助線 enable states are set.
                System.Windows.Forms.Application.DoEvents()

                ' The upper/lower-floor panel, disabled during the reset, is enabled in floor mode
                ' only while バックデータ表示 is checked.
                If バックデータ表示ToolStripMenuItem.Checked = True Then Panel上下階枠.Enabled = True
                ' 補助線 follows the 補助線表示 menu check. In Cases 1, 2, 11 and 13, 三角編集 is enabled
                ' regardless, while Cases 3, 4 and 5 tie it to the same check.
                If 補助線表示ToolStripMenuItem.Checked = False Then
                    RadioButton補助線.Enabled = False
                Else
                    RadioButton補助線.Enabled = True
                End If

                RadioButton三角編集.Enabled = True

            Case 2

                ' The wall-input case, value 2, is the only one followed by the extra legend
                ' handling after the Select Case.
                If RadioButton壁入力.Checked = False Then
                    Exit Sub
                End If

                StructuralCalc.SharedState.WorkSentakuSyile = 1

                ToolStripStatusLabel2.Text = StructuralCalc.Messages.ozt

                RadioButton壁入力.FlatStyle = FlatStyle.Popup

                ToolStripSeparator14.Visible = True    'ｾﾊﾟﾚｰﾀｰ７

                耐力壁全削除ToolStripMenuItem.Visible = True
                斜め壁削除ToolStripMenuItem.Visible = True
                ' The L11 item appears only when KanaKeisanCHK is 1. The reset step always hides
                ' it.
                If StructuralCalc.SharedState.KanaKeisanCHK = 1 Then
                    Ｌ１１階中柱２階出隅柱ToolStripMenuItem.Visible = True
                End If
                ToolStripSeparator31.Visible = True
                標準壁表示ToolStripMenuItem.Visible = True
                改修壁表示ToolStripMenuItem.Visible = True
                接合部表示ToolStripMenuItem.Visible = True
                基礎表示ToolStripMenuItem.Visible = True
                ' 劣化表示 becomes visible only when TaiShindan is 2, although this case enables it
                ' unconditionally further down.
                If StructuralCalc.SharedState.TaiShindan = 2 Then
                    劣化表示ToolStripMenuItem.Visible = True
                End If
                斜め壁表示ToolStripMenuItem.Visible = True  '================================120
                階高変更低減ToolStripMenuItem.Visible = True  '============121 去
                階高低減内容クリアToolStripMenuItem.Visible = True  '============121 去
                階高変更低減一覧ToolStripMenuItem.Visible = True  '============121 去
                横架材上端高ToolStripMenuItem.Visible = True
                筋かい内法補正ToolStripMenuItem.Visible = True
                面材高補正ToolStripMenuItem.Visible = True
                ToolStripSeparator28.Visible = True
                壁仕様接合ToolStripMenuItem.Visible = True
                壁仕様精密窓掃出ToolStripMenuItem.Visible = True
                壁仕様ToolStripMenuItem.Visible = True
                壁基準ToolStripMenuItem.Visible = True

                If StructuralCalc.SharedState.KanaKeisanCHK = 1 Then
                    壁倍率ToolStripMenuItem.Visible = True
                End If
                ' Ta壁端柱 is shown here, and enabled further down, only while Radio必耐略算偏心1 is
                ' unchecked.
                If Radio必耐略算偏心1.Checked = False Then
                    Ta壁端柱ToolStripMenuItem.Visible = True
                End If

                ToolStripSeparator29.Visible = True
                耐力壁配置確認ToolStripMenuItem.Visible = True
                直下壁柱ToolStripMenuItem.Visible = True
                ToolStripSeparator36.Visible = True
                筋かい方向表示ToolStripMenuItem.Visible = True
                サブパネルToolStripMenuItem.Visible = True

                RadioButton補助線.Visible = True
                RadioButton単線削除.Visible = True
                RadioButtonエリア削除.Visible = True
                RadioButton移動.Visible = True
                RadioButton複写.Visible = True
                RadioButton選択.Visible = True
                RadioButton計測.Visible = True
                RadioButton選択2.Visible = True
                壁入替ToolStripMenuItem.Text = StructuralCalc.Messages.nuw
                ToolTip1.SetToolTip(Button壁表示切替, StructuralCalc.Messages.nuw)

                RadioButton壁01.Visible = True
                RadioButton壁02.Visible = True
                RadioButton壁03.Visible = True
                RadioButton壁04.Visible = True
                RadioButton壁05.Visible = True
                RadioButton壁06.Visible = True
                RadioButton壁07.Visible = True
                RadioButton壁08.Visible = True
                RadioButton壁09.Visible = True
                RadioButton壁10.Visible = True

                ToolTip1.SetToolTip(RadioButton選択2, StructuralCalc.Messages.ozu)
                ToolTip1.SetToolTip(RadioButton単線削除, StructuralCalc.Messages.ozv)
                ToolTip1.SetToolTip(RadioButton数値入力, StructuralCalc.Messages.ozw)
                ToolTip1.SetToolTip(RadioButton三角編集, StructuralCalc.Messages.ozx)

                ' 直下壁柱 is enabled only when Kaisu is 2 or 3. For any other Kaisu it stays disabled
                ' and unchecked, as the reset left it.
                If StructuralCalc.SharedState.Kaisu = 2 Or StructuralCalc.SharedState.Kaisu = 3 Then 'または屋根裏階
                    直下壁柱ToolStripMenuItem.Enabled = True
                End If

                ' 壁20 is enabled here, but this handler shows only 壁01 to 壁10, so 壁11 to 壁20 stay
                ' hidden after the reset.
                RadioButton壁20.Enabled = True

                RadioButton平行複写.Visible = True
                RadioButton数値入力.Visible = True
                RadioButton三角編集.Visible = True


                Button壁表示切替.Visible = True
                Label壁量Ｘ題.Text = StructuralCalc.Messages.ozy
                Label壁量Ｙ題.Text = StructuralCalc.Messages.ozz
                Label評点X.Visible = True
                Label評点表X.Visible = True
                Label評点Y.Visible = True
                Label評点表Y.Visible = True

                ' Moving 計測 down to Top 240 and Button壁表示切替 to Top 263 is why GroupBox2 grows to
                ' 287 in this mode.
                RadioButton数値入力.Top = 102
                RadioButton選択2.Top = 102
                RadioButton選択2.Left = 4

                RadioButton三角編集.Top = 79
                RadioButton三角編集.Left = 27

                RadioButton計測.Top = 240
                RadioButton計測.Left = 4

                Button壁表示切替.Top = 263
                Button壁表示切替.Left = 4

                GroupBox2.Height = 287

                ' Group精密Box goes below GroupBox2 when it fits above the bottom of main_bord, and
                ' otherwise beside it. Example: main_bord 0 to 700 with GroupBox2.Top 10 leaves
                ' 700−10−287−3 = 400. A box 450 high exceeds 400, so it is placed at Left+55 and
                ' collapsed. A box 380 high goes at Top 10+287+3 = 300, Left−5, and is expanded.
                If Button接合金物一覧.Visible = False Then
                    If Group精密Box.Height > main_bord.Top + main_bord.Height - GroupBox2.Top - GroupBox2.Height - 3 Then
                        Group精密Box.Top = GroupBox2.Top
                        Group精密Box.Left = GroupBox2.Left + GroupBox2.Width

                        CollapseWallPanel()
                    Else
                        Group精密Box.Top = GroupBox2.Top + GroupBox2.Height + 3
                        Group精密Box.Left = GroupBox2.Left - 5
                        ExpandWallPanel()
                    End If
                Else
                    ' With the hardware-list button shown, the available height ends at that
                    ' button, and the margin is 6 instead of 3.
                    If Group精密Box.Height > Button接合金物一覧.Top - GroupBox2.Top - GroupBox2.Height - 6 Then
                        Group精密Box.Top = GroupBox2.Top
                        Group精密Box.Left = GroupBox2.Left + GroupBox2.Width
                        CollapseWallPanel()
                    Else
                        Group精密Box.Top = GroupBox2.Top + GroupBox2.Height + 3
                        Group精密Box.Left = GroupBox2.Left - 5
                        ExpandWallPanel()
                    End If

                End If

                ' Messages are pumped after Group精密Box has been placed and collapsed or expanded,
                ' and before the panel and box are made visible.
                System.Windows.Forms.Application.DoEvents()
                ' The upper/lower-floor panel is enabled for walls whenever Kaidate is above 0,
                ' with no dependence on the back-data menu.
                If StructuralCalc.SharedState.Kaidate > 0 Then
                    Panel上下階枠.Enabled = True
                End If
                Group精密Box.Visible = True
                Radio精密開口有.Checked = True
                ' The opening group is hidden when TaiShindanKOHO is 2 and shown for any other
                ' value.
                If StructuralCalc.SharedState.TaiShindanKOHO = 2 Then
                    Group精密開口.Visible = False
                Else
                    Group精密開口.Visible = True

                End If

                Radio精密開口無.Checked = True


                ' 壁01 becomes the default wall type. If that button is disabled, the select tool
                ' is checked instead, so no disabled tool stays active.
                RadioButton壁01.Checked = True
                If RadioButton壁01.Checked = True And RadioButton壁01.Enabled = False Then
                    RadioButton選択.Checked = True
                End If

                ' The foundation group is shown, and 基礎表示 enabled, only when Kaisu is 1.
                If StructuralCalc.SharedState.Kaisu = 1 Then
                    Group精密基礎.Visible = True
                Else
                    Group精密基礎.Visible = False
                End If

                標準壁表示ToolStripMenuItem.Enabled = True
                改修壁表示ToolStripMenuItem.Enabled = True
                接合部表示ToolStripMenuItem.Enabled = True
                If StructuralCalc.SharedState.Kaisu = 1 Then 基礎表示ToolStripMenuItem.Enabled = True
                劣化表示ToolStripMenuItem.Enabled = True
                斜め壁表示ToolStripMenuItem.Enabled = True


                筋かい内法補正ToolStripMenuItem.Enabled = True
                面材高補正ToolStripMenuItem.Enabled = True

                壁仕様接合ToolStripMenuItem.Enabled = True
                壁仕様ToolStripMenuItem.Enabled = True
                壁基準ToolStripMenuItem.Enabled = True
                壁倍率ToolStripMenuItem.Enabled = True
                If Radio必耐略算偏心1.Checked = False Then
                    Ta壁端柱ToolStripMenuItem.Enabled = True
                End If
                壁仕様精密窓掃出ToolStripMenuItem.Enabled = True
                筋かい方向表示ToolStripMenuItem.Enabled = True
                ' The hardware display items, the hardware quantity list and the joint
                ' specification item are shown only in wall mode. The reset step hides them again
                ' on every switch.
                ToolStripSeparator41.Visible = True
                金物平面表示ToolStripMenuItem.Visible = True
                金物Ｎ値平面表示ToolStripMenuItem.Visible = True
                金物い平面表示無ToolStripMenuItem.Visible = True
                金物数量一覧ToolStripMenuItem.Visible = True
                ToolStripSeparator32.Visible = True
                接合部仕様ToolStripMenuItem.Visible = True

                If 補助線表示ToolStripMenuItem.Checked = False Then
                    RadioButton補助線.Enabled = False
                Else
                    RadioButton補助線.Enabled = True
                End If

                RadioButton三角編集.Enabled = True

            Case 3
                ' Column input records WorkSentakuSyile 3. It keeps only the plain coordinate
                ' labels and hides every D, wall-amount and score label.
                If RadioButton柱入力.Checked = False Then Exit Sub
                StructuralCalc.SharedState.WorkSentakuSyile = 3
                ToolStripStatusLabel2.Text = StructuralCalc.Messages.paa

                RadioButton柱入力.FlatStyle = FlatStyle.Popup

                ToolStripSeparator14.Visible = True  'ｾﾊﾟﾚｰﾀｰ９
                単柱全削除ToolStripMenuItem.Visible = True
                通し柱全削除ToolStripMenuItem.Visible = True
                出隅柱全削除ToolStripMenuItem.Visible = True

                LabelＸ座標D題.Visible = False
                LabelＹ座標D題.Visible = False
                Label壁量Ｘ題.Visible = False
                Label壁量Ｙ題.Visible = False
                Label評点X.Visible = False
                Label評点Y.Visible = False
                LabelＸ座標D.Visible = False '=====130
                LabelＹ座標D.Visible = False '=====130
                Label壁量Ｘ.Visible = False
                Label壁量Ｙ.Visible = False
                Label評点表X.Visible = False
                Label評点表Y.Visible = False

                RadioButton補助線.Visible = True
                RadioButtonエリア削除.Visible = True

                RadioButton選択.Visible = True
                RadioButton単柱.Visible = True
                RadioButton出隅柱.Visible = True
                RadioButton三角編集.Visible = True

                ' 単柱 and 通し柱 share the left column. 出隅柱 and 三角編集 sit to their right at Left 27.
                RadioButton単柱.Top = 33
                RadioButton単柱.Left = 4

                RadioButton通し柱.Top = 56
                RadioButton通し柱.Left = 4

                RadioButton出隅柱.Top = 56
                RadioButton出隅柱.Left = 27

                RadioButton三角編集.Top = 79
                RadioButton三角編集.Left = 27

                ToolTip1.SetToolTip(RadioButtonエリア削除, StructuralCalc.Messages.pab)
                ToolTip1.SetToolTip(RadioButton三角編集, StructuralCalc.Messages.oyx)

                ' GroupBox2.Height 106 holds rows down to 三角編集 at Top 79.
                GroupBox2.Height = 106

                ' 通し柱 is shown only when Kaidate is above 0. 出隅柱 is always shown here, but it is
                ' disabled when KanaKeisanCHK is 0.
                If StructuralCalc.SharedState.Kaidate > 0 Then RadioButton通し柱.Visible = True
                RadioButton出隅柱.Visible = True
                If StructuralCalc.SharedState.KanaKeisanCHK = 0 Then
                    RadioButton出隅柱.Enabled = False
                Else
                    RadioButton出隅柱.Enabled = True
                End If
                ' 単柱 becomes the active tool when no column tool is checked. When it is already
                ' checked, nothing is set, so it raises no change event.
                If RadioButton単柱.Checked = True Then
                Else
                    RadioButton単柱.Checked = True
                End If
                ' In column mode, both 補助線 and 三角編集 follow the 補助線表示 menu check.
                If 補助線表示ToolStripMenuItem.Checked = False Then
                    RadioButton補助線.Enabled = False
                    RadioButton三角編集.Enabled = False
                Else
                    RadioButton補助線.Enabled = True
                    RadioButton三角編集.Enabled = True
                End If

            Case 4
                If RadioButton梁入力.Checked = False Then
                    Exit Sub
                End If
                StructuralCalc.SharedState.WorkSentakuSyile = 4
                ' The status text is set only for TaiShindanKOHO 1 or 2. For any other value,
                ' status label 2 keeps its previous text.
                If StructuralCalc.SharedState.TaiShindanKOHO = 1 Then
                    ToolStripStatusLabel2.Text = StructuralCalc.Messages.oat
                ElseIf StructuralCalc.SharedState.TaiShindanKOHO = 2 Then
                    ToolStripStatusLabel2.Text = StructuralCalc.Messages.oaq
                End If

                RadioButton選択.Visible = True
                RadioButton補助線.Visible = True
                RadioButton単線削除.Visible = True
                RadioButton梁配置.Visible = True
                RadioButton三角編集.Visible = True
                ' With TaiShindanKOHO 2 this mode works on drop walls. 垂れ壁 is checked by default,
                ' 垂腰壁 sits beside it, and 梁配置 and 選択 are disabled. For any other value, 梁配置 is the
                ' default tool in a shorter box of height 84, with 三角編集 moved up to Top 56.
                If StructuralCalc.SharedState.TaiShindanKOHO = 2 Then
                    RadioButton垂腰壁.Visible = True
                    RadioButton垂れ壁.Visible = True
                    RadioButton垂腰壁.Top = 56
                    RadioButton垂れ壁.Top = 56
                    RadioButton垂腰壁.Left = 27
                    RadioButton垂れ壁.Left = 4
                    RadioButton三角編集.Top = 79
                    RadioButton三角編集.Left = 27
                    GroupBox2.Width = 55
                    GroupBox2.Height = 107
                    If RadioButton垂れ壁.Checked = True Then
                    Else
                        RadioButton垂れ壁.Checked = True
                    End If

                    RadioButton梁配置.Enabled = False
                    RadioButton選択.Enabled = False
                Else
                    RadioButton三角編集.Top = 56
                    RadioButton三角編集.Left = 27
                    GroupBox2.Width = 55
                    GroupBox2.Height = 84
                    RadioButton梁配置.Enabled = True
                    RadioButton選択.Enabled = True
                    If RadioButton梁配置.Checked = True Then
                    Else
                        RadioButton梁配置.Checked = True
                    End If
                End If

                RadioButton梁入力.FlatStyle = FlatStyle.Popup

                ' The display menu is forced to 一般表示, with both back-data items unchecked, as in
                ' Cases 6, 7 and 11.
                ToolStripSeparator14.Visible = True  'ｾﾊﾟﾚｰﾀｰ９

                梁全削除ToolStripMenuItem.Visible = True
                垂壁全削除ToolStripMenuItem.Visible = True
                一般表示ToolStripMenuItem.Checked = True
                一般バックデータ表示ToolStripMenuItem.Checked = False
                バックデータ表示ToolStripMenuItem.Checked = False

                Label壁量Ｘ題.Visible = False
                Label壁量Ｙ題.Visible = False
                Label壁量Ｘ.Visible = False
                Label壁量Ｙ.Visible = False
                Label評点X.Visible = False
                Label評点表X.Visible = False
                Label評点Y.Visible = False
                Label評点表Y.Visible = False

                ' The 単線削除 tooltip follows the same TaiShindanKOHO split as the status text. For
                ' other values it keeps the default tooltip.
                ToolTip1.SetToolTip(RadioButton三角編集, StructuralCalc.Messages.oyx)
                If StructuralCalc.SharedState.TaiShindanKOHO = 1 Then
                    ToolTip1.SetToolTip(RadioButton単線削除, StructuralCalc.Messages.pac)
                ElseIf StructuralCalc.SharedState.TaiShindanKOHO = 2 Then
                    ToolTip1.SetToolTip(RadioButton単線削除, StructuralCalc.Messages.pad)
                End If

                If 補助線表示ToolStripMenuItem.Checked = False Then
                    RadioButton補助線.Enabled = False
                    RadioButton三角編集.Enabled = False
                Else
                    RadioButton補助線.Enabled = True
                    RadioButton三角編集.Enabled = True
                End If

            Case 5   '物置
                If RadioButton小屋裏物置.Checked = False Then Exit Sub
                ' The storage mode stores 6 in WorkSentakuSyile and reuses the floor tools. 四角床
                ' moves up to Top 102, and the box is 130 high.
                StructuralCalc.SharedState.WorkSentakuSyile = 6

                ToolStripStatusLabel2.Text = StructuralCalc.Messages.ihw

                RadioButton四角床.Top = 102
                RadioButton数値入力.Top = 79
                RadioButton三角編集.Top = 33
                RadioButton三角編集.Left = 27

                RadioButton選択.Visible = True
                RadioButton補助線.Visible = True
                RadioButton単線削除.Visible = True
                RadioButton移動.Visible = True
                RadioButton複写.Visible = True
                RadioButton平行複写.Visible = True
                RadioButton四角床.Visible = True
                RadioButton数値入力.Visible = True
                RadioButton三角編集.Visible = True

                ToolTip1.SetToolTip(RadioButton単線削除, StructuralCalc.Messages.pae)
                ToolTip1.SetToolTip(RadioButton数値入力, StructuralCalc.Messages.kzt)
                ToolTip1.SetToolTip(RadioButton三角編集, StructuralCalc.Messages.oyx)
                ToolTip1.SetToolTip(RadioButton四角床, StructuralCalc.Messages.owc)


                GroupBox2.Width = 55
                GroupBox2.Height = 130

                RadioButton小屋裏物置.FlatStyle = FlatStyle.Popup


                ' 四角床 is checked when it is not already, so a drawing tool is active on entry.
                If RadioButton四角床.Checked = True Then
                Else
                    RadioButton四角床.Checked = True
                End If

                ToolStripStatusLabel3.Text = StructuralCalc.Messages.owc
                ToolStripSeparator14.Visible = True  'ｾﾊﾟﾚｰﾀｰ９

                小屋裏物置全削除ToolStripMenuItem.Visible = True
                ToolStripSeparator30.Visible = True
                床小屋裏床剛性入力時柱壁表示ToolStripMenuItem.Visible = True
                床入力時塗床表示ToolStripMenuItem.Visible = True

                ' As in floor mode, only the X wall-amount title remains, retitled with
                ' Messages.ozq.
                Label壁量Ｘ題.Text = StructuralCalc.Messages.ozq
                Label壁量Ｙ題.Visible = False
                Label壁量Ｙ.Visible = False
                Label評点X.Visible = False
                Label評点表X.Visible = False
                Label評点Y.Visible = False
                Label評点表Y.Visible = False

                If 補助線表示ToolStripMenuItem.Checked = False Then
                    RadioButton補助線.Enabled = False
                    RadioButton三角編集.Enabled = False
                Else
                    RadioButton補助線.Enabled = True
                    RadioButton三角編集.Enabled = True
                End If

            Case 6
                ' The room-line erase mode offers only 補助線 and エリア削除, in a box 61 high.
                If RadioButton部屋線消去.Checked = False Then Exit Sub
                StructuralCalc.SharedState.WorkSentakuSyile = 7
                ' Status label 1 is overwritten here. That is the label whose text is compared
                ' with Messages.oto near the top of each call.
                ToolStripStatusLabel1.Text = StructuralCalc.Messages.paf
                ToolStripStatusLabel2.Text = StructuralCalc.Messages.lwh

                ToolTip1.SetToolTip(RadioButton補助線, StructuralCalc.Messages.pag)
                ToolTip1.SetToolTip(RadioButtonエリア削除, StructuralCalc.Messages.pah)
                RadioButton補助線.Visible = True
                RadioButtonエリア削除.Visible = True


                GroupBox2.Width = 55
                GroupBox2.Height = 61

                RadioButton部屋線消去.FlatStyle = FlatStyle.Popup

                ' 補助線 is checked before WorkLineCount is copied again.
                If RadioButton補助線.Checked = True Then
                Else
                    RadioButton補助線.Checked = True
                End If

                ToolStripStatusLabel3.Text = StructuralCalc.Messages.ovq
                ' WorkLineCount is resynchronized with LineCount after the 補助線 check, whose own
                ' CheckedChanged may have run in between.
                StructuralCalc.SharedState.WorkLineCount = StructuralCalc.SharedState.LineCount

                ToolStripSeparator14.Visible = True  'ｾﾊﾟﾚｰﾀｰ７
                部屋線消去全削除ToolStripMenuItem.Visible = True
                一般表示ToolStripMenuItem.Checked = True
                一般バックデータ表示ToolStripMenuItem.Checked = False
                バックデータ表示ToolStripMenuItem.Checked = False

                ' The room-erase and grid-axis modes hide the auxiliary-line menu group that the
                ' reset step shows.
                ToolStripSeparator13.Visible = False
                補助線全削除ToolStripMenuItem.Visible = False
                補助線延長ToolStripMenuItem.Visible = False
                補助線連結ToolStripMenuItem.Visible = False

                Label壁量Ｘ題.Visible = False
                Label壁量Ｙ題.Visible = False
                Label壁量Ｘ.Visible = False
                Label壁量Ｙ.Visible = False
                Label評点X.Visible = False
                Label評点表X.Visible = False
                Label評点Y.Visible = False
                Label評点表Y.Visible = False

                ' 補助線 is enabled here whatever the 補助線表示 check is, unlike most other cases.
                RadioButton補助線.Enabled = True

            Case 7

                If RadioButton通り芯入力.Checked = False Then
                    Exit Sub
                End If
                ' Grid-axis input records WorkSentakuSyile 2 and shows the X/Y direction choice
                ' and the batch-axis button.
                StructuralCalc.SharedState.WorkSentakuSyile = 2
                ToolStripStatusLabel2.Text = StructuralCalc.Messages.pai


                XDirection.Top = 56
                YDirection.Top = 56

                RadioButton選択.Visible = True
                RadioButton補助線.Visible = True
                RadioButton単線削除.Visible = True
                XDirection.Visible = True
                YDirection.Visible = True
                Button通り芯一括.Visible = True
                GroupBox2.Width = 55
                GroupBox2.Height = 84

                RadioButton通り芯入力.FlatStyle = FlatStyle.Popup

                ' The origin group sits 3 below GroupBox2, at Top = GroupBox2.Top + 84 + 3, and 5
                ' left of GroupBox1.
                Group原点.Left = GroupBox1.Left - 5
                Group原点.Top = GroupBox2.Top + GroupBox2.Height + 3

                ToolStripSeparator14.Visible = True  'ｾﾊﾟﾚｰﾀｰ５

                通り芯全削除ToolStripMenuItem.Visible = True
                通り芯一括作成ToolStripMenuItem.Visible = True
                通芯任意一括ToolStripMenuItem.Visible = True
                通芯座標一括ToolStripMenuItem.Visible = True

                一般表示ToolStripMenuItem.Checked = True
                一般バックデータ表示ToolStripMenuItem.Checked = False
                バックデータ表示ToolStripMenuItem.Checked = False

                ToolStripSeparator13.Visible = False
                補助線全削除ToolStripMenuItem.Visible = False
                補助線延長ToolStripMenuItem.Visible = False
                補助線連結ToolStripMenuItem.Visible = False

                LabelＸ座標D題.Visible = False '=====130
                LabelＹ座標D題.Visible = False '=====130
                Label壁量Ｘ題.Visible = False
                Label壁量Ｙ題.Visible = False
                LabelＸ座標D.Visible = False '=====130
                LabelＹ座標D.Visible = False '=====130
                Label壁量Ｘ.Visible = False
                Label壁量Ｙ.Visible = False
                Label評点X.Visible = False
                Label評点表X.Visible = False
                Label評点Y.Visible = False
                Label評点表Y.Visible = False

                ' X direction becomes the default unless Y is already checked, so exactly one
                ' direction is active.
                If YDirection.Checked = False Then
                    XDirection.Checked = True
                End If
                ToolStripStatusLabel1.Text = StructuralCalc.Messages.owz

                ToolTip1.SetToolTip(XDirection, StructuralCalc.Messages.paj)
                ToolTip1.SetToolTip(YDirection, StructuralCalc.Messages.pak)


                ToolTip1.SetToolTip(RadioButton補助線, StructuralCalc.Messages.ovr)
                ToolTip1.SetToolTip(RadioButton単線削除, StructuralCalc.Messages.pal)
                ToolTip1.SetToolTip(RadioButtonエリア削除, StructuralCalc.Messages.pam)
                ToolTip1.SetToolTip(RadioButton選択, StructuralCalc.Messages.kzr)
                ' SinGenten 0 to 3 selects the lower-left, upper-left, upper-right or lower-right
                ' origin. Any other value leaves the origin buttons as they were.
                If StructuralCalc.SharedState.SinGenten = 0 Then
                    Radio原点左下.Checked = True
                End If

                If StructuralCalc.SharedState.SinGenten = 1 Then
                    Radio原点左上.Checked = True
                End If

                If StructuralCalc.SharedState.SinGenten = 2 Then
                    Radio原点右上.Checked = True
                End If

                If StructuralCalc.SharedState.SinGenten = 3 Then
                    Radio原点右下.Checked = True
                End If
                ' The origin group is shown only while 任意軸名 is unchecked.
                If 任意軸名ToolStripMenuItem.Checked = True Then
                    Group原点.Visible = False
                Else
                    Group原点.Visible = True
                End If

                ' When LineCount is 0 the CadData scan is skipped. Otherwise it looks for a row
                ' whose column 0 is 4.
                _isSaving = False
                If StructuralCalc.SharedState.LineCount <> 0 Then
                    For i = 1 To StructuralCalc.SharedState.LineCount
                        If StructuralCalc.SharedState.CadData(i, 0) = 4 Then
                            GoTo Label_viewOff
                        End If
                    Next i
                    GoTo Label_viewON
Label_viewOff:
                    ' When such a row exists and SinCount is 0, RebuildSinData fills the axis data
                    ' before the colour check below.
                    If StructuralCalc.SharedState.SinCount = 0 Then
                        RebuildSinData()
                        Button通り芯一括.ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(0, 125, 0))
                        ToolTip1.SetToolTip(Button通り芯一括, StructuralCalc.Messages.nsi)
                    End If
                End If
Label_viewON:
                Button通り芯一括.ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 0, 0))
                ToolTip1.SetToolTip(Button通り芯一括, StructuralCalc.Messages.nsk)
                If StructuralCalc.SharedState.SinCount > 0 Then
                    ipp = 0
                    For i = 1 To StructuralCalc.SharedState.SinCount
                        ' ipp only records whether any row has code 9, and the scan always covers
                        ' all SinCount rows.
                        If StructuralCalc.SharedState.SinData(i, 7) = 9 Then '9=通り芯コード
                            ipp = 1
                        End If
                    Next i
                    If ipp = 0 Then
                        Button通り芯一括.ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(0, 125, 0))
                        ToolTip1.SetToolTip(Button通り芯一括, StructuralCalc.Messages.nsi)
                    End If
                End If

                RadioButton補助線.Enabled = True

            ' Values 8 to 10 do no mode setup here. They still fall through to GamenSaihyoji and
            ' the final steps.
            Case 8, 9, 10

            Case 11 '床剛性
                If RadioButton床剛性.Checked = False Then
                    Exit Sub
                End If
                ' Floor-rigidity mode records WorkSentakuSyile 11 and resets HorizontalFloorNo to
                ' 0 on every entry.
                StructuralCalc.SharedState.WorkSentakuSyile = 11

                ToolStripStatusLabel2.Text = StructuralCalc.Messages.pan

                StructuralCalc.SharedState.HorizontalFloorNo = 0

                ' 多角入力 and 火打 share the row at Top 56. Button壁表示切替 moves to Top 79, inside the box
                ' height of 103.
                RadioButton多角入力.Top = 56
                RadioButton多角入力.Left = 4
                RadioButton火打.Top = 56
                RadioButton火打.Left = 27
                RadioButton三角編集.Top = 33
                RadioButton三角編集.Left = 27
                Button壁表示切替.Top = 79
                Button壁表示切替.Left = 4

                RadioButton選択.Visible = True
                RadioButton補助線.Visible = True
                RadioButton単線削除.Visible = True
                RadioButton多角入力.Visible = True
                RadioButton火打.Visible = True
                RadioButton三角編集.Visible = True
                Button壁表示切替.Visible = True
                ' The hardware-list button is hidden in this mode, even when the SinData check
                ' earlier in the call showed it.
                Button接合金物一覧.Visible = False
                ToolTip1.SetToolTip(RadioButton単線削除, StructuralCalc.Messages.pao)
                ToolTip1.SetToolTip(RadioButton三角編集, StructuralCalc.Messages.pap)
                ToolTip1.SetToolTip(Button壁表示切替, StructuralCalc.Messages.paq)


                GroupBox2.Width = 55
                GroupBox2.Height = 103

                RadioButton床剛性.FlatStyle = FlatStyle.Popup

                LabelＸ座標D題.Visible = False '=====130
                LabelＸ座標D.Visible = False '=====130
                LabelＹ座標D題.Visible = False '=====130
                LabelＹ座標D.Visible = False '=====130
                Label壁量Ｙ題.Visible = False
                Label壁量Ｙ.Visible = False
                Label壁量Ｘ題.Visible = False
                Label壁量Ｘ.Visible = False
                If RadioButton多角入力.Checked = True Then
                Else
                    RadioButton多角入力.Checked = True
                End If

                ' The axis-frame buttons are disabled in rigidity mode, overriding the enable made
                ' when 枠組工法 is unchecked.
                ToolStripＸ方向軸組.Enabled = False
                YAxisFrameButton.Enabled = False
                ToolStrip斜め軸組.Enabled = False

                ToolStripSeparator14.Visible = True '七
                床剛性全削除ToolStripMenuItem.Visible = True
                火打全削除ToolStripMenuItem.Visible = True
                床剛性範囲下地塗ToolStripMenuItem.Enabled = True
                床剛性一覧表ToolStripMenuItem.Enabled = True

                ToolStripSeparator30.Visible = True '床剛性
                床小屋裏床剛性入力時柱壁表示ToolStripMenuItem.Visible = True '床剛性
                床剛性範囲下地塗ToolStripMenuItem.Visible = True '床剛性
                床剛性一覧表ToolStripMenuItem.Visible = True '床剛性

                一般表示ToolStripMenuItem.Checked = True
                一般バックデータ表示ToolStripMenuItem.Checked = False
                バックデータ表示ToolStripMenuItem.Checked = False


                If 補助線表示ToolStripMenuItem.Checked = False Then
                    RadioButton補助線.Enabled = False
                Else
                    RadioButton補助線.Enabled = True
                End If
                RadioButton三角編集.Enabled = True
                ' KekkaFormChk is cleared a second time, after this case's setup.
                StructuralCalc.SharedState.KekkaFormChk = 0

            Case 13 '床面積ライン
                If RadioButton面積ライン.Checked = False Then Exit Sub

                ' Floor-area-line mode records WorkSentakuSyile 12. It is the only mode that
                ' enables ToolStripＲ階.
                StructuralCalc.SharedState.WorkSentakuSyile = 12
                ToolStripStatusLabel2.Text = StructuralCalc.Messages.par

                RadioButton面積ライン.FlatStyle = FlatStyle.Popup
                ToolStripSeparator14.Visible = True
                面積ライン削除ToolStripMenuItem.Visible = True

                ToolStripSeparator13.Visible = True  'ｾﾊﾟﾚｰﾀｰ6
                補助線全削除ToolStripMenuItem.Visible = True
                補助線延長ToolStripMenuItem.Visible = True
                補助線連結ToolStripMenuItem.Visible = True
                ToolStripSeparator33.Visible = True  'ｾﾊﾟﾚｰﾀｰ7

                ToolTip1.SetToolTip(RadioButton単線削除, StructuralCalc.Messages.pas)
                ToolTip1.SetToolTip(RadioButton屋根ライン, StructuralCalc.Messages.ozf)

                ToolStripＲ階.Enabled = True

                RadioButton選択.Visible = True
                RadioButton補助線.Visible = True
                RadioButton床面積ライン.Visible = True '床面積ライン
                RadioButton屋根ライン.Visible = True '屋根ライン
                RadioButtonバルライン.Visible = True
                RadioButton小屋裏ライン.Visible = True '小屋裏物置ライン
                RadioButton単線削除.Visible = True
                RadioButton平行複写.Visible = True '平行複写
                RadioButton三角編集.Visible = True

                ToolTip1.SetToolTip(RadioButton三角編集, StructuralCalc.Messages.pat)

                RadioButton計測.Visible = True

                Button接合金物一覧.Visible = False


                Label壁量Ｘ題.Visible = False
                Label壁量Ｘ.Visible = False
                Label壁量Ｙ題.Visible = False
                Label壁量Ｙ.Visible = False


                ' This mode moves 単線削除, 平行複写, 三角編集 and 計測 into a two-column grid. Those moves are
                ' why the defaults are restored before the Select Case.
                RadioButton床面積ライン.Top = 33
                RadioButton床面積ライン.Left = 4
                RadioButton屋根ライン.Top = 33
                RadioButton屋根ライン.Left = 27
                RadioButtonバルライン.Top = 56
                RadioButtonバルライン.Left = 4
                RadioButton小屋裏ライン.Top = 56
                RadioButton小屋裏ライン.Left = 27
                RadioButton単線削除.Top = 79
                RadioButton単線削除.Left = 4
                RadioButton平行複写.Top = 79
                RadioButton平行複写.Left = 27
                RadioButton三角編集.Top = 102
                RadioButton三角編集.Left = 27
                RadioButton計測.Top = 102
                RadioButton計測.Left = 4
                ' Only Cases 13 and 14 set the 交点 snap tooltip, each with its own text.
                ToolTip1.SetToolTip(RadioButton交点, StructuralCalc.Messages.qjv)


                ' Kaisu 1 allows only floor-area lines. Kaisu 2 or 3 allows all four kinds, with
                ' the floor line checked. Kaisu 4 allows roof and attic lines, with the roof line
                ' checked. Any other Kaisu leaves the enable and check states as they were.
                If StructuralCalc.SharedState.Kaisu = 1 Then
                    RadioButton床面積ライン.Enabled = True
                    RadioButton屋根ライン.Enabled = False
                    RadioButtonバルライン.Enabled = False
                    RadioButton小屋裏ライン.Enabled = False
                    RadioButton床面積ライン.Checked = True

                ElseIf StructuralCalc.SharedState.Kaisu = 2 Or StructuralCalc.SharedState.Kaisu = 3 Then
                    RadioButton床面積ライン.Enabled = True
                    RadioButton屋根ライン.Enabled = True
                    RadioButtonバルライン.Enabled = True
                    RadioButton小屋裏ライン.Enabled = True
                    RadioButton床面積ライン.Checked = True
                ElseIf StructuralCalc.SharedState.Kaisu = 4 Then
                    RadioButton床面積ライン.Enabled = False
                    RadioButton屋根ライン.Enabled = True
                    RadioButtonバルライン.Enabled = False
                    RadioButton小屋裏ライン.Enabled = True
                    RadioButton屋根ライン.Checked = True
                End If


                GroupBox2.Width = 55
                GroupBox2.Height = 131


                If 補助線表示ToolStripMenuItem.Checked = False Then
                    RadioButton補助線.Enabled = False
                Else
                    RadioButton補助線.Enabled = True
                End If
                RadioButton三角編集.Enabled = True

            Case 14 '壁長ライン
                If RadioButton壁長ライン.Checked = False Then Exit Sub
                ' Wall-length-line mode records WorkSentakuSyile 13. 選択 and 単線削除 move into the top
                ' row, and 選択 and 選択2 are shown but disabled.
                StructuralCalc.SharedState.WorkSentakuSyile = 13
                ToolStripStatusLabel2.Text = StructuralCalc.Messages.pau

                RadioButton壁長ライン.FlatStyle = FlatStyle.Popup
                壁長ライン削除ToolStripMenuItem.Visible = True
                ToolStripSeparator33.Visible = True  'ｾﾊﾟﾚｰﾀｰ7

                ToolTip1.SetToolTip(RadioButton単線削除, StructuralCalc.Messages.pav)
                ToolTip1.SetToolTip(RadioButton外壁ライン, StructuralCalc.Messages.ozj)
                ToolTip1.SetToolTip(RadioButton内壁ライン, StructuralCalc.Messages.ozl)
                RadioButton選択.Visible = True
                RadioButton選択2.Visible = True '壁長ライン選択
                RadioButton外壁ライン.Visible = True '外壁ライン
                RadioButton内壁ライン.Visible = True '内壁ライン
                RadioButton単線削除.Visible = True

                Button接合金物一覧.Visible = False

                Label壁量Ｘ題.Visible = False
                Label壁量Ｘ.Visible = False
                Label壁量Ｙ題.Visible = False
                Label壁量Ｙ.Visible = False
                RadioButton選択.Enabled = False
                RadioButton選択2.Enabled = False
                RadioButton選択.Top = 10
                RadioButton選択.Left = 4
                RadioButton単線削除.Top = 10
                RadioButton単線削除.Left = 27
                RadioButton選択2.Top = 33
                RadioButton選択2.Left = 4
                RadioButton外壁ライン.Top = 56
                RadioButton外壁ライン.Left = 4
                RadioButton内壁ライン.Top = 56
                RadioButton内壁ライン.Left = 27
                ' The outer-wall line is checked by default on every entry.
                RadioButton外壁ライン.Checked = True

                GroupBox2.Width = 55
                GroupBox2.Height = 84


                ToolTip1.SetToolTip(RadioButton交点, StructuralCalc.Messages.paw)

        End Select

        ' Every call that is not stopped by a guard redraws here, including values 8 to 10 and
        ' values that match no case.
        GamenSaihyoji()

        ' The property is read from the sender again, so this block runs only for the wall-input
        ' value 2.
        If CallByName(eventSender, StructuralCalc.Messages.ilo, CallType.Get) = 2 Then
            ' The sub-panel item is enabled only when TaiShindanKOHO is below 3 and KanaKeisanCHK
            ' is 1. For example, KOHO 2 with KanaKeisanCHK 1 enables it, and KOHO 3 disables it.
            If StructuralCalc.SharedState.TaiShindanKOHO < 3 And StructuralCalc.SharedState.KanaKeisanCHK = 1 Then
                サブパネルToolStripMenuItem.Enabled = True
            Else
                サブパネルToolStripMenuItem.Enabled = False
            End If

            ' Value 0 draws the brace diagram only when 筋かい方向表示 is checked and KanaKeisanCHK is at
            ' least 1. Values 1 to 4 and 6 pick a legend. Any other case, including 0 without
            ' those conditions and 5, hides the brace table. The table is shown only while サブパネル
            ' is checked.
            If StructuralCalc.SharedState.WallUsageDisplay = 0 And 筋かい方向表示ToolStripMenuItem.Checked = True And StructuralCalc.SharedState.KanaKeisanCHK >= 1 Then
                ShowBraceDiagram()
                If サブパネルToolStripMenuItem.Checked = True Then Panel筋かい表.Visible = True
            ElseIf StructuralCalc.SharedState.WallUsageDisplay = 1 Then
                ShowBraceLegendB()
                If サブパネルToolStripMenuItem.Checked = True Then Panel筋かい表.Visible = True
            ElseIf StructuralCalc.SharedState.WallUsageDisplay = 2 Then
                ShowBraceLegendC()
                If サブパネルToolStripMenuItem.Checked = True Then Panel筋かい表.Visible = True
            ElseIf StructuralCalc.SharedState.WallUsageDisplay = 3 Then
                ShowBraceLegendD()
                If サブパネルToolStripMenuItem.Checked = True Then Panel筋かい表.Visible = True
            ElseIf StructuralCalc.SharedState.WallUsageDisplay = 4 Then
                ShowBraceLegendE()
                If サブパネルToolStripMenuItem.Checked = True Then Panel筋かい表.Visible = True
            ElseIf StructuralCalc.SharedState.WallUsageDisplay = 6 Then
                ShowBraceLegendA()
                If サブパネルToolStripMenuItem.Checked = True Then Panel筋かい表.Visible = True
            Else
                Panel筋かい表.Visible = False
            End If
        End If '壁入力時

        ' With KanaKeisanCHK 0 the sub-panel check is cleared, matching the disabled item.
        If StructuralCalc.SharedState.KanaKeisanCHK = 0 Then サブパネルToolStripMenuItem.Checked = False
        ' GroupBox2 is made visible again only here, after its layout is complete.
        GroupBox2.Visible = True
        ' Focus returns to main_bord so that the next key and mouse input goes to the drawing.
        main_bord.Focus()
        Cursor.Current = Cursors.Default
    End Sub

End Class
End Namespace
