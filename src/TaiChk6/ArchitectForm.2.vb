Namespace TaiChk6
Partial Public Class sekeisya
    Inherits System.Windows.Forms.Form

    Private Function SekeiJimusyo() As String
        Return "SekeiJimusyo"
    End Function

End Class
End Namespace
