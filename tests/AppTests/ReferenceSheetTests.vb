' The reference sheets the main window opens (SankozuSansyo modes 1 and 100), the storey-height
' reduction and the joint views and hardware list, on plans drawn with the mouse (DrawnHouse: a
' 6370 x 4550 floor on storey 1 with walls along its top, left and half its bottom side).
Public Class ReferenceSheetTests
    Implements IDisposable

    ' Each test ends with the message boxes answered by default (Cancel) again and no sheet open.
    Public Sub Dispose() Implements IDisposable.Dispose
        Answer = DialogResult.Cancel
        CloseSheets()
    End Sub

    Private Shared Function DrawnHouse() As TaiChk6.maincad
        Dim main = MainWindow()
        CloseSheets()
        main.新規作成ToolStripMenuItem.PerformClick()
        Raise(main, "UpdateFormForMode", main.ToolStrip１階)
        main.RadioButton床入力.Checked = True
        main.RadioButton四角床.Checked = True
        ClickBoard(main, 100, 100) : ClickBoard(main, 300, 250)
        main.RadioButton壁入力.Checked = True
        main.RadioButton壁01.Checked = True
        ClickBoard(main, 100, 100) : ClickBoard(main, 300, 100)
        ClickBoard(main, 100, 250) : ClickBoard(main, 200, 250)
        ClickBoard(main, 100, 100) : ClickBoard(main, 100, 250)
        Return main
    End Function

    Private Shared Sub CloseSheets()
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.Name = "SankozuSansyo" Or f.Name = "SetugoKekka" Then f.Close()
        Next
        Application.DoEvents()
    End Sub

    Private Shared Function Sheet() As Form
        Return Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Name = "SankozuSansyo" AndAlso f.Visible)
    End Function

    ' Job 13: with walls of spec A along the top, the left and half the bottom of the floor,
    ' 偏心充足計算 puts the centre of mass in the middle of the floor and the centre of rigidity on
    ' the left wall; 重心剛心の基点距離 measures both from the frame corners, and the eccentricity
    ' across Y takes the placement factor down to its floor.
    <Fact>
    Public Sub EccentricitySheetShowsTheCentresOfTheDrawnHouse()
        Dim main = DrawnHouse()
        Answer = DialogResult.OK
        Raise(main, "LoadWallSpecPanel", main.Button壁仕様Ａ)
        main.WallSpecCombo1.Text = "W1,1.0" : main.WallSpecCombo2.Text = "" : main.WallSpecCombo3.Text = "W3,0.5"
        Raise(main, "ApplyWallSpecChanges", main.Button壁仕設新設定)
        Raise(main, "UpdateFormForMode", main.ToolStrip１階)
        main.Check偏心充足計算.Checked = Not main.Check偏心充足計算.Checked
        Raise(main, "ShowReferenceDiagram")
        Dim f = Sheet()
        Dim list As ListView = f.Controls.Find("ListView1", True)(0)
        Assert.Equal(4, list.Items.Count)
        ' Centre of mass: the middle of the 6370 x 4550 floor at x -8645..-2275, y 910..5460.
        Assert.Equal(-5460.0, CDbl(SharedState.JusinX(1)))
        Assert.Equal(3185.0, CDbl(SharedState.JusinY(1)))
        Assert.Equal("3185|2275", list.Items(0).SubItems(2).Text & "|" & list.Items(0).SubItems(3).Text)
        Assert.Equal("-3185", list.Items(2).SubItems(2).Text)
        ' Centre of rigidity: the only Y wall is the left one, on the frame (the sums truncate to
        ' 1 mm); along Y the 6370 top wall and the 3185 bottom one put it about 2/3 of the way up.
        Assert.InRange(Val(list.Items(0).SubItems(4).Text), 0, 1)
        Assert.InRange(CDbl(SharedState.GosinYK(1)), 3940, 3950)
        Assert.InRange(Val(f.Controls.Find("Label重剛心差Ｘ方向", True)(0).Text), 3184, 3185)
        Assert.True(CDbl(SharedState.HensinRituYK(1)) > 0.6)
        Assert.Equal("0.45", main.Label評1階YD.Text)
        CloseSheets()
    End Sub

    ' A new building on storey 1 with wall spec A set from the three parts given.
    Private Shared Function NewHouse(spec1 As String, spec2 As String, spec3 As String) As TaiChk6.maincad
        Dim main = MainWindow()
        CloseSheets()
        Answer = DialogResult.Yes
        Raise(main, "NewFileClick", main.ToolStrip新規作成)
        Answer = DialogResult.OK
        Raise(main, "UpdateFormForMode", main.ToolStrip１階)
        Raise(main, "LoadWallSpecPanel", main.Button壁仕様Ａ)
        main.WallSpecCombo1.Text = spec1 : main.WallSpecCombo2.Text = spec2 : main.WallSpecCombo3.Text = spec3
        Raise(main, "ApplyWallSpecChanges", main.Button壁仕設新設定)
        main.RadioButtonグリッド.Checked = True
        Return main
    End Function

    ' Job 15: 直下壁柱 on storey 2 of a two-storey house. Storey 1: a 7280 x 5460 floor, walls along
    ' y 0 from x 0 to 3640 and along x 0, columns at (7280, 0) and (7280, 5460). Storey 2: walls
    ' along y 0 from x 0 to 7280 and along x 0 up to 2730, columns at (7280, 5460) and (3640, 5460).
    ' Half the X wall and all the Y wall stand on walls below, and 3 of the 5 points of storey 2 on
    ' a wall end or column. Storey 1 has two corners without walls and one with a wall one way.
    <Fact>
    Public Sub DirectBelowSheetShowsTheRatiosOfStorey2()
        Dim main = NewHouse("W1,1.0", "", "")
        main.Radio２階建.Checked = True
        main.RadioButton床入力.Checked = True
        main.RadioButton四角床.Checked = True
        Click(main, 0, 0) : Click(main, 7280, 5460)
        main.RadioButton壁入力.Checked = True
        main.RadioButton壁01.Checked = True
        Click(main, 0, 0) : Click(main, 3640, 0)
        Click(main, 0, 0) : Click(main, 0, 5460)
        main.RadioButton柱入力.Checked = True
        main.RadioButton単柱.Checked = True
        Click(main, 7280, 0) : Click(main, 7280, 5460)
        Raise(main, "UpdateFormForMode", main.ToolStrip２階)
        main.RadioButton柱入力.Checked = True
        Click(main, 7280, 5460) : Click(main, 3640, 5460)
        main.RadioButton壁入力.Checked = True
        Click(main, 0, 0) : Click(main, 7280, 0)
        Click(main, 0, 0) : Click(main, 0, 2730)
        main.直下壁柱ToolStripMenuItem.PerformClick()
        Application.DoEvents()
        Dim f = Sheet()
        Dim text = Function(name As String) f.Controls.Find(name, True)(0).Text
        Assert.Equal({"0.50", "1.00", "0.60"}, {text("LabelＸ直下率"), text("LabelＹ直下率"), text("Label柱直下率")})
        ' Every ratio and judgement lies inside its group, where it can be read.
        Dim group = f.Controls.Find("Group直下率", True)(0)
        Assert.All({"LabelＹ直下率判定", "Label柱直下率判定", "Label柱直下率"}, Sub(n) Assert.True(group.ClientRectangle.Contains(f.Controls.Find(n, True)(0).Bounds), n))
        Assert.False(main.ToolStrip1.Enabled)
        CType(f.Controls.Find("Radio１階", True)(0), RadioButton).Checked = True
        Assert.Equal({"2", "1"}, {text("Label隅両率"), text("Label隅片率")})
        CloseSheets()
        Assert.True(main.ToolStrip1.Enabled)
    End Sub

    ' Job 15: 耐力壁配置確認 on a 7280 x 5460 floor with walls along y 0 from x 0 to 3640 and along
    ' x 0, moved (全ＤＡＴＡ) by 0.2 and then by 0.4 both ways: the sums, such as 0.6000000000000001,
    ' lose their last bits when read back from the corner lists, yet the corners are still found,
    ' two without walls and one with a wall one way.
    <Fact>
    Public Sub CornersAreFoundAfterTwoOriginMoves()
        Dim main = NewHouse("W1,1.0", "", "")
        main.RadioButton床入力.Checked = True
        main.RadioButton四角床.Checked = True
        Click(main, 0, 0) : Click(main, 7280, 5460)
        main.RadioButton壁入力.Checked = True
        main.RadioButton壁01.Checked = True
        Click(main, 0, 0) : Click(main, 3640, 0)
        Click(main, 0, 0) : Click(main, 0, 5460)
        For Each d In {"0.2", "0.4"}
            Raise(main, "OpenAttributeEditor", main.全ＤＡＴＡToolStripMenuItem)
            Dim z = Global.My.MyProject.Forms.zokuseihensyu1
            z.Text移動Ｘ.Text = d : z.Text移動Ｙ.Text = d
            Answer = DialogResult.Yes
            Raise(z, "基準点情報変更_Click", z.ButtonＯＫ)
            Answer = DialogResult.OK
        Next
        main.耐力壁配置確認ToolStripMenuItem.PerformClick()
        Application.DoEvents()
        Assert.Equal({2, 1}, {CInt(SharedState.SumiKadoKasyo0(1)), CInt(SharedState.SumiKadoKasyo1(1))})
        CloseSheets()
    End Sub

    ' Job 17: 階高変更低減 with storey 1 at 3.6 m. Spec A is 1.0 plus the third brace of the shipped
    ' list (3.0, joint option 4: factor 1), whose name carries the marker (maincad's MSG72) that
    ' makes the whole brace part reducible and the brace-size marker (Messages.ivn) that ApplyFormInputs keeps
    ' that part by; 壁仕変 keeps it.
    ' The 910 wall is short for the height (3.5 x 0.91 / 3.6 = 0.88): its 3.0 becomes 2.6 and its
    ' strength 4.0 becomes 3.6. The 3640 wall keeps its strength and gets no row.
    <Fact>
    Public Sub StoreyHeightListShowsTheReducedWall()
        Dim braces = IO.File.ReadAllLines(IO.Path.Combine(IO.Path.GetDirectoryName(GetType(TaiChk6.maincad).Assembly.Location), "nwb"))
        Dim main = NewHouse("W1,1.0", "", "")
        Raise(main, "LoadWallSpecPanel", main.Button壁仕様Ａ)
        main.WallSpecCombo2.Text = braces(2)
        main.WallSettingRadio.Checked = True
        Raise(main, "ApplyWallSpecChanges", main.Button壁仕設新設定)
        ' 壁仕変 keeps the brace part by the same marker (Messages.jnp).
        Raise(main, "ShowWallSpec", main.WallCorrectionAButton)
        Raise(main, "SaveWallSpec", main.Button壁仕変設定)
        main.RadioButton壁入力.Checked = True
        main.RadioButton壁01.Checked = True
        Click(main, 0, 0) : Click(main, 910, 0)
        Click(main, 0, 0) : Click(main, 0, 3640)
        main.BeamStoryHeightFirstFloorTextBox.Text = "3.6"
        Answer = DialogResult.Yes
        main.階高変更低減ToolStripMenuItem.PerformClick()
        Application.DoEvents()
        Answer = DialogResult.OK
        Dim f = Application.OpenForms.Cast(Of Form).First(Function(g) g.Name = "SetugoKekka" AndAlso g.Visible)
        Dim rows = CType(f.Controls.Find("ListBox4", True)(0), ListBox).Items
        Assert.Equal(1, rows.Count)
        Dim cols = rows(0).ToString().Split(","c)
        ' Columns 7 to 10 and 21 of the row: height, ratio, base before and after, total strength.
        Assert.Equal({"3.6", "0.88", "3", "2.6", "3.6"}, {cols(6), cols(7), cols(8), cols(9), cols(20)})
        Assert.Equal(3.6, CDbl(SharedState.CadData(1, 40)))
        CloseSheets()
    End Sub

    ' The same on storey 2 under 精密診断, with spec A's second-stage part 300 and a wall drawn
    ' diagonally from (0, 0) to (455, 910), 1017 long (3.5 x 1.017 / 3.6 = 0.98), whose outer
    ' face covers its whole clear height (2.795 of 2.795): the face reduces nothing, so the row
    ' keeps the length in metres, no clear height, and the table's 300 as the second-stage face.
    <Fact>
    Public Sub StoreyHeightListOfStorey2KeepsTheDiagonalWallAndItsFullFace()
        Dim braces = IO.File.ReadAllLines(IO.Path.Combine(IO.Path.GetDirectoryName(GetType(TaiChk6.maincad).Assembly.Location), "nwb"))
        Dim main = NewHouse("W1,1.0", "", "")
        SharedState.TaiShindan = 2
        Raise(main, "LoadWallSpecPanel", main.Button壁仕様Ａ)
        main.WallSpecCombo1.Text = "W1,1.0,300"
        main.WallSpecCombo2.Text = braces(2)
        main.WallSettingRadio.Checked = True
        Raise(main, "ApplyWallSpecChanges", main.Button壁仕設新設定)
        Raise(main, "ShowWallSpec", main.WallCorrectionAButton)
        Raise(main, "SaveWallSpec", main.Button壁仕変設定)
        main.Radio２階建.Checked = True
        Raise(main, "UpdateFormForMode", main.ToolStrip２階)
        main.RadioButton壁入力.Checked = True
        main.RadioButton壁01.Checked = True
        Click(main, 0, 0) : Click(main, 455, 910)
        main.BeamStoryHeightSecondFloorTextBox.Text = "3.6"
        SharedState.CadData(1, 32) = 2.795 : SharedState.CadData(1, 35) = 2.795
        Answer = DialogResult.Yes
        main.階高変更低減ToolStripMenuItem.PerformClick()
        Application.DoEvents()
        Answer = DialogResult.OK
        Assert.Equal(1, SharedState.KabeTeigen2Count)
        ' Columns 6, 8, 25 and 29 of the row: length, ratio, clear height, second-stage face.
        Assert.Equal({1.017, 0.98, 0, 300}, {Val(SharedState.KabeTeigen2(1, 6)), Val(SharedState.KabeTeigen2(1, 8)), Val(SharedState.KabeTeigen2(1, 25)), Val(SharedState.KabeTeigen2(1, 29))})
        CloseSheets()
    End Sub

    ' Job 18: on storey 2 of a two-storey house, a 3640 x 2730 floor, walls of spec A (10.0) along
    ' y 0 from x 0 to 1820 and along x 0, a column at (3640, 0), and the grid axes built from the
    ' walls. The X frame of axis 1 (y 0) has joints at x 0, 1820 and 3640: the wall rates 10 x
    ' joint factor 1 (略算偏心1's table at 10) / 1.96 = 5.1 on one side of the first two, so N =
    ' 5.1 x 0.5 - 0.6 = 1.95 there on storey 2 (symbol 6, N 1.8 to 2.8) and -0.6 at the column
    ' (symbol 0), and 2.55 - 1 = 1.55 on storey 1. 接合金物一覧 puts the symbols in the
    ' whole-building table and counts them.
    <Fact>
    Public Sub JointViewsShowNValuesAndHardware()
        Dim main = NewHouse("W1,6.0", "", "W3,4.0")
        main.Radio２階建.Checked = True
        Raise(main, "UpdateFormForMode", main.ToolStrip２階)
        main.RadioButton床入力.Checked = True
        main.RadioButton四角床.Checked = True
        Click(main, 0, 0) : Click(main, 3640, 2730)
        main.RadioButton柱入力.Checked = True
        main.RadioButton単柱.Checked = True
        Click(main, 3640, 0)
        main.RadioButton壁入力.Checked = True
        main.RadioButton壁01.Checked = True
        Click(main, 0, 0) : Click(main, 1820, 0)
        Click(main, 0, 0) : Click(main, 0, 2730)
        Answer = DialogResult.Yes
        Raise(main, "RebuildSinDataClick", main.通り芯一括作成ToolStripMenuItem)
        Answer = DialogResult.OK
        Raise(main, "UpdateFormForMode", main.ToolStripＸ方向軸組)
        Dim k = SharedState.KenkokuSetugo1, k2 = SharedState.KenkokuSetugo2
        Assert.Equal(3, SharedState.KenkokuSetugoCount)
        ' The joints run left to right, though the column was drawn first.
        Assert.Equal({0.0, 1820.0, 3640.0}, {CDbl(k2(1, 1)), CDbl(k2(2, 1)), CDbl(k2(3, 1))})
        ' The Double difference 2.55 - 0.6 lies just below 1.95.
        Assert.Equal({5.1, 1.95, 1.55, 1.55, -1}, {Math.Round(CDbl(k2(1, 2)), 2), Math.Round(CDbl(k2(1, 12)), 2), Math.Round(CDbl(k(1, 12)), 2), Math.Round(CDbl(k(2, 12)), 2), CDbl(k(3, 12))})
        Dim symbol6 = SharedState.KanaITIRAN(0, 6)
        Assert.Equal(symbol6, k2(1, 13))
        Raise(main, "UpdateFormForMode", main.ToolStrip２階)
        Raise(main, "ShowJointHardwareList")
        ' Row x 0 (axis t1), column y 0 (axis u1) of the table; three wall joints carry symbol 6, the
        ' column symbol 0.
        Assert.Equal({"t1", "u1"}, {SharedState.Table3Result2(2, 1), SharedState.Table3Result2(1, 3)})
        Assert.Equal(symbol6, SharedState.Table3Result2(2, 3))
        Assert.Equal({3, 1}, {CInt(SharedState.KanaITIRAN(2, 6)), CInt(SharedState.KanaITIRAN(2, 0))})
        CloseSheets()
        ' 金物数量一覧 with 接合部仕様 ticked counts only the joints of spec code 1: the three walls'.
        Dim spec = main.接合部仕様ToolStripMenuItem.Checked
        main.接合部仕様ToolStripMenuItem.Checked = True
        Try
            Raise(main, "OnFittingViewChanged", main.金物数量一覧ToolStripMenuItem)
            Assert.True(Global.My.MyProject.Forms.kankyo.Visible)
            Assert.Equal({3, 0}, {CInt(SharedState.KanaITIRAN(2, 6)), CInt(SharedState.KanaITIRAN(2, 0))})
        Finally
            main.接合部仕様ToolStripMenuItem.Checked = spec
            Global.My.MyProject.Forms.kankyo.Close()
        End Try
    End Sub

    ' Job 18 with the plan unsaved: each frame view reminds five times, and the sixth visit is
    ' refused. The floor view then stays, so neither the view code nor the button says X or Y.
    <Fact>
    Public Sub SixthUnsavedFrameVisitLeavesTheFloorView()
        Dim main = DiagnosisTests.BuildHouse()
        Answer = DialogResult.Yes
        Raise(main, "RebuildSinDataClick", main.通り芯一括作成ToolStripMenuItem)
        Answer = DialogResult.OK
        For Each view In {main.ToolStripＸ方向軸組, main.YAxisFrameButton}
            For visit = 1 To 6
                Raise(main, "UpdateFormForMode", main.ToolStrip１階)
                Raise(main, "UpdateFormForMode", view)
            Next
            Assert.Equal(StructuralCalc.Messages.SaveRequiredMessage(), Messages.Last())
            Assert.Equal(0, SharedState.AxisDisplay)
            Assert.False(view.Checked)
        Next
        Raise(main, "UpdateFormForMode", main.ToolStrip１階)
    End Sub

    ' Storey 2 of a two-storey house: a 3640 x 2730 floor, walls of spec A along y 0 (x 0 to 1820)
    ' and along x 0, the grid axes built from them, and 接合金物一覧 opened.
    Private Shared Function StoreyTwoJointHouse() As TaiChk6.maincad
        Dim main = NewHouse("W1,6.0", "", "W3,4.0")
        main.Radio２階建.Checked = True
        Raise(main, "UpdateFormForMode", main.ToolStrip２階)
        main.RadioButton床入力.Checked = True
        main.RadioButton四角床.Checked = True
        Click(main, 0, 0) : Click(main, 3640, 2730)
        main.RadioButton壁入力.Checked = True
        main.RadioButton壁01.Checked = True
        Click(main, 0, 0) : Click(main, 1820, 0)
        Click(main, 0, 0) : Click(main, 0, 2730)
        Answer = DialogResult.Yes
        Raise(main, "RebuildSinDataClick", main.通り芯一括作成ToolStripMenuItem)
        Answer = DialogResult.OK
        Raise(main, "ShowJointHardwareList")
        Return main
    End Function

    ' Job 18: the joint table keeps the N values it shows. In the house above (walls only), the
    ' wall joints of storey 2 store 5.1 x 0.5 = 2.55; drawing the table for storey 1 and then for
    ' storey 2 leaves 2.55 there, for the plan and the print that read it later.
    <Fact>
    Public Sub JointTableKeepsItsNValuesOnRedraw()
        StoreyTwoJointHouse()
        Dim f = Application.OpenForms.Cast(Of Form).First(Function(g) g.Name = "SetugoKekka" AndAlso g.Visible)
        CType(f.Controls.Find("Radio２階", True)(0), RadioButton).PerformClick()
        Application.DoEvents()
        Assert.Equal(2.55, CDbl(SharedState.SetugoKekka2(2, 3)))
        CloseSheets()
    End Sub

    ' Job 18 on a diagonal axis, as a file that holds one gives it: a one-storey plan with a wall
    ' from (0, 0) to (3640, 1820) and the diagonal axis along it. 斜め軸組 draws a single table, so
    ' its fourth row (rules at y 81 and 101, text centred on 91 from x 17) carries the
    ' single-table label ivt(), as the X and Y frames do, and not the two-table label iwh().
    <Fact>
    Public Sub DiagonalFrameLabelsItsSingleTable()
        Dim main = NewHouse("W1,1.0", "", "")
        main.RadioButton壁入力.Checked = True
        main.RadioButton壁01.Checked = True
        Click(main, 0, 0) : Click(main, 3640, 1820)
        Dim axis = {3.0, 0, 0, 3640, 1820}
        For c = 0 To 4
            SharedState.NanameSinData(1, c) = axis(c)
        Next
        SharedState.NanameSinCount = 1
        Try
            Raise(main, "UpdateFormForMode", main.ToolStrip斜め軸組)
            Assert.Equal(3, SharedState.AxisDisplay)
            Dim shown = CType(main.ShigutiSubBord.Image, Drawing.Bitmap)
            Dim expected As New Drawing.Bitmap(shown.Width, shown.Height)
            Using g = Drawing.Graphics.FromImage(expected), font As New Drawing.Font(StructuralCalc.Messages.ә(), 9, Drawing.FontStyle.Regular), sf As New Drawing.StringFormat
                g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAliasGridFit
                Dim size = g.MeasureString(StructuralCalc.Messages.ivt(), font, 1000, sf)
                g.DrawString(StructuralCalc.Messages.ivt(), font, Drawing.Brushes.Black, 17, 91 - Int(size.Height / 2))
            End Using
            For y = 82 To 100
                For x = 11 To 99
                    Assert.Equal(expected.GetPixel(x, y), shown.GetPixel(x, y))
                Next
            Next
        Finally
            Raise(main, "UpdateFormForMode", main.ToolStrip１階)
            SharedState.NanameSinCount = 0
        End Try
    End Sub

    ' Job 7 on the joint tables: 原点移動 of all the data (全ＤＡＴＡ, on storey 2) by 910, -455
    ' moves the axes of the storey-1 and storey-2 tables once each.
    <Fact>
    Public Sub OriginMoveShiftsBothJointTablesOnce()
        Dim main = StoreyTwoJointHouse()
        CloseSheets()
        Dim t1 = SharedState.Table3Result1, t2 = SharedState.Table3Result2
        Dim x = Val(t2(2, 0)), y = Val(t2(0, 2))
        Raise(main, "OpenAttributeEditor", main.全ＤＡＴＡToolStripMenuItem)
        Dim z = Global.My.MyProject.Forms.zokuseihensyu1
        z.Text移動Ｘ.Text = "910" : z.Text移動Ｙ.Text = "-455"
        Answer = DialogResult.Yes
        Raise(z, "基準点情報変更_Click", z.ButtonＯＫ)
        Answer = DialogResult.Cancel
        Assert.Equal({x + 910, x + 910, y - 455, y - 455}, {Val(t1(2, 0)), Val(t2(2, 0)), Val(t1(0, 2)), Val(t2(0, 2))})
    End Sub

    ' Job 6: 通芯任意一括 takes a name in letters for every axis of both grids (an unnamed axis
    ' holds the number 0), and 設定 gives each axis its name.
    <Fact>
    Public Sub AxisNamesTakeLetters()
        Dim main = NewHouse("W1,1.0", "", "")
        main.RadioButton壁入力.Checked = True
        main.RadioButton壁01.Checked = True
        Click(main, 0, 0) : Click(main, 3640, 0)
        Click(main, 0, 2730) : Click(main, 3640, 2730)
        Click(main, 0, 0) : Click(main, 0, 2730)
        Answer = DialogResult.Yes
        Raise(main, "RebuildSinDataClick", main.通り芯一括作成ToolStripMenuItem)
        Raise(main, "OpenReferenceDiagram", main.通芯任意一括ToolStripMenuItem)
        Dim f = Global.My.MyProject.Forms.SankozuSansyo
        Dim names As New List(Of String)
        For Each g In {f.DataGridViewFreeX, f.DataGridViewFreeY}
            For Each r As DataGridViewRow In g.Rows
                names.Add("N" & names.Count)
                g.CurrentCell = r.Cells(1)
                g.BeginEdit(True)
                g.EditingControl.Text = names.Last
                Assert.True(g.EndEdit())
            Next
        Next
        Raise(f, "ProcessSankozuAndClose", f.Button設定)
        Assert.Equal(3, names.Count)
        Assert.Equal(names, Enumerable.Range(1, SharedState.SinCount).Select(Function(i) CStr(SharedState.SinData(i, 18))).OrderBy(Function(n) n))
    End Sub

    ' Job 19: 床剛性一覧表 shows the floor specification table once; a second click while it is
    ' open does not open it again. It sits in the 表示 menu with the other floor-rigidity items
    ' (表示２ shows only with joint hardware).
    <Fact>
    Public Sub FloorRigidityTableOpensOnce()
        Dim main = DrawnHouse()
        Assert.Same(main.表示ToolStripMenuItem, main.床剛性一覧表ToolStripMenuItem.OwnerItem)
        Raise(main, "ShowFloorRigidityTable")
        Application.DoEvents()
        Dim f = Sheet()
        Assert.True(f.Controls.Find("Group水平構面仕様", True)(0).Visible)
        Dim list As ListView = f.Controls.Find("ListView3", True)(0)
        Dim rows = list.Items.Count
        Assert.True(rows > 0)
        Assert.True(SharedState.SankoFormChk)
        Raise(main, "ShowFloorRigidityTable")
        Application.DoEvents()
        Assert.Equal(rows, list.Items.Count)
        CloseSheets()
        Assert.False(SharedState.SankoFormChk)
    End Sub

    ' Job 10 (報告書記入): the survey year chosen with the era list gives its western year, and
    ' 築年数 takes the completion year from it.
    <Fact>
    Public Sub SurveySheetComputesTheBuildingAge()
        Dim main = MainWindow()
        Raise(main, "HandleReferenceDrawingOpen", main.Button報告書記入)
        Dim f = Global.My.MyProject.Forms.SankozuSansyo
        Try
            f.Combo調査年.SelectedIndex = 1
            f.Text調査年.Text = "5"
            f.Radio調査竣工昭和.Checked = True
            f.Text調査竣工年.Text = "60"
            Raise(f, "ComputeBuildingAge", f.Button築年数)
            Assert.Equal(2023 - 1985, Val(f.Text調査竣工築年.Text))
        Finally
            CloseSheets()
        End Try
    End Sub

    ' Job 10 (報告書記入): a completion year typed and then cleared leaves no western year, also
    ' when another era is chosen afterwards, and 築年数 then takes none (the era's base year, 1925
    ' for 昭和, stayed and gave 98 years).
    <Fact>
    Public Sub SurveySheetClearedCompletionYearGivesNoAge()
        Dim main = MainWindow()
        Raise(main, "HandleReferenceDrawingOpen", main.Button報告書記入)
        Dim f = Global.My.MyProject.Forms.SankozuSansyo
        Try
            f.Combo調査年.SelectedIndex = 1
            f.Text調査年.Text = "5"
            f.Radio調査竣工昭和.Checked = True
            f.Text調査竣工年.Text = "60"
            f.Text調査竣工築年.Text = ""
            f.Text調査竣工年.Text = ""
            Assert.Equal("", f.Label調査竣工西暦年.Text)
            f.Radio調査竣工平成.Checked = True
            Assert.Equal("", f.Label調査竣工西暦年.Text)
            Raise(f, "ComputeBuildingAge", f.Button築年数)
            Assert.Equal("", f.Text調査竣工築年.Text)
        Finally
            CloseSheets()
        End Try
    End Sub

    ' Job 10 (報告書記入): no check box or radio on the sheet's pages reaches over a neighbour's box, as
    ' the 老朽 page's AgedStorageCheck40 did over AgedStorageCheck30's (a click there ticked 40).
    <Fact>
    Public Sub SurveySheetChoicesLeaveTheirNeighboursFree()
        Dim main = MainWindow()
        Raise(main, "HandleReferenceDrawingOpen", main.Button報告書記入)
        Dim f = Global.My.MyProject.Forms.SankozuSansyo
        Try
            Dim todo As New List(Of Control) From {f.TabControl1}
            While todo.Count > 0
                Dim c = todo(0) : todo.RemoveAt(0)
                todo.AddRange(c.Controls.Cast(Of Control))
                If TypeOf c Is CheckBox OrElse TypeOf c Is RadioButton Then
                    Dim hit = c.Parent.Controls.Cast(Of Control).Where(Function(o) o IsNot c AndAlso TypeOf o IsNot Microsoft.VisualBasic.PowerPacks.ShapeContainer AndAlso o.Bounds.IntersectsWith(c.Bounds))
                    Assert.Equal("", String.Join(" ", hit.Select(Function(o) c.Name & "/" & o.Name)))
                End If
            End While
        Finally
            CloseSheets()
        End Try
    End Sub

End Class
