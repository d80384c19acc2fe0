' Handlers on the maincad form that compute simplified corrected story weights and manage the
' opening-addition inputs of three walls. The correction button copies story heights, roof type
' and snow inputs into the Ju* shared fields. For each story taller than 3.2 it derives a
' roof-dependent height correction, then writes a corrected weight of the story's base weight plus
' half its own correction and half the correction of the story above, with a snow term on the top
' story only. Kaidate picks how many stories are filled: 0 fills only the 3層 controls, 1 fills 3層
' and 2層, 2 fills all three, and the 3層 controls always hold the top story. Three checkbox
' handlers enable or clear each wall's opening inputs, and a last button shows four KabeYoso
' entries.
Imports VB = Microsoft.VisualBasic
Imports StructuralCalc
Imports StructuralCalc.SharedState
Imports StructuralCalc.Messages
Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Fills the correction labels and corrected weight boxes from 構造階高, YaneSyurui, TasetuTiku and
    ''' the snow depth box. Each story's block must run top-down, because a lower story reads the
    ''' correction label the block above has just written.
    ''' </summary>
    Private Sub UpdateLoadLabels(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button簡易重量補正計算.Click
        Dim C2 As Single, C3 As Single
        Dim i As Integer = 0

        ' Copies story heights 1 to 3 into Jukaidaka so the Ju* fields hold the inputs used for
        ' this run.
        For i = 1 To 3
            Jukaidaka(i) = 構造階高(i)
        Next
        JuYaneSyurui = YaneSyurui    '屋根種別
        JuTasetuTiku = TasetuTiku    '多雪区域指定
        JuSekisetu = Val(Text最深積雪量.Text)          '最深積雪
        ' A snow correction is shown only when the district flag is 2 and the depth is positive.
        ' It is 1.05 times the depth, rounded half up to two decimals; for example, depth 2 gives
        ' 2.1.
        If (TasetuTiku = 2) And (Val(Text最深積雪量.Text) > 0) Then
            Label補正積雪.Text = Format(Fix(1.05 * Val(Text最深積雪量.Text) * 100# + 0.5) / 100#, ieo)
        Else
            Label補正積雪.Text = ""
        End If
        ' Single-story case: the top-story controls (3層) take the height of story 1.
        If Kaidate = 0 Then
            ' Stories of 3.2 or less get no height correction. Above that, C2 depends on roof type
            ' (0.95 normal, 1.4 light, 1.65 heavy) and C3 is the height over 2.8 minus 1. For any
            ' other YaneSyurui the label is not rewritten and keeps its earlier text.
            If 構造階高(1) > 3.2 Then
                If YaneSyurui = 0 Then ' 普通
                    C2 = 0.95
                    C3 = CSng((構造階高(1) / 2.8) - 1)
                    ' Rounds C2*C3 half up to two decimals. For example, height 3.5 with a normal
                    ' roof gives C3 = 0.25 and 0.95*0.25 = 0.2375, so 24.25 truncates to 24 and
                    ' the label shows 0.24.
                    Label補正３層.Text = Format(Fix(C2 * C3 * 100! + 0.5) / 100#, ieo)
                ElseIf YaneSyurui = 1 Then ' 軽い屋根
                    C2 = 1.4
                    C3 = CSng((構造階高(1) / 2.8) - 1)
                    Label補正３層.Text = Format(Fix(C2 * C3 * 100! + 0.5) / 100#, ieo)
                ElseIf YaneSyurui = 2 Then ' 重い屋根
                    C2 = 1.65
                    C3 = CSng((構造階高(1) / 2.8) - 1)
                    Label補正３層.Text = Format(Fix(C2 * C3 * 100! + 0.5) / 100#, ieo)
                End If
                ' Top story total is base weight plus half its own correction plus the snow
                ' correction. With a base of 10, a correction of 0.24 and snow of 2.1, the total
                ' is 12.22.
                Text補正重量３層.Text = Format(Val(Label重量３層.Text) + Val(Label補正３層.Text) / 2# + Val(Label補正積雪.Text), ieo)
            Else
                ' Without a height correction the top story still receives the snow correction.
                Label補正３層.Text = ""
                Text補正重量３層.Text = Format(Val(Label重量３層.Text) + Val(Label補正積雪.Text), ieo)
            End If

            '△○△○△○△○△○△○△○△○△○△○△○△○△○△○△○△○△○△○△○△○
        ElseIf Kaidate = 1 Then
            ' Two-story case: 3層 takes the height of story 2 and 2層 takes the height of story 1;
            ' the 1層 controls are left untouched.
            If 構造階高(2) > 3.2 Then
                If YaneSyurui = 0 Then ' 普通
                    C2 = 0.95
                    C3 = CSng((構造階高(2) / 2.8) - 1)
                    Label補正３層.Text = Format(Fix(C2 * C3 * 100! + 0.5) / 100#, ieo)
                ElseIf YaneSyurui = 1 Then ' 軽い屋根
                    C2 = 1.4
                    C3 = CSng((構造階高(2) / 2.8) - 1)
                    Label補正３層.Text = Format(Fix(C2 * C3 * 100! + 0.5) / 100#, ieo)
                ElseIf YaneSyurui = 2 Then ' 重い屋根
                    C2 = 1.65
                    C3 = CSng((構造階高(2) / 2.8) - 1)
                    Label補正３層.Text = Format(Fix(C2 * C3 * 100! + 0.5) / 100#, ieo)
                End If
                Text補正重量３層.Text = Format(Val(Label重量３層.Text) + Val(Label補正３層.Text) / 2# + Val(Label補正積雪.Text), ieo)
            Else
                Label補正３層.Text = ""
                Text補正重量３層.Text = Format(Val(Label重量３層.Text) + Val(Label補正積雪.Text), ieo)
            End If

            ' Story 1's correction goes into the 2層 label because 2層 is the lower story in this
            ' case.
            If 構造階高(1) > 3.2 Then
                If YaneSyurui = 0 Then ' 普通
                    C2 = 0.95
                    C3 = CSng((構造階高(1) / 2.8) - 1)
                    Label補正２層.Text = Format(Fix(C2 * C3 * 100! + 0.5) / 100#, ieo)
                ElseIf YaneSyurui = 1 Then ' 軽い屋根
                    C2 = 1.4
                    C3 = CSng((構造階高(1) / 2.8) - 1)
                    Label補正２層.Text = Format(Fix(C2 * C3 * 100! + 0.5) / 100#, ieo)
                ElseIf YaneSyurui = 2 Then ' 重い屋根
                    C2 = 1.65
                    C3 = CSng((構造階高(1) / 2.8) - 1)
                    Label補正２層.Text = Format(Fix(C2 * C3 * 100! + 0.5) / 100#, ieo)
                End If
                ' The lower story adds half of its own correction and half of the top story's, but
                ' never the snow term. For example, a base of 20 with corrections of 0.24 below
                ' and 0.5 above gives 20.37.
                If Val(Label補正３層.Text) > 0 Then
                    Text補正重量２層.Text = Format(Val(Label重量２層.Text) + Val(Label補正２層.Text) / 2# + Val(Label補正３層.Text) / 2#, ieo)
                Else
                    Text補正重量２層.Text = Format(Val(Label重量２層.Text) + Val(Label補正２層.Text) / 2#, ieo)
                End If

            Else
                ' With no own correction, only half of the upper story's positive correction is
                ' added to the base weight.
                Label補正２層.Text = ""
                If Val(Label補正３層.Text) > 0 Then
                    Text補正重量２層.Text = Format(Val(Label重量２層.Text) + Val(Label補正３層.Text) / 2#, ieo)
                Else
                    Text補正重量２層.Text = Format(Val(Label重量２層.Text), ieo)
                End If

            End If

            '△○△○△○△○△○△○△○△○△○△○△○△○△○△○△○△○△○△○△○△○
        ElseIf Kaidate = 2 Then
            ' Three-story case: 3層, 2層 and 1層 take heights 3, 2 and 1, and each lower story reads
            ' the label written just above it.
            If 構造階高(3) > 3.2 Then
                If YaneSyurui = 0 Then ' 普通
                    C2 = 0.95
                    C3 = CSng((構造階高(3) / 2.8) - 1)
                    Label補正３層.Text = Format(Fix(C2 * C3 * 100! + 0.5) / 100#, ieo)
                ElseIf YaneSyurui = 1 Then ' 軽い屋根
                    C2 = 1.4
                    C3 = CSng((構造階高(3) / 2.8) - 1)
                    Label補正３層.Text = Format(Fix(C2 * C3 * 100! + 0.5) / 100#, ieo)
                ElseIf YaneSyurui = 2 Then ' 重い屋根
                    C2 = 1.65
                    C3 = CSng((構造階高(3) / 2.8) - 1)
                    Label補正３層.Text = Format(Fix(C2 * C3 * 100! + 0.5) / 100#, ieo)
                End If
                Text補正重量３層.Text = Format(Val(Label重量３層.Text) + Val(Label補正３層.Text) / 2# + Val(Label補正積雪.Text), ieo)
            Else
                Label補正３層.Text = ""
                Text補正重量３層.Text = Format(Val(Label重量３層.Text) + Val(Label補正積雪.Text), ieo)
            End If

            If 構造階高(2) > 3.2 Then
                If YaneSyurui = 0 Then ' 普通
                    C2 = 0.95
                    C3 = CSng((構造階高(2) / 2.8) - 1)
                    Label補正２層.Text = Format(Fix(C2 * C3 * 100! + 0.5) / 100#, ieo)
                ElseIf YaneSyurui = 1 Then ' 軽い屋根
                    C2 = 1.4
                    C3 = CSng((構造階高(2) / 2.8) - 1)
                    Label補正２層.Text = Format(Fix(C2 * C3 * 100! + 0.5) / 100#, ieo)
                ElseIf YaneSyurui = 2 Then ' 重い屋根
                    C2 = 1.65
                    C3 = CSng((構造階高(2) / 2.8) - 1)
                    Label補正２層.Text = Format(Fix(C2 * C3 * 100! + 0.5) / 100#, ieo)
                End If
                If Val(Label補正３層.Text) > 0 Then
                    Text補正重量２層.Text = Format(Val(Label重量２層.Text) + Val(Label補正２層.Text) / 2# + Val(Label補正３層.Text) / 2#, ieo)
                Else
                    Text補正重量２層.Text = Format(Val(Label重量２層.Text) + Val(Label補正２層.Text) / 2#, ieo)
                End If

            Else
                Label補正２層.Text = ""
                If Val(Label補正３層.Text) > 0 Then
                    Text補正重量２層.Text = Format(Val(Label重量２層.Text) + Val(Label補正３層.Text) / 2#, ieo)
                Else
                    Text補正重量２層.Text = Format(Val(Label重量２層.Text), ieo)
                End If

            End If

            ' Bottom story uses height 1. Its correction is halved and combined with half of the
            ' 2層 correction in the same way as the story above.
            If 構造階高(1) > 3.2 Then
                If YaneSyurui = 0 Then ' 普通
                    C2 = 0.95
                    C3 = CSng((構造階高(1) / 2.8) - 1)
                    Label補正１層.Text = Format(Fix(C2 * C3 * 100! + 0.5) / 100#, ieo)
                ElseIf YaneSyurui = 1 Then ' 軽い屋根
                    C2 = 1.4
                    C3 = CSng((構造階高(1) / 2.8) - 1)
                    Label補正１層.Text = Format(Fix(C2 * C3 * 100! + 0.5) / 100#, ieo)
                ElseIf YaneSyurui = 2 Then ' 重い屋根
                    C2 = 1.65
                    C3 = CSng((構造階高(1) / 2.8) - 1)
                    Label補正１層.Text = Format(Fix(C2 * C3 * 100! + 0.5) / 100#, ieo)
                End If
                ' The ground story adds half of its own correction and half of 2層's; the 3層
                ' correction does not reach it directly.
                If Val(Label補正２層.Text) > 0 Then
                    Text補正重量１層.Text = Format(Val(Label重量１層.Text) + Val(Label補正１層.Text) / 2# + Val(Label補正２層.Text) / 2#, ieo)
                Else
                    Text補正重量１層.Text = Format(Val(Label重量１層.Text) + Val(Label補正１層.Text) / 2#, ieo)
                End If

            Else
                Label補正１層.Text = ""
                If Val(Label補正２層.Text) > 0 Then
                    Text補正重量１層.Text = Format(Val(Label重量１層.Text) + Val(Label補正２層.Text) / 2#, ieo)
                Else
                    Text補正重量１層.Text = Format(Val(Label重量１層.Text), ieo)
                End If

            End If
        End If


    End Sub

    ''' <summary>
    ''' Toggles the opening-addition inputs of wall 1, filling defaults from ChitairyokuKankyo
    ''' depending on the user's answer.
    ''' </summary>
    Private Sub OnOpeningCheck1Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check開口部加算1.CheckedChanged
        ' The highlight colour is set before the _isCalculating2 check, so it tracks the checkbox
        ' even while a calculation is setting it.
        If Check開口部加算1.Checked = True Then
            Check開口部加算1.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)
        Else
            Check開口部加算1.BackColor = Color.FromKnownColor(KnownColor.Control)
        End If
        ' While _isCalculating2 is set, only the colour changes: no prompt appears and no fields
        ' are altered.
        If _isCalculating2 = True Then Exit Sub
        If Check開口部加算1.Checked = True Then
            ' Yes fills the finishing weight from ChitairyokuKankyo(27) and sets the ratio box to
            ' noe. No keeps the weight box and takes the ratio from ChitairyokuKankyo(49). The
            ' label text differs in each branch.
            If MessageBox.Show(noc, ilu, MessageBoxButtons.YesNo, _
              MessageBoxIcon.Question, _
              MessageBoxDefaultButton.Button1) = _
              Windows.Forms.DialogResult.Yes Then
                Text外壁仕上重量15.Text = Format(ChitairyokuKankyo(27), ieo)
                Label638.Text = nod
                Text外壁開口率1.Text = noe
            Else
                Label638.Text = nof
                Text外壁開口率1.Text = Format(ChitairyokuKankyo(49), ieo)
            End If
            Label638.Enabled = True
            Label592.Enabled = True
            Text外壁仕上重量15.Enabled = True
            Text外壁開口面積1.Enabled = True
        Else
            ' Unchecking disables the inputs, clears the weight and area boxes, and restores the
            ' ratio from ChitairyokuKankyo(49), the same source the No answer uses.
            Label638.Enabled = False
            Label592.Enabled = False
            Text外壁仕上重量15.Enabled = False
            Text外壁開口面積1.Enabled = False
            Text外壁仕上重量15.Text = ""
            Text外壁開口面積1.Text = ""
            Text外壁開口率1.Text = Format(ChitairyokuKankyo(49), ieo)
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the wall 1 handler, applied to the wall 2 controls.
    ''' </summary>
    Private Sub OnOpeningCheck2Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check開口部加算2.CheckedChanged
        If Check開口部加算2.Checked = True Then
            Check開口部加算2.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)
        Else
            Check開口部加算2.BackColor = Color.FromKnownColor(KnownColor.Control)
        End If
        If _isCalculating2 = True Then Exit Sub
        If Check開口部加算2.Checked = True Then
            If MessageBox.Show(noc, ilu, MessageBoxButtons.YesNo, _
              MessageBoxIcon.Question, _
              MessageBoxDefaultButton.Button1) = _
              Windows.Forms.DialogResult.Yes Then
                Text外壁仕上重量25.Text = Format(ChitairyokuKankyo(27), ieo)
                Label639.Text = nod
                Text外壁開口率2.Text = noe
            Else
                Label639.Text = nof
                Text外壁開口率2.Text = Format(ChitairyokuKankyo(49), ieo)
            End If
            Label639.Enabled = True
            Label559.Enabled = True
            Text外壁仕上重量25.Enabled = True
            Text外壁開口面積2.Enabled = True
        Else
            Label639.Enabled = False
            Label559.Enabled = False
            Text外壁仕上重量25.Enabled = False
            Text外壁開口面積2.Enabled = False
            Text外壁仕上重量25.Text = ""
            Text外壁開口面積2.Text = ""
            Text外壁開口率2.Text = Format(ChitairyokuKankyo(49), ieo)
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the wall 1 handler, applied to the wall 3 controls.
    ''' </summary>
    Private Sub OnOpeningCheck3Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check開口部加算3.CheckedChanged
        If Check開口部加算3.Checked = True Then
            Check開口部加算3.BackColor = Color.FromArgb(&HC0, &HFF, &HFF)
        Else
            Check開口部加算3.BackColor = Color.FromKnownColor(KnownColor.Control)
        End If
        If _isCalculating2 = True Then Exit Sub
        If Check開口部加算3.Checked = True Then
            If MessageBox.Show(noc, ilu, MessageBoxButtons.YesNo, _
              MessageBoxIcon.Question, _
              MessageBoxDefaultButton.Button1) = _
              Windows.Forms.DialogResult.Yes Then
                Text外壁仕上重量35.Text = Format(ChitairyokuKankyo(27), ieo)
                Label643.Text = nod
                Text外壁開口率3.Text = noe
            Else
                Label643.Text = nof
                Text外壁開口率3.Text = Format(ChitairyokuKankyo(49), ieo)
            End If
            Label643.Enabled = True
            Label526.Enabled = True
            Text外壁仕上重量35.Enabled = True
            Text外壁開口面積3.Enabled = True
        Else
            Label643.Enabled = False
            Label526.Enabled = False
            Text外壁仕上重量35.Enabled = False
            Text外壁開口面積3.Enabled = False
            Text外壁仕上重量35.Text = ""
            Text外壁開口面積3.Text = ""
            Text外壁開口率3.Text = Format(ChitairyokuKankyo(49), ieo)
        End If
    End Sub

''' <summary>
''' Shows four modal boxes in turn, one for each KabeYoso row 0 to 3, taking column 1. Each text is
''' a Messages prefix followed by the entry, under the title nno.
''' </summary>
Private Sub ShowWallElementMessages(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
    Dim i1 As Integer = 0, i2 As Integer = 0
    Dim i3 As Integer = 0, i4 As Integer = 0
    Dim i5 As Integer = 0, i6 As Integer = 0
    Dim i7 As Integer = 0


    MessageBox.Show(Messages.nny & SharedState.KabeYoso(0, 1), Messages.nno, MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
    MessageBox.Show(Messages.nnz & SharedState.KabeYoso(1, 1), Messages.nno, MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
    MessageBox.Show(Messages.noa & SharedState.KabeYoso(2, 1), Messages.nno, MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
    MessageBox.Show(Messages.nob & SharedState.KabeYoso(3, 1), Messages.nno, MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
End Sub

End Class
End Namespace
