' Jobs 20-23, 26, 27: print gate, settings, DXF import/export, room names, About.
Public Class SettingsDxfPrintTests

    Private Shared ReadOnly Folder As String = IO.Path.Combine(Global.My.MyProject.Computer.FileSystem.SpecialDirectories.MyDocuments, "サポートツール")

    ' Answers the next file dialog of the main window with the given path (Nothing: the one proposed).
    Private Shared WithEvents _dialogTimer As Timer
    Private Shared _dialog As FileDialog
    Private Shared _dialogPath As String

    Private Shared Sub AnswerFileDialog(dialog As FileDialog, path As String)
        _dialog = dialog
        _dialogPath = path
        If _dialogTimer Is Nothing Then _dialogTimer = New Timer With {.Interval = 100}
        _dialogTimer.Enabled = True
    End Sub

    Private Shared Sub OnDialogTimer(sender As Object, e As EventArgs) Handles _dialogTimer.Tick
        If _dialog Is Nothing Then Return
        Dim form = TryCast(GetType(CommonDialog).GetField("form", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(_dialog), Form)
        If form Is Nothing OrElse Not form.Visible Then Return
        Dim flags = BindingFlags.Instance Or BindingFlags.NonPublic
        If _dialogPath IsNot Nothing Then CType(GetType(FileDialog).GetField("fileNameComboBox", flags).GetValue(_dialog), Control).Text = _dialogPath
        CType(GetType(FileDialog).GetField("openSaveButton", flags).GetValue(_dialog), Button).PerformClick()
        _dialog = Nothing
        _dialogTimer.Enabled = False
    End Sub

    Private Shared Sub Invoke(target As Object, name As String, ParamArray args As Object())
        Dim types = args.Select(Function(a) If(TypeOf a Is EventArgs, GetType(EventArgs), GetType(Object))).ToArray()
        target.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public, Nothing, types, Nothing).Invoke(target, args)
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub PrintIsRefusedOutsideTheTrialSamples()
        Dim main = MainWindow()
        Messages.Clear()
        SharedState.FileName = "house"
        Raise(main, "RunInspectionClick", main.印刷ToolStripMenuItem)
        Assert.Contains(CStr(main.GetType().GetMethod("試用_印刷", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(main, Nothing)), Messages)
        Assert.False(Global.My.MyProject.Forms.insatu.Visible)
    End Sub

    ' Job 20, the 総合評価 page as printing draws it (PLeft 15, PTop 10), with the scores the main
    ' window shows, one unit a pixel: the ink of the score box (25 to 33 below the top) from x0 to
    ' x1 right of PLeft; the score cell is 0-60 and the verdict cell 60-180.
    Private Shared Function ScoreBox(scores As String(), x0 As Integer, x1 As Integer) As String
        Dim main = MainWindow()
        Dim labels = {main.Label評1階X点, main.Label評1階Y点, main.Label評2階X点, main.Label評2階Y点, main.Label評3階X点, main.Label評3階Y点}
        For i = 0 To 5 : labels(i).Text = scores(i) : Next
        Dim left = SharedState.PLeft, top = SharedState.PTop, form = SharedState.HokokusyoBango
        SharedState.PLeft = 15 : SharedState.PTop = 10 : SharedState.HokokusyoBango = 1
        Try
            Using page As New TaiChk6.insatu(), bmp As New Drawing.Bitmap(220, 60), g = Drawing.Graphics.FromImage(bmp)
                g.Clear(Drawing.Color.White)
                page.GetType().GetMethod("DrawGeneralOverallEvaluation", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(page, {g})
                Dim ink As New Text.StringBuilder
                For y = 26 To 32
                    For x = 16 + x0 To 14 + x1
                        ink.Append(If(bmp.GetPixel(x, y).GetBrightness() < 0.5, "#", "."))
                    Next
                    ink.AppendLine()
                Next
                Return ink.ToString()
            End Using
        Finally
            SharedState.PLeft = left : SharedState.PTop = top : SharedState.HokokusyoBango = form
        End Try
    End Function

    ' Job 20: an overall score of 0.70 gets the verdict of the band from 0.7 to 1 (as 0.80 does), as
    ' the main window rates a storey's 0.70.
    <Fact>
    Public Sub ReportPageRatesAScoreOf070InItsBand()
        MainWindow()
        Dim kaidate = SharedState.Kaidate
        SharedState.Kaidate = 1
        Try
            Dim verdict = ScoreBox({"1.20", "1.10", "0.70", "0.90", "", ""}, 60, 180)
            Assert.Contains("#", verdict)
            Assert.NotEqual(ScoreBox({"1.20", "1.10", "0.70", "0.90", "", ""}, 0, 60), ScoreBox({"1.20", "1.10", "0.80", "0.90", "", ""}, 0, 60))
            Assert.Equal(verdict, ScoreBox({"1.20", "1.10", "0.80", "0.90", "", ""}, 60, 180))
        Finally
            SharedState.Kaidate = kaidate
        End Try
    End Sub

    ' Job 20: with 非木造割増2 ticked on a three-storey building the page prints storeys 1 and 2 as
    ' excluded, and their scores don't enter the overall score: only storey 3's (1.20) counts.
    <Fact>
    Public Sub ReportPageLeavesTheNonWoodenStoreysOutOfTheOverallScore()
        Dim main = MainWindow()
        Dim storeys = {main.Radio平家建, main.Radio２階建, main.Radio３階建}.First(Function(r) r.Checked)
        main.Radio３階建.Checked = True
        Answer = DialogResult.OK
        main.Check非木造割増2.Checked = True
        Application.DoEvents()
        Try
            Dim box = ScoreBox({"0.30", "0.30", "0.50", "0.50", "1.20", "1.30"}, 0, 180)
            Assert.Contains("#", box)
            Assert.Equal(box, ScoreBox({"0.30", "0.30", "1.50", "1.50", "1.20", "1.30"}, 0, 180))
        Finally
            Answer = DialogResult.Cancel
            main.Check非木造割増2.Checked = False
            main.Check非木造割増1.Checked = False
            storeys.Checked = True
            Application.DoEvents()
        End Try
    End Sub

    ' Job 20: on a two-storey house with direct-entered areas, the 1階 floor-area table's roof row
    ' shows and deducts storey 1's own attic area (6 of 50), as its total and the calculation do;
    ' storey 2's attic area leaves the table as it is.
    <Fact>
    Public Sub ReportFloorAreaTableDeductsTheStoreysOwnAtticArea()
        MainWindow()
        Dim saved = {SharedState.Kaidate, SharedState.TyokuYukaMensekiChk, SharedState.YukamensekiKoryoChk, SharedState.YukaMaisu(1), SharedState.KoyauraSakujoMenseki(1), SharedState.TyokuYukaMenseki(1), SharedState.TyokuKoyaMenseki(1), SharedState.TyokuKoyaMenseki(2), SharedState.PLeft}
        SharedState.Kaidate = 1 : SharedState.TyokuYukaMensekiChk = True : SharedState.YukamensekiKoryoChk = False
        SharedState.YukaMaisu(1) = 0 : SharedState.KoyauraSakujoMenseki(1) = 6 : SharedState.TyokuYukaMenseki(1) = 50 : SharedState.PLeft = 15
        Dim table = Function(own As Single, above As Single) As String
                        SharedState.TyokuKoyaMenseki(1) = own : SharedState.TyokuKoyaMenseki(2) = above
                        Using page As New TaiChk6.insatu(), bmp As New Drawing.Bitmap(220, 100), g = Drawing.Graphics.FromImage(bmp)
                            g.Clear(Drawing.Color.White)
                            page.GetType().GetField("_sectionIndex", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(page, 1)
                            page.GetType().GetMethod("DrawFloorAreaTable", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(page, {g})
                            Return String.Concat(From y In Enumerable.Range(0, 100) From x In Enumerable.Range(0, 220) Select If(bmp.GetPixel(x, y).GetBrightness() < 0.5, "#", "."))
                        End Using
                    End Function
        Try
            Dim ink = table(6, 4)
            Assert.Equal(ink, table(6, 9))
            Assert.NotEqual(ink, table(9, 4))
        Finally
            SharedState.Kaidate = saved(0) : SharedState.TyokuYukaMensekiChk = saved(1) : SharedState.YukamensekiKoryoChk = saved(2)
            SharedState.YukaMaisu(1) = saved(3) : SharedState.KoyauraSakujoMenseki(1) = saved(4) : SharedState.TyokuYukaMenseki(1) = saved(5)
            SharedState.TyokuKoyaMenseki(1) = saved(6) : SharedState.TyokuKoyaMenseki(2) = saved(7) : SharedState.PLeft = saved(8)
        End Try
    End Sub

    <Fact>
    Public Sub VersionDialogShowsTheVersion()
        Dim main = MainWindow()
        Raise(main, "VersionMenuClick", main.バージョン情報ToolStripMenuItem)
        Dim v = Global.My.MyProject.Forms.Versionaa
        Assert.True(v.Visible)
        Assert.Equal(SharedState.VERSION & SharedState.VERSIONSUB, v.Labelバージョン.Text)
        Assert.False(main.Enabled)
        v.Close()
        Application.DoEvents()
        Assert.True(main.Enabled)
    End Sub

    <Fact>
    Public Sub HelpMenuOpensTheHelpWindow()
        Dim main = MainWindow()
        Raise(main, "HelpClick", main.ヘルプToolStripMenuItem1)
        Dim h = Global.My.MyProject.Forms.HelpForm
        Assert.True(h.Visible)
        Assert.True(SharedState.HelpFormChk)
        h.Close()
        Application.DoEvents()
        Assert.False(SharedState.HelpFormChk)
    End Sub

    <Fact>
    Public Sub SettingsAreSavedAndReadAtTheNextStart()
        Dim main = MainWindow()
        Raise(main, "OpenEnvironmentSettings", main.環境設定ToolStripMenuItem)
        Dim k = Global.My.MyProject.Forms.kankyo
        Assert.True(k.Visible)
        Dim grid = If(SharedState.DfGRIDReg = 1000, 910, 1000)
        k.Textグリッド寸法.Text = CStr(grid)
        Dim saveMethod = Not SharedState.FozonHenkoChk2
        k.Check保存方式変更.Checked = saveMethod
        k.ContinuousWallUnder900CheckBox.Checked = True
        k.RadioＮ値計算１.Checked = True
        Answer = DialogResult.Yes
        Try
            Raise(k, "SaveEnvironmentSettings", k.Button設定)
        Finally
            Answer = DialogResult.Cancel
        End Try
        Assert.False(k.Visible)
        ' Opened again, box 33 and the first N-value method show as saved.
        Raise(main, "OpenEnvironmentSettings", main.環境設定ToolStripMenuItem)
        k = Global.My.MyProject.Forms.kankyo
        Assert.True(k.ContinuousWallUnder900CheckBox.Checked)
        Assert.True(k.RadioＮ値計算１.Checked)
        k.Buttonキャンセル.PerformClick()
        Application.DoEvents()
        ' What maincad's Load does at the next start.
        SharedState.KankyoSettei(20) = ""
        SharedState.DfGRIDReg = 0
        SharedState.FozonHenkoChk2 = Not saveMethod
        Invoke(main, "LoadEnvironmentSettings")
        Invoke(main, "ApplyEnvironmentSettings")
        Assert.Equal(grid, SharedState.DfGRIDReg)
        Assert.Equal(saveMethod, SharedState.FozonHenkoChk2)
    End Sub

    <Fact>
    Public Sub StoreyHeightsAreRegisteredAndRecalled()
        Dim main = MainWindow()
        main.Radio平家建.Checked = True
        main.StoryHeightFirstFloorTextBox.Text = "2.85"
        main.BeamStoryHeightFirstFloorTextBox.Text = "2.7"
        main.NCorrectionFirstFloorTextBox.Text = "1"
        main.BeamSpanFirstFloorTextBox.Text = "2.895"
        Answer = DialogResult.Yes
        Try
            Raise(main, "SaveStoreyHeightDefaults", main.Button階高登録)
        Finally
            Answer = DialogResult.Cancel
        End Try
        SharedState.KankyoSettei(325) = ""
        Invoke(main, "LoadEnvironmentSettings")
        main.StoryHeightFirstFloorTextBox.Text = ""
        Invoke(main, "LoadStoreyHeightDefaults", main.Button階高登録呼出, EventArgs.Empty)
        Assert.Equal("2.850", main.StoryHeightFirstFloorTextBox.Text)
        Assert.Equal("2.895", main.BeamSpanFirstFloorTextBox.Text)
    End Sub

    ' 階高呼出 disables the tabs while its panel shows: what 階高設定 reads, and the way back, stand in it.
    <Fact>
    Public Sub StoreyHeightPanelHoldsTheBoxesItsButtonsRead()
        Dim main = MainWindow()
        main.Radio平家建.Checked = True
        main.StoryHeightFirstFloorTextBox.Text = ""
        Raise(main, "RefreshFloorHeights", main.Button階高呼出)
        Try
            Assert.False(main.TabControl1.Enabled)
            For Each c As Control In {main.StoryHeightFirstFloorTextBox, main.BeamStoryHeightFirstFloorTextBox, main.NCorrectionFirstFloorTextBox, main.BeamSpanFirstFloorTextBox, main.JointRank1TextBox, main.Button階高登録, main.Button階高設定戻る}
                Assert.True(c.Enabled AndAlso c.Visible, c.Name)
            Next
            ' An empty box takes the defaults: the beam span 2.895 stays as 階高設定 (answered No)
            ' puts it to be stored, and as 階高呼出 shows it again.
            main.Button階高設定.PerformClick()
            Assert.Equal("2.895", main.BeamSpanFirstFloorTextBox.Text)
            main.Button階高設定戻る.PerformClick()
            Assert.True(main.TabControl1.Enabled)
            Raise(main, "RefreshFloorHeights", main.Button階高呼出)
            Assert.Equal("2.895", main.BeamSpanFirstFloorTextBox.Text)
            main.Button階高設定戻る.PerformClick()
        Finally
            If Not main.TabControl1.Enabled Then Raise(main, "EnableMainControls")
        End Try
    End Sub

    ' 階高設定 with a storey height out of range (5 m) is refused, and the way back then leaves the
    ' heights and joint values stored before as they were.
    <Fact>
    Public Sub RefusedStoreyHeightsKeepTheStoredOnes()
        Dim main = MainWindow()
        main.Radio平家建.Checked = True
        Raise(main, "RefreshFloorHeights", main.Button階高呼出)
        Try
            main.StoryHeightFirstFloorTextBox.Text = "2.8"
            main.BeamStoryHeightFirstFloorTextBox.Text = "2.8"
            main.NCorrectionFirstFloorTextBox.Text = "1"
            main.BeamSpanFirstFloorTextBox.Text = "2.7"
            main.JointRank1TextBox.Text = "0.7"
            Answer = DialogResult.Yes
            main.Button階高設定.PerformClick()
            Raise(main, "RefreshFloorHeights", main.Button階高呼出)
            main.StoryHeightFirstFloorTextBox.Text = "5"
            main.Button階高設定.PerformClick()
            Assert.True(main.Panel階高設定.Visible)
            main.Button階高設定戻る.PerformClick()
            Assert.Equal({2.8F, 2.7F, 0.7F}, {CSng(SharedState.構造階高(1)), CSng(SharedState.構造横架(1)), CSng(SharedState.接合部KN(1))})
        Finally
            Answer = DialogResult.Cancel
            If Not main.TabControl1.Enabled Then Raise(main, "EnableMainControls")
        End Try
    End Sub

    ' 横架材間計算 on a one-storey house takes 0.105 off the beam-to-beam height (2.8 gives 2.695)
    ' whatever the second-storey box holds, and a height over 4 m is refused and writes nothing.
    <Fact>
    Public Sub BeamSpanButtonRefusesAHeightOutOfRange()
        Dim main = MainWindow()
        main.Radio平家建.Checked = True
        Raise(main, "RefreshFloorHeights", main.Button階高呼出)
        Try
            main.BeamStoryHeightFirstFloorTextBox.Text = "2.8"
            main.BeamStoryHeightSecondFloorTextBox.Text = ""
            main.BeamSpanFirstFloorTextBox.Text = ""
            main.Button横架材間計算.PerformClick()
            Assert.Equal(2.695, Val(main.BeamSpanFirstFloorTextBox.Text))
            main.BeamStoryHeightFirstFloorTextBox.Text = "4.5"
            main.Button横架材間計算.PerformClick()
            Assert.Equal(2.695, Val(main.BeamSpanFirstFloorTextBox.Text))
        Finally
            main.Button階高設定戻る.PerformClick()
        End Try
    End Sub

    <Fact>
    Public Sub DeletingTheSettingsRemovesTheFile()
        Dim main = MainWindow()
        Dim file = IO.Path.Combine(Folder, StructuralCalc.Messages.EnvironmentSettingFN())
        Raise(main, "OpenEnvironmentSettings", main.環境設定ToolStripMenuItem)
        Answer = DialogResult.Yes
        Try
            Raise(Global.My.MyProject.Forms.kankyo, "SaveEnvironmentSettings", Global.My.MyProject.Forms.kankyo.Button設定)
            Assert.True(IO.File.Exists(file))
            Raise(main, "DeleteEnvironmentSettingsClick", main.環境設定削除ToolStripMenuItem)
            Assert.False(IO.File.Exists(file))
        Finally
            Answer = DialogResult.Cancel
        End Try
    End Sub

    <Fact>
    Public Sub RoomNamesEditedAreSavedAndListed()
        Dim main = MainWindow()
        Raise(main, "BeginRoomNameEdit", main.室名リストの修正ToolStripMenuItem)
        Assert.True(main.Panel部屋名編集.Visible)
        Dim name = "試験室" & Now.Ticks Mod 1000
        main.Text部屋名編集.Text &= vbCrLf & name
        Answer = DialogResult.Yes
        Try
            Raise(main, "OnRoomNameOkClick", main.Button部屋名編集設定)
        Finally
            Answer = DialogResult.Cancel
        End Try
        Assert.False(main.Panel部屋名編集.Visible)
        ' The list is read back from the room list file, and shows while floors are drawn.
        Assert.Contains(name, main.List室名一覧.Items.Cast(Of Object).Select(Function(o) CStr(o)))
        Raise(main, "UpdateFormForMode", main.ToolStrip１階)
        main.RadioButton壁入力.Checked = True
        main.RadioButton床入力.Checked = True
        Application.DoEvents()
        Assert.True(main.List室名一覧.Visible)
    End Sub

    ' A room-name list emptied and saved in its editor opens again, with only the two entries
    ' the editor adds.
    <Fact>
    Public Sub EmptiedRoomNameListOpensAgain()
        Dim main = MainWindow()
        Dim file = SharedState.KihonFolder & "室名一覧.csv"
        Dim kept = IO.File.ReadAllBytes(file)
        Try
            Raise(main, "BeginRoomNameEdit", main.室名リストの修正ToolStripMenuItem)
            main.Text部屋名編集.Text = ""
            Answer = DialogResult.Yes
            Raise(main, "OnRoomNameOkClick", main.Button部屋名編集設定)
            Answer = DialogResult.Cancel
            Assert.Equal(0L, New IO.FileInfo(file).Length)
            Raise(main, "BeginRoomNameEdit", main.室名リストの修正ToolStripMenuItem)
            Assert.True(main.Panel部屋名編集.Visible)
            Assert.Equal("・部屋面積・吹き抜け", main.Text部屋名編集.Text)
        Finally
            Answer = DialogResult.Cancel
            IO.File.WriteAllBytes(file, kept)
            If main.Panel部屋名編集.Visible Then Raise(main, "OnRoomNameOkClick", main.Button部屋名編集戻る)
        End Try
    End Sub

    ' Job 26: a room-name list that can't be opened, held by another handle, leaves the room
    ' list of the attribute editor empty, and the editor opens.
    <Fact>
    Public Sub UnopenableRoomNameListLeavesTheEditorsListEmpty()
        Dim main = NewPlan()
        Dim held As New IO.FileStream(SharedState.KihonFolder & "室名一覧.csv", IO.FileMode.Open, IO.FileAccess.ReadWrite, IO.FileShare.None)
        Dim f = Global.My.MyProject.Forms.AttributeEditForm
        Try
            main.RadioButton床入力.Checked = True
            main.RadioButton数値入力.Checked = True
            Assert.True(f.Visible)
            Assert.Equal(0, f.Combo部屋名.Items.Count)
        Finally
            If f.Visible Then Raise(f, "OnApplyClicked", f.Button終了)
            held.Dispose()
            main.RadioButton壁入力.Checked = True
        End Try
    End Sub

    <Fact>
    Public Sub DxfFileIsReadUnderThePlan()
        Dim main = MainWindow()
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "h22-in.dxf")
        IO.File.WriteAllLines(file, {"  0", "SECTION", "  2", "ENTITIES", "  0", "LINE", "  8", "0", " 10", "100.0", " 20", "200.0", " 11", "3740.5", " 21", "200.0",
                                     "  0", "LINE", "  8", "0", " 10", "100.0", " 20", "200.0", " 11", "100.0", " 21", "2930.0", "  0", "ENDSEC", "  0", "EOF"})
        SharedState.AxisDisplay = 0
        SharedState.Kaisu = 1
        AnswerFileDialog(main.OpenFileDialog1, file)
        Raise(main, "OnOriginMenuClick", main.原点左下ToolStripMenuItem)
        Assert.Equal(2, SharedState.DxfData1count)
        Assert.Equal(3640.5, Math.Abs(SharedState.DxfData1(1, 3) - SharedState.DxfData1(1, 1)))
        Assert.Equal(2730.0, Math.Abs(SharedState.DxfData1(2, 4) - SharedState.DxfData1(2, 2)))
        Assert.True(main.バックデータ表示ToolStripMenuItem.Checked)
    End Sub

    ' A drawing in metres has text lower than one unit. The plan draws it at the smallest size,
    ' on its own floor and as the floor below of the next one.
    <Fact>
    Public Sub DxfTextLowerThanAUnitIsDrawnUnderThePlan()
        Dim main = MainWindow()
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "h22-text.dxf")
        IO.File.WriteAllLines(file, {"  0", "SECTION", "  2", "ENTITIES", "  0", "LINE", "  8", "0", " 10", "0.0", " 20", "0.0", " 11", "5.5", " 21", "0.0",
                                     "  0", "TEXT", "  8", "0", " 10", "1.0", " 20", "1.0", " 40", "0.3", "  1", "LDK", "  0", "ENDSEC", "  0", "EOF"})
        SharedState.AxisDisplay = 0
        SharedState.Kaisu = 1
        Dim mode = SharedState.WorkSentakuSyile
        Try
            AnswerFileDialog(main.OpenFileDialog1, file)
            Raise(main, "OnOriginMenuClick", main.原点左下ToolStripMenuItem)
            Assert.Equal(2, SharedState.DxfData1count)
            Assert.Equal(3.0, CDbl(SharedState.DxfData1(2, 0)))
            SharedState.WorkSentakuSyile = 1
            main.GamenSaihyoji()
            SharedState.Kaisu = 2
            main.RadioButton下階.Checked = True
            main.GamenSaihyoji()
        Finally
            SharedState.Kaisu = 1
            SharedState.WorkSentakuSyile = mode
            main.RadioButton当階.Checked = True
            IO.File.Delete(file)
        End Try
    End Sub

    ' Job 22: a drawing file 11 or more folders deep is refused, and the floor page keeps its edit,
    ' view and print menus as they were (edit and view stayed off).
    <Fact>
    Public Sub DeepDxfFileIsRefusedAndThePageKeepsItsMenus()
        Dim main = MainWindow()
        Raise(main, "UpdateFormForMode", main.ToolStrip１階)
        Dim folder = IO.Path.Combine(IO.Path.GetTempPath(), "h22-deep", "a", "b", "c", "d", "e", "f", "g", "h", "i", "j", "k")
        IO.Directory.CreateDirectory(folder)
        Dim file = IO.Path.Combine(folder, "in.dxf")
        IO.File.WriteAllLines(file, {"  0", "EOF"})
        Dim menus = Function() {main.編集ToolStripMenuItem.Enabled, main.表示ToolStripMenuItem.Enabled, main.表示２ToolStripMenuItem.Enabled, main.印刷ToolStripMenuItem.Enabled}
        Dim before = menus()
        Dim count = Messages.Count
        AnswerFileDialog(main.OpenFileDialog1, file)
        Raise(main, "OnOriginMenuClick", main.原点左下ToolStripMenuItem)
        Assert.True(Messages.Count > count)
        Assert.Equal(before, menus())
        Assert.True(main.Panel入力状態.Enabled And main.ToolStrip1.Enabled And main.main_bord.Enabled)
    End Sub

    <Fact>
    Public Sub DxfExportOfTheFloorIsReadBack()
        Dim main = MainWindow()
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "h22-out.dxf")
        ' A new building: the wall specs of an earlier one would add their sheet to the export.
        Answer = DialogResult.Yes
        Raise(main, "NewFileClick", main.ToolStrip新規作成)
        Answer = DialogResult.Cancel
        Dim saved = SharedState.LineCount
        Dim row(79) As Object
        For c = 0 To 79 : row(c) = SharedState.CadData(1, c) : Next
        Try
            SharedState.AxisDisplay = 0
            SharedState.Kaisu = 1
            SharedState.LineCount = 1
            SharedState.CadData(1, 0) = 2
            SharedState.CadData(1, 1) = 0 : SharedState.CadData(1, 2) = 0
            SharedState.CadData(1, 3) = 5460 : SharedState.CadData(1, 4) = 3640
            SharedState.CadData(1, 8) = 1
            If IO.File.Exists(file) Then IO.File.Delete(file)
            ' The dialog proposes the building's name as a DXF file, and it is taken as proposed.
            main.SaveFileDialog1.InitialDirectory = IO.Path.GetTempPath()
            main.SaveFileDialog1.FileName = IO.Path.ChangeExtension(file, ".ltc")
            AnswerFileDialog(main.SaveFileDialog1, Nothing)
            Raise(main, "ExportDxfClick", main.dxfExportCurrentFloorToolStripMenuItem)
            Assert.True(IO.File.Exists(file))
            ' Other DXF readers take the file: each pair starts with an integer group code, and the
            ' sections and the end are named as the format fixes.
            Dim dxf = IO.File.ReadAllLines(file)
            For i = 0 To dxf.Length - 1 Step 2
                Assert.True(Integer.TryParse(dxf(i), Nothing), dxf(i))
            Next
            Assert.Equal({"SECTION", "HEADER", "TABLES", "ENTITIES", "EOF"}, dxf.Where(Function(l, i) i Mod 2 = 1 AndAlso {"SECTION", "HEADER", "TABLES", "ENTITIES", "EOF"}.Contains(l)).Distinct())
            AnswerFileDialog(main.OpenFileDialog1, file)
            Raise(main, "OnOriginMenuClick", main.原点左下ToolStripMenuItem)
            Assert.Equal(1, SharedState.DxfData1count)
            Assert.Equal(5460.0, Math.Abs(SharedState.DxfData1(1, 3) - SharedState.DxfData1(1, 1)))
            Assert.Equal(3640.0, Math.Abs(SharedState.DxfData1(1, 4) - SharedState.DxfData1(1, 2)))
        Finally
            SharedState.LineCount = saved
            For c = 0 To 79 : SharedState.CadData(1, c) = row(c) : Next
            IO.File.Delete(file)
        End Try
    End Sub

    ' Job 23: the export of a floor draws the columns (通し柱, type 8) standing on that floor, not
    ' those of the floor above.
    <Fact>
    Public Sub DxfExportDrawsTheColumnsOfTheFloorOnly()
        Dim main = MainWindow()
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "h22-columns.dxf")
        Answer = DialogResult.Yes
        Raise(main, "NewFileClick", main.ToolStrip新規作成)
        Answer = DialogResult.Cancel
        Try
            SharedState.AxisDisplay = 0
            SharedState.Kaisu = 1
            SharedState.LineCount = 3
            Dim rows = {({2, 0, 0, 5460, 3640, 1}), ({8, 910, 910, 910, 910, 1}), ({8, 1820, 1820, 1820, 1820, 2})}
            For r = 1 To 3
                For c = 0 To 79 : SharedState.CadData(r, c) = 0 : Next
                For c = 0 To 4 : SharedState.CadData(r, c) = rows(r - 1)(c) : Next
                SharedState.CadData(r, 8) = rows(r - 1)(5)
            Next
            If IO.File.Exists(file) Then IO.File.Delete(file)
            main.SaveFileDialog1.InitialDirectory = IO.Path.GetTempPath()
            main.SaveFileDialog1.FileName = IO.Path.ChangeExtension(file, ".ltc")
            AnswerFileDialog(main.SaveFileDialog1, Nothing)
            Raise(main, "ExportDxfClick", main.dxfExportCurrentFloorToolStripMenuItem)
            Assert.Equal(1, IO.File.ReadAllLines(file).Count(Function(l) l = "CIRCLE"))
        Finally
            Answer = DialogResult.Yes
            Raise(main, "NewFileClick", main.ToolStrip新規作成)
            Answer = DialogResult.Cancel
            IO.File.Delete(file)
        End Try
    End Sub

End Class
