Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Turns the current pointer input into CAD line rows in SharedState.CadData. In
    ''' WorkSentakuSyile modes 0 and 6 it appends a closed outline of three or four edge rows that
    ''' share one group number. It can check that outline for overlap and let the user discard it,
    ''' then redraws and recalculates the floor figures. In mode 1 it appends one line row whose
    ''' extra columns come from the wall tables and input data, then removes overlaps and
    ''' recalculates the wall figures. Any other mode only runs DispatchPointStyle.
    ''' </summary>
    Private Sub BuildWallCadLines()

        ' Lop1 first steps through the edges of the outline and is then reused to scan rows 1 to
        ' LineCount during a rollback. Lop2 walks the 80 columns of a row being cleared.
        Dim Lop1, Lop2 As Integer
        ' Set once the overlap step has been reached on the coordinate-table path, so the shared
        ' tail after the outline code does not run CheckCadOverlap a second time for the same
        ' outline.
        Dim overlapChecked As Boolean
        overlapChecked = False


        ' drawFlag guards against re-entry. It is cleared before any work and set back only at the
        ' end of this block, so a call that arrives while it is False does nothing. Every GoTo
        ' DrawEnd lands inside this block, so those routes still restore it.
        If SharedState.drawFlag = True Then
            SharedState.drawFlag = False
            ' Runs before any branch on WorkSentakuSyile, so it happens in every mode, including
            ' modes this method otherwise ignores.
            DispatchPointStyle()

            ' Modes 0 and 6 build a closed outline of edge rows. Mode 6 always takes the four-edge
            ' branches, because both three-edge tests also require mode 0.
            If SharedState.WorkSentakuSyile = 0 Or SharedState.WorkSentakuSyile = 6 Then

                ' A nonzero SutiNyurokuData(17) takes the vertices from SutiNyurokuZahyo, rows 0
                ' to 3, with column 0 as x and column 1 as y. Zero takes them from the corners of
                ' the box spanned by WWCoordX1, WWCoordX2, WWCoordY1 and WWCoordY2.
                If SharedState.SutiNyurokuData(17) <> 0 Then

                    ' Three edges are built only in mode 0 with a positive SutiNyurokuData(16).
                    ' Its value, 1 to 4, picks which of the four table vertices is left out of the
                    ' triangle.
                    If SharedState.WorkSentakuSyile = 0 And SharedState.SutiNyurokuData(16) > 0 Then

                        ' Incremented once before the edge loop, so all three rows carry the same
                        ' value in column 9. The rollback below finds the rows of this outline by
                        ' that value together with row code 5 and Kaisu.
                        SharedState.Kaku3Count = SharedState.Kaku3Count + 1

                        For Lop1 = 1 To 3

                            ' Case 1 joins vertices 0-1, 1-3 and 3-0, leaving vertex 2 out. Case 2
                            ' leaves out vertex 1, case 3 leaves out vertex 3 and case 4 leaves
                            ' out vertex 0. Each edge ends where the next one starts, so the three
                            ' rows close.
                            Select Case SharedState.SutiNyurokuData(16)

                                Case 1

                                    Select Case Lop1
                                        Case 1
                                            ' Every vertex is shifted by ClickX horizontally and
                                            ' by BaseOffset vertically before it is stored. For
                                            ' example, table vertex (2, 5) with ClickX 100 and
                                            ' BaseOffset 40 gives (102, 45).
                                            SharedState.WCoordX1 = ClickX + SharedState.SutiNyurokuZahyo(0, 0)
                                            SharedState.WCoordX2 = ClickX + SharedState.SutiNyurokuZahyo(1, 0)
                                            SharedState.WCoordY1 = BaseOffset + SharedState.SutiNyurokuZahyo(0, 1)
                                            SharedState.WCoordY2 = BaseOffset + SharedState.SutiNyurokuZahyo(1, 1)
                                        Case 2
                                            SharedState.WCoordX1 = ClickX + SharedState.SutiNyurokuZahyo(1, 0)
                                            SharedState.WCoordX2 = ClickX + SharedState.SutiNyurokuZahyo(3, 0)
                                            SharedState.WCoordY1 = BaseOffset + SharedState.SutiNyurokuZahyo(1, 1)
                                            SharedState.WCoordY2 = BaseOffset + SharedState.SutiNyurokuZahyo(3, 1)
                                        Case 3
                                            SharedState.WCoordX1 = ClickX + SharedState.SutiNyurokuZahyo(3, 0)
                                            SharedState.WCoordX2 = ClickX + SharedState.SutiNyurokuZahyo(0, 0)
                                            SharedState.WCoordY1 = BaseOffset + SharedState.SutiNyurokuZahyo(3, 1)
                                            SharedState.WCoordY2 = BaseOffset + SharedState.SutiNyurokuZahyo(0, 1)
                                    End Select

                                Case 2

                                    Select Case Lop1
                                        Case 1
                                            SharedState.WCoordX1 = ClickX + SharedState.SutiNyurokuZahyo(0, 0)
                                            SharedState.WCoordX2 = ClickX + SharedState.SutiNyurokuZahyo(2, 0)
                                            SharedState.WCoordY1 = BaseOffset + SharedState.SutiNyurokuZahyo(0, 1)
                                            SharedState.WCoordY2 = BaseOffset + SharedState.SutiNyurokuZahyo(2, 1)
                                        Case 2
                                            SharedState.WCoordX1 = ClickX + SharedState.SutiNyurokuZahyo(2, 0)
                                            SharedState.WCoordX2 = ClickX + SharedState.SutiNyurokuZahyo(3, 0)
                                            SharedState.WCoordY1 = BaseOffset + SharedState.SutiNyurokuZahyo(2, 1)
                                            SharedState.WCoordY2 = BaseOffset + SharedState.SutiNyurokuZahyo(3, 1)
                                        Case 3
                                            SharedState.WCoordX1 = ClickX + SharedState.SutiNyurokuZahyo(3, 0)
                                            SharedState.WCoordX2 = ClickX + SharedState.SutiNyurokuZahyo(0, 0)
                                            SharedState.WCoordY1 = BaseOffset + SharedState.SutiNyurokuZahyo(3, 1)
                                            SharedState.WCoordY2 = BaseOffset + SharedState.SutiNyurokuZahyo(0, 1)
                                    End Select

                                Case 3

                                    Select Case Lop1
                                        Case 1
                                            SharedState.WCoordX1 = ClickX + SharedState.SutiNyurokuZahyo(0, 0)
                                            SharedState.WCoordX2 = ClickX + SharedState.SutiNyurokuZahyo(1, 0)
                                            SharedState.WCoordY1 = BaseOffset + SharedState.SutiNyurokuZahyo(0, 1)
                                            SharedState.WCoordY2 = BaseOffset + SharedState.SutiNyurokuZahyo(1, 1)
                                        Case 2
                                            SharedState.WCoordX1 = ClickX + SharedState.SutiNyurokuZahyo(1, 0)
                                            SharedState.WCoordX2 = ClickX + SharedState.SutiNyurokuZahyo(2, 0)
                                            SharedState.WCoordY1 = BaseOffset + SharedState.SutiNyurokuZahyo(1, 1)
                                            SharedState.WCoordY2 = BaseOffset + SharedState.SutiNyurokuZahyo(2, 1)
                                        Case 3
                                            SharedState.WCoordX1 = ClickX + SharedState.SutiNyurokuZahyo(2, 0)
                                            SharedState.WCoordX2 = ClickX + SharedState.SutiNyurokuZahyo(0, 0)
                                            SharedState.WCoordY1 = BaseOffset + SharedState.SutiNyurokuZahyo(2, 1)
                                            SharedState.WCoordY2 = BaseOffset + SharedState.SutiNyurokuZahyo(0, 1)
                                    End Select

                                Case 4

                                    Select Case Lop1
                                        Case 1
                                            SharedState.WCoordX1 = ClickX + SharedState.SutiNyurokuZahyo(1, 0)
                                            SharedState.WCoordX2 = ClickX + SharedState.SutiNyurokuZahyo(2, 0)
                                            SharedState.WCoordY1 = BaseOffset + SharedState.SutiNyurokuZahyo(1, 1)
                                            SharedState.WCoordY2 = BaseOffset + SharedState.SutiNyurokuZahyo(2, 1)
                                        Case 2
                                            SharedState.WCoordX1 = ClickX + SharedState.SutiNyurokuZahyo(2, 0)
                                            SharedState.WCoordX2 = ClickX + SharedState.SutiNyurokuZahyo(3, 0)
                                            SharedState.WCoordY1 = BaseOffset + SharedState.SutiNyurokuZahyo(2, 1)
                                            SharedState.WCoordY2 = BaseOffset + SharedState.SutiNyurokuZahyo(3, 1)
                                        Case 3
                                            SharedState.WCoordX1 = ClickX + SharedState.SutiNyurokuZahyo(3, 0)
                                            SharedState.WCoordX2 = ClickX + SharedState.SutiNyurokuZahyo(1, 0)
                                            SharedState.WCoordY1 = BaseOffset + SharedState.SutiNyurokuZahyo(3, 1)
                                            SharedState.WCoordY2 = BaseOffset + SharedState.SutiNyurokuZahyo(1, 1)
                                    End Select

                            End Select

                            ' Cleared for each edge, so after the loop the flag reflects only the
                            ' capacity jump below or what CheckCadOverlap leaves in it.
                            SharedState.FloorDuplicatePresent = False
                            ' CadData holds at most 1000 rows. Reaching the limit warns, sets the
                            ' flag and jumps straight to the rollback, which removes the edges of
                            ' this outline already written. For example, with LineCount at 999,
                            ' edge 1 goes to row 1000, edge 2 hits the limit, and row 1000 is
                            ' cleared again at Loop3.
                            If SharedState.LineCount = 1000 Then
                                MessageBox.Show(Messages.nuh(), Messages.nui(), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                SharedState.FloorDuplicatePresent = True
                                GoTo Loop3
                            End If

                            ' LineCount is both the count of used rows and the index of the last
                            ' one, so it is advanced before the row is written.
                            SharedState.LineCount = SharedState.LineCount + 1
                            ' Row code 5 marks a three-edge row; the rollback at Loop3 matches on
                            ' it.
                            SharedState.CadData(SharedState.LineCount, 0) = 5
                            ' Coordinates are kept to one decimal by scaling by 10, adding 0.1,
                            ' truncating with Int and dividing back. This absorbs values just
                            ' below a tenth: 12.29999 gives 122.9999 + 0.1 = 123.0999, Int 123,
                            ' stored 12.3. Int rounds toward negative infinity, so -1.25 gives
                            ' -12.4, then -13, stored -1.3.
                            SharedState.CadData(SharedState.LineCount, 1) = Int((SharedState.WCoordX1 * 10 + 0.1)) / 10
                            SharedState.CadData(SharedState.LineCount, 2) = Int((SharedState.WCoordY1 * 10 + 0.1)) / 10
                            SharedState.CadData(SharedState.LineCount, 3) = Int((SharedState.WCoordX2 * 10 + 0.1)) / 10
                            SharedState.CadData(SharedState.LineCount, 4) = Int((SharedState.WCoordY2 * 10 + 0.1)) / 10
                            ' Columns 5 to 15 copy the current input context. Column 0, column 8
                            ' (Kaisu) and column 9 (the outline counter) together form the key
                            ' that the rollbacks use.
                            SharedState.CadData(SharedState.LineCount, 5) = SharedState.Situmei
                            SharedState.CadData(SharedState.LineCount, 6) = 1
                            SharedState.CadData(SharedState.LineCount, 7) = 7
                            SharedState.CadData(SharedState.LineCount, 8) = SharedState.Kaisu
                            SharedState.CadData(SharedState.LineCount, 9) = SharedState.Kaku3Count
                            SharedState.CadData(SharedState.LineCount, 10) = 8
                            SharedState.CadData(SharedState.LineCount, 11) = SharedState.SutiNyurokuData(17)
                            SharedState.CadData(SharedState.LineCount, 12) = SharedState.SutiNyurokuData(18)
                            SharedState.CadData(SharedState.LineCount, 13) = SharedState.SutiNyurokuData(19)
                            SharedState.CadData(SharedState.LineCount, 14) = SharedState.SitumeiHyoji1
                            SharedState.CadData(SharedState.LineCount, 15) = SharedState.FloorAttribute

                        Next

                        ' Set here and again after the redraw at DrawEnd.
                        SharedState.HozonCHK = True

                        ' The overlap check runs only when DuplicatePresentChk is on. Afterwards,
                        ' FloorDuplicatePresent decides whether the user is asked about the new
                        ' outline.
                        If SharedState.DuplicatePresentChk = True Then
                            CheckCadOverlap()
                        End If
                        ' Marked even when the check was switched off, which also stops the shared
                        ' tail from running it later.
                        overlapChecked = True
                        If SharedState.FloorDuplicatePresent = True Then
                            ' Answering No clears the flag and keeps the new edges. Yes leaves the
                            ' flag set, so the block at Loop3 deletes them.
                            If MessageBox.Show(Messages.ojs(), Messages.ojt(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.No Then
                                SharedState.FloorDuplicatePresent = False
                            End If
                        End If
Loop3:
                        ' Rollback: rows with code 5, the current Kaku3Count and the current Kaisu
                        ' are zeroed in place across columns 0 to 79. LineCount is not changed
                        ' here. ProcessCadData then runs on the updated table.
                        If SharedState.FloorDuplicatePresent = True Then

                            For Lop1 = 1 To SharedState.LineCount
                                If SharedState.CadData(Lop1, 0) = 5 And SharedState.CadData(Lop1, 9) = SharedState.Kaku3Count And SharedState.CadData(Lop1, 8) = SharedState.Kaisu Then
                                    For Lop2 = 0 To 79
                                        SharedState.CadData(Lop1, Lop2) = 0
                                    Next
                                End If
                            Next

                            ' Cleared before ProcessCadData so the flag does not carry into the
                            ' next input.
                            SharedState.FloorDuplicatePresent = False
                            ProcessCadData()

                        End If

                        ' The three-edge path skips the shared tail. That tail's check and
                        ' rollback are keyed to Kaku4Count and row codes 2 and 21, which would not
                        ' match these rows.
                        GoTo DrawEnd

                    Else

                        ' Four-edge path, taken in mode 6, and in mode 0 when SutiNyurokuData(16)
                        ' is zero or negative. The edges run 0-1, 1-2, 2-3 and 3-0 through the
                        ' table vertices, closing the quadrilateral.
                        SharedState.Kaku4Count = SharedState.Kaku4Count + 1
                        For Lop1 = 1 To 4

                            Select Case Lop1
                                Case 1
                                    SharedState.WCoordX1 = ClickX + SharedState.SutiNyurokuZahyo(0, 0)
                                    SharedState.WCoordX2 = ClickX + SharedState.SutiNyurokuZahyo(1, 0)
                                    SharedState.WCoordY1 = BaseOffset + SharedState.SutiNyurokuZahyo(0, 1)
                                    SharedState.WCoordY2 = BaseOffset + SharedState.SutiNyurokuZahyo(1, 1)
                                Case 2
                                    SharedState.WCoordX1 = ClickX + SharedState.SutiNyurokuZahyo(1, 0)
                                    SharedState.WCoordX2 = ClickX + SharedState.SutiNyurokuZahyo(2, 0)
                                    SharedState.WCoordY1 = BaseOffset + SharedState.SutiNyurokuZahyo(1, 1)
                                    SharedState.WCoordY2 = BaseOffset + SharedState.SutiNyurokuZahyo(2, 1)
                                Case 3
                                    SharedState.WCoordX1 = ClickX + SharedState.SutiNyurokuZahyo(2, 0)
                                    SharedState.WCoordX2 = ClickX + SharedState.SutiNyurokuZahyo(3, 0)
                                    SharedState.WCoordY1 = BaseOffset + SharedState.SutiNyurokuZahyo(2, 1)
                                    SharedState.WCoordY2 = BaseOffset + SharedState.SutiNyurokuZahyo(3, 1)
                                Case 4
                                    SharedState.WCoordX1 = ClickX + SharedState.SutiNyurokuZahyo(3, 0)
                                    SharedState.WCoordX2 = ClickX + SharedState.SutiNyurokuZahyo(0, 0)
                                    SharedState.WCoordY1 = BaseOffset + SharedState.SutiNyurokuZahyo(3, 1)
                                    SharedState.WCoordY2 = BaseOffset + SharedState.SutiNyurokuZahyo(0, 1)
                            End Select

                            ' Same capacity rule as the three-edge path, jumping to the rollback
                            ' at Loop4.
                            SharedState.FloorDuplicatePresent = False
                            If SharedState.LineCount = 1000 Then
                                MessageBox.Show(Messages.nuh(), Messages.nui(), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                SharedState.FloorDuplicatePresent = True
                                GoTo Loop4
                            End If

                            SharedState.LineCount = SharedState.LineCount + 1
                            ' Mode 0 writes row code 2 with the same column layout as the
                            ' three-edge rows. Mode 6 writes row code 10 with KoyaTakasa in column
                            ' 5, 2 in column 7, and nothing in columns 14 and 15.
                            If SharedState.WorkSentakuSyile = 0 Then
                                SharedState.CadData(SharedState.LineCount, 0) = 2
                                SharedState.CadData(SharedState.LineCount, 1) = Int((SharedState.WCoordX1 * 10 + 0.1)) / 10
                                SharedState.CadData(SharedState.LineCount, 2) = Int((SharedState.WCoordY1 * 10 + 0.1)) / 10
                                SharedState.CadData(SharedState.LineCount, 3) = Int((SharedState.WCoordX2 * 10 + 0.1)) / 10
                                SharedState.CadData(SharedState.LineCount, 4) = Int((SharedState.WCoordY2 * 10 + 0.1)) / 10
                                SharedState.CadData(SharedState.LineCount, 5) = SharedState.Situmei
                                SharedState.CadData(SharedState.LineCount, 6) = 1
                                SharedState.CadData(SharedState.LineCount, 7) = 7
                                SharedState.CadData(SharedState.LineCount, 8) = SharedState.Kaisu
                                SharedState.CadData(SharedState.LineCount, 9) = SharedState.Kaku4Count
                                SharedState.CadData(SharedState.LineCount, 10) = 8
                                SharedState.CadData(SharedState.LineCount, 11) = SharedState.SutiNyurokuData(17)
                                SharedState.CadData(SharedState.LineCount, 12) = SharedState.SutiNyurokuData(18)
                                SharedState.CadData(SharedState.LineCount, 13) = SharedState.SutiNyurokuData(19)
                                SharedState.CadData(SharedState.LineCount, 14) = SharedState.SitumeiHyoji1
                                SharedState.CadData(SharedState.LineCount, 15) = SharedState.FloorAttribute

                            ElseIf SharedState.WorkSentakuSyile = 6 Then
                                SharedState.CadData(SharedState.LineCount, 0) = 10
                                SharedState.CadData(SharedState.LineCount, 1) = Int((SharedState.WCoordX1 * 10 + 0.1)) / 10
                                SharedState.CadData(SharedState.LineCount, 2) = Int((SharedState.WCoordY1 * 10 + 0.1)) / 10
                                SharedState.CadData(SharedState.LineCount, 3) = Int((SharedState.WCoordX2 * 10 + 0.1)) / 10
                                SharedState.CadData(SharedState.LineCount, 4) = Int((SharedState.WCoordY2 * 10 + 0.1)) / 10
                                SharedState.CadData(SharedState.LineCount, 5) = SharedState.KoyaTakasa
                                SharedState.CadData(SharedState.LineCount, 6) = 1
                                SharedState.CadData(SharedState.LineCount, 7) = 2
                                SharedState.CadData(SharedState.LineCount, 8) = SharedState.Kaisu
                                SharedState.CadData(SharedState.LineCount, 9) = SharedState.Kaku4Count
                                SharedState.CadData(SharedState.LineCount, 10) = 8
                                SharedState.CadData(SharedState.LineCount, 11) = SharedState.SutiNyurokuData(17)
                                SharedState.CadData(SharedState.LineCount, 12) = SharedState.SutiNyurokuData(18)
                                SharedState.CadData(SharedState.LineCount, 13) = SharedState.SutiNyurokuData(19)
                            End If

                        Next

                        ' Mode 6 outlines are not overlap-checked or offered for removal; they go
                        ' straight to the redraw and recalculation.
                        If SharedState.WorkSentakuSyile = 6 Then
                            GoTo DrawEnd
                        End If
                        If SharedState.DuplicatePresentChk = True Then
                            CheckCadOverlap()
                        End If
                        ' After this block, control falls into the shared tail. This flag stops a
                        ' second CheckCadOverlap there. FloorDuplicatePresent has been cleared on
                        ' every route through Loop4, so no second prompt appears either.
                        overlapChecked = True

                        If SharedState.FloorDuplicatePresent = True Then
                            If MessageBox.Show(Messages.ojs(), Messages.ojt(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.No Then
                                SharedState.FloorDuplicatePresent = False
                            End If
                        End If
Loop4:
                        ' Deletes rows with code 2 for the current Kaku4Count and Kaisu, then
                        ' calls ProcessCadData.
                        If SharedState.FloorDuplicatePresent = True Then

                            For Lop1 = 1 To SharedState.LineCount
                                If (SharedState.CadData(Lop1, 0) = 2) And SharedState.CadData(Lop1, 9) = SharedState.Kaku4Count And SharedState.CadData(Lop1, 8) = SharedState.Kaisu Then
                                    For Lop2 = 0 To 79
                                        SharedState.CadData(Lop1, Lop2) = 0
                                    Next
                                End If
                            Next
                            SharedState.FloorDuplicatePresent = False
                            ProcessCadData()
                        End If

                    End If
                Else
                    ' Same three-edge rule, but the triangle is cut from the box spanned by the WW
                    ' coordinates. Each case keeps three of the box's four corners and joins them
                    ' with two sides and the diagonal.
                    If SharedState.WorkSentakuSyile = 0 And SharedState.SutiNyurokuData(16) > 0 Then
                        SharedState.Kaku3Count = SharedState.Kaku3Count + 1

                        For Lop1 = 1 To 3

                            Select Case SharedState.SutiNyurokuData(16)
                                Case 1

                                    ' Case 1 omits corner (X2, Y1), case 2 omits (X2, Y2), case 3
                                    ' omits (X1, Y1) and case 4 omits (X1, Y2). With X1 0, Y1 0,
                                    ' X2 4, Y2 3, ClickX 10 and BaseOffset 20, case 1 gives the
                                    ' edges (10,23)-(14,23), (14,23)-(10,20) and (10,20)-(10,23).
                                    Select Case Lop1
                                        Case 1

                                            SharedState.WCoordX1 = ClickX + SharedState.WWCoordX1
                                            SharedState.WCoordX2 = ClickX + SharedState.WWCoordX2
                                            SharedState.WCoordY1 = BaseOffset + SharedState.WWCoordY2
                                            SharedState.WCoordY2 = BaseOffset + SharedState.WWCoordY2
                                        Case 2

                                            SharedState.WCoordX1 = ClickX + SharedState.WWCoordX2
                                            SharedState.WCoordX2 = ClickX + SharedState.WWCoordX1
                                            SharedState.WCoordY1 = BaseOffset + SharedState.WWCoordY2
                                            SharedState.WCoordY2 = BaseOffset + SharedState.WWCoordY1

                                        Case 3

                                            SharedState.WCoordX1 = ClickX + SharedState.WWCoordX1
                                            SharedState.WCoordX2 = ClickX + SharedState.WWCoordX1
                                            SharedState.WCoordY1 = BaseOffset + SharedState.WWCoordY1
                                            SharedState.WCoordY2 = BaseOffset + SharedState.WWCoordY2
                                    End Select

                                Case 2

                                    Select Case Lop1
                                        Case 1

                                            SharedState.WCoordX1 = ClickX + SharedState.WWCoordX1
                                            SharedState.WCoordX2 = ClickX + SharedState.WWCoordX2
                                            SharedState.WCoordY1 = BaseOffset + SharedState.WWCoordY1
                                            SharedState.WCoordY2 = BaseOffset + SharedState.WWCoordY1
                                        Case 2

                                            SharedState.WCoordX1 = ClickX + SharedState.WWCoordX2
                                            SharedState.WCoordX2 = ClickX + SharedState.WWCoordX1
                                            SharedState.WCoordY1 = BaseOffset + SharedState.WWCoordY1
                                            SharedState.WCoordY2 = BaseOffset + SharedState.WWCoordY2
                                        Case 3

                                            SharedState.WCoordX1 = ClickX + SharedState.WWCoordX1
                                            SharedState.WCoordX2 = ClickX + SharedState.WWCoordX1
                                            SharedState.WCoordY1 = BaseOffset + SharedState.WWCoordY2
                                            SharedState.WCoordY2 = BaseOffset + SharedState.WWCoordY1
                                    End Select

                                Case 3

                                    Select Case Lop1
                                        Case 1
                                            SharedState.WCoordX1 = ClickX + SharedState.WWCoordX1
                                            SharedState.WCoordX2 = ClickX + SharedState.WWCoordX2
                                            SharedState.WCoordY1 = BaseOffset + SharedState.WWCoordY2
                                            SharedState.WCoordY2 = BaseOffset + SharedState.WWCoordY2
                                        Case 2

                                            SharedState.WCoordX1 = ClickX + SharedState.WWCoordX2
                                            SharedState.WCoordX2 = ClickX + SharedState.WWCoordX2
                                            SharedState.WCoordY1 = BaseOffset + SharedState.WWCoordY2
                                            SharedState.WCoordY2 = BaseOffset + SharedState.WWCoordY1
                                        Case 3

                                            SharedState.WCoordX1 = ClickX + SharedState.WWCoordX2
                                            SharedState.WCoordX2 = ClickX + SharedState.WWCoordX1
                                            SharedState.WCoordY1 = BaseOffset + SharedState.WWCoordY1
                                            SharedState.WCoordY2 = BaseOffset + SharedState.WWCoordY2
                                    End Select

                                Case 4

                                    Select Case Lop1
                                        Case 1
                                            SharedState.WCoordX1 = ClickX + SharedState.WWCoordX1
                                            SharedState.WCoordX2 = ClickX + SharedState.WWCoordX2
                                            SharedState.WCoordY1 = BaseOffset + SharedState.WWCoordY1
                                            SharedState.WCoordY2 = BaseOffset + SharedState.WWCoordY1
                                        Case 2

                                            SharedState.WCoordX1 = ClickX + SharedState.WWCoordX2
                                            SharedState.WCoordX2 = ClickX + SharedState.WWCoordX2
                                            SharedState.WCoordY1 = BaseOffset + SharedState.WWCoordY1
                                            SharedState.WCoordY2 = BaseOffset + SharedState.WWCoordY2
                                        Case 3

                                            SharedState.WCoordX1 = ClickX + SharedState.WWCoordX2
                                            SharedState.WCoordX2 = ClickX + SharedState.WWCoordX1
                                            SharedState.WCoordY1 = BaseOffset + SharedState.WWCoordY2
                                            SharedState.WCoordY2 = BaseOffset + SharedState.WWCoordY1
                                    End Select
                            End Select

                            ' Same capacity rule, jumping to the rollback at Loop5.
                            SharedState.FloorDuplicatePresent = False
                            If SharedState.LineCount = 1000 Then
                                MessageBox.Show(Messages.nuh(), Messages.nui(), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                SharedState.FloorDuplicatePresent = True
                                GoTo Loop5
                            End If
                            SharedState.LineCount = SharedState.LineCount + 1
                            ' On this path, columns 11 to 13 are not written.
                            SharedState.CadData(SharedState.LineCount, 0) = 5
                            SharedState.CadData(SharedState.LineCount, 1) = Int((SharedState.WCoordX1 * 10 + 0.1)) / 10
                            SharedState.CadData(SharedState.LineCount, 2) = Int((SharedState.WCoordY1 * 10 + 0.1)) / 10
                            SharedState.CadData(SharedState.LineCount, 3) = Int((SharedState.WCoordX2 * 10 + 0.1)) / 10
                            SharedState.CadData(SharedState.LineCount, 4) = Int((SharedState.WCoordY2 * 10 + 0.1)) / 10
                            SharedState.CadData(SharedState.LineCount, 5) = SharedState.Situmei
                            SharedState.CadData(SharedState.LineCount, 6) = 1
                            SharedState.CadData(SharedState.LineCount, 7) = 7
                            SharedState.CadData(SharedState.LineCount, 8) = SharedState.Kaisu
                            SharedState.CadData(SharedState.LineCount, 9) = SharedState.Kaku3Count
                            SharedState.CadData(SharedState.LineCount, 10) = 8
                            SharedState.CadData(SharedState.LineCount, 14) = SharedState.SitumeiHyoji1
                            SharedState.CadData(SharedState.LineCount, 15) = SharedState.FloorAttribute

                        Next

                        SharedState.HozonCHK = True

                        ' overlapChecked is only set on the table path, so here the test depends
                        ' on DuplicatePresentChk alone.
                        If SharedState.DuplicatePresentChk = True And overlapChecked = False Then
                            CheckCadOverlap()
                        End If

                        If SharedState.FloorDuplicatePresent = True Then
                            If MessageBox.Show(Messages.ojs(), Messages.ojt(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.No Then
                                SharedState.FloorDuplicatePresent = False
                            End If
                        End If
Loop5:
                        ' Rollback for the box triangle, keyed on code 5, Kaku3Count and Kaisu as
                        ' at Loop3.
                        If SharedState.FloorDuplicatePresent = True Then

                            For Lop1 = 1 To SharedState.LineCount
                                If SharedState.CadData(Lop1, 0) = 5 And SharedState.CadData(Lop1, 9) = SharedState.Kaku3Count And SharedState.CadData(Lop1, 8) = SharedState.Kaisu Then
                                    For Lop2 = 0 To 79
                                        SharedState.CadData(Lop1, Lop2) = 0
                                    Next
                                End If
                            Next

                            SharedState.FloorDuplicatePresent = False
                            ProcessCadData()
                        End If

                        ' Skips the shared tail, as on the table path.
                        GoTo DrawEnd

                    Else

                        ' The four rows are the sides of the box rather than a chained loop:
                        ' vertical at X1, vertical at X2, horizontal at Y1 and horizontal at Y2.
                        ' With the example box above they are (10,20)-(10,23), (14,20)-(14,23),
                        ' (10,20)-(14,20) and (10,23)-(14,23).
                        SharedState.Kaku4Count = SharedState.Kaku4Count + 1

                        For Lop1 = 1 To 4

                            Select Case Lop1
                                Case 1
                                    SharedState.WCoordX1 = ClickX + SharedState.WWCoordX1
                                    SharedState.WCoordX2 = ClickX + SharedState.WWCoordX1
                                    SharedState.WCoordY1 = BaseOffset + SharedState.WWCoordY1
                                    SharedState.WCoordY2 = BaseOffset + SharedState.WWCoordY2
                                Case 2
                                    SharedState.WCoordX1 = ClickX + SharedState.WWCoordX2
                                    SharedState.WCoordX2 = ClickX + SharedState.WWCoordX2
                                    SharedState.WCoordY1 = BaseOffset + SharedState.WWCoordY1
                                    SharedState.WCoordY2 = BaseOffset + SharedState.WWCoordY2
                                Case 3
                                    SharedState.WCoordX1 = ClickX + SharedState.WWCoordX1
                                    SharedState.WCoordX2 = ClickX + SharedState.WWCoordX2
                                    SharedState.WCoordY1 = BaseOffset + SharedState.WWCoordY1
                                    SharedState.WCoordY2 = BaseOffset + SharedState.WWCoordY1
                                Case 4
                                    SharedState.WCoordX1 = ClickX + SharedState.WWCoordX1
                                    SharedState.WCoordX2 = ClickX + SharedState.WWCoordX2
                                    SharedState.WCoordY1 = BaseOffset + SharedState.WWCoordY2
                                    SharedState.WCoordY2 = BaseOffset + SharedState.WWCoordY2
                            End Select


                            SharedState.FloorDuplicatePresent = False
                            ' The capacity limit jumps to Loop6 in the shared tail.
                            If SharedState.LineCount = 1000 Then
                                MessageBox.Show(Messages.nuh(), Messages.nui(), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                SharedState.FloorDuplicatePresent = True
                                GoTo Loop6
                            End If
                            SharedState.LineCount = SharedState.LineCount + 1
                            ' Mode 0 writes code 2 and mode 6 writes code 10, as on the table path
                            ' but without columns 11 to 13.
                            If SharedState.WorkSentakuSyile = 0 Then
                                SharedState.CadData(SharedState.LineCount, 0) = 2
                                SharedState.CadData(SharedState.LineCount, 1) = Int((SharedState.WCoordX1 * 10 + 0.1)) / 10
                                SharedState.CadData(SharedState.LineCount, 2) = Int((SharedState.WCoordY1 * 10 + 0.1)) / 10
                                SharedState.CadData(SharedState.LineCount, 3) = Int((SharedState.WCoordX2 * 10 + 0.1)) / 10
                                SharedState.CadData(SharedState.LineCount, 4) = Int((SharedState.WCoordY2 * 10 + 0.1)) / 10
                                SharedState.CadData(SharedState.LineCount, 5) = SharedState.Situmei
                                SharedState.CadData(SharedState.LineCount, 6) = 1
                                SharedState.CadData(SharedState.LineCount, 7) = 7
                                SharedState.CadData(SharedState.LineCount, 8) = SharedState.Kaisu
                                SharedState.CadData(SharedState.LineCount, 9) = SharedState.Kaku4Count
                                SharedState.CadData(SharedState.LineCount, 10) = 8
                                SharedState.CadData(SharedState.LineCount, 14) = SharedState.SitumeiHyoji1
                                SharedState.CadData(SharedState.LineCount, 15) = SharedState.FloorAttribute

                            ElseIf SharedState.WorkSentakuSyile = 6 Then
                                SharedState.CadData(SharedState.LineCount, 0) = 10
                                SharedState.CadData(SharedState.LineCount, 1) = Int((SharedState.WCoordX1 * 10 + 0.1)) / 10
                                SharedState.CadData(SharedState.LineCount, 2) = Int((SharedState.WCoordY1 * 10 + 0.1)) / 10
                                SharedState.CadData(SharedState.LineCount, 3) = Int((SharedState.WCoordX2 * 10 + 0.1)) / 10
                                SharedState.CadData(SharedState.LineCount, 4) = Int((SharedState.WCoordY2 * 10 + 0.1)) / 10
                                SharedState.CadData(SharedState.LineCount, 5) = SharedState.KoyaTakasa
                                SharedState.CadData(SharedState.LineCount, 6) = 1
                                SharedState.CadData(SharedState.LineCount, 7) = 2
                                SharedState.CadData(SharedState.LineCount, 8) = SharedState.Kaisu
                                SharedState.CadData(SharedState.LineCount, 9) = SharedState.Kaku4Count
                                SharedState.CadData(SharedState.LineCount, 10) = 8
                            End If

                        Next

                    End If
                End If

                ' Shared tail, reached only from the two four-edge paths, because both three-edge
                ' paths jump to DrawEnd. Mode 6 again skips the check and the prompt.
                If SharedState.WorkSentakuSyile = 6 Then
                    GoTo DrawEnd
                End If
                ' Runs only for the box path, since the table path has already passed its own
                ' check.
                If SharedState.DuplicatePresentChk = True And overlapChecked = False Then
                    CheckCadOverlap()
                End If

                If SharedState.FloorDuplicatePresent = True Then
                    If MessageBox.Show(Messages.ojs(), Messages.ojt(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.No Then
                        SharedState.FloorDuplicatePresent = False
                    End If
                End If
Loop6:
                If SharedState.FloorDuplicatePresent = True Then

                    For Lop1 = 1 To SharedState.LineCount
                        ' This rollback matches row code 21 as well as 2, then zeroes the matched
                        ' rows and calls ProcessCadData.
                        If (SharedState.CadData(Lop1, 0) = 2 Or SharedState.CadData(Lop1, 0) = 21) And SharedState.CadData(Lop1, 9) = SharedState.Kaku4Count And SharedState.CadData(Lop1, 8) = SharedState.Kaisu Then
                            For Lop2 = 0 To 79
                                SharedState.CadData(Lop1, Lop2) = 0
                            Next
                        End If
                    Next

                    SharedState.FloorDuplicatePresent = False
                    ProcessCadData()
                End If
' Every mode 0 and mode 6 route ends here. The screen is redrawn and the floor figures
' recalculated. The label then shows the total for the current Kaisu, formatted with
' Messages.ieo().
DrawEnd:
                GamenSaihyoji()
                SharedState.HozonCHK = True
                CalculateFloorDiagnosis()
                ' Mode 0 shows SumYukaMenseki and mode 6 shows KoyauraMenseki, both at the same
                ' Kaisu index.
                If SharedState.WorkSentakuSyile = 0 Then
                    Label壁量Ｘ.Text = Format(SharedState.SumYukaMenseki(SharedState.Kaisu), Messages.ieo())
                ElseIf SharedState.WorkSentakuSyile = 6 Then
                    Label壁量Ｘ.Text = Format(SharedState.KoyauraMenseki(SharedState.Kaisu), Messages.ieo())
                End If

            ElseIf SharedState.WorkSentakuSyile = 1 Then

                ' Mode 1 records a single line between the two WW points, shifted by ClickX and
                ' BaseOffset like the outline vertices.
                XStart = ClickX + SharedState.WWCoordX1
                YStart = BaseOffset + SharedState.WWCoordY1
                XEnd = ClickX + SharedState.WWCoordX2
                YEnd = BaseOffset + SharedState.WWCoordY2

                ' At the limit only the warning is shown and no row is added. The overlap removal,
                ' recalculation and redraw below still run.
                If SharedState.LineCount = 1000 Then
                    MessageBox.Show(Messages.nuh(), Messages.nui(), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else

                    ' Row code 4. Its coordinate columns are not written in this method.
                    ' NormalizeLineCoordinates is called right after the row is claimed, and the
                    ' orientation test reads XStart to YEnd after that call.
                    SharedState.LineCount = SharedState.LineCount + 1
                    SharedState.CadData(SharedState.LineCount, 0) = 4
                    Call NormalizeLineCoordinates()

                    ' Column 12 classifies the line: 1 if the y values match after truncation to
                    ' one decimal, 2 if the x values match, otherwise 3 when the horizontal run is
                    ' at least the vertical run and 4 when it is not. The y test comes first, so a
                    ' zero-length line gets 1. XStart 10.04 and XEnd 10.06 both truncate to 10.0,
                    ' giving 2 when the y values differ; a 3-by-3 run gives 3.
                    If Int(YStart * 10) / 10 = Int(YEnd * 10) / 10 Then
                        SharedState.CadData(SharedState.LineCount, 12) = 1
                    ElseIf Int(XStart * 10) / 10 = Int(XEnd * 10) / 10 Then
                        SharedState.CadData(SharedState.LineCount, 12) = 2
                    Else
                        If Math.Abs(XStart - XEnd) >= Math.Abs(YStart - YEnd) Then
                            SharedState.CadData(SharedState.LineCount, 12) = 3
                        Else
                            SharedState.CadData(SharedState.LineCount, 12) = 4
                        End If

                    End If


                    ' Fixed values: 0 in column 5 and 2 in column 6. Column 8 carries Kaisu, as in
                    ' the outline rows.
                    SharedState.CadData(SharedState.LineCount, 5) = 0
                    SharedState.CadData(SharedState.LineCount, 6) = 2
                    SharedState.CadData(SharedState.LineCount, 7) = SharedState.KabeColor
                    SharedState.CadData(SharedState.LineCount, 8) = SharedState.Kaisu

                    ' KabeColor selects a KabeYoso row in one of two ranges. Below 20, the row is
                    ' KabeColor - 10 and column 9 is KabeColor - 9, so 12 gives row 2 and a column
                    ' 9 value of 3. Otherwise column 7 is forced to 20, the row is KabeColor - 40
                    ' and column 9 is KabeColor - 39, so 41 gives row 1 and 2. The index stays
                    ' non-negative only for KabeColor of at least 10 in the first range and 40 in
                    ' the second.
                    If SharedState.KabeColor < 20 Then
                        SharedState.CadData(SharedState.LineCount, 7) = SharedState.KabeColor
                        SharedState.CadData(SharedState.LineCount, 9) = SharedState.KabeColor - 9
                        ' Val converts each entry to a number, giving 0 for text that does not
                        ' start with one. KabeYoso columns 6, 11, 16 and 17 go to CadData columns
                        ' 14, 15, 10 and 13.
                        SharedState.CadData(SharedState.LineCount, 14) = Val(SharedState.KabeYoso(SharedState.KabeColor - 10, 6))
                        SharedState.CadData(SharedState.LineCount, 15) = Val(SharedState.KabeYoso(SharedState.KabeColor - 10, 11))
                        SharedState.CadData(SharedState.LineCount, 10) = Val(SharedState.KabeYoso(SharedState.KabeColor - 10, 16))
                        SharedState.CadData(SharedState.LineCount, 13) = Val(SharedState.KabeYoso(SharedState.KabeColor - 10, 17))
                    Else
                        SharedState.CadData(SharedState.LineCount, 7) = 20
                        SharedState.CadData(SharedState.LineCount, 9) = SharedState.KabeColor - 39
                        SharedState.CadData(SharedState.LineCount, 14) = Val(SharedState.KabeYoso(SharedState.KabeColor - 40, 6))
                        SharedState.CadData(SharedState.LineCount, 15) = Val(SharedState.KabeYoso(SharedState.KabeColor - 40, 11))
                        SharedState.CadData(SharedState.LineCount, 10) = Val(SharedState.KabeYoso(SharedState.KabeColor - 40, 16))
                        SharedState.CadData(SharedState.LineCount, 13) = Val(SharedState.KabeYoso(SharedState.KabeColor - 40, 17))
                    End If
                    ' Column 16 comes from the per-Kaisu WWSetugoNo when TaiShindan is 1, and from
                    ' the single W2SetugoNo otherwise.
                    If SharedState.TaiShindan = 1 Then
                        SharedState.CadData(SharedState.LineCount, 16) = SharedState.WWSetugoNo(SharedState.Kaisu)
                    Else

                        SharedState.CadData(SharedState.LineCount, 16) = SharedState.W2SetugoNo
                    End If

                    ' Columns 20 to 39 take the W2 values and selected SutiNyurokuData entries.
                    ' Entries read through Val are converted to numbers; the rest are copied as
                    ' they are.
                    SharedState.CadData(SharedState.LineCount, 20) = SharedState.W2KaikoHaba
                    SharedState.CadData(SharedState.LineCount, 21) = SharedState.W2KaikoBetu
                    SharedState.CadData(SharedState.LineCount, 23) = SharedState.W2KisoBunRui
                    SharedState.CadData(SharedState.LineCount, 25) = Val(SharedState.SutiNyurokuData(23))
                    SharedState.CadData(SharedState.LineCount, 26) = Val(SharedState.SutiNyurokuData(24))
                    SharedState.CadData(SharedState.LineCount, 32) = Val(SharedState.SutiNyurokuData(26))
                    SharedState.CadData(SharedState.LineCount, 35) = Val(SharedState.SutiNyurokuData(27))
                    SharedState.CadData(SharedState.LineCount, 36) = Val(SharedState.SutiNyurokuData(28))
                    SharedState.CadData(SharedState.LineCount, 39) = Val(SharedState.SutiNyurokuData(42))
                    ' Columns 50 to 61 map to SutiNyurokuData entries out of order: 29, 25, 30,
                    ' 36, 33, 31, 37, 34, 32, 38 and 35 for columns 50 and 52 to 61. Column 51 is
                    ' not written. Any change must keep each column paired with its source index.
                    SharedState.CadData(SharedState.LineCount, 50) = SharedState.SutiNyurokuData(29)
                    SharedState.CadData(SharedState.LineCount, 52) = SharedState.SutiNyurokuData(25)
                    SharedState.CadData(SharedState.LineCount, 53) = SharedState.SutiNyurokuData(30)
                    SharedState.CadData(SharedState.LineCount, 54) = SharedState.SutiNyurokuData(36)
                    SharedState.CadData(SharedState.LineCount, 55) = SharedState.SutiNyurokuData(33)
                    SharedState.CadData(SharedState.LineCount, 56) = SharedState.SutiNyurokuData(31)
                    SharedState.CadData(SharedState.LineCount, 57) = SharedState.SutiNyurokuData(37)
                    SharedState.CadData(SharedState.LineCount, 58) = SharedState.SutiNyurokuData(34)
                    SharedState.CadData(SharedState.LineCount, 59) = SharedState.SutiNyurokuData(32)
                    SharedState.CadData(SharedState.LineCount, 60) = SharedState.SutiNyurokuData(38)
                    SharedState.CadData(SharedState.LineCount, 61) = SharedState.SutiNyurokuData(35)
                    ' Columns 62 to 64 are written only when 耐力低減計算 is 2; otherwise this method
                    ' leaves them as they were.
                    If SharedState.耐力低減計算 = 2 Then
                        SharedState.CadData(SharedState.LineCount, 62) = SharedState.SutiNyurokuData(40)
                        SharedState.CadData(SharedState.LineCount, 63) = SharedState.SutiNyurokuData(41)
                        SharedState.CadData(SharedState.LineCount, 64) = SharedState.SutiNyurokuData(39)
                    End If
                End If

                ' Runs for mode 1 even when no row was added. Overlap removal comes before
                ' CalculateWallDiagnosis, so the figures are computed on the table after removal,
                ' and the redraw comes last.
                Call RemoveOverlappingLine()

                Call CalculateWallDiagnosis()
                SharedState.HozonCHK = True
                GamenSaihyoji()
            End If

            ' Restores the guard cleared at the start. Modes 0, 1 and 6 pass through here, and so
            ' does every other mode after DispatchPointStyle.
            SharedState.drawFlag = True

        End If

    End Sub

End Class
End Namespace
