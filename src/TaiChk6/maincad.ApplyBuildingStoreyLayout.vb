' Reconfigures the main form whenever one of the three storey-count radios changes. The checked
' radio sets SharedState.Kaidate and decides which per-floor toolbars, result labels, shape-factor
' boxes, precise-mode inputs and story-height boxes are shown, enabled, cleared or re-captioned.
' The three branches write largely the same controls with values matched to the floor count, so a
' control added to one branch usually needs a matching line in the other two. SharedState carries
' the state shared with the rest of the program: TaiShindan, KeijoWarimasiChk, KakuMensekiKeisan
' and KankyoSettei are read to pick sub-branches, while Kaidate, DFJokaiChk, KanaKeisanCHK and the
' per-floor factor and structural arrays are written. Once the layout is set, UpdateFloorLayout
' runs for one mode combination and RefreshAll always runs last, so both see the new storey state.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

#Region "建物ツールバー"

    ''' <summary>
    ''' One handler serves all three radios. When two of them sit in the same container, switching
    ''' the choice raises CheckedChanged twice, once for the radio losing the check and once for the
    ''' radio gaining it. Each run reads the current Checked states rather than the sender, so both
    ''' runs take the branch of the newly checked radio and repeat the same resets. Code added here
    ''' must therefore give the same result when run twice in a row.
    ''' </summary>
    Private Sub ApplyBuildingStoreyLayout(ByVal sender As Object, ByVal e As System.EventArgs) Handles Radio３階建.CheckedChanged, Radio２階建.CheckedChanged, Radio平家建.CheckedChanged
        ' Set before any branch, so it is raised on every call, including the case where no radio
        ' is checked and every storey branch is skipped.
        SharedState.HozonCHK = True

        ' Indices 1 to 3 are reset to 1 for every storey count, including floors the chosen layout
        ' does not have. Index 0 is never touched here. Any per-floor value entered before the
        ' switch is discarded, so after switching from three storeys to one and back, floor 3
        ' starts again from 1.
        SharedState.床面必耐係数(1) = 1
        SharedState.床面必耐係数(2) = 1
        SharedState.床面必耐係数(3) = 1

        ' The radios are tested in the order 平家建, ２階建, ３階建, and only the first one found checked
        ' is applied. If none is checked, control falls through to the UpdateFloorLayout and
        ' RefreshAll calls at the end with the layout left unchanged.
        If Radio平家建.Checked = True Then
            ' The chosen radio gets ARGB(255, 192, 255, 255) as its background and the other two
            ' go back to the system Control colour. The two other branches repeat this with the
            ' highlight moved, so exactly one of the three radios is coloured after any branch
            ' runs.
            Radio平家建.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
            Radio２階建.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio３階建.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)

            ' Kaidate is one less than the floor count: 0 here, 1 in the ２階建 branch and 2 in the
            ' ３階建 branch. For example, choosing ３階建 stores 2.
            SharedState.Kaidate = 0
            ' The 2F and 3F joint-precision labels are touched only when TaiShindan is 2. Here
            ' both are disabled, the two-storey branch enables only 2F, and the three-storey
            ' branch enables both. For any other TaiShindan value they keep their previous Enabled
            ' state.
            If SharedState.TaiShindan = 2 Then
                JointPrecision2FLabel.Enabled = False
                JointPrecision3FLabel.Enabled = False
            End If
            ' Every branch enables this radio when TaiShindan is 1, and nothing in this handler
            ' disables it. A storey switch can only turn it on.
            If SharedState.TaiShindan = 1 Then
                Radio必耐略算偏心1.Enabled = True
            End If


            'チェックボックス非木造割増
            Check非木造割増2.Enabled = False
            ' The two 非木造割増 check boxes follow the floor count: neither is enabled for one storey,
            ' only Check非木造割増1 for two storeys, and both for three. Each branch also unchecks
            ' both, so a flag set before the switch never carries over.
            Check非木造割増1.Enabled = False
            'フラグオフ
            Check非木造割増2.Checked = False
            Check非木造割増1.Checked = False

            'ツールバー有効・無効
            ToolStrip１階.Enabled = True
            ' Only the toolbars for floors that exist stay usable: 1階 alone here, 1階 and 2階 for
            ' two storeys, and all three for three storeys.
            ToolStrip２階.Enabled = False
            ToolStrip３階.Enabled = False

            'ラジオボタン「接合金物計算」
            Radio接合金物計算有.Enabled = True
            'ラジオボタン「壁位置階数」有効・無効
            Radio壁位置階数.Enabled = False
            'ラジオボタン「建物階数」チェック・アンチェック
            Radio建物階数.Checked = True


            ' The evaluation result labels come in one block of seventeen per floor, covering the
            ' X and Y directions. Every 2階 and 3階 block is hidden for a single storey. The
            ' two-storey branch shows the 2階 blocks, and the three-storey branch shows all of
            ' them.
            Label評2階.Visible = False
            Label評2階X.Visible = False
            Label評2階XP.Visible = False
            Label評2階XE.Visible = False
            Label評2階XD.Visible = False
            Label評2階XPd.Visible = False
            Label評2階XQr.Visible = False
            Label評2階X点.Visible = False
            Label評2階X判定.Visible = False
            Label評2階Y.Visible = False
            Label評2階YP.Visible = False
            Label評2階YE.Visible = False
            Label評2階YD.Visible = False
            Label評2階YPd.Visible = False
            Label評2階YQr.Visible = False
            Label評2階Y点.Visible = False
            Label評2階Y判定.Visible = False

            Label評3階.Visible = False
            Label評3階X.Visible = False
            Label評3階XP.Visible = False
            Label評3階XE.Visible = False
            Label評3階XD.Visible = False
            Label評3階XPd.Visible = False
            Label評3階XQr.Visible = False
            Label評3階X点.Visible = False
            Label評3階X判定.Visible = False
            Label評3階Y.Visible = False
            Label評3階YP.Visible = False
            Label評3階YE.Visible = False
            Label評3階YD.Visible = False
            Label評3階YPd.Visible = False
            Label評3階YQr.Visible = False
            Label評3階Y点.Visible = False
            Label評3階Y判定.Visible = False

            Label精評2階.Visible = False
            Label精評2階X.Visible = False
            Label精評2階XQw.Visible = False
            Label精評2階XFs.Visible = False
            Label精評2階XFep.Visible = False
            Label精評2階XFef.Visible = False
            Label精評2階XQd.Visible = False
            Label精評2階X点.Visible = False
            Label精評2階X判定.Visible = False
            Label精評2階Y.Visible = False
            Label精評2階YQw.Visible = False
            Label精評2階YFs.Visible = False
            Label精評2階YFep.Visible = False
            Label精評2階YFef.Visible = False
            Label精評2階YQd.Visible = False
            Label精評2階Y点.Visible = False
            Label精評2階Y判定.Visible = False

            Label精評3階.Visible = False
            Label精評3階X.Visible = False
            Label精評3階XQw.Visible = False
            Label精評3階XFs.Visible = False
            Label精評3階XFep.Visible = False
            Label精評3階XFef.Visible = False
            Label精評3階XQd.Visible = False
            Label精評3階X点.Visible = False
            Label精評3階X判定.Visible = False
            Label精評3階Y.Visible = False
            Label精評3階YQw.Visible = False
            Label精評3階YFs.Visible = False
            Label精評3階YFep.Visible = False
            Label精評3階YFef.Visible = False
            Label精評3階YQd.Visible = False
            Label精評3階Y点.Visible = False
            Label精評3階Y判定.Visible = False

            ' The required-value row headers for 2F and 3F follow the same per-floor rule as the
            ' evaluation labels above.
            LabelRequired2F.Visible = False
            LabelRequired2FFloor.Visible = False
            LabelRequired2FRequiredCoef.Visible = False
            LabelRequired2FProductCoef.Visible = False
            LabelRequired2FShapeRatio.Visible = False
            LabelRequired2FQr.Visible = False
            LabelRequired3F.Visible = False
            LabelRequired3FFloor.Visible = False
            LabelRequired3FRequiredCoef.Visible = False
            LabelRequired3FProductCoef.Visible = False
            LabelRequired3FShapeRatio.Visible = False
            LabelRequired3FQr.Visible = False


            ' This group of eight value labels and eight caption labels has its own pattern. All
            ' are hidden for one storey. For two storeys only Rf1, K1 and K2 are shown, with their
            ' values. For three storeys all eight pairs are shown.
            Label必Rf1数値.Visible = False
            Label必Rf2数値.Visible = False
            Label必K1数値.Visible = False
            Label必K2数値.Visible = False
            Label必K3数値.Visible = False
            Label必K4数値.Visible = False
            Label必K5数値.Visible = False
            Label必K6数値.Visible = False
            Label必Rf1.Visible = False
            Label必Rf2.Visible = False
            Label必K1.Visible = False
            Label必K2.Visible = False
            Label必K3.Visible = False
            Label必K4.Visible = False
            Label必K5.Visible = False
            Label必K6.Visible = False

            ' The RequiredFloor2 and RequiredFloor3 rows of eight controls each are hidden here
            ' and made visible floor by floor in the other branches.
            RequiredFloor2.Visible = False
            RequiredFloor2Floor.Visible = False
            RequiredFloor2Support.Visible = False
            RequiredFloor2Alpha.Visible = False
            RequiredFloor2A.Visible = False
            RequiredFloor2C.Visible = False
            RequiredFloor2Shape.Visible = False
            RequiredFloor2Qr.Visible = False
            RequiredFloor3.Visible = False
            RequiredFloor3Floor.Visible = False
            RequiredFloor3Support.Visible = False
            RequiredFloor3Alpha.Visible = False
            RequiredFloor3A.Visible = False
            RequiredFloor3C.Visible = False
            RequiredFloor3Shape.Visible = False
            RequiredFloor3Qr.Visible = False


            ' Shape-factor captions for floors 2 and 3 are disabled in this branch. The two-storey
            ' branch enables only 形状割2, and the three-storey branch enables both.
            Label形状割2.Enabled = False
            Label形状割3.Enabled = False

            ' The 2階 and 3階 shape-factor boxes are emptied, not merely disabled. In the other
            ' branches an enabled floor's box is refilled with Messages.ioz(), so a value typed
            ' before the switch is never kept.
            Text形状割増２階.Text = ""
            Text形状割増３階.Text = ""

            Text形状割増２階.Enabled = False
            Text形状割増３階.Enabled = False

            ' Floors 2 and 3 of DfTanpenWarimasi go back to 1 here and in the two-storey branch.
            ' The three-storey branch resets only index 3 and leaves index 2 as it was.
            SharedState.DfTanpenWarimasi(2) = 1
            SharedState.DfTanpenWarimasi(3) = 1

            ' With KeijoWarimasiChk equal to 1, each branch disables the shape-factor box of the
            ' top floor: 1階 here, 2階 for two storeys and 3階 for three. Only in this single-storey
            ' case are Check形状割増 also disabled and unchecked. With any other value, every existing
            ' floor's box is enabled.
            If SharedState.KeijoWarimasiChk = 1 Then
                Text形状割増１階.Enabled = False
                Check形状割増.Enabled = False
                Check形状割増.Checked = False
            Else
                Text形状割増１階.Enabled = True
                Check形状割増.Enabled = True
            End If


            ''有開口壁率見直し対応
            If SharedState.TaiShindan = 2 Then
                ' This whole block runs only when TaiShindan is 2. For a single storey, the height
                ' inputs of both upper floors are emptied and disabled, so nothing left over feeds
                ' the later calculation.
                PreciseSecondFloorHeightBox.Text = ""
                PreciseThirdFloorHeightBox.Text = ""

                PreciseSecondFloorHeightBox.Enabled = False
                PreciseThirdFloorHeightBox.Enabled = False


                ' Both upper floors' load inputs, seven per floor, are cleared first and then
                ' disabled. The two-storey branch clears only the floor 3 set, and the
                ' three-storey branch clears neither set.
                CargoSetting2Floor1Box.Text = ""
                CargoSetting2Floor2Box.Text = ""
                CargoSetting2Floor3Box.Text = ""
                PreciseLoadFloor2Input4.Text = ""
                PreciseLoadFloor2Input5.Text = ""
                PreciseLoadFloor2Input6.Text = ""
                PreciseLoadFloor2Input7.Text = ""

                CargoSetting3Floor1Box.Text = ""
                CargoSetting3Floor2Box.Text = ""
                CargoSetting3Floor3Box.Text = ""
                PreciseLoadFloor3Input4.Text = ""
                PreciseLoadFloor3Input5.Text = ""
                PreciseLoadFloor3Input6.Text = ""
                PreciseLoadFloor3Input7.Text = ""

                CargoSetting2Floor1Box.Enabled = False
                CargoSetting2Floor2Box.Enabled = False
                CargoSetting2Floor3Box.Enabled = False
                PreciseLoadFloor2Input4.Enabled = False
                PreciseLoadFloor2Input5.Enabled = False
                PreciseLoadFloor2Input6.Enabled = False
                PreciseLoadFloor2Input7.Enabled = False

                CargoSetting3Floor1Box.Enabled = False
                CargoSetting3Floor2Box.Enabled = False
                CargoSetting3Floor3Box.Enabled = False
                PreciseLoadFloor3Input4.Enabled = False
                PreciseLoadFloor3Input5.Enabled = False
                PreciseLoadFloor3Input6.Enabled = False
                PreciseLoadFloor3Input7.Enabled = False

                ' When KakuMensekiKeisan is true, the top floor's Direct1 and Direct3 boxes are
                ' cleared and disabled while Direct2 and Direct4 stay enabled with their text. For
                ' a single storey that top floor is Layer1, and all of Layer2 and Layer3 is
                ' cleared and disabled.
                If SharedState.KakuMensekiKeisan = True Then

                    ' In this branch only FirstFloorFaceStraight1Box is enabled.
                    ' FirstFloorFaceStraight2Box, FirstFloorFaceStraight3Box and Face1Direct4Box
                    ' keep whatever state they had before.
                    FirstFloorFaceStraight1Box.Enabled = True
                    Layer1Direct1Box.Text = ""
                    Layer1Direct1Box.Enabled = False
                    Layer1Direct2Box.Enabled = True
                    Layer1Direct3Box.Text = ""
                    Layer1Direct3Box.Enabled = False
                    Layer1Direct4Box.Enabled = True

                    '文字クリア
                    Layer2Direct1Box.Text = ""
                    Layer2Direct2Box.Text = ""
                    Layer2Direct3Box.Text = ""
                    Layer2Direct4Box.Text = ""

                    Layer3Direct1Box.Text = ""
                    Layer3Direct2Box.Text = ""
                    Layer3Direct3Box.Text = ""
                    Layer3Direct4Box.Text = ""

                    '無効にする
                    Layer2Direct1Box.Enabled = False
                    Layer2Direct2Box.Enabled = False
                    Layer2Direct3Box.Enabled = False
                    Layer2Direct4Box.Enabled = False

                    Layer3Direct1Box.Enabled = False
                    Layer3Direct2Box.Enabled = False
                    Layer3Direct3Box.Enabled = False
                    Layer3Direct4Box.Enabled = False
                Else

                    'テキストクリア
                    FirstFloorFaceStraight1Box.Text = ""
                    ' When KakuMensekiKeisan is false, every face and layer box on all floors is
                    ' emptied and disabled, whatever the storey count. The two other branches
                    ' repeat this block unchanged.
                    FirstFloorFaceStraight2Box.Text = ""
                    FirstFloorFaceStraight3Box.Text = ""
                    Face1Direct4Box.Text = ""

                    Layer1Direct1Box.Text = ""
                    Layer1Direct2Box.Text = ""
                    Layer1Direct3Box.Text = ""
                    Layer1Direct4Box.Text = ""

                    '無効にする
                    FirstFloorFaceStraight1Box.Enabled = False
                    FirstFloorFaceStraight2Box.Enabled = False
                    FirstFloorFaceStraight3Box.Enabled = False
                    Face1Direct4Box.Enabled = False

                    Layer1Direct1Box.Enabled = False
                    Layer1Direct2Box.Enabled = False
                    Layer1Direct3Box.Enabled = False
                    Layer1Direct4Box.Enabled = False

                    '文字クリア
                    Layer2Direct1Box.Text = ""
                    Layer2Direct2Box.Text = ""
                    Layer2Direct3Box.Text = ""
                    Layer2Direct4Box.Text = ""

                    Layer3Direct1Box.Text = ""
                    Layer3Direct2Box.Text = ""
                    Layer3Direct3Box.Text = ""
                    Layer3Direct4Box.Text = ""

                    '無効にする
                    Layer2Direct1Box.Enabled = False
                    Layer2Direct2Box.Enabled = False
                    Layer2Direct3Box.Enabled = False
                    Layer2Direct4Box.Enabled = False

                    Layer3Direct1Box.Enabled = False
                    Layer3Direct2Box.Enabled = False
                    Layer3Direct3Box.Enabled = False
                    Layer3Direct4Box.Enabled = False
                End If

                ' The floor 2 and floor 3 load captions are emptied as well as hidden. The
                ' two-storey branch empties only the floor 3 captions, and the three-storey branch
                ' only shows them, leaving their text as it is.
                CargoSetting2Floor1Label.Text = ""
                CargoSetting2Floor2Label.Text = ""
                CargoSetting2Floor3Label.Text = ""
                CargoSetting2Floor4Label.Text = ""
                CargoSetting2Floor5Label.Text = ""

                CargoSetting3Floor1Label.Text = ""
                CargoSetting3Floor2Label.Text = ""
                CargoSetting3Floor3Label.Text = ""
                CargoSetting3Floor4Label.Text = ""
                CargoSetting3Floor5Label.Text = ""

                CargoSetting2Floor1Label.Visible = False
                CargoSetting2Floor2Label.Visible = False
                CargoSetting2Floor3Label.Visible = False
                CargoSetting2Floor4Label.Visible = False
                CargoSetting2Floor5Label.Visible = False

                CargoSetting3Floor1Label.Visible = False
                CargoSetting3Floor2Label.Visible = False
                CargoSetting3Floor3Label.Visible = False
                CargoSetting3Floor4Label.Visible = False
                CargoSetting3Floor5Label.Visible = False


                ' The precise joint panel is shown only when TaiShindan is 2. Each branch hides it
                ' in its Else part, so with any other mode it stays hidden.
                Panel精密接合部仕様.Visible = True

                Panel接合１階.Enabled = True
                ' Inside the panel only the floor 1 joint group stays enabled. The two-storey
                ' branch adds floor 2, and the three-storey branch enables all three.
                Panel接合２階.Enabled = False
                Panel接合３階.Enabled = False


                ' All ten 2F and 3F joint-precision radios are disabled, unchecked and returned to
                ' the Control colour. No floor 2 or 3 joint choice survives into a single-storey
                ' layout.
                JointPrecision2FRadio1.Enabled = False
                JointPrecision2FRadio2.Enabled = False
                JointPrecision2FloorRadio21.Enabled = False
                JointPrecision2FRadio3.Enabled = False
                JointPrecision2FRadio4.Enabled = False

                Radio接合精密３階1.Enabled = False
                Radio接合精密３階2.Enabled = False
                JointPrecision3FloorRadio21.Enabled = False
                Radio接合精密３階3.Enabled = False
                Radio接合精密３階4.Enabled = False

                JointPrecision2FRadio1.Checked = False
                JointPrecision2FRadio2.Checked = False
                JointPrecision2FloorRadio21.Checked = False
                JointPrecision2FRadio3.Checked = False
                JointPrecision2FRadio4.Checked = False
                Radio接合精密３階1.Checked = False
                Radio接合精密３階2.Checked = False
                JointPrecision3FloorRadio21.Checked = False
                Radio接合精密３階3.Checked = False
                Radio接合精密３階4.Checked = False

                JointPrecision2FRadio1.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
                JointPrecision2FRadio2.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
                JointPrecision2FloorRadio21.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
                JointPrecision2FRadio3.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
                JointPrecision2FRadio4.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
                Radio接合精密３階1.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
                Radio接合精密３階2.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
                JointPrecision3FloorRadio21.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
                Radio接合精密３階3.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
                Radio接合精密３階4.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)

                ' The area and wall-weight captions are re-read from Messages for the current
                ' storey count. This branch sets three captions, and the two- and three-storey
                ' branches set ten each.
                Label2階面積.Text = Messages.ijz()
                Group外壁重量1.Text = Messages.nmu()
                Group内壁重量1.Text = Messages.nmv()
            Else
                ' When TaiShindan is not 2, only the panel is hidden. The inputs that the
                ' TaiShindan 2 path clears keep their text and Enabled state.
                Panel精密接合部仕様.Visible = False
            End If

            ' The story-height, beam-height, N-correction and beam-span boxes for upper floors are
            ' hidden with their captions. Only the floor 1 column stays visible for one storey.
            StoryHeightSecondFloorTextBox.Visible = False
            Label302.Visible = False
            StoryHeightThirdFloorTextBox.Visible = False
            Label368.Visible = False
            BeamStoryHeightSecondFloorTextBox.Visible = False
            Label376.Visible = False
            BeamStoryHeightThirdFloorTextBox.Visible = False
            Label375.Visible = False
            NCorrectionSecondFloorTextBox.Visible = False
            Label897.Visible = False
            BeamSpanSecondFloorTextBox.Visible = False
            Label366.Visible = False
            Text横架３階.Visible = False
            Label370.Visible = False


            '20120408追加 
            GroupBox128.Visible = True
            ' GroupBox128, the N-value correction button and Label372 are shown for one and two
            ' storeys and hidden for three.
            NValueCorrectionButton.Visible = True
            Label372.Visible = True

            'テキストクリア
            StoryHeightFirstFloorTextBox.Text = ""
            ' Every story-height, beam-height, N-correction and beam-span box is emptied on every
            ' storey change, including the floor 1 boxes that stay visible. All branches start the
            ' user from blank inputs.
            StoryHeightSecondFloorTextBox.Text = ""
            StoryHeightThirdFloorTextBox.Text = ""
            BeamStoryHeightFirstFloorTextBox.Text = ""
            BeamStoryHeightSecondFloorTextBox.Text = ""
            BeamStoryHeightThirdFloorTextBox.Text = ""
            NCorrectionFirstFloorTextBox.Text = ""
            NCorrectionSecondFloorTextBox.Text = ""
            NCorrectionThirdFloorTextBox.Text = ""
            BeamSpanFirstFloorTextBox.Text = ""
            BeamSpanSecondFloorTextBox.Text = ""
            Text横架３階.Text = ""

            ' The four structural arrays are zeroed at indices 0 to 3 to match the emptied boxes,
            ' so earlier values cannot reach a calculation. Each array needs an upper bound of at
            ' least 3, or this loop throws.
            For i As Integer = 0 To 3
                SharedState.構造階高(i) = 0
                SharedState.構造横階高(i) = 0
                SharedState.構造Ｎ値(i) = 0
                SharedState.構造横架(i) = 0
            Next

            ' Each floor's height-increase caption pair is shown only for floors that exist.
            Label階高1階割増1.Visible = True
            Label階高1階割増2.Visible = True

            ' The second caption of each pair gets Messages.ioz() even while it is hidden. A later
            ' branch that makes the caption visible then finds the text already in place.
            Label階高1階割増2.Text = Messages.ioz()

            Label階高2階割増1.Visible = False
            Label階高2階割増2.Visible = False

            Label階高2階割増2.Text = Messages.ioz()

            Label階高3階割増1.Visible = False
            Label階高3階割増2.Visible = False

            Label階高3階割増2.Text = Messages.ioz()
        ElseIf Radio２階建.Checked = True Then

            Radio平家建.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
            ' The two-storey branch follows the same order of steps as the single-storey one, with
            ' floor 2 switched on and floor 3 still off.
            Radio２階建.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
            Radio３階建.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)

            ' Kaidate 1 is used for two storeys. The ３階建 branch uses 2.
            SharedState.Kaidate = 1
            If SharedState.TaiShindan = 2 Then
                JointPrecision2FLabel.Enabled = True
                JointPrecision3FLabel.Enabled = False
            End If
            If SharedState.TaiShindan = 1 Then
                Radio必耐略算偏心1.Enabled = True
            End If



            ' DFJokaiChk is recomputed from entry 270 of KankyoSettei, compared with
            ' Messages.jue(), in the two- and three-storey branches only. The single-storey branch
            ' leaves the flag as it was.
            If SharedState.KankyoSettei(270) = Messages.jue() Then
                SharedState.DFJokaiChk = True
            Else
                SharedState.DFJokaiChk = False
            End If

            'チェックボックス非木造割増
            Check非木造割増2.Enabled = False
            ' For two storeys only the first 非木造割増 box is offered.
            Check非木造割増1.Enabled = True
            'フラグオフ
            Check非木造割増2.Checked = False
            Check非木造割増1.Checked = False

            'ラジオボタン「接合金物計算」
            Radio接合金物計算有.Enabled = True
            'ラジオボタン「壁位置階数」有効・無効
            If SharedState.DFJokaiChk = True Then
                Radio壁位置階数.Checked = True
            Else
                Radio建物階数.Checked = True
            End If


            'ツールバー有効・無効
            ToolStrip１階.Enabled = True
            ' Toolbars for floors 1 and 2 are enabled, and floor 3 stays disabled.
            ToolStrip２階.Enabled = True
            ToolStrip３階.Enabled = False

            ' The evaluation blocks for 2階 become visible, and those for 3階 stay hidden.
            Label評2階.Visible = True
            Label評2階X.Visible = True
            Label評2階XP.Visible = True
            Label評2階XE.Visible = True
            Label評2階XD.Visible = True
            Label評2階XPd.Visible = True
            Label評2階XQr.Visible = True
            Label評2階X点.Visible = True
            Label評2階X判定.Visible = True
            Label評2階Y.Visible = True
            Label評2階YP.Visible = True
            Label評2階YE.Visible = True
            Label評2階YD.Visible = True
            Label評2階YPd.Visible = True
            Label評2階YQr.Visible = True
            Label評2階Y点.Visible = True
            Label評2階Y判定.Visible = True

            Label評3階.Visible = False
            Label評3階X.Visible = False
            Label評3階XP.Visible = False
            Label評3階XE.Visible = False
            Label評3階XD.Visible = False
            Label評3階XPd.Visible = False
            Label評3階XQr.Visible = False
            Label評3階X点.Visible = False
            Label評3階X判定.Visible = False
            Label評3階Y.Visible = False
            Label評3階YP.Visible = False
            Label評3階YE.Visible = False
            Label評3階YD.Visible = False
            Label評3階YPd.Visible = False
            Label評3階YQr.Visible = False
            Label評3階Y点.Visible = False
            Label評3階Y判定.Visible = False

            Label精評2階.Visible = True
            Label精評2階X.Visible = True
            Label精評2階XQw.Visible = True
            Label精評2階XFs.Visible = True
            Label精評2階XFep.Visible = True
            Label精評2階XFef.Visible = True
            Label精評2階XQd.Visible = True
            Label精評2階X点.Visible = True
            Label精評2階X判定.Visible = True
            Label精評2階Y.Visible = True
            Label精評2階YQw.Visible = True
            Label精評2階YFs.Visible = True
            Label精評2階YFep.Visible = True
            Label精評2階YFef.Visible = True
            Label精評2階YQd.Visible = True
            Label精評2階Y点.Visible = True
            Label精評2階Y判定.Visible = True

            Label精評3階.Visible = False
            Label精評3階X.Visible = False
            Label精評3階XQw.Visible = False
            Label精評3階XFs.Visible = False
            Label精評3階XFep.Visible = False
            Label精評3階XFef.Visible = False
            Label精評3階XQd.Visible = False
            Label精評3階X点.Visible = False
            Label精評3階X判定.Visible = False
            Label精評3階Y.Visible = False
            Label精評3階YQw.Visible = False
            Label精評3階YFs.Visible = False
            Label精評3階YFep.Visible = False
            Label精評3階YFef.Visible = False
            Label精評3階YQd.Visible = False
            Label精評3階Y点.Visible = False
            Label精評3階Y判定.Visible = False

            LabelRequired2F.Visible = True
            LabelRequired2FFloor.Visible = True
            LabelRequired2FRequiredCoef.Visible = True
            LabelRequired2FProductCoef.Visible = True
            LabelRequired2FShapeRatio.Visible = True
            LabelRequired2FQr.Visible = True
            LabelRequired3F.Visible = False
            LabelRequired3FFloor.Visible = False
            LabelRequired3FRequiredCoef.Visible = False
            LabelRequired3FProductCoef.Visible = False
            LabelRequired3FShapeRatio.Visible = False
            LabelRequired3FQr.Visible = False

            ' Of the eight Rf/K pairs only Rf1, K1 and K2 are shown for two storeys. The
            ' three-storey branch shows all eight.
            Label必Rf1数値.Visible = True
            Label必Rf2数値.Visible = False
            Label必K1数値.Visible = True
            Label必K2数値.Visible = True
            Label必K3数値.Visible = False
            Label必K4数値.Visible = False
            Label必K5数値.Visible = False
            Label必K6数値.Visible = False

            Label必Rf1.Visible = True
            Label必Rf2.Visible = False
            Label必K1.Visible = True
            Label必K2.Visible = True
            Label必K3.Visible = False
            Label必K4.Visible = False
            Label必K5.Visible = False
            Label必K6.Visible = False

            RequiredFloor2.Visible = True
            RequiredFloor2Floor.Visible = True
            RequiredFloor2Support.Visible = True
            RequiredFloor2Alpha.Visible = True
            RequiredFloor2A.Visible = True
            RequiredFloor2C.Visible = True
            RequiredFloor2Shape.Visible = True
            RequiredFloor2Qr.Visible = True
            RequiredFloor3.Visible = False
            RequiredFloor3Floor.Visible = False
            RequiredFloor3Support.Visible = False
            RequiredFloor3Alpha.Visible = False
            RequiredFloor3A.Visible = False
            RequiredFloor3C.Visible = False
            RequiredFloor3Shape.Visible = False
            RequiredFloor3Qr.Visible = False

            Label形状割2.Enabled = True
            Label形状割3.Enabled = False

            ' The floor 2 shape-factor box is refilled with Messages.ioz() and enabled, and floor
            ' 3 is emptied and disabled.
            Text形状割増２階.Text = Messages.ioz()
            Text形状割増３階.Text = ""

            ' These Enabled values can be overridden by the KeijoWarimasiChk check just below.
            ' That check runs after them and must stay after them for the override to take effect.
            Text形状割増２階.Enabled = True
            Text形状割増３階.Enabled = False

            SharedState.DfTanpenWarimasi(2) = 1
            SharedState.DfTanpenWarimasi(3) = 1

            ' With KeijoWarimasiChk equal to 1, the floor 2 box, now the top floor, is disabled
            ' while floor 1 and the check box stay enabled.
            If SharedState.KeijoWarimasiChk = 1 Then
                Text形状割増１階.Enabled = True
                Text形状割増２階.Enabled = False
                Check形状割増.Enabled = True
            Else
                Text形状割増１階.Enabled = True
                Text形状割増２階.Enabled = True
                Check形状割増.Enabled = True
            End If


            '有開口壁率見直し対応
            If SharedState.TaiShindan = 2 Then

                'テキストクリア
                PreciseThirdFloorHeightBox.Text = ""

                'テキストボックス有効
                PreciseSecondFloorHeightBox.Enabled = True
                PreciseThirdFloorHeightBox.Enabled = False


                'テキストクリア
                CargoSetting3Floor1Box.Text = ""
                ' Floor 3 load inputs are emptied and disabled. The floor 2 inputs are enabled
                ' with their current text.
                CargoSetting3Floor2Box.Text = ""
                CargoSetting3Floor3Box.Text = ""
                PreciseLoadFloor3Input4.Text = ""
                PreciseLoadFloor3Input5.Text = ""
                PreciseLoadFloor3Input6.Text = ""
                PreciseLoadFloor3Input7.Text = ""

                'テキストボックス有効にする
                CargoSetting2Floor1Box.Enabled = True
                CargoSetting2Floor2Box.Enabled = True
                CargoSetting2Floor3Box.Enabled = True
                PreciseLoadFloor2Input4.Enabled = True
                PreciseLoadFloor2Input5.Enabled = True
                PreciseLoadFloor2Input6.Enabled = True
                PreciseLoadFloor2Input7.Enabled = True
                '無効にする
                CargoSetting3Floor1Box.Enabled = False
                CargoSetting3Floor2Box.Enabled = False
                CargoSetting3Floor3Box.Enabled = False
                PreciseLoadFloor3Input4.Enabled = False
                PreciseLoadFloor3Input5.Enabled = False
                PreciseLoadFloor3Input6.Enabled = False
                PreciseLoadFloor3Input7.Enabled = False


                ' With KakuMensekiKeisan true, all four Layer1 boxes are enabled and Layer2
                ' becomes the top floor. Its Direct1 and Direct3 boxes are cleared and disabled,
                ' and Direct2 and Direct4 are enabled.
                If SharedState.KakuMensekiKeisan = True Then

                    FirstFloorFaceStraight1Box.Enabled = True
                    Layer1Direct1Box.Enabled = True
                    Layer1Direct2Box.Enabled = True
                    Layer1Direct3Box.Enabled = True
                    Layer1Direct4Box.Enabled = True

                    '文字クリア
                    Layer2Direct1Box.Text = ""
                    ' Layer2Direct2Box and Layer2Direct4Box are not emptied here, so values typed
                    ' for them in an earlier two- or three-storey layout are kept.
                    Layer2Direct3Box.Text = ""

                    Layer3Direct1Box.Text = ""
                    Layer3Direct2Box.Text = ""
                    Layer3Direct3Box.Text = ""
                    Layer3Direct4Box.Text = ""

                    '有効・無効にする
                    Layer2Direct1Box.Enabled = False
                    Layer2Direct2Box.Enabled = True
                    Layer2Direct3Box.Enabled = False
                    Layer2Direct4Box.Enabled = True

                    Layer3Direct1Box.Enabled = False
                    Layer3Direct2Box.Enabled = False
                    Layer3Direct3Box.Enabled = False
                    Layer3Direct4Box.Enabled = False
                Else

                    'テキストクリア
                    FirstFloorFaceStraight1Box.Text = ""
                    ' As in the other branches, turning KakuMensekiKeisan off empties and disables
                    ' every face and layer box on all floors.
                    FirstFloorFaceStraight2Box.Text = ""
                    FirstFloorFaceStraight3Box.Text = ""
                    Face1Direct4Box.Text = ""

                    Layer1Direct1Box.Text = ""
                    Layer1Direct2Box.Text = ""
                    Layer1Direct3Box.Text = ""
                    Layer1Direct4Box.Text = ""

                    '無効にする
                    FirstFloorFaceStraight1Box.Enabled = False
                    FirstFloorFaceStraight2Box.Enabled = False
                    FirstFloorFaceStraight3Box.Enabled = False
                    Face1Direct4Box.Enabled = False

                    Layer1Direct1Box.Enabled = False
                    Layer1Direct2Box.Enabled = False
                    Layer1Direct3Box.Enabled = False
                    Layer1Direct4Box.Enabled = False

                    '文字クリア
                    Layer2Direct1Box.Text = ""
                    Layer2Direct2Box.Text = ""
                    Layer2Direct3Box.Text = ""
                    Layer2Direct4Box.Text = ""

                    Layer3Direct1Box.Text = ""
                    Layer3Direct2Box.Text = ""
                    Layer3Direct3Box.Text = ""
                    Layer3Direct4Box.Text = ""

                    '無効にする
                    Layer2Direct1Box.Enabled = False
                    Layer2Direct2Box.Enabled = False
                    Layer2Direct3Box.Enabled = False
                    Layer2Direct4Box.Enabled = False

                    Layer3Direct1Box.Enabled = False
                    Layer3Direct2Box.Enabled = False
                    Layer3Direct3Box.Enabled = False
                    Layer3Direct4Box.Enabled = False

                End If

                ' Only the floor 3 captions are emptied. The floor 2 captions are shown with
                ' whatever text they held.
                CargoSetting3Floor1Label.Text = ""
                CargoSetting3Floor2Label.Text = ""
                CargoSetting3Floor3Label.Text = ""
                CargoSetting3Floor4Label.Text = ""
                CargoSetting3Floor5Label.Text = ""

                CargoSetting2Floor1Label.Visible = True
                CargoSetting2Floor2Label.Visible = True
                CargoSetting2Floor3Label.Visible = True
                CargoSetting2Floor4Label.Visible = True
                CargoSetting2Floor5Label.Visible = True
                CargoSetting3Floor1Label.Visible = False
                CargoSetting3Floor2Label.Visible = False
                CargoSetting3Floor3Label.Visible = False
                CargoSetting3Floor4Label.Visible = False
                CargoSetting3Floor5Label.Visible = False

                ' The panel is shown and its floor 1 and floor 2 groups are enabled. Floor 3 stays
                ' disabled.
                Panel精密接合部仕様.Visible = True

                Panel接合１階.Enabled = True
                Panel接合２階.Enabled = True
                Panel接合３階.Enabled = False

                ' The floor 2 joint radios are enabled, and JointPrecision2FRadio1 is checked as
                ' the default choice. If the 2F radios share one container, checking it clears the
                ' others in that container.
                JointPrecision2FRadio1.Enabled = True
                JointPrecision2FRadio2.Enabled = True
                JointPrecision2FloorRadio21.Enabled = True
                JointPrecision2FRadio3.Enabled = True
                JointPrecision2FRadio4.Enabled = True

                Radio接合精密３階1.Enabled = False
                Radio接合精密３階2.Enabled = False
                JointPrecision3FloorRadio21.Enabled = False
                Radio接合精密３階3.Enabled = False
                Radio接合精密３階4.Enabled = False

                JointPrecision2FRadio1.Checked = True
                ' The floor 3 radios are unchecked and returned to the Control colour. Their
                ' disabled state from just above then matches an empty choice.
                Radio接合精密３階1.Checked = False
                Radio接合精密３階2.Checked = False
                JointPrecision3FloorRadio21.Checked = False
                Radio接合精密３階3.Checked = False
                Radio接合精密３階4.Checked = False

                Radio接合精密３階1.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
                Radio接合精密３階2.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
                JointPrecision3FloorRadio21.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
                Radio接合精密３階3.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
                Radio接合精密３階4.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)


                ' The captions shift with the storey count. Group外壁重量2 and Group内壁重量2 get nmu and
                ' nmv here, which the single-storey branch puts on the group 1 boxes. The
                ' three-storey branch likewise moves nzs and nzt from group 1 to group 2.
                Label2階面積.Text = Messages.ika()
                Group外壁重量1.Text = Messages.nzs()
                Group内壁重量1.Text = Messages.nzt()
                Group床重量1.Text = Messages.nzu()
                Label598.Text = Messages.nzv()
                Groupバルコニー重量1.Text = Messages.nzw()
                Group屋根重量2.Text = Messages.nzx()
                Label1階面積.Text = Messages.nzy()
                Group外壁重量2.Text = Messages.nmu()
                Group内壁重量2.Text = Messages.nmv()

            Else
                ' Outside TaiShindan 2 the precise panel is only hidden, as in the other branches.
                Panel精密接合部仕様.Visible = False

            End If


            ' Floor 2 story-height inputs and their captions become visible, and floor 3 stays
            ' hidden.
            StoryHeightSecondFloorTextBox.Visible = True
            Label302.Visible = True
            StoryHeightThirdFloorTextBox.Visible = False
            Label368.Visible = False
            BeamStoryHeightSecondFloorTextBox.Visible = True
            Label376.Visible = True
            BeamStoryHeightThirdFloorTextBox.Visible = False
            Label375.Visible = False
            NCorrectionSecondFloorTextBox.Visible = True
            Label897.Visible = True
            BeamSpanSecondFloorTextBox.Visible = True
            Label366.Visible = True
            Text横架３階.Visible = False
            Label370.Visible = False

            '20120408追加 
            GroupBox128.Visible = True
            ' The N-value correction group and button stay visible for two storeys, as for one.
            NValueCorrectionButton.Visible = True
            Label372.Visible = True

            'テキストクリア
            StoryHeightFirstFloorTextBox.Text = ""
            StoryHeightSecondFloorTextBox.Text = ""
            StoryHeightThirdFloorTextBox.Text = ""
            BeamStoryHeightFirstFloorTextBox.Text = ""
            BeamStoryHeightSecondFloorTextBox.Text = ""
            BeamStoryHeightThirdFloorTextBox.Text = ""
            NCorrectionFirstFloorTextBox.Text = ""
            NCorrectionSecondFloorTextBox.Text = ""
            NCorrectionThirdFloorTextBox.Text = ""
            BeamSpanFirstFloorTextBox.Text = ""
            BeamSpanSecondFloorTextBox.Text = ""
            Text横架３階.Text = ""

            ' Structural arrays are zeroed again for the same reason as in the single-storey
            ' branch.
            For i As Integer = 0 To 3
                SharedState.構造階高(i) = 0
                SharedState.構造横階高(i) = 0
                SharedState.構造Ｎ値(i) = 0
                SharedState.構造横架(i) = 0
            Next

            Label階高1階割増1.Visible = True
            Label階高1階割増2.Visible = True

            Label階高1階割増2.Text = Messages.ioz()

            ' Height-increase captions for floors 1 and 2 are shown, and floor 3 keeps its text
            ' while hidden.
            Label階高2階割増1.Visible = True
            Label階高2階割増2.Visible = True

            Label階高2階割増2.Text = Messages.ioz()

            Label階高3階割増1.Visible = False
            Label階高3階割増2.Visible = False

            Label階高3階割増2.Text = Messages.ioz()

        ElseIf Radio３階建.Checked = True Then

            Radio平家建.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Radio２階建.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
            ' The three-storey branch turns every per-floor control on and adds the restrictions
            ' that apply only to this case.
            Radio３階建.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))


            ' Kaidate 2 marks three storeys.
            SharedState.Kaidate = 2
            If SharedState.TaiShindan = 2 Then
                JointPrecision2FLabel.Enabled = True
                JointPrecision3FLabel.Enabled = True
            End If
            If SharedState.TaiShindan = 1 Then
                Radio必耐略算偏心1.Enabled = True
            End If
            ' DFJokaiChk is recomputed the same way as in the two-storey branch.
            If SharedState.KankyoSettei(270) = Messages.jue() Then
                SharedState.DFJokaiChk = True
            Else
                SharedState.DFJokaiChk = False
            End If

            'チェックボックス非木造割増
            Check非木造割増2.Enabled = True
            ' Both 非木造割増 boxes are offered for three storeys, and both start unchecked.
            Check非木造割増1.Enabled = True
            'フラグオフ
            Check非木造割増2.Checked = False
            Check非木造割増1.Checked = False

            'ラジオボタン「接合金物計算」
            Radio接合金物計算有.Enabled = False
            ' For three storeys the 接合金物計算有 radio is disabled and 無 is forced on. The single- and
            ' two-storey branches re-enable 有 but do not re-check it.
            Radio接合金物計算無.Checked = True

            'ラジオボタン「壁位置階数」有効・無効
            If SharedState.DFJokaiChk = True Then
                Radio壁位置階数.Checked = True
            Else
                Radio建物階数.Checked = True
            End If
            ' KanaKeisanCHK is reset to 0 only in this branch. The other branches leave it
            ' unchanged.
            SharedState.KanaKeisanCHK = 0

            'ツールバー有効・無効
            ToolStrip１階.Enabled = True
            ' All three floor toolbars are enabled.
            ToolStrip２階.Enabled = True
            ToolStrip３階.Enabled = True

            ' Every evaluation block for 2階 and 3階 is shown.
            Label評2階.Visible = True
            Label評2階X.Visible = True
            Label評2階XP.Visible = True
            Label評2階XE.Visible = True
            Label評2階XD.Visible = True
            Label評2階XPd.Visible = True
            Label評2階XQr.Visible = True
            Label評2階X点.Visible = True
            Label評2階X判定.Visible = True
            Label評2階Y.Visible = True
            Label評2階YP.Visible = True
            Label評2階YE.Visible = True
            Label評2階YD.Visible = True
            Label評2階YPd.Visible = True
            Label評2階YQr.Visible = True
            Label評2階Y点.Visible = True
            Label評2階Y判定.Visible = True

            Label評3階.Visible = True
            Label評3階X.Visible = True
            Label評3階XP.Visible = True
            Label評3階XE.Visible = True
            Label評3階XD.Visible = True
            Label評3階XPd.Visible = True
            Label評3階XQr.Visible = True
            Label評3階X点.Visible = True
            Label評3階X判定.Visible = True
            Label評3階Y.Visible = True
            Label評3階YP.Visible = True
            Label評3階YE.Visible = True
            Label評3階YD.Visible = True
            Label評3階YPd.Visible = True
            Label評3階YQr.Visible = True
            Label評3階Y点.Visible = True
            Label評3階Y判定.Visible = True

            Label精評2階.Visible = True
            Label精評2階X.Visible = True
            Label精評2階XQw.Visible = True
            Label精評2階XFs.Visible = True
            Label精評2階XFep.Visible = True
            Label精評2階XFef.Visible = True
            Label精評2階XQd.Visible = True
            Label精評2階X点.Visible = True
            Label精評2階X判定.Visible = True
            Label精評2階Y.Visible = True
            Label精評2階YQw.Visible = True
            Label精評2階YFs.Visible = True
            Label精評2階YFep.Visible = True
            Label精評2階YFef.Visible = True
            Label精評2階YQd.Visible = True
            Label精評2階Y点.Visible = True
            Label精評2階Y判定.Visible = True

            Label精評3階.Visible = True
            Label精評3階X.Visible = True
            Label精評3階XQw.Visible = True
            Label精評3階XFs.Visible = True
            Label精評3階XFep.Visible = True
            Label精評3階XFef.Visible = True
            Label精評3階XQd.Visible = True
            Label精評3階X点.Visible = True
            Label精評3階X判定.Visible = True
            Label精評3階Y.Visible = True
            Label精評3階YQw.Visible = True
            Label精評3階YFs.Visible = True
            Label精評3階YFep.Visible = True
            Label精評3階YFef.Visible = True
            Label精評3階YQd.Visible = True
            Label精評3階Y点.Visible = True
            Label精評3階Y判定.Visible = True

            LabelRequired2F.Visible = True
            LabelRequired2FFloor.Visible = True
            LabelRequired2FRequiredCoef.Visible = True
            LabelRequired2FProductCoef.Visible = True
            LabelRequired2FShapeRatio.Visible = True
            LabelRequired2FQr.Visible = True
            LabelRequired3F.Visible = True
            LabelRequired3FFloor.Visible = True
            LabelRequired3FRequiredCoef.Visible = True
            LabelRequired3FProductCoef.Visible = True
            LabelRequired3FShapeRatio.Visible = True
            LabelRequired3FQr.Visible = True

            ' All eight Rf/K value labels and their captions are shown.
            Label必Rf1数値.Visible = True
            Label必Rf2数値.Visible = True
            Label必K1数値.Visible = True
            Label必K2数値.Visible = True
            Label必K3数値.Visible = True
            Label必K4数値.Visible = True
            Label必K5数値.Visible = True
            Label必K6数値.Visible = True

            Label必Rf1.Visible = True
            Label必Rf2.Visible = True
            Label必K1.Visible = True
            Label必K2.Visible = True
            Label必K3.Visible = True
            Label必K4.Visible = True
            Label必K5.Visible = True
            Label必K6.Visible = True

            RequiredFloor2.Visible = True
            RequiredFloor2Floor.Visible = True
            RequiredFloor2Support.Visible = True
            RequiredFloor2Alpha.Visible = True
            RequiredFloor2A.Visible = True
            RequiredFloor2C.Visible = True
            RequiredFloor2Shape.Visible = True
            RequiredFloor2Qr.Visible = True
            RequiredFloor3.Visible = True
            RequiredFloor3Floor.Visible = True
            RequiredFloor3Support.Visible = True
            RequiredFloor3Alpha.Visible = True
            RequiredFloor3A.Visible = True
            RequiredFloor3C.Visible = True
            RequiredFloor3Shape.Visible = True
            RequiredFloor3Qr.Visible = True

            Label形状割2.Enabled = True
            Label形状割3.Enabled = True

            ' Both upper shape-factor boxes are refilled with Messages.ioz() and enabled, subject
            ' to the KeijoWarimasiChk check below.
            Text形状割増２階.Text = Messages.ioz()
            Text形状割増３階.Text = Messages.ioz()

            Text形状割増２階.Enabled = True
            Text形状割増３階.Enabled = True

            ' Only index 3 is reset. DfTanpenWarimasi(2) keeps the value it had before the switch.
            SharedState.DfTanpenWarimasi(3) = 1

            ' With KeijoWarimasiChk equal to 1, floor 3, now the top floor, is the only
            ' shape-factor box disabled.
            If SharedState.KeijoWarimasiChk = 1 Then
                Text形状割増１階.Enabled = True
                Text形状割増２階.Enabled = True
                Text形状割増３階.Enabled = False

                Check形状割増.Enabled = True
            Else
                Text形状割増１階.Enabled = True
                Text形状割増２階.Enabled = True
                Text形状割増３階.Enabled = True

                Check形状割増.Enabled = True
            End If


            '有開口壁率見直し対応
            If SharedState.TaiShindan = 2 Then

                ' No height or load input is cleared for three storeys. All of them are enabled
                ' with their current text.
                PreciseSecondFloorHeightBox.Enabled = True
                PreciseThirdFloorHeightBox.Enabled = True

                'テキストボックス有効にする
                CargoSetting2Floor1Box.Enabled = True
                CargoSetting2Floor2Box.Enabled = True
                CargoSetting2Floor3Box.Enabled = True
                PreciseLoadFloor2Input4.Enabled = True
                PreciseLoadFloor2Input5.Enabled = True
                PreciseLoadFloor2Input6.Enabled = True
                PreciseLoadFloor2Input7.Enabled = True

                'テキストボックス有効にする
                CargoSetting3Floor1Box.Enabled = True
                CargoSetting3Floor2Box.Enabled = True
                CargoSetting3Floor3Box.Enabled = True
                PreciseLoadFloor3Input4.Enabled = True
                PreciseLoadFloor3Input5.Enabled = True
                PreciseLoadFloor3Input6.Enabled = True
                PreciseLoadFloor3Input7.Enabled = True

                ' With KakuMensekiKeisan true, Layer1 and Layer2 are fully enabled and Layer3 is
                ' the top floor, with Direct1 and Direct3 cleared and disabled.
                If SharedState.KakuMensekiKeisan = True Then

                    ' As in the other branches, FirstFloorFaceStraight1Box is the only face box
                    ' enabled here. The other three face boxes are left as they were.
                    FirstFloorFaceStraight1Box.Enabled = True

                    Layer1Direct1Box.Enabled = True
                    Layer1Direct2Box.Enabled = True
                    Layer1Direct3Box.Enabled = True
                    Layer1Direct4Box.Enabled = True

                    Layer2Direct1Box.Enabled = True
                    Layer2Direct2Box.Enabled = True
                    Layer2Direct3Box.Enabled = True
                    Layer2Direct4Box.Enabled = True

                    ' Layer3Direct2Box and Layer3Direct4Box are enabled without clearing their
                    ' text. This matches the top-floor rule used for Layer1 and Layer2 in the
                    ' other branches.
                    Layer3Direct1Box.Text = ""
                    Layer3Direct1Box.Enabled = False
                    Layer3Direct2Box.Enabled = True
                    Layer3Direct3Box.Text = ""
                    Layer3Direct3Box.Enabled = False
                    Layer3Direct4Box.Enabled = True
                Else

                    'テキストクリア
                    FirstFloorFaceStraight1Box.Text = ""
                    ' The KakuMensekiKeisan-off path is identical in all three branches: every
                    ' face and layer box is emptied and disabled.
                    FirstFloorFaceStraight2Box.Text = ""
                    FirstFloorFaceStraight3Box.Text = ""
                    Face1Direct4Box.Text = ""

                    Layer1Direct1Box.Text = ""
                    Layer1Direct2Box.Text = ""
                    Layer1Direct3Box.Text = ""
                    Layer1Direct4Box.Text = ""

                    '無効にする
                    FirstFloorFaceStraight1Box.Enabled = False
                    FirstFloorFaceStraight2Box.Enabled = False
                    FirstFloorFaceStraight3Box.Enabled = False
                    Face1Direct4Box.Enabled = False

                    Layer1Direct1Box.Enabled = False
                    Layer1Direct2Box.Enabled = False
                    Layer1Direct3Box.Enabled = False
                    Layer1Direct4Box.Enabled = False

                    'テキストクリア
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
                End If


                ' Both floors' load captions are made visible without being emptied, so they show
                ' any text set earlier.
                CargoSetting2Floor1Label.Visible = True
                CargoSetting2Floor2Label.Visible = True
                CargoSetting2Floor3Label.Visible = True
                CargoSetting2Floor4Label.Visible = True
                CargoSetting2Floor5Label.Visible = True
                CargoSetting3Floor1Label.Visible = True
                CargoSetting3Floor2Label.Visible = True
                CargoSetting3Floor3Label.Visible = True
                CargoSetting3Floor4Label.Visible = True
                CargoSetting3Floor5Label.Visible = True

                Panel精密接合部仕様.Visible = True

                Panel接合１階.Enabled = True
                Panel接合２階.Enabled = True
                ' All three joint groups in the precise panel are enabled.
                Panel接合３階.Enabled = True

                JointPrecision2FRadio1.Enabled = True
                JointPrecision2FRadio2.Enabled = True
                JointPrecision2FloorRadio21.Enabled = True
                JointPrecision2FRadio3.Enabled = True
                JointPrecision2FRadio4.Enabled = True

                Radio接合精密３階1.Enabled = True
                Radio接合精密３階2.Enabled = True
                JointPrecision3FloorRadio21.Enabled = True
                Radio接合精密３階3.Enabled = True
                Radio接合精密３階4.Enabled = True


                ' The first radio of each upper floor is checked as the default joint choice.
                ' Floors 2 and 3 each start from a selection, unlike the single-storey case, where
                ' every upper radio is cleared.
                JointPrecision2FRadio1.Checked = True
                Radio接合精密３階1.Checked = True

                ' The three-storey captions come from a separate set of Messages entries, and nzs
                ' and nzt now label the group 2 wall boxes.
                Label2階面積.Text = Messages.ijh()
                Group外壁重量1.Text = Messages.nzz()
                Group内壁重量1.Text = Messages.oaa()
                Group床重量1.Text = Messages.oab()
                Label598.Text = Messages.oac()
                Groupバルコニー重量1.Text = Messages.oad()
                Group屋根重量2.Text = Messages.oae()
                Label1階面積.Text = Messages.oaf()
                Group外壁重量2.Text = Messages.nzs()
                Group内壁重量2.Text = Messages.nzt()


            Else
                ' Outside TaiShindan 2 the precise panel is only hidden.
                Panel精密接合部仕様.Visible = False

            End If


            ' Every story-height, beam-height, N-correction and beam-span column is visible for
            ' three storeys.
            StoryHeightSecondFloorTextBox.Visible = True
            Label302.Visible = True
            StoryHeightThirdFloorTextBox.Visible = True
            Label368.Visible = True
            BeamStoryHeightSecondFloorTextBox.Visible = True
            Label376.Visible = True
            BeamStoryHeightThirdFloorTextBox.Visible = True
            Label375.Visible = True
            NCorrectionSecondFloorTextBox.Visible = True
            Label897.Visible = True
            BeamSpanSecondFloorTextBox.Visible = True
            Label366.Visible = True
            Text横架３階.Visible = True
            Label370.Visible = True

            '20120408追加 
            GroupBox128.Visible = False
            ' The N-value correction group and button are hidden only for three storeys.
            NValueCorrectionButton.Visible = False
            Label372.Visible = False

            'テキストクリア
            StoryHeightFirstFloorTextBox.Text = ""
            ' All story-height inputs are emptied, as in the other branches, so a storey switch
            ' always starts these inputs blank.
            StoryHeightSecondFloorTextBox.Text = ""
            StoryHeightThirdFloorTextBox.Text = ""
            BeamStoryHeightFirstFloorTextBox.Text = ""
            BeamStoryHeightSecondFloorTextBox.Text = ""
            BeamStoryHeightThirdFloorTextBox.Text = ""
            NCorrectionFirstFloorTextBox.Text = ""
            NCorrectionSecondFloorTextBox.Text = ""
            NCorrectionThirdFloorTextBox.Text = ""
            BeamSpanFirstFloorTextBox.Text = ""
            BeamSpanSecondFloorTextBox.Text = ""
            Text横架３階.Text = ""


            ' The structural arrays are zeroed at indices 0 to 3 to match the emptied boxes.
            For i As Integer = 0 To 3
                SharedState.構造階高(i) = 0
                SharedState.構造横階高(i) = 0
                SharedState.構造Ｎ値(i) = 0
                SharedState.構造横架(i) = 0
            Next

            Label階高1階割増1.Visible = True
            Label階高1階割増2.Visible = True

            Label階高1階割増2.Text = Messages.ioz()

            Label階高2階割増1.Visible = True
            Label階高2階割増2.Visible = True

            Label階高2階割増2.Text = Messages.ioz()

            ' All three height-increase caption pairs are shown, each already carrying
            ' Messages.ioz().
            Label階高3階割増1.Visible = True
            Label階高3階割増2.Visible = True

            Label階高3階割増2.Text = Messages.ioz()

        End If

        ' UpdateFloorLayout runs only when TaiShindan is 2 and TairyokuKeisan is 11. It runs after
        ' every branch has finished, so it sees the new Kaidate and control states. It also runs
        ' when no radio was checked.
        If SharedState.TaiShindan = 2 And SharedState.TairyokuKeisan = 11 Then
            UpdateFloorLayout()
        End If

        ' RefreshAll runs on every call, whichever branch ran or none, and comes last so it
        ' reflects all the changes above.
        RefreshAll()
    End Sub

#End Region

End Class
End Namespace
