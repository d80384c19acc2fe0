' Jobs 5-7: moving, copying, parallel copy, triangles and measuring on the plan board; bulk
' edits and grid axes; the origin move and its undo.
Public Class EditPlanTests

    ' A fresh plan on the first floor with two walls, y = 0 and y = 1820, from x -1820 to 1820.
    Private Shared Function TwoWalls() As TaiChk6.maincad
        Dim main = MainWindow()
        Raise(main, "NewFileClick")
        Raise(main, "UpdateFormForMode", main.ToolStrip１階)
        main.RadioButton壁入力.Checked = True
        main.RadioButton壁01.Checked = True
        Click(main, -1820, 0) : Click(main, 1820, 0)
        Click(main, -1820, 1820) : Click(main, 1820, 1820)
        Return main
    End Function

    ' Presses the left button on main_bord at plan point (x1, y1) and releases it at (x2, y2).
    Private Shared Sub Drag(main As TaiChk6.maincad, x1 As Double, y1 As Double, x2 As Double, y2 As Double)
        ' Plan points become board pixels: s is pixels per plan unit, and w and h are the board
        ' size in plan units. ox is the plan x at the board's left edge and oy the plan y at its
        ' top edge, both shifted by the Genten fractions. With s = 0.1, an 800-pixel width and
        ' GentenX = 0, w = 8000 and ox = -4000, so x = -1820 lands at pixel 218.
        Dim s = SharedState.scaleFactor
        Dim w = Int(main.main_bord.Width / s), h = Int(main.main_bord.Height / s)
        Dim ox = Int(-w / 2 - w * SharedState.GentenX), oy = Int(h / 2 + h * SharedState.GentenY)
        For Each p In {({"HandleBoardMouseDown", x1, y1}), ({"HandleBoardMouseUp", x2, y2})}
            ' Screen y grows downwards, so the pixel y is taken from oy minus the plan y.
            Dim e As New MouseEventArgs(MouseButtons.Left, 1, CInt((p(1) - ox) * s), CInt((oy - p(2)) * s), 0)
            ' The board's mouse handlers are private instance methods, so they are found and
            ' invoked by reflection with the board as sender.
            main.GetType().GetMethod(p(0), BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(main, {main.main_bord, e})
        Next
        ' Lets queued window messages run before the caller asserts on the result.
        Application.DoEvents()
    End Sub

    Private Shared Sub Click(main As TaiChk6.maincad, x As Double, y As Double)
        ' A click is a drag of zero length: down and up at the same point.
        Drag(main, x, y, x, y)
    End Sub

    ' Takes the wall end at (x, y) with the 三角編集 frame and moves it to (toX, toY), typed in the
    ' coordinate boxes, with 設定; then goes back to drawing walls.
    Private Shared Sub MoveEnd(main As TaiChk6.maincad, x As Double, y As Double, toX As Double, toY As Double)
        main.RadioButton三角編集.Checked = True
        ' A 400-unit frame centred on the end takes that end.
        Drag(main, x - 200, y - 200, x + 200, y + 200)
        ' The relative move boxes are emptied, leaving only the target coordinates typed next.
        main.Text属性移動Ｘ.Text = "" : main.Text属性移動Ｙ.Text = ""
        main.Text属性移動座標Ｘ.Text = CStr(toX) : main.Text属性移動座標Ｙ.Text = CStr(toY)
        Raise(main, "InvokeFrameCheck", main.Button属性移動設定)
        main.RadioButton壁01.Checked = True
    End Sub

    Private Shared Function Rows() As List(Of Double())
        ' Rows start at 1, and each row is the element type followed by its two end points, x1,
        ' y1, x2, y2.
        Dim r As New List(Of Double())
        For i = 1 To SharedState.LineCount
            r.Add({SharedState.CadData(i, 0), SharedState.CadData(i, 1), SharedState.CadData(i, 2), SharedState.CadData(i, 3), SharedState.CadData(i, 4)})
        Next
        Return r
    End Function

    <Fact>
    Public Sub MoveAndCopyTakeAFrameThenABasePointThenATarget()
        Dim main = TwoWalls()
        main.RadioButton移動.Checked = True
        Drag(main, -2000, 1700, 2000, 1900)
        ' The frame takes only the upper wall, and the base-to-target step is +910 in y, so 1820
        ' becomes 2730.
        Click(main, 0, 1820) : Click(main, 0, 2730)
        Assert.Equal({({4.0, -1820, 0, 1820, 0}), ({4.0, -1820, 2730, 1820, 2730})}, Rows())
        Raise(main, "UndoMenuClick")
        Assert.Equal({({4.0, -1820, 0, 1820, 0}), ({4.0, -1820, 1820, 1820, 1820})}, Rows())
        main.RadioButton複写.Checked = True
        Drag(main, -2000, -100, 2000, 100)
        ' The step from (0, 0) to (910, -910) puts the copy at x -910 to 2730 and y -910. The wall
        ' it came from is listed after the other wall, and the copy comes last.
        Click(main, 0, 0) : Click(main, 910, -910)
        Assert.Equal({({4.0, -1820, 1820, 1820, 1820}), ({4.0, -1820, 0, 1820, 0}), ({4.0, -910, -910, 2730, -910})}, Rows())
    End Sub

    <Fact>
    Public Sub ParallelCopyPutsTheLineTheTypedDistanceTowardsTheClick()
        Dim main = TwoWalls()
        main.RadioButton平行複写.Checked = True
        Dim f = Global.My.MyProject.Forms.OffsetBord
        ' The distance panel shows while the board stays usable for the click.
        Assert.True(f.Visible And main.main_bord.Enabled)
        f.Text平行距離.Text = "455"
        Raise(f, "Button平行ＯＫ_Click", f.ParallelOkButton)
        ' Clicking 20 below the upper wall picks that wall and the lower side, so the copy lies at
        ' 1820 - 455 = 1365.
        Click(main, 0, 1820 - 20)
        ' The cancel button goes through the same handler as OK and closes the panel.
        Raise(f, "Button平行ＯＫ_Click", f.Button平行キャンセル)
        Assert.False(f.Visible)
        Assert.Equal({4.0, -1820, 1365, 1820, 1365}, Rows()(2))
        Assert.Equal(3, SharedState.LineCount)
    End Sub

    <Fact>
    Public Sub TriangleFloorTakesThreeCornersAndIsDeletedWithAllTriangles()
        Dim main = TwoWalls()
        main.RadioButton床入力.Checked = True
        main.RadioButton三角床.Checked = True
        Click(main, 0, 0) : Click(main, 1820, 0)
        ' Two corners store nothing yet; the triangle is written only at the third click.
        Assert.Equal(2, SharedState.LineCount)
        Click(main, 0, 1365)
        ' Three type-5 edges close the triangle: (0,0) to (1820,0), then on to (0,1365), then back
        ' to the start.
        Assert.Equal({({5.0, 0, 0, 1820, 0}), ({5.0, 1820, 0, 0, 1365}), ({5.0, 0, 1365, 0, 0})}, Rows().Skip(2))
        Assert.True(main.ToolStrip戻る.Enabled)
        ' Program.Answer answers the confirm question. It is set back to Cancel afterwards so a
        ' later dialog doesn't take Yes.
        Program.Answer = DialogResult.Yes
        Raise(main, "DeleteType5Entities", main.三角床全削除ToolStripMenuItem)
        Program.Answer = DialogResult.Cancel
        Assert.Equal(2, SharedState.LineCount)
    End Sub

    <Fact>
    Public Sub GuideLineIsExtendedToAnotherAndTwoAreJoined()
        Dim main = TwoWalls()
        main.RadioButton補助線.Checked = True
        ' One vertical guide at x -910 from y 455 to 910, and one horizontal guide at y 1365 from
        ' x 0 to 1365.
        Click(main, -910, 455) : Click(main, -910, 910)
        Click(main, 0, 1365) : Click(main, 1365, 1365)
        Raise(main, "BeginGuideLineExtend", main.補助線延長ToolStripMenuItem)
        ' The first click picks the guide to change and the second the guide it reaches.
        Click(main, -910, 700) : Click(main, 700, 1365)
        ' Afterwards the panel, the edit menu and undo are usable again.
        Assert.True(main.GroupBox1.Enabled And main.編集ToolStripMenuItem.Enabled And main.ToolStrip戻る.Enabled)
        Raise(main, "UndoMenuClick")
        Assert.Equal({({1.0, -910, 455, -910, 910}), ({1.0, 0, 1365, 1365, 1365})}, Rows().Skip(2))
        Raise(main, "BeginGuideLineJoin", main.補助線連結ToolStripMenuItem)
        Click(main, -910, 700) : Click(main, 700, 1365)
        ' Joining runs both guides to their crossing at (-910, 1365): the vertical one is
        ' lengthened upward and the horizontal one starts there.
        Assert.Equal({({1.0, -910, 455, -910, 1365}), ({1.0, -910, 1365, 1365, 1365})}, Rows().Skip(2))
        Assert.True(main.GroupBox2.Enabled)
    End Sub

    <Fact>
    Public Sub MeasureShowsTheDistanceBetweenTwoClicks()
        Dim main = TwoWalls()
        main.RadioButton計測.Checked = True
        Click(main, 0, 0) : Click(main, 1365, 1820)
        ' Legs of 1365 and 1820 are 455 times 3 and 4, so the distance is 455 × 5 = 2275.
        Assert.Equal(2275.0, Val(main.Label計測表示.Text))
    End Sub

    <Fact>
    Public Sub GridAxesAreBuiltFromTheWallsClickedAndDeleted()
        Dim main = TwoWalls()
        ' Wall input is still on, so this adds a vertical wall at x 910.
        Click(main, 910, -910) : Click(main, 910, 2730)
        Program.Answer = DialogResult.Yes
        Raise(main, "RebuildSinDataClick", main.通り芯一括作成ToolStripMenuItem)
        ' The two horizontal walls give two Y axes and the vertical wall one X axis. Their
        ' positions are read from SinData below.
        Assert.Equal({2, 1}, {SharedState.YSinCount, SharedState.XSinCount})
        Assert.Equal({0.0, 1820, 910}, {CDbl(SharedState.SinData(1, 2)), CDbl(SharedState.SinData(2, 2)), CDbl(SharedState.SinData(3, 1))})
        main.RadioButton通り芯入力.Checked = True
        main.YDirection.Checked = True
        ' One more Y-direction axis at y 2730 brings the total to four.
        Click(main, 0, 2730)
        Assert.Equal(4, SharedState.SinCount)
        Raise(main, "ClearSinDataByMode", main.両方向通り芯全削除ToolStripMenuItem)
        Program.Answer = DialogResult.Cancel
        Assert.Equal(0, SharedState.SinCount)
    End Sub

    ' Job 8: 選択2 takes both walls in a frame, and 属性編集 then sets the inner-face height of
    ' every one (wall spec A with an inner face, W3); a height over 4 is refused with its message,
    ' as in the single-wall editor, and a valid one is stored.
    <Fact>
    Public Sub BulkEditRefusesAnInnerFaceHeightOver4()
        Dim main = MainWindow()
        ' Yes answers the new-file question and OK the later ones.
        Program.Answer = DialogResult.Yes
        Raise(main, "NewFileClick", main.ToolStrip新規作成)
        Program.Answer = DialogResult.OK
        Raise(main, "UpdateFormForMode", main.ToolStrip１階)
        Raise(main, "LoadWallSpecPanel", main.Button壁仕様Ａ)
        ' Spec A gets an outer and an inner face material and no second entry.
        main.WallSpecCombo1.Text = "W1,1.0" : main.WallSpecCombo2.Text = "" : main.WallSpecCombo3.Text = "W3,0.5"
        Raise(main, "ApplyWallSpecChanges", main.Button壁仕設新設定)
        main.RadioButton壁入力.Checked = True
        main.RadioButton壁01.Checked = True
        Click(main, 0, 0) : Click(main, 1820, 0)
        Click(main, 0, 910) : Click(main, 1820, 910)
        main.RadioButton選択2.Checked = True
        ' The frame covers both walls, at y 0 and y 910.
        Drag(main, -500, -500, 2500, 1500)
        Raise(main, "AttributeEditMenuClick")
        Dim f = Global.My.MyProject.Forms.AttributeEditForm
        Try
            f.Check内面材要素高.Checked = True
            f.Text内面材要素高.Text = "5"
            ' The refusal shows exactly one message, and column 36 of both walls keeps 0.
            Dim shown = Program.Messages.Count
            Raise(f, "OnApplyClicked", f.Button設定)
            Assert.Equal(shown + 1, Program.Messages.Count)
            Assert.Equal({0.0, 0.0}, {Val(SharedState.CadData(1, 36)), Val(SharedState.CadData(2, 36))})
            f.Text内面材要素高.Text = "2.5"
            Raise(f, "OnApplyClicked", f.Button設定)
            Assert.Equal({2.5, 2.5}, {Val(SharedState.CadData(1, 36)), Val(SharedState.CadData(2, 36))})
        Finally
            ' The 終了 button closes the editor even if an assertion failed, and the preset answer
            ' is reset.
            Raise(f, "OnApplyClicked", f.Button終了)
            Program.Answer = DialogResult.Cancel
        End Try
    End Sub

    <Fact>
    Public Sub OriginMoveShiftsThePlanAndUndoTakesItBack()
        Dim main = TwoWalls()
        Raise(main, "OpenAttributeEditor", main.全ＤＡＴＡToolStripMenuItem)
        Dim z = Global.My.MyProject.Forms.zokuseihensyu1
        ' Digits, minus, plus, point and Backspace reach the boxes; other keys are swallowed.
        For Each c In "9-+." & ControlChars.Back & "a"
            Dim k As New KeyPressEventArgs(c)
            z.GetType().GetMethod("zokuseikihon_KeyPress", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(z, {z.Text移動Ｘ, k})
            Assert.Equal(c = "a"c, k.Handled)
        Next
        ' Moving by (910, -455) turns -1820 into -910, 1820 into 2730, 0 into -455 and 1820 into
        ' 1365.
        z.Text移動Ｘ.Text = "910" : z.Text移動Ｙ.Text = "-455"
        Program.Answer = DialogResult.Yes
        Raise(z, "基準点情報変更_Click", z.ButtonＯＫ)
        Program.Answer = DialogResult.Cancel
        Assert.False(z.Visible)
        Assert.Equal({({4.0, -910, -455, 2730, -455}), ({4.0, -910, 1365, 2730, 1365})}, Rows())
        ' The offset undo puts every wall back at its place before the move.
        Raise(main, "UndoOffsetMove", main.前に戻すToolStripMenuItem)
        Assert.Equal({({4.0, -1820, 0, 1820, 0}), ({4.0, -1820, 1820, 1820, 1820})}, Rows())
    End Sub

    <Fact>
    Public Sub OriginMoveKeepsAFloorDrawnInFloorMode()
        Dim main = MainWindow()
        Raise(main, "NewFileClick")
        Raise(main, "UpdateFormForMode", main.ToolStrip１階)
        main.RadioButton床入力.Checked = True
        main.RadioButton四角床.Checked = True
        ' The floor's corners are (0, 910) and (1820, 0), stored as type-2 edges.
        Click(main, 0, 910) : Click(main, 1820, 0)
        Raise(main, "OpenAttributeEditor", main.全ＤＡＴＡToolStripMenuItem)
        Dim z = Global.My.MyProject.Forms.zokuseihensyu1
        z.Text移動Ｘ.Text = "910" : z.Text移動Ｙ.Text = "-455"
        Program.Answer = DialogResult.Yes
        Raise(z, "基準点情報変更_Click", z.ButtonＯＫ)
        Program.Answer = DialogResult.Cancel
        Raise(main, "CheckAndSaveChanges")
        ' The first edge, from (0, 0) to (0, 910) before the move, now runs at x 910 from y -455
        ' to 455.
        Assert.Equal({2.0, 910, -455, 910, 455}, Rows()(0))
    End Sub

    ' A sloped wall whose lower end is moved above the other keeps its columns in the old order,
    ' so it runs right to left. A wall drawn over it (steep) or inside it (shallow) is still
    ' found as a duplicate and taken back.
    <Fact>
    Public Sub WallDrawnOnAMovedSlopedWallIsTakenBack()
        Dim main = NewPlan()
        main.RadioButton壁入力.Checked = True
        main.RadioButton壁01.Checked = True
        Click(main, 0, 0) : Click(main, 0, 1820)
        ' The lower end goes to (910, 4550), above the other end, and stays in the first column
        ' pair.
        MoveEnd(main, 0, 0, 910, 4550)
        Click(main, 0, -5460) : Click(main, 3640, -5460)
        ' The left end goes to (10920, -1820), giving a wall of slope 0.5 that runs right to left.
        MoveEnd(main, 0, -5460, 10920, -1820)
        Assert.Equal({({4.0, 910, 4550, 0, 1820}), ({4.0, 10920, -1820, 3640, -5460})}, Rows())
        ' Slope 3 through (-910, -910) passes (0, 1820) and (910, 4550), so this wall covers the
        ' steep wall.
        Click(main, -910, -910) : Click(main, 1820, 7280)
        ' Slope 0.5 from (3640, -5460) reaches (5460, -4550) and (9100, -2730), inside the shallow
        ' wall.
        Click(main, 5460, -4550) : Click(main, 9100, -2730)
        Assert.Equal(2, SharedState.LineCount)
    End Sub

    ' Job 6: 壁重複整理 removes a wall lying on a sloped wall whose end was moved, so that it runs
    ' right to left, whichever of the two was drawn first (steep and shallow).
    <Fact>
    Public Sub WallOverlapCleanupFindsWallsOnAMovedSlopedWall()
        Dim main = NewPlan()
        main.RadioButton壁入力.Checked = True
        main.RadioButton壁01.Checked = True
        ' The long steep wall is drawn first, and the short wall is only later moved onto its
        ' line.
        Click(main, -910, -910) : Click(main, 1820, 7280)
        Click(main, 0, 0) : Click(main, 0, 1820)
        MoveEnd(main, 0, 0, 910, 4550)
        Click(main, 0, -9100) : Click(main, 3640, -9100)
        ' The shallow wall is drawn before the horizontal wall is moved over it, so nothing is
        ' taken back yet.
        Click(main, 5460, -8190) : Click(main, 9100, -6370)
        MoveEnd(main, 0, -9100, 10920, -5460)
        ' No wall was a duplicate when drawn, so all four remain until the cleanup.
        Assert.Equal(4, SharedState.LineCount)
        main.壁重複整理ToolStripMenuItem.PerformClick()
        Application.DoEvents()
        ' In each pair the wall lying inside the other is removed: the moved steep wall and the
        ' first-drawn shallow one.
        Assert.Equal({({4.0, -910, -910, 1820, 7280}), ({4.0, 10920, -5460, 3640, -9100})}, Rows())
    End Sub

End Class
