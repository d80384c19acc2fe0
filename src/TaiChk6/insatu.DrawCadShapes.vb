' Draws the four-sided CAD shapes of the current section onto a supplied Graphics, reading rows
' from the shared CadData table. A row counts only if column 0 is 10 and column 8 equals
' _sectionIndex, and column 9 groups rows into shapes numbered 1 to Kaku4Count. Rows with column
' 11 at zero go to a first pass that folds four rows' endpoints into a bounding box in the shared
' WCoord fields and draws a dashed rectangle with both diagonals. Rows with a nonzero column 11 go
' to a second pass that takes the first endpoint of each of four rows as corners and draws a
' dashed, optionally white-filled polygon with diagonals. Either pass sets _hasDrawn, and the
' color-print checkbox picks green or black for the lines.
Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form


    '------------------------<<４角形並行四辺形>>
    Private Sub DrawCadShapes(ByVal e As System.Drawing.Graphics)

        '--<<変数>>
        Dim gcad(4) As Single
        ' Integer-truncated corner coordinates for the polygon pass, indexed 0 to 3 in the order
        ' their rows appear in CadData.
        Dim Xcad(3) As Single
        Dim Ycad(3) As Single
        Dim pn2 As Integer
        Dim i As Integer
        Dim j As Integer
        Dim Konko As Integer
        ' Both start black, but each drawn shape disposes and replaces them, and whichever pair is
        ' current is disposed at the end of the method.
        Dim mypen As New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim myBrush As New SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))

        Dim Point(2) As System.Drawing.Point
        Point(0) = New System.Drawing.Point(-3000, -3000)
        Point(1) = New System.Drawing.Point(-1000, -3000)
        Point(2) = New System.Drawing.Point(-2500, -500)
        Dim myPoints() As System.Drawing.Point = Point

        '-----------------------------------------------<< 通常の四角形 >>----
        If StructuralCalc.SharedState.LineCount <> 0 And StructuralCalc.SharedState.Kaku4Count <> 0 Then
            ' Konko restarts at zero for each shape number and counts how many matching rows of
            ' that shape have been seen so far.
            For i = 1 To StructuralCalc.SharedState.Kaku4Count
                Konko = 0
                For j = 1 To StructuralCalc.SharedState.LineCount
                    ' A row must match the shape number, the section, type 10 and a zero column 11
                    ' to count toward a rectangle.
                    If StructuralCalc.SharedState.CadData(j, 9) = i And StructuralCalc.SharedState.CadData(j, 8) = _sectionIndex And StructuralCalc.SharedState.CadData(j, 0) = 10 And StructuralCalc.SharedState.CadData(j, 11) = 0 Then
                        Konko = Konko + 1
                        ' The first row seeds the box with its endpoints ordered; for example, x
                        ' 500 to 100 and y 200 to 800 gives X1=100, X2=500, Y1=200, Y2=800.
                        If Konko = 1 Then
                            '-----------<<X>>
                            If StructuralCalc.SharedState.CadData(j, 1) <= StructuralCalc.SharedState.CadData(j, 3) Then
                                '座標の小さい方をxx1に組入れる
                                StructuralCalc.SharedState.WCoordX1 = StructuralCalc.SharedState.CadData(j, 1)
                                StructuralCalc.SharedState.WCoordX2 = StructuralCalc.SharedState.CadData(j, 3)
                            Else
                                StructuralCalc.SharedState.WCoordX2 = StructuralCalc.SharedState.CadData(j, 1)
                                StructuralCalc.SharedState.WCoordX1 = StructuralCalc.SharedState.CadData(j, 3)
                            End If
                            '-----------<<Y>>
                            If StructuralCalc.SharedState.CadData(j, 2) <= StructuralCalc.SharedState.CadData(j, 4) Then
                                StructuralCalc.SharedState.WCoordY1 = StructuralCalc.SharedState.CadData(j, 2)
                                StructuralCalc.SharedState.WCoordY2 = StructuralCalc.SharedState.CadData(j, 4)
                            Else
                                StructuralCalc.SharedState.WCoordY2 = StructuralCalc.SharedState.CadData(j, 2)
                                StructuralCalc.SharedState.WCoordY1 = StructuralCalc.SharedState.CadData(j, 4)
                            End If
                        ElseIf Konko = 2 Or Konko = 3 Or Konko = 4 Then
                            '-----------<<X>>
                            If StructuralCalc.SharedState.CadData(j, 1) <= StructuralCalc.SharedState.CadData(j, 3) Then
                                '座標の小さい方をxx1に組入れる
                                If StructuralCalc.SharedState.WCoordX1 > StructuralCalc.SharedState.CadData(j, 1) Then StructuralCalc.SharedState.WCoordX1 = StructuralCalc.SharedState.CadData(j, 1)
                                If StructuralCalc.SharedState.WCoordX2 < StructuralCalc.SharedState.CadData(j, 3) Then StructuralCalc.SharedState.WCoordX2 = StructuralCalc.SharedState.CadData(j, 3)
                            Else
                                If StructuralCalc.SharedState.WCoordX1 > StructuralCalc.SharedState.CadData(j, 3) Then StructuralCalc.SharedState.WCoordX1 = StructuralCalc.SharedState.CadData(j, 3)
                                If StructuralCalc.SharedState.WCoordX2 < StructuralCalc.SharedState.CadData(j, 1) Then StructuralCalc.SharedState.WCoordX2 = StructuralCalc.SharedState.CadData(j, 1)
                            End If
                            '-----------<<Y>>
                            If StructuralCalc.SharedState.CadData(j, 2) <= StructuralCalc.SharedState.CadData(j, 4) Then
                                If StructuralCalc.SharedState.WCoordY1 > StructuralCalc.SharedState.CadData(j, 2) Then StructuralCalc.SharedState.WCoordY1 = StructuralCalc.SharedState.CadData(j, 2)
                                If StructuralCalc.SharedState.WCoordY2 < StructuralCalc.SharedState.CadData(j, 4) Then StructuralCalc.SharedState.WCoordY2 = StructuralCalc.SharedState.CadData(j, 4)
                            Else
                                If StructuralCalc.SharedState.WCoordY1 > StructuralCalc.SharedState.CadData(j, 4) Then StructuralCalc.SharedState.WCoordY1 = StructuralCalc.SharedState.CadData(j, 4)
                                If StructuralCalc.SharedState.WCoordY2 < StructuralCalc.SharedState.CadData(j, 2) Then StructuralCalc.SharedState.WCoordY2 = StructuralCalc.SharedState.CadData(j, 2)

                            End If
                            ' Drawing happens only on the fourth row, so a shape with fewer than
                            ' four matching rows is never drawn.
                            If Konko = 4 Then
                                _hasDrawn = True

                                Dim R As New System.Drawing.Rectangle
                                ' Coordinates are truncated to whole Graphics units because
                                ' Rectangle takes integers.
                                R.X = Int(Val(StructuralCalc.SharedState.WCoordX1))
                                R.Y = Int(Val(StructuralCalc.SharedState.WCoordY1))
                                ' Width and height are non-negative differences; for edges
                                ' spanning (0,0) to (1000,500), R is at (0,0) with width 1000 and
                                ' height 500.
                                R.Width = Int(Math.Abs(Val(StructuralCalc.SharedState.WCoordX1) - Val(StructuralCalc.SharedState.WCoordX2)))
                                R.Height = Int(Math.Abs(Val(StructuralCalc.SharedState.WCoordY1) - Val(StructuralCalc.SharedState.WCoordY2)))

                                ' The previous pen and brush are disposed before new ones replace
                                ' them, so each drawn shape holds only one pair of GDI objects.
                                myBrush.Dispose()
                                mypen.Dispose()
                                If Me.Checkカラー印刷.Checked = True Then
                                    myBrush = New SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(0, 153, 0)))
                                    mypen = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(0, 153, 0)))
                                Else
                                    myBrush = New SolidBrush(Color.Black)
                                    mypen = New System.Drawing.Pen(System.Drawing.Brushes.Black)
                                End If
                                ' The gcad slots 1 to 4 hold the box corners as X1, Y1, X2 and Y2;
                                ' slot 0 is not used.
                                gcad(1) = Int(Val(StructuralCalc.SharedState.WCoordX1))
                                gcad(2) = Int(Val(StructuralCalc.SharedState.WCoordY1))
                                gcad(3) = Int(Val(StructuralCalc.SharedState.WCoordX2))
                                gcad(4) = Int(Val(StructuralCalc.SharedState.WCoordY2))
                                ' A 30-unit-wide dashed pen, so the outline scale follows the page
                                ' units of the caller's Graphics.
                                mypen.Width = 30
                                mypen.DashStyle = Drawing2D.DashStyle.Dash
                                e.DrawRectangle(mypen, R)
                                ' The two lines cross the box as an X: (X1,Y1) to (X2,Y2), and
                                ' (X1,Y2) to (X2,Y1); with the example above, (0,0)-(1000,500) and
                                ' (0,500)-(1000,0).
                                e.DrawLine(mypen, gcad(1), gcad(2), gcad(3), gcad(4))
                                e.DrawLine(mypen, gcad(1), gcad(4), gcad(3), gcad(2))
                            End If
                        End If
                    End If
                Next

            Next


            '----------------------------------------------------------<< 並行四辺形 >>----
            For i = 1 To StructuralCalc.SharedState.Kaku4Count
                Konko = 0
                For j = 1 To StructuralCalc.SharedState.LineCount
                    ' Same filter as the rectangle pass, except a nonzero column 11 marks the row
                    ' as a quadrilateral corner.
                    If StructuralCalc.SharedState.CadData(j, 9) = i And StructuralCalc.SharedState.CadData(j, 8) = _sectionIndex And StructuralCalc.SharedState.CadData(j, 0) = 10 And StructuralCalc.SharedState.CadData(j, 11) <> 0 Then
                        Konko = Konko + 1
                        ' Only columns 1 and 2, the row's first endpoint, are used, and rows
                        ' become corners 0 to 3 in table order; slot 4 repeats corner 0.
                        If Konko = 1 Then
                            _xCoords(0) = StructuralCalc.SharedState.CadData(j, 1)
                            _yCoords(0) = StructuralCalc.SharedState.CadData(j, 2)
                            _xCoords(4) = StructuralCalc.SharedState.CadData(j, 1)
                            _yCoords(4) = StructuralCalc.SharedState.CadData(j, 2)
                            CornerCoords(0, 0) = StructuralCalc.SharedState.CadData(j, 1)
                            CornerCoords(0, 1) = StructuralCalc.SharedState.CadData(j, 2)
                        ElseIf Konko = 2 Then
                            _xCoords(1) = StructuralCalc.SharedState.CadData(j, 1)
                            _yCoords(1) = StructuralCalc.SharedState.CadData(j, 2)
                            CornerCoords(1, 0) = StructuralCalc.SharedState.CadData(j, 1)
                            CornerCoords(1, 1) = StructuralCalc.SharedState.CadData(j, 2)
                        ElseIf Konko = 3 Then
                            _xCoords(2) = StructuralCalc.SharedState.CadData(j, 1)
                            _yCoords(2) = StructuralCalc.SharedState.CadData(j, 2)
                            CornerCoords(2, 0) = StructuralCalc.SharedState.CadData(j, 1)
                            CornerCoords(2, 1) = StructuralCalc.SharedState.CadData(j, 2)
                        Else
                            If Konko = 4 Then
                                _xCoords(3) = StructuralCalc.SharedState.CadData(j, 1)
                                _yCoords(3) = StructuralCalc.SharedState.CadData(j, 2)
                                CornerCoords(3, 0) = StructuralCalc.SharedState.CadData(j, 1)
                                CornerCoords(3, 1) = StructuralCalc.SharedState.CadData(j, 2)
                            End If

                            _hasDrawn = True

                            ' Each corner is truncated to an integer because Drawing.Point takes
                            ' integer coordinates.
                            For pn2 = 0 To 3
                                Xcad(pn2) = Int(Val(_xCoords(pn2)))
                                Ycad(pn2) = Int(Val(_yCoords(pn2)))

                            Next
                            myBrush.Dispose()
                            mypen.Dispose()
                            If Me.Checkカラー印刷.Checked = True Then
                                ' The brush is white in both modes, so the fill blanks out
                                ' whatever lies under the shape, and only the outline color
                                ' differs.
                                myBrush = New SolidBrush(Color.White)
                                mypen = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(0, 153, 0)))
                            Else
                                myBrush = New SolidBrush(Color.White)
                                mypen = New System.Drawing.Pen(System.Drawing.Brushes.Black)
                            End If
                            mypen.Width = 30
                            mypen.DashStyle = Drawing2D.DashStyle.Dash

                            ' ReDim without Preserve reallocates Point with four fresh elements,
                            ' which the next four lines fill before the polygon is drawn.
                            ReDim Point(3)
                            Point(0) = New System.Drawing.Point(Xcad(0), Ycad(0))
                            Point(1) = New System.Drawing.Point(Xcad(1), Ycad(1))
                            Point(2) = New System.Drawing.Point(Xcad(2), Ycad(2))
                            Point(3) = New System.Drawing.Point(Xcad(3), Ycad(3))
                            myPoints = Point
                            ' The white fill is skipped when the shared grid-print flag is set,
                            ' leaving the shape's interior showing what was drawn beneath it.
                            If StructuralCalc.SharedState.GRIDinsatuCHK = False Then
                                e.FillPolygon(myBrush, myPoints)
                            End If

                            ' The outline is drawn after the fill so the fill cannot cover it.
                            e.DrawPolygon(mypen, myPoints)


                            'e.DrawRectangle必要無しとのこと（２ますシートのマーク用を、ここで描いたらおかしくなったらしい。
                            '２マスになると左側のマークが記されなかったらしい)
                            e.DrawLine(mypen, Xcad(0), Ycad(0), Xcad(2), Ycad(2))
                            e.DrawLine(mypen, Xcad(1), Ycad(1), Xcad(3), Ycad(3))
                        End If
                    End If
                Next
            Next

        End If

        ' Disposes whichever pen and brush are current, whether they are the initial pair or the
        ' last pair created for a shape.
        myBrush.Dispose()
        mypen.Dispose()

    End Sub


End Class
End Namespace
