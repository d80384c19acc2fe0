' Jobs 5-8: drawing on the plan board with the mouse, bulk edits, the 2-point move and the
' attribute editor, driven through the board's own mouse handlers.
Public Class DrawPlanTests

    <Fact>
    Public Sub WallIsDrawnWithTwoClicks()
        ' The wall spec is set up first: the panel is loaded, spec W1 is typed, and the change is
        ' applied before wall mode and wall type 01 are chosen.
        Dim main = NewPlan()
        Raise(main, "LoadWallSpecPanel", main.Button壁仕様Ａ)
        main.WallSpecCombo1.Text = "W1,1.0"
        Raise(main, "ApplyWallSpecChanges", main.Button壁仕設新設定)
        main.RadioButton壁入力.Checked = True
        main.RadioButton壁01.Checked = True
        Click(main, -4550, 2730)
        Click(main, -910, 2730)
        Assert.Equal(1, SharedState.LineCount)
        Assert.Equal({4.0, -4550, 2730, -910, 2730}, Row(1))
        Assert.Equal(1, SharedState.CadData(1, 12))
        ' 戻る on a second wall moves the centre of the wall strengths back with it.
        Dim centre = CDbl(SharedState.GosinYK(1))
        ' A second wall along y=0 lies below the first (y=2730), so the strength centre must drop
        ' by more than 1000 from the one-wall value.
        Click(main, -4550, 0) : Click(main, -910, 0)
        Assert.True(SharedState.GosinYK(1) < centre - 1000)
        ' Undo must bring the centre back to exactly the one-wall value, not just remove the row.
        Raise(main, "UndoMenuClick")
        Assert.Equal(centre, CDbl(SharedState.GosinYK(1)))
    End Sub

    ' Each input mode gives every tool it shows a place of its own in the palette, also after
    ' the wall-length-line mode has moved some of them.
    <Fact>
    Public Sub EveryModeGivesEachToolItsOwnPlace()
        Dim main = NewPlan()
        For Each mode In {main.RadioButton床入力, main.RadioButton壁入力, main.RadioButton柱入力, main.RadioButton梁入力, main.RadioButton小屋裏物置,
                          main.RadioButton面積ライン, main.RadioButton壁長ライン, main.RadioButton床入力}
            mode.Checked = True
            ' Only visible controls are compared; hidden tools may share a location without harm.
            Dim places = main.GroupBox2.Controls.Cast(Of Control).Where(Function(c) c.Visible).Select(Function(c) c.Location).ToList()
            ' Point compares by value, so any two visible tools at the same location make Distinct
            ' shorter than the list.
            Assert.Equal(places.Count, places.Distinct().Count)
        Next
    End Sub

    <Fact>
    Public Sub ColumnTakesOneClickAndBeamTwo()
        Dim main = NewPlan()
        main.RadioButton柱入力.Checked = True
        main.RadioButton単柱.Checked = True
        ' A column needs one click, so its row repeats the clicked point as both ends.
        Click(main, 1820, 910)
        main.RadioButton通し柱.Checked = True
        Click(main, 0, 910)
        main.RadioButton出隅柱.Checked = True
        Click(main, 0, 0)
        Assert.Equal({8.0, 0, 910, 0, 910}, Row(2))
        Assert.Equal({9.0, 0, 0, 0, 0}, Row(3))
        ' The two undos remove rows 3 and 2, leaving only the single column. The beam below
        ' therefore goes to row 2.
        Raise(main, "UndoMenuClick") : Raise(main, "UndoMenuClick")
        main.RadioButton梁入力.Checked = True
        main.RadioButton梁配置.Checked = True
        Click(main, -2730, -910)
        ' The first beam click stores nothing; the count stays at the one column until the second
        ' click.
        Assert.Equal(1, SharedState.LineCount)
        Click(main, 2730, -910)
        Assert.Equal({6.0, 1820, 910, 1820, 910}, Row(1))
        Assert.Equal({7.0, -2730, -910, 2730, -910}, Row(2))
        Raise(main, "UndoMenuClick")
        ' Undo clears the beam row, so its leading value reads zero.
        Assert.Equal(0.0, SharedState.CadData(2, 0))
    End Sub

    ' 選択 in 柱 mode picks the column for 属性編集, also one standing on a line.
    <Fact>
    Public Sub ColumnIsSelectedInColumnMode()
        Dim main = NewPlan()
        main.RadioButton柱入力.Checked = True
        main.RadioButton補助線.Checked = True
        ' The guide line through (0,910) becomes row 1. The column placed on it becomes row 2, so
        ' the selection must prefer the column even though the line is under the same point.
        Click(main, -1820, 910) : Click(main, 1820, 910)
        main.RadioButton単柱.Checked = True
        Click(main, 0, 910)
        main.RadioButton選択.Checked = True
        Click(main, 0, 910)
        ' WWorkLine 2 is the column's row, and the stored coordinates are the column's point.
        Assert.Equal({2.0, 0, 910}, {SharedState.WWorkLine, SharedState.WWCoordX1, SharedState.WWCoordY1}.Select(Function(o) CDbl(o)).ToArray())
        Assert.True(main.属性編集ToolStripMenuItem.Enabled)
    End Sub

    <Fact>
    Public Sub DeleteToolRemovesTheClickedLine()
        Dim main = NewPlan()
        main.RadioButton床入力.Checked = True
        main.RadioButton補助線.Checked = True
        Click(main, -1820, 0) : Click(main, 1820, 0)
        Click(main, -1820, 1820) : Click(main, 1820, 1820)
        Assert.Equal(2, SharedState.LineCount)
        main.RadioButton単線削除.Checked = True
        ' (0,1820) lies on the second line only, so row 1 is left untouched.
        Click(main, 0, 1820)
        Assert.Equal(1, SharedState.LineCount)
        Assert.Equal({1.0, -1820, 0, 1820, 0}, Row(1))
    End Sub

    <Fact>
    Public Sub FloorIsDeletedFromTheAreaAndSelectedAtOnce()
        Dim main = NewPlan()
        main.RadioButton床入力.Checked = True
        main.RadioButton四角床.Checked = True
        Click(main, 0, 0) : Click(main, 3640, 2730)
        ' The rectangle is 3.64 m by 2.73 m, about 9.94 m². Compared at one decimal place, the
        ' label must read 9.9.
        Assert.Equal(9.9, Val(main.Label壁量Ｘ.Text), 1)
        main.RadioButton選択.Checked = True
        ' The click is inside the rectangle, at its centre, not on an edge. Selecting it there
        ' must still pick the floor.
        Click(main, 1820, 1365)
        Assert.True(SharedState.SentakuZumiChk And main.属性編集ToolStripMenuItem.Enabled)
        main.RadioButton単線削除.Checked = True
        ' The same interior click in delete mode removes the whole floor, so the label drops back
        ' to 0.
        Click(main, 1820, 1365)
        Assert.Equal(0.0, Val(main.Label壁量Ｘ.Text))
    End Sub

    <Fact>
    Public Sub GuideLinesAreDeletedAllAtOnce()
        Dim main = NewPlan()
        main.RadioButton壁入力.Checked = True
        main.RadioButton補助線.Checked = True
        Click(main, -1820, 0) : Click(main, 1820, 0)
        main.RadioButton壁01.Checked = True
        Click(main, -1820, 1820) : Click(main, 1820, 1820)
        ' Yes is set only around the delete-all call and put back to Cancel, so later
        ' confirmations in the run are not answered yes.
        Program.Answer = DialogResult.Yes
        Raise(main, "DeleteAllCadEntities", main.補助線全削除ToolStripMenuItem)
        Program.Answer = DialogResult.Cancel
        ' Only the wall survives; every guide line is gone in one step.
        Assert.Equal(1, SharedState.LineCount)
        Assert.Equal(4.0, SharedState.CadData(1, 0))
    End Sub

    ' Job 26: a name clicked in the room list is given to the next floor drawn.
    <Fact>
    Public Sub RoomNamePickedFromTheListNamesTheNextFloor()
        Dim main = NewPlan()
        main.RadioButton床入力.Checked = True
        main.RadioButton四角床.Checked = True
        ' The tick count makes the added name unlikely to match an existing item. Items.Add
        ' returns the new index, which is then selected.
        main.List室名一覧.SelectedIndex = main.List室名一覧.Items.Add("room " & Environment.TickCount)
        Raise(main, "OnRoomListSelectionChanged", main.List室名一覧)
        Click(main, 0, 0) : Click(main, 1820, 910)
        ' The floor's first row carries the picked name in column 5.
        Assert.Equal(main.List室名一覧.SelectedItem, SharedState.CadData(1, 5))
        ' The added name is removed so the list is left as it was for other tests.
        main.List室名一覧.Items.Remove(main.List室名一覧.SelectedItem)
    End Sub

    <Fact>
    Public Sub SlantedWallsAreDeletedAndTheOthersKept()
        Dim main = NewPlan()
        main.RadioButton壁入力.Checked = True
        main.RadioButton壁01.Checked = True
        ' Only this wall is horizontal. The two that follow run from (-1820,0) to (0,1820) and
        ' from (1820,0) to (0,910), both slanted.
        Click(main, -1820, 0) : Click(main, 1820, 0)
        Click(main, -1820, 0) : Click(main, 0, 1820)
        Click(main, 1820, 0) : Click(main, 0, 910)
        Program.Answer = DialogResult.Yes
        main.斜め壁削除ToolStripMenuItem.PerformClick()
        ' Pending window messages are processed before the rows are counted.
        Application.DoEvents()
        Program.Answer = DialogResult.Cancel
        Assert.Equal(1, SharedState.LineCount)
        Assert.Equal({4.0, -1820, 0, 1820, 0}, Row(1))
    End Sub

    <Fact>
    Public Sub TwoPointMoveShiftsThePlanAndUndoTakesItBack()
        Dim main = NewPlan()
        main.RadioButton壁入力.Checked = True
        main.RadioButton壁01.Checked = True
        Click(main, -1820, 0) : Click(main, 1820, 0)
        ' After this, the next two clicks give the from and to points of the move.
        Raise(main, "StartDxfMove", main.全ＤＡＴＡ２ToolStripMenuItem)
        ' The offset is (910,-455). Traced through the wall, -1820 becomes -910, 1820 becomes
        ' 2730, and y 0 becomes -455.
        Click(main, 0, 0) : Click(main, 910, -455)
        ' The move mode ends by itself after the second click, and the file menu is usable again.
        Assert.False(SharedState.DxfMoveChk)
        Assert.True(main.ファイルToolStripMenuItem.Enabled)
        Assert.Equal({4.0, -910, -455, 2730, -455}, Row(1))
        Raise(main, "UndoOffsetMove", main.UndoTwoMenu)
        Assert.Equal({4.0, -1820, 0, 1820, 0}, Row(1))
    End Sub

    <Fact>
    Public Sub SelectedWallIsLengthenedInTheAttributeEditor()
        Dim main = NewPlan()
        main.RadioButton壁入力.Checked = True
        main.RadioButton壁01.Checked = True
        Click(main, -1820, 0) : Click(main, 1820, 0)
        main.RadioButton選択.Checked = True
        ' The click at the wall's midpoint selects row 1.
        Click(main, 0, 0)
        Assert.Equal(1, SharedState.WWorkLine)
        Raise(main, "AttributeEditMenuClick")
        Dim f = Global.My.MyProject.Forms.AttributeEditForm
        Assert.True(f.Visible)
        ' A 910 change in X lengthens the wall at its end only: 1820 becomes 2730 while the start
        ' stays at -1820.
        f.TextXDirectionChange.Text = "910"
        Raise(f, "OnApplyClicked", f.Button設定)
        ' The same handler serves both buttons. 設定 applies the change and 終了 closes the editor.
        Raise(f, "OnApplyClicked", f.Button終了)
        Assert.Equal({4.0, -1820, 0, 2730, 0}, Row(1))
    End Sub

    ' 数値: the shape set in the editor is placed at the click, the editor comes back, and its
    ' 終了 gives the locked tools back.
    <Fact>
    Public Sub NumericInputPlacesTheShapeAndItsExitFreesTheTools()
        Dim main = NewPlan()
        main.RadioButton壁入力.Checked = True
        main.RadioButton数値入力.Checked = True
        Dim f = Global.My.MyProject.Forms.AttributeEditForm
        ' Applying before any click locks the toolbar until the editor is exited.
        Raise(f, "OnApplyClicked", f.Button設定)
        Assert.False(main.ToolStrip1.Enabled)
        Click(main, 0, 0)
        Assert.Equal(1, SharedState.LineCount)
        ' The form is fetched again because My.Forms hands out a new default instance once the
        ' earlier one has been disposed.
        f = Global.My.MyProject.Forms.AttributeEditForm
        Assert.True(f.Visible)
        Raise(f, "OnApplyClicked", f.Button終了)
        Assert.True(main.ToolStrip1.Enabled)
    End Sub

    ' 数値 under 基準施行: the hanging and sill wall heights of the opening reduction set in the
    ' editor go to the wall placed, and the wall selected before keeps its own.
    <Fact>
    Public Sub NumericWallTakesTheOpeningReductionHeightsSet()
        Dim main = NewPlan()
        ' The current choice in GroupBox57 and the reduction setting are kept so Finally can put
        ' both back for later tests.
        Dim chosen = main.GroupBox57.Controls.OfType(Of RadioButton)().First(Function(r) r.Checked)
        Dim reduction = SharedState.耐力低減計算
        Try
            main.Radio必耐略算偏心1.Checked = True
            main.Radio必耐基準施行.Checked = True
            main.RadioButton壁入力.Checked = True
            main.RadioButton壁01.Checked = True
            Click(main, -1820, 0) : Click(main, 1820, 0)
            main.RadioButton選択.Checked = True
            ' The existing wall is selected first, so the test can show that its own heights are
            ' not overwritten.
            Click(main, 0, 0)
            Assert.Equal(1, SharedState.WWorkLine)
            main.RadioButton数値入力.Checked = True
            Dim f = Global.My.MyProject.Forms.AttributeEditForm
            f.Check開口低減方法.Checked = True
            f.Text開口垂れ壁.Text = "0.4"
            f.Text開口腰壁.Text = "0.9"
            Raise(f, "OnApplyClicked", f.Button設定)
            Click(main, 0, 1820)
            Assert.Equal(2, SharedState.LineCount)
            ' Columns 62 and 63 take the typed heights, and column 64 reads 1 with the reduction
            ' box checked.
            Assert.Equal({0.4, 0.9, 1}, {Val(SharedState.CadData(2, 62)), Val(SharedState.CadData(2, 63)), Val(SharedState.CadData(2, 64))})
            Assert.Equal({0.0, 0, 0}, {Val(SharedState.CadData(1, 62)), Val(SharedState.CadData(1, 63)), Val(SharedState.CadData(1, 64))})
            f = Global.My.MyProject.Forms.AttributeEditForm
            Raise(f, "OnApplyClicked", f.Button終了)
        Finally
            chosen.Checked = True
            SharedState.耐力低減計算 = reduction
            ' Pending window messages are processed once the radio choice and setting are
            ' restored.
            Application.DoEvents()
        End Try
    End Sub

    ' 交点 snaps to the crossings of the drawn lines; guide lines hidden by 補助線表示 give none.
    <Fact>
    Public Sub CrossingSnapSkipsHiddenGuideLines()
        Dim main = NewPlan()
        main.RadioButton床入力.Checked = True
        main.RadioButtonグリッド.Checked = True
        main.RadioButton補助線.Checked = True
        Click(main, -1820, 0) : Click(main, 1820, 0)
        Click(main, -1820, 2730) : Click(main, 1820, 2730)
        ' Guide lines run along y=0, y=2730 and x=0, so the only crossings are (0,0) and (0,2730).
        Click(main, 0, -910) : Click(main, 0, 3640)
        Try
            main.RadioButton交点.Checked = True
            ' Each click is 30 off a crossing and snaps onto it, so the new line in row 4 has
            ' exact coordinates.
            Click(main, 30, 30) : Click(main, 30, 2760)
            Assert.Equal({1.0, 0, 0, 0, 2730}, Row(4))
            main.補助線表示ToolStripMenuItem.Checked = False
            main.RadioButton交点.Checked = False
            ' Snap mode is toggled off and on so the crossings are gathered again with the guides
            ' hidden.
            main.RadioButton交点.Checked = True
            Click(main, 30, 30) : Click(main, 30, 2760)
            Assert.Equal(5, SharedState.LineCount)
            ' With the guides hidden, no crossing exists at (0,0), so the first click must not
            ' land there.
            Assert.NotEqual({0.0, 0}, {SharedState.CadData(5, 1), SharedState.CadData(5, 2)}.Select(Function(o) CDbl(o)).ToArray())
        Finally
            ' The display and grid choice are restored even if an assertion fails.
            main.補助線表示ToolStripMenuItem.Checked = True
            main.RadioButtonグリッド.Checked = True
        End Try
    End Sub

End Class
