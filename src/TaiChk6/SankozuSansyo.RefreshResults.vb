' Handles check changes on the three floor radio buttons and redraws the results for the chosen
' floor. The checked button is highlighted with the Popup flat style, and events from a button
' being unchecked stop early. When SetugoKekkaHyoji is 1, labels are filled with that floor's wall
' and column ratios and corner counts, each graded OK, チェック, 注意 or NG. Otherwise the floor number
' goes into _currentIndex and PopulateListView rebuilds the list.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class SankozuSansyo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' All three styles are reset on every event, before any early exit, so at most the checked
    ''' button keeps Popup.
    ''' </summary>
    Private Sub RefreshResults(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Radio１階.CheckedChanged, Radio２階.CheckedChanged, Radio３階.CheckedChanged
        Radio１階.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio２階.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio３階.FlatStyle = Windows.Forms.FlatStyle.Standard

        ' sender is late-bound, so it must carry Tag 0, 1 or 2 for floors 1 to 3. Any other
        ' value skips highlighting but still runs the rest.
        Select Case sender.Tag
            Case 0
                ' Each case stops here for the button losing its check, so labels are not rebuilt
                ' for the floor being left.
                If Radio１階.Checked = False Then Exit Sub
                Radio１階.FlatStyle = Windows.Forms.FlatStyle.Popup
            Case 1
                If Radio２階.Checked = False Then Exit Sub
                Radio２階.FlatStyle = Windows.Forms.FlatStyle.Popup
            Case 2
                If Radio３階.Checked = False Then Exit Sub
                Radio３階.FlatStyle = Windows.Forms.FlatStyle.Popup
        End Select

        ' Any value other than 1 takes the list view branch at the end instead of the labels.
        If SetugoKekkaHyoji = 1 Then
            ' Floor 1 gets the 定数.SANSHO text for all three ratios and blank grades.
            If sender.Tag = 0 Then
                LabelＸ直下率.Text = 定数.SANSHO
                LabelＹ直下率.Text = 定数.SANSHO
                LabelＸ直下率判定.Text = ""
                LabelＹ直下率判定.Text = ""

                Label柱直下率.Text = 定数.SANSHO
                Label柱直下率判定.Text = ""
            Else

                ' The ratio arrays are indexed by Tag directly, unlike the corner counts below.
                LabelＸ直下率.Text = Format(TyokaKabeRituX(sender.Tag), 定数.SANSYOU)
                LabelＹ直下率.Text = Format(TyokaKabeRituY(sender.Tag), 定数.SANSYOU)
                ' Thresholds are inclusive and checked from high to low. For example, 0.6 gives
                ' OK, 0.55 gives チェック, 0.45 gives 注意 and 0.39 gives NG.
                If (TyokaKabeRituX(sender.Tag) >= 0.6) Then
                    LabelＸ直下率判定.Text = 定数.OK
                ElseIf (TyokaKabeRituX(sender.Tag) >= 0.5) Then
                    LabelＸ直下率判定.Text = 定数.チェック
                ElseIf (TyokaKabeRituX(sender.Tag) >= 0.4) Then
                    LabelＸ直下率判定.Text = 定数.注意
                Else
                    LabelＸ直下率判定.Text = 定数.NG
                End If

                If (TyokaKabeRituY(sender.Tag) >= 0.6) Then
                    LabelＹ直下率判定.Text = 定数.OK
                ElseIf (TyokaKabeRituY(sender.Tag) >= 0.5) Then
                    LabelＹ直下率判定.Text = 定数.チェック
                ElseIf (TyokaKabeRituY(sender.Tag) >= 0.4) Then
                    LabelＹ直下率判定.Text = 定数.注意
                Else
                    LabelＹ直下率判定.Text = 定数.NG
                End If

                ' When TaiShindanKOHO is 3, the column ratio is never graded, even on floors 2 and
                ' 3.
                If TaiShindanKOHO = 3 Then
                    Label柱直下率.Text = 定数.SANSHO
                    Label柱直下率判定.Text = ""
                Else
                    Label柱直下率.Text = Format(TyokaHasiraRitu(sender.Tag), 定数.SANSYOU)
                    If (TyokaHasiraRitu(sender.Tag) >= 0.6) Then
                        Label柱直下率判定.Text = 定数.OK
                    ElseIf (TyokaHasiraRitu(sender.Tag) >= 0.5) Then
                        Label柱直下率判定.Text = 定数.チェック
                    ElseIf (TyokaHasiraRitu(sender.Tag) >= 0.4) Then
                        Label柱直下率判定.Text = 定数.注意
                    Else
                        Label柱直下率判定.Text = 定数.NG
                    End If
                End If

            End If

            ' The corner-count arrays are indexed by floor number (Tag + 1), not by Tag.
            Label隅両率.Text = SumiKadoKasyo0(sender.Tag + 1)
            Label隅片率.Text = SumiKadoKasyo1(sender.Tag + 1)

            ' The count of 0 gives OK, 1 gives チェック, 2 gives 注意, and 3 or more gives NG.
            If (SumiKadoKasyo0(sender.Tag + 1) = 0) Then
                Label隅両率判定.Text = 定数.OK
            ElseIf (SumiKadoKasyo0(sender.Tag + 1) = 1) Then
                Label隅両率判定.Text = 定数.チェック
            ElseIf (SumiKadoKasyo0(sender.Tag + 1) = 2) Then
                Label隅両率判定.Text = 定数.注意
            Else
                Label隅両率判定.Text = 定数.NG
            End If

            ' This scale is looser than the one above. 1 or 2 gives チェック, 3 gives 注意 and 4 or more
            ' gives NG.
            If (SumiKadoKasyo1(sender.Tag + 1) = 0) Then
                Label隅片率判定.Text = 定数.OK
            ElseIf (SumiKadoKasyo1(sender.Tag + 1) <= 2) Then
                Label隅片率判定.Text = 定数.チェック
            ElseIf (SumiKadoKasyo1(sender.Tag + 1) = 3) Then
                Label隅片率判定.Text = 定数.注意
            Else
                Label隅片率判定.Text = 定数.NG
            End If

        Else
            ' The value stored here is the floor number 1 to 3, set before PopulateListView runs.
            _currentIndex = sender.Tag + 1
            PopulateListView()
        End If

    End Sub


End Class
End Namespace
