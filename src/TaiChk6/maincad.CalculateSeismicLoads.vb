' Runs when the required-wall button is clicked: it checks the seismic coefficients and building
' heights, sums each level's seismic weight from the weight boxes into display labels, and from
' those derives the period T, the factor Rt and each level's α, A, C and shear Q.
' SharedState.Kaidate picks one-, two- or three-level handling at every stage, and
' SharedState.Def建物高さ receives the three heights. Labels serve as working storage: each stage
' writes a formatted value and later stages read it back with Val, so any rounding in the format
' strings carries forward. Once Q is set it calls CalculateFloorLoads and
' ComputeSeismicJudgements, copies C into the RequiredFloor*C boxes, and reruns five dependent
' routines when the top level's Q differs from a nonzero earlier value.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits Form

    '2013/08/05
    Private Sub CalculateSeismicLoads(
                ByVal sender As Object,
                ByVal e As EventArgs) _
                Handles Button必要壁量計算.Click

        ' All working values are Single while Val returns Double, so each assignment narrows. The
        ' three sums are cumulative weights: ΣR層Ｗ is the top level alone, Σ３層Ｗ adds the third
        ' level in the three-level case, and Σ２層Ｗ is the total down to the bottom level, or a
        ' substitute weight in the mixed-structure branches.
        Dim ΣR層Ｗ As Single = 0 '0.0
        Dim Σ３層Ｗ As Single = 0 '0.0
        Dim Σ２層Ｗ As Single = 0 '0.0
        ' α is a level's cumulative weight over the bottom total, or a fixed value in the
        ' mixed-structure branches; α２層 is set to 1 wherever it is assigned.
        Dim α層 As Single = 0 '0.0
        Dim α３層 As Single = 0 '0.0
        Dim α２層 As Single = 0 '0.0
        ' Ａ and Ｃ hold the distribution factor and shear coefficient per level; the 層, ３層 and ２層
        ' suffixes match the label names they are written to.
        Dim Ａ層 As Single = 0 '0.0
        Dim Ａ３層 As Single = 0 '0.0
        Dim Ａ２層 As Single = 0 '0.0
        Dim Ｃ層 As Single = 0 '0.0
        Dim Ｃ３層 As Single = 0 '0.0
        Dim Ｃ２層 As Single = 0 '0.0
        ' These three hold the shear Q for the top level, the third level and the bottom level,
        ' written to LabelＱR層, ShearQ3FloorLabel and LabelＱ2層.
        Dim 精密必要壁量計算 As Single = 0 '0.0
        Dim 三層必要壁量割増 As Single = 0 '0.0
        Dim R層必要壁量割増 As Single = 0 '0.0
        Dim 固有周期Ｔ As Single = 0 '0.0
        Dim 振動特性係数Ｒｔ As Single = 0 '0.0
        Dim 建物地震地域係数 As Single = 0 '0.0
        Dim 標準せん断力係数 As Single = 0 '0.0
        Dim 調整係数 As Single = 0 '0.0
        Dim 軟弱地盤割増 As Single = 0 '0.0
        ' W層 is reused, first as the entered height h during the height check and then as the
        ' running weight sum for each level.
        Dim W層 As Single = 0 '0.0
        Dim Hcp As Single = 0 '0.0
        ' Used as a 0/1 flag that decides whether the dependent routines rerun at the end.
        Dim 検討階 As Single = 0 '0.0

        '地震地域係数
        If Val(Text標準せん断力係数.Text) = 0 Then
            ' Val yields 0 for blank or non-numeric text, so an empty box, 0 or letters all stop
            ' the run here, before any label is cleared or computed.
            MessageBox.Show(Messages.ShearCoefficientRequiredMessage(), _
                            Messages.WarningTitle(), _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Warning, _
                            MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        ' Each of these three coefficients multiplies into every C, so a zero would make every Q
        ' zero; that is why each is required.
        If Val(Text調整係数.Text) = 0 Then
            MessageBox.Show(Messages.AdjustmentFactorRequiredMessage(), _
                            Messages.WarningTitle(), _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Warning, _
                            MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        If Val(Text建物地震地域係数.Text) = 0 Then
            MessageBox.Show(Messages.ZoneFactorRequiredMessage(), _
                            Messages.WarningTitle(), _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Warning, _
                            MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        '建物最高高さは必須項目
        If Val(Text建物高h.Text) = 0 And _
           Val(Text建物最高高.Text) = 0 And _
           Val(Text建物軒高.Text) = 0 Then
            ' Reached only when h, the maximum height and the eaves height are all zero or blank;
            ' T is proportional to h, so at least one of them is required.
            MessageBox.Show(Messages.BuildingHeightRequiredMessage(), _
                            Messages.WarningTitle(), _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Warning, _
                            MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        '計算平均高(最高高と軒高が入力されていた場合の処理)
        If Val(Text建物高h.Text) = 0 And _
            ((Val(Text建物最高高.Text) > 0 And _
              Val(Text建物軒高.Text) = 0) Or _
             (Val(Text建物最高高.Text) = 0 And _
              Val(Text建物軒高.Text) > 0)) Then
            ' h is blank and only one of the maximum and eaves heights is given, so no average can
            ' be formed and the run stops.
            MessageBox.Show(Messages.HeightPairRequiredMessage(), _
                            Messages.WarningTitle(), _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Warning, _
                            MessageBoxDefaultButton.Button1)
            Exit Sub
        ElseIf Val(Text建物高h.Text) > 0 And _
               Val(Text建物最高高.Text) = 0 Or _
               Val(Text建物軒高.Text) = 0 Then
            ' Given the earlier exits, this notice appears exactly when h is set and at least one
            ' of the maximum and eaves heights is blank. It only informs; the run continues with
            ' the entered h.
            MessageBox.Show(Messages.HeightInputNoticeMessage(), _
                            Messages.InformationTitle(), _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Information, _
                            MessageBoxDefaultButton.Button1)
        ElseIf Val(Text建物最高高.Text) > 0 And _
               Val(Text建物軒高.Text) > 0 Then
            '計算平均軒高
            Hcp = Fix((Val(Text建物最高高.Text) +
                        Val(Text建物軒高.Text)) *
                            100 / 2 + 0.9) / 100
            ' Hcp is the mean of the maximum and eaves heights, rounded up at the hundredths. For
            ' example, 8.5 and 6.23 give 14.73 × 100 / 2 = 736.5, plus 0.9 is 737.4, Fix gives
            ' 737, so 7.37. Adding 0.9 before Fix rounds up only when the dropped fraction is at
            ' least 0.1.
            If Val(Text建物高h.Text) > 0 Then
                W層 = Val(Text建物高h.Text)
                ' An entered h that differs from Hcp is kept unless the user answers Yes. When h
                ' is blank, the Else branch writes Hcp without asking.
                If W層 <> Hcp Then
                    If MessageBox.Show(Messages.AverageHeightConfirmMessage(), _
                                       Messages.ConfirmTitle(), _
                                       MessageBoxButtons.YesNo, _
                                       MessageBoxIcon.Question, _
                                       MessageBoxDefaultButton.Button1) = _
                                            Windows.Forms.DialogResult.Yes Then
                        Text建物高h.Text = _
                            Format(Hcp, Messages.CoefficientFormat())
                    End If
                End If
            Else
                Text建物高h.Text = _
                    Format(Hcp, Messages.CoefficientFormat())
            End If
        End If
        ' The heights are read back from the boxes, so SharedState gets h after any replacement by
        ' Hcp above.
        SharedState.Def建物高さ(0) = Val(Text建物高h.Text)
        SharedState.Def建物高さ(1) = Val(Text建物最高高.Text)
        SharedState.Def建物高さ(2) = Val(Text建物軒高.Text)

        ' The boxes are rewritten from the stored values in the coefficient format; a zero maximum
        ' or eaves height becomes blank rather than a formatted zero.
        Text建物高h.Text = Format(SharedState.Def建物高さ(0), Messages.CoefficientFormat())
        If Val(Text建物最高高.Text) > 0 Then
            Text建物最高高.Text = Format(SharedState.Def建物高さ(1), Messages.CoefficientFormat())
        Else
            Text建物最高高.Text = ""
        End If

        If Val(Text建物軒高.Text) > 0 Then
            Text建物軒高.Text = Format(SharedState.Def建物高さ(2), Messages.CoefficientFormat())
        Else
            Text建物軒高.Text = ""
        End If

        '軽微なミスを防止
        '混構造住宅高Ｈbre入力確認
        If Check非木造割増1.Checked = True Then
            ' With the non-wood option on, the mixed-structure height value must lie in the range
            ' greater than 0 up to 1. It later scales the period factor 0.02 + 0.01 × value, which
            ' gives a factor above 0.02 and at most 0.03.
            If Val(Text混構造住宅高.Text) = 0 Then
                MessageBox.Show(Messages.MixedHeightRequiredMessage(), _
                                Messages.WarningTitle(), _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Warning, _
                                MessageBoxDefaultButton.Button1)
                Exit Sub
            ElseIf Val(Text混構造住宅高.Text) > 1 Then
                MessageBox.Show(Messages.MixedHeightRangeMessage(), _
                                Messages.WarningTitle(), _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Warning, _
                                MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
        End If

        '軽微なミスを防止
        If Val(Text建物地震地域係数.Text) > 1 Then
            ' The colour only flags a zone factor above 1 (red), below 1 (blue) or equal to 1
            ' (black); the value itself is used unchanged.
            Text建物地震地域係数.ForeColor = Color.Red
            Label437.ForeColor = Color.Red
        ElseIf Val(Text建物地震地域係数.Text) < 1 Then
            Text建物地震地域係数.ForeColor = Color.Blue
            Label437.ForeColor = Color.Blue
        Else
            Text建物地震地域係数.ForeColor = Color.Black
            Label437.ForeColor = Color.Black
        End If

        ' Toolbars are only ever enabled here, never disabled. Kaidate 0 enables floor 1 only, 1
        ' adds floor 2, and any other value also enables floor 3.
        ToolStrip１階.Enabled = True

        If SharedState.Kaidate = 0 Then
            GoTo IkinaiPass1
        End If
        ToolStrip２階.Enabled = True

        If SharedState.Kaidate = 1 Then
            GoTo IkinaiPass1
        End If
        ToolStrip３階.Enabled = True

IkinaiPass1:
        ' Every weight and sum label is cleared first, because each part below is written only
        ' when its input is positive. A skipped part then reads back as Val of an empty label,
        ' which is 0, rather than a stale value from an earlier click.
        Label固有周期.Text = ""
        'R層
        Label屋根重量R層.Text = ""
        Label太陽Ｐ重量R層.Text = ""
        Label小屋裏重量R層.Text = ""
        Label外壁重量R層.Text = ""
        Label外壁重量R層軒上.Text = ""
        Label内壁重量R層.Text = ""
        Label小計重量R層.Text = ""
        LabelΣＷR層.Text = ""
        '3層
        Label屋根重量3層.Text = ""
        Label太陽Ｐ重量3層.Text = ""
        Label小屋裏重量3層.Text = ""
        Label床重量3層.Text = ""
        Labelバル重量3層.Text = ""
        Label上外壁重量3層.Text = ""
        Label上内壁重量3層.Text = ""
        Label下外壁重量3層.Text = ""
        Label下外壁重量3層軒上.Text = ""
        Label下内壁重量3層.Text = ""
        Label小計重量3層.Text = ""
        LabelΣＷ3層.Text = ""

        '2層
        Label屋根重量2層.Text = ""
        Label太陽Ｐ重量2層.Text = ""
        Label小屋裏重量2層.Text = ""
        Label床重量2層.Text = ""
        Labelバル重量2層.Text = ""
        Label上外壁重量2層.Text = ""
        Label上内壁重量2層.Text = ""
        Label下外壁重量2層.Text = ""
        Label下外壁重量2層軒上.Text = ""
        Label下内壁重量2層.Text = ""
        Label小計重量2層.Text = ""
        LabelΣＷ2層.Text = ""

        'R層
        W層 = 0 '0.0

        ' Each part is formatted into its label and W層 sums the labels, not the text boxes, so the
        ' subtotal is built from the formatted values. An input of zero or less leaves its label
        ' blank, so it adds 0.
        If Val(Text屋根地震時重量1.Text) > 0 Then
            Label屋根重量R層.Text = _
                Format(Val(Text屋根地震時重量1.Text), Messages.WeightFormat())
        End If
        W層 = Val(Label屋根重量R層.Text)
        '追加分 Ｒ層
        If Val(Text太陽Ｐ重量1.Text) > 0 Then
            Label太陽Ｐ重量R層.Text = _
                Format(Val(Text太陽Ｐ重量1.Text), Messages.WeightFormat())
        End If
        W層 = W層 + Val(Label太陽Ｐ重量R層.Text)


        If Val(Text小屋裏地震時重量1.Text) > 0 Then
            Label小屋裏重量R層.Text = _
                Format(Val(Text小屋裏地震時重量1.Text), Messages.WeightFormat())
        End If
        W層 = W層 + Val(Label小屋裏重量R層.Text)

        ' Wall weights are halved and rounded up at the hundredths. For example, 12.345 gives
        ' 617.25, plus 0.9 is 618.15, Fix gives 618, so 6.18.
        If Val(Text外壁重量1.Text) > 0 Then
            '12/17小数点第2位を切り上げた値を格納する
            Label外壁重量R層.Text = _
            Format(Fix(Val(Text外壁重量1.Text) *
                            100 / 2 + 0.9) / 100, Messages.WeightFormat())
        End If
        W層 = W層 + Val(Label外壁重量R層.Text)

        ' The eaves-wall value is copied as entered, without halving.
        If Val(Text軒上壁面積12.Text) > 0 Then
            Label外壁重量R層軒上.Text = _
                Format(Val(Text軒上壁面積12.Text), Messages.WeightFormat())
        End If
        W層 = W層 + Val(Label外壁重量R層軒上.Text)

        If Val(Text内壁重量1.Text) > 0 Then
            '12/17小数点第2位を切り上げた値を格納する
            Label内壁重量R層.Text = _
            Format(Fix(Val(Text内壁重量1.Text) *
                                100 / 2 + 0.9) / 100, Messages.WeightFormat())
        End If
        W層 = W層 + Val(Label内壁重量R層.Text)

        '小計重量Ｒ層
        Label小計重量R層.Text = Format(W層, Messages.WeightFormat())

        '2層
        If SharedState.Kaidate = 1 Then

            ' Two levels: the bottom level's 2層 labels take the second roof, solar and attic
            ' inputs, the first floor and balcony inputs, half of the first wall inputs and half
            ' of the second wall inputs, plus the eaves-wall value 22.
            W層 = 0 '0.0

            If Val(Text屋根地震時重量2.Text) > 0 Then
                Label屋根重量2層.Text = _
                    Format(Val(Text屋根地震時重量2.Text), Messages.WeightFormat())
            End If
            W層 = Val(Label屋根重量2層.Text)
            '追加分
            If Val(Text太陽Ｐ重量2.Text) > 0 Then
                Label太陽Ｐ重量2層.Text = _
                    Format(Val(Text太陽Ｐ重量2.Text), Messages.WeightFormat())
            End If
            W層 = W層 + Val(Label太陽Ｐ重量2層.Text)

            If Val(Text小屋裏地震時重量2.Text) > 0 Then
                Label小屋裏重量2層.Text = _
                    Format(Val(Text小屋裏地震時重量2.Text), Messages.WeightFormat())
            End If
            W層 = W層 + Val(Label小屋裏重量2層.Text)


            ' Floor and balcony weights appear only on lower levels; the top level's sum has none.
            If Val(Text床地震時重量1.Text) > 0 Then
                Label床重量2層.Text = _
                    Format(Val(Text床地震時重量1.Text), Messages.WeightFormat())
            End If
            W層 = W層 + Val(Label床重量2層.Text)

            If Val(Textバル地震時重量1.Text) > 0 Then
                Labelバル重量2層.Text = _
                    Format(Val(Textバル地震時重量1.Text), Messages.WeightFormat())
            End If
            W層 = W層 + Val(Labelバル重量2層.Text)

            If Val(Text外壁重量1.Text) > 0 Then
                '12/17小数点第2位を切り上げた値を格納する
                Label上外壁重量2層.Text = _
                Format(Fix(Val(Text外壁重量1.Text) *
                                    100 / 2 + 0.9) / 100, Messages.WeightFormat())
            End If
            ' The sum reads Label外壁重量R層 rather than Label上外壁重量2層, and likewise for the interior
            ' wall below. Both labels were formatted from the same Text外壁重量1 or Text内壁重量1
            ' expression under the same condition, so the total is unchanged.
            W層 = W層 + Val(Label外壁重量R層.Text)

            If Val(Text内壁重量1.Text) > 0 Then
                '12/17小数点第2位を切り上げた値を格納する
                Label上内壁重量2層.Text = _
                Format(Fix(Val(Text内壁重量1.Text) *
                                     100 / 2 + 0.9) / 100, Messages.WeightFormat())
            End If
            W層 = W層 + Val(Label内壁重量R層.Text)

            If Val(Text外壁重量2.Text) > 0 Then
                '12/17小数点第2位を切り上げた値を格納する
                Label下外壁重量2層.Text = _
                Format(Fix(Val(Text外壁重量2.Text) *
                                    100 / 2 + 0.9) / 100, Messages.WeightFormat())
            End If
            W層 = W層 + Val(Label下外壁重量2層.Text)

            If Val(Text軒上壁面積22.Text) > 0 Then
                Label下外壁重量2層軒上.Text = _
                    Format(Val(Text軒上壁面積22.Text), Messages.WeightFormat())
            End If
            W層 = W層 + Val(Label下外壁重量2層軒上.Text)

            If Val(Text内壁重量2.Text) > 0 Then
                '12/17小数点第2位を切り上げた値を格納する
                Label下内壁重量2層.Text = _
                Format(Fix(Val(Text内壁重量2.Text) *
                                    100 / 2 + 0.9) / 100, Messages.WeightFormat())
            End If
            W層 = W層 + Val(Label下内壁重量2層.Text)
            '小計重量２層
            Label小計重量2層.Text = Format(W層, Messages.WeightFormat())

            '3層
        ElseIf SharedState.Kaidate = 2 Then

            ' Three levels: the 3層 labels take the same inputs the 2層 labels take in the two-level
            ' case. The 2層 labels then move one input set down: roof, solar and attic 3, floor and
            ' balcony 2, walls 2 and 3, and eaves-wall value 32.
            W層 = 0 '0.0

            If Val(Text屋根地震時重量2.Text) > 0 Then
                Label屋根重量3層.Text = _
                    Format(Val(Text屋根地震時重量2.Text), Messages.WeightFormat())
            End If
            W層 = Val(Label屋根重量3層.Text)

            If Val(Text太陽Ｐ重量2.Text) > 0 Then
                Label太陽Ｐ重量3層.Text = _
                    Format(Val(Text太陽Ｐ重量2.Text), Messages.WeightFormat())
            End If
            W層 = W層 + Val(Label太陽Ｐ重量3層.Text)

            If Val(Text小屋裏地震時重量2.Text) > 0 Then
                Label小屋裏重量3層.Text = _
                    Format(Val(Text小屋裏地震時重量2.Text), Messages.WeightFormat())
            End If
            W層 = W層 + Val(Label小屋裏重量3層.Text)

            If Val(Text床地震時重量1.Text) > 0 Then
                Label床重量3層.Text = _
                    Format(Val(Text床地震時重量1.Text), Messages.WeightFormat())
            End If
            W層 = W層 + Val(Label床重量3層.Text)


            If Val(Textバル地震時重量1.Text) > 0 Then
                Labelバル重量3層.Text = _
                    Format(Val(Textバル地震時重量1.Text), Messages.WeightFormat())
            End If
            W層 = W層 + Val(Labelバル重量3層.Text)

            If Val(Text外壁重量1.Text) > 0 Then
                '12/17小数点第2位を切り上げた値を格納する
                Label上外壁重量3層.Text = _
                Format(Fix(Val(Text外壁重量1.Text) *
                                    100 / 2 + 0.9) / 100, Messages.WeightFormat())
            End If
            W層 = W層 + Val(Label上外壁重量3層.Text)

            If Val(Text内壁重量1.Text) > 0 Then
                '12/17小数点第2位を切り上げた値を格納する
                Label上内壁重量3層.Text = _
                Format(Fix(Val(Text内壁重量1.Text) *
                                     100 / 2 + 0.9) / 100, Messages.WeightFormat())
            End If
            W層 = W層 + Val(Label上内壁重量3層.Text)

            If Val(Text軒上壁面積22.Text) > 0 Then
                Label下外壁重量3層軒上.Text = _
                    Format(Val(Text軒上壁面積22.Text), Messages.WeightFormat())
            End If
            W層 = W層 + Val(Label下外壁重量3層軒上.Text)

            If Val(Text外壁重量2.Text) > 0 Then
                '12/17小数点第2位を切り上げた値を格納する
                Label下外壁重量3層.Text = _
                Format(Fix(Val(Text外壁重量2.Text) *
                                    100 / 2 + 0.9) / 100, Messages.WeightFormat())
            End If
            W層 = W層 + Val(Label下外壁重量3層.Text)

            If Val(Text内壁重量2.Text) > 0 Then
                '12/17小数点第2位を切り上げた値を格納する
                Label下内壁重量3層.Text = _
                Format(Fix(Val(Text内壁重量2.Text) *
                                    100 / 2 + 0.9) / 100, Messages.WeightFormat())
            End If
            W層 = W層 + Val(Label下内壁重量3層.Text)

            Label小計重量3層.Text = Format(W層, Messages.WeightFormat())

            '2層
            W層 = 0 '0.0

            ' Bottom level of a three-level building, summed into Label小計重量2層.
            If Val(Text屋根地震時重量3.Text) > 0 Then
                Label屋根重量2層.Text = _
                    Format(Val(Text屋根地震時重量3.Text), Messages.WeightFormat())
            End If
            W層 = Val(Label屋根重量2層.Text)

            If Val(Text太陽Ｐ重量3.Text) > 0 Then
                Label太陽Ｐ重量2層.Text = _
                    Format(Val(Text太陽Ｐ重量3.Text), Messages.WeightFormat())
            End If
            W層 = W層 + Val(Label太陽Ｐ重量2層.Text)

            If Val(Text小屋裏地震時重量3.Text) > 0 Then
                Label小屋裏重量2層.Text = Format(Val(Text小屋裏地震時重量3.Text), _
                                        Messages.WeightFormat())
            End If
            W層 = W層 + Val(Label小屋裏重量2層.Text)

            If Val(Text床地震時重量2.Text) > 0 Then
                Label床重量2層.Text = Format(Val(Text床地震時重量2.Text), _
                                       Messages.WeightFormat())
            End If
            W層 = W層 + Val(Label床重量2層.Text)

            If Val(Textバル地震時重量2.Text) > 0 Then
                Labelバル重量2層.Text = Format(Val(Textバル地震時重量2.Text), _
                                        Messages.WeightFormat())
            End If
            W層 = W層 + Val(Labelバル重量2層.Text)

            If Val(Text外壁重量2.Text) > 0 Then
                Label上外壁重量2層.Text = _
                    Format(Fix(Val(Text外壁重量2.Text) * 100 / 2 + 0.9) / 100, _
                            Messages.WeightFormat())
            End If
            W層 = W層 + Val(Label上外壁重量2層.Text)

            If Val(Text内壁重量2.Text) > 0 Then
                Label上内壁重量2層.Text = Format(Fix(Val(Text内壁重量2.Text) * 100 / 2 + 0.9) / 100, Messages.WeightFormat())
            End If
            W層 = W層 + Val(Label上内壁重量2層.Text)

            If Val(Text軒上壁面積32.Text) > 0 Then
                Label下外壁重量2層軒上.Text = Format(Val(Text軒上壁面積32.Text), Messages.WeightFormat())
            End If
            W層 = W層 + Val(Label下外壁重量2層軒上.Text)

            If Val(Text外壁重量3.Text) > 0 Then
                Label下外壁重量2層.Text = Format(Fix(Val(Text外壁重量3.Text) * 100 / 2 + 0.9) / 100, Messages.WeightFormat())
            End If
            W層 = W層 + Val(Label下外壁重量2層.Text)

            If Val(Text内壁重量3.Text) > 0 Then
                Label下内壁重量2層.Text = Format(Fix(Val(Text内壁重量3.Text) * 100 / 2 + 0.9) / 100, Messages.WeightFormat())
            End If
            W層 = W層 + Val(Label下内壁重量2層.Text)
            Label小計重量2層.Text = Format(W層, Messages.WeightFormat())
        End If

        'Ｒ層建物重量・２階建物重量の表示が完了しているか調べ完了
        'していないとき各種必要壁量を求めない

        If SharedState.Kaidate = 0 Then

            ' Single level: the run goes on only if the roof subtotal is nonzero.
            If Val(Label小計重量R層.Text) <> 0 Then
                GoTo IkinaiPass2
            End If
        ElseIf SharedState.Kaidate = 1 Then

            ' Every existing level must have a nonzero subtotal. A single zero sends control to
            ' the clearing block below, which any Kaidate value outside 0 to 2 also reaches.
            If Not (Val(Label小計重量R層.Text) = 0 Or _
                    Val(Label小計重量2層.Text) = 0) Then
                GoTo IkinaiPass2
            End If
        ElseIf SharedState.Kaidate = 2 Then

            If Not (Val(Label小計重量R層.Text) = 0 Or _
                    Val(Label小計重量3層.Text) = 0 Or _
                    Val(Label小計重量2層.Text) = 0) Then
                GoTo IkinaiPass2
            End If
        End If

        ' Reached when a subtotal is zero. The labels are cleared again so no partial subtotals
        ' stay visible, and the handler ends without computing T, C or Q.
        Label固有周期.Text = ""

        'R層
        Label屋根重量R層.Text = ""
        Label太陽Ｐ重量R層.Text = ""
        Label小屋裏重量R層.Text = ""
        Label外壁重量R層.Text = ""
        Label外壁重量R層軒上.Text = ""
        Label内壁重量R層.Text = ""
        Label小計重量R層.Text = ""
        LabelΣＷR層.Text = ""

        '3層
        Label屋根重量3層.Text = ""
        Label太陽Ｐ重量3層.Text = ""
        Label小屋裏重量3層.Text = ""
        Label床重量3層.Text = ""
        Labelバル重量3層.Text = ""
        Label上外壁重量3層.Text = ""
        Label上内壁重量3層.Text = ""
        Label下外壁重量3層.Text = ""
        Label下外壁重量3層軒上.Text = ""
        Label下内壁重量3層.Text = ""
        Label小計重量3層.Text = ""
        LabelΣＷ3層.Text = ""

        '2層
        Label屋根重量2層.Text = ""
        Label太陽Ｐ重量2層.Text = ""
        Label小屋裏重量2層.Text = ""
        Label床重量2層.Text = ""
        Labelバル重量2層.Text = ""
        Label上外壁重量2層.Text = ""
        Label上内壁重量2層.Text = ""
        Label下外壁重量2層.Text = ""
        Label下外壁重量2層軒上.Text = ""
        Label下内壁重量2層.Text = ""
        Label小計重量2層.Text = ""
        LabelΣＷ2層.Text = ""
        Exit Sub

' The three coefficients were already checked nonzero. 軟弱地盤割増 is read from Label軟弱R層; a blank
' label reads as 0 and makes every Q zero.
IkinaiPass2:

        建物地震地域係数 = Val(Text建物地震地域係数.Text)
        標準せん断力係数 = Val(Text標準せん断力係数.Text)
        調整係数 = Val(Text調整係数.Text)
        軟弱地盤割増 = Val(Label軟弱R層.Text)

        ' The boxes are rewritten in display format, while the local variables keep the values
        ' read before formatting.
        Text建物地震地域係数.Text = Format(建物地震地域係数, Messages.ZoneFactorFormat())
        Text標準せん断力係数.Text = Format(標準せん断力係数, Messages.WeightFormat())
        Text調整係数.Text = Format(調整係数, Messages.WeightFormat())

        '固有周期Ｔ
        '木造　０．０３Ｈ

        If Check非木造割増1.Checked = True Then
            '非木造を含む場合　（０．０２＋０．０１α）Ｈ
            固有周期Ｔ = _
                     Fix((0.02 + 0.01 * Val(Text混構造住宅高.Text)) *
                                      Val(Text建物高h.Text) * 1000 + 0.9) / 1000
            ' T is rounded up at the thousandths. A wooden building with h = 8 gives 0.03 × 8 ×
            ' 1000 = 240, plus 0.9 is 240.9, Fix gives 240, so T = 0.240. With the non-wood
            ' option, 0.02 + 0.01 × the mixed height value replaces 0.03.
            Label固有周期.Text = Format(固有周期Ｔ, Messages.CoefficientFormat())
        Else
            固有周期Ｔ = _
                Fix(0.03 * Val(Text建物高h.Text) * 1000 + 0.9) / 1000
            Label固有周期.Text = Format(固有周期Ｔ, Messages.CoefficientFormat())
        End If

        '振動特性係数Ｒｔ（地盤種別と固有周期Ｔの関係）

        If Radio１種地盤.Checked = True Then
            ' Rt is 1 below a corner period of 0.4, 0.6 or 0.8 for the three ground radios.
            ' Otherwise it is 1 − 0.2(T/Tc − 1)², truncated (not rounded up) to two decimals: T =
            ' 0.5 on the first ground type gives 0.9875, stored as 0.98. If no ground radio is
            ' checked, Rt stays 0 and every C becomes 0.
            If 固有周期Ｔ < 0.4 Then
                振動特性係数Ｒｔ = 1
                Label振動特性係数Rt.Text = Messages.UnitRtText()
            Else
                振動特性係数Ｒｔ = _
                    Fix((1 - 0.2 * ((固有周期Ｔ / 0.4 - 1) ^ 2)) * 100) / 100
                Label振動特性係数Rt.Text = _
                    Format(振動特性係数Ｒｔ, Messages.WeightFormat())
            End If
        ElseIf Radio２種地盤.Checked = True Then
            If 固有周期Ｔ < 0.6 Then
                振動特性係数Ｒｔ = 1
                Label振動特性係数Rt.Text = Messages.UnitRtText()
            Else
                振動特性係数Ｒｔ = _
                    Fix((1 - 0.2 * ((固有周期Ｔ / 0.6 - 1) ^ 2)) * 100) / 100
                Label振動特性係数Rt.Text = _
                    Format(振動特性係数Ｒｔ, Messages.WeightFormat())
            End If
        ElseIf Radio３種地盤.Checked = True Then
            If 固有周期Ｔ < 0.8 Then
                振動特性係数Ｒｔ = 1
                Label振動特性係数Rt.Text = Messages.UnitRtText()
            Else
                振動特性係数Ｒｔ = _
                    Fix((1 - 0.2 * ((固有周期Ｔ / 0.8 - 1) ^ 2)) * 100) / 100
                Label振動特性係数Rt.Text = _
                    Format(振動特性係数Ｒｔ, Messages.WeightFormat())
            End If
        End If

        '12/17Ｑを求める 一階　必要壁量の割増用　層重量割合

        精密必要壁量計算 = 0 '0.0
        三層必要壁量割増 = 0 '0.0
        R層必要壁量割増 = 0 '0.0

        ' Each branch below fills α, A, C and Q per level. C = zone × Rt × A × standard shear ×
        ' adjustment, rounded up at the thousandths; Q = soft-ground factor × C × cumulative
        ' weight, rounded up at the hundredths.
        If SharedState.Kaidate = 0 Then

            '単階
            SeismicWeightRoofRc2Label.Visible = False
            ' Single level: the substitute-weight labels are hidden and both group boxes go back
            ' to width 435.
            SeismicWeightRoofRcLabel.Visible = False
            SeismicWeight3StoryRc2Label.Visible = False
            SeismicWeight3StoryRcLabel.Visible = False
            SeismicWeightRoofRcLabel.Text = ""
            SeismicWeight3StoryRcLabel.Text = ""
            GroupBox94.Width = 435
            GroupBox90.Width = 435
            'Σ層Ｗ=R層
            LabelΣＷR層.Text = Label小計重量R層.Text
            ΣR層Ｗ = Val(LabelΣＷR層.Text)
            α層 = 1
            ' α and A are both 1 for a single level, so C depends only on the coefficients.
            LabelαR層.Text = Format(α層, Messages.CoefficientFormat())
            'α層＝1だから計算いらない
            Ａ層 = 1
            LabelＡR層.Text = Format(Ａ層, Messages.CoefficientFormat())
            '小数点以下第3位を切り上げ
            Ｃ層 = Fix(建物地震地域係数 * 振動特性係数Ｒｔ *
                               Ａ層 * 標準せん断力係数 * 調整係数 * 1000 + 0.9) / 1000
            LabelＣR層.Text = Format(Ｃ層, Messages.CoefficientFormat())
            '小数点以下第3位を切り上げ
            精密必要壁量計算 = Fix(軟弱地盤割増 * Ｃ層 *
                                            ΣR層Ｗ * 100 + 0.9) / 100
            ' Example: factor 1, C = 0.200 and ΣW = 52.3 give 1046, plus 0.9 is 1046.9, Fix gives
            ' 1046, so Q = 10.46.
            LabelＱR層.Text = Format(精密必要壁量計算, Messages.WeightFormat())

        ElseIf SharedState.Kaidate = 1 Then

            '2階建
            ' In a two-storey building the bottom cumulative weight is the roof subtotal plus the
            ' 2層 subtotal.
            LabelΣＷ2層.Text = _
                Format(Val(Label小計重量R層.Text) +
                        Val(Label小計重量2層.Text), Messages.WeightFormat())
            LabelΣＷR層.Text = Label小計重量R層.Text
            ' Mixed-structure case: when the top cumulative weight is under half the total, the
            ' bottom weight is replaced by twice the top weight, the top α is fixed at 0.5, and
            ' the substitute appears in SeismicWeightRoofRcLabel. Example: top 30 and total 80
            ' give 60 < 80, so Σ２層Ｗ = 60.
            If Check非木造割増1.Checked = True AndAlso
                    (Val(LabelΣＷR層.Text) * 2 < Val(LabelΣＷ2層.Text)) Then

                SeismicWeightRoofRc2Label.Text = Messages.LowerStoryWeightLabel2()
                SeismicWeightRoofRcLabel.Text = _
                    Format(Val(LabelΣＷR層.Text) * 2, Messages.WeightFormat())
                SeismicWeightRoofRc2Label.Visible = True
                SeismicWeightRoofRcLabel.Visible = True
                SeismicWeight3StoryRc2Label.Visible = False
                SeismicWeight3StoryRcLabel.Visible = False
                SeismicWeight3StoryRcLabel.Text = ""
                ' GroupBox94 is widened while the substitute-weight labels are visible and
                ' narrowed again in the other branches.
                GroupBox94.Width = 620
                GroupBox90.Width = 435

                Σ２層Ｗ = Val(SeismicWeightRoofRcLabel.Text)
                ΣR層Ｗ = Val(LabelΣＷR層.Text)

                α層 = 0.5
                α２層 = 1

                LabelαR層.Text = Format(α層, Messages.CoefficientFormat())
                Labelα2層.Text = Format(α２層, Messages.CoefficientFormat())

                '小数点以下第3位を切り上げ
                Ａ層 = Fix((1 + ((1 / Math.Sqrt(α層)) - α層) *
                            2 * 固有周期Ｔ / (1 + 3 * 固有周期Ｔ)) *
                                            1000 + 0.9) / 1000
                Ａ２層 = 1
                ' With α = 0.5 and T = 0.24: 1/√0.5 − 0.5 = 0.91421, times 0.48/1.72 = 0.27907,
                ' gives 0.25513. So 1.25513 × 1000 + 0.9 = 1256.03, Fix gives 1256, and A = 1.256.
                ' The bottom level's A is 1.
                LabelＡR層.Text = Format(Ａ層, Messages.CoefficientFormat())
                LabelＡ2層.Text = Format(Ａ２層, Messages.CoefficientFormat())
                '小数点以下第3位を切り上げ
                Ｃ層 = Fix(建物地震地域係数 * 振動特性係数Ｒｔ * Ａ層 *
                             標準せん断力係数 * 調整係数 * 1000 + 0.9) / 1000
                Ｃ２層 = Fix(建物地震地域係数 * 振動特性係数Ｒｔ * Ａ２層 *
                     標準せん断力係数 * 調整係数 * 1000 + 0.9) / 1000

                LabelＣR層.Text = Format(Ｃ層, Messages.CoefficientFormat())
                LabelＣ2層.Text = Format(Ｃ２層, Messages.CoefficientFormat())
                '小数点以下第3位を切り上げ
                精密必要壁量計算 = Fix(軟弱地盤割増 *
                    Ｃ層 * ΣR層Ｗ * 100 + 0.9) / 100
                ' The bottom Q uses the substitute weight, twice the top, instead of LabelΣＷ2層.
                R層必要壁量割増 = Fix(軟弱地盤割増 * Ｃ２層 * Σ２層Ｗ _
                                                             * 100 + 0.9) / 100

                LabelＱR層.Text = Format(精密必要壁量計算, Messages.WeightFormat())
                LabelＱ2層.Text = Format(R層必要壁量割増, Messages.WeightFormat())

            Else

                ' Ordinary two-level case: the top α is its weight over the total, rounded up at
                ' the thousandths. Top 30 and total 80 give 375, plus 0.9 is 375.9, Fix gives 375,
                ' so α = 0.375.
                SeismicWeightRoofRc2Label.Visible = False
                SeismicWeightRoofRcLabel.Visible = False
                SeismicWeight3StoryRc2Label.Visible = False
                SeismicWeight3StoryRcLabel.Visible = False
                SeismicWeightRoofRcLabel.Text = ""
                SeismicWeight3StoryRcLabel.Text = ""
                GroupBox94.Width = 435
                GroupBox90.Width = 435

                Σ２層Ｗ = Val(LabelΣＷ2層.Text)
                ΣR層Ｗ = Val(LabelΣＷR層.Text)

                α層 = Fix((ΣR層Ｗ * 1000 / Σ２層Ｗ) + 0.9) / 1000
                α２層 = 1
                LabelαR層.Text = Format(α層, Messages.CoefficientFormat())
                Labelα2層.Text = Format(α２層, Messages.CoefficientFormat())
                '小数点以下第3位を切り上げ
                Ａ層 = Fix((1 + ((1 / Math.Sqrt(α層)) - α層) *
                            2 * 固有周期Ｔ / (1 + 3 * 固有周期Ｔ)) *
                                            1000 + 0.9) / 1000
                Ａ２層 = 1
                LabelＡR層.Text = Format(Ａ層, Messages.CoefficientFormat())
                LabelＡ2層.Text = Format(Ａ２層, Messages.CoefficientFormat())
                '小数点以下第3位を切り上げ
                Ｃ層 = Fix(建物地震地域係数 * 振動特性係数Ｒｔ * Ａ層 *
                           標準せん断力係数 * 調整係数 * 1000 + 0.9) / 1000
                Ｃ２層 = Fix(建物地震地域係数 * 振動特性係数Ｒｔ * Ａ２層 *
                     標準せん断力係数 * 調整係数 * 1000 + 0.9) / 1000
                LabelＣR層.Text = Format(Ｃ層, Messages.CoefficientFormat())
                LabelＣ2層.Text = Format(Ｃ２層, Messages.CoefficientFormat())
                '小数点以下第3位を切り上げ
                精密必要壁量計算 = Fix(軟弱地盤割増 *
                     Ｃ層 * ΣR層Ｗ * 100 + 0.9) / 100
                R層必要壁量割増 = Fix(軟弱地盤割増 *
                     Ｃ２層 * Σ２層Ｗ * 100 + 0.9) / 100
                LabelＱR層.Text = Format(精密必要壁量計算, Messages.WeightFormat())
                LabelＱ2層.Text = Format(R層必要壁量割増, Messages.WeightFormat())

            End If

        ElseIf SharedState.Kaidate = 2 Then

            '12/18
            LabelΣＷR層.Text = Label小計重量R層.Text
            ' ΣＷ3層 is top plus third subtotal; ΣＷ2層 adds the bottom subtotal as well.
            LabelΣＷ3層.Text = Format(Val(Label小計重量R層.Text) +
                            Val(Label小計重量3層.Text), Messages.WeightFormat())
            LabelΣＷ2層.Text = Format(Val(Label小計重量R層.Text) +
                            Val(Label小計重量3層.Text) +
                            Val(Label小計重量2層.Text), Messages.WeightFormat())

            ' First mixed option alone: when the upper two levels weigh less than half the total,
            ' the bottom uses twice their weight, the third α is fixed at 0.5, and the top α is
            ' measured against that substitute. Otherwise control falls through to the ordinary
            ' calculation.
            If Check非木造割増1.Checked = True And
               Check非木造割増2.Checked = False Then

                If Val(LabelΣＷ3層.Text) * 2 < Val(LabelΣＷ2層.Text) Then

                    SeismicWeightRoofRc2Label.Text = Messages.LowerStoryWeightLabel3()
                    SeismicWeightRoofRcLabel.Text = Format(Val(LabelΣＷ3層.Text) * 2,
                                                 Messages.WeightFormat())
                    ' Both substitute labels show the same doubled value, and Σ２層Ｗ is read back
                    ' from SeismicWeight3StoryRcLabel.
                    SeismicWeight3StoryRcLabel.Text = Format(Val(LabelΣＷ3層.Text) * 2,
                                                 Messages.WeightFormat())
                    SeismicWeightRoofRc2Label.Visible = True
                    SeismicWeightRoofRcLabel.Visible = True
                    SeismicWeight3StoryRc2Label.Visible = True
                    SeismicWeight3StoryRcLabel.Visible = True
                    GroupBox94.Width = 620
                    GroupBox90.Width = 620

                    ΣR層Ｗ = Val(LabelΣＷR層.Text)
                    Σ３層Ｗ = Val(LabelΣＷ3層.Text)
                    Σ２層Ｗ = Val(SeismicWeight3StoryRcLabel.Text)

                    α層 = Fix(ΣR層Ｗ * 1000 / Σ２層Ｗ + 0.9) / 1000
                    α３層 = 0.5
                    α２層 = 1
                    LabelαR層.Text = Format(α層, Messages.CoefficientFormat())
                    Labelα3層.Text = Format(α３層, Messages.CoefficientFormat())
                    Labelα2層.Text = Format(α２層, Messages.CoefficientFormat())
                    '小数点以下第3位を切り上げ
                    Ａ層 = Fix((1 + ((1 / Math.Sqrt(α層)) - α層) * 2 *
                         固有周期Ｔ / (1 + 3 * 固有周期Ｔ)) * 1000 + 0.9) / 1000
                    Ａ３層 = Fix((1 + ((1 / Math.Sqrt(α３層)) - α３層) *
                                 2 * 固有周期Ｔ / (1 + 3 * 固有周期Ｔ)) *
                                  1000 + 0.9) / 1000
                    Ａ２層 = 1
                    LabelＡR層.Text = Format(Ａ層, Messages.CoefficientFormat())
                    LabelＡ3層.Text = Format(Ａ３層, Messages.CoefficientFormat())
                    LabelＡ2層.Text = Format(Ａ２層, Messages.CoefficientFormat())
                    '小数点以下第3位を切り上げ
                    Ｃ層 = Fix(建物地震地域係数 * 振動特性係数Ｒｔ * Ａ層 *
                        標準せん断力係数 * 調整係数 * 1000 + 0.9) / 1000
                    Ｃ３層 = Fix(建物地震地域係数 * 振動特性係数Ｒｔ * Ａ３層 *
                        標準せん断力係数 * 調整係数 * 1000 + 0.9) / 1000
                    Ｃ２層 = Fix(建物地震地域係数 * 振動特性係数Ｒｔ * Ａ２層 *
                            標準せん断力係数 * 調整係数 * 1000 + 0.9) / 1000
                    LabelＣR層.Text = Format(Ｃ層, Messages.CoefficientFormat())
                    LabelＣ3層.Text = Format(Ｃ３層, Messages.CoefficientFormat())
                    LabelＣ2層.Text = Format(Ｃ２層, Messages.CoefficientFormat())

                    精密必要壁量計算 = Fix(軟弱地盤割増 * Ｃ層 *
                                 ΣR層Ｗ * 100 + 0.9) / 100
                    三層必要壁量割増 = Fix(軟弱地盤割増 * Ｃ３層 *
                                     Σ３層Ｗ * 100 + 0.9) / 100
                    ' Σ２層Ｗ here is the doubled substitute, so the bottom Q uses it rather than the
                    ' full total.
                    R層必要壁量割増 = Fix(軟弱地盤割増 * Ｃ２層 *
                                    Σ２層Ｗ * 100 + 0.9) / 100

                    LabelＱR層.Text = Format(精密必要壁量計算, Messages.WeightFormat())
                    ShearQ3FloorLabel.Text = Format(三層必要壁量割増, Messages.WeightFormat())
                    LabelＱ2層.Text = Format(R層必要壁量割増, Messages.WeightFormat())
                    ' This skips the ordinary calculation below, which would otherwise overwrite
                    ' these labels.
                    GoTo IkinaiPass3

                End If
            ElseIf Check非木造割増1.Checked = True And
                   Check非木造割増2.Checked = True Then

                ' Both mixed options: when the top weighs under half of the top-plus-third sum,
                ' the top α is fixed at 0.2 and the third α is its share of the full total.
                ' SeismicWeightRoofRcLabel shows five times the top weight, but no calculation
                ' here reads it.
                If Val(LabelΣＷR層.Text) * 2 < Val(LabelΣＷ3層.Text) Then

                    SeismicWeightRoofRc2Label.Text = Messages.RoofWeightRatioLabel()
                    SeismicWeightRoofRcLabel.Text = Format(Val(LabelΣＷR層.Text) * 5,
                                                 Messages.WeightFormat())
                    SeismicWeightRoofRc2Label.Visible = True
                    SeismicWeightRoofRcLabel.Visible = True
                    SeismicWeight3StoryRc2Label.Visible = False
                    SeismicWeight3StoryRcLabel.Visible = False
                    SeismicWeight3StoryRcLabel.Text = ""
                    GroupBox94.Width = 620
                    GroupBox90.Width = 435

                    ΣR層Ｗ = Val(LabelΣＷR層.Text)
                    Σ３層Ｗ = Val(LabelΣＷ3層.Text)
                    Σ２層Ｗ = Val(LabelΣＷ2層.Text)

                    α層 = 0.2
                    α３層 = Fix((Σ３層Ｗ * 1000 / Σ２層Ｗ) + 0.9) / 1000
                    α２層 = 1
                    LabelαR層.Text = Format(α層, Messages.CoefficientFormat())
                    Labelα3層.Text = Format(α３層, Messages.CoefficientFormat())
                    Labelα2層.Text = Format(α２層, Messages.CoefficientFormat())

                    '小数点以下第3位を切り上げ
                    Ａ層 = Fix((1 + ((1 / Math.Sqrt(α層)) -
                            α層) * 2 * 固有周期Ｔ / (1 + 3 * 固有周期Ｔ)) *
                            1000 + 0.9) / 1000
                    Ａ３層 = Fix((1 + ((1 / Math.Sqrt(α３層)) -
                            α３層) * 2 * 固有周期Ｔ / (1 + 3 * 固有周期Ｔ)) *
                            1000 + 0.9) / 1000
                    Ａ２層 = 1
                    LabelＡR層.Text = Format(Ａ層, Messages.CoefficientFormat())
                    LabelＡ3層.Text = Format(Ａ３層, Messages.CoefficientFormat())
                    LabelＡ2層.Text = Format(Ａ２層, Messages.CoefficientFormat())
                    '小数点以下第3位を切り上げ
                    Ｃ層 = Fix(建物地震地域係数 * 振動特性係数Ｒｔ * Ａ層 *
                                    標準せん断力係数 * 調整係数 * 1000 + 0.9) / 1000
                    Ｃ３層 = Fix(建物地震地域係数 * 振動特性係数Ｒｔ * Ａ３層 *
                                    標準せん断力係数 * 調整係数 * 1000 + 0.9) / 1000
                    Ｃ２層 = Fix(建物地震地域係数 * 振動特性係数Ｒｔ * Ａ２層 *
                                標準せん断力係数 * 調整係数 * 1000 + 0.9) / 1000
                    LabelＣR層.Text = Format(Ｃ層, Messages.CoefficientFormat())
                    LabelＣ3層.Text = Format(Ｃ３層, Messages.CoefficientFormat())
                    LabelＣ2層.Text = Format(Ｃ２層, Messages.CoefficientFormat())

                    '小数点以下第3位を切り上げ
                    精密必要壁量計算 = Fix(軟弱地盤割増 * Ｃ層 *
                                 ΣR層Ｗ * 100 + 0.9) / 100
                    三層必要壁量割増 = Fix(軟弱地盤割増 * Ｃ３層 *
                                 Σ３層Ｗ * 100 + 0.9) / 100
                    ' Unlike the single-option branch, the bottom Q here still uses the full total
                    ' from LabelΣＷ2層.
                    R層必要壁量割増 = Fix(軟弱地盤割増 * Ｃ２層 *
                                Σ２層Ｗ * 100 + 0.9) / 100

                    LabelＱR層.Text = Format(精密必要壁量計算, Messages.WeightFormat())
                    ShearQ3FloorLabel.Text = Format(三層必要壁量割増, Messages.WeightFormat())
                    LabelＱ2層.Text = Format(R層必要壁量割増, Messages.WeightFormat())
                    GoTo IkinaiPass3
                End If
            End If

            ' Ordinary three-level case. It is also reached when a mixed option's weight condition
            ' fails, or when only the second mixed option is checked. Both α are shares of the
            ' total, and both group boxes go back to width 435.
            SeismicWeightRoofRc2Label.Visible = False
            SeismicWeightRoofRcLabel.Visible = False
            SeismicWeight3StoryRc2Label.Visible = False
            SeismicWeight3StoryRcLabel.Visible = False
            SeismicWeightRoofRcLabel.Text = ""
            SeismicWeight3StoryRcLabel.Text = ""
            GroupBox94.Width = 435
            GroupBox90.Width = 435

            ΣR層Ｗ = Val(LabelΣＷR層.Text)
            Σ３層Ｗ = Val(LabelΣＷ3層.Text)
            Σ２層Ｗ = Val(LabelΣＷ2層.Text)


            α層 = Fix(ΣR層Ｗ * 1000 / Σ２層Ｗ + 0.9) / 1000
            α３層 = Fix(Σ３層Ｗ * 1000 / Σ２層Ｗ + 0.9) / 1000
            α２層 = 1

            ' Example: top 30, top-plus-third 70 and total 120 give αR = 0.250, since 250 + 0.9
            ' truncates to 250. They give α3 = 0.584, since 583.33 + 0.9 truncates to 584.
            LabelαR層.Text = Format(α層, Messages.CoefficientFormat())
            Labelα3層.Text = Format(α３層, Messages.CoefficientFormat())
            Labelα2層.Text = Format(α２層, Messages.CoefficientFormat())

            '小数点以下第3位を切り上げ
            Ａ層 = Fix((1 + ((1 / Math.Sqrt(α層)) - α層) * 2 * 固有周期Ｔ /
                                    (1 + 3 * 固有周期Ｔ)) * 1000 + 0.9) / 1000
            Ａ３層 = Fix((1 + ((1 / Math.Sqrt(α３層)) - α３層) * 2 * 固有周期Ｔ /
                                    (1 + 3 * 固有周期Ｔ)) * 1000 + 0.9) / 1000
            Ａ２層 = 1

            LabelＡR層.Text = Format(Ａ層, Messages.CoefficientFormat())
            LabelＡ3層.Text = Format(Ａ３層, Messages.CoefficientFormat())
            LabelＡ2層.Text = Format(Ａ２層, Messages.CoefficientFormat())

            '小数点以下第3位を切り上げ
            Ｃ層 = Fix(建物地震地域係数 * 振動特性係数Ｒｔ * Ａ層 *
                            標準せん断力係数 * 調整係数 * 1000 + 0.9) / 1000
            Ｃ３層 = Fix(建物地震地域係数 * 振動特性係数Ｒｔ * Ａ３層 *
                            標準せん断力係数 * 調整係数 * 1000 + 0.9) / 1000
            Ｃ２層 = Fix(建物地震地域係数 * 振動特性係数Ｒｔ * Ａ２層 *
                            標準せん断力係数 * 調整係数 * 1000 + 0.9) / 1000

            LabelＣR層.Text = Format(Ｃ層, Messages.CoefficientFormat())
            LabelＣ3層.Text = Format(Ｃ３層, Messages.CoefficientFormat())
            LabelＣ2層.Text = Format(Ｃ２層, Messages.CoefficientFormat())
            '小数点以下第3位を切り上げ
            精密必要壁量計算 = Fix(軟弱地盤割増 * Ｃ層 *
                             ΣR層Ｗ * 100 + 0.9) / 100
            三層必要壁量割増 = Fix(軟弱地盤割増 * Ｃ３層 *
                             Σ３層Ｗ * 100 + 0.9) / 100
            R層必要壁量割増 = Fix(軟弱地盤割増 * Ｃ２層 *
                             Σ２層Ｗ * 100 + 0.9) / 100
            LabelＱR層.Text = Format(精密必要壁量計算, Messages.WeightFormat())
            ShearQ3FloorLabel.Text = Format(三層必要壁量割増, Messages.WeightFormat())
            LabelＱ2層.Text = Format(R層必要壁量割増, Messages.WeightFormat())

        End If

IkinaiPass3:
        'LabelＱR層とRequiredFloor1Qr・RequiredFloor2Qr・RequiredFloor3Qrを比較
        検討階 = 0
        ' The new top-level Q is compared with the matching RequiredFloor*Qr box: floor 1, 2 or 3
        ' for one, two or three levels. The check runs before the calls below, so it uses what
        ' those boxes held on entry, and a zero or blank box never sets the flag.
        If SharedState.Kaidate = 0 Then
            If Val(RequiredFloor1Qr.Text) > 0 And _
                    Val(RequiredFloor1Qr.Text) <> Val(LabelＱR層.Text) Then
                検討階 = 1
            End If
        ElseIf SharedState.Kaidate = 1 Then
            If Val(RequiredFloor2Qr.Text) > 0 And _
                    Val(RequiredFloor2Qr.Text) <> Val(LabelＱR層.Text) Then
                検討階 = 1
            End If
        ElseIf SharedState.Kaidate = 2 Then
            If Val(RequiredFloor3Qr.Text) > 0 And _
                    Val(RequiredFloor3Qr.Text) <> Val(LabelＱR層.Text) Then
                検討階 = 1
            End If
        End If
        '12/23　項目表１－８－１－４・１－８－２－４の分離
        CalculateFloorLoads()
        ' Runs right after CalculateFloorLoads, and both run on every pass that gets this far,
        ' whether or not 検討階 is set.
        ComputeSeismicJudgements()
        '計算結果が異なるときはＣは、Ｃ１、Ｃ２、Ｃ３にてｑRとＱＲ及びｑ２とｑ３
        'Ｑ２Ｑ３も積算する
        If SharedState.Kaidate = 0 Then
            ' RequiredFloor1C always gets the bottom level's C and the highest floor box gets the
            ' top level's C. One level uses CR; two use C2 then CR; three use C2, C3 and CR.
            RequiredFloor1C.Text = Format(Val(LabelＣR層.Text), Messages.CoefficientFormat())
        ElseIf SharedState.Kaidate = 1 Then
            RequiredFloor1C.Text = Format(Val(LabelＣ2層.Text), Messages.CoefficientFormat())
            RequiredFloor2C.Text = Format(Val(LabelＣR層.Text), Messages.CoefficientFormat())
        ElseIf SharedState.Kaidate = 2 Then
            RequiredFloor1C.Text = Format(Val(LabelＣ2層.Text), Messages.CoefficientFormat())
            RequiredFloor2C.Text = Format(Val(LabelＣ3層.Text), Messages.CoefficientFormat())
            RequiredFloor3C.Text = Format(Val(LabelＣR層.Text), Messages.CoefficientFormat())
        End If

        ' In this case ComputeSeismicJudgements runs a second time, after the four routines that
        ' come before it.
        If 検討階 = 1 Then

            ' _isCalculating is set for the duration of the five dependent reruns and cleared
            ' after them. CalculateFloorDiagnosis counts the floor areas anew and runs CalculateShearCapacity on them
            ' (緒凝床面積, ComputeFloorCenters), then, in 精算 mode, CalculateFloorLoads again.
            _isCalculating = True
            CalculateFloorDiagnosis()
            ProcessCadData()
            CheckAndReport()
            ComputeWallAmounts()
            ComputeSeismicJudgements()
            _isCalculating = False
        End If
    End Sub
End Class
End Namespace
