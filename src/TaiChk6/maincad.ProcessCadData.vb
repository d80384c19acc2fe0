' Cleans up the shared tables CadData and SinData in place, working through globals from
' StructuralCalc.SharedState rather than parameters. ProcessCadData runs a fixed sequence of
' steps. It first drops invalid or duplicate rows by zeroing them, then calls three
' overlap-removal helpers, then packs the surviving CadData rows to the top and resets LineCount.
' After packing, it orders type-4 endpoints, numbers those rows into KabeCount, snaps coordinates
' to one decimal place, and renumbers the four- and three-member groups from 1. Later steps skip
' discarded rows because they test the type code in column 0, which zeroing has set to 0.
Imports StructuralCalc
Imports StructuralCalc.SharedState

Namespace TaiChk6
Partial Public Class maincad
    Inherits Form

    ''' <summary>
    ''' Returns at once unless DataSeiriChk is set. A row is discarded by writing 0 into all of its
    ''' columns 0–79. Column 0 holds the row's type code, columns 1–4 the start x, start y, end x
    ''' and end y, and column 9 a group id for grouped types. Rows are used from index 1 up to
    ''' LineCount.
    ''' </summary>
    Private Sub ProcessCadData()


        Dim i, j, k, t As Integer
        ' fdrmom becomes 1 when a short type-4 row is removed, and this shows the information
        ' message at the end.
        Dim fdrmom As Object
        ' KAIHINKBN serves as a yes/no flag in some passes and as a member counter in others.
        Dim KAIHINKBN As Integer
        ' Scratch table for packing: rows 1 to 1000 hold CadData and rows 0 to 100 hold SinData,
        ' and each is copied back afterwards.
        Dim tempData(1001, 79) As Object


        If DataSeiriChk = False Then
            Exit Sub
        End If

        If YukaGoseiCount > 0 Then
            For j = 1 To YukaGoseiCount
                k = 0
                KAIHINKBN = 0
                For i = 1 To LineCount
                    If CadData(i, 0) = 13 And CadData(i, 9) = j Then
                        If k = 0 Then
                            k = i
                        Else
                            ' A type-13 group j survives only if some later member differs from
                            ' the first member k by more than GRID in a compared coordinate. It
                            ' must also not lie on k's vertical line (both x equal k's x1) or on
                            ' k's horizontal line (both y equal k's y2). Example: first member
                            ' (0,0)-(0,500) and another member (0,600)-(0,900). If GRID is below
                            ' 600, the y values differ enough, but both x are 0, so the flag stays
                            ' 0.
                            If Math.Abs(CadData(k, 1) - CadData(i, 1)) > GRID Or Math.Abs(CadData(k, 1) - CadData(i, 3)) > GRID Or Math.Abs(CadData(k, 2) - CadData(i, 2)) > GRID Or Math.Abs(CadData(k, 2) - CadData(i, 4)) > GRID Then
                                If (CadData(k, 1) = CadData(i, 1) And CadData(k, 1) = CadData(i, 3)) Or (CadData(k, 2) = CadData(i, 2) And CadData(k, 2) = CadData(i, 4)) Then
                                Else
                                    KAIHINKBN = 1
                                End If
                            End If
                        End If
                    End If
                Next i
                ' Every row of a group that never raised the flag is cleared, so it takes no part
                ' in the renumbering or packing below.
                If KAIHINKBN = 0 Then
                    For i = 1 To LineCount
                        If CadData(i, 0) = 13 And CadData(i, 9) = j Then
                            For t = 0 To 79
                                CadData(i, t) = 0
                            Next t
                        End If
                    Next i
                End If
            Next j
            ' Renumbers the surviving type-13 groups so their ids run 1, 2, and so on. k advances
            ' only when group j still has rows, so surviving groups 1 and 3 become 1 and 2.
            ' Because k never exceeds j, a renamed row never matches a later j.
            k = 1
            j = 1
            Do
                KAIHINKBN = 0
                For i = 1 To LineCount
                    If j <= YukaGoseiCount Then
                        If CadData(i, 0) = 13 And CadData(i, 9) = j Then
                            CadData(i, 9) = k
                            KAIHINKBN = 1
                        End If
                    Else
                        ' Ids from YukaGoseiCount+1 up to 200 count as stray, and their type-13
                        ' rows are cleared.
                        If CadData(i, 0) = 13 And CadData(i, 9) = j Then
                            For t = 0 To 79
                                CadData(i, t) = 0
                            Next t
                        End If
                    End If
                Next i
                If KAIHINKBN = 1 Then
                    k = k + 1
                End If
                j = j + 1
            Loop While j <= 200
            ' k ends one past the last id assigned.
            YukaGoseiCount = k - 1
        End If

        If SinCount > 0 Then
            For i = 1 To SinCount - 1
                For j = i + 1 To SinCount
                    ' Later entries whose columns 0–4 all match an earlier entry are cleared, so
                    ' the first occurrence is kept.
                    If SinData(i, 0) = SinData(j, 0) And SinData(i, 1) = SinData(j, 1) And SinData(i, 2) = SinData(j, 2) And SinData(i, 3) = SinData(j, 3) And SinData(i, 4) = SinData(j, 4) Then
                        For k = 0 To 18
                            SinData(j, k) = 0
                        Next k
                    End If
                Next j
            Next i
            ' Packs SinData: rows with a non-zero column 0 are copied in order to tempData rows
            ' 1..k. SinData rows 0–100 are then wiped, and the kept rows are copied back.
            For i = 0 To 100
                For j = 0 To 18
                    tempData(i, j) = 0
                Next j
            Next i
            k = 0
            For i = 1 To SinCount
                If SinData(i, 0) <> 0 Then
                    k = k + 1
                    For j = 0 To 18
                        tempData(k, j) = SinData(i, j)
                    Next j
                End If
            Next i
            For i = 0 To 100
                For j = 0 To 18
                    SinData(i, j) = 0
                Next j
            Next i
            ' Both counts are rebuilt from the packed rows: type 1 counts toward X and type 2
            ' toward Y. Any other type counts toward neither but still counts in SinCount.
            XSinCount = 0
            YSinCount = 0
            If k > 0 Then
                For i = 1 To k
                    For j = 0 To 18
                        SinData(i, j) = tempData(i, j)
                    Next j
                    If SinData(i, 0) = 1 Then
                        XSinCount = XSinCount + 1
                    End If
                    If SinData(i, 0) = 2 Then
                        YSinCount = YSinCount + 1
                    End If
                Next i
            End If
            SinCount = k
        End If

        ' Caps LineCount at 1000, the last row that the CadData wipe below clears.
        If LineCount > 1000 Then
            LineCount = 1000
        End If

        ' The helpers run before the per-type pass, so that pass sees their results.
        ' RemoveOverlappingEntities runs only when SakuzuTaisyouchk is set.
        If SakuzuTaisyouchk = True Then
            Call RemoveOverlappingEntities()
        End If
        Call RemoveOverlappingLines()
        Call RemoveDuplicateSegments()

        fdrmom = 0

        For i = 1 To LineCount
            ' A type-201 row is kept only if some type-4 row's column 11 equals its column 25, and
            ' GoTo NextLine skips the clearing. The match uses column 11 as it stands before
            ' type-4 rows are renumbered further down.
            If CadData(i, 0) = 201 Then
                For j = 1 To LineCount
                    If CadData(i, 25) = CadData(j, 11) And CadData(j, 0) = 4 Then
                        GoTo NextLine
                    End If
                Next j
                For k = 0 To 79
                    CadData(i, k) = 0
                Next k
            ElseIf CadData(i, 0) = 4 Then
                ' A type-4 row is removed when its extent is under 100 in both x and y. For
                ' example, (0,0)-(50,90) is removed, while (0,0)-(150,0) is kept because its x
                ' extent is 150.
                If Math.Abs(CadData(i, 1) - CadData(i, 3)) < 100 And Math.Abs(CadData(i, 2) - CadData(i, 4)) < 100 Then
                    fdrmom = 1
                    For k = 0 To 79
                        CadData(i, k) = 0
                    Next k
                End If
            ElseIf CadData(i, 0) = 6 Then
                For j = 1 To LineCount
                    ' This applies when TaiShindanKOHO is not 2 and columns 15 and 22 are both 0.
                    ' The type-6 row is then removed if its point (columns 1, 2) lies within
                    ' SakuzuGosa of either endpoint of a type-4 or type-41 row with the same
                    ' column 8.
                    If TaiShindanKOHO <> 2 AndAlso (Val(CadData(i, 15)) = 0 And Val(CadData(i, 22)) = 0) Then
                        If ((CadData(j, 0) = 4 Or CadData(j, 0) = 41) And CadData(j, 8) = CadData(i, 8)) And CadData(j, 1) - SakuzuGosa <= CadData(i, 1) And CadData(j, 1) + SakuzuGosa >= CadData(i, 1) And CadData(j, 2) - SakuzuGosa <= CadData(i, 2) And CadData(j, 2) + SakuzuGosa >= CadData(i, 2) Then
                            For k = 0 To 79
                                CadData(i, k) = 0
                            Next k
                        ElseIf ((CadData(j, 0) = 4 Or CadData(j, 0) = 41) And CadData(j, 8) = CadData(i, 8)) And CadData(j, 3) - SakuzuGosa <= CadData(i, 1) And CadData(j, 3) + SakuzuGosa >= CadData(i, 1) And CadData(j, 4) - SakuzuGosa <= CadData(i, 2) And CadData(j, 4) + SakuzuGosa >= CadData(i, 2) Then
                            For k = 0 To 79
                                CadData(i, k) = 0
                            Next k
                        End If
                    End If
                Next j
                ' Among type-6 rows that share column 8 and whose points lie within SakuzuGosa of
                ' each other, only the lowest-indexed row is kept.
                For j = i + 1 To LineCount
                    If CadData(j, 0) = 6 And CadData(j, 8) = CadData(i, 8) And CadData(j, 1) - SakuzuGosa <= CadData(i, 1) And CadData(j, 1) + SakuzuGosa >= CadData(i, 1) And CadData(j, 2) - SakuzuGosa <= CadData(i, 2) And CadData(j, 2) + SakuzuGosa >= CadData(i, 2) Then
                        For k = 0 To 79
                            CadData(j, k) = 0
                        Next k
                    End If
                Next j
                ' Type-6 rows are stored as points: the end in columns 3 and 4 is forced onto the
                ' start.
                If CadData(i, 1) <> CadData(i, 3) Or CadData(i, 2) <> CadData(i, 4) Then
                    CadData(i, 3) = CadData(i, 1)
                    CadData(i, 4) = CadData(i, 2)
                End If
            ElseIf CadData(i, 0) = 8 Then
                ' Type-8 duplicates are found by position alone, without the column 8 match used
                ' for types 6 and 9.
                For j = i + 1 To LineCount
                    If CadData(j, 0) = 8 And CadData(j, 1) - SakuzuGosa <= CadData(i, 1) And CadData(j, 1) + SakuzuGosa >= CadData(i, 1) And CadData(j, 2) - SakuzuGosa <= CadData(i, 2) And CadData(j, 2) + SakuzuGosa >= CadData(i, 2) Then
                        For k = 0 To 79
                            CadData(j, k) = 0
                        Next k
                    End If
                Next j
                If CadData(i, 1) <> CadData(i, 3) Or CadData(i, 2) <> CadData(i, 4) Then
                    CadData(i, 3) = CadData(i, 1)
                    CadData(i, 4) = CadData(i, 2)
                End If
            ElseIf CadData(i, 0) = 9 Then
                ' A later type-9 row is removed if it has the same column 8 and a point within
                ' SakuzuGosa; row i then collapses to a point.
                For j = i + 1 To LineCount
                    If CadData(j, 0) = 9 And CadData(j, 8) = CadData(i, 8) And CadData(j, 1) - SakuzuGosa <= CadData(i, 1) And CadData(j, 1) + SakuzuGosa >= CadData(i, 1) And CadData(j, 2) - SakuzuGosa <= CadData(i, 2) And CadData(j, 2) + SakuzuGosa >= CadData(i, 2) Then
                        For k = 0 To 79
                            CadData(j, k) = 0
                        Next k
                    End If
                Next j
                If CadData(i, 1) <> CadData(i, 3) Or CadData(i, 2) <> CadData(i, 4) Then
                    CadData(i, 3) = CadData(i, 1)
                    CadData(i, 4) = CadData(i, 2)
                End If
            End If
NextLine:
        Next i

        For i = 1 To LineCount - 1
            If CadData(i, 0) = 12 Then
                For j = i + 1 To LineCount
                    ' A later type-12 row is removed when it has the same column 8 and both its
                    ' start and end lie within SakuzuGosa of row i's start and end. Endpoints are
                    ' compared start-to-start and end-to-end, so a reversed copy is not matched.
                    If CadData(j, 0) = 12 And CadData(j, 8) = CadData(i, 8) And CadData(j, 1) - SakuzuGosa <= CadData(i, 1) And CadData(j, 1) + SakuzuGosa >= CadData(i, 1) And CadData(j, 2) - SakuzuGosa <= CadData(i, 2) And CadData(j, 2) + SakuzuGosa >= CadData(i, 2) And CadData(j, 3) - SakuzuGosa <= CadData(i, 3) And CadData(j, 3) + SakuzuGosa >= CadData(i, 3) And CadData(j, 4) - SakuzuGosa <= CadData(i, 4) And CadData(j, 4) + SakuzuGosa >= CadData(i, 4) Then
                        For k = 0 To 79
                            CadData(j, k) = 0
                        Next k
                    End If
                Next j
            End If
        Next i

        ' Each group of types 2, 10 and 21 sharing a column 9 id must have exactly 4 rows. Any
        ' other count, such as 3 or 5, clears the whole group.
        If Kaku4Count > 0 Then
            For j = 1 To Kaku4Count
                KAIHINKBN = 0
                For i = 1 To LineCount
                    If (CadData(i, 0) = 2 Or CadData(i, 0) = 10 Or CadData(i, 0) = 21) And CadData(i, 9) = j Then
                        KAIHINKBN = KAIHINKBN + 1
                    End If
                Next i
                If KAIHINKBN <> 4 Then
                    For i = 1 To LineCount
                        If (CadData(i, 0) = 2 Or CadData(i, 0) = 10 Or CadData(i, 0) = 21) And CadData(i, 9) = j Then
                            For k = 0 To 79
                                CadData(i, k) = 0
                            Next k
                        End If
                    Next i
                End If
            Next j
        End If

        ' Groups of types 5 and 51 follow the same rule, but must have exactly 3 rows.
        If Kaku3Count > 0 Then
            For j = 1 To Kaku3Count
                KAIHINKBN = 0
                For i = 1 To LineCount
                    If (CadData(i, 0) = 5 Or CadData(i, 0) = 51) And CadData(i, 9) = j Then
                        KAIHINKBN = KAIHINKBN + 1
                    End If
                Next i
                If KAIHINKBN <> 3 Then
                    For i = 1 To LineCount
                        If (CadData(i, 0) = 5 Or CadData(i, 0) = 51) And CadData(i, 9) = j Then
                            For k = 0 To 79
                                CadData(i, k) = 0
                            Next k
                        End If
                    Next i
                End If
            Next j
        End If

        ' Packs CadData: non-empty rows are copied in order to tempData rows 1..k, rows 0–1000 are
        ' wiped, and the kept rows are copied back. This leaves no gaps, and LineCount becomes the
        ' number of survivors.
        For i = 0 To 1001
            For j = 0 To 79
                tempData(i, j) = 0
            Next j
        Next i

        k = 0

        For i = 1 To LineCount
            If CadData(i, 0) <> 0 Then
                k = k + 1
                For j = 0 To 79
                    tempData(k, j) = CadData(i, j)
                Next j
            End If
        Next i

        For i = 0 To 1000
            For j = 0 To 79
                CadData(i, j) = 0
            Next j
        Next i

        If k > 0 Then
            For i = 1 To k
                For j = 0 To 79
                    CadData(i, j) = tempData(i, j)
                Next j
            Next i
        End If

        LineCount = k

        k = 0
        If LineCount > 0 Then
            For i = 1 To LineCount
                ' Orders the endpoints of axis-aligned type-4 rows so the start has the smaller
                ' coordinate; for example, (10,500)-(10,0) becomes (10,0)-(10,500). Sloped rows
                ' are left as they are.
                If CadData(i, 0) = 4 And CadData(i, 1) = CadData(i, 3) And CadData(i, 2) > CadData(i, 4) Then
                    ' Cells(2000, 0) is overwritten, because it serves as the swap temporary.
                    Cells(2000, 0) = CadData(i, 2)
                    CadData(i, 2) = CadData(i, 4)
                    CadData(i, 4) = Cells(2000, 0)
                ElseIf CadData(i, 0) = 4 And CadData(i, 2) = CadData(i, 4) And CadData(i, 1) > CadData(i, 3) Then
                    Cells(2000, 0) = CadData(i, 1)
                    CadData(i, 1) = CadData(i, 3)
                    CadData(i, 3) = Cells(2000, 0)
                End If
                ' Type-4 rows are numbered 1..k in column 11 in table order after packing, and k
                ' becomes KabeCount.
                If CadData(i, 0) = 4 Then
                    k = k + 1
                    CadData(i, 11) = k
                    If TaiShindan = 2 Then
                        ' Column 9 acts as a 1-based index into KabeYoso, which is read at column
                        ' 9 minus 1.
                        CadData(i, 15) = KabeYoso(CadData(i, 9) - 1, 11)
                    End If
                    If CadData(i, 8) > 1 Then
                        CadData(i, 23) = 1
                        CadData(i, 26) = 0
                    End If
                End If
                ' Types 3, 6, 8 and 9 have only columns 1 and 2 nudged, while every other type has
                ' columns 1–4 nudged.
                If CadData(i, 0) = 3 Or CadData(i, 0) = 6 Or CadData(i, 0) = 8 Or CadData(i, 0) = 9 Then
                    For j = 1 To 2
                        ' The nudge reads the character right after the first RoundingMarker in
                        ' the Str text of the value. If it equals RoundUpDigit, the value moves
                        ' 0.1 away from zero; if it equals RoundDownDigit, it moves 0.1 toward
                        ' zero; otherwise it is left alone.
                        If InStr(Str(CadData(i, j)), Messages.RoundingMarker()) > 0 Then
                            If Strings.Right(Mid(Str(CadData(i, j)), InStr(Str(CadData(i, j)), Messages.RoundingMarker()), 2), 1) = Messages.RoundUpDigit() Then
                                If CadData(i, j) > 0 Then
                                    CadData(i, j) = CadData(i, j) + 0.1
                                ElseIf CadData(i, j) < 0 Then
                                    CadData(i, j) = CadData(i, j) - 0.1
                                End If
                            ElseIf Strings.Right(Mid(Str(CadData(i, j)), InStr(Str(CadData(i, j)), Messages.RoundingMarker()), 2), 1) = Messages.RoundDownDigit() Then
                                If CadData(i, j) > 0 Then
                                    CadData(i, j) = CadData(i, j) - 0.1
                                ElseIf CadData(i, j) < 0 Then
                                    CadData(i, j) = CadData(i, j) + 0.1
                                End If
                            End If
                        End If
                    Next j
                Else
                    For j = 1 To 4
                        If InStr(Str(CadData(i, j)), Messages.RoundingMarker()) > 0 Then
                            If Strings.Right(Mid(Str(CadData(i, j)), InStr(Str(CadData(i, j)), Messages.RoundingMarker()), 2), 1) = Messages.RoundUpDigit() Then
                                If CadData(i, j) > 0 Then
                                    CadData(i, j) = CadData(i, j) + 0.1
                                ElseIf CadData(i, j) < 0 Then
                                    CadData(i, j) = CadData(i, j) - 0.1
                                End If
                            ElseIf Strings.Right(Mid(Str(CadData(i, j)), InStr(Str(CadData(i, j)), Messages.RoundingMarker()), 2), 1) = Messages.RoundDownDigit() Then
                                If CadData(i, j) > 0 Then
                                    CadData(i, j) = CadData(i, j) - 0.1
                                ElseIf CadData(i, j) < 0 Then
                                    CadData(i, j) = CadData(i, j) + 0.1
                                End If
                            End If
                        End If
                    Next j
                End If
                ' Truncates columns 1–4 toward zero to one decimal place: 12.37 gives Fix(123.7) =
                ' 123, so 12.3, and -12.37 gives -12.3.
                For j = 1 To 4
                    CadData(i, j) = Fix(CadData(i, j) * 10) / 10
                Next j
            Next i
        End If

        KabeCount = k

        ' The count reset and group renumbering below are skipped when WorkSentakuSyile is 0 or 6
        ' and WorkStyle is 4 or 5.
        If (WorkSentakuSyile = 0 Or WorkSentakuSyile = 6) AndAlso (WorkStyle = 4 Or WorkStyle = 5) Then
        Else
            ' Kaku4Count is zeroed only when no row of type 2 or 10 remains, so type-21 rows alone
            ' do not keep it. Kaku3Count likewise needs a row of type 5 or 51.
            j = 0
            For i = 1 To LineCount
                If CadData(i, 0) = 2 Or CadData(i, 0) = 10 Then
                    j = 1
                    Exit For
                End If
            Next i
            If j = 0 Then
                Kaku4Count = 0
            End If

            j = 0
            For i = 1 To LineCount
                If CadData(i, 0) = 5 Or CadData(i, 0) = 51 Then
                    j = 1
                    Exit For
                End If
            Next i
            If j = 0 Then
                Kaku3Count = 0
            End If

            ' Renumbers four-member groups from 1 in order of old id. The first four matching rows
            ' of group j get id k, then k advances and the scan moves on, so surviving groups 1
            ' and 3 become 1 and 2. Kaku4Count is overwritten on each renumbered row, so it ends
            ' as the last id assigned.
            If Kaku4Count > 0 Then
                k = 0
                KAIHINKBN = 0
                t = Kaku4Count
                For j = 1 To t
                    For i = 1 To LineCount
                        If (CadData(i, 0) = 2 Or CadData(i, 0) = 10 Or CadData(i, 0) = 21) And CadData(i, 9) = j Then
                            ' k is set to 1 on the first match only, since it stays positive after
                            ' that.
                            If KAIHINKBN = 0 And k = 0 Then
                                k = 1
                            End If
                            KAIHINKBN = KAIHINKBN + 1
                            CadData(i, 9) = k
                            Kaku4Count = k
                            If KAIHINKBN = 4 Then
                                k = k + 1
                                KAIHINKBN = 0
                                Exit For
                            End If
                        End If
                    Next i
                Next j
            End If

            ' Three-member groups are renumbered the same way, advancing k after the third row.
            If Kaku3Count > 0 Then
                k = 0
                KAIHINKBN = 0
                t = Kaku3Count
                For j = 1 To t
                    For i = 1 To LineCount
                        If (CadData(i, 0) = 5 Or CadData(i, 0) = 51) And CadData(i, 9) = j Then
                            If KAIHINKBN = 0 And k = 0 Then
                                k = 1
                            End If
                            KAIHINKBN = KAIHINKBN + 1
                            CadData(i, 9) = k
                            Kaku3Count = k
                            If KAIHINKBN = 3 Then
                                k = k + 1
                                KAIHINKBN = 0
                                Exit For
                            End If
                        End If
                    Next i
                Next j
            End If
        End If

        ' The message is shown once, after all the work, however many short type-4 rows were
        ' removed.
        If fdrmom = 1 Then
            MessageBox.Show(Messages.ShortWallDeletedMessage(), Messages.DialogTitle(), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

End Class
End Namespace
