' Draws the current floor's four-cornered rooms and floor outlines from the shared CadData line
' table onto _graphics, shifts a picked wall segment sideways, and appends grid lines to SinData.
' Both drawing routines take each rectangle number in turn, gather up to four matching corner rows
' into _pointXs/_pointYs and _tileGrid, then fill and outline the polygon and centre a label on
' the midpoint of corners one and three. While drawing the label, the y axis is flipped and then
' restored. CalcOffsetWall reads the segment at _hitIndex plus the click position and writes the
' shifted endpoints to the WCoord fields. AddSinEntry fills a new SinData row from WorkStyle and
' the click, then hands off to MatchSinData and GamenSaihyoji.
Imports Microsoft.VisualBasic.PowerPacks
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.IO.Ports
Imports StructuralCalc


Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' A room is drawn only when four rows match one rectangle number; one with fewer matching rows
    ''' is skipped silently. Each matched corner row gets columns 7 and 10 overwritten with 7 and 8,
    ''' so this pass also changes CadData.
    ''' </summary>
    Private Sub DrawRoomLabels()
        Dim xs() As Integer
        Dim ys() As Integer
        Dim labelFont As System.Drawing.Font
        Dim lineNo As Integer
        Dim rectNo As Integer
        Dim cornerCount As Integer
        Dim k As Integer

        Dim fontSize As Integer

        ' The font shrinks in inverse proportion once scaleFactor passes 0.04 and Fix truncates,
        ' e.g. scaleFactor 0.08 gives Fix(250*0.04/0.08) = 125, while 0.04 or less keeps 250.
        fontSize = 250
        If SharedState.scaleFactor > 0.04 Then
            fontSize = Fix(fontSize * 0.04 / SharedState.scaleFactor)
        End If

        ' The font family name comes from Messages.
        labelFont = New System.Drawing.Font(Messages.ә(), fontSize, System.Drawing.FontStyle.Regular)


        Dim fillBrush As System.Drawing.SolidBrush
        Dim outlinePen As System.Drawing.Pen
        Dim polygon() As System.Drawing.Point

        Dim textX As Single
        Dim textY As Single
        Dim textFormat As New System.Drawing.StringFormat()
        Dim textSize As System.Drawing.SizeF

        ' polygon starts as a three-point array, and every draw below replaces it with the four
        ' collected corners before use.
        Dim points(2) As System.Drawing.Point
        points(0) = New System.Drawing.Point(-3000, -3000)
        points(1) = New System.Drawing.Point(-1000, -3000)
        points(2) = New System.Drawing.Point(-2500, -500)
        polygon = points

        ' RGB packs the colour as an OLE value, which FromOle turns back into a Color.
        outlinePen = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(51, 0, 204)))
        fillBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(245, 255, 255)))


        ' Four slots, one integer corner each.
        ReDim xs(0 To 3)
        ReDim ys(0 To 3)


        ' Wrapping in Try means the Finally block still disposes the pen, brush, font and format
        ' when the guard below leaves early through Exit Sub.
        Try
        If SharedState.LineCount = 0 Or SharedState.Kaku4Count = 0 Then Exit Sub
        For rectNo = 1 To SharedState.Kaku4Count
            cornerCount = 0
            For lineNo = 1 To SharedState.LineCount
                ' A row counts as a corner when column 9 holds this rectangle number, column 8
                ' equals the current Kaisu, column 0 is 2 and column 11 is nonzero; rows are taken
                ' in table order.
                If Val(SharedState.CadData(lineNo, 9)) = rectNo And Val(SharedState.CadData(lineNo, 8)) = SharedState.Kaisu And Val(SharedState.CadData(lineNo, 0)) = 2 And Val(SharedState.CadData(lineNo, 11)) <> 0 Then
                    cornerCount = cornerCount + 1

                    ' The first corner is also copied into slot 4 of _pointXs/_pointYs, and
                    ' _tileGrid keeps the raw corners used later for the label centre.
                    If cornerCount = 1 Then
                        _pointXs(0) = Val(SharedState.CadData(lineNo, 1))
                        _pointYs(0) = Val(SharedState.CadData(lineNo, 2))
                        _pointXs(4) = Val(SharedState.CadData(lineNo, 1))
                        _pointYs(4) = Val(SharedState.CadData(lineNo, 2))

                        _tileGrid(0, 0) = Val(SharedState.CadData(lineNo, 1))
                        _tileGrid(0, 1) = Val(SharedState.CadData(lineNo, 2))
                        SharedState.CadData(lineNo, 7) = 7
                        SharedState.CadData(lineNo, 10) = 8
                    ElseIf cornerCount = 2 Then
                        _pointXs(1) = Val(SharedState.CadData(lineNo, 1))
                        _pointYs(1) = Val(SharedState.CadData(lineNo, 2))
                        _tileGrid(1, 0) = Val(SharedState.CadData(lineNo, 1))
                        _tileGrid(1, 1) = Val(SharedState.CadData(lineNo, 2))
                        SharedState.CadData(lineNo, 7) = 7
                        SharedState.CadData(lineNo, 10) = 8
                    ElseIf cornerCount = 3 Then
                        _pointXs(2) = Val(SharedState.CadData(lineNo, 1))
                        _pointYs(2) = Val(SharedState.CadData(lineNo, 2))
                        _tileGrid(2, 0) = Val(SharedState.CadData(lineNo, 1))
                        _tileGrid(2, 1) = Val(SharedState.CadData(lineNo, 2))
                        SharedState.CadData(lineNo, 7) = 7
                        SharedState.CadData(lineNo, 10) = 8
                    Else
                        If cornerCount = 4 Then
                            _pointXs(3) = Val(SharedState.CadData(lineNo, 1))
                            _pointYs(3) = Val(SharedState.CadData(lineNo, 2))
                            _tileGrid(3, 0) = Val(SharedState.CadData(lineNo, 1))
                            _tileGrid(3, 1) = Val(SharedState.CadData(lineNo, 2))
                            SharedState.CadData(lineNo, 7) = 7
                            SharedState.CadData(lineNo, 10) = 8
                        End If

                        ' Int rounds toward negative infinity, so -2.5 becomes -3 rather than -2.
                        For k = 0 To 3
                            xs(k) = Int(Val(_pointXs(k)))
                            ys(k) = Int(Val(_pointYs(k)))
                        Next k

                        points = New System.Drawing.Point(3) {}
                        points(0) = New System.Drawing.Point(xs(0), ys(0))
                        points(1) = New System.Drawing.Point(xs(1), ys(1))
                        points(2) = New System.Drawing.Point(xs(2), ys(2))
                        points(3) = New System.Drawing.Point(xs(3), ys(3))
                        polygon = points

                        ' Fill only when the 床入力時塗床表示 menu item is checked; lineNo here is the
                        ' fourth corner row, so its column 15 picks the colour: 1, 2, or anything
                        ' else.
                        If 床入力時塗床表示ToolStripMenuItem.Checked = True Then
                            ' Each old brush is disposed before a new one replaces it, so repeated
                            ' rooms do not pile up GDI handles.
                            fillBrush.Dispose()
                            If Val(SharedState.CadData(lineNo, 15)) = 1 Then
                                fillBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(215, 215, 255)))
                            ElseIf Val(SharedState.CadData(lineNo, 15)) = 2 Then
                                fillBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(235, 235, 235)))
                            Else
                                fillBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(245, 255, 255)))
                            End If

                            _graphics.FillPolygon(fillBrush, polygon, System.Drawing.Drawing2D.FillMode.Winding)
                        End If

                        _graphics.DrawPolygon(outlinePen, polygon)

                        ' The label text (column 5) and the display flag (column 14) both come
                        ' from the fourth corner row.
                        _labelText2 = SharedState.CadData(lineNo, 5)
                        SharedState.SitumeiHyoji = SharedState.CadData(lineNo, 14)

                        If 部屋名表示ToolStripMenuItem.Checked = True Then         '部屋名表示がONの時だけ
                            ' A flag of 1 suppresses the label for this room.
                            If SharedState.SitumeiHyoji <> 1 Then
                                If _labelText2 <> Messages.П() Then
                                    ' The flip makes text upright under the view's y-up transform;
                                    ' it must be undone by the matching ScaleTransform below, or
                                    ' every later drawing would be mirrored.
                                    _graphics.ScaleTransform(1, -1)

                                    fillBrush.Dispose()
                                    fillBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(51, 0, 204)))

                                    ' The label centre is the midpoint of the diagonal from corner
                                    ' one to corner three, e.g. (0,0) and (4000,3000) give
                                    ' (2000,1500).
                                    xs(0) = Int((Val(_tileGrid(0, 0)) + Val(_tileGrid(2, 0))) / 2)
                                    ys(0) = Int((Val(_tileGrid(0, 1)) + Val(_tileGrid(2, 1))) / 2)

                                    ' A layout width of 3000 makes longer names wrap, so the
                                    ' measured size can be taller than one line.
                                    textSize = _graphics.MeasureString(_labelText2, labelFont, 3000, textFormat)

                                    ' Centring in flipped space: with centre y 1500 and text
                                    ' height 200, textY = -1500 - 100 = -1600; the y sign is
                                    ' negated because of the flip.
                                    textX = xs(0) - Math.Round((textSize.Width / 2), 0)
                                    textY = -ys(0) - Math.Round((textSize.Height / 2), 0)
                                    _graphics.DrawString(_labelText2, labelFont, CType(fillBrush, Brush), textX, textY)
                                    _graphics.ScaleTransform(1, -1)

                                End If
                            End If
                        End If
                        ' Leaving the line scan after the fourth corner means later rows with the
                        ' same rectangle number are ignored and the next rectangle starts counting
                        ' from zero.
                        Exit For
                    End If
                End If
            Next lineNo
        Next rectNo
        Finally
            ' Disposes whichever brush and pen are current, including those replaced inside the
            ' loop.
            fillBrush.Dispose()
            outlinePen.Dispose()
            labelFont.Dispose()
            textFormat.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Same four-corner scan as DrawRoomLabels but for column-0 type 10 rows; it leaves columns 7
    ''' and 10 untouched, outlines in red and always draws a label, whatever the room-name menu
    ''' says.
    ''' </summary>
    Private Sub DrawFloorOutlines()
        Dim xs() As Integer
        Dim ys() As Integer
        Dim labelFont As System.Drawing.Font
        Dim lineNo As Integer
        Dim rectNo As Integer
        Dim cornerCount As Integer
        Dim k As Integer

        Dim fontSize As Integer

        fontSize = 250
        If SharedState.scaleFactor > 0.04 Then
            fontSize = Fix(fontSize * 0.04 / SharedState.scaleFactor)
        End If

        labelFont = New System.Drawing.Font(Messages.ә(), fontSize, System.Drawing.FontStyle.Regular)

        Dim fillBrush As System.Drawing.SolidBrush
        Dim outlinePen As System.Drawing.Pen
        Dim polygon() As System.Drawing.Point

        Dim textX As Single
        Dim textY As Single
        Dim textFormat As New System.Drawing.StringFormat()
        Dim textSize As System.Drawing.SizeF

        Dim points(2) As System.Drawing.Point
        points(0) = New System.Drawing.Point(-3000, -3000)
        points(1) = New System.Drawing.Point(-1000, -3000)
        points(2) = New System.Drawing.Point(-2500, -500)
        polygon = points

        outlinePen = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(51, 0, 204)))
        fillBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(245, 255, 255)))

        ' Five slots so the closing copy of the first corner is converted too, though the polygon
        ' uses only the first four.
        ReDim xs(0 To 4)
        ReDim ys(0 To 4)


        Try
        If SharedState.LineCount = 0 Or SharedState.Kaku4Count = 0 Then Exit Sub
        For rectNo = 1 To SharedState.Kaku4Count
            cornerCount = 0
            For lineNo = 1 To SharedState.LineCount
                ' Matches on type 10 in column 0; the rectangle, floor and column-11 tests are the
                ' same as for rooms.
                If Val(SharedState.CadData(lineNo, 9)) = rectNo And Val(SharedState.CadData(lineNo, 8)) = SharedState.Kaisu And Val(SharedState.CadData(lineNo, 0)) = 10 And Val(SharedState.CadData(lineNo, 11)) <> 0 Then
                    cornerCount = cornerCount + 1

                    If cornerCount = 1 Then
                        _pointXs(0) = Val(SharedState.CadData(lineNo, 1))
                        _pointYs(0) = Val(SharedState.CadData(lineNo, 2))
                        _pointXs(4) = Val(SharedState.CadData(lineNo, 1))
                        _pointYs(4) = Val(SharedState.CadData(lineNo, 2))
                        _tileGrid(0, 0) = Val(SharedState.CadData(lineNo, 1))
                        _tileGrid(0, 1) = Val(SharedState.CadData(lineNo, 2))
                    ElseIf cornerCount = 2 Then
                        _pointXs(1) = Val(SharedState.CadData(lineNo, 1))
                        _pointYs(1) = Val(SharedState.CadData(lineNo, 2))
                        _tileGrid(1, 0) = Val(SharedState.CadData(lineNo, 1))
                        _tileGrid(1, 1) = Val(SharedState.CadData(lineNo, 2))
                    ElseIf cornerCount = 3 Then
                        _pointXs(2) = Val(SharedState.CadData(lineNo, 1))
                        _pointYs(2) = Val(SharedState.CadData(lineNo, 2))
                        _tileGrid(2, 0) = Val(SharedState.CadData(lineNo, 1))
                        _tileGrid(2, 1) = Val(SharedState.CadData(lineNo, 2))
                    Else
                        If cornerCount = 4 Then
                            _pointXs(3) = Val(SharedState.CadData(lineNo, 1))
                            _pointYs(3) = Val(SharedState.CadData(lineNo, 2))
                            _tileGrid(3, 0) = Val(SharedState.CadData(lineNo, 1))
                            _tileGrid(3, 1) = Val(SharedState.CadData(lineNo, 2))

                            ' The fourth corner row's column 5 is read as a number and formatted
                            ' with a pattern from Messages; if fewer than four corners match,
                            ' Situmei is not set and nothing is drawn.
                            SharedState.Situmei = Format(Val(SharedState.CadData(lineNo, 5)), Messages.ihk())
                        End If

                        For k = 0 To 4
                            xs(k) = Int(Val(_pointXs(k)))
                            ys(k) = Int(Val(_pointYs(k)))
                        Next k

                        points = New System.Drawing.Point(3) {}
                        points(0) = New System.Drawing.Point(xs(0), ys(0))
                        points(1) = New System.Drawing.Point(xs(1), ys(1))
                        points(2) = New System.Drawing.Point(xs(2), ys(2))
                        points(3) = New System.Drawing.Point(xs(3), ys(3))
                        polygon = points

                        If 床入力時塗床表示ToolStripMenuItem.Checked = True Then
                            fillBrush.Dispose()
                            ' The floor fill ignores column 15 and always uses the same pale
                            ' colour.
                            fillBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(245, 255, 255)))

                            _graphics.FillPolygon(fillBrush, polygon, System.Drawing.Drawing2D.FillMode.Winding)
                        End If

                        ' The pen is swapped for a red one on each drawn outline, with the
                        ' previous pen disposed first.
                        outlinePen.Dispose()
                        outlinePen = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(255, 0, 0)))
                        _graphics.DrawPolygon(outlinePen, polygon)

                        ' Same flip-draw-unflip pairing as in DrawRoomLabels; the two
                        ' ScaleTransform calls must stay balanced.
                        _graphics.ScaleTransform(1, -1)

                        fillBrush.Dispose()
                        fillBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(255, 0, 0)))

                        xs(0) = Int((Val(_tileGrid(0, 0)) + Val(_tileGrid(2, 0))) / 2)
                        ys(0) = Int((Val(_tileGrid(0, 1)) + Val(_tileGrid(2, 1))) / 2)

                        ' A fixed prefix from Messages is put in front of the formatted value, and
                        ' the combined string stays in SharedState.Situmei after drawing.
                        SharedState.Situmei = Messages.okz() & SharedState.Situmei

                        textSize = _graphics.MeasureString(SharedState.Situmei, labelFont, 3000, textFormat)

                        ' Centred on the corner one to corner three midpoint, with y negated for
                        ' the flipped axis.
                        textX = xs(0) - Math.Round((textSize.Width / 2), 0)
                        textY = -ys(0) - Math.Round((textSize.Height / 2), 0)
                        _graphics.DrawString(SharedState.Situmei, labelFont, CType(fillBrush, Brush), textX, textY)
                        _graphics.ScaleTransform(1, -1)

                        ' Stops the scan for this rectangle once its outline is drawn.
                        Exit For
                    End If
                End If
            Next lineNo
        Next rectNo
        Finally
            fillBrush.Dispose()
            outlinePen.Dispose()
            labelFont.Dispose()
            textFormat.Dispose()
        End Try

    End Sub

    '   クリックした側へ Oset だけ平行にずらした線分の座標計算
    '
    Private Sub CalcOffsetWall()

        Dim sideSign#
        Dim lineA#
        Dim lineB#
        Dim lineC#
        Dim tolerance#
        Dim dx#
        Dim dy#
        Dim side#
        Dim unitLength#
        Dim ratio#
        Dim x1# = 0#
        Dim pointX#
        Dim offX1#
        Dim offX2#
        Dim y1# = 0#
        Dim x2# = 0#
        Dim y2# = 0#

        tolerance = 0.000001                  '許容差(テスト)

        ' The picked point is (ClickX, BaseOffset); only which side of the line it falls on is
        ' used.
        pointX = CDbl(ClickX)
        Dim pointY# = CDbl(BaseOffset)

        ' The segment comes from columns 1 to 4 of the row at _hitIndex; CDbl throws if any of
        ' them is not numeric.
        x1 = CDbl(SharedState.CadData(_hitIndex, 1))
        y1 = CDbl(SharedState.CadData(_hitIndex, 2))
        x2 = CDbl(SharedState.CadData(_hitIndex, 3))
        y2 = CDbl(SharedState.CadData(_hitIndex, 4))

        dx = x2 - x1
        dy = y2 - y1
        '
        '  直線式：AX+BY+C=0
        '
        lineA = -dy
        lineB = dx
        lineC = x1 * dy - y1 * dx

        ' This is the cross product of the segment direction with the vector to the point, e.g.
        ' segment (0,0)-(10,0) and point (5,3) give 10*3 - 0*5 = 30, so the point is on the left;
        ' a point exactly on the line counts as the negative side.
        side = dx * (pointY - y1) - dy * (pointX - x1)

        If side > 0 Then
            sideSign = 1
        Else
            sideSign = -1
        End If

        ' Shifting both ends by the normal (-dy, dx) gives a parallel copy, so unitLength below
        ' equals the original segment length.
        offX1 = x1 - sideSign * dy * 1
        Dim offY1# = y1 + sideSign * dx * 1
        offX2 = x2 - sideSign * dy * 1
        Dim offY2# = y2 + sideSign * dx * 1

        unitLength = Math.Sqrt((offX2 - offX1) ^ 2 + (offY2 - offY1) ^ 2)

        ' ratio scales the normal to length Oset: for (0,0)-(10,0) with Oset 2, ratio is 0.2 and
        ' the offset line sits at y = 0 + 1*10*0.2 = 2. If the two endpoints coincide, the Double
        ' division gives infinity or NaN instead of raising an error.
        ratio = SharedState.Oset / unitLength

        ' Only the WCoord fields receive the result; CadData is not changed here.
        SharedState.WCoordX1 = x1 - sideSign * dy * ratio
        SharedState.WCoordY1 = y1 + sideSign * dx * ratio
        SharedState.WCoordX2 = x2 - sideSign * dy * ratio
        SharedState.WCoordY2 = y2 + sideSign * dx * ratio

    End Sub

    '    追加
    Private Sub AddSinEntry()
        ' DispatchPointStyle runs before the counter moves, so the new row index is not yet in
        ' SinCount while it runs.
        DispatchPointStyle()
        ' SinData rows are 1-based, so the new row index is the incremented count.
        SharedState.SinCount = SharedState.SinCount + 1
        ' WorkStyle 22 adds a vertical line at ClickX that spans y from -100000 to 100000, and
        ' column 9 numbers it among X lines only.
        If SharedState.WorkStyle = 22 Then
            SharedState.XSinCount = SharedState.XSinCount + 1
            SharedState.SinData(SharedState.SinCount, 0) = 1    'X設定=1
            SharedState.SinData(SharedState.SinCount, 1) = ClickX  '取得したSin線の座標を格納
            SharedState.SinData(SharedState.SinCount, 3) = ClickX
            SharedState.SinData(SharedState.SinCount, 2) = -100000
            SharedState.SinData(SharedState.SinCount, 4) = 100000
            SharedState.SinData(SharedState.SinCount, 9) = SharedState.XSinCount
        ElseIf SharedState.WorkStyle = 21 Then
            SharedState.YSinCount = SharedState.YSinCount + 1
            SharedState.SinData(SharedState.SinCount, 0) = 2    'Y設定=2
            SharedState.SinData(SharedState.SinCount, 1) = -100000
            SharedState.SinData(SharedState.SinCount, 3) = 100000
            SharedState.SinData(SharedState.SinCount, 2) = BaseOffset
            SharedState.SinData(SharedState.SinCount, 4) = BaseOffset
            SharedState.SinData(SharedState.SinCount, 9) = SharedState.YSinCount
        End If
        ' Every remaining column except 7 is zeroed, and column 7 is set from the check result
        ' below.
        SharedState.SinData(SharedState.SinCount, 5) = 0
        SharedState.SinData(SharedState.SinCount, 6) = 0
        SharedState.SinData(SharedState.SinCount, 8) = 0
        SharedState.SinData(SharedState.SinCount, 10) = 0
        SharedState.SinData(SharedState.SinCount, 11) = 0
        SharedState.SinData(SharedState.SinCount, 12) = 0
        SharedState.SinData(SharedState.SinCount, 13) = 0
        SharedState.SinData(SharedState.SinCount, 14) = 0
        SharedState.SinData(SharedState.SinCount, 15) = 0
        SharedState.SinData(SharedState.SinCount, 16) = 0
        SharedState.SinData(SharedState.SinCount, 17) = 0
        SharedState.SinData(SharedState.SinCount, 18) = 0
        ' Ippan_TorisinChk gets the new row index through TorisinHenNO, and a value of 1000 after
        ' the call selects 2 for column 7; any other value gives 9.
        SharedState.TorisinHenNO = SharedState.SinCount
        SharedState.Ippan_TorisinChk()
        If SharedState.TorisinHenNO = 1000 Then
            SharedState.SinData(SharedState.SinCount, 7) = 2
        Else
            SharedState.SinData(SharedState.SinCount, 7) = 9
        End If
        ' Turns on ToolStrip戻る and the 戻る menu item once a row has been added.
        ToolStrip戻る.Enabled = True
        戻るToolStripMenuItem.Enabled = True

        ' Both calls come only after the new row is completely filled, column 7 included.
        MatchSinData()
        GamenSaihyoji()

    End Sub

End Class
End Namespace
