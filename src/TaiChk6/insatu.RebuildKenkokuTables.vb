Imports StructuralCalc
Namespace TaiChk6
Partial Public Class insatu
    Inherits Form

    ''' <summary>
    ''' Rebuilds the joint tables for the diagonal axis in NanameSinData row NTori. The first pass
    ''' collects joint coordinates on the axis into listBox3 and records the extent of the matching
    ''' lines for each column-8 value. The second pass scans all lines again for each joint. It
    ''' fills row zz + 1 of KenkokuSetugo1 from lines whose column 8 is 1, and of KenkokuSetugo2
    ''' from lines whose column 8 is 2. Only axis modes 3 and 4 are handled. Any other mode leaves
    ''' the list empty, KenkokuSetugoCount at 0, and every table at the zeros written by the reset.
    ''' </summary>
    Private Sub RebuildKenkokuTables()
        Dim ss As Integer
        Dim ll As Integer
        ' Extents are zeroed first so that an axis that meets no line reports 0 to 0 rather than
        ' the range of the previous axis.
        For ll = 0 To 1
            ' Only indices 0 and 1 of each extent array are used by this method. Mode 3 later
            ' fills only the X pairs and mode 4 only the Y pairs, so after any call the pairs for
            ' the other direction stay at 0 from this reset.
            SharedState.XWidth1(ll) = 0
            SharedState.YWidth1(ll) = 0
            SharedState.XWidth2(ll) = 0
            SharedState.YWidth2(ll) = 0
        Next ll
        ' Both tables are cleared on every call because the second pass writes only the columns a
        ' matching line supplies. Without the reset, values from an earlier axis would survive in
        ' any row or column not overwritten this time. Mode-3 rows also depend on this reset to
        ' keep column 18 at 0.
        For ss = 0 To 53
            For ll = 0 To 35
                ' The reset covers rows 0 to 53 and columns 0 to 35. The highest column the second
                ' pass writes is 31, so columns 32 to 35 always leave this method as zeros, along
                ' with every column that no matching line supplies.
                SharedState.KenkokuSetugo1(ss, ll) = 0
                SharedState.KenkokuSetugo2(ss, ll) = 0
            Next ll
        Next ss
        ' Both flags are only cleared in this method and never set back to True here.
        SharedState.KenkokuTakaChk1 = False
        SharedState.KenkokuTakaChk2 = False
        ' listBox3 is the working list of joints. Its items after this call map one-to-one onto
        ' rows 1 and up of both tables.
        listBox3.Items.Clear()
        ' gg holds the slope for whichever axis mode is active. Each pass recomputes it from the
        ' same NanameSinData row rather than carrying the first-pass value over. It is a Single,
        ' so the expected coordinate in every tolerance test is built with that precision.
        Dim gg As Single
        ' dd has two roles. In the first pass it walks listBox3 entries during the duplicate
        ' check. In the second pass it walks SinData rows 1 to SinCount when filling columns 0 and
        ' 20.
        Dim dd As Integer
        Dim zz As Integer
        ' kn walks CadData rows 1 to LineCount in the first pass. Both passes start at row 1, so
        ' CadData row 0 is never examined, and a LineCount of 0 leaves the joint list empty and
        ' every table row at zero.
        Dim kn As Integer
        ' Both seeding flags start at 0 on every call, so seeding begins afresh for each axis. A
        ' flag becomes 1 once its pair is seeded and stays 1 for the rest of the call. Fflgx1
        ' belongs to column-8 = 1 points and Fflgx2 to column-8 = 2 points.
        Dim Fflgx1 As Object = 0
        Dim Fflgx2 As Object = 0
        ' Column 0 of the selected NanameSinData row picks the mode. Both passes branch on it, and
        ' each recomputes gg with the same formula for that mode.
        If SharedState.NanameSinData(SharedState.NTori, 0) = 3 Then
            ' Mode 3 keys joints by x. gg is the axis slope dy/dx, taking (x1, y1) from
            ' NanameSinData columns 1 and 2 and (x2, y2) from columns 3 and 4. A point (x, y)
            ' counts as on the axis when y is within ±SakuzuGosa of (x − x1) × gg + y1. For
            ' example, the axis (0, 0) to (3640, 1820) gives gg = 0.5, so a point at x = 910 must
            ' have y within 455 ± SakuzuGosa. The x range test that follows expects column 1 ≤
            ' column 3.
            gg = (SharedState.NanameSinData(SharedState.NTori, 4) - SharedState.NanameSinData(SharedState.NTori, 2)) / (SharedState.NanameSinData(SharedState.NTori, 3) - SharedState.NanameSinData(SharedState.NTori, 1))
            ' The start-point test and the end-point test below are two separate If blocks, not an
            ' If/ElseIf pair. A type-4 or type-41 line whose two ends lie on the axis at clearly
            ' different x values can therefore add two joints in one iteration, one for each end.
            For kn = 1 To SharedState.LineCount
                ' A line qualifies through its start point (CadData columns 1 and 2) when three
                ' things hold: its type is 4, 41 or 6; the start x lies in the axis x range
                ' widened by SakuzuGosa on both sides; and the start y is within SakuzuGosa of the
                ' axis. The tolerance is an offset measured along y, not at right angles to the
                ' axis, so the accepted band is narrower at right angles when the axis is steep.
                If ((SharedState.CadData(kn, 0) = 4 Or SharedState.CadData(kn, 0) = 41 Or SharedState.CadData(kn, 0) = 6) And (SharedState.CadData(kn, 1) >= SharedState.NanameSinData(SharedState.NTori, 1) - SharedState.SakuzuGosa And SharedState.CadData(kn, 1) <= SharedState.NanameSinData(SharedState.NTori, 3) + SharedState.SakuzuGosa)) AndAlso (SharedState.CadData(kn, 2) >= ((SharedState.CadData(kn, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * gg + SharedState.NanameSinData(SharedState.NTori, 2)) - (SharedState.SakuzuGosa) And SharedState.CadData(kn, 2) <= ((SharedState.CadData(kn, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * gg + SharedState.NanameSinData(SharedState.NTori, 2)) + (SharedState.SakuzuGosa)) Then
                    ' zz serves here as a found flag and later as the joint index in the second
                    ' pass; each use sets it before reading it.
                    zz = 0
                    ' The scan always runs over the whole list with no early exit, and it only
                    ' ever sets zz to 1, so one match and several matches give the same result.
                    ' Items are decoded back to drawing units before the comparison, so the window
                    ' is ±SakuzuGosa in the same units as CadData. Each candidate point costs a
                    ' full scan of the list built so far.
                    For dd = 0 To listBox3.Items.Count() - 1
                        ' A coordinate joins the list only when no existing entry lies within
                        ' ±SakuzuGosa of it, so endpoints that differ by drafting error become one
                        ' joint. The first coordinate seen is the one kept. With SakuzuGosa = 5,
                        ' seeing 1820 and then 1823 keeps only 1820, so the stored joint values
                        ' depend on the order of lines in CadData.
                        If ((Val(listBox3.Items(dd).ToString) - 500000) / 10 >= (SharedState.CadData(kn, 1) - SharedState.SakuzuGosa) And (Val(listBox3.Items(dd).ToString) - 500000) / 10 <= (SharedState.CadData(kn, 1) + SharedState.SakuzuGosa)) Then
                            zz = 1
                        End If
                    Next dd
                    ' When no entry matched, the point's own coordinate becomes a new joint. When
                    ' one did match, nothing is added, but the point still goes on to update the
                    ' extents below with its own coordinate, not the value already stored for the
                    ' joint.
                    If zz = 0 Then
                        ' Each joint is stored as coordinate × 10 + 500000 and read back
                        ' everywhere as (Val(item) − 500000) / 10. For example, x = 1820 is stored
                        ' as 518200 and decodes to 1820, and x = −350 is stored as 496500. Items
                        ' stay positive for any coordinate above −50000. Every reader in this
                        ' method depends on this exact pair of constants, so encoding and decoding
                        ' must change together.
                        listBox3.Items.Add((SharedState.CadData(kn, 1) * 10) + 500000)
                    End If
                    ' Column 8 chooses which extent pair is updated: 1 feeds XWidth1 and 2 feeds
                    ' XWidth2. Any other value still adds a joint but touches neither pair. Index
                    ' 0 holds the smallest and index 1 the largest key coordinate seen.
                    If SharedState.CadData(kn, 8) = 1 Then
                        ' The first qualifying point seeds both minimum and maximum. Without this
                        ' flag, the zeros left by the reset would act as a bound, and the minimum
                        ' would stay 0 whenever all coordinates are positive. If no point
                        ' qualifies, the pair stays 0 and 0. Mode 4 reuses the same two flags for
                        ' the Y arrays, which is possible because only one mode runs per call.
                        If Fflgx1 = 0 Then
                            ' Seeding writes the same start x to both ends of the pair. A single
                            ' qualifying point therefore gives a zero-width extent, for example
                            ' 1820 to 1820.
                            SharedState.XWidth1(0) = SharedState.CadData(kn, 1)
                            SharedState.XWidth1(1) = SharedState.CadData(kn, 1)
                            Fflgx1 = 1
                        Else
                            ' Example: column-8 = 1 start points at x = 1820, 910 and 3640, in
                            ' that order, give 1820 to 1820 after seeding, 910 to 1820 after the
                            ' second point, and 910 to 3640 after the third. Both comparisons are
                            ' strict, so a value equal to a bound leaves it unchanged.
                            If SharedState.XWidth1(0) > SharedState.CadData(kn, 1) Then
                                SharedState.XWidth1(0) = SharedState.CadData(kn, 1)
                            End If
                            If SharedState.XWidth1(1) < SharedState.CadData(kn, 1) Then
                                SharedState.XWidth1(1) = SharedState.CadData(kn, 1)
                            End If
                        End If
                    ElseIf SharedState.CadData(kn, 8) = 2 Then
                        ' Column-8 = 2 points go through the same seed-then-widen steps using
                        ' Fflgx2, so the two pairs are seeded independently. A point of one kind
                        ' never seeds or widens the other pair. If only one column-8 = 2 point
                        ' qualifies, at x = 2730, XWidth2 ends as 2730 to 2730 whatever XWidth1
                        ' holds.
                        If Fflgx2 = 0 Then
                            SharedState.XWidth2(0) = SharedState.CadData(kn, 1)
                            SharedState.XWidth2(1) = SharedState.CadData(kn, 1)
                            Fflgx2 = 1
                        Else
                            If SharedState.XWidth2(0) > SharedState.CadData(kn, 1) Then
                                SharedState.XWidth2(0) = SharedState.CadData(kn, 1)
                            End If
                            If SharedState.XWidth2(1) < SharedState.CadData(kn, 1) Then
                                SharedState.XWidth2(1) = SharedState.CadData(kn, 1)
                            End If
                        End If
                    End If
                End If
                ' The end point (columns 3 and 4) is tested separately and only for types 4 and
                ' 41. A type-6 line therefore adds just its start point to the joint list and the
                ' extents. A line with both ends on the axis is processed twice, once for each
                ' end.
                If ((SharedState.CadData(kn, 0) = 4 Or SharedState.CadData(kn, 0) = 41) And (SharedState.CadData(kn, 3) >= SharedState.NanameSinData(SharedState.NTori, 1) - SharedState.SakuzuGosa And SharedState.CadData(kn, 3) <= SharedState.NanameSinData(SharedState.NTori, 3) + SharedState.SakuzuGosa)) AndAlso (SharedState.CadData(kn, 4) >= ((SharedState.CadData(kn, 3) - SharedState.NanameSinData(SharedState.NTori, 1)) * gg + SharedState.NanameSinData(SharedState.NTori, 2)) - (SharedState.SakuzuGosa) And SharedState.CadData(kn, 4) <= ((SharedState.CadData(kn, 3) - SharedState.NanameSinData(SharedState.NTori, 1)) * gg + SharedState.NanameSinData(SharedState.NTori, 2)) + (SharedState.SakuzuGosa)) Then
                    ' The end point goes through the same duplicate check as the start point. The
                    ' start of this same line may have been added just before, so an end whose x
                    ' lies within ±SakuzuGosa of that start merges into the same joint instead of
                    ' creating a new one.
                    zz = 0
                    For dd = 0 To listBox3.Items.Count() - 1
                        If ((Val(listBox3.Items(dd).ToString) - 500000) / 10 >= (SharedState.CadData(kn, 3) - SharedState.SakuzuGosa) And (Val(listBox3.Items(dd).ToString) - 500000) / 10 <= (SharedState.CadData(kn, 3) + SharedState.SakuzuGosa)) Then
                            zz = 1
                        End If
                    Next dd
                    If zz = 0 Then
                        ' The end x from CadData column 3 uses the same ×10 + 500000 form. For
                        ' example, an end at x = 2730 is stored as 527300 and decodes back to
                        ' 2730.
                        listBox3.Items.Add((SharedState.CadData(kn, 3) * 10) + 500000)
                    End If
                    If SharedState.CadData(kn, 8) = 1 Then
                        If Fflgx1 = 0 Then
                            ' An end point seeds the pair when no earlier point of its kind has
                            ' qualified. Take a column-8 = 1 line from (0, 0) to (3640, 1820)
                            ' lying on the 0.5-slope axis and met before any other such point. Its
                            ' start seeds XWidth1 at 0 to 0, and its end then raises index 1,
                            ' giving 0 to 3640.
                            SharedState.XWidth1(0) = SharedState.CadData(kn, 3)
                            SharedState.XWidth1(1) = SharedState.CadData(kn, 3)
                            Fflgx1 = 1
                        Else
                            If SharedState.XWidth1(0) > SharedState.CadData(kn, 3) Then
                                SharedState.XWidth1(0) = SharedState.CadData(kn, 3)
                            End If
                            If SharedState.XWidth1(1) < SharedState.CadData(kn, 3) Then
                                SharedState.XWidth1(1) = SharedState.CadData(kn, 3)
                            End If
                        End If
                    ElseIf SharedState.CadData(kn, 8) = 2 Then
                        If Fflgx2 = 0 Then
                            SharedState.XWidth2(0) = SharedState.CadData(kn, 3)
                            SharedState.XWidth2(1) = SharedState.CadData(kn, 3)
                            Fflgx2 = 1
                        Else
                            If SharedState.XWidth2(0) > SharedState.CadData(kn, 3) Then
                                SharedState.XWidth2(0) = SharedState.CadData(kn, 3)
                            End If
                            If SharedState.XWidth2(1) < SharedState.CadData(kn, 3) Then
                                SharedState.XWidth2(1) = SharedState.CadData(kn, 3)
                            End If
                        End If
                    End If
                End If
            Next kn

        ElseIf SharedState.NanameSinData(SharedState.NTori, 0) = 4 Then
            ' Mode 4 is the same test with x and y swapped. gg is dx/dy, the expected x is (y −
            ' y1) × gg + x1, and joints are keyed by y. The range test expects NanameSinData
            ' column 2 ≤ column 4. Extents go to YWidth1 and YWidth2 instead of the X arrays.
            gg = (SharedState.NanameSinData(SharedState.NTori, 3) - SharedState.NanameSinData(SharedState.NTori, 1)) / (SharedState.NanameSinData(SharedState.NTori, 4) - SharedState.NanameSinData(SharedState.NTori, 2))
            ' Mode 4 walks CadData in the same order as mode 3. Here too, the first y seen in a
            ' cluster of nearby points is the value stored as the joint, so reordering CadData can
            ' shift stored joint values by up to SakuzuGosa.
            For kn = 1 To SharedState.LineCount
                ' Worked example for mode 4: an axis from (0, 0) to (910, 1820) gives gg = 910 /
                ' 1820 = 0.5. A start point at y = 910 then qualifies when its x is within 455 ±
                ' SakuzuGosa and its y lies between −SakuzuGosa and 1820 + SakuzuGosa.
                If ((SharedState.CadData(kn, 0) = 4 Or SharedState.CadData(kn, 0) = 41 Or SharedState.CadData(kn, 0) = 6) And (SharedState.CadData(kn, 2) >= SharedState.NanameSinData(SharedState.NTori, 2) - SharedState.SakuzuGosa And SharedState.CadData(kn, 2) <= SharedState.NanameSinData(SharedState.NTori, 4) + SharedState.SakuzuGosa)) AndAlso (SharedState.CadData(kn, 1) >= ((SharedState.CadData(kn, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * gg + SharedState.NanameSinData(SharedState.NTori, 1)) - (SharedState.SakuzuGosa) And SharedState.CadData(kn, 1) <= ((SharedState.CadData(kn, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * gg + SharedState.NanameSinData(SharedState.NTori, 1)) + (SharedState.SakuzuGosa)) Then
                    zz = 0
                    For dd = 0 To listBox3.Items.Count() - 1
                        ' The duplicate check now compares y values, CadData column 2, because
                        ' joints are keyed by y in this mode. x plays no part in merging: two
                        ' qualifying points whose y values are within ±SakuzuGosa become one joint
                        ' whatever their x.
                        If ((Val(listBox3.Items(dd).ToString) - 500000) / 10 >= (SharedState.CadData(kn, 2) - SharedState.SakuzuGosa) And (Val(listBox3.Items(dd).ToString) - 500000) / 10 <= (SharedState.CadData(kn, 2) + SharedState.SakuzuGosa)) Then
                            zz = 1
                        End If
                    Next dd
                    If zz = 0 Then
                        ' The stored key is the y value, in the same encoding used for x in mode
                        ' 3. With y = 1820 the item is 518200, exactly what x = 1820 gives in mode
                        ' 3. An item does not show which coordinate it holds, so every reader must
                        ' branch on the mode.
                        listBox3.Items.Add((SharedState.CadData(kn, 2) * 10) + 500000)
                    End If
                    ' YWidth1 collects the lowest and highest start y among column-8 = 1 points,
                    ' seeded through Fflgx1 just as the X pair is in mode 3.
                    If SharedState.CadData(kn, 8) = 1 Then
                        If Fflgx1 = 0 Then
                            SharedState.YWidth1(0) = SharedState.CadData(kn, 2)
                            SharedState.YWidth1(1) = SharedState.CadData(kn, 2)
                            Fflgx1 = 1
                        Else
                            ' For start y values 1820, 0 and 910, in that order, YWidth1 becomes
                            ' 1820 to 1820, then 0 to 1820, and stays there for 910.
                            If SharedState.YWidth1(0) > SharedState.CadData(kn, 2) Then
                                SharedState.YWidth1(0) = SharedState.CadData(kn, 2)
                            End If
                            If SharedState.YWidth1(1) < SharedState.CadData(kn, 2) Then
                                SharedState.YWidth1(1) = SharedState.CadData(kn, 2)
                            End If
                        End If
                    ElseIf SharedState.CadData(kn, 8) = 2 Then
                        If Fflgx2 = 0 Then
                            SharedState.YWidth2(0) = SharedState.CadData(kn, 2)
                            SharedState.YWidth2(1) = SharedState.CadData(kn, 2)
                            Fflgx2 = 1
                        Else
                            If SharedState.YWidth2(0) > SharedState.CadData(kn, 2) Then
                                SharedState.YWidth2(0) = SharedState.CadData(kn, 2)
                            End If
                            If SharedState.YWidth2(1) < SharedState.CadData(kn, 2) Then
                                SharedState.YWidth2(1) = SharedState.CadData(kn, 2)
                            End If
                        End If
                    End If
                End If
                ' As in mode 3, the end point is tested only for types 4 and 41. Here it is keyed
                ' by its y in column 4, and its x in column 3 must lie within ±SakuzuGosa of (y −
                ' y1) × gg + x1.
                If ((SharedState.CadData(kn, 0) = 4 Or SharedState.CadData(kn, 0) = 41) And (SharedState.CadData(kn, 4) >= SharedState.NanameSinData(SharedState.NTori, 2) - SharedState.SakuzuGosa And SharedState.CadData(kn, 4) <= SharedState.NanameSinData(SharedState.NTori, 4) + SharedState.SakuzuGosa)) AndAlso (SharedState.CadData(kn, 3) >= ((SharedState.CadData(kn, 4) - SharedState.NanameSinData(SharedState.NTori, 2)) * gg + SharedState.NanameSinData(SharedState.NTori, 1)) - (SharedState.SakuzuGosa) And SharedState.CadData(kn, 3) <= ((SharedState.CadData(kn, 4) - SharedState.NanameSinData(SharedState.NTori, 2)) * gg + SharedState.NanameSinData(SharedState.NTori, 1)) + (SharedState.SakuzuGosa)) Then
                    zz = 0
                    For dd = 0 To listBox3.Items.Count() - 1
                        If ((Val(listBox3.Items(dd).ToString) - 500000) / 10 >= (SharedState.CadData(kn, 4) - SharedState.SakuzuGosa) And (Val(listBox3.Items(dd).ToString) - 500000) / 10 <= (SharedState.CadData(kn, 4) + SharedState.SakuzuGosa)) Then
                            zz = 1
                        End If
                    Next dd
                    If zz = 0 Then
                        ' The end y uses the same encoding. With y = −350 the item is 496500, the
                        ' same value an x of −350 produces in mode 3.
                        listBox3.Items.Add((SharedState.CadData(kn, 4) * 10) + 500000)
                    End If
                    ' End-point y values widen YWidth1 or YWidth2 under the same flags, so one
                    ' line with both ends on the axis can set both bounds by itself. With column 8
                    ' = 1 and ends at y = 0 and y = 1820, and no other such point, YWidth1 ends as
                    ' 0 to 1820.
                    If SharedState.CadData(kn, 8) = 1 Then
                        If Fflgx1 = 0 Then
                            SharedState.YWidth1(0) = SharedState.CadData(kn, 4)
                            SharedState.YWidth1(1) = SharedState.CadData(kn, 4)
                            Fflgx1 = 1
                        Else
                            If SharedState.YWidth1(0) > SharedState.CadData(kn, 4) Then
                                SharedState.YWidth1(0) = SharedState.CadData(kn, 4)
                            End If
                            If SharedState.YWidth1(1) < SharedState.CadData(kn, 4) Then
                                SharedState.YWidth1(1) = SharedState.CadData(kn, 4)
                            End If
                        End If
                    ElseIf SharedState.CadData(kn, 8) = 2 Then
                        If Fflgx2 = 0 Then
                            SharedState.YWidth2(0) = SharedState.CadData(kn, 4)
                            SharedState.YWidth2(1) = SharedState.CadData(kn, 4)
                            Fflgx2 = 1
                        Else
                            If SharedState.YWidth2(0) > SharedState.CadData(kn, 4) Then
                                SharedState.YWidth2(0) = SharedState.CadData(kn, 4)
                            End If
                            If SharedState.YWidth2(1) < SharedState.CadData(kn, 4) Then
                                SharedState.YWidth2(1) = SharedState.CadData(kn, 4)
                            End If
                        End If
                    End If
                End If
            Next kn
        End If

        ' The joint count is taken before the second pass, and the second pass fills one row per
        ' list entry. List index zz maps to row zz + 1, so row 0 is never written here. The reset
        ' clears rows 0 to 53, so rows 1 to 53 are the rows this method treats as in use.
        SharedState.KenkokuSetugoCount = listBox3.Items.Count()

        If SharedState.NanameSinData(SharedState.NTori, 0) = 3 Then
            ' Recomputing gg gives exactly the slope the first pass used, because this method
            ' never writes NanameSinData. The on-axis tests below therefore accept the same points
            ' that were accepted while building the joint list.
            gg = (SharedState.NanameSinData(SharedState.NTori, 4) - SharedState.NanameSinData(SharedState.NTori, 2)) / (SharedState.NanameSinData(SharedState.NTori, 3) - SharedState.NanameSinData(SharedState.NTori, 1))
            ' For every joint, every line is examined again, and later matches overwrite earlier
            ' ones column by column. When several lines meet at one joint, the last one in CadData
            ' order supplies each column it writes. A joint gets data only in the table whose
            ' column-8 value matches a line meeting it; the same row in the other table keeps the
            ' zeros from the reset.
            For zz = 0 To listBox3.Items.Count() - 1
                ' The inner loop runs over every line for each joint, so this pass does joint
                ' count × LineCount iterations, each with several tolerance tests. Unlike the
                ' first pass, no branch here requires the line's x to lie within the axis x range.
                ' Only the distance from the axis and from the decoded joint are checked.
                For ll = 1 To SharedState.LineCount
                    ' Lines of other types are skipped before any branch test, so this pass uses
                    ' the same type filter that built the joint list.
                    If SharedState.CadData(ll, 0) = 4 Or SharedState.CadData(ll, 0) = 41 Or SharedState.CadData(ll, 0) = 6 Then
                        ' Column 8 routes a line to one table. A line with any other column-8
                        ' value is examined but writes nothing here, even though it may have added
                        ' a joint in the first pass. Unless a column-8 = 1 or 2 line also meets
                        ' that joint, its row stays all zeros in both tables.
                        If SharedState.CadData(ll, 8) = 1 Then
                            ' This branch handles a type-4 line lying wholly on the axis (both
                            ' ends within tolerance) whose start x is at the joint. It fills the
                            ' start-side columns 2, 3, 28 and 30. The branch order matters: such a
                            ' line never reaches the one-end branch further down.
                            If (SharedState.CadData(ll, 0) = 4 And SharedState.CadData(ll, 2) >= ((SharedState.CadData(ll, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * gg + SharedState.NanameSinData(SharedState.NTori, 2)) - (SharedState.SakuzuGosa) And SharedState.CadData(ll, 2) <= ((SharedState.CadData(ll, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * gg + SharedState.NanameSinData(SharedState.NTori, 2)) + SharedState.SakuzuGosa) And (SharedState.CadData(ll, 4) >= ((SharedState.CadData(ll, 3) - SharedState.NanameSinData(SharedState.NTori, 1)) * gg + SharedState.NanameSinData(SharedState.NTori, 2)) - (SharedState.SakuzuGosa) And (SharedState.CadData(ll, 4) <= ((SharedState.CadData(ll, 3) - SharedState.NanameSinData(SharedState.NTori, 1)) * gg + SharedState.NanameSinData(SharedState.NTori, 2)) + SharedState.SakuzuGosa) And (SharedState.CadData(ll, 1) >= (Val(listBox3.Items(zz).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(ll, 1) <= (Val(listBox3.Items(zz).ToString) - 500000) / 10 + SharedState.SakuzuGosa)) Then
                                ' SinData rows with column 0 = 1 whose column 1 is within
                                ' ±SakuzuGosa of the joint supply columns 0 and 20. If several
                                ' rows match, the last one wins. If none match, the two columns
                                ' keep whatever an earlier line wrote, or zero.
                                For dd = 1 To SharedState.SinCount
                                    ' Both bounds are inclusive. With a joint at 1820 and
                                    ' SakuzuGosa = 5, a SinData row with column 0 = 1 and column 1
                                    ' of 1815, 1820 or 1825 qualifies, while 1826 does not.
                                    If (SharedState.SinData(dd, 0) = 1 And SharedState.SinData(dd, 1) >= (Val(listBox3.Items(zz).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(dd, 1) <= (Val(listBox3.Items(zz).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                        ' SinData column 9 goes to table column 0 and SinData
                                        ' column 18 to table column 20. The two are written
                                        ' together under the same match, so they always come from
                                        ' the same SinData row.
                                        SharedState.KenkokuSetugo1(zz + 1, 0) = SharedState.SinData(dd, 9)
                                        SharedState.KenkokuSetugo1(zz + 1, 20) = SharedState.SinData(dd, 18)
                                    End If
                                Next dd
                                ' Column 1 holds the decoded joint coordinate, not the line's own
                                ' x, so every line meeting a joint reports the same value. Column
                                ' 16 takes the y of the line's start point.
                                SharedState.KenkokuSetugo1(zz + 1, 1) = (Val(listBox3.Items(zz).ToString) - 500000) / 10
                                SharedState.KenkokuSetugo1(zz + 1, 16) = SharedState.CadData(ll, 2)
                                ' This is the length of the whole line, truncated toward zero. A
                                ' line from (0, 0) to (600, 800) gives 1000. A line from (0, 0) to
                                ' (600, 600) gives 848, since √720000 ≈ 848.5.
                                SharedState.SumSyahen = Fix(Math.Sqrt((SharedState.CadData(ll, 3) - SharedState.CadData(ll, 1)) ^ 2 + (SharedState.CadData(ll, 4) - SharedState.CadData(ll, 2)) ^ 2))

                                ' Short lines are filtered here. The limit is 899 when Miman900Chk
                                ' is False and 599 when it is True. A line below the limit skips
                                ' the strength and height columns when DFRenkabe is False or its
                                ' column 33 reads 5. It keeps them only when DFRenkabe is True and
                                ' column 33 is anything else. Columns 0, 1, 16 and 20 are written
                                ' before this test, so a skipped line still marks the joint.
                                If SharedState.Miman900Chk = False Then
                                    If SharedState.SumSyahen < 899 Then
                                        If SharedState.DFRenkabe = False Then
                                            GoTo s2
                                        End If
                                        ' Val reads column 33 as a number, so any stored form that
                                        ' parses to 5 triggers the jump. A value that does not
                                        ' parse reads as 0 and does not trigger it.
                                        If Val(SharedState.CadData(ll, 33)) = 5 Then
                                            GoTo s2
                                        End If
                                    End If
                                Else
                                    ' With Miman900Chk True the limit drops to 599. A 700-long
                                    ' line that the 899 limit would filter keeps its strength and
                                    ' height columns here.
                                    If SharedState.SumSyahen < 599 Then
                                        If SharedState.DFRenkabe = False Then
                                            GoTo s2
                                        End If
                                        If Val(SharedState.CadData(ll, 33)) = 5 Then
                                            GoTo s2
                                        End If
                                    End If
                                End If
                                ' Columns 2 and 3 are written only when CadData column 20 is 0,
                                ' while columns 28 and 30 are always written. A row can therefore
                                ' hold columns 28 and 30 from one line next to columns 2 and 3
                                ' left by an earlier line.
                                If SharedState.CadData(ll, 20) = 0 Then
                                    ' CadData column 65 goes into column 2 unchanged, and the next
                                    ' line offsets column 13 by 30. For example, a column-13 value
                                    ' of 105 becomes 135 in column 3.
                                    SharedState.KenkokuSetugo1(zz + 1, 2) = SharedState.CadData(ll, 65)
                                    ' Column 3 stores CadData column 13 plus a fixed 30.
                                    SharedState.KenkokuSetugo1(zz + 1, 3) = 30 + SharedState.CadData(ll, 13)
                                End If
                                ' Column 28 takes CadData column 16 for the start side. The
                                ' end-side branches put the same source into column 29, so the row
                                ' keeps one such value for each side of the joint.
                                SharedState.KenkokuSetugo1(zz + 1, 28) = SharedState.CadData(ll, 16)
                                ' A column-39 value of zero, or one equal to 構造横階高(1), stores
                                ' 構造横階高(1); any other value is copied as is. With 構造横階高(1) = 2800,
                                ' a line marked 0 or 2800 stores 2800, and a line marked 2900
                                ' stores 2900.
                                If Val(SharedState.CadData(ll, 39)) = 0 Or Val(SharedState.CadData(ll, 39)) = SharedState.構造横階高(1) Then
                                    SharedState.KenkokuSetugo1(zz + 1, 30) = SharedState.構造横階高(1)
                                Else
                                    SharedState.KenkokuSetugo1(zz + 1, 30) = SharedState.CadData(ll, 39)
                                End If
' The label sits just before the column-15 write so that a skipped short line still sets column
' 15. Only the strength and height columns are bypassed by the jump. Every numbered label below
' follows the same pattern.
s2:
                                ' Column 15 is overwritten by every matching line in every branch,
                                ' so its final value comes from the last Messages.isr() call made
                                ' for this row. Messages.isr() is called once for each matching
                                ' line at each joint.
                                SharedState.KenkokuSetugo1(zz + 1, 15) = Messages.isr()
                            ElseIf (SharedState.CadData(ll, 0) = 4 And SharedState.CadData(ll, 2) >= ((SharedState.CadData(ll, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * gg + SharedState.NanameSinData(SharedState.NTori, 2)) - (SharedState.SakuzuGosa) And SharedState.CadData(ll, 2) <= ((SharedState.CadData(ll, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * gg + SharedState.NanameSinData(SharedState.NTori, 2)) + SharedState.SakuzuGosa) And (SharedState.CadData(ll, 4) >= ((SharedState.CadData(ll, 3) - SharedState.NanameSinData(SharedState.NTori, 1)) * gg + SharedState.NanameSinData(SharedState.NTori, 2)) - (SharedState.SakuzuGosa) And (SharedState.CadData(ll, 4) <= ((SharedState.CadData(ll, 3) - SharedState.NanameSinData(SharedState.NTori, 1)) * gg + SharedState.NanameSinData(SharedState.NTori, 2)) + SharedState.SakuzuGosa) And (SharedState.CadData(ll, 3) >= (Val(listBox3.Items(zz).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(ll, 3) <= (Val(listBox3.Items(zz).ToString) - 500000) / 10 + SharedState.SakuzuGosa)) Then
                                ' This is the end-point twin of the branch above: a type-4 line
                                ' with both ends on the axis whose end x, CadData column 3, is at
                                ' the joint. If a line's start and end both sit at the same joint,
                                ' the start branch takes it because it is tested first.
                                For dd = 1 To SharedState.SinCount
                                    If (SharedState.SinData(dd, 0) = 1 And SharedState.SinData(dd, 1) >= (Val(listBox3.Items(zz).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(dd, 1) <= (Val(listBox3.Items(zz).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                        SharedState.KenkokuSetugo1(zz + 1, 0) = SharedState.SinData(dd, 9)
                                        SharedState.KenkokuSetugo1(zz + 1, 20) = SharedState.SinData(dd, 18)
                                    End If
                                Next dd
                                SharedState.KenkokuSetugo1(zz + 1, 1) = (Val(listBox3.Items(zz).ToString) - 500000) / 10
                                ' Column 16 takes the end y, CadData column 4, because here the
                                ' end point is the one at the joint.
                                SharedState.KenkokuSetugo1(zz + 1, 16) = SharedState.CadData(ll, 4)
                                ' The length is that of the whole line, not the distance to the
                                ' joint. A short line meeting the joint at its end is filtered
                                ' exactly like one meeting it at its start.
                                SharedState.SumSyahen = Fix(Math.Sqrt((SharedState.CadData(ll, 3) - SharedState.CadData(ll, 1)) ^ 2 + (SharedState.CadData(ll, 4) - SharedState.CadData(ll, 2)) ^ 2))
                                If SharedState.Miman900Chk = False Then
                                    If SharedState.SumSyahen < 899 Then
                                        If SharedState.DFRenkabe = False Then
                                            GoTo s3
                                        End If
                                        If Val(SharedState.CadData(ll, 33)) = 5 Then
                                            GoTo s3
                                        End If
                                    End If
                                Else
                                    If SharedState.SumSyahen < 599 Then
                                        If SharedState.DFRenkabe = False Then
                                            GoTo s3
                                        End If
                                        If Val(SharedState.CadData(ll, 33)) = 5 Then
                                            GoTo s3
                                        End If
                                    End If
                                End If
                                If SharedState.CadData(ll, 20) = 0 Then
                                    ' The end side fills columns 4 and 5 instead of 2 and 3, under
                                    ' the same column-20 condition. One row can thus carry a
                                    ' start-side pair from one line and an end-side pair from
                                    ' another line meeting the same joint.
                                    SharedState.KenkokuSetugo1(zz + 1, 4) = SharedState.CadData(ll, 65)
                                    SharedState.KenkokuSetugo1(zz + 1, 5) = 30 + SharedState.CadData(ll, 13)
                                End If
                                SharedState.KenkokuSetugo1(zz + 1, 29) = SharedState.CadData(ll, 16)
                                If Val(SharedState.CadData(ll, 39)) = 0 Or Val(SharedState.CadData(ll, 39)) = SharedState.構造横階高(1) Then
                                    SharedState.KenkokuSetugo1(zz + 1, 31) = SharedState.構造横階高(1)
                                Else
                                    SharedState.KenkokuSetugo1(zz + 1, 31) = SharedState.CadData(ll, 39)
                                End If
s3:
                                SharedState.KenkokuSetugo1(zz + 1, 15) = Messages.isr()
                            ElseIf ((SharedState.CadData(ll, 0) = 4 Or SharedState.CadData(ll, 0) = 41) And (SharedState.CadData(ll, 2) >= ((SharedState.CadData(ll, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * gg + SharedState.NanameSinData(SharedState.NTori, 2)) - (SharedState.SakuzuGosa) And SharedState.CadData(ll, 2) <= ((SharedState.CadData(ll, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * gg + SharedState.NanameSinData(SharedState.NTori, 2)) + SharedState.SakuzuGosa And SharedState.CadData(ll, 1) >= (Val(listBox3.Items(zz).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(ll, 1) <= (Val(listBox3.Items(zz).ToString) - 500000) / 10 + SharedState.SakuzuGosa)) Or (SharedState.CadData(ll, 4) >= ((SharedState.CadData(ll, 3) - SharedState.NanameSinData(SharedState.NTori, 1)) * gg + SharedState.NanameSinData(SharedState.NTori, 2)) - (SharedState.SakuzuGosa) And SharedState.CadData(ll, 4) <= ((SharedState.CadData(ll, 3) - SharedState.NanameSinData(SharedState.NTori, 1)) * gg + SharedState.NanameSinData(SharedState.NTori, 2)) + SharedState.SakuzuGosa And SharedState.CadData(ll, 3) >= (Val(listBox3.Items(zz).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(ll, 3) <= (Val(listBox3.Items(zz).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                ' This branch takes lines not caught above whose start or end lies
                                ' on the axis at the joint, including type-41 lines and type-4
                                ' lines with only one end on the axis. It writes columns 0, 1, 15,
                                ' 16 and 20 only. No length filter runs, and the side columns 2 to
                                ' 5 and 28 to 31 are left to other lines.
                                For dd = 1 To SharedState.SinCount
                                    If (SharedState.SinData(dd, 0) = 1 And SharedState.SinData(dd, 1) >= (Val(listBox3.Items(zz).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(dd, 1) <= (Val(listBox3.Items(zz).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                        SharedState.KenkokuSetugo1(zz + 1, 0) = SharedState.SinData(dd, 9)
                                        SharedState.KenkokuSetugo1(zz + 1, 20) = SharedState.SinData(dd, 18)
                                    End If
                                Next dd
                                ' Column 1 is again the decoded joint, so it does not depend on
                                ' which end matched.
                                SharedState.KenkokuSetugo1(zz + 1, 1) = (Val(listBox3.Items(zz).ToString) - 500000) / 10
                                ' Column 16 takes the y of whichever end is at the joint, and the
                                ' start point wins when both ends qualify.
                                If (SharedState.CadData(ll, 2) >= ((SharedState.CadData(ll, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * gg + SharedState.NanameSinData(SharedState.NTori, 2)) - (SharedState.SakuzuGosa) And SharedState.CadData(ll, 2) <= ((SharedState.CadData(ll, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * gg + SharedState.NanameSinData(SharedState.NTori, 2)) + SharedState.SakuzuGosa) And (SharedState.CadData(ll, 1) >= (Val(listBox3.Items(zz).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(ll, 1) <= (Val(listBox3.Items(zz).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                    ' Example on the 0.5-slope axis from (0, 0) to (3640, 1820): a
                                    ' type-4 line from (910, 455) to (910, 2000) has only its
                                    ' start on the axis. At joint 910 the start test holds, so
                                    ' column 16 gets 455.
                                    SharedState.KenkokuSetugo1(zz + 1, 16) = SharedState.CadData(ll, 2)
                                Else
                                    ' Reaching Else means the start point failed the on-axis or
                                    ' joint test. The branch condition must then have held through
                                    ' the end point, so its y is stored.
                                    SharedState.KenkokuSetugo1(zz + 1, 16) = SharedState.CadData(ll, 4)
                                End If
                                SharedState.KenkokuSetugo1(zz + 1, 15) = Messages.isr()
                            ElseIf (SharedState.CadData(ll, 0) = 6 And SharedState.CadData(ll, 2) >= ((SharedState.CadData(ll, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * gg + SharedState.NanameSinData(SharedState.NTori, 2)) - (SharedState.SakuzuGosa) And SharedState.CadData(ll, 2) <= ((SharedState.CadData(ll, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * gg + SharedState.NanameSinData(SharedState.NTori, 2)) + SharedState.SakuzuGosa) And (SharedState.CadData(ll, 1) >= (Val(listBox3.Items(zz).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(ll, 1) <= (Val(listBox3.Items(zz).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                ' This branch matches a type-6 line through its start point,
                                ' mirroring the first pass, where a type-6 line adds only its
                                ' start point as a joint. It writes the same five columns as the
                                ' branch above.
                                For dd = 1 To SharedState.SinCount
                                    If (SharedState.SinData(dd, 0) = 1 And SharedState.SinData(dd, 1) >= (Val(listBox3.Items(zz).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(dd, 1) <= (Val(listBox3.Items(zz).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                        SharedState.KenkokuSetugo1(zz + 1, 0) = SharedState.SinData(dd, 9)
                                        SharedState.KenkokuSetugo1(zz + 1, 20) = SharedState.SinData(dd, 18)
                                    End If
                                Next dd
                                SharedState.KenkokuSetugo1(zz + 1, 1) = (Val(listBox3.Items(zz).ToString) - 500000) / 10
                                ' Column 16 comes straight from the start y, with no choice
                                ' between ends as in the branch above.
                                SharedState.KenkokuSetugo1(zz + 1, 16) = SharedState.CadData(ll, 2)
                                SharedState.KenkokuSetugo1(zz + 1, 15) = Messages.isr()
                            End If
                        ElseIf SharedState.CadData(ll, 8) = 2 Then
                            ' The same four branches repeat for lines with column 8 = 2. They
                            ' write KenkokuSetugo2 and use 構造横階高(2) as the default height.
                            If (SharedState.CadData(ll, 0) = 4 And SharedState.CadData(ll, 2) >= ((SharedState.CadData(ll, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * gg + SharedState.NanameSinData(SharedState.NTori, 2)) - (SharedState.SakuzuGosa) And SharedState.CadData(ll, 2) <= ((SharedState.CadData(ll, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * gg + SharedState.NanameSinData(SharedState.NTori, 2)) + SharedState.SakuzuGosa) And (SharedState.CadData(ll, 4) >= ((SharedState.CadData(ll, 3) - SharedState.NanameSinData(SharedState.NTori, 1)) * gg + SharedState.NanameSinData(SharedState.NTori, 2)) - (SharedState.SakuzuGosa) And (SharedState.CadData(ll, 4) <= ((SharedState.CadData(ll, 3) - SharedState.NanameSinData(SharedState.NTori, 1)) * gg + SharedState.NanameSinData(SharedState.NTori, 2)) + SharedState.SakuzuGosa) And (SharedState.CadData(ll, 1) >= (Val(listBox3.Items(zz).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(ll, 1) <= (Val(listBox3.Items(zz).ToString) - 500000) / 10 + SharedState.SakuzuGosa)) Then
                                ' Apart from the target table, these branches read the same
                                ' CadData and SinData columns as the column-8 = 1 branches. A
                                ' joint met by lines of both kinds gets data in each table at the
                                ' same row zz + 1.
                                For dd = 1 To SharedState.SinCount
                                    If (SharedState.SinData(dd, 0) = 1 And SharedState.SinData(dd, 1) >= (Val(listBox3.Items(zz).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(dd, 1) <= (Val(listBox3.Items(zz).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                        SharedState.KenkokuSetugo2(zz + 1, 0) = SharedState.SinData(dd, 9)
                                        SharedState.KenkokuSetugo2(zz + 1, 20) = SharedState.SinData(dd, 18)
                                    End If
                                Next dd
                                ' In mode 3 column 1 holds the decoded joint in both tables, so a
                                ' joint's rows in KenkokuSetugo1 and KenkokuSetugo2 carry the same
                                ' coordinate there.
                                SharedState.KenkokuSetugo2(zz + 1, 1) = (Val(listBox3.Items(zz).ToString) - 500000) / 10
                                SharedState.KenkokuSetugo2(zz + 1, 16) = SharedState.CadData(ll, 2)
                                ' KenkokuSetugo2 uses the same 899 and 599 limits and the same
                                ' DFRenkabe and column-33 exceptions as KenkokuSetugo1. Only the
                                ' jump label differs.
                                SharedState.SumSyahen = Fix(Math.Sqrt((SharedState.CadData(ll, 3) - SharedState.CadData(ll, 1)) ^ 2 + (SharedState.CadData(ll, 4) - SharedState.CadData(ll, 2)) ^ 2))

                                If SharedState.Miman900Chk = False Then
                                    If SharedState.SumSyahen < 899 Then
                                        If SharedState.DFRenkabe = False Then
                                            GoTo s4
                                        End If
                                        If Val(SharedState.CadData(ll, 33)) = 5 Then
                                            GoTo s4
                                        End If
                                    End If
                                Else
                                    If SharedState.SumSyahen < 599 Then
                                        If SharedState.DFRenkabe = False Then
                                            GoTo s4
                                        End If
                                        If Val(SharedState.CadData(ll, 33)) = 5 Then
                                            GoTo s4
                                        End If
                                    End If
                                End If
                                If SharedState.CadData(ll, 20) = 0 Then
                                    SharedState.KenkokuSetugo2(zz + 1, 2) = SharedState.CadData(ll, 65)
                                    SharedState.KenkokuSetugo2(zz + 1, 3) = 30 + SharedState.CadData(ll, 13)
                                End If
                                SharedState.KenkokuSetugo2(zz + 1, 28) = SharedState.CadData(ll, 16)
                                ' The default height for this table is 構造横階高(2). With 構造横階高(2) =
                                ' 3000, a line marked 0 or 3000 stores 3000, and a line marked
                                ' 2800 stores 2800.
                                If Val(SharedState.CadData(ll, 39)) = 0 Or Val(SharedState.CadData(ll, 39)) = SharedState.構造横階高(2) Then
                                    SharedState.KenkokuSetugo2(zz + 1, 30) = SharedState.構造横階高(2)
                                Else
                                    SharedState.KenkokuSetugo2(zz + 1, 30) = SharedState.CadData(ll, 39)
                                End If
s4:
                                SharedState.KenkokuSetugo2(zz + 1, 15) = Messages.isr()
                            ElseIf (SharedState.CadData(ll, 0) = 4 And SharedState.CadData(ll, 2) >= ((SharedState.CadData(ll, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * gg + SharedState.NanameSinData(SharedState.NTori, 2)) - (SharedState.SakuzuGosa) And SharedState.CadData(ll, 2) <= ((SharedState.CadData(ll, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * gg + SharedState.NanameSinData(SharedState.NTori, 2)) + SharedState.SakuzuGosa) And (SharedState.CadData(ll, 4) >= ((SharedState.CadData(ll, 3) - SharedState.NanameSinData(SharedState.NTori, 1)) * gg + SharedState.NanameSinData(SharedState.NTori, 2)) - (SharedState.SakuzuGosa) And (SharedState.CadData(ll, 4) <= ((SharedState.CadData(ll, 3) - SharedState.NanameSinData(SharedState.NTori, 1)) * gg + SharedState.NanameSinData(SharedState.NTori, 2)) + SharedState.SakuzuGosa) And (SharedState.CadData(ll, 3) >= (Val(listBox3.Items(zz).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(ll, 3) <= (Val(listBox3.Items(zz).ToString) - 500000) / 10 + SharedState.SakuzuGosa)) Then
                                ' This end-point twin for KenkokuSetugo2 fills columns 4, 5, 29
                                ' and 31, and column 16 gets the end y.
                                For dd = 1 To SharedState.SinCount
                                    If (SharedState.SinData(dd, 0) = 1 And SharedState.SinData(dd, 1) >= (Val(listBox3.Items(zz).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(dd, 1) <= (Val(listBox3.Items(zz).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                        SharedState.KenkokuSetugo2(zz + 1, 0) = SharedState.SinData(dd, 9)
                                        SharedState.KenkokuSetugo2(zz + 1, 20) = SharedState.SinData(dd, 18)
                                    End If
                                Next dd
                                SharedState.KenkokuSetugo2(zz + 1, 1) = (Val(listBox3.Items(zz).ToString) - 500000) / 10
                                SharedState.KenkokuSetugo2(zz + 1, 16) = SharedState.CadData(ll, 4)
                                SharedState.SumSyahen = Fix(Math.Sqrt((SharedState.CadData(ll, 3) - SharedState.CadData(ll, 1)) ^ 2 + (SharedState.CadData(ll, 4) - SharedState.CadData(ll, 2)) ^ 2))
                                If SharedState.Miman900Chk = False Then
                                    If SharedState.SumSyahen < 899 Then
                                        If SharedState.DFRenkabe = False Then
                                            GoTo s5
                                        End If
                                        If Val(SharedState.CadData(ll, 33)) = 5 Then
                                            GoTo s5
                                        End If
                                    End If
                                Else
                                    If SharedState.SumSyahen < 599 Then
                                        If SharedState.DFRenkabe = False Then
                                            GoTo s5
                                        End If
                                        If Val(SharedState.CadData(ll, 33)) = 5 Then
                                            GoTo s5
                                        End If
                                    End If
                                End If
                                If SharedState.CadData(ll, 20) = 0 Then
                                    SharedState.KenkokuSetugo2(zz + 1, 4) = SharedState.CadData(ll, 65)
                                    SharedState.KenkokuSetugo2(zz + 1, 5) = 30 + SharedState.CadData(ll, 13)
                                End If
                                SharedState.KenkokuSetugo2(zz + 1, 29) = SharedState.CadData(ll, 16)
                                If Val(SharedState.CadData(ll, 39)) = 0 Or Val(SharedState.CadData(ll, 39)) = SharedState.構造横階高(2) Then
                                    SharedState.KenkokuSetugo2(zz + 1, 31) = SharedState.構造横階高(2)
                                Else
                                    SharedState.KenkokuSetugo2(zz + 1, 31) = SharedState.CadData(ll, 39)
                                End If
s5:
                                SharedState.KenkokuSetugo2(zz + 1, 15) = Messages.isr()
                            ElseIf ((SharedState.CadData(ll, 0) = 4 Or SharedState.CadData(ll, 0) = 41) And (SharedState.CadData(ll, 2) >= ((SharedState.CadData(ll, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * gg + SharedState.NanameSinData(SharedState.NTori, 2)) - (SharedState.SakuzuGosa) And SharedState.CadData(ll, 2) <= ((SharedState.CadData(ll, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * gg + SharedState.NanameSinData(SharedState.NTori, 2)) + SharedState.SakuzuGosa And SharedState.CadData(ll, 1) >= (Val(listBox3.Items(zz).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(ll, 1) <= (Val(listBox3.Items(zz).ToString) - 500000) / 10 + SharedState.SakuzuGosa)) Or (SharedState.CadData(ll, 4) >= ((SharedState.CadData(ll, 3) - SharedState.NanameSinData(SharedState.NTori, 1)) * gg + SharedState.NanameSinData(SharedState.NTori, 2)) - (SharedState.SakuzuGosa) And SharedState.CadData(ll, 4) <= ((SharedState.CadData(ll, 3) - SharedState.NanameSinData(SharedState.NTori, 1)) * gg + SharedState.NanameSinData(SharedState.NTori, 2)) + SharedState.SakuzuGosa And SharedState.CadData(ll, 3) >= (Val(listBox3.Items(zz).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(ll, 3) <= (Val(listBox3.Items(zz).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                ' This either-end branch for KenkokuSetugo2 writes only the joint,
                                ' the SinData values and columns 15 and 16, as its column-8 = 1
                                ' counterpart does, and applies no length filter.
                                For dd = 1 To SharedState.SinCount
                                    If (SharedState.SinData(dd, 0) = 1 And SharedState.SinData(dd, 1) >= (Val(listBox3.Items(zz).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(dd, 1) <= (Val(listBox3.Items(zz).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                        SharedState.KenkokuSetugo2(zz + 1, 0) = SharedState.SinData(dd, 9)
                                        SharedState.KenkokuSetugo2(zz + 1, 20) = SharedState.SinData(dd, 18)
                                    End If
                                Next dd
                                SharedState.KenkokuSetugo2(zz + 1, 1) = (Val(listBox3.Items(zz).ToString) - 500000) / 10
                                If (SharedState.CadData(ll, 2) >= ((SharedState.CadData(ll, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * gg + SharedState.NanameSinData(SharedState.NTori, 2)) - (SharedState.SakuzuGosa) And SharedState.CadData(ll, 2) <= ((SharedState.CadData(ll, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * gg + SharedState.NanameSinData(SharedState.NTori, 2)) + SharedState.SakuzuGosa) And (SharedState.CadData(ll, 1) >= (Val(listBox3.Items(zz).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(ll, 1) <= (Val(listBox3.Items(zz).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                    SharedState.KenkokuSetugo2(zz + 1, 16) = SharedState.CadData(ll, 2)
                                Else
                                    SharedState.KenkokuSetugo2(zz + 1, 16) = SharedState.CadData(ll, 4)
                                End If
                                SharedState.KenkokuSetugo2(zz + 1, 15) = Messages.isr()
                            ElseIf (SharedState.CadData(ll, 0) = 6 And SharedState.CadData(ll, 2) >= ((SharedState.CadData(ll, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * gg + SharedState.NanameSinData(SharedState.NTori, 2)) - (SharedState.SakuzuGosa) And SharedState.CadData(ll, 2) <= ((SharedState.CadData(ll, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * gg + SharedState.NanameSinData(SharedState.NTori, 2)) + SharedState.SakuzuGosa) And (SharedState.CadData(ll, 1) >= (Val(listBox3.Items(zz).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(ll, 1) <= (Val(listBox3.Items(zz).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                ' This is the type-6 start-point branch for KenkokuSetugo2, with
                                ' the same five columns as its column-8 = 1 counterpart.
                                For dd = 1 To SharedState.SinCount
                                    If (SharedState.SinData(dd, 0) = 1 And SharedState.SinData(dd, 1) >= (Val(listBox3.Items(zz).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(dd, 1) <= (Val(listBox3.Items(zz).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                        SharedState.KenkokuSetugo2(zz + 1, 0) = SharedState.SinData(dd, 9)
                                        SharedState.KenkokuSetugo2(zz + 1, 20) = SharedState.SinData(dd, 18)
                                    End If
                                Next dd
                                SharedState.KenkokuSetugo2(zz + 1, 1) = (Val(listBox3.Items(zz).ToString) - 500000) / 10
                                SharedState.KenkokuSetugo2(zz + 1, 16) = SharedState.CadData(ll, 2)
                                SharedState.KenkokuSetugo2(zz + 1, 15) = Messages.isr()
                            End If
                        End If
                    End If
                Next ll
            Next zz
        ElseIf SharedState.NanameSinData(SharedState.NTori, 0) = 4 Then
            ' This dx/dy slope equals the one the first pass used for mode 4. Every on-axis test
            ' below compares a point's x with (y − y1) × gg + x1.
            gg = (SharedState.NanameSinData(SharedState.NTori, 3) - SharedState.NanameSinData(SharedState.NTori, 1)) / (SharedState.NanameSinData(SharedState.NTori, 4) - SharedState.NanameSinData(SharedState.NTori, 2))
            ' Joints are y values in this mode. Each joint test below compares a line's y, CadData
            ' column 2 or 4, with the decoded item, while x is checked only against the axis.
            For zz = 0 To listBox3.Items.Count() - 1
                For ll = 1 To SharedState.LineCount
                    ' The type filter and column-8 routing are the same as in mode 3. Only the
                    ' geometry, the SinData match and the column layout differ.
                    If SharedState.CadData(ll, 0) = 4 Or SharedState.CadData(ll, 0) = 41 Or SharedState.CadData(ll, 0) = 6 Then
                        If SharedState.CadData(ll, 8) = 1 Then
                            If (SharedState.CadData(ll, 0) = 4 And SharedState.CadData(ll, 1) >= ((SharedState.CadData(ll, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * gg + SharedState.NanameSinData(SharedState.NTori, 1)) - (SharedState.SakuzuGosa) And SharedState.CadData(ll, 1) <= ((SharedState.CadData(ll, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * gg + SharedState.NanameSinData(SharedState.NTori, 1)) + SharedState.SakuzuGosa) And (SharedState.CadData(ll, 3) >= ((SharedState.CadData(ll, 4) - SharedState.NanameSinData(SharedState.NTori, 2)) * gg + SharedState.NanameSinData(SharedState.NTori, 1)) - (SharedState.SakuzuGosa) And (SharedState.CadData(ll, 3) <= ((SharedState.CadData(ll, 4) - SharedState.NanameSinData(SharedState.NTori, 2)) * gg + SharedState.NanameSinData(SharedState.NTori, 1)) + SharedState.SakuzuGosa) And (SharedState.CadData(ll, 2) >= (Val(listBox3.Items(zz).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(ll, 2) <= (Val(listBox3.Items(zz).ToString) - 500000) / 10 + SharedState.SakuzuGosa)) Then
                                ' Mode 4 matches SinData rows with column 0 = 2 on their column 2
                                ' against the joint y. As in mode 3, the last matching row
                                ' supplies columns 0 and 20.
                                For dd = 1 To SharedState.SinCount
                                    ' With a joint at y = 1820 and SakuzuGosa = 5, a SinData row
                                    ' with column 0 = 2 and column 2 between 1815 and 1825
                                    ' inclusive supplies columns 0 and 20. Rows with column 0 = 1,
                                    ' which mode 3 uses, are ignored here.
                                    If (SharedState.SinData(dd, 0) = 2 And SharedState.SinData(dd, 2) >= (Val(listBox3.Items(zz).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(dd, 2) <= (Val(listBox3.Items(zz).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                        SharedState.KenkokuSetugo1(zz + 1, 0) = SharedState.SinData(dd, 9)
                                        SharedState.KenkokuSetugo1(zz + 1, 20) = SharedState.SinData(dd, 18)
                                    End If
                                Next dd
                                ' The layout is transposed for mode 4. Column 1 gets the line's x
                                ' at the joint and column 16 the decoded joint y, whereas mode 3
                                ' puts the joint in column 1.
                                SharedState.KenkokuSetugo1(zz + 1, 1) = SharedState.CadData(ll, 1)
                                SharedState.KenkokuSetugo1(zz + 1, 16) = (Val(listBox3.Items(zz).ToString) - 500000) / 10
                                ' Column 18 is written as 4 only in the mode-4 branches, so mode-3
                                ' rows keep the 0 from the reset.
                                SharedState.KenkokuSetugo1(zz + 1, 18) = 4
                                ' The length is computed as in mode 3, so the short-line filter
                                ' below treats both axis modes alike.
                                SharedState.SumSyahen = Fix(Math.Sqrt((SharedState.CadData(ll, 3) - SharedState.CadData(ll, 1)) ^ 2 + (SharedState.CadData(ll, 4) - SharedState.CadData(ll, 2)) ^ 2))
                                If SharedState.Miman900Chk = False Then
                                    If SharedState.SumSyahen < 899 Then
                                        If SharedState.DFRenkabe = False Then
                                            GoTo s6
                                        End If
                                        If Val(SharedState.CadData(ll, 33)) = 5 Then
                                            GoTo s6
                                        End If
                                    End If
                                Else
                                    If SharedState.SumSyahen < 599 Then
                                        If SharedState.DFRenkabe = False Then
                                            GoTo s6
                                        End If
                                        If Val(SharedState.CadData(ll, 33)) = 5 Then
                                            GoTo s6
                                        End If
                                    End If
                                End If
                                ' Mode 3 picks the side by which end touches the joint. Here the
                                ' side is chosen by the line's direction in y instead. The joint
                                ' goes to columns 2, 3, 28 and 30 when it is the lower-y end of
                                ' the line, and to columns 4, 5, 29 and 31 when it is the higher-y
                                ' end. In this branch the start point is at the joint, so start y
                                ' below end y means the line runs upward from the joint. A line
                                ' with equal y at both ends falls to the Else side.
                                If SharedState.CadData(ll, 2) < SharedState.CadData(ll, 4) Then
                                    ' Example on the axis from (0, 0) to (910, 1820): a line from
                                    ' (455, 910) to (910, 1820) has both ends on the axis. At
                                    ' joint 910 its start y is below its end y, so the joint takes
                                    ' columns 2, 3, 28 and 30. Drawn the other way, the line meets
                                    ' joint 910 through its end in the next branch, where the test
                                    ' reverses, and the joint lands in the same columns.
                                    If SharedState.CadData(ll, 20) = 0 Then
                                        SharedState.KenkokuSetugo1(zz + 1, 2) = SharedState.CadData(ll, 65)
                                        SharedState.KenkokuSetugo1(zz + 1, 3) = 30 + SharedState.CadData(ll, 13)
                                    End If
                                    SharedState.KenkokuSetugo1(zz + 1, 28) = SharedState.CadData(ll, 16)
                                    If Val(SharedState.CadData(ll, 39)) = 0 Or Val(SharedState.CadData(ll, 39)) = SharedState.構造横階高(1) Then
                                        SharedState.KenkokuSetugo1(zz + 1, 30) = SharedState.構造横階高(1)
                                    Else
                                        SharedState.KenkokuSetugo1(zz + 1, 30) = SharedState.CadData(ll, 39)
                                    End If
                                Else
                                    If SharedState.CadData(ll, 20) = 0 Then
                                        SharedState.KenkokuSetugo1(zz + 1, 4) = SharedState.CadData(ll, 65)
                                        SharedState.KenkokuSetugo1(zz + 1, 5) = 30 + SharedState.CadData(ll, 13)
                                    End If
                                    SharedState.KenkokuSetugo1(zz + 1, 29) = SharedState.CadData(ll, 16)
                                    If Val(SharedState.CadData(ll, 39)) = 0 Or Val(SharedState.CadData(ll, 39)) = SharedState.構造横階高(1) Then
                                        SharedState.KenkokuSetugo1(zz + 1, 31) = SharedState.構造横階高(1)
                                    Else
                                        SharedState.KenkokuSetugo1(zz + 1, 31) = SharedState.CadData(ll, 39)
                                    End If
                                End If
s6:
                                SharedState.KenkokuSetugo1(zz + 1, 15) = Messages.isr()
                            ElseIf (SharedState.CadData(ll, 0) = 4 And SharedState.CadData(ll, 1) >= ((SharedState.CadData(ll, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * gg + SharedState.NanameSinData(SharedState.NTori, 1)) - (SharedState.SakuzuGosa) And SharedState.CadData(ll, 1) <= ((SharedState.CadData(ll, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * gg + SharedState.NanameSinData(SharedState.NTori, 1)) + SharedState.SakuzuGosa) And (SharedState.CadData(ll, 3) >= ((SharedState.CadData(ll, 4) - SharedState.NanameSinData(SharedState.NTori, 2)) * gg + SharedState.NanameSinData(SharedState.NTori, 1)) - (SharedState.SakuzuGosa) And (SharedState.CadData(ll, 3) <= ((SharedState.CadData(ll, 4) - SharedState.NanameSinData(SharedState.NTori, 2)) * gg + SharedState.NanameSinData(SharedState.NTori, 1)) + SharedState.SakuzuGosa) And (SharedState.CadData(ll, 4) >= (Val(listBox3.Items(zz).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(ll, 4) <= (Val(listBox3.Items(zz).ToString) - 500000) / 10 + SharedState.SakuzuGosa)) Then
                                ' This is the end-point twin in mode 4: a type-4 line with both
                                ' ends on the axis whose end y is at the joint. If both ends sit
                                ' at the same joint, the branch above takes the line first.
                                For dd = 1 To SharedState.SinCount
                                    If (SharedState.SinData(dd, 0) = 2 And SharedState.SinData(dd, 2) >= (Val(listBox3.Items(zz).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(dd, 2) <= (Val(listBox3.Items(zz).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                        SharedState.KenkokuSetugo1(zz + 1, 0) = SharedState.SinData(dd, 9)
                                        SharedState.KenkokuSetugo1(zz + 1, 20) = SharedState.SinData(dd, 18)
                                    End If
                                Next dd
                                ' Column 1 gets the end x, because here the end is the point at
                                ' the joint.
                                SharedState.KenkokuSetugo1(zz + 1, 1) = SharedState.CadData(ll, 3)
                                SharedState.KenkokuSetugo1(zz + 1, 16) = (Val(listBox3.Items(zz).ToString) - 500000) / 10
                                SharedState.KenkokuSetugo1(zz + 1, 18) = 4
                                ' The length is the whole line's length, so whether the start or
                                ' the end meets the joint does not change the filter result.
                                SharedState.SumSyahen = Fix(Math.Sqrt((SharedState.CadData(ll, 3) - SharedState.CadData(ll, 1)) ^ 2 + (SharedState.CadData(ll, 4) - SharedState.CadData(ll, 2)) ^ 2))
                                If SharedState.Miman900Chk = False Then
                                    If SharedState.SumSyahen < 899 Then
                                        If SharedState.DFRenkabe = False Then
                                            GoTo s7
                                        End If
                                        If Val(SharedState.CadData(ll, 33)) = 5 Then
                                            GoTo s7
                                        End If
                                    End If
                                Else
                                    If SharedState.SumSyahen < 599 Then
                                        If SharedState.DFRenkabe = False Then
                                            GoTo s7
                                        End If
                                        If Val(SharedState.CadData(ll, 33)) = 5 Then
                                            GoTo s7
                                        End If
                                    End If
                                End If
                                ' Here the end point is at the joint, so the same test reads the
                                ' other way. When start y is below end y, the joint is the
                                ' higher-y end and fills columns 4, 5, 29 and 31. Otherwise it is
                                ' the lower-y end and fills columns 2, 3, 28 and 30.
                                If SharedState.CadData(ll, 2) < SharedState.CadData(ll, 4) Then
                                    ' For the line from (455, 910) to (910, 1820), at joint 1820
                                    ' the end is at the joint and start y 910 is below 1820. The
                                    ' joint is therefore the higher-y end and fills columns 4, 5,
                                    ' 29 and 31.
                                    If SharedState.CadData(ll, 20) = 0 Then
                                        SharedState.KenkokuSetugo1(zz + 1, 4) = SharedState.CadData(ll, 65)
                                        SharedState.KenkokuSetugo1(zz + 1, 5) = 30 + SharedState.CadData(ll, 13)
                                    End If
                                    SharedState.KenkokuSetugo1(zz + 1, 29) = SharedState.CadData(ll, 16)
                                    If Val(SharedState.CadData(ll, 39)) = 0 Or Val(SharedState.CadData(ll, 39)) = SharedState.構造横階高(1) Then
                                        SharedState.KenkokuSetugo1(zz + 1, 31) = SharedState.構造横階高(1)
                                    Else
                                        SharedState.KenkokuSetugo1(zz + 1, 31) = SharedState.CadData(ll, 39)
                                    End If
                                Else
                                    If SharedState.CadData(ll, 20) = 0 Then
                                        SharedState.KenkokuSetugo1(zz + 1, 2) = SharedState.CadData(ll, 65)
                                        SharedState.KenkokuSetugo1(zz + 1, 3) = 30 + SharedState.CadData(ll, 13)
                                    End If
                                    SharedState.KenkokuSetugo1(zz + 1, 28) = SharedState.CadData(ll, 16)
                                    If Val(SharedState.CadData(ll, 39)) = 0 Or Val(SharedState.CadData(ll, 39)) = SharedState.構造横階高(1) Then
                                        SharedState.KenkokuSetugo1(zz + 1, 30) = SharedState.構造横階高(1)
                                    Else
                                        SharedState.KenkokuSetugo1(zz + 1, 30) = SharedState.CadData(ll, 39)
                                    End If
                                End If
s7:
                                SharedState.KenkokuSetugo1(zz + 1, 15) = Messages.isr()
                            ElseIf ((SharedState.CadData(ll, 0) = 4 Or SharedState.CadData(ll, 0) = 41) And (SharedState.CadData(ll, 1) >= ((SharedState.CadData(ll, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * gg + SharedState.NanameSinData(SharedState.NTori, 1)) - (SharedState.SakuzuGosa) And SharedState.CadData(ll, 1) <= ((SharedState.CadData(ll, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * gg + SharedState.NanameSinData(SharedState.NTori, 1)) + SharedState.SakuzuGosa And SharedState.CadData(ll, 2) >= (Val(listBox3.Items(zz).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(ll, 2) <= (Val(listBox3.Items(zz).ToString) - 500000) / 10 + SharedState.SakuzuGosa)) Or (SharedState.CadData(ll, 3) >= ((SharedState.CadData(ll, 4) - SharedState.NanameSinData(SharedState.NTori, 2)) * gg + SharedState.NanameSinData(SharedState.NTori, 1)) - (SharedState.SakuzuGosa) And SharedState.CadData(ll, 3) <= ((SharedState.CadData(ll, 4) - SharedState.NanameSinData(SharedState.NTori, 2)) * gg + SharedState.NanameSinData(SharedState.NTori, 1)) + SharedState.SakuzuGosa And SharedState.CadData(ll, 4) >= (Val(listBox3.Items(zz).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(ll, 4) <= (Val(listBox3.Items(zz).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                ' This is the either-end branch for mode 4. It takes lines not
                                ' caught above with a qualifying end, including type-41 lines.
                                ' Unlike its mode-3 counterpart it writes column 18, but like it,
                                ' it writes no side columns and applies no length filter.
                                For dd = 1 To SharedState.SinCount
                                    If (SharedState.SinData(dd, 0) = 2 And SharedState.SinData(dd, 2) >= (Val(listBox3.Items(zz).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(dd, 2) <= (Val(listBox3.Items(zz).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                        SharedState.KenkokuSetugo1(zz + 1, 0) = SharedState.SinData(dd, 9)
                                        SharedState.KenkokuSetugo1(zz + 1, 20) = SharedState.SinData(dd, 18)
                                    End If
                                Next dd
                                ' Column 1 takes the x of whichever end is at the joint, and the
                                ' start point wins when both ends qualify.
                                If (SharedState.CadData(ll, 1) >= ((SharedState.CadData(ll, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * gg + SharedState.NanameSinData(SharedState.NTori, 1)) - (SharedState.SakuzuGosa) And SharedState.CadData(ll, 1) <= ((SharedState.CadData(ll, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * gg + SharedState.NanameSinData(SharedState.NTori, 1)) + SharedState.SakuzuGosa) And (SharedState.CadData(ll, 2) >= (Val(listBox3.Items(zz).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(ll, 2) <= (Val(listBox3.Items(zz).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                    SharedState.KenkokuSetugo1(zz + 1, 1) = SharedState.CadData(ll, 1)
                                Else
                                    ' Reaching Else means the start point failed the on-axis or
                                    ' joint test, so the end point satisfied the branch condition
                                    ' and its x is stored.
                                    SharedState.KenkokuSetugo1(zz + 1, 1) = SharedState.CadData(ll, 3)
                                End If
                                SharedState.KenkokuSetugo1(zz + 1, 16) = (Val(listBox3.Items(zz).ToString) - 500000) / 10
                                SharedState.KenkokuSetugo1(zz + 1, 18) = 4
                                SharedState.KenkokuSetugo1(zz + 1, 15) = Messages.isr()
                            ElseIf (SharedState.CadData(ll, 0) = 6 And SharedState.CadData(ll, 1) >= ((SharedState.CadData(ll, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * gg + SharedState.NanameSinData(SharedState.NTori, 1)) - (SharedState.SakuzuGosa) And SharedState.CadData(ll, 1) <= ((SharedState.CadData(ll, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * gg + SharedState.NanameSinData(SharedState.NTori, 1)) + SharedState.SakuzuGosa) And (SharedState.CadData(ll, 2) >= (Val(listBox3.Items(zz).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(ll, 2) <= (Val(listBox3.Items(zz).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                ' This type-6 start-point branch for mode 4 writes the start x
                                ' into column 1, the joint y into column 16 and 4 into column 18.
                                For dd = 1 To SharedState.SinCount
                                    If (SharedState.SinData(dd, 0) = 2 And SharedState.SinData(dd, 2) >= (Val(listBox3.Items(zz).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(dd, 2) <= (Val(listBox3.Items(zz).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                        SharedState.KenkokuSetugo1(zz + 1, 0) = SharedState.SinData(dd, 9)
                                        SharedState.KenkokuSetugo1(zz + 1, 20) = SharedState.SinData(dd, 18)
                                    End If
                                Next dd
                                ' Column 1 is the start x directly, because this branch matches a
                                ' type-6 line only through its start.
                                SharedState.KenkokuSetugo1(zz + 1, 1) = SharedState.CadData(ll, 1)
                                SharedState.KenkokuSetugo1(zz + 1, 16) = (Val(listBox3.Items(zz).ToString) - 500000) / 10
                                SharedState.KenkokuSetugo1(zz + 1, 18) = 4
                                SharedState.KenkokuSetugo1(zz + 1, 15) = Messages.isr()
                            End If
                        ElseIf SharedState.CadData(ll, 8) = 2 Then
                            ' Lines with column 8 = 2 in mode 4 repeat the four branches above
                            ' into KenkokuSetugo2. They use the default height 構造横階高(2) and the
                            ' same direction rule for choosing sides.
                            If (SharedState.CadData(ll, 0) = 4 And SharedState.CadData(ll, 1) >= ((SharedState.CadData(ll, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * gg + SharedState.NanameSinData(SharedState.NTori, 1)) - (SharedState.SakuzuGosa) And SharedState.CadData(ll, 1) <= ((SharedState.CadData(ll, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * gg + SharedState.NanameSinData(SharedState.NTori, 1)) + SharedState.SakuzuGosa) And (SharedState.CadData(ll, 3) >= ((SharedState.CadData(ll, 4) - SharedState.NanameSinData(SharedState.NTori, 2)) * gg + SharedState.NanameSinData(SharedState.NTori, 1)) - (SharedState.SakuzuGosa) And (SharedState.CadData(ll, 3) <= ((SharedState.CadData(ll, 4) - SharedState.NanameSinData(SharedState.NTori, 2)) * gg + SharedState.NanameSinData(SharedState.NTori, 1)) + SharedState.SakuzuGosa) And (SharedState.CadData(ll, 2) >= (Val(listBox3.Items(zz).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(ll, 2) <= (Val(listBox3.Items(zz).ToString) - 500000) / 10 + SharedState.SakuzuGosa)) Then
                                ' A joint met by a column-8 = 1 line on one side and a column-8 =
                                ' 2 line on the other gets its side columns split across the two
                                ' tables, each at row zz + 1.
                                For dd = 1 To SharedState.SinCount
                                    If (SharedState.SinData(dd, 0) = 2 And SharedState.SinData(dd, 2) >= (Val(listBox3.Items(zz).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(dd, 2) <= (Val(listBox3.Items(zz).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                        SharedState.KenkokuSetugo2(zz + 1, 0) = SharedState.SinData(dd, 9)
                                        SharedState.KenkokuSetugo2(zz + 1, 20) = SharedState.SinData(dd, 18)
                                    End If
                                Next dd
                                ' As in the column-8 = 1 branch, column 1 gets the line's own x
                                ' and column 16 the decoded joint y. In mode 4, column 1 can
                                ' therefore change from line to line at the same joint, and the
                                ' last matching line decides it.
                                SharedState.KenkokuSetugo2(zz + 1, 1) = SharedState.CadData(ll, 1)
                                SharedState.KenkokuSetugo2(zz + 1, 16) = (Val(listBox3.Items(zz).ToString) - 500000) / 10
                                SharedState.KenkokuSetugo2(zz + 1, 18) = 4
                                SharedState.SumSyahen = Fix(Math.Sqrt((SharedState.CadData(ll, 3) - SharedState.CadData(ll, 1)) ^ 2 + (SharedState.CadData(ll, 4) - SharedState.CadData(ll, 2)) ^ 2))
                                If SharedState.Miman900Chk = False Then
                                    If SharedState.SumSyahen < 899 Then
                                        If SharedState.DFRenkabe = False Then
                                            GoTo s8
                                        End If
                                        If Val(SharedState.CadData(ll, 33)) = 5 Then
                                            GoTo s8
                                        End If
                                    End If
                                Else
                                    If SharedState.SumSyahen < 599 Then
                                        If SharedState.DFRenkabe = False Then
                                            GoTo s8
                                        End If
                                        If Val(SharedState.CadData(ll, 33)) = 5 Then
                                            GoTo s8
                                        End If
                                    End If
                                End If
                                ' The same direction rule applies here: with the start at the
                                ' joint, start y below end y puts the joint into columns 2, 3, 28
                                ' and 30 of KenkokuSetugo2.
                                If SharedState.CadData(ll, 2) < SharedState.CadData(ll, 4) Then
                                    If SharedState.CadData(ll, 20) = 0 Then
                                        SharedState.KenkokuSetugo2(zz + 1, 2) = SharedState.CadData(ll, 65)
                                        SharedState.KenkokuSetugo2(zz + 1, 3) = 30 + SharedState.CadData(ll, 13)
                                    End If
                                    SharedState.KenkokuSetugo2(zz + 1, 28) = SharedState.CadData(ll, 16)
                                    ' The default height for KenkokuSetugo2 in mode 4 is also
                                    ' 構造横階高(2), applied the same way as in mode 3.
                                    If Val(SharedState.CadData(ll, 39)) = 0 Or Val(SharedState.CadData(ll, 39)) = SharedState.構造横階高(2) Then
                                        SharedState.KenkokuSetugo2(zz + 1, 30) = SharedState.構造横階高(2)
                                    Else
                                        SharedState.KenkokuSetugo2(zz + 1, 30) = SharedState.CadData(ll, 39)
                                    End If
                                Else
                                    If SharedState.CadData(ll, 20) = 0 Then
                                        SharedState.KenkokuSetugo2(zz + 1, 4) = SharedState.CadData(ll, 65)
                                        SharedState.KenkokuSetugo2(zz + 1, 5) = 30 + SharedState.CadData(ll, 13)
                                    End If
                                    SharedState.KenkokuSetugo2(zz + 1, 29) = SharedState.CadData(ll, 16)
                                    If Val(SharedState.CadData(ll, 39)) = 0 Or Val(SharedState.CadData(ll, 39)) = SharedState.構造横階高(2) Then
                                        SharedState.KenkokuSetugo2(zz + 1, 31) = SharedState.構造横階高(2)
                                    Else
                                        SharedState.KenkokuSetugo2(zz + 1, 31) = SharedState.CadData(ll, 39)
                                    End If
                                End If
s8:
                                SharedState.KenkokuSetugo2(zz + 1, 15) = Messages.isr()
                            ElseIf (SharedState.CadData(ll, 0) = 4 And SharedState.CadData(ll, 1) >= ((SharedState.CadData(ll, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * gg + SharedState.NanameSinData(SharedState.NTori, 1)) - (SharedState.SakuzuGosa) And SharedState.CadData(ll, 1) <= ((SharedState.CadData(ll, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * gg + SharedState.NanameSinData(SharedState.NTori, 1)) + SharedState.SakuzuGosa) And (SharedState.CadData(ll, 3) >= ((SharedState.CadData(ll, 4) - SharedState.NanameSinData(SharedState.NTori, 2)) * gg + SharedState.NanameSinData(SharedState.NTori, 1)) - (SharedState.SakuzuGosa) And (SharedState.CadData(ll, 3) <= ((SharedState.CadData(ll, 4) - SharedState.NanameSinData(SharedState.NTori, 2)) * gg + SharedState.NanameSinData(SharedState.NTori, 1)) + SharedState.SakuzuGosa) And (SharedState.CadData(ll, 4) >= (Val(listBox3.Items(zz).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(ll, 4) <= (Val(listBox3.Items(zz).ToString) - 500000) / 10 + SharedState.SakuzuGosa)) Then
                                For dd = 1 To SharedState.SinCount
                                    If (SharedState.SinData(dd, 0) = 2 And SharedState.SinData(dd, 2) >= (Val(listBox3.Items(zz).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(dd, 2) <= (Val(listBox3.Items(zz).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                        SharedState.KenkokuSetugo2(zz + 1, 0) = SharedState.SinData(dd, 9)
                                        SharedState.KenkokuSetugo2(zz + 1, 20) = SharedState.SinData(dd, 18)
                                    End If
                                Next dd
                                SharedState.KenkokuSetugo2(zz + 1, 1) = SharedState.CadData(ll, 3)
                                SharedState.KenkokuSetugo2(zz + 1, 16) = (Val(listBox3.Items(zz).ToString) - 500000) / 10
                                SharedState.KenkokuSetugo2(zz + 1, 18) = 4
                                SharedState.SumSyahen = Fix(Math.Sqrt((SharedState.CadData(ll, 3) - SharedState.CadData(ll, 1)) ^ 2 + (SharedState.CadData(ll, 4) - SharedState.CadData(ll, 2)) ^ 2))
                                If SharedState.Miman900Chk = False Then
                                    If SharedState.SumSyahen < 899 Then
                                        If SharedState.DFRenkabe = False Then
                                            GoTo s9
                                        End If
                                        If Val(SharedState.CadData(ll, 33)) = 5 Then
                                            GoTo s9
                                        End If
                                    End If
                                Else
                                    If SharedState.SumSyahen < 599 Then
                                        If SharedState.DFRenkabe = False Then
                                            GoTo s9
                                        End If
                                        If Val(SharedState.CadData(ll, 33)) = 5 Then
                                            GoTo s9
                                        End If
                                    End If
                                End If
                                ' This is the reversed reading for the end-point branch, as in
                                ' KenkokuSetugo1. Start y below end y makes the joint the higher-y
                                ' end, sending it to columns 4, 5, 29 and 31.
                                If SharedState.CadData(ll, 2) < SharedState.CadData(ll, 4) Then
                                    If SharedState.CadData(ll, 20) = 0 Then
                                        SharedState.KenkokuSetugo2(zz + 1, 4) = SharedState.CadData(ll, 65)
                                        SharedState.KenkokuSetugo2(zz + 1, 5) = 30 + SharedState.CadData(ll, 13)
                                    End If
                                    SharedState.KenkokuSetugo2(zz + 1, 29) = SharedState.CadData(ll, 16)
                                    If Val(SharedState.CadData(ll, 39)) = 0 Or Val(SharedState.CadData(ll, 39)) = SharedState.構造横階高(2) Then
                                        SharedState.KenkokuSetugo2(zz + 1, 31) = SharedState.構造横階高(2)
                                    Else
                                        SharedState.KenkokuSetugo2(zz + 1, 31) = SharedState.CadData(ll, 39)
                                    End If
                                Else
                                    If SharedState.CadData(ll, 20) = 0 Then
                                        SharedState.KenkokuSetugo2(zz + 1, 2) = SharedState.CadData(ll, 65)
                                        SharedState.KenkokuSetugo2(zz + 1, 3) = 30 + SharedState.CadData(ll, 13)
                                    End If
                                    SharedState.KenkokuSetugo2(zz + 1, 28) = SharedState.CadData(ll, 16)
                                    If Val(SharedState.CadData(ll, 39)) = 0 Or Val(SharedState.CadData(ll, 39)) = SharedState.構造横階高(2) Then
                                        SharedState.KenkokuSetugo2(zz + 1, 30) = SharedState.構造横階高(2)
                                    Else
                                        SharedState.KenkokuSetugo2(zz + 1, 30) = SharedState.CadData(ll, 39)
                                    End If
                                End If
s9:
                                SharedState.KenkokuSetugo2(zz + 1, 15) = Messages.isr()
                            ElseIf ((SharedState.CadData(ll, 0) = 4 Or SharedState.CadData(ll, 0) = 41) And (SharedState.CadData(ll, 1) >= ((SharedState.CadData(ll, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * gg + SharedState.NanameSinData(SharedState.NTori, 1)) - (SharedState.SakuzuGosa) And SharedState.CadData(ll, 1) <= ((SharedState.CadData(ll, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * gg + SharedState.NanameSinData(SharedState.NTori, 1)) + SharedState.SakuzuGosa And SharedState.CadData(ll, 2) >= (Val(listBox3.Items(zz).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(ll, 2) <= (Val(listBox3.Items(zz).ToString) - 500000) / 10 + SharedState.SakuzuGosa)) Or (SharedState.CadData(ll, 3) >= ((SharedState.CadData(ll, 4) - SharedState.NanameSinData(SharedState.NTori, 2)) * gg + SharedState.NanameSinData(SharedState.NTori, 1)) - (SharedState.SakuzuGosa) And SharedState.CadData(ll, 3) <= ((SharedState.CadData(ll, 4) - SharedState.NanameSinData(SharedState.NTori, 2)) * gg + SharedState.NanameSinData(SharedState.NTori, 1)) + SharedState.SakuzuGosa And SharedState.CadData(ll, 4) >= (Val(listBox3.Items(zz).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(ll, 4) <= (Val(listBox3.Items(zz).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                For dd = 1 To SharedState.SinCount
                                    If (SharedState.SinData(dd, 0) = 2 And SharedState.SinData(dd, 2) >= (Val(listBox3.Items(zz).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(dd, 2) <= (Val(listBox3.Items(zz).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                        SharedState.KenkokuSetugo2(zz + 1, 0) = SharedState.SinData(dd, 9)
                                        SharedState.KenkokuSetugo2(zz + 1, 20) = SharedState.SinData(dd, 18)
                                    End If
                                Next dd
                                ' Column 1 again takes the start x when both ends qualify, and the
                                ' end x otherwise.
                                If (SharedState.CadData(ll, 1) >= ((SharedState.CadData(ll, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * gg + SharedState.NanameSinData(SharedState.NTori, 1)) - (SharedState.SakuzuGosa) And SharedState.CadData(ll, 1) <= ((SharedState.CadData(ll, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * gg + SharedState.NanameSinData(SharedState.NTori, 1)) + SharedState.SakuzuGosa) And (SharedState.CadData(ll, 2) >= (Val(listBox3.Items(zz).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(ll, 2) <= (Val(listBox3.Items(zz).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                    SharedState.KenkokuSetugo2(zz + 1, 1) = SharedState.CadData(ll, 1)
                                Else
                                    SharedState.KenkokuSetugo2(zz + 1, 1) = SharedState.CadData(ll, 3)
                                End If
                                SharedState.KenkokuSetugo2(zz + 1, 16) = (Val(listBox3.Items(zz).ToString) - 500000) / 10
                                SharedState.KenkokuSetugo2(zz + 1, 18) = 4
                                SharedState.KenkokuSetugo2(zz + 1, 15) = Messages.isr()
                            ElseIf (SharedState.CadData(ll, 0) = 6 And SharedState.CadData(ll, 1) >= ((SharedState.CadData(ll, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * gg + SharedState.NanameSinData(SharedState.NTori, 1)) - (SharedState.SakuzuGosa) And SharedState.CadData(ll, 1) <= ((SharedState.CadData(ll, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * gg + SharedState.NanameSinData(SharedState.NTori, 1)) + SharedState.SakuzuGosa) And (SharedState.CadData(ll, 2) >= (Val(listBox3.Items(zz).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(ll, 2) <= (Val(listBox3.Items(zz).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                For dd = 1 To SharedState.SinCount
                                    If (SharedState.SinData(dd, 0) = 2 And SharedState.SinData(dd, 2) >= (Val(listBox3.Items(zz).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(dd, 2) <= (Val(listBox3.Items(zz).ToString) - 500000) / 10 + SharedState.SakuzuGosa) Then
                                        SharedState.KenkokuSetugo2(zz + 1, 0) = SharedState.SinData(dd, 9)
                                        SharedState.KenkokuSetugo2(zz + 1, 20) = SharedState.SinData(dd, 18)
                                    End If
                                Next dd
                                SharedState.KenkokuSetugo2(zz + 1, 1) = SharedState.CadData(ll, 1)
                                SharedState.KenkokuSetugo2(zz + 1, 16) = (Val(listBox3.Items(zz).ToString) - 500000) / 10
                                SharedState.KenkokuSetugo2(zz + 1, 18) = 4
                                ' Like every other branch, this one ends by writing column 15, so
                                ' any row met by at least one matching line has column 15 set by
                                ' that line's Messages.isr() call.
                                SharedState.KenkokuSetugo2(zz + 1, 15) = Messages.isr()
                            End If
                        End If
                    End If
                Next ll
            Next zz
        End If

    End Sub
End Class
End Namespace
