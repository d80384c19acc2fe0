' Handles the buttons on the maincad storey-height panel: saving and recalling per-storey height
' defaults, deriving N correction values from beam storey heights, and deriving beam spans.
' Whichever of Radio平家建, Radio２階建 or Radio３階建 is checked decides which text boxes are read or
' written and which slots of the shared SharedState.KankyoSettei array are used. Saving writes the
' panel values into slots 325 to 354 and then writes the whole array to the settings file.
' Recalling reads only the in-memory array, so it shows saved values only after a save in this
' session or after something else has filled the array.
Imports System.IO
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Validates the panel for the checked storey option, copies the values into KankyoSettei and
    ''' then rewrites the settings file; any failed check exits before anything is stored.
    ''' </summary>
    Private Sub SaveStoreyHeightDefaults(sender As Object, e As EventArgs) Handles Button階高登録.Click
        Dim ans As DialogResult
        ' Only a Yes answer continues; No leaves both the array and the file unchanged.
        ans = MessageBox.Show(Messages.KaidanMsg(), Messages.CaptionKaidanMsg(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
        If ans = Windows.Forms.DialogResult.Yes Then
            If Radio平家建.Checked = True Then
                ' Val returns 0 for blank or non-numeric text, so an empty box is caught here.
                ' VB's Or does not short-circuit, so every box is evaluated.
                If Val(StoryHeightFirstFloorTextBox.Text) = 0 Or Val(BeamStoryHeightFirstFloorTextBox.Text) = 0 Or Val(NCorrectionFirstFloorTextBox.Text) = 0 Or Val(BeamSpanFirstFloorTextBox.Text) = 0 Then
                    MessageBox.Show(Messages.KaidanMsg2(), Messages.CaptionKaidanMsg2(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
                ' Heights and spans must lie within 2 to 4 inclusive (1.9 is rejected, 4.0 is
                ' accepted); the N correction box is left out of both range checks.
                If Val(StoryHeightFirstFloorTextBox.Text) < 2 Or Val(BeamStoryHeightFirstFloorTextBox.Text) < 2 Or Val(BeamSpanFirstFloorTextBox.Text) < 2 Then
                    MessageBox.Show(Messages.KaidanMsg4(), Messages.CaptionKaidanMsg2(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
                If Val(StoryHeightFirstFloorTextBox.Text) > 4 Or Val(BeamStoryHeightFirstFloorTextBox.Text) > 4 Or Val(BeamSpanFirstFloorTextBox.Text) > 4 Then
                    MessageBox.Show(Messages.KaidanMsg5(), Messages.CaptionKaidanMsg2(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If

                ' Slots 325 to 328 hold storey height, beam storey height, N correction and beam
                ' span for this option, in that order. The load method reads them back in the same
                ' order.
                SharedState.KankyoSettei(325) = Val(StoryHeightFirstFloorTextBox.Text)
                SharedState.KankyoSettei(326) = Val(BeamStoryHeightFirstFloorTextBox.Text)
                SharedState.KankyoSettei(327) = Val(NCorrectionFirstFloorTextBox.Text)
                SharedState.KankyoSettei(328) = Val(BeamSpanFirstFloorTextBox.Text)
            ElseIf Radio２階建.Checked = True Then
                If Val(StoryHeightFirstFloorTextBox.Text) = 0 Or Val(BeamStoryHeightFirstFloorTextBox.Text) = 0 Or Val(NCorrectionFirstFloorTextBox.Text) = 0 Or Val(BeamSpanFirstFloorTextBox.Text) = 0 _
                    Or Val(StoryHeightSecondFloorTextBox.Text) = 0 Or Val(BeamStoryHeightSecondFloorTextBox.Text) = 0 Or Val(NCorrectionSecondFloorTextBox.Text) = 0 Or Val(BeamSpanSecondFloorTextBox.Text) = 0 Then
                    MessageBox.Show(Messages.KaidanMsg2(), Messages.CaptionKaidanMsg2(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
                If Val(StoryHeightFirstFloorTextBox.Text) < 2 Or Val(BeamStoryHeightFirstFloorTextBox.Text) < 2 Or Val(BeamSpanFirstFloorTextBox.Text) < 2 _
                        Or Val(StoryHeightSecondFloorTextBox.Text) < 2 Or Val(BeamStoryHeightSecondFloorTextBox.Text) < 2 Or Val(BeamSpanSecondFloorTextBox.Text) < 2 Then
                    MessageBox.Show(Messages.KaidanMsg4(), Messages.CaptionKaidanMsg2(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
                If Val(StoryHeightFirstFloorTextBox.Text) > 4 Or Val(BeamStoryHeightFirstFloorTextBox.Text) > 4 Or Val(BeamSpanFirstFloorTextBox.Text) > 4 _
                        Or Val(StoryHeightSecondFloorTextBox.Text) > 4 Or Val(BeamStoryHeightSecondFloorTextBox.Text) > 4 Or Val(BeamSpanSecondFloorTextBox.Text) > 4 Then
                    MessageBox.Show(Messages.KaidanMsg5(), Messages.CaptionKaidanMsg2(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If

                ' Slots 329 to 336 repeat the four-value layout once per floor: first floor in 329
                ' to 332, second floor in 333 to 336.
                SharedState.KankyoSettei(329) = Val(StoryHeightFirstFloorTextBox.Text)
                SharedState.KankyoSettei(330) = Val(BeamStoryHeightFirstFloorTextBox.Text)
                SharedState.KankyoSettei(331) = Val(NCorrectionFirstFloorTextBox.Text)
                SharedState.KankyoSettei(332) = Val(BeamSpanFirstFloorTextBox.Text)
                SharedState.KankyoSettei(333) = Val(StoryHeightSecondFloorTextBox.Text)
                SharedState.KankyoSettei(334) = Val(BeamStoryHeightSecondFloorTextBox.Text)
                SharedState.KankyoSettei(335) = Val(NCorrectionSecondFloorTextBox.Text)
                SharedState.KankyoSettei(336) = Val(BeamSpanSecondFloorTextBox.Text)

            ElseIf Radio３階建.Checked = True Then
                ' For this option the third floor has no N correction box in the check; Text横架３階
                ' supplies the third-floor span.
                If Val(StoryHeightFirstFloorTextBox.Text) = 0 Or Val(BeamStoryHeightFirstFloorTextBox.Text) = 0 Or Val(NCorrectionFirstFloorTextBox.Text) = 0 Or Val(BeamSpanFirstFloorTextBox.Text) = 0 _
                    Or Val(StoryHeightSecondFloorTextBox.Text) = 0 Or Val(BeamStoryHeightSecondFloorTextBox.Text) = 0 Or Val(NCorrectionSecondFloorTextBox.Text) = 0 Or Val(BeamSpanSecondFloorTextBox.Text) = 0 _
                    Or Val(StoryHeightThirdFloorTextBox.Text) = 0 Or Val(BeamStoryHeightThirdFloorTextBox.Text) = 0 Or Val(Text横架３階.Text) = 0 Then
                    MessageBox.Show(Messages.KaidanMsg2(), Messages.CaptionKaidanMsg2(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If


                If Val(StoryHeightFirstFloorTextBox.Text) < 2 Or Val(BeamStoryHeightFirstFloorTextBox.Text) < 2 Or Val(BeamSpanFirstFloorTextBox.Text) < 2 _
                        Or Val(StoryHeightSecondFloorTextBox.Text) < 2 Or Val(BeamSpanSecondFloorTextBox.Text) < 2 Or Val(BeamStoryHeightSecondFloorTextBox.Text) < 2 _
                        Or Val(StoryHeightThirdFloorTextBox.Text) < 2 Or Val(BeamStoryHeightThirdFloorTextBox.Text) < 2 Or Val(Text横架３階.Text) < 2 Then
                    MessageBox.Show(Messages.KaidanMsg4(), Messages.CaptionKaidanMsg2(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If

                If Val(StoryHeightFirstFloorTextBox.Text) > 4 Or Val(BeamStoryHeightFirstFloorTextBox.Text) > 4 Or Val(BeamSpanFirstFloorTextBox.Text) > 4 _
                        Or Val(StoryHeightSecondFloorTextBox.Text) > 4 Or Val(BeamSpanSecondFloorTextBox.Text) > 4 Or Val(BeamStoryHeightSecondFloorTextBox.Text) > 4 _
                        Or Val(StoryHeightThirdFloorTextBox.Text) > 4 Or Val(BeamStoryHeightThirdFloorTextBox.Text) > 4 Or Val(Text横架３階.Text) > 4 Then
                    MessageBox.Show(Messages.KaidanMsg5(), Messages.CaptionKaidanMsg2(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If

                SharedState.KankyoSettei(337) = Val(StoryHeightFirstFloorTextBox.Text)
                SharedState.KankyoSettei(338) = Val(BeamStoryHeightFirstFloorTextBox.Text)
                ' Slots 339, 343 and 347 take Messages.StrNullChar() in place of the N correction
                ' values. The load method skips these slots, so this option never restores N
                ' correction boxes.
                SharedState.KankyoSettei(339) = Messages.StrNullChar()
                SharedState.KankyoSettei(340) = Val(BeamSpanFirstFloorTextBox.Text)
                SharedState.KankyoSettei(341) = Val(StoryHeightSecondFloorTextBox.Text)
                SharedState.KankyoSettei(342) = Val(BeamStoryHeightSecondFloorTextBox.Text)
                SharedState.KankyoSettei(343) = Messages.StrNullChar()
                SharedState.KankyoSettei(344) = Val(BeamSpanSecondFloorTextBox.Text)
                SharedState.KankyoSettei(345) = Val(StoryHeightThirdFloorTextBox.Text)
                SharedState.KankyoSettei(346) = Val(BeamStoryHeightThirdFloorTextBox.Text)
                SharedState.KankyoSettei(347) = Messages.StrNullChar()
                SharedState.KankyoSettei(348) = Val(Text横架３階.Text)
            End If
            ' Joint rank texts are stored as typed, with no validation. They are stored whichever
            ' radio is checked, and also when none is checked, in which case every storey check
            ' above is skipped.
            SharedState.KankyoSettei(350) = JointRank1TextBox.Text
            SharedState.KankyoSettei(351) = JointRank21TextBox.Text
            SharedState.KankyoSettei(352) = JointRank2TextBox.Text
            SharedState.KankyoSettei(353) = JointRank3TextBox.Text
            SharedState.KankyoSettei(354) = JointRank4TextBox.Text

            Dim Fno1 As Integer
            Dim Fstr As String

            ' The old file is deleted first because FileOpen in Binary mode does not truncate.
            ' Writing over a longer existing file would otherwise leave its old tail behind the
            ' new data.
            Fstr = SharedState.KihonFolder & Messages.EnvironmentSettingFN()
            If Dir(Fstr) <> "" Then
                ' FozonHenkoChk2 only chooses between File.Delete and VB's Kill; either way the
                ' existing file is removed.
                If SharedState.FozonHenkoChk2 = True Then
                    File.Delete(Fstr)
                Else
                    Kill(Fstr)
                End If
            End If
            Fno1 = FreeFile()
            FileOpen(Fno1, Fstr, OpenMode.Binary, OpenAccess.Write)
            ' FilePut writes the entire KankyoSettei array, so every slot is saved, not only the
            ' ones this panel touches.
            FilePut(Fno1, SharedState.KankyoSettei)
            FileClose(Fno1)
        End If
    End Sub

    ''' <summary>
    ''' Fills the panel from KankyoSettei for the checked storey option. It reads the in-memory
    ''' array and does not read the file.
    ''' </summary>
    Private Sub LoadStoreyHeightDefaults(sender As Object, e As EventArgs) Handles Button階高登録呼出.Click
        If Radio平家建.Checked = True Then
            ' A zero in the first slot of the group is treated as nothing saved yet. The save
            ' method never stores zero there, so zero can only mean the slot was never filled.
            If Val(SharedState.KankyoSettei(325)) = 0 Then
                MessageBox.Show(Messages.KaidanMsg3(), Messages.CaptionKaidanMsg3(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
            StoryHeightFirstFloorTextBox.Text = Format(Val(SharedState.KankyoSettei(325)), Messages.FormatKV1())
            BeamStoryHeightFirstFloorTextBox.Text = Format(Val(SharedState.KankyoSettei(326)), Messages.FormatKV1())
            NCorrectionFirstFloorTextBox.Text = Format(Val(SharedState.KankyoSettei(327)), Messages.FormatNTi())
            BeamSpanFirstFloorTextBox.Text = Format(Val(SharedState.KankyoSettei(328)), Messages.FormatKV1())
        ElseIf Radio２階建.Checked = True Then
            If Val(SharedState.KankyoSettei(329)) = 0 Then
                MessageBox.Show(Messages.KaidanMsg3(), Messages.CaptionKaidanMsg3(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
            StoryHeightFirstFloorTextBox.Text = Format(Val(SharedState.KankyoSettei(329)), Messages.FormatKV1())
            BeamStoryHeightFirstFloorTextBox.Text = Format(Val(SharedState.KankyoSettei(330)), Messages.FormatKV1())
            NCorrectionFirstFloorTextBox.Text = Format(Val(SharedState.KankyoSettei(331)), Messages.FormatNTi())
            BeamSpanFirstFloorTextBox.Text = Format(Val(SharedState.KankyoSettei(332)), Messages.FormatKV1())
            StoryHeightSecondFloorTextBox.Text = Format(Val(SharedState.KankyoSettei(333)), Messages.FormatKV1())
            BeamStoryHeightSecondFloorTextBox.Text = Format(Val(SharedState.KankyoSettei(334)), Messages.FormatKV1())
            NCorrectionSecondFloorTextBox.Text = Format(Val(SharedState.KankyoSettei(335)), Messages.FormatNTi())
            BeamSpanSecondFloorTextBox.Text = Format(Val(SharedState.KankyoSettei(336)), Messages.FormatKV1())
        ElseIf Radio３階建.Checked = True Then
            If Val(SharedState.KankyoSettei(337)) = 0 Then
                MessageBox.Show(Messages.KaidanMsg3(), Messages.CaptionKaidanMsg3(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
            StoryHeightFirstFloorTextBox.Text = Format(Val(SharedState.KankyoSettei(337)), Messages.FormatKV1())
            BeamStoryHeightFirstFloorTextBox.Text = Format(Val(SharedState.KankyoSettei(338)), Messages.FormatKV1())
            ' Slot 339 is skipped here, matching the save method, so the N correction boxes keep
            ' their current text.
            BeamSpanFirstFloorTextBox.Text = Format(Val(SharedState.KankyoSettei(340)), Messages.FormatKV1())
            StoryHeightSecondFloorTextBox.Text = Format(Val(SharedState.KankyoSettei(341)), Messages.FormatKV1())
            BeamStoryHeightSecondFloorTextBox.Text = Format(Val(SharedState.KankyoSettei(342)), Messages.FormatKV1())
            BeamSpanSecondFloorTextBox.Text = Format(Val(SharedState.KankyoSettei(344)), Messages.FormatKV1())
            StoryHeightThirdFloorTextBox.Text = Format(Val(SharedState.KankyoSettei(345)), Messages.FormatKV1())
            BeamStoryHeightThirdFloorTextBox.Text = Format(Val(SharedState.KankyoSettei(346)), Messages.FormatKV1())
            Text横架３階.Text = Format(Val(SharedState.KankyoSettei(348)), Messages.FormatKV1())
        End If

        ' Reached after any branch that did not exit, including when no radio is checked. The five
        ' joint rank slots are shown in the text boxes and also copied as numbers into 接合部KN(1) to
        ' 接合部KN(5), so slot 350 maps to index 1.
        JointRank1TextBox.Text = Format(Val(SharedState.KankyoSettei(350)), Messages.FormatLN())
        JointRank21TextBox.Text = Format(Val(SharedState.KankyoSettei(351)), Messages.FormatLN())
        JointRank2TextBox.Text = Format(Val(SharedState.KankyoSettei(352)), Messages.FormatLN())
        JointRank3TextBox.Text = Format(Val(SharedState.KankyoSettei(353)), Messages.FormatLN())
        JointRank4TextBox.Text = Format(Val(SharedState.KankyoSettei(354)), Messages.FormatLN())
        SharedState.接合部KN(1) = Val(SharedState.KankyoSettei(350))
        SharedState.接合部KN(2) = Val(SharedState.KankyoSettei(351))
        SharedState.接合部KN(3) = Val(SharedState.KankyoSettei(352))
        SharedState.接合部KN(4) = Val(SharedState.KankyoSettei(353))
        SharedState.接合部KN(5) = Val(SharedState.KankyoSettei(354))
    End Sub

    ''' <summary>
    ''' Sets 構造Ｎ値 from the beam storey heights and shows the results in the N correction boxes. GoTo
    ''' labels separate the fixed-value path, which skips computation, from the computing block.
    ''' </summary>
    Private Sub UpdateStructuralNValues(sender As Object, e As EventArgs) Handles NValueCorrectionButton.Click
        ' The second-floor box is checked even under Radio平家建. A blank box reads as 0 and passes
        ' this check, and no lower bound is enforced here.
        If Val(BeamStoryHeightFirstFloorTextBox.Text) > 4 Or Val(BeamStoryHeightSecondFloorTextBox.Text) > 4 Then
            MessageBox.Show(Messages.KaidanMsg11(), Messages.CaptionKaidanMsg2(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        If Radio平家建.Checked = True Then
            ' Up to 3.2 the value is fixed at 1.0 and a message is shown. The jump then skips the
            ' computing block and goes straight to display.
            If Val(BeamStoryHeightFirstFloorTextBox.Text) <= 3.2 Then
                MessageBox.Show(Messages.KaidanMsg6(), Messages.CaptionKaidanMsg2(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                SharedState.構造Ｎ値(1) = 1.0
                GoTo KN２階建以上
            Else
                GoTo KN平家建
            End If
        ElseIf Radio２階建.Checked = True Then
            ' Both floors must be at most 3.2 to take the fixed path. If either floor exceeds 3.2,
            ' the computing block runs and retests each floor against its own 3.2 threshold.
            If Val(BeamStoryHeightFirstFloorTextBox.Text) <= 3.2 And Val(BeamStoryHeightSecondFloorTextBox.Text) <= 3.2 Then
                MessageBox.Show(Messages.KaidanMsg7(), Messages.CaptionKaidanMsg2(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                SharedState.構造Ｎ値(1) = 1.0
                SharedState.構造Ｎ値(2) = 1.0
                GoTo KN２階建以上
            Else
                GoTo KN平家建
            End If
        Else
            ' Radio３階建, or no selection, jumps straight to the display label, which has no branch
            ' for it, so no value or box changes.
            GoTo KN２階建以上
        End If
KN平家建:
        If Radio平家建.Checked = True Then
            If Val(BeamStoryHeightFirstFloorTextBox.Text) <= 3.2 Then
                SharedState.構造Ｎ値(1) = 1.0
            Else
                ' Truncates height divided by 2.7 to two decimals. For example, 3.5 gives 350 /
                ' 2.7 = 129.63, which Fix cuts to 129, so the value is 1.29; 4.0 gives 1.48. Just
                ' above the threshold, 3.21 already gives 1.18, so the value jumps from 1.0.
                SharedState.構造Ｎ値(1) = Fix(Val(BeamStoryHeightFirstFloorTextBox.Text) * 100 / 2.7) / 100
            End If
        ElseIf Radio２階建.Checked = True Then
            If Val(BeamStoryHeightFirstFloorTextBox.Text) <= 3.2 Then
                SharedState.構造Ｎ値(1) = 1.0
            Else
                SharedState.構造Ｎ値(1) = Fix(Val(BeamStoryHeightFirstFloorTextBox.Text) * 100 / 2.7) / 100
            End If

            If Val(BeamStoryHeightSecondFloorTextBox.Text) <= 3.2 Then
                SharedState.構造Ｎ値(2) = 1.0
            Else
                SharedState.構造Ｎ値(2) = Fix(Val(BeamStoryHeightSecondFloorTextBox.Text) * 100 / 2.7) / 100
            End If

        End If

' Reached either by a jump or by falling through after computation; it shows 構造Ｎ値 in the format
' given by FormatNTi.
KN２階建以上:
        If Radio平家建.Checked = True Then
            NCorrectionFirstFloorTextBox.Text = Format(SharedState.構造Ｎ値(1), Messages.FormatNTi())
        ElseIf Radio２階建.Checked = True Then
            NCorrectionFirstFloorTextBox.Text = Format(SharedState.構造Ｎ値(1), Messages.FormatNTi())
            NCorrectionSecondFloorTextBox.Text = Format(SharedState.構造Ｎ値(2), Messages.FormatNTi())
        End If
    End Sub

    ''' <summary>
    ''' Derives each beam span box from its beam storey height box by subtracting a fixed amount,
    ''' after a range check and an information message.
    ''' </summary>
    Private Sub UpdateHorizontalFrameHeights(sender As Object, e As EventArgs) Handles Button横架材間計算.Click
        ' Not binds tighter than And, and And tighter than Or, so the second-floor range is tested
        ' only when Radio平家建 is not checked. The first floor is always tested; the third-floor box
        ' is never tested.
        If Val(BeamStoryHeightFirstFloorTextBox.Text) < 2 Or Val(BeamStoryHeightFirstFloorTextBox.Text) > 4 _
                Or Not Radio平家建.Checked And (Val(BeamStoryHeightSecondFloorTextBox.Text) < 2 Or Val(BeamStoryHeightSecondFloorTextBox.Text) > 4) Then
            MessageBox.Show(Messages.KaidanMsg9(), Messages.CaptionKaidanMsg2(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        MessageBox.Show(Messages.KaidanMsg10(), Messages.CaptionKaidanMsg3(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        If Radio平家建.Checked = True Then
            ' With a first-floor value of 2.9, the span becomes 2.795 before FormatKV1 is applied.
            BeamSpanFirstFloorTextBox.Text = Format(Val(BeamStoryHeightFirstFloorTextBox.Text) - 0.105, Messages.FormatKV1())
        ElseIf Radio２階建.Checked = True Then
            BeamSpanFirstFloorTextBox.Text = Format(Val(BeamStoryHeightFirstFloorTextBox.Text) - 0.12, Messages.FormatKV1())
            BeamSpanSecondFloorTextBox.Text = Format(Val(BeamStoryHeightSecondFloorTextBox.Text) - 0.105, Messages.FormatKV1())
        ElseIf Radio３階建.Checked = True Then
            ' Each lower floor subtracts 0.12; only the highest floor in use subtracts 0.105, as
            ' in the other two branches.
            BeamSpanFirstFloorTextBox.Text = Format(Val(BeamStoryHeightFirstFloorTextBox.Text) - 0.12, Messages.FormatKV1())
            BeamSpanSecondFloorTextBox.Text = Format(Val(BeamStoryHeightSecondFloorTextBox.Text) - 0.12, Messages.FormatKV1())
            Text横架３階.Text = Format(Val(BeamStoryHeightThirdFloorTextBox.Text) - 0.105, Messages.FormatKV1())
        End If
    End Sub

    ''' <summary>
    ''' Only shows an information message; it changes no state.
    ''' </summary>
    Private Sub ShowNotice(sender As Object, e As EventArgs) Handles Button横架材間寸法説明.Click
        MessageBox.Show(Messages.KaidanMsg8(), Messages.CaptionKaidanMsg3(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
    End Sub
End Class
End Namespace
