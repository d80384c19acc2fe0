' Tallies how many entries of the two Table3Result grids carry each label listed in row 0 of
' KanaITIRAN, for use after the join calculation run by SharedState.SetugoKeisanAll. Counts for
' the first grid go into row 1 and counts for the second into row 2.
Option Strict Off
Option Explicit On
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class SetugoKekka
    Inherits System.Windows.Forms.Form

#Region " 接合計算"
    Private Sub RunJoinCalculation()
        SharedState.SetugoKeisanAll()
    End Sub

    Private Sub CountJoinResults()

        Dim i, j, k As Integer
        Dim sKana1, sKana2 As String
        sKana1 = ""
        sKana2 = ""
        'カナ用一覧集計
        For j = 1 To 2
            ' Only rows 1 and 2 are cleared, so counts restart from zero on each call while the
            ' row 0 labels stay in place.
            For i = 0 To 10
                SharedState.KanaITIRAN(j, i) = 0
            Next
        Next
        For j = 1 To SharedState.HyoList2Count
            If SharedState.HyoList1Count <> 0 Then
                For i = 1 To SharedState.HyoList1Count
                    ' When the checkbox is ticked, a cell counts only if its SetugoSiyo1 entry
                    ' equals Messages.hnq; otherwise every cell is counted.
                    If Check接合.Checked = True Then
                        ' The loops run from 1 but read at i+1 and j+1, so the first element read
                        ' is (2, 2).
                        If SharedState.SetugoSiyo1(i + 1, j + 1) = Messages.hnq Then
                            sKana1 = SharedState.Table3Result1(i + 1, j + 1)
                        Else
                            sKana1 = ""
                        End If
                    Else
                        sKana1 = SharedState.Table3Result1(i + 1, j + 1)
                    End If
                    sKana2 = sKana1
                    ' A leading Messages.imu character is dropped before matching, so a prefixed
                    ' value counts under the same label as an unprefixed one.
                    If Strings.Left(sKana2, 1) = Messages.imu Then
                        sKana2 = Mid(sKana2, 2)
                    End If
                    ' All 11 labels are tested, so a value matching none adds nothing.
                    For k = 0 To 10
                        If sKana2 = SharedState.KanaITIRAN(0, k) Then
                            SharedState.KanaITIRAN(1, k) += 1
                        End If
                    Next
                    ' Same steps for the second grid, filtered by SetugoSiyo2 and tallied into row
                    ' 2.
                    If Check接合.Checked = True Then
                        If SharedState.SetugoSiyo2(i + 1, j + 1) = Messages.hnq Then
                            sKana1 = SharedState.Table3Result2(i + 1, j + 1)
                        Else
                            sKana1 = ""
                        End If
                    Else
                        sKana1 = SharedState.Table3Result2(i + 1, j + 1)
                    End If
                    sKana2 = sKana1
                    If Strings.Left(sKana2, 1) = Messages.imu Then
                        sKana2 = Mid(sKana2, 2)
                    End If
                    For k = 0 To 10
                        If sKana2 = SharedState.KanaITIRAN(0, k) Then
                            SharedState.KanaITIRAN(2, k) += 1
                        End If
                    Next
                Next
            End If
        Next
    End Sub
#End Region

End Class
End Namespace
