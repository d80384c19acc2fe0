Namespace TaiChk6
Partial Class maincad
    Inherits System.Windows.Forms.Form
End Class
End Namespace
