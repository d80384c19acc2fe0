' Declares an empty private procedure on the maincad form, so calling it has no effect.
Imports System.Drawing.Printing
Imports VB = Microsoft.VisualBasic
Imports System

Namespace TaiChk6

    Partial Public Class maincad
        Inherits System.Windows.Forms.Form


        Private Sub ReservedHook()

        End Sub


    End Class

End Namespace
