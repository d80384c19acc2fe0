' Draws a printed plan frame onto a Graphics surface. It sizes a square half-frame from the shared
' extents and sets millimetre page units with a centred, y-up world transform. It then draws the
' border, the centre axes, two axis captions, and numbered ticks along each axis with optional
' dashed grid lines. The transform is flipped to y-down around every text draw and flipped back
' afterwards, so each ScaleTransform(1, -1) must stay paired. _originX, _originY and _scale are
' written here as shared form state; ResetLayout returns at once.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    Private Sub DrawPlot(ByVal g As System.Drawing.Graphics)
        Dim pn0 As New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim Fbr As New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim FontSize As Single = 9.0#
        Dim Font1 As System.Drawing.Font = New System.Drawing.Font(SharedState.InsatuFont, FontSize, System.Drawing.FontStyle.Regular)
        Dim sf As New System.Drawing.StringFormat()
        Dim p(4) As Single
        Dim a As Single
        Dim i As Integer, k As Integer
        Dim sz As SizeF
        Dim xx As Single
        Dim yy As Single
        ' Any failing call is skipped and the next statement runs, so a bad font or value never
        ' stops the page and errors pass silently.
        On Error Resume Next
        g.PageUnit = System.Drawing.GraphicsUnit.Millimeter
        _scale = 1
        ' When the extents stay inside ±9000 on all four sides, the default half-frame of 10000 is
        ' kept at full scale.
        If SharedState.MaxWidthX1(1) > -9000 And SharedState.MaxWidthX2(1) < 9000 And SharedState.MaxWidthY1(1) > -9000 And SharedState.MaxWidthY2(1) < 9000 Then
            _originX = 10000
            _originY = 10000
        Else
            ' Takes the largest of the four rounded extents minus 9000, the lower extents X1 and
            ' Y1 negated first, so -12400 counts as 12400. For example, 12400 gives 3400, which
            ' rounds down to 3000, so the half-frame is 14000 and the scale is 10000/14000 ≈ 0.714.
            _drawingContext = -Math.Round(SharedState.MaxWidthX1(1)) - 9000
            If _drawingContext < Math.Round(SharedState.MaxWidthX2(1)) - 9000 Then _drawingContext = Math.Round(SharedState.MaxWidthX2(1)) - 9000
            If _drawingContext < -Math.Round(SharedState.MaxWidthY1(1)) - 9000 Then _drawingContext = -Math.Round(SharedState.MaxWidthY1(1)) - 9000
            If _drawingContext < Math.Round(SharedState.MaxWidthY2(1)) - 9000 Then _drawingContext = Math.Round(SharedState.MaxWidthY2(1)) - 9000
            _originX = 10000 + (Fix(_drawingContext / 1000) * 1000) + 1000
            _originY = 10000 + (Fix(_drawingContext / 1000) * 1000) + 1000
            _scale = 10000 / _originX
        End If

        ' The 0.0085 factor maps world units to millimetres. At scale 1 the 10000 half-frame spans
        ' 85 mm, so the frame is 170 mm square. When the feed setting is 1 and _hasErrors is set,
        ' the scale is halved first and the frame becomes 85 mm square.
        If _cachedFeedSetting = 1 And _hasErrors Then _scale = _scale / 2

        _scale = _scale * 0.0085

        ' Centres the origin on the canvas, shifted vertically by a mode-dependent number of
        ' millimetres, and negates Y so positive world Y points up the page.
        If _cachedFeedSetting = 1 And _hasErrors Then
            If ResetMarker = 1 Then
                g.TranslateTransform(_canvasWidth / 2, (_canvasHeight / 2) - 74)
                g.ScaleTransform(_scale, -_scale)
            Else
                g.TranslateTransform(_canvasWidth / 2, (_canvasHeight / 2) + 46)
                g.ScaleTransform(_scale, -_scale)
            End If
        Else
            g.TranslateTransform(_canvasWidth / 2, (_canvasHeight / 2) - 28)
            g.ScaleTransform(_scale, -_scale)
        End If
        System.Threading.Thread.Sleep(100)
        System.Windows.Forms.Application.DoEvents()
        ' Int truncates the half-frame to whole world units for the border corners.
        p(1) = Int(_originX)
        p(2) = Int(_originY)
        ' The border is drawn at pen width 40 and the centre axes dash-dot at width 20; colour
        ' printing changes only the pen colour, to orange.
        If Checkカラー印刷.Checked = True Then
            pn0 = New System.Drawing.Pen(Brushes.Orange)
            pn0.Width = 40
            pn0.DashStyle = Drawing2D.DashStyle.Solid
            g.DrawLine(pn0, -p(1), p(2), -p(1), -p(2))
            g.DrawLine(pn0, p(1), p(2), p(1), -p(2))
            g.DrawLine(pn0, -p(1), -p(2), p(1), -p(2))
            g.DrawLine(pn0, -p(1), p(2), p(1), p(2))
            pn0.Width = 20
            pn0.DashStyle = Drawing2D.DashStyle.DashDot
            g.DrawLine(pn0, 0, p(2), 0, -p(2))
            g.DrawLine(pn0, -p(1), 0, p(1), 0)
        Else
            pn0 = New System.Drawing.Pen(Brushes.Black)

            pn0.Width = 40
            pn0.DashStyle = Drawing2D.DashStyle.Solid
            g.DrawLine(pn0, -p(1), p(2), -p(1), -p(2))
            g.DrawLine(pn0, p(1), p(2), p(1), -p(2))
            g.DrawLine(pn0, -p(1), -p(2), p(1), -p(2))
            g.DrawLine(pn0, -p(1), p(2), p(1), p(2))
            pn0.Width = 20
            pn0.DashStyle = Drawing2D.DashStyle.DashDot
            g.DrawLine(pn0, 0, p(2), 0, -p(2))
            g.DrawLine(pn0, -p(1), 0, p(1), 0)
        End If
        If Checkカラー印刷.Checked = True Then
            Fbr = New System.Drawing.SolidBrush(System.Drawing.Color.Red)
        Else
            Fbr = New System.Drawing.SolidBrush(System.Drawing.Color.Black)
        End If
        ' Flips to y-down so text is not mirrored; in these coordinates positive Y lies below the
        ' centre.
        g.ScaleTransform(1, -1)
        ' The font size shrinks slightly as the scale grows; at scale 0.0085 it is 900/1.0085 ≈
        ' 892.
        FontSize = 900 / (1 + _scale)
        If SharedState.InsatuFont = "SPAN" Then
            Font1 = New System.Drawing.Font("ESPAN", FontSize, System.Drawing.FontStyle.Regular)
        Else
            Font1 = New System.Drawing.Font("ARLEQIN", FontSize, System.Drawing.FontStyle.Regular)
        End If
        _currentText = "ARLEQIN - 1500B"
        sz = g.MeasureString(_currentText, Font1, 2000, sf)
        ' The first caption is centred on x = PLeft just below the bottom border; the second sits
        ' 100 units right of the right border, centred on the horizontal axis.
        xx = SharedState.PLeft - sz.Width / 2
        yy = _originY + sz.Height / 2
        g.DrawString(_currentText, Font1, Fbr, xx, yy)
        _currentText = "ARLEQIN - 1500A"
        sz = g.MeasureString(_currentText, Font1, 2000, sf)
        xx = SharedState.PLeft + _originX + 100
        yy = -sz.Height / 2
        g.DrawString(_currentText, Font1, Fbr, xx, yy)

        ' Returns to y-up before the tick loops, which flip again only around their own text.
        g.ScaleTransform(1, -1)
        Fbr = New System.Drawing.SolidBrush(System.Drawing.Color.Black)
        FontSize = 600 / (1 + _scale)
        If SharedState.InsatuFont = "SPAN" Then
            Font1 = New System.Drawing.Font("ESPAN", FontSize, System.Drawing.FontStyle.Regular)
        Else
            Font1 = New System.Drawing.Font("ARLEQIN", FontSize, System.Drawing.FontStyle.Regular)
        End If


        ' k toggles on every step, and when it is 1 the GoTo skips both the labels and the grid
        ' line, so only even multiples of GRID are marked. With GRID 1000 and _originX 10000,
        ' marks fall at 2000, 4000 and so on up to 10000; then i = 11 gives 11000, which ends the
        ' loop.
        k = 1
        i = 1
        Do
            a = Int(i * SharedState.GRID)
            If a > _originX Then Exit Do
            If k = 0 Then
                k = 1
                g.ScaleTransform(1, -1)
                ' Each tick gets a positive label right of centre and a negated one to the left,
                ' both below the bottom border.
                _currentText = a
                sz = g.MeasureString(_currentText, Font1, 2000, sf)
                xx = SharedState.PLeft + a - sz.Width / 2
                yy = _originY + sz.Height / 2
                g.DrawString(_currentText, Font1, Fbr, xx, yy)

                _currentText = -a
                sz = g.MeasureString(_currentText, Font1, 2000, sf)
                xx = SharedState.PLeft - a - sz.Width / 2
                yy = _originY + sz.Height / 2
                g.DrawString(_currentText, Font1, Fbr, xx, yy)
                g.ScaleTransform(1, -1)

            Else
                k = 0
                GoTo 120
            End If
            ' Draws dashed vertical lines at ±a spanning the frame's full height; the pen is
            ' disposed on each pass.
            If Checkグリッド印刷.Checked = True Then
                pn0 = New System.Drawing.Pen(Brushes.Black)
                pn0.DashStyle = Drawing2D.DashStyle.Dash
                pn0.Width = 20
                p(1) = _originX
                p(2) = _originY
                p(3) = a
                g.DrawLine(pn0, p(3), -p(2), p(3), p(2))
                g.DrawLine(pn0, -p(3), -p(2), -p(3), p(2))
                pn0.Dispose()

            End If
120:
            i = i + 1
            ' The cap of 100 steps bounds the loop even when GRID is zero or so small that a never
            ' passes the frame edge.
            If i > 100 Then Exit Do
        Loop

        ' Uses the same every-second-step marking for the vertical axis, bounded by _originY
        ' instead.
        k = 1
        i = 1
        Do
            a = Int(i * SharedState.GRID)
            If a > _originY Then Exit Do

            If k = 0 Then
                k = 1
                g.ScaleTransform(1, -1)
                _currentText = a
                sz = g.MeasureString(_currentText, Font1, 2000, sf)
                ' Labels sit 100 units right of the right border. Using -a in y-down coordinates
                ' puts the label for +a at height a, and the negated label mirrors it below the
                ' axis.
                xx = SharedState.PLeft + _originX + 100
                yy = -a - sz.Height / 2
                g.DrawString(_currentText, Font1, Fbr, xx, yy)

                _currentText = -a
                sz = g.MeasureString(_currentText, Font1, 2000, sf)
                xx = SharedState.PLeft + _originX + 100
                yy = a - sz.Height / 2
                g.DrawString(_currentText, Font1, Fbr, xx, yy)
                g.ScaleTransform(1, -1)

            Else
                k = 0
                GoTo 150
            End If
            If Checkグリッド印刷.Checked = True Then
                pn0 = New System.Drawing.Pen(Brushes.Black)
                pn0.DashStyle = Drawing2D.DashStyle.Dash
                pn0.Width = 20
                p(1) = _originX
                p(2) = _originY
                p(3) = a
                ' Draws dashed horizontal lines at ±a across the frame's full width.
                g.DrawLine(pn0, -p(1), p(3), p(1), p(3))
                g.DrawLine(pn0, -p(1), -p(3), p(1), -p(3))
                pn0.Dispose()

            End If

150:
            i = i + 1
            If i > 100 Then Exit Do
        Loop
    End Sub
    ''' <summary>
    ''' Returns immediately, so calling it has no effect.
    ''' </summary>
    Private Sub ResetLayout()
        Exit Sub
    End Sub
End Class
End Namespace
