' Resets nine shared 53 by 53 string tables and reruns five table-building steps when Check平面図金物
' or Check金物一覧表 is ticked and SetugoKekkaKeisanCHK is False.
Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    Private Sub OnPlaceholderFirst()

    End Sub
    Private Sub ClearSetugoResultTables()
        ' With both boxes unticked, nothing is cleared or rebuilt.
        If Check平面図金物.Checked = False And Check金物一覧表.Checked = False Then
            Exit Sub
        End If
        If StructuralCalc.SharedState.SetugoKekkaKeisanCHK = False Then
            ' Indices run 0 to 52 inclusive, so every cell in that range becomes an empty string.
            For i As Integer = 0 To 52
                For j As Integer = 0 To 52
                    StructuralCalc.SharedState.SetugoKekka1(i, j) = ""
                    StructuralCalc.SharedState.SetugoKekka2(i, j) = ""
                    StructuralCalc.SharedState.Table3Result1(i, j) = ""
                    StructuralCalc.SharedState.Table3Result2(i, j) = ""
                    StructuralCalc.SharedState.ToshiHasira(i, j) = ""
                    StructuralCalc.SharedState.SumiHashira1(i, j) = ""
                    StructuralCalc.SharedState.SumiHashira2(i, j) = ""
                    StructuralCalc.SharedState.SetugoSiyo1(i, j) = ""
                    StructuralCalc.SharedState.SetugoSiyo2(i, j) = ""
                Next j
            Next i
            ' The rebuild follows the reset in this fixed order; this method never sets
            ' SetugoKekkaKeisanCHK itself.
            BuildJunctionTables()
            BuildResultTables()
            CalculateResults()
            ResolveJunctions()
            FillKanaCounts()
        End If
    End Sub

    Private Sub OnPlaceholderSecond()

    End Sub
End Class
End Namespace
