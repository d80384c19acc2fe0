' Jobs 10 and 16: the designer chosen in the designer form (sekeisya) is kept with the building,
' and the 4-split wall ratio areas show the floor area of each side quarter of the drawn plan.
Public Class ConditionsTests
    Implements IDisposable

    ' Each test ends with the message boxes answered by default (Cancel) again.
    Public Sub Dispose() Implements IDisposable.Dispose
        Answer = DialogResult.Cancel
    End Sub

    ' Job 10: 設計者選択 opens the designer form; a designer registered there and chosen fills the
    ' 概要 tab, is written with the building by 保存 and comes back when the file is opened.
    <Fact>
    Public Sub ChosenDesignerIsSavedWithTheBuilding()
        Dim main = MainWindow()
        Dim officeFile = SharedState.KihonFolder & "Sekeijimusyo.Dat"
        Dim kept = If(IO.File.Exists(officeFile), IO.File.ReadAllBytes(officeFile), Nothing)
        Try
            Answer = DialogResult.Yes
            Raise(main, "NewFileClick", main.ToolStrip新規作成)
            Raise(main, "OnDesignerSelectClick", main.Button設計者選択)
            Dim sk = Global.My.MyProject.Forms.sekeisya
            Assert.False(main.TabControl1.Enabled)
            Dim name = "designer " & Environment.TickCount
            sk.Text氏名.Text = name
            sk.Text資格.Text = "qualification"
            Raise(sk, "Button登録_Click", sk.Button登録)
            Assert.True(IO.File.Exists(officeFile))
            Raise(sk, "Button選択_Click", sk.Button選択)
            Assert.Equal(name, main.Text設計氏名.Text)
            Assert.True(main.TabControl1.Enabled)

            Dim path = IO.Path.Combine(IO.Path.GetTempPath(), "conditions-" & Guid.NewGuid().ToString("N"))
            IO.Directory.CreateDirectory(path)
            path = IO.Path.Combine(path, "house.ltc")
            AnswerFileDialog(main.SaveFileDialog1, path)
            main.ToolStrip保存.PerformClick()
            Application.DoEvents()
            Raise(main, "NewFileClick", main.ToolStrip新規作成)
            Assert.Equal("", main.Text設計氏名.Text)
            AnswerFileDialog(main.OpenFileDialog1, path)
            main.ToolStrip開く.PerformClick()
            Application.DoEvents()
            Assert.Equal(name, main.Text設計氏名.Text)
            Assert.Equal("qualification", main.Text設計資格.Text)
        Finally
            If kept Is Nothing Then IO.File.Delete(officeFile) Else IO.File.WriteAllBytes(officeFile, kept)
        End Try
    End Sub

    ' Job 10: once the last registered designer is deleted, the office file holds no record;
    ' 設計者選択 on a new building then shows 0/0 with 修正 and 削除 off (it showed a record 1/0
    ' whose 削除 drove the count negative and threw).
    <Fact>
    Public Sub DesignerFormWithNoRecordLeavesNothingToDelete()
        Dim main = MainWindow()
        Dim officeFile = SharedState.KihonFolder & "Sekeijimusyo.Dat"
        Dim kept = If(IO.File.Exists(officeFile), IO.File.ReadAllBytes(officeFile), Nothing)
        Try
            IO.File.Delete(officeFile)
            Answer = DialogResult.Yes
            Raise(main, "NewFileClick", main.ToolStrip新規作成)
            Raise(main, "OnDesignerSelectClick", main.Button設計者選択)
            Dim sk = Global.My.MyProject.Forms.sekeisya
            sk.Text氏名.Text = "designer " & Environment.TickCount
            Raise(sk, "Button登録_Click", sk.Button登録)
            Raise(sk, "Button削除_Click", sk.Button削除)
            Raise(sk, "Buttonキャンセル_Click", sk.Buttonキャンセル)
            Raise(main, "OnDesignerSelectClick", main.Button設計者選択)
            sk = Global.My.MyProject.Forms.sekeisya
            Assert.Equal("0/0", sk.Label登録数.Text)
            Assert.False(sk.Button修正.Enabled Or sk.Button削除.Enabled)
            Raise(sk, "Buttonキャンセル_Click", sk.Buttonキャンセル)
        Finally
            If kept Is Nothing Then IO.File.Delete(officeFile) Else IO.File.WriteAllBytes(officeFile, kept)
        End Try
    End Sub

    ' Job 10: an office file full with 100 designers (written as 追加登録 writes it) shows them all
    ' (1/100), and a further 追加登録 is refused without touching the file (it overwrote the first
    ' record).
    <Fact>
    Public Sub FullDesignerFileRefusesAnotherRecord()
        Dim main = MainWindow()
        Dim officeFile = SharedState.KihonFolder & "Sekeijimusyo.Dat"
        Dim kept = If(IO.File.Exists(officeFile), IO.File.ReadAllBytes(officeFile), Nothing)
        Try
            IO.File.Delete(officeFile)
            Dim records(1000) As String
            For i = 0 To 1000 : records(i) = If(i < 1000 And i Mod 10 = 7, "designer " & i \ 10, "") : Next
            Dim n = FreeFile()
            FileOpen(n, officeFile, OpenMode.Binary, OpenAccess.Write)
            FilePut(n, records)
            FileClose(n)
            Dim written = IO.File.ReadAllBytes(officeFile)
            Answer = DialogResult.Yes
            Raise(main, "NewFileClick", main.ToolStrip新規作成)
            Raise(main, "OnDesignerSelectClick", main.Button設計者選択)
            Dim sk = Global.My.MyProject.Forms.sekeisya
            Assert.Equal("1/100", sk.Label登録数.Text)
            sk.Text氏名.Text = "designer 100"
            Raise(sk, "Button登録_Click", sk.Button登録)
            Assert.Equal(written, IO.File.ReadAllBytes(officeFile))
            Raise(sk, "Buttonキャンセル_Click", sk.Buttonキャンセル)
        Finally
            If kept Is Nothing Then IO.File.Delete(officeFile) Else IO.File.WriteAllBytes(officeFile, kept)
        End Try
    End Sub

    ' Job 10: 精密診断 clicked on the 概要 tab, with the focus on it, shows the detailed method's
    ' pages (精密所見 among them); Mono threw when the page holding the focus was taken off.
    <Fact>
    Public Sub DetailedMethodChosenWithTheFocusShowsItsPages()
        Dim main = MainWindow()
        main.TabControl1.SelectedTab = main.TabPage1
        main.Radio精密診断.Focus()
        Dim reduction = SharedState.耐力低減計算
        Try
            main.Radio精密診断.Checked = True
            Application.DoEvents()
            Assert.True(main.TabControl1.TabPages.Contains(main.TabPage6))
        Finally
            main.Radio一般診断.Checked = True
            SharedState.耐力低減計算 = reduction
            Application.DoEvents()
        End Try
        Assert.False(main.TabControl1.TabPages.Contains(main.TabPage6))
    End Sub

    ' Job 10: on a two-storey building 精密診断 gives each floor its first joint choice; the floors'
    ' choices sat in one panel, so checking the 2F one unchecked the 1F one.
    <Fact>
    Public Sub DetailedMethodKeepsAJointChoicePerFloor()
        Dim main = MainWindow()
        main.Radio一般診断.Checked = True
        main.Radio２階建.Checked = True
        Dim reduction = SharedState.耐力低減計算
        Try
            main.Radio精密診断.Checked = True
            Application.DoEvents()
            Assert.True(main.JointPrecision1FRadio1.Checked)
            Assert.True(main.JointPrecision2FRadio1.Checked)
            ' Each floor's fifth choice (code 21) sits with that floor's other four.
            main.JointPrecision2FloorRadio21.PerformClick()
            main.JointPrecision1FloorRadio21.PerformClick()
            Assert.False(main.JointPrecision2FRadio1.Checked)
            Assert.True(main.JointPrecision2FloorRadio21.Checked)
            Assert.Equal(21, SharedState.WWSetugoNo(2))
        Finally
            main.JointPrecision1FRadio1.PerformClick()
            main.JointPrecision2FRadio1.PerformClick()
            main.Radio一般診断.Checked = True
            main.Radio平家建.Checked = True
            SharedState.耐力低減計算 = reduction
            Application.DoEvents()
        End Try
    End Sub

    ' Job 10: under 一般診断 the five joint radios stand in 接合部仕様 (they stood far below, in
    ' GroupBox34), and the one clicked is the joint of every floor.
    <Fact>
    Public Sub GeneralMethodJointRadiosStandInTheirGroup()
        Dim main = MainWindow()
        main.Radio一般診断.Checked = True
        Dim radios = {main.Radio接合一般1, main.Radio接合一般21, main.Radio接合一般2, main.Radio接合一般3, main.Radio接合一般4}
        Assert.All(radios, Sub(r) Assert.Same(main.Group接合部仕様, r.Parent))
        Try
            main.Radio接合一般3.PerformClick()
            Assert.True(main.Radio接合一般3.Checked)
            Assert.Equal(3, CInt(SharedState.WWSetugoNo(2)))
        Finally
            main.Radio接合一般1.PerformClick()
        End Try
    End Sub

    ' Job 11: under 精算重量 the 建物重量 page scrolls to the end of its two panels (C0 and the
    ' buttons under it at the bottom), also after it was scrolled on fewer storeys.
    <Fact>
    Public Sub DetailedWeightPageScrollsToTheEndOfItsPanels()
        Dim main = MainWindow()
        Dim reduction = SharedState.耐力低減計算
        Dim page = main.TabPage8
        Dim chosen = main.GroupBox57.Controls.OfType(Of RadioButton)().First(Function(r) r.Checked)
        Try
            main.Radio精密診断.Checked = True
            main.Radio必耐精算重量.Checked = True
            For Each storeys In {main.Radio平家建, main.Radio２階建, main.Radio３階建}
                storeys.Checked = True
                main.TabControl1.SelectedTab = page
                page.AutoScrollPosition = New Drawing.Point(0, page.DisplayRectangle.Height)
                Application.DoEvents()
                Assert.True(main.Panel必要壁量.Bottom = page.ClientSize.Height, storeys.Name)
                main.TabControl1.SelectedTab = main.TabPage1
            Next
            ' 層せん断力2 is among the panel's groups that UpdateFloorLayout places (745 under 3 storeys).
            Assert.True(main.Panel必要壁量.Contains(main.Group層せん断力2))
        Finally
            main.Radio一般診断.Checked = True
            main.Radio平家建.Checked = True
            chosen.Checked = True
            SharedState.耐力低減計算 = reduction
            Application.DoEvents()
        End Try
    End Sub

    ' Job 5: a storey left in wall mode, or (with 精密診断 and 必耐精算重量) in 面積ライン mode, for the
    ' 概要 tab, and the next storey, come back with that mode's palette.
    <Fact>
    Public Sub InputModeComesBackFromTheOverviewAndOnTheNextStorey()
        Dim main = MainWindow()
        Raise(main, "NewFileClick")
        Dim chosen = main.GroupBox57.Controls.OfType(Of RadioButton)().First(Function(r) r.Checked)
        Dim reduction = SharedState.耐力低減計算
        Try
            For Each mode In {main.RadioButton壁入力, main.RadioButton面積ライン}
                Raise(main, "UpdateFormForMode", main.ToolStrip１階)
                mode.Checked = True
                Raise(main, "UpdateFormForMode", main.ToolStrip概要)
                For Each storey In {main.ToolStrip１階, main.ToolStrip２階}
                    Raise(main, "UpdateFormForMode", storey)
                    Assert.True(mode.Checked And main.GroupBox1.Visible And main.GroupBox2.Visible, mode.Name)
                Next
                main.Radio精密診断.Checked = True
                main.Radio必耐精算重量.Checked = True
            Next
        Finally
            main.Radio一般診断.Checked = True
            chosen.Checked = True
            SharedState.耐力低減計算 = reduction
            Application.DoEvents()
        End Try
    End Sub

    ' Job 16: unticking ＤＦ壁率比面積 fills the 壁率面積 boxes of storey 1 with the floor area in each
    ' side quarter, and walls drawn in the quarters give each its sufficiency ratio. Floors: A 6370
    ' x 4550 at x -8645..-2275, y 910..5460, and B 2730 x 2275 at x -2275..455, y 3185..5460;
    ' quarters are 2275 wide in X and 1137.5 high in Y.
    <Fact>
    Public Sub WallRatioAreasAreTheQuarterFloorAreas()
        Dim main = MainWindow()
        Answer = DialogResult.Yes
        main.新規作成ToolStripMenuItem.PerformClick()
        Raise(main, "UpdateFormForMode", main.ToolStrip１階)
        main.RadioButton床入力.Checked = True
        main.RadioButton四角床.Checked = True
        ClickBoard(main, 100, 100) : ClickBoard(main, 300, 250)
        ClickBoard(main, 300, 100) : ClickBoard(main, 400, 175)
        main.CheckＤＦ壁率比面積.Checked = True
        main.CheckＤＦ壁率比面積.Checked = False
        ' Left: A only, 2.275 x 4.55 = 10.35125; right: B only, 2.275 x 2.275 = 5.175625; lower:
        ' A only, 6.37 x 1.1375 = 7.245; each rounded up to hundredths.
        Assert.Equal(10.36D, main.Numeric１階壁率面積左.Value)
        Assert.Equal(5.18D, main.Numeric１階壁率面積右.Value)
        Assert.Equal(7.25D, main.Numeric１階壁率面積下.Value)
        Assert.True(main.Numeric１階壁率面積上.Value > main.Numeric１階壁率面積下.Value)
        Assert.Equal(CSng(main.Numeric１階壁率面積左.Value), CSng(SharedState.MaxKaberituMenseki(1, 0)))

        ' 分割ライン表示 draws the quarter lines over the plan, and a second click takes them off.
        Dim greenDots = Function() As Integer
                            Dim bmp = CType(main.main_bord.Image, Drawing.Bitmap), n = 0
                            For px = 90 To 410 : For py = 90 To 260
                                    Dim c = bmp.GetPixel(px, py)
                                    If c.G > 100 And c.R < 60 And c.B < 60 Then n += 1
                                Next : Next
                            Return n
                        End Function
        Raise(main, "OnSplitLineMenuClick", main.分割ライン表示ToolStripMenuItem)
        Assert.True(greenDots() > 100)
        Raise(main, "OnSplitLineMenuClick", main.分割ライン表示ToolStripMenuItem)
        Assert.Equal(0, greenDots())

        ' Walls of 1.5 (joint factor 1, 略算偏心1's table): X 6.37 m at y 910 (lower quarter) and 2.73 m at y 5460
        ' (upper), Y 4.55 m at x -8645 (left) and 2.275 m at x 455 (right). 計算結果 shows per
        ' quarter the required amount (area x 9.86 / 35.2, rounded up), the existing one and
        ' their ratio, cut to hundredths.
        Raise(main, "LoadWallSpecPanel", main.Button壁仕様Ａ)
        main.WallSpecCombo1.Text = "W1,1.0"
        main.WallSpecCombo2.Text = ""
        main.WallSpecCombo3.Text = "W3,0.5"
        Raise(main, "ApplyWallSpecChanges", main.Button壁仕設新設定)
        main.RadioButton壁入力.Checked = True
        main.RadioButton壁01.Checked = True
        ClickBoard(main, 100, 250) : ClickBoard(main, 300, 250)
        ClickBoard(main, 300, 100) : ClickBoard(main, 400, 100)
        ClickBoard(main, 100, 100) : ClickBoard(main, 100, 250)
        ClickBoard(main, 400, 100) : ClickBoard(main, 400, 175)
        Raise(main, "UpdateFormForMode", main.ToolStrip計算結果)
        Dim kk = Global.My.MyProject.Forms.keisan_kekka
        Try
            Dim cells = Function(lv As ListView) lv.Items.Cast(Of ListViewItem).Select(Function(it) it.SubItems(2).Text).ToList()
            Assert.Equal({"10.36", "2.91", "4.09", "1.40"}, cells(kk.ListView10))
            Assert.Equal({"7.25", "2.03", "9.55", "4.70"}, cells(kk.ListView11))
            Assert.Equal("2.34", cells(kk.ListView12)(3))
            Assert.Equal("2.35", cells(kk.ListView13)(3))
            ' Side ratio: smaller over larger ratio, cut to hundredths (Y in column 0, X in 1).
            Assert.Equal(0.99, CDbl(SharedState.JusokuKabeRitu(1, 0)), 2)
            Assert.Equal(0.29, CDbl(SharedState.JusokuKabeRitu(1, 1)), 2)
        Finally
            kk.Close()
            Application.DoEvents()
        End Try
    End Sub

    ' Job 10: the tab handler takes 精密診断's third tab for 地盤・基礎 (Panel3) and, under 精算重量, the
    ' seventh for the required wall amounts; the deterioration list (Panel2) is 一般 only.
    <Fact>
    Public Sub DetailedMethodShowsThePagesWhereTheTabHandlerLooks()
        Dim main = MainWindow()
        Dim reduction = SharedState.耐力低減計算
        Dim chosen = main.GroupBox57.Controls.OfType(Of RadioButton)().First(Function(r) r.Checked)
        Try
            main.Radio精密診断.Checked = True
            main.Radio必耐精算重量.Checked = True
            Application.DoEvents()
            Assert.Same(main.Panel3.Parent, main.TabControl1.TabPages(2))
            Assert.Same(main.Panel必要壁量.Parent, main.TabControl1.TabPages(6))
            Assert.False(main.TabControl1.TabPages.Contains(main.Panel2.Parent))
        Finally
            main.Radio一般診断.Checked = True
            chosen.Checked = True
            SharedState.耐力低減計算 = reduction
            Application.DoEvents()
        End Try
    End Sub

    ' Job 11: 外壁重量計算3 takes the 3F eaves-wall area typed in its own group, Group外壁重量3, and
    ' gives that wall's weight (finish weights 10 + 20 over 2.5 m2 = 75.00) beside it.
    <Fact>
    Public Sub ExteriorWeight3TakesTheEavesWallAreaInItsGroup()
        Dim main = MainWindow()
        Assert.True(main.Group外壁重量3.Contains(main.Text軒上壁面積31) And main.Group外壁重量3.Contains(main.Text軒上壁面積32))
        Dim boxes = {main.Text外壁仕上重量31, main.Text外壁仕上重量32, main.Text外壁仕上重量33, main.Text外壁仕上重量34, main.Text軒上壁面積31, main.Text軒上壁面積32}
        Dim kept = boxes.Select(Function(b) b.Text).ToList()
        Dim typed = {"10", "20", "", "", "2.5"}
        For i = 0 To 4 : boxes(i).Text = typed(i) : Next
        Try
            Raise(main, "UpdateExteriorWeight3", main.Button外壁重量計算3)
            Assert.Equal(75.0, Val(main.Text軒上壁面積32.Text))
        Finally
            For i = 0 To 5 : boxes(i).Text = kept(i) : Next
        End Try
    End Sub

    ' Job 11: on three storeys with a storey-1 floor drawn and 考慮無床面有 off, the 3F areas typed on
    ' the 床面積 page give the application area less attic and atrium, 50 - 6 - 2 (it gave 50 - 2, the attic left in).
    <Fact>
    Public Sub ThirdFloorApplicationAreaSubtractsTheAttic()
        Dim main = NewPlan()
        Dim storeys = {main.Radio平家建, main.Radio２階建, main.Radio３階建}.First(Function(r) r.Checked)
        Dim spinners = {main.ThirdFloorAreaUpDown, main.ThirdFloorAtticUpDown, main.ThirdFloorAtriumUpDown}
        Try
            main.Radio３階建.Checked = True
            main.RadioButton床入力.Checked = True
            main.RadioButton四角床.Checked = True
            Click(main, 0, 0) : Click(main, 7280, 5460)
            Raise(main, "UpdateFormForMode", main.ToolStrip概要)
            main.TabControl1.SelectedTab = main.TabPage7
            Raise(main, "OnTabControlClick", main.TabControl1)
            main.ThirdFloorAreaUpDown.Value = 50
            main.ThirdFloorAtticUpDown.Value = 6
            main.ThirdFloorAtriumUpDown.Value = 2
            Assert.Equal("42.00", main.ThirdFloorApplicationAreaLabel.Text)
        Finally
            For Each s In spinners : s.Value = 0 : Next
            storeys.Checked = True
            main.TabControl1.SelectedTab = main.TabPage1
            Application.DoEvents()
        End Try
    End Sub

    ' The house of DiagnosisTests (four walls of spec A on storey 1, rows of type 4), with the 概要
    ' tab shown.
    Private Shared Function BuildWalls() As TaiChk6.maincad
        Dim main = DiagnosisTests.BuildHouse()
        Raise(main, "UpdateFormForMode", main.ToolStrip概要)
        Return main
    End Function

    Private Shared Function Walls() As List(Of Integer)
        Return Enumerable.Range(1, SharedState.LineCount).Where(Function(i) SharedState.CadData(i, 0) = 4).ToList()
    End Function

    ' Job 10: a new building starts with 積雪一般, and 積雪多雪 can still be chosen to type the depth;
    ' choosing it with no corrected weight warns once (both radios' events saw 多雪 checked, so the
    ' warning came twice); with a corrected weight whose snow area no longer matches, each switch
    ' still warns once.
    <Fact>
    Public Sub HeavySnowWarnsOncePerSwitch()
        Dim main = MainWindow()
        Raise(main, "NewFileClick")
        Answer = DialogResult.OK
        Dim height = main.StoryHeightFirstFloorTextBox.Text
        Try
            main.Radio積雪一般.Checked = True
            main.Text補正重量３層.Text = ""
            Dim count = Messages.Count
            Assert.True(main.Radio積雪多雪.Enabled)
            main.Radio積雪多雪.Checked = True
            Application.DoEvents()
            Assert.True(main.Text最深積雪量.Enabled)
            Assert.Equal(1, Messages.Skip(count).Count(Function(m) m = StructuralCalc.Messages.oag()))

            ' A corrected weight (5) kept under a storey above 3.2 m, made for another snow area.
            main.Radio積雪一般.Checked = True
            main.StoryHeightFirstFloorTextBox.Text = "3.5"
            main.Text補正重量３層.Text = "5"
            SharedState.JuTasetuTiku = 0
            count = Messages.Count
            For Each snow In {main.Radio積雪多雪, main.Radio積雪一般, main.Radio積雪多雪}
                snow.Checked = True
                Application.DoEvents()
            Next
            Assert.Equal(3, Messages.Skip(count).Count(Function(m) m = StructuralCalc.Messages.oho()))
        Finally
            main.Text補正重量３層.Text = ""
            main.Radio積雪一般.Checked = True
            main.StoryHeightFirstFloorTextBox.Text = height
            Application.DoEvents()
        End Try
    End Sub

    ' Job 10: 在来軸組 chosen after 枠組工法 gives back its own labels (they kept 枠組工法's).
    <Fact>
    Public Sub ConventionalFramingRestoresItsLabels()
        Dim main = MainWindow()
        Raise(main, "NewFileClick")
        Try
            main.Radio枠組工法.Checked = True
            Application.DoEvents()
            Assert.Equal(StructuralCalc.Messages.oay(), main.Label54.Text)
            main.Radio在来軸組.Checked = True
            Application.DoEvents()
            Assert.Equal(StructuralCalc.Messages.oau(), main.Label54.Text)
            Assert.Equal(StructuralCalc.Messages.oav(), main.Label55.Text)
            Assert.Equal(StructuralCalc.Messages.oav(), main.Label111.Text)
            Assert.Equal(StructuralCalc.Messages.oaw(), main.Label116.Text)
        Finally
            main.Radio在来軸組.Checked = True
            Application.DoEvents()
        End Try
    End Sub

    ' Job 10: under 精密診断 with the per-layer areas typed, the top layer takes only its area
    ' boxes 2 and 4. Going down to one storey clears and disables layer 1's boxes 1 and 3 (box 1
    ' kept its old entry and stayed enabled); on three storeys layer 3 takes only boxes 2 and 4
    ' (all four were enabled), while layers 1 and 2 take all four.
    <Fact>
    Public Sub TopLayerTakesOnlyItsSecondAndFourthAreaBoxes()
        Dim main = MainWindow()
        Raise(main, "NewFileClick")
        Dim reduction = SharedState.耐力低減計算
        Try
            main.Radio精密診断.Checked = True
            SharedState.KakuMensekiKeisan = True
            main.Radio２階建.Checked = True
            Application.DoEvents()
            Assert.True(main.Layer1Direct1Box.Enabled)
            main.Layer1Direct1Box.Text = "12"
            main.Layer1Direct3Box.Text = "13"
            main.Radio平家建.Checked = True
            Application.DoEvents()
            Assert.Equal("", main.Layer1Direct1Box.Text & main.Layer1Direct3Box.Text)
            Assert.False(main.Layer1Direct1Box.Enabled Or main.Layer1Direct3Box.Enabled)
            Assert.True(main.Layer1Direct2Box.Enabled And main.Layer1Direct4Box.Enabled)
            main.Radio３階建.Checked = True
            Application.DoEvents()
            Assert.True(main.Layer1Direct1Box.Enabled And main.Layer2Direct1Box.Enabled And main.Layer2Direct3Box.Enabled)
            Assert.True(main.Layer3Direct2Box.Enabled And main.Layer3Direct4Box.Enabled)
            Assert.False(main.Layer3Direct1Box.Enabled Or main.Layer3Direct3Box.Enabled)
        Finally
            SharedState.KakuMensekiKeisan = False
            main.Radio平家建.Checked = True
            main.Radio一般診断.Checked = True
            SharedState.耐力低減計算 = reduction
            Application.DoEvents()
        End Try
    End Sub

    ' Job 10: 接合係数一括変換 answered Cancel converts nothing and keeps the last applied joint, so a
    ' later No still converts the walls that hold it (Cancel moved it, and No changed no wall).
    <Fact>
    Public Sub JointConversionCancelKeepsTheWallsForALaterNo()
        Dim main = BuildWalls()
        Try
            Answer = DialogResult.Yes
            Raise(main, "ConfirmAndApplyWallSetup", main.Button接合係数一括変換)
            Assert.All(Walls(), Sub(i) Assert.Equal(1, CInt(SharedState.CadData(i, 16))))
            main.Radio接合一般3.PerformClick()
            Answer = DialogResult.Cancel
            Raise(main, "ConfirmAndApplyWallSetup", main.Button接合係数一括変換)
            Assert.All(Walls(), Sub(i) Assert.Equal(1, CInt(SharedState.CadData(i, 16))))
            Answer = DialogResult.No
            Raise(main, "ConfirmAndApplyWallSetup", main.Button接合係数一括変換)
            Assert.All(Walls(), Sub(i) Assert.Equal(3, CInt(SharedState.CadData(i, 16))))
        Finally
            main.Radio接合一般1.PerformClick()
        End Try
    End Sub

    ' Job 10: 基礎仕様変換 answered Cancel converts nothing and keeps the last applied class, so a
    ' later No still converts the walls that hold it.
    <Fact>
    Public Sub FoundationConversionCancelKeepsTheWallsForALaterNo()
        Dim main = BuildWalls()
        Try
            main.FoundationRebarRadio1.Checked = True
            Answer = DialogResult.Yes
            Raise(main, "ConfirmFoundationClassChange", main.Button基礎仕様変換)
            Assert.All(Walls(), Sub(i) Assert.Equal(1, CInt(SharedState.CadData(i, 23))))
            main.FoundationPlainRadio2.Checked = True
            Answer = DialogResult.Cancel
            Raise(main, "ConfirmFoundationClassChange", main.Button基礎仕様変換)
            Assert.All(Walls(), Sub(i) Assert.Equal(1, CInt(SharedState.CadData(i, 23))))
            Answer = DialogResult.No
            Raise(main, "ConfirmFoundationClassChange", main.Button基礎仕様変換)
            Assert.All(Walls(), Sub(i) Assert.Equal(3, CInt(SharedState.CadData(i, 23))))
        Finally
            main.FoundationRebarRadio1.Checked = True
        End Try
    End Sub

    ' Job 10: a soft-ground factor and a special floor multiplier typed with two decimals, 1.15,
    ' are taken as typed by the next recalculation (they became 1.14).
    <Fact>
    Public Sub TypedTwoDecimalFactorsAreTakenAsTyped()
        Dim main = MainWindow()
        Raise(main, "NewFileClick")
        Dim soil = {main.Radio１種地盤, main.Radio２種地盤, main.Radio３種地盤}.First(Function(r) r.Checked)
        Try
            main.Radio精密診断.Checked = True
            main.Radio３種地盤.Checked = True
            main.Check軟弱地盤.Checked = True
            main.Text軟弱地盤割増.Text = "1.15"
            main.Text床倍率1.Text = "1.15"
            main.Check偏心充足計算.Checked = Not main.Check偏心充足計算.Checked
            Application.DoEvents()
            Assert.Equal(1.15, CDbl(SharedState.JibanBairitu))
            Assert.Equal("1.15", main.Text軟弱地盤割増.Text)
            Assert.Equal(1.15, Val(SharedState.TokuYukaSiyo(0, 1)))
            Assert.Equal("1.15", main.Text床倍率1.Text)
        Finally
            main.Check偏心充足計算.Checked = Not main.Check偏心充足計算.Checked
            main.Text床倍率1.Text = ""
            main.Check軟弱地盤.Checked = False
            soil.Checked = True
            main.Radio一般診断.Checked = True
            Application.DoEvents()
        End Try
    End Sub

End Class
