' Tidies the room outlines stored in SharedState.CadData, where each row is a line whose column 0
' holds a type code and column 9 holds a group number. The first pass wipes every four-sided group
' (types 2, 21, 10) that does not have exactly four rows, and every three-sided group (types 5,
' 51) that does not have exactly three. It then calls ProcessCadData and reports how many groups
' were dropped. After a second confirmation it walks the groups from last to first and computes a
' center for each. It then sets CenterX, CenterY, Kaisu, CurrentGroup and WorkMode, calls
' CheckCadOverlap, and wipes any group for which FloorDuplicatePresent comes back set. Kaisu is
' saved on entry and restored before the closing redraw and summary.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.PowerPacks
Imports StructuralCalc
Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Set together with CenterY just before each CheckCadOverlap call to the center of the group
    ''' under test, truncated to one decimal place.
    ''' </summary>
    Dim CenterX As Object
    Dim CenterY As Object
    ''' <summary>
    ''' Runs two passes, each behind its own Yes/No prompt, and ProcessCadData runs between them
    ''' even when the first prompt is declined. Local counters also serve as result flags: etsu5
    ''' counts the groups removed in the second pass, and etsu6 = 50000 marks that the second pass
    ''' was declined.
    ''' </summary>
    Private Sub 部屋整理ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 部屋整理ToolStripMenuItem.Click
        Dim etsu0 As Integer = 0
        Dim etsu1 As Integer
        Dim etsu4 As Integer
        Dim etsu5 As Integer
        Dim etsu6 As Integer
        Dim etsuMid As Object
        ' Kaisu is overwritten with each group's column 8 during the second pass, so the value on
        ' entry is kept here and put back at the end.
        Dim saveKaisu As Integer
        saveKaisu = SharedState.Kaisu
        Dim szthd As Integer
        ' With no groups of either kind there is nothing to tidy, so the user is told and no data
        ' is changed.
        If SharedState.Kaku4Count = 0 And SharedState.Kaku3Count = 0 Then
            MessageBox.Show(Messages.strKaku4Naiox(), Messages.strKensakuKekkax(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        ' Any answer other than No runs the first pass, which removes incomplete groups.
        If MessageBox.Show(Messages.strKatamiDelkakunin(), Messages.strMsgKakunin(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> DialogResult.No Then
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ' Group counts from before the first pass, compared with the counts after
            ' ProcessCadData to report how many groups went.
            etsu0 = SharedState.Kaku4Count
            etsu1 = SharedState.Kaku3Count
            If SharedState.Kaku4Count <> 0 Then
                ' Group numbers run from 1 to Kaku4Count and are matched against column 9; each
                ' group rescans all LineCount rows twice, so the cost grows as groups times lines.
                For etsu2 As Object = 1 To SharedState.Kaku4Count Step 1
                    szthd = 0
                    ' Types 2, 21 and 10 all count as sides of a four-sided group here, while the
                    ' second pass considers only 2 and 21.
                    For etsu4 = 1 To SharedState.LineCount
                        If (SharedState.CadData(etsu4, 0) = 2 Or SharedState.CadData(etsu4, 0) = 21 Or SharedState.CadData(etsu4, 0) = 10) And SharedState.CadData(etsu4, 9) = etsu2 Then
                            szthd = szthd + 1
                        End If
                    Next
                    ' A group with, say, three or five rows is not a closed quadrilateral, so
                    ' every row of it has all 80 columns set to 0. This also clears the type in
                    ' column 0, so no later scan matches those rows again.
                    If szthd <> 4 Then
                        For etsu4 = 1 To SharedState.LineCount
                            If (SharedState.CadData(etsu4, 0) = 2 Or SharedState.CadData(etsu4, 0) = 21 Or SharedState.CadData(etsu4, 0) = 10) And SharedState.CadData(etsu4, 9) = etsu2 Then
                                For etsu3 As Integer = 0 To 79
                                    SharedState.CadData(etsu4, etsu3) = 0
                                Next
                            End If
                        Next
                    End If
                Next
            End If
            If SharedState.Kaku3Count <> 0 Then
                For etsu2 As Object = 1 To SharedState.Kaku3Count Step 1
                    szthd = 0
                    For etsu4 = 1 To SharedState.LineCount
                        If (SharedState.CadData(etsu4, 0) = 5 Or SharedState.CadData(etsu4, 0) = 51) And SharedState.CadData(etsu4, 9) = etsu2 Then
                            szthd = szthd + 1
                        End If
                    Next
                    ' The same rule applies to triangles: any count other than 3 wipes every row
                    ' of the group.
                    If szthd <> 3 Then
                        For etsu4 = 1 To SharedState.LineCount
                            If (SharedState.CadData(etsu4, 0) = 5 Or SharedState.CadData(etsu4, 0) = 51) And SharedState.CadData(etsu4, 9) = etsu2 Then
                                For etsu3 As Integer = 0 To 79
                                    SharedState.CadData(etsu4, etsu3) = 0
                                Next
                            End If
                        Next
                    End If
                Next
            End If
        End If
        ' After this call Kaku4Count and Kaku3Count are read again to build the report.
        ProcessCadData()
        System.Windows.Forms.Cursor.Current = Cursors.Default
        ' Equal counts mean nothing was removed; otherwise each kind gets its own message with the
        ' drop, e.g. 12 quads before and 10 after shows 2.
        If etsu0 = SharedState.Kaku4Count And etsu1 = SharedState.Kaku3Count Then
            System.Windows.Forms.MessageBox.Show(Messages.strNajitukeni(), Messages.strKensakuKekkax(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        Else
            If etsu0 > SharedState.Kaku4Count Then
                System.Windows.Forms.MessageBox.Show(Messages.strNaiox1() & etsu0 - SharedState.Kaku4Count & Messages.strNaiox2(), Messages.strKensakuKekkax(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If
            If etsu1 > SharedState.Kaku3Count Then
                System.Windows.Forms.MessageBox.Show(Messages.strNaiox3() & etsu1 - SharedState.Kaku3Count & Messages.strNaiox2(), Messages.strKensakuKekkax(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If
        End If
        ' Answering No sets etsu6 to 50000, so the end of the method redraws but skips the
        ' summary.
        If MessageBox.Show(Messages.strDelkakunin(), Messages.strMsgKakunin(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.No Then
            etsu6 = 50000
        Else
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            If SharedState.Kaku4Count <> 0 Then
                ' The Do loop lets a removal restart the descending scan from the top via J8001k1;
                ' Exit Do is reached only when the For runs down to group 1 without a jump.
                Do
                    ' Groups are scanned from the highest index down, so removing the highest
                    ' group needs no restart and the loop simply continues downward.
                    For etsu2 As Object = SharedState.Kaku4Count To 1 Step -1
                        etsu0 = 0
                        For etsu4 = 1 To SharedState.LineCount
                            If (SharedState.CadData(etsu4, 0) = 2 Or SharedState.CadData(etsu4, 0) = 21) And SharedState.CadData(etsu4, 9) = etsu2 Then
                                etsu0 = etsu0 + 1
                                ' Column 11 selects how the center is found, and it is checked per
                                ' row. When it is 0, each row is an edge whose end points (columns
                                ' 1 to 4) build an axis-aligned bounding box. When it is nonzero,
                                ' each row's start point (columns 1, 2) is taken as a corner, in
                                ' order.
                                If SharedState.CadData(etsu4, 11) = 0 Then
                                    If etsu0 = 1 Then
                                        ' The swaps leave FirstX/FirstY holding the smaller
                                        ' coordinate and ThirdX/ThirdY the larger, seeding the box
                                        ' from the first edge.
                                        If SharedState.CadData(etsu4, 1) <= SharedState.CadData(etsu4, 3) Then
                                            FirstX = SharedState.CadData(etsu4, 1)
                                            ThirdX = SharedState.CadData(etsu4, 3)
                                        Else
                                            ThirdX = SharedState.CadData(etsu4, 1)
                                            FirstX = SharedState.CadData(etsu4, 3)
                                        End If
                                        If SharedState.CadData(etsu4, 2) <= SharedState.CadData(etsu4, 4) Then
                                            FirstY = SharedState.CadData(etsu4, 2)
                                            ThirdY = SharedState.CadData(etsu4, 4)
                                        Else
                                            ThirdY = SharedState.CadData(etsu4, 2)
                                            FirstY = SharedState.CadData(etsu4, 4)
                                        End If
                                    ElseIf etsu0 = 2 Or etsu0 = 3 Or etsu0 = 4 Then
                                        If SharedState.CadData(etsu4, 1) <= SharedState.CadData(etsu4, 3) Then
                                            If FirstX > SharedState.CadData(etsu4, 1) Then
                                                FirstX = SharedState.CadData(etsu4, 1)
                                            End If
                                            If ThirdX < SharedState.CadData(etsu4, 3) Then
                                                ThirdX = SharedState.CadData(etsu4, 3)
                                            End If
                                        Else
                                            If FirstX > SharedState.CadData(etsu4, 3) Then
                                                FirstX = SharedState.CadData(etsu4, 3)
                                            End If
                                            If ThirdX < SharedState.CadData(etsu4, 1) Then
                                                ThirdX = SharedState.CadData(etsu4, 1)
                                            End If
                                        End If
                                        If SharedState.CadData(etsu4, 2) <= SharedState.CadData(etsu4, 4) Then
                                            If FirstY > SharedState.CadData(etsu4, 2) Then
                                                FirstY = SharedState.CadData(etsu4, 2)
                                            End If
                                            If ThirdY < SharedState.CadData(etsu4, 4) Then
                                                ThirdY = SharedState.CadData(etsu4, 4)
                                            End If
                                        Else
                                            If FirstY > SharedState.CadData(etsu4, 4) Then
                                                FirstY = SharedState.CadData(etsu4, 4)
                                            End If
                                            If ThirdY < SharedState.CadData(etsu4, 2) Then
                                                ThirdY = SharedState.CadData(etsu4, 2)
                                            End If
                                        End If
                                    End If
                                    If etsu0 = 4 Then
                                        ' The box midpoint is truncated toward zero at one
                                        ' decimal: FirstX 0 and ThirdX 3.55 give Fix(35.5/2)/10 =
                                        ' Fix(17.75)/10 = 1.7.
                                        CenterX = Fix(((FirstX + ThirdX) * 10) / 2) / 10
                                        CenterY = Fix(((FirstY + ThirdY) * 10) / 2) / 10
                                        ' The floor comes from column 8 of the group's fourth row
                                        ' and is set with the group index before CheckCadOverlap;
                                        ' the outcome is then read from
                                        ' SharedState.FloorDuplicatePresent.
                                        SharedState.Kaisu = SharedState.CadData(etsu4, 8)
                                        CurrentGroup = etsu2
                                        WorkMode = 41
                                        CheckCadOverlap()
                                        ' A hit wipes every row of the group, counts it in etsu5
                                        ' and calls ProcessCadData. The flag is then cleared so it
                                        ' does not carry over to the next group.
                                        If SharedState.FloorDuplicatePresent Then
                                            etsu5 = etsu5 + 1
                                            For etsu6 = 1 To SharedState.LineCount
                                                If (SharedState.CadData(etsu6, 0) = 2 Or SharedState.CadData(etsu6, 0) = 21) And SharedState.CadData(etsu6, 9) = etsu2 Then
                                                    For etsu3 As Integer = 0 To 79
                                                        SharedState.CadData(etsu6, etsu3) = 0
                                                    Next
                                                End If
                                            Next
                                            ProcessCadData()
                                            SharedState.FloorDuplicatePresent = False
                                            ' If the removed index is below the count seen after
                                            ' ProcessCadData, the scan restarts from the current
                                            ' Kaku4Count; otherwise the For goes on with the next
                                            ' lower group.
                                            If etsu2 < SharedState.Kaku4Count Then
                                                GoTo J8001k1
                                            End If
                                        End If
                                        ' Only the first four matching rows of a group are used,
                                        ' so the scan over lines stops here.
                                        Exit For
                                    End If
                                ElseIf SharedState.CadData(etsu4, 11) <> 0 Then
                                    If etsu0 = 1 Then
                                        FirstX = SharedState.CadData(etsu4, 1)
                                        FirstY = SharedState.CadData(etsu4, 2)
                                    ElseIf etsu0 = 2 Then
                                        SecondX = SharedState.CadData(etsu4, 1)
                                        SecondY = SharedState.CadData(etsu4, 2)
                                    ElseIf etsu0 = 3 Then
                                        ThirdX = SharedState.CadData(etsu4, 1)
                                        ThirdY = SharedState.CadData(etsu4, 2)
                                    ElseIf etsu0 = 4 Then
                                        FourthX = SharedState.CadData(etsu4, 1)
                                        FourthY = SharedState.CadData(etsu4, 2)
                                        ' For example, first corner (0,0) and third corner (4,2.5)
                                        ' give CenterX = Fix(40/2)/10 = 2 and CenterY =
                                        ' Fix(25/2)/10 = Fix(12.5)/10 = 1.2.
                                        CenterX = Fix(((FirstX + ThirdX) * 10) / 2) / 10
                                        CenterY = Fix(((FirstY + ThirdY) * 10) / 2) / 10
                                        SharedState.Kaisu = SharedState.CadData(etsu4, 8)
                                        CurrentGroup = etsu2
                                        ' WorkMode differs by how the center was found: 41 for the
                                        ' bounding box, 42 for corners and 30 for triangles. It is
                                        ' reset to 0 before the method ends.
                                        WorkMode = 42
                                        CheckCadOverlap()
                                        If SharedState.FloorDuplicatePresent Then
                                            etsu5 = etsu5 + 1
                                            For etsu6 = 1 To SharedState.LineCount
                                                If (SharedState.CadData(etsu6, 0) = 2 Or SharedState.CadData(etsu6, 0) = 21) And SharedState.CadData(etsu6, 9) = etsu2 Then
                                                    For etsu3 As Integer = 0 To 79
                                                        SharedState.CadData(etsu6, etsu3) = 0
                                                    Next
                                                End If
                                            Next
                                            ProcessCadData()
                                            SharedState.FloorDuplicatePresent = False
                                            If etsu2 < SharedState.Kaku4Count Then
                                                GoTo J8001k1
                                            End If
                                        End If
                                        Exit For
                                    End If
                                End If
                            End If
                        Next
                    Next
                    Exit Do
J8001k1:
                Loop
            End If
            ' Triangles use the same restart structure through J8001k2, with types 5 and 51 and
            ' the start point of each of the three rows.
            If SharedState.Kaku3Count <> 0 Then
                Do
                    For etsu2 As Object = SharedState.Kaku3Count To 1 Step -1
                        etsu0 = 0
                        For etsu4 = 1 To SharedState.LineCount
                            If (SharedState.CadData(etsu4, 0) = 5 Or SharedState.CadData(etsu4, 0) = 51) And SharedState.CadData(etsu4, 9) = etsu2 Then
                                etsu0 = etsu0 + 1
                                If etsu0 = 1 Then
                                    PointXs(0) = SharedState.CadData(etsu4, 1)
                                    PointYs(0) = SharedState.CadData(etsu4, 2)
                                ElseIf etsu0 = 2 Then
                                    PointXs(1) = SharedState.CadData(etsu4, 1)
                                    PointYs(1) = SharedState.CadData(etsu4, 2)
                                ElseIf etsu0 = 3 Then
                                    PointXs(2) = SharedState.CadData(etsu4, 1)
                                    PointYs(2) = SharedState.CadData(etsu4, 2)
                                    ' The center is the centroid: from the midpoint M of the
                                    ' second and third points it moves a third of the way toward
                                    ' the first point, which equals (P0+P1+P2)/3, and both
                                    ' branches give the same value. For points (0,0), (3,0),
                                    ' (0,3), M is 1.5, so x = 1.5 - 1.5/3 = 1.0, and y is likewise
                                    ' 1.0.
                                    etsuMid = (PointXs(1) + PointXs(2)) / 2
                                    If PointXs(0) < etsuMid Then
                                        CenterX = Fix((etsuMid - (etsuMid - PointXs(0)) / 3) * 10) / 10
                                    Else
                                        CenterX = Fix((etsuMid + (PointXs(0) - etsuMid) / 3) * 10) / 10
                                    End If
                                    etsuMid = (PointYs(1) + PointYs(2)) / 2
                                    If PointYs(0) < etsuMid Then
                                        CenterY = Fix((etsuMid - (etsuMid - PointYs(0)) / 3) * 10) / 10
                                    Else
                                        CenterY = Fix((etsuMid + (PointYs(0) - etsuMid) / 3) * 10) / 10
                                    End If
                                    ' As with quads, the floor is taken from column 8 of the last
                                    ' row examined, here the third.
                                    SharedState.Kaisu = SharedState.CadData(etsu4, 8)
                                    CurrentGroup = etsu2
                                    WorkMode = 30
                                    CheckCadOverlap()
                                    If SharedState.FloorDuplicatePresent Then
                                        etsu5 = etsu5 + 1
                                        For etsu6 = 1 To SharedState.LineCount
                                            If (SharedState.CadData(etsu6, 0) = 5 Or SharedState.CadData(etsu6, 0) = 51) And SharedState.CadData(etsu6, 9) = etsu2 Then
                                                For etsu3 As Integer = 0 To 79
                                                    SharedState.CadData(etsu6, etsu3) = 0
                                                Next
                                            End If
                                        Next
                                        ProcessCadData()
                                        SharedState.FloorDuplicatePresent = False
                                        ' The same restart rule as for quads: a removal below the
                                        ' current Kaku3Count rescans from the top.
                                        If etsu2 < SharedState.Kaku3Count Then
                                            GoTo J8001k2
                                        End If
                                    End If
                                    Exit For
                                End If
                            End If
                        Next
                    Next
                    Exit Do
J8001k2:
                Loop
            End If
        End If
        ' Runs whether or not the second pass was done: the cursor and WorkMode are reset, the
        ' entry floor is restored, and GamenSaihyoji is called.
        System.Windows.Forms.Cursor.Current = Cursors.Default
        WorkMode = 0
        SharedState.Kaisu = saveKaisu
        GamenSaihyoji()
        ' When the second pass was declined, the method ends here without a summary.
        If etsu6 = 50000 Then Exit Sub
        ' An etsu5 of 0 means CheckCadOverlap flagged no group; otherwise the number of removed
        ' groups is appended to the message.
        If etsu5 = 0 Then
            System.Windows.Forms.MessageBox.Show(Messages.strSyukusyou(), Messages.strKensakuKekkax(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        System.Windows.Forms.MessageBox.Show(Messages.strSeiri() & etsu5, Messages.strKensakuKekkax(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
    End Sub
End Class
End Namespace
