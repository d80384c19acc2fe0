' Drives a simple weight-estimation panel on the main form and two related seismic factor inputs,
' all reading and writing the shared SharedState values. ShowSimpleWeightPanel checks the story
' heights. It then either resets the roof and floor loads to fixed base values and returns, or
' lays out the panel for one, two or three weight rows by Kaidate and disables TabControl1 while
' the panel is open. ApplyCorrectedWeights closes the panel and copies the entered corrected
' weights into YaneJuryo, FloorLoad and FloorLoad2, never storing less than the base value for the
' current YaneSyurui. RefreshWeightDisplay colours the zone factor against 1 and blanks the
' per-story result labels, and LoadEnvironmentDefaults restores two factors from the environment
' settings.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    '確認方法
    Private Sub RefreshWeightDisplay()

        '建物地震地域係数
        If Val(Text建物地震地域係数.Text) > 1 Then
            ' Val reads only the leading numeric part of the text, so an empty or non-numeric
            ' entry counts as 0 and takes the blue branch. For example, 1.2 gives red, 0.9 gives
            ' blue and exactly 1 gives black, and Label437 always takes the same colour as the
            ' text box.
            Text建物地震地域係数.ForeColor = Color.Red
            Label437.ForeColor = Color.Red
        ElseIf Val(Text建物地震地域係数.Text) < 1 Then
            Text建物地震地域係数.ForeColor = Color.Blue
            Label437.ForeColor = Color.Blue
        Else
            Text建物地震地域係数.ForeColor = Color.Black
            Label437.ForeColor = Color.Black
        End If

        '階別の荷重
        Label屋根重量R層.Text = ""
        ' The R, 3 and 2 story result labels are blanked here, and nothing in this method writes
        ' new values into them.
        Label太陽Ｐ重量R層.Text = ""
        Label小屋裏重量R層.Text = ""
        '壁等仕様の文字が変わった場合は記述の変更を行う
        Label外壁重量R層軒上.Text = ""
        Label外壁重量R層.Text = ""
        Label内壁重量R層.Text = ""
        Label小計重量R層.Text = ""
        LabelΣＷR層.Text = ""
        LabelαR層.Text = ""
        LabelＡR層.Text = ""
        LabelＣR層.Text = ""
        LabelＱR層.Text = ""
        Label屋根重量3層.Text = ""
        Label太陽Ｐ重量3層.Text = ""
        Label小屋裏重量3層.Text = ""
        Label床重量3層.Text = ""
        Labelバル重量3層.Text = ""
        '壁等仕様の文字が変わった場合は記述の変更を行う
        Label上外壁重量3層.Text = ""
        Label上内壁重量3層.Text = ""
        Label下外壁重量3層軒上.Text = ""
        Label下外壁重量3層.Text = ""
        Label下内壁重量3層.Text = ""
        Label小計重量3層.Text = ""
        LabelΣＷ3層.Text = ""
        Labelα3層.Text = ""
        LabelＡ3層.Text = ""
        LabelＣ3層.Text = ""
        ShearQ3FloorLabel.Text = ""
        Label屋根重量2層.Text = ""
        Label太陽Ｐ重量2層.Text = ""
        Label小屋裏重量2層.Text = ""
        Label床重量2層.Text = ""
        Labelバル重量2層.Text = ""
        '壁等仕様の文字が変わった場合は記述の変更を行う
        Label上外壁重量2層.Text = ""
        Label上内壁重量2層.Text = ""
        Label下外壁重量2層軒上.Text = ""
        Label下外壁重量2層.Text = ""
        Label下内壁重量2層.Text = ""
        Label小計重量2層.Text = ""
        LabelΣＷ2層.Text = ""
        Labelα2層.Text = ""
        LabelＡ2層.Text = ""
        LabelＣ2層.Text = ""
        LabelＱ2層.Text = ""
    End Sub


    '環境設定値に戻す
    Private Sub LoadEnvironmentDefaults(sender As System.Object, e As System.EventArgs) Handles Button各係数Ｄｆ1.Click
        ' Only an explicit Yes continues; No or closing the box leaves both factors unchanged.
        If MessageBox.Show(Messages.nor, Messages.ilu, MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) <> Windows.Forms.DialogResult.Yes Then Exit Sub

        ' Entries 285 and 286 of SharedState.KankyoSettei are parsed with Val, so a value without
        ' a numeric prefix is formatted as 0; each is written back through its own format string
        ' from Messages.
        Text建物地震地域係数.Text = Format(Val(SharedState.KankyoSettei(285)), Messages.idb) '建物地震地域係数
        Text標準せん断力係数.Text = Format(Val(SharedState.KankyoSettei(286)), Messages.ieo) '標準せん断力係数
    End Sub

#Region "簡易重量算定"
    '簡易重量算定
    Private Sub ShowSimpleWeightPanel(sender As System.Object, e As System.EventArgs) Handles Button重心算定用簡易重量.Click

        ' A first-story height that is 0, blank or non-numeric stops here, before any shared state
        ' changes or the panel opens.
        If Val(StoryHeightFirstFloorTextBox.Text) = 0 Then
            MessageBox.Show(Messages.nol, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        ' Blank second or third heights read as 0 and so pass the 3.2 test. With TasetuTiku = 1
        ' and only a first height of 3.0 filled in, the code takes this reset path.
        If SharedState.TasetuTiku = 1 And Val(StoryHeightFirstFloorTextBox.Text) <= 3.2 And Val(StoryHeightSecondFloorTextBox.Text) <= 3.2 And Val(StoryHeightThirdFloorTextBox.Text) <= 3.2 Then
            ' On this path the panel never opens. The loads go back to the base values per roof
            ' type: 1.43/2.16, 2/2.61 and 3.23/2.86 for YaneSyurui 0, 1 and 2, with FloorLoad2
            ' equal to FloorLoad. A YaneSyurui outside 0 to 2 leaves them as they were.
            MessageBox.Show(Messages.nom, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            '重量を照査区分に合わせて

            If SharedState.YaneSyurui = 0 Then
                '18/01/30
                SharedState.YaneJuryo = 1.43
                SharedState.FloorLoad = 2.16
                SharedState.FloorLoad2 = 2.16
            ElseIf SharedState.YaneSyurui = 1 Then
                SharedState.YaneJuryo = 2
                SharedState.FloorLoad = 2.61
                SharedState.FloorLoad2 = 2.61
            ElseIf SharedState.YaneSyurui = 2 Then
                SharedState.YaneJuryo = 3.23
                SharedState.FloorLoad = 2.86
                SharedState.FloorLoad2 = 2.86
            End If
            ' Blanking Label３層名 makes the next open fail the name comparison further down, so the
            ' full ApplyLabels layout runs again.
            Label重量３層.Text = ""
            Label重量２層.Text = ""
            Label３層名.Text = ""
            Label重量１層.Text = ""
            Label補正積雪.Text = ""
            Label補正３層.Text = ""
            Label補正２層.Text = ""
            Label補正１層.Text = ""
            Text補正重量３層.Text = ""
            Text補正重量２層.Text = ""
            Text補正重量１層.Text = ""

            ' The Ju-prefixed state is reset to 0 only on this path; the panel path leaves it
            ' untouched.
            SharedState.JuYaneSyurui = 0
            SharedState.JuTasetuTiku = 0
            SharedState.JuSekisetu = 0

            Exit Sub
        End If

        ' Unlike the reset path, this notice and the story-height notice below only inform;
        ' execution continues on to open the panel.
        If SharedState.TasetuTiku = 2 Then
            MessageBox.Show(Messages.non, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If

        ' Any story taller than 3.2 shows this notice. Such a height also keeps a TasetuTiku = 1
        ' case out of the reset path above.
        If Val(StoryHeightFirstFloorTextBox.Text) > 3.2 Or Val(StoryHeightSecondFloorTextBox.Text) > 3.2 Or Val(StoryHeightThirdFloorTextBox.Text) > 3.2 Then
            MessageBox.Show(Messages.ºª, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If

        ' The snow row appears only for TasetuTiku = 2 with a positive deepest-snow entry.
        ' ApplyLabels repeats this test and also clears the row's text when it is hidden.
        If SharedState.TasetuTiku = 2 And Val(Text最深積雪量.Text) > 0 Then
            Label積雪名.Visible = True
            Label補正積雪.Visible = True
        Else
            Label積雪名.Visible = False
            Label補正積雪.Visible = False
        End If

        ' Kaidate 0 shows only the top weight row, 1 adds a second row and 2 shows all three, with
        ' each lower row taking the next wall-name message. Any other Kaidate leaves visibility as
        ' it was.
        If SharedState.Kaidate = 0 Then
            Label２層名.Visible = False
            Label１層名.Visible = False
            Label重量２層.Visible = False
            Label重量１層.Visible = False
            Label３階壁名.Text = Messages.noo
            Label２階壁名.Visible = False
            Label２階壁名2.Visible = False
            Label１階壁名.Visible = False
            Label１階壁名2.Visible = False

            Label補正２層.Visible = False
            Label補正１層.Visible = False
            Text補正重量２層.Visible = False
            Text補正重量１層.Visible = False
        ElseIf SharedState.Kaidate = 1 Then   '2015/07/13
            Label２層名.Visible = True
            Label１層名.Visible = False
            Label重量２層.Visible = True
            Label重量１層.Visible = False
            Label３階壁名.Text = Messages.nop
            Label２階壁名.Text = Messages.noo
            Label２階壁名.Visible = True      '2015/07/13
            Label２階壁名2.Visible = True     '2015/07/13
            Label１階壁名.Visible = False
            Label１階壁名2.Visible = False
            Label補正２層.Visible = True      '2015/07/13
            Label補正１層.Visible = False
            Text補正重量２層.Visible = True   '2015/07/13
            Text補正重量１層.Visible = False
        ElseIf SharedState.Kaidate = 2 Then 'R3.4.12 
            Label２層名.Visible = True
            Label１層名.Visible = True
            Label重量２層.Visible = True
            Label重量１層.Visible = True
            Label３階壁名.Text = Messages.noq
            Label２階壁名.Text = Messages.nop
            Label１階壁名.Text = Messages.noo
            Label２階壁名.Visible = True
            Label２階壁名2.Visible = True
            Label１階壁名.Visible = True
            Label１階壁名2.Visible = True
            Label補正２層.Visible = True
            Label補正１層.Visible = True
            Text補正重量２層.Visible = True
            Text補正重量１層.Visible = True

        End If

        '重量データ表示
        TabControl1.Enabled = False
        ' TabControl1 stays disabled until ApplyCorrectedWeights re-enables it, so the tabs cannot
        ' be used while the panel is shown.
        Panel簡易重量算定.Visible = True
        Panel簡易重量算定.Top = TabControl1.Top + 50
        ' The panel sits 50 pixels below the tab control's top and is centred horizontally, with
        ' Int dropping the fraction. For example, Left 10, Width 801 and a panel width of 400 give
        ' 10 + 200.5, so 210.
        Panel簡易重量算定.Left = Int(TabControl1.Left + (TabControl1.Width - Panel簡易重量算定.Width) / 2)

        '仕様を改正分に変える
        If SharedState.YaneSyurui = 0 Then
            ' When the spec label already shows the text for the current YaneSyurui, control falls
            ' through to the story-name check. A changed roof type rewrites the label and jumps to
            ' ApplyLabels, and a YaneSyurui outside 0 to 2 always jumps there.
            If Label建物の仕様.Text = Messages.jde Then

            Else
                Label建物の仕様.Text = Messages.jde
                GoTo ApplyLabels
            End If

        ElseIf SharedState.YaneSyurui = 1 Then
            If Label建物の仕様.Text = Messages.jdf Then

            Else
                Label建物の仕様.Text = Messages.jdf
                GoTo ApplyLabels
            End If
        ElseIf SharedState.YaneSyurui = 2 Then
            If Label建物の仕様.Text = Messages.jdg Then

            Else
                Label建物の仕様.Text = Messages.jdg
                GoTo ApplyLabels
            End If
        Else
            GoTo ApplyLabels
        End If

        ' If both the spec label and Label３層名 already match the current settings, the panel opens
        ' with its previous corrected-weight entries kept. Any mismatch, including a Kaidate
        ' outside 0 to 2, reaches ApplyLabels, which clears them.
        If SharedState.Kaidate = 0 Then
            If Label３層名.Text = Messages.jhq Then
                Exit Sub
            End If
        ElseIf SharedState.Kaidate = 1 Then
            If Label３層名.Text = Messages.jhp Then
                Exit Sub
            End If
        ElseIf SharedState.Kaidate = 2 Then
            If Label３層名.Text = Messages.jho Then
                Exit Sub
            End If
        End If

ApplyLabels:
        ' From here the panel is rebuilt: snow visibility is evaluated again, and the
        ' corrected-weight labels and text boxes for the chosen Kaidate are cleared.
        If SharedState.TasetuTiku = 2 And Val(Text最深積雪量.Text) > 0 Then
            Label積雪名.Visible = True
            Label補正積雪.Visible = True
        Else
            Label積雪名.Visible = False
            Label補正積雪.Visible = False
            Label補正積雪.Text = ""

        End If

        If SharedState.Kaidate = 0 Then
            ' Label３層名 receives the same message that the early-exit check compares against for
            ' this Kaidate, which is what lets the next open skip this rebuild.
            Label３層名.Text = Messages.jhq
            Label２層名.Visible = False
            Label１層名.Visible = False
            Label重量２層.Visible = False
            Label重量１層.Visible = False
            Label３階壁名.Text = Messages.noo
            Label２階壁名.Visible = False
            Label２階壁名2.Visible = False
            Label１階壁名.Visible = False
            Label１階壁名2.Visible = False

            Label補正積雪.Text = ""
            Label補正３層.Text = ""
            Label補正２層.Text = ""
            Label補正１層.Text = ""

            Label補正２層.Visible = False
            Label補正１層.Visible = False
            Text補正重量３層.Text = ""
            Text補正重量２層.Text = ""
            Text補正重量１層.Text = ""
            Text補正重量２層.Visible = False
            Text補正重量１層.Visible = False
            ' The reference weight text for each row depends on the roof type. nog, iox and noh
            ' are also the texts ApplyCorrectedWeights writes back when a roof entry is not above
            ' its base.
            If SharedState.YaneSyurui = 0 Then
                Label重量３層.Text = Messages.nog
            ElseIf SharedState.YaneSyurui = 1 Then
                Label重量３層.Text = Messages.iox
            ElseIf SharedState.YaneSyurui = 2 Then
                Label重量３層.Text = Messages.noh
            End If

        ElseIf SharedState.Kaidate = 1 Then   '2015/07/13
            Label３層名.Text = Messages.jhp
            Label２層名.Text = Messages.jhq
            Label２層名.Visible = True
            Label１層名.Visible = False
            Label重量２層.Visible = True
            Label重量１層.Visible = False
            Label３階壁名.Text = Messages.nop
            Label２階壁名.Text = Messages.noo
            Label２階壁名.Visible = True      '2015/07/13
            Label２階壁名2.Visible = True     '2015/07/13
            Label１階壁名.Visible = False
            Label１階壁名2.Visible = False

            Label補正積雪.Text = ""
            Label補正３層.Text = ""
            Label補正２層.Text = ""
            Label補正１層.Text = ""

            Label補正２層.Visible = True      '2015/07/13
            Label補正１層.Visible = False
            Text補正重量３層.Text = ""
            Text補正重量２層.Text = ""
            Text補正重量１層.Text = ""
            Text補正重量２層.Visible = True   '2015/07/13
            Text補正重量１層.Visible = False
            If SharedState.YaneSyurui = 0 Then
                Label重量３層.Text = Messages.nog
                Label重量２層.Text = Messages.noi
            ElseIf SharedState.YaneSyurui = 1 Then
                Label重量３層.Text = Messages.iox
                Label重量２層.Text = Messages.noj
            ElseIf SharedState.YaneSyurui = 2 Then
                Label重量３層.Text = Messages.noh
                Label重量２層.Text = Messages.nok
            End If
        ElseIf SharedState.Kaidate = 2 Then 'R3.4.12 
            Label３層名.Text = Messages.jho
            Label２層名.Text = Messages.jhp
            Label１層名.Text = Messages.jhq
            Label２層名.Visible = True
            Label１層名.Visible = True
            Label重量２層.Visible = True
            Label重量１層.Visible = True
            Label３階壁名.Text = Messages.noq
            Label２階壁名.Text = Messages.nop
            Label１階壁名.Text = Messages.noo
            Label２階壁名.Visible = True
            Label２階壁名2.Visible = True
            Label１階壁名.Visible = True
            Label１階壁名2.Visible = True

            Label補正積雪.Text = ""
            Label補正３層.Text = ""
            Label補正２層.Text = ""
            Label補正１層.Text = ""

            Label補正２層.Visible = True
            Label補正１層.Visible = True
            Text補正重量３層.Text = ""
            Text補正重量２層.Text = ""
            Text補正重量１層.Text = ""
            Text補正重量２層.Visible = True
            Text補正重量１層.Visible = True

            ' With three rows, rows 2 and 1 show the same floor message, because each roof type
            ' has a single floor base value.
            If SharedState.YaneSyurui = 0 Then
                Label重量３層.Text = Messages.nog
                Label重量２層.Text = Messages.noi
                Label重量１層.Text = Messages.noi
            ElseIf SharedState.YaneSyurui = 1 Then
                Label重量３層.Text = Messages.iox
                Label重量２層.Text = Messages.noj
                Label重量１層.Text = Messages.noj
            ElseIf SharedState.YaneSyurui = 2 Then
                Label重量３層.Text = Messages.noh
                Label重量２層.Text = Messages.nok
                Label重量１層.Text = Messages.nok
            End If

        End If

    End Sub


    ''' <summary>
    ''' The panel is hidden and TabControl1 re-enabled before the entries are read. The shared loads
    ''' change only when Kaidate and YaneSyurui are each 0 to 2.
    ''' </summary>
    Private Sub ApplyCorrectedWeights(sender As System.Object, e As System.EventArgs) Handles Button簡易補正設定戻る.Click
        TabControl1.Enabled = True
        Panel簡易重量算定.Visible = False

        If SharedState.Kaidate = 0 Then

            ' An entry is accepted only if it is strictly above the base value. An equal, lower,
            ' blank or non-numeric entry stores the base and rewrites the box with the row's
            ' reference text. For example, with YaneSyurui 0 an entry of 1.2 stores 1.43, while
            ' 1.5 stores 1.5. With Kaidate 0 the floor loads are left unchanged.
            If SharedState.YaneSyurui = 0 Then
                If Val(Text補正重量３層.Text) > 1.43 Then
                    SharedState.YaneJuryo = Val(Text補正重量３層.Text)
                Else
                    SharedState.YaneJuryo = 1.43
                    Text補正重量３層.Text = Messages.nog
                End If

            ElseIf SharedState.YaneSyurui = 1 Then
                If Val(Text補正重量３層.Text) > 2 Then
                    SharedState.YaneJuryo = Val(Text補正重量３層.Text)
                Else
                    SharedState.YaneJuryo = 2
                    Text補正重量３層.Text = Messages.iox
                End If

            ElseIf SharedState.YaneSyurui = 2 Then
                If Val(Text補正重量３層.Text) > 3.23 Then
                    SharedState.YaneJuryo = Val(Text補正重量３層.Text)
                Else
                    SharedState.YaneJuryo = 3.23
                    Text補正重量３層.Text = Messages.noh
                End If
            End If

        ElseIf SharedState.Kaidate = 1 Then  '2015/07/13
            If SharedState.YaneSyurui = 0 Then
                If Val(Text補正重量３層.Text) > 1.43 Then
                    SharedState.YaneJuryo = Val(Text補正重量３層.Text)
                Else
                    SharedState.YaneJuryo = 1.43
                    Text補正重量３層.Text = Messages.nog
                End If
                ' With two rows, the single second-row entry feeds both FloorLoad and FloorLoad2.
                ' For example, 2.5 against the base of 2.16 sets both to 2.5.
                If Val(Text補正重量２層.Text) > 2.16 Then
                    SharedState.FloorLoad = Val(Text補正重量２層.Text)
                    SharedState.FloorLoad2 = Val(Text補正重量２層.Text)
                Else
                    SharedState.FloorLoad = 2.16
                    SharedState.FloorLoad2 = 2.16
                    Text補正重量２層.Text = Messages.noi
                End If

            ElseIf SharedState.YaneSyurui = 1 Then
                If Val(Text補正重量３層.Text) > 2 Then
                    SharedState.YaneJuryo = Val(Text補正重量３層.Text)
                Else
                    SharedState.YaneJuryo = 2
                    Text補正重量３層.Text = Messages.iox
                End If
                If Val(Text補正重量２層.Text) > 2.61 Then
                    SharedState.FloorLoad = Val(Text補正重量２層.Text)
                    SharedState.FloorLoad2 = Val(Text補正重量２層.Text)
                Else
                    SharedState.FloorLoad = 2.61
                    SharedState.FloorLoad2 = 2.61
                    Text補正重量２層.Text = Messages.noj
                End If

            ElseIf SharedState.YaneSyurui = 2 Then
                If Val(Text補正重量３層.Text) > 3.23 Then
                    SharedState.YaneJuryo = Val(Text補正重量３層.Text)
                Else
                    SharedState.YaneJuryo = 3.23
                    Text補正重量３層.Text = Messages.noh
                End If

                If Val(Text補正重量２層.Text) > 2.86 Then
                    SharedState.FloorLoad = Val(Text補正重量２層.Text)
                    SharedState.FloorLoad2 = Val(Text補正重量２層.Text)
                Else
                    SharedState.FloorLoad = 2.86
                    SharedState.FloorLoad2 = 2.86
                    Text補正重量２層.Text = Messages.nok
                End If
            End If

        ElseIf SharedState.Kaidate = 2 Then 'R3.4.12
            If SharedState.YaneSyurui = 0 Then

                If Val(Text補正重量３層.Text) > 1.43 Then
                    SharedState.YaneJuryo = Val(Text補正重量３層.Text)
                Else
                    SharedState.YaneJuryo = 1.43
                    Text補正重量３層.Text = Messages.nog
                End If
                ' With three rows, the second-row entry goes to FloorLoad and the first-row entry
                ' to FloorLoad2, each checked against the same base on its own. For YaneSyurui 0,
                ' entries of 2.0 and 3.0 give 2.16 and 3.0.
                If Val(Text補正重量２層.Text) > 2.16 Then
                    SharedState.FloorLoad = Val(Text補正重量２層.Text)
                Else
                    SharedState.FloorLoad = 2.16
                    Text補正重量２層.Text = Messages.noi
                End If
                If Val(Text補正重量１層.Text) > 2.16 Then
                    SharedState.FloorLoad2 = Val(Text補正重量１層.Text)
                Else
                    SharedState.FloorLoad2 = 2.16
                    Text補正重量１層.Text = Messages.noi
                End If

            ElseIf SharedState.YaneSyurui = 1 Then

                If Val(Text補正重量３層.Text) > 2 Then
                    SharedState.YaneJuryo = Val(Text補正重量３層.Text)
                Else
                    SharedState.YaneJuryo = 2
                    Text補正重量３層.Text = Messages.iox
                End If
                If Val(Text補正重量２層.Text) > 2.61 Then
                    SharedState.FloorLoad = Val(Text補正重量２層.Text)
                Else
                    SharedState.FloorLoad = 2.61
                    Text補正重量２層.Text = Messages.noj
                End If
                If Val(Text補正重量１層.Text) > 2.61 Then
                    SharedState.FloorLoad2 = Val(Text補正重量１層.Text)
                Else
                    SharedState.FloorLoad2 = 2.61
                    Text補正重量１層.Text = Messages.noj
                End If

            ElseIf SharedState.YaneSyurui = 2 Then

                ' Roof type 2 has the highest bases, 3.23 for the roof and 2.86 for each floor. A
                ' roof entry of 3.0 is replaced by 3.23, and the box then shows noh.
                If Val(Text補正重量３層.Text) > 3.23 Then
                    SharedState.YaneJuryo = Val(Text補正重量３層.Text)
                Else
                    SharedState.YaneJuryo = 3.23
                    Text補正重量３層.Text = Messages.noh
                End If
                If Val(Text補正重量２層.Text) > 2.86 Then
                    SharedState.FloorLoad = Val(Text補正重量２層.Text)
                Else
                    SharedState.FloorLoad = 2.86
                    Text補正重量２層.Text = Messages.nok
                End If
                If Val(Text補正重量１層.Text) > 2.86 Then
                    SharedState.FloorLoad2 = Val(Text補正重量１層.Text)
                Else
                    SharedState.FloorLoad2 = 2.86
                    Text補正重量１層.Text = Messages.nok
                End If
            End If
        End If

    End Sub

#End Region

End Class
End Namespace
