' Handlers on the main form for its calculation-option panels. Opening a panel disables the menus,
' group boxes, tool strip and tab control, and closing it turns them back on, so the panel works
' like a modal dialog inside the form. Other handlers flip a shared flag and update a label's
' text, run the diagnosis calculations in a fixed order after checking story heights, and
' bulk-apply joint coefficients to wall records in SharedState.CadData. The last handler saves the
' applied coefficients in SharedState.KabeSiyoHenkoChk, and its next run compares records against
' those saved values to find the ones still unchanged.
Imports System.Math
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Closes the calculation-change panel by re-enabling the controls its opening disabled. The
    ''' reading-history menu comes back only when SharedState.KOJIFOLDACount is above zero, and the
    ''' second display menu only when SharedState.KanaKeisanCHK is 1, so those two stay disabled
    ''' when their condition does not hold.
    ''' </summary>
    Private Sub HideCalcChangePanel(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button計内変戻る.Click
        Dim Msg8 As String = ""

        ファイルToolStripMenuItem.Enabled = True
        If SharedState.KOJIFOLDACount > 0 Then
            読込履歴ToolStripMenuItem.Enabled = True
        End If
        編集ToolStripMenuItem.Enabled = True
        表示ToolStripMenuItem.Enabled = True
        If SharedState.KanaKeisanCHK = 1 Then 表示２ToolStripMenuItem.Enabled = True
        印刷ToolStripMenuItem.Enabled = True
        環境設定ToolStripMenuItem.Enabled = True
        ヘルプToolStripMenuItem.Enabled = True
        GroupBox1.Enabled = True
        GroupBox2.Enabled = True

        ' Processes pending window messages so the re-enabled menus and group boxes repaint before
        ' the remaining controls change.
        System.Windows.Forms.Application.DoEvents()

        Panel入力状態.Enabled = True
        ToolStrip1.Enabled = True
        TabControl1.Enabled = True

        ' After the panel is hidden, selecting Panel設計概要 gives focus to a visible control in the
        ' form body.
        Panel計算内容変更.Visible = False
        Panel設計概要.Select()

    End Sub

    ''' <summary>
    ''' Each click inverts SharedState.DFRenkabe and writes the text that matches its new value.
    ''' SharedState.Miman900Chk picks the label: Label304 when it is True, Label245 otherwise. For
    ''' example, with Miman900Chk True and DFRenkabe False, Label304 gets the Messages.nyq text and
    ''' the flag becomes True. The label that was not picked keeps its old text.
    ''' </summary>
    Private Sub ToggleLabelText(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button計内変方法.Click

        If SharedState.Miman900Chk = True Then
            If SharedState.DFRenkabe = False Then
                Label304.Text = Messages.nyq()
                SharedState.DFRenkabe = True
            Else
                Label304.Text = Messages.nyr()
                SharedState.DFRenkabe = False
            End If
        Else
            If SharedState.DFRenkabe = False Then
                Label245.Text = Messages.nys()
                SharedState.DFRenkabe = True
            Else
                Label245.Text = Messages.nyt()
                SharedState.DFRenkabe = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Before calculating, every story of the selected building height must have a non-zero height.
    ''' Val returns 0 for blank or non-numeric text, so an empty box also stops the run. If none of
    ''' the three story radio buttons is checked, no height is checked at all.
    ''' </summary>
    Private Sub RunSeismicCheck(ByVal sender As Object, ByVal e As System.EventArgs)

        If Radio平家建.Checked = True Then
            If Val(StoryHeightFirstFloorTextBox.Text) = 0 Then
                MessageBox.Show(Messages.ºъ(), Messages.imf(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
        ElseIf Radio２階建.Checked = True Then
            If Val(StoryHeightFirstFloorTextBox.Text) = 0 Or Val(StoryHeightSecondFloorTextBox.Text) = 0 Then
                MessageBox.Show(Messages.ºъ(), Messages.imf(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
        ElseIf Radio３階建.Checked = True Then
            If Val(StoryHeightFirstFloorTextBox.Text) = 0 Or Val(StoryHeightSecondFloorTextBox.Text) = 0 Or Val(StoryHeightThirdFloorTextBox.Text) = 0 Then
                MessageBox.Show(Messages.ºъ(), Messages.imf(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
        End If

        ' The wait cursor stays up for all five calculation calls and is set back to the default
        ' just before the completion message.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' The construction-method code is taken from the radio buttons only when it is outside 1
        ' to 3, so a valid code set earlier is kept. If none of the three method buttons is
        ' checked, the code stays out of range.
        If SharedState.TaiShindanKOHO < 1 Or SharedState.TaiShindanKOHO > 3 Then
            If Radio在来軸組.Checked = True Then
                SharedState.TaiShindanKOHO = 1
            ElseIf Radio伝統構法.Checked = True Then
                SharedState.TaiShindanKOHO = 2
            ElseIf Radio枠組工法.Checked = True Then
                SharedState.TaiShindanKOHO = 3
            End If
        End If

        ' _isCalculating is True only while these calls run. They run in this order: the form
        ' inputs are applied first, then the CAD data is processed and checked, then the floor and
        ' wall diagnoses are calculated.
        _isCalculating = True

        Call ApplyFormInputs()
        Call ProcessCadData()
        Call CheckAndReport()
        Call CalculateFloorDiagnosis()
        Call CalculateWallDiagnosis()

        _isCalculating = False
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default


        MessageBox.Show(Messages.nyo, Messages.nyp(), MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    ''' <summary>
    ''' Opens the shape-factor panel and disables the rest of the form, the reverse of
    ''' HideShapeFactorPanel. All optional labels are hidden first, and then one set is shown,
    ''' chosen by SharedState.TairyokuKeisan. For any value other than 1, 11, 2 or 22, the panel
    ''' opens with all of these labels and text boxes hidden.
    ''' </summary>
    Private Sub ShowShapeFactorPanel(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button形状割増係数.Click

        ファイルToolStripMenuItem.Enabled = False
        読込履歴ToolStripMenuItem.Enabled = False
        編集ToolStripMenuItem.Enabled = False
        表示ToolStripMenuItem.Enabled = False
        表示２ToolStripMenuItem.Enabled = False
        印刷ToolStripMenuItem.Enabled = False
        環境設定ToolStripMenuItem.Enabled = False
        ヘルプToolStripMenuItem.Enabled = False
        GroupBox1.Enabled = False
        GroupBox2.Enabled = False

        System.Windows.Forms.Application.DoEvents()

        Panel入力状態.Enabled = False
        ToolStrip1.Enabled = False
        TabControl1.Enabled = False

        ShapeFactorText1.Visible = False
        ShapeFactorText2.Visible = False
        ShapeFactorText3.Visible = False
        Label247.Visible = False
        Label248.Visible = False
        Label249.Visible = False
        Label250.Visible = False
        Label251.Visible = False
        Label252.Visible = False
        Label42.Visible = False
        Label43.Visible = False
        Label230.Visible = False

        ' Label42, Label43 and Label230 are moved onto the positions of Label247, Label248 and
        ' Label249, so either set appears in the same place in the panel.
        Label42.Top = Label247.Top
        Label43.Top = Label248.Top
        Label230.Top = Label249.Top
        Label42.Left = Label247.Left
        Label43.Left = Label248.Left
        Label230.Left = Label249.Left

        ' Values 1 and 11 show the Label247 to Label249 set and also rewrite Label248's text.
        ' Values 2 and 22 show the Label42 set instead. Both branches fill the same unit labels
        ' and the same three text boxes.
        If SharedState.TairyokuKeisan = 1 Or SharedState.TairyokuKeisan = 11 Then
            Label247.Visible = True
            Label248.Visible = True
            Label249.Visible = True
            Label250.Visible = True
            Label251.Visible = True
            Label252.Visible = True
            Label248.Text = Messages.nyl()
            Label250.Text = Messages.kgf
            Label251.Text = Messages.kgd
            Label252.Text = Messages.kgb
            ShapeFactorText1.Visible = True
            ShapeFactorText2.Visible = True
            ShapeFactorText3.Visible = True
            ShapeFactorText1.Text = Messages.nym()
            ShapeFactorText2.Text = Messages.nyn()
            ShapeFactorText3.Text = Messages.ioz
        ElseIf SharedState.TairyokuKeisan = 2 Or SharedState.TairyokuKeisan = 22 Then
            Label42.Visible = True
            Label43.Visible = True
            Label230.Visible = True
            Label250.Visible = True
            Label251.Visible = True
            Label252.Visible = True
            Label250.Text = Messages.kgf
            Label251.Text = Messages.kgd
            Label252.Text = Messages.kgb
            ShapeFactorText1.Visible = True
            ShapeFactorText2.Visible = True
            ShapeFactorText3.Visible = True
            ShapeFactorText1.Text = Messages.nym()
            ShapeFactorText2.Text = Messages.nyn()
            ShapeFactorText3.Text = Messages.ioz
        End If

        ' Centres the panel across the form width, shifted 3 pixels left. For example, a form 1000
        ' wide and a panel 600 wide give Int(400 / 2 - 3) = 197. The top position is fixed at 150.
        Panel形状割係.Left = Int((Me.Width - Panel形状割係.Width) / 2 - 3)
        Panel形状割係.Top = 150
        Panel形状割係.Visible = True

    End Sub

    ''' <summary>
    ''' Same restore sequence as HideCalcChangePanel, with the same two conditional menus, but no
    ''' control is selected afterwards.
    ''' </summary>
    Private Sub HideShapeFactorPanel(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button形状割係.Click
        Dim Msg8 As String = ""

        ファイルToolStripMenuItem.Enabled = True
        If SharedState.KOJIFOLDACount > 0 Then
            読込履歴ToolStripMenuItem.Enabled = True
        End If
        編集ToolStripMenuItem.Enabled = True
        表示ToolStripMenuItem.Enabled = True
        If SharedState.KanaKeisanCHK = 1 Then 表示２ToolStripMenuItem.Enabled = True
        印刷ToolStripMenuItem.Enabled = True
        環境設定ToolStripMenuItem.Enabled = True
        ヘルプToolStripMenuItem.Enabled = True
        GroupBox1.Enabled = True
        GroupBox2.Enabled = True

        System.Windows.Forms.Application.DoEvents()

        Panel入力状態.Enabled = True
        ToolStrip1.Enabled = True
        TabControl1.Enabled = True

        Panel形状割係.Visible = False

    End Sub

    ''' <summary>
    ''' Sets column 16 of every wall record (column 0 equal to 4 or 201) from
    ''' SharedState.WWSetugoNo. When SharedState.TaiShindan is 1, entry 1 is used for every record.
    ''' When it is 2, the entry index is read from the record's column 8. For any other TaiShindan
    ''' value, no record changes. Records are numbered from 1 to SharedState.LineCount.
    ''' </summary>
    Private Sub ConfirmAndApplyWallSetup(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button接合係数一括変換.Click
        Dim KaisuA As Integer

        ''CADデータの変換
        If SharedState.LineCount >= 1 Then
            ' Yes overwrites every wall record. No overwrites only the records whose column 16
            ' still equals the saved value from the last bulk apply, so values set by hand are
            ' kept. Cancel ends the method.
            Select Case MessageBox.Show(Messages.nyk, Messages.ilu(), MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                Case DialogResult.Yes
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                    For KaisuA = 1 To SharedState.LineCount
                        '耐力要素一覧表変換（耐力壁等）
                        If SharedState.TaiShindan = 1 And SharedState.CadData(KaisuA, 0) = 4 Then
                            SharedState.CadData(KaisuA, 16) = SharedState.WWSetugoNo(1)
                            ' Column 25 is cleared only when the new coefficient is above 1. For
                            ' example, a new value of 2 sets column 25 to 0, while a new value of
                            ' 1 leaves column 25 as it was.
                            If SharedState.CadData(KaisuA, 16) > 1 Then
                                SharedState.CadData(KaisuA, 25) = 0
                            End If
                        End If
                        If SharedState.TaiShindan = 1 And SharedState.CadData(KaisuA, 0) = 201 Then
                            SharedState.CadData(KaisuA, 16) = SharedState.WWSetugoNo(1)
                            If SharedState.CadData(KaisuA, 16) > 1 Then
                                SharedState.CadData(KaisuA, 25) = 0
                            End If
                        End If
                        If SharedState.TaiShindan = 2 And SharedState.CadData(KaisuA, 0) = 4 Then
                            SharedState.CadData(KaisuA, 16) = SharedState.WWSetugoNo(SharedState.CadData(KaisuA, 8))
                            If SharedState.CadData(KaisuA, 16) > 1 Then
                                SharedState.CadData(KaisuA, 25) = 0
                            End If
                        End If
                        If SharedState.TaiShindan = 2 And SharedState.CadData(KaisuA, 0) = 201 Then
                            SharedState.CadData(KaisuA, 16) = SharedState.WWSetugoNo(SharedState.CadData(KaisuA, 8))
                            If SharedState.CadData(KaisuA, 16) > 1 Then
                                SharedState.CadData(KaisuA, 25) = 0
                            End If
                        End If
                    Next

                ' Example: the last bulk apply saved 1 and the new coefficient is 2. A record
                ' still at 1 becomes 2, and a record set to 3 by hand is left at 3.
                Case DialogResult.No
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                    For KaisuA = 1 To SharedState.LineCount
                        '耐力要素一覧表変換（耐力壁等）
                        If SharedState.TaiShindan = 1 And SharedState.CadData(KaisuA, 0) = 4 And SharedState.CadData(KaisuA, 16) = SharedState.KabeSiyoHenkoChk(1) Then
                            SharedState.CadData(KaisuA, 16) = SharedState.WWSetugoNo(1)
                            If SharedState.CadData(KaisuA, 16) > 1 Then
                                SharedState.CadData(KaisuA, 25) = 0
                            End If
                        End If
                        If SharedState.TaiShindan = 1 And SharedState.CadData(KaisuA, 0) = 201 And SharedState.CadData(KaisuA, 16) = SharedState.KabeSiyoHenkoChk(1) Then
                            SharedState.CadData(KaisuA, 16) = SharedState.WWSetugoNo(1)
                            If SharedState.CadData(KaisuA, 16) > 1 Then
                                SharedState.CadData(KaisuA, 25) = 0
                            End If
                        End If
                        If SharedState.TaiShindan = 2 And SharedState.CadData(KaisuA, 0) = 4 And SharedState.CadData(KaisuA, 16) = SharedState.KabeSiyoHenkoChk(SharedState.CadData(KaisuA, 8)) Then
                            SharedState.CadData(KaisuA, 16) = SharedState.WWSetugoNo(SharedState.CadData(KaisuA, 8))
                            If SharedState.CadData(KaisuA, 16) > 1 Then
                                SharedState.CadData(KaisuA, 25) = 0
                            End If
                        End If
                        If SharedState.TaiShindan = 2 And SharedState.CadData(KaisuA, 0) = 201 And SharedState.CadData(KaisuA, 16) = SharedState.KabeSiyoHenkoChk(SharedState.CadData(KaisuA, 8)) Then
                            SharedState.CadData(KaisuA, 16) = SharedState.WWSetugoNo(SharedState.CadData(KaisuA, 8))
                            If SharedState.CadData(KaisuA, 16) > 1 Then
                                SharedState.CadData(KaisuA, 25) = 0
                            End If
                        End If
                    Next
                ' Leaving here skips the copy at the end, so the saved values stay as they were
                ' and a later No pass compares against the older baseline.
                Case Else
                    Exit Sub
            End Select
            _isCalculating = True
            _isCalculating = False
        End If
' This step is also reached when there are no lines. The remembered values below
' are updated in that case too.
SkipConversion:
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        '接合係数
        For KaisuA = 1 To 3
            ' Saves entries 1 to 3 as the new baseline that the next No pass compares each
            ' record's column 16 against.
            SharedState.KabeSiyoHenkoChk(KaisuA) = SharedState.WWSetugoNo(KaisuA)
        Next


    End Sub


End Class
End Namespace
