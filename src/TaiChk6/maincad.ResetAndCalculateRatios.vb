' Totals, for each floor, a floor-strength score from the CAD rows of kind 13 and divides it by
' that floor's area to get a ratio, with all results kept in SharedState. Each run first zeroes
' the shared score arrays, so nothing from an earlier check carries over. For each composition
' number the first matching row adds its score to its floor's total and records its values in
' per-floor lists. Floor areas are then read from the form's labels and spinners, and the ratio is
' taken only where the area is positive.
Imports Microsoft.Win32
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    '床倍率チェック
    Private Sub ResetAndCalculateRatios()
        ' c11, c12 and c13 are the next free slot in the floor 1, floor 2 and floor 3 lists; they
        ' grow separately, so each floor's list stays packed from slot 0.
        Dim i, ii, c11, c12, c13 As Integer

        'リストクリア
        For i = 0 To 3
            For ii = 0 To 4
                ' Column 0 holds the running score total, column 3 a copy of it and column 4 the
                ' ratio; zeroing here is what leaves a floor with no area at a ratio of 0.
                SharedState.Yukabairitu(i, ii) = 0
            Next
        Next

        For i = 0 To 20
            SharedState.HiutiSiyoBango(i) = 0
            SharedState.YukaSiyoBango(i) = 0
        Next

        For i = 0 To 3
            For ii = 0 To 20
                SharedState.YukaSeinoM1(i, ii) = 0
                SharedState.YukaSeinoM2(i, ii) = 0
                SharedState.YukaSeinoM3(i, ii) = 0

                SharedState.HiutiSeinoM1(i, ii) = 0
            Next
        Next

        ' Only slots 0 to 10 of these two arrays are reset, and this method never fills them.
        For i = 0 To 3
            For ii = 0 To 10
                SharedState.HiutiSeinoM2(i, ii) = 0
                SharedState.HiutiSeinoM3(i, ii) = 0
            Next
        Next

        'リスト作成
        If (SharedState.LineCount > 0) And (SharedState.YukaGoseiCount > 0) Then
            c11 = 0
            c12 = 0
            c13 = 0
            ' Composition numbers run from 1 to YukaGoseiCount; for each, the rows are scanned in
            ' order and the search stops at the first match.
            For i = 1 To SharedState.YukaGoseiCount
                For ii = 1 To SharedState.LineCount
                    ' A row counts only if column 0 is 13 and column 9 equals the current
                    ' composition number.
                    If (SharedState.CadData(ii, 9) = i) And SharedState.CadData(ii, 0) = 13 Then
                        If (Val(SharedState.CadData(ii, 13)) > 0) Then
                            ' The score is (column 13 + column 6) × column 11 when column 13 is
                            ' positive, else column 6 × column 11; e.g. 0.5, 1.0 and 4 give (0.5 +
                            ' 1.0) × 4 = 6.
                            SharedState.Yukabairitu(SharedState.CadData(ii, 8), 0) += ((Val(SharedState.CadData(ii, 13)) + Val(SharedState.CadData(ii, 6))) * Val(SharedState.CadData(ii, 11)))
                        Else
                            SharedState.Yukabairitu(SharedState.CadData(ii, 8), 0) += (Val(SharedState.CadData(ii, 6)) * Val(SharedState.CadData(ii, 11)))
                        End If

                        ' Column 10 counts from 1, so type number 1 sets flag slot 0.
                        SharedState.YukaSiyoBango(SharedState.CadData(ii, 10) - 1) = 1
                        If (Val(SharedState.CadData(ii, 12)) > 0) Then
                            ' Column 12 values 17 to 25 (火打19 to 27) map to flag slots 0 to 8.
                            SharedState.HiutiSiyoBango(SharedState.CadData(ii, 12) - 17) = 1
                        End If

                        ' Column 8 is the floor and picks which row of the per-floor lists gets
                        ' this entry.
                        If SharedState.CadData(ii, 8) = 1 Then
                            SharedState.HiutiSeinoM1(1, c11) = SharedState.CadData(ii, 13)
                            SharedState.YukaSeinoM1(1, c11) = SharedState.CadData(ii, 6)
                            SharedState.YukaSeinoM2(1, c11) = SharedState.CadData(ii, 11)
                            If (Val(SharedState.CadData(ii, 13)) > 0) Then
                                SharedState.YukaSeinoM3(1, c11) = (Val(SharedState.CadData(ii, 13)) + Val(SharedState.CadData(ii, 6))) * Val(SharedState.CadData(ii, 11))
                            Else
                                SharedState.YukaSeinoM3(1, c11) = (Val(SharedState.CadData(ii, 6)) * Val(SharedState.CadData(ii, 11)))
                            End If
                            c11 += 1
                            ' Leaving the inner loop means a later row with the same composition
                            ' number is never counted.
                            Exit For
                        ElseIf SharedState.CadData(ii, 8) = 2 Then
                            SharedState.HiutiSeinoM1(2, c12) = SharedState.CadData(ii, 13)
                            SharedState.YukaSeinoM1(2, c12) = SharedState.CadData(ii, 6)
                            SharedState.YukaSeinoM2(2, c12) = SharedState.CadData(ii, 11)
                            SharedState.YukaSeinoM3(2, c12) = SharedState.CadData(ii, 6) * SharedState.CadData(ii, 11)
                            If (Val(SharedState.CadData(ii, 13)) > 0) Then
                                SharedState.YukaSeinoM3(2, c12) = (Val(SharedState.CadData(ii, 13)) + Val(SharedState.CadData(ii, 6))) * Val(SharedState.CadData(ii, 11))
                            Else
                                SharedState.YukaSeinoM3(2, c12) = (Val(SharedState.CadData(ii, 6)) * Val(SharedState.CadData(ii, 11)))
                            End If
                            c12 += 1
                            Exit For
                        ElseIf SharedState.CadData(ii, 8) = 3 Then
                            SharedState.HiutiSeinoM1(3, c13) = SharedState.CadData(ii, 13)
                            SharedState.YukaSeinoM1(3, c13) = SharedState.CadData(ii, 6)
                            SharedState.YukaSeinoM2(3, c13) = SharedState.CadData(ii, 11)
                            If (Val(SharedState.CadData(ii, 13)) > 0) Then
                                SharedState.YukaSeinoM3(3, c13) = (Val(SharedState.CadData(ii, 13)) + Val(SharedState.CadData(ii, 6))) * Val(SharedState.CadData(ii, 11))
                            Else
                                SharedState.YukaSeinoM3(3, c13) = (Val(SharedState.CadData(ii, 6)) * Val(SharedState.CadData(ii, 11)))
                            End If
                            c13 += 1
                            Exit For
                        Else
                            ' A row on a floor other than 1 to 3 has already added to that floor's
                            ' total above but gets no list entry and uses no slot.
                            Exit For
                        End If
                    End If
                Next
            Next
        End If

        ' Val reads the leading number from the label text and gives 0 if there is none; floor 1
        ' adds porch and overhang, floor 2 only overhang, floor 3 nothing.
        SharedState.YukabaiMenseki(1) = Val(Me.FirstFloorApplicationAreaLabel.Text) + Val(Me.FirstFloorPorchUpDown.Value) + Val(Me.FirstFloorOverhangUpDown.Value)
        SharedState.YukabaiMenseki(2) = Val(Me.SecondFloorApplicationAreaLabel.Text) + Val(Me.SecondFloorOverhangUpDown.Value)
        SharedState.YukabaiMenseki(3) = Val(Me.ThirdFloorApplicationAreaLabel.Text)

        For i = 1 To 3
            SharedState.Yukabairitu(i, 3) = SharedState.Yukabairitu(i, 0)
            If (SharedState.YukabaiMenseki(i) > 0) Then
                ' With a total of 6 and an area of 30, the ratio is 6 / 30 = 0.2.
                SharedState.Yukabairitu(i, 4) = SharedState.Yukabairitu(i, 3) / (SharedState.YukabaiMenseki(i))
            End If
        Next
    End Sub

End Class
End Namespace
