' Scans the shared CAD line table in SharedState and, for floors 1 to 3, counts the type-6 entries
' whose point lies on an end of a type-4 line, and those whose point lies on no such end nor on an
' end of a type-74/75 line while that floor has at least one type-74/75 line. Rows flagged in
' column 15 are tested only against horizontal lines, and rows flagged in column 22 only against
' vertical lines, each with its own pair of counters. Every coordinate test uses the open window
' of plus or minus SharedState.SakuzuGosa. The work runs only when SharedState.TaiShindanKOHO is
' 2, and its only output is a series of information message boxes.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports StructuralCalc
Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads each CadData row as column 0 for the kind, column 8 for the floor, columns 1 and 2 for
    ''' one point and columns 3 and 4 for the other end. Val turns a blank or non-numeric cell into
    ''' 0, so such rows never match kind 6, 4, 74 or 75.
    ''' </summary>
    Private Sub CheckAndReport()

        Dim meni As Integer
        ' Inner row index, reused by all four searches for candidate lines.
        Dim shitaniCounter As Integer
        Dim dan As Integer
        ' Set True once any type-74/75 line is found on the current floor, whether or not its end
        ' touches the point.
        Dim Dokuritu As Boolean

        ' The bk counters count column-15 rows matched to a horizontal type-4 line end, and the sk
        ' counters count those left unmatched. The trailing digit is the floor, and floors above 3
        ' are never counted.
        Dim bk1Ka As Integer
        Dim bk2Ka As Integer
        Dim bk3Ka As Integer
        Dim sk1Ka As Integer
        Dim sk2Ka As Integer
        Dim sk3Ka As Integer
        '2003/09/06()
        Dim ra1Ka As Integer
        ' The ra and rs counters are the column-22 (vertical line) equivalents of bk and sk.
        Dim ra2Ka As Integer
        Dim ra3Ka As Integer
        Dim rs1Ka As Integer
        Dim rs2Ka As Integer
        Dim rs3Ka As Integer

        bk1Ka = 0
        bk2Ka = 0
        bk3Ka = 0
        sk1Ka = 0
        sk2Ka = 0
        sk3Ka = 0
        ra1Ka = 0
        ra2Ka = 0
        ra3Ka = 0
        rs1Ka = 0
        rs2Ka = 0
        rs3Ka = 0

        Dokuritu = False

        ' Any other setting skips the whole check and shows nothing.
        If SharedState.TaiShindanKOHO <> 2 Then Exit Sub

        ' Floors run up to Kaidate + 1, but only floors 1 to 3 have counters, so higher floors are
        ' scanned without any effect.
        For meni = 1 To SharedState.Kaidate + 1
            For dan = 1 To SharedState.LineCount
                ' Only type-6 rows on the current floor are tested, and each is counted at most
                ' once per flag block because every match jumps past the rest of that block.
                If Val(SharedState.CadData(dan, 8)) = meni And _
                    Val(SharedState.CadData(dan, 0)) = 6 Then
                    ' Column 15 and column 22 are checked independently, so one row with both set
                    ' can be counted twice, once in each group.
                    If Val(SharedState.CadData(dan, 15)) > 0 Then
                        For shitaniCounter = 1 To SharedState.LineCount
                            ' Candidate lines are type-4 rows on the same floor whose column 20 is
                            ' 0.
                            If Val(SharedState.CadData(shitaniCounter, 8)) = meni And _
                                Val(SharedState.CadData(shitaniCounter, 0)) = 4 And _
                                Val(SharedState.CadData(shitaniCounter, 20)) = 0 Then
                                ' Keeps only horizontal lines: the two y values must differ by
                                ' less than SakuzuGosa. For example, with SakuzuGosa 5 a line from
                                ' (100,202) to (300,198) passes, since 202 lies between 193 and
                                ' 203.
                                If Val(SharedState.CadData(shitaniCounter, 2)) > (Val(SharedState.CadData(shitaniCounter, 4)) - SharedState.SakuzuGosa) And _
                                   Val(SharedState.CadData(shitaniCounter, 2)) < (Val(SharedState.CadData(shitaniCounter, 4)) + SharedState.SakuzuGosa) Then
                                    ' Tests the point against the line's first end. Continuing the
                                    ' example, a point (100,200) matches because 100 is in
                                    ' (95,105) and 200 is in (197,207). The bounds are strict, so
                                    ' with SakuzuGosa 0 no test can ever succeed.
                                    If (Val(SharedState.CadData(dan, 1)) > (Val(SharedState.CadData(shitaniCounter, 1)) - SharedState.SakuzuGosa) And _
                                    Val(SharedState.CadData(dan, 1)) < (Val(SharedState.CadData(shitaniCounter, 1)) + SharedState.SakuzuGosa)) And _
                                        (Val(SharedState.CadData(dan, 2)) > (Val(SharedState.CadData(shitaniCounter, 2)) - SharedState.SakuzuGosa) And _
                                    Val(SharedState.CadData(dan, 2)) < (Val(SharedState.CadData(shitaniCounter, 2)) + SharedState.SakuzuGosa)) Then
                                        If meni = 1 Then bk1Ka = bk1Ka + 1
                                        If meni = 2 Then bk2Ka = bk2Ka + 1
                                        If meni = 3 Then bk3Ka = bk3Ka + 1
                                        ' Leaving at the first match stops the same point from
                                        ' being counted again for another line it also touches,
                                        ' and skips the type-74/75 search.
                                        GoTo tsugi
                                    ElseIf (Val(SharedState.CadData(dan, 1)) > (Val(SharedState.CadData(shitaniCounter, 3)) - SharedState.SakuzuGosa) And _
                                    Val(SharedState.CadData(dan, 1)) < (Val(SharedState.CadData(shitaniCounter, 3)) + SharedState.SakuzuGosa)) And _
                                        (Val(SharedState.CadData(dan, 2)) > (Val(SharedState.CadData(shitaniCounter, 4)) - SharedState.SakuzuGosa) And _
                                    Val(SharedState.CadData(dan, 2)) < (Val(SharedState.CadData(shitaniCounter, 4)) + SharedState.SakuzuGosa)) Then
                                        If meni = 1 Then bk1Ka = bk1Ka + 1
                                        If meni = 2 Then bk2Ka = bk2Ka + 1
                                        If meni = 3 Then bk3Ka = bk3Ka + 1
                                        GoTo tsugi
                                    End If

                                End If
                            End If
                        Next shitaniCounter
                        ' Reached only when no type-4 line end matched, so the point is now tested
                        ' against type-74/75 lines.
                        Dokuritu = False
                        For shitaniCounter = 1 To SharedState.LineCount
                            If Val(SharedState.CadData(shitaniCounter, 8)) = meni And _
                                    (Val(SharedState.CadData(shitaniCounter, 0)) = 74 Or Val(SharedState.CadData(shitaniCounter, 0)) = 75) Then
                                ' Set before the horizontal and end tests, so it records only that
                                ' such a line exists on this floor.
                                Dokuritu = True
                                If Val(SharedState.CadData(shitaniCounter, 2)) > (Val(SharedState.CadData(shitaniCounter, 4)) - SharedState.SakuzuGosa) And _
                                   Val(SharedState.CadData(shitaniCounter, 2)) < (Val(SharedState.CadData(shitaniCounter, 4)) + SharedState.SakuzuGosa) Then
                                    If (Val(SharedState.CadData(dan, 1)) > (Val(SharedState.CadData(shitaniCounter, 1)) - SharedState.SakuzuGosa) And _
                                    Val(SharedState.CadData(dan, 1)) < (Val(SharedState.CadData(shitaniCounter, 1)) + SharedState.SakuzuGosa)) And _
                                        (Val(SharedState.CadData(dan, 2)) > (Val(SharedState.CadData(shitaniCounter, 2)) - SharedState.SakuzuGosa) And _
                                    Val(SharedState.CadData(dan, 2)) < (Val(SharedState.CadData(shitaniCounter, 2)) + SharedState.SakuzuGosa)) Then
                                        ' A point on a type-74/75 line end is left out of both
                                        ' counters.
                                        GoTo tsugi
                                    ElseIf (Val(SharedState.CadData(dan, 1)) > (Val(SharedState.CadData(shitaniCounter, 3)) - SharedState.SakuzuGosa) And _
                                    Val(SharedState.CadData(dan, 1)) < (Val(SharedState.CadData(shitaniCounter, 3)) + SharedState.SakuzuGosa)) And _
                                        (Val(SharedState.CadData(dan, 2)) > (Val(SharedState.CadData(shitaniCounter, 4)) - SharedState.SakuzuGosa) And _
                                    Val(SharedState.CadData(dan, 2)) < (Val(SharedState.CadData(shitaniCounter, 4)) + SharedState.SakuzuGosa)) Then
                                        GoTo tsugi
                                    End If
                                End If
                            End If
                        Next shitaniCounter

                        ' The sk counters therefore grow only for a point that touched no end at
                        ' all on a floor that has type-74/75 lines. A floor without such lines
                        ' never adds to them.
                        If Dokuritu = True Then
                            If meni = 1 Then sk1Ka = sk1Ka + 1
                            If meni = 2 Then sk2Ka = sk2Ka + 1
                            If meni = 3 Then sk3Ka = sk3Ka + 1
                        End If
' Both the matched and the counted paths meet here, and the flag is cleared so the column-22 block
' starts fresh.
tsugi:
                        Dokuritu = False
                    End If
                    ' Same two searches as above, but against vertical lines, with results going
                    ' to the ra and rs counters and tsugi2 as the exit.
                    If Val(SharedState.CadData(dan, 22)) > 0 Then
                        For shitaniCounter = 1 To SharedState.LineCount
                            If Val(SharedState.CadData(shitaniCounter, 8)) = meni And _
                                Val(SharedState.CadData(shitaniCounter, 0)) = 4 And _
                                Val(SharedState.CadData(shitaniCounter, 20)) = 0 Then
                                ' Keeps only vertical lines: the two x values must differ by less
                                ' than SakuzuGosa.
                                If Val(SharedState.CadData(shitaniCounter, 1)) > (Val(SharedState.CadData(shitaniCounter, 3)) - SharedState.SakuzuGosa) And _
                                   Val(SharedState.CadData(shitaniCounter, 1)) < (Val(SharedState.CadData(shitaniCounter, 3)) + SharedState.SakuzuGosa) Then
                                    If (Val(SharedState.CadData(dan, 1)) > (Val(SharedState.CadData(shitaniCounter, 1)) - SharedState.SakuzuGosa) And _
                                    Val(SharedState.CadData(dan, 1)) < (Val(SharedState.CadData(shitaniCounter, 1)) + SharedState.SakuzuGosa)) And _
                                        (Val(SharedState.CadData(dan, 2)) > (Val(SharedState.CadData(shitaniCounter, 2)) - SharedState.SakuzuGosa) And _
                                    Val(SharedState.CadData(dan, 2)) < (Val(SharedState.CadData(shitaniCounter, 2)) + SharedState.SakuzuGosa)) Then
                                        If meni = 1 Then ra1Ka = ra1Ka + 1
                                        If meni = 2 Then ra2Ka = ra2Ka + 1
                                        If meni = 3 Then ra3Ka = ra3Ka + 1
                                        GoTo tsugi2

                                    ElseIf (Val(SharedState.CadData(dan, 1)) > (Val(SharedState.CadData(shitaniCounter, 3)) - SharedState.SakuzuGosa) And _
                                    Val(SharedState.CadData(dan, 1)) < (Val(SharedState.CadData(shitaniCounter, 3)) + SharedState.SakuzuGosa)) And _
                                        (Val(SharedState.CadData(dan, 2)) > (Val(SharedState.CadData(shitaniCounter, 4)) - SharedState.SakuzuGosa) And _
                                    Val(SharedState.CadData(dan, 2)) < (Val(SharedState.CadData(shitaniCounter, 4)) + SharedState.SakuzuGosa)) Then
                                        If meni = 1 Then ra1Ka = ra1Ka + 1
                                        If meni = 2 Then ra2Ka = ra2Ka + 1
                                        If meni = 3 Then ra3Ka = ra3Ka + 1
                                        GoTo tsugi2
                                    End If

                                End If
                            End If
                        Next shitaniCounter
                        ' Reached only when no vertical type-4 line end matched.
                        Dokuritu = False
                        For shitaniCounter = 1 To SharedState.LineCount
                            If Val(SharedState.CadData(shitaniCounter, 8)) = meni And _
                                    (Val(SharedState.CadData(shitaniCounter, 0)) = 74 Or Val(SharedState.CadData(shitaniCounter, 0)) = 75) Then
                                ' As in the first block, this marks only that the floor has a
                                ' type-74/75 line.
                                Dokuritu = True
                                If Val(SharedState.CadData(shitaniCounter, 1)) > (Val(SharedState.CadData(shitaniCounter, 3)) - SharedState.SakuzuGosa) And _
                                   Val(SharedState.CadData(shitaniCounter, 1)) < (Val(SharedState.CadData(shitaniCounter, 3)) + SharedState.SakuzuGosa) Then
                                    If (Val(SharedState.CadData(dan, 1)) > (Val(SharedState.CadData(shitaniCounter, 1)) - SharedState.SakuzuGosa) And _
                                    Val(SharedState.CadData(dan, 1)) < (Val(SharedState.CadData(shitaniCounter, 1)) + SharedState.SakuzuGosa)) And _
                                        (Val(SharedState.CadData(dan, 2)) > (Val(SharedState.CadData(shitaniCounter, 2)) - SharedState.SakuzuGosa) And _
                                    Val(SharedState.CadData(dan, 2)) < (Val(SharedState.CadData(shitaniCounter, 2)) + SharedState.SakuzuGosa)) Then
                                        GoTo tsugi2
                                    ElseIf (Val(SharedState.CadData(dan, 1)) > (Val(SharedState.CadData(shitaniCounter, 3)) - SharedState.SakuzuGosa) And _
                                    Val(SharedState.CadData(dan, 1)) < (Val(SharedState.CadData(shitaniCounter, 3)) + SharedState.SakuzuGosa)) And _
                                        (Val(SharedState.CadData(dan, 2)) > (Val(SharedState.CadData(shitaniCounter, 4)) - SharedState.SakuzuGosa) And _
                                    Val(SharedState.CadData(dan, 2)) < (Val(SharedState.CadData(shitaniCounter, 4)) + SharedState.SakuzuGosa)) Then
                                        GoTo tsugi2
                                    End If
                                End If
                            End If
                        Next shitaniCounter
                        ' Counts a point that matched no vertical line end on a floor that has
                        ' type-74/75 lines.
                        If Dokuritu = True Then
                            If meni = 1 Then rs1Ka = rs1Ka + 1
                            If meni = 2 Then rs2Ka = rs2Ka + 1
                            If meni = 3 Then rs3Ka = rs3Ka + 1
                        End If
' Clears the flag so the next row's column-15 search does not start with a stale value.
tsugi2:
                        Dokuritu = False
                    End If
                End If
            Next dan

        Next meni

        ' The matched counts come first, alternating bk and ra per floor, and each ends with
        ' MSGLIT44. A count of zero shows no box.
        If bk1Ka > 0 Then
            MessageBox.Show(Messages.MSGLIT01() & CStr(bk1Ka) & Messages.MSGLIT44(), Messages.MSGTitle(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If

        If ra1Ka > 0 Then
            MessageBox.Show(Messages.MSGLIT11() & CStr(ra1Ka) & Messages.MSGLIT44(), Messages.MSGTitle(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If

        If bk2Ka > 0 Then
            MessageBox.Show(Messages.MSGLIT02() & CStr(bk2Ka) & Messages.MSGLIT44(), Messages.MSGTitle(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If

        If ra2Ka > 0 Then
            MessageBox.Show(Messages.MSGLIT12() & CStr(ra2Ka) & Messages.MSGLIT44(), Messages.MSGTitle(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If

        If bk3Ka > 0 Then
            MessageBox.Show(Messages.MSGLIT03() & CStr(bk3Ka) & Messages.MSGLIT44(), Messages.MSGTitle(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If

        If ra3Ka > 0 Then
            MessageBox.Show(Messages.MSGLIT13() & CStr(ra3Ka) & Messages.MSGLIT44(), Messages.MSGTitle(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If

        ' The unmatched counts follow in the same floor order, ending with MSGLIT43. Each box is
        ' modal, so the user dismisses them one at a time.
        If sk1Ka > 0 Then
            MessageBox.Show(Messages.MSGLIT01() & CStr(sk1Ka) & Messages.MSGLIT43(), Messages.MSGTitle(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If

        If rs1Ka > 0 Then
            MessageBox.Show(Messages.MSGLIT11() & CStr(rs1Ka) & Messages.MSGLIT43(), Messages.MSGTitle(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If

        If sk2Ka > 0 Then
            MessageBox.Show(Messages.MSGLIT02() & CStr(sk2Ka) & Messages.MSGLIT43(), Messages.MSGTitle(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If

        If rs2Ka > 0 Then
            MessageBox.Show(Messages.MSGLIT12() & CStr(rs2Ka) & Messages.MSGLIT43(), Messages.MSGTitle(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If

        If sk3Ka > 0 Then
            MessageBox.Show(Messages.MSGLIT03() & CStr(sk3Ka) & Messages.MSGLIT43(), Messages.MSGTitle(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If

        If rs3Ka > 0 Then
            MessageBox.Show(Messages.MSGLIT13() & CStr(rs3Ka) & Messages.MSGLIT43(), Messages.MSGTitle(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If
    End Sub


End Class
End Namespace
