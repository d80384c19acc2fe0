Namespace TaiChk6
Partial Public Class kankyo
    Inherits System.Windows.Forms.Form

End Class
End Namespace
