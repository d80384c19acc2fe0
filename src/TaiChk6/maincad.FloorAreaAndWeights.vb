' Works out plan areas and seismic weights on this form. Two handlers turn chains of line segments
' stored in SharedState.MensekiData into polygon areas, one for a floor and one for a balcony. Two
' other handlers multiply per-area loads typed into text boxes by the areas shown. The area
' handlers choose a layer code from SharedState.Kaidate and measure every matching group with the
' shoelace formula. When no segments match, they fall back to a stored total. Each area handler
' blanks its matching weight box, so the weight button must be pressed again after the area
' changes; all four handlers hold _isCalculating2 True while they run and reset it before
' returning.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.PowerPacks
Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits Form

#Region "床面積計算2"
    ''' <summary>
    ''' Sets Text床面積2 from rows whose column 0 equals the layer code, column 7 equals 1 and column 8
    ''' names a group from 1 to KobetuMensekiCount. Each group is closed into a polygon and the
    ''' absolute areas of all groups are summed.
    ''' </summary>
    Private Sub CalculateFloorArea2(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button床面積計算2.Click
        Dim i, ii, j, k As Integer
        Dim w0, w1, W2, ws As Double
        Dim B2 As Integer

        k = 0
        i = 0
        ii = 0
        B2 = 0
        w0 = 0
        W1 = 0
        w2 = 0
        ws = 0


        _isCalculating2 = True
        '面積計算
        If SharedState.Kaidate = 1 Then
            ' Kaidate 1 selects layer code 1 and Kaidate 2 selects code 2. Any other value leaves
            ' B2 at 0, which matches only rows coded 0 and skips both stored-area branches below.
            B2 = 1
        Else
            If SharedState.Kaidate = 2 Then
                B2 = 2
            End If
        End If
        ' A single matching row in any group is enough to jump to the polygon calculation. Only
        ' when there is none does the code fall through to the stored totals.
        For k = 1 To SharedState.KobetuMensekiCount
            For i = 0 To SharedState.MensekiCount - 1
                If SharedState.MensekiData(i, 0) = B2 And SharedState.MensekiData(i, 7) = 1 And SharedState.MensekiData(i, 8) = k Then
                    GoTo Line0
                End If
            Next
        Next
        ' No outline matched, so the stored 重床面積 value for this layer is shown instead. A zero
        ' there clears both boxes after an informational message.
        If B2 = 2 Then
            If SharedState.重床面積(2) = 0 Then
                MessageBox.Show(Messages.ºβ, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.Text床面積2.Text = ""
                Me.Text床地震時重量2.Text = ""
            Else
                MessageBox.Show(Messages.ºγ, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information)
                W1 = SharedState.重床面積(2)
                ' Rounds up to two decimals unless the excess is under a tenth of a hundredth. For
                ' example, 12.345 gives 1234.5 + 0.9 = 1235.4, cut to 1235, so 12.35; 12.3405
                ' gives 1234.95, cut to 1234, so 12.34.
                W1 = Fix(W1 * 100 + 0.9) / 100
                Me.Text床面積2.Text = Format(W1, Messages.ieo)
            End If

        Else
            If B2 = 1 Then
                If SharedState.重床面積(1) = 0 Then
                    MessageBox.Show(Messages.ºδ, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.Text床面積2.Text = ""
                    Me.Text床地震時重量2.Text = ""
                Else
                    MessageBox.Show(Messages.ºε, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    W1 = SharedState.重床面積(1)
                    W1 = Fix(W1 * 100 + 0.9) / 100
                    Me.Text床面積2.Text = Format(W1, Messages.ieo)
                End If
            End If
        End If
        ' The old weight no longer matches the new area, so it is blanked until Button床重量計算2 is
        ' pressed again.
        Me.Text床地震時重量2.Text = ""
        ' When Check未計算 is ticked, the group is tinted pale green. CalculateFloor2SeismicWeight
        ' restores the normal colour once it produces a positive weight.
        If Me.Check未計算.Checked = True Then
            Me.Group床重量2.BackColor = Color.FromArgb(230, 255, 230)
        End If
        _isCalculating2 = False
        Exit Sub
Line0:
        '小計算
        MessageBox.Show(Messages.ºζ, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        j = 0
        For k = 1 To SharedState.KobetuMensekiCount
            ' TakakuX and TakakuY are used from index 1, and TakakuCount holds the next free slot,
            ' so 1 means this group's vertex list is empty.
            SharedState.TakakuCount = 1
            w0 = 0
            For i = 0 To SharedState.MensekiCount - 1

                If SharedState.MensekiData(i, 0) = B2 And SharedState.MensekiData(i, 7) = 1 And SharedState.MensekiData(i, 8) = k Then
                    ' The first matching row supplies both its start (columns 1, 2) and its end
                    ' (columns 4, 5); later rows add only their end. The rows of a group must
                    ' therefore appear in the order they run around the outline, each starting
                    ' where the previous one ended.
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
            ' A count above 1 means at least one segment was found. A group with no rows leaves
            ' the count at 1 and adds nothing.
            If SharedState.TakakuCount > 1 Then
                ' If the last end point lies within SakuzuGosa of the first vertex in both X and
                ' Y, the outline is treated as closed. The end point is snapped onto the first
                ' vertex and dropped from the count, so the first vertex is not listed twice.
                If SharedState.TakakuX(SharedState.TakakuCount - 1) >= SharedState.TakakuX(1) - SharedState.SakuzuGosa And SharedState.TakakuX(SharedState.TakakuCount - 1) <= SharedState.TakakuX(1) + SharedState.SakuzuGosa And SharedState.TakakuY(SharedState.TakakuCount - 1) >= SharedState.TakakuY(1) - SharedState.SakuzuGosa And SharedState.TakakuY(SharedState.TakakuCount - 1) <= SharedState.TakakuY(1) + SharedState.SakuzuGosa Then
                    SharedState.TakakuX(SharedState.TakakuCount - 1) = SharedState.TakakuX(1)
                    SharedState.TakakuY(SharedState.TakakuCount - 1) = SharedState.TakakuY(1)
                    SharedState.TakakuCount = SharedState.TakakuCount - 1
                Else
                    ' An open outline is closed by copying the first vertex into the free slot,
                    ' which is not counted. In either branch, vertices 1 to TakakuCount - 1 are
                    ' the distinct corners.
                    SharedState.TakakuX(SharedState.TakakuCount) = SharedState.TakakuX(1)
                    SharedState.TakakuY(SharedState.TakakuCount) = SharedState.TakakuY(1)
                End If
                ' Shoelace sum of (X(i+1) - X(i-1)) * Y(i) over n = TakakuCount - 1 vertices, with
                ' i = 1 wrapping to X(n) and i = n wrapping to X(1); the result is twice the
                ' signed area. For the rectangle (0,0),(4000,0),(4000,3000),(0,3000) only the two
                ' upper corners contribute: (0 - 4000) * 3000 twice gives -24,000,000.
                For i = 1 To SharedState.TakakuCount - 1
                    If i = 1 Then
                        w0 = (SharedState.TakakuX(i + 1) - SharedState.TakakuX(SharedState.TakakuCount - 1)) * SharedState.TakakuY(i)
                    Else
                        If i = SharedState.TakakuCount - 1 Then
                            w0 = w0 + (SharedState.TakakuX(1) - SharedState.TakakuX(i - 1)) * SharedState.TakakuY(i)
                        Else
                            w0 = w0 + (SharedState.TakakuX(i + 1) - SharedState.TakakuX(i - 1)) * SharedState.TakakuY(i)
                        End If
                    End If
                Next
                j = j + 1
                ' The absolute value makes clockwise and counter-clockwise outlines count the
                ' same, and separate groups are always added together.
                W1 = W1 + System.Math.Abs(w0)
            End If
        Next
        ' Dividing by 2 undoes the shoelace doubling, and the further 1,000,000 scales squared
        ' coordinate units to the displayed unit. The rectangle's 24,000,000 becomes 12.
        W1 = W1 / 2000000
        W1 = Fix(W1 * 100 + 0.9) / 100
        Me.Text床面積2.Text = Format(W1, Messages.ieo)
        Me.Text床地震時重量2.Text = ""
        If Me.Check未計算.Checked = True Then
            Me.Group床重量2.BackColor = Color.FromArgb(230, 255, 230)
        End If
        _isCalculating2 = False
    End Sub
#End Region
    '------------------------------------------------------------------------------------------
#Region "床重量計算１"
    ''' <summary>
    ''' Multiplies the per-area loads in the floor-1 boxes by Text床面積1 and writes the rounded
    ''' product to Text床地震時重量1. Val reads each box's leading number, so a blank or non-numeric box
    ''' counts as 0.
    ''' </summary>
    Private Sub CalculateFloor1SeismicWeight(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button床重量計算1.Click
        Dim w1 As Single
        Dim w2 As Single
        w1 = 0
        w2 = 0
        _isCalculating2 = True
        If SharedState.Kaidate = 0 Then
            ' With Kaidate 0, only Text床仕上重量11, Text床仕上重量12 and Text床地震時積載荷重1 apply; for example,
            ' (0.5 + 0.5 + 0.6) * 50 = 80.
            w1 = (Val(Me.Text床仕上重量11.Text) + Val(Me.Text床仕上重量12.Text) + Val(Me.Text床地震時積載荷重1.Text)) * Val(Me.Text床面積1.Text)
            w1 = Fix(w1 * 100 + 0.9) / 100
            Me.Text床地震時重量1.Text = Format(w1, Messages.ieo)
        Else
            w1 = (Val(Me.Text床仕上重量11.Text) + Val(Me.Text床仕上重量12.Text) + Val(Me.Text床仕上重量13.Text) + Val(Me.Text床地震時積載荷重1.Text)) * Val(Me.Text床面積1.Text)
            w1 = Fix(w1 * 100 + 0.9) / 100
            ' Any other Kaidate adds Text床仕上重量13. When Text小屋裏面積11 is positive, it also adds a
            ' second term, (Text小屋裏荷重11 + the same live load) times that area; each term is
            ' rounded on its own before the two are added.
            If Val(Me.Text小屋裏面積11.Text) > 0 Then
                w2 = (Val(Me.Text小屋裏荷重11.Text) + Val(Me.Text床地震時積載荷重1.Text)) * Val(Me.Text小屋裏面積11.Text)
                w2 = Fix(w2 * 100 + 0.9) / 100
            End If
            Me.Text床地震時重量1.Text = Format(w1 + w2, Messages.ieo)
        End If
        ' A positive result returns the group to the normal control colour, removing any pale
        ' green tint left by an area calculation.
        If Val(Me.Text床地震時重量1.Text) > 0 Then
            Me.Group床重量1.BackColor = Color.FromKnownColor(KnownColor.Control)
        End If
        ' RefreshWeightDisplay runs after the box is written, so it sees the new weight.
        Call RefreshWeightDisplay()
        _isCalculating2 = False
        Exit Sub
    End Sub
#End Region
    '床重量計算２----------------------------------------------------------------------
#Region "床重量計算２"
    ''' <summary>
    ''' Same calculation for floor 2 using Text床面積2. Here Text床仕上重量23 is included only when Kaidate
    ''' exceeds 1, and no 小屋裏 term is added.
    ''' </summary>
    Private Sub CalculateFloor2SeismicWeight(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button床重量計算2.Click
        Dim w1 As Single
        Dim w2 As Single
        w1 = 0
        w2 = 0
        _isCalculating2 = True
        If SharedState.Kaidate <= 1 Then
            w1 = (Val(Me.Text床仕上重量21.Text) + Val(Me.Text床仕上重量22.Text) + Val(Me.Text床地震時積載荷重2.Text)) * Val(Me.Text床面積2.Text)
            w1 = Fix(w1 * 100 + 0.9) / 100
            Me.Text床地震時重量2.Text = Format(w1, Messages.ieo)
        Else
            w1 = (Val(Me.Text床仕上重量21.Text) + Val(Me.Text床仕上重量22.Text) + Val(Me.Text床仕上重量23.Text) + Val(Me.Text床地震時積載荷重2.Text)) * Val(Me.Text床面積2.Text)
            w1 = Fix(w1 * 100 + 0.9) / 100
            Me.Text床地震時重量2.Text = Format(w1, Messages.ieo)
        End If

        If Val(Me.Text床地震時重量2.Text) > 0 Then
            Me.Group床重量2.BackColor = Color.FromKnownColor(KnownColor.Control)
        End If
        Call RefreshWeightDisplay()
        _isCalculating2 = False
    End Sub
#End Region
#Region "バルコニー面積計算1"
    ''' <summary>
    ''' Same outline measurement as CalculateFloorArea2, but for rows with column 7 equal to 2. It
    ''' shows the result in Textバル面積1 and falls back to 重ＢＡＬ面積, and unlike the floor version it
    ''' shows no message before measuring.
    ''' </summary>
    Private Sub CalculateBalconyArea1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Buttonバル床面積計算1.Click
        Dim i, ii, k As Integer
        Dim w0, w1 As Double
        Dim B2 As Integer

        k = 0
        i = 0
        ii = 0
        B2 = 0
        w0 = 0
        W1 = 0


        _isCalculating2 = True
        '面積計算
        If SharedState.Kaidate = 1 Then
            ' The layer code here is one higher than in CalculateFloorArea2: Kaidate 1 selects 2
            ' and Kaidate 2 selects 3. Any other value leaves 0 and skips both stored-area
            ' branches.
            B2 = 2
        Else
            If SharedState.Kaidate = 2 Then
                B2 = 3
            End If
        End If
        For k = 1 To SharedState.KobetuMensekiCount
            For i = 0 To SharedState.MensekiCount - 1
                If SharedState.MensekiData(i, 0) = B2 And SharedState.MensekiData(i, 7) = 2 And SharedState.MensekiData(i, 8) = k Then
                    GoTo Line0
                End If
            Next
        Next
        If B2 = 3 Then
            If SharedState.重ＢＡＬ面積(2) = 0 Then
                MessageBox.Show(Messages.ºΰ, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.Textバル面積1.Text = ""
                Me.Textバル地震時重量1.Text = ""
            Else
                MessageBox.Show(Messages.ºα, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information)
                W1 = SharedState.重ＢＡＬ面積(2)
                W1 = Fix(W1 * 100 + 0.9) / 100
                Me.Textバル面積1.Text = Format(W1, Messages.ieo)
            End If

        Else
            If B2 = 2 Then
                If SharedState.重ＢＡＬ面積(1) = 0 Then
                    MessageBox.Show(Messages.ºή, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.Textバル面積1.Text = ""
                    Me.Textバル地震時重量1.Text = ""
                Else
                    MessageBox.Show(Messages.ºί, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    W1 = SharedState.重ＢＡＬ面積(1)
                    W1 = Fix(W1 * 100 + 0.9) / 100
                    Me.Textバル面積1.Text = Format(W1, Messages.ieo)
                End If
            End If
        End If
        ' The balcony weight is blanked because it was computed from the previous area.
        Me.Textバル地震時重量1.Text = ""

        If Me.Check未計算.Checked = True Then
            Me.Groupバルコニー重量1.BackColor = Color.FromArgb(230, 255, 230)
        End If
        _isCalculating2 = False
        Exit Sub
Line0:
        '小計算
        For k = 1 To SharedState.KobetuMensekiCount
            ' Vertex chaining, SakuzuGosa closure and shoelace summing follow CalculateFloorArea2
            ' step for step, so both give the same area for the same outline.
            SharedState.TakakuCount = 1
            w0 = 0
            For i = 0 To SharedState.MensekiCount - 1

                If SharedState.MensekiData(i, 0) = B2 And SharedState.MensekiData(i, 7) = 2 And SharedState.MensekiData(i, 8) = k Then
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
                        w0 = (SharedState.TakakuX(i + 1) - SharedState.TakakuX(SharedState.TakakuCount - 1)) * SharedState.TakakuY(i)
                    Else
                        If i = SharedState.TakakuCount - 1 Then
                            w0 = w0 + (SharedState.TakakuX(1) - SharedState.TakakuX(i - 1)) * SharedState.TakakuY(i)
                        Else
                            w0 = w0 + (SharedState.TakakuX(i + 1) - SharedState.TakakuX(i - 1)) * SharedState.TakakuY(i)
                        End If
                    End If
                Next
                W1 = W1 + System.Math.Abs(w0)
            End If
        Next
        ' Same scaling and round-up as the floor area: halve for the shoelace, divide by
        ' 1,000,000, then keep two decimals.
        W1 = W1 / 2000000
        W1 = Fix(W1 * 100 + 0.9) / 100
        Me.Textバル面積1.Text = Format(W1, Messages.ieo)
        Me.Textバル地震時重量1.Text = ""

        If Me.Check未計算.Checked = True Then
            Me.Groupバルコニー重量1.BackColor = Color.FromArgb(230, 255, 230)
        End If
        _isCalculating2 = False
    End Sub
#End Region
    '------------------------------------------------------------------------------------------

End Class
End Namespace
