' Runs a small always-on-top tool window in one of three modes, chosen by SharedState.HiutiChk: 1
' edits the parallel distance Oset, 2 edits the Diagonal X/Y offsets and a four-way Radio火打
' choice, and 3 picks one of eight damper radios. Load restores the window position for the mode
' from rows 9, 10 or 11 of SharedState.KoFormSettei, shows the matching group box and fills its
' controls from SharedState. Close writes the position back and re-enables the main form's menus,
' toolbar and Timer2. In modes 2 and 3, each radio click or offset edit recomputes preview points
' into SharedState.ptSakuzu and sets drawFlag. Handlers tell buttons, radios and boxes apart by
' reading the property named by Messages.ilo() from the sender through CallByName.
Imports StructuralCalc

Namespace TaiChk6
Public Class OffsetBord
    Dim SaveFlag As Object
    ''' <summary>
    ''' Set by Text_Enter when focus arrives while a mouse button is held, then cleared by the next
    ''' MouseDown, so only that first click re-selects the text.
    ''' </summary>
    Dim mouseDownable As Boolean = False


    '===========================================================
    '　処理      : フォームロード
    '　関数名    : OffsetBord_Load
    '===========================================================
    Private Sub OffsetBord_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TopMost = True
        ' Stays True while this window is open; FormClosing sets it back to False.
        SharedState.OffsetFormChk = True

        '----タイマーを止める
        My.Forms.maincad.Timer2.Enabled = False

        ' Timer2 was turned off above; FormClosing turns it back on only if
        ' SharedState.JidoHozonChk is True.
        My.Forms.maincad.main_bord.Enabled = True

        '----平行複写
        If SharedState.HiutiChk = 1 Then
            ' A stored coordinate of 0 means "no saved position", so the window opens 30 pixels
            ' inside the main form; a window really saved at 0 also lands on this default.
            If SharedState.KoFormSettei(9, 0) = 0 Then
                Me.Left = My.Forms.maincad.Left + 30
            Else
                Me.Left = SharedState.KoFormSettei(9, 0)
            End If
            If SharedState.KoFormSettei(9, 1) = 0 Then
                Me.Top = My.Forms.maincad.Top + 30
            Else
                Me.Top = SharedState.KoFormSettei(9, 1)
            End If
            Me.Width = 205
            Me.Height = 128

            '----表示画面を超えたら表示位置を初期化する
            If SharedState.HyojiGamenW < (Me.Width + Me.Left) Or
            SharedState.HyojiGamenH < (Me.Height + Me.Top) Or
            Me.Left < 0 Or
            Me.Top < 0 Then

                ' Both saved coordinates are cleared even if only one edge is out of range.
                ' Example: HyojiGamenW 1920, Left 1800, Width 205 gives 2005 > 1920, so the window
                ' returns to maincad.Left + 30.
                SharedState.KoFormSettei(9, 0) = 0
                Me.Left = My.Forms.maincad.Left + 30

                SharedState.KoFormSettei(9, 1) = 0
                Me.Top = My.Forms.maincad.Top + 30

            End If

            GroupBox1.Visible = True
            GroupBox1.Left = 3
            GroupBox1.Top = 0
            Text = Messages.njn()

            ' CopyMoveChk is expected to be 0 or 1; any other value leaves both radios unchecked.
            If SharedState.CopyMoveChk = 0 Then
                Radio複写.Checked = True
            End If

            If SharedState.CopyMoveChk = 1 Then
                Radio移動.Checked = True
            End If

            ' Shows the stored distance using the format pattern from Messages.idb().
            Text平行距離.Text = Format(SharedState.Oset, Messages.idb())

            '----火打複写
        ElseIf SharedState.HiutiChk = 2 Then
            If SharedState.KoFormSettei(10, 0) = 0 Then
                Me.Left = My.Forms.maincad.Left + 30
            Else
                Me.Left = SharedState.KoFormSettei(10, 0)
            End If
            If SharedState.KoFormSettei(10, 1) = 0 Then
                Me.Top = My.Forms.maincad.Top + 30
            Else
                Me.Top = SharedState.KoFormSettei(10, 1)
            End If
            Me.Width = 206
            Me.Height = 195

            '----表示画面を超えたら表示位置を初期化する
            If SharedState.HyojiGamenW < (Me.Width + Me.Left) Or
            SharedState.HyojiGamenH < (Me.Height + Me.Top) Or
            Me.Left < 0 Or
            Me.Top < 0 Then

                SharedState.KoFormSettei(10, 0) = 0
                Me.Left = My.Forms.maincad.Left + 30

                SharedState.KoFormSettei(10, 1) = 0
                Me.Top = My.Forms.maincad.Top + 30

            End If


            GroupBox2.Visible = True
            GroupBox2.Left = 3
            GroupBox2.Top = 0
            Text = Messages.njo()
            ' Read before DiagonalXBox.Text is set, because that assignment raises TextChanged,
            ' and 火打描画 then overwrites OsetHiuti(1) from DiagonalYBox's still-old text.
            Dim savedOsetY As Object = SharedState.OsetHiuti(1)
            DiagonalXBox.Text = Format(SharedState.OsetHiuti(0), Messages.idb())
            DiagonalYBox.Text = Format(savedOsetY, Messages.idb())

            ' Setting Checked in code does not raise Click, so load applies the Popup highlight
            ' itself. HiutiNO values outside 0 to 3 leave no radio checked.
            If SharedState.HiutiNO = 0 Then
                Radio火打右上.Checked = True
                Radio火打右上.FlatStyle = FlatStyle.Popup
            End If

            If SharedState.HiutiNO = 1 Then
                Radio火打右下.Checked = True
                Radio火打右下.FlatStyle = FlatStyle.Popup
            End If

            If SharedState.HiutiNO = 2 Then
                Radio火打左下.Checked = True
                Radio火打左下.FlatStyle = FlatStyle.Popup
            End If

            ' The redraw call that follows reads HiutiNO back from whichever radio is checked,
            ' then computes ptSakuzu for it.
            If SharedState.HiutiNO = 3 Then
                Radio火打左上.Checked = True
                Radio火打左上.FlatStyle = FlatStyle.Popup
            End If

            火打描画()

            '----耐震複写
        ElseIf SharedState.HiutiChk = 3 Then
            If SharedState.KoFormSettei(11, 0) = 0 Then
                Me.Left = My.Forms.maincad.Left + 30
            Else
                Me.Left = SharedState.KoFormSettei(11, 0)
            End If
            If SharedState.KoFormSettei(11, 1) = 0 Then
                Me.Top = My.Forms.maincad.Top + 30
            Else
                Me.Top = SharedState.KoFormSettei(11, 1)
            End If
            Me.Width = 265
            Me.Height = 200
            '----表示画面を超えたら表示位置を初期化する
            If SharedState.HyojiGamenW < (Me.Width + Me.Left) Or
            SharedState.HyojiGamenH < (Me.Height + Me.Top) Or
            Me.Left < 0 Or
            Me.Top < 0 Then

                SharedState.KoFormSettei(11, 0) = 0
                Me.Left = My.Forms.maincad.Left + 30

                SharedState.KoFormSettei(11, 1) = 0
                Me.Top = My.Forms.maincad.Top + 30

            End If


            GroupBox3.Visible = True
            GroupBox3.Left = 3
            GroupBox3.Top = 0
            Text = Messages.njp()

            ' DanperNo 0 to 7 selects one radio. Radio制震_Click uses the same mapping, and values
            ' outside that range leave none highlighted.
            If SharedState.DanperNo = 0 Then
                Damper1TopRadio.Checked = True
                Damper1TopRadio.FlatStyle = FlatStyle.Popup
            End If

            If SharedState.DanperNo = 1 Then
                Damper1RightRadio.Checked = True
                Damper1RightRadio.FlatStyle = FlatStyle.Popup
            End If

            If SharedState.DanperNo = 2 Then
                Damper1BottomRadio.Checked = True
                Damper1BottomRadio.FlatStyle = FlatStyle.Popup
            End If

            If SharedState.DanperNo = 3 Then
                Damper1LeftRadio.Checked = True
                Damper1LeftRadio.FlatStyle = FlatStyle.Popup
            End If

            If SharedState.DanperNo = 4 Then
                Damper2TopRadio.Checked = True
                Damper2TopRadio.FlatStyle = FlatStyle.Popup
            End If

            If SharedState.DanperNo = 5 Then
                Damper2RightRadio.Checked = True
                Damper2RightRadio.FlatStyle = FlatStyle.Popup
            End If

            If SharedState.DanperNo = 6 Then
                Damper2BottomRadio.Checked = True
                Damper2BottomRadio.FlatStyle = FlatStyle.Popup
            End If

            If SharedState.DanperNo = 7 Then
                Damper2LeftRadio.Checked = True
                Damper2LeftRadio.FlatStyle = FlatStyle.Popup
            End If

            制震描画()

        End If

        ' Cleared again in FormClosing.
        SharedState.ParallelCopyChk = True

        SaveFlag = 0

    End Sub


    Private Sub OffsetBord_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim KOSEIREN_FLG As String = ""

        '----戻るでタイマーを始動させる
        My.Forms.maincad.main_bord.Enabled = True

        SharedState.ParallelCopyChk = False

        SharedState.OffsetFormChk = False

        '----マウス操作へ変更
        My.Forms.maincad.RadioButton選択.Checked = True


        My.Forms.maincad.ファイルToolStripMenuItem.Enabled = True
        ' The load-history menu is re-enabled only when SharedState.KOJIFOLDACount is above zero.
        If SharedState.KOJIFOLDACount > 0 Then
            My.Forms.maincad.読込履歴ToolStripMenuItem.Enabled = True
        End If

        My.Forms.maincad.編集ToolStripMenuItem.Enabled = True
        My.Forms.maincad.表示ToolStripMenuItem.Enabled = True
        My.Forms.maincad.環境設定ToolStripMenuItem.Enabled = True
        My.Forms.maincad.ヘルプToolStripMenuItem.Enabled = True
        System.Windows.Forms.Application.DoEvents()
        My.Forms.maincad.Panel入力状態.Enabled = True
        My.Forms.maincad.GroupBox1.Enabled = True
        My.Forms.maincad.GroupBox2.Enabled = True
        My.Forms.maincad.ToolStrip1.Enabled = True
        My.Forms.maincad.main_bord.Enabled = True
        My.Forms.maincad.ToolStrip新規作成.Enabled = True
        My.Forms.maincad.ToolStrip開く.Enabled = True
        My.Forms.maincad.ToolStrip保存.Enabled = True
        My.Forms.maincad.ToolStrip標準.Enabled = True
        My.Forms.maincad.ZoomInButton1.Enabled = True
        My.Forms.maincad.ToolStrip縮小.Enabled = True
        My.Forms.maincad.ZoomInButton2.Enabled = True
        My.Forms.maincad.ToolStrip上移動.Enabled = True
        My.Forms.maincad.ToolStrip下移動.Enabled = True
        My.Forms.maincad.ToolStrip左移動.Enabled = True
        My.Forms.maincad.ToolStrip右移動.Enabled = True
        My.Forms.maincad.ToolStrip概要.Enabled = True
        My.Forms.maincad.ToolStrip１階.Enabled = True

        ' The floor buttons are re-enabled by Kaidate: ２階 for 1 or more, ３階 only for 2.
        If SharedState.Kaidate >= 1 Then
            My.Forms.maincad.ToolStrip２階.Enabled = True
        End If

        If SharedState.Kaidate = 2 Then
            My.Forms.maincad.ToolStrip３階.Enabled = True
        End If
        My.Forms.maincad.ToolStrip計算結果.Enabled = True
        My.Forms.maincad.ToolStripヘルプ.Enabled = True

        ' This is the counterpart to load turning Timer2 off. It runs again only when
        ' SharedState.JidoHozonChk is True.
        If SharedState.JidoHozonChk = True Then
            My.Forms.maincad.Timer2.Enabled = True
        Else
            My.Forms.maincad.Timer2.Enabled = False
        End If


        ' Saves the position into the same row that load read for this mode, so the next open
        ' reuses it unless it no longer fits the screen.
        If SharedState.HiutiChk = 1 Then
            SharedState.KoFormSettei(9, 0) = Me.Left
            SharedState.KoFormSettei(9, 1) = Me.Top
        ElseIf SharedState.HiutiChk = 2 Then
            SharedState.KoFormSettei(10, 0) = Me.Left
            SharedState.KoFormSettei(10, 1) = Me.Top
        ElseIf SharedState.HiutiChk = 3 Then
            SharedState.KoFormSettei(11, 0) = Me.Left
            SharedState.KoFormSettei(11, 1) = Me.Top

        End If

    End Sub

    Private Sub Button平行ＯＫ_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ParallelOkButton.Click, Button平行キャンセル.Click


        ' Both buttons share this handler. A property value of 0 takes the OK path and 1 takes the
        ' cancel path.
        If CallByName(sender, Messages.ilo(), CallType.Get) = 0 Then

            ' An empty box, or one equal to Messages.П(), is ignored with no message.
            If Text平行距離.Text = "" Or Text平行距離.Text = Messages.П() Then
                Exit Sub
            End If

            ' Val parses only the leading numeric part, so "abc" gives 0 and hits the warning.
            ' Oset keeps its previous value in that case.
            If Val(Text平行距離.Text) <= 0.0 Then
                MessageBox.Show(Messages.njl(), Messages.njm(), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                ' Truncates toward zero to one decimal. Example: "12.37" becomes 123.7, then Fix
                ' gives 123, then 12.3.
                SharedState.Oset = Fix(Val(Text平行距離.Text) * 10) / 10

            End If

        ElseIf CallByName(sender, Messages.ilo(), CallType.Get) = 1 Then
            SaveFlag = 0
            ' Close raises FormClosing, which restores the main form and saves this window's
            ' position.
            Me.Close()
        End If


    End Sub

    Private Sub 火打テンキー_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DiagonalOkButton.Click, Button火打キャンセル.Click

        ' Only a value of 1 has an effect here: it closes the form, which runs FormClosing.
        If CallByName(sender, Messages.ilo(), CallType.Get) = 0 Then

        ElseIf CallByName(sender, Messages.ilo(), CallType.Get) = 1 Then
            SaveFlag = 0
            Me.Close()

        End If

    End Sub

    Private Sub 制震テンキー_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DamperOkButton.Click, Button制震キャンセル.Click

        If CallByName(sender, Messages.ilo(), CallType.Get) = 0 Then

        ElseIf CallByName(sender, Messages.ilo(), CallType.Get) = 1 Then
            SaveFlag = 0
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Setting e.Handled drops the keystroke. A key passes if it lies between Messages.П() and
    ''' Messages.hrp(), or equals ilm, iln or isd.
    ''' </summary>
    Private Sub Text火打Ｘ距離_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DiagonalXBox.KeyPress, DiagonalYBox.KeyPress

        '0～9以外の時は、イベントをキャンセルして何も表示しないようにする
        If e.KeyChar < Messages.П() Or e.KeyChar > Messages.hrp() Then
            If e.KeyChar <> Messages.ilm() And
            e.KeyChar <> Messages.iln() And
            e.KeyChar <> Messages.isd() Then
                e.Handled = True
            End If
        End If
    End Sub


    Private Sub Text平行距離_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text平行距離.KeyPress

        '0～9以外の時は、イベントをキャンセルして何も表示しないようにする
        If e.KeyChar < Messages.П() Or e.KeyChar > Messages.hrp() Then
            ' Unlike the Diagonal boxes, this box does not accept the Messages.isd() character.
            If e.KeyChar <> Messages.ilm() And
            e.KeyChar <> Messages.iln() Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub 複写移動_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Radio移動.Click, Radio複写.Click
        ' Load checks Radio複写 for 0 and Radio移動 for 1. Each radio's property value must match that
        ' mapping for the choice to come back correctly next time.
        SharedState.CopyMoveChk = CallByName(sender, Messages.ilo(), CallType.Get)
    End Sub

    '==========================================================================
    '　処理      : 火打選択時の処理
    '　関数名    : Radio火打_Click
    '　戻り値    : なし
    '==========================================================================
    Private Sub Radio火打_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles Radio火打左上.Click, Radio火打左下.Click, Radio火打右上.Click, Radio火打右下.Click
        ' All four are reset first, so only the clicked radio ends up in Popup style.
        Radio火打右上.FlatStyle = FlatStyle.Standard
        Radio火打右下.FlatStyle = FlatStyle.Standard
        Radio火打左下.FlatStyle = FlatStyle.Standard
        Radio火打左上.FlatStyle = FlatStyle.Standard

        ' Property values 0 to 3 map to 右上, 右下, 左下 and 左上, the same order load uses for HiutiNO.
        If CallByName(sender, Messages.ilo(), CallType.Get) = 0 Then
            Radio火打右上.FlatStyle = FlatStyle.Popup
        End If

        If CallByName(sender, Messages.ilo(), CallType.Get) = 1 Then
            Radio火打右下.FlatStyle = FlatStyle.Popup
        End If

        If CallByName(sender, Messages.ilo(), CallType.Get) = 2 Then
            Radio火打左下.FlatStyle = FlatStyle.Popup
        End If

        If CallByName(sender, Messages.ilo(), CallType.Get) = 3 Then
            Radio火打左上.FlatStyle = FlatStyle.Popup
        End If

        火打描画()

    End Sub

    '==========================================================================
    '　処理      : 制震選択時の処理
    '　関数名    : Radio制震_Click
    '　戻り値    : なし
    '==========================================================================
    Private Sub Radio制震_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles Damper1TopRadio.Click, Damper1RightRadio.Click, Damper1BottomRadio.Click, Damper1LeftRadio.Click,
    Damper2TopRadio.Click, Damper2RightRadio.Click, Damper2BottomRadio.Click, Damper2LeftRadio.Click

        ' All eight are reset first, so exactly one keeps the Popup highlight.
        Damper1TopRadio.FlatStyle = FlatStyle.Standard
        Damper1RightRadio.FlatStyle = FlatStyle.Standard
        Damper1BottomRadio.FlatStyle = FlatStyle.Standard
        Damper1LeftRadio.FlatStyle = FlatStyle.Standard
        Damper2TopRadio.FlatStyle = FlatStyle.Standard
        Damper2RightRadio.FlatStyle = FlatStyle.Standard
        Damper2BottomRadio.FlatStyle = FlatStyle.Standard
        Damper2LeftRadio.FlatStyle = FlatStyle.Standard


        If CallByName(sender, Messages.ilo(), CallType.Get) = 0 Then
            Damper1TopRadio.FlatStyle = FlatStyle.Popup
        End If

        If CallByName(sender, Messages.ilo(), CallType.Get) = 1 Then
            Damper1RightRadio.FlatStyle = FlatStyle.Popup
        End If

        If CallByName(sender, Messages.ilo(), CallType.Get) = 2 Then
            Damper1BottomRadio.FlatStyle = FlatStyle.Popup
        End If

        If CallByName(sender, Messages.ilo(), CallType.Get) = 3 Then
            Damper1LeftRadio.FlatStyle = FlatStyle.Popup
        End If

        If CallByName(sender, Messages.ilo(), CallType.Get) = 4 Then
            Damper2TopRadio.FlatStyle = FlatStyle.Popup
        End If

        If CallByName(sender, Messages.ilo(), CallType.Get) = 5 Then
            Damper2RightRadio.FlatStyle = FlatStyle.Popup
        End If

        If CallByName(sender, Messages.ilo(), CallType.Get) = 6 Then
            Damper2BottomRadio.FlatStyle = FlatStyle.Popup
        End If

        If CallByName(sender, Messages.ilo(), CallType.Get) = 7 Then
            Damper2LeftRadio.FlatStyle = FlatStyle.Popup
        End If

        ' The sender's property value becomes DanperNo directly. 制震描画 treats 0/4, 1/5, 2/6 and 3/7
        ' as pairs with identical geometry.
        SharedState.DanperNo = CallByName(sender, Messages.ilo(), CallType.Get)

        制震描画()

    End Sub

    '========================================================================================
    '
    '　処理      : フォーカスを得たらテキストボックス内の文字を選択する
    '　関数名    : Text_Enter
    '
    '========================================================================================
    Private Sub Text_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
   Text平行距離.Enter, DiagonalXBox.Enter, DiagonalYBox.Enter

        ' Property values 1, 2 and 3 identify the parallel box, the X box and the Y box.
        If CallByName(sender, Messages.ilo(), CallType.Get) = 1 Then
            Text平行距離.SelectAll()
        ElseIf CallByName(sender, Messages.ilo(), CallType.Get) = 2 Then
            DiagonalXBox.SelectAll()
        ElseIf CallByName(sender, Messages.ilo(), CallType.Get) = 3 Then
            DiagonalYBox.SelectAll()
        End If

        ' The MouseDown that comes with this click would place the caret and drop the selection,
        ' so the flag lets MouseDown_Event select all again.
        If Control.MouseButtons <> MouseButtons.None Then mouseDownable = True
    End Sub

    '----フォーカスを得た後は、クリックされるまでテキストは選択された状態を保つ
    Private Sub MouseDown_Event(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _
    Text平行距離.MouseDown, DiagonalXBox.MouseDown, DiagonalYBox.MouseDown
        ' Acts once per mouse-driven focus. Later clicks inside the box place the caret normally.
        If mouseDownable Then
            If CallByName(sender, Messages.ilo(), CallType.Get) = 1 Then
                Text平行距離.SelectAll()
            ElseIf CallByName(sender, Messages.ilo(), CallType.Get) = 2 Then
                DiagonalXBox.SelectAll()
            ElseIf CallByName(sender, Messages.ilo(), CallType.Get) = 3 Then
                DiagonalYBox.SelectAll()
            End If
            mouseDownable = False
        End If
    End Sub


    Private Sub 火打描画()
        ' Any HyojiKakudairitu outside 1 to 5 leaves kakudai at 0, which turns every computed
        ' point into (0,0).
        Dim kakudai As Single
        kakudai = 0

        ' Maps zoom levels 1 to 5 onto factors 1 to 2 in steps of 0.25. For example, level 3 gives
        ' 1.5.
        If SharedState.HyojiKakudairitu = 1 Then
            kakudai = 1
        ElseIf SharedState.HyojiKakudairitu = 2 Then
            kakudai = 1.25
        ElseIf SharedState.HyojiKakudairitu = 3 Then
            kakudai = 1.5
        ElseIf SharedState.HyojiKakudairitu = 4 Then
            kakudai = 1.75
        ElseIf SharedState.HyojiKakudairitu = 5 Then
            kakudai = 2
        End If


        ' HiutiNO is derived from the radios' Checked state. If none is checked, the previous
        ' value stays.
        If Radio火打右上.Checked = True Then
            SharedState.HiutiNO = 0
        End If

        If Radio火打右下.Checked = True Then
            SharedState.HiutiNO = 1
        End If

        If Radio火打左下.Checked = True Then
            SharedState.HiutiNO = 2
        End If

        If Radio火打左上.Checked = True Then
            SharedState.HiutiNO = 3
        End If

        ' Uses the same one-decimal truncation as the parallel distance. An empty or non-numeric
        ' box gives 0.
        SharedState.OsetHiuti(0) = Fix(Val(DiagonalXBox.Text) * 10) / 10
        SharedState.OsetHiuti(1) = Fix(Val(DiagonalYBox.Text) * 10) / 10

        ' Each corner flips the signs of the 747 and 153 terms, and Y is negated first. Example
        ' for 0 with X 100, scaleFactor 0.1, kakudai 1: point 0 X = Int(84.7) = 84. Int floors, so
        ' a result of -84.7 gives -85.
        If SharedState.HiutiNO = 0 Then
            SharedState.ptSakuzu(0).X = Int(((SharedState.OsetHiuti(0) + 747) * SharedState.scaleFactor) * kakudai)
            SharedState.ptSakuzu(0).Y = Int(((-SharedState.OsetHiuti(1) - 153) * SharedState.scaleFactor) * kakudai)
            SharedState.ptSakuzu(1).X = Int(((SharedState.OsetHiuti(0) + 153) * SharedState.scaleFactor) * kakudai)
            SharedState.ptSakuzu(1).Y = Int(((-SharedState.OsetHiuti(1) - 747) * SharedState.scaleFactor) * kakudai)
        ElseIf SharedState.HiutiNO = 1 Then
            SharedState.ptSakuzu(0).X = Int(((SharedState.OsetHiuti(0) + 747) * SharedState.scaleFactor) * kakudai)
            SharedState.ptSakuzu(0).Y = Int(((-SharedState.OsetHiuti(1) + 153) * SharedState.scaleFactor) * kakudai)
            SharedState.ptSakuzu(1).X = Int(((SharedState.OsetHiuti(0) + 153) * SharedState.scaleFactor) * kakudai)
            SharedState.ptSakuzu(1).Y = Int(((-SharedState.OsetHiuti(1) + 747) * SharedState.scaleFactor) * kakudai)
        ElseIf SharedState.HiutiNO = 2 Then
            SharedState.ptSakuzu(0).X = Int(((SharedState.OsetHiuti(0) - 747) * SharedState.scaleFactor) * kakudai)
            SharedState.ptSakuzu(0).Y = Int(((-SharedState.OsetHiuti(1) + 153) * SharedState.scaleFactor) * kakudai)
            SharedState.ptSakuzu(1).X = Int(((SharedState.OsetHiuti(0) - 153) * SharedState.scaleFactor) * kakudai)
            SharedState.ptSakuzu(1).Y = Int(((-SharedState.OsetHiuti(1) + 747) * SharedState.scaleFactor) * kakudai)
        ElseIf SharedState.HiutiNO = 3 Then
            SharedState.ptSakuzu(0).X = Int(((SharedState.OsetHiuti(0) - 747) * SharedState.scaleFactor) * kakudai)
            SharedState.ptSakuzu(0).Y = Int(((-SharedState.OsetHiuti(1) - 153) * SharedState.scaleFactor) * kakudai)
            SharedState.ptSakuzu(1).X = Int(((SharedState.OsetHiuti(0) - 153) * SharedState.scaleFactor) * kakudai)
            SharedState.ptSakuzu(1).Y = Int(((-SharedState.OsetHiuti(1) - 747) * SharedState.scaleFactor) * kakudai)
        End If

        ' Every recompute raises drawFlag and moves ptEnd to -500000, -500000 in SharedState.
        SharedState.drawFlag = True
        SharedState.ptEnd.X = -500000
        SharedState.ptEnd.Y = -500000

    End Sub

    Private Sub 制震描画()
        Dim kakudai As Single
        kakudai = 0

        If SharedState.HyojiKakudairitu = 1 Then
            kakudai = 1
        ElseIf SharedState.HyojiKakudairitu = 2 Then
            kakudai = 1.25
        ElseIf SharedState.HyojiKakudairitu = 3 Then
            kakudai = 1.5
        ElseIf SharedState.HyojiKakudairitu = 4 Then
            kakudai = 1.75
        ElseIf SharedState.HyojiKakudairitu = 5 Then
            kakudai = 2
        End If

        '1上 2左右
        If SharedState.DanperNo = 0 Or SharedState.DanperNo = 4 Then
            ' Builds three points: point 0 at distance Ykiten from the origin, and points 1 and 2
            ' a further YHeight out, Yhaba to either side. Example with Ykiten 100, YHeight 50,
            ' Yhaba 30, scaleFactor 1, kakudai 1.5: (0,-150), (-45,-225), (45,-225).
            SharedState.ptSakuzu(0).X = 0
            SharedState.ptSakuzu(0).Y = -Int((SharedState.Ykiten * SharedState.scaleFactor) * kakudai)

            SharedState.ptSakuzu(1).X = -Int((SharedState.Yhaba * SharedState.scaleFactor) * kakudai)
            SharedState.ptSakuzu(1).Y = -Int(((SharedState.Ykiten + SharedState.YHeight) * SharedState.scaleFactor) * kakudai)

            SharedState.ptSakuzu(2).X = Int((SharedState.Yhaba * SharedState.scaleFactor) * kakudai)
            SharedState.ptSakuzu(2).Y = -Int(((SharedState.Ykiten + SharedState.YHeight) * SharedState.scaleFactor) * kakudai)
            '1右  2上下
        ElseIf SharedState.DanperNo = 1 Or SharedState.DanperNo = 5 Then
            ' The same shape turned to the positive X side: the distance runs along X and the
            ' ±Yhaba spread runs along Y.
            SharedState.ptSakuzu(0).X = Int((SharedState.Ykiten * SharedState.scaleFactor) * kakudai)
            SharedState.ptSakuzu(0).Y = 0

            SharedState.ptSakuzu(1).X = Int(((SharedState.Ykiten + SharedState.YHeight) * SharedState.scaleFactor) * kakudai)
            SharedState.ptSakuzu(1).Y = -Int((SharedState.Yhaba * SharedState.scaleFactor) * kakudai)

            SharedState.ptSakuzu(2).X = Int(((SharedState.Ykiten + SharedState.YHeight) * SharedState.scaleFactor) * kakudai)
            SharedState.ptSakuzu(2).Y = Int((SharedState.Yhaba * SharedState.scaleFactor) * kakudai)
            '1下　2左右
        ElseIf SharedState.DanperNo = 2 Or SharedState.DanperNo = 6 Then
            SharedState.ptSakuzu(0).X = 0
            SharedState.ptSakuzu(0).Y = Int((SharedState.Ykiten * SharedState.scaleFactor) * kakudai)

            SharedState.ptSakuzu(1).X = -Int((SharedState.Yhaba * SharedState.scaleFactor) * kakudai)
            SharedState.ptSakuzu(1).Y = Int(((SharedState.Ykiten + SharedState.YHeight) * SharedState.scaleFactor) * kakudai)

            SharedState.ptSakuzu(2).X = Int((SharedState.Yhaba * SharedState.scaleFactor) * kakudai)
            SharedState.ptSakuzu(2).Y = Int(((SharedState.Ykiten + SharedState.YHeight) * SharedState.scaleFactor) * kakudai)
            '1左　2上下
        ElseIf SharedState.DanperNo = 3 Or SharedState.DanperNo = 7 Then
            ' The sign here is applied after Int, so -Int(22.5) gives -22. 火打描画 applies Int to the
            ' negative value instead, which gives -23.
            SharedState.ptSakuzu(0).X = -Int((SharedState.Ykiten * SharedState.scaleFactor) * kakudai)
            SharedState.ptSakuzu(0).Y = 0

            SharedState.ptSakuzu(1).X = -Int(((SharedState.Ykiten + SharedState.YHeight) * SharedState.scaleFactor) * kakudai)


            SharedState.ptSakuzu(1).Y = -Int((SharedState.Yhaba * SharedState.scaleFactor) * kakudai)

            SharedState.ptSakuzu(2).X = -Int(((SharedState.Ykiten + SharedState.YHeight) * SharedState.scaleFactor) * kakudai)
            SharedState.ptSakuzu(2).Y = Int((SharedState.Yhaba * SharedState.scaleFactor) * kakudai)

        End If

        ' Same drawFlag and ptEnd update as 火打描画.
        SharedState.drawFlag = True
        SharedState.ptEnd.X = -500000
        SharedState.ptEnd.Y = -500000

    End Sub

    ''' <summary>
    ''' Runs on every change, including the text set during load, so the preview follows each
    ''' keystroke.
    ''' </summary>
    Private Sub TextChangedＸ距離_Event(ByVal sender As Object, ByVal e As System.EventArgs) Handles DiagonalXBox.TextChanged
        火打描画()
    End Sub

    Private Sub TextChangedＹ距離_Event(ByVal sender As Object, ByVal e As System.EventArgs) Handles DiagonalYBox.TextChanged
        火打描画()
    End Sub
End Class
End Namespace
