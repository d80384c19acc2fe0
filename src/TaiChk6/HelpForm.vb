Namespace TaiChk6
Public Class HelpForm
    Inherits System.Windows.Forms.Form

    Private Sub HelpForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set True on load and False by the closing handler, so the flag marks whether this form
        ' is open.
        SharedState.HelpFormChk = True
    End Sub

    Private Sub HelpForm_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        SharedState.HelpFormChk = False
    End Sub

End Class
End Namespace
