Namespace TaiChk6
Partial Public Class SankozuSansyo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on Button上書保存.Click. It compares this form's 老朽 check boxes with the matching boxes on
    ''' maincad. The headline items are checked first, against the ticked age radio. The detail
    ''' items are then checked against the 点数 boxes, and under 10年未満 a gated set follows. The first
    ''' difference jumps to a Yes/No prompt, and Yes rewrites the main-screen boxes from this form.
    ''' Every path then reaches jj5, which copies the survey fields, refreshes two labels and the
    ''' main window title, and offers to close this form.
    ''' </summary>
    Private Sub ApplyDeteriorationCheck(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button上書保存.Click
        ' Only the headline items are tested here: the 10 to 90 boxes and the Ｂ存 and 内存 tens.
        ' Detail boxes such as AgedStorageCheck11 are not, so a form with only detail boxes ticked
        ' gets the notice and no comparison or overwrite.
        If AgedStorageCheck10.Checked = False And AgedStorageCheck20.Checked = False And AgedStorageCheck30.Checked = False _
            And AgedStorageCheck40.Checked = False And AgedStorageCheck50.Checked = False And AgedStorageCheck60.Checked = False And AgedStorageCheck70.Checked = False _
            And AgedStorageCheck80.Checked = False And AgedStorageCheck90.Checked = False _
            And Check老朽Ｂ存１０.Checked = False And Check老朽Ｂ存２０.Checked = False And Check老朽Ｂ存３０.Checked = False And AgedStorageBCheck40.Checked = False _
            And AgedStorageBCheck50.Checked = False _
            And Check老朽内存１０.Checked = False And Check老朽内存２０.Checked = False And Check老朽内存３０.Checked = False And Check老朽内存４０.Checked = False _
            And Check老朽内存５０.Checked = False And Check老朽内存６０.Checked = False And Check老朽内存７０.Checked = False Then
            ' The main screen is not changed on this path, but execution still falls through to
            ' jj5, so the survey fields are copied and the close prompt is shown.
            MessageBox.Show(StructuralCalc.Messages.lzx(), StructuralCalc.Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        Else
            ' Under 10年未満 the headline items map onto nine main-screen boxes: 10 and 20 share box
            ' 1, 50 to 80 share box 4, 内存２０ and ３０ share box 7, and 内存６０ and ７０ share box 9. Each
            ' box is tested both ways, ticked here but not there and the reverse, and the first
            ' mismatch jumps to the prompt. Ｂ存 items and 内存５０ are not compared here; see the gated
            ' block further down. If neither age radio is ticked, this whole comparison is skipped
            ' and only the detail check below runs.
            If maincad.DeteriorationUnder10YearsRadio.Checked = True Then
                ' Each box is tested in both directions, because one test alone would miss a
                ' main-screen tick left over after the form's items were cleared. Every branch
                ' jumps to the same label, so the order of the tests only decides which mismatch
                ' is found first. A new box needs both of its tests here and its write-back
                ' further down.
                If (AgedStorageCheck10.Checked = True Or AgedStorageCheck20.Checked = True) And maincad.CheckDegradation10Under1.Checked = False Then
                    ' One difference is enough to ask, so the remaining pairs are not tested.
                    GoTo jj1
                ElseIf AgedStorageCheck10.Checked = False And AgedStorageCheck20.Checked = False And maincad.CheckDegradation10Under1.Checked = True Then
                    ' Example: 10 and 20 are both clear while 10未満１ is ticked on the main screen.
                    ' The first test is false and this one is true, so control goes to the prompt.
                    GoTo jj1
                ElseIf AgedStorageCheck30.Checked = True And maincad.CheckDegradation10Under2.Checked = False Then
                    ' Example: 30 ticked with 10未満２ clear is a mismatch, even when box 1 matched.
                    GoTo jj1
                ElseIf AgedStorageCheck30.Checked = False And maincad.CheckDegradation10Under2.Checked = True Then
                    GoTo jj1
                ElseIf AgedStorageCheck40.Checked = True And maincad.DeteriorationUnder10Check3.Checked = False Then
                    ' Box 3 uses a control named DeteriorationUnder10Check3 rather than the
                    ' CheckDegradation10Under pattern of its neighbours, but it plays the same
                    ' role.
                    GoTo jj1
                ElseIf AgedStorageCheck40.Checked = False And maincad.DeteriorationUnder10Check3.Checked = True Then
                    GoTo jj1
                ElseIf (AgedStorageCheck50.Checked = True Or AgedStorageCheck60.Checked = True Or AgedStorageCheck70.Checked = True Or AgedStorageCheck80.Checked = True) And maincad.CheckDegradation10Under4.Checked = False Then
                    ' Any one of the four items is enough to expect box 4 ticked. With only 70
                    ' ticked and 10未満４ clear, this branch jumps.
                    GoTo jj1
                ElseIf AgedStorageCheck50.Checked = False And AgedStorageCheck60.Checked = False And AgedStorageCheck70.Checked = False And AgedStorageCheck80.Checked = False And maincad.CheckDegradation10Under4.Checked = True Then
                    ' Box 4 counts as wrongly ticked only when all four items are clear. 50 ticked
                    ' with 60 to 80 clear and box 4 ticked is a match.
                    GoTo jj1
                ElseIf AgedStorageCheck90.Checked = True And maincad.CheckDegradation10Under5.Checked = False Then
                    ' 90 maps alone onto box 5. With 90 clear and 10未満５ ticked, the next test
                    ' jumps.
                    GoTo jj1
                ElseIf AgedStorageCheck90.Checked = False And maincad.CheckDegradation10Under5.Checked = True Then
                    GoTo jj1
                ElseIf Check老朽内存１０.Checked = True And maincad.CheckDegradation10Under6.Checked = False Then
                    ' Under 10年未満 the 内存 headline items start at box 6. Under 10年以上 they start at
                    ' box 9, because Ｂ存 takes boxes 6 to 8 there.
                    GoTo jj1
                ElseIf Check老朽内存１０.Checked = False And maincad.CheckDegradation10Under6.Checked = True Then
                    GoTo jj1
                ElseIf (Check老朽内存２０.Checked = True Or Check老朽内存３０.Checked = True) And maincad.CheckDegradation10Under7.Checked = False Then
                    ' Example: 内存３０ ticked with 10未満７ clear jumps from the test before, since
                    ' either item of the pair expects the box ticked. This test fires only when
                    ' both are clear and the box is ticked.
                    GoTo jj1
                ElseIf Check老朽内存２０.Checked = False And Check老朽内存３０.Checked = False And maincad.CheckDegradation10Under7.Checked = True Then
                    GoTo jj1
                ElseIf Check老朽内存４０.Checked = True And maincad.CheckDegradation10Under8.Checked = False Then
                    ' 内存４０ maps alone onto box 8.
                    GoTo jj1
                ElseIf Check老朽内存４０.Checked = False And maincad.CheckDegradation10Under8.Checked = True Then
                    GoTo jj1
                ElseIf (Check老朽内存６０.Checked = True Or Check老朽内存７０.Checked = True) And maincad.CheckDegradation10Under9.Checked = False Then
                    ' Example: 内存７０ ticked with 10未満９ clear jumps here. If every test in this
                    ' chain is false, control drops past the End If lines into jj0 and the detail
                    ' comparison.
                    GoTo jj1
                ElseIf Check老朽内存６０.Checked = False And Check老朽内存７０.Checked = False And maincad.CheckDegradation10Under9.Checked = True Then
                    GoTo jj1
                End If
            ElseIf maincad.DeteriorationOver10YearsRadio.Checked = True Then
                ' Under 10年以上 there are thirteen boxes. The first five match the 10年未満 mapping.
                ' Ｂ存１０ to ３０ share box 6, Ｂ存４０ is box 7 and Ｂ存５０ is box 8. The 内存 items take boxes
                ' 9 to 13, with 内存５０ on box 12.
                If (AgedStorageCheck10.Checked = True Or AgedStorageCheck20.Checked = True) And maincad.CheckDegradation10OrAbove1.Checked = False Then
                    ' The first ten tests mirror the 10年未満 chain, with the 10以上 controls in place
                    ' of the 10未満 ones. Keeping the two mappings in step means editing both chains
                    ' and both write-back branches.
                    GoTo jj2
                ElseIf AgedStorageCheck10.Checked = False And AgedStorageCheck20.Checked = False And maincad.CheckDegradation10OrAbove1.Checked = True Then
                    GoTo jj2
                ElseIf AgedStorageCheck30.Checked = True And maincad.CheckDegradation10OrAbove2.Checked = False Then
                    GoTo jj2
                ElseIf AgedStorageCheck30.Checked = False And maincad.CheckDegradation10OrAbove2.Checked = True Then
                    ' Example: 30 clear and 10以上２ ticked is a leftover tick on the main screen, so
                    ' the prompt follows.
                    GoTo jj2
                ElseIf AgedStorageCheck40.Checked = True And maincad.DeteriorationAtLeast10Check3.Checked = False Then
                    GoTo jj2
                ElseIf AgedStorageCheck40.Checked = False And maincad.DeteriorationAtLeast10Check3.Checked = True Then
                    GoTo jj2
                ElseIf (AgedStorageCheck50.Checked = True Or AgedStorageCheck60.Checked = True Or AgedStorageCheck70.Checked = True Or AgedStorageCheck80.Checked = True) And maincad.CheckDegradation10OrAbove4.Checked = False Then
                    GoTo jj2
                ElseIf AgedStorageCheck50.Checked = False And AgedStorageCheck60.Checked = False And AgedStorageCheck70.Checked = False And AgedStorageCheck80.Checked = False And maincad.CheckDegradation10OrAbove4.Checked = True Then
                    GoTo jj2
                ElseIf AgedStorageCheck90.Checked = True And maincad.CheckDegradation10OrAbove5.Checked = False Then
                    GoTo jj2
                ElseIf AgedStorageCheck90.Checked = False And maincad.CheckDegradation10OrAbove5.Checked = True Then
                    GoTo jj2
                ElseIf (Check老朽Ｂ存１０.Checked = True Or Check老朽Ｂ存２０.Checked = True Or Check老朽Ｂ存３０.Checked = True) And maincad.CheckDegradation10OrAbove6.Checked = False Then
                    ' Example: only Ｂ存２０ ticked with 10以上６ clear jumps. Under this radio a Ｂ存
                    ' difference counts no matter what the 点数 boxes hold.
                    GoTo jj2
                ElseIf Check老朽Ｂ存１０.Checked = False And Check老朽Ｂ存２０.Checked = False And Check老朽Ｂ存３０.Checked = False And maincad.CheckDegradation10OrAbove6.Checked = True Then
                    GoTo jj2
                ElseIf AgedStorageBCheck40.Checked = True And maincad.CheckDegradation10OrAbove7.Checked = False Then
                    ' Ｂ存４０ lives in AgedStorageBCheck40, not in the Check老朽Ｂ存 series, so a search
                    ' by the Japanese control names misses it. The same holds for Ｂ存５０.
                    GoTo jj2
                ElseIf AgedStorageBCheck40.Checked = False And maincad.CheckDegradation10OrAbove7.Checked = True Then
                    GoTo jj2
                ElseIf AgedStorageBCheck50.Checked = True And maincad.CheckDegradation10OrAbove8.Checked = False Then
                    ' Ｂ存５０ alone drives 10以上８.
                    GoTo jj2
                ElseIf AgedStorageBCheck50.Checked = False And maincad.CheckDegradation10OrAbove8.Checked = True Then
                    GoTo jj2
                ElseIf Check老朽内存１０.Checked = True And maincad.CheckDegradation10OrAbove9.Checked = False Then
                    ' From here the 内存 pairs use the 10年未満 boxes shifted up by three. 内存６０ and ７０
                    ' shift by four, because 内存５０ takes box 12 in between.
                    GoTo jj2
                ElseIf Check老朽内存１０.Checked = False And maincad.CheckDegradation10OrAbove9.Checked = True Then
                    GoTo jj2
                ElseIf (Check老朽内存２０.Checked = True Or Check老朽内存３０.Checked = True) And maincad.CheckDegradation10OrAbove10.Checked = False Then
                    GoTo jj2
                ElseIf Check老朽内存２０.Checked = False And Check老朽内存３０.Checked = False And maincad.CheckDegradation10OrAbove10.Checked = True Then
                    GoTo jj2
                ElseIf Check老朽内存４０.Checked = True And maincad.CheckDegradation10OrAbove11.Checked = False Then
                    GoTo jj2
                ElseIf Check老朽内存４０.Checked = False And maincad.CheckDegradation10OrAbove11.Checked = True Then
                    GoTo jj2
                ElseIf Check老朽内存５０.Checked = True And maincad.CheckDegradation10OrAbove12.Checked = False Then
                    GoTo jj2
                ElseIf Check老朽内存５０.Checked = False And maincad.CheckDegradation10OrAbove12.Checked = True Then
                    GoTo jj2
                ElseIf (Check老朽内存６０.Checked = True Or Check老朽内存７０.Checked = True) And maincad.CheckDegradation10OrAbove13.Checked = False Then
                    GoTo jj2
                ElseIf Check老朽内存６０.Checked = False And Check老朽内存７０.Checked = False And maincad.CheckDegradation10OrAbove13.Checked = True Then
                    ' If every test here is false, control falls through into jj0, so the detail
                    ' comparison runs under this radio as well.
                    GoTo jj2
                End If
            End If
            jj0:
            ' Reached only when every headline pair matched. Detail items are grouped onto
            ' Check劣化点数１ to １３ regardless of the age radio, and one ticked detail in a group is
            ' enough to expect its 点数 box ticked. For example, AgedStorageCheck63 alone expects
            ' 点数４ ticked and every other 点数 box clear.
            If (AgedStorageCheck11.Checked = True Or AgedStorageCheck12.Checked = True Or AgedStorageCheck13.Checked = True Or AgedStorageCheck14.Checked = True _
            Or AgedStorageCheck15.Checked = True Or AgedStorageCheck21.Checked = True Or AgedStorageCheck22.Checked = True Or AgedStorageCheck23.Checked = True _
            Or AgedStorageCheck24.Checked = True) And maincad.CheckDegradationPoints1.Checked = False Then
                ' Detail mismatches jump to jj1 under either age radio. jj2 is the target only of
                ' the 10年以上 headline chain.
                GoTo jj1
            ElseIf AgedStorageCheck11.Checked = False And AgedStorageCheck12.Checked = False And AgedStorageCheck13.Checked = False And AgedStorageCheck14.Checked = False _
            And AgedStorageCheck15.Checked = False And AgedStorageCheck21.Checked = False And AgedStorageCheck22.Checked = False And AgedStorageCheck23.Checked = False _
            And AgedStorageCheck24.Checked = False And maincad.CheckDegradationPoints1.Checked = True Then
                ' Example: all nine group-1 details (11 to 15 and 21 to 24) are clear while 点数１ is
                ' ticked. The test before is false and this one jumps.
                GoTo jj1
            ElseIf (AgedStorageCheck31.Checked = True Or AgedStorageCheck32.Checked = True Or AgedStorageCheck33.Checked = True Or AgedStorageCheck34.Checked = True _
            Or AgedStorageCheck35.Checked = True) And maincad.CheckDegradationPoints2.Checked = False Then
                ' Five details, 31 to 35, feed 点数２. With only 34 ticked and 点数２ clear, the prompt
                ' follows.
                GoTo jj1
            ElseIf AgedStorageCheck31.Checked = False And AgedStorageCheck32.Checked = False And AgedStorageCheck33.Checked = False And AgedStorageCheck34.Checked = False _
            And AgedStorageCheck35.Checked = False And maincad.CheckDegradationPoints2.Checked = True Then
                ' Example: 31 to 35 all clear while 点数２ is ticked jumps here.
                GoTo jj1
            ElseIf (AgedStorageCheck41.Checked = True Or AgedStorageCheck42.Checked = True Or AgedStorageCheck43.Checked = True Or AgedStorageCheck44.Checked = True _
            Or AgedStorageCheck45.Checked = True) And maincad.DeteriorationPointsCheck3.Checked = False Then
                ' 点数３ is the control DeteriorationPointsCheck3, named in the other pattern like
                ' headline box 3.
                GoTo jj1
            ElseIf AgedStorageCheck41.Checked = False And AgedStorageCheck42.Checked = False And AgedStorageCheck43.Checked = False And AgedStorageCheck44.Checked = False _
            And AgedStorageCheck45.Checked = False And maincad.DeteriorationPointsCheck3.Checked = True Then
                GoTo jj1
            ElseIf (AgedStorageCheck51.Checked = True Or AgedStorageCheck52.Checked = True Or AgedStorageCheck53.Checked = True Or AgedStorageCheck54.Checked = True Or AgedStorageCheck55.Checked = True Or AgedStorageCheck56.Checked = True _
             Or AgedStorageCheck61.Checked = True Or AgedStorageCheck62.Checked = True Or AgedStorageCheck63.Checked = True Or AgedStorageCheck64.Checked = True Or AgedStorageCheck65.Checked = True _
             Or AgedStorageCheck71.Checked = True Or AgedStorageCheck72.Checked = True Or AgedStorageCheck73.Checked = True Or AgedStorageCheck74.Checked = True Or AgedStorageCheck75.Checked = True Or AgedStorageCheck76.Checked = True Or AgedStorageCheck77.Checked = True _
             Or AgedStorageCheck81.Checked = True Or AgedStorageCheck82.Checked = True Or AgedStorageCheck83.Checked = True) And maincad.CheckDegradationPoints4.Checked = False Then
                ' The ticked test and the all-clear test each list the same 21 items: 51 to 56, 61
                ' to 65, 71 to 77 and 81 to 83. An item added to one list has to be added to the
                ' other and to the 点数４ write-back, or the two directions stop agreeing.
                GoTo jj1
            ElseIf AgedStorageCheck51.Checked = False And AgedStorageCheck52.Checked = False And AgedStorageCheck53.Checked = False And AgedStorageCheck54.Checked = False And AgedStorageCheck55.Checked = False And AgedStorageCheck56.Checked = False _
            And AgedStorageCheck61.Checked = False And AgedStorageCheck62.Checked = False And AgedStorageCheck63.Checked = False And AgedStorageCheck64.Checked = False _
            And AgedStorageCheck65.Checked = False And AgedStorageCheck71.Checked = False And AgedStorageCheck72.Checked = False And AgedStorageCheck73.Checked = False And AgedStorageCheck74.Checked = False _
            And AgedStorageCheck75.Checked = False And AgedStorageCheck76.Checked = False And AgedStorageCheck77.Checked = False And AgedStorageCheck81.Checked = False _
            And AgedStorageCheck82.Checked = False And AgedStorageCheck83.Checked = False And maincad.CheckDegradationPoints4.Checked = True Then
                GoTo jj1
            ElseIf (AgedStorageCheck91.Checked = True Or AgedStorageCheck92.Checked = True Or AgedStorageCheck93.Checked = True Or AgedStorageCheck94.Checked = True _
            Or AgedStorageCheck95.Checked = True) And maincad.CheckDegradationPoints5.Checked = False Then
                GoTo jj1
            ElseIf AgedStorageCheck91.Checked = False And AgedStorageCheck92.Checked = False And AgedStorageCheck93.Checked = False And AgedStorageCheck94.Checked = False _
            And AgedStorageCheck95.Checked = False And maincad.CheckDegradationPoints5.Checked = True Then
                ' Example: 91 to 95 all clear with 点数５ ticked jumps here.
                GoTo jj1
            ElseIf (AgedStorageBCheck11.Checked = True Or AgedStorageBCheck12.Checked = True Or AgedStorageBCheck13.Checked = True Or AgedStorageBCheck14.Checked = True Or AgedStorageBCheck15.Checked = True _
             Or AgedStorageBCheck16.Checked = True Or AgedStorageBCheck21.Checked = True Or AgedStorageBCheck22.Checked = True Or AgedStorageBCheck23.Checked = True Or AgedStorageBCheck24.Checked = True Or AgedStorageBCheck25.Checked = True _
             Or AgedStorageBCheck31.Checked = True Or AgedStorageBCheck32.Checked = True Or AgedStorageBCheck33.Checked = True Or AgedStorageBCheck34.Checked = True Or AgedStorageBCheck35.Checked = True Or AgedStorageBCheck36.Checked = True Or AgedStorageBCheck37.Checked = True) _
            And maincad.CheckDegradationPoints6.Checked = False Then
                ' Eighteen Ｂ存 details feed 点数６ under either radio: 11 to 16, 21 to 25 and 31 to
                ' 37. Under 10年未満 the value later written to this box can still be cleared by the
                ' gated write-back.
                GoTo jj1
            ElseIf AgedStorageBCheck11.Checked = False And AgedStorageBCheck12.Checked = False And AgedStorageBCheck13.Checked = False And AgedStorageBCheck14.Checked = False And AgedStorageBCheck15.Checked = False _
            And AgedStorageBCheck16.Checked = False And AgedStorageBCheck21.Checked = False And AgedStorageBCheck22.Checked = False And AgedStorageBCheck23.Checked = False _
            And AgedStorageBCheck24.Checked = False And AgedStorageBCheck25.Checked = False And AgedStorageBCheck31.Checked = False And AgedStorageBCheck32.Checked = False And AgedStorageBCheck33.Checked = False _
            And AgedStorageBCheck34.Checked = False And AgedStorageBCheck35.Checked = False And AgedStorageBCheck36.Checked = False And AgedStorageBCheck37.Checked = False _
            And maincad.CheckDegradationPoints6.Checked = True Then
                GoTo jj1
            ElseIf (AgedStorageBCheck41.Checked = True Or AgedStorageBCheck42.Checked = True Or AgedStorageBCheck43.Checked = True Or AgedStorageBCheck44.Checked = True) _
            And maincad.CheckDegradationPoints7.Checked = False Then
                ' B details 41 to 44 feed 点数７, and only B51 and B52 feed 点数８.
                GoTo jj1
            ElseIf AgedStorageBCheck41.Checked = False And AgedStorageBCheck42.Checked = False And AgedStorageBCheck43.Checked = False And AgedStorageBCheck44.Checked = False _
            And maincad.CheckDegradationPoints7.Checked = True Then
                GoTo jj1
            ElseIf (AgedStorageBCheck51.Checked = True Or AgedStorageBCheck52.Checked = True) And maincad.CheckDegradationPoints8.Checked = False Then
                GoTo jj1
            ElseIf AgedStorageBCheck51.Checked = False And AgedStorageBCheck52.Checked = False And maincad.CheckDegradationPoints8.Checked = True Then
                ' Example: B51 and B52 clear but 点数８ ticked jumps here.
                GoTo jj1
            ElseIf (Check老朽内存１１.Checked = True Or Check老朽内存１２.Checked = True Or Check老朽内存１３.Checked = True Or Check老朽内存１４.Checked = True) _
            And maincad.CheckDegradationPoints9.Checked = False Then
                ' The 内存 details are split by tens: 11 to 14 go on 点数９; 21, 22 and 31 to 36 on １０;
                ' 41 to 43 on １１; 51 to 53 on １２; and 61 with 71 to 73 on １３.
                GoTo jj1
            ElseIf Check老朽内存１１.Checked = False And Check老朽内存１２.Checked = False And Check老朽内存１３.Checked = False And Check老朽内存１４.Checked = False _
            And maincad.CheckDegradationPoints9.Checked = True Then
                GoTo jj1
            ElseIf (Check老朽内存２１.Checked = True Or Check老朽内存２２.Checked = True Or Check老朽内存３１.Checked = True Or Check老朽内存３２.Checked = True Or Check老朽内存３３.Checked = True Or Check老朽内存３４.Checked = True _
             Or Check老朽内存３５.Checked = True Or Check老朽内存３６.Checked = True) And maincad.CheckDegradationPoints10.Checked = False Then
                ' 内存 details in the 2x and 3x ranges share 点数１０, in the same way that 内存２０ and ３０
                ' share one headline box.
                GoTo jj1
            ElseIf Check老朽内存２１.Checked = False And Check老朽内存２２.Checked = False And Check老朽内存３１.Checked = False And Check老朽内存３２.Checked = False And Check老朽内存３３.Checked = False And Check老朽内存３４.Checked = False _
            And Check老朽内存３５.Checked = False And Check老朽内存３６.Checked = False And maincad.CheckDegradationPoints10.Checked = True Then
                GoTo jj1
            ElseIf (Check老朽内存４１.Checked = True Or Check老朽内存４２.Checked = True Or Check老朽内存４３.Checked = True) And maincad.CheckDegradationPoints11.Checked = False Then
                GoTo jj1
            ElseIf Check老朽内存４１.Checked = False And Check老朽内存４２.Checked = False And Check老朽内存４３.Checked = False _
            And maincad.CheckDegradationPoints11.Checked = True Then
                ' Example: 内存４２ ticked with 点数１１ clear jumps from the test before. 41 to 43 all
                ' clear with 点数１１ ticked jumps here.
                GoTo jj1
            ElseIf (Check老朽内存５１.Checked = True Or Check老朽内存５２.Checked = True Or Check老朽内存５３.Checked = True) And maincad.CheckDegradationPoints12.Checked = False Then
                GoTo jj1
            ElseIf Check老朽内存５１.Checked = False And Check老朽内存５２.Checked = False And Check老朽内存５３.Checked = False _
            And maincad.CheckDegradationPoints12.Checked = True Then
                GoTo jj1
            ElseIf (Check老朽内存６１.Checked = True Or Check老朽内存７１.Checked = True Or Check老朽内存７２.Checked = True Or Check老朽内存７３.Checked = True) _
            And maincad.CheckDegradationPoints13.Checked = False Then
                ' 内存６１ shares 点数１３ with the 7x details, as 内存６０ and ７０ share a headline box.
                GoTo jj1
            ElseIf Check老朽内存６１.Checked = False And Check老朽内存７１.Checked = False And Check老朽内存７２.Checked = False And Check老朽内存７３.Checked = False _
            And maincad.CheckDegradationPoints13.Checked = True Then
                GoTo jj1
            End If
            ' This point is reached only after all thirteen 点数 pairs matched. Under 10年以上, or when
            ' neither age radio is ticked, nothing more is compared and control goes straight on
            ' to jj5.
            If maincad.DeteriorationUnder10YearsRadio.Checked = True Then
                ' Reaching here means 点数１ to １３ already match the detail items, so this gate
                ' reflects the form as well as the main screen. Ｂ存 headline items and 内存５０ are
                ' compared only when one of these 点数 boxes is ticked; otherwise differences in
                ' them do not trigger the prompt. The write-back further down uses the same gate.
                If maincad.CheckDegradationPoints1.Checked = True Or maincad.CheckDegradationPoints2.Checked = True Or maincad.DeteriorationPointsCheck3.Checked = True _
                Or maincad.CheckDegradationPoints4.Checked = True Or maincad.CheckDegradationPoints5.Checked = True Or maincad.CheckDegradationPoints9.Checked = True Or maincad.CheckDegradationPoints10.Checked = True _
                Or maincad.CheckDegradationPoints11.Checked = True Or maincad.CheckDegradationPoints13.Checked = True Then
                    ' Under 10年未満 these pairs map Ｂ存１０ to ３０ onto 10未満１０, Ｂ存４０ onto １１, Ｂ存５０ onto
                    ' １２ and 内存５０ onto １３, the same mapping the gated write-back uses.
                    If (Check老朽Ｂ存１０.Checked = True Or Check老朽Ｂ存２０.Checked = True Or Check老朽Ｂ存３０.Checked = True) And maincad.DeteriorationBelow10Check10.Checked = False Then
                        ' Example: 点数１ ticked, Ｂ存２０ ticked and 10未満１０ clear is a mismatch. With
                        ' all nine gate boxes clear, the same difference is passed over and
                        ' control reaches jj5.
                        GoTo jj1
                    ElseIf Check老朽Ｂ存１０.Checked = False And Check老朽Ｂ存２０.Checked = False And Check老朽Ｂ存３０.Checked = False And maincad.DeteriorationBelow10Check10.Checked = True Then
                        GoTo jj1
                    ElseIf AgedStorageBCheck40.Checked = True And maincad.DeteriorationBelow10Check11.Checked = False Then
                        GoTo jj1
                    ElseIf AgedStorageBCheck40.Checked = False And maincad.DeteriorationBelow10Check11.Checked = True Then
                        GoTo jj1
                    ElseIf AgedStorageBCheck50.Checked = True And maincad.DeteriorationBelow10Check12.Checked = False Then
                        GoTo jj1
                    ElseIf AgedStorageBCheck50.Checked = False And maincad.DeteriorationBelow10Check12.Checked = True Then
                        GoTo jj1
                    ElseIf Check老朽内存５０.Checked = True And maincad.DeteriorationBelow10Check13.Checked = False Then
                        GoTo jj1
                    ElseIf Check老朽内存５０.Checked = False And maincad.DeteriorationBelow10Check13.Checked = True Then
                        GoTo jj1
                    End If
                End If
            End If
            ' Every compared pair matched, so the prompt and write-back are skipped; the survey
            ' fields are still copied at jj5.
            GoTo jj5
            jj2:
            ' Both labels lead to the same prompt, so mismatches under either age radio are
            ' handled alike.
            jj1:
            ' Any answer other than No goes ahead. Answering No leaves the main screen untouched,
            ' yet control still reaches jj5 and the survey fields are copied.
            If MessageBox.Show(StructuralCalc.Messages.lzy(), StructuralCalc.Messages.ilu(), MessageBoxButtons.YesNo, _
                MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> System.Windows.Forms.DialogResult.No Then
                ' The wait cursor is set only on this path; jj5 restores the default cursor on
                ' every path.
                Me.TabControl1.Cursor = Cursors.WaitCursor
                ' Each main-screen box is set both ways, so ticks that no longer match the form
                ' are cleared as well as new ones added. The mapping matches the comparison above;
                ' for example, AgedStorageCheck60 alone under 10年未満 sets 10未満４ True, whatever the
                ' state of 50, 70 and 80.
                If maincad.DeteriorationUnder10YearsRadio.Checked = True Then
                    ' Only the boxes for the ticked radio are written. Under 10年未満 the 10以上 boxes
                    ' keep their old ticks, and with neither radio ticked no headline box is
                    ' written at all.
                    If AgedStorageCheck10.Checked = True Or AgedStorageCheck20.Checked = True Then
                        ' Either item of the pair is enough to tick box 1.
                        maincad.CheckDegradation10Under1.Checked = True
                    Else
                        ' With both clear, box 1 is unticked, which removes a tick the main screen
                        ' had before the prompt.
                        maincad.CheckDegradation10Under1.Checked = False
                    End If
                    If AgedStorageCheck30.Checked = True Then
                        maincad.CheckDegradation10Under2.Checked = True
                    Else
                        maincad.CheckDegradation10Under2.Checked = False
                    End If
                    If AgedStorageCheck40.Checked = True Then
                        maincad.DeteriorationUnder10Check3.Checked = True
                    Else
                        maincad.DeteriorationUnder10Check3.Checked = False
                    End If
                    ' Box 4 is cleared only when 50, 60, 70 and 80 are all clear. For example, 80
                    ' alone ticks it.
                    If AgedStorageCheck50.Checked = True Or AgedStorageCheck60.Checked = True Or AgedStorageCheck70.Checked = True Or AgedStorageCheck80.Checked = True Then
                        maincad.CheckDegradation10Under4.Checked = True
                    Else
                        maincad.CheckDegradation10Under4.Checked = False
                    End If
                    If AgedStorageCheck90.Checked = True Then
                        maincad.CheckDegradation10Under5.Checked = True
                    Else
                        maincad.CheckDegradation10Under5.Checked = False
                    End If
                    ' Here 内存１０ writes box 6. Under 10年以上 the same item writes box 9.
                    If Check老朽内存１０.Checked = True Then
                        maincad.CheckDegradation10Under6.Checked = True
                    Else
                        maincad.CheckDegradation10Under6.Checked = False
                    End If
                    If Check老朽内存２０.Checked = True Or Check老朽内存３０.Checked = True Then
                        maincad.CheckDegradation10Under7.Checked = True
                    Else
                        maincad.CheckDegradation10Under7.Checked = False
                    End If
                    If Check老朽内存４０.Checked = True Then
                        maincad.CheckDegradation10Under8.Checked = True
                    Else
                        maincad.CheckDegradation10Under8.Checked = False
                    End If
                    ' This branch does not write 内存５０. Under 10年未満 it is written only by the gated
                    ' block after the 点数 write-back.
                    If Check老朽内存６０.Checked = True Or Check老朽内存７０.Checked = True Then
                        maincad.CheckDegradation10Under9.Checked = True
                    Else
                        maincad.CheckDegradation10Under9.Checked = False
                    End If
                ElseIf maincad.DeteriorationOver10YearsRadio.Checked = True Then
                    ' Under 10年以上, Ｂ存 items and 内存５０ are written directly into boxes 6, 7, 8 and
                    ' 12, with no gate and no change to any Enabled state.
                    If AgedStorageCheck10.Checked = True Or AgedStorageCheck20.Checked = True Then
                        ' All thirteen 10以上 boxes are written in this branch, the first five from
                        ' the same items as under 10年未満.
                        maincad.CheckDegradation10OrAbove1.Checked = True
                    Else
                        maincad.CheckDegradation10OrAbove1.Checked = False
                    End If
                    If AgedStorageCheck30.Checked = True Then
                        maincad.CheckDegradation10OrAbove2.Checked = True
                    Else
                        maincad.CheckDegradation10OrAbove2.Checked = False
                    End If
                    If AgedStorageCheck40.Checked = True Then
                        maincad.DeteriorationAtLeast10Check3.Checked = True
                    Else
                        maincad.DeteriorationAtLeast10Check3.Checked = False
                    End If
                    If AgedStorageCheck50.Checked = True Or AgedStorageCheck60.Checked = True Or AgedStorageCheck70.Checked = True Or AgedStorageCheck80.Checked = True Then
                        maincad.CheckDegradation10OrAbove4.Checked = True
                    Else
                        maincad.CheckDegradation10OrAbove4.Checked = False
                    End If
                    If AgedStorageCheck90.Checked = True Then
                        maincad.CheckDegradation10OrAbove5.Checked = True
                    Else
                        maincad.CheckDegradation10OrAbove5.Checked = False
                    End If
                    ' The three Ｂ存 items share box 6. Any one ticked ticks it, and all three clear
                    ' untick it.
                    If Check老朽Ｂ存１０.Checked = True Or Check老朽Ｂ存２０.Checked = True Or Check老朽Ｂ存３０.Checked = True Then
                        maincad.CheckDegradation10OrAbove6.Checked = True
                    Else
                        maincad.CheckDegradation10OrAbove6.Checked = False
                    End If
                    ' Ｂ存４０ and Ｂ存５０ map one-to-one onto boxes 7 and 8.
                    If AgedStorageBCheck40.Checked = True Then
                        maincad.CheckDegradation10OrAbove7.Checked = True
                    Else
                        maincad.CheckDegradation10OrAbove7.Checked = False
                    End If
                    If AgedStorageBCheck50.Checked = True Then
                        maincad.CheckDegradation10OrAbove8.Checked = True
                    Else
                        maincad.CheckDegradation10OrAbove8.Checked = False
                    End If
                    If Check老朽内存１０.Checked = True Then
                        maincad.CheckDegradation10OrAbove9.Checked = True
                    Else
                        maincad.CheckDegradation10OrAbove9.Checked = False
                    End If
                    If Check老朽内存２０.Checked = True Or Check老朽内存３０.Checked = True Then
                        maincad.CheckDegradation10OrAbove10.Checked = True
                    Else
                        maincad.CheckDegradation10OrAbove10.Checked = False
                    End If
                    If Check老朽内存４０.Checked = True Then
                        maincad.CheckDegradation10OrAbove11.Checked = True
                    Else
                        maincad.CheckDegradation10OrAbove11.Checked = False
                    End If
                    If Check老朽内存５０.Checked = True Then
                        maincad.CheckDegradation10OrAbove12.Checked = True
                    Else
                        maincad.CheckDegradation10OrAbove12.Checked = False
                    End If
                    If Check老朽内存６０.Checked = True Or Check老朽内存７０.Checked = True Then
                        maincad.CheckDegradation10OrAbove13.Checked = True
                    Else
                        maincad.CheckDegradation10OrAbove13.Checked = False
                    End If
                End If
                ' The 点数 boxes are written under either age radio, and also when neither radio is
                ' ticked.
                If AgedStorageCheck11.Checked = True Or AgedStorageCheck12.Checked = True Or AgedStorageCheck13.Checked = True Or AgedStorageCheck14.Checked = True _
                Or AgedStorageCheck15.Checked = True Or AgedStorageCheck21.Checked = True Or AgedStorageCheck22.Checked = True Or AgedStorageCheck23.Checked = True _
                Or AgedStorageCheck24.Checked = True Then
                    ' Each 点数 box is written from the same detail group that the detail comparison
                    ' tests. A box is ticked when any item of its group is ticked, and unticked
                    ' when all are clear.
                    maincad.CheckDegradationPoints1.Checked = True
                Else
                    maincad.CheckDegradationPoints1.Checked = False
                End If
                If AgedStorageCheck31.Checked = True Or AgedStorageCheck32.Checked = True Or AgedStorageCheck33.Checked = True Or AgedStorageCheck34.Checked = True _
                Or AgedStorageCheck35.Checked = True Then
                    maincad.CheckDegradationPoints2.Checked = True
                Else
                    maincad.CheckDegradationPoints2.Checked = False
                End If
                If AgedStorageCheck41.Checked = True Or AgedStorageCheck42.Checked = True Or AgedStorageCheck43.Checked = True Or AgedStorageCheck44.Checked = True _
                Or AgedStorageCheck45.Checked = True Then
                    maincad.DeteriorationPointsCheck3.Checked = True
                Else
                    maincad.DeteriorationPointsCheck3.Checked = False
                End If
                If AgedStorageCheck51.Checked = True Or AgedStorageCheck52.Checked = True Or AgedStorageCheck53.Checked = True Or AgedStorageCheck54.Checked = True Or AgedStorageCheck55.Checked = True Or AgedStorageCheck56.Checked = True _
                 Or AgedStorageCheck61.Checked = True Or AgedStorageCheck62.Checked = True Or AgedStorageCheck63.Checked = True Or AgedStorageCheck64.Checked = True Or AgedStorageCheck65.Checked = True _
                 Or AgedStorageCheck71.Checked = True Or AgedStorageCheck72.Checked = True Or AgedStorageCheck73.Checked = True Or AgedStorageCheck74.Checked = True Or AgedStorageCheck75.Checked = True Or AgedStorageCheck76.Checked = True Or AgedStorageCheck77.Checked = True _
                 Or AgedStorageCheck81.Checked = True Or AgedStorageCheck82.Checked = True Or AgedStorageCheck83.Checked = True Then
                    ' Example: AgedStorageCheck76 alone ticks 点数４, and all 21 items clear untick
                    ' it.
                    maincad.CheckDegradationPoints4.Checked = True
                Else
                    maincad.CheckDegradationPoints4.Checked = False
                End If
                If AgedStorageCheck91.Checked = True Or AgedStorageCheck92.Checked = True Or AgedStorageCheck93.Checked = True Or AgedStorageCheck94.Checked = True _
                Or AgedStorageCheck95.Checked = True Then
                    maincad.CheckDegradationPoints5.Checked = True
                Else
                    maincad.CheckDegradationPoints5.Checked = False
                End If
                If AgedStorageBCheck11.Checked = True Or AgedStorageBCheck12.Checked = True Or AgedStorageBCheck13.Checked = True Or AgedStorageBCheck14.Checked = True Or AgedStorageBCheck15.Checked = True _
                 Or AgedStorageBCheck16.Checked = True Or AgedStorageBCheck21.Checked = True Or AgedStorageBCheck22.Checked = True Or AgedStorageBCheck23.Checked = True Or AgedStorageBCheck24.Checked = True Or AgedStorageBCheck25.Checked = True _
                 Or AgedStorageBCheck31.Checked = True Or AgedStorageBCheck32.Checked = True Or AgedStorageBCheck33.Checked = True Or AgedStorageBCheck34.Checked = True Or AgedStorageBCheck35.Checked = True Or AgedStorageBCheck36.Checked = True Or AgedStorageBCheck37.Checked = True Then
                    maincad.CheckDegradationPoints6.Checked = True
                Else
                    maincad.CheckDegradationPoints6.Checked = False
                End If
                If AgedStorageBCheck41.Checked = True Or AgedStorageBCheck42.Checked = True Or AgedStorageBCheck43.Checked = True Or AgedStorageBCheck44.Checked = True Then
                    ' Under 10年未満, 点数７ can then be cleared by the gated block when Ｂ存４０ is clear,
                    ' even if B41 to B44 are ticked.
                    maincad.CheckDegradationPoints7.Checked = True
                Else
                    maincad.CheckDegradationPoints7.Checked = False
                End If
                If AgedStorageBCheck51.Checked = True Or AgedStorageBCheck52.Checked = True Then
                    maincad.CheckDegradationPoints8.Checked = True
                Else
                    maincad.CheckDegradationPoints8.Checked = False
                End If
                If Check老朽内存１１.Checked = True Or Check老朽内存１２.Checked = True Or Check老朽内存１３.Checked = True Or Check老朽内存１４.Checked = True Then
                    maincad.CheckDegradationPoints9.Checked = True
                Else
                    maincad.CheckDegradationPoints9.Checked = False
                End If
                If Check老朽内存２１.Checked = True Or Check老朽内存２２.Checked = True Or Check老朽内存３１.Checked = True Or Check老朽内存３２.Checked = True Or Check老朽内存３３.Checked = True Or Check老朽内存３４.Checked = True Or Check老朽内存３５.Checked = True _
                    Or Check老朽内存３６.Checked = True Then
                    maincad.CheckDegradationPoints10.Checked = True
                Else
                    maincad.CheckDegradationPoints10.Checked = False
                End If
                If Check老朽内存４１.Checked = True Or Check老朽内存４２.Checked = True Or Check老朽内存４３.Checked = True Then
                    maincad.CheckDegradationPoints11.Checked = True
                Else
                    maincad.CheckDegradationPoints11.Checked = False
                End If
                If Check老朽内存５１.Checked = True Or Check老朽内存５２.Checked = True Or Check老朽内存５３.Checked = True Then
                    ' When the gate passes and 内存５０ is clear, 点数１２ is likewise unticked and
                    ' disabled by the gated block.
                    maincad.CheckDegradationPoints12.Checked = True
                Else
                    maincad.CheckDegradationPoints12.Checked = False
                End If
                If Check老朽内存６１.Checked = True Or Check老朽内存７１.Checked = True Or Check老朽内存７２.Checked = True Or Check老朽内存７３.Checked = True Then
                    maincad.CheckDegradationPoints13.Checked = True
                Else
                    maincad.CheckDegradationPoints13.Checked = False
                End If
                ' This block must stay after the 点数 write-back above, because its gate reads the
                ' values just written there. The gate lists 点数 1 to 5, 9, 10, 11 and 13 and leaves
                ' out 6, 7, 8 and 12, which are exactly the boxes this block rewrites, so the
                ' gate's result does not depend on them. Under 10年以上, or when none of the gate
                ' boxes ends up ticked, the Enabled state of 6, 7, 8 and 12 is left as it was.
                If maincad.DeteriorationUnder10YearsRadio.Checked = True _
                    AndAlso (maincad.CheckDegradationPoints1.Checked = True Or maincad.CheckDegradationPoints2.Checked = True Or maincad.DeteriorationPointsCheck3.Checked = True _
                Or maincad.CheckDegradationPoints4.Checked = True Or maincad.CheckDegradationPoints5.Checked = True Or maincad.CheckDegradationPoints9.Checked = True Or maincad.CheckDegradationPoints10.Checked = True _
                Or maincad.CheckDegradationPoints11.Checked = True Or maincad.CheckDegradationPoints13.Checked = True) Then
                    ' This overrides the value set for 点数６ above. For example, under 10年未満 with
                    ' AgedStorageBCheck11 ticked but Ｂ存１０, ２０ and ３０ all clear, 点数６ is first set
                    ' True and then unticked and disabled here.
                    If Check老朽Ｂ存１０.Checked = True Or Check老朽Ｂ存２０.Checked = True Or Check老朽Ｂ存３０.Checked = True Then
                        ' Ticking 10未満１０ also re-enables 点数６, which undoes a disable left by an
                        ' earlier run. The Checked value that the 点数 write-back gave it is kept.
                        maincad.DeteriorationBelow10Check10.Checked = True
                        maincad.CheckDegradationPoints6.Enabled = True
                    Else
                        maincad.DeteriorationBelow10Check10.Checked = False
                        ' A box is unticked whenever it is disabled here, so no disabled 点数 box
                        ' keeps a tick; the same pairing holds for 7, 8 and 12 below.
                        maincad.CheckDegradationPoints6.Enabled = False
                        maincad.CheckDegradationPoints6.Checked = False
                    End If
                    ' Example: with Ｂ存４０ ticked, 10未満１１ is ticked and 点数７ is enabled, keeping
                    ' whatever the B4x details set. With Ｂ存４０ clear, 点数７ is unticked and disabled
                    ' even if B41 to B44 are ticked.
                    If AgedStorageBCheck40.Checked = True Then
                        maincad.DeteriorationBelow10Check11.Checked = True
                        maincad.CheckDegradationPoints7.Enabled = True
                    Else
                        maincad.DeteriorationBelow10Check11.Checked = False
                        maincad.CheckDegradationPoints7.Enabled = False
                        maincad.CheckDegradationPoints7.Checked = False
                    End If
                    ' Ｂ存５０ follows the same pattern, for 10未満１２ and 点数８.
                    If AgedStorageBCheck50.Checked = True Then
                        maincad.DeteriorationBelow10Check12.Checked = True
                        maincad.CheckDegradationPoints8.Enabled = True
                    Else
                        maincad.DeteriorationBelow10Check12.Checked = False
                        maincad.CheckDegradationPoints8.Enabled = False
                        maincad.CheckDegradationPoints8.Checked = False
                    End If
                    ' 内存５０ drives 10未満１３ and the Enabled state of 点数１２. The value of 点数１２
                    ' otherwise came from 内存 details 51 to 53.
                    If Check老朽内存５０.Checked = True Then
                        maincad.DeteriorationBelow10Check13.Checked = True
                        maincad.CheckDegradationPoints12.Enabled = True
                    Else
                        maincad.DeteriorationBelow10Check13.Checked = False
                        maincad.CheckDegradationPoints12.Enabled = False
                        maincad.CheckDegradationPoints12.Checked = False
                    End If
                End If
                ' Shown only after a confirmed write-back.
                MessageBox.Show(StructuralCalc.Messages.lzz(), StructuralCalc.Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If
        End If
        ' Every path ends here: after the empty-selection notice, after No at the prompt, when
        ' nothing differs, and after the write-back.
        jj5:
        ' Runs on every path, before the labels and title below read EhimeSyosiki. Any change it
        ' makes to those entries therefore shows up in them.
        CopySurveyFieldsToRecord()
        ' Entry 3 of EhimeSyosiki feeds both this label and the window title below, so a change to
        ' its index has to be made in both places.
        maincad.Label報告申込氏名.Text = StructuralCalc.Messages.maa() & StructuralCalc.SharedState.EhimeSyosiki(3)
        ' Entry 4 is used only for Label報告申込住所. Both labels start with maa().
        maincad.Label報告申込住所.Text = StructuralCalc.Messages.maa() & StructuralCalc.SharedState.EhimeSyosiki(4)
        ' Resetting the cursor here also covers paths that never set WaitCursor, where it changes
        ' nothing visible.
        Me.TabControl1.Cursor = Cursors.Default
        ' An empty entry 3 gives the main window the mab() title alone; otherwise the entry sits
        ' between mac() and knv().
        If StructuralCalc.SharedState.EhimeSyosiki(3) = "" Then
            maincad.Text = StructuralCalc.Messages.mab()
        Else
            maincad.Text = StructuralCalc.Messages.mac() & StructuralCalc.SharedState.EhimeSyosiki(3) & StructuralCalc.Messages.knv()
        End If
        ' Button2 is the default, so Enter answers No and keeps this form open; only Yes closes
        ' it.
        If MessageBox.Show(StructuralCalc.Messages.mad(), StructuralCalc.Messages.lzw(), MessageBoxButtons.YesNo, _
                MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
            ' The close comes only after every update above. Answering No leaves the main screen
            ' already changed and this form open for further edits.
            Me.Close()
        End If
    End Sub
End Class
End Namespace
