' Decides whether both endpoints of the kind-4 or kind-201 element at row _rowIndex of
' SharedState.CadData fall inside enclosing regions built from rows whose column 8 value exceeds
' that row's. When they do, it writes False to SharedState.JokaiChk2. Rectangles are tested first:
' a pair of kind-2 rows sharing a column 9 group value forms an axis-aligned box, and the local
' xyst records which endpoint was found inside one first. Triangles follow: three kind-5 rows of a
' group give the vertices, and a horizontal probe line through the endpoint is intersected with
' each edge to tell inside from outside. The start point is tested before the end point, and the
' end-point pass at CheckEndPoint is reached only after the start point has been placed in a
' rectangle or a triangle. The method never writes True, so the caller sees the flag unchanged
' when no test fires.
Imports StructuralCalc

Namespace TaiChk6
    Partial Public Class maincad
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Endpoints are read by the element's kind in column 0: kind 4 keeps the start at columns
        ''' 1,2 and the end at columns 3,4, and kind 201 keeps them at columns 26,27 and 28,29. For
        ''' any other kind no test matches and the flag stays untouched. The method also overwrites
        ''' the shared fields _pointXs, _pointYs and _scaledWidth.
        ''' </summary>
        Private Sub CheckCadIntersections()
            ' a1,b1 and c1,d1 are the two ends of the horizontal probe line, and e1 to h1_1 turn
            ' it into f1*x + h1*y + h1_1 = 0; the *2 variables do the same for one triangle edge.
            Dim a1 As Double = 0, b1 As Double = 0, c1 As Double = 0, d1 As Double = 0
            Dim e1 As Double, f1 As Double, g1 As Double, h1 As Double, h1_1 As Double
            Dim i2 As Double = 0, j2 As Double = 0, k2 As Double = 0, l2 As Double = 0
            Dim e2 As Double, f2 As Double, g2 As Double, h2 As Double, h2_1 As Double
            ' kakeru1_p holds the determinant f1*h2 - f2*h1 of the two line equations: near zero
            ' means probe and edge are parallel, otherwise it is the divisor in Cramer's rule for
            ' the crossing point.
            Dim kakeru1_p As Double
            Dim zz1 As Object
            Dim i1 As Integer
            ' Kouten_x and Kouten_y keep the first two points where the probe crosses a triangle's
            ' edges.
            Dim Kouten_x(1) As Double
            Dim Kouten_y(1) As Double
            ' After sorting, xxx1 <= xxx2 and yyy1 <= yyy2 hold the current rectangle's bounds.
            Dim xxx1 As Object = 0, xxx2 As Object = 0
            Dim yyy1 As Object = 0, yyy2 As Object = 0
            ' xyst is 1 while neither endpoint has been found in a rectangle, 2 once only the
            ' start point has, and 3 once only the end point has; it decides which endpoint later
            ' rectangles test and what a triangle hit does.
            Dim xyst As Object = 1
            Dim n0 As Object, n1 As Object

            ' Each group value n0 from 1 to Kaku4Count is a candidate rectangle, and groups
            ' lacking two qualifying rows are skipped.
            For n0 = 1 To SharedState.Kaku4Count
                ' zz1 counts the qualifying rows of this group seen so far, reaching 2 when the
                ' pair is complete.
                zz1 = 0
                For n1 = 1 To SharedState.LineCount
                    ' A row qualifies when its column 9 equals the group, its column 8 is strictly
                    ' greater than the current element's column 8, and its column 0 is 2, so rows
                    ' with an equal column 8 are left out.
                    If SharedState.CadData(n1, 9) = n0 And SharedState.CadData(n1, 8) > SharedState.CadData(_rowIndex, 8) And SharedState.CadData(n1, 0) = 2 Then
                        If zz1 = 0 Then
                            ' The first qualifying row supplies one x bound from column 1 and both
                            ' y bounds from columns 2 and 4; these values are stored in
                            ' SharedState and stay there after the method returns.
                            SharedState.WCoordX1 = SharedState.CadData(n1, 1)
                            SharedState.WCoordY1 = SharedState.CadData(n1, 2)
                            SharedState.WCoordY2 = SharedState.CadData(n1, 4)
                            zz1 = 1
                        ElseIf zz1 = 1 Then
                            zz1 = 2
                            ' The second row supplies only the other x bound, from its column 3,
                            ' and the scan stops there, so any third row of the group is ignored.
                            SharedState.WCoordX2 = SharedState.CadData(n1, 3)
                            Exit For
                        End If
                    End If
                Next n1
                ' With fewer than two rows the WCoord values would still hold an earlier group's
                ' data, so this skip keeps them from forming a box.
                If zz1 <> 2 Then
                    Continue For
                End If
                ' Sorting lets the range tests below use one form whatever order the rows came in,
                ' e.g. X1 = 50 and X2 = 10 give xxx1 = 10 and xxx2 = 50.
                If SharedState.WCoordX1 < SharedState.WCoordX2 Then
                    xxx1 = SharedState.WCoordX1
                    xxx2 = SharedState.WCoordX2
                Else
                    xxx2 = SharedState.WCoordX1
                    xxx1 = SharedState.WCoordX2
                End If

                ' The y bounds both come from the first row (columns 2 and 4) and are sorted the
                ' same way.
                If SharedState.WCoordY1 < SharedState.WCoordY2 Then
                    yyy1 = SharedState.WCoordY1
                    yyy2 = SharedState.WCoordY2
                Else
                    yyy2 = SharedState.WCoordY1
                    yyy1 = SharedState.WCoordY2
                End If

                ' Every test widens the box by SakuzuGosa on each side and uses strict
                ' comparisons, so with bounds 10..50 and SakuzuGosa 0.5 an x of 50.4 counts as
                ' inside while 50.5 does not.
                If xyst = 1 Then
                    ' Both endpoints inside one rectangle clears the flag at once; otherwise the
                    ' first endpoint found inside sets xyst to 2 or 3 and the loop goes on to
                    ' later groups.
                    If SharedState.CadData(_rowIndex, 0) = 4 And _
                       xxx1 - SharedState.SakuzuGosa < SharedState.CadData(_rowIndex, 1) And SharedState.CadData(_rowIndex, 1) < xxx2 + SharedState.SakuzuGosa And _
                       yyy1 - SharedState.SakuzuGosa < SharedState.CadData(_rowIndex, 2) And SharedState.CadData(_rowIndex, 2) < yyy2 + SharedState.SakuzuGosa And _
                       xxx1 - SharedState.SakuzuGosa < SharedState.CadData(_rowIndex, 3) And SharedState.CadData(_rowIndex, 3) < xxx2 + SharedState.SakuzuGosa And _
                       yyy1 - SharedState.SakuzuGosa < SharedState.CadData(_rowIndex, 4) And SharedState.CadData(_rowIndex, 4) < yyy2 + SharedState.SakuzuGosa Then
                        SharedState.JokaiChk2 = False
                        Exit Sub
                    ElseIf SharedState.CadData(_rowIndex, 0) = 4 And _
                       xxx1 - SharedState.SakuzuGosa < SharedState.CadData(_rowIndex, 1) And SharedState.CadData(_rowIndex, 1) < xxx2 + SharedState.SakuzuGosa And _
                       yyy1 - SharedState.SakuzuGosa < SharedState.CadData(_rowIndex, 2) And SharedState.CadData(_rowIndex, 2) < yyy2 + SharedState.SakuzuGosa Then
                        ' Only the start point is inside, so later rectangles need to test only
                        ' the end point.
                        xyst = 2
                    ElseIf SharedState.CadData(_rowIndex, 0) = 4 And _
                       xxx1 - SharedState.SakuzuGosa < SharedState.CadData(_rowIndex, 3) And SharedState.CadData(_rowIndex, 3) < xxx2 + SharedState.SakuzuGosa And _
                       yyy1 - SharedState.SakuzuGosa < SharedState.CadData(_rowIndex, 4) And SharedState.CadData(_rowIndex, 4) < yyy2 + SharedState.SakuzuGosa Then
                        ' Only the end point is inside, so later rectangles need to test only the
                        ' start point.
                        xyst = 3
                    ElseIf SharedState.CadData(_rowIndex, 0) = 201 And _
                       xxx1 - SharedState.SakuzuGosa < SharedState.CadData(_rowIndex, 26) And SharedState.CadData(_rowIndex, 26) < xxx2 + SharedState.SakuzuGosa And _
                       yyy1 - SharedState.SakuzuGosa < SharedState.CadData(_rowIndex, 27) And SharedState.CadData(_rowIndex, 27) < yyy2 + SharedState.SakuzuGosa And _
                       xxx1 - SharedState.SakuzuGosa < SharedState.CadData(_rowIndex, 28) And SharedState.CadData(_rowIndex, 28) < xxx2 + SharedState.SakuzuGosa And _
                       yyy1 - SharedState.SakuzuGosa < SharedState.CadData(_rowIndex, 29) And SharedState.CadData(_rowIndex, 29) < yyy2 + SharedState.SakuzuGosa Then
                        ' The same three cases for a kind-201 element, read from columns 26 to 29.
                        SharedState.JokaiChk2 = False
                        Exit Sub
                    ElseIf SharedState.CadData(_rowIndex, 0) = 201 And _
                       xxx1 - SharedState.SakuzuGosa < SharedState.CadData(_rowIndex, 26) And SharedState.CadData(_rowIndex, 26) < xxx2 + SharedState.SakuzuGosa And _
                       yyy1 - SharedState.SakuzuGosa < SharedState.CadData(_rowIndex, 27) And SharedState.CadData(_rowIndex, 27) < yyy2 + SharedState.SakuzuGosa Then
                        xyst = 2
                    ElseIf SharedState.CadData(_rowIndex, 0) = 201 And _
                       xxx1 - SharedState.SakuzuGosa < SharedState.CadData(_rowIndex, 28) And SharedState.CadData(_rowIndex, 28) < xxx2 + SharedState.SakuzuGosa And _
                       yyy1 - SharedState.SakuzuGosa < SharedState.CadData(_rowIndex, 29) And SharedState.CadData(_rowIndex, 29) < yyy2 + SharedState.SakuzuGosa Then
                        xyst = 3
                    End If

                ElseIf xyst = 2 Then
                    ' Once the start point is placed, any later rectangle holding the end point
                    ' clears the flag, so the two endpoints may sit in different rectangles.
                    If SharedState.CadData(_rowIndex, 0) = 4 And _
                       xxx1 - SharedState.SakuzuGosa < SharedState.CadData(_rowIndex, 3) And SharedState.CadData(_rowIndex, 3) < xxx2 + SharedState.SakuzuGosa And _
                       yyy1 - SharedState.SakuzuGosa < SharedState.CadData(_rowIndex, 4) And SharedState.CadData(_rowIndex, 4) < yyy2 + SharedState.SakuzuGosa Then
                        SharedState.JokaiChk2 = False
                        Exit Sub
                    ElseIf SharedState.CadData(_rowIndex, 0) = 201 And _
                       xxx1 - SharedState.SakuzuGosa < SharedState.CadData(_rowIndex, 28) And SharedState.CadData(_rowIndex, 28) < xxx2 + SharedState.SakuzuGosa And _
                       yyy1 - SharedState.SakuzuGosa < SharedState.CadData(_rowIndex, 29) And SharedState.CadData(_rowIndex, 29) < yyy2 + SharedState.SakuzuGosa Then
                        SharedState.JokaiChk2 = False
                        Exit Sub
                    End If
                ElseIf xyst = 3 Then
                    ' Mirror of the xyst = 2 case: a later rectangle holding the start point
                    ' completes the pair.
                    If SharedState.CadData(_rowIndex, 0) = 4 And _
                       xxx1 - SharedState.SakuzuGosa < SharedState.CadData(_rowIndex, 1) And SharedState.CadData(_rowIndex, 1) < xxx2 + SharedState.SakuzuGosa And _
                       yyy1 - SharedState.SakuzuGosa < SharedState.CadData(_rowIndex, 2) And SharedState.CadData(_rowIndex, 2) < yyy2 + SharedState.SakuzuGosa Then
                        SharedState.JokaiChk2 = False
                        Exit Sub
                    ElseIf SharedState.CadData(_rowIndex, 0) = 201 And _
                       xxx1 - SharedState.SakuzuGosa < SharedState.CadData(_rowIndex, 26) And SharedState.CadData(_rowIndex, 26) < xxx2 + SharedState.SakuzuGosa And _
                       yyy1 - SharedState.SakuzuGosa < SharedState.CadData(_rowIndex, 27) And SharedState.CadData(_rowIndex, 27) < yyy2 + SharedState.SakuzuGosa Then
                        SharedState.JokaiChk2 = False
                        Exit Sub
                    End If
                End If
            Next n0

            ' kyouyu_ten4 is the cut-off below which the determinant counts as zero, meaning probe
            ' and edge are treated as parallel.
            Dim kyouyu_ten4 As Double
            Dim sou_x As Integer
            Dim sou_y As Integer

            kyouyu_ten4 = 0.000001

            ' The probe's x extent comes from the board width in drawing units. With
            ' main_bord.Width 800 and scaleFactor 2, _scaledWidth is 400; GentenX 0 then gives
            ' sou_x -200 and sou_y 200, and GentenX 0.5 gives -400 and 0. Both values are used as
            ' x coordinates.
            _scaledWidth = CInt(Int(main_bord.Width / SharedState.scaleFactor))
            sou_x = CInt(Int(-_scaledWidth / 2 - _scaledWidth * SharedState.GentenX))
            sou_y = CInt(Int(_scaledWidth / 2 - _scaledWidth * SharedState.GentenX))
            ' Without any lines or triangle groups the method ends here, keeping whatever the
            ' rectangle pass left in the flag.
            If SharedState.LineCount <> 0 And SharedState.Kaku3Count <> 0 Then
                ' The start point already sits in a rectangle, so only the end point still needs a
                ' region and the start-point triangle pass is skipped.
                If xyst = 2 Then
                    GoTo CheckEndPoint
                End If
                ' Start-point pass: each group up to Kaku3Count is a candidate triangle built from
                ' its kind-5 rows whose column 8 exceeds the current element's.
                For n0 = 1 To SharedState.Kaku3Count
                    zz1 = 0
                    For n1 = 1 To SharedState.LineCount
                        If SharedState.CadData(n1, 9) = n0 And SharedState.CadData(n1, 8) > SharedState.CadData(_rowIndex, 8) And SharedState.CadData(n1, 0) = 5 Then
                            zz1 = zz1 + 1
                            If zz1 = 1 Then
                                _pointXs(0) = SharedState.CadData(n1, 1)
                                _pointYs(0) = SharedState.CadData(n1, 2)
                                ' The first vertex is copied into slot 3 as well, so that edge L0
                                ' = 2 reads slot 3 as its far end and closes the triangle back to
                                ' vertex 0.
                                _pointXs(3) = SharedState.CadData(n1, 1)
                                _pointYs(3) = SharedState.CadData(n1, 2)
                            ElseIf zz1 = 2 Then
                                _pointXs(1) = SharedState.CadData(n1, 1)
                                _pointYs(1) = SharedState.CadData(n1, 2)
                            Else
                                ' The test runs once the third vertex is stored; a fourth or later
                                ' qualifying row in the group also lands here and repeats the test
                                ' on the same three vertices.
                                If zz1 = 3 Then
                                    _pointXs(2) = SharedState.CadData(n1, 1)
                                    _pointYs(2) = SharedState.CadData(n1, 2)
                                End If

                                ' The probe is the horizontal line at the start point's y, running
                                ' from x = sou_x to x = sou_y, so b1 and d1 are equal.
                                If SharedState.CadData(_rowIndex, 0) = 4 Then
                                    a1 = sou_x
                                    b1 = SharedState.CadData(_rowIndex, 2)
                                    c1 = sou_y
                                    d1 = SharedState.CadData(_rowIndex, 2)
                                ElseIf SharedState.CadData(_rowIndex, 0) = 201 Then
                                    a1 = sou_x
                                    b1 = SharedState.CadData(_rowIndex, 27)
                                    c1 = sou_y
                                    d1 = SharedState.CadData(_rowIndex, 27)
                                End If
                                ' Because g1 is zero, f1 is zero and the determinant reduces to
                                ' (edge dy) * (probe length); it vanishes when the edge is
                                ' horizontal.
                                e1 = c1 - a1
                                g1 = d1 - b1
                                f1 = -g1
                                h1 = e1
                                ' This constant makes the equation hold at both probe ends, e.g.
                                ' at (a1, b1): f1*a1 + h1*b1 + h1_1 = 0.
                                h1_1 = a1 * d1 - c1 * b1
                                ' i1 counts edge crossings for this triangle only and restarts at
                                ' zero for each triangle.
                                i1 = 0
                                ' L0 walks the three edges 0 to 1, 1 to 2 and 2 to 3, where slot 3
                                ' repeats vertex 0.
                                For L0 As Integer = 0 To 2
                                    i2 = _pointXs(L0)
                                    j2 = _pointYs(L0)
                                    k2 = _pointXs(L0 + 1)
                                    l2 = _pointYs(L0 + 1)
                                    '下で計算のための行列式の係数を置く
                                    e2 = k2 - i2
                                    g2 = l2 - j2
                                    f2 = -g2
                                    h2 = e2
                                    h2_1 = i2 * l2 - k2 * j2
                                    ' Worked example: a probe from -200 to 200 at y = 10 and an
                                    ' edge from (0,0) to (20,20) give f1 = 0, h1 = 400, h1_1 =
                                    ' -4000, f2 = -20, h2 = 20 and h2_1 = 0. The determinant is
                                    ' then 8000 and the crossing below comes out at (10, 10).
                                    kakeru1_p = f1 * h2 - f2 * h1

                                    ' Lying within SakuzuGosa of a vertex, in a square around it,
                                    ' counts as inside before any crossing is computed.
                                    If SharedState.CadData(_rowIndex, 0) = 4 Then
                                        If _pointXs(L0) - SharedState.SakuzuGosa < SharedState.CadData(_rowIndex, 1) And SharedState.CadData(_rowIndex, 1) < _pointXs(L0) + SharedState.SakuzuGosa And _
                                           _pointYs(L0) - SharedState.SakuzuGosa < SharedState.CadData(_rowIndex, 2) And SharedState.CadData(_rowIndex, 2) < _pointYs(L0) + SharedState.SakuzuGosa Then
                                            ' With xyst = 3 the end point already sits in a
                                            ' rectangle, so the start point in this triangle
                                            ' completes the pair.
                                            If xyst = 3 Then
                                                SharedState.JokaiChk2 = False
                                                Exit Sub
                                            End If
                                            ' Otherwise xyst is 1 (xyst 2 jumped ahead earlier),
                                            ' so the start point is now placed and control moves
                                            ' to the end-point pass.
                                            GoTo CheckEndPoint
                                        End If
                                    ElseIf SharedState.CadData(_rowIndex, 0) = 201 Then
                                        If _pointXs(L0) - SharedState.SakuzuGosa < SharedState.CadData(_rowIndex, 26) And SharedState.CadData(_rowIndex, 26) < _pointXs(L0) + SharedState.SakuzuGosa And _
                                           _pointYs(L0) - SharedState.SakuzuGosa < SharedState.CadData(_rowIndex, 27) And SharedState.CadData(_rowIndex, 27) < _pointYs(L0) + SharedState.SakuzuGosa Then
                                            If xyst = 3 Then
                                                SharedState.JokaiChk2 = False
                                                Exit Sub
                                            End If
                                            GoTo CheckEndPoint
                                        End If
                                    End If

                                    ' A near-zero determinant means a horizontal edge. The point
                                    ' then counts as inside when its x lies between the edge's x
                                    ' ends widened by SakuzuGosa and its y is within SakuzuGosa of
                                    ' the edge's y. An edge with equal x ends matches neither
                                    ' branch.
                                    If Math.Abs(kakeru1_p) < kyouyu_ten4 Then
                                        If SharedState.CadData(_rowIndex, 0) = 4 Then
                                            ' Ascending and descending x orders are handled by
                                            ' separate branches so that the widened range test
                                            ' fits both.
                                            If _pointXs(L0) < _pointXs(L0 + 1) And _pointXs(L0) - SharedState.SakuzuGosa < SharedState.CadData(_rowIndex, 1) And SharedState.CadData(_rowIndex, 1) < _pointXs(L0 + 1) + SharedState.SakuzuGosa And _
                                               _pointYs(L0) - SharedState.SakuzuGosa < SharedState.CadData(_rowIndex, 2) And SharedState.CadData(_rowIndex, 2) < _pointYs(L0) + SharedState.SakuzuGosa Then
                                                If xyst = 3 Then
                                                    SharedState.JokaiChk2 = False
                                                    Exit Sub
                                                End If
                                                GoTo CheckEndPoint
                                            ElseIf _pointXs(L0) > _pointXs(L0 + 1) And _pointXs(L0) + SharedState.SakuzuGosa > SharedState.CadData(_rowIndex, 1) And SharedState.CadData(_rowIndex, 1) > _pointXs(L0 + 1) - SharedState.SakuzuGosa And _
                                               _pointYs(L0) - SharedState.SakuzuGosa < SharedState.CadData(_rowIndex, 2) And SharedState.CadData(_rowIndex, 2) < _pointYs(L0) + SharedState.SakuzuGosa Then
                                                If xyst = 3 Then
                                                    SharedState.JokaiChk2 = False
                                                    Exit Sub
                                                End If
                                                GoTo CheckEndPoint
                                            End If
                                        ElseIf SharedState.CadData(_rowIndex, 0) = 201 Then
                                            If _pointXs(L0) < _pointXs(L0 + 1) And _pointXs(L0) - SharedState.SakuzuGosa < SharedState.CadData(_rowIndex, 26) And SharedState.CadData(_rowIndex, 26) < _pointXs(L0 + 1) + SharedState.SakuzuGosa And _
                                               _pointYs(L0) - SharedState.SakuzuGosa < SharedState.CadData(_rowIndex, 27) And SharedState.CadData(_rowIndex, 27) < _pointYs(L0) + SharedState.SakuzuGosa Then
                                                If xyst = 3 Then
                                                    SharedState.JokaiChk2 = False
                                                    Exit Sub
                                                End If
                                                GoTo CheckEndPoint
                                            ElseIf _pointXs(L0) > _pointXs(L0 + 1) And _pointXs(L0) + SharedState.SakuzuGosa > SharedState.CadData(_rowIndex, 26) And SharedState.CadData(_rowIndex, 26) > _pointXs(L0 + 1) - SharedState.SakuzuGosa And _
                                               _pointYs(L0) - SharedState.SakuzuGosa < SharedState.CadData(_rowIndex, 27) And SharedState.CadData(_rowIndex, 27) < _pointYs(L0) + SharedState.SakuzuGosa Then
                                                If xyst = 3 Then
                                                    SharedState.JokaiChk2 = False
                                                    Exit Sub
                                                End If
                                                GoTo CheckEndPoint
                                            End If
                                        End If
                                    Else
                                        ' Cramer's rule gives the crossing, and Fix of value*10
                                        ' divided by 10 cuts it to one decimal toward zero, e.g.
                                        ' 10.37 becomes 10.3 and -10.37 becomes -10.3.
                                        _pointXs(4) = Fix((h1 * h2_1 - h2 * h1_1) / kakeru1_p * 10) / 10
                                        _pointYs(4) = Fix((f2 * h1_1 - f1 * h2_1) / kakeru1_p * 10) / 10
                                        ' The crossing must lie on the edge segment, not just on
                                        ' its line. A vertical edge is checked by y alone and
                                        ' other edges by both their x and y ranges; ascending
                                        ' ranges include their ends while descending ones exclude
                                        ' them.
                                        If _pointXs(L0) = _pointXs(L0 + 1) Then
                                            If _pointYs(L0) <= _pointYs(L0 + 1) And _pointYs(L0) <= _pointYs(4) And _pointYs(4) <= _pointYs(L0 + 1) Then
                                                GoTo AddIntersection1
                                            ElseIf _pointYs(L0) > _pointYs(L0 + 1) And _pointYs(L0) > _pointYs(4) And _pointYs(4) > _pointYs(L0 + 1) Then
                                                GoTo AddIntersection1
                                            End If
                                        ElseIf _pointXs(L0) <= _pointXs(L0 + 1) And _pointXs(L0) <= _pointXs(4) And _pointXs(4) <= _pointXs(L0 + 1) Then
                                            If _pointYs(L0) <= _pointYs(L0 + 1) And _pointYs(L0) <= _pointYs(4) And _pointYs(4) <= _pointYs(L0 + 1) Then
                                                GoTo AddIntersection1
                                            ElseIf _pointYs(L0) > _pointYs(L0 + 1) And _pointYs(L0) > _pointYs(4) And _pointYs(4) > _pointYs(L0 + 1) Then
                                                GoTo AddIntersection1
                                            End If
                                        ElseIf _pointXs(L0) > _pointXs(L0 + 1) And _pointXs(L0) > _pointXs(4) And _pointXs(4) > _pointXs(L0 + 1) Then
                                            If _pointYs(L0) <= _pointYs(L0 + 1) And _pointYs(L0) <= _pointYs(4) And _pointYs(4) <= _pointYs(L0 + 1) Then
                                                GoTo AddIntersection1
                                            ElseIf _pointYs(L0) > _pointYs(L0 + 1) And _pointYs(L0) > _pointYs(4) And _pointYs(4) > _pointYs(L0 + 1) Then
                                                GoTo AddIntersection1
                                            End If
                                        End If
                                        ' A crossing outside the segment moves on to the next edge
                                        ' without counting.
                                        Continue For
AddIntersection1:
                                        ' Only the first two crossings are stored, while i1 keeps
                                        ' counting beyond that.
                                        If i1 < 2 Then
                                            Kouten_x(i1) = _pointXs(4)
                                            Kouten_y(i1) = _pointYs(4)
                                        End If
                                        i1 = i1 + 1

                                        ' With two crossings the probe passes into and out of the
                                        ' triangle, so a point whose x lies between them, widened
                                        ' by SakuzuGosa, is inside; e.g. crossings at x 10 and 30
                                        ' with SakuzuGosa 0.5 accept any x strictly between 9.5
                                        ' and 30.5. The check fires only when the count first
                                        ' reaches two.
                                        If i1 = 2 Then
                                            If SharedState.CadData(_rowIndex, 0) = 4 Then
                                                If Kouten_x(0) <= Kouten_x(1) And Kouten_x(0) - SharedState.SakuzuGosa < SharedState.CadData(_rowIndex, 1) And SharedState.CadData(_rowIndex, 1) < Kouten_x(1) + SharedState.SakuzuGosa Then
                                                    If xyst = 3 Then
                                                        SharedState.JokaiChk2 = False
                                                        Exit Sub
                                                    End If
                                                    GoTo CheckEndPoint
                                                ElseIf Kouten_x(0) > Kouten_x(1) And Kouten_x(0) + SharedState.SakuzuGosa > SharedState.CadData(_rowIndex, 1) And SharedState.CadData(_rowIndex, 1) > Kouten_x(1) - SharedState.SakuzuGosa Then
                                                    If xyst = 3 Then
                                                        SharedState.JokaiChk2 = False
                                                        Exit Sub
                                                    End If
                                                    GoTo CheckEndPoint
                                                End If
                                            ElseIf SharedState.CadData(_rowIndex, 0) = 201 Then
                                                If Kouten_x(0) <= Kouten_x(1) And Kouten_x(0) - SharedState.SakuzuGosa < SharedState.CadData(_rowIndex, 26) And SharedState.CadData(_rowIndex, 26) < Kouten_x(1) + SharedState.SakuzuGosa Then
                                                    If xyst = 3 Then
                                                        SharedState.JokaiChk2 = False
                                                        Exit Sub
                                                    End If
                                                    GoTo CheckEndPoint
                                                ElseIf Kouten_x(0) > Kouten_x(1) And Kouten_x(0) + SharedState.SakuzuGosa > SharedState.CadData(_rowIndex, 26) And SharedState.CadData(_rowIndex, 26) > Kouten_x(1) - SharedState.SakuzuGosa Then
                                                    If xyst = 3 Then
                                                        SharedState.JokaiChk2 = False
                                                        Exit Sub
                                                    End If
                                                    GoTo CheckEndPoint
                                                End If
                                            End If
                                        End If
                                    End If
                                Next L0
                            End If
                        End If
                    Next n1
                Next n0
                ' Finishing the start-point pass without a hit ends the method, so the end point
                ' is never tested against triangles when the start point lies in no region.
                Exit Sub

' End-point pass, entered with the start point in a rectangle (xyst = 2) or in a triangle, so here
' any hit clears the flag outright.
CheckEndPoint:
                ' Triangles are rebuilt from the same rows in the same way as before, because
                ' _pointXs and _pointYs now hold the last triangle of the start-point pass.
                For n0 = 1 To SharedState.Kaku3Count
                    zz1 = 0
                    For n1 = 1 To SharedState.LineCount
                        If SharedState.CadData(n1, 9) = n0 And SharedState.CadData(n1, 8) > SharedState.CadData(_rowIndex, 8) And SharedState.CadData(n1, 0) = 5 Then
                            zz1 = zz1 + 1

                            If zz1 = 1 Then
                                _pointXs(0) = SharedState.CadData(n1, 1)
                                _pointYs(0) = SharedState.CadData(n1, 2)
                                _pointXs(3) = SharedState.CadData(n1, 1)
                                _pointYs(3) = SharedState.CadData(n1, 2)
                            ElseIf zz1 = 2 Then
                                _pointXs(1) = SharedState.CadData(n1, 1)
                                _pointYs(1) = SharedState.CadData(n1, 2)
                            Else
                                If zz1 = 3 Then
                                    _pointXs(2) = SharedState.CadData(n1, 1)
                                    _pointYs(2) = SharedState.CadData(n1, 2)
                                End If

                                ' The probe now runs along the end point's y, taken from column 4
                                ' for kind 4 and from column 29 for kind 201.
                                If SharedState.CadData(_rowIndex, 0) = 4 Then
                                    a1 = sou_x
                                    b1 = SharedState.CadData(_rowIndex, 4)
                                    c1 = sou_y
                                    d1 = SharedState.CadData(_rowIndex, 4)
                                ElseIf SharedState.CadData(_rowIndex, 0) = 201 Then
                                    a1 = sou_x
                                    b1 = SharedState.CadData(_rowIndex, 29)
                                    c1 = sou_y
                                    d1 = SharedState.CadData(_rowIndex, 29)
                                End If
                                e1 = c1 - a1
                                g1 = d1 - b1
                                f1 = -g1
                                h1 = e1
                                h1_1 = a1 * d1 - c1 * b1
                                ' The crossing count restarts for each triangle, as in the
                                ' start-point pass.
                                i1 = 0
                                For L0 As Integer = 0 To 2
                                    i2 = _pointXs(L0)
                                    j2 = _pointYs(L0)
                                    k2 = _pointXs(L0 + 1)
                                    l2 = _pointYs(L0 + 1)
                                    '下で計算のための行列式の係数を置く
                                    e2 = k2 - i2
                                    g2 = l2 - j2
                                    f2 = -g2
                                    h2 = e2
                                    h2_1 = i2 * l2 - k2 * j2
                                    kakeru1_p = f1 * h2 - f2 * h1

                                    ' An end point within SakuzuGosa of a vertex completes the
                                    ' pair directly.
                                    If SharedState.CadData(_rowIndex, 0) = 4 Then
                                        If _pointXs(L0) - SharedState.SakuzuGosa < SharedState.CadData(_rowIndex, 3) And SharedState.CadData(_rowIndex, 3) < _pointXs(L0) + SharedState.SakuzuGosa And _
                                           _pointYs(L0) - SharedState.SakuzuGosa < SharedState.CadData(_rowIndex, 4) And SharedState.CadData(_rowIndex, 4) < _pointYs(L0) + SharedState.SakuzuGosa Then
                                            SharedState.JokaiChk2 = False
                                            Exit Sub
                                        End If
                                    ElseIf SharedState.CadData(_rowIndex, 0) = 201 Then
                                        If _pointXs(L0) - SharedState.SakuzuGosa < SharedState.CadData(_rowIndex, 28) And SharedState.CadData(_rowIndex, 28) < _pointXs(L0) + SharedState.SakuzuGosa And _
                                           _pointYs(L0) - SharedState.SakuzuGosa < SharedState.CadData(_rowIndex, 29) And SharedState.CadData(_rowIndex, 29) < _pointYs(L0) + SharedState.SakuzuGosa Then
                                            SharedState.JokaiChk2 = False
                                            Exit Sub
                                        End If
                                    End If

                                    ' Same horizontal-edge rule as in the start-point pass,
                                    ' applied to the end point's x from column 3 or 28.
                                    If Math.Abs(kakeru1_p) < kyouyu_ten4 Then
                                        If SharedState.CadData(_rowIndex, 0) = 4 Then
                                            If _pointXs(L0) < _pointXs(L0 + 1) And _pointXs(L0) - SharedState.SakuzuGosa < SharedState.CadData(_rowIndex, 3) And SharedState.CadData(_rowIndex, 3) < _pointXs(L0 + 1) + SharedState.SakuzuGosa And _
                                               _pointYs(L0) - SharedState.SakuzuGosa < SharedState.CadData(_rowIndex, 4) And SharedState.CadData(_rowIndex, 4) < _pointYs(L0) + SharedState.SakuzuGosa Then
                                                SharedState.JokaiChk2 = False
                                                Exit Sub
                                            ElseIf _pointXs(L0) > _pointXs(L0 + 1) And _pointXs(L0) + SharedState.SakuzuGosa > SharedState.CadData(_rowIndex, 3) And SharedState.CadData(_rowIndex, 3) > _pointXs(L0 + 1) - SharedState.SakuzuGosa And _
                                               _pointYs(L0) - SharedState.SakuzuGosa < SharedState.CadData(_rowIndex, 4) And SharedState.CadData(_rowIndex, 4) < _pointYs(L0) + SharedState.SakuzuGosa Then
                                                SharedState.JokaiChk2 = False
                                                Exit Sub
                                            End If
                                        ElseIf SharedState.CadData(_rowIndex, 0) = 201 Then
                                            If _pointXs(L0) < _pointXs(L0 + 1) And _pointXs(L0) - SharedState.SakuzuGosa < SharedState.CadData(_rowIndex, 28) And SharedState.CadData(_rowIndex, 28) < _pointXs(L0 + 1) + SharedState.SakuzuGosa And _
                                               _pointYs(L0) - SharedState.SakuzuGosa < SharedState.CadData(_rowIndex, 29) And SharedState.CadData(_rowIndex, 29) < _pointYs(L0) + SharedState.SakuzuGosa Then
                                                SharedState.JokaiChk2 = False
                                                Exit Sub
                                            ElseIf _pointXs(L0) > _pointXs(L0 + 1) And _pointXs(L0) + SharedState.SakuzuGosa > SharedState.CadData(_rowIndex, 28) And SharedState.CadData(_rowIndex, 28) > _pointXs(L0 + 1) - SharedState.SakuzuGosa And _
                                               _pointYs(L0) - SharedState.SakuzuGosa < SharedState.CadData(_rowIndex, 29) And SharedState.CadData(_rowIndex, 29) < _pointYs(L0) + SharedState.SakuzuGosa Then
                                                SharedState.JokaiChk2 = False
                                                Exit Sub
                                            End If
                                        End If

                                    Else
                                        ' Same crossing and segment tests as above, now for the
                                        ' probe through the end point.
                                        _pointXs(4) = Fix((h1 * h2_1 - h2 * h1_1) / kakeru1_p * 10) / 10
                                        _pointYs(4) = Fix((f2 * h1_1 - f1 * h2_1) / kakeru1_p * 10) / 10
                                        If _pointXs(L0) = _pointXs(L0 + 1) Then
                                            If _pointYs(L0) <= _pointYs(L0 + 1) And _pointYs(L0) <= _pointYs(4) And _pointYs(4) <= _pointYs(L0 + 1) Then
                                                GoTo AddIntersection2
                                            ElseIf _pointYs(L0) > _pointYs(L0 + 1) And _pointYs(L0) > _pointYs(4) And _pointYs(4) > _pointYs(L0 + 1) Then
                                                GoTo AddIntersection2
                                            End If
                                        ElseIf _pointXs(L0) <= _pointXs(L0 + 1) And _pointXs(L0) <= _pointXs(4) And _pointXs(4) <= _pointXs(L0 + 1) Then
                                            If _pointYs(L0) <= _pointYs(L0 + 1) And _pointYs(L0) <= _pointYs(4) And _pointYs(4) <= _pointYs(L0 + 1) Then
                                                GoTo AddIntersection2
                                            ElseIf _pointYs(L0) > _pointYs(L0 + 1) And _pointYs(L0) > _pointYs(4) And _pointYs(4) > _pointYs(L0 + 1) Then
                                                GoTo AddIntersection2
                                            End If
                                        ElseIf _pointXs(L0) > _pointXs(L0 + 1) And _pointXs(L0) > _pointXs(4) And _pointXs(4) > _pointXs(L0 + 1) Then
                                            If _pointYs(L0) <= _pointYs(L0 + 1) And _pointYs(L0) <= _pointYs(4) And _pointYs(4) <= _pointYs(L0 + 1) Then
                                                GoTo AddIntersection2
                                            ElseIf _pointYs(L0) > _pointYs(L0 + 1) And _pointYs(L0) > _pointYs(4) And _pointYs(4) > _pointYs(L0 + 1) Then
                                                GoTo AddIntersection2
                                            End If
                                        End If
                                        Continue For
AddIntersection2:
                                        If i1 < 2 Then
                                            Kouten_x(i1) = _pointXs(4)
                                            Kouten_y(i1) = _pointYs(4)
                                        End If
                                        i1 = i1 + 1

                                        ' Two crossings bracketing the end point's x place it
                                        ' inside this triangle, completing the pair.
                                        If i1 = 2 Then
                                            If SharedState.CadData(_rowIndex, 0) = 4 Then
                                                If Kouten_x(0) <= Kouten_x(1) And Kouten_x(0) - SharedState.SakuzuGosa < SharedState.CadData(_rowIndex, 3) And SharedState.CadData(_rowIndex, 3) < Kouten_x(1) + SharedState.SakuzuGosa Then
                                                    SharedState.JokaiChk2 = False
                                                    Exit Sub
                                                ElseIf Kouten_x(0) > Kouten_x(1) And Kouten_x(0) + SharedState.SakuzuGosa > SharedState.CadData(_rowIndex, 3) And SharedState.CadData(_rowIndex, 3) > Kouten_x(1) - SharedState.SakuzuGosa Then
                                                    SharedState.JokaiChk2 = False
                                                    Exit Sub
                                                End If
                                            ElseIf SharedState.CadData(_rowIndex, 0) = 201 Then
                                                If Kouten_x(0) <= Kouten_x(1) And Kouten_x(0) - SharedState.SakuzuGosa < SharedState.CadData(_rowIndex, 28) And SharedState.CadData(_rowIndex, 28) < Kouten_x(1) + SharedState.SakuzuGosa Then
                                                    SharedState.JokaiChk2 = False
                                                    Exit Sub
                                                ElseIf Kouten_x(0) > Kouten_x(1) And Kouten_x(0) + SharedState.SakuzuGosa > SharedState.CadData(_rowIndex, 28) And SharedState.CadData(_rowIndex, 28) > Kouten_x(1) - SharedState.SakuzuGosa Then
                                                    SharedState.JokaiChk2 = False
                                                    Exit Sub
                                                End If
                                            End If
                                        End If
                                    End If
                                Next L0
                            End If
                        End If
                    Next n1
                Next n0
            End If
        End Sub
    End Class
End Namespace
