' Adds a parameterless setup routine to the insatu form.
Namespace TaiChk6
Partial Public Class insatu
    Inherits Form

    ''' <summary>
    ''' Empty body, so calling it does nothing.
    ''' </summary>
    Private Sub SetupPrint()

    End Sub
End Class
End Namespace
