' Draws every CAD record whose column 8 equals the current section index and whose column 0 is 2
' or 5 as a 20-wide solid line, in blue-violet when colour printing is checked and in black
' otherwise.
Option Strict Off
Option Explicit On

Imports System
Imports System.Drawing
Imports System.Drawing.Imaging

Namespace TaiChk6
Partial Public Class insatu
	Inherits System.Windows.Forms.Form
    '間隔幅印

    Private Sub DrawLines(ByVal g As System.Drawing.Graphics)
        Dim linePen As System.Drawing.Pen
        ' Slot 0 stays unused; slots 1 to 4 hold x1, y1, x2, y2 from record columns 1 to 4.
        Dim coords(4) As Integer
        Dim lineIndex, coordIndex As Integer

        linePen = New Pen(System.Drawing.ColorTranslator.FromOle(RGB(51, 0, 204)))


        If (StructuralCalc.SharedState.LineCount <> 0) Then
            For lineIndex = 1 To StructuralCalc.SharedState.LineCount
                If (StructuralCalc.SharedState.CadData(lineIndex, 8) = _sectionIndex) _
                AndAlso (StructuralCalc.SharedState.CadData(lineIndex, 0) = 2 Or StructuralCalc.SharedState.CadData(lineIndex, 0) = 5) Then
                    linePen.Dispose()
                    If (Checkカラー印刷.Checked = True) Then
                        linePen = New Pen(System.Drawing.ColorTranslator.FromOle(RGB(51, 0, 204)))
                    Else
                        linePen = New Pen(Brushes.Black)
                    End If
                    linePen.Width = 20
                    linePen.DashStyle = Drawing2D.DashStyle.Solid

                    For coordIndex = 1 To 4
                        ' Val then Int rounds down, so "12.7" becomes 12 and "-3.2" becomes -4;
                        ' non-numeric text becomes 0.
                        coords(coordIndex) = Int(CDbl(Val(StructuralCalc.SharedState.CadData(lineIndex, coordIndex))))
                    Next



                    g.DrawLine(linePen, coords(1), coords(2), coords(3), coords(4))

                End If
            Next
        End If
        linePen.Dispose()

    End Sub

End Class
End Namespace
