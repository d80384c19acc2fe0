' Redraws the maincad form's drawing board from scratch on every call. It renders into a fresh
' bitmap through a world transform whose origin offset and zoom come from SharedState.
' GamenSaihyoji first replaces the board image and its Graphics, works out the visible world
' rectangle, then draws the optional grid and the orange origin axes. A chain keyed on
' SharedState.WorkSentakuSyile picks which of the form's other Draw routines run for the current
' work mode, in a fixed back-to-front order, and adds markers from per-floor arrays indexed by
' SharedState.Kaisu. Overlays toggled by menu items follow, and a ruler with axis labels and a
' floor caption is painted over the board edges last unless the zoom is above a threshold.
Option Explicit On
Imports System.Math
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The Draw routines called below run while _graphics carries the transform set up here, so
    ''' later drawing lands on the new bitmap in world units with y pointing up. The routine returns
    ''' without touching the board while it is under 10 pixels in either direction or while
    ''' _isCreatingNewFile is set, so the previous image stays visible.
    ''' </summary>
    Sub GamenSaihyoji()

        Dim ba As Bitmap
        ' Slots 1 to 4 hold integer coordinates for the line and marker calls; slot 0 is never
        ' used.
        Dim jx(4) As Integer

        '描画に使うフォントを決定する
        Dim fn As Font
        ' Visible world bounds: gdx1 and gdx2 are the left and right edges, gdy1 and gdy2 the
        ' bottom and top, all computed after the transform is applied.
        Dim gdx1 As Integer, gdy1 As Integer, gdy2 As Integer, gdx2 As Integer
        Dim w As Integer, grid0y As Integer
        ' Ruler strip thickness in world units, sized so the strips keep the same pixel width at
        ' any zoom.
        Dim labelMargin As Integer, edgeMargin As Integer
        Dim myPen As Pen

        Dim i As Integer, j As Integer

        Dim X1 As Single, Y1 As Single
        Dim jico As Integer
        Dim OA As Integer
        Dim sf As StringFormat
        Dim sleng As SizeF
        Dim s As String
        ' Declared without a type, so its four slots hold Object values, which are turned back
        ' into numbers with Val when drawn.
        Dim tg2(3)

        If main_bord.Width < 10 Then
            Exit Sub
        End If
        If main_bord.Height < 10 Then
            Exit Sub
        End If

        If _isCreatingNewFile = True Then
            Exit Sub
        End If

        ' The bitmap matches the board's current pixel size, so a resized board gets a correctly
        ' sized canvas on the next redraw.
        ba = New Bitmap(main_bord.Width, main_bord.Height)

        ' The old Graphics targets the old image, so it is released first. The new bitmap is
        ' attached before the old image is disposed, so the board never shows a disposed image.
        If _graphics IsNot Nothing Then _graphics.Dispose()
        Dim oldImage As Image = main_bord.Image
        main_bord.Image = CType(ba, Image)
        If oldImage IsNot Nothing Then oldImage.Dispose()
        'Graphicsオブジェクトを作成する
        _graphics = Graphics.FromImage(main_bord.Image)
        _graphics.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAliasGridFit


        ' The starting zoom is set once per session from HyojunBairitu. For example, HyojunBairitu
        ' 2 gives 2 × 0.005 + 0.023 = 0.033 pixels per world unit.
        If SharedState.SaisyoScaleChk = False Then
            SharedState.scaleFactor = SharedState.HyojunBairitu * 0.005 + 0.023    'ここで初期ズーム変更　小さくした
            SharedState.SaisyoScaleChk = True
        End If

        ' Level 4 is shown with Kaisu pulled back to 3, so the per-floor arrays below read floor 3
        ' data while _stage remembers 4 for the caption.
        If SharedState.Kaisu = 4 Then
            _stage = 4
            SharedState.Kaisu = 3
        Else
            _stage = SharedState.Kaisu
        End If

        _scaledWidth = main_bord.Width
        _boardHeight = main_bord.Height

        ' The world origin is put at the board centre, shifted by GentenX and GentenY as fractions
        ' of the board size. The negative y scale makes world y increase upward.
        _graphics.TranslateTransform(_scaledWidth / 2 + _scaledWidth * SharedState.GentenX, _boardHeight / 2 + _boardHeight * SharedState.GentenY)
        _graphics.ScaleTransform(SharedState.scaleFactor, -SharedState.scaleFactor)

        ' From here _scaledWidth and _boardHeight hold the board size in world units. An 800-pixel
        ' board at scale 0.04 is 20000 units wide.
        _scaledWidth = Int(_scaledWidth / SharedState.scaleFactor)
        _boardHeight = Int(_boardHeight / SharedState.scaleFactor)

        ' Pixel column 0 maps back to −(W/2 + W·GentenX)/scale. With the example above and GentenX
        ' 0, gdx1 is −10000 and gdx2 is 10000.
        gdx1 = Int(-_scaledWidth / 2 - _scaledWidth * SharedState.GentenX)
        gdx2 = Int(_scaledWidth / 2 - _scaledWidth * SharedState.GentenX)

        ' Because y is flipped, pixel row 0 maps to the top bound gdy2 and the bottom pixel row
        ' maps to gdy1.
        gdy2 = Int(_boardHeight / 2 + _boardHeight * SharedState.GentenY)
        gdy1 = Int(-_boardHeight / 2 + _boardHeight * SharedState.GentenY)

        ' This pen is replaced inside each grid loop. It is still needed here because the later
        ' overlays and the final statement dispose whatever pen is current.
        myPen = New Pen(ColorTranslator.FromOle(RGB(240, 240, 240)))

        'グリッド
        If SharedState.GRIDONCHK = False Then
        ElseIf _gridDivisions = 2 Or _gridDivisions = 4 Then 'コンクリート
            ' grid0y alternates line styles. Starting at 1 makes the first line dashed and the
            ' second solid, so with GRID 1000 there is a dashed line at 1000 and a solid one at
            ' 2000, repeating every 2000.
            grid0y = 1
            ' Vertical grid lines, mirrored on both sides of the y axis at multiples of GRID.
            For jico = 1 To 200
                ' Only GridColor values 0 to 3 dispose and recreate the pen. Any other value keeps
                ' restyling the pen made before the grid.
                Select Case SharedState.GridColor
                    Case 0, 1, 2, 3
                        myPen.Dispose()
                End Select
                ' GRID is held as text and parsed with Val on every step. A spacing that parses to
                ' 0 leaves w at 0 for all 200 steps.
                w = Int(jico * Val(SharedState.GRID))    '描画
                ' The loop stops only once both mirrored lines are outside the view. Until then,
                ' each side is drawn separately if it is still inside.
                If -w < gdx1 And w > gdx2 Then Exit For

                ' Solid lines use the darker shade when GRIDColorUpCHK is set. Dashed lines use
                ' the lighter shade of each GridColor step.
                If grid0y = 0 Then
                    grid0y = 1
                    If SharedState.GRIDColorUpCHK = True Then
                        Select Case SharedState.GridColor
                            Case 0
                                myPen = New Pen(ColorTranslator.FromOle(RGB(206, 206, 206)))
                            Case 1
                                myPen = New Pen(ColorTranslator.FromOle(RGB(170, 170, 170)))
                            Case 2
                                myPen = New Pen(ColorTranslator.FromOle(RGB(122, 122, 122)))
                            Case 3
                                myPen = New Pen(ColorTranslator.FromOle(RGB(122, 122, 122)))
                        End Select
                    Else
                        Select Case SharedState.GridColor
                            Case 0
                                myPen = New Pen(ColorTranslator.FromOle(RGB(230, 230, 230)))
                            Case 1
                                myPen = New Pen(ColorTranslator.FromOle(RGB(206, 206, 206)))
                            Case 2
                                myPen = New Pen(ColorTranslator.FromOle(RGB(170, 170, 170)))
                            Case 3
                                myPen = New Pen(ColorTranslator.FromOle(RGB(122, 122, 122)))
                        End Select
                    End If
                    myPen.DashStyle = Drawing2D.DashStyle.Solid
                Else
                    grid0y = 0
                    Select Case SharedState.GridColor
                        Case 0
                            myPen = New Pen(ColorTranslator.FromOle(RGB(230, 230, 230)))
                        Case 1
                            myPen = New Pen(ColorTranslator.FromOle(RGB(206, 206, 206)))
                        Case 2
                            myPen = New Pen(ColorTranslator.FromOle(RGB(170, 170, 170)))
                        Case 3
                            myPen = New Pen(ColorTranslator.FromOle(RGB(122, 122, 122)))
                    End Select
                    myPen.DashStyle = Drawing2D.DashStyle.Dash
                    ' When zoomed out below 0.025, dashed lines are skipped so only the solid
                    ' lines remain. grid0y has already been flipped, so the alternation is kept.
                    If SharedState.scaleFactor < 0.025 Then Continue For
                End If
                If w < gdx2 Then
                    _graphics.DrawLine(myPen, w, gdy1, w, gdy2)               'y軸plus
                End If
                If -w > gdx1 Then
                    _graphics.DrawLine(myPen, -w, gdy1, -w, gdy2)             'y軸minus
                End If
            Next jico

            ' Horizontal lines repeat the vertical pass, checked against gdy1 and gdy2 instead.
            grid0y = 1
            For jico = 1 To 200
                Select Case SharedState.GridColor
                    Case 0, 1, 2, 3
                        myPen.Dispose()
                End Select
                w = Int(jico * Val(SharedState.GRID))    '描画 
                If -w < gdy1 And w > gdy2 Then Exit For

                If grid0y = 0 Then
                    grid0y = 1
                    If SharedState.GRIDColorUpCHK = True Then
                        Select Case SharedState.GridColor
                            Case 0
                                myPen = New Pen(ColorTranslator.FromOle(RGB(206, 206, 206)))
                            Case 1
                                myPen = New Pen(ColorTranslator.FromOle(RGB(170, 170, 170)))
                            Case 2
                                myPen = New Pen(ColorTranslator.FromOle(RGB(122, 122, 122)))
                            Case 3
                                myPen = New Pen(ColorTranslator.FromOle(RGB(122, 122, 122)))
                        End Select
                    Else
                        Select Case SharedState.GridColor
                            Case 0
                                myPen = New Pen(ColorTranslator.FromOle(RGB(230, 230, 230)))
                            Case 1
                                myPen = New Pen(ColorTranslator.FromOle(RGB(206, 206, 206)))
                            Case 2
                                myPen = New Pen(ColorTranslator.FromOle(RGB(170, 170, 170)))
                            Case 3
                                myPen = New Pen(ColorTranslator.FromOle(RGB(122, 122, 122)))
                        End Select
                    End If
                    myPen.DashStyle = Drawing2D.DashStyle.Solid
                Else
                    grid0y = 0
                    Select Case SharedState.GridColor
                        Case 0
                            myPen = New Pen(ColorTranslator.FromOle(RGB(230, 230, 230)))
                        Case 1
                            myPen = New Pen(ColorTranslator.FromOle(RGB(206, 206, 206)))
                        Case 2
                            myPen = New Pen(ColorTranslator.FromOle(RGB(170, 170, 170)))
                        Case 3
                            myPen = New Pen(ColorTranslator.FromOle(RGB(122, 122, 122)))
                    End Select
                    myPen.DashStyle = Drawing2D.DashStyle.Dash
                    If SharedState.scaleFactor < 0.025 Then Continue For
                End If
                If w < gdy2 Then
                    _graphics.DrawLine(myPen, gdx1, w, gdx2, w)              'x軸plus
                End If
                If -w > gdy1 Then
                    _graphics.DrawLine(myPen, gdx1, -w, gdx2, -w)            'x軸minus
                End If
            Next jico
        ElseIf _gridDivisions = 3 Or _gridDivisions = 6 Then   '混構造
            ' Here the spacing is two thirds of GRID, and grid0y counts 1, 2, 0. Every third line
            ' is solid, again at multiples of 2·GRID: with GRID 1000 the lines fall at 666 and
            ' 1333 dashed, then 2000 solid.
            grid0y = 1
            For jico = 1 To 200
                Select Case SharedState.GridColor
                    Case 0, 1, 2, 3
                        myPen.Dispose()
                End Select
                w = Int(jico * Val(SharedState.GRID) * 2 / 3)    '描画
                If -w < gdx1 And w > gdx2 Then Exit For

                If grid0y = 0 Then
                    grid0y = 1
                    If SharedState.GRIDColorUpCHK = True Then
                        Select Case SharedState.GridColor
                            Case 0
                                myPen = New Pen(ColorTranslator.FromOle(RGB(206, 206, 206)))
                            Case 1
                                myPen = New Pen(ColorTranslator.FromOle(RGB(170, 170, 170)))
                            Case 2
                                myPen = New Pen(ColorTranslator.FromOle(RGB(122, 122, 122)))
                            Case 3
                                myPen = New Pen(ColorTranslator.FromOle(RGB(122, 122, 122)))
                        End Select
                    Else
                        Select Case SharedState.GridColor
                            Case 0
                                myPen = New Pen(ColorTranslator.FromOle(RGB(230, 230, 230)))
                            Case 1
                                myPen = New Pen(ColorTranslator.FromOle(RGB(206, 206, 206)))
                            Case 2
                                myPen = New Pen(ColorTranslator.FromOle(RGB(170, 170, 170)))
                            Case 3
                                myPen = New Pen(ColorTranslator.FromOle(RGB(122, 122, 122)))
                        End Select
                    End If
                    myPen.DashStyle = Drawing2D.DashStyle.Solid
                Else
                    Select Case SharedState.GridColor
                        Case 0
                            myPen = New Pen(ColorTranslator.FromOle(RGB(230, 230, 230)))
                        Case 1
                            myPen = New Pen(ColorTranslator.FromOle(RGB(206, 206, 206)))
                        Case 2
                            myPen = New Pen(ColorTranslator.FromOle(RGB(170, 170, 170)))
                        Case 3
                            myPen = New Pen(ColorTranslator.FromOle(RGB(122, 122, 122)))
                    End Select
                    myPen.DashStyle = Drawing2D.DashStyle.Dash
                    ' The counter advances before the zoom check, so skipping dashed lines when
                    ' zoomed out does not shift which line comes out solid.
                    grid0y += 1
                    If grid0y = 3 Then grid0y = 0
                    If SharedState.scaleFactor < 0.025 Then Continue For
                End If
                If w < gdx2 Then
                    _graphics.DrawLine(myPen, w, gdy1, w, gdy2)               'y軸plus
                End If
                If -w > gdx1 Then
                    _graphics.DrawLine(myPen, -w, gdy1, -w, gdy2)             'y軸minus
                End If
            Next jico
            ' Horizontal counterpart of the two-thirds grid, reset to 1 so both directions share
            ' the same pattern.
            grid0y = 1
            For jico = 1 To 200
                Select Case SharedState.GridColor
                    Case 0, 1, 2, 3
                        myPen.Dispose()
                End Select
                w = Int(jico * Val(SharedState.GRID) * 2 / 3)    '描画
                If -w < gdy1 And w > gdy2 Then Exit For

                If grid0y = 0 Then
                    grid0y = 1
                    If SharedState.GRIDColorUpCHK = True Then
                        Select Case SharedState.GridColor
                            Case 0
                                myPen = New Pen(ColorTranslator.FromOle(RGB(206, 206, 206)))
                            Case 1
                                myPen = New Pen(ColorTranslator.FromOle(RGB(170, 170, 170)))
                            Case 2
                                myPen = New Pen(ColorTranslator.FromOle(RGB(122, 122, 122)))
                            Case 3
                                myPen = New Pen(ColorTranslator.FromOle(RGB(122, 122, 122)))
                        End Select
                    Else
                        Select Case SharedState.GridColor
                            Case 0
                                myPen = New Pen(ColorTranslator.FromOle(RGB(230, 230, 230)))
                            Case 1
                                myPen = New Pen(ColorTranslator.FromOle(RGB(206, 206, 206)))
                            Case 2
                                myPen = New Pen(ColorTranslator.FromOle(RGB(170, 170, 170)))
                            Case 3
                                myPen = New Pen(ColorTranslator.FromOle(RGB(122, 122, 122)))
                        End Select
                    End If
                    myPen.DashStyle = Drawing2D.DashStyle.Solid
                Else
                    Select Case SharedState.GridColor
                        Case 0
                            myPen = New Pen(ColorTranslator.FromOle(RGB(230, 230, 230)))
                        Case 1
                            myPen = New Pen(ColorTranslator.FromOle(RGB(206, 206, 206)))
                        Case 2
                            myPen = New Pen(ColorTranslator.FromOle(RGB(170, 170, 170)))
                        Case 3
                            myPen = New Pen(ColorTranslator.FromOle(RGB(122, 122, 122)))
                    End Select
                    myPen.DashStyle = Drawing2D.DashStyle.Dash
                    grid0y += 1
                    If grid0y = 3 Then grid0y = 0
                    If SharedState.scaleFactor < 0.025 Then Continue For
                End If
                If w < gdy2 Then
                    _graphics.DrawLine(myPen, gdx1, w, gdx2, w)              'x軸plus
                End If
                If -w > gdy1 Then
                    _graphics.DrawLine(myPen, gdx1, -w, gdx2, -w)            'x軸minus
                End If
            Next jico
        End If
        ' Both origin axes span the whole visible range and are drawn after the grid, so they sit
        ' on top of it.
        _graphics.DrawLine(Pens.Orange, gdx1, 0, gdx2, 0)
        _graphics.DrawLine(Pens.Orange, 0, gdy1, 0, gdy2)

        ' Modes 2, 4, 5, 7, 8 and 11 skip large openings and grid axis lines, and no mode draws
        ' them while _isExporting is set.
        If SharedState.WorkSentakuSyile = 2 Or SharedState.WorkSentakuSyile = 4 Or SharedState.WorkSentakuSyile = 5 _
    Or SharedState.WorkSentakuSyile = 7 Or SharedState.WorkSentakuSyile = 8 Or SharedState.WorkSentakuSyile = 11 Then

        Else
            If _isExporting = False Then
                DrawLargeOpenings() '大開口
                DrawGridAxisLines() '通り芯
            End If
        End If

        '外周線寸法線
        If SharedState.WorkSentakuSyile = 1 Or SharedState.WorkSentakuSyile = 3 _
            Or (SharedState.WorkSentakuSyile = 4 And SharedState.TaiShindanKOHO = 2) Then
            ' In modes 1 and 3, and in mode 4 when TaiShindanKOHO is 2, the back-data option
            ' replaces the plan drawing entirely.
            If バックデータ表示ToolStripMenuItem.Checked = True Then
                DrawEntities() : DrawDxfEntities()
            Else
                ' Above floor 1, with the walls-and-columns-below option checked, the lower-floor
                ' overlay path is taken instead of the ordinary floor plan.
                If SharedState.Kaisu > 1 And 直下壁柱ToolStripMenuItem.Checked = True Then

                    If _flipped = True Then
                        DrawCadLines()
                    End If

                    DrawRoomNamesForSelectedFloor() : DrawLinesForSelectedFloor()
                    DrawWallsOverLowerFloor()
                Else
                    If 一般バックデータ表示ToolStripMenuItem.Checked = True Then
                        DrawEntities() : DrawDxfEntities()
                    Else
                        DrawFloorPlan()

                        If _flipped = True Then
                            DrawCadLines()
                        End If

                        DrawRoomNamesForSelectedFloor()
                        ' On stage 2 without _flipped, the per-floor lines and current-floor
                        ' highlight are left out.
                        If _currentStage = 2 And _flipped = False Then
                        Else
                            DrawLinesForSelectedFloor() : DrawCurrentFloorHighlight()
                        End If
                    End If

                    ' Joint results and wall lines are added only when _flipped is set, and only
                    ' on this path, not the back-data one.
                    If _flipped = True Then DrawJointResults() : DrawWallLines()
                End If

                If SharedState.KanaKeisanCHK = 1 Then
                    DrawAxisLabels()
                End If
            End If

            ' Markers for diagnosis methods 1 and 2 are drawn only when _flipped is set. Each
            ' draws a red cross-circle at JusinX/JusinY and a blue one at its own Gosin pair.
            If _flipped = True Then
                If SharedState.TaiShindan = 1 Then
                    ' Requires the floor to have shadow or highlight items. The tolerance box
                    ' below needs both.
                    If (SharedState.WorkSentakuSyile = 1 Or SharedState.WorkSentakuSyile = 3) And SharedState.TaiShindan = 1 _
                            And (_shadowItems(SharedState.Kaisu) > 0 Or _highlightItems(SharedState.Kaisu) > 0) Then

                        ' The tolerance box is centred on JusinX/JusinY. Its horizontal half-width
                        ' comes from KyoyoHensinKyoriYK and its vertical half-height from
                        ' KyoyoHensinKyoriXK.
                        If 許容偏心距離表示ToolStripMenuItem.Checked = True _
                        And _shadowItems(SharedState.Kaisu) > 0 And _highlightItems(SharedState.Kaisu) > 0 Then
                            myPen.Dispose()
                            myPen = New Pen(ColorTranslator.FromOle(RGB(102, 153, 102)))
                            jx(1) = Int(SharedState.JusinX(SharedState.Kaisu))
                            jx(2) = Int(SharedState.JusinY(SharedState.Kaisu))
                            jx(3) = Int(SharedState.KyoyoHensinKyoriXK(SharedState.Kaisu))
                            jx(4) = Int(SharedState.KyoyoHensinKyoriYK(SharedState.Kaisu))

                            ' Bottom and top edges at y ± jx(3), then left and right edges at x ±
                            ' jx(4).
                            _graphics.DrawLine(myPen, jx(1) - jx(4), jx(2) - jx(3), jx(1) + jx(4), jx(2) - jx(3))
                            _graphics.DrawLine(myPen, jx(1) - jx(4), jx(2) + jx(3), jx(1) + jx(4), jx(2) + jx(3))
                            _graphics.DrawLine(myPen, jx(1) - jx(4), jx(2) - jx(3), jx(1) - jx(4), jx(2) + jx(3))
                            _graphics.DrawLine(myPen, jx(1) + jx(4), jx(2) - jx(3), jx(1) + jx(4), jx(2) + jx(3))

                        End If


                        ' Circle radius 100 world units, with cross arms reaching 200 each way.
                        jx(1) = Int(SharedState.JusinX(SharedState.Kaisu)) : jx(2) = Int(SharedState.JusinY(SharedState.Kaisu))

                        _graphics.DrawEllipse(Pens.Red, jx(1) - 100, jx(2) - 100, 200, 200)
                        _graphics.DrawLine(Pens.Red, jx(1), jx(2) - 200, jx(1), jx(2) + 200)
                        _graphics.DrawLine(Pens.Red, jx(1) - 200, jx(2), jx(1) + 200, jx(2))
                        ' Method 1 takes the blue marker from the K-suffixed Gosin arrays.
                        jx(1) = Int(SharedState.GosinXK(SharedState.Kaisu)) : jx(2) = Int(SharedState.GosinYK(SharedState.Kaisu))
                        _graphics.DrawEllipse(Pens.Blue, jx(1) - 100, jx(2) - 100, 200, 200)
                        _graphics.DrawLine(Pens.Blue, jx(1), jx(2) - 200, jx(1), jx(2) + 200)
                        _graphics.DrawLine(Pens.Blue, jx(1) - 200, jx(2), jx(1) + 200, jx(2))

                    End If

                ElseIf SharedState.TaiShindan = 2 Then
                    ' Method 2 tests corner or edge items for non-zero values rather than positive
                    ' ones.
                    If (SharedState.WorkSentakuSyile = 1 Or SharedState.WorkSentakuSyile = 3) And SharedState.TaiShindan = 2 _
    And (_cornerItems(SharedState.Kaisu) <> 0 Or _edgeItems(SharedState.Kaisu) <> 0) Then

                        ' Here the box needs positive SumKabeRyoX and SumKabeRyoY, and uses the
                        ' non-K tolerance arrays with the same X/Y swap as method 1.
                        If 許容偏心距離表示ToolStripMenuItem.Checked = True _
                     And SharedState.SumKabeRyoX(SharedState.Kaisu) > 0 And SharedState.SumKabeRyoY(SharedState.Kaisu) > 0 Then
                            myPen.Dispose()
                            myPen = New Pen(ColorTranslator.FromOle(RGB(102, 153, 102)))
                            jx(1) = Int(SharedState.JusinX(SharedState.Kaisu))
                            jx(2) = Int(SharedState.JusinY(SharedState.Kaisu))
                            jx(3) = Int(SharedState.KyoyoHensinKyoriX(SharedState.Kaisu))
                            jx(4) = Int(SharedState.KyoyoHensinKyoriY(SharedState.Kaisu))

                            _graphics.DrawLine(myPen, jx(1) - jx(4), jx(2) - jx(3), jx(1) + jx(4), jx(2) - jx(3))
                            _graphics.DrawLine(myPen, jx(1) - jx(4), jx(2) + jx(3), jx(1) + jx(4), jx(2) + jx(3))
                            _graphics.DrawLine(myPen, jx(1) - jx(4), jx(2) - jx(3), jx(1) - jx(4), jx(2) + jx(3))
                            _graphics.DrawLine(myPen, jx(1) + jx(4), jx(2) - jx(3), jx(1) + jx(4), jx(2) + jx(3))

                        End If

                        jx(1) = Int(SharedState.JusinX(SharedState.Kaisu)) : jx(2) = Int(SharedState.JusinY(SharedState.Kaisu))
                        _graphics.DrawEllipse(Pens.Red, jx(1) - 100, jx(2) - 100, 200, 200)
                        _graphics.DrawLine(Pens.Red, jx(1), jx(2) - 200, jx(1), jx(2) + 200)
                        _graphics.DrawLine(Pens.Red, jx(1) - 200, jx(2), jx(1) + 200, jx(2))


                        ' Method 2 places the blue marker from GosinX/GosinY.
                        jx(1) = Int(SharedState.GosinX(SharedState.Kaisu)) : jx(2) = Int(SharedState.GosinY(SharedState.Kaisu))
                        _graphics.DrawEllipse(Pens.Blue, jx(1) - 100, jx(2) - 100, 200, 200)
                        _graphics.DrawLine(Pens.Blue, jx(1), jx(2) - 200, jx(1), jx(2) + 200)
                        _graphics.DrawLine(Pens.Blue, jx(1) - 200, jx(2), jx(1) + 200, jx(2))


                    End If
                End If
            End If

        ElseIf SharedState.WorkSentakuSyile = 0 Then
            ' In mode 0 the room outlines, labels, polygons and highlight are drawn in every case.
            ' Only the underlay depends on the back-data options.
            If バックデータ表示ToolStripMenuItem.Checked = True Then
                DrawEntities() : DrawDxfEntities()
            Else
                If 一般バックデータ表示ToolStripMenuItem.Checked = True Then
                    DrawEntities() : DrawDxfEntities()
                Else
                    DrawLowerFloorLines()
                End If
                DrawRoomOutlines()
                DrawRoomLabels() : DrawFloorPolygons() : DrawPaleLines()
                DrawCurrentFloorHighlight()
                ' With the matching 非木造割増 box checked on floor 1 or 2, DrawFramingMembers is skipped.
                If Check非木造割増1.Checked = True And SharedState.Kaisu = 1 Then
                ElseIf Check非木造割増2.Checked = True And SharedState.Kaisu = 2 Then
                Else
                    If 床小屋裏床剛性入力時柱壁表示ToolStripMenuItem.Checked = True Then
                        DrawFramingMembers() '土台小梁同種
                    End If
                End If
                If _flipped = True Then
                End If
            End If

            ' The label shows floor area in this mode, formatted with Messages.AreaFormat.
            Label壁量Ｘ.Text = Format(SharedState.SumYukaMenseki(SharedState.Kaisu), Messages.AreaFormat())
            If SharedState.KanaKeisanCHK = 1 Then
                DrawAxisLabels()
            End If

            ' The red marker is drawn only when the floor has area, so a floor without area gets
            ' no cross-circle.
            If SharedState.SumYukaMenseki(SharedState.Kaisu) > 0 Then
                jx(1) = Int(SharedState.JusinX(SharedState.Kaisu))
                jx(2) = Int(SharedState.JusinY(SharedState.Kaisu))
                _graphics.DrawEllipse(Pens.Red, jx(1) - 100, jx(2) - 100, 200, 200)
                _graphics.DrawLine(Pens.Red, jx(1), jx(2) - 200, jx(1), jx(2) + 200)
                _graphics.DrawLine(Pens.Red, jx(1) - 200, jx(2), jx(1) + 200, jx(2))
            End If

        ElseIf SharedState.WorkSentakuSyile = 2 Then
            ' Mode 2 draws lines and shapes here. Its auxiliary lines, scale overlay and slope
            ' labels come later, after the shared overlays.
            DrawLines() : DrawShapes()

        ElseIf SharedState.WorkSentakuSyile = 4 And SharedState.TaiShindanKOHO <> 2 Then

            ' Mode 4 outside method 2 draws layers back to front: CAD lines, white lines, room
            ' names, highlight, framing members, then spans on top.
            DrawCadLines()

            DrawWhiteLines()
            DrawRoomNames()
            DrawCurrentFloorHighlight()
            DrawFramingMembers()

            If SharedState.KanaKeisanCHK = 1 Then
                DrawScaleOverlay()
            End If

            DrawCadRectangles() '塗矢印スパン

        ElseIf SharedState.WorkSentakuSyile = 6 Then
            ' In mode 6, fill regions and floor outlines are drawn after the underlay, so they
            ' cover it.
            If バックデータ表示ToolStripMenuItem.Checked = True Then
                DrawEntities() : DrawDxfEntities()
            Else
                DrawCadLines() : DrawWhiteLines() : DrawRoomNames() : DrawCurrentFloorHighlight()
            End If

            If SharedState.KanaKeisanCHK = 1 Then
                DrawAxisLabels()
            End If

            DrawFillRegions()
            DrawFloorOutlines()

            If 床小屋裏床剛性入力時柱壁表示ToolStripMenuItem.Checked = True Then
                DrawFramingMembers() '土台小梁同種
            End If
            If _flipped = True Then
            End If
            ' In this mode the label shows KoyauraMenseki instead of floor area.
            Label壁量Ｘ.Text = Format(SharedState.KoyauraMenseki(SharedState.Kaisu), Messages.AreaFormat())

        ElseIf SharedState.WorkSentakuSyile = 7 Then
            ' Mode 7 ends with thick red lines so they stay on top of the framing members.
            DrawCadLines()
            DrawRoomNames()
            DrawFramingMembers()

            If SharedState.KanaKeisanCHK = 1 Then
                DrawAxisLabels()
            End If
            DrawThickRedLines()

        ElseIf SharedState.WorkSentakuSyile = 11 Then
            ' In mode 11 the rigidity fill goes first, so every later layer draws over it.
            If 床剛性範囲下地塗ToolStripMenuItem.Checked = True Then FillFloorRigidityAreas()

            DrawCadLines() : DrawWhiteLines()
            If 床小屋裏床剛性入力時柱壁表示ToolStripMenuItem.Checked = True Then
                DrawFramingMembers()
            Else
                DrawGreenGuideLines() '横架材
            End If
            DrawCurrentFloorHighlight()
            If SharedState.KanaKeisanCHK = 1 Then
                DrawSinLabels()
            End If
            DrawCadShapes()


            ' PaintCadLines runs last in mode 11, above its shapes.
            PaintCadLines()
        ElseIf SharedState.WorkSentakuSyile = 12 Then
            ' Modes 12 and 13 share the room layout and differ only in the line set drawn over it.
            DrawRoomLayout()
            DrawAreaLines() '２階

        ElseIf SharedState.WorkSentakuSyile = 13 Then
            DrawRoomLayout()
            DrawWallLengthLines() 'バルコニー
        End If

        If 表示座標範囲線表示ToolStripMenuItem.Checked = True Then

            ' A value of 1000 in KyokaiData(1, 0) switches to explicit boundary mode. Rows 1 to 4
            ' each give one segment as x1, y1, x2, y2 in columns 1 to 4, drawn 50 units wide.
            If SharedState.KyokaiData(1, 0) = 1000 Then
                myPen.Dispose()
                myPen = New Pen(Color.Red)
                myPen.DashStyle = Drawing2D.DashStyle.Solid
                myPen.Width = 50
                For i = 1 To 4
                    For j = 1 To 4
                        jx(j) = Int(Val(SharedState.KyokaiData(i, j)))
                    Next

                    _graphics.DrawLine(myPen, jx(1), jx(2), jx(3), jx(4))
                Next
            Else
                ' Otherwise a dotted square of half-size DisplayCoords is drawn around the origin.
                myPen.Dispose()
                myPen = New Pen(Color.Red)
                myPen.DashStyle = Drawing2D.DashStyle.Dot
                jx(1) = Int(SharedState.DisplayCoords)

                _graphics.DrawLine(myPen, -jx(1), -jx(1), jx(1), -jx(1))
                _graphics.DrawLine(myPen, -jx(1), (jx(1)), jx(1), (jx(1)))
                _graphics.DrawLine(myPen, -jx(1), -jx(1), -jx(1), (jx(1)))
                _graphics.DrawLine(myPen, (jx(1)), -jx(1), (jx(1)), (jx(1)))
            End If
        End If

        ' The box spans the extremes over all floors: the smallest X1/Y1 and largest X2/Y2. For
        ' example, floor 1 X1 −5000 and floor 2 X1 −4000 give −5000.
        If 建物外周３ｍ線表示ToolStripMenuItem.Checked = True Then
            If SharedState.Kaidate = 0 Then
                ' Kaidate 0 uses floor 1 alone, 1 compares floors 1 and 2, and 2 adds floor 3. Any
                ' other value leaves tg2 empty.
                tg2(0) = SharedState.MaxWidthX1(1)
                tg2(1) = SharedState.MaxWidthX2(1)
                tg2(2) = SharedState.MaxWidthY1(1)
                tg2(3) = SharedState.MaxWidthY2(1)
            ElseIf SharedState.Kaidate = 1 Then
                If SharedState.MaxWidthX1(1) < SharedState.MaxWidthX1(2) Then tg2(0) = SharedState.MaxWidthX1(1) Else tg2(0) = SharedState.MaxWidthX1(2)
                If SharedState.MaxWidthX2(1) > SharedState.MaxWidthX2(2) Then tg2(1) = SharedState.MaxWidthX2(1) Else tg2(1) = SharedState.MaxWidthX2(2)
                If SharedState.MaxWidthY1(1) < SharedState.MaxWidthY1(2) Then tg2(2) = SharedState.MaxWidthY1(1) Else tg2(2) = SharedState.MaxWidthY1(2)
                If SharedState.MaxWidthY2(1) > SharedState.MaxWidthY2(2) Then tg2(3) = SharedState.MaxWidthY2(1) Else tg2(3) = SharedState.MaxWidthY2(2)
            ElseIf SharedState.Kaidate = 2 Then
                If SharedState.MaxWidthX1(1) < SharedState.MaxWidthX1(2) Then tg2(0) = SharedState.MaxWidthX1(1) Else tg2(0) = SharedState.MaxWidthX1(2)
                If tg2(0) > SharedState.MaxWidthX1(3) Then tg2(0) = SharedState.MaxWidthX1(3)
                If SharedState.MaxWidthX2(1) > SharedState.MaxWidthX2(2) Then tg2(1) = SharedState.MaxWidthX2(1) Else tg2(1) = SharedState.MaxWidthX2(2)
                If tg2(1) < SharedState.MaxWidthX2(3) Then tg2(1) = SharedState.MaxWidthX2(3)
                If SharedState.MaxWidthY1(1) < SharedState.MaxWidthY1(2) Then tg2(2) = SharedState.MaxWidthY1(1) Else tg2(2) = SharedState.MaxWidthY1(2)
                If tg2(2) > SharedState.MaxWidthY1(3) Then tg2(2) = SharedState.MaxWidthY1(3)
                If SharedState.MaxWidthY2(1) > SharedState.MaxWidthY2(2) Then tg2(3) = SharedState.MaxWidthY2(1) Else tg2(3) = SharedState.MaxWidthY2(2)
                If tg2(3) < SharedState.MaxWidthY2(3) Then tg2(3) = SharedState.MaxWidthY2(3)

            End If
            ' Any extreme equal to zero suppresses the box, including the empty slots left when
            ' Kaidate has no matching branch.
            If tg2(0) <> 0 And tg2(1) <> 0 And tg2(2) <> 0 And tg2(3) <> 0 Then
                myPen.Dispose()
                myPen = New Pen(Color.Purple)
                myPen.DashStyle = Drawing2D.DashStyle.Dot
                ' jx(1) and jx(2) become the x extremes, and jx(3) and jx(4) the y extremes.
                For i = 1 To 4
                    jx(i) = Int(Val(tg2(i - 1)))
                Next
                _graphics.DrawLine(myPen, jx(1), jx(3), jx(2), jx(3))
                _graphics.DrawLine(myPen, jx(1), jx(4), jx(2), jx(4))
                _graphics.DrawLine(myPen, jx(1), jx(3), jx(1), jx(4))
                _graphics.DrawLine(myPen, jx(2), jx(3), jx(2), jx(4))
            End If

        End If
        If 分割ライン表示ToolStripMenuItem.Checked = True Then DrawQuarterLines()

        '補助線描画
        If 補助線表示ToolStripMenuItem.Checked = True And SharedState.LineCount <> 0 Then
            ' Auxiliary lines are hidden whenever the back-data option is on, whatever the mode.
            If バックデータ表示ToolStripMenuItem.Checked = False Then

                ' Each CadData row is one line. Column 0 = 1 marks it for drawing, columns 1 to 4
                ' hold its endpoints and column 8 its floor.
                For i = 1 To SharedState.LineCount

                    ' Outside mode 2, only lines on the current floor are drawn.
                    If SharedState.WorkSentakuSyile <> 2 Then

                        If SharedState.CadData(i, 8) = SharedState.Kaisu And SharedState.CadData(i, 0) = 1 Then
                            ' Drawing also writes column 7. A row is shown in wide magenta only if
                            ' it already holds 5 under WorkStyle 6 in modes 0, 1 or 12. Otherwise
                            ' it is reset to 6, so a row passed over once loses its 5.
                            If (SharedState.WorkSentakuSyile = 0 Or SharedState.WorkSentakuSyile = 1 Or SharedState.WorkSentakuSyile = 12) And SharedState.WorkStyle = 6 _
                            And SharedState.CadData(i, 7) = 5 Then
                                myPen.Dispose()
                                myPen = New Pen(ColorTranslator.FromOle(RGB(255, 0, 255)))
                                myPen.Width = 80
                            Else
                                SharedState.CadData(i, 7) = 6
                                myPen.Dispose()
                                myPen = New Pen(ColorTranslator.FromOle(RGB(51, 153, 255)))
                            End If

                            For j = 1 To 4
                                jx(j) = Int(Val(SharedState.CadData(i, j)))
                            Next

                            _graphics.DrawLine(myPen, jx(1), jx(2), jx(3), jx(4))
                        End If

                    ElseIf SharedState.CadData(i, 0) = 1 Then
                        '検討用

                        SharedState.CadData(i, 7) = 3

                        ' In mode 2, every flagged row is drawn grey regardless of floor, and
                        ' column 7 is set to 3.
                        myPen.Dispose()
                        myPen = New Pen(ColorTranslator.FromOle(RGB(100, 100, 100)))
                        For j = 1 To 4
                            jx(j) = Int(Val(SharedState.CadData(i, j)))
                        Next

                        _graphics.DrawLine(myPen, jx(1), jx(2), jx(3), jx(4))
                    End If


                Next

            End If

        End If

        ' The scale overlay and slope labels come after the auxiliary lines, so in mode 2 they end
        ' up above them.
        If SharedState.WorkSentakuSyile = 2 Then
            If SharedState.KanaKeisanCHK = 1 Then
                DrawScaleOverlay()
            End If
            DrawSlopeLinesWithLabels()
        End If

        ' All six extra flags are copied from HozonCHK on every redraw.
        SharedState.ExtraFlagA = SharedState.HozonCHK
        SharedState.ExtraFlagB = SharedState.HozonCHK
        SharedState.ExtraFlagC = SharedState.HozonCHK
        SharedState.ExtraFlagD = SharedState.HozonCHK
        SharedState.ExtraFlagE = SharedState.HozonCHK
        SharedState.ExtraFlagF = SharedState.HozonCHK
        ' The ruler is skipped when zoomed in past a threshold that rises by 0.005 with each
        ' ScaleHyoji step, from 0.04 at step 0 to 0.06 at step 4. Any other ScaleHyoji value
        ' always draws it.
        If SharedState.ScaleHyoji = 0 And SharedState.scaleFactor > 0.04 Then
        ElseIf SharedState.ScaleHyoji = 1 And SharedState.scaleFactor > 0.045 Then
        ElseIf SharedState.ScaleHyoji = 2 And SharedState.scaleFactor > 0.05 Then
        ElseIf SharedState.ScaleHyoji = 3 And SharedState.scaleFactor > 0.055 Then
        ElseIf SharedState.ScaleHyoji = 4 And SharedState.scaleFactor > 0.06 Then
        Else


            ' Text is drawn through the scale transform. Above 0.04 the size is cut in proportion,
            ' so on-screen text stays the size it has at 0.04: at scale 0.05, 300 becomes
            ' Fix(240).
            OA = 300    'フォントサイズ

            If SharedState.scaleFactor > 0.04 Then
                OA = Fix(OA * 0.04 / SharedState.scaleFactor)
            End If


            ' This first font is disposed and replaced before any text is drawn.
            fn = New Font(Messages.DefaultFontName(), OA, FontStyle.Regular)
            sf = New StringFormat

            ' These give strips about 45 and 25 pixels wide at any zoom. At scale 0.05 they are
            ' 900 and 500 world units.
            labelMargin = Int(45 / SharedState.scaleFactor)
            edgeMargin = Int(25 / SharedState.scaleFactor)


            'エリア指定
            _graphics.FillRectangle(Brushes.White, gdx1, gdy2 - edgeMargin, gdx2 - gdx1, edgeMargin)
            ' White strips cover the top (edgeMargin), bottom and left (labelMargin), and right
            ' (edgeMargin) of the drawing, so labels sit on a clean background.
            _graphics.FillRectangle(Brushes.White, gdx1, gdy1, gdx2 - gdx1, labelMargin)
            _graphics.FillRectangle(Brushes.White, gdx1, gdy1, labelMargin, gdy2 - gdy1)
            _graphics.FillRectangle(Brushes.White, gdx2 - edgeMargin, gdy1, edgeMargin, gdy2 - gdy1)

            ' The orange frame marks the inner edge of the strips. Tick labels are kept inside its
            ' span.
            _graphics.DrawRectangle(Pens.Orange, gdx1 + labelMargin, gdy1 + labelMargin, gdx2 - gdx1 - labelMargin - edgeMargin, gdy2 - gdy1 - labelMargin - edgeMargin)

            ' Flipping y back keeps text upright. Until the matching flip below, a world y value
            ' is passed as its negative.
            _graphics.ScaleTransform(1, -1)    '文字ひっくり返す

            ' The axis-name font starts at 250 with the same zoom correction.
            OA = 250    'フォントサイズ
            If SharedState.scaleFactor > 0.04 Then
                OA = Fix(OA * 0.04 / SharedState.scaleFactor)
            End If

            fn.Dispose()
            fn = New Font(Messages.LabelFontName(), OA, FontStyle.Regular)

            'X軸外側
            If gdy1 + labelMargin < 0 And gdy2 - edgeMargin > 0 Then
                ' Only when the x axis lies between the strips: the name is right-aligned against
                ' the left frame and centred vertically on y = 0.
                s = Messages.XAxisLabel()
                sleng = _graphics.MeasureString(s, fn, 3000, sf)
                ' MeasureString wraps at 3000 units, so width and height reflect that limit.
                X1 = gdx1 + labelMargin - Round(sleng.Width, 0)
                Y1 = -Round(sleng.Height / 2, 0)
                _graphics.DrawString(s, fn, Brushes.Red, X1, Y1)
            End If

            'Y軸外側
            If gdx1 + labelMargin < 0 And gdx2 - edgeMargin > 0 Then
                ' The y-axis name is centred on x = 0 in the bottom strip. The floor caption is
                ' drawn inside this same block, so it appears only when x = 0 is within the frame.
                s = Messages.YAxisLabel()
                sleng = _graphics.MeasureString(s, fn, 3000, sf)
                X1 = -Round(sleng.Width / 2, 0)
                ' −gdy1 − labelMargin is the flipped bottom frame edge, and 3/scaleFactor moves
                ' the text about 3 pixels below it.
                Y1 = -gdy1 - labelMargin + Int(3 / SharedState.scaleFactor)
                _graphics.DrawString(s, fn, Brushes.Red, X1, Y1)

                OA = 350    'フォントサイズ
                If SharedState.scaleFactor > 0.04 Then
                    OA = Fix(OA * 0.04 / SharedState.scaleFactor)
                End If

                fn.Dispose()
                fn = New Font(Messages.LabelFontName(), OA, FontStyle.Regular)

                ' Captions follow Kaisu 1 to 3, and _stage 4 overrides the floor 3 caption set
                ' because Kaisu was pulled back to 3.
                If SharedState.Kaisu = 1 Then
                    s = Messages.FirstFloorCaption()
                End If
                If SharedState.Kaisu = 2 Then s = Messages.SecondFloorCaption()
                If SharedState.Kaisu = 3 Then s = Messages.ThirdFloorCaption()
                If _stage = 4 Then s = Messages.FourthLevelCaption()
                sleng = _graphics.MeasureString(s, fn, 3000, sf)
                X1 = -Round(sleng.Width / 2, 0)
                ' The caption sits above the top frame edge: the flipped edge, minus its own
                ' height and about 3 pixels.
                Y1 = -gdy2 + edgeMargin - Int(3 / SharedState.scaleFactor + sleng.Height)
                _graphics.DrawString(s, fn, Brushes.Red, X1, Y1)
            End If


            ' Tick labels use the smallest font, base 200.
            OA = 200    'フォントサイズ
            If SharedState.scaleFactor > 0.04 Then
                OA = Fix(OA * 0.04 / SharedState.scaleFactor)
            End If

            fn.Dispose()
            fn = New Font(Messages.LabelFontName(), OA, FontStyle.Regular)

            'X軸
            For i = 1 To 100
                ' Ticks fall every 2·GRID, matching the solid grid lines of both grid types, up to
                ' 100 steps each way.
                w = Int(i * Val(SharedState.GRID) * 2)
                If -w < gdx1 + labelMargin And w > gdx2 - edgeMargin Then Exit For

                If w < gdx2 - edgeMargin And w > gdx1 + labelMargin Then
                    ' Positive ticks show w as text. Negative ticks show MinusPrefix before the
                    ' unsigned w.
                    s = w
                    sleng = _graphics.MeasureString(s, fn, 4000, sf)
                    X1 = w - Round(sleng.Width / 2, 0)
                    Y1 = -gdy1 - labelMargin + Int(3 / SharedState.scaleFactor)
                    _graphics.DrawString(s, fn, Brushes.Black, X1, Y1)
                End If
                If -w > gdx1 + labelMargin And -w < gdx2 - edgeMargin Then
                    s = Messages.MinusPrefix() & w
                    sleng = _graphics.MeasureString(s, fn, 4000, sf)
                    X1 = -w - Round(sleng.Width / 2, 0)
                    Y1 = -gdy1 - labelMargin + Int(3 / SharedState.scaleFactor)
                    _graphics.DrawString(s, fn, Brushes.Black, X1, Y1)
                End If
            Next

            'Y軸
            For i = 1 To 100
                ' Y ticks are right-aligned against the left frame, about 3 pixels clear of it,
                ' and centred on each line.
                w = Int(i * Val(SharedState.GRID) * 2)
                If -w < gdy1 + labelMargin And w > gdy2 - edgeMargin Then Exit For

                If w < gdy2 - edgeMargin And w > gdy1 + labelMargin Then
                    s = w
                    sleng = _graphics.MeasureString(s, fn, 4000, sf)
                    X1 = gdx1 + labelMargin - Round(sleng.Width, 0) - Int(3 / SharedState.scaleFactor)
                    ' After the flip, world y = w is drawn at −w, and the negative tick at −w is
                    ' drawn at +w.
                    Y1 = -w - Round(sleng.Height / 2, 0)
                    _graphics.DrawString(s, fn, Brushes.Black, X1, Y1)
                End If
                If -w > gdy1 + labelMargin And -w < gdy2 - edgeMargin Then
                    s = Messages.MinusPrefix() & w
                    sleng = _graphics.MeasureString(s, fn, 4000, sf)
                    X1 = gdx1 + labelMargin - Round(sleng.Width, 0) - Int(3 / SharedState.scaleFactor)
                    Y1 = w - Round(sleng.Height / 2, 0)
                    _graphics.DrawString(s, fn, Brushes.Black, X1, Y1)
                End If
            Next

            ' The second flip restores the y-up transform that GamenSaihyoji set up earlier.
            fn.Dispose()
            sf.Dispose()
            _graphics.ScaleTransform(1, -1)    '文字ひっくり返す
        End If


        ' Whichever pen was created last, in the grid or an overlay, is released here.
        myPen.Dispose()
    End Sub


End Class
End Namespace
