' Draws the current level's lines from the shared CAD rows onto _graphics as wide coloured lines
' with a circle near each end, and closes the application once an hour has passed since
' _startTime. Both methods read and write StructuralCalc.SharedState.
Option Explicit On
Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    Private Sub DrawCadShapes()
        'ﾊﾞｳﾝﾀﾞﾘ設定(キャド用)印刷
        Dim hz(4) As Integer
        Dim A As Integer
        Dim Row As Integer
        Dim pens As New Pen(ColorTranslator.FromOle(RGB(51, 0, 204)))

        ' With no rows there is nothing to draw, so the placeholder pen is released and the method
        ' returns.
        If StructuralCalc.SharedState.LineCount = 0 Then
            pens.Dispose()
            Exit Sub
        End If

        For Row = 1 To StructuralCalc.SharedState.LineCount '件数
            ' A row is drawn only when column 8 equals Kaisu and column 0 equals 12.
            If Val(StructuralCalc.SharedState.CadData(Row, 8)) = StructuralCalc.SharedState.Kaisu And Val(StructuralCalc.SharedState.CadData(Row, 0)) = 12 Then
                ' The previous pen is disposed before a new one is made, so each matching row gets
                ' its own pen and none leak.
                pens.Dispose()
                If Val(StructuralCalc.SharedState.CadData(Row, 7)) = 25 Then
                    pens = New Pen(ColorTranslator.FromOle(RGB(255, 153, 0)))
                Else
                    pens = New Pen(ColorTranslator.FromOle(RGB(255, 0, 255)))
                End If
                pens.Width = 50

                For A = 1 To 4
                    ' Columns 1 to 4 hold x1, y1, x2, y2. Int truncates downward, and non-numeric
                    ' text becomes 0.
                    hz(A) = Int(Val(StructuralCalc.SharedState.CadData(Row, A)))
                Next A

                _graphics.DrawLine(pens, hz(1), hz(2), hz(3), hz(4))
                ' The circle offsets depend on the line's direction. For (1000,2000) to
                ' (3000,4000), the circles start at (872,1903) and (2978,3947). If the x values or
                ' the y values are equal, no branch matches and no circles are drawn.
                If Val(StructuralCalc.SharedState.CadData(Row, 1)) < Val(StructuralCalc.SharedState.CadData(Row, 3)) And Val(StructuralCalc.SharedState.CadData(Row, 2)) < Val(StructuralCalc.SharedState.CadData(Row, 4)) Then
                    _graphics.DrawEllipse(pens, hz(1) - 128, hz(2) - 97, 150, 150)
                    _graphics.DrawEllipse(pens, hz(3) - 22, hz(4) - 53, 150, 150)

                ElseIf Val(StructuralCalc.SharedState.CadData(Row, 1)) < Val(StructuralCalc.SharedState.CadData(Row, 3)) And Val(StructuralCalc.SharedState.CadData(Row, 2)) > Val(StructuralCalc.SharedState.CadData(Row, 4)) Then
                    _graphics.DrawEllipse(pens, hz(1) - 128, hz(2) - 53, 150, 150)
                    _graphics.DrawEllipse(pens, hz(3) - 22, hz(4) - 97, 150, 150)

                ElseIf Val(StructuralCalc.SharedState.CadData(Row, 1)) > Val(StructuralCalc.SharedState.CadData(Row, 3)) And Val(StructuralCalc.SharedState.CadData(Row, 2)) < Val(StructuralCalc.SharedState.CadData(Row, 4)) Then
                    _graphics.DrawEllipse(pens, hz(1) - 22, hz(2) - 97, 150, 150)
                    _graphics.DrawEllipse(pens, hz(3) - 128, hz(4) - 53, 150, 150)

                ElseIf Val(StructuralCalc.SharedState.CadData(Row, 1)) > Val(StructuralCalc.SharedState.CadData(Row, 3)) And Val(StructuralCalc.SharedState.CadData(Row, 2)) > Val(StructuralCalc.SharedState.CadData(Row, 4)) Then
                    _graphics.DrawEllipse(pens, hz(1) - 22, hz(2) - 53, 150, 150)
                    _graphics.DrawEllipse(pens, hz(3) - 128, hz(4) - 97, 150, 150)
                End If

            End If

        Next
        pens.Dispose()
    End Sub

    Private Sub ExitIfExpired()
        Dim delDate As Date
        Dim nowDate As Date

        ' The deadline is one hour after _startTime.
        delDate = _startTime.AddHours(1)
        nowDate = Date.Now

        '期限切れになっていれば実行する
        If nowDate > delDate Then

            MessageBox.Show(StructuralCalc.Messages.ExpiryMessage(), StructuralCalc.Messages.ExpiryTitle(), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            ' The flag is set before Application.Exit so that other code can see the shutdown was
            ' forced.
            StructuralCalc.SharedState.接続稼働Chk = True
            Application.Exit()
        End If

    End Sub

End Class
End Namespace
