' Redraws line members and point markers onto _graphics from the shared CadData table, reading
' rows 1 to LineCount. Each row has a type code in column 0, coordinates x1, y1, x2, y2 in columns
' 1–4, and a column 8 value that is compared with Kaisu. A first pass outlines type 74 and 75 rows
' as 150-unit-wide bands. A second pass draws type 4 rows in a style chosen by TaiShindanKOHO and,
' only when that is not 3, also draws the type 6, 8 and 9 markers. Later passes paint over earlier
' ones, so pass order decides what shows on top.
Namespace TaiChk6
Partial Public Class maincad
    '☆■★☆■★☆■★全再描画★■☆★■☆★■
    '■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■

    Private Sub DrawFramingMembers()
        ' The pen and brush share one grey: RGB packs an OLE colour that FromOle turns into a
        ' Color. Both are reused for every row, so each branch sets the pen width itself before
        ' drawing.
        Dim pen1 As Pen = New System.Drawing.Pen(ColorTranslator.FromOle(RGB(100, 100, 100)))
        Dim myBrush1 As SolidBrush = New SolidBrush(ColorTranslator.FromOle(RGB(100, 100, 100)))
        Dim rect1 As Rectangle
        Dim I, counter As Integer
        Dim eiyaku, eiyakuk, tyome As Object
        ' iti(1) to iti(4) hold the truncated x1, y1, x2, y2 and iti(5), iti(6) the scaled offset;
        ' index 0 is never used.
        Dim iti(6) As Integer



        '■■■■■■■柱表記■■■■■■■
        If StructuralCalc.SharedState.LineCount = 0 Then
            ' With no rows neither loop would run, so both objects are released here just as at
            ' the normal end.
            pen1.Dispose()
            myBrush1.Dispose()
            Exit Sub
        End If
        For I = 1 To StructuralCalc.SharedState.LineCount
            ' Val turns the stored text into Double, so text that does not start with a number
            ' reads as 0 and matches neither type.
            If Val(StructuralCalc.SharedState.CadData(I, 8)) = StructuralCalc.SharedState.Kaisu And (Val(StructuralCalc.SharedState.CadData(I, 0)) = 74 Or Val(StructuralCalc.SharedState.CadData(I, 0)) = 75) Then
                pen1.Width = 20
                ' Equal x values mean a vertical segment, drawn as a 150-wide rectangle centred on
                ' x. A segment whose two endpoints coincide also lands here, with height 0.
                If Val(StructuralCalc.SharedState.CadData(I, 1)) = Val(StructuralCalc.SharedState.CadData(I, 3)) Then
                    rect1.X = Int(Val(StructuralCalc.SharedState.CadData(I, 1))) - 75
                    rect1.Y = Int(Math.Min(Val(StructuralCalc.SharedState.CadData(I, 2)), Val(StructuralCalc.SharedState.CadData(I, 4))))
                    rect1.Width = 150
                    rect1.Height = Int(Math.Abs(Val(StructuralCalc.SharedState.CadData(I, 2)) - Val(StructuralCalc.SharedState.CadData(I, 4))))
                    _graphics.DrawRectangle(pen1, rect1)
                ElseIf Val(StructuralCalc.SharedState.CadData(I, 2)) = Val(StructuralCalc.SharedState.CadData(I, 4)) Then
                    rect1.X = Int(Math.Min(Val(StructuralCalc.SharedState.CadData(I, 1)), Val(StructuralCalc.SharedState.CadData(I, 3))))
                    rect1.Y = Int(Val(StructuralCalc.SharedState.CadData(I, 2))) - 75
                    rect1.Width = Int(Math.Abs(Val(StructuralCalc.SharedState.CadData(I, 1)) - Val(StructuralCalc.SharedState.CadData(I, 3))))
                    rect1.Height = 150
                    _graphics.DrawRectangle(pen1, rect1)
                Else
                    ' This branch is reached only when both x and y differ, so the length under
                    ' the square root is never zero.
                    eiyaku = Val(StructuralCalc.SharedState.CadData(I, 1)) - Val(StructuralCalc.SharedState.CadData(I, 3))
                    eiyakuk = Val(StructuralCalc.SharedState.CadData(I, 2)) - Val(StructuralCalc.SharedState.CadData(I, 4))
                    ' tyome scales (dx, dy) to 75 units, and (iti(6), -iti(5)) is then
                    ' perpendicular to the segment. Example: from (0,0) to (300,400), dx=-300,
                    ' dy=-400, tyome=75/500=0.15, iti(5)=-45, iti(6)=-60. The first side line then
                    ' runs from (-60,45) to (240,445), 75 units off the axis.
                    tyome = 75 / Math.Sqrt(eiyaku ^ 2 + eiyakuk ^ 2)
                    For counter = 1 To 4
                        iti(counter) = Int(Val(StructuralCalc.SharedState.CadData(I, counter)))
                    Next counter
                    iti(5) = Int(eiyaku * tyome)
                    iti(6) = Int(eiyakuk * tyome)
                    _graphics.DrawLine(pen1, iti(1) + iti(6), iti(2) - iti(5), iti(3) + iti(6), iti(4) - iti(5))
                    _graphics.DrawLine(pen1, iti(1) - iti(6), iti(2) + iti(5), iti(3) - iti(6), iti(4) + iti(5))
                    ' These two end caps join the side lines, so a sloped band is closed like the
                    ' rectangles drawn for axis-aligned segments.
                    _graphics.DrawLine(pen1, iti(1) + iti(6), iti(2) - iti(5), iti(1) - iti(6), iti(2) + iti(5))
                    _graphics.DrawLine(pen1, iti(3) + iti(6), iti(4) - iti(5), iti(3) - iti(6), iti(4) + iti(5))
                End If
            End If
        Next I

        '■■■■■■■■■■■■梁再描画■■■■■■■■■■■■■■
        For I = 1 To StructuralCalc.SharedState.LineCount
            ' This test wraps the whole ElseIf chain below. While TaiShindanKOHO is 3, only type 4
            ' rows are drawn in this pass, and types 6, 8 and 9 are skipped entirely.
            If StructuralCalc.SharedState.TaiShindanKOHO = &H3 Then
                ' The geometry matches the first pass, but the pen is 40 wide, so the outline is
                ' heavier.
                If Val(StructuralCalc.SharedState.CadData(I, 8)) = StructuralCalc.SharedState.Kaisu And Val(StructuralCalc.SharedState.CadData(I, 0)) = &H4 Then
                    pen1.Width = 40
                    If Val(StructuralCalc.SharedState.CadData(I, 1)) = Val(StructuralCalc.SharedState.CadData(I, 3)) Then
                        rect1.X = Int(Val(StructuralCalc.SharedState.CadData(I, 1))) - 75
                        rect1.Y = Int(Math.Min(Val(StructuralCalc.SharedState.CadData(I, 2)), Val(StructuralCalc.SharedState.CadData(I, 4))))
                        rect1.Width = 150
                        rect1.Height = Int(Math.Abs(Val(StructuralCalc.SharedState.CadData(I, 2)) - Val(StructuralCalc.SharedState.CadData(I, 4))))
                        _graphics.DrawRectangle(pen1, rect1)
                    ElseIf Val(StructuralCalc.SharedState.CadData(I, 2)) = Val(StructuralCalc.SharedState.CadData(I, 4)) Then
                        rect1.X = Int(Math.Min(Val(StructuralCalc.SharedState.CadData(I, 1)), Val(StructuralCalc.SharedState.CadData(I, 3))))
                        rect1.Y = Int(Val(StructuralCalc.SharedState.CadData(I, 2))) - 75
                        rect1.Width = Int(Math.Abs(Val(StructuralCalc.SharedState.CadData(I, 1)) - Val(StructuralCalc.SharedState.CadData(I, 3))))
                        rect1.Height = 150
                        _graphics.DrawRectangle(pen1, rect1)
                    Else
                        eiyaku = Val(StructuralCalc.SharedState.CadData(I, 1)) - Val(StructuralCalc.SharedState.CadData(I, 3))
                        eiyakuk = Val(StructuralCalc.SharedState.CadData(I, 2)) - Val(StructuralCalc.SharedState.CadData(I, 4))
                        tyome = 75 / Math.Sqrt(eiyaku ^ 2 + eiyakuk ^ 2)
                        For counter = 1 To 4
                            iti(counter) = Int(Val(StructuralCalc.SharedState.CadData(I, counter)))
                        Next counter
                        iti(5) = Int(eiyaku * tyome)
                        iti(6) = Int(eiyakuk * tyome)
                        _graphics.DrawLine(pen1, iti(1) + iti(6), iti(2) - iti(5), iti(3) + iti(6), iti(4) - iti(5))
                        _graphics.DrawLine(pen1, iti(1) - iti(6), iti(2) + iti(5), iti(3) - iti(6), iti(4) + iti(5))
                        _graphics.DrawLine(pen1, iti(1) + iti(6), iti(2) - iti(5), iti(1) - iti(6), iti(2) + iti(5))
                        _graphics.DrawLine(pen1, iti(3) + iti(6), iti(4) - iti(5), iti(3) - iti(6), iti(4) + iti(5))
                    End If
                End If
            ElseIf Val(StructuralCalc.SharedState.CadData(I, 8)) = StructuralCalc.SharedState.Kaisu And Val(StructuralCalc.SharedState.CadData(I, 0)) = &H4 Then
                ' Column 20 picks the style. A value of 0, or text Val reads as 0, gives a solid
                ' line; any other value gives an outlined band.
                If Val(StructuralCalc.SharedState.CadData(I, 20)) = 0 Then
                    pen1.Width = 80
                    For counter = 1 To 4
                        iti(counter) = Int(Val(StructuralCalc.SharedState.CadData(I, counter)))
                    Next counter
                    ' The 80-wide line has flat ends, so the 160-unit squares filled at both
                    ' endpoints square off and widen the joints.
                    _graphics.DrawLine(pen1, iti(1), iti(2), iti(3), iti(4))
                    '端点部を四角く塗りつぶす
                    _graphics.FillRectangle(myBrush1, iti(1) - 80, iti(2) - 80, 160, 160)
                    _graphics.FillRectangle(myBrush1, iti(3) - 80, iti(4) - 80, 160, 160)
                Else
                    ' The band here is 130 wide (offset 65). Sloped segments get only the two side
                    ' lines, because the squares filled below cover the ends.
                    pen1.Width = 20
                    If Val(StructuralCalc.SharedState.CadData(I, 1)) = Val(StructuralCalc.SharedState.CadData(I, 3)) Then
                        rect1.X = Int(Val(StructuralCalc.SharedState.CadData(I, 1))) - 65
                        rect1.Y = Int(Math.Min(Val(StructuralCalc.SharedState.CadData(I, 2)), Val(StructuralCalc.SharedState.CadData(I, 4))))
                        rect1.Width = 130
                        rect1.Height = Int(Math.Abs(Val(StructuralCalc.SharedState.CadData(I, 2)) - Val(StructuralCalc.SharedState.CadData(I, 4))))
                        _graphics.DrawRectangle(pen1, rect1)
                    ElseIf Val(StructuralCalc.SharedState.CadData(I, 2)) = Val(StructuralCalc.SharedState.CadData(I, 4)) Then
                        rect1.X = Int(Math.Min(Val(StructuralCalc.SharedState.CadData(I, 1)), Val(StructuralCalc.SharedState.CadData(I, 3))))
                        rect1.Y = Int(Val(StructuralCalc.SharedState.CadData(I, 2))) - 65
                        rect1.Width = Int(Math.Abs(Val(StructuralCalc.SharedState.CadData(I, 1)) - Val(StructuralCalc.SharedState.CadData(I, 3))))
                        rect1.Height = 130
                        _graphics.DrawRectangle(pen1, rect1)
                    Else
                        eiyaku = Val(StructuralCalc.SharedState.CadData(I, 1)) - Val(StructuralCalc.SharedState.CadData(I, 3))
                        eiyakuk = Val(StructuralCalc.SharedState.CadData(I, 2)) - Val(StructuralCalc.SharedState.CadData(I, 4))
                        ' The same perpendicular-offset method as above, with 65 in place of 75,
                        ' so the example segment gets offsets of 39 and 52.
                        tyome = 65 / Math.Sqrt(eiyaku ^ 2 + eiyakuk ^ 2)
                        For counter = 1 To 4
                            iti(counter) = Int(Val(StructuralCalc.SharedState.CadData(I, counter)))
                        Next counter
                        iti(5) = Int(eiyaku * tyome)
                        iti(6) = Int(eiyakuk * tyome)
                        _graphics.DrawLine(pen1, iti(1) + iti(6), iti(2) - iti(5), iti(3) + iti(6), iti(4) - iti(5))
                        _graphics.DrawLine(pen1, iti(1) - iti(6), iti(2) + iti(5), iti(3) - iti(6), iti(4) + iti(5))
                    End If
                    '端点部を四角く塗りつぶす
                    For counter = 1 To 4
                        iti(counter) = Int(Val(StructuralCalc.SharedState.CadData(I, counter)))
                    Next counter
                    _graphics.FillRectangle(myBrush1, iti(1) - 80, iti(2) - 80, 160, 160)
                    _graphics.FillRectangle(myBrush1, iti(3) - 80, iti(4) - 80, 160, 160)
                End If

                '■■■■■■■壁の描画■■■■■■■
            ElseIf Val(StructuralCalc.SharedState.CadData(I, 8)) = StructuralCalc.SharedState.Kaisu And Val(StructuralCalc.SharedState.CadData(I, 0)) = &H6 Then
                ' Only the first point is read, giving one filled 160-unit square centred on (x1,
                ' y1).
                For counter = 1 To 2
                    iti(counter) = Int(Val(StructuralCalc.SharedState.CadData(I, counter)))
                Next counter
                _graphics.FillRectangle(myBrush1, iti(1) - 80, iti(2) - 80, 160, 160)

                '■■■■■■■動的解析円形表記■■■■■■■
            ElseIf Val(StructuralCalc.SharedState.CadData(I, 0)) = 8 Then
                ' Type 8 rows are not tested against column 8, so their circle is drawn whatever
                ' Kaisu is. The checkbox hides them only when Kaisu is 1.
                If Check非木造割増1.Checked = True And StructuralCalc.SharedState.Kaisu = 1 Then
                    ' Jumps to the label just before Next I, skipping the rest of this row as
                    ' Continue For would.
                    GoTo taishinKensaku
                End If
                pen1.Width = 1
                For counter = 1 To 2
                    iti(counter) = Int(Val(StructuralCalc.SharedState.CadData(I, counter)))
                Next counter
                ' A circle of diameter 500 centred on the point, drawn with a 1-wide pen.
                _graphics.DrawEllipse(pen1, iti(1) - 250, iti(2) - 250, 500, 500)
            ElseIf Val(StructuralCalc.SharedState.CadData(I, 8)) = StructuralCalc.SharedState.Kaisu And Val(StructuralCalc.SharedState.CadData(I, 0)) = 9 Then
                '■■■■■■■耐震要素■■■■■■■
                pen1.Width = 1
                For counter = 1 To 2
                    iti(counter) = Int(Val(StructuralCalc.SharedState.CadData(I, counter)))
                Next counter
                ' An unfilled 560-unit square centred on the point, so it reaches 280 beyond the
                ' point in each direction.
                _graphics.DrawRectangle(pen1, iti(1) - 280, iti(2) - 280, 560, 560)
            End If
' Every branch reaches the next row through here, so nothing else runs between the label and Next
' I.
taishinKensaku:
        Next I
        ' The pen and brush are created in this method, so it frees them itself, and each call of
        ' the method makes new ones.
        pen1.Dispose()
        myBrush1.Dispose()
    End Sub

End Class
End Namespace
