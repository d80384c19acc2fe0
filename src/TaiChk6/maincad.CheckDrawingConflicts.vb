' Warns when two line entries with the same column 8 and column 12 values meet end to end within
' the tolerance SakuzuGosa. Each row of SharedState.CadData whose column 0 is 4 and column 20 is
' positive is compared in two passes against every row from 0 to LineCount. The first pass looks
' for a matching row whose column 20 is 0; if one is found, the current row is exempt. The second
' pass looks for matching rows whose column 20 is also positive, and its first hit jumps to
' ShowWarning, which shows one message box and ends the method, so at most one conflict is
' reported per call.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits Form

    '========================================================================================
    '　機能：同じ区分の線同士の重なりをチェックする
    '========================================================================================
    Private Sub CheckDrawingConflicts()
        ' baData is the row being checked (from 1) and bbData is the row it is compared with (from
        ' 0, so row 0 is compared too).
        Dim baData As Integer
        Dim bbData As Integer
        ' n3 and n4 hold the slopes of the two sloped lines; they are Object, so the division and
        ' the comparison with 0.001 are resolved at run time.
        Dim n3 As Object
        Dim n4 As Object
        Dim sMsg As String
        ' mNo records which orientation branch found the conflict (1, 2, or 3 for both codes 3 and
        ' 4), and mSogo records the row's column 8 value; ShowWarning reads both to build the
        ' message.
        Dim mNo As Integer
        Dim mSogo As Integer

        sMsg = ""

        ' With fewer than two rows there is nothing to compare; the loops below assume LineCount
        ' is a valid upper index into CadData.
        If SharedState.LineCount < 2 Then
            Exit Sub
        End If

        mNo = 0
        mSogo = 0

        ' Columns 1 to 4 of a row are read as the start (x, y) and end (x, y) of the line, as the
        ' slope formula below shows.
        For baData = 1 To SharedState.LineCount

            '線以外はチェックしないので次へ
            If SharedState.CadData(baData, 0) <> 4 Then
                Continue For
            End If

            ' Rows with column 20 equal to 0 are never checked themselves; they only act as
            ' partners in the first pass. Negative values pass this test, but both passes below
            ' require a value above 0, so such rows never match.
            If SharedState.CadData(baData, 0) = 4 And SharedState.CadData(baData, 20) = 0 Then
                Continue For
            End If

            ' First pass: if the current row meets any row with the same column 8 and column 12
            ' whose column 20 is 0, control jumps to NextBaData. That skips the conflict pass for
            ' this row.
            For bbData = 0 To SharedState.LineCount

                If SharedState.CadData(baData, 0) = 4 And
                   SharedState.CadData(bbData, 0) = 4 And
                   SharedState.CadData(baData, 20) > 0 And
                   SharedState.CadData(bbData, 20) = 0 And
                   SharedState.CadData(baData, 8) = SharedState.CadData(bbData, 8) AndAlso
                   SharedState.CadData(baData, 12) = SharedState.CadData(bbData, 12) Then

                    ' Rows with exactly the same four coordinates are passed over. This covers the
                    ' row compared with itself, and exact copies are never treated as touching.
                    If SharedState.CadData(baData, 1) = SharedState.CadData(bbData, 1) And
                       SharedState.CadData(baData, 2) = SharedState.CadData(bbData, 2) And
                       SharedState.CadData(baData, 3) = SharedState.CadData(bbData, 3) And
                       SharedState.CadData(baData, 4) = SharedState.CadData(bbData, 4) Then
                        Continue For
                    End If

                    ' Code 1 lines are compared by y. If the start y values are within tolerance,
                    ' the x ends are checked pairwise. Example with SakuzuGosa 0.01: (0,10)-(5,10)
                    ' against (5,10)-(9,10) has equal y, and the end x 5 matches the other's start
                    ' x 5, so the match is made.
                    If SharedState.CadData(baData, 12) = 1 And
                       SharedState.CadData(baData, 2) >= SharedState.CadData(bbData, 2) - SharedState.SakuzuGosa And
                       SharedState.CadData(baData, 2) <= SharedState.CadData(bbData, 2) + SharedState.SakuzuGosa Then

                        '始点同士チェック
                        If SharedState.CadData(baData, 1) >= SharedState.CadData(bbData, 1) - SharedState.SakuzuGosa And
                           SharedState.CadData(baData, 1) <= SharedState.CadData(bbData, 1) + SharedState.SakuzuGosa Then
                            GoTo NextBaData
                        End If
                        If SharedState.CadData(baData, 3) >= SharedState.CadData(bbData, 1) - SharedState.SakuzuGosa And
                           SharedState.CadData(baData, 3) <= SharedState.CadData(bbData, 1) + SharedState.SakuzuGosa Then
                            GoTo NextBaData
                        End If
                        If SharedState.CadData(baData, 1) >= SharedState.CadData(bbData, 3) - SharedState.SakuzuGosa And
                           SharedState.CadData(baData, 1) <= SharedState.CadData(bbData, 3) + SharedState.SakuzuGosa Then
                            GoTo NextBaData
                        End If
                        If SharedState.CadData(baData, 3) >= SharedState.CadData(bbData, 3) - SharedState.SakuzuGosa And
                           SharedState.CadData(baData, 3) <= SharedState.CadData(bbData, 3) + SharedState.SakuzuGosa Then
                            GoTo NextBaData
                        End If

                    ElseIf SharedState.CadData(baData, 12) = 2 And
                           SharedState.CadData(baData, 1) >= SharedState.CadData(bbData, 1) - SharedState.SakuzuGosa And
                           SharedState.CadData(baData, 1) <= SharedState.CadData(bbData, 1) + SharedState.SakuzuGosa Then

                        ' Code 2 is the mirror of code 1. The start x values must agree within
                        ' tolerance, and then any pair of y ends within tolerance counts as
                        ' meeting.
                        If SharedState.CadData(baData, 2) >= SharedState.CadData(bbData, 2) - SharedState.SakuzuGosa And
                           SharedState.CadData(baData, 2) <= SharedState.CadData(bbData, 2) + SharedState.SakuzuGosa Then
                            GoTo NextBaData
                        End If
                        If SharedState.CadData(baData, 4) >= SharedState.CadData(bbData, 2) - SharedState.SakuzuGosa And
                           SharedState.CadData(baData, 4) <= SharedState.CadData(bbData, 2) + SharedState.SakuzuGosa Then
                            GoTo NextBaData
                        End If
                        If SharedState.CadData(baData, 2) >= SharedState.CadData(bbData, 4) - SharedState.SakuzuGosa And
                           SharedState.CadData(baData, 2) <= SharedState.CadData(bbData, 4) + SharedState.SakuzuGosa Then
                            GoTo NextBaData
                        End If
                        If SharedState.CadData(baData, 4) >= SharedState.CadData(bbData, 4) - SharedState.SakuzuGosa And
                           SharedState.CadData(baData, 4) <= SharedState.CadData(bbData, 4) + SharedState.SakuzuGosa Then
                            GoTo NextBaData
                        End If

                    ElseIf SharedState.CadData(baData, 12) = 3 Or
                           SharedState.CadData(baData, 12) = 4 Then

                        ' A line whose start and end x are equal keeps slope 0 here, the same
                        ' value a level line gets.
                        n3 = 0
                        n4 = 0

                        ' The slope is computed from left end to right end, so direction does not
                        ' matter. (0,0)-(4,2) gives (2-0)/(4-0)=0.5, and (4,2)-(0,0) takes the
                        ' ElseIf and also gives (2-0)/(4-0)=0.5.
                        If SharedState.CadData(baData, 1) < SharedState.CadData(baData, 3) Then
                            n3 = (SharedState.CadData(baData, 4) - SharedState.CadData(baData, 2)) / (SharedState.CadData(baData, 3) - SharedState.CadData(baData, 1))
                        ElseIf SharedState.CadData(baData, 1) > SharedState.CadData(baData, 3) Then
                            n3 = (SharedState.CadData(baData, 2) - SharedState.CadData(baData, 4)) / (SharedState.CadData(baData, 1) - SharedState.CadData(baData, 3))
                        End If

                        If SharedState.CadData(bbData, 1) < SharedState.CadData(bbData, 3) Then
                            n4 = (SharedState.CadData(bbData, 4) - SharedState.CadData(bbData, 2)) / (SharedState.CadData(bbData, 3) - SharedState.CadData(bbData, 1))
                        ElseIf SharedState.CadData(bbData, 1) > SharedState.CadData(bbData, 3) Then
                            n4 = (SharedState.CadData(bbData, 2) - SharedState.CadData(bbData, 4)) / (SharedState.CadData(bbData, 1) - SharedState.CadData(bbData, 3))
                        End If

                        ' Slopes within 0.001 of each other count as parallel. After that, only
                        ' the x values of the ends are compared; no y value is compared in this
                        ' branch.
                        If n3 >= n4 - 0.001 And n3 <= n4 + 0.001 Then

                            If SharedState.CadData(baData, 1) >= SharedState.CadData(bbData, 1) - SharedState.SakuzuGosa And
                               SharedState.CadData(baData, 1) <= SharedState.CadData(bbData, 1) + SharedState.SakuzuGosa Then
                                GoTo NextBaData
                            End If
                            If SharedState.CadData(baData, 3) >= SharedState.CadData(bbData, 1) - SharedState.SakuzuGosa And
                               SharedState.CadData(baData, 3) <= SharedState.CadData(bbData, 1) + SharedState.SakuzuGosa Then
                                GoTo NextBaData
                            End If
                            If SharedState.CadData(baData, 1) >= SharedState.CadData(bbData, 3) - SharedState.SakuzuGosa And
                               SharedState.CadData(baData, 1) <= SharedState.CadData(bbData, 3) + SharedState.SakuzuGosa Then
                                GoTo NextBaData
                            End If
                            If SharedState.CadData(baData, 3) >= SharedState.CadData(bbData, 3) - SharedState.SakuzuGosa And
                               SharedState.CadData(baData, 3) <= SharedState.CadData(bbData, 3) + SharedState.SakuzuGosa Then
                                GoTo NextBaData
                            End If

                        End If
                    End If
                End If
            Next

            '**************************************以下は重複チェックの処理*****************************************
            For bbData = 0 To SharedState.LineCount

                ' Second pass: same key test as the first pass, except the partner row's column 20
                ' must also be above 0. A match here is reported as a conflict instead of an
                ' exemption.
                If SharedState.CadData(baData, 0) = 4 And
                   SharedState.CadData(bbData, 0) = 4 And
                   SharedState.CadData(baData, 20) > 0 And
                   SharedState.CadData(bbData, 20) > 0 And
                   SharedState.CadData(baData, 8) = SharedState.CadData(bbData, 8) AndAlso
                   SharedState.CadData(baData, 12) = SharedState.CadData(bbData, 12) Then

                    ' The same exact-coordinate skip applies here, so comparing the row with
                    ' itself never raises a warning.
                    If SharedState.CadData(baData, 1) = SharedState.CadData(bbData, 1) And
                       SharedState.CadData(baData, 2) = SharedState.CadData(bbData, 2) And
                       SharedState.CadData(baData, 3) = SharedState.CadData(bbData, 3) And
                       SharedState.CadData(baData, 4) = SharedState.CadData(bbData, 4) Then
                        Continue For
                    End If

                    ' Same code 1 end test as the first pass; a hit stores mNo 1 and the row's
                    ' column 8 value, then leaves both loops.
                    If SharedState.CadData(baData, 12) = 1 And
                       SharedState.CadData(baData, 2) >= SharedState.CadData(bbData, 2) - SharedState.SakuzuGosa And
                       SharedState.CadData(baData, 2) <= SharedState.CadData(bbData, 2) + SharedState.SakuzuGosa Then

                        '始点同士チェック
                        If SharedState.CadData(baData, 1) >= SharedState.CadData(bbData, 1) - SharedState.SakuzuGosa And
                           SharedState.CadData(baData, 1) <= SharedState.CadData(bbData, 1) + SharedState.SakuzuGosa Then
                            ' CInt rounds the column 8 value. ShowWarning only has a prefix for 1,
                            ' 2 or 3; any other value leaves sMsg empty.
                            mNo = 1
                            mSogo = CInt(SharedState.CadData(baData, 8))
                            GoTo ShowWarning
                        End If
                        If SharedState.CadData(baData, 3) >= SharedState.CadData(bbData, 1) - SharedState.SakuzuGosa And
                           SharedState.CadData(baData, 3) <= SharedState.CadData(bbData, 1) + SharedState.SakuzuGosa Then
                            mNo = 1
                            mSogo = CInt(SharedState.CadData(baData, 8))
                            GoTo ShowWarning
                        End If
                        If SharedState.CadData(baData, 1) >= SharedState.CadData(bbData, 3) - SharedState.SakuzuGosa And
                           SharedState.CadData(baData, 1) <= SharedState.CadData(bbData, 3) + SharedState.SakuzuGosa Then
                            mNo = 1
                            mSogo = CInt(SharedState.CadData(baData, 8))
                            GoTo ShowWarning
                        End If
                        If SharedState.CadData(baData, 3) >= SharedState.CadData(bbData, 3) - SharedState.SakuzuGosa And
                           SharedState.CadData(baData, 3) <= SharedState.CadData(bbData, 3) + SharedState.SakuzuGosa Then
                            mNo = 1
                            mSogo = CInt(SharedState.CadData(baData, 8))
                            GoTo ShowWarning
                        End If

                    ElseIf SharedState.CadData(baData, 12) = 2 And
                           SharedState.CadData(baData, 1) >= SharedState.CadData(bbData, 1) - SharedState.SakuzuGosa And
                           SharedState.CadData(baData, 1) <= SharedState.CadData(bbData, 1) + SharedState.SakuzuGosa Then

                        ' Code 2 hits store mNo 2; the four end pairings are the y counterparts of
                        ' the code 1 test.
                        If SharedState.CadData(baData, 2) >= SharedState.CadData(bbData, 2) - SharedState.SakuzuGosa And
                           SharedState.CadData(baData, 2) <= SharedState.CadData(bbData, 2) + SharedState.SakuzuGosa Then
                            mNo = 2
                            mSogo = CInt(SharedState.CadData(baData, 8))
                            GoTo ShowWarning
                        End If
                        If SharedState.CadData(baData, 4) >= SharedState.CadData(bbData, 2) - SharedState.SakuzuGosa And
                           SharedState.CadData(baData, 4) <= SharedState.CadData(bbData, 2) + SharedState.SakuzuGosa Then
                            mNo = 2
                            mSogo = CInt(SharedState.CadData(baData, 8))
                            GoTo ShowWarning
                        End If
                        If SharedState.CadData(baData, 2) >= SharedState.CadData(bbData, 4) - SharedState.SakuzuGosa And
                           SharedState.CadData(baData, 2) <= SharedState.CadData(bbData, 4) + SharedState.SakuzuGosa Then
                            mNo = 2
                            mSogo = CInt(SharedState.CadData(baData, 8))
                            GoTo ShowWarning
                        End If
                        If SharedState.CadData(baData, 4) >= SharedState.CadData(bbData, 4) - SharedState.SakuzuGosa And
                           SharedState.CadData(baData, 4) <= SharedState.CadData(bbData, 4) + SharedState.SakuzuGosa Then
                            mNo = 2
                            mSogo = CInt(SharedState.CadData(baData, 8))
                            GoTo ShowWarning
                        End If

                    ElseIf SharedState.CadData(baData, 12) = 3 Or
                           SharedState.CadData(baData, 12) = 4 Then

                        ' Slopes are recomputed per pair, because n3 and n4 are reset each time
                        ' and the first pass's values are not reused.
                        n3 = 0
                        n4 = 0

                        If SharedState.CadData(baData, 1) < SharedState.CadData(baData, 3) Then
                            n3 = (SharedState.CadData(baData, 4) - SharedState.CadData(baData, 2)) / (SharedState.CadData(baData, 3) - SharedState.CadData(baData, 1))
                        ElseIf SharedState.CadData(baData, 1) > SharedState.CadData(baData, 3) Then
                            n3 = (SharedState.CadData(baData, 2) - SharedState.CadData(baData, 4)) / (SharedState.CadData(baData, 1) - SharedState.CadData(baData, 3))
                        End If

                        If SharedState.CadData(bbData, 1) < SharedState.CadData(bbData, 3) Then
                            n4 = (SharedState.CadData(bbData, 4) - SharedState.CadData(bbData, 2)) / (SharedState.CadData(bbData, 3) - SharedState.CadData(bbData, 1))
                        ElseIf SharedState.CadData(bbData, 1) > SharedState.CadData(bbData, 3) Then
                            n4 = (SharedState.CadData(bbData, 2) - SharedState.CadData(bbData, 4)) / (SharedState.CadData(bbData, 1) - SharedState.CadData(bbData, 3))
                        End If

                        ' Codes 3 and 4 both report mNo 3, so the warning text does not tell them
                        ' apart.
                        If n3 >= n4 - 0.001 And n3 <= n4 + 0.001 Then

                            If SharedState.CadData(baData, 1) >= SharedState.CadData(bbData, 1) - SharedState.SakuzuGosa And
                               SharedState.CadData(baData, 1) <= SharedState.CadData(bbData, 1) + SharedState.SakuzuGosa Then
                                mNo = 3
                                mSogo = CInt(SharedState.CadData(baData, 8))
                                GoTo ShowWarning
                            End If
                            If SharedState.CadData(baData, 3) >= SharedState.CadData(bbData, 1) - SharedState.SakuzuGosa And
                               SharedState.CadData(baData, 3) <= SharedState.CadData(bbData, 1) + SharedState.SakuzuGosa Then
                                mNo = 3
                                mSogo = CInt(SharedState.CadData(baData, 8))
                                GoTo ShowWarning
                            End If
                            If SharedState.CadData(baData, 1) >= SharedState.CadData(bbData, 3) - SharedState.SakuzuGosa And
                               SharedState.CadData(baData, 1) <= SharedState.CadData(bbData, 3) + SharedState.SakuzuGosa Then
                                mNo = 3
                                mSogo = CInt(SharedState.CadData(baData, 8))
                                GoTo ShowWarning
                            End If
                            If SharedState.CadData(baData, 3) >= SharedState.CadData(bbData, 3) - SharedState.SakuzuGosa And
                               SharedState.CadData(baData, 3) <= SharedState.CadData(bbData, 3) + SharedState.SakuzuGosa Then
                                mNo = 3
                                mSogo = CInt(SharedState.CadData(baData, 8))
                                GoTo ShowWarning
                            End If

                        End If
                    End If
                End If
            Next
' Reached either when the conflict pass finds nothing or when the first pass jumps here to exempt
' the row; both lead to the next row.
NextBaData:
        Next

        ' Without this exit, falling out of the loop would run into ShowWarning and show a message
        ' with mNo still 0.
        Exit Sub

ShowWarning:
        ' The message prefix comes from the category of the conflicting row, and the suffix from
        ' its orientation branch; the two strings are concatenated.
        If mSogo = 1 Then
            sMsg = Messages.jxn
        End If
        If mSogo = 2 Then
            sMsg = Messages.nup
        End If
        If mSogo = 3 Then
            sMsg = Messages.nuq
        End If
        ' Only one of these three boxes can show, because each branch sets mNo to a single value
        ' before jumping here.
        If mNo = 1 Then
            MessageBox.Show(sMsg & Messages.nur, Messages.imf, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
        If mNo = 2 Then
            MessageBox.Show(sMsg & Messages.nus, Messages.imf, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
        If mNo = 3 Then
            MessageBox.Show(sMsg & Messages.nut, Messages.imf, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub
End Class
End Namespace
