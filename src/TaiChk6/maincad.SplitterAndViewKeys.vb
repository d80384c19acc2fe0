' Handles a fixed-size check on a data file at startup, a draggable horizontal splitter between
' sub_bord and ShigutiMainBord, and keyboard panning and zooming of the sub_bord view. The
' splitter works on mouse move and mouse up: while _isDragging2 is True, each move resizes both
' panels from the baseline values in the drag fields, and the mouse up ends the drag and redraws.
' The key handler changes the shared origin (GentenX, GentenY) and scaleFactor, rolls back any
' step that leaves the allowed range, and calls RunPrimaryCheck only after a change is kept. Both
' mouse handlers do nothing while AxisDisplay is 0 or 4.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports System.Math
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Mouse position the splitter drag offsets are measured from; each move applies e.Y minus its
    ''' Y to the three baseline values below.
    ''' </summary>
    Dim _dragOrigin As Point
    Dim _subBordStartHeight As Integer
    Dim _mainBordStartTop As Integer
    Dim _mainBordStartHeight As Integer


    ''' <summary>
    ''' Set to True after a splitter drag ends and the canvas has been redrawn.
    ''' </summary>
    Dim _needsRedraw As Boolean
    Private Sub CheckDataFileSize()
        Dim p01dtst As String
        Dim myFileint01 As FileInfo

        ' The file path is the application folder joined with CbrDestination, so it depends on
        ' where the program was started.
        p01dtst = Application.StartupPath & SharedState.CbrDestination
        myFileint01 = New FileInfo(p01dtst)
        If myFileint01.Exists = True Then
            Dim lensize As Long
            lensize = myFileint01.Length
            ' The file length must be within 10 bytes of the number in WorkKeyB. For example,
            ' WorkKeyB "5000" accepts lengths from 4990 to 5010, and any other length sets AP終了Chk
            ' and exits the application. A missing file skips the check.
            If Val(SharedState.WorkKeyB) + 10 >= myFileint01.Length And Val(SharedState.WorkKeyB) - 10 <= myFileint01.Length Then
            Else
                SharedState.AP終了Chk = True
                Application.Exit()
                Exit Sub
            End If
        Else
            Exit Sub
        End If
    End Sub

    Private Sub OnSplitterMouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        If SharedState.AxisDisplay = 0 Or SharedState.AxisDisplay = 4 Then
            Exit Sub
        End If


        ' When not dragging, the move only sets the cursor: it shows HSplit in the gap below
        ' sub_bord and above ShigutiMainBord, within sub_bord's horizontal span.
        If _isDragging2 = False Then
            If e.X > sub_bord.Left And e.X < sub_bord.Left + sub_bord.Width And _
            e.Y > sub_bord.Top + sub_bord.Height And e.Y < ShigutiMainBord.Top Then
                Cursor.Current = Cursors.HSplit
            Else
                Cursor.Current = Cursors.Default

            End If
        ElseIf _isDragging2 = True Then
            ' Stops resizing if the left button was released outside this form, so a mouse up that
            ' never arrives cannot keep resizing the panels.
            If (Control.MouseButtons And MouseButtons.Left) <> MouseButtons.Left Then
                Exit Sub
            End If


            ' All three values use the same delta, so ShigutiMainBord's bottom edge stays put.
            ' With a delta of 20, sub_bord grows from 200 to 220, the main board's top moves from
            ' 250 to 270, and its height drops from 300 to 280, keeping the bottom at 550.
            sub_bord.Height = _subBordStartHeight + e.Y - _dragOrigin.Y

            ShigutiMainBord.Top = _mainBordStartTop + e.Y - _dragOrigin.Y

            ShigutiMainBord.Height = _mainBordStartHeight - e.Y + _dragOrigin.Y
        End If

    End Sub


    Private Sub OnSplitterMouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        If SharedState.AxisDisplay = 0 Or SharedState.AxisDisplay = 4 Then
            Exit Sub
        End If

        ' Only a left-button release ends the drag; releasing another button leaves _isDragging2
        ' as it is.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            _isDragging2 = False
            Cursor.Current = Cursors.Default
        End If

        If SharedState.AxisDisplay = 0 Or SharedState.AxisDisplay = 4 Then
            Exit Sub
        End If
        RedrawCanvas()
        _needsRedraw = True


    End Sub

    Private Sub OnViewKeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles sub_bord.KeyDown
        Dim OldScale As Double

        ' Saved so that a zoom step that goes out of range can be restored exactly, with no float
        ' drift from undoing the step.
        OldScale = SharedState.scaleFactor

        Select Case e.KeyCode
            Case Keys.Up
                ' IdoKakuninCHK reverses the direction of every arrow and page key, so each key
                ' has a mirrored branch.
                If SharedState.IdoKakuninCHK = True Then
                    SharedState.GentenY = SharedState.GentenY + 0.1
                    ' The view height in model units is the pixel height divided by scaleFactor.
                    ' If each pan of 0.1 pushes the view edge past ±60000 it is undone. Example:
                    ' 400 px at 0.02 gives 20000, and GentenY 2.6 gives 10000 + 52000 = 62000, so
                    ' the step is undone.
                    _boardHeight = CInt(Int(sub_bord.Height / SharedState.scaleFactor))
                    If Int((_boardHeight / 2) + (_boardHeight * SharedState.GentenY)) > 60000 Then
                        SharedState.GentenY = SharedState.GentenY - 0.1
                        Exit Sub
                    End If

                Else
                    SharedState.GentenY = SharedState.GentenY - 0.1
                    _boardHeight = CInt(Int(sub_bord.Height / SharedState.scaleFactor))
                    If Int((-_boardHeight / 2) + (_boardHeight * SharedState.GentenY)) < -60000 Then
                        SharedState.GentenY = SharedState.GentenY + 0.1
                        Exit Sub
                    End If
                End If
            Case Keys.Down
                If SharedState.IdoKakuninCHK = True Then
                    SharedState.GentenY = SharedState.GentenY - 0.1
                    _boardHeight = CInt(Int(sub_bord.Height / SharedState.scaleFactor))
                    If Int((-_boardHeight / 2) + (_boardHeight * SharedState.GentenY)) < -60000 Then
                        SharedState.GentenY = SharedState.GentenY + 0.1
                        Exit Sub
                    End If
                Else
                    SharedState.GentenY = SharedState.GentenY + 0.1
                    _boardHeight = CInt(Int(sub_bord.Height / SharedState.scaleFactor))
                    If Int((_boardHeight / 2) + (_boardHeight * SharedState.GentenY)) > 60000 Then
                        SharedState.GentenY = SharedState.GentenY - 0.1
                        Exit Sub
                    End If
                End If

            Case Keys.Left
                If SharedState.IdoKakuninCHK = True Then
                    SharedState.GentenX = SharedState.GentenX + 0.1
                    ' The horizontal checks subtract the GentenX term, so a larger GentenX moves
                    ' the view edge toward negative model coordinates, the opposite of the
                    ' vertical case.
                    _scaledWidth = CInt(Int(sub_bord.Width / SharedState.scaleFactor))
                    If Int((-_scaledWidth / 2) - (_scaledWidth * SharedState.GentenX)) < -60000 Then
                        SharedState.GentenX = SharedState.GentenX - 0.1
                        Exit Sub
                    End If
                Else
                    SharedState.GentenX = SharedState.GentenX - 0.1
                    _scaledWidth = CInt(Int(sub_bord.Width / SharedState.scaleFactor))
                    If Int((_scaledWidth / 2) - (_scaledWidth * SharedState.GentenX)) > 60000 Then
                        SharedState.GentenX = SharedState.GentenX + 0.1
                        Exit Sub
                    End If
                End If

            Case Keys.Right
                If SharedState.IdoKakuninCHK = True Then
                    SharedState.GentenX = SharedState.GentenX - 0.1
                    _scaledWidth = CInt(Int(sub_bord.Width / SharedState.scaleFactor))
                    If Int((_scaledWidth / 2) - (_scaledWidth * SharedState.GentenX)) > 60000 Then
                        SharedState.GentenX = SharedState.GentenX + 0.1
                        Exit Sub
                    End If
                Else
                    SharedState.GentenX = SharedState.GentenX + 0.1
                    _scaledWidth = CInt(Int(sub_bord.Width / SharedState.scaleFactor))
                    If Int((-_scaledWidth / 2) - (_scaledWidth * SharedState.GentenX)) < -60000 Then
                        SharedState.GentenX = SharedState.GentenX - 0.1
                        Exit Sub
                    End If
                End If

                '画面縮小
            Case Keys.PageDown
                If SharedState.IdoKakuninCHK = True Then
                    ' Zoom moves in steps of 0.005 and is kept between 0.01 and 0.08. A step past
                    ' either bound restores OldScale and exits without rechecking.
                    SharedState.scaleFactor = SharedState.scaleFactor - 0.005F
                    If SharedState.scaleFactor < 0.01 Then
                        SharedState.scaleFactor = OldScale
                        Exit Sub
                    End If
                Else
                    SharedState.scaleFactor = SharedState.scaleFactor + 0.005F
                    If SharedState.scaleFactor > 0.08 Then
                        SharedState.scaleFactor = OldScale
                        Exit Sub
                    End If
                End If
                '画面拡大
            Case Keys.PageUp
                If SharedState.IdoKakuninCHK = True Then
                    SharedState.scaleFactor = SharedState.scaleFactor + 0.005F
                    If SharedState.scaleFactor > 0.08 Then
                        SharedState.scaleFactor = OldScale
                        Exit Sub
                    End If
                Else
                    SharedState.scaleFactor = SharedState.scaleFactor - 0.005F
                    If SharedState.scaleFactor < 0.01 Then
                        SharedState.scaleFactor = OldScale
                        Exit Sub
                    End If
                End If
            Case Keys.Home
                ' Resets the origin to 0 and sets the scale from HyojunBairitu; for example,
                ' HyojunBairitu 3 gives 3 × 0.005 + 0.023 = 0.038. No range check is applied here.
                SharedState.scaleFactor = SharedState.HyojunBairitu * 0.005 + 0.023
                SharedState.GentenX = 0
                SharedState.GentenY = 0
            ' End and all unlisted keys exit before RunPrimaryCheck, so they cause no refresh.
            Case Keys.End

                Exit Sub
            Case Else
                Exit Sub
        End Select

        ' Runs only when a pan, zoom or Home reset has been kept, after the shared view values
        ' have been updated.
        RunPrimaryCheck()
        Cursor.Current = Cursors.Default
    End Sub
End Class
End Namespace
