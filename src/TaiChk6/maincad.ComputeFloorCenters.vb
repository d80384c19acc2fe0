' Computes a weighted centre point in X and Y for levels 1 to 3 and stores it in
' StructuralCalc.SharedState.JusinX and JusinY. It first runs CalculateShearCapacity. It then
' builds, for each level, a weighted X sum, a weighted Y sum and a weighted area from SharedState
' totals. The formulas are chosen by YukamensekiKoryoChk, Kaidate, TyokuYukaMensekiChk and by
' flags scanned from column 9 of the floor output tables. A level's sums add its own totals
' weighted by YaneJuryo to the totals of higher-indexed levels weighted by FloorLoad2 or
' FloorLoad. A final loop divides by the area, scales by 1000 and truncates.
Option Strict Off
Option Explicit On
Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    Private Sub ComputeFloorCenters()

        Dim i As Integer
        ' Object arrays are used, so with Option Strict Off every sum and comparison below is
        ' late-bound and takes the numeric types of the SharedState values.
        Dim yukamen() As Object
        Dim jusinx() As Object
        Dim jusiny() As Object
        ' xchk2 becomes True if any scanned floor row has 1 in column 9, and xchk3 if any row has
        ' 2. Both stay False when the table has no rows.
        Dim xchk2 As Boolean
        Dim xchk3 As Boolean

        ' Bounds of 3 give indices 0 to 3, and only 1 to 3 are used, so each index matches the
        ' level number.
        yukamen = New Object(3) {}
        jusinx = New Object(3) {}
        jusiny = New Object(3) {}

        ' Both branches make the same call, so CalculateShearCapacity always runs before any
        ' SharedState total below is read, whatever TaiShindan holds.
        If StructuralCalc.SharedState.TaiShindan = 1 Then
            CalculateShearCapacity()
        Else
            CalculateShearCapacity()
        End If

        ' Every level starts at zero. A level that no branch below assigns keeps an area of 0, so
        ' the final loop skips it and leaves its stored JusinX and JusinY unchanged. The same
        ' happens to all three levels when Kaidate is neither 1 nor 2.
        For i = 1 To 3
            jusinx(i) = 0
            jusiny(i) = 0
            yukamen(i) = 0
        Next i

        ' In this branch index 3 is never assigned, so level 3's stored centre is never updated
        ' here.
        If StructuralCalc.SharedState.YukamensekiKoryoChk Then

            If StructuralCalc.SharedState.Kaidate = 2 Then
                xchk2 = False
                xchk3 = False
                ' The flags are reset just above so that no earlier scan leaks into this one. CInt
                ' rounds a fractional row count to the nearest integer, and a count of 0 skips the
                ' loop.
                For i = 1 To CInt(StructuralCalc.SharedState.YukaMaisu(3))
                    If StructuralCalc.SharedState.YukaSyuturyokuData3(i, 9) = 1 Then
                        xchk2 = True
                    ElseIf StructuralCalc.SharedState.YukaSyuturyokuData3(i, 9) = 2 Then
                        xchk3 = True
                    End If
                Next i

                ' Example: with SumNX(2)=50, YaneJuryo=2, SumNXSub(3)=30 and FloorLoad=1,
                ' jusinx(2) = 50*2 + 30*1 = 130.
                jusinx(2) = (StructuralCalc.SharedState.SumNX(2) * StructuralCalc.SharedState.YaneJuryo) + (StructuralCalc.SharedState.SumNXSub(3) * StructuralCalc.SharedState.FloorLoad)
                jusiny(2) = (StructuralCalc.SharedState.SumNY(2) * StructuralCalc.SharedState.YaneJuryo) + (StructuralCalc.SharedState.SumNYSub(3) * StructuralCalc.SharedState.FloorLoad)

                ' A flag of 1 takes precedence over TyokuYukaMensekiChk. In that case level 3
                ' contributes SumYukaMensekiSub(3) rather than its Tyoku area terms.
                If xchk2 = True Then
                    yukamen(2) = ((StructuralCalc.SharedState.TyokuYukaMenseki(2) + StructuralCalc.SharedState.TyokuKoryoHoseiMenseki(2) - StructuralCalc.SharedState.TyokuKoyaMenseki(2)) * StructuralCalc.SharedState.YaneJuryo) + (StructuralCalc.SharedState.SumYukaMensekiSub(3) * StructuralCalc.SharedState.FloorLoad)

                ElseIf StructuralCalc.SharedState.TyokuYukaMensekiChk = True Then
                    yukamen(2) = ((StructuralCalc.SharedState.TyokuYukaMenseki(2) + StructuralCalc.SharedState.TyokuKoryoHoseiMenseki(2) - StructuralCalc.SharedState.TyokuKoyaMenseki(2)) * StructuralCalc.SharedState.YaneJuryo) + ((StructuralCalc.SharedState.TyokuYukaMenseki(3) + StructuralCalc.SharedState.TyokuKoryoHoseiMenseki(3) - StructuralCalc.SharedState.TyokuKoryoMenseki(3)) * StructuralCalc.SharedState.FloorLoad)

                Else
                    ' This fallback uses the Sum totals and subtracts KoyauraSakujoMenseki on both
                    ' levels. Each level keeps the same weight it has in the X and Y sums, so the
                    ' final ratio stays consistent.
                    yukamen(2) = ((StructuralCalc.SharedState.SumYukaMenseki(2) + StructuralCalc.SharedState.SumKoryoHoseiMenseki(2) - StructuralCalc.SharedState.KoyauraSakujoMenseki(2)) * StructuralCalc.SharedState.YaneJuryo) + ((StructuralCalc.SharedState.SumYukaMenseki(3) + StructuralCalc.SharedState.SumKoryoHoseiMenseki(3) - StructuralCalc.SharedState.SumKoryoMenseki(3) - StructuralCalc.SharedState.KoyauraSakujoMenseki(3)) * StructuralCalc.SharedState.FloorLoad)
                End If


                ' The flags are reset again because level 1's formulas depend on the level-2
                ' table, not the level-3 table scanned above.
                xchk2 = False
                xchk3 = False
                For i = 1 To CInt(StructuralCalc.SharedState.YukaMaisu(2))
                    If StructuralCalc.SharedState.YukaSyuturyokuData2(i, 9) = 1 Then
                        xchk2 = True
                    ElseIf StructuralCalc.SharedState.YukaSyuturyokuData2(i, 9) = 2 Then
                        xchk3 = True
                    End If
                Next i

                ' For level 1, level 2's totals are weighted by FloorLoad2 and level 3's by
                ' FloorLoad, with its own totals weighted by YaneJuryo.
                jusinx(1) = (StructuralCalc.SharedState.SumNX(1) * StructuralCalc.SharedState.YaneJuryo) + (StructuralCalc.SharedState.SumNXSub(2) * StructuralCalc.SharedState.FloorLoad2) + (StructuralCalc.SharedState.SumNXSub(3) * StructuralCalc.SharedState.FloorLoad)
                jusiny(1) = (StructuralCalc.SharedState.SumNY(1) * StructuralCalc.SharedState.YaneJuryo) + (StructuralCalc.SharedState.SumNYSub(2) * StructuralCalc.SharedState.FloorLoad2) + (StructuralCalc.SharedState.SumNYSub(3) * StructuralCalc.SharedState.FloorLoad)

                If xchk2 = True Then
                    yukamen(1) = ((StructuralCalc.SharedState.TyokuYukaMenseki(1) + StructuralCalc.SharedState.TyokuKoryoHoseiMenseki(1) - StructuralCalc.SharedState.TyokuKoyaMenseki(1)) * StructuralCalc.SharedState.YaneJuryo) + (StructuralCalc.SharedState.SumYukaMensekiSub(2) * StructuralCalc.SharedState.FloorLoad2) + (StructuralCalc.SharedState.SumYukaMensekiSub(3) * StructuralCalc.SharedState.FloorLoad)

                ElseIf StructuralCalc.SharedState.TyokuYukaMensekiChk = True Then
                    yukamen(1) = ((StructuralCalc.SharedState.TyokuYukaMenseki(1) + StructuralCalc.SharedState.TyokuKoryoHoseiMenseki(1) - StructuralCalc.SharedState.TyokuKoyaMenseki(1)) * StructuralCalc.SharedState.YaneJuryo) + ((StructuralCalc.SharedState.TyokuYukaMenseki(2) + StructuralCalc.SharedState.TyokuKoryoHoseiMenseki(2) - StructuralCalc.SharedState.TyokuKoryoMenseki(2)) * StructuralCalc.SharedState.FloorLoad2) + ((StructuralCalc.SharedState.TyokuYukaMenseki(3) - StructuralCalc.SharedState.TyokuKoryoMenseki(3)) * StructuralCalc.SharedState.FloorLoad)

                Else
                    yukamen(1) = ((StructuralCalc.SharedState.SumYukaMenseki(1) + StructuralCalc.SharedState.SumKoryoHoseiMenseki(1) - StructuralCalc.SharedState.KoyauraSakujoMenseki(1)) * StructuralCalc.SharedState.YaneJuryo) + ((StructuralCalc.SharedState.SumYukaMenseki(2) + StructuralCalc.SharedState.SumKoryoHoseiMenseki(2) - StructuralCalc.SharedState.SumKoryoMenseki(2)) * StructuralCalc.SharedState.FloorLoad2) + ((StructuralCalc.SharedState.SumYukaMenseki(3) - StructuralCalc.SharedState.SumKoryoMenseki(3)) * StructuralCalc.SharedState.FloorLoad)

                End If

            ElseIf StructuralCalc.SharedState.Kaidate = 1 Then
                ' When Kaidate is 1 only level 1 is computed, and the level-2 table supplies the
                ' flags.
                xchk2 = False
                xchk3 = False
                For i = 1 To CInt(StructuralCalc.SharedState.YukaMaisu(2))
                    If StructuralCalc.SharedState.YukaSyuturyokuData2(i, 9) = 1 Then
                        xchk2 = True
                    ElseIf StructuralCalc.SharedState.YukaSyuturyokuData2(i, 9) = 2 Then
                        xchk3 = True
                    End If
                Next i

                ' With no level 3, the level above is weighted by FloorLoad here, not by
                ' FloorLoad2 as in the Kaidate 2 case.
                jusinx(1) = (StructuralCalc.SharedState.SumNX(1) * StructuralCalc.SharedState.YaneJuryo) + (StructuralCalc.SharedState.SumNXSub(2) * StructuralCalc.SharedState.FloorLoad)
                jusiny(1) = (StructuralCalc.SharedState.SumNY(1) * StructuralCalc.SharedState.YaneJuryo) + (StructuralCalc.SharedState.SumNYSub(2) * StructuralCalc.SharedState.FloorLoad)

                If xchk2 = True Then
                    ' This formula and the Else formula are identical. Only the
                    ' TyokuYukaMensekiChk case, reached when no row has a flag of 1, gives a
                    ' different area.
                    yukamen(1) = (StructuralCalc.SharedState.SumYukaMensekiSub(2) * StructuralCalc.SharedState.FloorLoad) + ((StructuralCalc.SharedState.SumYukaMenseki(1) + StructuralCalc.SharedState.SumKoryoHoseiMenseki(1) - StructuralCalc.SharedState.KoyauraSakujoMenseki(1)) * StructuralCalc.SharedState.YaneJuryo)

                ElseIf StructuralCalc.SharedState.TyokuYukaMensekiChk = True Then
                    yukamen(1) = ((StructuralCalc.SharedState.TyokuYukaMenseki(2) - StructuralCalc.SharedState.TyokuKoryoMenseki(2)) * StructuralCalc.SharedState.FloorLoad) + ((StructuralCalc.SharedState.TyokuYukaMenseki(1) + StructuralCalc.SharedState.TyokuKoryoHoseiMenseki(1) - StructuralCalc.SharedState.TyokuKoyaMenseki(1)) * StructuralCalc.SharedState.YaneJuryo)

                Else
                    yukamen(1) = (StructuralCalc.SharedState.SumYukaMensekiSub(2) * StructuralCalc.SharedState.FloorLoad) + ((StructuralCalc.SharedState.SumYukaMenseki(1) + StructuralCalc.SharedState.SumKoryoHoseiMenseki(1) - StructuralCalc.SharedState.KoyauraSakujoMenseki(1)) * StructuralCalc.SharedState.YaneJuryo)

                End If
            End If

        Else
            ' When YukamensekiKoryoChk is False, the DSub totals are added into the level's own X,
            ' Y and area sums. The topmost level may also get an unweighted centre of its own.
            If StructuralCalc.SharedState.Kaidate = 2 Then
                xchk2 = False
                xchk3 = False
                ' Same scan of the level-3 table as in the first branch. Here xchk3 decides
                ' whether level 3 gets a centre at all.
                For i = 1 To CInt(StructuralCalc.SharedState.YukaMaisu(3))
                    If StructuralCalc.SharedState.YukaSyuturyokuData3(i, 9) = 1 Then
                        xchk2 = True
                    ElseIf StructuralCalc.SharedState.YukaSyuturyokuData3(i, 9) = 2 Then
                        xchk3 = True
                    End If
                Next i

                ' Level 3's sums are plain totals with no YaneJuryo or FloorLoad factor. If no row
                ' has a flag of 2, yukamen(3) stays 0 and JusinX(3) and JusinY(3) are left
                ' unchanged.
                If xchk3 = True Then
                    jusinx(3) = StructuralCalc.SharedState.SumNX(3) + StructuralCalc.SharedState.SumNXDSub(3)
                    jusiny(3) = StructuralCalc.SharedState.SumNY(3) + StructuralCalc.SharedState.SumNYDSub(3)
                    yukamen(3) = StructuralCalc.SharedState.SumYukaMenseki(3) + StructuralCalc.SharedState.SumKoryoMenseki(3)
                End If

                ' Level 2's own totals include the DSub parts before they are weighted by
                ' YaneJuryo.
                jusinx(2) = ((StructuralCalc.SharedState.SumNX(2) + StructuralCalc.SharedState.SumNXDSub(2)) * StructuralCalc.SharedState.YaneJuryo) + (StructuralCalc.SharedState.SumNXSub(3) * StructuralCalc.SharedState.FloorLoad)
                jusiny(2) = ((StructuralCalc.SharedState.SumNY(2) + StructuralCalc.SharedState.SumNYDSub(2)) * StructuralCalc.SharedState.YaneJuryo) + (StructuralCalc.SharedState.SumNYSub(3) * StructuralCalc.SharedState.FloorLoad)

                ' Here the nesting is reversed from the first branch: TyokuYukaMensekiChk is
                ' tested first. A flag of 1 still selects the Sum-based formula, which matches the
                ' Else formula.
                If StructuralCalc.SharedState.TyokuYukaMensekiChk = True Then
                    If xchk2 = True Then
                        yukamen(2) = ((StructuralCalc.SharedState.SumYukaMenseki(2) + StructuralCalc.SharedState.SumYukaMensekiDSub(2) - StructuralCalc.SharedState.KoyauraSakujoMenseki(2)) * StructuralCalc.SharedState.YaneJuryo) + ((StructuralCalc.SharedState.SumYukaMensekiSub(3) - StructuralCalc.SharedState.KoyauraSakujoMenseki(3)) * StructuralCalc.SharedState.FloorLoad)
                    Else
                        yukamen(2) = ((StructuralCalc.SharedState.TyokuYukaMenseki(2) + StructuralCalc.SharedState.TyokuKoryoMenseki(2) - StructuralCalc.SharedState.TyokuKoyaMenseki(2)) * StructuralCalc.SharedState.YaneJuryo) + ((StructuralCalc.SharedState.TyokuYukaMenseki(3) - StructuralCalc.SharedState.TyokuKoyaMenseki(3)) * StructuralCalc.SharedState.FloorLoad)

                    End If
                Else
                    yukamen(2) = ((StructuralCalc.SharedState.SumYukaMenseki(2) + StructuralCalc.SharedState.SumYukaMensekiDSub(2) - StructuralCalc.SharedState.KoyauraSakujoMenseki(2)) * StructuralCalc.SharedState.YaneJuryo) + ((StructuralCalc.SharedState.SumYukaMensekiSub(3) - StructuralCalc.SharedState.KoyauraSakujoMenseki(3)) * StructuralCalc.SharedState.FloorLoad)
                End If


                ' The flags are rescanned from the level-2 table for level 1.
                xchk2 = False
                xchk3 = False
                For i = 1 To CInt(StructuralCalc.SharedState.YukaMaisu(2))
                    If StructuralCalc.SharedState.YukaSyuturyokuData2(i, 9) = 1 Then
                        xchk2 = True
                    ElseIf StructuralCalc.SharedState.YukaSyuturyokuData2(i, 9) = 2 Then
                        xchk3 = True
                    End If
                Next i

                ' These sums are the same as in the first branch's Kaidate 2 case.
                jusinx(1) = (StructuralCalc.SharedState.SumNX(1) * StructuralCalc.SharedState.YaneJuryo) + (StructuralCalc.SharedState.SumNXSub(2) * StructuralCalc.SharedState.FloorLoad2) + (StructuralCalc.SharedState.SumNXSub(3) * StructuralCalc.SharedState.FloorLoad)
                jusiny(1) = (StructuralCalc.SharedState.SumNY(1) * StructuralCalc.SharedState.YaneJuryo) + (StructuralCalc.SharedState.SumNYSub(2) * StructuralCalc.SharedState.FloorLoad2) + (StructuralCalc.SharedState.SumNYSub(3) * StructuralCalc.SharedState.FloorLoad)

                ' Tyoku areas are used only when TyokuYukaMensekiChk is set and no level-2 row has
                ' a flag of 1.
                If StructuralCalc.SharedState.TyokuYukaMensekiChk = True Then
                    If xchk2 = True Then
                        yukamen(1) = ((StructuralCalc.SharedState.SumYukaMenseki(1) - StructuralCalc.SharedState.KoyauraSakujoMenseki(1)) * StructuralCalc.SharedState.YaneJuryo) + (StructuralCalc.SharedState.SumYukaMensekiSub(2) * StructuralCalc.SharedState.FloorLoad2) + (StructuralCalc.SharedState.SumYukaMensekiSub(3) * StructuralCalc.SharedState.FloorLoad)
                    Else
                        ' This Tyoku formula applies no correction terms to levels 2 and 3, only
                        ' the TyokuKoyaMenseki subtraction on level 1.
                        yukamen(1) = ((StructuralCalc.SharedState.TyokuYukaMenseki(1) - StructuralCalc.SharedState.TyokuKoyaMenseki(1)) * StructuralCalc.SharedState.YaneJuryo) + (StructuralCalc.SharedState.TyokuYukaMenseki(2) * StructuralCalc.SharedState.FloorLoad2) + (StructuralCalc.SharedState.TyokuYukaMenseki(3) * StructuralCalc.SharedState.FloorLoad)
                    End If
                Else
                    yukamen(1) = ((StructuralCalc.SharedState.SumYukaMenseki(1) - StructuralCalc.SharedState.KoyauraSakujoMenseki(1)) * StructuralCalc.SharedState.YaneJuryo) + (StructuralCalc.SharedState.SumYukaMensekiSub(2) * StructuralCalc.SharedState.FloorLoad2) + (StructuralCalc.SharedState.SumYukaMensekiSub(3) * StructuralCalc.SharedState.FloorLoad)
                End If

            ElseIf StructuralCalc.SharedState.Kaidate = 1 Then
                ' When Kaidate is 1, the level-2 table drives both the level-2 centre and the
                ' choice of area formula for level 1.
                xchk2 = False
                xchk3 = False
                For i = 1 To CInt(StructuralCalc.SharedState.YukaMaisu(2))
                    If StructuralCalc.SharedState.YukaSyuturyokuData2(i, 9) = 1 Then
                        xchk2 = True
                    ElseIf StructuralCalc.SharedState.YukaSyuturyokuData2(i, 9) = 2 Then
                        xchk3 = True
                    End If
                Next i

                ' As with level 3 above, level 2 gets unweighted plain totals only when some row
                ' has a flag of 2. Otherwise its area stays 0 and it is skipped.
                If xchk3 = True Then
                    jusinx(2) = StructuralCalc.SharedState.SumNX(2) + StructuralCalc.SharedState.SumNXDSub(2)
                    jusiny(2) = StructuralCalc.SharedState.SumNY(2) + StructuralCalc.SharedState.SumNYDSub(2)
                    yukamen(2) = StructuralCalc.SharedState.SumYukaMenseki(2) + StructuralCalc.SharedState.SumKoryoMenseki(2)
                End If

                ' Level 1 combines its own totals by YaneJuryo with level 2's Sub totals by
                ' FloorLoad.
                jusinx(1) = (StructuralCalc.SharedState.SumNX(1) * StructuralCalc.SharedState.YaneJuryo) + (StructuralCalc.SharedState.SumNXSub(2) * StructuralCalc.SharedState.FloorLoad)
                jusiny(1) = (StructuralCalc.SharedState.SumNY(1) * StructuralCalc.SharedState.YaneJuryo) + (StructuralCalc.SharedState.SumNYSub(2) * StructuralCalc.SharedState.FloorLoad)

                ' As in the Kaidate 2 case, a flag of 1 overrides TyokuYukaMensekiChk and selects
                ' the formula that matches the Else formula.
                If StructuralCalc.SharedState.TyokuYukaMensekiChk = True Then
                    If xchk2 = True Then
                        yukamen(1) = (StructuralCalc.SharedState.SumYukaMensekiSub(2) * StructuralCalc.SharedState.FloorLoad) + ((StructuralCalc.SharedState.SumYukaMenseki(1) - StructuralCalc.SharedState.KoyauraSakujoMenseki(1)) * StructuralCalc.SharedState.YaneJuryo)
                    Else
                        ' Level 2's Tyoku area enters without subtraction, and level 1's has
                        ' TyokuKoyaMenseki removed.
                        yukamen(1) = (StructuralCalc.SharedState.TyokuYukaMenseki(2) * StructuralCalc.SharedState.FloorLoad) + ((StructuralCalc.SharedState.TyokuYukaMenseki(1) - StructuralCalc.SharedState.TyokuKoyaMenseki(1)) * StructuralCalc.SharedState.YaneJuryo)

                    End If
                Else
                    yukamen(1) = (StructuralCalc.SharedState.SumYukaMensekiSub(2) * StructuralCalc.SharedState.FloorLoad) + ((StructuralCalc.SharedState.SumYukaMenseki(1) - StructuralCalc.SharedState.KoyauraSakujoMenseki(1)) * StructuralCalc.SharedState.YaneJuryo)
                End If

            End If

        End If

        '//荷重を面積で除して重心決定
        For i = 1 To 3
            ' A zero or negative area skips the level. This avoids division by zero and keeps
            ' whatever centre was stored for that level before.
            If yukamen(i) > 0 Then
                ' Fix truncates toward zero. For example, jusinx(i)=10 and yukamen(i)=3 give
                ' 10*1000/3 = 3333.33, stored as 3333, and a negative result of -3333.33 becomes
                ' -3333.
                StructuralCalc.SharedState.JusinX(i) = Fix(jusinx(i) * 1000 / yukamen(i))
                StructuralCalc.SharedState.JusinY(i) = Fix(jusiny(i) * 1000 / yukamen(i))
            End If
        Next i
    End Sub

End Class
End Namespace
