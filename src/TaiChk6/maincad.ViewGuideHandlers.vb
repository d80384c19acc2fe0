' Event handlers for the main form's view menu and room list. The reference-diagram handler reads
' the current floor's extent from SharedState by Kaisu and draws a red outline, corner markers and
' four labels onto `_graphics`. It then locks the menus, toolbar and board and opens
' SankozuSansyo. Both line toggles flip their menu check mark and call GamenSaihyoji to redraw.
' The room-list click copies the chosen name into SharedState.Situmei.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Drawing surface used by ShowReferenceDiagram; nothing here assigns it, so it must hold a
    ''' valid Graphics before that menu item is clicked.
    ''' </summary>
    Dim _graphics As Graphics

    Private Sub ShowReferenceDiagram(sender As Object, e As EventArgs) Handles 重心剛心の基点距離ToolStripMenuItem.Click

        Dim pen2 As New Pen(ColorTranslator.FromOle(RGB(255, 0, 0)))
        Dim xy(4) As Integer

        Cursor.Current = Cursors.WaitCursor

        xy(1) = Int(SharedState.MaxWidthX1(SharedState.Kaisu))
        xy(2) = Int(SharedState.MaxWidthY1(SharedState.Kaisu))

        ' Width and height are the floor's extent, e.g. X1=1000 and X2=9000 give a rectangle 8000
        ' wide starting at x=1000.
        xy(3) = Int(Int(SharedState.MaxWidthX2(SharedState.Kaisu) - SharedState.MaxWidthX1(SharedState.Kaisu)))
        xy(4) = Int(Int(SharedState.MaxWidthY2(SharedState.Kaisu) - SharedState.MaxWidthY1(SharedState.Kaisu)))
        _graphics.DrawRectangle(pen2, xy(1), xy(2), xy(3), xy(4))

        pen2.Width = 50

        ' The indices are reused as corner coordinates here, not as a width and height as above.
        xy(1) = Int(SharedState.MaxWidthX1(SharedState.Kaisu))
        xy(2) = Int(SharedState.MaxWidthY1(SharedState.Kaisu))
        xy(3) = Int(SharedState.MaxWidthX2(SharedState.Kaisu))
        xy(4) = Int(SharedState.MaxWidthY2(SharedState.Kaisu))

        ' Circles of diameter 100 are centred on each of the four corners, drawn with the 50-wide
        ' pen.
        _graphics.DrawEllipse(pen2, xy(1) - 50, xy(2) - 50, 100, 100)
        _graphics.DrawEllipse(pen2, xy(1) - 50, xy(4) - 50, 100, 100)
        _graphics.DrawEllipse(pen2, xy(3) - 50, xy(4) - 50, 100, 100)
        _graphics.DrawEllipse(pen2, xy(3) - 50, xy(2) - 50, 100, 100)

        Dim fontSize As Integer = 250
        ' The font shrinks as the scale grows past 0.04, e.g. scaleFactor 0.08 gives
        ' Fix(250*0.04/0.08)=125; at or below 0.04 it stays 250.
        If SharedState.scaleFactor > 0.04 Then fontSize = Fix(fontSize * 0.04 / SharedState.scaleFactor)

        Dim drawFont As New Font("ＭＳ ゴシック", fontSize, FontStyle.Regular)
        Dim sf As New StringFormat
        Dim P As Single, H As Single
        Dim s As String
        _graphics.ScaleTransform(1, -1) ' 座標系は上を正にする
        s = "上部構造"
        Dim f As SizeF = _graphics.MeasureString(s, drawFont, 4000, sf)
        ' Subtracting the measured width makes the label end 80 units left of the X1 edge. Y is
        ' negated because of the flip above.
        P = Int(SharedState.MaxWidthX1(SharedState.Kaisu)) - 80 - Math.Round(f.Width, 0)
        H = -Int(SharedState.MaxWidthY1(SharedState.Kaisu)) + 80
        _graphics.DrawString(s, drawFont, Brushes.Red, P, H)

        s = "躯体"
        f = _graphics.MeasureString(s, drawFont, 4000, sf)
        P = Int(SharedState.MaxWidthX1(SharedState.Kaisu)) - 80 - Math.Round(f.Width, 0)
        ' Offsetting by the measured height puts the label's near edge 80 units past the Y2 edge
        ' in the flipped space.
        H = -Int(SharedState.MaxWidthY2(SharedState.Kaisu)) - 80 - Math.Round(f.Height, 0)
        _graphics.DrawString(s, drawFont, Brushes.Red, P, H)

        s = "基礎"
        f = _graphics.MeasureString(s, drawFont, 4000, sf)
        P = Int(SharedState.MaxWidthX2(SharedState.Kaisu)) + 80
        H = -Int(SharedState.MaxWidthY2(SharedState.Kaisu)) - 80 - Math.Round(f.Height, 0)
        _graphics.DrawString(s, drawFont, Brushes.Red, P, H)

        s = "構成要素寄与度"
        f = _graphics.MeasureString(s, drawFont, 4000, sf)
        P = Int(SharedState.MaxWidthX2(SharedState.Kaisu)) + 80
        H = -Int(SharedState.MaxWidthY1(SharedState.Kaisu)) + 80
        _graphics.DrawString(s, drawFont, Brushes.Red, P, H)

        ' A second (1,-1) flip cancels the first, so later drawing on `_graphics` is not mirrored.
        _graphics.ScaleTransform(1, -1)
        pen2.Dispose()
        drawFont.Dispose()
        sf.Dispose()

        SharedState.SetugoKekkaHyoji = 2
        SharedState.ReferenceDrawing = 1

        ファイルToolStripMenuItem.Enabled = False
        読込履歴ToolStripMenuItem.Enabled = False
        編集ToolStripMenuItem.Enabled = False
        表示ToolStripMenuItem.Enabled = False
        印刷ToolStripMenuItem.Enabled = False
        環境設定ToolStripMenuItem.Enabled = False
        ヘルプToolStripMenuItem.Enabled = False
        ' Pending messages are processed so the disabled menus repaint before the remaining
        ' controls are locked.
        Application.DoEvents()
        Panel入力状態.Enabled = False
        GroupBox1.Enabled = False
        GroupBox2.Enabled = False

        ToolStrip1.Enabled = False
        main_bord.Enabled = False

        Cursor.Current = Cursors.Default

        ' Show is modeless, so this returns at once; this handler never re-enables the controls it
        ' disabled.
        My.Forms.SankozuSansyo.Show()

    End Sub

    Private Sub ToggleCoordRangeLine(sender As Object, e As EventArgs) Handles 表示座標範囲線表示ToolStripMenuItem.Click
        ' Flips the check mark by hand; the redraw below then reflects the new state.
        If 表示座標範囲線表示ToolStripMenuItem.Checked = True Then
            表示座標範囲線表示ToolStripMenuItem.Checked = False
        Else
            表示座標範囲線表示ToolStripMenuItem.Checked = True
        End If
        GamenSaihyoji()

    End Sub

    Private Sub ToggleBuildingPerimeter3m(sender As Object, e As EventArgs) Handles 建物外周３ｍ線表示ToolStripMenuItem.Click

        If 建物外周３ｍ線表示ToolStripMenuItem.Checked = True Then
            建物外周３ｍ線表示ToolStripMenuItem.Checked = False
        Else
            建物外周３ｍ線表示ToolStripMenuItem.Checked = True
            ' The information message appears only when the line is being turned on.
            MessageBox.Show("３ｍ等間隔モデルにおいて躯体立面図の",
                "構造諸元の計算",
                MessageBoxButtons.OK,
                MessageBoxIcon.Information,
                MessageBoxDefaultButton.Button1)
        End If
        GamenSaihyoji()

    End Sub

    Private Sub OnRoomListSelectionChanged(sender As Object, e As EventArgs) Handles List室名一覧.Click
        ' A click on no item leaves Situmei unchanged.
        If List室名一覧.SelectedItem Is Nothing Then Exit Sub
        ' Stores the item's text, not its index.
        SharedState.Situmei = List室名一覧.SelectedItem.ToString
    End Sub


End Class
End Namespace
