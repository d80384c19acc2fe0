Namespace TaiChk6
Partial Public Class SankozuSansyo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds two private fields, a set of private functions that return fixed strings, and a nested
    ''' class of display constants. Most of the functions return their own name as text. yobi builds
    ''' its result from its argument, and mbe returns "Add". RefreshResults uses the constants in 定数
    ''' for the rating texts and the number format it writes into its labels.
    ''' </summary>
    Private _isLoaded As Boolean
    Private _surveyRecord As TabPageVisibility

    ''' <summary>
    ''' For any n other than 52, the result is "yobi" joined to the number. For example, yobi(7)
    ''' gives "yobi7", with no space, because &amp; converts the integer without the leading space
    ''' that Str adds.
    ''' </summary>
    Private Function yobi(ByVal n As Integer) As String
        ' Entry 52 formats the distances in the list, which read back with Val.
        If n = 52 Then Return "0"
        Return "yobi" & n
    End Function

    ' CallByName calls this method of ListViewSubItemCollection.
    Private Function mbe() As String
        Return "Add"
    End Function

    Private Function yobi3() As String
        Return "yobi3"
    End Function

    Private Function yobi5() As String
        Return "yobi5"
    End Function

    Private Function yobi6() As String
        Return "yobi6"
    End Function

    Private Function kwg() As String
        Return "kwg"
    End Function

    Private Function kwi() As String
        Return "kwi"
    End Function

    Private Function kwm() As String
        Return "kwm"
    End Function

    Private Function lfo() As String
        Return "lfo"
    End Function

    Private Function lhy() As String
        Return "lhy"
    End Function

    Private Function lrd() As String
        Return "lrd"
    End Function

    Private Function hql() As String
        Return "hql"
    End Function

    Private Function mal() As String
        Return "mal"
    End Function

    Private Function mam() As String
        Return "mam"
    End Function

    Private Function man() As String
        Return "man"
    End Function

    Private Function mao() As String
        Return "mao"
    End Function

    Private Function map() As String
        Return "map"
    End Function

    Private Function maq() As String
        Return "maq"
    End Function

    Private Function mar() As String
        Return "mar"
    End Function

    Private Function mas() As String
        Return "mas"
    End Function

    Private Function mat() As String
        Return "mat"
    End Function

    Private Function mau() As String
        Return "mau"
    End Function

    Private Function mav() As String
        Return "mav"
    End Function

    Private Function maw() As String
        Return "maw"
    End Function

    Private Function max() As String
        Return "max"
    End Function

    Private Function may() As String
        Return "may"
    End Function

    Private Function maz() As String
        Return "maz"
    End Function

    Private Function mba() As String
        Return "mba"
    End Function

    Private Function mbb() As String
        Return "mbb"
    End Function

    Private Function mbc() As String
        Return "mbc"
    End Function

    Private Function mbd() As String
        Return "mbd"
    End Function

    Private Function mbf() As String
        Return "mbf"
    End Function

    Private Function mbg() As String
        Return "mbg"
    End Function

    ''' <summary>
    ''' RefreshResults shows OK, チェック, 注意 or NG as the rating beside each ratio and corner count.
    ''' Where SANSHO replaces a ratio, it leaves the rating blank instead.
    ''' </summary>
    Private Class 定数
        Public Const NG As String = "NG"
        Public Const OK As String = "OK"
        Public Const SANSHO As String = "SANSHO"
        ' numeric format pattern for Format() of the direct-below ratios
        Public Const SANSYOU As String = "0.00"
        Public Const チェック As String = "チェック"
        Public Const 注意 As String = "注意"
    End Class

End Class
End Namespace
