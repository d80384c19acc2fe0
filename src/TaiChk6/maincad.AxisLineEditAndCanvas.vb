' Hit-tests clicks on the axis-line drawing and repaints its canvas. HandleLineClick and
' SelectWorkLine test the click point (ClickX, BaseOffset) against the SharedState line tables
' with the same distance-and-span test, and the first line that passes wins. HandleLineClick
' deletes that line, compacts its table and recounts it. SelectWorkLine only stores the hit index
' in SharedState.SinWorkLine and loads that line's column 18 name into the attribute form. Both
' call GamenSaihyoji only when a line was hit. RedrawCanvas replaces the sub_bord bitmap and
' _drawGraphics, sets a y-up world transform scaled by SharedState.scaleFactor, then draws grid,
' level lines, frame and labels.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Drawing surface for the current sub_bord bitmap. RedrawCanvas disposes it and creates a new
    ''' one each time it replaces the bitmap, and leaves its world transform y-up.
    ''' </summary>
    Dim _drawGraphics As Graphics

    ''' <summary>
    ''' Deletes the first line under the click. Diagonal lines in NanameSinData are tried first;
    ''' only if none is hit are the axis lines in SinData tried. Each table's column 0 marks a row
    ''' as used and columns 1-4 hold X1, Y1, X2, Y2.
    ''' </summary>
    Private Sub HandleLineClick()
        Dim Ax, Ay As Double
        Dim XTen As Double
        Dim k, kk, GG As Integer
        ' Scratch buffer for compaction; surviving rows are packed into rows 1..kk before being
        ' copied back.
        Dim ary(1000, 29) As Object
        Dim X1, Y1 As Double
        Dim X2, Y2 As Double
        Dim wGosa As Double

        Dim ABx, ABy, PAx, PAy As Double
        Dim S, S_2, R As Double
        Dim R_2 As Double

        X1 = 0
        Y1 = 0
        X2 = 0
        Y2 = 0
        ToolStripStatusLabel1.Text = Messages.ProcessingStatus()
        _hitIndex = 0
        ' Tolerance for the R_2 test, so a line counts only when its distance margin is clearly
        ' positive.
        XTen = 1 / 1000000
        Ax = ClickX  '座標チェック
        Ay = BaseOffset
        wGosa = SharedState.Gosa

        '######   斜め線選択　###############################
        Do '近い座標があれば処理
            ' The Do block runs once: Exit Do leaves it after one pass, and Exit Sub inside
            ' returns early when a diagonal line is hit, so axis lines are tested only when no
            ' diagonal line matched.
            If SharedState.NanameSinCount <> 0 Then
                For k = 1 To SharedState.NanameSinCount
                    X1 = SharedState.NanameSinData(k, 1)
                    Y1 = SharedState.NanameSinData(k, 2)
                    X2 = SharedState.NanameSinData(k, 3)
                    Y2 = SharedState.NanameSinData(k, 4)
                    ABx = X2 - X1
                    ABy = Y2 - Y1
                    S = (ABx ^ 2) + (ABy ^ 2)
                    PAx = Ax - X1
                    PAy = Ay - Y1
                    S_2 = (ABx * PAy) - (ABy * PAx)
                    R = (ABx * PAx) + (ABy * PAy)
                    ' S_2 is the cross product, equal to |AB| times the perpendicular distance
                    ' from the click, so R_2 > 0 means that distance is below Gosa. Example: line
                    ' (0,0)-(1000,0), click (500,30), Gosa 50 gives S=1e6, S_2=30000,
                    ' R_2=2.5e9-9e8=1.6e9, a hit.
                    R_2 = wGosa ^ 2 * S - S_2 ^ 2
                    If R_2 > XTen Then
                        ' The click must also lie strictly between the end points in X and in Y,
                        ' whichever end is larger, so a click exactly on an end coordinate never
                        ' selects the line.
                        If (X1 <= X2 And X1 < Ax And X2 > Ax) _
                        Or (X1 >= X2 And X1 > Ax And X2 < Ax) Then
                            'チェック１
                            If (Y1 <= Y2 And Y1 < Ay And Y2 > Ay) _
                            Or (Y1 >= Y2 And Y1 > Ay And Y2 < Ay) Then
                                'チェック２
                                _hitIndex = k
                                ' Table order decides ties: the lowest index that passes is taken.
                                Exit For
                            End If
                        End If
                    End If
                Next
                If _hitIndex <> 0 Then
                    '一旦削除し再描画

                    For k = 0 To 9
                        ' Zeroing column 0 marks the row as unused, so the compaction pass below
                        ' drops it.
                        SharedState.NanameSinData(_hitIndex, k) = 0
                    Next

                    ' Copies every row whose column 0 is non-zero into ary, closing the gap left
                    ' by the deleted row.
                    kk = 0
                    For k = 1 To SharedState.NanameSinCount
                        If SharedState.NanameSinData(k, 0) <> 0 Then
                            kk = kk + 1
                            For GG = 0 To 9
                                ary(kk, GG) = SharedState.NanameSinData(k, GG)
                            Next
                        End If
                    Next

                    ' Wipes rows 0-20 before the packed rows are written back to rows 1..kk.
                    For k = 0 To 20
                        For GG = 0 To 9
                            SharedState.NanameSinData(k, GG) = 0
                        Next
                    Next

                    If kk <> 0 Then
                        For k = 1 To kk
                            For GG = 0 To 9
                                SharedState.NanameSinData(k, GG) = ary(k, GG)
                            Next
                        Next
                    End If
                    ' The count becomes the number of rows kept, so a deleted last line leaves it
                    ' at 0.
                    SharedState.NanameSinCount = kk
                    GamenSaihyoji()
                    Exit Sub
                End If
            End If
            Exit Do

        Loop

        '######   縦横線選択　###############################
        If SharedState.SinCount = 0 Then
            Exit Sub
        End If
        For k = 1 To SharedState.SinCount
            X1 = SharedState.SinData(k, 1)
            Y1 = SharedState.SinData(k, 2)
            X2 = SharedState.SinData(k, 3)
            Y2 = SharedState.SinData(k, 4)
            ABx = X2 - X1
            ABy = Y2 - Y1
            S = (ABx ^ 2) + (ABy ^ 2)
            PAx = Ax - X1
            PAy = Ay - Y1
            S_2 = (ABx * PAy) - (ABy * PAx)
            R = (ABx * PAx) + (ABy * PAy)
            R_2 = wGosa ^ 2 * S - S_2 ^ 2
            ' Same distance test as for diagonal lines. A horizontal line then needs only the X
            ' span and a vertical line only the Y span, because the strict check on the equal
            ' coordinate could never pass.
            If R_2 > XTen Then
                If Y1 = Y2 Then
                    If (X1 <= X2 And X1 < Ax And X2 > Ax) _
                    Or (X1 >= X2 And X1 > Ax And X2 < Ax) Then
                        _hitIndex = k
                        Exit For
                    End If
                ElseIf X1 = X2 Then
                    If (Y1 <= Y2 And Y1 < Ay And Y2 > Ay) _
                    Or (Y1 >= Y2 And Y1 > Ay And Y2 < Ay) Then
                        _hitIndex = k
                        Exit For
                    End If
                Else
                    'チェック１
                    If (X1 <= X2 And X1 < Ax And X2 > Ax) _
                    Or (X1 >= X2 And X1 > Ax And X2 < Ax) Then
                        'チェック２
                        If (Y1 <= Y2 And Y1 < Ay And Y2 > Ay) _
                        Or (Y1 >= Y2 And Y1 > Ay And Y2 < Ay) Then
                            _hitIndex = k
                            Exit For
                        End If
                    End If
                End If
            End If
        Next

        If _hitIndex <> 0 Then
            '一旦削除し再描画
            For k = 0 To 18
                SharedState.SinData(_hitIndex, k) = 0
            Next
            ' The X and Y line counts are rebuilt from column 0 while the rows are copied back
            ' below.
            SharedState.XSinCount = 0
            SharedState.YSinCount = 0
            kk = 0
            For k = 1 To SharedState.SinCount
                If SharedState.SinData(k, 0) <> 0 Then
                    kk = kk + 1
                    For GG = 0 To 18
                        ary(kk, GG) = SharedState.SinData(k, GG)
                    Next
                End If
            Next

            ' Clears rows 0-100 and columns 0-18 before the packed rows are restored.
            For k = 0 To 100
                For GG = 0 To 18
                    SharedState.SinData(k, GG) = 0
                Next
            Next

            If kk <> 0 Then
                For k = 1 To kk
                    For GG = 0 To 18
                        SharedState.SinData(k, GG) = ary(k, GG)
                    Next
                    ' Column 0 value 1 is counted in XSinCount and 2 in YSinCount; other values
                    ' count toward SinCount only.
                    If SharedState.SinData(k, 0) = 1 Then
                        SharedState.XSinCount = SharedState.XSinCount + 1
                    ElseIf SharedState.SinData(k, 0) = 2 Then
                        SharedState.YSinCount = SharedState.YSinCount + 1
                    End If
                Next
            End If
            SharedState.SinCount = kk
            ' DFSinCount is kept equal to SinCount after deletion, and MatchSinData runs before
            ' the screen is redrawn.
            SharedState.DFSinCount = SharedState.SinCount
            MatchSinData()

            GamenSaihyoji()
        End If
    End Sub

    ''' <summary>
    ''' Marks the axis line under the click as the work line using the same test as HandleLineClick,
    ''' without changing SinData.
    ''' </summary>
    Private Sub SelectWorkLine()
        Dim dx1, dy1, dx2, dy2 As Double
        Dim ax, ay As Double
        Dim XTen As Double
        Dim k As Integer
        Dim wGosa As Double

        Dim X1, Y1 As Double

        Dim ABx, ABy As Double
        Dim S, S_2, R As Double
        Dim R_2 As Double

        dx1 = 0
        dy1 = 0
        dx2 = 0
        dy2 = 0
        ' Reset first, so a miss leaves SinWorkLine at 0 and falls into the beep branch.
        SharedState.SinWorkLine = 0

        XTen = 1 / 1000000
        ax = ClickX  '座標チェック
        ay = BaseOffset

        wGosa = SharedState.Gosa

        If SharedState.SinCount = 0 Then
            Exit Sub
        End If
        For k = 1 To SharedState.SinCount  '選択時は１からスタートがいい線が見つかる。（選択した線に近い）
            dx1 = SharedState.SinData(k, 1)
            dy1 = SharedState.SinData(k, 2)
            dx2 = SharedState.SinData(k, 3)
            dy2 = SharedState.SinData(k, 4)
            ABx = dx2 - dx1
            ABy = dy2 - dy1
            S = (ABx ^ 2) + (ABy ^ 2)
            X1 = ax - dx1
            Y1 = ay - dy1
            S_2 = (ABx * Y1) - (ABy * X1)
            R = (ABx * X1) + (ABy * Y1)
            R_2 = wGosa ^ 2 * S - S_2 ^ 2
            If R_2 > XTen Then
                If dy1 = dy2 Then
                    If (dx1 <= dx2 And dx1 < ax And dx2 > ax) _
                Or (dx1 >= dx2 And dx1 > ax And dx2 < ax) Then
                        SharedState.SinWorkLine = k
                        Exit For
                    End If
                ElseIf dx1 = dx2 Then
                    If (dy1 <= dy2 And dy1 < ay And dy2 > ay) _
                Or (dy1 >= dy2 And dy1 > ay And dy2 < ay) Then
                        SharedState.SinWorkLine = k
                        Exit For
                    End If
                Else
                    If (dx1 <= dx2 And dx1 < ax And dx2 > ax) _
                Or (dx1 >= dx2 And dx1 > ax And dx2 < ax) Then
                        If (dy1 <= dy2 And dy1 < ay And dy2 > ay) _
                    Or (dy1 >= dy2 And dy1 > ay And dy2 < ay) Then
                            SharedState.SinWorkLine = k
                            Exit For
                        End If
                    End If
                End If
            End If
        Next

        ' On a miss the selection flag is cleared and the console beeps; no redraw is done.
        If SharedState.SinWorkLine = 0 Then
            SharedState.SentakuZumiChk = False
            Console.Beep()
        Else
            ' k still holds the hit index because Exit For leaves the loop variable unchanged. A
            ' name equal to Messages.UnsetAxisName() is shown as an empty text box, but
            ' SelectionValues(4) still gets the raw value.
            If SharedState.SinData(k, 18) = Messages.UnsetAxisName() Then
                My.Forms.AttributeEditForm.Text任意軸名.Text = ""
            Else
                My.Forms.AttributeEditForm.Text任意軸名.Text = SharedState.SinData(k, 18)
            End If
            SelectionValues(4) = SharedState.SinData(k, 18)
        End If
        If SharedState.SinWorkLine > 0 Then
            SharedState.SentakuZumiChk = True
            GamenSaihyoji()
        End If
    End Sub

    ''' <summary>
    ''' Empty body, like the ten hooks after it; calling any of them has no effect.
    ''' </summary>
    Private Sub ReservedHookOne()
    End Sub

    Private Sub ReservedHookTwo()
    End Sub

    Private Sub ReservedHookThree()
    End Sub

    Private Sub ReservedHookFour()
    End Sub

    Private Sub ReservedHookFive()
    End Sub

    Private Sub ReservedHookSix()
    End Sub

    Private Sub ReservedHookSeven()
    End Sub

    Private Sub ReservedHookEight()
    End Sub

    Private Sub ReservedHookNine()
    End Sub

    Private Sub ReservedHookTen()
    End Sub

    Private Sub ReservedHookEleven()
    End Sub

    ''' <summary>
    ''' Rebuilds the canvas bitmap and draws the background layer: axes, grid, level lines, the
    ''' AxisDisplay-dependent overlays, frame and labels.
    ''' </summary>
    Private Sub RedrawCanvas()
        ' A picture box narrower or shorter than 10 pixels is left as it is.
        If sub_bord.Width < 10 Then
            Exit Sub
        End If
        If sub_bord.Height < 10 Then
            Exit Sub
        End If
        ' The new bitmap is assigned before the old one and the old Graphics are disposed, so
        ' sub_bord never holds a disposed image.
        Dim oldImage As Image = sub_bord.Image
        sub_bord.Image = New Bitmap(sub_bord.Width, sub_bord.Height)
        If _drawGraphics IsNot Nothing Then _drawGraphics.Dispose()
        If oldImage IsNot Nothing Then oldImage.Dispose()
        _drawGraphics = Graphics.FromImage(sub_bord.Image)
        _drawGraphics.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAliasGridFit
        _canvasWidth = sub_bord.Width
        _bonusCount = sub_bord.Height
        ' Puts world x=0 at the horizontal centre and y=0 at 4/5 of the height, each shifted by
        ' GentenX or GentenY times the pixel size. The negative Y scale makes world y point up.
        _drawGraphics.TranslateTransform(CSng(_canvasWidth / 2 + _canvasWidth * SharedState.GentenX), CSng(_bonusCount * 4 / 5 + _bonusCount * SharedState.GentenY))
        _drawGraphics.ScaleTransform(CSng(SharedState.scaleFactor), CSng(-SharedState.scaleFactor))
        ' Converts the pixel size to world units, e.g. 800 px at scaleFactor 0.05 gives 16000.
        _canvasWidth = CInt(Int(_canvasWidth / SharedState.scaleFactor))
        _bonusCount = CInt(Int(_bonusCount / SharedState.scaleFactor))

        Dim wkFont As Font
        Dim gx, yMin, frameW, bandH, yMax, i, toggle, fontSize As Integer
        Dim wkPen As Pen
        Dim strX, strY As Single
        Dim wkFormat As StringFormat
        Dim wkSize As SizeF
        Dim wkStr As String
        ' Visible world extents. With width 800, height 600, scale 0.05 and zero offsets: x from
        ' -8000 to 8000, y from -2400 to 9600.
        Dim xMin As Integer = CInt(Int(-_canvasWidth / 2 - _canvasWidth * SharedState.GentenX))
        Dim xMax As Integer = CInt(Int(_canvasWidth / 2 - _canvasWidth * SharedState.GentenX))
        yMax = CInt(Int(_bonusCount * 4 / 5 + _bonusCount * SharedState.GentenY))
        yMin = CInt(Int(-_bonusCount / 5 + _bonusCount * SharedState.GentenY))
        wkPen = New Pen(ColorTranslator.FromOle(RGB(240, 240, 240)))
        ' The orange zero axes are drawn only when 0 lies inside the visible range.
        If yMin < 0 And yMax > 0 Then
            _drawGraphics.DrawLine(Pens.Orange, xMin, 0, xMax, 0)
        End If
        If xMin < 0 And xMax > 0 Then
            _drawGraphics.DrawLine(Pens.Orange, 0, yMin, 0, yMax)
        End If

        ' Grid lines are drawn at multiples of GRID on both sides of x=0. The toggle alternates
        ' dashed and solid, starting dashed, so odd multiples are dashed and even multiples solid.
        toggle = 1
        For i = 1 To 200
            Dim prevPen As Pen = wkPen
            gx = CInt(Int(i * Val(SharedState.GRID)))
            ' The loop stops once both the positive and the negative line fall outside the view,
            ' or after 200 steps.
            If -gx < xMin And gx > xMax Then
                Exit For
            End If
            ' A solid line may use a darker shade when GRIDColorUpCHK is set. If GridColor is
            ' outside 0-3 the pen is kept, and the IsNot test stops it from being disposed while
            ' still in use.
            If toggle = 0 Then
                toggle = 1
                If SharedState.GRIDColorUpCHK Then
                    Select Case SharedState.GridColor
                        Case 0
                            wkPen = New Pen(ColorTranslator.FromOle(RGB(206, 206, 206)))
                        Case 1
                            wkPen = New Pen(ColorTranslator.FromOle(RGB(170, 170, 170)))
                        Case 2
                            wkPen = New Pen(ColorTranslator.FromOle(RGB(122, 122, 122)))
                        Case 3
                            wkPen = New Pen(ColorTranslator.FromOle(RGB(122, 122, 122)))
                    End Select
                Else
                    Select Case SharedState.GridColor
                        Case 0
                            wkPen = New Pen(ColorTranslator.FromOle(RGB(230, 230, 230)))
                        Case 1
                            wkPen = New Pen(ColorTranslator.FromOle(RGB(206, 206, 206)))
                        Case 2
                            wkPen = New Pen(ColorTranslator.FromOle(RGB(170, 170, 170)))
                        Case 3
                            wkPen = New Pen(ColorTranslator.FromOle(RGB(122, 122, 122)))
                    End Select
                End If
                If wkPen IsNot prevPen Then prevPen.Dispose()
                wkPen.DashStyle = Drawing2D.DashStyle.Solid
            Else
                toggle = 0
                Select Case SharedState.GridColor
                    Case 0
                        wkPen = New Pen(ColorTranslator.FromOle(RGB(230, 230, 230)))
                    Case 1
                        wkPen = New Pen(ColorTranslator.FromOle(RGB(206, 206, 206)))
                    Case 2
                        wkPen = New Pen(ColorTranslator.FromOle(RGB(170, 170, 170)))
                    Case 3
                        wkPen = New Pen(ColorTranslator.FromOle(RGB(122, 122, 122)))
                End Select
                If wkPen IsNot prevPen Then prevPen.Dispose()
                wkPen.DashStyle = Drawing2D.DashStyle.Dash
                ' Below scale 0.025 the dashed lines are skipped, leaving only every second grid
                ' line.
                If SharedState.scaleFactor < 0.025 Then
                    Continue For
                End If
            End If
            If gx < xMax Then
                _drawGraphics.DrawLine(wkPen, gx, yMin, gx, yMax)
            End If
            If -gx > xMin Then
                _drawGraphics.DrawLine(wkPen, -gx, yMin, -gx, yMax)
            End If
        Next

        Dim lastGridPen As Pen = wkPen
        Select Case SharedState.GridColor
            Case 0
                wkPen = New Pen(ColorTranslator.FromOle(RGB(230, 230, 230)))
            Case 1
                wkPen = New Pen(ColorTranslator.FromOle(RGB(206, 206, 206)))
            Case 2
                wkPen = New Pen(ColorTranslator.FromOle(RGB(170, 170, 170)))
            Case 3
                wkPen = New Pen(ColorTranslator.FromOle(RGB(122, 122, 122)))
        End Select
        If wkPen IsNot lastGridPen Then lastGridPen.Dispose()
        wkPen.DashStyle = Drawing2D.DashStyle.Dash
        _drawGraphics.DrawLine(wkPen, xMin, 500, xMax, 500)
        _drawGraphics.DrawLine(wkPen, xMin, 3300, xMax, 3300)
        ' Dashed level lines at y 500 and 3300 are always drawn. Kaidate 0 gives only these two, 1
        ' adds 6300, and any other value adds 6300 and 9300.
        If SharedState.Kaidate <> 0 Then
            _drawGraphics.DrawLine(wkPen, xMin, 6300, xMax, 6300)
            If SharedState.Kaidate <> 1 Then
                _drawGraphics.DrawLine(wkPen, xMin, 9300, xMax, 9300)
            End If
        End If

        If SharedState.AxisDisplay = 1 Or SharedState.AxisDisplay = 2 Then
            DrawWidthDimensions()
            DrawDepthDimensions()
            BuildKenkokuSetugoTables()
            DrawKenkokuLabels()
        ElseIf SharedState.AxisDisplay = 3 Then
            BuildJointTables()
            DrawDimensionLabels()
            DrawCadOverlays()
            DrawKenkokuLabels()
        End If
        ' Every ExtraFlag is set to the current HozonCHK value on each redraw.
        SharedState.ExtraFlagA = SharedState.HozonCHK
        SharedState.ExtraFlagB = SharedState.HozonCHK
        SharedState.ExtraFlagC = SharedState.HozonCHK
        SharedState.ExtraFlagD = SharedState.HozonCHK
        SharedState.ExtraFlagE = SharedState.HozonCHK
        SharedState.ExtraFlagF = SharedState.HozonCHK

        ' The frame margin is 30 px and the top band 20 px, converted to world units. White fills
        ' hide the grid under them, and the orange rectangle marks the inner edge.
        frameW = CInt(Int(30 / SharedState.scaleFactor))
        bandH = CInt(Int(20 / SharedState.scaleFactor))
        _drawGraphics.FillRectangle(Brushes.White, xMin, yMax - bandH, xMax - xMin, bandH)
        _drawGraphics.FillRectangle(Brushes.White, xMin, yMin, xMax - xMin, frameW)
        _drawGraphics.FillRectangle(Brushes.White, xMin, yMin, frameW, yMax - yMin)
        _drawGraphics.FillRectangle(Brushes.White, xMax - frameW, yMin, frameW, yMax - yMin)
        wkPen.DashStyle = Drawing2D.DashStyle.Solid
        _drawGraphics.DrawRectangle(Pens.Orange, xMin + frameW, yMin + frameW, xMax - xMin - frameW * 2, yMax - yMin - frameW - bandH)

        wkStr = ""
        ' Font sizes are in world units. Above scale 0.04 they shrink so the on-screen size stays
        ' at 300*0.04 = 12 px; e.g. scale 0.08 gives 150.
        fontSize = 300
        If SharedState.scaleFactor > 0.04 Then
            fontSize = CInt(Fix(fontSize * 0.04 / SharedState.scaleFactor))
        End If
        wkFont = New Font(Messages.CaptionFontName(), fontSize, FontStyle.Regular)
        wkFormat = New StringFormat()
        ' Flips y back so text renders upright. From here a world height h is drawn at y = -h,
        ' which is why the labels use -500, -3300 and so on.
        _drawGraphics.ScaleTransform(1, -1)
        fontSize = 250
        If SharedState.scaleFactor > 0.04 Then
            fontSize = CInt(Fix(fontSize * 0.04 / SharedState.scaleFactor))
        End If
        wkFont.Dispose()
        wkFont = New Font(Messages.LabelFontName(), fontSize, FontStyle.Regular)
        ' The zero-level label is drawn only when y=0 lies inside the inner frame. It is
        ' right-aligned to the frame's left edge and vertically centred on the line.
        If yMin + frameW < 0 And yMax - bandH > 0 Then
            wkStr = Messages.ZeroLevelLabel()
            wkSize = _drawGraphics.MeasureString(wkStr, wkFont, 3000, wkFormat)
            strX = CSng(xMin + frameW - Math.Round(wkSize.Width, 0))
            strY = CSng(-Math.Round(wkSize.Height / 2, 0))
            _drawGraphics.DrawString(wkStr, wkFont, Brushes.Red, strX, strY)
        End If
        If Not SharedState.DxfDisplayChk Then
            If xMin + frameW < 0 And xMax - bandH > 0 Then
                wkStr = ""
                ' The caption follows AxisDisplay 2 or 1, or with AxisDisplay 3 the column 0 value
                ' (4 or 3) of the NTori diagonal row. Any other case measures and draws an empty
                ' string.
                If SharedState.AxisDisplay = 2 Or (SharedState.AxisDisplay = 3 And SharedState.NanameSinData(SharedState.NTori, 0) = 4) Then
                    wkStr = Messages.SecondAxisCaption()
                ElseIf SharedState.AxisDisplay = 1 Or (SharedState.AxisDisplay = 3 And SharedState.NanameSinData(SharedState.NTori, 0) = 3) Then
                    wkStr = Messages.FirstAxisCaption()
                End If
                wkSize = _drawGraphics.MeasureString(wkStr, wkFont, 3000, wkFormat)
                strX = CSng(Math.Round(-wkSize.Width / 2, 0))
                ' -yMin is the bottom edge in the flipped space; moving up by frameW and back down
                ' 3 px puts the text just below the inner frame.
                strY = CSng(-yMin - frameW + Int(3 / SharedState.scaleFactor))
                _drawGraphics.DrawString(wkStr, wkFont, Brushes.Red, strX, strY)
            End If
            ' The level captions follow the same Kaidate rule as the dashed level lines drawn
            ' above.
            wkStr = Messages.FirstFloorLevelLabel()
            wkSize = _drawGraphics.MeasureString(wkStr, wkFont, 3000, wkFormat)
            strX = CSng(xMin + frameW - Math.Round(wkSize.Width, 0))
            strY = CSng(-Math.Round(wkSize.Height / 2, 0) - 500)
            _drawGraphics.DrawString(wkStr, wkFont, Brushes.Black, strX, strY)
            If SharedState.Kaidate = 0 Then
                wkStr = Messages.TopLevelLabel()
                wkSize = _drawGraphics.MeasureString(wkStr, wkFont, 3000, wkFormat)
                strX = CSng(xMin + frameW - Math.Round(wkSize.Width, 0))
                strY = CSng(-Math.Round(wkSize.Height / 2, 0) - 3300)
                _drawGraphics.DrawString(wkStr, wkFont, Brushes.Black, strX, strY)
            Else
                wkStr = Messages.SecondFloorLevelLabel()
                wkSize = _drawGraphics.MeasureString(wkStr, wkFont, 3000, wkFormat)
                strX = CSng(xMin + frameW - Math.Round(wkSize.Width, 0))
                strY = CSng(-Math.Round(wkSize.Height / 2, 0) - 3300)
                _drawGraphics.DrawString(wkStr, wkFont, Brushes.Black, strX, strY)
                If SharedState.Kaidate = 1 Then
                    wkStr = Messages.TopLevelLabel()
                    wkSize = _drawGraphics.MeasureString(wkStr, wkFont, 3000, wkFormat)
                    strX = CSng(xMin + frameW - Math.Round(wkSize.Width, 0))
                    strY = CSng(-Math.Round(wkSize.Height / 2, 0) - 6300)
                    _drawGraphics.DrawString(wkStr, wkFont, Brushes.Black, strX, strY)
                Else
                    wkStr = Messages.ThirdFloorLevelLabel()
                    wkSize = _drawGraphics.MeasureString(wkStr, wkFont, 3000, wkFormat)
                    strX = CSng(xMin + frameW - Math.Round(wkSize.Width, 0))
                    strY = CSng(-Math.Round(wkSize.Height / 2, 0) - 6300)
                    _drawGraphics.DrawString(wkStr, wkFont, Brushes.Black, strX, strY)
                    wkStr = Messages.TopLevelLabel()
                    wkSize = _drawGraphics.MeasureString(wkStr, wkFont, 3000, wkFormat)
                    strX = CSng(xMin + frameW - Math.Round(wkSize.Width, 0))
                    strY = CSng(-Math.Round(wkSize.Height / 2, 0) - 9300)
                    _drawGraphics.DrawString(wkStr, wkFont, Brushes.Black, strX, strY)
                End If
            End If
        End If

        ' Ruler numbers use a 200-unit font, capped at 8 px on screen above scale 0.04.
        fontSize = 200
        If SharedState.scaleFactor > 0.04 Then
            fontSize = CInt(Fix(fontSize * 0.04 / SharedState.scaleFactor))
        End If
        wkFont.Dispose()
        wkFont = New Font(Messages.LabelFontName(), fontSize, FontStyle.Regular)
        For i = 1 To 100
            ' Numbers go at every second grid step, matching the solid lines; e.g. GRID 910 labels
            ' 1820, 3640 and so on.
            gx = CInt(Int(i * Val(SharedState.GRID) * 2))
            If -gx < xMin + frameW And gx > xMax - frameW Then
                Exit For
            End If
            ' Each number is drawn only when centred inside the frame. Negative positions get the
            ' Messages.NegativePrefix() text before the value.
            If gx < xMax - bandH And gx > xMin + frameW Then
                wkStr = CStr(gx)
                wkSize = _drawGraphics.MeasureString(wkStr, wkFont, 4000, wkFormat)
                strX = CSng(gx - Math.Round(wkSize.Width / 2, 0))
                strY = CSng(-yMin - frameW + Int(3 / SharedState.scaleFactor))
                _drawGraphics.DrawString(wkStr, wkFont, Brushes.Black, strX, strY)
            End If
            If -gx > xMin + frameW And -gx < xMax - frameW Then
                wkStr = Messages.NegativePrefix() & CStr(gx)
                wkSize = _drawGraphics.MeasureString(wkStr, wkFont, 4000, wkFormat)
                strX = CSng(-gx - Math.Round(wkSize.Width / 2, 0))
                strY = CSng(-yMin - frameW + Int(3 / SharedState.scaleFactor))
                _drawGraphics.DrawString(wkStr, wkFont, Brushes.Black, strX, strY)
            End If
        Next
        ' Restores the y-up orientation so later drawing on _drawGraphics uses world coordinates
        ' again.
        _drawGraphics.ScaleTransform(1, -1)
        wkFont.Dispose()
        wkPen.Dispose()
        wkFormat.Dispose()
    End Sub
End Class
End Namespace
