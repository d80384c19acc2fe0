' Draws the printout's framed plan grid onto a Graphics. It fits a scale to the structure extents
' in SharedState and sets a centred, y-up transform. It then draws the outer frame and centre
' axes, two captions, and the numbered grid along the bottom and right edges. Around each block of
' text the y axis is flipped with ScaleTransform(1, -1) so strings come out upright, then flipped
' back before more lines are drawn.
Imports System.IO.File
Imports System.Drawing.Drawing2D
Imports Microsoft.VisualBasic.PowerPacks
Imports StructuralCalc


Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    Private Sub Reset()
    End Sub

    Private Sub DrawA3PlanGrid(g As Graphics)
        Dim ax, az As Integer, zz As Single
        Dim dxm99 As Object
        Dim pen1 As Pen = New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim bsh As SolidBrush = New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim atr As Single = 9
        Dim fnt As Font = New Font(SharedState.InsatuFont, atr, FontStyle.Regular)
        Dim zx As SizeF
        Dim XXX, YYY As Single
        Dim strfmt As New StringFormat
        Dim ys(4) As Single
        ' Any runtime error from here on resumes at the next statement, so later drawing still
        ' runs with whatever values were already set.
        On Error Resume Next
        _axisScale = 0.000001
        _scale = 1
        ' When every extent lies inside ±13000 by ±8000, the smallest remaining margin fraction is
        ' used. Example: X1=-10000, X2=12000, Y1=-6000, Y2=5000 give 0.2, 0.0667, 0.2 and 0.3, so
        ' dxm99=0.0667, _scale=1.0714, _originX=14000 and _originY≈9333. In both branches _originX
        ' works out to 15000·(1∓dxm99), which leaves 2000 beyond the extent that sets the
        ' fraction.
        If SharedState.MaxWidthX1(1) > -13000 And SharedState.MaxWidthX2(1) < 13000 And SharedState.MaxWidthY1(1) > -8000 And SharedState.MaxWidthY2(1) < 8000 Then
            dxm99 = (13000 - Math.Abs(SharedState.MaxWidthX1(1))) / 15000
            If dxm99 > (13000 - Math.Abs(SharedState.MaxWidthX2(1))) / 15000 Then
                dxm99 = (13000 - Math.Abs(SharedState.MaxWidthX2(1))) / 15000
            End If
            If dxm99 > (8000 - Math.Abs(SharedState.MaxWidthY1(1))) / 10000 Then
                dxm99 = (8000 - Math.Abs(SharedState.MaxWidthY1(1))) / 10000
            End If
            If dxm99 > (8000 - Math.Abs(SharedState.MaxWidthY2(1))) / 10000 Then
                dxm99 = (8000 - Math.Abs(SharedState.MaxWidthY2(1))) / 10000
            End If
            _scale = 1 / (1 - dxm99)
            _originX = 15000 / _scale
            _originY = 10000 / _scale
        Else
            ' With any extent outside that box, the largest overflow fraction is used instead.
            ' Example: X2=20000 gives (20000-13000)/15000=0.4667, so _scale=0.6818 and
            ' _originX=22000.
            dxm99 = (Math.Abs(SharedState.MaxWidthX1(1)) - 13000) / 15000
            If dxm99 < (Math.Abs(SharedState.MaxWidthX2(1)) - 13000) / 15000 Then
                dxm99 = (Math.Abs(SharedState.MaxWidthX2(1)) - 13000) / 15000
            End If
            If dxm99 < (Math.Abs(SharedState.MaxWidthY1(1)) - 8000) / 10000 Then
                dxm99 = (Math.Abs(SharedState.MaxWidthY1(1)) - 8000) / 10000
            End If
            If dxm99 < (Math.Abs(SharedState.MaxWidthY2(1)) - 8000) / 10000 Then
                dxm99 = (Math.Abs(SharedState.MaxWidthY2(1)) - 8000) / 10000
            End If
            _scale = 1 / (1 + dxm99)
            _originX = 15000 / _scale
            _originY = 10000 / _scale
        End If
        ' The fitted ratio is reduced by 0.0115 before it becomes the transform scale. The font
        ' sizes below divide by 1 plus this reduced value.
        _scale = _scale * 0.0115
        ' Model (0,0) is placed at the canvas centre, 13 units lower. The negative y scale makes
        ' positive model y point upward.
        g.TranslateTransform(_canvasWidth / 2, _canvasHeight / 2 + 13)
        g.ScaleTransform(_scale, -_scale)
        System.Threading.Thread.Sleep(100)
        System.Windows.Forms.Application.DoEvents()
        ' With GRIDinsatuCHK set, the method returns after only setting the transform, and g keeps
        ' that transform.
        If SharedState.GRIDinsatuCHK = True Then pen1.Dispose() : bsh.Dispose() : fnt.Dispose() : Exit Sub
        ' ys(1) and ys(2) hold the frame's half-width and half-height, so the frame is symmetric
        ' about the origin.
        ys(1) = _originX
        ys(2) = _originY
        pen1.Dispose()
        ' Both branches draw the same geometry: a 40-wide solid frame and 20-wide dash-dot centre
        ' axes. Only the pen colour differs.
        If Checkカラー印刷.Checked = True Then
            pen1 = New Pen(Brushes.Orange)
            pen1.Width = 40
            pen1.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
            g.DrawLine(pen1, -ys(1), ys(2), -ys(1), -ys(2))
            g.DrawLine(pen1, ys(1), ys(2), ys(1), -ys(2))
            g.DrawLine(pen1, -ys(1), -ys(2), ys(1), -ys(2))
            g.DrawLine(pen1, -ys(1), ys(2), ys(1), ys(2))
            'MINOR
            pen1.Width = 20
            pen1.DashStyle = System.Drawing.Drawing2D.DashStyle.DashDot
            g.DrawLine(pen1, 0, ys(2), 0, -ys(2))
            g.DrawLine(pen1, -ys(1), 0, ys(1), 0)
        Else
            pen1 = New Pen(Brushes.Black)
            pen1.Width = 40
            pen1.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
            g.DrawLine(pen1, -ys(1), ys(2), -ys(1), -ys(2))
            g.DrawLine(pen1, ys(1), ys(2), ys(1), -ys(2))
            g.DrawLine(pen1, -ys(1), -ys(2), ys(1), -ys(2))
            g.DrawLine(pen1, -ys(1), ys(2), ys(1), ys(2))
            'MINOR
            pen1.Width = 20
            pen1.DashStyle = System.Drawing.Drawing2D.DashStyle.DashDot
            g.DrawLine(pen1, 0, ys(2), 0, -ys(2))
            g.DrawLine(pen1, -ys(1), 0, ys(1), 0)
        End If

        bsh.Dispose()
        If Checkカラー印刷.Checked = True Then
            bsh = New SolidBrush(Color.Red)
        Else
            bsh = New SolidBrush(Color.Black)
        End If
        ' This flips y back to pointing down so text is upright. From here, +_originY is the
        ' frame's bottom edge.
        g.ScaleTransform(1, -1)
        ' The size barely changes with _scale, which is small. For example, 900/1.0123≈889, and in
        ' layout mode 1.4 it becomes Fix(635.04)=635.
        atr = 900 / (1 + _scale)
        fnt.Dispose()
        If _layoutMode = 1.4 Then
            atr = Fix(atr / 1.4)
        End If
        If SharedState.InsatuFont = フォント一覧.ﾎｿﾞ Then
            fnt = New Font(フォント一覧.ﾎﾟｯﾌﾟ体, atr, FontStyle.Regular)
        Else
            fnt = New Font(フォント一覧.ｺﾞｼｯｸ体, atr, FontStyle.Regular)
        End If
        _currentText = "魚収録"
        zx = g.MeasureString(_currentText, fnt, 2000, strfmt)
        ' The first caption is centred on PLeft, half a text height below the bottom edge.
        XXX = SharedState.PLeft - (zx.Width / 2)
        YYY = _originY + (zx.Height / 2)
        g.DrawString(_currentText, fnt, bsh, XXX, YYY)
        _currentText = "投手打者"
        zx = g.MeasureString(_currentText, fnt, 2000, strfmt)
        ' The second caption sits 100 units right of the frame, vertically centred on the
        ' horizontal axis.
        XXX = SharedState.PLeft + _originX + 100
        YYY = -zx.Height / 2
        g.DrawString(_currentText, fnt, bsh, XXX, YYY)

        ' Restores y-up for the grid lines. Each label block below flips and restores again.
        g.ScaleTransform(1, -1)
        bsh.Dispose()
        bsh = New SolidBrush(Color.Black)
        atr = 600 / (1 + _scale)
        fnt.Dispose()
        If _layoutMode = 1.4 Then
            atr = Fix(atr / 1.4)
        End If
        If SharedState.InsatuFont = フォント一覧.ﾎｿﾞ Then
            fnt = New Font(フォント一覧.ﾎﾟｯﾌﾟ体, atr, FontStyle.Regular)
        Else
            fnt = New Font(フォント一覧.ｺﾞｼｯｸ体, atr, FontStyle.Regular)
        End If

        ''グリット + 文字
        ax = 1
        ' ax starts at 1, so odd multiples are skipped and only 2·GRID, 4·GRID and so on get
        ' labels and lines. With GRID=1000 and _originX=14000, labels run 2000 to 14000, because
        ' the exit test is strictly greater than.
        For az = 1 To 100
            zz = az * SharedState.GRID
            If zz > _originX Then Exit For
            If ax = 0 Then
                ax = 1
                g.ScaleTransform(1, -1)
                ' The Single converts implicitly to text. The mirrored -zz label goes at the same
                ' height on the left.
                _currentText = zz
                zx = g.MeasureString(_currentText, fnt, 2000, strfmt)
                XXX = SharedState.PLeft + zz - (zx.Width / 2)
                YYY = _originY + (zx.Height / 2)
                g.DrawString(_currentText, fnt, bsh, XXX, YYY)
                _currentText = -zz
                zx = g.MeasureString(_currentText, fnt, 2000, strfmt)
                XXX = SharedState.PLeft - zz - (zx.Width / 2)
                YYY = _originY + (zx.Height / 2)
                g.DrawString(_currentText, fnt, bsh, XXX, YYY)
                g.ScaleTransform(1, -1)
            Else
                ax = 0
                GoTo hop1
            End If
            ' Dashed vertical lines at ±zz span the full frame height. The pen is recreated on
            ' each pass.
            If Checkグリッド印刷.Checked = True Then
                pen1.Dispose()
                pen1 = New Pen(Brushes.Black)
                pen1.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash
                pen1.Width = 20
                ys(1) = _originX
                ys(2) = _originY
                ys(3) = zz
                g.DrawLine(pen1, ys(3), -ys(2), ys(3), ys(2))
                g.DrawLine(pen1, -ys(3), -ys(2), -ys(3), ys(2))
            End If
hop1:
        Next

        ax = 1
        ' The vertical grid uses the same alternation but is bounded by _originY. Its labels sit
        ' right of the frame.
        For az = 1 To 100
            zz = az * SharedState.GRID
            If zz > _originY Then Exit For
            If ax = 0 Then
                ax = 1
                g.ScaleTransform(1, -1)
                _currentText = zz
                zx = g.MeasureString(_currentText, fnt, 2000, strfmt)
                XXX = SharedState.PLeft + _originX + 100
                ' In the flipped text space, YYY=-zz puts the label for +zz above the axis, and
                ' the -zz label below it.
                YYY = -zz - Math.Round(zx.Height / 2, 1)
                g.DrawString(_currentText, fnt, bsh, XXX, YYY)
                _currentText = -zz
                zx = g.MeasureString(_currentText, fnt, 2000, strfmt)
                XXX = SharedState.PLeft + _originX + 100
                YYY = zz - Math.Round(zx.Height / 2, 1)
                g.DrawString(_currentText, fnt, bsh, XXX, YYY)
                g.ScaleTransform(1, -1)
            Else
                ax = 0
                GoTo hop2
            End If
            ' Dashed horizontal lines at ±zz span the full frame width.
            If Checkグリッド印刷.Checked = True Then
                pen1.Dispose()
                pen1 = New Pen(Brushes.Black)
                pen1.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash
                pen1.Width = 20
                ys(1) = _originX
                ys(2) = _originY
                ys(3) = zz
                g.DrawLine(pen1, -ys(1), ys(3), ys(1), ys(3))
                g.DrawLine(pen1, -ys(1), -ys(3), ys(1), -ys(3))
            End If
hop2:
        Next
        ' Releases the last pen, brush and font, whichever branch created them.
        pen1.Dispose()
        bsh.Dispose()
        fnt.Dispose()

    End Sub


End Class
End Namespace
