Namespace TaiChk6
Public Class HelpForm
    Inherits System.Windows.Forms.Form

End Class
End Namespace
