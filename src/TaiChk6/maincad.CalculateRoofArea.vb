' Computes a roof area and a seismic floor area when the button is clicked, and writes both to
' text boxes on the form. Each area comes from one of two sources. If segment rows in
' SharedState.MensekiData match, closed polygons are built from them and summed. If none match,
' the stored floor area SharedState.重床面積 is used for the storey chosen by SharedState.Kaidate (0,
' 1 or 2). Polygon vertices are built in the shared TakakuX/TakakuY arrays, so the handler
' overwrites what those arrays and SharedState.TakakuCount held before. Control moves by GoTo
' labels: roof search, roof fallback or polygon sum, seismic search, seismic fallback or polygon
' sum, then a final clear and highlight.
Option Strict Off
Option Explicit On

Imports System.Math
Imports Microsoft.VisualBasic.PowerPacks
Imports System
Imports Microsoft.Win32
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs two stages in order, roof area and then seismic floor area, and they share these
    ''' locals. area and partialSum carry values across labels, so the resets further down matter.
    ''' </summary>
    Private Sub CalculateRoofArea(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button屋根面積計算1.Click
        Dim i As Integer
        Dim count As Integer
        Dim region As Integer
        Dim floorCode As Integer
        Dim partialSum As Double
        Dim area As Double
        i = 0
        count = 0
        region = 0
        floorCode = 0
        partialSum = 0
        area = 0
        ' Checks each region for at least one roof segment row, meaning column 0 is 4, column 7 is
        ' 4 and column 8 is the region number. The first hit jumps to the polygon computation.
        ' With no hit, or with KobetuMensekiCount at 0, the stored floor area is used instead.
        For region = 1 To SharedState.KobetuMensekiCount
            For i = 0 To SharedState.MensekiCount - 1
                If SharedState.MensekiData(i, 0) = 4 And SharedState.MensekiData(i, 7) = 4 And SharedState.MensekiData(i, 8) = region Then GoTo RoofPolygonFound
            Next
        Next
        '屋根面積の計算
        If SharedState.Kaidate = 0 Then
            Label282.Text = Messages.ºП()
            ' A stored area of zero leaves nothing to fall back on. The roof fields, including the
            ' seismic weight box, are cleared and control moves on to the seismic stage.
            If SharedState.重床面積(1) = 0 Then
                MessageBox.Show(Messages.ºР(), Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Information)
                Text屋根地震時重量1.Text = ""
                Text屋根面積01.Text = ""
                Text屋根面積1.Text = ""
            Else
                ' Radio軒の出10 changes only the message shown; the area computation below is the
                ' same either way.
                If Radio軒の出10.Checked = True Then
                    MessageBox.Show(Messages.ºС(), Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show(Messages.ºТ(), Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End If
                area = SharedState.重床面積(1)
                ' Rounds up to two decimals unless the part past the hundredths is under a tenth
                ' of a hundredth. For 12.341: 1234.1 + 0.9 = 1235, giving 12.35. For 12.3405:
                ' 1234.95 truncates to 1234, giving 12.34.
                area = Fix(area * 100 + 0.9) / 100
                Text屋根面積01.Text = Format(area, Messages.ieo())
                ' The coefficient is read with Val, so non-numeric text counts as 0 and gives an
                ' area of 0. The product is rounded the same way: 12.35 × 1.1 = 13.585, then
                ' 1358.5 + 0.9 = 1359.4, which gives 13.59.
                area = Fix(area * Val(Text軒の出係数1.Text) * 100 + 0.9) / 100
                Text屋根面積1.Text = Format(area, Messages.ieo())
            End If
        ElseIf SharedState.Kaidate = 1 Then
            Label282.Text = Messages.ºУ()
            If SharedState.重床面積(2) = 0 Then
                MessageBox.Show(Messages.ºФ(), Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Information)
                Text屋根地震時重量1.Text = ""
                Text屋根面積01.Text = ""
                Text屋根面積1.Text = ""
            Else
                If Radio軒の出10.Checked = True Then
                    MessageBox.Show(Messages.ºЧ(), Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show(Messages.ºЦ(), Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End If
                area = SharedState.重床面積(2)
                area = Fix(area * 100 + 0.9) / 100
                Text屋根面積01.Text = Format(area, Messages.ieo())
                area = Fix(area * Val(Text軒の出係数1.Text) * 100 + 0.9) / 100
                Text屋根面積1.Text = Format(area, Messages.ieo())
            End If
        ElseIf SharedState.Kaidate = 2 Then
            Label282.Text = Messages.qjl()
            If SharedState.重床面積(3) = 0 Then
                MessageBox.Show(Messages.ºШ(), Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Information)
                Text屋根地震時重量1.Text = ""
                Text屋根面積01.Text = ""
                Text屋根面積1.Text = ""
            Else
                If Radio軒の出10.Checked = True Then
                    MessageBox.Show(Messages.ºЩ(), Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show(Messages.ºЪ(), Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End If
                area = SharedState.重床面積(3)
                area = Fix(area * 100 + 0.9) / 100
                Text屋根面積01.Text = Format(area, Messages.ieo())
                area = Fix(area * Val(Text軒の出係数1.Text) * 100 + 0.9) / 100
                Text屋根面積1.Text = Format(area, Messages.ieo())
            End If
        End If
        ' Skips the polygon branch. When Kaidate is not 0, 1 or 2, no roof field has been touched
        ' at all.
        GoTo SeismicArea

RoofPolygonFound:
        ' Reached only from the search above, so area is still 0 here; it then accumulates the
        ' polygon area of each region.
        MessageBox.Show(Messages.ºЫ(), Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        Label282.Text = Messages.ºЉ()
        For region = 1 To SharedState.KobetuMensekiCount
            ' TakakuCount is the next free slot. Vertices sit in slots 1 to TakakuCount - 1, and
            ' the value 1 marks a region with no segment yet.
            SharedState.TakakuCount = 1
            partialSum = 0
            For i = 0 To SharedState.MensekiCount - 1
                If SharedState.MensekiData(i, 0) = 4 And SharedState.MensekiData(i, 7) = 4 And SharedState.MensekiData(i, 8) = region Then
                    ' The first matching row supplies both its start point (columns 1, 2) and its
                    ' end point (columns 4, 5). Each later row adds only its end point, so rows
                    ' must come in chain order, each starting where the previous one ended.
                    If SharedState.TakakuCount = 1 Then
                        SharedState.TakakuX(1) = SharedState.MensekiData(i, 1)
                        SharedState.TakakuY(1) = SharedState.MensekiData(i, 2)
                        SharedState.TakakuX(2) = SharedState.MensekiData(i, 4)
                        SharedState.TakakuY(2) = SharedState.MensekiData(i, 5)
                        SharedState.TakakuCount = 3
                    Else
                        SharedState.TakakuX(SharedState.TakakuCount) = SharedState.MensekiData(i, 4)
                        SharedState.TakakuY(SharedState.TakakuCount) = SharedState.MensekiData(i, 5)
                        SharedState.TakakuCount = SharedState.TakakuCount + 1
                    End If
                End If
            Next
            ' True only when at least one row matched, so a region without segments adds nothing.
            If SharedState.TakakuCount > 1 Then
                ' If the last vertex lies within SakuzuGosa of the first in both X and Y, it is
                ' treated as the closing point: it is snapped onto the first and dropped from the
                ' count. Otherwise a copy of the first vertex goes just past the last. Either way,
                ' slots 1 to TakakuCount - 1 hold the distinct vertices and slot TakakuCount
                ' repeats the first.
                If SharedState.TakakuX(SharedState.TakakuCount - 1) >= SharedState.TakakuX(1) - SharedState.SakuzuGosa And SharedState.TakakuX(SharedState.TakakuCount - 1) <= SharedState.TakakuX(1) + SharedState.SakuzuGosa And SharedState.TakakuY(SharedState.TakakuCount - 1) >= SharedState.TakakuY(1) - SharedState.SakuzuGosa And SharedState.TakakuY(SharedState.TakakuCount - 1) <= SharedState.TakakuY(1) + SharedState.SakuzuGosa Then
                    SharedState.TakakuX(SharedState.TakakuCount - 1) = SharedState.TakakuX(1)
                    SharedState.TakakuY(SharedState.TakakuCount - 1) = SharedState.TakakuY(1)
                    SharedState.TakakuCount = SharedState.TakakuCount - 1
                Else
                    SharedState.TakakuX(SharedState.TakakuCount) = SharedState.TakakuX(1)
                    SharedState.TakakuY(SharedState.TakakuCount) = SharedState.TakakuY(1)
                End If
                ' Shoelace sum of y(i) × (x(next) − x(previous)), wrapping at both ends: the first
                ' vertex takes the last as its previous, and the last takes the first as its next.
                ' For the square (0,0), (10,0), (10,10), (0,10) the terms are 0, 0, −100 and −100.
                ' The total of −200 is twice the area of 100.
                For i = 1 To SharedState.TakakuCount - 1
                    If i = 1 Then
                        partialSum = (SharedState.TakakuX(i + 1) - SharedState.TakakuX(SharedState.TakakuCount - 1)) * SharedState.TakakuY(i)
                    ElseIf i = SharedState.TakakuCount - 1 Then
                        partialSum = partialSum + (SharedState.TakakuX(1) - SharedState.TakakuX(i - 1)) * SharedState.TakakuY(i)
                    Else
                        partialSum = partialSum + (SharedState.TakakuX(i + 1) - SharedState.TakakuX(i - 1)) * SharedState.TakakuY(i)
                    End If
                Next
                ' Taking the absolute value makes the result the same whether the segments run
                ' clockwise or counter-clockwise.
                area = area + Math.Abs(partialSum)
            End If
        Next
        ' Dividing by 2 turns the summed doubled areas into areas; the further factor of 1,000,000
        ' rescales the coordinate units.
        area = area / 2000000#
        area = Fix(area * 100 + 0.9) / 100
        Text屋根面積01.Text = Format(area, Messages.ieo())
        ' The polygon result becomes the final roof area without the coefficient, and Radio軒の出10
        ' is forced on.
        Radio軒の出10.Checked = True
        Text屋根面積1.Text = Text屋根面積01.Text
        '地震時荷重計算
        '検索用の数値を求める
SeismicArea:
        ' Maps Kaidate 0, 1 and 2 to floor codes 1, 2 and 3 for matching column 0. Any other
        ' Kaidate leaves floorCode at 0, which the search then uses as the floor code.
        If SharedState.Kaidate = 2 Then
            floorCode = 3
        ElseIf SharedState.Kaidate = 1 Then
            floorCode = 2
        ElseIf SharedState.Kaidate = 0 Then
            floorCode = 1
        End If
        '該当地震時の屋根部分
        For region = 1 To SharedState.KobetuMensekiCount
            For i = 0 To SharedState.MensekiCount - 1
                ' Seismic segments are rows on the chosen floor code whose column 7 is 1, searched
                ' region by region as for the roof.
                If SharedState.MensekiData(i, 0) = floorCode And SharedState.MensekiData(i, 7) = 1 And SharedState.MensekiData(i, 8) = region Then GoTo SeismicPolygonFound
            Next
        Next

        '地震用仮想梁が存在しないときの処理
        If SharedState.Kaidate = 0 Then
            ' With no seismic segments, the stored floor area of the same storey is rounded and
            ' shown. If that stored area is zero, the roof fields are cleared instead and
            ' Text屋根床面積1 is left as it was.
            If SharedState.重床面積(1) = 0 Then
                MessageBox.Show(Messages.ºδ(), Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Information)
                Text屋根地震時重量1.Text = ""
                Text屋根面積01.Text = ""
                Text屋根面積1.Text = ""
            Else
                MessageBox.Show(Messages.ºЬ(), Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Information)
                area = SharedState.重床面積(1)
                area = Fix(area * 100 + 0.9) / 100
                Text屋根床面積1.Text = Format(area, Messages.ieo())
            End If
        ElseIf SharedState.Kaidate = 1 Then
            If SharedState.重床面積(2) = 0 Then
                MessageBox.Show(Messages.ºβ(), Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Information)
                Text屋根地震時重量1.Text = ""
                Text屋根面積01.Text = ""
                Text屋根面積1.Text = ""
            Else
                MessageBox.Show(Messages.ºЭ(), Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Information)
                area = SharedState.重床面積(2)
                area = Fix(area * 100 + 0.9) / 100
                Text屋根床面積1.Text = Format(area, Messages.ieo())
            End If
        ElseIf SharedState.Kaidate = 2 Then
            If SharedState.重床面積(3) = 0 Then
                MessageBox.Show(Messages.ºη(), Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Information)
                Text屋根地震時重量1.Text = ""
                Text屋根面積01.Text = ""
                Text屋根面積1.Text = ""
            Else
                MessageBox.Show(Messages.ºЮ(), Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Information)
                area = SharedState.重床面積(3)
                area = Fix(area * 100 + 0.9) / 100
                Text屋根床面積1.Text = Format(area, Messages.ieo())
            End If
        End If

        GoTo Finish

SeismicPolygonFound:
        ' Only the notice depends on Kaidate; the computation below uses floorCode.
        If SharedState.Kaidate = 0 Then
            MessageBox.Show(Messages.ºЯ(), Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        ElseIf SharedState.Kaidate = 1 Then
            MessageBox.Show(Messages.ºа(), Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        ElseIf SharedState.Kaidate = 2 Then
            MessageBox.Show(Messages.ºб(), Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If

        '地震用仮想梁が存在するときの処理
        count = 0
        ' area must be reset here because the roof polygon path may have left its total in it.
        area = 0
        ' Uses the same chain assembly, closure and shoelace sum as the roof stage, applied to the
        ' seismic rows.
        For region = 1 To SharedState.KobetuMensekiCount
            SharedState.TakakuCount = 1
            partialSum = 0
            For i = 0 To SharedState.MensekiCount - 1
                If SharedState.MensekiData(i, 0) = floorCode And SharedState.MensekiData(i, 7) = 1 And SharedState.MensekiData(i, 8) = region Then
                    If SharedState.TakakuCount = 1 Then
                        SharedState.TakakuX(1) = SharedState.MensekiData(i, 1)
                        SharedState.TakakuY(1) = SharedState.MensekiData(i, 2)
                        SharedState.TakakuX(2) = SharedState.MensekiData(i, 4)
                        SharedState.TakakuY(2) = SharedState.MensekiData(i, 5)
                        SharedState.TakakuCount = 3
                    Else
                        SharedState.TakakuX(SharedState.TakakuCount) = SharedState.MensekiData(i, 4)
                        SharedState.TakakuY(SharedState.TakakuCount) = SharedState.MensekiData(i, 5)
                        SharedState.TakakuCount = SharedState.TakakuCount + 1
                    End If
                End If
            Next
            If SharedState.TakakuCount > 1 Then
                If SharedState.TakakuX(SharedState.TakakuCount - 1) >= SharedState.TakakuX(1) - SharedState.SakuzuGosa And SharedState.TakakuX(SharedState.TakakuCount - 1) <= SharedState.TakakuX(1) + SharedState.SakuzuGosa And SharedState.TakakuY(SharedState.TakakuCount - 1) >= SharedState.TakakuY(1) - SharedState.SakuzuGosa And SharedState.TakakuY(SharedState.TakakuCount - 1) <= SharedState.TakakuY(1) + SharedState.SakuzuGosa Then
                    SharedState.TakakuX(SharedState.TakakuCount - 1) = SharedState.TakakuX(1)
                    SharedState.TakakuY(SharedState.TakakuCount - 1) = SharedState.TakakuY(1)
                    SharedState.TakakuCount = SharedState.TakakuCount - 1
                Else
                    SharedState.TakakuX(SharedState.TakakuCount) = SharedState.TakakuX(1)
                    SharedState.TakakuY(SharedState.TakakuCount) = SharedState.TakakuY(1)
                End If
                For i = 1 To SharedState.TakakuCount - 1
                    If i = 1 Then
                        partialSum = (SharedState.TakakuX(i + 1) - SharedState.TakakuX(SharedState.TakakuCount - 1)) * SharedState.TakakuY(i)
                    ElseIf i = SharedState.TakakuCount - 1 Then
                        partialSum = partialSum + (SharedState.TakakuX(1) - SharedState.TakakuX(i - 1)) * SharedState.TakakuY(i)
                    Else
                        partialSum = partialSum + (SharedState.TakakuX(i + 1) - SharedState.TakakuX(i - 1)) * SharedState.TakakuY(i)
                    End If
                Next
                ' count tallies the regions that produced a polygon.
                count = count + 1
                area = area + Math.Abs(partialSum)
            End If
        Next
        ' Same scaling and rounding as the roof result, written to the floor area box.
        area = area / 2000000#
        area = Fix(area * 100 + 0.9) / 100
        Text屋根床面積1.Text = Format(area, Messages.ieo())

' Every path ends here, so the seismic weight box is emptied after each click.
Finish:
        '地震時荷重強調2
        Text屋根地震時重量1.Text = ""
        If Check未計算.Checked = True Then
            ' Both groups get a light green background when Check未計算 is checked. This handler does
            ' not restore the colour when the box is unchecked.
            Group屋根重量1.BackColor = Color.FromArgb(230, 255, 230)
            GroupBox64.BackColor = Color.FromArgb(230, 255, 230)
        End If
    End Sub

End Class
End Namespace
