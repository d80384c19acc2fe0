' Event handlers of maincad respond to the snow-area radios, the building-weight radios and
' keystrokes in several condition text boxes, writing the choice into SharedState and switching
' the related controls on or off. Both radio handlers share one rule. When Text補正重量３層 holds a
' positive value and all three story heights are at most 3.2, the weights in SharedState are reset
' from YaneSyurui and the correction labels and boxes are cleared. Otherwise
' ValidateStructureInputs runs. Each handler sets SharedState.HozonCHK first, and the building
' handler ends with RefreshAll.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits Form

    ''' <summary>
    ''' A switch raises CheckedChanged on both radios, and the branch is chosen by which radio is
    ''' Checked, not by sender, so the selected branch runs once for each of the two events.
    ''' </summary>
    Private Sub OnSnowTypeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Radio積雪多雪.CheckedChanged, Radio積雪一般.CheckedChanged
        SharedState.HozonCHK = True
        If Radio積雪一般.Checked = True Then
            Radio積雪一般.BackColor = Color.FromArgb(192, 255, 255) : Radio積雪多雪.BackColor = Color.FromKnownColor(KnownColor.Control) : SharedState.TasetuTiku = 1
            Group最深積雪量.Enabled = False : Text最深積雪量.Text = ""
            ' This runs only when TaiShindan is 2 and SekisetuTuika is positive: the extra is
            ' zeroed and the four calculation steps rerun in this order while _isCalculating is
            ' True, and the flag is cleared afterwards.
            If SharedState.TaiShindan = 2 And SharedState.SekisetuTuika > 0 Then SharedState.SekisetuTuika = 0 : Text積雪割増.Text = "" : _isCalculating = True : ApplyFormInputs() : ProcessCadData() : CalculateFloorDiagnosis() : CalculateWallDiagnosis() : _isCalculating = False
            Button屋根積雪計算1.Enabled = False : Text屋根仕上重量15.Enabled = False : Label876.Visible = False : LineShape234.Visible = False : LineShape233.Visible = False : Buttonバル積雪計算1.Enabled = False : Textバル積雪荷重1.Enabled = False
            Button屋根積雪計算2.Enabled = False : Text屋根仕上重量25.Enabled = False : Label884.Visible = False : LineShape224.Visible = False : LineShape223.Visible = False : Buttonバル積雪計算2.Enabled = False : Textバル積雪荷重2.Enabled = False
            Button屋根積雪計算3.Enabled = False : Text屋根仕上重量35.Enabled = False : Label698.Visible = False : LineShape247.Visible = False : LineShape248.Visible = False
            Text屋根仕上重量15.Text = "" : Textバル積雪荷重1.Text = "" : Text屋根仕上重量25.Text = "" : Textバル積雪荷重2.Text = "" : Text屋根仕上重量35.Text = ""
            ' Val of an empty box gives 0, so empty story heights pass the 3.2 test. For example,
            ' a weight of 5 with heights 2.9, 3.0 and 3.1 takes the reset branch, while any height
            ' of 3.3 sends control to ValidateStructureInputs.
            If Val(Text補正重量３層.Text) > 0 And Val(StoryHeightFirstFloorTextBox.Text) <= 3.2 And Val(StoryHeightSecondFloorTextBox.Text) <= 3.2 And Val(StoryHeightThirdFloorTextBox.Text) <= 3.2 Then
                ' A single-line If covers every statement after Then, so only the matching
                ' YaneSyurui sets all three weights; a YaneSyurui outside 0 to 2 leaves them
                ' unchanged.
                If SharedState.YaneSyurui = 0 Then SharedState.YaneJuryo = 1.43 : SharedState.FloorLoad = 2.16 : SharedState.FloorLoad2 = 2.16
                If SharedState.YaneSyurui = 1 Then SharedState.YaneJuryo = 2 : SharedState.FloorLoad = 2.61 : SharedState.FloorLoad2 = 2.61
                If SharedState.YaneSyurui = 2 Then SharedState.YaneJuryo = 3.23 : SharedState.FloorLoad = 2.86 : SharedState.FloorLoad2 = 2.86
                Label重量３層.Text = "" : Label重量２層.Text = "" : Label重量１層.Text = "" : Label補正積雪.Text = "" : Label補正３層.Text = "" : Label補正２層.Text = "" : Label補正１層.Text = "" : Text補正重量３層.Text = "" : Text補正重量２層.Text = "" : Text補正重量１層.Text = ""
                ' Because Text補正重量３層 has just been cleared, Val gives 0 on the next pass, so that
                ' pass takes the ValidateStructureInputs branch.
                SharedState.JuYaneSyurui = 0 : SharedState.JuTasetuTiku = 0 : SharedState.JuSekisetu = 0
            Else : ValidateStructureInputs()
            End If
        ElseIf Radio積雪多雪.Checked = True Then
            Radio積雪一般.BackColor = Color.FromKnownColor(KnownColor.Control) : Radio積雪多雪.BackColor = Color.FromArgb(192, 255, 255) : SharedState.TasetuTiku = 2
            ' Text最深積雪量 gets preset text from Messages.jvs, and the 一般 branch blanks it again.
            Group最深積雪量.Enabled = True : Text最深積雪量.Text = Messages.jvs()
            Button屋根積雪計算1.Enabled = True : Text屋根仕上重量15.Enabled = True : Label876.Visible = True : LineShape234.Visible = True : LineShape233.Visible = True : Buttonバル積雪計算1.Enabled = True : Textバル積雪荷重1.Enabled = True
            Button屋根積雪計算2.Enabled = True : Text屋根仕上重量25.Enabled = True : Label884.Visible = True : LineShape224.Visible = True : LineShape223.Visible = True : Buttonバル積雪計算2.Enabled = True : Textバル積雪荷重2.Enabled = True
            Button屋根積雪計算3.Enabled = True : Text屋根仕上重量35.Enabled = True : Label698.Visible = True : LineShape247.Visible = True : LineShape248.Visible = True
            ' When _isCalculating2 is True, neither the warning nor the validation runs. The warning
            ' shows once, on Radio積雪多雪's own event; the validation runs on both events, as its
            ' counter expects.
            If _isCalculating2 = False Then
                If Val(Text補正重量３層.Text) = 0 Then
                    If sender Is Radio積雪多雪 Then MessageBox.Show(Messages.oag(), Messages.imf(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Else : ValidateStructureInputs()
                End If
            End If
        End If
    End Sub
    Private Sub OnConditionNumberKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text１間寸法.KeyPress, Text最深積雪量.KeyPress, Text形状割増１階.KeyPress, Text形状割増２階.KeyPress, Text形状割増３階.KeyPress, Text軟弱地盤割増.KeyPress
        SharedState.HozonCHK = True
        ' A key outside the range Messages.П() to Messages.hrp() is swallowed unless it equals
        ' Messages.ilm() or Messages.iln(). Keys inside the range always pass, and HozonCHK is set
        ' even for swallowed keys.
        If e.KeyChar < Messages.П() Or e.KeyChar > Messages.hrp() Then If e.KeyChar <> Messages.ilm() And e.KeyChar <> Messages.iln() Then e.Handled = True
    End Sub
    ''' <summary>
    ''' The same two-event pattern as the snow radios applies here, across three radios.
    ''' </summary>
    Private Sub OnBuildingTypeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Radio非常に重い建物.CheckedChanged, Radio重い建物.CheckedChanged, Radio軽い建物.CheckedChanged
        SharedState.HozonCHK = True
        If Radio軽い建物.Checked = True Then
            Radio軽い建物.BackColor = Color.FromArgb(192, 255, 255) : Radio重い建物.BackColor = Color.FromKnownColor(KnownColor.Control) : Radio非常に重い建物.BackColor = Color.FromKnownColor(KnownColor.Control)
            ' Each branch sets YaneSyurui to 0, 1 or 2 together with the matching YaneJuryo and
            ' floor loads, the same pairs that the reset block below restores.
            SharedState.YaneJuryo = 1.43 : SharedState.FloorLoad = 2.16 : SharedState.FloorLoad2 = 2.16
            SharedState.YaneSyurui = 0 : Label建物仕様.Text = Messages.jde()
        ElseIf Radio重い建物.Checked = True Then
            Radio軽い建物.BackColor = Color.FromKnownColor(KnownColor.Control) : Radio重い建物.BackColor = Color.FromArgb(192, 255, 255) : Radio非常に重い建物.BackColor = Color.FromKnownColor(KnownColor.Control)
            SharedState.YaneJuryo = 2 : SharedState.FloorLoad = 2.61 : SharedState.FloorLoad2 = 2.61
            SharedState.YaneSyurui = 1 : Label建物仕様.Text = Messages.jdf()
        ElseIf Radio非常に重い建物.Checked = True Then
            Radio軽い建物.BackColor = Color.FromKnownColor(KnownColor.Control) : Radio重い建物.BackColor = Color.FromKnownColor(KnownColor.Control) : Radio非常に重い建物.BackColor = Color.FromArgb(192, 255, 255)
            SharedState.YaneJuryo = 3.23 : SharedState.FloorLoad = 2.86 : SharedState.FloorLoad2 = 2.86
            SharedState.YaneSyurui = 2 : Label建物仕様.Text = Messages.nzl()
        End If
        ' This is the same test and reset as in OnSnowTypeChanged.
        If Val(Text補正重量３層.Text) > 0 And Val(StoryHeightFirstFloorTextBox.Text) <= 3.2 And Val(StoryHeightSecondFloorTextBox.Text) <= 3.2 And Val(StoryHeightThirdFloorTextBox.Text) <= 3.2 Then
            If SharedState.YaneSyurui = 0 Then SharedState.YaneJuryo = 1.43 : SharedState.FloorLoad = 2.16 : SharedState.FloorLoad2 = 2.16
            If SharedState.YaneSyurui = 1 Then SharedState.YaneJuryo = 2 : SharedState.FloorLoad = 2.61 : SharedState.FloorLoad2 = 2.61
            If SharedState.YaneSyurui = 2 Then SharedState.YaneJuryo = 3.23 : SharedState.FloorLoad = 2.86 : SharedState.FloorLoad2 = 2.86
            Label重量３層.Text = "" : Label重量２層.Text = "" : Label重量１層.Text = "" : Label補正積雪.Text = "" : Label補正３層.Text = "" : Label補正２層.Text = "" : Label補正１層.Text = "" : Text補正重量３層.Text = "" : Text補正重量２層.Text = "" : Text補正重量１層.Text = ""
            SharedState.JuYaneSyurui = 0 : SharedState.JuTasetuTiku = 0 : SharedState.JuSekisetu = 0
        Else : _retryCount = _retryCount + 1
            If _retryCount = 1 Then ValidateStructureInputs() Else _retryCount = 0
        End If
        ' This runs whichever branch was taken, even when none of the three radios is checked.
        RefreshAll()
    End Sub

End Class
End Namespace
