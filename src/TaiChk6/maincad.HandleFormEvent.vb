' Adds a Click handler for one button to the maincad form; Option Strict Off allows late binding
' and implicit narrowing conversions.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.PowerPacks
Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The Handles clause binds this to the button's Click event without any AddHandler call.
    ''' </summary>
    Private Sub HandleFormEvent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button耐震壁量修正.Click

    End Sub

End Class
End Namespace
