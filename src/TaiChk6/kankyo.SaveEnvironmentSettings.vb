Imports StructuralCalc

Namespace TaiChk6
Partial Public Class kankyo
    Inherits Form

    ''' <summary>
    ''' Runs when the dialog is confirmed. It copies every option into SharedState.KankyoSettei and
    ''' the matching typed fields, updates the main window, rewrites the settings file and closes.
    ''' Answering No leaves everything untouched.
    ''' </summary>
    Private Sub SaveEnvironmentSettings(sender As Object, e As EventArgs) Handles Button設定.Click
        '---------------------------------------
        Dim hFile As Integer
        ' FName has two roles below. It first holds Messages.jue() or Messages.iss() as a marker
        ' for the two confirm-on-change blocks, and later holds the full path of the settings file
        ' and then of the auto-save file. i1 receives the result of the existence check on the
        ' settings file.
        Dim FName, i1 As String
        i1 = ""
        ' The default button is No, so pressing Enter cancels. Leaving here comes before any
        ' assignment, so no option is half-applied.
        If MessageBox.Show(Messages.Ιћ(), Messages.ilu(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, System.Windows.Forms.MessageBoxDefaultButton.Button2) = DialogResult.No Then Exit Sub
        '視認性向上
        SharedState.KankyoSettei(19) = Check視認性向上.Checked
        '----------------------------------------------
        If SharedState.KankyoSettei(19) = Messages.jue() Then SharedState.GRIDColorUpCHK = True Else SharedState.GRIDColorUpCHK = False
        '----------------------------------------------
        'グリッド寸法
        SharedState.DfGRIDReg = Fix(Val(Textグリッド寸法.Text) * 10) / 10
        ' The line above keeps one decimal by truncating toward zero. For example, "910.37"
        ' becomes 9103.7, which truncates to 9103 and gives 910.3. "-12.37" gives -12.3, and empty
        ' or non-numeric text gives 0. Slot 20 stores that truncated value as text.
        SharedState.KankyoSettei(20) = CStr(SharedState.DfGRIDReg)
        ' After this line DfGRID and DfGRIDReg hold the same value. GRID below is derived from
        ' DfGRID, not from the text box.
        SharedState.DfGRID = SharedState.DfGRIDReg
        ' GRID is a quarter of the base size. For example, 910 gives 227.5.
        SharedState.GRID = SharedState.DfGRID / 4
        ' The main window's size box is refreshed from the truncated value, so it can show fewer
        ' decimals than the user typed.
        My.Forms.maincad.Text１間寸法.Text = SharedState.DfGRID
        'グリッドの淡さ
        If Radioグリッド淡.Checked = True Then SharedState.KankyoSettei(24) = 0
        If Radioグリッドやや淡.Checked = True Then SharedState.KankyoSettei(24) = 1
        If Radioグリッドやや濃.Checked = True Then SharedState.KankyoSettei(24) = 2
        If Radioグリッド濃.Checked = True Then SharedState.KankyoSettei(24) = 3
        ' Ranges from 0 (lightest) to 3 (darkest), as set by the radios above.
        SharedState.GridColor = Val(SharedState.KankyoSettei(24))
        '-------------------------------------------------------------------------
        'グリッド表示
        SharedState.KankyoSettei(22) = Checkグリッド表示.Checked
        ' The flag comes from the slot as just written, compared with Messages.jue(), not from the
        ' checkbox directly. The same store-then-compare pattern repeats for the other checkbox
        ' slots below.
        If SharedState.KankyoSettei(22) = Messages.jue() Then SharedState.GRIDONCHK = True Else SharedState.GRIDONCHK = False
        'グリッド印刷
        SharedState.KankyoSettei(23) = Check部屋中グリッド印刷.Checked
        If SharedState.KankyoSettei(23) = Messages.jue() Then SharedState.GRIDinsatuCHK = True Else SharedState.GRIDinsatuCHK = False
        '----------------------------------------------------
        '通り芯名
        'X方向
        If GridLineXRadio1.Checked = True Then SharedState.KankyoSettei(300) = 0
        If GridLineXRadio2.Checked = True Then SharedState.KankyoSettei(300) = 1
        If GridLineXRadio3.Checked = True Then SharedState.KankyoSettei(300) = 2
        If GridLineXRadio4.Checked = True Then SharedState.KankyoSettei(300) = 3
        If GridLineXRadio5.Checked = True Then SharedState.KankyoSettei(300) = 4
        If GridLineXRadio6.Checked = True Then SharedState.KankyoSettei(300) = 5
        If GridLineXRadio7.Checked = True Then SharedState.KankyoSettei(300) = 6
        SharedState.XAxisLabel = Val(SharedState.KankyoSettei(300))
        'Y方向
        If GridLineYRadio1.Checked = True Then SharedState.KankyoSettei(301) = 0
        If GridLineYRadio2.Checked = True Then SharedState.KankyoSettei(301) = 1
        If GridLineYRadio3.Checked = True Then SharedState.KankyoSettei(301) = 2
        If GridLineYRadio4.Checked = True Then SharedState.KankyoSettei(301) = 3
        If GridLineYRadio5.Checked = True Then SharedState.KankyoSettei(301) = 4
        If GridLineYRadio6.Checked = True Then SharedState.KankyoSettei(301) = 5
        If GridLineYRadio7.Checked = True Then SharedState.KankyoSettei(301) = 6
        SharedState.YAxisLabel = Val(SharedState.KankyoSettei(301))
        '--------　原点
        If Radio原点左下.Checked = True Then SharedState.KankyoSettei(302) = 0
        If Radio原点左上.Checked = True Then SharedState.KankyoSettei(302) = 1
        If Radio原点右上.Checked = True Then SharedState.KankyoSettei(302) = 2
        If Me.Radio原点右下.Checked = True Then SharedState.KankyoSettei(302) = 3
        SharedState.SinGenten = Val(SharedState.KankyoSettei(302))
        '----------------------------------------------------
        '許容偏心距離
        SharedState.KankyoSettei(40) = Check許容偏心距離表示.Checked
        If SharedState.KankyoSettei(40) = Messages.jue() Then SharedState.KyoyoHensinChk = True Else SharedState.KyoyoHensinChk = False
        '-----------------------------------
        '吸着距離
        If Val(Text吸着距離.Text) < 50 Then
            SharedState.KankyoSettei(31) = 50
        Else
            SharedState.KankyoSettei(31) = Val(Text吸着距離.Text)
        End If
        SharedState.Gosa = Val(SharedState.KankyoSettei(31))
        '------------------------------------------------------
        '制震部材用高さ関連
        '--胴縁と取付点とのY方向距離--
        SharedState.KankyoSettei(35) = Text制震基点.Text
        SharedState.KankyoSettei(36) = Text制震高.Text
        SharedState.KankyoSettei(37) = Text制震幅.Text
        SharedState.KankyoSettei(38) = Text制震分割.Text
        SharedState.Ykiten = Val(SharedState.KankyoSettei(35))
        SharedState.YHeight = Val(SharedState.KankyoSettei(36))
        SharedState.Yhaba = Val(SharedState.KankyoSettei(37))
        SharedState.Ybunkatu = Val(SharedState.KankyoSettei(38))
        '-------------------------------------------------------
        '作図誤差
        If Text作図誤差.Text = "" Then
            SharedState.KankyoSettei(41) = 20
        ElseIf Val(Text作図誤差.Text) >= 50 Then
            SharedState.KankyoSettei(41) = 50
        ElseIf Val(Text作図誤差.Text) <= 0 Then
            SharedState.KankyoSettei(41) = 20
        Else
            SharedState.KankyoSettei(41) = Val(Text作図誤差.Text)
        End If
        SharedState.SakuzuGosa = Val(SharedState.KankyoSettei(41))
        '-------------------------------------------------------
        '画面表示調整
        If ScreenStandardRadio1.Checked = True Then SharedState.KankyoSettei(43) = 1
        If ScreenStandardRadio2.Checked = True Then SharedState.KankyoSettei(43) = 2
        If ScreenStandardRadio3.Checked = True Then SharedState.KankyoSettei(43) = 3
        If ScreenStandardRadio4.Checked = True Then SharedState.KankyoSettei(43) = 4
        If ScreenStandardRadio5.Checked = True Then SharedState.KankyoSettei(43) = 5
        SharedState.HyojunBairitu = Val(SharedState.KankyoSettei(43))
        '-------------------------------------------------------
        '矢印表示設定
        SharedState.KankyoSettei(44) = Check矢印操作.Checked
        If SharedState.KankyoSettei(44) = Messages.jue() Then SharedState.IdoKakuninCHK = True Else SharedState.IdoKakuninCHK = False
        '-------------------------------------------------------
        '拡大倍率
        If ZoomRadio2.Checked Then SharedState.KankyoSettei(53) = 2
        If ZoomRadio3.Checked Then SharedState.KankyoSettei(53) = 3
        If ZoomRadio4.Checked Then SharedState.KankyoSettei(53) = 4
        If ZoomRadio5.Checked Then SharedState.KankyoSettei(53) = 5
        If ZoomRadio6.Checked Then SharedState.KankyoSettei(53) = 6
        SharedState.ZoomBaiRitu = Val(SharedState.KankyoSettei(53))
        'スケール表示
        If ScaleRadio0.Checked Then SharedState.KankyoSettei(54) = 0
        If ScaleRadio1.Checked Then SharedState.KankyoSettei(54) = 1
        If ScaleRadio2.Checked Then SharedState.KankyoSettei(54) = 2
        If ScaleRadio3.Checked Then SharedState.KankyoSettei(54) = 3
        If ScaleRadio4.Checked Then SharedState.KankyoSettei(54) = 4
        SharedState.ScaleHyoji = Val(SharedState.KankyoSettei(54))
        '部材表示（斜めの文字を表示させない）
        If Check斜め表示.Checked Then
            ' This slot stores Messages.hnq() or Messages.hno() instead of the checkbox Boolean,
            ' so its stored form differs from the slots that use jue().
            SharedState.NanameMojiHyojiChk = True
            SharedState.KankyoSettei(59) = Messages.hnq()
        Else
            SharedState.NanameMojiHyojiChk = False
            SharedState.KankyoSettei(59) = Messages.hno()
        End If
        '--Ｙ方向部材表示--------------------------
        If CheckＹ方向表示.Checked Then
            ' The Y direction text setting uses the same Messages.hnq() or Messages.hno() storage
            ' form as slot 59, but in slot 69.
            SharedState.YWallTextDisplayChk = True
            SharedState.KankyoSettei(69) = Messages.hnq()
        Else
            SharedState.YWallTextDisplayChk = False
            SharedState.KankyoSettei(69) = Messages.hno()
        End If
        '---------------------------------------
        '　　　　表示拡大率（文字の大きさ調整)
        If Radio表示1.Checked Then
            SharedState.HyojiKakudairitu = 1
        ElseIf Radio表示2.Checked Then
            SharedState.HyojiKakudairitu = 2
        ElseIf Radio表示3.Checked Then
            SharedState.HyojiKakudairitu = 3
        ElseIf Radio表示4.Checked Then
            SharedState.HyojiKakudairitu = 4
        ElseIf Radio表示5.Checked Then
            SharedState.HyojiKakudairitu = 5
        End If
        SharedState.KankyoSettei(27) = SharedState.HyojiKakudairitu
        '-------------------------------------
        '　　　サブパネル表示
        If サブパネル表示Check.Checked Then
            ' The flag, the main window's menu check mark and slot 28 are updated together, so the
            ' menu matches the dialog choice.
            SharedState.SubPaneiHyoji = True
            My.Forms.maincad.サブパネルToolStripMenuItem.Checked = True
            ' The brace table is shown only when WorkSentakuSyile is 1, but the Else branch always
            ' hides it.
            If SharedState.WorkSentakuSyile = 1 Then My.Forms.maincad.Panel筋かい表.Visible = True
            ' Slot 28 stores Messages.jue() or Messages.iss() directly rather than the checkbox
            ' Boolean.
            SharedState.KankyoSettei(28) = Messages.jue()
        Else
            SharedState.SubPaneiHyoji = False
            My.Forms.maincad.サブパネルToolStripMenuItem.Checked = False
            My.Forms.maincad.Panel筋かい表.Visible = False
            SharedState.KankyoSettei(28) = Messages.iss()
        End If
        '--------------------------------
        '　フォーム名表示
        SharedState.KankyoSettei(10) = Checkフォームタイトル.Checked
        If SharedState.KankyoSettei(10) = Messages.jue() Then SharedState.FormNameChk = True Else SharedState.FormNameChk = False
        '------------------------------------------
        '自動保存
        SharedState.KankyoSettei(50) = Check自動保存.Checked
        If SharedState.KankyoSettei(50) = Messages.jue() Then SharedState.JidoHozonChk = True Else SharedState.JidoHozonChk = False
        ' Slot 51 first receives the typed text without any check. The two clamps below may then
        ' overwrite it with 10.
        SharedState.KankyoSettei(51) = Text自動保存時間.Text
        ' Both out-of-range cases become 10, so 0, empty or negative input gives 10, not 1. For
        ' example, 15 gives 10. An input of 4.7 is stored as "4.7", but JidoHozonTime becomes 4
        ' after Fix.
        If Val(SharedState.KankyoSettei(51)) < 1 Then SharedState.KankyoSettei(51) = 10
        If Val(SharedState.KankyoSettei(51)) > 10 Then SharedState.KankyoSettei(51) = 10
        SharedState.JidoHozonTime = Fix(Val(SharedState.KankyoSettei(51)))
        '----------
        If Check自動保存.Checked Then
            ' Timer2 ticks every 1000 ms. HozonTime is reset to 0 each time these settings are
            ' confirmed with auto-save on.
            My.Forms.maincad.Timer2.Enabled = True
            My.Forms.maincad.Timer2.Interval = 1000
            SharedState.HozonTime = 0
        Else
            ' When auto-save is off, the timer stops but HozonTime keeps its last value.
            My.Forms.maincad.Timer2.Enabled = False
        End If
        ''----------------------------------------------------------------
        ''床重複
        SharedState.KankyoSettei(52) = Check床重複.Checked
        If SharedState.KankyoSettei(52) = Messages.jue() Then SharedState.DuplicatePresentChk = True Else SharedState.DuplicatePresentChk = False
        ''----------------------------------------------------------------
        '座標表示量
        SharedState.KankyoSettei(42) = Text表示座標.Text
        ' DisplayCoords is Val of the raw text kept in slot 42, with no range applied.
        SharedState.DisplayCoords = Val(SharedState.KankyoSettei(42))


        '印刷設定
        '----------------------------------------------------------------
        'プリンター設定
        SharedState.KankyoSettei(63) = Checkプリンター設定.Checked
        If SharedState.KankyoSettei(63) = Messages.jue() Then SharedState.PrinetSetteiChk = True Else SharedState.PrinetSetteiChk = False
        '----------------------------------------------------------------
        'Ｂａｌ印刷法
        SharedState.KankyoSettei(64) = CheckＢａｌ印刷方法.Checked
        If SharedState.KankyoSettei(64) = Messages.jue() Then SharedState.BalconyPrintChk = True Else SharedState.BalconyPrintChk = False
        '壁厚を黒色で印刷
        SharedState.KankyoSettei(65) = Check壁厚太く.Checked
        ' Slots 65 and 66 are both written before either flag is derived. Each flag reads only its
        ' own slot, so the order of the two derivations does not matter.
        SharedState.KankyoSettei(66) = Check壁色黒.Checked
        If SharedState.KankyoSettei(65) = Messages.jue() Then SharedState.KabeHotomeChk = True Else SharedState.KabeHotomeChk = False
        If SharedState.KankyoSettei(66) = Messages.jue() Then SharedState.KabeIroChk = True Else SharedState.KabeIroChk = False
        '日時印刷
        If Radio日時印刷.Checked Then SharedState.KankyoSettei(62) = 0
        ' Slot 62 takes 0 or 1. If neither radio is checked it keeps its old value, and DATEinsatu
        ' is read back from it.
        If Radio日付印刷.Checked Then SharedState.KankyoSettei(62) = 1
        SharedState.DATEinsatu = Val(SharedState.KankyoSettei(62))
        '--------------------------------------------
        'ラジオ-日時チェック
        If Check日時印刷.Checked Then
            ' Slot 61 and DATEinsatuCHK hold the number 1 or 0 rather than a Boolean, and they are
            ' set independently of slot 62.
            SharedState.KankyoSettei(61) = 1
        Else
            SharedState.KankyoSettei(61) = 0
        End If
        SharedState.DATEinsatuCHK = Val(SharedState.KankyoSettei(61))
        'ファイル保存を保存の変更
        SharedState.FozonHenkoChk = Check保存方法変更.Checked
        ' Slots 90 and 91 take the Boolean fields directly. FozonHenkoChk2 is read again further
        ' down to choose how the old settings file is deleted.
        SharedState.KankyoSettei(90) = SharedState.FozonHenkoChk
        '--
        SharedState.FozonHenkoChk2 = Check保存方式変更.Checked
        SharedState.KankyoSettei(91) = SharedState.FozonHenkoChk2
        '00.10.12  保存方式を標準に設定した場合書き込み保護を行うか否か
        If CheckFile保存方法.Checked Then
            SharedState.FileHozonChk = True
            ' Slot 92 uses the Messages.jue() or Messages.iss() form, the same as slot 28.
            SharedState.KankyoSettei(92) = Messages.jue()
        Else
            SharedState.FileHozonChk = False
            SharedState.KankyoSettei(92) = Messages.iss()
        End If

        ' If neither font radio is checked, slot 67 and InsatuFont keep their previous value.
        If RadioＭＳゴシック.Checked Then SharedState.KankyoSettei(67) = Messages.ә()
        If MsMinchoRadio.Checked Then SharedState.KankyoSettei(67) = Messages.һ()
        ' InsatuFont is read from slot 67. If both radios are checked, the Mincho radio wins
        ' because it is tested second.
        SharedState.InsatuFont = SharedState.KankyoSettei(67)

        'ＤＸＦデータ
        'ＤＸＦの柱幅　
        SharedState.KankyoSettei(76) = TextＤＸＦ柱幅.Text
        SharedState.DxfHasiraHaba = Val(SharedState.KankyoSettei(76))
        'ＤＸＦのＣＡＤ形式
        If RadioDXFＣＡＤ一般.Checked Then SharedState.KankyoSettei(79) = 1
        If RadioDXFＤＲＡＣＡＤ.Checked Then SharedState.KankyoSettei(79) = 0
        SharedState.DxfCADType = Val(SharedState.KankyoSettei(79))
        'ＤＸＦの文字数
        SharedState.KankyoSettei(80) = TextＤＸＦ文字制限.Text
        SharedState.DxfCharCount = Val(SharedState.KankyoSettei(80))
        '*************
        'ＮＴ-ＣＡＤ経由プログラム用
        SharedState.SyokiGoseiTeigen(0, 2) = Val(RigidBase2XTextBox.Text)
        SharedState.SyokiGoseiTeigen(0, 3) = Val(RigidBase3XTextBox.Text)
        SharedState.SyokiGoseiTeigen(1, 2) = Val(RigidBase2YTextBox.Text)
        SharedState.SyokiGoseiTeigen(1, 3) = Val(RigidBase3YTextBox.Text)
        SharedState.SyokiGoseiTeigen(2, 2) = Val(RigidLow2XTextBox.Text)
        SharedState.SyokiGoseiTeigen(2, 3) = Val(RigidLow3XTextBox.Text)
        SharedState.SyokiGoseiTeigen(3, 2) = Val(RigidLow2YTextBox.Text)
        SharedState.SyokiGoseiTeigen(3, 3) = Val(RigidLow3YTextBox.Text)
        '4・16    斜め壁誤差
        SharedState.KankyoSettei(30) = Text斜め壁誤差.Text
        ' NanameGosa is Val of the raw text in slot 30, and no range is applied.
        SharedState.NanameGosa = Val(SharedState.KankyoSettei(30))
        '00.02.10        用紙と縮尺の設定　→　廃止
        '9・22   900未満連壁設定
        SharedState.KankyoSettei(100) = ContinuousWallUnder900CheckBox.Checked
        If SharedState.KankyoSettei(100) = Messages.jue() Then SharedState.DFRenkabe = True Else SharedState.DFRenkabe = False
        ' Slot 270 is always set to True, whatever the dialog shows.
        SharedState.KankyoSettei(270) = True '恒久的廃止
        '
        If Radio壁A.Checked Then SharedState.FloorDisplayNo = 0
        If Radio壁B.Checked Then SharedState.FloorDisplayNo = 1
        If Radio壁C.Checked Then SharedState.FloorDisplayNo = 2
        If Radio壁D.Checked Then SharedState.FloorDisplayNo = 3
        If Radio壁E.Checked Then SharedState.FloorDisplayNo = 4
        If Radio壁F.Checked Then SharedState.FloorDisplayNo = 5
        If Radio壁G.Checked Then SharedState.FloorDisplayNo = 6
        If Radio壁H.Checked Then SharedState.FloorDisplayNo = 7
        If Radio壁I.Checked Then SharedState.FloorDisplayNo = 8
        If Radio壁J.Checked Then SharedState.FloorDisplayNo = 9
        If Radio壁K.Checked Then SharedState.FloorDisplayNo = 10
        If Radio壁L.Checked Then SharedState.FloorDisplayNo = 11
        If Radio壁M.Checked Then SharedState.FloorDisplayNo = 12
        If Radio壁N.Checked Then SharedState.FloorDisplayNo = 13
        If Radio壁O.Checked Then SharedState.FloorDisplayNo = 14
        If Radio壁P.Checked Then SharedState.FloorDisplayNo = 15
        If Radio壁Q.Checked Then SharedState.FloorDisplayNo = 16
        If Radio壁R.Checked Then SharedState.FloorDisplayNo = 17
        If Radio壁S.Checked Then SharedState.FloorDisplayNo = 18
        If Radio壁T.Checked Then SharedState.FloorDisplayNo = 19
        '
        '00.02.29        プリンター設定
        '00.05.17        チェックＮｏを変更する
        If Check任意形状割増.Checked Then
            ' KeijoWarimasiChk and KaikoKijunTairyokuChk are the number 1 or 0, and slots 133 and
            ' 134 receive those numbers.
            SharedState.KeijoWarimasiChk = 1
        Else
            SharedState.KeijoWarimasiChk = 0
        End If
        SharedState.KankyoSettei(133) = SharedState.KeijoWarimasiChk   'チェックＮｏ１３３
        '00.05.29
        If Check精密有開口.Checked Then
            SharedState.KaikoKijunTairyokuChk = 1
        Else
            SharedState.KaikoKijunTairyokuChk = 0
        End If
        SharedState.KankyoSettei(134) = SharedState.KaikoKijunTairyokuChk 'チェックＮｏ１３４
        '
        '00.07.15        劣化低減

        If SharedState.KankyoSettei(290) = Messages.jue() Then
            FName = Messages.jue()
        Else
            FName = Messages.iss()
        End If

        ' And binds tighter than Or, so the test reads (jue, checked, flag on) Or (iss, unchecked,
        ' flag off). No prompt appears when the slot, the checkbox and the flag all agree.
        If FName = Messages.jue() And Check精密劣化低減.Checked = True And SharedState.RekkaTeigenChk = True Or
            FName = Messages.iss() And Check精密劣化低減.Checked = False And SharedState.RekkaTeigenChk = False Then
        Else
            ' Yes is the default. On No, both RekkaTeigenChk and slot 290 keep their old values,
            ' so the checkbox change is discarded.
            If MessageBox.Show(Messages.Ιќ(),
                               Messages.ogr(),
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question, System.Windows.Forms.MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                ' Accepting the prompt sets RekkaTeigenChk from the checkbox and writes that
                ' Boolean itself to slot 290. For example, with the slot at jue(), the flag True
                ' and the checkbox cleared, the first group fails on the checkbox and the second
                ' fails on FName, so the prompt appears.
                If Check精密劣化低減.Checked = True Then
                    SharedState.RekkaTeigenChk = True
                Else
                    SharedState.RekkaTeigenChk = False
                End If
                SharedState.KankyoSettei(290) = SharedState.RekkaTeigenChk
            End If
        End If

        '00.08.28       長桁数変更
        '00.10.02 　    キャンセル追加
        If Check壁長桁数変更.Checked Then
            SharedState.KetaHyojiChk = True
        Else
            SharedState.KetaHyojiChk = False
        End If
        ' Slot 81 gets the Boolean directly, with no confirmation prompt, unlike slots 290 and
        ' 291.
        SharedState.KankyoSettei(81) = SharedState.KetaHyojiChk

        ' This repeats the confirm-on-change pattern above for slot 291 and Jusoku31Chk.
        If SharedState.KankyoSettei(291) = Messages.jue() Then
            FName = Messages.jue()
        Else
            FName = Messages.iss()
        End If

        ' Slot 291, Check精算法表31 and Jusoku31Chk must all agree to skip the prompt. For example, a
        ' slot holding jue() while Jusoku31Chk is False always prompts, whatever the checkbox
        ' shows.
        If FName = Messages.jue() And Check精算法表31.Checked = True And SharedState.Jusoku31Chk = True Or
           FName = Messages.iss() And Check精算法表31.Checked = False And SharedState.Jusoku31Chk = False Then
        Else
            ' Answering No keeps Jusoku31Chk and slot 291 unchanged, so only this one choice is
            ' dropped. The rest of the method still runs.
            If MessageBox.Show(Messages.Ιў(),
                               Messages.Ιџ(),
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question, System.Windows.Forms.MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                If Check精算法表31.Checked Then
                    SharedState.Jusoku31Chk = True
                Else
                    SharedState.Jusoku31Chk = False
                End If
                SharedState.KankyoSettei(291) = SharedState.Jusoku31Chk
            End If
        End If
        '-------------------------------------------
        '00.09.14       壁内法高さ変更
        '壁内法高さ変更
        SharedState.UtinoriKabeTaka(1) = Val(Text壁内法１階.Text)
        ' Val of the three text boxes fills indices 1 to 3, and index 0 is not touched here. These
        ' heights have no slot in KankyoSettei.
        SharedState.UtinoriKabeTaka(2) = Val(Text壁内法２階.Text)
        SharedState.UtinoriKabeTaka(3) = Val(Text壁内法３階.Text)
        ' Each floor height has a minimum of 1. Empty or zero input becomes 1. There is no upper
        ' bound.
        If SharedState.UtinoriKabeTaka(1) < 1 Then
            SharedState.UtinoriKabeTaka(1) = 1
        End If
        If SharedState.UtinoriKabeTaka(2) < 1 Then
            SharedState.UtinoriKabeTaka(2) = 1
        End If
        If SharedState.UtinoriKabeTaka(3) < 1 Then
            SharedState.UtinoriKabeTaka(3) = 1
        End If
        '
        '00.10.04       基本仕様書表示
        If Check基礎仕様表示.Checked Then
            ' KisoSiyoPrnChk becomes the number 1 or 0, and slot 131 receives it.
            SharedState.KisoSiyoPrnChk = 1
        Else
            SharedState.KisoSiyoPrnChk = 0
        End If
        SharedState.KankyoSettei(131) = SharedState.KisoSiyoPrnChk   'チェックＮｏ１３１

        '00.11.01N値計算
        If RadioＮ値計算１.Checked Then
            ' Slot 280 takes Messages.jue() only when the first radio is checked. Any other
            ' choice, including no radio checked, stores Messages.iss().
            SharedState.KankyoSettei(280) = Messages.jue()
        Else
            SharedState.KankyoSettei(280) = Messages.iss()
        End If
        If SharedState.KankyoSettei(280) = Messages.jue() Then
            ' L1HasiraCHK is derived from the slot just written, so it follows whether RadioＮ値計算１
            ' was checked.
            SharedState.L1HasiraCHK = True
        Else
            SharedState.L1HasiraCHK = False
        End If

        '6.13  構面倍率
        SharedState.TSBairitudataChk = True
        SharedState.TSdataChk1 = 0
        SharedState.TSdataChk2 = 0
        SharedState.TSdataChk3 = 0
        'EV-ELE
        '0410        ５６超が問題です
        SharedState.KankyoSettei(271) = SharedState.TSBairitudataChk   'チェックＮｏ１−２７１
        SharedState.KankyoSettei(272) = SharedState.TSdataChk1
        SharedState.KankyoSettei(273) = SharedState.TSdataChk2
        SharedState.KankyoSettei(274) = SharedState.TSdataChk3

        'EV-ELE
        SharedState.DFTSBairitudataChk = SharedState.TSBairitudataChk
        SharedState.DFTSdataChk1 = SharedState.TSdataChk1
        SharedState.DFTSdataChk2 = SharedState.TSdataChk2
        SharedState.DFTSdataChk3 = SharedState.TSdataChk3

        '00.11.12    金物
        SharedState.KankyoSettei(252) = Text仕様１金物１.Text
        SharedState.KankyoSettei(253) = Text仕様１金物２.Text
        SharedState.KankyoSettei(254) = Text仕様１金物３.Text
        SharedState.KankyoSettei(255) = Text仕様１金物４.Text
        SharedState.KankyoSettei(256) = Text仕様１金物５.Text
        SharedState.KankyoSettei(257) = Text仕様１金物６.Text
        SharedState.KankyoSettei(258) = Text仕様１金物７.Text
        SharedState.KankyoSettei(259) = Text仕様１金物８.Text
        SharedState.KankyoSettei(260) = Text仕様１金物９.Text
        SharedState.KankyoSettei(261) = Text仕様１金物１０.Text
        SharedState.KankyoSettei(262) = Text仕様１金物１１.Text

        SharedState.Kanamono(0) = SharedState.KankyoSettei(252)
        SharedState.Kanamono(1) = SharedState.KankyoSettei(253)
        SharedState.Kanamono(2) = SharedState.KankyoSettei(254)
        SharedState.Kanamono(3) = SharedState.KankyoSettei(255)
        SharedState.Kanamono(4) = SharedState.KankyoSettei(256)
        SharedState.Kanamono(5) = SharedState.KankyoSettei(257)
        SharedState.Kanamono(6) = SharedState.KankyoSettei(258)
        SharedState.Kanamono(7) = SharedState.KankyoSettei(259)
        SharedState.Kanamono(8) = SharedState.KankyoSettei(260)
        SharedState.Kanamono(9) = SharedState.KankyoSettei(261)
        SharedState.Kanamono(10) = SharedState.KankyoSettei(262)

        If Check仕様１有18.Checked Then
            ' Each of the six checkboxes gives 1 or 0 in HDhyojiChk(0) to HDhyojiChk(5), in that
            ' order.
            SharedState.HDhyojiChk(0) = 1
        Else
            SharedState.HDhyojiChk(0) = 0
        End If
        If Check仕様１有28.Checked Then
            SharedState.HDhyojiChk(1) = 1
        Else
            SharedState.HDhyojiChk(1) = 0
        End If
        If Check仕様１有37.Checked Then
            SharedState.HDhyojiChk(2) = 1
        Else
            SharedState.HDhyojiChk(2) = 0
        End If
        If Check仕様１有47.Checked Then
            SharedState.HDhyojiChk(3) = 1
        Else
            SharedState.HDhyojiChk(3) = 0
        End If
        If Check仕様１有56.Checked Then
            SharedState.HDhyojiChk(4) = 1
        Else
            SharedState.HDhyojiChk(4) = 0
        End If
        If Check仕様１有56超.Checked Then
            SharedState.HDhyojiChk(5) = 1
        Else
            SharedState.HDhyojiChk(5) = 0
        End If

        ' HDhyojiChk(0) through HDhyojiChk(5) map one-to-one to slots 304 through 309, each
        ' holding 1 or 0.
        SharedState.KankyoSettei(304) = SharedState.HDhyojiChk(0)
        SharedState.KankyoSettei(305) = SharedState.HDhyojiChk(1)
        SharedState.KankyoSettei(306) = SharedState.HDhyojiChk(2)
        SharedState.KankyoSettei(307) = SharedState.HDhyojiChk(3)
        SharedState.KankyoSettei(308) = SharedState.HDhyojiChk(4)
        SharedState.KankyoSettei(309) = SharedState.HDhyojiChk(5)
        '0.2.13室名票設定
        If Radio文字3.Checked Then
            ' The 3, 4, 5 and 6 character radios set List室名一覧 to 68, 78, 89 and 100 pixels wide.
            ' If no radio is checked, the width, SitumeiHyoHaba and slot 26 all keep their values.
            SharedState.SitumeiHyoHaba = 3
            SharedState.KankyoSettei(26) = Messages.hnl()
            My.Forms.maincad.List室名一覧.Width = 68
        ElseIf Radio文字4.Checked Then
            SharedState.SitumeiHyoHaba = 4
            SharedState.KankyoSettei(26) = Messages.ª()
            My.Forms.maincad.List室名一覧.Width = 78
        ElseIf Radio文字5.Checked Then
            SharedState.SitumeiHyoHaba = 5
            SharedState.KankyoSettei(26) = Messages.hng()
            My.Forms.maincad.List室名一覧.Width = 89
        ElseIf Radio文字6.Checked Then
            SharedState.SitumeiHyoHaba = 6
            SharedState.KankyoSettei(26) = Messages.Ϋ()
            My.Forms.maincad.List室名一覧.Width = 100
        End If
        'EV-ELE
        If Check室名リスト行間.Checked Then
            SharedState.GyokanChk = True
            SharedState.KankyoSettei(25) = Messages.jue()
            ' In OwnerDrawFixed mode the ListBox raises DrawItem for each item instead of drawing
            ' it itself, and every row shares the same ItemHeight.
            My.Forms.maincad.List室名一覧.DrawMode = DrawMode.OwnerDrawFixed
            ' ItemHeight is set only in owner-draw mode. Switching back to Normal does not reset
            ' it.
            My.Forms.maincad.List室名一覧.ItemHeight = 17
        Else
            SharedState.GyokanChk = False
            SharedState.KankyoSettei(25) = Messages.iss()
            My.Forms.maincad.List室名一覧.DrawMode = DrawMode.Normal
        End If

        '6.06  ハスプチェック表示
        If RadioＨＡＳＰ確認１.Checked Then
            ' Slot 110 takes 0, 1 or 2. If no radio is checked it keeps its old value, and
            ' HaspChkHoho reads it back.
            SharedState.KankyoSettei(110) = 0
        ElseIf RadioＨＡＳＰ確認２.Checked Then
            SharedState.KankyoSettei(110) = 1
        ElseIf RadioＨＡＳＰ確認３.Checked Then
            SharedState.KankyoSettei(110) = 2
        End If
        SharedState.HaspChkHoho = Val(SharedState.KankyoSettei(110))
        '6.10　
        SharedState.KankyoSettei(112) = CheckＨＡＳＰ起動同時終了.Checked
        ' HaspDojiSyuryoChk follows slot 112 using the same comparison with Messages.jue() as the
        ' other checkbox slots.
        If SharedState.KankyoSettei(112) = Messages.jue() Then
            SharedState.HaspDojiSyuryoChk = True
        Else
            SharedState.HaspDojiSyuryoChk = False
        End If


        'ここで設定を書き込む 
        FName = SharedState.KihonFolder & Messages.ºў()
        ' Dir returns an empty string when nothing matches, so a non-empty i1 means the file is
        ' present.
        i1 = Dir(FName, FileAttribute.Normal)
        ' The old file is deleted first because Binary mode does not truncate an existing file.
        ' Without the delete, bytes from a longer previous file would remain after the new data.
        If i1 <> "" Then
            ' Both branches delete the same file. FozonHenkoChk2, set from Check保存方式変更 above, only
            ' chooses between File.Delete and the Visual Basic Kill statement.
            If SharedState.FozonHenkoChk2 = True Then
                System.IO.File.Delete(FName)
            Else
                Kill(FName)
            End If
        End If
        ' FreeFile returns an unused file number. Any failure to delete, open or write throws from
        ' here after SharedState has already been updated, and the dialog stays open.
        hFile = FreeFile()
        ' Binary mode with Write access creates the file when it is absent, which it is after the
        ' delete above.
        FileOpen(hFile, FName, OpenMode.Binary, OpenAccess.Write)
        ' Only KankyoSettei is written. Values kept solely in other SharedState fields are not
        ' saved.
        FilePut(hFile, SharedState.KankyoSettei)
        ' Closing the file releases its number for later FreeFile calls.
        FileClose(hFile)

        ' When PTypeChk is 1, the auto-open menu is always hidden, and neither the auto-save
        ' message nor the file check runs.
        If SharedState.PTypeChk = 1 Then
            My.Forms.maincad.AUTO開くToolStripMenuItem.Visible = False
        Else
            '自動保存
            If _isDirty = False Then
                If Check自動保存.Checked Then
                    ' The notice text starts with JidoHozonTime, the whole number from 1 to 10
                    ' produced by the clamps above, joined with fixed message parts.
                    MessageBox.Show(SharedState.JidoHozonTime & Messages.ΙҐ() &
                                    Messages.ilx() & "" & Messages.ilx() & Messages.Ιґ() & Messages.ilx() & Messages.ΙҒ(),
                                    Messages.Ιғ(),
                                    System.Windows.Forms.MessageBoxButtons.OK,
                                    MessageBoxIcon.Information)
                End If
            End If
            If Check自動保存.Checked Then
                ' The auto-open menu is shown only if the auto-save file already exists in
                ' KihonFolder.
                FName = SharedState.KihonFolder & Messages.ΙҖ()
                If Dir(FName, FileAttribute.Normal) = "" Then
                    My.Forms.maincad.AUTO開くToolStripMenuItem.Visible = False
                Else
                    My.Forms.maincad.AUTO開くToolStripMenuItem.Visible = True
                End If
            Else
                My.Forms.maincad.AUTO開くToolStripMenuItem.Visible = False
            End If
        End If

        ' This is reached only after the file write succeeds.
        Me.Close()
    End Sub
End Class
End Namespace
