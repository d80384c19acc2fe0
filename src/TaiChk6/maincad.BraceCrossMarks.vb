' Draws supplementary marks on the form's shared _graphics surface. The marks are placed using
' entries 1–4 of StructuralCalc.SharedState.SujikaiZusi, read through Val as two endpoints (x1,
' y1, x2, y2). Entry 6 picks the mark style, entry 5 picks which drawing routine DrawByKind calls,
' and SharedState.Kaidate = 2 stops that dispatch. Each routine makes its own 20‑wide pen, red or
' blue depending on FloorDisplayChk, and disposes it before returning.
Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    '単体用　補足
    Private Sub DrawCenterCircle()
        '補足円

        Dim pos(4) As Integer
        Dim posy(4) As Integer

        ' The red pen is disposed before being replaced, so only one pen is ever live; with
        ' FloorDisplayChk set the mark is drawn in blue.
        Dim pn As New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(255, 0, 0)))
        If StructuralCalc.SharedState.FloorDisplayChk = True Then
            pn.Dispose()
            pn = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 255)))
        End If
        pn.Width = 20
        ' Assigning the Double midpoint to an Integer rounds to even, e.g. endpoints 100 and 301
        ' give 200.5, stored as 200.
        pos(0) = (Val(StructuralCalc.SharedState.SujikaiZusi(1)) + Val(StructuralCalc.SharedState.SujikaiZusi(3))) / 2
        posy(0) = (Val(StructuralCalc.SharedState.SujikaiZusi(2)) + Val(StructuralCalc.SharedState.SujikaiZusi(4))) / 2
        ' The 150×150 bounding box is offset by 75, so the circle of radius 75 is centred on the
        ' midpoint of the two endpoints.
        _graphics.DrawEllipse(pn, pos(0) - 75, posy(0) - 75, 150, 150)
        pn.Dispose()

    End Sub

    Private Sub DrawAngleMarks()
        '補足添え配筋
        Dim ax
        Dim bx
        Dim cx

        Dim pos(4) As Object
        Dim posy(4) As Object


        Dim pn As New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(255, 0, 0)))
        Dim xx(4) As Integer
        Dim yy(4) As Integer
        Dim zx(4) As Integer
        If StructuralCalc.SharedState.FloorDisplayChk = True Then
            pn.Dispose()
            pn = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 255)))
        End If
        pn.Width = 20
        ' Style 2 or 1 draws an upright X at a midpoint. Style 4 or 3 draws a cross rotated to the
        ' line's angle. Any other value draws nothing, but the pen is still disposed.
        If Val(StructuralCalc.SharedState.SujikaiZusi(6)) = 2 Then
            '縦

            zx(0) = Int((Val(StructuralCalc.SharedState.SujikaiZusi(2)) + Val(StructuralCalc.SharedState.SujikaiZusi(4))) / 2)

            xx(1) = Int(Val(StructuralCalc.SharedState.SujikaiZusi(1)))

            ' Style 2 centres the X at x = entry 1 and at y midway between entries 2 and 4. Each
            ' stroke runs 80 units diagonally out from that point.
            _graphics.DrawLine(pn, xx(1), zx(0), xx(1) - 80, zx(0) - 80)
            _graphics.DrawLine(pn, xx(1), zx(0), xx(1) + 80, zx(0) - 80)
            _graphics.DrawLine(pn, xx(1), zx(0), xx(1) - 80, zx(0) + 80)
            _graphics.DrawLine(pn, xx(1), zx(0), xx(1) + 80, zx(0) + 80)

        ElseIf Val(StructuralCalc.SharedState.SujikaiZusi(6)) = 1 Then
            ' Style 1 swaps the axes: x is midway between entries 1 and 3, and y is entry 2.
            zx(0) = Int((Val(StructuralCalc.SharedState.SujikaiZusi(1)) + Val(StructuralCalc.SharedState.SujikaiZusi(3))) / 2)

            zx(2) = Int(Val(StructuralCalc.SharedState.SujikaiZusi(2)))


            _graphics.DrawLine(pn, zx(0), zx(2), zx(0) - 80, zx(2) + 80)
            _graphics.DrawLine(pn, zx(0), zx(2), zx(0) - 80, zx(2) - 80)
            _graphics.DrawLine(pn, zx(0), zx(2), zx(0) + 80, zx(2) + 80)
            _graphics.DrawLine(pn, zx(0), zx(2), zx(0) + 80, zx(2) - 80)

            '複筋
        ElseIf Val(StructuralCalc.SharedState.SujikaiZusi(6)) = 4 Then
            '大　上

            pos(0) = (Val(StructuralCalc.SharedState.SujikaiZusi(1)) + Val(StructuralCalc.SharedState.SujikaiZusi(3))) / 2
            posy(0) = (Val(StructuralCalc.SharedState.SujikaiZusi(2)) + Val(StructuralCalc.SharedState.SujikaiZusi(4))) / 2

            ' The slope is dx/dy. A horizontal line (dy = 0) gives an infinite ratio, and Atan of
            ' that is ±π/2, so bx ≈ 0 and cx = ±1.
            ax = (Val(StructuralCalc.SharedState.SujikaiZusi(3)) - Val(StructuralCalc.SharedState.SujikaiZusi(1))) / (Val(StructuralCalc.SharedState.SujikaiZusi(4)) - Val(StructuralCalc.SharedState.SujikaiZusi(2)))

            bx = Math.Cos(Math.Atan(ax))
            cx = Math.Sin(Math.Atan(ax))

            ' The four corners are (±80, ±80) rotated by the angle and moved to the midpoint. For
            ' endpoints (0,0) and (100,100), bx = cx ≈ 0.707, so corner 1 is (50, −63.1), corner 4
            ' is (50, 163.1), corner 2 is (−63.1, 50) and corner 3 is (163.1, 50).
            pos(1) = 80 * bx - 80 * cx + pos(0)
            posy(1) = -80 * cx - 80 * bx + posy(0)


            pos(2) = -80 * bx - 80 * cx + pos(0)
            posy(2) = 80 * cx - 80 * bx + posy(0)

            pos(3) = 80 * bx + 80 * cx + pos(0)
            posy(3) = -80 * cx + 80 * bx + posy(0)

            pos(4) = -80 * bx + 80 * cx + pos(0)
            posy(4) = 80 * cx + 80 * bx + posy(0)

            ' Int floors toward negative infinity, so −63.1 becomes −64 before the Integer store.
            xx(0) = Int(pos(0))
            yy(0) = Int(posy(0))

            xx(1) = Int(pos(1))
            yy(1) = Int(posy(1))

            xx(2) = Int(pos(2))
            yy(2) = Int(posy(2))

            xx(3) = Int(pos(3))
            yy(3) = Int(posy(3))


            xx(4) = Int(pos(4))
            yy(4) = Int(posy(4))


            ' Joining opposite corners gives two strokes of half-length 80√2 ≈ 113 through the
            ' midpoint; in the 45° example they are one horizontal and one vertical.
            _graphics.DrawLine(pn, xx(2), yy(2), xx(3), yy(3))
            _graphics.DrawLine(pn, xx(1), yy(1), xx(4), yy(4))

        ElseIf Val(StructuralCalc.SharedState.SujikaiZusi(6)) = 3 Then
            '大　下


            pos(0) = (Val(StructuralCalc.SharedState.SujikaiZusi(1)) + Val(StructuralCalc.SharedState.SujikaiZusi(3))) / 2
            posy(0) = (Val(StructuralCalc.SharedState.SujikaiZusi(2)) + Val(StructuralCalc.SharedState.SujikaiZusi(4))) / 2

            ' Style 3 uses dy/dx instead. Its corner formulas are built so that the same 45°
            ' example again yields one vertical and one horizontal stroke.
            ax = (Val(StructuralCalc.SharedState.SujikaiZusi(4)) - Val(StructuralCalc.SharedState.SujikaiZusi(2))) / (Val(StructuralCalc.SharedState.SujikaiZusi(3)) - Val(StructuralCalc.SharedState.SujikaiZusi(1)))

            bx = Math.Cos(Math.Atan(ax))
            cx = Math.Sin(Math.Atan(ax))

            pos(1) = -80 * bx - 80 * cx + pos(0)
            posy(1) = -80 * cx + 80 * bx + posy(0)

            pos(2) = -80 * bx + 80 * cx + pos(0)
            posy(2) = -80 * cx - 80 * bx + posy(0)

            pos(3) = 80 * bx - 80 * cx + pos(0)
            posy(3) = 80 * cx + 80 * bx + posy(0)

            pos(4) = 80 * bx + 80 * cx + pos(0)
            posy(4) = 80 * cx - 80 * bx + posy(0)


            xx(0) = Int(pos(0))
            yy(0) = Int(posy(0))

            xx(1) = Int(pos(1))
            yy(1) = Int(posy(1))

            xx(2) = Int(pos(2))
            yy(2) = Int(posy(2))

            xx(3) = Int(pos(3))
            yy(3) = Int(posy(3))


            xx(4) = Int(pos(4))
            yy(4) = Int(posy(4))


            _graphics.DrawLine(pn, xx(2), yy(2), xx(3), yy(3))
            _graphics.DrawLine(pn, xx(1), yy(1), xx(4), yy(4))

        End If
        ' The pen is disposed on every path, including when no style matched.
        pn.Dispose()


    End Sub
    Private Sub DrawByKind()
        ' When Kaidate is 2, none of the three routines is called.
        If StructuralCalc.SharedState.Kaidate = 2 Then
            Exit Sub
        End If
        ' Values 1/4/7, 2/5/8 and 3/6/9 each select one routine, matching remainders 1, 2 and 0
        ' modulo 3. Any other value, including 0 from an empty or non-numeric entry, draws
        ' nothing.
        If Val(StructuralCalc.SharedState.SujikaiZusi(5)) = 1 Or Val(StructuralCalc.SharedState.SujikaiZusi(5)) = 4 Or Val(StructuralCalc.SharedState.SujikaiZusi(5)) = 7 Then
            Call DrawBracesAbove()
        ElseIf Val(StructuralCalc.SharedState.SujikaiZusi(5)) = 2 Or Val(StructuralCalc.SharedState.SujikaiZusi(5)) = 5 Or Val(StructuralCalc.SharedState.SujikaiZusi(5)) = 8 Then
            Call DrawBracesBelow()
        ElseIf Val(StructuralCalc.SharedState.SujikaiZusi(5)) = 3 Or Val(StructuralCalc.SharedState.SujikaiZusi(5)) = 6 Or Val(StructuralCalc.SharedState.SujikaiZusi(5)) = 9 Then
            Call DrawFigure()
        End If

    End Sub
End Class
End Namespace
