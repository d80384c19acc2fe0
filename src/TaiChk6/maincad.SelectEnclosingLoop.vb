' Finds which closed outline on the current floor contains a point. It casts a horizontal ray from
' (ClickX, BaseOffset) to X 100000 and counts how many outline edges the ray crosses; an odd count
' means inside. Each group's vertices are gathered into _pointXs/_pointYs and closed by repeating
' the first vertex, and slot 30 of the same arrays holds each computed crossing. Mode 11 reads
' CadData, stores the hit in _hitIndex and then counts the CadData lines lying inside that same
' outline; mode 12 reads MensekiData and only records the hit group. A separate check ends the
' application once an hour has passed since _startTime.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits Form

    ''' <summary>
    ''' Origin of the test ray: ClickX is its X and BaseOffset is its Y. Both are Object, so they
    ''' are converted to Double when copied into m7, m8 and m10.
    ''' </summary>
    Private ClickX As Object
    Private BaseOffset As Object

#Region "スコアカウント処理"
    ''' <summary>
    ''' Uses the same ray-crossing routine three times: once per outline group in each mode, and
    ''' once per line endpoint in mode 11. The crossing point is found by solving two line equations
    ''' with Cramer's rule.
    ''' </summary>
    Private Sub SelectEnclosingLoop()
        Dim a, b, c, d, e, f, g, h, i, j, k As Double
        Dim i1, s1, cnt1 As Integer
        Dim hidari, migi As Integer

        Dim tx3, ty3, tx4, ty4 As Double
        Dim m7, m8, m9, m10 As Double

        '許容誤差
        Dim er_kyo As Double
        Dim count As Integer
        Dim cy As Integer

        m7 = 0
        m8 = 0
        m9 = 0
        m10 = 0


        tx3 = 0
        ty3 = 0
        tx4 = 0
        ty4 = 0
        ' Threshold on the determinant h below which the ray and an edge count as parallel.
        er_kyo = 0.000001
        hidari = 0
        migi = 0

        ' Board width in model units. Example: Width 800 with scaleFactor 2 gives 400; with
        ' GentenX 0.25, hidari = Int(-200 - 100) = -300 and migi = Int(200 - 100) = 100.
        _scaledWidth = Int(main_bord.Width / SharedState.scaleFactor)

        hidari = Int((-_scaledWidth / 2) - (_scaledWidth * SharedState.GentenX))
        migi = Int((_scaledWidth / 2) - (_scaledWidth * SharedState.GentenX))

        Dim yc As Integer

        Dim j2 As Integer
        m7 = 0
        m9 = 0
        m8 = 0
        m10 = 0
        If SharedState.WorkSentakuSyile = 11 Then

            ' Both counts must be positive; otherwise nothing is tested and _hitIndex is left as
            ' it was.
            If SharedState.LineCount > 0 And SharedState.YukaGoseiCount > 0 Then
                For cy = 1 To SharedState.YukaGoseiCount

                    ' Count restarts for each group, so the arrays only ever hold one outline at a
                    ' time.
                    count = 0
                    For i1 = 1 To SharedState.LineCount

                        ' Only rows with column 0 = 13, column 9 equal to the current group and
                        ' column 8 equal to Kaisu are vertices of this outline, taken in row
                        ' order.
                        If SharedState.CadData(i1, 9) = cy And SharedState.CadData(i1, 8) = SharedState.Kaisu And SharedState.CadData(i1, 0) = 13 Then

                            _pointXs(count) = Val(SharedState.CadData(i1, 1))
                            _pointYs(count) = Val(SharedState.CadData(i1, 2))
                            ' Keeps the CadData row index of the group's last vertex, not the
                            ' group number; this becomes _hitIndex in mode 11.
                            yc = i1
                            count = count + 1

                        End If
                    Next i1

                    '追加
                    _pointXs(count) = _pointXs(0)
                    ' Repeating vertex 0 at index count closes the outline, so edge count-1 runs
                    ' back to the start. A group with no rows gives count 0, the edge loop runs
                    ' zero times and s1 stays 0 (outside). The vertices and the closing copy must
                    ' stay below index 30, which is overwritten by each crossing.
                    _pointYs(count) = _pointYs(0)


                    ' The ray runs from (ClickX, BaseOffset) horizontally to X 100000, so
                    ' crossings at X 100000 or beyond are never counted.
                    m7 = ClickX

                    m8 = BaseOffset
                    m9 = 100000
                    m10 = BaseOffset

                    a = m9 - m7 ' X2-X1
                    c = m10 - m8 ' Y2-Y1

                    b = -c
                    d = a
                    ' The ray's line is b*x + d*y + f = 0; because the ray is horizontal, c is 0
                    ' and b is 0.
                    f = m7 * m10 - m9 * m8

                    s1 = 0
                    For j2 = 0 To count - 1

                        tx3 = _pointXs(j2)
                        ty3 = _pointYs(j2)
                        tx4 = _pointXs(j2 + 1)
                        ty4 = _pointYs(j2 + 1)

                        g = tx4 - tx3 ' X4-X3
                        i = ty4 - ty3 ' Y4-Y3
                        e = -i
                        j = g
                        ' The edge's line is e*x + j*y + k = 0, built from the edge endpoints in
                        ' the same way as the ray's line.
                        k = tx3 * ty4 - tx4 * ty3
                        ' h is the determinant of the two line equations; with b = 0 it reduces to
                        ' (edge dy) * (ray length), so it is zero for horizontal edges.
                        h = b * j - e * d

                        ' Skipping parallel pairs avoids division by zero, so horizontal edges
                        ' never add a crossing.
                        If Math.Abs(h) < er_kyo Then Continue For

                        ' Crossing coordinates truncated toward zero to one decimal: 10.37 becomes
                        ' Fix(103.7)/10 = 10.3, and -2.56 becomes -2.5.
                        _pointXs(30) = Fix((d * k - j * f) / h * 10) / 10
                        _pointYs(30) = Fix((e * f - b * k) / h * 10) / 10

                        ' A vertical edge has a fixed X, so only its Y range is checked. Ascending
                        ' edges accept both ends; descending edges reject both ends, so a crossing
                        ' exactly at a shared vertex is counted on the ascending side only.
                        If _pointXs(j2) = _pointXs(j2 + 1) Then

                            If (_pointYs(j2) <= _pointYs(j2 + 1) And _pointYs(j2) <= _pointYs(30) And _pointYs(30) <= _pointYs(j2 + 1)) Then

                            ElseIf (_pointYs(j2) > _pointYs(j2 + 1) And _pointYs(j2) > _pointYs(30) And _pointYs(30) > _pointYs(j2 + 1)) Then

                            Else
                                Continue For

                            End If


                        ElseIf (_pointXs(j2) <= _pointXs(j2 + 1) And _pointXs(j2) <= _pointXs(30) And _pointXs(30) <= _pointXs(j2 + 1)) Then


                            ' The crossing passed the X range test; it must also lie within the
                            ' edge's Y range, using the same inclusive/strict split.
                            If (_pointYs(j2) <= _pointYs(j2 + 1) And _pointYs(j2) <= _pointYs(30) And _pointYs(30) <= _pointYs(j2 + 1)) Then

                            ElseIf (_pointYs(j2) > _pointYs(j2 + 1) And _pointYs(j2) > _pointYs(30) And _pointYs(30) > _pointYs(j2 + 1)) Then

                            Else
                                Continue For

                            End If
                        ElseIf (_pointXs(j2) > _pointXs(j2 + 1) And _pointXs(j2) > _pointXs(30) And _pointXs(30) > _pointXs(j2 + 1)) Then


                            ' Same Y range test for edges running right to left, whose X range
                            ' test above is strict.
                            If (_pointYs(j2) <= _pointYs(j2 + 1) And _pointYs(j2) <= _pointYs(30) And _pointYs(30) <= _pointYs(j2 + 1)) Then

                            ElseIf (_pointYs(j2) > _pointYs(j2 + 1) And _pointYs(j2) > _pointYs(30) And _pointYs(30) > _pointYs(j2 + 1)) Then

                            Else
                                Continue For

                            End If
                        Else
                            Continue For

                        End If

                        ' Square (0,0)-(10,0)-(10,10)-(0,10) with the ray from (5,5): both
                        ' horizontal edges are skipped, the right edge crosses at X 10 > 5
                        ' (counted), and the left edge crosses at X 0 (not counted). So s1 = 1,
                        ' meaning inside.
                        If _pointXs(30) > m7 And _pointXs(30) < m9 Then

                            s1 = s1 + 1

                        End If

                    Next
                    ' Only odd counts from 1 to 19 mean inside; 21 or more crossings are treated
                    ' as outside. The first group that matches wins.
                    If s1 = 1 Or s1 = 3 Or s1 = 5 Or s1 = 7 Or s1 = 9 Or s1 = 11 Or s1 = 13 Or s1 = 15 Or s1 = 17 Or s1 = 19 Then
                        _hitIndex = yc
                        ' Leaves the group loop while _pointXs, _pointYs and count still hold the
                        ' hit outline; CountHits depends on them.
                        GoTo CountHits

                    End If
                Next cy
                ' Reached only when no group contains the point, so HiutiSeinoMCount keeps its old
                ' value.
                Exit Sub
CountHits:
                ' Counts CadData rows with column 0 = 12 on the current floor whose start and end
                ' points both fall inside the hit outline.
                SharedState.HiutiSeinoMCount = 0
                For i1 = 1 To SharedState.LineCount
                    If SharedState.CadData(i1, 8) = SharedState.Kaisu _
                        And SharedState.CadData(i1, 0) = 12 Then
                        ' Pass 0 tests the start point (columns 1, 2) and pass 1 tests the end
                        ' point (columns 3, 4), each with its own horizontal ray.
                        For cnt1 = 0 To 1

                            If cnt1 = 0 Then
                                m7 = Val(SharedState.CadData(i1, 1))
                                m8 = Val(SharedState.CadData(i1, 2))
                                m9 = 100000
                                m10 = Val(SharedState.CadData(i1, 2))
                            Else
                                m7 = Val(SharedState.CadData(i1, 3))
                                m8 = Val(SharedState.CadData(i1, 4))
                                m9 = 100000
                                m10 = Val(SharedState.CadData(i1, 4))
                            End If

                            a = m9 - m7
                            c = m10 - m8

                            b = -c
                            d = a
                            f = m7 * m10 - m9 * m8

                            s1 = 0
                            ' Same crossing test as above, run against the stored hit outline.
                            For j2 = 0 To count - 1

                                tx3 = _pointXs(j2)
                                ty3 = _pointYs(j2)
                                tx4 = _pointXs(j2 + 1)
                                ty4 = _pointYs(j2 + 1)

                                g = tx4 - tx3 ' X4-X3
                                i = ty4 - ty3 ' Y4-Y3
                                e = -i
                                j = g
                                k = tx3 * ty4 - tx4 * ty3
                                h = b * j - e * d

                                If Math.Abs(h) < er_kyo Then Continue For

                                _pointXs(30) = Fix((d * k - j * f) / h * 10) / 10
                                _pointYs(30) = Fix((e * f - b * k) / h * 10) / 10
                                If _pointXs(j2) = _pointXs(j2 + 1) Then

                                    If (_pointYs(j2) <= _pointYs(j2 + 1) And _pointYs(j2) <= _pointYs(30) And _pointYs(30) <= _pointYs(j2 + 1)) Then

                                    ElseIf (_pointYs(j2) > _pointYs(j2 + 1) And _pointYs(j2) > _pointYs(30) And _pointYs(30) > _pointYs(j2 + 1)) Then

                                    Else
                                        Continue For

                                    End If


                                ElseIf (_pointXs(j2) <= _pointXs(j2 + 1) And _pointXs(j2) <= _pointXs(30) And _pointXs(30) <= _pointXs(j2 + 1)) Then


                                    If (_pointYs(j2) <= _pointYs(j2 + 1) And _pointYs(j2) <= _pointYs(30) And _pointYs(30) <= _pointYs(j2 + 1)) Then

                                    ElseIf (_pointYs(j2) > _pointYs(j2 + 1) And _pointYs(j2) > _pointYs(30) And _pointYs(30) > _pointYs(j2 + 1)) Then

                                    Else
                                        Continue For

                                    End If
                                ElseIf (_pointXs(j2) > _pointXs(j2 + 1) And _pointXs(j2) > _pointXs(30) And _pointXs(30) > _pointXs(j2 + 1)) Then


                                    If (_pointYs(j2) <= _pointYs(j2 + 1) And _pointYs(j2) <= _pointYs(30) And _pointYs(30) <= _pointYs(j2 + 1)) Then

                                    ElseIf (_pointYs(j2) > _pointYs(j2 + 1) And _pointYs(j2) > _pointYs(30) And _pointYs(30) > _pointYs(j2 + 1)) Then

                                    Else
                                        Continue For
                                    End If
                                Else
                                    Continue For

                                End If

                                If _pointXs(30) > m7 And _pointXs(30) < m9 Then

                                    s1 = s1 + 1

                                End If

                            Next
                            ' If the start point is outside, the end point is not tested; the even
                            ' s1 left behind also makes the check below fail.
                            If Not (s1 = 1 Or s1 = 3 Or s1 = 5 Or s1 = 7 Or s1 = 9 Or s1 = 11 Or s1 = 13 Or s1 = 15 Or s1 = 17 Or s1 = 19) Then
                                Exit For
                            End If

                        Next
                        ' Once both passes have run, s1 is the end point's result, and the start
                        ' point has already passed; so only lines with both ends inside are
                        ' counted.
                        If s1 = 1 Or s1 = 3 Or s1 = 5 Or s1 = 7 Or s1 = 9 Or s1 = 11 Or s1 = 13 Or s1 = 15 Or s1 = 17 Or s1 = 19 Then
                            SharedState.HiutiSeinoMCount = SharedState.HiutiSeinoMCount + 1

                        End If

                    End If
                Next i1
            End If
        ElseIf SharedState.WorkSentakuSyile = 12 Then

            ' MensekiData is 0-based, and its group number sits in column 8 and its floor in
            ' column 0, unlike CadData.
            If SharedState.MensekiCount > 0 And SharedState.KobetuMensekiCount > 0 Then
                For cy = 1 To SharedState.KobetuMensekiCount

                    count = 0
                    For i1 = 0 To SharedState.MensekiCount - 1

                        If SharedState.MensekiData(i1, 8) = cy And SharedState.MensekiData(i1, 0) = SharedState.Kaisu Then

                            _pointXs(count) = Val(SharedState.MensekiData(i1, 1))
                            _pointYs(count) = Val(SharedState.MensekiData(i1, 2))
                            yc = cy
                            count = count + 1

                        End If
                    Next i1
                    ' Closes the outline in the same way as mode 11, with the same limit on vertex
                    ' count and the same empty-group result.
                    _pointXs(count) = _pointXs(0)
                    _pointYs(count) = _pointYs(0)


                    m7 = ClickX

                    m8 = BaseOffset
                    m9 = 100000
                    m10 = BaseOffset

                    a = m9 - m7 ' X2-X1
                    c = m10 - m8 ' Y2-Y1

                    b = -c
                    d = a
                    f = m7 * m10 - m9 * m8

                    s1 = 0
                    For j2 = 0 To count - 1

                        tx3 = _pointXs(j2)
                        ty3 = _pointYs(j2)
                        tx4 = _pointXs(j2 + 1)
                        ty4 = _pointYs(j2 + 1)

                        g = tx4 - tx3 ' X4-X3
                        i = ty4 - ty3 ' Y4-Y3
                        e = -i
                        j = g
                        k = tx3 * ty4 - tx4 * ty3
                        h = b * j - e * d

                        If Math.Abs(h) < er_kyo Then Continue For

                        _pointXs(30) = Fix((d * k - j * f) / h * 10) / 10
                        _pointYs(30) = Fix((e * f - b * k) / h * 10) / 10

                        If _pointXs(j2) = _pointXs(j2 + 1) Then

                            If (_pointYs(j2) <= _pointYs(j2 + 1) And _pointYs(j2) <= _pointYs(30) And _pointYs(30) <= _pointYs(j2 + 1)) Then

                            ElseIf (_pointYs(j2) > _pointYs(j2 + 1) And _pointYs(j2) > _pointYs(30) And _pointYs(30) > _pointYs(j2 + 1)) Then

                            Else
                                Continue For

                            End If


                        ElseIf (_pointXs(j2) <= _pointXs(j2 + 1) And _pointXs(j2) <= _pointXs(30) And _pointXs(30) <= _pointXs(j2 + 1)) Then


                            If (_pointYs(j2) <= _pointYs(j2 + 1) And _pointYs(j2) <= _pointYs(30) And _pointYs(30) <= _pointYs(j2 + 1)) Then

                            ElseIf (_pointYs(j2) > _pointYs(j2 + 1) And _pointYs(j2) > _pointYs(30) And _pointYs(30) > _pointYs(j2 + 1)) Then

                            Else
                                Continue For

                            End If
                        ElseIf (_pointXs(j2) > _pointXs(j2 + 1) And _pointXs(j2) > _pointXs(30) And _pointXs(30) > _pointXs(j2 + 1)) Then


                            If (_pointYs(j2) <= _pointYs(j2 + 1) And _pointYs(j2) <= _pointYs(30) And _pointYs(30) <= _pointYs(j2 + 1)) Then

                            ElseIf (_pointYs(j2) > _pointYs(j2 + 1) And _pointYs(j2) > _pointYs(30) And _pointYs(30) > _pointYs(j2 + 1)) Then

                            Else
                                Continue For

                            End If
                        Else
                            Continue For

                        End If

                        If _pointXs(30) > m7 And _pointXs(30) < m9 Then

                            s1 = s1 + 1

                        End If

                    Next
                    If s1 = 1 Or s1 = 3 Or s1 = 5 Or s1 = 7 Or s1 = 9 Or s1 = 11 Or s1 = 13 Or s1 = 15 Or s1 = 17 Or s1 = 19 Then

                        ' Mode 12 records the group number itself, not a row index, and stops at
                        ' the first group that contains the point.
                        _hitIndex = cy
                        Exit For

                    End If

                Next cy
            End If

        End If

    End Sub


    ''' <summary>
    ''' Allows one hour from _startTime. After that it shows the error box, sets 接続稼働Chk and
    ''' requests application exit; before that it does nothing.
    ''' </summary>
    Private Sub CheckTrialExpired()
        Dim FY As DateTime = _startTime.AddHours(1)
        Dim PY As DateTime = DateTime.Now
        ' The comparison is strict, so a call at exactly one hour still passes.
        If PY > FY Then
            MessageBox.Show(Messages.omr(), Messages.njm(), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            SharedState.接続稼働Chk = True
            Application.Exit()
        End If
    End Sub

#End Region


End Class
End Namespace
