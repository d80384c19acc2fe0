Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws the wall, panel and column overlays for the diagonal grid line selected by
    ''' SharedState.NTori. It rebuilds SavedCadData from scratch on every call. Wall outlines are
    ''' drawn first, then red columns, then blue columns, so each later layer paints over the
    ''' earlier one where they overlap.
    ''' </summary>
    Private Sub DrawCadOverlays()
        ' bx1 indexes the source line in every pass. Each SavedCadData row also keeps it in column
        ' 0, so the value must stay a valid row of SharedState.CadData for anything that later
        ' reads a row back to its wall.
        Dim bx1 As Integer
        ' bx2 has two uses. It counts the rows of the clearing loop, and in the column passes it
        ' indexes the wall being compared with column bx1. The two uses never overlap within a
        ' call.
        Dim bx2 As Integer
        Dim bx3 As Integer
        ' ZCentor is set once per mode and then read by every later pass of the same call. In mode
        ' 3 the first pass sets it and the red and blue column passes reuse it unchanged. In mode
        ' 4 the red column pass recomputes the same value. As a Single, the expected coordinate
        ' carries single-precision rounding before it is compared against SakuzuGosa.
        Dim ZCentor As Single
        ' Each flag is only ever 0 or 1. floor1Hit records that at least one floor 1 wall ends at
        ' the current column, and floor2Hit does the same for floor 2. Together they choose which
        ' of the three red fills, if any, is drawn.
        Dim floor1Hit, floor2Hit As Integer
        Dim matchCount As Integer
        ' One Rectangle value serves every outline and fill. X is set before each draw. Y, Width
        ' and Height are set only on the first draw of a branch, so a second outline in the same
        ' branch inherits the band of the first.
        Dim bb2 As Rectangle
        ' LinePn holds one pen at a time. Each drawing branch disposes the current pen and creates
        ' a new one before it draws, and whichever pen is left at the end is disposed on exit.
        Dim LinePn As Pen
        ' TextBB follows the same one-at-a-time pattern as LinePn, but for the solid column fills
        ' of the red and blue passes.
        Dim TextBB As SolidBrush
        ' This pale starting pen never draws, because every DrawRectangle call is preceded by a
        ' replacement. It is there so that the Dispose before the first replacement, and the one
        ' at the end, always have an object, even when the mode is neither 3 nor 4 and nothing is
        ' drawn.
        LinePn = New System.Drawing.Pen(ColorTranslator.FromOle(RGB(240, 240, 240)))
        ' Like the pen above, this pale brush only holds the slot. Every FillRectangle call first
        ' swaps it for a red or blue brush.
        TextBB = New System.Drawing.SolidBrush(ColorTranslator.FromOle(RGB(245, 255, 255)))


        ' Every row is cleared, not only the rows filled last time. Otherwise panels left over
        ' from a previously selected grid line would remain and be read again. The clear covers
        ' rows 0 to 1000 and columns 0 to 79.
        For bx2 = 0 To 1000
            For bx3 = 0 To 79
                ' SavedCadData must be dimensioned to at least 1001 rows and 80 columns for this
                ' loop to run. Panel rows start at 1 and have to stay within row 1000, the last
                ' row this clear resets.
                SavedCadData(bx2, bx3) = 0
            Next
        Next

        ' Rows are numbered from 1 because the count is raised before each write. Row 0 is never
        ' filled by this method.
        _pendingLineCount = 0
        ' Mode 3 walks the line along plan x and mode 4 walks it along plan y. For any other mode
        ' nothing is drawn, but SavedCadData is still left cleared with a count of zero.
        If SharedState.NanameSinData(SharedState.NTori, 0) = 3 Then
            ' In mode 3, ZCentor is the slope dy/dx of the grid line. A point is on the line when
            ' its y lies within SakuzuGosa of y1 + (x - x1) * ZCentor. For a line from (0,0) to
            ' (3640,1820), ZCentor is 0.5, so at x = 2000 the expected y is 1000.
            ZCentor = ((SharedState.NanameSinData(SharedState.NTori, 4) - SharedState.NanameSinData(SharedState.NTori, 2)) / (SharedState.NanameSinData(SharedState.NTori, 3) - SharedState.NanameSinData(SharedState.NTori, 1)))
            ' Row 0 of SharedState.CadData is never examined, because the scan runs from 1 through
            ' LineCount inclusive. With LineCount 0 the body never runs, and SavedCadData stays
            ' fully cleared with a count of zero.
            For bx1 = 1 To SharedState.LineCount

                ' The x window runs from column 1 minus the tolerance to column 3 plus the
                ' tolerance. It only works as a range when column 1 holds the smaller x of the
                ' grid line.
                If (SharedState.CadData(bx1, 0) = 4 Or SharedState.CadData(bx1, 0) = 41 Or SharedState.CadData(bx1, 0) = 6) And ((SharedState.CadData(bx1, 1) >= (SharedState.NanameSinData(SharedState.NTori, 1) - SharedState.SakuzuGosa)) And (SharedState.CadData(bx1, 1) <= (SharedState.NanameSinData(SharedState.NTori, 3) + SharedState.SakuzuGosa))) Or (SharedState.CadData(bx1, 3) >= (SharedState.NanameSinData(SharedState.NTori, 1) - SharedState.SakuzuGosa)) And (SharedState.CadData(bx1, 3) <= (SharedState.NanameSinData(SharedState.NTori, 3) + SharedState.SakuzuGosa)) Then
                    ' Floor 1 draws in the elevation band Y 500 to 3000. Floor 2 uses the band Y
                    ' 3300 to 6000.
                    If SharedState.CadData(bx1, 8) = 1 Then
                        ' A type 4 wall whose two endpoints both lie on the line becomes a full
                        ' panel. Example with ZCentor 1, start (0,0) and tolerance 10: the
                        ' endpoint (1820,1825) is expected at y 1820, is off by 5, and so counts
                        ' as on the line.
                        If (SharedState.CadData(bx1, 0) = 4 And SharedState.CadData(bx1, 2) >= (((SharedState.CadData(bx1, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * ZCentor) + SharedState.NanameSinData(SharedState.NTori, 2) - SharedState.SakuzuGosa) And (SharedState.CadData(bx1, 2) <= (((SharedState.CadData(bx1, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * ZCentor) + SharedState.NanameSinData(SharedState.NTori, 2) + SharedState.SakuzuGosa)) And SharedState.CadData(bx1, 4) >= (((SharedState.CadData(bx1, 3) - SharedState.NanameSinData(SharedState.NTori, 1)) * ZCentor) + SharedState.NanameSinData(SharedState.NTori, 2) - SharedState.SakuzuGosa) And (SharedState.CadData(bx1, 4) <= (((SharedState.CadData(bx1, 3) - SharedState.NanameSinData(SharedState.NTori, 1)) * ZCentor) + SharedState.NanameSinData(SharedState.NTori, 2) + SharedState.SakuzuGosa))) Then
                            ' FromOle reads the RGB integer with red in the low byte, so the
                            ' outline colour is red 51, green 0, blue 204. The same colour is used
                            ' for every outline in both modes and on both floors.
                            LinePn.Dispose() : LinePn = New System.Drawing.Pen(ColorTranslator.FromOle(RGB(51, 0, 204)))
                            ' The elevation's horizontal axis is the plan x itself, not the
                            ' distance measured along the diagonal. Each column outline is 100
                            ' wide and centred on the endpoint: an endpoint at x = 1820 gives a
                            ' rectangle spanning 1770 to 1870.
                            bb2.X = Int(Val(SharedState.CadData(bx1, 1))) - 50
                            bb2.Y = 500
                            bb2.Width = 100
                            bb2.Height = 2500
                            ' _drawGraphics is not created in this method. It must already refer
                            ' to a Graphics before the call, and every outline and fill of all
                            ' passes goes to that one surface in the order the passes run.
                            _drawGraphics.DrawRectangle(LinePn, bb2)
                            ' Only X changes for the second outline, so it keeps Y 500, Width 100
                            ' and Height 2500 from the first. With endpoints at x 1000 and 2820,
                            ' the two outlines span 950 to 1050 and 2770 to 2870.
                            bb2.X = Int(Val(SharedState.CadData(bx1, 3))) - 50
                            _drawGraphics.DrawRectangle(LinePn, bb2)
                            ' The row is counted and filled before any length or connection test.
                            ' A wall skipped further down therefore still stays in SavedCadData.
                            _pendingLineCount += 1
                            ' The endpoints are sorted so that column 1 of the row is always the
                            ' smaller coordinate and column 3 the larger.
                            If Val(SharedState.CadData(bx1, 1)) < Val(SharedState.CadData(bx1, 3)) Then
                                ' The panel is inset 100 from each column centre, which is 50 past
                                ' the outline edge, and 50 inside the band vertically. Endpoints
                                ' at 1000 and 2820 give a panel from 1100 to 2720, with Y from 550
                                ' to 2950.
                                SavedCadData(_pendingLineCount, 1) = Val(SharedState.CadData(bx1, 1)) + 100 : SavedCadData(_pendingLineCount, 2) = 550
                                SavedCadData(_pendingLineCount, 3) = Val(SharedState.CadData(bx1, 3)) - 100 : SavedCadData(_pendingLineCount, 4) = 2950
                            Else
                                ' Here the second endpoint holds the smaller x. Endpoints given as
                                ' 2820 then 1000 produce the same row as 1000 then 2820: column 1
                                ' is 1100 and column 3 is 2720.
                                SavedCadData(_pendingLineCount, 1) = Val(SharedState.CadData(bx1, 3)) + 100 : SavedCadData(_pendingLineCount, 2) = 550
                                ' Nothing reorders the panel edges after the inset. Endpoints at x
                                ' 1000 and 1150 give column 1 = 1100 and column 3 = 1050, so the
                                ' left edge lies to the right of the right edge whenever the
                                ' endpoints are less than 200 apart.
                                SavedCadData(_pendingLineCount, 3) = Val(SharedState.CadData(bx1, 1)) - 100 : SavedCadData(_pendingLineCount, 4) = 2950
                            End If

                            ' Column 0 keeps the index of the source line in SharedState.CadData,
                            ' so a row can be traced back to its wall.
                            SavedCadData(_pendingLineCount, 0) = bx1
                            ' Source columns are not copied index for index. Column 7 keeps column
                            ' 7, but column 9 of the row takes column 10 of the source line.
                            SavedCadData(_pendingLineCount, 7) = SharedState.CadData(bx1, 7) : SavedCadData(_pendingLineCount, 9) = SharedState.CadData(bx1, 10)
                            ' Column 10 is always set to 30 for rows written here.
                            SavedCadData(_pendingLineCount, 10) = 30
                            ' Column 11 of the row takes column 13 of the source, while column 12
                            ' keeps column 12. Columns 5, 6, 8, 13 and 14 of the row are not
                            ' written here, so they keep the zero from the clearing loop.
                            SavedCadData(_pendingLineCount, 11) = SharedState.CadData(bx1, 13)
                            SavedCadData(_pendingLineCount, 12) = SharedState.CadData(bx1, 12)

                            SavedCadData(_pendingLineCount, 15) = SharedState.CadData(bx1, 20)
                            ' _hitSegmentIndex points at the row just written before
                            ' DrawCellContent is called.
                            _hitSegmentIndex = _pendingLineCount
                            ' SumSyahen is the true plan length of the wall, truncated to a whole
                            ' number, not its projected width in the elevation. For dx = dy = 640
                            ' it is Fix(905.09) = 905, which passes the 899 limit, yet the wall
                            ' spans only 640 on screen.
                            SharedState.SumSyahen = Fix(Math.Sqrt((Val(SharedState.CadData(bx1, 3)) - Val(SharedState.CadData(bx1, 1))) ^ 2 + (Val(SharedState.CadData(bx1, 4)) - Val(SharedState.CadData(bx1, 2))) ^ 2))

                            ' The short-wall limit is 899 when Miman900Chk is False and 599 when
                            ' it is True. Walls at or above the limit skip the connection test
                            ' entirely.
                            If SharedState.Miman900Chk = False Then
                                ' The test uses the truncated length, so a plan length of 898.9
                                ' becomes 898 and counts as short. A diagonal wall with dx = dy =
                                ' 636 gives Fix(899.44) = 899, which is not below the limit, so it
                                ' skips the connection test.
                                If SharedState.SumSyahen < 899 Then
                                    ' A short wall is kept only when DFRenkabe is on and
                                    ' RenkabeChk sets Renkabe to True for it. RenkabeDATAChk takes
                                    ' type, both endpoints, floor and column 12 of the wall, in
                                    ' that order.
                                    If SharedState.DFRenkabe = True Then
                                        ' All seven RenkabeDATAChk slots are written before
                                        ' RenkabeChk runs, so no value left from an earlier wall
                                        ' stays in them. Slot 5 takes the floor from column 8,
                                        ' which is 1 in this branch.
                                        SharedState.RenkabeDATAChk(0) = SharedState.CadData(bx1, 0)
                                        SharedState.RenkabeDATAChk(1) = SharedState.CadData(bx1, 1)
                                        SharedState.RenkabeDATAChk(2) = SharedState.CadData(bx1, 2)
                                        SharedState.RenkabeDATAChk(3) = SharedState.CadData(bx1, 3)
                                        SharedState.RenkabeDATAChk(4) = SharedState.CadData(bx1, 4)
                                        SharedState.RenkabeDATAChk(5) = SharedState.CadData(bx1, 8)
                                        SharedState.RenkabeDATAChk(6) = SharedState.CadData(bx1, 12)
                                        ' RenkabeChk returns nothing here. Its outcome is read
                                        ' from SharedState.Renkabe on the next line, before the
                                        ' next wall overwrites the input slots.
                                        SharedState.RenkabeChk()
                                        If SharedState.Renkabe = False Then
                                            ' Continue For goes straight to the next bx1. For this
                                            ' wall, both the column 20 test and DrawCellContent
                                            ' are skipped, while its two outlines, its
                                            ' SavedCadData row and _hitSegmentIndex stay as
                                            ' already set.
                                            Continue For
                                        End If
                                    Else
                                        ' With DFRenkabe off, every short wall skips drawing. Its
                                        ' SavedCadData row, written above, is kept.
                                        Continue For
                                    End If
                                End If
                            Else
                                ' With Miman900Chk True the limit drops to 599. A wall of plan
                                ' length 700 is short under the default rule, but here it skips
                                ' the connection test and goes on to DrawCellContent unless column
                                ' 20 is positive.
                                If SharedState.SumSyahen < 599 Then
                                    If SharedState.DFRenkabe = True Then
                                        SharedState.RenkabeDATAChk(0) = SharedState.CadData(bx1, 0)
                                        SharedState.RenkabeDATAChk(1) = SharedState.CadData(bx1, 1)
                                        SharedState.RenkabeDATAChk(2) = SharedState.CadData(bx1, 2)
                                        SharedState.RenkabeDATAChk(3) = SharedState.CadData(bx1, 3)
                                        SharedState.RenkabeDATAChk(4) = SharedState.CadData(bx1, 4)
                                        SharedState.RenkabeDATAChk(5) = SharedState.CadData(bx1, 8)
                                        SharedState.RenkabeDATAChk(6) = SharedState.CadData(bx1, 12)
                                        ' This is the same connection test as in the 899 branch.
                                        ' Only the length limit that leads here differs.
                                        SharedState.RenkabeChk()
                                        If SharedState.Renkabe = False Then
                                            Continue For
                                        End If
                                    Else
                                        ' As in the 899 branch, with DFRenkabe off a short wall
                                        ' keeps its row and outlines but gets no cell drawing.
                                        Continue For
                                    End If
                                End If
                            End If
                            ' Column 20 has already been copied into column 15 of the row. A
                            ' positive value only suppresses the cell drawing.
                            If SharedState.CadData(bx1, 20) > 0 Then Continue For
                            ' DrawCellContent runs inside the scan. This wall's cell content is
                            ' therefore drawn before the outlines of later walls and before every
                            ' red and blue column fill, and those can paint over it where they
                            ' overlap.
                            Call DrawCellContent()
                        ElseIf SharedState.CadData(bx1, 0) = 41 And SharedState.CadData(bx1, 2) >= (((SharedState.CadData(bx1, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * ZCentor) + SharedState.NanameSinData(SharedState.NTori, 2) - SharedState.SakuzuGosa) And (SharedState.CadData(bx1, 2) <= (((SharedState.CadData(bx1, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * ZCentor) + SharedState.NanameSinData(SharedState.NTori, 2) + SharedState.SakuzuGosa)) And SharedState.CadData(bx1, 4) >= (((SharedState.CadData(bx1, 3) - SharedState.NanameSinData(SharedState.NTori, 1)) * ZCentor) + SharedState.NanameSinData(SharedState.NTori, 2) - SharedState.SakuzuGosa) And (SharedState.CadData(bx1, 4) <= (((SharedState.CadData(bx1, 3) - SharedState.NanameSinData(SharedState.NTori, 1)) * ZCentor) + SharedState.NanameSinData(SharedState.NTori, 2) + SharedState.SakuzuGosa)) Then
                            ' A type 41 wall with both endpoints on the line gets its two column
                            ' outlines only. No SavedCadData row is written and no length test is
                            ' applied.
                            LinePn.Dispose() : LinePn = New System.Drawing.Pen(ColorTranslator.FromOle(RGB(51, 0, 204)))
                            ' A type 41 line always fails the type 4 test above, so a type 41 line
                            ' with both ends on the grid line always lands in this branch and
                            ' never in the single-end branches.
                            bb2.X = Int(Val(SharedState.CadData(bx1, 1))) - 50
                            bb2.Y = 500
                            bb2.Width = 100
                            bb2.Height = 2500
                            _drawGraphics.DrawRectangle(LinePn, bb2)
                            bb2.X = Int(Val(SharedState.CadData(bx1, 3))) - 50
                            _drawGraphics.DrawRectangle(LinePn, bb2)
                        ElseIf (SharedState.CadData(bx1, 0) = 4 Or SharedState.CadData(bx1, 0) = 41 Or SharedState.CadData(bx1, 0) = 6) And (SharedState.CadData(bx1, 2) >= (((SharedState.CadData(bx1, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * ZCentor) + SharedState.NanameSinData(SharedState.NTori, 2) - SharedState.SakuzuGosa)) And (SharedState.CadData(bx1, 2) <= (((SharedState.CadData(bx1, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * ZCentor) + SharedState.NanameSinData(SharedState.NTori, 2) + SharedState.SakuzuGosa)) Then
                            ' Only the first endpoint is on the line, so one outline is drawn.
                            ' Type 6 lines are tested only at this first point and never reach the
                            ' panel branches.
                            LinePn.Dispose() : LinePn = New System.Drawing.Pen(ColorTranslator.FromOle(RGB(51, 0, 204)))
                            ' A type 4 wall with both ends on the line never reaches this branch,
                            ' because the first branch takes it. Lines of type 4 or 41 whose
                            ' second end is off the line fall through to here when their first end
                            ' is on it.
                            bb2.X = Int(Val(SharedState.CadData(bx1, 1))) - 50
                            bb2.Y = 500
                            bb2.Width = 100
                            bb2.Height = 2500
                            ' Only one outline is drawn. No SavedCadData row, no length test and
                            ' no DrawCellContent follow for a line that meets the grid line at
                            ' just one end.
                            _drawGraphics.DrawRectangle(LinePn, bb2)
                        ElseIf (SharedState.CadData(bx1, 0) = 4 Or SharedState.CadData(bx1, 0) = 41) And (SharedState.CadData(bx1, 4) >= (((SharedState.CadData(bx1, 3) - SharedState.NanameSinData(SharedState.NTori, 1)) * ZCentor) + SharedState.NanameSinData(SharedState.NTori, 2) - SharedState.SakuzuGosa)) And (SharedState.CadData(bx1, 4) <= (((SharedState.CadData(bx1, 3) - SharedState.NanameSinData(SharedState.NTori, 1)) * ZCentor) + SharedState.NanameSinData(SharedState.NTori, 2) + SharedState.SakuzuGosa)) Then
                            ' Only the second endpoint is on the line. Type 6 is not tested at
                            ' this point.
                            LinePn.Dispose() : LinePn = New System.Drawing.Pen(ColorTranslator.FromOle(RGB(51, 0, 204)))
                            ' This branch is tried only after the first-endpoint branch has
                            ' failed, so a line matches here only when its first end is off the
                            ' grid line and its second end is on it.
                            bb2.X = Int(Val(SharedState.CadData(bx1, 3))) - 50
                            bb2.Y = 500
                            bb2.Width = 100
                            bb2.Height = 2500
                            ' With ZCentor 1, start (0,0) and tolerance 10, endpoints (500,900)
                            ' and (1820,1825) leave the first end 400 off the line and the second
                            ' end 5 off. Only one outline is drawn, spanning 1770 to 1870.
                            _drawGraphics.DrawRectangle(LinePn, bb2)
                        End If

                    ElseIf SharedState.CadData(bx1, 8) = 2 Then
                        ' Floor 2 repeats the floor 1 rules, drawing in the band Y 3300 to 6000.
                        If (SharedState.CadData(bx1, 0) = 4) And (SharedState.CadData(bx1, 2) >= ((SharedState.CadData(bx1, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * ZCentor) + SharedState.NanameSinData(SharedState.NTori, 2) - SharedState.SakuzuGosa) And (SharedState.CadData(bx1, 2) <= (((SharedState.CadData(bx1, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * ZCentor) + SharedState.NanameSinData(SharedState.NTori, 2) + SharedState.SakuzuGosa)) And (SharedState.CadData(bx1, 4) >= ((SharedState.CadData(bx1, 3) - SharedState.NanameSinData(SharedState.NTori, 1)) * ZCentor) + SharedState.NanameSinData(SharedState.NTori, 2) - SharedState.SakuzuGosa) And (SharedState.CadData(bx1, 4) <= (((SharedState.CadData(bx1, 3) - SharedState.NanameSinData(SharedState.NTori, 1)) * ZCentor) + SharedState.NanameSinData(SharedState.NTori, 2) + SharedState.SakuzuGosa)) Then
                            ' Floor 2 tries its cases in the same order as floor 1: a full panel
                            ' for type 4, paired outlines for type 41, then a single outline by
                            ' the first endpoint and then by the second.
                            LinePn.Dispose() : LinePn = New System.Drawing.Pen(ColorTranslator.FromOle(RGB(51, 0, 204)))
                            ' The outline is 2700 high, spanning Y 3300 to 6000.
                            bb2.X = Int(Val(SharedState.CadData(bx1, 1))) - 50
                            ' The band ends at 6000 and starts 300 above the floor 1 band, which
                            ' ends at 3000. Neither floor draws in that gap.
                            bb2.Y = 3300
                            bb2.Width = 100
                            bb2.Height = 2700
                            _drawGraphics.DrawRectangle(LinePn, bb2)
                            ' The second outline again reuses Y, Width and Height from the first
                            ' outline of this branch.
                            bb2.X = Int(Val(SharedState.CadData(bx1, 3))) - 50
                            _drawGraphics.DrawRectangle(LinePn, bb2)
                            ' Floor 1 and floor 2 panels share one counter, so their rows
                            ' interleave in SavedCadData in the order the source lines appear in
                            ' SharedState.CadData.
                            _pendingLineCount += 1
                            If Val(SharedState.CadData(bx1, 1)) < Val(SharedState.CadData(bx1, 3)) Then
                                ' The floor 2 panel is inset 50 inside its band, giving Y 3350 to
                                ' 5950.
                                SavedCadData(_pendingLineCount, 1) = Val(SharedState.CadData(bx1, 1)) + 100 : SavedCadData(_pendingLineCount, 2) = 3350
                                SavedCadData(_pendingLineCount, 3) = Val(SharedState.CadData(bx1, 3)) - 100 : SavedCadData(_pendingLineCount, 4) = 5950
                            Else
                                ' With reversed endpoints on floor 2, x given as 2820 then 1000
                                ' still yields a row from 1100 to 2720, with Y from 3350 to 5950.
                                SavedCadData(_pendingLineCount, 1) = Val(SharedState.CadData(bx1, 3)) + 100 : SavedCadData(_pendingLineCount, 2) = 3350
                                SavedCadData(_pendingLineCount, 3) = Val(SharedState.CadData(bx1, 1)) - 100 : SavedCadData(_pendingLineCount, 4) = 5950
                            End If

                            ' The floor itself is not stored in the row. Only the Y range of
                            ' columns 2 and 4, 550 to 2950 or 3350 to 5950, tells a floor 1 row
                            ' from a floor 2 row.
                            SavedCadData(_pendingLineCount, 0) = bx1
                            SavedCadData(_pendingLineCount, 7) = SharedState.CadData(bx1, 7) : SavedCadData(_pendingLineCount, 9) = SharedState.CadData(bx1, 10)
                            SavedCadData(_pendingLineCount, 10) = 30
                            SavedCadData(_pendingLineCount, 11) = SharedState.CadData(bx1, 13)
                            SavedCadData(_pendingLineCount, 12) = SharedState.CadData(bx1, 12)
                            SavedCadData(_pendingLineCount, 15) = SharedState.CadData(bx1, 20)
                            ' _hitSegmentIndex is set for every panel of either floor. When the
                            ' scan ends it names the last row written, whether or not that row's
                            ' cell content was drawn.
                            _hitSegmentIndex = _pendingLineCount
                            ' This uses the same plan length and the same limits as floor 1.
                            SharedState.SumSyahen = Fix(Math.Sqrt((Val(SharedState.CadData(bx1, 3)) - Val(SharedState.CadData(bx1, 1))) ^ 2 + (Val(SharedState.CadData(bx1, 4)) - Val(SharedState.CadData(bx1, 2))) ^ 2))

                            ' Floor 2 walls face the same 899 or 599 limit. A floor 2 wall of plan
                            ' length 600 is short only when Miman900Chk is False.
                            If SharedState.Miman900Chk = False Then
                                If SharedState.SumSyahen < 899 Then
                                    If SharedState.DFRenkabe = True Then
                                        SharedState.RenkabeDATAChk(0) = SharedState.CadData(bx1, 0)
                                        SharedState.RenkabeDATAChk(1) = SharedState.CadData(bx1, 1)
                                        SharedState.RenkabeDATAChk(2) = SharedState.CadData(bx1, 2)
                                        SharedState.RenkabeDATAChk(3) = SharedState.CadData(bx1, 3)
                                        SharedState.RenkabeDATAChk(4) = SharedState.CadData(bx1, 4)
                                        SharedState.RenkabeDATAChk(5) = SharedState.CadData(bx1, 8)
                                        SharedState.RenkabeDATAChk(6) = SharedState.CadData(bx1, 12)
                                        ' Only floor 2 walls reach this call, so RenkabeChk
                                        ' receives 2 in slot 5 here.
                                        SharedState.RenkabeChk()
                                        If SharedState.Renkabe = False Then
                                            Continue For
                                        End If
                                    Else
                                        Continue For
                                    End If
                                End If
                            Else
                                If SharedState.SumSyahen < 599 Then
                                    If SharedState.DFRenkabe = True Then
                                        SharedState.RenkabeDATAChk(0) = SharedState.CadData(bx1, 0)
                                        SharedState.RenkabeDATAChk(1) = SharedState.CadData(bx1, 1)
                                        SharedState.RenkabeDATAChk(2) = SharedState.CadData(bx1, 2)
                                        SharedState.RenkabeDATAChk(3) = SharedState.CadData(bx1, 3)
                                        SharedState.RenkabeDATAChk(4) = SharedState.CadData(bx1, 4)
                                        SharedState.RenkabeDATAChk(5) = SharedState.CadData(bx1, 8)
                                        SharedState.RenkabeDATAChk(6) = SharedState.CadData(bx1, 12)
                                        SharedState.RenkabeChk()
                                        If SharedState.Renkabe = False Then
                                            Continue For
                                        End If
                                    Else
                                        ' Continue For here also leaves the floor 2 row and both
                                        ' outlines in place.
                                        Continue For
                                    End If
                                End If
                            End If
                            ' A positive column 20 suppresses only DrawCellContent. The row
                            ' written above is kept.
                            If SharedState.CadData(bx1, 20) > 0 Then Continue For
                            ' Floor 2 cell content is drawn while _hitSegmentIndex points at the
                            ' floor 2 row written just above.
                            Call DrawCellContent()
                        ElseIf (SharedState.CadData(bx1, 0) = 41) And (SharedState.CadData(bx1, 2) >= (((SharedState.CadData(bx1, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * ZCentor) + SharedState.NanameSinData(SharedState.NTori, 2) - SharedState.SakuzuGosa)) And (SharedState.CadData(bx1, 2) <= (((SharedState.CadData(bx1, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * ZCentor) + SharedState.NanameSinData(SharedState.NTori, 2) + SharedState.SakuzuGosa)) And (SharedState.CadData(bx1, 4) >= (((SharedState.CadData(bx1, 3) - SharedState.NanameSinData(SharedState.NTori, 1)) * ZCentor) + SharedState.NanameSinData(SharedState.NTori, 2) - SharedState.SakuzuGosa)) And (SharedState.CadData(bx1, 4) <= (((SharedState.CadData(bx1, 3) - SharedState.NanameSinData(SharedState.NTori, 1)) * ZCentor) + SharedState.NanameSinData(SharedState.NTori, 2) + SharedState.SakuzuGosa)) Then
                            ' A type 41 line on floor 2 with both ends on the line gets only the
                            ' paired outlines in the upper band. No row is written and no length
                            ' test is applied.
                            LinePn.Dispose() : LinePn = New System.Drawing.Pen(ColorTranslator.FromOle(RGB(51, 0, 204)))
                            bb2.X = Int(Val(SharedState.CadData(bx1, 1))) - 50
                            bb2.Y = 3300
                            bb2.Width = 100
                            bb2.Height = 2700
                            _drawGraphics.DrawRectangle(LinePn, bb2)
                            bb2.X = Int(Val(SharedState.CadData(bx1, 3))) - 50
                            _drawGraphics.DrawRectangle(LinePn, bb2)
                        ElseIf (SharedState.CadData(bx1, 0) = 4 Or SharedState.CadData(bx1, 0) = 41 Or SharedState.CadData(bx1, 0) = 6) And (SharedState.CadData(bx1, 2) >= (((SharedState.CadData(bx1, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * ZCentor) + SharedState.NanameSinData(SharedState.NTori, 2) - SharedState.SakuzuGosa)) And (SharedState.CadData(bx1, 2) <= (((SharedState.CadData(bx1, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * ZCentor) + SharedState.NanameSinData(SharedState.NTori, 2) + SharedState.SakuzuGosa)) Then
                            ' A single outline in the upper band marks a first endpoint on the
                            ' line. As on floor 1, type 6 lines can match only in this branch.
                            LinePn.Dispose() : LinePn = New System.Drawing.Pen(ColorTranslator.FromOle(RGB(51, 0, 204)))
                            bb2.X = Int(Val(SharedState.CadData(bx1, 1))) - 50
                            bb2.Y = 3300
                            bb2.Width = 100
                            bb2.Height = 2700
                            _drawGraphics.DrawRectangle(LinePn, bb2)
                        ElseIf (SharedState.CadData(bx1, 0) = 4 Or SharedState.CadData(bx1, 0) = 41) And (SharedState.CadData(bx1, 4) >= (((SharedState.CadData(bx1, 3) - SharedState.NanameSinData(SharedState.NTori, 1)) * ZCentor) + SharedState.NanameSinData(SharedState.NTori, 2) - SharedState.SakuzuGosa)) And (SharedState.CadData(bx1, 4) <= (((SharedState.CadData(bx1, 3) - SharedState.NanameSinData(SharedState.NTori, 1)) * ZCentor) + SharedState.NanameSinData(SharedState.NTori, 2) + SharedState.SakuzuGosa)) Then
                            ' Like the floor 1 case, this branch is reached only when the first
                            ' endpoint is off the line and the second is on it. Type 6 is not
                            ' tested here.
                            LinePn.Dispose() : LinePn = New System.Drawing.Pen(ColorTranslator.FromOle(RGB(51, 0, 204)))
                            bb2.X = Int(Val(SharedState.CadData(bx1, 3))) - 50
                            bb2.Y = 3300
                            bb2.Width = 100
                            bb2.Height = 2700
                            _drawGraphics.DrawRectangle(LinePn, bb2)
                        End If
                    End If
                End If
            Next


        ElseIf SharedState.NanameSinData(SharedState.NTori, 0) = 4 Then
            ' In mode 4, ZCentor is dx/dy and plan y is the independent axis. A point is on the
            ' line when its x lies within SakuzuGosa of x1 + (y - y1) * ZCentor.
            ZCentor = ((SharedState.NanameSinData(SharedState.NTori, 3) - SharedState.NanameSinData(SharedState.NTori, 1)) / (SharedState.NanameSinData(SharedState.NTori, 4) - SharedState.NanameSinData(SharedState.NTori, 2)))
            ' As in mode 3, row 0 of SharedState.CadData is skipped and the scan runs from 1
            ' through LineCount.
            For bx1 = 1 To SharedState.LineCount
                ' The y window runs from column 2 minus the tolerance to column 4 plus the
                ' tolerance. It assumes column 2 holds the smaller y of the grid line.
                If (SharedState.CadData(bx1, 0) = 4 Or SharedState.CadData(bx1, 0) = 41 Or SharedState.CadData(bx1, 0) = 6) And ((SharedState.CadData(bx1, 2) >= (SharedState.NanameSinData(SharedState.NTori, 2) - SharedState.SakuzuGosa)) And (SharedState.CadData(bx1, 2) <= (SharedState.NanameSinData(SharedState.NTori, 4) + SharedState.SakuzuGosa))) Or
                (SharedState.CadData(bx1, 4) >= (SharedState.NanameSinData(SharedState.NTori, 2) - SharedState.SakuzuGosa)) And SharedState.CadData(bx1, 4) <= (SharedState.NanameSinData(SharedState.NTori, 4) + SharedState.SakuzuGosa) Then
                    ' Lines whose column 8 is neither 1 nor 2 pass the window test but draw
                    ' nothing. Every inner branch tests the line type again, so only types 4, 41
                    ' and 6 are drawn.
                    If SharedState.CadData(bx1, 8) = 1 Then
                        ' This uses the same panel rule as mode 3 with the roles of x and y
                        ' swapped.
                        If (SharedState.CadData(bx1, 0) = 4) And (SharedState.CadData(bx1, 1) >= ((SharedState.CadData(bx1, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * ZCentor) + SharedState.NanameSinData(SharedState.NTori, 1) - SharedState.SakuzuGosa) And (SharedState.CadData(bx1, 1) <= (((SharedState.CadData(bx1, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * ZCentor) + SharedState.NanameSinData(SharedState.NTori, 1) + SharedState.SakuzuGosa)) And (SharedState.CadData(bx1, 3) >= ((SharedState.CadData(bx1, 4) - SharedState.NanameSinData(SharedState.NTori, 2)) * ZCentor) + SharedState.NanameSinData(SharedState.NTori, 1) - SharedState.SakuzuGosa) And (SharedState.CadData(bx1, 3) <= (((SharedState.CadData(bx1, 4) - SharedState.NanameSinData(SharedState.NTori, 2)) * ZCentor) + SharedState.NanameSinData(SharedState.NTori, 1) + SharedState.SakuzuGosa)) Then
                            ' For a grid line from (0,0) to (1820,3640), ZCentor is 0.5. A wall
                            ' from (500,1000) to (1000,2000) has both ends exactly on the line, so
                            ' it becomes a full panel with outlines spanning 950 to 1050 and 1950
                            ' to 2050.
                            LinePn.Dispose() : LinePn = New System.Drawing.Pen(ColorTranslator.FromOle(RGB(51, 0, 204)))
                            ' In mode 4 the elevation's horizontal axis is the plan y.
                            bb2.X = Int(Val(SharedState.CadData(bx1, 2))) - 50
                            bb2.Y = 500
                            bb2.Width = 100
                            bb2.Height = 2500
                            _drawGraphics.DrawRectangle(LinePn, bb2)
                            bb2.X = Int(Val(SharedState.CadData(bx1, 4))) - 50
                            _drawGraphics.DrawRectangle(LinePn, bb2)
                            ' The same counter runs on from zero in mode 4. Only one mode runs in
                            ' each call, so rows are never mixed between modes.
                            _pendingLineCount += 1
                            ' The sort uses y here, so column 1 of the row holds the smaller y.
                            ' Column 3 holds the larger y.
                            If Val(SharedState.CadData(bx1, 2)) < Val(SharedState.CadData(bx1, 4)) Then
                                ' Wall ends at y 1000 and 2000 give a panel from 1100 to 1900 in
                                ' columns 1 and 3, with Y from 550 to 2950 as in mode 3.
                                SavedCadData(_pendingLineCount, 1) = Val(SharedState.CadData(bx1, 2)) + 100 : SavedCadData(_pendingLineCount, 2) = 550
                                SavedCadData(_pendingLineCount, 3) = Val(SharedState.CadData(bx1, 4)) - 100 : SavedCadData(_pendingLineCount, 4) = 2950
                            Else
                                ' When the second endpoint has the smaller y, the roles swap. y
                                ' given as 2000 then 1000 still yields 1100 to 1900.
                                SavedCadData(_pendingLineCount, 1) = Val(SharedState.CadData(bx1, 4)) + 100 : SavedCadData(_pendingLineCount, 2) = 550
                                SavedCadData(_pendingLineCount, 3) = Val(SharedState.CadData(bx1, 2)) - 100 : SavedCadData(_pendingLineCount, 4) = 2950
                            End If

                            ' Nothing in the row records the mode. Columns 1 and 3 hold y
                            ' positions in mode 4 but x positions in mode 3.
                            SavedCadData(_pendingLineCount, 0) = bx1
                            SavedCadData(_pendingLineCount, 7) = SharedState.CadData(bx1, 7) : SavedCadData(_pendingLineCount, 9) = SharedState.CadData(bx1, 10)
                            SavedCadData(_pendingLineCount, 10) = 30
                            SavedCadData(_pendingLineCount, 11) = SharedState.CadData(bx1, 13)
                            SavedCadData(_pendingLineCount, 12) = SharedState.CadData(bx1, 12)

                            SavedCadData(_pendingLineCount, 15) = SharedState.CadData(bx1, 20)
                            ' As in mode 3, _hitSegmentIndex is set before the length and
                            ' connection tests, so it points at this row even when the wall is
                            ' skipped.
                            _hitSegmentIndex = _pendingLineCount
                            ' The length formula is symmetric in x and y, so it is identical to
                            ' mode 3.
                            SharedState.SumSyahen = Fix(Math.Sqrt((Val(SharedState.CadData(bx1, 3)) - Val(SharedState.CadData(bx1, 1))) ^ 2 + (Val(SharedState.CadData(bx1, 4)) - Val(SharedState.CadData(bx1, 2))) ^ 2))

                            ' The 899 or 599 limit is applied to the true plan length. The wall
                            ' from (500,1000) to (1000,2000) has length Fix(1118.03) = 1118, which
                            ' passes either limit although its outlines stand 1000 apart.
                            If SharedState.Miman900Chk = False Then
                                If SharedState.SumSyahen < 899 Then
                                    If SharedState.DFRenkabe = True Then
                                        SharedState.RenkabeDATAChk(0) = SharedState.CadData(bx1, 0)
                                        SharedState.RenkabeDATAChk(1) = SharedState.CadData(bx1, 1)
                                        SharedState.RenkabeDATAChk(2) = SharedState.CadData(bx1, 2)
                                        SharedState.RenkabeDATAChk(3) = SharedState.CadData(bx1, 3)
                                        SharedState.RenkabeDATAChk(4) = SharedState.CadData(bx1, 4)
                                        SharedState.RenkabeDATAChk(5) = SharedState.CadData(bx1, 8)
                                        SharedState.RenkabeDATAChk(6) = SharedState.CadData(bx1, 12)
                                        ' RenkabeChk receives the raw plan coordinates in slots 1
                                        ' to 4 in x, y order, not the y-based positions used for
                                        ' drawing in this mode.
                                        SharedState.RenkabeChk()
                                        If SharedState.Renkabe = False Then
                                            Continue For
                                        End If
                                    Else
                                        Continue For
                                    End If
                                End If
                            Else
                                If SharedState.SumSyahen < 599 Then
                                    If SharedState.DFRenkabe = True Then
                                        SharedState.RenkabeDATAChk(0) = SharedState.CadData(bx1, 0)
                                        SharedState.RenkabeDATAChk(1) = SharedState.CadData(bx1, 1)
                                        SharedState.RenkabeDATAChk(2) = SharedState.CadData(bx1, 2)
                                        SharedState.RenkabeDATAChk(3) = SharedState.CadData(bx1, 3)
                                        SharedState.RenkabeDATAChk(4) = SharedState.CadData(bx1, 4)
                                        SharedState.RenkabeDATAChk(5) = SharedState.CadData(bx1, 8)
                                        SharedState.RenkabeDATAChk(6) = SharedState.CadData(bx1, 12)
                                        SharedState.RenkabeChk()
                                        If SharedState.Renkabe = False Then
                                            Continue For
                                        End If
                                    Else
                                        Continue For
                                    End If
                                End If
                            End If
                            ' A positive column 20 suppresses only the cell drawing. The mode 4
                            ' row and outlines stay.
                            If SharedState.CadData(bx1, 20) > 0 Then Continue For
                            ' The mode 4 cell content is drawn with _hitSegmentIndex pointing at
                            ' the row just written, whose horizontal positions are plan y values.
                            Call DrawCellContent()
                        ElseIf (SharedState.CadData(bx1, 0) = 41) And (SharedState.CadData(bx1, 1) >= ((SharedState.CadData(bx1, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * ZCentor) + SharedState.NanameSinData(SharedState.NTori, 1) - SharedState.SakuzuGosa) And (SharedState.CadData(bx1, 1) <= (((SharedState.CadData(bx1, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * ZCentor) + SharedState.NanameSinData(SharedState.NTori, 1) + SharedState.SakuzuGosa)) And (SharedState.CadData(bx1, 3) >= ((SharedState.CadData(bx1, 4) - SharedState.NanameSinData(SharedState.NTori, 2)) * ZCentor) + SharedState.NanameSinData(SharedState.NTori, 1) - SharedState.SakuzuGosa) And (SharedState.CadData(bx1, 3) <= (((SharedState.CadData(bx1, 4) - SharedState.NanameSinData(SharedState.NTori, 2)) * ZCentor) + SharedState.NanameSinData(SharedState.NTori, 1) + SharedState.SakuzuGosa)) Then
                            ' A type 41 line in mode 4 with both ends on the line gets paired
                            ' outlines placed by plan y, with no row and no length test.
                            LinePn.Dispose() : LinePn = New System.Drawing.Pen(ColorTranslator.FromOle(RGB(51, 0, 204)))
                            bb2.X = Int(Val(SharedState.CadData(bx1, 2))) - 50
                            bb2.Y = 500
                            bb2.Width = 100
                            bb2.Height = 2500
                            _drawGraphics.DrawRectangle(LinePn, bb2)
                            bb2.X = Int(Val(SharedState.CadData(bx1, 4))) - 50
                            _drawGraphics.DrawRectangle(LinePn, bb2)
                        ElseIf (SharedState.CadData(bx1, 0) = 4 Or SharedState.CadData(bx1, 0) = 41 Or SharedState.CadData(bx1, 0) = 6) And (SharedState.CadData(bx1, 1) >= ((SharedState.CadData(bx1, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * ZCentor) + SharedState.NanameSinData(SharedState.NTori, 1) - SharedState.SakuzuGosa) And (SharedState.CadData(bx1, 1) <= (((SharedState.CadData(bx1, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * ZCentor) + SharedState.NanameSinData(SharedState.NTori, 1) + SharedState.SakuzuGosa)) Then
                            ' Only the first endpoint lies on the line, so a single outline is
                            ' drawn at its plan y. Type 6 lines are tested only here in mode 4.
                            LinePn.Dispose() : LinePn = New System.Drawing.Pen(ColorTranslator.FromOle(RGB(51, 0, 204)))
                            bb2.X = Int(Val(SharedState.CadData(bx1, 2))) - 50
                            bb2.Y = 500
                            bb2.Width = 100
                            bb2.Height = 2500
                            _drawGraphics.DrawRectangle(LinePn, bb2)
                        ElseIf (SharedState.CadData(bx1, 0) = 4 Or SharedState.CadData(bx1, 0) = 41) And (SharedState.CadData(bx1, 3) >= ((SharedState.CadData(bx1, 4) - SharedState.NanameSinData(SharedState.NTori, 2)) * ZCentor) + SharedState.NanameSinData(SharedState.NTori, 1) - SharedState.SakuzuGosa) And (SharedState.CadData(bx1, 3) <= (((SharedState.CadData(bx1, 4) - SharedState.NanameSinData(SharedState.NTori, 2)) * ZCentor) + SharedState.NanameSinData(SharedState.NTori, 1) + SharedState.SakuzuGosa)) Then
                            ' This is reached only when the first endpoint is off the line. The
                            ' single outline is placed at the second endpoint's plan y.
                            LinePn.Dispose() : LinePn = New System.Drawing.Pen(ColorTranslator.FromOle(RGB(51, 0, 204)))
                            bb2.X = Int(Val(SharedState.CadData(bx1, 4))) - 50
                            bb2.Y = 500
                            bb2.Width = 100
                            bb2.Height = 2500
                            _drawGraphics.DrawRectangle(LinePn, bb2)
                        End If
                    ElseIf SharedState.CadData(bx1, 8) = 2 Then
                        ' Floor 2 in mode 4 follows the same rules, in the band Y 3300 to 6000.
                        If (SharedState.CadData(bx1, 0) = 4) And (SharedState.CadData(bx1, 1) >= ((SharedState.CadData(bx1, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * ZCentor) + SharedState.NanameSinData(SharedState.NTori, 1) - SharedState.SakuzuGosa) And (SharedState.CadData(bx1, 1) <= (((SharedState.CadData(bx1, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * ZCentor) + SharedState.NanameSinData(SharedState.NTori, 1) + SharedState.SakuzuGosa)) And (SharedState.CadData(bx1, 3) >= ((SharedState.CadData(bx1, 4) - SharedState.NanameSinData(SharedState.NTori, 2)) * ZCentor) + SharedState.NanameSinData(SharedState.NTori, 1) - SharedState.SakuzuGosa) And (SharedState.CadData(bx1, 3) <= (((SharedState.CadData(bx1, 4) - SharedState.NanameSinData(SharedState.NTori, 2)) * ZCentor) + SharedState.NanameSinData(SharedState.NTori, 1) + SharedState.SakuzuGosa)) Then
                            ' Floor 2 in mode 4 keeps the floor 1 order of cases, with every
                            ' horizontal position taken from plan y.
                            LinePn.Dispose() : LinePn = New System.Drawing.Pen(ColorTranslator.FromOle(RGB(51, 0, 204)))
                            ' The horizontal position is the plan y of the first endpoint.
                            bb2.X = Int(Val(SharedState.CadData(bx1, 2))) - 50
                            bb2.Y = 3300
                            bb2.Width = 100
                            bb2.Height = 2700
                            _drawGraphics.DrawRectangle(LinePn, bb2)
                            bb2.X = Int(Val(SharedState.CadData(bx1, 4))) - 50
                            _drawGraphics.DrawRectangle(LinePn, bb2)
                            ' Rows from floor 1 and floor 2 share this counter in mode 4 as well.
                            _pendingLineCount += 1
                            If Val(SharedState.CadData(bx1, 2)) < Val(SharedState.CadData(bx1, 4)) Then
                                SavedCadData(_pendingLineCount, 1) = Val(SharedState.CadData(bx1, 2)) + 100 : SavedCadData(_pendingLineCount, 2) = 3350
                                SavedCadData(_pendingLineCount, 3) = Val(SharedState.CadData(bx1, 4)) - 100 : SavedCadData(_pendingLineCount, 4) = 5950
                            Else
                                ' y given as 2000 then 1000 on floor 2 yields a row from 1100 to
                                ' 1900, with Y from 3350 to 5950.
                                SavedCadData(_pendingLineCount, 1) = Val(SharedState.CadData(bx1, 4)) + 100 : SavedCadData(_pendingLineCount, 2) = 3350
                                SavedCadData(_pendingLineCount, 3) = Val(SharedState.CadData(bx1, 2)) - 100 : SavedCadData(_pendingLineCount, 4) = 5950
                            End If

                            SavedCadData(_pendingLineCount, 0) = bx1
                            SavedCadData(_pendingLineCount, 7) = SharedState.CadData(bx1, 7) : SavedCadData(_pendingLineCount, 9) = SharedState.CadData(bx1, 10)
                            SavedCadData(_pendingLineCount, 10) = 30
                            SavedCadData(_pendingLineCount, 11) = SharedState.CadData(bx1, 13)
                            SavedCadData(_pendingLineCount, 12) = SharedState.CadData(bx1, 12)

                            SavedCadData(_pendingLineCount, 15) = SharedState.CadData(bx1, 20)
                            _hitSegmentIndex = _pendingLineCount
                            ' This is the same plan-length formula as every other panel branch. dx
                            ' 500 and dy 1000 give Fix(1118.03) = 1118.
                            SharedState.SumSyahen = Fix(Math.Sqrt((Val(SharedState.CadData(bx1, 3)) - Val(SharedState.CadData(bx1, 1))) ^ 2 + (Val(SharedState.CadData(bx1, 4)) - Val(SharedState.CadData(bx1, 2))) ^ 2))

                            If SharedState.Miman900Chk = False Then
                                If SharedState.SumSyahen < 899 Then
                                    If SharedState.DFRenkabe = True Then
                                        SharedState.RenkabeDATAChk(0) = SharedState.CadData(bx1, 0)
                                        SharedState.RenkabeDATAChk(1) = SharedState.CadData(bx1, 1)
                                        SharedState.RenkabeDATAChk(2) = SharedState.CadData(bx1, 2)
                                        SharedState.RenkabeDATAChk(3) = SharedState.CadData(bx1, 3)
                                        SharedState.RenkabeDATAChk(4) = SharedState.CadData(bx1, 4)
                                        SharedState.RenkabeDATAChk(5) = SharedState.CadData(bx1, 8)
                                        SharedState.RenkabeDATAChk(6) = SharedState.CadData(bx1, 12)
                                        ' The inputs match the floor 1 call except that slot 5
                                        ' holds 2.
                                        SharedState.RenkabeChk()
                                        If SharedState.Renkabe = False Then
                                            Continue For
                                        End If
                                    Else
                                        Continue For
                                    End If
                                End If
                            Else
                                If SharedState.SumSyahen < 599 Then
                                    If SharedState.DFRenkabe = True Then
                                        SharedState.RenkabeDATAChk(0) = SharedState.CadData(bx1, 0)
                                        SharedState.RenkabeDATAChk(1) = SharedState.CadData(bx1, 1)
                                        SharedState.RenkabeDATAChk(2) = SharedState.CadData(bx1, 2)
                                        SharedState.RenkabeDATAChk(3) = SharedState.CadData(bx1, 3)
                                        SharedState.RenkabeDATAChk(4) = SharedState.CadData(bx1, 4)
                                        SharedState.RenkabeDATAChk(5) = SharedState.CadData(bx1, 8)
                                        SharedState.RenkabeDATAChk(6) = SharedState.CadData(bx1, 12)
                                        SharedState.RenkabeChk()
                                        If SharedState.Renkabe = False Then
                                            Continue For
                                        End If
                                    Else
                                        Continue For
                                    End If
                                End If
                            End If
                            If SharedState.CadData(bx1, 20) > 0 Then Continue For
                            ' The floor 2 mode 4 cell content follows the row just written.
                            Call DrawCellContent()
                        ElseIf (SharedState.CadData(bx1, 0) = 41) And ((SharedState.CadData(bx1, 1) >= ((SharedState.CadData(bx1, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * ZCentor) + SharedState.NanameSinData(SharedState.NTori, 1) - SharedState.SakuzuGosa)) And (SharedState.CadData(bx1, 1) <= (((SharedState.CadData(bx1, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * ZCentor) + SharedState.NanameSinData(SharedState.NTori, 1) + SharedState.SakuzuGosa)) And (SharedState.CadData(bx1, 3) >= ((SharedState.CadData(bx1, 4) - SharedState.NanameSinData(SharedState.NTori, 2)) * ZCentor) + SharedState.NanameSinData(SharedState.NTori, 1) - SharedState.SakuzuGosa) And (SharedState.CadData(bx1, 3) <= (((SharedState.CadData(bx1, 4) - SharedState.NanameSinData(SharedState.NTori, 2)) * ZCentor) + SharedState.NanameSinData(SharedState.NTori, 1) + SharedState.SakuzuGosa)) Then
                            ' A type 41 line on floor 2 in mode 4 gets paired outlines in the
                            ' upper band, placed by plan y.
                            LinePn.Dispose() : LinePn = New System.Drawing.Pen(ColorTranslator.FromOle(RGB(51, 0, 204)))
                            bb2.X = Int(Val(SharedState.CadData(bx1, 2))) - 50
                            bb2.Y = 3300
                            bb2.Width = 100
                            bb2.Height = 2700
                            _drawGraphics.DrawRectangle(LinePn, bb2)
                            bb2.X = Int(Val(SharedState.CadData(bx1, 4))) - 50
                            _drawGraphics.DrawRectangle(LinePn, bb2)
                        ElseIf (SharedState.CadData(bx1, 0) = 4 Or SharedState.CadData(bx1, 0) = 41 Or SharedState.CadData(bx1, 0) = 6) And (SharedState.CadData(bx1, 1) >= ((SharedState.CadData(bx1, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * ZCentor) + SharedState.NanameSinData(SharedState.NTori, 1) - SharedState.SakuzuGosa) And (SharedState.CadData(bx1, 1) <= (((SharedState.CadData(bx1, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * ZCentor) + SharedState.NanameSinData(SharedState.NTori, 1) + SharedState.SakuzuGosa)) Then
                            ' A single outline at the first endpoint's plan y, in the upper band.
                            ' Type 6 can match only here.
                            LinePn.Dispose() : LinePn = New System.Drawing.Pen(ColorTranslator.FromOle(RGB(51, 0, 204)))
                            bb2.X = Int(Val(SharedState.CadData(bx1, 2))) - 50
                            bb2.Y = 3300
                            bb2.Width = 100
                            bb2.Height = 2700
                            _drawGraphics.DrawRectangle(LinePn, bb2)
                        ElseIf (SharedState.CadData(bx1, 0) = 4 Or SharedState.CadData(bx1, 0) = 41) And (SharedState.CadData(bx1, 3) >= (((SharedState.CadData(bx1, 4) - SharedState.NanameSinData(SharedState.NTori, 2)) * ZCentor) + SharedState.NanameSinData(SharedState.NTori, 1) - SharedState.SakuzuGosa)) And (SharedState.CadData(bx1, 3) <= (((SharedState.CadData(bx1, 4) - SharedState.NanameSinData(SharedState.NTori, 2)) * ZCentor) + SharedState.NanameSinData(SharedState.NTori, 1) + SharedState.SakuzuGosa)) Then
                            ' A single outline at the second endpoint's plan y, reached only when
                            ' the first endpoint is off the line.
                            LinePn.Dispose() : LinePn = New System.Drawing.Pen(ColorTranslator.FromOle(RGB(51, 0, 204)))
                            bb2.X = Int(Val(SharedState.CadData(bx1, 4))) - 50
                            bb2.Y = 3300
                            bb2.Width = 100
                            bb2.Height = 2700
                            _drawGraphics.DrawRectangle(LinePn, bb2)
                        End If
                    End If
                End If

            Next
        End If


        ' This mode 3 pass reuses the ZCentor computed in the first pass. Mode 4 recomputes it
        ' below.
        If SharedState.NanameSinData(SharedState.NTori, 0) = 3 Then
            ' This pass looks only at type 8 lines. Unlike the blue pass below, it does not read
            ' the column's own floor in column 8, and the floor is decided entirely by which walls
            ' meet it.
            For bx1 = 1 To SharedState.LineCount
                ' Type 8 columns are tested for being on the line at their first point only.
                If SharedState.CadData(bx1, 0) = 8 And SharedState.CadData(bx1, 2) >= (((SharedState.CadData(bx1, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * ZCentor) + SharedState.NanameSinData(SharedState.NTori, 2) - SharedState.SakuzuGosa) And (SharedState.CadData(bx1, 2) <= (((SharedState.CadData(bx1, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * ZCentor) + SharedState.NanameSinData(SharedState.NTori, 2) + SharedState.SakuzuGosa)) Then
                    ' The flags are reset for each column. A flag set by any matching wall stays
                    ' set for the rest of the scan.
                    floor1Hit = 0 : floor2Hit = 0


                    matchCount = 0
                    ' Every line is scanned, with no early exit, so both floor flags can be set by
                    ' different walls.
                    For bx2 = 1 To SharedState.LineCount
                        ' A wall meets the column when one of its endpoints lies within SakuzuGosa
                        ' of the column point in both x and y. This is a square window, not a
                        ' circle. Type 4 and 41 walls may match at either endpoint.
                        If SharedState.CadData(bx2, 8) = 1 And (SharedState.CadData(bx2, 0) = 4 Or SharedState.CadData(bx2, 0) = 41) And SharedState.CadData(bx2, 1) >= (SharedState.CadData(bx1, 1) - SharedState.SakuzuGosa) And SharedState.CadData(bx2, 1) <= (SharedState.CadData(bx1, 1) + SharedState.SakuzuGosa) And SharedState.CadData(bx2, 2) >= (SharedState.CadData(bx1, 2) - SharedState.SakuzuGosa) And SharedState.CadData(bx2, 2) <= (SharedState.CadData(bx1, 2) + SharedState.SakuzuGosa) Then
                            ' With SakuzuGosa 10 and a column at (1820,910), a wall ending at
                            ' (1829,919) matches although it lies about 12.7 away. An end at
                            ' (1832,910), 12 away on x alone, does not match.
                            floor1Hit = 1
                        ElseIf SharedState.CadData(bx2, 8) = 1 And (SharedState.CadData(bx2, 0) = 4 Or SharedState.CadData(bx2, 0) = 41) And SharedState.CadData(bx2, 3) >= (SharedState.CadData(bx1, 1) - SharedState.SakuzuGosa) And SharedState.CadData(bx2, 3) <= (SharedState.CadData(bx1, 1) + SharedState.SakuzuGosa) And SharedState.CadData(bx2, 4) >= (SharedState.CadData(bx1, 2) - SharedState.SakuzuGosa) And SharedState.CadData(bx2, 4) <= (SharedState.CadData(bx1, 2) + SharedState.SakuzuGosa) Then
                            ' Reached only when the first endpoint did not match, so a wall can
                            ' set floor1Hit by either end but never counts twice. Repeated matches
                            ' simply leave the flag at 1.
                            floor1Hit = 1
                        ElseIf SharedState.CadData(bx2, 8) = 1 And SharedState.CadData(bx2, 0) = 6 And SharedState.CadData(bx2, 1) >= (SharedState.CadData(bx1, 1) - SharedState.SakuzuGosa) And SharedState.CadData(bx2, 1) <= (SharedState.CadData(bx1, 1) + SharedState.SakuzuGosa) And SharedState.CadData(bx2, 2) >= (SharedState.CadData(bx1, 2) - SharedState.SakuzuGosa) And SharedState.CadData(bx2, 2) <= (SharedState.CadData(bx1, 2) + SharedState.SakuzuGosa) Then
                            ' A type 6 line only matches by its first endpoint.
                            floor1Hit = 1
                        End If


                        ' The floor 2 test is a separate If, so it runs whether or not the floor 1
                        ' test matched for this line.
                        If SharedState.CadData(bx2, 8) = 2 And (SharedState.CadData(bx2, 0) = 4 Or SharedState.CadData(bx2, 0) = 41) And SharedState.CadData(bx2, 1) >= (SharedState.CadData(bx1, 1) - SharedState.SakuzuGosa) And SharedState.CadData(bx2, 1) <= (SharedState.CadData(bx1, 1) + SharedState.SakuzuGosa) And SharedState.CadData(bx2, 2) >= (SharedState.CadData(bx1, 2) - SharedState.SakuzuGosa) And SharedState.CadData(bx2, 2) <= (SharedState.CadData(bx1, 2) + SharedState.SakuzuGosa) Then
                            ' Floor 2 walls use the same square window and the same endpoint rules
                            ' as floor 1.
                            floor2Hit = 1
                        ElseIf SharedState.CadData(bx2, 8) = 2 And (SharedState.CadData(bx2, 0) = 4 Or SharedState.CadData(bx2, 0) = 41) And SharedState.CadData(bx2, 3) >= (SharedState.CadData(bx1, 1) - SharedState.SakuzuGosa) And SharedState.CadData(bx2, 3) <= (SharedState.CadData(bx1, 1) + SharedState.SakuzuGosa) And SharedState.CadData(bx2, 4) >= (SharedState.CadData(bx1, 2) - SharedState.SakuzuGosa) And SharedState.CadData(bx2, 4) <= (SharedState.CadData(bx1, 2) + SharedState.SakuzuGosa) Then
                            floor2Hit = 1
                        ElseIf SharedState.CadData(bx2, 8) = 2 And SharedState.CadData(bx2, 0) = 6 And SharedState.CadData(bx2, 1) >= (SharedState.CadData(bx1, 1) - SharedState.SakuzuGosa) And SharedState.CadData(bx2, 1) <= (SharedState.CadData(bx1, 1) + SharedState.SakuzuGosa) And SharedState.CadData(bx2, 2) >= (SharedState.CadData(bx1, 2) - SharedState.SakuzuGosa) And SharedState.CadData(bx2, 2) <= (SharedState.CadData(bx1, 2) + SharedState.SakuzuGosa) Then
                            ' A type 6 line on floor 2 also matches only by its first endpoint.
                            floor2Hit = 1
                        End If

                    Next


                    ' Red columns are drawn only when Kaidate is 1. Otherwise no type 8 column is
                    ' filled. A column with walls on both floors is filled from Y 500 to 6000.
                    If SharedState.Kaidate = 1 And floor1Hit = 1 And floor2Hit = 1 Then

                        ' FromOle turns RGB(255, 0, 0) into pure red. Red marks type 8 columns,
                        ' while type 9 columns get the blue used for outlines.
                        TextBB.Dispose() : TextBB = New System.Drawing.SolidBrush(ColorTranslator.FromOle(RGB(255, 0, 0)))
                        ' The fill is 120 wide, centred on the column, and drawn after the
                        ' 100-wide outlines. It therefore covers any outline at the same position.
                        bb2.X = Int(Val(SharedState.CadData(bx1, 1))) - 60
                        ' A fill from 500 with height 5500 reaches 6000, covering both floor bands
                        ' and the 300 gap between them.
                        bb2.Y = 500
                        bb2.Width = 120
                        bb2.Height = 5500
                        _drawGraphics.FillRectangle(TextBB, bb2)
                    ElseIf SharedState.Kaidate = 1 And floor1Hit = 0 And floor2Hit = 1 Then

                        TextBB.Dispose() : TextBB = New System.Drawing.SolidBrush(ColorTranslator.FromOle(RGB(255, 0, 0)))
                        ' With walls only on floor 2, the fill spans Y 3000 to 6000. It starts at
                        ' 3000 rather than 3300, so it also covers the gap between the two bands.
                        bb2.X = Int(Val(SharedState.CadData(bx1, 1))) - 60
                        ' 3000 plus 3000 gives a fill from 3000 to 6000, the floor 2 band together
                        ' with the gap below it.
                        bb2.Y = 3000
                        bb2.Width = 120
                        bb2.Height = 3000
                        _drawGraphics.FillRectangle(TextBB, bb2)
                    ElseIf SharedState.Kaidate = 1 And floor1Hit = 1 And floor2Hit = 0 Then
                        TextBB.Dispose() : TextBB = New System.Drawing.SolidBrush(ColorTranslator.FromOle(RGB(255, 0, 0)))
                        ' With walls only on floor 1, the fill spans Y 500 to 3300, running past
                        ' the floor 1 band to the top of floor 2. A column with no walls on either
                        ' floor is not drawn.
                        bb2.X = Int(Val(SharedState.CadData(bx1, 1))) - 60
                        ' 500 plus 2800 gives a fill from 500 to 3300, the floor 1 band together
                        ' with the gap above it.
                        bb2.Y = 500
                        bb2.Width = 120
                        bb2.Height = 2800
                        _drawGraphics.FillRectangle(TextBB, bb2)
                    End If

                End If
            Next
        ElseIf SharedState.NanameSinData(SharedState.NTori, 0) = 4 Then
            ' This recomputes the same dx/dy slope that the first mode 4 pass used.
            ZCentor = ((SharedState.NanameSinData(SharedState.NTori, 3) - SharedState.NanameSinData(SharedState.NTori, 1)) / (SharedState.NanameSinData(SharedState.NTori, 4) - SharedState.NanameSinData(SharedState.NTori, 2)))
            ' The mode 4 column pass scans every line again, from row 1, for type 8 columns.
            For bx1 = 1 To SharedState.LineCount
                ' The mode 4 test places the column's x against the line at its y.
                If SharedState.CadData(bx1, 0) = 8 And SharedState.CadData(bx1, 1) >= (((SharedState.CadData(bx1, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * ZCentor) + SharedState.NanameSinData(SharedState.NTori, 1) - SharedState.SakuzuGosa) And (SharedState.CadData(bx1, 1) <= (((SharedState.CadData(bx1, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * ZCentor) + SharedState.NanameSinData(SharedState.NTori, 1) + SharedState.SakuzuGosa)) Then
                    ' The flags are reset for each column found on the grid line, so a previous
                    ' column's walls never carry over.
                    floor1Hit = 0 : floor2Hit = 0
                    matchCount = 0
                    For bx2 = 1 To SharedState.LineCount
                        ' The wall-to-column window compares plan x and plan y directly, so it is
                        ' the same in mode 4 as in mode 3 and does not use ZCentor.
                        If SharedState.CadData(bx2, 8) = 1 And (SharedState.CadData(bx2, 0) = 4 Or SharedState.CadData(bx2, 0) = 41) And SharedState.CadData(bx2, 1) >= (SharedState.CadData(bx1, 1) - SharedState.SakuzuGosa) And SharedState.CadData(bx2, 1) <= (SharedState.CadData(bx1, 1) + SharedState.SakuzuGosa) And SharedState.CadData(bx2, 2) >= (SharedState.CadData(bx1, 2) - SharedState.SakuzuGosa) And SharedState.CadData(bx2, 2) <= (SharedState.CadData(bx1, 2) + SharedState.SakuzuGosa) Then
                            floor1Hit = 1
                        ElseIf SharedState.CadData(bx2, 8) = 1 And (SharedState.CadData(bx2, 0) = 4 Or SharedState.CadData(bx2, 0) = 41) And SharedState.CadData(bx2, 3) >= (SharedState.CadData(bx1, 1) - SharedState.SakuzuGosa) And SharedState.CadData(bx2, 3) <= (SharedState.CadData(bx1, 1) + SharedState.SakuzuGosa) And SharedState.CadData(bx2, 4) >= (SharedState.CadData(bx1, 2) - SharedState.SakuzuGosa) And SharedState.CadData(bx2, 4) <= (SharedState.CadData(bx1, 2) + SharedState.SakuzuGosa) Then
                            floor1Hit = 1
                        ElseIf SharedState.CadData(bx2, 8) = 1 And SharedState.CadData(bx2, 0) = 6 And SharedState.CadData(bx2, 1) >= (SharedState.CadData(bx1, 1) - SharedState.SakuzuGosa) And SharedState.CadData(bx2, 1) <= (SharedState.CadData(bx1, 1) + SharedState.SakuzuGosa) And SharedState.CadData(bx2, 2) >= (SharedState.CadData(bx1, 2) - SharedState.SakuzuGosa) And SharedState.CadData(bx2, 2) <= (SharedState.CadData(bx1, 2) + SharedState.SakuzuGosa) Then
                            floor1Hit = 1
                        End If


                        ' As in mode 3, the floor 2 test is a separate If and runs even when the
                        ' floor 1 test matched this line.
                        If SharedState.CadData(bx2, 8) = 2 And (SharedState.CadData(bx2, 0) = 4 Or SharedState.CadData(bx2, 0) = 41) And SharedState.CadData(bx2, 1) >= (SharedState.CadData(bx1, 1) - SharedState.SakuzuGosa) And SharedState.CadData(bx2, 1) <= (SharedState.CadData(bx1, 1) + SharedState.SakuzuGosa) And SharedState.CadData(bx2, 2) >= (SharedState.CadData(bx1, 2) - SharedState.SakuzuGosa) And SharedState.CadData(bx2, 2) <= (SharedState.CadData(bx1, 2) + SharedState.SakuzuGosa) Then
                            floor2Hit = 1
                        ElseIf SharedState.CadData(bx2, 8) = 2 And (SharedState.CadData(bx2, 0) = 4 Or SharedState.CadData(bx2, 0) = 41) And SharedState.CadData(bx2, 3) >= (SharedState.CadData(bx1, 1) - SharedState.SakuzuGosa) And SharedState.CadData(bx2, 3) <= (SharedState.CadData(bx1, 1) + SharedState.SakuzuGosa) And SharedState.CadData(bx2, 4) >= (SharedState.CadData(bx1, 2) - SharedState.SakuzuGosa) And SharedState.CadData(bx2, 4) <= (SharedState.CadData(bx1, 2) + SharedState.SakuzuGosa) Then
                            floor2Hit = 1
                        ElseIf SharedState.CadData(bx2, 8) = 2 And SharedState.CadData(bx2, 0) = 6 And SharedState.CadData(bx2, 1) >= (SharedState.CadData(bx1, 1) - SharedState.SakuzuGosa) And SharedState.CadData(bx2, 1) <= (SharedState.CadData(bx1, 1) + SharedState.SakuzuGosa) And SharedState.CadData(bx2, 2) >= (SharedState.CadData(bx1, 2) - SharedState.SakuzuGosa) And SharedState.CadData(bx2, 2) <= (SharedState.CadData(bx1, 2) + SharedState.SakuzuGosa) Then
                            floor2Hit = 1
                        End If
                    Next


                    ' Mode 4 uses the same three fills as mode 3, chosen by Kaidate and the two
                    ' flags.
                    If SharedState.Kaidate = 1 And floor1Hit = 1 And floor2Hit = 1 Then

                        ' A column with walls on both floors gets a fill from 500 to 6000, placed
                        ' by plan y.
                        TextBB.Dispose() : TextBB = New System.Drawing.SolidBrush(ColorTranslator.FromOle(RGB(255, 0, 0)))
                        ' In mode 4 the column is positioned by its plan y.
                        bb2.X = Int(Val(SharedState.CadData(bx1, 2))) - 60
                        bb2.Y = 500
                        bb2.Width = 120
                        bb2.Height = 5500
                        _drawGraphics.FillRectangle(TextBB, bb2)
                    ElseIf SharedState.Kaidate = 1 And floor1Hit = 0 And floor2Hit = 1 Then

                        TextBB.Dispose() : TextBB = New System.Drawing.SolidBrush(ColorTranslator.FromOle(RGB(255, 0, 0)))
                        ' A column with walls only on floor 2 is filled from 3000 to 6000 at its
                        ' plan y.
                        bb2.X = Int(Val(SharedState.CadData(bx1, 2))) - 60
                        bb2.Y = 3000
                        bb2.Width = 120
                        bb2.Height = 3000
                        _drawGraphics.FillRectangle(TextBB, bb2)
                    ElseIf SharedState.Kaidate = 1 And floor1Hit = 1 And floor2Hit = 0 Then
                        TextBB.Dispose() : TextBB = New System.Drawing.SolidBrush(ColorTranslator.FromOle(RGB(255, 0, 0)))
                        ' A column with walls only on floor 1 is filled from 500 to 3300 at its
                        ' plan y.
                        bb2.X = Int(Val(SharedState.CadData(bx1, 2))) - 60
                        bb2.Y = 500
                        bb2.Width = 120
                        bb2.Height = 2800
                        _drawGraphics.FillRectangle(TextBB, bb2)
                    End If

                End If
            Next

        End If

        ' Type 9 columns are filled in blue regardless of Kaidate. This pass runs last, so it
        ' paints over any red fill at the same position.
        If SharedState.NanameSinData(SharedState.NTori, 0) = 3 Then
            ' The blue pass in mode 3 tests type 9 lines against the grid line with the ZCentor
            ' from the first pass.
            For bx1 = 1 To SharedState.LineCount

                ' A floor 1 type 9 column fills the floor 1 band, Y 500 to 3000, 120 wide.
                If SharedState.CadData(bx1, 0) = 9 And SharedState.CadData(bx1, 8) = 1 And SharedState.CadData(bx1, 2) >= (((SharedState.CadData(bx1, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * ZCentor) + SharedState.NanameSinData(SharedState.NTori, 2) - SharedState.SakuzuGosa) And (SharedState.CadData(bx1, 2) <= (((SharedState.CadData(bx1, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * ZCentor) + SharedState.NanameSinData(SharedState.NTori, 2) + SharedState.SakuzuGosa)) Then
                    ' Type 9 lines whose column 8 is neither 1 nor 2 are never filled.
                    TextBB.Dispose() : TextBB = New System.Drawing.SolidBrush(ColorTranslator.FromOle(RGB(51, 0, 204)))
                    ' The fill is 120 wide. A column at x 1820 spans 1760 to 1880 and covers a
                    ' 100-wide outline at 1770 to 1870.
                    bb2.X = Int(Val(SharedState.CadData(bx1, 1))) - 60
                    bb2.Y = 500
                    bb2.Width = 120
                    bb2.Height = 2500
                    _drawGraphics.FillRectangle(TextBB, bb2)
                ElseIf SharedState.CadData(bx1, 0) = 9 And SharedState.CadData(bx1, 8) = 2 And SharedState.CadData(bx1, 2) >= (((SharedState.CadData(bx1, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * ZCentor) + SharedState.NanameSinData(SharedState.NTori, 2) - SharedState.SakuzuGosa) And (SharedState.CadData(bx1, 2) <= (((SharedState.CadData(bx1, 1) - SharedState.NanameSinData(SharedState.NTori, 1)) * ZCentor) + SharedState.NanameSinData(SharedState.NTori, 2) + SharedState.SakuzuGosa)) Then
                    TextBB.Dispose() : TextBB = New System.Drawing.SolidBrush(ColorTranslator.FromOle(RGB(51, 0, 204)))
                    bb2.X = Int(Val(SharedState.CadData(bx1, 1))) - 60
                    ' A floor 2 type 9 column fills the floor 2 band, Y 3300 to 6000.
                    bb2.Y = 3300
                    bb2.Width = 120
                    bb2.Height = 2700
                    _drawGraphics.FillRectangle(TextBB, bb2)
                End If
            Next
        ElseIf SharedState.NanameSinData(SharedState.NTori, 0) = 4 Then
            ' In mode 4, the ZCentor read by this pass is the one computed in the red column pass.
            For bx1 = 1 To SharedState.LineCount

                ' The mode 4 test places the column's x against the line at its y.
                If SharedState.CadData(bx1, 0) = 9 And SharedState.CadData(bx1, 8) = 1 And (SharedState.CadData(bx1, 1) >= ((SharedState.CadData(bx1, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * ZCentor) + SharedState.NanameSinData(SharedState.NTori, 1) - SharedState.SakuzuGosa) And (SharedState.CadData(bx1, 1) <= (((SharedState.CadData(bx1, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * ZCentor) + SharedState.NanameSinData(SharedState.NTori, 1) + SharedState.SakuzuGosa)) Then
                    TextBB.Dispose() : TextBB = New System.Drawing.SolidBrush(ColorTranslator.FromOle(RGB(51, 0, 204)))
                    ' In mode 4 the fill is positioned by the plan y.
                    bb2.X = Int(Val(SharedState.CadData(bx1, 2))) - 60
                    bb2.Y = 500
                    bb2.Width = 120
                    bb2.Height = 2500
                    _drawGraphics.FillRectangle(TextBB, bb2)
                ElseIf SharedState.CadData(bx1, 0) = 9 And SharedState.CadData(bx1, 8) = 2 And (SharedState.CadData(bx1, 1) >= ((SharedState.CadData(bx1, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * ZCentor) + SharedState.NanameSinData(SharedState.NTori, 1) - SharedState.SakuzuGosa) And (SharedState.CadData(bx1, 1) <= (((SharedState.CadData(bx1, 2) - SharedState.NanameSinData(SharedState.NTori, 2)) * ZCentor) + SharedState.NanameSinData(SharedState.NTori, 1) + SharedState.SakuzuGosa)) Then
                    TextBB.Dispose() : TextBB = New System.Drawing.SolidBrush(ColorTranslator.FromOle(RGB(51, 0, 204)))
                    ' A floor 2 type 9 column in mode 4 fills 3300 to 6000 at its plan y.
                    bb2.X = Int(Val(SharedState.CadData(bx1, 2))) - 60
                    bb2.Y = 3300
                    bb2.Width = 120
                    bb2.Height = 2700
                    _drawGraphics.FillRectangle(TextBB, bb2)
                End If
            Next
        End If

        ' Whatever pen LinePn holds is disposed here. When nothing was drawn, that is the pale
        ' starting pen.
        LinePn.Dispose()
        ' TextBB is released the same way, whether it holds the last fill brush or the pale
        ' starting brush.
        TextBB.Dispose()
    End Sub
End Class
End Namespace
