Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills one row per selected list item, row g + 1 for item g, so row 0 is never written. Lines
    ''' whose column 8 is 1 go to KenkokuSetugo1 and those with 2 go to KenkokuSetugo2. Cells are
    ''' only overwritten here, never cleared, so a row with no matching line keeps whatever it held
    ''' before. When several lines or axes match the same row, the last one scanned wins.
    ''' </summary>
    Private Sub FillKenkokuSetugo()
        ' Holds how many list items are scanned and so bounds g below. The same limit of 50 is
        ' applied to KenkokuSetugoCount at the end, so the count and the filled rows agree.
        Dim SikiriLineCount As Integer

        ' Only rows 1 to 50 are filled, so list items past the 50th are ignored. An empty list
        ' gives 0, and nothing is scanned.
        If listBox1.Items.Count > 50 Then
            SikiriLineCount = 50
        Else
            SikiriLineCount = listBox1.Items.Count
        End If
        ' The axis loop is outermost, so the full item-by-line scan runs again for every
        ' qualifying axis. If two axes both match rows, cells written for the later axis replace
        ' those from the earlier one. SinData rows are read from index 1, and a SinCount of 0 goes
        ' straight to the count at the end.
        For i As Integer = 1 To SharedState.SinCount
            ' AxisDisplay is tested inside the loop. If it is not 1, no row is written, but
            ' KenkokuSetugoCount is still set at the end. Only axes with SinData(i, 0) = 2 and
            ' column 9 equal to YTori are used.
            If SharedState.AxisDisplay = 1 And SharedState.SinData(i, 0) = 2 And SharedState.SinData(i, 9) = SharedState.YTori Then
                ' g indexes listBox1 from 0 while the tables are written at g + 1, so 3 items
                ' touch rows 1, 2 and 3. Each item's text is parsed with Val again in every
                ' comparison rather than once per item.
                For g As Integer = 0 To SikiriLineCount - 1
                    ' CadData rows are read from index 1 to LineCount. Every line is tested
                    ' against every item, so one line can fill several rows when several item
                    ' positions lie within SakuzuGosa of its ends.
                    For ln As Integer = 1 To SharedState.LineCount
                        ' Only line types 4, 41 and 6 are considered. Column 8 picks the table,
                        ' and any value other than 1 or 2 is ignored.
                        If SharedState.CadData(ln, 0) = 4 Or SharedState.CadData(ln, 0) = 41 Or SharedState.CadData(ln, 0) = 6 Then
                            ' Column 8 alone routes a line to table 1 or table 2, before any
                            ' position test. Inside a table the branches form an If/ElseIf chain,
                            ' so each line takes at most one, in this order: both ends on the axis
                            ' with the start at the position; both ends on the axis with the end
                            ' at the position; one end touching; then a type 6 start point.
                            If SharedState.CadData(ln, 8) = 1 Then
                                ' Branch 1 takes a type 4 line whose two y values (columns 2 and
                                ' 4) both lie within SakuzuGosa of axis i, and whose start x
                                ' (column 1) lies at the list item's position. Example: item
                                ' "512000" gives (512000 - 500000) / 10 = 1200, and with
                                ' SakuzuGosa 5 the accepted range is 1195 to 1205 inclusive. A
                                ' non-numeric item gives Val 0, so the position becomes -50000.
                                ' And does not short-circuit, so every comparison and Val call
                                ' runs even after one fails.
                                If SharedState.CadData(ln, 0) = 4 And SharedState.CadData(ln, 2) >= (SharedState.SinData(i, 2) - SharedState.SakuzuGosa) And SharedState.CadData(ln, 2) <= (SharedState.SinData(i, 2) + SharedState.SakuzuGosa) And SharedState.CadData(ln, 4) >= (SharedState.SinData(i, 2) - SharedState.SakuzuGosa) And SharedState.CadData(ln, 4) <= (SharedState.SinData(i, 2) + SharedState.SakuzuGosa) And SharedState.CadData(ln, 1) >= ((Val(listBox1.Items(g).ToString) - 500000) / 10 - SharedState.SakuzuGosa) And SharedState.CadData(ln, 1) <= ((Val(listBox1.Items(g).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                    ' This scan finds the crossing axis for the row. Kind-1 axes
                                    ' are matched on their column 1 against the item position,
                                    ' while axis i was matched on its column 2 against the line's
                                    ' y values.
                                    For f As Integer = 1 To SharedState.SinCount
                                        ' There is no Exit For, so the last kind-1 axis within
                                        ' tolerance sets columns 0 and 20. If none is found, those
                                        ' columns keep their earlier values.
                                        If SharedState.SinData(f, 0) = 1 And SharedState.SinData(f, 1) >= ((Val(listBox1.Items(g).ToString) - 500000) / 10 - SharedState.SakuzuGosa) And SharedState.SinData(f, 1) <= ((Val(listBox1.Items(g).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                            ' Column 0 gets the kind-1 axis's column 9, and column
                                            ' 20 gets its column 18. The inner loop runs once per
                                            ' matching line, so the work grows with axes times
                                            ' items times lines.
                                            SharedState.KenkokuSetugo1(g + 1, 0) = SharedState.SinData(f, 9)
                                            SharedState.KenkokuSetugo1(g + 1, 20) = SharedState.SinData(f, 18)
                                        End If
                                    Next
                                    ' Column 1 stores the item position itself, not the line's x,
                                    ' so the row keeps the list value even when the line lies a
                                    ' little off it within SakuzuGosa. Item "512000" stores 1200
                                    ' even when the line starts at x 1197.
                                    SharedState.KenkokuSetugo1(g + 1, 1) = (Val(listBox1.Items(g).ToString) - 500000) / 10
                                    ' Fix truncates toward zero. Example: (0,0) to (600,800) gives
                                    ' 1000, and a length of 898.7 gives 898. The value stays in
                                    ' SharedState.SumSyahen, so after the method it holds the
                                    ' length of the last line measured.
                                    SharedState.SumSyahen = Fix(Math.Sqrt((SharedState.CadData(ln, 3) - SharedState.CadData(ln, 1)) ^ 2 + (SharedState.CadData(ln, 4) - SharedState.CadData(ln, 2)) ^ 2))
                                    ' Tobasu is declared inside the branch, so it starts False for
                                    ' every matched line. A skipped line does not stop a later
                                    ' line from filling the same row.
                                    Dim Tobasu As Boolean = False
                                    ' Lines shorter than 899 are skipped, or shorter than 599 when
                                    ' Miman900Chk is set. With the default threshold, 898 is
                                    ' skipped and 899 is kept. When DFRenkabe is set, a short line
                                    ' is skipped only if its column 33 is 5. Skipping affects only
                                    ' columns 2, 3, 28 and 30; columns 0, 1, 20 and 15 are written
                                    ' either way.
                                    If SharedState.Miman900Chk = False Then
                                        ' The test is strict, so a length of exactly 899 passes.
                                        ' Example: a line from (1200,300) to (2098,300) measures
                                        ' 898 and falls below the limit.
                                        If SharedState.SumSyahen < 899 Then
                                            If SharedState.DFRenkabe = True Then
                                                ' Column 33 goes through Val, so 5 and 5.0 both
                                                ' count as 5. Any other value, including 0, keeps a
                                                ' short line.
                                                If Val(SharedState.CadData(ln, 33)) = 5 Then
                                                    Tobasu = True
                                                End If
                                            Else
                                                ' Without DFRenkabe the length alone decides, so
                                                ' column 33 is not read on this path.
                                                Tobasu = True
                                            End If
                                        End If
                                    Else
                                        ' With Miman900Chk set, a length of 700 is kept here but
                                        ' would be skipped by the default test.
                                        If SharedState.SumSyahen < 599 Then
                                            If SharedState.DFRenkabe = True Then
                                                If Val(SharedState.CadData(ln, 33)) = 5 Then
                                                    Tobasu = True
                                                End If
                                            Else
                                                Tobasu = True
                                            End If
                                        End If
                                    End If
                                    ' When a line is skipped, the row's columns 2, 3, 28 and 30
                                    ' keep whatever an earlier line or an earlier call left there,
                                    ' because nothing in this method clears them.
                                    If Tobasu = False Then
                                        ' Columns 2 and 3 are set only when column 20 is zero;
                                        ' otherwise they keep their previous values. Column 3 is
                                        ' 30 plus column 13, so 2 gives 32.
                                        If SharedState.CadData(ln, 20) = 0 Then
                                            ' Column 2 takes column 65 unchanged under the same
                                            ' column 20 test that guards column 3, so within this
                                            ' block the two are updated together.
                                            SharedState.KenkokuSetugo1(g + 1, 2) = SharedState.CadData(ln, 65)
                                            SharedState.KenkokuSetugo1(g + 1, 3) = 30 + SharedState.CadData(ln, 13)
                                        End If
                                        ' Column 28 is outside the column 20 test. A line with a
                                        ' nonzero column 20 still updates it, while columns 2 and
                                        ' 3 stay as they were.
                                        SharedState.KenkokuSetugo1(g + 1, 28) = SharedState.CadData(ln, 16)
                                        ' A zero in column 39 falls back to 構造横階高(1), as does a
                                        ' value equal to it. Any other value is copied unchanged.
                                        If Val(SharedState.CadData(ln, 39)) = 0 Or Val(SharedState.CadData(ln, 39)) = SharedState.構造横階高(1) Then
                                            ' Example: with 構造横階高(1) at 3500, a column 39 of 0 or
                                            ' of 3500 stores 3500, and a column 39 of 3200 stores
                                            ' 3200.
                                            SharedState.KenkokuSetugo1(g + 1, 30) = SharedState.構造横階高(1)
                                        Else
                                            SharedState.KenkokuSetugo1(g + 1, 30) = SharedState.CadData(ln, 39)
                                        End If
                                    End If
                                    ' Column 15 takes whatever Messages.isr() returns. The call is
                                    ' made afresh for each matching line, so the last matching
                                    ' line decides the row's value.
                                    SharedState.KenkokuSetugo1(g + 1, 15) = Messages.isr()
                                ElseIf SharedState.CadData(ln, 0) = 4 And SharedState.CadData(ln, 2) >= (SharedState.SinData(i, 2) - SharedState.SakuzuGosa) And SharedState.CadData(ln, 2) <= (SharedState.SinData(i, 2) + SharedState.SakuzuGosa) And SharedState.CadData(ln, 4) >= (SharedState.SinData(i, 2) - SharedState.SakuzuGosa) And SharedState.CadData(ln, 4) <= (SharedState.SinData(i, 2) + SharedState.SakuzuGosa) And SharedState.CadData(ln, 3) >= ((Val(listBox1.Items(g).ToString) - 500000) / 10 - SharedState.SakuzuGosa) And SharedState.CadData(ln, 3) <= ((Val(listBox1.Items(g).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                    ' Branch 2 mirrors branch 1: both ends still lie on axis i,
                                    ' but the end x (column 3) must be at the position. Branch 1
                                    ' is tested first, so a line that starts there never reaches
                                    ' this branch. Example: axis y 300, item 512000 and SakuzuGosa
                                    ' 5. A line from (0,300) to (1200,302) fails branch 1 because
                                    ' its start x is 0, and it passes here.
                                    For f As Integer = 1 To SharedState.SinCount
                                        If SharedState.SinData(f, 0) = 1 And SharedState.SinData(f, 1) >= ((Val(listBox1.Items(g).ToString) - 500000) / 10 - SharedState.SakuzuGosa) And SharedState.SinData(f, 1) <= ((Val(listBox1.Items(g).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                            SharedState.KenkokuSetugo1(g + 1, 0) = SharedState.SinData(f, 9)
                                            SharedState.KenkokuSetugo1(g + 1, 20) = SharedState.SinData(f, 18)
                                        End If
                                    Next
                                    ' As in branch 1, column 1 gets the item position, so a row
                                    ' reached by both a starting line and an ending line stores
                                    ' the same value twice.
                                    SharedState.KenkokuSetugo1(g + 1, 1) = (Val(listBox1.Items(g).ToString) - 500000) / 10
                                    ' The length and thresholds match branch 1. The check is
                                    ' repeated in all four length branches, so changing 899 or 599
                                    ' means editing each copy. For the example line, sqrt(1200^2 +
                                    ' 2^2) is about 1200.002, which Fix turns into 1200, so the
                                    ' line is kept.
                                    SharedState.SumSyahen = Fix(Math.Sqrt((SharedState.CadData(ln, 3) - SharedState.CadData(ln, 1)) ^ 2 + (SharedState.CadData(ln, 4) - SharedState.CadData(ln, 2)) ^ 2))
                                    Dim Tobasu As Boolean = False
                                    If SharedState.Miman900Chk = False Then
                                        If SharedState.SumSyahen < 899 Then
                                            If SharedState.DFRenkabe = True Then
                                                If Val(SharedState.CadData(ln, 33)) = 5 Then
                                                    Tobasu = True
                                                End If
                                            Else
                                                Tobasu = True
                                            End If
                                        End If
                                    Else
                                        If SharedState.SumSyahen < 599 Then
                                            If SharedState.DFRenkabe = True Then
                                                If Val(SharedState.CadData(ln, 33)) = 5 Then
                                                    Tobasu = True
                                                End If
                                            Else
                                                Tobasu = True
                                            End If
                                        End If
                                    End If
                                    If Tobasu = False Then
                                        If SharedState.CadData(ln, 20) = 0 Then
                                            ' Branch 2 writes the end-side columns 4, 5, 29 and 31
                                            ' instead of 2, 3, 28 and 30. One row can therefore
                                            ' hold one line that starts at the position and
                                            ' another that ends there.
                                            SharedState.KenkokuSetugo1(g + 1, 4) = SharedState.CadData(ln, 65)
                                            SharedState.KenkokuSetugo1(g + 1, 5) = 30 + SharedState.CadData(ln, 13)
                                        End If
                                        ' Column 29 mirrors column 28 and is written whatever
                                        ' column 20 holds.
                                        SharedState.KenkokuSetugo1(g + 1, 29) = SharedState.CadData(ln, 16)
                                        If Val(SharedState.CadData(ln, 39)) = 0 Or Val(SharedState.CadData(ln, 39)) = SharedState.構造横階高(1) Then
                                            ' Column 31 uses the same fallback to 構造横階高(1) as
                                            ' column 30, so both sides of a table 1 row share one
                                            ' default height.
                                            SharedState.KenkokuSetugo1(g + 1, 31) = SharedState.構造横階高(1)
                                        Else
                                            SharedState.KenkokuSetugo1(g + 1, 31) = SharedState.CadData(ln, 39)
                                        End If
                                    End If
                                    ' This is written even when the line was skipped as short,
                                    ' just as in branch 1.
                                    SharedState.KenkokuSetugo1(g + 1, 15) = Messages.isr()
                                ElseIf (SharedState.CadData(ln, 0) = 4 Or SharedState.CadData(ln, 0) = 41) And ((SharedState.CadData(ln, 2) >= (SharedState.SinData(i, 2) - SharedState.SakuzuGosa) And SharedState.CadData(ln, 2) <= (SharedState.SinData(i, 2) + SharedState.SakuzuGosa) And SharedState.CadData(ln, 1) >= ((Val(listBox1.Items(g).ToString) - 500000) / 10 - SharedState.SakuzuGosa) And SharedState.CadData(ln, 1) <= ((Val(listBox1.Items(g).ToString) - 500000) / 10 + SharedState.SakuzuGosa)) Or (SharedState.CadData(ln, 4) >= (SharedState.SinData(i, 2) - SharedState.SakuzuGosa) And SharedState.CadData(ln, 4) <= (SharedState.SinData(i, 2) + SharedState.SakuzuGosa) And SharedState.CadData(ln, 3) >= ((Val(listBox1.Items(g).ToString) - 500000) / 10 - SharedState.SakuzuGosa) And SharedState.CadData(ln, 3) <= ((Val(listBox1.Items(g).ToString) - 500000) / 10 + SharedState.SakuzuGosa))) Then
                                    ' Branch 3 is reached only after branches 1 and 2 fail. It
                                    ' needs just one end, the start (columns 1 and 2) or the end
                                    ' (columns 3 and 4), to lie on axis i at the position, and it
                                    ' also accepts type 41. Example: a type 4 line from (1200,300)
                                    ' to (1200,900) has its end y far from 300, so branches 1 and
                                    ' 2 fail, but its start matches here.
                                    For f As Integer = 1 To SharedState.SinCount
                                        If SharedState.SinData(f, 0) = 1 And SharedState.SinData(f, 1) >= ((Val(listBox1.Items(g).ToString) - 500000) / 10 - SharedState.SakuzuGosa) And SharedState.SinData(f, 1) <= ((Val(listBox1.Items(g).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                            SharedState.KenkokuSetugo1(g + 1, 0) = SharedState.SinData(f, 9)
                                            SharedState.KenkokuSetugo1(g + 1, 20) = SharedState.SinData(f, 18)
                                        End If
                                    Next
                                    ' This branch writes only the crossing axis, the position and
                                    ' column 15. It computes no length, so SumSyahen and columns 2
                                    ' to 5 and 28 to 31 keep their earlier values.
                                    SharedState.KenkokuSetugo1(g + 1, 1) = (Val(listBox1.Items(g).ToString) - 500000) / 10
                                    SharedState.KenkokuSetugo1(g + 1, 15) = Messages.isr()
                                ElseIf SharedState.CadData(ln, 0) = 6 And SharedState.CadData(ln, 2) >= (SharedState.SinData(i, 2) - SharedState.SakuzuGosa) And SharedState.CadData(ln, 2) <= (SharedState.SinData(i, 2) + SharedState.SakuzuGosa) And SharedState.CadData(ln, 1) >= ((Val(listBox1.Items(g).ToString) - 500000) / 10 - SharedState.SakuzuGosa) And SharedState.CadData(ln, 1) <= ((Val(listBox1.Items(g).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                    ' Branch 4 handles type 6 lines and tests only the start point
                                    ' in columns 1 and 2; it never reads the end point. Like
                                    ' branch 3, it fills only columns 0, 1, 20 and 15.
                                    For f As Integer = 1 To SharedState.SinCount
                                        If SharedState.SinData(f, 0) = 1 And SharedState.SinData(f, 1) >= ((Val(listBox1.Items(g).ToString) - 500000) / 10 - SharedState.SakuzuGosa) And SharedState.SinData(f, 1) <= ((Val(listBox1.Items(g).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                            SharedState.KenkokuSetugo1(g + 1, 0) = SharedState.SinData(f, 9)
                                            SharedState.KenkokuSetugo1(g + 1, 20) = SharedState.SinData(f, 18)
                                        End If
                                    Next
                                    ' Column 1 holds the same position value in every branch, so
                                    ' it does not show which branch matched.
                                    SharedState.KenkokuSetugo1(g + 1, 1) = (Val(listBox1.Items(g).ToString) - 500000) / 10
                                    SharedState.KenkokuSetugo1(g + 1, 15) = Messages.isr()
                                End If
                            ElseIf SharedState.CadData(ln, 8) = 2 Then
                                ' Same four branches as above, but they write KenkokuSetugo2 and
                                ' use 構造横階高(2) for the height fallback.
                                If SharedState.CadData(ln, 0) = 4 And SharedState.CadData(ln, 2) >= (SharedState.SinData(i, 2) - SharedState.SakuzuGosa) And SharedState.CadData(ln, 2) <= (SharedState.SinData(i, 2) + SharedState.SakuzuGosa) And SharedState.CadData(ln, 4) >= (SharedState.SinData(i, 2) - SharedState.SakuzuGosa) And SharedState.CadData(ln, 4) <= (SharedState.SinData(i, 2) + SharedState.SakuzuGosa) And SharedState.CadData(ln, 1) >= ((Val(listBox1.Items(g).ToString) - 500000) / 10 - SharedState.SakuzuGosa) And SharedState.CadData(ln, 1) <= ((Val(listBox1.Items(g).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                    ' The axis lookup for table 2 works as in table 1 but writes
                                    ' to KenkokuSetugo2. Row g + 1 of one table is therefore
                                    ' independent of the same row in the other.
                                    For f As Integer = 1 To SharedState.SinCount
                                        If SharedState.SinData(f, 0) = 1 And SharedState.SinData(f, 1) >= ((Val(listBox1.Items(g).ToString) - 500000) / 10 - SharedState.SakuzuGosa) And SharedState.SinData(f, 1) <= ((Val(listBox1.Items(g).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                            ' A line with column 8 equal to 2 never touches
                                            ' KenkokuSetugo1. A position appears in both tables
                                            ' only when lines of both kinds are found there.
                                            SharedState.KenkokuSetugo2(g + 1, 0) = SharedState.SinData(f, 9)
                                            SharedState.KenkokuSetugo2(g + 1, 20) = SharedState.SinData(f, 18)
                                        End If
                                    Next
                                    SharedState.KenkokuSetugo2(g + 1, 1) = (Val(listBox1.Items(g).ToString) - 500000) / 10
                                    ' SumSyahen is shared with table 1, so after a mixed scan it
                                    ' holds the length of the last line measured in either table.
                                    SharedState.SumSyahen = Fix(Math.Sqrt((SharedState.CadData(ln, 3) - SharedState.CadData(ln, 1)) ^ 2 + (SharedState.CadData(ln, 4) - SharedState.CadData(ln, 2)) ^ 2))
                                    Dim Tobasu As Boolean = False
                                    If SharedState.Miman900Chk = False Then
                                        If SharedState.SumSyahen < 899 Then
                                            If SharedState.DFRenkabe = True Then
                                                ' This is the same column 33 test as in table 1.
                                                ' DFRenkabe and Miman900Chk apply to both tables
                                                ' alike.
                                                If Val(SharedState.CadData(ln, 33)) = 5 Then
                                                    Tobasu = True
                                                End If
                                            Else
                                                Tobasu = True
                                            End If
                                        End If
                                    Else
                                        If SharedState.SumSyahen < 599 Then
                                            If SharedState.DFRenkabe = True Then
                                                If Val(SharedState.CadData(ln, 33)) = 5 Then
                                                    Tobasu = True
                                                End If
                                            Else
                                                Tobasu = True
                                            End If
                                        End If
                                    End If
                                    If Tobasu = False Then
                                        If SharedState.CadData(ln, 20) = 0 Then
                                            ' Columns 2 and 3 of table 2 take columns 65 and 13
                                            ' from the line, as they do in table 1.
                                            SharedState.KenkokuSetugo2(g + 1, 2) = SharedState.CadData(ln, 65)
                                            SharedState.KenkokuSetugo2(g + 1, 3) = 30 + SharedState.CadData(ln, 13)
                                        End If
                                        SharedState.KenkokuSetugo2(g + 1, 28) = SharedState.CadData(ln, 16)
                                        ' Table 2 falls back to 構造横階高(2), not to 構造横階高(1).
                                        ' Example: with 構造横階高(2) at 3000, a column 39 of 0 stores
                                        ' 3000, and a column 39 of 2800 stores 2800.
                                        If Val(SharedState.CadData(ln, 39)) = 0 Or Val(SharedState.CadData(ln, 39)) = SharedState.構造横階高(2) Then
                                            SharedState.KenkokuSetugo2(g + 1, 30) = SharedState.構造横階高(2)
                                        Else
                                            SharedState.KenkokuSetugo2(g + 1, 30) = SharedState.CadData(ln, 39)
                                        End If
                                    End If
                                    ' Column 15 of table 2 is refreshed by every matching line,
                                    ' whether or not the line was skipped as short.
                                    SharedState.KenkokuSetugo2(g + 1, 15) = Messages.isr()
                                ElseIf SharedState.CadData(ln, 0) = 4 And SharedState.CadData(ln, 2) >= (SharedState.SinData(i, 2) - SharedState.SakuzuGosa) And SharedState.CadData(ln, 2) <= (SharedState.SinData(i, 2) + SharedState.SakuzuGosa) And SharedState.CadData(ln, 4) >= (SharedState.SinData(i, 2) - SharedState.SakuzuGosa) And SharedState.CadData(ln, 4) <= (SharedState.SinData(i, 2) + SharedState.SakuzuGosa) And SharedState.CadData(ln, 3) >= ((Val(listBox1.Items(g).ToString) - 500000) / 10 - SharedState.SakuzuGosa) And SharedState.CadData(ln, 3) <= ((Val(listBox1.Items(g).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                    ' This is the end-side branch for table 2: both ends lie on
                                    ' axis i and column 3 is at the position, as in branch 2 of
                                    ' table 1.
                                    For f As Integer = 1 To SharedState.SinCount
                                        If SharedState.SinData(f, 0) = 1 And SharedState.SinData(f, 1) >= ((Val(listBox1.Items(g).ToString) - 500000) / 10 - SharedState.SakuzuGosa) And SharedState.SinData(f, 1) <= ((Val(listBox1.Items(g).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                            SharedState.KenkokuSetugo2(g + 1, 0) = SharedState.SinData(f, 9)
                                            SharedState.KenkokuSetugo2(g + 1, 20) = SharedState.SinData(f, 18)
                                        End If
                                    Next
                                    SharedState.KenkokuSetugo2(g + 1, 1) = (Val(listBox1.Items(g).ToString) - 500000) / 10
                                    ' Example: a line from (600,300) to (1200,300) measures 600.
                                    ' With Miman900Chk off it is below 899 and skipped, unless
                                    ' DFRenkabe is set and column 33 is not 5. With Miman900Chk
                                    ' on, 600 is not below 599, so the line is kept.
                                    SharedState.SumSyahen = Fix(Math.Sqrt((SharedState.CadData(ln, 3) - SharedState.CadData(ln, 1)) ^ 2 + (SharedState.CadData(ln, 4) - SharedState.CadData(ln, 2)) ^ 2))
                                    Dim Tobasu As Boolean = False
                                    If SharedState.Miman900Chk = False Then
                                        If SharedState.SumSyahen < 899 Then
                                            If SharedState.DFRenkabe = True Then
                                                If Val(SharedState.CadData(ln, 33)) = 5 Then
                                                    Tobasu = True
                                                End If
                                            Else
                                                Tobasu = True
                                            End If
                                        End If
                                    Else
                                        If SharedState.SumSyahen < 599 Then
                                            If SharedState.DFRenkabe = True Then
                                                If Val(SharedState.CadData(ln, 33)) = 5 Then
                                                    Tobasu = True
                                                End If
                                            Else
                                                Tobasu = True
                                            End If
                                        End If
                                    End If
                                    If Tobasu = False Then
                                        If SharedState.CadData(ln, 20) = 0 Then
                                            ' Columns 4 and 5 of table 2 mirror columns 2 and 3
                                            ' for lines that end at the position, under the same
                                            ' column 20 test.
                                            SharedState.KenkokuSetugo2(g + 1, 4) = SharedState.CadData(ln, 65)
                                            SharedState.KenkokuSetugo2(g + 1, 5) = 30 + SharedState.CadData(ln, 13)
                                        End If
                                        SharedState.KenkokuSetugo2(g + 1, 29) = SharedState.CadData(ln, 16)
                                        If Val(SharedState.CadData(ln, 39)) = 0 Or Val(SharedState.CadData(ln, 39)) = SharedState.構造横階高(2) Then
                                            ' This uses the same 構造横階高(2) fallback as column 30 of
                                            ' table 2.
                                            SharedState.KenkokuSetugo2(g + 1, 31) = SharedState.構造横階高(2)
                                        Else
                                            SharedState.KenkokuSetugo2(g + 1, 31) = SharedState.CadData(ln, 39)
                                        End If
                                    End If
                                    SharedState.KenkokuSetugo2(g + 1, 15) = Messages.isr()
                                ElseIf (SharedState.CadData(ln, 0) = 4 Or SharedState.CadData(ln, 0) = 41) And ((SharedState.CadData(ln, 2) >= (SharedState.SinData(i, 2) - SharedState.SakuzuGosa) And SharedState.CadData(ln, 2) <= (SharedState.SinData(i, 2) + SharedState.SakuzuGosa) And SharedState.CadData(ln, 1) >= ((Val(listBox1.Items(g).ToString) - 500000) / 10 - SharedState.SakuzuGosa) And SharedState.CadData(ln, 1) <= ((Val(listBox1.Items(g).ToString) - 500000) / 10 + SharedState.SakuzuGosa)) Or (SharedState.CadData(ln, 4) >= (SharedState.SinData(i, 2) - SharedState.SakuzuGosa) And SharedState.CadData(ln, 4) <= (SharedState.SinData(i, 2) + SharedState.SakuzuGosa) And SharedState.CadData(ln, 3) >= ((Val(listBox1.Items(g).ToString) - 500000) / 10 - SharedState.SakuzuGosa) And SharedState.CadData(ln, 3) <= ((Val(listBox1.Items(g).ToString) - 500000) / 10 + SharedState.SakuzuGosa))) Then
                                    ' This is the touching-end branch for table 2. Like branch 3
                                    ' of table 1, it writes no columns that depend on length.
                                    For f As Integer = 1 To SharedState.SinCount
                                        If SharedState.SinData(f, 0) = 1 And SharedState.SinData(f, 1) >= ((Val(listBox1.Items(g).ToString) - 500000) / 10 - SharedState.SakuzuGosa) And SharedState.SinData(f, 1) <= ((Val(listBox1.Items(g).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                            SharedState.KenkokuSetugo2(g + 1, 0) = SharedState.SinData(f, 9)
                                            SharedState.KenkokuSetugo2(g + 1, 20) = SharedState.SinData(f, 18)
                                        End If
                                    Next
                                    SharedState.KenkokuSetugo2(g + 1, 1) = (Val(listBox1.Items(g).ToString) - 500000) / 10
                                    SharedState.KenkokuSetugo2(g + 1, 15) = Messages.isr()
                                ElseIf SharedState.CadData(ln, 0) = 6 And SharedState.CadData(ln, 2) >= (SharedState.SinData(i, 2) - SharedState.SakuzuGosa) And SharedState.CadData(ln, 2) <= (SharedState.SinData(i, 2) + SharedState.SakuzuGosa) And SharedState.CadData(ln, 1) >= ((Val(listBox1.Items(g).ToString) - 500000) / 10 - SharedState.SakuzuGosa) And SharedState.CadData(ln, 1) <= ((Val(listBox1.Items(g).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                    ' This is the type 6 branch for table 2, which again reads
                                    ' only the start point.
                                    For f As Integer = 1 To SharedState.SinCount
                                        If SharedState.SinData(f, 0) = 1 And SharedState.SinData(f, 1) >= ((Val(listBox1.Items(g).ToString) - 500000) / 10 - SharedState.SakuzuGosa) And SharedState.SinData(f, 1) <= ((Val(listBox1.Items(g).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                            SharedState.KenkokuSetugo2(g + 1, 0) = SharedState.SinData(f, 9)
                                            SharedState.KenkokuSetugo2(g + 1, 20) = SharedState.SinData(f, 18)
                                        End If
                                    Next
                                    SharedState.KenkokuSetugo2(g + 1, 1) = (Val(listBox1.Items(g).ToString) - 500000) / 10
                                    ' This is the last write for the line. Control then moves to
                                    ' the next line, then the next item, then the next axis.
                                    SharedState.KenkokuSetugo2(g + 1, 15) = Messages.isr()
                                End If
                            End If
                        End If
                    Next
                Next
            End If
        Next
        ' The count comes from the list size, not from how many rows matched. Rows that found no
        ' line still count and are printed with whatever they hold.
        SharedState.KenkokuSetugoCount = listBox1.Items.Count
        ' Capping at 50 matches the row limit used for SikiriLineCount. Example: 73 items give 50
        ' and 12 give 12. An empty list gives 0, even though rows from an earlier call may still
        ' hold data.
        If SharedState.KenkokuSetugoCount > 50 Then
            SharedState.KenkokuSetugoCount = 50
        End If
    End Sub
End Class
End Namespace
