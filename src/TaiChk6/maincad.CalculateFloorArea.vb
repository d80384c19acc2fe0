' Computes a floor area from the edge rows in SharedState.MensekiData and shows it in the form's
' area text boxes. Rows for one polygon are chained into the shared TakakuX and TakakuY vertex
' arrays, the outline is closed, and the shoelace formula gives the area, which is summed over all
' polygons, scaled and rounded up to two decimals. The click handler picks the floor code from
' Kaidate, falls back to the stored 重床面積 value when no polygon rows exist, and shows messages.
' CalculateFloorArea repeats the same computation silently. Both methods overwrite TakakuX,
' TakakuY and TakakuCount, so those arrays hold only the last polygon processed.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits Form

    Private Sub OnCalculateFloorAreaClick(sender As Object, e As EventArgs) Handles Button床面積計算1.Click
        Dim I, J, gyou As Integer
        Dim Menseki, MensekiHosei As Double

        I = 0
        gyou = 0
        J = 0
        Menseki = 0
        MensekiHosei = 0

        ' Set back to False on both the early exit and the normal end of this handler.
        _isCalculating2 = True

        ' Maps Kaidate 0, 1, 2 to floor codes 1, 2, 3 as stored in column 0 of MensekiData; any
        ' other Kaidate leaves kad at 0, so none of the fallback branches below applies and only
        ' the weight box is cleared.
        Dim kad As Integer
        kad = 0
        If SharedState.Kaidate = 0 Then
            kad = 1
        ElseIf SharedState.Kaidate = 1 Then
            kad = 2
        ElseIf SharedState.Kaidate = 2 Then
            kad = 3
        End If

        Dim mensekiAri As Boolean = False
        ' Looks for any row with this floor code, column 7 equal to 1 and a polygon number from 1
        ' to KobetuMensekiCount in column 8; Exit For leaves only the inner loop, so mensekiAri
        ' also stops the outer one.
        For I = 1 To SharedState.KobetuMensekiCount

            For gyou = 0 To SharedState.MensekiCount - 1
                If SharedState.MensekiData(gyou, 0) = kad _
                            And SharedState.MensekiData(gyou, 7) = 1 _
                            And SharedState.MensekiData(gyou, 8) = I Then
                    mensekiAri = True
                    Exit For
                End If
            Next
            If mensekiAri Then
                Exit For
            End If
        Next

        ' With no drawn polygon for the floor, the 重床面積 value for that code is shown instead, or
        ' the area and weight boxes are emptied when it is zero.
        If Not mensekiAri Then
            If kad = 3 Then
                If SharedState.重床面積(3) = 0 Then
                    MessageBox.Show(Messages.床面積重設します(), Messages.メッセージ標題表示(),
                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Text床面積1.Text = ""
                    Text床地震時重量1.Text = ""

                Else
                    MessageBox.Show(Messages.床面積再計算しますOK_キャンセルNo(), Messages.メッセージ標題表示(),
                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                    MensekiHosei = SharedState.重床面積(3)

                    ' Rounds up to two decimals unless the excess over a hundredth is below 0.1 of
                    ' one: 12.345 gives Fix(1235.4) / 100 = 12.35, while 12.3404 gives
                    ' Fix(1234.94) / 100 = 12.34.
                    MensekiHosei = Fix(MensekiHosei * 100 + 0.9) / 100

                    Text床面積1.Text = Format(MensekiHosei, Messages.数値表示書式())
                End If
            ElseIf kad = 2 Then
                If SharedState.重床面積(2) = 0 Then
                    MessageBox.Show(Messages.二階床面積重設します(), Messages.メッセージ標題表示(),
                        MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Text床面積1.Text = ""
                    Text床地震時重量1.Text = ""
                Else
                    MessageBox.Show(Messages.二階床面積再計算しますOK_キャンセルNo(), Messages.メッセージ標題表示(),
                        MessageBoxButtons.OK, MessageBoxIcon.Information)
                    MensekiHosei = SharedState.重床面積(2)

                    MensekiHosei = Fix(MensekiHosei * 100 + 0.9) / 100

                    Text床面積1.Text = Format(MensekiHosei, Messages.数値表示書式())
                End If
            ElseIf kad = 1 Then
                If SharedState.重床面積(1) = 0 Then
                    MessageBox.Show(Messages.屋根重設します(), Messages.メッセージ標題表示(),
                        MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Text床面積1.Text = ""
                    Text床地震時重量1.Text = ""
                Else
                    MessageBox.Show(Messages.屋根再計算OK_キャンセルNo(), Messages.メッセージ標題表示(),
                        MessageBoxButtons.OK, MessageBoxIcon.Information)
                    MensekiHosei = SharedState.重床面積(1)

                    MensekiHosei = Fix(MensekiHosei * 100 + 0.9) / 100

                    Text床面積1.Text = Format(MensekiHosei, Messages.数値表示書式())
                End If
            End If
            ' Runs after whichever branch ran above, including the kad 0 case.
            Text床地震時重量1.Text = ""
            '手入力していなかった場合、背景をうすい緑色にする
            If Check未計算.Checked = True Then
                Group床重量1.BackColor = Color.FromArgb(230, 255, 230)
            End If

            _isCalculating2 = False
            Exit Sub
        End If

        MessageBox.Show(Messages.床面積計算します(), Messages.メッセージ標題表示(),
            MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

        For I = 1 To SharedState.KobetuMensekiCount
            SharedState.TakakuCount = 1
            Menseki = 0
            For gyou = 0 To SharedState.MensekiCount - 1
                If (SharedState.MensekiData(gyou, 0) = kad _
                    And SharedState.MensekiData(gyou, 7) = 1 _
                    And SharedState.MensekiData(gyou, 8) = I) Then
                    ' Rows are used as consecutive edges: the first matching row gives its start
                    ' point (columns 1, 2) and end point (columns 4, 5), and each later row adds
                    ' only its end point, so the rows have to be stored in drawing order to form
                    ' the outline.
                    If SharedState.TakakuCount = 1 Then
                        SharedState.TakakuX(1) = SharedState.MensekiData(gyou, 1)
                        SharedState.TakakuY(1) = SharedState.MensekiData(gyou, 2)
                        SharedState.TakakuX(2) = SharedState.MensekiData(gyou, 4)
                        SharedState.TakakuY(2) = SharedState.MensekiData(gyou, 5)
                        SharedState.TakakuCount = 3
                    Else
                        SharedState.TakakuX(SharedState.TakakuCount) = SharedState.MensekiData(gyou, 4)
                        SharedState.TakakuY(SharedState.TakakuCount) = SharedState.MensekiData(gyou, 5)
                        SharedState.TakakuCount = SharedState.TakakuCount + 1
                    End If
                End If
            Next

            ' TakakuCount above 1 means at least one edge was found; a polygon number with no rows
            ' adds nothing.
            If SharedState.TakakuCount > 1 Then
                ' If the last end point lies within SakuzuGosa of the first vertex in both X and
                ' Y, it is snapped onto the first vertex and dropped from the count; otherwise a
                ' copy of the first vertex is put in the free slot uncounted. Either way vertices
                ' 1 to TakakuCount - 1 are the corners.
                If SharedState.TakakuX(SharedState.TakakuCount - 1) >= SharedState.TakakuX(1) - SharedState.SakuzuGosa _
                    And SharedState.TakakuX(SharedState.TakakuCount - 1) <= SharedState.TakakuX(1) + SharedState.SakuzuGosa _
                    And SharedState.TakakuY(SharedState.TakakuCount - 1) >= SharedState.TakakuY(1) - SharedState.SakuzuGosa _
                    And SharedState.TakakuY(SharedState.TakakuCount - 1) <= SharedState.TakakuY(1) + SharedState.SakuzuGosa Then

                    SharedState.TakakuX(SharedState.TakakuCount - 1) = SharedState.TakakuX(1)
                    SharedState.TakakuY(SharedState.TakakuCount - 1) = SharedState.TakakuY(1)
                    SharedState.TakakuCount = SharedState.TakakuCount - 1
                Else
                    SharedState.TakakuX(SharedState.TakakuCount) = SharedState.TakakuX(1)
                    SharedState.TakakuY(SharedState.TakakuCount) = SharedState.TakakuY(1)
                End If

                ' Shoelace sum of y(j) times (x(j+1) - x(j-1)), where the first corner takes the
                ' last as its predecessor and the last takes the first as its successor. Corners
                ' (0,0), (4000,0), (4000,5000), (0,5000) give 0 + 0 - 20,000,000 - 20,000,000 =
                ' -40,000,000.
                For gyou = 1 To SharedState.TakakuCount - 1
                    If gyou = 1 Then
                        Menseki = (SharedState.TakakuX(gyou + 1) - SharedState.TakakuX(SharedState.TakakuCount - 1)) * SharedState.TakakuY(gyou)
                    ElseIf gyou = SharedState.TakakuCount - 1 Then
                        Menseki = Menseki + (SharedState.TakakuX(1) - SharedState.TakakuX(gyou - 1)) * SharedState.TakakuY(gyou)
                    Else
                        Menseki = Menseki + (SharedState.TakakuX(gyou + 1) - SharedState.TakakuX(gyou - 1)) * SharedState.TakakuY(gyou)
                    End If
                Next

                ' Math.Abs makes the result the same whichever direction the outline was drawn;
                ' each polygon adds its own area to the total.
                MensekiHosei = MensekiHosei + Math.Abs(Menseki)
            End If
        Next
        ' Halves the shoelace sum and divides by one million; the example above gives 40,000,000 /
        ' 2,000,000 = 20.
        MensekiHosei = MensekiHosei / (1000 * 1000 * 2)

        ' Same round-up as the fallback branches, so 20 stays 20.00 before formatting.
        MensekiHosei = Fix(MensekiHosei * 100 + 0.9) / 100
        Text床面積1.Text = Format(MensekiHosei, Messages.数値表示書式())
        Text床地震時重量1.Text = ""
        '手入力していなかった場合、背景をうすい緑色にする
        If Check未計算.Checked = True Then
            Group床重量1.BackColor = Color.FromArgb(230, 255, 230)
        End If

        _isCalculating2 = False

    End Sub
    ''' <summary>
    ''' Same polygon-area computation as the click handler, without messages, the fallback to 重床面積
    ''' or the _isCalculating2 flag.
    ''' </summary>
    Private Sub CalculateFloorArea()
        Dim I, J, gyou As Integer

        Dim yuukou_flag As Integer
        Dim Menseki, MensekiALL As Double

        I = 0
        gyou = 0
        J = 0
        Menseki = 0
        MensekiALL = 0


        yuukou_flag = 0

        '有効な面積がなかったら何もしない
        If SharedState.MensekiCount > 0 Then
            Dim yuukouAri As Boolean = False
            ' Val reads the column values as numbers; if no row has floor code 1 with column 7
            ' equal to 1 the method returns and all three area boxes keep their text.
            For J = 0 To SharedState.MensekiCount - 1
                If Val(SharedState.MensekiData(J, 0)) = 1 _
                And Val(SharedState.MensekiData(J, 7)) = 1 Then
                    yuukouAri = True
                    Exit For
                End If
            Next
            If Not yuukouAri Then
                Exit Sub
            End If
            ' Rows are matched on floor code 1 whatever Kaidate is; Kaidate only chooses which
            ' text box receives the result.
            yuukou_flag = 1
            For I = 1 To SharedState.KobetuMensekiCount
                SharedState.TakakuCount = 1
                Menseki = 0
                ' Chains edge rows into TakakuX and TakakuY exactly as the click handler does,
                ' first row start and end, later rows end only.
                For J = 0 To SharedState.MensekiCount - 1
                    If (SharedState.MensekiData(J, 0) = yuukou_flag _
                        And SharedState.MensekiData(J, 7) = 1 _
                        And SharedState.MensekiData(J, 8) = I) Then
                        If SharedState.TakakuCount = 1 Then
                            SharedState.TakakuX(1) = SharedState.MensekiData(J, 1)
                            SharedState.TakakuY(1) = SharedState.MensekiData(J, 2)
                            SharedState.TakakuX(2) = SharedState.MensekiData(J, 4)
                            SharedState.TakakuY(2) = SharedState.MensekiData(J, 5)
                            SharedState.TakakuCount = 3
                        Else
                            SharedState.TakakuX(SharedState.TakakuCount) = SharedState.MensekiData(J, 4)
                            SharedState.TakakuY(SharedState.TakakuCount) = SharedState.MensekiData(J, 5)
                            SharedState.TakakuCount = SharedState.TakakuCount + 1
                        End If


                    End If
                Next

                ' Closes the outline within SakuzuGosa as in the click handler, leaving corners 1
                ' to TakakuCount - 1.
                If SharedState.TakakuCount > 1 Then
                    If SharedState.TakakuX(SharedState.TakakuCount - 1) >= SharedState.TakakuX(1) - SharedState.SakuzuGosa _
                        And SharedState.TakakuX(SharedState.TakakuCount - 1) <= SharedState.TakakuX(1) + SharedState.SakuzuGosa _
                        And SharedState.TakakuY(SharedState.TakakuCount - 1) >= SharedState.TakakuY(1) - SharedState.SakuzuGosa _
                        And SharedState.TakakuY(SharedState.TakakuCount - 1) <= SharedState.TakakuY(1) + SharedState.SakuzuGosa Then

                        SharedState.TakakuX(SharedState.TakakuCount - 1) = SharedState.TakakuX(1)
                        SharedState.TakakuY(SharedState.TakakuCount - 1) = SharedState.TakakuY(1)
                        SharedState.TakakuCount = SharedState.TakakuCount - 1
                    Else
                        SharedState.TakakuX(SharedState.TakakuCount) = SharedState.TakakuX(1)
                        SharedState.TakakuY(SharedState.TakakuCount) = SharedState.TakakuY(1)
                    End If

                    ' Shoelace sum with wrap-around at both ends, as traced in the click handler.
                    For J = 1 To SharedState.TakakuCount - 1
                        If J = 1 Then

                            Menseki = (SharedState.TakakuX(J + 1) - SharedState.TakakuX(SharedState.TakakuCount - 1)) * SharedState.TakakuY(J)
                        ElseIf J = SharedState.TakakuCount - 1 Then
                            Menseki = Menseki + (SharedState.TakakuX(1) - SharedState.TakakuX(J - 1)) * SharedState.TakakuY(J)
                        Else
                            Menseki = Menseki + (SharedState.TakakuX(J + 1) - SharedState.TakakuX(J - 1)) * SharedState.TakakuY(J)
                        End If
                    Next

                    MensekiALL = MensekiALL + Math.Abs(Menseki)
                End If


            Next
            ' Same halving, scaling by one million and round-up to two decimals as the click
            ' handler.
            MensekiALL = MensekiALL / (1000 * 1000 * 2)

            MensekiALL = Fix(MensekiALL * 100 + 0.9) / 100
            ' Kaidate 0, 1, 2 selects Text床面積1, 2, 3; any other value computes the area but
            ' displays nothing.
            If SharedState.Kaidate = 0 Then
                Me.Text床面積1.Text = Format(MensekiALL, Messages.数値表示書式())
            ElseIf SharedState.Kaidate = 1 Then
                Me.Text床面積2.Text = Format(MensekiALL, Messages.数値表示書式())
            ElseIf SharedState.Kaidate = 2 Then
                Me.Text床面積3.Text = Format(MensekiALL, Messages.数値表示書式())
            End If
        End If
    End Sub

End Class
End Namespace
