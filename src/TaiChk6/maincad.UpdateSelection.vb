' Turns a dragged rectangle into a selection over the shared drawing data in
' StructuralCalc.SharedState. It reads the corner fields XStart, XEnd, YStart and YEnd, and the
' mode pair WorkSentakuSyile and WorkStyle. Depending on the mode it does one of three things: it
' deletes enclosed NanameSinData rows and compacts the rest, it collects distinct enclosed points
' into SankakuData, or it takes whole CadData rows as hits and marks them in place or moves them
' into SavedCadData. The point count wsb and the row count hitCount then decide the ending: a
' hand-off to ProcessCadData, publishing the point list, or a redraw with a beep.
Imports Microsoft.VisualBasic.PowerPacks
Imports System.Runtime.InteropServices
Imports Microsoft.Win32

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no parameters and returns nothing. All input comes from the corner fields and
    ''' SharedState, so the corners must already hold the final drag positions when this is called.
    ''' All output goes back into SharedState, SavedCadData, _pendingLineCount and the menu items.
    ''' </summary>
    Private Sub UpdateSelection()
        ' Counts the distinct points found by the point-collecting modes. It keeps counting past
        ' 100 even though only the first 100 points are stored, and it is clamped to 100 only when
        ' it is published at the end.
        Dim wsb As Integer = 0
        ' Cleared first so that a count left over from an earlier call cannot satisfy the
        ' "_pendingLineCount > 0" test at the end when this call finds nothing.
        _pendingLineCount = 0

        ' Orders the corners so that WCoordX1 <= WCoordX2 and WCoordY1 <= WCoordY2, whichever way
        ' the rectangle was dragged. For example, XStart = 50 and XEnd = 10 give WCoordX1 = 10 and
        ' WCoordX2 = 50. Every containment test below depends on this order.
        If XStart < XEnd Then
            StructuralCalc.SharedState.WCoordX1 = XStart
            StructuralCalc.SharedState.WCoordX2 = XEnd
        Else
            ' Equal corners also land here. The rectangle then has zero width, and because every
            ' test below is strict, nothing can be inside it.
            StructuralCalc.SharedState.WCoordX1 = XEnd
            StructuralCalc.SharedState.WCoordX2 = XStart
        End If
        ' Same ordering for Y: YStart = 70 and YEnd = 30 give WCoordY1 = 30 and WCoordY2 = 70.
        If YStart < YEnd Then
            StructuralCalc.SharedState.WCoordY1 = YStart
            StructuralCalc.SharedState.WCoordY2 = YEnd
        Else
            StructuralCalc.SharedState.WCoordY1 = YEnd
            StructuralCalc.SharedState.WCoordY2 = YStart
        End If

        ' wi walks the rows of the data table, and wj walks the columns or the collected point
        ' list. hitCount counts rows taken as hits, except in mode 2, where it ends as the number
        ' of rows kept.
        Dim wi, wj, hitCount As Integer
        ' Mode 2 works on NanameSinData instead of CadData. It deletes the enclosed rows and
        ' compacts the rest, and it never touches wsb.
        If StructuralCalc.SharedState.WorkSentakuSyile = 2 Then
            ' With no rows there is nothing to delete or compact, so the whole ending (hand-off,
            ' redraw, beep, flags) is skipped.
            If StructuralCalc.SharedState.NanameSinCount = 0 Then
                Exit Sub
            End If
            ' Rows are 1-based, from 1 to NanameSinCount inclusive.
            For wi = 1 To StructuralCalc.SharedState.NanameSinCount
                ' Only rows whose column 0 is 3 or 4 are eligible. Both endpoints, (column 1,
                ' column 2) and (column 3, column 4), must lie strictly inside the rectangle. A
                ' line with one end outside, or an end exactly on an edge, is left alone.
                If (StructuralCalc.SharedState.NanameSinData(wi, 0) = 3 Or StructuralCalc.SharedState.NanameSinData(wi, 0) = 4) And _
                    StructuralCalc.SharedState.WCoordX1 < StructuralCalc.SharedState.NanameSinData(wi, 1) And StructuralCalc.SharedState.WCoordX2 > StructuralCalc.SharedState.NanameSinData(wi, 1) And StructuralCalc.SharedState.WCoordX1 < StructuralCalc.SharedState.NanameSinData(wi, 3) And StructuralCalc.SharedState.WCoordX2 > StructuralCalc.SharedState.NanameSinData(wi, 3) And _
                    StructuralCalc.SharedState.WCoordY1 < StructuralCalc.SharedState.NanameSinData(wi, 2) And StructuralCalc.SharedState.WCoordY2 > StructuralCalc.SharedState.NanameSinData(wi, 2) And StructuralCalc.SharedState.WCoordY1 < StructuralCalc.SharedState.NanameSinData(wi, 4) And StructuralCalc.SharedState.WCoordY2 > StructuralCalc.SharedState.NanameSinData(wi, 4) Then
                    ' Zeroing all ten columns sets column 0 to 0, and the compaction pass below
                    ' uses that to drop the row.
                    For wj = 0 To 9
                        StructuralCalc.SharedState.NanameSinData(wi, wj) = 0
                    Next
                End If
            Next
            ' Second pass: moves the surviving rows so they are contiguous from row 1, using
            ' SavedCadData as scratch space.
            hitCount = 0
            ' The scratch table is wiped first so that rows beyond the new count do not carry
            ' values from an earlier use.
            If SavedCadData IsNot Nothing Then
                Array.Clear(SavedCadData, 0, SavedCadData.Length)
            End If
            ' Any row whose column 0 is not 3 or 4, including every row just zeroed, is not copied
            ' and so disappears in the compaction. Example: rows of type 3, 0 and 4 become kept
            ' rows 1 and 2, and the count becomes 2.
            For wi = 1 To StructuralCalc.SharedState.NanameSinCount
                If (StructuralCalc.SharedState.NanameSinData(wi, 0) = 3 Or StructuralCalc.SharedState.NanameSinData(wi, 0) = 4) Then
                    ' Here hitCount counts rows kept, not rows deleted, and that is the value the
                    ' ending below sees.
                    hitCount = hitCount + 1
                    For wj = 0 To 9
                        SavedCadData(hitCount, wj) = StructuralCalc.SharedState.NanameSinData(wi, wj)
                        ' The source row is cleared as it is copied, so every row above the new
                        ' count ends up all zero.
                        StructuralCalc.SharedState.NanameSinData(wi, wj) = 0
                    Next
                End If
            Next
            ' The count shrinks to the number of kept rows before the copy-back, so only those
            ' rows are restored.
            StructuralCalc.SharedState.NanameSinCount = hitCount
            ' Copies the kept rows back into NanameSinData in their original relative order.
            For wi = 1 To StructuralCalc.SharedState.NanameSinCount
                For wj = 0 To 9
                    ' SavedCadData still holds these rows after the copy-back; it is only wiped at
                    ' the start of the next mode 2 call.
                    StructuralCalc.SharedState.NanameSinData(wi, wj) = SavedCadData(wi, wj)
                Next
            Next
        ElseIf StructuralCalc.SharedState.WorkSentakuSyile = 12 And StructuralCalc.SharedState.WorkStyle = 110 Then
            ' Mode 12 with WorkStyle 110 scans MensekiData and only collects points. hitCount
            ' stays 0, so the ending publishes the point list.
            hitCount = 0
            ' Reset here and never set again in this branch, so WWorkLine reads 0 after a mode 12
            ' call.
            StructuralCalc.SharedState.WWorkLine = 0
            ' wsb starts from 0, so each call rebuilds SankakuData from slot 1 and does not extend
            ' an earlier list.
            wsb = 0
            ' MensekiData rows are 0-based here (0 to MensekiCount - 1), unlike the 1-based
            ' NanameSinData and CadData loops.
            For wi = 0 To StructuralCalc.SharedState.MensekiCount - 1
                ' With SentakuZumiChk set, only rows whose column 9 equals 5 are considered.
                ' Otherwise, any row whose column 0 equals Kaisu is considered.
                If StructuralCalc.SharedState.SentakuZumiChk = True Then
                    ' Each row carries two points, (column 1, column 2) and (column 4, column 5),
                    ' and they are tested separately. A row with only one point inside the
                    ' rectangle contributes just that point.
                    If StructuralCalc.SharedState.MensekiData(wi, 0) = StructuralCalc.SharedState.Kaisu And StructuralCalc.SharedState.MensekiData(wi, 9) = 5 And StructuralCalc.SharedState.WCoordX1 < StructuralCalc.SharedState.MensekiData(wi, 1) And StructuralCalc.SharedState.WCoordX2 > StructuralCalc.SharedState.MensekiData(wi, 1) And StructuralCalc.SharedState.WCoordY1 < StructuralCalc.SharedState.MensekiData(wi, 2) And StructuralCalc.SharedState.WCoordY2 > StructuralCalc.SharedState.MensekiData(wi, 2) Then
                        ' The first point found goes straight into slot 1. SankakuData is used
                        ' from index 1, and only columns 1 and 2 are written.
                        If wsb = 0 Then
                            wsb = wsb + 1
                            ' Only slots 1 to 100 are written. wsb can grow past 100, and the
                            ' extra points are counted but not stored.
                            If wsb <= 100 Then
                                StructuralCalc.SharedState.SankakuData(wsb, 1) = StructuralCalc.SharedState.MensekiData(wi, 1)
                                StructuralCalc.SharedState.SankakuData(wsb, 2) = StructuralCalc.SharedState.MensekiData(wi, 2)
                            End If
                        Else
                            ' Linear duplicate check against every point collected so far. A point
                            ' counts as a duplicate only when both X and Y match exactly.
                            For wj = 1 To wsb
                                If StructuralCalc.SharedState.SankakuData(wj, 1) = StructuralCalc.SharedState.MensekiData(wi, 1) And StructuralCalc.SharedState.SankakuData(wj, 2) = StructuralCalc.SharedState.MensekiData(wi, 2) Then
                                    ' A duplicate first point jumps to the second-point test of
                                    ' the same row, not to the next row.
                                    GoTo lblMenseki1
                                End If
                            Next
                            ' A new point is appended after the last one. Example: with (10, 20)
                            ' in slot 1, a row point (30, 20) becomes slot 2 and wsb becomes 2,
                            ' while a second (10, 20) is skipped.
                            wsb = wsb + 1
                            If wsb <= 100 Then
                                StructuralCalc.SharedState.SankakuData(wsb, 1) = StructuralCalc.SharedState.MensekiData(wi, 1)
                                StructuralCalc.SharedState.SankakuData(wsb, 2) = StructuralCalc.SharedState.MensekiData(wi, 2)
                            End If
                        End If
                    End If
' Reached both by falling through and by the duplicate jump, so the second point is tested for
' every row.
lblMenseki1:
                    ' Second point of the row, columns 4 and 5, with the same Kaisu and column 9
                    ' filters as the first.
                    If StructuralCalc.SharedState.MensekiData(wi, 0) = StructuralCalc.SharedState.Kaisu And StructuralCalc.SharedState.MensekiData(wi, 9) = 5 And StructuralCalc.SharedState.WCoordX1 < StructuralCalc.SharedState.MensekiData(wi, 4) And StructuralCalc.SharedState.WCoordX2 > StructuralCalc.SharedState.MensekiData(wi, 4) And StructuralCalc.SharedState.WCoordY1 < StructuralCalc.SharedState.MensekiData(wi, 5) And StructuralCalc.SharedState.WCoordY2 > StructuralCalc.SharedState.MensekiData(wi, 5) Then
                        If wsb = 0 Then
                            wsb = wsb + 1
                            If wsb <= 100 Then
                                StructuralCalc.SharedState.SankakuData(wsb, 1) = StructuralCalc.SharedState.MensekiData(wi, 4)
                                StructuralCalc.SharedState.SankakuData(wsb, 2) = StructuralCalc.SharedState.MensekiData(wi, 5)
                            End If
                        Else
                            For wj = 1 To wsb
                                If StructuralCalc.SharedState.SankakuData(wj, 1) = StructuralCalc.SharedState.MensekiData(wi, 4) And StructuralCalc.SharedState.SankakuData(wj, 2) = StructuralCalc.SharedState.MensekiData(wi, 5) Then
                                    ' A duplicate second point ends work on this row.
                                    GoTo lblMensekiNext
                                End If
                            Next
                            wsb = wsb + 1
                            If wsb <= 100 Then
                                StructuralCalc.SharedState.SankakuData(wsb, 1) = StructuralCalc.SharedState.MensekiData(wi, 4)
                                StructuralCalc.SharedState.SankakuData(wsb, 2) = StructuralCalc.SharedState.MensekiData(wi, 5)
                            End If
                        End If
                    End If
                Else
                    ' Without SentakuZumiChk the column 9 filter is dropped. Otherwise this
                    ' matches the filtered block above.
                    If StructuralCalc.SharedState.MensekiData(wi, 0) = StructuralCalc.SharedState.Kaisu And StructuralCalc.SharedState.WCoordX1 < StructuralCalc.SharedState.MensekiData(wi, 1) And StructuralCalc.SharedState.WCoordX2 > StructuralCalc.SharedState.MensekiData(wi, 1) And StructuralCalc.SharedState.WCoordY1 < StructuralCalc.SharedState.MensekiData(wi, 2) And StructuralCalc.SharedState.WCoordY2 > StructuralCalc.SharedState.MensekiData(wi, 2) Then
                        If wsb = 0 Then
                            wsb = wsb + 1
                            If wsb <= 100 Then
                                StructuralCalc.SharedState.SankakuData(wsb, 1) = StructuralCalc.SharedState.MensekiData(wi, 1)
                                StructuralCalc.SharedState.SankakuData(wsb, 2) = StructuralCalc.SharedState.MensekiData(wi, 2)
                            End If
                        Else
                            For wj = 1 To wsb
                                If StructuralCalc.SharedState.SankakuData(wj, 1) = StructuralCalc.SharedState.MensekiData(wi, 1) And StructuralCalc.SharedState.SankakuData(wj, 2) = StructuralCalc.SharedState.MensekiData(wi, 2) Then
                                    ' A duplicate first point moves on to the second point of the
                                    ' same row.
                                    GoTo lblMenseki2
                                End If
                            Next
                            wsb = wsb + 1
                            If wsb <= 100 Then
                                StructuralCalc.SharedState.SankakuData(wsb, 1) = StructuralCalc.SharedState.MensekiData(wi, 1)
                                StructuralCalc.SharedState.SankakuData(wsb, 2) = StructuralCalc.SharedState.MensekiData(wi, 2)
                            End If
                        End If
                    End If
' Same role as lblMenseki1 for the unfiltered case.
lblMenseki2:
                    ' Second point of the row, not filtered by column 9.
                    If StructuralCalc.SharedState.MensekiData(wi, 0) = StructuralCalc.SharedState.Kaisu And StructuralCalc.SharedState.WCoordX1 < StructuralCalc.SharedState.MensekiData(wi, 4) And StructuralCalc.SharedState.WCoordX2 > StructuralCalc.SharedState.MensekiData(wi, 4) And StructuralCalc.SharedState.WCoordY1 < StructuralCalc.SharedState.MensekiData(wi, 5) And StructuralCalc.SharedState.WCoordY2 > StructuralCalc.SharedState.MensekiData(wi, 5) Then
                        If wsb = 0 Then
                            wsb = wsb + 1
                            If wsb <= 100 Then
                                StructuralCalc.SharedState.SankakuData(wsb, 1) = StructuralCalc.SharedState.MensekiData(wi, 4)
                                StructuralCalc.SharedState.SankakuData(wsb, 2) = StructuralCalc.SharedState.MensekiData(wi, 5)
                            End If
                        Else
                            For wj = 1 To wsb
                                If StructuralCalc.SharedState.SankakuData(wj, 1) = StructuralCalc.SharedState.MensekiData(wi, 4) And StructuralCalc.SharedState.SankakuData(wj, 2) = StructuralCalc.SharedState.MensekiData(wi, 5) Then
                                    GoTo lblMensekiNext
                                End If
                            Next
                            wsb = wsb + 1
                            If wsb <= 100 Then
                                StructuralCalc.SharedState.SankakuData(wsb, 1) = StructuralCalc.SharedState.MensekiData(wi, 4)
                                StructuralCalc.SharedState.SankakuData(wsb, 2) = StructuralCalc.SharedState.MensekiData(wi, 5)
                            End If
                        End If
                    End If
                End If
' Common end of each MensekiData row.
lblMensekiNext:
            Next
        Else
            ' All remaining modes scan CadData rows 1 to LineCount. Some collect endpoints into
            ' SankakuData as mode 12 does; others take whole rows as hits.
            hitCount = 0
            ' Reset so that, with WorkStyle 112, it ends up holding the first hit row, or 0 when
            ' there is none.
            StructuralCalc.SharedState.WWorkLine = 0
            ' Each branch inside either falls through to the hit handling at lbl or jumps to lbln
            ' to skip the row. The point-collecting branches always jump, so they never count a
            ' hit and hitCount stays 0 for them.
            For wi = 1 To StructuralCalc.SharedState.LineCount
                ' Mode 7 takes a row as a hit when column 8 equals Kaisu, column 0 is 11, and both
                ' endpoints are strictly inside the rectangle.
                If StructuralCalc.SharedState.WorkSentakuSyile = 7 Then
                    If StructuralCalc.SharedState.CadData(wi, 8) = StructuralCalc.SharedState.Kaisu And StructuralCalc.SharedState.CadData(wi, 0) = 11 And StructuralCalc.SharedState.WCoordX1 < StructuralCalc.SharedState.CadData(wi, 1) And StructuralCalc.SharedState.WCoordX2 > StructuralCalc.SharedState.CadData(wi, 1) And StructuralCalc.SharedState.WCoordX1 < StructuralCalc.SharedState.CadData(wi, 3) And StructuralCalc.SharedState.WCoordX2 > StructuralCalc.SharedState.CadData(wi, 3) And StructuralCalc.SharedState.WCoordY1 < StructuralCalc.SharedState.CadData(wi, 2) And StructuralCalc.SharedState.WCoordY2 > StructuralCalc.SharedState.CadData(wi, 2) And StructuralCalc.SharedState.WCoordY1 < StructuralCalc.SharedState.CadData(wi, 4) And StructuralCalc.SharedState.WCoordY2 > StructuralCalc.SharedState.CadData(wi, 4) Then
                    Else
                        ' The row is not fully enclosed or not of kind 11, so it is skipped.
                        GoTo lbln
                    End If
                Else
                    ' Mode 3 collects endpoints only when WorkStyle is 110. With any other
                    ' WorkStyle every row is skipped, so nothing is selected.
                    If StructuralCalc.SharedState.WorkSentakuSyile = 3 Then
                        If StructuralCalc.SharedState.WorkStyle = 110 Then
                            ' Only rows with column 0 = 1 qualify, and only while the 補助線表示 menu
                            ' item is checked; when it is unchecked, mode 3 collects nothing. The
                            ' start point (column 1, column 2) is tested on its own, so a line
                            ' crossing the rectangle edge can still add one endpoint.
                            If StructuralCalc.SharedState.CadData(wi, 8) = StructuralCalc.SharedState.Kaisu And (補助線表示ToolStripMenuItem.Checked = True And StructuralCalc.SharedState.CadData(wi, 0) = 1) And StructuralCalc.SharedState.WCoordX1 < StructuralCalc.SharedState.CadData(wi, 1) And StructuralCalc.SharedState.WCoordX2 > StructuralCalc.SharedState.CadData(wi, 1) And StructuralCalc.SharedState.WCoordY1 < StructuralCalc.SharedState.CadData(wi, 2) And StructuralCalc.SharedState.WCoordY2 > StructuralCalc.SharedState.CadData(wi, 2) Then
                                If wsb = 0 Then
                                    wsb = wsb + 1
                                    If wsb <= 100 Then
                                        StructuralCalc.SharedState.SankakuData(wsb, 1) = StructuralCalc.SharedState.CadData(wi, 1)
                                        StructuralCalc.SharedState.SankakuData(wsb, 2) = StructuralCalc.SharedState.CadData(wi, 2)
                                    End If
                                Else
                                    ' Points already collected, from this row or earlier ones, are
                                    ' not added again, so an endpoint shared by two lines is
                                    ' stored once.
                                    For wj = 1 To wsb
                                        If StructuralCalc.SharedState.SankakuData(wj, 1) = StructuralCalc.SharedState.CadData(wi, 1) And StructuralCalc.SharedState.SankakuData(wj, 2) = StructuralCalc.SharedState.CadData(wi, 2) Then
                                            ' A duplicate start point moves on to the end point of
                                            ' the same row.
                                            GoTo lblSkip3
                                        End If
                                    Next
                                    wsb = wsb + 1
                                    If wsb <= 100 Then
                                        StructuralCalc.SharedState.SankakuData(wsb, 1) = StructuralCalc.SharedState.CadData(wi, 1)
                                        StructuralCalc.SharedState.SankakuData(wsb, 2) = StructuralCalc.SharedState.CadData(wi, 2)
                                    End If
                                End If
                            End If
' Reached after the start-point test either way, so the end point is always tested.
lblSkip3:
                            ' End point of the line, columns 3 and 4, with the same filters.
                            If StructuralCalc.SharedState.CadData(wi, 8) = StructuralCalc.SharedState.Kaisu And (補助線表示ToolStripMenuItem.Checked = True And StructuralCalc.SharedState.CadData(wi, 0) = 1) And StructuralCalc.SharedState.WCoordX1 < StructuralCalc.SharedState.CadData(wi, 3) And StructuralCalc.SharedState.WCoordX2 > StructuralCalc.SharedState.CadData(wi, 3) And StructuralCalc.SharedState.WCoordY1 < StructuralCalc.SharedState.CadData(wi, 4) And StructuralCalc.SharedState.WCoordY2 > StructuralCalc.SharedState.CadData(wi, 4) Then
                                If wsb = 0 Then
                                    wsb = wsb + 1
                                    If wsb <= 100 Then
                                        StructuralCalc.SharedState.SankakuData(wsb, 1) = StructuralCalc.SharedState.CadData(wi, 3)
                                        StructuralCalc.SharedState.SankakuData(wsb, 2) = StructuralCalc.SharedState.CadData(wi, 4)
                                    End If
                                Else
                                    For wj = 1 To wsb
                                        If StructuralCalc.SharedState.SankakuData(wj, 1) = StructuralCalc.SharedState.CadData(wi, 3) And StructuralCalc.SharedState.SankakuData(wj, 2) = StructuralCalc.SharedState.CadData(wi, 4) Then
                                            ' A duplicate end point finishes the row without
                                            ' adding anything.
                                            GoTo lbln
                                        End If
                                    Next
                                    wsb = wsb + 1
                                    If wsb <= 100 Then
                                        StructuralCalc.SharedState.SankakuData(wsb, 1) = StructuralCalc.SharedState.CadData(wi, 3)
                                        StructuralCalc.SharedState.SankakuData(wsb, 2) = StructuralCalc.SharedState.CadData(wi, 4)
                                    End If
                                End If
                            End If
                            ' Point-collecting rows are never counted as hits, so the row ends
                            ' here whether or not a point was added.
                            GoTo lbln
                        Else
                            ' WorkStyle other than 110 in mode 3: the row is skipped
                            ' unconditionally.
                            GoTo lbln
                        End If
                    Else
                        ' Mode 0 with WorkStyle 110 also accepts rows with column 0 = 5, which do
                        ' not depend on the menu item; rows with column 0 = 1 still need it
                        ' checked. Mode 0 with any other WorkStyle falls through to the final
                        ' catch-all branch instead.
                        If StructuralCalc.SharedState.WorkSentakuSyile = 0 And StructuralCalc.SharedState.WorkStyle = 110 Then
                            ' Start point of a qualifying row, tested alone.
                            If StructuralCalc.SharedState.CadData(wi, 8) = StructuralCalc.SharedState.Kaisu And (StructuralCalc.SharedState.CadData(wi, 0) = 5 Or (補助線表示ToolStripMenuItem.Checked = True And StructuralCalc.SharedState.CadData(wi, 0) = 1)) And StructuralCalc.SharedState.WCoordX1 < StructuralCalc.SharedState.CadData(wi, 1) And StructuralCalc.SharedState.WCoordX2 > StructuralCalc.SharedState.CadData(wi, 1) And StructuralCalc.SharedState.WCoordY1 < StructuralCalc.SharedState.CadData(wi, 2) And StructuralCalc.SharedState.WCoordY2 > StructuralCalc.SharedState.CadData(wi, 2) Then
                                If wsb = 0 Then
                                    wsb = wsb + 1
                                    If wsb <= 100 Then
                                        StructuralCalc.SharedState.SankakuData(wsb, 1) = StructuralCalc.SharedState.CadData(wi, 1)
                                        StructuralCalc.SharedState.SankakuData(wsb, 2) = StructuralCalc.SharedState.CadData(wi, 2)
                                    End If
                                Else
                                    For wj = 1 To wsb
                                        If StructuralCalc.SharedState.SankakuData(wj, 1) = StructuralCalc.SharedState.CadData(wi, 1) And StructuralCalc.SharedState.SankakuData(wj, 2) = StructuralCalc.SharedState.CadData(wi, 2) Then
                                            ' A duplicate start point moves on to the end point.
                                            GoTo lblSkip0
                                        End If
                                    Next
                                    wsb = wsb + 1
                                    If wsb <= 100 Then
                                        StructuralCalc.SharedState.SankakuData(wsb, 1) = StructuralCalc.SharedState.CadData(wi, 1)
                                        StructuralCalc.SharedState.SankakuData(wsb, 2) = StructuralCalc.SharedState.CadData(wi, 2)
                                    End If
                                End If
                            End If
' Reached after the start-point test either way.
lblSkip0:
                            ' End point, columns 3 and 4, with the same kind filter.
                            If StructuralCalc.SharedState.CadData(wi, 8) = StructuralCalc.SharedState.Kaisu And (StructuralCalc.SharedState.CadData(wi, 0) = 5 Or (補助線表示ToolStripMenuItem.Checked = True And StructuralCalc.SharedState.CadData(wi, 0) = 1)) And StructuralCalc.SharedState.WCoordX1 < StructuralCalc.SharedState.CadData(wi, 3) And StructuralCalc.SharedState.WCoordX2 > StructuralCalc.SharedState.CadData(wi, 3) And StructuralCalc.SharedState.WCoordY1 < StructuralCalc.SharedState.CadData(wi, 4) And StructuralCalc.SharedState.WCoordY2 > StructuralCalc.SharedState.CadData(wi, 4) Then
                                If wsb = 0 Then
                                    wsb = wsb + 1
                                    If wsb <= 100 Then
                                        StructuralCalc.SharedState.SankakuData(wsb, 1) = StructuralCalc.SharedState.CadData(wi, 3)
                                        StructuralCalc.SharedState.SankakuData(wsb, 2) = StructuralCalc.SharedState.CadData(wi, 4)
                                    End If
                                Else
                                    For wj = 1 To wsb
                                        If StructuralCalc.SharedState.SankakuData(wj, 1) = StructuralCalc.SharedState.CadData(wi, 3) And StructuralCalc.SharedState.SankakuData(wj, 2) = StructuralCalc.SharedState.CadData(wi, 4) Then
                                            GoTo lbln
                                        End If
                                    Next
                                    wsb = wsb + 1
                                    If wsb <= 100 Then
                                        StructuralCalc.SharedState.SankakuData(wsb, 1) = StructuralCalc.SharedState.CadData(wi, 3)
                                        StructuralCalc.SharedState.SankakuData(wsb, 2) = StructuralCalc.SharedState.CadData(wi, 4)
                                    End If
                                End If
                            End If
                            ' Mode 0 rows always end here without counting a hit.
                            GoTo lbln
                        Else
                            ' Mode 1 with WorkStyle 110 collects points the same way, for rows
                            ' with column 0 = 4 plus the menu-gated rows with column 0 = 1. Mode 1
                            ' with WorkStyle 112 is handled further down as a row selection.
                            If StructuralCalc.SharedState.WorkSentakuSyile = 1 And StructuralCalc.SharedState.WorkStyle = 110 Then
                                ' Start point of a qualifying row.
                                If StructuralCalc.SharedState.CadData(wi, 8) = StructuralCalc.SharedState.Kaisu And (StructuralCalc.SharedState.CadData(wi, 0) = 4 Or (補助線表示ToolStripMenuItem.Checked = True And StructuralCalc.SharedState.CadData(wi, 0) = 1)) And StructuralCalc.SharedState.WCoordX1 < StructuralCalc.SharedState.CadData(wi, 1) And StructuralCalc.SharedState.WCoordX2 > StructuralCalc.SharedState.CadData(wi, 1) And StructuralCalc.SharedState.WCoordY1 < StructuralCalc.SharedState.CadData(wi, 2) And StructuralCalc.SharedState.WCoordY2 > StructuralCalc.SharedState.CadData(wi, 2) Then
                                    If wsb = 0 Then
                                        wsb = wsb + 1
                                        If wsb <= 100 Then
                                            StructuralCalc.SharedState.SankakuData(wsb, 1) = StructuralCalc.SharedState.CadData(wi, 1)
                                            StructuralCalc.SharedState.SankakuData(wsb, 2) = StructuralCalc.SharedState.CadData(wi, 2)
                                        End If
                                    Else
                                        For wj = 1 To wsb
                                            If StructuralCalc.SharedState.SankakuData(wj, 1) = StructuralCalc.SharedState.CadData(wi, 1) And StructuralCalc.SharedState.SankakuData(wj, 2) = StructuralCalc.SharedState.CadData(wi, 2) Then
                                                ' A duplicate start point moves on to the end point.
                                                GoTo lblSkip1
                                            End If
                                        Next
                                        wsb = wsb + 1
                                        If wsb <= 100 Then
                                            StructuralCalc.SharedState.SankakuData(wsb, 1) = StructuralCalc.SharedState.CadData(wi, 1)
                                            StructuralCalc.SharedState.SankakuData(wsb, 2) = StructuralCalc.SharedState.CadData(wi, 2)
                                        End If
                                    End If
                                End If
lblSkip1:
                                ' End point of the same row.
                                If StructuralCalc.SharedState.CadData(wi, 8) = StructuralCalc.SharedState.Kaisu And (StructuralCalc.SharedState.CadData(wi, 0) = 4 Or (補助線表示ToolStripMenuItem.Checked = True And StructuralCalc.SharedState.CadData(wi, 0) = 1)) And StructuralCalc.SharedState.WCoordX1 < StructuralCalc.SharedState.CadData(wi, 3) And StructuralCalc.SharedState.WCoordX2 > StructuralCalc.SharedState.CadData(wi, 3) And StructuralCalc.SharedState.WCoordY1 < StructuralCalc.SharedState.CadData(wi, 4) And StructuralCalc.SharedState.WCoordY2 > StructuralCalc.SharedState.CadData(wi, 4) Then
                                    If wsb = 0 Then
                                        wsb = wsb + 1
                                        If wsb <= 100 Then
                                            StructuralCalc.SharedState.SankakuData(wsb, 1) = StructuralCalc.SharedState.CadData(wi, 3)
                                            StructuralCalc.SharedState.SankakuData(wsb, 2) = StructuralCalc.SharedState.CadData(wi, 4)
                                        End If
                                    Else
                                        For wj = 1 To wsb
                                            If StructuralCalc.SharedState.SankakuData(wj, 1) = StructuralCalc.SharedState.CadData(wi, 3) And StructuralCalc.SharedState.SankakuData(wj, 2) = StructuralCalc.SharedState.CadData(wi, 4) Then
                                                GoTo lbln
                                            End If
                                        Next
                                        wsb = wsb + 1
                                        If wsb <= 100 Then
                                            StructuralCalc.SharedState.SankakuData(wsb, 1) = StructuralCalc.SharedState.CadData(wi, 3)
                                            StructuralCalc.SharedState.SankakuData(wsb, 2) = StructuralCalc.SharedState.CadData(wi, 4)
                                        End If
                                    End If
                                End If
                                ' No hit is counted for this mode.
                                GoTo lbln
                            Else
                                ' Modes 4 and 6 with WorkStyle 110 collect only menu-gated rows
                                ' with column 0 = 1, the same as mode 3.
                                If (StructuralCalc.SharedState.WorkSentakuSyile = 4 Or StructuralCalc.SharedState.WorkSentakuSyile = 6) And StructuralCalc.SharedState.WorkStyle = 110 Then
                                    ' Start point, tested alone.
                                    If StructuralCalc.SharedState.CadData(wi, 8) = StructuralCalc.SharedState.Kaisu And (補助線表示ToolStripMenuItem.Checked = True And StructuralCalc.SharedState.CadData(wi, 0) = 1) And StructuralCalc.SharedState.WCoordX1 < StructuralCalc.SharedState.CadData(wi, 1) And StructuralCalc.SharedState.WCoordX2 > StructuralCalc.SharedState.CadData(wi, 1) And StructuralCalc.SharedState.WCoordY1 < StructuralCalc.SharedState.CadData(wi, 2) And StructuralCalc.SharedState.WCoordY2 > StructuralCalc.SharedState.CadData(wi, 2) Then
                                        If wsb = 0 Then
                                            wsb = wsb + 1
                                            If wsb <= 100 Then
                                                StructuralCalc.SharedState.SankakuData(wsb, 1) = StructuralCalc.SharedState.CadData(wi, 1)
                                                StructuralCalc.SharedState.SankakuData(wsb, 2) = StructuralCalc.SharedState.CadData(wi, 2)
                                            End If
                                        Else
                                            For wj = 1 To wsb
                                                If StructuralCalc.SharedState.SankakuData(wj, 1) = StructuralCalc.SharedState.CadData(wi, 1) And StructuralCalc.SharedState.SankakuData(wj, 2) = StructuralCalc.SharedState.CadData(wi, 2) Then
                                                    GoTo lblSkip4
                                                End If
                                            Next
                                            wsb = wsb + 1
                                            If wsb <= 100 Then
                                                StructuralCalc.SharedState.SankakuData(wsb, 1) = StructuralCalc.SharedState.CadData(wi, 1)
                                                StructuralCalc.SharedState.SankakuData(wsb, 2) = StructuralCalc.SharedState.CadData(wi, 2)
                                            End If
                                        End If
                                    End If
lblSkip4:
                                    ' End point, columns 3 and 4.
                                    If StructuralCalc.SharedState.CadData(wi, 8) = StructuralCalc.SharedState.Kaisu And (補助線表示ToolStripMenuItem.Checked = True And StructuralCalc.SharedState.CadData(wi, 0) = 1) And StructuralCalc.SharedState.WCoordX1 < StructuralCalc.SharedState.CadData(wi, 3) And StructuralCalc.SharedState.WCoordX2 > StructuralCalc.SharedState.CadData(wi, 3) And StructuralCalc.SharedState.WCoordY1 < StructuralCalc.SharedState.CadData(wi, 4) And StructuralCalc.SharedState.WCoordY2 > StructuralCalc.SharedState.CadData(wi, 4) Then
                                        If wsb = 0 Then
                                            wsb = wsb + 1
                                            If wsb <= 100 Then
                                                StructuralCalc.SharedState.SankakuData(wsb, 1) = StructuralCalc.SharedState.CadData(wi, 3)
                                                StructuralCalc.SharedState.SankakuData(wsb, 2) = StructuralCalc.SharedState.CadData(wi, 4)
                                            End If
                                        Else
                                            For wj = 1 To wsb
                                                If StructuralCalc.SharedState.SankakuData(wj, 1) = StructuralCalc.SharedState.CadData(wi, 3) And StructuralCalc.SharedState.SankakuData(wj, 2) = StructuralCalc.SharedState.CadData(wi, 4) Then
                                                    GoTo lbln
                                                End If
                                            Next
                                            wsb = wsb + 1
                                            If wsb <= 100 Then
                                                StructuralCalc.SharedState.SankakuData(wsb, 1) = StructuralCalc.SharedState.CadData(wi, 3)
                                                StructuralCalc.SharedState.SankakuData(wsb, 2) = StructuralCalc.SharedState.CadData(wi, 4)
                                            End If
                                        End If
                                    End If
                                    ' As in the other point-collecting modes, the row ends without
                                    ' a hit.
                                    GoTo lbln
                                Else
                                    ' Mode 11 collects points only with WorkStyle 110; any other
                                    ' WorkStyle skips every row.
                                    If StructuralCalc.SharedState.WorkSentakuSyile = 11 Then
                                        If StructuralCalc.SharedState.WorkStyle = 110 Then
                                            ' With SentakuZumiChk set, rows must have column 0 =
                                            ' 13 and column 7 = 5, and the menu item plays no
                                            ' part.
                                            If StructuralCalc.SharedState.SentakuZumiChk = True Then
                                                ' Start point of such a row.
                                                If StructuralCalc.SharedState.CadData(wi, 8) = StructuralCalc.SharedState.Kaisu And StructuralCalc.SharedState.CadData(wi, 0) = 13 And StructuralCalc.SharedState.CadData(wi, 7) = 5 And StructuralCalc.SharedState.WCoordX1 < StructuralCalc.SharedState.CadData(wi, 1) And StructuralCalc.SharedState.WCoordX2 > StructuralCalc.SharedState.CadData(wi, 1) And StructuralCalc.SharedState.WCoordY1 < StructuralCalc.SharedState.CadData(wi, 2) And StructuralCalc.SharedState.WCoordY2 > StructuralCalc.SharedState.CadData(wi, 2) Then
                                                    If wsb = 0 Then
                                                        wsb = wsb + 1
                                                        If wsb <= 100 Then
                                                            StructuralCalc.SharedState.SankakuData(wsb, 1) = StructuralCalc.SharedState.CadData(wi, 1)
                                                            StructuralCalc.SharedState.SankakuData(wsb, 2) = StructuralCalc.SharedState.CadData(wi, 2)
                                                        End If
                                                    Else
                                                        For wj = 1 To wsb
                                                            If StructuralCalc.SharedState.SankakuData(wj, 1) = StructuralCalc.SharedState.CadData(wi, 1) And StructuralCalc.SharedState.SankakuData(wj, 2) = StructuralCalc.SharedState.CadData(wi, 2) Then
                                                                ' A duplicate start point moves on to the end point.
                                                                GoTo lblSkip11A
                                                            End If
                                                        Next
                                                        wsb = wsb + 1
                                                        If wsb <= 100 Then
                                                            StructuralCalc.SharedState.SankakuData(wsb, 1) = StructuralCalc.SharedState.CadData(wi, 1)
                                                            StructuralCalc.SharedState.SankakuData(wsb, 2) = StructuralCalc.SharedState.CadData(wi, 2)
                                                        End If
                                                    End If
                                                End If
lblSkip11A:
                                                ' End point, with the same kind and column 7
                                                ' filters.
                                                If StructuralCalc.SharedState.CadData(wi, 8) = StructuralCalc.SharedState.Kaisu And StructuralCalc.SharedState.CadData(wi, 0) = 13 And StructuralCalc.SharedState.CadData(wi, 7) = 5 And StructuralCalc.SharedState.WCoordX1 < StructuralCalc.SharedState.CadData(wi, 3) And StructuralCalc.SharedState.WCoordX2 > StructuralCalc.SharedState.CadData(wi, 3) And StructuralCalc.SharedState.WCoordY1 < StructuralCalc.SharedState.CadData(wi, 4) And StructuralCalc.SharedState.WCoordY2 > StructuralCalc.SharedState.CadData(wi, 4) Then
                                                    If wsb = 0 Then
                                                        wsb = wsb + 1
                                                        If wsb <= 100 Then
                                                            StructuralCalc.SharedState.SankakuData(wsb, 1) = StructuralCalc.SharedState.CadData(wi, 3)
                                                            StructuralCalc.SharedState.SankakuData(wsb, 2) = StructuralCalc.SharedState.CadData(wi, 4)
                                                        End If
                                                    Else
                                                        For wj = 1 To wsb
                                                            If StructuralCalc.SharedState.SankakuData(wj, 1) = StructuralCalc.SharedState.CadData(wi, 3) And StructuralCalc.SharedState.SankakuData(wj, 2) = StructuralCalc.SharedState.CadData(wi, 4) Then
                                                                GoTo lbln
                                                            End If
                                                        Next
                                                        wsb = wsb + 1
                                                        If wsb <= 100 Then
                                                            StructuralCalc.SharedState.SankakuData(wsb, 1) = StructuralCalc.SharedState.CadData(wi, 3)
                                                            StructuralCalc.SharedState.SankakuData(wsb, 2) = StructuralCalc.SharedState.CadData(wi, 4)
                                                        End If
                                                    End If
                                                End If
                                            Else
                                                ' In VB, And binds tighter than Or, so a row is
                                                ' accepted when (menu checked And column 0 = 1) Or
                                                ' column 0 = 13. Rows with column 0 = 13 qualify
                                                ' even with the menu unchecked, and no column 7
                                                ' filter applies.
                                                If StructuralCalc.SharedState.CadData(wi, 8) = StructuralCalc.SharedState.Kaisu And (補助線表示ToolStripMenuItem.Checked = True And StructuralCalc.SharedState.CadData(wi, 0) = 1 Or StructuralCalc.SharedState.CadData(wi, 0) = 13) And StructuralCalc.SharedState.WCoordX1 < StructuralCalc.SharedState.CadData(wi, 1) And StructuralCalc.SharedState.WCoordX2 > StructuralCalc.SharedState.CadData(wi, 1) And StructuralCalc.SharedState.WCoordY1 < StructuralCalc.SharedState.CadData(wi, 2) And StructuralCalc.SharedState.WCoordY2 > StructuralCalc.SharedState.CadData(wi, 2) Then
                                                    If wsb = 0 Then
                                                        wsb = wsb + 1
                                                        If wsb <= 100 Then
                                                            StructuralCalc.SharedState.SankakuData(wsb, 1) = StructuralCalc.SharedState.CadData(wi, 1)
                                                            StructuralCalc.SharedState.SankakuData(wsb, 2) = StructuralCalc.SharedState.CadData(wi, 2)
                                                        End If
                                                    Else
                                                        For wj = 1 To wsb
                                                            If StructuralCalc.SharedState.SankakuData(wj, 1) = StructuralCalc.SharedState.CadData(wi, 1) And StructuralCalc.SharedState.SankakuData(wj, 2) = StructuralCalc.SharedState.CadData(wi, 2) Then
                                                                ' A duplicate start point moves on to the end point.
                                                                GoTo lblSkip11B
                                                            End If
                                                        Next
                                                        wsb = wsb + 1
                                                        If wsb <= 100 Then
                                                            StructuralCalc.SharedState.SankakuData(wsb, 1) = StructuralCalc.SharedState.CadData(wi, 1)
                                                            StructuralCalc.SharedState.SankakuData(wsb, 2) = StructuralCalc.SharedState.CadData(wi, 2)
                                                        End If
                                                    End If
                                                End If
lblSkip11B:
                                                ' End point with the same kind test.
                                                If StructuralCalc.SharedState.CadData(wi, 8) = StructuralCalc.SharedState.Kaisu And (補助線表示ToolStripMenuItem.Checked = True And StructuralCalc.SharedState.CadData(wi, 0) = 1 Or StructuralCalc.SharedState.CadData(wi, 0) = 13) And StructuralCalc.SharedState.WCoordX1 < StructuralCalc.SharedState.CadData(wi, 3) And StructuralCalc.SharedState.WCoordX2 > StructuralCalc.SharedState.CadData(wi, 3) And StructuralCalc.SharedState.WCoordY1 < StructuralCalc.SharedState.CadData(wi, 4) And StructuralCalc.SharedState.WCoordY2 > StructuralCalc.SharedState.CadData(wi, 4) Then
                                                    If wsb = 0 Then
                                                        wsb = wsb + 1
                                                        If wsb <= 100 Then
                                                            StructuralCalc.SharedState.SankakuData(wsb, 1) = StructuralCalc.SharedState.CadData(wi, 3)
                                                            StructuralCalc.SharedState.SankakuData(wsb, 2) = StructuralCalc.SharedState.CadData(wi, 4)
                                                        End If
                                                    Else
                                                        For wj = 1 To wsb
                                                            If StructuralCalc.SharedState.SankakuData(wj, 1) = StructuralCalc.SharedState.CadData(wi, 3) And StructuralCalc.SharedState.SankakuData(wj, 2) = StructuralCalc.SharedState.CadData(wi, 4) Then
                                                                GoTo lbln
                                                            End If
                                                        Next
                                                        wsb = wsb + 1
                                                        If wsb <= 100 Then
                                                            StructuralCalc.SharedState.SankakuData(wsb, 1) = StructuralCalc.SharedState.CadData(wi, 3)
                                                            StructuralCalc.SharedState.SankakuData(wsb, 2) = StructuralCalc.SharedState.CadData(wi, 4)
                                                        End If
                                                    End If
                                                End If
                                            End If
                                            ' Mode 11 never counts hits, whichever sub-branch ran.
                                            GoTo lbln
                                        Else
                                            ' A WorkStyle other than 110 in mode 11 skips the row.
                                            GoTo lbln
                                        End If
                                    Else
                                        ' Mode 1 with WorkStyle 112 selects whole rows: column 8
                                        ' equals Kaisu, column 0 is 4, and both endpoints are
                                        ' strictly inside. These hits are marked in place further
                                        ' down rather than moved out.
                                        If StructuralCalc.SharedState.WorkSentakuSyile = 1 And StructuralCalc.SharedState.WorkStyle = 112 Then
                                            If StructuralCalc.SharedState.CadData(wi, 8) = StructuralCalc.SharedState.Kaisu And StructuralCalc.SharedState.CadData(wi, 0) = 4 And StructuralCalc.SharedState.WCoordX1 < StructuralCalc.SharedState.CadData(wi, 1) And StructuralCalc.SharedState.WCoordX2 > StructuralCalc.SharedState.CadData(wi, 1) And StructuralCalc.SharedState.WCoordX1 < StructuralCalc.SharedState.CadData(wi, 3) And StructuralCalc.SharedState.WCoordX2 > StructuralCalc.SharedState.CadData(wi, 3) And StructuralCalc.SharedState.WCoordY1 < StructuralCalc.SharedState.CadData(wi, 2) And StructuralCalc.SharedState.WCoordY2 > StructuralCalc.SharedState.CadData(wi, 2) And StructuralCalc.SharedState.WCoordY1 < StructuralCalc.SharedState.CadData(wi, 4) And StructuralCalc.SharedState.WCoordY2 > StructuralCalc.SharedState.CadData(wi, 4) Then
                                            Else
                                                ' Not fully enclosed or not kind 4, so the row is
                                                ' skipped.
                                                GoTo lbln
                                            End If
                                        Else
                                            ' Catch-all for every other mode and WorkStyle pair,
                                            ' such as mode 0 or 12 without WorkStyle 110. A row
                                            ' with column 0 = 4, or with column 0 = 1 while the
                                            ' menu is checked, is a hit when both endpoints are
                                            ' enclosed.
                                            If StructuralCalc.SharedState.CadData(wi, 8) = StructuralCalc.SharedState.Kaisu And (StructuralCalc.SharedState.CadData(wi, 0) = 4 Or (補助線表示ToolStripMenuItem.Checked = True And StructuralCalc.SharedState.CadData(wi, 0) = 1)) And StructuralCalc.SharedState.WCoordX1 < StructuralCalc.SharedState.CadData(wi, 1) And StructuralCalc.SharedState.WCoordX2 > StructuralCalc.SharedState.CadData(wi, 1) And StructuralCalc.SharedState.WCoordX1 < StructuralCalc.SharedState.CadData(wi, 3) And StructuralCalc.SharedState.WCoordX2 > StructuralCalc.SharedState.CadData(wi, 3) And StructuralCalc.SharedState.WCoordY1 < StructuralCalc.SharedState.CadData(wi, 2) And StructuralCalc.SharedState.WCoordY2 > StructuralCalc.SharedState.CadData(wi, 2) And StructuralCalc.SharedState.WCoordY1 < StructuralCalc.SharedState.CadData(wi, 4) And StructuralCalc.SharedState.WCoordY2 > StructuralCalc.SharedState.CadData(wi, 4) Then
                                            Else
                                                ' Rows that fail the line test are tried again if
                                                ' column 0 is 200. Such a row is judged by a single
                                                ' point: (column 1, column 2) shifted by Ykiten +
                                                ' YHeight / 2, in the direction chosen by column 10.
                                                If StructuralCalc.SharedState.CadData(wi, 8) = StructuralCalc.SharedState.Kaisu And StructuralCalc.SharedState.CadData(wi, 0) = 200 Then
                                                    ' Column 10 = 0 or 4 shifts the point by +offset in
                                                    ' Y. Example: column 1 = 100, column 2 = 40, Ykiten
                                                    ' = 2 and YHeight = 6 give an offset of 2 + 3 = 5,
                                                    ' so (100, 45) is tested. VB "/" divides in floating
                                                    ' point, so an odd YHeight gives a half offset.
                                                    If (StructuralCalc.SharedState.CadData(wi, 10) = 0 Or StructuralCalc.SharedState.CadData(wi, 10) = 4) And StructuralCalc.SharedState.WCoordX1 < StructuralCalc.SharedState.CadData(wi, 1) And StructuralCalc.SharedState.WCoordX2 > StructuralCalc.SharedState.CadData(wi, 1) And StructuralCalc.SharedState.WCoordY1 < (StructuralCalc.SharedState.CadData(wi, 2) + (StructuralCalc.SharedState.Ykiten + (StructuralCalc.SharedState.YHeight / 2))) And StructuralCalc.SharedState.WCoordY2 > (StructuralCalc.SharedState.CadData(wi, 2) + (StructuralCalc.SharedState.Ykiten + (StructuralCalc.SharedState.YHeight / 2))) Then
                                                    Else
                                                        ' Column 10 = 1 or 5 shifts X by +offset instead,
                                                        ' testing (105, 40) with the numbers above.
                                                        If (StructuralCalc.SharedState.CadData(wi, 10) = 1 Or StructuralCalc.SharedState.CadData(wi, 10) = 5) And StructuralCalc.SharedState.WCoordX1 < (StructuralCalc.SharedState.CadData(wi, 1) + (StructuralCalc.SharedState.Ykiten + (StructuralCalc.SharedState.YHeight / 2))) And StructuralCalc.SharedState.WCoordX2 > (StructuralCalc.SharedState.CadData(wi, 1) + (StructuralCalc.SharedState.Ykiten + (StructuralCalc.SharedState.YHeight / 2))) And StructuralCalc.SharedState.WCoordY1 < (StructuralCalc.SharedState.CadData(wi, 2)) And StructuralCalc.SharedState.WCoordY2 > (StructuralCalc.SharedState.CadData(wi, 2)) Then
                                                        Else
                                                            ' Column 10 = 2 or 6 shifts Y by -offset, testing
                                                            ' (100, 35).
                                                            If (StructuralCalc.SharedState.CadData(wi, 10) = 2 Or StructuralCalc.SharedState.CadData(wi, 10) = 6) And StructuralCalc.SharedState.WCoordX1 < (StructuralCalc.SharedState.CadData(wi, 1)) And StructuralCalc.SharedState.WCoordX2 > (StructuralCalc.SharedState.CadData(wi, 1)) And StructuralCalc.SharedState.WCoordY1 < (StructuralCalc.SharedState.CadData(wi, 2) - (StructuralCalc.SharedState.Ykiten + (StructuralCalc.SharedState.YHeight / 2))) And StructuralCalc.SharedState.WCoordY2 > (StructuralCalc.SharedState.CadData(wi, 2) - (StructuralCalc.SharedState.Ykiten + (StructuralCalc.SharedState.YHeight / 2))) Then
                                                            Else
                                                                ' Column 10 = 3 or 7 shifts X by -offset, testing
                                                                ' (95, 40).
                                                                If (StructuralCalc.SharedState.CadData(wi, 10) = 3 Or StructuralCalc.SharedState.CadData(wi, 10) = 7) And StructuralCalc.SharedState.WCoordX1 < (StructuralCalc.SharedState.CadData(wi, 1) - (StructuralCalc.SharedState.Ykiten + (StructuralCalc.SharedState.YHeight / 2))) And StructuralCalc.SharedState.WCoordX2 > (StructuralCalc.SharedState.CadData(wi, 1) - (StructuralCalc.SharedState.Ykiten + (StructuralCalc.SharedState.YHeight / 2))) And StructuralCalc.SharedState.WCoordY1 < (StructuralCalc.SharedState.CadData(wi, 2)) And StructuralCalc.SharedState.WCoordY2 > (StructuralCalc.SharedState.CadData(wi, 2)) Then
                                                                Else
                                                                    ' Any other column 10 value, or a shifted point
                                                                    ' outside the rectangle, skips the row.
                                                                    GoTo lbln
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                Else
                                                    ' The row is neither a qualifying line nor a column
                                                    ' 0 = 200 row with column 8 equal to Kaisu, so it is
                                                    ' skipped.
                                                    GoTo lbln
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
' Hit handling, reached only by falling through from a branch above that accepted the row.
lbl:
                ' hitCount also serves as the 1-based target row in SavedCadData for the move
                ' below.
                hitCount = hitCount + 1
                ' With WorkStyle 112 the hit row stays in CadData and is flagged by setting column
                ' 7 to 5.
                If StructuralCalc.SharedState.WorkStyle = 112 Then
                    StructuralCalc.SharedState.CadData(wi, 7) = 5
                    ' Only the index of the first hit row is kept; later hits leave WWorkLine
                    ' unchanged.
                    If StructuralCalc.SharedState.WWorkLine = 0 Then
                        StructuralCalc.SharedState.WWorkLine = wi
                    End If
                Else
                    ' With other WorkStyles, the whole row (columns 0 to 79) is copied into
                    ' SavedCadData in hit order and then zeroed in CadData. LineCount does not
                    ' change, but the row is left blank. Example: hits at rows 4 and 9 become
                    ' SavedCadData rows 1 and 2.
                    For wj = 0 To 79
                        SavedCadData(hitCount, wj) = StructuralCalc.SharedState.CadData(wi, wj)
                        StructuralCalc.SharedState.CadData(wi, wj) = 0
                    Next
                End If
' Common end of each CadData row; skipped rows arrive here by jump.
lbln:
            Next
        End If

        ' Rows were found and no points were collected, so the count is passed to ProcessCadData
        ' through _pendingLineCount. In mode 2 this runs with the number of kept rows whenever any
        ' rows remain.
        If wsb = 0 And hitCount > 0 Then
            _pendingLineCount = hitCount
            ProcessCadData()
        ElseIf wsb > 0 And hitCount = 0 Then
            ' Points past slot 100 were never stored, so the published count is capped at the
            ' stored ones. For example, 130 distinct enclosed points are published as 100.
            If wsb > 100 Then
                wsb = 100
            End If
            StructuralCalc.SharedState.SankakuDataCount = wsb
            ' With the point list published, the rest of the method (crossing lines, redraw, beep,
            ' flag changes) is skipped.
            StructuralCalc.SharedState.EriaSerchChk = True
            Exit Sub
        End If
        ' Mode 0 with no collected points redraws, beeps and stops. This check comes after the
        ' hand-off above, so it also happens when mode 0 outside WorkStyle 110 found rows.
        If StructuralCalc.SharedState.WorkSentakuSyile = 0 And wsb = 0 Then
            GamenSaihyoji()
            Console.Beep()
            Exit Sub
        End If

        ' With DrawstyleChk set, _pendingLineCount is overwritten with hitCount before
        ' CollectCrossingLines runs, replacing whatever value it held.
        If StructuralCalc.SharedState.DrawstyleChk = True Then
            _pendingLineCount = hitCount
            CollectCrossingLines()
        End If
        ' Tests the value left by the steps above. When nothing was hit and no call changed it,
        ' this is the 0 set at the top, and the method ends with a redraw and beep.
        If _pendingLineCount > 0 Then
            StructuralCalc.SharedState.EriaSerchChk = True
            ' Only for mode 1 while SetugoKekkaKeisanCHK is set. Because the flag is cleared here,
            ' the menu changes below happen once per setting of that flag.
            If StructuralCalc.SharedState.WorkSentakuSyile = 1 And StructuralCalc.SharedState.SetugoKekkaKeisanCHK = True Then
                StructuralCalc.SharedState.SetugoKekkaKeisanCHK = False
                ' Set to 3 together with unchecking and disabling the 金物 menu items and disabling
                ' 接合部仕様, so the menu state matches the cleared flag.
                StructuralCalc.SharedState.KanaHyojiCHK = 3
                金物平面表示ToolStripMenuItem.Checked = False
                金物Ｎ値平面表示ToolStripMenuItem.Checked = False
                金物い平面表示無ToolStripMenuItem.Checked = False
                金物平面表示ToolStripMenuItem.Enabled = False
                金物Ｎ値平面表示ToolStripMenuItem.Enabled = False
                金物い平面表示無ToolStripMenuItem.Enabled = False
                金物数量一覧ToolStripMenuItem.Enabled = False

                接合部仕様ToolStripMenuItem.Enabled = False
            End If
        Else
            ' Nothing was selected: the screen is redrawn and a beep signals the empty result.
            GamenSaihyoji()
            Console.Beep()
        End If

    End Sub
End Class
End Namespace
