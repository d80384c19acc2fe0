' Part of the insatu form, adding a layout method with an empty body.
Namespace TaiChk6
    Partial Public Class insatu
        Inherits System.Windows.Forms.Form

        Private Sub InitializeLayout()

        End Sub
    End Class
End Namespace
