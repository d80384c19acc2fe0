' Handles three buttons, telling them apart by the sender's Tag. Tag 1 checks the inputs and
' writes them into row SelectedRow of the shared KabeYoso table, together with derived totals and
' corrections. It then calls DrawDiagnosisSheet, clears the KabeTeigen arrays and counters, and
' calls ApplyFormInputs so that CadData is updated from the new spec. Tag 2 clears the inputs
' after a confirmation and leaves Panel壁仕様変更表 open. Tag 1, Tag 3 and any other Tag end by hiding
' that panel and re-enabling the menus, tool strip and tabs.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    Private Sub SaveWallSpec(sender As System.Object, e As System.EventArgs) Handles Button壁仕変戻る.Click, Button壁仕変設定.Click, Button壁仕変クリア.Click
        Dim i As Integer
        Dim j As Integer
        ' Holds Panel5's vertical scroll offset across the focus change at the end.
        Dim kscheck As Single
        Dim MSG As String = ""
        ' Rounded height correction (one decimal) and integer strength correction, stored in
        ' KabeYoso columns 13 and 15.
        Dim KabeSujiHosei1 As Single
        Dim KabeSujiHosei2 As Single
        ' Select Case has no Case Else, so a Tag outside 1 to 3 falls straight through to the
        ' closing restore code.
        Select Case sender.Tag
            Case 1 '設定
                ' Text containing ksDim is refused while WallSpecInput10 or WallSpecInput30 holds
                ' anything; the save stops here and the panel stays open.
                If InStr(WallSpecInput20.Text, ksDim) > 0 And Not (WallSpecInput10.Text = "" And WallSpecInput30.Text = "") Then
                    MessageBox.Show(KeyWordCHK(9), ksDim, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
                ' Only reached when both WallSpecInput10 and WallSpecInput30 are empty. The forced
                ' values are written to the text boxes before they are copied into KabeYoso below,
                ' so they are what gets saved.
                If InStr(WallSpecInput20.Text, ksDim) > 0 Then
                    WallSpecInput11.Text = ""
                    WallSpecInput21.Text = hsDim
                    WallSpecInput31.Text = ""
                    WallSpecInput40.Text = ""
                    Radio壁仕変筋なし.Checked = True
                End If
                ' Set as soon as validation passes, before any column is written.
                HozonCHK = True
                KabeYoso(SelectedRow, 0) = WallSpecInput10.Text
                KabeYoso(SelectedRow, 1) = WallSpecInput20.Text
                KabeYoso(SelectedRow, 2) = WallSpecInput30.Text
                ' Fix(x*10+0.5)/10 rounds to one decimal: 2.46 gives Fix(25.1)=25, stored as 2.5.
                ' Fix truncates toward zero, so -0.26 gives Fix(-2.1)/10 = -0.2. Text that does
                ' not start with a number gives 0.
                KabeYoso(SelectedRow, 3) = Fix(Val(WallSpecInput11.Text) * 10 + 0.5) / 10
                KabeYoso(SelectedRow, 4) = Fix(Val(WallSpecInput21.Text) * 10 + 0.5) / 10
                KabeYoso(SelectedRow, 5) = Fix(Val(WallSpecInput31.Text) * 10 + 0.5) / 10
                ' Val of empty or non-numeric text is 0, so column 7 is 0 in that case. Every
                ' later branch treats 0 as "no correction".
                If Val(WallSpecInput22.Text) = 0 Then
                    KabeYoso(SelectedRow, 7) = 0
                Else
                    KabeYoso(SelectedRow, 7) = Val(WallSpecInput22.Text)
                End If
                KabeYoso(SelectedRow, 8) = Val(WallSpecInput13.Text)
                KabeYoso(SelectedRow, 9) = Val(WallSpecInput23.Text)
                KabeYoso(SelectedRow, 10) = Val(WallSpecInput33.Text)
                ' Checked in the fixed order jth, jti, jtj, jtk, jnp; the first match wins. Each
                ' of the first four has its own height base (2.4, 2.8, 3.5, 3.9) and strength base
                ' (480, 560, 680, 750). jnp uses no base, and any other text gives zero
                ' corrections.
                If InStr(KabeYoso(SelectedRow, 1), jth) > 0 Then
                    ' Example for jth with column 4 = 3.0 and column 7 = 0.5: (3.0-2.4)*0.5 = 0.3,
                    ' so Fix(3.0+0.5)/10 = 0.3. With column 9 = 600: (600-480)*0.5+0.01 = 60.01,
                    ' truncated to 60.
                    KabeSujiHosei1 = Fix((Val(KabeYoso(SelectedRow, 4)) - 2.4) * Val(KabeYoso(SelectedRow, 7)) * 10 + 0.5) / 10
                    KabeSujiHosei2 = Fix((Val(KabeYoso(SelectedRow, 9)) - 480) * Val(KabeYoso(SelectedRow, 7)) + 0.01)
                ElseIf InStr(KabeYoso(SelectedRow, 1), jti) > 0 Then
                    KabeSujiHosei1 = Fix((Val(KabeYoso(SelectedRow, 4)) - 2.8) * Val(KabeYoso(SelectedRow, 7)) * 10 + 0.5) / 10
                    KabeSujiHosei2 = Fix((Val(KabeYoso(SelectedRow, 9)) - 560) * Val(KabeYoso(SelectedRow, 7)) + 0.01)
                ElseIf InStr(KabeYoso(SelectedRow, 1), jtj) > 0 Then
                    KabeSujiHosei1 = Fix((Val(KabeYoso(SelectedRow, 4)) - 3.5) * Val(KabeYoso(SelectedRow, 7)) * 10 + 0.5) / 10
                    KabeSujiHosei2 = Fix((Val(KabeYoso(SelectedRow, 9)) - 680) * Val(KabeYoso(SelectedRow, 7)) + 0.01)
                ElseIf InStr(KabeYoso(SelectedRow, 1), jtk) > 0 Then
                    KabeSujiHosei1 = Fix((Val(KabeYoso(SelectedRow, 4)) - 3.9) * Val(KabeYoso(SelectedRow, 7)) * 10 + 0.5) / 10
                    KabeSujiHosei2 = Fix((Val(KabeYoso(SelectedRow, 9)) - 750) * Val(KabeYoso(SelectedRow, 7)) + 0.01)
                ElseIf InStr(KabeYoso(SelectedRow, 1), jnp) > 0 Then
                    KabeSujiHosei1 = Fix(Val(KabeYoso(SelectedRow, 4)) * Val(KabeYoso(SelectedRow, 7)) * 10 + 0.5) / 10
                    KabeSujiHosei2 = Fix(Val(KabeYoso(SelectedRow, 9)) * Val(KabeYoso(SelectedRow, 7)) + 0.01)
                Else
                    KabeSujiHosei1 = 0
                    KabeSujiHosei2 = 0
                End If
                KabeYoso(SelectedRow, 13) = KabeSujiHosei1
                KabeYoso(SelectedRow, 15) = KabeSujiHosei2
                ' Column 6 is the height total. Without a factor, or when TaiShindan is 1, it is
                ' the plain sum of columns 3 to 5. Otherwise column 4 is replaced by the base plus
                ' the correction. Example for jth: 1 + 2.4 + 0.3 + 0 = 3.7 instead of 4.0.
                If KabeYoso(SelectedRow, 7) = 0 Or TaiShindan = 1 Then
                    KabeYoso(SelectedRow, 6) = Val(KabeYoso(SelectedRow, 3)) + Val(KabeYoso(SelectedRow, 4)) + Val(KabeYoso(SelectedRow, 5))
                ElseIf InStr(KabeYoso(SelectedRow, 1), jth) > 0 Then
                    KabeYoso(SelectedRow, 6) = Val(KabeYoso(SelectedRow, 3)) + 2.4 + Val(KabeYoso(SelectedRow, 13)) + Val(KabeYoso(SelectedRow, 5))
                ElseIf InStr(KabeYoso(SelectedRow, 1), jti) > 0 Then
                    KabeYoso(SelectedRow, 6) = Val(KabeYoso(SelectedRow, 3)) + 2.8 + Val(KabeYoso(SelectedRow, 13)) + Val(KabeYoso(SelectedRow, 5))
                ElseIf InStr(KabeYoso(SelectedRow, 1), jtj) > 0 Then
                    KabeYoso(SelectedRow, 6) = Val(KabeYoso(SelectedRow, 3)) + 3.5 + Val(KabeYoso(SelectedRow, 13)) + Val(KabeYoso(SelectedRow, 5))
                ElseIf InStr(KabeYoso(SelectedRow, 1), jtk) > 0 Then
                    KabeYoso(SelectedRow, 6) = Val(KabeYoso(SelectedRow, 3)) + 3.9 + Val(KabeYoso(SelectedRow, 13)) + Val(KabeYoso(SelectedRow, 5))
                ElseIf InStr(KabeYoso(SelectedRow, 1), jnp) > 0 Then
                    KabeYoso(SelectedRow, 6) = Val(KabeYoso(SelectedRow, 3)) + Val(KabeYoso(SelectedRow, 13)) + Val(KabeYoso(SelectedRow, 5))
                Else
                    KabeYoso(SelectedRow, 6) = Val(KabeYoso(SelectedRow, 3)) + Val(KabeYoso(SelectedRow, 4)) + Val(KabeYoso(SelectedRow, 5))
                End If
                ' Caps the total at 10 when TaiShindan is 1 and at 14 when it is 2. Other
                ' TaiShindan values are left uncapped.
                If TaiShindan = 1 And KabeYoso(SelectedRow, 6) > 10 Then
                    KabeYoso(SelectedRow, 6) = 10
                End If
                If TaiShindan = 2 And KabeYoso(SelectedRow, 6) > 14 Then
                    KabeYoso(SelectedRow, 6) = 14
                End If
                ' Builds the strength total in column 11 in the same way as column 6, using
                ' columns 8 to 10, the 480/560/680/750 bases and column 15.
                If Val(KabeYoso(SelectedRow, 7)) = 0 Or TaiShindan = 1 Then
                    KabeYoso(SelectedRow, 11) = Val(KabeYoso(SelectedRow, 8)) + Val(KabeYoso(SelectedRow, 9)) + Val(KabeYoso(SelectedRow, 10))
                ElseIf InStr(KabeYoso(SelectedRow, 1), jth) > 0 Then
                    KabeYoso(SelectedRow, 11) = Val(KabeYoso(SelectedRow, 8)) + 480 + Val(KabeYoso(SelectedRow, 15)) + Val(KabeYoso(SelectedRow, 10))
                ElseIf InStr(KabeYoso(SelectedRow, 1), jti) > 0 Then
                    KabeYoso(SelectedRow, 11) = Val(KabeYoso(SelectedRow, 8)) + 560 + Val(KabeYoso(SelectedRow, 15)) + Val(KabeYoso(SelectedRow, 10))
                ElseIf InStr(KabeYoso(SelectedRow, 1), jtj) > 0 Then
                    KabeYoso(SelectedRow, 11) = Val(KabeYoso(SelectedRow, 8)) + 680 + Val(KabeYoso(SelectedRow, 15)) + Val(KabeYoso(SelectedRow, 10))
                ElseIf InStr(KabeYoso(SelectedRow, 1), jtk) > 0 Then
                    KabeYoso(SelectedRow, 11) = Val(KabeYoso(SelectedRow, 8)) + 750 + Val(KabeYoso(SelectedRow, 15)) + Val(KabeYoso(SelectedRow, 10))
                ElseIf InStr(KabeYoso(SelectedRow, 1), jnp) > 0 Then
                    KabeYoso(SelectedRow, 11) = Val(KabeYoso(SelectedRow, 8)) + Val(KabeYoso(SelectedRow, 15)) + Val(KabeYoso(SelectedRow, 10))
                Else
                    KabeYoso(SelectedRow, 11) = Val(KabeYoso(SelectedRow, 8)) + Val(KabeYoso(SelectedRow, 9)) + Val(KabeYoso(SelectedRow, 10))
                End If
                ' Columns 19 and 20 take the base values for the matched type. Column 20 is 0
                ' under TaiShindan 1. jnp, other text and other TaiShindan values leave both
                ' columns as they were.
                If TaiShindan = 1 Then
                    If InStr(KabeYoso(SelectedRow, 1), jth) > 0 Then '継手高さ
                        KabeYoso(SelectedRow, 19) = 2.4
                        KabeYoso(SelectedRow, 20) = 0
                    ElseIf InStr(KabeYoso(SelectedRow, 1), jti) > 0 Then
                        KabeYoso(SelectedRow, 19) = 2.8
                        KabeYoso(SelectedRow, 20) = 0
                    ElseIf InStr(KabeYoso(SelectedRow, 1), jtj) > 0 Then
                        KabeYoso(SelectedRow, 19) = 3.5
                        KabeYoso(SelectedRow, 20) = 0
                    ElseIf InStr(KabeYoso(SelectedRow, 1), jtk) > 0 Then
                        KabeYoso(SelectedRow, 19) = 3.9
                        KabeYoso(SelectedRow, 20) = 0
                    End If
                ElseIf TaiShindan = 2 Then
                    If InStr(KabeYoso(SelectedRow, 1), jth) > 0 Then '継手高さ
                        KabeYoso(SelectedRow, 19) = 2.4
                        KabeYoso(SelectedRow, 20) = 480
                    ElseIf InStr(KabeYoso(SelectedRow, 1), jti) > 0 Then
                        KabeYoso(SelectedRow, 19) = 2.8
                        KabeYoso(SelectedRow, 20) = 560
                    ElseIf InStr(KabeYoso(SelectedRow, 1), jtj) > 0 Then
                        KabeYoso(SelectedRow, 19) = 3.5
                        KabeYoso(SelectedRow, 20) = 680
                    ElseIf InStr(KabeYoso(SelectedRow, 1), jtk) > 0 Then
                        KabeYoso(SelectedRow, 19) = 3.9
                        KabeYoso(SelectedRow, 20) = 750
                    End If
                End If
                '特殊筋違いたし含む
                KabeYoso(SelectedRow, 16) = Fix(Val(WallSpecInput40.Text) * 10 + 0.5) / 10 '筋違い1いたし後高さ
                ' Columns 16 and 17 are paired: the radio code is stored only when column 16 is
                ' positive. The codes run 0, 1, 3, 4, 6, 7, 9. If no listed radio is checked,
                ' column 17 keeps its old value.
                If Val(KabeYoso(SelectedRow, 16)) > 0 Then
                    If Radio壁仕変筋なし.Checked Then
                        KabeYoso(SelectedRow, 17) = 0
                    ElseIf Radio壁仕変筋30.Checked Then
                        KabeYoso(SelectedRow, 17) = 1
                    ElseIf Radio壁仕変筋302.Checked Then
                        KabeYoso(SelectedRow, 17) = 3
                    ElseIf Radio壁仕変筋45.Checked Then
                        KabeYoso(SelectedRow, 17) = 4
                    ElseIf Radio壁仕変筋452.Checked Then
                        KabeYoso(SelectedRow, 17) = 6
                    ElseIf Radio壁仕変筋90.Checked Then
                        KabeYoso(SelectedRow, 17) = 7
                    ElseIf Radio壁仕変筋902.Checked Then
                        KabeYoso(SelectedRow, 17) = 9
                    End If
                Else
                    KabeYoso(SelectedRow, 17) = 0
                End If
                ' Under TaiShindan 1 the strength columns are zeroed after being computed, so only
                ' the height side is kept.
                If TaiShindan = 1 Then
                    KabeYoso(SelectedRow, 8) = 0
                    KabeYoso(SelectedRow, 9) = 0
                    KabeYoso(SelectedRow, 10) = 0
                    KabeYoso(SelectedRow, 11) = 0
                End If
                ' Compares column 6 / 1.96, rounded to one decimal, with the raw WallSpecInput40
                ' value. Example: 3.7/1.96 = 1.887..., Fix(19.377)/10 = 1.9, so an input of 1.9
                ' raises no prompt. Answering Yes replaces column 16 but leaves the column 17 code
                ' that was chosen from the old value.
                If Fix(Val(KabeYoso(SelectedRow, 6)) / 1.96 * 10 + 0.5) / 10 <> Val(WallSpecInput40.Text) Then
                    If MessageBox.Show(KeyWordCHK(11), ilumsg, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                        KabeYoso(SelectedRow, 16) = Fix(Val(KabeYoso(SelectedRow, 6)) / 1.96 * 10 + 0.5) / 10
                    End If
                End If
                Call DrawDiagnosisSheet()
                ' The three KabeTeigen counters are tested after the redraw and are reset to zero
                ' just below.
                If KabeTeigen1Count > 0 Or KabeTeigen2Count > 0 Or KabeTeigen3Count > 0 Then
                    MessageBox.Show(KeyWordCHK(5), CadInfo, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End If
                KabeSujiHoseiChk = False
                ' Fixed bounds of 0..100 by 0..35 blank every cell, whatever the counters held.
                For i = 0 To 100
                    For j = 0 To 35
                        KabeTeigen1(i, j) = ""
                        KabeTeigen2(i, j) = ""
                        KabeTeigen3(i, j) = ""
                    Next
                Next
                KabeTeigen1Count = 0
                KabeTeigen2Count = 0
                KabeTeigen3Count = 0
                ' Rows start at 1, so row 0 is never touched. Only rows whose column 0 equals 4
                ' have columns 40 to 42 zeroed.
                If LineCount > 0 Then
                    For i = 1 To LineCount
                        If CadData(i, 0) = 4 Then
                            CadData(i, 40) = 0
                            CadData(i, 41) = 0
                            CadData(i, 42) = 0
                        End If
                    Next
                End If
                ' Walls already drawn with this spec take its new strength (CadData columns 14, 15, ...).
                _isCalculating = True : ApplyFormInputs() : _isCalculating = False
            Case 2 'クリア処理
                ' Any answer other than Yes leaves every input unchanged and the panel open.
                If MessageBox.Show(KeyWordCHK(7), ilumsg, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> Windows.Forms.DialogResult.Yes Then Exit Sub
                WallSpecInput10.Text = ""
                WallSpecInput11.Text = ""
                WallSpecInput13.Text = ""
                WallSpecInput20.Text = ""
                WallSpecInput21.Text = ""
                WallSpecInput22.Text = ""
                WallSpecInput23.Text = ""
                WallSpecInput30.Text = ""
                WallSpecInput31.Text = ""
                WallSpecInput33.Text = ""
                WallSpecInput40.Text = ""
                Radio壁仕変筋なし.Checked = True
                WallSpecChangeTextBox41.Text = ""
                WallSpecChangeTextBox43.Text = ""
                ' Leaves before the restore code, so the panel stays visible for new input.
                Exit Sub
            ' Tag 3 has no work of its own; like Tag 1 it continues to the restore code below.
            Case 3 '戻る
        End Select
        ' Reverses the disabling of the main controls. 読込履歴 is re-enabled only when KOJIFOLDACount
        ' is above 0, and 表示２ only when KanaKeisanCHK is 1.
        GroupBox37.Visible = False
        Label修耐1.Text = ""
        Label修耐2.Text = ""
        Label修耐3.Text = ""
        Label修剛1.Text = ""
        Label修剛2.Text = ""
        Label修剛3.Text = ""
        ファイルToolStripMenuItem.Enabled = True
        If KOJIFOLDACount > 0 Then
            読込履歴ToolStripMenuItem.Enabled = True
        End If
        編集ToolStripMenuItem.Enabled = True
        表示ToolStripMenuItem.Enabled = True
        If KanaKeisanCHK = 1 Then
            表示２ToolStripMenuItem.Enabled = True
        End If
        印刷ToolStripMenuItem.Enabled = True
        環境設定ToolStripMenuItem.Enabled = True
        ヘルプToolStripMenuItem.Enabled = True

        GroupBox1.Enabled = True
        GroupBox2.Enabled = True
        ' Processes pending window messages after the group boxes are re-enabled and before the
        ' tool strip and tab control are.
        Windows.Forms.Application.DoEvents()
        ToolStrip1.Enabled = True
        TabControl1.Enabled = True
        Panel壁仕様変更表.Visible = False
        ' The offset is read before Panel特殊壁.Select() and written back afterwards, so the focus
        ' change leaves Panel5 at the scroll position it had before.
        kscheck = Panel5.VerticalScroll.Value
        Panel特殊壁.Select()
        Panel5.AutoScrollPosition = New System.Drawing.Point(0, kscheck)
    End Sub
End Class
End Namespace
