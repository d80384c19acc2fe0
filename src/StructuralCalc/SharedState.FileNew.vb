Namespace StructuralCalc
Partial Module SharedState
    ''' <summary>
    ''' Resets the shared state and the maincad form to a blank project. The order matters.
    ''' Variables and controls are cleared first, then defaults are read from KankyoSettei, then the
    ''' sample file is loaded, and a few controls are set after that, so those last assignments are
    ''' the ones that stay.
    ''' </summary>
    Sub FileNew()
        ' These counters are zeroed first, before any form control is touched. The steps that
        ' follow can then read a clean count even while the rest of the reset is still under way,
        ' including the DoEvents calls further down.
        DFSinCount = 0
        SeimituSinKai = 0

        ' Nothing later in this routine writes Check劣化切捨, so it leaves here checked. サンプルファイル読込
        ' could still change it.
        My.Forms.maincad.Check劣化切捨.Checked = True


        ' Kept hidden while the reset runs. It is shown again just before the sample load.
        My.Forms.maincad.Panel設計概要.Visible = False


        ' From here Saisyo1Chk stays True until it is cleared just before the sample load, so it
        ' reads True for the whole reset.
        If Saisyo1Chk = False Then
            ' Worked cases: if Saisyo1Chk is False on entry, it is set True and FromLoadChk is
            ' cleared here. If it is already True, neither line runs and FromLoadChk keeps its old
            ' value for now.
            Saisyo1Chk = True
            FromLoadChk = False
        End If

        ' Removes the drawn image left from the previous project. The board itself is hidden
        ' further down.
        My.Forms.maincad.main_bord.Image = Nothing

        ' Check偏心充足計算 starts checked for every new project. No later line in this routine unchecks
        ' it.
        My.Forms.maincad.Check偏心充足計算.Checked = True

        'タイトル文字クリアー
        My.Forms.maincad.Text = "耐震診断Ver.６　" + "新規　*"
        出隅柱１階２階Chk = False
        出隅柱１階２階Chk2 = False
        ' The three eaves wall notes are emptied so that no text from the previous building stays
        ' in these shared strings.
        EavesRFloorWallNote = ""
        EavesThreeFloorWallNote = ""
        EavesTwoFloorWallNote = ""
        ' These labels and text boxes are blanked here, and the building-weight defaults block
        ' further down blanks the same ten controls again. Moving or deleting either block still
        ' leaves them empty.
        My.Forms.maincad.Label建物の仕様.Text = ""
        My.Forms.maincad.Label３層名.Text = ""
        My.Forms.maincad.Label２層名.Text = ""
        My.Forms.maincad.Label１層名.Text = ""
        My.Forms.maincad.Label重量３層.Text = ""
        My.Forms.maincad.Label重量２層.Text = ""
        My.Forms.maincad.Label重量１層.Text = ""
        My.Forms.maincad.Label補正積雪.Text = ""
        My.Forms.maincad.Label補正３層.Text = ""
        My.Forms.maincad.Label補正２層.Text = ""
        My.Forms.maincad.Label補正１層.Text = ""
        My.Forms.maincad.Text補正重量３層.Text = ""
        My.Forms.maincad.Text補正重量２層.Text = ""
        My.Forms.maincad.Text補正重量１層.Text = ""

        ' The four floor-name buttons share one default caption from Messages, and the four
        ' wall-name buttons share another. A caption change for one group must be made in all four
        ' of its lines.
        My.Forms.maincad.Button床名称1.Text = Messages.ijr
        My.Forms.maincad.Button床名称2.Text = Messages.ijr
        My.Forms.maincad.Buttonバル床名称1.Text = Messages.ijr
        My.Forms.maincad.Buttonバル床名称2.Text = Messages.ijr
        My.Forms.maincad.Button外壁名称1.Text = Messages.ijn
        My.Forms.maincad.Button外壁名称2.Text = Messages.ijn
        My.Forms.maincad.Button内壁名称1.Text = Messages.ijn
        My.Forms.maincad.Button内壁名称2.Text = Messages.ijn

        ' The maximum-height and storey-height extra boxes are emptied here. SaikoTakasa, which
        ' goes with the maximum-height box, is zeroed much further down.
        My.Forms.maincad.Text施行令最高高.Text = ""
        My.Forms.maincad.Text階高割増3.Text = ""
        My.Forms.maincad.Text階高割増2.Text = ""
        My.Forms.maincad.Text階高割増1.Text = ""
        ' ThreeStoryNCheck is reset together with the report radios. Their colours go back to
        ' Transparent and their captions to fixed Messages texts. ReportRadio1 is the one checked
        ' further down.
        ThreeStoryNCheck = 0
        My.Forms.maincad.ReportRadio2.BackColor = Color.Transparent
        My.Forms.maincad.ReportFormRadio.BackColor = Color.Transparent
        My.Forms.maincad.ReportRadio4.BackColor = Color.Transparent
        My.Forms.maincad.ReportRadio2.Text = Messages.nmr
        My.Forms.maincad.ReportFormRadio.Text = Messages.nms
        My.Forms.maincad.ReportRadio4.Text = Messages.nmt

        ' RekkaHokyoChk and the Check劣化補強後09 box below it are both turned off. The flag and the
        ' box then agree at the start of a project.
        RekkaHokyoChk = False


        ''ボタンデフォルト値をオフにする
        My.Forms.maincad.Check劣化補強後09.Checked = False

        ' The roof-level tool is disabled here, and the first-floor tool is the only floor tool
        ' enabled further on.
        My.Forms.maincad.ToolStripＲ階.Enabled = False '20120116
        ' The five Kaisu counters are zeroed here. Kaisu itself is set to 1 only near the end,
        ' next to Radio建物階数.
        Kaisu11 = 0
        Kaisu21 = 0
        Kaisu31 = 0
        Kaisu32 = 0
        Kaisu33 = 0

        ' i and j are reused by every loop in this routine. Each For statement sets its own start
        ' value, so nothing from one loop carries into the next.
        Dim i As Integer
        Dim j As Integer
        ' HituyoTK has 7 slots, 0 to 6. The other two arrays have 4, 0 to 3.
        For i = 0 To 6
            HituyoTK(i) = 0
        Next i
        ' The same pass also zeroes JusinX, JusinY and the four KyoyoHensinKyori arrays at indices
        ' 0 to 3. Each of these eight arrays therefore needs an upper bound of at least 3, or the
        ' pass throws.
        For i = 0 To 3
            HituyoTairyoku(i) = 0
            HituyoTAK(i) = 0
            JusinX(i) = 0 : JusinY(i) = 0 : KyoyoHensinKyoriXK(i) = 0 : KyoyoHensinKyoriYK(i) = 0 : KyoyoHensinKyoriX(i) = 0 : KyoyoHensinKyoriY(i) = 0
        Next i

        ' TaikenbanChk is cleared along with the other per-project flags, before any defaults are
        ' read from KankyoSettei.
        TaikenbanChk = False


        ' These flags start False for every new project. Later code can then tell a value set in
        ' this project from one left over.
        KabeSujiHoseiChk = False
        UtiwakeYukaSiyoChk = False

        KaberituSiyoChk = False

        GentenIDOChk = False


        ' ZokuHenkoChk and FloorAttribute are cleared together with the rotation and joint-result
        ' flags below.
        ZokuHenkoChk = False
        FloorAttribute = 0

        KaitenChk = False
        HooiKaiten = 0
        ' All four Setugo flags go False, together with bDown. No joint result or joint
        ' specification is marked as present or computed when the reset finishes.
        SetugoKekkaFormChk = False
        SetugoKekkaKeisanCHK = False
        SetugoSiyoChk = False
        SetugoKeisanChk = False
        bDown = False

        ' Ten ...FormChk flags are cleared together. This routine changes only the flags and does
        ' not open or close the forms they are named after.
        ZokuseiHensyuFormChk = False
        KeisanKekkaFormChk = False
        InsatuFormChk = False
        YomikomiFormChk = False
        KankyoFormChk = False
        DriveFormChk = False
        VersionFormChk = False
        UserFormChk = False
        SekeiFormChk = False
        OffsetFormChk = False


        ' KanaHyojiCHK is set to 1, while the flags around it go to False or 0.
        JusokuChk = False
        KanaHyojiCHK = 1


        ' GenTenSousaCHK, TatamiMai and the three ZoGenChi entries start from zero or False. The
        ' ZoGenChi slots are written one by one, so only indices 0 to 2 are touched.
        GenTenSousaCHK = False
        TatamiMai = 0
        ZoGenChi(0) = 0                    '増減値の初期化
        ZoGenChi(1) = 0                    '増減値の初期化縦
        ZoGenChi(2) = 0                    '増減値の初期化横


        ' Restores the working value from its saved copy so edits from the previous project do not
        ' carry over.
        DFRenkabe = DFRenkabeMoto


        ' Only indices 1 to 3 of GaisyuChk are cleared. Index 0 keeps whatever value it had.
        GaisyuChk(1) = False
        GaisyuChk(2) = False
        GaisyuChk(3) = False

        ' HokokusyoBango starts at 1, not 0, while the flags around it are cleared.
        HokokusyoBango = 1
        KabeRyoSanteiCHK = False
        YukaMensekiSanteiCHK = False
        ' 補助線表示 starts checked and 分割ライン表示 unchecked. These are the menu defaults a new project
        ' opens with.
        My.Forms.maincad.補助線表示ToolStripMenuItem.Checked = True
        My.Forms.maincad.分割ライン表示ToolStripMenuItem.Checked = False
        TansenSakujoChk = False
        EriaSerchChk = False

        ' These editing flags and counters are cleared so that no selection, copy or move begun in
        ' the previous project is still in progress. SaisyoChk is among them and is set again
        ' further down.
        ShiftDownChk = False
        MoveCopyChk = False
        WorkSentakuSyile = 0
        SaisyoChk = False
        ParallelCopyChk = False
        CopyMoveChk = 0
        DanperNo = 0
        SankakuChk = 0
        ' 属性編集ToolStripMenuItem stays disabled on return, because no later line in this routine
        ' enables it.
        My.Forms.maincad.属性編集ToolStripMenuItem.Enabled = False


        ' These counts are zeroed here, but the tables CadData, JusokuData, SinData and
        ' NanameSinData are cleared much further down. The DoEvents calls run in between, while
        ' counts are zero and the tables still hold old data.
        LineCount = 0
        YukaGoseiCount = 0
        YukaKukakuCount = 0
        Kaku4Count = 0
        SentakuKaku4Count = 0
        Kaku3Count = 0
        SentakuKaku3Count = 0
        Sankaku = 0
        ' The area and wall-length lines of the previous building go too.
        MensekiCount = 0 : KobetuMensekiCount = 0 : KabetyoCount = 0

        ' The four axis-line counts and JusokuCount go to 0. Their SinData, NanameSinData and
        ' JusokuData tables are cleared later in this routine.
        SinCount = 0
        XSinCount = 0
        YSinCount = 0
        NanameSinCount = 0
        JusokuCount = 0

        ' The DXF flags and the offset and origin values are cleared. The DXF tables below then
        ' start from a zero count as well.
        DxfDisplayChk = False
        DxfLoadChk = False
        DxfMoveChk = False
        HiutiNO = 0
        HiutiSyurui = 0
        GentenIDOX = 0
        GentenIDOY = 0
        Oset = 0
        OsetHiuti(0) = 0
        OsetHiuti(1) = 0
        ' KonKozoWarimasi starts at 1, while the neighbouring values in this block start at 0.
        KonKozoWarimasi = 1

        ' Resets all 40 wall rows. Columns 0 to 2 hold text and 3 to 22 hold numbers. Column 14 is
        ' not written and keeps its previous value.
        For i = 0 To 39

            ' The columns are written one by one, with no inner loop. A column added to KabeYoso
            ' must be listed here by hand, or it keeps its old value, as column 14 already does.
            KabeYoso(i, 0) = ""
            KabeYoso(i, 1) = ""
            KabeYoso(i, 2) = ""
            KabeYoso(i, 3) = 0
            KabeYoso(i, 4) = 0
            KabeYoso(i, 5) = 0
            KabeYoso(i, 6) = 0
            KabeYoso(i, 7) = 0
            KabeYoso(i, 8) = 0
            KabeYoso(i, 9) = 0
            KabeYoso(i, 10) = 0
            KabeYoso(i, 11) = 0
            KabeYoso(i, 12) = 0
            KabeYoso(i, 13) = 0
            KabeYoso(i, 15) = 0
            KabeYoso(i, 16) = 0
            KabeYoso(i, 17) = 0
            KabeYoso(i, 18) = 0
            KabeYoso(i, 19) = 0
            KabeYoso(i, 20) = 0
            KabeYoso(i, 21) = 0
            KabeYoso(i, 22) = 0
        Next i

        ' The three DXF counts go to 0 just before their tables are cleared.
        DxfData1count = 0
        DxfData2count = 0
        DxfData3count = 0
        ' Loop bounds are inclusive, so 0 To 1000 touches 1001 rows. The bounds must stay within
        ' the declared size of each array, or this throws IndexOutOfRangeException.
        For i = 0 To 1000
            For j = 0 To 9
                ' Worked size: 1001 rows times 10 columns is 10,010 cells per table, so the three
                ' tables take 30,030 writes.
                DxfData1(i, j) = 0
                DxfData2(i, j) = 0
                DxfData3(i, j) = 0

            Next
        Next
        ' Or does not short-circuit in VB, but both sides are plain comparisons, so this costs
        ' nothing. For example, PTypeChk = 10 disables Radio精密診断 here and hides RadioButton床剛性.
        ' The visibility of RadioButton床剛性 is set only in this If.
        If PTypeChk = 2 Or PTypeChk = 10 Then
            My.Forms.maincad.Radio精密診断.Enabled = False
            My.Forms.maincad.RadioButton床剛性.Visible = False
        Else
            My.Forms.maincad.Radio精密診断.Enabled = True
            My.Forms.maincad.RadioButton床剛性.Visible = True
        End If

        ' Val reads the leading number of the setting and gives 0 for empty or non-numeric text.
        ' For example, Val("0.2x") is 0.2 and Val("") is 0, so a missing setting shows as a
        ' formatted zero rather than failing.
        My.Forms.maincad.Text建物地震地域係数.Text = Format(Val(KankyoSettei(285)), Messages.idb)
        ' Setting 286 goes through the same Val and Format path as setting 285 above. Text調整係数, by
        ' contrast, takes a fixed caption from Messages.
        My.Forms.maincad.Text標準せん断力係数.Text = Format(Val(KankyoSettei(286)), Messages.idb)
        My.Forms.maincad.Text調整係数.Text = Messages.ipl
        ' Check接合 starts unchecked. Later in the routine the joint radio defaults to Radio接合一般1.
        My.Forms.maincad.Check接合.Checked = False

        ' The grid radio and the ２分割 radio are checked together. Panelグリッド分割 is disabled here and
        ' disabled again further down with the two other panels.
        My.Forms.maincad.RadioButtonグリッド.Checked = True
        My.Forms.maincad.Panelグリッド分割.Enabled = False
        My.Forms.maincad.RadioButton２分割.Checked = True
        ' GridBunkatu = 2 matches RadioButton２分割 checked just above.
        GridBunkatu = 2
        ' RadioButton当階 is checked, and all three level radios are made visible. This routine
        ' never hides them again.
        My.Forms.maincad.RadioButton当階.Checked = True
        My.Forms.maincad.RadioButton当階.Visible = True
        My.Forms.maincad.RadioButton上階.Visible = True
        My.Forms.maincad.RadioButton下階.Visible = True

        ' The check box and Miman900Chk are both turned off so that the control and the variable
        ' agree.
        My.Forms.maincad.Check９００未満算定.Checked = False
        Miman900Chk = False

        ' The storey-height, N-correction and beam-span boxes are emptied for all three floors.
        ' The three arrays behind them are then zeroed at indices 0 to 3.
        My.Forms.maincad.StoryHeightFirstFloorTextBox.Text = ""
        My.Forms.maincad.NCorrectionFirstFloorTextBox.Text = ""
        My.Forms.maincad.BeamSpanFirstFloorTextBox.Text = ""
        My.Forms.maincad.StoryHeightSecondFloorTextBox.Text = ""
        My.Forms.maincad.NCorrectionSecondFloorTextBox.Text = ""
        My.Forms.maincad.BeamSpanSecondFloorTextBox.Text = ""
        My.Forms.maincad.StoryHeightThirdFloorTextBox.Text = ""
        My.Forms.maincad.NCorrectionThirdFloorTextBox.Text = ""
        My.Forms.maincad.Text横架３階.Text = ""
        For i = 0 To 3
            構造階高(i) = 0
            構造Ｎ値(i) = 0
            構造横架(i) = 0
        Next

        ' Each tool button gets its first image resource. ToolStrip概要 is the only one also marked
        ' checked.
        My.Forms.maincad.ToolStrip概要.Checked = True
        My.Forms.maincad.ToolStrip概要.Image = My.Resources.Settei2
        My.Forms.maincad.ToolStrip１階.Image = My.Resources.Group1Image1
        My.Forms.maincad.ToolStrip２階.Image = My.Resources.Group2Image1
        My.Forms.maincad.ToolStrip３階.Image = My.Resources.Group3Image1
        My.Forms.maincad.ToolStrip計算結果.Image = My.Resources.keisan01
        My.Forms.maincad.ToolStripＸ方向軸組.Image = My.Resources.Xjiku1
        My.Forms.maincad.YAxisFrameButton.Image = My.Resources.Yjiku1
        My.Forms.maincad.ToolStrip斜め軸組.Image = My.Resources.Njiku1

        ' main_bord lost its Image near the top and is hidden here, together with sub_bord and
        ' ShigutiMainBord. No later line in this routine shows any of the three again.
        My.Forms.maincad.Group原点.Visible = False
        My.Forms.maincad.GroupBox1.Visible = False
        My.Forms.maincad.GroupBox2.Visible = False
        My.Forms.maincad.Panel座標面積.Visible = False
        My.Forms.maincad.main_bord.Visible = False
        My.Forms.maincad.sub_bord.Visible = False
        My.Forms.maincad.ShigutiMainBord.Visible = False
        My.Forms.maincad.Button接合金物一覧.Visible = False
        ' DoEvents processes the queued window messages so the hidden boards and panels repaint
        ' before the reset continues. Any queued user input is also handled here, while the state
        ' is only partly reset.
        Application.DoEvents()

        ' All three panels are disabled before the second DoEvents, so they paint as disabled
        ' before the defaults below are applied.
        My.Forms.maincad.Panel入力状態.Enabled = False  '耐力壁タブ全体
        My.Forms.maincad.Panelグリッド分割.Enabled = False '１間芯使用無タブ
        My.Forms.maincad.Panel上下階枠.Enabled = False   '上階下階当階タブ
        Application.DoEvents()

        ' GroupBox3 is hidden once the two DoEvents calls have run. It stays hidden on return,
        ' because no later line shows it.
        My.Forms.maincad.GroupBox3.Visible = False


        ' TabPages.Item(0) throws ArgumentOutOfRangeException if TabControl1 has no pages, so this
        ' step needs at least one tab page.
        My.Forms.maincad.TabControl1.Visible = True
        My.Forms.maincad.TabControl1.SelectedTab = My.Forms.maincad.TabControl1.TabPages.Item(0)

        ' StatusStrip1 is hidden here and again a few lines down. This routine never shows it,
        ' even after the status labels are refilled near the end.
        My.Forms.maincad.StatusStrip1.Visible = False
        My.Forms.maincad.List室名一覧.Visible = False

        ' Only the first-floor tool is enabled, in line with the one-storey default set below
        ' (Radio平家建, Kaidate = 0, Kaisu = 1).
        My.Forms.maincad.ToolStrip１階.Enabled = True
        My.Forms.maincad.ToolStrip２階.Enabled = False
        My.Forms.maincad.ToolStrip３階.Enabled = False
        My.Forms.maincad.ToolStrip計算結果.Enabled = False
        My.Forms.maincad.ToolStripＸ方向軸組.Enabled = False
        My.Forms.maincad.YAxisFrameButton.Enabled = False
        My.Forms.maincad.ToolStrip斜め軸組.Enabled = False
        ' ToolStrip保存 and ToolStrip印刷 stay enabled for a blank project, as does
        ' 印刷ToolStripMenuItem below. ToolStrip戻る and 戻るToolStripMenuItem are disabled together so
        ' the toolbar and the menu agree.
        My.Forms.maincad.ToolStrip保存.Enabled = True
        My.Forms.maincad.ToolStrip印刷.Enabled = True
        My.Forms.maincad.ToolStrip戻る.Enabled = False
        My.Forms.maincad.戻るToolStripMenuItem.Enabled = False
        My.Forms.maincad.ToolStrip再表示.Enabled = False
        ' ToolStrip標準 through ToolStrip右移動, including both ZoomInButton controls, are disabled as
        ' a group. Nothing later in this routine enables them again.
        My.Forms.maincad.ToolStrip標準.Enabled = False '20120711
        My.Forms.maincad.ZoomInButton1.Enabled = False '20120711
        My.Forms.maincad.ToolStrip縮小.Enabled = False '20120711
        My.Forms.maincad.ZoomInButton2.Enabled = False '20120711
        My.Forms.maincad.ToolStrip上移動.Enabled = False '20120711
        My.Forms.maincad.ToolStrip下移動.Enabled = False '20120711
        My.Forms.maincad.ToolStrip左移動.Enabled = False '20120711
        My.Forms.maincad.ToolStrip右移動.Enabled = False '20120711
        ' Button基準施行床荷重 goes back to the system Control colour, so any colour left from the
        ' previous project is dropped.
        My.Forms.maincad.Button基準施行床荷重.BackColor = Color.FromKnownColor(KnownColor.Control)
        ' The 編集 and 表示 menus are disabled and 表示２ is hidden, so a blank project opens with those
        ' menus unavailable.
        My.Forms.maincad.編集ToolStripMenuItem.Enabled = False
        My.Forms.maincad.表示ToolStripMenuItem.Enabled = False
        My.Forms.maincad.表示２ToolStripMenuItem.Visible = False
        My.Forms.maincad.印刷ToolStripMenuItem.Enabled = True
        ' The backup-data and DXF export items are disabled together with the two 読込バックデータ items a
        ' few lines down.
        My.Forms.maincad.LoadBackupDataMenu.Enabled = False
        My.Forms.maincad.壁重複整理ToolStripMenuItem.Enabled = False
        My.Forms.maincad.部屋整理ToolStripMenuItem.Enabled = False
        My.Forms.maincad.ExportDxfMenu.Enabled = False

        My.Forms.maincad.読込バックデータ保存ToolStripMenuItem.Enabled = False
        My.Forms.maincad.読込バックデータ破棄ToolStripMenuItem.Enabled = False

        ' The status labels are blanked here and refilled near the end, after the reset.
        My.Forms.maincad.ToolStripStatusLabel1.Text = ""
        My.Forms.maincad.ToolStripStatusLabel2.Text = ""
        My.Forms.maincad.ToolStripStatusLabel3.Text = ""
        My.Forms.maincad.ToolStripStatusLabel4.Text = ""
        My.Forms.maincad.StatusStrip1.Visible = False

        ' The menu check mirrors SubPaneiHyoji.
        If SubPaneiHyoji = True Then
            My.Forms.maincad.サブパネルToolStripMenuItem.Checked = True
        Else
            My.Forms.maincad.サブパネルToolStripMenuItem.Checked = False
        End If

        ' One of the three items is checked and the other two are cleared. A change to this
        ' default should keep that one-of-three pattern.
        My.Forms.maincad.環境設定内容ToolStripMenuItem.Checked = True
        My.Forms.maincad.任意軸名ToolStripMenuItem.Checked = False
        My.Forms.maincad.デフォルトToolStripMenuItem.Checked = False


        ' Both range-line display items start unchecked. 表示座標範囲線削除 is disabled further down in the
        ' same spirit.
        My.Forms.maincad.表示座標範囲線表示ToolStripMenuItem.Checked = False
        My.Forms.maincad.建物外周３ｍ線表示ToolStripMenuItem.Checked = False


        ' The three 金物 plan items are first disabled and then unchecked. The quantity list and
        ' 接合部仕様 items are also disabled, so none of these views is offered in a new project.
        My.Forms.maincad.金物平面表示ToolStripMenuItem.Enabled = False
        My.Forms.maincad.金物Ｎ値平面表示ToolStripMenuItem.Enabled = False
        My.Forms.maincad.金物い平面表示無ToolStripMenuItem.Enabled = False

        My.Forms.maincad.金物平面表示ToolStripMenuItem.Checked = False
        My.Forms.maincad.金物Ｎ値平面表示ToolStripMenuItem.Checked = False
        My.Forms.maincad.金物い平面表示無ToolStripMenuItem.Checked = False
        My.Forms.maincad.金物数量一覧ToolStripMenuItem.Enabled = False

        My.Forms.maincad.接合部仕様ToolStripMenuItem.Enabled = False

        ' 壁仕様接合 is the one wall view checked. The other four wall items and Ta壁端柱 start cleared.
        My.Forms.maincad.壁仕様接合ToolStripMenuItem.Checked = True
        My.Forms.maincad.壁仕様ToolStripMenuItem.Checked = False
        My.Forms.maincad.壁基準ToolStripMenuItem.Checked = False
        My.Forms.maincad.壁算定ToolStripMenuItem.Checked = False

        My.Forms.maincad.壁倍率ToolStripMenuItem.Checked = False

        My.Forms.maincad.Ta壁端柱ToolStripMenuItem.Checked = False

        ' 壁仕様精密窓掃出 is both unchecked and hidden, so the user cannot see or turn it on.
        My.Forms.maincad.壁仕様精密窓掃出ToolStripMenuItem.Checked = False

        My.Forms.maincad.壁仕様精密窓掃出ToolStripMenuItem.Visible = False

        ' SetugoHeimenChk goes to 0 together with the 金物 plan menu defaults above.
        SetugoHeimenChk = 0

        '20120307
        My.Forms.maincad.床小屋裏床剛性入力時柱壁表示ToolStripMenuItem.Checked = True
        ' 一般表示 and 床剛性範囲下地塗 are checked and then hidden. Their checked state stays in force while
        ' the user cannot see or change it.
        My.Forms.maincad.床剛性範囲下地塗ToolStripMenuItem.Checked = True
        My.Forms.maincad.一般表示ToolStripMenuItem.Checked = True
        My.Forms.maincad.一般バックデータ表示ToolStripMenuItem.Checked = False
        My.Forms.maincad.バックデータ表示ToolStripMenuItem.Checked = False
        My.Forms.maincad.ToolStripSeparator27.Visible = False
        My.Forms.maincad.一般表示ToolStripMenuItem.Visible = False
        My.Forms.maincad.一般バックデータ表示ToolStripMenuItem.Visible = False
        My.Forms.maincad.バックデータ表示ToolStripMenuItem.Visible = False
        ' 標準壁表示 is the only wall display item left checked. The modified-wall, joint, foundation,
        ' 劣化 and diagonal-wall items start cleared.
        My.Forms.maincad.標準壁表示ToolStripMenuItem.Checked = True
        My.Forms.maincad.改修壁表示ToolStripMenuItem.Checked = False
        My.Forms.maincad.接合部表示ToolStripMenuItem.Checked = False
        My.Forms.maincad.基礎表示ToolStripMenuItem.Checked = False
        My.Forms.maincad.劣化表示ToolStripMenuItem.Checked = False
        My.Forms.maincad.斜め壁表示ToolStripMenuItem.Checked = False
        My.Forms.maincad.劣化表示ToolStripMenuItem.Visible = False '20120730
        My.Forms.maincad.床剛性範囲下地塗ToolStripMenuItem.Visible = False '20120730

        ' 直下壁柱 is disabled and unchecked, so it is neither active nor selectable.
        My.Forms.maincad.直下壁柱ToolStripMenuItem.Enabled = False
        My.Forms.maincad.直下壁柱ToolStripMenuItem.Checked = False

        ' With KyoyoHensinChk False, the menu item is unchecked and disabled. Otherwise it is
        ' checked and enabled.
        If KyoyoHensinChk = False Then
            My.Forms.maincad.許容偏心距離表示ToolStripMenuItem.Checked = False
            My.Forms.maincad.許容偏心距離表示ToolStripMenuItem.Enabled = False
        Else
            My.Forms.maincad.許容偏心距離表示ToolStripMenuItem.Checked = True


            My.Forms.maincad.許容偏心距離表示ToolStripMenuItem.Enabled = True
        End If


        ' 表示座標範囲線削除 stays disabled. The range-line display it goes with also starts unchecked.
        My.Forms.maincad.表示座標範囲線削除ToolStripMenuItem.Enabled = False


        ' From here on, each default radio button is paired with the variable it stands for, for
        ' example Radio一般診断 with TaiShindan = 1. When a default changes, the radio and the
        ' variable must change together.
        My.Forms.maincad.Radio一般診断.Checked = True
        TaiShindan = 1


        ' Panel精密接合部仕様 is hidden. The general joint radio is selected next.
        My.Forms.maincad.Panel精密接合部仕様.Visible = False

        ' Index 0 of WWSetugoNo is not written. The KabeSiyoHenkoChk loop near the end also reads
        ' only indices 1 to 3.
        My.Forms.maincad.Radio接合一般1.Checked = True
        WSetugoNo = 1
        WWSetugoNo(1) = 1
        WWSetugoNo(2) = 1
        WWSetugoNo(3) = 1

        '在来軸組チェックボタン
        My.Forms.maincad.Radio在来軸組.Checked = True
        ' TaiShindanKOHO = 1 goes with Radio在来軸組. A different default radio needs a matching value
        ' here.
        TaiShindanKOHO = 1

        '在来軸組加筆候補デフォルト値
        My.Forms.maincad.Radio加筆無し.Checked = True
        ' SindanNaiyoChk = 0 goes with Radio加筆無し. GroupBox7 is enabled and Check概要接合部 cleared.
        SindanNaiyoChk = 0
        My.Forms.maincad.GroupBox7.Enabled = True
        My.Forms.maincad.Check概要接合部.Checked = False

        My.Forms.maincad.Radio接合金物計算無.Checked = True
        ' KanaKeisanCHK = 0 goes with Radio接合金物計算無. The two must change together.
        KanaKeisanCHK = 0

        '床仕様デフォルト値
        My.Forms.maincad.Radio床仕様１.Checked = True
        ' WFloorUse = 1 goes with Radio床仕様１.
        WFloorUse = 1

        '形状割増デフォルト値
        My.Forms.maincad.Check形状割増.Checked = False
        ' The shape-extra check box is unchecked and disabled, so the DfTanpenWarimasi values set
        ' next cannot be changed from it.
        My.Forms.maincad.Check形状割増.Enabled = False

        ' i runs 0 to 2, so indices 1 to 3 are set to 1. For example, i = 0 writes
        ' DfTanpenWarimasi(1). Index 0 is left unchanged.
        For i = 0 To 2
            DfTanpenWarimasi(i + 1) = 1
        Next i

        ' Only the first-floor fields carry a value and an enabled label, matching the one-storey
        ' default.
        My.Forms.maincad.Text形状割増１階.Text = Messages.ioz
        My.Forms.maincad.Text形状割増２階.Text = ""
        My.Forms.maincad.Text形状割増３階.Text = ""
        ' All three shape-extra boxes are disabled, including the first-floor one that holds a
        ' value. Of the labels, only Label形状割1 is enabled.
        My.Forms.maincad.Text形状割増１階.Enabled = False
        My.Forms.maincad.Text形状割増２階.Enabled = False
        My.Forms.maincad.Text形状割増３階.Enabled = False

        My.Forms.maincad.Label形状割1.Enabled = True
        My.Forms.maincad.Label形状割2.Enabled = False
        My.Forms.maincad.Label形状割3.Enabled = False


        '軟弱地盤デフォルト値

        My.Forms.maincad.Radio１種地盤.Checked = True
        ' JibanSyurui starts at 0 while Radio１種地盤 is checked. This pair counts from 0, whereas
        ' Radio一般診断 pairs with TaiShindan = 1.
        My.Forms.maincad.Check軟弱地盤.Enabled = False
        My.Forms.maincad.Check軟弱地盤.Checked = False
        JibanSyurui = 0
        JibanBairitu = 1

        '建物重量デフォルト値
        My.Forms.maincad.Radio軽い建物.Checked = True
        ' YaneJuryo, FloorLoad and FloorLoad2 get fixed starting values, and the two floor loads
        ' start equal. 建物重量デフォルト値 is also called near the end, after the sample load.
        YaneSyurui = 0
        YaneSyuruiKaju = 0
        YaneJuryo = 1.43
        FloorLoad = 2.16
        FloorLoad2 = 2.16
        ' The same ten labels and text boxes were blanked near the top. They are blanked again
        ' here as part of the building-weight defaults.
        My.Forms.maincad.Label重量３層.Text = ""
        My.Forms.maincad.Label重量２層.Text = ""
        My.Forms.maincad.Label重量１層.Text = ""
        My.Forms.maincad.Label補正積雪.Text = ""
        My.Forms.maincad.Label補正３層.Text = ""
        My.Forms.maincad.Label補正２層.Text = ""
        My.Forms.maincad.Label補正１層.Text = ""
        My.Forms.maincad.Text補正重量３層.Text = ""
        My.Forms.maincad.Text補正重量２層.Text = ""
        My.Forms.maincad.Text補正重量１層.Text = ""
        ' The three Ju values go to 0. Radio平家建 with Kaidate = 0 then sets a one-storey building.
        JuYaneSyurui = 0
        JuTasetuTiku = 0
        JuSekisetu = 0
        My.Forms.maincad.Radio平家建.Checked = True
        Kaidate = 0

        '非木割デフォルト値
        My.Forms.maincad.Check非木造割増2.Enabled = False
        My.Forms.maincad.Check非木造割増1.Enabled = False
        My.Forms.maincad.Check非木造割増2.Checked = False
        My.Forms.maincad.Check非木造割増1.Checked = False

        ' Label2階面積 and the two wall-weight group titles get their default captions from Messages.
        My.Forms.maincad.Label2階面積.Text = Messages.ijz
        My.Forms.maincad.Group外壁重量1.Text = Messages.nmu
        My.Forms.maincad.Group内壁重量1.Text = Messages.nmv

        '偏心率デフォルト設定
        My.Forms.maincad.Radio偏心３０.Checked = True
        ' KyoyoHensinRitu = 0.3 goes with Radio偏心３０. A new eccentricity default must change both.
        KyoyoHensinRitu = 0.3

        '必耐デフォルト値
        My.Forms.maincad.Radio地域係数10.Checked = True
        ' JisinTiikiKeisu is set here independently of Text建物地震地域係数, which was filled from setting
        ' 285 earlier. The two are not linked in this routine.
        JisinTiikiKeisu = 1.0     '地域係数

        My.Forms.maincad.Radio構造体分類3.Checked = True
        ' Kouzoutai = 1.0 goes with Radio構造体分類3.
        Kouzoutai = 1.0

        My.Forms.maincad.Radio積雪一般.Checked = True
        ' Radio積雪一般 is checked and Group最深積雪量 disabled, so the deepest-snow inputs are not offered
        ' by default.
        My.Forms.maincad.Group最深積雪量.Enabled = False

        My.Forms.maincad.Radio必耐略算偏心1.Checked = True
        ' TairyokuKeisan = 2 goes with Radio必耐略算偏心1, even though the radio name ends in 1. 耐力低減計算
        ' is set to 1 right after.
        TairyokuKeisan = 2
        耐力低減計算 = 1

        ' The check box and WYukaSiyoHukinuke are both off, so the control and the variable agree.
        My.Forms.maincad.Check４ｍ吹抜.Checked = False
        WYukaSiyoHukinuke = False  '20120417

        My.Forms.maincad.Radio必要耐力切上.Checked = True
        ' HituyouTairyokuChk = True goes with Radio必要耐力切上, and Button評点再計算 stays enabled.
        HituyouTairyokuChk = True
        My.Forms.maincad.Button評点再計算.Enabled = True
        ' Seven labels for each of X and Y on each of three floors make 42 result labels cleared
        ' in this block.
        My.Forms.maincad.Label評1階XP.Text = ""
        My.Forms.maincad.Label評1階XE.Text = ""
        My.Forms.maincad.Label評1階XD.Text = ""
        My.Forms.maincad.Label評1階XPd.Text = ""
        My.Forms.maincad.Label評1階XQr.Text = ""
        My.Forms.maincad.Label評1階X点.Text = ""
        My.Forms.maincad.Label評1階X判定.Text = ""
        My.Forms.maincad.Label評1階YP.Text = ""
        My.Forms.maincad.Label評1階YE.Text = ""
        My.Forms.maincad.Label評1階YD.Text = ""
        My.Forms.maincad.Label評1階YPd.Text = ""
        My.Forms.maincad.Label評1階YQr.Text = ""
        My.Forms.maincad.Label評1階Y点.Text = ""
        My.Forms.maincad.Label評1階Y判定.Text = ""

        My.Forms.maincad.Label評2階XP.Text = ""
        My.Forms.maincad.Label評2階XE.Text = ""
        My.Forms.maincad.Label評2階XD.Text = ""
        My.Forms.maincad.Label評2階XPd.Text = ""
        My.Forms.maincad.Label評2階XQr.Text = ""
        My.Forms.maincad.Label評2階X点.Text = ""
        My.Forms.maincad.Label評2階X判定.Text = ""
        My.Forms.maincad.Label評2階YP.Text = ""
        My.Forms.maincad.Label評2階YE.Text = ""
        My.Forms.maincad.Label評2階YD.Text = ""
        My.Forms.maincad.Label評2階YPd.Text = ""
        My.Forms.maincad.Label評2階YQr.Text = ""
        My.Forms.maincad.Label評2階Y点.Text = ""
        My.Forms.maincad.Label評2階Y判定.Text = ""

        My.Forms.maincad.Label評3階XP.Text = ""
        My.Forms.maincad.Label評3階XE.Text = ""
        My.Forms.maincad.Label評3階XD.Text = ""
        My.Forms.maincad.Label評3階XPd.Text = ""
        My.Forms.maincad.Label評3階XQr.Text = ""
        My.Forms.maincad.Label評3階X点.Text = ""
        My.Forms.maincad.Label評3階X判定.Text = ""
        My.Forms.maincad.Label評3階YP.Text = ""
        My.Forms.maincad.Label評3階YE.Text = ""
        My.Forms.maincad.Label評3階YD.Text = ""
        My.Forms.maincad.Label評3階YPd.Text = ""
        My.Forms.maincad.Label評3階YQr.Text = ""
        My.Forms.maincad.Label評3階Y点.Text = ""
        My.Forms.maincad.Label評3階Y判定.Text = ""

        ' The six judgement labels go back to the Control colour. Any colour set for a previous
        ' result is removed.
        My.Forms.maincad.Label評1階X判定.BackColor = Color.FromKnownColor(KnownColor.Control)
        My.Forms.maincad.Label評1階Y判定.BackColor = Color.FromKnownColor(KnownColor.Control)
        My.Forms.maincad.Label評2階X判定.BackColor = Color.FromKnownColor(KnownColor.Control)
        My.Forms.maincad.Label評2階Y判定.BackColor = Color.FromKnownColor(KnownColor.Control)
        My.Forms.maincad.Label評3階X判定.BackColor = Color.FromKnownColor(KnownColor.Control)
        My.Forms.maincad.Label評3階Y判定.BackColor = Color.FromKnownColor(KnownColor.Control)



        ' The precise results use the same layout: seven labels for each of X and Y on each of
        ' three floors, 42 in all.
        My.Forms.maincad.Label精評1階XQw.Text = ""
        My.Forms.maincad.Label精評1階XFs.Text = ""
        My.Forms.maincad.Label精評1階XFep.Text = ""
        My.Forms.maincad.Label精評1階XFef.Text = ""
        My.Forms.maincad.Label精評1階XQd.Text = ""
        My.Forms.maincad.Label精評1階X点.Text = ""
        My.Forms.maincad.Label精評1階X判定.Text = ""
        My.Forms.maincad.Label精評1階YQw.Text = ""
        My.Forms.maincad.Label精評1階YFs.Text = ""
        My.Forms.maincad.Label精評1階YFep.Text = ""
        My.Forms.maincad.Label精評1階YFef.Text = ""
        My.Forms.maincad.Label精評1階YQd.Text = ""
        My.Forms.maincad.Label精評1階Y点.Text = ""
        My.Forms.maincad.Label精評1階Y判定.Text = ""

        My.Forms.maincad.Label精評2階XQw.Text = ""
        My.Forms.maincad.Label精評2階XFs.Text = ""
        My.Forms.maincad.Label精評2階XFep.Text = ""
        My.Forms.maincad.Label精評2階XFef.Text = ""
        My.Forms.maincad.Label精評2階XQd.Text = ""
        My.Forms.maincad.Label精評2階X点.Text = ""
        My.Forms.maincad.Label精評2階X判定.Text = ""
        My.Forms.maincad.Label精評2階YQw.Text = ""
        My.Forms.maincad.Label精評2階YFs.Text = ""
        My.Forms.maincad.Label精評2階YFep.Text = ""
        My.Forms.maincad.Label精評2階YFef.Text = ""
        My.Forms.maincad.Label精評2階YQd.Text = ""
        My.Forms.maincad.Label精評2階Y点.Text = ""
        My.Forms.maincad.Label精評2階Y判定.Text = ""

        My.Forms.maincad.Label精評3階XQw.Text = ""
        My.Forms.maincad.Label精評3階XFs.Text = ""
        My.Forms.maincad.Label精評3階XFep.Text = ""
        My.Forms.maincad.Label精評3階XFef.Text = ""
        My.Forms.maincad.Label精評3階XQd.Text = ""
        My.Forms.maincad.Label精評3階X点.Text = ""
        My.Forms.maincad.Label精評3階X判定.Text = ""
        My.Forms.maincad.Label精評3階YQw.Text = ""
        My.Forms.maincad.Label精評3階YFs.Text = ""
        My.Forms.maincad.Label精評3階YFep.Text = ""
        My.Forms.maincad.Label精評3階YFef.Text = ""
        My.Forms.maincad.Label精評3階YQd.Text = ""
        My.Forms.maincad.Label精評3階Y点.Text = ""
        My.Forms.maincad.Label精評3階Y判定.Text = ""

        ' The six precise judgement labels also go back to the Control colour.
        My.Forms.maincad.Label精評1階X判定.BackColor = Color.FromKnownColor(KnownColor.Control)
        My.Forms.maincad.Label精評1階Y判定.BackColor = Color.FromKnownColor(KnownColor.Control)
        My.Forms.maincad.Label精評2階X判定.BackColor = Color.FromKnownColor(KnownColor.Control)
        My.Forms.maincad.Label精評2階Y判定.BackColor = Color.FromKnownColor(KnownColor.Control)
        My.Forms.maincad.Label精評3階X判定.BackColor = Color.FromKnownColor(KnownColor.Control)
        My.Forms.maincad.Label精評3階Y判定.BackColor = Color.FromKnownColor(KnownColor.Control)
        ' Messages.jvs fills three of these labels. Messages.ioz is the same caption used for
        ' Text形状割増１階 above.
        My.Forms.maincad.Label必耐地域.Text = Messages.jvs
        My.Forms.maincad.Label必耐軟弱地.Text = Messages.ioz
        My.Forms.maincad.Label必耐非木割.Text = Messages.jvs


        ' Five labels per floor for three floors make 15 required-value labels cleared here.
        My.Forms.maincad.LabelRequired1FFloor.Text = ""
        My.Forms.maincad.Label必１階必耐係.Text = ""
        My.Forms.maincad.Label必１階積耐係.Text = ""
        My.Forms.maincad.Label必１階形割.Text = ""
        My.Forms.maincad.LabelRequired1FQr.Text = ""
        My.Forms.maincad.LabelRequired2FFloor.Text = ""
        My.Forms.maincad.LabelRequired2FRequiredCoef.Text = ""
        My.Forms.maincad.LabelRequired2FProductCoef.Text = ""
        My.Forms.maincad.LabelRequired2FShapeRatio.Text = ""
        My.Forms.maincad.LabelRequired2FQr.Text = ""
        My.Forms.maincad.LabelRequired3FFloor.Text = ""
        My.Forms.maincad.LabelRequired3FRequiredCoef.Text = ""
        My.Forms.maincad.LabelRequired3FProductCoef.Text = ""
        My.Forms.maincad.LabelRequired3FShapeRatio.Text = ""
        My.Forms.maincad.LabelRequired3FQr.Text = ""

        ' The eight coefficient readouts are emptied. Label精必耐Z and Label精必耐軟弱地 take Messages.jvs
        ' instead.
        My.Forms.maincad.Label必Rf1数値.Text = ""
        My.Forms.maincad.Label必Rf2数値.Text = ""
        My.Forms.maincad.Label必K1数値.Text = ""
        My.Forms.maincad.Label必K2数値.Text = ""
        My.Forms.maincad.Label必K3数値.Text = ""
        My.Forms.maincad.Label必K4数値.Text = ""
        My.Forms.maincad.Label必K5数値.Text = ""
        My.Forms.maincad.Label必K6数値.Text = ""
        My.Forms.maincad.Label精必耐Z.Text = Messages.jvs
        My.Forms.maincad.Label精必耐Rt.Text = ""
        My.Forms.maincad.Label精必耐軟弱地.Text = Messages.jvs

        ' Seven labels per floor for three floors make 21 labels cleared here.
        My.Forms.maincad.RequiredFloor1Floor.Text = ""
        My.Forms.maincad.RequiredFloor1Support.Text = ""
        My.Forms.maincad.RequiredFloor1Alpha.Text = ""
        My.Forms.maincad.RequiredFloor1A.Text = ""
        My.Forms.maincad.RequiredFloor1C.Text = ""
        My.Forms.maincad.RequiredFloor1Shape.Text = ""
        My.Forms.maincad.RequiredFloor1Qr.Text = ""
        My.Forms.maincad.RequiredFloor2Floor.Text = ""
        My.Forms.maincad.RequiredFloor2Support.Text = ""
        My.Forms.maincad.RequiredFloor2Alpha.Text = ""
        My.Forms.maincad.RequiredFloor2A.Text = ""
        My.Forms.maincad.RequiredFloor2C.Text = ""
        My.Forms.maincad.RequiredFloor2Shape.Text = ""
        My.Forms.maincad.RequiredFloor2Qr.Text = ""
        My.Forms.maincad.RequiredFloor3Floor.Text = ""
        My.Forms.maincad.RequiredFloor3Support.Text = ""
        My.Forms.maincad.RequiredFloor3Alpha.Text = ""
        My.Forms.maincad.RequiredFloor3A.Text = ""
        My.Forms.maincad.RequiredFloor3C.Text = ""
        My.Forms.maincad.RequiredFloor3Shape.Text = ""
        My.Forms.maincad.RequiredFloor3Qr.Text = ""

        ' The five floor-specification boxes and the five floor-ratio boxes are emptied.
        My.Forms.maincad.Text床倍率仕様1.Text = ""
        My.Forms.maincad.Text床倍率仕様2.Text = ""
        My.Forms.maincad.Text床倍率仕様3.Text = ""
        My.Forms.maincad.Text床倍率仕様4.Text = ""
        My.Forms.maincad.Text床倍率仕様5.Text = ""
        My.Forms.maincad.Text床倍率1.Text = ""
        My.Forms.maincad.Text床倍率2.Text = ""
        My.Forms.maincad.Text床倍率3.Text = ""
        My.Forms.maincad.Text床倍率4.Text = ""
        My.Forms.maincad.Text床倍率5.Text = ""

        ' The report applicant fields are emptied and ReportRadio1 is checked. The other three
        ' report radios had their captions and colours reset near the top.
        My.Forms.maincad.Label報告申込氏名.Text = ""
        My.Forms.maincad.Label報告申込住所.Text = ""
        My.Forms.maincad.ReportRadio1.Checked = True
        ' Button制震金具表示 gets its default caption and Panel5 is shown, while Group制震金具 stays hidden.
        My.Forms.maincad.Button制震金具表示.Text = Messages.nmw
        My.Forms.maincad.Panel5.Visible = True
        My.Forms.maincad.Group制震金具.Visible = False

        ' The damper inputs are emptied and disabled, and their check boxes are unchecked.
        My.Forms.maincad.Check制震壁付.Checked = False
        My.Forms.maincad.Combo制震壁付.Text = ""
        My.Forms.maincad.Text制震壁付.Text = ""
        My.Forms.maincad.Text制震壁付耐力.Text = ""
        My.Forms.maincad.Text制震壁付剛性.Text = ""
        My.Forms.maincad.Text制震壁付間隔.Text = ""

        My.Forms.maincad.Combo制震壁付.Enabled = False
        My.Forms.maincad.Text制震壁付.Enabled = False
        My.Forms.maincad.Text制震壁付耐力.Enabled = False
        My.Forms.maincad.Text制震壁付剛性.Enabled = False
        My.Forms.maincad.Text制震壁付間隔.Enabled = False
        ' Button制震壁付 is hidden rather than disabled, unlike the other inputs in this group.
        My.Forms.maincad.Button制震壁付.Visible = False
        My.Forms.maincad.Label制震壁1.Enabled = False
        My.Forms.maincad.Label制震壁2.Enabled = False
        My.Forms.maincad.Label制震壁3.Enabled = False

        ' The joint damper inputs follow the same pattern as the wall damper group: unchecked,
        ' emptied and disabled.
        My.Forms.maincad.Check制震仕口.Checked = False

        My.Forms.maincad.Text制震仕口.Text = ""
        My.Forms.maincad.Text制震仕口耐力.Text = ""
        My.Forms.maincad.Text制震仕口剛性.Text = ""

        My.Forms.maincad.Text制震仕口.Enabled = False
        My.Forms.maincad.Text制震仕口耐力.Enabled = False
        My.Forms.maincad.Text制震仕口剛性.Enabled = False
        My.Forms.maincad.Label制震仕1.Enabled = False
        My.Forms.maincad.Label制震仕2.Enabled = False
        My.Forms.maincad.Label制震仕3.Enabled = False

        ' Both damper radios and Button仕様複写 are disabled, so no damper entry can start in a new
        ' project.
        My.Forms.maincad.RadioButton制震壁.Enabled = False
        My.Forms.maincad.RadioButton制震金具.Enabled = False
        My.Forms.maincad.Button仕様複写.Enabled = False





        ' SaisyoChk is True only around the deterioration check resets below and goes back to
        ' False after them. It is set True again after the sample load and is True on return.
        SaisyoChk = True


        ' Both radios are checked in turn. When they share a container, Windows Forms unchecks the
        ' first, so 10年以上 ends selected. This matches the totals labels shown after the sample
        ' load, where only the 10以上 one is visible.
        My.Forms.maincad.DeteriorationUnder10YearsRadio.Checked = True

        My.Forms.maincad.DeteriorationOver10YearsRadio.Checked = True

        ' All thirteen unchecks run while SaisyoChk is True. SaisyoChk goes False on the line
        ' after the last one, so a new box in this group belongs above that line.
        My.Forms.maincad.CheckDegradationPoints1.Checked = False
        My.Forms.maincad.CheckDegradationPoints2.Checked = False
        My.Forms.maincad.DeteriorationPointsCheck3.Checked = False
        My.Forms.maincad.CheckDegradationPoints4.Checked = False
        My.Forms.maincad.CheckDegradationPoints5.Checked = False
        My.Forms.maincad.CheckDegradationPoints6.Checked = False
        My.Forms.maincad.CheckDegradationPoints7.Checked = False
        My.Forms.maincad.CheckDegradationPoints8.Checked = False
        My.Forms.maincad.CheckDegradationPoints9.Checked = False
        My.Forms.maincad.CheckDegradationPoints10.Checked = False
        My.Forms.maincad.CheckDegradationPoints11.Checked = False
        My.Forms.maincad.CheckDegradationPoints12.Checked = False
        My.Forms.maincad.CheckDegradationPoints13.Checked = False
        SaisyoChk = False

        ' The three note boxes for ground, terrain and foundation are emptied.
        My.Forms.maincad.Text地盤注意事項.Text = ""
        My.Forms.maincad.Text地形注意事項.Text = ""
        My.Forms.maincad.Text基礎注意事項.Text = ""

        ' The first option of each ground, terrain and foundation group is checked, and every
        ' precise check box is cleared.
        My.Forms.maincad.Radio地盤良い.Checked = True
        My.Forms.maincad.Radio地形平坦.Checked = True
        My.Forms.maincad.FoundationRebarRadio1.Checked = True
        My.Forms.maincad.PrecisionGroundCheck1.Checked = False
        My.Forms.maincad.PrecisionGroundCheck2.Checked = False
        My.Forms.maincad.PrecisionGroundCheck3.Checked = False
        My.Forms.maincad.PrecisionGroundCheck4.Checked = False
        My.Forms.maincad.PrecisionGroundCheck5.Checked = False
        My.Forms.maincad.PrecisionGroundCheck6.Checked = False
        My.Forms.maincad.PrecisionGroundCheck7.Checked = False
        My.Forms.maincad.PrecisionPlaneCheck1.Checked = False
        My.Forms.maincad.PrecisionPlaneCheck2.Checked = False
        My.Forms.maincad.PrecisionPlaneCheck3.Checked = False
        My.Forms.maincad.PrecisionPlaneCheck4.Checked = False
        My.Forms.maincad.PrecisionPlaneCheck5.Checked = False
        My.Forms.maincad.PrecisionPlaneCheck6.Checked = False
        My.Forms.maincad.CheckPrecisionBeamMaterial1.Checked = False
        My.Forms.maincad.PrecisionFramingCheck2.Checked = False
        My.Forms.maincad.PrecisionFramingCheck3.Checked = False
        My.Forms.maincad.PrecisionFramingCheck4.Checked = False
        ' The five roof-falling check boxes are cleared. Radio屋根落下該当無 is checked a few lines down.
        My.Forms.maincad.RoofFallingRidgeTile1CheckBox.Checked = False
        My.Forms.maincad.RoofFallingRidgeTile2CheckBox.Checked = False
        My.Forms.maincad.RoofFallingFlatTile1CheckBox.Checked = False
        My.Forms.maincad.RoofFallingFlatTile2CheckBox.Checked = False
        My.Forms.maincad.RoofFallingFlatTile3CheckBox.Checked = False
        My.Forms.maincad.CheckPrecisionPart1.Checked = False
        My.Forms.maincad.CheckPrecisionPart2.Checked = False
        My.Forms.maincad.CheckPrecisionPart3.Checked = False
        My.Forms.maincad.CheckPrecisionPart4.Checked = False
        My.Forms.maincad.CheckPrecisionPart5.Checked = False
        My.Forms.maincad.CheckPrecisionPart6.Checked = False
        ' BasicGoodRadio1 and Radio屋根落下該当無 are checked after the check boxes are cleared, so each
        ' group ends with one default choice.
        My.Forms.maincad.BasicGoodRadio1.Checked = True
        My.Forms.maincad.Radio屋根落下該当無.Checked = True
        My.Forms.maincad.Label精密独立柱損傷.Text = ""
        My.Forms.maincad.Label精密独立柱総本数.Text = ""
        My.Forms.maincad.Text精密地盤所見.Text = ""
        My.Forms.maincad.Text精密構面所見.Text = ""
        My.Forms.maincad.Text精密横架材所見.Text = ""
        My.Forms.maincad.TextPrecisionPartFinding1.Text = ""
        My.Forms.maincad.TextPrecisionPartFinding2.Text = ""
        My.Forms.maincad.TextPrecisionPartFinding3.Text = ""
        My.Forms.maincad.TextPrecisionPartFinding4.Text = ""
        My.Forms.maincad.TextPrecisionPartFinding5.Text = ""
        My.Forms.maincad.TextPrecisionPartFinding6.Text = ""
        ' The nine finding boxes are emptied and then disabled, so they start blank and cannot be
        ' typed into.
        My.Forms.maincad.Text精密地盤所見.Enabled = False
        My.Forms.maincad.Text精密構面所見.Enabled = False
        My.Forms.maincad.Text精密横架材所見.Enabled = False
        My.Forms.maincad.TextPrecisionPartFinding1.Enabled = False
        My.Forms.maincad.TextPrecisionPartFinding2.Enabled = False
        My.Forms.maincad.TextPrecisionPartFinding3.Enabled = False
        My.Forms.maincad.TextPrecisionPartFinding4.Enabled = False
        My.Forms.maincad.TextPrecisionPartFinding5.Enabled = False
        My.Forms.maincad.TextPrecisionPartFinding6.Enabled = False




        ' Seventeen area up-downs are disabled. Their range and value are reset further down.
        My.Forms.maincad.FirstFloorAreaUpDown.Enabled = False
        My.Forms.maincad.SecondFloorAreaUpDown.Enabled = False
        My.Forms.maincad.ThirdFloorAreaUpDown.Enabled = False

        My.Forms.maincad.FirstFloorAtticUpDown.Enabled = False
        My.Forms.maincad.SecondFloorAtticUpDown.Enabled = False
        My.Forms.maincad.ThirdFloorAtticUpDown.Enabled = False
        My.Forms.maincad.FirstFloorBalconyUpDown.Enabled = False
        My.Forms.maincad.SecondFloorBalconyUpDown.Enabled = False
        My.Forms.maincad.FirstFloorOverhangUpDown.Enabled = False
        My.Forms.maincad.SecondFloorOverhangUpDown.Enabled = False
        My.Forms.maincad.FirstFloorPorchUpDown.Enabled = False
        My.Forms.maincad.SecondFloorAtriumUpDown.Enabled = False
        My.Forms.maincad.ThirdFloorAtriumUpDown.Enabled = False
        My.Forms.maincad.SecondFloorExcludedUpDown.Enabled = False
        My.Forms.maincad.ThirdFloorExcludedUpDown.Enabled = False
        My.Forms.maincad.FirstFloorReplacedExcludedUpDown.Enabled = False
        My.Forms.maincad.SecondFloorReplacedExcludedUpDown.Enabled = False

        ' CheckＤＦ床面積 and ButtonＤＦ元 are disabled, and the check box is unchecked.
        My.Forms.maincad.CheckＤＦ床面積.Enabled = False
        My.Forms.maincad.CheckＤＦ床面積.Checked = False
        My.Forms.maincad.ButtonＤＦ元.Enabled = False

        ' The five method labels are emptied, and Check考慮無床面有 is disabled.
        My.Forms.maincad.Label算定方法１.Text = ""
        My.Forms.maincad.Label算定方法２.Text = ""
        My.Forms.maincad.Label算定方法３.Text = ""
        My.Forms.maincad.Label算定方法４.Text = ""
        My.Forms.maincad.Label算定方法５.Text = ""
        My.Forms.maincad.Check考慮無床面有.Enabled = False
        '精密床面積

        My.Forms.maincad.FirstFloorAreaUpDown.Maximum = 1000
        ' The order avoids a throw. Setting Value outside Minimum to Maximum raises
        ' ArgumentOutOfRangeException. For example, with an old Minimum of 5, Value = 0 would
        ' fail, but after Minimum = 0 and Maximum = 1000 it is accepted.
        My.Forms.maincad.FirstFloorAreaUpDown.Minimum = 0
        My.Forms.maincad.FirstFloorAreaUpDown.Value = 0
        My.Forms.maincad.DfFirstFloorAreaLabel.Text = ""

        ' The same order of Maximum, then Minimum, then Value repeats for every area up-down
        ' below, and each one is paired with a Df label that is emptied.
        My.Forms.maincad.FirstFloorAtticUpDown.Maximum = 1000
        My.Forms.maincad.FirstFloorAtticUpDown.Minimum = 0
        My.Forms.maincad.FirstFloorAtticUpDown.Value = 0
        My.Forms.maincad.DfFirstFloorAtticLabel.Text = ""
        My.Forms.maincad.FirstFloorBalconyUpDown.Maximum = 1000
        My.Forms.maincad.FirstFloorBalconyUpDown.Minimum = 0
        My.Forms.maincad.FirstFloorBalconyUpDown.Value = 0
        My.Forms.maincad.DfFirstFloorBalconyLabel.Text = ""
        My.Forms.maincad.FirstFloorOverhangUpDown.Maximum = 1000
        My.Forms.maincad.FirstFloorOverhangUpDown.Minimum = 0
        My.Forms.maincad.FirstFloorOverhangUpDown.Value = 0
        My.Forms.maincad.DfFirstFloorOverhangLabel.Text = ""
        My.Forms.maincad.FirstFloorPorchUpDown.Maximum = 1000
        My.Forms.maincad.FirstFloorPorchUpDown.Minimum = 0
        My.Forms.maincad.FirstFloorPorchUpDown.Value = 0
        My.Forms.maincad.DfFirstFloorPorchLabel.Text = ""
        My.Forms.maincad.FirstFloorReplacedExcludedUpDown.Maximum = 1000
        My.Forms.maincad.FirstFloorReplacedExcludedUpDown.Minimum = 0
        My.Forms.maincad.FirstFloorReplacedExcludedUpDown.Value = 0
        My.Forms.maincad.DfFirstFloorReplacedExcludedLabel.Text = ""
        My.Forms.maincad.FirstFloorApplicationAreaLabel.Text = ""
        My.Forms.maincad.DfFirstFloorApplicationLabel.Text = ""


        ' The second floor has seven up-downs, each reset with the same three steps and its Df
        ' label emptied.
        My.Forms.maincad.SecondFloorAreaUpDown.Maximum = 1000
        My.Forms.maincad.SecondFloorAreaUpDown.Minimum = 0
        My.Forms.maincad.SecondFloorAreaUpDown.Value = 0
        My.Forms.maincad.DfSecondFloorAreaLabel.Text = ""

        My.Forms.maincad.SecondFloorAtticUpDown.Maximum = 1000
        My.Forms.maincad.SecondFloorAtticUpDown.Minimum = 0
        My.Forms.maincad.SecondFloorAtticUpDown.Value = 0
        My.Forms.maincad.DfSecondFloorAtticLabel.Text = ""
        My.Forms.maincad.SecondFloorBalconyUpDown.Maximum = 1000
        My.Forms.maincad.SecondFloorBalconyUpDown.Minimum = 0
        My.Forms.maincad.SecondFloorBalconyUpDown.Value = 0
        My.Forms.maincad.DfSecondFloorBalconyLabel.Text = ""
        My.Forms.maincad.SecondFloorOverhangUpDown.Maximum = 1000
        My.Forms.maincad.SecondFloorOverhangUpDown.Minimum = 0
        My.Forms.maincad.SecondFloorOverhangUpDown.Value = 0
        My.Forms.maincad.DfSecondFloorOverhangLabel.Text = ""
        My.Forms.maincad.SecondFloorAtriumUpDown.Maximum = 1000
        My.Forms.maincad.SecondFloorAtriumUpDown.Minimum = 0
        My.Forms.maincad.SecondFloorAtriumUpDown.Value = 0
        My.Forms.maincad.DfSecondFloorAtriumLabel.Text = ""
        My.Forms.maincad.SecondFloorExcludedUpDown.Maximum = 1000
        My.Forms.maincad.SecondFloorExcludedUpDown.Minimum = 0
        My.Forms.maincad.SecondFloorExcludedUpDown.Value = 0
        My.Forms.maincad.DfSecondFloorExcludedLabel.Text = ""
        My.Forms.maincad.SecondFloorReplacedExcludedUpDown.Maximum = 1000
        My.Forms.maincad.SecondFloorReplacedExcludedUpDown.Minimum = 0
        My.Forms.maincad.SecondFloorReplacedExcludedUpDown.Value = 0
        My.Forms.maincad.DfSecondFloorReplacedExcludedLabel.Text = ""

        My.Forms.maincad.SecondFloorApplicationAreaLabel.Text = ""
        My.Forms.maincad.DfSecondFloorApplicationLabel.Text = ""

        ' The third floor has four up-downs, for area, attic, atrium and excluded.
        My.Forms.maincad.ThirdFloorAreaUpDown.Maximum = 1000
        My.Forms.maincad.ThirdFloorAreaUpDown.Minimum = 0
        My.Forms.maincad.ThirdFloorAreaUpDown.Value = 0
        My.Forms.maincad.DfThirdFloorAreaLabel.Text = ""

        My.Forms.maincad.ThirdFloorAtticUpDown.Maximum = 1000
        My.Forms.maincad.ThirdFloorAtticUpDown.Minimum = 0
        My.Forms.maincad.ThirdFloorAtticUpDown.Value = 0
        My.Forms.maincad.DfThirdFloorAtticLabel.Text = ""

        My.Forms.maincad.ThirdFloorAtriumUpDown.Maximum = 1000
        My.Forms.maincad.ThirdFloorAtriumUpDown.Minimum = 0
        My.Forms.maincad.ThirdFloorAtriumUpDown.Value = 0
        My.Forms.maincad.DfThirdFloorAtriumLabel.Text = ""

        My.Forms.maincad.ThirdFloorExcludedUpDown.Maximum = 1000
        My.Forms.maincad.ThirdFloorExcludedUpDown.Minimum = 0
        My.Forms.maincad.ThirdFloorExcludedUpDown.Value = 0
        My.Forms.maincad.DfThirdFloorExcludedLabel.Text = ""


        ' On the third floor, the Df application label is LabelＤＦ３階申請床 rather than a Df...Label
        ' name like the lower floors.
        My.Forms.maincad.ThirdFloorApplicationAreaLabel.Text = ""
        My.Forms.maincad.LabelＤＦ３階申請床.Text = ""

        ' Both Tyoku flags and CheckＤＦ壁率比面積 are off. The four wall-ratio groups are then disabled.
        TyokuYukaMensekiChk = False
        TyokuKaberituMensekiChk = False
        My.Forms.maincad.CheckＤＦ壁率比面積.Checked = False

        ' The outer group and the three per-floor groups are all disabled. Enabling the outer one
        ' alone would still leave each floor group off.
        My.Forms.maincad.Group壁率比面積.Enabled = False
        My.Forms.maincad.Group壁率比面積１階.Enabled = False
        My.Forms.maincad.Group壁率比面積２階.Enabled = False
        My.Forms.maincad.Group壁率比面積３階.Enabled = False

        ' Twelve up-downs and twelve labels, four sides on each of three floors, go back to the
        ' Control colour.
        My.Forms.maincad.Numeric１階壁率面積上.BackColor = Color.FromKnownColor(KnownColor.Control)
        My.Forms.maincad.Numeric１階壁率面積下.BackColor = Color.FromKnownColor(KnownColor.Control)
        My.Forms.maincad.Numeric１階壁率面積左.BackColor = Color.FromKnownColor(KnownColor.Control)
        My.Forms.maincad.Numeric１階壁率面積右.BackColor = Color.FromKnownColor(KnownColor.Control)
        My.Forms.maincad.Numeric２階壁率面積上.BackColor = Color.FromKnownColor(KnownColor.Control)
        My.Forms.maincad.Numeric２階壁率面積下.BackColor = Color.FromKnownColor(KnownColor.Control)
        My.Forms.maincad.Numeric２階壁率面積左.BackColor = Color.FromKnownColor(KnownColor.Control)
        My.Forms.maincad.Numeric２階壁率面積右.BackColor = Color.FromKnownColor(KnownColor.Control)
        My.Forms.maincad.Numeric３階壁率面積上.BackColor = Color.FromKnownColor(KnownColor.Control)
        My.Forms.maincad.Numeric３階壁率面積下.BackColor = Color.FromKnownColor(KnownColor.Control)
        My.Forms.maincad.Numeric３階壁率面積左.BackColor = Color.FromKnownColor(KnownColor.Control)
        My.Forms.maincad.Numeric３階壁率面積右.BackColor = Color.FromKnownColor(KnownColor.Control)

        My.Forms.maincad.Label１階壁率面積上.BackColor = Color.FromKnownColor(KnownColor.Control)
        My.Forms.maincad.Label１階壁率面積下.BackColor = Color.FromKnownColor(KnownColor.Control)
        My.Forms.maincad.Label１階壁率面積左.BackColor = Color.FromKnownColor(KnownColor.Control)
        My.Forms.maincad.Label１階壁率面積右.BackColor = Color.FromKnownColor(KnownColor.Control)
        My.Forms.maincad.Label２階壁率面積上.BackColor = Color.FromKnownColor(KnownColor.Control)
        My.Forms.maincad.Label２階壁率面積下.BackColor = Color.FromKnownColor(KnownColor.Control)
        My.Forms.maincad.Label２階壁率面積左.BackColor = Color.FromKnownColor(KnownColor.Control)
        My.Forms.maincad.Label２階壁率面積右.BackColor = Color.FromKnownColor(KnownColor.Control)
        My.Forms.maincad.Label３階壁率面積上.BackColor = Color.FromKnownColor(KnownColor.Control)
        My.Forms.maincad.Label３階壁率面積下.BackColor = Color.FromKnownColor(KnownColor.Control)
        My.Forms.maincad.Label３階壁率面積左.BackColor = Color.FromKnownColor(KnownColor.Control)
        My.Forms.maincad.Label３階壁率面積右.BackColor = Color.FromKnownColor(KnownColor.Control)

        ' With Minimum at 0, the later Value = 0 is always accepted, because NumericUpDown keeps
        ' Maximum at least equal to Minimum.
        My.Forms.maincad.Numeric１階壁率面積上.Minimum = 0
        My.Forms.maincad.Numeric１階壁率面積下.Minimum = 0
        My.Forms.maincad.Numeric１階壁率面積左.Minimum = 0
        My.Forms.maincad.Numeric１階壁率面積右.Minimum = 0
        My.Forms.maincad.Numeric２階壁率面積上.Minimum = 0
        My.Forms.maincad.Numeric２階壁率面積下.Minimum = 0
        My.Forms.maincad.Numeric２階壁率面積左.Minimum = 0
        My.Forms.maincad.Numeric２階壁率面積右.Minimum = 0
        My.Forms.maincad.Numeric３階壁率面積上.Minimum = 0
        My.Forms.maincad.Numeric３階壁率面積下.Minimum = 0
        My.Forms.maincad.Numeric３階壁率面積左.Minimum = 0
        My.Forms.maincad.Numeric３階壁率面積右.Minimum = 0

        ' Value is set after the Minimum block, so each 0 lies within range.
        My.Forms.maincad.Numeric１階壁率面積上.Value = 0
        My.Forms.maincad.Numeric１階壁率面積下.Value = 0
        My.Forms.maincad.Numeric１階壁率面積左.Value = 0
        My.Forms.maincad.Numeric１階壁率面積右.Value = 0
        My.Forms.maincad.Numeric２階壁率面積上.Value = 0
        My.Forms.maincad.Numeric２階壁率面積下.Value = 0
        My.Forms.maincad.Numeric２階壁率面積左.Value = 0
        My.Forms.maincad.Numeric２階壁率面積右.Value = 0
        My.Forms.maincad.Numeric３階壁率面積上.Value = 0
        My.Forms.maincad.Numeric３階壁率面積下.Value = 0
        My.Forms.maincad.Numeric３階壁率面積左.Value = 0
        My.Forms.maincad.Numeric３階壁率面積右.Value = 0

        ' The twelve side labels are emptied, matching the twelve up-downs above.
        My.Forms.maincad.Label１階壁率面積上.Text = ""
        My.Forms.maincad.Label１階壁率面積下.Text = ""
        My.Forms.maincad.Label１階壁率面積左.Text = ""
        My.Forms.maincad.Label１階壁率面積右.Text = ""
        My.Forms.maincad.Label２階壁率面積上.Text = ""
        My.Forms.maincad.Label２階壁率面積下.Text = ""
        My.Forms.maincad.Label２階壁率面積左.Text = ""
        My.Forms.maincad.Label２階壁率面積右.Text = ""
        My.Forms.maincad.Label３階壁率面積上.Text = ""
        My.Forms.maincad.Label３階壁率面積下.Text = ""
        My.Forms.maincad.Label３階壁率面積左.Text = ""
        My.Forms.maincad.Label３階壁率面積右.Text = ""

        ' Indices 0 to 3 of every area total are zeroed, so no areas from the previous project
        ' feed the next calculation.
        For i = 0 To 3
            TyokuYukaMenseki(i) = 0
            TyokuBalMenseki(i) = 0
            TyokuKoyaMenseki(i) = 0
            TyokuOHMenseki(i) = 0
            TyokuPochMenseki(i) = 0
            TyokuHukiMenseki(i) = 0
            TyokuKoryoMenseki(i) = 0

            TyokuKoryoHoseiMenseki(i) = 0
            TyokuSinseiMenseki(i) = 0


            ' Only indices 0 to 3 are written. If any of these arrays is declared larger, its
            ' higher slots keep their previous values.
            SumYukaMensekiB(i) = 0
            SumHukiMenseki(i) = 0
            SumBalMenseki(i) = 0
            SumOHMenseki(i) = 0
            SumPochMenseki(i) = 0


            SumKoyauraMenseki(i) = 0
            SumKoyauraSakujoMenseki(i) = 0
            SumKoryoMenseki(i) = 0
            SumKoryoHoseiMenseki(i) = 0
            SumSinseiMenseki(i) = 0

            SumYukaMenseki(i) = 0

            重床面積(i) = 0
            重ＢＡＬ面積(i) = 0
            重小屋裏面積(i) = 0
        Next

        ' Four support labels for each of the four rows, 16 in all, are emptied.
        My.Forms.maincad.Label支持１階面1.Text = ""
        My.Forms.maincad.Label支持１階面2.Text = ""
        My.Forms.maincad.Label支持１階面3.Text = ""
        My.Forms.maincad.Label支持１階面4.Text = ""
        My.Forms.maincad.Label支持１層面1.Text = ""
        My.Forms.maincad.Label支持１層面2.Text = ""
        My.Forms.maincad.Label支持１層面3.Text = ""
        My.Forms.maincad.Label支持１層面4.Text = ""
        My.Forms.maincad.Label支持２層面1.Text = ""
        My.Forms.maincad.Label支持２層面2.Text = ""
        My.Forms.maincad.Label支持２層面3.Text = ""
        My.Forms.maincad.Label支持２層面4.Text = ""
        My.Forms.maincad.Label支持３層面1.Text = ""
        My.Forms.maincad.Label支持３層面2.Text = ""
        My.Forms.maincad.Label支持３層面3.Text = ""
        My.Forms.maincad.Label支持３層面4.Text = ""


        ' Komoku is blanked at indices 0 to 19, twenty entries.
        For i = 0 To 19
            Komoku(i) = ""
        Next

        ' The design and project text boxes are emptied, including the four consultant boxes.
        My.Forms.maincad.Text設計郵便.Text = ""
        My.Forms.maincad.Text設計住所１.Text = ""
        My.Forms.maincad.ProjectNameTextBox1.Text = ""
        My.Forms.maincad.Text設計氏名.Text = ""
        My.Forms.maincad.Text設計電話.Text = ""
        My.Forms.maincad.Text設計事登録.Text = ""
        My.Forms.maincad.Text設計資格.Text = ""
        My.Forms.maincad.Text設計住所２.Text = ""
        My.Forms.maincad.ProjectNameTextBox2.Text = ""
        My.Forms.maincad.Text建物仕様屋根.Text = ""
        My.Forms.maincad.Text建物仕様外壁.Text = ""
        My.Forms.maincad.TextCylatixConsultant1.Text = ""
        My.Forms.maincad.TextCylatixConsultant2.Text = ""
        My.Forms.maincad.TextCylatixConsultant3.Text = ""
        My.Forms.maincad.TextCylatixConsultant4.Text = ""

        ' KakuMensekiKeisan is turned off before the precise load inputs are cleared.
        KakuMensekiKeisan = False

        ' Check精層面直入 is unchecked. The load input boxes for all three floors and their labels are
        ' then emptied.
        My.Forms.maincad.Check精層面直入.Checked = False
        My.Forms.maincad.CargoSetting1Floor1Box.Text = ""
        My.Forms.maincad.CargoSetting1Floor2Box.Text = ""
        My.Forms.maincad.PreciseLoadFloor1Input3.Text = ""
        My.Forms.maincad.PreciseLoadFloor1Input4.Text = ""
        My.Forms.maincad.PreciseLoadFloor1Input5.Text = ""
        My.Forms.maincad.PreciseLoadFloor1Input6.Text = ""
        My.Forms.maincad.PreciseLoadFloor1Input7.Text = ""
        My.Forms.maincad.CargoSetting2Floor1Box.Text = ""
        My.Forms.maincad.CargoSetting2Floor2Box.Text = ""
        My.Forms.maincad.CargoSetting2Floor3Box.Text = ""
        My.Forms.maincad.PreciseLoadFloor2Input4.Text = ""
        My.Forms.maincad.PreciseLoadFloor2Input5.Text = ""
        My.Forms.maincad.PreciseLoadFloor2Input6.Text = ""
        My.Forms.maincad.PreciseLoadFloor2Input7.Text = ""
        My.Forms.maincad.CargoSetting3Floor1Box.Text = ""
        My.Forms.maincad.CargoSetting3Floor2Box.Text = ""
        My.Forms.maincad.CargoSetting3Floor3Box.Text = ""
        My.Forms.maincad.PreciseLoadFloor3Input4.Text = ""
        My.Forms.maincad.PreciseLoadFloor3Input5.Text = ""
        My.Forms.maincad.PreciseLoadFloor3Input6.Text = ""
        My.Forms.maincad.PreciseLoadFloor3Input7.Text = ""
        My.Forms.maincad.CargoSetting1Floor1Label.Text = ""
        My.Forms.maincad.CargoSetting1Floor2Label.Text = ""
        My.Forms.maincad.CargoSetting1Floor3Label.Text = ""
        My.Forms.maincad.CargoSetting1Floor4Label.Text = ""
        My.Forms.maincad.CargoSetting1Floor5Label.Text = ""
        My.Forms.maincad.CargoSetting2Floor1Label.Text = ""
        My.Forms.maincad.CargoSetting2Floor2Label.Text = ""
        My.Forms.maincad.CargoSetting2Floor3Label.Text = ""
        My.Forms.maincad.CargoSetting2Floor4Label.Text = ""
        My.Forms.maincad.CargoSetting2Floor5Label.Text = ""
        My.Forms.maincad.CargoSetting3Floor1Label.Text = ""
        My.Forms.maincad.CargoSetting3Floor2Label.Text = ""
        My.Forms.maincad.CargoSetting3Floor3Label.Text = ""
        My.Forms.maincad.CargoSetting3Floor4Label.Text = ""
        My.Forms.maincad.CargoSetting3Floor5Label.Text = ""
        My.Forms.maincad.FirstFloorFaceStraight1Box.Text = ""
        My.Forms.maincad.FirstFloorFaceStraight2Box.Text = ""
        My.Forms.maincad.FirstFloorFaceStraight3Box.Text = ""
        My.Forms.maincad.Face1Direct4Box.Text = ""
        My.Forms.maincad.Layer1Direct1Box.Text = ""
        My.Forms.maincad.Layer1Direct2Box.Text = ""
        My.Forms.maincad.Layer1Direct3Box.Text = ""
        My.Forms.maincad.Layer1Direct4Box.Text = ""
        My.Forms.maincad.Layer2Direct1Box.Text = ""
        My.Forms.maincad.Layer2Direct2Box.Text = ""
        My.Forms.maincad.Layer2Direct3Box.Text = ""
        My.Forms.maincad.Layer2Direct4Box.Text = ""
        My.Forms.maincad.Layer3Direct1Box.Text = ""
        My.Forms.maincad.Layer3Direct2Box.Text = ""
        My.Forms.maincad.Layer3Direct3Box.Text = ""
        My.Forms.maincad.Layer3Direct4Box.Text = ""
        ' Sixteen direct-input boxes, matching those emptied above, are disabled.
        My.Forms.maincad.FirstFloorFaceStraight1Box.Enabled = False
        My.Forms.maincad.FirstFloorFaceStraight2Box.Enabled = False
        My.Forms.maincad.FirstFloorFaceStraight3Box.Enabled = False
        My.Forms.maincad.Face1Direct4Box.Enabled = False
        My.Forms.maincad.Layer1Direct1Box.Enabled = False
        My.Forms.maincad.Layer1Direct2Box.Enabled = False
        My.Forms.maincad.Layer1Direct3Box.Enabled = False
        My.Forms.maincad.Layer1Direct4Box.Enabled = False
        My.Forms.maincad.Layer2Direct1Box.Enabled = False
        My.Forms.maincad.Layer2Direct2Box.Enabled = False
        My.Forms.maincad.Layer2Direct3Box.Enabled = False
        My.Forms.maincad.Layer2Direct4Box.Enabled = False
        My.Forms.maincad.Layer3Direct1Box.Enabled = False
        My.Forms.maincad.Layer3Direct2Box.Enabled = False
        My.Forms.maincad.Layer3Direct3Box.Enabled = False
        My.Forms.maincad.Layer3Direct4Box.Enabled = False
        ' The sixteen labels beside the direct-input boxes are emptied.
        My.Forms.maincad.Face1Direct1Label.Text = ""
        My.Forms.maincad.Face1Direct2Label.Text = ""
        My.Forms.maincad.Face1Direct3Label.Text = ""
        My.Forms.maincad.Face1Direct4Label.Text = ""
        My.Forms.maincad.Layer1Direct1Label.Text = ""
        My.Forms.maincad.Layer1Direct2Label.Text = ""
        My.Forms.maincad.Layer1Direct3Label.Text = ""
        My.Forms.maincad.Layer1Direct4Label.Text = ""
        My.Forms.maincad.Layer2Direct1Label.Text = ""
        My.Forms.maincad.Layer2Direct2Label.Text = ""
        My.Forms.maincad.Layer2Direct3Label.Text = ""
        My.Forms.maincad.Layer2Direct4Label.Text = ""
        My.Forms.maincad.Layer3Direct1Label.Text = ""
        My.Forms.maincad.Layer3Direct2Label.Text = ""
        My.Forms.maincad.Layer3Direct3Label.Text = ""
        My.Forms.maincad.Layer3Direct4Label.Text = ""
        ' The precise shear and storey-height boxes and two precise labels are emptied.
        My.Forms.maincad.Text精密荷せん断.Text = ""
        My.Forms.maincad.PreciseFirstFloorHeightBox.Text = ""
        My.Forms.maincad.PreciseSecondFloorHeightBox.Text = ""
        My.Forms.maincad.PreciseThirdFloorHeightBox.Text = ""
        My.Forms.maincad.Label精密建物仕.Text = ""
        My.Forms.maincad.Label精密設定荷.Text = ""

        ' Sekoreikaju is blanked at indices 0 to 47, forty-eight entries.
        For i = 0 To 47
            Sekoreikaju(i) = ""
        Next

        ' SaikoTakasa goes with Text施行令最高高, which was emptied near the top.
        SaikoTakasa = 0

        '接合部デグリー値
        My.Forms.maincad.JointRank1TextBox.Text = Format(Val(KankyoSettei(350)), Messages.idb)
        ' Settings 350 to 354 are each read twice: formatted for the five JointRank boxes and raw
        ' through Val into 接合部KN(1) to 接合部KN(5). For example, 接合部KN(3) comes from setting 352, and
        ' 接合部KN(0) is not written.
        My.Forms.maincad.JointRank21TextBox.Text = Format(Val(KankyoSettei(351)), Messages.idb)
        My.Forms.maincad.JointRank2TextBox.Text = Format(Val(KankyoSettei(352)), Messages.idb)
        My.Forms.maincad.JointRank3TextBox.Text = Format(Val(KankyoSettei(353)), Messages.idb)
        My.Forms.maincad.JointRank4TextBox.Text = Format(Val(KankyoSettei(354)), Messages.idb)
        接合部KN(1) = Val(KankyoSettei(350))
        接合部KN(2) = Val(KankyoSettei(351))
        接合部KN(3) = Val(KankyoSettei(352))
        接合部KN(4) = Val(KankyoSettei(353))
        接合部KN(5) = Val(KankyoSettei(354))

        ' Panel筋かい表 is hidden and the four KataSujiHonsu counts are zeroed.
        My.Forms.maincad.Panel筋かい表.Visible = False


        KataSujiHonsu(0) = 0
        KataSujiHonsu(1) = 0
        KataSujiHonsu(2) = 0
        KataSujiHonsu(3) = 0
        My.Forms.maincad.Panel属性移動.Visible = False
        My.Forms.maincad.Text属性移動Ｘ.Text = ""
        My.Forms.maincad.Text属性移動Ｙ.Text = ""
        ' Panel耐震Converter is hidden, and its three combos, three labels and total label are
        ' emptied.
        My.Forms.maincad.Panel耐震Converter.Visible = False
        My.Forms.maincad.Combo耐震Ｃｏｎ１.Text = ""
        My.Forms.maincad.Combo耐震Ｃｏｎ２.Text = ""
        My.Forms.maincad.Combo耐震Ｃｏｎ３.Text = ""
        My.Forms.maincad.Label耐震Ｃｏｎ１.Text = ""
        My.Forms.maincad.Label耐震Ｃｏｎ２.Text = ""
        My.Forms.maincad.Label耐震Ｃｏｎ３.Text = ""
        My.Forms.maincad.Label耐震Ｃｏｎ合計.Text = ""
        ' Both input radios are disabled here, and this routine does not enable them again.
        My.Forms.maincad.RadioButton通り芯入力.Enabled = False
        My.Forms.maincad.RadioButton梁入力.Enabled = False

        ' The flag is True only when the setting equals Messages.jue exactly. Empty or any other
        ' text gives False.
        If KankyoSettei(271) = Messages.jue Then
            TSBairitudataChk = True
        Else
            TSBairitudataChk = False
        End If

        ' Each DF copy takes the value just read. For example, setting 272 of "3" gives 3 to both
        ' TSdataChk1 and DFTSdataChk1.
        TSdataChk1 = Val(KankyoSettei(272))
        TSdataChk2 = Val(KankyoSettei(273))
        DFTSBairitudataChk = TSBairitudataChk
        DFTSdataChk1 = TSdataChk1
        DFTSdataChk2 = TSdataChk2
        ' TSdataChk3 is not read from the settings here, so this default takes whatever value it
        ' already holds.
        DFTSdataChk3 = TSdataChk3

        ' This uses the same exact-match rule with Messages.jue, applied to setting 280.
        If KankyoSettei(280) = Messages.jue Then
            L1HasiraCHK = True
        Else
            L1HasiraCHK = False
        End If

        ' The two menu items are mutually exclusive and follow L1HasiraCHK.
        If L1HasiraCHK = True Then
            My.Forms.maincad.Ｌ１１０ToolStripMenuItem.Checked = True
            My.Forms.maincad.Ｌ１１２ToolStripMenuItem.Checked = False
        Else
            My.Forms.maincad.Ｌ１１０ToolStripMenuItem.Checked = False
            My.Forms.maincad.Ｌ１１２ToolStripMenuItem.Checked = True

        End If
        ' Settings 283, 284 and 290 follow the same rule: True only for an exact match with
        ' Messages.jue, otherwise False.
        If KankyoSettei(283) = Messages.jue Then
            NFloorLineChk = True
        Else
            NFloorLineChk = False
        End If

        If KankyoSettei(284) = Messages.jue Then
            TantyuKeisanCHK = True
        Else
            TantyuKeisanCHK = False
        End If
        If KankyoSettei(290) = Messages.jue Then
            RekkaTeigenChk = True
        Else
            RekkaTeigenChk = False
        End If
        ' This test runs the other way. Only Messages.iss gives False, so an empty or unknown
        ' setting leaves Jusoku31Chk True.
        If KankyoSettei(291) = Messages.iss Then
            Jusoku31Chk = False
        Else
            Jusoku31Chk = True
        End If
        ' KanaKanriCHK is forced True before the KanaITIRAN header is filled. It is not read from
        ' the settings.
        KanaKanriCHK = True
        ' Kanamono(k) takes the raw text of setting 252 + k without Val. For example, Kanamono(10)
        ' is setting 262.
        Kanamono(0) = KankyoSettei(252)
        Kanamono(1) = KankyoSettei(253)
        Kanamono(2) = KankyoSettei(254)
        Kanamono(3) = KankyoSettei(255)
        Kanamono(4) = KankyoSettei(256)
        Kanamono(5) = KankyoSettei(257)
        Kanamono(6) = KankyoSettei(258)
        Kanamono(7) = KankyoSettei(259)
        Kanamono(8) = KankyoSettei(260)
        Kanamono(9) = KankyoSettei(261)
        Kanamono(10) = KankyoSettei(262)
        ' KanaKanriCHK is set True just above, so the header row of KanaITIRAN is filled from
        ' Messages here.
        If KanaKanriCHK = True Then
            ' Row 0 has 11 entries, 0 to 10, one for each Kanamono slot read from settings 252 to
            ' 262.
            KanaITIRAN(0, 0) = Messages.hxs
            KanaITIRAN(0, 1) = Messages.hxq
            KanaITIRAN(0, 2) = Messages.hxo
            KanaITIRAN(0, 3) = Messages.hxm
            KanaITIRAN(0, 4) = Messages.hxk
            KanaITIRAN(0, 5) = Messages.hxi
            KanaITIRAN(0, 6) = Messages.hxg
            KanaITIRAN(0, 7) = Messages.hxe
            KanaITIRAN(0, 8) = Messages.hxc
            KanaITIRAN(0, 9) = Messages.hxa
            KanaITIRAN(0, 10) = Messages.hwy
        ElseIf KanaKanriCHK = False Then
            For i = 0 To 10
                KanaITIRAN(0, i) = KanaITIRAN(3, i)
            Next
        End If
        ' Val gives 0 for empty or non-numeric settings.
        XAxisLabel = Val(KankyoSettei(300))
        YAxisLabel = Val(KankyoSettei(301))
        SinGenten = Val(KankyoSettei(302))
        FloorDisplayNo = Val(KankyoSettei(315))

        ' Stored as the raw setting text, not converted with Val.
        HDhyojiChk(0) = KankyoSettei(304)
        HDhyojiChk(1) = KankyoSettei(305)
        HDhyojiChk(2) = KankyoSettei(306)
        HDhyojiChk(3) = KankyoSettei(307)
        HDhyojiChk(4) = KankyoSettei(308)
        HDhyojiChk(5) = KankyoSettei(309)

        ' DfGRID is reset from DfGRIDReg and shown in the grid-size box.
        DfGRID = DfGRIDReg
        My.Forms.maincad.Text１間寸法.Text = DfGRID
        ' Settings 140 to 143 fill rows 0 and 1, and 145 to 148 fill rows 2 and 3. Setting 144 is
        ' not read. Only columns 2 and 3 are set.
        SyokiGoseiTeigen(0, 2) = Val(KankyoSettei(140))
        SyokiGoseiTeigen(0, 3) = Val(KankyoSettei(141))
        SyokiGoseiTeigen(1, 2) = Val(KankyoSettei(142))
        SyokiGoseiTeigen(1, 3) = Val(KankyoSettei(143))
        SyokiGoseiTeigen(2, 2) = Val(KankyoSettei(145))
        SyokiGoseiTeigen(2, 3) = Val(KankyoSettei(146))
        SyokiGoseiTeigen(3, 2) = Val(KankyoSettei(147))
        SyokiGoseiTeigen(3, 3) = Val(KankyoSettei(148))

        ' JokaiChk1 is cleared next to the storey-count radio.
        JokaiChk1 = False
        My.Forms.maincad.Radio建物階数.Checked = True
        ' Kaisu = 1 matches Radio建物階数 and the single enabled floor tool.
        Kaisu = 1

        ' Messages.П is the placeholder for the coordinate and wall-amount readouts.
        My.Forms.maincad.LabelＸ座標.Text = Messages.П
        My.Forms.maincad.LabelＹ座標.Text = Messages.П
        My.Forms.maincad.LabelＸ座標D.Text = Messages.П
        My.Forms.maincad.LabelＹ座標D.Text = Messages.П
        My.Forms.maincad.Label壁量Ｘ.Text = Messages.П
        My.Forms.maincad.Label壁量Ｙ.Text = Messages.П


        ' Worked size: 1001 rows times 80 columns gives 80,080 cells to zero in CadData.
        For i = 0 To 1000
            For j = 0 To 79
                CadData(i, j) = 0

            Next
        Next

        For i = 0 To 4
            For j = 0 To 4
                ' KyokaiData is 5 by 5, so 25 cells are zeroed.
                KyokaiData(i, j) = 0

            Next
        Next

        For i = 0 To 200
            For j = 0 To 10
                ' JusokuData has 201 rows and 11 columns, so 2,211 cells are zeroed.
                JusokuData(i, j) = 0

            Next
        Next


        For i = 0 To 100
            For j = 0 To 18
                ' SinData has 101 rows and 19 columns, so 1,919 cells are zeroed.
                SinData(i, j) = 0

            Next
        Next

        For i = 0 To 20
            For j = 0 To 9
                ' NanameSinData has 21 rows and 10 columns, so 210 cells are zeroed.
                NanameSinData(i, j) = 0

            Next
        Next
        ' Clears all nine 53 by 53 result and specification tables, indices 0 to 52 in both
        ' dimensions.
        For i = 0 To 52
            For j = 0 To 52
                ' Worked size: 53 times 53 is 2,809 cells per table, so the nine tables take
                ' 25,281 writes.
                SetugoKekka1(i, j) = ""
                SetugoKekka2(i, j) = ""
                Table3Result1(i, j) = ""
                Table3Result2(i, j) = ""
                ToshiHasira(i, j) = ""
                SumiHashira1(i, j) = ""
                SumiHashira2(i, j) = ""
                SetugoSiyo1(i, j) = ""
                SetugoSiyo2(i, j) = ""
            Next
        Next

        ' GroupBox37 is hidden and Panel壁仕様変更表 gets a fixed width in pixels.
        My.Forms.maincad.GroupBox37.Visible = False
        My.Forms.maincad.Panel壁仕様変更表.Width = 611


        ' The four 修耐 labels and the four 修剛 labels are emptied.
        My.Forms.maincad.Label修耐1.Text = ""
        My.Forms.maincad.Label修耐2.Text = ""
        My.Forms.maincad.Label修耐3.Text = ""
        My.Forms.maincad.Label修耐4.Text = ""
        My.Forms.maincad.Label修剛1.Text = ""
        My.Forms.maincad.Label修剛2.Text = ""
        My.Forms.maincad.Label修剛3.Text = ""
        My.Forms.maincad.Label修剛4.Text = ""

        ' Only indices 1 to 3 of both SaisyoHyoji arrays are cleared. Index 0 keeps its value.
        PairChk = 0
        For i = 1 To 3
            SaisyoHyoji(i) = False
            SaisyoHyoji1(i) = False
        Next

        ' Every slot is zeroed first, then the few non-zero defaults are applied. Reversing the
        ' order would wipe them.
        For i = 0 To 50
            SutiNyurokuData(i) = 0
        Next

        ' After this block, slot 1 holds 3, slot 2 holds 1, slot 5 holds 100, slot 9 holds an
        ' empty string, and every other slot from 0 to 50 holds 0.
        SutiNyurokuData(1) = 3
        SutiNyurokuData(2) = 1
        SutiNyurokuData(9) = ""
        SutiNyurokuData(5) = 100

        SutiNyurokuData(16) = 0


        ' Same pattern. All 501 entries are blanked, then entries 140 to 251 are set to the
        ' Messages.П placeholder also used by the coordinate labels.
        For i = 0 To 500
            EhimeSyosiki(i) = ""
        Next

        ' Entries 140 to 251 are 112 entries. The other 389 of the 501 stay empty.
        For i = 140 To 251
            EhimeSyosiki(i) = Messages.П
        Next


        ' Five snow values are zeroed. SekisetuJisin gets its own value right after.
        SekisetuHukasa = 0  '追加
        SekisetuTuika = 0  '追加
        SekisetuTaniJ = 0  '追加
        SekisetuYane = 0  '追加
        SekisetuNoki = 0  '追加
        ' This is the only snow value not reset to 0.
        SekisetuJisin = 0.35

        DataSeiriChk = False


        ' HozonCHK and GaiyoSetteiCHK are cleared before the sample load runs.
        HozonCHK = False
        GaiyoSetteiCHK = False

        ' Cleared again just before the sample load, so it is False here whether or not the branch
        ' at the top ran.
        FromLoadChk = False
        ' WallUsageDisplay goes to 0 just before the per-floor wall-spec flags are copied.
        WallUsageDisplay = 0
        ' This must follow the WWSetugoNo assignments above. Each floor's wall-spec flag starts
        ' equal to that floor's joint number, which is 1 for floors 1 to 3.
        For i = 1 To 3
            KabeSiyoHenkoChk(i) = WWSetugoNo(i)
        Next
        ' KisoSiyoHenkoChk starts at 1 and its label gets a Messages caption. FloorDisplayChk is
        ' cleared and AxisDisplay set to 4.
        KisoSiyoHenkoChk = 1
        My.Forms.maincad.Label基礎仕様DF.Text = Messages.nmx
        FloorDisplayChk = False
        AxisDisplay = 4
        ' Cleared before サンプルファイル読込, so the load runs with Saisyo1Chk False. The True set at the
        ' top covers only the reset itself.
        Saisyo1Chk = False
        ' The labels are filled while StatusStrip1 is still hidden. The text appears only once the
        ' strip is made visible.
        My.Forms.maincad.ToolStripStatusLabel1.Text = Messages.nmy
        My.Forms.maincad.ToolStripStatusLabel2.Text = Messages.nmz
        My.Forms.maincad.ToolStripStatusLabel3.Text = Messages.ldl
        My.Forms.maincad.ToolStripStatusLabel4.Text = Messages.nna
        ' Hidden at the start of the reset and shown again only here, just before the sample load.
        My.Forms.maincad.Panel設計概要.Visible = True
        サンプルファイル読込()

        ' This runs after the sample load, so it decides the final enabled state, not the check
        ' further up. Here only PTypeChk = 2 disables the option.
        If PTypeChk = 2 Then
            My.Forms.maincad.Radio精密診断.Enabled = False
        Else
            My.Forms.maincad.Radio精密診断.Enabled = True
        End If
        ' Group精密Box is hidden after the sample load, so the load cannot leave it shown.
        My.Forms.maincad.Group精密Box.Visible = False

        SaisyoChk = True
        ' After the sample load, only the OrAbove total label is shown. This matches the
        ' Over10Years radio checked earlier.
        My.Forms.maincad.LabelDegradationUnderTotal.Visible = False
        My.Forms.maincad.LabelDegradationOrAboveTotal.Visible = True
        ' RadioButton補助線 and RadioButton三角編集 are enabled after the sample load.
        My.Forms.maincad.RadioButton補助線.Enabled = True
        My.Forms.maincad.RadioButton三角編集.Enabled = True
        ' The menu check mirrors GRIDONCHK.
        If GRIDONCHK = True Then
            My.Forms.maincad.グリッド表示ToolStripMenuItem.Checked = True
        Else
            My.Forms.maincad.グリッド表示ToolStripMenuItem.Checked = False
        End If


        建物重量デフォルト値()
        ' Each floor's opening addition check is off, so its finish weight and opening area fields
        ' are cleared and disabled, floors 1 to 3 in turn.
        My.Forms.maincad.Check開口部加算1.Checked = False
        My.Forms.maincad.Check開口部加算2.Checked = False
        My.Forms.maincad.Check開口部加算3.Checked = False
        ' These run after 建物重量デフォルト値, so the values set here are the ones that stay. For each
        ' floor, two labels and two boxes are matched by position only; the label numbers follow
        ' no sequence.
        My.Forms.maincad.Label638.Enabled = False
        My.Forms.maincad.Label592.Enabled = False
        My.Forms.maincad.Text外壁仕上重量15.Enabled = False
        My.Forms.maincad.Text外壁開口面積1.Enabled = False
        My.Forms.maincad.Text外壁仕上重量15.Text = ""
        My.Forms.maincad.Text外壁開口面積1.Text = ""

        ' This is the second-floor block, with the same four controls as the first.
        My.Forms.maincad.Label639.Enabled = False
        My.Forms.maincad.Label559.Enabled = False
        My.Forms.maincad.Text外壁仕上重量25.Enabled = False
        My.Forms.maincad.Text外壁開口面積2.Enabled = False
        My.Forms.maincad.Text外壁仕上重量25.Text = ""
        My.Forms.maincad.Text外壁開口面積2.Text = ""

        ' This is the third-floor block, the last step before the routine returns.
        My.Forms.maincad.Label643.Enabled = False
        My.Forms.maincad.Label526.Enabled = False
        My.Forms.maincad.Text外壁仕上重量35.Enabled = False
        My.Forms.maincad.Text外壁開口面積3.Enabled = False
        My.Forms.maincad.Text外壁仕上重量35.Text = ""
        My.Forms.maincad.Text外壁開口面積3.Text = ""
    End Sub

End Module
End Namespace
