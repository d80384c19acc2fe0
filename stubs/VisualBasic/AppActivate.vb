' Stand-in for Microsoft.VisualBasic.Interaction.AppActivate(String), which Mono's Visual Basic runtime
' implements by process name and so never finds a window by its caption. It activates the program's
' own open window whose caption is the given title, as AppActivate does on Windows.
Namespace TaiChk6

    Public Module VisualBasicRuntime

        Public Sub AppActivate(ByVal title As String)
            For Each f As System.Windows.Forms.Form In System.Windows.Forms.Application.OpenForms
                If f.Text = title Then
                    f.Activate()
                    Exit Sub
                End If
            Next
            Throw New System.ArgumentException("Process '" & title & "' was not found.")
        End Sub

    End Module

End Namespace
