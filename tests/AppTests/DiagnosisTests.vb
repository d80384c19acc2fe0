Public Class DiagnosisTests
    Implements IDisposable

    ' Each test ends with the message boxes answered by default (Cancel) again.
    Public Sub Dispose() Implements IDisposable.Dispose
        Answer = DialogResult.Cancel
    End Sub

    ' A new two-storey building: wall spec A = 1.0 + 0.5, a 7280 x 5460 floor on storey 1 and four
    ' walls of spec A (two along X of 3640, two along Y of 2730), drawn with the mouse.
    Friend Shared Function BuildHouse() As TaiChk6.maincad
        Dim main = MainWindow()
        Answer = DialogResult.Yes
        Raise(main, "NewFileClick", main.ToolStrip新規作成)
        Answer = DialogResult.OK
        main.Radio２階建.Checked = True
        Raise(main, "UpdateFormForMode", main.ToolStrip１階)
        Raise(main, "LoadWallSpecPanel", main.Button壁仕様Ａ)
        main.WallSpecCombo1.Text = "W1,1.0"
        main.WallSpecCombo2.Text = ""
        main.WallSpecCombo3.Text = "W3,0.5"
        Raise(main, "ApplyWallSpecChanges", main.Button壁仕設新設定)
        main.RadioButtonグリッド.Checked = True
        main.RadioButton床入力.Checked = True
        main.RadioButton四角床.Checked = True
        Click(main, 0, 0) : Click(main, 7280, 5460)
        main.RadioButton壁入力.Checked = True
        main.RadioButton壁01.Checked = True
        Click(main, 0, 0) : Click(main, 3640, 0)
        Click(main, 0, 0) : Click(main, 0, 2730)
        Click(main, 7280, 5460) : Click(main, 3640, 5460)
        Click(main, 7280, 5460) : Click(main, 7280, 2730)
        Return main
    End Function

    ' Shows the tabs (概要) with the lists shipped beside App.exe where Load puts them: Load copies
    ' them from Application.StartupPath, which under the test host is the host's folder.
    Private Shared Sub ShowTabs(main As TaiChk6.maincad, index As Integer)
        For Each n In {"nso", "nsp", "nsq", "nsr", "nsx", "nsy", "nwa", "nwb", "nwc", "nzq"}
            IO.File.Copy(IO.Path.Combine(IO.Path.GetDirectoryName(GetType(TaiChk6.maincad).Assembly.Location), n), SharedState.KihonFolder & "\" & n, True)
        Next
        Raise(main, "UpdateFormForMode", main.ToolStrip概要)
        main.TabControl1.SelectedIndex = index
        Raise(main, "OnTabControlClick", main.TabControl1)
    End Sub

    Private Shared Function Rows(lv As ListView) As List(Of String)
        Return lv.Items.Cast(Of ListViewItem).Select(Function(it) String.Join("|", it.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))).ToList()
    End Function

    ' Job 9: the spec sheet sums its parts, and walls drawn with the spec carry that strength.
    <Fact>
    Public Sub WallSpecGivesDrawnWallsItsStrength()
        Dim main = BuildHouse()
        Assert.Equal(1.5, CDbl(SharedState.KabeYoso(0, 6)))
        Assert.False(main.Panel壁仕様設定新.Visible)
        Dim walls = Enumerable.Range(1, SharedState.LineCount).Where(Function(i) SharedState.CadData(i, 0) = 4).ToList()
        Assert.Equal(4, walls.Count)
        Assert.All(walls, Sub(i) Assert.Equal(1.5, Val(SharedState.CadData(i, 14))))
        ' A later change of spec A reaches the walls already drawn with it.
        Raise(main, "LoadWallSpecPanel", main.Button壁仕様Ａ)
        main.WallSpecCombo1.Text = "W1,2.0"
        Raise(main, "ApplyWallSpecChanges", main.Button壁仕設新設定)
        Assert.All(walls, Sub(i) Assert.Equal(2.5, Val(SharedState.CadData(i, 14))))
    End Sub

    ' Job 9: the 壁仕様 tab fills the drop-downs from the lists shipped with the program (no
    ' message, the window stays open) and shows the spec sheet; 壁仕変 shows the spec-name boxes.
    <Fact>
    Public Sub WallSpecTabShowsTheSheetAndTheShippedLists()
        Dim main = BuildHouse()
        Dim count = Messages.Count
        ShowTabs(main, 1)
        Assert.Equal(count, Messages.Count)
        Assert.True(main.Visible)
        Assert.True(main.WallSpecCombo1.Items.Count > 0 And main.WallSpecCombo2.Items.Count > 0 And main.WallSpecCombo3.Items.Count > 0)
        Assert.True(main.Button壁仕様Ａ.Visible)
        Assert.True(main.Picture特殊壁.Visible And main.Picture特殊壁.Height > 14 + 20 * 114)
        Raise(main, "ShowWallSpec", main.WallCorrectionAButton)
        Assert.True(main.WallSpecInput20.Visible)
        Raise(main, "SaveWallSpec", main.Button壁仕変戻る)
        main.TabControl1.SelectedIndex = 0
    End Sub

    ' Job 9 under 精密診断: 壁仕変 shows 胴縁仕様, which opens the group of corrected values worked
    ' out from the inputs (400 becomes 1/(1/400 + 0.00125) = 266); 胴縁計算 works them out again,
    ' dropping a row whose input was emptied with its transfer buttons; 転記 copies them back.
    <Fact>
    Public Sub PreciseWallSpecChangeOpensTheCorrectionGroup()
        Dim main = BuildHouse()
        main.Radio精密診断.Checked = True
        Try
            ShowTabs(main, 1)
            Raise(main, "ShowWallSpec", main.WallCorrectionAButton)
            Assert.True(main.Button胴縁仕様.Visible)
            main.WallSpecInput11.Text = "2" : main.WallSpecInput13.Text = "400"
            main.WallSpecInput31.Text = "2" : main.WallSpecInput33.Text = "400"
            main.Button胴縁仕様.PerformClick()
            Assert.True(main.Button75転記1.Visible And main.Button75転記1.Enabled)
            Assert.Equal("266", main.Label修剛1.Text)
            main.WallSpecInput11.Text = "" : main.WallSpecInput13.Text = ""
            main.Button胴縁計算.PerformClick()
            Assert.Equal("", main.Label修耐1.Text & main.Label修耐2.Text & main.Label修剛1.Text & main.Label修剛2.Text)
            Assert.False(main.Button75転記1.Enabled Or main.Button他転記1.Enabled)
            main.Button75転記2.PerformClick()
            Assert.Equal("266", main.WallSpecInput33.Text)
            main.Button胴縁仕様.PerformClick()
            Assert.False(main.GroupBox37.Visible)
        Finally
            Raise(main, "SaveWallSpec", main.Button壁仕変戻る)
            main.Radio一般診断.Checked = True
            main.TabControl1.SelectedIndex = 0
        End Try
    End Sub

    ' Job 9: 壁複写 shows the defined specs (01 = A) as sources and copies the chosen one with 複写.
    <Fact>
    Public Sub WallCopyPanelCopiesTheChosenSpec()
        Dim main = BuildHouse()
        ShowTabs(main, 1)
        Raise(main, "BeginWallSpecCopy", main.Button壁複写Ｂ)
        Assert.True(main.Radio壁複仕様01.Visible And main.Radio壁複仕様01.Enabled)
        main.Radio壁複仕様01.Checked = True
        Answer = DialogResult.Yes
        main.Button壁番号複写.PerformClick()
        Application.DoEvents()
        Assert.Equal(1.5, CDbl(SharedState.KabeYoso(1, 6)))
        Assert.True(main.TabControl1.Enabled)
        main.TabControl1.SelectedIndex = 0
    End Sub

    ' Job 9: 仕様複写 copies the defined specs (01 = A) onto the second set from its first spec
    ' (21), the target the panel opens with.
    <Fact>
    Public Sub SpecCopyPanelCopiesTheFirstSetOntoTheSecond()
        Dim main = BuildHouse()
        ShowTabs(main, 1)
        Raise(main, "InitWallCopyView", main.Button仕様複写)
        Answer = DialogResult.Yes
        main.Button壁番号複写.PerformClick()
        Application.DoEvents()
        Assert.Equal(1.5, CDbl(SharedState.KabeYoso(20, 6)))
        main.TabControl1.SelectedIndex = 0
    End Sub

    ' Job 9: 仕様複写 of specs 02-03 (2.0 and 3.0) onto S copies both, the block just fitting onto S
    ' and T; closing the panel leaves the 概要 tab's input palette off as the tab had it.
    <Fact>
    Public Sub SpecCopyPanelCopiesABlockEndingOnTheLastSpec()
        Dim main = BuildHouse()
        For Each s In {Tuple.Create(main.Button壁仕様Ｂ, "W1,2.0"), Tuple.Create(main.Button壁仕様Ｃ, "W1,3.0")}
            Raise(main, "LoadWallSpecPanel", s.Item1)
            main.WallSpecCombo1.Text = s.Item2
            main.WallSpecCombo2.Text = ""
            main.WallSpecCombo3.Text = ""
            Raise(main, "ApplyWallSpecChanges", main.Button壁仕設新設定)
        Next
        ShowTabs(main, 1)
        Assert.False(main.Panel入力状態.Enabled)
        Raise(main, "InitWallCopyView", main.Button仕様複写)
        main.Radio壁複仕様02.Checked = True
        main.Radio壁複先初.Checked = True
        main.Radio壁複仕様S.Checked = True
        Assert.Equal({"2", "3", "39"}, {main.Label壁複元初.Text, main.Label壁複元後.Text, main.Label231.Text})
        Answer = DialogResult.Yes
        main.Button壁番号複写.PerformClick()
        Application.DoEvents()
        Assert.Equal({2.0, 3.0}, {CDbl(SharedState.KabeYoso(38, 6)), CDbl(SharedState.KabeYoso(39, 6))})
        Assert.True(main.TabControl1.Enabled)
        Assert.False(main.Panel入力状態.Enabled)
        main.TabControl1.SelectedIndex = 0
    End Sub

    ' Job 9: a registration list emptied and saved in its editor opens again, empty.
    <Fact>
    Public Sub EmptiedSpecListOpensAgain()
        Dim main = BuildHouse()
        ShowTabs(main, 1)
        Raise(main, "LoadWallSpecPanel", main.Button壁仕様Ａ)
        Raise(main, "LoadRoomNameEditor", main.Button壁仕設新１１)
        Dim name = CStr(main.GetType().GetField("CurrentFileName", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(main))
        Try
            Assert.True(main.Panel部屋名編集.Visible)
            main.Text部屋名編集.Text = ""
            Answer = DialogResult.Yes
            Raise(main, "OnRoomNameOkClick", main.Button部屋名編集設定)
            Assert.Equal(0L, New IO.FileInfo(SharedState.KihonFolder & name).Length)
            Raise(main, "LoadRoomNameEditor", main.Button壁仕設新１１)
            Assert.True(main.Panel部屋名編集.Visible)
            Assert.Equal("", main.Text部屋名編集.Text)
            Raise(main, "OnRoomNameOkClick", main.Button部屋名編集戻る)
            Raise(main, "ApplyWallSpecChanges", main.Button壁仕設新戻る)
        Finally
            ShowTabs(main, 1)
            main.TabControl1.SelectedIndex = 0
        End Try
    End Sub

    ' Job 9: 壁入替 steps from walls 01-10 to walls 11-20.
    <Fact>
    Public Sub WallSwapShowsTheNextWallSet()
        Dim main = BuildHouse()
        main.GetType().GetMethod("CollapseWallPanel", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(main, Nothing)
        main.壁入替ToolStripMenuItem.PerformClick()
        Assert.False(main.RadioButton壁01.Visible)
        Assert.True(main.RadioButton壁11.Visible)
    End Sub

    ' Job 12: with 非木造割増 on storey 1, its result hides the groups that storey 2 then shows
    ' again, and each floor switch rebuilds the lists with the same columns.
    <Fact>
    Public Sub ResultsFloorSwitchKeepsGroupsAndColumns()
        Dim main = BuildHouse()
        Raise(main, "UpdateFormForMode", main.ToolStrip２階)
        main.RadioButton床入力.Checked = True
        main.RadioButton四角床.Checked = True
        Click(main, 0, 0) : Click(main, 3640, 2730)
        Raise(main, "UpdateFormForMode", main.ToolStrip１階)
        Answer = DialogResult.OK
        main.Check非木造割増1.Checked = True
        Try
            Raise(main, "UpdateFormForMode", main.ToolStrip計算結果)
            Dim kk = Global.My.MyProject.Forms.keisan_kekka
            Try
                kk.Radio１階.Checked = True
                Assert.False(kk.GroupBox8.Visible)
                Dim lists = {kk.ListView3, kk.ListView4, kk.ListView5, kk.ListView8, kk.ListView9}
                Dim columns = lists.Select(Function(l) l.Columns.Count).ToArray()
                kk.Radio２階.Checked = True
                Assert.True(kk.GroupBox7.Visible And kk.GroupBox8.Visible)
                kk.Radio１階.Checked = True
                Assert.Equal(columns, lists.Select(Function(l) l.Columns.Count).ToArray())
            Finally
                kk.Close()
                Application.DoEvents()
            End Try
        Finally
            main.Check非木造割増1.Checked = False
        End Try
    End Sub

    ' Job 11: the drawn floor gives the storey its area and required strength (area x 0.34).
    <Fact>
    Public Sub FloorGivesRequiredStrength()
        BuildHouse()
        Assert.Equal(39.75, CDbl(SharedState.SumYukaMenseki(1)))
        Assert.Equal(13.52, CDbl(SharedState.HituyoTairyoku(1)), 2)
    End Sub

    ' Job 11 under 精密診断, chosen from 略算偏心1: the switch sets 基準施行 up, so 基準施行床荷重 opens the
    ' precise load panel, which fits the window's height, with no missing data file and its boxes
    ' open to typing. 重い fills the loads with 1.5, which the subtotals keep; 階高複写 gives the
    ' ratio 3.0 / 2.8 = 1.07; with the maximum height and typed areas the panel is accepted and
    ' gives each storey a required strength.
    <Fact>
    Public Sub PreciseLoadPanelIsAcceptedAndGivesTheRequiredStrength()
        Dim main = BuildHouse()
        Dim reduction = SharedState.耐力低減計算
        main.Radio精密診断.Checked = True
        Try
            ShowTabs(main, main.TabControl1.TabPages.IndexOf(main.TabPage4))
            Dim count = Messages.Count
            main.Button基準施行床荷重.PerformClick()
            Assert.Equal(count, Messages.Count)
            main.Button精密荷重い.PerformClick()
            main.StoryHeightFirstFloorTextBox.Text = "3.0"
            main.StoryHeightSecondFloorTextBox.Text = "2.8"
            Answer = DialogResult.Yes
            main.Button階高複写.PerformClick()
            Assert.Equal("1.07", main.Text階高割増1.Text)
            Dim boxes = {main.Text施行令最高高, main.FirstFloorFaceStraight1Box, main.Layer1Direct2Box, main.Layer2Direct2Box}
            Dim loads = {main.PreciseFirstFloorHeightBox, main.PreciseSecondFloorHeightBox, main.CargoSetting1Floor1Box, main.CargoSetting1Floor2Box, main.PreciseLoadFloor1Input3, main.PreciseLoadFloor1Input4, main.PreciseLoadFloor1Input5, main.PreciseLoadFloor1Input6, main.PreciseLoadFloor1Input7}
            Assert.True(main.Panel精密荷重設定.Visible And main.Panel精密荷重設定.Bottom <= main.ClientSize.Height)
            Assert.All(New Control() {main.Check精層面直入, main.Button床面積内訳転写, main.Button階高複写, main.Button積雪割増1, main.Button精密荷設定}.Concat(boxes).Concat(loads),
                       Sub(c) Assert.True(c.Visible AndAlso c.Parent.ClientRectangle.Contains(c.Bounds), c.Name))
            main.Check精層面直入.Checked = True
            Dim values = {"6.5", "39.75", "39.75", "39.75"}
            For i = 0 To 3
                boxes(i).Text = values(i)
            Next
            Assert.All(boxes.Concat(loads), Sub(c) Assert.True(c.Enabled, c.Name))
            ' What a test before this one left is cleared: only the acceptance gives the strengths.
            SharedState.HituyoTairyoku(1) = 0 : SharedState.HituyoTairyoku(2) = 0
            main.Button精密荷設定.PerformClick()
            Application.DoEvents()
            Assert.False(main.Panel精密荷重設定.Visible)
            Assert.Equal(1.5, Val(SharedState.Sekoreikaju(52)))
            Assert.True(SharedState.HituyoTairyoku(1) > 0 And SharedState.HituyoTairyoku(2) > 0)
        Finally
            If main.Panel精密荷重設定.Visible Then main.Button精密荷キャンセル.PerformClick()
            main.Radio一般診断.Checked = True
            SharedState.耐力低減計算 = reduction
            main.TabControl1.SelectedIndex = 0
        End Try
    End Sub

    ' Job 12: 計算結果 shows area, required strength, wall amounts and the score per direction.
    <Fact>
    Public Sub ResultsShowScoresOfTheDrawnHouse()
        Dim main = BuildHouse()
        Raise(main, "UpdateFormForMode", main.ToolStrip計算結果)
        Dim kk = Global.My.MyProject.Forms.keisan_kekka
        Try
            Assert.True(kk.Visible)
            ' The wall-amount label holds its line and the score row shows whole in its list.
            Assert.True(kk.Label16.Font.Height <= kk.Label16.Height)
            Assert.True(kk.ListView8.Items(2).Bounds.Bottom <= kk.ListView8.ClientSize.Height)
            Assert.Contains(Rows(kk.ListView3), Function(r) r.Contains("|39.75|") And r.EndsWith("|13.52"))
            ' 略算偏心1 takes the joint factor from the tables: 1 for joint 1 on foundation 1 below
            ' strength 2, so 2 walls x 3.64 m x 1.5 = 10.92 along X and 2 x 4.09 (2.73 x 1.5 cut to
            ' hundredths) = 8.18 along Y.
            Assert.Contains(Rows(kk.ListView8), Function(r) r.StartsWith("|10.92|"))
            Assert.Contains(Rows(kk.ListView9), Function(r) r.StartsWith("|8.18|"))
            ' Each X wall's torsion term, 5.46 x 2.729 m squared about the centre 2729.
            Assert.Contains(Rows(kk.ListView1), Function(r) r.EndsWith("|5.46|40.66"))
            ' 10.92 / 13.52 = 0.80, in the band from 0.7 to 1.
            Assert.Equal("0.80", main.Label評点表X.Text)
            Assert.Equal(Drawing.Color.FromArgb(255, 192, 128), main.Label評点表X.ForeColor)
            ' After a floor switch there and back, every group shown lies inside the window Load
            ' gives it, and the direction and wall-ratio lists show all their rows, the four
            ' wall-ratio lists with their three columns.
            kk.Radio２階.Checked = True
            kk.Radio１階.Checked = True
            For Each l In {kk.ListView10, kk.ListView11, kk.ListView12, kk.ListView13}
                Assert.Equal(3, l.Columns.Count)
            Next
            Assert.True(kk.GroupBox8.Visible)
            Assert.All(kk.Controls.OfType(Of GroupBox)().Where(Function(g) g.Visible), Sub(g) Assert.True(kk.ClientRectangle.Contains(g.Bounds), g.Name))
            Assert.All({kk.ListView4, kk.ListView5, kk.ListView10, kk.ListView11, kk.ListView12, kk.ListView13},
                       Sub(l) Assert.True(l.Items(l.Items.Count - 1).Bounds.Bottom <= l.ClientSize.Height, l.Name))
        Finally
            kk.Close()
            Application.DoEvents()
        End Try
    End Sub

    ' Job 12 under 精密診断: each storey lists its walls with their amounts (3.64 x 1.5 x joint
    ' factor 1 = 5.46).
    <Fact>
    Public Sub PreciseResultsListTheWallsOfEachStorey()
        Dim main = BuildHouse()
        SharedState.TaiShindan = 2
        Raise(main, "UpdateFormForMode", main.ToolStrip計算結果)
        Dim kk = Global.My.MyProject.Forms.keisan_kekka
        Try
            kk.Radio１階.Checked = True
            Assert.Equal(2, kk.ListView1.Items.Count)
            Assert.Contains(Rows(kk.ListView1), Function(r) r.EndsWith("|3.64|5.46|0.00"))
        Finally
            kk.Close()
            Application.DoEvents()
        End Try
    End Sub

    ' Job 11 in 精算 mode: 必要壁量計算 run again keeps the required strength and the floor areas,
    ' and a heavier roof raises the top storey's strength.
    <Fact>
    Public Sub WeightMethodRerunKeepsTheRequiredStrength()
        Dim main = BuildHouse()
        SharedState.TaiShindan = 2 : SharedState.TairyokuKeisan = 11
        main.Text標準せん断力係数.Text = "0.2" : main.Text調整係数.Text = "1" : main.Text建物地震地域係数.Text = "1"
        main.Text建物最高高.Text = "7" : main.Text建物軒高.Text = "6"
        main.Text屋根地震時重量1.Text = "50" : main.Text外壁重量2.Text = "20" : main.Text外壁重量3.Text = "30"
        Raise(main, "CalculateSeismicLoads", main.Button必要壁量計算)
        Dim first = CDbl(SharedState.HituyoTairyoku(2))
        Raise(main, "CalculateSeismicLoads", main.Button必要壁量計算)
        Assert.Equal(first, CDbl(SharedState.HituyoTairyoku(2)))
        Assert.Equal(39.75, CDbl(SharedState.SumYukaMenseki(1)))
        main.Text屋根地震時重量1.Text = "80"
        Raise(main, "CalculateSeismicLoads", main.Button必要壁量計算)
        Assert.True(SharedState.HituyoTairyoku(2) > first)
    End Sub

    ' Job 11 in 精算 mode, two storeys with 非木造割増 and a lower storey more than twice as heavy
    ' as the top (roof 50, lower outer wall 200 halved to 100): the lower storey's weight is
    ' capped at twice the top's, 100, and shown beside it.
    <Fact>
    Public Sub NonWoodLowerStoreyWeightIsCappedAtTwiceTheTop()
        Dim main = BuildHouse()
        SharedState.TaiShindan = 2 : SharedState.TairyokuKeisan = 11
        Answer = DialogResult.OK
        Try
            main.Check非木造割増1.Checked = True
            main.Text混構造住宅高.Text = "0.5"
            main.Text標準せん断力係数.Text = "0.2" : main.Text調整係数.Text = "1" : main.Text建物地震地域係数.Text = "1"
            main.Text建物最高高.Text = "7" : main.Text建物軒高.Text = "6"
            main.Text屋根地震時重量1.Text = "50" : main.Text外壁重量2.Text = "200"
            Raise(main, "CalculateSeismicLoads", main.Button必要壁量計算)
            Assert.Equal(50.0, Val(main.Label小計重量R層.Text))
            Assert.Equal(150.0, Val(main.LabelΣＷ2層.Text))
            Assert.Equal(100.0, Val(main.SeismicWeightRoofRcLabel.Text))
            Assert.Equal(0.5, Val(main.LabelαR層.Text))
        Finally
            main.Check非木造割増1.Checked = False
            Application.DoEvents()
        End Try
    End Sub

    ' Job 11: unchecking 非木造割増2 leaves 非木造割増1 checked with its factor 1.2 and the 建物重量
    ' page's height box showing the typed height (they were reset to 1.0 and an emptied box).
    <Fact>
    Public Sub UncheckingNonWood2KeepsNonWood1FactorAndHeight()
        Dim main = MainWindow()
        Raise(main, "NewFileClick")
        Dim storeys = {main.Radio平家建, main.Radio２階建, main.Radio３階建}.First(Function(r) r.Checked)
        Dim chosen = main.GroupBox57.Controls.OfType(Of RadioButton)().First(Function(r) r.Checked)
        Dim reduction = SharedState.耐力低減計算
        Answer = DialogResult.OK
        Try
            main.Radio精密診断.Checked = True
            main.Radio必耐精算重量.Checked = True
            main.Radio３階建.Checked = True
            Raise(main, "UpdateFormForMode", main.ToolStrip概要)
            main.Check非木造割増1.Checked = True
            main.TabControl1.SelectedTab = main.TabPage8
            Raise(main, "OnTabControlClick", main.TabControl1)
            main.Text混構造住宅高.Text = "0.5"
            main.TabControl1.SelectedTab = main.TabPage1
            main.Check非木造割増2.Checked = True
            main.Check非木造割増2.Checked = False
            main.TabControl1.SelectedTab = main.TabPage8
            Raise(main, "OnTabControlClick", main.TabControl1)
            Assert.True(main.Check非木造割増1.Checked)
            Assert.Equal(1.2, CDbl(SharedState.KonKozoWarimasi), 3)
            Assert.True(main.Text混構造住宅高.Visible)
            Assert.Equal("0.5", main.Text混構造住宅高.Text)
        Finally
            main.Check非木造割増1.Checked = False
            main.Radio一般診断.Checked = True
            storeys.Checked = True
            chosen.Checked = True
            SharedState.耐力低減計算 = reduction
            main.TabControl1.SelectedTab = main.TabPage1
            Application.DoEvents()
        End Try
    End Sub

    ' Job 11: the second balcony's seismic weight under 多雪 adds the snow load once to its loads
    ' (1 + 0.6 + 0.2 + 0.5) x 10 = 23, not the insulation load twice.
    <Fact>
    Public Sub BalconyWeightUnderHeavySnowTakesTheSnowLoad()
        Dim main = BuildHouse()
        Answer = DialogResult.OK
        Dim boxes = {main.Textバル荷重2, main.Textバル地震時積載2, main.Textバル断熱荷重2, main.Textバル積雪荷重2, main.Textバル面積2}
        Dim kept = boxes.Select(Function(b) b.Text).ToList()
        Dim typed = {"1", "0.6", "0.2", "0.5", "10"}
        Try
            main.Radio積雪多雪.Checked = True
            For i = 0 To 4 : boxes(i).Text = typed(i) : Next
            Raise(main, "CalculateSeismicWeight2", main.Buttonバル床重量計算2)
            Assert.Equal(23.0, Val(main.Textバル地震時重量2.Text))
        Finally
            For i = 0 To 4 : boxes(i).Text = kept(i) : Next
            main.Radio積雪一般.Checked = True
            Application.DoEvents()
        End Try
    End Sub

    ' Job 11, simple weight correction of a three-storey house with a normal roof: a 3.6 m middle
    ' storey gets 0.95 x (3.6 / 2.8 - 1) = 0.2714, so 0.27, like the other storeys (not 0.95 x
    ' 0.29 from a ratio rounded first).
    <Fact>
    Public Sub TallMiddleStoreyCorrectionUsesTheUnroundedRatio()
        Dim main = MainWindow()
        Dim kaidate = SharedState.Kaidate, roof = SharedState.YaneSyurui
        Dim heights = SharedState.構造階高.ToArray()
        Try
            SharedState.Kaidate = 2 : SharedState.YaneSyurui = 0
            SharedState.構造階高(1) = 2.8 : SharedState.構造階高(2) = 3.6 : SharedState.構造階高(3) = 2.8
            Raise(main, "UpdateLoadLabels", main.Button簡易重量補正計算)
            Assert.Equal(0.27, Val(main.Label補正２層.Text))
        Finally
            SharedState.Kaidate = kaidate : SharedState.YaneSyurui = roof
            For i = 0 To 3 : SharedState.構造階高(i) = heights(i) : Next
        End Try
    End Sub

    ' Job 11: the eaves factor of the top roof is (6 + 1) x (8 + 1) / (6 x 8) = 1.3125, so 1.32; with
    ' the long side left blank the button warns and writes no factor.
    <Fact>
    Public Sub EavesFactorNeedsBothSides()
        Dim main = MainWindow()
        Answer = DialogResult.OK
        Dim boxes = {main.Text詳細建物短辺長1, main.Text詳細建物長辺長1, main.Text軒の出1, main.Text軒の出係数1}
        Dim kept = boxes.Select(Function(b) b.Text).ToList()
        Try
            main.Text詳細建物短辺長1.Text = "6" : main.Text詳細建物長辺長1.Text = "8" : main.Text軒の出1.Text = "0.5"
            Raise(main, "CalcEavesCoefficient1", main.Button詳細建物辺長計算1)
            Assert.Equal(1.32, Val(main.Text軒の出係数1.Text))
            main.Text詳細建物長辺長1.Text = "" : main.Text軒の出係数1.Text = ""
            Dim count = Messages.Count
            Raise(main, "CalcEavesCoefficient1", main.Button詳細建物辺長計算1)
            Assert.Equal("", main.Text軒の出係数1.Text)
            Assert.Equal(count + 1, Messages.Count)
        Finally
            For i = 0 To 3 : boxes(i).Text = kept(i) : Next
        End Try
    End Sub

    ' Job 11: with no area outline drawn, the lower roof's area is storey 1's drawn floor less
    ' storey 2's (39.75 - 0).
    <Fact>
    Public Sub RoofAreaButtonTakesTheDrawnFloors()
        Dim main = BuildHouse()
        Raise(main, "RecalculateRoofArea", main.Button屋根面積計算3)
        Assert.Equal("39.75", main.Text屋根面積03.Text)
    End Sub

    ' Job 14: deterioration points lower the factor that the score uses.
    <Fact>
    Public Sub DeteriorationPointsLowerTheFactor()
        Dim main = BuildHouse()
        Assert.Equal(1.0, Val(main.Label劣化計算値.Text))
        main.DeteriorationUnder10YearsRadio.Checked = True
        For Each c In {main.CheckDegradation10Under1, main.CheckDegradation10Under2, main.DeteriorationUnder10Check3, main.CheckDegradation10Under4, main.CheckDegradation10Under5, main.CheckDegradationPoints1, main.CheckDegradationPoints5}
            c.Checked = True
        Next
        main.Check劣化切捨.Checked = True
        Application.DoEvents()
        Dim total = Val(main.LabelDegradationUnderTotal.Text), points = Val(main.Label劣化点数.Text)
        Assert.True(points > 0 And total > 0)
        ' 1 - points / total, floored at 0.7 and cut to hundredths by 切捨: 3 points over 11 give
        ' 1 - 0.2727, which reads 0.72 with 切捨 and 0.73 without.
        Assert.Equal(Math.Max(0.7, Fix((1 - points / total) * 100) / 100), Val(main.Label劣化計算値.Text), 2)
        Assert.Equal(0.72, CDbl(SharedState.WWWRekaTeigen), 3)
        main.Check劣化切捨.Checked = False
        Assert.Equal(0.73, CDbl(SharedState.WWWRekaTeigen), 3)
        main.Check劣化切捨.Checked = True
        ' The check lists sit with the age choice, inside its panel, where they can be clicked.
        Assert.All({main.CheckDegradation10Under1, main.DeteriorationBelow10Check13, main.CheckDegradationPoints1, main.CheckDegradation10OrAbove13},
                   Sub(c) Assert.True(c.Parent Is main.DeteriorationUnder10YearsRadio.Parent AndAlso c.Parent.ClientRectangle.Contains(c.Bounds), c.Name))
    End Sub

    ' Job 11, heavy-snow area: a depth above 2.5 is clamped and the box shows the clamp, which the
    ' next check reads back; 積雪割増 computes the snow addition and passes it on as a number.
    <Fact>
    Public Sub SnowDepthIsClampedAndTheSnowAdditionPassedOn()
        Dim main = BuildHouse()
        Answer = DialogResult.OK
        main.Radio積雪多雪.Checked = True
        main.Text最深積雪量.Text = "3"
        main.GetType().GetMethod("RefreshAll", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(main, Nothing)
        Assert.Equal(2.5, Val(main.Text最深積雪量.Text))
        Assert.Equal(2.5, CDbl(SharedState.SekisetuHukasa))
        For Each b In {main.Button積雪割増1, main.Button積雪割増2, main.Button積雪割増3}
            Raise(main, "Button積雪割増1_Click", b)
        Next
        Assert.True(SharedState.SekisetuTuika > 0)
        Assert.Equal(CDbl(SharedState.SekisetuTuika), Val(main.Text積雪割増.Text))
    End Sub

    ' The X wall amount and the X score that 計算結果 shows.
    Private Shared Function XResult(main As TaiChk6.maincad) As String
        Raise(main, "UpdateFormForMode", main.ToolStrip計算結果)
        Dim kk = Global.My.MyProject.Forms.keisan_kekka
        Dim r = Rows(kk.ListView8)(2).Split("|"c)(1) & " " & main.Label評点表X.Text
        kk.Close()
        Application.DoEvents()
        Return r
    End Function

    ' Job 12 under 積雪多雪: each wall's joint factor is the snow routine's, keyed on its strength
    ' and its joint's rank, and the depth typed on 概要 counts when 計算結果 opens.
    ' Spec A 7.0 on storey 1 (T0 = 0.35 x 7 + 4 - 14 x depth / 7): 0.80 at 1.0 m and 0.93 at
    ' 2.0 m, so 2 x 3.64 x 7 x factor along X; a storey-2 wall of 1.5 (T0 floored at 0) keeps 1.
    ' One X wall given joint 3 (rank 3, Dj 0.58 at 7) and Ta 5 under 略算偏心2: 0.01 x ((5 x
    ' 0.58)^2 - 4.45^2) + 1 = 0.88 at 1.0 m, so 3.64 x 7 x (0.80 + 0.88).
    <Fact>
    Public Sub HeavySnowGivesWallsTheirStrengthByDepth()
        Dim main = BuildHouse()
        Dim reduction = SharedState.耐力低減計算
        Dim chosen = main.GroupBox57.Controls.OfType(Of RadioButton)().First(Function(r) r.Checked)
        Raise(main, "UpdateFormForMode", main.ToolStrip２階)
        Click(main, 0, 0) : Click(main, 3640, 0)
        Raise(main, "UpdateFormForMode", main.ToolStrip１階)
        Answer = DialogResult.OK
        main.Radio積雪多雪.Checked = True
        Try
            main.Text最深積雪量.Text = "2.0"
            XResult(main)
            Assert.Equal(1.0, CDbl(SharedState.KabeSyuturyokuData2X(1, 17)))
            Raise(main, "LoadWallSpecPanel", main.Button壁仕様Ａ)
            main.WallSpecCombo1.Text = "W1,6.5"
            Raise(main, "ApplyWallSpecChanges", main.Button壁仕設新設定)
            main.Text最深積雪量.Text = "1.0"
            Assert.Equal("40.76 1.70", XResult(main))
            main.Text最深積雪量.Text = "2.0"
            Assert.Equal("47.38 1.38", XResult(main))
            main.Radio必耐略算偏心2.Checked = True
            main.Text最深積雪量.Text = "1.0"
            main.RadioButton選択.Checked = True
            Click(main, 1820, 0)
            Raise(main, "AttributeEditMenuClick")
            Dim f = Global.My.MyProject.Forms.AttributeEditForm
            f.Check接合部仕様.Checked = True
            f.Radio接仕変3.Checked = True
            f.Text接合部短期引張.Text = "5"
            Raise(f, "OnApplyClicked", f.Button設定)
            Raise(f, "OnApplyClicked", f.Button終了)
            Assert.Equal("42.80 1.79", XResult(main))
        Finally
            main.Radio積雪一般.Checked = True
            chosen.Checked = True
            SharedState.耐力低減計算 = reduction
        End Try
    End Sub

    ' Job 12 under 略算偏心2 (storey 1 of 2, T0 = 0.35 x 1.5 + 4 = 4.52: Ta 0 gives 0.79, Ta 5 or more
    ' 1): a wall drawn right after the choice carries the palette joint's 接合部KN (joint 1, 10) as
    ' its Ta; one drawn after a click on joint 21 keeps 21, which 属性編集 shows, and the
    ' 接合部短期引張 typed there (5) enters its factor. X: 2 x 3.64 x 1.5 x 0.79 (4.31 each) + 2 x 1.82 x
    ' 1.5 x 1 (2.73 each) = 14.08.
    <Fact>
    Public Sub JointTaReachesTheWallStrength()
        Dim main = BuildHouse()
        Dim reduction = SharedState.耐力低減計算
        Dim chosen = main.GroupBox57.Controls.OfType(Of RadioButton)().First(Function(r) r.Checked)
        main.Radio必耐略算偏心2.Checked = True
        Try
            Click(main, 0, 5460) : Click(main, 1820, 5460)
            Assert.Equal(10.0, Val(SharedState.CadData(SharedState.LineCount, 27)))
            main.Radio精密接合21.PerformClick()
            Click(main, 1820, 5460) : Click(main, 3640, 5460)
            main.RadioButton選択.Checked = True
            Click(main, 2730, 5460)
            Raise(main, "AttributeEditMenuClick")
            Dim f = Global.My.MyProject.Forms.AttributeEditForm
            Raise(f, "RefreshControlStates", f.Timer1)
            Assert.True(f.Radio接仕変21.Checked)
            f.Text接合部短期引張.Text = "5"
            Raise(f, "OnApplyClicked", f.Button設定)
            Raise(f, "OnApplyClicked", f.Button終了)
            Assert.StartsWith("14.08 ", XResult(main))
        Finally
            main.Radio精密接合1.PerformClick()
            chosen.Checked = True
            SharedState.耐力低減計算 = reduction
        End Try
    End Sub

End Class
