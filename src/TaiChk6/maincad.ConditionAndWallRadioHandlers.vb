' Handles a group of form events that read and write SharedState. The events compute wall ratios
' from the CAD line table, react to the deterioration checkbox, switch report type and plan
' origin, open the reference drawing form, cycle which set of wall radio buttons is visible, and
' drive the snow surcharge panel. The snow panel has three buttons told apart by Tag: 1 opens the
' panel, 2 computes the figure into Text積割増計5, and 3 copies that text to whichever field
' SharedState.積雪算定No names and closes the panel. SwitchWallRadioSet keeps its state in the text of
' 壁入替ToolStripMenuItem, so its two callers share one cycle.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports StructuralCalc
Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' For the row _rowIndex, sums the lengths of line elements lying on each of the four outer
    ''' edges (MaxWidthY1/Y2/X1/X2), then keeps the shorter of each opposite pair divided by 1000.
    ''' Both ratios are zeroed first, so an empty line table leaves them at 0.
    ''' </summary>
    Private Sub CalculateWallRatios()

        Dim ii As Integer
        ' Index 0 collects lengths on the first edge of a pair and index 1 on the second; Object
        ' elements make the sums late-bound under Option Strict Off.
        Dim EvesLine(1) As Object
        Dim OddsLine(1) As Object
        EvesLine(0) = 0
        EvesLine(1) = 0
        OddsLine(0) = 0
        OddsLine(1) = 0
        _shearRatioY = 0
        _shearRatioX = 0
        'ライン数チェック

        If SharedState.LineCount = 0 Then
            Exit Sub
            '線要素がある場合
        Else
            ' Rows run from 1 to LineCount; row 0 of CadData is not read.
            For ii = 1 To SharedState.LineCount
                ' Only rows with column 0 equal to 4, column 20 equal to 0 and column 8 equal to
                ' the current row index are counted.
                If SharedState.CadData(ii, 0) = 4 And SharedState.CadData(ii, 20) = 0 And SharedState.CadData(ii, 8) = _rowIndex Then
                    ' A line is on an edge only when both endpoints (columns 2 and 4 for Y, 1 and
                    ' 3 for X) lie within SakuzuGosa of it. The ElseIf chain adds each line to at
                    ' most one total, with Y1 tested first.
                    If Math.Abs(SharedState.MaxWidthY1(_rowIndex) - SharedState.CadData(ii, 2)) <= SharedState.SakuzuGosa And Math.Abs(SharedState.MaxWidthY1(_rowIndex) - SharedState.CadData(ii, 4)) <= SharedState.SakuzuGosa Then
                        '上辺＝Ｙ１
                        EvesLine(0) = EvesLine(0) + Math.Abs(SharedState.CadData(ii, 1) - SharedState.CadData(ii, 3))
                    ElseIf Math.Abs(SharedState.MaxWidthY2(_rowIndex) - SharedState.CadData(ii, 2)) <= SharedState.SakuzuGosa And Math.Abs(SharedState.MaxWidthY2(_rowIndex) - SharedState.CadData(ii, 4)) <= SharedState.SakuzuGosa Then
                        ' Lines along a Y edge add their X extent; lines along an X edge add their
                        ' Y extent.
                        EvesLine(1) = EvesLine(1) + Math.Abs(SharedState.CadData(ii, 1) - SharedState.CadData(ii, 3))
                    ElseIf Math.Abs(SharedState.MaxWidthX1(_rowIndex) - SharedState.CadData(ii, 1)) <= SharedState.SakuzuGosa And Math.Abs(SharedState.MaxWidthX1(_rowIndex) - SharedState.CadData(ii, 3)) <= SharedState.SakuzuGosa Then
                        OddsLine(0) = OddsLine(0) + Math.Abs(SharedState.CadData(ii, 2) - SharedState.CadData(ii, 4))
                    ElseIf Math.Abs(SharedState.MaxWidthX2(_rowIndex) - SharedState.CadData(ii, 1)) <= SharedState.SakuzuGosa And Math.Abs(SharedState.MaxWidthX2(_rowIndex) - SharedState.CadData(ii, 3)) <= SharedState.SakuzuGosa Then
                        OddsLine(1) = OddsLine(1) + Math.Abs(SharedState.CadData(ii, 2) - SharedState.CadData(ii, 4))
                    End If
                End If
            Next ii
        End If
        ' Takes the smaller side. For example, totals of 3640 and 2730 give _shearRatioY = 2.73;
        ' when the totals are equal, index 0 is used.
        If EvesLine(0) > EvesLine(1) Then
            _shearRatioY = EvesLine(1) / 1000
        Else
            _shearRatioY = EvesLine(0) / 1000
        End If
        If OddsLine(0) > OddsLine(1) Then
            _shearRatioX = OddsLine(1) / 1000
        Else
            _shearRatioX = OddsLine(0) / 1000
        End If
    End Sub

    Private Sub HandleDeteriorationCheck(sender As Object, e As EventArgs) Handles Check劣化補強後09.CheckedChanged
        ' Until SaisyoChk is set, toggling the box changes nothing, not even the colour.
        If SharedState.SaisyoChk = False Then
            Exit Sub
        End If
        If Check劣化補強後09.Checked = True Then
            SharedState.RekkaHokyoChk = True
            ' Val reads the leading number of the label, so a non-numeric label counts as 0 and
            ' stays black.
            If Val(Label劣化計算値.Text) >= 0.9 Then
                Check劣化補強後09.ForeColor = Color.Red
            Else
                Check劣化補強後09.ForeColor = Color.Black
            End If
        Else
            SharedState.RekkaHokyoChk = False
            Check劣化補強後09.ForeColor = Color.Black
        End If
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ' _isCalculating is True while CalculateWallDiagnosis runs.
        _isCalculating = True
        ' The label value is copied into WWWRekaTeigen before the recalculation so
        ' CalculateWallDiagnosis runs with the current figure.
        SharedState.WWWRekaTeigen = Val(Label劣化計算値.Text)
        CalculateWallDiagnosis()
        _isCalculating = False
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' The branch comes from the sender's Tag and ignores Checked. A radio button being cleared
    ''' therefore also runs its branch when it raises CheckedChanged. Tag values outside 1 to 4
    ''' only move the focus.
    ''' </summary>
    Private Sub HandleReportTypeChanged(sender As Object, e As EventArgs) Handles ReportRadio1.CheckedChanged, ReportFormRadio.CheckedChanged, ReportRadio2.CheckedChanged, ReportRadio4.CheckedChanged
        Select Case sender.Tag
            Case 1
                ' Cases 1 and 3 set the same layout and differ only in the stored report number.
                SharedState.HokokusyoBango = 1
                GroupBox50.Enabled = True
                GroupBox51.Visible = False
                Label172.Visible = False
                Text設計資格.Width = 345
                Text設計資格.Left = ProjectNameTextBox2.Left
            Case 2
                SharedState.HokokusyoBango = 2
                ' Report 2 disables GroupBox50 and clears every designer field, so switching to it
                ' discards what was typed there.
                GroupBox50.Enabled = False
                GroupBox51.Visible = False
                Label172.Visible = False
                Text設計資格.Width = 345
                Text設計資格.Left = ProjectNameTextBox2.Left
                '色々クリア
                Text設計郵便.Text = ""
                Text設計住所１.Text = ""
                Text設計住所２.Text = ""
                Text設計事登録.Text = ""
                ProjectNameTextBox1.Text = ""
                ProjectNameTextBox2.Text = ""
                Text設計資格.Text = ""
                Text設計氏名.Text = ""
                Text設計電話.Text = ""
            Case 3
                SharedState.HokokusyoBango = 3
                GroupBox50.Enabled = True
                GroupBox51.Visible = False
                Label172.Visible = False
                Text設計資格.Width = 345
                Text設計資格.Left = ProjectNameTextBox2.Left
            Case 4
                SharedState.HokokusyoBango = 4
                GroupBox50.Enabled = True
                GroupBox51.Visible = True
                Label172.Visible = True
                ' Report 4 shows GroupBox51 and Label172 and narrows Text設計資格 to 192 at left 263;
                ' the other cases restore width 345 aligned with ProjectNameTextBox2.
                Text設計資格.Width = 192
                Text設計資格.Left = 263
        End Select
        Panel7.Focus()
    End Sub

    Private Sub HandleReferenceDrawingOpen(sender As Object, e As EventArgs) Handles Button報告書記入.Click
        ファイルToolStripMenuItem.Enabled = False
        読込履歴ToolStripMenuItem.Enabled = False
        編集ToolStripMenuItem.Enabled = False
        表示ToolStripMenuItem.Enabled = False
        印刷ToolStripMenuItem.Enabled = False
        環境設定ToolStripMenuItem.Enabled = False
        ヘルプToolStripMenuItem.Enabled = False
        ' The menus, tool strip and tabs are disabled before the reference form opens. Show is
        ' modeless, and nothing in this method enables them again.
        ToolStrip1.Enabled = False
        TabControl1.Enabled = False
        Panel7.Focus()
        ' ReferenceDrawing is set to 2 and UpdateAreaInputs runs before Show, so the form opens
        ' with these values already in place.
        SharedState.ReferenceDrawing = 2
        UpdateAreaInputs()
        SankozuSansyo.Show()
    End Sub

    Private Sub 壁入替ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 壁入替ToolStripMenuItem.Click
        Call SwitchWallRadioSet()
    End Sub

    Private Sub HandleWorkSelectionChanged(sender As Object, e As EventArgs) Handles Button壁表示切替.Click
        ' Work 11 opens the reference form in mode 100 on floor 1, but only when SankoFormChk is
        ' False. Work 1 cycles the wall set, and any other value does nothing.
        If SharedState.WorkSentakuSyile = 11 And SharedState.SankoFormChk = False Then
            '３次診断表示
            SharedState.HorizontalFloorNo = 1
            SharedState.ReferenceDrawing = 100
            SankozuSansyo.Show()
        ElseIf SharedState.WorkSentakuSyile = 1 Then
            Call SwitchWallRadioSet()
        End If
    End Sub


    ''' <summary>
    ''' Cycles through four groups of ten radio buttons, keyed by the current menu text: Tmsg_02420
    ''' shows 壁01–10, 02421 shows 壁11–20, 02422 shows 特殊A–J, and 02423 shows 特殊K–T, then the cycle
    ''' starts again. Each step hides only the group the previous step showed.
    ''' </summary>
    Private Sub SwitchWallRadioSet()
        If 壁入替ToolStripMenuItem.Text = 特殊壁.Tmsg_02420 Then
            壁入替ToolStripMenuItem.Text = 特殊壁.Tmsg_02421
            ' The tooltip of Button壁表示切替 is set to the same message as the menu text, so both
            ' controls name the next step.
            ToolTip1.SetToolTip(Button壁表示切替, 特殊壁.Tmsg_02421)
            RadioButton特殊K.Visible = False
            RadioButton特殊L.Visible = False
            RadioButton特殊M.Visible = False
            RadioButton特殊N.Visible = False
            RadioButton特殊O.Visible = False
            RadioButton特殊P.Visible = False
            RadioButton特殊Q.Visible = False
            RadioButton特殊R.Visible = False
            RadioButton特殊S.Visible = False
            RadioButton特殊T.Visible = False
            RadioButton壁01.Visible = True
            RadioButton壁02.Visible = True
            RadioButton壁03.Visible = True
            RadioButton壁04.Visible = True
            RadioButton壁05.Visible = True
            RadioButton壁06.Visible = True
            RadioButton壁07.Visible = True
            RadioButton壁08.Visible = True
            RadioButton壁09.Visible = True
            RadioButton壁10.Visible = True

        ElseIf 壁入替ToolStripMenuItem.Text = 特殊壁.Tmsg_02421 Then
            壁入替ToolStripMenuItem.Text = 特殊壁.Tmsg_02422
            ToolTip1.SetToolTip(Button壁表示切替, 特殊壁.Tmsg_02422)
            RadioButton壁01.Visible = False
            RadioButton壁02.Visible = False
            RadioButton壁03.Visible = False
            RadioButton壁04.Visible = False
            RadioButton壁05.Visible = False
            RadioButton壁06.Visible = False
            RadioButton壁07.Visible = False
            RadioButton壁08.Visible = False
            RadioButton壁09.Visible = False
            RadioButton壁10.Visible = False
            RadioButton壁11.Visible = True
            RadioButton壁12.Visible = True
            RadioButton壁13.Visible = True
            RadioButton壁14.Visible = True
            RadioButton壁15.Visible = True
            RadioButton壁16.Visible = True
            RadioButton壁17.Visible = True
            RadioButton壁18.Visible = True
            RadioButton壁19.Visible = True
            RadioButton壁20.Visible = True
        ElseIf 壁入替ToolStripMenuItem.Text = 特殊壁.Tmsg_02422 Then
            壁入替ToolStripMenuItem.Text = 特殊壁.Tmsg_02423
            ToolTip1.SetToolTip(Button壁表示切替, 特殊壁.Tmsg_02423)
            RadioButton壁11.Visible = False
            RadioButton壁12.Visible = False
            RadioButton壁13.Visible = False
            RadioButton壁14.Visible = False
            RadioButton壁15.Visible = False
            RadioButton壁16.Visible = False
            RadioButton壁17.Visible = False
            RadioButton壁18.Visible = False
            RadioButton壁19.Visible = False
            RadioButton壁20.Visible = False
            RadioButton特殊A.Visible = True
            RadioButton特殊B.Visible = True
            RadioButton特殊C.Visible = True
            RadioButton特殊D.Visible = True
            RadioButton特殊E.Visible = True
            RadioButton特殊F.Visible = True
            RadioButton特殊G.Visible = True
            RadioButton特殊H.Visible = True
            RadioButton特殊I.Visible = True
            RadioButton特殊J.Visible = True
        ElseIf 壁入替ToolStripMenuItem.Text = 特殊壁.Tmsg_02423 Then
            壁入替ToolStripMenuItem.Text = 特殊壁.Tmsg_02420
            ToolTip1.SetToolTip(Button壁表示切替, 特殊壁.Tmsg_02420)
            RadioButton特殊A.Visible = False
            RadioButton特殊B.Visible = False
            RadioButton特殊C.Visible = False
            RadioButton特殊D.Visible = False
            RadioButton特殊E.Visible = False
            RadioButton特殊F.Visible = False
            RadioButton特殊G.Visible = False
            RadioButton特殊H.Visible = False
            RadioButton特殊I.Visible = False
            RadioButton特殊J.Visible = False
            RadioButton特殊K.Visible = True
            RadioButton特殊L.Visible = True
            RadioButton特殊M.Visible = True
            RadioButton特殊N.Visible = True
            RadioButton特殊O.Visible = True
            RadioButton特殊P.Visible = True
            RadioButton特殊Q.Visible = True
            RadioButton特殊R.Visible = True
            RadioButton特殊S.Visible = True
            RadioButton特殊T.Visible = True
        End If
        ' Runs after every call, even when the menu text matched none of the four messages and no
        ' visibility changed.
        RadioButton選択.Checked = True
    End Sub

    ' Runs before OnOriginRadioChanged (maincad.DefaultEnvironmentSettings.vb): the handlers of one
    ' event are wired in the order of their files' names.
    ''' <summary>
    ''' Tag 1 to 4 map to SinGenten 0 to 3 (lower left, upper left, upper right, lower right). The
    ''' chosen button is highlighted and the other three are reset to the Control colour. Checked is
    ''' not tested, so a button being cleared also runs its branch and the redraw.
    ''' </summary>
    Private Sub HandleOriginSelectionChanged(sender As Object, e As EventArgs) Handles Radio原点右下.CheckedChanged, Radio原点左下.CheckedChanged, Radio原点右上.CheckedChanged, Radio原点左上.CheckedChanged
        Select Case sender.Tag
            Case 1
                SharedState.SinGenten = 0
                Radio原点左下.BackColor = Color.FromArgb(192, 255, 255)
                Radio原点左上.BackColor = Color.FromKnownColor(KnownColor.Control)
                Radio原点右上.BackColor = Color.FromKnownColor(KnownColor.Control)
                Radio原点右下.BackColor = Color.FromKnownColor(KnownColor.Control)
            Case 2
                SharedState.SinGenten = 1
                Radio原点左下.BackColor = Color.FromKnownColor(KnownColor.Control)
                Radio原点左上.BackColor = Color.FromArgb(192, 255, 255)
                Radio原点右上.BackColor = Color.FromKnownColor(KnownColor.Control)
                Radio原点右下.BackColor = Color.FromKnownColor(KnownColor.Control)
            Case 3
                SharedState.SinGenten = 2
                Radio原点左下.BackColor = Color.FromKnownColor(KnownColor.Control)
                Radio原点左上.BackColor = Color.FromKnownColor(KnownColor.Control)
                Radio原点右上.BackColor = Color.FromArgb(192, 255, 255)
                Radio原点右下.BackColor = Color.FromKnownColor(KnownColor.Control)
            Case 4
                SharedState.SinGenten = 3
                Radio原点左下.BackColor = Color.FromKnownColor(KnownColor.Control)
                Radio原点左上.BackColor = Color.FromKnownColor(KnownColor.Control)
                Radio原点右上.BackColor = Color.FromKnownColor(KnownColor.Control)
                Radio原点右下.BackColor = Color.FromArgb(192, 255, 255)
        End Select
        ' Both calls run after any Tag, including one outside 1 to 4 that leaves SinGenten
        ' unchanged.
        Call MatchSinData()
        Call GamenSaihyoji()
    End Sub


    Private Sub Button積雪割増1_Click(sender As Object, e As EventArgs) Handles Button積雪割増2.Click, Button積雪割増1.Click, Button積雪割増3.Click
        ' Late-bound Object under Option Strict Off; it holds the eaves factor used in the Case 2
        ' formula.
        Dim SekisetuNokiKeisu As Object
        Select Case sender.Tag
            Case 1
                ' Centres the surcharge panel over Panel精密荷重設定. For example, top 100, height 400
                ' and panel height 150 give Int(100 + 125) = 225.
                Panel積雪割増.Top = VB.Int(Panel精密荷重設定.Top + (Panel精密荷重設定.Height - Panel積雪割増.Height) / 2)
                Panel積雪割増.Left = VB.Int(Panel精密荷重設定.Left + (Panel精密荷重設定.Width - Panel積雪割増.Width) / 2)
                Panel精密荷重設定.Enabled = False
                Panel積雪割増.Visible = True
                ' Only this branch sets 積雪算定No, to 1, which makes Case 3 return the result to
                ' Text積雪割増.
                SharedState.積雪算定No = 1
            Case 2
                ' Any value below 2, including empty text that Val reads as 0, is replaced by the
                ' default message before it is read.
                If Val(Text積割増計1.Text) < 2 Then
                    Text積割増計1.Text = 積雪.Tmsg_01361    '初期値を再代入
                End If
                'エラーの場合　もういちど。
                SharedState.SekisetuTaniJ = Val(Text積割増計1.Text)
                ' The roof entry is divided by 10, so an input of 10 gives SekisetuYane = 1.
                SharedState.SekisetuYane = Val(Text積割増計2.Text) / 10
                SharedState.SekisetuNoki = Val(Text積割増計3.Text)
                SharedState.SekisetuJisin = Val(Text積割増計4.Text)
                ' Eaves factor bands: exactly 0 gives 1; up to 0.45 gives 1.2, which also covers
                ' negative values; up to 0.6 gives 1.3; up to 0.9 gives 1.4; anything larger gives
                ' 1.5.
                If SharedState.SekisetuNoki = 0 Then
                    SekisetuNokiKeisu = 1
                ElseIf SharedState.SekisetuNoki <= 0.45 Then
                    SekisetuNokiKeisu = 1.2
                ElseIf SharedState.SekisetuNoki <= 0.6 Then
                    SekisetuNokiKeisu = 1.3
                ElseIf SharedState.SekisetuNoki <= 0.9 Then
                    SekisetuNokiKeisu = 1.4
                Else
                    SekisetuNokiKeisu = 1.5
                End If
                ' A zero entry is replaced by 0.35, both in SharedState and in the text box.
                If SharedState.SekisetuJisin = 0 Then
                    SharedState.SekisetuJisin = 0.35
                    Text積割増計4.Text = 積雪.Tmsg_01364
                End If
                ' At 1.73, 1.5·atan(1.73) is just under 90°. Above about 1.732 the cosine turns
                ' negative and Math.Sqrt would give NaN, so the value is capped and the box shows
                ' a message instead of a figure.
                If SharedState.SekisetuYane > 1.73 Then
                    Text積割増計5.Text = 積雪.Tmsg_01359
                    SharedState.SekisetuYane = 1.73
                ElseIf SharedState.SekisetuYane = 0 Then
                    ' The result is truncated, not rounded, to two decimals by Fix(x·100)/100. For
                    ' example, J=20, depth 1, 0.35 and factor 1.2 give 8.40. SekisetuHukasa is not
                    ' set here, so it keeps whatever value it already had.
                    Text積割増計5.Text = Format((VB.Fix(
                    SharedState.SekisetuTaniJ _
                    * SharedState.SekisetuHukasa _
                    * SharedState.SekisetuJisin _
                    * SekisetuNokiKeisu _
                    * 100)) / 100, 積雪.Tmsg_01358)
                Else
                    ' Applies the slope reduction √cos(1.5·atan(slope)). Continuing the example
                    ' with slope 1: √cos(67.5°) ≈ 0.6186, and 8.4 × 0.6186 = 5.1965, which
                    ' truncates to 5.19. At slope 0 this gives the same as the branch above.
                    Text積割増計5.Text = Format((VB.Fix(
                    SharedState.SekisetuTaniJ _
                    * SharedState.SekisetuHukasa _
                    * SharedState.SekisetuJisin _
                    * SekisetuNokiKeisu _
                    * Math.Sqrt(Math.Cos(1.5 * Math.Atan(SharedState.SekisetuYane))) _
                    * 100)) / 100, 積雪.Tmsg_01358)
                End If

            Case 3
                ' The panel is hidden before the dispatch, so it closes even when 積雪算定No matches
                ' none of the listed values.
                Panel積雪割増.Visible = False
                If SharedState.積雪算定No = 1 Then
                    Panel精密荷重設定.Enabled = True
                    ' Only case 1 stores the figure in SharedState.SekisetuTuika. Cases 2 to 6
                    ' write only to a text box and enable TabControl1 again instead of
                    ' Panel精密荷重設定.
                    SharedState.SekisetuTuika = Val(Text積割増計5.Text)
                    Text積雪割増.Text = Format(SharedState.SekisetuTuika, 積雪.Tmsg_01358)
                ElseIf SharedState.積雪算定No = 2 Then
                    Panel積雪割増.Visible = False
                    TabControl1.Enabled = True
                    Text屋根仕上重量15.Text = Format(Val(Text積割増計5.Text), 積雪.Tmsg_01358)
                ElseIf SharedState.積雪算定No = 3 Then
                    Panel積雪割増.Visible = False
                    TabControl1.Enabled = True
                    Text屋根仕上重量25.Text = Format(Val(Text積割増計5.Text), 積雪.Tmsg_01358)
                ElseIf SharedState.積雪算定No = 4 Then
                    Panel積雪割増.Visible = False
                    TabControl1.Enabled = True
                    Text屋根仕上重量35.Text = Format(Val(Text積割増計5.Text), 積雪.Tmsg_01358)
                ElseIf SharedState.積雪算定No = 5 Then
                    Panel積雪割増.Visible = False
                    TabControl1.Enabled = True
                    Textバル積雪荷重1.Text = Format(Val(Text積割増計5.Text), 積雪.Tmsg_01358)
                ElseIf SharedState.積雪算定No = 6 Then
                    Panel積雪割増.Visible = False
                    TabControl1.Enabled = True
                    Textバル積雪荷重2.Text = Format(Val(Text積割増計5.Text), 積雪.Tmsg_01358)
                End If
        End Select
    End Sub

End Class

End Namespace
