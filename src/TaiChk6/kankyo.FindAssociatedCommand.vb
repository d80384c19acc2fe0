Namespace TaiChk6
Partial Public Class kankyo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the open command registered for files of extension ext, or "" when there is none.
    ''' The class name is the one the extension key names, else progId.
    ''' </summary>
    Private Function FindAssociatedCommand(ByVal ext As String, ByVal progId As String) As String
        Dim key As Microsoft.Win32.RegistryKey
        Dim className As String = progId
        Dim cmd As Object = Nothing

        key = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey("." & ext)
        If key IsNot Nothing Then
            If CStr(key.GetValue("")) <> "" Then className = CStr(key.GetValue(""))
            key.Close()
        End If
        key = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(className & "\shell\open\command")
        If key IsNot Nothing Then
            cmd = key.GetValue("")
            key.Close()
        End If

        If cmd Is Nothing Then Return ""
        Return CStr(cmd)
    End Function

End Class
End Namespace
