Namespace TaiChk6
    Partial Public Class insatu
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Publish takes no arguments and returns at once, changing no form state.
        ''' </summary>
        Private Sub Publish()
        End Sub

    End Class
End Namespace
