' Handles the precise-load settings panel and a few related checkboxes and panels on the main
' form, reading text boxes with Val and writing the results into SharedState. Whenever a load box
' changes, one of three per-floor handlers recomputes five formatted total labels. When the
' panel's button is pressed, ApplyPreciseLoadSettings validates heights and loads, copies the raw
' box texts and those formatted labels into fixed SharedState.Sekoreikaju slots, then calls
' RefreshAll. The two non-wooden surcharge checkboxes drive each other through their
' CheckedChanged events and set SharedState.KonKozoWarimasi to 1.0 or 1.2. Panels are shown by
' disabling the menus, group boxes, Panel入力状態, ToolStrip1 and TabControl1, and hidden by
' re-enabling them, so each show needs a matching close path.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Roof-type value compared with SharedState.YaneSyurui to decide which confirmation to ask; on
    ''' OK it is copied into SharedState.YaneSyuruiKaju, whose values 0, 1 and 2 pick the Label建物荷重
    ''' text. Being Object, its comparisons and assignments are late-bound.
    ''' </summary>
    Dim LoadCase As Object
    ''' <summary>
    ''' When True, OnNonWoodenSurcharge1Changed skips its information box on checking, while still
    ''' applying the 1.2 factor and the label changes.
    ''' </summary>
    Dim _isCalculating2 As Boolean

    ''' <summary>
    ''' Serves both the cancel and set buttons. The sender's property named by
    ''' Messages.ButtonKeyMember is read late-bound: 1 runs the validate-and-commit path and 2 only
    ''' asks roof confirmations. Every Exit Sub leaves the panel open and the rest of the form
    ''' disabled so the input can be corrected, and only reaching the end restores the menus and
    ''' hides Panel精密荷重設定. A key other than 1 or 2 goes straight to that restore.
    ''' </summary>
    Private Sub ApplyPreciseLoadSettings(ByVal sender As Object, ByVal e As EventArgs) Handles Button精密荷キャンセル.Click, Button精密荷設定.Click
        Select Case CallByName(sender, Messages.ButtonKeyMember(), CallType.Get)
            Case 1 '精密荷重入力設定変更時実行する場合 OK

                '概略①屋根形状に変更はあるか、②屋根の種類は変わったか
                If SharedState.YaneSyurui <> LoadCase Then               '屋根形状変更有の場合

                    ' Answering No returns before anything is written to SharedState.
                    If MessageBox.Show(Messages.RoofChangeConfirmMessage(), Messages.RoofChangeConfirmTitle(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.No Then
                        Exit Sub
                    End If

                End If

                '入力精密荷重と１階高さの整合性をチェック
                If (Val(PreciseFirstFloorHeightBox.Text) > 5 Or Val(PreciseSecondFloorHeightBox.Text) > 5 Or Val(PreciseThirdFloorHeightBox.Text) > 5) Then


                    ' Val reads only the leading number, so "5.5" in any one height box asks for
                    ' confirmation while exactly 5 does not. A non-numeric or blank box reads 0
                    ' and never triggers it. Answering No returns with nothing committed.
                    If MessageBox.Show(Messages.FloorHeightConfirmMessage(), Messages.ConfirmTitle(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.No Then
                        Exit Sub
                    End If
                End If

                '未入力項目のチェック
                '１基準施行時適用床算定用荷重選択済か

                If Label精密設定荷.Text = "" Then
                    ' An empty Label精密設定荷 means no floor-load basis was chosen. In that case the
                    ' button goes back to the standard control colour and the commit stops.
                    Button基準施行床荷重.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                    MessageBox.Show(Messages.LoadNotSelectedMessage(), Messages.InputErrorTitle(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    Exit Sub
                Else
                    Button基準施行床荷重.BackColor = Color.FromArgb(192, 255, 255)
                End If

                ' This is written before the height and load checks below, so a later failure
                ' still leaves YaneSyuruiKaju and Label建物荷重 updated, though no Sekoreikaju slot is
                ' changed. A value outside 0 to 2 leaves the label text as it was.
                SharedState.YaneSyuruiKaju = LoadCase
                If SharedState.YaneSyuruiKaju = 0 Then
                    Label建物荷重.Text = Messages.ClayTileLoadText()
                ElseIf SharedState.YaneSyuruiKaju = 1 Then
                    Label建物荷重.Text = Messages.TiledRoofLoadText()
                ElseIf SharedState.YaneSyuruiKaju = 2 Then
                    Label建物荷重.Text = Messages.SteelSheetLoadText()
                End If

                ' Kaidate 0, 1 and 2 need the first one, two or three height boxes to be
                ' non-empty. The test is on raw text, so "0" passes and only an empty box fails.
                ' Any other Kaidate skips this check.
                If SharedState.Kaidate = 0 Then
                    If PreciseFirstFloorHeightBox.Text = "" Then GoTo nyuryokumisei
                ElseIf SharedState.Kaidate = 1 Then
                    If PreciseFirstFloorHeightBox.Text = "" Or PreciseSecondFloorHeightBox.Text = "" Then GoTo nyuryokumisei
                ElseIf SharedState.Kaidate = 2 Then
                    If PreciseFirstFloorHeightBox.Text = "" Or PreciseSecondFloorHeightBox.Text = "" Or
                                PreciseThirdFloorHeightBox.Text = "" Then GoTo nyuryokumisei
                Else
                    GoTo nyuryokukanryo
                End If
                ' Reached only when the required heights are present; nyuryokumisei is entered
                ' only by GoTo.
                GoTo nyuryokukanryo

nyuryokumisei:

                MessageBox.Show(Messages.FloorHeightMissingMessage(), Messages.InputErrorTitle(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Exit Sub

nyuryokukanryo:

                ' Kaidate 0 needs no upper-floor loads. Otherwise at least one of the seven
                ' second-floor boxes must hold text. Kaidate 1 then jumps to pass_sekkei, and
                ' Kaidate 2 also needs text in one of the seven third-floor boxes. For example,
                ' with Kaidate 2, "100" in CargoSetting2Floor1Box and every third-floor box empty
                ' falls through to the missing-load message and stops.
                If SharedState.Kaidate = 0 Then
                Else
                    If CargoSetting2Floor1Box.Text = "" And CargoSetting2Floor2Box.Text = "" _
                                And CargoSetting2Floor3Box.Text = "" And PreciseLoadFloor2Input4.Text = "" _
                                And PreciseLoadFloor2Input5.Text = "" And PreciseLoadFloor2Input6.Text = "" _
                                And PreciseLoadFloor2Input7.Text = "" Then

                    Else
                        If SharedState.Kaidate = 1 Then
                            GoTo pass_sekkei
                        Else
                            If CargoSetting3Floor1Box.Text = "" And CargoSetting3Floor2Box.Text = "" _
                                 And CargoSetting3Floor3Box.Text = "" And PreciseLoadFloor3Input4.Text = "" _
                                 And PreciseLoadFloor3Input5.Text = "" And PreciseLoadFloor3Input6.Text = "" _
                                 And PreciseLoadFloor3Input7.Text = "" Then

                            Else
                                If SharedState.Kaidate = 2 Then
                                    GoTo pass_sekkei
                                End If
                            End If

                        End If

                    End If

                    MessageBox.Show(Messages.FloorLoadMissingMessage(), Messages.InputErrorTitle(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
pass_sekkei:

                ' Val of a blank or non-numeric box is 0, so such a box is rejected like any
                ' height above 15. A value of 15 passes and 15.1 does not.
                If Val(Text施行令最高高.Text) > 15 Or Val(Text施行令最高高.Text) = 0 Then
                    MessageBox.Show(Messages.MaxHeightInvalidMessage(), Messages.InputErrorTitle(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If

                ' Records whether areas were entered directly. When the box is unchecked,
                ' UpdateFloorAreaInputs has already emptied the boxes stored in slots 28 to 43.
                If Check精層面直入.Checked = False Then                    'ステ－タスの保存チェック
                    SharedState.KakuMensekiKeisan = False
                Else
                    SharedState.KakuMensekiKeisan = True
                End If

                ' Slot numbers fix where each value sits in SharedState.Sekoreikaju, so moving one
                ' changes what every reader of that slot gets. Raw text is stored, so an empty box
                ' is saved as an empty string. Slots 3 to 5 hold the heights, 6 to 20 and 22 to 27
                ' the load boxes, and 21 Text精密荷せん断.
                SharedState.Sekoreikaju(3) = PreciseFirstFloorHeightBox.Text
                SharedState.Sekoreikaju(4) = PreciseSecondFloorHeightBox.Text
                SharedState.Sekoreikaju(5) = PreciseThirdFloorHeightBox.Text
                SharedState.Sekoreikaju(6) = CargoSetting1Floor1Box.Text
                SharedState.Sekoreikaju(7) = CargoSetting1Floor2Box.Text
                SharedState.Sekoreikaju(8) = PreciseLoadFloor1Input3.Text
                SharedState.Sekoreikaju(9) = PreciseLoadFloor1Input4.Text
                SharedState.Sekoreikaju(10) = PreciseLoadFloor1Input5.Text
                SharedState.Sekoreikaju(11) = CargoSetting2Floor1Box.Text
                SharedState.Sekoreikaju(12) = CargoSetting2Floor2Box.Text
                SharedState.Sekoreikaju(13) = CargoSetting2Floor3Box.Text
                SharedState.Sekoreikaju(14) = PreciseLoadFloor2Input4.Text
                SharedState.Sekoreikaju(15) = PreciseLoadFloor2Input5.Text
                SharedState.Sekoreikaju(16) = CargoSetting3Floor1Box.Text
                SharedState.Sekoreikaju(17) = CargoSetting3Floor2Box.Text
                SharedState.Sekoreikaju(18) = CargoSetting3Floor3Box.Text
                SharedState.Sekoreikaju(19) = PreciseLoadFloor3Input4.Text
                SharedState.Sekoreikaju(20) = PreciseLoadFloor3Input5.Text

                SharedState.Sekoreikaju(21) = Text精密荷せん断.Text

                SharedState.Sekoreikaju(22) = PreciseLoadFloor1Input6.Text
                SharedState.Sekoreikaju(23) = PreciseLoadFloor1Input7.Text
                SharedState.Sekoreikaju(24) = PreciseLoadFloor2Input6.Text
                SharedState.Sekoreikaju(25) = PreciseLoadFloor2Input7.Text
                SharedState.Sekoreikaju(26) = PreciseLoadFloor3Input6.Text
                SharedState.Sekoreikaju(27) = PreciseLoadFloor3Input7.Text

                SharedState.Sekoreikaju(28) = FirstFloorFaceStraight1Box.Text      ' 面直用面積追加２０１０２１
                SharedState.Sekoreikaju(29) = FirstFloorFaceStraight2Box.Text
                SharedState.Sekoreikaju(30) = FirstFloorFaceStraight3Box.Text
                SharedState.Sekoreikaju(31) = Face1Direct4Box.Text

                SharedState.Sekoreikaju(32) = Layer1Direct1Box.Text
                SharedState.Sekoreikaju(33) = Layer1Direct2Box.Text
                SharedState.Sekoreikaju(34) = Layer1Direct3Box.Text
                SharedState.Sekoreikaju(35) = Layer1Direct4Box.Text

                SharedState.Sekoreikaju(36) = Layer2Direct1Box.Text
                SharedState.Sekoreikaju(37) = Layer2Direct2Box.Text
                SharedState.Sekoreikaju(38) = Layer2Direct3Box.Text
                SharedState.Sekoreikaju(39) = Layer2Direct4Box.Text

                SharedState.Sekoreikaju(40) = Layer3Direct1Box.Text
                SharedState.Sekoreikaju(41) = Layer3Direct2Box.Text
                SharedState.Sekoreikaju(42) = Layer3Direct3Box.Text
                SharedState.Sekoreikaju(43) = Layer3Direct4Box.Text

                ' These are the formatted label texts, in LoadNumberFormat, read back with Val.
                SharedState.Sekoreikaju(52) = CargoSetting1Floor1Label.Text
                ' Labels 1 to 3 fill slots 52 to 60 floor by floor, then labels 4 and 5 fill 61 to
                ' 66. For example, slot 57 is floor 2 label 3 and slot 64 is floor 2 label 5. They
                ' hold whatever the TextChanged handlers last wrote, so they track the boxes
                ' stored above.
                SharedState.Sekoreikaju(53) = CargoSetting1Floor2Label.Text
                SharedState.Sekoreikaju(54) = CargoSetting1Floor3Label.Text
                SharedState.Sekoreikaju(55) = CargoSetting2Floor1Label.Text
                SharedState.Sekoreikaju(56) = CargoSetting2Floor2Label.Text
                SharedState.Sekoreikaju(57) = CargoSetting2Floor3Label.Text
                SharedState.Sekoreikaju(58) = CargoSetting3Floor1Label.Text
                SharedState.Sekoreikaju(59) = CargoSetting3Floor2Label.Text
                SharedState.Sekoreikaju(60) = CargoSetting3Floor3Label.Text
                SharedState.Sekoreikaju(61) = CargoSetting1Floor4Label.Text
                SharedState.Sekoreikaju(62) = CargoSetting1Floor5Label.Text
                SharedState.Sekoreikaju(63) = CargoSetting2Floor4Label.Text
                SharedState.Sekoreikaju(64) = CargoSetting2Floor5Label.Text
                SharedState.Sekoreikaju(65) = CargoSetting3Floor4Label.Text
                SharedState.Sekoreikaju(66) = CargoSetting3Floor5Label.Text

                SharedState.SaikoTakasa = Val(Text施行令最高高.Text)

                ' Runs after every value is in SharedState, so the refresh sees the new settings.
                RefreshAll()
            ' Writes nothing and only asks. If YaneSyurui differs from both the committed
            ' YaneSyuruiKaju and LoadCase, it asks to confirm a change. If it differs from
            ' YaneSyuruiKaju but equals LoadCase, it asks to confirm a restore. If it equals
            ' YaneSyuruiKaju, no question is asked. Answering Yes, or getting no question, falls
            ' through to close the panel.
            Case 2  '地盤データ入力変更時実行する場合
                If SharedState.YaneSyurui <> SharedState.YaneSyuruiKaju And
                   SharedState.YaneSyurui <> LoadCase Then    '屋根形状変更有の場合
                    If MessageBox.Show(Messages.RoofChangeConfirmMessage(), Messages.RoofChangeConfirmTitle(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.No Then
                        Exit Sub
                    End If
                ElseIf SharedState.YaneSyurui <> SharedState.YaneSyuruiKaju And
                       SharedState.YaneSyurui = LoadCase Then
                    If MessageBox.Show(Messages.RoofRestoreConfirmMessage(), Messages.RoofChangeConfirmTitle(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.No Then
                        Exit Sub
                    End If
                End If
        End Select

        '最後に設定ボタンから画面を戻し入力画面を使用可能とする
        ファイルToolStripMenuItem.Enabled = True
        ' 読込履歴 is re-enabled only when KOJIFOLDACount is above 0, and 表示２ only when KanaKeisanCHK
        ' equals 1. Otherwise they keep the disabled state a show routine gave them.
        If SharedState.KOJIFOLDACount > 0 Then
            読込履歴ToolStripMenuItem.Enabled = True
        End If
        編集ToolStripMenuItem.Enabled = True
        表示ToolStripMenuItem.Enabled = True
        If SharedState.KanaKeisanCHK = 1 Then
            表示２ToolStripMenuItem.Enabled = True
        End If
        印刷ToolStripMenuItem.Enabled = True
        環境設定ToolStripMenuItem.Enabled = True
        ヘルプToolStripMenuItem.Enabled = True

        GroupBox1.Enabled = True
        GroupBox2.Enabled = True
        ' DoEvents runs pending window messages after the group boxes are enabled and before the
        ' remaining controls are.
        System.Windows.Forms.Application.DoEvents()
        Panel入力状態.Enabled = True
        ToolStrip1.Enabled = True
        TabControl1.Enabled = True
        Panel精密荷重設定.Visible = False
        ' Focus moves to Panel設計概要 once Panel精密荷重設定 is hidden.
        Panel設計概要.Select()

    End Sub
    ''' <summary>
    ''' All five labels are recomputed whenever any of the seven boxes changes, so the totals never
    ''' depend on the order of edits.
    ''' </summary>
    Private Sub UpdateFloor1LoadSums(ByVal sender As Object, ByVal e As EventArgs) Handles PreciseLoadFloor1Input7.TextChanged, PreciseLoadFloor1Input6.TextChanged, PreciseLoadFloor1Input5.TextChanged, PreciseLoadFloor1Input4.TextChanged, PreciseLoadFloor1Input3.TextChanged, CargoSetting1Floor2Box.TextChanged, CargoSetting1Floor1Box.TextChanged
        ' Val reads only the leading number, so an empty box counts as 0 and "1,200" counts as 1.
        ' Label 1 is box 1 alone, label 2 is box 2 plus Input3, label 3 is Input4 plus Input5, and
        ' labels 4 and 5 copy Input6 and Input7. For example, 1200 in box 2 and 300 in Input3 show
        ' as 1500.00 in LoadNumberFormat.
        CargoSetting1Floor1Label.Text = Format(Val(CargoSetting1Floor1Box.Text), Messages.LoadNumberFormat())            'カンマ追加処理
        CargoSetting1Floor2Label.Text = Format(Val(CargoSetting1Floor2Box.Text) + Val(PreciseLoadFloor1Input3.Text), Messages.LoadNumberFormat())
        CargoSetting1Floor3Label.Text = Format(Val(PreciseLoadFloor1Input4.Text) + Val(PreciseLoadFloor1Input5.Text), Messages.LoadNumberFormat())
        CargoSetting1Floor4Label.Text = Format(Val(PreciseLoadFloor1Input6.Text), Messages.LoadNumberFormat())
        CargoSetting1Floor5Label.Text = Format(Val(PreciseLoadFloor1Input7.Text), Messages.LoadNumberFormat())
    End Sub

    ''' <summary>
    ''' Unlike floor 1, label 2 adds box 2 and box 3, and label 3 adds Input4 and Input5. For
    ''' example, 800 in box 2 and 200 in box 3 show as 1000 in LoadNumberFormat, while the two boxes
    ''' are stored separately in slots 12 and 13.
    ''' </summary>
    Private Sub UpdateFloor2LoadSums(ByVal sender As Object, ByVal e As EventArgs) Handles PreciseLoadFloor2Input7.TextChanged, PreciseLoadFloor2Input6.TextChanged, PreciseLoadFloor2Input5.TextChanged, PreciseLoadFloor2Input4.TextChanged, CargoSetting2Floor3Box.TextChanged, CargoSetting2Floor2Box.TextChanged, CargoSetting2Floor1Box.TextChanged

        CargoSetting2Floor1Label.Text = Format(Val(CargoSetting2Floor1Box.Text), Messages.LoadNumberFormat())
        CargoSetting2Floor2Label.Text = Format(Val(CargoSetting2Floor2Box.Text) + Val(CargoSetting2Floor3Box.Text), Messages.LoadNumberFormat())
        CargoSetting2Floor3Label.Text = Format(Val(PreciseLoadFloor2Input4.Text) + Val(PreciseLoadFloor2Input5.Text), Messages.LoadNumberFormat())
        CargoSetting2Floor4Label.Text = Format(Val(PreciseLoadFloor2Input6.Text), Messages.LoadNumberFormat())
        CargoSetting2Floor5Label.Text = Format(Val(PreciseLoadFloor2Input7.Text), Messages.LoadNumberFormat())

    End Sub

    ''' <summary>
    ''' Same layout as floor 2, feeding slots 58 to 60, 65 and 66.
    ''' </summary>
    Private Sub UpdateFloor3LoadSums(ByVal sender As Object, ByVal e As EventArgs) Handles PreciseLoadFloor3Input7.TextChanged, PreciseLoadFloor3Input6.TextChanged, PreciseLoadFloor3Input5.TextChanged, PreciseLoadFloor3Input4.TextChanged, CargoSetting3Floor3Box.TextChanged, CargoSetting3Floor2Box.TextChanged, CargoSetting3Floor1Box.TextChanged

        CargoSetting3Floor1Label.Text = Format(Val(CargoSetting3Floor1Box.Text), Messages.LoadNumberFormat())
        CargoSetting3Floor2Label.Text = Format(Val(CargoSetting3Floor2Box.Text) + Val(CargoSetting3Floor3Box.Text), Messages.LoadNumberFormat())
        CargoSetting3Floor3Label.Text = Format(Val(PreciseLoadFloor3Input4.Text) + Val(PreciseLoadFloor3Input5.Text), Messages.LoadNumberFormat())
        CargoSetting3Floor4Label.Text = Format(Val(PreciseLoadFloor3Input6.Text), Messages.LoadNumberFormat())
        CargoSetting3Floor5Label.Text = Format(Val(PreciseLoadFloor3Input7.Text), Messages.LoadNumberFormat())

    End Sub

    ''' <summary>
    ''' Sets HozonCHK on every toggle, including changes made from code such as the Checked
    ''' assignment in OnNonWoodenSurcharge2Changed. Unchecking restores factor 1.0, shows
    ''' Label一般木造住宅, hides the 混構造 labels and height box, empties Text混構造住宅高 and clears Check非木造割増2.
    ''' Checking applies 1.2 and shows them instead. Both branches end with RefreshAll.
    ''' </summary>
    Private Sub OnNonWoodenSurcharge1Changed(ByVal sender As Object, ByVal e As EventArgs) Handles Check非木造割増1.CheckedChanged
        SharedState.HozonCHK = True
        If Check非木造割増1.Checked = False Then

            SharedState.KonKozoWarimasi = 1.0

            Label必耐非木割.Text = Messages.NonWoodenFactor10Text() '必耐震強度の割増値に１．０を使用

            Label一般木造住宅.Visible = True
            Label混構造住宅1.Visible = False
            Label混構造住宅2.Visible = False
            Label混構造住宅3.Visible = False
            Text混構造住宅高.Visible = False
            Text混構造住宅高.Text = ""
            ' If Check非木造割増2 was checked, this raises OnNonWoodenSurcharge2Changed. With this box
            ' already clear, that handler applies 1.0 again, re-enables this box, hides the notice
            ' and calls RefreshAll, so the refresh runs twice.
            Check非木造割増2.Checked = False
            ' With TaiShindan 2, Radio必耐基準施行 is re-enabled here; the checked branch instead
            ' selects Radio必耐精算重量 and disables Radio必耐基準施行.
            If SharedState.TaiShindan = 2 Then      '保有設計の場合
                Radio必耐基準施行.Enabled = True
            End If
            Label非木造通知.Visible = False

        Else

            SharedState.KonKozoWarimasi = 1.2

            Label必耐非木割.Text = Messages.NonWoodenFactor12Text() '耐震強度の割増値に１．２を使用

            Label一般木造住宅.Visible = False
            Label混構造住宅1.Visible = True
            Label混構造住宅1.Top = 43            'デザイン修正
            Label混構造住宅2.Visible = True
            Label混構造住宅3.Visible = True
            Text混構造住宅高.Visible = True

            If SharedState.TaiShindan = 2 Then      '保有設計の場合
                Radio必耐精算重量.Checked = True
                Radio必耐基準施行.Enabled = False
            End If
            Label非木造通知.Visible = True
            ' When this handler is raised from OnNonWoodenSurcharge2Changed, Check非木造割増2 is
            ' already checked. The general notice is therefore skipped, and that handler then sets
            ' the mixed-structure text.
            If Check非木造割増2.Checked = False Then
                Label非木造通知.Text = Messages.NonWoodenNoticeText()
            End If
            ' Checking this box from code, as OnNonWoodenSurcharge2Changed does, still shows the
            ' information box unless _isCalculating2 is True.
            If _isCalculating2 = False Then
                MessageBox.Show(Messages.NonWoodenInfoMessage(), Messages.NonWoodenInfoTitle(), MessageBoxButtons.OK,
                                 MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If

        End If
        Call RefreshAll()
    End Sub

    ''' <summary>
    ''' Checking forces Check非木造割増1 checked and disabled, so while this box is on the factor stays
    ''' 1.2 and the first box cannot be cleared by the user. Unchecking re-enables the first box,
    ''' and reverts to 1.0 only if the first box is clear.
    ''' </summary>
    Private Sub OnNonWoodenSurcharge2Changed(ByVal sender As Object, ByVal e As EventArgs) Handles Check非木造割増2.CheckedChanged
        SharedState.HozonCHK = True
        If Check非木造割増2.Checked = False Then
            ' While Check非木造割増1 stays checked, its factor 1.2, labels and height box stay.
            If Check非木造割増1.Checked = False Then
                SharedState.KonKozoWarimasi = 1.0
                Label必耐非木割.Text = Messages.NonWoodenFactor10Text()      '必耐震強度の割増値に１．０を使用

                Label一般木造住宅.Visible = True
                Label混構造住宅1.Visible = False
                Label混構造住宅2.Visible = False
                Label混構造住宅3.Visible = False
                Text混構造住宅高.Visible = False
                Text混構造住宅高.Text = ""
            End If
            Check非木造割増1.Enabled = True
            If Check非木造割増1.Checked = True Then
                Label非木造通知.Text = Messages.NonWoodenNoticeText()
            Else
                Label非木造通知.Visible = False
            End If

        Else
            SharedState.KonKozoWarimasi = 1.2
            Label必耐非木割.Text = Messages.NonWoodenFactor12Text()   '必耐震強度の割増値に１．２を使用

            Label一般木造住宅.Visible = False
            Label混構造住宅1.Visible = True
            Label混構造住宅1.Top = 43            'デザイン修正
            Label混構造住宅2.Visible = True
            Label混構造住宅3.Visible = True
            Text混構造住宅高.Visible = True

            ' If the first box was clear, this raises OnNonWoodenSurcharge1Changed. That handler
            ' applies the same 1.2 settings, may show its information box, and calls RefreshAll
            ' before the refresh here.
            Check非木造割増1.Checked = True
            Check非木造割増1.Enabled = False
            Label非木造通知.Visible = True
            Label非木造通知.Text = Messages.MixedStructureNoticeText()

        End If
        Call RefreshAll()
    End Sub

    ''' <summary>
    ''' When Saisyo1Chk is True nothing happens, so neither HozonCHK nor Miman900Chk changes.
    ''' Otherwise the flag follows the box, and the message shown on unchecking depends on
    ''' DFRenkabe.
    ''' </summary>
    Private Sub ShowUnder900Notice(ByVal sender As Object, ByVal e As EventArgs) Handles Check９００未満算定.CheckedChanged
        If SharedState.Saisyo1Chk = False Then
            SharedState.HozonCHK = True
            If Check９００未満算定.Checked = True Then
                SharedState.Miman900Chk = True
                MessageBox.Show(Messages.Under900OnMessage(), Messages.Under900OnTitle(), MessageBoxButtons.OK,
                                MessageBoxIcon.Information)

            Else
                SharedState.Miman900Chk = False
                If SharedState.DFRenkabe = False Then
                    MessageBox.Show(Messages.Under900OffMessage(), Messages.Under900OffTitle(), MessageBoxButtons.OK,
                            MessageBoxIcon.Information)
                Else
                    MessageBox.Show(Messages.Under900OffLinkedWallMessage(), Messages.Under900OffTitle(), MessageBoxButtons.OK,
                                    MessageBoxIcon.Information)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' HozonCHK is set and WYukaSiyoHukinuke copied from the box before the refresh.
    ''' </summary>
    Private Sub OnAtriumCheckChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Check４ｍ吹抜.CheckedChanged
        SharedState.HozonCHK = True
        If Check４ｍ吹抜.Checked = True Then
            SharedState.WYukaSiyoHukinuke = True
        Else
            SharedState.WYukaSiyoHukinuke = False
        End If
        Call RefreshAll()                      '直接変更された場合も面積合計値に連動して読み込まれる
    End Sub

    ''' <summary>
    ''' Unchecking clears and disables all sixteen direct-area boxes and Button床面積内訳転写, so the
    ''' commit then stores empty strings in slots 28 to 43. Checking only enables controls. Boxes
    ''' outside the Kaidate subset keep the Enabled state they had, and FirstFloorFaceStraight2Box,
    ''' FirstFloorFaceStraight3Box and Face1Direct4Box are not enabled in any branch.
    ''' </summary>
    Private Sub UpdateFloorAreaInputs(ByVal sender As Object, ByVal e As EventArgs) Handles Check精層面直入.CheckedChanged
        If Check精層面直入.Checked = False Then
            FirstFloorFaceStraight1Box.Text = ""
            FirstFloorFaceStraight2Box.Text = ""
            FirstFloorFaceStraight3Box.Text = ""
            Face1Direct4Box.Text = ""

            Layer1Direct1Box.Text = ""
            Layer1Direct2Box.Text = ""
            Layer1Direct3Box.Text = ""
            Layer1Direct4Box.Text = ""

            FirstFloorFaceStraight1Box.Enabled = False
            FirstFloorFaceStraight2Box.Enabled = False
            FirstFloorFaceStraight3Box.Enabled = False
            Face1Direct4Box.Enabled = False

            Layer1Direct1Box.Enabled = False
            Layer1Direct2Box.Enabled = False
            Layer1Direct3Box.Enabled = False
            Layer1Direct4Box.Enabled = False

            Layer2Direct1Box.Text = ""
            Layer2Direct2Box.Text = ""
            Layer2Direct3Box.Text = ""
            Layer2Direct4Box.Text = ""

            Layer3Direct1Box.Text = ""
            Layer3Direct2Box.Text = ""
            Layer3Direct3Box.Text = ""
            Layer3Direct4Box.Text = ""

            Layer2Direct1Box.Enabled = False
            Layer2Direct2Box.Enabled = False
            Layer2Direct3Box.Enabled = False
            Layer2Direct4Box.Enabled = False

            Layer3Direct1Box.Enabled = False
            Layer3Direct2Box.Enabled = False
            Layer3Direct3Box.Enabled = False
            Layer3Direct4Box.Enabled = False

            Button床面積内訳転写.Enabled = False

        Else

            ' The copy button is enabled only when RequiredFloor1Floor parses to a positive
            ' number; otherwise it keeps its earlier state.
            If Val(RequiredFloor1Floor.Text) > 0 Then         '１階の面積計算ができていればボタンの表示
                Button床面積内訳転写.Enabled = True
            End If
            ' Kaidate 0 enables three boxes, 1 enables seven and 2 enables eleven; any other value
            ' enables none.
            If SharedState.Kaidate = 0 Then
                FirstFloorFaceStraight1Box.Enabled = True
                Layer1Direct2Box.Enabled = True
                Layer1Direct4Box.Enabled = True

            ElseIf SharedState.Kaidate = 1 Then

                FirstFloorFaceStraight1Box.Enabled = True
                Layer1Direct1Box.Enabled = True
                Layer1Direct2Box.Enabled = True
                Layer1Direct3Box.Enabled = True
                Layer1Direct4Box.Enabled = True

                Layer2Direct2Box.Enabled = True
                Layer2Direct4Box.Enabled = True

            ElseIf SharedState.Kaidate = 2 Then

                FirstFloorFaceStraight1Box.Enabled = True

                Layer1Direct1Box.Enabled = True
                Layer1Direct2Box.Enabled = True
                Layer1Direct3Box.Enabled = True
                Layer1Direct4Box.Enabled = True

                Layer2Direct1Box.Enabled = True
                Layer2Direct2Box.Enabled = True
                Layer2Direct3Box.Enabled = True
                Layer2Direct4Box.Enabled = True

                Layer3Direct2Box.Enabled = True
                Layer3Direct4Box.Enabled = True

            End If

        End If

    End Sub

    ''' <summary>
    ''' Disables every menu item before showing Panel上部構造評点, including 読込履歴 and 表示２, which the close
    ''' path re-enables only conditionally. The other input areas are disabled too.
    ''' </summary>
    Private Sub ShowSuperstructureScorePanel(ByVal sender As Object, ByVal e As EventArgs)

        ファイルToolStripMenuItem.Enabled() = False
        読込履歴ToolStripMenuItem.Enabled() = False
        編集ToolStripMenuItem.Enabled() = False
        表示ToolStripMenuItem.Enabled() = False
        表示２ToolStripMenuItem.Enabled() = False
        印刷ToolStripMenuItem.Enabled() = False
        環境設定ToolStripMenuItem.Enabled() = False
        ヘルプToolStripMenuItem.Enabled() = False
        GroupBox1.Enabled() = False
        GroupBox2.Enabled() = False
        System.Windows.Forms.Application.DoEvents()
        Panel入力状態.Enabled = False
        ToolStrip1.Enabled = False
        TabControl1.Enabled = False

        ' HokokusyoBango 3 hides Label335 and Label340 and loads the approval texts into Label337
        ' and Label341 to Label343. Any other value shows both labels and loads the normal texts.
        If SharedState.HokokusyoBango = 3 Then                    '要承認
            Label335.Visible = False
            Label337.Text = Messages.ApprovalTitleText()
            Label340.Visible = False
            Label341.Text = Messages.ApprovalAbility1Text()
            Label342.Text = Messages.ApprovalAbility2Text()
            Label343.Text = Messages.ApprovalAbility3Text()
        Else
            Label335.Visible = True
            Label337.Text = Messages.NormalTitleText()
            Label340.Visible = True
            Label341.Text = Messages.NormalAbility1Text()
            Label342.Text = Messages.NormalAbility2Text()
            Label343.Text = Messages.NormalAbility3Text()
        End If

        ' Centres the panel horizontally, less 3 pixels. For a 1000-pixel form and a 600-pixel
        ' panel, (1000 − 600) / 2 − 3 = 197. Int floors odd results, so a 1001-pixel form gives
        ' 197.5 and then 197.
        Panel上部構造評点.Left = Int((Me.Width - Panel上部構造評点.Width) / 2 - 3)
        Panel上部構造評点.Top = 150

        Panel上部構造評点.Visible = True

    End Sub

    ''' <summary>
    ''' Undoes ShowSuperstructureScorePanel, using the same conditional re-enabling and DoEvents
    ''' order as the close path of ApplyPreciseLoadSettings.
    ''' </summary>
    Private Sub HideSuperstructureScorePanel(ByVal sender As Object, ByVal e As EventArgs) Handles Button上部構造戻る.Click

        ファイルToolStripMenuItem.Enabled = True
        If SharedState.KOJIFOLDACount > 0 Then
            読込履歴ToolStripMenuItem.Enabled = True
        End If
        編集ToolStripMenuItem.Enabled = True
        表示ToolStripMenuItem.Enabled = True
        If SharedState.KanaKeisanCHK = 1 Then
            表示２ToolStripMenuItem.Enabled = True
        End If
        印刷ToolStripMenuItem.Enabled = True
        環境設定ToolStripMenuItem.Enabled = True
        ヘルプToolStripMenuItem.Enabled = True

        GroupBox1.Enabled = True
        GroupBox2.Enabled = True
        System.Windows.Forms.Application.DoEvents()
        Panel入力状態.Enabled = True
        ToolStrip1.Enabled = True
        TabControl1.Enabled = True
        Panel上部構造評点.Visible = False
        Panel設計概要.Select()

    End Sub
    '=============================================================================
    Private Sub ShowCalcChangePanel(sender As Object, e As EventArgs)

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

        ' Panel計算内容変更 gets the same disabling as the score panel. Label304 is emptied first, so it
        ' holds text only when Miman900Chk fills it with a DFRenkabe-dependent note.
        Label304.Text = ""
        ' Exactly one of the two Label243 texts is set, chosen by JokaiChk1.
        If SharedState.JokaiChk1 = True Then
            Label243.Text = Messages.UpperFloorCheckedText()
        End If
        If SharedState.JokaiChk1 = False Then
            Label243.Text = Messages.UpperFloorUncheckedText()
        End If

        ' Miman900Chk and DFRenkabe give four cases. With Miman900Chk, Label245 gets the under-900
        ' text and Label304 the linked-wall or no-linked-wall note. Without it, Label245 alone
        ' carries the linked-wall choice. Button計内変方法 is made visible in both cases.
        If SharedState.Miman900Chk = True Then
            Label245.Text = Messages.Under900CalcText()
            If SharedState.DFRenkabe = True Then
                Label304.Text = Messages.Under900LinkedWallText()
            Else
                Label304.Text = Messages.Under900NoLinkedWallText()
            End If
            Button計内変方法.Visible = True
        Else
            Button計内変方法.Visible = True
            If SharedState.DFRenkabe = True Then
                Label245.Text = Messages.Over900LinkedWallText()
            Else
                Label245.Text = Messages.Over900NoLinkedWallText()
            End If
        End If

        ' Same centring as the score panel, 150 pixels from the top.
        Panel計算内容変更.Left = Int((Me.Width - Panel計算内容変更.Width) / 2 - 3)
        Panel計算内容変更.Top = 150
        Panel計算内容変更.Visible = True
    End Sub
End Class
End Namespace
