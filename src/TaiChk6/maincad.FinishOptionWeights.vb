' Event handlers on the main form that refresh the weight inputs when a finish option or a roof
' "calculate" button changes. The radio-button handlers copy values from the shared array
' StructuralCalc.SharedState.ChitairyokuKankyo into three text boxes per story. Each option uses
' its own block of three consecutive indices. The button handlers read roof text boxes with Val,
' sum them, apply the slope coefficient, round up to hundredths and write the result back. Most
' handlers then blank the total that depends on the changed inputs, and when Check未計算 is checked
' they tint that group light green. SharedState arrays and Kaidate must already be filled before
' any of these events fire, because the handlers only read them.
Imports System.Math
Namespace TaiChk6
Partial Public Class maincad
    Inherits Form

    ''' <summary>
    ''' Runs when either eave-overhang option for the third roof changes. Option 30 hides and
    ''' empties the detailed side-length inputs. Option 31 shows them and fills the short and long
    ''' sides from the plan extents stored in SharedState. In both cases the three roof weight
    ''' fields are reset, unless the early return below is taken.
    ''' </summary>
    Private Sub UpdateEaveOverhangDisplay(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Radio軒の出30.CheckedChanged, Radio軒の出31.CheckedChanged
        Dim widthX As Single = 0
        Dim widthY As Single = 0
        ' Skips all work while _isCalculating2 is set, so that radio changes made in code during a
        ' calculation do not reset fields or show the message box.
        If _isCalculating2 = True Then Exit Sub
        ' Only element 1 of each extent array is used. The width is the absolute difference
        ' divided by 1000, for example |12500 - 3500| / 1000 = 9.0, so the order of the two
        ' extents does not matter.
        widthX = Abs(StructuralCalc.SharedState.MaxWidthX1(1) - StructuralCalc.SharedState.MaxWidthX2(1)) / 1000
        widthY = Abs(StructuralCalc.SharedState.MaxWidthY1(1) - StructuralCalc.SharedState.MaxWidthY2(1)) / 1000

        ' With option 30 the coefficient box gets its text from Messages, and every detail input
        ' is emptied and hidden. This means no stale side lengths survive if option 31 is chosen
        ' again later.
        If Radio軒の出30.Checked = True Then
            Text軒の出係数3.Text = StructuralCalc.Messages.ºв()
            Group詳細建物辺長3.Visible = False
            Text詳細建物短辺長3.Text = ""
            Text詳細建物長辺長3.Text = ""
            Text軒の出3.Text = ""
            Text軒の出3.Visible = False
            Button詳細建物辺長計算3.Visible = False
            Label軒の出3.Visible = False
        Else
            Group詳細建物辺長3.Visible = True
            Text軒の出3.Visible = True
            Button詳細建物辺長計算3.Visible = True
            Label軒の出3.Visible = True
            ' A zero X width means no extents are available. _selectedColumn then acts as an
            ' alternating counter. Going from 0 to 1 shows the warning and returns before the roof
            ' fields are reset. The next call goes to 2, falls to the Else branch, resets the
            ' counter to 0 and empties the coefficient box instead. Only widthX is tested, so a
            ' zero widthY with a nonzero widthX still reaches the ordering below.
            If widthX = 0 Then
                _selectedColumn = _selectedColumn + 1
                If _selectedColumn = 1 Then
                    MessageBox.Show(StructuralCalc.Messages.ºг(), StructuralCalc.Messages.imf(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    Return
                Else
                    _selectedColumn = 0
                    Text軒の出係数3.Text = ""
                End If
            Else
                ' The smaller width always goes in the short-side box, whichever axis it came
                ' from. For example, widthX 9.1 and widthY 6.37 put 6.37 in the short box and 9.1
                ' in the long box. Equal widths take the first branch.
                If widthX <= widthY Then
                    Text詳細建物短辺長3.Text = Format(widthX, StructuralCalc.Messages.ihk())
                    Text詳細建物長辺長3.Text = Format(widthY, StructuralCalc.Messages.ihk())
                Else
                    Text詳細建物短辺長3.Text = Format(widthY, StructuralCalc.Messages.ihk())
                    Text詳細建物長辺長3.Text = Format(widthX, StructuralCalc.Messages.ihk())
                End If
            End If
        End If
        ' These three roof weight fields are reset on every path except the early return above, so
        ' a total based on the old eave choice is not left showing.
        Text屋根採用重量3.Text = StructuralCalc.Messages.П()
        Text屋根地震時重量3.Text = StructuralCalc.Messages.П()
        Text屋根面積3.Text = StructuralCalc.Messages.П()
        ' The light green tint appears only when Check未計算 is checked. Nothing in this handler sets
        ' the colour back.
        If Check未計算.Checked = True Then Group屋根重量3.BackColor = Color.FromArgb(230, 255, 230)
    End Sub
    ''' <summary>
    ''' For outer-wall finish on story 1, option 1 loads ChitairyokuKankyo(40..42), option 2 loads
    ''' (43..45) and option 3 loads (46..48) into the three weight boxes in order. Option 0 empties
    ''' them. The same index blocks are shared by all three story handlers.
    ''' </summary>
    Private Sub UpdateOuterWallFinish1Weight(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Radio外壁仕上10.CheckedChanged, Radio外壁仕上13.CheckedChanged, Radio外壁仕上12.CheckedChanged, Radio外壁仕上11.CheckedChanged
        If Radio外壁仕上11.Checked = True Then
            Text外壁仕上重量11.Text = Format(StructuralCalc.SharedState.ChitairyokuKankyo(40), StructuralCalc.Messages.ieo())
            Text外壁仕上重量12.Text = Format(StructuralCalc.SharedState.ChitairyokuKankyo(41), StructuralCalc.Messages.ieo())
            Text外壁仕上重量13.Text = Format(StructuralCalc.SharedState.ChitairyokuKankyo(42), StructuralCalc.Messages.ieo())
        ElseIf Radio外壁仕上12.Checked = True Then
            Text外壁仕上重量11.Text = Format(StructuralCalc.SharedState.ChitairyokuKankyo(43), StructuralCalc.Messages.ieo())
            Text外壁仕上重量12.Text = Format(StructuralCalc.SharedState.ChitairyokuKankyo(44), StructuralCalc.Messages.ieo())
            Text外壁仕上重量13.Text = Format(StructuralCalc.SharedState.ChitairyokuKankyo(45), StructuralCalc.Messages.ieo())
        ElseIf Radio外壁仕上13.Checked = True Then
            Text外壁仕上重量11.Text = Format(StructuralCalc.SharedState.ChitairyokuKankyo(46), StructuralCalc.Messages.ieo())
            Text外壁仕上重量12.Text = Format(StructuralCalc.SharedState.ChitairyokuKankyo(47), StructuralCalc.Messages.ieo())
            Text外壁仕上重量13.Text = Format(StructuralCalc.SharedState.ChitairyokuKankyo(48), StructuralCalc.Messages.ieo())
        ElseIf Radio外壁仕上10.Checked = True Then
            ' If no option in the group is checked, none of the branches run and the three boxes
            ' keep their previous text. The total below is still cleared.
            Text外壁仕上重量11.Text = ""
            Text外壁仕上重量12.Text = ""
            Text外壁仕上重量13.Text = ""
        End If
        ' The story total is emptied because it was computed from the finish weights that just
        ' changed.
        Text外壁重量1.Text = ""
        If Check未計算.Checked = True Then Group外壁重量1.BackColor = Color.FromArgb(230, 255, 230)
    End Sub
    ''' <summary>
    ''' Same index mapping as story 1 (40–48), applied to the story-2 boxes. This handler also
    ''' resets the text of Button外壁名称1 from Messages.ijn().
    ''' </summary>
    Private Sub UpdateOuterWallFinish2Weight(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Radio外壁仕上20.CheckedChanged, Radio外壁仕上23.CheckedChanged, Radio外壁仕上22.CheckedChanged, Radio外壁仕上21.CheckedChanged
        If Radio外壁仕上21.Checked = True Then
            Text外壁仕上重量21.Text = Format(StructuralCalc.SharedState.ChitairyokuKankyo(40), StructuralCalc.Messages.ieo())
            Text外壁仕上重量22.Text = Format(StructuralCalc.SharedState.ChitairyokuKankyo(41), StructuralCalc.Messages.ieo())
            Text外壁仕上重量23.Text = Format(StructuralCalc.SharedState.ChitairyokuKankyo(42), StructuralCalc.Messages.ieo())
        ElseIf Radio外壁仕上22.Checked = True Then
            Text外壁仕上重量21.Text = Format(StructuralCalc.SharedState.ChitairyokuKankyo(43), StructuralCalc.Messages.ieo())
            Text外壁仕上重量22.Text = Format(StructuralCalc.SharedState.ChitairyokuKankyo(44), StructuralCalc.Messages.ieo())
            Text外壁仕上重量23.Text = Format(StructuralCalc.SharedState.ChitairyokuKankyo(45), StructuralCalc.Messages.ieo())
        ElseIf Radio外壁仕上23.Checked = True Then
            Text外壁仕上重量21.Text = Format(StructuralCalc.SharedState.ChitairyokuKankyo(46), StructuralCalc.Messages.ieo())
            Text外壁仕上重量22.Text = Format(StructuralCalc.SharedState.ChitairyokuKankyo(47), StructuralCalc.Messages.ieo())
            Text外壁仕上重量23.Text = Format(StructuralCalc.SharedState.ChitairyokuKankyo(48), StructuralCalc.Messages.ieo())
        ElseIf Radio外壁仕上20.Checked = True Then
            Text外壁仕上重量21.Text = ""
            Text外壁仕上重量22.Text = ""
            Text外壁仕上重量23.Text = ""
        End If
        Button外壁名称1.Text = StructuralCalc.Messages.ijn()
        Text外壁重量2.Text = ""
        If Check未計算.Checked = True Then Group外壁重量2.BackColor = Color.FromArgb(230, 255, 230)
    End Sub
    ''' <summary>
    ''' Story-3 version of the outer-wall mapping (40–48). It resets Button外壁名称2 and the story-3
    ''' wall total.
    ''' </summary>
    Private Sub UpdateOuterWallFinish3Weight(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Radio外壁仕上30.CheckedChanged, Radio外壁仕上33.CheckedChanged, Radio外壁仕上32.CheckedChanged, Radio外壁仕上31.CheckedChanged
        If Radio外壁仕上31.Checked = True Then
            Text外壁仕上重量31.Text = Format(StructuralCalc.SharedState.ChitairyokuKankyo(40), StructuralCalc.Messages.ieo())
            Text外壁仕上重量32.Text = Format(StructuralCalc.SharedState.ChitairyokuKankyo(41), StructuralCalc.Messages.ieo())
            Text外壁仕上重量33.Text = Format(StructuralCalc.SharedState.ChitairyokuKankyo(42), StructuralCalc.Messages.ieo())
        ElseIf Radio外壁仕上32.Checked = True Then
            Text外壁仕上重量31.Text = Format(StructuralCalc.SharedState.ChitairyokuKankyo(43), StructuralCalc.Messages.ieo())
            Text外壁仕上重量32.Text = Format(StructuralCalc.SharedState.ChitairyokuKankyo(44), StructuralCalc.Messages.ieo())
            Text外壁仕上重量33.Text = Format(StructuralCalc.SharedState.ChitairyokuKankyo(45), StructuralCalc.Messages.ieo())
        ElseIf Radio外壁仕上33.Checked = True Then
            Text外壁仕上重量31.Text = Format(StructuralCalc.SharedState.ChitairyokuKankyo(46), StructuralCalc.Messages.ieo())
            Text外壁仕上重量32.Text = Format(StructuralCalc.SharedState.ChitairyokuKankyo(47), StructuralCalc.Messages.ieo())
            Text外壁仕上重量33.Text = Format(StructuralCalc.SharedState.ChitairyokuKankyo(48), StructuralCalc.Messages.ieo())
        ElseIf Radio外壁仕上30.Checked = True Then
            Text外壁仕上重量31.Text = ""
            Text外壁仕上重量32.Text = ""
            Text外壁仕上重量33.Text = ""
        End If
        Button外壁名称2.Text = StructuralCalc.Messages.ijn()
        Text外壁重量3.Text = ""
        If Check未計算.Checked = True Then Group外壁重量3.BackColor = Color.FromArgb(230, 255, 230)
    End Sub
    ''' <summary>
    ''' For inner-wall finish, only two non-empty options exist. Option 1 reads
    ''' ChitairyokuKankyo(50..52), option 2 reads (53..55), and option 0 empties the boxes. The
    ''' three story handlers share these indices.
    ''' </summary>
    Private Sub UpdateInnerWallFinish1Weight(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Radio内壁仕上10.CheckedChanged, Radio内壁仕上12.CheckedChanged, Radio内壁仕上11.CheckedChanged
        If Radio内壁仕上11.Checked = True Then
            Text内壁仕上重量11.Text = Format(StructuralCalc.SharedState.ChitairyokuKankyo(50), StructuralCalc.Messages.ieo())
            Text内壁仕上重量12.Text = Format(StructuralCalc.SharedState.ChitairyokuKankyo(51), StructuralCalc.Messages.ieo())
            Text内壁仕上重量13.Text = Format(StructuralCalc.SharedState.ChitairyokuKankyo(52), StructuralCalc.Messages.ieo())
        ElseIf Radio内壁仕上12.Checked = True Then
            Text内壁仕上重量11.Text = Format(StructuralCalc.SharedState.ChitairyokuKankyo(53), StructuralCalc.Messages.ieo())
            Text内壁仕上重量12.Text = Format(StructuralCalc.SharedState.ChitairyokuKankyo(54), StructuralCalc.Messages.ieo())
            Text内壁仕上重量13.Text = Format(StructuralCalc.SharedState.ChitairyokuKankyo(55), StructuralCalc.Messages.ieo())
        ElseIf Radio内壁仕上10.Checked = True Then
            Text内壁仕上重量11.Text = ""
            Text内壁仕上重量12.Text = ""
            Text内壁仕上重量13.Text = ""
        End If
        Text内壁重量1.Text = ""
        If Check未計算.Checked = True Then Group内壁重量1.BackColor = Color.FromArgb(230, 255, 230)
    End Sub
    ''' <summary>
    ''' Story-2 inner-wall mapping (50–55). It also resets Button内壁名称1 and clears the story-2
    ''' inner-wall total.
    ''' </summary>
    Private Sub UpdateInnerWallFinish2Weight(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Radio内壁仕上20.CheckedChanged, Radio内壁仕上22.CheckedChanged, Radio内壁仕上21.CheckedChanged
        If Radio内壁仕上21.Checked = True Then
            Text内壁仕上重量21.Text = Format(StructuralCalc.SharedState.ChitairyokuKankyo(50), StructuralCalc.Messages.ieo())
            Text内壁仕上重量22.Text = Format(StructuralCalc.SharedState.ChitairyokuKankyo(51), StructuralCalc.Messages.ieo())
            Text内壁仕上重量23.Text = Format(StructuralCalc.SharedState.ChitairyokuKankyo(52), StructuralCalc.Messages.ieo())
        ElseIf Radio内壁仕上22.Checked = True Then
            Text内壁仕上重量21.Text = Format(StructuralCalc.SharedState.ChitairyokuKankyo(53), StructuralCalc.Messages.ieo())
            Text内壁仕上重量22.Text = Format(StructuralCalc.SharedState.ChitairyokuKankyo(54), StructuralCalc.Messages.ieo())
            Text内壁仕上重量23.Text = Format(StructuralCalc.SharedState.ChitairyokuKankyo(55), StructuralCalc.Messages.ieo())
        ElseIf Radio内壁仕上20.Checked = True Then
            Text内壁仕上重量21.Text = ""
            Text内壁仕上重量22.Text = ""
            Text内壁仕上重量23.Text = ""
        End If
        Button内壁名称1.Text = StructuralCalc.Messages.ijn()
        Text内壁重量2.Text = ""
        If Check未計算.Checked = True Then Group内壁重量2.BackColor = Color.FromArgb(230, 255, 230)
    End Sub
    ''' <summary>
    ''' Story-3 inner-wall mapping (50–55). It also resets Button内壁名称2 and clears the story-3
    ''' inner-wall total.
    ''' </summary>
    Private Sub UpdateInnerWallFinish3Weight(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Radio内壁仕上30.CheckedChanged, Radio内壁仕上32.CheckedChanged, Radio内壁仕上31.CheckedChanged
        If Radio内壁仕上31.Checked = True Then
            Text内壁仕上重量31.Text = Format(StructuralCalc.SharedState.ChitairyokuKankyo(50), StructuralCalc.Messages.ieo())
            Text内壁仕上重量32.Text = Format(StructuralCalc.SharedState.ChitairyokuKankyo(51), StructuralCalc.Messages.ieo())
            Text内壁仕上重量33.Text = Format(StructuralCalc.SharedState.ChitairyokuKankyo(52), StructuralCalc.Messages.ieo())
        ElseIf Radio内壁仕上32.Checked = True Then
            Text内壁仕上重量31.Text = Format(StructuralCalc.SharedState.ChitairyokuKankyo(53), StructuralCalc.Messages.ieo())
            Text内壁仕上重量32.Text = Format(StructuralCalc.SharedState.ChitairyokuKankyo(54), StructuralCalc.Messages.ieo())
            Text内壁仕上重量33.Text = Format(StructuralCalc.SharedState.ChitairyokuKankyo(55), StructuralCalc.Messages.ieo())
        ElseIf Radio内壁仕上30.Checked = True Then
            Text内壁仕上重量31.Text = ""
            Text内壁仕上重量32.Text = ""
            Text内壁仕上重量33.Text = ""
        End If
        Button内壁名称2.Text = StructuralCalc.Messages.ijn()
        Text内壁重量3.Text = ""
        If Check未計算.Checked = True Then Group内壁重量3.BackColor = Color.FromArgb(230, 255, 230)
    End Sub
    ''' <summary>
    ''' For floor finish, option 1 reads ChitairyokuKankyo(60..62) and option 2 reads (63..65). The
    ''' third box is filled only when SharedState.Kaidate allows it. Option 0 empties all three
    ''' boxes, and both arms of its Kaidate test give the same result.
    ''' </summary>
    Private Sub UpdateFloorFinish1Weight(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Radio床仕上10.CheckedChanged, Radio床仕上12.CheckedChanged, Radio床仕上11.CheckedChanged
        If Radio床仕上11.Checked = True Then
            Text床仕上重量11.Text = Format(StructuralCalc.SharedState.ChitairyokuKankyo(60), StructuralCalc.Messages.ieo())
            Text床仕上重量12.Text = Format(StructuralCalc.SharedState.ChitairyokuKankyo(61), StructuralCalc.Messages.ieo())
            ' For story 1 the third value is suppressed only when Kaidate is 0. For example,
            ' Kaidate 1 fills index 62 or 65 here, while the story-2 handler blanks its own third
            ' box for that same value.
            If StructuralCalc.SharedState.Kaidate = 0 Then
                Text床仕上重量13.Text = ""
            Else
                Text床仕上重量13.Text = Format(StructuralCalc.SharedState.ChitairyokuKankyo(62), StructuralCalc.Messages.ieo())
            End If
        ElseIf Radio床仕上12.Checked = True Then
            Text床仕上重量11.Text = Format(StructuralCalc.SharedState.ChitairyokuKankyo(63), StructuralCalc.Messages.ieo())
            Text床仕上重量12.Text = Format(StructuralCalc.SharedState.ChitairyokuKankyo(64), StructuralCalc.Messages.ieo())
            If StructuralCalc.SharedState.Kaidate = 0 Then
                Text床仕上重量13.Text = ""
            Else
                Text床仕上重量13.Text = Format(StructuralCalc.SharedState.ChitairyokuKankyo(65), StructuralCalc.Messages.ieo())
            End If
        ElseIf Radio床仕上10.Checked = True Then
            Text床仕上重量11.Text = ""
            Text床仕上重量12.Text = ""
            If StructuralCalc.SharedState.Kaidate = 0 Then
                Text床仕上重量13.Text = ""
            Else
                Text床仕上重量13.Text = ""
            End If
        End If
        ' Both the floor name button and the balcony floor name button get the same text from
        ' Messages.ijr(). After that, the seismic floor weight is emptied.
        Button床名称1.Text = StructuralCalc.Messages.ijr()
        Buttonバル床名称1.Text = StructuralCalc.Messages.ijr()
        Text床地震時重量1.Text = ""
        If Check未計算.Checked = True Then Group床重量1.BackColor = Color.FromArgb(230, 255, 230)
    End Sub
    ''' <summary>
    ''' Story-2 floor mapping (60–65). Here the third box needs Kaidate of 2 or more; a value of 0
    ''' or 1 leaves it empty.
    ''' </summary>
    Private Sub UpdateFloorFinish2Weight(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Radio床仕上20.CheckedChanged, Radio床仕上22.CheckedChanged, Radio床仕上21.CheckedChanged
        If Radio床仕上21.Checked = True Then
            Text床仕上重量21.Text = Format(StructuralCalc.SharedState.ChitairyokuKankyo(60), StructuralCalc.Messages.ieo())
            Text床仕上重量22.Text = Format(StructuralCalc.SharedState.ChitairyokuKankyo(61), StructuralCalc.Messages.ieo())
            If StructuralCalc.SharedState.Kaidate <= 1 Then
                Text床仕上重量23.Text = ""
            Else
                Text床仕上重量23.Text = Format(StructuralCalc.SharedState.ChitairyokuKankyo(62), StructuralCalc.Messages.ieo())
            End If
        ElseIf Radio床仕上22.Checked = True Then
            Text床仕上重量21.Text = Format(StructuralCalc.SharedState.ChitairyokuKankyo(63), StructuralCalc.Messages.ieo())
            Text床仕上重量22.Text = Format(StructuralCalc.SharedState.ChitairyokuKankyo(64), StructuralCalc.Messages.ieo())
            If StructuralCalc.SharedState.Kaidate <= 1 Then
                Text床仕上重量23.Text = ""
            Else
                Text床仕上重量23.Text = Format(StructuralCalc.SharedState.ChitairyokuKankyo(65), StructuralCalc.Messages.ieo())
            End If
        ElseIf Radio床仕上20.Checked = True Then
            Text床仕上重量21.Text = ""
            Text床仕上重量22.Text = ""
            If StructuralCalc.SharedState.Kaidate <= 1 Then
                Text床仕上重量23.Text = ""
            Else
                Text床仕上重量23.Text = ""
            End If
        End If
        Button床名称2.Text = StructuralCalc.Messages.ijr()
        Buttonバル床名称2.Text = StructuralCalc.Messages.ijr()
        Text床地震時重量2.Text = ""
        If Check未計算.Checked = True Then Group床重量2.BackColor = Color.FromArgb(230, 255, 230)
    End Sub
    ''' <summary>
    ''' Computes the story-1 roof seismic unit weight. The formula is (finish 11 + finish 12 +
    ''' seismic load 1) × slope coefficient 1, rounded up to hundredths. The plain roof unit weight
    ''' is finish 13 + finish 14.
    ''' </summary>
    Private Sub UpdateRoof1SeismicUnitWeight(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button屋根単位重量計算1.Click
        Dim unitWeight As Single = 0
        ' Val reads the leading number of each box and returns 0 for empty or non-numeric text. A
        ' blank slope coefficient therefore makes the whole seismic unit weight 0.
        unitWeight = (Val(Text屋根仕上重量11.Text) + Val(Text屋根仕上重量12.Text) + Val(Text屋根地震時積載1.Text)) * Val(Text屋根勾配係数1.Text)
        ' Adding 0.9 hundredths before Fix rounds up any part beyond hundredths that is at least a
        ' tenth of a hundredth. For example, 1.234 becomes 123.4 + 0.9 = 124.3, which truncates to
        ' 124 and gives 1.24. By contrast, 1.2305 gives 123.95, which truncates to 123 and gives
        ' 1.23.
        unitWeight = (Fix(unitWeight * 100 + 0.9)) / 100
        Text屋根地震時単位重量1.Text = Format(unitWeight, StructuralCalc.Messages.ieo())
        ' The second result is a plain sum with no slope coefficient and no rounding, so it may
        ' show more precision than the seismic value, depending on the format from Messages.ieo().
        unitWeight = Val(Text屋根仕上重量13.Text) + Val(Text屋根仕上重量14.Text)
        Text屋根単位重量11.Text = Format(unitWeight, StructuralCalc.Messages.ieo())
        Text屋根地震時重量1.Text = ""
        ' Unlike stories 2 and 3, this handler clears only the seismic roof weight. When Check未計算
        ' is checked, it tints GroupBox64 as well as the roof group.
        If Check未計算.Checked = True Then
            Group屋根重量1.BackColor = Color.FromArgb(230, 255, 230)
            GroupBox64.BackColor = Color.FromArgb(230, 255, 230)
        End If
    End Sub
    ''' <summary>
    ''' Story-2 version of the same calculation. When Radio積雪一般 is not checked, finish 25 is also
    ''' added inside the parentheses, so it too is multiplied by the slope coefficient before
    ''' rounding.
    ''' </summary>
    Private Sub UpdateRoof2SeismicUnitWeight(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button屋根単位重量計算2.Click
        Dim unitWeight As Single = 0
        If Radio積雪一般.Checked = True Then
            unitWeight = (Val(Text屋根仕上重量21.Text) + Val(Text屋根仕上重量22.Text) + Val(Text屋根地震時積載2.Text)) * Val(Text屋根勾配係数2.Text)
        Else
            unitWeight = (Val(Text屋根仕上重量21.Text) + Val(Text屋根仕上重量22.Text) + Val(Text屋根地震時積載2.Text) + Val(Text屋根仕上重量25.Text)) * Val(Text屋根勾配係数2.Text)
        End If
        unitWeight = (Fix(unitWeight * 100 + 0.9)) / 100
        Text屋根地震時単位重量2.Text = Format(unitWeight, StructuralCalc.Messages.ieo())
        unitWeight = Val(Text屋根仕上重量23.Text) + Val(Text屋根仕上重量24.Text)
        Text屋根単位重量21.Text = Format(unitWeight, StructuralCalc.Messages.ieo())
        ' Both the roof weight and the seismic roof weight for story 2 are emptied, because both
        ' depend on the unit weights just rewritten.
        Text屋根重量2.Text = "" : Text屋根地震時重量2.Text = ""
        If Check未計算.Checked = True Then Group屋根重量2.BackColor = Color.FromArgb(230, 255, 230)
    End Sub
    ''' <summary>
    ''' Story-3 version. The seismic sum covers finishes 31 to 34 plus seismic load 3, and also
    ''' finish 35 when Radio積雪一般 is not checked. The total is multiplied by slope coefficient 3 and
    ''' rounded up as above.
    ''' </summary>
    Private Sub UpdateRoof3SeismicUnitWeight(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button屋根単位重量計算3.Click
        Dim unitWeight As Single = 0
        If Radio積雪一般.Checked = True Then
            unitWeight = (Val(Text屋根仕上重量31.Text) + Val(Text屋根地震時積載3.Text) + Val(Text屋根仕上重量32.Text) + Val(Text屋根仕上重量33.Text) + Val(Text屋根仕上重量34.Text)) * Val(Text屋根勾配係数3.Text)
        Else
            unitWeight = (Val(Text屋根仕上重量31.Text) + Val(Text屋根地震時積載3.Text) + Val(Text屋根仕上重量32.Text) + Val(Text屋根仕上重量33.Text) + Val(Text屋根仕上重量34.Text) + Val(Text屋根仕上重量35.Text)) * Val(Text屋根勾配係数3.Text)
        End If
        unitWeight = (Fix(unitWeight * 100 + 0.9)) / 100
        Text屋根地震時単位重量3.Text = Format(unitWeight, StructuralCalc.Messages.ieo())
        ' Finishes 33 and 34 appear both in the seismic sum above and in this plain unit weight.
        ' Editing either one changes both results.
        unitWeight = Val(Text屋根仕上重量33.Text) + Val(Text屋根仕上重量34.Text)
        Text屋根単位重量31.Text = Format(unitWeight, StructuralCalc.Messages.ieo())
        Text屋根重量3.Text = "" : Text屋根地震時重量3.Text = ""
        If Check未計算.Checked = True Then Group屋根重量3.BackColor = Color.FromArgb(230, 255, 230)
    End Sub
End Class
End Namespace
