' Handles the precision-diagnosis radios for joints, foundation and openings, plus two menu
' commands that delete short slanted lines. Each radio handler stores the choice in a shared
' field, highlights the checked radio in light cyan and returns the others to the Control color.
' The opening handlers rebuild the result list unless Saisyo1Chk is True, and checking a radio
' inside one handler raises the other handler's CheckedChanged in turn. The short-line command
' edits CadData in place, then reruns data processing and the floor and wall diagnoses before
' repainting.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad

    ''' <summary>
    ''' CheckedChanged fires both on the radio being cleared and on the one being set. This handler
    ''' reads every radio's Checked state rather than sender, so either call lands on the same
    ''' branch.
    ''' </summary>
    Private Sub Radio精密接合RadioCheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Radio精密接合1.CheckedChanged, Radio精密接合21.CheckedChanged, Radio精密接合2.CheckedChanged, Radio精密接合3.CheckedChanged, Radio精密接合4.CheckedChanged
        If Radio精密接合1.Checked = True Then
            WSetugoNo = 1
            Radio精密接合1.BackColor = Color.FromArgb(192, 255, 255)
            Radio精密接合21.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio精密接合2.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio精密接合3.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio精密接合4.BackColor = Color.FromKnownColor(KnownColor.Control)
        ElseIf Radio精密接合21.Checked = True Then
            ' The second radio stores 21, so the codes in screen order are 1, 21, 2, 3, 4 rather
            ' than a running count.
            WSetugoNo = 21
            Radio精密接合1.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio精密接合21.BackColor = Color.FromArgb(192, 255, 255)
            Radio精密接合2.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio精密接合3.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio精密接合4.BackColor = Color.FromKnownColor(KnownColor.Control)
        ElseIf Radio精密接合2.Checked = True Then
            WSetugoNo = 2
            Radio精密接合1.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio精密接合21.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio精密接合2.BackColor = Color.FromArgb(192, 255, 255)
            Radio精密接合3.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio精密接合4.BackColor = Color.FromKnownColor(KnownColor.Control)
        ElseIf Radio精密接合3.Checked = True Then
            WSetugoNo = 3
            Radio精密接合1.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio精密接合21.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio精密接合2.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio精密接合3.BackColor = Color.FromArgb(192, 255, 255)
            Radio精密接合4.BackColor = Color.FromKnownColor(KnownColor.Control)
        ElseIf Radio精密接合4.Checked = True Then
            WSetugoNo = 4
            Radio精密接合1.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio精密接合21.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio精密接合2.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio精密接合3.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio精密接合4.BackColor = Color.FromArgb(192, 255, 255)
        End If
        ' When 耐力低減計算 is 2, the text box shows the joint value by screen position, not by
        ' WSetugoNo. Radio精密接合21 (code 21) reads 接合部KN(2), and Radio精密接合4 (code 4) reads 接合部KN(5).
        If 耐力低減計算 = 2 Then
            If Radio精密接合1.Checked = True Then Text式低減Ta.Text = Format(接合部KN(1), idb)
            If Radio精密接合21.Checked = True Then Text式低減Ta.Text = Format(接合部KN(2), idb)
            If Radio精密接合2.Checked = True Then Text式低減Ta.Text = Format(接合部KN(3), idb)
            If Radio精密接合3.Checked = True Then Text式低減Ta.Text = Format(接合部KN(4), idb)
            If Radio精密接合4.Checked = True Then Text式低減Ta.Text = Format(接合部KN(5), idb)
        End If
    End Sub

    Private Sub SelectPrecisionFoundation(ByVal sender As Object, ByVal e As System.EventArgs) Handles Radio精密基礎3.CheckedChanged, Radio精密基礎1.CheckedChanged, Radio精密基礎2.CheckedChanged
        ' The sender's TabIndex becomes the stored foundation class, so the radios must keep
        ' TabIndex 1, 2 and 3. Any other value is still stored but leaves every highlight
        ' unchanged.
        WWKisoBunRui = sender.TabIndex
        Select Case sender.TabIndex
            Case 1
                Radio精密基礎1.BackColor = Color.FromArgb(192, 255, 255)
                Radio精密基礎2.BackColor = Color.FromKnownColor(KnownColor.Control)
                Radio精密基礎3.BackColor = Color.FromKnownColor(KnownColor.Control)
            Case 2
                Radio精密基礎1.BackColor = Color.FromKnownColor(KnownColor.Control)
                Radio精密基礎2.BackColor = Color.FromArgb(192, 255, 255)
                Radio精密基礎3.BackColor = Color.FromKnownColor(KnownColor.Control)
            Case 3
                Radio精密基礎1.BackColor = Color.FromKnownColor(KnownColor.Control)
                Radio精密基礎2.BackColor = Color.FromKnownColor(KnownColor.Control)
                Radio精密基礎3.BackColor = Color.FromArgb(192, 255, 255)
        End Select
    End Sub

    Private Sub Radio精密開口CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Radio精密開口有.CheckedChanged, Radio精密開口無.CheckedChanged
        ' Choosing none clears and disables both opening-kind radios and zeroes both opening
        ' fields, so no kind stays selected behind a disabled control.
        If Radio精密開口無.Checked = True Then
            Radio精密開口窓.Checked = False
            Radio精密開口掃出.Checked = False
            Radio精密開口窓.Enabled = False
            Radio精密開口掃出.Enabled = False
            WWOpeningWidth = 0
            WWOpeningSeparate = 0
            Radio精密開口無.BackColor = Color.FromArgb(192, 255, 255)
            Radio精密開口有.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio精密開口窓.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio精密開口掃出.BackColor = Color.FromKnownColor(KnownColor.Control)
        ElseIf Radio精密開口有.Checked = True Then
            ' _openingCancelled is read right after UpdateWallMatchFlag returns. If it is True,
            ' the user is told and 無 is checked, which re-enters this handler through
            ' CheckedChanged and runs the none branch before this call exits.
            UpdateWallMatchFlag()
            If _openingCancelled = True Then
                MessageBox.Show(m428, m46, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Radio精密開口無.Checked = True
                Exit Sub
            End If
            ' Checking the window radio raises its CheckedChanged, so SelectPrecisionOpeningType
            ' stores WKaikoBetu, and may call FillResultList, before the width fields are set to
            ' 1.
            Radio精密開口窓.Checked = True
            Radio精密開口窓.Enabled = True
            Radio精密開口掃出.Enabled = True
            WWOpeningWidth = 1
            WWOpeningSeparate = 1
            Radio精密開口無.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio精密開口有.BackColor = Color.FromArgb(192, 255, 255)
            Radio精密開口窓.BackColor = Color.FromArgb(192, 255, 255)
        End If
        ' FillResultList is skipped while Saisyo1Chk is True. Otherwise it runs after every change
        ' here, including the nested call from the cancel path.
        If Saisyo1Chk = False Then
            Call FillResultList()
        End If
    End Sub

    Private Sub SelectPrecisionOpeningType(ByVal sender As Object, ByVal e As System.EventArgs) Handles Radio精密開口掃出.CheckedChanged, Radio精密開口窓.CheckedChanged
        ' TabIndex is the stored opening kind: 1 highlights the window radio and 2 the sweep-out
        ' radio. Any other value is stored with no highlight change.
        WKaikoBetu = sender.TabIndex
        Select Case sender.TabIndex
            Case 1
                Radio精密開口窓.BackColor = Color.FromArgb(192, 255, 255)
                Radio精密開口掃出.BackColor = Color.FromKnownColor(KnownColor.Control)
            Case 2
                Radio精密開口窓.BackColor = Color.FromKnownColor(KnownColor.Control)
                Radio精密開口掃出.BackColor = Color.FromArgb(192, 255, 255)
        End Select
        If Saisyo1Chk = False Then
            Call FillResultList()
        End If
    End Sub

    ''' <summary>
    ''' This removes slanted type-4 lines on floor Kaisu whose X or Y span is under the tolerance.
    ''' The sender's Tag 1 uses 50 and Tag 2 uses 100 (menu items have no TabIndex). Any other Tag does nothing but
    ''' disable undo.
    ''' </summary>
    Private Sub ConfirmRemoveShortLines(ByVal sender As Object, ByVal e As System.EventArgs) Handles 誤差100mm未満ToolStripMenuItem.Click, 誤差50mm未満ToolStripMenuItem.Click
        ' Both exits come before the undo items are touched, so with WorkSentakuSyile not 1 or no
        ' lines, undo stays as it was.
        If WorkSentakuSyile <> 1 Then Exit Sub

        If LineCount = 0 Then Exit Sub

        Select Case sender.Tag
            ' The slanted-wall view (mode 6) is drawn before the prompt so the affected lines are
            ' visible, and No is the default button.
            Case 1
                WallUsageDisplay = 6
                ShowBraceLegendA()
                Panel筋かい表.Visible = True
                Call GamenSaihyoji() '画面書き直し
                If MessageBox.Show(メッセージ_誤差補正有効1, メッセージタイトル_実行前確認, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then
                Else
                    ' LineCount is the inclusive last index. Column 0 is tested for type 4 and
                    ' column 8 against Kaisu, while columns 1 and 3, and columns 2 and 4, are
                    ' compared as coordinate pairs.
                    For m As Integer = 0 To LineCount
                        If CadData(m, 0) = 4 And CadData(m, 8) = Kaisu Then
                            ' A line with an equal pair is axis-aligned and always kept, so only
                            ' slanted lines reach the tolerance test.
                            If CadData(m, 1) = CadData(m, 3) Or CadData(m, 2) = CadData(m, 4) Then
                            Else
                                ' Example: ends (0,0) and (3640,30) give spans 3640 and 30, and 30
                                ' < 50 clears the line. Ends (0,0) and (3640,60) survive this case
                                ' but are cleared by the 100 tolerance.
                                If Math.Abs(CadData(m, 1) - CadData(m, 3)) < 50 Or Math.Abs(CadData(m, 2) - CadData(m, 4)) < 50 Then
                                    ' All 80 columns are zeroed, so the row stays in place with
                                    ' type 0 and no longer matches the type-4 test. LineCount is
                                    ' not reduced.
                                    For n As Integer = 0 To 79
                                        CadData(m, n) = 0
                                    Next
                                End If
                            End If
                        End If
                    Next
                End If
                ' These steps run whether the answer was Yes or No. The view returns to standard
                ' mode 0, the brace table follows the サブパネル item, HozonCHK is set, and the data
                ' and diagnoses are recomputed.
                WallUsageDisplay = 0

                標準壁表示ToolStripMenuItem.Checked = True
                斜め壁表示ToolStripMenuItem.Checked = False
                Panel筋かい表.Visible = False
                ShowBraceDiagram()
                If サブパネルToolStripMenuItem.Checked = True Then
                    Panel筋かい表.Visible = True
                Else
                    Panel筋かい表.Visible = False
                End If

                HozonCHK = True
                Call ProcessCadData()
                Call CalculateFloorDiagnosis()
                Call CalculateWallDiagnosis()
                Call GamenSaihyoji() '画面書き直し
            Case 2
                WallUsageDisplay = 6
                ShowBraceLegendA()
                Panel筋かい表.Visible = True
                Call GamenSaihyoji() '画面書き直し
                If MessageBox.Show(メッセージ_誤差補正有効2, メッセージタイトル_実行前確認, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then
                Else
                    For m As Integer = 0 To LineCount
                        If CadData(m, 0) = 4 And CadData(m, 8) = Kaisu Then
                            If CadData(m, 1) = CadData(m, 3) Or CadData(m, 2) = CadData(m, 4) Then
                            Else
                                If Math.Abs(CadData(m, 1) - CadData(m, 3)) < 100 Or Math.Abs(CadData(m, 2) - CadData(m, 4)) < 100 Then
                                    For n As Integer = 0 To 79
                                        CadData(m, n) = 0
                                    Next
                                End If
                            End If
                        End If
                    Next
                End If
                WallUsageDisplay = 0

                標準壁表示ToolStripMenuItem.Checked = True
                斜め壁表示ToolStripMenuItem.Checked = False
                Panel筋かい表.Visible = False
                ShowBraceDiagram()
                If サブパネルToolStripMenuItem.Checked = True Then
                    Panel筋かい表.Visible = True
                Else
                    Panel筋かい表.Visible = False
                End If

                HozonCHK = True
                Call ProcessCadData()
                Call CalculateFloorDiagnosis()
                Call CalculateWallDiagnosis()
                Call GamenSaihyoji() '画面書き直し
        End Select
        戻るToolStripMenuItem.Enabled = False
        ToolStrip戻る.Enabled = False
    End Sub

    ''' <summary>
    ''' Forwards the 属性移動設定 button click to ApplyMoveOffset with no checks of its own.
    ''' </summary>
    Private Sub InvokeFrameCheck(sender As System.Object, e As System.EventArgs) Handles Button属性移動設定.Click
        ApplyMoveOffset()
    End Sub
End Class
End Namespace
