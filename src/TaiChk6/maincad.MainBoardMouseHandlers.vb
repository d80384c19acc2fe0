' Mouse handlers for the main_bord drawing board turn pixel positions into drawing coordinates,
' using the shared scaleFactor and the GentenX/GentenY origin fractions, with Y flipped so it
' grows upward. A left press records the drag start in SharedState.ptStart (in pixels), sets
' drawFlag and puts the -500000 marker in ptEnd. Each later move picks one branch by WorkStyle,
' WorkSentakuSyile and related flags. That branch redraws the old ptStart/ptEnd pair, stores the
' new end and draws it through DrawScaledSelection, and may update the delta labels and
' DrawstyleChk. With Option Strict Off, the Object fields use late-bound arithmetic.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.PowerPacks
Imports System
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
#Region "Method"
    Inherits System.Windows.Forms.Form
#End Region
#Region "Methor"
    ''' <summary>
    ''' World X of the press that started the current drag, stored by HandleBoardMouseDown next to
    ''' ptStart whenever a new start is recorded.
    ''' </summary>
    Dim XStart As Object
    ''' <summary>
    ''' World Y of that press, already flipped so it grows upward; set at the same moments as
    ''' XStart.
    ''' </summary>
    Dim YStart As Object
    ''' <summary>
    ''' Graphics for the board, rebuilt on each mouse-down with the same centre-origin, Y-flipped
    ''' transform that HandleBoardMouseMove uses.
    ''' </summary>
    Dim Canvas As System.Drawing.Graphics
    ''' <summary>
    ''' Graphics rebuilt on every mouse move; the old one is disposed first, so at most one from
    ''' CreateGraphics is held.
    ''' </summary>
    Dim _clickGraphics As System.Drawing.Graphics

    ''' <summary>
    ''' Runs on every move over the board. It refreshes the coordinate readout, then takes the first
    ''' matching branch of one ElseIf chain, so the order of the tests decides which mode wins. Most
    ''' branches do nothing until HandleBoardMouseDown has set drawFlag.
    ''' </summary>
    Private Sub HandleBoardMouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles main_bord.MouseMove
        If _clickGraphics IsNot Nothing Then _clickGraphics.Dispose()
        _clickGraphics = main_bord.CreateGraphics

        Dim boardWidth As Integer = main_bord.Width
        Dim boardHeight As Integer = main_bord.Height

        ' Moves the origin to the board centre, shifted by the GentenX/GentenY fractions of its
        ' size; for a width of 800 and GentenX 0.1 the origin sits at pixel 400 + 80 = 480.
        _clickGraphics.TranslateTransform(CSng(boardWidth / 2 + (boardWidth * SharedState.GentenX)), _
                               CSng(boardHeight / 2 + (boardHeight * SharedState.GentenY)))

        ' The negative Y factor makes world Y grow upward while pixel Y grows downward.
        _clickGraphics.ScaleTransform(CSng(SharedState.scaleFactor), -CSng(SharedState.scaleFactor))
        ' From here on, boardWidth and boardHeight are in world units, truncated; 800 pixels at
        ' scale 2 gives 400.
        boardWidth = CInt(Int(boardWidth / SharedState.scaleFactor))
        boardHeight = CInt(Int(boardHeight / SharedState.scaleFactor))

        Dim offsetX As Integer
        Dim offsetY As Integer

        ' offsetX is the world X at pixel column 0 and offsetY the world Y at pixel row 0; width
        ' 800, height 600, scale 2 and zero Genten give -200 and 150.
        offsetX = CInt(Int(-boardWidth / 2 - (boardWidth * SharedState.GentenX)))
        offsetY = CInt(Int(boardHeight / 2 + (boardHeight * SharedState.GentenY)))

        Dim pointX As Object
        pointX = eventArgs.X
        Dim pointY As Object
        pointY = eventArgs.Y

        ' Pixel to world: with scale 2 and the offsets above, pixel (100, 100) becomes (50 - 200,
        ' 150 - 50) = (-150, 100).
        pointX = pointX / SharedState.scaleFactor
        pointY = pointY / SharedState.scaleFactor

        pointX = pointX + offsetX
        pointY = offsetY - pointY

        ' The readout follows the cursor only while no drag is active, except in WorkStyle 35
        ' where it always does. Fix truncates toward zero, so -150.37 shows as -150.3.
        If SharedState.WorkStyle = 35 Or SharedState.drawFlag = False Then
            LabelＸ座標.Text = CType(Fix(pointX * 10) / 10, String)
            LabelＹ座標.Text = CType(Fix(pointY * 10) / 10, String)
        End If

        ' DXF moving is tested before every WorkStyle branch, so it overrides whatever mode is
        ' set.
        If SharedState.DxfMoveChk Then
            If SharedState.drawFlag = False Then Exit Sub
            ' -500000 is the value mouse-down puts in ptEnd, so nothing is redrawn on the first
            ' move after a press.
            If Not SharedState.ptEnd.X = -500000 Then
                DrawScaledSelection(SharedState.ptStart, SharedState.ptEnd)
            End If

            SharedState.ptEnd.X = eventArgs.X
            SharedState.ptEnd.Y = eventArgs.Y
            ' Shift forces a vertical or horizontal line, and a tie goes vertical: start (100,100)
            ' and cursor (130,160) give |dx| 30 <= |dy| 60, so the end becomes (100,160).
            If SharedState.ShiftDownChk Then
                If Math.Abs(SharedState.ptStart.X - SharedState.ptEnd.X) <= Math.Abs(SharedState.ptStart.Y - SharedState.ptEnd.Y) Then
                    SharedState.ptEnd.X = SharedState.ptStart.X
                Else
                    SharedState.ptEnd.Y = SharedState.ptStart.Y
                End If
            End If

            DrawScaledSelection(SharedState.ptStart, SharedState.ptEnd)
            ' Shows the pixel delta as world units truncated to one decimal: start X 100, end X
            ' 133 at scale 2 gives Fix(330 / 2) / 10 = 16.5.
            LabelＸ座標D.Text = CType(Fix(CType((SharedState.ptEnd.X - SharedState.ptStart.X) * 10, Double) / SharedState.scaleFactor) / 10.0#, String)
            LabelＹ座標D.ForeColor = System.Drawing.Color.Black
            ' Y is start minus end because pixel Y grows downward, so a cursor above the start
            ' shows a positive value.
            LabelＹ座標D.Text = CType(Fix(CType((SharedState.ptStart.Y - SharedState.ptEnd.Y) * 10, Double) / SharedState.scaleFactor) / 10.0#, String)
        ElseIf _clickCount > 0 Or ZoomInButton2.Checked Then
            ' 拡大２ shows a frame here, the guide-line tools a line (DrawScaledSelection).
            If SharedState.drawFlag = False Then Exit Sub
            If Not SharedState.ptEnd.X = -500000 Then
                DrawScaledSelection(SharedState.ptStart, SharedState.ptEnd)
            End If

            ' This branch does no Shift snapping and does not touch the delta labels.
            SharedState.ptEnd.X = eventArgs.X
            SharedState.ptEnd.Y = eventArgs.Y
            DrawScaledSelection(SharedState.ptStart, SharedState.ptEnd)
        ElseIf SharedState.WorkStyle = 0 Or SharedState.WorkStyle = 6 Or SharedState.WorkStyle = 111 Or SharedState.WorkStyle = 124 Or SharedState.WorkStyle = 125 Or (SharedState.WorkStyle >= 8 And SharedState.WorkStyle <= 18) Or SharedState.WorkStyle = 20 Or (SharedState.WorkStyle > 24 And SharedState.WorkStyle < 31) Or SharedState.WorkStyle = 78 Or SharedState.WorkStyle = 34 Or (SharedState.WorkStyle > 37 And SharedState.WorkStyle < 69) Or SharedState.WorkStyle = 37 Or SharedState.WorkStyle = 69 Or SharedState.WorkStyle = 111 Then
            If SharedState.drawFlag = False Then Exit Sub
            If Not SharedState.ptEnd.X = -500000 Then
                DrawScaledSelection(SharedState.ptStart, SharedState.ptEnd)
            End If

            SharedState.ptEnd.X = eventArgs.X
            SharedState.ptEnd.Y = eventArgs.Y
            If SharedState.ShiftDownChk Then
                If Math.Abs(SharedState.ptStart.X - SharedState.ptEnd.X) <= Math.Abs(SharedState.ptStart.Y - SharedState.ptEnd.Y) Then
                    SharedState.ptEnd.X = SharedState.ptStart.X
                Else
                    SharedState.ptEnd.Y = SharedState.ptStart.Y
                End If
            End If

            DrawScaledSelection(SharedState.ptStart, SharedState.ptEnd)
            ' WorkStyle 18 still previews the line but leaves the delta labels as they were.
            If SharedState.WorkStyle <> 18 Then
                LabelＸ座標D.Text = CType(Fix(CType((SharedState.ptEnd.X - SharedState.ptStart.X) * 10, Double) / SharedState.scaleFactor) / 10.0#, String)
                LabelＹ座標D.ForeColor = System.Drawing.Color.Black
                LabelＹ座標D.Text = CType(Fix(CType((SharedState.ptStart.Y - SharedState.ptEnd.Y) * 10, Double) / SharedState.scaleFactor) / 10.0#, String)
            End If
        ElseIf SharedState.WorkStyle = 7 Then

            ' WorkStyle 7 behaves the same as the listed styles, Shift snapping and delta labels
            ' included.
            If SharedState.drawFlag = False Then Exit Sub

            If Not SharedState.ptEnd.X = -500000 Then
                DrawScaledSelection(SharedState.ptStart, SharedState.ptEnd)
            End If

            SharedState.ptEnd.X = eventArgs.X
            SharedState.ptEnd.Y = eventArgs.Y
            If SharedState.ShiftDownChk Then
                If Math.Abs(SharedState.ptStart.X - SharedState.ptEnd.X) <= Math.Abs(SharedState.ptStart.Y - SharedState.ptEnd.Y) Then
                    SharedState.ptEnd.X = SharedState.ptStart.X
                Else
                    SharedState.ptEnd.Y = SharedState.ptStart.Y
                End If
            End If

            DrawScaledSelection(SharedState.ptStart, SharedState.ptEnd)
            LabelＸ座標D.Text = CType(Fix(CType((SharedState.ptEnd.X - SharedState.ptStart.X) * 10, Double) / SharedState.scaleFactor) / 10.0#, String)
            LabelＹ座標D.ForeColor = System.Drawing.Color.Black

            LabelＹ座標D.Text = CType(Fix(CType((SharedState.ptStart.Y - SharedState.ptEnd.Y) * 10, Double) / SharedState.scaleFactor) / 10.0#, String)

        ElseIf SharedState.WorkStyle = 2 Or SharedState.WorkStyle = 3 Or SharedState.WorkStyle = 300 Then
            If SharedState.drawFlag = False Then Exit Sub
            ' WorkStyle 2 also needs bDown, which only a left press sets, while 3 and 300 preview
            ' as soon as drawFlag is set.
            If SharedState.WorkStyle = 2 And Not SharedState.bDown = True Then Exit Sub
            If Not SharedState.ptEnd.X = -500000 Then
                DrawScaledSelection(SharedState.ptStart, SharedState.ptEnd)
            End If

            SharedState.ptEnd.X = eventArgs.X
            SharedState.ptEnd.Y = eventArgs.Y

            DrawScaledSelection(SharedState.ptStart, SharedState.ptEnd)
            LabelＸ座標D.Text = CType(Fix(CType((SharedState.ptEnd.X - SharedState.ptStart.X) * 10, Double) / SharedState.scaleFactor) / 10.0#, String)

            LabelＹ座標D.ForeColor = System.Drawing.Color.Black
            LabelＹ座標D.Text = CType(Fix(CType((SharedState.ptStart.Y - SharedState.ptEnd.Y) * 10, Double) / SharedState.scaleFactor) / 10.0#, String)
            ' DrawstyleChk records the drag direction: False when the cursor is at or below the
            ' start on screen (pixel Y not smaller), True when dragging upward. WorkSentakuSyile 3
            ' and 8 always give False.
            If SharedState.WorkStyle = 2 Then
                If SharedState.WorkSentakuSyile = 3 Or SharedState.WorkSentakuSyile = 8 Then
                    SharedState.DrawstyleChk = False
                Else
                    If SharedState.ptStart.Y <= eventArgs.Y Then
                        SharedState.DrawstyleChk = False
                    Else
                        SharedState.DrawstyleChk = True
                    End If
                End If
            ElseIf SharedState.WorkStyle = 3 Or SharedState.WorkStyle = 300 Then
                SharedState.DrawstyleChk = False
            End If
        ElseIf SharedState.WorkStyle = 112 Then
            ' WorkStyle 112 previews only when MoveCopyChk is off, with no Shift snapping.
            ' WorkSentakuSyile 11 always gives a False DrawstyleChk.
            If SharedState.MoveCopyChk = False Then
                If SharedState.drawFlag = False Then Exit Sub
                If Not SharedState.ptEnd.X = -500000 Then
                    DrawScaledSelection(SharedState.ptStart, SharedState.ptEnd)
                End If

                SharedState.ptEnd.X = eventArgs.X
                SharedState.ptEnd.Y = eventArgs.Y

                DrawScaledSelection(SharedState.ptStart, SharedState.ptEnd)
                LabelＸ座標D.Text = CType(Fix(CType((SharedState.ptEnd.X - SharedState.ptStart.X) * 10, Double) / SharedState.scaleFactor) / 10.0#, String)

                LabelＹ座標D.ForeColor = System.Drawing.Color.Black
                LabelＹ座標D.Text = CType(Fix(CType((SharedState.ptStart.Y - SharedState.ptEnd.Y) * 10, Double) / SharedState.scaleFactor) / 10.0#, String)

                If SharedState.WorkSentakuSyile = 11 Then
                    SharedState.DrawstyleChk = False
                Else
                    If SharedState.ptStart.Y <= eventArgs.Y Then
                        SharedState.DrawstyleChk = False
                    Else
                        SharedState.DrawstyleChk = True
                    End If
                End If
            End If
        ElseIf SharedState.WorkStyle = 4 Or SharedState.WorkStyle = 5 Then
            ' WorkStyle 4 and 5 have two paths. Without MoveCopyChk, the preview tracks the drag
            ' direction. With it, the preview works like the list branch, with snapping and
            ' labels.
            If SharedState.MoveCopyChk = False Then
                If SharedState.drawFlag = False Then Exit Sub
                ' The preview appears only after a left press has set bDown.
                If Not SharedState.bDown = True Then Exit Sub
                If Not SharedState.ptEnd.X = -500000 Then
                    DrawScaledSelection(SharedState.ptStart, SharedState.ptEnd)
                End If

                SharedState.ptEnd.X = eventArgs.X
                SharedState.ptEnd.Y = eventArgs.Y

                DrawScaledSelection(SharedState.ptStart, SharedState.ptEnd)
                ' Same direction rule as WorkStyle 2: starting at pixel Y 200, moving to Y 150
                ' sets True, and moving to Y 250 sets False.
                If SharedState.ptStart.Y <= eventArgs.Y Then
                    SharedState.DrawstyleChk = False
                Else
                    SharedState.DrawstyleChk = True
                End If
            Else

                ' Move/copy path: drawFlag alone gates it, no bDown is needed.
                If SharedState.drawFlag = False Then Exit Sub
                If Not SharedState.ptEnd.X = -500000 Then
                    DrawScaledSelection(SharedState.ptStart, SharedState.ptEnd)
                End If

                SharedState.ptEnd.X = eventArgs.X
                SharedState.ptEnd.Y = eventArgs.Y
                If SharedState.ShiftDownChk Then
                    If Math.Abs(SharedState.ptStart.X - SharedState.ptEnd.X) <= Math.Abs(SharedState.ptStart.Y - SharedState.ptEnd.Y) Then
                        SharedState.ptEnd.X = SharedState.ptStart.X
                    Else
                        SharedState.ptEnd.Y = SharedState.ptStart.Y
                    End If
                End If

                DrawScaledSelection(SharedState.ptStart, SharedState.ptEnd)
                LabelＸ座標D.Text = CType(Fix(CType((SharedState.ptEnd.X - SharedState.ptStart.X) * 10, Double) / SharedState.scaleFactor) / 10.0#, String)

                LabelＹ座標D.ForeColor = System.Drawing.Color.Black
                LabelＹ座標D.Text = CType(Fix(CType((SharedState.ptStart.Y - SharedState.ptEnd.Y) * 10, Double) / SharedState.scaleFactor) / 10.0#, String)

            End If

        ElseIf SharedState.WorkStyle = 21 Or SharedState.WorkStyle = 22 Or SharedState.WorkStyle = 31 Or SharedState.WorkStyle = 120 Or SharedState.WorkStyle = 121 Or SharedState.WorkStyle = 122 Or SharedState.WorkStyle = 123 Then
            ' These styles preview only for the listed WorkSentakuSyile values; other values draw
            ' nothing and update no labels.
            If SharedState.WorkSentakuSyile = 0 Or SharedState.WorkSentakuSyile = 5 Or SharedState.WorkSentakuSyile = 8 Or SharedState.WorkSentakuSyile = 11 Or SharedState.WorkSentakuSyile = 12 Or SharedState.WorkSentakuSyile = 20 Then
                If SharedState.drawFlag = False Then Exit Sub
                If Not SharedState.ptEnd.X = -500000 Then
                    DrawScaledSelection(SharedState.ptStart, SharedState.ptEnd)
                End If

                SharedState.ptEnd.X = eventArgs.X
                SharedState.ptEnd.Y = eventArgs.Y

                DrawScaledSelection(SharedState.ptStart, SharedState.ptEnd)
            End If
        ElseIf SharedState.WorkStyle = 32 Then

            ' WorkStyle 32 previews without snapping or labels.
            If SharedState.drawFlag = False Then Exit Sub
            If Not SharedState.ptEnd.X = -500000 Then
                DrawScaledSelection(SharedState.ptStart, SharedState.ptEnd)
            End If

            SharedState.ptEnd.X = eventArgs.X
            SharedState.ptEnd.Y = eventArgs.Y

            DrawScaledSelection(SharedState.ptStart, SharedState.ptEnd)
        ElseIf SharedState.WorkSentakuSyile = 3 And SharedState.WorkStyle = 19 Then

            ' WorkStyle 19 is handled only together with WorkSentakuSyile 3; with any other value
            ' it matches no branch and nothing is drawn.
            If SharedState.drawFlag = False Then Exit Sub
            If Not SharedState.ptEnd.X = -500000 Then
                DrawScaledSelection(SharedState.ptStart, SharedState.ptEnd)
            End If

            SharedState.ptEnd.X = eventArgs.X
            SharedState.ptEnd.Y = eventArgs.Y

            DrawScaledSelection(SharedState.ptStart, SharedState.ptEnd)

            SharedState.drawFlag = True

        ElseIf SharedState.WorkStyle = 35 Then
            ' In WorkStyle 35, WorkSentakuSyile values other than 0, 6 and 1 draw nothing while
            ' the cursor moves.
            If SharedState.drawFlag = False Then Exit Sub
            If SharedState.WorkSentakuSyile = 0 Or SharedState.WorkSentakuSyile = 6 Then
                If Not SharedState.ptEnd.X = -500000 Then
                    DrawScaledSelection(SharedState.ptStart, SharedState.ptEnd)
                End If

                SharedState.ptEnd.X = eventArgs.X
                SharedState.ptEnd.Y = eventArgs.Y

                DrawScaledSelection(SharedState.ptStart, SharedState.ptEnd)
            Else
                If SharedState.WorkSentakuSyile = 1 Then      '２辺寸法の場合
                    If Not SharedState.ptEnd.X = -500000 Then
                        DrawScaledSelection(SharedState.ptStart, SharedState.ptEnd)
                    End If

                    SharedState.ptEnd.X = eventArgs.X
                    SharedState.ptEnd.Y = eventArgs.Y

                    DrawScaledSelection(SharedState.ptStart, SharedState.ptEnd)
                End If
                SharedState.drawFlag = True
            End If
        ElseIf SharedState.WorkStyle = 36 Then
            ' WorkStyle 36 previews without snapping or labels.
            If SharedState.drawFlag = False Then Exit Sub
            If Not SharedState.ptEnd.X = -500000 Then
                DrawScaledSelection(SharedState.ptStart, SharedState.ptEnd)
            End If

            SharedState.ptEnd.X = eventArgs.X
            SharedState.ptEnd.Y = eventArgs.Y
            DrawScaledSelection(SharedState.ptStart, SharedState.ptEnd)
        ElseIf SharedState.WorkStyle = 110 Then
            ' WorkStyle 110 follows the same two paths as 4 and 5.
            If SharedState.MoveCopyChk = False Then
                If SharedState.drawFlag = False Then Exit Sub
                If Not SharedState.bDown = True Then Exit Sub
                If Not SharedState.ptEnd.X = -500000 Then
                    DrawScaledSelection(SharedState.ptStart, SharedState.ptEnd)
                End If

                SharedState.ptEnd.X = eventArgs.X
                SharedState.ptEnd.Y = eventArgs.Y

                DrawScaledSelection(SharedState.ptStart, SharedState.ptEnd)
                ' Unlike 4 and 5, this path always sets DrawstyleChk to False, whatever the drag
                ' direction.
                SharedState.DrawstyleChk = False
            Else
                If SharedState.drawFlag = False Then Exit Sub
                If Not SharedState.ptEnd.X = -500000 Then
                    DrawScaledSelection(SharedState.ptStart, SharedState.ptEnd)
                End If

                SharedState.ptEnd.X = eventArgs.X
                SharedState.ptEnd.Y = eventArgs.Y
                If SharedState.ShiftDownChk Then
                    If Math.Abs(SharedState.ptStart.X - SharedState.ptEnd.X) <= Math.Abs(SharedState.ptStart.Y - SharedState.ptEnd.Y) Then
                        SharedState.ptEnd.X = SharedState.ptStart.X
                    Else
                        SharedState.ptEnd.Y = SharedState.ptStart.Y
                    End If
                End If

                DrawScaledSelection(SharedState.ptStart, SharedState.ptEnd)
                LabelＸ座標D.Text = CType(Fix(CType((SharedState.ptEnd.X - SharedState.ptStart.X) * 10, Double) / SharedState.scaleFactor) / 10.0#, String)

                LabelＹ座標D.ForeColor = System.Drawing.Color.Black
                LabelＹ座標D.Text = CType(Fix(CType((SharedState.ptStart.Y - SharedState.ptEnd.Y) * 10, Double) / SharedState.scaleFactor) / 10.0#, String)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Converts the press to world coordinates in ClickX/BaseOffset, then, depending on the mode,
    ''' starts a zoom frame, opens the attribute form or records the drag start that
    ''' HandleBoardMouseMove previews.
    ''' </summary>
    Private Sub HandleBoardMouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles main_bord.MouseDown

        ' The old Graphics is disposed before it is replaced, so repeated presses hold only one.
        If Canvas IsNot Nothing Then Canvas.Dispose()
        Canvas = main_bord.CreateGraphics

        ' _scaledWidth and _boardHeight start as pixel sizes and end up as world sizes, truncated,
        ' the same conversion as boardWidth in the move handler.
        _scaledWidth = main_bord.Width
        _boardHeight = main_bord.Height

        Canvas.TranslateTransform(CSng(_scaledWidth / 2 + (_scaledWidth * SharedState.GentenX)), _
                               CSng(_boardHeight / 2 + (_boardHeight * SharedState.GentenY)))

        Canvas.ScaleTransform(CSng(SharedState.scaleFactor), -CSng(SharedState.scaleFactor))
        _scaledWidth = CInt(Int(_scaledWidth / SharedState.scaleFactor))
        _boardHeight = CInt(Int(_boardHeight / SharedState.scaleFactor))

        Dim offsetX As Integer
        Dim offsetY As Integer

        offsetX = CInt(Int(-_scaledWidth / 2 - (_scaledWidth * SharedState.GentenX)))
        offsetY = CInt(Int(_boardHeight / 2 + (_boardHeight * SharedState.GentenY)))

        ' ClickX and BaseOffset get the same pixel-to-world conversion as pointX/pointY in
        ' HandleBoardMouseMove.
        ClickX = eventArgs.X
        BaseOffset = eventArgs.Y

        ClickX = ClickX / SharedState.scaleFactor
        BaseOffset = BaseOffset / SharedState.scaleFactor

        ClickX = ClickX + offsetX
        BaseOffset = offsetY - BaseOffset

        ' In DXF move mode the world coordinates are still updated, but no start is recorded.
        If SharedState.DxfMoveChk = True Then Exit Sub
        ' 拡大２ takes the press as the first corner of the frame to zoom to.
        If ZoomInButton2.Checked And eventArgs.Button = System.Windows.Forms.MouseButtons.Left Then
            StartBoardPoint(offsetX, offsetY)
            Exit Sub
        End If

        ' This path does not exit, so a left press here also goes on to the start-recording
        ' branches below.
        If SharedState.FromZokuseiHensyu1 = 1 Then
            If SharedState.GenTenSousaCHK = True Then
                DispatchPointStyle()
                ' Stores the point truncated to one decimal, as the readout labels show it.
                SharedState.GenTenSousaX = Fix(ClickX * 10) / 10
                SharedState.GenTenSousaY = Fix(BaseOffset * 10) / 10
                ' The board is disabled before DoEvents runs pending messages, and the panel after
                ' it. Show is non-modal, so the handler returns while the form stays open.
                main_bord.Enabled = False
                System.Windows.Forms.Application.DoEvents()
                Panel入力状態.Enabled = False
                My.Forms.zokuseihensyu1.Show()
            End If
        End If

        ' Only the left button records anything; a right press has no effect in this method.
        If eventArgs.Button = System.Windows.Forms.MouseButtons.Left Then
            ' While _clickCount is above zero, the press records no start here.
            If _clickCount > 0 Then
            ElseIf SharedState.WorkSentakuSyile = 0 Or SharedState.WorkSentakuSyile = 1 Or SharedState.WorkSentakuSyile = 2 Or _
                SharedState.WorkSentakuSyile = 3 Or SharedState.WorkSentakuSyile = 4 Or SharedState.WorkSentakuSyile = 6 Or _
                SharedState.WorkSentakuSyile = 7 Or SharedState.WorkSentakuSyile = 8 Or SharedState.WorkSentakuSyile = 9 Or _
                SharedState.WorkSentakuSyile = 11 Or SharedState.WorkSentakuSyile = 12 Or SharedState.WorkSentakuSyile = 13 Then
                ' bDown is set on every left press, but the start is taken only while drawFlag is
                ' off, so later presses keep the first start point.
                If SharedState.WorkStyle = 2 Then
                    SharedState.bDown = True
                    If SharedState.drawFlag = False Then

                        XStart = ClickX
                        YStart = BaseOffset
                        ' Turns world coordinates back into pixels for the preview: ClickX -150
                        ' with offsetX -200 at scale 2 gives (50) * 2 = 100. CType rounds to the
                        ' nearest integer, ties to even.
                        SharedState.ptStart.X = CType((ClickX - offsetX) * SharedState.scaleFactor, Integer)
                        SharedState.ptStart.Y = CType((offsetY - BaseOffset) * SharedState.scaleFactor, Integer)
                        SharedState.drawFlag = True
                        ' The marker tells HandleBoardMouseMove that nothing has been drawn yet to
                        ' redraw.
                        SharedState.ptEnd.X = -500000
                        SharedState.ptEnd.Y = -500000

                    End If
                ElseIf SharedState.WorkStyle = 110 Then
                    ' For WorkStyle 110, move/copy mode neither sets bDown nor records a start.
                    If SharedState.MoveCopyChk = False Then
                        SharedState.bDown = True
                        If SharedState.drawFlag = False Then

                            XStart = ClickX
                            YStart = BaseOffset
                            SharedState.ptStart.X = CType((ClickX - offsetX) * SharedState.scaleFactor, Integer)
                            SharedState.ptStart.Y = CType((offsetY - BaseOffset) * SharedState.scaleFactor, Integer)
                            SharedState.drawFlag = True
                            SharedState.ptEnd.X = -500000
                            SharedState.ptEnd.Y = -500000
                        End If
                    End If
                ElseIf SharedState.WorkStyle = 112 Then
                    ' WorkStyle 112 sets bDown even in move/copy mode, but records a start only
                    ' when MoveCopyChk is off.
                    SharedState.bDown = True
                    If SharedState.drawFlag = False And SharedState.MoveCopyChk = False Then

                        XStart = ClickX
                        YStart = BaseOffset
                        SharedState.ptStart.X = CType((ClickX - offsetX) * SharedState.scaleFactor, Integer)
                        SharedState.ptStart.Y = CType((offsetY - BaseOffset) * SharedState.scaleFactor, Integer)
                        SharedState.drawFlag = True
                        SharedState.ptEnd.X = -500000
                        SharedState.ptEnd.Y = -500000
                    End If
                ElseIf SharedState.WorkStyle = 4 Or SharedState.WorkStyle = 5 Then
                    ' WorkStyle 4 and 5 set bDown and record a start only outside move/copy mode.
                    If SharedState.MoveCopyChk = False Then
                        SharedState.bDown = True
                        If SharedState.drawFlag = False Then

                            XStart = ClickX
                            YStart = BaseOffset
                            SharedState.ptStart.X = CType((ClickX - offsetX) * SharedState.scaleFactor, Integer)
                            SharedState.ptStart.Y = CType((offsetY - BaseOffset) * SharedState.scaleFactor, Integer)
                            SharedState.drawFlag = True
                            SharedState.ptEnd.X = -500000
                            SharedState.ptEnd.Y = -500000
                        End If
                    End If
                End If


            ElseIf SharedState.WorkSentakuSyile = 0 And SharedState.WorkStyle = 110 Then
                If SharedState.MoveCopyChk = False Then
                    SharedState.bDown = True
                    If SharedState.drawFlag = False Then

                        XStart = ClickX
                        YStart = BaseOffset
                        SharedState.ptStart.X = CType((ClickX - offsetX) * SharedState.scaleFactor, Integer)
                        SharedState.ptStart.Y = CType((offsetY - BaseOffset) * SharedState.scaleFactor, Integer)
                        SharedState.drawFlag = True
                        SharedState.ptEnd.X = -500000
                        SharedState.ptEnd.Y = -500000
                    End If
                End If


            End If
        ElseIf eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
        End If

    End Sub

    ''' <summary>
    ''' Replaces SharedState.CbrDestination in place with its Base64-decoded UTF-8 text, so each
    ''' call decodes the current value once more.
    ''' </summary>
    Private Sub DecodeClipboardText()

        Dim bytes As Byte()
        Dim encodedText As String

        encodedText = SharedState.CbrDestination
        ' FromBase64String throws FormatException on text that is not valid Base64 and
        ' ArgumentNullException on Nothing. In either case CbrDestination keeps its old value,
        ' since the assignment comes after the call.
        bytes = System.Convert.FromBase64String(encodedText)
        SharedState.CbrDestination = System.Text.Encoding.UTF8.GetString(bytes)

    End Sub
#End Region
End Class
End Namespace
