' Runs a long chain of checks and recalculations before opening the print view, and stops at the
' first blocking problem. The handler first gates on shared state (file name, trial and save
' flags, option combinations, floor requirements), then shows a mix of blocking and advisory
' messages. After that it runs the score, area, wall-amount and ratio calculations behind a
' progress panel. State is shared through SharedState, whose CadData rows are read from index 1 to
' LineCount. Several flags there are set here and read by the called routines, so the call order
' matters. Control moves mostly by GoTo labels rather than nested blocks.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    Private Sub RunInspectionClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStrip印刷.Click, 印刷ToolStripMenuItem.Click
        Dim i As Integer
        Dim j As Integer = 0
        Dim k As Integer = 0
        Dim m As Integer = 0

        ' Printing goes on only when SharedState.FileName equals one of the five Win3FD_9000
        ' values; any other value shows a warning and returns before any calculation runs.
        If SharedState.FileName = Win3FD_9000.wsicad Or SharedState.FileName = Win3FD_9000.wsdwc Or
                SharedState.FileName = Win3FD_9000.wsdxf Or SharedState.FileName = Win3FD_9000.wsmxt Or SharedState.FileName = Win3FD_9000.wsdw1 Then
        Else
            MessageBox.Show(試用_印刷, 試用一覧表示_タイトル, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If


        If SharedState.体験版Chk = False Then
            MessageBox.Show(csy_insatu_taikentira, "体験版申込", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        ' Each guard from here to the floor checks returns without printing, so later steps can
        ' assume the state has passed these checks.
        If SharedState.HozonCHK = True Then
            MessageBox.Show(kainyu_msg5, 試用一覧表示_タイトル, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Call VerifyTargetFile()
        ' VerifyTargetFile runs before this test. The two option controls are checked together:
        ' only both being checked blocks printing.
        If Check非木造割増1.Checked = True And Radio必耐基準施行.Checked = True Then
            MessageBox.Show(hizai, 試用一覧表示_タイトル, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If


        ' In calculation mode 11, the required Qr text for the current storey count (Kaidate 0, 1
        ' or 2 picks the floor 1, 2 or 3 box) must equal the Qr label. A mismatch clears all
        ' twelve point and judgement labels so stale results are not shown, then exits.
        If SharedState.TairyokuKeisan = 11 Then
            If (SharedState.Kaidate = 0 AndAlso Val(RequiredFloor1Qr.Text) <> Val(LabelＱR層.Text)) OrElse
            (SharedState.Kaidate = 1 AndAlso Val(RequiredFloor2Qr.Text) <> Val(LabelＱR層.Text)) OrElse
            (SharedState.Kaidate = 2 AndAlso Val(RequiredFloor3Qr.Text) <> Val(LabelＱR層.Text)) Then
                MessageBox.Show(keisan_meirei5, keisan_meirei6, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Label精評1階X点.Text = ""
                Label精評1階Y点.Text = ""
                Label精評2階X点.Text = ""
                Label精評2階Y点.Text = ""
                Label精評3階X点.Text = ""
                Label精評3階Y点.Text = ""
                Label精評1階X判定.Text = ""
                Label精評1階Y判定.Text = ""
                Label精評2階X判定.Text = ""
                Label精評2階Y判定.Text = ""
                Label精評3階X判定.Text = ""
                Label精評3階Y判定.Text = ""
                Exit Sub
            Else
            End If
        End If

        ' These storey-height messages are advisory only. A zero height for any floor the selected
        ' storey count uses shows a warning, but execution continues.
        If Radio平家建.Checked = True Then
            If Val(StoryHeightFirstFloorTextBox.Text) = 0 Then
                MessageBox.Show(keisan_meirei3, 試用一覧表示_タイトル, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            End If
        ElseIf Radio２階建.Checked = True Then
            If Val(StoryHeightFirstFloorTextBox.Text) = 0 Or Val(StoryHeightSecondFloorTextBox.Text) = 0 Then
                MessageBox.Show(keisan_meirei3, 試用一覧表示_タイトル, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            End If
        ElseIf Radio３階建.Checked = True Then
            If Val(StoryHeightFirstFloorTextBox.Text) = 0 Or Val(StoryHeightSecondFloorTextBox.Text) = 0 Or Val(StoryHeightThirdFloorTextBox.Text) = 0 Then
                MessageBox.Show(keisan_meirei3, 試用一覧表示_タイトル, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            End If
        End If

        If Radio一般診断.Checked = True Then
            ' Width differences are divided by 1000 and compared with 6. For example, widths 0 and
            ' 5460 give 5.46, which is under 6. Any floor in use failing on X or Y lands on SKIP2
            ' and shows keisan_meirei16. When every floor up to Kaidate passes, the jump to SKIP3
            ' skips that message.
            If Math.Abs(SharedState.MaxWidthX1(1) - SharedState.MaxWidthX2(1)) / 1000 < 6 Or
            Math.Abs(SharedState.MaxWidthY1(1) - SharedState.MaxWidthY2(1)) / 1000 < 6 Then
            Else
                If SharedState.Kaidate = 0 Then
                    GoTo SKIP3
                End If
                If Math.Abs(SharedState.MaxWidthX1(2) - SharedState.MaxWidthX2(2)) / 1000 < 6 Or
                   Math.Abs(SharedState.MaxWidthY1(2) - SharedState.MaxWidthY2(2)) / 1000 < 6 Then
                    GoTo SKIP2
                End If

                If SharedState.Kaidate = 1 Then
                    GoTo SKIP3
                End If

                If Math.Abs(SharedState.MaxWidthX1(3) - SharedState.MaxWidthX2(3)) / 1000 < 6 Or
                   Math.Abs(SharedState.MaxWidthY1(3) - SharedState.MaxWidthY2(3)) / 1000 < 6 Then
                    GoTo SKIP2
                End If

                If SharedState.Kaidate = 2 Then
                    GoTo SKIP3
                End If
            End If
SKIP2:
            MessageBox.Show(keisan_meirei16, 試用一覧表示_セット, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
SKIP3:

            ' Every height box is tested regardless of storey count. A value such as 3.5 in any of
            ' them shows the advisory.
            If Val(StoryHeightFirstFloorTextBox.Text) > 3.4 Or Val(StoryHeightSecondFloorTextBox.Text) > 3.4 Or Val(StoryHeightThirdFloorTextBox.Text) > 3.4 Then
                MessageBox.Show(keisan_meirei17, 試用一覧表示_セット, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If
        End If


        If CheckＤＦ床面積.Checked = True Then
            ' Answering No to the confirmation cancels before any recalculation has run.
            If MessageBox.Show(printmsg, printmsg_taitoru, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
        End If


        If SharedState.TairyokuKeisan = 11 Then
            Call CalculateFloorArea()
        End If

        Call ValidateStructureInputs()
        Call CheckAndReport()

        ' When the label is still zero in this mode, the score and area inputs are calculated here
        ' first, so the checks below see filled values.
        If SharedState.TaiShindan = 2 And SharedState.TairyokuKeisan = 1 And Val(Label支持１階面1.Text) = 0 Then
            Call 評点算定1()
            Call UpdateAreaInputs()
        End If
        If SharedState.TaiShindan = 2 Then
            Call CheckFoundationChoices()

        Else
            ' EhimeSyosiki entries 140 through 251 (112 entries) are scanned; one match is enough
            ' to run ValidateCheckItems. _isResizing is held True only for the duration of that
            ' call. ValidateGroundConditions runs either way.
            For i = 0 To 111
                If SharedState.EhimeSyosiki(140 + i) = 振る舞いチェック_越前 Then
                    GoTo SKIP_AVR
                End If
            Next i
            GoTo NO_AVR
SKIP_AVR:
            _isResizing = True
            Call ValidateCheckItems()
            _isResizing = False
NO_AVR:
            Call ValidateGroundConditions()
        End If

        ' j, k and m act as per-floor flags. Each floor in use must have at least one CadData row
        ' whose column 8 equals the floor number and whose column 0 is 2 or 5. Otherwise a message
        ' is shown and printing stops.
        j = 0
        k = 0
        m = 0
        If SharedState.Kaidate = 0 Then '1階建ての場合

            If SharedState.LineCount > 0 Then
                For i = 1 To SharedState.LineCount
                    If SharedState.CadData(i, 8) = 1 And (SharedState.CadData(i, 0) = 2 Or SharedState.CadData(i, 0) = 5) Then
                        GoTo SKIP6
                    End If
                Next
            End If
            MessageBox.Show(kencyou1, printmsg_taitoru, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub

        ElseIf SharedState.Kaidate = 1 Then  '2階建ての場合

            If SharedState.LineCount > 0 Then
                For i = 1 To SharedState.LineCount
                    ' For a two-storey plan whose qualifying rows all sit on floor 1, k stays 0,
                    ' the loop ends, and kencyou2 is shown. The loop leaves early as soon as every
                    ' needed flag is set.
                    If SharedState.CadData(i, 8) = 1 And (SharedState.CadData(i, 0) = 2 Or SharedState.CadData(i, 0) = 5) Then
                        j = 1
                    End If
                    If SharedState.CadData(i, 8) = 2 And (SharedState.CadData(i, 0) = 2 Or SharedState.CadData(i, 0) = 5) Then
                        k = 1
                    End If
                    If j = 1 And k = 1 Then
                        GoTo SKIP6
                    End If
                Next
            End If
            MessageBox.Show(kencyou2, printmsg_taitoru, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        ElseIf SharedState.Kaidate = 2 Then '3階建ての場合
            If SharedState.LineCount > 0 Then
                For i = 1 To SharedState.LineCount
                    If SharedState.CadData(i, 8) = 1 And (SharedState.CadData(i, 0) = 2 Or SharedState.CadData(i, 0) = 5) Then
                        j = 1
                    End If
                    If SharedState.CadData(i, 8) = 2 And (SharedState.CadData(i, 0) = 2 Or SharedState.CadData(i, 0) = 5) Then
                        k = 1
                    End If
                    If SharedState.CadData(i, 8) = 3 And (SharedState.CadData(i, 0) = 2 Or SharedState.CadData(i, 0) = 5) Then
                        m = 1
                    End If
                    If j = 1 And k = 1 And m = 1 Then
                        GoTo SKIP6
                    End If
                Next
            End If
            MessageBox.Show(kencyou2, printmsg_taitoru, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
SKIP6:

        ' These three updates set the Sujikai900MimanChk flags read just below. Each set flag
        ' shows its own warning without stopping.
        UpdateSujikaiFlags()
        UpdateYChecks()
        UpdateNChecks()

        If SharedState.Sujikai900MimanChkX1 = True Then
            MsgBox(max_msg1, MsgBoxStyle.Exclamation, keisan_meirei12)
        End If


        If SharedState.Sujikai900MimanChkX2 = True Then
            MsgBox(max_msg2, MsgBoxStyle.Exclamation, keisan_meirei12)
        End If

        If SharedState.Sujikai900MimanChkX3 = True Then
            MsgBox(max_msg3, MsgBoxStyle.Exclamation, keisan_meirei12)
        End If

        If SharedState.Sujikai900MimanChkY1 = True Then
            MsgBox(max_msg44, MsgBoxStyle.Exclamation, keisan_meirei12)
        End If

        If SharedState.Sujikai900MimanChkY2 = True Then
            MsgBox(max_msg5, MsgBoxStyle.Exclamation, keisan_meirei12)
        End If

        If SharedState.Sujikai900MimanChkY3 = True Then
            MsgBox(max_msg6, MsgBoxStyle.Exclamation, keisan_meirei12)
        End If

        If SharedState.Sujikai900MimanChkN1 = True Then
            MsgBox(max_msg7, MsgBoxStyle.Exclamation, keisan_meirei12)
        End If

        If SharedState.Sujikai900MimanChkN2 = True Then
            MsgBox(max_msg8, MsgBoxStyle.Exclamation, keisan_meirei12)
        End If

        If SharedState.Sujikai900MimanChkN3 = True Then
            MsgBox(max_msg9, MsgBoxStyle.Exclamation, keisan_meirei12)
        End If

        If SharedState.TyokuYukaMenseki(1) = 0 Then
            ' The default button is No here. Accepting the default with a zero first-floor value
            ' cancels printing.
            If MessageBox.Show(max_msg10, printmsg_taitoru, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
        End If

        ' Without any type 4 or 201 row, the current WWSetugoNo and KisoBunRui values are recorded
        ' as the accepted baseline and all wall-specific checks are skipped.
        For i = 1 To SharedState.LineCount
            If SharedState.CadData(i, 0) = 4 Or SharedState.CadData(i, 0) = 201 Then GoTo KABEARI
        Next
        For j = 1 To 3
            SharedState.KabeSiyoHenkoChk(j) = SharedState.WWSetugoNo(j)
        Next j
        SharedState.KisoSiyoHenkoChk = SharedState.KisoBunRui
        GoTo KABENASI

KABEARI:

        ' With wall rows present, a change in any floor's WWSetugoNo since the last accepted
        ' baseline asks for confirmation. Anything but Yes ends the handler without printing. Yes
        ' re-records all three floors at once, and Exit For keeps the prompt from repeating per
        ' floor.
        For i = 1 To 3
            If SharedState.KabeSiyoHenkoChk(i) <> SharedState.WWSetugoNo(i) Then
                If MessageBox.Show(checkmsg100, printmsg_taitoru, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
                    GoTo wwhenkomiotosi
                End If
                For j = 1 To 3
                    SharedState.KabeSiyoHenkoChk(j) = SharedState.WWSetugoNo(j)
                Next
                Exit For
            End If
        Next i

        ' The foundation classification follows the same rule: a changed value needs a Yes before
        ' the new baseline is stored.
        If SharedState.KisoSiyoHenkoChk <> SharedState.KisoBunRui Then
            If MessageBox.Show(checkmsg101, printmsg_taitoru, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
                GoTo wwhenkomiotosi
            End If
            SharedState.KisoSiyoHenkoChk = SharedState.KisoBunRui
        End If

        ' k marks any wall row whose column 16 matches the WWSetugoNo in use. Mode 1 always
        ' compares against floor 1's value; mode 2 uses the row's own floor from column 8. m marks
        ' a wall row on floor 1, or on floor 2 when Kaidate is 2, whose column 23 equals
        ' KisoBunRui.
        k = 0
        m = 0
        For i = 1 To SharedState.LineCount
            If SharedState.TaiShindan = 1 Then
                If (SharedState.CadData(i, 0) = 4 And SharedState.CadData(i, 16) = SharedState.WWSetugoNo(1)) Or
                    (SharedState.CadData(i, 0) = 201 And SharedState.CadData(i, 16) = SharedState.WWSetugoNo(1)) Then
                    k = 1
                End If
            ElseIf SharedState.TaiShindan = 2 Then
                If (SharedState.CadData(i, 0) = 4 And SharedState.CadData(i, 16) = SharedState.WWSetugoNo(SharedState.CadData(i, 8))) Or
                    (SharedState.CadData(i, 0) = 201 And SharedState.CadData(i, 16) = SharedState.WWSetugoNo(SharedState.CadData(i, 8))) Then
                    k = 1
                End If
            End If
            If ((SharedState.CadData(i, 0) = 4 Or SharedState.CadData(i, 0) = 201) And
                (SharedState.CadData(i, 8) = 1 Or (SharedState.CadData(i, 8) = 2 And SharedState.Kaidate = 2))) And
                SharedState.CadData(i, 23) = SharedState.KisoBunRui Then m = 1
        Next i

        ' The three messages after the scan are informational; printing continues after each.
        If k = 0 Then
            MessageBox.Show(sindan_naiyo49, 試用一覧表示_セット, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        If Check非木造割増1.Checked = False And m = 0 Then
            MessageBox.Show(sindan_naiyo48, 試用一覧表示_セット, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        If Check非木造割増1.Checked = True And SharedState.YukaMaisu(1) = 0 Then
            MessageBox.Show(hizai1, 試用一覧表示_タイトル, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

KABENASI:

        ' Only diagnosis mode 1 checks wall settings. For SindanNaiyoChk 2, 4 or 5, any of the 40
        ' KabeYoso rows whose column 1 exactly equals kabe_setti triggers a warning. For 0, 1 or
        ' 3, a row only needs to contain kabe_setti and have column 0 or 2 non-empty.
        If SharedState.TaiShindan = 1 And (SharedState.SindanNaiyoChk = 2 Or SharedState.SindanNaiyoChk = 4 Or SharedState.SindanNaiyoChk = 5) Then
            For i = 0 To 39
                If SharedState.KabeYoso(i, 1) = kabe_setti Then
                    GoTo SKIP_KABESETTI
                End If
            Next
            GoTo NO_KABESETTI
        ElseIf SharedState.TaiShindan = 1 And (SharedState.SindanNaiyoChk = 0 Or SharedState.SindanNaiyoChk = 1 Or SharedState.SindanNaiyoChk = 3) Then
            For i = 0 To 39
                If InStr(SharedState.KabeYoso(i, 1), kabe_setti) > 0 And (SharedState.KabeYoso(i, 0) <> "" Or SharedState.KabeYoso(i, 2) <> "") Then
                    GoTo SKIP_PRINTOUT
                End If
            Next
            GoTo NO_KABESETTI
        Else
            GoTo NO_KABESETTI
        End If

SKIP_KABESETTI:
        MessageBox.Show(kabesetti1, kabe_setti, MessageBoxButtons.OK, MessageBoxIcon.Warning)

SKIP_PRINTOUT:
        MessageBox.Show(kabesetti2, kabe_setti, MessageBoxButtons.OK, MessageBoxIcon.Warning)


NO_KABESETTI:
        ' The averages of each floor-1 width pair are compared with 2000. For example, X1 1000 and
        ' X2 3000 average 2000 and trigger the X case. When both X and Y reach the limit, a single
        ' combined message is shown instead of two.
        If Math.Abs((SharedState.MaxWidthX1(1) + SharedState.MaxWidthX2(1)) / 2) >= 2000 And Math.Abs((SharedState.MaxWidthY1(1) + SharedState.MaxWidthY2(1)) / 2) >= 2000 Then
            MessageBox.Show(messe0003, 試用一覧表示_セット, MessageBoxButtons.OK, MessageBoxIcon.Information)
        ElseIf Math.Abs((SharedState.MaxWidthX1(1) + SharedState.MaxWidthX2(1)) / 2) >= 2000 Then
            MessageBox.Show(messe20003, 試用一覧表示_セット, MessageBoxButtons.OK, MessageBoxIcon.Information)
        ElseIf Math.Abs((SharedState.MaxWidthY1(1) + SharedState.MaxWidthY2(1)) / 2) >= 2000 Then
            MessageBox.Show(messe0004, 試用一覧表示_セット, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        ' GoPrintChk is True only while 出力テキストセット runs, so that routine can tell it was called
        ' from the print path.
        SharedState.GoPrintChk = True
        Call 出力テキストセット()
        SharedState.GoPrintChk = False

        Call CheckCadDataRange()
        Call CheckWallErrors()

        ' A one-bay size above 1000 becomes DfGRID, with GRID a quarter of it; for example, 1910
        ' gives 477.5. Any other entry, including blank text, resets the box to 1820 with GRID
        ' 455.
        If Val(Text１間寸法.Text) > 1000 Then
            SharedState.DfGRID = Val(Text１間寸法.Text)
            SharedState.GRID = SharedState.DfGRID / 4
        Else
            SharedState.DfGRID = 1820
            SharedState.GRID = 455
            Text１間寸法.Text = 1820
        End If

        ファイルToolStripMenuItem.Enabled = False
        読込履歴ToolStripMenuItem.Enabled = False
        編集ToolStripMenuItem.Enabled = False
        表示ToolStripMenuItem.Enabled = False
        印刷ToolStripMenuItem.Enabled = False
        環境設定ToolStripMenuItem.Enabled = False
        ヘルプToolStripMenuItem.Enabled = False
        ' The pending events are processed after the menus are disabled, so the disabled state is
        ' shown before the rest of the form is locked and the long calculations start.
        Application.DoEvents()
        Panel入力状態.Enabled = False
        GroupBox1.Enabled = False
        GroupBox2.Enabled = False
        ToolStrip1.Enabled = False
        main_bord.Enabled = False

        Panel進捗.BringToFront()
        ProgressBar進捗.Value = 0
        Panel進捗.Visible = True
        ' The progress values are fixed milestones set between calls; they do not measure actual
        ' work done.
        ProgressBar進捗.Value = 10
        Label進捗.Text = printmsg1
        Application.DoEvents()
        ProgressBar進捗.Value = 20
        ' The score and area inputs are recalculated unconditionally, so results reflect the
        ' checks above even when the earlier conditional pass already ran.
        Call 評点算定1()
        Call UpdateAreaInputs()
        ProgressBar進捗.Value = 30
        Call ComputeWallAmounts()
        ProgressBar進捗.Value = 40
        ProgressBar進捗.Value = 80
        Call ComputeWallRatios()
        Call CalculateTyokaHasiraRitu()

        ProgressBar進捗.Value = 90
        ProgressBar進捗.Value = 100
        Panel進捗.Visible = False
        Cursor.Current = Cursors.Default
        Application.DoEvents()

        ' A floor count above 60 on any floor only warns. The print view opens after these
        ' messages regardless.
        If SharedState.YukaMaisu(1) > 60 Then
            MessageBox.Show(printhyou1 & SharedState.YukaMaisu(1) & printhyou2 & vbCrLf & printhyou3 & vbCrLf & printhyou4, 試用一覧表示_タイトル, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

        If SharedState.YukaMaisu(2) > 60 Then
            MessageBox.Show(printhyou10 & SharedState.YukaMaisu(2) & printhyou2 & vbCrLf & printhyou3 & vbCrLf & printhyou4, 試用一覧表示_タイトル, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

        If SharedState.YukaMaisu(3) > 60 Then
            MessageBox.Show(printhyou11 & SharedState.YukaMaisu(3) & printhyou2 & vbCrLf & printhyou3 & vbCrLf & printhyou4, 試用一覧表示_タイトル, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
        insatu.Show()
        Exit Sub

' Declined wall or foundation change confirmations jump here, which ends the handler without
' opening the print view.
wwhenkomiotosi:
    End Sub


End Class
End Namespace
