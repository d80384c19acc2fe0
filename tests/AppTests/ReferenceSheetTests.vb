Imports System.Reflection

' The reference sheets the main window opens (SankozuSansyo modes 1 and 100), the 4-split wall
' ratio areas, the storey-height reduction and the joint hardware list, on a plan drawn with the
' mouse: a 6370 x 4550 floor on storey 1 with walls along its top, left and half its bottom side.
Public Class ReferenceSheetTests

    Private Shared Sub ClickBoard(main As TaiChk6.maincad, x As Integer, y As Integer)
        main.GetType().GetMethod("HandleBoardMouseUp", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(main, {main.main_bord, New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)})
        Application.DoEvents()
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

    ' Job 15: 耐力壁配置確認 counts the corners of the storey: the bottom-right one has no wall,
    ' the top-right one a wall in one direction only. Storey 1 has no ratio of walls below.
    <Fact>
    Public Sub WallLayoutSheetCountsTheOpenCorners()
        Dim main = DrawnHouse()
        main.耐力壁配置確認ToolStripMenuItem.PerformClick()
        Application.DoEvents()
        Dim f = Sheet()
        Assert.Equal("1", f.Controls.Find("Label隅両率", True)(0).Text)
        Assert.Equal("1", f.Controls.Find("Label隅片率", True)(0).Text)
        Assert.Equal("SANSHO", f.Controls.Find("LabelＸ直下率", True)(0).Text)
        Assert.False(main.ToolStrip1.Enabled)
        CloseSheets()
        Assert.True(main.ToolStrip1.Enabled)
    End Sub

    ' Job 17: with every wall at the standard storey height there is nothing to reduce.
    <Fact>
    Public Sub StoreyHeightListReportsNoReducedWalls()
        Dim main = DrawnHouse()
        Messages.Clear()
        main.階高変更低減一覧ToolStripMenuItem.PerformClick()
        Application.DoEvents()
        Assert.Contains("KABE_TEIGEN_KEKKA_NONE", Messages)
    End Sub

    ' Job 18: 接合金物一覧 opens the joint result window over the drawn plan.
    <Fact>
    Public Sub JointHardwareListOpensTheJointResults()
        Dim main = DrawnHouse()
        Raise(main, "ShowJointHardwareList")
        Application.DoEvents()
        Assert.Contains(Application.OpenForms.Cast(Of Form), Function(f) f.Name = "SetugoKekka" AndAlso f.Visible)
        CloseSheets()
    End Sub

    ' Job 19: 床剛性一覧表 shows the floor specification table once; a second click while it is
    ' open does not open it again.
    <Fact>
    Public Sub FloorRigidityTableOpensOnce()
        Dim main = DrawnHouse()
        Raise(main, "ShowSankozuReference2")
        Application.DoEvents()
        Dim f = Sheet()
        Assert.True(f.Controls.Find("Group水平構面仕様", True)(0).Visible)
        Dim list As ListView = f.Controls.Find("ListView3", True)(0)
        Dim rows = list.Items.Count
        Assert.True(rows > 0)
        Assert.True(SharedState.SankoFormChk)
        Raise(main, "ShowSankozuReference2")
        Application.DoEvents()
        Assert.Equal(rows, list.Items.Count)
        CloseSheets()
        Assert.False(SharedState.SankoFormChk)
    End Sub

End Class
