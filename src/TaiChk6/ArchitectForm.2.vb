Namespace TaiChk6
Partial Public Class ArchitectForm
    Inherits System.Windows.Forms.Form

    Private Function SekeiJimusyo() As String
        Return "SekeiJimusyo"
    End Function

End Class
End Namespace
