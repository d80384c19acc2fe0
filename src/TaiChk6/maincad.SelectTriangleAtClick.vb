' Hit-tests the triangles on the current floor against a click and, on a hit, records, lifts out
' or draws that triangle. For each triangle number it gathers three vertex rows from
' SharedState.CadData into _pointXs/_pointYs. It then intersects each edge with a horizontal scan
' line at y = BaseOffset and checks whether ClickX falls strictly between the two crossings. The
' first triangle that passes ends the search, and SharedState.WorkStyle decides whether its number
' is recorded, its rows are moved to SavedCadData, and how it is drawn. _pendingLineCount carries
' the outcome to the tail, where SharedState.SentakuZumiChk becomes True on a hit and False
' otherwise.
Imports StructuralCalc

Namespace TaiChk6
    Partial Public Class maincad
        Inherits Form

        '３角形選択
        Private Sub SelectTriangleAtClick()

            ' xx and yy hold the two points where the triangle's edges cross the scan line,
            ' indexed by j.
            Dim aaa, xx(1), yy(1) As Double
            Dim a1, b1, c1, d1 As Double
            Dim x1, y1, x2, y2 As Double
            Dim e1, f1, g1, h1, i1, j1 As Double
            Dim sx1, sx2, sy1, sy2 As Double
            Dim min_chk As Double
            Dim i, j, k, kk, n, nn, mm As Integer
            Dim sentakuNo As Object
            Dim Polygon1() As Point

            sx1 = 0
            sy1 = 0
            sx2 = 0
            sy2 = 0
            x1 = 0
            y1 = 0
            x2 = 0
            y2 = 0

            ' aaa below works out to 200000 times an edge's rise, so this threshold only skips
            ' edges that are horizontal, which cannot cross the horizontal scan line at a single
            ' point.
            min_chk = 1.0E-06
            ReDim Polygon1(2)

            ' Polygon1 gets far negative coordinates here; the WorkStyle 1 branch rebuilds it from
            ' the triangle's vertices before drawing.
            Polygon1(0) = New System.Drawing.Point(-3000, -3000)
            Polygon1(1) = New System.Drawing.Point(-1000, -3000)
            Polygon1(2) = New System.Drawing.Point(-2500, -500)

            '3角形指定

            sx1 = 0
            sx2 = 0
            sy1 = 0
            sy2 = 0

            ' With no lines or no triangles the loops are skipped and control falls straight to
            ' the miss handling.
            If SharedState.LineCount > 0 And SharedState.Kaku3Count > 0 Then

                ' Triangles are tried in number order, and the first one the click falls inside
                ' wins, so overlapping triangles resolve to the lowest number.
                For nn = 1 To SharedState.Kaku3Count
                    mm = 0
                    For i = 1 To SharedState.LineCount
                        ' A row is a vertex of triangle nn when column 9 holds nn, column 8 the
                        ' current floor Kaisu and column 0 the type 5; vertices are taken in
                        ' CadData row order. While WorkSentakuSyile is nonzero nothing matches, so
                        ' every call ends as a miss.
                        If SharedState.WorkSentakuSyile = 0 And Val(SharedState.CadData(i, 9)) = nn And Val(SharedState.CadData(i, 8)) = SharedState.Kaisu And Val(SharedState.CadData(i, 0)) = 5 Then

                            mm = mm + 1

                            ' The first vertex is stored twice, at index 0 and 3, so edge k runs
                            ' from index k to k+1 for k = 0..2 and the last edge closes back to
                            ' the first vertex.
                            If mm = 1 Then
                                _pointXs(0) = Val(SharedState.CadData(i, 1))
                                _pointYs(0) = Val(SharedState.CadData(i, 2))
                                _pointXs(3) = Val(SharedState.CadData(i, 1))
                                _pointYs(3) = Val(SharedState.CadData(i, 2))
                            ElseIf mm = 2 Then
                                _pointXs(1) = Val(SharedState.CadData(i, 1))
                                _pointYs(1) = Val(SharedState.CadData(i, 2))
                            Else
                                If mm = 3 Then
                                    _pointXs(2) = Val(SharedState.CadData(i, 1))
                                    _pointYs(2) = Val(SharedState.CadData(i, 2))
                                End If

                                ' These room fields come from the triangle's third row and are
                                ' written before the hit test, so after a miss they still hold the
                                ' last triangle examined.
                                SharedState.Situmei = SharedState.CadData(i, 5)
                                SharedState.SitumeiHyoji = SharedState.CadData(i, 14)
                                SharedState.FloorAttribute = SharedState.CadData(i, 15)
                                SharedState.Situmei2 = SharedState.CadData(i, 5)

                                ' The scan line is the horizontal segment y = BaseOffset from x =
                                ' -100000 to 100000, expressed in the same two-point form as each
                                ' edge.
                                sx1 = -100000
                                sy1 = BaseOffset
                                sx2 = 100000
                                sy2 = BaseOffset

                                ' For this line a1 = c1 = 200000, b1 = d1 = 0 and f1 = -200000 ×
                                ' BaseOffset.
                                a1 = sx2 - sx1
                                d1 = sy2 - sy1
                                b1 = -d1
                                c1 = a1
                                f1 = sx1 * sy2 - sx2 * sy1

                                j = 0

                                For k = 0 To 2
                                    x1 = _pointXs(k)
                                    y1 = _pointYs(k)

                                    x2 = _pointXs(k + 1)
                                    y2 = _pointYs(k + 1)

                                    ' Edge coefficients: g1 = -(y2 - y1), i1 = x2 - x1, and j1 =
                                    ' x1·y2 - x2·y1, the cross term used by Cramer's rule below.
                                    e1 = (x2 - x1)
                                    h1 = (y2 - y1)
                                    g1 = -h1
                                    i1 = e1

                                    j1 = x1 * y2 - x2 * y1

                                    ' aaa is the 2×2 determinant, here 200000 × (y2 - y1); near
                                    ' zero means a horizontal edge, which is passed over without
                                    ' recording a crossing.
                                    aaa = b1 * i1 - g1 * c1
                                    If Math.Abs(aaa) < min_chk Then

                                    Else

                                        ' Cramer's rule, truncated toward zero to one decimal
                                        ' (12.37 becomes 12.3). X reduces to (x1·y2 - x2·y1 + (x2
                                        ' - x1)·BaseOffset)/(y2 - y1) and Y to BaseOffset; edge
                                        ' (10,0)→(0,10) with BaseOffset 5 gives X = (100 - 50)/10
                                        ' = 5.
                                        _pointXs(4) = Fix(((c1 * j1 - i1 * f1) / (aaa) * 10)) / 10

                                        _pointYs(4) = Fix(((g1 * f1 - b1 * j1) / (aaa) * 10)) / 10

                                        ' The crossing counts only if it lies on the edge segment
                                        ' itself. A vertical edge is checked on Y alone, others on
                                        ' both X and Y; ascending spans include their endpoints,
                                        ' descending spans exclude them, and any failure moves on
                                        ' to the next edge.
                                        If _pointXs(k) = _pointXs(k + 1) Then

                                            If (_pointYs(k) <= _pointYs(k + 1) And _pointYs(k) <= _pointYs(4) And _pointYs(4) <= _pointYs(k + 1)) Then

                                            ElseIf (_pointYs(k) > _pointYs(k + 1) And _pointYs(k) > _pointYs(4) And _pointYs(4) > _pointYs(k + 1)) Then

                                            Else

                                                GoTo next_loop1

                                            End If
                                        ElseIf (_pointXs(k) <= _pointXs(k + 1) And _pointXs(k) <= _pointXs(4) And _pointXs(4) <= _pointXs(k + 1)) Then

                                            If (_pointYs(k) <= _pointYs(k + 1) And _pointYs(k) <= _pointYs(4) And _pointYs(4) <= _pointYs(k + 1)) Then

                                            ElseIf (_pointYs(k) > _pointYs(k + 1) And _pointYs(k) > _pointYs(4) And _pointYs(4) > _pointYs(k + 1)) Then

                                            Else

                                                GoTo next_loop1

                                            End If
                                        ElseIf (_pointXs(k) > _pointXs(k + 1) And _pointXs(k) > _pointXs(4) And _pointXs(4) > _pointXs(k + 1)) Then

                                            If (_pointYs(k) <= _pointYs(k + 1) And _pointYs(k) <= _pointYs(4) And _pointYs(4) <= _pointYs(k + 1)) Then

                                            ElseIf (_pointYs(k) > _pointYs(k + 1) And _pointYs(k) > _pointYs(4) And _pointYs(4) > _pointYs(k + 1)) Then

                                            Else

                                                GoTo next_loop1

                                            End If
                                        Else

                                            ' X lies outside the edge's span, so no crossing is
                                            ' recorded for this edge.
                                            GoTo next_loop1

                                        End If

                                        ' The second recorded crossing completes the triangle's
                                        ' chord along the scan line.
                                        xx(j) = _pointXs(4)
                                        yy(j) = _pointYs(4)
                                        j = j + 1

                                        If j = 2 Then

                                            ' A hit needs ClickX strictly between the two crossing
                                            ' X values, in either order. Triangle
                                            ' (0,0),(10,0),(0,10) with BaseOffset 5 crosses at 5
                                            ' and 0, so ClickX = 3 hits while 0 or 7 misses.
                                            If xx(0) <= xx(1) And xx(0) < ClickX And ClickX < xx(1) Then

                                            ElseIf xx(0) > xx(1) And xx(0) > ClickX And ClickX > xx(1) Then

                                            Else

                                                ' A miss abandons this triangle's remaining rows and
                                                ' moves on to the next triangle number.
                                                GoTo next_loop

                                            End If

                                            '採用した線の番号保存
                                            If SharedState.WorkStyle = 6 Or SharedState.WorkStyle = 110 Then
                                                ' In WorkStyle 6 and 110 the hit is only recorded as
                                                ' SentakuKaku3Count; triangle 1 stays 1 when any
                                                ' type 5 or 51 row of triangle 1 exists on this
                                                ' floor, otherwise it becomes Kaku3Count.
                                                SharedState.SentakuKaku3Count = nn

                                                If SharedState.SentakuKaku3Count = 1 Then
                                                    mm = 0
                                                    For n = 1 To SharedState.LineCount
                                                        If Val(SharedState.CadData(n, 9)) = 1 And Val(SharedState.CadData(n, 8)) = SharedState.Kaisu And (Val(SharedState.CadData(n, 0)) = 5 Or Val(SharedState.CadData(n, 0)) = 51) Then
                                                            mm = 1
                                                        End If
                                                    Next

                                                    If mm = 1 Then
                                                        SharedState.SentakuKaku3Count = 1
                                                    Else
                                                        SharedState.SentakuKaku3Count = SharedState.Kaku3Count
                                                    End If
                                                End If

                                            Else
                                                ' The other styles apply the same mapping of
                                                ' triangle 1 to pick which triangle's rows are moved
                                                ' out.
                                                sentakuNo = nn
                                                Select Case sentakuNo
                                                    Case 1

                                                        mm = 0
                                                        For n = 1 To SharedState.LineCount
                                                            If Val(SharedState.CadData(n, 9)) = 1 And Val(SharedState.CadData(n, 8)) = SharedState.Kaisu And (Val(SharedState.CadData(n, 0)) = 5 Or Val(SharedState.CadData(n, 0)) = 51) Then
                                                                mm = 1
                                                            End If
                                                        Next

                                                        If mm = 1 Then
                                                            sentakuNo = 1
                                                        Else
                                                            sentakuNo = SharedState.Kaku3Count
                                                        End If

                                                End Select

                                                ' Each type 5 or 51 row of that triangle on this
                                                ' floor is copied across all 80 columns into
                                                ' SavedCadData rows 1, 2, ... and zeroed in CadData,
                                                ' so its type becomes 0 and later scans no longer
                                                ' match it.
                                                mm = 0
                                                For n = 1 To SharedState.LineCount
                                                    If Val(SharedState.CadData(n, 9)) = sentakuNo And Val(SharedState.CadData(n, 8)) = SharedState.Kaisu And (Val(SharedState.CadData(n, 0)) = 5 Or Val(SharedState.CadData(n, 0)) = 51) Then
                                                        mm = mm + 1
                                                        For kk = 0 To 79
                                                            SavedCadData(mm, kk) = SharedState.CadData(n, kk)
                                                            SharedState.CadData(n, kk) = 0
                                                        Next
                                                    End If
                                                Next
                                            End If
                                            ' WorkStyle 1 outlines the triangle in white on
                                            ' _graphics, with coordinates floored by Int (12.7
                                            ' becomes 12, -0.5 becomes -1).
                                            If SharedState.WorkStyle = 1 Then

                                                ReDim Polygon1(2)

                                                Polygon1(0) = New System.Drawing.Point(Int(Val(_pointXs(0))), Int(Val(_pointYs(0))))
                                                Polygon1(1) = New System.Drawing.Point(Int(Val(_pointXs(1))), Int(Val(_pointYs(1))))
                                                Polygon1(2) = New System.Drawing.Point(Int(Val(_pointXs(2))), Int(Val(_pointYs(2))))

                                                _graphics.DrawPolygon(Pens.White, Polygon1)
                                            ElseIf SharedState.WorkStyle = 4 Or SharedState.WorkStyle = 5 Or SharedState.WorkStyle = 6 Or SharedState.WorkStyle = 110 Then
                                                PointXs(0) = _pointXs(0)
                                                PointYs(0) = _pointYs(0)

                                                PointXs(1) = _pointXs(1)
                                                PointYs(1) = _pointYs(1)

                                                PointXs(2) = _pointXs(2)
                                                PointYs(2) = _pointYs(2)

                                                PointXs(3) = _pointXs(3)
                                                PointYs(3) = _pointYs(3)

                                                SharedState.WCoordX1 = _pointXs(0)
                                                SharedState.WCoordY1 = _pointYs(0)
                                                SharedState.WCoordX2 = _pointXs(1)
                                                SharedState.WCoordY2 = _pointYs(1)

                                                Call DrawRoomTriangle()
                                            End If

                                            ' Setting 3 and jumping to setto1 bypasses the reset
                                            ' below, so the hit reaches SentakuZumiChk.
                                            _pendingLineCount = 3
                                            GoTo setto1
                                        End If

                                    End If

' After all three edges with fewer than two crossings, the row scan for this triangle simply
' continues.
next_loop1:
                                Next
                            End If
                        End If
                    Next
next_loop:
                Next
            End If
            ' Miss path. The selection number and pending count are cleared, and SentakuZumiChk
            ' is set to False below.
            SharedState.SentakuKaku3Count = 0

            ' Also reached when the guard skipped the loops or WorkSentakuSyile was nonzero.
            _pendingLineCount = 0


setto1:

            ' _pendingLineCount is 3 only on the hit path, so it alone decides SentakuZumiChk.
            If _pendingLineCount = 3 Then
                SharedState.SentakuZumiChk = True
            Else
                SharedState.SentakuZumiChk = False
            End If

        End Sub
    End Class
End Namespace
