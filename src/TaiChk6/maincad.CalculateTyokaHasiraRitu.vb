' Measures how many distinct points of the CadData rows tagged 2 in column 8 coincide with a point
' of a row tagged 1, then does the same for rows tagged 3 against rows tagged 2, and stores each
' share in SharedState.TyokaHasiraRitu(1) and (2). Only rows whose column 0 is 4 or 6 take part.
' Type 6 rows contribute their start point (columns 1 and 2), and type 4 rows also contribute
' their end point (columns 3 and 4). ListBox1 serves as the scratch list of distinct points and is
' rebuilt for each pass, so its items are replaced whenever this runs. Two points count as the
' same when both X and Y differ by no more than SharedState.SakuzuGosa.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports StructuralCalc
Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Takes no arguments and returns nothing. It reads SharedState.Kaidate, LineCount,
    ''' TaiShindanKOHO, CadData and SakuzuGosa, and its only outputs are TyokaHasiraRitu and the
    ''' items left in ListBox1.
    ''' </summary>
    Private Sub CalculateTyokaHasiraRitu()

        Dim i As Integer, k As Integer
        Dim ck As Object
        Dim str As String
        Dim Ten_X As Single
        Dim Ten_Y As Single

        Ten_X = 0
        Ten_Y = 0

        str = ""

        ' Clears all three ratios first, so every early exit below leaves zeros; index 0 is never
        ' set to anything else here.
        For i = 0 To 2
            SharedState.TyokaHasiraRitu(i) = 0
        Next
        ' With Kaidate 0 nothing is computed, and Kaidate 1 computes only index 1 because of the
        ' exit after the first pass; any other value computes both indexes.
        If SharedState.Kaidate = 0 Then
            Exit Sub
        End If

        If SharedState.LineCount = 0 Then Exit Sub


        ' TaiShindanKOHO 3 also leaves all ratios at zero.
        If SharedState.TaiShindanKOHO = 3 Then Exit Sub

        ' First pass: collect the distinct points of rows tagged 2 in column 8, scanning CadData
        ' rows 1 through LineCount.
        ListBox1.Items.Clear()
        For i = 1 To SharedState.LineCount
            If SharedState.CadData(i, 8) = 2 And (SharedState.CadData(i, 0) = 4 Or SharedState.CadData(i, 0) = 6) Then
                If ListBox1.Items.Count = 0 Then
                    ' Points are stored as text in the form X+50000, separator, Y+50000, and every
                    ' reader subtracts 50000 again, so the offset must stay the same on both
                    ' sides. For example, (120, -30) is stored as 50120 and 49970 joined by the
                    ' separator.
                    str = Val(SharedState.CadData(i, 1)) + 50000 & Messages.CoordinateSeparator() & Val(SharedState.CadData(i, 2)) + 50000
                    ListBox1.Items.Add(str)
                Else
                    ' Duplicate scan over the list: the start point is added only if no listed
                    ' point lies within SakuzuGosa of it in both X and Y, which makes the pass
                    ' quadratic in the number of points.
                    For k = 0 To ListBox1.Items.Count - 1
                        str = ListBox1.Items.Item(k).ToString
                        ' X is the text before the first separator and Y is the text after it;
                        ' each is parsed with Val and shifted back by 50000.
                        Ten_X = Val(VB.Left(str, InStr(str, Messages.CoordinateSeparator(), CompareMethod.Binary) - 1)) - 50000
                        Ten_Y = Val(Mid(str, InStr(str, Messages.CoordinateSeparator()) + 1)) - 50000

                        ' Inclusive square tolerance: with SakuzuGosa 5, a listed (100, 200)
                        ' absorbs a new (103, 198) but not (106, 200).
                        If Ten_X >= SharedState.CadData(i, 1) - SharedState.SakuzuGosa And
                               Ten_X <= SharedState.CadData(i, 1) + SharedState.SakuzuGosa And
                               Ten_Y >= SharedState.CadData(i, 2) - SharedState.SakuzuGosa And
                               Ten_Y <= SharedState.CadData(i, 2) + SharedState.SakuzuGosa Then
                            ' A match skips the Add and jumps straight to the end-point handling,
                            ' so the start point is not listed twice.
                            GoTo HIGASHI
                        End If
                    Next k

                    str = Val(SharedState.CadData(i, 1)) + 50000 & Messages.CoordinateSeparator() & Val(SharedState.CadData(i, 2)) + 50000
                    ListBox1.Items.Add(str)

                End If
HIGASHI:
                ' Only type 4 rows have a second point, in columns 3 and 4. It goes through the
                ' same duplicate check, and a match jumps to MINAMI to skip the Add.
                If SharedState.CadData(i, 0) = 4 Then
                    If ListBox1.Items.Count = 0 Then
                        str = Val(SharedState.CadData(i, 3)) + 50000 & Messages.CoordinateSeparator() & Val(SharedState.CadData(i, 4)) + 50000
                        ListBox1.Items.Add(str)
                    Else
                        For k = 0 To ListBox1.Items.Count - 1
                            str = ListBox1.Items.Item(k).ToString
                            Ten_X = Val(VB.Left(str, InStr(str, Messages.CoordinateSeparator(), CompareMethod.Binary) - 1)) - 50000
                            Ten_Y = Val(Mid(str, InStr(str, Messages.CoordinateSeparator()) + 1)) - 50000

                            If Ten_X >= SharedState.CadData(i, 3) - SharedState.SakuzuGosa And
                                   Ten_X <= SharedState.CadData(i, 3) + SharedState.SakuzuGosa And
                                   Ten_Y >= SharedState.CadData(i, 4) - SharedState.SakuzuGosa And
                                   Ten_Y <= SharedState.CadData(i, 4) + SharedState.SakuzuGosa Then
                                GoTo MINAMI
                            End If
                        Next k

                        str = Val(SharedState.CadData(i, 3)) + 50000 & Messages.CoordinateSeparator() & Val(SharedState.CadData(i, 4)) + 50000
                        ListBox1.Items.Add(str)
                    End If
MINAMI:
                End If

            End If

        Next i

        ' Counts how many listed points have a partner among rows tagged 1. Each point adds at
        ' most 1 to ck, because either match exits the row loop.
        ck = 0
        For k = 0 To ListBox1.Items.Count - 1
            str = ListBox1.Items.Item(k).ToString
            Ten_X = Val(VB.Left(str, InStr(str, Messages.CoordinateSeparator(), CompareMethod.Binary) - 1)) - 50000
            Ten_Y = Val(Mid(str, InStr(str, Messages.CoordinateSeparator()) + 1)) - 50000
            For i = 1 To SharedState.LineCount
                ' Start points of tagged-1 rows of type 4 or 6 are tested first, then end points
                ' of tagged-1 type 4 rows. Both tests use the same inclusive tolerance as the
                ' duplicate check.
                If SharedState.CadData(i, 8) = 1 And (SharedState.CadData(i, 0) = 4 Or SharedState.CadData(i, 0) = 6) Then
                    If Ten_X >= SharedState.CadData(i, 1) - SharedState.SakuzuGosa And
                               Ten_X <= SharedState.CadData(i, 1) + SharedState.SakuzuGosa And
                               Ten_Y >= SharedState.CadData(i, 2) - SharedState.SakuzuGosa And
                               Ten_Y <= SharedState.CadData(i, 2) + SharedState.SakuzuGosa Then
                        ck = ck + 1
                        Exit For
                    End If
                End If
                If SharedState.CadData(i, 8) = 1 And SharedState.CadData(i, 0) = 4 Then
                    If Ten_X >= SharedState.CadData(i, 3) - SharedState.SakuzuGosa And
                           Ten_X <= SharedState.CadData(i, 3) + SharedState.SakuzuGosa And
                           Ten_Y >= SharedState.CadData(i, 4) - SharedState.SakuzuGosa And
                                Ten_Y <= SharedState.CadData(i, 4) + SharedState.SakuzuGosa Then
                        ck = ck + 1
                        Exit For
                    End If
                End If
            Next
        Next k

        ' When ck is 0 the ratio is set to 0 directly. This also covers an empty point list, where
        ' the division would otherwise be by zero.
        If ck = 0 Then
            SharedState.TyokaHasiraRitu(1) = 0
        Else
            ' The share is truncated, not rounded, to two decimals: 7 matched of 9 points gives
            ' 77.77…, Fix makes 77, and 0.77 is stored. Since ck never exceeds the list count, the
            ' value stays between 0 and 1.
            SharedState.TyokaHasiraRitu(1) = Fix(ck / ListBox1.Items.Count * 100) / 100
        End If


        ' With Kaidate 1 the second pass is skipped, and ListBox1 keeps the tagged-2 points.
        If SharedState.Kaidate = 1 Then Exit Sub

        ' Second pass repeats the first with the tags shifted up by one: distinct points of rows
        ' tagged 3 are collected, then matched against rows tagged 2.
        ListBox1.Items.Clear()
        For i = 1 To SharedState.LineCount
            If SharedState.CadData(i, 8) = 3 And (SharedState.CadData(i, 0) = 4 Or SharedState.CadData(i, 0) = 6) Then
                If ListBox1.Items.Count = 0 Then
                    str = Val(SharedState.CadData(i, 1)) + 50000 & Messages.CoordinateSeparator() & Val(SharedState.CadData(i, 2)) + 50000
                    ListBox1.Items.Add(str)
                Else
                    For k = 0 To ListBox1.Items.Count - 1
                        str = ListBox1.Items.Item(k).ToString
                        Ten_X = Val(VB.Left(str, InStr(str, Messages.CoordinateSeparator(), CompareMethod.Binary) - 1)) - 50000
                        Ten_Y = Val(Mid(str, InStr(str, Messages.CoordinateSeparator()) + 1)) - 50000

                        If Ten_X >= SharedState.CadData(i, 1) - SharedState.SakuzuGosa And
                               Ten_X <= SharedState.CadData(i, 1) + SharedState.SakuzuGosa And
                               Ten_Y >= SharedState.CadData(i, 2) - SharedState.SakuzuGosa And
                               Ten_Y <= SharedState.CadData(i, 2) + SharedState.SakuzuGosa Then
                            ' On a duplicate start point the Add is skipped and control moves to
                            ' the end-point handling, as in the first pass.
                            GoTo HIGASHI3
                        End If
                    Next k

                    str = Val(SharedState.CadData(i, 1)) + 50000 & Messages.CoordinateSeparator() & Val(SharedState.CadData(i, 2)) + 50000
                    ListBox1.Items.Add(str)

                End If
HIGASHI3:
                ' As in the first pass, only type 4 rows add an end point, and a duplicate jumps
                ' to MINAMI3.
                If SharedState.CadData(i, 0) = 4 Then
                    If ListBox1.Items.Count = 0 Then
                        str = Val(SharedState.CadData(i, 3)) + 50000 & Messages.CoordinateSeparator() & Val(SharedState.CadData(i, 4)) + 50000
                        ListBox1.Items.Add(str)
                    Else
                        For k = 0 To ListBox1.Items.Count - 1
                            str = ListBox1.Items.Item(k).ToString
                            Ten_X = Val(VB.Left(str, InStr(str, Messages.CoordinateSeparator(), CompareMethod.Binary) - 1)) - 50000
                            Ten_Y = Val(Mid(str, InStr(str, Messages.CoordinateSeparator()) + 1)) - 50000

                            If Ten_X >= SharedState.CadData(i, 3) - SharedState.SakuzuGosa And
                                   Ten_X <= SharedState.CadData(i, 3) + SharedState.SakuzuGosa And
                                   Ten_Y >= SharedState.CadData(i, 4) - SharedState.SakuzuGosa And
                                   Ten_Y <= SharedState.CadData(i, 4) + SharedState.SakuzuGosa Then
                                GoTo MINAMI3
                            End If
                        Next k

                        str = Val(SharedState.CadData(i, 3)) + 50000 & Messages.CoordinateSeparator() & Val(SharedState.CadData(i, 4)) + 50000
                        ListBox1.Items.Add(str)
                    End If
                End If

MINAMI3:
            End If
        Next i


        ' Same counting rule as in the first pass, with each listed point adding at most 1 to ck,
        ' but the partners are now rows tagged 2.
        ck = 0
        For k = 0 To ListBox1.Items.Count - 1
            str = ListBox1.Items.Item(k).ToString
            Ten_X = Val(VB.Left(str, InStr(str, Messages.CoordinateSeparator(), CompareMethod.Binary) - 1)) - 50000
            Ten_Y = Val(Mid(str, InStr(str, Messages.CoordinateSeparator()) + 1)) - 50000

            For i = 1 To SharedState.LineCount
                ' Start points of tagged-2 rows of type 4 or 6 are tested before end points of
                ' tagged-2 type 4 rows; the first hit ends the row loop for this point.
                If SharedState.CadData(i, 8) = 2 And (SharedState.CadData(i, 0) = 4 Or SharedState.CadData(i, 0) = 6) Then
                    If Ten_X >= SharedState.CadData(i, 1) - SharedState.SakuzuGosa And
                               Ten_X <= SharedState.CadData(i, 1) + SharedState.SakuzuGosa And
                               Ten_Y >= SharedState.CadData(i, 2) - SharedState.SakuzuGosa And
                               Ten_Y <= SharedState.CadData(i, 2) + SharedState.SakuzuGosa Then
                        ck = ck + 1
                        Exit For
                    End If
                End If

                If SharedState.CadData(i, 8) = 2 And SharedState.CadData(i, 0) = 4 Then
                    If Ten_X >= SharedState.CadData(i, 3) - SharedState.SakuzuGosa And
                           Ten_X <= SharedState.CadData(i, 3) + SharedState.SakuzuGosa And
                           Ten_Y >= SharedState.CadData(i, 4) - SharedState.SakuzuGosa And
                                Ten_Y <= SharedState.CadData(i, 4) + SharedState.SakuzuGosa Then
                        ck = ck + 1
                        Exit For
                    End If
                End If
            Next
        Next k

        ' Same zero guard as for index 1, so an empty tagged-3 list yields 0 instead of a division
        ' by zero.
        If ck = 0 Then
            SharedState.TyokaHasiraRitu(2) = 0
        Else
            ' Same two-decimal truncation as for index 1; for example, 3 matched of 4 points
            ' stores 0.75.
            SharedState.TyokaHasiraRitu(2) = Fix(ck / ListBox1.Items.Count * 100) / 100
        End If

    End Sub
End Class
End Namespace
