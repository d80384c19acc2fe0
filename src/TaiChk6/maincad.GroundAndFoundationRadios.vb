' Keeps the form's option groups in step with the user's choices. Each radio group handler
' highlights the checked button in light cyan, puts Messages.SelectedMark() on it and blanks the
' others. The foundation group also records a class of 1, 2 or 3 in SharedState.KisoBunRui and
' shows that class's text in Label基礎仕様. The class reaches the drawing only when the convert button
' is clicked: that writes it into column 23 of matching SharedState.CadData rows, runs the
' recalculation chain, and then stores the class in KisoSiyoHenkoChk as the last confirmed value.
' The checkbox handlers unlock a finding text box or a set of tile checkboxes, and clear them
' again when switched off.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One handler serves all six ground radios. It reads only the current Checked states and
    ''' rewrites the color and text of every button in the group. Each call therefore leaves the
    ''' group matching whichever button is checked at that moment, and a second call during the same
    ''' switch repeats the same work. When no button is checked, no branch matches and the group
    ''' keeps its previous look.
    ''' </summary>
    Private Sub OnGroundRadioChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroundBadRadio3.CheckedChanged, GroundBadRadio2.CheckedChanged, GroundBadRadio1.CheckedChanged, Radio地盤普通.CheckedChanged, Radio地盤良い.CheckedChanged, GroundQualityGoodRadio.CheckedChanged
        If Radio地盤良い.Checked Then
            ' The checked button gets the highlight color and every other button is reset to the
            ' system Control color, so a highlight from an earlier choice cannot remain.
            Radio地盤良い.BackColor = Color.FromArgb(192, 255, 255)
            GroundQualityGoodRadio.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio地盤普通.BackColor = Color.FromKnownColor(KnownColor.Control)
            GroundBadRadio1.BackColor = Color.FromKnownColor(KnownColor.Control)
            GroundBadRadio2.BackColor = Color.FromKnownColor(KnownColor.Control)
            GroundBadRadio3.BackColor = Color.FromKnownColor(KnownColor.Control)

            ' The marker text goes only on the checked button; blanking the other five keeps
            ' exactly one mark visible in the group.
            Radio地盤良い.Text = Messages.SelectedMark()
            GroundQualityGoodRadio.Text = ""
            Radio地盤普通.Text = ""
            GroundBadRadio1.Text = ""
            GroundBadRadio2.Text = ""
            GroundBadRadio3.Text = ""

        ElseIf GroundQualityGoodRadio.Checked Then
            Radio地盤良い.BackColor = Color.FromKnownColor(KnownColor.Control)
            GroundQualityGoodRadio.BackColor = Color.FromArgb(192, 255, 255)
            Radio地盤普通.BackColor = Color.FromKnownColor(KnownColor.Control)
            GroundBadRadio1.BackColor = Color.FromKnownColor(KnownColor.Control)
            GroundBadRadio2.BackColor = Color.FromKnownColor(KnownColor.Control)
            GroundBadRadio3.BackColor = Color.FromKnownColor(KnownColor.Control)

            Radio地盤良い.Text = ""
            GroundQualityGoodRadio.Text = Messages.SelectedMark()
            Radio地盤普通.Text = ""
            GroundBadRadio1.Text = ""
            GroundBadRadio2.Text = ""
            GroundBadRadio3.Text = ""

        ElseIf Radio地盤普通.Checked Then
            Radio地盤良い.BackColor = Color.FromKnownColor(KnownColor.Control)
            GroundQualityGoodRadio.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio地盤普通.BackColor = Color.FromArgb(192, 255, 255)
            GroundBadRadio1.BackColor = Color.FromKnownColor(KnownColor.Control)
            GroundBadRadio2.BackColor = Color.FromKnownColor(KnownColor.Control)
            GroundBadRadio3.BackColor = Color.FromKnownColor(KnownColor.Control)

            Radio地盤良い.Text = ""
            GroundQualityGoodRadio.Text = ""
            Radio地盤普通.Text = Messages.SelectedMark()
            GroundBadRadio1.Text = ""
            GroundBadRadio2.Text = ""
            GroundBadRadio3.Text = ""

        ElseIf GroundBadRadio1.Checked Then
            Radio地盤良い.BackColor = Color.FromKnownColor(KnownColor.Control)
            GroundQualityGoodRadio.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio地盤普通.BackColor = Color.FromKnownColor(KnownColor.Control)
            GroundBadRadio1.BackColor = Color.FromArgb(192, 255, 255)
            GroundBadRadio2.BackColor = Color.FromKnownColor(KnownColor.Control)
            GroundBadRadio3.BackColor = Color.FromKnownColor(KnownColor.Control)

            Radio地盤良い.Text = ""
            GroundQualityGoodRadio.Text = ""
            Radio地盤普通.Text = ""
            GroundBadRadio1.Text = Messages.SelectedMark()
            GroundBadRadio2.Text = ""
            GroundBadRadio3.Text = ""

        ElseIf GroundBadRadio2.Checked Then
            Radio地盤良い.BackColor = Color.FromKnownColor(KnownColor.Control)
            GroundQualityGoodRadio.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio地盤普通.BackColor = Color.FromKnownColor(KnownColor.Control)
            GroundBadRadio1.BackColor = Color.FromKnownColor(KnownColor.Control)
            GroundBadRadio2.BackColor = Color.FromArgb(192, 255, 255)
            GroundBadRadio3.BackColor = Color.FromKnownColor(KnownColor.Control)

            Radio地盤良い.Text = ""
            GroundQualityGoodRadio.Text = ""
            Radio地盤普通.Text = ""
            GroundBadRadio1.Text = ""
            GroundBadRadio2.Text = Messages.SelectedMark()
            GroundBadRadio3.Text = ""

        ElseIf GroundBadRadio3.Checked Then
            Radio地盤良い.BackColor = Color.FromKnownColor(KnownColor.Control)
            GroundQualityGoodRadio.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio地盤普通.BackColor = Color.FromKnownColor(KnownColor.Control)
            GroundBadRadio1.BackColor = Color.FromKnownColor(KnownColor.Control)
            GroundBadRadio2.BackColor = Color.FromKnownColor(KnownColor.Control)
            GroundBadRadio3.BackColor = Color.FromArgb(192, 255, 255)

            Radio地盤良い.Text = ""
            GroundQualityGoodRadio.Text = ""
            Radio地盤普通.Text = ""
            GroundBadRadio1.Text = ""
            GroundBadRadio2.Text = ""
            GroundBadRadio3.Text = Messages.SelectedMark()
        End If
    End Sub
    ''' <summary>
    ''' Uses the same pattern as the ground group, for Radio地形平坦 and the three cut radios. Nothing
    ''' outside these four buttons is changed here, and no value is stored.
    ''' </summary>
    Private Sub OnTerrainTypeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TerrainCutRadio3.CheckedChanged, TerrainCutRadio2.CheckedChanged, TerrainCutRadio1.CheckedChanged, Radio地形平坦.CheckedChanged

        If Radio地形平坦.Checked Then
            Radio地形平坦.BackColor = Color.FromArgb(192, 255, 255)
            TerrainCutRadio1.BackColor = Color.FromKnownColor(KnownColor.Control)
            TerrainCutRadio2.BackColor = Color.FromKnownColor(KnownColor.Control)
            TerrainCutRadio3.BackColor = Color.FromKnownColor(KnownColor.Control)

            Radio地形平坦.Text = Messages.SelectedMark()
            TerrainCutRadio1.Text = ""
            TerrainCutRadio2.Text = ""
            TerrainCutRadio3.Text = ""

        ElseIf TerrainCutRadio1.Checked Then
            Radio地形平坦.BackColor = Color.FromKnownColor(KnownColor.Control)
            TerrainCutRadio1.BackColor = Color.FromArgb(192, 255, 255)
            TerrainCutRadio2.BackColor = Color.FromKnownColor(KnownColor.Control)
            TerrainCutRadio3.BackColor = Color.FromKnownColor(KnownColor.Control)

            Radio地形平坦.Text = ""
            TerrainCutRadio1.Text = Messages.SelectedMark()
            TerrainCutRadio2.Text = ""
            TerrainCutRadio3.Text = ""

        ElseIf TerrainCutRadio2.Checked Then
            Radio地形平坦.BackColor = Color.FromKnownColor(KnownColor.Control)
            TerrainCutRadio1.BackColor = Color.FromKnownColor(KnownColor.Control)
            TerrainCutRadio2.BackColor = Color.FromArgb(192, 255, 255)
            TerrainCutRadio3.BackColor = Color.FromKnownColor(KnownColor.Control)

            Radio地形平坦.Text = ""
            TerrainCutRadio1.Text = ""
            TerrainCutRadio2.Text = Messages.SelectedMark()
            TerrainCutRadio3.Text = ""

        ElseIf TerrainCutRadio3.Checked Then
            Radio地形平坦.BackColor = Color.FromKnownColor(KnownColor.Control)
            TerrainCutRadio1.BackColor = Color.FromKnownColor(KnownColor.Control)
            TerrainCutRadio2.BackColor = Color.FromKnownColor(KnownColor.Control)
            TerrainCutRadio3.BackColor = Color.FromArgb(192, 255, 255)

            Radio地形平坦.Text = ""
            TerrainCutRadio1.Text = ""
            TerrainCutRadio2.Text = ""
            TerrainCutRadio3.Text = Messages.SelectedMark()
        End If
    End Sub
    ''' <summary>
    ''' Unlike the two groups above, this handler also sets the foundation class.
    ''' FoundationRebarRadio1 gives 1. FoundationRebarRadio2, FoundationPlainRadio1,
    ''' FoundationUnreinforcedRadio3 and FoundationCobbleRadio1 give 2. FoundationPlainRadio2,
    ''' FoundationCobbleRadio2 and Radio基礎その他 give 3. Only KisoBunRui and the label change; drawn
    ''' lines keep their class until the convert button is clicked.
    ''' </summary>
    Private Sub Radio基礎その他_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Radio基礎その他.CheckedChanged, FoundationCobbleRadio2.CheckedChanged, FoundationCobbleRadio1.CheckedChanged, FoundationPlainRadio2.CheckedChanged, FoundationPlainRadio1.CheckedChanged, FoundationRebarRadio2.CheckedChanged, FoundationRebarRadio1.CheckedChanged, FoundationUnreinforcedRadio3.CheckedChanged

        ' Branches are tested in this order, so if two buttons ever read as checked during a
        ' switch, the earlier branch wins for that call.
        If FoundationRebarRadio1.Checked Then
            FoundationRebarRadio1.BackColor = Color.FromArgb(192, 255, 255)
            FoundationRebarRadio2.BackColor = Color.FromKnownColor(KnownColor.Control)
            FoundationPlainRadio1.BackColor = Color.FromKnownColor(KnownColor.Control)
            FoundationPlainRadio2.BackColor = Color.FromKnownColor(KnownColor.Control)
            FoundationUnreinforcedRadio3.BackColor = Color.FromKnownColor(KnownColor.Control)
            FoundationCobbleRadio1.BackColor = Color.FromKnownColor(KnownColor.Control)
            FoundationCobbleRadio2.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio基礎その他.BackColor = Color.FromKnownColor(KnownColor.Control)

            FoundationRebarRadio1.Text = Messages.SelectedMark()
            FoundationRebarRadio2.Text = ""
            FoundationPlainRadio1.Text = ""
            FoundationPlainRadio2.Text = ""
            FoundationUnreinforcedRadio3.Text = ""
            FoundationCobbleRadio1.Text = ""
            FoundationCobbleRadio2.Text = ""
            Radio基礎その他.Text = ""

            ' Class 1 is reached only from this button. ConfirmFoundationClassChange reads the
            ' value when the user converts the drawing.
            SharedState.KisoBunRui = 1
            Label基礎仕様.Text = Messages.FoundationSpecClass1Text()

        ElseIf FoundationRebarRadio2.Checked Then
            FoundationRebarRadio1.BackColor = Color.FromKnownColor(KnownColor.Control)
            FoundationRebarRadio2.BackColor = Color.FromArgb(192, 255, 255)
            FoundationPlainRadio1.BackColor = Color.FromKnownColor(KnownColor.Control)
            FoundationPlainRadio2.BackColor = Color.FromKnownColor(KnownColor.Control)
            FoundationUnreinforcedRadio3.BackColor = Color.FromKnownColor(KnownColor.Control)
            FoundationCobbleRadio1.BackColor = Color.FromKnownColor(KnownColor.Control)
            FoundationCobbleRadio2.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio基礎その他.BackColor = Color.FromKnownColor(KnownColor.Control)

            FoundationRebarRadio1.Text = ""
            FoundationRebarRadio2.Text = Messages.SelectedMark()
            FoundationPlainRadio1.Text = ""
            FoundationPlainRadio2.Text = ""
            FoundationUnreinforcedRadio3.Text = ""
            FoundationCobbleRadio1.Text = ""
            FoundationCobbleRadio2.Text = ""
            Radio基礎その他.Text = ""

            ' The label text follows the class, not the button, so all four class-2 buttons show
            ' the same label text.
            SharedState.KisoBunRui = 2
            Label基礎仕様.Text = Messages.FoundationSpecClass2Text()


        ElseIf FoundationPlainRadio1.Checked Then
            FoundationRebarRadio1.BackColor = Color.FromKnownColor(KnownColor.Control)
            FoundationRebarRadio2.BackColor = Color.FromKnownColor(KnownColor.Control)
            FoundationPlainRadio1.BackColor = Color.FromArgb(192, 255, 255)
            FoundationPlainRadio2.BackColor = Color.FromKnownColor(KnownColor.Control)
            FoundationUnreinforcedRadio3.BackColor = Color.FromKnownColor(KnownColor.Control)
            FoundationCobbleRadio1.BackColor = Color.FromKnownColor(KnownColor.Control)
            FoundationCobbleRadio2.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio基礎その他.BackColor = Color.FromKnownColor(KnownColor.Control)

            FoundationRebarRadio1.Text = ""
            FoundationRebarRadio2.Text = ""
            FoundationPlainRadio1.Text = Messages.SelectedMark()
            FoundationPlainRadio2.Text = ""
            FoundationUnreinforcedRadio3.Text = ""
            FoundationCobbleRadio1.Text = ""
            FoundationCobbleRadio2.Text = ""
            Radio基礎その他.Text = ""

            ' Gives the same class and label as FoundationRebarRadio2; only the highlighted button
            ' differs.
            SharedState.KisoBunRui = 2
            Label基礎仕様.Text = Messages.FoundationSpecClass2Text()

        ElseIf FoundationUnreinforcedRadio3.Checked Then
            FoundationRebarRadio1.BackColor = Color.FromKnownColor(KnownColor.Control)
            FoundationRebarRadio2.BackColor = Color.FromKnownColor(KnownColor.Control)
            FoundationPlainRadio1.BackColor = Color.FromKnownColor(KnownColor.Control)
            FoundationPlainRadio2.BackColor = Color.FromKnownColor(KnownColor.Control)
            FoundationUnreinforcedRadio3.BackColor = Color.FromArgb(192, 255, 255)
            FoundationCobbleRadio1.BackColor = Color.FromKnownColor(KnownColor.Control)
            FoundationCobbleRadio2.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio基礎その他.BackColor = Color.FromKnownColor(KnownColor.Control)

            FoundationRebarRadio1.Text = ""
            FoundationRebarRadio2.Text = ""
            FoundationPlainRadio1.Text = ""
            FoundationPlainRadio2.Text = ""
            FoundationUnreinforcedRadio3.Text = Messages.SelectedMark()
            FoundationCobbleRadio1.Text = ""
            FoundationCobbleRadio2.Text = ""
            Radio基礎その他.Text = ""

            ' Also class 2, even though this branch is tested before FoundationPlainRadio2, which
            ' gives class 3.
            SharedState.KisoBunRui = 2
            Label基礎仕様.Text = Messages.FoundationSpecClass2Text()

        ElseIf FoundationPlainRadio2.Checked Then
            FoundationRebarRadio1.BackColor = Color.FromKnownColor(KnownColor.Control)
            FoundationRebarRadio2.BackColor = Color.FromKnownColor(KnownColor.Control)
            FoundationPlainRadio1.BackColor = Color.FromKnownColor(KnownColor.Control)
            FoundationPlainRadio2.BackColor = Color.FromArgb(192, 255, 255)
            FoundationUnreinforcedRadio3.BackColor = Color.FromKnownColor(KnownColor.Control)
            FoundationCobbleRadio1.BackColor = Color.FromKnownColor(KnownColor.Control)
            FoundationCobbleRadio2.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio基礎その他.BackColor = Color.FromKnownColor(KnownColor.Control)

            FoundationRebarRadio1.Text = ""
            FoundationRebarRadio2.Text = ""
            FoundationPlainRadio1.Text = ""
            FoundationPlainRadio2.Text = Messages.SelectedMark()
            FoundationUnreinforcedRadio3.Text = ""
            FoundationCobbleRadio1.Text = ""
            FoundationCobbleRadio2.Text = ""
            Radio基礎その他.Text = ""

            ' First branch in the chain that sets class 3.
            SharedState.KisoBunRui = 3
            Label基礎仕様.Text = Messages.FoundationSpecClass3Text()

        ElseIf FoundationCobbleRadio1.Checked Then
            FoundationRebarRadio1.BackColor = Color.FromKnownColor(KnownColor.Control)
            FoundationRebarRadio2.BackColor = Color.FromKnownColor(KnownColor.Control)
            FoundationPlainRadio1.BackColor = Color.FromKnownColor(KnownColor.Control)
            FoundationPlainRadio2.BackColor = Color.FromKnownColor(KnownColor.Control)
            FoundationUnreinforcedRadio3.BackColor = Color.FromKnownColor(KnownColor.Control)
            FoundationCobbleRadio1.BackColor = Color.FromArgb(192, 255, 255)
            FoundationCobbleRadio2.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio基礎その他.BackColor = Color.FromKnownColor(KnownColor.Control)

            FoundationRebarRadio1.Text = ""
            FoundationRebarRadio2.Text = ""
            FoundationPlainRadio1.Text = ""
            FoundationPlainRadio2.Text = ""
            FoundationUnreinforcedRadio3.Text = ""
            FoundationCobbleRadio1.Text = Messages.SelectedMark()
            FoundationCobbleRadio2.Text = ""
            Radio基礎その他.Text = ""

            ' Class 2, matching FoundationRebarRadio2 and FoundationPlainRadio1 rather than its
            ' partner FoundationCobbleRadio2.
            SharedState.KisoBunRui = 2
            Label基礎仕様.Text = Messages.FoundationSpecClass2Text()

        ElseIf FoundationCobbleRadio2.Checked Then
            FoundationRebarRadio1.BackColor = Color.FromKnownColor(KnownColor.Control)
            FoundationRebarRadio2.BackColor = Color.FromKnownColor(KnownColor.Control)
            FoundationPlainRadio1.BackColor = Color.FromKnownColor(KnownColor.Control)
            FoundationPlainRadio2.BackColor = Color.FromKnownColor(KnownColor.Control)
            FoundationUnreinforcedRadio3.BackColor = Color.FromKnownColor(KnownColor.Control)
            FoundationCobbleRadio1.BackColor = Color.FromKnownColor(KnownColor.Control)
            FoundationCobbleRadio2.BackColor = Color.FromArgb(192, 255, 255)
            Radio基礎その他.BackColor = Color.FromKnownColor(KnownColor.Control)

            FoundationRebarRadio1.Text = ""
            FoundationRebarRadio2.Text = ""
            FoundationPlainRadio1.Text = ""
            FoundationPlainRadio2.Text = ""
            FoundationUnreinforcedRadio3.Text = ""
            FoundationCobbleRadio1.Text = ""
            FoundationCobbleRadio2.Text = Messages.SelectedMark()
            Radio基礎その他.Text = ""

            ' Class 3, unlike FoundationCobbleRadio1 above, which gives 2.
            SharedState.KisoBunRui = 3
            Label基礎仕様.Text = Messages.FoundationSpecClass3Text()

        ElseIf Radio基礎その他.Checked Then
            FoundationRebarRadio1.BackColor = Color.FromKnownColor(KnownColor.Control)
            FoundationRebarRadio2.BackColor = Color.FromKnownColor(KnownColor.Control)
            FoundationPlainRadio1.BackColor = Color.FromKnownColor(KnownColor.Control)
            FoundationPlainRadio2.BackColor = Color.FromKnownColor(KnownColor.Control)
            FoundationUnreinforcedRadio3.BackColor = Color.FromKnownColor(KnownColor.Control)
            FoundationCobbleRadio1.BackColor = Color.FromKnownColor(KnownColor.Control)
            FoundationCobbleRadio2.BackColor = Color.FromKnownColor(KnownColor.Control)
            Radio基礎その他.BackColor = Color.FromArgb(192, 255, 255)

            FoundationRebarRadio1.Text = ""
            FoundationRebarRadio2.Text = ""
            FoundationPlainRadio1.Text = ""
            FoundationPlainRadio2.Text = ""
            FoundationUnreinforcedRadio3.Text = ""
            FoundationCobbleRadio1.Text = ""
            FoundationCobbleRadio2.Text = ""
            Radio基礎その他.Text = Messages.SelectedMark()

            ' Radio基礎その他 also gives class 3, the same as FoundationPlainRadio2 and
            ' FoundationCobbleRadio2.
            SharedState.KisoBunRui = 3

            Label基礎仕様.Text = Messages.FoundationSpecClass3Text()

        End If
    End Sub
    ''' <summary>
    ''' Applies SharedState.KisoBunRui to the drawn foundation lines and then recalculates. Yes
    ''' overwrites every matching line. No overwrites only lines still holding the last confirmed
    ''' class. Cancel changes no line and keeps KisoSiyoHenkoChk. Every other path sets it to
    ''' KisoBunRui.
    ''' </summary>
    Private Sub ConfirmFoundationClassChange(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button基礎仕様変換.Click

        ' With no drawn lines the dialog is skipped, and only the confirmed class is updated
        ' below. The dialog's default is the third button, Cancel, so pressing Enter leaves the
        ' drawing untouched.
        If SharedState.LineCount >= 1 Then
            Select Case MessageBox.Show(Messages.FoundationConvertQuestion(), Messages.ConfirmTitle(), MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button3)
                Case Windows.Forms.DialogResult.Yes
                    ' The wait cursor is set before the loop and is restored only after the whole
                    ' recalculation chain below has finished.
                    Cursor.Current = Cursors.WaitCursor

                    Dim ix As Integer
                    ' Rows are visited from 1 to LineCount, so row 0 of CadData is never read or
                    ' written here.
                    For ix = 1 To SharedState.LineCount
                        ' Only rows whose column 0 holds 4 and whose column 8 holds 1 are changed,
                        ' and column 23 gets the new class whatever it held before. For example,
                        ' with KisoBunRui = 3, a matching row holding 1 and one holding 2 both
                        ' become 3.
                        If SharedState.CadData(ix, 0) = 4 And SharedState.CadData(ix, 8) = 1 Then
                            SharedState.CadData(ix, 23) = SharedState.KisoBunRui
                        End If
                        ' Rows whose column 0 holds 201 follow the same rule as the rows holding
                        ' 4. A row can match at most one of the two tests, because column 0 holds
                        ' a single value.
                        If SharedState.CadData(ix, 0) = 201 And SharedState.CadData(ix, 8) = 1 Then
                            SharedState.CadData(ix, 23) = SharedState.KisoBunRui
                        End If

                    Next
                Case Windows.Forms.DialogResult.No
                    Cursor.Current = Cursors.WaitCursor

                    Dim ix As Integer
                    For ix = 1 To SharedState.LineCount
                        ' An extra test on column 23 means only rows still carrying the last
                        ' confirmed class follow the change. For example, with KisoSiyoHenkoChk =
                        ' 2 and KisoBunRui = 3, a matching row holding 2 becomes 3, while one
                        ' holding 1 keeps 1.
                        If SharedState.CadData(ix, 0) = 4 And SharedState.CadData(ix, 23) = SharedState.KisoSiyoHenkoChk And SharedState.CadData(ix, 8) = 1 Then
                            SharedState.CadData(ix, 23) = SharedState.KisoBunRui
                        End If
                        ' Rows holding 201 in column 0 get the same three-part test as the rows
                        ' holding 4 above.
                        If SharedState.CadData(ix, 0) = 201 And SharedState.CadData(ix, 23) = SharedState.KisoSiyoHenkoChk And SharedState.CadData(ix, 8) = 1 Then
                            SharedState.CadData(ix, 23) = SharedState.KisoBunRui
                        End If

                    Next
                ' Cancel, including closing the dialog, returns at once. No recalculation runs and
                ' KisoSiyoHenkoChk is not updated, so a later No still matches rows against the
                ' older class.
                Case Else
                    Exit Sub
            End Select
            ' _isCalculating stays True across the recalculation steps and is reset after them.
            ' ApplyFormInputs runs before ProcessCadData, and both run after the column 23
            ' rewrite, so every later step sees the new classes.
            _isCalculating = True
            ApplyFormInputs()
            ProcessCadData()
            評点算定1()
            ' Screen refresh comes last, after the scoring step, so it shows the recalculated
            ' results.
            GamenSaihyoji()
            _isCalculating = False
            Cursor.Current = Cursors.Default
        End If
' Reached after Yes, after No, and in the case with no lines, but not after Cancel.
SkipConversion:
        ' The next No pass compares column 23 against the value stored here. For example, after
        ' converting to 3, a later change to 2 answered with No touches only the rows that hold 3.
        SharedState.KisoSiyoHenkoChk = SharedState.KisoBunRui
    End Sub
    ''' <summary>
    ''' Unchecking PrecisionGroundCheck7 erases Text精密地盤所見 and disables it, so the note is lost
    ''' rather than hidden. Checking it again only re-enables an empty box.
    ''' </summary>
    Private Sub OnPrecisionGroundNoteCheckChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrecisionGroundCheck7.CheckedChanged
        If PrecisionGroundCheck7.Checked Then
            Text精密地盤所見.Enabled = True
        Else
            Text精密地盤所見.Text = ""
            Text精密地盤所見.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Follows the same rule with PrecisionPlaneCheck6 and Text精密構面所見: unchecking discards the
    ''' typed text.
    ''' </summary>
    Private Sub OnPrecisionFramingCheckChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrecisionPlaneCheck6.CheckedChanged
        If PrecisionPlaneCheck6.Checked Then
            Text精密構面所見.Enabled = True
        Else
            Text精密構面所見.Text = ""
            Text精密構面所見.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Follows the same rule with PrecisionFramingCheck4 and Text精密横架材所見.
    ''' </summary>
    Private Sub OnPrecisionJoistCheckChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrecisionFramingCheck4.CheckedChanged
        If PrecisionFramingCheck4.Checked Then
            Text精密横架材所見.Enabled = True
        Else
            Text精密横架材所見.Text = ""
            Text精密横架材所見.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Only Radio屋根落下瓦 unlocks the five ridge and flat tile checkboxes. Radio屋根落下金属 or Radio屋根落下該当無
    ''' locks and clears all five, so no tile option stays ticked under either choice. If none of
    ''' the three radios is checked, nothing changes.
    ''' </summary>
    Private Sub OnRoofFallTileChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Radio屋根落下該当無.CheckedChanged, Radio屋根落下金属.CheckedChanged, Radio屋根落下瓦.CheckedChanged
        If Radio屋根落下瓦.Checked Then
            RoofFallingRidgeTile1CheckBox.Enabled = True
            RoofFallingRidgeTile2CheckBox.Enabled = True
            RoofFallingFlatTile1CheckBox.Enabled = True
            RoofFallingFlatTile2CheckBox.Enabled = True
            RoofFallingFlatTile3CheckBox.Enabled = True

        ElseIf Radio屋根落下金属.Checked Or Radio屋根落下該当無.Checked Then
            RoofFallingRidgeTile1CheckBox.Enabled = False
            RoofFallingRidgeTile2CheckBox.Enabled = False
            RoofFallingFlatTile1CheckBox.Enabled = False
            RoofFallingFlatTile2CheckBox.Enabled = False
            RoofFallingFlatTile3CheckBox.Enabled = False

            ' Disabling a checkbox keeps its check mark, so the marks are cleared explicitly after
            ' locking.
            RoofFallingRidgeTile1CheckBox.Checked = False
            RoofFallingRidgeTile2CheckBox.Checked = False
            RoofFallingFlatTile1CheckBox.Checked = False
            RoofFallingFlatTile2CheckBox.Checked = False
            RoofFallingFlatTile3CheckBox.Checked = False

        End If
    End Sub

    ''' <summary>
    ''' Each of the six part checkboxes pairs by number with one finding text box. Unchecking clears
    ''' and disables that box, and checking re-enables it empty.
    ''' </summary>
    Private Sub OnPrecisionPart1CheckChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckPrecisionPart1.CheckedChanged
        If CheckPrecisionPart1.Checked Then
            TextPrecisionPartFinding1.Enabled = True
        Else
            TextPrecisionPartFinding1.Text = ""
            TextPrecisionPartFinding1.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Part 2 pairs with TextPrecisionPartFinding2; the text is cleared before the box is disabled,
    ''' so no old note reappears when it is enabled again.
    ''' </summary>
    Private Sub OnPrecisionPart2CheckChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckPrecisionPart2.CheckedChanged
        If CheckPrecisionPart2.Checked Then
            TextPrecisionPartFinding2.Enabled = True
        Else
            TextPrecisionPartFinding2.Text = ""
            TextPrecisionPartFinding2.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Part 3 pairs with TextPrecisionPartFinding3 under the same clear-then-disable rule.
    ''' </summary>
    Private Sub OnPrecisionPart3CheckChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckPrecisionPart3.CheckedChanged
        If CheckPrecisionPart3.Checked Then
            TextPrecisionPartFinding3.Enabled = True
        Else
            TextPrecisionPartFinding3.Text = ""
            TextPrecisionPartFinding3.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Part 4 pairs with TextPrecisionPartFinding4 under the same clear-then-disable rule.
    ''' </summary>
    Private Sub OnPrecisionPart4CheckChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckPrecisionPart4.CheckedChanged
        If CheckPrecisionPart4.Checked Then
            TextPrecisionPartFinding4.Enabled = True
        Else
            TextPrecisionPartFinding4.Text = ""
            TextPrecisionPartFinding4.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Part 5 pairs with TextPrecisionPartFinding5 under the same clear-then-disable rule.
    ''' </summary>
    Private Sub OnPrecisionPart5CheckChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckPrecisionPart5.CheckedChanged
        If CheckPrecisionPart5.Checked Then
            TextPrecisionPartFinding5.Enabled = True
        Else
            TextPrecisionPartFinding5.Text = ""
            TextPrecisionPartFinding5.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Part 6 pairs with TextPrecisionPartFinding6 under the same clear-then-disable rule.
    ''' </summary>
    Private Sub OnPrecisionPart6CheckChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckPrecisionPart6.CheckedChanged
        If CheckPrecisionPart6.Checked Then
            TextPrecisionPartFinding6.Enabled = True
        Else
            TextPrecisionPartFinding6.Text = ""
            TextPrecisionPartFinding6.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The click only delegates to UpdateColumnCounts. Unlike the convert button, no dialog, cursor
    ''' change or _isCalculating handling happens here.
    ''' </summary>
    Private Sub OnEvaluateClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button精密独立柱算定.Click
        UpdateColumnCounts()
    End Sub

    Private Sub OnOtherStrengthRadioChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Radioその他耐力算定2.CheckedChanged, Radioその他耐力算定1.CheckedChanged

    End Sub

End Class
End Namespace
