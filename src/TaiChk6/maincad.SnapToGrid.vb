' Moves ClickX and BaseOffset in place to the nearest snap point of the grid, with the spacing set
' by _gridDivisions and SharedState.GRID. Each value is first split into a whole-span base and a
' remainder by using Fix, which truncates toward zero, so the remainder has the same sign as the
' value. The size of that remainder is then compared with the midpoints between snap points, and
' the value goes to the matching point, stepping away from zero for negative values. ClickX is
' always snapped before BaseOffset, and any _gridDivisions other than 2, 3, 4 or 6 leaves both
' unchanged.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits Form

    '========================================================
    '   Snap
    '========================================================
    Private Sub SnapToGrid()
        ' With 2 divisions the snap points are whole multiples of GRID, and the cut-off between
        ' them is half a GRID.
        If _gridDivisions = 2 Then
            Dim px As Single = SharedState.GRID
            ' Because this is a truncated remainder, for GRID 10 and ClickX -17 it is -17 - (-10)
            ' = -7 and not 3.
            Dim tv As Object = ClickX - (Fix(ClickX / px) * px)
            ' A size of up to half a span keeps the truncated multiple. Otherwise the value moves
            ' one span further from zero, so -17 becomes (-1 - 1) * 10 = -20, while 17 becomes 20.
            If Math.Abs(tv) <= px / 2 Then
                ClickX = Fix(ClickX / px) * px
            ElseIf Math.Abs(tv) > px / 2 Then
                If ClickX < 0 Then
                    ClickX = (Fix(ClickX / px) - 1) * px
                Else
                    ClickX = (Fix(ClickX / px) + 1) * px
                End If
            Else
                ' This is reached only when neither comparison holds, as with a NaN remainder.
                ' Exit Sub then skips BaseOffset as well.
                Console.Beep()
                Exit Sub
            End If
            ' BaseOffset is snapped with the same rule as ClickX, but a failure here only beeps,
            ' because nothing follows in the method.
            Dim py As Object = BaseOffset - (Fix(BaseOffset / px) * px)
            If Math.Abs(py) <= px / 2 Then
                BaseOffset = Fix(BaseOffset / px) * px
            ElseIf Math.Abs(py) > px / 2 Then
                If BaseOffset < 0 Then
                    BaseOffset = (Fix(BaseOffset / px) - 1) * px
                Else
                    BaseOffset = (Fix(BaseOffset / px) + 1) * px
                End If
            Else
                Console.Beep()
            End If
        ElseIf _gridDivisions = 3 Then
            ' With 3 divisions the repeating span is 2 * GRID, and its snap points are 0, 2G/3,
            ' 4G/3 and 2G. The cut-offs G/3, G and 5G/3 below are the midpoints between those
            ' points.
            Dim tv As Object = ClickX - Fix(ClickX / (SharedState.GRID * 2)) * SharedState.GRID * 2
            ' Remainders within G/3 of the span start fall back to that start.
            If Math.Abs(tv) <= SharedState.GRID / 3 Then
                ClickX = Fix(ClickX / (SharedState.GRID * 2)) * SharedState.GRID * 2
            ElseIf Math.Abs(tv) <= SharedState.GRID Then
                If ClickX < 0 Then
                    ' The 2G/3 offset is rounded to one decimal by Fix(x * 10 + 0.5) / 10. For
                    ' GRID 10 this gives Fix(66.67 + 0.5) / 10 = 6.6 and not 6.7, because Fix
                    ' drops the fraction.
                    ClickX = Fix(ClickX / (SharedState.GRID * 2)) * SharedState.GRID * 2 - Fix(SharedState.GRID * 2 * 10 / 3 + 0.5) / 10
                Else
                    ClickX = Fix(ClickX / (SharedState.GRID * 2)) * SharedState.GRID * 2 + Fix(SharedState.GRID * 2 * 10 / 3 + 0.5) / 10
                End If
            ElseIf Math.Abs(tv) <= SharedState.GRID * 5 / 3 Then
                ' For GRID 10 and ClickX 12, Fix(12 / 20) = 0 and the remainder 12 lies between 10
                ' and 16.67, so ClickX becomes 0 + Fix(133.33 + 0.5) / 10 = 13.3. For -12 it
                ' becomes -13.3.
                If ClickX < 0 Then
                    ClickX = Fix(ClickX / (SharedState.GRID * 2)) * SharedState.GRID * 2 - Fix(SharedState.GRID * 4 * 10 / 3 + 0.5) / 10
                Else
                    ClickX = Fix(ClickX / (SharedState.GRID * 2)) * SharedState.GRID * 2 + Fix(SharedState.GRID * 4 * 10 / 3 + 0.5) / 10
                End If
            ElseIf Math.Abs(tv) > SharedState.GRID * 5 / 3 Then
                If ClickX < 0 Then
                    ' Beyond 5G/3 the value moves to the next whole 2G multiple away from zero.
                    ClickX = (Fix(ClickX / (SharedState.GRID * 2)) - 1) * SharedState.GRID * 2
                Else
                    ClickX = (Fix(ClickX / (SharedState.GRID * 2)) + 1) * SharedState.GRID * 2
                End If
            Else
                Console.Beep()
                Exit Sub
            End If
            ' BaseOffset goes through the same four-way choice over the 2 * GRID span.
            Dim py As Object = BaseOffset - Fix(BaseOffset / (SharedState.GRID * 2)) * SharedState.GRID * 2
            If Math.Abs(py) <= SharedState.GRID / 3 Then
                BaseOffset = Fix(BaseOffset / (SharedState.GRID * 2)) * SharedState.GRID * 2
            ElseIf Math.Abs(py) <= SharedState.GRID Then
                If BaseOffset < 0 Then
                    BaseOffset = Fix(BaseOffset / (SharedState.GRID * 2)) * SharedState.GRID * 2 - Fix(SharedState.GRID * 2 * 10 / 3 + 0.5) / 10
                Else
                    BaseOffset = Fix(BaseOffset / (SharedState.GRID * 2)) * SharedState.GRID * 2 + Fix(SharedState.GRID * 2 * 10 / 3 + 0.5) / 10
                End If
            ElseIf Math.Abs(py) <= SharedState.GRID * 5 / 3 Then
                If BaseOffset < 0 Then
                    BaseOffset = Fix(BaseOffset / (SharedState.GRID * 2)) * SharedState.GRID * 2 - Fix(SharedState.GRID * 4 * 10 / 3 + 0.5) / 10
                Else
                    BaseOffset = Fix(BaseOffset / (SharedState.GRID * 2)) * SharedState.GRID * 2 + Fix(SharedState.GRID * 4 * 10 / 3 + 0.5) / 10
                End If
            ElseIf Math.Abs(py) > SharedState.GRID * 5 / 3 Then
                If BaseOffset < 0 Then
                    BaseOffset = (Fix(BaseOffset / (SharedState.GRID * 2)) - 1) * SharedState.GRID * 2
                Else
                    BaseOffset = (Fix(BaseOffset / (SharedState.GRID * 2)) + 1) * SharedState.GRID * 2
                End If
            Else
                Console.Beep()
            End If
        ElseIf _gridDivisions = 4 Then
            ' With 4 divisions the span is GRID, with snap points at 0, G/2 and G, and cut-offs at
            ' G/4 and 3G/4.
            Dim tv As Object = ClickX - Fix(ClickX / SharedState.GRID) * SharedState.GRID
            If Math.Abs(tv) <= SharedState.GRID / 4 Then
                ClickX = Fix(ClickX / SharedState.GRID) * SharedState.GRID
            ElseIf Math.Abs(tv) <= SharedState.GRID * 3 / 4 Then
                If ClickX < 0 Then
                    ' For GRID 10 and ClickX 23, the remainder 3 lies between 2.5 and 7.5, so
                    ' ClickX becomes 20 + Fix(50 + 0.5) / 10 = 25. For -23 it becomes -25.
                    ClickX = Fix(ClickX / SharedState.GRID) * SharedState.GRID - Fix(SharedState.GRID * 10 / 2 + 0.5) / 10
                Else
                    ClickX = Fix(ClickX / SharedState.GRID) * SharedState.GRID + Fix(SharedState.GRID * 10 / 2 + 0.5) / 10
                End If
            ElseIf Math.Abs(tv) > SharedState.GRID * 3 / 4 Then
                If ClickX < 0 Then
                    ' Remainders above 3G/4 go to the next whole GRID multiple away from zero.
                    ClickX = (Fix(ClickX / SharedState.GRID) - 1) * SharedState.GRID
                Else
                    ClickX = (Fix(ClickX / SharedState.GRID) + 1) * SharedState.GRID
                End If
            Else
                Console.Beep()
                Exit Sub
            End If
            ' BaseOffset is snapped to the same half-GRID points.
            Dim py As Object = BaseOffset - Fix(BaseOffset / SharedState.GRID) * SharedState.GRID
            If Math.Abs(py) <= SharedState.GRID / 4 Then
                BaseOffset = Fix(BaseOffset / SharedState.GRID) * SharedState.GRID
            ElseIf Math.Abs(py) <= SharedState.GRID * 3 / 4 Then
                If BaseOffset < 0 Then
                    BaseOffset = Fix(BaseOffset / SharedState.GRID) * SharedState.GRID - Fix(SharedState.GRID * 10 / 2 + 0.5) / 10
                Else
                    BaseOffset = Fix(BaseOffset / SharedState.GRID) * SharedState.GRID + Fix(SharedState.GRID * 10 / 2 + 0.5) / 10
                End If
            ElseIf Math.Abs(py) > SharedState.GRID * 3 / 4 Then
                If BaseOffset < 0 Then
                    BaseOffset = (Fix(BaseOffset / SharedState.GRID) - 1) * SharedState.GRID
                Else
                    BaseOffset = (Fix(BaseOffset / SharedState.GRID) + 1) * SharedState.GRID
                End If
            Else
                Console.Beep()
            End If
        ElseIf _gridDivisions = 6 Then
            ' With 6 divisions the span is GRID, with snap points at 0, G/3, 2G/3 and G, and
            ' cut-offs at G/6, G/2 and 5G/6.
            Dim tv As Object = ClickX - Fix(ClickX / SharedState.GRID) * SharedState.GRID
            If Math.Abs(tv) <= SharedState.GRID / 6 Then
                ClickX = Fix(ClickX / SharedState.GRID) * SharedState.GRID
            ElseIf Math.Abs(tv) <= SharedState.GRID / 2 Then
                If ClickX < 0 Then
                    ' For GRID 10 and ClickX 4.5, the remainder 4.5 lies between 1.67 and 5, so
                    ' ClickX becomes 0 + Fix(33.33 + 0.5) / 10 = 3.3.
                    ClickX = Fix(ClickX / SharedState.GRID) * SharedState.GRID - Fix(SharedState.GRID * 10 / 3 + 0.5) / 10
                Else
                    ClickX = Fix(ClickX / SharedState.GRID) * SharedState.GRID + Fix(SharedState.GRID * 10 / 3 + 0.5) / 10
                End If
            ElseIf Math.Abs(tv) <= SharedState.GRID * 5 / 6 Then
                If ClickX < 0 Then
                    ' The 2G/3 offset is rounded the same way. For GRID 10, a remainder between 5
                    ' and 8.33 gives Fix(66.67 + 0.5) / 10 = 6.6.
                    ClickX = Fix(ClickX / SharedState.GRID) * SharedState.GRID - Fix(SharedState.GRID * 10 * 2 / 3 + 0.5) / 10
                Else
                    ClickX = Fix(ClickX / SharedState.GRID) * SharedState.GRID + Fix(SharedState.GRID * 10 * 2 / 3 + 0.5) / 10
                End If
            ElseIf Math.Abs(tv) > SharedState.GRID * 5 / 6 Then
                If ClickX < 0 Then
                    ClickX = (Fix(ClickX / SharedState.GRID) - 1) * SharedState.GRID
                Else
                    ClickX = (Fix(ClickX / SharedState.GRID) + 1) * SharedState.GRID
                End If
            Else
                Console.Beep()
                Exit Sub
            End If
            ' BaseOffset is snapped to the same third-GRID points. Here too a failed comparison
            ' only beeps.
            Dim py As Object = BaseOffset - Fix(BaseOffset / SharedState.GRID) * SharedState.GRID
            If Math.Abs(py) <= SharedState.GRID / 6 Then
                BaseOffset = Fix(BaseOffset / SharedState.GRID) * SharedState.GRID
            ElseIf Math.Abs(py) <= SharedState.GRID / 2 Then
                If BaseOffset < 0 Then
                    BaseOffset = Fix(BaseOffset / SharedState.GRID) * SharedState.GRID - Fix(SharedState.GRID * 10 / 3 + 0.5) / 10
                Else
                    BaseOffset = Fix(BaseOffset / SharedState.GRID) * SharedState.GRID + Fix(SharedState.GRID * 10 / 3 + 0.5) / 10
                End If
            ElseIf Math.Abs(py) <= SharedState.GRID * 5 / 6 Then
                If BaseOffset < 0 Then
                    BaseOffset = Fix(BaseOffset / SharedState.GRID) * SharedState.GRID - Fix(SharedState.GRID * 10 * 2 / 3 + 0.5) / 10
                Else
                    BaseOffset = Fix(BaseOffset / SharedState.GRID) * SharedState.GRID + Fix(SharedState.GRID * 10 * 2 / 3 + 0.5) / 10
                End If
            ElseIf Math.Abs(py) > SharedState.GRID * 5 / 6 Then
                If BaseOffset < 0 Then
                    BaseOffset = (Fix(BaseOffset / SharedState.GRID) - 1) * SharedState.GRID
                Else
                    BaseOffset = (Fix(BaseOffset / SharedState.GRID) + 1) * SharedState.GRID
                End If
            Else
                Console.Beep()
            End If
        End If
    End Sub


End Class
End Namespace
