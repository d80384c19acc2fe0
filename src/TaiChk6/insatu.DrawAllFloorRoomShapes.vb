' Draws the room shapes stored in the shared CAD table onto a Graphics surface, in three passes
' over SharedState.CadData. Rows are grouped by the shape number in column 9. The first pass draws
' type-2 rows whose column 11 is zero as axis-aligned boxes. The second draws type-2 rows with a
' nonzero column 11 as four-corner polygons, and the third draws type-5 rows as triangles. Corners
' are gathered into the shared WCoord fields and the class fields _xCoords, _yCoords and
' CornerCoords before each shape is drawn, and later passes paint over earlier ones.
Imports System.Drawing.Drawing2D
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits Form

    ''' <summary>
    ''' Scans every CadData row once per shape number, starting at row 1, so the work grows with
    ''' shape count times LineCount. Outlines are 20 units wide: blue (RGB 51, 0, 204) when the
    ''' colour-print box is checked and black otherwise. Fills are white unless
    ''' SharedState.GRIDinsatuCHK is set. The triangle pass also writes back into CadData,
    ''' _currentText and SharedState.SitumeiHyoji.
    ''' </summary>
    Private Sub DrawAllFloorRoomShapes(ByVal gr As Graphics)
        Dim xs() As Single                  '座標値の型をDouble型からSingle型に変換して座標位置を格納するための入れものの配列（Single型の一次元配列）
        Dim ys() As Single                  '座標値の型をDouble型からSingle型に変換して座標位置を格納するための入れものの配列（Single型の一次元配列）
        Dim hatch As HatchBrush                        '斜線用

        Dim lineIdx As Integer                      '整数値
        Dim shapeIdx As Integer                      '整数値
        Dim cornerCount As Integer                      '整数値
        Dim idx As Integer                      '整数値

        Dim fillBrush As SolidBrush             '色（ブラシ）の設定
        Dim linePen As Pen            '色の設定（線を描く場合の線の設定）

        ' From here on, every replacement of fillBrush or linePen disposes the previous object
        ' first and then creates a new one at once, which lets the last line dispose them without
        ' checks.
        linePen = New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))             '黒色：線枠あり
        fillBrush = New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim points() As Point             '座標値を格納するための入れものの配列
        Dim rect As Rectangle          '始点座標（左上）と幅と高さを指定して四角形を描画する場合

        hatch = New HatchBrush(HatchStyle.ForwardDiagonal, Color.Black, Color.White)

        Dim pts(2) As Point
        pts(0) = New Point(-3000, -3000)              '折り線用の座標指定
        pts(1) = New Point(-1000, -3000)              '折り線用の座標指定
        pts(2) = New Point(-2500, -500)              '折り線用の座標指定
        points = pts

        ' Four slots, indexes 0 to 3, are enough for the quad pass; the triangle pass fills only 0
        ' to 2.
        ReDim xs(3)
        ReDim ys(3)

        ' Both counts must be nonzero. If either is zero, the box and quad passes are skipped, but
        ' the triangle pass below still runs.
        If SharedState.LineCount <> 0 And SharedState.Kaku4Count <> 0 Then
            For shapeIdx = 1 To SharedState.Kaku4Count
                ' Reset for each shape number so the count covers only rows of the current shape.
                cornerCount = 0
                For lineIdx = 1 To SharedState.LineCount

                    ' A row belongs to this box when column 9 holds the shape number, column 0 is
                    ' 2 and column 11 is 0. Columns 1-2 and 3-4 are read as the two end points of
                    ' a segment.
                    If SharedState.CadData(lineIdx, 9) = shapeIdx And SharedState.CadData(lineIdx, 0) = 2 And SharedState.CadData(lineIdx, 11) = 0 Then
                        cornerCount = cornerCount + 1
                        ' The first matching row seeds the box, ordering each pair so X1/Y1 get
                        ' the smaller value and X2/Y2 the larger. Rows two to four can only widen
                        ' it.
                        If (cornerCount = 1) Then
                            'XY座標格納
                            If SharedState.CadData(lineIdx, 1) <= SharedState.CadData(lineIdx, 3) Then SharedState.WCoordX1 = SharedState.CadData(lineIdx, 1) : SharedState.WCoordX2 = SharedState.CadData(lineIdx, 3) Else SharedState.WCoordX2 = SharedState.CadData(lineIdx, 1) : SharedState.WCoordX1 = SharedState.CadData(lineIdx, 3)
                            If SharedState.CadData(lineIdx, 2) <= SharedState.CadData(lineIdx, 4) Then SharedState.WCoordY1 = SharedState.CadData(lineIdx, 2) : SharedState.WCoordY2 = SharedState.CadData(lineIdx, 4) Else SharedState.WCoordY2 = SharedState.CadData(lineIdx, 2) : SharedState.WCoordY1 = SharedState.CadData(lineIdx, 4)
                        ElseIf (cornerCount = 2 Or cornerCount = 3 Or cornerCount = 4) Then
                            ' Widens the box by the segment's smaller and larger X, whichever end
                            ' holds them. Example: a box of X 100..300 and a segment from 500 to
                            ' 50 gives X 50..500.
                            If SharedState.CadData(lineIdx, 1) <= SharedState.CadData(lineIdx, 3) Then
                                If SharedState.WCoordX1 > SharedState.CadData(lineIdx, 1) Then SharedState.WCoordX1 = SharedState.CadData(lineIdx, 1)
                                If SharedState.WCoordX2 < SharedState.CadData(lineIdx, 3) Then SharedState.WCoordX2 = SharedState.CadData(lineIdx, 3)
                            Else
                                If SharedState.WCoordX1 > SharedState.CadData(lineIdx, 3) Then SharedState.WCoordX1 = SharedState.CadData(lineIdx, 3)
                                If SharedState.WCoordX2 < SharedState.CadData(lineIdx, 1) Then SharedState.WCoordX2 = SharedState.CadData(lineIdx, 1)
                            End If
                            If SharedState.CadData(lineIdx, 2) <= SharedState.CadData(lineIdx, 4) Then
                                If SharedState.WCoordY1 > SharedState.CadData(lineIdx, 2) Then SharedState.WCoordY1 = SharedState.CadData(lineIdx, 2)
                                If SharedState.WCoordY2 < SharedState.CadData(lineIdx, 4) Then SharedState.WCoordY2 = SharedState.CadData(lineIdx, 4)
                            Else
                                If SharedState.WCoordY1 > SharedState.CadData(lineIdx, 4) Then SharedState.WCoordY1 = SharedState.CadData(lineIdx, 4)
                                If SharedState.WCoordY2 < SharedState.CadData(lineIdx, 2) Then SharedState.WCoordY2 = SharedState.CadData(lineIdx, 2)
                            End If

                            ' The box is drawn only on the fourth matching row. Later rows for the
                            ' same shape change nothing, and a shape with fewer than four rows is
                            ' not drawn.
                            If cornerCount = 4 Then
                                '4角形描画
                                rect.X = Int(Val(SharedState.WCoordX1))
                                rect.Y = Int(Val(SharedState.WCoordY1))
                                rect.Width = Int(Math.Abs(Val(SharedState.WCoordX1) - Val(SharedState.WCoordX2)))
                                rect.Height = Int(Math.Abs(Val(SharedState.WCoordY1) - Val(SharedState.WCoordY2)))
                                ' 四角の壁
                                '壁を白で塗って消す
                                fillBrush.Dispose()
                                fillBrush = New SolidBrush(Color.White)

                                ' When GRIDinsatuCHK is True, the interior is left untouched and
                                ' only the outline below is drawn.
                                If SharedState.GRIDinsatuCHK = False Then
                                    gr.FillRectangle(fillBrush, rect)
                                End If

                                If Checkカラー印刷.Checked Then
                                    ' The diagonal hatch applies when column 5 of the fourth row
                                    ' equals Messages.ifj() and BalconyPrintChk is off. It is
                                    ' painted after the white fill so it shows, and before the
                                    ' outline so the border stays on top.
                                    If SharedState.CadData(lineIdx, 5) = Messages.ifj() And Not SharedState.BalconyPrintChk Then
                                        hatch.Dispose()
                                        hatch = New HatchBrush(HatchStyle.ForwardDiagonal, Color.Black, Color.White)
                                        gr.FillRectangle(hatch, rect)
                                    End If

                                    fillBrush.Dispose() : linePen.Dispose()
                                    fillBrush = New SolidBrush(ColorTranslator.FromOle(RGB(51, 0, 204)))              'カラー印刷用
                                    linePen = New Pen(ColorTranslator.FromOle(RGB(51, 0, 204)))              '青色：線枠あり
                                    ' The width is in the Graphics object's current units, so the
                                    ' thickness on the page depends on the transform the caller
                                    ' set.
                                    linePen.Width = 20
                                    gr.DrawRectangle(linePen, rect)
                                Else
                                    If SharedState.CadData(lineIdx, 5) = Messages.ifj() And Not SharedState.BalconyPrintChk Then
                                        hatch.Dispose()
                                        hatch = New HatchBrush(HatchStyle.ForwardDiagonal, Color.Black, Color.White)
                                        gr.FillRectangle(hatch, rect)
                                    End If

                                    fillBrush.Dispose() : linePen.Dispose()
                                    fillBrush = New SolidBrush(Color.Black)          '追加:10/23
                                    linePen = New Pen(Brushes.Black)             '黒色：線枠あり
                                    linePen.Width = 20
                                    gr.DrawRectangle(linePen, rect)
                                End If
                            End If
                        End If
                    End If
                Next
            Next
            '
            For shapeIdx = 1 To SharedState.Kaku4Count
                cornerCount = 0
                For lineIdx = 1 To SharedState.LineCount

                    ' Same shape and type test as the box pass, but only rows with a nonzero
                    ' column 11. Each row contributes its start point (columns 1 and 2), so the
                    ' outline follows the corners as given rather than their bounding box.
                    If SharedState.CadData(lineIdx, 9) = shapeIdx And SharedState.CadData(lineIdx, 0) = 2 And SharedState.CadData(lineIdx, 11) <> 0 Then

                        cornerCount = cornerCount + 1
                        If (cornerCount = 1) Then
                            'XY座標格納
                            _xCoords(0) = SharedState.CadData(lineIdx, 1) : _yCoords(0) = SharedState.CadData(lineIdx, 2)
                            _xCoords(4) = SharedState.CadData(lineIdx, 1) : _yCoords(4) = SharedState.CadData(lineIdx, 2)
                            ' CornerCoords keeps the same corners by index, with X in column 0 and
                            ' Y in column 1.
                            CornerCoords(0, 0) = SharedState.CadData(lineIdx, 1) : CornerCoords(0, 1) = SharedState.CadData(lineIdx, 2)
                        ElseIf (cornerCount = 2) Then

                            _xCoords(1) = SharedState.CadData(lineIdx, 1) : _yCoords(1) = SharedState.CadData(lineIdx, 2)
                            CornerCoords(1, 0) = SharedState.CadData(lineIdx, 1) : CornerCoords(1, 1) = SharedState.CadData(lineIdx, 2)
                        ElseIf (cornerCount = 3) Then

                            _xCoords(2) = SharedState.CadData(lineIdx, 1) : _yCoords(2) = SharedState.CadData(lineIdx, 2)
                            CornerCoords(2, 0) = SharedState.CadData(lineIdx, 1) : CornerCoords(2, 1) = SharedState.CadData(lineIdx, 2)
                        Else
                            ' This Else branch is reached for the fourth matching row and any
                            ' later one. Only the fourth row stores a corner, and the polygon is
                            ' drawn from slots 0 to 3 each time the branch runs.
                            If cornerCount = 4 Then
                                _xCoords(3) = SharedState.CadData(lineIdx, 1) : _yCoords(3) = SharedState.CadData(lineIdx, 2)
                                CornerCoords(3, 0) = SharedState.CadData(lineIdx, 1) : CornerCoords(3, 1) = SharedState.CadData(lineIdx, 2)
                            End If
                            ' Int(Val(...)) floors each coordinate before it is stored as Single,
                            ' so the later conversion to Point's Integer fields gets a whole
                            ' number. For example, 250.9 becomes 250.
                            For idx = 0 To 3
                                xs(idx) = Int(Val(_xCoords(idx)))
                                ys(idx) = Int(Val(_yCoords(idx)))
                            Next

                            '四角系の壁
                            fillBrush.Dispose() : linePen.Dispose()
                            If Checkカラー印刷.Checked Then
                                fillBrush = New SolidBrush(Color.White)          '追加:10/23
                                linePen = New Pen(ColorTranslator.FromOle(RGB(51, 0, 204)))              '青色：線枠あり
                            Else
                                fillBrush = New SolidBrush(Color.White)          '追加:10/23
                                linePen = New Pen(Brushes.Black)             '黒色：線枠あり
                            End If
                            linePen.Width = 20
                            linePen.DashStyle = Drawing2D.DashStyle.Solid              'ダッシュには設定できない:14/11/18
                            ReDim pts(3)
                            pts(0) = New Point(xs(0), ys(0))              '折り線用の座標指定
                            pts(1) = New Point(xs(1), ys(1))              '折り線用の座標指定
                            pts(2) = New Point(xs(2), ys(2))              '折り線用の座標指定
                            pts(3) = New Point(xs(3), ys(3))              '折り線用の座標指定

                            points = pts

                            '壁の中を塗る、ただし印刷時には塗らない
                            If SharedState.GRIDinsatuCHK = False Then
                                gr.FillPolygon(fillBrush, points)
                            End If
                            ' The outline is drawn after the fill so the fill cannot cover the
                            ' 20-unit border. DrawPolygon closes the shape from the last point
                            ' back to the first.
                            gr.DrawPolygon(linePen, points)
                        End If
                    End If
                Next
            Next
        End If
        '
        If SharedState.LineCount > 0 And SharedState.Kaku3Count > 0 Then
            For shapeIdx = 1 To SharedState.Kaku3Count
                cornerCount = 0
                For lineIdx = 1 To SharedState.LineCount

                    ' Matches type-5 rows of this shape number. Unlike the earlier passes, column
                    ' 11 is not tested.
                    If SharedState.CadData(lineIdx, 9) = shapeIdx And SharedState.CadData(lineIdx, 0) = 5 Then

                        cornerCount = cornerCount + 1
                        If (cornerCount = 1) Then
                            'XY座標格納
                            _xCoords(0) = SharedState.CadData(lineIdx, 1) : _yCoords(0) = SharedState.CadData(lineIdx, 2)
                            _xCoords(3) = SharedState.CadData(lineIdx, 1) : _yCoords(3) = SharedState.CadData(lineIdx, 2)
                            ' Columns 7 and 10 of every matching row are overwritten with 7 and 8,
                            ' so calling this method changes CadData as well as drawing it.
                            SharedState.CadData(lineIdx, 7) = 7   'データ内に記憶
                            SharedState.CadData(lineIdx, 10) = 8   'データ内に記憶

                        ElseIf (cornerCount = 2) Then
                            _xCoords(1) = SharedState.CadData(lineIdx, 1) : _yCoords(1) = SharedState.CadData(lineIdx, 2)
                            SharedState.CadData(lineIdx, 7) = 7   'データ内に記憶
                            SharedState.CadData(lineIdx, 10) = 8   'データ内に記憶
                        Else
                            ' Reached for the third matching row and any later one. Only the third
                            ' row stores a corner, while every row that arrives here is stamped
                            ' and updates the text state.
                            If (cornerCount = 3) Then
                                _xCoords(2) = SharedState.CadData(lineIdx, 1) : _yCoords(2) = SharedState.CadData(lineIdx, 2)
                            End If
                            SharedState.CadData(lineIdx, 7) = 7   'データ内に記憶
                            SharedState.CadData(lineIdx, 10) = 8   'データ内に記憶
                            ' After the method returns, _currentText and SharedState.SitumeiHyoji
                            ' hold columns 5 and 14 of the last triangle row processed.
                            _currentText = SharedState.CadData(lineIdx, 5)
                            SharedState.SitumeiHyoji = SharedState.CadData(lineIdx, 14)
                            ' Only slots 0 to 2 are converted; xs(3) and ys(3) keep whatever the
                            ' quad pass left there.
                            For idx = 0 To 2
                                xs(idx) = Int(Val(_xCoords(idx)))
                                ys(idx) = Int(Val(_yCoords(idx)))
                            Next

                            '三角形の壁
                            fillBrush.Dispose() : linePen.Dispose()
                            If Checkカラー印刷.Checked Then
                                fillBrush = New SolidBrush(Color.White)          '追加:10/23
                                linePen = New Pen(ColorTranslator.FromOle(RGB(51, 0, 204)))              '青色：線枠あり
                            Else
                                fillBrush = New SolidBrush(Color.White)          '追加:10/23
                                linePen = New Pen(Brushes.Black)             '黒色：線枠あり
                            End If
                            linePen.Width = 20
                            linePen.DashStyle = Drawing2D.DashStyle.Solid              'ダッシュには設定できない:14/11/18
                            ReDim pts(2)
                            pts(0) = New Point(xs(0), ys(0))              '折り線用の座標指定
                            pts(1) = New Point(xs(1), ys(1))              '折り線用の座標指定
                            pts(2) = New Point(xs(2), ys(2))              '折り線用の座標指定

                            points = pts

                            '壁の中を塗る、ただし印刷時には塗らない
                            If SharedState.GRIDinsatuCHK = False Then
                                gr.FillPolygon(fillBrush, points)
                            End If
                            gr.DrawPolygon(linePen, points)
                        End If
                    End If
                Next
            Next
        End If
        ' Releases the brush, pen and hatch created last, which are still the initial ones if no
        ' shape was drawn.
        fillBrush.Dispose() : linePen.Dispose() : hatch.Dispose()
    End Sub
End Class
End Namespace
