' Builds SetugoKekka/Table3Result/SetugoSiyo grid pairs 1 and 2 from the KenkokuSetugo tables, in
' one pass for each value from 1 to SharedState.NanameSinCount. Each pass clears both
' KenkokuSetugo tables, sets NTori, calls RebuildKenkokuTables and CalculateAllMatches, then
' merges every table row into each grid cell whose headers match it. All data lives in
' SharedState, so that order matters: the tables must be cleared and NTori set before they are
' rebuilt. After the last pass, grid 1 is reconciled against grid 2 cell by cell.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    Private Sub ResolveJunctions()

        Dim s As String
        Dim i As Integer
        Dim j As Integer
        Dim c As Integer
        Dim e As Object
        Dim f As Object
        Dim g As Integer
        Dim stemp1 As String

        s = ""
        stemp1 = ""

        ' With no passes to run, the method returns before touching AxisDisplay or any grid.
        If SharedState.NanameSinCount = 0 Then Exit Sub

        ' This is set once, before any pass. Any read of AxisDisplay inside RebuildKenkokuTables
        ' or CalculateAllMatches therefore sees 3.
        SharedState.AxisDisplay = 3

        ' e and f are the last list index, capped at 49, so at most 50 grid rows and columns are
        ' scanned. With 30 items, e = 29 and grid rows 2..31 are visited. With 60 items, e = 49
        ' and rows 2..51 are visited. With an empty list, e = -1 and the inner loop never runs.
        If listBox1.Items.Count < 51 Then
            e = listBox1.Items.Count - 1
        Else
            e = 49
        End If
        If listBox2.Items.Count < 51 Then
            f = listBox2.Items.Count - 1
        Else
            f = 49
        End If

        For g = 1 To SharedState.NanameSinCount

            ' Each pass clears rows 0..53 and columns 0..29 of both tables. Without this, rows
            ' left from the previous pass could still match and be merged again.
            For i = 0 To 53
                For j = 0 To 29
                    SharedState.KenkokuSetugo1(i, j) = 0
                    SharedState.KenkokuSetugo2(i, j) = 0
                Next
            Next


            ' NTori must hold the pass number before the rebuild, so that each pass builds its
            ' tables for that value.
            SharedState.NTori = g
            RebuildKenkokuTables()
            CalculateAllMatches()

            ' Table rows start at 1, so row 0 of each KenkokuSetugo table is never merged.
            For c = 1 To SharedState.KenkokuSetugoCount
                For i = 0 To CInt(e)
                    For j = 0 To CInt(f)

                        ' s takes column 15 only when Val of it is 0, meaning the text is zero or
                        ' not numeric. A nonzero numeric column 15 leaves s empty, and that empty
                        ' string is what gets compared with Messages.isr().
                        s = ""
                        If Val(SharedState.KenkokuSetugo1(c, 15)) = 0 Then
                            s = SharedState.KenkokuSetugo1(c, 15)
                        End If

                        stemp1 = ""
                        If Val(SharedState.KenkokuSetugo2(c, 15)) = 0 Then
                            stemp1 = SharedState.KenkokuSetugo2(c, 15)
                        End If

                        ' Grid data starts at index 2: row 0 holds the column headers and column 0
                        ' holds the row headers. A cell matches when its row header lies within
                        ' SakuzuGosa of column 1 and its column header lies within SakuzuGosa of
                        ' column 16, bounds included. For example, with SakuzuGosa 0.5 and column
                        ' 1 = 10, row headers from 9.5 through 10.5 match.
                        If Val(SharedState.SetugoKekka1(i + 2, 0)) >= Val(SharedState.KenkokuSetugo1(c, 1)) - SharedState.SakuzuGosa And Val(SharedState.SetugoKekka1(i + 2, 0)) <= Val(SharedState.KenkokuSetugo1(c, 1)) + SharedState.SakuzuGosa And
                            Val(SharedState.SetugoKekka1(0, j + 2)) >= Val(SharedState.KenkokuSetugo1(c, 16)) - SharedState.SakuzuGosa And Val(SharedState.SetugoKekka1(0, j + 2)) <= Val(SharedState.KenkokuSetugo1(c, 16)) + SharedState.SakuzuGosa And s = Messages.isr() Then

                            ' When column 23 is zero, the value comes from column 22 if TasetuTiku
                            ' is 2, otherwise from column 11, and both are rounded. When column 23
                            ' is nonzero, it is copied unrounded, with its label taken from column
                            ' 26.
                            If Val(SharedState.KenkokuSetugo1(c, 23)) = 0 Then
                                If SharedState.TasetuTiku = 2 Then
                                    ' A cell is overwritten only if it is empty or zero, since
                                    ' Val("") is 0, or if it is smaller than the new value. Across
                                    ' all rows and passes the largest value therefore wins.
                                    If Val(SharedState.SetugoKekka1(i + 2, j + 2)) = 0 Or Val(SharedState.SetugoKekka1(i + 2, j + 2)) < Val(SharedState.KenkokuSetugo1(c, 22)) Then
                                        If SharedState.KenkokuSetugo1(c, 22) < 0 Then
                                            ' Fix(x*100 ± 0.5)/100 rounds half away from zero to
                                            ' two decimals. For 2.346: 234.6 + 0.5 = 235.1, Fix
                                            ' gives 235, result 2.35. For -2.346: -235.1, Fix
                                            ' gives -235, result -2.35.
                                            SharedState.SetugoKekka1(i + 2, j + 2) = Fix(SharedState.KenkokuSetugo1(c, 22) * 100 - 0.5) / 100
                                        Else
                                            SharedState.SetugoKekka1(i + 2, j + 2) = Fix(SharedState.KenkokuSetugo1(c, 22) * 100 + 0.5) / 100
                                        End If
                                        ' The label in column 13 is stored only when the value is
                                        ' replaced, so the label always belongs to the value kept.
                                        SharedState.Table3Result1(i + 2, j + 2) = SharedState.KenkokuSetugo1(c, 13)
                                    End If
                                Else
                                    If Val(SharedState.SetugoKekka1(i + 2, j + 2)) = 0 Or Val(SharedState.SetugoKekka1(i + 2, j + 2)) < Val(SharedState.KenkokuSetugo1(c, 11)) Then
                                        If SharedState.KenkokuSetugo1(c, 11) < 0 Then
                                            SharedState.SetugoKekka1(i + 2, j + 2) = Fix(SharedState.KenkokuSetugo1(c, 11) * 100 - 0.5) / 100
                                        Else
                                            SharedState.SetugoKekka1(i + 2, j + 2) = Fix(SharedState.KenkokuSetugo1(c, 11) * 100 + 0.5) / 100
                                        End If
                                        SharedState.Table3Result1(i + 2, j + 2) = SharedState.KenkokuSetugo1(c, 13)
                                    End If
                                End If
                            Else
                                ' The value from column 23 goes in without rounding, and its
                                ' paired label comes from column 26, not column 13.
                                If Val(SharedState.SetugoKekka1(i + 2, j + 2)) = 0 Or Val(SharedState.SetugoKekka1(i + 2, j + 2)) < Val(SharedState.KenkokuSetugo1(c, 23)) Then

                                    SharedState.SetugoKekka1(i + 2, j + 2) = SharedState.KenkokuSetugo1(c, 23)
                                    SharedState.Table3Result1(i + 2, j + 2) = SharedState.KenkokuSetugo1(c, 26)

                                End If
                            End If

                            ' Cells equal to Messages.hnq() are left alone. Every other cell goes
                            ' through the cascade below, which combines its current code with
                            ' columns 28 and 29.
                            If SharedState.SetugoSiyo1(i + 2, j + 2) <> Messages.hnq() Then

                                ' The first branch that applies wins. An existing 1 is never
                                ' changed. A 5 survives only when both columns are 0. If either
                                ' column is 1, the code becomes 1. Trace: cell 0, col28 = 2, col29
                                ' = 0 fails every branch up to the "= 2 and (>= 2 or 0)" test,
                                ' which gives 2. Cell 0 with both columns 0 falls through to 4.
                                If SharedState.KenkokuSetugo1(c, 28) = 0 And SharedState.KenkokuSetugo1(c, 29) = 0 And Val(SharedState.SetugoSiyo1(i + 2, j + 2)) = 5 Then
                                    SharedState.SetugoSiyo1(i + 2, j + 2) = 5
                                ElseIf Val(SharedState.SetugoSiyo1(i + 2, j + 2)) = 1 Then
                                    SharedState.SetugoSiyo1(i + 2, j + 2) = 1
                                ElseIf SharedState.KenkokuSetugo1(c, 28) = 1 Or SharedState.KenkokuSetugo1(c, 29) = 1 Then
                                    SharedState.SetugoSiyo1(i + 2, j + 2) = 1
                                ElseIf (SharedState.KenkokuSetugo1(c, 28) > 2 Or SharedState.KenkokuSetugo1(c, 29) > 2) And Val(SharedState.SetugoSiyo1(i + 2, j + 2)) = 2 Then
                                    SharedState.SetugoSiyo1(i + 2, j + 2) = 2
                                ElseIf (SharedState.KenkokuSetugo1(c, 28) = 0 Or SharedState.KenkokuSetugo1(c, 29) = 0) And Val(SharedState.SetugoSiyo1(i + 2, j + 2)) = 2 Then
                                    SharedState.SetugoSiyo1(i + 2, j + 2) = 2
                                ElseIf (SharedState.KenkokuSetugo1(c, 28) = 2 Or SharedState.KenkokuSetugo1(c, 29) = 2) And (Val(SharedState.SetugoSiyo1(i + 2, j + 2)) >= 2 Or Val(SharedState.SetugoSiyo1(i + 2, j + 2)) = 0) Then
                                    SharedState.SetugoSiyo1(i + 2, j + 2) = 2
                                ElseIf (SharedState.KenkokuSetugo1(c, 28) > 3 Or SharedState.KenkokuSetugo1(c, 29) > 3) And Val(SharedState.SetugoSiyo1(i + 2, j + 2)) = 3 Then
                                    SharedState.SetugoSiyo1(i + 2, j + 2) = 3
                                ElseIf (SharedState.KenkokuSetugo1(c, 28) = 0 Or SharedState.KenkokuSetugo1(c, 29) = 0) And Val(SharedState.SetugoSiyo1(i + 2, j + 2)) = 3 Then
                                    SharedState.SetugoSiyo1(i + 2, j + 2) = 3
                                ElseIf (SharedState.KenkokuSetugo1(c, 28) = 3 Or SharedState.KenkokuSetugo1(c, 29) = 3) And (Val(SharedState.SetugoSiyo1(i + 2, j + 2)) >= 3 Or Val(SharedState.SetugoSiyo1(i + 2, j + 2)) = 0) Then
                                    SharedState.SetugoSiyo1(i + 2, j + 2) = 3
                                Else
                                    SharedState.SetugoSiyo1(i + 2, j + 2) = 4
                                End If

                            End If
                        End If

                        ' Grid 2 uses the same header match against table 2, with stemp1 in place
                        ' of s.
                        If Val(SharedState.SetugoKekka2(i + 2, 0)) >= Val(SharedState.KenkokuSetugo2(c, 1)) - SharedState.SakuzuGosa And Val(SharedState.SetugoKekka2(i + 2, 0)) <= Val(SharedState.KenkokuSetugo2(c, 1)) + SharedState.SakuzuGosa And
                            Val(SharedState.SetugoKekka2(0, j + 2)) >= Val(SharedState.KenkokuSetugo2(c, 16)) - SharedState.SakuzuGosa And Val(SharedState.SetugoKekka2(0, j + 2)) <= Val(SharedState.KenkokuSetugo2(c, 16)) + SharedState.SakuzuGosa And stemp1 = Messages.isr() Then

                            ' Unlike grid 1, this path has no column 23 branch, and it uses column
                            ' 10 instead of 11. When TasetuTiku is 2 but the column 22 comparison
                            ' fails, the ElseIf means column 10 is not tried.
                            If SharedState.TasetuTiku = 2 Then

                                If Val(SharedState.SetugoKekka2(i + 2, j + 2)) = 0 Or Val(SharedState.SetugoKekka2(i + 2, j + 2)) < Val(SharedState.KenkokuSetugo2(c, 22)) Then
                                    If SharedState.KenkokuSetugo2(c, 22) < 0 Then
                                        ' Same two-decimal rounding, half away from zero, as for
                                        ' grid 1.
                                        SharedState.SetugoKekka2(i + 2, j + 2) = Fix(SharedState.KenkokuSetugo2(c, 22) * 100 - 0.5) / 100
                                    Else
                                        SharedState.SetugoKekka2(i + 2, j + 2) = Fix(SharedState.KenkokuSetugo2(c, 22) * 100 + 0.5) / 100
                                    End If
                                    SharedState.Table3Result2(i + 2, j + 2) = SharedState.KenkokuSetugo2(c, 13)
                                End If

                            ElseIf Val(SharedState.SetugoKekka2(i + 2, j + 2)) = 0 Or Val(SharedState.SetugoKekka2(i + 2, j + 2)) < Val(SharedState.KenkokuSetugo2(c, 10)) Then

                                If SharedState.KenkokuSetugo2(c, 10) < 0 Then
                                    SharedState.SetugoKekka2(i + 2, j + 2) = Fix(SharedState.KenkokuSetugo2(c, 10) * 100 - 0.5) / 100
                                Else
                                    SharedState.SetugoKekka2(i + 2, j + 2) = Fix(SharedState.KenkokuSetugo2(c, 10) * 100 + 0.5) / 100
                                End If
                                SharedState.Table3Result2(i + 2, j + 2) = SharedState.KenkokuSetugo2(c, 13)
                            End If

                            ' Same priority cascade as for SetugoSiyo1, driven by columns 28 and
                            ' 29 of table 2.
                            If SharedState.SetugoSiyo2(i + 2, j + 2) <> Messages.hnq() Then

                                If SharedState.KenkokuSetugo2(c, 28) = 0 And SharedState.KenkokuSetugo2(c, 29) = 0 And Val(SharedState.SetugoSiyo2(i + 2, j + 2)) = 5 Then
                                    SharedState.SetugoSiyo2(i + 2, j + 2) = 5
                                ElseIf Val(SharedState.SetugoSiyo2(i + 2, j + 2)) = 1 Then
                                    SharedState.SetugoSiyo2(i + 2, j + 2) = 1
                                ElseIf SharedState.KenkokuSetugo2(c, 28) = 1 Or SharedState.KenkokuSetugo2(c, 29) = 1 Then
                                    SharedState.SetugoSiyo2(i + 2, j + 2) = 1
                                ElseIf (SharedState.KenkokuSetugo2(c, 28) > 2 Or SharedState.KenkokuSetugo2(c, 29) > 2) And Val(SharedState.SetugoSiyo2(i + 2, j + 2)) = 2 Then
                                    SharedState.SetugoSiyo2(i + 2, j + 2) = 2
                                ElseIf (SharedState.KenkokuSetugo2(c, 28) = 0 Or SharedState.KenkokuSetugo2(c, 29) = 0) And Val(SharedState.SetugoSiyo2(i + 2, j + 2)) = 2 Then
                                    SharedState.SetugoSiyo2(i + 2, j + 2) = 2
                                ElseIf (SharedState.KenkokuSetugo2(c, 28) = 2 Or SharedState.KenkokuSetugo2(c, 29) = 2) And (Val(SharedState.SetugoSiyo2(i + 2, j + 2)) >= 2 Or Val(SharedState.SetugoSiyo2(i + 2, j + 2)) = 0) Then
                                    SharedState.SetugoSiyo2(i + 2, j + 2) = 2
                                ElseIf (SharedState.KenkokuSetugo2(c, 28) > 3 Or SharedState.KenkokuSetugo2(c, 29) > 3) And Val(SharedState.SetugoSiyo2(i + 2, j + 2)) = 3 Then
                                    SharedState.SetugoSiyo2(i + 2, j + 2) = 3
                                ElseIf (SharedState.KenkokuSetugo2(c, 28) = 0 Or SharedState.KenkokuSetugo2(c, 29) = 0) And Val(SharedState.SetugoSiyo2(i + 2, j + 2)) = 3 Then
                                    SharedState.SetugoSiyo2(i + 2, j + 2) = 3
                                ElseIf (SharedState.KenkokuSetugo2(c, 28) = 3 Or SharedState.KenkokuSetugo2(c, 29) = 3) And (Val(SharedState.SetugoSiyo2(i + 2, j + 2)) >= 3 Or Val(SharedState.SetugoSiyo2(i + 2, j + 2)) = 0) Then
                                    SharedState.SetugoSiyo2(i + 2, j + 2) = 3
                                Else
                                    SharedState.SetugoSiyo2(i + 2, j + 2) = 4
                                End If

                            End If
                        End If
                    Next
                Next
            Next
        Next


        ' Runs once, after all passes. Where both grids hold nonzero values, grid 1's value is
        ' smaller, and the labels differ, grid 1 takes Messages.imu() followed by grid 2's label
        ' and its value is emptied. For example, 1.20 against 1.50 with different labels leaves
        ' grid 1 empty. The loops start at 0, so the header row and column are compared as well.
        For i = 0 To 52
            For j = 0 To 52
                If Val(SharedState.SetugoKekka1(i, j)) <> 0 And Val(SharedState.SetugoKekka2(i, j)) <> 0 And Val(SharedState.SetugoKekka1(i, j)) < Val(SharedState.SetugoKekka2(i, j)) Then
                    If SharedState.Table3Result1(i, j) <> SharedState.Table3Result2(i, j) Then
                        SharedState.Table3Result1(i, j) = Messages.imu() & SharedState.Table3Result2(i, j)
                        SharedState.SetugoKekka1(i, j) = ""
                    End If
                End If
            Next
        Next


        ' Every grid 1 cell from 1 to 52 whose label starts with a first character equal to
        ' Messages.imu() has its value emptied, including labels that already began that way
        ' before this method ran. Row and column 0 are skipped here.
        For i = 1 To 52
            For j = 1 To 52
                If Strings.Left(SharedState.Table3Result1(i, j), 1) = Messages.imu() Then
                    SharedState.SetugoKekka1(i, j) = ""
                End If
            Next
        Next
    End Sub

End Class
End Namespace
