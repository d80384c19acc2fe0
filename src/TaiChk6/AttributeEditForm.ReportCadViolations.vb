' Checks the row of SharedState.CadData at index SharedState.WWorkLine against the other rows that
' share its column 8 value, and reports the outcome in message boxes. It only acts when
' SharedState.TaiShindanKOHO is 2, and it then marks the row with 6 in column 0. Two independent
' passes follow, gated on columns 15 and 22: the first considers rows whose two Y values (columns
' 2 and 4) agree, the second rows whose two X values (columns 1 and 3) agree. Each pass first
' looks for a code-4 row with an endpoint on the work row's point, which counts as a match.
' Failing that, it looks at code-74/75 rows and counts a violation when such rows exist but none
' has an endpoint there.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class AttributeEditForm
    Inherits System.Windows.Forms.Form

    '歯止めとピン穴のクリアランスチェック
    Private Sub ReportCadViolations()

        ' The counters are chosen by tc1sen (digits 1 to 3) and by pass (ha for the column-15
        ' pass, hta for the column-22 pass). The p suffix counts matches found among code-4 rows,
        ' and the e suffix counts failed code-74/75 searches. chk1 records whether any code-74/75
        ' row was seen in the current search.
        Dim ilPtr1 As Integer, tc1sen As Integer, tc1kai As Integer, chk1 As Boolean
        Dim ha1e As Integer, ha2e As Integer, ha3e As Integer, ha1p As Integer, ha2p As Integer, ha3p As Integer
        Dim hta1e As Integer, hta2e As Integer, hta3e As Integer, hta1p As Integer, hta2p As Integer, hta3p As Integer
        tc1kai = 0 : ha1e = 0 : ha2e = 0 : ha3e = 0 : ha1p = 0 : ha2p = 0 : ha3p = 0
        hta1e = 0 : hta2e = 0 : hta3e = 0 : hta1p = 0 : hta2p = 0 : hta3p = 0 : chk1 = False
        ' When the mode is not 2, the method returns before writing anything, so CadData stays
        ' unchanged.
        If SharedState.TaiShindanKOHO <> 2 Then Exit Sub

        ' Column 0 is set to 6 before any search, so the work row can never pass the code-4 or
        ' code-74/75 filters and match itself. tc1sen takes the column 8 value through implicit
        ' Integer conversion, and the scans compare that value with the Val of each row's column
        ' 8.
        SharedState.CadData(SharedState.WWorkLine, 0) = 6 : tc1sen = SharedState.CadData(SharedState.WWorkLine, 8)
        If Val(SharedState.CadData(SharedState.WWorkLine, 15)) > 0 Then '台ピン穴あり
            For ilPtr1 = 1 To SharedState.LineCount
                ' Rows with a non-zero column 20 are excluded here but not from the code-74/75
                ' search below.
                If Val(SharedState.CadData(ilPtr1, 8)) = tc1sen And Val(SharedState.CadData(ilPtr1, 0)) = 4 And Val(SharedState.CadData(ilPtr1, 20)) = 0 Then '円で
                    ' The test uses open intervals, so a difference of exactly SakuzuGosa fails.
                    ' For example, with SakuzuGosa 0.5, Y values 20.1 and 20.3 pass, but 20.0 and
                    ' 20.5 do not.
                    If Val(SharedState.CadData(ilPtr1, 2)) > Val(SharedState.CadData(ilPtr1, 4)) - SharedState.SakuzuGosa And Val(SharedState.CadData(ilPtr1, 2)) < Val(SharedState.CadData(ilPtr1, 4)) + SharedState.SakuzuGosa Then 'Y座標内
                        ' The point must fall strictly inside a square box of half-width
                        ' SakuzuGosa around the first endpoint (columns 1,2) or, in the ElseIf,
                        ' around the second (columns 3,4). This is a per-axis test, not a distance
                        ' test. With SakuzuGosa 0.5 and endpoint (10.2, 20.1), the point (10, 20)
                        ' matches because 9.7 < 10 < 10.7 and 19.6 < 20 < 20.6.
                        If Val(SharedState.CadData(SharedState.WWorkLine, 1)) > Val(SharedState.CadData(ilPtr1, 1)) - SharedState.SakuzuGosa And Val(SharedState.CadData(SharedState.WWorkLine, 1)) < Val(SharedState.CadData(ilPtr1, 1)) + SharedState.SakuzuGosa _
                            And Val(SharedState.CadData(SharedState.WWorkLine, 2)) > Val(SharedState.CadData(ilPtr1, 2)) - SharedState.SakuzuGosa And Val(SharedState.CadData(SharedState.WWorkLine, 2)) < Val(SharedState.CadData(ilPtr1, 2)) + SharedState.SakuzuGosa Then
                            ' If tc1sen is outside 1 to 3, no counter changes, but the GoTo still
                            ' ends the pass.
                            If tc1sen = 1 Then ha1p = ha1p + 1
                            If tc1sen = 2 Then ha2p = ha2p + 1
                            If tc1sen = 3 Then ha3p = ha3p + 1
                            ' Jumping to nextr1 leaves the loop at the first hit and skips the
                            ' code-74/75 search, so a pass increments at most one counter.
                            GoTo nextr1
                        ElseIf Val(SharedState.CadData(SharedState.WWorkLine, 1)) > Val(SharedState.CadData(ilPtr1, 3)) - SharedState.SakuzuGosa And Val(SharedState.CadData(SharedState.WWorkLine, 1)) < Val(SharedState.CadData(ilPtr1, 3)) + SharedState.SakuzuGosa _
                        And Val(SharedState.CadData(SharedState.WWorkLine, 2)) > Val(SharedState.CadData(ilPtr1, 4)) - SharedState.SakuzuGosa And Val(SharedState.CadData(SharedState.WWorkLine, 2)) < Val(SharedState.CadData(ilPtr1, 4)) + SharedState.SakuzuGosa Then
                            If tc1sen = 1 Then ha1p = ha1p + 1
                            If tc1sen = 2 Then ha2p = ha2p + 1
                            If tc1sen = 3 Then ha3p = ha3p + 1
                            GoTo nextr1
                        End If
                    End If
                End If
            Next ilPtr1
            chk1 = False
            For ilPtr1 = 1 To SharedState.LineCount
                ' chk1 is set before the orientation test, so any code-74/75 row in the group,
                ' matching or not, allows a violation to be counted.
                If Val(SharedState.CadData(ilPtr1, 8)) = tc1sen And (Val(SharedState.CadData(ilPtr1, 0)) = 74 Or Val(SharedState.CadData(ilPtr1, 0)) = 75) Then
                    chk1 = True
                    If Val(SharedState.CadData(ilPtr1, 2)) > Val(SharedState.CadData(ilPtr1, 4)) - SharedState.SakuzuGosa And Val(SharedState.CadData(ilPtr1, 2)) < Val(SharedState.CadData(ilPtr1, 4)) + SharedState.SakuzuGosa Then
                        If Val(SharedState.CadData(SharedState.WWorkLine, 1)) > Val(SharedState.CadData(ilPtr1, 1)) - SharedState.SakuzuGosa And Val(SharedState.CadData(SharedState.WWorkLine, 1)) < Val(SharedState.CadData(ilPtr1, 1)) + SharedState.SakuzuGosa _
                        And Val(SharedState.CadData(SharedState.WWorkLine, 2)) > Val(SharedState.CadData(ilPtr1, 2)) - SharedState.SakuzuGosa And Val(SharedState.CadData(SharedState.WWorkLine, 2)) < Val(SharedState.CadData(ilPtr1, 2)) + SharedState.SakuzuGosa Then
                            ' A matching endpoint ends the pass without counting anything.
                            GoTo nextr1  'OK
                        ElseIf Val(SharedState.CadData(SharedState.WWorkLine, 1)) > Val(SharedState.CadData(ilPtr1, 3)) - SharedState.SakuzuGosa And Val(SharedState.CadData(SharedState.WWorkLine, 1)) < Val(SharedState.CadData(ilPtr1, 3)) + SharedState.SakuzuGosa _
                        And Val(SharedState.CadData(SharedState.WWorkLine, 2)) > Val(SharedState.CadData(ilPtr1, 4)) - SharedState.SakuzuGosa And Val(SharedState.CadData(SharedState.WWorkLine, 2)) < Val(SharedState.CadData(ilPtr1, 4)) + SharedState.SakuzuGosa Then
                            GoTo nextr1  'OK
                        End If
                    End If
                End If
            Next ilPtr1
            ' This is reached only when no row matched. With no code-74/75 rows in the group, chk1
            ' stays False and nothing is reported.
            If chk1 = True Then
                If tc1sen = 1 Then ha1e = ha1e + 1
                If tc1sen = 2 Then ha2e = ha2e + 1
                If tc1sen = 3 Then ha3e = ha3e + 1
            End If
' The label resets chk1, so the column-22 pass starts from False whichever way the first pass
' ended.
nextr1:     chk1 = False
        End If

        ' This pass runs independently of the first one and can add its own count for the same
        ' tc1sen.
        If Val(SharedState.CadData(SharedState.WWorkLine, 22)) > 0 Then '返し・下穴あり
            For ilPtr1 = 1 To SharedState.LineCount
                If Val(SharedState.CadData(ilPtr1, 8)) = tc1sen And Val(SharedState.CadData(ilPtr1, 0)) = 4 And Val(SharedState.CadData(ilPtr1, 20)) = 0 Then '円で
                    ' The orientation test now requires the X values to agree. With SakuzuGosa
                    ' 0.5, a row running from (30, 5) to (30.2, 40) qualifies, and the endpoint
                    ' tests below are the same as in the first pass.
                    If Val(SharedState.CadData(ilPtr1, 1)) > Val(SharedState.CadData(ilPtr1, 3)) - SharedState.SakuzuGosa And Val(SharedState.CadData(ilPtr1, 1)) < Val(SharedState.CadData(ilPtr1, 3)) + SharedState.SakuzuGosa Then 'X座標内
                        If Val(SharedState.CadData(SharedState.WWorkLine, 1)) > Val(SharedState.CadData(ilPtr1, 1)) - SharedState.SakuzuGosa And Val(SharedState.CadData(SharedState.WWorkLine, 1)) < Val(SharedState.CadData(ilPtr1, 1)) + SharedState.SakuzuGosa _
                            And Val(SharedState.CadData(SharedState.WWorkLine, 2)) > Val(SharedState.CadData(ilPtr1, 2)) - SharedState.SakuzuGosa And Val(SharedState.CadData(SharedState.WWorkLine, 2)) < Val(SharedState.CadData(ilPtr1, 2)) + SharedState.SakuzuGosa Then
                            If tc1sen = 1 Then hta1p = hta1p + 1
                            If tc1sen = 2 Then hta2p = hta2p + 1
                            If tc1sen = 3 Then hta3p = hta3p + 1
                            ' As in the first pass, the jump ends the search at the first hit and
                            ' skips the code-74/75 loop.
                            GoTo nextr2
                        ElseIf Val(SharedState.CadData(SharedState.WWorkLine, 1)) > Val(SharedState.CadData(ilPtr1, 3)) - SharedState.SakuzuGosa And Val(SharedState.CadData(SharedState.WWorkLine, 1)) < Val(SharedState.CadData(ilPtr1, 3)) + SharedState.SakuzuGosa _
                        And Val(SharedState.CadData(SharedState.WWorkLine, 2)) > Val(SharedState.CadData(ilPtr1, 4)) - SharedState.SakuzuGosa And Val(SharedState.CadData(SharedState.WWorkLine, 2)) < Val(SharedState.CadData(ilPtr1, 4)) + SharedState.SakuzuGosa Then
                            If tc1sen = 1 Then hta1p = hta1p + 1
                            If tc1sen = 2 Then hta2p = hta2p + 1
                            If tc1sen = 3 Then hta3p = hta3p + 1
                            GoTo nextr2
                        End If
                    End If
                End If
            Next ilPtr1
            chk1 = False
            For ilPtr1 = 1 To SharedState.LineCount
                If Val(SharedState.CadData(ilPtr1, 8)) = tc1sen And (Val(SharedState.CadData(ilPtr1, 0)) = 74 Or Val(SharedState.CadData(ilPtr1, 0)) = 75) Then
                    chk1 = True
                    If Val(SharedState.CadData(ilPtr1, 1)) > Val(SharedState.CadData(ilPtr1, 3)) - SharedState.SakuzuGosa And Val(SharedState.CadData(ilPtr1, 1)) < Val(SharedState.CadData(ilPtr1, 3)) + SharedState.SakuzuGosa Then
                        If Val(SharedState.CadData(SharedState.WWorkLine, 1)) > Val(SharedState.CadData(ilPtr1, 1)) - SharedState.SakuzuGosa And Val(SharedState.CadData(SharedState.WWorkLine, 1)) < Val(SharedState.CadData(ilPtr1, 1)) + SharedState.SakuzuGosa _
                        And Val(SharedState.CadData(SharedState.WWorkLine, 2)) > Val(SharedState.CadData(ilPtr1, 2)) - SharedState.SakuzuGosa And Val(SharedState.CadData(SharedState.WWorkLine, 2)) < Val(SharedState.CadData(ilPtr1, 2)) + SharedState.SakuzuGosa Then
                            GoTo nextr2  'OK
                        ElseIf Val(SharedState.CadData(SharedState.WWorkLine, 1)) > Val(SharedState.CadData(ilPtr1, 3)) - SharedState.SakuzuGosa And Val(SharedState.CadData(SharedState.WWorkLine, 1)) < Val(SharedState.CadData(ilPtr1, 3)) + SharedState.SakuzuGosa _
                        And Val(SharedState.CadData(SharedState.WWorkLine, 2)) > Val(SharedState.CadData(ilPtr1, 4)) - SharedState.SakuzuGosa And Val(SharedState.CadData(SharedState.WWorkLine, 2)) < Val(SharedState.CadData(ilPtr1, 4)) + SharedState.SakuzuGosa Then
                            GoTo nextr2  'OK
                        End If
                    End If
                End If
            Next ilPtr1
            If chk1 = True Then
                If tc1sen = 1 Then hta1e = hta1e + 1
                If tc1sen = 2 Then hta2e = hta2e + 1
                If tc1sen = 3 Then hta3e = hta3e + 1
            End If
' Like nextr1, this label is also where a hit in either loop of the second pass lands.
nextr2:     chk1 = False
        End If

        ' Each pass increments at most one counter, so at most two dialogs appear per call, shown
        ' one after another. Match messages for all three groups come first, in tc1sen order, with
        ' the column-15 pass before the column-22 pass.
        If ha1p > 0 Then MessageBox.Show(Messages.kxb, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        If hta1p > 0 Then MessageBox.Show(Messages.kxc, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        If ha2p > 0 Then MessageBox.Show(Messages.kxd, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        If hta2p > 0 Then MessageBox.Show(Messages.kxe, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        If ha3p > 0 Then MessageBox.Show(Messages.qir, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        If hta3p > 0 Then MessageBox.Show(Messages.kxf, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        ' Violation messages follow in the same order and use the same caption and informational
        ' icon as the match messages.
        If ha1e > 0 Then MessageBox.Show(Messages.kxg, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        If hta1e > 0 Then MessageBox.Show(Messages.kxh, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        If ha2e > 0 Then MessageBox.Show(Messages.kxi, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        If hta2e > 0 Then MessageBox.Show(Messages.kxj, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        If ha3e > 0 Then MessageBox.Show(Messages.kxk, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        If hta3e > 0 Then MessageBox.Show(Messages.kxl, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
    End Sub

End Class
End Namespace
