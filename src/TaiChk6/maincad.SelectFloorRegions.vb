' Lets the user pick a floor region on the CAD form by clicking inside it, with one routine for
' the type-13 groups and one for the type-14 groups. Each routine walks the group numbers in order
' and rescans every CadData row to build that group's axis-aligned bounding box in the shared
' WCoordX1/X2/Y1/Y2 fields. It then tests the click point (ClickX, BaseOffset) against that box.
' The first group whose box strictly contains the point becomes the selection, and the routine
' enables attribute editing. When no box contains the point, the selected-group counter and
' _pendingLineCount are reset to 0.
Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Selects the type-13 group under the click and stores its number in SentakuYukaGoseiCount, or
    ''' 0 if there is none. Each group costs a full pass over all LineCount rows, so the total work
    ''' is YukaGoseiCount × LineCount. On a hit the WCoord fields keep the selected group's box. On
    ''' a miss they keep the box of the last group that had any rows, or are left unchanged if no
    ''' group had rows.
    ''' </summary>
    Private Sub SelectYukaGosei()
        ' Runs on every call, before the search, whether or not anything ends up selected.
        ApplyCadColors()
        ' Groups are numbered from 1 and tested in ascending order, so where boxes overlap the
        ' lowest group number wins.
        For i = 1 To StructuralCalc.SharedState.YukaGoseiCount
            Dim j As Integer
            ' Becomes 1 once the first matching row has seeded the box. It stays 0 for a group
            ' with no rows on this floor, and such a group is skipped instead of being tested
            ' against the leftover WCoord values of an earlier group.
            Dim ka As Integer = 0
            For j = 1 To StructuralCalc.SharedState.LineCount
                ' A row belongs to group i when column 9 holds the group number, column 8 equals
                ' the current Kaisu and column 0 is type 13. Rows start at index 1, and columns
                ' 1–2 and 3–4 are the two endpoints (x, y) of the row's segment.
                If StructuralCalc.SharedState.CadData(j, 9) = i And StructuralCalc.SharedState.CadData(j, 8) = StructuralCalc.SharedState.Kaisu And StructuralCalc.SharedState.CadData(j, 0) = 13 Then
                    ' The first matching row sets the box directly. Each endpoint pair is ordered
                    ' so that X1 ≤ X2 and Y1 ≤ Y2 whatever direction the segment was drawn in. For
                    ' example, a segment from (10,20) to (5,40) gives X 5..10 and Y 20..40.
                    If ka = 0 Then
                        If StructuralCalc.SharedState.CadData(j, 1) <= StructuralCalc.SharedState.CadData(j, 3) Then
                            StructuralCalc.SharedState.WCoordX1 = StructuralCalc.SharedState.CadData(j, 1)
                            StructuralCalc.SharedState.WCoordX2 = StructuralCalc.SharedState.CadData(j, 3)
                        Else
                            StructuralCalc.SharedState.WCoordX2 = StructuralCalc.SharedState.CadData(j, 1)
                            StructuralCalc.SharedState.WCoordX1 = StructuralCalc.SharedState.CadData(j, 3)
                        End If
                        If StructuralCalc.SharedState.CadData(j, 2) <= StructuralCalc.SharedState.CadData(j, 4) Then
                            StructuralCalc.SharedState.WCoordY1 = StructuralCalc.SharedState.CadData(j, 2)
                            StructuralCalc.SharedState.WCoordY2 = StructuralCalc.SharedState.CadData(j, 4)
                        Else
                            StructuralCalc.SharedState.WCoordY2 = StructuralCalc.SharedState.CadData(j, 2)
                            StructuralCalc.SharedState.WCoordY1 = StructuralCalc.SharedState.CadData(j, 4)
                        End If
                        ' From now on, later rows of this group only widen the box and never
                        ' replace it.
                        ka = 1
                    Else
                        ' Widens the box with the next row, after ordering that row's endpoints
                        ' the same way. Continuing the example, a segment from (8,50) to (12,30)
                        ' leaves X1 at 5 and raises X2 to 12. Its y values are reversed, so the
                        ' code compares 30 with Y1 (20 stays) and 50 with Y2 (raised to 50),
                        ' giving a box of 5..12 by 20..50.
                        If StructuralCalc.SharedState.CadData(j, 1) <= StructuralCalc.SharedState.CadData(j, 3) Then
                            If StructuralCalc.SharedState.WCoordX1 > StructuralCalc.SharedState.CadData(j, 1) Then StructuralCalc.SharedState.WCoordX1 = StructuralCalc.SharedState.CadData(j, 1)
                            If StructuralCalc.SharedState.WCoordX2 < StructuralCalc.SharedState.CadData(j, 3) Then StructuralCalc.SharedState.WCoordX2 = StructuralCalc.SharedState.CadData(j, 3)
                        Else
                            If StructuralCalc.SharedState.WCoordX1 > StructuralCalc.SharedState.CadData(j, 3) Then StructuralCalc.SharedState.WCoordX1 = StructuralCalc.SharedState.CadData(j, 3)
                            If StructuralCalc.SharedState.WCoordX2 < StructuralCalc.SharedState.CadData(j, 1) Then StructuralCalc.SharedState.WCoordX2 = StructuralCalc.SharedState.CadData(j, 1)
                        End If
                        ' Y is handled separately from X, because a segment can run forward in one
                        ' axis and backward in the other.
                        If StructuralCalc.SharedState.CadData(j, 2) <= StructuralCalc.SharedState.CadData(j, 4) Then
                            If StructuralCalc.SharedState.WCoordY1 > StructuralCalc.SharedState.CadData(j, 2) Then StructuralCalc.SharedState.WCoordY1 = StructuralCalc.SharedState.CadData(j, 2)
                            If StructuralCalc.SharedState.WCoordY2 < StructuralCalc.SharedState.CadData(j, 4) Then StructuralCalc.SharedState.WCoordY2 = StructuralCalc.SharedState.CadData(j, 4)
                        Else
                            If StructuralCalc.SharedState.WCoordY1 > StructuralCalc.SharedState.CadData(j, 4) Then StructuralCalc.SharedState.WCoordY1 = StructuralCalc.SharedState.CadData(j, 4)
                            If StructuralCalc.SharedState.WCoordY2 < StructuralCalc.SharedState.CadData(j, 2) Then StructuralCalc.SharedState.WCoordY2 = StructuralCalc.SharedState.CadData(j, 2)
                        End If
                    End If
                End If
            Next j
            ' Only groups that had at least one row on this floor are tested, so a group with no
            ' rows can never be selected.
            If ka <> 0 Then
                ' The test uses strict comparisons, so a click exactly on an edge selects nothing.
                ' BaseOffset is compared with the Y range and serves as the click's y coordinate.
                ' With the box 5..12 by 20..50, a click at (7,30) selects the group, but one at
                ' (5,30) or (7,50) does not.
                If (StructuralCalc.SharedState.WCoordX1 < ClickX) And (ClickX < StructuralCalc.SharedState.WCoordX2) And (StructuralCalc.SharedState.WCoordY1 < BaseOffset) And (BaseOffset < StructuralCalc.SharedState.WCoordY2) Then
                    ' Records the hit group's number for the code that later edits or reads this
                    ' group's attributes.
                    StructuralCalc.SharedState.SentakuYukaGoseiCount = i
                    Dim sottxt As String
                    If StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 10) = 1 Then
                        sottxt = StructuralCalc.Messages.iqy
                    End If
                    If StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 10) = 2 Then
                        sottxt = StructuralCalc.Messages.iqz
                    End If
                    If StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 10) = 3 Then
                        sottxt = StructuralCalc.Messages.ira
                    End If
                    If StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 10) = 4 Then
                        sottxt = StructuralCalc.Messages.irb
                    End If
                    If StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 10) = 5 Then
                        sottxt = StructuralCalc.Messages.irc
                    End If
                    If StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 10) = 6 Then
                        sottxt = StructuralCalc.Messages.ird
                    End If
                    If StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 10) = 7 Then
                        sottxt = StructuralCalc.Messages.ire
                    End If
                    If StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 10) = 8 Then
                        sottxt = StructuralCalc.Messages.irf
                    End If
                    If StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 10) = 9 Then
                        sottxt = StructuralCalc.Messages.irg
                    End If
                    If StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 10) = 10 Then
                        sottxt = StructuralCalc.Messages.irh
                    End If
                    If StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 10) = 11 Then
                        sottxt = StructuralCalc.Messages.iri
                    End If
                    If StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 10) = 12 Then
                        sottxt = StructuralCalc.Messages.irj
                    End If
                    If StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 10) = 13 Then
                        sottxt = StructuralCalc.Messages.irk
                    End If
                    If StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 10) = 14 Then
                        sottxt = StructuralCalc.Messages.qib
                    End If
                    If StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 10) = 15 Then
                        sottxt = StructuralCalc.Messages.irl
                    End If
                    If StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 10) = 16 Then
                        sottxt = StructuralCalc.Messages.irm
                    End If
                    If StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 10) = 17 Then
                        sottxt = ""
                    End If
                    If StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 10) = 18 Then
                        sottxt = StructuralCalc.Messages.irp
                    End If
                    If StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 10) = 19 Then
                        sottxt = StructuralCalc.Messages.irq
                    End If
                    If StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 10) = 20 Then
                        sottxt = StructuralCalc.Messages.irr
                    End If
                    If StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 10) = 21 Then
                        sottxt = StructuralCalc.Messages.irs
                    End If
                    If StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 10) = 22 Then
                        sottxt = StructuralCalc.Messages.irt
                    End If
                    属性編集ToolStripMenuItem.Enabled = True
                    ' Marks that a selection exists. The miss path below does not clear this flag,
                    ' so a value set by an earlier call survives a miss.
                    StructuralCalc.SharedState.SentakuZumiChk = True
                    ' Returns at the first hit, so later groups are not examined and
                    ' _pendingLineCount is left as it was.
                    Exit Sub
                End If
            End If
        Next i
        ' Runs only when no group contained the click, and clears the selection so that 0 means no
        ' type-13 group is chosen.
        StructuralCalc.SharedState.SentakuYukaGoseiCount = 0
        ' A miss also resets this counter. Hits return before reaching this line and keep the
        ' previous value.
        _pendingLineCount = 0
    End Sub

    ''' <summary>
    ''' Selects the type-14 group under the click and stores its number in SentakuYukaKukakuCount,
    ''' or 0 if there is none. It follows the same bounding-box and strict-containment steps as
    ''' SelectYukaGosei. In addition, only rows whose column 6 equals FloorPartitionDirection are
    ''' counted. If FloorPartitionDirection is neither 1 nor 2, no row matches, every group is
    ''' skipped and the result is 0.
    ''' </summary>
    Private Sub SelectYukaKukaku()
        ' Applied before the search, whatever the outcome.
        ApplyCadColors()

        ' Groups are numbered from 1 and tested in ascending order over YukaKukakuCount, so the
        ' lowest-numbered containing box wins.
        For i = 1 To StructuralCalc.SharedState.YukaKukakuCount
            Dim j As Integer
            ' Stays 0 for a group with no qualifying rows, which keeps that group out of the
            ' containment test.
            Dim ka As Integer = 0
            For j = 1 To StructuralCalc.SharedState.LineCount
                ' Direction-1 rows: besides the group, floor (column 8 equals Kaisu) and type-14
                ' checks, column 6 must be 1. Rows of the same group with column 6 equal to 2 do
                ' not add to the box while direction 1 is active. The first qualifying row seeds
                ' the box with ordered endpoints, and later rows only widen it.
                If StructuralCalc.SharedState.FloorPartitionDirection = 1 And StructuralCalc.SharedState.CadData(j, 9) = i And StructuralCalc.SharedState.CadData(j, 8) = StructuralCalc.SharedState.Kaisu And StructuralCalc.SharedState.CadData(j, 0) = 14 And StructuralCalc.SharedState.CadData(j, 6) = 1 Then
                    If ka = 0 Then
                        If StructuralCalc.SharedState.CadData(j, 1) <= StructuralCalc.SharedState.CadData(j, 3) Then
                            StructuralCalc.SharedState.WCoordX1 = StructuralCalc.SharedState.CadData(j, 1)
                            StructuralCalc.SharedState.WCoordX2 = StructuralCalc.SharedState.CadData(j, 3)
                        Else
                            StructuralCalc.SharedState.WCoordX2 = StructuralCalc.SharedState.CadData(j, 1)
                            StructuralCalc.SharedState.WCoordX1 = StructuralCalc.SharedState.CadData(j, 3)
                        End If
                        If StructuralCalc.SharedState.CadData(j, 2) <= StructuralCalc.SharedState.CadData(j, 4) Then
                            StructuralCalc.SharedState.WCoordY1 = StructuralCalc.SharedState.CadData(j, 2)
                            StructuralCalc.SharedState.WCoordY2 = StructuralCalc.SharedState.CadData(j, 4)
                        Else
                            StructuralCalc.SharedState.WCoordY2 = StructuralCalc.SharedState.CadData(j, 2)
                            StructuralCalc.SharedState.WCoordY1 = StructuralCalc.SharedState.CadData(j, 4)
                        End If
                        ka = 1
                    Else
                        If StructuralCalc.SharedState.CadData(j, 1) <= StructuralCalc.SharedState.CadData(j, 3) Then
                            If StructuralCalc.SharedState.WCoordX1 > StructuralCalc.SharedState.CadData(j, 1) Then StructuralCalc.SharedState.WCoordX1 = StructuralCalc.SharedState.CadData(j, 1)
                            If StructuralCalc.SharedState.WCoordX2 < StructuralCalc.SharedState.CadData(j, 3) Then StructuralCalc.SharedState.WCoordX2 = StructuralCalc.SharedState.CadData(j, 3)
                        Else
                            If StructuralCalc.SharedState.WCoordX1 > StructuralCalc.SharedState.CadData(j, 3) Then StructuralCalc.SharedState.WCoordX1 = StructuralCalc.SharedState.CadData(j, 3)
                            If StructuralCalc.SharedState.WCoordX2 < StructuralCalc.SharedState.CadData(j, 1) Then StructuralCalc.SharedState.WCoordX2 = StructuralCalc.SharedState.CadData(j, 1)
                        End If
                        If StructuralCalc.SharedState.CadData(j, 2) <= StructuralCalc.SharedState.CadData(j, 4) Then
                            If StructuralCalc.SharedState.WCoordY1 > StructuralCalc.SharedState.CadData(j, 2) Then StructuralCalc.SharedState.WCoordY1 = StructuralCalc.SharedState.CadData(j, 2)
                            If StructuralCalc.SharedState.WCoordY2 < StructuralCalc.SharedState.CadData(j, 4) Then StructuralCalc.SharedState.WCoordY2 = StructuralCalc.SharedState.CadData(j, 4)
                        Else
                            If StructuralCalc.SharedState.WCoordY1 > StructuralCalc.SharedState.CadData(j, 4) Then StructuralCalc.SharedState.WCoordY1 = StructuralCalc.SharedState.CadData(j, 4)
                            If StructuralCalc.SharedState.WCoordY2 < StructuralCalc.SharedState.CadData(j, 2) Then StructuralCalc.SharedState.WCoordY2 = StructuralCalc.SharedState.CadData(j, 2)
                        End If
                    End If
                ElseIf StructuralCalc.SharedState.FloorPartitionDirection = 2 And StructuralCalc.SharedState.CadData(j, 9) = i And StructuralCalc.SharedState.CadData(j, 8) = StructuralCalc.SharedState.Kaisu And StructuralCalc.SharedState.CadData(j, 0) = 14 And StructuralCalc.SharedState.CadData(j, 6) = 2 Then
                    If ka = 0 Then
                        If StructuralCalc.SharedState.CadData(j, 1) <= StructuralCalc.SharedState.CadData(j, 3) Then
                            StructuralCalc.SharedState.WCoordX1 = StructuralCalc.SharedState.CadData(j, 1)
                            StructuralCalc.SharedState.WCoordX2 = StructuralCalc.SharedState.CadData(j, 3)
                        Else
                            StructuralCalc.SharedState.WCoordX2 = StructuralCalc.SharedState.CadData(j, 1)
                            StructuralCalc.SharedState.WCoordX1 = StructuralCalc.SharedState.CadData(j, 3)
                        End If
                        If StructuralCalc.SharedState.CadData(j, 2) <= StructuralCalc.SharedState.CadData(j, 4) Then
                            StructuralCalc.SharedState.WCoordY1 = StructuralCalc.SharedState.CadData(j, 2)
                            StructuralCalc.SharedState.WCoordY2 = StructuralCalc.SharedState.CadData(j, 4)
                        Else
                            StructuralCalc.SharedState.WCoordY2 = StructuralCalc.SharedState.CadData(j, 2)
                            StructuralCalc.SharedState.WCoordY1 = StructuralCalc.SharedState.CadData(j, 4)
                        End If
                        ka = 1
                    Else
                        If StructuralCalc.SharedState.CadData(j, 1) <= StructuralCalc.SharedState.CadData(j, 3) Then
                            If StructuralCalc.SharedState.WCoordX1 > StructuralCalc.SharedState.CadData(j, 1) Then StructuralCalc.SharedState.WCoordX1 = StructuralCalc.SharedState.CadData(j, 1)
                            If StructuralCalc.SharedState.WCoordX2 < StructuralCalc.SharedState.CadData(j, 3) Then StructuralCalc.SharedState.WCoordX2 = StructuralCalc.SharedState.CadData(j, 3)
                        Else
                            If StructuralCalc.SharedState.WCoordX1 > StructuralCalc.SharedState.CadData(j, 3) Then StructuralCalc.SharedState.WCoordX1 = StructuralCalc.SharedState.CadData(j, 3)
                            If StructuralCalc.SharedState.WCoordX2 < StructuralCalc.SharedState.CadData(j, 1) Then StructuralCalc.SharedState.WCoordX2 = StructuralCalc.SharedState.CadData(j, 1)
                        End If
                        If StructuralCalc.SharedState.CadData(j, 2) <= StructuralCalc.SharedState.CadData(j, 4) Then
                            If StructuralCalc.SharedState.WCoordY1 > StructuralCalc.SharedState.CadData(j, 2) Then StructuralCalc.SharedState.WCoordY1 = StructuralCalc.SharedState.CadData(j, 2)
                            If StructuralCalc.SharedState.WCoordY2 < StructuralCalc.SharedState.CadData(j, 4) Then StructuralCalc.SharedState.WCoordY2 = StructuralCalc.SharedState.CadData(j, 4)
                        Else
                            If StructuralCalc.SharedState.WCoordY1 > StructuralCalc.SharedState.CadData(j, 4) Then StructuralCalc.SharedState.WCoordY1 = StructuralCalc.SharedState.CadData(j, 4)
                            If StructuralCalc.SharedState.WCoordY2 < StructuralCalc.SharedState.CadData(j, 2) Then StructuralCalc.SharedState.WCoordY2 = StructuralCalc.SharedState.CadData(j, 2)
                        End If
                    End If
                End If
            Next j
            ' Skips groups that had no qualifying rows for the current direction and floor.
            If ka <> 0 Then
                ' Strict containment again, with ClickX as the x coordinate and BaseOffset as the
                ' y coordinate. A click exactly on the boundary of the box does not select the
                ' group.
                If (StructuralCalc.SharedState.WCoordX1 < ClickX) And (ClickX < StructuralCalc.SharedState.WCoordX2) And (StructuralCalc.SharedState.WCoordY1 < BaseOffset) And (BaseOffset < StructuralCalc.SharedState.WCoordY2) Then
                    ' Stores the hit group number and enables attribute editing. The WCoord fields
                    ' then hold this group's box when the routine returns.
                    StructuralCalc.SharedState.SentakuYukaKukakuCount = i
                    属性編集ToolStripMenuItem.Enabled = True
                    StructuralCalc.SharedState.SentakuZumiChk = True
                    Exit Sub
                End If
            End If
        Next i

        ' Reached only on a miss. It clears the type-14 selection and resets _pendingLineCount but
        ' leaves SentakuZumiChk unchanged.
        StructuralCalc.SharedState.SentakuYukaKukakuCount = 0
        _pendingLineCount = 0
    End Sub
End Class
End Namespace
