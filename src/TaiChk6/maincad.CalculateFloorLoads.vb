' Fills the shared HituyoQD table with per-storey values and mirrors them onto the form's Required
' labels. It zeroes the table, then picks a layout by SharedState.Kaidate. Columns 0, 1, 17 and 18
' are copied from SumKakuMenseki, and columns 12 to 16 are read from on-form labels through Val,
' so a blank or non-numeric label becomes 0. Column 16 is then copied into HituyoTairyoku. The
' floor-area labels come from one of three sources chosen by two SharedState flags.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads several label controls, so they must already hold current values when this runs; it
    ''' writes SharedState.HituyoQD and HituyoTairyoku.
    ''' </summary>
    Private Sub CalculateFloorLoads()
        ' Clears all 4 x 24 cells first because each branch writes only some rows and columns.
        ' Without this, a lower Kaidate would leave an earlier run's values in rows 2 and 3, and
        ' the conditional A assignments below rely on unwritten cells staying 0.
        For hn As Integer = 0 To 3
            For hx As Integer = 0 To 23
                SharedState.HituyoQD(hn, hx) = 0
            Next
        Next

        ' In this branch row 1 takes the R-suffixed label values and rows 2 and 3 stay zero, so
        ' their display labels below show 0.
        If SharedState.Kaidate = 0 Then
            SharedState.HituyoQD(0, 0) = SharedState.SumKakuMenseki(0, 0)

            SharedState.HituyoQD(1, 1) = SharedState.SumKakuMenseki(1, 1)
            SharedState.HituyoQD(1, 18) = SharedState.SumKakuMenseki(1, 3) 'R層階高

            SharedState.HituyoQD(1, 12) = Val(LabelΣＷR層.Text) '重量
            SharedState.HituyoQD(1, 13) = 1 'α
            SharedState.HituyoQD(1, 14) = 1 'A
            SharedState.HituyoQD(1, 15) = Val(LabelＣR層.Text) 'Ci
            SharedState.HituyoQD(1, 16) = Val(LabelＱR層.Text) 'Qi

        ElseIf SharedState.Kaidate = 1 Then
            SharedState.HituyoQD(0, 0) = SharedState.SumKakuMenseki(0, 0)

            SharedState.HituyoQD(1, 0) = SharedState.SumKakuMenseki(1, 0)
            SharedState.HituyoQD(1, 1) = SharedState.SumKakuMenseki(1, 1)
            SharedState.HituyoQD(2, 1) = SharedState.SumKakuMenseki(2, 1)

            SharedState.HituyoQD(1, 17) = SharedState.SumKakuMenseki(1, 2)  '2階FL
            SharedState.HituyoQD(1, 18) = SharedState.SumKakuMenseki(1, 3)  '2階R層階高
            SharedState.HituyoQD(2, 18) = SharedState.SumKakuMenseki(2, 3)  'R層階高

            SharedState.HituyoQD(2, 12) = Val(LabelΣＷR層.Text) '重量
            SharedState.HituyoQD(1, 12) = Val(LabelΣＷ2層.Text)
            SharedState.HituyoQD(1, 13) = 1 'α
            ' The upper row's α comes from its label only when row 1's weight is positive; a zero
            ' or unparsable weight falls back to 1.
            If SharedState.HituyoQD(1, 12) > 0 Then
                SharedState.HituyoQD(2, 13) = Val(LabelαR層.Text)
            Else
                SharedState.HituyoQD(2, 13) = 1
            End If
            SharedState.HituyoQD(1, 14) = 1 'A
            ' A is read only when α is positive; otherwise the cell keeps the 0 from the reset.
            If SharedState.HituyoQD(2, 13) > 0 Then SharedState.HituyoQD(2, 14) = Val(LabelＡR層.Text)
            SharedState.HituyoQD(1, 15) = Val(LabelＣ2層.Text) 'Ci
            SharedState.HituyoQD(2, 15) = Val(LabelＣR層.Text)
            SharedState.HituyoQD(1, 16) = Val(LabelＱ2層.Text) 'Qi
            SharedState.HituyoQD(2, 16) = Val(LabelＱR層.Text)

        Else '3階以上建数値入力型
            ' Every Kaidate value other than 0 and 1 lands here, filling rows 1 to 3 from the 2-,
            ' 3- and R-suffixed labels.
            SharedState.HituyoQD(0, 0) = SharedState.SumKakuMenseki(0, 0)

            SharedState.HituyoQD(1, 0) = SharedState.SumKakuMenseki(1, 0)
            SharedState.HituyoQD(2, 0) = SharedState.SumKakuMenseki(2, 0)

            SharedState.HituyoQD(1, 1) = SharedState.SumKakuMenseki(1, 1)
            SharedState.HituyoQD(2, 1) = SharedState.SumKakuMenseki(2, 1)
            SharedState.HituyoQD(3, 1) = SharedState.SumKakuMenseki(3, 1)

            SharedState.HituyoQD(1, 17) = SharedState.SumKakuMenseki(1, 2)  '2階FL
            SharedState.HituyoQD(2, 17) = SharedState.SumKakuMenseki(2, 2)  '3階FL

            SharedState.HituyoQD(1, 18) = SharedState.SumKakuMenseki(1, 3)  '1階階高
            SharedState.HituyoQD(2, 18) = SharedState.SumKakuMenseki(2, 3)  '2階R層階高
            SharedState.HituyoQD(3, 18) = SharedState.SumKakuMenseki(3, 3)  'R層階高

            SharedState.HituyoQD(1, 12) = Val(LabelΣＷ2層.Text) '重量
            SharedState.HituyoQD(2, 12) = Val(LabelΣＷ3層.Text)
            SharedState.HituyoQD(3, 12) = Val(LabelΣＷR層.Text)

            SharedState.HituyoQD(1, 13) = 1 'α
            If SharedState.HituyoQD(1, 12) > 0 Then
                SharedState.HituyoQD(2, 13) = Val(Labelα3層.Text)
                SharedState.HituyoQD(3, 13) = Val(LabelαR層.Text)
            Else
                SharedState.HituyoQD(2, 13) = 1
                SharedState.HituyoQD(3, 13) = 1
            End If

            SharedState.HituyoQD(1, 14) = 1 'A
            If SharedState.HituyoQD(2, 13) > 0 Then SharedState.HituyoQD(2, 14) = Val(LabelＡ3層.Text)
            If SharedState.HituyoQD(3, 13) > 0 Then SharedState.HituyoQD(3, 14) = Val(LabelＡR層.Text)

            SharedState.HituyoQD(1, 15) = Val(LabelＣ2層.Text) 'Ci
            SharedState.HituyoQD(2, 15) = Val(LabelＣ3層.Text)
            SharedState.HituyoQD(3, 15) = Val(LabelＣR層.Text)

            SharedState.HituyoQD(1, 16) = Val(LabelＱ2層.Text) 'Qi
            SharedState.HituyoQD(2, 16) = Val(ShearQ3FloorLabel.Text)
            SharedState.HituyoQD(3, 16) = Val(LabelＱR層.Text)

        End If

        ' Only elements 1 to 3 are written, and rows a branch left untouched copy 0.
        SharedState.HituyoTairyoku(1) = SharedState.HituyoQD(1, 16)
        SharedState.HituyoTairyoku(2) = SharedState.HituyoQD(2, 16)
        SharedState.HituyoTairyoku(3) = SharedState.HituyoQD(3, 16)
        '精密算定
        If SharedState.KakuMensekiKeisan = True Then
            ' Storey n gets column 0 + column 1 + 0.4 × column 2 + column 3 × MaxKoyaTakasa(n) /
            ' 2.1. For example, 50, 10, 20 and 5 with MaxKoyaTakasa 1.4 give 50 + 10 + 8 + 3.33 =
            ' 71.33 before formatting.
            RequiredFloor1Floor.Text = Format((SharedState.SumKakuMenseki(1, 0) +
                SharedState.SumKakuMenseki(1, 1) +
                SharedState.SumKakuMenseki(1, 2) * 0.4 +
                SharedState.SumKakuMenseki(1, 3) * SharedState.MaxKoyaTakasa(1) / 2.1), Messages.ieo())

            RequiredFloor2Floor.Text = Format((SharedState.SumKakuMenseki(2, 0) +
            SharedState.SumKakuMenseki(2, 1) +
            SharedState.SumKakuMenseki(2, 2) * 0.4 +
            SharedState.SumKakuMenseki(2, 3) * SharedState.MaxKoyaTakasa(2) / 2.1), Messages.ieo())

            RequiredFloor3Floor.Text = Format((SharedState.SumKakuMenseki(3, 0) +
            SharedState.SumKakuMenseki(3, 1) +
            SharedState.SumKakuMenseki(3, 2) * 0.4 +
            SharedState.SumKakuMenseki(3, 3) * SharedState.MaxKoyaTakasa(3) / 2.1), Messages.ieo())
        Else
            ' When the precise calculation is off, TyokuYukaMenseki is used instead of
            ' SumYukaMenseki if its flag is set.
            If SharedState.TyokuYukaMensekiChk Then
                RequiredFloor1Floor.Text = Format(SharedState.TyokuYukaMenseki(1), Messages.ieo())
                RequiredFloor2Floor.Text = Format(SharedState.TyokuYukaMenseki(2), Messages.ieo())
                RequiredFloor3Floor.Text = Format(SharedState.TyokuYukaMenseki(3), Messages.ieo())
            Else
                RequiredFloor1Floor.Text = Format(SharedState.SumYukaMenseki(1), Messages.ieo())
                RequiredFloor2Floor.Text = Format(SharedState.SumYukaMenseki(2), Messages.ieo())
                RequiredFloor3Floor.Text = Format(SharedState.SumYukaMenseki(3), Messages.ieo())
            End If

        End If
        RequiredFloor1Support.Text = Format(SharedState.HituyoQD(1, 12), Messages.ieo())
        RequiredFloor2Support.Text = Format(SharedState.HituyoQD(2, 12), Messages.ieo())
        RequiredFloor3Support.Text = Format(SharedState.HituyoQD(3, 12), Messages.ieo())

        RequiredFloor1Alpha.Text = Format(SharedState.HituyoQD(1, 13), Messages.ieo())
        RequiredFloor2Alpha.Text = Format(SharedState.HituyoQD(2, 13), Messages.ieo())
        RequiredFloor3Alpha.Text = Format(SharedState.HituyoQD(3, 13), Messages.ieo())

        RequiredFloor1A.Text = Format(SharedState.HituyoQD(1, 14), Messages.ieo())
        RequiredFloor2A.Text = Format(SharedState.HituyoQD(2, 14), Messages.ieo())
        RequiredFloor3A.Text = Format(SharedState.HituyoQD(3, 14), Messages.ieo())

        ' C values use the pattern from Messages.ihk, while the other columns use Messages.ieo.
        RequiredFloor1C.Text = Format(SharedState.HituyoQD(1, 15), Messages.ihk())
        RequiredFloor2C.Text = Format(SharedState.HituyoQD(2, 15), Messages.ihk())
        RequiredFloor3C.Text = Format(SharedState.HituyoQD(3, 15), Messages.ihk())

        RequiredFloor1Qr.Text = Format(SharedState.HituyoQD(1, 16), Messages.ieo())
        RequiredFloor2Qr.Text = Format(SharedState.HituyoQD(2, 16), Messages.ieo())
        RequiredFloor3Qr.Text = Format(SharedState.HituyoQD(3, 16), Messages.ieo())

        ' These three labels are reformatted copies of other controls' text passed through Val,
        ' independent of HituyoQD.
        Label精必耐Z.Text = Format(Val(Text建物地震地域係数.Text), Messages.idb())
        Label精必耐Rt.Text = Format(Val(Label振動特性係数Rt.Text), Messages.ieo())
        Label精密調整係数.Text = Format(Val(Text調整係数.Text), Messages.ieo())

    End Sub
End Class
End Namespace
