' Replaces the Base64 text in StructuralCalc.SharedState.WorkPasswordF with its decoded UTF-8
' string.
Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form


    Private Sub NoOp2()

    End Sub


    Private Sub DecodeStoredPassword()

        Dim s1 As String
        Dim bytes() As Byte

        s1 = StructuralCalc.SharedState.WorkPasswordF
        ' Throws FormatException when the field isn't valid Base64, leaving the field unchanged.
        bytes = System.Convert.FromBase64String(s1)
        StructuralCalc.SharedState.WorkPasswordF = System.Text.Encoding.UTF8.GetString(bytes)

    End Sub

End Class
End Namespace
