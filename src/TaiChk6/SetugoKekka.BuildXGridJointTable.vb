' Fills the shared joint tables KenkokuSetugo1 and KenkokuSetugo2 for one selected X grid line by
' matching CAD line records against coordinates listed in ListBox2. For each qualifying grid row,
' each list entry is decoded into a coordinate, and every CAD record of type 4, 41 or 6 is tested
' against that coordinate and the grid line's own coordinate within the SakuzuGosa tolerance.
' CadData column 8 chooses table 1 or table 2, and a match writes into row i + 1 of that table.
' All inputs and outputs live in StructuralCalc.SharedState, so those arrays, counts and ListBox2
' must be filled before the call.
Namespace TaiChk6
Partial Public Class SetugoKekka
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Writes only the cells of matched rows and clears nothing itself, so a row or column that no
    ''' record matches keeps whatever the table held before the call. When several CAD records match
    ''' the same list entry and side, the one with the highest j is written last and its values
    ''' remain.
    ''' </summary>
    Private Sub BuildXGridJointTable()

        ' Rows of SinData and CadData are read from index 1, so row 0 of either array is never
        ' examined here.
        Dim s As Integer = 1


        ' Every SinData row is tested, so if several rows pass the filter below, each one runs the
        ' full list and CAD scan and can overwrite cells written for an earlier row.
        For i2 = s To StructuralCalc.SharedState.SinCount

            ' Runs only in the display mode where AxisDisplay is 2, for rows of type 1 whose
            ' column 9 equals XTori. SinData(i2, 1) then serves as the grid line's own coordinate
            ' in every endpoint test below. VB And does not short-circuit, so all three operands
            ' are evaluated on each pass.
            If StructuralCalc.SharedState.AxisDisplay = 2 And StructuralCalc.SharedState.SinData(i2, 0) = 1 And StructuralCalc.SharedState.SinData(i2, 9) = StructuralCalc.SharedState.XTori Then

                ' Each list entry is text that decodes as (Val(text) - 500000) / 10. For example
                ' "530000" gives 3000 and "499000" gives -100. Text that Val cannot read as a
                ' number gives 0, which decodes to -50000. Entry i is stored in table row i + 1.
                For i = 0 To ListBox2.Items.Count - 1

                    ' Handling entry index 50 jumps straight to SetugoSonzai. That leaves the
                    ' list, CAD and grid loops at once, so only entries 0 to 49 (table rows 1 to
                    ' 50) are filled, and no further grid rows are visited after the jump.
                    If i = 50 Then GoTo SetugoSonzai


                    ' Every CAD record is checked against the current grid coordinate and list
                    ' coordinate, with no early exit after the first match.
                    For j = 1 To StructuralCalc.SharedState.LineCount

                        ' Only record types 4, 41 and 6 can contribute. Any other type is ignored.
                        If StructuralCalc.SharedState.CadData(j, 0) = 4 Or StructuralCalc.SharedState.CadData(j, 0) = 41 Or StructuralCalc.SharedState.CadData(j, 0) = 6 Then
                            ' Column 8 routes the record: 1 writes to KenkokuSetugo1, and 2 (the
                            ' ElseIf further down) writes to KenkokuSetugo2. Any other value
                            ' writes nothing.
                            If StructuralCalc.SharedState.CadData(j, 8) = 1 Then

                                ' First case: a type 4 record whose two x values (columns 1 and 3)
                                ' both lie on the grid line and whose start y (column 2) lies on
                                ' the list coordinate. With SakuzuGosa 5, grid 3000 and entry
                                ' 3000, both ranges are 2995 to 3005. Because this test comes
                                ' first, a record whose start and end both match always lands
                                ' here, never in the end-point case.
                                If StructuralCalc.SharedState.CadData(j, 0) = 4 And (StructuralCalc.SharedState.CadData(j, 1) >= (StructuralCalc.SharedState.SinData(i2, 1) - StructuralCalc.SharedState.SakuzuGosa) And StructuralCalc.SharedState.CadData(j, 1) <= (StructuralCalc.SharedState.SinData(i2, 1) + StructuralCalc.SharedState.SakuzuGosa)) And (StructuralCalc.SharedState.CadData(j, 3) >= (StructuralCalc.SharedState.SinData(i2, 1) - StructuralCalc.SharedState.SakuzuGosa) And StructuralCalc.SharedState.CadData(j, 3) <= (StructuralCalc.SharedState.SinData(i2, 1) + StructuralCalc.SharedState.SakuzuGosa)) And StructuralCalc.SharedState.CadData(j, 2) >= ((Val(ListBox2.Items(i).ToString) - 500000) / 10 - StructuralCalc.SharedState.SakuzuGosa) And StructuralCalc.SharedState.CadData(j, 2) <= ((Val(ListBox2.Items(i).ToString) - 500000) / 10 + StructuralCalc.SharedState.SakuzuGosa) Then

                                    ' Finds the label for this list coordinate. Every type 2
                                    ' SinData row whose column 2 is within tolerance copies its
                                    ' columns 9 and 18 into columns 0 and 20. The last such row
                                    ' wins, and if none matches, those two cells are left
                                    ' unchanged.
                                    For k = 1 To StructuralCalc.SharedState.SinCount
                                        If StructuralCalc.SharedState.SinData(k, 0) = 2 And StructuralCalc.SharedState.SinData(k, 2) >= ((Val(ListBox2.Items(i).ToString) - 500000) / 10 - StructuralCalc.SharedState.SakuzuGosa) And StructuralCalc.SharedState.SinData(k, 2) <= ((Val(ListBox2.Items(i).ToString) - 500000) / 10 + StructuralCalc.SharedState.SakuzuGosa) Then

                                            StructuralCalc.SharedState.KenkokuSetugo1(i + 1, 0) = StructuralCalc.SharedState.SinData(k, 9)
                                            StructuralCalc.SharedState.KenkokuSetugo1(i + 1, 20) = StructuralCalc.SharedState.SinData(k, 18)


                                        End If
                                    Next

                                    ' The decoded coordinate is stored before the length check, so
                                    ' a short record that is skipped below still records it.
                                    StructuralCalc.SharedState.KenkokuSetugo1(i + 1, 1) = (Val(ListBox2.Items(i).ToString) - 500000) / 10


                                    ' The straight-line length between the record's two endpoints,
                                    ' truncated toward zero by Fix. For example, endpoints (3000,
                                    ' 1000) and (3000, 1898.6) give 898.6 and therefore 898. The
                                    ' result overwrites the shared SumSyahen each time.
                                    StructuralCalc.SharedState.SumSyahen = Fix(System.Math.Sqrt((StructuralCalc.SharedState.CadData(j, 3) - StructuralCalc.SharedState.CadData(j, 1)) ^ 2 + (StructuralCalc.SharedState.CadData(j, 4) - StructuralCalc.SharedState.CadData(j, 2)) ^ 2))


                                    ' Miman900Chk selects the cut-off for short records: 899 when
                                    ' False and 599 when True. With False, a length of 898 counts
                                    ' as short and 899 does not. With True, 598 is short and 600
                                    ' is not.
                                    If StructuralCalc.SharedState.Miman900Chk = False Then
                                        If StructuralCalc.SharedState.SumSyahen < 899 Then


                                            ' For a short record, DFRenkabe decides the skip. When
                                            ' it is True, only records whose column 33 reads as 5
                                            ' skip the attribute columns. When it is False, every
                                            ' short record skips them. A skipped record leaves
                                            ' columns 2, 3, 28 and 30 of the row untouched.
                                            If StructuralCalc.SharedState.DFRenkabe = True Then
                                                If Val(StructuralCalc.SharedState.CadData(j, 33)) = 5 Then GoTo scp2
                                            Else
                                                GoTo scp2
                                            End If


                                        End If

                                    Else
                                        If StructuralCalc.SharedState.SumSyahen < 599 Then
                                            If StructuralCalc.SharedState.DFRenkabe = True Then
                                                If Val(StructuralCalc.SharedState.CadData(j, 33)) = 5 Then GoTo scp2
                                            Else
                                                GoTo scp2
                                            End If
                                        End If

                                    End If


                                    ' The start-side attribute pair is written only when column 20
                                    ' is 0. Column 3 is column 13 offset by 30, so a column 13
                                    ' value of 2 stores 32.
                                    If StructuralCalc.SharedState.CadData(j, 20) = 0 Then
                                        StructuralCalc.SharedState.KenkokuSetugo1(i + 1, 2) = StructuralCalc.SharedState.CadData(j, 65)
                                        StructuralCalc.SharedState.KenkokuSetugo1(i + 1, 3) = 30 + StructuralCalc.SharedState.CadData(j, 13)
                                    End If

                                    ' Column 28 is copied for every record that was not skipped as
                                    ' short, whatever column 20 holds.
                                    StructuralCalc.SharedState.KenkokuSetugo1(i + 1, 28) = StructuralCalc.SharedState.CadData(j, 16)

                                    ' Column 39 falls back to 構造横階高(1) when it reads as 0; text
                                    ' Val cannot parse also reads as 0. Table 1 always uses
                                    ' element 1 of 構造横階高, and table 2 uses element 2.
                                    If (Val(StructuralCalc.SharedState.CadData(j, 39)) = 0) Or (Val(StructuralCalc.SharedState.CadData(j, 39)) = StructuralCalc.SharedState.構造横階高(1)) Then

                                        StructuralCalc.SharedState.KenkokuSetugo1(i + 1, 30) = StructuralCalc.SharedState.構造横階高(1)


                                    Else
                                        StructuralCalc.SharedState.KenkokuSetugo1(i + 1, 30) = StructuralCalc.SharedState.CadData(j, 39)

                                    End If
' Reached both after the attribute writes and from the short-record skips, so column 15 is set for
' every matching record.
scp2:

                                    ' Every branch that matches a record stores the result of
                                    ' Messages.isr() in column 15, including the short-record
                                    ' path.
                                    StructuralCalc.SharedState.KenkokuSetugo1(i + 1, 15) = StructuralCalc.Messages.isr()

                                ElseIf StructuralCalc.SharedState.CadData(j, 0) = 4 And (StructuralCalc.SharedState.CadData(j, 1) >= (StructuralCalc.SharedState.SinData(i2, 1) - StructuralCalc.SharedState.SakuzuGosa) And StructuralCalc.SharedState.CadData(j, 1) <= (StructuralCalc.SharedState.SinData(i2, 1) + StructuralCalc.SharedState.SakuzuGosa)) And (StructuralCalc.SharedState.CadData(j, 3) >= (StructuralCalc.SharedState.SinData(i2, 1) - StructuralCalc.SharedState.SakuzuGosa) And StructuralCalc.SharedState.CadData(j, 3) <= (StructuralCalc.SharedState.SinData(i2, 1) + StructuralCalc.SharedState.SakuzuGosa)) And StructuralCalc.SharedState.CadData(j, 4) >= ((Val(ListBox2.Items(i).ToString) - 500000) / 10 - StructuralCalc.SharedState.SakuzuGosa) And StructuralCalc.SharedState.CadData(j, 4) <= ((Val(ListBox2.Items(i).ToString) - 500000) / 10 + StructuralCalc.SharedState.SakuzuGosa) Then

                                    ' Second case: both x values are on the grid line, but only
                                    ' the end y (column 4) matches the list coordinate. It is
                                    ' reached only when the start y did not match. It mirrors the
                                    ' first case but writes the end-side cells 4, 5, 29 and 31
                                    ' instead of 2, 3, 28 and 30, so one row can hold a start-side
                                    ' record and an end-side record together.
                                    For k = 1 To StructuralCalc.SharedState.SinCount
                                        If StructuralCalc.SharedState.SinData(k, 0) = 2 And StructuralCalc.SharedState.SinData(k, 2) >= ((Val(ListBox2.Items(i).ToString) - 500000) / 10 - StructuralCalc.SharedState.SakuzuGosa) And StructuralCalc.SharedState.SinData(k, 2) <= ((Val(ListBox2.Items(i).ToString) - 500000) / 10 + StructuralCalc.SharedState.SakuzuGosa) Then

                                            StructuralCalc.SharedState.KenkokuSetugo1(i + 1, 0) = StructuralCalc.SharedState.SinData(k, 9)
                                            StructuralCalc.SharedState.KenkokuSetugo1(i + 1, 20) = StructuralCalc.SharedState.SinData(k, 18)
                                        End If
                                    Next

                                    StructuralCalc.SharedState.KenkokuSetugo1(i + 1, 1) = (Val(ListBox2.Items(i).ToString) - 500000) / 10

                                    ' Same length and cut-off rule as the start-side case, except
                                    ' that the skip lands on scp3 and bypasses only the end-side
                                    ' attribute cells.
                                    StructuralCalc.SharedState.SumSyahen = Fix(System.Math.Sqrt((StructuralCalc.SharedState.CadData(j, 3) - StructuralCalc.SharedState.CadData(j, 1)) ^ 2 + (StructuralCalc.SharedState.CadData(j, 4) - StructuralCalc.SharedState.CadData(j, 2)) ^ 2))
                                    If StructuralCalc.SharedState.Miman900Chk = False Then
                                        If StructuralCalc.SharedState.SumSyahen < 899 Then

                                            If StructuralCalc.SharedState.DFRenkabe = True Then
                                                If Val(StructuralCalc.SharedState.CadData(j, 33)) = 5 Then GoTo scp3
                                            Else
                                                GoTo scp3
                                            End If


                                        End If

                                    Else
                                        If StructuralCalc.SharedState.SumSyahen < 599 Then
                                            If StructuralCalc.SharedState.DFRenkabe = True Then
                                                If Val(StructuralCalc.SharedState.CadData(j, 33)) = 5 Then GoTo scp3
                                            Else
                                                GoTo scp3
                                            End If
                                        End If
                                    End If

                                    ' End-side copy of the column 20 gate: column 65 goes to cell
                                    ' 4, and column 13 plus 30 goes to cell 5.
                                    If StructuralCalc.SharedState.CadData(j, 20) = 0 Then
                                        StructuralCalc.SharedState.KenkokuSetugo1(i + 1, 4) = StructuralCalc.SharedState.CadData(j, 65)


                                        StructuralCalc.SharedState.KenkokuSetugo1(i + 1, 5) = 30 + StructuralCalc.SharedState.CadData(j, 13)

                                    End If

                                    ' Column 16 goes to cell 29 here, while a start-side match
                                    ' uses cell 28.
                                    StructuralCalc.SharedState.KenkokuSetugo1(i + 1, 29) = StructuralCalc.SharedState.CadData(j, 16)

                                    ' Same fallback as the start side, this time filling cell 31
                                    ' from 構造横階高(1) or column 39.
                                    If (Val(StructuralCalc.SharedState.CadData(j, 39)) = 0) Or (Val(StructuralCalc.SharedState.CadData(j, 39)) = StructuralCalc.SharedState.構造横階高(1)) Then

                                        StructuralCalc.SharedState.KenkokuSetugo1(i + 1, 31) = StructuralCalc.SharedState.構造横階高(1)

                                    Else
                                        StructuralCalc.SharedState.KenkokuSetugo1(i + 1, 31) = StructuralCalc.SharedState.CadData(j, 39)

                                    End If
scp3:
                                    StructuralCalc.SharedState.KenkokuSetugo1(i + 1, 15) = StructuralCalc.Messages.isr()

                                ElseIf (StructuralCalc.SharedState.CadData(j, 0) = 4 Or StructuralCalc.SharedState.CadData(j, 0) = 41) And ((StructuralCalc.SharedState.CadData(j, 1) >= (StructuralCalc.SharedState.SinData(i2, 1) - StructuralCalc.SharedState.SakuzuGosa) And StructuralCalc.SharedState.CadData(j, 1) <= (StructuralCalc.SharedState.SinData(i2, 1) + StructuralCalc.SharedState.SakuzuGosa)) And StructuralCalc.SharedState.CadData(j, 2) >= ((Val(ListBox2.Items(i).ToString) - 500000) / 10 - StructuralCalc.SharedState.SakuzuGosa) And StructuralCalc.SharedState.CadData(j, 2) <= ((Val(ListBox2.Items(i).ToString) - 500000) / 10 + StructuralCalc.SharedState.SakuzuGosa) Or (StructuralCalc.SharedState.CadData(j, 3) >= (StructuralCalc.SharedState.SinData(i2, 1) - StructuralCalc.SharedState.SakuzuGosa) And StructuralCalc.SharedState.CadData(j, 3) <= (StructuralCalc.SharedState.SinData(i2, 1) + StructuralCalc.SharedState.SakuzuGosa)) And StructuralCalc.SharedState.CadData(j, 4) >= ((Val(ListBox2.Items(i).ToString) - 500000) / 10 - StructuralCalc.SharedState.SakuzuGosa) And StructuralCalc.SharedState.CadData(j, 4) <= ((Val(ListBox2.Items(i).ToString) - 500000) / 10 + StructuralCalc.SharedState.SakuzuGosa)) Then


                                    ' Third case: type 4 or 41 records with either endpoint on the
                                    ' joint. In VB, And binds tighter than Or, so the test is
                                    ' (start x on grid and start y on the coordinate) Or (end x on
                                    ' grid and end y on the coordinate). Type 4 records reach here
                                    ' only when their two x values do not both lie on the grid
                                    ' line. This case writes just the label, the coordinate and
                                    ' column 15, with no length test or attribute cells.
                                    For k = 1 To StructuralCalc.SharedState.SinCount

                                        If StructuralCalc.SharedState.SinData(k, 0) = 2 And StructuralCalc.SharedState.SinData(k, 2) >= ((Val(ListBox2.Items(i).ToString) - 500000) / 10 - StructuralCalc.SharedState.SakuzuGosa) And StructuralCalc.SharedState.SinData(k, 2) <= ((Val(ListBox2.Items(i).ToString) - 500000) / 10 + StructuralCalc.SharedState.SakuzuGosa) Then

                                            StructuralCalc.SharedState.KenkokuSetugo1(i + 1, 0) = StructuralCalc.SharedState.SinData(k, 9)
                                            StructuralCalc.SharedState.KenkokuSetugo1(i + 1, 20) = StructuralCalc.SharedState.SinData(k, 18)
                                        End If
                                    Next

                                    StructuralCalc.SharedState.KenkokuSetugo1(i + 1, 1) = (Val(ListBox2.Items(i).ToString) - 500000) / 10


                                    StructuralCalc.SharedState.KenkokuSetugo1(i + 1, 15) = StructuralCalc.Messages.isr()


                                ElseIf StructuralCalc.SharedState.CadData(j, 0) = 6 And StructuralCalc.SharedState.CadData(j, 1) >= (StructuralCalc.SharedState.SinData(i2, 1) - StructuralCalc.SharedState.SakuzuGosa) And StructuralCalc.SharedState.CadData(j, 1) <= (StructuralCalc.SharedState.SinData(i2, 1) + StructuralCalc.SharedState.SakuzuGosa) And StructuralCalc.SharedState.CadData(j, 2) >= ((Val(ListBox2.Items(i).ToString) - 500000) / 10 - StructuralCalc.SharedState.SakuzuGosa) And StructuralCalc.SharedState.CadData(j, 2) <= ((Val(ListBox2.Items(i).ToString) - 500000) / 10 + StructuralCalc.SharedState.SakuzuGosa) Then

                                    ' Fourth case: a type 6 record treated as a single point,
                                    ' (column 1, column 2). It must sit on the grid line at the
                                    ' list coordinate and fills the same minimal cells as the
                                    ' third case.
                                    For k = 1 To StructuralCalc.SharedState.SinCount
                                        If StructuralCalc.SharedState.SinData(k, 0) = 2 And StructuralCalc.SharedState.SinData(k, 2) >= ((Val(ListBox2.Items(i).ToString) - 500000) / 10 - StructuralCalc.SharedState.SakuzuGosa) And StructuralCalc.SharedState.SinData(k, 2) <= ((Val(ListBox2.Items(i).ToString) - 500000) / 10 + StructuralCalc.SharedState.SakuzuGosa) Then

                                            StructuralCalc.SharedState.KenkokuSetugo1(i + 1, 0) = StructuralCalc.SharedState.SinData(k, 9)
                                            StructuralCalc.SharedState.KenkokuSetugo1(i + 1, 20) = StructuralCalc.SharedState.SinData(k, 18)

                                        End If
                                    Next

                                    StructuralCalc.SharedState.KenkokuSetugo1(i + 1, 1) = (Val(ListBox2.Items(i).ToString) - 500000) / 10
                                    StructuralCalc.SharedState.KenkokuSetugo1(i + 1, 15) = StructuralCalc.Messages.isr()

                                End If

                            ElseIf StructuralCalc.SharedState.CadData(j, 8) = 2 Then

                                ' Mirror of the start-side case for column 8 equal to 2. It writes
                                ' KenkokuSetugo2 and uses 構造横階高(2) for the cell 30 fallback.
                                If StructuralCalc.SharedState.CadData(j, 0) = 4 And (StructuralCalc.SharedState.CadData(j, 1) >= (StructuralCalc.SharedState.SinData(i2, 1) - StructuralCalc.SharedState.SakuzuGosa) And StructuralCalc.SharedState.CadData(j, 1) <= (StructuralCalc.SharedState.SinData(i2, 1) + StructuralCalc.SharedState.SakuzuGosa)) And (StructuralCalc.SharedState.CadData(j, 3) >= (StructuralCalc.SharedState.SinData(i2, 1) - StructuralCalc.SharedState.SakuzuGosa) And StructuralCalc.SharedState.CadData(j, 3) <= (StructuralCalc.SharedState.SinData(i2, 1) + StructuralCalc.SharedState.SakuzuGosa)) And StructuralCalc.SharedState.CadData(j, 2) >= ((Val(ListBox2.Items(i).ToString) - 500000) / 10 - StructuralCalc.SharedState.SakuzuGosa) And StructuralCalc.SharedState.CadData(j, 2) <= ((Val(ListBox2.Items(i).ToString) - 500000) / 10 + StructuralCalc.SharedState.SakuzuGosa) Then

                                    For k = 1 To StructuralCalc.SharedState.SinCount
                                        If StructuralCalc.SharedState.SinData(k, 0) = 2 And StructuralCalc.SharedState.SinData(k, 2) >= ((Val(ListBox2.Items(i).ToString) - 500000) / 10 - StructuralCalc.SharedState.SakuzuGosa) And StructuralCalc.SharedState.SinData(k, 2) <= ((Val(ListBox2.Items(i).ToString) - 500000) / 10 + StructuralCalc.SharedState.SakuzuGosa) Then

                                            StructuralCalc.SharedState.KenkokuSetugo2(i + 1, 0) = StructuralCalc.SharedState.SinData(k, 9)
                                            StructuralCalc.SharedState.KenkokuSetugo2(i + 1, 20) = StructuralCalc.SharedState.SinData(k, 18)

                                        End If
                                    Next

                                    StructuralCalc.SharedState.KenkokuSetugo2(i + 1, 1) = (Val(ListBox2.Items(i).ToString) - 500000) / 10


                                    ' Same truncated length as for table 1. It again overwrites
                                    ' the shared SumSyahen, and its value is compared with the 899
                                    ' or 599 cut-off below.
                                    StructuralCalc.SharedState.SumSyahen = Fix(System.Math.Sqrt((StructuralCalc.SharedState.CadData(j, 3) - StructuralCalc.SharedState.CadData(j, 1)) ^ 2 + (StructuralCalc.SharedState.CadData(j, 4) - StructuralCalc.SharedState.CadData(j, 2)) ^ 2))


                                    If StructuralCalc.SharedState.Miman900Chk = False Then
                                        If StructuralCalc.SharedState.SumSyahen < 899 Then

                                            If StructuralCalc.SharedState.DFRenkabe = True Then
                                                If Val(StructuralCalc.SharedState.CadData(j, 33)) = 5 Then GoTo scp4
                                            Else
                                                GoTo scp4
                                            End If


                                        End If

                                    Else
                                        If StructuralCalc.SharedState.SumSyahen < 599 Then
                                            If StructuralCalc.SharedState.DFRenkabe = True Then
                                                If Val(StructuralCalc.SharedState.CadData(j, 33)) = 5 Then GoTo scp4
                                            Else
                                                GoTo scp4
                                            End If
                                        End If

                                    End If

                                    ' Start-side attribute pair for table 2, gated on column 20
                                    ' being 0 as in table 1.
                                    If StructuralCalc.SharedState.CadData(j, 20) = 0 Then
                                        StructuralCalc.SharedState.KenkokuSetugo2(i + 1, 2) = StructuralCalc.SharedState.CadData(j, 65)
                                        StructuralCalc.SharedState.KenkokuSetugo2(i + 1, 3) = 30 + StructuralCalc.SharedState.CadData(j, 13)
                                    End If

                                    StructuralCalc.SharedState.KenkokuSetugo2(i + 1, 28) = StructuralCalc.SharedState.CadData(j, 16)

                                    '上と同じ
                                    If (Val(StructuralCalc.SharedState.CadData(j, 39)) = 0) Or (Val(StructuralCalc.SharedState.CadData(j, 39)) = StructuralCalc.SharedState.構造横階高(2)) Then

                                        StructuralCalc.SharedState.KenkokuSetugo2(i + 1, 30) = StructuralCalc.SharedState.構造横階高(2)

                                    Else
                                        StructuralCalc.SharedState.KenkokuSetugo2(i + 1, 30) = StructuralCalc.SharedState.CadData(j, 39)

                                    End If
' Short table 2 records jump here, skipping cells 2, 3, 28 and 30 but still setting column 15.
scp4:

                                    StructuralCalc.SharedState.KenkokuSetugo2(i + 1, 15) = StructuralCalc.Messages.isr()

                                ElseIf StructuralCalc.SharedState.CadData(j, 0) = 4 And (StructuralCalc.SharedState.CadData(j, 1) >= (StructuralCalc.SharedState.SinData(i2, 1) - StructuralCalc.SharedState.SakuzuGosa) And StructuralCalc.SharedState.CadData(j, 1) <= (StructuralCalc.SharedState.SinData(i2, 1) + StructuralCalc.SharedState.SakuzuGosa)) And (StructuralCalc.SharedState.CadData(j, 3) >= (StructuralCalc.SharedState.SinData(i2, 1) - StructuralCalc.SharedState.SakuzuGosa) And StructuralCalc.SharedState.CadData(j, 3) <= (StructuralCalc.SharedState.SinData(i2, 1) + StructuralCalc.SharedState.SakuzuGosa)) And StructuralCalc.SharedState.CadData(j, 4) >= ((Val(ListBox2.Items(i).ToString) - 500000) / 10 - StructuralCalc.SharedState.SakuzuGosa) And StructuralCalc.SharedState.CadData(j, 4) <= ((Val(ListBox2.Items(i).ToString) - 500000) / 10 + StructuralCalc.SharedState.SakuzuGosa) Then

                                    ' End-side mirror for table 2. It is reached only when the
                                    ' start y did not match and the end y did, and it fills cells
                                    ' 4, 5, 29 and 31.
                                    For k = 1 To StructuralCalc.SharedState.SinCount
                                        If StructuralCalc.SharedState.SinData(k, 0) = 2 And StructuralCalc.SharedState.SinData(k, 2) >= ((Val(ListBox2.Items(i).ToString) - 500000) / 10 - StructuralCalc.SharedState.SakuzuGosa) And StructuralCalc.SharedState.SinData(k, 2) <= ((Val(ListBox2.Items(i).ToString) - 500000) / 10 + StructuralCalc.SharedState.SakuzuGosa) Then

                                            StructuralCalc.SharedState.KenkokuSetugo2(i + 1, 0) = StructuralCalc.SharedState.SinData(k, 9)
                                            StructuralCalc.SharedState.KenkokuSetugo2(i + 1, 20) = StructuralCalc.SharedState.SinData(k, 18)

                                        End If
                                    Next

                                    StructuralCalc.SharedState.KenkokuSetugo2(i + 1, 1) = (Val(ListBox2.Items(i).ToString) - 500000) / 10

                                    ' Length and cut-off rule identical to the other type 4 cases,
                                    ' with the skip landing on scp5.
                                    StructuralCalc.SharedState.SumSyahen = Fix(System.Math.Sqrt((StructuralCalc.SharedState.CadData(j, 3) - StructuralCalc.SharedState.CadData(j, 1)) ^ 2 + (StructuralCalc.SharedState.CadData(j, 4) - StructuralCalc.SharedState.CadData(j, 2)) ^ 2))
                                    If StructuralCalc.SharedState.Miman900Chk = False Then
                                        If StructuralCalc.SharedState.SumSyahen < 899 Then

                                            If StructuralCalc.SharedState.DFRenkabe = True Then
                                                If Val(StructuralCalc.SharedState.CadData(j, 33)) = 5 Then GoTo scp5
                                            Else
                                                GoTo scp5
                                            End If


                                        End If

                                    Else
                                        If StructuralCalc.SharedState.SumSyahen < 599 Then
                                            If StructuralCalc.SharedState.DFRenkabe = True Then
                                                If Val(StructuralCalc.SharedState.CadData(j, 33)) = 5 Then GoTo scp5
                                            Else
                                                GoTo scp5
                                            End If
                                        End If
                                    End If

                                    ' End-side attribute pair for table 2. Column 65 goes to cell
                                    ' 4 and column 13 plus 30 goes to cell 5, only when column 20
                                    ' is 0.
                                    If StructuralCalc.SharedState.CadData(j, 20) = 0 Then
                                        StructuralCalc.SharedState.KenkokuSetugo2(i + 1, 4) = StructuralCalc.SharedState.CadData(j, 65)

                                        StructuralCalc.SharedState.KenkokuSetugo2(i + 1, 5) = 30 + StructuralCalc.SharedState.CadData(j, 13)

                                    End If

                                    StructuralCalc.SharedState.KenkokuSetugo2(i + 1, 29) = StructuralCalc.SharedState.CadData(j, 16)

                                    ' Cell 31 of table 2 falls back to 構造横階高(2) when column 39
                                    ' reads as 0.
                                    If (Val(StructuralCalc.SharedState.CadData(j, 39)) = 0) Or (Val(StructuralCalc.SharedState.CadData(j, 39)) = StructuralCalc.SharedState.構造横階高(2)) Then

                                        StructuralCalc.SharedState.KenkokuSetugo2(i + 1, 31) = StructuralCalc.SharedState.構造横階高(2)

                                    Else
                                        StructuralCalc.SharedState.KenkokuSetugo2(i + 1, 31) = StructuralCalc.SharedState.CadData(j, 39)

                                    End If
scp5:

                                    StructuralCalc.SharedState.KenkokuSetugo2(i + 1, 15) = StructuralCalc.Messages.isr()


                                ElseIf (StructuralCalc.SharedState.CadData(j, 0) = 4 Or StructuralCalc.SharedState.CadData(j, 0) = 41) And ((StructuralCalc.SharedState.CadData(j, 1) >= (StructuralCalc.SharedState.SinData(i2, 1) - StructuralCalc.SharedState.SakuzuGosa) And StructuralCalc.SharedState.CadData(j, 1) <= (StructuralCalc.SharedState.SinData(i2, 1) + StructuralCalc.SharedState.SakuzuGosa)) And StructuralCalc.SharedState.CadData(j, 2) >= ((Val(ListBox2.Items(i).ToString) - 500000) / 10 - StructuralCalc.SharedState.SakuzuGosa) And StructuralCalc.SharedState.CadData(j, 2) <= ((Val(ListBox2.Items(i).ToString) - 500000) / 10 + StructuralCalc.SharedState.SakuzuGosa) Or (StructuralCalc.SharedState.CadData(j, 3) >= (StructuralCalc.SharedState.SinData(i2, 1) - StructuralCalc.SharedState.SakuzuGosa) And StructuralCalc.SharedState.CadData(j, 3) <= (StructuralCalc.SharedState.SinData(i2, 1) + StructuralCalc.SharedState.SakuzuGosa)) And StructuralCalc.SharedState.CadData(j, 4) >= ((Val(ListBox2.Items(i).ToString) - 500000) / 10 - StructuralCalc.SharedState.SakuzuGosa) And StructuralCalc.SharedState.CadData(j, 4) <= ((Val(ListBox2.Items(i).ToString) - 500000) / 10 + StructuralCalc.SharedState.SakuzuGosa)) Then


                                    ' Either-endpoint case for table 2, with the same
                                    ' And-before-Or grouping as the table 1 version. It fills only
                                    ' the label, the coordinate and column 15.
                                    For k = 1 To StructuralCalc.SharedState.SinCount

                                        If StructuralCalc.SharedState.SinData(k, 0) = 2 And StructuralCalc.SharedState.SinData(k, 2) >= ((Val(ListBox2.Items(i).ToString) - 500000) / 10 - StructuralCalc.SharedState.SakuzuGosa) And StructuralCalc.SharedState.SinData(k, 2) <= ((Val(ListBox2.Items(i).ToString) - 500000) / 10 + StructuralCalc.SharedState.SakuzuGosa) Then

                                            StructuralCalc.SharedState.KenkokuSetugo2(i + 1, 0) = StructuralCalc.SharedState.SinData(k, 9)
                                            StructuralCalc.SharedState.KenkokuSetugo2(i + 1, 20) = StructuralCalc.SharedState.SinData(k, 18)


                                        End If
                                    Next

                                    StructuralCalc.SharedState.KenkokuSetugo2(i + 1, 1) = (Val(ListBox2.Items(i).ToString) - 500000) / 10

                                    StructuralCalc.SharedState.KenkokuSetugo2(i + 1, 15) = StructuralCalc.Messages.isr()

                                ElseIf StructuralCalc.SharedState.CadData(j, 0) = 6 And StructuralCalc.SharedState.CadData(j, 1) >= (StructuralCalc.SharedState.SinData(i2, 1) - StructuralCalc.SharedState.SakuzuGosa) And StructuralCalc.SharedState.CadData(j, 1) <= (StructuralCalc.SharedState.SinData(i2, 1) + StructuralCalc.SharedState.SakuzuGosa) And StructuralCalc.SharedState.CadData(j, 2) >= ((Val(ListBox2.Items(i).ToString) - 500000) / 10 - StructuralCalc.SharedState.SakuzuGosa) And StructuralCalc.SharedState.CadData(j, 2) <= ((Val(ListBox2.Items(i).ToString) - 500000) / 10 + StructuralCalc.SharedState.SakuzuGosa) Then
                                    ' Single-point type 6 case for table 2. It uses the point in
                                    ' columns 1 and 2 and fills the same minimal cells.
                                    For k = 1 To StructuralCalc.SharedState.SinCount
                                        If StructuralCalc.SharedState.SinData(k, 0) = 2 And StructuralCalc.SharedState.SinData(k, 2) >= ((Val(ListBox2.Items(i).ToString) - 500000) / 10 - StructuralCalc.SharedState.SakuzuGosa) And StructuralCalc.SharedState.SinData(k, 2) <= ((Val(ListBox2.Items(i).ToString) - 500000) / 10 + StructuralCalc.SharedState.SakuzuGosa) Then

                                            StructuralCalc.SharedState.KenkokuSetugo2(i + 1, 0) = StructuralCalc.SharedState.SinData(k, 9)
                                            StructuralCalc.SharedState.KenkokuSetugo2(i + 1, 20) = StructuralCalc.SharedState.SinData(k, 18)

                                        End If
                                    Next

                                    StructuralCalc.SharedState.KenkokuSetugo2(i + 1, 1) = (Val(ListBox2.Items(i).ToString) - 500000) / 10
                                    StructuralCalc.SharedState.KenkokuSetugo2(i + 1, 15) = StructuralCalc.Messages.isr()

                                End If
                            End If

                        End If

                    Next


                Next

            End If

        Next


' Reached after the loops finish normally or from the 50-entry jump, so the count below is set on
' both paths.
SetugoSonzai:




        ' The count is copied from SetugoTenY, not from the number of rows this method wrote, so
        ' SetugoTenY must already hold the intended count when this runs.
        StructuralCalc.SharedState.KenkokuSetugoCount = StructuralCalc.SharedState.SetugoTenY

    End Sub


End Class
End Namespace
