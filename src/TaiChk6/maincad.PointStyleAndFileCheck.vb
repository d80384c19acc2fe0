Imports Microsoft.Win32
Imports System.IO
Imports System.Security.Cryptography
Namespace TaiChk6
Partial Public Class maincad
    Inherits Form

    ''' <summary>
    ''' Only redraws the canvas; no other work happens here.
    ''' </summary>
    Private Sub RunPrimaryCheck()

        Call RedrawCanvas()
    End Sub
    ''' <summary>
    ''' Checks the size of the file named by CbrDestination under the startup folder against
    ''' acettaa, and on a mismatch sets AP終了Chk and asks the application to exit.
    ''' </summary>
    Private Sub VerifyTargetFile()

        Dim withend As System.IO.FileInfo
        Dim daSystemFile As String

        ' Plain concatenation, so CbrDestination must begin with a path separator.
        daSystemFile = Application.StartupPath & StructuralCalc.SharedState.CbrDestination
        withend = New System.IO.FileInfo(daSystemFile)
        ' A missing file skips the size check, so the application keeps running.
        If withend.Exists() = True Then
            Dim zangetu = withend.Length
            ' Passes within 10 bytes of acettaa, e.g. 5000 allows 4990 to 5010; Val reads
            ' non-numeric text as 0.
            If Val(StructuralCalc.SharedState.acettaa) + 10.0 >= withend.Length And Val(StructuralCalc.SharedState.acettaa) - 10.0 <= withend.Length Then
            Else
                StructuralCalc.SharedState.AP終了Chk = True
                ' Application.Exit returns to the caller rather than stopping at once, so
                ' execution carries on to the end of this method.
                Application.Exit()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Runs exactly one point operation chosen by the shared PointStyle, without changing that
    ''' value.
    ''' </summary>
    Private Sub DispatchPointStyle()

        ' Styles outside 1 to 6 do nothing.
        Select Case StructuralCalc.SharedState.PointStyle
            Case 1
                CollectNearbyPoints()
            Case 2
                SelectNearestPoints()
            Case 3
                SnapToGrid()
            Case 4
                CalculateMidpoint()
            Case 5
                ValidateSelection()
            Case 6
                ComputeIntersection()
        End Select

    End Sub
End Class
End Namespace
