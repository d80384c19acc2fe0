Namespace TaiChk6
Partial Public Class maincad
End Class
End Namespace
