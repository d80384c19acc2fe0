' Two point-in-quadrilateral tests decide whether floor material areas on the current storey
' (Kaisu) overlap. Both report a hit only by setting
' StructuralCalc.SharedState.FloorDuplicatePresent to True and returning; neither method sets it
' back to False. CheckFloorOverlapForSelection tests the point (CenterX, CenterY) against each
' four-sided group already stored in CadData. CheckFloorOverlapForNew tests the start point of
' each stored line against the new quadrilateral given by FirstX to FourthY. Both cast a
' horizontal line through the test point, intersect it with four closed edges held in the shared
' _pointXs/_pointYs slots 0 to 4 (slot 5 holds the crossing), and count the point as inside when
' its x lies between the two crossings by more than Tolerance.
Namespace TaiChk6
Partial Public Class maincad
    Inherits Form
    '-------------------------------------
    '-------------------------------------
    Private Sub CheckFloorOverlapForSelection()
        '-------------------------------------
        '  床材領域確認
        '-------------------------------------
        Dim sideCount As Integer = 0
        Dim hitCount As Integer = 0
        ' Holds at most two crossing points; a square is decided as soon as the second one is
        ' found, so index 2 is never written.
        Dim hitXs() As Double = New Double(1) {}
        Dim hitYs() As Double = New Double(1) {}
        Dim lineStart As Integer = 0
        Dim lineEnd As Integer = 0
        Dim lineX1 As Double = 0
        Dim lineX2 As Double = 0
        Dim lineY1 As Double = 0
        Dim lineY2 As Double = 0
        Dim edgeX1 As Double = 0
        Dim edgeX2 As Double = 0
        Dim edgeY1 As Double = 0
        Dim edgeY2 As Double = 0
        Dim squareLimit As Integer = 0
        Dim epsilon As Double
        Dim lineA, edgeA, lineDx, lineB, cross, edgeB As Double
        Dim edgeDx, edgeC, edgeDy, lineDy, lineC As Double

        epsilon = 0.000001
        ' Recomputes the shared scaled board width; Int rounds down, e.g. a width of 800 at
        ' scaleFactor 3 gives 266.
        _scaledWidth = Int(Me.main_bord.Width / StructuralCalc.SharedState.scaleFactor)
        ' The probe spans x from -100000 to 100000, so its direction is (200000, 0) and it acts as
        ' an unbounded horizontal line for coordinates inside that range.
        lineStart = -100000
        lineEnd = 100000
        ' In WorkMode 0 the last group (number Kaku4Count) is left out, modes 41, 42 and 30 test
        ' every group, and any other mode leaves squareLimit at 0 so no group is tested.
        If WorkMode = 0 Then
            squareLimit = StructuralCalc.SharedState.Kaku4Count - 1
        End If
        If WorkMode = 41 Or WorkMode = 42 Or WorkMode = 30 Then
            squareLimit = StructuralCalc.SharedState.Kaku4Count
        End If

        If StructuralCalc.SharedState.Kaku4Count > 1 Then   '角材データが4方向以上あれば
            For kaku4cnt = 1 To squareLimit

                sideCount = 0
                For icnt = 1 To StructuralCalc.SharedState.LineCount

                    ' A row belongs to the square when column 9 matches the group, column 8 equals
                    ' Kaisu, type column 0 is 2 or 21 and column 11 is non-zero; the first four
                    ' such rows in table order are used.
                    If StructuralCalc.SharedState.CadData(icnt, 9) = kaku4cnt And
                        StructuralCalc.SharedState.CadData(icnt, 8) = StructuralCalc.SharedState.Kaisu And
                        (StructuralCalc.SharedState.CadData(icnt, 0) = 2 Or StructuralCalc.SharedState.CadData(icnt, 0) = 21) And
                        StructuralCalc.SharedState.CadData(icnt, 11) <> 0 Then

                        ' Leaving the row scan here keeps sideCount below 4, so this group is
                        ' never tested.
                        If (WorkMode = 41 Or WorkMode = 42) And CurrentGroup = kaku4cnt Then Exit For    '合端同材による分割線部指定の場合はこの四角を飛ばす

                        sideCount = sideCount + 1 '四角の辺の数
                        If sideCount = 1 Then                     '四角１本目なら 
                            ' Each row's start point (columns 1 and 2) becomes one corner, so
                            ' corners must appear in order around the square; slot 4 repeats
                            ' corner 0 so edge 3 closes back to it.
                            _pointXs(0) = StructuralCalc.SharedState.CadData(icnt, 1) : _pointYs(0) = StructuralCalc.SharedState.CadData(icnt, 2)
                            _pointXs(4) = StructuralCalc.SharedState.CadData(icnt, 1) : _pointYs(4) = StructuralCalc.SharedState.CadData(icnt, 2) '４本目の辺
                        ElseIf sideCount = 2 Then                 '四角２本目なら
                            _pointXs(1) = StructuralCalc.SharedState.CadData(icnt, 1) : _pointYs(1) = StructuralCalc.SharedState.CadData(icnt, 2)
                        ElseIf sideCount = 3 Then                 '四角３本目なら
                            _pointXs(2) = StructuralCalc.SharedState.CadData(icnt, 1) : _pointYs(2) = StructuralCalc.SharedState.CadData(icnt, 2)
                        ElseIf sideCount = 4 Then                 '四角４本目なら
                            _pointXs(3) = StructuralCalc.SharedState.CadData(icnt, 1) : _pointYs(3) = StructuralCalc.SharedState.CadData(icnt, 2)

                            ' The test runs as soon as the fourth corner is known, along the
                            ' horizontal through CenterY.
                            lineX1 = lineStart : lineY1 = CenterY : lineX2 = lineEnd : lineY2 = CenterY '水平線サーチのための２点
                            lineDx = lineX2 - lineX1 : lineDy = lineY2 - lineY1   '直線の方向ベクトル（単位ベクトルではない）
                            ' Each line is written as a*x + b*y + c = 0 with a = -dy, b = dx, c =
                            ' x1*y2 - x2*y1; for the probe this gives a = 0, b = 200000, c =
                            ' -200000*CenterY.
                            lineA = -lineDy : lineB = lineDx : lineC = lineX1 * lineY2 - lineX2 * lineY1
                            hitCount = 0
                            For iucnt = 0 To 3
                                edgeX1 = _pointXs(iucnt) : edgeY1 = _pointYs(iucnt) '2点の座標　A(edgeX1,edgeY1)
                                edgeX2 = _pointXs(iucnt + 1) : edgeY2 = _pointYs(iucnt + 1) '2点の座標　B(edgeX2,edgeY2)
                                edgeDx = edgeX2 - edgeX1 : edgeDy = edgeY2 - edgeY1   'AB方向ベクトル（単位ベクトルではない）
                                edgeA = -edgeDy : edgeB = edgeDx : edgeC = edgeX1 * edgeY2 - edgeX2 * edgeY1
                                ' For the horizontal probe cross reduces to 200000 * edgeDy, so
                                ' only edges with near-zero edgeDy are skipped and they never give
                                ' a hit.
                                cross = lineA * edgeB - edgeA * lineB '外積(AB方向ベクトルと水平線方向ベクトルの)
                                If Math.Abs(cross) < epsilon Then
                                    GoTo NextEdge     '平行のとき
                                End If
                                ' Cramer's rule gives the crossing, and Fix(v*10)/10 truncates it
                                ' toward zero to one decimal. Example: edge (0,0)-(10,20) with
                                ' CenterY 5 has a=-20, b=10, c=0, probe c=-1000000, cross=4000000,
                                ' so x = 10000000/4000000 = 2.5 and y = 5.
                                _pointXs(5) = Fix((lineB * edgeC - edgeB * lineC) / cross * 10) / 10
                                _pointYs(5) = Fix((edgeA * lineC - lineA * edgeC) / cross * 10) / 10


                                '---------------------------------------------------------------
                                If _pointXs(iucnt) = _pointXs(iucnt + 1) Then     'AB方向が垂直方向のとき
                                    ' A vertical edge is checked on y alone; when the edge's
                                    ' coordinate rises both ends are accepted (<=), when it falls
                                    ' both ends are excluded (>).
                                    If _pointYs(iucnt) <= _pointYs(iucnt + 1) And _pointYs(iucnt) <= _pointYs(5) And _pointYs(5) <= _pointYs(iucnt + 1) Then
                                        GoTo HitFound
                                    ElseIf _pointYs(iucnt) > _pointYs(iucnt + 1) And _pointYs(iucnt) > _pointYs(5) And _pointYs(5) > _pointYs(iucnt + 1) Then
                                        GoTo HitFound
                                    End If
                                ElseIf _pointXs(iucnt) <= _pointXs(iucnt + 1) And _pointXs(iucnt) <= _pointXs(5) And _pointXs(5) <= _pointXs(iucnt + 1) Then
                                    ' Other edges need the crossing inside both the x span and the
                                    ' y span, with the same inclusive-rising, strict-falling rule
                                    ' on each axis.
                                    If _pointYs(iucnt) <= _pointYs(iucnt + 1) And _pointYs(iucnt) <= _pointYs(5) And _pointYs(5) <= _pointYs(iucnt + 1) Then
                                        GoTo HitFound
                                    ElseIf _pointYs(iucnt) > _pointYs(iucnt + 1) And _pointYs(iucnt) > _pointYs(5) And _pointYs(5) > _pointYs(iucnt + 1) Then
                                        GoTo HitFound
                                    End If
                                ElseIf _pointXs(iucnt) > _pointXs(iucnt + 1) And _pointXs(iucnt) > _pointXs(5) And _pointXs(5) > _pointXs(iucnt + 1) Then
                                    If _pointYs(iucnt) <= _pointYs(iucnt + 1) And _pointYs(iucnt) <= _pointYs(5) And _pointYs(5) <= _pointYs(iucnt + 1) Then
                                        GoTo HitFound
                                    ElseIf _pointYs(iucnt) > _pointYs(iucnt + 1) And _pointYs(iucnt) > _pointYs(5) And _pointYs(5) > _pointYs(iucnt + 1) Then
                                        GoTo HitFound
                                    End If
                                End If
                                ' Reached when the crossing lies off the edge segment, so no hit
                                ' is recorded.
                                GoTo NextEdge
HitFound:
                                hitXs(hitCount) = _pointXs(5) : hitYs(hitCount) = _pointYs(5)
                                hitCount = hitCount + 1
                                ' With two crossings the square is decided: the test x must lie
                                ' strictly between them with more than Tolerance to spare, in
                                ' either crossing order. Example: hits at 2.5 and 12.5 with
                                ' Tolerance 0.5 accept CenterX between 3.0 and 12.0, both
                                ' excluded.
                                If hitCount = 2 Then
                                    If hitXs(0) < hitXs(1) Then  '両端に両方が存在するとき
                                        If CenterX > (hitXs(0) + Tolerance) And
                                            CenterX < (hitXs(1) - Tolerance) Then
                                            ' The first containing square ends the whole method;
                                            ' later squares are not examined.
                                            StructuralCalc.SharedState.FloorDuplicatePresent = True
                                            Exit Sub
                                        End If
                                    Else    '両端に両方が存在しないとき
                                        If CenterX < (hitXs(0) - Tolerance) And
                                            CenterX > (hitXs(1) + Tolerance) Then
                                            StructuralCalc.SharedState.FloorDuplicatePresent = True
                                            Exit Sub
                                        End If
                                    End If
                                    ' Two crossings without containment rule this square out, so
                                    ' its row scan is abandoned.
                                    GoTo NextSquare 　'y座標上には存在しない
                                End If
NextEdge:
                            Next iucnt
                            ' Fewer than two crossings after all four edges also ends the row
                            ' scan, so each group is tested at most once even if more than four
                            ' rows match it.
                            Exit For
                        End If
                    End If
                Next icnt
NextSquare:
            Next kaku4cnt
        End If

    End Sub
    '----------------------------------------------------------------------
    Private Sub CheckFloorOverlapForNew()
        '----------------------------------------------------------------------
        '床材他線上の連続性を確認-４方向以上
        '----------------------------------------------------------------------
        Dim hitCount As Integer = 0
        ' As in the selection check, two crossings settle each probe, so only indices 0 and 1 are
        ' used.
        Dim hitXs(1) As Double
        Dim hitYs(1) As Double
        Dim lineStart As Integer = 0
        Dim lineEnd As Integer = 0
        Dim lineX1 As Double = 0
        Dim lineY1 As Double
        Dim lineY2 As Double
        Dim lineX2 As Double = 0
        Dim edgeX1 As Double
        Dim edgeX2 As Double
        Dim edgeY1 As Double = 0
        Dim edgeY2 As Double
        Dim lineC As Double = 0
        Dim epsilon As Double
        Dim lineA, edgeA, lineDx, lineB, cross, edgeB As Double
        Dim edgeDx, edgeC, edgeDy, lineDy As Double
        epsilon = 0.000001
        ' Modes 41 and 30 skip this check entirely.
        If WorkMode = 41 Or WorkMode = 30 Then Exit Sub
        ' In WorkMode 0, WorkStyle 3 and 7 skip the check, and WorkStyle 35 skips it when
        ' SutiNyurokuData(16) is positive or when entries 16 and 17 are both zero.
        If WorkMode = 0 And (StructuralCalc.SharedState.WorkStyle = 3 Or (StructuralCalc.SharedState.WorkStyle = 35 And StructuralCalc.SharedState.SutiNyurokuData(16) = 0 And StructuralCalc.SharedState.SutiNyurokuData(17) = 0)) Then
            Exit Sub
        End If
        If WorkMode = 0 And (StructuralCalc.SharedState.WorkStyle = 7 Or (StructuralCalc.SharedState.WorkStyle = 35 And StructuralCalc.SharedState.SutiNyurokuData(16) > 0)) Then
            Exit Sub
        End If
        ' Fewer than two stored four- and three-sided groups combined leaves nothing to compare
        ' against.
        If StructuralCalc.SharedState.Kaku4Count + StructuralCalc.SharedState.Kaku3Count < 2 Then Exit Sub

        _scaledWidth = Int(Me.main_bord.Width / StructuralCalc.SharedState.scaleFactor)
        lineStart = -100000
        lineEnd = 100000

        ' The new quadrilateral comes from the four corner fields in order, closed by repeating
        ' the first corner in slot 4; these are the same shared slots the selection check fills,
        ' so each call overwrites them.
        _pointXs(0) = FirstX : _pointYs(0) = FirstY
        _pointXs(1) = SecondX : _pointYs(1) = SecondY
        _pointXs(2) = ThirdX : _pointYs(2) = ThirdY
        _pointXs(3) = FourthX : _pointYs(3) = FourthY
        _pointXs(4) = FirstX : _pointYs(4) = FirstY
        For icnt = 1 To StructuralCalc.SharedState.LineCount
            ' Rows on the current storey of type 2, 21, 5 or 51 are probed, each one's start point
            ' (columns 1 and 2) being tested against the new quadrilateral.
            If StructuralCalc.SharedState.CadData(icnt, 8) = StructuralCalc.SharedState.Kaisu And
                (StructuralCalc.SharedState.CadData(icnt, 0) = 2 Or
                    StructuralCalc.SharedState.CadData(icnt, 0) = 21 Or
                    StructuralCalc.SharedState.CadData(icnt, 0) = 5 Or
                    StructuralCalc.SharedState.CadData(icnt, 0) = 51) Then
                ' In WorkMode 0 the first type 2 or 21 row of group Kaku4Count stops the scan, so
                ' that row and every later row go untested.
                If WorkMode = 0 And StructuralCalc.SharedState.CadData(icnt, 8) = StructuralCalc.SharedState.Kaisu And
                            (StructuralCalc.SharedState.CadData(icnt, 0) = 2 Or StructuralCalc.SharedState.CadData(icnt, 0) = 21) And
                            StructuralCalc.SharedState.CadData(icnt, 9) = StructuralCalc.SharedState.Kaku4Count Then
                    Exit For
                ElseIf WorkMode = 42 And StructuralCalc.SharedState.CadData(icnt, 8) = StructuralCalc.SharedState.Kaisu And
                            (StructuralCalc.SharedState.CadData(icnt, 0) = 2 Or StructuralCalc.SharedState.CadData(icnt, 0) = 21) And
                            StructuralCalc.SharedState.CadData(icnt, 9) = CurrentGroup Then

                Else

                    ' WorkMode 42 rows of CurrentGroup fall into the empty branch above and are
                    ' skipped; other rows run the same ray test with the probe at the row's y and
                    ' the row's x as the test point.
                    lineX1 = lineStart : lineY1 = StructuralCalc.SharedState.CadData(icnt, 2) : lineX2 = lineEnd : lineY2 = StructuralCalc.SharedState.CadData(icnt, 2)
                    lineDx = lineX2 - lineX1 : lineDy = lineY2 - lineY1
                    lineA = -lineDy : lineB = lineDx : lineC = lineX1 * lineY2 - lineX2 * lineY1
                    hitCount = 0
                    For iucnt = 0 To 3
                        edgeX1 = _pointXs(iucnt) : edgeY1 = _pointYs(iucnt)
                        edgeX2 = _pointXs(iucnt + 1) : edgeY2 = _pointYs(iucnt + 1)
                        edgeDx = edgeX2 - edgeX1 : edgeDy = edgeY2 - edgeY1
                        edgeA = -edgeDy : edgeB = edgeDx : edgeC = edgeX1 * edgeY2 - edgeX2 * edgeY1
                        cross = lineA * edgeB - edgeA * lineB
                        If Math.Abs(cross) < epsilon Then GoTo NextEdge     '平行のとき
                        ' Same Cramer solution as the selection check, truncated toward zero to
                        ' 0.1.
                        _pointXs(5) = Fix((lineB * edgeC - edgeB * lineC) / cross * 10) / 10
                        _pointYs(5) = Fix((edgeA * lineC - lineA * edgeC) / cross * 10) / 10
                        '---------------------------------------------------------------
                        If _pointXs(iucnt) = _pointXs(iucnt + 1) Then     'AB方向が垂直方向のとき
                            If _pointYs(iucnt) <= _pointYs(iucnt + 1) And _pointYs(iucnt) <= _pointYs(5) And _pointYs(5) <= _pointYs(iucnt + 1) Then
                                GoTo HitFound
                            ElseIf _pointYs(iucnt) > _pointYs(iucnt + 1) And _pointYs(iucnt) > _pointYs(5) And _pointYs(5) > _pointYs(iucnt + 1) Then
                                GoTo HitFound
                            End If
                        ElseIf _pointXs(iucnt) <= _pointXs(iucnt + 1) And _pointXs(iucnt) <= _pointXs(5) And _pointXs(5) <= _pointXs(iucnt + 1) Then
                            If _pointYs(iucnt) <= _pointYs(iucnt + 1) And _pointYs(iucnt) <= _pointYs(5) And _pointYs(5) <= _pointYs(iucnt + 1) Then
                                GoTo HitFound
                            ElseIf _pointYs(iucnt) > _pointYs(iucnt + 1) And _pointYs(iucnt) > _pointYs(5) And _pointYs(5) > _pointYs(iucnt + 1) Then
                                GoTo HitFound
                            End If
                        ElseIf _pointXs(iucnt) > _pointXs(iucnt + 1) And _pointXs(iucnt) > _pointXs(5) And _pointXs(5) > _pointXs(iucnt + 1) Then
                            If _pointYs(iucnt) <= _pointYs(iucnt + 1) And _pointYs(iucnt) <= _pointYs(5) And _pointYs(5) <= _pointYs(iucnt + 1) Then
                                GoTo HitFound
                            ElseIf _pointYs(iucnt) > _pointYs(iucnt + 1) And _pointYs(iucnt) > _pointYs(5) And _pointYs(5) > _pointYs(iucnt + 1) Then
                                GoTo HitFound
                            End If
                        End If
                        GoTo NextEdge
HitFound:
                        hitXs(hitCount) = _pointXs(5) : hitYs(hitCount) = _pointYs(5)
                        hitCount = hitCount + 1
                        ' Containment is judged on the row's x against the two crossings with more
                        ' than Tolerance to spare, in either crossing order.
                        If hitCount = 2 Then
                            If hitXs(0) < hitXs(1) Then  '両端に両方が存在するとき
                                If StructuralCalc.SharedState.CadData(icnt, 1) > (hitXs(0) + Tolerance) And
                                    StructuralCalc.SharedState.CadData(icnt, 1) < (hitXs(1) - Tolerance) Then
                                    StructuralCalc.SharedState.FloorDuplicatePresent = True
                                    Exit Sub
                                End If
                            Else    '両端に両方が存在しないとき
                                If StructuralCalc.SharedState.CadData(icnt, 1) < (hitXs(0) - Tolerance) And
                                    StructuralCalc.SharedState.CadData(icnt, 1) > (hitXs(1) + Tolerance) Then
                                    StructuralCalc.SharedState.FloorDuplicatePresent = True
                                    Exit Sub
                                End If
                            End If
                            ' This Exit For leaves only the edge loop, so the scan continues with
                            ' the next row.
                            Exit For　 'y座標上には存在しない
                        End If
NextEdge:
                    Next iucnt
                End If
            End If
        Next icnt
    End Sub

End Class
End Namespace
