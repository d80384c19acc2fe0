' Two click handlers on the main form read per-floor story heights from text boxes and check them
' against the storey-count radio buttons. The first handler validates the inputs, then writes each
' floor's story height into column 5 of every row of SharedState.CadData whose column 0 is 4,
' picking the floor from column 8. The second handler checks that the heights are non-zero. It
' then checks SharedState.LineCount and the KabeTeigen counts for the current SharedState.Kaidate,
' locks the form's menus and panels, and shows SetugoKekka with SharedState.KekkaFormChk set to
' 10.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits Form

#Region "☆耐力壁階高一括"
    Private Sub ConfirmAndApplyStoryHeights(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button耐力壁階高一括.Click

        ' With no rows loaded, the handler returns before the confirmation prompt, so the user is
        ' never asked.
        If SharedState.LineCount = 0 Then
            Exit Sub
        End If

        ' Answering No leaves CadData untouched; only Yes goes on to validation and the update
        ' loop.
        If MessageBox.Show(KABE_TEIGEN_KAIDAN_SOROE, POP_CAPTION_MSG, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        ' Only the checked radio's floors are validated. If none of the three radios is checked,
        ' no check runs and the update loop below still executes.
        If Radio平家建.Checked = True Then
            ' VB.Val parses the leading numeric part of the text and gives 0 for blank or
            ' non-numeric text, so "abc" is rejected here. The NCorrection box is only tested for
            ' zero, never for range.
            If VB.Val(StoryHeightFirstFloorTextBox.Text) = 0 Or VB.Val(NCorrectionFirstFloorTextBox.Text) = 0 Or VB.Val(BeamSpanFirstFloorTextBox.Text) = 0 Then
                MessageBox.Show(KABE_TEIGEN_KAIDAN_SOROE_ERR, STOP_CAPTION_MSG, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
            ' Together with the next check, this keeps the accepted range at 2 to 4 inclusive. For
            ' example, "1.5" fails here, "4.5" fails below, and "2" and "4" both pass.
            If VB.Val(StoryHeightFirstFloorTextBox.Text) < 2 Or VB.Val(BeamSpanFirstFloorTextBox.Text) < 2 Then
                MessageBox.Show(KABE_TEIGEN_KAIDAN_SOROE_MIN_ERR, STOP_CAPTION_MSG, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
            If VB.Val(StoryHeightFirstFloorTextBox.Text) > 4 Or VB.Val(BeamSpanFirstFloorTextBox.Text) > 4 Then
                MessageBox.Show(KABE_TEIGEN_KAIDAN_SOROE_MAX_ERR, STOP_CAPTION_MSG, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

        ElseIf Radio２階建.Checked = True Then

            ' For two storeys, both floors' three boxes must be non-zero before the range checks.
            If VB.Val(StoryHeightFirstFloorTextBox.Text) = 0 Or VB.Val(NCorrectionFirstFloorTextBox.Text) = 0 Or VB.Val(BeamSpanFirstFloorTextBox.Text) = 0 Or VB.Val(StoryHeightSecondFloorTextBox.Text) = 0 Or VB.Val(NCorrectionSecondFloorTextBox.Text) = 0 Or VB.Val(BeamSpanSecondFloorTextBox.Text) = 0 Then
                MessageBox.Show(KABE_TEIGEN_KAIDAN_SOROE_ERR, STOP_CAPTION_MSG, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
            If VB.Val(StoryHeightFirstFloorTextBox.Text) < 2 Or VB.Val(BeamSpanFirstFloorTextBox.Text) < 2 Or VB.Val(StoryHeightSecondFloorTextBox.Text) < 2 Or VB.Val(BeamSpanSecondFloorTextBox.Text) < 2 Then
                MessageBox.Show(KABE_TEIGEN_KAIDAN_SOROE_MIN_ERR, STOP_CAPTION_MSG, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
            If VB.Val(StoryHeightFirstFloorTextBox.Text) > 4 Or VB.Val(BeamSpanFirstFloorTextBox.Text) > 4 Or VB.Val(StoryHeightSecondFloorTextBox.Text) > 4 Or VB.Val(BeamSpanSecondFloorTextBox.Text) > 4 Then
                MessageBox.Show(KABE_TEIGEN_KAIDAN_SOROE_MAX_ERR, STOP_CAPTION_MSG, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

        ElseIf Radio３階建.Checked = True Then
            ' For three storeys, the third floor contributes only its story height and Text横架３階.
            ' NCorrection is checked for the first two floors only.
            If VB.Val(StoryHeightFirstFloorTextBox.Text) = 0 Or VB.Val(NCorrectionFirstFloorTextBox.Text) = 0 Or VB.Val(BeamSpanFirstFloorTextBox.Text) = 0 Or VB.Val(StoryHeightSecondFloorTextBox.Text) = 0 Or VB.Val(NCorrectionSecondFloorTextBox.Text) = 0 Or VB.Val(BeamSpanSecondFloorTextBox.Text) = 0 Or VB.Val(StoryHeightThirdFloorTextBox.Text) = 0 Or VB.Val(Text横架３階.Text) = 0 Then
                MessageBox.Show(KABE_TEIGEN_KAIDAN_SOROE_ERR, STOP_CAPTION_MSG, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
            If VB.Val(StoryHeightFirstFloorTextBox.Text) < 2 Or VB.Val(BeamSpanFirstFloorTextBox.Text) < 2 Or VB.Val(StoryHeightSecondFloorTextBox.Text) < 2 Or VB.Val(BeamSpanSecondFloorTextBox.Text) < 2 Or VB.Val(StoryHeightThirdFloorTextBox.Text) < 2 Or VB.Val(Text横架３階.Text) < 2 Then
                ' This branch uses its own minimum-error message constant, unlike the one- and
                ' two-storey branches.
                MessageBox.Show(KABE_TEIGEN_KAIDAN_SOROE_MIN_ERR3, STOP_CAPTION_MSG, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
            If VB.Val(StoryHeightFirstFloorTextBox.Text) > 4 Or VB.Val(BeamSpanFirstFloorTextBox.Text) > 4 Or VB.Val(StoryHeightSecondFloorTextBox.Text) > 4 Or VB.Val(BeamSpanSecondFloorTextBox.Text) > 4 Or VB.Val(StoryHeightThirdFloorTextBox.Text) > 4 Or VB.Val(Text横架３階.Text) > 4 Then
                MessageBox.Show(KABE_TEIGEN_KAIDAN_SOROE_MAX_ERR, STOP_CAPTION_MSG, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
        End If

        ' Rows are addressed from 1 to LineCount inclusive.
        For i = 1 To SharedState.LineCount
            ' Only rows with column 0 equal to 4 are changed. Column 8 chooses which floor's text
            ' box is copied, whatever radio is checked. A column 8 value other than 1, 2 or 3
            ' leaves the row as it was.
            If SharedState.CadData(i, 0) = 4 Then
                If SharedState.CadData(i, 8) = 1 Then
                    SharedState.CadData(i, 5) = VB.Val(StoryHeightFirstFloorTextBox.Text)
                ElseIf SharedState.CadData(i, 8) = 2 Then
                    SharedState.CadData(i, 5) = VB.Val(StoryHeightSecondFloorTextBox.Text)
                ElseIf SharedState.CadData(i, 8) = 3 Then
                    SharedState.CadData(i, 5) = VB.Val(StoryHeightThirdFloorTextBox.Text)
                End If
            End If
        Next

    End Sub
#End Region


#Region "☆「階高」が0の時、計算を行わせない"
    ''' <summary>
    ''' Heights are checked before the row count, so a zero height is reported even when no rows are
    ''' loaded.
    ''' </summary>
    Private Sub ValidateAndShowResult(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles 階高変更低減一覧ToolStripMenuItem.Click

        If Radio平家建.Checked = True Then
            If VB.Val(StoryHeightFirstFloorTextBox.Text) = 0 Then
                MessageBox.Show(KAIDAN_ERR, STOP_CAPTION_MSG, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
        ElseIf Radio２階建.Checked = True Then
            If VB.Val(StoryHeightFirstFloorTextBox.Text) = 0 Or VB.Val(StoryHeightSecondFloorTextBox.Text) = 0 Then
                MessageBox.Show(KAIDAN_ERR, STOP_CAPTION_MSG, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
        ElseIf Radio３階建.Checked = True Then
            If VB.Val(StoryHeightFirstFloorTextBox.Text) = 0 Or VB.Val(StoryHeightSecondFloorTextBox.Text) = 0 Or VB.Val(StoryHeightThirdFloorTextBox.Text) = 0 Then
                MessageBox.Show(KAIDAN_ERR, STOP_CAPTION_MSG, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
        End If
        ' With no rows there is nothing to list, so the handler returns silently.
        If SharedState.LineCount = 0 Then
            Exit Sub
        End If
        ' The Kaidate value decides how many KabeTeigen counts are consulted. For 0 only count 1
        ' is consulted, for 1 counts 1 and 2, for 2 all three. A non-zero count among them jumps
        ' to Label. For example, Kaidate 1 with counts 0 and 3 jumps.
        If SharedState.Kaidate = 0 Then
            If SharedState.KabeTeigen1Count <> 0 Then
GoTo Label
            End If
        ElseIf SharedState.Kaidate = 1 Then
            If SharedState.KabeTeigen1Count <> 0 Or SharedState.KabeTeigen2Count <> 0 Then
GoTo Label
            End If
        ElseIf SharedState.Kaidate = 2 Then
            If SharedState.KabeTeigen1Count <> 0 Or SharedState.KabeTeigen2Count <> 0 Or SharedState.KabeTeigen3Count <> 0 Then
GoTo Label
            End If
        Else
' Any Kaidate value other than 0, 1 or 2 goes straight to the result display without checking
' counts.
GoTo Label
        End If

        ' This point is reached only when every consulted count is zero; the user gets an
        ' information message instead of the result form.
        MessageBox.Show(KABE_TEIGEN_KEKKA_NONE, NONE_CAPTION_MSG, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        Exit Sub
' The menus are disabled before the result form opens. Nothing in this handler re-enables them.
Label:
        ファイルToolStripMenuItem.Enabled = False
        読込履歴ToolStripMenuItem.Enabled = False
        編集ToolStripMenuItem.Enabled = False
        表示ToolStripMenuItem.Enabled = False
        表示２ToolStripMenuItem.Enabled = False
        印刷ToolStripMenuItem.Enabled = False
        環境設定ToolStripMenuItem.Enabled = False
        ヘルプToolStripMenuItem.Enabled = False
        ' DoEvents lets the disabled menu state be processed before the remaining controls are
        ' locked and the form is shown.
        Windows.Forms.Application.DoEvents()

        Panel入力状態.Enabled = False
        GroupBox1.Enabled = False
        GroupBox2.Enabled = False
        ToolStrip1.Enabled = False
        main_bord.Enabled = False

        ' KekkaFormChk is set before Show so that the value is already in place when SetugoKekka
        ' opens.
        SharedState.KekkaFormChk = 10
        SetugoKekka.Show()

    End Sub
#End Region
End Class
End Namespace
