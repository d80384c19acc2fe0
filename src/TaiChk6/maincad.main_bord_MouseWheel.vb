' Handles the mouse wheel over the drawing board. Shift+wheel pans vertically and Ctrl+wheel pans
' horizontally, each by a tenth of the visible extent; the plain wheel zooms the scale in steps of
' 0.005, kept between 0.01 and 0.08. The view comes from the shared scaleFactor and the
' GentenX/GentenY offsets, which give the model-unit origin haba/haba1; a model point maps to
' pixels as x = (X - haba) * scale and y = (haba1 - Y) * scale. While a shape is being drawn
' (drawFlag), the in-progress points are shifted or rebuilt for the new view, mode by mode, so the
' rubber band stays on the geometry. An accepted step ends with GamenSaihyoji and any
' mode-specific line redraw, while a rejected step undoes its change and exits without redrawing.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.PowerPacks
Imports System.Math
Imports Microsoft.VisualBasic.FileIO
Imports StructuralCalc
Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Modifier keys are read from Control.ModifierKeys when the event fires. Only exactly Shift or
    ''' exactly Control selects a pan; any other combination, including Shift and Control together,
    ''' falls through to zoom.
    ''' </summary>
    Private Sub main_bord_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles main_bord.MouseWheel
        Dim ww, hh As Single
        Dim ew As Integer
        Dim sFact As Double

        ' Keeps the scale from before this step so an out-of-range zoom can be rolled back to it.
        sFact = SharedState.scaleFactor

        '昔の原点をピクセルに変換する
        ww = 0
        hh = 0
        ' Origin of the current view in model units, computed from _scaledWidth and _boardHeight
        ' as left by the previous layout, so at the old scale. For example, a board 800 px wide at
        ' scale 0.02 gives _scaledWidth 40000, and with GentenX 0 haba is -20000, so model X 0
        ' maps to pixel (0 + 20000) * 0.02 = 400, the board's centre.
        Dim haba As Integer = VB.Int((-_scaledWidth) / 2 - _scaledWidth * SharedState.GentenX) '表示する原点
        ' haba1 is the model Y at the top edge; pixel Y grows downward as (haba1 - Y) * scale.
        Dim haba1 As Integer = VB.Int(_boardHeight / 2 + _boardHeight * SharedState.GentenY) '表示する原点
        ' Inverts the pixel mapping with the old scale and origin, turning ptStart into model
        ' coordinates ww, hh; the zoom branch maps them back with the new scale so the start point
        ' stays on the same model point.
        ww = SharedState.ptStart.X / SharedState.scaleFactor + haba
        ' The sign flip matches the downward pixel axis, giving hh = haba1 - ptStart.Y / scale.
        hh = (-SharedState.ptStart.Y) / SharedState.scaleFactor + haba1


        ' The points in mode 35 are divided by the scale before it changes, while a shape is drawn
        ' and the wheel zooms. The zoom branch multiplies them by the new scale, so they keep their
        ' place in the drawing.
        If SharedState.WorkStyle = 35 AndAlso SharedState.drawFlag = True AndAlso Control.ModifierKeys <> Keys.Shift AndAlso Control.ModifierKeys <> Keys.Control Then
            SharedState.ptSakuzu(0).X = SharedState.ptSakuzu(0).X / SharedState.scaleFactor
            SharedState.ptSakuzu(0).Y = SharedState.ptSakuzu(0).Y / SharedState.scaleFactor
            SharedState.ptSakuzu(1).X = SharedState.ptSakuzu(1).X / SharedState.scaleFactor
            SharedState.ptSakuzu(1).Y = SharedState.ptSakuzu(1).Y / SharedState.scaleFactor
            ' SutiNyurokuDataCount decides how many of the four points are live: 2 means only
            ' points 0 and 1, 3 adds point 2, and any other value touches all four. The zoom
            ' branch uses the same test, so both passes cover the same points.
            If SharedState.SutiNyurokuDataCount <> 2 Then
                SharedState.ptSakuzu(2).X = SharedState.ptSakuzu(2).X / SharedState.scaleFactor
                SharedState.ptSakuzu(2).Y = SharedState.ptSakuzu(2).Y / SharedState.scaleFactor
                If SharedState.SutiNyurokuDataCount <> 3 Then
                    SharedState.ptSakuzu(3).X = SharedState.ptSakuzu(3).X / SharedState.scaleFactor
                    SharedState.ptSakuzu(3).Y = SharedState.ptSakuzu(3).Y / SharedState.scaleFactor
                End If
            End If
        End If


        ' A negative Delta is a wheel turn toward the user; it lowers GentenY or GentenX for a
        ' pan, or lowers the scale for a zoom.
        If e.Delta < 0 Then
            If Control.ModifierKeys = Keys.Shift Then

                ' With _boardHeight = Height / scale, lowering GentenY by 0.1 drops haba1 by 0.1 *
                ' _boardHeight model units, which is 0.1 * Height pixels on screen.
                SharedState.GentenY = SharedState.GentenY - 0.1
                _boardHeight = VB.Int(main_bord.Height / SharedState.scaleFactor) '表示するサイズ

                ' Rejects the step if the model Y at the bottom edge, haba1 minus the view height,
                ' would pass -60000; the offset is undone and nothing is redrawn. For example, a
                ' 600 px board at scale 0.01 is 60000 units high, and GentenY -0.6 gives -30000 -
                ' 36000 = -66000, which is rejected.
                If VB.Int(-_boardHeight / 2 + _boardHeight * SharedState.GentenY) < -60000 Then
                    SharedState.GentenY = SharedState.GentenY + 0.1
                    Exit Sub
                End If

                ' Each tracked point moves by the same 0.1 * Height pixels that the origin moved,
                ' so the in-progress drawing keeps its place on the model; this works for client
                ' and screen coordinates alike, since they differ only by a constant offset.
                If SharedState.drawFlag = True Then
                    SharedState.ptStart.Y = SharedState.ptStart.Y - (main_bord.Height * 0.1)
                    _startMarkerPoint.Y = _startMarkerPoint.Y - (main_bord.Height * 0.1)
                    _lineStartPoint.Y = _lineStartPoint.Y - (main_bord.Height * 0.1)
                    _lineEndPoint.Y = _lineEndPoint.Y - (main_bord.Height * 0.1)
                End If

            ElseIf Control.ModifierKeys = Keys.Control Then

                ' Same as the Shift branch along X: lowering GentenX raises haba by 0.1 *
                ' _scaledWidth, which moves every pixel X left by 0.1 * Width.
                SharedState.GentenX = SharedState.GentenX - 0.1
                _scaledWidth = VB.Int(main_bord.Width / SharedState.scaleFactor)

                ' Rejects the step when W / 2 - W * GentenX, with W the visible width in model
                ' units, passes 60000, undoing the offset and leaving without a redraw.
                If VB.Int((_scaledWidth) / 2 - _scaledWidth * SharedState.GentenX) > 60000 Then
                    SharedState.GentenX = SharedState.GentenX + 0.1
                    Exit Sub
                End If

                ' Shifts the tracked points by the pixel amount the origin moved, as in the
                ' vertical case.
                If SharedState.drawFlag = True Then
                    SharedState.ptStart.X = SharedState.ptStart.X - (main_bord.Width * 0.1)
                    _startMarkerPoint.X = _startMarkerPoint.X - (main_bord.Width * 0.1)
                    _lineStartPoint.X = _lineStartPoint.X - (main_bord.Width * 0.1)
                    _lineEndPoint.X = _lineEndPoint.X - (main_bord.Width * 0.1)
                End If
            Else

                ' A step that would fall below 0.01 is undone, so a scale of 0.012 would become
                ' 0.007, be rejected and return to 0.012.
                SharedState.scaleFactor = SharedState.scaleFactor - 0.005F

                If SharedState.scaleFactor < 0.01 Then
                    SharedState.scaleFactor = sFact
                    ' The old scale is put back before RestoreSakuzuScale runs, so that call sees
                    ' the scale the mode-35 points were divided by above.
                    RestoreSakuzuScale()
                    Exit Sub
                End If

                ' The in-progress points are rebuilt only while a shape is being drawn; otherwise
                ' only the redraw at the end follows.
                If SharedState.drawFlag Then

                    ' Recomputes the visible size in model units and the origin for the new scale
                    ' with the same formulas as at the top; these fields are also what the next
                    ' wheel event reads as the old view.
                    _scaledWidth = main_bord.Width
                    _boardHeight = main_bord.Height
                    _scaledWidth = VB.Int(_scaledWidth / SharedState.scaleFactor)
                    _boardHeight = VB.Int(_boardHeight / SharedState.scaleFactor)
                    haba = VB.Int(-_scaledWidth / 2 - _scaledWidth * SharedState.GentenX) '表示する原点
                    haba1 = VB.Int(_boardHeight / 2 + _boardHeight * SharedState.GentenY) '表示する原点

                    ' Mode 7 rebuilds its points from the model coordinates in PointXs/PointYs.
                    ' With Sankaku 0 the start point and marker both sit on point 0; with Sankaku
                    ' 1 the marker stays on point 0 and the rubber band starts from point 1.
                    If SharedState.WorkStyle = 7 Then
                        If SharedState.Sankaku = 0 Then
                            SharedState.ptStart.X = (PointXs(0) - haba) * SharedState.scaleFactor
                            SharedState.ptStart.Y = (haba1 - PointYs(0)) * SharedState.scaleFactor
                            _startMarkerPoint.X = (PointXs(0) - haba) * SharedState.scaleFactor
                            _startMarkerPoint.Y = (haba1 - PointYs(0)) * SharedState.scaleFactor
                            ' _startMarkerPoint is kept in screen coordinates, while ptStart stays
                            ' in board client coordinates.
                            _startMarkerPoint = main_bord.PointToScreen(_startMarkerPoint)
                        ElseIf SharedState.Sankaku = 1 Then
                            _startMarkerPoint.X = (PointXs(0) - haba) * SharedState.scaleFactor
                            _startMarkerPoint.Y = (haba1 - PointYs(0)) * SharedState.scaleFactor
                            _startMarkerPoint = main_bord.PointToScreen(_startMarkerPoint)
                            SharedState.ptStart.X = (PointXs(1) - haba) * SharedState.scaleFactor
                            SharedState.ptStart.Y = (haba1 - PointYs(1)) * SharedState.scaleFactor
                        End If
                    ElseIf SharedState.WorkStyle = 5 Or SharedState.WorkStyle = 6 Then

                        ' Modes 5 and 6 rebuild ptSakuzu as segment pairs: segment ew fills
                        ' indices 2ew-2 and 2ew-1, so ew 2 fills 2 and 3. Values come from the
                        ' SavedCadData strings through Val, are taken relative to XStart/YStart
                        ' rather than the view origin, are scaled, and have Y negated for the
                        ' downward pixel axis.
                        If SharedState.WorkSentakuSyile = 0 Or SharedState.WorkSentakuSyile = 6 Then
                            ' SutiNyurokuData(16) of 0 gives four segments, filling indices 0 to
                            ' 7; any other value gives three, filling indices 0 to 5.
                            If SharedState.SutiNyurokuData(16) = 0 Then ' R
                                For ew = 1 To 4
                                    SharedState.ptSakuzu(ew * 2 - 2).X = VB.Int((Val(SavedCadData(ew, 1)) - XStart) * SharedState.scaleFactor)
                                    SharedState.ptSakuzu(ew * 2 - 2).Y = -VB.Int((Val(SavedCadData(ew, 2)) - YStart) * SharedState.scaleFactor)
                                    SharedState.ptSakuzu(ew * 2 - 1).X = VB.Int((Val(SavedCadData(ew, 3)) - XStart) * SharedState.scaleFactor)
                                    SharedState.ptSakuzu(ew * 2 - 1).Y = -VB.Int((Val(SavedCadData(ew, 4)) - YStart) * SharedState.scaleFactor)
                                Next
                            Else
                                For ew = 1 To 3
                                    SharedState.ptSakuzu(ew * 2 - 2).X = VB.Int((Val(SavedCadData(ew, 1)) - XStart) * SharedState.scaleFactor)
                                    SharedState.ptSakuzu(ew * 2 - 2).Y = -VB.Int((Val(SavedCadData(ew, 2)) - YStart) * SharedState.scaleFactor)
                                    SharedState.ptSakuzu(ew * 2 - 1).X = VB.Int((Val(SavedCadData(ew, 3)) - XStart) * SharedState.scaleFactor)
                                    SharedState.ptSakuzu(ew * 2 - 1).Y = -VB.Int((Val(SavedCadData(ew, 4)) - YStart) * SharedState.scaleFactor)
                                Next
                            End If
                        Else
                            ' Other selections use _pendingLineCount segments; a count of 0 or
                            ' less runs the loop no times and leaves ptSakuzu as it was.
                            For ew = 1 To _pendingLineCount
                                SharedState.ptSakuzu(ew * 2 - 2).X = VB.Int((Val(SavedCadData(ew, 1)) - XStart) * SharedState.scaleFactor)
                                SharedState.ptSakuzu(ew * 2 - 2).Y = -VB.Int((Val(SavedCadData(ew, 2)) - YStart) * SharedState.scaleFactor)
                                SharedState.ptSakuzu(ew * 2 - 1).X = VB.Int((Val(SavedCadData(ew, 3)) - XStart) * SharedState.scaleFactor)
                                SharedState.ptSakuzu(ew * 2 - 1).Y = -VB.Int((Val(SavedCadData(ew, 4)) - YStart) * SharedState.scaleFactor)
                            Next
                        End If
                        ' The start point is remapped from its model position ww, hh into the new
                        ' view.
                        SharedState.ptStart.X = (ww - haba) * SharedState.scaleFactor
                        SharedState.ptStart.Y = (haba1 - hh) * SharedState.scaleFactor
                    ElseIf SharedState.WorkStyle = 18 Then
                        ' Mode 18 re-projects both ends of CadData row _hitIndex, with columns 1
                        ' and 2 as the start and 3 and 4 as the end, then converts each end to
                        ' screen coordinates.
                        _lineStartPoint.X = VB.Int((Val(SharedState.CadData(_hitIndex, 1)) - haba) * SharedState.scaleFactor)
                        _lineStartPoint.Y = VB.Int((haba1 - Val(SharedState.CadData(_hitIndex, 2))) * SharedState.scaleFactor)
                        _lineStartPoint = main_bord.PointToScreen(_lineStartPoint)

                        _lineEndPoint.X = VB.Int((Val(SharedState.CadData(_hitIndex, 3)) - haba) * SharedState.scaleFactor)
                        _lineEndPoint.Y = VB.Int((haba1 - Val(SharedState.CadData(_hitIndex, 4))) * SharedState.scaleFactor)
                        _lineEndPoint = main_bord.PointToScreen(_lineEndPoint)

                    ElseIf SharedState.WorkStyle = 31 Then '勾配の始点表示
                        ' Mode 31 puts the marker on TakakuX/TakakuY entry 1, in screen
                        ' coordinates, and the rubber-band start on entry TakakuCount - 1, in
                        ' client coordinates.
                        _startMarkerPoint.X = (SharedState.TakakuX(1) - haba) * SharedState.scaleFactor
                        _startMarkerPoint.Y = (haba1 - SharedState.TakakuY(1)) * SharedState.scaleFactor
                        _startMarkerPoint = main_bord.PointToScreen(_startMarkerPoint)
                        SharedState.ptStart.X = (SharedState.TakakuX(SharedState.TakakuCount - 1) - haba) * SharedState.scaleFactor
                        SharedState.ptStart.Y = (haba1 - SharedState.TakakuY(SharedState.TakakuCount - 1)) * SharedState.scaleFactor
                    ElseIf SharedState.WorkStyle = 35 Then
                        ' Second half of the mode-35 pass: points divided by the old scale before
                        ' the branch are multiplied by the new one. A point at 40 px with the
                        ' scale going from 0.02 to 0.015 becomes 2000, then 30 px.
                        SharedState.ptSakuzu(0).X = SharedState.ptSakuzu(0).X * SharedState.scaleFactor
                        SharedState.ptSakuzu(0).Y = SharedState.ptSakuzu(0).Y * SharedState.scaleFactor
                        SharedState.ptSakuzu(1).X = SharedState.ptSakuzu(1).X * SharedState.scaleFactor
                        SharedState.ptSakuzu(1).Y = SharedState.ptSakuzu(1).Y * SharedState.scaleFactor
                        If SharedState.SutiNyurokuDataCount <> 2 Then
                            SharedState.ptSakuzu(2).X = SharedState.ptSakuzu(2).X * SharedState.scaleFactor
                            SharedState.ptSakuzu(2).Y = SharedState.ptSakuzu(2).Y * SharedState.scaleFactor
                            If SharedState.SutiNyurokuDataCount <> 3 Then
                                SharedState.ptSakuzu(3).X = SharedState.ptSakuzu(3).X * SharedState.scaleFactor
                                SharedState.ptSakuzu(3).Y = SharedState.ptSakuzu(3).Y * SharedState.scaleFactor
                            End If
                        End If
                    Else
                        ' Any other mode only needs its start point remapped from the model
                        ' coordinates captured before the zoom.
                        SharedState.ptStart.X = (ww - haba) * SharedState.scaleFactor
                        SharedState.ptStart.Y = (haba1 - hh) * SharedState.scaleFactor
                    End If
                End If
            End If
        Else 'UPの処理
            If Control.ModifierKeys = Keys.Shift Then

                SharedState.GentenY = SharedState.GentenY + 0.1
                _boardHeight = VB.Int(main_bord.Height / SharedState.scaleFactor) '表示するサイズ

                ' Rejects the step when haba1, the model Y at the top edge, would pass 60000.
                If VB.Int(_boardHeight / 2 + _boardHeight * SharedState.GentenY) > 60000 Then
                    SharedState.GentenY = SharedState.GentenY - 0.1
                    Exit Sub
                End If


                ' Moves the tracked points down the screen by the pixel amount the origin moved.
                If SharedState.drawFlag = True Then
                    SharedState.ptStart.Y = SharedState.ptStart.Y + (main_bord.Height * 0.1)
                    _startMarkerPoint.Y = _startMarkerPoint.Y + (main_bord.Height * 0.1)
                    _lineStartPoint.Y = _lineStartPoint.Y + (main_bord.Height * 0.1)
                    _lineEndPoint.Y = _lineEndPoint.Y + (main_bord.Height * 0.1)
                End If

            ElseIf Control.ModifierKeys = Keys.Control Then

                SharedState.GentenX = SharedState.GentenX + 0.1

                _scaledWidth = VB.Int(main_bord.Width / SharedState.scaleFactor)
                ' Rejects the step when haba, the model X at the left edge, would fall below
                ' -60000.
                If VB.Int((-_scaledWidth) / 2 - _scaledWidth * SharedState.GentenX) < -60000 Then
                    SharedState.GentenX = SharedState.GentenX - 0.1
                    Exit Sub
                End If
                If SharedState.drawFlag = True Then
                    SharedState.ptStart.X = SharedState.ptStart.X + (main_bord.Width * 0.1)
                    _startMarkerPoint.X = _startMarkerPoint.X + (main_bord.Width * 0.1)
                    _lineStartPoint.X = _lineStartPoint.X + (main_bord.Width * 0.1)
                    _lineEndPoint.X = _lineEndPoint.X + (main_bord.Width * 0.1)
                End If

            Else

                SharedState.scaleFactor = SharedState.scaleFactor + 0.005F
                ' The upper scale limit is 0.08, and a step past it is undone the same way as at
                ' the lower limit.
                If SharedState.scaleFactor > 0.08 Then
                    SharedState.scaleFactor = sFact
                    RestoreSakuzuScale()
                    Exit Sub
                End If
                ' This rebuild repeats the zoom-out one, applied with the larger scale.
                If SharedState.drawFlag Then
                    _scaledWidth = main_bord.Width
                    _boardHeight = main_bord.Height
                    _scaledWidth = VB.Int(_scaledWidth / SharedState.scaleFactor)
                    _boardHeight = VB.Int(_boardHeight / SharedState.scaleFactor)
                    haba = VB.Int(-_scaledWidth / 2 - _scaledWidth * SharedState.GentenX) '表示する原点
                    haba1 = VB.Int(_boardHeight / 2 + _boardHeight * SharedState.GentenY) '表示する原点

                    If SharedState.WorkStyle = 7 Then
                        If SharedState.Sankaku = 0 Then
                            SharedState.ptStart.X = (PointXs(0) - haba) * SharedState.scaleFactor
                            SharedState.ptStart.Y = (haba1 - PointYs(0)) * SharedState.scaleFactor
                            _startMarkerPoint.X = (PointXs(0) - haba) * SharedState.scaleFactor
                            _startMarkerPoint.Y = (haba1 - PointYs(0)) * SharedState.scaleFactor
                            _startMarkerPoint = main_bord.PointToScreen(_startMarkerPoint)
                        ElseIf SharedState.Sankaku = 1 Then
                            _startMarkerPoint.X = (PointXs(0) - haba) * SharedState.scaleFactor
                            _startMarkerPoint.Y = (haba1 - PointYs(0)) * SharedState.scaleFactor
                            _startMarkerPoint = main_bord.PointToScreen(_startMarkerPoint)
                            SharedState.ptStart.X = (PointXs(1) - haba) * SharedState.scaleFactor
                            SharedState.ptStart.Y = (haba1 - PointYs(1)) * SharedState.scaleFactor
                        End If
                    ElseIf SharedState.WorkStyle = 5 Or SharedState.WorkStyle = 6 Then

                        If SharedState.WorkSentakuSyile = 0 Or SharedState.WorkSentakuSyile = 6 Then
                            If SharedState.SutiNyurokuData(16) = 0 Then ' R
                                For ew = 1 To 4
                                    SharedState.ptSakuzu(ew * 2 - 2).X = VB.Int((Val(SavedCadData(ew, 1)) - XStart) * SharedState.scaleFactor)
                                    SharedState.ptSakuzu(ew * 2 - 2).Y = -VB.Int((Val(SavedCadData(ew, 2)) - YStart) * SharedState.scaleFactor)
                                    SharedState.ptSakuzu(ew * 2 - 1).X = VB.Int((Val(SavedCadData(ew, 3)) - XStart) * SharedState.scaleFactor)
                                    SharedState.ptSakuzu(ew * 2 - 1).Y = -VB.Int((Val(SavedCadData(ew, 4)) - YStart) * SharedState.scaleFactor)
                                Next
                            Else
                                For ew = 1 To 3
                                    SharedState.ptSakuzu(ew * 2 - 2).X = VB.Int((Val(SavedCadData(ew, 1)) - XStart) * SharedState.scaleFactor)
                                    SharedState.ptSakuzu(ew * 2 - 2).Y = -VB.Int((Val(SavedCadData(ew, 2)) - YStart) * SharedState.scaleFactor)
                                    SharedState.ptSakuzu(ew * 2 - 1).X = VB.Int((Val(SavedCadData(ew, 3)) - XStart) * SharedState.scaleFactor)
                                    SharedState.ptSakuzu(ew * 2 - 1).Y = -VB.Int((Val(SavedCadData(ew, 4)) - YStart) * SharedState.scaleFactor)
                                Next
                            End If
                        Else
                            For ew = 1 To _pendingLineCount
                                SharedState.ptSakuzu(ew * 2 - 2).X = VB.Int((Val(SavedCadData(ew, 1)) - XStart) * SharedState.scaleFactor)
                                SharedState.ptSakuzu(ew * 2 - 2).Y = -VB.Int((Val(SavedCadData(ew, 2)) - YStart) * SharedState.scaleFactor)
                                SharedState.ptSakuzu(ew * 2 - 1).X = VB.Int((Val(SavedCadData(ew, 3)) - XStart) * SharedState.scaleFactor)
                                SharedState.ptSakuzu(ew * 2 - 1).Y = -VB.Int((Val(SavedCadData(ew, 4)) - YStart) * SharedState.scaleFactor)
                            Next
                        End If
                        SharedState.ptStart.X = (ww - haba) * SharedState.scaleFactor
                        SharedState.ptStart.Y = (haba1 - hh) * SharedState.scaleFactor

                    ElseIf SharedState.WorkStyle = 18 Then
                        _lineStartPoint.X = VB.Int((Val(SharedState.CadData(_hitIndex, 1)) - haba) * SharedState.scaleFactor)
                        _lineStartPoint.Y = VB.Int((haba1 - Val(SharedState.CadData(_hitIndex, 2))) * SharedState.scaleFactor)
                        _lineStartPoint = main_bord.PointToScreen(_lineStartPoint)

                        _lineEndPoint.X = VB.Int((Val(SharedState.CadData(_hitIndex, 3)) - haba) * SharedState.scaleFactor)
                        _lineEndPoint.Y = VB.Int((haba1 - Val(SharedState.CadData(_hitIndex, 4))) * SharedState.scaleFactor)
                        _lineEndPoint = main_bord.PointToScreen(_lineEndPoint)

                    ElseIf SharedState.WorkStyle = 31 Then
                        _startMarkerPoint.X = (SharedState.TakakuX(1) - haba) * SharedState.scaleFactor
                        _startMarkerPoint.Y = (haba1 - SharedState.TakakuY(1)) * SharedState.scaleFactor
                        _startMarkerPoint = main_bord.PointToScreen(_startMarkerPoint)
                        SharedState.ptStart.X = (SharedState.TakakuX(SharedState.TakakuCount - 1) - haba) * SharedState.scaleFactor
                        SharedState.ptStart.Y = (haba1 - SharedState.TakakuY(SharedState.TakakuCount - 1)) * SharedState.scaleFactor
                    ElseIf SharedState.WorkStyle = 35 Then
                        SharedState.ptSakuzu(0).X = SharedState.ptSakuzu(0).X * SharedState.scaleFactor
                        SharedState.ptSakuzu(0).Y = SharedState.ptSakuzu(0).Y * SharedState.scaleFactor
                        SharedState.ptSakuzu(1).X = SharedState.ptSakuzu(1).X * SharedState.scaleFactor
                        SharedState.ptSakuzu(1).Y = SharedState.ptSakuzu(1).Y * SharedState.scaleFactor
                        If SharedState.SutiNyurokuDataCount <> 2 Then
                            SharedState.ptSakuzu(2).X = SharedState.ptSakuzu(2).X * SharedState.scaleFactor
                            SharedState.ptSakuzu(2).Y = SharedState.ptSakuzu(2).Y * SharedState.scaleFactor
                            If SharedState.SutiNyurokuDataCount <> 3 Then
                                SharedState.ptSakuzu(3).X = SharedState.ptSakuzu(3).X * SharedState.scaleFactor
                                SharedState.ptSakuzu(3).Y = SharedState.ptSakuzu(3).Y * SharedState.scaleFactor
                            End If
                        End If
                    Else
                        SharedState.ptStart.X = (ww - haba) * SharedState.scaleFactor
                        SharedState.ptStart.Y = (haba1 - hh) * SharedState.scaleFactor
                    End If
                End If
            End If
        End If
        ' ptEnd is reset on every step that gets this far, pans included, so no end point from
        ' before the view change carries into the redraw.
        SharedState.ptEnd.X = -500000
        SharedState.ptEnd.Y = -500000
        ' The redraw comes after all points are updated; the early Exit Sub paths skip it, so a
        ' rejected step leaves the screen as it was.
        Call GamenSaihyoji()
        ' After the board redraw, modes 21, 22 and 31 also get DrawTakakuLines, and mode 7 with
        ' Sankaku 1 gets DrawSelectionLine.
        If SharedState.WorkStyle = 21 Or
            SharedState.WorkStyle = 22 Or
            SharedState.WorkStyle = 31 Then
            DrawTakakuLines()

        ElseIf SharedState.WorkStyle = 7 Then
            If SharedState.Sankaku = 1 Then
                DrawSelectionLine()
            End If
        End If
        ' Restores the default cursor once the step has finished.
        Cursor.Current = Cursors.Default
        Exit Sub


    End Sub

End Class
End Namespace
