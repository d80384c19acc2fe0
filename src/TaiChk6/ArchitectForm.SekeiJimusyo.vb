Namespace TaiChk6
Partial Public Class sekeisya
    Inherits System.Windows.Forms.Form

    Private Function SekeiJimusyo() As String
        ' The office file the registering tool writes, named in this form's own missing-file message.
        Return "Sekeijimusyo.Dat"
    End Function

End Class
End Namespace
