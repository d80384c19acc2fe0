' Draws a red bowtie marker on _graphics. Its shape is chosen by the code in SujikaiZusi(6), and
' it is placed using SujikaiZusi(1) to (4), read as two points (x1, y1, x2, y2). The marker is two
' triangles that meet at a centre point, with bases 200 units out along an axis and 200 units
' wide. Codes 2 and 1 keep that axis vertical or horizontal. Codes 4 and 3 turn it to follow the
' line between the two points. Any other code draws nothing.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Math

Namespace TaiChk6
Partial Public Class maincad
    Inherits Form

    Private Sub DrawFigure()
        Dim q As Integer
        Dim w As Object
        Dim t1 As Object
        Dim t2 As Object
        Dim P1 As New Pen(ColorTranslator.FromOle(RGB(255, 0, 0)))

        Dim BX(4), by(4) As Object
        Dim X(4), Y(4), oY As Integer
        ' Code 2 puts the apex at x1 and at the y midpoint, with the bases 200 above and 200
        ' below.
        If Val(StructuralCalc.SharedState.SujikaiZusi(6)) = 2 Then
            oY = Int((Val(StructuralCalc.SharedState.SujikaiZusi(2)) + Val(StructuralCalc.SharedState.SujikaiZusi(4))) / 2) '断面図のY軸位置
            X(1) = Int(Val(StructuralCalc.SharedState.SujikaiZusi(1))) '断面図のX軸位置
            '図面１のⅩ軸に対する図面２の中心位置
            _graphics.DrawLine(P1, X(1), oY, X(1) - 100, oY - 200)
            _graphics.DrawLine(P1, X(1), oY, X(1) + 100, oY - 200)
            _graphics.DrawLine(P1, X(1) - 100, oY - 200, X(1) + 100, oY - 200)

            _graphics.DrawLine(P1, X(1), oY, X(1) - 100, oY + 200)
            _graphics.DrawLine(P1, X(1), oY, X(1) + 100, oY + 200)
            _graphics.DrawLine(P1, X(1) - 100, oY + 200, X(1) + 100, oY + 200)
        ElseIf Val(StructuralCalc.SharedState.SujikaiZusi(6)) = 1 Then
            ' The roles are swapped here: oY holds an x value and X(2) holds a y value, so the
            ' bowtie lies on its side with its bases 200 left and 200 right.
            oY = Int((Val(StructuralCalc.SharedState.SujikaiZusi(1)) + Val(StructuralCalc.SharedState.SujikaiZusi(3))) / 2) '断面図のY軸位置
            X(2) = Int(Val(StructuralCalc.SharedState.SujikaiZusi(2))) '断面図のX軸位置
            '図面１のⅩ軸に対する図面２の中心位置
            _graphics.DrawLine(P1, oY, X(2), oY - 200, X(2) + 100)
            _graphics.DrawLine(P1, oY, X(2), oY - 200, X(2) - 100)
            _graphics.DrawLine(P1, oY - 200, X(2) - 100, oY - 200, X(2) + 100)

            _graphics.DrawLine(P1, oY, X(2), oY + 200, X(2) + 100)
            _graphics.DrawLine(P1, oY, X(2), oY + 200, X(2) - 100)
            _graphics.DrawLine(P1, oY + 200, X(2) - 100, oY + 200, X(2) + 100)
        ElseIf Val(StructuralCalc.SharedState.SujikaiZusi(6)) = 4 Then

            BX(0) = (Val(StructuralCalc.SharedState.SujikaiZusi(1)) + Val(StructuralCalc.SharedState.SujikaiZusi(3))) / 2
            by(0) = (Val(StructuralCalc.SharedState.SujikaiZusi(2)) + Val(StructuralCalc.SharedState.SujikaiZusi(4))) / 2

            ' w is dx/dy, so t1 and t2 are the cosine and sine of the line's angle from the y
            ' axis. When dx is 0, t1 is 1 and t2 is 0, which gives corners at (±100, ±200) about
            ' the midpoint, as in code 2. When dy is 0, w is infinite, Atan returns π/2, and the
            ' shape lies flat.
            w = (Val(StructuralCalc.SharedState.SujikaiZusi(3)) - Val(StructuralCalc.SharedState.SujikaiZusi(1))) / (Val(StructuralCalc.SharedState.SujikaiZusi(4)) - Val(StructuralCalc.SharedState.SujikaiZusi(2)))
            t1 = Cos(Atan(w))
            t2 = Sin(Atan(w))

            ' Each corner is centre + a·(t1, −t2) + b·(t2, t1), with a = ±100 across the line and
            ' b = ±200 along it. Corners 1 and 2 sit at b = −200, and corners 3 and 4 at b = +200.
            BX(1) = (100 * t1 - (200) * t2) + BX(0)
            by(1) = (-100 * t2 - (200) * t1) + by(0)
            BX(2) = (-100 * t1 - (200) * t2) + BX(0)
            by(2) = (100 * t2 - (200) * t1) + by(0)
            BX(3) = (100 * t1 + 200 * t2) + BX(0)
            by(3) = (-100 * t2 + 200 * t1) + by(0)
            BX(4) = (-100 * t1 + 200 * t2) + BX(0)
            by(4) = (100 * t2 + 200 * t1) + by(0)
            'BX、Byの座標をXY軸に変換する
            For q = 0 To 4
                ' Int rounds down, so −0.5 becomes −1.
                X(q) = Int(BX(q))
                Y(q) = Int(by(q))
            Next q
            ' The 2–3 and 1–4 lines are diagonals crossing at the centre. The 1–2 and 3–4 lines
            ' are the two bases.
            _graphics.DrawLine(P1, X(2), Y(2), X(3), Y(3))
            _graphics.DrawLine(P1, X(1), Y(1), X(4), Y(4))
            _graphics.DrawLine(P1, X(1), Y(1), X(2), Y(2))
            _graphics.DrawLine(P1, X(3), Y(3), X(4), Y(4))
        ElseIf Val(StructuralCalc.SharedState.SujikaiZusi(6)) = 3 Then
            BX(0) = (Val(StructuralCalc.SharedState.SujikaiZusi(1)) + Val(StructuralCalc.SharedState.SujikaiZusi(3))) / 2
            by(0) = (Val(StructuralCalc.SharedState.SujikaiZusi(2)) + Val(StructuralCalc.SharedState.SujikaiZusi(4))) / 2
            ' Code 3 mirrors code 4, but w is dy/dx, so the angle is measured from the x axis. A
            ' horizontal line gives corners at (±200, ±100), as in code 1.
            w = (Val(StructuralCalc.SharedState.SujikaiZusi(4)) - Val(StructuralCalc.SharedState.SujikaiZusi(2))) / (Val(StructuralCalc.SharedState.SujikaiZusi(3)) - Val(StructuralCalc.SharedState.SujikaiZusi(1)))
            t1 = Cos(Atan(w))
            t2 = Sin(Atan(w))

            ' Each corner is centre + b·(t1, t2) + a·(−t2, t1), with b = ±200 along the line and a
            ' = ±100 across it. The numbering matches code 4, so the same four lines apply.
            BX(1) = (-200 * t1 - 100 * t2) + BX(0)
            by(1) = (-200 * t2 + 100 * t1) + by(0)
            BX(2) = (-200 * t1 + 100 * t2) + BX(0)
            by(2) = (-200 * t2 - 100 * t1) + by(0)
            BX(3) = (200 * t1 - 100 * t2) + BX(0)
            by(3) = (200 * t2 + 100 * t1) + by(0)
            BX(4) = (200 * t1 + 100 * t2) + BX(0)
            by(4) = (200 * t2 - 100 * t1) + by(0)

            For q = 0 To 4
                X(q) = Int(BX(q))
                Y(q) = Int(by(q))
            Next q
            _graphics.DrawLine(P1, X(2), Y(2), X(3), Y(3))
            _graphics.DrawLine(P1, X(1), Y(1), X(4), Y(4))
            _graphics.DrawLine(P1, X(1), Y(1), X(2), Y(2))
            _graphics.DrawLine(P1, X(3), Y(3), X(4), Y(4))
        End If
        ' The pen is created on every call and released once all drawing is done.
        P1.Dispose()
    End Sub

End Class
End Namespace
