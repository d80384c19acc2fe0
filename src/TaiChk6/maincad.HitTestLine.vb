' Finds the first line record whose widened bounding box contains the click, then marks and
' highlights it. HitTestLine calls ResetLineStates and redraws, then scans the shared CadData rows
' in index order for type-7 rows whose column 8 equals Kaisu. A hit is marked in columns 7 and 10
' and drawn as a filled, outlined box. Its endpoints and index are stored in the WW fields. A miss
' only beeps.
Option Strict Off
Option Explicit On

Namespace TaiChk6
Partial Public Class maincad
	Inherits System.Windows.Forms.Form
	
    Private Sub HitTestLine()
        Dim i As Integer
        Dim ed As System.Drawing.Rectangle
        Dim obj1col As Pen
        Dim obj2brush As SolidBrush
        Dim tre As Boolean
        ' With no rows, the method returns before resetting or redrawing, so earlier marks and
        ' menu state stay as they were.
        If StructuralCalc.SharedState.LineCount = 0 Then
            Exit Sub
        End If
        ' Marks are cleared on every type-7 row, whatever its column 8, so at most one row carries
        ' the hit marks afterwards.
        ResetLineStates()
        GamenSaihyoji()
        obj1col = New Pen(ColorTranslator.FromOle(RGB(51, 0, 204)))
        obj2brush = New SolidBrush(ColorTranslator.FromOle(RGB(245, 255, 255)))
        tre = False
        For i = 1 To StructuralCalc.SharedState.LineCount
            ' Val turns each stored cell into a Double, so text and numeric cells compare alike.
            If Val(StructuralCalc.SharedState.CadData(i, 8)) = StructuralCalc.SharedState.Kaisu And Val(StructuralCalc.SharedState.CadData(i, 0)) = 7 Then
                StructuralCalc.SharedState.WCoordX1 = Math.Min(Val(StructuralCalc.SharedState.CadData(i, 1)), Val(StructuralCalc.SharedState.CadData(i, 3))) - 60
                StructuralCalc.SharedState.WCoordY1 = Math.Min(Val(StructuralCalc.SharedState.CadData(i, 2)), Val(StructuralCalc.SharedState.CadData(i, 4))) - 60
                StructuralCalc.SharedState.WCoordX2 = Math.Max(Val(StructuralCalc.SharedState.CadData(i, 1)), Val(StructuralCalc.SharedState.CadData(i, 3))) + 60
                StructuralCalc.SharedState.WCoordY2 = Math.Max(Val(StructuralCalc.SharedState.CadData(i, 2)), Val(StructuralCalc.SharedState.CadData(i, 4))) + 60
                ' Strict comparisons, so a click exactly on the widened edge misses. The window
                ' spans the smaller to the larger stored coordinate, widened by 60 each way.
                If StructuralCalc.SharedState.WCoordX1 < ClickX And ClickX < StructuralCalc.SharedState.WCoordX2 And StructuralCalc.SharedState.WCoordY1 < BaseOffset And BaseOffset < StructuralCalc.SharedState.WCoordY2 Then
                    StructuralCalc.SharedState.CadData(i, 7) = 5
                    StructuralCalc.SharedState.CadData(i, 10) = 4
                    If Val(StructuralCalc.SharedState.CadData(i, 1)) < Val(StructuralCalc.SharedState.CadData(i, 3)) Then
                        ' The box matches the hit window. Endpoints (100,200) and (400,250) give
                        ' X=40, Y=140, Width 300+120=420 and Height 50+120=170, covering 40..460
                        ' by 140..310. Int floors each coordinate.
                        ed.X = Int(Val(StructuralCalc.SharedState.CadData(i, 1))) - 60
                    Else
                        ed.X = Int(Val(StructuralCalc.SharedState.CadData(i, 3))) - 60
                    End If
                    If Val(StructuralCalc.SharedState.CadData(i, 2)) < Val(StructuralCalc.SharedState.CadData(i, 4)) Then
                        ed.Y = Int(Val(StructuralCalc.SharedState.CadData(i, 2))) - 60
                    Else
                        ed.Y = Int(Val(StructuralCalc.SharedState.CadData(i, 4))) - 60
                    End If
                    ed.Width = Int(Math.Abs(Val(StructuralCalc.SharedState.CadData(i, 1)) - Val(StructuralCalc.SharedState.CadData(i, 3)))) + 120
                    ed.Height = Int(Math.Abs(Val(StructuralCalc.SharedState.CadData(i, 2)) - Val(StructuralCalc.SharedState.CadData(i, 4)))) + 120
                    ' Each replacement disposes the object it overwrites, so the Dispose calls
                    ' after the loop release whichever pen and brush are current.
                    obj2brush.Dispose()
                    obj2brush = New SolidBrush(ColorTranslator.FromOle(RGB(255, 204, 255)))
                    _graphics.FillRectangle(obj2brush, ed)
                    obj1col.Dispose()
                    obj1col = New Pen(ColorTranslator.FromOle(RGB(255, 0, 255)))
                    _graphics.DrawRectangle(obj1col, ed)
                    StructuralCalc.SharedState.WWCoordX1 = StructuralCalc.SharedState.CadData(i, 1)
                    StructuralCalc.SharedState.WWCoordY1 = StructuralCalc.SharedState.CadData(i, 2)
                    StructuralCalc.SharedState.WWCoordX2 = StructuralCalc.SharedState.CadData(i, 3)
                    StructuralCalc.SharedState.WWCoordY2 = StructuralCalc.SharedState.CadData(i, 4)
                    StructuralCalc.SharedState.WWorkLine = i
                    tre = True
                    ' The first matching row in index order wins, even when later rows' windows
                    ' also contain the click.
                    Exit For
                End If
            End If
        Next i
        obj1col.Dispose()
        obj2brush.Dispose()
        ' Only a hit enables the 属性編集 menu item and sets SentakuZumiChk. A miss leaves both
        ' unchanged.
        If tre = True Then
            属性編集ToolStripMenuItem.Enabled = True
            StructuralCalc.SharedState.SentakuZumiChk = True
        Else
            Console.Beep()
        End If
    End Sub

    ''' <summary>
    ''' Writes 31 and 0 into columns 7 and 10 of every type-7 row, replacing the 5 and 4 a hit
    ''' leaves behind.
    ''' </summary>
    Private Sub ResetLineStates()
        Dim i As Integer
        For i = 1 To StructuralCalc.SharedState.LineCount
            If StructuralCalc.SharedState.CadData(i, 0) = 7 Then
                StructuralCalc.SharedState.CadData(i, 7) = 31
                StructuralCalc.SharedState.CadData(i, 10) = 0
            End If
        Next i
    End Sub

End Class
End Namespace
