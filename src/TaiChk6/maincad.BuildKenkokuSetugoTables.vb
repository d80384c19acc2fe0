Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Builds the two joint tables for the selected axis. The first pass collects distinct joint
    ''' coordinates along the axis into ListBox2. The second pass fills one table row per
    ''' coordinate, in KenkokuSetugo1 or KenkokuSetugo2 according to each line's column 8. The
    ''' method then caps the count at 50 and runs the joint computation and redraw.
    ''' </summary>
    Private Sub BuildKenkokuSetugoTables()

        '具長Max35
        Dim i, j As Integer

        ' Clears rows 0-53 and columns 0-35 of both tables. Below, only rows 1-50 and columns up
        ' to 31 are written, so every slot left unwritten reads as 0.
        For i = 0 To 53    '集計横桁高

            ' For every row the inner loop visits columns 0 to 35, so each table is wiped in full
            ' before this axis is built. Without this, a joint written while an earlier axis was
            ' shown would keep its mark, coordinate and sizes in a row that this axis no longer
            ' reaches.
            For j = 0 To 35     '集計縦通り

                ' KenkokuSetugo1 is later filled only from lines whose column 8 is 1. A row it
                ' received in a previous run must be cleared here, or it would sit beside this
                ' axis's rows.
                SharedState.KenkokuSetugo1(i, j) = 0

                ' KenkokuSetugo2 is the column 8 = 2 counterpart and is cleared in the same step.
                ' Both tables therefore start from the same all-zero state, and both can number
                ' their rows from the same candidate list.
                SharedState.KenkokuSetugo2(i, j) = 0

            Next j

        Next i


        ' Both flags start False on every rebuild, and nothing in this method sets them again.
        SharedState.KenkokuTakaChk1 = False
        SharedState.KenkokuTakaChk2 = False


        '検討縦通り配列へのコピー
        Dim jslp, kslp, mslp, nslp As Integer
        ' nflg marks a duplicate during the first pass. Every candidate check sets it to 0, the
        ' scan over ListBox2 may raise it to 1, and a value is added only while it is still 0. It
        ' is a local, so no earlier call can leave it set.
        Dim nflg As Integer

        ' ListBox2 is the working list of candidate coordinates. It is emptied so that no
        ' candidate from a previous axis or run survives.
        ListBox2.Items.Clear()

        ' First pass: for each grid line that matches the current display mode and mark, gather
        ' the points where lines of type 4, 41 or 6 meet it.
        For jslp = 1 To SharedState.SinCount     '通芯CADループ開始

            ' Mode 1 uses kind 2 grid lines with mark YTori, and the match is made on their second
            ' coordinate (SinData column 2).
            If SharedState.AxisDisplay = 1 And SharedState.SinData(jslp, 0) = 2 And SharedState.SinData(jslp, 9) = SharedState.YTori Then


                ' Line records are read from index 1 to LineCount, so row 0 of CadData is never
                ' consulted here. With LineCount 0 the body does not run and this grid line adds
                ' no candidates.
                For kslp = 1 To SharedState.LineCount       '線分DATAループ

                    ' Only types 4, 41 and 6 can add candidates. A line of any other type is
                    ' passed over before its coordinates are looked at, whether or not it touches
                    ' the grid line.
                    If SharedState.CadData(kslp, 0) = 4 Or SharedState.CadData(kslp, 0) = 41 Or SharedState.CadData(kslp, 0) = 6 Then

                        ' The start point's second coordinate must lie within ±SakuzuGosa of the
                        ' grid line. Its first coordinate is then the candidate.
                        If SharedState.CadData(kslp, 2) >= SharedState.SinData(jslp, 2) - SharedState.SakuzuGosa And SharedState.CadData(kslp, 2) <= SharedState.SinData(jslp, 2) + SharedState.SakuzuGosa Then

                            ' nflg is reset before each endpoint's scan, so a duplicate found for
                            ' the start point has no effect on the end point's check below.
                            nflg = 0
                            ' Linear scan of every stored candidate. The first coordinate seen
                            ' wins, and a later one within ±SakuzuGosa of any stored value is
                            ' dropped. With SakuzuGosa 5 and 3640 stored, 3643 is dropped and 3646
                            ' is added.
                            For mslp = 0 To ListBox2.Items.Count - 1

                                ' Each stored item is decoded and compared with the start point's
                                ' first coordinate, and the window is inclusive at both edges.
                                ' With SakuzuGosa 5 and 3640 stored, a new 3645 lies exactly on
                                ' the edge, counts as the same point and is not added.
                                If (Val(ListBox2.Items(mslp).ToString) - 500000) / 10 >= SharedState.CadData(kslp, 1) - SharedState.SakuzuGosa And (Val(ListBox2.Items(mslp).ToString) - 500000) / 10 <= SharedState.CadData(kslp, 1) + SharedState.SakuzuGosa Then

                                    ' The scan is not cut short on a match. Later items are still
                                    ' compared, but nflg can only move from 0 to 1 inside the
                                    ' loop, so the outcome is the same.
                                    nflg = 1

                                End If

                            Next mslp

                            ' With an empty list the scan runs zero times and nflg stays 0, so the
                            ' first point found on the axis is always added.
                            If nflg = 0 Then

                                ' Candidates are stored as coordinate*10 + 500000 and read back as
                                ' (value - 500000) / 10. For example, 3640 is stored as 536400 and
                                ' -910 as 490900, and both decode exactly. Every read of ListBox2
                                ' must use the same inverse.
                                ListBox2.Items.Add(SharedState.CadData(kslp, 1) * 10 + 500000)

                            End If

                        End If

                        ' The end point is tested only for types 4 and 41, so a type 6 line
                        ' contributes its start point alone.
                        If (SharedState.CadData(kslp, 0) = 4 Or SharedState.CadData(kslp, 0) = 41) And SharedState.CadData(kslp, 4) >= SharedState.SinData(jslp, 2) - SharedState.SakuzuGosa And SharedState.CadData(kslp, 4) <= SharedState.SinData(jslp, 2) + SharedState.SakuzuGosa Then

                            ' The end point gets its own reset and scan. A line whose start and
                            ' end both lie on the grid line can therefore add two candidates, one
                            ' from each end, when their first coordinates are more than SakuzuGosa
                            ' apart.
                            nflg = 0
                            For mslp = 0 To ListBox2.Items.Count - 1

                                ' Here the stored values are compared with column 3, the end
                                ' point's first coordinate, using the same inclusive ±SakuzuGosa
                                ' window as the start point.
                                If (Val(ListBox2.Items(mslp).ToString) - 500000) / 10 >= SharedState.CadData(kslp, 3) - SharedState.SakuzuGosa And (Val(ListBox2.Items(mslp).ToString) - 500000) / 10 <= SharedState.CadData(kslp, 3) + SharedState.SakuzuGosa Then

                                    nflg = 1

                                End If

                            Next mslp

                            If nflg = 0 Then

                                ' The end point is encoded the same way as a start point. A joint
                                ' reached once as a start and once as an end is therefore stored
                                ' only once, under whichever endpoint was met first.
                                ListBox2.Items.Add(SharedState.CadData(kslp, 3) * 10 + 500000)

                            End If

                        End If

                    End If

                Next kslp


            ElseIf SharedState.AxisDisplay = 2 And SharedState.SinData(jslp, 0) = 1 And SharedState.SinData(jslp, 9) = SharedState.XTori Then


                ' Mode 2 mirrors mode 1 with the coordinates swapped. The grid line is kind 1 with
                ' mark XTori and is matched on SinData column 1, and the candidate is the line's
                ' second coordinate.
                For kslp = 1 To SharedState.LineCount       '線分DATAループ

                    ' Mode 2 applies the same type filter as mode 1, so which lines can add
                    ' candidates does not depend on the mode.
                    If SharedState.CadData(kslp, 0) = 4 Or SharedState.CadData(kslp, 0) = 41 Or SharedState.CadData(kslp, 0) = 6 Then

                        ' In mode 2 the start point is on the axis when its first coordinate,
                        ' column 1, is within ±SakuzuGosa of SinData column 1. For example, with
                        ' the axis at 7280 and SakuzuGosa 5, a start point at 7276 qualifies and
                        ' one at 7286 does not.
                        If SharedState.CadData(kslp, 1) >= SharedState.SinData(jslp, 1) - SharedState.SakuzuGosa And SharedState.CadData(kslp, 1) <= SharedState.SinData(jslp, 1) + SharedState.SakuzuGosa Then

                            ' nflg is reset before the start point's scan, as in mode 1.
                            nflg = 0
                            For mslp = 0 To ListBox2.Items.Count - 1

                                ' The stored values are compared with column 2, the start point's
                                ' second coordinate, because that is the coordinate that runs
                                ' along the axis in this mode.
                                If (Val(ListBox2.Items(mslp).ToString) - 500000) / 10 >= SharedState.CadData(kslp, 2) - SharedState.SakuzuGosa And (Val(ListBox2.Items(mslp).ToString) - 500000) / 10 <= SharedState.CadData(kslp, 2) + SharedState.SakuzuGosa Then

                                    nflg = 1

                                End If

                            Next mslp

                            ' A new value is added only when no stored candidate lies within
                            ' tolerance of column 2.
                            If nflg = 0 Then

                                ' Column 2 is encoded by the same ×10 + 500000 rule, so mode 1 and
                                ' mode 2 candidates are read back by one formula in the second
                                ' pass.
                                ListBox2.Items.Add(SharedState.CadData(kslp, 2) * 10 + 500000)

                            End If

                        End If

                        ' The end point is tested only for types 4 and 41, matching the mode 1
                        ' rule.
                        If (SharedState.CadData(kslp, 0) = 4 Or SharedState.CadData(kslp, 0) = 41) And SharedState.CadData(kslp, 3) >= SharedState.SinData(jslp, 1) - SharedState.SakuzuGosa And SharedState.CadData(kslp, 3) <= SharedState.SinData(jslp, 1) + SharedState.SakuzuGosa Then

                            ' As in mode 1, the end point is checked separately and with a fresh
                            ' nflg, so both ends of one line can become candidates.
                            nflg = 0
                            For mslp = 0 To ListBox2.Items.Count - 1

                                ' The duplicate test for the end point uses column 4, the end
                                ' point's second coordinate.
                                If (Val(ListBox2.Items(mslp).ToString) - 500000) / 10 >= SharedState.CadData(kslp, 4) - SharedState.SakuzuGosa And (Val(ListBox2.Items(mslp).ToString) - 500000) / 10 <= SharedState.CadData(kslp, 4) + SharedState.SakuzuGosa Then

                                    nflg = 1

                                End If

                            Next mslp

                            If nflg = 0 Then

                                ' After both endpoint checks the next line is examined. Candidates
                                ' accumulate across all lines and across every grid line that
                                ' carries the selected mark.
                                ListBox2.Items.Add(SharedState.CadData(kslp, 4) * 10 + 500000)

                            End If

                        End If

                    End If

                Next kslp

            End If

        Next jslp       '通芯CADループ終了

        ' Second pass over the same grid lines. If several lines carry the selected mark, their
        ' candidates share one list and one row numbering, and a later line overwrites what an
        ' earlier one wrote in the same row.
        For jslp = 1 To SharedState.SinCount     '通芯CADループ開始

            ' This test repeats the first pass's mode, kind and mark check exactly, so the second
            ' pass visits the same grid lines that supplied candidates. When none matched,
            ' ListBox2 is empty, no row is written and the count below becomes 0.
            If SharedState.AxisDisplay = 1 And SharedState.SinData(jslp, 0) = 2 And SharedState.SinData(jslp, 9) = SharedState.YTori Then


                ' Candidate index nslp maps to table row nslp + 1, so row 0 of both tables is
                ' never written here.
                For nslp = 0 To ListBox2.Items.Count - 1

                    ' For one candidate, every line is checked, and each line that matches a
                    ' branch below writes to the same row. When two lines match, the one later in
                    ' CadData overwrites the columns that both of them write.
                    For kslp = 1 To SharedState.LineCount       '線分DATAループ

                        ' Only types 4, 41 and 6 reach the table writes, which is the same filter
                        ' as the first pass.
                        If SharedState.CadData(kslp, 0) = 4 Or SharedState.CadData(kslp, 0) = 41 Or SharedState.CadData(kslp, 0) = 6 Then

                            ' Column 8 of the line picks the table: 1 fills KenkokuSetugo1 and 2
                            ' fills KenkokuSetugo2. A line with any other value writes nothing.
                            If SharedState.CadData(kslp, 8) = 1 Then

                                ' Branch for a type 4 beam that lies along the selected axis, with
                                ' both ends' second coordinate on it, and whose start point is
                                ' this candidate. It fills the start-side columns 2, 3, 28 and 30.
                                If (SharedState.CadData(kslp, 0) = 4 And (SharedState.CadData(kslp, 2) >= SharedState.SinData(jslp, 2) - SharedState.SakuzuGosa And SharedState.CadData(kslp, 2) <= SharedState.SinData(jslp, 2) + SharedState.SakuzuGosa) And (SharedState.CadData(kslp, 4) >= SharedState.SinData(jslp, 2) - SharedState.SakuzuGosa And SharedState.CadData(kslp, 4) <= SharedState.SinData(jslp, 2) + SharedState.SakuzuGosa)) And SharedState.CadData(kslp, 1) >= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(kslp, 1) <= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 + SharedState.SakuzuGosa Then

                                    ' Looks up the crossing grid line (kind 1, first coordinate at
                                    ' the candidate) for the mark and column 20. If several match,
                                    ' the last one wins. If none match, columns 0 and 20 keep
                                    ' their earlier value or 0.
                                    For mslp = 1 To SharedState.SinCount

                                        ' Only the grid kind and SinData column 1 are compared,
                                        ' not the mark in column 9. Any kind 1 grid line whose
                                        ' first coordinate lies within ±SakuzuGosa of the
                                        ' candidate therefore supplies the row's mark.
                                        If SharedState.SinData(mslp, 0) = 1 And (SharedState.SinData(mslp, 1) >= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(mslp, 1) <= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then

                                            SharedState.KenkokuSetugo1(nslp + 1, 0) = SharedState.SinData(mslp, 9)    '通り記号
                                            ' Columns 0 and 20 are set inside the same test, so
                                            ' they always come from one grid line, the last one
                                            ' that matches.
                                            SharedState.KenkokuSetugo1(nslp + 1, 20) = SharedState.SinData(mslp, 18)    '柱記号仕番

                                        End If

                                    Next mslp

                                    'mukiＸ
                                    SharedState.KenkokuSetugo1(nslp + 1, 1) = (Val(ListBox2.Items(nslp).ToString) - 500000) / 10   '座標
                                    ' Column 16 receives the selected axis line's coordinate, not
                                    ' a text name.
                                    SharedState.KenkokuSetugo1(nslp + 1, 16) = SharedState.SinData(jslp, 2)    '横通り名

                                    ' The length of the whole line from start (cols 1,2) to end
                                    ' (cols 3,4) is truncated by Fix. For example, a run from
                                    ' (0,0) to (600,600) is 848.5 and becomes 848.
                                    SharedState.SumSyahen = Fix(Math.Sqrt((SharedState.CadData(kslp, 3) - SharedState.CadData(kslp, 1)) ^ 2 + (SharedState.CadData(kslp, 4) - SharedState.CadData(kslp, 2)) ^ 2))

                                    ' A beam counts as short below 899 when Miman900Chk is False
                                    ' and below 599 when it is True. Because the length is
                                    ' truncated first, a length of 898.9 becomes 898 and is short,
                                    ' while 899.9 becomes 899 and is kept.
                                    If SharedState.Miman900Chk = False Then

                                        If SharedState.SumSyahen < 899 Then

                                            ' A short beam gets its sizes, sign and height only
                                            ' when DFRenkabe is True and RenkabeChk leaves Renkabe
                                            ' True. Otherwise control jumps to Skip1, so the row
                                            ' keeps only its mark, coordinate, axis value and
                                            ' column 15.
                                            If SharedState.DFRenkabe = True Then

                                                ' The seven values (columns 0-4, 8 and 12 of this
                                                ' line) are loaded into RenkabeDATAChk before
                                                ' RenkabeChk is called, and Renkabe is read only
                                                ' after that call, so this order must stay.
                                                SharedState.RenkabeDATAChk(0) = SharedState.CadData(kslp, 0)
                                                SharedState.RenkabeDATAChk(1) = SharedState.CadData(kslp, 1)
                                                SharedState.RenkabeDATAChk(2) = SharedState.CadData(kslp, 2)
                                                SharedState.RenkabeDATAChk(3) = SharedState.CadData(kslp, 3)
                                                SharedState.RenkabeDATAChk(4) = SharedState.CadData(kslp, 4)
                                                ' Slot 5 carries column 8 of the line, which is
                                                ' always 1 in this branch because of the test that
                                                ' leads here.
                                                SharedState.RenkabeDATAChk(5) = SharedState.CadData(kslp, 8)
                                                SharedState.RenkabeDATAChk(6) = SharedState.CadData(kslp, 12)

                                                ' RenkabeChk is called without arguments, so the
                                                ' seven slots just filled are the only line data
                                                ' this method hands to it. Its result is read back
                                                ' through Renkabe on the next line.
                                                SharedState.RenkabeChk()

                                                ' When Renkabe comes back True, control falls
                                                ' through to the size, sign and height writes. A
                                                ' short beam that passes the check is then recorded
                                                ' exactly like a long one.
                                                If SharedState.Renkabe = False Then GoTo Skip1

                                            Else

                                                ' With DFRenkabe False, RenkabeChk is not called and
                                                ' Renkabe is not read. Every short beam in this
                                                ' branch is skipped, whatever value Renkabe last
                                                ' held.
                                                GoTo Skip1

                                            End If

                                        End If


                                    Else

                                        ' With Miman900Chk True the cut-off drops to 599. A beam
                                        ' of truncated length 750 goes to the short-beam check
                                        ' when the flag is False, but is kept outright here when
                                        ' it is True.
                                        If SharedState.SumSyahen < 599 Then

                                            ' Short-beam handling under the 599 cut-off is the
                                            ' same as under 899. The line's data is loaded,
                                            ' RenkabeChk runs, and only a True Renkabe lets the
                                            ' row be filled.
                                            If SharedState.DFRenkabe = True Then

                                                SharedState.RenkabeDATAChk(0) = SharedState.CadData(kslp, 0)
                                                SharedState.RenkabeDATAChk(1) = SharedState.CadData(kslp, 1)
                                                SharedState.RenkabeDATAChk(2) = SharedState.CadData(kslp, 2)
                                                SharedState.RenkabeDATAChk(3) = SharedState.CadData(kslp, 3)
                                                SharedState.RenkabeDATAChk(4) = SharedState.CadData(kslp, 4)
                                                SharedState.RenkabeDATAChk(5) = SharedState.CadData(kslp, 8)
                                                SharedState.RenkabeDATAChk(6) = SharedState.CadData(kslp, 12)

                                                SharedState.RenkabeChk()

                                                ' Under this cut-off, a False Renkabe also skips the
                                                ' sizes, sign and height, and control goes to Skip1.
                                                If SharedState.Renkabe = False Then GoTo Skip1

                                            Else

                                                ' With DFRenkabe False, every beam shorter than 599
                                                ' goes straight to Skip1.
                                                GoTo Skip1

                                            End If

                                        End If

                                    End If

                                    ' When column 20 of the line is not 0, columns 2 and 3 are not
                                    ' written. The sign and storey height below are still set.
                                    If SharedState.CadData(kslp, 20) = 0 Then '検討対象外以外のとき

                                        ' A joint row collects start-side values from a beam that
                                        ' starts at it and end-side values, in columns 4, 5, 29
                                        ' and 31, from a beam that ends at it. This line writes
                                        ' the upper size, column 65 of the line, with no offset.
                                        SharedState.KenkokuSetugo1(nslp + 1, 2) = SharedState.CadData(kslp, 65)   '上
                                        ' The lower value is column 13 plus 30. For example, 120
                                        ' becomes 150.
                                        SharedState.KenkokuSetugo1(nslp + 1, 3) = 30 + SharedState.CadData(kslp, 13) '下

                                    End If

                                    ' The sign in column 28 comes from column 16 of the line. The
                                    ' end-side branch puts the same field in column 29.
                                    SharedState.KenkokuSetugo1(nslp + 1, 28) = SharedState.CadData(kslp, 16)   '符号

                                    ' A line height that Val reads as 0, or one equal to the
                                    ' first-storey height, is stored as the first-storey height.
                                    ' Any other value is stored as given. For example, with a
                                    ' storey height of 2900, a line value of 0 gives 2900 and a
                                    ' line value of 2730 gives 2730.
                                    If Val(SharedState.CadData(kslp, 39)) = 0 Or Val(SharedState.CadData(kslp, 39)) = SharedState.構造横階高(1) Then

                                        ' Val is applied to column 39 in both comparisons, and the
                                        ' first-storey height is stored when either one holds. A
                                        ' zero height and an explicit first-storey height
                                        ' therefore give the same result.
                                        SharedState.KenkokuSetugo1(nslp + 1, 30) = SharedState.構造横階高(1)

                                    Else

                                        ' The else branch stores column 39 as it is, without Val,
                                        ' so any other height is assigned straight to column 30.
                                        SharedState.KenkokuSetugo1(nslp + 1, 30) = SharedState.CadData(kslp, 39)

                                    End If

' Every path through this branch, including the short-beam skips, ends here, so column 15 is set
' on every row this branch touches.
Skip1:
                                    ' Messages.isr() is called once for every line that matches
                                    ' this row, so a row touched by several lines ends with the
                                    ' value from the last call.
                                    SharedState.KenkokuSetugo1(nslp + 1, 15) = Messages.isr()

                                ElseIf (SharedState.CadData(kslp, 0) = 4 And (SharedState.CadData(kslp, 2) >= SharedState.SinData(jslp, 2) - SharedState.SakuzuGosa And SharedState.CadData(kslp, 2) <= SharedState.SinData(jslp, 2) + SharedState.SakuzuGosa) And (SharedState.CadData(kslp, 4) >= SharedState.SinData(jslp, 2) - SharedState.SakuzuGosa And SharedState.CadData(kslp, 4) <= SharedState.SinData(jslp, 2) + SharedState.SakuzuGosa)) And SharedState.CadData(kslp, 3) >= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(kslp, 3) <= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 + SharedState.SakuzuGosa Then

                                    ' The end-side branch repeats the crossing-line lookup, so a
                                    ' row reached only through a beam's end point still gets its
                                    ' mark and column 20.
                                    For mslp = 1 To SharedState.SinCount

                                        If SharedState.SinData(mslp, 0) = 1 And (SharedState.SinData(mslp, 1) >= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(mslp, 1) <= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then

                                            SharedState.KenkokuSetugo1(nslp + 1, 0) = SharedState.SinData(mslp, 9)    '通り記号
                                            SharedState.KenkokuSetugo1(nslp + 1, 20) = SharedState.SinData(mslp, 18)    '柱記号仕番

                                        End If

                                    Next mslp

                                    'mukiＸ
                                    SharedState.KenkokuSetugo1(nslp + 1, 1) = (Val(ListBox2.Items(nslp).ToString) - 500000) / 10   '座標
                                    ' Columns 1 and 16 are written before the short-beam test, so
                                    ' a jump to Skip2 leaves them in place.
                                    SharedState.KenkokuSetugo1(nslp + 1, 16) = SharedState.SinData(jslp, 2)    '横通り名

                                    ' The length is measured over the whole line even though only
                                    ' the end side is written here. Both ends of a beam therefore
                                    ' see the same length and get the same short-beam result.
                                    SharedState.SumSyahen = Fix(Math.Sqrt((SharedState.CadData(kslp, 3) - SharedState.CadData(kslp, 1)) ^ 2 + (SharedState.CadData(kslp, 4) - SharedState.CadData(kslp, 2)) ^ 2))

                                    If SharedState.Miman900Chk = False Then

                                        If SharedState.SumSyahen < 899 Then

                                            If SharedState.DFRenkabe = True Then

                                                SharedState.RenkabeDATAChk(0) = SharedState.CadData(kslp, 0)
                                                SharedState.RenkabeDATAChk(1) = SharedState.CadData(kslp, 1)
                                                SharedState.RenkabeDATAChk(2) = SharedState.CadData(kslp, 2)
                                                SharedState.RenkabeDATAChk(3) = SharedState.CadData(kslp, 3)
                                                SharedState.RenkabeDATAChk(4) = SharedState.CadData(kslp, 4)
                                                SharedState.RenkabeDATAChk(5) = SharedState.CadData(kslp, 8)
                                                SharedState.RenkabeDATAChk(6) = SharedState.CadData(kslp, 12)

                                                SharedState.RenkabeChk()

                                                ' As on the start side, a False Renkabe skips the
                                                ' end-side sizes, sign and height and goes straight
                                                ' to column 15.
                                                If SharedState.Renkabe = False Then GoTo Skip2

                                            Else

                                                GoTo Skip2

                                            End If

                                        End If


                                    Else

                                        ' Under the 599 cut-off, the end side follows the same
                                        ' short-beam steps as under 899.
                                        If SharedState.SumSyahen < 599 Then

                                            If SharedState.DFRenkabe = True Then

                                                SharedState.RenkabeDATAChk(0) = SharedState.CadData(kslp, 0)
                                                SharedState.RenkabeDATAChk(1) = SharedState.CadData(kslp, 1)
                                                SharedState.RenkabeDATAChk(2) = SharedState.CadData(kslp, 2)
                                                SharedState.RenkabeDATAChk(3) = SharedState.CadData(kslp, 3)
                                                SharedState.RenkabeDATAChk(4) = SharedState.CadData(kslp, 4)
                                                SharedState.RenkabeDATAChk(5) = SharedState.CadData(kslp, 8)
                                                SharedState.RenkabeDATAChk(6) = SharedState.CadData(kslp, 12)

                                                SharedState.RenkabeChk()

                                                If SharedState.Renkabe = False Then GoTo Skip2

                                            Else

                                                GoTo Skip2

                                            End If

                                        End If

                                    End If

                                    ' When column 20 is 0 the end-side sizes are written.
                                    ' Otherwise columns 4 and 5 keep whatever an earlier line or
                                    ' the clear at the top gave them.
                                    If SharedState.CadData(kslp, 20) = 0 Then '検討対象外以外のとき

                                        ' For example, with column 65 at 600 and column 13 at 450,
                                        ' column 4 gets 600 and column 5 gets 480.
                                        SharedState.KenkokuSetugo1(nslp + 1, 4) = SharedState.CadData(kslp, 65)   '上
                                        SharedState.KenkokuSetugo1(nslp + 1, 5) = 30 + SharedState.CadData(kslp, 13) '下

                                    End If

                                    ' Column 29 takes the sign of the beam that ends at this
                                    ' joint, beside column 28 for the beam that starts here.
                                    SharedState.KenkokuSetugo1(nslp + 1, 29) = SharedState.CadData(kslp, 16)   '符号

                                    ' The same height rule as the start side, stored in column 31.
                                    If Val(SharedState.CadData(kslp, 39)) = 0 Or Val(SharedState.CadData(kslp, 39)) = SharedState.構造横階高(1) Then

                                        ' The end-side height in column 31 falls back to 構造横階高(1)
                                        ' under the same Val test as column 30.
                                        SharedState.KenkokuSetugo1(nslp + 1, 31) = SharedState.構造横階高(1)

                                    Else

                                        SharedState.KenkokuSetugo1(nslp + 1, 31) = SharedState.CadData(kslp, 39)

                                    End If

Skip2:
                                    ' Skip2 closes the end-side branch the same way Skip1 closes
                                    ' the start side, and every path through the branch reaches
                                    ' it.
                                    SharedState.KenkokuSetugo1(nslp + 1, 15) = Messages.isr()

                                ElseIf (SharedState.CadData(kslp, 0) = 4 Or SharedState.CadData(kslp, 0) = 41) And ((SharedState.CadData(kslp, 2) >= SharedState.SinData(jslp, 2) - SharedState.SakuzuGosa And SharedState.CadData(kslp, 2) <= SharedState.SinData(jslp, 2) + SharedState.SakuzuGosa And SharedState.CadData(kslp, 1) >= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(kslp, 1) <= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Or (SharedState.CadData(kslp, 4) >= SharedState.SinData(jslp, 2) - SharedState.SakuzuGosa And SharedState.CadData(kslp, 4) <= SharedState.SinData(jslp, 2) + SharedState.SakuzuGosa And SharedState.CadData(kslp, 3) >= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(kslp, 3) <= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 + SharedState.SakuzuGosa)) Then

                                    ' This branch takes types 4 and 41 with either end on the axis
                                    ' at the candidate. A type 4 line reaches it only when both
                                    ' branches above failed, for example a type 4 line with one
                                    ' end on the axis and the other off it.
                                    For mslp = 1 To SharedState.SinCount

                                        If SharedState.SinData(mslp, 0) = 1 And (SharedState.SinData(mslp, 1) >= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(mslp, 1) <= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then

                                            SharedState.KenkokuSetugo1(nslp + 1, 0) = SharedState.SinData(mslp, 9)    '通り記号
                                            SharedState.KenkokuSetugo1(nslp + 1, 20) = SharedState.SinData(mslp, 18)    '柱記号仕番

                                        End If

                                    Next mslp

                                    'mukiＸ
                                    SharedState.KenkokuSetugo1(nslp + 1, 1) = (Val(ListBox2.Items(nslp).ToString) - 500000) / 10   '座標
                                    ' This branch fills only the identity columns: mark, column
                                    ' 20, coordinate, axis value and column 15. Sizes, signs and
                                    ' heights that another line already put in the row are left as
                                    ' they are.
                                    SharedState.KenkokuSetugo1(nslp + 1, 16) = SharedState.SinData(jslp, 2)    '横通り名

                                    SharedState.KenkokuSetugo1(nslp + 1, 15) = Messages.isr()

                                ElseIf SharedState.CadData(kslp, 0) = 6 And (SharedState.CadData(kslp, 2) >= SharedState.SinData(jslp, 2) - SharedState.SakuzuGosa And SharedState.CadData(kslp, 2) <= SharedState.SinData(jslp, 2) + SharedState.SakuzuGosa) And SharedState.CadData(kslp, 1) >= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(kslp, 1) <= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 + SharedState.SakuzuGosa Then

                                    ' A type 6 line matches only when its start point lies on the
                                    ' axis at the candidate. Its end coordinates are never
                                    ' compared here.
                                    For mslp = 1 To SharedState.SinCount

                                        If SharedState.SinData(mslp, 0) = 1 And (SharedState.SinData(mslp, 1) >= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(mslp, 1) <= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then

                                            SharedState.KenkokuSetugo1(nslp + 1, 0) = SharedState.SinData(mslp, 9)    '通り記号
                                            SharedState.KenkokuSetugo1(nslp + 1, 20) = SharedState.SinData(mslp, 18)    '柱記号仕番

                                        End If

                                    Next mslp

                                    'mukiＸ
                                    SharedState.KenkokuSetugo1(nslp + 1, 1) = (Val(ListBox2.Items(nslp).ToString) - 500000) / 10   '座標
                                    SharedState.KenkokuSetugo1(nslp + 1, 16) = SharedState.SinData(jslp, 2)    '横通り名

                                    ' Like the branch above, the type 6 branch adds no sizes, sign
                                    ' or height to the row.
                                    SharedState.KenkokuSetugo1(nslp + 1, 15) = Messages.isr()

                                End If

                            ElseIf SharedState.CadData(kslp, 8) = 2 Then

                                ' Lines with column 8 = 2 go through the same four branches but
                                ' write KenkokuSetugo2. Both tables use row nslp + 1 for list item
                                ' nslp, so a given row number means the same coordinate in both.
                                If (SharedState.CadData(kslp, 0) = 4 And (SharedState.CadData(kslp, 2) >= SharedState.SinData(jslp, 2) - SharedState.SakuzuGosa And SharedState.CadData(kslp, 2) <= SharedState.SinData(jslp, 2) + SharedState.SakuzuGosa) And (SharedState.CadData(kslp, 4) >= SharedState.SinData(jslp, 2) - SharedState.SakuzuGosa And SharedState.CadData(kslp, 4) <= SharedState.SinData(jslp, 2) + SharedState.SakuzuGosa)) And SharedState.CadData(kslp, 1) >= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(kslp, 1) <= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 + SharedState.SakuzuGosa Then

                                    For mslp = 1 To SharedState.SinCount

                                        If SharedState.SinData(mslp, 0) = 1 And (SharedState.SinData(mslp, 1) >= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(mslp, 1) <= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then

                                            ' The crossing-line lookup is the same as for table 1;
                                            ' only the destination table differs.
                                            SharedState.KenkokuSetugo2(nslp + 1, 0) = SharedState.SinData(mslp, 9)    '通り記号
                                            SharedState.KenkokuSetugo2(nslp + 1, 20) = SharedState.SinData(mslp, 18)    '柱記号仕番

                                        End If

                                    Next mslp

                                    'mukiＸ
                                    SharedState.KenkokuSetugo2(nslp + 1, 1) = (Val(ListBox2.Items(nslp).ToString) - 500000) / 10   '座標
                                    SharedState.KenkokuSetugo2(nslp + 1, 16) = SharedState.SinData(jslp, 2)    '横通り名

                                    ' Same short-beam test as for table 1. On the skip paths the
                                    ' row keeps identity columns and column 15 only.
                                    SharedState.SumSyahen = Fix(Math.Sqrt((SharedState.CadData(kslp, 3) - SharedState.CadData(kslp, 1)) ^ 2 + (SharedState.CadData(kslp, 4) - SharedState.CadData(kslp, 2)) ^ 2))

                                    If SharedState.Miman900Chk = False Then

                                        If SharedState.SumSyahen < 899 Then

                                            If SharedState.DFRenkabe = True Then

                                                SharedState.RenkabeDATAChk(0) = SharedState.CadData(kslp, 0)
                                                SharedState.RenkabeDATAChk(1) = SharedState.CadData(kslp, 1)
                                                SharedState.RenkabeDATAChk(2) = SharedState.CadData(kslp, 2)
                                                SharedState.RenkabeDATAChk(3) = SharedState.CadData(kslp, 3)
                                                SharedState.RenkabeDATAChk(4) = SharedState.CadData(kslp, 4)
                                                ' Slot 5 always holds 2 here, from the column 8 = 2
                                                ' test, where the table 1 branches pass 1.
                                                SharedState.RenkabeDATAChk(5) = SharedState.CadData(kslp, 8)
                                                SharedState.RenkabeDATAChk(6) = SharedState.CadData(kslp, 12)

                                                SharedState.RenkabeChk()

                                                If SharedState.Renkabe = False Then GoTo Skip3

                                            Else

                                                GoTo Skip3

                                            End If

                                        End If

                                    Else

                                        If SharedState.SumSyahen < 599 Then

                                            If SharedState.DFRenkabe = True Then

                                                SharedState.RenkabeDATAChk(0) = SharedState.CadData(kslp, 0)
                                                SharedState.RenkabeDATAChk(1) = SharedState.CadData(kslp, 1)
                                                SharedState.RenkabeDATAChk(2) = SharedState.CadData(kslp, 2)
                                                SharedState.RenkabeDATAChk(3) = SharedState.CadData(kslp, 3)
                                                SharedState.RenkabeDATAChk(4) = SharedState.CadData(kslp, 4)
                                                SharedState.RenkabeDATAChk(5) = SharedState.CadData(kslp, 8)
                                                SharedState.RenkabeDATAChk(6) = SharedState.CadData(kslp, 12)

                                                SharedState.RenkabeChk()

                                                If SharedState.Renkabe = False Then GoTo Skip3

                                            Else

                                                GoTo Skip3

                                            End If

                                        End If

                                    End If

                                    If SharedState.CadData(kslp, 20) = 0 Then '検討対象外以外のとき

                                        ' Table 2 uses the same layout as table 1: the upper size
                                        ' goes in column 2 and the lower size plus 30 in column 3.
                                        SharedState.KenkokuSetugo2(nslp + 1, 2) = SharedState.CadData(kslp, 65)   '上
                                        SharedState.KenkokuSetugo2(nslp + 1, 3) = 30 + SharedState.CadData(kslp, 13) '下

                                    End If

                                    ' The start-side sign goes to column 28 of table 2, as in
                                    ' table 1.
                                    SharedState.KenkokuSetugo2(nslp + 1, 28) = SharedState.CadData(kslp, 16)   '符号

                                    ' Heights here default to the second-storey value 構造横階高(2).
                                    If Val(SharedState.CadData(kslp, 39)) = 0 Or Val(SharedState.CadData(kslp, 39)) = SharedState.構造横階高(2) Then

                                        SharedState.KenkokuSetugo2(nslp + 1, 30) = SharedState.構造横階高(2)

                                    Else

                                        ' Any other height is stored unchanged, the same as for
                                        ' table 1.
                                        SharedState.KenkokuSetugo2(nslp + 1, 30) = SharedState.CadData(kslp, 39)

                                    End If

Skip3:
                                    ' Skip3 is reached by every path through this branch,
                                    ' including each short-beam skip, so column 15 of table 2 is
                                    ' set whatever the length.
                                    SharedState.KenkokuSetugo2(nslp + 1, 15) = Messages.isr()

                                ElseIf (SharedState.CadData(kslp, 0) = 4 And (SharedState.CadData(kslp, 2) >= SharedState.SinData(jslp, 2) - SharedState.SakuzuGosa And SharedState.CadData(kslp, 2) <= SharedState.SinData(jslp, 2) + SharedState.SakuzuGosa) And (SharedState.CadData(kslp, 4) >= SharedState.SinData(jslp, 2) - SharedState.SakuzuGosa And SharedState.CadData(kslp, 4) <= SharedState.SinData(jslp, 2) + SharedState.SakuzuGosa)) And SharedState.CadData(kslp, 3) >= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(kslp, 3) <= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 + SharedState.SakuzuGosa Then

                                    ' This is the end-side branch for table 2: a type 4 beam along
                                    ' the axis whose end point lies at the candidate.
                                    For mslp = 1 To SharedState.SinCount

                                        If SharedState.SinData(mslp, 0) = 1 And (SharedState.SinData(mslp, 1) >= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(mslp, 1) <= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then

                                            SharedState.KenkokuSetugo2(nslp + 1, 0) = SharedState.SinData(mslp, 9)    '通り記号
                                            SharedState.KenkokuSetugo2(nslp + 1, 20) = SharedState.SinData(mslp, 18)    '柱記号仕番

                                        End If

                                    Next mslp

                                    'mukiＸ
                                    SharedState.KenkokuSetugo2(nslp + 1, 1) = (Val(ListBox2.Items(nslp).ToString) - 500000) / 10   '座標
                                    SharedState.KenkokuSetugo2(nslp + 1, 16) = SharedState.SinData(jslp, 2)    '横通り名

                                    ' The length uses both coordinate differences, so it is the
                                    ' same whichever end this branch is handling.
                                    SharedState.SumSyahen = Fix(Math.Sqrt((SharedState.CadData(kslp, 3) - SharedState.CadData(kslp, 1)) ^ 2 + (SharedState.CadData(kslp, 4) - SharedState.CadData(kslp, 2)) ^ 2))

                                    If SharedState.Miman900Chk = False Then

                                        If SharedState.SumSyahen < 899 Then

                                            If SharedState.DFRenkabe = True Then

                                                SharedState.RenkabeDATAChk(0) = SharedState.CadData(kslp, 0)
                                                SharedState.RenkabeDATAChk(1) = SharedState.CadData(kslp, 1)
                                                SharedState.RenkabeDATAChk(2) = SharedState.CadData(kslp, 2)
                                                SharedState.RenkabeDATAChk(3) = SharedState.CadData(kslp, 3)
                                                SharedState.RenkabeDATAChk(4) = SharedState.CadData(kslp, 4)
                                                SharedState.RenkabeDATAChk(5) = SharedState.CadData(kslp, 8)
                                                SharedState.RenkabeDATAChk(6) = SharedState.CadData(kslp, 12)

                                                SharedState.RenkabeChk()

                                                If SharedState.Renkabe = False Then GoTo Skip4

                                            Else

                                                GoTo Skip4

                                            End If

                                        End If

                                    Else

                                        If SharedState.SumSyahen < 599 Then

                                            If SharedState.DFRenkabe = True Then

                                                SharedState.RenkabeDATAChk(0) = SharedState.CadData(kslp, 0)
                                                SharedState.RenkabeDATAChk(1) = SharedState.CadData(kslp, 1)
                                                SharedState.RenkabeDATAChk(2) = SharedState.CadData(kslp, 2)
                                                SharedState.RenkabeDATAChk(3) = SharedState.CadData(kslp, 3)
                                                SharedState.RenkabeDATAChk(4) = SharedState.CadData(kslp, 4)
                                                SharedState.RenkabeDATAChk(5) = SharedState.CadData(kslp, 8)
                                                SharedState.RenkabeDATAChk(6) = SharedState.CadData(kslp, 12)

                                                SharedState.RenkabeChk()

                                                If SharedState.Renkabe = False Then GoTo Skip4

                                            Else

                                                GoTo Skip4

                                            End If

                                        End If

                                    End If

                                    If SharedState.CadData(kslp, 20) = 0 Then '検討対象外以外のとき

                                        ' End-side sizes in table 2 go to columns 4 and 5, with
                                        ' the same +30 on the lower one.
                                        SharedState.KenkokuSetugo2(nslp + 1, 4) = SharedState.CadData(kslp, 65)   '上
                                        SharedState.KenkokuSetugo2(nslp + 1, 5) = 30 + SharedState.CadData(kslp, 13) '下

                                    End If

                                    ' Column 29 of table 2 holds the end-side sign.
                                    SharedState.KenkokuSetugo2(nslp + 1, 29) = SharedState.CadData(kslp, 16)   '符号

                                    If Val(SharedState.CadData(kslp, 39)) = 0 Or Val(SharedState.CadData(kslp, 39)) = SharedState.構造横階高(2) Then

                                        ' The end-side height in table 2 also falls back to
                                        ' 構造横階高(2).
                                        SharedState.KenkokuSetugo2(nslp + 1, 31) = SharedState.構造横階高(2)

                                    Else

                                        SharedState.KenkokuSetugo2(nslp + 1, 31) = SharedState.CadData(kslp, 39)

                                    End If

Skip4:
                                    ' Skip4 ends the table 2 end-side branch, and every path
                                    ' through that branch writes column 15 here.
                                    SharedState.KenkokuSetugo2(nslp + 1, 15) = Messages.isr()

                                ElseIf (SharedState.CadData(kslp, 0) = 4 Or SharedState.CadData(kslp, 0) = 41) And ((SharedState.CadData(kslp, 2) >= SharedState.SinData(jslp, 2) - SharedState.SakuzuGosa And SharedState.CadData(kslp, 2) <= SharedState.SinData(jslp, 2) + SharedState.SakuzuGosa And SharedState.CadData(kslp, 1) >= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(kslp, 1) <= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Or (SharedState.CadData(kslp, 4) >= SharedState.SinData(jslp, 2) - SharedState.SakuzuGosa And SharedState.CadData(kslp, 4) <= SharedState.SinData(jslp, 2) + SharedState.SakuzuGosa And SharedState.CadData(kslp, 3) >= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(kslp, 3) <= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 + SharedState.SakuzuGosa)) Then

                                    ' Types 4 and 41 with one end at the candidate on the axis,
                                    ' not caught by the branches above, fill only the identity
                                    ' columns of table 2.
                                    For mslp = 1 To SharedState.SinCount

                                        If SharedState.SinData(mslp, 0) = 1 And (SharedState.SinData(mslp, 1) >= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(mslp, 1) <= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then

                                            SharedState.KenkokuSetugo2(nslp + 1, 0) = SharedState.SinData(mslp, 9)    '通り記号
                                            SharedState.KenkokuSetugo2(nslp + 1, 20) = SharedState.SinData(mslp, 18)    '柱記号仕番

                                        End If

                                    Next mslp

                                    'mukiＸ
                                    SharedState.KenkokuSetugo2(nslp + 1, 1) = (Val(ListBox2.Items(nslp).ToString) - 500000) / 10   '座標
                                    SharedState.KenkokuSetugo2(nslp + 1, 16) = SharedState.SinData(jslp, 2)    '横通り名

                                    SharedState.KenkokuSetugo2(nslp + 1, 15) = Messages.isr()

                                ElseIf SharedState.CadData(kslp, 0) = 6 And (SharedState.CadData(kslp, 2) >= SharedState.SinData(jslp, 2) - SharedState.SakuzuGosa And SharedState.CadData(kslp, 2) <= SharedState.SinData(jslp, 2) + SharedState.SakuzuGosa) And SharedState.CadData(kslp, 1) >= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(kslp, 1) <= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 + SharedState.SakuzuGosa Then

                                    ' In table 2, as in table 1, a type 6 line is matched only on
                                    ' its start point.
                                    For mslp = 1 To SharedState.SinCount

                                        If SharedState.SinData(mslp, 0) = 1 And (SharedState.SinData(mslp, 1) >= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(mslp, 1) <= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then

                                            SharedState.KenkokuSetugo2(nslp + 1, 0) = SharedState.SinData(mslp, 9)    '通り記号
                                            SharedState.KenkokuSetugo2(nslp + 1, 20) = SharedState.SinData(mslp, 18)    '柱記号仕番

                                        End If

                                    Next mslp

                                    'mukiＸ
                                    SharedState.KenkokuSetugo2(nslp + 1, 1) = (Val(ListBox2.Items(nslp).ToString) - 500000) / 10   '座標
                                    SharedState.KenkokuSetugo2(nslp + 1, 16) = SharedState.SinData(jslp, 2)    '横通り名

                                    ' When this branch is done the line loop moves on, and later
                                    ' lines may still write the same row.
                                    SharedState.KenkokuSetugo2(nslp + 1, 15) = Messages.isr()

                                End If

                            End If

                        End If

                    Next kslp

                    ' After candidate index 49, which is row 50, this jumps past both loops. Any
                    ' later grid line with the same mark is then not processed, and rows 51-53 are
                    ' never written.
                    If nslp = 49 Then GoTo Out

                Next nslp

            ElseIf SharedState.AxisDisplay = 2 And SharedState.SinData(jslp, 0) = 1 And SharedState.SinData(jslp, 9) = SharedState.XTori Then

                ' Mode 2 builds rows the same way, and the loop index again maps list item nslp to
                ' row nslp + 1.
                For nslp = 0 To ListBox2.Items.Count - 1

                    For kslp = 1 To SharedState.LineCount       '線分DATAループ

                        If SharedState.CadData(kslp, 0) = 4 Or SharedState.CadData(kslp, 0) = 41 Or SharedState.CadData(kslp, 0) = 6 Then

                            If SharedState.CadData(kslp, 8) = 1 Then

                                ' In mode 2 a type 4 beam lies along the axis when both ends'
                                ' first coordinates, columns 1 and 3, are within tolerance of
                                ' SinData column 1. Its start point's second coordinate, column 2,
                                ' must also match the candidate.
                                If (SharedState.CadData(kslp, 0) = 4 And (SharedState.CadData(kslp, 1) >= SharedState.SinData(jslp, 1) - SharedState.SakuzuGosa And SharedState.CadData(kslp, 1) <= SharedState.SinData(jslp, 1) + SharedState.SakuzuGosa) And (SharedState.CadData(kslp, 3) >= SharedState.SinData(jslp, 1) - SharedState.SakuzuGosa And SharedState.CadData(kslp, 3) <= SharedState.SinData(jslp, 1) + SharedState.SakuzuGosa)) And SharedState.CadData(kslp, 2) >= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(kslp, 2) <= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 + SharedState.SakuzuGosa Then

                                    For mslp = 1 To SharedState.SinCount

                                        ' The crossing line in mode 2 is a kind 2 grid line,
                                        ' matched on SinData column 2.
                                        If SharedState.SinData(mslp, 0) = 2 And (SharedState.SinData(mslp, 2) >= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(mslp, 2) <= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then

                                            SharedState.KenkokuSetugo1(nslp + 1, 0) = SharedState.SinData(mslp, 9)    '通り記号
                                            SharedState.KenkokuSetugo1(nslp + 1, 20) = SharedState.SinData(mslp, 18)    '柱記号仕番

                                        End If

                                    Next mslp

                                    ' In mode 2 the decoded candidate stored in column 1 is a
                                    ' second-coordinate value. Which coordinate column 1 holds
                                    ' therefore depends on the mode.
                                    SharedState.KenkokuSetugo1(nslp + 1, 1) = (Val(ListBox2.Items(nslp).ToString) - 500000) / 10   '座標
                                    ' In mode 2, column 16 takes the axis line's first coordinate,
                                    ' SinData column 1.
                                    SharedState.KenkokuSetugo1(nslp + 1, 16) = SharedState.SinData(jslp, 1)

                                    ' Same truncated length and short-beam thresholds as in mode
                                    ' 1.
                                    SharedState.SumSyahen = Fix(Math.Sqrt((SharedState.CadData(kslp, 3) - SharedState.CadData(kslp, 1)) ^ 2 + (SharedState.CadData(kslp, 4) - SharedState.CadData(kslp, 2)) ^ 2))

                                    If SharedState.Miman900Chk = False Then

                                        If SharedState.SumSyahen < 899 Then

                                            If SharedState.DFRenkabe = True Then

                                                SharedState.RenkabeDATAChk(0) = SharedState.CadData(kslp, 0)
                                                SharedState.RenkabeDATAChk(1) = SharedState.CadData(kslp, 1)
                                                SharedState.RenkabeDATAChk(2) = SharedState.CadData(kslp, 2)
                                                SharedState.RenkabeDATAChk(3) = SharedState.CadData(kslp, 3)
                                                SharedState.RenkabeDATAChk(4) = SharedState.CadData(kslp, 4)
                                                SharedState.RenkabeDATAChk(5) = SharedState.CadData(kslp, 8)
                                                SharedState.RenkabeDATAChk(6) = SharedState.CadData(kslp, 12)

                                                SharedState.RenkabeChk()

                                                If SharedState.Renkabe = False Then GoTo Skip5

                                            Else

                                                GoTo Skip5

                                            End If

                                        End If

                                    Else

                                        If SharedState.SumSyahen < 599 Then

                                            If SharedState.DFRenkabe = True Then

                                                SharedState.RenkabeDATAChk(0) = SharedState.CadData(kslp, 0)
                                                SharedState.RenkabeDATAChk(1) = SharedState.CadData(kslp, 1)
                                                SharedState.RenkabeDATAChk(2) = SharedState.CadData(kslp, 2)
                                                SharedState.RenkabeDATAChk(3) = SharedState.CadData(kslp, 3)
                                                SharedState.RenkabeDATAChk(4) = SharedState.CadData(kslp, 4)
                                                SharedState.RenkabeDATAChk(5) = SharedState.CadData(kslp, 8)
                                                SharedState.RenkabeDATAChk(6) = SharedState.CadData(kslp, 12)

                                                SharedState.RenkabeChk()

                                                If SharedState.Renkabe = False Then GoTo Skip5

                                            Else

                                                GoTo Skip5

                                            End If

                                        End If

                                    End If

                                    ' Column 20 gates the sizes in mode 2 just as in mode 1.
                                    If SharedState.CadData(kslp, 20) = 0 Then

                                        SharedState.KenkokuSetugo1(nslp + 1, 2) = SharedState.CadData(kslp, 65)   '上
                                        SharedState.KenkokuSetugo1(nslp + 1, 3) = 30 + SharedState.CadData(kslp, 13) '下

                                    End If

                                    SharedState.KenkokuSetugo1(nslp + 1, 28) = SharedState.CadData(kslp, 16)   '符号

                                    ' For table 1 in mode 2, the height fallback is again
                                    ' 構造横階高(1).
                                    If Val(SharedState.CadData(kslp, 39)) = 0 Or Val(SharedState.CadData(kslp, 39)) = SharedState.構造横階高(1) Then

                                        SharedState.KenkokuSetugo1(nslp + 1, 30) = SharedState.構造横階高(1)

                                    Else

                                        SharedState.KenkokuSetugo1(nslp + 1, 30) = SharedState.CadData(kslp, 39)

                                    End If

Skip5:
                                    ' Skip5 is where every short-beam skip of this branch lands,
                                    ' and column 15 is written on every path.
                                    SharedState.KenkokuSetugo1(nslp + 1, 15) = Messages.isr()

                                ElseIf (SharedState.CadData(kslp, 0) = 4 And (SharedState.CadData(kslp, 1) >= SharedState.SinData(jslp, 1) - SharedState.SakuzuGosa And SharedState.CadData(kslp, 1) <= SharedState.SinData(jslp, 1) + SharedState.SakuzuGosa) And (SharedState.CadData(kslp, 3) >= SharedState.SinData(jslp, 1) - SharedState.SakuzuGosa And SharedState.CadData(kslp, 3) <= SharedState.SinData(jslp, 1) + SharedState.SakuzuGosa)) And SharedState.CadData(kslp, 4) >= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(kslp, 4) <= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 + SharedState.SakuzuGosa Then

                                    ' For the end side in mode 2, the candidate is compared with
                                    ' column 4, the end point's second coordinate.
                                    For mslp = 1 To SharedState.SinCount

                                        If SharedState.SinData(mslp, 0) = 2 And (SharedState.SinData(mslp, 2) >= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(mslp, 2) <= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then

                                            SharedState.KenkokuSetugo1(nslp + 1, 0) = SharedState.SinData(mslp, 9)    '通り記号
                                            SharedState.KenkokuSetugo1(nslp + 1, 20) = SharedState.SinData(mslp, 18)    '柱記号仕番

                                        End If

                                    Next mslp

                                    SharedState.KenkokuSetugo1(nslp + 1, 1) = (Val(ListBox2.Items(nslp).ToString) - 500000) / 10   '座標
                                    SharedState.KenkokuSetugo1(nslp + 1, 16) = SharedState.SinData(jslp, 1)

                                    ' This is the same length formula used everywhere else.
                                    ' Swapping the roles of the two coordinates between modes does
                                    ' not change a Euclidean length.
                                    SharedState.SumSyahen = Fix(Math.Sqrt((SharedState.CadData(kslp, 3) - SharedState.CadData(kslp, 1)) ^ 2 + (SharedState.CadData(kslp, 4) - SharedState.CadData(kslp, 2)) ^ 2))

                                    If SharedState.Miman900Chk = False Then

                                        If SharedState.SumSyahen < 899 Then

                                            If SharedState.DFRenkabe = True Then

                                                SharedState.RenkabeDATAChk(0) = SharedState.CadData(kslp, 0)
                                                SharedState.RenkabeDATAChk(1) = SharedState.CadData(kslp, 1)
                                                SharedState.RenkabeDATAChk(2) = SharedState.CadData(kslp, 2)
                                                SharedState.RenkabeDATAChk(3) = SharedState.CadData(kslp, 3)
                                                SharedState.RenkabeDATAChk(4) = SharedState.CadData(kslp, 4)
                                                SharedState.RenkabeDATAChk(5) = SharedState.CadData(kslp, 8)
                                                SharedState.RenkabeDATAChk(6) = SharedState.CadData(kslp, 12)

                                                SharedState.RenkabeChk()

                                                If SharedState.Renkabe = False Then GoTo Skip6

                                            Else

                                                GoTo Skip6

                                            End If

                                        End If

                                    Else

                                        If SharedState.SumSyahen < 599 Then

                                            If SharedState.DFRenkabe = True Then

                                                SharedState.RenkabeDATAChk(0) = SharedState.CadData(kslp, 0)
                                                SharedState.RenkabeDATAChk(1) = SharedState.CadData(kslp, 1)
                                                SharedState.RenkabeDATAChk(2) = SharedState.CadData(kslp, 2)
                                                SharedState.RenkabeDATAChk(3) = SharedState.CadData(kslp, 3)
                                                SharedState.RenkabeDATAChk(4) = SharedState.CadData(kslp, 4)
                                                SharedState.RenkabeDATAChk(5) = SharedState.CadData(kslp, 8)
                                                SharedState.RenkabeDATAChk(6) = SharedState.CadData(kslp, 12)

                                                SharedState.RenkabeChk()

                                                If SharedState.Renkabe = False Then GoTo Skip6

                                            Else

                                                GoTo Skip6

                                            End If

                                        End If

                                    End If

                                    ' End-side sizes in mode 2 also go to columns 4 and 5.
                                    If SharedState.CadData(kslp, 20) = 0 Then

                                        SharedState.KenkokuSetugo1(nslp + 1, 4) = SharedState.CadData(kslp, 65)   '上
                                        SharedState.KenkokuSetugo1(nslp + 1, 5) = 30 + SharedState.CadData(kslp, 13) '下

                                    End If

                                    SharedState.KenkokuSetugo1(nslp + 1, 29) = SharedState.CadData(kslp, 16)   '符号

                                    If Val(SharedState.CadData(kslp, 39)) = 0 Or Val(SharedState.CadData(kslp, 39)) = SharedState.構造横階高(1) Then

                                        SharedState.KenkokuSetugo1(nslp + 1, 31) = SharedState.構造横階高(1)

                                    Else

                                        SharedState.KenkokuSetugo1(nslp + 1, 31) = SharedState.CadData(kslp, 39)

                                    End If

Skip6:
                                    ' Skip6 closes the end-side branch of mode 2 for table 1.
                                    SharedState.KenkokuSetugo1(nslp + 1, 15) = Messages.isr()

                                ElseIf (SharedState.CadData(kslp, 0) = 4 Or SharedState.CadData(kslp, 0) = 41) And ((SharedState.CadData(kslp, 1) >= SharedState.SinData(jslp, 1) - SharedState.SakuzuGosa And SharedState.CadData(kslp, 1) <= SharedState.SinData(jslp, 1) + SharedState.SakuzuGosa And SharedState.CadData(kslp, 2) >= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(kslp, 2) <= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Or (SharedState.CadData(kslp, 3) >= SharedState.SinData(jslp, 1) - SharedState.SakuzuGosa And SharedState.CadData(kslp, 3) <= SharedState.SinData(jslp, 1) + SharedState.SakuzuGosa And SharedState.CadData(kslp, 4) >= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(kslp, 4) <= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 + SharedState.SakuzuGosa)) Then

                                    ' As in mode 1, types 4 and 41 with just one end at the
                                    ' candidate on the axis fill only identity columns here.
                                    For mslp = 1 To SharedState.SinCount

                                        If SharedState.SinData(mslp, 0) = 2 And (SharedState.SinData(mslp, 2) >= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(mslp, 2) <= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then

                                            SharedState.KenkokuSetugo1(nslp + 1, 0) = SharedState.SinData(mslp, 9)    '通り記号
                                            SharedState.KenkokuSetugo1(nslp + 1, 20) = SharedState.SinData(mslp, 18)    '柱記号仕番

                                        End If

                                    Next mslp

                                    SharedState.KenkokuSetugo1(nslp + 1, 1) = (Val(ListBox2.Items(nslp).ToString) - 500000) / 10   '座標
                                    SharedState.KenkokuSetugo1(nslp + 1, 16) = SharedState.SinData(jslp, 1)

                                    SharedState.KenkokuSetugo1(nslp + 1, 15) = Messages.isr()

                                ElseIf SharedState.CadData(kslp, 0) = 6 And (SharedState.CadData(kslp, 1) >= SharedState.SinData(jslp, 1) - SharedState.SakuzuGosa And SharedState.CadData(kslp, 1) <= SharedState.SinData(jslp, 1) + SharedState.SakuzuGosa) And SharedState.CadData(kslp, 2) >= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(kslp, 2) <= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 + SharedState.SakuzuGosa Then

                                    ' In mode 2 a type 6 line is matched on its start point:
                                    ' column 1 on the axis and column 2 at the candidate.
                                    For mslp = 1 To SharedState.SinCount

                                        If SharedState.SinData(mslp, 0) = 2 And (SharedState.SinData(mslp, 2) >= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(mslp, 2) <= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then

                                            SharedState.KenkokuSetugo1(nslp + 1, 0) = SharedState.SinData(mslp, 9)    '通り記号
                                            SharedState.KenkokuSetugo1(nslp + 1, 20) = SharedState.SinData(mslp, 18)    '柱記号仕番

                                        End If

                                    Next mslp

                                    SharedState.KenkokuSetugo1(nslp + 1, 1) = (Val(ListBox2.Items(nslp).ToString) - 500000) / 10   '座標
                                    SharedState.KenkokuSetugo1(nslp + 1, 16) = SharedState.SinData(jslp, 1)

                                    SharedState.KenkokuSetugo1(nslp + 1, 15) = Messages.isr()

                                End If

                            ElseIf SharedState.CadData(kslp, 8) = 2 Then

                                ' Table 2 in mode 2 mirrors table 1 in mode 2, except that heights
                                ' fall back to 構造横階高(2).
                                If (SharedState.CadData(kslp, 0) = 4 And (SharedState.CadData(kslp, 1) >= SharedState.SinData(jslp, 1) - SharedState.SakuzuGosa And SharedState.CadData(kslp, 1) <= SharedState.SinData(jslp, 1) + SharedState.SakuzuGosa) And (SharedState.CadData(kslp, 3) >= SharedState.SinData(jslp, 1) - SharedState.SakuzuGosa And SharedState.CadData(kslp, 3) <= SharedState.SinData(jslp, 1) + SharedState.SakuzuGosa)) And SharedState.CadData(kslp, 2) >= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(kslp, 2) <= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 + SharedState.SakuzuGosa Then

                                    For mslp = 1 To SharedState.SinCount

                                        If SharedState.SinData(mslp, 0) = 2 And (SharedState.SinData(mslp, 2) >= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(mslp, 2) <= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then

                                            SharedState.KenkokuSetugo2(nslp + 1, 0) = SharedState.SinData(mslp, 9)    '通り記号
                                            SharedState.KenkokuSetugo2(nslp + 1, 20) = SharedState.SinData(mslp, 18)    '柱記号仕番

                                        End If

                                    Next mslp

                                    SharedState.KenkokuSetugo2(nslp + 1, 1) = (Val(ListBox2.Items(nslp).ToString) - 500000) / 10   '座標
                                    SharedState.KenkokuSetugo2(nslp + 1, 16) = SharedState.SinData(jslp, 1)

                                    SharedState.SumSyahen = Fix(Math.Sqrt((SharedState.CadData(kslp, 3) - SharedState.CadData(kslp, 1)) ^ 2 + (SharedState.CadData(kslp, 4) - SharedState.CadData(kslp, 2)) ^ 2))

                                    If SharedState.Miman900Chk = False Then

                                        If SharedState.SumSyahen < 899 Then

                                            If SharedState.DFRenkabe = True Then

                                                SharedState.RenkabeDATAChk(0) = SharedState.CadData(kslp, 0)
                                                SharedState.RenkabeDATAChk(1) = SharedState.CadData(kslp, 1)
                                                SharedState.RenkabeDATAChk(2) = SharedState.CadData(kslp, 2)
                                                SharedState.RenkabeDATAChk(3) = SharedState.CadData(kslp, 3)
                                                SharedState.RenkabeDATAChk(4) = SharedState.CadData(kslp, 4)
                                                ' Slot 5 carries 2 here, from the column 8 test.
                                                SharedState.RenkabeDATAChk(5) = SharedState.CadData(kslp, 8)
                                                SharedState.RenkabeDATAChk(6) = SharedState.CadData(kslp, 12)

                                                SharedState.RenkabeChk()

                                                If SharedState.Renkabe = False Then GoTo Skip7

                                            Else

                                                GoTo Skip7

                                            End If

                                        End If

                                    Else

                                        If SharedState.SumSyahen < 599 Then

                                            If SharedState.DFRenkabe = True Then

                                                SharedState.RenkabeDATAChk(0) = SharedState.CadData(kslp, 0)
                                                SharedState.RenkabeDATAChk(1) = SharedState.CadData(kslp, 1)
                                                SharedState.RenkabeDATAChk(2) = SharedState.CadData(kslp, 2)
                                                SharedState.RenkabeDATAChk(3) = SharedState.CadData(kslp, 3)
                                                SharedState.RenkabeDATAChk(4) = SharedState.CadData(kslp, 4)
                                                SharedState.RenkabeDATAChk(5) = SharedState.CadData(kslp, 8)
                                                SharedState.RenkabeDATAChk(6) = SharedState.CadData(kslp, 12)

                                                SharedState.RenkabeChk()

                                                If SharedState.Renkabe = False Then GoTo Skip7

                                            Else

                                                GoTo Skip7

                                            End If

                                        End If

                                    End If

                                    If SharedState.CadData(kslp, 20) = 0 Then

                                        SharedState.KenkokuSetugo2(nslp + 1, 2) = SharedState.CadData(kslp, 65)   '上
                                        SharedState.KenkokuSetugo2(nslp + 1, 3) = 30 + SharedState.CadData(kslp, 13) '下

                                    End If

                                    SharedState.KenkokuSetugo2(nslp + 1, 28) = SharedState.CadData(kslp, 16)   '符号

                                    ' As in mode 1, table 2 heights fall back to 構造横階高(2).
                                    If Val(SharedState.CadData(kslp, 39)) = 0 Or Val(SharedState.CadData(kslp, 39)) = SharedState.構造横階高(2) Then

                                        SharedState.KenkokuSetugo2(nslp + 1, 30) = SharedState.構造横階高(2)

                                    Else

                                        SharedState.KenkokuSetugo2(nslp + 1, 30) = SharedState.CadData(kslp, 39)

                                    End If

Skip7:
                                    ' Skip7 is reached on every path through this branch, so
                                    ' column 15 is always set.
                                    SharedState.KenkokuSetugo2(nslp + 1, 15) = Messages.isr()

                                ElseIf (SharedState.CadData(kslp, 0) = 4 And (SharedState.CadData(kslp, 1) >= SharedState.SinData(jslp, 1) - SharedState.SakuzuGosa And SharedState.CadData(kslp, 1) <= SharedState.SinData(jslp, 1) + SharedState.SakuzuGosa) And (SharedState.CadData(kslp, 3) >= SharedState.SinData(jslp, 1) - SharedState.SakuzuGosa And SharedState.CadData(kslp, 3) <= SharedState.SinData(jslp, 1) + SharedState.SakuzuGosa)) And SharedState.CadData(kslp, 4) >= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(kslp, 4) <= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 + SharedState.SakuzuGosa Then

                                    ' This is the end-side branch of mode 2 for table 2, matched
                                    ' by comparing column 4 with the candidate.
                                    For mslp = 1 To SharedState.SinCount

                                        If SharedState.SinData(mslp, 0) = 2 And (SharedState.SinData(mslp, 2) >= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(mslp, 2) <= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then

                                            SharedState.KenkokuSetugo2(nslp + 1, 0) = SharedState.SinData(mslp, 9)    '通り記号
                                            SharedState.KenkokuSetugo2(nslp + 1, 20) = SharedState.SinData(mslp, 18)    '柱記号仕番

                                        End If

                                    Next mslp

                                    SharedState.KenkokuSetugo2(nslp + 1, 1) = (Val(ListBox2.Items(nslp).ToString) - 500000) / 10   '座標
                                    SharedState.KenkokuSetugo2(nslp + 1, 16) = SharedState.SinData(jslp, 1)

                                    SharedState.SumSyahen = Fix(Math.Sqrt((SharedState.CadData(kslp, 3) - SharedState.CadData(kslp, 1)) ^ 2 + (SharedState.CadData(kslp, 4) - SharedState.CadData(kslp, 2)) ^ 2))

                                    If SharedState.Miman900Chk = False Then

                                        If SharedState.SumSyahen < 899 Then

                                            If SharedState.DFRenkabe = True Then

                                                SharedState.RenkabeDATAChk(0) = SharedState.CadData(kslp, 0)
                                                SharedState.RenkabeDATAChk(1) = SharedState.CadData(kslp, 1)
                                                SharedState.RenkabeDATAChk(2) = SharedState.CadData(kslp, 2)
                                                SharedState.RenkabeDATAChk(3) = SharedState.CadData(kslp, 3)
                                                SharedState.RenkabeDATAChk(4) = SharedState.CadData(kslp, 4)
                                                SharedState.RenkabeDATAChk(5) = SharedState.CadData(kslp, 8)
                                                SharedState.RenkabeDATAChk(6) = SharedState.CadData(kslp, 12)

                                                SharedState.RenkabeChk()

                                                If SharedState.Renkabe = False Then GoTo Skip8

                                            Else

                                                GoTo Skip8

                                            End If

                                        End If

                                    Else

                                        If SharedState.SumSyahen < 599 Then

                                            If SharedState.DFRenkabe = True Then

                                                SharedState.RenkabeDATAChk(0) = SharedState.CadData(kslp, 0)
                                                SharedState.RenkabeDATAChk(1) = SharedState.CadData(kslp, 1)
                                                SharedState.RenkabeDATAChk(2) = SharedState.CadData(kslp, 2)
                                                SharedState.RenkabeDATAChk(3) = SharedState.CadData(kslp, 3)
                                                SharedState.RenkabeDATAChk(4) = SharedState.CadData(kslp, 4)
                                                SharedState.RenkabeDATAChk(5) = SharedState.CadData(kslp, 8)
                                                SharedState.RenkabeDATAChk(6) = SharedState.CadData(kslp, 12)

                                                SharedState.RenkabeChk()

                                                If SharedState.Renkabe = False Then GoTo Skip8

                                            Else

                                                GoTo Skip8

                                            End If

                                        End If

                                    End If

                                    ' End-side sizes for table 2 in mode 2 go to columns 4 and 5.
                                    If SharedState.CadData(kslp, 20) = 0 Then

                                        SharedState.KenkokuSetugo2(nslp + 1, 4) = SharedState.CadData(kslp, 65)   '上
                                        SharedState.KenkokuSetugo2(nslp + 1, 5) = 30 + SharedState.CadData(kslp, 13) '下

                                    End If

                                    SharedState.KenkokuSetugo2(nslp + 1, 29) = SharedState.CadData(kslp, 16)   '符号

                                    If Val(SharedState.CadData(kslp, 39)) = 0 Or Val(SharedState.CadData(kslp, 39)) = SharedState.構造横階高(2) Then

                                        SharedState.KenkokuSetugo2(nslp + 1, 31) = SharedState.構造横階高(2)

                                    Else

                                        SharedState.KenkokuSetugo2(nslp + 1, 31) = SharedState.CadData(kslp, 39)

                                    End If

Skip8:
                                    ' Skip8 ends the last branch that writes sizes, and column 15
                                    ' is written on every path.
                                    SharedState.KenkokuSetugo2(nslp + 1, 15) = Messages.isr()

                                ElseIf (SharedState.CadData(kslp, 0) = 4 Or SharedState.CadData(kslp, 0) = 41) And ((SharedState.CadData(kslp, 1) >= SharedState.SinData(jslp, 1) - SharedState.SakuzuGosa And SharedState.CadData(kslp, 1) <= SharedState.SinData(jslp, 1) + SharedState.SakuzuGosa And SharedState.CadData(kslp, 2) >= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(kslp, 2) <= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Or (SharedState.CadData(kslp, 3) >= SharedState.SinData(jslp, 1) - SharedState.SakuzuGosa And SharedState.CadData(kslp, 3) <= SharedState.SinData(jslp, 1) + SharedState.SakuzuGosa And SharedState.CadData(kslp, 4) >= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(kslp, 4) <= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 + SharedState.SakuzuGosa)) Then

                                    ' This is the identity-only branch for types 4 and 41 in mode
                                    ' 2, table 2.
                                    For mslp = 1 To SharedState.SinCount

                                        If SharedState.SinData(mslp, 0) = 2 And (SharedState.SinData(mslp, 2) >= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(mslp, 2) <= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then

                                            SharedState.KenkokuSetugo2(nslp + 1, 0) = SharedState.SinData(mslp, 9)    '通り記号
                                            SharedState.KenkokuSetugo2(nslp + 1, 20) = SharedState.SinData(mslp, 18)    '柱記号仕番

                                        End If

                                    Next mslp

                                    SharedState.KenkokuSetugo2(nslp + 1, 1) = (Val(ListBox2.Items(nslp).ToString) - 500000) / 10   '座標
                                    SharedState.KenkokuSetugo2(nslp + 1, 16) = SharedState.SinData(jslp, 1)

                                    SharedState.KenkokuSetugo2(nslp + 1, 15) = Messages.isr()

                                ElseIf SharedState.CadData(kslp, 0) = 6 And (SharedState.CadData(kslp, 1) >= SharedState.SinData(jslp, 1) - SharedState.SakuzuGosa And SharedState.CadData(kslp, 1) <= SharedState.SinData(jslp, 1) + SharedState.SakuzuGosa) And SharedState.CadData(kslp, 2) >= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(kslp, 2) <= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 + SharedState.SakuzuGosa Then

                                    ' A type 6 line in mode 2 writes only the identity columns of
                                    ' table 2.
                                    For mslp = 1 To SharedState.SinCount

                                        If SharedState.SinData(mslp, 0) = 2 And (SharedState.SinData(mslp, 2) >= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(mslp, 2) <= (Val(ListBox2.Items(nslp).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then

                                            SharedState.KenkokuSetugo2(nslp + 1, 0) = SharedState.SinData(mslp, 9)    '通り記号
                                            SharedState.KenkokuSetugo2(nslp + 1, 20) = SharedState.SinData(mslp, 18)    '柱記号仕番

                                        End If

                                    Next mslp

                                    SharedState.KenkokuSetugo2(nslp + 1, 1) = (Val(ListBox2.Items(nslp).ToString) - 500000) / 10   '座標
                                    SharedState.KenkokuSetugo2(nslp + 1, 16) = SharedState.SinData(jslp, 1)

                                    ' This is the last write for a line. The loop then tries the
                                    ' next line against the same candidate.
                                    SharedState.KenkokuSetugo2(nslp + 1, 15) = Messages.isr()

                                End If

                            End If

                        End If

                    Next kslp

                    ' The same 50-row stop as in mode 1. It leaves every loop at once.
                    If nslp = 49 Then GoTo Out

                Next nslp

            End If

        Next jslp       '通芯CADループ終了
' Both the normal end of the loops and the 50-row stop arrive here.
Out:

        ' The count is taken from the whole list, so it includes candidates beyond 50 that were
        ' never written to the tables.
        SharedState.KenkokuSetugoCount = ListBox2.Items.Count

        ' The count is capped to match the 50 rows filled above. The message still reports the
        ' uncapped list size, and Str puts a leading space before a non-negative number.
        If SharedState.KenkokuSetugoCount > 50 Then  '2015/07/22

            ' For example, 63 candidates leave the count at 50, the number of rows actually
            ' filled. Exactly 50 candidates pass without the cap or the message.
            SharedState.KenkokuSetugoCount = 50

            ' MessageBox.Show is modal, so the rebuild waits here until the dialog is closed, and
            ' the computation and redraw run only after that. For 63 candidates the number shown
            ' is " 63".
            MessageBox.Show(Messages.okj() & Str(ListBox2.Items.Count) & Messages.okk(), Messages.lwv(), MessageBoxButtons.OK, MessageBoxIcon.Information)

        End If

        ' This is called only after both tables and KenkokuSetugoCount are final, and the diagram
        ' is drawn after it.
        SharedState.SetugoKeisanAll()

        ' RenderDiagram runs last, after SetugoKeisanAll, whether or not the cap message was
        ' shown.
        RenderDiagram()

    End Sub

End Class
End Namespace
