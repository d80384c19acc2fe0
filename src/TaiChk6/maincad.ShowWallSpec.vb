' Both handlers edit SharedState.KabeYoso, a table of 40 wall rows with 18 columns each, from this
' form. ShowWallSpec works out a row from the clicked button's Tag and ItemOffset and disables the
' menus, group boxes, tool strip and tab control. It then loads that row into the spec editing
' panel, with a layout that depends on SharedState.TaiShindan. ConfirmWallCopy copies a single row
' or a range of rows, redraws, and then re-enables the same controls. The fields SelectedRow,
' PreviousRow and IsCopyMode decide which rows are copied and how.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Source row of a single-row copy; ConfirmWallCopy compares it with SelectedRow and reads
    ''' KabeYoso at PreviousRow - 1, so it is handled as 1-based there.
    ''' </summary>
    Dim PreviousRow As Object
    ''' <summary>
    ''' False selects the single-row copy and restores the scroll position afterwards; True selects
    ''' the range copy driven by the copy panel's labels.
    ''' </summary>
    Dim IsCopyMode As Boolean

    ''' <summary>
    ''' Both buttons end in the same UI restore; only Tag 1 changes data, then redraws and reapplies
    ''' the form inputs before the controls are unlocked.
    ''' </summary>
    Private Sub ConfirmWallCopy(sender As Object, e As EventArgs) Handles Button壁番号複写.Click, Button壁番号戻る.Click

        Dim CPTEXT As String = ""

        ' Tag 1 copies; Tag 2 runs no code in its Case, so it only unlocks the form and hides the
        ' copy panel.
        Select Case sender.Tag
            Case 1
                If IsCopyMode = False Then
                    ' Copying a row onto itself is refused; Exit Sub here skips the restore below,
                    ' so the copy panel and the disabled menus stay as they are.
                    If SelectedRow = PreviousRow Then
                        MessageBox.Show(Messages.DLGT(321), Messages.FUNC吹出(309), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If
                    ' Answering No also leaves before the restore, so the form stays locked and
                    ' the user can pick again or use the back button.
                    If MessageBox.Show(Messages.DLGT(322), Messages.FUNC吹出(310), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then Exit Sub
                    SharedState.HozonCHK = True
                    ' Both rows are 1-based here, hence the -1; all 18 columns (0 to 17) are
                    ' overwritten with no merging.
                    For na As Integer = 0 To 17
                        SharedState.KabeYoso(SelectedRow - 1, na) = SharedState.KabeYoso(PreviousRow - 1, na)
                    Next
                Else
                    If IsCopyMode = True Then
                        Dim For初 As Integer
                        Dim For後 As Integer
                        Dim 現在 As Integer

                        ' The labels hold 1-based row numbers, and each is turned into a 0-based
                        ' index.
                        For初 = Val(Label壁複元初.Text) - 1
                        For後 = Val(Label壁複元後.Text) - 1
                        現在 = Val(Label231.Text) - 1
                        ' The table has 40 rows (0 to 39), so 40 - 現在 is the space left from the
                        ' target row; e.g. source 3 to 6 (4 rows) pasted at row 38 gives 40 - 37 =
                        ' 3 < 4, so the second prompt appears.
                        If 40 - 現在 >= For後 - For初 + 1 Then
                            If MessageBox.Show(Messages.DLGT(322), Messages.FUNC吹出(310), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then Exit Sub
                        Else
                            If MessageBox.Show(Messages.DLGT(323), Messages.FUNC吹出(311), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then Exit Sub
                        End If
                        ' The flag is set before the loops, so it stays set even when For後 is
                        ' below For初 and nothing is copied.
                        SharedState.HozonCHK = True
                        ' The source rows are read into a snapshot first, so overlapping ranges
                        ' copy the original values.
                        Dim 複写元(Math.Max(For後 - For初, 0), 17) As Object
                        For na As Integer = For初 To For後
                            For nb As Integer = 0 To 17
                                複写元(na - For初, nb) = SharedState.KabeYoso(na, nb)
                            Next
                        Next
                        ' Target row = source offset + 現在; e.g. For初 = 2, 現在 = 10 sends row 2 to
                        ' 10 and row 3 to 11.
                        For na As Integer = For初 To For後
                            For nb As Integer = 0 To 17
                                SharedState.KabeYoso(na - For初 + 現在, nb) = 複写元(na - For初, nb)
                            Next
                            ' This Exit For is outside the inner loop, so it ends the whole paste
                            ' once row 39 is written; the remaining source rows are dropped, e.g.
                            ' 4 rows pasted at 38 copy only the first two.
                            If na - For初 + 現在 = 39 Then
                                Exit For
                            End If
                        Next
                    End If
                End If

                ' The redraw and the reapply run only after a copy, because Case 2 changes no
                ' data.
                DrawDiagnosisSheet()
                ' Walls already drawn with a copied-over spec take its new strength.
                _isCalculating = True : ApplyFormInputs() : _isCalculating = False

            ' Back button: nothing to undo, so control falls through to the restore.
            Case 2

        End Select
        ファイルToolStripMenuItem.Enabled = True

        ' The load-history menu is re-enabled only when the count is above zero, even though
        ' ShowWallSpec disables it unconditionally.
        If SharedState.KOJIFOLDACount > 0 Then
            読込履歴ToolStripMenuItem.Enabled = True
        End If
        編集ToolStripMenuItem.Enabled = True
        表示ToolStripMenuItem.Enabled = True
        ' The second view menu comes back only when KanaKeisanCHK is 1; otherwise it stays
        ' disabled.
        If SharedState.KanaKeisanCHK = 1 Then
            表示２ToolStripMenuItem.Enabled = True
        End If
        印刷ToolStripMenuItem.Enabled = True
        環境設定ToolStripMenuItem.Enabled = True
        ヘルプToolStripMenuItem.Enabled = True
        GroupBox1.Enabled = True
        GroupBox2.Enabled = True
        ' Pending messages are processed between the group boxes and the tool strip, in the same
        ' order ShowWallSpec uses when it disables them.
        Application.DoEvents()
        ToolStrip1.Enabled = True
        TabControl1.Enabled = True

        ToolTip1.SetToolTip(Panel壁仕様複写, "")
        Panel壁仕様複写.Visible = False
        ' Selecting Panel特殊壁 can make the auto-scroll Panel5 scroll it into view, so in single-row
        ' mode the old vertical offset is saved first and restored after; range mode accepts the
        ' jump.
        If IsCopyMode = False Then
            Dim 位置 As Single
            位置 = Panel5.VerticalScroll.Value
            Panel特殊壁.Select()
            Panel5.AutoScrollPosition = New System.Drawing.Point(0, 位置)
        Else
            Panel特殊壁.Select()
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' Twenty buttons (A to T) share this handler, each telling the rows apart only by its Tag.
    ''' </summary>
    Private Sub ShowWallSpec(sender As Object, e As EventArgs) Handles WallCorrectionTButton.Click, WallCorrectionSButton.Click, WallCorrectionRButton.Click, WallCorrectionQButton.Click, WallCorrectionPButton.Click, WallCorrectionOButton.Click, WallCorrectionNButton.Click, WallCorrectionMButton.Click, WallCorrectionLButton.Click, WallCorrectionKButton.Click, WallCorrectionJButton.Click, WallCorrectionIButton.Click, WallCorrectionHButton.Click, WallCorrectionGButton.Click, WallCorrectionFButton.Click, WallCorrectionEButton.Click, WallCorrectionDButton.Click, WallCorrectionCButton.Click, WallCorrectionBButton.Click, WallCorrectionAButton.Click
        ' The row is the Tag shifted by ItemOffset; e.g. Tag 3 with ItemOffset 21 gives row 23,
        ' which is then used directly as a KabeYoso index.
        SelectedRow = sender.Tag + ItemOffset - 1


        ファイルToolStripMenuItem.Enabled = False
        読込履歴ToolStripMenuItem.Enabled = False
        編集ToolStripMenuItem.Enabled = False
        表示ToolStripMenuItem.Enabled = False
        表示２ToolStripMenuItem.Enabled = False
        印刷ToolStripMenuItem.Enabled = False
        環境設定ToolStripMenuItem.Enabled = False
        ヘルプToolStripMenuItem.Enabled = False
        ' Pending messages are processed after the group boxes are disabled and before the
        ' input-state panel, tool strip and tab control are.
        GroupBox1.Enabled = False
        GroupBox2.Enabled = False
        Application.DoEvents()
        Panel入力状態.Enabled = False

        ToolStrip1.Enabled = False
        TabControl1.Enabled = False
        Button筋かい耐力計算.Text = Messages.DLGT(0)
        ' Each row 0 to 39 maps to message 1076 + row (row 5 gets 1081); any other value leaves
        ' the label text unchanged.
        If SelectedRow = 0 Then Label壁仕設変更.Text = Messages.DLGT(1076)
        If SelectedRow = 1 Then Label壁仕設変更.Text = Messages.DLGT(1077)
        If SelectedRow = 2 Then Label壁仕設変更.Text = Messages.DLGT(1078)
        If SelectedRow = 3 Then Label壁仕設変更.Text = Messages.DLGT(1079)
        If SelectedRow = 4 Then Label壁仕設変更.Text = Messages.DLGT(1080)
        If SelectedRow = 5 Then Label壁仕設変更.Text = Messages.DLGT(1081)
        If SelectedRow = 6 Then Label壁仕設変更.Text = Messages.DLGT(1082)
        If SelectedRow = 7 Then Label壁仕設変更.Text = Messages.DLGT(1083)
        If SelectedRow = 8 Then Label壁仕設変更.Text = Messages.DLGT(1084)
        If SelectedRow = 9 Then Label壁仕設変更.Text = Messages.DLGT(1085)
        If SelectedRow = 10 Then Label壁仕設変更.Text = Messages.DLGT(1086)
        If SelectedRow = 11 Then Label壁仕設変更.Text = Messages.DLGT(1087)
        If SelectedRow = 12 Then Label壁仕設変更.Text = Messages.DLGT(1088)
        If SelectedRow = 13 Then Label壁仕設変更.Text = Messages.DLGT(1089)
        If SelectedRow = 14 Then Label壁仕設変更.Text = Messages.DLGT(1090)
        If SelectedRow = 15 Then Label壁仕設変更.Text = Messages.DLGT(1091)
        If SelectedRow = 16 Then Label壁仕設変更.Text = Messages.DLGT(1092)
        If SelectedRow = 17 Then Label壁仕設変更.Text = Messages.DLGT(1093)
        If SelectedRow = 18 Then Label壁仕設変更.Text = Messages.DLGT(1094)
        If SelectedRow = 19 Then Label壁仕設変更.Text = Messages.DLGT(1095)
        If SelectedRow = 20 Then Label壁仕設変更.Text = Messages.DLGT(1096)
        If SelectedRow = 21 Then Label壁仕設変更.Text = Messages.DLGT(1097)
        If SelectedRow = 22 Then Label壁仕設変更.Text = Messages.DLGT(1098)
        If SelectedRow = 23 Then Label壁仕設変更.Text = Messages.DLGT(1099)
        If SelectedRow = 24 Then Label壁仕設変更.Text = Messages.DLGT(1100)
        If SelectedRow = 25 Then Label壁仕設変更.Text = Messages.DLGT(1101)
        If SelectedRow = 26 Then Label壁仕設変更.Text = Messages.DLGT(1102)
        If SelectedRow = 27 Then Label壁仕設変更.Text = Messages.DLGT(1103)
        If SelectedRow = 28 Then Label壁仕設変更.Text = Messages.DLGT(1104)
        If SelectedRow = 29 Then Label壁仕設変更.Text = Messages.DLGT(1105)
        If SelectedRow = 30 Then Label壁仕設変更.Text = Messages.DLGT(1106)
        If SelectedRow = 31 Then Label壁仕設変更.Text = Messages.DLGT(1107)
        If SelectedRow = 32 Then Label壁仕設変更.Text = Messages.DLGT(1108)
        If SelectedRow = 33 Then Label壁仕設変更.Text = Messages.DLGT(1109)
        If SelectedRow = 34 Then Label壁仕設変更.Text = Messages.DLGT(1110)
        If SelectedRow = 35 Then Label壁仕設変更.Text = Messages.DLGT(1111)
        If SelectedRow = 36 Then Label壁仕設変更.Text = Messages.DLGT(1112)
        If SelectedRow = 37 Then Label壁仕設変更.Text = Messages.DLGT(1113)
        If SelectedRow = 38 Then Label壁仕設変更.Text = Messages.DLGT(1114)
        If SelectedRow = 39 Then Label壁仕設変更.Text = Messages.DLGT(1115)

        ' The boxes are cleared first so that a column holding zero or less shows blank, not the
        ' previous row's value.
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
        WallSpecChangeTextBox41.Text = ""
        WallSpecChangeTextBox43.Text = ""

        ' Columns 0 to 2 are shown as stored, without the unit format.
        WallSpecInput10.Text = SharedState.KabeYoso(SelectedRow, 0)
        WallSpecInput20.Text = SharedState.KabeYoso(SelectedRow, 1)
        WallSpecInput30.Text = SharedState.KabeYoso(SelectedRow, 2)


        ' Columns 3 to 5 are shown only when positive and then formatted with TaniFormat.
        If SharedState.KabeYoso(SelectedRow, 3) > 0 Then WallSpecInput11.Text = Format(SharedState.KabeYoso(SelectedRow, 3), SharedState.TaniFormat)
        If SharedState.KabeYoso(SelectedRow, 4) > 0 Then WallSpecInput21.Text = Format(SharedState.KabeYoso(SelectedRow, 4), SharedState.TaniFormat)
        If SharedState.KabeYoso(SelectedRow, 5) > 0 Then WallSpecInput31.Text = Format(SharedState.KabeYoso(SelectedRow, 5), SharedState.TaniFormat)


        ' With TaiShindan = 1 only columns 7 and 13 are loaded; the other branch also loads 8, 9,
        ' 10 and 15 and enables their boxes.
        If SharedState.TaiShindan = 1 Then
            Label260.Text = Messages.DLGT(709)
            Label262.Visible = True
            WallSpecInput22.Enabled = True
            If SharedState.KabeYoso(SelectedRow, 7) > 0 Then
                WallSpecInput22.Text = Format(SharedState.KabeYoso(SelectedRow, 7), SharedState.TaniFormat)

            End If

            If SharedState.KabeYoso(SelectedRow, 13) > 0 Then

                WallSpecChangeTextBox41.Text = Format(SharedState.KabeYoso(SelectedRow, 13), SharedState.TaniFormat)
            End If
            Button筋かい耐力計算.Visible = True

            WallSpecChangeTextBox41.Visible = True

        Else
            Label260.Text = Messages.DLGT(709)
            Label261.Visible = True
            Label262.Visible = True
            WallSpecInput13.Enabled = True
            WallSpecInput22.Enabled = True
            WallSpecInput23.Enabled = True
            WallSpecInput33.Enabled = True
            If SharedState.KabeYoso(SelectedRow, 7) > 0 Then
                WallSpecInput22.Text = Format(SharedState.KabeYoso(SelectedRow, 7), SharedState.TaniFormat)

            End If
            ' Columns 8, 9, 10 and 15 are shown unformatted, and only when positive.
            If SharedState.KabeYoso(SelectedRow, 8) > 0 Then
                WallSpecInput13.Text = SharedState.KabeYoso(SelectedRow, 8)
            End If
            If SharedState.KabeYoso(SelectedRow, 9) > 0 Then
                WallSpecInput23.Text = SharedState.KabeYoso(SelectedRow, 9)
            End If
            If SharedState.KabeYoso(SelectedRow, 10) > 0 Then
                WallSpecInput33.Text = SharedState.KabeYoso(SelectedRow, 10)
            End If
            If SharedState.KabeYoso(SelectedRow, 13) > 0 Then
                WallSpecChangeTextBox41.Text = Format(SharedState.KabeYoso(SelectedRow, 13), SharedState.TaniFormat)
            End If
            If SharedState.KabeYoso(SelectedRow, 15) > 0 Then
                WallSpecChangeTextBox43.Text = SharedState.KabeYoso(SelectedRow, 15)
            End If
            Button筋かい耐力計算.Visible = True

            Label350.Visible = True
            WallSpecChangeTextBox41.Visible = True
            WallSpecChangeTextBox43.Visible = True
        End If


        WallSpecInput40.Enabled = True
        GroupBox40.Enabled = True

        ' Column 16 is always written, so a zero is shown as zero in TaniFormat and not left
        ' blank.
        WallSpecInput40.Text = Format(SharedState.KabeYoso(SelectedRow, 16), SharedState.TaniFormat)

        ' Column 17 values 0, 1, 3, 4, 6, 7 and 9 each check one radio button; any other value,
        ' e.g. 2, checks none, so the previous check remains.
        If SharedState.KabeYoso(SelectedRow, 17) = 0 Then
            Radio壁仕変筋なし.Checked = True

        ElseIf SharedState.KabeYoso(SelectedRow, 17) = 1 Then
            Radio壁仕変筋30.Checked = True

        ElseIf SharedState.KabeYoso(SelectedRow, 17) = 3 Then
            Radio壁仕変筋302.Checked = True

        ElseIf SharedState.KabeYoso(SelectedRow, 17) = 4 Then
            Radio壁仕変筋45.Checked = True

        ElseIf SharedState.KabeYoso(SelectedRow, 17) = 6 Then
            Radio壁仕変筋452.Checked = True

        ElseIf SharedState.KabeYoso(SelectedRow, 17) = 7 Then
            Radio壁仕変筋90.Checked = True

        ElseIf SharedState.KabeYoso(SelectedRow, 17) = 9 Then
            Radio壁仕変筋902.Checked = True

        End If

        ' The layout is set after the values are loaded; TaiShindan = 1 narrows the panel to 600
        ' and hides the extra columns, otherwise it is 655 with them shown.
        If SharedState.TaiShindan = 1 Then
            Panel壁仕様変更表.Width = 600
            Label261.Visible = False
            WallSpecInput13.Visible = False
            WallSpecInput23.Visible = False
            WallSpecInput33.Visible = False
            WallSpecChangeTextBox43.Visible = False
            Label350.Visible = False
            Button胴縁仕様.Visible = False
        Else
            Panel壁仕様変更表.Width = 655
            Label261.Visible = True
            WallSpecInput13.Visible = True
            WallSpecInput23.Visible = True
            WallSpecInput33.Visible = True
            WallSpecChangeTextBox43.Visible = True
            Label350.Visible = True
            Button胴縁仕様.Visible = True
        End If

        ' The panel is shown only after every field and the layout are set.
        Panel壁仕様変更表.Visible = True


    End Sub
End Class
End Namespace
