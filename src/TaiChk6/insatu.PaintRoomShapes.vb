' Draws the room outlines of the current section onto a Graphics surface from the rows of
' SharedState.CadData and labels each one with the text stored in its rows. PaintRoomShapes makes
' three passes: upright rectangles built as the bounding box of four edge rows, four-corner
' polygons built from the start points of four rows, and triangles built from three rows. Rows are
' grouped by the shape number in column 9 and kept only when column 8 equals _sectionIndex. Each
' shape can be filled white, hatched, outlined with a 20-wide pen and given a centred label. The
' bounding box lives in SharedState's WCoord fields, and the triangle pass writes marker values
' back into CadData.
Option Strict Off
Option Explicit On
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' For every shape the layers go in a fixed order: white fill, then hatch, then outline, then
    ''' label, so each later step paints over the earlier ones. The pen, brush and 9-point font
    ''' created at the top are disposed before anything is drawn with them. Each is recreated
    ''' whenever its colour or size is needed, and all are disposed at the end.
    ''' </summary>
    Private Sub PaintRoomShapes(ByVal ig As Graphics)
        Dim drawPen1 As New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim drawBrush3 As New System.Drawing.SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim hatchBrush As New System.Drawing.Drawing2D.HatchBrush(System.Drawing.Drawing2D.HatchStyle.ForwardDiagonal, System.Drawing.Color.Black, System.Drawing.Color.White)
        Dim JiFontSize1 As Single = 9
        Dim moji_Font1 As New System.Drawing.Font(SharedState.InsatuFont, JiFontSize1, FontStyle.Regular)

        Dim Point4(2) As Point
        Dim aa As Integer
        Dim r1 As Rectangle
        Dim Wx As Single, Wy As Single
        Dim sf As New StringFormat '文字列の書式オブジェクト
        Dim sz As SizeF '文字列の描画サイズを受け取る
        Point4(0) = New Point(-3000, -3000)
        Point4(1) = New Point(-1000, -3000)
        Point4(2) = New Point(-2500, -500)

        ' DP4 and DP5 hold the whole-number x and y of up to four corners (indices 0 to 3) for the
        ' two polygon passes.
        Dim DP4((3)) As Single
        Dim DP5((3)) As Single

        ' From here any runtime error, such as an out-of-range CadData index or a failing GDI+
        ' call, is skipped and execution continues with the next statement, so one bad row does
        ' not stop the rest of the drawing.
        On Error Resume Next
        ' With no lines or no four-sided shapes, both quad passes are skipped; the triangle pass
        ' has its own guard after nxtCheck4.
        If SharedState.LineCount = 0 Or SharedState.Kaku4Count = 0 Then GoTo nxtCheck4
        ' Shape numbers run from 1 to Kaku4Count. For each number, aa counts the matching rows in
        ' CadData order, so the first four such rows decide the shape.
        For n = 1 To SharedState.Kaku4Count
            '四角をもとめる
            aa = 0
            For ma = 1 To SharedState.LineCount
                ' Column 0 = 2 marks a quad row, and column 11 = 0 picks rows drawn here as an
                ' upright bounding rectangle. Columns 1 to 4 hold the two end points of the edge.
                If SharedState.CadData(ma, 9) = n And SharedState.CadData(ma, 8) = _sectionIndex And SharedState.CadData(ma, 0) = 2 And SharedState.CadData(ma, 11) = 0 Then
                    aa += 1
                    If aa = 1 Then
                        ' The first row seeds the box with its end points ordered so that X1/Y1 is
                        ' the minimum and X2/Y2 the maximum. For example, an edge from (3000,500)
                        ' to (1000,500) gives X1=1000 and X2=3000.
                        If SharedState.CadData(ma, 1) <= SharedState.CadData(ma, 3) Then
                            SharedState.WCoordX1 = SharedState.CadData(ma, 1) : SharedState.WCoordX2 = SharedState.CadData(ma, 3)
                        Else
                            SharedState.WCoordX2 = SharedState.CadData(ma, 1) : SharedState.WCoordX1 = SharedState.CadData(ma, 3)
                        End If
                        If SharedState.CadData(ma, 2) <= SharedState.CadData(ma, 4) Then
                            SharedState.WCoordY1 = SharedState.CadData(ma, 2) : SharedState.WCoordY2 = SharedState.CadData(ma, 4)
                        Else
                            SharedState.WCoordY2 = SharedState.CadData(ma, 2) : SharedState.WCoordY1 = SharedState.CadData(ma, 4)
                        End If
                    ElseIf aa = 2 Or aa = 3 Or aa = 4 Then
                        ' Rows two to four can only widen the box; a fifth or later row with the
                        ' same number is counted but changes nothing.
                        If SharedState.CadData(ma, 1) <= SharedState.CadData(ma, 3) Then
                            If SharedState.WCoordX1 > SharedState.CadData(ma, 1) Then SharedState.WCoordX1 = SharedState.CadData(ma, 1)
                            If SharedState.WCoordX2 < SharedState.CadData(ma, 3) Then SharedState.WCoordX2 = SharedState.CadData(ma, 3)
                        Else
                            If SharedState.WCoordX1 > SharedState.CadData(ma, 3) Then SharedState.WCoordX1 = SharedState.CadData(ma, 3)
                            If SharedState.WCoordX2 < SharedState.CadData(ma, 1) Then SharedState.WCoordX2 = SharedState.CadData(ma, 1)
                        End If
                        If SharedState.CadData(ma, 2) <= SharedState.CadData(ma, 4) Then
                            If SharedState.WCoordY1 > SharedState.CadData(ma, 2) Then SharedState.WCoordY1 = SharedState.CadData(ma, 2)
                            If SharedState.WCoordY2 < SharedState.CadData(ma, 4) Then SharedState.WCoordY2 = SharedState.CadData(ma, 4)
                        Else
                            If SharedState.WCoordY1 > SharedState.CadData(ma, 4) Then SharedState.WCoordY1 = SharedState.CadData(ma, 4)
                            If SharedState.WCoordY2 < SharedState.CadData(ma, 2) Then SharedState.WCoordY2 = SharedState.CadData(ma, 2)
                        End If
                        ' After the fourth row the box is complete. For example, edges spanning x
                        ' 1000..3000 and y 500..1500 give r1 = (1000, 500, 2000, 1000); Int rounds
                        ' each value down to a whole number.
                        If aa = 4 Then
                            r1.X = Int(Val((SharedState.WCoordX1)))
                            r1.Y = Int(Val((SharedState.WCoordY1)))
                            r1.Width = Int(Math.Abs(Val((SharedState.WCoordX1)) - Val((SharedState.WCoordX2))))
                            r1.Height = Int(Math.Abs(Val((SharedState.WCoordY1)) - Val((SharedState.WCoordY2))))
                            drawBrush3.Dispose()
                            drawBrush3 = New System.Drawing.SolidBrush(Color.White)
                            ' The white fill covers whatever was drawn beneath the room. With
                            ' GRIDinsatuCHK set the fill is skipped, and only the hatch, outline
                            ' and label are drawn.
                            If SharedState.GRIDinsatuCHK = False Then
                                ig.FillRectangle(drawBrush3, r1)
                            End If
                            If Checkカラー印刷.Checked = True Then
                                ' Rows whose text equals Messages.ifj() get black-on-white
                                ' diagonal hatching unless BalconyPrintChk is set. The hatching
                                ' goes on after the white fill and before the outline.
                                If SharedState.CadData(ma, 5) = Messages.ifj() And SharedState.BalconyPrintChk = False Then
                                    hatchBrush.Dispose()
                                    hatchBrush = New System.Drawing.Drawing2D.HatchBrush(System.Drawing.Drawing2D.HatchStyle.ForwardDiagonal, System.Drawing.Color.Black, System.Drawing.Color.White)
                                    ig.FillRectangle(hatchBrush, r1)
                                End If
                                drawBrush3.Dispose()
                                drawPen1.Dispose()
                                ' Colour printing uses RGB(51, 0, 204) for both the outline and
                                ' the label. The brush set here is the one DrawString uses further
                                ' down.
                                drawBrush3 = New System.Drawing.SolidBrush(ColorTranslator.FromOle(RGB(51, 0, 204)))
                                drawPen1 = New Pen(ColorTranslator.FromOle(RGB(51, 0, 204)))
                                drawPen1.Width = 20
                                ig.DrawRectangle(drawPen1, r1)
                            Else
                                If SharedState.CadData(ma, 5) = Messages.ifj() And SharedState.BalconyPrintChk = False Then
                                    hatchBrush.Dispose()
                                    hatchBrush = New System.Drawing.Drawing2D.HatchBrush(System.Drawing.Drawing2D.HatchStyle.ForwardDiagonal, System.Drawing.Color.Black, System.Drawing.Color.White)
                                    ig.FillRectangle(hatchBrush, r1)
                                End If
                                drawBrush3.Dispose()
                                drawPen1.Dispose()
                                drawBrush3 = New System.Drawing.SolidBrush(Color.Black)
                                drawPen1 = New Pen(System.Drawing.Brushes.Black)
                                drawPen1.Width = 20
                                ig.DrawRectangle(drawPen1, r1)
                            End If

                            moji_Font1.Dispose()
                            ' Font size follows the drawing scale: _scale = 1 gives 800 / 2 = 400,
                            ' and with _layoutMode 1.4 this becomes Fix(400 / 1.4) = 285.
                            JiFontSize1 = 800 / (1 + _scale)
                            If _layoutMode = 1.4 Then
                                JiFontSize1 = Fix(JiFontSize1 / 1.4)
                            End If
                            ' The label face is Messages.hqg() when SharedState.InsatuFont equals
                            ' Messages.ә(), and Messages.idx() otherwise. InsatuFont itself is
                            ' never the label face.
                            If SharedState.InsatuFont = Messages.ә() Then
                                moji_Font1 = New System.Drawing.Font(Messages.hqg(), JiFontSize1, FontStyle.Regular)
                            Else
                                moji_Font1 = New System.Drawing.Font(Messages.idx(), JiFontSize1, FontStyle.Regular)
                            End If

                            ' Column 14 = 1 hides this shape's label even when room names are
                            ' switched on.
                            If SharedState.CadData(ma, 14) <> 1 Then
                                ' The y axis is flipped only while the text is drawn, which is why
                                ' Wy uses the negated centre y. The second ScaleTransform(1, -1)
                                ' cancels the first, so later shapes keep the original mapping.
                                ig.ScaleTransform(1, -1)
                                If Check室名表示.Checked = True Then
                                    _currentText = SharedState.CadData(ma, 5)
                                    ' MeasureString uses a 2000-wide layout width, so a long name
                                    ' wraps at that width. The measured size centres the text: x
                                    ' 1000..3000 with a 400-wide string gives Wx = 2000 - 200 =
                                    ' 1800, and y 500..1500 with a height of 200 gives Wy = -1000
                                    ' - 100 = -1100.
                                    sz = ig.MeasureString(_currentText, moji_Font1, 2000, sf)
                                    Wx = Int((Val(SharedState.WCoordX1) + Val(SharedState.WCoordX2)) / 2) - sz.Width / 2
                                    Wy = -Int((Val(SharedState.WCoordY1) + Val(SharedState.WCoordY2)) / 2) - sz.Height / 2
                                    ig.DrawString(_currentText, moji_Font1, drawBrush3, Wx, Wy)
                                End If
                                ig.ScaleTransform(1, -1)
                            End If
                        End If
                    End If
                End If
            Next ma
        Next n

        For n = 1 To SharedState.Kaku4Count
            '四角をもとめる
            aa = 0
            For ma = 1 To SharedState.LineCount
                ' Column 11 ≠ 0 picks quads given as corner rows. Only each row's first point
                ' (columns 1 and 2) is used, and the order of the rows sets the order of the
                ' polygon's corners.
                If SharedState.CadData(ma, 9) = n And SharedState.CadData(ma, 8) = _sectionIndex And SharedState.CadData(ma, 0) = 2 And SharedState.CadData(ma, 11) <> 0 Then
                    aa += 1
                    If aa = 1 Then
                        ' _xCoords/_yCoords feed the polygon and CornerCoords feeds the label
                        ' centre; index 4 repeats the first corner.
                        _xCoords(0) = SharedState.CadData(ma, 1)
                        _yCoords(0) = SharedState.CadData(ma, 2)
                        _xCoords(4) = SharedState.CadData(ma, 1)
                        _yCoords(4) = SharedState.CadData(ma, 2)
                        CornerCoords(0, 0) = SharedState.CadData(ma, 1)
                        CornerCoords(0, 1) = SharedState.CadData(ma, 2)
                    ElseIf aa = 2 Then
                        _xCoords(1) = SharedState.CadData(ma, 1)
                        _yCoords(1) = SharedState.CadData(ma, 2)
                        CornerCoords(1, 0) = SharedState.CadData(ma, 1)
                        CornerCoords(1, 1) = SharedState.CadData(ma, 2)
                    ElseIf aa = 3 Then
                        _xCoords(2) = SharedState.CadData(ma, 1)
                        _yCoords(2) = SharedState.CadData(ma, 2)
                        CornerCoords(2, 0) = SharedState.CadData(ma, 1)
                        CornerCoords(2, 1) = SharedState.CadData(ma, 2)
                    Else
                        ' This branch runs from the fourth matching row onward. Only the fourth
                        ' row stores a corner, so any later row with the same number draws the
                        ' same four corners again.
                        If aa = 4 Then
                            _xCoords(3) = SharedState.CadData(ma, 1)
                            _yCoords(3) = SharedState.CadData(ma, 2)
                            CornerCoords(3, 0) = SharedState.CadData(ma, 1)
                            CornerCoords(3, 1) = SharedState.CadData(ma, 2)
                        End If
                        For na = 0 To 3
                            DP4(na) = Int(Val(_xCoords(na)))
                            DP5(na) = Int(Val(_yCoords(na)))
                        Next na
                        drawBrush3.Dispose()
                        drawPen1.Dispose()
                        If Checkカラー印刷.Checked = True Then
                            drawBrush3 = New System.Drawing.SolidBrush(ColorTranslator.FromOle(RGB(51, 0, 204)))
                            drawPen1 = New Pen(ColorTranslator.FromOle(RGB(51, 0, 204)))
                        Else
                            drawBrush3 = New System.Drawing.SolidBrush(Color.Black)
                            drawPen1 = New Pen(System.Drawing.Brushes.Black)
                        End If
                        drawPen1.Width = 20
                        drawPen1.DashStyle = Drawing2D.DashStyle.Solid
                        ' Point4 is rebuilt as a four-point array. FillPolygon and DrawPolygon
                        ' close the outline from the last corner back to the first.
                        Point4 = {New Point(DP4(0), DP5(0)), New Point(DP4(1), DP5(1)), New Point(DP4(2), DP5(2)), New Point(DP4(3), DP5(3))}
                        If SharedState.GRIDinsatuCHK = False Then
                            ig.FillPolygon(System.Drawing.Brushes.White, Point4)
                        End If
                        If SharedState.CadData(ma, 5) = Messages.ifj() And SharedState.BalconyPrintChk = False Then
                            hatchBrush.Dispose()
                            hatchBrush = New System.Drawing.Drawing2D.HatchBrush(System.Drawing.Drawing2D.HatchStyle.ForwardDiagonal, System.Drawing.Color.Black, System.Drawing.Color.White)
                            ig.FillPolygon(hatchBrush, Point4)
                        End If
                        ig.DrawPolygon(drawPen1, Point4)
                        moji_Font1.Dispose()
                        JiFontSize1 = 800 / (1 + _scale)
                        If _layoutMode = 1.4 Then
                            JiFontSize1 = Fix(JiFontSize1 / 1.4)
                        End If
                        If SharedState.InsatuFont = Messages.ә() Then
                            moji_Font1 = New System.Drawing.Font(Messages.hqg(), JiFontSize1, FontStyle.Regular)
                        Else
                            moji_Font1 = New System.Drawing.Font(Messages.idx(), JiFontSize1, FontStyle.Regular)
                        End If

                        If SharedState.CadData(ma, 14) <> 1 Then
                            ig.ScaleTransform(1, -1)
                            If Check室名表示.Checked = True Then
                                _currentText = SharedState.CadData(ma, 5)
                                sz = ig.MeasureString(_currentText, moji_Font1, 2000, sf)
                                ' The label centres on the midpoint of the diagonal from corner 0
                                ' to corner 2. For example, (1000,500) and (3000,1500) give
                                ' (2000,1000), which is the centre of any parallelogram.
                                Wx = Int((Val((CornerCoords(0, 0))) + Val((CornerCoords(2, 0)))) / 2) - sz.Width / 2
                                Wy = -Int((Val((CornerCoords(0, 1))) + Val((CornerCoords(2, 1)))) / 2) - sz.Height / 2
                                ig.DrawString(_currentText, moji_Font1, drawBrush3, Wx, Wy)
                            End If
                            ig.ScaleTransform(1, -1)
                        End If
                    End If
                End If
            Next ma
        Next n
        '*****************************************************************
nxtCheck4:
        ' Triangles are rows with column 0 = 5, and this pass does not look at column 11.
        If SharedState.LineCount > 0 And SharedState.Kaku3Count > 0 Then
            For n = 1 To SharedState.Kaku3Count
                '三角をもとめる
                aa = 0
                For ma = 1 To SharedState.LineCount
                    If SharedState.CadData(ma, 9) = n And SharedState.CadData(ma, 8) = _sectionIndex And SharedState.CadData(ma, 0) = 5 Then
                        aa += 1
                        If aa = 1 Then
                            _xCoords(0) = SharedState.CadData(ma, 1)
                            _yCoords(0) = SharedState.CadData(ma, 2)
                            _xCoords(3) = SharedState.CadData(ma, 1)
                            _yCoords(3) = SharedState.CadData(ma, 2)
                            ' Every matched triangle row gets 7 written into column 7 and 8 into
                            ' column 10, changing SharedState.CadData for anything that reads it
                            ' later, including the next paint.
                            SharedState.CadData(ma, 7) = 7
                            SharedState.CadData(ma, 10) = 8
                        ElseIf aa = 2 Then
                            _xCoords(1) = SharedState.CadData(ma, 1)
                            _yCoords(1) = SharedState.CadData(ma, 2)
                            SharedState.CadData(ma, 7) = 7
                            SharedState.CadData(ma, 10) = 8
                        Else
                            ' This branch is reached from the third matching row onward, and only
                            ' the third row stores a vertex.
                            If aa = 3 Then
                                _xCoords(2) = SharedState.CadData(ma, 1)
                                _yCoords(2) = SharedState.CadData(ma, 2)
                            End If
                            SharedState.CadData(ma, 7) = 7
                            SharedState.CadData(ma, 10) = 8
                            _currentText = SharedState.CadData(ma, 5)
                            ' SitumeiHyoji takes column 14 of the row just reached and decides
                            ' below whether the label is drawn. The value stays in SharedState
                            ' after this method returns.
                            SharedState.SitumeiHyoji = SharedState.CadData(ma, 14)

                            For na = 0 To 2
                                DP4(na) = Int(Val((_xCoords(na))))
                                DP5(na) = Int(Val((_yCoords(na))))
                            Next na
                            drawBrush3.Dispose()
                            drawPen1.Dispose()
                            If Checkカラー印刷.Checked = True Then
                                drawBrush3 = New System.Drawing.SolidBrush(ColorTranslator.FromOle(RGB(51, 0, 204)))
                                drawPen1 = New Pen(ColorTranslator.FromOle(RGB(51, 0, 204)))
                            Else
                                drawBrush3 = New System.Drawing.SolidBrush(Color.Black)
                                drawPen1 = New Pen(System.Drawing.Brushes.Black)
                            End If
                            drawPen1.Width = 20
                            drawPen1.DashStyle = Drawing2D.DashStyle.Solid
                            ' Point4 becomes a three-point array here, and the fill and outline
                            ' close it back to the first vertex.
                            Point4 = {New Point(DP4(0), DP5(0)), New Point(DP4(1), DP5(1)), New Point(DP4(2), DP5(2))}
                            If SharedState.GRIDinsatuCHK = False Then
                                ig.FillPolygon(System.Drawing.Brushes.White, Point4)
                            End If
                            If SharedState.CadData(ma, 5) = Messages.ifj() And SharedState.BalconyPrintChk = False Then
                                hatchBrush.Dispose()
                                hatchBrush = New System.Drawing.Drawing2D.HatchBrush(System.Drawing.Drawing2D.HatchStyle.ForwardDiagonal, System.Drawing.Color.Black, System.Drawing.Color.White)
                                ig.FillPolygon(hatchBrush, Point4)
                            End If
                            ig.DrawPolygon(drawPen1, Point4)
                            moji_Font1.Dispose()
                            JiFontSize1 = 800 / (1 + _scale)
                            If _layoutMode = 1.4 Then
                                JiFontSize1 = Fix(JiFontSize1 / 1.4)
                            End If
                            If SharedState.InsatuFont = Messages.ә() Then
                                moji_Font1 = New System.Drawing.Font(Messages.hqg(), JiFontSize1, FontStyle.Regular)
                            Else
                                moji_Font1 = New System.Drawing.Font(Messages.idx(), JiFontSize1, FontStyle.Regular)
                            End If
                            If SharedState.SitumeiHyoji <> 1 Then
                                ig.ScaleTransform(1, -1)
                                If Check室名表示.Checked = True Then
                                    _currentText = SharedState.CadData(ma, 5)
                                    sz = ig.MeasureString(_currentText, moji_Font1, 2000, sf)
                                    ' The label centres on the average of the three vertices:
                                    ' (0,0), (3000,0) and (0,1500) give (1000, 500), from which
                                    ' half the text size is subtracted, with y negated for the
                                    ' flipped axis.
                                    Wx = Int((Val((_xCoords(0))) + Val((_xCoords(1))) + Val((_xCoords(2)))) / 3) - sz.Width / 2
                                    Wy = -Int((Val((_yCoords(0))) + Val((_yCoords(1))) + Val((_yCoords(2)))) / 3) - sz.Height / 2
                                    ig.DrawString(_currentText, moji_Font1, drawBrush3, Wx, Wy)
                                End If
                                ig.ScaleTransform(1, -1)
                            End If
                        End If
                    End If
                Next ma
            Next n
        End If

        ' This releases the last pen, brushes, font and string format. The Graphics ig comes from
        ' the caller and is not disposed here.
        drawPen1.Dispose()
        drawBrush3.Dispose()
        hatchBrush.Dispose()
        moji_Font1.Dispose()
        sf.Dispose()
    End Sub

End Class
End Namespace
