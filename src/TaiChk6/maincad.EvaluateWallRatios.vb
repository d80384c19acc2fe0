' Computes, for floors 1 to 3 and for each direction, a radius from the torsion and wall sums, the
' eccentric distance and ratio, the placement reduction factor and the adjusted wall amount. It
' then writes these values, a score and a rating for each floor to labels on the form. All inputs
' and results live in 1-based SharedState arrays, which must already hold the wall sums,
' JusinX/JusinY, GosinXK/GosinYK, the plan widths, HituyoTairyoku and the option flags before this
' runs. The first loop produces the ratios, the second turns them into reduction factors and
' HanteiKabeRyoXK/YK, and only after that are the labels filled. Each rating is read back with Val
' from the score label text just written, and the non-wood checkboxes are handled last so they
' overwrite floors 1 and 2.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits Form

    '------------------------------------------------------
    '壁量計算
    '------------------------------------------------------
    Private Sub EvaluateWallRatios()
        ' Holds the quotient HanteiKabeRyo / HituyoTairyoku for the first-method guard below; it
        ' is reused for every floor and direction, so it is only meaningful right after it is
        ' assigned.
        Dim L As Double
        Dim i As Integer
        Dim M As String = ""

        L = 0
        For i = 1 To 3
            ' With no X wall amount, the radius and torsion sums are zeroed, and GosinYK is set
            ' equal to JusinY so the distance computed below comes out exactly 0. Otherwise the
            ' radius is sqrt((SumKabeNejiriXK + SumKabeNejiriYK) / SumKabeRyoXK), truncated to 3
            ' decimals: a sum of 50 over 8 gives sqrt(6.25) = 2.5, and a quotient of 2 gives
            ' 1.41421…, which becomes 1.414.
            If SharedState.SumKabeRyoXK(i) = 0 Then
                SharedState.DanryokuHankeiXK(i) = 0
                ' Zeroing this sum also affects the Y radius computed later in this pass, because
                ' that radius adds SumKabeNejiriXK into its numerator.
                SharedState.SumKabeKryoriXK(i) = 0
                SharedState.SumKabeNejiriXK(i) = 0
                SharedState.GosinYK(i) = SharedState.JusinY(i)
                ' GosinY (without K) is only written here and is not read anywhere in this method.
                SharedState.GosinY(i) = SharedState.JusinY(i)
            Else
                'Y方向
                SharedState.DanryokuHankeiXK(i) = Fix(Math.Sqrt((SharedState.SumKabeNejiriXK(i) + SharedState.SumKabeNejiriYK(i)) / SharedState.SumKabeRyoXK(i)) * 1000) / 1000
            End If
            ' Y twin of the block above. The radius numerator is the same torsion sum and only the
            ' denominator becomes SumKabeRyoYK, so a zeroed SumKabeNejiriYK here also feeds into
            ' the next floor's values only through SharedState, not into this floor's X radius,
            ' which was already computed.
            If SharedState.SumKabeRyoYK(i) = 0 Then
                SharedState.DanryokuHankeiYK(i) = 0
                SharedState.SumKabeKryoriYK(i) = 0
                SharedState.SumKabeNejiriYK(i) = 0
                ' Setting GosinXK to JusinX makes HensinKyoriYK equal 0 for a floor without Y
                ' walls.
                SharedState.GosinXK(i) = SharedState.JusinX(i)
                SharedState.GosinX(i) = SharedState.JusinX(i)
            Else
                'X方向
                SharedState.DanryokuHankeiYK(i) = Fix(Math.Sqrt((SharedState.SumKabeNejiriYK(i) + SharedState.SumKabeNejiriXK(i)) / SharedState.SumKabeRyoYK(i)) * 1000) / 1000
            End If
            '偏心距離
            'Y方向の距離 X方向の地震力に対する計算
            SharedState.HensinKyoriXK(i) = Math.Abs(SharedState.GosinYK(i) - (SharedState.JusinY(i)))
            'X方向の距離 Y方向の地震力に対する計算
            SharedState.HensinKyoriYK(i) = Math.Abs(SharedState.GosinXK(i) - (SharedState.JusinX(i)))
            '偏心率の計算
            'X方向 Y方向に地震力が働く
            If SharedState.DanryokuHankeiXK(i) = 0 Then
                ' Without a radius, the ratio falls back to distance over the Y plan width
                ' (MaxWidthY2 − MaxWidthY1), and a zero width gives a ratio of 0 to avoid dividing
                ' by zero.
                If SharedState.MaxWidthY2(i) - SharedState.MaxWidthY1(i) = 0 Then
                    SharedState.HensinRituXK(i) = 0
                Else
                    ' Rounds the distance/width quotient to 3 decimals: a distance of 1.2 over a
                    ' width of 8 gives 1200/8 = 150, plus 0.5 is 150.5, Fix gives 150, and the
                    ' result is 0.15.
                    SharedState.HensinRituXK(i) = Fix((SharedState.HensinKyoriXK(i) * 1000 / (SharedState.MaxWidthY2(i) - SharedState.MaxWidthY1(i)) + 0.5)) / 1000
                End If
            Else
                ' The ratio is divided by the radius here rather than by the plan width. Only this
                ' branch, and its Y twin, refresh the allowable distance on the next line.
                SharedState.HensinRituXK(i) = Fix((SharedState.HensinKyoriXK(i) / SharedState.DanryokuHankeiXK(i) + 0.5)) / 1000
                ' Stored in thousandths and not divided back: a KyoyoHensinRitu of 0.3 and a
                ' radius of 2.5 give 750. In the radius-zero branch this value is left as it was.
                SharedState.KyoyoHensinKyoriXK(i) = Fix(SharedState.KyoyoHensinRitu * SharedState.DanryokuHankeiXK(i) * 1000)

            End If
            'Y方向 X方向に地震力が働く
            If SharedState.DanryokuHankeiYK(i) = 0 Then
                ' Y twin of the X ratio, using the X plan width (MaxWidthX2 − MaxWidthX1) as the
                ' fallback divisor.
                If SharedState.MaxWidthX2(i) - SharedState.MaxWidthX1(i) = 0 Then
                    SharedState.HensinRituYK(i) = 0
                Else
                    ' Same 3-decimal rounding as the X fallback, for example a distance of 0.6
                    ' over a width of 4 gives 0.15.
                    SharedState.HensinRituYK(i) = Fix((SharedState.HensinKyoriYK(i) * 1000 / (SharedState.MaxWidthX2(i) - SharedState.MaxWidthX1(i)) + 0.5)) / 1000
                End If
            Else
                ' Divides by the Y radius, which is nonzero in this branch.
                SharedState.HensinRituYK(i) = Fix((SharedState.HensinKyoriYK(i) / SharedState.DanryokuHankeiYK(i) + 0.5)) / 1000
                ' Also kept in thousandths and only updated when a radius exists.
                SharedState.KyoyoHensinKyoriYK(i) = Fix(SharedState.KyoyoHensinRitu * SharedState.DanryokuHankeiYK(i) * 1000)

            End If
        Next

        ' Maps each floor's ratios to reduction factors by band: below 0.15, below 0.3, below
        ' 0.45, below 0.6, and 0.6 or more. The resulting factors then scale the wall amounts.
        For i = 1 To 3
            'X方向 Y方向に地震力が働く
            '配置低減係数
            If SharedState.HensinRituXK(i) < 0.15 Then
                ' Ratios below 0.15 apply no reduction. At 0.15 the next band's formula gives
                ' 1/(0.4995 + 0.5), which truncates to 1.000, so the two bands meet.
                SharedState.HaitiTeigenX(i) = 1
            ElseIf SharedState.HensinRituXK(i) < 0.3 Then
                ' For a ratio of 0.2: 3.33 × 0.2 + 0.5 = 1.166, and 1000/1.166 = 857.6, which
                ' truncates to 0.857. This band does not depend on the floor-use options.
                SharedState.HaitiTeigenX(i) = Fix((1000 / (3.33 * SharedState.HensinRituXK(i) + 0.5))) / 1000
            ElseIf SharedState.HensinRituXK(i) < 0.45 Then
                ' Three option groups are used: WFloorUse 1 without Hukinuke; WFloorUse 2 without
                ' it, or WFloorUse 1 with it; and WFloorUse 3, or WFloorUse 2 with it. Any other
                ' WFloorUse value matches no branch and leaves the factor as it was.
                If SharedState.WFloorUse = 1 And SharedState.WYukaSiyoHukinuke = False Then
                    ' For a ratio of 0.4: (3.3 − 0.4)/(9.99 × 0.4 + 1.5) = 2.9/5.496 = 0.5277,
                    ' which truncates to 0.527.
                    SharedState.HaitiTeigenX(i) = Fix((1000 * (3.3 - SharedState.HensinRituXK(i)) / (9.99 * SharedState.HensinRituXK(i) + 1.5))) / 1000
                ElseIf (SharedState.WFloorUse = 2 And SharedState.WYukaSiyoHukinuke = False) Or (SharedState.WFloorUse = 1 And SharedState.WYukaSiyoHukinuke = True) Then
                    ' For a ratio of 0.4: 1.9/(6.66 × 0.4 + 1) = 1.9/3.664 = 0.5186, which gives
                    ' 0.518.
                    SharedState.HaitiTeigenX(i) = Fix((1000 * (2.3 - SharedState.HensinRituXK(i)) / (6.66 * SharedState.HensinRituXK(i) + 1))) / 1000
                ElseIf SharedState.WFloorUse = 3 Or (SharedState.WFloorUse = 2 And SharedState.WYukaSiyoHukinuke = True) Then
                    ' For a ratio of 0.4: (3.6 − 0.8)/5.496 = 0.5095, which gives 0.509.
                    SharedState.HaitiTeigenX(i) = Fix((1000 * (3.6 - 2 * SharedState.HensinRituXK(i)) / (9.99 * SharedState.HensinRituXK(i) + 1.5))) / 1000
                End If
            ElseIf SharedState.HensinRituXK(i) < 0.6 Then
                ' Linear formulas for ratios from 0.45 up to 0.6, using the same three option
                ' groups as the previous band.
                If SharedState.WFloorUse = 1 And SharedState.WYukaSiyoHukinuke = False Then
                    ' For a ratio of 0.5: 2.8/6 = 0.4667, which truncates to 0.466.
                    SharedState.HaitiTeigenX(i) = Fix((((3.3 - SharedState.HensinRituXK(i)) * 1000 / 6))) / 1000
                ElseIf (SharedState.WFloorUse = 2 And SharedState.WYukaSiyoHukinuke = False) Or (SharedState.WFloorUse = 1 And SharedState.WYukaSiyoHukinuke = True) Then
                    ' For a ratio of 0.5: 1.8/4 = 0.45.
                    SharedState.HaitiTeigenX(i) = Fix((((2.3 - SharedState.HensinRituXK(i)) * 1000 / 4))) / 1000
                ElseIf SharedState.WFloorUse = 3 Or (SharedState.WFloorUse = 2 And SharedState.WYukaSiyoHukinuke = True) Then
                    ' For a ratio of 0.5: (3.6 − 1.0)/6 = 0.4333, which truncates to 0.433.
                    SharedState.HaitiTeigenX(i) = Fix((((3.6 - 2 * SharedState.HensinRituXK(i)) * 1000 / 6))) / 1000
                End If
            Else
                ' From a ratio of 0.6 upward the factor is constant.
                If SharedState.WFloorUse = 1 And SharedState.WYukaSiyoHukinuke = False Then
                    ' Equals the 0.45–0.6 formula at 0.6: (3.3 − 0.6)/6 = 0.45.
                    SharedState.HaitiTeigenX(i) = 0.45
                ElseIf (SharedState.WFloorUse = 2 And SharedState.WYukaSiyoHukinuke = False) Or (SharedState.WFloorUse = 1 And SharedState.WYukaSiyoHukinuke = True) Then
                    ' Equals (2.3 − 0.6)/4 = 0.425 at the band edge.
                    SharedState.HaitiTeigenX(i) = 0.425
                Else
                    ' Unlike the banded cases, this Else also catches any WFloorUse value outside
                    ' 1–3, giving 0.4, which equals (3.6 − 1.2)/6 at a ratio of 0.6.
                    SharedState.HaitiTeigenX(i) = 0.4
                End If
            End If

            'Y方向 X方向に地震力が働く
            '配置低減係数
            If SharedState.HensinRituYK(i) < 0.15 Then
                ' Same bands and formulas as the X factor, applied to HensinRituYK.
                SharedState.HaitiTeigenY(i) = 1
            ElseIf SharedState.HensinRituYK(i) < 0.3 Then
                ' For example, a ratio of 0.25 gives 1000/(0.8325 + 0.5) = 750.5, and the factor
                ' is 0.750.
                SharedState.HaitiTeigenY(i) = Fix((1000 / (3.33 * SharedState.HensinRituYK(i) + 0.5))) / 1000
            ElseIf SharedState.HensinRituYK(i) < 0.45 Then
                ' Same option grouping as for X; an unmatched WFloorUse leaves HaitiTeigenY
                ' unchanged.
                If SharedState.WFloorUse = 1 And SharedState.WYukaSiyoHukinuke = False Then
                    ' For a ratio of 0.35: 2.95/(3.4965 + 1.5) = 0.5904, which gives 0.590.
                    SharedState.HaitiTeigenY(i) = Fix((1000 * (3.3 - SharedState.HensinRituYK(i)) / (9.99 * SharedState.HensinRituYK(i) + 1.5))) / 1000
                ElseIf (SharedState.WFloorUse = 2 And SharedState.WYukaSiyoHukinuke = False) Or (SharedState.WFloorUse = 1 And SharedState.WYukaSiyoHukinuke = True) Then
                    ' For a ratio of 0.35: 1.95/(2.331 + 1) = 0.5854, which gives 0.585.
                    SharedState.HaitiTeigenY(i) = Fix((1000 * (2.3 - SharedState.HensinRituYK(i)) / (6.66 * SharedState.HensinRituYK(i) + 1))) / 1000
                ElseIf SharedState.WFloorUse = 3 Or (SharedState.WFloorUse = 2 And SharedState.WYukaSiyoHukinuke = True) Then
                    ' For a ratio of 0.35: 2.9/4.9965 = 0.5804, which gives 0.580.
                    SharedState.HaitiTeigenY(i) = Fix((1000 * (3.6 - 2 * SharedState.HensinRituYK(i)) / (9.99 * SharedState.HensinRituYK(i) + 1.5))) / 1000
                End If
            ElseIf SharedState.HensinRituYK(i) < 0.6 Then
                ' For a ratio of 0.55: 2.75/6 = 0.4583, which gives 0.458.
                If SharedState.WFloorUse = 1 And SharedState.WYukaSiyoHukinuke = False Then
                    SharedState.HaitiTeigenY(i) = Fix((((3.3 - SharedState.HensinRituYK(i)) * 1000 / 6))) / 1000
                ElseIf (SharedState.WFloorUse = 2 And SharedState.WYukaSiyoHukinuke = False) Or (SharedState.WFloorUse = 1 And SharedState.WYukaSiyoHukinuke = True) Then
                    ' For a ratio of 0.55: 1.75/4 = 0.4375, which gives 0.437.
                    SharedState.HaitiTeigenY(i) = Fix((((2.3 - SharedState.HensinRituYK(i)) * 1000 / 4))) / 1000
                ElseIf SharedState.WFloorUse = 3 Or (SharedState.WFloorUse = 2 And SharedState.WYukaSiyoHukinuke = True) Then
                    ' For a ratio of 0.55: 2.5/6 = 0.4167, which gives 0.416.
                    SharedState.HaitiTeigenY(i) = Fix((((3.6 - 2 * SharedState.HensinRituYK(i)) * 1000 / 6))) / 1000
                End If
            Else
                ' Constant factors for ratios of 0.6 or more, matching the X side.
                If SharedState.WFloorUse = 1 And SharedState.WYukaSiyoHukinuke = False Then
                    SharedState.HaitiTeigenY(i) = 0.45
                ElseIf (SharedState.WFloorUse = 2 And SharedState.WYukaSiyoHukinuke = False) Or (SharedState.WFloorUse = 1 And SharedState.WYukaSiyoHukinuke = True) Then
                    SharedState.HaitiTeigenY(i) = 0.425
                Else
                    SharedState.HaitiTeigenY(i) = 0.4
                End If
            End If

            ' HanteiKabeRyo = SumKabeRyo × reduction factor × WWWRekaTeigen, cut to 2 decimals
            ' after adding 0.1 to the hundredths. When RekkaHokyoChk is set, the last multiplier
            ' is capped at 0.9. Any TaiShindanKOHO other than 1, 2 or 3 leaves HanteiKabeRyo
            ' unchanged.
            If SharedState.TaiShindanKOHO = 1 Or SharedState.TaiShindanKOHO = 3 Then
                'X方向に地震力が働く
                If SharedState.RekkaHokyoChk And SharedState.WWWRekaTeigen > 0.9 Then
                    ' For an amount of 10.0, a factor of 0.857 and the cap of 0.9: 7.713 × 100 +
                    ' 0.1 = 771.4, which truncates to 7.71.
                    SharedState.HanteiKabeRyoXK(i) = Fix((SharedState.SumKabeRyoXK(i) * SharedState.HaitiTeigenX(i) * 0.9) * 100 + 0.1) / 100
                    'Y方向に地震力が働く
                    SharedState.HanteiKabeRyoYK(i) = Fix((SharedState.SumKabeRyoYK(i) * SharedState.HaitiTeigenY(i) * 0.9) * 100 + 0.1) / 100
                Else
                    ' For an amount of 10.0, a factor of 0.857 and a WWWRekaTeigen of 0.8: 685.6 +
                    ' 0.1 = 685.7, which gives 6.85.
                    SharedState.HanteiKabeRyoXK(i) = Fix((SharedState.SumKabeRyoXK(i) * SharedState.HaitiTeigenX(i) * SharedState.WWWRekaTeigen) * 100 + 0.1) / 100
                    'Y方向に地震力が働く
                    SharedState.HanteiKabeRyoYK(i) = Fix((SharedState.SumKabeRyoYK(i) * SharedState.HaitiTeigenY(i) * SharedState.WWWRekaTeigen) * 100 + 0.1) / 100
                End If
            ElseIf SharedState.TaiShindanKOHO = 2 Then
                'X方向に地震力が働く
                If SharedState.RekkaHokyoChk And SharedState.WWWRekaTeigen > 0.9 Then
                    ' Method 2 applies the same formulas as methods 1 and 3; only the amounts
                    ' displayed later differ.
                    SharedState.HanteiKabeRyoXK(i) = Fix((SharedState.SumKabeRyoXK(i) * SharedState.HaitiTeigenX(i) * 0.9) * 100 + 0.1) / 100
                    'Y方向に地震力が働く
                    SharedState.HanteiKabeRyoYK(i) = Fix((SharedState.SumKabeRyoYK(i) * SharedState.HaitiTeigenY(i) * 0.9) * 100 + 0.1) / 100
                Else
                    ' Same uncapped product as for methods 1 and 3.
                    SharedState.HanteiKabeRyoXK(i) = Fix((SharedState.SumKabeRyoXK(i) * SharedState.HaitiTeigenX(i) * SharedState.WWWRekaTeigen) * 100 + 0.1) / 100
                    'Y方向に地震力が働く
                    SharedState.HanteiKabeRyoYK(i) = Fix((SharedState.SumKabeRyoYK(i) * SharedState.HaitiTeigenY(i) * SharedState.WWWRekaTeigen) * 100 + 0.1) / 100
                End If
            End If


        Next

        '耐力壁量の表示
        If SharedState.TaiShindanKOHO = 1 Or SharedState.TaiShindanKOHO = 3 Then
            ' For methods 1 and 3, the P column shows the total wall amount minus SumZatuKabeRyo
            ' and the E column shows SumZatuKabeRyo, so the two columns add up to SumKabeRyo.
            Label評1階XP.Text = Format(SharedState.SumKabeRyoXK(1) - SharedState.SumZatuKabeRyoXK(1), Messages.AmountFormat())
            Label評1階XE.Text = Format(SharedState.SumZatuKabeRyoXK(1), Messages.AmountFormat())
            Label評1階YP.Text = Format(SharedState.SumKabeRyoYK(1) - SharedState.SumZatuKabeRyoYK(1), Messages.AmountFormat())
            Label評1階YE.Text = Format(SharedState.SumZatuKabeRyoYK(1), Messages.AmountFormat())
            Label評2階XP.Text = Format(SharedState.SumKabeRyoXK(2) - SharedState.SumZatuKabeRyoXK(2), Messages.AmountFormat())
            Label評2階XE.Text = Format(SharedState.SumZatuKabeRyoXK(2), Messages.AmountFormat())
            Label評2階YP.Text = Format(SharedState.SumKabeRyoYK(2) - SharedState.SumZatuKabeRyoYK(2), Messages.AmountFormat())
            Label評2階YE.Text = Format(SharedState.SumZatuKabeRyoYK(2), Messages.AmountFormat())
            Label評3階XP.Text = Format(SharedState.SumKabeRyoXK(3) - SharedState.SumZatuKabeRyoXK(3), Messages.AmountFormat())
            Label評3階XE.Text = Format(SharedState.SumZatuKabeRyoXK(3), Messages.AmountFormat())
            Label評3階YP.Text = Format(SharedState.SumKabeRyoYK(3) - SharedState.SumZatuKabeRyoYK(3), Messages.AmountFormat())
            Label評3階YE.Text = Format(SharedState.SumZatuKabeRyoYK(3), Messages.AmountFormat())
        ElseIf SharedState.TaiShindanKOHO = 2 Then
            ' Method 2 splits the total by SumHasiraRyo instead of SumZatuKabeRyo. With any other
            ' method value, these labels keep their earlier text.
            Label評1階XP.Text = Format(SharedState.SumKabeRyoXK(1) - SharedState.SumHasiraRyoXK(1), Messages.AmountFormat())
            Label評1階XE.Text = Format(SharedState.SumHasiraRyoXK(1), Messages.AmountFormat())
            Label評1階YP.Text = Format(SharedState.SumKabeRyoYK(1) - SharedState.SumHasiraRyoYK(1), Messages.AmountFormat())
            Label評1階YE.Text = Format(SharedState.SumHasiraRyoYK(1), Messages.AmountFormat())
            Label評2階XP.Text = Format(SharedState.SumKabeRyoXK(2) - SharedState.SumHasiraRyoXK(2), Messages.AmountFormat())
            Label評2階XE.Text = Format(SharedState.SumHasiraRyoXK(2), Messages.AmountFormat())
            Label評2階YP.Text = Format(SharedState.SumKabeRyoYK(2) - SharedState.SumHasiraRyoYK(2), Messages.AmountFormat())
            Label評2階YE.Text = Format(SharedState.SumHasiraRyoYK(2), Messages.AmountFormat())
            Label評3階XP.Text = Format(SharedState.SumKabeRyoXK(3) - SharedState.SumHasiraRyoXK(3), Messages.AmountFormat())
            Label評3階XE.Text = Format(SharedState.SumHasiraRyoXK(3), Messages.AmountFormat())
            Label評3階YP.Text = Format(SharedState.SumKabeRyoYK(3) - SharedState.SumHasiraRyoYK(3), Messages.AmountFormat())
            Label評3階YE.Text = Format(SharedState.SumHasiraRyoYK(3), Messages.AmountFormat())
        End If
        ' Shows the reduction factors from the second loop, using ReductionFormat rather than the
        ' amount format.
        Label評1階XD.Text = Format(SharedState.HaitiTeigenX(1), Messages.ReductionFormat())
        Label評1階YD.Text = Format(SharedState.HaitiTeigenY(1), Messages.ReductionFormat())
        Label評2階XD.Text = Format(SharedState.HaitiTeigenX(2), Messages.ReductionFormat())
        Label評2階YD.Text = Format(SharedState.HaitiTeigenY(2), Messages.ReductionFormat())
        Label評3階XD.Text = Format(SharedState.HaitiTeigenX(3), Messages.ReductionFormat())
        Label評3階YD.Text = Format(SharedState.HaitiTeigenY(3), Messages.ReductionFormat())
        ' Uses the same condition as the cap in the second loop, so the label shows
        ' ReinforcedLabel in red exactly when 0.9 replaced WWWRekaTeigen.
        If SharedState.RekkaHokyoChk And SharedState.WWWRekaTeigen > 0.9 Then
            Label評1階XPd.Text = Messages.ReinforcedLabel()
            Label評1階YPd.Text = Messages.ReinforcedLabel()
            Label評2階XPd.Text = Messages.ReinforcedLabel()
            Label評2階YPd.Text = Messages.ReinforcedLabel()
            Label評3階XPd.Text = Messages.ReinforcedLabel()
            Label評3階YPd.Text = Messages.ReinforcedLabel()
            Label評1階XPd.ForeColor = Color.Red
            Label評1階YPd.ForeColor = Color.Red
            Label評2階XPd.ForeColor = Color.Red
            Label評2階YPd.ForeColor = Color.Red
            Label評3階XPd.ForeColor = Color.Red
            Label評3階YPd.ForeColor = Color.Red
        Else
            ' Without the cap, every floor and direction shows the same WWWRekaTeigen, in black so
            ' that a red colour from an earlier run is reset.
            Label評1階XPd.Text = Format(SharedState.WWWRekaTeigen, Messages.AmountFormat())
            Label評1階YPd.Text = Format(SharedState.WWWRekaTeigen, Messages.AmountFormat())
            Label評2階XPd.Text = Format(SharedState.WWWRekaTeigen, Messages.AmountFormat())
            Label評2階YPd.Text = Format(SharedState.WWWRekaTeigen, Messages.AmountFormat())
            Label評3階XPd.Text = Format(SharedState.WWWRekaTeigen, Messages.AmountFormat())
            Label評3階YPd.Text = Format(SharedState.WWWRekaTeigen, Messages.AmountFormat())
            Label評1階XPd.ForeColor = Color.Black
            Label評1階YPd.ForeColor = Color.Black
            Label評2階XPd.ForeColor = Color.Black
            Label評2階YPd.ForeColor = Color.Black
            Label評3階XPd.ForeColor = Color.Black
            Label評3階YPd.ForeColor = Color.Black
        End If
        'X方向に地震力が働く
        Label評1階XQr.Text = Format(SharedState.HanteiKabeRyoXK(1), Messages.AmountFormat())
        'Y方向に地震力が働く
        Label評1階YQr.Text = Format(SharedState.HanteiKabeRyoYK(1), Messages.AmountFormat())
        ' The adjusted amounts that are compared with HituyoTairyoku below.
        Label評2階XQr.Text = Format(SharedState.HanteiKabeRyoXK(2), Messages.AmountFormat())
        Label評2階YQr.Text = Format(SharedState.HanteiKabeRyoYK(2), Messages.AmountFormat())
        Label評3階XQr.Text = Format(SharedState.HanteiKabeRyoXK(3), Messages.AmountFormat())
        Label評3階YQr.Text = Format(SharedState.HanteiKabeRyoYK(3), Messages.AmountFormat())

        '1階の計算
        If Val(SharedState.HituyoTairyoku(1)) > 0 Then
            'X方向に地震力が働く
            If SharedState.TaiShindan = 1 Then
                '第一次診断法であるなら
                L = SharedState.HanteiKabeRyoXK(1) / SharedState.HituyoTairyoku(1)
                ' In the first method, a quotient from 0.999 up to but not including 1 is
                ' truncated without the 0.01 bump. For 0.99995, the bump would make 99.995 + 0.01
                ' = 100.005 and show 1.00, while the guard keeps it at 0.99. The second method
                ' instead adds 0.1 before truncating, so 97.95 becomes 98.05 and shows 0.98.
                If L >= 0.999 And L < 1 Then
                    Label評1階X点.Text = Format(Fix(SharedState.HanteiKabeRyoXK(1) * 100 / SharedState.HituyoTairyoku(1)) / 100, Messages.AmountFormat())
                Else
                    ' For an amount of 6.85 and a requirement of 7.0: 97.857 + 0.01 = 97.867,
                    ' which truncates to 0.97.
                    Label評1階X点.Text = Format(Fix((SharedState.HanteiKabeRyoXK(1) * 100 / SharedState.HituyoTairyoku(1) + 0.01)) / 100, Messages.AmountFormat())
                End If
            ElseIf SharedState.TaiShindan = 2 Then
                '第二次診断法であるなら
                Label評1階X点.Text = Format(Fix((SharedState.HanteiKabeRyoXK(1) * 100 / SharedState.HituyoTairyoku(1) + 0.1)) / 100, Messages.AmountFormat())
            End If
            'Y方向に地震力が働く
            If SharedState.TaiShindan = 1 Then
                '第一次診断法であるなら
                L = SharedState.HanteiKabeRyoYK(1) / SharedState.HituyoTairyoku(1)
                ' Same first-method guard for the Y direction. L is overwritten here, so the X
                ' quotient is no longer available.
                If L >= 0.999 And L < 1 Then
                    Label評1階Y点.Text = Format(Fix(SharedState.HanteiKabeRyoYK(1) * 100 / SharedState.HituyoTairyoku(1)) / 100, Messages.AmountFormat())
                Else
                    ' For an amount of 7.71 and a requirement of 7.0: 110.14 + 0.01 = 110.15,
                    ' which gives 1.10.
                    Label評1階Y点.Text = Format(Fix((SharedState.HanteiKabeRyoYK(1) * 100 / SharedState.HituyoTairyoku(1) + 0.01)) / 100, Messages.AmountFormat())
                End If
            ElseIf SharedState.TaiShindan = 2 Then
                '第二次診断法であるなら
                Label評1階Y点.Text = Format(Fix((SharedState.HanteiKabeRyoYK(1) * 100 / SharedState.HituyoTairyoku(1) + 0.1)) / 100, Messages.AmountFormat())
            End If
            ' The rating reads the score back with Val from the formatted label text, so it
            ' follows the displayed, truncated value. If TaiShindan is neither 1 nor 2, the score
            ' text was not rewritten and an older value is rated. HokokusyoBango 3 uses three
            ' bands; any other value uses four.
            If SharedState.HokokusyoBango = 3 Then
                If Val(Label評1階X点.Text) < 0.7 Then
                    ' Scores below 0.7 get the lowest rating in red.
                    Label評1階X判定.Text = Messages.Report3RatingBelow07()
                    Label評1階X判定.ForeColor = Color.Red
                ElseIf Val(Label評1階X点.Text) < 1.0 Then
                    Label評1階X判定.Text = Messages.Report3RatingBelow10()
                    ' Scores from 0.7 up to but not including 1.0 are shown in a light orange.
                    Label評1階X判定.ForeColor = Color.FromArgb(255, 192, 128)
                Else
                    ' Report 3 has no band above 1.5, so every score of 1.0 or more gets this
                    ' rating.
                    Label評1階X判定.Text = Messages.Report3RatingAbove10()
                    Label評1階X判定.ForeColor = Color.Yellow
                End If
                ' The Y direction uses the same three bands as X.
                If Val(Label評1階Y点.Text) < 0.7 Then
                    Label評1階Y判定.Text = Messages.Report3RatingBelow07()
                    Label評1階Y判定.ForeColor = Color.Red
                ElseIf Val(Label評1階Y点.Text) < 1.0 Then
                    Label評1階Y判定.Text = Messages.Report3RatingBelow10()
                    Label評1階Y判定.ForeColor = Color.FromArgb(255, 192, 128)
                Else
                    Label評1階Y判定.Text = Messages.Report3RatingAbove10()
                    Label評1階Y判定.ForeColor = Color.Yellow
                End If
            Else
                ' The four-band scale adds a split at 1.5 above the report-3 bands.
                If Val(Label評1階X点.Text) < 0.7 Then
                    Label評1階X判定.Text = Messages.RatingBelow07()
                    Label評1階X判定.ForeColor = Color.Red
                ElseIf Val(Label評1階X点.Text) < 1.0 Then
                    Label評1階X判定.Text = Messages.RatingBelow10()
                    Label評1階X判定.ForeColor = Color.FromArgb(255, 192, 128)
                ElseIf Val(Label評1階X点.Text) < 1.5 Then
                    Label評1階X判定.Text = Messages.RatingBelow15()
                    Label評1階X判定.ForeColor = Color.Yellow
                Else
                    ' Scores of 1.5 or more are shown in light cyan.
                    Label評1階X判定.Text = Messages.RatingAbove15()
                    Label評1階X判定.ForeColor = Color.FromArgb(128, 255, 255)
                End If
                ' The Y direction uses the same four bands as X.
                If Val(Label評1階Y点.Text) < 0.7 Then
                    Label評1階Y判定.Text = Messages.RatingBelow07()
                    Label評1階Y判定.ForeColor = Color.Red
                ElseIf Val(Label評1階Y点.Text) < 1.0 Then
                    Label評1階Y判定.Text = Messages.RatingBelow10()
                    Label評1階Y判定.ForeColor = Color.FromArgb(255, 192, 128)
                ElseIf Val(Label評1階Y点.Text) < 1.5 Then
                    Label評1階Y判定.Text = Messages.RatingBelow15()
                    Label評1階Y判定.ForeColor = Color.Yellow
                Else
                    Label評1階Y判定.Text = Messages.RatingAbove15()
                    Label評1階Y判定.ForeColor = Color.FromArgb(128, 255, 255)
                End If
            End If
            ' A black background is set only when a score exists; the Else branch restores the
            ' default control colour.
            Label評1階X判定.BackColor = Color.Black
            Label評1階Y判定.BackColor = Color.Black
        Else
            ' A requirement of zero or less, or an unreadable one, blanks the floor's score and
            ' rating and also avoids dividing by zero.
            Label評1階X点.Text = ""
            Label評1階X判定.Text = ""
            Label評1階Y点.Text = ""
            Label評1階Y判定.Text = ""
            Label評1階X判定.BackColor = Color.FromKnownColor(KnownColor.Control)
            Label評1階Y判定.BackColor = Color.FromKnownColor(KnownColor.Control)
        End If


        '2階の計算

        If Val(SharedState.HituyoTairyoku(2)) > 0 Then
            'X方向に地震力が働く
            If SharedState.TaiShindan = 1 Then
                '第一次診断法であるなら
                L = SharedState.HanteiKabeRyoXK(2) / SharedState.HituyoTairyoku(2)
                ' Floor 2 repeats the floor 1 scoring and rating with index 2.
                If L >= 0.999 And L < 1 Then
                    Label評2階X点.Text = Format(Fix(SharedState.HanteiKabeRyoXK(2) * 100 / SharedState.HituyoTairyoku(2)) / 100, Messages.AmountFormat())
                Else
                    ' The 0.01 bump and truncation are the same as for floor 1.
                    Label評2階X点.Text = Format(Fix((SharedState.HanteiKabeRyoXK(2) * 100 / SharedState.HituyoTairyoku(2) + 0.01)) / 100, Messages.AmountFormat())
                End If
            ElseIf SharedState.TaiShindan = 2 Then
                '第二次診断法であるなら
                Label評2階X点.Text = Format(Fix((SharedState.HanteiKabeRyoXK(2) * 100 / SharedState.HituyoTairyoku(2) + 0.1)) / 100, Messages.AmountFormat())
            End If
            'Y方向に地震力が働く
            If SharedState.TaiShindan = 1 Then
                '第一次診断法であるなら
                L = SharedState.HanteiKabeRyoYK(2) / SharedState.HituyoTairyoku(2)
                ' Floor 2, Y direction, first-method guard.
                If L >= 0.999 And L < 1 Then
                    Label評2階Y点.Text = Format(Fix(SharedState.HanteiKabeRyoYK(2) * 100 / SharedState.HituyoTairyoku(2)) / 100, Messages.AmountFormat())
                Else
                    Label評2階Y点.Text = Format(Fix((SharedState.HanteiKabeRyoYK(2) * 100 / SharedState.HituyoTairyoku(2) + 0.01)) / 100, Messages.AmountFormat())
                End If
            ElseIf SharedState.TaiShindan = 2 Then
                '第二次診断法であるなら
                Label評2階Y点.Text = Format(Fix((SharedState.HanteiKabeRyoYK(2) * 100 / SharedState.HituyoTairyoku(2) + 0.1)) / 100, Messages.AmountFormat())
            End If
            ' The floor 2 rating also parses its score label text with Val.
            If SharedState.HokokusyoBango = 3 Then
                If Val(Label評2階X点.Text) < 0.7 Then
                    Label評2階X判定.Text = Messages.Report3RatingBelow07()
                    Label評2階X判定.ForeColor = Color.Red
                ElseIf Val(Label評2階X点.Text) < 1.0 Then
                    Label評2階X判定.Text = Messages.Report3RatingBelow10()
                    Label評2階X判定.ForeColor = Color.FromArgb(255, 192, 128)
                Else
                    Label評2階X判定.Text = Messages.Report3RatingAbove10()
                    Label評2階X判定.ForeColor = Color.Yellow
                End If
                If Val(Label評2階Y点.Text) < 0.7 Then
                    Label評2階Y判定.Text = Messages.Report3RatingBelow07()
                    Label評2階Y判定.ForeColor = Color.Red
                ElseIf Val(Label評2階Y点.Text) < 1.0 Then
                    Label評2階Y判定.Text = Messages.Report3RatingBelow10()
                    Label評2階Y判定.ForeColor = Color.FromArgb(255, 192, 128)
                Else
                    Label評2階Y判定.Text = Messages.Report3RatingAbove10()
                    Label評2階Y判定.ForeColor = Color.Yellow
                End If
            Else
                ' Floor 2 four-band scale.
                If Val(Label評2階X点.Text) < 0.7 Then
                    Label評2階X判定.Text = Messages.RatingBelow07()
                    Label評2階X判定.ForeColor = Color.Red
                ElseIf Val(Label評2階X点.Text) < 1.0 Then
                    Label評2階X判定.Text = Messages.RatingBelow10()
                    Label評2階X判定.ForeColor = Color.FromArgb(255, 192, 128)
                ElseIf Val(Label評2階X点.Text) < 1.5 Then
                    Label評2階X判定.Text = Messages.RatingBelow15()
                    Label評2階X判定.ForeColor = Color.Yellow
                Else
                    Label評2階X判定.Text = Messages.RatingAbove15()
                    Label評2階X判定.ForeColor = Color.FromArgb(128, 255, 255)
                End If
                If Val(Label評2階Y点.Text) < 0.7 Then
                    Label評2階Y判定.Text = Messages.RatingBelow07()
                    Label評2階Y判定.ForeColor = Color.Red
                ElseIf Val(Label評2階Y点.Text) < 1.0 Then
                    Label評2階Y判定.Text = Messages.RatingBelow10()
                    Label評2階Y判定.ForeColor = Color.FromArgb(255, 192, 128)
                ElseIf Val(Label評2階Y点.Text) < 1.5 Then
                    Label評2階Y判定.Text = Messages.RatingBelow15()
                    Label評2階Y判定.ForeColor = Color.Yellow
                Else
                    Label評2階Y判定.Text = Messages.RatingAbove15()
                    Label評2階Y判定.ForeColor = Color.FromArgb(128, 255, 255)
                End If
            End If
            ' Floor 2 is rated, so the background is black.
            Label評2階X判定.BackColor = Color.Black
            Label評2階Y判定.BackColor = Color.Black
        Else
            ' Floor 2 has no positive requirement, so its score and rating are cleared.
            Label評2階X点.Text = ""
            Label評2階X判定.Text = ""
            Label評2階Y点.Text = ""
            Label評2階Y判定.Text = ""
            Label評2階X判定.BackColor = Color.FromKnownColor(KnownColor.Control)
            Label評2階Y判定.BackColor = Color.FromKnownColor(KnownColor.Control)
        End If

        '3階の計算

        If Val(SharedState.HituyoTairyoku(3)) > 0 Then
            'X方向に地震力が働く
            If SharedState.TaiShindan = 1 Then
                '第一次診断法であるなら
                L = SharedState.HanteiKabeRyoXK(3) / SharedState.HituyoTairyoku(3)
                ' Floor 3 repeats the same scoring with index 3.
                If L >= 0.999 And L < 1 Then
                    Label評3階X点.Text = Format(Fix(SharedState.HanteiKabeRyoXK(3) * 100 / SharedState.HituyoTairyoku(3)) / 100, Messages.AmountFormat())
                Else
                    Label評3階X点.Text = Format(Fix((SharedState.HanteiKabeRyoXK(3) * 100 / SharedState.HituyoTairyoku(3) + 0.01)) / 100, Messages.AmountFormat())
                End If
            ElseIf SharedState.TaiShindan = 2 Then
                '第二次診断法であるなら
                Label評3階X点.Text = Format(Fix((SharedState.HanteiKabeRyoXK(3) * 100 / SharedState.HituyoTairyoku(3) + 0.1)) / 100, Messages.AmountFormat())
            End If
            'Y方向に地震力が働く
            If SharedState.TaiShindan = 1 Then
                '第一次診断法であるなら
                L = SharedState.HanteiKabeRyoYK(3) / SharedState.HituyoTairyoku(3)
                ' Floor 3, Y direction, first-method guard.
                If L >= 0.999 And L < 1 Then
                    Label評3階Y点.Text = Format(Fix(SharedState.HanteiKabeRyoYK(3) * 100 / SharedState.HituyoTairyoku(3)) / 100, Messages.AmountFormat())
                Else
                    Label評3階Y点.Text = Format(Fix((SharedState.HanteiKabeRyoYK(3) * 100 / SharedState.HituyoTairyoku(3) + 0.01)) / 100, Messages.AmountFormat())
                End If
            ElseIf SharedState.TaiShindan = 2 Then
                '第二次診断法であるなら
                Label評3階Y点.Text = Format(Fix((SharedState.HanteiKabeRyoYK(3) * 100 / SharedState.HituyoTairyoku(3) + 0.1)) / 100, Messages.AmountFormat())
            End If
            ' Floor 3 report-3 bands.
            If SharedState.HokokusyoBango = 3 Then
                If Val(Label評3階X点.Text) < 0.7 Then
                    Label評3階X判定.Text = Messages.Report3RatingBelow07()
                    Label評3階X判定.ForeColor = Color.Red
                ElseIf Val(Label評3階X点.Text) < 1.0 Then
                    Label評3階X判定.Text = Messages.Report3RatingBelow10()
                    Label評3階X判定.ForeColor = Color.FromArgb(255, 192, 128)
                Else
                    Label評3階X判定.Text = Messages.Report3RatingAbove10()
                    Label評3階X判定.ForeColor = Color.Yellow
                End If
                If Val(Label評3階Y点.Text) < 0.7 Then
                    Label評3階Y判定.Text = Messages.Report3RatingBelow07()
                    Label評3階Y判定.ForeColor = Color.Red
                ElseIf Val(Label評3階Y点.Text) < 1.0 Then
                    Label評3階Y判定.Text = Messages.Report3RatingBelow10()
                    Label評3階Y判定.ForeColor = Color.FromArgb(255, 192, 128)
                Else
                    Label評3階Y判定.Text = Messages.Report3RatingAbove10()
                    Label評3階Y判定.ForeColor = Color.Yellow
                End If
            Else
                ' Floor 3 four-band scale.
                If Val(Label評3階X点.Text) < 0.7 Then
                    Label評3階X判定.Text = Messages.RatingBelow07()
                    Label評3階X判定.ForeColor = Color.Red
                ElseIf Val(Label評3階X点.Text) < 1.0 Then
                    Label評3階X判定.Text = Messages.RatingBelow10()
                    Label評3階X判定.ForeColor = Color.FromArgb(255, 192, 128)
                ElseIf Val(Label評3階X点.Text) < 1.5 Then
                    Label評3階X判定.Text = Messages.RatingBelow15()
                    Label評3階X判定.ForeColor = Color.Yellow
                Else
                    Label評3階X判定.Text = Messages.RatingAbove15()
                    Label評3階X判定.ForeColor = Color.FromArgb(128, 255, 255)
                End If
                If Val(Label評3階Y点.Text) < 0.7 Then
                    Label評3階Y判定.Text = Messages.RatingBelow07()
                    Label評3階Y判定.ForeColor = Color.Red
                ElseIf Val(Label評3階Y点.Text) < 1.0 Then
                    Label評3階Y判定.Text = Messages.RatingBelow10()
                    Label評3階Y判定.ForeColor = Color.FromArgb(255, 192, 128)
                ElseIf Val(Label評3階Y点.Text) < 1.5 Then
                    Label評3階Y判定.Text = Messages.RatingBelow15()
                    Label評3階Y判定.ForeColor = Color.Yellow
                Else
                    Label評3階Y判定.Text = Messages.RatingAbove15()
                    Label評3階Y判定.ForeColor = Color.FromArgb(128, 255, 255)
                End If
            End If
            ' Floor 3 is rated, so the background is black.
            Label評3階X判定.BackColor = Color.Black
            Label評3階Y判定.BackColor = Color.Black
        Else
            ' Floor 3 has no positive requirement, so its score and rating are cleared.
            Label評3階X点.Text = ""
            Label評3階X判定.Text = ""
            Label評3階Y点.Text = ""
            Label評3階Y判定.Text = ""
            Label評3階X判定.BackColor = Color.FromKnownColor(KnownColor.Control)
            Label評3階Y判定.BackColor = Color.FromKnownColor(KnownColor.Control)
        End If


        ' Runs after all scoring, so a checked box blanks every floor 1 value and replaces both
        ' ratings with NonWoodRating in white on black, whatever was computed above.
        If Check非木造割増1.Checked = True Then
            Label評1階XP.Text = ""
            Label評1階XE.Text = ""
            Label評1階XD.Text = ""
            Label評1階XPd.Text = ""
            Label評1階XQr.Text = ""
            Label評1階X点.Text = ""
            Label評1階YP.Text = ""
            Label評1階YE.Text = ""
            Label評1階YD.Text = ""
            Label評1階YPd.Text = ""
            Label評1階YQr.Text = ""
            Label評1階Y点.Text = ""
            Label評1階X判定.Text = Messages.NonWoodRating()
            Label評1階Y判定.Text = Messages.NonWoodRating()
            Label評1階X判定.BackColor = Color.Black
            Label評1階Y判定.BackColor = Color.Black
            Label評1階X判定.ForeColor = Color.White
            Label評1階Y判定.ForeColor = Color.White
        End If
        ' The same override for floor 2; floor 3 has no such checkbox here and always keeps its
        ' computed values.
        If Check非木造割増2.Checked = True Then
            Label評2階XP.Text = ""
            Label評2階XE.Text = ""
            Label評2階XD.Text = ""
            Label評2階XPd.Text = ""
            Label評2階XQr.Text = ""
            Label評2階X点.Text = ""
            Label評2階YP.Text = ""
            Label評2階YE.Text = ""
            Label評2階YD.Text = ""
            Label評2階YPd.Text = ""
            Label評2階YQr.Text = ""
            Label評2階Y点.Text = ""
            Label評2階X判定.Text = Messages.NonWoodRating()
            Label評2階Y判定.Text = Messages.NonWoodRating()
            Label評2階X判定.BackColor = Color.Black
            Label評2階Y判定.BackColor = Color.Black
            Label評2階X判定.ForeColor = Color.White
            Label評2階Y判定.ForeColor = Color.White
        End If


        If (SharedState.WorkSentakuSyile = 1 Or SharedState.WorkSentakuSyile = 3) And SharedState.TaiShindan = 1 And (_shadowItems(SharedState.Kaisu) > 0 Or _highlightItems(SharedState.Kaisu) > 0) Then

        End If


    End Sub

End Class
End Namespace
