' Turns a mouse release on the sub_bord canvas into a segment edit, and handles several checkbox,
' menu and button events on the same form. On release, the handler rebuilds the canvas Graphics
' transform and maps the click into model coordinates. It then finds the first SavedCadData row
' whose box contains the click and, subject to a length check, flips that row's type code and
' mirrors it into SharedState.CadData before redrawing. The other handlers copy control state into
' SharedState flags and then run recalculation, file reload or redraw routines.
Imports System.Math
Imports StructuralCalc
Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Kept between mouse-up events so the previous Graphics can be disposed before a new one is
    ''' created.
    ''' </summary>
    Dim g As System.Drawing.Graphics

    Private Sub HandleCanvasMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles sub_bord.MouseUp

        If g IsNot Nothing Then g.Dispose()
        g = sub_bord.CreateGraphics

        _canvasWidth = sub_bord.Width
        _bonusCount = sub_bord.Height

        ' Puts the origin at the horizontal centre and four fifths down, each shifted by a GentenX
        ' or GentenY fraction of the canvas size. The negative Y scale on the next line makes
        ' model Y grow upward.
        g.TranslateTransform(_canvasWidth / 2 + (_canvasWidth * SharedState.GentenX), (_bonusCount * 4) / 5 + (_bonusCount * SharedState.GentenY))
        g.ScaleTransform(SharedState.scaleFactor, -SharedState.scaleFactor)

        ' From here on the two fields hold the canvas size in model units. Example: an 800x600
        ' canvas at scaleFactor 2 with zero Genten offsets gives 400 and 300, so style3stX is -200
        ' and style4stY is 240.
        _canvasWidth = (Int(_canvasWidth / SharedState.scaleFactor))
        _bonusCount = (Int(_bonusCount / SharedState.scaleFactor))

        Dim style3stY, style4stY As Integer
        Dim style3stX, style4stX As Integer
        style3stX = (Int((-_canvasWidth) / 2 - (_canvasWidth * SharedState.GentenX)))
        style4stX = (Int((_canvasWidth) / 2 - (_canvasWidth * SharedState.GentenX)))

        style4stY = (Int((_bonusCount * 4) / 5 + (_bonusCount * SharedState.GentenY)))
        style3stY = (Int(_bonusCount / 5 + (_bonusCount * SharedState.GentenY)))

        ' Set before the DXF-display exit, so it is set even when the click is otherwise ignored.
        SharedState.HozonCHK = True

        If SharedState.DxfDisplayChk = True Then Exit Sub

        ' Continuing the example, a click at (500,100) becomes X = 500/2 - 200 = 50 and Y = 240 -
        ' 100/2 = 190.
        ClickX = e.X
        BaseOffset = e.Y
        ClickX = ClickX / SharedState.scaleFactor
        BaseOffset = BaseOffset / SharedState.scaleFactor
        ClickX = ClickX + style3stX
        BaseOffset = style4stY - BaseOffset

        Dim m As Integer
        ' Strict comparisons mean a row only matches when X1 < X2 and Y1 < Y2. A click exactly on
        ' a box edge, or a row with equal X or equal Y ends, never matches. The first matching row
        ' wins.
        For m = 1 To _pendingLineCount
            SharedState.WCoordX1 = SavedCadData(m, 1)
            SharedState.WCoordY1 = SavedCadData(m, 2)
            SharedState.WCoordX2 = SavedCadData(m, 3)
            SharedState.WCoordY2 = SavedCadData(m, 4)
            If (SharedState.WCoordX1 < ClickX) And (ClickX < SharedState.WCoordX2) And _
               (SharedState.WCoordY1 < BaseOffset) And (BaseOffset < SharedState.WCoordY2) Then
                _hitSegmentIndex = m
                GoTo Okline
            End If

        Next

        ' No row contained the click, so only a beep results and no data changes.
        Console.Beep()
        Exit Sub
Okline:
        ' Column 0 of the hit row indexes a CadData row whose columns 1 to 4 hold the end points.
        ' The length is truncated. For example, (0,0) to (600,800) gives 1000.
        SharedState.SumSyahen = Fix(Sqrt((SharedState.CadData(SavedCadData(_hitSegmentIndex, 0), 3) - SharedState.CadData(SavedCadData(_hitSegmentIndex, 0), 1)) ^ 2 + (SharedState.CadData(SavedCadData(_hitSegmentIndex, 0), 4) - SharedState.CadData(SavedCadData(_hitSegmentIndex, 0), 2)) ^ 2))
        ' The short-length limit is 899 when Miman900Chk is False and 599 otherwise. A shorter
        ' segment continues only if DFRenkabe is True and RenkabeChk leaves Renkabe True.
        If SharedState.Miman900Chk = False Then
            If SharedState.SumSyahen < 899 Then
                If SharedState.DFRenkabe = False Then Exit Sub
                ' CadData columns 0 to 4, 8 and 12 go into RenkabeDATAChk slots 0 to 6 for
                ' RenkabeChk to read.
                SharedState.RenkabeDATAChk(0) = SharedState.CadData(SavedCadData(_hitSegmentIndex, 0), 0)
                SharedState.RenkabeDATAChk(1) = SharedState.CadData(SavedCadData(_hitSegmentIndex, 0), 1)
                SharedState.RenkabeDATAChk(2) = SharedState.CadData(SavedCadData(_hitSegmentIndex, 0), 2)
                SharedState.RenkabeDATAChk(3) = SharedState.CadData(SavedCadData(_hitSegmentIndex, 0), 3)
                SharedState.RenkabeDATAChk(4) = SharedState.CadData(SavedCadData(_hitSegmentIndex, 0), 4)
                SharedState.RenkabeDATAChk(5) = SharedState.CadData(SavedCadData(_hitSegmentIndex, 0), 8)
                SharedState.RenkabeDATAChk(6) = SharedState.CadData(SavedCadData(_hitSegmentIndex, 0), 12)
                SharedState.RenkabeChk()
                If SharedState.Renkabe = False Then Exit Sub
            End If
        Else
            If SharedState.SumSyahen < 599 Then
                If SharedState.DFRenkabe = False Then Exit Sub
                SharedState.RenkabeDATAChk(0) = SharedState.CadData(SavedCadData(_hitSegmentIndex, 0), 0)
                SharedState.RenkabeDATAChk(1) = SharedState.CadData(SavedCadData(_hitSegmentIndex, 0), 1)
                SharedState.RenkabeDATAChk(2) = SharedState.CadData(SavedCadData(_hitSegmentIndex, 0), 2)
                SharedState.RenkabeDATAChk(3) = SharedState.CadData(SavedCadData(_hitSegmentIndex, 0), 3)
                SharedState.RenkabeDATAChk(4) = SharedState.CadData(SavedCadData(_hitSegmentIndex, 0), 4)
                SharedState.RenkabeDATAChk(5) = SharedState.CadData(SavedCadData(_hitSegmentIndex, 0), 8)
                SharedState.RenkabeDATAChk(6) = SharedState.CadData(SavedCadData(_hitSegmentIndex, 0), 12)


                SharedState.RenkabeChk()
                If SharedState.Renkabe = False Then Exit Sub
            End If
        End If

        ' Swaps the code within the pairs 1/2, 4/5 and 7/8, writing the new value to SavedCadData
        ' column 11 and CadData column 13. Other codes are left unchanged, but the code below
        ' still runs.
        If SavedCadData(_hitSegmentIndex, 11) = 1 Then
            SavedCadData(_hitSegmentIndex, 11) = 2
            SharedState.CadData(SavedCadData(_hitSegmentIndex, 0), 13) = 2
        ElseIf SavedCadData(_hitSegmentIndex, 11) = 2 Then
            SavedCadData(_hitSegmentIndex, 11) = 1
            SharedState.CadData(SavedCadData(_hitSegmentIndex, 0), 13) = 1
        ElseIf SavedCadData(_hitSegmentIndex, 11) = 4 Then
            SavedCadData(_hitSegmentIndex, 11) = 5
            SharedState.CadData(SavedCadData(_hitSegmentIndex, 0), 13) = 5
        ElseIf SavedCadData(_hitSegmentIndex, 11) = 5 Then
            SavedCadData(_hitSegmentIndex, 11) = 4
            SharedState.CadData(SavedCadData(_hitSegmentIndex, 0), 13) = 4
        ElseIf SavedCadData(_hitSegmentIndex, 11) = 7 Then
            SavedCadData(_hitSegmentIndex, 11) = 8
            SharedState.CadData(SavedCadData(_hitSegmentIndex, 0), 13) = 8
        ElseIf SavedCadData(_hitSegmentIndex, 11) = 8 Then
            SavedCadData(_hitSegmentIndex, 11) = 7
            SharedState.CadData(SavedCadData(_hitSegmentIndex, 0), 13) = 7
        End If

        ' Runs only when SetugoKekkaKeisanCHK was set. It clears the flag, sets KanaHyojiCHK to 3,
        ' and unchecks and disables the related menu items.
        If SharedState.SetugoKekkaKeisanCHK = True Then
            SharedState.SetugoKekkaKeisanCHK = False
            SharedState.KanaHyojiCHK = 3

            金物平面表示ToolStripMenuItem.Checked = False
            金物Ｎ値平面表示ToolStripMenuItem.Checked = False
            金物い平面表示無ToolStripMenuItem.Checked = False
            金物平面表示ToolStripMenuItem.Enabled = False
            金物Ｎ値平面表示ToolStripMenuItem.Enabled = False
            金物い平面表示無ToolStripMenuItem.Enabled = False
            金物数量一覧ToolStripMenuItem.Enabled = False
            接合部仕様ToolStripMenuItem.Enabled = False
        End If
        ' Redraws after both arrays hold the new code.
        DrawCellContent()
        RedrawCanvas()
    End Sub

    ''' <summary>
    ''' The shared flag is updated before the two recalculation calls run.
    ''' </summary>
    Private Sub OnNoFloorAreaCheckChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check考慮無床面有.CheckedChanged
        If Check考慮無床面有.Checked = True Then
            SharedState.YukamensekiKoryoChk = True
        Else
            SharedState.YukamensekiKoryoChk = False
        End If

        緒凝床面積()

        UpdateAreaInputs()

    End Sub

    Private Sub OnDfFloorAreaCheckChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckＤＦ床面積.CheckedChanged
        ' Unchecking restores the default control colour and text and recalculates. Checking only
        ' sets the flag, colours the box light cyan (192,255,255) and changes its text, with no
        ' recalculation.
        If CheckＤＦ床面積.Checked = False Then
            SharedState.TyokuYukaMensekiChk = False
            CheckＤＦ床面積.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
            CheckＤＦ床面積.Text = Messages.obi()
            緒凝床面積()
            UpdateAreaInputs()

        Else
            SharedState.TyokuYukaMensekiChk = True
            CheckＤＦ床面積.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
            CheckＤＦ床面積.Text = Messages.obj()
        End If
    End Sub

    Private Sub OnDfWallRatioAreaCheckChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckＤＦ壁率比面積.CheckedChanged
        ' Same pattern as the floor-area box, except that only unchecking triggers
        ' CalculateWallRatioAreas.
        If CheckＤＦ壁率比面積.Checked = False Then
            SharedState.TyokuKaberituMensekiChk = False
            CheckＤＦ壁率比面積.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
            CheckＤＦ壁率比面積.Text = Messages.obg()
            CalculateWallRatioAreas()

        Else
            SharedState.TyokuKaberituMensekiChk = True
            CheckＤＦ壁率比面積.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
            CheckＤＦ壁率比面積.Text = Messages.obh()
        End If
    End Sub

    Private Sub OnOriginMenuClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 原点中央ToolStripMenuItem.Click, 原点左上ToolStripMenuItem.Click, 原点右上ToolStripMenuItem.Click, 原点左下ToolStripMenuItem.Click, 原点右下ToolStripMenuItem.Click
        ' Timer2 stays off while the DXF file reloads with the origin taken from the clicked
        ' item's Tag. It is turned back on only when JidoHozonChk is True.
        Timer2.Enabled = False
        SharedState.DXF_GentenIchi = sender.Tag
        OpenDxfFile()
        If SharedState.JidoHozonChk = True Then
            Timer2.Enabled = True
        Else
            Timer2.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Although it handles Button壁仕様切替, the branch depends on Button制震金具表示's text. If the text
    ''' already matches nmw, ItemOffset toggles between 0 and 20 and the sheet is redrawn.
    ''' Button仕様複写 is enabled only at 20.
    ''' </summary>
    Private Sub OnDamperDisplayButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button壁仕様切替.Click
        If Button制震金具表示.Text = Messages.nmw() Then
            If ItemOffset = 0 Then
                ItemOffset = 20
                Button仕様複写.Enabled = True
            Else
                ItemOffset = 0
                Button仕様複写.Enabled = False
            End If
            DrawDiagnosisSheet()
        Else
            ' Otherwise the text is set, Panel5 is shown and the damper group is hidden. The copy
            ' button is enabled when ItemOffset is 20 but is not disabled when it is 0.
            Button制震金具表示.Text = Messages.nmw()
            Panel5.Visible = True
            Group制震金具.Visible = False
            If ItemOffset = 20 Then
                Button仕様複写.Enabled = True
            End If
        End If

        ' Focus moves to Panel特殊壁 after either branch.
        Panel特殊壁.Select()
    End Sub

End Class
End Namespace
