' Stand-in for Microsoft.VisualBasic.Interaction.AppActivate(String), which Mono's Visual Basic runtime
' implements by process name and so never finds a window by its caption. It activates the program's
' own open window whose caption is the given title, else one whose caption begins with it, else one
' whose caption ends with it, case ignored, as AppActivate does on Windows.
Namespace TaiChk6

    Public Module VisualBasicRuntime

        Public Sub AppActivate(ByVal title As String)
            Dim forms = System.Windows.Forms.Application.OpenForms.Cast(Of System.Windows.Forms.Form)().ToList()
            Dim found = forms.FirstOrDefault(Function(f) String.Equals(f.Text, title, System.StringComparison.OrdinalIgnoreCase))
            If found Is Nothing Then found = forms.FirstOrDefault(Function(f) f.Text.StartsWith(title, System.StringComparison.OrdinalIgnoreCase))
            If found Is Nothing Then found = forms.FirstOrDefault(Function(f) f.Text.EndsWith(title, System.StringComparison.OrdinalIgnoreCase))
            If found Is Nothing Then Throw New System.ArgumentException("Process '" & title & "' was not found.")
            found.Activate()
        End Sub

    End Module

End Namespace
