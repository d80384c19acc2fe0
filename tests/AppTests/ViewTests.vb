''' <summary>
''' Drives the plan's view commands and checks them through the shared SharedState values and the
''' picture on main_bord. PlanView opens the main window in the 1階 mode; each test then sets
''' scaleFactor, the origin GentenX/GentenY and IdoKakuninCHK itself, calls handlers by name through
''' Raise or reflection, and compares the scale or the plan's PNG bytes before and after. Because
''' this state is shared, each test writes the values it reads before acting.
''' </summary>
Public Class ViewTests

    ' The plan as drawn on main_bord, for comparing before and after a view command.
    Private Shared Function Plan(main As TaiChk6.maincad) As Byte()
        ' Encoding to PNG yields a byte array, so two drawings compare element by element;
        ' main_bord must hold an image when this runs.
        Using ms As New IO.MemoryStream()
            main.main_bord.Image.Save(ms, Drawing.Imaging.ImageFormat.Png)
            Return ms.ToArray()
        End Using
    End Function

    Private Shared Function PlanView() As TaiChk6.maincad
        Dim main = MainWindow()
        Raise(main, "UpdateFormForMode", main.ToolStrip１階)
        Return main
    End Function

    <Fact>
    Public Sub ZoomButtonsRescaleAndRedrawThePlan()
        Dim main = PlanView()
        SharedState.IdoKakuninCHK = True
        SharedState.scaleFactor = 0.033
        Dim before = Plan(main)
        Raise(main, "HandleDrawCommand", main.ZoomInButton1)
        ' One zoom-in step adds 0.005: 0.033 becomes 0.038, and the zoom-out below takes it back
        ' to 0.033; the third argument compares to three decimals.
        Assert.Equal(0.038, SharedState.scaleFactor, 3)
        Assert.NotEqual(before, Plan(main))
        Raise(main, "HandleDrawCommand", main.ToolStrip縮小)
        Assert.Equal(0.033, SharedState.scaleFactor, 3)
    End Sub

    <Fact>
    Public Sub ZoomStopsAtTheLargestScale()
        Dim main = PlanView()
        SharedState.IdoKakuninCHK = True
        SharedState.scaleFactor = 0.08
        Raise(main, "HandleDrawCommand", main.ZoomInButton1)
        ' 0.08 is the cap, so the step leaves the scale unchanged.
        Assert.Equal(0.08, SharedState.scaleFactor, 3)
    End Sub

    <Fact>
    Public Sub ZoomWindowShowsTheDraggedFrameAndGivesTheControlsBack()
        Dim main = PlanView()
        SharedState.scaleFactor = 0.02 : SharedState.GentenX = 0 : SharedState.GentenY = 0
        Raise(main, "HandleDrawCommand", main.ZoomInButton2)
        Assert.False(main.ToolStrip1.Enabled)
        Dim s = SharedState.scaleFactor, w = main.main_bord.Width, h = main.main_bord.Height
        ' Mouse down at the board's centre, then up 100 pixels right and 100 up; at scale 0.02
        ' that offset is 0.02 × 5000, a 5000-unit square frame.
        For Each p In {({"HandleBoardMouseDown", w / 2, h / 2}), ({"HandleBoardMouseUp", w / 2 + 0.02 * 5000, h / 2 - 0.02 * 5000})}
            main.GetType().GetMethod(p(0), BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(main, {main.main_bord, New MouseEventArgs(MouseButtons.Left, 1, p(1), p(2), 0)})
        Next
        ' The frame's 5000 units are fitted to the board's smaller side, capped at 0.08: a
        ' 300-pixel side gives 300 / 5000 = 0.06, a 500-pixel side gives 0.1, cut to 0.08.
        Assert.Equal(Math.Min(0.08, Math.Min(w, h) / 5000), SharedState.scaleFactor, 3)
        Assert.True(main.ToolStrip1.Enabled And main.GroupBox1.Enabled And Not main.ZoomInButton2.Checked)
    End Sub

    <Fact>
    Public Sub PanAndStandardMoveTheOrigin()
        Dim main = PlanView()
        SharedState.IdoKakuninCHK = True
        SharedState.GentenY = 0
        Raise(main, "HandleDrawCommand", main.ToolStrip上移動)
        Assert.NotEqual(0.0, SharedState.GentenY)
        Raise(main, "HandleDrawCommand", main.ToolStrip標準)
        Assert.Equal(0.0, SharedState.GentenY)
        ' 標準 resets the origin and sets the scale from HyojunBairitu: a value of 2 gives 2 × 0.005
        ' + 0.023 = 0.033.
        Assert.Equal(CDbl(SharedState.HyojunBairitu) * 0.005 + 0.023, SharedState.scaleFactor, 3)
    End Sub

    <Fact>
    Public Sub MouseWheelZoomsThePlan()
        Dim main = PlanView()
        SharedState.scaleFactor = 0.033
        ' A delta of -120 is one wheel notch; the test asks only that the scale moves, not which
        ' way.
        main.GetType().GetMethod("main_bord_MouseWheel", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(main, {main.main_bord, New MouseEventArgs(MouseButtons.None, 0, 100, 100, -120)})
        Assert.NotEqual(0.033, SharedState.scaleFactor, 3)
    End Sub

    <Fact>
    Public Sub GridToggleRedrawsThePlan()
        Dim main = PlanView()
        Dim was = main.グリッド表示ToolStripMenuItem.Checked
        Dim before = Plan(main)
        Raise(main, "OnGridToggled", main.グリッド表示ToolStripMenuItem)
        Assert.NotEqual(was, main.グリッド表示ToolStripMenuItem.Checked)
        Assert.NotEqual(before, Plan(main))
        Raise(main, "OnGridToggled", main.グリッド表示ToolStripMenuItem)
    End Sub

    ' While a shape set in 数値入力 follows the cursor, an arrow key pans without resizing it, and
    ' a zoom step refused at the smallest scale, by key or by wheel, leaves it as it was.
    <Fact>
    Public Sub KeysAndWheelKeepTheSizeOfTheNumericShapeBeingPlaced()
        Dim main = PlanView()
        Dim keyDown = main.GetType().GetMethod("HandleKeyDown", BindingFlags.Instance Or BindingFlags.NonPublic)
        main.RadioButton壁入力.Checked = True
        main.RadioButton数値入力.Checked = True
        Dim f = Global.My.MyProject.Forms.AttributeEditForm
        Raise(f, "OnApplyClicked", f.Button設定)
        SharedState.IdoKakuninCHK = True
        SharedState.scaleFactor = 0.033 : SharedState.GentenX = 0
        Dim shape = SharedState.ptSakuzu(1)
        ' A nonzero X shows 設定 has put a shape into ptSakuzu(1) to follow the cursor.
        Assert.NotEqual(0, shape.X)
        Try
            keyDown.Invoke(main, {main.main_bord, New KeyEventArgs(Keys.Right)})
            Assert.Equal(shape, SharedState.ptSakuzu(1))
            ' 0.01 stands as the smallest scale here, so PageDown's zoom-out step and the wheel
            ' notch below are refused and the scale stays.
            SharedState.scaleFactor = 0.01
            keyDown.Invoke(main, {main.main_bord, New KeyEventArgs(Keys.PageDown)})
            Assert.Equal(0.01, SharedState.scaleFactor, 3)
            Assert.Equal(shape, SharedState.ptSakuzu(1))
            main.GetType().GetMethod("main_bord_MouseWheel", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(main, {main.main_bord, New MouseEventArgs(MouseButtons.None, 0, 100, 100, -120)})
            Assert.Equal(0.01, SharedState.scaleFactor, 3)
            Assert.Equal(shape, SharedState.ptSakuzu(1))
        Finally
            SharedState.scaleFactor = 0.033 : SharedState.GentenX = 0
            ' The shape is placed, which brings the editor back, and its 終了 gives the tools back.
            Click(main, 0, 0)
            f = Global.My.MyProject.Forms.AttributeEditForm
            Raise(f, "OnApplyClicked", f.Button終了)
            main.RadioButton壁01.Checked = True
        End Try
    End Sub

End Class
