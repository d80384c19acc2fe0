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

    ' Job 13: after 偏心充足計算, 重心剛心の基点距離 shows the centres measured from the four frame
    ' corners of the drawn floor.
    <Fact>
    Public Sub EccentricitySheetMeasuresTheCentresFromTheFloorCorners()
        Dim main = DrawnHouse()
        main.Check偏心充足計算.Checked = Not main.Check偏心充足計算.Checked
        Raise(main, "ShowReferenceDiagram")
        Dim list As ListView = Sheet().Controls.Find("ListView1", True)(0)
        Assert.Equal(4, list.Items.Count)
        Assert.Equal(-8645.0, CDbl(SharedState.MaxWidthX1(1)))
        Assert.Equal(-2275.0, CDbl(SharedState.MaxWidthX2(1)))
        Assert.Equal(8645 + Val(SharedState.JusinX(1)), Val(list.Items(0).SubItems(2).Text))
        Assert.Equal(2275 + Val(SharedState.JusinX(1)), Val(list.Items(2).SubItems(2).Text))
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
