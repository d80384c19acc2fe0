Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    Dim _selectAllOnMouseDown As Boolean = False
    ' Set when 補助線延長/連結 has saved the plan, which 戻る then reloads (ApplyWorkStyle).
    Dim _guideLineUndo As Boolean = False

    Private Sub HandleBoardMouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles main_bord.MouseUp
        Dim boardWidth As Integer
        Dim boardHeight As Integer
        Dim offsetX As Integer
        Dim offsetY As Integer

        ' The release point is converted to plan coordinates as HandleBoardMouseDown does.
        boardWidth = CInt(Int(main_bord.Width / SharedState.scaleFactor))
        boardHeight = CInt(Int(main_bord.Height / SharedState.scaleFactor))
        offsetX = CInt(Int(-boardWidth / 2 - (boardWidth * SharedState.GentenX)))
        offsetY = CInt(Int(boardHeight / 2 + (boardHeight * SharedState.GentenY)))
        ClickX = eventArgs.X / SharedState.scaleFactor + offsetX
        BaseOffset = offsetY - eventArgs.Y / SharedState.scaleFactor

        If eventArgs.Button <> System.Windows.Forms.MouseButtons.Left Then Exit Sub
        If SharedState.DxfMoveChk = True Then
            '2点移動: base point, then the point it moves to
            DispatchPointStyle()
            If SharedState.drawFlag = False Then
                StartBoardPoint(offsetX, offsetY)
            Else
                CommitTwoPointMove()
            End If
            Exit Sub
        End If
        If ZoomInButton2.Checked Then
            '拡大２: the frame dragged from the press fills the board
            If SharedState.drawFlag = True Then ZoomToFrame()
            Exit Sub
        End If
        If _clickCount > 0 Then
            '補助線延長・補助線連結: the guide line to change, then the one it reaches to
            PickGuideLine(offsetX, offsetY)
            Exit Sub
        End If
        _guideLineUndo = False

        If SharedState.bDown = True Then
            ' A frame started by the press (WorkStyle 2, 4, 5, 110 and 112) ends here.
            RefreshSelection()
            SharedState.drawFlag = False
            If (SharedState.WorkStyle = 4 Or SharedState.WorkStyle = 5) And _pendingLineCount > 0 Then
                ' The lifted rows wait for the base point. Leaving the tool with this status puts
                ' them back (CommitPendingLines).
                SharedState.MoveCopyChk = True
                ToolStripStatusLabel1.Text = Messages.oto()
            End If
        ElseIf SharedState.WorkSentakuSyile = 7 And SharedState.WorkStyle = 0 Then
            '部屋線消去: the 補助線 tool draws a type 11 line (エリア削除 and 部屋線消去全削除 remove them)
            DispatchPointStyle()
            If SharedState.drawFlag = False Then
                StartBoardPoint(offsetX, offsetY)
            Else
                XEnd = ClickX
                YEnd = BaseOffset
                AddBoardRow(11)
            End If
        ElseIf SharedState.WorkStyle = 1 Then
            '単線削除: the board and the floor area (or wall amounts) follow at once
            ProcessSelection()
            If SharedState.TansenSakujoChk = True Then
                SharedState.HozonCHK = True
                評点算定1()
                Call GamenSaihyoji()
            End If
        ElseIf SharedState.WorkStyle = 6 Then
            '選択: a line (in 柱 mode a column); in 床 and 小屋裏 mode a floor where no line is hit
            If SharedState.WorkSentakuSyile = 0 Or SharedState.WorkSentakuSyile = 6 Then SharedState.SentakuZumiChk = False
            If SharedState.WorkSentakuSyile = 3 Then DrawHighlights() Else HandleSelection()
            If (SharedState.WorkSentakuSyile = 0 Or SharedState.WorkSentakuSyile = 6) And SharedState.SentakuZumiChk = False Then HandleSelectionClick()
        ElseIf (SharedState.WorkStyle = 4 Or SharedState.WorkStyle = 5) And SharedState.MoveCopyChk = True Then
            '移動・複写: base point, then the point the held rows move to
            DispatchPointStyle()
            If SharedState.drawFlag = False Then
                StartBoardPoint(offsetX, offsetY)
                ' MouseMove draws up to 10 held rows at these offsets from the cursor.
                If _pendingLineCount <= 10 Then
                    Dim n As Integer
                    For n = 1 To _pendingLineCount
                        SharedState.ptSakuzu(n * 2 - 2).X = Int((Val(SavedCadData(n, 1)) - XStart) * SharedState.scaleFactor)
                        SharedState.ptSakuzu(n * 2 - 2).Y = -Int((Val(SavedCadData(n, 2)) - YStart) * SharedState.scaleFactor)
                        SharedState.ptSakuzu(n * 2 - 1).X = Int((Val(SavedCadData(n, 3)) - XStart) * SharedState.scaleFactor)
                        SharedState.ptSakuzu(n * 2 - 1).Y = -Int((Val(SavedCadData(n, 4)) - YStart) * SharedState.scaleFactor)
                    Next
                    _gridY = 0
                Else
                    _gridY = 1
                End If
            Else
                CommitClickOffset()
            End If
        ElseIf (SharedState.WorkStyle = 0 And SharedState.WorkSentakuSyile <> 7) Or _
            (SharedState.WorkSentakuSyile = 1 And (SharedState.WorkStyle > 7 And SharedState.WorkStyle < 18 Or SharedState.WorkStyle > 37 And SharedState.WorkStyle < 48 Or SharedState.WorkStyle > 48 And SharedState.WorkStyle < 69)) Then
            '補助線・壁: start point, then end point
            DispatchPointStyle()
            If SharedState.drawFlag = False Then
                StartBoardPoint(offsetX, offsetY)
            Else
                CommitClickOffset()
            End If
        ElseIf SharedState.WorkStyle = 3 And (SharedState.WorkSentakuSyile = 0 Or SharedState.WorkSentakuSyile = 6) Then
            '四角床: first corner, then the opposite corner
            DispatchPointStyle()
            If SharedState.drawFlag = False Then
                StartBoardPoint(offsetX, offsetY)
            Else
                XEnd = ClickX
                YEnd = BaseOffset
                ' BuildWallCadLines adds the rectangle WWCoord X1..X2, Y1..Y2 around the click.
                SharedState.WWCoordX1 = Math.Min(XStart, XEnd) - ClickX
                SharedState.WWCoordX2 = Math.Max(XStart, XEnd) - ClickX
                SharedState.WWCoordY1 = Math.Min(YStart, YEnd) - BaseOffset
                SharedState.WWCoordY2 = Math.Max(YStart, YEnd) - BaseOffset
                SharedState.SutiNyurokuData(16) = 0
                SharedState.SutiNyurokuData(17) = 0
                BuildWallCadLines()
                SharedState.drawFlag = False
                ToolStrip戻る.Enabled = True
                戻るToolStripMenuItem.Enabled = True
            End If
        ElseIf SharedState.WorkSentakuSyile = 3 And (SharedState.WorkStyle = 19 Or SharedState.WorkStyle = 23 Or SharedState.WorkStyle = 24) Then
            '単柱 (type 6)・通し柱 (8)・出隅柱 (9): one click
            DispatchPointStyle()
            XStart = ClickX : YStart = BaseOffset
            XEnd = ClickX : YEnd = BaseOffset
            If SharedState.WorkStyle = 19 Then AddBoardRow(6) Else AddBoardRow(SharedState.WorkStyle - 15)
        ElseIf SharedState.WorkSentakuSyile = 4 And SharedState.WorkStyle = 20 Then
            '梁: start point, then end point
            DispatchPointStyle()
            If SharedState.drawFlag = False Then
                StartBoardPoint(offsetX, offsetY)
            Else
                XEnd = ClickX
                YEnd = BaseOffset
                AddBoardRow(7)
            End If
        ElseIf SharedState.WorkSentakuSyile = 2 And (SharedState.WorkStyle = 21 Or SharedState.WorkStyle = 22) Then
            '通り芯 Ｘ・Ｙ: one click
            AddSinEntry()
        ElseIf SharedState.WorkStyle = 35 And SharedState.drawFlag = True Then
            '数値入力: the shape set in the attribute editor is placed at the click; the editor
            'comes back for the next one, and its 終了 gives the menus and tools back
            BuildWallCadLines()
            OpenAttributeEditorWithSelection()
        ElseIf SharedState.WorkStyle = 7 And SharedState.WorkSentakuSyile = 0 Then
            '三角床: three corners; the third click adds the triangle as BuildWallCadLines does
            DispatchPointStyle()
            PointXs(_inputStep) = ClickX
            PointYs(_inputStep) = BaseOffset
            StartBoardPoint(offsetX, offsetY)
            _inputStep = _inputStep + 1
            If _inputStep = 3 Then
                _inputStep = 0
                SharedState.drawFlag = False
                SharedState.Kaku3Count = SharedState.Kaku3Count + 1
                For k As Integer = 0 To 2
                    SharedState.LineCount = SharedState.LineCount + 1
                    SharedState.CadData(SharedState.LineCount, 0) = 5
                    SharedState.CadData(SharedState.LineCount, 1) = Int((PointXs(k) * 10 + 0.1)) / 10
                    SharedState.CadData(SharedState.LineCount, 2) = Int((PointYs(k) * 10 + 0.1)) / 10
                    SharedState.CadData(SharedState.LineCount, 3) = Int((PointXs((k + 1) Mod 3) * 10 + 0.1)) / 10
                    SharedState.CadData(SharedState.LineCount, 4) = Int((PointYs((k + 1) Mod 3) * 10 + 0.1)) / 10
                    SharedState.CadData(SharedState.LineCount, 5) = SharedState.Situmei
                    SharedState.CadData(SharedState.LineCount, 6) = 1
                    SharedState.CadData(SharedState.LineCount, 7) = 7
                    SharedState.CadData(SharedState.LineCount, 8) = SharedState.Kaisu
                    SharedState.CadData(SharedState.LineCount, 9) = SharedState.Kaku3Count
                    SharedState.CadData(SharedState.LineCount, 10) = 8
                    SharedState.CadData(SharedState.LineCount, 14) = SharedState.SitumeiHyoji1
                    SharedState.CadData(SharedState.LineCount, 15) = SharedState.FloorAttribute
                Next
                SharedState.HozonCHK = True
                ToolStrip戻る.Enabled = True
                戻るToolStripMenuItem.Enabled = True
                Call ProcessCadData()
                Call GamenSaihyoji()
            End If
        ElseIf SharedState.WorkStyle = 18 And SharedState.ParallelCopyChk = True Then
            '平行複写: the clicked line is copied (OffsetBord 複写) or moved Oset towards the click
            FindNearestIntersection()
            If _hitIndex > 0 Then
                CalcOffsetWall()
                If SharedState.CopyMoveChk = 0 Then
                    SharedState.LineCount = SharedState.LineCount + 1
                    For j As Integer = 0 To 79
                        SharedState.CadData(SharedState.LineCount, j) = SharedState.CadData(_hitIndex, j)
                    Next
                    _hitIndex = SharedState.LineCount
                End If
                SharedState.CadData(_hitIndex, 1) = Int((SharedState.WCoordX1 * 10 + 0.1)) / 10
                SharedState.CadData(_hitIndex, 2) = Int((SharedState.WCoordY1 * 10 + 0.1)) / 10
                SharedState.CadData(_hitIndex, 3) = Int((SharedState.WCoordX2 * 10 + 0.1)) / 10
                SharedState.CadData(_hitIndex, 4) = Int((SharedState.WCoordY2 * 10 + 0.1)) / 10
                SharedState.HozonCHK = True
                Call ProcessCadData()
                Call GamenSaihyoji()
            End If
        ElseIf SharedState.WorkStyle = 111 Then
            '計測
            DispatchPointStyle()
            If SharedState.drawFlag = False Then
                StartBoardPoint(offsetX, offsetY)
            Else
                Label計測表示.Text = Format(Math.Sqrt((ClickX - XStart) ^ 2 + (BaseOffset - YStart) ^ 2), Messages.ieo())
                SharedState.drawFlag = False
            End If
        ElseIf SharedState.WorkSentakuSyile = 4 And (SharedState.WorkStyle = 37 Or SharedState.WorkStyle = 69) Then
            '垂れ壁 (type 74)・垂腰壁 (type 75): start point, then end point
            DispatchPointStyle()
            If SharedState.drawFlag = False Then
                StartBoardPoint(offsetX, offsetY)
            Else
                XEnd = ClickX
                YEnd = BaseOffset
                If SharedState.WorkStyle = 37 Then AddBoardRow(74) Else AddBoardRow(75)
            End If
        ElseIf SharedState.WorkStyle = 32 Then
            '火打: the brace OffsetBord shows (corner HiutiNO, offset OsetHiuti) is added at the click
            DispatchPointStyle()
            Dim sx As Integer = 1
            Dim sy As Integer = 1
            If SharedState.HiutiNO >= 2 Then sx = -1
            If SharedState.HiutiNO = 1 Or SharedState.HiutiNO = 2 Then sy = -1
            XStart = ClickX + SharedState.OsetHiuti(0) + sx * 747
            YStart = BaseOffset + SharedState.OsetHiuti(1) + sy * 153
            XEnd = ClickX + SharedState.OsetHiuti(0) + sx * 153
            YEnd = BaseOffset + SharedState.OsetHiuti(1) + sy * 747
            AddBoardRow(12)
        ElseIf (SharedState.WorkSentakuSyile = 11 And SharedState.WorkStyle = 31) Or _
            (SharedState.WorkSentakuSyile = 12 And SharedState.WorkStyle >= 120 And SharedState.WorkStyle <= 123) Then
            '多角入力 (床剛性) and the 面積 lines: vertices in TakakuX/Y from 1; a click on vertex 1 closes
            DispatchPointStyle()
            If SharedState.drawFlag = False Or Not _isRecording Then
                SharedState.TakakuCount = 1
                _isRecording = True
                SharedState.Sankaku = 1
            End If
            SharedState.TakakuX(SharedState.TakakuCount) = ClickX
            SharedState.TakakuY(SharedState.TakakuCount) = BaseOffset
            SharedState.TakakuCount = SharedState.TakakuCount + 1
            StartBoardPoint(offsetX, offsetY)
            ' MouseMove also draws from vertex 1 (Sptk, on screen) to the cursor.
            If SharedState.TakakuCount = 2 Then Sptk = main_bord.PointToScreen(SharedState.ptStart) : _gridY = 0
            If SharedState.TakakuCount > 4 And Math.Abs(ClickX - SharedState.TakakuX(1)) <= SharedState.SakuzuGosa And Math.Abs(BaseOffset - SharedState.TakakuY(1)) <= SharedState.SakuzuGosa Then
                CommitPolygon()
            Else
                Call GamenSaihyoji()
                DrawTakakuLines()
                main_bord.Refresh()
            End If
        ElseIf SharedState.WorkSentakuSyile = 13 And (SharedState.WorkStyle = 124 Or SharedState.WorkStyle = 125) Then
            '外壁 (kind 1)・内壁 (kind 2) lines: start point, then end point, as KabetyoData rows
            DispatchPointStyle()
            If SharedState.drawFlag = False Then
                StartBoardPoint(offsetX, offsetY)
            Else
                SharedState.drawFlag = False
                SharedState.KabetyoData(SharedState.KabetyoCount, 0) = SharedState.Kaisu
                SharedState.KabetyoData(SharedState.KabetyoCount, 1) = Int(XStart * 10 + 0.1) / 10
                SharedState.KabetyoData(SharedState.KabetyoCount, 2) = Int(YStart * 10 + 0.1) / 10
                SharedState.KabetyoData(SharedState.KabetyoCount, 4) = Int(ClickX * 10 + 0.1) / 10
                SharedState.KabetyoData(SharedState.KabetyoCount, 5) = Int(BaseOffset * 10 + 0.1) / 10
                SharedState.KabetyoData(SharedState.KabetyoCount, 7) = SharedState.WorkStyle - 123
                SharedState.KabetyoData(SharedState.KabetyoCount, 9) = 1
                SharedState.KabetyoCount = SharedState.KabetyoCount + 1
                SharedState.HozonCHK = True
                Call GamenSaihyoji()
            End If
        ElseIf SharedState.WorkStyle = 300 Then
            '境界線: two corners give the four edges of the range frame (KyokaiData rows 1-4)
            DispatchPointStyle()
            If SharedState.drawFlag = False Then
                StartBoardPoint(offsetX, offsetY)
            Else
                SharedState.drawFlag = False
                Dim cx() As Object = {XStart, ClickX, ClickX, XStart, XStart}
                Dim cy() As Object = {YStart, YStart, BaseOffset, BaseOffset, YStart}
                For k As Integer = 1 To 4
                    SharedState.KyokaiData(k, 1) = Int(cx(k - 1) * 10 + 0.1) / 10
                    SharedState.KyokaiData(k, 2) = Int(cy(k - 1) * 10 + 0.1) / 10
                    SharedState.KyokaiData(k, 3) = Int(cx(k) * 10 + 0.1) / 10
                    SharedState.KyokaiData(k, 4) = Int(cy(k) * 10 + 0.1) / 10
                Next
                SharedState.KyokaiData(1, 0) = 1000
                表示座標範囲線削除ToolStripMenuItem.Enabled = True
                SharedState.HozonCHK = True
                Call GamenSaihyoji()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Ends the polygon in TakakuX/Y 1 to TakakuCount - 1 (the last one lies on vertex 1): in
    ''' 床剛性 each edge becomes a type 13 row of the new group YukaGoseiCount; in 面積ライン it
    ''' becomes a MensekiData row of the new group KobetuMensekiCount, of kind 1 床面積, 4 屋根,
    ''' 2 バルコニー or 3 小屋裏物置 (WorkStyle 120 to 123). Undo takes back the last group.
    ''' </summary>
    Private Sub CommitPolygon()
        SharedState.drawFlag = False
        SharedState.Sankaku = 0 : _isRecording = False
        SharedState.TakakuX(SharedState.TakakuCount - 1) = SharedState.TakakuX(1)
        SharedState.TakakuY(SharedState.TakakuCount - 1) = SharedState.TakakuY(1)
        Dim area As Double = 0
        If SharedState.WorkSentakuSyile = 11 Then
            SharedState.YukaGoseiCount = SharedState.YukaGoseiCount + 1
            For i As Integer = 1 To SharedState.TakakuCount - 2
                area = area + (SharedState.TakakuX(i) * SharedState.TakakuY(i + 1) - SharedState.TakakuX(i + 1) * SharedState.TakakuY(i)) / 2000000
            Next
        Else
            SharedState.KobetuMensekiCount = SharedState.KobetuMensekiCount + 1
        End If
        For i As Integer = 1 To SharedState.TakakuCount - 2
            If SharedState.WorkSentakuSyile = 11 Then
                ' Kept in drawing order: FillFloorRigidityAreas takes columns 1, 2 of each row as a vertex.
                SharedState.LineCount = SharedState.LineCount + 1
                SharedState.CadData(SharedState.LineCount, 0) = 13
                SharedState.CadData(SharedState.LineCount, 1) = Int(SharedState.TakakuX(i) * 10 + 0.1) / 10
                SharedState.CadData(SharedState.LineCount, 2) = Int(SharedState.TakakuY(i) * 10 + 0.1) / 10
                SharedState.CadData(SharedState.LineCount, 3) = Int(SharedState.TakakuX(i + 1) * 10 + 0.1) / 10
                SharedState.CadData(SharedState.LineCount, 4) = Int(SharedState.TakakuY(i + 1) * 10 + 0.1) / 10
                SharedState.CadData(SharedState.LineCount, 8) = SharedState.Kaisu
                SharedState.CadData(SharedState.LineCount, 9) = SharedState.YukaGoseiCount
                ' The floor spec picked in the list Button壁表示切替 opens (HorizontalFloorNo; 1 and
                ' below read as spec 1) with the ratio the attribute editor gives it, no brace (26),
                ' and the area in m2 that ResetAndCalculateRatios multiplies by the ratio.
                SharedState.CadData(SharedState.LineCount, 10) = Math.Max(SharedState.HorizontalFloorNo, 1)
                SharedState.CadData(SharedState.LineCount, 6) = Val(Choose(SharedState.CadData(SharedState.LineCount, 10), 2, 1.6, 1, 1.4, 1.12, 0.7, 3, 1.2, 0.5, 0.39, 0.3, 0.26, 0.24, 0.7, 0.5, 0.28, 0.2, 0.1, 0, _
                    SharedState.TokuYukaSiyo(0, 1), SharedState.TokuYukaSiyo(1, 1), SharedState.TokuYukaSiyo(2, 1), SharedState.TokuYukaSiyo(3, 1), SharedState.TokuYukaSiyo(4, 1)))
                SharedState.CadData(SharedState.LineCount, 11) = Math.Round(Math.Abs(area), 2)
                SharedState.CadData(SharedState.LineCount, 12) = 26
            Else
                SharedState.MensekiData(SharedState.MensekiCount, 0) = SharedState.Kaisu
                SharedState.MensekiData(SharedState.MensekiCount, 1) = Int(SharedState.TakakuX(i) * 10 + 0.1) / 10
                SharedState.MensekiData(SharedState.MensekiCount, 2) = Int(SharedState.TakakuY(i) * 10 + 0.1) / 10
                SharedState.MensekiData(SharedState.MensekiCount, 4) = Int(SharedState.TakakuX(i + 1) * 10 + 0.1) / 10
                SharedState.MensekiData(SharedState.MensekiCount, 5) = Int(SharedState.TakakuY(i + 1) * 10 + 0.1) / 10
                SharedState.MensekiData(SharedState.MensekiCount, 7) = Choose(SharedState.WorkStyle - 119, 1, 4, 2, 3)
                SharedState.MensekiData(SharedState.MensekiCount, 8) = SharedState.KobetuMensekiCount
                SharedState.MensekiData(SharedState.MensekiCount, 9) = 1
                SharedState.MensekiCount = SharedState.MensekiCount + 1
            End If
        Next
        SharedState.TakakuCount = 0
        SharedState.HozonCHK = True
        ToolStrip戻る.Enabled = True
        戻るToolStripMenuItem.Enabled = True
        Call ProcessCadData()
        Call GamenSaihyoji()
    End Sub

    ''' <summary>
    ''' Takes the click (ClickX, BaseOffset) as the start point that MouseMove draws from.
    ''' </summary>
    Private Sub StartBoardPoint(ByVal offsetX As Integer, ByVal offsetY As Integer)
        XStart = ClickX
        YStart = BaseOffset
        SharedState.ptStart.X = CType((ClickX - offsetX) * SharedState.scaleFactor, Integer)
        SharedState.ptStart.Y = CType((offsetY - BaseOffset) * SharedState.scaleFactor, Integer)
        SharedState.drawFlag = True
        SharedState.ptEnd.X = -500000
        SharedState.ptEnd.Y = -500000
    End Sub

    ''' <summary>
    ''' Commits the click as the typed offset from XStart, YStart would be (ApplyMoveOffset). With
    ''' Shift held, the end keeps the start's X or Y as MouseMove shows it.
    ''' </summary>
    Private Sub CommitClickOffset()
        If SharedState.ShiftDownChk Then
            If Math.Abs(ClickX - XStart) <= Math.Abs(BaseOffset - YStart) Then
                ClickX = XStart
            Else
                BaseOffset = YStart
            End If
        End If
        Text属性移動Ｘ.Text = Str(Math.Round(ClickX - XStart, 1))
        Text属性移動Ｙ.Text = Str(Math.Round(BaseOffset - YStart, 1))
        ApplyMoveOffset()
    End Sub

    ''' <summary>
    ''' Adds a row of type kind (6, 8, 9 column, one point; 7 beam; 11 room-line erase; 12 brace; 74, 75
    ''' hanging walls) from XStart, YStart to XEnd, YEnd, as ApplyMoveOffset adds a guide line.
    ''' Undo (WorkStyle 0, 19, 20, 23, 24, 37, 69) clears the last row again.
    ''' </summary>
    Private Sub AddBoardRow(ByVal kind As Integer)
        SharedState.drawFlag = False
        If SharedState.LineCount = 1000 Then
            MessageBox.Show(Messages.LineLimitReached(), Messages.WarningTitle(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        SharedState.LineCount = SharedState.LineCount + 1
        SharedState.CadData(SharedState.LineCount, 0) = kind
        Call NormalizeLineCoordinates()
        ' Loading a file sets 26 in column 7 of every type 6 row; selection marks it 5.
        If kind = 6 Then SharedState.CadData(SharedState.LineCount, 7) = 26
        SharedState.CadData(SharedState.LineCount, 8) = SharedState.Kaisu
        SharedState.HozonCHK = True
        ToolStrip戻る.Enabled = True
        戻るToolStripMenuItem.Enabled = True
        Call ProcessCadData()
        Call GamenSaihyoji()
    End Sub

    ''' <summary>
    ''' Ends the 2点移動 that StartDxfMove began: the plan moves by the offset between the two
    ''' clicks (truncated to 0.1 as zokuseihensyu1 does), UndoTwoMenu takes it back, and the menus,
    ''' buttons and status texts StartDxfMove changed are restored.
    ''' </summary>
    Private Sub CommitTwoPointMove()
        SharedState.drawFlag = False
        SharedState.DxfMoveChk = False
        SharedState.GentenIDOX = Fix((ClickX - XStart) * 10) / 10
        SharedState.GentenIDOY = Fix((BaseOffset - YStart) * 10) / 10
        If Not (SharedState.GentenIDOX = 0 And SharedState.GentenIDOY = 0) Then EnableUndoAndResetOrigins()
        ファイルToolStripMenuItem.Enabled = True
        読込履歴ToolStripMenuItem.Enabled = True
        編集ToolStripMenuItem.Enabled = True
        表示ToolStripMenuItem.Enabled = True
        印刷ToolStripMenuItem.Enabled = True
        環境設定ToolStripMenuItem.Enabled = True
        GroupBox1.Enabled = True
        GroupBox2.Enabled = True
        ToolStrip新規作成.Enabled = True
        ToolStrip開く.Enabled = True
        ToolStrip保存.Enabled = True
        ToolStrip印刷.Enabled = True
        ToolStrip概要.Enabled = True
        ToolStrip計算結果.Enabled = True
        ToolStripＸ方向軸組.Enabled = True
        YAxisFrameButton.Enabled = True
        ToolStrip斜め軸組.Enabled = True
        ToolStripStatusLabel1.Text = _previousStatusText
        ToolStripStatusLabel2.Text = _savedStatusText2
        Call GamenSaihyoji()
    End Sub

    ''' <summary>
    ''' Ends 拡大２ (HandleDrawCommand Case 10): the frame from XStart, YStart to the release fills
    ''' the board within the scales the zoom buttons allow (0.01 to 0.08), centred on the frame,
    ''' and the controls Case 10 locked are given back.
    ''' </summary>
    Private Sub ZoomToFrame()
        SharedState.drawFlag = False
        SharedState.bDown = False
        If ClickX <> XStart And BaseOffset <> YStart Then
            SharedState.scaleFactor = Math.Max(0.01, Math.Min(0.08, Math.Min(main_bord.Width / Math.Abs(ClickX - XStart), main_bord.Height / Math.Abs(BaseOffset - YStart))))
            SharedState.GentenX = -(XStart + ClickX) / 2 / (main_bord.Width / SharedState.scaleFactor)
            SharedState.GentenY = (YStart + BaseOffset) / 2 / (main_bord.Height / SharedState.scaleFactor)
        End If
        ZoomInButton2.Checked = False
        GroupBox1.Enabled = True
        GroupBox2.Enabled = True
        List室名一覧.Enabled = True
        ToolStrip1.Enabled = True
        Call GamenSaihyoji()
    End Sub

    ''' <summary>
    ''' 補助線延長 (_clickCount 1) and 補助線連結 (2): the first click picks the guide line to change
    ''' (FindNearestIntersection finds only guide lines then), the second the line it reaches to.
    ''' 延長 moves the first line's end nearer the crossing of the two lines onto it; 連結 does so
    ''' for both lines. Then the controls BeginGuideLineExtend/Join locked are given back, and
    ''' 戻る reloads the plan saved before the change.
    ''' </summary>
    Private Sub PickGuideLine(ByVal offsetX As Integer, ByVal offsetY As Integer)
        FindNearestIntersection()
        If _hitIndex = 0 Or (SharedState.drawFlag = True And _hitIndex = _selectedRow) Then
            Console.Beep()
            Exit Sub
        ElseIf SharedState.drawFlag = False Then
            _selectedRow = _hitIndex
            StartBoardPoint(offsetX, offsetY)
            Exit Sub
        End If
        SharedState.drawFlag = False
        Dim a() As Double = {SharedState.CadData(_selectedRow, 1), SharedState.CadData(_selectedRow, 2), SharedState.CadData(_selectedRow, 3), SharedState.CadData(_selectedRow, 4)}
        Dim b() As Double = {SharedState.CadData(_hitIndex, 1), SharedState.CadData(_hitIndex, 2), SharedState.CadData(_hitIndex, 3), SharedState.CadData(_hitIndex, 4)}
        Dim d As Double = (a(2) - a(0)) * (b(3) - b(1)) - (a(3) - a(1)) * (b(2) - b(0))
        If Math.Abs(d) < 0.000001 Then
            ' Parallel lines never cross.
            Console.Beep()
        Else
            SaveCadData()
            _guideLineUndo = True
            Dim t As Double = ((b(0) - a(0)) * (b(3) - b(1)) - (b(1) - a(1)) * (b(2) - b(0))) / d
            Dim px As Double = Int((a(0) + t * (a(2) - a(0))) * 10 + 0.1) / 10
            Dim py As Double = Int((a(1) + t * (a(3) - a(1))) * 10 + 0.1) / 10
            Dim rows As Integer() = {_selectedRow}
            If _clickCount = 2 Then rows = New Integer() {_selectedRow, _hitIndex}
            For Each row As Integer In rows
                Dim k As Integer = 3
                If (SharedState.CadData(row, 1) - px) ^ 2 + (SharedState.CadData(row, 2) - py) ^ 2 < (SharedState.CadData(row, 3) - px) ^ 2 + (SharedState.CadData(row, 4) - py) ^ 2 Then k = 1
                SharedState.CadData(row, k) = px
                SharedState.CadData(row, k + 1) = py
            Next
            SharedState.HozonCHK = True
            戻るToolStripMenuItem.Enabled = True
            ToolStrip戻る.Enabled = True
        End If
        _clickCount = 0
        ToolStripStatusLabel1.Text = _previousStatusText
        ファイルToolStripMenuItem.Enabled = True
        読込履歴ToolStripMenuItem.Enabled = True
        編集ToolStripMenuItem.Enabled = True
        表示ToolStripMenuItem.Enabled = True
        環境設定ToolStripMenuItem.Enabled = True
        ヘルプToolStripMenuItem.Enabled = True
        GroupBox1.Enabled = True
        GroupBox2.Enabled = True
        Panel属性移動.Enabled = True
        ListBox7.Enabled = True
        Group精密Box.Enabled = True
        List室名一覧.Enabled = True
        Button接合金物一覧.Enabled = True
        Panel筋かい表.Enabled = True
        Call GamenSaihyoji()
    End Sub

    Private Sub StartSplitterDrag(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        If SharedState.AxisDisplay = 0 Or SharedState.AxisDisplay = 4 Then
            Exit Sub
        End If
        ' The same gap that OnSplitterMouseMove marks with the split cursor.
        If e.Button = Windows.Forms.MouseButtons.Left And _
        e.X > sub_bord.Left And e.X < sub_bord.Left + sub_bord.Width And _
        e.Y > sub_bord.Top + sub_bord.Height And e.Y < ShigutiMainBord.Top Then
            _isDragging2 = True
            _dragOrigin = e.Location
            _subBordStartHeight = sub_bord.Height
            _mainBordStartTop = ShigutiMainBord.Top
            _mainBordStartHeight = ShigutiMainBord.Height
            Cursor.Current = Cursors.HSplit
        End If
    End Sub

    Private Sub StartPanelDrag(sender As Object, e As MouseEventArgs) Handles Panel壁仕様複写.MouseDown, Panel壁仕様設定新.MouseDown, Panel壁仕様変更表.MouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            _isDragging2 = True
            _dragOrigin = e.Location
            sender.Cursor = Cursors.SizeAll
        End If
    End Sub

    Private Sub StartShigutiDrag(sender As Object, e As MouseEventArgs) Handles ShigutiSubBord.MouseDown
        If (ShigutiSubBord.Width > ShigutiMainBord.Width) Or (ShigutiSubBord.Height > ShigutiMainBord.Height) Then
            If e.Button = System.Windows.Forms.MouseButtons.Left Then
                _isDragging2 = True
                _dragOrigin = e.Location
                ShigutiSubBord.Cursor = Cursors.Hand
            End If
        End If
    End Sub

    Private Sub ShowJointHardwareList(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button接合金物一覧.Click
        If SharedState.LineCount = 0 Then
            Exit Sub
        End If

        ファイルToolStripMenuItem.Enabled = False
        読込履歴ToolStripMenuItem.Enabled = False
        編集ToolStripMenuItem.Enabled = False
        表示ToolStripMenuItem.Enabled = False
        表示２ToolStripMenuItem.Enabled = False
        印刷ToolStripMenuItem.Enabled = False
        環境設定ToolStripMenuItem.Enabled = False
        ヘルプToolStripMenuItem.Enabled = False

        System.Windows.Forms.Application.DoEvents()

        Panel入力状態.Enabled = False
        GroupBox1.Enabled = False
        GroupBox2.Enabled = False
        ToolStrip1.Enabled = False
        main_bord.Enabled = False

        ' The calculation in the window's Load reports its progress here and hides the panel.
        If SharedState.SetugoKekkaKeisanCHK = False Then
            ProgressBar進捗.Value = 0
            Panel進捗.Visible = True
        End If

        ' The value 0 opens the joint results (hardware list).
        SharedState.KekkaFormChk = 0
        SetugoKekka.Show()
    End Sub

    Private Sub NewFileClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 新規作成ToolStripMenuItem.Click, ToolStrip新規作成.Click
        If SharedState.HozonCHK = True Then
            ' The default button is No, as for AUTO開く.
            If MessageBox.Show(Messages.MSGFORMG0001(), Messages.Get_GTITLE012(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then Exit Sub
        End If
        Timer2.Enabled = False
        ResetToNewFile()
        ' The new building has no file yet, as after FileNew in OpenProjectFile.
        SharedState.FileName = ""
        If SharedState.JidoHozonChk = True Then
            Timer2.Enabled = True
        End If
        _autoSaveSuspended = False
        SharedState.HozonTime = 0
    End Sub

    Private Sub OpenMenuClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 開くToolStripMenuItem.Click
        HandleDrawCommand(ToolStrip開く, e)
    End Sub

    Private Sub SaveMenuClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 上書き保存ToolStripMenuItem.Click
        HandleDrawCommand(ToolStrip保存, e)
    End Sub

    Private Sub SaveAsMenuClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 名前を付けて保存ToolStripMenuItem.Click
        SaveFileAsSimple()
    End Sub

    Private Sub UndoMenuClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 戻るToolStripMenuItem.Click
        HandleDrawCommand(ToolStrip戻る, e)
    End Sub

    Private Sub AttributeEditMenuClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 属性編集ToolStripMenuItem.Click
        OpenAttributeEditorReadOnly()
    End Sub

    Private Sub ExitMenuClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 終了ToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub VersionMenuClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles バージョン情報ToolStripMenuItem.Click
        ' Versionaa enables this window again when it closes.
        Me.Enabled = False
        Versionaa.Show()
    End Sub

    Private Sub SelectTextOnEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
    Text制震仕口.Enter, Text制震仕口剛性.Enter, Text制震仕口耐力.Enter, Text制震壁付.Enter, Text制震壁付剛性.Enter, Text制震壁付耐力.Enter, Text地形注意事項.Enter, Text地盤注意事項.Enter, _
    Text基礎注意事項.Enter, Text属性移動座標Ｘ.Enter, Text属性移動座標Ｙ.Enter, Text属性移動Ｘ.Enter, Text属性移動Ｙ.Enter, Text床倍率1.Enter, Text床倍率2.Enter, Text床倍率3.Enter, _
    Text床倍率4.Enter, Text床倍率5.Enter, Text床倍率仕様1.Enter, Text床倍率仕様2.Enter, Text床倍率仕様3.Enter, Text床倍率仕様4.Enter, Text床倍率仕様5.Enter, Text建物仕様外壁.Enter, _
    Text建物仕様屋根.Enter, Text形状割増１階.Enter, Text形状割増２階.Enter, Text形状割増３階.Enter, Text最深積雪量.Enter, Text無開壁長X1.Enter, Text無開壁長X2.Enter, Text無開壁長X3.Enter, _
    Text無開壁長Y1.Enter, Text無開壁長Y2.Enter, Text無開壁長Y3.Enter, Text無開建長X1.Enter, Text無開建長X2.Enter, Text無開建長X3.Enter, Text無開建長Y1.Enter, Text無開建長Y2.Enter, _
    Text無開建長Y3.Enter, Text精密地盤所見.Enter, Text精密構面所見.Enter, Text精密横架材所見.Enter, Text設計事登録.Enter, Text設計住所１.Enter, Text設計住所２.Enter, Text設計氏名.Enter, _
    Text設計資格.Enter, Text設計郵便.Enter, Text設計電話.Enter, Text軟弱地盤割増.Enter, Text１間寸法.Enter
        sender.SelectAll()
        ' A click that gives focus would replace the selection with a caret, so the next MouseDown
        ' selects all once more.
        If Control.MouseButtons <> MouseButtons.None Then
            _selectAllOnMouseDown = True
        End If
    End Sub

    Private Sub SelectTextOnMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _
    Text制震仕口.MouseDown, Text制震仕口剛性.MouseDown, Text制震仕口耐力.MouseDown, Text制震壁付.MouseDown, Text制震壁付剛性.MouseDown, Text制震壁付耐力.MouseDown, Text地形注意事項.MouseDown, Text地盤注意事項.MouseDown, _
    Text基礎注意事項.MouseDown, Text属性移動座標Ｘ.MouseDown, Text属性移動座標Ｙ.MouseDown, Text属性移動Ｘ.MouseDown, Text属性移動Ｙ.MouseDown, Text床倍率1.MouseDown, Text床倍率2.MouseDown, Text床倍率3.MouseDown, _
    Text床倍率4.MouseDown, Text床倍率5.MouseDown, Text床倍率仕様1.MouseDown, Text床倍率仕様2.MouseDown, Text床倍率仕様3.MouseDown, Text床倍率仕様4.MouseDown, Text床倍率仕様5.MouseDown, Text建物仕様外壁.MouseDown, _
    Text建物仕様屋根.MouseDown, Text形状割増１階.MouseDown, Text形状割増２階.MouseDown, Text形状割増３階.MouseDown, Text最深積雪量.MouseDown, Text無開壁長X1.MouseDown, Text無開壁長X2.MouseDown, Text無開壁長X3.MouseDown, _
    Text無開壁長Y1.MouseDown, Text無開壁長Y2.MouseDown, Text無開壁長Y3.MouseDown, Text無開建長X1.MouseDown, Text無開建長X2.MouseDown, Text無開建長X3.MouseDown, Text無開建長Y1.MouseDown, Text無開建長Y2.MouseDown, _
    Text無開建長Y3.MouseDown, Text精密地盤所見.MouseDown, Text精密構面所見.MouseDown, Text精密横架材所見.MouseDown, Text設計事登録.MouseDown, Text設計住所１.MouseDown, Text設計住所２.MouseDown, Text設計氏名.MouseDown, _
    Text設計資格.MouseDown, Text設計郵便.MouseDown, Text設計電話.MouseDown, Text軟弱地盤割増.MouseDown, Text１間寸法.MouseDown
        If _selectAllOnMouseDown = True Then
            sender.SelectAll()
            _selectAllOnMouseDown = False
        End If
    End Sub

End Class
End Namespace
