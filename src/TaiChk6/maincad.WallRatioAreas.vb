' Works out per-floor area figures for the maincad form and loads them into its wall-ratio area
' controls. UpdateSupportFloorLabels recomputes the supported-area labels from the floor area
' labels and spin boxes, branching on SharedState.Kaidate (0, 1 or 2). ResetWallRatioControls
' returns the twelve floor/side spin boxes and their labels to a blank 0–1000 state and settles
' SharedState.KaberituSiyoChk. CalculateWallRatioAreas totals SharedState's per-floor, per-side
' area arrays, pins each spin box to its total and records it in SharedState.MaxKaberituMenseki.
' Side index 0 feeds the 左 controls, 1 the 右, 2 the 下 and 3 the 上.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each step reads the formatted Text of labels set just before it, so any rounding done by the
    ''' Messages.ieo() format carries into the next step. Val turns an empty label into 0. A Kaidate
    ''' value other than 0, 1 or 2 leaves every label unchanged.
    ''' </summary>
    Private Sub UpdateSupportFloorLabels() '2009/04/08

        If SharedState.Kaidate = 0 Then

            ' With one floor, both first-floor labels end up showing the first-floor area plus the
            ' porch value.
            Label支持１層面2.Text = Format(Val(FirstFloorApplicationAreaLabel.Text) + Val(FirstFloorPorchUpDown.Value), Messages.ieo())
            Label支持１階面1.Text = Format(Val(Label支持１層面2.Text), Messages.ieo())

        ElseIf SharedState.Kaidate = 1 Then

            ' Example: second-floor area 50, atrium 2 and excluded 3 give 55 here, and the next
            ' line gives 55 - 3 = 52.
            Label支持２層面2.Text = Format(Val(SecondFloorApplicationAreaLabel.Text) + Val(SecondFloorAtriumUpDown.Value) + Val(SecondFloorExcludedUpDown.Value), Messages.ieo())
            Label支持１層面1.Text = Format(Val(Label支持２層面2.Text) - Val(SecondFloorExcludedUpDown.Value), Messages.ieo())
            ' The upper-floor part and the excluded value are taken back out. With first-floor
            ' area 60, porch 4 and overhang 1 this gives 60 + 4 + 1 - 52 - 3 = 10.
            Label支持１層面2.Text = Format(Val(FirstFloorApplicationAreaLabel.Text) + Val(FirstFloorPorchUpDown.Value) + Val(FirstFloorOverhangUpDown.Value) _
                                                                - Val(Label支持１層面1.Text) - Val(SecondFloorExcludedUpDown.Value), Messages.ieo())
            ' Adding the parts back gives 52 + 10 + 3 = 65, which equals first-floor area + porch
            ' + overhang apart from format rounding.
            Label支持１階面1.Text = Format(Val(Label支持１層面1.Text) + Val(Label支持１層面2.Text) + Val(SecondFloorExcludedUpDown.Value), Messages.ieo())
        ElseIf SharedState.Kaidate = 2 Then
            ' The three-floor case chains the same pattern one level higher. The third-floor total
            ' feeds the second-floor split, and the second-floor labels then feed the first-floor
            ' split.
            Label支持３層面2.Text = Format(Val(ThirdFloorApplicationAreaLabel.Text) + Val(ThirdFloorAtriumUpDown.Value) + Val(ThirdFloorExcludedUpDown.Value), Messages.ieo())
            Label支持２層面1.Text = Format(Val(Label支持３層面2.Text) - Val(ThirdFloorExcludedUpDown.Value), Messages.ieo())
            Label支持２層面2.Text = Format(Val(SecondFloorApplicationAreaLabel.Text) + Val(SecondFloorOverhangUpDown.Value) + Val(SecondFloorAtriumUpDown.Value) + Val(SecondFloorExcludedUpDown.Value) _
                                                          - Val(Label支持２層面1.Text) - Val(ThirdFloorExcludedUpDown.Value), Messages.ieo())
            Label支持１層面1.Text = Format(Val(Label支持３層面2.Text) + Val(Label支持２層面2.Text) - Val(SecondFloorExcludedUpDown.Value), Messages.ieo())
            Label支持１層面2.Text = Format(Val(FirstFloorApplicationAreaLabel.Text) + Val(FirstFloorPorchUpDown.Value) + Val(FirstFloorOverhangUpDown.Value) _
                                                            - Val(Label支持１層面1.Text) - Val(SecondFloorExcludedUpDown.Value), Messages.ieo())
            Label支持１階面1.Text = Format(Val(Label支持１層面1.Text) + Val(Label支持１層面2.Text) + Val(SecondFloorExcludedUpDown.Value), Messages.ieo())
        End If


    End Sub


    ''' <summary>
    ''' Every spin box gets Minimum and Maximum before Value, so the Value of 0 falls inside the
    ''' range the NumericUpDown accepts.
    ''' </summary>
    Private Sub ResetWallRatioControls()
        Dim k As Integer
        Dim l As Integer
        Dim bb(3, 3) As Single


        ' The flag is set first. It stays True on every path except TaiShindan = 1. When all three
        ' floor areas are zero, the method exits before that check, so the flag remains True even
        ' if TaiShindan is 1.
        SharedState.KaberituSiyoChk = True

        Group壁率比面積１階.Enabled = False
        Group壁率比面積２階.Enabled = False
        Group壁率比面積３階.Enabled = False


        '値を初期化
        Numeric１階壁率面積上.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        Numeric１階壁率面積下.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        Numeric１階壁率面積左.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        Numeric１階壁率面積右.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        Numeric２階壁率面積上.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        Numeric２階壁率面積下.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        Numeric２階壁率面積左.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        Numeric２階壁率面積右.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        Numeric３階壁率面積上.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        Numeric３階壁率面積下.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        Numeric３階壁率面積左.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        Numeric３階壁率面積右.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        Label１階壁率面積上.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        Label１階壁率面積下.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        Label１階壁率面積左.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        Label１階壁率面積右.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        Label２階壁率面積上.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        Label２階壁率面積下.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        Label２階壁率面積左.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        Label２階壁率面積右.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        Label３階壁率面積上.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        Label３階壁率面積下.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        Label３階壁率面積左.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        Label３階壁率面積右.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)

        Numeric１階壁率面積上.Minimum = 0
        Numeric１階壁率面積下.Minimum = 0
        Numeric１階壁率面積左.Minimum = 0
        Numeric１階壁率面積右.Minimum = 0
        Numeric２階壁率面積上.Minimum = 0
        Numeric２階壁率面積下.Minimum = 0
        Numeric２階壁率面積左.Minimum = 0
        Numeric２階壁率面積右.Minimum = 0
        Numeric３階壁率面積上.Minimum = 0
        Numeric３階壁率面積下.Minimum = 0
        Numeric３階壁率面積左.Minimum = 0
        Numeric３階壁率面積右.Minimum = 0

        Numeric１階壁率面積上.Maximum = 1000
        Numeric１階壁率面積下.Maximum = 1000
        Numeric１階壁率面積左.Maximum = 1000
        Numeric１階壁率面積右.Maximum = 1000
        Numeric２階壁率面積上.Maximum = 1000
        Numeric２階壁率面積下.Maximum = 1000
        Numeric２階壁率面積左.Maximum = 1000
        Numeric２階壁率面積右.Maximum = 1000
        Numeric３階壁率面積上.Maximum = 1000
        Numeric３階壁率面積下.Maximum = 1000
        Numeric３階壁率面積左.Maximum = 1000
        Numeric３階壁率面積右.Maximum = 1000


        Numeric１階壁率面積上.Value = 0
        Numeric１階壁率面積下.Value = 0
        Numeric１階壁率面積左.Value = 0
        Numeric１階壁率面積右.Value = 0
        Numeric２階壁率面積上.Value = 0
        Numeric２階壁率面積下.Value = 0
        Numeric２階壁率面積左.Value = 0
        Numeric２階壁率面積右.Value = 0
        Numeric３階壁率面積上.Value = 0
        Numeric３階壁率面積下.Value = 0
        Numeric３階壁率面積左.Value = 0
        Numeric３階壁率面積右.Value = 0

        Label１階壁率面積上.Text = ""
        Label１階壁率面積下.Text = ""
        Label１階壁率面積左.Text = ""
        Label１階壁率面積右.Text = ""
        Label２階壁率面積上.Text = ""
        Label２階壁率面積下.Text = ""
        Label２階壁率面積左.Text = ""
        Label２階壁率面積右.Text = ""
        Label３階壁率面積上.Text = ""
        Label３階壁率面積下.Text = ""
        Label３階壁率面積左.Text = ""
        Label３階壁率面積右.Text = ""

        '建物面積が０の時は処理を抜ける
        If SharedState.SumYukaMenseki(1) = 0 And SharedState.SumYukaMenseki(2) = 0 And SharedState.SumYukaMenseki(3) = 0 Then Exit Sub

        ' Reached only when at least one of SumYukaMenseki(1..3) is nonzero.
        If SharedState.TaiShindan = 1 Then

            SharedState.KaberituSiyoChk = False
            Exit Sub

        End If

    End Sub
    ''' <summary>
    ''' Rebuilds the wall-ratio spin boxes for floors 1 to Kaidate + 1. Each box is locked to a
    ''' computed total: its range is only ±0.1 around that total, and the total is also stored in
    ''' MaxKaberituMenseki.
    ''' </summary>
    Private Sub CalculateWallRatioAreas()
        Dim k As Integer
        Dim l As Integer

        Dim bb(3, 3) As Single

        ' Cleared on every recalculation, before any floor is processed.
        CheckＤＦ壁率比面積.Checked = False

        ' The loop covers floors 1 to Kaidate + 1, so floors above the building height keep their
        ' zero-initialised totals in bb.
        For k = 1 To SharedState.Kaidate + 1

            For l = 0 To 3
                ' JusokuChk picks TakakuMenseki or JusokuTakakuMenseki as the base. Both branches
                ' add the same JusikuKoyaMenseki and JusikuBalMenseki terms.
                If SharedState.JusokuChk Then
                    bb(k, l) = SharedState.TakakuMenseki(k, l) + SharedState.JusikuKoyaMenseki(k, l) + SharedState.JusikuBalMenseki(k, l)
                Else
                    bb(k, l) = SharedState.JusokuTakakuMenseki(k, l) + SharedState.JusikuKoyaMenseki(k, l) + SharedState.JusikuBalMenseki(k, l)
                End If

            Next l
        Next k

        For l = 0 To 3

            ' Upper-floor TA1 values are cut to two decimals by truncation toward zero before
            ' being added. For example, 3.456 becomes Fix(345.6) / 100 = 3.45, and -1.237 becomes
            ' -1.23.
            bb(1, l) = bb(1, l) + Fix(SharedState.JusikuKoyaMensekiTA1(2, l) * 100) / 100 + Fix(SharedState.JusikuKoyaMensekiTA1(3, l) * 100) / 100

        Next l


        ''1階床面積にブレース負担面積を加算

        Numeric１階壁率面積上.Enabled = True
        Numeric１階壁率面積下.Enabled = True
        Numeric１階壁率面積左.Enabled = True
        Numeric１階壁率面積右.Enabled = True

        ' A side whose total is zero or negative is disabled, but its range and value are still
        ' set below.
        If bb(1, 3) > 0 Then
        Else
            Numeric１階壁率面積上.Enabled = False
        End If
        If bb(1, 2) > 0 Then
        Else
            Numeric１階壁率面積下.Enabled = False
        End If
        If bb(1, 0) > 0 Then
        Else
            Numeric１階壁率面積左.Enabled = False
        End If
        If bb(1, 1) > 0 Then
        Else
            Numeric１階壁率面積右.Enabled = False
        End If

        ' Example: a total of 12.34 gives Minimum 12.24 and Maximum 12.44, and the next block sets
        ' Value to 12.34.
        Numeric１階壁率面積上.Minimum = bb(1, 3) - 0.1
        Numeric１階壁率面積下.Minimum = bb(1, 2) - 0.1
        Numeric１階壁率面積左.Minimum = bb(1, 0) - 0.1
        Numeric１階壁率面積右.Minimum = bb(1, 1) - 0.1

        Numeric１階壁率面積上.Maximum = bb(1, 3) + 0.1
        Numeric１階壁率面積下.Maximum = bb(1, 2) + 0.1
        Numeric１階壁率面積左.Maximum = bb(1, 0) + 0.1
        Numeric１階壁率面積右.Maximum = bb(1, 1) + 0.1

        ' Value is set last so it lands inside the newly set window. A NumericUpDown rejects a
        ' Value outside Minimum–Maximum.
        Numeric１階壁率面積上.Value = bb(1, 3)
        Numeric１階壁率面積下.Value = bb(1, 2)
        Numeric１階壁率面積左.Value = bb(1, 0)
        Numeric１階壁率面積右.Value = bb(1, 1)


        ''1,2,3階の壁率比面積を設定
        SharedState.MaxKaberituMenseki(1, 3) = bb(1, 3)
        SharedState.MaxKaberituMenseki(1, 2) = bb(1, 2)
        SharedState.MaxKaberituMenseki(1, 0) = bb(1, 0)
        SharedState.MaxKaberituMenseki(1, 1) = bb(1, 1)

        ' A one-floor building stops here, leaving the second- and third-floor boxes as they were.
        If SharedState.Kaidate = 0 Then Exit Sub

        For l = 0 To 3

            ' The second floor gets only the truncated third-floor TA2 term, using the same
            ' two-decimal rule as the first floor.
            bb(2, l) = bb(2, l) + Fix(SharedState.JusikuKoyaMensekiTA2(3, l) * 100) / 100

        Next l


        Numeric２階壁率面積上.Enabled = True
        Numeric２階壁率面積下.Enabled = True
        Numeric２階壁率面積左.Enabled = True
        Numeric２階壁率面積右.Enabled = True

        If bb(2, 3) > 0 Then
        Else
            Numeric２階壁率面積上.Enabled = False
        End If
        If bb(2, 2) > 0 Then
        Else
            Numeric２階壁率面積下.Enabled = False
        End If
        If bb(2, 0) > 0 Then
        Else
            Numeric２階壁率面積左.Enabled = False
        End If
        If bb(2, 1) > 0 Then
        Else
            Numeric２階壁率面積右.Enabled = False
        End If

        Numeric２階壁率面積上.Minimum = bb(2, 3) - 0.1
        Numeric２階壁率面積下.Minimum = bb(2, 2) - 0.1
        Numeric２階壁率面積左.Minimum = bb(2, 0) - 0.1
        Numeric２階壁率面積右.Minimum = bb(2, 1) - 0.1

        Numeric２階壁率面積上.Maximum = bb(2, 3) + 0.1
        Numeric２階壁率面積下.Maximum = bb(2, 2) + 0.1
        Numeric２階壁率面積左.Maximum = bb(2, 0) + 0.1
        Numeric２階壁率面積右.Maximum = bb(2, 1) + 0.1

        Numeric２階壁率面積上.Value = bb(2, 3)
        Numeric２階壁率面積下.Value = bb(2, 2)
        Numeric２階壁率面積左.Value = bb(2, 0)
        Numeric２階壁率面積右.Value = bb(2, 1)

        SharedState.MaxKaberituMenseki(2, 3) = bb(2, 3)
        SharedState.MaxKaberituMenseki(2, 2) = bb(2, 2)
        SharedState.MaxKaberituMenseki(2, 0) = bb(2, 0)
        SharedState.MaxKaberituMenseki(2, 1) = bb(2, 1)

        ' Only a three-floor building continues. Its third-floor totals get no extra term beyond
        ' the first loop.
        If SharedState.Kaidate = 1 Then Exit Sub

        Numeric３階壁率面積上.Enabled = True
        Numeric３階壁率面積下.Enabled = True
        Numeric３階壁率面積左.Enabled = True
        Numeric３階壁率面積右.Enabled = True

        If bb(3, 3) > 0 Then
        Else
            Numeric３階壁率面積上.Enabled = False
        End If
        If bb(3, 2) > 0 Then
        Else
            Numeric３階壁率面積下.Enabled = False
        End If
        If bb(3, 0) > 0 Then
        Else
            Numeric３階壁率面積左.Enabled = False
        End If
        If bb(3, 1) > 0 Then
        Else
            Numeric３階壁率面積右.Enabled = False
        End If

        Numeric３階壁率面積上.Minimum = bb(3, 3) - 0.1
        Numeric３階壁率面積下.Minimum = bb(3, 2) - 0.1
        Numeric３階壁率面積左.Minimum = bb(3, 0) - 0.1
        Numeric３階壁率面積右.Minimum = bb(3, 1) - 0.1

        Numeric３階壁率面積上.Maximum = bb(3, 3) + 0.1
        Numeric３階壁率面積下.Maximum = bb(3, 2) + 0.1
        Numeric３階壁率面積左.Maximum = bb(3, 0) + 0.1
        Numeric３階壁率面積右.Maximum = bb(3, 1) + 0.1


        Numeric３階壁率面積上.Value = bb(3, 3)
        Numeric３階壁率面積下.Value = bb(3, 2)
        Numeric３階壁率面積左.Value = bb(3, 0)
        Numeric３階壁率面積右.Value = bb(3, 1)

        ' These are the last totals written. The third-floor entries of MaxKaberituMenseki change
        ' only when Kaidate is 2.
        SharedState.MaxKaberituMenseki(3, 3) = bb(3, 3)
        SharedState.MaxKaberituMenseki(3, 2) = bb(3, 2)
        SharedState.MaxKaberituMenseki(3, 0) = bb(3, 0)
        SharedState.MaxKaberituMenseki(3, 1) = bb(3, 1)

    End Sub


End Class
End Namespace
