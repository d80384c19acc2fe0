' Three routines snap a clicked position onto a drawn line: one takes the line's midpoint, one
' only checks that a line was hit, and one takes the foot of the perpendicular from the click.
' Each calls FindNearestIntersection first and then reads the three hit indexes, so those indexes
' must hold that search's result before they are tested. When the back-data menu item is checked,
' lines come from DxfData1, DxfData2 or DxfData3, chosen by Kaisu; otherwise they come from
' CadData, MensekiData or KabetyoData. Results go to the shared ClickX and BaseOffset fields, and
' a console beep signals that no usable line was found.
Imports System.Math

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    '　座標取りクラス
    ''' <summary>
    ''' 0 is tested below as "no CAD line hit".
    ''' </summary>
    Private _hitIndex As Integer    ' 点を含むＣＡＤデータの行番号
    ''' <summary>
    ''' Row in MensekiData; -1 is tested below as "no area row hit". Its X/Y endpoints sit in
    ''' columns 1,2 and 4,5, unlike CadData's columns 1 to 4.
    ''' </summary>
    Private _areaIndex As Integer   ' 点を含む面積データの行番号
    ''' <summary>
    ''' Row in KabetyoData; -1 is tested below as "no wall row hit". Its endpoints use the same
    ''' columns 1,2 and 4,5 as area rows.
    ''' </summary>
    Private _wallIndex As Integer   ' 点を含む壁長さデータの行番号

    '点から座標を取り出す
    Private Sub CalculateMidpoint()
        ' Sets ClickX and BaseOffset to the hit line's midpoint, truncated toward zero to one
        ' decimal by Fix(v * 10) / 10. Example: ends at x 10.0 and 15.37 give 12.685, times 10 is
        ' 126.85, and Fix gives 126, so ClickX is 12.6. A midpoint of -12.685 becomes -12.6, not
        ' -12.7.
        FindNearestIntersection()

        If バックデータ表示ToolStripMenuItem.Checked = True Then
            ' Back-data mode looks only at the CAD line index, so area and wall hits are ignored
            ' here.
            If _hitIndex > 0 Then
                ' A Kaisu outside 1 to 3 leaves ClickX and BaseOffset unchanged and gives no beep.
                If StructuralCalc.SharedState.Kaisu = 1 Then
                    ClickX = Fix(((StructuralCalc.SharedState.DxfData1(_hitIndex, 1) + StructuralCalc.SharedState.DxfData1(_hitIndex, 3)) / 2) * 10) / 10
                    BaseOffset = Fix(((StructuralCalc.SharedState.DxfData1(_hitIndex, 2) + StructuralCalc.SharedState.DxfData1(_hitIndex, 4)) / 2) * 10) / 10
                ElseIf StructuralCalc.SharedState.Kaisu = 2 Then
                    ClickX = Fix(((StructuralCalc.SharedState.DxfData2(_hitIndex, 1) + StructuralCalc.SharedState.DxfData2(_hitIndex, 3)) / 2) * 10) / 10
                    BaseOffset = Fix(((StructuralCalc.SharedState.DxfData2(_hitIndex, 2) + StructuralCalc.SharedState.DxfData2(_hitIndex, 4)) / 2) * 10) / 10
                ElseIf StructuralCalc.SharedState.Kaisu = 3 Then
                    ClickX = Fix(((StructuralCalc.SharedState.DxfData3(_hitIndex, 1) + StructuralCalc.SharedState.DxfData3(_hitIndex, 3)) / 2) * 10) / 10
                    BaseOffset = Fix(((StructuralCalc.SharedState.DxfData3(_hitIndex, 2) + StructuralCalc.SharedState.DxfData3(_hitIndex, 4)) / 2) * 10) / 10
                End If
            Else
                Console.Beep()
            End If
        Else
            ' Exactly one of the three sources must be hit. Two hits at once, or none, fall
            ' through to the beep and leave the previous coordinates in place.
            If _hitIndex > 0 And _areaIndex = -1 And _wallIndex = -1 Then
                ClickX = Fix(((StructuralCalc.SharedState.CadData(_hitIndex, 1) + StructuralCalc.SharedState.CadData(_hitIndex, 3)) / 2) * 10) / 10
                BaseOffset = Fix(((StructuralCalc.SharedState.CadData(_hitIndex, 2) + StructuralCalc.SharedState.CadData(_hitIndex, 4)) / 2) * 10) / 10
            ElseIf _hitIndex = 0 And _areaIndex > -1 And _wallIndex = -1 Then
                ClickX = Fix(((StructuralCalc.SharedState.MensekiData(_areaIndex, 1) + StructuralCalc.SharedState.MensekiData(_areaIndex, 4)) / 2) * 10) / 10
                BaseOffset = Fix(((StructuralCalc.SharedState.MensekiData(_areaIndex, 2) + StructuralCalc.SharedState.MensekiData(_areaIndex, 5)) / 2) * 10) / 10
            ElseIf _hitIndex = 0 And _areaIndex = -1 And _wallIndex > -1 Then
                ClickX = Fix(((StructuralCalc.SharedState.KabetyoData(_wallIndex, 1) + StructuralCalc.SharedState.KabetyoData(_wallIndex, 4)) / 2) * 10) / 10
                BaseOffset = Fix(((StructuralCalc.SharedState.KabetyoData(_wallIndex, 2) + StructuralCalc.SharedState.KabetyoData(_wallIndex, 5)) / 2) * 10) / 10
            Else
                Console.Beep()
            End If
        End If
    End Sub

    '行き先と元の位置座標を取り出す
    Private Sub ValidateSelection()
        ' Only reports a miss by beeping and sets no coordinates. Unlike the other two routines,
        ' it accepts a point that hits several sources at once.
        FindNearestIntersection()

        If _hitIndex = 0 And _areaIndex = -1 And _wallIndex = -1 Then
            Console.Beep()
        End If
    End Sub

    '点と線分との最短の交点出し
    Private Sub ComputeIntersection()

        ' Projects the click onto the infinite line through the hit segment, so the result can lie
        ' beyond the segment's ends. The four source branches below repeat the same arithmetic and
        ' differ only in which array and columns supply the endpoints.
        Dim lineA, perpA, lineB, perpB As Double
        ' The code holds the line as lineA*x + lineB*y + lineC = 0, so lineC = -(lineA*x1 +
        ' lineB*y1).
        Dim lineC As Double         '　線の基本式:Ax＋By＝ｃ
        Dim perpC As Double         '　垂線の基本式の定数
        Dim det As Double           '　連立方程式の行列式
        Dim dx As Double            '　線のX方向の差
        Dim lengthSq As Double      '　線の長さの２乗

        Dim dy As Double            '　線のY方向の差
        Dim temp1 As Double         '　入れ替え用
        Dim temp2 As Double         '　入れ替え用
        ' Endpoints start at zero, so a back-data Kaisu outside 1 to 3 yields a zero-length line.
        ' The length test then turns that into a beep instead of a division by zero.
        Dim x1 As Double = 0        '　線始点X
        Dim x2 As Double = 0        '　線終点X
        Dim px As Double
        Dim newX As Double
        Dim y1 As Double = 0     '　線始点Y
        Dim y2 As Double = 0     '　線終点Y
        Dim py As Double          'クリックした点のY
        Dim newY As Double
        ' This is compared with the squared length, so segments shorter than 0.001 units are
        ' treated as points.
        Dim epsilon As Double = 1.0E-06 '    小さな増分
        FindNearestIntersection()

        '新しい座標点を求める
        If バックデータ表示ToolStripMenuItem.Checked = True Then
            If _hitIndex > 0 Then
                If StructuralCalc.SharedState.Kaisu = 1 Then
                    x1 = StructuralCalc.SharedState.DxfData1(_hitIndex, 1)
                    x2 = StructuralCalc.SharedState.DxfData1(_hitIndex, 3)
                    y1 = StructuralCalc.SharedState.DxfData1(_hitIndex, 2)
                    y2 = StructuralCalc.SharedState.DxfData1(_hitIndex, 4)
                ElseIf StructuralCalc.SharedState.Kaisu = 2 Then
                    x1 = StructuralCalc.SharedState.DxfData2(_hitIndex, 1)
                    x2 = StructuralCalc.SharedState.DxfData2(_hitIndex, 3)
                    y1 = StructuralCalc.SharedState.DxfData2(_hitIndex, 2)
                    y2 = StructuralCalc.SharedState.DxfData2(_hitIndex, 4)
                ElseIf StructuralCalc.SharedState.Kaisu = 3 Then
                    x1 = StructuralCalc.SharedState.DxfData3(_hitIndex, 1)
                    x2 = StructuralCalc.SharedState.DxfData3(_hitIndex, 3)
                    y1 = StructuralCalc.SharedState.DxfData3(_hitIndex, 2)
                    y2 = StructuralCalc.SharedState.DxfData3(_hitIndex, 4)
                End If

                ' Swapping the endpoints so that y1 <= y2 keeps dy non-negative. The line through
                ' both points is the same, so the projected point does not change.
                If y2 < y1 Then
                    temp1 = x1
                    temp2 = x2
                    x1 = temp2
                    x2 = temp1
                    temp1 = y1
                    temp2 = y2
                    y1 = temp2
                    y2 = temp1
                End If

                dx = x2 - x1
                dy = y2 - y1
                lengthSq = Pow(dx, 2) + Pow(dy, 2)

                ' det below works out to -(dx² + dy²), so this guard also keeps the divisions from
                ' hitting zero.
                If lengthSq < epsilon Then
                    Console.Beep()
                Else
                    ' With lineA = -dy and lineB = dx, the normal (lineA, lineB) is at right
                    ' angles to the direction (dx, dy), and lineC makes (x1, y1) satisfy the
                    ' equation.
                    lineA = -dy
                    lineB = dx
                    lineC = x1 * dy - y1 * dx

                    '　中の点をクリックして行にした時に使用
                    If StructuralCalc.SharedState.drawFlag = True Then
                        ' The click is truncated to one decimal before projecting, but the
                        ' projected result itself is not rounded, unlike in the midpoint routine.
                        px = Fix(XStart * 10) / 10
                        py = Fix(YStart * 10) / 10
                    Else
                        px = Fix(XEnd * 10) / 10
                        py = Fix(YEnd * 10) / 10
                    End If
                    ' The perpendicular's normal is (dx, dy), the line's own direction, and perpC
                    ' puts (px, py) on it.
                    perpA = lineB
                    perpB = -lineA
                    perpC = lineA * py - lineB * px
                    ' Cramer's rule on the two line equations. Example: segment (0,0)–(10,0) and
                    ' click (3.27, 5.0) give px = 3.2, lineA = 0, lineB = 10, lineC = 0, perpC =
                    ' -32 and det = -100. Then newX = (10 × -32) / -100 = 3.2 and newY = 0, so the
                    ' point snaps to (3.2, 0).
                    det = lineA * perpB - perpA * lineB
                    newX = (lineB * perpC - perpB * lineC) / det
                    newY = (perpA * lineC - lineA * perpC) / det
                    ClickX = newX
                    BaseOffset = newY
                End If
            Else
                ' No CAD line was hit in back-data mode, so ClickX and BaseOffset keep their
                ' earlier values.
                Console.Beep()
            End If

        Else
            ' As in CalculateMidpoint, exactly one source may be hit; any other combination
            ' reaches the final beep.
            If _hitIndex > 0 And _areaIndex = -1 And _wallIndex = -1 Then
                x1 = StructuralCalc.SharedState.CadData(_hitIndex, 1)
                x2 = StructuralCalc.SharedState.CadData(_hitIndex, 3)
                y1 = StructuralCalc.SharedState.CadData(_hitIndex, 2)
                y2 = StructuralCalc.SharedState.CadData(_hitIndex, 4)

                If y2 < y1 Then
                    temp1 = x1
                    temp2 = x2
                    x1 = temp2
                    x2 = temp1
                    temp1 = y1
                    temp2 = y2
                    y1 = temp2
                    y2 = temp1
                End If

                dx = x2 - x1
                dy = y2 - y1
                lengthSq = Pow(dx, 2) + Pow(dy, 2)

                If lengthSq < epsilon Then
                    Console.Beep()
                Else
                    lineA = -dy
                    lineB = dx
                    lineC = x1 * dy - y1 * dx

                    '　中の点をクリックして行にした時に使用
                    If StructuralCalc.SharedState.drawFlag = True Then
                        px = Fix(XStart * 10) / 10
                        py = Fix(YStart * 10) / 10
                    Else
                        px = Fix(XEnd * 10) / 10
                        py = Fix(YEnd * 10) / 10
                    End If
                    perpA = lineB
                    perpB = -lineA
                    perpC = lineA * py - lineB * px
                    det = lineA * perpB - perpA * lineB
                    newX = (lineB * perpC - perpB * lineC) / det
                    newY = (perpA * lineC - lineA * perpC) / det
                    ClickX = newX
                    BaseOffset = newY
                End If

            ElseIf _hitIndex = 0 And _areaIndex > -1 And _wallIndex = -1 Then
                ' Area rows keep their endpoints in columns 1,2 and 4,5, so column 3 is skipped
                ' here.
                x1 = StructuralCalc.SharedState.MensekiData(_areaIndex, 1)
                x2 = StructuralCalc.SharedState.MensekiData(_areaIndex, 4)
                y1 = StructuralCalc.SharedState.MensekiData(_areaIndex, 2)
                y2 = StructuralCalc.SharedState.MensekiData(_areaIndex, 5)

                If y2 < y1 Then
                    temp1 = x1
                    temp2 = x2
                    x1 = temp2
                    x2 = temp1
                    temp1 = y1
                    temp2 = y2
                    y1 = temp2
                    y2 = temp1
                End If

                dx = x2 - x1
                dy = y2 - y1
                lengthSq = Pow(dx, 2) + Pow(dy, 2)

                If lengthSq < epsilon Then
                    Console.Beep()
                Else
                    lineA = -dy
                    lineB = dx
                    lineC = x1 * dy - y1 * dx

                    '　中の点をクリックして行にした時に使用
                    If StructuralCalc.SharedState.drawFlag = True Then
                        px = Fix(XStart * 10) / 10
                        py = Fix(YStart * 10) / 10
                    Else
                        px = Fix(XEnd * 10) / 10
                        py = Fix(YEnd * 10) / 10
                    End If
                    perpA = lineB
                    perpB = -lineA
                    perpC = lineA * py - lineB * px
                    det = lineA * perpB - perpA * lineB
                    newX = (lineB * perpC - perpB * lineC) / det
                    newY = (perpA * lineC - lineA * perpC) / det
                    ClickX = newX
                    BaseOffset = newY
                End If


            ElseIf _hitIndex = 0 And _areaIndex = -1 And _wallIndex > -1 Then
                ' Wall rows use the same column layout as area rows.
                x1 = StructuralCalc.SharedState.KabetyoData(_wallIndex, 1)
                x2 = StructuralCalc.SharedState.KabetyoData(_wallIndex, 4)
                y1 = StructuralCalc.SharedState.KabetyoData(_wallIndex, 2)
                y2 = StructuralCalc.SharedState.KabetyoData(_wallIndex, 5)

                If y2 < y1 Then
                    temp1 = x1
                    temp2 = x2
                    x1 = temp2
                    x2 = temp1
                    temp1 = y1
                    temp2 = y2
                    y1 = temp2
                    y2 = temp1
                End If

                dx = x2 - x1
                dy = y2 - y1
                lengthSq = Pow(dx, 2) + Pow(dy, 2)

                If lengthSq < epsilon Then
                    Console.Beep()
                Else
                    lineA = -dy
                    lineB = dx
                    lineC = x1 * dy - y1 * dx

                    '　中の点をクリックして行にした時に使用
                    If StructuralCalc.SharedState.drawFlag = True Then
                        px = Fix(XStart * 10) / 10
                        py = Fix(YStart * 10) / 10
                    Else
                        px = Fix(XEnd * 10) / 10
                        py = Fix(YEnd * 10) / 10
                    End If
                    perpA = lineB
                    perpB = -lineA
                    perpC = lineA * py - lineB * px
                    det = lineA * perpB - perpA * lineB
                    newX = (lineB * perpC - perpB * lineC) / det
                    newY = (perpA * lineC - lineA * perpC) / det
                    ClickX = newX
                    BaseOffset = newY
                End If

            Else
                ' Reached when no source, or more than one, was hit; the coordinates are left as
                ' they were.
                Console.Beep()
            End If
        End If
    End Sub

End Class
End Namespace
