Namespace TaiChk6
Partial Public Class maincad
    Inherits Form

    ''' <summary>
    ''' Compares thirteen deterioration items on screen with the marks in
    ''' StructuralCalc.SharedState.EhimeSyosiki, slots 140 through 251, and warns for each item
    ''' whose boxes and marks disagree. It only reads the form and the shared state; its only
    ''' effects are message boxes. Region10YearChk decides which first check boxes are read, and
    ''' _isResizing decides which messages appear.
    ''' </summary>
    Private Sub ValidateCheckItems()
        ' Serves as a yes/no flag, not a count. It starts at 0, any failing item sets it to 1,
        ' nothing sets it back, and only the closing If after both branches reads it. One mismatch
        ' and thirteen mismatches therefore lead to the same closing message.
        Dim chok2 As Integer = 0

        ' Exactly 0 selects the Under10/Below10 set of first check boxes. Any other value, not
        ' only 1, selects the 10OrAbove set in the Else branch. Both sets compare against the same
        ' slots and the same points boxes, and use the same message for each item, so only the
        ' first box of each pair differs.
        If (StructuralCalc.SharedState.Region10YearChk = 0) Then
            ' Item 1 pairs its first box with slots 140 and 141, and CheckDegradationPoints1 with
            ' the nine slots 149 to 157. The four tests have empty bodies and describe the
            ' accepted cases. The chain stops at the first test that holds, so only falling
            ' through to Else warns. The points tests come after the first-box tests, so the item
            ' passes whenever either pair agrees. A first box that contradicts slots 140 and 141
            ' draws no warning if CheckDegradationPoints1 agrees with slots 149 to 157.
            If Not (CheckDegradation10Under1.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(140) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(141) = StructuralCalc.Messages.hnq()) Then
            ElseIf (CheckDegradation10Under1.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(140) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(141) = StructuralCalc.Messages.П()) Then
            ElseIf Not (CheckDegradationPoints1.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(149) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(150) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(151) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(152) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(153) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(154) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(155) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(156) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(157) = StructuralCalc.Messages.hnq()) Then
            ElseIf (CheckDegradationPoints1.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(149) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(150) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(151) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(152) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(153) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(154) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(155) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(156) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(157) = StructuralCalc.Messages.П()) Then
            Else
                ' Flags the mismatch without returning, so the remaining items are still compared
                ' and each disagreeing item gets its own warning.
                chok2 = 1
                ' Control reaches this warning only when both pairs disagree. Example:
                ' CheckDegradation10Under1 is checked, slot 140 equals П() but slot 141 does not,
                ' and CheckDegradationPoints1 is unchecked with none of 149 to 157 equal to hnq().
                ' Test one needs the box unchecked, and test two fails on slot 141. Test three
                ' finds no hnq(), and test four needs the points box checked. So control lands
                ' here and nrf() is shown.
                If _isResizing = False Then MsgBox(StructuralCalc.Messages.nrf(), vbExclamation, StructuralCalc.Messages.imf())
            End If
            ' Item 2 has one slot, 142, for the first box, so the "any" and "all" tests coincide.
            ' Its points slots are 158 to 162.
            If Not (CheckDegradation10Under2.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(142) = StructuralCalc.Messages.hnq()) Then
            ElseIf (CheckDegradation10Under2.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(142) = StructuralCalc.Messages.П()) Then
            ElseIf Not (CheckDegradationPoints2.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(158) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(159) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(160) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(161) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(162) = StructuralCalc.Messages.hnq()) Then
            ElseIf (CheckDegradationPoints2.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(158) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(159) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(160) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(161) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(162) = StructuralCalc.Messages.П()) Then
            Else
                ' Item 2 is flagged. Example: CheckDegradation10Under2 is unchecked while slot 142
                ' holds something other than hnq(). CheckDegradationPoints2 is checked while 158
                ' to 161 equal П() but 162 does not. Every test fails, so one slot off in a
                ' checked points group is enough once the first pair has failed.
                chok2 = 1
                ' nrg() is item 2's warning in both branches, and every message in this method
                ' uses imf() as its caption. MsgBox is modal, so the user must dismiss this box
                ' before item 3 is compared. The returned button is discarded; with no button flag
                ' in the style, only OK is offered.
                If _isResizing = False Then MsgBox(StructuralCalc.Messages.nrg(), vbExclamation, StructuralCalc.Messages.imf())
            End If
            ' Item 3 uses slot 143 and points slots 163 to 167. Its box names,
            ' DeteriorationUnder10Check3 and DeteriorationPointsCheck3, break the pattern of items
            ' 1 and 2. Boxes are paired with items by the slots they are compared with, not by
            ' name.
            If Not (DeteriorationUnder10Check3.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(143) = StructuralCalc.Messages.hnq()) Then
            ElseIf (DeteriorationUnder10Check3.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(143) = StructuralCalc.Messages.П()) Then
            ElseIf Not (DeteriorationPointsCheck3.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(163) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(164) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(165) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(166) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(167) = StructuralCalc.Messages.hnq()) Then
            ElseIf (DeteriorationPointsCheck3.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(163) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(164) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(165) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(166) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(167) = StructuralCalc.Messages.П()) Then
            Else
                ' Item 3 is flagged only when both pairs disagree. For contrast, a case that
                ' passes: DeteriorationUnder10Check3 is checked with slot 143 not equal to П(),
                ' but DeteriorationPointsCheck3 is checked with 163 to 167 all equal to П(). Test
                ' four holds, the chain stops, and no warning appears, even though the first box
                ' contradicts slot 143.
                chok2 = 1
                ' nrh() is item 3's message. Like every per-item warning, it is skipped while
                ' _isResizing is True. chok2 was already set just above, though, so the closing
                ' nrt() message still reports that something disagreed.
                If _isResizing = False Then MsgBox(StructuralCalc.Messages.nrh(), vbExclamation, StructuralCalc.Messages.imf())
            End If
            ' Item 4 has the largest points group, 21 slots from 168 to 188. A checked points box
            ' is accepted only if all 21 equal П(), but an unchecked one is accepted if any single
            ' slot equals hnq().
            If Not (CheckDegradation10Under4.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(144) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(145) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(146) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(147) = StructuralCalc.Messages.hnq()) Then
            ElseIf (CheckDegradation10Under4.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(144) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(145) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(146) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(147) = StructuralCalc.Messages.П()) Then
            ElseIf Not (CheckDegradationPoints4.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(168) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(169) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(170) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(171) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(172) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(173) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(174) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(175) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(176) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(177) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(178) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(179) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(180) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(181) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(182) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(183) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(184) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(185) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(186) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(187) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(188) = StructuralCalc.Messages.hnq()) Then
            ElseIf (CheckDegradationPoints4.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(168) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(169) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(170) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(171) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(172) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(173) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(174) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(175) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(176) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(177) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(178) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(179) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(180) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(181) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(182) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(183) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(184) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(185) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(186) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(187) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(188) = StructuralCalc.Messages.П()) Then
            Else
                ' Item 4 is flagged. With 21 points slots, a checked CheckDegradationPoints4
                ' passes only if all 21 equal П(). One differing slot out of 21, say 180, fails
                ' test four. Unless slots 144 to 147 agree with CheckDegradation10Under4 through
                ' test one or two, the item lands here.
                chok2 = 1
                ' nri() is item 4's warning. The 10OrAbove branch uses the same message at the
                ' matching place, so the text does not tell the user which set of first boxes was
                ' compared.
                If _isResizing = False Then MsgBox(StructuralCalc.Messages.nri(), vbExclamation, StructuralCalc.Messages.imf())
            End If
            ' Item 5 uses slot 148 and points slots 189 to 193. Slot 148 is the last of the
            ' first-box slots 140 to 148 for items 1 to 5; items 6 to 8 use 194 to 198.
            If Not (CheckDegradation10Under5.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(148) = StructuralCalc.Messages.hnq()) Then
            ElseIf (CheckDegradation10Under5.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(148) = StructuralCalc.Messages.П()) Then
            ElseIf Not (CheckDegradationPoints5.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(189) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(190) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(191) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(192) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(193) = StructuralCalc.Messages.hnq()) Then
            ElseIf (CheckDegradationPoints5.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(189) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(190) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(191) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(192) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(193) = StructuralCalc.Messages.П()) Then
            Else
                ' Item 5 is flagged: neither CheckDegradation10Under5 against slot 148 nor
                ' CheckDegradationPoints5 against slots 189 to 193 passed. Items 1 to 5 are
                ' compared unconditionally in this branch, before the gated items begin.
                chok2 = 1
                ' nrj() is item 5's warning. In this branch the next message that can always
                ' appear is nrn() for item 9, because the gates below may skip items 6, 7 and 8.
                If _isResizing = False Then MsgBox(StructuralCalc.Messages.nrj(), vbExclamation, StructuralCalc.Messages.imf())
            End If
            ' This gate for item 6 exists only in this branch. The empty Then skips the item when
            ' all nine listed points boxes are unchecked. The list holds the points boxes of items
            ' 1 to 5, 9, 10, 11 and 13, and leaves out exactly those of the gated items 6, 7, 8
            ' and 12. So with all nine unchecked, CheckDegradationPoints6 can disagree with slots
            ' 199 to 216 and still no warning appears and chok2 stays untouched. Checking any one
            ' of the nine, for example CheckDegradationPoints9, opens the gate.
            If Not (CheckDegradationPoints1.Checked) And Not (CheckDegradationPoints2.Checked) And Not (DeteriorationPointsCheck3.Checked) And Not (CheckDegradationPoints4.Checked) And Not (CheckDegradationPoints5.Checked) And Not (CheckDegradationPoints9.Checked) And Not (CheckDegradationPoints10.Checked) And Not (CheckDegradationPoints11.Checked) And Not (CheckDegradationPoints13.Checked) Then
            Else
                ' Item 6 pairs DeteriorationBelow10Check10 with slots 194 to 196, and
                ' CheckDegradationPoints6 with the 18 slots 199 to 216. The 10 in the box name is
                ' not the item number; the slots decide which item this is.
                If Not (DeteriorationBelow10Check10.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(194) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(195) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(196) = StructuralCalc.Messages.hnq()) Then
                ElseIf (DeteriorationBelow10Check10.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(194) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(195) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(196) = StructuralCalc.Messages.П()) Then
                ElseIf Not (CheckDegradationPoints6.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(199) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(200) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(201) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(202) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(203) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(204) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(205) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(206) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(207) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(208) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(209) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(210) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(211) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(212) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(213) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(214) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(215) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(216) = StructuralCalc.Messages.hnq()) Then
                ElseIf (CheckDegradationPoints6.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(199) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(200) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(201) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(202) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(203) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(204) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(205) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(206) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(207) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(208) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(209) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(210) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(211) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(212) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(213) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(214) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(215) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(216) = StructuralCalc.Messages.П()) Then
                Else
                    ' Item 6 is flagged. This line is reachable only when the gate above is open,
                    ' so in this branch item 6 can set chok2 only if at least one of the nine
                    ' listed points boxes is checked.
                    chok2 = 1
                    ' nrk() is item 6's warning in both branches, whatever its first box is
                    ' called. It is held back while _isResizing is True, like the others.
                    If _isResizing = False Then MsgBox(StructuralCalc.Messages.nrk(), vbExclamation, StructuralCalc.Messages.imf())
                End If
            End If
            ' The same nine-box test as the gate for item 6, repeated for item 7. The method
            ' itself writes no check box, so the test yields the same result here. Items 6, 7, 8
            ' and 12 are therefore compared or skipped together. Changing which boxes open the
            ' gate means editing all four copies alike.
            If Not (CheckDegradationPoints1.Checked) And Not (CheckDegradationPoints2.Checked) And Not (DeteriorationPointsCheck3.Checked) And Not (CheckDegradationPoints4.Checked) And Not (CheckDegradationPoints5.Checked) And Not (CheckDegradationPoints9.Checked) And Not (CheckDegradationPoints10.Checked) And Not (CheckDegradationPoints11.Checked) And Not (CheckDegradationPoints13.Checked) Then
            Else
                ' Item 7 pairs DeteriorationBelow10Check11 with slot 197, and
                ' CheckDegradationPoints7 with slots 217 to 220.
                If Not (DeteriorationBelow10Check11.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(197) = StructuralCalc.Messages.hnq()) Then
                ElseIf (DeteriorationBelow10Check11.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(197) = StructuralCalc.Messages.П()) Then
                ElseIf Not (CheckDegradationPoints7.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(217) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(218) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(219) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(220) = StructuralCalc.Messages.hnq()) Then
                ElseIf (CheckDegradationPoints7.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(217) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(218) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(219) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(220) = StructuralCalc.Messages.П()) Then
                Else
                    ' Item 7 is flagged: DeteriorationBelow10Check11 disagreed with slot 197, and
                    ' CheckDegradationPoints7 disagreed with slots 217 to 220. Example: the box is
                    ' unchecked and slot 197 is not hnq(), and the points box is checked with slot
                    ' 218 alone not equal to П().
                    chok2 = 1
                    ' nrl() is item 7's warning. In this branch it can appear only while the gate
                    ' is open and _isResizing is False.
                    If _isResizing = False Then MsgBox(StructuralCalc.Messages.nrl(), vbExclamation, StructuralCalc.Messages.imf())
                End If
            End If
            ' Third copy of the nine-box gate, now for item 8. Its result matches the two copies
            ' above.
            If Not (CheckDegradationPoints1.Checked) And Not (CheckDegradationPoints2.Checked) And Not (DeteriorationPointsCheck3.Checked) And Not (CheckDegradationPoints4.Checked) And Not (CheckDegradationPoints5.Checked) And Not (CheckDegradationPoints9.Checked) And Not (CheckDegradationPoints10.Checked) And Not (CheckDegradationPoints11.Checked) And Not (CheckDegradationPoints13.Checked) Then
            Else
                ' Item 8 pairs DeteriorationBelow10Check12 with slot 198, and
                ' CheckDegradationPoints8 with slots 221 and 222.
                If Not (DeteriorationBelow10Check12.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(198) = StructuralCalc.Messages.hnq()) Then
                ElseIf (DeteriorationBelow10Check12.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(198) = StructuralCalc.Messages.П()) Then
                ElseIf Not (CheckDegradationPoints8.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(221) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(222) = StructuralCalc.Messages.hnq()) Then
                ElseIf (CheckDegradationPoints8.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(221) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(222) = StructuralCalc.Messages.П()) Then
                Else
                    ' Item 8 is flagged. With only slots 221 and 222, a checked
                    ' CheckDegradationPoints8 fails test four as soon as either slot differs from
                    ' П(). An unchecked one passes test three if either slot equals hnq().
                    chok2 = 1
                    ' nrm() is item 8's warning. It closes the run of items 6 to 8, whose
                    ' first-box slots are 194 to 198 and whose points slots are 199 to 222.
                    If _isResizing = False Then MsgBox(StructuralCalc.Messages.nrm(), vbExclamation, StructuralCalc.Messages.imf())
                End If
            End If
            ' Item 9 is not gated, although its first box CheckDegradation10Under6 carries the
            ' number 6. It uses slot 223 and points slots 230 to 233.
            If Not (CheckDegradation10Under6.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(223) = StructuralCalc.Messages.hnq()) Then
            ElseIf (CheckDegradation10Under6.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(223) = StructuralCalc.Messages.П()) Then
            ElseIf Not (CheckDegradationPoints9.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(230) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(231) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(232) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(233) = StructuralCalc.Messages.hnq()) Then
            ElseIf (CheckDegradationPoints9.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(230) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(231) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(232) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(233) = StructuralCalc.Messages.П()) Then
            Else
                ' Item 9 is flagged. It sits outside any gate, so it is compared and can warn even
                ' when all nine listed points boxes are unchecked, including its own
                ' CheckDegradationPoints9. In that case the points pair can agree only through
                ' test three, which needs one of slots 230 to 233 to equal hnq().
                chok2 = 1
                ' nrn() is item 9's warning. Items 9 to 13 repeat the layout of items 1 to 5 and 6
                ' to 8: first-box slots come first, here 223 to 229, and the points slots follow,
                ' here 230 to 251. The slots used by this method thus form three blocks: 140 to
                ' 193, 194 to 222, and 223 to 251.
                If _isResizing = False Then MsgBox(StructuralCalc.Messages.nrn(), vbExclamation, StructuralCalc.Messages.imf())
            End If
            ' Item 10 pairs CheckDegradation10Under7 with slots 224 and 225, and
            ' CheckDegradationPoints10 with slots 234 to 241.
            If Not (CheckDegradation10Under7.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(224) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(225) = StructuralCalc.Messages.hnq()) Then
            ElseIf (CheckDegradation10Under7.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(224) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(225) = StructuralCalc.Messages.П()) Then
            ElseIf Not (CheckDegradationPoints10.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(234) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(235) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(236) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(237) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(238) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(239) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(240) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(241) = StructuralCalc.Messages.hnq()) Then
            ElseIf (CheckDegradationPoints10.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(234) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(235) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(236) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(237) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(238) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(239) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(240) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(241) = StructuralCalc.Messages.П()) Then
            Else
                ' Item 10 is flagged. If CheckDegradation10Under7 is checked and slots 224 and 225
                ' both equal П(), test two passes and nothing further is looked at. Arriving here
                ' needs that pair to fail and CheckDegradationPoints10 to disagree with the eight
                ' slots 234 to 241 as well.
                chok2 = 1
                ' nro() is item 10's warning. Because the gate skips items 6 to 8 when it is
                ' closed, this can be the second-next warning after item 5's, with item 9's
                ' between them.
                If _isResizing = False Then MsgBox(StructuralCalc.Messages.nro(), vbExclamation, StructuralCalc.Messages.imf())
            End If
            ' Item 11 pairs CheckDegradation10Under8 with slot 226, and CheckDegradationPoints11
            ' with slots 242 to 244.
            If Not (CheckDegradation10Under8.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(226) = StructuralCalc.Messages.hnq()) Then
            ElseIf (CheckDegradation10Under8.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(226) = StructuralCalc.Messages.П()) Then
            ElseIf Not (CheckDegradationPoints11.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(242) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(243) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(244) = StructuralCalc.Messages.hnq()) Then
            ElseIf (CheckDegradationPoints11.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(242) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(243) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(244) = StructuralCalc.Messages.П()) Then
            Else
                ' Item 11 is flagged: CheckDegradation10Under8 against slot 226 and
                ' CheckDegradationPoints11 against slots 242 to 244 both disagreed. Example:
                ' points box checked with 242 and 243 equal to П() but 244 not.
                chok2 = 1
                ' nrp() is item 11's warning. Like those of items 9, 10 and 13, it is never held
                ' back by the gate, only by _isResizing.
                If _isResizing = False Then MsgBox(StructuralCalc.Messages.nrp(), vbExclamation, StructuralCalc.Messages.imf())
            End If
            ' Fourth and last copy of the nine-box gate, for item 12. Item 13 after it is ungated,
            ' so the last item always gets compared in this branch.
            If Not (CheckDegradationPoints1.Checked) And Not (CheckDegradationPoints2.Checked) And Not (DeteriorationPointsCheck3.Checked) And Not (CheckDegradationPoints4.Checked) And Not (CheckDegradationPoints5.Checked) And Not (CheckDegradationPoints9.Checked) And Not (CheckDegradationPoints10.Checked) And Not (CheckDegradationPoints11.Checked) And Not (CheckDegradationPoints13.Checked) Then
            Else
                ' Item 12 pairs DeteriorationBelow10Check13 with slot 227, and
                ' CheckDegradationPoints12 with slots 245 to 247.
                If Not (DeteriorationBelow10Check13.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(227) = StructuralCalc.Messages.hnq()) Then
                ElseIf (DeteriorationBelow10Check13.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(227) = StructuralCalc.Messages.П()) Then
                ElseIf Not (CheckDegradationPoints12.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(245) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(246) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(247) = StructuralCalc.Messages.hnq()) Then
                ElseIf (CheckDegradationPoints12.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(245) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(246) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(247) = StructuralCalc.Messages.П()) Then
                Else
                    ' Item 12 is flagged: DeteriorationBelow10Check13 disagreed with slot 227, and
                    ' CheckDegradationPoints12 disagreed with slots 245 to 247. The gated items
                    ' take their first boxes from the DeteriorationBelow10Check set, whose numbers
                    ' 10, 11, 12 and 13 serve items 6, 7, 8 and 12 in that order.
                    chok2 = 1
                    ' nrq() is item 12's warning. In this branch it can appear only while the gate
                    ' is open.
                    If _isResizing = False Then MsgBox(StructuralCalc.Messages.nrq(), vbExclamation, StructuralCalc.Messages.imf())
                End If
            End If
            ' Item 13 reads the highest slots, 228, 229 and 248 to 251. Slot 251 is the upper end
            ' of the range this method reads.
            If Not (CheckDegradation10Under9.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(228) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(229) = StructuralCalc.Messages.hnq()) Then
            ElseIf (CheckDegradation10Under9.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(228) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(229) = StructuralCalc.Messages.П()) Then
            ElseIf Not (CheckDegradationPoints13.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(248) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(249) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(250) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(251) = StructuralCalc.Messages.hnq()) Then
            ElseIf (CheckDegradationPoints13.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(248) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(249) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(250) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(251) = StructuralCalc.Messages.П()) Then
            Else
                ' Item 13 is flagged: CheckDegradation10Under9 disagreed with slots 228 and 229,
                ' and CheckDegradationPoints13 disagreed with slots 248 to 251. This is the last
                ' item, so after it control leaves the branch and goes to the closing messages.
                chok2 = 1
                ' nrr() is the last per-item warning in this branch. Whether another message
                ' follows depends only on chok2 and _isResizing.
                If _isResizing = False Then MsgBox(StructuralCalc.Messages.nrr(), vbExclamation, StructuralCalc.Messages.imf())
            End If
        Else

            ' In this branch all thirteen items are compared unconditionally, in the same order.
            ' The first boxes are CheckDegradation10OrAbove1 through 13, except item 3, which uses
            ' DeteriorationAtLeast10Check3. Slots, points boxes and messages match the branch
            ' above, so a change to any slot group must be made in both branches.
            If Not (CheckDegradation10OrAbove1.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(140) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(141) = StructuralCalc.Messages.hnq()) Then
            ElseIf (CheckDegradation10OrAbove1.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(140) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(141) = StructuralCalc.Messages.П()) Then
            ElseIf Not (CheckDegradationPoints1.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(149) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(150) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(151) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(152) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(153) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(154) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(155) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(156) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(157) = StructuralCalc.Messages.hnq()) Then
            ElseIf (CheckDegradationPoints1.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(149) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(150) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(151) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(152) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(153) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(154) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(155) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(156) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(157) = StructuralCalc.Messages.П()) Then
            Else
                ' Item 1 is flagged in this branch. The tests are the same as in the first branch,
                ' except that CheckDegradation10OrAbove1 takes the place of
                ' CheckDegradation10Under1. The same slot values can therefore pass in one branch
                ' and fail in the other when the two first boxes are set differently.
                chok2 = 1
                ' nrf() again, so the user sees the same warning for item 1 whatever value
                ' Region10YearChk has.
                If _isResizing = False Then MsgBox(StructuralCalc.Messages.nrf(), vbExclamation, StructuralCalc.Messages.imf())
            End If
            ' Item 2 here uses CheckDegradation10OrAbove2 with the single slot 142. The points
            ' tests reuse CheckDegradationPoints2, which is shared by both branches.
            If Not (CheckDegradation10OrAbove2.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(142) = StructuralCalc.Messages.hnq()) Then
            ElseIf (CheckDegradation10OrAbove2.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(142) = StructuralCalc.Messages.П()) Then
            ElseIf Not (CheckDegradationPoints2.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(158) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(159) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(160) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(161) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(162) = StructuralCalc.Messages.hnq()) Then
            ElseIf (CheckDegradationPoints2.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(158) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(159) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(160) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(161) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(162) = StructuralCalc.Messages.П()) Then
            Else
                ' Item 2 is flagged. Example: CheckDegradation10OrAbove2 is checked while slot 142
                ' differs from П(), and CheckDegradationPoints2 is unchecked while none of 158 to
                ' 162 equals hnq().
                chok2 = 1
                ' nrg(), item 2's warning, as in the first branch; it is suppressed while
                ' _isResizing is True.
                If _isResizing = False Then MsgBox(StructuralCalc.Messages.nrg(), vbExclamation, StructuralCalc.Messages.imf())
            End If
            ' Item 3 reads DeteriorationAtLeast10Check3 as its first box but the same
            ' DeteriorationPointsCheck3 as the first branch. Every points box is common to both
            ' branches, so Region10YearChk changes only which first box is compared with each
            ' item's first-box slots.
            If Not (DeteriorationAtLeast10Check3.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(143) = StructuralCalc.Messages.hnq()) Then
            ElseIf (DeteriorationAtLeast10Check3.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(143) = StructuralCalc.Messages.П()) Then
            ElseIf Not (DeteriorationPointsCheck3.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(163) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(164) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(165) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(166) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(167) = StructuralCalc.Messages.hnq()) Then
            ElseIf (DeteriorationPointsCheck3.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(163) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(164) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(165) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(166) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(167) = StructuralCalc.Messages.П()) Then
            Else
                ' Item 3 is flagged: DeteriorationAtLeast10Check3 against slot 143 and
                ' DeteriorationPointsCheck3 against slots 163 to 167 both failed.
                chok2 = 1
                ' nrh(), item 3's warning.
                If _isResizing = False Then MsgBox(StructuralCalc.Messages.nrh(), vbExclamation, StructuralCalc.Messages.imf())
            End If
            ' Item 4 has the longest tests. VB's And and Or evaluate every operand, so each test
            ' reads all of its slots and calls hnq() or П() once per slot, even after the outcome
            ' is settled. When all four tests fail, that is 4 + 4 + 21 + 21 = 50 reads of
            ' EhimeSyosiki for this one item. Every index from 144 to 188 must be valid for the
            ' array.
            If Not (CheckDegradation10OrAbove4.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(144) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(145) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(146) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(147) = StructuralCalc.Messages.hnq()) Then
            ElseIf (CheckDegradation10OrAbove4.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(144) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(145) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(146) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(147) = StructuralCalc.Messages.П()) Then
            ElseIf Not (CheckDegradationPoints4.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(168) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(169) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(170) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(171) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(172) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(173) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(174) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(175) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(176) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(177) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(178) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(179) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(180) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(181) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(182) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(183) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(184) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(185) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(186) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(187) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(188) = StructuralCalc.Messages.hnq()) Then
            ElseIf (CheckDegradationPoints4.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(168) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(169) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(170) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(171) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(172) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(173) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(174) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(175) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(176) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(177) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(178) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(179) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(180) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(181) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(182) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(183) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(184) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(185) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(186) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(187) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(188) = StructuralCalc.Messages.П()) Then
            Else
                ' Item 4 is flagged. Worked case: CheckDegradation10OrAbove4 is unchecked with
                ' none of 144 to 147 equal to hnq(). CheckDegradationPoints4 is checked with 20 of
                ' the 21 slots 168 to 188 equal to П(). All four tests fail.
                chok2 = 1
                ' nri(), item 4's warning, shown only while _isResizing is False.
                If _isResizing = False Then MsgBox(StructuralCalc.Messages.nri(), vbExclamation, StructuralCalc.Messages.imf())
            End If
            ' Item 5 compares CheckDegradation10OrAbove5 with slot 148, the last first-box slot of
            ' the block 140 to 148.
            If Not (CheckDegradation10OrAbove5.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(148) = StructuralCalc.Messages.hnq()) Then
            ElseIf (CheckDegradation10OrAbove5.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(148) = StructuralCalc.Messages.П()) Then
            ElseIf Not (CheckDegradationPoints5.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(189) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(190) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(191) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(192) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(193) = StructuralCalc.Messages.hnq()) Then
            ElseIf (CheckDegradationPoints5.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(189) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(190) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(191) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(192) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(193) = StructuralCalc.Messages.П()) Then
            Else
                ' Item 5 is flagged: both the single-slot tests on 148 and the five-slot tests on
                ' 189 to 193 failed.
                chok2 = 1
                ' nrj(), item 5's warning.
                If _isResizing = False Then MsgBox(StructuralCalc.Messages.nrj(), vbExclamation, StructuralCalc.Messages.imf())
            End If
            ' Item 6 in this branch has no gate around it, so it is compared even when every
            ' points box is unchecked. Its first box CheckDegradation10OrAbove6 carries the item's
            ' number. The first branch uses DeteriorationBelow10Check10 for the same slots 194 to
            ' 196.
            If Not (CheckDegradation10OrAbove6.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(194) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(195) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(196) = StructuralCalc.Messages.hnq()) Then
            ElseIf (CheckDegradation10OrAbove6.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(194) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(195) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(196) = StructuralCalc.Messages.П()) Then
            ElseIf Not (CheckDegradationPoints6.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(199) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(200) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(201) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(202) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(203) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(204) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(205) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(206) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(207) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(208) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(209) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(210) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(211) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(212) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(213) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(214) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(215) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(216) = StructuralCalc.Messages.hnq()) Then
            ElseIf (CheckDegradationPoints6.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(199) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(200) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(201) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(202) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(203) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(204) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(205) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(206) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(207) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(208) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(209) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(210) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(211) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(212) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(213) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(214) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(215) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(216) = StructuralCalc.Messages.П()) Then
            Else
                ' Item 6 is flagged after three first-box slots and the 18 points slots 199 to 216
                ' were compared. Example: the points box is checked and only slot 210 differs from
                ' П().
                chok2 = 1
                ' nrk(), item 6's warning. Here it can appear with all points boxes unchecked,
                ' which the gate prevents in the other branch.
                If _isResizing = False Then MsgBox(StructuralCalc.Messages.nrk(), vbExclamation, StructuralCalc.Messages.imf())
            End If
            ' Item 7 uses CheckDegradation10OrAbove7 with slot 197, the slot
            ' DeteriorationBelow10Check11 reads in the first branch. Its points slots are 217 to
            ' 220.
            If Not (CheckDegradation10OrAbove7.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(197) = StructuralCalc.Messages.hnq()) Then
            ElseIf (CheckDegradation10OrAbove7.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(197) = StructuralCalc.Messages.П()) Then
            ElseIf Not (CheckDegradationPoints7.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(217) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(218) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(219) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(220) = StructuralCalc.Messages.hnq()) Then
            ElseIf (CheckDegradationPoints7.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(217) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(218) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(219) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(220) = StructuralCalc.Messages.П()) Then
            Else
                ' Item 7 is flagged. Example: CheckDegradation10OrAbove7 is unchecked and slot 197
                ' is not hnq(), and CheckDegradationPoints7 is checked with slot 219 alone not
                ' equal to П().
                chok2 = 1
                ' nrl(), item 7's warning.
                If _isResizing = False Then MsgBox(StructuralCalc.Messages.nrl(), vbExclamation, StructuralCalc.Messages.imf())
            End If
            ' Item 8 uses CheckDegradation10OrAbove8 with slot 198, the slot
            ' DeteriorationBelow10Check12 reads in the first branch. Its points slots are 221 and
            ' 222.
            If Not (CheckDegradation10OrAbove8.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(198) = StructuralCalc.Messages.hnq()) Then
            ElseIf (CheckDegradation10OrAbove8.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(198) = StructuralCalc.Messages.П()) Then
            ElseIf Not (CheckDegradationPoints8.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(221) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(222) = StructuralCalc.Messages.hnq()) Then
            ElseIf (CheckDegradationPoints8.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(221) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(222) = StructuralCalc.Messages.П()) Then
            Else
                ' Item 8 is flagged: the one-slot tests on 198 and the two-slot tests on 221 and
                ' 222 all failed.
                chok2 = 1
                ' nrm(), item 8's warning, which here is never skipped by a gate.
                If _isResizing = False Then MsgBox(StructuralCalc.Messages.nrm(), vbExclamation, StructuralCalc.Messages.imf())
            End If
            ' Item 9 uses CheckDegradation10OrAbove9 on slot 223, the same slot
            ' CheckDegradation10Under6 reads in the first branch. From here on the two sets of
            ' first boxes no longer share numbers. OrAbove 9 to 13 pair with Under 6, 7 and 8,
            ' DeteriorationBelow10Check13, and Under 9.
            If Not (CheckDegradation10OrAbove9.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(223) = StructuralCalc.Messages.hnq()) Then
            ElseIf (CheckDegradation10OrAbove9.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(223) = StructuralCalc.Messages.П()) Then
            ElseIf Not (CheckDegradationPoints9.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(230) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(231) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(232) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(233) = StructuralCalc.Messages.hnq()) Then
            ElseIf (CheckDegradationPoints9.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(230) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(231) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(232) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(233) = StructuralCalc.Messages.П()) Then
            Else
                ' Item 9 is flagged: slot 223 disagreed with CheckDegradation10OrAbove9, and slots
                ' 230 to 233 disagreed with CheckDegradationPoints9.
                chok2 = 1
                ' nrn(), item 9's warning.
                If _isResizing = False Then MsgBox(StructuralCalc.Messages.nrn(), vbExclamation, StructuralCalc.Messages.imf())
            End If
            ' Item 10 uses CheckDegradation10OrAbove10, which corresponds to
            ' CheckDegradation10Under7. It reads slots 224 and 225, then the eight points slots
            ' 234 to 241.
            If Not (CheckDegradation10OrAbove10.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(224) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(225) = StructuralCalc.Messages.hnq()) Then
            ElseIf (CheckDegradation10OrAbove10.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(224) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(225) = StructuralCalc.Messages.П()) Then
            ElseIf Not (CheckDegradationPoints10.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(234) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(235) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(236) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(237) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(238) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(239) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(240) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(241) = StructuralCalc.Messages.hnq()) Then
            ElseIf (CheckDegradationPoints10.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(234) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(235) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(236) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(237) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(238) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(239) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(240) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(241) = StructuralCalc.Messages.П()) Then
            Else
                ' Item 10 is flagged. Example: CheckDegradation10OrAbove10 is checked with 224
                ' equal to П() and 225 not, and CheckDegradationPoints10 is unchecked with no slot
                ' from 234 to 241 equal to hnq().
                chok2 = 1
                ' nro(), item 10's warning.
                If _isResizing = False Then MsgBox(StructuralCalc.Messages.nro(), vbExclamation, StructuralCalc.Messages.imf())
            End If
            ' Item 11 uses CheckDegradation10OrAbove11, which corresponds to
            ' CheckDegradation10Under8. It reads slot 226 and points slots 242 to 244.
            If Not (CheckDegradation10OrAbove11.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(226) = StructuralCalc.Messages.hnq()) Then
            ElseIf (CheckDegradation10OrAbove11.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(226) = StructuralCalc.Messages.П()) Then
            ElseIf Not (CheckDegradationPoints11.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(242) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(243) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(244) = StructuralCalc.Messages.hnq()) Then
            ElseIf (CheckDegradationPoints11.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(242) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(243) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(244) = StructuralCalc.Messages.П()) Then
            Else
                ' Item 11 is flagged: both the first-box pair and the three-slot points pair
                ' disagreed.
                chok2 = 1
                ' nrp(), item 11's warning.
                If _isResizing = False Then MsgBox(StructuralCalc.Messages.nrp(), vbExclamation, StructuralCalc.Messages.imf())
            End If
            ' Item 12 uses CheckDegradation10OrAbove12, which corresponds to
            ' DeteriorationBelow10Check13, and reads slot 227. Unlike in the first branch, it is
            ' compared regardless of the nine points boxes.
            If Not (CheckDegradation10OrAbove12.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(227) = StructuralCalc.Messages.hnq()) Then
            ElseIf (CheckDegradation10OrAbove12.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(227) = StructuralCalc.Messages.П()) Then
            ElseIf Not (CheckDegradationPoints12.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(245) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(246) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(247) = StructuralCalc.Messages.hnq()) Then
            ElseIf (CheckDegradationPoints12.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(245) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(246) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(247) = StructuralCalc.Messages.П()) Then
            Else
                ' Item 12 is flagged: slot 227 and points slots 245 to 247 both disagreed with
                ' their boxes.
                chok2 = 1
                ' nrq(), item 12's warning.
                If _isResizing = False Then MsgBox(StructuralCalc.Messages.nrq(), vbExclamation, StructuralCalc.Messages.imf())
            End If
            ' Item 13 uses CheckDegradation10OrAbove13, which corresponds to
            ' CheckDegradation10Under9. It reads slots 228 and 229, then points slots 248 to 251.
            If Not (CheckDegradation10OrAbove13.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(228) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(229) = StructuralCalc.Messages.hnq()) Then
            ElseIf (CheckDegradation10OrAbove13.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(228) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(229) = StructuralCalc.Messages.П()) Then
            ElseIf Not (CheckDegradationPoints13.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(248) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(249) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(250) = StructuralCalc.Messages.hnq() Or StructuralCalc.SharedState.EhimeSyosiki(251) = StructuralCalc.Messages.hnq()) Then
            ElseIf (CheckDegradationPoints13.Checked) And (StructuralCalc.SharedState.EhimeSyosiki(248) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(249) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(250) = StructuralCalc.Messages.П() And StructuralCalc.SharedState.EhimeSyosiki(251) = StructuralCalc.Messages.П()) Then
            Else
                ' Item 13 is flagged. This is the last per-item comparison in either branch, so
                ' chok2 now holds its final value.
                chok2 = 1
                ' nrr(), the last per-item warning before the closing messages.
                If _isResizing = False Then MsgBox(StructuralCalc.Messages.nrr(), vbExclamation, StructuralCalc.Messages.imf())
            End If
        End If
        ' With _isResizing False, the confirmation appears only if no item disagreed; after any
        ' mismatch, the per-item warnings stand alone. With _isResizing True and every item
        ' agreeing, no message appears at all.
        If _isResizing = False And chok2 = 0 Then
            ' nrs() is the only message in the method styled as Information rather than
            ' Exclamation. It appears only when no compared item disagreed. In the first branch
            ' with all nine gate boxes unchecked, items 6, 7, 8 and 12 were never compared, so
            ' nrs() can appear even though their boxes contradict slots 194 to 222, 227 and 245 to
            ' 247.
            MsgBox(StructuralCalc.Messages.nrs(), MsgBoxStyle.Information, StructuralCalc.Messages.imf())
        ElseIf _isResizing = True And chok2 = 1 Then
            ' Replaces the per-item warnings held back above. It does not name an item, and it
            ' appears once however many items disagreed.
            MsgBox(StructuralCalc.Messages.nrt(), vbExclamation, StructuralCalc.Messages.imf())
        End If
    End Sub
End Class
End Namespace
