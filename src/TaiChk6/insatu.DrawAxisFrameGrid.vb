' Draws a printed axis-frame diagram onto the given Graphics surface. It first draws a header band
' in page coordinates naming the selected axis. It then sets up a centred, scaled, y-up world
' space and draws the outer frame, the centre lines, the horizontal level lines with their labels,
' and numbered grid marks along X. Margins and axis-name fields are read from and written to
' SharedState, and _currentY, _startY, _originX, _originY and _scale are left set on the form. On
' return the Graphics keeps the translation and the (_scale, -_scale) scaling, so anything drawn
' on it afterwards is in these world coordinates.
Imports Microsoft.VisualBasic.CompilerServices
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each text step sets _currentText, measures it with the current font and draws it. Pen1,
    ''' Brush6 and ff are disposed and recreated whenever their colour, size or style changes.
    ''' </summary>
    Private Sub DrawAxisFrameGrid(ByVal g As Graphics)
        Dim gradPoints As Single()
        Dim ff As Font
        Dim fh As Single
        Dim fi, fj As Integer
        Dim yoko, tate As Single
        Dim Pen1 As New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim Brush6 As SolidBrush
        Brush6 = New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
        fh = 9
        ff = New Font(SharedState.InsatuFont, fh, FontStyle.Regular)
        Dim stringFormat As New System.Drawing.StringFormat()
        Dim pointLower As New Drawing.Point(-3000, -3000)
        Dim pointUpper As New Drawing.Point(-1000, -3000)
        Dim pointMiddle As New Drawing.Point(-2500, -500)
        Dim segmentPoints As Drawing.Point() = New Drawing.Point() {pointLower, pointUpper, pointMiddle}

        ' Only indices 1 to 4 are used. The array holds rectangle values in the header, then the
        ' frame extents, then the grid-line coordinates.
        ReDim gradPoints(4)
        '余白
        If _leftOffset <= 5 Then
            ' Header margins: an offset of 5 or less is subtracted from a base of 20 (left) or 15
            ' (top), so _leftOffset 3 gives PLeft 17. Larger offsets fall back to 15 and 10.
            SharedState.PLeft = 20 - _leftOffset

        Else
            SharedState.PLeft = 15
        End If
        If _topOffset <= 5 Then
            SharedState.PTop = 15 - _topOffset

        Else
            SharedState.PTop = 10
        End If
        '軸名作成
        If SharedState.HokokusyoBango = 2 Then
            Pen1.Width = 0.3
            ' The header starts at PTop, or 135 lower when _cachedFeedSetting is 1 and ResetMarker
            ' is 2. _startY keeps that top edge.
            If _cachedFeedSetting = 1 And ResetMarker = 2 Then
                _currentY = SharedState.PTop + 135
                _startY = _currentY

            Else
                _currentY = SharedState.PTop
                _startY = _currentY
            End If
            ' Plain header style: a 160-wide rule above and another 10 below, with 12-point text
            ' between them.
            g.DrawLine(Pen1, SharedState.PLeft, _currentY, SharedState.PLeft + 160, _currentY)
            fh = 12
            ff.Dispose()
            ff = New Font(SharedState.InsatuFont, fh, FontStyle.Regular)
            If SharedState.AxisDisplay = 1 Then
                ' Label choice order: the 任意軸名 menu item, then the デフォルト item, then YAxisLabel.
                ' AxisDisplay 1 works from the Y fields and SinData rows whose column 0 is 2.
                If maincad.任意軸名ToolStripMenuItem.Checked Then
                    If Val(SharedState.YTori) > 0 Then
                        ' Every row 1 to SinCount is checked and the last row whose column 9
                        ' equals Val(YTori) wins. If no row matches, _currentText keeps whatever
                        ' it held before.
                        For fi = 1 To SharedState.SinCount
                            If SharedState.SinData(fi, 0) = 2 And SharedState.SinData(fi, 9) = Val(SharedState.YTori) Then
                                _currentText = Messages.ifn() & SharedState.SinData(fi, 18) & Messages.iwu()
                            End If
                        Next
                    Else
                        _currentText = Messages.iwv()
                    End If
                ElseIf maincad.デフォルトToolStripMenuItem.Checked Then
                    _currentText = Messages.iww() & SharedState.YTori & Messages.iwu()
                Else
                    If SharedState.YAxisLabel = 0 Then
                        _currentText = Messages.iww() & SharedState.YTori & Messages.iwu()

                    ElseIf SharedState.YAxisLabel = 3 Then
                        _currentText = Messages.ifn() & SharedState.YTori & Messages.iwu()
                    Else
                        ' AxisDirection and AxisNameNumber are assigned before JikumeiHenko is
                        ' called, and its result is then read back from JikuNameHen.
                        SharedState.AxisDirection = 2
                        SharedState.AxisNameNumber = SharedState.YTori
                        SharedState.JikumeiHenko()
                        _currentText = SharedState.JikuNameHen
                        _currentText = Messages.ifn() & _currentText & Messages.iwu()
                    End If
                End If

            ElseIf SharedState.AxisDisplay = 2 Then
                ' Mirrors the AxisDisplay 1 branch using the X fields and SinData rows whose
                ' column 0 is 1.
                If maincad.任意軸名ToolStripMenuItem.Checked Then
                    If Val(SharedState.XTori) > 0 Then
                        For fi = 1 To SharedState.SinCount
                            If SharedState.SinData(fi, 0) = 1 And SharedState.SinData(fi, 9) = Val(SharedState.XTori) Then
                                _currentText = Messages.iwx() & SharedState.SinData(fi, 18) & Messages.iwu()
                            End If
                        Next
                    Else
                        _currentText = Messages.iwy()
                    End If
                ElseIf maincad.デフォルトToolStripMenuItem.Checked Then
                    _currentText = Messages.iwx() & SharedState.XTori & Messages.iwu()
                Else
                    If SharedState.XAxisLabel = 0 Then
                        _currentText = Messages.iwx() & SharedState.XTori & Messages.iwu()
                    ElseIf SharedState.XAxisLabel = 3 Then
                        _currentText = Messages.ifn() & SharedState.XTori & Messages.iwu()
                    Else
                        SharedState.AxisDirection = 1
                        SharedState.AxisNameNumber = SharedState.XTori
                        SharedState.JikumeiHenko()
                        _currentText = SharedState.JikuNameHen
                        _currentText = Messages.ifn() & _currentText & Messages.iwu()
                    End If
                End If
            End If
            ' The text is left-aligned 5 units in from PLeft and vertically centred on _currentY +
            ' 5, the middle of the 10-unit row.
            Dim sizeString As System.Drawing.SizeF = g.MeasureString(_currentText, ff, 5000, stringFormat)
            yoko = SharedState.PLeft + 5
            tate = _currentY + 5 - sizeString.Height / 2
            g.DrawString(_currentText, ff, System.Drawing.Brushes.Black, yoko, tate)
            _currentY = _currentY + 10
            g.DrawLine(Pen1, SharedState.PLeft, _currentY, SharedState.PLeft + 160, _currentY)
        Else
            Pen1.Width = 0.3
            If _cachedFeedSetting = 1 And ResetMarker = 2 Then
                _currentY = SharedState.PTop + 135
                _startY = _currentY

            Else
                _currentY = SharedState.PTop
                _startY = _currentY
            End If
            ff.Dispose()
            ' When _cachedFeedSetting is 0, the header is a light-grey filled band 170 wide and 10
            ' high with 16-point text. Otherwise it uses 12-point text with no fill.
            If _cachedFeedSetting = 0 Then
                Brush6.Color = ColorTranslator.FromOle(RGB(208, 208, 208))
                gradPoints(1) = SharedState.PLeft
                gradPoints(2) = _currentY
                gradPoints(3) = 170
                gradPoints(4) = 10
                g.FillRectangle(Brush6, gradPoints(1), gradPoints(2), gradPoints(3), gradPoints(4))
                g.DrawLine(Pen1, SharedState.PLeft, _currentY, SharedState.PLeft + 170, _currentY)
                fh = 16
                ff = New Font(SharedState.InsatuFont, fh, FontStyle.Regular)
            Else
                fh = 12
                ff = New Font(SharedState.InsatuFont, fh, FontStyle.Regular)
            End If

            If SharedState.AxisDisplay = 1 Then
                If maincad.任意軸名ToolStripMenuItem.Checked Then
                    If Val(SharedState.YTori) > 0 Then
                        For fi = 1 To SharedState.SinCount
                            If SharedState.SinData(fi, 0) = 2 And SharedState.SinData(fi, 9) = Val(SharedState.YTori) Then
                                ' This style appends the suffix from Messages.iwp() instead of
                                ' wrapping the name in a prefix and a suffix.
                                _currentText = SharedState.SinData(fi, 18) & Messages.iwp()
                            End If
                        Next
                    Else
                        _currentText = Messages.iwp()
                    End If
                ElseIf maincad.デフォルトToolStripMenuItem.Checked Then
                    _currentText = Messages.iwz() & SharedState.YTori & Messages.iwp()
                Else
                    If SharedState.YAxisLabel = 0 Then
                        _currentText = Messages.iwz() & SharedState.YTori & Messages.iwp()
                    ElseIf SharedState.YAxisLabel = 3 Then
                        _currentText = SharedState.YTori & Messages.iwp()
                    Else
                        SharedState.AxisDirection = 2
                        SharedState.AxisNameNumber = SharedState.YTori
                        SharedState.JikumeiHenko()
                        _currentText = SharedState.JikuNameHen
                        _currentText = _currentText & Messages.iwp()
                    End If
                End If
            ElseIf SharedState.AxisDisplay = 2 Then
                If maincad.任意軸名ToolStripMenuItem.Checked Then
                    If Val(SharedState.XTori) > 0 Then
                        For fi = 1 To SharedState.SinCount
                            If SharedState.SinData(fi, 0) = 1 And SharedState.SinData(fi, 9) = Val(SharedState.XTori) Then
                                _currentText = SharedState.SinData(fi, 18) & Messages.iwp()
                            End If
                        Next
                    Else
                        _currentText = Messages.iwp()
                    End If
                ElseIf maincad.デフォルトToolStripMenuItem.Checked Then
                    _currentText = Messages.ixa() & SharedState.XTori & Messages.iwp()
                Else
                    If SharedState.XAxisLabel = 0 Then
                        _currentText = Messages.ixa() & SharedState.XTori & Messages.iwp()
                    ElseIf SharedState.XAxisLabel = 3 Then
                        _currentText = SharedState.XTori & Messages.iwp()
                    Else
                        SharedState.AxisDirection = 1
                        SharedState.AxisNameNumber = SharedState.XTori
                        SharedState.JikumeiHenko()
                        _currentText = SharedState.JikuNameHen
                        _currentText = _currentText & Messages.iwp()
                    End If
                End If
            End If
            Dim sizeString As System.Drawing.SizeF = g.MeasureString(_currentText, ff, 5000, stringFormat)
            ' The text is centred across the 170-unit band. For example, a measured width of 50
            ' gives yoko = PLeft + 60.
            yoko = SharedState.PLeft + (170 - sizeString.Width) / 2
            tate = _currentY + 5 - sizeString.Height / 2
            g.DrawString(_currentText, ff, System.Drawing.Brushes.Black, yoko, tate)
            _currentY = _currentY + 10
            ' The boxed style closes the band with a bottom rule and two side borders running from
            ' _startY down to the new _currentY.
            If _cachedFeedSetting = 0 Then
                g.DrawLine(Pen1, SharedState.PLeft, _currentY, SharedState.PLeft + 170, _currentY)
                g.DrawLine(Pen1, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
                g.DrawLine(Pen1, SharedState.PLeft + 170, _startY, SharedState.PLeft + 170, _currentY)

            End If
        End If

        '縮小率計算
        _scale = 1
        ' When all four extents lie strictly inside ±9000, the half-width stays 10000 and _scale
        ' stays 1.
        If SharedState.MaxWidthX1(1) > -9000 And SharedState.MaxWidthX2(1) < 9000 And SharedState.MaxWidthY1(1) > -9000 And SharedState.MaxWidthY2(1) < 9000 Then
            _originX = 10000
            _originY = 10000
        Else
            ' Each extent goes through a late-bound Math member named by Messages.idw(). The
            ' largest result minus 9000 becomes the overflow kept in _drawingContext.
            _drawingContext = NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.MaxWidthX1(1)}, Nothing, Nothing, Nothing) - 9000
            If _drawingContext < NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.MaxWidthX2(1)}, Nothing, Nothing, Nothing) - 9000 Then
                _drawingContext = NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.MaxWidthX2(1)}, Nothing, Nothing, Nothing) - 9000
            End If
            If _drawingContext < NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.MaxWidthY1(1)}, Nothing, Nothing, Nothing) - 9000 Then
                _drawingContext = NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.MaxWidthY1(1)}, Nothing, Nothing, Nothing) - 9000
            End If
            If _drawingContext < NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.MaxWidthY2(1)}, Nothing, Nothing, Nothing) - 9000 Then
                _drawingContext = NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.MaxWidthY2(1)}, Nothing, Nothing, Nothing) - 9000
            End If
            ' The overflow is truncated to whole thousands and 1000 is added. For example, an
            ' overflow of 3500 gives 10000 + 3000 + 1000 = 14000 and _scale = 10000 / 14000 ≈
            ' 0.714.
            _originX = 10000 + Fix(_drawingContext / 1000) * 1000 + 1000
            _originY = 10000 + Fix(_drawingContext / 1000) * 1000 + 1000
            _scale = 10000 / _originX

        End If
        If _cachedFeedSetting = 1 Then
            ' _scale is halved when _cachedFeedSetting is 1.
            _scale = _scale / 2
        End If
        ' At full size, 10000 world units map to 85 page units, so the frame half-width of 10000
        ' spans 85.
        _scale = _scale * 0.0085
        If _leftOffset <= 5 Then
            ' The margins are reset to smaller values (5 minus the offset, or 0) for the diagram
            ' area, overwriting the header margins.
            SharedState.PLeft = 5 - _leftOffset

        Else
            SharedState.PLeft = 0
        End If
        If _topOffset <= 5 Then
            SharedState.PTop = 5 - _topOffset

        Else
            SharedState.PTop = 0
        End If

        If _cachedFeedSetting = 1 Then
            If ResetMarker = 1 Then
                ' The origin sits at the horizontal centre of the canvas. Its vertical position is
                ' 50 or 185 below PTop when _cachedFeedSetting is 1 (the 135 difference matches
                ' the header shift), and 90 otherwise.
                g.TranslateTransform(_canvasWidth / 2, 50 + SharedState.PTop)
            Else
                g.TranslateTransform(_canvasWidth / 2, 185 + SharedState.PTop)
            End If
        Else
            g.TranslateTransform(_canvasWidth / 2, 90 + SharedState.PTop)
        End If
        ' The negative Y scale makes positive world Y point up for the lines drawn next.
        g.ScaleTransform(_scale, -_scale)
        System.Threading.Thread.Sleep(100)
        System.Windows.Forms.Application.DoEvents()

        ' The frame spans ±_originX horizontally and runs from Y = -2000 up to Y = 7500.
        gradPoints(1) = _originX
        gradPoints(2) = 2000
        gradPoints(3) = 7500

        Pen1.Dispose()
        If Checkカラー印刷.Checked = True Then
            Pen1 = New Pen(Brushes.Orange)
        Else
            Pen1 = New Pen(Brushes.Black)

        End If
        Pen1.Width = 40
        Pen1.DashStyle = Drawing2D.DashStyle.Solid
        ' The outer frame is drawn with a 40-wide pen, orange when colour printing is checked and
        ' black otherwise.
        g.DrawLine(Pen1, -gradPoints(1), -gradPoints(2), -gradPoints(1), gradPoints(3))
        g.DrawLine(Pen1, gradPoints(1), -gradPoints(2), gradPoints(1), gradPoints(3))
        g.DrawLine(Pen1, -gradPoints(1), -gradPoints(2), gradPoints(1), -gradPoints(2))
        g.DrawLine(Pen1, -gradPoints(1), gradPoints(3), gradPoints(1), gradPoints(3))
        Pen1.Width = 20
        Pen1.DashStyle = Drawing2D.DashStyle.DashDot
        ' The dash-dot centre lines at X = 0 and Y = 0 reuse the frame colour at width 20.
        g.DrawLine(Pen1, 0, -gradPoints(2), 0, gradPoints(3))

        g.DrawLine(Pen1, -gradPoints(1), 0, gradPoints(1), 0)
        Pen1.Dispose()
        Pen1 = New Pen(Brushes.Black)
        Pen1.Width = 20
        Pen1.DashStyle = Drawing2D.DashStyle.Dash
        ' Dashed black level lines are drawn at Y = 500 and 3300, plus 6300 when Kaidate is 1.
        g.DrawLine(Pen1, -gradPoints(1), 500, gradPoints(1), 500)
        g.DrawLine(Pen1, -gradPoints(1), 3300, gradPoints(1), 3300)
        If SharedState.Kaidate = 1 Then
            g.DrawLine(Pen1, -gradPoints(1), 6300, gradPoints(1), 6300)
        End If
        g.ScaleTransform(1, -1)

        ' This font size is in world units, so it scales with _scale: at the full-size factor of
        ' 0.0085, size 1000 renders about 8.5 units tall.
        fh = 1000
        ff.Dispose()
        ' The diagram font is chosen by comparing InsatuFont with Messages.ә(). One of two fixed
        ' font names is used instead of InsatuFont itself.
        If SharedState.InsatuFont = Messages.ә() Then
            ff = New Font(Messages.hqg(), fh, FontStyle.Regular)
        Else
            ff = New Font(Messages.idx(), fh, FontStyle.Regular)
        End If
        Brush6.Dispose()
        If Checkカラー印刷.Checked = True Then
            Brush6 = New SolidBrush(Color.Red)
        Else
            Brush6 = New SolidBrush(Color.Black)
        End If
        ' The heading goes centred below the frame's bottom edge (2000 plus half its height in the
        ' y-down space). It is red when colour printing is checked. If AxisDisplay is neither 1
        ' nor 2, the last header text is drawn again.
        If SharedState.AxisDisplay = 1 Then
            _currentText = Messages.idy()

        ElseIf SharedState.AxisDisplay = 2 Then
            _currentText = Messages.idz()
        End If
        Dim size As SizeF = g.MeasureString(_currentText, ff, 2000, stringFormat)
        Dim positionX As Single
        Dim positionY As Single
        positionX = -size.Width / 2
        positionY = 2000 + size.Height / 2
        g.DrawString(_currentText, ff, Brush6, positionX, positionY)

        ' Labels sit 100 units right of the frame and are vertically centred on their lines: Y = 0
        ' here, then 500, 3300 and 6300 in the y-down space.
        _currentText = Messages.iwq()
        size = g.MeasureString(_currentText, ff, 2000, stringFormat)
        positionX = _originX + 100
        positionY = -size.Height / 2
        g.DrawString(_currentText, ff, Brush6, positionX, positionY)
        Brush6.Dispose()
        Brush6 = New SolidBrush(Color.Black)
        _currentText = Messages.iwr()
        size = g.MeasureString(_currentText, ff, 2000, stringFormat)
        positionX = _originX + 100
        positionY = -500 - size.Height / 2
        g.DrawString(_currentText, ff, Brush6, positionX, positionY)
        ' With Kaidate 0, the Messages.iws() label goes on the 3300 line. With Kaidate 1,
        ' Messages.iwt() takes 3300 and Messages.iws() moves to the 6300 line.
        If SharedState.Kaidate = 0 Then
            _currentText = Messages.iws()
            size = g.MeasureString(_currentText, ff, 2000, stringFormat)
            positionX = _originX + 100
            positionY = -3300 - size.Height / 2
            g.DrawString(_currentText, ff, Brush6, positionX, positionY)
        ElseIf SharedState.Kaidate = 1 Then
            _currentText = Messages.iwt()
            size = g.MeasureString(_currentText, ff, 2000, stringFormat)
            positionX = _originX + 100
            positionY = -3300 - size.Height / 2
            g.DrawString(_currentText, ff, Brush6, positionX, positionY)
            _currentText = Messages.iws()
            size = g.MeasureString(_currentText, ff, 2000, stringFormat)
            positionX = _originX + 100
            positionY = -6300 - size.Height / 2
            g.DrawString(_currentText, ff, Brush6, positionX, positionY)
        End If
        ' Y is flipped back up, so the grid lines in the loop use the same y-up space as the
        ' frame.
        g.ScaleTransform(1, -1)
        Brush6.Dispose()
        Brush6 = New SolidBrush(Color.Black)

        '最大幅頭
        fh = 800
        ff.Dispose()
        If SharedState.InsatuFont = Messages.ә() Then
            ff = New Font(Messages.hqg(), fh, FontStyle.Regular)
        Else
            ff = New Font(Messages.idx(), fh, FontStyle.Regular)
        End If
        ' fj alternates on each step and starts at 1, so the first step only clears it. Labels and
        ' grid lines are therefore drawn on even steps only: with GRID 1000, at 2000, 4000 and so
        ' on.
        fj = 1
        fi = 1
        Do
            '罫線
            yoko = Int(fi * SharedState.GRID)
            ' The loop stops at the first mark beyond the frame half-width. For example, with GRID
            ' 1000 and _originX 10000, step 11 (11000) exits after 10000 was drawn.
            If yoko > _originX Then
                Exit Do
            Else
                If fj = 0 Then
                    fj = 1
                    ' Each label pair is drawn in a temporary y-down space, mirrored at ±yoko just
                    ' below the frame, and the scale is flipped back immediately afterwards.
                    g.ScaleTransform(1, -1)
                    _currentText = yoko
                    size = g.MeasureString(_currentText, ff, 2000, stringFormat)
                    positionX = yoko - size.Width / 2
                    positionY = 2000 + size.Height / 2
                    g.DrawString(_currentText, ff, Brush6, positionX, positionY)
                    _currentText = -yoko
                    size = g.MeasureString(_currentText, ff, 2000, stringFormat)
                    positionX = -yoko - size.Width / 2
                    positionY = 2000 + size.Height / 2
                    g.DrawString(_currentText, ff, Brush6, positionX, positionY)
                    g.ScaleTransform(1, -1)
                    ' Optional dashed grid lines at ±yoko span the full frame height from -2000 to
                    ' 7500.
                    If Checkグリッド印刷.Checked = True Then
                        '罫線

                        Pen1.Dispose()
                        Pen1 = New Pen(Brushes.Black)
                        Pen1.DashStyle = Drawing2D.DashStyle.Dash
                        Pen1.Width = 20
                        gradPoints(1) = 2000
                        gradPoints(2) = 7500
                        gradPoints(3) = yoko
                        g.DrawLine(Pen1, gradPoints(3), -gradPoints(1), gradPoints(3), gradPoints(2))
                        g.DrawLine(Pen1, -gradPoints(3), -gradPoints(1), -gradPoints(3), gradPoints(2))

                    End If
                Else
                    fj = 0
                End If
            End If
            ' If GRID is zero or too small for the marks to pass _originX, the loop still ends
            ' after 100 steps.
            fi = fi + 1
        Loop Until fi > 100
        ' Only the drawing objects are released. The Graphics transform is left in place.
        Pen1.Dispose()
        Brush6.Dispose()
        ff.Dispose()
        stringFormat.Dispose()
    End Sub

End Class
End Namespace
