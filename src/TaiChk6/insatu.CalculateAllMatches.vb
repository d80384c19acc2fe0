' Gives the insatu form a parameterless routine that only forwards to
' StructuralCalc.SharedState.SetugoKeisanAll.
Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    Private Sub Placeholder2()

    End Sub
    Private Sub CalculateAllMatches() '2017/07/26 総括
        StructuralCalc.SharedState.SetugoKeisanAll() '2017/08/02沖縄対応で追加
    End Sub

End Class
End Namespace
