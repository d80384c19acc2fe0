' Computes seismic evaluation values for up to three floors, in the X and Y directions, from
' arrays in SharedState, writes them back to SharedState and shows them on the form's labels. The
' method runs in stages, and each stage reads what the one before it wrote. First comes a
' square-root radius and the HensinRitu ratio for each floor. Next, GoseiTeigen columns 0 to 3 are
' built from HituyoTairyoku against wall quantity. Then FepHensin is chosen piecewise from
' HensinRitu and Yukabairitu, and the product of these gives HanteiKabeRyo, which is divided by a
' required value to give a score. Judgements are then made by reading that score back from label
' text, and floors whose non-wooden check box is ticked are finally masked over.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads SharedState arrays at indices 1 to 3, plus row 0 of GoseiTeigen, so they must be
    ''' filled before the call. It writes WinForms labels, so it has to run on the form's UI thread.
    ''' </summary>
    Private Sub ComputeSeismicJudgements()

        Dim i As Integer
        Dim Sum As Double = 0

        ' Index i is the floor number, 1 to 3. All three floors are processed whatever Kaidate is.
        For i = 1 To 3
            '水平抵抗力の平均への割合(X方向）
            If SharedState.SumKabeRyoX(i) = 0 Then
                ' A zero wall sum gives a zero radius, which avoids dividing by zero. It also
                ' sends HensinRitu below into the width-based branch instead.
                SharedState.DanryokuHankeiX(i) = 0
            Else
                ' Both Nejiri sums are added and divided by SumKabeRyoX, and the square root is
                ' truncated to three decimals. For example, a sum of 20 over 6 gives 3.333, whose
                ' root 1.8257 becomes 1825.7, then 1825, then 1.825.
                SharedState.DanryokuHankeiX(i) = Fix(Math.Sqrt((SharedState.SumKabeNejiriX(i) + SharedState.SumKabeNejiriY(i)) / SharedState.SumKabeRyoX(i)) * 1000) / 1000
            End If

            '水平抵抗力の平均への割合(Y方向）
            If SharedState.SumKabeRyoY(i) = 0 Then
                ' Same zero guard as X, keyed on the Y wall sum.
                SharedState.DanryokuHankeiY(i) = 0
            Else
                ' The numerator is the same sum of both Nejiri arrays as in the X case; only the
                ' divisor changes to SumKabeRyoY.
                SharedState.DanryokuHankeiY(i) = Fix(Math.Sqrt((SharedState.SumKabeNejiriY(i) + SharedState.SumKabeNejiriX(i)) / SharedState.SumKabeRyoY(i)) * 1000) / 1000
            End If

            '剛心と重心の距離（X方向）
            SharedState.HensinKyoriX(i) = Math.Abs(SharedState.GosinY(i) - SharedState.JusinY(i))

            '剛心と重心の距離（Y方向）
            SharedState.HensinKyoriY(i) = Math.Abs(SharedState.GosinX(i) - SharedState.JusinX(i))


            '偏心率（X方向）
            If SharedState.DanryokuHankeiX(i) = 0 Then
                ' When there is no radius, the ratio is taken against the plan width span
                ' MaxWidthY2 - MaxWidthY1. A zero span gives a ratio of 0 rather than a division
                ' by zero.
                If SharedState.MaxWidthY2(i) - SharedState.MaxWidthY1(i) = 0 Then
                    SharedState.HensinRituX(i) = 0
                Else
                    ' This rounds half up to three decimals. For example, a distance of 1.23 over
                    ' a span of 7 gives 1230 / 7 = 175.71, plus 0.5 is 176.21, truncated to 176,
                    ' which is 0.176.
                    SharedState.HensinRituX(i) = Fix(SharedState.HensinKyoriX(i) * 1000 / (SharedState.MaxWidthY2(i) - SharedState.MaxWidthY1(i)) + 0.5) / 1000
                End If
            Else
                ' Unlike the width branch, the distance is not multiplied by 1000 before dividing.
                ' The quotient is rounded to an integer and then divided by 1000. For example, 250
                ' / 1.234 = 202.59, plus 0.5 is 203.09, giving 203 and then 0.203.
                SharedState.HensinRituX(i) = Fix(SharedState.HensinKyoriX(i) / SharedState.DanryokuHankeiX(i) + 0.5) / 1000
                ' KyoyoHensinRitu times the radius times 1000 is put on the same scale as
                ' HensinKyoriX in the line above. At that distance the ratio would equal
                ' KyoyoHensinRitu. This value is only written in this branch, so a zero radius
                ' leaves the previous value in place.
                SharedState.KyoyoHensinKyoriX(i) = Fix(SharedState.KyoyoHensinRitu * SharedState.DanryokuHankeiX(i) * 1000)
            End If

            '偏心率（Y方向）
            If SharedState.DanryokuHankeiY(i) = 0 Then
                ' Y mirror of the X fallback, using the X-axis width span MaxWidthX2 - MaxWidthX1.
                If SharedState.MaxWidthX2(i) - SharedState.MaxWidthX1(i) = 0 Then
                    SharedState.HensinRituY(i) = 0
                Else
                    ' Same half-up rounding to three decimals as the X width branch.
                    SharedState.HensinRituY(i) = Fix(SharedState.HensinKyoriY(i) * 1000 / (SharedState.MaxWidthX2(i) - SharedState.MaxWidthX1(i)) + 0.5) / 1000
                End If
            Else
                ' Same integer rounding followed by division by 1000 as the X radius branch.
                SharedState.HensinRituY(i) = Fix(SharedState.HensinKyoriY(i) / SharedState.DanryokuHankeiY(i) + 0.5) / 1000
                ' Only set when the Y radius is non-zero; otherwise it keeps its earlier value.
                SharedState.KyoyoHensinKyoriY(i) = Fix(SharedState.KyoyoHensinRitu * SharedState.DanryokuHankeiY(i) * 1000)
            End If
        Next

        ' Row 0, column 1 collects the three floors' column-1 values in the loop below, so it must
        ' start at zero on every call.
        SharedState.GoseiTeigenX(0, 1) = 0
        SharedState.GoseiTeigenY(0, 1) = 0

        For i = 1 To 3
            '引張り強度に関する低減係数(X方向)
            If SharedState.SumKabeRyoX(i) > 0 Then
                ' Column 0 is HituyoTairyoku over the wall sum, truncated to three decimals. For
                ' example, 5 / 8 gives 5000 / 8 = 625, which becomes 0.625.
                SharedState.GoseiTeigenX(i, 0) = Fix((SharedState.HituyoTairyoku(i) * 1000 / SharedState.SumKabeRyoX(i))) / 1000
            Else
                ' A floor with no X wall quantity gets a ratio of 1, so its column 1 becomes
                ' Fix(1.9) = 1.
                SharedState.GoseiTeigenX(i, 0) = 1
            End If

            '引張り強度に関する低減係数(X方向)
            If SharedState.GoseiTeigenX(i, 0) > 0 Then
                ' Adding 0.9 and truncating rounds the reciprocal up unless its fraction is 0.1 or
                ' less. For example, 1 / 0.625 = 1.6, plus 0.9 is 2.5, giving 2, while 2.05 gives
                ' only 2.
                SharedState.GoseiTeigenX(i, 1) = Fix((1 / SharedState.GoseiTeigenX(i, 0)) + 0.9)
            Else
                ' A zero ratio happens when HituyoTairyoku is 0 but walls exist. Such a floor
                ' contributes 0 to the total.
                SharedState.GoseiTeigenX(i, 1) = 0
            End If
            ' All three floors are added into row 0 whatever Kaidate is, so unused floors still
            ' count here.
            SharedState.GoseiTeigenX(0, 1) = SharedState.GoseiTeigenX(0, 1) + SharedState.GoseiTeigenX(i, 1)

            '引張り強度に関する低減係数(Y方向)
            If SharedState.SumKabeRyoY(i) > 0 Then
                ' Y mirror of column 0, using SumKabeRyoY.
                SharedState.GoseiTeigenY(i, 0) = Fix((SharedState.HituyoTairyoku(i) * 1000 / SharedState.SumKabeRyoY(i))) / 1000
            Else
                ' No Y wall quantity gives 1, as in the X case.
                SharedState.GoseiTeigenY(i, 0) = 1
            End If

            '引張り強度に関する低減係数(Y方向)
            If SharedState.GoseiTeigenY(i, 0) > 0 Then
                ' Same round-up-unless-within-0.1 rule as the X direction.
                SharedState.GoseiTeigenY(i, 1) = Fix((1 / SharedState.GoseiTeigenY(i, 0)) + 0.9)
            Else
                ' Zero ratio contributes nothing to the Y total.
                SharedState.GoseiTeigenY(i, 1) = 0
            End If
            ' Y total over all three floors, read by the next loop.
            SharedState.GoseiTeigenY(0, 1) = SharedState.GoseiTeigenY(0, 1) + SharedState.GoseiTeigenY(i, 1)
        Next

        ' Runs only after the totals are complete, since each floor is compared with the total.
        For i = 1 To 3
            '釣合い係数(X方向)
            If SharedState.GoseiTeigenX(0, 1) > 0 Then
                ' The floor's column-1 value is divided by the total over Kaidate + 1, then
                ' truncated to two decimals. For example, values 2, 1 and 0 with Kaidate = 1 give
                ' an average of 1.5, so floor 2 gets 100 / 1.5 = 66.67, which becomes 0.66.
                SharedState.GoseiTeigenX(i, 2) = Fix(SharedState.GoseiTeigenX(i, 1) * 100 / (SharedState.GoseiTeigenX(0, 1) / (SharedState.Kaidate + 1))) / 100
            Else
                ' A zero total gives each floor a balance of 1.
                SharedState.GoseiTeigenX(i, 2) = 1
            End If

            ' Only balances below 0.6 reduce column 3. At 0.6 the formula would give exactly 1, so
            ' the two branches meet.
            If SharedState.GoseiTeigenX(i, 2) < 0.6 Then
                ' 1 / (2 - b / 0.6) runs from 0.5 at b = 0 to just under 1 near 0.6, truncated to
                ' three decimals. For example, b = 0.3 gives 1 / 1.5 = 0.666.
                SharedState.GoseiTeigenX(i, 3) = Fix(1000 / (2 - (SharedState.GoseiTeigenX(i, 2) / 0.6))) / 1000
            Else
                SharedState.GoseiTeigenX(i, 3) = 1
            End If


            '釣合い係数(Y方向)
            If SharedState.GoseiTeigenY(0, 1) > 0 Then
                ' Y balance is worked the same way against the Y total.
                SharedState.GoseiTeigenY(i, 2) = Fix(SharedState.GoseiTeigenY(i, 1) * 100 / (SharedState.GoseiTeigenY(0, 1) / (SharedState.Kaidate + 1))) / 100
            Else
                ' A zero Y total gives a balance of 1.
                SharedState.GoseiTeigenY(i, 2) = 1
            End If

            ' Same below-0.6 threshold as X.
            If SharedState.GoseiTeigenY(i, 2) < 0.6 Then
                ' Same 0.5-to-1 curve as the X direction.
                SharedState.GoseiTeigenY(i, 3) = Fix(1000 / (2 - (SharedState.GoseiTeigenY(i, 2) / 0.6))) / 1000
            Else
                SharedState.GoseiTeigenY(i, 3) = 1
            End If
        Next

        '釣合い調整　2015/4/17
        If SharedState.Kaidate = 0 Then
            ' With Kaidate 0 only floor 1's column 2 is forced to 1. This block runs after column
            ' 3 was computed, so within this method it changes column 2 only.
            SharedState.GoseiTeigenX(1, 2) = 1
            SharedState.GoseiTeigenY(1, 2) = 1
        ElseIf SharedState.Kaidate = 1 Then
            ' With Kaidate 1, equal column-1 values on floors 1 and 2 set both balances to 1.
            If SharedState.GoseiTeigenX(1, 1) = SharedState.GoseiTeigenX(2, 1) Then
                SharedState.GoseiTeigenX(1, 2) = 1
                SharedState.GoseiTeigenX(2, 2) = 1

            End If
            ' Same equal-value rule for the Y direction.
            If SharedState.GoseiTeigenY(1, 1) = SharedState.GoseiTeigenY(2, 1) Then
                SharedState.GoseiTeigenY(1, 2) = 1
                SharedState.GoseiTeigenY(2, 2) = 1
            End If
        End If


        '釣合い調整ここまで

        Call ResetAndCalculateRatios()

        ' The FepHensin factors below depend on HensinRitu bands and on Yukabairitu column 4 for
        ' each floor.
        For i = 1 To 3
            '壁種別係数(X軸方向)
            '偏心率が0.15未満の時
            If SharedState.HensinRituX(i) < 0.15 Then
                ' Ratios under 0.15 leave the factor at 1.
                SharedState.FepHensinX(i) = 1
                '偏心率が0.15以上～0.3未満の時
            ElseIf SharedState.HensinRituX(i) < 0.3 Then
                ' For example, 0.2 gives 3.33 × 0.2 + 0.5 = 1.166, and 1000 / 1.166 = 857.6, which
                ' becomes 0.857. At 0.3 this curve and all three of the next band's formulas give
                ' about 0.667.
                SharedState.FepHensinX(i) = Fix(1000 / (3.33 * SharedState.HensinRituX(i) + 0.5)) / 1000
                '偏心率が0.3以上～0.45未満の時
            ElseIf SharedState.HensinRituX(i) < 0.45 Then
                '床倍率を判定
                If SharedState.Yukabairitu(i, 4) >= 1 Then
                    ' Yukabairitu of 1 or more selects this curve. For example, 0.4 gives 2900 /
                    ' 5.496 = 527.6, which becomes 0.527.
                    SharedState.FepHensinX(i) = Fix(1000 * (3.3 - SharedState.HensinRituX(i)) / (9.99 * SharedState.HensinRituX(i) + 1.5)) / 1000
                ElseIf SharedState.Yukabairitu(i, 4) >= 0.5 Then
                    ' Yukabairitu from 0.5 up to but not including 1 uses this middle curve.
                    SharedState.FepHensinX(i) = Fix(1000 * (2.3 - SharedState.HensinRituX(i)) / (6.66 * SharedState.HensinRituX(i) + 1)) / 1000
                Else
                    ' Yukabairitu below 0.5 uses this curve, which has twice the slope in its
                    ' numerator.
                    SharedState.FepHensinX(i) = Fix(1000 * (3.6 - 2 * SharedState.HensinRituX(i)) / (9.99 * SharedState.HensinRituX(i) + 1.5)) / 1000
                End If

            ElseIf SharedState.HensinRituX(i) < 0.6 Then
                If SharedState.Yukabairitu(i, 4) >= 1 Then
                    ' For example, 0.5 gives 1000 × 2.8 / 6 = 466.67, which becomes 0.466. At 0.6
                    ' each of these three linear forms reaches exactly the constant used in the
                    ' next band: 0.45, 0.425 or 0.4.
                    SharedState.FepHensinX(i) = Fix(1000 * (3.3 - SharedState.HensinRituX(i)) / 6) / 1000
                ElseIf SharedState.Yukabairitu(i, 4) >= 0.5 Then
                    ' Middle Yukabairitu band, divided by 4.
                    SharedState.FepHensinX(i) = Fix(1000 * (2.3 - SharedState.HensinRituX(i)) / 4) / 1000
                Else
                    ' Low Yukabairitu band, divided by 6.
                    SharedState.FepHensinX(i) = Fix(1000 * (3.6 - (2 * SharedState.HensinRituX(i))) / 6) / 1000
                End If
            Else
                If SharedState.Yukabairitu(i, 4) >= 1 Then
                    ' From 0.6 upward the factor stays fixed, and the fixed value depends only on
                    ' the Yukabairitu band.
                    SharedState.FepHensinX(i) = 0.45
                ElseIf SharedState.Yukabairitu(i, 4) >= 0.5 Then
                    SharedState.FepHensinX(i) = 0.425
                Else
                    SharedState.FepHensinX(i) = 0.4
                End If
            End If

            '壁種別係数(Y軸方向)
            If SharedState.HensinRituY(i) < 0.15 Then
                ' The Y factor uses the same bands and formulas as X, driven by HensinRituY.
                SharedState.FepHensinY(i) = 1
            ElseIf SharedState.HensinRituY(i) < 0.3 Then
                ' Same 1 / (3.33e + 0.5) curve as X.
                SharedState.FepHensinY(i) = Fix(1000 / (3.33 * SharedState.HensinRituY(i) + 0.5)) / 1000
            ElseIf SharedState.HensinRituY(i) < 0.45 Then
                If SharedState.Yukabairitu(i, 4) >= 1 Then
                    ' High Yukabairitu, the 0.3 to 0.45 band.
                    SharedState.FepHensinY(i) = Fix(1000 * (3.3 - SharedState.HensinRituY(i)) / (9.99 * SharedState.HensinRituY(i) + 1.5)) / 1000
                ElseIf SharedState.Yukabairitu(i, 4) >= 0.5 Then
                    SharedState.FepHensinY(i) = Fix(1000 * (2.3 - SharedState.HensinRituY(i)) / (6.66 * SharedState.HensinRituY(i) + 1)) / 1000
                Else
                    SharedState.FepHensinY(i) = Fix(1000 * (3.6 - 2 * SharedState.HensinRituY(i)) / (9.99 * SharedState.HensinRituY(i) + 1.5)) / 1000
                End If
            ElseIf SharedState.HensinRituY(i) < 0.6 Then
                ' The 0.45 to 0.6 band; these formulas reach the constants below at 0.6.
                If SharedState.Yukabairitu(i, 4) >= 1 Then
                    SharedState.FepHensinY(i) = Fix(1000 * (3.3 - SharedState.HensinRituY(i)) / 6) / 1000
                ElseIf SharedState.Yukabairitu(i, 4) >= 0.5 Then
                    SharedState.FepHensinY(i) = Fix(1000 * (2.3 - SharedState.HensinRituY(i)) / 4) / 1000
                Else
                    SharedState.FepHensinY(i) = Fix(1000 * (3.6 - (2 * SharedState.HensinRituY(i))) / 6) / 1000
                End If
            Else
                ' Fixed Y values at 0.6 and above.
                If SharedState.Yukabairitu(i, 4) >= 1 Then
                    SharedState.FepHensinY(i) = 0.45
                ElseIf SharedState.Yukabairitu(i, 4) >= 0.5 Then
                    SharedState.FepHensinY(i) = 0.425
                Else
                    SharedState.FepHensinY(i) = 0.4
                End If
            End If

            '軸方向長さによる低減係数(X方向)
            SharedState.FefYukaX(i) = 1

            '軸方向長さによる低減係数(Y方向)
            SharedState.FefYukaY(i) = 1

            '各部材の判定用壁量(X方向)
            If SharedState.TaiShindanKOHO = 1 Or SharedState.TaiShindanKOHO = 3 Then

                ' The judged quantity is the wall sum times balance column 3, times FepHensin,
                ' times FefYuka, which is 1 here. Just below, it is truncated to two decimals
                ' after adding 0.01 hundredths, so 3.456 gives 345.61, then 345, then 3.45.
                SharedState.HanteiKabeRyoXK(i) = SharedState.SumKabeRyoXK(i) * SharedState.GoseiTeigenX(i, 3) * SharedState.FepHensinX(i) * SharedState.FefYukaX(i)

                '各構造部材の判定用壁量(Y方向)
                SharedState.HanteiKabeRyoYK(i) = SharedState.SumKabeRyoYK(i) * SharedState.GoseiTeigenY(i, 3) * SharedState.FepHensinY(i) * SharedState.FefYukaY(i)


            ElseIf SharedState.TaiShindanKOHO = 2 Then '柱のみを行う場合 

                ' Same product as the other branch. Any other TaiShindanKOHO leaves the earlier
                ' value, which is still re-rounded below.
                SharedState.HanteiKabeRyoXK(i) = SharedState.SumKabeRyoXK(i) * SharedState.GoseiTeigenX(i, 3) * SharedState.FepHensinX(i) * SharedState.FefYukaX(i)
                '各柱部材の判定用壁量(Y方向)
                SharedState.HanteiKabeRyoYK(i) = SharedState.SumKabeRyoYK(i) * SharedState.GoseiTeigenY(i, 3) * SharedState.FepHensinY(i) * SharedState.FefYukaY(i)

            End If

            '各階の判定用壁量(X方向)
            SharedState.HanteiKabeRyoXK(i) = Fix(SharedState.HanteiKabeRyoXK(i) * 100 + 0.01) / 100

            '各階の判定用壁量(Y方向)
            SharedState.HanteiKabeRyoYK(i) = Fix(SharedState.HanteiKabeRyoYK(i) * 100 + 0.01) / 100

        Next

        '壁量計算書（２）（精密）
        '精密診断法１  を選択
        If SharedState.TaiShindanKOHO = 1 Or SharedState.TaiShindanKOHO = 3 Then
            ' For methods 1 and 3 the total is split into Qw, the total minus the Zatu share, and
            ' Fs, the Zatu share itself. So Qw plus Fs equals SumKabeRyoXK.
            Label精評1階XQw.Text = Format(SharedState.SumKabeRyoXK(1) - SharedState.SumZatuKabeRyoXK(1), Messages.ValueFormat())
            Label精評1階YQw.Text = Format(SharedState.SumKabeRyoYK(1) - SharedState.SumZatuKabeRyoYK(1), Messages.ValueFormat())
            Label精評1階XFs.Text = Format(SharedState.SumZatuKabeRyoXK(1), Messages.ValueFormat())
            Label精評1階YFs.Text = Format(SharedState.SumZatuKabeRyoYK(1), Messages.ValueFormat())

            Label精評2階XQw.Text = Format(SharedState.SumKabeRyoXK(2) - SharedState.SumZatuKabeRyoXK(2), Messages.ValueFormat())
            Label精評2階YQw.Text = Format(SharedState.SumKabeRyoYK(2) - SharedState.SumZatuKabeRyoYK(2), Messages.ValueFormat())
            Label精評2階XFs.Text = Format(SharedState.SumZatuKabeRyoXK(2), Messages.ValueFormat())
            Label精評2階YFs.Text = Format(SharedState.SumZatuKabeRyoYK(2), Messages.ValueFormat())

            Label精評3階XQw.Text = Format(SharedState.SumKabeRyoXK(3) - SharedState.SumZatuKabeRyoXK(3), Messages.ValueFormat())
            Label精評3階YQw.Text = Format(SharedState.SumKabeRyoYK(3) - SharedState.SumZatuKabeRyoYK(3), Messages.ValueFormat())
            Label精評3階XFs.Text = Format(SharedState.SumZatuKabeRyoXK(3), Messages.ValueFormat())
            Label精評3階YFs.Text = Format(SharedState.SumZatuKabeRyoYK(3), Messages.ValueFormat())
        ElseIf SharedState.TaiShindanKOHO = 2 Then
            '精密診断法２を選択
            Label精評1階XQw.Text = Format(SharedState.SumKabeRyoXK(1) - SharedState.SumHasiraRyoXK(1), Messages.ValueFormat())
            ' For method 2 the Hasira sums take the place of the Zatu sums in the same split.
            Label精評1階YQw.Text = Format(SharedState.SumKabeRyoYK(1) - SharedState.SumHasiraRyoYK(1), Messages.ValueFormat())
            Label精評1階XFs.Text = Format(SharedState.SumHasiraRyoXK(1), Messages.ValueFormat())
            Label精評1階YFs.Text = Format(SharedState.SumHasiraRyoYK(1), Messages.ValueFormat())

            Label精評2階XQw.Text = Format(SharedState.SumKabeRyoXK(2) - SharedState.SumHasiraRyoXK(2), Messages.ValueFormat())
            Label精評2階YQw.Text = Format(SharedState.SumKabeRyoYK(2) - SharedState.SumHasiraRyoYK(2), Messages.ValueFormat())
            Label精評2階XFs.Text = Format(SharedState.SumHasiraRyoXK(2), Messages.ValueFormat())
            Label精評2階YFs.Text = Format(SharedState.SumHasiraRyoYK(2), Messages.ValueFormat())

            Label精評3階XQw.Text = Format(SharedState.SumKabeRyoXK(3) - SharedState.SumHasiraRyoXK(3), Messages.ValueFormat())
            Label精評3階YQw.Text = Format(SharedState.SumKabeRyoYK(3) - SharedState.SumHasiraRyoYK(3), Messages.ValueFormat())
            Label精評3階XFs.Text = Format(SharedState.SumHasiraRyoXK(3), Messages.ValueFormat())
            Label精評3階YFs.Text = Format(SharedState.SumHasiraRyoYK(3), Messages.ValueFormat())

        End If

        ' The labels named Fep receive GoseiTeigen column 3 and the labels named Fef receive
        ' FepHensin. These are written for every method value.
        Label精評1階XFep.Text = Format(SharedState.GoseiTeigenX(1, 3), Messages.FactorFormat())
        Label精評1階YFep.Text = Format(SharedState.GoseiTeigenY(1, 3), Messages.FactorFormat())
        Label精評1階XFef.Text = Format(SharedState.FepHensinX(1), Messages.FactorFormat())
        Label精評1階YFef.Text = Format(SharedState.FepHensinY(1), Messages.FactorFormat())

        ' Shows the two-decimal HanteiKabeRyo that the scores below are computed from.
        Label精評1階XQd.Text = Format(SharedState.HanteiKabeRyoXK(1), Messages.ValueFormat())
        Label精評1階YQd.Text = Format(SharedState.HanteiKabeRyoYK(1), Messages.ValueFormat())

        Label精評2階XFep.Text = Format(SharedState.GoseiTeigenX(2, 3), Messages.FactorFormat())
        Label精評2階YFep.Text = Format(SharedState.GoseiTeigenY(2, 3), Messages.FactorFormat())
        Label精評2階XFef.Text = Format(SharedState.FepHensinX(2), Messages.FactorFormat())
        Label精評2階YFef.Text = Format(SharedState.FepHensinY(2), Messages.FactorFormat())

        Label精評2階XQd.Text = Format(SharedState.HanteiKabeRyoXK(2), Messages.ValueFormat())
        Label精評2階YQd.Text = Format(SharedState.HanteiKabeRyoYK(2), Messages.ValueFormat())

        Label精評3階XFep.Text = Format(SharedState.GoseiTeigenX(3, 3), Messages.FactorFormat())
        Label精評3階YFep.Text = Format(SharedState.GoseiTeigenY(3, 3), Messages.FactorFormat())
        Label精評3階XFef.Text = Format(SharedState.FepHensinX(3), Messages.FactorFormat())
        Label精評3階YFef.Text = Format(SharedState.FepHensinY(3), Messages.FactorFormat())

        Label精評3階XQd.Text = Format(SharedState.HanteiKabeRyoXK(3), Messages.ValueFormat())
        Label精評3階YQd.Text = Format(SharedState.HanteiKabeRyoYK(3), Messages.ValueFormat())

        '精密診断
        If SharedState.HituyoTairyoku(1) > 0 Then '1階の時

            ' With TaiShindan 1 the score labels keep whatever text they had. The judgement below
            ' still reads them.
            If SharedState.TaiShindan = 1 Then
                '一号診断の時はここでは何もしない

            ElseIf SharedState.TaiShindan = 2 Then '２号診断の時

                '壁量の時
                If SharedState.TairyokuKeisan = 1 Then '壁量の時

                    ' Score = Fix(judged × 100 / required + 0.1) / 100. For example, 4.2 against 5
                    ' gives 84.1, which becomes 84, so the score is 0.84.
                    Label精評1階X点.Text = Format(Fix((SharedState.HanteiKabeRyoXK(1) * 100) / SharedState.HituyoTairyoku(1) + 0.1) / 100, Messages.ValueFormat())
                    Label精評1階Y点.Text = Format(Fix((SharedState.HanteiKabeRyoYK(1) * 100) / SharedState.HituyoTairyoku(1) + 0.1) / 100, Messages.ValueFormat())


                ElseIf SharedState.TairyokuKeisan = 11 Then '精密壁量の時  Added 2015/12/19

                    ' Val turns text with no leading number into 0, so a blank or non-numeric
                    ' required entry skips the division and leaves the old score text.
                    If Val(RequiredFloor1Qr.Text) > 0 Then
                        Label精評1階X点.Text = Format(Fix((SharedState.HanteiKabeRyoXK(1) * 100) / Val(RequiredFloor1Qr.Text) + 0.1) / 100, Messages.ValueFormat())

                    End If

                    ' Same guard, repeated for the Y score.
                    If Val(RequiredFloor1Qr.Text) > 0 Then

                        Label精評1階Y点.Text = Format(Fix((SharedState.HanteiKabeRyoYK(1) * 100) / Val(RequiredFloor1Qr.Text) + 0.1) / 100, Messages.ValueFormat())
                    End If

                End If

            End If

            ' Report number 3 uses three bands; any other number uses four.
            If SharedState.HokokusyoBango = 3 Then '報告書番号3の時は4段階の判定はしない

                '●精密診断X方向評点
                If Val(Label精評1階X点.Text) < 0.7 Then
                    ' Bands test Val of the formatted label text, not the raw value. A score of
                    ' exactly 0.7 therefore lands in the middle band.
                    Label精評1階X判定.Text = Messages.ThreeLevelJudgementLow()
                    Label精評1階X判定.ForeColor = Color.Red
                ElseIf Val(Label精評1階X点.Text) < 1 Then
                    ' The middle band covers 0.7 up to just under 1.
                    Label精評1階X判定.Text = Messages.ThreeLevelJudgementMiddle()
                    Label精評1階X判定.ForeColor = Color.FromArgb(255, 192, 128)

                Else
                    ' A score of 1 or more is the top band in the three-level scheme.
                    Label精評1階X判定.Text = Messages.ThreeLevelJudgementHigh()
                    Label精評1階X判定.ForeColor = Color.Yellow
                End If


                '●精密診断Y方向評点
                If Val(Label精評1階Y点.Text) < 0.7 Then
                    Label精評1階Y判定.Text = Messages.ThreeLevelJudgementLow()
                    Label精評1階Y判定.ForeColor = Color.Red
                ElseIf Val(Label精評1階Y点.Text) < 1 Then
                    Label精評1階Y判定.Text = Messages.ThreeLevelJudgementMiddle()
                    Label精評1階Y判定.ForeColor = Color.FromArgb(255, 192, 128)
                Else
                    Label精評1階Y判定.Text = Messages.ThreeLevelJudgementHigh()
                    Label精評1階Y判定.ForeColor = Color.Yellow
                End If

            Else

                '他は4段階で判定する

                '●精密診断X方向  Rev 2015/3/2

                If Val(Label精評1階X点.Text) < 0.7 Then
                    ' The four-level scheme adds a cut at 1.5, with scores of 1.5 or more shown in
                    ' light cyan.
                    Label精評1階X判定.Text = Messages.FourLevelJudgement1()
                    Label精評1階X判定.ForeColor = Color.Red
                ElseIf Val(Label精評1階X点.Text) < 1 Then
                    Label精評1階X判定.Text = Messages.FourLevelJudgement2()
                    Label精評1階X判定.ForeColor = Color.FromArgb(255, 192, 128)
                ElseIf Val(Label精評1階X点.Text) < 1.5 Then
                    Label精評1階X判定.Text = Messages.FourLevelJudgement3()
                    Label精評1階X判定.ForeColor = Color.Yellow
                Else
                    Label精評1階X判定.Text = Messages.FourLevelJudgement4()
                    Label精評1階X判定.ForeColor = Color.FromArgb(128, 255, 255)
                End If


                '●精密診断Y方向 Rev 2015/3/2

                If Val(Label精評1階Y点.Text) < 0.7 Then
                    Label精評1階Y判定.Text = Messages.FourLevelJudgement1()
                    Label精評1階Y判定.ForeColor = Color.Red

                ElseIf Val(Label精評1階Y点.Text) < 1 Then
                    Label精評1階Y判定.Text = Messages.FourLevelJudgement2()
                    Label精評1階Y判定.ForeColor = Color.FromArgb(255, 192, 128)

                ElseIf Val(Label精評1階Y点.Text) < 1.5 Then
                    Label精評1階Y判定.Text = Messages.FourLevelJudgement3()
                    Label精評1階Y判定.ForeColor = Color.Yellow
                Else
                    Label精評1階Y判定.Text = Messages.FourLevelJudgement4()
                    Label精評1階Y判定.ForeColor = Color.FromArgb(128, 255, 255)
                End If
            End If

            ' The judgement labels get a black background only when a required value exists. This
            ' gives contrast to the coloured text.
            Label精評1階X判定.BackColor = Color.Black
            Label精評1階Y判定.BackColor = Color.Black

        Else ' 必要耐力がない時

            ' With no required value for the floor, both scores and both judgements are blanked.
            Label精評1階X点.Text = ""
            Label精評1階X判定.Text = ""
            Label精評1階Y点.Text = ""
            Label精評1階Y判定.Text = ""

            ' Restores the standard system background that the black setting replaced.
            Label精評1階X判定.BackColor = Color.FromKnownColor(KnownColor.Control)
            Label精評1階Y判定.BackColor = Color.FromKnownColor(KnownColor.Control)


        End If


        '2階耐力の有る場合

        If SharedState.HituyoTairyoku(2) > 0 Then '2階の時

            ' Floor 2 follows the same rules as floor 1. TaiShindan 1 leaves its scores untouched.
            If SharedState.TaiShindan = 1 Then '一号診断の時はここでは何もしない

            ElseIf SharedState.TaiShindan = 2 Then '２号診断の時

                '壁量の時
                If SharedState.TairyokuKeisan = 1 Then

                    ' Same truncating score formula, using floor 2's required value.
                    Label精評2階X点.Text = Format(Fix((SharedState.HanteiKabeRyoXK(2) * 100) / SharedState.HituyoTairyoku(2) + 0.1) / 100, Messages.ValueFormat())
                    Label精評2階Y点.Text = Format(Fix((SharedState.HanteiKabeRyoYK(2) * 100) / SharedState.HituyoTairyoku(2) + 0.1) / 100, Messages.ValueFormat())

                ElseIf SharedState.TairyokuKeisan = 11 Then '精密壁量 Added 2015/12/19

                    ' A non-numeric or zero entry in RequiredFloor2Qr leaves the floor-2 scores as
                    ' they were.
                    If Val(RequiredFloor2Qr.Text) > 0 Then
                        Label精評2階X点.Text = Format(Fix((SharedState.HanteiKabeRyoXK(2) * 100) / Val(RequiredFloor2Qr.Text) + 0.1) / 100, Messages.ValueFormat())
                    End If

                    If Val(RequiredFloor2Qr.Text) > 0 Then
                        Label精評2階Y点.Text = Format(Fix((SharedState.HanteiKabeRyoYK(2) * 100) / Val(RequiredFloor2Qr.Text) + 0.1) / 100, Messages.ValueFormat())
                    End If

                End If
            End If

            '2階の時　必要壁量があった時
            '評定部分

            If SharedState.HokokusyoBango = 3 Then '報告書番号3の時は4段階の判定はしない

                '●精密診断X方向評点
                If Val(Label精評2階X点.Text) < 0.7 Then
                    ' Three-level bands for floor 2, read back from the label text.
                    Label精評2階X判定.Text = Messages.ThreeLevelJudgementLow()
                    Label精評2階X判定.ForeColor = Color.Red
                ElseIf Val(Label精評2階X点.Text) < 1 Then
                    Label精評2階X判定.Text = Messages.ThreeLevelJudgementMiddle()
                    Label精評2階X判定.ForeColor = Color.FromArgb(255, 192, 128)
                Else
                    Label精評2階X判定.Text = Messages.ThreeLevelJudgementHigh()
                    Label精評2階X判定.ForeColor = Color.Yellow
                End If

                '●精密診断Y方向評点

                If Val(Label精評2階Y点.Text) < 0.7 Then
                    Label精評2階Y判定.Text = Messages.ThreeLevelJudgementLow()
                    Label精評2階Y判定.ForeColor = Color.Red
                ElseIf Val(Label精評2階Y点.Text) < 1 Then
                    Label精評2階Y判定.Text = Messages.ThreeLevelJudgementMiddle()
                    Label精評2階Y判定.ForeColor = Color.FromArgb(255, 192, 128)
                Else
                    Label精評2階Y判定.Text = Messages.ThreeLevelJudgementHigh()
                    Label精評2階Y判定.ForeColor = Color.Yellow
                End If

            Else
                '4段階評定

                '●精密診断X方向

                If Val(Label精評2階X点.Text) < 0.7 Then
                    ' Four-level bands for floor 2, with the cut points 0.7, 1 and 1.5.
                    Label精評2階X判定.Text = Messages.FourLevelJudgement1()
                    Label精評2階X判定.ForeColor = Color.Red
                ElseIf Val(Label精評2階X点.Text) < 1 Then
                    Label精評2階X判定.Text = Messages.FourLevelJudgement2()
                    Label精評2階X判定.ForeColor = Color.FromArgb(255, 192, 128)
                ElseIf Val(Label精評2階X点.Text) < 1.5 Then
                    Label精評2階X判定.Text = Messages.FourLevelJudgement3()
                    Label精評2階X判定.ForeColor = Color.Yellow
                Else
                    Label精評2階X判定.Text = Messages.FourLevelJudgement4()
                    Label精評2階X判定.ForeColor = Color.FromArgb(128, 255, 255)
                End If

                '●精密診断Y方向

                If Val(Label精評2階Y点.Text) < 0.7 Then
                    Label精評2階Y判定.Text = Messages.FourLevelJudgement1()
                    Label精評2階Y判定.ForeColor = Color.Red
                ElseIf Val(Label精評2階Y点.Text) < 1 Then
                    Label精評2階Y判定.Text = Messages.FourLevelJudgement2()
                    Label精評2階Y判定.ForeColor = Color.FromArgb(255, 192, 128)
                ElseIf Val(Label精評2階Y点.Text) < 1.5 Then
                    Label精評2階Y判定.Text = Messages.FourLevelJudgement3()
                    Label精評2階Y判定.ForeColor = Color.Yellow
                Else
                    Label精評2階Y判定.Text = Messages.FourLevelJudgement4()
                    Label精評2階Y判定.ForeColor = Color.FromArgb(128, 255, 255)
                End If
            End If

            ' Black background for floor 2's judged cells.
            Label精評2階X判定.BackColor = Color.Black
            Label精評2階Y判定.BackColor = Color.Black

        Else ' 必要耐力がない時

            ' Floor 2 has no required value, so its scores and judgements are cleared.
            Label精評2階X点.Text = ""
            Label精評2階X判定.Text = ""
            Label精評2階Y点.Text = ""
            Label精評2階Y判定.Text = ""

            Label精評2階X判定.BackColor = Color.FromKnownColor(KnownColor.Control)
            Label精評2階Y判定.BackColor = Color.FromKnownColor(KnownColor.Control)

        End If

        '3階　2015/03/21

        If SharedState.HituyoTairyoku(3) > 0 Then '3階の時

            ' Floor 3 repeats the floor-1 logic. TaiShindan 1 writes no scores.
            If SharedState.TaiShindan = 1 Then

            ElseIf SharedState.TaiShindan = 2 Then

                '壁量の時
                If SharedState.TairyokuKeisan = 1 Then

                    ' Floor-3 score against HituyoTairyoku(3).
                    Label精評3階X点.Text = Format(Fix((SharedState.HanteiKabeRyoXK(3) * 100) / SharedState.HituyoTairyoku(3) + 0.1) / 100, Messages.ValueFormat())
                    Label精評3階Y点.Text = Format(Fix((SharedState.HanteiKabeRyoYK(3) * 100) / SharedState.HituyoTairyoku(3) + 0.1) / 100, Messages.ValueFormat())

                ElseIf SharedState.TairyokuKeisan = 11 Then '精密壁量

                    ' Guarded division by the floor-3 entry box.
                    If Val(RequiredFloor3Qr.Text) > 0 Then
                        Label精評3階X点.Text = Format(Fix((SharedState.HanteiKabeRyoXK(3) * 100) / Val(RequiredFloor3Qr.Text) + 0.1) / 100, Messages.ValueFormat())
                    End If

                    If Val(RequiredFloor3Qr.Text) > 0 Then
                        Label精評3階Y点.Text = Format(Fix((SharedState.HanteiKabeRyoYK(3) * 100) / Val(RequiredFloor3Qr.Text) + 0.1) / 100, Messages.ValueFormat())
                    End If

                End If


            End If

            '3階の時　必要壁量があった時

            If SharedState.HokokusyoBango = 3 Then '報告書番号3の時は4段階の判定はしない

                '●精密診断X方向評点
                If Val(Label精評3階X点.Text) < 0.7 Then
                    ' Three-level bands for floor 3.
                    Label精評3階X判定.Text = Messages.ThreeLevelJudgementLow()
                    Label精評3階X判定.ForeColor = Color.Red
                ElseIf Val(Label精評3階X点.Text) < 1 Then
                    Label精評3階X判定.Text = Messages.ThreeLevelJudgementMiddle()
                    Label精評3階X判定.ForeColor = Color.FromArgb(255, 192, 128)
                Else
                    Label精評3階X判定.Text = Messages.ThreeLevelJudgementHigh()
                    Label精評3階X判定.ForeColor = Color.Yellow
                End If

                '●精密診断Y方向評点

                If Val(Label精評3階Y点.Text) < 0.7 Then
                    Label精評3階Y判定.Text = Messages.ThreeLevelJudgementLow()
                    Label精評3階Y判定.ForeColor = Color.Red
                ElseIf Val(Label精評3階Y点.Text) < 1 Then
                    Label精評3階Y判定.Text = Messages.ThreeLevelJudgementMiddle()
                    Label精評3階Y判定.ForeColor = Color.FromArgb(255, 192, 128)
                Else
                    Label精評3階Y判定.Text = Messages.ThreeLevelJudgementHigh()
                    Label精評3階Y判定.ForeColor = Color.Yellow
                End If

            Else
                '4段階評定の時

                '●精密診断X方向

                If Val(Label精評3階X点.Text) < 0.7 Then
                    ' Four-level bands for floor 3.
                    Label精評3階X判定.Text = Messages.FourLevelJudgement1()
                    Label精評3階X判定.ForeColor = Color.Red
                ElseIf Val(Label精評3階X点.Text) < 1 Then
                    Label精評3階X判定.Text = Messages.FourLevelJudgement2()
                    Label精評3階X判定.ForeColor = Color.FromArgb(255, 192, 128)
                ElseIf Val(Label精評3階X点.Text) < 1.5 Then
                    Label精評3階X判定.Text = Messages.FourLevelJudgement3()
                    Label精評3階X判定.ForeColor = Color.Yellow
                Else
                    Label精評3階X判定.Text = Messages.FourLevelJudgement4()
                    Label精評3階X判定.ForeColor = Color.FromArgb(128, 255, 255)
                End If

                '●精密診断Y方向

                If Val(Label精評3階Y点.Text) < 0.7 Then

                    Label精評3階Y判定.Text = Messages.FourLevelJudgement1()
                    Label精評3階Y判定.ForeColor = Color.Red

                ElseIf Val(Label精評3階Y点.Text) < 1 Then
                    Label精評3階Y判定.Text = Messages.FourLevelJudgement2()
                    Label精評3階Y判定.ForeColor = Color.FromArgb(255, 192, 128)
                ElseIf Val(Label精評3階Y点.Text) < 1.5 Then
                    Label精評3階Y判定.Text = Messages.FourLevelJudgement3()
                    Label精評3階Y判定.ForeColor = Color.Yellow
                Else
                    Label精評3階Y判定.Text = Messages.FourLevelJudgement4()
                    Label精評3階Y判定.ForeColor = Color.FromArgb(128, 255, 255)
                End If

            End If

            ' Black background for floor 3's judged cells.
            Label精評3階X判定.BackColor = Color.Black
            Label精評3階Y判定.BackColor = Color.Black

        Else '必要耐力なしの時

            ' Clears floor 3 when it has no required value.
            Label精評3階X点.Text = ""
            Label精評3階X判定.Text = ""
            Label精評3階Y点.Text = ""
            Label精評3階Y判定.Text = ""

            Label精評3階X判定.BackColor = Color.FromKnownColor(KnownColor.Control)
            Label精評3階Y判定.BackColor = Color.FromKnownColor(KnownColor.Control)

        End If


        '非木造割増の階はマスクする

        If Check非木造割増1.Checked = True Then
            ' Runs after every score and judgement, so a ticked box overrides all of floor 1's
            ' values and colours computed above.
            Label精評1階XQw.Text = ""
            Label精評1階XFs.Text = ""
            Label精評1階XFep.Text = ""
            Label精評1階XFef.Text = ""
            Label精評1階XQd.Text = ""
            Label精評1階X点.Text = ""
            Label精評1階YQw.Text = ""
            Label精評1階YFs.Text = ""
            Label精評1階YFep.Text = ""
            Label精評1階YFef.Text = ""
            Label精評1階YQd.Text = ""
            Label精評1階Y点.Text = ""

            ' The judgement cells show the non-wooden text in white on black instead of a grade.
            Label精評1階X判定.Text = Messages.NonWoodenFloorJudgement()
            Label精評1階Y判定.Text = Messages.NonWoodenFloorJudgement()

            Label精評1階X判定.BackColor = Color.Black
            Label精評1階Y判定.BackColor = Color.Black

            Label精評1階X判定.ForeColor = Color.White
            Label精評1階Y判定.ForeColor = Color.White

        End If


        ' Same override for floor 2, driven by its own check box.
        If Check非木造割増2.Checked = True Then
            Label精評2階XQw.Text = ""
            Label精評2階XFs.Text = ""
            Label精評2階XFep.Text = ""
            Label精評2階XFef.Text = ""
            Label精評2階XQd.Text = ""
            Label精評2階X点.Text = ""
            Label精評2階YQw.Text = ""
            Label精評2階YFs.Text = ""
            Label精評2階YFep.Text = ""
            Label精評2階YFef.Text = ""
            Label精評2階YQd.Text = ""
            Label精評2階Y点.Text = ""

            Label精評2階X判定.Text = Messages.NonWoodenFloorJudgement()
            Label精評2階Y判定.Text = Messages.NonWoodenFloorJudgement()

            Label精評2階X判定.BackColor = Color.Black
            Label精評2階Y判定.BackColor = Color.Black
            Label精評2階X判定.ForeColor = Color.White
            Label精評2階Y判定.ForeColor = Color.White
        End If

        '柱・耐力壁計算書

        If (SharedState.WorkSentakuSyile = 1 Or SharedState.WorkSentakuSyile = 3) And SharedState.TaiShindan = 2 And (_cornerItems(SharedState.Kaisu) <> 0 Or _edgeItems(SharedState.Kaisu) <> 0) Then

        End If

    End Sub

End Class
End Namespace
