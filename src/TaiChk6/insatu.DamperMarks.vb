' Draws filled triangle marks for the current section's kind-200 CAD records, and sets the
' Graphics transform that later drawing on the same surface uses. DrawPlanMarks reads rows of the
' shared CadData table; column 10 of each row picks one of four triangle directions and a white or
' black fill. ApplyPanelOffset and CenterView scale by 1/_scale with a flipped Y axis, then move
' the origin by half the canvas size plus a fixed vertical nudge. Each of these two methods pauses
' 100 ms and pumps window messages before it returns.
Imports StructuralCalc

Namespace TaiChk6
Partial Class insatu
    Inherits System.Windows.Forms.Form

    Private Sub DrawPlanMarks(ByVal g As System.Drawing.Graphics)

        Dim wXY() As Single
        Dim zXY() As Single
        Dim i As Integer

        Dim pen1 As New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim brush1 As New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))
        ' These starting points are never drawn, because every drawing branch overwrites all three
        ' points first.
        Dim DL(2) As System.Drawing.Point
        DL(0) = New Point(-3000, -3000)
        DL(1) = New Point(-1000, -3000)
        DL(2) = New Point(-2500, -500)
        ReDim wXY(3)
        ReDim zXY(3)

        ' Both early exits dispose the pen and brush that were just created, so no GDI objects are
        ' left behind.
        If SharedState.DanperUMUchk = False Then
            pen1.Dispose()
            brush1.Dispose()
            Exit Sub
        End If

        If SharedState.LineCount = 0 Then
            pen1.Dispose()
            brush1.Dispose()
            Exit Sub
        End If

        ' Rows are read from 1 to LineCount, so row 0 of CadData is never visited, and a count of
        ' zero draws nothing.
        For i = 1 To SharedState.LineCount

            ' Because this uses And rather than AndAlso, both tests are always evaluated. A row is
            ' drawn only if it is on the current section and its kind is 200.
            If SharedState.CadData(i, 8) = _sectionIndex And SharedState.CadData(i, 0) = 200 Then

                ' Column 10 codes 0–3 give a white fill and 4–7 a black fill, so each pair differs
                ' by 4. Any other code draws nothing.
                If SharedState.CadData(i, 10) = 0 Or SharedState.CadData(i, 10) = 4 Then
                    ' The previous brush is disposed before it is replaced, so only one brush is
                    ' alive at a time.
                    brush1.Dispose()
                    If SharedState.CadData(i, 10) = 0 Then
                        brush1 = New System.Drawing.SolidBrush(System.Drawing.Color.White)
                    Else
                        brush1 = New System.Drawing.SolidBrush(System.Drawing.Color.Black)
                    End If

                    ' For codes 0 and 4, the base sits above the point and the apex points back
                    ' toward it. For example, x=1000, y=500, Yhaba=100, Ykiten=50 and YHeight=200
                    ' give a base from (900,750) to (1100,750) and an apex at (1000,550).
                    wXY(0) = Int(Val(SharedState.CadData(i, 1)) - SharedState.Yhaba)
                    zXY(0) = Int(Val(SharedState.CadData(i, 2)) + SharedState.Ykiten + SharedState.YHeight)
                    wXY(1) = Int(Val(SharedState.CadData(i, 1)) + SharedState.Yhaba)
                    zXY(1) = Int(Val(SharedState.CadData(i, 2)) + SharedState.Ykiten + SharedState.YHeight)
                    wXY(2) = Int(Val(SharedState.CadData(i, 1)))
                    zXY(2) = Int(Val(SharedState.CadData(i, 2)) + SharedState.Ykiten)

                    ' The pen width is in world units, so the transform set by ApplyPanelOffset or
                    ' CenterView scales it along with the shape.
                    pen1.Width = 30
                    pen1.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid

                    DL(0) = New Point(wXY(0), zXY(0))
                    DL(1) = New Point(wXY(1), zXY(1))
                    DL(2) = New Point(wXY(2), zXY(2))

                    ' The fill is drawn before the outline so the black outline stays visible on
                    ' top. With a white fill, the mark reads as a hollow triangle.
                    g.FillPolygon(brush1, DL)
                    g.DrawPolygon(pen1, DL)

                ElseIf SharedState.CadData(i, 10) = 1 Or SharedState.CadData(i, 10) = 5 Then

                    brush1.Dispose()
                    If SharedState.CadData(i, 10) = 1 Then
                        brush1 = New System.Drawing.SolidBrush(System.Drawing.Color.White)
                    Else
                        brush1 = New System.Drawing.SolidBrush(System.Drawing.Color.Black)
                    End If

                    ' Codes 1 and 5 draw the same shape turned onto the X axis, with the base at
                    ' x+Ykiten+YHeight and the apex at x+Ykiten.
                    wXY(0) = Int(Val(SharedState.CadData(i, 1)) + SharedState.Ykiten + SharedState.YHeight)
                    zXY(0) = Int(Val(SharedState.CadData(i, 2)) - SharedState.Yhaba)
                    wXY(1) = Int(Val(SharedState.CadData(i, 1)) + SharedState.Ykiten + SharedState.YHeight)
                    zXY(1) = Int(Val(SharedState.CadData(i, 2)) + SharedState.Yhaba)
                    wXY(2) = Int(Val(SharedState.CadData(i, 1)) + SharedState.Ykiten)
                    zXY(2) = Int(Val(SharedState.CadData(i, 2)))

                    pen1.Width = 30
                    pen1.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid

                    DL(0) = New Point(wXY(0), zXY(0))
                    DL(1) = New Point(wXY(1), zXY(1))
                    DL(2) = New Point(wXY(2), zXY(2))

                    g.FillPolygon(brush1, DL)
                    g.DrawPolygon(pen1, DL)

                ElseIf SharedState.CadData(i, 10) = 2 Or SharedState.CadData(i, 10) = 6 Then

                    brush1.Dispose()
                    If SharedState.CadData(i, 10) = 2 Then
                        brush1 = New System.Drawing.SolidBrush(System.Drawing.Color.White)
                    Else
                        brush1 = New System.Drawing.SolidBrush(System.Drawing.Color.Black)
                    End If

                    ' Codes 2 and 6 mirror the first case below the point, with the base at
                    ' y−Ykiten−YHeight.
                    wXY(0) = Int(Val(SharedState.CadData(i, 1)) - SharedState.Yhaba)
                    zXY(0) = Int(Val(SharedState.CadData(i, 2)) - SharedState.Ykiten - SharedState.YHeight)
                    wXY(1) = Int(Val(SharedState.CadData(i, 1)) + SharedState.Yhaba)
                    zXY(1) = Int(Val(SharedState.CadData(i, 2)) - SharedState.Ykiten - SharedState.YHeight)
                    wXY(2) = Int(Val(SharedState.CadData(i, 1)))
                    zXY(2) = Int(Val(SharedState.CadData(i, 2)) - SharedState.Ykiten)
                    pen1.Width = 30

                    pen1.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid

                    DL(0) = New Point(wXY(0), zXY(0))
                    DL(1) = New Point(wXY(1), zXY(1))
                    DL(2) = New Point(wXY(2), zXY(2))

                    g.FillPolygon(brush1, DL)
                    g.DrawPolygon(pen1, DL)

                ElseIf SharedState.CadData(i, 10) = 3 Or SharedState.CadData(i, 10) = 7 Then

                    brush1.Dispose()
                    If SharedState.CadData(i, 10) = 3 Then
                        brush1 = New System.Drawing.SolidBrush(System.Drawing.Color.White)
                    Else
                        brush1 = New System.Drawing.SolidBrush(System.Drawing.Color.Black)
                    End If

                    ' Codes 3 and 7 mirror the second case to the left of the point, with the base
                    ' at x−Ykiten−YHeight.
                    wXY(0) = Int(Val(SharedState.CadData(i, 1)) - SharedState.Ykiten - SharedState.YHeight)
                    zXY(0) = Int(Val(SharedState.CadData(i, 2)) - SharedState.Yhaba)
                    wXY(1) = Int(Val(SharedState.CadData(i, 1)) - SharedState.Ykiten - SharedState.YHeight)
                    zXY(1) = Int(Val(SharedState.CadData(i, 2)) + SharedState.Yhaba)
                    wXY(2) = Int(Val(SharedState.CadData(i, 1)) - SharedState.Ykiten)
                    zXY(2) = Int(Val(SharedState.CadData(i, 2)))
                    pen1.Width = 30

                    pen1.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid

                    DL(0) = New Point(wXY(0), zXY(0))
                    DL(1) = New Point(wXY(1), zXY(1))
                    DL(2) = New Point(wXY(2), zXY(2))

                    g.FillPolygon(brush1, DL)
                    g.DrawPolygon(pen1, DL)

                End If
            End If
        Next
        ' This disposes whichever brush the last drawn row created, or the original brush if no
        ' row matched.
        pen1.Dispose()
        brush1.Dispose()
    End Sub


    Private Sub ResetState()
    End Sub


    Private Sub ApplyPanelOffset(ByVal g As System.Drawing.Graphics)

        ' The negative Y factor flips the axis so that world Y increases upward on the page.
        g.ScaleTransform(1 / _scale, -1 / _scale)

        ' Three vertical nudges are possible: +74 when the feed setting is 1, errors exist and
        ' ResetMarker is 1; −46 when only ResetMarker differs; and +33 otherwise.
        If _cachedFeedSetting = 1 And _hasErrors = True Then
            If ResetMarker = 1 Then
                g.TranslateTransform((0 - _canvasWidth) / 2, ((0 - _canvasHeight) / 2 + 74))
            Else
                g.TranslateTransform((0 - _canvasWidth) / 2, ((0 - _canvasHeight) / 2 - 46))
            End If
        Else
            g.TranslateTransform((0 - _canvasWidth) / 2, ((0 - _canvasHeight) / 2 + 33))
        End If

        ' This blocks the UI thread for 100 ms. DoEvents then lets queued window messages run
        ' before the caller continues drawing.
        System.Threading.Thread.Sleep(100)
        Application.DoEvents()

    End Sub

    Private Sub ClearLayout()
    End Sub

    Private Sub CenterView(ByVal g As System.Drawing.Graphics)
        ' This uses the same scale and flip as ApplyPanelOffset, but with one fixed vertical nudge
        ' of −13.
        g.ScaleTransform(1 / _scale, -1 / _scale)
        g.TranslateTransform((0 - _canvasWidth) / 2, ((0 - _canvasHeight) / 2 - 13))

        System.Threading.Thread.Sleep(100)
        Application.DoEvents()
    End Sub


End Class
End Namespace
