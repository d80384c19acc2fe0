' Draws the plan overlay for the current storey (SharedState.Kaisu). The storey below is painted
' in grey as reference, then the current storey's walls are coloured red or blue, and end columns
' are also coloured unless TaiShindanKOHO is 3. Each CadData row from 1 to LineCount holds a type
' code in column 0, endpoint coordinates in columns 1–4, a storey number in column 8 and a flag in
' column 20. Before each colour choice the method writes the element into SharedState.ProbeBounds,
' calls TyokkaKabeHantei or TyokkaHasiraHantei, and reads ProbeBounds(0) back. Drawing goes to
' _graphics in layers: lower storey first, then current walls, then columns on top.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Nothing is drawn for storey 1 or when there are no CadData rows; otherwise every row from 1
    ''' to LineCount is scanned three times.
    ''' </summary>
    Private Sub DrawWallsOverLowerFloor()

        Dim flbox1 As Rectangle
        ' anc(1) to anc(4) hold one row's floored x1, y1, x2, y2; anc(5) and anc(6) hold the
        ' perpendicular offset for slanted walls; anc(0) is not used.
        Dim anc(6) As Integer, i As Integer, bangou As Integer
        ' The grey pen and brush are later swapped for red or blue ones, so each swap disposes the
        ' old object first.
        Dim drwpen1 As New Pen(ColorTranslator.FromOle(RGB(100, 100, 100)))
        Dim drwfb As New SolidBrush(ColorTranslator.FromOle(RGB(100, 100, 100)))

        ''描画部分''''''''''''''''''''''''
        If 1 = SharedState.Kaisu Then
            ' With Kaisu equal to 1 there is no storey below to overlay.
            Exit Sub
        End If
        If SharedState.LineCount = 0 Then Exit Sub
        '直交壁の描画
        For i = 1 To SharedState.LineCount
            ' Mode 3 draws each wall as a hollow band 150 wide (75 on each side of the centre
            ' line) rather than as a thick line.
            If SharedState.TaiShindanKOHO = 3 Then
                drwpen1.Width = 40
                ' Only type-4 rows on the storey directly below with column 20 equal to 0 are
                ' drawn here.
                If SharedState.CadData(i, 8) = SharedState.Kaisu - 1 And SharedState.CadData(i, 0) = 4 And SharedState.CadData(i, 20) = 0 Then
                    ' Equal x values mean a vertical wall: the rectangle is centred on x, starts
                    ' at the smaller y and is as tall as the y span, so endpoint order does not
                    ' matter.
                    If SharedState.CadData(i, 1) = SharedState.CadData(i, 3) Then
                        flbox1.X = CInt(Int(Val(SharedState.CadData(i, 1))) - 75)
                        flbox1.Y = CInt(Int(Math.Min(Val(SharedState.CadData(i, 2)), Val(SharedState.CadData(i, 4)))))
                        flbox1.Width = 150
                        flbox1.Height = CInt(Int(Math.Abs(Val(SharedState.CadData(i, 2)) - Val(SharedState.CadData(i, 4)))))
                        _graphics.DrawRectangle(drwpen1, flbox1)
                    ElseIf SharedState.CadData(i, 2) = SharedState.CadData(i, 4) Then
                        flbox1.X = CInt(Int(Math.Min(Val(SharedState.CadData(i, 1)), Val(SharedState.CadData(i, 3)))))
                        flbox1.Y = CInt(Int(Val(SharedState.CadData(i, 2))) - 75)
                        flbox1.Width = CInt(Int(Math.Abs(Val(SharedState.CadData(i, 1)) - Val(SharedState.CadData(i, 3)))))
                        flbox1.Height = 150
                        _graphics.DrawRectangle(drwpen1, flbox1)
                    Else
                        ' For a slanted wall, (B, N) is the direction vector and RT scales it to
                        ' length 75. Example: (0,0) to (300,400) gives B=-300, N=-400, RT=0.15, so
                        ' anc(5)=-45 and anc(6)=-60.
                        Dim B = Val(SharedState.CadData(i, 1)) - Val(SharedState.CadData(i, 3))
                        Dim N = Val(SharedState.CadData(i, 2)) - Val(SharedState.CadData(i, 4))
                        Dim RT = 75 / Math.Sqrt(B ^ 2 + N ^ 2)
                        For bangou = 1 To 4
                            anc(bangou) = CInt(Int(Val(SharedState.CadData(i, bangou))))
                        Next
                        anc(5) = CInt(Int(B * RT))
                        anc(6) = CInt(Int(N * RT))
                        ' (anc(6), -anc(5)) is perpendicular to the wall. The first two lines are
                        ' the long sides, 75 either side; the last two close the ends. In the
                        ' example the sides run (-60,45)–(240,445) and (60,-45)–(360,355).
                        _graphics.DrawLine(drwpen1, anc(1) + anc(6), (anc(2) - anc(5)), (anc(3) + anc(6)), (anc(4) - anc(5)))
                        _graphics.DrawLine(drwpen1, anc(1) - anc(6), (anc(2) + anc(5)), (anc(3) - anc(6)), (anc(4) + anc(5)))
                        _graphics.DrawLine(drwpen1, anc(1) + anc(6), (anc(2) - anc(5)), anc(1) - anc(6), (anc(2) + anc(5)))
                        _graphics.DrawLine(drwpen1, anc(3) + anc(6), (anc(4) - anc(5)), (anc(3) - anc(6)), (anc(4) + anc(5)))
                    End If
                End If
            Else
                If SharedState.CadData(i, 8) = SharedState.Kaisu - 1 And SharedState.CadData(i, 0) = 4 And SharedState.CadData(i, 20) = 0 Then
                    drwpen1.Width = 80
                    For bangou = 1 To 4
                        anc(bangou) = CInt(Int(Val(SharedState.CadData(i, bangou))))
                    Next
                    _graphics.DrawLine(drwpen1, anc(1), anc(2), anc(3), anc(4))
                    _graphics.FillRectangle(drwfb, anc(1) - 80, anc(2) - 80, 160, 160)
                    _graphics.FillRectangle(drwfb, anc(3) - 80, anc(4) - 80, 160, 160)
                ElseIf SharedState.CadData(i, 8) = SharedState.Kaisu - 1 And SharedState.CadData(i, 0) = 6 Then
                    For bangou = 1 To 2
                        anc(bangou) = CInt(Int(Val(SharedState.CadData(i, bangou))))
                    Next
                    _graphics.FillRectangle(drwfb, anc(1) - 80, anc(2) - 80, 160, 160)
                ElseIf SharedState.CadData(i, 0) = 8 Then
                    ' Width is reset to 1 because an earlier type-4 row may have left the pen at
                    ' 80.
                    drwpen1.Width = 1
                    For bangou = 1 To 2
                        anc(bangou) = CInt(Int(Val(SharedState.CadData(i, bangou))))
                    Next
                    _graphics.DrawEllipse(drwpen1, anc(1) - 250, anc(2) - 250, 500, 500)
                ElseIf SharedState.CadData(i, 8) = SharedState.Kaisu - 1 And SharedState.CadData(i, 0) = 9 Then
                    drwpen1.Width = 1
                    For bangou = 1 To 2
                        anc(bangou) = CInt(Int(Val(SharedState.CadData(i, bangou))))
                    Next
                    _graphics.DrawRectangle(drwpen1, anc(1) - 280, anc(2) - 280, 560, 560)
                End If
            End If
        Next
        '直交壁の描画
        For i = 1 To SharedState.LineCount
            If SharedState.TaiShindanKOHO = 3 Then
                ' The second pass selects the same kind of wall rows, but on the current storey.
                If SharedState.CadData(i, 8) = SharedState.Kaisu And SharedState.CadData(i, 0) = 4 And SharedState.CadData(i, 20) = 0 Then
                    ' ProbeBounds(0) is reset for each wall. If none of the four branches below
                    ' matches, no check runs, and the reset 0 gives a red wall.
                    SharedState.ProbeBounds(0) = 0               '加力方向
                    SharedState.ProbeBounds(5) = SharedState.Kaisu
                    ' Each branch passes the endpoints with the smaller coordinate first.
                    ' Horizontal walls are ordered by x and vertical walls by y; slanted walls are
                    ' not checked.
                    If SharedState.CadData(i, 2) = SharedState.CadData(i, 4) And SharedState.CadData(i, 1) < SharedState.CadData(i, 3) Then
                        SharedState.ProbeBounds(1) = SharedState.CadData(i, 1)
                        SharedState.ProbeBounds(2) = SharedState.CadData(i, 2)
                        SharedState.ProbeBounds(3) = SharedState.CadData(i, 3)
                        SharedState.ProbeBounds(4) = SharedState.CadData(i, 4)
                        SharedState.TyokkaKabeHantei()
                    ElseIf SharedState.CadData(i, 2) = SharedState.CadData(i, 4) And SharedState.CadData(i, 3) < SharedState.CadData(i, 1) Then
                        SharedState.ProbeBounds(1) = SharedState.CadData(i, 3)
                        SharedState.ProbeBounds(2) = SharedState.CadData(i, 4)
                        SharedState.ProbeBounds(3) = SharedState.CadData(i, 1)
                        SharedState.ProbeBounds(4) = SharedState.CadData(i, 2)
                        SharedState.TyokkaKabeHantei()
                    ElseIf SharedState.CadData(i, 1) = SharedState.CadData(i, 3) And SharedState.CadData(i, 2) < SharedState.CadData(i, 4) Then
                        SharedState.ProbeBounds(1) = SharedState.CadData(i, 1)
                        SharedState.ProbeBounds(2) = SharedState.CadData(i, 2)
                        SharedState.ProbeBounds(3) = SharedState.CadData(i, 3)
                        SharedState.ProbeBounds(4) = SharedState.CadData(i, 4)
                        SharedState.TyokkaKabeHantei()
                    ElseIf SharedState.CadData(i, 1) = SharedState.CadData(i, 3) And SharedState.CadData(i, 4) < SharedState.CadData(i, 2) Then
                        SharedState.ProbeBounds(1) = SharedState.CadData(i, 3)
                        SharedState.ProbeBounds(2) = SharedState.CadData(i, 4)
                        SharedState.ProbeBounds(3) = SharedState.CadData(i, 1)
                        SharedState.ProbeBounds(4) = SharedState.CadData(i, 2)
                        SharedState.TyokkaKabeHantei()
                    End If

                    ' A fresh pen is made per wall because its colour depends on ProbeBounds(0)
                    ' after the check.
                    drwpen1.Dispose()
                    If SharedState.ProbeBounds(0) = 0 Then
                        drwpen1 = New Pen(Brushes.Red)
                    Else
                        drwpen1 = New Pen(Brushes.Blue)
                    End If
                    ' The width must be set after creating the pen, since a new pen starts at
                    ' width 1.
                    drwpen1.Width = 40
                    ' The band geometry repeats the lower-storey drawing in the check's colour,
                    ' drawn over the grey.
                    If SharedState.CadData(i, 1) = SharedState.CadData(i, 3) Then
                        flbox1.X = CInt(Int(Val(SharedState.CadData(i, 1))) - 75)
                        flbox1.Y = CInt(Int(Math.Min(Val(SharedState.CadData(i, 2)), Val(SharedState.CadData(i, 4)))))
                        flbox1.Width = 150
                        flbox1.Height = CInt(Int(Math.Abs(Val(SharedState.CadData(i, 2)) - Val(SharedState.CadData(i, 4)))))
                        _graphics.DrawRectangle(drwpen1, flbox1)
                    ElseIf SharedState.CadData(i, 2) = SharedState.CadData(i, 4) Then
                        flbox1.X = CInt(Int(Math.Min(Val(SharedState.CadData(i, 1)), Val(SharedState.CadData(i, 3)))))
                        flbox1.Y = CInt(Int(Val(SharedState.CadData(i, 2))) - 75)
                        flbox1.Width = CInt(Int(Math.Abs(Val(SharedState.CadData(i, 1)) - Val(SharedState.CadData(i, 3)))))
                        flbox1.Height = 150
                        _graphics.DrawRectangle(drwpen1, flbox1)
                    Else
                        ' Same perpendicular-offset construction as the lower-storey slanted case.
                        Dim B = Val(SharedState.CadData(i, 1)) - Val(SharedState.CadData(i, 3))
                        Dim N = Val(SharedState.CadData(i, 2)) - Val(SharedState.CadData(i, 4))
                        Dim RT = 75 / Math.Sqrt(B ^ 2 + N ^ 2)
                        For bangou = 1 To 4
                            anc(bangou) = CInt(Int(Val(SharedState.CadData(i, bangou))))
                        Next
                        anc(5) = CInt(Int(B * RT))
                        anc(6) = CInt(Int(N * RT))
                        _graphics.DrawLine(drwpen1, anc(1) + anc(6), (anc(2) - anc(5)), (anc(3) + anc(6)), (anc(4) - anc(5)))
                        _graphics.DrawLine(drwpen1, anc(1) - anc(6), (anc(2) + anc(5)), (anc(3) - anc(6)), (anc(4) + anc(5)))
                        _graphics.DrawLine(drwpen1, anc(1) + anc(6), (anc(2) - anc(5)), anc(1) - anc(6), (anc(2) + anc(5)))
                        _graphics.DrawLine(drwpen1, anc(3) + anc(6), (anc(4) - anc(5)), (anc(3) - anc(6)), (anc(4) + anc(5)))
                    End If
                End If
            Else
                ' Outside mode 3, the wall check and endpoint ordering match mode 3; only the
                ' drawing differs.
                If SharedState.CadData(i, 8) = SharedState.Kaisu And SharedState.CadData(i, 0) = 4 And SharedState.CadData(i, 20) = 0 Then
                    SharedState.ProbeBounds(0) = 0               '加力方向
                    SharedState.ProbeBounds(5) = SharedState.Kaisu
                    If SharedState.CadData(i, 2) = SharedState.CadData(i, 4) And SharedState.CadData(i, 1) < SharedState.CadData(i, 3) Then
                        SharedState.ProbeBounds(1) = SharedState.CadData(i, 1)
                        SharedState.ProbeBounds(2) = SharedState.CadData(i, 2)
                        SharedState.ProbeBounds(3) = SharedState.CadData(i, 3)
                        SharedState.ProbeBounds(4) = SharedState.CadData(i, 4)
                        SharedState.TyokkaKabeHantei()
                    ElseIf SharedState.CadData(i, 2) = SharedState.CadData(i, 4) And SharedState.CadData(i, 3) < SharedState.CadData(i, 1) Then
                        SharedState.ProbeBounds(1) = SharedState.CadData(i, 3)
                        SharedState.ProbeBounds(2) = SharedState.CadData(i, 4)
                        SharedState.ProbeBounds(3) = SharedState.CadData(i, 1)
                        SharedState.ProbeBounds(4) = SharedState.CadData(i, 2)
                        SharedState.TyokkaKabeHantei()
                    ElseIf SharedState.CadData(i, 1) = SharedState.CadData(i, 3) And SharedState.CadData(i, 2) < SharedState.CadData(i, 4) Then
                        SharedState.ProbeBounds(1) = SharedState.CadData(i, 1)
                        SharedState.ProbeBounds(2) = SharedState.CadData(i, 2)
                        SharedState.ProbeBounds(3) = SharedState.CadData(i, 3)
                        SharedState.ProbeBounds(4) = SharedState.CadData(i, 4)
                        SharedState.TyokkaKabeHantei()
                    ElseIf SharedState.CadData(i, 1) = SharedState.CadData(i, 3) And SharedState.CadData(i, 4) < SharedState.CadData(i, 2) Then
                        SharedState.ProbeBounds(1) = SharedState.CadData(i, 3)
                        SharedState.ProbeBounds(2) = SharedState.CadData(i, 4)
                        SharedState.ProbeBounds(3) = SharedState.CadData(i, 1)
                        SharedState.ProbeBounds(4) = SharedState.CadData(i, 2)
                        SharedState.TyokkaKabeHantei()
                    End If

                    drwpen1.Dispose()
                    If SharedState.ProbeBounds(0) = 0 Then
                        drwpen1 = New Pen(Brushes.Red)
                    Else
                        drwpen1 = New Pen(Brushes.Blue)
                    End If


                    ' At width 100 the coloured line is wider than the 80-wide grey lower walls,
                    ' so it covers any that lie underneath.
                    drwpen1.Width = 100
                    For bangou = 1 To 4
                        anc(bangou) = CInt(Int(Val(SharedState.CadData(i, bangou))))
                    Next
                    ' Endpoints are floored with Int before drawing, so fractional coordinates
                    ' round toward negative infinity.
                    _graphics.DrawLine(drwpen1, anc(1), anc(2), anc(3), anc(4))
                End If
            End If
        Next

        ' Mode 3 stops after the walls and draws no column markers, releasing the pen and brush
        ' first.
        If SharedState.TaiShindanKOHO = 3 Then
            drwfb.Dispose()
            drwpen1.Dispose()
            Exit Sub
        End If
        '柱の描画
        For i = 1 To SharedState.LineCount
            ' Every type-4 or type-6 row on the current storey gets a column check at its first
            ' point.
            If SharedState.CadData(i, 8) = SharedState.Kaisu And (SharedState.CadData(i, 0) = 4 Or SharedState.CadData(i, 0) = 6) Then
                SharedState.ProbeBounds(0) = 0               '加力方向
                SharedState.ProbeBounds(5) = SharedState.Kaisu
                SharedState.ProbeBounds(1) = SharedState.CadData(i, 1)
                SharedState.ProbeBounds(2) = SharedState.CadData(i, 2)
                ' ProbeBounds(3) and (4) are zeroed because a column check takes one point, not a
                ' segment.
                SharedState.ProbeBounds(3) = 0
                SharedState.ProbeBounds(4) = 0
                SharedState.TyokkaHasiraHantei()
                ' The brush is rebuilt per point so its colour follows the result of that check.
                drwfb.Dispose()
                If SharedState.ProbeBounds(0) = 0 Then
                    drwfb = New SolidBrush(Color.Red)
                Else
                    drwfb = New SolidBrush(Color.Blue)
                End If
                For bangou = 1 To 2
                    anc(bangou) = CInt(Int(Val(SharedState.CadData(i, bangou))))
                Next
                ' The 200 by 200 markers are larger than the 160 lower-storey squares, so they
                ' cover those squares at shared points.
                _graphics.FillRectangle(drwfb, anc(1) - 100, anc(2) - 100, 200, 200)
            End If
            ' Only wall rows (type 4) have a second endpoint, so only they get a second column
            ' check.
            If SharedState.CadData(i, 8) = SharedState.Kaisu And SharedState.CadData(i, 0) = 4 Then
                SharedState.ProbeBounds(0) = 0               '加力方向
                SharedState.ProbeBounds(5) = SharedState.Kaisu
                ' The second endpoint comes from columns 3 and 4; ProbeBounds(0) is reset first so
                ' that point gets its own colour.
                SharedState.ProbeBounds(1) = SharedState.CadData(i, 3)
                SharedState.ProbeBounds(2) = SharedState.CadData(i, 4)
                SharedState.ProbeBounds(3) = 0
                SharedState.ProbeBounds(4) = 0
                SharedState.TyokkaHasiraHantei()
                drwfb.Dispose()
                If SharedState.ProbeBounds(0) = 0 Then
                    drwfb = New SolidBrush(Color.Red)
                Else
                    drwfb = New SolidBrush(Color.Blue)
                End If
                For bangou = 1 To 2
                    ' bangou + 2 reads columns 3 and 4, the wall's second endpoint.
                    anc(bangou) = CInt(Int(Val(SharedState.CadData(i, bangou + 2))))
                Next
                _graphics.FillRectangle(drwfb, anc(1) - 100, anc(2) - 100, 200, 200)
            End If
        Next
        ' The last pen and brush made in the loops are released here.
        drwfb.Dispose()
        drwpen1.Dispose()
    End Sub
End Class
End Namespace
