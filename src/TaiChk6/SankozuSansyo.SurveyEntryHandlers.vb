' Event handlers for a survey-entry form: they filter typed keys, turn era years into Western
' years on labels, total the floor areas, copy diagnosis-technician fields to and from
' SharedState.KankyoSettei, and fill the floor and attic area boxes from areas held in
' SharedState. Each TextChanged and CheckedChanged handler sets SharedState.HozonCHK before
' anything else, including its early exits. Filling the floor boxes raises
' OnFloorAreaTotalChanged, so the total follows without a separate call. UpdateBusyPanel and
' ProcessSankozuAndClose each serve two buttons and tell them apart by reading, from the sender,
' the property named by Messages.判定プロパティ名; ProcessSankozuAndClose writes grid dimensions back into
' SharedState.SinData before closing.
Imports Microsoft.VisualBasic
Namespace TaiChk6
Partial Public Class SankozuSansyo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Button2 of a YesNo box is No, so pressing Enter keeps the form open; only an explicit Yes
    ''' reaches Close.
    ''' </summary>
    Private Sub OnExitConfirmClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button終了.Click

        If MessageBox.Show(StructuralCalc.Messages.終了メッセージ(), _
                       StructuralCalc.Messages.終了確認(), MessageBoxButtons.YesNo, _
                       MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
            Exit Sub
        End If
        Close()

    End Sub

    Private Sub OnNumericKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text調査階数地下.KeyPress, Text調査階数地上.KeyPress, Text調査柱径.KeyPress, Text調査柱スパン.KeyPress, Text調査竣工築年.KeyPress, Text調査竣工月.KeyPress, Text調査竣工年.KeyPress, Text調査短辺スパン.KeyPress, Text聞取土塗厚.KeyPress, Text聞取筋２.KeyPress, Text聞取筋１.KeyPress, Text伝統柱寸法.KeyPress
        ' A key is refused only when it fails all three tests: it lies outside 数字下限 to 数字上限, it is
        ' not ピリオド, and it is not EL. KeyPress sees typed keys only, so text set in code or pasted
        ' still reaches the TextChanged handlers, which read it with Val.
        If e.KeyChar < StructuralCalc.Messages.数字下限() Or e.KeyChar > StructuralCalc.Messages.数字上限() Then
            If e.KeyChar <> StructuralCalc.Messages.ピリオド() Then
                If e.KeyChar <> StructuralCalc.Messages.EL() Then
                    ' Setting Handled swallows the character so it never reaches the box.
                    e.Handled = True
                End If
            End If
        End If
    End Sub

    Private Sub OnSurveyYearChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text調査年.TextChanged
        StructuralCalc.SharedState.HozonCHK = True

        ' Only the two era choices lzu and lzo convert; any other combo text leaves the label as
        ' it was.
        If Combo調査年.Text = StructuralCalc.Messages.lzu() Then
            If Text調査年.Text = "" Then
                Label調査西暦年.Text = ""
            Else
                ' Val reads the leading number and Str puts a space before a positive number, so
                ' an entry of 5 shows " 1993" followed by 年.
                Label調査西暦年.Text = Str(Val(Text調査年.Text) + 1988) + StructuralCalc.Messages.年()
            End If
        ElseIf Combo調査年.Text = StructuralCalc.SharedState.lzo() Then
            If Text調査年.Text = "" Then
                Label調査西暦年.Text = ""
            Else
                ' Same pattern with the other offset: an entry of 3 gives 3 + 2018 = 2021.
                Label調査西暦年.Text = Str(Val(Text調査年.Text) + 2018) + StructuralCalc.Messages.年()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Recomputes the Western completion year from whichever era radio button is checked; if none
    ''' is checked, the label is left untouched.
    ''' </summary>
    Private Sub OnCompletionEraChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text調査竣工年.TextChanged
        StructuralCalc.SharedState.HozonCHK = True
        ' Val would read an empty box as 0, so the empty case is handled first to give a blank
        ' label rather than the era's base year.
        If Text調査竣工年.Text = "" Then
            Label調査竣工西暦年.Text = ""
            Exit Sub
        End If
        If Radio調査竣工明治.Checked = True Then
            ' The limits are Meiji 45, Taisho 15, Showa 64 and Heisei 31. Clearing the box raises
            ' TextChanged again, and that second pass clears the label.
            If Val(Text調査竣工年.Text) > 45 Then
                ' Every era warning uses 明治警告表示文２ as its caption and differs only in the message
                ' text.
                MessageBox.Show(StructuralCalc.Messages.明治警告表示文１, StructuralCalc.Messages.明治警告表示文２, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Text調査竣工年.Text = ""
            Else
                ' Example: Meiji 10 gives 10 + 1867 = 1877.
                Label調査竣工西暦年.Text = Str(Val(Text調査竣工年.Text) + 1867) + StructuralCalc.Messages.年()
            End If
        ElseIf Radio調査竣工大正.Checked = True Then
            If Val(Text調査竣工年.Text) > 15 Then
                MessageBox.Show(StructuralCalc.Messages.大正警告表示文１, StructuralCalc.Messages.明治警告表示文２, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Text調査竣工年.Text = ""
            Else
                Label調査竣工西暦年.Text = Str(Val(Text調査竣工年.Text) + 1911) + StructuralCalc.Messages.年()
            End If
        ElseIf Radio調査竣工昭和.Checked = True Then
            If Val(Text調査竣工年.Text) > 64 Then
                MessageBox.Show(StructuralCalc.Messages.昭和警告表示文１, StructuralCalc.Messages.明治警告表示文２, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Text調査竣工年.Text = ""
            Else
                ' Showa 50 gives 50 + 1925 = 1975. The limit test also uses Val, so text such as
                ' "12a" counts as 12.
                Label調査竣工西暦年.Text = Str(Val(Text調査竣工年.Text) + 1925) + StructuralCalc.Messages.年()
            End If
        ElseIf Radio調査竣工平成.Checked = True Then
            If Val(Text調査竣工年.Text) > 31 Then
                MessageBox.Show(StructuralCalc.Messages.平成警告表示文１, StructuralCalc.Messages.明治警告表示文２, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Text調査竣工年.Text = ""
            Else
                Label調査竣工西暦年.Text = Str(Val(Text調査竣工年.Text) + 1988) + StructuralCalc.Messages.年()
            End If
        ElseIf Radio調査竣工令和.Checked = True Then
            ' This branch applies no upper limit; an entry of 5 gives 2023.
            Label調査竣工西暦年.Text = Str(Val(Text調査竣工年.Text) + 2018) + StructuralCalc.Messages.年()
        End If
    End Sub

    ''' <summary>
    ''' Keeps the total-floor box equal to the sum of the four floor boxes. The total box is not in
    ''' the Handles list, so writing it does not call this handler again.
    ''' </summary>
    Private Sub OnFloorAreaTotalChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text調査地階床.TextChanged, Text調査１階床.TextChanged, Text調査２階床.TextChanged, Text調査３階床.TextChanged
        StructuralCalc.SharedState.HozonCHK = True
        ' Empty boxes count as 0 through Val. For example, 50.5, 40, "" and "" give 90.5, shown in
        ' the 桁指定 format.
        Text調査延べ床.Text = Format(Val(Text調査３階床.Text) + Val(Text調査２階床.Text) + Val(Text調査１階床.Text) + Val(Text調査地階床.Text), StructuralCalc.Messages.桁指定())
    End Sub

    ''' <summary>
    ''' Reruns the conversion when the era selection changes, so the label follows a radio switch
    ''' without retyping the year. A switch raises CheckedChanged on both the button losing the
    ''' check and the one gaining it, so this runs twice; both passes read the current Checked state
    ''' and give the same result.
    ''' </summary>
    Private Sub OnCompletionYearLegacyChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Radio調査竣工平成.CheckedChanged, Radio調査竣工昭和.CheckedChanged, Radio調査竣工大正.CheckedChanged, Radio調査竣工明治.CheckedChanged
        StructuralCalc.SharedState.HozonCHK = True
        If Text調査竣工年.Text = "" Then
            Label調査竣工西暦年.Text = ""
            Exit Sub
        End If
        If Radio調査竣工明治.Checked = True Then
            If Val(Text調査竣工年.Text) > 45 Then
                MessageBox.Show(StructuralCalc.Messages.明治警告表示文１, StructuralCalc.Messages.明治警告表示文２, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Clearing the box here raises OnCompletionEraChanged, which then blanks the
                ' label.
                Text調査竣工年.Text = ""
            Else
                Label調査竣工西暦年.Text = Str(Val(Text調査竣工年.Text) + 1867) + StructuralCalc.Messages.年()
            End If
        ElseIf Radio調査竣工大正.Checked = True Then
            If Val(Text調査竣工年.Text) > 15 Then
                MessageBox.Show(StructuralCalc.Messages.大正警告表示文１, StructuralCalc.Messages.明治警告表示文２, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Text調査竣工年.Text = ""
            Else
                Label調査竣工西暦年.Text = Str(Val(Text調査竣工年.Text) + 1911) + StructuralCalc.Messages.年()
            End If
        ElseIf Radio調査竣工昭和.Checked = True Then
            If Val(Text調査竣工年.Text) > 64 Then
                MessageBox.Show(StructuralCalc.Messages.昭和警告表示文１, StructuralCalc.Messages.明治警告表示文２, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Text調査竣工年.Text = ""
            Else
                Label調査竣工西暦年.Text = Str(Val(Text調査竣工年.Text) + 1925) + StructuralCalc.Messages.年()
            End If
        ElseIf Radio調査竣工平成.Checked = True Then
            ' This branch converts directly, with no limit test.
            Label調査竣工西暦年.Text = Str(Val(Text調査竣工年.Text) + 1988) + StructuralCalc.Messages.年()
        End If
    End Sub

    Private Sub SaveTechnicianEntries(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button診断技術者登録.Click

        ' Slots 480 to 498 of KankyoSettei hold this section. LoadTechnicianEntries reads the
        ' same indexes, so both methods must change together.
        StructuralCalc.SharedState.KankyoSettei(480) = Text診断技術者１.Text
        StructuralCalc.SharedState.KankyoSettei(481) = Text診断技術者２.Text
        StructuralCalc.SharedState.KankyoSettei(482) = Text診断技術者３.Text
        StructuralCalc.SharedState.KankyoSettei(483) = Text診断技術者４.Text
        StructuralCalc.SharedState.KankyoSettei(484) = Text診断技術者５.Text
        StructuralCalc.SharedState.KankyoSettei(485) = Text診断技術者６.Text
        StructuralCalc.SharedState.KankyoSettei(486) = Text診断技術者７.Text
        StructuralCalc.SharedState.KankyoSettei(487) = Text診断技術者８.Text
        StructuralCalc.SharedState.KankyoSettei(488) = Text診断技術者９.Text
        StructuralCalc.SharedState.KankyoSettei(489) = Text診断技術者１０.Text
        StructuralCalc.SharedState.KankyoSettei(490) = Text診断技術者１１.Text
        StructuralCalc.SharedState.KankyoSettei(491) = Text診断技術者１２.Text
        StructuralCalc.SharedState.KankyoSettei(492) = Text診断技術者１３.Text
        StructuralCalc.SharedState.KankyoSettei(493) = Text診断技術者１４.Text
        ' The three checks are independent: if several radios were checked, the last one wins; if
        ' none is checked, slot 494 keeps its previous value.
        If Radio建築士１.Checked Then
            StructuralCalc.SharedState.KankyoSettei(494) = 1
        End If
        If Radio建築士２.Checked Then
            StructuralCalc.SharedState.KankyoSettei(494) = 2
        End If
        If Radio建築士３.Checked Then
            StructuralCalc.SharedState.KankyoSettei(494) = 3
        End If
        ' The combos are stored as their displayed text, so text typed into a combo is kept as
        ' well as a picked item.
        StructuralCalc.SharedState.KankyoSettei(495) = Combo事務所登録.Text
        StructuralCalc.SharedState.KankyoSettei(496) = Combo診断事務所登録.Text
        StructuralCalc.SharedState.KankyoSettei(497) = Combo診断技術者登録.Text
        StructuralCalc.SharedState.KankyoSettei(498) = Combo受付年月日.Text

    End Sub

    Private Sub LoadTechnicianEntries(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button診断技術者読込.Click

        Text診断技術者１.Text = StructuralCalc.SharedState.KankyoSettei(480)
        Text診断技術者２.Text = StructuralCalc.SharedState.KankyoSettei(481)
        Text診断技術者３.Text = StructuralCalc.SharedState.KankyoSettei(482)
        Text診断技術者４.Text = StructuralCalc.SharedState.KankyoSettei(483)
        Text診断技術者５.Text = StructuralCalc.SharedState.KankyoSettei(484)
        Text診断技術者６.Text = StructuralCalc.SharedState.KankyoSettei(485)
        Text診断技術者７.Text = StructuralCalc.SharedState.KankyoSettei(486)
        Text診断技術者８.Text = StructuralCalc.SharedState.KankyoSettei(487)
        Text診断技術者９.Text = StructuralCalc.SharedState.KankyoSettei(488)
        Text診断技術者１０.Text = StructuralCalc.SharedState.KankyoSettei(489)
        Text診断技術者１１.Text = StructuralCalc.SharedState.KankyoSettei(490)
        Text診断技術者１２.Text = StructuralCalc.SharedState.KankyoSettei(491)
        Text診断技術者１３.Text = StructuralCalc.SharedState.KankyoSettei(492)
        Text診断技術者１４.Text = StructuralCalc.SharedState.KankyoSettei(493)
        ' Any value other than 1, 2 or 3 in slot 494 leaves all three radios as they are.
        If StructuralCalc.SharedState.KankyoSettei(494) = 1 Then Radio建築士１.Checked = True
        If StructuralCalc.SharedState.KankyoSettei(494) = 2 Then Radio建築士２.Checked = True
        If StructuralCalc.SharedState.KankyoSettei(494) = 3 Then Radio建築士３.Checked = True

        ' Empty combo slots default to lzu, and that default is written back into KankyoSettei
        ' before display.
        If StructuralCalc.SharedState.KankyoSettei(495) = "" Then
            StructuralCalc.SharedState.KankyoSettei(495) = StructuralCalc.Messages.lzu()
        End If
        If StructuralCalc.SharedState.KankyoSettei(496) = "" Then
            StructuralCalc.SharedState.KankyoSettei(496) = StructuralCalc.Messages.lzu()
        End If
        If StructuralCalc.SharedState.KankyoSettei(497) = "" Then
            StructuralCalc.SharedState.KankyoSettei(497) = StructuralCalc.Messages.lzu()
        End If
        If StructuralCalc.SharedState.KankyoSettei(498) = "" Then
            StructuralCalc.SharedState.KankyoSettei(498) = StructuralCalc.Messages.lzu()
        End If

        Combo事務所登録.Text = StructuralCalc.SharedState.KankyoSettei(495)
        Combo診断事務所登録.Text = StructuralCalc.SharedState.KankyoSettei(496)
        Combo診断技術者登録.Text = StructuralCalc.SharedState.KankyoSettei(497)
        Combo受付年月日.Text = StructuralCalc.SharedState.KankyoSettei(498)

    End Sub

    Private Sub UpdateBusyPanel(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button短辺割増１.Click, Button短辺割増２.Click
        ' CallByName reads, on the clicked button, the property named by 判定プロパティ名, and the result
        ' is matched as a number. A value other than 1 or 2 does nothing.
        Select Case CallByName(sender, StructuralCalc.Messages.判定プロパティ名(), CallType.Get)
            Case 1
                Me.TabControl1.Enabled = False
                Me.Panel設定ボタン.Enabled = False
                ' DoEvents lets the disabled controls repaint before the panel appears. It also
                ' processes queued input, so other handlers can run at this point.
                Application.DoEvents()
                ' Centres Panel7 horizontally. For example, a form Width of 800 and a panel of 500
                ' give Left = Int(300 / 2) = 150; Top is fixed at 100.
                Panel7.Left = Int((Width - Panel7.Width) / 2)
                Panel7.Top = 100
                Panel7.Visible = True
            ' Reverses case 1: hides the panel and re-enables the tabs and the settings panel.
            Case 2
                Panel7.Visible = False
                Me.TabControl1.Enabled = True
                Me.Panel設定ボタン.Enabled = True
        End Select

    End Sub

    ''' <summary>
    ''' Fills the three attic boxes with floor area minus the area from the parallel Sinsei array,
    ''' floor by floor, where index n feeds the n-th floor box.
    ''' </summary>
    Private Sub UpdateAtticAreaText(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button調査小屋面.Click
        ' TyokuYukaMensekiChk picks the source: the Tyoku arrays when it is set, otherwise the Sum
        ' arrays.
        If StructuralCalc.SharedState.TyokuYukaMensekiChk Then
            ' Only a positive difference is shown. For example, 60 minus 52.5 gives 7.5; a zero or
            ' negative difference blanks the box.
            If (StructuralCalc.SharedState.TyokuYukaMenseki(3) - StructuralCalc.SharedState.TyokuSinseiMenseki(3)) > 0 Then
                Text調査３階小屋.Text = Format(StructuralCalc.SharedState.TyokuYukaMenseki(3) - StructuralCalc.SharedState.TyokuSinseiMenseki(3), StructuralCalc.Messages.桁指定())
            Else
                Text調査３階小屋.Text = ""
            End If
            If (StructuralCalc.SharedState.TyokuYukaMenseki(2) - StructuralCalc.SharedState.TyokuSinseiMenseki(2)) > 0 Then
                Text調査２階小屋.Text = Format(StructuralCalc.SharedState.TyokuYukaMenseki(2) - StructuralCalc.SharedState.TyokuSinseiMenseki(2), StructuralCalc.Messages.桁指定())
            Else
                Text調査２階小屋.Text = ""
            End If
            If (StructuralCalc.SharedState.TyokuYukaMenseki(1) - StructuralCalc.SharedState.TyokuSinseiMenseki(1)) > 0 Then
                Text調査１階小屋.Text = Format(StructuralCalc.SharedState.TyokuYukaMenseki(1) - StructuralCalc.SharedState.TyokuSinseiMenseki(1), StructuralCalc.Messages.桁指定())
            Else
                Text調査１階小屋.Text = ""
            End If
        Else
            If StructuralCalc.SharedState.SumYukaMensekiB(3) - StructuralCalc.SharedState.SumSinseiMenseki(3) > 0 Then
                Text調査３階小屋.Text = Format(StructuralCalc.SharedState.SumYukaMensekiB(3) - StructuralCalc.SharedState.SumSinseiMenseki(3), StructuralCalc.Messages.桁指定())
            Else
                Text調査３階小屋.Text = ""
            End If
            If StructuralCalc.SharedState.SumYukaMensekiB(2) - StructuralCalc.SharedState.SumSinseiMenseki(2) > 0 Then
                Text調査２階小屋.Text = Format(StructuralCalc.SharedState.SumYukaMensekiB(2) - StructuralCalc.SharedState.SumSinseiMenseki(2), StructuralCalc.Messages.桁指定())
            Else
                Text調査２階小屋.Text = ""
            End If
            If StructuralCalc.SharedState.SumYukaMensekiB(1) - StructuralCalc.SharedState.SumSinseiMenseki(1) > 0 Then
                Text調査１階小屋.Text = Format(StructuralCalc.SharedState.SumYukaMensekiB(1) - StructuralCalc.SharedState.SumSinseiMenseki(1), StructuralCalc.Messages.桁指定())
            Else
                Text調査１階小屋.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills the three floor-area boxes from SharedState. Each write raises
    ''' OnFloorAreaTotalChanged, so the total box is refreshed three times, and the basement box
    ''' keeps its value.
    ''' </summary>
    Private Sub UpdateDiagnosisFloorAreaText(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button調査診断面.Click
        If StructuralCalc.SharedState.TyokuYukaMensekiChk Then
            ' Tyoku values are formatted as they are, without the rounding applied in the Sum
            ' branch below.
            If StructuralCalc.SharedState.TyokuYukaMenseki(3) > 0 Then
                Text調査３階床.Text = Format(StructuralCalc.SharedState.TyokuYukaMenseki(3), StructuralCalc.Messages.桁指定())
            Else
                Text調査３階床.Text = ""
            End If
            If StructuralCalc.SharedState.TyokuYukaMenseki(2) > 0 Then
                Text調査２階床.Text = Format(StructuralCalc.SharedState.TyokuYukaMenseki(2), StructuralCalc.Messages.桁指定())
            Else
                Text調査２階床.Text = ""
            End If
            If StructuralCalc.SharedState.TyokuYukaMenseki(1) > 0 Then
                Text調査１階床.Text = Format(StructuralCalc.SharedState.TyokuYukaMenseki(1), StructuralCalc.Messages.桁指定())
            Else
                Text調査１階床.Text = ""
            End If
        Else
            If StructuralCalc.SharedState.SumYukaMensekiB(3) > 0 Then
                ' Rounds up to hundredths unless the part past the hundredths is under a tenth of
                ' a hundredth. For example, 45.123 gives Fix(4513.2) / 100 = 45.13, while 45.1205
                ' gives Fix(4512.95) / 100 = 45.12.
                Text調査３階床.Text = Format(Fix(StructuralCalc.SharedState.SumYukaMensekiB(3) * 100 + 0.9) / 100, StructuralCalc.Messages.桁指定())
            Else
                Text調査３階床.Text = ""
            End If
            If StructuralCalc.SharedState.SumYukaMensekiB(2) > 0 Then
                Text調査２階床.Text = Format(Fix(StructuralCalc.SharedState.SumYukaMensekiB(2) * 100 + 0.9) / 100, StructuralCalc.Messages.桁指定())
            Else
                Text調査２階床.Text = ""
            End If
            If StructuralCalc.SharedState.SumYukaMensekiB(1) > 0 Then
                Text調査１階床.Text = Format(Fix(StructuralCalc.SharedState.SumYukaMensekiB(1) * 100 + 0.9) / 100, StructuralCalc.Messages.桁指定())
            Else
                Text調査１階床.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' One button applies the dimension grids to SharedState.SinData and closes; the other closes
    ''' without changes.
    ''' </summary>
    Private Sub ProcessSankozuAndClose(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button戻る.Click, Button設定.Click
        Dim Kugiri As Integer
        Dim moji1 As String
        Dim i As Integer, ij As Integer
        Dim kkk As Integer
        Dim chartemp As String, chartemp2 As String = ""
        Dim LinNO As String = ""
        Dim DCNO As String = ""
        ' Case 2 skips all processing and falls through to Close.
        Select Case CallByName(sender, StructuralCalc.Messages.判定プロパティ名(), CallType.Get)
            Case 1
                ' Reference drawing 10: every grid row is checked before anything is written, so a
                ' rejected grid leaves SinData unchanged.
                If StructuralCalc.SharedState.ReferenceDrawing = 10 Then
                    If Me.DataGridViewFreeX.Rows.Count > 0 Then
                        Kugiri = 0
                        For i = 0 To Me.DataGridViewFreeX.Rows.Count - 1
                            ' Any X row whose dimension text equals 数字下限 marks the grid as
                            ' invalid.
                            If Me.DataGridViewFreeX.Rows(i).Cells(1).Value.ToString = StructuralCalc.Messages.数字下限() Then
                                Kugiri = 1
                            End If
                        Next i
                    End If
                    If Kugiri = 1 Then
                        MessageBox.Show(StructuralCalc.Messages.X寸法エラーメッセージ(), StructuralCalc.Messages.エラー(), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ' Exiting here skips Close, so the form stays open for correction.
                        Exit Sub
                    End If
                    If Me.DataGridViewFreeY.Rows.Count > 0 Then
                        Kugiri = 0
                        For i = 0 To Me.DataGridViewFreeY.Rows.Count - 1
                            moji1 = Mid(Me.DataGridViewFreeY.Rows(i).Cells(0).Value.ToString, 2)
                            If Me.DataGridViewFreeY.Rows(i).Cells(1).Value.ToString = StructuralCalc.Messages.数字下限() Then
                                Kugiri = 1
                            End If
                        Next i
                    End If
                    If Kugiri = 1 Then
                        MessageBox.Show(StructuralCalc.Messages.Y寸法エラーメッセージ(), StructuralCalc.Messages.エラー(), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                    ' Copies each X row's dimension text into column 18 of SinData.
                    If Me.DataGridViewFreeX.Rows.Count > 0 Then
                        For i = 0 To Me.DataGridViewFreeX.Rows.Count - 1
                            ' Mid(..., 2) drops the first character of the row label, so a label
                            ' like "A3" is compared as "3".
                            moji1 = Mid(Me.DataGridViewFreeX.Rows(i).Cells(0).Value.ToString, 2)
                            chartemp = Me.DataGridViewFreeX.Rows(i).Cells(1).Value.ToString
                            For ij = 1 To StructuralCalc.SharedState.SinCount
                                chartemp2 = StructuralCalc.SharedState.SinData(ij, 9)
                                ' Only entries with column 0 equal to 1 are considered, and every
                                ' entry whose column 9 matches the label receives the value, not
                                ' just the first.
                                If StructuralCalc.SharedState.SinData(ij, 0) = 1 And moji1 = chartemp2 Then
                                    StructuralCalc.SharedState.SinData(ij, 18) = chartemp
                                End If
                            Next ij
                        Next i
                    End If
                    If Me.DataGridViewFreeY.Rows.Count > 0 Then
                        For i = 0 To Me.DataGridViewFreeY.Rows.Count - 1
                            moji1 = Mid(Me.DataGridViewFreeY.Rows(i).Cells(0).Value.ToString, 2)
                            chartemp = Me.DataGridViewFreeY.Rows(i).Cells(1).Value.ToString
                            For ij = 1 To StructuralCalc.SharedState.SinCount
                                chartemp2 = StructuralCalc.SharedState.SinData(ij, 9)
                                ' The Y pass uses the same rule, with column 0 equal to 2.
                                If StructuralCalc.SharedState.SinData(ij, 0) = 2 And moji1 = chartemp2 Then
                                    StructuralCalc.SharedState.SinData(ij, 18) = chartemp
                                End If
                            Next ij
                        Next i
                    End If
                    ' MMeasure is set to 3 only after both grids have been written.
                    StructuralCalc.SharedState.MMeasure = 3
                ElseIf StructuralCalc.SharedState.ReferenceDrawing = 11 Then
                    ' Reference drawing 11 moves lines: each grid row pairs a current position
                    ' from the list box with a new dimension from the grid.
                    Kugiri = 0
                    If Me.DataGridViewFreeX.Rows.Count > 0 Then
                        For i = 0 To Me.DataGridViewFreeX.Rows.Count - 1
                            ' Row i of the grid is read together with item i of ListBox1, so the
                            ' list must have at least as many items as the grid has rows.
                            LinNO = Me.ListBox1.Items(i).ToString
                            DCNO = Me.DataGridViewFreeX.Rows(i).Cells(1).Value.ToString
                            For ij = 1 To StructuralCalc.SharedState.SinCount
                                ' Matches the first direction-1 entry whose column 1 lies within
                                ' SakuzuGosa of LinNO, and only when the move is at most 100. For
                                ' example, with LinNO 1820, SakuzuGosa 5 and DCNO 1850, an entry
                                ' at 1818 moves to 1850; with DCNO 2000 the move of 180 is too
                                ' large and nothing changes.
                                If StructuralCalc.SharedState.SinData(ij, 0) = 1 And Val(StructuralCalc.SharedState.SinData(ij, 1)) >= Val(LinNO) - Val(StructuralCalc.SharedState.SakuzuGosa) And Val(StructuralCalc.SharedState.SinData(ij, 1)) <= Val(LinNO) + Val(StructuralCalc.SharedState.SakuzuGosa) And Math.Abs(Val(LinNO) - Val(DCNO)) <= 100 Then
                                    StructuralCalc.SharedState.SinData(ij, 1) = Val(DCNO)
                                    StructuralCalc.SharedState.SinData(ij, 3) = Val(DCNO)
                                    ' Only the first matching entry moves; the jump skips the
                                    ' warning flag below.
                                    GoTo XXX01
                                End If
                            Next ij
                            ' Reached only when no entry matched this row.
                            Kugiri = 1
XXX01:
                        Next i
                    End If
                    kkk = 0
                    If Me.DataGridViewFreeY.Rows.Count > 0 Then
                        For i = 0 To Me.DataGridViewFreeY.Rows.Count - 1
                            LinNO = Me.ListBox2.Items(i).ToString
                            DCNO = Me.DataGridViewFreeY.Rows(i).Cells(1).Value.ToString
                            For ij = 1 To StructuralCalc.SharedState.SinCount
                                ' The Y pass works on column 2 and rewrites columns 2 and 4.
                                If StructuralCalc.SharedState.SinData(ij, 0) = 2 And Val(StructuralCalc.SharedState.SinData(ij, 2)) >= Val(LinNO) - Val(StructuralCalc.SharedState.SakuzuGosa) And Val(StructuralCalc.SharedState.SinData(ij, 2)) <= Val(LinNO) + Val(StructuralCalc.SharedState.SakuzuGosa) And Math.Abs(Val(LinNO) - Val(DCNO)) <= 100 Then
                                    StructuralCalc.SharedState.SinData(ij, 2) = Val(DCNO)
                                    StructuralCalc.SharedState.SinData(ij, 4) = Val(DCNO)
                                    GoTo XXX02
                                End If
                            Next ij
                            kkk = 1
XXX02:
                        Next i
                    End If
                    ' These warnings do not stop the process: unmatched rows are left as they
                    ' were, and the form still closes.
                    If Kugiri = 1 Then
                        MessageBox.Show(StructuralCalc.Messages.評価X指定寸法エラーメッセージ(), StructuralCalc.Messages.確認(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                    If kkk = 1 Then
                        MessageBox.Show(StructuralCalc.Messages.評価Y指定寸法エラーメッセージ(), StructuralCalc.Messages.確認(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                    ' Reclassifies every SinData entry after the moves. Ippan_TorisinChk is called
                    ' with TorisinHenNO set to the entry's index; if that value reads 1000
                    ' afterwards, column 7 becomes 2, otherwise 9.
                    For i = 1 To StructuralCalc.SharedState.SinCount
                        StructuralCalc.SharedState.TorisinHenNO = i
                        StructuralCalc.SharedState.Ippan_TorisinChk()
                        If StructuralCalc.SharedState.TorisinHenNO = 1000 Then
                            StructuralCalc.SharedState.SinData(i, 7) = 2
                        Else
                            StructuralCalc.SharedState.SinData(i, 7) = 9
                        End If
                    Next i
                End If
            Case 2
        End Select
        ' Reached by both buttons and by any ReferenceDrawing value other than 10 or 11; only the
        ' drawing-10 validation failures exit earlier.
        Close()

    End Sub

End Class
End Namespace
