' Event handlers and helpers for the main drawing form, working on arrays and flags in
' SharedState. One button switches the wall-spec choices in WallSpecCombo3 between list files
' under KihonFolder. Another sets a per-axis flag in SinData column 7. UpdateWallMatchFlag derives
' _openingCancelled from the selected wall entry, and the joint-spec controls keep each other and
' SetugoSiyoChk in step. Row scans over CadData either clear rows or warn, and the
' reference-drawing path locks the form, runs three calculations, then shows SankozuSansyo. Most
' state changes end with a GamenSaihyoji, RedrawCanvas or RefreshAll call.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits Form

    ''' <summary>
    ''' Written only by UpdateWallMatchFlag, which resets it to False and sets it True when the
    ''' selected wall entry's text contains Messages.jnp().
    ''' </summary>
    Dim _openingCancelled As Boolean

    ''' <summary>
    ''' The button's own Text holds the toggle state: if it equals Messages.nsl(), the handler
    ''' switches to the Messages.nsm() state, otherwise back to nsl(). The list file depends on
    ''' TaiShindanKOHO (3 or other) and TaiShindan (1 or other). When TaiShindanKOHO is 3, both
    ''' states load the same file (nso or nsp), so only the button text, tooltip and closing message
    ''' differ.
    ''' </summary>
    Private Sub SwitchWallSpecAndLoadList(sender As System.Object, e As System.EventArgs) Handles Button壁仕設新32.Click

        Dim File1 As String = ""

        ' Cleared before the file check, so if the file is missing the combo is left empty, while
        ' the button text has already flipped.
        WallSpecCombo3.Items.Clear()
        WallSpecCombo3.Text = ""

        If Button壁仕設新32.Text = Messages.nsl() Then

            Button壁仕設新32.Text = Messages.nsm()
            ToolTip1.SetToolTip(Button壁仕設新32, Messages.nsn())

            If SharedState.TaiShindanKOHO = 3 Then

                If SharedState.TaiShindan = 1 Then
                    File1 = Messages.nso()
                Else
                    File1 = Messages.nsp()
                End If

            Else
                If SharedState.TaiShindan = 1 Then
                    File1 = Messages.nsq()
                Else
                    File1 = Messages.nsr()
                End If

            End If

            ' Dir$ returns an empty string when no normal file matches the path, so a missing list
            ' file shows the warning and loads nothing.
            If Dir$(SharedState.KihonFolder & File1, FileAttribute.Normal) = "" Then
                MessageBox.Show(Messages.nss() _
                       & File1 & Messages.nst(), Messages.kyh(), _
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' FreeFile supplies an unused file number, which FileOpen, LineInput, EOF and
            ' FileClose all share through _fileNumber.
            _fileNumber = FreeFile()
            FileOpen(_fileNumber, SharedState.KihonFolder & File1, OpenMode.Input)

            ' Each text line becomes one combo item in file order, and an empty file leaves the
            ' list empty.
            Do Until EOF(_fileNumber)
                WallSpecCombo3.Items.Add(LineInput(_fileNumber))
            Loop

            FileClose(_fileNumber)

            MessageBox.Show(Messages.nsu(), Messages.nsv(), MessageBoxButtons.OK, _
                           MessageBoxIcon.Information)

        Else

            Button壁仕設新32.Text = Messages.nsl()
            ToolTip1.SetToolTip(Button壁仕設新32, Messages.nsw())

            If SharedState.TaiShindanKOHO = 3 Then
                If SharedState.TaiShindan = 1 Then
                    File1 = Messages.nso()
                Else
                    File1 = Messages.nsp()
                End If
            Else

                If SharedState.TaiShindan = 1 Then
                    File1 = Messages.nsx()
                Else

                    File1 = Messages.nsy()

                End If
            End If

            If Dir$(SharedState.KihonFolder & File1, FileAttribute.Normal) = "" Then
                MessageBox.Show(Messages.nss() _
                & File1 & Messages.nst(), Messages.kyh(), _
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            Else

                _fileNumber = FreeFile()
                FileOpen(_fileNumber, SharedState.KihonFolder & File1, OpenMode.Input)

                Do Until EOF(_fileNumber)
                    WallSpecCombo3.Items.Add(LineInput(_fileNumber))
                Loop

                FileClose(_fileNumber)

                MessageBox.Show(Messages.nsz(), Messages.nsv(), MessageBoxButtons.OK, _
                            MessageBoxIcon.Information)
            End If
        End If

    End Sub

    ''' <summary>
    ''' The button's ForeColor holds the mode. If it is red and the user confirms, the button turns
    ''' green and each axis gets flag 2 or 9 from a check. Otherwise, on confirmation, the button
    ''' turns red and every axis gets 9. Either way the screen is redrawn, and answering No changes
    ''' nothing.
    ''' </summary>
    Private Sub ToggleAxisLineBatch(sender As System.Object, e As System.EventArgs) Handles Button通り芯一括.Click

        Dim i As Integer

        If Button通り芯一括.ForeColor = ColorTranslator.FromOle(RGB(255, 0, 0)) Then

            If MessageBox.Show(Messages.nsg(), Messages.nsh(), MessageBoxButtons.YesNo, _
                                MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then


                Button通り芯一括.ForeColor = ColorTranslator.FromOle(RGB(0, 125, 0))
                ToolTip1.SetToolTip(Button通り芯一括, Messages.nsi())


                If 0 < SharedState.SinCount Then
                    For i = 1 To SharedState.SinCount
                        ' TorisinHenNO carries the axis number, 1 to SinCount, into
                        ' Ippan_TorisinChk and is read back afterwards. For example, if the check
                        ' for axis 2 leaves it at 1000, SinData(2, 7) becomes 2; any other value
                        ' gives 9.
                        SharedState.TorisinHenNO = i
                        SharedState.Ippan_TorisinChk()
                        If SharedState.TorisinHenNO = 1000 Then
                            SharedState.SinData(i, 7) = 2
                        Else
                            SharedState.SinData(i, 7) = 9
                        End If
                    Next i
                End If
                GamenSaihyoji()
            Else
                Exit Sub
            End If

        Else

            If MessageBox.Show(Messages.nsj(), Messages.nsh(), MessageBoxButtons.YesNo, _
                               MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then


                Button通り芯一括.ForeColor = ColorTranslator.FromOle(RGB(255, 0, 0))
                ToolTip1.SetToolTip(Button通り芯一括, Messages.nsk())

                If 0 < SharedState.SinCount Then
                    For i = 1 To SharedState.SinCount
                        SharedState.SinData(i, 7) = 9
                    Next i
                End If
                GamenSaihyoji()
            Else
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Maps the checked wall radio button to a row of KabeYoso and reads column 1 of that row. The
    ''' buttons 壁01 to 壁20 use rows 0 to 19, and 特殊A to 特殊T use rows 20 to 39. Every If is tested,
    ''' so if several were checked the last one wins.
    ''' </summary>
    Private Sub UpdateWallMatchFlag()

        Dim Dummy1 As String = ""

        ' Reset first, so a leftover True from an earlier selection can't survive. If no button is
        ' checked, Dummy1 stays empty, InStr returns 0 and the flag stays False.
        _openingCancelled = False

        If RadioButton壁01.Checked = True Then
            Dummy1 = SharedState.KabeYoso(0, 1)
        End If

        If RadioButton壁02.Checked = True Then
            Dummy1 = SharedState.KabeYoso(1, 1)
        End If

        If RadioButton壁03.Checked = True Then
            Dummy1 = SharedState.KabeYoso(2, 1)
        End If

        If RadioButton壁04.Checked = True Then
            Dummy1 = SharedState.KabeYoso(3, 1)

        End If

        If RadioButton壁05.Checked = True Then
            Dummy1 = SharedState.KabeYoso(4, 1)

        End If

        If RadioButton壁06.Checked = True Then
            Dummy1 = SharedState.KabeYoso(5, 1)

        End If

        If RadioButton壁07.Checked = True Then
            Dummy1 = SharedState.KabeYoso(6, 1)

        End If

        If RadioButton壁08.Checked = True Then
            Dummy1 = SharedState.KabeYoso(7, 1)

        End If

        If RadioButton壁09.Checked = True Then
            Dummy1 = SharedState.KabeYoso(8, 1)

        End If

        If RadioButton壁10.Checked = True Then
            Dummy1 = SharedState.KabeYoso(9, 1)

        End If

        If RadioButton壁11.Checked = True Then
            Dummy1 = SharedState.KabeYoso(10, 1)

        End If

        If RadioButton壁12.Checked = True Then
            Dummy1 = SharedState.KabeYoso(11, 1)

        End If

        If RadioButton壁13.Checked = True Then
            Dummy1 = SharedState.KabeYoso(12, 1)

        End If

        If RadioButton壁14.Checked = True Then
            Dummy1 = SharedState.KabeYoso(13, 1)

        End If

        If RadioButton壁15.Checked = True Then
            Dummy1 = SharedState.KabeYoso(14, 1)

        End If

        If RadioButton壁16.Checked = True Then
            Dummy1 = SharedState.KabeYoso(15, 1)

        End If

        If RadioButton壁17.Checked = True Then
            Dummy1 = SharedState.KabeYoso(16, 1)

        End If

        If RadioButton壁18.Checked = True Then
            Dummy1 = SharedState.KabeYoso(17, 1)

        End If

        If RadioButton壁19.Checked = True Then
            Dummy1 = SharedState.KabeYoso(18, 1)

        End If

        If RadioButton壁20.Checked = True Then
            Dummy1 = SharedState.KabeYoso(19, 1)

        End If

        ' The special wall entries continue the row numbering: 特殊A is row 20, and each later
        ' letter adds one, up to 特殊T at row 39.
        If RadioButton特殊A.Checked = True Then
            Dummy1 = SharedState.KabeYoso(20, 1)

        End If

        If RadioButton特殊B.Checked = True Then
            Dummy1 = SharedState.KabeYoso(21, 1)

        End If

        If RadioButton特殊C.Checked = True Then
            Dummy1 = SharedState.KabeYoso(22, 1)

        End If

        If RadioButton特殊D.Checked = True Then
            Dummy1 = SharedState.KabeYoso(23, 1)

        End If

        If RadioButton特殊E.Checked = True Then
            Dummy1 = SharedState.KabeYoso(24, 1)

        End If

        If RadioButton特殊F.Checked = True Then
            Dummy1 = SharedState.KabeYoso(25, 1)

        End If

        If RadioButton特殊G.Checked = True Then
            Dummy1 = SharedState.KabeYoso(26, 1)

        End If

        If RadioButton特殊H.Checked = True Then
            Dummy1 = SharedState.KabeYoso(27, 1)

        End If

        If RadioButton特殊I.Checked = True Then
            Dummy1 = SharedState.KabeYoso(28, 1)

        End If

        If RadioButton特殊J.Checked = True Then
            Dummy1 = SharedState.KabeYoso(29, 1)

        End If

        If RadioButton特殊K.Checked = True Then
            Dummy1 = SharedState.KabeYoso(30, 1)

        End If

        If RadioButton特殊L.Checked = True Then
            Dummy1 = SharedState.KabeYoso(31, 1)

        End If

        If RadioButton特殊M.Checked = True Then
            Dummy1 = SharedState.KabeYoso(32, 1)

        End If

        If RadioButton特殊N.Checked = True Then
            Dummy1 = SharedState.KabeYoso(33, 1)

        End If

        If RadioButton特殊O.Checked = True Then
            Dummy1 = SharedState.KabeYoso(34, 1)

        End If

        If RadioButton特殊P.Checked = True Then
            Dummy1 = SharedState.KabeYoso(35, 1)

        End If

        If RadioButton特殊Q.Checked = True Then
            Dummy1 = SharedState.KabeYoso(36, 1)

        End If
        If RadioButton特殊R.Checked = True Then
            Dummy1 = SharedState.KabeYoso(37, 1)

        End If
        If RadioButton特殊S.Checked = True Then
            Dummy1 = SharedState.KabeYoso(38, 1)

        End If
        If RadioButton特殊T.Checked = True Then
            Dummy1 = SharedState.KabeYoso(39, 1)

        End If

        ' InStr is 1-based and returns 0 when the text is absent, so any match position sets the
        ' flag.
        If InStr(Dummy1, Messages.jnp()) > 0 Then
            _openingCancelled = True
        End If

    End Sub


    ''' <summary>
    ''' Any change to this check box, on or off, triggers a full RefreshAll.
    ''' </summary>
    Private Sub OnEccentricityCheckChanged(sender As Object, e As System.EventArgs) Handles Check偏心充足計算.CheckedChanged

        RefreshAll()

    End Sub

    ''' <summary>
    ''' Keeps the check box colour, the menu check, the overview check box and SetugoSiyoChk in
    ''' agreement. Setting Check概要接合部 raises its own CheckedChanged, which sets this box to the
    ''' value it already has. CheckedChanged only fires on a real change, so the two handlers don't
    ''' loop.
    ''' </summary>
    Private Sub OnJointCheckChanged(sender As System.Object, e As System.EventArgs) Handles Check接合.CheckedChanged
        If Check接合.Checked = True Then
            Check接合.BackColor = Color.FromArgb(192, 255, 255)
            接合部仕様ToolStripMenuItem.Checked = True
            Check概要接合部.Checked = True
            SharedState.SetugoSiyoChk = True
        Else
            Check接合.BackColor = Color.FromKnownColor(KnownColor.Control)
            接合部仕様ToolStripMenuItem.Checked = False
            Check概要接合部.Checked = False
            SharedState.SetugoSiyoChk = False
        End If

        Call RedrawCanvas()

    End Sub

    ''' <summary>
    ''' Toggles from the menu item's current check mark rather than from the check box. Setting
    ''' Check概要接合部 can cascade into OnOverviewJointCheckChanged and OnJointCheckChanged, which calls
    ''' RedrawCanvas, before GamenSaihyoji runs here.
    ''' </summary>
    Private Sub OnJointMenuClick(sender As System.Object, e As System.EventArgs) Handles 接合部仕様ToolStripMenuItem.Click
        If 接合部仕様ToolStripMenuItem.Checked = False Then
            Check接合.BackColor = Color.FromArgb(192, 255, 255)
            接合部仕様ToolStripMenuItem.Checked = True
            Check概要接合部.Checked = True
            SharedState.SetugoSiyoChk = True
        Else
            Check接合.BackColor = Color.FromKnownColor(KnownColor.Control)
            接合部仕様ToolStripMenuItem.Checked = False
            Check概要接合部.Checked = False
            SharedState.SetugoSiyoChk = False
        End If
        Call GamenSaihyoji()

    End Sub

    ''' <summary>
    ''' Doesn't set a colour or redraw itself. Those come from OnJointCheckChanged when this handler
    ''' actually changes Check接合.Checked.
    ''' </summary>
    Private Sub OnOverviewJointCheckChanged(sender As System.Object, e As System.EventArgs) Handles Check概要接合部.CheckedChanged
        If Check概要接合部.Checked = True Then
            Check接合.Checked = True
            接合部仕様ToolStripMenuItem.Checked = True
            SharedState.SetugoSiyoChk = True
        Else
            Check接合.Checked = False
            接合部仕様ToolStripMenuItem.Checked = False
            SharedState.SetugoSiyoChk = False
        End If

    End Sub

    Private Sub DeleteExpiredLines()


        Dim i As Integer
        Dim Dummy1 As Integer

        If SharedState.LineCount = 0 Then Exit Sub

        For i = 0 To SharedState.LineCount

            If SharedState.CadData(i, 8) >= SharedState.Kaidate + 2 Then
                Exit For
            End If

            ' Reached only when row i failed the threshold test, so reaching the last row means no
            ' row qualified.
            If i = SharedState.LineCount Then Exit Sub

        Next i

        If MessageBox.Show(Messages.nsf(), Messages.ilu(), MessageBoxButtons.YesNo, _
                                  MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.No Then
            Exit Sub
        End If

        ' Once confirmed, rows with column 0 equal to 8 are cleared too. Those rows are only
        ' removed when at least one row met the threshold.
        For i = 0 To SharedState.LineCount

            If SharedState.CadData(i, 8) >= SharedState.Kaidate + 2 _
                   Or SharedState.CadData(i, 0) = 8 Then

                ' Clears all 80 columns, 0 to 79, of the row. The row stays in place as zeros
                ' rather than being removed.
                For Dummy1 = 0 To 79
                    SharedState.CadData(i, Dummy1) = 0
                Next Dummy1

            End If

        Next

        ' Sets HozonCHK and reprocesses the data before the redraw, so the screen reflects the
        ' cleared rows.
        SharedState.HozonCHK = True
        Call ProcessCadData()
        Call GamenSaihyoji()

    End Sub

    ''' <summary>
    ''' Looks for the first row whose columns 9, 20, 21 and 14, read through Val, are 20, 1, at
    ''' least 1 and 0. For example, the values 20, 1, 3 and 0 match. If any row matches, one
    ''' information message is shown; nothing is changed.
    ''' </summary>
    Private Sub CheckInvalidLines()

        Dim i As Integer

        If SharedState.LineCount = 0 Then Exit Sub

        For i = 0 To SharedState.LineCount

            If Val(SharedState.CadData(i, 9)) = 20 And _
                                Val(SharedState.CadData(i, 20)) = 1 And _
                                Val(SharedState.CadData(i, 21)) >= 1 And _
                                Val(SharedState.CadData(i, 14)) = 0 Then
                Exit For
            End If
        Next i


        ' A For loop that finishes without Exit For leaves i at LineCount + 1, which means no row
        ' matched.
        If i > SharedState.LineCount Then
            Exit Sub
        End If


        MessageBox.Show(Messages.nse(), Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    ''' <summary>
    ''' Copies the WallSpecCombo3 text into WallSpecCombo1 only when it contains Messages.jta();
    ''' otherwise it shows a message and leaves WallSpecCombo1 unchanged.
    ''' </summary>
    Private Sub CopyWallToFirstCombo(sender As System.Object, e As System.EventArgs) Handles Button外Copy.Click
        If InStr(WallSpecCombo3.Text, Messages.jta()) > 0 Then
            WallSpecCombo1.Text = WallSpecCombo3.Text
        Else
            MessageBox.Show(Messages.nsd(), Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Mirror of CopyWallToFirstCombo: copies WallSpecCombo1 into WallSpecCombo3 under the same
    ''' Messages.jta() test.
    ''' </summary>
    Private Sub CopyWallToThirdCombo(sender As System.Object, e As System.EventArgs) Handles Button内Copy.Click

        If InStr(WallSpecCombo1.Text, Messages.jta()) > 0 Then
            WallSpecCombo3.Text = WallSpecCombo1.Text
        Else
            MessageBox.Show(Messages.nsc(), Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
    End Sub

    Private Sub 直下壁柱ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 直下壁柱ToolStripMenuItem.Click

        ' Forces RadioButton当階 on before anything else, whichever way the menu toggles.
        RadioButton当階.Checked = True

        If 直下壁柱ToolStripMenuItem.Checked = True Then
            直下壁柱ToolStripMenuItem.Checked = False
        Else
            直下壁柱ToolStripMenuItem.Checked = True

            ' The reference drawing opens only when the item is switched on, there is more than
            ' one storey, and WorkSentakuSyile is 1. For example, with Kaisu = 1 only the check
            ' mark changes and no redraw happens.
            If (SharedState.Kaisu > 1) And (SharedState.WorkSentakuSyile = 1) Then
                ShowReferenceDrawing()
            End If

        End If

        ' Redraws under the same condition whether the item was turned on or off.
        If (SharedState.Kaisu > 1) And (SharedState.WorkSentakuSyile = 1) Then
            GamenSaihyoji()
        End If

    End Sub

    ''' <summary>
    ''' Sets ReferenceDrawing and SetugoKekkaHyoji to 1, shows the wait cursor, and disables every
    ''' top-level menu plus the input panel, both group boxes, the tool strip and main_bord. It then
    ''' runs three calculations and opens SankozuSansyo without blocking. Nothing in this method
    ''' re-enables those controls.
    ''' </summary>
    Private Sub ShowReferenceDrawing()

        SharedState.ReferenceDrawing = 1

        SharedState.SetugoKekkaHyoji = 1
        Cursor.Current = Cursors.WaitCursor

        ファイルToolStripMenuItem.Enabled = False
        読込履歴ToolStripMenuItem.Enabled = False
        編集ToolStripMenuItem.Enabled = False
        表示ToolStripMenuItem.Enabled = False
        印刷ToolStripMenuItem.Enabled = False
        環境設定ToolStripMenuItem.Enabled = False
        ヘルプToolStripMenuItem.Enabled = False
        ' Processes pending window messages so the disabled menus are painted before the
        ' calculations start.
        Application.DoEvents()

        Panel入力状態.Enabled = False
        GroupBox1.Enabled = False
        GroupBox2.Enabled = False
        ToolStrip1.Enabled = False
        main_bord.Enabled = False

        ' The calculations run before SankozuSansyo.Show, so the form opens only after their
        ' results are in place.
        Call ComputeWallRatios()
        Call CalculateTyokaHasiraRitu()

        Call CountSumiKado()

        My.Forms.SankozuSansyo.Show()


    End Sub

End Class
End Namespace
