' Rebuilds the deterioration checklist panel whenever either of two radio buttons changes,
' switching between the layout tied to DeteriorationUnder10YearsRadio and the one tied to
' DeteriorationOver10YearsRadio. Each run first puts every category and points checkbox into a
' known enabled, visible and unticked state for the chosen layout. It then restores each tick from
' the shared SharedState.EhimeSyosiki slots, ticking a box when any slot in its group equals
' Messages.hnq(). SharedState.SaisyoChk is held False for the whole rebuild and set True only at
' the end, where SharedState.HozonCHK is also raised. UpdateDeteriorationTotals runs last, once
' every checkbox holds its final state, and _calculationLocked is then cleared.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles CheckedChanged for both radios, so one switch can raise it for the radio losing its
    ''' check as well as for the one gaining it. The body never reads sender and branches only on
    ''' which radio is checked now, so repeated runs for one switch rebuild the same layout. If
    ''' neither radio is checked, both branches are skipped and only the flag updates and the totals
    ''' refresh at the end run.
    ''' </summary>
    Private Sub RefreshDeteriorationChecks(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeteriorationOver10YearsRadio.CheckedChanged, DeteriorationUnder10YearsRadio.CheckedChanged
        ' SaisyoChk stays False from here until the last lines, while the many Checked assignments
        ' below raise their own CheckedChanged events. Any handler that reads this flag can
        ' therefore tell a programmatic rebuild from a user click. Don't add an early exit that
        ' skips the reset to True at the end, or the flag would stay False.
        SharedState.SaisyoChk = False
        ' Under-10 layout: the nine under-10 category boxes are live, the thirteen 10-or-above
        ' boxes are switched off, and each points box is enabled only when its paired category box
        ' ends up ticked.
        If DeteriorationUnder10YearsRadio.Checked = True Then
            ' The selected radio gets the highlight colour and the other goes back to the system
            ' Control colour. The 10-or-above branch mirrors this pair exactly, so the active
            ' layout always stands out.
            DeteriorationUnder10YearsRadio.BackColor = Color.FromArgb(192, 255, 255)
            DeteriorationOver10YearsRadio.BackColor = Color.FromKnownColor(KnownColor.Control)
            ' Only the under-10 total label gets text, and only it is made visible below. The
            ' 10-or-above total is blanked so no stale value from the other layout remains.
            LabelDegradationUnderTotal.Text = Messages.lgs
            LabelDegradationOrAboveTotal.Text = ""
            Label劣化点数.Text = Messages.П
            ' The calculation caption is built from fixed message pieces around the points label
            ' and the under-10 total label. It must follow the two assignments above, or it would
            ' embed their previous text. The value label is then reset to Messages.ioz on every
            ' switch.
            Label劣化計算.Text = Messages.nrv & Label劣化点数.Text & Messages.jdy & LabelDegradationUnderTotal.Text & Messages.nrx
            Label劣化計算値.Text = Messages.ioz
            ' Records the active layout in shared state: 0 here, and 1 in the 10-or-above branch.
            SharedState.Region10YearChk = 0
            ' Category boxes are enabled and then unticked before anything is restored, so no tick
            ' carries over from the previous layout. Each one is set again from
            ' SharedState.EhimeSyosiki further down.
            CheckDegradation10Under1.Enabled = True
            CheckDegradation10Under2.Enabled = True
            DeteriorationUnder10Check3.Enabled = True
            CheckDegradation10Under4.Enabled = True
            CheckDegradation10Under5.Enabled = True
            CheckDegradation10Under6.Enabled = True
            CheckDegradation10Under7.Enabled = True
            CheckDegradation10Under8.Enabled = True
            CheckDegradation10Under9.Enabled = True
            CheckDegradation10Under1.Checked = False
            CheckDegradation10Under2.Checked = False
            DeteriorationUnder10Check3.Checked = False
            CheckDegradation10Under4.Checked = False
            CheckDegradation10Under5.Checked = False
            CheckDegradation10Under6.Checked = False
            CheckDegradation10Under7.Checked = False
            CheckDegradation10Under8.Checked = False
            CheckDegradation10Under9.Checked = False
            ' The four Below10 extras are cleared and hidden. The block near the end of this
            ' branch may tick them again from the slots, but this branch never makes them visible
            ' again.
            DeteriorationBelow10Check10.Checked = False
            DeteriorationBelow10Check11.Checked = False
            DeteriorationBelow10Check12.Checked = False
            DeteriorationBelow10Check13.Checked = False
            DeteriorationBelow10Check10.Visible = False
            DeteriorationBelow10Check11.Visible = False
            DeteriorationBelow10Check12.Visible = False
            DeteriorationBelow10Check13.Visible = False
            ' All thirteen 10-or-above boxes are disabled and unticked, so none of them can hold a
            ' tick while the under-10 layout is active.
            CheckDegradation10OrAbove1.Enabled = False
            CheckDegradation10OrAbove2.Enabled = False
            DeteriorationAtLeast10Check3.Enabled = False
            CheckDegradation10OrAbove4.Enabled = False
            CheckDegradation10OrAbove5.Enabled = False
            CheckDegradation10OrAbove6.Enabled = False
            CheckDegradation10OrAbove7.Enabled = False
            CheckDegradation10OrAbove8.Enabled = False
            CheckDegradation10OrAbove9.Enabled = False
            CheckDegradation10OrAbove10.Enabled = False
            CheckDegradation10OrAbove11.Enabled = False
            CheckDegradation10OrAbove12.Enabled = False
            CheckDegradation10OrAbove13.Enabled = False
            CheckDegradation10OrAbove1.Checked = False
            CheckDegradation10OrAbove2.Checked = False
            DeteriorationAtLeast10Check3.Checked = False
            CheckDegradation10OrAbove4.Checked = False
            CheckDegradation10OrAbove5.Checked = False
            CheckDegradation10OrAbove6.Checked = False
            CheckDegradation10OrAbove7.Checked = False
            CheckDegradation10OrAbove8.Checked = False
            CheckDegradation10OrAbove9.Checked = False
            CheckDegradation10OrAbove10.Checked = False
            CheckDegradation10OrAbove11.Checked = False
            CheckDegradation10OrAbove12.Checked = False
            CheckDegradation10OrAbove13.Checked = False

            ' Every points box starts disabled, and the restore tests below enable only those
            ' whose paired category box is ticked.
            CheckDegradationPoints1.Enabled = False
            CheckDegradationPoints2.Enabled = False
            DeteriorationPointsCheck3.Enabled = False
            CheckDegradationPoints4.Enabled = False
            CheckDegradationPoints5.Enabled = False
            CheckDegradationPoints6.Enabled = False
            CheckDegradationPoints7.Enabled = False
            CheckDegradationPoints8.Enabled = False
            CheckDegradationPoints9.Enabled = False
            CheckDegradationPoints10.Enabled = False
            CheckDegradationPoints11.Enabled = False
            CheckDegradationPoints12.Enabled = False
            CheckDegradationPoints13.Enabled = False
            ' Points 6, 7, 8 and 12 are hidden because their only partners in this layout are the
            ' hidden Below10 extras. The 10-or-above branch is the only place in this method that
            ' shows them again.
            CheckDegradationPoints6.Visible = False
            CheckDegradationPoints7.Visible = False
            CheckDegradationPoints8.Visible = False
            CheckDegradationPoints12.Visible = False
            ' Points ticks are cleared here and restored later from their own slot ranges. That
            ' restore comes after the enabling pass, so it is independent of it.
            CheckDegradationPoints1.Checked = False
            CheckDegradationPoints2.Checked = False
            DeteriorationPointsCheck3.Checked = False
            CheckDegradationPoints4.Checked = False
            CheckDegradationPoints5.Checked = False
            CheckDegradationPoints6.Checked = False
            CheckDegradationPoints7.Checked = False
            CheckDegradationPoints8.Checked = False
            CheckDegradationPoints9.Checked = False
            CheckDegradationPoints10.Checked = False
            CheckDegradationPoints11.Checked = False
            CheckDegradationPoints12.Checked = False
            CheckDegradationPoints13.Checked = False
            ' The four line shapes are shown in both layouts.
            LineShape133.Visible = True
            LineShape134.Visible = True
            LineShape135.Visible = True
            LineShape136.Visible = True
            ' Only the under-10 total label is shown, which matches the text assignment at the top
            ' of this branch.
            LabelDegradationUnderTotal.Visible = True
            LabelDegradationOrAboveTotal.Visible = False
            ' A category counts as present when any of its slots equals Messages.hnq(). VB's Or
            ' evaluates every comparison and does not short-circuit. The Else both unticks and
            ' disables, so the points box always follows its category. Example: slot 140 not equal
            ' and slot 141 equal ticks CheckDegradation10Under1 and enables
            ' CheckDegradationPoints1.
            If SharedState.EhimeSyosiki(140) = Messages.hnq() Or SharedState.EhimeSyosiki(141) = Messages.hnq() Then
                CheckDegradation10Under1.Checked = True
                CheckDegradationPoints1.Enabled = True
            Else
                CheckDegradation10Under1.Checked = False
                CheckDegradationPoints1.Enabled = False
            End If
            ' Category 2 reads only slot 142, and category 3 only slot 143. Each still pairs with
            ' the points box of the same number.
            If SharedState.EhimeSyosiki(142) = Messages.hnq() Then
                CheckDegradation10Under2.Checked = True
                CheckDegradationPoints2.Enabled = True
            Else
                CheckDegradation10Under2.Checked = False
                CheckDegradationPoints2.Enabled = False
            End If
            If SharedState.EhimeSyosiki(143) = Messages.hnq() Then
                DeteriorationUnder10Check3.Checked = True
                DeteriorationPointsCheck3.Enabled = True
            Else
                DeteriorationUnder10Check3.Checked = False
                DeteriorationPointsCheck3.Enabled = False
            End If
            ' Category 4 is ticked if any of the four slots 144 to 147 matches.
            If SharedState.EhimeSyosiki(144) = Messages.hnq() Or SharedState.EhimeSyosiki(145) = Messages.hnq() Or SharedState.EhimeSyosiki(146) = Messages.hnq() Or SharedState.EhimeSyosiki(147) = Messages.hnq() Then
                CheckDegradation10Under4.Checked = True
                CheckDegradationPoints4.Enabled = True
            Else
                CheckDegradation10Under4.Checked = False
                CheckDegradationPoints4.Enabled = False
            End If
            ' Category 5 reads slot 148 alone. It is the last category whose points box shares its
            ' number.
            If SharedState.EhimeSyosiki(148) = Messages.hnq() Then
                CheckDegradation10Under5.Checked = True
                CheckDegradationPoints5.Enabled = True
            Else
                CheckDegradation10Under5.Checked = False
                CheckDegradationPoints5.Enabled = False
            End If
            ' From here the numbering diverges: Under6 enables Points9, Under7 Points10, Under8
            ' Points11 and Under9 Points13. They use slots 223, 224-225, 226 and 228-229, the same
            ' slots that drive 10-or-above boxes 9, 10, 11 and 13 in the other branch.
            If SharedState.EhimeSyosiki(223) = Messages.hnq() Then
                CheckDegradation10Under6.Checked = True
                CheckDegradationPoints9.Enabled = True
            Else
                CheckDegradation10Under6.Checked = False
                CheckDegradationPoints9.Enabled = False
            End If
            ' Either slot 224 or 225 is enough to tick category 7 and enable
            ' CheckDegradationPoints10.
            If SharedState.EhimeSyosiki(224) = Messages.hnq() Or SharedState.EhimeSyosiki(225) = Messages.hnq() Then
                CheckDegradation10Under7.Checked = True
                CheckDegradationPoints10.Enabled = True
            Else
                CheckDegradation10Under7.Checked = False
                CheckDegradationPoints10.Enabled = False
            End If
            If SharedState.EhimeSyosiki(226) = Messages.hnq() Then
                CheckDegradation10Under8.Checked = True
                CheckDegradationPoints11.Enabled = True
            Else
                CheckDegradation10Under8.Checked = False
                CheckDegradationPoints11.Enabled = False
            End If
            ' Slots 228 and 229 drive the last under-10 category. Slot 227, which lies between
            ' them, is read only for Below10Check13 and for 10-or-above box 12.
            If SharedState.EhimeSyosiki(228) = Messages.hnq() Or SharedState.EhimeSyosiki(229) = Messages.hnq() Then
                CheckDegradation10Under9.Checked = True
                CheckDegradationPoints13.Enabled = True
            Else
                CheckDegradation10Under9.Checked = False
                CheckDegradationPoints13.Enabled = False
            End If
            ' Points ticks come from their own slot ranges, here 149 to 157 for points 1. They are
            ' applied whether or not the box was enabled above. Example: slot 150 equal to
            ' Messages.hnq() while slots 140 and 141 are not leaves CheckDegradationPoints1 ticked
            ' but disabled.
            If SharedState.EhimeSyosiki(149) = Messages.hnq() Or SharedState.EhimeSyosiki(150) = Messages.hnq() Or SharedState.EhimeSyosiki(151) = Messages.hnq() Or SharedState.EhimeSyosiki(152) = Messages.hnq() Or SharedState.EhimeSyosiki(153) = Messages.hnq() Or SharedState.EhimeSyosiki(154) = Messages.hnq() Or SharedState.EhimeSyosiki(155) = Messages.hnq() Or SharedState.EhimeSyosiki(156) = Messages.hnq() Or SharedState.EhimeSyosiki(157) = Messages.hnq() Then
                CheckDegradationPoints1.Checked = True
            Else
                CheckDegradationPoints1.Checked = False
            End If
            ' Points 2 reads slots 158 to 162.
            If SharedState.EhimeSyosiki(158) = Messages.hnq() Or SharedState.EhimeSyosiki(159) = Messages.hnq() Or SharedState.EhimeSyosiki(160) = Messages.hnq() Or SharedState.EhimeSyosiki(161) = Messages.hnq() Or SharedState.EhimeSyosiki(162) = Messages.hnq() Then
                CheckDegradationPoints2.Checked = True
            Else
                CheckDegradationPoints2.Checked = False
            End If
            ' Points 3 reads slots 163 to 167, the five slots just after the points 2 range.
            If SharedState.EhimeSyosiki(163) = Messages.hnq() Or SharedState.EhimeSyosiki(164) = Messages.hnq() Or SharedState.EhimeSyosiki(165) = Messages.hnq() Or SharedState.EhimeSyosiki(166) = Messages.hnq() Or SharedState.EhimeSyosiki(167) = Messages.hnq() Then
                DeteriorationPointsCheck3.Checked = True
            Else
                DeteriorationPointsCheck3.Checked = False
            End If
            ' Points 4 has the widest group in this branch, the 21 slots from 168 to 188. One
            ' match among them is enough.
            If SharedState.EhimeSyosiki(168) = Messages.hnq() Or SharedState.EhimeSyosiki(169) = Messages.hnq() Or SharedState.EhimeSyosiki(170) = Messages.hnq() Or SharedState.EhimeSyosiki(171) = Messages.hnq() Or SharedState.EhimeSyosiki(172) = Messages.hnq() Or SharedState.EhimeSyosiki(173) = Messages.hnq() Or SharedState.EhimeSyosiki(174) = Messages.hnq() Or SharedState.EhimeSyosiki(175) = Messages.hnq() Or SharedState.EhimeSyosiki(176) = Messages.hnq() Or SharedState.EhimeSyosiki(177) = Messages.hnq() Or SharedState.EhimeSyosiki(178) = Messages.hnq() Or SharedState.EhimeSyosiki(179) = Messages.hnq() Or SharedState.EhimeSyosiki(180) = Messages.hnq() Or SharedState.EhimeSyosiki(181) = Messages.hnq() Or SharedState.EhimeSyosiki(182) = Messages.hnq() Or SharedState.EhimeSyosiki(183) = Messages.hnq() Or SharedState.EhimeSyosiki(184) = Messages.hnq() Or SharedState.EhimeSyosiki(185) = Messages.hnq() Or SharedState.EhimeSyosiki(186) = Messages.hnq() Or SharedState.EhimeSyosiki(187) = Messages.hnq() Or SharedState.EhimeSyosiki(188) = Messages.hnq() Then
                CheckDegradationPoints4.Checked = True
            Else
                CheckDegradationPoints4.Checked = False
            End If
            ' Points 5 reads slots 189 to 193.
            If SharedState.EhimeSyosiki(189) = Messages.hnq() Or SharedState.EhimeSyosiki(190) = Messages.hnq() Or SharedState.EhimeSyosiki(191) = Messages.hnq() Or SharedState.EhimeSyosiki(192) = Messages.hnq() Or SharedState.EhimeSyosiki(193) = Messages.hnq() Then
                CheckDegradationPoints5.Checked = True
            Else
                CheckDegradationPoints5.Checked = False
            End If
            ' Points 9, 10, 11 and 13 are restored from slots 230-233, 234-241, 242-244 and
            ' 248-251. Slots 245-247 belong to points 12, which is read only inside the
            ' conditional block below.
            If SharedState.EhimeSyosiki(230) = Messages.hnq() Or SharedState.EhimeSyosiki(231) = Messages.hnq() Or SharedState.EhimeSyosiki(232) = Messages.hnq() Or SharedState.EhimeSyosiki(233) = Messages.hnq() Then
                CheckDegradationPoints9.Checked = True
            Else
                CheckDegradationPoints9.Checked = False
            End If
            If SharedState.EhimeSyosiki(234) = Messages.hnq() Or SharedState.EhimeSyosiki(235) = Messages.hnq() Or SharedState.EhimeSyosiki(236) = Messages.hnq() Or SharedState.EhimeSyosiki(237) = Messages.hnq() Or SharedState.EhimeSyosiki(238) = Messages.hnq() Or SharedState.EhimeSyosiki(239) = Messages.hnq() Or SharedState.EhimeSyosiki(240) = Messages.hnq() Or SharedState.EhimeSyosiki(241) = Messages.hnq() Then
                CheckDegradationPoints10.Checked = True
            Else
                CheckDegradationPoints10.Checked = False
            End If
            If SharedState.EhimeSyosiki(242) = Messages.hnq() Or SharedState.EhimeSyosiki(243) = Messages.hnq() Or SharedState.EhimeSyosiki(244) = Messages.hnq() Then
                CheckDegradationPoints11.Checked = True
            Else
                CheckDegradationPoints11.Checked = False
            End If
            If SharedState.EhimeSyosiki(248) = Messages.hnq() Or SharedState.EhimeSyosiki(249) = Messages.hnq() Or SharedState.EhimeSyosiki(250) = Messages.hnq() Or SharedState.EhimeSyosiki(251) = Messages.hnq() Then
                CheckDegradationPoints13.Checked = True
            Else
                CheckDegradationPoints13.Checked = False
            End If
            ' The Below10 extras and points 6, 7, 8 and 12 are restored only when at least one of
            ' the nine points boxes handled above is ticked. If none is, all eight stay unticked
            ' and disabled from the reset at the top of the branch.
            If CheckDegradationPoints1.Checked = True Or CheckDegradationPoints2.Checked = True Or DeteriorationPointsCheck3.Checked = True Or CheckDegradationPoints4.Checked = True Or CheckDegradationPoints5.Checked = True Or CheckDegradationPoints9.Checked = True Or CheckDegradationPoints10.Checked = True Or CheckDegradationPoints11.Checked = True Or CheckDegradationPoints13.Checked = True Then
                ' Below10Check10 to 13 take slots 194-196, 197, 198 and 227. These are the same
                ' slots that tick 10-or-above boxes 6, 7, 8 and 12 in the other branch.
                If SharedState.EhimeSyosiki(194) = Messages.hnq() Or SharedState.EhimeSyosiki(195) = Messages.hnq() Or SharedState.EhimeSyosiki(196) = Messages.hnq() Then
                    DeteriorationBelow10Check10.Checked = True
                Else
                    DeteriorationBelow10Check10.Checked = False
                End If
                If SharedState.EhimeSyosiki(197) = Messages.hnq() Then
                    DeteriorationBelow10Check11.Checked = True
                Else
                    DeteriorationBelow10Check11.Checked = False
                End If
                If SharedState.EhimeSyosiki(198) = Messages.hnq() Then
                    DeteriorationBelow10Check12.Checked = True
                Else
                    DeteriorationBelow10Check12.Checked = False
                End If
                If SharedState.EhimeSyosiki(227) = Messages.hnq() Then
                    DeteriorationBelow10Check13.Checked = True
                Else
                    DeteriorationBelow10Check13.Checked = False
                End If

                ' Points 6 reads the 18 slots from 199 to 216. Any single match ticks it.
                If SharedState.EhimeSyosiki(199) = Messages.hnq() Or SharedState.EhimeSyosiki(200) = Messages.hnq() Or SharedState.EhimeSyosiki(201) = Messages.hnq() Or SharedState.EhimeSyosiki(202) = Messages.hnq() Or SharedState.EhimeSyosiki(203) = Messages.hnq() Or SharedState.EhimeSyosiki(204) = Messages.hnq() Or SharedState.EhimeSyosiki(205) = Messages.hnq() Or SharedState.EhimeSyosiki(206) = Messages.hnq() Or SharedState.EhimeSyosiki(207) = Messages.hnq() Or SharedState.EhimeSyosiki(208) = Messages.hnq() Or SharedState.EhimeSyosiki(209) = Messages.hnq() Or SharedState.EhimeSyosiki(210) = Messages.hnq() Or SharedState.EhimeSyosiki(211) = Messages.hnq() Or SharedState.EhimeSyosiki(212) = Messages.hnq() Or SharedState.EhimeSyosiki(213) = Messages.hnq() Or SharedState.EhimeSyosiki(214) = Messages.hnq() Or SharedState.EhimeSyosiki(215) = Messages.hnq() Or SharedState.EhimeSyosiki(216) = Messages.hnq() Then
                    CheckDegradationPoints6.Checked = True
                Else
                    CheckDegradationPoints6.Checked = False
                End If
                ' Points 7 reads slots 217 to 220, and points 8 the next pair, 221 and 222.
                If SharedState.EhimeSyosiki(217) = Messages.hnq() Or SharedState.EhimeSyosiki(218) = Messages.hnq() Or SharedState.EhimeSyosiki(219) = Messages.hnq() Or SharedState.EhimeSyosiki(220) = Messages.hnq() Then
                    CheckDegradationPoints7.Checked = True
                Else
                    CheckDegradationPoints7.Checked = False
                End If
                If SharedState.EhimeSyosiki(221) = Messages.hnq() Or SharedState.EhimeSyosiki(222) = Messages.hnq() Then
                    CheckDegradationPoints8.Checked = True
                Else
                    CheckDegradationPoints8.Checked = False
                End If
                ' Points 12 reads slots 245 to 247. This is the only place in the under-10 branch
                ' that reads them.
                If SharedState.EhimeSyosiki(245) = Messages.hnq() Or SharedState.EhimeSyosiki(246) = Messages.hnq() Or SharedState.EhimeSyosiki(247) = Messages.hnq() Then
                    CheckDegradationPoints12.Checked = True
                Else
                    CheckDegradationPoints12.Checked = False
                End If
                ' These four lines apply the same pairing rule as the visible boxes: points 6, 7,
                ' 8 and 12 are enabled only when Below10Check10, 11, 12 or 13 was just ticked.
                ' They must stay after the Below10 restores, or they would test the cleared state.
                If DeteriorationBelow10Check10.Checked = True Then CheckDegradationPoints6.Enabled = True Else CheckDegradationPoints6.Enabled = False
                If DeteriorationBelow10Check11.Checked = True Then CheckDegradationPoints7.Enabled = True Else CheckDegradationPoints7.Enabled = False
                If DeteriorationBelow10Check12.Checked = True Then CheckDegradationPoints8.Enabled = True Else CheckDegradationPoints8.Enabled = False
                If DeteriorationBelow10Check13.Checked = True Then CheckDegradationPoints12.Enabled = True Else CheckDegradationPoints12.Enabled = False
            End If
        ElseIf DeteriorationOver10YearsRadio.Checked = True Then
            ' 10-or-above layout: the under-10 boxes and Below10 extras are disabled, hidden or
            ' cleared, and all thirteen category and points boxes are enabled and shown. Here,
            ' points boxes are not gated by their category ticks.
            DeteriorationUnder10YearsRadio.BackColor = Color.FromKnownColor(KnownColor.Control)
            DeteriorationOver10YearsRadio.BackColor = Color.FromArgb(192, 255, 255)
            LabelDegradationUnderTotal.Text = ""
            ' Only the 10-or-above total label gets text, and the under-10 total is blanked.
            LabelDegradationOrAboveTotal.Text = Messages.kwk

            Label劣化点数.Text = Messages.П
            ' Same caption assembly as the other branch, but it embeds the 10-or-above total
            ' label. It therefore has to follow the assignment above.
            Label劣化計算.Text = Messages.nrv & Label劣化点数.Text & Messages.jdy & LabelDegradationOrAboveTotal.Text & Messages.nrx
            Label劣化計算値.Text = Messages.ioz
            ' 1 marks this layout in shared state. The under-10 branch writes 0.
            SharedState.Region10YearChk = 1
            ' Under-10 category boxes are disabled and unticked so they hold no ticks while this
            ' layout is active.
            CheckDegradation10Under1.Enabled = False
            CheckDegradation10Under2.Enabled = False
            DeteriorationUnder10Check3.Enabled = False
            CheckDegradation10Under4.Enabled = False
            CheckDegradation10Under5.Enabled = False
            CheckDegradation10Under6.Enabled = False
            CheckDegradation10Under7.Enabled = False
            CheckDegradation10Under8.Enabled = False
            CheckDegradation10Under9.Enabled = False
            CheckDegradation10Under1.Checked = False
            CheckDegradation10Under2.Checked = False
            DeteriorationUnder10Check3.Checked = False
            CheckDegradation10Under4.Checked = False
            CheckDegradation10Under5.Checked = False
            CheckDegradation10Under6.Checked = False
            CheckDegradation10Under7.Checked = False
            CheckDegradation10Under8.Checked = False
            CheckDegradation10Under9.Checked = False
            ' The Below10 extras are hidden before being unticked here, the reverse of the
            ' under-10 branch. Both orders end in the same hidden, unticked state.
            DeteriorationBelow10Check10.Visible = False
            DeteriorationBelow10Check11.Visible = False
            DeteriorationBelow10Check12.Visible = False
            DeteriorationBelow10Check13.Visible = False
            DeteriorationBelow10Check10.Checked = False
            DeteriorationBelow10Check11.Checked = False
            DeteriorationBelow10Check12.Checked = False
            DeteriorationBelow10Check13.Checked = False
            ' All thirteen category boxes are enabled and then unticked, and each is set again
            ' from the slots below.
            CheckDegradation10OrAbove1.Enabled = True
            CheckDegradation10OrAbove2.Enabled = True
            DeteriorationAtLeast10Check3.Enabled = True
            CheckDegradation10OrAbove4.Enabled = True
            CheckDegradation10OrAbove5.Enabled = True
            CheckDegradation10OrAbove6.Enabled = True
            CheckDegradation10OrAbove7.Enabled = True
            CheckDegradation10OrAbove8.Enabled = True
            CheckDegradation10OrAbove9.Enabled = True
            CheckDegradation10OrAbove10.Enabled = True
            CheckDegradation10OrAbove11.Enabled = True
            CheckDegradation10OrAbove12.Enabled = True
            CheckDegradation10OrAbove13.Enabled = True
            CheckDegradation10OrAbove1.Checked = False
            CheckDegradation10OrAbove2.Checked = False
            DeteriorationAtLeast10Check3.Checked = False
            CheckDegradation10OrAbove4.Checked = False
            CheckDegradation10OrAbove5.Checked = False
            CheckDegradation10OrAbove6.Checked = False
            CheckDegradation10OrAbove7.Checked = False
            CheckDegradation10OrAbove8.Checked = False
            CheckDegradation10OrAbove9.Checked = False
            CheckDegradation10OrAbove10.Checked = False
            CheckDegradation10OrAbove11.Checked = False
            CheckDegradation10OrAbove12.Checked = False
            CheckDegradation10OrAbove13.Checked = False

            ' Every points box is enabled unconditionally. This is the only place in this method
            ' that makes points 6, 7, 8 and 12 visible again after the under-10 layout hid them.
            CheckDegradationPoints1.Enabled = True
            CheckDegradationPoints2.Enabled = True
            DeteriorationPointsCheck3.Enabled = True
            CheckDegradationPoints4.Enabled = True
            CheckDegradationPoints5.Enabled = True
            CheckDegradationPoints6.Enabled = True
            CheckDegradationPoints7.Enabled = True
            CheckDegradationPoints8.Enabled = True
            CheckDegradationPoints9.Enabled = True
            CheckDegradationPoints10.Enabled = True
            CheckDegradationPoints11.Enabled = True
            CheckDegradationPoints12.Enabled = True
            CheckDegradationPoints13.Enabled = True
            CheckDegradationPoints6.Visible = True
            CheckDegradationPoints7.Visible = True
            CheckDegradationPoints8.Visible = True
            CheckDegradationPoints12.Visible = True
            ' All points ticks are cleared before restoring, so the ticks left by the under-10
            ' layout do not carry over.
            CheckDegradationPoints1.Checked = False
            CheckDegradationPoints2.Checked = False
            DeteriorationPointsCheck3.Checked = False
            CheckDegradationPoints4.Checked = False
            CheckDegradationPoints5.Checked = False
            CheckDegradationPoints6.Checked = False
            CheckDegradationPoints7.Checked = False
            CheckDegradationPoints8.Checked = False
            CheckDegradationPoints9.Checked = False
            CheckDegradationPoints10.Checked = False
            CheckDegradationPoints11.Checked = False
            CheckDegradationPoints12.Checked = False
            CheckDegradationPoints13.Checked = False
            ' The line shapes are shown here too, so their visibility does not change between
            ' layouts.
            LineShape133.Visible = True
            LineShape134.Visible = True
            LineShape135.Visible = True
            LineShape136.Visible = True
            LabelDegradationUnderTotal.Visible = False
            LabelDegradationOrAboveTotal.Visible = True
            ' Boxes 1 to 5 use the same slot groups as the under-10 categories. Boxes 6, 7, 8 and
            ' 12 take the Below10 extras' slots (194-196, 197, 198, 227), and 9, 10, 11 and 13
            ' take those of Under6 to Under9.
            If SharedState.EhimeSyosiki(140) = Messages.hnq() Or SharedState.EhimeSyosiki(141) = Messages.hnq() Then
                CheckDegradation10OrAbove1.Checked = True
            Else
                CheckDegradation10OrAbove1.Checked = False
            End If
            If SharedState.EhimeSyosiki(142) = Messages.hnq() Then
                CheckDegradation10OrAbove2.Checked = True
            Else
                CheckDegradation10OrAbove2.Checked = False
            End If
            If SharedState.EhimeSyosiki(143) = Messages.hnq() Then
                DeteriorationAtLeast10Check3.Checked = True
            Else
                DeteriorationAtLeast10Check3.Checked = False
            End If
            If SharedState.EhimeSyosiki(144) = Messages.hnq() Or SharedState.EhimeSyosiki(145) = Messages.hnq() Or SharedState.EhimeSyosiki(146) = Messages.hnq() Or SharedState.EhimeSyosiki(147) = Messages.hnq() Then
                CheckDegradation10OrAbove4.Checked = True
            Else
                CheckDegradation10OrAbove4.Checked = False
            End If
            If SharedState.EhimeSyosiki(148) = Messages.hnq() Then
                CheckDegradation10OrAbove5.Checked = True
            Else
                CheckDegradation10OrAbove5.Checked = False
            End If
            ' Box 6 is ticked if any of slots 194, 195 or 196 matches.
            If SharedState.EhimeSyosiki(194) = Messages.hnq() Or SharedState.EhimeSyosiki(195) = Messages.hnq() Or SharedState.EhimeSyosiki(196) = Messages.hnq() Then
                CheckDegradation10OrAbove6.Checked = True
            Else
                CheckDegradation10OrAbove6.Checked = False
            End If
            If SharedState.EhimeSyosiki(197) = Messages.hnq() Then
                CheckDegradation10OrAbove7.Checked = True
            Else
                CheckDegradation10OrAbove7.Checked = False
            End If
            If SharedState.EhimeSyosiki(198) = Messages.hnq() Then
                CheckDegradation10OrAbove8.Checked = True
            Else
                CheckDegradation10OrAbove8.Checked = False
            End If
            ' Boxes 9 to 11 read slots 223, 224-225 and 226. The mapping is identical to Under6 to
            ' Under8 in the other branch.
            If SharedState.EhimeSyosiki(223) = Messages.hnq() Then
                CheckDegradation10OrAbove9.Checked = True
            Else
                CheckDegradation10OrAbove9.Checked = False
            End If
            If SharedState.EhimeSyosiki(224) = Messages.hnq() Or SharedState.EhimeSyosiki(225) = Messages.hnq() Then
                CheckDegradation10OrAbove10.Checked = True
            Else
                CheckDegradation10OrAbove10.Checked = False
            End If
            If SharedState.EhimeSyosiki(226) = Messages.hnq() Then
                CheckDegradation10OrAbove11.Checked = True
            Else
                CheckDegradation10OrAbove11.Checked = False
            End If
            ' Slot 227 feeds box 12 here, where it would feed Below10Check13 in the under-10
            ' layout.
            If SharedState.EhimeSyosiki(227) = Messages.hnq() Then
                CheckDegradation10OrAbove12.Checked = True
            Else
                CheckDegradation10OrAbove12.Checked = False
            End If
            If SharedState.EhimeSyosiki(228) = Messages.hnq() Or SharedState.EhimeSyosiki(229) = Messages.hnq() Then
                CheckDegradation10OrAbove13.Checked = True
            Else
                CheckDegradation10OrAbove13.Checked = False
            End If

            ' Points boxes read the same slot ranges as in the under-10 branch, but all thirteen
            ' are restored unconditionally. Example: if slot 199 is the only match among all
            ' points slots, CheckDegradationPoints6 is ticked here, while the under-10 branch
            ' would leave it cleared.
            If SharedState.EhimeSyosiki(149) = Messages.hnq() Or SharedState.EhimeSyosiki(150) = Messages.hnq() Or SharedState.EhimeSyosiki(151) = Messages.hnq() Or SharedState.EhimeSyosiki(152) = Messages.hnq() Or SharedState.EhimeSyosiki(153) = Messages.hnq() Or SharedState.EhimeSyosiki(154) = Messages.hnq() Or SharedState.EhimeSyosiki(155) = Messages.hnq() Or SharedState.EhimeSyosiki(156) = Messages.hnq() Or SharedState.EhimeSyosiki(157) = Messages.hnq() Then
                CheckDegradationPoints1.Checked = True
            Else
                CheckDegradationPoints1.Checked = False
            End If
            If SharedState.EhimeSyosiki(158) = Messages.hnq() Or SharedState.EhimeSyosiki(159) = Messages.hnq() Or SharedState.EhimeSyosiki(160) = Messages.hnq() Or SharedState.EhimeSyosiki(161) = Messages.hnq() Or SharedState.EhimeSyosiki(162) = Messages.hnq() Then
                CheckDegradationPoints2.Checked = True
            Else
                CheckDegradationPoints2.Checked = False
            End If
            If SharedState.EhimeSyosiki(163) = Messages.hnq() Or SharedState.EhimeSyosiki(164) = Messages.hnq() Or SharedState.EhimeSyosiki(165) = Messages.hnq() Or SharedState.EhimeSyosiki(166) = Messages.hnq() Or SharedState.EhimeSyosiki(167) = Messages.hnq() Then
                DeteriorationPointsCheck3.Checked = True
            Else
                DeteriorationPointsCheck3.Checked = False
            End If
            If SharedState.EhimeSyosiki(168) = Messages.hnq() Or SharedState.EhimeSyosiki(169) = Messages.hnq() Or SharedState.EhimeSyosiki(170) = Messages.hnq() Or SharedState.EhimeSyosiki(171) = Messages.hnq() Or SharedState.EhimeSyosiki(172) = Messages.hnq() Or SharedState.EhimeSyosiki(173) = Messages.hnq() Or SharedState.EhimeSyosiki(174) = Messages.hnq() Or SharedState.EhimeSyosiki(175) = Messages.hnq() Or SharedState.EhimeSyosiki(176) = Messages.hnq() Or SharedState.EhimeSyosiki(177) = Messages.hnq() Or SharedState.EhimeSyosiki(178) = Messages.hnq() Or SharedState.EhimeSyosiki(179) = Messages.hnq() Or SharedState.EhimeSyosiki(180) = Messages.hnq() Or SharedState.EhimeSyosiki(181) = Messages.hnq() Or SharedState.EhimeSyosiki(182) = Messages.hnq() Or SharedState.EhimeSyosiki(183) = Messages.hnq() Or SharedState.EhimeSyosiki(184) = Messages.hnq() Or SharedState.EhimeSyosiki(185) = Messages.hnq() Or SharedState.EhimeSyosiki(186) = Messages.hnq() Or SharedState.EhimeSyosiki(187) = Messages.hnq() Or SharedState.EhimeSyosiki(188) = Messages.hnq() Then
                CheckDegradationPoints4.Checked = True
            Else
                CheckDegradationPoints4.Checked = False
            End If
            If SharedState.EhimeSyosiki(189) = Messages.hnq() Or SharedState.EhimeSyosiki(190) = Messages.hnq() Or SharedState.EhimeSyosiki(191) = Messages.hnq() Or SharedState.EhimeSyosiki(192) = Messages.hnq() Or SharedState.EhimeSyosiki(193) = Messages.hnq() Then
                CheckDegradationPoints5.Checked = True
            Else
                CheckDegradationPoints5.Checked = False
            End If
            ' Points 6 again reads the 18 slots from 199 to 216. Here it is restored directly
            ' rather than inside a guarding block.
            If SharedState.EhimeSyosiki(199) = Messages.hnq() Or SharedState.EhimeSyosiki(200) = Messages.hnq() Or SharedState.EhimeSyosiki(201) = Messages.hnq() Or SharedState.EhimeSyosiki(202) = Messages.hnq() Or SharedState.EhimeSyosiki(203) = Messages.hnq() Or SharedState.EhimeSyosiki(204) = Messages.hnq() Or SharedState.EhimeSyosiki(205) = Messages.hnq() Or SharedState.EhimeSyosiki(206) = Messages.hnq() Or SharedState.EhimeSyosiki(207) = Messages.hnq() Or SharedState.EhimeSyosiki(208) = Messages.hnq() Or SharedState.EhimeSyosiki(209) = Messages.hnq() Or SharedState.EhimeSyosiki(210) = Messages.hnq() Or SharedState.EhimeSyosiki(211) = Messages.hnq() Or SharedState.EhimeSyosiki(212) = Messages.hnq() Or SharedState.EhimeSyosiki(213) = Messages.hnq() Or SharedState.EhimeSyosiki(214) = Messages.hnq() Or SharedState.EhimeSyosiki(215) = Messages.hnq() Or SharedState.EhimeSyosiki(216) = Messages.hnq() Then
                CheckDegradationPoints6.Checked = True
            Else
                CheckDegradationPoints6.Checked = False
            End If
            If SharedState.EhimeSyosiki(217) = Messages.hnq() Or SharedState.EhimeSyosiki(218) = Messages.hnq() Or SharedState.EhimeSyosiki(219) = Messages.hnq() Or SharedState.EhimeSyosiki(220) = Messages.hnq() Then
                CheckDegradationPoints7.Checked = True
            Else
                CheckDegradationPoints7.Checked = False
            End If
            If SharedState.EhimeSyosiki(221) = Messages.hnq() Or SharedState.EhimeSyosiki(222) = Messages.hnq() Then
                CheckDegradationPoints8.Checked = True
            Else
                CheckDegradationPoints8.Checked = False
            End If
            ' Points 9 to 13 follow the same ranges as before: 230-233, 234-241, 242-244, 245-247
            ' and 248-251.
            If SharedState.EhimeSyosiki(230) = Messages.hnq() Or SharedState.EhimeSyosiki(231) = Messages.hnq() Or SharedState.EhimeSyosiki(232) = Messages.hnq() Or SharedState.EhimeSyosiki(233) = Messages.hnq() Then
                CheckDegradationPoints9.Checked = True
            Else
                CheckDegradationPoints9.Checked = False
            End If
            If SharedState.EhimeSyosiki(234) = Messages.hnq() Or SharedState.EhimeSyosiki(235) = Messages.hnq() Or SharedState.EhimeSyosiki(236) = Messages.hnq() Or SharedState.EhimeSyosiki(237) = Messages.hnq() Or SharedState.EhimeSyosiki(238) = Messages.hnq() Or SharedState.EhimeSyosiki(239) = Messages.hnq() Or SharedState.EhimeSyosiki(240) = Messages.hnq() Or SharedState.EhimeSyosiki(241) = Messages.hnq() Then
                CheckDegradationPoints10.Checked = True
            Else
                CheckDegradationPoints10.Checked = False
            End If
            If SharedState.EhimeSyosiki(242) = Messages.hnq() Or SharedState.EhimeSyosiki(243) = Messages.hnq() Or SharedState.EhimeSyosiki(244) = Messages.hnq() Then
                CheckDegradationPoints11.Checked = True
            Else
                CheckDegradationPoints11.Checked = False
            End If
            ' Points 12 reads slots 245 to 247 with no condition on the other points boxes.
            If SharedState.EhimeSyosiki(245) = Messages.hnq() Or SharedState.EhimeSyosiki(246) = Messages.hnq() Or SharedState.EhimeSyosiki(247) = Messages.hnq() Then
                CheckDegradationPoints12.Checked = True
            Else
                CheckDegradationPoints12.Checked = False
            End If
            If SharedState.EhimeSyosiki(248) = Messages.hnq() Or SharedState.EhimeSyosiki(249) = Messages.hnq() Or SharedState.EhimeSyosiki(250) = Messages.hnq() Or SharedState.EhimeSyosiki(251) = Messages.hnq() Then
                CheckDegradationPoints13.Checked = True
            Else
                CheckDegradationPoints13.Checked = False
            End If
        End If
        ' SaisyoChk returns to True only after every Checked assignment in either branch, so the
        ' events those assignments raised all ran while it was False. HozonCHK is set True on
        ' every run, whichever layout is active and even when neither radio is checked.
        SharedState.SaisyoChk = True
        SharedState.HozonCHK = True
        ' Totals are refreshed after the flags are restored and after every checkbox holds its
        ' final state. Anything UpdateDeteriorationTotals reads from the panel therefore sees the
        ' rebuilt layout.
        UpdateDeteriorationTotals()
        ' _calculationLocked is cleared last, after the totals refresh has run.
        _calculationLocked = False
    End Sub

End Class
End Namespace
