' Keeps a deterioration checklist on the form consistent and scores it. Two parallel sets of item
' checkboxes, one for the under-ten-year mode and one for the ten-years-or-more mode chosen by
' radio buttons, decide which of thirteen shared points checkboxes may be ticked. Ticking points
' boxes in the under-ten mode reveals four extra item/points pairs. Each handler ends by calling
' UpdateDeteriorationTotals unless it exits early. That method sums box texts into labels, derives
' a ratio of one minus points over item total, and then, unless _calculationLocked is set, reruns
' the form's wider calculation chain. SharedState.SaisyoChk gates the work, and the handlers set
' SharedState.HozonCHK.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits Form

    ''' <summary>
    ''' Handles the under-ten item boxes. It enables each points box whose paired item is ticked,
    ''' and disables and clears it otherwise. Items 1 to 5 pair with points boxes of the same
    ''' number. The later items pair out of step: Under6 goes to Points9, Under7 to Points10, Under8
    ''' to Points11, Under9 to Points13, and Below10Check10 to 13 go to Points6, 7, 8 and 12. Keep
    ''' this mapping in line with the groups used in UpdateDeteriorationVisibility.
    ''' </summary>
    Private Sub OnUnder10YearsRadioChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckDegradation10Under9.CheckedChanged, CheckDegradation10Under7.CheckedChanged, CheckDegradation10Under8.CheckedChanged, CheckDegradation10Under6.CheckedChanged, CheckDegradation10Under1.CheckedChanged, CheckDegradation10Under4.CheckedChanged, CheckDegradation10Under5.CheckedChanged, CheckDegradation10Under2.CheckedChanged, DeteriorationUnder10Check3.CheckedChanged, DeteriorationBelow10Check13.CheckedChanged, DeteriorationBelow10Check12.CheckedChanged, DeteriorationBelow10Check11.CheckedChanged, DeteriorationBelow10Check10.CheckedChanged
        ' While SaisyoChk is False nothing happens here, not even the HozonCHK flag or a totals
        ' update.
        If SharedState.SaisyoChk = False Then Exit Sub
        ' In the ten-years-or-more mode the points boxes are left alone here;
        ' OnOver10YearsRadioChanged governs them then.
        If DeteriorationUnder10YearsRadio.Checked = True Then
            If CheckDegradation10Under1.Checked = True Then
                CheckDegradationPoints1.Enabled = True
            Else
                CheckDegradationPoints1.Enabled = False
                ' Clearing a ticked box raises its CheckedChanged, so
                ' UpdateDeteriorationVisibility and a totals update run before this method
                ' continues; one click can therefore recalculate several times.
                CheckDegradationPoints1.Checked = False
            End If
            If CheckDegradation10Under2.Checked = True Then
                CheckDegradationPoints2.Enabled = True
            Else
                CheckDegradationPoints2.Enabled = False
                CheckDegradationPoints2.Checked = False
            End If
            If DeteriorationUnder10Check3.Checked = True Then
                DeteriorationPointsCheck3.Enabled = True
            Else
                DeteriorationPointsCheck3.Enabled = False
                DeteriorationPointsCheck3.Checked = False
            End If
            If CheckDegradation10Under4.Checked = True Then
                CheckDegradationPoints4.Enabled = True
            Else
                CheckDegradationPoints4.Enabled = False
                CheckDegradationPoints4.Checked = False
            End If
            If CheckDegradation10Under5.Checked = True Then
                CheckDegradationPoints5.Enabled = True
            Else
                CheckDegradationPoints5.Enabled = False
                CheckDegradationPoints5.Checked = False
            End If
            ' From here the pairing departs from the numbering, e.g. item 6 enables points box 9.
            If CheckDegradation10Under6.Checked = True Then
                CheckDegradationPoints9.Enabled = True
            Else
                CheckDegradationPoints9.Enabled = False
                CheckDegradationPoints9.Checked = False
            End If
            If CheckDegradation10Under7.Checked = True Then
                CheckDegradationPoints10.Enabled = True
            Else
                CheckDegradationPoints10.Enabled = False
                CheckDegradationPoints10.Checked = False
            End If
            If CheckDegradation10Under8.Checked = True Then
                CheckDegradationPoints11.Enabled = True
            Else
                CheckDegradationPoints11.Enabled = False
                CheckDegradationPoints11.Checked = False
            End If
            If CheckDegradation10Under9.Checked = True Then
                CheckDegradationPoints13.Enabled = True
            Else
                CheckDegradationPoints13.Enabled = False
                CheckDegradationPoints13.Checked = False
            End If
            ' These four items are only visible once UpdateDeteriorationVisibility has shown them,
            ' and they feed points boxes 6, 7, 8 and 12.
            If DeteriorationBelow10Check10.Checked = True Then
                CheckDegradationPoints6.Enabled = True
            Else
                CheckDegradationPoints6.Enabled = False
                CheckDegradationPoints6.Checked = False
            End If
            If DeteriorationBelow10Check11.Checked = True Then
                CheckDegradationPoints7.Enabled = True
            Else
                CheckDegradationPoints7.Enabled = False
                CheckDegradationPoints7.Checked = False
            End If
            If DeteriorationBelow10Check12.Checked = True Then
                CheckDegradationPoints8.Enabled = True
            Else
                CheckDegradationPoints8.Enabled = False
                CheckDegradationPoints8.Checked = False
            End If
            If DeteriorationBelow10Check13.Checked = True Then
                CheckDegradationPoints12.Enabled = True
            Else
                CheckDegradationPoints12.Enabled = False
                CheckDegradationPoints12.Checked = False
            End If
        End If
        ' The flag and the totals refresh run after any change seen while SaisyoChk is True, in
        ' either mode.
        SharedState.HozonCHK = True
        UpdateDeteriorationTotals()
    End Sub


    ''' <summary>
    ''' Handles the ten-years-or-more item boxes, pairing each item with the points box of the same
    ''' number, 1 to 13. Unlike the under-ten handler it has no SaisyoChk check, so HozonCHK is set
    ''' even then, while UpdateDeteriorationTotals still returns at once.
    ''' </summary>
    Private Sub OnOver10YearsRadioChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckDegradation10OrAbove13.CheckedChanged, CheckDegradation10OrAbove12.CheckedChanged, CheckDegradation10OrAbove10.CheckedChanged, CheckDegradation10OrAbove11.CheckedChanged, CheckDegradation10OrAbove6.CheckedChanged, CheckDegradation10OrAbove7.CheckedChanged, CheckDegradation10OrAbove8.CheckedChanged, CheckDegradation10OrAbove9.CheckedChanged, CheckDegradation10OrAbove1.CheckedChanged, CheckDegradation10OrAbove2.CheckedChanged, CheckDegradation10OrAbove4.CheckedChanged, CheckDegradation10OrAbove5.CheckedChanged, DeteriorationAtLeast10Check3.CheckedChanged
        If DeteriorationOver10YearsRadio.Checked = True Then
            If CheckDegradation10OrAbove1.Checked = True Then
                CheckDegradationPoints1.Enabled = True
            Else
                CheckDegradationPoints1.Enabled = False
                CheckDegradationPoints1.Checked = False
            End If
            If CheckDegradation10OrAbove2.Checked = True Then
                CheckDegradationPoints2.Enabled = True
            Else
                CheckDegradationPoints2.Enabled = False
                CheckDegradationPoints2.Checked = False
            End If
            If DeteriorationAtLeast10Check3.Checked = True Then
                DeteriorationPointsCheck3.Enabled = True
            Else
                DeteriorationPointsCheck3.Enabled = False
                DeteriorationPointsCheck3.Checked = False
            End If
            If CheckDegradation10OrAbove4.Checked = True Then
                CheckDegradationPoints4.Enabled = True
            Else
                CheckDegradationPoints4.Enabled = False
                CheckDegradationPoints4.Checked = False
            End If
            If CheckDegradation10OrAbove5.Checked = True Then
                CheckDegradationPoints5.Enabled = True
            Else
                CheckDegradationPoints5.Enabled = False
                CheckDegradationPoints5.Checked = False
            End If
            If CheckDegradation10OrAbove6.Checked = True Then
                CheckDegradationPoints6.Enabled = True
            Else
                CheckDegradationPoints6.Enabled = False
                CheckDegradationPoints6.Checked = False
            End If
            If CheckDegradation10OrAbove7.Checked = True Then
                CheckDegradationPoints7.Enabled = True
            Else
                CheckDegradationPoints7.Enabled = False
                CheckDegradationPoints7.Checked = False
            End If
            If CheckDegradation10OrAbove8.Checked = True Then
                CheckDegradationPoints8.Enabled = True
            Else
                CheckDegradationPoints8.Enabled = False
                CheckDegradationPoints8.Checked = False
            End If
            If CheckDegradation10OrAbove9.Checked = True Then
                CheckDegradationPoints9.Enabled = True
            Else
                CheckDegradationPoints9.Enabled = False
                CheckDegradationPoints9.Checked = False
            End If
            If CheckDegradation10OrAbove10.Checked = True Then
                CheckDegradationPoints10.Enabled = True
            Else
                CheckDegradationPoints10.Enabled = False
                CheckDegradationPoints10.Checked = False
            End If
            If CheckDegradation10OrAbove11.Checked = True Then
                CheckDegradationPoints11.Enabled = True
            Else
                CheckDegradationPoints11.Enabled = False
                CheckDegradationPoints11.Checked = False
            End If
            If CheckDegradation10OrAbove12.Checked = True Then
                CheckDegradationPoints12.Enabled = True
            Else
                CheckDegradationPoints12.Enabled = False
                CheckDegradationPoints12.Checked = False
            End If
            If CheckDegradation10OrAbove13.Checked = True Then
                CheckDegradationPoints13.Enabled = True
            Else
                CheckDegradationPoints13.Enabled = False
                CheckDegradationPoints13.Checked = False
            End If
        End If
        ' The same flag and refresh follow, whether or not this mode is active.
        SharedState.HozonCHK = True
        UpdateDeteriorationTotals()
    End Sub


    ''' <summary>
    ''' Runs whenever a points box changes. In the under-ten mode it shows the four extra item boxes
    ''' and their points boxes only while at least one of the nine first-level points boxes is
    ''' ticked. In the other mode it changes no visibility, and only sets the flag and refreshes the
    ''' totals.
    ''' </summary>
    Private Sub UpdateDeteriorationVisibility(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckDegradationPoints13.CheckedChanged, CheckDegradationPoints12.CheckedChanged, CheckDegradationPoints11.CheckedChanged, CheckDegradationPoints10.CheckedChanged, CheckDegradationPoints5.CheckedChanged, CheckDegradationPoints6.CheckedChanged, CheckDegradationPoints7.CheckedChanged, CheckDegradationPoints8.CheckedChanged, CheckDegradationPoints9.CheckedChanged, CheckDegradationPoints1.CheckedChanged, CheckDegradationPoints2.CheckedChanged, CheckDegradationPoints4.CheckedChanged, DeteriorationPointsCheck3.CheckedChanged
        If DeteriorationUnder10YearsRadio.Checked = True Then
            ' These are the nine points boxes reachable from the always-visible items 1 to 9,
            ' using the same pairing as OnUnder10YearsRadioChanged.
            If CheckDegradationPoints1.Checked = True Or CheckDegradationPoints2.Checked = True Or DeteriorationPointsCheck3.Checked = True Or CheckDegradationPoints4.Checked = True Or CheckDegradationPoints5.Checked = True Or CheckDegradationPoints9.Checked = True Or CheckDegradationPoints10.Checked = True Or CheckDegradationPoints11.Checked = True Or CheckDegradationPoints13.Checked = True Then
                DeteriorationBelow10Check10.Visible = True
                DeteriorationBelow10Check11.Visible = True
                DeteriorationBelow10Check12.Visible = True
                DeteriorationBelow10Check13.Visible = True
                CheckDegradationPoints6.Visible = True
                CheckDegradationPoints7.Visible = True
                CheckDegradationPoints8.Visible = True
                CheckDegradationPoints12.Visible = True
                ' The four line shapes are always toggled opposite to the extra boxes: hidden
                ' while the boxes show, shown while they are hidden.
                LineShape133.Visible = False
                LineShape134.Visible = False
                LineShape135.Visible = False
                LineShape136.Visible = False
            Else
                DeteriorationBelow10Check10.Visible = False
                DeteriorationBelow10Check11.Visible = False
                DeteriorationBelow10Check12.Visible = False
                DeteriorationBelow10Check13.Visible = False
                DeteriorationBelow10Check10.Checked = False
                DeteriorationBelow10Check11.Checked = False
                DeteriorationBelow10Check12.Checked = False
                DeteriorationBelow10Check13.Checked = False
                CheckDegradationPoints6.Visible = False
                CheckDegradationPoints7.Visible = False
                CheckDegradationPoints8.Visible = False
                CheckDegradationPoints12.Visible = False
                CheckDegradationPoints6.Checked = False
                CheckDegradationPoints7.Checked = False
                CheckDegradationPoints8.Checked = False
                CheckDegradationPoints12.Checked = False
                LineShape133.Visible = True
                LineShape134.Visible = True
                LineShape135.Visible = True
                LineShape136.Visible = True
            End If
        End If
        SharedState.HozonCHK = True
        UpdateDeteriorationTotals()
    End Sub

    ''' <summary>
    ''' Rebuilds the item total for the active mode, the points total and the ratio, recolours the
    ''' after-reinforcement check, and then reruns the wider calculation. It is reached from all
    ''' three handlers and may run more than once for a single click.
    ''' </summary>
    Private Sub UpdateDeteriorationTotals()
        ' Before SaisyoChk is set, no label changes and the calculation chain does not run.
        If SharedState.SaisyoChk = False Then Exit Sub
        If DeteriorationUnder10YearsRadio.Checked = True Then
            ' The label is reset to a fixed message text, and then each ticked box adds Val of its
            ' own Text. Val reads the leading number, so each box's caption carries its weight.
            ' For example, ticked items captioned 3 and 2 add 5 to whatever Val reads from the
            ' reset text. All thirteen under-ten items are summed, including the four that are
            ' only visible conditionally.
            LabelDegradationUnderTotal.Text = Messages.П
            If CheckDegradation10Under1.Checked = True Then LabelDegradationUnderTotal.Text = Val(LabelDegradationUnderTotal.Text) + Val(CheckDegradation10Under1.Text)
            If CheckDegradation10Under2.Checked = True Then LabelDegradationUnderTotal.Text = Val(LabelDegradationUnderTotal.Text) + Val(CheckDegradation10Under2.Text)
            If DeteriorationUnder10Check3.Checked = True Then LabelDegradationUnderTotal.Text = Val(LabelDegradationUnderTotal.Text) + Val(DeteriorationUnder10Check3.Text)
            If CheckDegradation10Under4.Checked = True Then LabelDegradationUnderTotal.Text = Val(LabelDegradationUnderTotal.Text) + Val(CheckDegradation10Under4.Text)
            If CheckDegradation10Under5.Checked = True Then LabelDegradationUnderTotal.Text = Val(LabelDegradationUnderTotal.Text) + Val(CheckDegradation10Under5.Text)
            If CheckDegradation10Under9.Checked = True Then LabelDegradationUnderTotal.Text = Val(LabelDegradationUnderTotal.Text) + Val(CheckDegradation10Under9.Text)
            If DeteriorationBelow10Check10.Checked = True Then LabelDegradationUnderTotal.Text = Val(LabelDegradationUnderTotal.Text) + Val(DeteriorationBelow10Check10.Text)
            If DeteriorationBelow10Check11.Checked = True Then LabelDegradationUnderTotal.Text = Val(LabelDegradationUnderTotal.Text) + Val(DeteriorationBelow10Check11.Text)
            If DeteriorationBelow10Check13.Checked = True Then LabelDegradationUnderTotal.Text = Val(LabelDegradationUnderTotal.Text) + Val(DeteriorationBelow10Check13.Text)
            If CheckDegradation10Under6.Checked = True Then LabelDegradationUnderTotal.Text = Val(LabelDegradationUnderTotal.Text) + Val(CheckDegradation10Under6.Text)
            If CheckDegradation10Under7.Checked = True Then LabelDegradationUnderTotal.Text = Val(LabelDegradationUnderTotal.Text) + Val(CheckDegradation10Under7.Text)
            If CheckDegradation10Under8.Checked = True Then LabelDegradationUnderTotal.Text = Val(LabelDegradationUnderTotal.Text) + Val(CheckDegradation10Under8.Text)
            If DeteriorationBelow10Check12.Checked = True Then LabelDegradationUnderTotal.Text = Val(LabelDegradationUnderTotal.Text) + Val(DeteriorationBelow10Check12.Text)
        ElseIf DeteriorationOver10YearsRadio.Checked = True Then
            ' This is the same accumulation over the thirteen ten-years-or-more items. Only the
            ' label for the active mode is rebuilt, and the other keeps its last value.
            LabelDegradationOrAboveTotal.Text = Messages.П
            If CheckDegradation10OrAbove1.Checked = True Then LabelDegradationOrAboveTotal.Text = Val(LabelDegradationOrAboveTotal.Text) + Val(CheckDegradation10OrAbove1.Text)
            If CheckDegradation10OrAbove2.Checked = True Then LabelDegradationOrAboveTotal.Text = Val(LabelDegradationOrAboveTotal.Text) + Val(CheckDegradation10OrAbove2.Text)
            If DeteriorationAtLeast10Check3.Checked = True Then LabelDegradationOrAboveTotal.Text = Val(LabelDegradationOrAboveTotal.Text) + Val(DeteriorationAtLeast10Check3.Text)
            If CheckDegradation10OrAbove4.Checked = True Then LabelDegradationOrAboveTotal.Text = Val(LabelDegradationOrAboveTotal.Text) + Val(CheckDegradation10OrAbove4.Text)
            If CheckDegradation10OrAbove5.Checked = True Then LabelDegradationOrAboveTotal.Text = Val(LabelDegradationOrAboveTotal.Text) + Val(CheckDegradation10OrAbove5.Text)
            If CheckDegradation10OrAbove6.Checked = True Then LabelDegradationOrAboveTotal.Text = Val(LabelDegradationOrAboveTotal.Text) + Val(CheckDegradation10OrAbove6.Text)
            If CheckDegradation10OrAbove7.Checked = True Then LabelDegradationOrAboveTotal.Text = Val(LabelDegradationOrAboveTotal.Text) + Val(CheckDegradation10OrAbove7.Text)
            If CheckDegradation10OrAbove8.Checked = True Then LabelDegradationOrAboveTotal.Text = Val(LabelDegradationOrAboveTotal.Text) + Val(CheckDegradation10OrAbove8.Text)
            If CheckDegradation10OrAbove9.Checked = True Then LabelDegradationOrAboveTotal.Text = Val(LabelDegradationOrAboveTotal.Text) + Val(CheckDegradation10OrAbove9.Text)
            If CheckDegradation10OrAbove10.Checked = True Then LabelDegradationOrAboveTotal.Text = Val(LabelDegradationOrAboveTotal.Text) + Val(CheckDegradation10OrAbove10.Text)
            If CheckDegradation10OrAbove11.Checked = True Then LabelDegradationOrAboveTotal.Text = Val(LabelDegradationOrAboveTotal.Text) + Val(CheckDegradation10OrAbove11.Text)
            If CheckDegradation10OrAbove12.Checked = True Then LabelDegradationOrAboveTotal.Text = Val(LabelDegradationOrAboveTotal.Text) + Val(CheckDegradation10OrAbove12.Text)
            If CheckDegradation10OrAbove13.Checked = True Then LabelDegradationOrAboveTotal.Text = Val(LabelDegradationOrAboveTotal.Text) + Val(CheckDegradation10OrAbove13.Text)
        End If
        ' Points are summed over all thirteen shared boxes whatever the mode. Boxes disabled by
        ' the handlers have already been cleared, so only points whose item is ticked count.
        Label劣化点数.Text = Messages.П
        If CheckDegradationPoints1.Checked = True Then Label劣化点数.Text = Val(Label劣化点数.Text) + Val(CheckDegradationPoints1.Text)
        If CheckDegradationPoints2.Checked = True Then Label劣化点数.Text = Val(Label劣化点数.Text) + Val(CheckDegradationPoints2.Text)
        If DeteriorationPointsCheck3.Checked = True Then Label劣化点数.Text = Val(Label劣化点数.Text) + Val(DeteriorationPointsCheck3.Text)
        If CheckDegradationPoints4.Checked = True Then Label劣化点数.Text = Val(Label劣化点数.Text) + Val(CheckDegradationPoints4.Text)
        If CheckDegradationPoints5.Checked = True Then Label劣化点数.Text = Val(Label劣化点数.Text) + Val(CheckDegradationPoints5.Text)
        If CheckDegradationPoints6.Checked = True Then Label劣化点数.Text = Val(Label劣化点数.Text) + Val(CheckDegradationPoints6.Text)
        If CheckDegradationPoints7.Checked = True Then Label劣化点数.Text = Val(Label劣化点数.Text) + Val(CheckDegradationPoints7.Text)
        If CheckDegradationPoints8.Checked = True Then Label劣化点数.Text = Val(Label劣化点数.Text) + Val(CheckDegradationPoints8.Text)
        If CheckDegradationPoints9.Checked = True Then Label劣化点数.Text = Val(Label劣化点数.Text) + Val(CheckDegradationPoints9.Text)
        If CheckDegradationPoints10.Checked = True Then Label劣化点数.Text = Val(Label劣化点数.Text) + Val(CheckDegradationPoints10.Text)
        If CheckDegradationPoints11.Checked = True Then Label劣化点数.Text = Val(Label劣化点数.Text) + Val(CheckDegradationPoints11.Text)
        If CheckDegradationPoints12.Checked = True Then Label劣化点数.Text = Val(Label劣化点数.Text) + Val(CheckDegradationPoints12.Text)
        If CheckDegradationPoints13.Checked = True Then Label劣化点数.Text = Val(Label劣化点数.Text) + Val(CheckDegradationPoints13.Text)
        ' These defaults remain when no mode is selected or the item total is not above zero. The
        ' division below is skipped in that case, so it never divides by zero.
        Label劣化計算.Text = ""
        Label劣化計算値.Text = Messages.ioz
        If DeteriorationUnder10YearsRadio.Checked = True Then
            If Val(LabelDegradationUnderTotal.Text) > 0 Then
                If Check劣化切捨.Checked = True Then
                    ' Truncation to two decimals: with points 2 and a total of 7, 1 - 2/7 =
                    ' 0.714..., and Fix(71.43) / 100 gives 0.71 before formatting with
                    ' Messages.ieo.
                    Label劣化計算値.Text = Format(Fix((1 - Val(Label劣化点数.Text) / Val(LabelDegradationUnderTotal.Text)) * 100) / 100, Messages.ieo)
                Else
                    ' Without truncation the raw ratio goes straight to Format, so any rounding
                    ' depends on the Messages.ieo format string.
                    Label劣化計算値.Text = Format(1 - Val(Label劣化点数.Text) / Val(LabelDegradationUnderTotal.Text), Messages.ieo)
                End If
                ' The threshold is checked on the formatted text read back through Val, so
                ' truncation and the format can decide borderline cases. For example, points 5 and
                ' a total of 10 give 0.5, which takes this branch.
                If Val(Label劣化計算値.Text) < 0.7 Then
                    ' The explanation text keeps the computed ratio. Then the displayed value is
                    ' replaced by a fixed message, and truncation is switched on for later passes.
                    Label劣化計算.Text = Messages.nrv & Label劣化点数.Text & Messages.jdy & LabelDegradationUnderTotal.Text & Messages.nrw & Label劣化計算値.Text
                    Label劣化計算値.Text = Messages.ipc
                    Check劣化切捨.Checked = True
                Else
                    ' At or above 0.7 the explanation shows only the two totals, and the computed
                    ' ratio stays in Label劣化計算値.
                    Label劣化計算.Text = Messages.nrv & Label劣化点数.Text & Messages.jdy & LabelDegradationUnderTotal.Text & Messages.nrx
                End If
            End If
        ElseIf DeteriorationOver10YearsRadio.Checked = True Then
            ' This mirrors the under-ten branch but divides by the ten-years-or-more total.
            If Val(LabelDegradationOrAboveTotal.Text) > 0 Then
                If Check劣化切捨.Checked = True Then
                    ' The result matches the under-ten case: 2 points out of 7 gives 0.71.
                    Label劣化計算値.Text = Format(Fix((1 - Val(Label劣化点数.Text) / Val(LabelDegradationOrAboveTotal.Text)) * 100) / 100, Messages.ieo)
                Else
                    Label劣化計算値.Text = Format(1 - Val(Label劣化点数.Text) / Val(LabelDegradationOrAboveTotal.Text), Messages.ieo)
                End If
                ' After the 0.7 check, the result is again replaced by a fixed message, and
                ' truncation is forced on.
                If Val(Label劣化計算値.Text) < 0.7 Then
                    Label劣化計算.Text = Messages.nrv & Label劣化点数.Text & Messages.jdy & LabelDegradationOrAboveTotal.Text & Messages.nrw & Label劣化計算値.Text
                    Label劣化計算値.Text = Messages.ipc
                    Check劣化切捨.Checked = True
                Else
                    Label劣化計算.Text = Messages.nrv & Label劣化点数.Text & Messages.jdy & LabelDegradationOrAboveTotal.Text & Messages.nrx
                End If
            End If
        End If
        ' The colour is only updated while the box is ticked. When it is unticked, it keeps
        ' whatever colour it last had. Because of the comparison with 0.9, it reads Val of the
        ' displayed value, which may be a message text after the 0.7 replacement.
        If Check劣化補強後09.Checked = True Then
            If Val(Label劣化計算値.Text) >= 0.9 Then
                Check劣化補強後09.ForeColor = Color.Red
            Else
                Check劣化補強後09.ForeColor = Color.Black
            End If
        End If
        ' When locked, the labels above are still refreshed; only the downstream recalculation is
        ' skipped.
        If _calculationLocked Then Exit Sub
        ' _isCalculating stays True for the duration of these four calls, which run in this fixed
        ' order: form inputs first, then CAD data, then the floor diagnosis and finally the wall
        ' diagnosis.
        _isCalculating = True
        ApplyFormInputs()
        ProcessCadData()
        CalculateFloorDiagnosis()
        CalculateWallDiagnosis()
        _isCalculating = False
    End Sub

End Class
End Namespace
