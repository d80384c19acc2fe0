' Computes a per-storey requirement value (HituyoTairyoku) for a one-, two- or three-storey
' building and shows it, with the coefficients behind it, on the form's labels. Every input and
' result lives in SharedState. The inputs are floor areas, storey heights, roof type, snow depth
' and several multipliers, and the outputs are the coefficient arrays, the area values and the
' requirement values. Kaidate picks one branch, which derives a height factor per storey, area
' ratios, the HituyoTK and HituyoTAK coefficients, and then the requirement. SumYukaMenseki is
' rescaled in place, so the areas must be loaded afresh before each call.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Takes no arguments and returns nothing; all work goes through SharedState and labels. Step
    ''' order matters because later formulas read values that earlier steps overwrite, for example
    ''' the area ratios are taken before the areas are rescaled.
    ''' </summary>
    Private Sub CalculateShearCapacity()


        Dim i As Integer

        ' A zero ground-floor area leaves before anything is reset, so SharedState and the labels
        ' keep whatever they showed before. The test reads the stored area before this method
        ' divides it by 100.
        If SharedState.SumYukaMenseki(1) = 0 Then Exit Sub


        ' Clearing these arrays makes any storey or K term that the chosen branch does not set
        ' display as zero instead of a value left from an earlier call.
        For i = 0 To 6
            SharedState.HituyoTK(i) = 0
        Next

        For i = 0 To 3
            SharedState.HituyoTairyoku(i) = 0
            SharedState.HituyoTAK(i) = 0

        Next

        ' Because the tests use Or, one axis meeting a test decides the factor. A zero span on
        ' either axis gives 0 before the narrower tests are tried. Example: an X span of 3500 and
        ' a Y span of 9000 give 1.3. Only the three-storey branch multiplies by this factor.
        For i = 1 To 3
            If Math.Abs(SharedState.MaxWidthX1(i) - SharedState.MaxWidthX2(i)) = 0 Or Math.Abs(SharedState.MaxWidthY1(i) - SharedState.MaxWidthY2(i)) = 0 Then
                SharedState.TanpenWarimasi(i) = 0
            ElseIf Math.Abs(SharedState.MaxWidthX1(i) - SharedState.MaxWidthX2(i)) < 4000 Or Math.Abs(SharedState.MaxWidthY1(i) - SharedState.MaxWidthY2(i)) < 4000 Then
                SharedState.TanpenWarimasi(i) = 1.3
            ElseIf Math.Abs(SharedState.MaxWidthX1(i) - SharedState.MaxWidthX2(i)) < 6000 Or Math.Abs(SharedState.MaxWidthY1(i) - SharedState.MaxWidthY2(i)) < 6000 Then
                SharedState.TanpenWarimasi(i) = 1.15
            Else
                SharedState.TanpenWarimasi(i) = 1
            End If
        Next

        '積雪用必要耐力1mあたり
        If SharedState.TasetuTiku = 2 Then
            ' The snow term is 0.26 times SekisetuHukasa, truncated to hundredths. The +0.01 stops
            ' a product that floating point holds just under a whole hundredth from losing it. A
            ' depth of 1.5 gives 0.39. It is zero when TasetuTiku is not 2.
            SharedState.SekisetuTairyoku = Fix((0.26 * SharedState.SekisetuHukasa * 100) + 0.01) / 100
        Else
            SharedState.SekisetuTairyoku = 0
        End If

        ' Kaidate 0, 1 and 2 select one, two and three storeys. Any other value runs no branch, so
        ' the coefficients stay zero and the areas are neither rescaled nor used.
        If SharedState.Kaidate = 0 Then
            '1階だて
            If SharedState.SumYukaMenseki(1) = 0 Then
                Exit Sub
            End If
            If SharedState.構造階高(1) > 2.8 Then
                ' The height ratio to 2.8 is pushed up to the next hundredth whenever its
                ' fractional part is at least 0.1 of a hundredth. A height of 3.0 gives 300/2.8 =
                ' 107.14, plus 0.9 is 108.04, truncated to 108, so the factor is 1.08.
                SharedState.床面必耐係数(1) = Fix(SharedState.構造階高(1) * 100 / 2.8 + 0.9) / 100
            Else
                SharedState.床面必耐係数(1) = 1
            End If
            Label階高1階割増2.Text = Format(SharedState.床面必耐係数(1), Messages.ieo())

            ' The base coefficient depends on roof type: 0.64 for type 2, 0.4 for type 1 and 0.28
            ' otherwise. It is scaled by the height factor and rounded up to hundredths. Type 2
            ' with factor 1.08 gives 69.12 + 0.9, truncated to 70, so 0.70.
            If SharedState.YaneSyurui = 2 Then
                If SharedState.床面必耐係数(1) = 1 Then
                    SharedState.HituyoTAK(1) = 0.64
                Else
                    SharedState.HituyoTAK(1) = Fix(0.64 * SharedState.床面必耐係数(1) * 100 + 0.9) / 100
                End If
            ElseIf SharedState.YaneSyurui = 1 Then
                If SharedState.床面必耐係数(1) = 1 Then
                    SharedState.HituyoTAK(1) = 0.4
                Else
                    SharedState.HituyoTAK(1) = Fix(0.4 * SharedState.床面必耐係数(1) * 100 + 0.9) / 100
                End If
            Else
                If SharedState.床面必耐係数(1) = 1 Then
                    SharedState.HituyoTAK(1) = 0.28
                Else
                    SharedState.HituyoTAK(1) = Fix(0.28 * SharedState.床面必耐係数(1) * 100 + 0.9) / 100
                End If

            End If

            For i = 1 To 3
                ' SumYukaMensekiB keeps the exact area divided by 100. SumYukaMenseki is replaced
                ' by the same area rounded up to hundredths: 8050.3 gives 80.503 and 80.51.
                SharedState.SumYukaMensekiB(i) = SharedState.SumYukaMenseki(i) / 100
                SharedState.SumYukaMenseki(i) = Fix(SharedState.SumYukaMenseki(i) + 0.9) / 100
            Next
            ' TyokuYukaMensekiChk chooses the directly entered area over the summed and rounded
            ' one as the multiplier.
            If SharedState.TyokuYukaMensekiChk Then
                SharedState.HituyoTairyoku(1) = (SharedState.HituyoTAK(1) + SharedState.SekisetuTairyoku) * SharedState.KonKozoWarimasi * SharedState.JisinTiikiKeisu * SharedState.Kouzoutai * SharedState.JibanBairitu * SharedState.TyokuYukaMenseki(1)
            Else
                SharedState.HituyoTairyoku(1) = (SharedState.HituyoTAK(1) + SharedState.SekisetuTairyoku) * SharedState.KonKozoWarimasi * SharedState.JisinTiikiKeisu * SharedState.Kouzoutai * SharedState.JibanBairitu * SharedState.SumYukaMenseki(1)
            End If
            ' With HituyouTairyokuChk at 0 the result rounds half up to hundredths; otherwise it
            ' is pushed up. For 12.344, the first gives 12.34 and the second 1234.4 + 0.9
            ' truncated to 1235, so 12.35.
            If SharedState.HituyouTairyokuChk = 0 Then
                SharedState.HituyoTairyoku(1) = Fix(SharedState.HituyoTairyoku(1) * 100 + 0.5) / 100
            Else
                SharedState.HituyoTairyoku(1) = Fix(SharedState.HituyoTairyoku(1) * 100 + 0.9) / 100
            End If
        ElseIf SharedState.Kaidate = 1 Then
            '2階建て
            If SharedState.構造階高(1) > 2.8 Then
                SharedState.床面必耐係数(1) = Fix(SharedState.構造階高(1) * 100 / 2.8 + 0.9) / 100
            Else
                SharedState.床面必耐係数(1) = 1
            End If
            Label階高1階割増2.Text = Format(SharedState.床面必耐係数(1), Messages.ieo())


            If SharedState.構造階高(2) > 2.8 Then
                SharedState.床面必耐係数(2) = Fix(SharedState.構造階高(2) * 100 / 2.8 + 0.9) / 100
            Else
                SharedState.床面必耐係数(2) = 1
            End If


            Label階高2階割増2.Text = Format(SharedState.床面必耐係数(2), Messages.ieo())

            ' The ratio of second- to first-floor area is taken from the stored areas before the
            ' rescaling loop; the ratio is the same either way. It is truncated to hundredths, so
            ' areas of 8000 and 6000 give 0.75.
            SharedState.RoofFactor1 = Fix(SharedState.SumYukaMenseki(2) * 100 / SharedState.SumYukaMenseki(1) + 0.01) / 100

            If SharedState.YaneSyurui = 2 Then
                ' The floor of 0.1 keeps the 0.15 / RoofFactor1 term finite when the upper floor
                ' area is zero.
                If SharedState.RoofFactor1 < 0.1 Then SharedState.RoofFactor1 = 0.1
                ' Worked with RoofFactor1 = 0.75, roof type 2 and height factors of 1. K1 is
                ' 0.8825, rounded to 0.88, and K2 is 1.26. TAK(2) = 0.64 × 1.26 gives 80.64 + 0.9,
                ' truncated to 81, so 0.81. TAK(1) = 1.22 × 0.88 gives 107.36 + 0.9, truncated to
                ' 108, so 1.08.
                SharedState.HituyoTK(1) = Fix(((0.53 + 0.47 * SharedState.RoofFactor1) * 100 + 0.5)) / 100
                SharedState.HituyoTK(2) = Fix(((1.06 + 0.15 / SharedState.RoofFactor1) * 100 + 0.5)) / 100
                SharedState.HituyoTAK(2) = Fix(0.64 * SharedState.HituyoTK(2) * SharedState.床面必耐係数(2) * 100 + 0.9) / 100
                SharedState.HituyoTAK(1) = Fix(1.22 * SharedState.HituyoTK(1) * SharedState.床面必耐係数(1) * 100 + 0.9) / 100
            Else
                If SharedState.RoofFactor1 < 0.1 Then SharedState.RoofFactor1 = 0.1
                SharedState.HituyoTK(1) = Fix(((0.4 + 0.6 * SharedState.RoofFactor1) * 100 + 0.5)) / 100
                SharedState.HituyoTK(2) = Fix(((1.3 + 0.07 / SharedState.RoofFactor1) * 100 + 0.5)) / 100
                If SharedState.YaneSyurui = 1 Then
                    SharedState.HituyoTAK(2) = Fix(0.4 * SharedState.HituyoTK(2) * SharedState.床面必耐係数(2) * 100 + 0.9) / 100
                    SharedState.HituyoTAK(1) = Fix(0.92 * SharedState.HituyoTK(1) * SharedState.床面必耐係数(1) * 100 + 0.9) / 100

                Else
                    SharedState.HituyoTAK(2) = Fix(0.28 * SharedState.HituyoTK(2) * SharedState.床面必耐係数(2) * 100 + 0.9) / 100
                    SharedState.HituyoTAK(1) = Fix(0.72 * SharedState.HituyoTK(1) * SharedState.床面必耐係数(1) * 100 + 0.9) / 100
                End If

            End If
            ' The net effect adds SumKoryoHoseiMenseki weighted by TAK(2)/TAK(1) to the
            ' first-floor area, and then stores the unweighted remainder divided by 100. With
            ' 1000, 0.81 and 1.08, the weight is 0.75, the area grows by 750, and
            ' SumKoryoHoseiMenseki becomes 2.5.
            If SharedState.YukamensekiKoryoChk Then
                SharedState.SumYukaMenseki(1) = SharedState.SumYukaMenseki(1) + SharedState.SumKoryoHoseiMenseki(1)
                SharedState.SumKoryoHoseiMenseki(1) = SharedState.SumKoryoHoseiMenseki(1) * (1 - SharedState.HituyoTAK(2) / SharedState.HituyoTAK(1))
                SharedState.SumYukaMenseki(1) = SharedState.SumYukaMenseki(1) - SharedState.SumKoryoHoseiMenseki(1)
                SharedState.SumKoryoHoseiMenseki(1) = SharedState.SumKoryoHoseiMenseki(1) / 100
            End If
            ' This runs after the added area above, so that area is included in both the exact and
            ' the rounded value.
            For i = 1 To 3
                SharedState.SumYukaMensekiB(i) = SharedState.SumYukaMenseki(i) / 100
                SharedState.SumYukaMenseki(i) = Fix(SharedState.SumYukaMenseki(i) + 0.9) / 100
            Next

            If SharedState.TyokuYukaMensekiChk Then
                ' The snow term for the upper storey is scaled by K2, while storey 1 below adds it
                ' unscaled.
                SharedState.HituyoTairyoku(2) = (SharedState.HituyoTAK(2) + SharedState.SekisetuTairyoku * SharedState.HituyoTK(2)) * SharedState.KonKozoWarimasi * SharedState.JisinTiikiKeisu * SharedState.Kouzoutai * SharedState.JibanBairitu * SharedState.TyokuYukaMenseki(2)
            Else
                SharedState.HituyoTairyoku(2) = (SharedState.HituyoTAK(2) + SharedState.SekisetuTairyoku * SharedState.HituyoTK(2)) * SharedState.KonKozoWarimasi * SharedState.JisinTiikiKeisu * SharedState.Kouzoutai * SharedState.JibanBairitu * SharedState.SumYukaMenseki(2)
            End If
            If SharedState.TyokuYukaMensekiChk Then
                SharedState.HituyoTairyoku(1) = (SharedState.HituyoTAK(1) + SharedState.SekisetuTairyoku) * SharedState.JisinTiikiKeisu * SharedState.Kouzoutai * SharedState.JibanBairitu * SharedState.TyokuYukaMenseki(1)
            Else
                SharedState.HituyoTairyoku(1) = (SharedState.HituyoTAK(1) + SharedState.SekisetuTairyoku) * SharedState.JisinTiikiKeisu * SharedState.Kouzoutai * SharedState.JibanBairitu * SharedState.SumYukaMenseki(1)
            End If
            ' Both storeys use the same rounding rule, chosen by HituyouTairyokuChk as in the
            ' single-storey case.
            If SharedState.HituyouTairyokuChk = 0 Then
                SharedState.HituyoTairyoku(1) = Fix(SharedState.HituyoTairyoku(1) * 100 + 0.5) / 100
                SharedState.HituyoTairyoku(2) = Fix(SharedState.HituyoTairyoku(2) * 100 + 0.5) / 100
            Else
                SharedState.HituyoTairyoku(1) = Fix(SharedState.HituyoTairyoku(1) * 100 + 0.9) / 100
                SharedState.HituyoTairyoku(2) = Fix(SharedState.HituyoTairyoku(2) * 100 + 0.9) / 100
            End If

        ElseIf SharedState.Kaidate = 2 Then
            '3階建て
            If SharedState.構造階高(1) > 2.8 Then
                SharedState.床面必耐係数(1) = Fix(SharedState.構造階高(1) * 100 / 2.8 + 0.9) / 100
            Else
                SharedState.床面必耐係数(1) = 1
            End If
            Label階高1階割増2.Text = Format(SharedState.床面必耐係数(1), Messages.ieo())


            If SharedState.構造階高(2) > 2.8 Then
                SharedState.床面必耐係数(2) = Fix(SharedState.構造階高(2) * 100 / 2.8 + 0.9) / 100
            Else
                SharedState.床面必耐係数(2) = 1
            End If

            Label階高2階割増2.Text = Format(SharedState.床面必耐係数(2), Messages.ieo())

            If SharedState.構造階高(3) > 2.8 Then
                SharedState.床面必耐係数(3) = Fix(SharedState.構造階高(3) * 100 / 2.8 + 0.9) / 100
            Else
                SharedState.床面必耐係数(3) = 1
            End If

            Label階高3階割増2.Text = Format(SharedState.床面必耐係数(3), Messages.ieo())

            ' The same truncated ratio as in the two-storey case, taken from the areas before they
            ' are rescaled.
            SharedState.RoofFactor1 = Fix(SharedState.SumYukaMenseki(2) * 100 / SharedState.SumYukaMenseki(1) + 0.01) / 100


            ' A zero second-floor area would make the third-to-second ratio divide by zero, so it
            ' is set to 0 here and later raised to the 0.1 floor.
            If SharedState.SumYukaMenseki(2) = 0 Then
                SharedState.RoofFactor2 = 0
            Else
                SharedState.RoofFactor2 = Fix(SharedState.SumYukaMenseki(3) * 100 / SharedState.SumYukaMenseki(2) + 0.01) / 100
            End If


            If SharedState.YaneSyurui = 2 Then
                If SharedState.RoofFactor1 < 0.1 Then SharedState.RoofFactor1 = 0.1
                If SharedState.RoofFactor2 < 0.1 Then SharedState.RoofFactor2 = 0.1
                ' Worked with RoofFactor1 = 0.75 and RoofFactor2 = 0.5 for roof type 2. K3 = 0.84
                ' × 0.84 = 0.7056, rounded to 0.71. K4 = 0.765, rounded half up to 0.77.
                SharedState.HituyoTK(3) = Fix(((0.36 + 0.64 * SharedState.RoofFactor1) * (0.68 + 0.32 * SharedState.RoofFactor2) * 100 + 0.5)) / 100
                SharedState.HituyoTK(4) = Fix(((0.53 + 0.47 * SharedState.RoofFactor2) * 100 + 0.5)) / 100
                SharedState.HituyoTK(5) = Fix(((0.98 + 0.1 / SharedState.RoofFactor1 + 0.05 / SharedState.RoofFactor2) * 100 + 0.5)) / 100
                SharedState.HituyoTK(6) = Fix(((1.04 + 0.13 / SharedState.RoofFactor1 + 0.24 / SharedState.RoofFactor2) * 100 + 0.5)) / 100
                ' Each storey draws on its own terms: storey 3 on K6, storey 2 on the product of
                ' K4 and K5, and storey 1 on K3. Each is multiplied by that storey's height factor
                ' and rounded up to hundredths.
                SharedState.HituyoTAK(3) = Fix(0.64 * SharedState.HituyoTK(6) * SharedState.床面必耐係数(3) * 100 + 0.9) / 100
                SharedState.HituyoTAK(2) = Fix(1.22 * SharedState.HituyoTK(4) * SharedState.床面必耐係数(2) * SharedState.HituyoTK(5) * 100 + 0.9) / 100
                SharedState.HituyoTAK(1) = Fix(1.8 * SharedState.HituyoTK(3) * SharedState.床面必耐係数(1) * 100 + 0.9) / 100
            Else
                If SharedState.RoofFactor1 < 0.1 Then SharedState.RoofFactor1 = 0.1
                If SharedState.RoofFactor2 < 0.1 Then SharedState.RoofFactor2 = 0.1
                SharedState.HituyoTK(3) = Fix(((0.25 + 0.75 * SharedState.RoofFactor1) * (0.65 + 0.35 * SharedState.RoofFactor2) * 100 + 0.5)) / 100
                SharedState.HituyoTK(4) = Fix(((0.4 + 0.6 * SharedState.RoofFactor2) * 100 + 0.5)) / 100
                SharedState.HituyoTK(5) = Fix(((1.03 + 0.1 / SharedState.RoofFactor1 + 0.08 / SharedState.RoofFactor2) * 100 + 0.5)) / 100
                SharedState.HituyoTK(6) = Fix(((1.23 + 0.1 / SharedState.RoofFactor1 + 0.23 / SharedState.RoofFactor2) * 100 + 0.5)) / 100
                If SharedState.YaneSyurui = 1 Then
                    ' For roof type 1 in three-storey houses these values round up, as with the
                    ' other roof types.
                    SharedState.HituyoTAK(3) = Fix(0.4 * SharedState.HituyoTK(6) * SharedState.床面必耐係数(3) * 100 + 0.9) / 100
                    SharedState.HituyoTAK(2) = Fix(0.92 * SharedState.HituyoTK(4) * SharedState.床面必耐係数(2) * SharedState.HituyoTK(5) * 100 + 0.9) / 100
                    SharedState.HituyoTAK(1) = Fix(1.44 * SharedState.HituyoTK(3) * SharedState.床面必耐係数(1) * 100 + 0.9) / 100
                Else
                    SharedState.HituyoTAK(3) = Fix(0.28 * SharedState.HituyoTK(6) * SharedState.床面必耐係数(3) * 100 + 0.9) / 100
                    SharedState.HituyoTAK(2) = Fix(0.72 * SharedState.HituyoTK(4) * SharedState.床面必耐係数(2) * SharedState.HituyoTK(5) * 100 + 0.9) / 100
                    SharedState.HituyoTAK(1) = Fix(1.16 * SharedState.HituyoTK(3) * SharedState.床面必耐係数(1) * 100 + 0.9) / 100
                End If
            End If
            ' The same weighting as in the two-storey case, applied twice. Storey 1's extra area
            ' is weighted by TAK(2)/TAK(1) and storey 2's by TAK(3)/TAK(2). Each remainder is then
            ' divided by 100.
            If SharedState.YukamensekiKoryoChk Then
                SharedState.SumYukaMenseki(1) = SharedState.SumYukaMenseki(1) + SharedState.SumKoryoHoseiMenseki(1)
                SharedState.SumKoryoHoseiMenseki(1) = SharedState.SumKoryoHoseiMenseki(1) * (1 - SharedState.HituyoTAK(2) / SharedState.HituyoTAK(1))
                SharedState.SumYukaMenseki(1) = SharedState.SumYukaMenseki(1) - SharedState.SumKoryoHoseiMenseki(1)
                SharedState.SumKoryoHoseiMenseki(1) = SharedState.SumKoryoHoseiMenseki(1) / 100
                SharedState.SumYukaMenseki(2) = SharedState.SumYukaMenseki(2) + SharedState.SumKoryoHoseiMenseki(2)
                SharedState.SumKoryoHoseiMenseki(2) = SharedState.SumKoryoHoseiMenseki(2) * (1 - SharedState.HituyoTAK(3) / SharedState.HituyoTAK(2))
                SharedState.SumYukaMenseki(2) = SharedState.SumYukaMenseki(2) - SharedState.SumKoryoHoseiMenseki(2)
                SharedState.SumKoryoHoseiMenseki(2) = SharedState.SumKoryoHoseiMenseki(2) / 100
            End If
            For i = 1 To 3
                SharedState.SumYukaMensekiB(i) = SharedState.SumYukaMenseki(i) / 100
                SharedState.SumYukaMenseki(i) = Fix(SharedState.SumYukaMenseki(i) + 0.9) / 100
            Next
            If SharedState.TyokuYukaMensekiChk Then
                ' TanpenWarimasi for the storey is one more multiplier, so a storey whose span was
                ' zero on either axis ends with a requirement of 0.
                SharedState.HituyoTairyoku(3) = (SharedState.HituyoTAK(3) + SharedState.SekisetuTairyoku * SharedState.HituyoTK(6)) * SharedState.KonKozoWarimasi * SharedState.JisinTiikiKeisu * SharedState.Kouzoutai * SharedState.JibanBairitu * SharedState.TanpenWarimasi(3) * SharedState.TyokuYukaMenseki(3)
            Else
                SharedState.HituyoTairyoku(3) = (SharedState.HituyoTAK(3) + SharedState.SekisetuTairyoku * SharedState.HituyoTK(6)) * SharedState.KonKozoWarimasi * SharedState.JisinTiikiKeisu * SharedState.Kouzoutai * SharedState.JibanBairitu * SharedState.TanpenWarimasi(3) * SharedState.SumYukaMenseki(3)
            End If
            If SharedState.TyokuYukaMensekiChk Then
                SharedState.HituyoTairyoku(2) = (SharedState.HituyoTAK(2) + SharedState.SekisetuTairyoku * SharedState.HituyoTK(5)) * SharedState.KonKozoWarimasi * SharedState.JisinTiikiKeisu * SharedState.Kouzoutai * SharedState.JibanBairitu * SharedState.TanpenWarimasi(2) * SharedState.TyokuYukaMenseki(2)
            Else
                SharedState.HituyoTairyoku(2) = (SharedState.HituyoTAK(2) + SharedState.SekisetuTairyoku * SharedState.HituyoTK(5)) * SharedState.KonKozoWarimasi * SharedState.JisinTiikiKeisu * SharedState.Kouzoutai * SharedState.JibanBairitu * SharedState.TanpenWarimasi(2) * SharedState.SumYukaMenseki(2)

            End If
            If SharedState.TyokuYukaMensekiChk Then
                SharedState.HituyoTairyoku(1) = (SharedState.HituyoTAK(1) + SharedState.SekisetuTairyoku) * SharedState.JisinTiikiKeisu * SharedState.Kouzoutai * SharedState.JibanBairitu * SharedState.TanpenWarimasi(1) * SharedState.TyokuYukaMenseki(1)
            Else
                SharedState.HituyoTairyoku(1) = (SharedState.HituyoTAK(1) + SharedState.SekisetuTairyoku) * SharedState.JisinTiikiKeisu * SharedState.Kouzoutai * SharedState.JibanBairitu * SharedState.TanpenWarimasi(1) * SharedState.SumYukaMenseki(1)
            End If
            ' All three storeys are rounded by the one rule selected with HituyouTairyokuChk.
            If SharedState.HituyouTairyokuChk = 0 Then
                SharedState.HituyoTairyoku(1) = Fix(SharedState.HituyoTairyoku(1) * 100 + 0.5) / 100
                SharedState.HituyoTairyoku(2) = Fix(SharedState.HituyoTairyoku(2) * 100 + 0.5) / 100
                SharedState.HituyoTairyoku(3) = Fix(SharedState.HituyoTairyoku(3) * 100 + 0.5) / 100
            Else
                SharedState.HituyoTairyoku(1) = Fix(SharedState.HituyoTairyoku(1) * 100 + 0.9) / 100
                SharedState.HituyoTairyoku(2) = Fix(SharedState.HituyoTairyoku(2) * 100 + 0.9) / 100
                SharedState.HituyoTairyoku(3) = Fix(SharedState.HituyoTairyoku(3) * 100 + 0.9) / 100
            End If
        End If

        ' The area labels show whichever area was used as the multiplier, both after rescaling.
        If SharedState.TyokuYukaMensekiChk Then
            LabelRequired1FFloor.Text = Format(SharedState.TyokuYukaMenseki(1), Messages.ieo())
            LabelRequired2FFloor.Text = Format(SharedState.TyokuYukaMenseki(2), Messages.ieo())
            LabelRequired3FFloor.Text = Format(SharedState.TyokuYukaMenseki(3), Messages.ieo())
        Else
            LabelRequired1FFloor.Text = Format(SharedState.SumYukaMenseki(1), Messages.ieo())
            LabelRequired2FFloor.Text = Format(SharedState.SumYukaMenseki(2), Messages.ieo())
            LabelRequired3FFloor.Text = Format(SharedState.SumYukaMenseki(3), Messages.ieo())
        End If
        Label必１階必耐係.Text = Format(SharedState.HituyoTAK(1), Messages.ieo())
        LabelRequired2FRequiredCoef.Text = Format(SharedState.HituyoTAK(2), Messages.ieo())
        LabelRequired3FRequiredCoef.Text = Format(SharedState.HituyoTAK(3), Messages.ieo())

        ' One snow value is shown for all three storeys, although the upper-storey formulas scale
        ' it by a K term.
        Label必１階積耐係.Text = Format(SharedState.SekisetuTairyoku, Messages.ieo())
        LabelRequired2FProductCoef.Text = Format(SharedState.SekisetuTairyoku, Messages.ieo())
        LabelRequired3FProductCoef.Text = Format(SharedState.SekisetuTairyoku, Messages.ieo())

        LabelRequired1FQr.Text = Format(SharedState.HituyoTairyoku(1), Messages.ieo())
        LabelRequired2FQr.Text = Format(SharedState.HituyoTairyoku(2), Messages.ieo())
        LabelRequired3FQr.Text = Format(SharedState.HituyoTairyoku(3), Messages.ieo())

        ' When these checkboxes are ticked, the computed value for that storey is replaced by the
        ' Messages.ola text. SharedState still holds the number.
        If Check非木造割増1.Checked = True Then LabelRequired1FQr.Text = Messages.ola()
        If Check非木造割増2.Checked = True Then LabelRequired2FQr.Text = Messages.ola()

        ' RoofFactor1 and RoofFactor2 are not cleared at the start. The single-storey branch sets
        ' neither and the two-storey branch sets only RoofFactor1, so these labels can show values
        ' from an earlier call.
        Label必Rf1数値.Text = Format(SharedState.RoofFactor1, Messages.ieo())
        Label必Rf2数値.Text = Format(SharedState.RoofFactor2, Messages.ieo())
        Label必K1数値.Text = Format(SharedState.HituyoTK(1), Messages.ieo())
        Label必K2数値.Text = Format(SharedState.HituyoTK(2), Messages.ieo())
        Label必K3数値.Text = Format(SharedState.HituyoTK(3), Messages.ieo())
        Label必K4数値.Text = Format(SharedState.HituyoTK(4), Messages.ieo())
        Label必K5数値.Text = Format(SharedState.HituyoTK(5), Messages.ieo())
        Label必K6数値.Text = Format(SharedState.HituyoTK(6), Messages.ieo())

    End Sub

End Class

End Namespace
