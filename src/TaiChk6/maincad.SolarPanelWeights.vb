' Fills the solar panel area, solar panel weight and attic area boxes of the roof weight section,
' for roof panels 1 to 3. The area handlers copy a stored area from the SharedState arrays into a
' text box, rounded up to hundredths. The attic handler instead computes its area from outline
' segments in SharedState.MensekiData when such segments exist. Each weight handler multiplies the
' load box by the area box that the matching area handler filled, so area must be set before
' weight. Every handler blanks the boxes derived from the value it changed, and when Check未計算 is
' checked it tints the affected group boxes RGB 230,255,230.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic
Imports System
Imports System.Math
Imports Microsoft.VisualBasic.PowerPacks
Imports StructuralCalc


Namespace TaiChk6
Partial Public Class maincad
	Inherits System.Windows.Forms.Form
#Region "太陽光発電　荷重計算 面積1 クリック領域"
    ''' <summary>
    ''' Shows panel 1's area from element Kaidate + 1 of 重太陽Ｐ面積. With TaiyoPsentakuNo 4 it only
    ''' shows a message and changes nothing. Otherwise both branches blank the roof weight, seismic
    ''' roof weight and panel weight boxes, because those values were based on the area being
    ''' replaced.
    ''' </summary>
    Private Sub UpdateSolarArea1(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button太陽Ｐ面積計算1.Click

        Dim dblKei As Double

        dblKei = 0

        If SharedState.TaiyoPsentakuNo = 4 Then
            MessageBox.Show(Messages.OutMsg("００１１"), Messages.OutMsg("Ｇ００１"), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        '①データを計算

        If SharedState.重太陽Ｐ面積(SharedState.Kaidate + 1) = 0 Then
            MessageBox.Show(Messages.OutMsg("００３５"), Messages.OutMsg("Ｇ００１"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Text太陽Ｐ面積1.Text = ""
            Text屋根重量1.Text = ""
            Text屋根地震時重量1.Text = ""
            Text太陽Ｐ重量1.Text = ""
            If Check未計算.Checked Then
                Group屋根重量1.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(230, Byte), Integer))
                GroupBox64.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(230, Byte), Integer))
            End If
        Else
            MessageBox.Show(Messages.OutMsg("００１３"), Messages.OutMsg("Ｇ００１"), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            dblKei = SharedState.重太陽Ｐ面積(SharedState.Kaidate + 1)
            ' Fix(x*100 + 0.9)/100 rounds up to the next hundredth only when the part beyond
            ' hundredths is at least 0.001. For example, 12.341 becomes 1235.0 and so 12.35, while
            ' 12.3405 becomes 1234.95, truncates to 1234 and gives 12.34.
            dblKei = Fix(dblKei * 100 + 0.9) / 100
            Text太陽Ｐ面積1.Text = Format(dblKei, Messages.OutPutKeta(4))

            Text屋根重量1.Text = ""
            Text屋根地震時重量1.Text = ""
            Text太陽Ｐ重量1.Text = ""
            If Check未計算.Checked Then
                Group屋根重量1.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(230, Byte), Integer))
                GroupBox64.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(230, Byte), Integer))
            End If
        End If

    End Sub
#End Region

#Region "太陽Ｐ重量計算1 クリック領域"
    ''' <summary>
    ''' Weight is load times area, both read back from text boxes with Val, so an empty or
    ''' non-numeric box counts as 0 and gives weight 0. The area box is written by UpdateSolarArea1,
    ''' which must run first. For example, load 1.5 and area 10.01 give 15.015, then 1502.4
    ''' truncated to 1502, shown as 15.02. The result is held in a Single, while the area handlers
    ''' use Double.
    ''' </summary>
    Private Sub CalcSolarWeight1(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button太陽Ｐ重量計算1.Click

        Dim sngWeight As Single
        sngWeight = 0

        sngWeight = Val(Text太陽Ｐ荷重1.Text)
        sngWeight = sngWeight * Val(Text太陽Ｐ面積1.Text)
        sngWeight = Fix(sngWeight * 100 + 0.9) / 100


        Text太陽Ｐ重量1.Text = Format(sngWeight, Messages.OutPutKeta(4))

        ' The seismic roof weight is based on this weight, so it stays blank until recomputed.
        Text屋根地震時重量1.Text = ""

        If Check未計算.Checked Then
            Group屋根重量1.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(230, Byte), Integer))
            GroupBox64.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(230, Byte), Integer))
        End If

    End Sub
#End Region

#Region "太陽光発電　荷重計算 面積2 クリック領域"
    ''' <summary>
    ''' Panel 2 reads the area at index Kaidate itself (2 or 1), whereas panel 1 uses Kaidate + 1.
    ''' Each Kaidate case has its own zero-area message, and a zero area blanks the boxes and exits
    ''' early.
    ''' </summary>
    Private Sub UpdateSolarArea2(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button太陽Ｐ面積計算2.Click

        Dim dblKei As Double
        Dim intLoop As Integer

        intLoop = 0
        dblKei = 0

        If SharedState.TaiyoPsentakuNo = 4 Then
            MessageBox.Show(Messages.OutMsg("００１１"), Messages.OutMsg("Ｇ００１"), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        '①データを計算

        If SharedState.Kaidate = 2 Then
            intLoop = 2
            If SharedState.重太陽Ｐ面積(intLoop) = 0 Then
                MessageBox.Show(Messages.OutMsg("００２２"), Messages.OutMsg("Ｇ００１"), MessageBoxButtons.OK, MessageBoxIcon.Information)
                Text太陽Ｐ面積2.Text = ""
                Text太陽Ｐ重量2.Text = ""
                Text屋根地震時重量2.Text = ""
                Text太陽Ｐ重量2.Text = ""
                If Check未計算.Checked Then
                    Group屋根重量2.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(230, Byte), Integer))
                End If
                Exit Sub
            End If
        ElseIf SharedState.Kaidate = 1 Then
            intLoop = 1
            If SharedState.重太陽Ｐ面積(intLoop) = 0 Then
                MessageBox.Show(Messages.OutMsg("００１２"), Messages.OutMsg("Ｇ００１"), MessageBoxButtons.OK, MessageBoxIcon.Information)
                Text太陽Ｐ面積2.Text = ""
                Text太陽Ｐ重量2.Text = ""
                Text屋根地震時重量2.Text = ""
                Text太陽Ｐ重量2.Text = ""
                If Check未計算.Checked Then
                    Group屋根重量2.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(230, Byte), Integer))
                End If
                Exit Sub
            End If
        End If


        ' This line is also reached when Kaidate is neither 1 nor 2. In that case intLoop is still
        ' 0, so element 0 is read and shown without any zero check.
        MessageBox.Show(Messages.OutMsg("００１３"), Messages.OutMsg("Ｇ００１"), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        dblKei = SharedState.重太陽Ｐ面積(intLoop)
        dblKei = Fix(dblKei * 100 + 0.9) / 100
        Text太陽Ｐ面積2.Text = Format(dblKei, Messages.OutPutKeta(4))

        Text屋根地震時重量2.Text = ""
        Text太陽Ｐ重量2.Text = ""
        If Check未計算.Checked Then
            Group屋根重量2.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(230, Byte), Integer))
        End If

    End Sub
#End Region

#Region "太陽Ｐ重量計算2　クリック領域"
    ''' <summary>
    ''' Same calculation as CalcSolarWeight1, using the area written by UpdateSolarArea2; only
    ''' Group屋根重量2 is tinted.
    ''' </summary>
    Private Sub CalcSolarWeight2(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button太陽Ｐ重量計算2.Click

        Dim sngWeight As Single
        sngWeight = 0

        sngWeight = Val(Text太陽Ｐ荷重2.Text)
        sngWeight = sngWeight * Val(Text太陽Ｐ面積2.Text)
        sngWeight = Fix(sngWeight * 100 + 0.9) / 100


        Text太陽Ｐ重量2.Text = Format(sngWeight, Messages.OutPutKeta(4))

        Text屋根地震時重量2.Text = ""

        If Check未計算.Checked Then
            Group屋根重量2.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(230, Byte), Integer))
        End If

    End Sub
#End Region

#Region "太陽Ｐ面積計算3 クリック領域"
    ''' <summary>
    ''' Panel 3 always uses element 1 of 重太陽Ｐ面積 whatever Kaidate is. Besides the weight boxes, it
    ''' also blanks Text屋根採用重量3, which depends on this area.
    ''' </summary>
    Private Sub UpdateSolarArea3(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button太陽Ｐ面積計算3.Click


        Dim dblKei As Double

        dblKei = 0

        If SharedState.TaiyoPsentakuNo = 4 Then
            MessageBox.Show(Messages.OutMsg("００１１"), Messages.OutMsg("Ｇ００１"), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        '①データを計算
        If SharedState.重太陽Ｐ面積(1) = 0 Then
            MessageBox.Show(Messages.OutMsg("００１２"), Messages.OutMsg("Ｇ００１"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Text太陽Ｐ面積3.Text = ""
            Text太陽Ｐ重量3.Text = ""
            Text屋根採用重量3.Text = ""
            Text屋根地震時重量3.Text = ""
            Text太陽Ｐ重量3.Text = ""
            If Check未計算.Checked Then
                Group屋根重量3.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(230, Byte), Integer))
            End If
        Else
            MessageBox.Show(Messages.OutMsg("００１３"), Messages.OutMsg("Ｇ００１"), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            dblKei = SharedState.重太陽Ｐ面積(1)
            dblKei = Fix(dblKei * 100 + 0.9) / 100
            Text太陽Ｐ面積3.Text = Format(dblKei, Messages.OutPutKeta(4))

            Text屋根採用重量3.Text = ""
            Text屋根地震時重量3.Text = ""
            Text太陽Ｐ重量3.Text = ""
            If Check未計算.Checked Then
                Group屋根重量3.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(230, Byte), Integer))
            End If
        End If

    End Sub
#End Region

#Region "太陽Ｐ重量計算3 クリック領域"
    ''' <summary>
    ''' Same calculation as the other weight handlers, using the area from UpdateSolarArea3. It also
    ''' blanks Text屋根採用重量3 along with the seismic box, since both follow from the panel weight.
    ''' </summary>
    Private Sub CalcSolarWeight3(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button太陽Ｐ重量計算3.Click

        Dim sngWeight As Single
        sngWeight = 0

        sngWeight = Val(Text太陽Ｐ荷重3.Text)
        sngWeight = sngWeight * Val(Text太陽Ｐ面積3.Text)
        sngWeight = Fix(sngWeight * 100 + 0.9) / 100


        Text太陽Ｐ重量3.Text = Format(sngWeight, Messages.OutPutKeta(4))

        Text屋根採用重量3.Text = ""
        Text屋根地震時重量3.Text = ""


        If Check未計算.Checked Then
            Group屋根重量3.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(230, Byte), Integer))
        End If

    End Sub
#End Region

#Region "小屋裏面積計算1 クリック領域"
    ''' <summary>
    ''' The attic area for panel 1 has two sources. If any MensekiData row has column 0 = 4, column
    ''' 7 = 3 and column 8 equal to a group number from 1 to KobetuMensekiCount, the area is
    ''' computed from those rows at DataArari. Otherwise the stored 重小屋裏面積(Kaidate + 1) is shown, or
    ''' a message and a blank box if it is zero.
    ''' </summary>
    Private Sub CalcAtticArea1(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button小屋裏面積計算1.Click

        Dim dblKei As Double
        Dim dblMen_Kei As Double

        Dim intLoop As Integer
        Dim intLoop2 As Integer
        Dim Ret As Integer

        Ret = 0

        dblKei = 0
        dblMen_Kei = 0

        ' This loop is only an existence check: it jumps at the first matching row and accumulates
        ' nothing.
        For intLoop = 1 To SharedState.KobetuMensekiCount

            For intLoop2 = 0 To SharedState.MensekiCount - 1
                If SharedState.MensekiData(intLoop2, 0) = 4 And _
                    SharedState.MensekiData(intLoop2, 7) = 3 And SharedState.MensekiData(intLoop2, 8) = intLoop Then
                    GoTo DataArari
                End If
            Next intLoop2


        Next intLoop


        '②データがないとき

        If SharedState.重小屋裏面積(SharedState.Kaidate + 1) = 0 Then
            MessageBox.Show(Messages.OutMsg("００４３"), Messages.OutMsg("Ｇ００１"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Text小屋裏面積1.Text = ""
        Else
            MessageBox.Show(Messages.OutMsg("００４４"), Messages.OutMsg("Ｇ００１"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            dblMen_Kei = SharedState.重小屋裏面積(SharedState.Kaidate + 1)
            dblMen_Kei = Fix(dblMen_Kei * 100 + 0.9) / 100
            Text小屋裏面積1.Text = Format(dblMen_Kei, Messages.OutPutKeta(4))
        End If

        Text小屋裏地震時重量1.Text = ""
        Text屋根地震時重量1.Text = ""

        If Check未計算.Checked Then
            Group屋根重量1.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(230, Byte), Integer))
            GroupBox64.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(230, Byte), Integer))
        End If

        ' Without this exit, control would fall through into the geometry path below the label.
        Exit Sub

' Each matching row is one outline segment, with columns 1,2 holding its start point and 4,5 its
' end point. The first row gives vertices 1 and 2; later rows add only their end point. The rows
' of one group must therefore follow each other along the outline in array order, and their start
' points are never checked.
DataArari:

        '④処理
        For intLoop = 1 To SharedState.KobetuMensekiCount
            '座標計算

            SharedState.TakakuCount = 1

            ' TakakuCount is always the next free vertex slot, and the value 1 marks that no row
            ' has been taken yet. A group without rows leaves it at 1 and adds nothing to the
            ' total. The shared TakakuX and TakakuY arrays are overwritten for every group.
            dblKei = 0


                For intLoop2 = 0 To SharedState.MensekiCount - 1
                    If SharedState.MensekiData(intLoop2, 0) = 4 And _
                        SharedState.MensekiData(intLoop2, 7) = 3 And SharedState.MensekiData(intLoop2, 8) = intLoop Then

                        '面積計算 1通目
                        If SharedState.TakakuCount = 1 Then    '最初の呼び出しのとき

                            SharedState.TakakuX(1) = SharedState.MensekiData(intLoop2, 1)
                            SharedState.TakakuY(1) = SharedState.MensekiData(intLoop2, 2)
                            SharedState.TakakuX(2) = SharedState.MensekiData(intLoop2, 4)
                            SharedState.TakakuY(2) = SharedState.MensekiData(intLoop2, 5)

                            SharedState.TakakuCount = 3

                        Else
                            SharedState.TakakuX(SharedState.TakakuCount) = SharedState.MensekiData(intLoop2, 4)
                            SharedState.TakakuY(SharedState.TakakuCount) = SharedState.MensekiData(intLoop2, 5)

                            SharedState.TakakuCount = SharedState.TakakuCount + 1

                        End If

                    End If
                Next intLoop2

                '   終了座標と開始座標が近い時は終了座標を外す。
                If SharedState.TakakuCount > 1 Then
                    ' If the last vertex lies within SakuzuGosa of vertex 1 in both X and Y, the
                    ' outline is already closed. That vertex is then dropped so the first corner
                    ' is not counted twice. Otherwise a copy of vertex 1 is stored just past the
                    ' last vertex. In both cases vertices 1 to TakakuCount − 1 are the corners
                    ' used below.
                    If (SharedState.TakakuX(SharedState.TakakuCount - 1) >= SharedState.TakakuX(1) - SharedState.SakuzuGosa And SharedState.TakakuX(SharedState.TakakuCount - 1) <= SharedState.TakakuX(1) + SharedState.SakuzuGosa) And _
                        (SharedState.TakakuY(SharedState.TakakuCount - 1) >= SharedState.TakakuY(1) - SharedState.SakuzuGosa And SharedState.TakakuY(SharedState.TakakuCount - 1) <= SharedState.TakakuY(1) + SharedState.SakuzuGosa) Then
                        SharedState.TakakuX(SharedState.TakakuCount - 1) = SharedState.TakakuX(1)
                        SharedState.TakakuY(SharedState.TakakuCount - 1) = SharedState.TakakuY(1)
                        SharedState.TakakuCount = SharedState.TakakuCount - 1
                    Else
                        SharedState.TakakuX(SharedState.TakakuCount) = SharedState.TakakuX(1)
                        SharedState.TakakuY(SharedState.TakakuCount) = SharedState.TakakuY(1)
                    End If


                    '面積計算処理
                    For intLoop2 = 1 To SharedState.TakakuCount - 1

                        ' This is the shoelace sum of Y_i × (X_{i+1} − X_{i−1}) over n =
                        ' TakakuCount − 1 vertices, where i = 1 wraps to X_n and i = n wraps to
                        ' X_1. Its absolute value is twice the polygon area in either winding
                        ' direction. A group with only two vertices contributes 0.
                        If intLoop2 = 1 Then
                            dblKei = (SharedState.TakakuX(intLoop2 + 1) - SharedState.TakakuX(SharedState.TakakuCount - 1)) * SharedState.TakakuY(intLoop2)
                        ElseIf intLoop2 = SharedState.TakakuCount - 1 Then
                            dblKei = dblKei + (SharedState.TakakuX(1) - SharedState.TakakuX(intLoop2 - 1)) * SharedState.TakakuY(intLoop2)
                        Else
                            dblKei = dblKei + (SharedState.TakakuX(intLoop2 + 1) - SharedState.TakakuX(intLoop2 - 1)) * SharedState.TakakuY(intLoop2)

                        End If

                    Next


                    '面積計算
                    dblMen_Kei = dblMen_Kei + Abs(dblKei)
                End If


        Next intLoop
        ' Each group added twice its area, so one halving here covers the total, and the 1,000,000
        ' divisor scales the squared coordinates. For example, corners (0,0), (2000,0),
        ' (2000,1000), (0,1000) give terms 0, 0, −2,000,000 and −2,000,000. Their absolute sum
        ' 4,000,000 divided by 1,000,000 and by 2 gives 2, shown as 2.00.
        dblMen_Kei = dblMen_Kei / 1000000 / 2
        dblMen_Kei = Fix(dblMen_Kei * 100 + 0.9) / 100
        Text小屋裏面積1.Text = Format(dblMen_Kei, Messages.OutPutKeta(4))

        ' The new area makes the attic and roof seismic weights out of date, so both are blanked.
        Text小屋裏地震時重量1.Text = ""
        Text屋根地震時重量1.Text = ""

        If Check未計算.Checked Then
            Group屋根重量1.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(230, Byte), Integer))
            GroupBox64.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(230, Byte), Integer))
        End If
        Exit Sub
    End Sub
#End Region

End Class
End Namespace
