Namespace TaiChk6
Module KENCOM

    Friend Function msg35() As String
        ' Returns its own name as a fixed literal, with no lookup.
        Return "msg35"
    End Function

End Module
End Namespace
