Namespace TaiChk6
Partial Public Class SetugoKekka
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each function here returns a literal equal to its own name, so a caller receives that name
    ''' as the text.
    ''' </summary>
    Private Function 壁長さ中メッセージ() As String
        Return "壁長さ中メッセージ"
    End Function

    Private Function 接合計算中メッセージ() As String
        Return "接合計算中メッセージ"
    End Function

    Private Function 軸組み中メッセージ() As String
        Return "軸組み中メッセージ"
    End Function

    Private Function 補正中() As String
        Return "補正中"
    End Function

    Private Function 接合壁面倍率() As String
        Return "接合壁面倍率"
    End Function

    Private Function 接合計算結果() As String
        Return "接合計算結果"
    End Function

    Private Function 結果表印刷() As String
        Return "結果表印刷"
    End Function

    Private Function 耐震設計支援一覧() As String
        Return "耐震設計支援一覧"
    End Function

    ''' <summary>
    ''' Both Check接合 texts, like the others, are fixed strings returned with no lookup or
    ''' formatting.
    ''' </summary>
    Private Function Check接合説明() As String
        Return "Check接合説明"
    End Function

    Private Function Check接合説明使用不可() As String
        Return "Check接合説明使用不可"
    End Function

End Class
End Namespace
