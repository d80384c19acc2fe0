' Keeps the form's wall specification radio buttons and report settings in step with the
' selections on the form. UpdateWallSpecRadios runs when any of the three 元初 / 元後 / 先初 radios
' changes. For 元初 and 元後 it enables table-1 radios 01–20 from column 6 of SharedState.KabeYoso,
' disables table-2 radios A–T and checks the table-1 radio numbered by a label. For 先初 it does the
' reverse, mapping Label231 values 21–40 onto A–T. ReportRadio_CheckedChanged stores the chosen
' report number in SharedState.HokokusyoBango, reshapes and clears the designer and consultant
' fields, then reruns the wall or seismic calculation when SharedState.LineCount is nonzero.
Option Strict Off
Option Explicit On

Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' CheckedChanged fires both when a radio becomes checked and when it becomes unchecked, so one
    ''' switch between modes can run this handler more than once. The If/ElseIf chain looks only at
    ''' which of the three radios is currently checked, so every run for the same state gives the
    ''' same result. If none of the three is checked, no control is touched. The chain tests 元初
    ''' first, then 元後, then 先初, so that order decides which branch wins if more than one reads as
    ''' checked.
    ''' </summary>
    Private Sub UpdateWallSpecRadios(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Radio壁複先初.CheckedChanged, Radio壁複元後.CheckedChanged, Radio壁複元初.CheckedChanged
        '元初
        If Radio壁複元初.Checked Then
            '仕様表１
            If Val(SharedState.KabeYoso(0, 6)) > 0 Then
                Radio壁複仕様01.Enabled = True
            Else
                Radio壁複仕様01.Enabled = False
            End If
            ' Worked case: if KabeYoso(1, 6) holds "12.5", Val gives 12.5, which is greater than
            ' 0, so Radio壁複仕様02 is enabled; "0" or "-3" would leave it disabled.
            If Val(SharedState.KabeYoso(1, 6)) > 0 Then
                Radio壁複仕様02.Enabled = True
            Else
                Radio壁複仕様02.Enabled = False
            End If
            If Val(SharedState.KabeYoso(2, 6)) > 0 Then
                Radio壁複仕様03.Enabled = True
            Else
                Radio壁複仕様03.Enabled = False
            End If
            If Val(SharedState.KabeYoso(3, 6)) > 0 Then
                Radio壁複仕様04.Enabled = True
            Else
                Radio壁複仕様04.Enabled = False
            End If
            If Val(SharedState.KabeYoso(4, 6)) > 0 Then
                Radio壁複仕様05.Enabled = True
            Else
                Radio壁複仕様05.Enabled = False
            End If
            If Val(SharedState.KabeYoso(5, 6)) > 0 Then
                Radio壁複仕様06.Enabled = True
            Else
                Radio壁複仕様06.Enabled = False
            End If
            If Val(SharedState.KabeYoso(6, 6)) > 0 Then
                Radio壁複仕様07.Enabled = True
            Else
                Radio壁複仕様07.Enabled = False
            End If
            If Val(SharedState.KabeYoso(7, 6)) > 0 Then
                Radio壁複仕様08.Enabled = True
            Else
                Radio壁複仕様08.Enabled = False
            End If
            If Val(SharedState.KabeYoso(8, 6)) > 0 Then
                Radio壁複仕様09.Enabled = True
            Else
                Radio壁複仕様09.Enabled = False
            End If
            If Val(SharedState.KabeYoso(9, 6)) > 0 Then
                Radio壁複仕様10.Enabled = True
            Else
                Radio壁複仕様10.Enabled = False
            End If
            If Val(SharedState.KabeYoso(10, 6)) > 0 Then
                Radio壁複仕様11.Enabled = True
            Else
                Radio壁複仕様11.Enabled = False
            End If
            If Val(SharedState.KabeYoso(11, 6)) > 0 Then
                Radio壁複仕様12.Enabled = True
            Else
                Radio壁複仕様12.Enabled = False
            End If
            If Val(SharedState.KabeYoso(12, 6)) > 0 Then
                Radio壁複仕様13.Enabled = True
            Else
                Radio壁複仕様13.Enabled = False
            End If
            If Val(SharedState.KabeYoso(13, 6)) > 0 Then
                Radio壁複仕様14.Enabled = True
            Else
                Radio壁複仕様14.Enabled = False
            End If
            If Val(SharedState.KabeYoso(14, 6)) > 0 Then
                Radio壁複仕様15.Enabled = True
            Else
                Radio壁複仕様15.Enabled = False
            End If
            If Val(SharedState.KabeYoso(15, 6)) > 0 Then
                Radio壁複仕様16.Enabled = True
            Else
                Radio壁複仕様16.Enabled = False
            End If
            If Val(SharedState.KabeYoso(16, 6)) > 0 Then
                Radio壁複仕様17.Enabled = True
            Else
                Radio壁複仕様17.Enabled = False
            End If
            If Val(SharedState.KabeYoso(17, 6)) > 0 Then
                Radio壁複仕様18.Enabled = True
            Else
                Radio壁複仕様18.Enabled = False
            End If
            If Val(SharedState.KabeYoso(18, 6)) > 0 Then
                Radio壁複仕様19.Enabled = True
            Else
                Radio壁複仕様19.Enabled = False
            End If
            If Val(SharedState.KabeYoso(19, 6)) > 0 Then
                Radio壁複仕様20.Enabled = True
            Else
                Radio壁複仕様20.Enabled = False
            End If
            '仕様表２
            Radio壁複仕様A.Enabled = False
            ' In the 元初 mode every table-2 radio, A through T, is disabled unconditionally,
            ' whatever KabeYoso holds, so only table-1 entries can be picked here.
            Radio壁複仕様B.Enabled = False
            Radio壁複仕様C.Enabled = False
            Radio壁複仕様D.Enabled = False
            Radio壁複仕様E.Enabled = False
            Radio壁複仕様F.Enabled = False
            Radio壁複仕様G.Enabled = False
            Radio壁複仕様H.Enabled = False
            Radio壁複仕様I.Enabled = False
            Radio壁複仕様J.Enabled = False
            Radio壁複仕様K.Enabled = False
            Radio壁複仕様L.Enabled = False
            Radio壁複仕様M.Enabled = False
            Radio壁複仕様N.Enabled = False
            Radio壁複仕様O.Enabled = False
            Radio壁複仕様P.Enabled = False
            Radio壁複仕様Q.Enabled = False
            Radio壁複仕様R.Enabled = False
            Radio壁複仕様S.Enabled = False
            Radio壁複仕様T.Enabled = False
            ' The number shown in Label壁複元初 picks which table-1 radio to check, 1 mapping to 01
            ' through 20 mapping to 20. Each comparison is a separate If rather than ElseIf, but
            ' because the label holds a single value, at most one of them matches.
            If Val(Label壁複元初.Text) = 1 Then
                Radio壁複仕様01.Checked = True
            End If
            ' This checking step does not consult the Enabled values set above, so a radio whose
            ' KabeYoso row is not positive can still end up checked. A label value outside 1–20,
            ' such as 0 from an empty label or 21, checks nothing and leaves the previous
            ' selection in place.
            If Val(Label壁複元初.Text) = 2 Then
                Radio壁複仕様02.Checked = True
            End If
            If Val(Label壁複元初.Text) = 3 Then
                Radio壁複仕様03.Checked = True
            End If
            If Val(Label壁複元初.Text) = 4 Then
                Radio壁複仕様04.Checked = True
            End If
            If Val(Label壁複元初.Text) = 5 Then
                Radio壁複仕様05.Checked = True
            End If
            If Val(Label壁複元初.Text) = 6 Then
                Radio壁複仕様06.Checked = True
            End If
            If Val(Label壁複元初.Text) = 7 Then
                Radio壁複仕様07.Checked = True
            End If
            If Val(Label壁複元初.Text) = 8 Then
                Radio壁複仕様08.Checked = True
            End If
            If Val(Label壁複元初.Text) = 9 Then
                Radio壁複仕様09.Checked = True
            End If
            If Val(Label壁複元初.Text) = 10 Then
                Radio壁複仕様10.Checked = True
            End If
            If Val(Label壁複元初.Text) = 11 Then
                Radio壁複仕様11.Checked = True
            End If
            If Val(Label壁複元初.Text) = 12 Then
                Radio壁複仕様12.Checked = True
            End If
            If Val(Label壁複元初.Text) = 13 Then
                Radio壁複仕様13.Checked = True
            End If
            If Val(Label壁複元初.Text) = 14 Then
                Radio壁複仕様14.Checked = True
            End If
            If Val(Label壁複元初.Text) = 15 Then
                Radio壁複仕様15.Checked = True
            End If
            If Val(Label壁複元初.Text) = 16 Then
                Radio壁複仕様16.Checked = True
            End If
            If Val(Label壁複元初.Text) = 17 Then
                Radio壁複仕様17.Checked = True
            End If
            If Val(Label壁複元初.Text) = 18 Then
                Radio壁複仕様18.Checked = True
            End If
            If Val(Label壁複元初.Text) = 19 Then
                Radio壁複仕様19.Checked = True
            End If
            If Val(Label壁複元初.Text) = 20 Then
                Radio壁複仕様20.Checked = True
            End If

            '元後
        ElseIf Radio壁複元後.Checked Then
            '仕様表１
            If Val(SharedState.KabeYoso(0, 6)) > 0 Then
                Radio壁複仕様01.Enabled = True
            Else
                Radio壁複仕様01.Enabled = False
            End If
            If Val(SharedState.KabeYoso(1, 6)) > 0 Then
                Radio壁複仕様02.Enabled = True
            Else
                Radio壁複仕様02.Enabled = False
            End If
            If Val(SharedState.KabeYoso(2, 6)) > 0 Then
                Radio壁複仕様03.Enabled = True
            Else
                Radio壁複仕様03.Enabled = False
            End If
            If Val(SharedState.KabeYoso(3, 6)) > 0 Then
                Radio壁複仕様04.Enabled = True
            Else
                Radio壁複仕様04.Enabled = False
            End If
            If Val(SharedState.KabeYoso(4, 6)) > 0 Then
                Radio壁複仕様05.Enabled = True
            Else
                Radio壁複仕様05.Enabled = False
            End If
            If Val(SharedState.KabeYoso(5, 6)) > 0 Then
                Radio壁複仕様06.Enabled = True
            Else
                Radio壁複仕様06.Enabled = False
            End If
            If Val(SharedState.KabeYoso(6, 6)) > 0 Then
                Radio壁複仕様07.Enabled = True
            Else
                Radio壁複仕様07.Enabled = False
            End If
            If Val(SharedState.KabeYoso(7, 6)) > 0 Then
                Radio壁複仕様08.Enabled = True
            Else
                Radio壁複仕様08.Enabled = False
            End If
            If Val(SharedState.KabeYoso(8, 6)) > 0 Then
                Radio壁複仕様09.Enabled = True
            Else
                Radio壁複仕様09.Enabled = False
            End If
            If Val(SharedState.KabeYoso(9, 6)) > 0 Then
                Radio壁複仕様10.Enabled = True
            Else
                Radio壁複仕様10.Enabled = False
            End If
            If Val(SharedState.KabeYoso(10, 6)) > 0 Then
                Radio壁複仕様11.Enabled = True
            Else
                Radio壁複仕様11.Enabled = False
            End If
            If Val(SharedState.KabeYoso(11, 6)) > 0 Then
                Radio壁複仕様12.Enabled = True
            Else
                Radio壁複仕様12.Enabled = False
            End If
            If Val(SharedState.KabeYoso(12, 6)) > 0 Then
                Radio壁複仕様13.Enabled = True
            Else
                Radio壁複仕様13.Enabled = False
            End If
            If Val(SharedState.KabeYoso(13, 6)) > 0 Then
                Radio壁複仕様14.Enabled = True
            Else
                Radio壁複仕様14.Enabled = False
            End If
            If Val(SharedState.KabeYoso(14, 6)) > 0 Then
                Radio壁複仕様15.Enabled = True
            Else
                Radio壁複仕様15.Enabled = False
            End If
            If Val(SharedState.KabeYoso(15, 6)) > 0 Then
                Radio壁複仕様16.Enabled = True
            Else
                Radio壁複仕様16.Enabled = False
            End If
            If Val(SharedState.KabeYoso(16, 6)) > 0 Then
                Radio壁複仕様17.Enabled = True
            Else
                Radio壁複仕様17.Enabled = False
            End If
            If Val(SharedState.KabeYoso(17, 6)) > 0 Then
                Radio壁複仕様18.Enabled = True
            Else
                Radio壁複仕様18.Enabled = False
            End If
            If Val(SharedState.KabeYoso(18, 6)) > 0 Then
                Radio壁複仕様19.Enabled = True
            Else
                Radio壁複仕様19.Enabled = False
            End If
            If Val(SharedState.KabeYoso(19, 6)) > 0 Then
                Radio壁複仕様20.Enabled = True
            Else
                Radio壁複仕様20.Enabled = False
            End If
            '仕様表２
            Radio壁複仕様A.Enabled = False
            ' As in the 元初 branch, table 2 (A–T) is fully disabled while 元後 is the active mode.
            Radio壁複仕様B.Enabled = False
            Radio壁複仕様C.Enabled = False
            Radio壁複仕様D.Enabled = False
            Radio壁複仕様E.Enabled = False
            Radio壁複仕様F.Enabled = False
            Radio壁複仕様G.Enabled = False
            Radio壁複仕様H.Enabled = False
            Radio壁複仕様I.Enabled = False
            Radio壁複仕様J.Enabled = False
            Radio壁複仕様K.Enabled = False
            Radio壁複仕様L.Enabled = False
            Radio壁複仕様M.Enabled = False
            Radio壁複仕様N.Enabled = False
            Radio壁複仕様O.Enabled = False
            Radio壁複仕様P.Enabled = False
            Radio壁複仕様Q.Enabled = False
            Radio壁複仕様R.Enabled = False
            Radio壁複仕様S.Enabled = False
            Radio壁複仕様T.Enabled = False
            ' Label壁複元後 uses the same 1–20 numbering as Label壁複元初. For example, a label reading
            ' "7" checks Radio壁複仕様07, and any value outside that range checks nothing.
            If Val(Label壁複元後.Text) = 1 Then
                Radio壁複仕様01.Checked = True
            End If
            If Val(Label壁複元後.Text) = 2 Then
                Radio壁複仕様02.Checked = True
            End If
            If Val(Label壁複元後.Text) = 3 Then
                Radio壁複仕様03.Checked = True
            End If
            If Val(Label壁複元後.Text) = 4 Then
                Radio壁複仕様04.Checked = True
            End If
            If Val(Label壁複元後.Text) = 5 Then
                Radio壁複仕様05.Checked = True
            End If
            If Val(Label壁複元後.Text) = 6 Then
                Radio壁複仕様06.Checked = True
            End If
            If Val(Label壁複元後.Text) = 7 Then
                Radio壁複仕様07.Checked = True
            End If
            If Val(Label壁複元後.Text) = 8 Then
                Radio壁複仕様08.Checked = True
            End If
            If Val(Label壁複元後.Text) = 9 Then
                Radio壁複仕様09.Checked = True
            End If
            If Val(Label壁複元後.Text) = 10 Then
                Radio壁複仕様10.Checked = True
            End If
            If Val(Label壁複元後.Text) = 11 Then
                Radio壁複仕様11.Checked = True
            End If
            If Val(Label壁複元後.Text) = 12 Then
                Radio壁複仕様12.Checked = True
            End If
            If Val(Label壁複元後.Text) = 13 Then
                Radio壁複仕様13.Checked = True
            End If
            If Val(Label壁複元後.Text) = 14 Then
                Radio壁複仕様14.Checked = True
            End If
            If Val(Label壁複元後.Text) = 15 Then
                Radio壁複仕様15.Checked = True
            End If
            If Val(Label壁複元後.Text) = 16 Then
                Radio壁複仕様16.Checked = True
            End If
            If Val(Label壁複元後.Text) = 17 Then
                Radio壁複仕様17.Checked = True
            End If
            If Val(Label壁複元後.Text) = 18 Then
                Radio壁複仕様18.Checked = True
            End If
            If Val(Label壁複元後.Text) = 19 Then
                Radio壁複仕様19.Checked = True
            End If
            If Val(Label壁複元後.Text) = 20 Then
                Radio壁複仕様20.Checked = True
            End If

            '先初
        ElseIf Radio壁複先初.Checked Then
            '仕様表１
            Radio壁複仕様01.Enabled = False
            ' In the 先初 mode the table roles swap: all twenty table-1 radios, 01 included, are
            ' disabled without looking at KabeYoso.
            Radio壁複仕様02.Enabled = False
            Radio壁複仕様03.Enabled = False
            Radio壁複仕様04.Enabled = False
            Radio壁複仕様05.Enabled = False
            Radio壁複仕様06.Enabled = False
            Radio壁複仕様07.Enabled = False
            Radio壁複仕様08.Enabled = False
            Radio壁複仕様09.Enabled = False
            Radio壁複仕様10.Enabled = False
            Radio壁複仕様11.Enabled = False
            Radio壁複仕様12.Enabled = False
            Radio壁複仕様13.Enabled = False
            Radio壁複仕様14.Enabled = False
            Radio壁複仕様15.Enabled = False
            Radio壁複仕様16.Enabled = False
            Radio壁複仕様17.Enabled = False
            Radio壁複仕様18.Enabled = False
            Radio壁複仕様19.Enabled = False
            Radio壁複仕様20.Enabled = False
            '仕様表２
            Radio壁複仕様A.Enabled = True
            ' Every table-2 radio, A included, is enabled unconditionally here. There is no
            ' per-row availability test like the one used for table 1.
            Radio壁複仕様B.Enabled = True
            Radio壁複仕様C.Enabled = True
            Radio壁複仕様D.Enabled = True
            Radio壁複仕様E.Enabled = True
            Radio壁複仕様F.Enabled = True
            Radio壁複仕様G.Enabled = True
            Radio壁複仕様H.Enabled = True
            Radio壁複仕様I.Enabled = True
            Radio壁複仕様J.Enabled = True
            Radio壁複仕様K.Enabled = True
            Radio壁複仕様L.Enabled = True
            Radio壁複仕様M.Enabled = True
            Radio壁複仕様N.Enabled = True
            Radio壁複仕様O.Enabled = True
            Radio壁複仕様P.Enabled = True
            Radio壁複仕様Q.Enabled = True
            Radio壁複仕様R.Enabled = True
            Radio壁複仕様S.Enabled = True
            Radio壁複仕様T.Enabled = True
            ' Label231 numbers table-2 entries after the twenty table-1 entries, so 21 maps to A,
            ' 22 to B, and so on through 40 to T. A reading of 1–20, 0 or anything above 40 checks
            ' none of A–T.
            If Val(Label231.Text) = 21 Then
                Radio壁複仕様A.Checked = True
            End If
            If Val(Label231.Text) = 22 Then
                Radio壁複仕様B.Checked = True
            End If
            If Val(Label231.Text) = 23 Then
                Radio壁複仕様C.Checked = True
            End If
            If Val(Label231.Text) = 24 Then
                Radio壁複仕様D.Checked = True
            End If
            If Val(Label231.Text) = 25 Then
                Radio壁複仕様E.Checked = True
            End If
            If Val(Label231.Text) = 26 Then
                Radio壁複仕様F.Checked = True
            End If
            If Val(Label231.Text) = 27 Then
                Radio壁複仕様G.Checked = True
            End If
            If Val(Label231.Text) = 28 Then
                Radio壁複仕様H.Checked = True
            End If
            If Val(Label231.Text) = 29 Then
                Radio壁複仕様I.Checked = True
            End If
            If Val(Label231.Text) = 30 Then
                Radio壁複仕様J.Checked = True
            End If
            If Val(Label231.Text) = 31 Then
                Radio壁複仕様K.Checked = True
            End If
            If Val(Label231.Text) = 32 Then
                Radio壁複仕様L.Checked = True
            End If
            If Val(Label231.Text) = 33 Then
                Radio壁複仕様M.Checked = True
            End If
            If Val(Label231.Text) = 34 Then
                Radio壁複仕様N.Checked = True
            End If
            If Val(Label231.Text) = 35 Then
                Radio壁複仕様O.Checked = True
            End If
            If Val(Label231.Text) = 36 Then
                Radio壁複仕様P.Checked = True
            End If
            If Val(Label231.Text) = 37 Then
                Radio壁複仕様Q.Checked = True
            End If
            If Val(Label231.Text) = 38 Then
                Radio壁複仕様R.Checked = True
            End If
            If Val(Label231.Text) = 39 Then
                Radio壁複仕様S.Checked = True
            End If
            ' Worked case: Label231 reading "25" matches only the E test (25 - 20 = 5, the fifth
            ' letter), so Radio壁複仕様E is checked.
            If Val(Label231.Text) = 40 Then
                Radio壁複仕様T.Checked = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Maps the four report radios to report numbers 1–4 in SharedState.HokokusyoBango and adjusts
    ''' the related field layout. It then recomputes results through EvaluateWallRatios or
    ''' ComputeSeismicJudgements. If no report radio is checked, HokokusyoBango and the layout stay
    ''' as they were, but the recalculation block at the end still runs.
    ''' </summary>
    Private Sub ReportRadio_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        '報告書１

        If ReportRadio1.Checked Then
            ' Report 1 keeps GroupBox50 usable and hides GroupBox51 and Label172. It restores
            ' Text設計資格 to full width, aligned with ProjectNameTextBox2, and wipes the four
            ' consultant boxes.
            SharedState.HokokusyoBango = 1
            GroupBox50.Enabled = True
            GroupBox51.Visible = False
            Label172.Visible = False
            ' Width 345 together with the left edge of ProjectNameTextBox2 is the wide layout
            ' shared by reports 1–3. Report 4 narrows the box instead, so these two lines undo
            ' that change when the user switches away from report 4.
            Text設計資格.Width = 345
            Text設計資格.Left = ProjectNameTextBox2.Left
            TextCylatixConsultant1.Text = ""
            TextCylatixConsultant2.Text = ""
            TextCylatixConsultant3.Text = ""
            TextCylatixConsultant4.Text = ""

            '報告書２
        ElseIf ReportRadio2.Checked Then
            ' Report 2 is the only choice that erases the designer details (postal code, both
            ' address lines, registration, project names, qualification, name and phone).
            ' Switching back to another report does not restore them.
            SharedState.HokokusyoBango = 2
            Text設計郵便.Text = ""
            Text設計住所１.Text = ""
            Text設計住所２.Text = ""
            Text設計事登録.Text = ""
            ProjectNameTextBox1.Text = ""
            ProjectNameTextBox2.Text = ""
            Text設計資格.Text = ""
            Text設計氏名.Text = ""
            Text設計電話.Text = ""
            Text設計資格.Width = 345
            Text設計資格.Left = ProjectNameTextBox2.Left
            TextCylatixConsultant1.Text = ""
            TextCylatixConsultant2.Text = ""
            TextCylatixConsultant3.Text = ""
            TextCylatixConsultant4.Text = ""
            ' Report 2 also disables GroupBox50, so the just-cleared fields inside it cannot be
            ' edited until another report is chosen.
            GroupBox50.Enabled = False
            GroupBox51.Visible = False
            Label172.Visible = False

            '報告書３
        ElseIf ReportFormRadio.Checked Then
            ' Report 3 leaves the form in the same state as report 1; only the stored report
            ' number differs.
            SharedState.HokokusyoBango = 3
            GroupBox50.Enabled = True
            GroupBox51.Visible = False
            Label172.Visible = False
            Text設計資格.Width = 345
            Text設計資格.Left = ProjectNameTextBox2.Left
            TextCylatixConsultant1.Text = ""
            TextCylatixConsultant2.Text = ""
            TextCylatixConsultant3.Text = ""
            TextCylatixConsultant4.Text = ""
            '報告書４
        ElseIf ReportRadio4.Checked Then
            ' Report 4 is the only branch that shows GroupBox51 and Label172. It is also the only
            ' branch that leaves the four consultant boxes untouched, so their text survives this
            ' choice.
            SharedState.HokokusyoBango = 4
            GroupBox50.Enabled = True
            GroupBox51.Visible = True
            Label172.Visible = True
            ' Text設計資格 shrinks to width 193 at a fixed left position of 262, rather than following
            ' ProjectNameTextBox2, which makes room alongside the controls shown above.
            Text設計資格.Width = 193
            Text設計資格.Left = 262
        End If
        ' The wait cursor is set before the calculation and put back to Default afterwards. There
        ' is no Try/Finally, so an exception from either calculation call skips both the cursor
        ' reset and the clearing of _isCalculating.
        Cursor.Current = Cursors.WaitCursor

        ' _isCalculating is True only while the recalculation below runs, and it is set even when
        ' LineCount is 0 and nothing is computed.
        _isCalculating = True
        ' When SharedState.LineCount is 0, both calculation routines are skipped and only the
        ' report number and layout change.
        If SharedState.LineCount <> 0 Then
            ' A TaiShindan value of exactly 1 selects EvaluateWallRatios. Any other value,
            ' including 0, falls through to ComputeSeismicJudgements.
            If SharedState.TaiShindan = 1 Then
                EvaluateWallRatios()
            Else
                ComputeSeismicJudgements()
            End If
        End If
        ' Cleared after the chosen calculation returns, before the cursor is restored.
        _isCalculating = False
        Cursor.Current = Cursors.Default

    End Sub
End Class
End Namespace
