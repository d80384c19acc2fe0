' Finds pairs of rows in SharedState.CadData that describe the same or overlapping line segments,
' and clears the later row of each pair. Two rows are compared only when column 0 is 4 in both and
' their columns 8 and 12 agree. Column 12 then selects a test for horizontal (1), vertical (2) or
' sloped (3 and 4) segments, all using a tolerance of cz coordinate units. A matched row has its
' 80 columns zeroed, and one of three counters records it according to its column 8 value. The
' shared array is changed in place, so LineCount stays the same and cleared rows remain as zeroed
' gaps.
Namespace TaiChk6
Partial Public Class maincad
    Inherits Form

    ''' <summary>
    ''' Each row is read as a segment whose ends are (column 1, column 2) and (column 3, column 4);
    ''' rows are used from index 1, and row 0 is never compared.
    ''' </summary>
    Private Sub RemoveOverlappingEntities()
        Dim i As Integer
        Dim j As Integer
        ' sjx and sjy hold the dy/dx slopes of rows i and j in the sloped cases, and they are
        ' compared with each other using a 0.1 tolerance.
        Dim sjx As Object
        Dim sjy As Object
        ' ilo/ihi and jlo/jhi hold the column (1 or 3) of the smaller-x and larger-x end of rows i
        ' and j, so that column plus one is the matching y.
        Dim ilo, ihi, jlo, jhi As Integer
        ' Tolerance in coordinate units used by every position test below; widening a range by cz
        ' accepts ends up to 1 unit outside it, while shrinking it requires ends at least 1 unit
        ' inside.
        Dim cz As Integer = 1

        ' The three counters start at zero on each call, so afterwards they count only the rows
        ' this call cleared.
        _cursorX = 0
        _cursorY = 0
        _gridX = 0
        ' With fewer than two rows there is no pair to compare, and the counters still end at
        ' zero.
        If SharedState.LineCount < 2 Then Exit Sub
        ' Row i runs from the last row down and is compared with every earlier row j, so of a
        ' matching pair the higher-indexed row is cleared and the lower one is kept. Because later
        ' i values are smaller, a row that has already been cleared never serves as j.
        For i = SharedState.LineCount To 2 Step -1
            j = i - 1
            Do Until j < 1
                ' Only rows with 4 in column 0 are candidates, and both rows must share column 8
                ' and column 12; the value in column 12 picks the test that follows.
                If (SharedState.CadData(i, 0) = 4 And SharedState.CadData(j, 0) = 4) And SharedState.CadData(i, 8) = SharedState.CadData(j, 8) AndAlso SharedState.CadData(i, 12) = SharedState.CadData(j, 12) Then
                    ' Direction 1: the rows count as lying on one horizontal line when i's y in
                    ' column 2 is within cz of j's, so 50.5 against 50 passes and 51.5 fails.
                    If (SharedState.CadData(i, 12) = 1) And (SharedState.CadData(i, 2) >= SharedState.CadData(j, 2) - cz) And (SharedState.CadData(i, 2) <= SharedState.CadData(j, 2) + cz) Then
                        ' i lies within j's x-range widened by cz. With j from x 0 to 100 and i
                        ' from 10 to 40, all four checks pass and i is cleared. The range is empty
                        ' when j's column 1 exceeds its column 3.
                        If (SharedState.CadData(i, 1) >= SharedState.CadData(j, 1) - cz) And (SharedState.CadData(i, 1) <= SharedState.CadData(j, 3) + cz) And (SharedState.CadData(i, 3) >= SharedState.CadData(j, 1) - cz) And (SharedState.CadData(i, 3) <= SharedState.CadData(j, 3) + cz) Then GoTo NEXT_LINE
                        ' Same test with the roles swapped, so j lies within i, but i is still the
                        ' row that gets cleared.
                        If (SharedState.CadData(j, 1) >= SharedState.CadData(i, 1) - cz) And (SharedState.CadData(j, 1) <= SharedState.CadData(i, 3) + cz) And (SharedState.CadData(j, 3) >= SharedState.CadData(i, 1) - cz) And (SharedState.CadData(j, 3) <= SharedState.CadData(i, 3) + cz) Then GoTo NEXT_LINE
                        ' Partial overlap: i's column 1 end lies at least cz inside j's range. For
                        ' example, i from 90 to 150 against j from 0 to 100 fails both containment
                        ' tests but clears i here.
                        If (SharedState.CadData(i, 1) >= SharedState.CadData(j, 1) + cz) And (SharedState.CadData(i, 1) <= SharedState.CadData(j, 3) - cz) Then GoTo NEXT_LINE
                        ' Same partial-overlap test for i's column 3 end.
                        If (SharedState.CadData(i, 3) >= SharedState.CadData(j, 1) + cz) And (SharedState.CadData(i, 3) <= SharedState.CadData(j, 3) - cz) Then GoTo NEXT_LINE
                    ElseIf (SharedState.CadData(i, 12) = 2) And (SharedState.CadData(i, 1) >= SharedState.CadData(j, 1) - cz) And (SharedState.CadData(i, 1) <= SharedState.CadData(j, 1) + cz) Then
                        ' Direction 2 has already required x in column 1 to agree within cz, and
                        ' it repeats the four direction-1 tests on y using columns 2 and 4.
                        If (SharedState.CadData(i, 2) >= SharedState.CadData(j, 2) - cz) And (SharedState.CadData(i, 2) <= SharedState.CadData(j, 4) + cz) And (SharedState.CadData(i, 4) >= SharedState.CadData(j, 2) - cz) And (SharedState.CadData(i, 4) <= SharedState.CadData(j, 4) + cz) Then GoTo NEXT_LINE
                        If (SharedState.CadData(j, 2) >= SharedState.CadData(i, 2) - cz) And (SharedState.CadData(j, 2) <= SharedState.CadData(i, 4) + cz) And (SharedState.CadData(j, 4) >= SharedState.CadData(i, 2) - cz) And (SharedState.CadData(j, 4) <= SharedState.CadData(i, 4) + cz) Then GoTo NEXT_LINE
                        If (SharedState.CadData(i, 2) >= SharedState.CadData(j, 2) + cz) And (SharedState.CadData(i, 2) <= SharedState.CadData(j, 4) - cz) Then GoTo NEXT_LINE
                        If (SharedState.CadData(i, 4) >= SharedState.CadData(j, 2) + cz) And (SharedState.CadData(i, 4) <= SharedState.CadData(j, 4) - cz) Then GoTo NEXT_LINE
                    ElseIf SharedState.CadData(i, 12) = 3 Then
                        sjx = 0 : sjy = 0
                        ' Direction 3 lines are sloped, and sjx and sjy hold dy/dx for i and j. ilo
                        ' and jlo pick the column (1 or 3) holding the smaller x of each line.
                        ilo = If(SharedState.CadData(i, 1) < SharedState.CadData(i, 3), 1, 3) : ihi = 4 - ilo
                        jlo = If(SharedState.CadData(j, 1) < SharedState.CadData(j, 3), 1, 3) : jhi = 4 - jlo
                        ' Columns 1,2 and 3,4 are x,y pairs, so ilo + 1 is the y of i's smaller-x
                        ' end, and ihi = 4 - ilo maps 1 to 3 and 3 to 1. Here sjx is i's slope and
                        ' sjy is j's.
                        sjx = (SharedState.CadData(i, 4) - SharedState.CadData(i, 2)) / (SharedState.CadData(i, 3) - SharedState.CadData(i, 1))
                        sjy = (SharedState.CadData(j, 4) - SharedState.CadData(j, 2)) / (SharedState.CadData(j, 3) - SharedState.CadData(j, 1))
                        ' The slopes count as parallel when they are within 0.1 of each other; for
                        ' example 0.50 and 0.58 pass, while 0.50 and 0.65 fail.
                        If (sjx >= sjy - 0.1 And sjx <= sjy + 0.1) Or (sjx <= sjy - 0.1 And sjx >= sjy + 0.1) Then
                            ' Both of i's x ends lie at least cz inside j's x-range.
                            If ((SharedState.CadData(i, ilo) >= SharedState.CadData(j, jlo) + cz) And (SharedState.CadData(i, ilo) <= SharedState.CadData(j, jhi) - cz)) And ((SharedState.CadData(i, ihi) >= SharedState.CadData(j, jlo) + cz) And (SharedState.CadData(i, ihi) <= SharedState.CadData(j, jhi) - cz)) Then
                                ' Each of i's ends must also lie within cz of j's line, extended
                                ' from j's smaller-x end as y = (x - xj) * sjy + yj. With j from
                                ' (0,0) to (100,50) and i from (20,10) to (60,30), the expected y
                                ' values are 10 and 30, so i is cleared.
                                If (SharedState.CadData(i, ilo + 1) >= ((SharedState.CadData(i, ilo) - SharedState.CadData(j, jlo)) * sjy) + SharedState.CadData(j, jlo + 1) - cz And SharedState.CadData(i, ilo + 1) <= ((SharedState.CadData(i, ilo) - SharedState.CadData(j, jlo)) * sjy) + SharedState.CadData(j, jlo + 1) + cz) And (SharedState.CadData(i, ihi + 1) >= ((SharedState.CadData(i, ihi) - SharedState.CadData(j, jlo)) * sjy) + SharedState.CadData(j, jlo + 1) - cz And SharedState.CadData(i, ihi + 1) <= ((SharedState.CadData(i, ihi) - SharedState.CadData(j, jlo)) * sjy) + SharedState.CadData(j, jlo + 1) + cz) Then GoTo NEXT_LINE
                            End If
                            ' Here j lies inside i; j's ends are measured from i's smaller-x end
                            ' but still use j's slope sjy.
                            If ((SharedState.CadData(j, jlo) >= SharedState.CadData(i, ilo) + cz) And (SharedState.CadData(j, jlo) <= SharedState.CadData(i, ihi) - cz)) And ((SharedState.CadData(j, jhi) >= SharedState.CadData(i, ilo) + cz) And (SharedState.CadData(j, jhi) <= SharedState.CadData(i, ihi) - cz)) Then
                                If (SharedState.CadData(j, jlo + 1) >= ((SharedState.CadData(j, jlo) - SharedState.CadData(i, ilo)) * sjy) + SharedState.CadData(i, ilo + 1) - cz And SharedState.CadData(j, jlo + 1) <= ((SharedState.CadData(j, jlo) - SharedState.CadData(i, ilo)) * sjy) + SharedState.CadData(i, ilo + 1) + cz) And (SharedState.CadData(j, jhi + 1) >= ((SharedState.CadData(j, jhi) - SharedState.CadData(i, ilo)) * sjy) + SharedState.CadData(i, ilo + 1) - cz And SharedState.CadData(j, jhi + 1) <= ((SharedState.CadData(j, jhi) - SharedState.CadData(i, ilo)) * sjy) + SharedState.CadData(i, ilo + 1) + cz) Then GoTo NEXT_LINE
                            End If
                            ' Only i's smaller-x end needs to lie inside j and on j's line, which
                            ' catches segments that overlap j at one end.
                            If (SharedState.CadData(i, ilo) >= SharedState.CadData(j, jlo) + cz) And (SharedState.CadData(i, ilo) <= SharedState.CadData(j, jhi) - cz) Then
                                If (SharedState.CadData(i, ilo + 1) >= ((SharedState.CadData(i, ilo) - SharedState.CadData(j, jlo)) * sjy) + SharedState.CadData(j, jlo + 1) - cz And SharedState.CadData(i, ilo + 1) <= ((SharedState.CadData(i, ilo) - SharedState.CadData(j, jlo)) * sjy) + SharedState.CadData(j, jlo + 1) + cz) Then GoTo NEXT_LINE
                            End If
                            ' Same single-end test for i's larger-x end.
                            If (SharedState.CadData(i, ihi) >= SharedState.CadData(j, jlo) + cz) And (SharedState.CadData(i, ihi) <= SharedState.CadData(j, jhi) - cz) Then
                                If (SharedState.CadData(i, ihi + 1) >= ((SharedState.CadData(i, ihi) - SharedState.CadData(j, jlo)) * sjy) + SharedState.CadData(j, jlo + 1) - cz And SharedState.CadData(i, ihi + 1) <= ((SharedState.CadData(i, ihi) - SharedState.CadData(j, jlo)) * sjy) + SharedState.CadData(j, jlo + 1) + cz) Then GoTo NEXT_LINE
                            End If
                        End If
                    ElseIf SharedState.CadData(i, 12) = 4 Then
                        sjx = 0 : sjy = 0
                        ' Direction 4 uses columns 1 and 3 directly only when both rows run left
                        ' to right; otherwise the branch below orders the ends first.
                        If SharedState.CadData(i, 1) < SharedState.CadData(i, 3) And SharedState.CadData(j, 1) < SharedState.CadData(j, 3) Then
                            sjx = (SharedState.CadData(i, 4) - SharedState.CadData(i, 2)) / (SharedState.CadData(i, 3) - SharedState.CadData(i, 1))
                            sjy = (SharedState.CadData(j, 4) - SharedState.CadData(j, 2)) / (SharedState.CadData(j, 3) - SharedState.CadData(j, 1))
                            If (sjx >= sjy - 0.1 And sjx <= sjy + 0.1) Or (sjx <= sjy - 0.1 And sjx >= sjy + 0.1) Then
                                ' These four tests repeat the direction-3 tests, taking column 1
                                ' as the smaller-x end of both rows.
                                If ((SharedState.CadData(i, 1) >= SharedState.CadData(j, 1) + cz) And (SharedState.CadData(i, 1) <= SharedState.CadData(j, 3) - cz)) And ((SharedState.CadData(i, 3) >= SharedState.CadData(j, 1) + cz) And (SharedState.CadData(i, 3) <= SharedState.CadData(j, 3) - cz)) Then
                                    If (SharedState.CadData(i, 2) >= ((SharedState.CadData(i, 1) - SharedState.CadData(j, 1)) * sjy) + SharedState.CadData(j, 2) - cz And SharedState.CadData(i, 2) <= ((SharedState.CadData(i, 1) - SharedState.CadData(j, 1)) * sjy) + SharedState.CadData(j, 2) + cz) And (SharedState.CadData(i, 4) >= ((SharedState.CadData(i, 3) - SharedState.CadData(j, 1)) * sjy) + SharedState.CadData(j, 2) - cz And SharedState.CadData(i, 4) <= ((SharedState.CadData(i, 3) - SharedState.CadData(j, 1)) * sjy) + SharedState.CadData(j, 2) + cz) Then GoTo NEXT_LINE
                                End If
                                If ((SharedState.CadData(j, 1) >= SharedState.CadData(i, 1) + cz) And (SharedState.CadData(j, 1) <= SharedState.CadData(i, 3) - cz)) And ((SharedState.CadData(j, 3) >= SharedState.CadData(i, 1) + cz) And (SharedState.CadData(j, 3) <= SharedState.CadData(i, 3) - cz)) Then
                                    If (SharedState.CadData(j, 2) >= ((SharedState.CadData(j, 1) - SharedState.CadData(i, 1)) * sjy) + SharedState.CadData(i, 2) - cz And SharedState.CadData(j, 2) <= ((SharedState.CadData(j, 1) - SharedState.CadData(i, 1)) * sjy) + SharedState.CadData(i, 2) + cz) And (SharedState.CadData(j, 4) >= ((SharedState.CadData(j, 3) - SharedState.CadData(i, 1)) * sjy) + SharedState.CadData(i, 2) - cz And SharedState.CadData(j, 4) <= ((SharedState.CadData(j, 3) - SharedState.CadData(i, 1)) * sjy) + SharedState.CadData(i, 2) + cz) Then GoTo NEXT_LINE
                                End If
                                If (SharedState.CadData(i, 1) >= SharedState.CadData(j, 1) + cz) And (SharedState.CadData(i, 1) <= SharedState.CadData(j, 3) - cz) Then
                                    If (SharedState.CadData(i, 2) >= ((SharedState.CadData(i, 1) - SharedState.CadData(j, 1)) * sjy) + SharedState.CadData(j, 2) - cz And SharedState.CadData(i, 2) <= ((SharedState.CadData(i, 1) - SharedState.CadData(j, 1)) * sjy) + SharedState.CadData(j, 2) + cz) Then GoTo NEXT_LINE
                                End If
                                If (SharedState.CadData(i, 3) >= SharedState.CadData(j, 1) + cz) And (SharedState.CadData(i, 3) <= SharedState.CadData(j, 3) - cz) Then
                                    If (SharedState.CadData(i, 4) >= ((SharedState.CadData(i, 3) - SharedState.CadData(j, 1)) * sjy) + SharedState.CadData(j, 2) - cz And SharedState.CadData(i, 4) <= ((SharedState.CadData(i, 3) - SharedState.CadData(j, 1)) * sjy) + SharedState.CadData(j, 2) + cz) Then GoTo NEXT_LINE
                                End If
                            End If
                        Else
                            ' In this branch ilo and jlo pick the column (1 or 3) holding the
                            ' smaller x of each line, and positions are measured from j's point
                            ' at its smaller x.
                            ilo = If(SharedState.CadData(i, 1) < SharedState.CadData(i, 3), 1, 3) : ihi = 4 - ilo
                            jlo = If(SharedState.CadData(j, 1) < SharedState.CadData(j, 3), 1, 3) : jhi = 4 - jlo
                            ' Dividing (y1 - y2) by (x1 - x2) gives the same slope as (y2 - y1) /
                            ' (x2 - x1), so the value does not depend on which end is stored
                            ' first.
                            sjx = (SharedState.CadData(i, 2) - SharedState.CadData(i, 4)) / (SharedState.CadData(i, 1) - SharedState.CadData(i, 3))
                            sjy = (SharedState.CadData(j, 2) - SharedState.CadData(j, 4)) / (SharedState.CadData(j, 1) - SharedState.CadData(j, 3))
                            If (sjx >= sjy - 0.1 And sjx <= sjy + 0.1) Or (sjx <= sjy - 0.1 And sjx >= sjy + 0.1) Then
                                ' Same four tests as in direction 3: all of i inside j, all of j
                                ' inside i, then each end of i on its own.
                                If ((SharedState.CadData(i, ilo) >= SharedState.CadData(j, jlo) + cz) And (SharedState.CadData(i, ilo) <= SharedState.CadData(j, jhi) - cz)) And ((SharedState.CadData(i, ihi) >= SharedState.CadData(j, jlo) + cz) And (SharedState.CadData(i, ihi) <= SharedState.CadData(j, jhi) - cz)) Then
                                    If (SharedState.CadData(i, ilo + 1) >= ((SharedState.CadData(i, ilo) - SharedState.CadData(j, jlo)) * sjy) + SharedState.CadData(j, jlo + 1) - cz And SharedState.CadData(i, ilo + 1) <= ((SharedState.CadData(i, ilo) - SharedState.CadData(j, jlo)) * sjy) + SharedState.CadData(j, jlo + 1) + cz) And (SharedState.CadData(i, ihi + 1) >= ((SharedState.CadData(i, ihi) - SharedState.CadData(j, jlo)) * sjy) + SharedState.CadData(j, jlo + 1) - cz And SharedState.CadData(i, ihi + 1) <= ((SharedState.CadData(i, ihi) - SharedState.CadData(j, jlo)) * sjy) + SharedState.CadData(j, jlo + 1) + cz) Then GoTo NEXT_LINE
                                End If
                                If ((SharedState.CadData(j, jlo) >= SharedState.CadData(i, ilo) + cz) And (SharedState.CadData(j, jlo) <= SharedState.CadData(i, ihi) - cz)) And ((SharedState.CadData(j, jhi) >= SharedState.CadData(i, ilo) + cz) And (SharedState.CadData(j, jhi) <= SharedState.CadData(i, ihi) - cz)) Then
                                    If (SharedState.CadData(j, jlo + 1) >= ((SharedState.CadData(j, jlo) - SharedState.CadData(i, ilo)) * sjy) + SharedState.CadData(i, ilo + 1) - cz And SharedState.CadData(j, jlo + 1) <= ((SharedState.CadData(j, jlo) - SharedState.CadData(i, ilo)) * sjy) + SharedState.CadData(i, ilo + 1) + cz) And (SharedState.CadData(j, jhi + 1) >= ((SharedState.CadData(j, jhi) - SharedState.CadData(i, ilo)) * sjy) + SharedState.CadData(i, ilo + 1) - cz And SharedState.CadData(j, jhi + 1) <= ((SharedState.CadData(j, jhi) - SharedState.CadData(i, ilo)) * sjy) + SharedState.CadData(i, ilo + 1) + cz) Then GoTo NEXT_LINE
                                End If
                                If (SharedState.CadData(i, ilo) >= SharedState.CadData(j, jlo) + cz) And (SharedState.CadData(i, ilo) <= SharedState.CadData(j, jhi) - cz) Then
                                    If (SharedState.CadData(i, ilo + 1) >= ((SharedState.CadData(i, ilo) - SharedState.CadData(j, jlo)) * sjy) + SharedState.CadData(j, jlo + 1) - cz And SharedState.CadData(i, ilo + 1) <= ((SharedState.CadData(i, ilo) - SharedState.CadData(j, jlo)) * sjy) + SharedState.CadData(j, jlo + 1) + cz) Then GoTo NEXT_LINE
                                End If
                                If (SharedState.CadData(i, ihi) >= SharedState.CadData(j, jlo) + cz) And (SharedState.CadData(i, ihi) <= SharedState.CadData(j, jhi) - cz) Then
                                    If (SharedState.CadData(i, ihi + 1) >= ((SharedState.CadData(i, ihi) - SharedState.CadData(j, jlo)) * sjy) + SharedState.CadData(j, jlo + 1) - cz And SharedState.CadData(i, ihi + 1) <= ((SharedState.CadData(i, ihi) - SharedState.CadData(j, jlo)) * sjy) + SharedState.CadData(j, jlo + 1) + cz) Then GoTo NEXT_LINE
                                End If
                            End If
                        End If
                    End If
                End If
                ' No test matched, so row i stays and the next earlier j is tried.
                GoTo NEXTT
' Reached as soon as any test matches i against j.
NEXT_LINE:
                ' Column 8 chooses which counter records the cleared row; values other than 1, 2
                ' or 3 clear the row without counting it.
                If SharedState.CadData(i, 8) = 1 Then _cursorX = _cursorX + 1
                If SharedState.CadData(i, 8) = 2 Then _cursorY = _cursorY + 1
                If SharedState.CadData(i, 8) = 3 Then _gridX = _gridX + 1
                ' All 80 columns are zeroed, including column 0, so the column 0 test fails for
                ' this row from now on and it drops out of every remaining comparison.
                For j = 0 To 79
                    SharedState.CadData(i, j) = 0
                Next
NEXTT:
                j = j - 1
            Loop
        Next i
    End Sub
End Class
End Namespace
