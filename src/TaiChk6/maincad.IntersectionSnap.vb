' Snaps the point held in ClickX and BaseOffset onto nearby intersection points.
' ComputeIntersections rebuilds the shared candidate table (_candidatePoints, _candidateCount)
' from pairwise crossings of the current line segments. SelectNearestPoints then reads that table
' and moves the point to the nearest candidate inside the ±SharedState.Gosa window, so it has to
' run after the table is filled. When SharedState.WorkSentakuSyile is 4, both methods switch
' paths: LoadSnapListBoxes fills X and Y lists from SharedState.SinData, and SnapToListBoxPoint
' pairs one X with one Y. CheckTrialExpired2 ends the application once an hour has passed since
' _startTime.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Number of filled rows in _candidatePoints, counted from index 1. ComputeIntersections resets
    ''' it to zero and SelectNearestPoints reads it; it can be left at 4001 when the table
    ''' overflows.
    ''' </summary>
    Dim _candidateCount As Integer
    ''' <summary>
    ''' Number of rows from SavedCadData appended after the SharedState.CadData rows when the
    ''' working line table is built.
    ''' </summary>
    Dim _pendingLineCount As Integer
    Dim _startTime As DateTime


    ''' <summary>
    ''' Adds one hour to _startTime and compares it with the current time. For example, a start at
    ''' 10:00 triggers from just after 11:00 on: a message box is shown, SharedState.接続稼働Chk is set,
    ''' and Application.Exit is called.
    ''' </summary>
    Private Sub CheckTrialExpired2()
        Dim 比較 As DateTime = _startTime.AddHours(1)

        If DateTime.Compare(Now, 比較) > 0 Then
            MessageBox.Show(Messages.omr(), Messages.njm(), MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1)
            SharedState.接続稼働Chk = True
            Application.Exit()
        End If

    End Sub

    ''' <summary>
    ''' Scans candidates in index order and keeps at most the first 20 inside a square window of
    ''' ±Gosa around the point. It then replaces ClickX and BaseOffset with the closest of those. It
    ''' beeps and leaves the point unchanged when nothing is in range.
    ''' </summary>
    Private Sub SelectNearestPoints()

        Dim fbkpoin(200, 2) As Object
        Dim keyslt As Object
        Dim kyori As Object
        Dim keysltc As Integer

        If SharedState.WorkSentakuSyile = 4 Then
            Call SnapToListBoxPoint()
            Exit Sub
        End If


        keyslt = 0
        kyori = 0

        If _candidateCount = 0 Then Exit Sub
        ' ComputeIntersections can stop with the count at 4001, one past the last stored row, so
        ' it is clamped back before the scan.
        If _candidateCount > 4000 Then
            _candidateCount = 4000
        End If

        For keysltc = 1 To _candidateCount Step 1

            ' The test is a square, not a circle, so a kept candidate can be up to Gosa times the
            ' square root of 2 away by straight-line distance.
            If ClickX - SharedState.Gosa <= _candidatePoints(keysltc, 0) And _candidatePoints(keysltc, 0) <= ClickX + SharedState.Gosa And BaseOffset - SharedState.Gosa <= _candidatePoints(keysltc, 1) And _candidatePoints(keysltc, 1) <= BaseOffset + SharedState.Gosa Then
                keyslt = keyslt + 1
                fbkpoin(keyslt, 0) = _candidatePoints(keysltc, 0)
                fbkpoin(keyslt, 1) = _candidatePoints(keysltc, 1)
                fbkpoin(keyslt, 2) = Math.Sqrt((ClickX - _candidatePoints(keysltc, 0)) ^ 2 + (BaseOffset - _candidatePoints(keysltc, 1)) ^ 2)
                ' Stopping at 20 means a closer match later in the table is never seen once 20
                ' earlier ones have been found.
                If keyslt = 20 Then Exit For
            End If
        Next keysltc

        If keyslt = 0 Then
            Console.Beep()
            Exit Sub
        End If

        ' The strict comparison keeps the earlier candidate on ties. For example, with the point
        ' at (100,50), (102,51) at distance about 2.24 beats (97,50) at distance 3.
        For keysltc = 1 To keyslt
            If keysltc = 1 Then
                ClickX = fbkpoin(keysltc, 0)
                BaseOffset = fbkpoin(keysltc, 1)
                kyori = fbkpoin(keysltc, 2)

            Else
                If kyori > fbkpoin(keysltc, 2) Then
                    ClickX = fbkpoin(keysltc, 0)
                    BaseOffset = fbkpoin(keysltc, 1)
                    kyori = fbkpoin(keysltc, 2)
                End If

            End If
        Next keysltc

    End Sub


    ''' <summary>
    ''' Rebuilds the candidate table from every crossing of two visible segments whose column 8
    ''' equals SharedState.Kaisu. Each unordered pair is tested once, because the inner loop only
    ''' visits later rows.
    ''' </summary>
    Private Sub ComputeIntersections()

        Dim x1 As Double
        Dim x2 As Double
        Dim y1 As Double
        Dim y2 As Double
        Dim a As Double
        Dim b As Double
        Dim m As Double
        Dim c1 As Integer
        Dim c2 As Integer
        Dim cadcnt As Integer
        Dim x5 As Double
        Dim x6 As Double
        Dim y3 As Double
        Dim y4 As Double
        Dim dx As Double
        Dim dy As Double
        Dim n As Double
        Dim kx As Double
        Dim ky As Double
        Dim d As Double
        Dim ex As Double
        Dim ey As Double
        Dim tenx As Double
        Dim teny As Double
        Dim workcad(2000, 8) As Object
        Dim ICHI As Object

        If SharedState.WorkSentakuSyile = 4 Then
            Call LoadSnapListBoxes()
            Exit Sub
        End If

        '点初期化
        For c1 = 0 To 4000 Step 1
            For c2 = 0 To 1 Step 1
                _candidatePoints(c1, c2) = 0
            Next c2
        Next c1
        _candidateCount = 0


        ' With either back-data menu checked, CollectIntersections fills the candidates instead
        ' and the segment pairing below is skipped.
        If バックデータ表示ToolStripMenuItem.Checked = True Then
            Call CollectIntersections()
            Exit Sub
        End If
        If 一般バックデータ表示ToolStripMenuItem.Checked = True Then
            Call CollectIntersections()
            Exit Sub
        End If

        Dim p1 As Double
        p1 = 0.000001
        If SharedState.LineCount > 0 Then
            For cadcnt = 1 To SharedState.LineCount Step 1
                For c2 = 0 To 8 Step 1
                    ' Rows of workcad start at 1. Column 0 is a kind flag, columns 1 to 4 are x1,
                    ' y1, x2, y2, and column 8 is matched against Kaisu. Pending rows from
                    ' SavedCadData follow directly after the SharedState lines.
                    workcad(cadcnt, c2) = SharedState.CadData(cadcnt, c2)
                Next c2
            Next cadcnt
        End If

        If _pendingLineCount <> 0 Then
            For cadcnt = 1 To _pendingLineCount Step 1
                For c2 = 0 To 8 Step 1
                    workcad(SharedState.LineCount + cadcnt, c2) = SavedCadData(cadcnt, c2)
                Next c2
            Next cadcnt
        End If

        ICHI = SharedState.LineCount + _pendingLineCount
        ' A crossing needs at least two segments.
        If ICHI = 0 Then Exit Sub
        If ICHI = 1 Then Exit Sub

        For cadcnt = 1 To ICHI - 1 Step 1
            If workcad(cadcnt, 8) = SharedState.Kaisu Then
                ' The empty Then branch skips kind-1 lines while the auxiliary-line menu is
                ' unchecked.
                If 補助線表示ToolStripMenuItem.Checked = False And workcad(cadcnt, 0) = 1 Then
                Else
                    x1 = workcad(cadcnt, 1)
                    y1 = workcad(cadcnt, 2)
                    x2 = workcad(cadcnt, 3)
                    y2 = workcad(cadcnt, 4)
                    ' The segment lies on the line b·x − a·y = m, where m = x1·y2 − x2·y1, so (kx,
                    ' ky) = (−b, a) gives kx·x + ky·y = −m. The second segment uses the same form
                    ' with ex, ey and n.
                    a = x2 - x1
                    b = y2 - y1
                    kx = -b
                    ky = a
                    m = x1 * y2 - x2 * y1

                    For c2 = 1 To ICHI - cadcnt Step 1
                        If workcad(cadcnt + c2, 8) = SharedState.Kaisu Then
                            If 補助線表示ToolStripMenuItem.Checked = False And workcad(cadcnt + c2, 0) = 1 Then
                            Else
                                x5 = workcad(cadcnt + c2, 1)
                                y3 = workcad(cadcnt + c2, 2)
                                x6 = workcad(cadcnt + c2, 3)
                                y4 = workcad(cadcnt + c2, 4)
                                dx = x6 - x5
                                dy = y4 - y3
                                ex = -dy
                                ey = dx
                                n = x5 * y4 - x6 * y3
                                ' d is the determinant used by Cramer's rule. When its magnitude
                                ' is below 1e-6, the lines are parallel or a segment has zero
                                ' length, and the pair is skipped.
                                d = kx * ey - ex * ky

                                If Math.Abs(d) < p1 Then
                                Else

                                    ' Fix truncates toward zero after scaling by 10, keeping one
                                    ' decimal. For example, 12.37 becomes 12.3 and −12.37 becomes
                                    ' −12.3.
                                    tenx = Fix((ky * n - ey * m) / d * 10) / 10
                                    teny = Fix((ex * m - kx * n) / d * 10) / 10


                                    ' The point must lie strictly inside each segment's span on
                                    ' every axis where that span is non-zero, so endpoints are
                                    ' rejected. For example, the corner (0,0) shared by
                                    ' (0,0)-(10,0) and (0,0)-(0,10) fails the first x test.
                                    If workcad(cadcnt, 1) < workcad(cadcnt, 3) Then
                                        If tenx <= workcad(cadcnt, 1) Or workcad(cadcnt, 3) <= tenx Then
                                            GoTo kouten02_1
                                        End If
                                    ElseIf workcad(cadcnt, 1) > workcad(cadcnt, 3) Then
                                        If tenx <= workcad(cadcnt, 3) Or workcad(cadcnt, 1) <= tenx Then
                                            GoTo kouten02_1
                                        End If
                                    End If

                                    If workcad(cadcnt, 2) < workcad(cadcnt, 4) Then
                                        If teny <= workcad(cadcnt, 2) Or workcad(cadcnt, 4) <= teny Then
                                            GoTo kouten02_1
                                        End If
                                    ElseIf workcad(cadcnt, 2) > workcad(cadcnt, 4) Then
                                        If teny <= workcad(cadcnt, 4) Or workcad(cadcnt, 2) <= teny Then
                                            GoTo kouten02_1
                                        End If
                                    End If

                                    If workcad(cadcnt + c2, 1) < workcad(cadcnt + c2, 3) Then
                                        If tenx <= workcad(cadcnt + c2, 1) Or workcad(cadcnt + c2, 3) <= tenx Then
                                            GoTo kouten02_1
                                        End If
                                    ElseIf workcad(cadcnt + c2, 1) > workcad(cadcnt + c2, 3) Then
                                        If tenx <= workcad(cadcnt + c2, 3) Or workcad(cadcnt + c2, 1) <= tenx Then
                                            GoTo kouten02_1
                                        End If
                                    End If

                                    If workcad(cadcnt + c2, 2) < workcad(cadcnt + c2, 4) Then
                                        If teny <= workcad(cadcnt + c2, 2) Or workcad(cadcnt + c2, 4) <= teny Then
                                            GoTo kouten02_1
                                        End If
                                    ElseIf workcad(cadcnt + c2, 2) > workcad(cadcnt + c2, 4) Then
                                        If teny <= workcad(cadcnt + c2, 4) Or workcad(cadcnt + c2, 2) <= teny Then
                                            GoTo kouten02_1
                                        End If
                                    End If

                                    _candidateCount = _candidateCount + 1
                                    ' On overflow the method returns with the count at 4001 and no
                                    ' point stored in that row.
                                    If _candidateCount > 4000 Then
                                        Exit Sub
                                    End If


                                    _candidatePoints(_candidateCount, 0) = tenx
                                    _candidatePoints(_candidateCount, 1) = teny

' Every failed range test jumps here, which moves on to the next partner segment.
kouten02_1:
                                End If

                            End If
                        End If
                    Next c2

                End If
            End If
        Next cadcnt

    End Sub

    Private Sub Placeholder2()

    End Sub

    ''' <summary>
    ''' Takes the first X in ListBox5 within ±Gosa of ClickX, then the first Y in ListBox6 within
    ''' ±Gosa of BaseOffset, in list order rather than by distance. It beeps when no pair matches.
    ''' Val turns each item's text into a number.
    ''' </summary>
    Private Sub SnapToListBoxPoint()

        Dim easwork1 As Integer

        For easwork1 = 0 To ListBox5.Items.Count - 1 Step 1
            If (ClickX - SharedState.Gosa) <= Val(ListBox5.Items(easwork1).ToString) And Val(ListBox5.Items(easwork1).ToString) <= (ClickX + SharedState.Gosa) Then
                Dim easwork2 As Integer

                For easwork2 = 0 To ListBox6.Items.Count - 1 Step 1
                    If (BaseOffset - SharedState.Gosa) <= Val(ListBox6.Items(easwork2).ToString) And Val(ListBox6.Items(easwork2).ToString) <= (BaseOffset + SharedState.Gosa) Then
                        ClickX = Val(ListBox5.Items(easwork1).ToString)
                        BaseOffset = Val(ListBox6.Items(easwork2).ToString)

                        GoTo Mhkysed03_1
                    End If
                Next easwork2
            End If
        Next easwork1

        Console.Beep()
        Exit Sub

Mhkysed03_1:

    End Sub

    ''' <summary>
    ''' Refills the two lists used by SnapToListBoxPoint.
    ''' </summary>
    Private Sub LoadSnapListBoxes()

        ListBox5.Items.Clear()
        ListBox6.Items.Clear()

        Dim eswork1 As Integer

        ' Rows of kind 1 give their column 1 value as an X, and rows of kind 2 give their column 2
        ' value as a Y. Rows of any other kind are ignored.
        For eswork1 = 1 To SharedState.SinCount
            If SharedState.SinData(eswork1, 0) = 1 Then
                ListBox5.Items.Add(SharedState.SinData(eswork1, 1))
            ElseIf SharedState.SinData(eswork1, 0) = 2 Then
                ListBox6.Items.Add(SharedState.SinData(eswork1, 2))
            End If
        Next eswork1

    End Sub

End Class
End Namespace
