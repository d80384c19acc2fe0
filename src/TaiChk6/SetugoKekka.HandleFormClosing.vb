' Runs when the joint-result (接合部結果) window closes and returns the main CAD window, maincad, to a
' usable state that depends on which mode the results were shown in. The mode is the shared
' KekkaFormChk value. At 1 or below, this window's bounds or window state are written into the
' SetugoKekkaGamen array, and at exactly 1 the selected floor is saved too. Next, the open flag is
' cleared and maincad's navigation images are reset. A branch for mode 0, modes 3 and 5, mode 4 or
' mode 10 then re-enables the menus, panels and toolbar buttons that mode needs. Mode 0 also
' pushes the stored floor and input-mode settings back onto maincad's buttons, and every path ends
' by setting the auto-save timer, redrawing maincad and focusing main_bord.
Option Strict Off
Option Explicit On
Namespace TaiChk6
Partial Public Class SetugoKekka
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' The handler never sets e.Cancel, so the close always goes ahead and everything below is
    ''' cleanup. The ElseIf chain reads KekkaFormChk as it stood on entry, because nothing before
    ''' the chain changes it. Values that match no branch, such as 1, 2, 6 to 9 or anything above
    ''' 10, skip the whole chain. For those values only the common steps run: saving geometry where
    ''' it applies, clearing the flag, resetting images, the timer, the redraw and the focus.
    ''' </summary>
    Private Sub HandleFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing


        Dim work As String = ""




        '=============================================================================
        '接合部結果
        '=============================================================================
        If StructuralCalc.SharedState.KekkaFormChk <= 1 Then
            '--------------------------------------------------------------------------
            If WindowState = FormWindowState.Normal Then
                ' Bounds are stored only while the window is Normal, in slots 1 to 4 as width,
                ' height, left and top. When the window is maximized or minimized these slots are
                ' left untouched, so the last normal-size bounds are not overwritten by the
                ' maximized or minimized dimensions. The values go into
                ' StructuralCalc.SharedState, outside this form, so they outlive the closing
                ' window.
                StructuralCalc.SharedState.SetugoKekkaGamen(1) = Width
                StructuralCalc.SharedState.SetugoKekkaGamen(2) = Height
                StructuralCalc.SharedState.SetugoKekkaGamen(3) = Left
                StructuralCalc.SharedState.SetugoKekkaGamen(4) = Top
            Else
                ' A maximized or minimized window records only its WindowState in slot 0, which
                ' keeps the window state apart from the normal-size bounds in slots 1 to 4.
                StructuralCalc.SharedState.SetugoKekkaGamen(0) = WindowState
            End If
            '--------------------------------------------------------------------------

            '--------------------------------------------------------------------------
            If StructuralCalc.SharedState.KekkaFormChk = 1 Then
                ' Only mode 1 keeps the floor choice. Slot 6 holds a zero-based floor, so a
                ' checked Radio２階 stores 1 and Radio３階 stores 2. The three If lines are
                ' independent, and if none of the radios is checked, slot 6 keeps whatever value
                ' it held before.
                If Radio１階.Checked = True Then StructuralCalc.SharedState.SetugoKekkaGamen(6) = 0
                If Radio２階.Checked = True Then StructuralCalc.SharedState.SetugoKekkaGamen(6) = 1
                If Radio３階.Checked = True Then StructuralCalc.SharedState.SetugoKekkaGamen(6) = 2

            End If
        End If
        '--------------------------------------------------------------------------

        '********************************************************************
        Cursor.Current = Cursors.WaitCursor
        '********************************************************************

        '********************************************************************
        StructuralCalc.SharedState.SetugoKekkaFormChk = False

        ' The open flag for this window is now False. Every navigation button on maincad therefore
        ' gets its plain "1" image, which removes whatever highlight it carried while the results
        ' were shown. Mode 0 later puts a "2" image back on the floor 1 or floor 2 button, and
        ' mode 4 does the same for floor 1, 2 or 3.
        My.Forms.maincad.ToolStrip概要.Image = My.Resources.Resources.Settei1
        My.Forms.maincad.ToolStrip１階.Image = My.Resources.Resources.Group1Image1
        My.Forms.maincad.ToolStrip２階.Image = My.Resources.Resources.Group2Image1
        My.Forms.maincad.ToolStrip３階.Image = My.Resources.Resources.Group3Image1
        My.Forms.maincad.ToolStrip計算結果.Image = My.Resources.Resources.keisan01
        My.Forms.maincad.ToolStripＸ方向軸組.Image = My.Resources.Resources.Xjiku1
        My.Forms.maincad.YAxisFrameButton.Image = My.Resources.Resources.Yjiku1
        My.Forms.maincad.ToolStrip斜め軸組.Image = My.Resources.Resources.Njiku1
        '********************************************************************

        If StructuralCalc.SharedState.KekkaFormChk = 0 Then
            ' When _calcSkipped is False, the hardware plan display is switched on. KanaHyojiCHK
            ' becomes 1 and SetugoHeimenChk becomes 0, the plain 金物平面表示 item is checked while the
            ' N-value and 無 items are unchecked, and all hardware and joint-spec menu items are
            ' enabled. When _calcSkipped is True, these flags and menu items keep their current
            ' state.
            If _calcSkipped = False Then
                StructuralCalc.SharedState.KanaHyojiCHK = 1
                StructuralCalc.SharedState.SetugoHeimenChk = 0
                My.Forms.maincad.金物平面表示ToolStripMenuItem.Checked = True
                My.Forms.maincad.金物Ｎ値平面表示ToolStripMenuItem.Checked = False
                My.Forms.maincad.金物い平面表示無ToolStripMenuItem.Checked = False
                My.Forms.maincad.金物平面表示ToolStripMenuItem.Enabled = True
                My.Forms.maincad.金物Ｎ値平面表示ToolStripMenuItem.Enabled = True
                My.Forms.maincad.金物い平面表示無ToolStripMenuItem.Enabled = True
                My.Forms.maincad.金物数量一覧ToolStripMenuItem.Enabled = True
                My.Forms.maincad.接合部仕様ToolStripMenuItem.Enabled = True
            End If

            ' FloorDisplay is treated as a two-way choice. A value of 0 selects floor 1 with Kaisu
            ' 1, and any other value selects floor 2 with Kaisu 2, so FloorDisplay 2 also gives
            ' Kaisu 2. Kaisu is one-based, unlike the zero-based floor kept in slot 6.
            If StructuralCalc.SharedState.FloorDisplay = 0 Then
                My.Forms.maincad.ToolStrip１階.Checked = True
                My.Forms.maincad.ToolStrip１階.Image = My.Resources.Resources.Group1Image2
                StructuralCalc.SharedState.Kaisu = 1
                ' On floor 1 the lower, current and upper radio set follows Kaidate. A value of 0
                ' hides all three buttons. Any other value shows them, disables the lower-floor
                ' button and enables and checks the current-floor button.
                If StructuralCalc.SharedState.Kaidate = 0 Then
                    My.Forms.maincad.RadioButton下階.Visible = False
                    My.Forms.maincad.RadioButton当階.Visible = False
                    My.Forms.maincad.RadioButton上階.Visible = False
                Else
                    My.Forms.maincad.RadioButton下階.Visible = True
                    My.Forms.maincad.RadioButton当階.Visible = True
                    My.Forms.maincad.RadioButton上階.Visible = True
                    My.Forms.maincad.RadioButton下階.Enabled = False
                    My.Forms.maincad.RadioButton当階.Enabled = True
                    My.Forms.maincad.RadioButton上階.Enabled = True
                    My.Forms.maincad.RadioButton当階.Checked = True
                End If
            Else
                ' The floor 2 path never changes the Visible state of the three radios. It only
                ' adjusts Enabled and the checked button, so the radios stay hidden if an earlier
                ' call hid them.
                My.Forms.maincad.ToolStrip２階.Checked = True
                My.Forms.maincad.ToolStrip２階.Image = My.Resources.Resources.Group2Image2
                StructuralCalc.SharedState.Kaisu = 2
                ' On floor 2, Kaidate 1 leaves only the current-floor button enabled, and Kaidate
                ' 2 enables the upper-floor button as well. The lower-floor button is disabled in
                ' both cases. Kaidate 0, 3 or any other value falls through and leaves all three
                ' radios as they were.
                If StructuralCalc.SharedState.Kaidate = 1 Then
                    My.Forms.maincad.RadioButton下階.Enabled = False
                    My.Forms.maincad.RadioButton当階.Enabled = True
                    My.Forms.maincad.RadioButton上階.Enabled = False
                    My.Forms.maincad.RadioButton当階.Checked = True
                ElseIf StructuralCalc.SharedState.Kaidate = 2 Then
                    My.Forms.maincad.RadioButton下階.Enabled = False
                    My.Forms.maincad.RadioButton当階.Enabled = True
                    My.Forms.maincad.RadioButton上階.Enabled = True
                    My.Forms.maincad.RadioButton当階.Checked = True
                End If
            End If

            ' AxisDisplay is reset to 0 and main_bord is made visible before the input-mode
            ' buttons are restored on top of it.
            StructuralCalc.SharedState.AxisDisplay = 0
            My.Forms.maincad.main_bord.Visible = True
            '********************************************************************

            If StructuralCalc.SharedState.PointStyle = 3 Then My.Forms.maincad.RadioButtonグリッド.Checked = False
            ' From here through the WorkStyle block, the button whose code equals the stored value
            ' is unchecked, and the blocks further down check that same button again. A
            ' RadioButton raises CheckedChanged only when Checked actually changes, so this
            ' false-then-true pair makes the event fire even if the button was already checked.
            ' For example, PointStyle 1 unchecks and then rechecks RadioButton端点. Each value
            ' matches at most one line, so the order of the If lines makes no difference.
            If StructuralCalc.SharedState.PointStyle = 0 Then My.Forms.maincad.RadioButtonフリー.Checked = False
            If StructuralCalc.SharedState.PointStyle = 1 Then My.Forms.maincad.RadioButton端点.Checked = False
            If StructuralCalc.SharedState.PointStyle = 2 Then My.Forms.maincad.RadioButton交点.Checked = False
            If StructuralCalc.SharedState.PointStyle = 5 Then My.Forms.maincad.RadioButton線上点.Checked = False
            If StructuralCalc.SharedState.PointStyle = 6 Then My.Forms.maincad.RadioButton直角点.Checked = False
            If StructuralCalc.SharedState.PointStyle = 4 Then My.Forms.maincad.RadioButton中点.Checked = False

            ' WorkSentakuSyile codes 0 to 11 each map to exactly one button here, although the
            ' lines list them out of numeric order. A code outside that range matches no line, and
            ' then no category button is toggled.
            If StructuralCalc.SharedState.WorkSentakuSyile = 0 Then My.Forms.maincad.RadioButton床入力.Checked = False
            If StructuralCalc.SharedState.WorkSentakuSyile = 1 Then My.Forms.maincad.RadioButton壁入力.Checked = False
            If StructuralCalc.SharedState.WorkSentakuSyile = 3 Then My.Forms.maincad.RadioButton柱入力.Checked = False
            If StructuralCalc.SharedState.WorkSentakuSyile = 4 Then My.Forms.maincad.RadioButton梁入力.Checked = False
            If StructuralCalc.SharedState.WorkSentakuSyile = 6 Then My.Forms.maincad.RadioButton小屋裏物置.Checked = False
            If StructuralCalc.SharedState.WorkSentakuSyile = 7 Then My.Forms.maincad.RadioButton部屋線消去.Checked = False
            If StructuralCalc.SharedState.WorkSentakuSyile = 2 Then My.Forms.maincad.RadioButton通り芯入力.Checked = False
            If StructuralCalc.SharedState.WorkSentakuSyile = 5 Then My.Forms.maincad.RadioButton床面積入力.Checked = False
            If StructuralCalc.SharedState.WorkSentakuSyile = 10 Then My.Forms.maincad.RadioButtonバルコニー.Checked = False
            If StructuralCalc.SharedState.WorkSentakuSyile = 9 Then My.Forms.maincad.RadioButton準耐力壁.Checked = False
            If StructuralCalc.SharedState.WorkSentakuSyile = 11 Then My.Forms.maincad.RadioButton床剛性.Checked = False
            If StructuralCalc.SharedState.WorkSentakuSyile = 8 Then My.Forms.maincad.RadioButton耐力壁線.Checked = False


            ' WorkStyle codes 0 to 24, 31, 32 and 35 to 68 each have a button. Codes in the gaps,
            ' such as 25 to 30, 33 or 34, match nothing, so every style button keeps its current
            ' state.
            If StructuralCalc.SharedState.WorkStyle = 0 Then My.Forms.maincad.RadioButton補助線.Checked = False
            If StructuralCalc.SharedState.WorkStyle = 1 Then My.Forms.maincad.RadioButton単線削除.Checked = False
            If StructuralCalc.SharedState.WorkStyle = 2 Then My.Forms.maincad.RadioButtonエリア削除.Checked = False
            If StructuralCalc.SharedState.WorkStyle = 3 Then My.Forms.maincad.RadioButton四角床.Checked = False
            If StructuralCalc.SharedState.WorkStyle = 4 Then My.Forms.maincad.RadioButton移動.Checked = False
            If StructuralCalc.SharedState.WorkStyle = 5 Then My.Forms.maincad.RadioButton複写.Checked = False
            If StructuralCalc.SharedState.WorkStyle = 6 Then My.Forms.maincad.RadioButton選択.Checked = False
            If StructuralCalc.SharedState.WorkStyle = 7 Then My.Forms.maincad.RadioButton三角床.Checked = False
            If StructuralCalc.SharedState.WorkStyle = 8 Then My.Forms.maincad.RadioButton壁01.Checked = False
            If StructuralCalc.SharedState.WorkStyle = 9 Then My.Forms.maincad.RadioButton壁02.Checked = False
            If StructuralCalc.SharedState.WorkStyle = 10 Then My.Forms.maincad.RadioButton壁03.Checked = False
            If StructuralCalc.SharedState.WorkStyle = 11 Then My.Forms.maincad.RadioButton壁04.Checked = False
            If StructuralCalc.SharedState.WorkStyle = 12 Then My.Forms.maincad.RadioButton壁05.Checked = False
            If StructuralCalc.SharedState.WorkStyle = 13 Then My.Forms.maincad.RadioButton壁06.Checked = False
            If StructuralCalc.SharedState.WorkStyle = 14 Then My.Forms.maincad.RadioButton壁07.Checked = False
            If StructuralCalc.SharedState.WorkStyle = 15 Then My.Forms.maincad.RadioButton壁08.Checked = False
            If StructuralCalc.SharedState.WorkStyle = 16 Then My.Forms.maincad.RadioButton壁09.Checked = False
            If StructuralCalc.SharedState.WorkStyle = 17 Then My.Forms.maincad.RadioButton壁10.Checked = False
            If StructuralCalc.SharedState.WorkStyle = 18 Then My.Forms.maincad.RadioButton平行複写.Checked = False
            If StructuralCalc.SharedState.WorkStyle = 19 Then My.Forms.maincad.RadioButton単柱.Checked = False
            If StructuralCalc.SharedState.WorkStyle = 20 Then My.Forms.maincad.RadioButton梁配置.Checked = False
            ' Codes 21 and 22 belong to the same style sequence as the other buttons, even though
            ' their buttons are named XDirection and YDirection.
            If StructuralCalc.SharedState.WorkStyle = 21 Then My.Forms.maincad.XDirection.Checked = False
            If StructuralCalc.SharedState.WorkStyle = 22 Then My.Forms.maincad.YDirection.Checked = False
            If StructuralCalc.SharedState.WorkStyle = 23 Then My.Forms.maincad.RadioButton通し柱.Checked = False
            If StructuralCalc.SharedState.WorkStyle = 24 Then My.Forms.maincad.RadioButton出隅柱.Checked = False
            If StructuralCalc.SharedState.WorkStyle = 31 Then My.Forms.maincad.RadioButton多角入力.Checked = False
            If StructuralCalc.SharedState.WorkStyle = 32 Then My.Forms.maincad.RadioButton火打.Checked = False
            If StructuralCalc.SharedState.WorkStyle = 35 Then My.Forms.maincad.RadioButton数値入力.Checked = False
            If StructuralCalc.SharedState.WorkStyle = 36 Then My.Forms.maincad.RadioButton制震金具.Checked = False
            If StructuralCalc.SharedState.WorkStyle = 37 Then My.Forms.maincad.RadioButton垂れ壁.Checked = False

            If StructuralCalc.SharedState.WorkStyle = 38 Then My.Forms.maincad.RadioButton壁11.Checked = False
            If StructuralCalc.SharedState.WorkStyle = 39 Then My.Forms.maincad.RadioButton壁12.Checked = False
            If StructuralCalc.SharedState.WorkStyle = 40 Then My.Forms.maincad.RadioButton壁13.Checked = False
            If StructuralCalc.SharedState.WorkStyle = 41 Then My.Forms.maincad.RadioButton壁14.Checked = False
            If StructuralCalc.SharedState.WorkStyle = 42 Then My.Forms.maincad.RadioButton壁15.Checked = False
            If StructuralCalc.SharedState.WorkStyle = 43 Then My.Forms.maincad.RadioButton壁16.Checked = False
            If StructuralCalc.SharedState.WorkStyle = 44 Then My.Forms.maincad.RadioButton壁17.Checked = False
            If StructuralCalc.SharedState.WorkStyle = 45 Then My.Forms.maincad.RadioButton壁18.Checked = False
            If StructuralCalc.SharedState.WorkStyle = 46 Then My.Forms.maincad.RadioButton壁19.Checked = False
            If StructuralCalc.SharedState.WorkStyle = 47 Then My.Forms.maincad.RadioButton壁20.Checked = False

            If StructuralCalc.SharedState.WorkStyle = 48 Then My.Forms.maincad.RadioButton制震壁.Checked = False

            If StructuralCalc.SharedState.WorkStyle = 49 Then My.Forms.maincad.RadioButton特殊A.Checked = False
            If StructuralCalc.SharedState.WorkStyle = 50 Then My.Forms.maincad.RadioButton特殊B.Checked = False
            If StructuralCalc.SharedState.WorkStyle = 51 Then My.Forms.maincad.RadioButton特殊C.Checked = False
            If StructuralCalc.SharedState.WorkStyle = 52 Then My.Forms.maincad.RadioButton特殊D.Checked = False
            If StructuralCalc.SharedState.WorkStyle = 53 Then My.Forms.maincad.RadioButton特殊E.Checked = False
            If StructuralCalc.SharedState.WorkStyle = 54 Then My.Forms.maincad.RadioButton特殊F.Checked = False
            If StructuralCalc.SharedState.WorkStyle = 55 Then My.Forms.maincad.RadioButton特殊G.Checked = False
            If StructuralCalc.SharedState.WorkStyle = 56 Then My.Forms.maincad.RadioButton特殊H.Checked = False
            If StructuralCalc.SharedState.WorkStyle = 57 Then My.Forms.maincad.RadioButton特殊I.Checked = False
            If StructuralCalc.SharedState.WorkStyle = 58 Then My.Forms.maincad.RadioButton特殊J.Checked = False
            If StructuralCalc.SharedState.WorkStyle = 59 Then My.Forms.maincad.RadioButton特殊K.Checked = False
            If StructuralCalc.SharedState.WorkStyle = 60 Then My.Forms.maincad.RadioButton特殊L.Checked = False
            If StructuralCalc.SharedState.WorkStyle = 61 Then My.Forms.maincad.RadioButton特殊M.Checked = False
            If StructuralCalc.SharedState.WorkStyle = 62 Then My.Forms.maincad.RadioButton特殊N.Checked = False
            If StructuralCalc.SharedState.WorkStyle = 63 Then My.Forms.maincad.RadioButton特殊O.Checked = False
            If StructuralCalc.SharedState.WorkStyle = 64 Then My.Forms.maincad.RadioButton特殊P.Checked = False
            If StructuralCalc.SharedState.WorkStyle = 65 Then My.Forms.maincad.RadioButton特殊Q.Checked = False
            If StructuralCalc.SharedState.WorkStyle = 66 Then My.Forms.maincad.RadioButton特殊R.Checked = False
            If StructuralCalc.SharedState.WorkStyle = 67 Then My.Forms.maincad.RadioButton特殊S.Checked = False
            If StructuralCalc.SharedState.WorkStyle = 68 Then My.Forms.maincad.RadioButton特殊T.Checked = False

            ' Second pass: the same buttons are checked again, which raises CheckedChanged once
            ' more and leaves maincad's point, category and style buttons matching PointStyle,
            ' WorkSentakuSyile and WorkStyle. This pass has to follow the whole unchecking pass.
            ' If the two passes were swapped, each matching button would end up unchecked.
            If StructuralCalc.SharedState.PointStyle = 3 Then My.Forms.maincad.RadioButtonグリッド.Checked = True
            If StructuralCalc.SharedState.PointStyle = 0 Then My.Forms.maincad.RadioButtonフリー.Checked = True
            If StructuralCalc.SharedState.PointStyle = 1 Then My.Forms.maincad.RadioButton端点.Checked = True
            If StructuralCalc.SharedState.PointStyle = 2 Then My.Forms.maincad.RadioButton交点.Checked = True
            If StructuralCalc.SharedState.PointStyle = 5 Then My.Forms.maincad.RadioButton線上点.Checked = True
            If StructuralCalc.SharedState.PointStyle = 6 Then My.Forms.maincad.RadioButton直角点.Checked = True
            If StructuralCalc.SharedState.PointStyle = 4 Then My.Forms.maincad.RadioButton中点.Checked = True

            ' The category codes here mirror the unchecking list above one for one, so any code
            ' unchecked earlier is checked again.
            If StructuralCalc.SharedState.WorkSentakuSyile = 0 Then My.Forms.maincad.RadioButton床入力.Checked = True
            If StructuralCalc.SharedState.WorkSentakuSyile = 1 Then My.Forms.maincad.RadioButton壁入力.Checked = True
            If StructuralCalc.SharedState.WorkSentakuSyile = 3 Then My.Forms.maincad.RadioButton柱入力.Checked = True
            If StructuralCalc.SharedState.WorkSentakuSyile = 4 Then My.Forms.maincad.RadioButton梁入力.Checked = True
            If StructuralCalc.SharedState.WorkSentakuSyile = 6 Then My.Forms.maincad.RadioButton小屋裏物置.Checked = True
            If StructuralCalc.SharedState.WorkSentakuSyile = 7 Then My.Forms.maincad.RadioButton部屋線消去.Checked = True
            If StructuralCalc.SharedState.WorkSentakuSyile = 2 Then My.Forms.maincad.RadioButton通り芯入力.Checked = True
            If StructuralCalc.SharedState.WorkSentakuSyile = 5 Then My.Forms.maincad.RadioButton床面積入力.Checked = True
            If StructuralCalc.SharedState.WorkSentakuSyile = 10 Then My.Forms.maincad.RadioButtonバルコニー.Checked = True
            If StructuralCalc.SharedState.WorkSentakuSyile = 9 Then My.Forms.maincad.RadioButton準耐力壁.Checked = True
            If StructuralCalc.SharedState.WorkSentakuSyile = 11 Then My.Forms.maincad.RadioButton床剛性.Checked = True
            If StructuralCalc.SharedState.WorkSentakuSyile = 8 Then My.Forms.maincad.RadioButton耐力壁線.Checked = True

            ' The style codes and gaps are the same as in the unchecking pass, so a WorkStyle
            ' value of 25 still leaves every style button as it was.
            If StructuralCalc.SharedState.WorkStyle = 0 Then My.Forms.maincad.RadioButton補助線.Checked = True
            If StructuralCalc.SharedState.WorkStyle = 1 Then My.Forms.maincad.RadioButton単線削除.Checked = True
            If StructuralCalc.SharedState.WorkStyle = 2 Then My.Forms.maincad.RadioButtonエリア削除.Checked = True
            If StructuralCalc.SharedState.WorkStyle = 3 Then My.Forms.maincad.RadioButton四角床.Checked = True
            If StructuralCalc.SharedState.WorkStyle = 4 Then My.Forms.maincad.RadioButton移動.Checked = True
            If StructuralCalc.SharedState.WorkStyle = 5 Then My.Forms.maincad.RadioButton複写.Checked = True
            If StructuralCalc.SharedState.WorkStyle = 6 Then My.Forms.maincad.RadioButton選択.Checked = True
            If StructuralCalc.SharedState.WorkStyle = 7 Then My.Forms.maincad.RadioButton三角床.Checked = True
            If StructuralCalc.SharedState.WorkStyle = 8 Then My.Forms.maincad.RadioButton壁01.Checked = True
            If StructuralCalc.SharedState.WorkStyle = 9 Then My.Forms.maincad.RadioButton壁02.Checked = True
            If StructuralCalc.SharedState.WorkStyle = 10 Then My.Forms.maincad.RadioButton壁03.Checked = True
            If StructuralCalc.SharedState.WorkStyle = 11 Then My.Forms.maincad.RadioButton壁04.Checked = True
            If StructuralCalc.SharedState.WorkStyle = 12 Then My.Forms.maincad.RadioButton壁05.Checked = True
            If StructuralCalc.SharedState.WorkStyle = 13 Then My.Forms.maincad.RadioButton壁06.Checked = True
            If StructuralCalc.SharedState.WorkStyle = 14 Then My.Forms.maincad.RadioButton壁07.Checked = True
            If StructuralCalc.SharedState.WorkStyle = 15 Then My.Forms.maincad.RadioButton壁08.Checked = True
            If StructuralCalc.SharedState.WorkStyle = 16 Then My.Forms.maincad.RadioButton壁09.Checked = True
            If StructuralCalc.SharedState.WorkStyle = 17 Then My.Forms.maincad.RadioButton壁10.Checked = True
            If StructuralCalc.SharedState.WorkStyle = 18 Then My.Forms.maincad.RadioButton平行複写.Checked = True
            If StructuralCalc.SharedState.WorkStyle = 19 Then My.Forms.maincad.RadioButton単柱.Checked = True
            If StructuralCalc.SharedState.WorkStyle = 20 Then My.Forms.maincad.RadioButton梁配置.Checked = True
            If StructuralCalc.SharedState.WorkStyle = 21 Then My.Forms.maincad.XDirection.Checked = True
            If StructuralCalc.SharedState.WorkStyle = 22 Then My.Forms.maincad.YDirection.Checked = True
            If StructuralCalc.SharedState.WorkStyle = 23 Then My.Forms.maincad.RadioButton通し柱.Checked = True
            If StructuralCalc.SharedState.WorkStyle = 24 Then My.Forms.maincad.RadioButton出隅柱.Checked = True
            If StructuralCalc.SharedState.WorkStyle = 31 Then My.Forms.maincad.RadioButton多角入力.Checked = True
            If StructuralCalc.SharedState.WorkStyle = 32 Then My.Forms.maincad.RadioButton火打.Checked = True
            If StructuralCalc.SharedState.WorkStyle = 35 Then My.Forms.maincad.RadioButton数値入力.Checked = True
            If StructuralCalc.SharedState.WorkStyle = 36 Then My.Forms.maincad.RadioButton制震金具.Checked = True
            If StructuralCalc.SharedState.WorkStyle = 37 Then My.Forms.maincad.RadioButton垂れ壁.Checked = True

            If StructuralCalc.SharedState.WorkStyle = 38 Then My.Forms.maincad.RadioButton壁11.Checked = True
            If StructuralCalc.SharedState.WorkStyle = 39 Then My.Forms.maincad.RadioButton壁12.Checked = True
            If StructuralCalc.SharedState.WorkStyle = 40 Then My.Forms.maincad.RadioButton壁13.Checked = True
            If StructuralCalc.SharedState.WorkStyle = 41 Then My.Forms.maincad.RadioButton壁14.Checked = True
            If StructuralCalc.SharedState.WorkStyle = 42 Then My.Forms.maincad.RadioButton壁15.Checked = True
            If StructuralCalc.SharedState.WorkStyle = 43 Then My.Forms.maincad.RadioButton壁16.Checked = True
            If StructuralCalc.SharedState.WorkStyle = 44 Then My.Forms.maincad.RadioButton壁17.Checked = True
            If StructuralCalc.SharedState.WorkStyle = 45 Then My.Forms.maincad.RadioButton壁18.Checked = True
            If StructuralCalc.SharedState.WorkStyle = 46 Then My.Forms.maincad.RadioButton壁19.Checked = True
            If StructuralCalc.SharedState.WorkStyle = 47 Then My.Forms.maincad.RadioButton壁20.Checked = True

            If StructuralCalc.SharedState.WorkStyle = 48 Then My.Forms.maincad.RadioButton制震壁.Checked = True

            If StructuralCalc.SharedState.WorkStyle = 49 Then My.Forms.maincad.RadioButton特殊A.Checked = True
            If StructuralCalc.SharedState.WorkStyle = 50 Then My.Forms.maincad.RadioButton特殊B.Checked = True
            If StructuralCalc.SharedState.WorkStyle = 51 Then My.Forms.maincad.RadioButton特殊C.Checked = True
            If StructuralCalc.SharedState.WorkStyle = 52 Then My.Forms.maincad.RadioButton特殊D.Checked = True
            If StructuralCalc.SharedState.WorkStyle = 53 Then My.Forms.maincad.RadioButton特殊E.Checked = True
            If StructuralCalc.SharedState.WorkStyle = 54 Then My.Forms.maincad.RadioButton特殊F.Checked = True
            If StructuralCalc.SharedState.WorkStyle = 55 Then My.Forms.maincad.RadioButton特殊G.Checked = True
            If StructuralCalc.SharedState.WorkStyle = 56 Then My.Forms.maincad.RadioButton特殊H.Checked = True
            If StructuralCalc.SharedState.WorkStyle = 57 Then My.Forms.maincad.RadioButton特殊I.Checked = True
            If StructuralCalc.SharedState.WorkStyle = 58 Then My.Forms.maincad.RadioButton特殊J.Checked = True
            If StructuralCalc.SharedState.WorkStyle = 59 Then My.Forms.maincad.RadioButton特殊K.Checked = True
            If StructuralCalc.SharedState.WorkStyle = 60 Then My.Forms.maincad.RadioButton特殊L.Checked = True
            If StructuralCalc.SharedState.WorkStyle = 61 Then My.Forms.maincad.RadioButton特殊M.Checked = True
            If StructuralCalc.SharedState.WorkStyle = 62 Then My.Forms.maincad.RadioButton特殊N.Checked = True
            If StructuralCalc.SharedState.WorkStyle = 63 Then My.Forms.maincad.RadioButton特殊O.Checked = True
            If StructuralCalc.SharedState.WorkStyle = 64 Then My.Forms.maincad.RadioButton特殊P.Checked = True
            If StructuralCalc.SharedState.WorkStyle = 65 Then My.Forms.maincad.RadioButton特殊Q.Checked = True
            If StructuralCalc.SharedState.WorkStyle = 66 Then My.Forms.maincad.RadioButton特殊R.Checked = True
            If StructuralCalc.SharedState.WorkStyle = 67 Then My.Forms.maincad.RadioButton特殊S.Checked = True
            If StructuralCalc.SharedState.WorkStyle = 68 Then My.Forms.maincad.RadioButton特殊T.Checked = True

            '********************************************************************
            My.Forms.maincad.編集ToolStripMenuItem.Enabled = True
            '********************************************************************
            My.Forms.maincad.Panel座標面積.Visible = True
            ' Panel座標面積 is shown and enabled, and the other boards are hidden, which leaves
            ' main_bord as the only visible drawing surface in this mode.
            My.Forms.maincad.Panel座標面積.Enabled = True
            My.Forms.maincad.GroupBox3.Visible = False            'タブモード時は摘要などを表示する枠を表示しない
            My.Forms.maincad.sub_bord.Visible = False
            My.Forms.maincad.ShigutiMainBord.Visible = False

            '********************************************************************
            My.Forms.maincad.ファイルToolStripMenuItem.Enabled = True
            '基本計算条件をしてすぐは読込履歴は無効である
            If StructuralCalc.SharedState.KOJIFOLDACount > 0 Then My.Forms.maincad.読込履歴ToolStripMenuItem.Enabled = True
            ' The backup save, DXF export and backup load items are enabled unconditionally. 読込履歴
            ' is enabled only when KOJIFOLDACount is above 0, and with a count of 0 it keeps its
            ' current state.
            My.Forms.maincad.読込バックデータ保存ToolStripMenuItem.Enabled = True
            My.Forms.maincad.ExportDxfMenu.Enabled = True
            My.Forms.maincad.LoadBackupDataMenu.Enabled = True

            My.Forms.maincad.編集ToolStripMenuItem.Enabled = True
            My.Forms.maincad.表示ToolStripMenuItem.Enabled = True
            My.Forms.maincad.表示２ToolStripMenuItem.Enabled = True
            My.Forms.maincad.環境設定ToolStripMenuItem.Enabled = True
            My.Forms.maincad.ヘルプToolStripMenuItem.Enabled = True
            ' Application.DoEvents lets pending window messages, such as repaints for the menus
            ' just enabled, run before the panels and toolbar buttons below are enabled. Queued
            ' input is processed here as well, while this closing handler is still running.
            Application.DoEvents()
            My.Forms.maincad.Panel入力状態.Enabled = True
            My.Forms.maincad.GroupBox1.Enabled = True
            My.Forms.maincad.GroupBox2.Enabled = True


            ' Mode 0 enables every file, navigation and zoom button and the three axis-frame
            ' buttons. It restores the whole editing surface, not the smaller subset that modes 3,
            ' 4, 5 and 10 re-enable.
            My.Forms.maincad.ToolStrip保存.Enabled = True
            My.Forms.maincad.ToolStrip再表示.Enabled = True
            My.Forms.maincad.ToolStrip戻る.Enabled = True
            My.Forms.maincad.ToolStrip標準.Enabled = True
            My.Forms.maincad.ZoomInButton1.Enabled = True
            My.Forms.maincad.ToolStrip縮小.Enabled = True
            My.Forms.maincad.ZoomInButton2.Enabled = True
            My.Forms.maincad.ToolStrip上移動.Enabled = True
            My.Forms.maincad.ToolStrip下移動.Enabled = True
            My.Forms.maincad.ToolStrip左移動.Enabled = True
            My.Forms.maincad.ToolStrip右移動.Enabled = True
            My.Forms.maincad.ToolStrip計算結果.Enabled = True
            My.Forms.maincad.ToolStripＸ方向軸組.Enabled = True
            My.Forms.maincad.YAxisFrameButton.Enabled = True
            My.Forms.maincad.ToolStrip斜め軸組.Enabled = True
            My.Forms.maincad.TabControl1.Enabled = True
            My.Forms.maincad.Button接合金物一覧.Enabled = True

            ' ToolStrip1 and main_bord are enabled last in this branch, after all of their child
            ' controls above.
            My.Forms.maincad.ToolStrip1.Enabled = True
            My.Forms.maincad.main_bord.Enabled = True

            '********************************************************************
        ElseIf StructuralCalc.SharedState.KekkaFormChk = 3 Or StructuralCalc.SharedState.KekkaFormChk = 5 Then


            ' Modes 3 and 5 reset KekkaFormChk to 0, so code that reads it later sees mode 0. The
            ' branch has already been chosen, so this reset does not change the path taken in this
            ' call.
            StructuralCalc.SharedState.KekkaFormChk = 0

            ' This branch restores less than mode 0: the menus, the input panel, GroupBox1 and
            ' GroupBox2, ToolStrip1 and main_bord. It leaves the floor buttons, the input-mode
            ' radios and the hardware menus as they are.
            My.Forms.maincad.ファイルToolStripMenuItem.Enabled = True
            If StructuralCalc.SharedState.KOJIFOLDACount > 0 Then
                My.Forms.maincad.読込履歴ToolStripMenuItem.Enabled = True
            End If

            My.Forms.maincad.編集ToolStripMenuItem.Enabled = True
            My.Forms.maincad.表示ToolStripMenuItem.Enabled = True
            My.Forms.maincad.表示２ToolStripMenuItem.Enabled = True
            My.Forms.maincad.環境設定ToolStripMenuItem.Enabled = True
            My.Forms.maincad.ヘルプToolStripMenuItem.Enabled = True
            Application.DoEvents()


            ' Only this branch sets GroupBox1 and GroupBox2 to Visible. The other branches only
            ' enable them.
            My.Forms.maincad.GroupBox1.Visible = True
            My.Forms.maincad.GroupBox2.Visible = True


            My.Forms.maincad.Panel入力状態.Enabled = True
            My.Forms.maincad.GroupBox1.Enabled = True
            My.Forms.maincad.GroupBox2.Enabled = True
            My.Forms.maincad.ToolStrip1.Enabled = True

            My.Forms.maincad.main_bord.Enabled = True
            '********************************************************************
        ElseIf StructuralCalc.SharedState.KekkaFormChk = 4 Then
            ' Mode 4 leaves KekkaFormChk unchanged. Unlike modes 0, 3, 5 and 10, it does not
            ' enable 表示２ToolStripMenuItem.
            My.Forms.maincad.ファイルToolStripMenuItem.Enabled = True
            If StructuralCalc.SharedState.KOJIFOLDACount > 0 Then
                My.Forms.maincad.読込履歴ToolStripMenuItem.Enabled = True
            End If

            My.Forms.maincad.編集ToolStripMenuItem.Enabled = True
            My.Forms.maincad.表示ToolStripMenuItem.Enabled = True
            My.Forms.maincad.環境設定ToolStripMenuItem.Enabled = True
            My.Forms.maincad.ヘルプToolStripMenuItem.Enabled = True
            Application.DoEvents()

            '********************************************************************
            My.Forms.maincad.Panel入力状態.Enabled = True
            My.Forms.maincad.GroupBox1.Enabled = True
            My.Forms.maincad.GroupBox2.Enabled = True
            ' Panel上下階枠 is shown only when wall input is the current category. In any other
            ' category its visibility is left as it was.
            If My.Forms.maincad.RadioButton壁入力.Checked = True Then
                My.Forms.maincad.Panel上下階枠.Visible = True
            End If
            My.Forms.maincad.Button接合金物一覧.Enabled = True
            My.Forms.maincad.ToolStrip1.Enabled = True
            My.Forms.maincad.Panel座標面積.Enabled = True
            My.Forms.maincad.main_bord.Enabled = True
            '********************************************************************
            My.Forms.maincad.TabControl1.Enabled = True
            '********************************************************************
            StructuralCalc.SharedState.KeisanKekkaFormChk = False
            ' Mode 4 also sets KeisanKekkaFormChk to False and unchecks the calculation-result
            ' button, so that button no longer appears active.
            My.Forms.maincad.ToolStrip計算結果.Checked = False

            ' These lines repeat the image reset done before the branch, so the floor highlight
            ' set just below starts from all-plain images.
            My.Forms.maincad.ToolStrip概要.Image = My.Resources.Resources.Settei1
            My.Forms.maincad.ToolStrip１階.Image = My.Resources.Resources.Group1Image1
            My.Forms.maincad.ToolStrip２階.Image = My.Resources.Resources.Group2Image1
            My.Forms.maincad.ToolStrip３階.Image = My.Resources.Resources.Group3Image1
            My.Forms.maincad.ToolStrip計算結果.Image = My.Resources.Resources.keisan01
            My.Forms.maincad.ToolStripＸ方向軸組.Image = My.Resources.Resources.Xjiku1
            My.Forms.maincad.YAxisFrameButton.Image = My.Resources.Resources.Yjiku1
            My.Forms.maincad.ToolStrip斜め軸組.Image = My.Resources.Resources.Njiku1
            ' Kaisu picks the highlighted floor button. A value of 1, 2 or 3 checks that floor's
            ' button and gives it its "2" image, for example Kaisu 3 gives Group3Image2. Any other
            ' Kaisu leaves every button plain.
            Select Case (StructuralCalc.SharedState.Kaisu)
                Case 1
                    My.Forms.maincad.ToolStrip１階.Checked = True
                    My.Forms.maincad.ToolStrip１階.Image = My.Resources.Resources.Group1Image2
                Case 2
                    My.Forms.maincad.ToolStrip２階.Checked = True
                    My.Forms.maincad.ToolStrip２階.Image = My.Resources.Resources.Group2Image2
                Case 3
                    My.Forms.maincad.ToolStrip３階.Checked = True
                    My.Forms.maincad.ToolStrip３階.Image = My.Resources.Resources.Group3Image2
            End Select


        ElseIf StructuralCalc.SharedState.KekkaFormChk = 10 Then
            ' Mode 10 enables 読込履歴 without checking KOJIFOLDACount. It is the only branch that
            ' enables 印刷ToolStripMenuItem.
            My.Forms.maincad.ファイルToolStripMenuItem.Enabled = True
            My.Forms.maincad.読込履歴ToolStripMenuItem.Enabled = True
            My.Forms.maincad.編集ToolStripMenuItem.Enabled = True
            My.Forms.maincad.表示ToolStripMenuItem.Enabled = True
            My.Forms.maincad.表示２ToolStripMenuItem.Enabled = True
            My.Forms.maincad.印刷ToolStripMenuItem.Enabled = True
            My.Forms.maincad.環境設定ToolStripMenuItem.Enabled = True
            My.Forms.maincad.ヘルプToolStripMenuItem.Enabled = True
            My.Forms.maincad.Panel入力状態.Enabled = True
            My.Forms.maincad.GroupBox1.Enabled = True
            My.Forms.maincad.GroupBox2.Enabled = True

            My.Forms.maincad.ToolStrip1.Enabled = True
            My.Forms.maincad.main_bord.Enabled = True
        End If


        ' Timer2 follows JidoHozonChk on every close, whatever the mode: it is enabled when the
        ' flag is True and disabled otherwise.
        If StructuralCalc.SharedState.JidoHozonChk = True Then
            My.Forms.maincad.Timer2.Enabled = True
        Else
            My.Forms.maincad.Timer2.Enabled = False
        End If

        ' This ends the wait cursor set before the branch. Every path reaches this line, so the
        ' cursor always returns to Default on a normal exit.
        Cursor.Current = Cursors.Default
        ' GamenSaihyoji is called only after all flags and controls have been restored, so the
        ' redraw sees the final Kaisu, AxisDisplay and input-mode state.
        My.Forms.maincad.GamenSaihyoji()
        ' Focus moves to main_bord, so keyboard input goes to the drawing area rather than to
        ' whichever control last held focus.
        My.Forms.maincad.main_bord.Focus()
    End Sub

End Class
End Namespace
