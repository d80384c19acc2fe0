' Draws the plan of the floor below or above the current one onto the form's _graphics surface, as
' a grey background layer. The floor number s comes from the radio buttons, and each record in
' SharedState.CadData is then matched on its floor (column 8) and kind code (column 0). Records
' keep coordinates in columns 1 to 4 as x1, y1, x2, y2. Records are drawn in four passes in a
' fixed order: grey lines, white lines over them, column outlines, then piles and point marks.
' SharedState.TaiShindanKOHO chooses which pile style is drawn. The pens and the brush are created
' per call and disposed on each exit path.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 下階または上階の杭図を表示
    ''' </summary>
    Private Sub DrawFloorPlan()
        ' pix is shared scratch for every pass: slots 1 to 4 hold the truncated endpoint
        ' coordinates and slots 5 and 6 hold the perpendicular offset, while slot 0 is never used.
        Dim pix() As Integer
        Dim n, s As Integer
        Dim myObject6 As Object
        Dim myObject7 As Object
        Dim myObject8 As Object

        Dim n2 As Integer

        ' myPen1 and myBrush3 use the same grey so pile lines and their end squares match; myPen2
        ' is white so its lines mask the grey ones drawn before it.
        Dim myPen1 As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(178, 178, 178)))
        Dim myPen2 As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(255, 255, 255)))
        Dim myBrush3 As SolidBrush = New SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(178, 178, 178)))
        Dim myRectangle As Rectangle
        ReDim pix(6)

        ' If no radio button is checked, s stays 0 and only records whose floor column evaluates
        ' to 0 are drawn.
        If RadioButton下階.Checked = True Then
            s = SharedState.Kaisu - 1
        ElseIf RadioButton当階.Checked = True Then
            ' The current-floor choice draws nothing here, so the GDI objects must be released
            ' before the early exit.
            myPen1.Dispose()
            myPen2.Dispose()
            myBrush3.Dispose()
            Exit Sub
        ElseIf RadioButton上階.Checked = True Then
            s = SharedState.Kaisu + 1
        End If

        '下階線の描画
        If SharedState.LineCount <> Nothing Then
            ' The whole drawing is skipped when LineCount equals Nothing, which for a numeric
            ' count means zero records.
            myPen1.Width = 30
            For n = 1 To SharedState.LineCount
                ' Val turns the stored text into a number, so a blank or non-numeric field reads
                ' as 0 and fails the kind-code test.
                If Val(SharedState.CadData(n, 8)) = s AndAlso (Val(SharedState.CadData(n, 0)) = 2 Or Val(SharedState.CadData(n, 0)) = 5) Then
                    For n2 = 1 To 4
                        pix(n2) = Int(Val(SharedState.CadData(n, n2)))
                    Next
                    _graphics.DrawLine(myPen1, pix(1), pix(2), pix(3), pix(4))
                End If
            Next

            '上階線の描画
            myPen2.Width = 40
            ' This pass runs after the grey pass so the wider white pen, 40 against 30, hides any
            ' grey line lying under a kind-11 record.
            For n = 1 To SharedState.LineCount
                If SharedState.CadData(n, 8) = s AndAlso SharedState.CadData(n, 0) = 11 Then
                    For n2 = 1 To 4
                        pix(n2) = Int(Val(SharedState.CadData(n, n2)))
                    Next
                    _graphics.DrawLine(myPen2, pix(1), pix(2), pix(3), pix(4))
                End If
            Next

            '柱位置の描画(位置補正含む)
            For n = 1 To SharedState.LineCount
                ' Kinds 74 and 75 are drawn as an outline 150 units wide centred on the segment
                ' instead of as a single line.
                If Val(SharedState.CadData(n, 8)) = s And (Val(SharedState.CadData(n, 0)) = 74 Or Val(SharedState.CadData(n, 0)) = 75) Then
                    myPen1.Width = 20
                    ' A vertical segment becomes a rectangle from x1-75 to x1+75, spanning the
                    ' smaller y to the larger y; a zero-length segment also lands here and gives a
                    ' rectangle of height 0.
                    If Val(SharedState.CadData(n, 1)) = Val(SharedState.CadData(n, 3)) Then
                        myRectangle.X = Int(Val(SharedState.CadData(n, 1))) - 75
                        myRectangle.Y = Int(Math.Min(Val(SharedState.CadData(n, 2)), Val(SharedState.CadData(n, 4))))
                        myRectangle.Width = 150
                        myRectangle.Height = Int(Math.Abs(Val(SharedState.CadData(n, 2)) - Val(SharedState.CadData(n, 4))))
                        _graphics.DrawRectangle(myPen1, myRectangle)
                    ElseIf Val(SharedState.CadData(n, 2)) = Val(SharedState.CadData(n, 4)) Then
                        ' A horizontal segment mirrors the vertical case, with the 150-unit band
                        ' placed across y.
                        myRectangle.X = Int(Math.Min(Val(SharedState.CadData(n, 1)), Val(SharedState.CadData(n, 3))))
                        myRectangle.Y = Int(Val(SharedState.CadData(n, 2))) - 75
                        myRectangle.Width = Int(Math.Abs(Val(SharedState.CadData(n, 1)) - Val(SharedState.CadData(n, 3))))
                        myRectangle.Height = 150
                        _graphics.DrawRectangle(myPen1, myRectangle)
                    Else
                        ' Only a segment that is neither vertical nor horizontal reaches this
                        ' branch, so its length is never zero and the division below cannot divide
                        ' by zero.
                        myObject6 = Val(SharedState.CadData(n, 1)) - Val(SharedState.CadData(n, 3))
                        myObject7 = Val(SharedState.CadData(n, 2)) - Val(SharedState.CadData(n, 4))
                        ' myObject8 scales the direction vector to length 75. For (0,0)-(300,400):
                        ' dx=-300, dy=-400, length 500, factor 0.15, so pix(5)=-45 and pix(6)=-60.
                        myObject8 = 75 / Math.Sqrt(myObject6 ^ 2 + myObject7 ^ 2)
                        For n2 = 1 To 4
                            pix(n2) = Int(Val(SharedState.CadData(n, n2)))
                        Next
                        pix(5) = Int(myObject6 * myObject8)
                        pix(6) = Int(myObject7 * myObject8)
                        ' (pix(6), -pix(5)) is the direction rotated a quarter turn, so these two
                        ' lines run parallel to the segment 75 units on either side. In the
                        ' example they are offset by (-60,45) and (60,-45).
                        _graphics.DrawLine(myPen1, pix(1) + pix(6), pix(2) - pix(5), pix(3) + pix(6), pix(4) - pix(5))
                        _graphics.DrawLine(myPen1, pix(1) - pix(6), pix(2) + pix(5), pix(3) - pix(6), pix(4) + pix(5))
                        ' These two lines close the band at each endpoint, making a rotated
                        ' rectangle that matches the axis-aligned cases.
                        _graphics.DrawLine(myPen1, pix(1) + pix(6), pix(2) - pix(5), pix(1) - pix(6), pix(2) + pix(5))
                        _graphics.DrawLine(myPen1, pix(3) + pix(6), pix(4) - pix(5), pix(3) - pix(6), pix(4) + pix(5))
                    End If
                End If
            Next

            '杭の描画
            For n = 1 To SharedState.LineCount
                ' In mode 3 only kinds 4 and 41 are drawn, with the same 150-wide outline as the
                ' column pass but a 40-wide pen; kinds 6, 8 and 9 are not drawn in this mode.
                If SharedState.TaiShindanKOHO = 3 Then
                    If Val(SharedState.CadData(n, 8)) = s And (Val(SharedState.CadData(n, 0)) = 4 Or Val(SharedState.CadData(n, 0)) = 41) Then
                        myPen1.Width = 40
                        If Val(SharedState.CadData(n, 1)) = Val(SharedState.CadData(n, 3)) Then
                            myRectangle.X = Int(Val(SharedState.CadData(n, 1))) - 75
                            myRectangle.Y = Int(Math.Min(Val(SharedState.CadData(n, 2)), Val(SharedState.CadData(n, 4))))
                            myRectangle.Width = 150
                            myRectangle.Height = Int(Math.Abs(Val(SharedState.CadData(n, 2)) - Val(SharedState.CadData(n, 4))))
                            _graphics.DrawRectangle(myPen1, myRectangle)
                        ElseIf Val(SharedState.CadData(n, 2)) = Val(SharedState.CadData(n, 4)) Then
                            myRectangle.X = Int(Math.Min(Val(SharedState.CadData(n, 1)), Val(SharedState.CadData(n, 3))))
                            myRectangle.Y = Int(Val(SharedState.CadData(n, 2))) - 75
                            myRectangle.Width = Int(Math.Abs(Val(SharedState.CadData(n, 1)) - Val(SharedState.CadData(n, 3))))
                            myRectangle.Height = 150
                            _graphics.DrawRectangle(myPen1, myRectangle)
                        Else
                            myObject6 = Val(SharedState.CadData(n, 1)) - Val(SharedState.CadData(n, 3))
                            myObject7 = Val(SharedState.CadData(n, 2)) - Val(SharedState.CadData(n, 4))
                            myObject8 = 75 / Math.Sqrt(myObject6 ^ 2 + myObject7 ^ 2)
                            For n2 = 1 To 4
                                pix(n2) = Int(Val(SharedState.CadData(n, n2)))
                            Next
                            pix(5) = Int(myObject6 * myObject8)
                            pix(6) = Int(myObject7 * myObject8)
                            _graphics.DrawLine(myPen1, pix(1) + pix(6), pix(2) - pix(5), pix(3) + pix(6), pix(4) - pix(5))
                            _graphics.DrawLine(myPen1, pix(1) - pix(6), pix(2) + pix(5), pix(3) - pix(6), pix(4) + pix(5))
                            _graphics.DrawLine(myPen1, pix(1) + pix(6), pix(2) - pix(5), pix(1) - pix(6), pix(2) + pix(5))
                            _graphics.DrawLine(myPen1, pix(3) + pix(6), pix(4) - pix(5), pix(3) - pix(6), pix(4) + pix(5))
                        End If
                    End If

                Else
                    If Val(SharedState.CadData(n, 8)) = s And (Val(SharedState.CadData(n, 0)) = 4 Or Val(SharedState.CadData(n, 0)) = 41) Then
                        ' A zero in column 20 selects a solid 80-wide line with filled 160-unit
                        ' squares at both ends; any other value selects a hollow 130-wide band.
                        If Val(SharedState.CadData(n, 20)) = 0 Then
                            myPen1.Width = 80
                            For n2 = 1 To 4
                                pix(n2) = Int(Val(SharedState.CadData(n, n2)))
                            Next
                            _graphics.DrawLine(myPen1, pix(1), pix(2), pix(3), pix(4))
                            _graphics.FillRectangle(myBrush3, pix(1) - 80, pix(2) - 80, 160, 160)
                            _graphics.FillRectangle(myBrush3, pix(3) - 80, pix(4) - 80, 160, 160)
                        Else
                            ' Every branch sets myPen1.Width before drawing, so the width left by
                            ' an earlier record never carries over.
                            myPen1.Width = 20
                            If Val(SharedState.CadData(n, 1)) = Val(SharedState.CadData(n, 3)) Then
                                ' The same band geometry as above, narrowed to a half-width of 65.
                                myRectangle.X = Int(Val(SharedState.CadData(n, 1))) - 65
                                myRectangle.Y = Int(Math.Min(Val(SharedState.CadData(n, 2)), Val(SharedState.CadData(n, 4))))
                                myRectangle.Width = 130
                                myRectangle.Height = Int(Math.Abs(Val(SharedState.CadData(n, 2)) - Val(SharedState.CadData(n, 4))))
                                _graphics.DrawRectangle(myPen1, myRectangle)
                            ElseIf Val(SharedState.CadData(n, 2)) = Val(SharedState.CadData(n, 4)) Then
                                myRectangle.X = Int(Math.Min(Val(SharedState.CadData(n, 1)), Val(SharedState.CadData(n, 3))))
                                myRectangle.Y = Int(Val(SharedState.CadData(n, 2))) - 65
                                myRectangle.Width = Int(Math.Abs(Val(SharedState.CadData(n, 1)) - Val(SharedState.CadData(n, 3))))
                                myRectangle.Height = 130
                                _graphics.DrawRectangle(myPen1, myRectangle)
                            Else
                                myObject6 = Val(SharedState.CadData(n, 1)) - Val(SharedState.CadData(n, 3))
                                myObject7 = Val(SharedState.CadData(n, 2)) - Val(SharedState.CadData(n, 4))
                                ' The diagonal band here draws only its two long sides, with no
                                ' closing lines; the end squares drawn next cover the ends.
                                myObject8 = 65 / Math.Sqrt(myObject6 ^ 2 + myObject7 ^ 2)
                                For n2 = 1 To 4
                                    pix(n2) = Int(Val(SharedState.CadData(n, n2)))
                                Next
                                pix(5) = Int(myObject6 * myObject8)
                                pix(6) = Int(myObject7 * myObject8)
                                _graphics.DrawLine(myPen1, pix(1) + pix(6), pix(2) - pix(5), pix(3) + pix(6), pix(4) - pix(5))
                                _graphics.DrawLine(myPen1, pix(1) - pix(6), pix(2) + pix(5), pix(3) - pix(6), pix(4) + pix(5))
                            End If

                            ' pix is reloaded because the vertical and horizontal branches above
                            ' never set slots 1 to 4, which would otherwise hold values from an
                            ' earlier record.
                            For n2 = 1 To 4
                                pix(n2) = Int(Val(SharedState.CadData(n, n2)))
                            Next
                            _graphics.FillRectangle(myBrush3, pix(1) - 80, pix(2) - 80, 160, 160)
                            _graphics.FillRectangle(myBrush3, pix(3) - 80, pix(4) - 80, 160, 160)
                        End If

                        '直柱の描画
                    ElseIf Val(SharedState.CadData(n, 8)) = s And Val(SharedState.CadData(n, 0)) = 6 Then
                        ' Only the first point is read, and it is drawn as a single filled
                        ' 160-unit square centred on it.
                        For n2 = 1 To 2
                            pix(n2) = Int(Val(SharedState.CadData(n, n2)))
                        Next
                        _graphics.FillRectangle(myBrush3, pix(1) - 80, pix(2) - 80, 160, 160)

                        '中心点の描画
                    ElseIf Val(SharedState.CadData(n, 0)) = 8 Then
                        ' Kind 8 is not filtered by floor, so these 500-diameter circles appear
                        ' whichever floor s is.
                        myPen1.Width = 1
                        For n2 = 1 To 2
                            pix(n2) = Int(Val(SharedState.CadData(n, n2)))
                        Next
                        _graphics.DrawEllipse(myPen1, pix(1) - 250, pix(2) - 250, 500, 500)

                    ElseIf Val(SharedState.CadData(n, 8)) = s And Val(SharedState.CadData(n, 0)) = 9 Then
                        ' Kind 9 is drawn as a 560-unit square outline centred on its point, and
                        ' only for floor s.
                        myPen1.Width = 1
                        For n2 = 1 To 2
                            pix(n2) = Int(Val(SharedState.CadData(n, n2)))
                        Next
                        _graphics.DrawRectangle(myPen1, pix(1) - 280, pix(2) - 280, 560, 560)
                    End If
                End If
            Next
        End If
        ' The three GDI objects are created on every call, so they are released here as well as on
        ' the early exit above.
        myPen1.Dispose()
        myPen2.Dispose()
        myBrush3.Dispose()
    End Sub

End Class
End Namespace
