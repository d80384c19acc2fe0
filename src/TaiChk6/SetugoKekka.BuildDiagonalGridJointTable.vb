Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.PowerPacks
Imports StructuralCalc
Namespace TaiChk6
Partial Public Class SetugoKekka
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' This method takes the grid line at row NTori of NanameSinData in two passes. The first pass
    ''' lists each distinct joint position on it and the span of bar endpoints on each side. The
    ''' second pass fills KenkokuSetugo1 (side 1) and KenkokuSetugo2 (side 2) per joint, from the
    ''' lines that touch it.
    ''' </summary>
    Private Sub BuildDiagonalGridJointTable()
        ' MemoKA and MemoKB receive the X and Y written to KenkokuSetugo1 by the start-side or
        ' end-side type-4 branch of mode 3, side 1, and MemoKC takes that bar's column 16. Side 2,
        ' the other branches and all of mode 4 never set them.
        Dim MemoKA As Single = 0, MemoKB As Single = 0
        Dim MemoKC As Integer = 0
        ' i walks the joint list from index 0. J is reused: first as a found flag in the duplicate
        ' scans, then as the 1-based SinData row in the core-line lookups. Its value after any
        ' loop belongs to that loop alone.
        Dim i As Integer, J As Integer
        ' NSK and SSK are the side-1 and side-2 seed flags, each 0 until its side gets a hit. LCnt
        ' is the 1-based CadData row. NSK, SSK and MSK are declared Object, so under Option Strict
        ' Off they are late bound.
        Dim NSK As Object, LCnt As Integer
        ' MSK holds the grid line's slope. It is computed again before the second pass from the
        ' same NanameSinData row, so both passes test against the same line.
        Dim SSK As Object, MSK As Object
        ' SkipFlg holds the length-test result for the bar being handled. It is cleared before
        ' every test, so a short bar cannot suppress the slots of the next matching bar.
        Dim SkipFlg As Boolean

        'Ver0.0.8 横階段検討追加
        For J = 0 To 1
            ' The widths are reset so that a side with no hits reports 0 to 0, and values from the
            ' grid line handled before do not carry over.
            SharedState.XWidth1(J) = 0
            ' In every width array, index 0 holds the smallest and index 1 the largest coordinate
            ' seen, as the min/max updates below show.
            SharedState.YWidth1(J) = 0
            ' XWidth2 and YWidth2 keep the side-2 range in the same layout: minimum at index 0,
            ' maximum at index 1.
            SharedState.XWidth2(J) = 0
            SharedState.YWidth2(J) = 0
        Next

        ' The list is cleared so that the joint count and the row numbering below cover only this
        ' grid line.
        ListBox3.Items.Clear()

        ' Both seed flags start at 0 for each call. Each flag is shared by the start-point and
        ' end-point tests of its mode, so a side is seeded once by its first hit, whichever end
        ' produced it.
        NSK = 0
        SSK = 0
        ' Column 0 of the grid-line row picks the axis on which joint positions are measured. The
        ' second pass repeats the same test, so the list built here is always read back on the
        ' axis it was written on.
        If SharedState.NanameSinData(SharedState.NTori, 0) = 3 Then
            ' Mode 3 walks the grid line by X: the slope is dY/dX between its endpoints (1,2) and
            ' (3,4). Example: from (0,0) to (1000,500) the slope is 0.5. A point at x = 400 is
            ' then expected at y = 200, and with SakuzuGosa = 5 any y from 195 to 205 is accepted.
            ' The tolerance is measured vertically, not perpendicular to the line. The X range
            ' test only admits points when column 1 holds the smaller X of the grid line.
            MSK = (SharedState.NanameSinData(SharedState.NTori, 4) - SharedState.NanameSinData(SharedState.NTori, 2)) / (SharedState.NanameSinData(SharedState.NTori, 3) - SharedState.NanameSinData(SharedState.NTori, 1))
            ' CadData rows run from 1 to LineCount. Column 0 is the bar type, columns 1 and 2 are
            ' the start X and Y, columns 3 and 4 are the end X and Y, and column 8 is the side.
            ' With LineCount 0 nothing is listed and the joint count is 0.
            For LCnt = 1 To SharedState.LineCount
                ' The start point (columns 1,2) counts for types 4, 41 and 6. The end-point test
                ' below leaves out type 6, so a type-6 line only ever adds its start point.
                If (SharedState.CadData(LCnt, 0) = 4 Or SharedState.CadData(LCnt, 0) = 41 Or SharedState.CadData(LCnt, 0) = 6) And SharedState.CadData(LCnt, 1) >= SharedState.NanameSinData(SharedState.NTori, 1) - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 1) <= SharedState.NanameSinData(SharedState.NTori, 3) + SharedState.SakuzuGosa AndAlso SharedState.CadData(LCnt, 2) >= (SharedState.CadData(LCnt, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * MSK + SharedState.NanameSinData(SharedState.NTori, 2) - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 2) <= (SharedState.CadData(LCnt, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * MSK + SharedState.NanameSinData(SharedState.NTori, 2) + SharedState.SakuzuGosa Then
                    J = 0
                    ' While the list is empty this scan does nothing, so the first point that
                    ' passes the line test is always added.
                    For i = 0 To ListBox3.Items.Count - 1
                        ' J is reused here as a found flag. A point within SakuzuGosa of a
                        ' position already listed counts as the same joint and is not added again.
                        ' The whole list is scanned with no early exit.
                        If (Val(ListBox3.Items(i).ToString) - 500000) / 10 >= SharedState.CadData(LCnt, 1) - SharedState.SakuzuGosa And (Val(ListBox3.Items(i).ToString) - 500000) / 10 <= SharedState.CadData(LCnt, 1) + SharedState.SakuzuGosa Then J = 1
                    Next i
                    ' Positions are kept as coordinate times 10 plus 500000, and every reader
                    ' decodes them with (Val - 500000) / 10. Example: x = 1234.5 is stored as
                    ' 512345, and x = -250 as 497500; both decode back exactly. The offset and the
                    ' factor must stay the same everywhere the list is written or read.
                    If J = 0 Then ListBox3.Items.Add((SharedState.CadData(LCnt, 1) * 10) + 500000)
                    ' Column 8 picks the side: 1 feeds the top range and 2 the bottom range; any
                    ' other value adds the joint but changes no range. The min/max is updated even
                    ' when the position was a duplicate.
                    If SharedState.CadData(LCnt, 8) = 1 Then '上端
                        ' NSK marks the first top-side hit, which seeds both min and max. Without
                        ' it, a min starting from the reset 0 would never rise to the real
                        ' coordinates. SSK does the same for the bottom side.
                        If NSK = 0 Then
                            ' Example: side-1 hits at x = 300, then 100, then 700 give XWidth1 =
                            ' 300 to 300, then 100 to 300, then 100 to 700. In mode 3 the YWidth
                            ' arrays stay at 0.
                            SharedState.XWidth1(0) = SharedState.CadData(LCnt, 1)
                            SharedState.XWidth1(1) = SharedState.CadData(LCnt, 1)
                            ' Once set, NSK stays 1 for the rest of the method, so no later hit on
                            ' this side reseeds the range.
                            NSK = 1
                        Else
                            If SharedState.XWidth1(0) > SharedState.CadData(LCnt, 1) Then SharedState.XWidth1(0) = SharedState.CadData(LCnt, 1)
                            If SharedState.XWidth1(1) < SharedState.CadData(LCnt, 1) Then SharedState.XWidth1(1) = SharedState.CadData(LCnt, 1)
                        End If
                    ElseIf SharedState.CadData(LCnt, 8) = 2 Then '下端
                        ' Side 2 is seeded through SSK on its own. A grid line with only side-2
                        ' hits leaves XWidth1 at 0 to 0, and the reverse also holds.
                        If SSK = 0 Then
                            SharedState.XWidth2(0) = SharedState.CadData(LCnt, 1)
                            SharedState.XWidth2(1) = SharedState.CadData(LCnt, 1)
                            SSK = 1
                        Else
                            If SharedState.XWidth2(0) > SharedState.CadData(LCnt, 1) Then SharedState.XWidth2(0) = SharedState.CadData(LCnt, 1)
                            If SharedState.XWidth2(1) < SharedState.CadData(LCnt, 1) Then SharedState.XWidth2(1) = SharedState.CadData(LCnt, 1)
                        End If
                    End If
                End If
                ' The end point (columns 3,4) of a bar also marks a joint when it lies on the grid
                ' line within tolerance. Without this test, joints where a bar ends would be
                ' missing.
                If (SharedState.CadData(LCnt, 0) = 4 Or SharedState.CadData(LCnt, 0) = 41) And SharedState.CadData(LCnt, 3) >= SharedState.NanameSinData(SharedState.NTori, 1) - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 3) <= SharedState.NanameSinData(SharedState.NTori, 3) + SharedState.SakuzuGosa AndAlso SharedState.CadData(LCnt, 4) >= (SharedState.CadData(LCnt, 3) - SharedState.NanameSinData(SharedState.NTori, 1)) * MSK + SharedState.NanameSinData(SharedState.NTori, 2) - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 4) <= (SharedState.CadData(LCnt, 3) - SharedState.NanameSinData(SharedState.NTori, 1)) * MSK + SharedState.NanameSinData(SharedState.NTori, 2) + SharedState.SakuzuGosa Then
                    ' The end point gets a fresh found flag. Whether the start point of the same
                    ' bar was new or a duplicate has no effect here.
                    J = 0
                    For i = 0 To ListBox3.Items.Count - 1
                        ' Example with SakuzuGosa = 5: a listed 1000.0 absorbs any end X from 995
                        ' to 1005. The position already listed stays as the joint's value, and the
                        ' new X is not averaged in.
                        If (Val(ListBox3.Items(i).ToString) - 500000) / 10 >= SharedState.CadData(LCnt, 3) - SharedState.SakuzuGosa And (Val(ListBox3.Items(i).ToString) - 500000) / 10 <= SharedState.CadData(LCnt, 3) + SharedState.SakuzuGosa Then J = 1
                    Next i
                    ' Example: with 1000 listed and SakuzuGosa = 5, an end X of 1006 is added as a
                    ' second joint. Once 1006 is listed, a later 1009 is absorbed by it, even
                    ' though 1009 is 9 away from 1000.
                    If J = 0 Then ListBox3.Items.Add((SharedState.CadData(LCnt, 3) * 10) + 500000)
                    ' Both ends of a bar share its column 8. Example: a side-1 bar lying on the
                    ' line from x = 200 to x = 800 widens XWidth1 to at least 200 to 800.
                    If SharedState.CadData(LCnt, 8) = 1 Then '上端
                        If NSK = 0 Then
                            SharedState.XWidth1(0) = SharedState.CadData(LCnt, 3)
                            SharedState.XWidth1(1) = SharedState.CadData(LCnt, 3)
                            NSK = 1
                        Else
                            If SharedState.XWidth1(0) > SharedState.CadData(LCnt, 3) Then SharedState.XWidth1(0) = SharedState.CadData(LCnt, 3)
                            If SharedState.XWidth1(1) < SharedState.CadData(LCnt, 3) Then SharedState.XWidth1(1) = SharedState.CadData(LCnt, 3)
                        End If
                    ElseIf SharedState.CadData(LCnt, 8) = 2 Then '下端
                        ' The end point seeds side 2 the same way if no side-2 hit came before it,
                        ' either from this bar's start or from an earlier bar.
                        If SSK = 0 Then
                            SharedState.XWidth2(0) = SharedState.CadData(LCnt, 3)
                            SharedState.XWidth2(1) = SharedState.CadData(LCnt, 3)
                            SSK = 1
                        Else
                            If SharedState.XWidth2(0) > SharedState.CadData(LCnt, 3) Then SharedState.XWidth2(0) = SharedState.CadData(LCnt, 3)
                            If SharedState.XWidth2(1) < SharedState.CadData(LCnt, 3) Then SharedState.XWidth2(1) = SharedState.CadData(LCnt, 3)
                        End If
                    End If
                End If
            Next LCnt
        ElseIf SharedState.NanameSinData(SharedState.NTori, 0) = 4 Then
            ' Mode 4 walks the grid line by Y, and the slope is dX/dY. The tolerance is then
            ' measured horizontally, and the Y range test expects column 2 to hold the smaller Y.
            ' Any mode other than 3 or 4 leaves the position list empty and every width at 0.
            MSK = (SharedState.NanameSinData(SharedState.NTori, 3) - SharedState.NanameSinData(SharedState.NTori, 1)) / (SharedState.NanameSinData(SharedState.NTori, 4) - SharedState.NanameSinData(SharedState.NTori, 2))
            ' Example: a grid line from (0,0) to (500,1000) has MSK = 500 / 1000 = 0.5. A point at
            ' y = 600 is expected at x = 300, and with SakuzuGosa = 5 any x from 295 to 305 is
            ' accepted.
            For LCnt = 1 To SharedState.LineCount
                ' The Y range is widened by SakuzuGosa at both ends. With grid Y from 0 to 1000
                ' and SakuzuGosa = 5, any start Y from -5 to 1005 passes before the X is checked
                ' against the line.
                If (SharedState.CadData(LCnt, 0) = 4 Or SharedState.CadData(LCnt, 0) = 41 Or SharedState.CadData(LCnt, 0) = 6) And SharedState.CadData(LCnt, 2) >= SharedState.NanameSinData(SharedState.NTori, 2) - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 2) <= SharedState.NanameSinData(SharedState.NTori, 4) + SharedState.SakuzuGosa AndAlso SharedState.CadData(LCnt, 1) >= (SharedState.CadData(LCnt, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * MSK + SharedState.NanameSinData(SharedState.NTori, 1) - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 1) <= (SharedState.CadData(LCnt, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * MSK + SharedState.NanameSinData(SharedState.NTori, 1) + SharedState.SakuzuGosa Then
                    J = 0
                    For i = 0 To ListBox3.Items.Count - 1
                        ' In mode 4 the duplicate test runs on Y, with the same tolerance and the
                        ' same encoding as in mode 3.
                        If (Val(ListBox3.Items(i).ToString) - 500000) / 10 >= SharedState.CadData(LCnt, 2) - SharedState.SakuzuGosa And (Val(ListBox3.Items(i).ToString) - 500000) / 10 <= SharedState.CadData(LCnt, 2) + SharedState.SakuzuGosa Then J = 1
                    Next i
                    ' Example: a start Y of 2000 is stored as 2000 * 10 + 500000 = 520000, and it
                    ' decodes back to 2000.
                    If J = 0 Then ListBox3.Items.Add((SharedState.CadData(LCnt, 2) * 10) + 500000)
                    ' In mode 4 the range is tracked on Y, in YWidth1 and YWidth2, and the XWidth
                    ' arrays stay 0.
                    If SharedState.CadData(LCnt, 8) = 1 Then
                        ' The first side-1 hit in mode 4 sets both ends of YWidth1 to its Y, just
                        ' as NSK seeds XWidth1 in mode 3.
                        If NSK = 0 Then
                            SharedState.YWidth1(0) = SharedState.CadData(LCnt, 2)
                            SharedState.YWidth1(1) = SharedState.CadData(LCnt, 2)
                            NSK = 1
                        Else
                            If SharedState.YWidth1(0) > SharedState.CadData(LCnt, 2) Then SharedState.YWidth1(0) = SharedState.CadData(LCnt, 2)
                            If SharedState.YWidth1(1) < SharedState.CadData(LCnt, 2) Then SharedState.YWidth1(1) = SharedState.CadData(LCnt, 2)
                        End If
                    ElseIf SharedState.CadData(LCnt, 8) = 2 Then
                        ' Side 2 in mode 4 seeds YWidth2 through SSK. Its range never mixes with
                        ' the side-1 range.
                        If SSK = 0 Then
                            SharedState.YWidth2(0) = SharedState.CadData(LCnt, 2)
                            SharedState.YWidth2(1) = SharedState.CadData(LCnt, 2)
                            SSK = 1
                        Else
                            If SharedState.YWidth2(0) > SharedState.CadData(LCnt, 2) Then SharedState.YWidth2(0) = SharedState.CadData(LCnt, 2)
                            If SharedState.YWidth2(1) < SharedState.CadData(LCnt, 2) Then SharedState.YWidth2(1) = SharedState.CadData(LCnt, 2)
                        End If
                    End If
                End If
                ' As in mode 3, the end point counts only for types 4 and 41. Its X is compared
                ' with the X predicted from its own Y, within SakuzuGosa.
                If (SharedState.CadData(LCnt, 0) = 4 Or SharedState.CadData(LCnt, 0) = 41) And SharedState.CadData(LCnt, 4) >= SharedState.NanameSinData(SharedState.NTori, 2) - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 4) <= SharedState.NanameSinData(SharedState.NTori, 4) + SharedState.SakuzuGosa AndAlso SharedState.CadData(LCnt, 3) >= (SharedState.CadData(LCnt, 4) - SharedState.NanameSinData(SharedState.NTori, 2)) * MSK + SharedState.NanameSinData(SharedState.NTori, 1) - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 3) <= (SharedState.CadData(LCnt, 4) - SharedState.NanameSinData(SharedState.NTori, 2)) * MSK + SharedState.NanameSinData(SharedState.NTori, 1) + SharedState.SakuzuGosa Then
                    J = 0
                    For i = 0 To ListBox3.Items.Count - 1
                        ' The end point's Y is checked against the listed positions in the same
                        ' way, so a bar ending where another starts adds only one joint.
                        If (Val(ListBox3.Items(i).ToString) - 500000) / 10 >= SharedState.CadData(LCnt, 4) - SharedState.SakuzuGosa And (Val(ListBox3.Items(i).ToString) - 500000) / 10 <= SharedState.CadData(LCnt, 4) + SharedState.SakuzuGosa Then J = 1
                    Next i
                    ' A new end-point Y is encoded with the same times-10-plus-500000 rule, so the
                    ' second pass decodes every entry the same way, whichever end produced it.
                    If J = 0 Then ListBox3.Items.Add((SharedState.CadData(LCnt, 4) * 10) + 500000)
                    If SharedState.CadData(LCnt, 8) = 1 Then
                        If NSK = 0 Then
                            SharedState.YWidth1(0) = SharedState.CadData(LCnt, 4)
                            SharedState.YWidth1(1) = SharedState.CadData(LCnt, 4)
                            NSK = 1
                        Else
                            If SharedState.YWidth1(0) > SharedState.CadData(LCnt, 4) Then SharedState.YWidth1(0) = SharedState.CadData(LCnt, 4)
                            If SharedState.YWidth1(1) < SharedState.CadData(LCnt, 4) Then SharedState.YWidth1(1) = SharedState.CadData(LCnt, 4)
                        End If
                    ElseIf SharedState.CadData(LCnt, 8) = 2 Then
                        If SSK = 0 Then
                            SharedState.YWidth2(0) = SharedState.CadData(LCnt, 4)
                            SharedState.YWidth2(1) = SharedState.CadData(LCnt, 4)
                            SSK = 1
                        Else
                            If SharedState.YWidth2(0) > SharedState.CadData(LCnt, 4) Then SharedState.YWidth2(0) = SharedState.CadData(LCnt, 4)
                            If SharedState.YWidth2(1) < SharedState.CadData(LCnt, 4) Then SharedState.YWidth2(1) = SharedState.CadData(LCnt, 4)
                        End If
                    End If
                End If
            Next LCnt
        End If

        ' This count is the number of distinct joint positions on this grid line. Rows 1 to this
        ' count of KenkokuSetugo1 and KenkokuSetugo2 line up with list index 0 to count - 1. So
        ' the list must not be reordered or changed between the two passes.
        SharedState.KenkokuSetugoCount = ListBox3.Items.Count

        '検討石抽出
        If SharedState.NanameSinData(SharedState.NTori, 0) = 3 Then
            ' The slope is the same dY/dX as in the first pass. Each branch below uses it again to
            ' check whether a bar end lies on the line.
            MSK = (SharedState.NanameSinData(SharedState.NTori, 4) - SharedState.NanameSinData(SharedState.NTori, 2)) / (SharedState.NanameSinData(SharedState.NTori, 3) - SharedState.NanameSinData(SharedState.NTori, 1))
            ' Every joint rescans every line. Later matches overwrite earlier ones in the same
            ' row. This method never clears the rows, so a column no branch writes for a joint
            ' keeps whatever it held before.
            For i = 0 To ListBox3.Items.Count - 1
                ' Every joint triggers a full scan of CadData, plus a SinData scan for each match.
                ' The work grows with joints times lines.
                For LCnt = 1 To SharedState.LineCount
                    ' Bars of any other type are ignored in this pass, just as they were never
                    ' listed in the first pass.
                    If SharedState.CadData(LCnt, 0) = 4 Or SharedState.CadData(LCnt, 0) = 41 Or SharedState.CadData(LCnt, 0) = 6 Then
                        ' The bar's column 8 picks the table: 1 writes KenkokuSetugo1, 2 writes
                        ' KenkokuSetugo2. Any other side value leaves both tables untouched for
                        ' that bar.
                        If SharedState.CadData(LCnt, 8) = 1 Then '上端
                            ' Branch for a type-4 bar with both ends on the grid line and its
                            ' start point at this joint. It fills the start-side slots: 2 lap, 3
                            ' cover, 28, 30 story height. The branch below, for a bar whose end
                            ' point is at the joint, fills 4, 5, 29 and 31, so one joint can hold
                            ' one bar from each direction. If several bars match the same side,
                            ' the last one scanned wins.
                            If SharedState.CadData(LCnt, 0) = 4 And (SharedState.CadData(LCnt, 2) >= (SharedState.CadData(LCnt, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * MSK + SharedState.NanameSinData(SharedState.NTori, 2) - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 2) <= (SharedState.CadData(LCnt, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * MSK + SharedState.NanameSinData(SharedState.NTori, 2) + SharedState.SakuzuGosa) And (SharedState.CadData(LCnt, 4) >= (SharedState.CadData(LCnt, 3) - SharedState.NanameSinData(SharedState.NTori, 1)) * MSK + SharedState.NanameSinData(SharedState.NTori, 2) - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 4) <= (SharedState.CadData(LCnt, 3) - SharedState.NanameSinData(SharedState.NTori, 1)) * MSK + SharedState.NanameSinData(SharedState.NTori, 2) + SharedState.SakuzuGosa) And SharedState.CadData(LCnt, 1) >= (Val(ListBox3.Items(i).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 1) <= (Val(ListBox3.Items(i).ToString) - 500000) / 10 + SharedState.SakuzuGosa Then
                                ' The line tests in this pass measure only the distance from the
                                ' extended grid line. The X range between the grid endpoints is
                                ' not checked again, since every joint position came from the
                                ' first pass.
                                For J = 1 To SharedState.SinCount
                                    ' The core-line table is searched by the joint position: rows
                                    ' of kind 1 are matched on their X (column 1). With no match,
                                    ' columns 0 and 20 keep their earlier values; with several
                                    ' matches, the last one wins.
                                    If SharedState.SinData(J, 0) = 1 And (SharedState.SinData(J, 1) >= (Val(ListBox3.Items(i).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(J, 1) <= (Val(ListBox3.Items(i).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                        SharedState.KenkokuSetugo1(i + 1, 0) = SharedState.SinData(J, 9)
                                        SharedState.KenkokuSetugo1(i + 1, 20) = SharedState.SinData(J, 18)
                                    End If
                                Next J
                                ' Column 1 always holds an X and column 16 always a Y. In mode 3
                                ' the X is the joint itself and the Y comes from the bar.
                                SharedState.KenkokuSetugo1(i + 1, 1) = (Val(ListBox3.Items(i).ToString) - 500000) / 10
                                ' The start point is the end at this joint, so its Y goes into
                                ' column 16. For a grid from (0,0) to (1000,500) and a joint at x
                                ' = 400, that Y lies within SakuzuGosa of 200.
                                SharedState.KenkokuSetugo1(i + 1, 16) = SharedState.CadData(LCnt, 2)
                                ' Only the first top-side hit seeds the memo values. If that joint
                                ' lies at X = 0, MemoKA stays 0, and the next hit overwrites all
                                ' three memo values.
                                If MemoKA = 0 Then
                                    MemoKA = SharedState.KenkokuSetugo1(i + 1, 1)
                                    MemoKB = SharedState.KenkokuSetugo1(i + 1, 16)
                                    ' MemoKC takes the same bar column 16 that, when the bar is
                                    ' not skipped, also goes into column 28 below.
                                    MemoKC = SharedState.CadData(LCnt, 16) 'Ver0.0.7 追加
                                End If
                                ' This is the full length of the bar, truncated toward zero.
                                ' Example: a bar from (0,0) to (600,800) gives sqrt(360000 +
                                ' 640000) = 1000. It lives in shared state, so the length of the
                                ' last bar tested stays there after the method returns.
                                SharedState.SumSyahen = Fix(Math.Sqrt((((SharedState.CadData(LCnt, 3) - SharedState.CadData(LCnt, 1)) ^ 2) + ((SharedState.CadData(LCnt, 4) - SharedState.CadData(LCnt, 2)) ^ 2))))
                                ' SkipFlg is decided only after SumSyahen is known. It is cleared
                                ' first so that the result of the previous bar cannot leak into
                                ' this one.
                                SkipFlg = False
                                ' Example with Miman900Chk False and DFRenkabe False: a bar from
                                ' (0,0) to (500,700) measures sqrt(740000) = 860.2, truncated to
                                ' 860. That is below 899, so the bar is skipped. With Miman900Chk
                                ' True the same bar is kept, since 860 is not below 599.
                                If SharedState.Miman900Chk = False Then '900未満も対象とする場合
                                    ' When Miman900Chk is False, a bar whose truncated length is
                                    ' below 899 is skipped; 898 is skipped and 899 is kept. With
                                    ' DFRenkabe set, a short bar is skipped only when column 33
                                    ' reads 5; other short bars still count. A skipped bar still
                                    ' sets the joint position, the member columns and column 15.
                                    ' It just leaves lap, cover, column 28 and story height
                                    ' untouched.
                                    If SharedState.SumSyahen < 899 Then
                                        ' Example with DFRenkabe True: a short bar whose column 33
                                        ' reads 5 is skipped, while a short bar whose column 33
                                        ' reads 3 still fills the slots.
                                        If SharedState.DFRenkabe = True Then
                                            ' Val reads column 33 as a number, so the test
                                            ' compares numerically, whatever the column's stored
                                            ' type.
                                            If Val(SharedState.CadData(LCnt, 33)) = 5 Then
                                                SkipFlg = True
                                            End If
                                        Else
                                            ' Without DFRenkabe, any bar below the threshold is
                                            ' skipped, whatever its column 33. Example: a
                                            ' truncated length of 898.9 becomes 898 and is
                                            ' skipped.
                                            SkipFlg = True
                                        End If
                                    End If
                                Else '900未満を除く場合
                                    ' When Miman900Chk is True, the threshold drops to 599: a
                                    ' truncated length of 598 is skipped and 599 is kept. The
                                    ' DFRenkabe and column-33 rule is the same as above.
                                    If SharedState.SumSyahen < 600 - 1 Then '※ 599以下（フレア筋をとっている場合で連壁かぶり=40なら材芯000だいたい570）対象外
                                        If SharedState.DFRenkabe = True Then
                                            If Val(SharedState.CadData(LCnt, 33)) = 5 Then
                                                SkipFlg = True
                                            End If
                                        Else
                                            SkipFlg = True
                                        End If
                                    End If
                                End If
                                ' Everything inside this block comes from the bar's own columns:
                                ' 65 for lap, 13 for cover, 16 for column 28 and 39 for the story
                                ' height.
                                If SkipFlg = False Then
                                    ' Lap and cover are written only when column 20 is 0. For any
                                    ' other value, the lap and cover left by an earlier matching
                                    ' bar are kept, while column 28 and the story height are still
                                    ' overwritten.
                                    If SharedState.CadData(LCnt, 20) = 0 Then 'ソデマク含む
                                        ' Lap is copied as it stands from column 65, with no
                                        ' offset. Only the cover below adds a constant.
                                        SharedState.KenkokuSetugo1(i + 1, 2) = SharedState.CadData(LCnt, 65) '重ね
                                        ' The cover is 30 plus column 13; for example, a column 13
                                        ' of 40 gives 70.
                                        SharedState.KenkokuSetugo1(i + 1, 3) = 30 + SharedState.CadData(LCnt, 13) 'かぶり
                                    End If
                                    ' Column 28 takes the bar's column 16 for the start-side slot.
                                    ' The end-side branch writes the same source into column 29.
                                    SharedState.KenkokuSetugo1(i + 1, 28) = SharedState.CadData(LCnt, 16)
                                    'Ver0.0.9 スラブ開口対応
                                    If Val(SharedState.CadData(LCnt, 39)) = 0 Or Val(SharedState.CadData(LCnt, 39)) = SharedState.構造横階高(1) Then
                                        ' Example with 構造横階高(1) = 3000: a column 39 of 0 or of
                                        ' 3000 stores 3000, while 2800 stores 2800. An empty or
                                        ' zero column 39 therefore falls back to the shared story
                                        ' height.
                                        SharedState.KenkokuSetugo1(i + 1, 30) = SharedState.構造横階高(1)
                                    Else
                                        ' The raw column 39 is stored here. Only the comparison
                                        ' above goes through Val.
                                        SharedState.KenkokuSetugo1(i + 1, 30) = SharedState.CadData(LCnt, 39)
                                    End If
                                End If
                                ' Column 15 is written whether or not the bar was skipped.
                                SharedState.KenkokuSetugo1(i + 1, 15) = Messages.isr()
                            ElseIf SharedState.CadData(LCnt, 0) = 4 And (SharedState.CadData(LCnt, 2) >= (SharedState.CadData(LCnt, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * MSK + SharedState.NanameSinData(SharedState.NTori, 2) - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 2) <= (SharedState.CadData(LCnt, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * MSK + SharedState.NanameSinData(SharedState.NTori, 2) + SharedState.SakuzuGosa) And (SharedState.CadData(LCnt, 4) >= (SharedState.CadData(LCnt, 3) - SharedState.NanameSinData(SharedState.NTori, 1)) * MSK + SharedState.NanameSinData(SharedState.NTori, 2) - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 4) <= (SharedState.CadData(LCnt, 3) - SharedState.NanameSinData(SharedState.NTori, 1)) * MSK + SharedState.NanameSinData(SharedState.NTori, 2) + SharedState.SakuzuGosa) And SharedState.CadData(LCnt, 3) >= (Val(ListBox3.Items(i).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 3) <= (Val(ListBox3.Items(i).ToString) - 500000) / 10 + SharedState.SakuzuGosa Then
                                ' This branch runs only when the start X did not match this joint.
                                ' So a bar whose both ends fall within tolerance of the same joint
                                ' fills only the start-side slots.
                                For J = 1 To SharedState.SinCount
                                    If SharedState.SinData(J, 0) = 1 And (SharedState.SinData(J, 1) >= (Val(ListBox3.Items(i).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(J, 1) <= (Val(ListBox3.Items(i).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                        SharedState.KenkokuSetugo1(i + 1, 0) = SharedState.SinData(J, 9)
                                        SharedState.KenkokuSetugo1(i + 1, 20) = SharedState.SinData(J, 18)
                                    End If
                                Next J
                                ' The joint X is written from the list, not from the bar. A bar
                                ' end off by up to SakuzuGosa still reports the shared joint
                                ' position.
                                SharedState.KenkokuSetugo1(i + 1, 1) = (Val(ListBox3.Items(i).ToString) - 500000) / 10
                                ' The end point is the end at this joint, so column 16 takes the
                                ' bar's end Y.
                                SharedState.KenkokuSetugo1(i + 1, 16) = SharedState.CadData(LCnt, 4)
                                ' The memo test is shared with the start-side branch. Whichever of
                                ' the two matches first in scan order, joint by joint and then bar
                                ' by bar, seeds the memo values.
                                If MemoKA = 0 Then
                                    MemoKA = SharedState.KenkokuSetugo1(i + 1, 1)
                                    MemoKB = SharedState.KenkokuSetugo1(i + 1, 16)
                                    MemoKC = SharedState.CadData(LCnt, 16) 'Ver0.0.7 追加
                                End If
                                ' The length is the same whichever end is at the joint, so the
                                ' same bar passes or fails the test alike in both branches.
                                SharedState.SumSyahen = Fix(Math.Sqrt((((SharedState.CadData(LCnt, 3) - SharedState.CadData(LCnt, 1)) ^ 2) + ((SharedState.CadData(LCnt, 4) - SharedState.CadData(LCnt, 2)) ^ 2))))
                                SkipFlg = False
                                If SharedState.Miman900Chk = False Then '900未満も対象とする場合
                                    If SharedState.SumSyahen < 899 Then
                                        If SharedState.DFRenkabe = True Then
                                            If Val(SharedState.CadData(LCnt, 33)) = 5 Then
                                                SkipFlg = True
                                            End If
                                        Else
                                            SkipFlg = True
                                        End If
                                    End If
                                Else '900未満を除く場合
                                    ' Example with Miman900Chk True: a bar from (0,0) to (360,480)
                                    ' measures exactly 600 and is kept. A bar from (0,0) to
                                    ' (300,500) measures 583.1, truncated to 583, and is skipped
                                    ' unless DFRenkabe is set and column 33 is not 5.
                                    If SharedState.SumSyahen < 600 - 1 Then '※ 599以下（フレア筋をとっている場合で連壁かぶり=40なら材芯000だいたい570）対象外
                                        If SharedState.DFRenkabe = True Then
                                            If Val(SharedState.CadData(LCnt, 33)) = 5 Then
                                                SkipFlg = True
                                            End If
                                        Else
                                            SkipFlg = True
                                        End If
                                    End If
                                End If
                                ' When the bar is skipped, columns 4, 5, 29 and 31 keep whatever
                                ' an earlier bar or an earlier call left in them.
                                If SkipFlg = False Then
                                    If SharedState.CadData(LCnt, 20) = 0 Then 'ソデマク含む
                                        ' The end-side lap and cover use the same sources and the
                                        ' same 30 offset as the start-side pair in columns 2 and
                                        ' 3.
                                        SharedState.KenkokuSetugo1(i + 1, 4) = SharedState.CadData(LCnt, 65) '重ね
                                        SharedState.KenkokuSetugo1(i + 1, 5) = 30 + SharedState.CadData(LCnt, 13) 'かぶり
                                    End If
                                    ' Column 29 is the end-side counterpart of column 28. Both
                                    ' take the bar's column 16.
                                    SharedState.KenkokuSetugo1(i + 1, 29) = SharedState.CadData(LCnt, 16)
                                    'Ver0.0.9 スラブ開口対応
                                    If Val(SharedState.CadData(LCnt, 39)) = 0 Or Val(SharedState.CadData(LCnt, 39)) = SharedState.構造横階高(1) Then
                                        ' The story height fallback for side 1 always uses
                                        ' 構造横階高(1), in both the start-side and end-side slots.
                                        SharedState.KenkokuSetugo1(i + 1, 31) = SharedState.構造横階高(1)
                                    Else
                                        SharedState.KenkokuSetugo1(i + 1, 31) = SharedState.CadData(LCnt, 39)
                                    End If
                                End If
                                ' Column 15 is refilled from Messages.isr on every match, so the
                                ' last matching bar of the scan decides its final value.
                                SharedState.KenkokuSetugo1(i + 1, 15) = Messages.isr()
                            ElseIf (SharedState.CadData(LCnt, 0) = 4 Or SharedState.CadData(LCnt, 0) = 41) And (SharedState.CadData(LCnt, 2) >= (SharedState.CadData(LCnt, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * MSK + SharedState.NanameSinData(SharedState.NTori, 2) - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 2) <= (SharedState.CadData(LCnt, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * MSK + SharedState.NanameSinData(SharedState.NTori, 2) + SharedState.SakuzuGosa And SharedState.CadData(LCnt, 1) >= (Val(ListBox3.Items(i).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 1) <= (Val(ListBox3.Items(i).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Or (SharedState.CadData(LCnt, 4) >= (SharedState.CadData(LCnt, 3) - SharedState.NanameSinData(SharedState.NTori, 1)) * MSK + SharedState.NanameSinData(SharedState.NTori, 2) - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 4) <= (SharedState.CadData(LCnt, 3) - SharedState.NanameSinData(SharedState.NTori, 1)) * MSK + SharedState.NanameSinData(SharedState.NTori, 2) + SharedState.SakuzuGosa And SharedState.CadData(LCnt, 3) >= (Val(ListBox3.Items(i).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 3) <= (Val(ListBox3.Items(i).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                ' This branch takes a bar with a matching end on the line at this
                                ' joint that the two branches above did not take, such as a
                                ' type-41 bar or a type-4 bar whose other end is off the line. It
                                ' records only the position, the core-line values and column 15,
                                ' with no length test and no lap or cover.
                                For J = 1 To SharedState.SinCount
                                    If SharedState.SinData(J, 0) = 1 And (SharedState.SinData(J, 1) >= (Val(ListBox3.Items(i).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(J, 1) <= (Val(ListBox3.Items(i).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                        SharedState.KenkokuSetugo1(i + 1, 0) = SharedState.SinData(J, 9)
                                        SharedState.KenkokuSetugo1(i + 1, 20) = SharedState.SinData(J, 18)
                                    End If
                                Next J
                                ' Column 1 is again the decoded joint X, so every branch of mode 3
                                ' reports the same X for the same joint.
                                SharedState.KenkokuSetugo1(i + 1, 1) = (Val(ListBox3.Items(i).ToString) - 500000) / 10
                                ' The stored Y comes from whichever end matched this joint. The
                                ' start point is tested first, so it wins if both would match.
                                If SharedState.CadData(LCnt, 2) >= (SharedState.CadData(LCnt, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * MSK + SharedState.NanameSinData(SharedState.NTori, 2) - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 2) <= (SharedState.CadData(LCnt, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * MSK + SharedState.NanameSinData(SharedState.NTori, 2) + SharedState.SakuzuGosa And SharedState.CadData(LCnt, 1) >= (Val(ListBox3.Items(i).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 1) <= (Val(ListBox3.Items(i).ToString) - 500000) / 10 + SharedState.SakuzuGosa Then
                                    ' The Y is taken from the start point here, because the retest
                                    ' of the start end passed.
                                    SharedState.KenkokuSetugo1(i + 1, 16) = SharedState.CadData(LCnt, 2)
                                Else
                                    ' Otherwise the end point must be the one that matched, so
                                    ' column 16 takes the end Y.
                                    SharedState.KenkokuSetugo1(i + 1, 16) = SharedState.CadData(LCnt, 4)
                                End If
                                ' Because this branch writes column 15 without touching columns 2
                                ' to 5 or 28 to 31, a row can end up holding lap data from a
                                ' different bar than its column 15.
                                SharedState.KenkokuSetugo1(i + 1, 15) = Messages.isr()
                            ElseIf SharedState.CadData(LCnt, 0) = 6 And (SharedState.CadData(LCnt, 2) >= (SharedState.CadData(LCnt, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * MSK + SharedState.NanameSinData(SharedState.NTori, 2) - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 2) <= (SharedState.CadData(LCnt, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * MSK + SharedState.NanameSinData(SharedState.NTori, 2) + SharedState.SakuzuGosa) And SharedState.CadData(LCnt, 1) >= (Val(ListBox3.Items(i).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 1) <= (Val(ListBox3.Items(i).ToString) - 500000) / 10 + SharedState.SakuzuGosa Then
                                ' A type-6 bar is tested only by its start point, in line with the
                                ' first pass, which lists only that point for type 6.
                                For J = 1 To SharedState.SinCount
                                    If SharedState.SinData(J, 0) = 1 And (SharedState.SinData(J, 1) >= (Val(ListBox3.Items(i).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(J, 1) <= (Val(ListBox3.Items(i).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                        SharedState.KenkokuSetugo1(i + 1, 0) = SharedState.SinData(J, 9)
                                        SharedState.KenkokuSetugo1(i + 1, 20) = SharedState.SinData(J, 18)
                                    End If
                                Next J
                                ' The joint X comes from the list, as in every mode-3 branch.
                                SharedState.KenkokuSetugo1(i + 1, 1) = (Val(ListBox3.Items(i).ToString) - 500000) / 10
                                ' The type-6 bar's start Y fills column 16. With a start point at
                                ' (400,202) on the example line, column 16 becomes 202.
                                SharedState.KenkokuSetugo1(i + 1, 16) = SharedState.CadData(LCnt, 2)
                                ' A type-6 match leaves the lap, cover, 28 to 31 and story height
                                ' columns as they were.
                                SharedState.KenkokuSetugo1(i + 1, 15) = Messages.isr()
                            End If
                        ElseIf SharedState.CadData(LCnt, 8) = 2 Then '下端
                            ' The bottom side mirrors the top side, but writes to KenkokuSetugo2,
                            ' uses story height index 2, and does not touch the memo values.
                            If SharedState.CadData(LCnt, 0) = 4 And (SharedState.CadData(LCnt, 2) >= (SharedState.CadData(LCnt, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * MSK + SharedState.NanameSinData(SharedState.NTori, 2) - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 2) <= (SharedState.CadData(LCnt, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * MSK + SharedState.NanameSinData(SharedState.NTori, 2) + SharedState.SakuzuGosa) And (SharedState.CadData(LCnt, 4) >= (SharedState.CadData(LCnt, 3) - SharedState.NanameSinData(SharedState.NTori, 1)) * MSK + SharedState.NanameSinData(SharedState.NTori, 2) - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 4) <= (SharedState.CadData(LCnt, 3) - SharedState.NanameSinData(SharedState.NTori, 1)) * MSK + SharedState.NanameSinData(SharedState.NTori, 2) + SharedState.SakuzuGosa) And SharedState.CadData(LCnt, 1) >= (Val(ListBox3.Items(i).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 1) <= (Val(ListBox3.Items(i).ToString) - 500000) / 10 + SharedState.SakuzuGosa Then
                                ' Side 2 looks up the core line the same way as side 1: kind-1
                                ' SinData rows matched on X within SakuzuGosa.
                                For J = 1 To SharedState.SinCount
                                    If SharedState.SinData(J, 0) = 1 And (SharedState.SinData(J, 1) >= (Val(ListBox3.Items(i).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(J, 1) <= (Val(ListBox3.Items(i).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                        SharedState.KenkokuSetugo2(i + 1, 0) = SharedState.SinData(J, 9)
                                        SharedState.KenkokuSetugo2(i + 1, 20) = SharedState.SinData(J, 18)
                                    End If
                                Next J
                                ' KenkokuSetugo2 uses the same row numbering as KenkokuSetugo1.
                                ' Row i + 1 of both tables describes the same joint position.
                                SharedState.KenkokuSetugo2(i + 1, 1) = (Val(ListBox3.Items(i).ToString) - 500000) / 10
                                SharedState.KenkokuSetugo2(i + 1, 16) = SharedState.CadData(LCnt, 2)
                                ' The side-2 length and skip rules are the same as on side 1, so a
                                ' bar yields the same skip result whichever side its column 8
                                ' names.
                                SharedState.SumSyahen = Fix(Math.Sqrt((((SharedState.CadData(LCnt, 3) - SharedState.CadData(LCnt, 1)) ^ 2) + ((SharedState.CadData(LCnt, 4) - SharedState.CadData(LCnt, 2)) ^ 2))))
                                SkipFlg = False
                                If SharedState.Miman900Chk = False Then '900未満も対象とする場合
                                    If SharedState.SumSyahen < 899 Then
                                        If SharedState.DFRenkabe = True Then
                                            If Val(SharedState.CadData(LCnt, 33)) = 5 Then
                                                SkipFlg = True
                                            End If
                                        Else
                                            SkipFlg = True
                                        End If
                                    End If
                                Else '900未満を除く場合
                                    If SharedState.SumSyahen < 600 - 1 Then '※ 599以下（フレア筋をとっている場合で連壁かぶり=40なら材芯000だいたい570）対象外
                                        If SharedState.DFRenkabe = True Then
                                            If Val(SharedState.CadData(LCnt, 33)) = 5 Then
                                                SkipFlg = True
                                            End If
                                        Else
                                            SkipFlg = True
                                        End If
                                    End If
                                End If
                                ' A skipped side-2 bar leaves columns 2, 3, 28 and 30 of
                                ' KenkokuSetugo2 untouched.
                                If SkipFlg = False Then
                                    If SharedState.CadData(LCnt, 20) = 0 Then 'ソデマク含む
                                        SharedState.KenkokuSetugo2(i + 1, 2) = SharedState.CadData(LCnt, 65) '重ね
                                        ' Example: a column 13 of 25 gives a stored cover of 55.
                                        SharedState.KenkokuSetugo2(i + 1, 3) = 30 + SharedState.CadData(LCnt, 13) 'かぶり
                                    End If
                                    SharedState.KenkokuSetugo2(i + 1, 28) = SharedState.CadData(LCnt, 16)
                                    'Ver0.0.9 スラブ開口対応
                                    If Val(SharedState.CadData(LCnt, 39)) = 0 Or Val(SharedState.CadData(LCnt, 39)) = SharedState.構造横階高(2) Then
                                        ' Example with 構造横階高(2) = 3200: a column 39 of 0 or of
                                        ' 3200 stores 3200, and a column 39 of 2900 stores 2900.
                                        SharedState.KenkokuSetugo2(i + 1, 30) = SharedState.構造横階高(2)
                                    Else
                                        SharedState.KenkokuSetugo2(i + 1, 30) = SharedState.CadData(LCnt, 39)
                                    End If
                                End If
                                ' Column 15 of side 2 is written even when the bar was skipped, as
                                ' on side 1.
                                SharedState.KenkokuSetugo2(i + 1, 15) = Messages.isr()
                            ElseIf SharedState.CadData(LCnt, 0) = 4 And (SharedState.CadData(LCnt, 2) >= (SharedState.CadData(LCnt, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * MSK + SharedState.NanameSinData(SharedState.NTori, 2) - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 2) <= (SharedState.CadData(LCnt, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * MSK + SharedState.NanameSinData(SharedState.NTori, 2) + SharedState.SakuzuGosa) And (SharedState.CadData(LCnt, 4) >= (SharedState.CadData(LCnt, 3) - SharedState.NanameSinData(SharedState.NTori, 1)) * MSK + SharedState.NanameSinData(SharedState.NTori, 2) - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 4) <= (SharedState.CadData(LCnt, 3) - SharedState.NanameSinData(SharedState.NTori, 1)) * MSK + SharedState.NanameSinData(SharedState.NTori, 2) + SharedState.SakuzuGosa) And SharedState.CadData(LCnt, 3) >= (Val(ListBox3.Items(i).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 3) <= (Val(ListBox3.Items(i).ToString) - 500000) / 10 + SharedState.SakuzuGosa Then
                                ' This is the end-side branch for side 2. It runs only when the
                                ' start X did not match this joint, and it fills columns 4, 5, 29
                                ' and 31 of KenkokuSetugo2.
                                For J = 1 To SharedState.SinCount
                                    If SharedState.SinData(J, 0) = 1 And (SharedState.SinData(J, 1) >= (Val(ListBox3.Items(i).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(J, 1) <= (Val(ListBox3.Items(i).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                        SharedState.KenkokuSetugo2(i + 1, 0) = SharedState.SinData(J, 9)
                                        SharedState.KenkokuSetugo2(i + 1, 20) = SharedState.SinData(J, 18)
                                    End If
                                Next J
                                ' The joint X comes from the list, so the start-side and end-side
                                ' slots of a row share one position.
                                SharedState.KenkokuSetugo2(i + 1, 1) = (Val(ListBox3.Items(i).ToString) - 500000) / 10
                                ' The bar's end Y goes into column 16, since the end is the point
                                ' at this joint.
                                SharedState.KenkokuSetugo2(i + 1, 16) = SharedState.CadData(LCnt, 4)
                                SharedState.SumSyahen = Fix(Math.Sqrt((((SharedState.CadData(LCnt, 3) - SharedState.CadData(LCnt, 1)) ^ 2) + ((SharedState.CadData(LCnt, 4) - SharedState.CadData(LCnt, 2)) ^ 2))))
                                SkipFlg = False
                                If SharedState.Miman900Chk = False Then '900未満も対象とする場合
                                    If SharedState.SumSyahen < 899 Then
                                        If SharedState.DFRenkabe = True Then
                                            If Val(SharedState.CadData(LCnt, 33)) = 5 Then
                                                SkipFlg = True
                                            End If
                                        Else
                                            SkipFlg = True
                                        End If
                                    End If
                                Else '900未満を除く場合
                                    If SharedState.SumSyahen < 600 - 1 Then '※ 599以下（フレア筋をとっている場合で連壁かぶり=40なら材芯000だいたい570）対象外
                                        If SharedState.DFRenkabe = True Then
                                            If Val(SharedState.CadData(LCnt, 33)) = 5 Then
                                                SkipFlg = True
                                            End If
                                        Else
                                            SkipFlg = True
                                        End If
                                    End If
                                End If
                                ' The skip test only guards the slot columns. The position and
                                ' column 16 above are already written.
                                If SkipFlg = False Then
                                    If SharedState.CadData(LCnt, 20) = 0 Then 'ソデマク含む
                                        SharedState.KenkokuSetugo2(i + 1, 4) = SharedState.CadData(LCnt, 65) '重ね
                                        SharedState.KenkokuSetugo2(i + 1, 5) = 30 + SharedState.CadData(LCnt, 13) 'かぶり
                                    End If
                                    ' Column 29 of side 2 takes the bar's column 16, the same
                                    ' source as column 28.
                                    SharedState.KenkokuSetugo2(i + 1, 29) = SharedState.CadData(LCnt, 16)
                                    'Ver0.0.9 スラブ開口対応
                                    If Val(SharedState.CadData(LCnt, 39)) = 0 Or Val(SharedState.CadData(LCnt, 39)) = SharedState.構造横階高(2) Then
                                        ' Side 2 always falls back to 構造横階高(2), never to index 1.
                                        SharedState.KenkokuSetugo2(i + 1, 31) = SharedState.構造横階高(2)
                                    Else
                                        SharedState.KenkokuSetugo2(i + 1, 31) = SharedState.CadData(LCnt, 39)
                                    End If
                                End If
                                SharedState.KenkokuSetugo2(i + 1, 15) = Messages.isr()
                            ElseIf (SharedState.CadData(LCnt, 0) = 4 Or SharedState.CadData(LCnt, 0) = 41) And (SharedState.CadData(LCnt, 2) >= (SharedState.CadData(LCnt, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * MSK + SharedState.NanameSinData(SharedState.NTori, 2) - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 2) <= (SharedState.CadData(LCnt, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * MSK + SharedState.NanameSinData(SharedState.NTori, 2) + SharedState.SakuzuGosa And SharedState.CadData(LCnt, 1) >= (Val(ListBox3.Items(i).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 1) <= (Val(ListBox3.Items(i).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Or (SharedState.CadData(LCnt, 4) >= (SharedState.CadData(LCnt, 3) - SharedState.NanameSinData(SharedState.NTori, 1)) * MSK + SharedState.NanameSinData(SharedState.NTori, 2) - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 4) <= (SharedState.CadData(LCnt, 3) - SharedState.NanameSinData(SharedState.NTori, 1)) * MSK + SharedState.NanameSinData(SharedState.NTori, 2) + SharedState.SakuzuGosa And SharedState.CadData(LCnt, 3) >= (Val(ListBox3.Items(i).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 3) <= (Val(ListBox3.Items(i).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                ' This is the single-end branch for side 2. A matching bar end
                                ' here yields only position, core-line values and column 15.
                                For J = 1 To SharedState.SinCount
                                    If SharedState.SinData(J, 0) = 1 And (SharedState.SinData(J, 1) >= (Val(ListBox3.Items(i).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(J, 1) <= (Val(ListBox3.Items(i).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                        SharedState.KenkokuSetugo2(i + 1, 0) = SharedState.SinData(J, 9)
                                        SharedState.KenkokuSetugo2(i + 1, 20) = SharedState.SinData(J, 18)
                                    End If
                                Next J
                                SharedState.KenkokuSetugo2(i + 1, 1) = (Val(ListBox3.Items(i).ToString) - 500000) / 10
                                ' The start point is retested first, so its Y is stored when both
                                ' ends would match this joint.
                                If SharedState.CadData(LCnt, 2) >= (SharedState.CadData(LCnt, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * MSK + SharedState.NanameSinData(SharedState.NTori, 2) - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 2) <= (SharedState.CadData(LCnt, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * MSK + SharedState.NanameSinData(SharedState.NTori, 2) + SharedState.SakuzuGosa And SharedState.CadData(LCnt, 1) >= (Val(ListBox3.Items(i).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 1) <= (Val(ListBox3.Items(i).ToString) - 500000) / 10 + SharedState.SakuzuGosa Then
                                    SharedState.KenkokuSetugo2(i + 1, 16) = SharedState.CadData(LCnt, 2)
                                Else
                                    SharedState.KenkokuSetugo2(i + 1, 16) = SharedState.CadData(LCnt, 4)
                                End If
                                SharedState.KenkokuSetugo2(i + 1, 15) = Messages.isr()
                            ElseIf SharedState.CadData(LCnt, 0) = 6 And (SharedState.CadData(LCnt, 2) >= (SharedState.CadData(LCnt, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * MSK + SharedState.NanameSinData(SharedState.NTori, 2) - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 2) <= (SharedState.CadData(LCnt, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * MSK + SharedState.NanameSinData(SharedState.NTori, 2) + SharedState.SakuzuGosa) And SharedState.CadData(LCnt, 1) >= (Val(ListBox3.Items(i).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 1) <= (Val(ListBox3.Items(i).ToString) - 500000) / 10 + SharedState.SakuzuGosa Then
                                ' A type-6 bar on side 2 is matched by its start point only.
                                For J = 1 To SharedState.SinCount
                                    If SharedState.SinData(J, 0) = 1 And (SharedState.SinData(J, 1) >= (Val(ListBox3.Items(i).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(J, 1) <= (Val(ListBox3.Items(i).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                        SharedState.KenkokuSetugo2(i + 1, 0) = SharedState.SinData(J, 9)
                                        SharedState.KenkokuSetugo2(i + 1, 20) = SharedState.SinData(J, 18)
                                    End If
                                Next J
                                SharedState.KenkokuSetugo2(i + 1, 1) = (Val(ListBox3.Items(i).ToString) - 500000) / 10
                                SharedState.KenkokuSetugo2(i + 1, 16) = SharedState.CadData(LCnt, 2)
                                SharedState.KenkokuSetugo2(i + 1, 15) = Messages.isr()
                            End If
                        End If
                    End If
                Next LCnt
            Next i
        ElseIf SharedState.NanameSinData(SharedState.NTori, 0) = 4 Then
            ' In mode 4 the joint positions are Y values. Core-line rows of kind 2 are matched on
            ' column 2, and the bar's X goes into column 1, so column 1 stays X and column 16
            ' stays Y as in mode 3.
            MSK = (SharedState.NanameSinData(SharedState.NTori, 3) - SharedState.NanameSinData(SharedState.NTori, 1)) / (SharedState.NanameSinData(SharedState.NTori, 4) - SharedState.NanameSinData(SharedState.NTori, 2))
            ' The mode-4 second pass keeps the same loop order: joints outer, bars inner. A later
            ' bar therefore still overwrites an earlier one in the same row.
            For i = 0 To ListBox3.Items.Count - 1
                For LCnt = 1 To SharedState.LineCount
                    ' The same three bar types are scanned as in the mode-4 first pass.
                    If SharedState.CadData(LCnt, 0) = 4 Or SharedState.CadData(LCnt, 0) = 41 Or SharedState.CadData(LCnt, 0) = 6 Then
                        ' As in mode 3, column 8 value 1 writes KenkokuSetugo1 and value 2 writes
                        ' KenkokuSetugo2. Other values are ignored.
                        If SharedState.CadData(LCnt, 8) = 1 Then '左端
                            ' The start point must lie on the grid line, tested as X against the X
                            ' predicted from Y, and its Y must match this joint. Both ends of the
                            ' bar must be on the line for the start-side slots to be filled.
                            If SharedState.CadData(LCnt, 0) = 4 And (SharedState.CadData(LCnt, 1) >= (SharedState.CadData(LCnt, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * MSK + SharedState.NanameSinData(SharedState.NTori, 1) - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 1) <= (SharedState.CadData(LCnt, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * MSK + SharedState.NanameSinData(SharedState.NTori, 1) + SharedState.SakuzuGosa) And (SharedState.CadData(LCnt, 3) >= (SharedState.CadData(LCnt, 4) - SharedState.NanameSinData(SharedState.NTori, 2)) * MSK + SharedState.NanameSinData(SharedState.NTori, 1) - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 3) <= (SharedState.CadData(LCnt, 4) - SharedState.NanameSinData(SharedState.NTori, 2)) * MSK + SharedState.NanameSinData(SharedState.NTori, 1) + SharedState.SakuzuGosa) And SharedState.CadData(LCnt, 2) >= (Val(ListBox3.Items(i).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 2) <= (Val(ListBox3.Items(i).ToString) - 500000) / 10 + SharedState.SakuzuGosa Then
                                ' With no kind-2 row within tolerance of this joint's Y, columns 0
                                ' and 20 keep their earlier values. With several such rows, the
                                ' last one wins.
                                For J = 1 To SharedState.SinCount
                                    If SharedState.SinData(J, 0) = 2 And (SharedState.SinData(J, 2) >= (Val(ListBox3.Items(i).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(J, 2) <= (Val(ListBox3.Items(i).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                        SharedState.KenkokuSetugo1(i + 1, 0) = SharedState.SinData(J, 9)
                                        SharedState.KenkokuSetugo1(i + 1, 20) = SharedState.SinData(J, 18)
                                    End If
                                Next J
                                ' The X comes from the bar's start point and the Y is the joint
                                ' itself, the reverse of mode 3.
                                SharedState.KenkokuSetugo1(i + 1, 1) = SharedState.CadData(LCnt, 1)
                                ' Example: a list entry of 520000 decodes to (520000 - 500000) /
                                ' 10 = 2000, the joint Y stored in column 16.
                                SharedState.KenkokuSetugo1(i + 1, 16) = (Val(ListBox3.Items(i).ToString) - 500000) / 10
                                ' Mode 4 never touches MemoKA, MemoKB or MemoKC. Only the
                                ' start-side and end-side branches of mode 3, side 1 seed them.
                                SharedState.SumSyahen = Fix(Math.Sqrt((((SharedState.CadData(LCnt, 3) - SharedState.CadData(LCnt, 1)) ^ 2) + ((SharedState.CadData(LCnt, 4) - SharedState.CadData(LCnt, 2)) ^ 2))))
                                SkipFlg = False
                                ' The length thresholds and the DFRenkabe rule are the same as in
                                ' mode 3, so a bar gets the same skip result in either mode.
                                If SharedState.Miman900Chk = False Then '900未満も対象とする場合
                                    If SharedState.SumSyahen < 899 Then
                                        If SharedState.DFRenkabe = True Then
                                            If Val(SharedState.CadData(LCnt, 33)) = 5 Then
                                                SkipFlg = True
                                            End If
                                        Else
                                            SkipFlg = True
                                        End If
                                    End If
                                Else '900未満を除く場合
                                    If SharedState.SumSyahen < 600 - 1 Then '※ 599以下（フレア筋をとっている場合で連壁かぶり=40なら材芯000だいたい570）対象外
                                        If SharedState.DFRenkabe = True Then
                                            If Val(SharedState.CadData(LCnt, 33)) = 5 Then
                                                SkipFlg = True
                                            End If
                                        Else
                                            SkipFlg = True
                                        End If
                                    End If
                                End If
                                ' A skipped bar in mode 4 still leaves its X, its Y and column 15
                                ' in the row, as in mode 3.
                                If SkipFlg = False Then
                                    If SharedState.CadData(LCnt, 20) = 0 Then 'ソデマク含む
                                        SharedState.KenkokuSetugo1(i + 1, 2) = SharedState.CadData(LCnt, 65) '重ね
                                        ' Example: a column 13 of 40 gives a cover of 70, the same
                                        ' rule as in mode 3.
                                        SharedState.KenkokuSetugo1(i + 1, 3) = 30 + SharedState.CadData(LCnt, 13) 'かぶり
                                    End If
                                    SharedState.KenkokuSetugo1(i + 1, 28) = SharedState.CadData(LCnt, 16)
                                    'Ver0.0.9 スラブ開口対応
                                    If Val(SharedState.CadData(LCnt, 39)) = 0 Or Val(SharedState.CadData(LCnt, 39)) = SharedState.構造横階高(1) Then
                                        ' Mode 4, side 1 falls back to 構造横階高(1), like mode 3, side
                                        ' 1.
                                        SharedState.KenkokuSetugo1(i + 1, 30) = SharedState.構造横階高(1)
                                    Else
                                        SharedState.KenkokuSetugo1(i + 1, 30) = SharedState.CadData(LCnt, 39)
                                    End If
                                End If
                                ' Column 15 is written after the skip test, so it follows the last
                                ' matching bar whether or not that bar was skipped.
                                SharedState.KenkokuSetugo1(i + 1, 15) = Messages.isr()
                            ElseIf SharedState.CadData(LCnt, 0) = 4 And (SharedState.CadData(LCnt, 1) >= (SharedState.CadData(LCnt, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * MSK + SharedState.NanameSinData(SharedState.NTori, 1) - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 1) <= (SharedState.CadData(LCnt, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * MSK + SharedState.NanameSinData(SharedState.NTori, 1) + SharedState.SakuzuGosa) And (SharedState.CadData(LCnt, 3) >= (SharedState.CadData(LCnt, 4) - SharedState.NanameSinData(SharedState.NTori, 2)) * MSK + SharedState.NanameSinData(SharedState.NTori, 1) - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 3) <= (SharedState.CadData(LCnt, 4) - SharedState.NanameSinData(SharedState.NTori, 2)) * MSK + SharedState.NanameSinData(SharedState.NTori, 1) + SharedState.SakuzuGosa) And SharedState.CadData(LCnt, 4) >= (Val(ListBox3.Items(i).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 4) <= (Val(ListBox3.Items(i).ToString) - 500000) / 10 + SharedState.SakuzuGosa Then
                                ' This is the end-side branch for mode 4: both ends on the line
                                ' and the end Y at this joint. It runs only when the start Y did
                                ' not match.
                                For J = 1 To SharedState.SinCount
                                    If SharedState.SinData(J, 0) = 2 And (SharedState.SinData(J, 2) >= (Val(ListBox3.Items(i).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(J, 2) <= (Val(ListBox3.Items(i).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                        SharedState.KenkokuSetugo1(i + 1, 0) = SharedState.SinData(J, 9)
                                        SharedState.KenkokuSetugo1(i + 1, 20) = SharedState.SinData(J, 18)
                                    End If
                                Next J
                                ' The X comes from the bar's end point, which is the end at this
                                ' joint.
                                SharedState.KenkokuSetugo1(i + 1, 1) = SharedState.CadData(LCnt, 3)
                                SharedState.KenkokuSetugo1(i + 1, 16) = (Val(ListBox3.Items(i).ToString) - 500000) / 10
                                ' The length does not depend on which end matched, so the same bar
                                ' is skipped or kept alike here and in the start-side branch.
                                SharedState.SumSyahen = Fix(Math.Sqrt((((SharedState.CadData(LCnt, 3) - SharedState.CadData(LCnt, 1)) ^ 2) + ((SharedState.CadData(LCnt, 4) - SharedState.CadData(LCnt, 2)) ^ 2))))
                                SkipFlg = False
                                If SharedState.Miman900Chk = False Then '900未満も対象とする場合
                                    If SharedState.SumSyahen < 899 Then
                                        If SharedState.DFRenkabe = True Then
                                            If Val(SharedState.CadData(LCnt, 33)) = 5 Then
                                                SkipFlg = True
                                            End If
                                        Else
                                            SkipFlg = True
                                        End If
                                    End If
                                Else '900未満を除く場合
                                    If SharedState.SumSyahen < 600 - 1 Then '※ 599以下（フレア筋をとっている場合で連壁かぶり=40なら材芯000だいたい570）対象外
                                        If SharedState.DFRenkabe = True Then
                                            If Val(SharedState.CadData(LCnt, 33)) = 5 Then
                                                SkipFlg = True
                                            End If
                                        Else
                                            SkipFlg = True
                                        End If
                                    End If
                                End If
                                ' When kept, the bar fills the end-side slots 4, 5, 29 and 31 of
                                ' KenkokuSetugo1.
                                If SkipFlg = False Then
                                    If SharedState.CadData(LCnt, 20) = 0 Then 'ソデマク含む
                                        SharedState.KenkokuSetugo1(i + 1, 4) = SharedState.CadData(LCnt, 65) '重ね
                                        SharedState.KenkokuSetugo1(i + 1, 5) = 30 + SharedState.CadData(LCnt, 13) 'かぶり
                                    End If
                                    ' Column 29 takes the bar's column 16, as in the mode-3
                                    ' end-side branch.
                                    SharedState.KenkokuSetugo1(i + 1, 29) = SharedState.CadData(LCnt, 16)
                                    'Ver0.0.9 スラブ開口対応
                                    If Val(SharedState.CadData(LCnt, 39)) = 0 Or Val(SharedState.CadData(LCnt, 39)) = SharedState.構造横階高(1) Then
                                        ' Example with 構造横階高(1) = 3000 and a column 39 of 2500:
                                        ' column 31 stores 2500.
                                        SharedState.KenkokuSetugo1(i + 1, 31) = SharedState.構造横階高(1)
                                    Else
                                        SharedState.KenkokuSetugo1(i + 1, 31) = SharedState.CadData(LCnt, 39)
                                    End If
                                End If
                                SharedState.KenkokuSetugo1(i + 1, 15) = Messages.isr()
                            ElseIf (SharedState.CadData(LCnt, 0) = 4 Or SharedState.CadData(LCnt, 0) = 41) And (SharedState.CadData(LCnt, 1) >= (SharedState.CadData(LCnt, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * MSK + SharedState.NanameSinData(SharedState.NTori, 1) - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 1) <= (SharedState.CadData(LCnt, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * MSK + SharedState.NanameSinData(SharedState.NTori, 1) + SharedState.SakuzuGosa And SharedState.CadData(LCnt, 2) >= (Val(ListBox3.Items(i).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 2) <= (Val(ListBox3.Items(i).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Or (SharedState.CadData(LCnt, 3) >= (SharedState.CadData(LCnt, 4) - SharedState.NanameSinData(SharedState.NTori, 2)) * MSK + SharedState.NanameSinData(SharedState.NTori, 1) - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 3) <= (SharedState.CadData(LCnt, 4) - SharedState.NanameSinData(SharedState.NTori, 2)) * MSK + SharedState.NanameSinData(SharedState.NTori, 1) + SharedState.SakuzuGosa And SharedState.CadData(LCnt, 4) >= (Val(ListBox3.Items(i).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 4) <= (Val(ListBox3.Items(i).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                ' This is the single-end branch for mode 4. It takes a bar with a
                                ' matching end on the line at this joint that the two branches
                                ' above did not take, and it records position and core-line values
                                ' only.
                                For J = 1 To SharedState.SinCount
                                    If SharedState.SinData(J, 0) = 2 And (SharedState.SinData(J, 2) >= (Val(ListBox3.Items(i).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(J, 2) <= (Val(ListBox3.Items(i).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                        SharedState.KenkokuSetugo1(i + 1, 0) = SharedState.SinData(J, 9)
                                        SharedState.KenkokuSetugo1(i + 1, 20) = SharedState.SinData(J, 18)
                                    End If
                                Next J
                                ' The X comes from whichever end matched; the start point is
                                ' tested first and wins if both match.
                                If SharedState.CadData(LCnt, 1) >= (SharedState.CadData(LCnt, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * MSK + SharedState.NanameSinData(SharedState.NTori, 1) - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 1) <= (SharedState.CadData(LCnt, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * MSK + SharedState.NanameSinData(SharedState.NTori, 1) + SharedState.SakuzuGosa And SharedState.CadData(LCnt, 2) >= (Val(ListBox3.Items(i).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 2) <= (Val(ListBox3.Items(i).ToString) - 500000) / 10 + SharedState.SakuzuGosa Then
                                    SharedState.KenkokuSetugo1(i + 1, 1) = SharedState.CadData(LCnt, 1)
                                Else
                                    SharedState.KenkokuSetugo1(i + 1, 1) = SharedState.CadData(LCnt, 3)
                                End If
                                ' Column 16 is the decoded joint Y, the same in every mode-4
                                ' branch.
                                SharedState.KenkokuSetugo1(i + 1, 16) = (Val(ListBox3.Items(i).ToString) - 500000) / 10
                                SharedState.KenkokuSetugo1(i + 1, 15) = Messages.isr()
                            ElseIf SharedState.CadData(LCnt, 0) = 6 And (SharedState.CadData(LCnt, 1) >= (SharedState.CadData(LCnt, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * MSK + SharedState.NanameSinData(SharedState.NTori, 1) - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 1) <= (SharedState.CadData(LCnt, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * MSK + SharedState.NanameSinData(SharedState.NTori, 1) + SharedState.SakuzuGosa) And SharedState.CadData(LCnt, 2) >= (Val(ListBox3.Items(i).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 2) <= (Val(ListBox3.Items(i).ToString) - 500000) / 10 + SharedState.SakuzuGosa Then
                                ' A type-6 bar in mode 4 is matched only by its start point, with
                                ' its Y at this joint and its X on the line.
                                For J = 1 To SharedState.SinCount
                                    If SharedState.SinData(J, 0) = 2 And (SharedState.SinData(J, 2) >= (Val(ListBox3.Items(i).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(J, 2) <= (Val(ListBox3.Items(i).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                        SharedState.KenkokuSetugo1(i + 1, 0) = SharedState.SinData(J, 9)
                                        SharedState.KenkokuSetugo1(i + 1, 20) = SharedState.SinData(J, 18)
                                    End If
                                Next J
                                ' The type-6 bar's start X goes into column 1.
                                SharedState.KenkokuSetugo1(i + 1, 1) = SharedState.CadData(LCnt, 1)
                                SharedState.KenkokuSetugo1(i + 1, 16) = (Val(ListBox3.Items(i).ToString) - 500000) / 10
                                SharedState.KenkokuSetugo1(i + 1, 15) = Messages.isr()
                            End If
                        ElseIf SharedState.CadData(LCnt, 8) = 2 Then '右端
                            ' Side 2 in mode 4 mirrors side 1 but fills KenkokuSetugo2 and falls
                            ' back to 構造横階高(2).
                            If SharedState.CadData(LCnt, 0) = 4 And (SharedState.CadData(LCnt, 1) >= (SharedState.CadData(LCnt, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * MSK + SharedState.NanameSinData(SharedState.NTori, 1) - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 1) <= (SharedState.CadData(LCnt, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * MSK + SharedState.NanameSinData(SharedState.NTori, 1) + SharedState.SakuzuGosa) And (SharedState.CadData(LCnt, 3) >= (SharedState.CadData(LCnt, 4) - SharedState.NanameSinData(SharedState.NTori, 2)) * MSK + SharedState.NanameSinData(SharedState.NTori, 1) - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 3) <= (SharedState.CadData(LCnt, 4) - SharedState.NanameSinData(SharedState.NTori, 2)) * MSK + SharedState.NanameSinData(SharedState.NTori, 1) + SharedState.SakuzuGosa) And SharedState.CadData(LCnt, 2) >= (Val(ListBox3.Items(i).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 2) <= (Val(ListBox3.Items(i).ToString) - 500000) / 10 + SharedState.SakuzuGosa Then
                                ' Side 2 in mode 4 matches kind-2 SinData rows on Y, like side 1
                                ' of mode 4.
                                For J = 1 To SharedState.SinCount
                                    If SharedState.SinData(J, 0) = 2 And (SharedState.SinData(J, 2) >= (Val(ListBox3.Items(i).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(J, 2) <= (Val(ListBox3.Items(i).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                        SharedState.KenkokuSetugo2(i + 1, 0) = SharedState.SinData(J, 9)
                                        SharedState.KenkokuSetugo2(i + 1, 20) = SharedState.SinData(J, 18)
                                    End If
                                Next J
                                ' The start X of the bar fills column 1, and the decoded joint Y
                                ' fills column 16.
                                SharedState.KenkokuSetugo2(i + 1, 1) = SharedState.CadData(LCnt, 1)
                                SharedState.KenkokuSetugo2(i + 1, 16) = (Val(ListBox3.Items(i).ToString) - 500000) / 10
                                ' This is the same truncated full-length formula. Example: a bar
                                ' from (0,0) to (0,900) gives 900, kept under either threshold.
                                SharedState.SumSyahen = Fix(Math.Sqrt((((SharedState.CadData(LCnt, 3) - SharedState.CadData(LCnt, 1)) ^ 2) + ((SharedState.CadData(LCnt, 4) - SharedState.CadData(LCnt, 2)) ^ 2))))
                                SkipFlg = False
                                If SharedState.Miman900Chk = False Then '900未満も対象とする場合
                                    If SharedState.SumSyahen < 899 Then
                                        If SharedState.DFRenkabe = True Then
                                            If Val(SharedState.CadData(LCnt, 33)) = 5 Then
                                                SkipFlg = True
                                            End If
                                        Else
                                            SkipFlg = True
                                        End If
                                    End If
                                Else '900未満を除く場合
                                    If SharedState.SumSyahen < 600 - 1 Then '※ 599以下（フレア筋をとっている場合で連壁かぶり=40なら材芯000だいたい570）対象外
                                        If SharedState.DFRenkabe = True Then
                                            If Val(SharedState.CadData(LCnt, 33)) = 5 Then
                                                SkipFlg = True
                                            End If
                                        Else
                                            SkipFlg = True
                                        End If
                                    End If
                                End If
                                ' Only a kept bar fills the start-side slots of KenkokuSetugo2: 2,
                                ' 3, 28 and 30.
                                If SkipFlg = False Then
                                    If SharedState.CadData(LCnt, 20) = 0 Then 'ソデマク含む
                                        SharedState.KenkokuSetugo2(i + 1, 2) = SharedState.CadData(LCnt, 65) '重ね
                                        SharedState.KenkokuSetugo2(i + 1, 3) = 30 + SharedState.CadData(LCnt, 13) 'かぶり
                                    End If
                                    SharedState.KenkokuSetugo2(i + 1, 28) = SharedState.CadData(LCnt, 16)
                                    'Ver0.0.9 スラブ開口対応
                                    If Val(SharedState.CadData(LCnt, 39)) = 0 Or Val(SharedState.CadData(LCnt, 39)) = SharedState.構造横階高(2) Then
                                        ' Side 2 in mode 4 falls back to 構造横階高(2).
                                        SharedState.KenkokuSetugo2(i + 1, 30) = SharedState.構造横階高(2)
                                    Else
                                        SharedState.KenkokuSetugo2(i + 1, 30) = SharedState.CadData(LCnt, 39)
                                    End If
                                End If
                                SharedState.KenkokuSetugo2(i + 1, 15) = Messages.isr()
                            ElseIf SharedState.CadData(LCnt, 0) = 4 And (SharedState.CadData(LCnt, 1) >= (SharedState.CadData(LCnt, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * MSK + SharedState.NanameSinData(SharedState.NTori, 1) - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 1) <= (SharedState.CadData(LCnt, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * MSK + SharedState.NanameSinData(SharedState.NTori, 1) + SharedState.SakuzuGosa) And (SharedState.CadData(LCnt, 3) >= (SharedState.CadData(LCnt, 4) - SharedState.NanameSinData(SharedState.NTori, 2)) * MSK + SharedState.NanameSinData(SharedState.NTori, 1) - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 3) <= (SharedState.CadData(LCnt, 4) - SharedState.NanameSinData(SharedState.NTori, 2)) * MSK + SharedState.NanameSinData(SharedState.NTori, 1) + SharedState.SakuzuGosa) And SharedState.CadData(LCnt, 4) >= (Val(ListBox3.Items(i).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 4) <= (Val(ListBox3.Items(i).ToString) - 500000) / 10 + SharedState.SakuzuGosa Then
                                ' This is the end-side branch for side 2 in mode 4. It runs only
                                ' when the start Y did not match this joint.
                                For J = 1 To SharedState.SinCount
                                    If SharedState.SinData(J, 0) = 2 And (SharedState.SinData(J, 2) >= (Val(ListBox3.Items(i).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(J, 2) <= (Val(ListBox3.Items(i).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                        SharedState.KenkokuSetugo2(i + 1, 0) = SharedState.SinData(J, 9)
                                        SharedState.KenkokuSetugo2(i + 1, 20) = SharedState.SinData(J, 18)
                                    End If
                                Next J
                                ' The bar's end X fills column 1, since the end is the point at
                                ' this joint.
                                SharedState.KenkokuSetugo2(i + 1, 1) = SharedState.CadData(LCnt, 3)
                                SharedState.KenkokuSetugo2(i + 1, 16) = (Val(ListBox3.Items(i).ToString) - 500000) / 10
                                SharedState.SumSyahen = Fix(Math.Sqrt((((SharedState.CadData(LCnt, 3) - SharedState.CadData(LCnt, 1)) ^ 2) + ((SharedState.CadData(LCnt, 4) - SharedState.CadData(LCnt, 2)) ^ 2))))
                                SkipFlg = False
                                If SharedState.Miman900Chk = False Then '900未満も対象とする場合
                                    If SharedState.SumSyahen < 899 Then
                                        If SharedState.DFRenkabe = True Then
                                            If Val(SharedState.CadData(LCnt, 33)) = 5 Then
                                                SkipFlg = True
                                            End If
                                        Else
                                            SkipFlg = True
                                        End If
                                    End If
                                Else '900未満を除く場合
                                    If SharedState.SumSyahen < 600 - 1 Then '※ 599以下（フレア筋をとっている場合で連壁かぶり=40なら材芯000だいたい570）対象外
                                        If SharedState.DFRenkabe = True Then
                                            If Val(SharedState.CadData(LCnt, 33)) = 5 Then
                                                SkipFlg = True
                                            End If
                                        Else
                                            SkipFlg = True
                                        End If
                                    End If
                                End If
                                ' When kept, the bar fills the end-side slots 4, 5, 29 and 31 of
                                ' KenkokuSetugo2. When skipped, they keep earlier values.
                                If SkipFlg = False Then
                                    If SharedState.CadData(LCnt, 20) = 0 Then 'ソデマク含む
                                        SharedState.KenkokuSetugo2(i + 1, 4) = SharedState.CadData(LCnt, 65) '重ね
                                        SharedState.KenkokuSetugo2(i + 1, 5) = 30 + SharedState.CadData(LCnt, 13) 'かぶり
                                    End If
                                    SharedState.KenkokuSetugo2(i + 1, 29) = SharedState.CadData(LCnt, 16)
                                    'Ver0.0.9 スラブ開口対応
                                    If Val(SharedState.CadData(LCnt, 39)) = 0 Or Val(SharedState.CadData(LCnt, 39)) = SharedState.構造横階高(2) Then
                                        ' Example with 構造横階高(2) = 3200: a column 39 of 0 stores
                                        ' 3200 in column 31.
                                        SharedState.KenkokuSetugo2(i + 1, 31) = SharedState.構造横階高(2)
                                    Else
                                        SharedState.KenkokuSetugo2(i + 1, 31) = SharedState.CadData(LCnt, 39)
                                    End If
                                End If
                                SharedState.KenkokuSetugo2(i + 1, 15) = Messages.isr()
                            ElseIf (SharedState.CadData(LCnt, 0) = 4 Or SharedState.CadData(LCnt, 0) = 41) And (SharedState.CadData(LCnt, 1) >= (SharedState.CadData(LCnt, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * MSK + SharedState.NanameSinData(SharedState.NTori, 1) - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 1) <= (SharedState.CadData(LCnt, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * MSK + SharedState.NanameSinData(SharedState.NTori, 1) + SharedState.SakuzuGosa And SharedState.CadData(LCnt, 2) >= (Val(ListBox3.Items(i).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 2) <= (Val(ListBox3.Items(i).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Or (SharedState.CadData(LCnt, 3) >= (SharedState.CadData(LCnt, 4) - SharedState.NanameSinData(SharedState.NTori, 2)) * MSK + SharedState.NanameSinData(SharedState.NTori, 1) - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 3) <= (SharedState.CadData(LCnt, 4) - SharedState.NanameSinData(SharedState.NTori, 2)) * MSK + SharedState.NanameSinData(SharedState.NTori, 1) + SharedState.SakuzuGosa And SharedState.CadData(LCnt, 4) >= (Val(ListBox3.Items(i).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 4) <= (Val(ListBox3.Items(i).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                ' This is the single-end branch for side 2 in mode 4. Only
                                ' position, core-line values and column 15 are written.
                                For J = 1 To SharedState.SinCount
                                    If SharedState.SinData(J, 0) = 2 And (SharedState.SinData(J, 2) >= (Val(ListBox3.Items(i).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(J, 2) <= (Val(ListBox3.Items(i).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                        SharedState.KenkokuSetugo2(i + 1, 0) = SharedState.SinData(J, 9)
                                        SharedState.KenkokuSetugo2(i + 1, 20) = SharedState.SinData(J, 18)
                                    End If
                                Next J
                                ' As on side 1, the start point is tested first, so its X is used
                                ' when both ends would match.
                                If SharedState.CadData(LCnt, 1) >= (SharedState.CadData(LCnt, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * MSK + SharedState.NanameSinData(SharedState.NTori, 1) - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 1) <= (SharedState.CadData(LCnt, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * MSK + SharedState.NanameSinData(SharedState.NTori, 1) + SharedState.SakuzuGosa And SharedState.CadData(LCnt, 2) >= (Val(ListBox3.Items(i).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 2) <= (Val(ListBox3.Items(i).ToString) - 500000) / 10 + SharedState.SakuzuGosa Then
                                    SharedState.KenkokuSetugo2(i + 1, 1) = SharedState.CadData(LCnt, 1)
                                Else
                                    SharedState.KenkokuSetugo2(i + 1, 1) = SharedState.CadData(LCnt, 3)
                                End If
                                ' The decoded joint Y goes into column 16 whichever end matched.
                                SharedState.KenkokuSetugo2(i + 1, 16) = (Val(ListBox3.Items(i).ToString) - 500000) / 10
                                SharedState.KenkokuSetugo2(i + 1, 15) = Messages.isr()
                            ElseIf SharedState.CadData(LCnt, 0) = 6 And (SharedState.CadData(LCnt, 1) >= (SharedState.CadData(LCnt, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * MSK + SharedState.NanameSinData(SharedState.NTori, 1) - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 1) <= (SharedState.CadData(LCnt, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * MSK + SharedState.NanameSinData(SharedState.NTori, 1) + SharedState.SakuzuGosa) And SharedState.CadData(LCnt, 2) >= (Val(ListBox3.Items(i).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(LCnt, 2) <= (Val(ListBox3.Items(i).ToString) - 500000) / 10 + SharedState.SakuzuGosa Then
                                ' A type-6 bar on side 2 in mode 4 is matched by its start point
                                ' alone.
                                For J = 1 To SharedState.SinCount
                                    If SharedState.SinData(J, 0) = 2 And (SharedState.SinData(J, 2) >= (Val(ListBox3.Items(i).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(J, 2) <= (Val(ListBox3.Items(i).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                        SharedState.KenkokuSetugo2(i + 1, 0) = SharedState.SinData(J, 9)
                                        SharedState.KenkokuSetugo2(i + 1, 20) = SharedState.SinData(J, 18)
                                    End If
                                Next J
                                ' Column 1 takes the type-6 bar's start X, and column 16 below
                                ' takes the joint Y.
                                SharedState.KenkokuSetugo2(i + 1, 1) = SharedState.CadData(LCnt, 1)
                                SharedState.KenkokuSetugo2(i + 1, 16) = (Val(ListBox3.Items(i).ToString) - 500000) / 10
                                ' This is the last write for a type-6 match. Lap, cover and story
                                ' height columns are left as they were.
                                SharedState.KenkokuSetugo2(i + 1, 15) = Messages.isr()
                            End If
                        End If
                    End If
                Next LCnt
            Next i
        End If
    End Sub

End Class
End Namespace
