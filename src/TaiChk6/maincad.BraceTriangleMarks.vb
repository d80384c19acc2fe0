' Draws red triangular marks on the shared _graphics surface at the midpoint of the segment whose
' end coordinates are held in SharedState.SujikaiZusi(1) to (4), with SujikaiZusi(6) choosing how
' the segment lies. Both routines share the same four cases and the same triangle, 200 units deep
' and 200 wide, with its apex on the midpoint. They differ only in which side of the apex the base
' lands. Each routine creates its own pen and disposes it after its branch, so no drawing state is
' kept between calls.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Only values 1 to 4 of SujikaiZusi(6) draw anything; any other value leaves the surface
    ''' untouched and just disposes the pen.
    ''' </summary>
    Private Sub DrawBracesAbove()
        Dim eurzx2(), eurzy2(), eurzy() As Integer
        Dim daenx(4) As Object, daeny(4) As Object, daend As Object
        Dim daenp1 As Object, daenp2 As Object
        Dim eurzxpen As Pen
        Dim gokei As Integer
        eurzxpen = New Pen(ColorTranslator.FromOle(RGB(255, 0, 0))) ''新しいペンオブジェクト
        ReDim eurzx2(4), eurzy2(3), eurzy(3)
        ' Case 2 takes x from SujikaiZusi(1) alone and y as the floored midpoint of (2) and (4),
        ' then puts the base 200 units toward smaller y, spanning x-100 to x+100; e.g. x=500 with
        ' y ends 300 and 700 gives apex (500,500) and base (400,300) to (600,300).
        If Val(SharedState.SujikaiZusi(6)) = 2 Then
            gokei = Int((Val(SharedState.SujikaiZusi(2)) + Val(SharedState.SujikaiZusi(4))) / 2) ''高さ
            eurzx2(1) = Int(Val(SharedState.SujikaiZusi(1)))
            _graphics.DrawLine(eurzxpen, eurzx2(1), gokei, eurzx2(1) - 100, gokei - 200)
            _graphics.DrawLine(eurzxpen, eurzx2(1), gokei, eurzx2(1) + 100, gokei - 200)
            _graphics.DrawLine(eurzxpen, eurzx2(1) - 100, gokei - 200, eurzx2(1) + 100, gokei - 200)
        ElseIf Val(SharedState.SujikaiZusi(6)) = 1 Then
            gokei = Int((Val(SharedState.SujikaiZusi(1)) + Val(SharedState.SujikaiZusi(3))) / 2)
            eurzx2(2) = Int(Val(SharedState.SujikaiZusi(2)))
            _graphics.DrawLine(eurzxpen, gokei, eurzx2(2), gokei - 200, eurzx2(2) + 100)
            _graphics.DrawLine(eurzxpen, gokei, eurzx2(2), gokei - 200, eurzx2(2) - 100)
            _graphics.DrawLine(eurzxpen, gokei - 200, eurzx2(2) - 100, gokei - 200, eurzx2(2) + 100)

        ElseIf Val(SharedState.SujikaiZusi(6)) = 4 Then
            daenx(0) = ((Val(SharedState.SujikaiZusi(1)) + Val(SharedState.SujikaiZusi(3))) / 2) '1+3/2
            daeny(0) = ((Val(SharedState.SujikaiZusi(2)) + Val(SharedState.SujikaiZusi(4))) / 2) '2+4/2
            ' Val returns Double, so a zero dy gives an infinite ratio rather than an error, and
            ' Atan then yields plus or minus pi/2, turning the triangle a quarter turn.
            daend = ((Val(SharedState.SujikaiZusi(3)) - Val(SharedState.SujikaiZusi(1))) / (Val(SharedState.SujikaiZusi(4)) - Val(SharedState.SujikaiZusi(2)))) '3-1/4-2
            daenp1 = Math.Cos(Math.Atan(daend))
            daenp2 = Math.Sin(Math.Atan(daend))
            daenx(1) = 100 * daenp1 - 200 * daenp2 + daenx(0)
            daeny(1) = -100 * daenp2 - 200 * daenp1 + daeny(0)
            daenx(2) = -100 * daenp1 - 200 * daenp2 + daenx(0)
            daeny(2) = 100 * daenp2 - 200 * daenp1 + daeny(0)
            ' Int floors toward negative infinity before the pixel coordinates are stored, so
            ' 129.29 becomes 129 and -0.5 becomes -1.
            eurzx2(0) = Int(daenx(0))
            eurzy2(0) = Int(daeny(0))
            eurzx2(1) = Int(daenx(1))
            eurzy2(1) = Int(daeny(1))
            eurzx2(2) = Int(daenx(2))
            eurzy2(2) = Int(daeny(2))
            _graphics.DrawLine(eurzxpen, eurzx2(0), eurzy2(0), eurzx2(1), eurzy2(1))
            _graphics.DrawLine(eurzxpen, eurzx2(0), eurzy2(0), eurzx2(2), eurzy2(2))
            _graphics.DrawLine(eurzxpen, eurzx2(1), eurzy2(1), eurzx2(2), eurzy2(2))
        ElseIf Val(SharedState.SujikaiZusi(6)) = 3 Then
            daenx(0) = ((Val(SharedState.SujikaiZusi(1)) + Val(SharedState.SujikaiZusi(3))) / 2) '1+3/2
            daeny(0) = ((Val(SharedState.SujikaiZusi(2)) + Val(SharedState.SujikaiZusi(4))) / 2) '2+4/2
            daend = ((Val(SharedState.SujikaiZusi(4)) - Val(SharedState.SujikaiZusi(2))) / (Val(SharedState.SujikaiZusi(3)) - Val(SharedState.SujikaiZusi(1))))
            daenp1 = Math.Cos(Math.Atan(daend))
            daenp2 = Math.Sin(Math.Atan(daend))
            daenx(1) = -200 * daenp1 - 100 * daenp2 + daenx(0)
            daeny(1) = -200 * daenp2 + 100 * daenp1 + daeny(0)
            daenx(2) = -200 * daenp1 + 100 * daenp2 + daenx(0)
            daeny(2) = -200 * daenp2 - 100 * daenp1 + daeny(0)
            eurzx2(0) = Int(daenx(0))
            eurzy2(0) = Int(daeny(0))
            eurzx2(1) = Int(daenx(1))
            eurzy2(1) = Int(daeny(1))
            eurzx2(2) = Int(daenx(2))
            eurzy2(2) = Int(daeny(2))
            _graphics.DrawLine(eurzxpen, eurzx2(0), eurzy2(0), eurzx2(1), eurzy2(1))
            _graphics.DrawLine(eurzxpen, eurzx2(0), eurzy2(0), eurzx2(2), eurzy2(2))
            _graphics.DrawLine(eurzxpen, eurzx2(1), eurzy2(1), eurzx2(2), eurzy2(2))
        End If
        ' The pen is released on every path that finishes normally, including when no case
        ' matched.
        eurzxpen.Dispose()

    End Sub
    ''' <summary>
    ''' Same four cases as DrawBracesAbove with every 200 offset negated in the local frame, so the
    ''' base lands on the opposite side of the same apex; the corners go into slots 3 and 4 instead
    ''' of 1 and 2.
    ''' </summary>
    Private Sub DrawBracesBelow()
        Dim eurzx2(), eurzy2(), eurzy() As Integer
        Dim daenx(4) As Object, daeny(4) As Object, daend As Object
        Dim daenp1 As Object, daenp2 As Object
        Dim eurzxpen As Pen
        Dim gokei As Integer
        eurzxpen = New Pen(ColorTranslator.FromOle(RGB(255, 0, 0))) ''新しいペンオブジェクト
        ReDim eurzx2(4), eurzy2(4), eurzy(4)
        ' E.g. apex (500,500) here gives a base from (400,700) to (600,700).
        If Val(SharedState.SujikaiZusi(6)) = 2 Then
            gokei = Int((Val(SharedState.SujikaiZusi(2)) + Val(SharedState.SujikaiZusi(4))) / 2) ''高さ
            eurzx2(1) = Int(Val(SharedState.SujikaiZusi(1)))
            _graphics.DrawLine(eurzxpen, eurzx2(1), gokei, eurzx2(1) - 100, gokei + 200)
            _graphics.DrawLine(eurzxpen, eurzx2(1), gokei, eurzx2(1) + 100, gokei + 200)
            _graphics.DrawLine(eurzxpen, eurzx2(1) - 100, gokei + 200, eurzx2(1) + 100, gokei + 200)
        ElseIf Val(SharedState.SujikaiZusi(6)) = 1 Then
            gokei = Int((Val(SharedState.SujikaiZusi(1)) + Val(SharedState.SujikaiZusi(3))) / 2)
            eurzx2(2) = Int(Val(SharedState.SujikaiZusi(2)))
            _graphics.DrawLine(eurzxpen, gokei, eurzx2(2), gokei + 200, eurzx2(2) + 100)
            _graphics.DrawLine(eurzxpen, gokei, eurzx2(2), gokei + 200, eurzx2(2) - 100)
            _graphics.DrawLine(eurzxpen, gokei + 200, eurzx2(2) - 100, gokei + 200, eurzx2(2) + 100)
        ElseIf Val(SharedState.SujikaiZusi(6)) = 4 Then
            daenx(0) = ((Val(SharedState.SujikaiZusi(1)) + Val(SharedState.SujikaiZusi(3))) / 2) '1+3/2
            daeny(0) = ((Val(SharedState.SujikaiZusi(2)) + Val(SharedState.SujikaiZusi(4))) / 2) '2+4/2
            daend = ((Val(SharedState.SujikaiZusi(3)) - Val(SharedState.SujikaiZusi(1))) / (Val(SharedState.SujikaiZusi(4)) - Val(SharedState.SujikaiZusi(2)))) '3-1/4-2
            daenp1 = Math.Cos(Math.Atan(daend))
            daenp2 = Math.Sin(Math.Atan(daend))
            daenx(3) = 100 * daenp1 + 200 * daenp2 + daenx(0)
            daeny(3) = -100 * daenp2 + 200 * daenp1 + daeny(0)
            daenx(4) = -100 * daenp1 + 200 * daenp2 + daenx(0)
            daeny(4) = 100 * daenp2 + 200 * daenp1 + daeny(0)
            eurzx2(0) = Int(daenx(0))
            eurzy2(0) = Int(daeny(0))
            eurzx2(3) = Int(daenx(3))
            eurzy2(3) = Int(daeny(3))
            eurzx2(4) = Int(daenx(4))
            eurzy2(4) = Int(daeny(4))
            _graphics.DrawLine(eurzxpen, eurzx2(0), eurzy2(0), eurzx2(3), eurzy2(3))
            _graphics.DrawLine(eurzxpen, eurzx2(0), eurzy2(0), eurzx2(4), eurzy2(4))
            _graphics.DrawLine(eurzxpen, eurzx2(3), eurzy2(3), eurzx2(4), eurzy2(4))
        ElseIf Val(SharedState.SujikaiZusi(6)) = 3 Then
            daenx(0) = ((Val(SharedState.SujikaiZusi(1)) + Val(SharedState.SujikaiZusi(3))) / 2) '1+3/2
            daeny(0) = ((Val(SharedState.SujikaiZusi(2)) + Val(SharedState.SujikaiZusi(4))) / 2) '2+4/2
            daend = ((Val(SharedState.SujikaiZusi(4)) - Val(SharedState.SujikaiZusi(2))) / (Val(SharedState.SujikaiZusi(3)) - Val(SharedState.SujikaiZusi(1))))
            daenp1 = Math.Cos(Math.Atan(daend))
            daenp2 = Math.Sin(Math.Atan(daend))
            daenx(3) = 200 * daenp1 - 100 * daenp2 + daenx(0)
            daeny(3) = 200 * daenp2 + 100 * daenp1 + daeny(0)
            daenx(4) = 200 * daenp1 + 100 * daenp2 + daenx(0)
            daeny(4) = 200 * daenp2 - 100 * daenp1 + daeny(0)
            eurzx2(0) = Int(daenx(0))
            eurzy2(0) = Int(daeny(0))
            eurzx2(3) = Int(daenx(3))
            eurzy2(3) = Int(daeny(3))
            eurzx2(4) = Int(daenx(4))
            eurzy2(4) = Int(daeny(4))
            _graphics.DrawLine(eurzxpen, eurzx2(0), eurzy2(0), eurzx2(3), eurzy2(3))
            _graphics.DrawLine(eurzxpen, eurzx2(0), eurzy2(0), eurzx2(4), eurzy2(4))
            _graphics.DrawLine(eurzxpen, eurzx2(3), eurzy2(3), eurzx2(4), eurzy2(4))
        End If
        eurzxpen.Dispose()
    End Sub
End Class
End Namespace
