' Computes the required seismic shear for each storey and writes it to the form's result labels.
' Each floor first gets a plan-shape factor, which is 0, 1.3, 1.15 or 1 depending on its width
' spreads, and the building gets a Rt factor from the ground class and the derived period. Weights
' are then filled into the shared HituyoQD table, where row 0 is the top level, rows 1–3 are
' floors and columns are the steps of the calculation sheet. Only the rows matching Kaidate are
' filled. Column 16 of rows 1–3 ends up in HituyoTairyoku, and the labels show those rows.
Imports Microsoft.VisualBasic.CompilerServices
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form



    '壁量計算（必要）
    Private Sub CalculateLoadDistribution()

        Dim i As Integer, j As Integer 'カウンタ変数
        ' Threshold that the ground class selects for the Rt curve. It starts at 0 on each call
        ' and stays 0 when JibanSyurui is not 0, 1 or 2.
        Dim tmpJyusin As Single
        ' Declared as Object, so the division into Rs and its later use are late-bound.
        Dim Rs As Object

        ' Zeroes the whole table so that rows and columns the chosen branch never writes read as
        ' 0. For a one-storey case, for example, HituyoTairyoku(2) and (3) and the floor-2/3
        ' labels all get 0.
        For i = 0 To 3
            For j = 0 To 23
                HituyoQD(i, j) = 0
            Next
        Next

        For i = 1 To 3
            ' Calls the Math function named by idw() on the X and Y width spreads of floor i.
            ' Because the tests use Or, the smaller spread decides the factor: a spread of 0 gives
            ' 0, under 4000 gives 1.3, under 6000 gives 1.15, and anything else gives 1. For
            ' example, spreads of 3640 and 9100 give 1.3.
            If NewLateBinding.LateGet(Nothing, GetType(Math), idw(), New Object() {MaxWidthX1(i) - MaxWidthX2(i)}, Nothing, Nothing, Nothing) = 0 Or NewLateBinding.LateGet(Nothing, GetType(Math), idw(), New Object() {MaxWidthY1(i) - MaxWidthY2(i)}, Nothing, Nothing, Nothing) = 0 Then
                TanpenWarimasi(i) = 0
            ElseIf NewLateBinding.LateGet(Nothing, GetType(Math), idw(), New Object() {MaxWidthX1(i) - MaxWidthX2(i)}, Nothing, Nothing, Nothing) < 4000 Or NewLateBinding.LateGet(Nothing, GetType(Math), idw(), New Object() {MaxWidthY1(i) - MaxWidthY2(i)}, Nothing, Nothing, Nothing) < 4000 Then
                TanpenWarimasi(i) = 1.3
            ElseIf NewLateBinding.LateGet(Nothing, GetType(Math), idw(), New Object() {MaxWidthX1(i) - MaxWidthX2(i)}, Nothing, Nothing, Nothing) < 6000 Or NewLateBinding.LateGet(Nothing, GetType(Math), idw(), New Object() {MaxWidthY1(i) - MaxWidthY2(i)}, Nothing, Nothing, Nothing) < 6000 Then
                TanpenWarimasi(i) = 1.15
            Else
                TanpenWarimasi(i) = 1
            End If
        Next

        ' Kaidate 0, 1 and 2 set the factor to 1 from floor Kaidate+1 upward. For any other
        ' Kaidate, DfTanpenWarimasi2 keeps the values it already had.
        If Kaidate = 0 Then
            TanpenWarimasi(1) = 1
            TanpenWarimasi(2) = 1
            TanpenWarimasi(3) = 1
            DfTanpenWarimasi2(1) = 1
            DfTanpenWarimasi2(2) = 1
            DfTanpenWarimasi2(3) = 1
        ElseIf Kaidate = 1 Then
            TanpenWarimasi(2) = 1
            TanpenWarimasi(3) = 1
            ' With the checkbox off, the larger of the computed factor and DfTanpenWarimasi is
            ' used. A computed 1.15 against a stored 1.3 gives 1.3, and a computed 0 falls back to
            ' the stored value. With the checkbox on, the stored value is used as is.
            If Check形状割増.Checked = False Then
                If TanpenWarimasi(1) > DfTanpenWarimasi(1) Then
                    DfTanpenWarimasi2(1) = TanpenWarimasi(1)
                Else
                    DfTanpenWarimasi2(1) = DfTanpenWarimasi(1)
                End If
            Else
                DfTanpenWarimasi2(1) = DfTanpenWarimasi(1)
            End If
            DfTanpenWarimasi2(2) = 1
            DfTanpenWarimasi2(3) = 1
        ElseIf Kaidate = 2 Then
            TanpenWarimasi(3) = 1
            ' Same max-or-stored rule as the one-floor case, applied to floors 1 and 2.
            If Check形状割増.Checked = False Then
                If TanpenWarimasi(1) > DfTanpenWarimasi(1) Then
                    DfTanpenWarimasi2(1) = TanpenWarimasi(1)
                Else
                    DfTanpenWarimasi2(1) = DfTanpenWarimasi(1)
                End If
                If TanpenWarimasi(2) > DfTanpenWarimasi(2) Then
                    DfTanpenWarimasi2(2) = TanpenWarimasi(2)
                Else
                    DfTanpenWarimasi2(2) = DfTanpenWarimasi(2)
                End If
            Else
                DfTanpenWarimasi2(1) = DfTanpenWarimasi(1)
                DfTanpenWarimasi2(2) = DfTanpenWarimasi(2)
            End If
            DfTanpenWarimasi2(3) = 1
        End If

        If JibanSyurui = 0 Then
            tmpJyusin = 0.4
        ElseIf JibanSyurui = 1 Then
            tmpJyusin = 0.6
        ElseIf JibanSyurui = 2 Then
            tmpJyusin = 0.8
        End If

        ' The period estimate is 0.03 × height, or otherwise 0.02 × height + 0.01 ×
        ' Val(Sekoreikaju(3)), because Rs × height cancels back to that value. With SaikoTakasa =
        ' 6 and the first rule, the result is 0.18.
        If KonKozoWarimasi = 1 Then
            TemporarySupport = SaikoTakasa * 0.03
        Else
            Rs = Val(Sekoreikaju(3)) / SaikoTakasa
            TemporarySupport = (0.02 + 0.01 * Rs) * SaikoTakasa
        End If

        ' Rt is 1 below the threshold, then follows a parabola up to twice the threshold, then
        ' 1.6·Tc/T. Both formulas give 0.8 at T = 2·Tc, so the curve is continuous. With Tc = 0.4:
        ' T = 0.6 gives 1 − 0.2 × 0.25 = 0.95, and T = 0.9 gives 0.64 / 0.9 ≈ 0.711.
        If TemporarySupport < tmpJyusin Then
            RatioT = 1
        ElseIf TemporarySupport < (2 * tmpJyusin) Then
            RatioT = 1 - 0.2 * ((TemporarySupport / tmpJyusin) - 1) ^ 2
        Else
            RatioT = (1.6 * tmpJyusin) / TemporarySupport
        End If


        ' Single-storey sheet. Only rows 0 and 1 are filled, and columns 13 and 14 (distribution)
        ' are fixed at 1.
        If Kaidate = 0 Then
            '精算表セット
            HituyoQD(0, 0) = SumKakuMenseki(0, 0)                   '面積
            HituyoQD(1, 1) = SumKakuMenseki(1, 1)                   '重量
            HituyoQD(1, 18) = SumKakuMenseki(1, 3)                  '重量
            HituyoQD(0, 2) = Val(Sekoreikaju(53)) / 2               '軒のつけ根面積（ｍ2 / ｍ）
            HituyoQD(1, 3) = Val(Sekoreikaju(53)) / 2               '軒のつけ根面積（ｍ2 / ｍ）
            HituyoQD(0, 4) = Val(Sekoreikaju(54))                   '見付面積（ｍ2 / ｍ）
            HituyoQD(1, 20) = Val(Sekoreikaju(62))
            HituyoQD(0, 6) = 1                                      '軒の出重量（kg/ｍ2）

            ' The floor's shape factor sits in column 6 and multiplies the eave, wall and
            ' column-22 weights below.
            HituyoQD(1, 6) = DfTanpenWarimasi2(1)

            RequiredFloor1Shape.Text = Format(DfTanpenWarimasi2(1), ieo)
            RequiredFloor2Shape.Visible = False
            RequiredFloor3Shape.Visible = False

            ' Fix(x × 100 + 0.9) / 100 cuts to two decimals but steps up when the remainder is at
            ' least 0.001. For example, 1.234 becomes 124.3, which gives 1.24, while 1.2305
            ' becomes 123.95, which gives 1.23. The column-15 lines use the same scheme with 1000,
            ' giving three decimals.
            HituyoQD(0, 5) = Fix((HituyoQD(0, 0) * (HituyoQD(0, 2) + HituyoQD(0, 4))) * 100 + 0.9) / 100 '面積
            HituyoQD(0, 23) = Fix((HituyoQD(0, 0) * HituyoQD(0, 2)) * 100 + 0.9) / 100  '結果面積（L2)

            HituyoQD(1, 22) = Fix((HituyoQD(1, 18) * HituyoQD(1, 20) * HituyoQD(1, 6)) * 100 + 0.9) / 100  '結果重量（L2)

            HituyoQD(1, 7) = Val(Sekoreikaju(52))            '壁面積（ｍ2 / ｍ）
            HituyoQD(1, 8) = SekisetuTuika        '積雪割増
            HituyoQD(1, 9) = Fix((HituyoQD(1, 3) * HituyoQD(1, 6) * HituyoQD(1, 1)) * 100 + 0.9) / 100  '軒の出（ｍ）
            HituyoQD(1, 10) = Fix(((HituyoQD(1, 7) + HituyoQD(1, 8)) * HituyoQD(1, 6) * HituyoQD(1, 1)) * 100 + 0.9) / 100  '壁面積（ｍ2 / ｍ）

            HituyoQD(0, 11) = HituyoQD(0, 5)                      '陸屋根重量（3)
            ' Column 11 is the floor's own weight, the sum of its eave, wall and column-22 parts.
            HituyoQD(1, 11) = HituyoQD(1, 9) + HituyoQD(1, 10) + HituyoQD(1, 22)   'Ｌ３

            HituyoQD(1, 12) = HituyoQD(1, 11)
            HituyoQD(1, 13) = 1
            HituyoQD(1, 14) = 1

            ' The base coefficient is the product JisinTiikiKeisu × Kouzoutai × Rt × 0.2 ×
            ' C0sendanryoku, rounded to three decimals. In this branch no distribution factor
            ' applies.
            HituyoQD(1, 15) = Fix((JisinTiikiKeisu * Kouzoutai * RatioT * 0.2 * C0sendanryoku) * 1000 + 0.9) / 1000

            ' Required shear is the supported weight (column 12) × coefficient (column 15) ×
            ' JibanBairitu.
            HituyoQD(1, 16) = Fix((HituyoQD(1, 12) * HituyoQD(1, 15) * JibanBairitu) * 100 + 0.9) / 100
        ElseIf Kaidate = 1 Then

            '精算表セット
            HituyoQD(0, 0) = SumKakuMenseki(0, 0)                   '面積
            ' Two-storey sheet. Rows 0–2 are filled. Floor 1 also gets a column-5 area term and
            ' the column-21 weight for area without bearing capacity.
            HituyoQD(1, 0) = SumKakuMenseki(1, 0)                   '面積
            HituyoQD(1, 1) = SumKakuMenseki(1, 1)                   '重量
            HituyoQD(2, 1) = SumKakuMenseki(2, 1)                   '重量
            HituyoQD(1, 17) = SumKakuMenseki(1, 2)                  '面積(耐力なし)
            HituyoQD(1, 18) = SumKakuMenseki(1, 3)                  '重量
            HituyoQD(2, 18) = SumKakuMenseki(2, 3)                  '重量
            HituyoQD(0, 2) = Val(Sekoreikaju(53)) / 2               '軒のつけ根面積（ｍ2 / ｍ）
            HituyoQD(1, 2) = Val(Sekoreikaju(56)) / 2               '軒のつけ根面積（ｍ2 / ｍ）
            HituyoQD(1, 3) = Val(Sekoreikaju(53)) / 2               '軒のつけ根面積（ｍ2 / ｍ）
            HituyoQD(2, 3) = Val(Sekoreikaju(56)) / 2               '軒のつけ根面積（ｍ2 / ｍ）
            HituyoQD(0, 4) = Val(Sekoreikaju(54))                   '見付面積（ｍ2 / ｍ）
            HituyoQD(1, 4) = Val(Sekoreikaju(57))                   '見付面積（ｍ2 / ｍ）
            HituyoQD(1, 19) = Val(Sekoreikaju(63))                  '見付面積（ｍ2 / ｍ）
            HituyoQD(1, 20) = Val(Sekoreikaju(62))
            HituyoQD(2, 20) = Val(Sekoreikaju(64))
            HituyoQD(0, 6) = 1                                      '軒の出重量（kg/ｍ2）  
            HituyoQD(1, 6) = DfTanpenWarimasi2(1)
            HituyoQD(2, 6) = DfTanpenWarimasi2(2)

            RequiredFloor1Shape.Text = Format(DfTanpenWarimasi2(1), ieo)
            RequiredFloor2Shape.Text = Format(DfTanpenWarimasi2(2), ieo)
            RequiredFloor2Shape.Visible = True
            RequiredFloor3Shape.Visible = False

            HituyoQD(0, 5) = Fix((HituyoQD(0, 0) * (HituyoQD(0, 2) + HituyoQD(0, 4))) * 100 + 0.9) / 100 '面積
            HituyoQD(1, 5) = Fix((HituyoQD(1, 0) * (HituyoQD(1, 2) + HituyoQD(1, 3) + HituyoQD(1, 4))) * 100 + 0.9) / 100 '面積
            HituyoQD(0, 23) = Fix((HituyoQD(0, 0) * HituyoQD(0, 2)) * 100 + 0.9) / 100  '結果面積（L2)
            ' Column 23 is computed here but is not part of the column-11 sums below.
            HituyoQD(1, 23) = Fix((HituyoQD(1, 0) * (HituyoQD(1, 2) + HituyoQD(1, 3)) * HituyoQD(1, 6)) * 100 + 0.9) / 100  '結果重量（L2)
            HituyoQD(1, 21) = Fix((HituyoQD(1, 17) * HituyoQD(1, 19)) * 100 + 0.9) / 100  '結果重量（L2)
            HituyoQD(1, 22) = Fix((HituyoQD(1, 18) * HituyoQD(1, 20)) * 100 + 0.9) / 100  '結果重量（L2)
            HituyoQD(2, 22) = Fix((HituyoQD(2, 18) * HituyoQD(2, 20)) * 100 + 0.9) / 100  '結果重量（L2)

            HituyoQD(1, 7) = Val(Sekoreikaju(52))          '壁面積（ｍ2 / ｍ）
            HituyoQD(2, 7) = Val(Sekoreikaju(55))            '壁面積（ｍ2 / ｍ）
            HituyoQD(1, 8) = SekisetuTuika           '積雪割増
            HituyoQD(2, 8) = SekisetuTuika       '積雪割増
            HituyoQD(1, 9) = Fix((HituyoQD(1, 3) * HituyoQD(1, 1) * HituyoQD(1, 6)) * 100 + 0.9) / 100  '軒の出（ｍ）
            HituyoQD(2, 9) = Fix((HituyoQD(2, 3) * HituyoQD(2, 1) * HituyoQD(2, 6)) * 100 + 0.9) / 100  '軒の出（ｍ）
            ' Unlike the single-storey branch, the wall weight here is not multiplied by column 6.
            HituyoQD(1, 10) = Fix(((HituyoQD(1, 7) + HituyoQD(1, 8)) * HituyoQD(1, 1)) * 100 + 0.9) / 100  '壁面積（ｍ2 / ｍ）
            HituyoQD(2, 10) = Fix(((HituyoQD(2, 7) + HituyoQD(2, 8)) * HituyoQD(2, 1)) * 100 + 0.9) / 100  '壁面積（ｍ2 / ｍ）

            HituyoQD(0, 11) = HituyoQD(0, 5)                            '陸屋根重量（3)
            HituyoQD(1, 11) = HituyoQD(1, 5) + HituyoQD(1, 9) + HituyoQD(1, 10) + HituyoQD(1, 21) + HituyoQD(1, 22)    'Ｌ３   
            HituyoQD(2, 11) = HituyoQD(2, 9) + HituyoQD(2, 10) + HituyoQD(2, 22)    'Ｌ３

            ' Column 12 accumulates downward: each floor carries its own weight plus every floor
            ' above it, so floor 1 carries the whole building.
            HituyoQD(1, 12) = HituyoQD(1, 11) + HituyoQD(2, 11) '’三角形重量(5)
            HituyoQD(2, 12) = HituyoQD(2, 11)               'ｐ．２２１
            HituyoQD(1, 13) = 1
            ' Alpha is the share of the base weight that the upper floor carries. If floor 1
            ' carries nothing, alpha is set to 1 so the division by zero is avoided.
            If HituyoQD(1, 12) > 0 Then
                HituyoQD(2, 13) = Fix((HituyoQD(2, 12) / HituyoQD(1, 12) * 100) + 0.9) / 100
            Else
                HituyoQD(2, 13) = 1
            End If
            HituyoQD(1, 14) = 1
            ' Distribution factor 1 + (1/√α − α) × 2T / (1 + 3T). With α = 0.25 and T = 0.18: 1.75
            ' × 0.36 / 1.54 ≈ 0.409, which rounds to 1.41. When α ≤ 0 the column keeps its cleared
            ' 0.
            If HituyoQD(2, 13) > 0 Then
                HituyoQD(2, 14) = Fix((1 + ((1 / Math.Sqrt(HituyoQD(2, 13)) - HituyoQD(2, 13)) * 2 * TemporarySupport) / (1 + 3 * TemporarySupport)) * 100 + 0.9) / 100
            End If

            HituyoQD(1, 15) = Fix((JisinTiikiKeisu * Kouzoutai * RatioT * 0.2 * C0sendanryoku) * 1000 + 0.9) / 1000
            ' The upper floor's coefficient is the base coefficient multiplied by its distribution
            ' factor. Floor 1's factor is 1, so it is left out.
            HituyoQD(2, 15) = Fix((JisinTiikiKeisu * Kouzoutai * RatioT * 0.2 * C0sendanryoku * HituyoQD(2, 14)) * 1000 + 0.9) / 1000
            HituyoQD(1, 16) = Fix((HituyoQD(1, 12) * HituyoQD(1, 15) * JibanBairitu) * 100 + 0.9) / 100
            HituyoQD(2, 16) = Fix((HituyoQD(2, 12) * HituyoQD(2, 15) * JibanBairitu) * 100 + 0.9) / 100
        Else
            '精算表セット
            HituyoQD(0, 0) = SumKakuMenseki(0, 0)                   '面積
            ' Three-storey sheet, reached for any Kaidate other than 0 or 1. Rows 0–3 are filled.
            ' Only floor 3 lacks the column-5 and column-21 terms.
            HituyoQD(1, 0) = SumKakuMenseki(1, 0)                   '面積
            HituyoQD(2, 0) = SumKakuMenseki(2, 0)                   '面積
            HituyoQD(1, 1) = SumKakuMenseki(1, 1)                   '重量
            HituyoQD(2, 1) = SumKakuMenseki(2, 1)                   '重量
            HituyoQD(3, 1) = SumKakuMenseki(3, 1)                   '重量
            HituyoQD(1, 17) = SumKakuMenseki(1, 2)                  '面積(耐力なし)
            HituyoQD(2, 17) = SumKakuMenseki(2, 2)                  '面積(耐力なし)
            HituyoQD(1, 18) = SumKakuMenseki(1, 3)                  '重量
            HituyoQD(2, 18) = SumKakuMenseki(2, 3)                  '重量
            HituyoQD(3, 18) = SumKakuMenseki(3, 3)                  '重量
            HituyoQD(0, 2) = Val(Sekoreikaju(53)) / 2               '軒のつけ根面積（ｍ2 / ｍ）
            HituyoQD(1, 2) = Val(Sekoreikaju(56)) / 2               '軒のつけ根面積（ｍ2 / ｍ）
            HituyoQD(2, 2) = Val(Sekoreikaju(59)) / 2               '軒のつけ根面積（ｍ2 / ｍ）
            HituyoQD(1, 3) = Val(Sekoreikaju(53)) / 2               '軒のつけ根面積（ｍ2 / ｍ）
            HituyoQD(2, 3) = Val(Sekoreikaju(56)) / 2               '軒のつけ根面積（ｍ2 / ｍ）
            HituyoQD(3, 3) = Val(Sekoreikaju(59)) / 2               '軒のつけ根面積（ｍ2 / ｍ）
            HituyoQD(0, 4) = Val(Sekoreikaju(54))                   '見付面積（ｍ2 / ｍ）
            HituyoQD(1, 4) = Val(Sekoreikaju(57))                   '見付面積（ｍ2 / ｍ）
            HituyoQD(2, 4) = Val(Sekoreikaju(60))                   '見付面積（ｍ2 / ｍ）
            HituyoQD(1, 19) = Val(Sekoreikaju(63))                  '見付面積（ｍ2 / ｍ）
            HituyoQD(2, 19) = Val(Sekoreikaju(65))                  '見付面積（ｍ2 / ｍ）
            HituyoQD(1, 20) = Val(Sekoreikaju(62))
            HituyoQD(2, 20) = Val(Sekoreikaju(64))
            HituyoQD(3, 20) = Val(Sekoreikaju(66))
            HituyoQD(0, 6) = 1                                      '軒の出重量（kg/ｍ2）  
            HituyoQD(1, 6) = DfTanpenWarimasi2(1)
            HituyoQD(2, 6) = DfTanpenWarimasi2(2)
            HituyoQD(3, 6) = DfTanpenWarimasi2(3)
            RequiredFloor1Shape.Text = Format(DfTanpenWarimasi2(1), ieo)
            RequiredFloor2Shape.Text = Format(DfTanpenWarimasi2(2), ieo)
            RequiredFloor3Shape.Text = Format(DfTanpenWarimasi2(3), ieo)
            RequiredFloor2Shape.Visible = True
            RequiredFloor3Shape.Visible = True


            HituyoQD(0, 5) = Fix((HituyoQD(0, 0) * (HituyoQD(0, 2) + HituyoQD(0, 4))) * 100 + 0.9) / 100 '面積
            HituyoQD(1, 5) = Fix((HituyoQD(1, 0) * (HituyoQD(1, 2) + HituyoQD(1, 3) + HituyoQD(1, 4))) * 100 + 0.9) / 100 '面積
            HituyoQD(2, 5) = Fix((HituyoQD(2, 0) * (HituyoQD(2, 2) + HituyoQD(2, 3) + HituyoQD(2, 4))) * 100 + 0.9) / 100 '面積
            HituyoQD(0, 23) = Fix((HituyoQD(0, 0) * HituyoQD(0, 2)) * 100 + 0.9) / 100  '結果面積（L2)
            HituyoQD(1, 23) = Fix((HituyoQD(1, 0) * ((HituyoQD(1, 2) + HituyoQD(1, 3)) * HituyoQD(1, 6))) * 100 + 0.9) / 100  '結果重量（L2)
            HituyoQD(2, 23) = Fix((HituyoQD(2, 0) * ((HituyoQD(2, 2) + HituyoQD(2, 3)) * HituyoQD(2, 6))) * 100 + 0.9) / 100  '結果重量（L2)

            HituyoQD(1, 21) = Fix((HituyoQD(1, 17) * HituyoQD(1, 19)) * 100 + 0.9) / 100  '結果重量（L2)
            HituyoQD(2, 21) = Fix((HituyoQD(2, 17) * HituyoQD(2, 19)) * 100 + 0.9) / 100  '結果重量（L2)
            HituyoQD(1, 22) = Fix((HituyoQD(1, 18) * HituyoQD(1, 20)) * 100 + 0.9) / 100  '結果重量（L2)
            HituyoQD(2, 22) = Fix((HituyoQD(2, 18) * HituyoQD(2, 20)) * 100 + 0.9) / 100  '結果重量（L2)
            HituyoQD(3, 22) = Fix((HituyoQD(3, 18) * HituyoQD(3, 20)) * 100 + 0.9) / 100  '結果重量（L2)


            HituyoQD(1, 7) = Val(Sekoreikaju(52))            '壁面積（ｍ2 / ｍ）
            HituyoQD(2, 7) = Val(Sekoreikaju(55))            '壁面積（ｍ2 / ｍ）
            HituyoQD(3, 7) = Val(Sekoreikaju(58))            '壁面積（ｍ2 / ｍ）
            HituyoQD(1, 8) = SekisetuTuika           '積雪割増
            HituyoQD(2, 8) = SekisetuTuika           '積雪割増   
            HituyoQD(3, 8) = SekisetuTuika           '積雪割増             
            HituyoQD(1, 9) = Fix((HituyoQD(1, 3) * HituyoQD(1, 1) * HituyoQD(1, 6)) * 100 + 0.9) / 100  '軒の出（ｍ）
            HituyoQD(2, 9) = Fix((HituyoQD(2, 3) * HituyoQD(2, 1) * HituyoQD(2, 6)) * 100 + 0.9) / 100  '軒の出（ｍ）
            HituyoQD(3, 9) = Fix((HituyoQD(3, 3) * HituyoQD(3, 1) * HituyoQD(3, 6)) * 100 + 0.9) / 100  '軒の出（ｍ）
            HituyoQD(1, 10) = Fix(((HituyoQD(1, 7) + HituyoQD(1, 8)) * HituyoQD(1, 1)) * 100 + 0.9) / 100  '壁面積（ｍ2 / ｍ）
            HituyoQD(2, 10) = Fix(((HituyoQD(2, 7) + HituyoQD(2, 8)) * HituyoQD(2, 1)) * 100 + 0.9) / 100  '壁面積（ｍ2 / ｍ）
            HituyoQD(3, 10) = Fix(((HituyoQD(3, 7) + HituyoQD(3, 8)) * HituyoQD(3, 1)) * 100 + 0.9) / 100  '壁面積（ｍ2 / ｍ）

            HituyoQD(0, 11) = HituyoQD(0, 5)                      '陸屋根重量（3)
            HituyoQD(1, 11) = HituyoQD(1, 5) + HituyoQD(1, 9) + HituyoQD(1, 10) + HituyoQD(1, 21) + HituyoQD(1, 22)   'Ｌ３
            HituyoQD(2, 11) = HituyoQD(2, 5) + HituyoQD(2, 9) + HituyoQD(2, 10) + HituyoQD(2, 21) + HituyoQD(2, 22)   'Ｌ３
            HituyoQD(3, 11) = HituyoQD(3, 9) + HituyoQD(3, 10) + HituyoQD(3, 22)   'Ｌ３

            ' Cumulative weights: floor 1 = all three floors, floor 2 = floors 2 + 3, floor 3 =
            ' itself.
            HituyoQD(1, 12) = HituyoQD(1, 11) + HituyoQD(2, 11) + HituyoQD(3, 11) '’三角形重量(5)
            HituyoQD(2, 12) = HituyoQD(2, 11) + HituyoQD(3, 11)
            HituyoQD(3, 12) = HituyoQD(3, 11)               'ｐ．２２１
            HituyoQD(1, 13) = 1
            ' Both upper-floor alphas are measured against floor 1's total. Zero total gives 1 for
            ' both.
            If HituyoQD(1, 12) > 0 Then
                HituyoQD(2, 13) = Fix((HituyoQD(2, 12) / HituyoQD(1, 12) * 100) + 0.9) / 100
                HituyoQD(3, 13) = Fix((HituyoQD(3, 12) / HituyoQD(1, 12) * 100) + 0.9) / 100
            Else
                HituyoQD(2, 13) = 1
                HituyoQD(3, 13) = 1
            End If
            HituyoQD(1, 14) = 1
            ' Each upper floor gets its own distribution factor from its alpha, using the same
            ' formula and zero-alpha rule as the two-storey case.
            If HituyoQD(2, 13) > 0 Then
                HituyoQD(2, 14) = Fix((1 + ((1 / Math.Sqrt(HituyoQD(2, 13)) - HituyoQD(2, 13)) * 2 * TemporarySupport) / (1 + 3 * TemporarySupport)) * 100 + 0.9) / 100
            End If
            If HituyoQD(3, 13) > 0 Then
                HituyoQD(3, 14) = Fix((1 + ((1 / Math.Sqrt(HituyoQD(3, 13)) - HituyoQD(3, 13)) * 2 * TemporarySupport) / (1 + 3 * TemporarySupport)) * 100 + 0.9) / 100
            End If

            HituyoQD(1, 15) = Fix((JisinTiikiKeisu * Kouzoutai * RatioT * 0.2 * C0sendanryoku) * 1000 + 0.9) / 1000
            HituyoQD(2, 15) = Fix((JisinTiikiKeisu * Kouzoutai * RatioT * 0.2 * C0sendanryoku * HituyoQD(2, 14)) * 1000 + 0.9) / 1000
            HituyoQD(3, 15) = Fix((JisinTiikiKeisu * Kouzoutai * RatioT * 0.2 * C0sendanryoku * HituyoQD(3, 14)) * 1000 + 0.9) / 1000
            HituyoQD(1, 16) = Fix((HituyoQD(1, 12) * HituyoQD(1, 15) * JibanBairitu) * 100 + 0.9) / 100
            HituyoQD(2, 16) = Fix((HituyoQD(2, 12) * HituyoQD(2, 15) * JibanBairitu) * 100 + 0.9) / 100
            HituyoQD(3, 16) = Fix((HituyoQD(3, 12) * HituyoQD(3, 15) * JibanBairitu) * 100 + 0.9) / 100
        End If
        ' Exports column 16 for all three floors whatever the storey count. Rows the branch left
        ' untouched supply 0.
        HituyoTairyoku(1) = HituyoQD(1, 16)
        HituyoTairyoku(2) = HituyoQD(2, 16)
        HituyoTairyoku(3) = HituyoQD(3, 16)

        If KakuMensekiKeisan = True Then
            ' The floor area is the sum of parts 0 and 1, plus part 2 at 40%, plus part 3 scaled
            ' by MaxKoyaTakasa / 2.1. For example, 50 + 10 + 5 × 0.4 + 4 × 1.4 / 2.1 ≈ 64.67.
            RequiredFloor1Floor.Text = Format(SumKakuMenseki(1, 0) + SumKakuMenseki(1, 1) + SumKakuMenseki(1, 2) * 0.4 + SumKakuMenseki(1, 3) * MaxKoyaTakasa(1) / 2.1, ieo)
            RequiredFloor2Floor.Text = Format(SumKakuMenseki(2, 0) + SumKakuMenseki(2, 1) + SumKakuMenseki(2, 2) * 0.4 + SumKakuMenseki(2, 3) * MaxKoyaTakasa(2) / 2.1, ieo)
            RequiredFloor3Floor.Text = Format(SumKakuMenseki(3, 0) + SumKakuMenseki(3, 1) + SumKakuMenseki(3, 2) * 0.4 + SumKakuMenseki(3, 3) * MaxKoyaTakasa(3) / 2.1, ieo)
        Else
            ' Without the part-based sum, the directly entered areas are shown when
            ' TyokuYukaMensekiChk is set. Otherwise the summed floor areas are shown.
            If TyokuYukaMensekiChk = True Then
                RequiredFloor1Floor.Text = Format(TyokuYukaMenseki(1), ieo)
                RequiredFloor2Floor.Text = Format(TyokuYukaMenseki(2), ieo)
                RequiredFloor3Floor.Text = Format(TyokuYukaMenseki(3), ieo)
            Else
                RequiredFloor1Floor.Text = Format((SumYukaMenseki(1)), ieo)
                RequiredFloor2Floor.Text = Format((SumYukaMenseki(2)), ieo)
                RequiredFloor3Floor.Text = Format((SumYukaMenseki(3)), ieo)

            End If
        End If

        ' Labels for all three floors are written even when some are hidden. Their values come
        ' from the table, so floors outside the storey count show 0.
        RequiredFloor1Support.Text = Format(HituyoQD(1, 12), ieo)
        RequiredFloor2Support.Text = Format(HituyoQD(2, 12), ieo)
        RequiredFloor3Support.Text = Format(HituyoQD(3, 12), ieo)
        RequiredFloor1Alpha.Text = Format(HituyoQD(1, 13), ieo)
        RequiredFloor2Alpha.Text = Format(HituyoQD(2, 13), ieo)
        RequiredFloor3Alpha.Text = Format(HituyoQD(3, 13), ieo)
        RequiredFloor1A.Text = Format(HituyoQD(1, 14), ieo)
        RequiredFloor2A.Text = Format(HituyoQD(2, 14), ieo)
        RequiredFloor3A.Text = Format(HituyoQD(3, 14), ieo)

        ' The coefficient is shown with the ihk format, matching its three-decimal rounding. The
        ' other values use ieo.
        RequiredFloor1C.Text = Format(HituyoQD(1, 15), ihk)
        RequiredFloor2C.Text = Format(HituyoQD(2, 15), ihk)
        RequiredFloor3C.Text = Format(HituyoQD(3, 15), ihk)
        RequiredFloor1Qr.Text = Format(HituyoQD(1, 16), ieo)
        RequiredFloor2Qr.Text = Format(HituyoQD(2, 16), ieo)
        RequiredFloor3Qr.Text = Format(HituyoQD(3, 16), ieo)
        Label精必耐Rt.Text = Format(RatioT, ieo)

    End Sub


End Class
End Namespace
