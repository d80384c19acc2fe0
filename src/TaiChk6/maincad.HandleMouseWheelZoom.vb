' Turns keyboard and mouse-wheel input on the two drawing boards into view changes held in
' SharedState, and decodes two stored settings. Arrow and Tab keys are marked as input keys, so
' they reach the boards' key handlers instead of moving focus. The wheel zooms by changing
' scaleFactor, or pans by changing GentenY with Shift or GentenX with Ctrl. Steps that go past set
' limits are rejected, and RunPrimaryCheck runs only after a step is kept.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports System.IO.Ports
Imports Excel = Microsoft.Office.Interop.Excel
Imports Shell32
Imports VB = Microsoft.VisualBasic
Imports System.Text
Imports Microsoft.VisualBasic.PowerPacks
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits Form

    Private Sub HandlePreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles main_bord.PreviewKeyDown
        Select Case e.KeyCode
            Case Keys.Left, Keys.Up, Keys.Right, Keys.Down
                e.IsInputKey = True
            Case Keys.Tab
                e.IsInputKey = True
            ' In WorkStyle 0, each Shift press toggles ShiftDownChk and Label水平垂直 together. Any
            ' other WorkStyle forces both off.
            Case Keys.ShiftKey
                If SharedState.WorkStyle = 0 Then
                    If SharedState.ShiftDownChk Then
                        SharedState.ShiftDownChk = False
                        Label水平垂直.Visible = False
                    Else
                        SharedState.ShiftDownChk = True
                        Label水平垂直.Visible = True
                    End If
                Else
                    SharedState.ShiftDownChk = False
                    Label水平垂直.Visible = False
                End If
                Exit Sub

            Case Else

        End Select
    End Sub

    Private Sub HandleMouseWheelZoom(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles sub_bord.MouseWheel
        ' The old scale is kept so a zoom step that leaves the 0.01–0.08 range can be undone. Pan
        ' steps are undone by reversing the 0.1 offset instead.
        Dim tmpscale As Double = SharedState.scaleFactor
        If e.Delta < 0 Then
            ' ModifierKeys is compared for equality, so Shift or Control pans only when held
            ' alone. Any other key mix zooms.
            If Control.ModifierKeys = Keys.Shift Then
                SharedState.GentenY -= 0.1
                ' This is the board height in drawing units. For example, a Height of 600 at
                ' scaleFactor 0.02 gives 30000. GentenY -1.5 then puts the edge at -60000 and is
                ' kept, while -1.6 gives -63000 and is rolled back.
                _boardHeight = CInt(Int(main_bord.Height / SharedState.scaleFactor))
                If Int(-_boardHeight / 2 + _boardHeight * SharedState.GentenY) < -60000 Then
                    SharedState.GentenY += 0.1
                    Exit Sub
                End If
            ElseIf Control.ModifierKeys = Keys.Control Then
                SharedState.GentenX -= 0.1
                _scaledWidth = CInt(Int(main_bord.Width / SharedState.scaleFactor))
                If Int(_scaledWidth / 2 - _scaledWidth * SharedState.GentenX) > 60000 Then
                    SharedState.GentenX += 0.1
                    Exit Sub
                End If
            Else
                SharedState.scaleFactor -= 0.005F
                If SharedState.scaleFactor < 0.01 Then
                    SharedState.scaleFactor = tmpscale
                    Exit Sub
                End If
            End If
        Else
            If Control.ModifierKeys = Keys.Shift Then
                SharedState.GentenY += 0.1
                _boardHeight = CInt(Int(main_bord.Height / SharedState.scaleFactor))
                If Int(_boardHeight / 2 + _boardHeight * SharedState.GentenY) > 60000 Then
                    SharedState.GentenY -= 0.1
                    Exit Sub
                End If
            ElseIf Control.ModifierKeys = Keys.Control Then
                SharedState.GentenX += 0.1
                _scaledWidth = CInt(Int(main_bord.Width / SharedState.scaleFactor))
                If Int(-_scaledWidth / 2 - _scaledWidth * SharedState.GentenX) < -60000 Then
                    SharedState.GentenX -= 0.1
                    Exit Sub
                End If
            Else
                ' This is the zoom-in counterpart, at 0.005 per wheel notch and capped at 0.08.
                SharedState.scaleFactor += 0.005F
                If SharedState.scaleFactor > 0.08 Then
                    SharedState.scaleFactor = tmpscale
                    Exit Sub
                End If
            End If
        End If
        ' This line is reached only when the step was kept, since every rejected step exits before
        ' it.
        RunPrimaryCheck()
    End Sub

    Private Sub HandleArrowKeyInput(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles sub_bord.PreviewKeyDown
        'KeyDownイベントが発生するようにする
        Select Case e.KeyCode
            Case Keys.Up, Keys.Down, Keys.Left, Keys.Right
                '入力キーとする
                e.IsInputKey = True
            Case Keys.Tab
                e.IsInputKey = True
            Case Else

        End Select
    End Sub
    Private Sub EmptyPlaceholder()

    End Sub
    ''' <summary>
    ''' Replaces each SharedState value in place with its Base64-decoded UTF-8 text. It therefore
    ''' must run once, on Base64 input; otherwise Convert.FromBase64String throws a FormatException.
    ''' </summary>
    Private Sub DecodeStoredSettings()
        Dim tagc As String
        Dim syo As String
        Dim bytes As Byte()

        tagc = SharedState.TagWorkbook
        bytes = Convert.FromBase64String(tagc)
        SharedState.TagWorkbook = System.Text.Encoding.UTF8.GetString(bytes)

        syo = SharedState.WorkPasswordK
        bytes = Convert.FromBase64String(syo)
        SharedState.WorkPasswordK = System.Text.Encoding.UTF8.GetString(bytes)
    End Sub
End Class
End Namespace
