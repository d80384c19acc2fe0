' Builds two row tables, KenkokuSetugo1 and KenkokuSetugo2, for the axis currently selected for
' display. The first pass collects into ListBox1 each distinct coordinate at which a CadData line
' of kind 4, 41 or 6 has an endpoint on that axis, stored in the encoded form value*10+500000. The
' second pass walks those collected coordinates in order and, for each line touching the axis at
' that coordinate, fills row (entry index + 1) of the table chosen by the line's column 8.
' ListBox1 is the only link between the passes, so both must run in this order within one call.
' KenkokuSetugoCount, capped at 50, tells readers how many rows are meaningful.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no arguments and returns nothing. It reads SinData, CadData, AxisDisplay, XTori,
    ''' YTori, SakuzuGosa and the length and height settings from SharedState, and writes its
    ''' results back into SharedState. ListBox1 on this form is cleared and refilled as a side
    ''' effect. Both tables use rows from 1 upward, one per ListBox1 entry, so the same row index in
    ''' the two tables refers to the same axis coordinate. Row 0 is only ever zeroed here.
    ''' </summary>
    Private Sub BuildJointTable()
        Dim ip, jp As Integer
        ' Zero both tables over rows 0 to 53 and columns 0 to 35 before filling them. Later steps
        ' write only some columns of some rows. For example, columns 0 and 20 are set only when a
        ' crossing axis is found, so any cell this method does not write must read as 0 rather
        ' than as a value left over from an earlier build.
        For ip = 0 To 53
            For jp = 0 To 35
                SharedState.KenkokuSetugo1(ip, jp) = 0
                SharedState.KenkokuSetugo2(ip, jp) = 0
            Next
        Next

        ' Both flags are reset to False on every build. Nothing in this method sets them back to
        ' True.
        SharedState.KenkokuTakaChk1 = False
        SharedState.KenkokuTakaChk2 = False

        ' ListBox1 is the dedup list and the row index source for the second pass. Without this
        ' clear, coordinates from a previous build would survive and produce extra rows.
        ListBox1.Items.Clear()

        ' First pass: the only axis rows used are those in the display direction whose column 9
        ' equals the selected grid value. With AxisDisplay 1, these are SinData kind 2 rows
        ' compared against YTori, with their position in column 2. With AxisDisplay 2, these are
        ' kind 1 rows compared against XTori, with their position in column 1. Other AxisDisplay
        ' values add nothing, so ListBox1 stays empty and the count ends at 0.
        For ip = 1 To SharedState.SinCount
            '自由度にもよる
            If SharedState.AxisDisplay = 1 And SharedState.SinData(ip, 0) = 2 And SharedState.SinData(ip, 9) = SharedState.YTori Then
                ' Scan every line record from 1 to LineCount. Only kinds 4, 41 and 6 are
                ' considered. Columns 1 and 2 hold the start point and columns 3 and 4 hold the
                ' end point, as the length formula in the second pass shows.
                For jp = 1 To SharedState.LineCount   '壁線で考える
                    If SharedState.CadData(jp, 0) = 4 Or SharedState.CadData(jp, 0) = 41 Or SharedState.CadData(jp, 0) = 6 Then

                        '矩計図 仮定差がある
                        If SharedState.CadData(jp, 2) >= SharedState.SinData(ip, 2) - SharedState.SakuzuGosa And SharedState.CadData(jp, 2) <= SharedState.SinData(ip, 2) + SharedState.SakuzuGosa Then
                            ' The start point's column 2 lies within SakuzuGosa of the axis
                            ' position. Its column 1 value becomes a candidate entry, unless an
                            ' equal-within-tolerance entry already exists. W_hantei becomes 1 as
                            ' soon as any existing entry matches.
                            Dim W_hantei As Integer = 0
                            For W_jp As Integer = 0 To ListBox1.Items.Count - 1
                                ' Each stored item is decoded as (Val(text) - 500000) / 10 and
                                ' compared with the candidate using the same tolerance. Example
                                ' with SakuzuGosa 5: the item 509100 decodes to 910. A candidate
                                ' of 913 lies inside 905..915 and is rejected. A candidate of 920
                                ' lies outside and is later added as 509200.
                                If (Val(ListBox1.Items(W_jp).ToString) - 500000) / 10 >= SharedState.CadData(jp, 1) - SharedState.SakuzuGosa And (Val(ListBox1.Items(W_jp).ToString) - 500000) / 10 <= SharedState.CadData(jp, 1) + SharedState.SakuzuGosa Then
                                    W_hantei = 1
                                End If
                            Next

                            If W_hantei = 0 Then
                                ' The encoding shifts by 500000 after scaling by 10. This keeps
                                ' one decimal place and keeps coordinates down to -50000 positive.
                                ' Examples: 455.5 becomes 504555, and -120 becomes 498800. Entries
                                ' keep the order in which lines were found, and that order decides
                                ' the row numbers in the second pass.
                                ListBox1.Items.Add(SharedState.CadData(jp, 1) * 10 + 500000)
                            End If

                        End If
                        ' The end point is collected only for kinds 4 and 41. A kind 6 line
                        ' contributes only its start point, matching the second pass, which tests
                        ' only the start point of kind 6 lines.
                        If (SharedState.CadData(jp, 0) = 4 Or SharedState.CadData(jp, 0) = 41) And SharedState.CadData(jp, 4) >= SharedState.SinData(ip, 2) - SharedState.SakuzuGosa And SharedState.CadData(jp, 4) <= SharedState.SinData(ip, 2) + SharedState.SakuzuGosa Then
                            Dim W_hantei As Integer = 0
                            For W_jp As Integer = 0 To ListBox1.Items.Count - 1
                                If (Val(ListBox1.Items(W_jp).ToString) - 500000) / 10 >= SharedState.CadData(jp, 3) - SharedState.SakuzuGosa And (Val(ListBox1.Items(W_jp).ToString) - 500000) / 10 <= SharedState.CadData(jp, 3) + SharedState.SakuzuGosa Then
                                    W_hantei = 1
                                End If
                            Next

                            If W_hantei = 0 Then
                                ' Same dedup-then-add step as above, this time using the end
                                ' point's column 3 coordinate as the candidate.
                                ListBox1.Items.Add(SharedState.CadData(jp, 3) * 10 + 500000)
                            End If

                        End If
                    End If
                Next

            ElseIf SharedState.AxisDisplay = 2 And SharedState.SinData(ip, 0) = 1 And SharedState.SinData(ip, 9) = SharedState.XTori Then
                ' Mirror of the first branch for AxisDisplay 2. Lines are matched on column 1
                ' (start) or column 3 (end) against the axis position SinData column 1. The
                ' candidate coordinates come from column 2 or column 4 instead.
                For jp = 1 To SharedState.LineCount   '壁線で考える
                    If SharedState.CadData(jp, 0) = 4 Or SharedState.CadData(jp, 0) = 41 Or SharedState.CadData(jp, 0) = 6 Then

                        '矩計図 仮定差がある
                        If SharedState.CadData(jp, 1) >= SharedState.SinData(ip, 1) - SharedState.SakuzuGosa And SharedState.CadData(jp, 1) <= SharedState.SinData(ip, 1) + SharedState.SakuzuGosa Then
                            ' Same tolerance-based dedup as in the other branch, applied to the
                            ' start point's column 2 value.
                            Dim W_hantei As Integer = 0
                            For W_jp As Integer = 0 To ListBox1.Items.Count - 1
                                If (Val(ListBox1.Items(W_jp).ToString) - 500000) / 10 >= SharedState.CadData(jp, 2) - SharedState.SakuzuGosa And (Val(ListBox1.Items(W_jp).ToString) - 500000) / 10 <= SharedState.CadData(jp, 2) + SharedState.SakuzuGosa Then
                                    W_hantei = 1
                                End If
                            Next

                            If W_hantei = 0 Then
                                ListBox1.Items.Add(SharedState.CadData(jp, 2) * 10 + 500000)
                            End If
                        End If
                        If (SharedState.CadData(jp, 0) = 4 Or SharedState.CadData(jp, 0) = 41) And SharedState.CadData(jp, 3) >= SharedState.SinData(ip, 1) - SharedState.SakuzuGosa And SharedState.CadData(jp, 3) <= SharedState.SinData(ip, 1) + SharedState.SakuzuGosa Then
                            ' The end point is used only for kinds 4 and 41. Its column 4 becomes
                            ' the candidate when its column 3 lies on the axis.
                            Dim W_hantei As Integer = 0
                            For W_jp As Integer = 0 To ListBox1.Items.Count - 1
                                If (Val(ListBox1.Items(W_jp).ToString) - 500000) / 10 >= SharedState.CadData(jp, 4) - SharedState.SakuzuGosa And (Val(ListBox1.Items(W_jp).ToString) - 500000) / 10 <= SharedState.CadData(jp, 4) + SharedState.SakuzuGosa Then
                                    W_hantei = 1
                                End If
                            Next

                            If W_hantei = 0 Then
                                ListBox1.Items.Add(SharedState.CadData(jp, 4) * 10 + 500000)
                            End If
                        End If
                    End If
                Next

            End If
        Next

        ' Second pass over the same selected axis rows. For each ListBox1 entry in1, every
        ' qualifying line is matched, and the result goes into row in1 + 1. Work grows as SinCount
        ' × entries × LineCount, and the inner crossing-axis search adds another SinCount factor.
        For ip = 1 To SharedState.SinCount
            '自由度にもよる
            If SharedState.AxisDisplay = 1 And SharedState.SinData(ip, 0) = 2 And SharedState.SinData(ip, 9) = SharedState.YTori Then
                For in1 As Integer = 0 To ListBox1.Items.Count - 1
                    ' Reaching the 51st entry jumps straight to SetCount. This leaves every loop
                    ' at once, including the outer axis-row loop. Only entries 0..49 ever fill
                    ' rows 1..50, and any further matching axis rows are not visited after the
                    ' jump.
                    If in1 = 50 Then GoTo SetCount 'Rev.22.06.02
                    ' Several lines can match the same entry. Each match overwrites the columns
                    ' its branch writes, so the last matching line in CadData order decides those
                    ' cells. Cells written by earlier lines but not by later ones keep their
                    ' earlier values.
                    For jp = 1 To SharedState.LineCount   '壁線で考える
                        If SharedState.CadData(jp, 0) = 4 Or SharedState.CadData(jp, 0) = 41 Or SharedState.CadData(jp, 0) = 6 Then
                            ' Column 8 selects the target table. A value of 1 writes into
                            ' KenkokuSetugo1 with height 構造横階高(1), and a value of 2 writes into
                            ' KenkokuSetugo2 with 構造横階高(2). Any other value writes nothing for
                            ' this line.
                            If SharedState.CadData(jp, 8) = 1 Then

                                '実験 上部悪い
                                If (SharedState.CadData(jp, 0) = 4) And ((SharedState.CadData(jp, 2) >= SharedState.SinData(ip, 2) - SharedState.SakuzuGosa And SharedState.CadData(jp, 2) <= SharedState.SinData(ip, 2) + SharedState.SakuzuGosa) And (SharedState.CadData(jp, 4) >= SharedState.SinData(ip, 2) - SharedState.SakuzuGosa And SharedState.CadData(jp, 4) <= SharedState.SinData(ip, 2) + SharedState.SakuzuGosa)) And (SharedState.CadData(jp, 1) >= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(jp, 1) <= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                    ' The first branch handles a kind 4 line whose start and end
                                    ' both lie on the axis, meaning it runs along it, and whose
                                    ' start column 1 equals the entry. This loop finds SinData
                                    ' kind 1 axes crossing at the entry and copies their columns 9
                                    ' and 18 into row columns 0 and 20. The last match wins, and
                                    ' with no match those cells stay as before.
                                    For ip3 As Integer = 1 To SharedState.SinCount 'Rev.22.05.30 追加
                                        If SharedState.SinData(ip3, 0) = 1 And (SharedState.SinData(ip3, 1) >= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(ip3, 1) <= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                            SharedState.KenkokuSetugo1(in1 + 1, 0) = SharedState.SinData(ip3, 9)
                                            SharedState.KenkokuSetugo1(in1 + 1, 20) = SharedState.SinData(ip3, 18)
                                        End If
                                    Next
                                    ' Column 1 gets the decoded entry coordinate and column 16
                                    ' gets the axis position. These are written before the length
                                    ' test, so they are set even when the line is judged too
                                    ' short.
                                    SharedState.KenkokuSetugo1(in1 + 1, 1) = (Val(ListBox1.Items(in1).ToString) - 500000) / 10
                                    SharedState.KenkokuSetugo1(in1 + 1, 16) = SharedState.SinData(ip, 2)
                                    ' SumSyahen is the straight-line distance between the two
                                    ' endpoints, truncated by Fix. Example: start (0,0) and end
                                    ' (600,800) give 1000. Start (0,0) and end (450,600) give 750.
                                    ' The value is left in SharedState for later readers.
                                    SharedState.SumSyahen = Fix(Math.Sqrt((SharedState.CadData(jp, 3) - SharedState.CadData(jp, 1)) ^ 2 + (SharedState.CadData(jp, 4) - SharedState.CadData(jp, 2)) ^ 2))
                                    ' The short-line limit depends on Miman900Chk: 899 when it is
                                    ' False and 599 when it is True. Example: a length of 750 is
                                    ' short under the first limit but not under the second, so
                                    ' with Miman900Chk True this line always goes on to fill the
                                    ' detail columns.
                                    If SharedState.Miman900Chk = False Then
                                        If SharedState.SumSyahen < 899 Then
                                            ' For a short line, the detail columns are skipped by
                                            ' jumping to the label, unless DFRenkabe is set and
                                            ' Val of column 33 is not 5. In that case the empty
                                            ' Then arm falls through and the line is filled as if
                                            ' long. Example: length 750, limit 899, DFRenkabe
                                            ' True, column 33 equal to 3: filled. With column 33
                                            ' equal to 5: skipped.
                                            If SharedState.DFRenkabe Then
                                                If Val(SharedState.CadData(jp, 33)) <> 5 Then
                                                Else
                                                    GoTo GoKenkoku
                                                End If
                                            Else
                                                GoTo GoKenkoku
                                            End If
                                        End If
                                    Else
                                        If SharedState.SumSyahen < 599 Then
                                            If SharedState.DFRenkabe Then
                                                If Val(SharedState.CadData(jp, 33)) <> 5 Then
                                                Else
                                                    GoTo GoKenkoku
                                                End If
                                            Else
                                                GoTo GoKenkoku
                                            End If
                                        End If
                                    End If
                                    ' Columns 2 and 3 are written only when line column 20 is 0.
                                    ' Column 3 is 30 plus line column 13, so a column 13 of 12
                                    ' gives 42. Columns 28 and 30 below are written whatever
                                    ' column 20 holds.
                                    If SharedState.CadData(jp, 20) = 0 Then
                                        SharedState.KenkokuSetugo1(in1 + 1, 2) = SharedState.CadData(jp, 65)
                                        SharedState.KenkokuSetugo1(in1 + 1, 3) = 30 + SharedState.CadData(jp, 13)
                                    End If
                                    SharedState.KenkokuSetugo1(in1 + 1, 28) = SharedState.CadData(jp, 16)
                                    ' Column 30 takes 構造横階高(1) when Val of line column 39 is 0 or
                                    ' already equals that value. Otherwise it takes column 39
                                    ' itself. Example: with 構造横階高(1) at 2900, a column 39 of 0
                                    ' gives 2900 and a column 39 of 2700 gives 2700.
                                    If Val(SharedState.CadData(jp, 39)) = 0 Or Val(SharedState.CadData(jp, 39)) = SharedState.構造横階高(1) Then
                                        SharedState.KenkokuSetugo1(in1 + 1, 30) = SharedState.構造横階高(1)
                                    Else
                                        SharedState.KenkokuSetugo1(in1 + 1, 30) = SharedState.CadData(jp, 39)
                                    End If
' Both the filled path and the short-line jump arrive here, so column 15 is set from
' Messages.isr() for every line matched by this branch.
GoKenkoku:
                                    SharedState.KenkokuSetugo1(in1 + 1, 15) = Messages.isr()


                                    '実験 下部悪い
                                ElseIf (SharedState.CadData(jp, 0) = 4) And ((SharedState.CadData(jp, 2) >= SharedState.SinData(ip, 2) - SharedState.SakuzuGosa And SharedState.CadData(jp, 2) <= SharedState.SinData(ip, 2) + SharedState.SakuzuGosa) And (SharedState.CadData(jp, 4) >= SharedState.SinData(ip, 2) - SharedState.SakuzuGosa And SharedState.CadData(jp, 4) <= SharedState.SinData(ip, 2) + SharedState.SakuzuGosa)) And (SharedState.CadData(jp, 3) >= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(jp, 3) <= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                    ' The second branch handles a kind 4 line running along the
                                    ' axis whose end column 3, rather than its start, equals the
                                    ' entry. It writes the end-side columns 4, 5, 29 and 31
                                    ' instead of 2, 3, 28 and 30. Because it is an ElseIf, a line
                                    ' whose start already matched the entry never reaches it.
                                    For ip3 As Integer = 1 To SharedState.SinCount 'Rev.22.05.30 追加
                                        If SharedState.SinData(ip3, 0) = 1 And (SharedState.SinData(ip3, 1) >= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(ip3, 1) <= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                            SharedState.KenkokuSetugo1(in1 + 1, 0) = SharedState.SinData(ip3, 9)
                                            SharedState.KenkokuSetugo1(in1 + 1, 20) = SharedState.SinData(ip3, 18)
                                        End If
                                    Next
                                    SharedState.KenkokuSetugo1(in1 + 1, 1) = (Val(ListBox1.Items(in1).ToString) - 500000) / 10
                                    SharedState.KenkokuSetugo1(in1 + 1, 16) = SharedState.SinData(ip, 2)
                                    ' Same length measure and same short-line rules as the
                                    ' start-side branch, using the shared SumSyahen.
                                    SharedState.SumSyahen = Fix(Math.Sqrt((SharedState.CadData(jp, 3) - SharedState.CadData(jp, 1)) ^ 2 + (SharedState.CadData(jp, 4) - SharedState.CadData(jp, 2)) ^ 2))
                                    If SharedState.Miman900Chk = False Then
                                        If SharedState.SumSyahen < 899 Then
                                            If SharedState.DFRenkabe Then
                                                If Val(SharedState.CadData(jp, 33)) <> 5 Then
                                                Else
                                                    GoTo GoKenkoku2
                                                End If
                                            Else
                                                GoTo GoKenkoku2
                                            End If
                                        End If
                                    Else
                                        If SharedState.SumSyahen < 599 Then
                                            If SharedState.DFRenkabe Then
                                                If Val(SharedState.CadData(jp, 33)) <> 5 Then
                                                Else
                                                    GoTo GoKenkoku2
                                                End If
                                            Else
                                                GoTo GoKenkoku2
                                            End If
                                        End If
                                    End If
                                    ' The end-side counterparts of columns 2 and 3, again gated on
                                    ' line column 20 being 0. Column 5 is 30 plus line column 13.
                                    If SharedState.CadData(jp, 20) = 0 Then
                                        SharedState.KenkokuSetugo1(in1 + 1, 4) = SharedState.CadData(jp, 65)
                                        SharedState.KenkokuSetugo1(in1 + 1, 5) = 30 + SharedState.CadData(jp, 13)
                                    End If
                                    SharedState.KenkokuSetugo1(in1 + 1, 29) = SharedState.CadData(jp, 16)
                                    ' The end-side height goes into column 31 and follows the same
                                    ' zero-or-equal rule against 構造横階高(1).
                                    If Val(SharedState.CadData(jp, 39)) = 0 Or Val(SharedState.CadData(jp, 39)) = SharedState.構造横階高(1) Then
                                        SharedState.KenkokuSetugo1(in1 + 1, 31) = SharedState.構造横階高(1)
                                    Else
                                        SharedState.KenkokuSetugo1(in1 + 1, 31) = SharedState.CadData(jp, 39)
                                    End If
' Label for the end-side skip. Column 15 is set on both the filled and the skipped paths.
GoKenkoku2:
                                    SharedState.KenkokuSetugo1(in1 + 1, 15) = Messages.isr()

                                ElseIf ((SharedState.CadData(jp, 0) = 4 Or SharedState.CadData(jp, 0) = 41) And ((SharedState.CadData(jp, 2) >= SharedState.SinData(ip, 2) - SharedState.SakuzuGosa And SharedState.CadData(jp, 2) <= SharedState.SinData(ip, 2) + SharedState.SakuzuGosa) Or (SharedState.CadData(jp, 4) >= SharedState.SinData(ip, 2) - SharedState.SakuzuGosa And SharedState.CadData(jp, 4) <= SharedState.SinData(ip, 2) + SharedState.SakuzuGosa))) And ((SharedState.CadData(jp, 1) >= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(jp, 1) <= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Or (SharedState.CadData(jp, 3) >= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(jp, 3) <= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 + SharedState.SakuzuGosa)) Then
                                    ' The third branch handles kinds 4 or 41 where either
                                    ' endpoint's column 2 lies on the axis and either endpoint's
                                    ' column 1 equals the entry. For kind 4, this is reached only
                                    ' when the line does not run along the axis with a matching
                                    ' end. Only the identity columns 0, 20, 1, 16 and 15 are
                                    ' written, and no length or height is recorded.
                                    For ip3 As Integer = 1 To SharedState.SinCount
                                        If SharedState.SinData(ip3, 0) = 1 And (SharedState.SinData(ip3, 1) >= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(ip3, 1) <= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                            SharedState.KenkokuSetugo1(in1 + 1, 0) = SharedState.SinData(ip3, 9)
                                            SharedState.KenkokuSetugo1(in1 + 1, 20) = SharedState.SinData(ip3, 18)
                                        End If
                                    Next
                                    SharedState.KenkokuSetugo1(in1 + 1, 1) = (Val(ListBox1.Items(in1).ToString) - 500000) / 10
                                    SharedState.KenkokuSetugo1(in1 + 1, 16) = SharedState.SinData(ip, 2)
                                    ' There is no length test on this path, so column 15 is always
                                    ' set once the branch matches.
                                    SharedState.KenkokuSetugo1(in1 + 1, 15) = Messages.isr()

                                ElseIf SharedState.CadData(jp, 0) = 6 And (SharedState.CadData(jp, 2) >= SharedState.SinData(ip, 2) - SharedState.SakuzuGosa And SharedState.CadData(jp, 2) <= SharedState.SinData(ip, 2) + SharedState.SakuzuGosa) And (SharedState.CadData(jp, 1) >= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(jp, 1) <= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                    ' The fourth branch handles a kind 6 line whose start point
                                    ' sits exactly at the axis-entry crossing, within tolerance.
                                    ' Like the third branch, it records only the crossing axis,
                                    ' the coordinates and column 15.
                                    For ip3 As Integer = 1 To SharedState.SinCount  'Rev.22.06.01 説明変更 Ser.No.596
                                        If SharedState.SinData(ip3, 0) = 1 And (SharedState.SinData(ip3, 1) >= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(ip3, 1) <= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                            SharedState.KenkokuSetugo1(in1 + 1, 0) = SharedState.SinData(ip3, 9)
                                            SharedState.KenkokuSetugo1(in1 + 1, 20) = SharedState.SinData(ip3, 18)
                                        End If
                                    Next
                                    SharedState.KenkokuSetugo1(in1 + 1, 1) = (Val(ListBox1.Items(in1).ToString) - 500000) / 10
                                    SharedState.KenkokuSetugo1(in1 + 1, 16) = SharedState.SinData(ip, 2)
                                    ' The kind 6 row carries no detail columns. Columns 2 to 5 and
                                    ' 28 to 31 keep whatever earlier lines or the reset left.
                                    SharedState.KenkokuSetugo1(in1 + 1, 15) = Messages.isr()

                                End If


                            ElseIf SharedState.CadData(jp, 8) = 2 Then

                                '実験 上部悪い
                                If (SharedState.CadData(jp, 0) = 4) And ((SharedState.CadData(jp, 2) >= SharedState.SinData(ip, 2) - SharedState.SakuzuGosa And SharedState.CadData(jp, 2) <= SharedState.SinData(ip, 2) + SharedState.SakuzuGosa) And (SharedState.CadData(jp, 4) >= SharedState.SinData(ip, 2) - SharedState.SakuzuGosa And SharedState.CadData(jp, 4) <= SharedState.SinData(ip, 2) + SharedState.SakuzuGosa)) And (SharedState.CadData(jp, 1) >= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(jp, 1) <= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                    ' Table 2 mirror of the start-side branch for lines whose
                                    ' column 8 is 2. The writes are identical, except that the
                                    ' target is KenkokuSetugo2 and the height reference is
                                    ' 構造横階高(2).
                                    For ip3 As Integer = 1 To SharedState.SinCount  'Rev.22.06.01 説明変更 Ser.No.597
                                        If SharedState.SinData(ip3, 0) = 1 And (SharedState.SinData(ip3, 1) >= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(ip3, 1) <= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                            SharedState.KenkokuSetugo2(in1 + 1, 0) = SharedState.SinData(ip3, 9)
                                            SharedState.KenkokuSetugo2(in1 + 1, 20) = SharedState.SinData(ip3, 18)
                                        End If
                                    Next
                                    SharedState.KenkokuSetugo2(in1 + 1, 1) = (Val(ListBox1.Items(in1).ToString) - 500000) / 10
                                    SharedState.KenkokuSetugo2(in1 + 1, 16) = SharedState.SinData(ip, 2)
                                    ' Length and short-line rules are the same as in table 1.
                                    ' SumSyahen is overwritten by each matching line of either
                                    ' table.
                                    SharedState.SumSyahen = Fix(Math.Sqrt((SharedState.CadData(jp, 3) - SharedState.CadData(jp, 1)) ^ 2 + (SharedState.CadData(jp, 4) - SharedState.CadData(jp, 2)) ^ 2))
                                    If SharedState.Miman900Chk = False Then
                                        If SharedState.SumSyahen < 899 Then
                                            If SharedState.DFRenkabe Then
                                                If Val(SharedState.CadData(jp, 33)) <> 5 Then
                                                Else
                                                    GoTo GoKenkoku3
                                                End If
                                            Else
                                                GoTo GoKenkoku3
                                            End If
                                        End If
                                    Else
                                        If SharedState.SumSyahen < 599 Then
                                            If SharedState.DFRenkabe Then
                                                If Val(SharedState.CadData(jp, 33)) <> 5 Then
                                                Else
                                                    GoTo GoKenkoku3
                                                End If
                                            Else
                                                GoTo GoKenkoku3
                                            End If
                                        End If
                                    End If
                                    ' Start-side detail columns for table 2, written only when
                                    ' line column 20 is 0.
                                    If SharedState.CadData(jp, 20) = 0 Then
                                        SharedState.KenkokuSetugo2(in1 + 1, 2) = SharedState.CadData(jp, 65)
                                        SharedState.KenkokuSetugo2(in1 + 1, 3) = 30 + SharedState.CadData(jp, 13)
                                    End If
                                    SharedState.KenkokuSetugo2(in1 + 1, 28) = SharedState.CadData(jp, 16)
                                    ' Column 30 of table 2 defaults to 構造横階高(2) when Val of column
                                    ' 39 is 0 or equal to it, and otherwise takes column 39.
                                    If Val(SharedState.CadData(jp, 39)) = 0 Or Val(SharedState.CadData(jp, 39)) = SharedState.構造横階高(2) Then
                                        SharedState.KenkokuSetugo2(in1 + 1, 30) = SharedState.構造横階高(2)
                                    Else
                                        SharedState.KenkokuSetugo2(in1 + 1, 30) = SharedState.CadData(jp, 39)
                                    End If
' Skip label for the table 2 start side. Column 15 is set on both paths.
GoKenkoku3:
                                    SharedState.KenkokuSetugo2(in1 + 1, 15) = Messages.isr()


                                    '実験 下部悪い
                                ElseIf (SharedState.CadData(jp, 0) = 4) And ((SharedState.CadData(jp, 2) >= SharedState.SinData(ip, 2) - SharedState.SakuzuGosa And SharedState.CadData(jp, 2) <= SharedState.SinData(ip, 2) + SharedState.SakuzuGosa) And (SharedState.CadData(jp, 4) >= SharedState.SinData(ip, 2) - SharedState.SakuzuGosa And SharedState.CadData(jp, 4) <= SharedState.SinData(ip, 2) + SharedState.SakuzuGosa)) And (SharedState.CadData(jp, 3) >= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(jp, 3) <= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                    ' Table 2 end-side branch: a kind 4 line along the axis whose
                                    ' end column 3 equals the entry.
                                    For ip3 As Integer = 1 To SharedState.SinCount  'Rev.22.06.01 説明変更 Ser.No.597
                                        If SharedState.SinData(ip3, 0) = 1 And (SharedState.SinData(ip3, 1) >= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(ip3, 1) <= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                            SharedState.KenkokuSetugo2(in1 + 1, 0) = SharedState.SinData(ip3, 9)
                                            SharedState.KenkokuSetugo2(in1 + 1, 20) = SharedState.SinData(ip3, 18)
                                        End If
                                    Next
                                    SharedState.KenkokuSetugo2(in1 + 1, 1) = (Val(ListBox1.Items(in1).ToString) - 500000) / 10
                                    SharedState.KenkokuSetugo2(in1 + 1, 16) = SharedState.SinData(ip, 2)
                                    ' Same truncated endpoint distance used for the short-line
                                    ' check in table 2.
                                    SharedState.SumSyahen = Fix(Math.Sqrt((SharedState.CadData(jp, 3) - SharedState.CadData(jp, 1)) ^ 2 + (SharedState.CadData(jp, 4) - SharedState.CadData(jp, 2)) ^ 2))
                                    If SharedState.Miman900Chk = False Then
                                        If SharedState.SumSyahen < 899 Then
                                            If SharedState.DFRenkabe Then
                                                If Val(SharedState.CadData(jp, 33)) <> 5 Then
                                                Else
                                                    GoTo GoKenkoku4
                                                End If
                                            Else
                                                GoTo GoKenkoku4
                                            End If
                                        End If
                                    Else
                                        If SharedState.SumSyahen < 599 Then
                                            If SharedState.DFRenkabe Then
                                                If Val(SharedState.CadData(jp, 33)) <> 5 Then
                                                Else
                                                    GoTo GoKenkoku4
                                                End If
                                            Else
                                                GoTo GoKenkoku4
                                            End If
                                        End If
                                    End If
                                    ' End-side detail columns 4 and 5 for table 2. Column 5 is 30
                                    ' plus line column 13.
                                    If SharedState.CadData(jp, 20) = 0 Then
                                        SharedState.KenkokuSetugo2(in1 + 1, 4) = SharedState.CadData(jp, 65)
                                        SharedState.KenkokuSetugo2(in1 + 1, 5) = 30 + SharedState.CadData(jp, 13)
                                    End If
                                    SharedState.KenkokuSetugo2(in1 + 1, 29) = SharedState.CadData(jp, 16)
                                    ' End-side height column 31 for table 2, measured against
                                    ' 構造横階高(2).
                                    If Val(SharedState.CadData(jp, 39)) = 0 Or Val(SharedState.CadData(jp, 39)) = SharedState.構造横階高(2) Then
                                        SharedState.KenkokuSetugo2(in1 + 1, 31) = SharedState.構造横階高(2)
                                    Else
                                        SharedState.KenkokuSetugo2(in1 + 1, 31) = SharedState.CadData(jp, 39)
                                    End If
GoKenkoku4:
                                    SharedState.KenkokuSetugo2(in1 + 1, 15) = Messages.isr()

                                ElseIf ((SharedState.CadData(jp, 0) = 4 Or SharedState.CadData(jp, 0) = 41) And ((SharedState.CadData(jp, 2) >= SharedState.SinData(ip, 2) - SharedState.SakuzuGosa And SharedState.CadData(jp, 2) <= SharedState.SinData(ip, 2) + SharedState.SakuzuGosa) Or (SharedState.CadData(jp, 4) >= SharedState.SinData(ip, 2) - SharedState.SakuzuGosa And SharedState.CadData(jp, 4) <= SharedState.SinData(ip, 2) + SharedState.SakuzuGosa))) And ((SharedState.CadData(jp, 1) >= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(jp, 1) <= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Or (SharedState.CadData(jp, 3) >= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(jp, 3) <= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 + SharedState.SakuzuGosa)) Then
                                    ' Table 2 version of the branch for kind 4 or 41 lines
                                    ' touching the axis at the entry. Only identity columns and
                                    ' column 15 are written.
                                    For ip3 As Integer = 1 To SharedState.SinCount
                                        If SharedState.SinData(ip3, 0) = 1 And (SharedState.SinData(ip3, 1) >= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(ip3, 1) <= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                            SharedState.KenkokuSetugo2(in1 + 1, 0) = SharedState.SinData(ip3, 9)
                                            SharedState.KenkokuSetugo2(in1 + 1, 20) = SharedState.SinData(ip3, 18)
                                        End If
                                    Next
                                    SharedState.KenkokuSetugo2(in1 + 1, 1) = (Val(ListBox1.Items(in1).ToString) - 500000) / 10
                                    SharedState.KenkokuSetugo2(in1 + 1, 16) = SharedState.SinData(ip, 2)
                                    SharedState.KenkokuSetugo2(in1 + 1, 15) = Messages.isr()

                                ElseIf SharedState.CadData(jp, 0) = 6 And (SharedState.CadData(jp, 2) >= SharedState.SinData(ip, 2) - SharedState.SakuzuGosa And SharedState.CadData(jp, 2) <= SharedState.SinData(ip, 2) + SharedState.SakuzuGosa) And (SharedState.CadData(jp, 1) >= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(jp, 1) <= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                    ' Table 2 version of the kind 6 start-point branch.
                                    For ip3 As Integer = 1 To SharedState.SinCount 'Rev.22.06.01 説明変更 Ser.No.598
                                        If SharedState.SinData(ip3, 0) = 1 And (SharedState.SinData(ip3, 1) >= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(ip3, 1) <= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                            SharedState.KenkokuSetugo2(in1 + 1, 0) = SharedState.SinData(ip3, 9)
                                            SharedState.KenkokuSetugo2(in1 + 1, 20) = SharedState.SinData(ip3, 18)
                                        End If
                                    Next
                                    SharedState.KenkokuSetugo2(in1 + 1, 1) = (Val(ListBox1.Items(in1).ToString) - 500000) / 10
                                    SharedState.KenkokuSetugo2(in1 + 1, 16) = SharedState.SinData(ip, 2)
                                    SharedState.KenkokuSetugo2(in1 + 1, 15) = Messages.isr()

                                End If


                            End If


                        End If
                    Next
                Next


            ElseIf SharedState.AxisDisplay = 2 And SharedState.SinData(ip, 0) = 1 And SharedState.SinData(ip, 9) = SharedState.XTori Then
                ' AxisDisplay 2 mirror of the second pass, with the coordinate roles swapped. A
                ' line runs along the axis when columns 1 and 3 match SinData column 1. It meets
                ' the entry through column 2 (start side) or column 4 (end side). Crossing axes
                ' are SinData kind 2 rows matched on their column 2.
                For in1 As Integer = 0 To ListBox1.Items.Count - 1
                    ' The same 50-entry limit applies, and the jump again leaves every loop and
                    ' goes straight to the count.
                    If in1 = 50 Then GoTo SetCount 'Rev.22.06.02
                    For jp = 1 To SharedState.LineCount   '壁線で考える
                        If SharedState.CadData(jp, 0) = 4 Or SharedState.CadData(jp, 0) = 41 Or SharedState.CadData(jp, 0) = 6 Then
                            ' Column 8 again selects KenkokuSetugo1 for the value 1 or
                            ' KenkokuSetugo2 for the value 2.
                            If SharedState.CadData(jp, 8) = 1 Then

                                '実験 左側悪い
                                If (SharedState.CadData(jp, 0) = 4) And ((SharedState.CadData(jp, 1) >= SharedState.SinData(ip, 1) - SharedState.SakuzuGosa And SharedState.CadData(jp, 1) <= SharedState.SinData(ip, 1) + SharedState.SakuzuGosa) And (SharedState.CadData(jp, 3) >= SharedState.SinData(ip, 1) - SharedState.SakuzuGosa And SharedState.CadData(jp, 3) <= SharedState.SinData(ip, 1) + SharedState.SakuzuGosa)) And (SharedState.CadData(jp, 2) >= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(jp, 2) <= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                    ' Start side for the X direction: a kind 4 line along the axis
                                    ' whose start column 2 equals the entry. Crossing axes of
                                    ' SinData kind 2 supply row columns 0 and 20.
                                    For ip3 As Integer = 1 To SharedState.SinCount 'Rev.22.05.30 追加
                                        If SharedState.SinData(ip3, 0) = 2 And (SharedState.SinData(ip3, 2) >= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(ip3, 2) <= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                            SharedState.KenkokuSetugo1(in1 + 1, 0) = SharedState.SinData(ip3, 9)
                                            SharedState.KenkokuSetugo1(in1 + 1, 20) = SharedState.SinData(ip3, 18)
                                        End If
                                    Next
                                    SharedState.KenkokuSetugo1(in1 + 1, 1) = (Val(ListBox1.Items(in1).ToString) - 500000) / 10
                                    ' Column 16 now holds the axis position from SinData column 1,
                                    ' because the selected rows are kind 1 here.
                                    SharedState.KenkokuSetugo1(in1 + 1, 16) = SharedState.SinData(ip, 1)
                                    ' Endpoint distance for the short-line test, as in the Y
                                    ' direction. Example: start (100,0) and end (100,910) gives
                                    ' 910, which is not short under either limit.
                                    SharedState.SumSyahen = Fix(Math.Sqrt((SharedState.CadData(jp, 3) - SharedState.CadData(jp, 1)) ^ 2 + (SharedState.CadData(jp, 4) - SharedState.CadData(jp, 2)) ^ 2))
                                    If SharedState.Miman900Chk = False Then
                                        If SharedState.SumSyahen < 899 Then
                                            If SharedState.DFRenkabe Then
                                                If Val(SharedState.CadData(jp, 33)) <> 5 Then
                                                Else
                                                    GoTo GoKenkoku5
                                                End If
                                            Else
                                                GoTo GoKenkoku5
                                            End If
                                        End If
                                    Else
                                        If SharedState.SumSyahen < 599 Then
                                            If SharedState.DFRenkabe Then
                                                If Val(SharedState.CadData(jp, 33)) <> 5 Then
                                                Else
                                                    GoTo GoKenkoku5
                                                End If
                                            Else
                                                GoTo GoKenkoku5
                                            End If
                                        End If
                                    End If
                                    ' Start-side detail columns, gated on line column 20 being 0
                                    ' exactly as in the Y direction.
                                    If SharedState.CadData(jp, 20) = 0 Then
                                        SharedState.KenkokuSetugo1(in1 + 1, 2) = SharedState.CadData(jp, 65)
                                        SharedState.KenkokuSetugo1(in1 + 1, 3) = 30 + SharedState.CadData(jp, 13)
                                    End If
                                    SharedState.KenkokuSetugo1(in1 + 1, 28) = SharedState.CadData(jp, 16)
                                    ' Height column 30 from 構造横階高(1), unless column 39 holds a
                                    ' different nonzero value.
                                    If Val(SharedState.CadData(jp, 39)) = 0 Or Val(SharedState.CadData(jp, 39)) = SharedState.構造横階高(1) Then
                                        SharedState.KenkokuSetugo1(in1 + 1, 30) = SharedState.構造横階高(1)
                                    Else
                                        SharedState.KenkokuSetugo1(in1 + 1, 30) = SharedState.CadData(jp, 39)
                                    End If
' Skip label. Column 15 is set for every line matched by this branch.
GoKenkoku5:
                                    SharedState.KenkokuSetugo1(in1 + 1, 15) = Messages.isr()


                                    '実験 右側悪い
                                ElseIf (SharedState.CadData(jp, 0) = 4) And ((SharedState.CadData(jp, 1) >= SharedState.SinData(ip, 1) - SharedState.SakuzuGosa And SharedState.CadData(jp, 1) <= SharedState.SinData(ip, 1) + SharedState.SakuzuGosa) And (SharedState.CadData(jp, 3) >= SharedState.SinData(ip, 1) - SharedState.SakuzuGosa And SharedState.CadData(jp, 3) <= SharedState.SinData(ip, 1) + SharedState.SakuzuGosa)) And (SharedState.CadData(jp, 4) >= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(jp, 4) <= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                    ' End side for the X direction: a kind 4 line along the axis
                                    ' whose end column 4 equals the entry. It fills columns 4, 5,
                                    ' 29 and 31.
                                    For ip3 As Integer = 1 To SharedState.SinCount 'Rev.22.05.30 追加
                                        If SharedState.SinData(ip3, 0) = 2 And (SharedState.SinData(ip3, 2) >= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(ip3, 2) <= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                            SharedState.KenkokuSetugo1(in1 + 1, 0) = SharedState.SinData(ip3, 9)
                                            SharedState.KenkokuSetugo1(in1 + 1, 20) = SharedState.SinData(ip3, 18)
                                        End If
                                    Next
                                    SharedState.KenkokuSetugo1(in1 + 1, 1) = (Val(ListBox1.Items(in1).ToString) - 500000) / 10
                                    SharedState.KenkokuSetugo1(in1 + 1, 16) = SharedState.SinData(ip, 1)
                                    SharedState.SumSyahen = Fix(Math.Sqrt((SharedState.CadData(jp, 3) - SharedState.CadData(jp, 1)) ^ 2 + (SharedState.CadData(jp, 4) - SharedState.CadData(jp, 2)) ^ 2))
                                    If SharedState.Miman900Chk = False Then
                                        If SharedState.SumSyahen < 899 Then
                                            If SharedState.DFRenkabe Then
                                                If Val(SharedState.CadData(jp, 33)) <> 5 Then
                                                Else
                                                    GoTo GoKenkoku6
                                                End If
                                            Else
                                                GoTo GoKenkoku6
                                            End If
                                        End If
                                    Else
                                        If SharedState.SumSyahen < 599 Then
                                            If SharedState.DFRenkabe Then
                                                If Val(SharedState.CadData(jp, 33)) <> 5 Then
                                                Else
                                                    GoTo GoKenkoku6
                                                End If
                                            Else
                                                GoTo GoKenkoku6
                                            End If
                                        End If
                                    End If
                                    ' End-side detail columns, written only when line column 20 is
                                    ' 0.
                                    If SharedState.CadData(jp, 20) = 0 Then
                                        SharedState.KenkokuSetugo1(in1 + 1, 4) = SharedState.CadData(jp, 65)
                                        SharedState.KenkokuSetugo1(in1 + 1, 5) = 30 + SharedState.CadData(jp, 13)
                                    End If
                                    SharedState.KenkokuSetugo1(in1 + 1, 29) = SharedState.CadData(jp, 16)
                                    ' End-side height column 31, measured against 構造横階高(1).
                                    If Val(SharedState.CadData(jp, 39)) = 0 Or Val(SharedState.CadData(jp, 39)) = SharedState.構造横階高(1) Then
                                        SharedState.KenkokuSetugo1(in1 + 1, 31) = SharedState.構造横階高(1)
                                    Else
                                        SharedState.KenkokuSetugo1(in1 + 1, 31) = SharedState.CadData(jp, 39)
                                    End If
GoKenkoku6:
                                    SharedState.KenkokuSetugo1(in1 + 1, 15) = Messages.isr()

                                ElseIf ((SharedState.CadData(jp, 0) = 4 Or SharedState.CadData(jp, 0) = 41) And ((SharedState.CadData(jp, 1) >= SharedState.SinData(ip, 1) - SharedState.SakuzuGosa And SharedState.CadData(jp, 1) <= SharedState.SinData(ip, 1) + SharedState.SakuzuGosa) Or (SharedState.CadData(jp, 3) >= SharedState.SinData(ip, 1) - SharedState.SakuzuGosa And SharedState.CadData(jp, 3) <= SharedState.SinData(ip, 1) + SharedState.SakuzuGosa))) And ((SharedState.CadData(jp, 2) >= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(jp, 2) <= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Or (SharedState.CadData(jp, 4) >= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(jp, 4) <= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 + SharedState.SakuzuGosa)) Then
                                    ' Kind 4 or 41 lines with either endpoint's column 1 on the
                                    ' axis and either endpoint's column 2 at the entry. These
                                    ' write identity columns only.
                                    For ip3 As Integer = 1 To SharedState.SinCount
                                        If SharedState.SinData(ip3, 0) = 2 And (SharedState.SinData(ip3, 2) >= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(ip3, 2) <= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                            SharedState.KenkokuSetugo1(in1 + 1, 0) = SharedState.SinData(ip3, 9)
                                            SharedState.KenkokuSetugo1(in1 + 1, 20) = SharedState.SinData(ip3, 18)
                                        End If
                                    Next
                                    SharedState.KenkokuSetugo1(in1 + 1, 1) = (Val(ListBox1.Items(in1).ToString) - 500000) / 10
                                    SharedState.KenkokuSetugo1(in1 + 1, 16) = SharedState.SinData(ip, 1)
                                    SharedState.KenkokuSetugo1(in1 + 1, 15) = Messages.isr()

                                ElseIf SharedState.CadData(jp, 0) = 6 And (SharedState.CadData(jp, 1) >= SharedState.SinData(ip, 1) - SharedState.SakuzuGosa And SharedState.CadData(jp, 1) <= SharedState.SinData(ip, 1) + SharedState.SakuzuGosa) And (SharedState.CadData(jp, 2) >= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(jp, 2) <= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                    ' Kind 6 lines whose start point lies at the axis-entry
                                    ' crossing. Only the start point is tested.
                                    For ip3 As Integer = 1 To SharedState.SinCount
                                        If SharedState.SinData(ip3, 0) = 2 And (SharedState.SinData(ip3, 2) >= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(ip3, 2) <= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                            SharedState.KenkokuSetugo1(in1 + 1, 0) = SharedState.SinData(ip3, 9)
                                            SharedState.KenkokuSetugo1(in1 + 1, 20) = SharedState.SinData(ip3, 18)
                                        End If
                                    Next
                                    SharedState.KenkokuSetugo1(in1 + 1, 1) = (Val(ListBox1.Items(in1).ToString) - 500000) / 10
                                    SharedState.KenkokuSetugo1(in1 + 1, 16) = SharedState.SinData(ip, 1)
                                    SharedState.KenkokuSetugo1(in1 + 1, 15) = Messages.isr()

                                End If


                            ElseIf SharedState.CadData(jp, 8) = 2 Then

                                '実験 左側悪い
                                If (SharedState.CadData(jp, 0) = 4) And ((SharedState.CadData(jp, 1) >= SharedState.SinData(ip, 1) - SharedState.SakuzuGosa And SharedState.CadData(jp, 1) <= SharedState.SinData(ip, 1) + SharedState.SakuzuGosa) And (SharedState.CadData(jp, 3) >= SharedState.SinData(ip, 1) - SharedState.SakuzuGosa And SharedState.CadData(jp, 3) <= SharedState.SinData(ip, 1) + SharedState.SakuzuGosa)) And (SharedState.CadData(jp, 2) >= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(jp, 2) <= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                    ' Table 2 start side for the X direction, for lines whose
                                    ' column 8 is 2.
                                    For ip3 As Integer = 1 To SharedState.SinCount 'Rev.22.05.30 追加
                                        If SharedState.SinData(ip3, 0) = 2 And (SharedState.SinData(ip3, 2) >= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(ip3, 2) <= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                            SharedState.KenkokuSetugo2(in1 + 1, 0) = SharedState.SinData(ip3, 9)
                                            SharedState.KenkokuSetugo2(in1 + 1, 20) = SharedState.SinData(ip3, 18)
                                        End If
                                    Next
                                    SharedState.KenkokuSetugo2(in1 + 1, 1) = (Val(ListBox1.Items(in1).ToString) - 500000) / 10
                                    SharedState.KenkokuSetugo2(in1 + 1, 16) = SharedState.SinData(ip, 1)
                                    ' Same distance and short-line rules, using the 899 or 599
                                    ' limit chosen by Miman900Chk.
                                    SharedState.SumSyahen = Fix(Math.Sqrt((SharedState.CadData(jp, 3) - SharedState.CadData(jp, 1)) ^ 2 + (SharedState.CadData(jp, 4) - SharedState.CadData(jp, 2)) ^ 2))
                                    If SharedState.Miman900Chk = False Then
                                        If SharedState.SumSyahen < 899 Then
                                            If SharedState.DFRenkabe Then
                                                If Val(SharedState.CadData(jp, 33)) <> 5 Then
                                                Else
                                                    GoTo GoKenkoku7
                                                End If
                                            Else
                                                GoTo GoKenkoku7
                                            End If
                                        End If
                                    Else
                                        If SharedState.SumSyahen < 599 Then
                                            If SharedState.DFRenkabe Then
                                                If Val(SharedState.CadData(jp, 33)) <> 5 Then
                                                Else
                                                    GoTo GoKenkoku7
                                                End If
                                            Else
                                                GoTo GoKenkoku7
                                            End If
                                        End If
                                    End If
                                    ' Table 2 start-side detail columns, gated on line column 20.
                                    If SharedState.CadData(jp, 20) = 0 Then
                                        SharedState.KenkokuSetugo2(in1 + 1, 2) = SharedState.CadData(jp, 65)
                                        SharedState.KenkokuSetugo2(in1 + 1, 3) = 30 + SharedState.CadData(jp, 13)
                                    End If
                                    SharedState.KenkokuSetugo2(in1 + 1, 28) = SharedState.CadData(jp, 16)
                                    ' Table 2 height column 30 against 構造横階高(2).
                                    If Val(SharedState.CadData(jp, 39)) = 0 Or Val(SharedState.CadData(jp, 39)) = SharedState.構造横階高(2) Then
                                        SharedState.KenkokuSetugo2(in1 + 1, 30) = SharedState.構造横階高(2)
                                    Else
                                        SharedState.KenkokuSetugo2(in1 + 1, 30) = SharedState.CadData(jp, 39)
                                    End If
GoKenkoku7:
                                    SharedState.KenkokuSetugo2(in1 + 1, 15) = Messages.isr()


                                    '実験 右側悪い
                                ElseIf (SharedState.CadData(jp, 0) = 4) And ((SharedState.CadData(jp, 1) >= SharedState.SinData(ip, 1) - SharedState.SakuzuGosa And SharedState.CadData(jp, 1) <= SharedState.SinData(ip, 1) + SharedState.SakuzuGosa) And (SharedState.CadData(jp, 3) >= SharedState.SinData(ip, 1) - SharedState.SakuzuGosa And SharedState.CadData(jp, 3) <= SharedState.SinData(ip, 1) + SharedState.SakuzuGosa)) And (SharedState.CadData(jp, 4) >= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(jp, 4) <= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                    ' Table 2 end side for the X direction: the end column 4
                                    ' equals the entry.
                                    For ip3 As Integer = 1 To SharedState.SinCount 'Rev.22.05.30 追加
                                        If SharedState.SinData(ip3, 0) = 2 And (SharedState.SinData(ip3, 2) >= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(ip3, 2) <= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                            SharedState.KenkokuSetugo2(in1 + 1, 0) = SharedState.SinData(ip3, 9)
                                            SharedState.KenkokuSetugo2(in1 + 1, 20) = SharedState.SinData(ip3, 18)
                                        End If
                                    Next
                                    SharedState.KenkokuSetugo2(in1 + 1, 1) = (Val(ListBox1.Items(in1).ToString) - 500000) / 10
                                    SharedState.KenkokuSetugo2(in1 + 1, 16) = SharedState.SinData(ip, 1)
                                    SharedState.SumSyahen = Fix(Math.Sqrt((SharedState.CadData(jp, 3) - SharedState.CadData(jp, 1)) ^ 2 + (SharedState.CadData(jp, 4) - SharedState.CadData(jp, 2)) ^ 2))
                                    If SharedState.Miman900Chk = False Then
                                        If SharedState.SumSyahen < 899 Then
                                            If SharedState.DFRenkabe Then
                                                If Val(SharedState.CadData(jp, 33)) <> 5 Then
                                                Else
                                                    GoTo GoKenkoku8
                                                End If
                                            Else
                                                GoTo GoKenkoku8
                                            End If
                                        End If
                                    Else
                                        If SharedState.SumSyahen < 599 Then
                                            If SharedState.DFRenkabe Then
                                                If Val(SharedState.CadData(jp, 33)) <> 5 Then
                                                Else
                                                    GoTo GoKenkoku8
                                                End If
                                            Else
                                                GoTo GoKenkoku8
                                            End If
                                        End If
                                    End If
                                    ' Table 2 end-side detail columns 4 and 5.
                                    If SharedState.CadData(jp, 20) = 0 Then
                                        SharedState.KenkokuSetugo2(in1 + 1, 4) = SharedState.CadData(jp, 65)
                                        SharedState.KenkokuSetugo2(in1 + 1, 5) = 30 + SharedState.CadData(jp, 13)
                                    End If
                                    SharedState.KenkokuSetugo2(in1 + 1, 29) = SharedState.CadData(jp, 16)
                                    ' Table 2 end-side height column 31 against 構造横階高(2).
                                    If Val(SharedState.CadData(jp, 39)) = 0 Or Val(SharedState.CadData(jp, 39)) = SharedState.構造横階高(2) Then
                                        SharedState.KenkokuSetugo2(in1 + 1, 31) = SharedState.構造横階高(2)
                                    Else
                                        SharedState.KenkokuSetugo2(in1 + 1, 31) = SharedState.CadData(jp, 39)
                                    End If
GoKenkoku8:
                                    SharedState.KenkokuSetugo2(in1 + 1, 15) = Messages.isr()

                                ElseIf ((SharedState.CadData(jp, 0) = 4 Or SharedState.CadData(jp, 0) = 41) And ((SharedState.CadData(jp, 1) >= SharedState.SinData(ip, 1) - SharedState.SakuzuGosa And SharedState.CadData(jp, 1) <= SharedState.SinData(ip, 1) + SharedState.SakuzuGosa) Or (SharedState.CadData(jp, 3) >= SharedState.SinData(ip, 1) - SharedState.SakuzuGosa And SharedState.CadData(jp, 3) <= SharedState.SinData(ip, 1) + SharedState.SakuzuGosa))) And ((SharedState.CadData(jp, 2) >= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(jp, 2) <= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Or (SharedState.CadData(jp, 4) >= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(jp, 4) <= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 + SharedState.SakuzuGosa)) Then
                                    ' Table 2 kind 4 or 41 touching-line branch for the X
                                    ' direction, with identity columns only.
                                    For ip3 As Integer = 1 To SharedState.SinCount
                                        If SharedState.SinData(ip3, 0) = 2 And (SharedState.SinData(ip3, 2) >= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(ip3, 2) <= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                            SharedState.KenkokuSetugo2(in1 + 1, 0) = SharedState.SinData(ip3, 9)
                                            SharedState.KenkokuSetugo2(in1 + 1, 20) = SharedState.SinData(ip3, 18)
                                        End If
                                    Next
                                    SharedState.KenkokuSetugo2(in1 + 1, 1) = (Val(ListBox1.Items(in1).ToString) - 500000) / 10
                                    SharedState.KenkokuSetugo2(in1 + 1, 16) = SharedState.SinData(ip, 1)
                                    SharedState.KenkokuSetugo2(in1 + 1, 15) = Messages.isr()

                                ElseIf SharedState.CadData(jp, 0) = 6 And (SharedState.CadData(jp, 1) >= SharedState.SinData(ip, 1) - SharedState.SakuzuGosa And SharedState.CadData(jp, 1) <= SharedState.SinData(ip, 1) + SharedState.SakuzuGosa) And (SharedState.CadData(jp, 2) >= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(jp, 2) <= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                    ' Table 2 kind 6 start-point branch for the X direction.
                                    For ip3 As Integer = 1 To SharedState.SinCount
                                        If SharedState.SinData(ip3, 0) = 2 And (SharedState.SinData(ip3, 2) >= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(ip3, 2) <= (Val(ListBox1.Items(in1).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                            SharedState.KenkokuSetugo2(in1 + 1, 0) = SharedState.SinData(ip3, 9)
                                            SharedState.KenkokuSetugo2(in1 + 1, 20) = SharedState.SinData(ip3, 18)
                                        End If
                                    Next
                                    SharedState.KenkokuSetugo2(in1 + 1, 1) = (Val(ListBox1.Items(in1).ToString) - 500000) / 10
                                    SharedState.KenkokuSetugo2(in1 + 1, 16) = SharedState.SinData(ip, 1)
                                    ' As in every matched branch, column 15 is taken from
                                    ' Messages.isr() last.
                                    SharedState.KenkokuSetugo2(in1 + 1, 15) = Messages.isr()

                                End If


                            End If


                        End If
                    Next
                Next
            End If
        Next

' Reached either when all loops finish or by the jump taken at the 51st entry.
SetCount:
        ' The row count equals the number of collected entries, not the number of rows actually
        ' written. An entry whose lines matched no branch leaves a zero row that is still counted.
        SharedState.KenkokuSetugoCount = ListBox1.Items.Count

        ' Cap at 50 to match the rows the second pass can fill. Example: 63 collected entries give
        ' a count of 50, and rows 1..50 are used.
        If SharedState.KenkokuSetugoCount > 50 Then
            SharedState.KenkokuSetugoCount = 50
        End If
    End Sub
End Class
End Namespace
