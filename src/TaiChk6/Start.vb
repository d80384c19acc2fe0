Namespace TaiChk6
''' <summary>
''' Start declares no members here and behaves as a plain Form.
''' </summary>
Public Class Start
    Inherits System.Windows.Forms.Form

End Class
End Namespace
