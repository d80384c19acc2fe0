' Job 5: the drawing tools of the other input modes (部屋線消去, 床剛性, 面積/壁長ライン,
' 小屋裏物置, 梁 of 伝統構法, 境界線), driven through the board's own mouse handlers.
Public Class DrawToolsTests

    Private Shared Function Vals(ParamArray v() As Object) As Double()
        Return v.Select(Function(o) CDbl(o)).ToArray()
    End Function

    <Fact>
    Public Sub RoomLineEraseDrawsARoomLineThatUndoTakesBack()
        Dim main = NewPlan()
        main.RadioButton部屋線消去.Checked = True
        Assert.True(main.RadioButton補助線.Checked)
        Click(main, -1820, 910) : Click(main, 1820, 910)
        Assert.Equal(1, SharedState.LineCount)
        Assert.Equal({11.0, -1820, 910, 1820, 910}, Row(1))
        Raise(main, "UndoMenuClick")
        Assert.Equal(0, SharedState.LineCount)
    End Sub

    <Fact>
    Public Sub FloorRigidityPolygonClosesOnItsFirstVertexAndBraceIsPlaced()
        Dim main = NewPlan()
        main.RadioButton床剛性.Checked = True
        main.RadioButton多角入力.Checked = True
        Click(main, 0, 0) : Click(main, 3640, 0) : Click(main, 3640, 2730) : Click(main, 0, 2730)
        Assert.Equal(0, SharedState.LineCount)
        Click(main, 0, 0)
        Assert.Equal(4, SharedState.LineCount)
        Assert.Equal(1, SharedState.YukaGoseiCount)
        Assert.Equal({13.0, 3640, 2730, 0, 2730}, Row(3))
        Assert.Equal(1, SharedState.CadData(4, 9))
        ' The floor spec 1 (ratio 2) and the area in m2, which the ratio check reads.
        Assert.Equal(Vals(1, 2, 9.94), Vals(SharedState.CadData(4, 10), SharedState.CadData(4, 6), SharedState.CadData(4, 11)))
        main.GetType().GetMethod("ResetAndCalculateRatios", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(main, Nothing)
        Assert.Equal(2 * 9.94, SharedState.Yukabairitu(1, 0), 2)
        ' 火打 opens OffsetBord with the corner and offset; each click adds the brace it shows.
        main.RadioButton火打.Checked = True
        Dim f = Global.My.MyProject.Forms.OffsetBord
        f.DiagonalXBox.Text = "0" : f.DiagonalYBox.Text = "0"
        SharedState.HiutiNO = 0
        Click(main, 0, 0)
        f.Close()
        Application.DoEvents()
        Assert.Equal({12.0, 153, 747, 747, 153}, Row(5))
    End Sub

    ' 火打: the offsets typed in OffsetBord are kept when it is closed, and it opens again on both
    ' (the X box's redraw read the Y box while still empty and zeroed the kept Y offset).
    <Fact>
    Public Sub BraceOffsetsComeBackWhenTheBraceToolOpensAgain()
        Dim main = NewPlan()
        main.RadioButton床剛性.Checked = True
        main.RadioButton火打.Checked = True
        Dim f = Global.My.MyProject.Forms.OffsetBord
        f.DiagonalXBox.Text = "100" : f.DiagonalYBox.Text = "200"
        Raise(f, "火打テンキー_Click", f.Button火打キャンセル)
        Assert.False(f.Visible)
        main.RadioButton床剛性.Checked = True
        main.RadioButton火打.Checked = True
        f = Global.My.MyProject.Forms.OffsetBord
        Try
            Assert.Equal({100.0, 200.0}, {Val(f.DiagonalXBox.Text), Val(f.DiagonalYBox.Text)})
            Assert.Equal(200.0, CDbl(SharedState.OsetHiuti(1)))
        Finally
            f.DiagonalXBox.Text = "0" : f.DiagonalYBox.Text = "0"
            f.Close()
            Application.DoEvents()
        End Try
    End Sub

    ' An area-line polygon becomes an area group of its kind. 戻る takes back the polygons, the last
    ' group first, and is off once none is left (it looked at the empty row past the last one, so
    ' nothing was taken back).
    <Fact>
    Public Sub AreaLinePolygonBecomesAnAreaGroupThatUndoTakesBack()
        Dim main = NewPlan()
        main.RadioButton面積ライン.Checked = True
        main.RadioButtonバルライン.Checked = True
        Dim before = SharedState.MensekiCount
        Click(main, 0, 0) : Click(main, 2730, 0) : Click(main, 0, 1820) : Click(main, 0, 0)
        Assert.Equal(before + 3, SharedState.MensekiCount)
        Dim r = before + 1
        Assert.Equal({1.0, 2730, 0, 0, 1820, 2, SharedState.KobetuMensekiCount},
                     Vals(SharedState.MensekiData(r, 0), SharedState.MensekiData(r, 1), SharedState.MensekiData(r, 2), SharedState.MensekiData(r, 4), SharedState.MensekiData(r, 5), SharedState.MensekiData(r, 7), SharedState.MensekiData(r, 8)))
        Click(main, 0, 3640) : Click(main, 2730, 3640) : Click(main, 0, 5460) : Click(main, 0, 3640)
        Assert.Equal({6, 2}, {SharedState.MensekiCount, SharedState.KobetuMensekiCount})
        Raise(main, "UndoMenuClick")
        Assert.Equal({3, 1}, {SharedState.MensekiCount, SharedState.KobetuMensekiCount})
        Assert.Equal(Vals(1, 2730, 0, 0, 1820), Vals(SharedState.MensekiData(1, 8), SharedState.MensekiData(1, 1), SharedState.MensekiData(1, 2), SharedState.MensekiData(1, 4), SharedState.MensekiData(1, 5)))
        Assert.True(main.ToolStrip戻る.Enabled)
        Raise(main, "UndoMenuClick")
        Assert.Equal(0, SharedState.KobetuMensekiCount)
        Assert.False(main.ToolStrip戻る.Enabled Or main.戻るToolStripMenuItem.Enabled)
    End Sub

    <Fact>
    Public Sub WallLengthLineIsAddedAsOuterWall()
        Dim main = NewPlan()
        main.RadioButton壁長ライン.Checked = True
        main.RadioButton外壁ライン.Checked = True
        Dim before = SharedState.KabetyoCount
        Click(main, 0, 0) : Click(main, 4550, 0)
        Assert.Equal(before + 1, SharedState.KabetyoCount)
        Assert.Equal({1.0, 0, 0, 4550, 0, 1},
                     Vals(SharedState.KabetyoData(before, 0), SharedState.KabetyoData(before, 1), SharedState.KabetyoData(before, 2), SharedState.KabetyoData(before, 4), SharedState.KabetyoData(before, 5), SharedState.KabetyoData(before, 7)))
    End Sub

    <Fact>
    Public Sub AtticRectangleAndBoundaryFrameTakeTwoCorners()
        Dim main = NewPlan()
        main.RadioButton小屋裏物置.Checked = True
        main.RadioButton四角床.Checked = True
        Click(main, 0, 0) : Click(main, 1820, 910)
        Assert.Equal(4, SharedState.LineCount)
        Assert.All(Enumerable.Range(1, 4), Sub(i) Assert.Equal(10.0, SharedState.CadData(i, 0)))
        main.RadioButton床入力.Checked = True
        main.RadioButton境界線.Checked = True
        Click(main, -9100, -9100) : Click(main, 9100, 9100)
        Assert.Equal(1000.0, SharedState.KyokaiData(1, 0))
        Assert.Equal({9100.0, -9100, 9100, 9100}, Vals(SharedState.KyokaiData(2, 1), SharedState.KyokaiData(2, 2), SharedState.KyokaiData(2, 3), SharedState.KyokaiData(2, 4)))
        Assert.True(main.表示座標範囲線削除ToolStripMenuItem.Enabled)
    End Sub

    <Fact>
    Public Sub HangingWallIsDrawnInBeamModeOfTraditionalFrames()
        Dim main = NewPlan()
        main.Radio伝統構法.Checked = True
        main.RadioButton梁入力.Checked = True
        Assert.True(main.RadioButton垂れ壁.Checked)
        Click(main, 0, 0) : Click(main, 2730, 0)
        Assert.Equal({74.0, 0, 0, 2730, 0}, Row(1))
        Program.Answer = DialogResult.Yes
        main.Radio在来軸組.Checked = True
        Program.Answer = DialogResult.Cancel
        Assert.Equal(0, SharedState.LineCount)
    End Sub

End Class
