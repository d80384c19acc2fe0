' Finds crossing points between pairs of line segments in one of three shared segment tables and
' appends them to a shared candidate list. Kaisu picks the table (DxfData1, DxfData2 or DxfData3)
' and its row count; each row holds one segment's two endpoints in columns 1–4 as x, y, x, y. For
' each unordered pair the code builds both line equations, solves them by Cramer's rule, cuts the
' result to one decimal place, and keeps it only if it lies strictly inside both segments'
' coordinate ranges. Kept points go into _candidatePoints after whatever entries _candidateCount
' already counts, so callers must reset that counter themselves.
Imports StructuralCalc.SharedState

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds points to _candidatePoints and _candidateCount and reads only from the table; does
    ''' nothing when Kaisu is not 1, 2 or 3.
    ''' </summary>
    Private Sub CollectIntersections()

        Dim maxx1, maxx2, maxy1, maxy2 As Double
        Dim minx1, minx2, miny1, miny2 As Double

        maxx1 = 0.0
        maxx2 = 0.0
        maxy1 = 0.0
        maxy2 = 0.0
        minx1 = 0.0
        minx2 = 0.0
        miny1 = 0.0
        miny2 = 0.0

        ' hin is compared to this absolute value, not one scaled by segment length, so very short
        ' segments also count as parallel: two perpendicular segments 0.0005 long give hin =
        ' 2.5e-7 and are skipped.
        Dim ankey As Double

        '2003.09.16 変更
        ankey = 0.000001

        If Kaisu = 1 Then
            ' Fewer than two rows leaves no pair to test; rows are read from index 1, and column 0
            ' is never used here.
            If DxfData1count = 0 Or DxfData1count = 1 Then
                Exit Sub
            Else
                Dim si As Integer
                Dim sj As Integer

                ' Despite the max/min names, columns 1–2 and 3–4 are just the two endpoints in
                ' stored order; the range checks below accept either direction.
                For si = 1 To DxfData1count - 1
                    maxx1 = DxfData1(si, 1)
                    maxy1 = DxfData1(si, 2)
                    minx1 = DxfData1(si, 3)
                    miny1 = DxfData1(si, 4)

                    Dim a1 As Double
                    Dim b1 As Double
                    Dim c1 As Double
                    Dim d1 As Double
                    Dim e1 As Double

                    ' Direction vector of the first segment, from the point in columns 1–2 to the
                    ' point in columns 3–4.
                    a1 = minx1 - maxx1
                    b1 = miny1 - maxy1

                    c1 = -b1
                    d1 = a1
                    ' With c1 = y1 - y2 and d1 = x2 - x1, this e1 makes c1*x + d1*y + e1 = 0 hold
                    ' at both endpoints, e.g. (0,0)-(10,10) gives -10x + 10y + 0 = 0.
                    e1 = maxx1 * miny1 - minx1 * maxy1

                    ' si + sj runs from si + 1 to the last row, so each unordered pair is tested
                    ' once; with three rows the pairs are (1,2), (1,3), (2,3).
                    For sj = 1 To DxfData1count - si
                        maxx2 = DxfData1(si + sj, 1)
                        maxy2 = DxfData1(si + sj, 2)
                        minx2 = DxfData1(si + sj, 3)
                        miny2 = DxfData1(si + sj, 4)

                        Dim a2 As Double
                        Dim b2 As Double
                        Dim c2 As Double
                        Dim d2 As Double
                        Dim e2 As Double

                        a2 = minx2 - maxx2
                        b2 = miny2 - maxy2

                        c2 = -b2
                        d2 = a2
                        e2 = maxx2 * miny2 - minx2 * maxy2

                        Dim hin As Double
                        Dim hin_x As Double
                        Dim hin_y As Double

                        ' Determinant of the two-line system, the cross product of the direction
                        ' vectors; it is zero for parallel or collinear segments, so overlapping
                        ' collinear segments yield no point.
                        hin = c1 * d2 - c2 * d1

                        '2003.09.16 変更
                        '2003.09.17 変更
                        If Math.Abs(hin) < ankey Then
                            '平行の場合はパス
                        Else
                            ' Cramer's rule on c*x + d*y = -e, then Fix cuts toward zero to one
                            ' decimal (3.47 becomes 3.4, -3.47 becomes -3.4). Example:
                            ' (0,0)-(10,10) and (0,10)-(10,0) give hin = -200, x = -1000 / -200 =
                            ' 5, y = 5.
                            hin_x = Fix((d1 * e2 - d2 * e1) / hin * 10) / 10
                            hin_y = Fix((c2 * e1 - c1 * e2) / hin * 10) / 10

                            ' The truncated point must lie strictly between the endpoints, so a
                            ' crossing exactly at an endpoint is dropped; a vertical segment
                            ' (equal x) has no x test, and its y test below decides.
                            If DxfData1(si, 1) < DxfData1(si, 3) Then
                                If hin_x <= DxfData1(si, 1) Or DxfData1(si, 3) <= hin_x Then
                                    GoTo tigai1
                                End If
                            ElseIf DxfData1(si, 1) > DxfData1(si, 3) Then
                                If hin_x <= DxfData1(si, 3) Or DxfData1(si, 1) <= hin_x Then
                                    GoTo tigai1
                                End If
                            End If

                            ' Same open-interval test on y; a horizontal segment skips it.
                            If DxfData1(si, 2) < DxfData1(si, 4) Then
                                If hin_y <= DxfData1(si, 2) Or DxfData1(si, 4) <= hin_y Then
                                    GoTo tigai1
                                End If
                            ElseIf DxfData1(si, 2) > DxfData1(si, 4) Then
                                If hin_y <= DxfData1(si, 4) Or DxfData1(si, 2) <= hin_y Then
                                    GoTo tigai1
                                End If
                            End If

                            ' The same two tests on the second segment; the point must pass all
                            ' four to be kept.
                            If DxfData1(si + sj, 1) < DxfData1(si + sj, 3) Then
                                If hin_x <= DxfData1(si + sj, 1) Or DxfData1(si + sj, 3) <= hin_x Then
                                    GoTo tigai1
                                End If
                            ElseIf DxfData1(si + sj, 1) > DxfData1(si + sj, 3) Then
                                If hin_x <= DxfData1(si + sj, 3) Or DxfData1(si + sj, 1) <= hin_x Then
                                    GoTo tigai1
                                End If
                            End If

                            ' Example: (0,0)-(10,0) and (5,0)-(5,10) meet at (5,0), which fails
                            ' here because hin_y <= 0, so T-junctions at a segment end are not
                            ' collected.
                            If DxfData1(si + sj, 2) < DxfData1(si + sj, 4) Then
                                If hin_y <= DxfData1(si + sj, 2) Or DxfData1(si + sj, 4) <= hin_y Then
                                    GoTo tigai1
                                End If
                            ElseIf DxfData1(si + sj, 2) > DxfData1(si + sj, 4) Then
                                If hin_y <= DxfData1(si + sj, 4) Or DxfData1(si + sj, 2) <= hin_y Then
                                    GoTo tigai1
                                End If
                            End If

                            ' The counter is raised before the cap test, so once a 4001st point is
                            ' found the method stops with _candidateCount at 4001 and that point
                            ' not stored.
                            _candidateCount = _candidateCount + 1
                            If _candidateCount > 4000 Then
                                Exit Sub
                            End If
                            ' Column 0 holds x and column 1 holds y; no check removes points that
                            ' several pairs share, so such a point is added once per pair.
                            _candidatePoints(_candidateCount, 0) = hin_x
                            _candidatePoints(_candidateCount, 1) = hin_y
' The label sits inside the Else block, so each GoTo above skips only the store and goes on to the
' next pair.
tigai1:
                        End If
                    Next

                Next
            End If
        ElseIf Kaisu = 2 Then
            ' Same steps as the first branch, applied to DxfData2 with its own row count.
            If DxfData2count = 0 Or DxfData2count = 1 Then
                Exit Sub
            Else
                Dim si As Integer
                Dim sj As Integer

                ' Pairs are formed only within DxfData2; segments from the other tables are never
                ' tested against these.
                For si = 1 To DxfData2count - 1
                    maxx1 = DxfData2(si, 1)
                    maxy1 = DxfData2(si, 2)
                    minx1 = DxfData2(si, 3)
                    miny1 = DxfData2(si, 4)

                    Dim a1 As Double
                    Dim b1 As Double
                    Dim c1 As Double
                    Dim d1 As Double
                    Dim e1 As Double

                    a1 = minx1 - maxx1
                    b1 = miny1 - maxy1

                    c1 = -b1
                    d1 = a1
                    e1 = maxx1 * miny1 - minx1 * maxy1

                    For sj = 1 To DxfData2count - si
                        maxx2 = DxfData2(si + sj, 1)
                        maxy2 = DxfData2(si + sj, 2)
                        minx2 = DxfData2(si + sj, 3)
                        miny2 = DxfData2(si + sj, 4)

                        Dim a2 As Double
                        Dim b2 As Double
                        Dim c2 As Double
                        Dim d2 As Double
                        Dim e2 As Double

                        a2 = minx2 - maxx2
                        b2 = miny2 - maxy2

                        c2 = -b2
                        d2 = a2
                        e2 = maxx2 * miny2 - minx2 * maxy2

                        Dim hin As Double
                        Dim hin_x As Double
                        Dim hin_y As Double

                        ' Zero for parallel segments, as in the first branch; the ankey threshold
                        ' is shared.
                        hin = c1 * d2 - c2 * d1

                        '2003.09.16 変更
                        '2003.09.17 変更
                        If Math.Abs(hin) < ankey Then
                            '平行の場合はパス
                        Else
                            ' Same one-decimal truncation toward zero, so results match those the
                            ' first branch gives for the same geometry.
                            hin_x = Fix((d1 * e2 - d2 * e1) / hin * 10) / 10
                            hin_y = Fix((c2 * e1 - c1 * e2) / hin * 10) / 10

                            ' Open-interval checks against DxfData2's own endpoints; equal
                            ' coordinates skip the test on that axis.
                            If DxfData2(si, 1) < DxfData2(si, 3) Then
                                If hin_x <= DxfData2(si, 1) Or DxfData2(si, 3) <= hin_x Then
                                    GoTo tigai2
                                End If
                            ElseIf DxfData2(si, 1) > DxfData2(si, 3) Then
                                If hin_x <= DxfData2(si, 3) Or DxfData2(si, 1) <= hin_x Then
                                    GoTo tigai2
                                End If
                            End If

                            If DxfData2(si, 2) < DxfData2(si, 4) Then
                                If hin_y <= DxfData2(si, 2) Or DxfData2(si, 4) <= hin_y Then
                                    GoTo tigai2
                                End If
                            ElseIf DxfData2(si, 2) > DxfData2(si, 4) Then
                                If hin_y <= DxfData2(si, 4) Or DxfData2(si, 2) <= hin_y Then
                                    GoTo tigai2
                                End If
                            End If

                            If DxfData2(si + sj, 1) < DxfData2(si + sj, 3) Then
                                If hin_x <= DxfData2(si + sj, 1) Or DxfData2(si + sj, 3) <= hin_x Then
                                    GoTo tigai2
                                End If
                            ElseIf DxfData2(si + sj, 1) > DxfData2(si + sj, 3) Then
                                If hin_x <= DxfData2(si + sj, 3) Or DxfData2(si + sj, 1) <= hin_x Then
                                    GoTo tigai2
                                End If
                            End If

                            If DxfData2(si + sj, 2) < DxfData2(si + sj, 4) Then
                                If hin_y <= DxfData2(si + sj, 2) Or DxfData2(si + sj, 4) <= hin_y Then
                                    GoTo tigai2
                                End If
                            ElseIf DxfData2(si + sj, 2) > DxfData2(si + sj, 4) Then
                                If hin_y <= DxfData2(si + sj, 4) Or DxfData2(si + sj, 2) <= hin_y Then
                                    GoTo tigai2
                                End If
                            End If

                            ' Shares the same 4000 cap and counter with the other branches, since
                            ' all write to the one candidate list.
                            _candidateCount = _candidateCount + 1
                            If _candidateCount > 4000 Then
                                Exit Sub
                            End If
                            _candidatePoints(_candidateCount, 0) = hin_x
                            _candidatePoints(_candidateCount, 1) = hin_y
' Jump target for rejected points in this branch only.
tigai2:
                        End If
                    Next
                Next

            End If
        ElseIf Kaisu = 3 Then
            ' Same steps again, for DxfData3 and its row count.
            If DxfData3count = 0 Or DxfData3count = 1 Then
                Exit Sub
            Else
                Dim si As Integer
                Dim sj As Integer

                ' Outer row stops one short of the end so the inner loop always has a later row to
                ' pair with.
                For si = 1 To DxfData3count - 1

                    maxx1 = DxfData3(si, 1)
                    maxy1 = DxfData3(si, 2)
                    minx1 = DxfData3(si, 3)
                    miny1 = DxfData3(si, 4)

                    Dim a1 As Double
                    Dim b1 As Double
                    Dim c1 As Double
                    Dim d1 As Double
                    Dim e1 As Double

                    ' Same line coefficients as before: c = y1 - y2, d = x2 - x1, e = x1*y2 -
                    ' x2*y1.
                    a1 = minx1 - maxx1
                    b1 = miny1 - maxy1
                    c1 = -b1
                    d1 = a1
                    e1 = maxx1 * miny1 - minx1 * maxy1

                    For sj = 1 To DxfData3count - si
                        maxx2 = DxfData3(si + sj, 1)
                        maxy2 = DxfData3(si + sj, 2)
                        minx2 = DxfData3(si + sj, 3)
                        miny2 = DxfData3(si + sj, 4)

                        Dim a2 As Double
                        Dim b2 As Double
                        Dim c2 As Double
                        Dim d2 As Double
                        Dim e2 As Double

                        a2 = minx2 - maxx2
                        b2 = miny2 - maxy2
                        c2 = -b2
                        d2 = a2
                        e2 = maxx2 * miny2 - minx2 * maxy2

                        Dim hin As Double
                        Dim hin_x As Double
                        Dim hin_y As Double

                        ' A value below ankey falls into the empty branch, and no point is
                        ' produced for this pair.
                        hin = c1 * d2 - c2 * d1

                        '2003.09.16 変更
                        '2003.09.17 変更

                        If Math.Abs(hin) < ankey Then
                            '平行の場合はパス
                        Else

                            ' Truncation happens before the range tests, so those tests compare
                            ' the cut value with raw endpoints; a crossing at 5.07 against an
                            ' endpoint at 5.05 becomes 5.0 and is rejected.
                            hin_x = Fix((d1 * e2 - d2 * e1) / hin * 10) / 10
                            hin_y = Fix((c2 * e1 - c1 * e2) / hin * 10) / 10

                            ' First segment's x range; rows with equal x values skip this check.
                            If DxfData3(si, 1) < DxfData3(si, 3) Then
                                If hin_x <= DxfData3(si, 1) Or DxfData3(si, 3) <= hin_x Then
                                    GoTo tigai3
                                End If
                            ElseIf DxfData3(si, 1) > DxfData3(si, 3) Then
                                If hin_x <= DxfData3(si, 3) Or DxfData3(si, 1) <= hin_x Then
                                    GoTo tigai3
                                End If
                            End If

                            If DxfData3(si, 2) < DxfData3(si, 4) Then
                                If hin_y <= DxfData3(si, 2) Or DxfData3(si, 4) <= hin_y Then
                                    GoTo tigai3
                                End If
                            ElseIf DxfData3(si, 2) > DxfData3(si, 4) Then
                                If hin_y <= DxfData3(si, 4) Or DxfData3(si, 2) <= hin_y Then
                                    GoTo tigai3
                                End If
                            End If

                            ' Second segment's x range, then its y range below.
                            If DxfData3(si + sj, 1) < DxfData3(si + sj, 3) Then
                                If hin_x <= DxfData3(si + sj, 1) Or DxfData3(si + sj, 3) <= hin_x Then
                                    GoTo tigai3
                                End If
                            ElseIf DxfData3(si + sj, 1) > DxfData3(si + sj, 3) Then
                                If hin_x <= DxfData3(si + sj, 3) Or DxfData3(si + sj, 1) <= hin_x Then
                                    GoTo tigai3
                                End If
                            End If

                            If DxfData3(si + sj, 2) < DxfData3(si + sj, 4) Then
                                If hin_y <= DxfData3(si + sj, 2) Or DxfData3(si + sj, 4) <= hin_y Then
                                    GoTo tigai3
                                End If
                            ElseIf DxfData3(si + sj, 2) > DxfData3(si + sj, 4) Then
                                If hin_y <= DxfData3(si + sj, 4) Or DxfData3(si + sj, 2) <= hin_y Then
                                    GoTo tigai3
                                End If
                            End If

                            ' Reaching the cap ends the whole method, not just this branch's
                            ' loops.
                            _candidateCount = _candidateCount + 1
                            If _candidateCount > 4000 Then
                                Exit Sub
                            End If
                            _candidatePoints(_candidateCount, 0) = hin_x
                            _candidatePoints(_candidateCount, 1) = hin_y
' Rejected pairs in this branch land here and go on to the next sj.
tigai3:
                        End If
                    Next
                Next

            End If

        End If
    End Sub

End Class
End Namespace
