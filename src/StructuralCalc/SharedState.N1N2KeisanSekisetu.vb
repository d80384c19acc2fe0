' Adds column 10 of the current KenkokuSetugo1 and KenkokuSetugo2 rows, chosen by KeisanNo1 and
' KeisanNo2, subtracts column 21 of the first row, and writes the result to column 22 of that
' first row. Each term is first cut to two decimals, and the result is snapped onto a few fixed
' values when it lands just below or on one of them.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Namespace StructuralCalc
Partial Module SharedState

    Public Sub N1N2KeisanSekisetu()
        Dim aa As Single

        ' A zero in the first row's column 10 drops that term. Otherwise each term's sign decides
        ' whether 0.001 is added or subtracted before Fix, so 1.2299999 gives 123.00099, truncates
        ' to 123 and becomes 1.23.
        If Val(KenkokuSetugo1(KeisanNo1, 10)) = 0 Then
            If Val(KenkokuSetugo2(KeisanNo2, 10)) > 0 Then
                aa = Fix(KenkokuSetugo2(KeisanNo2, 10) * 100 + 0.001) / 100 - Fix(KenkokuSetugo1(KeisanNo1, 21) * 100 + 0.001) / 100 '(UNIT毎)'cr相手-cr自分
            Else
                ' A zero in column 10 also lands here, where Fix(-0.1) is still 0.
                aa = Fix(KenkokuSetugo2(KeisanNo2, 10) * 100 - 0.001) / 100 - Fix(KenkokuSetugo1(KeisanNo1, 21) * 100 + 0.001) / 100 '(UNIT毎)'cr相手-cr自分
            End If

        ElseIf Val(KenkokuSetugo1(KeisanNo1, 10)) > 0 Then
            If Val(KenkokuSetugo2(KeisanNo2, 10)) > 0 Then
                aa = (Fix(KenkokuSetugo1(KeisanNo1, 10) * 100 + 0.001) / 100 + Fix(KenkokuSetugo2(KeisanNo2, 10) * 100 + 0.001) / 100 - Fix(KenkokuSetugo1(KeisanNo1, 21) * 100 + 0.001) / 100) '(UNIT毎)
            Else
                aa = (Fix(KenkokuSetugo1(KeisanNo1, 10) * 100 + 0.001) / 100 + Fix(KenkokuSetugo2(KeisanNo2, 10) * 100 - 0.001) / 100 - Fix(KenkokuSetugo1(KeisanNo1, 21) * 100 + 0.001) / 100) '(UNIT毎)
            End If

        ElseIf Val(KenkokuSetugo1(KeisanNo1, 10)) < 0 Then
            If Val(KenkokuSetugo2(KeisanNo2, 10)) > 0 Then
                aa = (Fix(KenkokuSetugo1(KeisanNo1, 10) * 100 - 0.001) / 100 + Fix(KenkokuSetugo2(KeisanNo2, 10) * 100 + 0.001) / 100 - Fix(KenkokuSetugo1(KeisanNo1, 21) * 100 + 0.001) / 100) '(UNIT毎)
            Else
                aa = (Fix(KenkokuSetugo1(KeisanNo1, 10) * 100 - 0.001) / 100 + Fix(KenkokuSetugo2(KeisanNo2, 10) * 100 - 0.001) / 100 - Fix(KenkokuSetugo1(KeisanNo1, 21) * 100 + 0.001) / 100) '(UNIT毎)
            End If

        End If

        ' Each window is one hundredth wide, so -0.155 becomes -0.15, while -0.165 is stored
        ' unchanged.
        If aa > -0.16F And aa <= -0.15 Then
            KenkokuSetugo1(KeisanNo1, 22) = -0.15
        ElseIf aa > -0.61 And aa <= -0.6 Then
            KenkokuSetugo1(KeisanNo1, 22) = -0.6
        ElseIf aa > 1.04 And aa <= 1.05 Then
            KenkokuSetugo1(KeisanNo1, 22) = 1.05
        ElseIf aa > 4.19F And aa <= 4.2 Then
            KenkokuSetugo1(KeisanNo1, 22) = 4.2
        Else
            KenkokuSetugo1(KeisanNo1, 22) = aa
        End If

    End Sub

End Module
End Namespace
