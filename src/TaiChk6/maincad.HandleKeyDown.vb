' Handles key presses on the drawing board. Arrow keys pan the view by a tenth of the board.
' PageDown and PageUp step the scale by 0.005, and Home resets both scale and origin. Escape and
' F1 to F7 drive toolbar and input-mode controls. Pan and zoom change shared view state in
' SharedState (scaleFactor, GentenX, GentenY) together with the form's _scaledWidth and
' _boardHeight, which hold the board size in drawing units. While a shape is in progress, the
' pixel anchors kept for it (ptStart, _dragOrigin, _markerStart, _markerEnd, ptSakuzu) are shifted
' or re-projected so they stay on the same drawing points. Only view changes that pass their
' limits reach the redraw through GamenSaihyoji, and RestoreSakuzuScale undoes the mode 35
' pre-division when a zoom step is refused.
Imports Microsoft.VisualBasic.PowerPacks
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits Form

    Private Sub HandleKeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles main_bord.KeyDown

        ' Holds the scale from before this key. PageDown and PageUp put it back when the new scale
        ' would leave the range 0.01 to 0.08.
        Dim dblscaleFactor As Double
        dblscaleFactor = SharedState.scaleFactor

        Dim disX As Single
        Dim disY As Single
        Dim min_x As Integer
        Dim max_y As Integer

        disX = 0
        disY = 0

        ' These are the drawing-unit coordinates of the board's left edge and top edge under the
        ' view as it stands. X grows to the right and Y grows upward, so pixel column px maps to
        ' px / scale + min_x and pixel row py maps to max_y - py / scale.
        min_x = Int(-_scaledWidth / 2 - _scaledWidth * SharedState.GentenX)
        max_y = Int(_boardHeight / 2 + _boardHeight * SharedState.GentenY)

        ' disX and disY are ptStart in drawing units, taken before any branch changes the view, so
        ' the zoom branches can map the same drawing point back to pixels. Example: a width of 800
        ' px at scale 0.02 with GentenX 0 gives _scaledWidth 40000 and min_x -20000. ptStart.X 500
        ' then gives disX 5000. After a zoom to 0.025, min_x is -16000 and ptStart.X becomes (5000
        ' + 16000) * 0.025 = 525.
        disX = SharedState.ptStart.X / SharedState.scaleFactor + min_x
        disY = -SharedState.ptStart.Y / SharedState.scaleFactor + max_y

        ' In mode 35, while a shape is drawn and a zoom key is pressed, the ptSakuzu offsets are
        ' divided by the old scale here. The PageDown, PageUp and Home branches then multiply them
        ' by the new scale, so their length in drawing units stays fixed across a zoom.
        ' SutiNyurokuDataCount 2 touches points 0 and 1, 3 touches points 0 to 2, and any other
        ' value touches points 0 to 3.
        If SharedState.WorkStyle = 35 AndAlso SharedState.drawFlag = True AndAlso (e.KeyCode = Keys.PageDown OrElse e.KeyCode = Keys.PageUp OrElse e.KeyCode = Keys.Home) Then
            ' 作図データの拡大率を求める
            SharedState.ptSakuzu(0).X = SharedState.ptSakuzu(0).X / SharedState.scaleFactor
            SharedState.ptSakuzu(0).Y = SharedState.ptSakuzu(0).Y / SharedState.scaleFactor
            SharedState.ptSakuzu(1).X = SharedState.ptSakuzu(1).X / SharedState.scaleFactor
            SharedState.ptSakuzu(1).Y = SharedState.ptSakuzu(1).Y / SharedState.scaleFactor
            If SharedState.SutiNyurokuDataCount <> 2 Then
                SharedState.ptSakuzu(2).X = SharedState.ptSakuzu(2).X / SharedState.scaleFactor
                SharedState.ptSakuzu(2).Y = SharedState.ptSakuzu(2).Y / SharedState.scaleFactor
                If SharedState.SutiNyurokuDataCount <> 3 Then
                    SharedState.ptSakuzu(3).X = SharedState.ptSakuzu(3).X / SharedState.scaleFactor
                    SharedState.ptSakuzu(3).Y = SharedState.ptSakuzu(3).Y / SharedState.scaleFactor
                End If
            End If
        End If

        ' Every case that changes no view ends in Exit Sub, so only pan and zoom steps that pass
        ' their limit checks fall through to the redraw after End Select.
        Select Case e.KeyCode
            Case Keys.Up ' 上方向キー
                ' Up and Down do nothing while AxisDisplay is nonzero; Left and Right have no such
                ' check.
                If SharedState.AxisDisplay <> 0 Then Exit Sub ' ←■■■■■■■■■■■ｏｆｆモードはつかんで引っ張らないように！
                ' IdoKakuninCHK flips the direction of every pan and zoom key. Here True raises
                ' GentenY, which lifts the top edge so larger Y values come into view; False
                ' lowers it.
                If SharedState.IdoKakuninCHK = True Then
                    'Y軸の最大値60000を表示できる用に座標を下方向にスクロールする
                    SharedState.GentenY += 0.1
                    ' _boardHeight is refreshed from the pixel height before the limit test, so
                    ' the test uses the current scale. Example: 600 px at scale 0.02 is about
                    ' 30000 units. GentenY 1.5 puts the top edge at 15000 + 45000 = 60000, which
                    ' passes, while 1.6 gives 63000 and is undone.
                    _boardHeight = Int(main_bord.Height / SharedState.scaleFactor)
                    ' On refusal GentenY is put back and the handler leaves before any anchor
                    ' moves or any redraw happens.
                    If Int(_boardHeight / 2 + _boardHeight * SharedState.GentenY) > 60000 Then SharedState.GentenY -= 0.1 : Exit Sub
                    ' A GentenY step of 0.1 moves the view by 0.1 * _boardHeight drawing units,
                    ' which is 0.1 * main_bord.Height pixels. Each anchor is shifted by that many
                    ' pixels so it stays on its drawing point. The shift is the same whether the
                    ' anchor is held in board or screen coordinates.
                    If SharedState.drawFlag = True Then
                        Dim y As Integer
                        y = main_bord.Height
                        SharedState.ptStart.Y += y * 0.1
                        _dragOrigin.Y += y * 0.1
                        _markerStart.Y += y * 0.1
                        _markerEnd.Y += y * 0.1
                    End If
                Else
                    ' This is the opposite step: GentenY falls and the bottom edge, -_boardHeight
                    ' / 2 + _boardHeight * GentenY, may not drop below -60000.
                    SharedState.GentenY -= 0.1
                    _boardHeight = Int(main_bord.Height / SharedState.scaleFactor)
                    If Int(-_boardHeight / 2 + _boardHeight * SharedState.GentenY) < -60000 Then SharedState.GentenY += 0.1 : Exit Sub
                    If SharedState.drawFlag = True Then
                        Dim y As Integer
                        y = main_bord.Height
                        ' The content moves up on the board, so the anchors' pixel Y values fall
                        ' by the same tenth of the board height.
                        SharedState.ptStart.Y -= y * 0.1
                        _dragOrigin.Y -= y * 0.1
                        _markerStart.Y -= y * 0.1
                        _markerEnd.Y -= y * 0.1
                    End If
                End If
            Case Keys.Down
                If SharedState.AxisDisplay <> 0 Then Exit Sub ' ←■■■■■■■■■■■ｏｆｆモードはつかんで引っ張らないように！
                ' Down mirrors Up with the directions swapped. Here the True setting lowers
                ' GentenY and checks the bottom edge against -60000.
                If SharedState.IdoKakuninCHK = True Then
                    'Y軸の最低値-60000を表示できる用に座標を上方向にスクロールする
                    SharedState.GentenY -= 0.1
                    _boardHeight = Int(main_bord.Height / SharedState.scaleFactor)
                    If Int(-_boardHeight / 2 + _boardHeight * SharedState.GentenY) < -60000 Then SharedState.GentenY += 0.1 : Exit Sub
                    If SharedState.drawFlag = True Then
                        Dim y As Integer
                        y = main_bord.Height
                        SharedState.ptStart.Y -= y * 0.1
                        _dragOrigin.Y -= y * 0.1
                        _markerStart.Y -= y * 0.1
                        _markerEnd.Y -= y * 0.1
                    End If
                Else
                    ' With the False setting GentenY rises and the top edge is held to 60000, as
                    ' in Up's True branch.
                    SharedState.GentenY += 0.1
                    _boardHeight = Int(main_bord.Height / SharedState.scaleFactor)
                    If Int(_boardHeight / 2 + _boardHeight * SharedState.GentenY) > 60000 Then SharedState.GentenY -= 0.1 : Exit Sub
                    If SharedState.drawFlag = True Then
                        Dim y As Integer
                        y = main_bord.Height
                        SharedState.ptStart.Y += y * 0.1
                        _dragOrigin.Y += y * 0.1
                        _markerStart.Y += y * 0.1
                        _markerEnd.Y += y * 0.1
                    End If
                End If
            Case Keys.Left
                ' Raising GentenX lowers min_x, so the left edge moves toward smaller X values and
                ' the content slides right. The anchors therefore move right by a tenth of the
                ' board width.
                If SharedState.IdoKakuninCHK = True Then
                    SharedState.GentenX += 0.1
                    _scaledWidth = Int(main_bord.Width / SharedState.scaleFactor)
                    ' The left edge, -_scaledWidth / 2 - _scaledWidth * GentenX, must stay at or
                    ' above -60000. Example: 40000 units wide with GentenX 1.0 gives -60000, which
                    ' passes, while 1.1 gives -64000 and is undone.
                    If Int(-_scaledWidth / 2 - _scaledWidth * SharedState.GentenX) < -60000 Then SharedState.GentenX -= 0.1 : Exit Sub
                    If SharedState.drawFlag = True Then
                        Dim x As Integer
                        x = main_bord.Width
                        SharedState.ptStart.X += x * 0.1
                        _dragOrigin.X += x * 0.1
                        _markerStart.X += x * 0.1
                        _markerEnd.X += x * 0.1
                    End If
                Else
                    ' Lowering GentenX raises the right edge, _scaledWidth / 2 - _scaledWidth *
                    ' GentenX, which may not exceed 60000. The content slides left, so the anchors
                    ' move left.
                    SharedState.GentenX -= 0.1
                    _scaledWidth = Int(main_bord.Width / SharedState.scaleFactor)
                    If Int(_scaledWidth / 2 - _scaledWidth * SharedState.GentenX) > 60000 Then SharedState.GentenX += 0.1 : Exit Sub
                    If SharedState.drawFlag = True Then
                        Dim x As Integer
                        x = main_bord.Width
                        SharedState.ptStart.X -= x * 0.1
                        _dragOrigin.X -= x * 0.1
                        _markerStart.X -= x * 0.1
                        _markerEnd.X -= x * 0.1
                    End If
                End If
            Case Keys.Right
                ' Right is Left with the two IdoKakuninCHK branches swapped, and it uses the same
                ' two edge limits.
                If SharedState.IdoKakuninCHK = True Then
                    SharedState.GentenX -= 0.1
                    _scaledWidth = Int(main_bord.Width / SharedState.scaleFactor)
                    If Int(_scaledWidth / 2 - _scaledWidth * SharedState.GentenX) > 60000 Then SharedState.GentenX += 0.1 : Exit Sub
                    If SharedState.drawFlag = True Then
                        Dim x As Integer
                        x = main_bord.Width
                        SharedState.ptStart.X -= x * 0.1
                        _dragOrigin.X -= x * 0.1
                        _markerStart.X -= x * 0.1
                        _markerEnd.X -= x * 0.1
                    End If
                Else
                    SharedState.GentenX += 0.1
                    _scaledWidth = Int(main_bord.Width / SharedState.scaleFactor)
                    ' This branch checks the left edge against -60000, like Left's True branch.
                    If Int(-_scaledWidth / 2 - _scaledWidth * SharedState.GentenX) < -60000 Then SharedState.GentenX -= 0.1 : Exit Sub
                    If SharedState.drawFlag = True Then
                        Dim x As Integer
                        x = main_bord.Width
                        SharedState.ptStart.X += x * 0.1
                        _dragOrigin.X += x * 0.1
                        _markerStart.X += x * 0.1
                        _markerEnd.X += x * 0.1
                    End If
                End If
            Case Keys.PageDown ' Page  Downキー　画面を縮小
                ' Each zoom step changes scaleFactor by 0.005, and IdoKakuninCHK decides whether
                ' PageDown shrinks or enlarges. Example: 0.012 - 0.005 = 0.007 is below 0.01, so
                ' the saved 0.012 comes back.
                If SharedState.IdoKakuninCHK = True Then
                    SharedState.scaleFactor -= 0.005F
                    ' A refused step restores the old scale and calls RestoreSakuzuScale to undo
                    ' the mode 35 division made before the Select, then leaves without a redraw.
                    ' Without that call the offsets would stay divided.
                    If SharedState.scaleFactor < 0.01 Then SharedState.scaleFactor = dblscaleFactor : RestoreSakuzuScale() : Exit Sub
                Else
                    SharedState.scaleFactor += 0.005F
                    If SharedState.scaleFactor > 0.08 Then SharedState.scaleFactor = dblscaleFactor : RestoreSakuzuScale() : Exit Sub
                End If

                ' With no shape in progress only the scale changes here, and the redraw follows.
                If SharedState.drawFlag = True Then ' 図形が表示されている時にははつかむことができるから
                    ' Board size and edges are rebuilt for the new scale. GentenX and GentenY are
                    ' fractions of the board size, so the centre, at -_scaledWidth * GentenX in X,
                    ' stays put across the zoom only when they are 0.
                    _scaledWidth = main_bord.Width
                    _boardHeight = main_bord.Height

                    _scaledWidth = Int(_scaledWidth / SharedState.scaleFactor)
                    _boardHeight = Int(_boardHeight / SharedState.scaleFactor)

                    min_x = Int(-_scaledWidth / 2 - _scaledWidth * SharedState.GentenX)
                    max_y = Int(_boardHeight / 2 + _boardHeight * SharedState.GentenY)

                    ' Mode 7 keeps its points in PointXs and PointYs in drawing units. Sankaku 0
                    ' puts ptStart and _dragOrigin on point 0, and Sankaku 1 puts _dragOrigin on
                    ' point 0 and ptStart on point 1. Any other Sankaku value leaves both
                    ' unchanged.
                    If SharedState.WorkStyle = 7 Then
                        If SharedState.Sankaku = 0 Then
                            SharedState.ptStart.X = (PointXs(0) - min_x) * SharedState.scaleFactor
                            SharedState.ptStart.Y = (max_y - PointYs(0)) * SharedState.scaleFactor

                            _dragOrigin.X = (PointXs(0) - min_x) * SharedState.scaleFactor
                            _dragOrigin.Y = (max_y - PointYs(0)) * SharedState.scaleFactor
                            ' _dragOrigin is kept in screen coordinates while ptStart stays
                            ' relative to the board, so only _dragOrigin passes through
                            ' PointToScreen.
                            _dragOrigin = main_bord.PointToScreen(_dragOrigin)

                        ElseIf SharedState.Sankaku = 1 Then
                            _dragOrigin.X = (PointXs(0) - min_x) * SharedState.scaleFactor
                            _dragOrigin.Y = (max_y - PointYs(0)) * SharedState.scaleFactor
                            _dragOrigin = main_bord.PointToScreen(_dragOrigin)

                            SharedState.ptStart.X = (PointXs(1) - min_x) * SharedState.scaleFactor
                            SharedState.ptStart.Y = (max_y - PointYs(1)) * SharedState.scaleFactor

                        End If
                    ElseIf SharedState.WorkStyle = 5 Or SharedState.WorkStyle = 6 Then
                        '数値入力法

                        If SharedState.WorkSentakuSyile = 0 Or SharedState.WorkSentakuSyile = 6 Then
                            ' When SutiNyurokuData(16) is 0, four rows fill ptSakuzu slots 0 to 7;
                            ' otherwise three rows fill slots 0 to 5.
                            If SharedState.SutiNyurokuData(16) = 0 Then ' 開始座標がグリッドから取得している
                                ' 作図データの拡大率を求める
                                For n = 1 To 4
                                    ' Each SavedCadData row n holds a line's start in columns 1
                                    ' and 2 and its end in columns 3 and 4 as text. Val parses
                                    ' them, XStart and YStart are subtracted, and the result is
                                    ' scaled into slots 2n-2 and 2n-1. Y is negated because pixel
                                    ' Y grows downward. Example: start X 1500 with XStart 1000 at
                                    ' scale 0.02 gives 10.
                                    SharedState.ptSakuzu(n * 2 - 2).X = Int((Val(SavedCadData(n, 1)) - XStart) * SharedState.scaleFactor)
                                    SharedState.ptSakuzu(n * 2 - 2).Y = -Int((Val(SavedCadData(n, 2)) - YStart) * SharedState.scaleFactor)
                                    SharedState.ptSakuzu(n * 2 - 1).X = Int((Val(SavedCadData(n, 3)) - XStart) * SharedState.scaleFactor)
                                    SharedState.ptSakuzu(n * 2 - 1).Y = -Int((Val(SavedCadData(n, 4)) - YStart) * SharedState.scaleFactor)
                                Next
                            Else
                                For n = 1 To 3 ' 3回
                                    SharedState.ptSakuzu(n * 2 - 2).X = Int((Val(SavedCadData(n, 1)) - XStart) * SharedState.scaleFactor)
                                    SharedState.ptSakuzu(n * 2 - 2).Y = -Int((Val(SavedCadData(n, 2)) - YStart) * SharedState.scaleFactor)
                                    SharedState.ptSakuzu(n * 2 - 1).X = Int((Val(SavedCadData(n, 3)) - XStart) * SharedState.scaleFactor)
                                    SharedState.ptSakuzu(n * 2 - 1).Y = -Int((Val(SavedCadData(n, 4)) - YStart) * SharedState.scaleFactor)
                                Next
                            End If
                        Else
                            ' Other WorkSentakuSyile values rebuild _pendingLineCount rows; a
                            ' count of 0 or less rebuilds none.
                            For n = 1 To _pendingLineCount
                                SharedState.ptSakuzu(n * 2 - 2).X = Int((Val(SavedCadData(n, 1)) - XStart) * SharedState.scaleFactor)
                                SharedState.ptSakuzu(n * 2 - 2).Y = -Int((Val(SavedCadData(n, 2)) - YStart) * SharedState.scaleFactor)
                                SharedState.ptSakuzu(n * 2 - 1).X = Int((Val(SavedCadData(n, 3)) - XStart) * SharedState.scaleFactor)
                                SharedState.ptSakuzu(n * 2 - 1).Y = -Int((Val(SavedCadData(n, 4)) - YStart) * SharedState.scaleFactor)
                            Next
                        End If
                        ' After the rebuild, ptStart is re-projected from disX and disY as in the
                        ' final Else branch.
                        SharedState.ptStart.X = (disX - min_x) * SharedState.scaleFactor
                        SharedState.ptStart.Y = (max_y - disY) * SharedState.scaleFactor
                    ElseIf SharedState.WorkStyle = 18 Then
                        ' Mode 18 places the two markers on the ends of CadData row _hitIndex,
                        ' then converts them to screen coordinates as with _dragOrigin.
                        _markerStart.X = Int((Val(SharedState.CadData(_hitIndex, 1)) - min_x) * SharedState.scaleFactor)
                        _markerStart.Y = Int((max_y - Val(SharedState.CadData(_hitIndex, 2))) * SharedState.scaleFactor)
                        _markerStart = main_bord.PointToScreen(_markerStart)
                        _markerEnd.X = Int((Val(SharedState.CadData(_hitIndex, 3)) - min_x) * SharedState.scaleFactor)
                        _markerEnd.Y = Int((max_y - Val(SharedState.CadData(_hitIndex, 4))) * SharedState.scaleFactor)
                        _markerEnd = main_bord.PointToScreen(_markerEnd)

                    ElseIf SharedState.WorkStyle = 31 Then

                        ' In mode 31, _dragOrigin goes to Takaku point 1 and ptStart to point
                        ' TakakuCount - 1. With TakakuCount 2, both land on point 1.
                        _dragOrigin.X = (SharedState.TakakuX(1) - min_x) * SharedState.scaleFactor
                        _dragOrigin.Y = (max_y - SharedState.TakakuY(1)) * SharedState.scaleFactor
                        _dragOrigin = main_bord.PointToScreen(_dragOrigin)

                        SharedState.ptStart.X = (SharedState.TakakuX(SharedState.TakakuCount - 1) - min_x) * SharedState.scaleFactor
                        SharedState.ptStart.Y = (max_y - SharedState.TakakuY(SharedState.TakakuCount - 1)) * SharedState.scaleFactor
                    ElseIf SharedState.WorkStyle = 35 Then
                        ' 作図データの拡大率を求める
                        SharedState.ptSakuzu(0).X = SharedState.ptSakuzu(0).X * SharedState.scaleFactor
                        ' These multiplications pair with the division before the Select and keep
                        ' each offset's length in drawing units. Example: 300 px at 0.02 becomes
                        ' 15000, then 375 px at 0.025.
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
                        ' マニュアル入力を使用している時、（数値入力では座標全体が移動するため）
                        SharedState.ptStart.X = (disX - min_x) * SharedState.scaleFactor
                        ' Other modes only re-project ptStart from disX and disY; _dragOrigin and
                        ' the markers keep their old values.
                        SharedState.ptStart.Y = (max_y - disY) * SharedState.scaleFactor
                    End If
                End If
            Case Keys.PageUp
                ' PageUp reverses PageDown. With IdoKakuninCHK True it enlarges toward the 0.08
                ' ceiling; otherwise it shrinks toward the 0.01 floor.
                If SharedState.IdoKakuninCHK = True Then
                    SharedState.scaleFactor += 0.005F
                    ' As in PageDown, the saved scale returns and the mode 35 offsets are
                    ' multiplied back before leaving.
                    If SharedState.scaleFactor > 0.08 Then SharedState.scaleFactor = dblscaleFactor : RestoreSakuzuScale() : Exit Sub
                Else
                    SharedState.scaleFactor -= 0.005F
                    If SharedState.scaleFactor < 0.01 Then SharedState.scaleFactor = dblscaleFactor : RestoreSakuzuScale() : Exit Sub
                End If

                ' The re-projection below matches PageDown's mode for mode, using the scale just
                ' set.
                If SharedState.drawFlag = True Then
                    _scaledWidth = main_bord.Width
                    _boardHeight = main_bord.Height

                    _scaledWidth = Int(_scaledWidth / SharedState.scaleFactor)
                    _boardHeight = Int(_boardHeight / SharedState.scaleFactor)

                    min_x = Int(-_scaledWidth / 2 - _scaledWidth * SharedState.GentenX)
                    max_y = Int(_boardHeight / 2 + _boardHeight * SharedState.GentenY)

                    If SharedState.WorkStyle = 7 Then
                        If SharedState.Sankaku = 0 Then
                            SharedState.ptStart.X = (PointXs(0) - min_x) * SharedState.scaleFactor
                            SharedState.ptStart.Y = (max_y - PointYs(0)) * SharedState.scaleFactor

                            _dragOrigin.X = (PointXs(0) - min_x) * SharedState.scaleFactor
                            _dragOrigin.Y = (max_y - PointYs(0)) * SharedState.scaleFactor
                            _dragOrigin = main_bord.PointToScreen(_dragOrigin)

                        ElseIf SharedState.Sankaku = 1 Then

                            _dragOrigin.X = (PointXs(0) - min_x) * SharedState.scaleFactor
                            _dragOrigin.Y = (max_y - PointYs(0)) * SharedState.scaleFactor
                            _dragOrigin = main_bord.PointToScreen(_dragOrigin)

                            SharedState.ptStart.X = (PointXs(1) - min_x) * SharedState.scaleFactor
                            SharedState.ptStart.Y = (max_y - PointYs(1)) * SharedState.scaleFactor

                        End If
                    ElseIf SharedState.WorkStyle = 5 Or SharedState.WorkStyle = 6 Then
                        '数値入力法

                        If SharedState.WorkSentakuSyile = 0 Or SharedState.WorkSentakuSyile = 6 Then
                            If SharedState.SutiNyurokuData(16) = 0 Then ' 開始座標がグリッドから取得している
                                ' 作図データの拡大率を求める
                                For n = 1 To 4
                                    SharedState.ptSakuzu(n * 2 - 2).X = Int((Val(SavedCadData(n, 1)) - XStart) * SharedState.scaleFactor)
                                    SharedState.ptSakuzu(n * 2 - 2).Y = -Int((Val(SavedCadData(n, 2)) - YStart) * SharedState.scaleFactor)
                                    SharedState.ptSakuzu(n * 2 - 1).X = Int((Val(SavedCadData(n, 3)) - XStart) * SharedState.scaleFactor)
                                    SharedState.ptSakuzu(n * 2 - 1).Y = -Int((Val(SavedCadData(n, 4)) - YStart) * SharedState.scaleFactor)
                                Next
                            Else
                                For n = 1 To 3 ' 3回
                                    SharedState.ptSakuzu(n * 2 - 2).X = Int((Val(SavedCadData(n, 1)) - XStart) * SharedState.scaleFactor)
                                    SharedState.ptSakuzu(n * 2 - 2).Y = -Int((Val(SavedCadData(n, 2)) - YStart) * SharedState.scaleFactor)
                                    SharedState.ptSakuzu(n * 2 - 1).X = Int((Val(SavedCadData(n, 3)) - XStart) * SharedState.scaleFactor)
                                    SharedState.ptSakuzu(n * 2 - 1).Y = -Int((Val(SavedCadData(n, 4)) - YStart) * SharedState.scaleFactor)
                                Next
                            End If
                        Else
                            For n = 1 To _pendingLineCount
                                SharedState.ptSakuzu(n * 2 - 2).X = Int((Val(SavedCadData(n, 1)) - XStart) * SharedState.scaleFactor)
                                SharedState.ptSakuzu(n * 2 - 2).Y = -Int((Val(SavedCadData(n, 2)) - YStart) * SharedState.scaleFactor)
                                SharedState.ptSakuzu(n * 2 - 1).X = Int((Val(SavedCadData(n, 3)) - XStart) * SharedState.scaleFactor)
                                SharedState.ptSakuzu(n * 2 - 1).Y = -Int((Val(SavedCadData(n, 4)) - YStart) * SharedState.scaleFactor)
                            Next
                        End If

                        SharedState.ptStart.X = (disX - min_x) * SharedState.scaleFactor
                        SharedState.ptStart.Y = (max_y - disY) * SharedState.scaleFactor
                    ElseIf SharedState.WorkStyle = 18 Then
                        _markerStart.X = Int((Val(SharedState.CadData(_hitIndex, 1)) - min_x) * SharedState.scaleFactor)
                        _markerStart.Y = Int((max_y - Val(SharedState.CadData(_hitIndex, 2))) * SharedState.scaleFactor)
                        _markerStart = main_bord.PointToScreen(_markerStart)
                        _markerEnd.X = Int((Val(SharedState.CadData(_hitIndex, 3)) - min_x) * SharedState.scaleFactor)
                        _markerEnd.Y = Int((max_y - Val(SharedState.CadData(_hitIndex, 4))) * SharedState.scaleFactor)
                        _markerEnd = main_bord.PointToScreen(_markerEnd)

                    ElseIf SharedState.WorkStyle = 31 Then

                        _dragOrigin.X = (SharedState.TakakuX(1) - min_x) * SharedState.scaleFactor
                        _dragOrigin.Y = (max_y - SharedState.TakakuY(1)) * SharedState.scaleFactor
                        _dragOrigin = main_bord.PointToScreen(_dragOrigin)

                        SharedState.ptStart.X = (SharedState.TakakuX(SharedState.TakakuCount - 1) - min_x) * SharedState.scaleFactor
                        SharedState.ptStart.Y = (max_y - SharedState.TakakuY(SharedState.TakakuCount - 1)) * SharedState.scaleFactor
                    ElseIf SharedState.WorkStyle = 35 Then
                        ' 作図データの拡大率を求める
                        SharedState.ptSakuzu(0).X = SharedState.ptSakuzu(0).X * SharedState.scaleFactor
                        ' This is the second half of the mode 35 rescale begun before the Select,
                        ' applied with the PageUp scale.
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
                        ' マニュアル入力を使用している時、（数値入力では座標全体が移動するため）
                        SharedState.ptStart.X = (disX - min_x) * SharedState.scaleFactor
                        SharedState.ptStart.Y = (max_y - disY) * SharedState.scaleFactor
                    End If
                End If
            Case Keys.Home    ' Homeキー　画面を標準倍率で座標中心に表示
                ' Home ignores IdoKakuninCHK and the 0.01 to 0.08 limits. The scale comes from
                ' HyojunBairitu (3 gives 3 * 0.005 + 0.023 = 0.038), and both origin shifts return
                ' to 0.
                SharedState.scaleFactor = SharedState.HyojunBairitu * 0.005 + 0.023
                SharedState.GentenX = 0
                SharedState.GentenY = 0

                If SharedState.drawFlag = True Then ' 図形が表示されている時ははつかむことができるから
                    _scaledWidth = main_bord.Width
                    _boardHeight = main_bord.Height

                    _scaledWidth = Int(_scaledWidth / SharedState.scaleFactor)
                    _boardHeight = Int(_boardHeight / SharedState.scaleFactor)

                    ' With GentenX and GentenY at 0, min_x is -_scaledWidth / 2 and max_y is
                    ' _boardHeight / 2, so drawing point 0,0 sits at the board centre.
                    min_x = Int(-_scaledWidth / 2 - _scaledWidth * SharedState.GentenX)
                    max_y = Int(_boardHeight / 2 + _boardHeight * SharedState.GentenY)

                    If SharedState.WorkStyle = 7 Then
                        If SharedState.Sankaku = 0 Then
                            SharedState.ptStart.X = (PointXs(0) - min_x) * SharedState.scaleFactor
                            SharedState.ptStart.Y = (max_y - PointYs(0)) * SharedState.scaleFactor

                            _dragOrigin.X = (PointXs(0) - min_x) * SharedState.scaleFactor
                            _dragOrigin.Y = (max_y - PointYs(0)) * SharedState.scaleFactor
                            _dragOrigin = main_bord.PointToScreen(_dragOrigin)

                        ElseIf SharedState.Sankaku = 1 Then

                            _dragOrigin.X = (PointXs(0) - min_x) * SharedState.scaleFactor
                            _dragOrigin.Y = (max_y - PointYs(0)) * SharedState.scaleFactor
                            _dragOrigin = main_bord.PointToScreen(_dragOrigin)

                            SharedState.ptStart.X = (PointXs(1) - min_x) * SharedState.scaleFactor
                            SharedState.ptStart.Y = (max_y - PointYs(1)) * SharedState.scaleFactor

                        End If
                    ElseIf SharedState.WorkStyle = 5 Or SharedState.WorkStyle = 6 Then
                        '数値入力法

                        If SharedState.WorkSentakuSyile = 0 Or SharedState.WorkSentakuSyile = 6 Then
                            If SharedState.SutiNyurokuData(16) = 0 Then ' 開始座標がグリッドから取得している
                                ' 作図データの拡大率を求める
                                For n = 1 To 4
                                    SharedState.ptSakuzu(n * 2 - 2).X = Int((Val(SavedCadData(n, 1)) - XStart) * SharedState.scaleFactor)
                                    SharedState.ptSakuzu(n * 2 - 2).Y = -Int((Val(SavedCadData(n, 2)) - YStart) * SharedState.scaleFactor)
                                    SharedState.ptSakuzu(n * 2 - 1).X = Int((Val(SavedCadData(n, 3)) - XStart) * SharedState.scaleFactor)
                                    SharedState.ptSakuzu(n * 2 - 1).Y = -Int((Val(SavedCadData(n, 4)) - YStart) * SharedState.scaleFactor)
                                Next
                            Else
                                For n = 1 To 3 ' 3回
                                    SharedState.ptSakuzu(n * 2 - 2).X = Int((Val(SavedCadData(n, 1)) - XStart) * SharedState.scaleFactor)
                                    SharedState.ptSakuzu(n * 2 - 2).Y = -Int((Val(SavedCadData(n, 2)) - YStart) * SharedState.scaleFactor)
                                    SharedState.ptSakuzu(n * 2 - 1).X = Int((Val(SavedCadData(n, 3)) - XStart) * SharedState.scaleFactor)
                                    SharedState.ptSakuzu(n * 2 - 1).Y = -Int((Val(SavedCadData(n, 4)) - YStart) * SharedState.scaleFactor)
                                Next
                            End If
                        Else
                            For n = 1 To _pendingLineCount
                                SharedState.ptSakuzu(n * 2 - 2).X = Int((Val(SavedCadData(n, 1)) - XStart) * SharedState.scaleFactor)
                                SharedState.ptSakuzu(n * 2 - 2).Y = -Int((Val(SavedCadData(n, 2)) - YStart) * SharedState.scaleFactor)
                                SharedState.ptSakuzu(n * 2 - 1).X = Int((Val(SavedCadData(n, 3)) - XStart) * SharedState.scaleFactor)
                                SharedState.ptSakuzu(n * 2 - 1).Y = -Int((Val(SavedCadData(n, 4)) - YStart) * SharedState.scaleFactor)
                            Next
                        End If

                        ' disX and disY were taken under the old origin and scale, so ptStart
                        ' follows its drawing point even though Home moved the origin.
                        SharedState.ptStart.X = (disX - min_x) * SharedState.scaleFactor
                        SharedState.ptStart.Y = (max_y - disY) * SharedState.scaleFactor
                    ElseIf SharedState.WorkStyle = 18 Then
                        ' The markers are rebuilt from CadData rather than shifted, so the origin
                        ' reset is taken into account.
                        _markerStart.X = Int((Val(SharedState.CadData(_hitIndex, 1)) - min_x) * SharedState.scaleFactor)
                        _markerStart.Y = Int((max_y - Val(SharedState.CadData(_hitIndex, 2))) * SharedState.scaleFactor)
                        _markerStart = main_bord.PointToScreen(_markerStart)
                        _markerEnd.X = Int((Val(SharedState.CadData(_hitIndex, 3)) - min_x) * SharedState.scaleFactor)
                        _markerEnd.Y = Int((max_y - Val(SharedState.CadData(_hitIndex, 4))) * SharedState.scaleFactor)
                        _markerEnd = main_bord.PointToScreen(_markerEnd)

                    ElseIf SharedState.WorkStyle = 31 Then

                        _dragOrigin.X = (SharedState.TakakuX(1) - min_x) * SharedState.scaleFactor
                        _dragOrigin.Y = (max_y - SharedState.TakakuY(1)) * SharedState.scaleFactor
                        _dragOrigin = main_bord.PointToScreen(_dragOrigin)

                        SharedState.ptStart.X = (SharedState.TakakuX(SharedState.TakakuCount - 1) - min_x) * SharedState.scaleFactor
                        SharedState.ptStart.Y = (max_y - SharedState.TakakuY(SharedState.TakakuCount - 1)) * SharedState.scaleFactor
                    ElseIf SharedState.WorkStyle = 35 Then
                        ' 作図データの拡大率を求める
                        SharedState.ptSakuzu(0).X = SharedState.ptSakuzu(0).X * SharedState.scaleFactor
                        ' The mode 35 offsets are relative, so the origin reset does not move
                        ' them; only the new scale is applied.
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
                        ' マニュアル入力を使用している時、（数値入力では座標全体が移動するため）
                        SharedState.ptStart.X = (disX - min_x) * SharedState.scaleFactor
                        SharedState.ptStart.Y = (max_y - disY) * SharedState.scaleFactor
                    End If
                End If
            ' Enter changes nothing here and skips the redraw.
            Case Keys.Enter ' エンターキーが押された時（数値確定）
                Exit Sub
            Case Keys.Escape ' Escキーが押された時（元に戻る）
                ' Escape acts only while ToolStrip戻る is enabled; it calls ApplyWorkStyle and
                ' returns without the redraw below.
                If ToolStrip戻る.Enabled = False Then Exit Sub
                ApplyWorkStyle()
                Exit Sub

            Case Keys.F1 '1キー　　グリッド入力
                ' F1 to F7 each pick an input mode by checking one radio button, and only while
                ' Panel入力状態 is enabled. Setting Checked to True raises CheckedChanged when the
                ' button was not already checked. This handler does no redraw for them.
                If Panel入力状態.Enabled = False Then Exit Sub
                RadioButtonグリッド.Checked = True
                Exit Sub
            Case Keys.F2 '2キー　　フリー入力
                If Panel入力状態.Enabled = False Then Exit Sub
                RadioButtonフリー.Checked = True
                Exit Sub
            Case Keys.F3 '3キー　　端点入力
                If Panel入力状態.Enabled = False Then Exit Sub
                RadioButton端点.Checked = True
                Exit Sub
            Case Keys.F4 '4キー　－　　交点入力
                If Panel入力状態.Enabled = False Then Exit Sub
                RadioButton交点.Checked = True
                Exit Sub
            Case Keys.F5 '5キー　－　　線上点入力
                If Panel入力状態.Enabled = False Then Exit Sub
                RadioButton線上点.Checked = True
                Exit Sub
            Case Keys.F6 '6キー　　直角点入力
                If Panel入力状態.Enabled = False Then Exit Sub
                RadioButton直角点.Checked = True
                Exit Sub
            Case Keys.F7 '7キー　　中点入力
                If Panel入力状態.Enabled = False Then Exit Sub
                RadioButton中点.Checked = True
                Exit Sub
            ' Any other key leaves the view untouched.
            Case Else
                Exit Sub
        End Select

        ' ptEnd is parked at -500000 in both axes, far outside the ±60000 range the pan limits
        ' allow, before the redraw.
        SharedState.ptEnd.X = -500000
        SharedState.ptEnd.Y = -500000

        ' _isExporting is True only while GamenSaihyoji runs from this handler, and it is lowered
        ' once the call returns.
        _isExporting = True
        GamenSaihyoji()
        _isExporting = False

        ' These lines are drawn after GamenSaihyoji from the anchors set above: for mode 31
        ' always, and for mode 7 only when Sankaku is 1.
        If SharedState.WorkStyle = 31 Then
            DrawTakakuLines()
        ElseIf SharedState.WorkStyle = 7 Then
            If SharedState.Sankaku = 1 Then DrawSelectionLine()
        End If

        ' The cursor is reset to the default only on this redraw path.
        Cursor.Current = Cursors.Default
        Exit Sub
    End Sub

    ' Multiplies the mode 35 offsets back by the restored scale after a zoom step is refused.
    Private Sub RestoreSakuzuScale()
        ' This is the same WorkStyle and drawFlag test as the division before the Select. Its only
        ' callers are the PageDown and PageUp refusal paths, so the key condition already holds.
        ' The scale is restored first, so the offsets come back to about their earlier values,
        ' e.g. 15000 * 0.02 = 300.
        If SharedState.WorkStyle <> 35 OrElse SharedState.drawFlag = False Then Exit Sub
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
    End Sub

End Class
End Namespace
