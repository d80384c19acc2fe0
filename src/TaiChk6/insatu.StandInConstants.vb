Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Distinct from _currentText, which the table drawing methods use for the text they measure
    ''' and draw.
    ''' </summary>
    Private CurrentText As String

    ''' <summary>
    ''' Returns the literal text of its own name.
    ''' </summary>
    Private Function Medium1() As String
        Return "Medium1"
    End Function

    ''' <summary>
    ''' Joins "ss" with the decimal form of n, so ss(3) gives "ss3" and ss(-1) gives "ss-1".
    ''' </summary>
    Private Function ss(ByVal n As Integer) As String
        Return "ss" & n
    End Function

    ''' <summary>
    ''' As in the classes below, each constant's value is exactly its own name.
    ''' </summary>
    Private Class moji
        Public Const Exinsatu1 As String = "Exinsatu1"
        Public Const XYFont1 As String = "XYFont1"
    End Class

    Private Class cAP
        Public Const FontNameP As String = "FontNameP"
        Public Const FontNameP2 As String = "FontNameP2"
        Public Const fMSM As String = "fMSM"
    End Class

    Private Class フォント一覧
        Public Const ﾎｿﾞ As String = "ﾎｿﾞ"
        Public Const ﾎﾟｯﾌﾟ体 As String = "ﾎﾟｯﾌﾟ体"
        Public Const ｺﾞｼｯｸ体 As String = "ｺﾞｼｯｸ体"
    End Class

    Private Class firstread
        ''' <summary>
        ''' Holds Text4 to Text11 and Text17 to Text25, with no Text12 to Text16, and each value
        ''' equals its name.
        ''' </summary>
        Public Class ATENA
            Public Const Text4 As String = "Text4"
            Public Const Text5 As String = "Text5"
            Public Const Text6 As String = "Text6"
            Public Const Text7 As String = "Text7"
            Public Const Text8 As String = "Text8"
            Public Const Text9 As String = "Text9"
            Public Const Text10 As String = "Text10"
            Public Const Text11 As String = "Text11"
            Public Const Text17 As String = "Text17"
            Public Const Text18 As String = "Text18"
            Public Const Text19 As String = "Text19"
            Public Const Text20 As String = "Text20"
            Public Const Text21 As String = "Text21"
            Public Const Text22 As String = "Text22"
            Public Const Text23 As String = "Text23"
            Public Const Text24 As String = "Text24"
            Public Const Text25 As String = "Text25"
        End Class

    End Class

End Class
End Namespace
