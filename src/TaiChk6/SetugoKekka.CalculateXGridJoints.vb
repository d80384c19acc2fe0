' Builds the X-direction joint result tables for the seismic case, one grid line at a time in
' ascending line-number order. It starts at the smallest line number among the qualifying SinData
' rows. For each line it clears the two working arrays and refills them through
' SharedState.WidthSantei, BuildXGridJointTable and RunJoinCalculation, in that order. It then
' merges their rows into the matching row of SetugoKekka1/2, Table3Result1/2 and SetugoSiyo1/2.
' After the last line, cells where the second table holds the larger value are marked or blanked,
' and the displayed list counts are capped at 50.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class SetugoKekka
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Expects SinData, ListBox1 and ListBox2 to be filled already; all results are written into
    ''' SharedState rather than returned.
    ''' </summary>
    Private Sub CalculateXGridJoints()
        '*****地震の設計*****
        Dim i, j, SinCount As Integer
        Dim HFlg As Integer
        SharedState.AxisDisplay = 2
        SharedState.XTori = 0
        HFlg = 0
        SinCount = SharedState.SinCount

        ' Leaves XTori at the smallest column 9 value among rows with column 0 = 1 and column 7 =
        ' 2; for values 4, 2 and 7 it ends at 2, and with no such rows it stays 0.
        For i = 1 To SinCount
            '地震
            If SharedState.SinData(i, 0) = 1 And SharedState.SinData(i, 7) = 2 Then
                If SharedState.XTori = 0 Then
                    SharedState.XTori = SharedState.SinData(i, 9)
                ElseIf SharedState.XTori > SharedState.SinData(i, 9) Then
                    SharedState.XTori = SharedState.SinData(i, 9)
                End If
            End If
        Next i

        ' Each pass handles grid line XTori; the search at the bottom sets HFlg to 1 only when a
        ' larger line number exists, which ends the loop after the last line.
        Do
            Dim listNo1 As Integer, listNo2 As Integer
            '健全性照査結果で全ての点を初期化
            For listNo1 = 0 To 53
                For listNo2 = 0 To 29
                    SharedState.KenkokuSetugo1(listNo1, listNo2) = 0
                    SharedState.KenkokuSetugo2(listNo1, listNo2) = 0
                Next
            Next
            ' These three calls refill KenkokuSetugo1/2 for the current XTori and must run after
            ' the clearing and before the merge that reads them.
            SharedState.WidthSantei() '幅員状況を調べる
            BuildXGridJointTable() '健全性照査結果から最小をCHECK6照査結果へセットCHECK6照査結果の初期化も
            RunJoinCalculation() '最小の杭幅員にて重複部判定

            Dim Maxi As Object
            Dim XLi As Integer = 0
            ' Scans at most 51 candidate rows (indices 2 to 52), matching the size limit applied
            ' to the list counts at the end.
            If ListBox1.Items.Count < 51 Then
                Maxi = ListBox1.Items.Count - 1
            Else
                Maxi = 50
            End If
            For listNo1 = 0 To Maxi
                ' Drops the first character of the row label in column 1 and compares the
                ' remaining number with XTori; result rows start at index 2.
                If SharedState.XTori = Val(Mid(SharedState.SetugoKekka1(listNo1 + 2, 1), 2)) Then
                    XLi = listNo1 + 2
                    Exit For
                End If
            Next listNo1


            Dim Maxj As Object
            If ListBox2.Items.Count < 51 Then
                Maxj = ListBox2.Items.Count - 1
            Else
                Maxj = 50
            End If
            ' When no row label matches the current line, XLi stays 0 and Maxj = -1 skips the
            ' whole merge, so row 0 (the header row) is never overwritten.
            If XLi = 0 Then Maxj = -1

            Dim setugolist1 As String
            Dim setugolist2 As String
            ' Pairs result column listNo1 + 2 with working row listNo2 + 1 whenever the header in
            ' row 0 equals that row's column 1.
            For listNo1 = 0 To Maxj
                For listNo2 = 0 To Maxj
                    setugolist1 = ""
                    ' Column 15 is kept only when Val gives 0, so a nonzero numeric entry can
                    ' never equal Messages.isr below.
                    If Val(SharedState.KenkokuSetugo1(listNo2 + 1, 15)) = 0 Then setugolist1 = SharedState.KenkokuSetugo1(listNo2 + 1, 15)
                    setugolist2 = ""
                    If Val(SharedState.KenkokuSetugo2(listNo2 + 1, 15)) = 0 Then setugolist2 = SharedState.KenkokuSetugo2(listNo2 + 1, 15)

                    If SharedState.SetugoKekka1(0, listNo1 + 2) = SharedState.KenkokuSetugo1(listNo2 + 1, 1) And setugolist1 = Messages.isr Then
                        ' When column 23 is zero, the value comes from column 22 or column 11,
                        ' depending on TasetuTiku; otherwise column 23 is copied as is.
                        If Val(SharedState.KenkokuSetugo1(listNo2 + 1, 23)) = 0 Then
                            If SharedState.TasetuTiku = 2 Then
                                ' Keeps the largest value seen for the cell, with 0 treated as
                                ' empty, so the first candidate always fills it, even a negative
                                ' one.
                                If Val(SharedState.SetugoKekka1(XLi, listNo1 + 2)) = 0 Or Val(SharedState.SetugoKekka1(XLi, listNo1 + 2)) < Val(SharedState.KenkokuSetugo1(listNo2 + 1, 22)) Then             'RegNAL
                                    ' Rounds to two decimals, half away from zero: 1.236 gives
                                    ' Fix(124.1) / 100 = 1.24, and -1.235 gives Fix(-124.0) / 100
                                    ' = -1.24.
                                    If SharedState.KenkokuSetugo1(listNo2 + 1, 22) < 0 Then              'RegEAL
                                        SharedState.SetugoKekka1(XLi, listNo1 + 2) = Fix(SharedState.KenkokuSetugo1(listNo2 + 1, 22) * 100 - 0.5) / 100
                                    Else                             'RegEAL
                                        SharedState.SetugoKekka1(XLi, listNo1 + 2) = Fix(SharedState.KenkokuSetugo1(listNo2 + 1, 22) * 100 + 0.5) / 100
                                    End If
                                    SharedState.Table3Result1(XLi, listNo1 + 2) = SharedState.KenkokuSetugo1(listNo2 + 1, 13)                   'RegTASE
                                End If
                            Else    '地震時せん断
                                If Val(SharedState.SetugoKekka1(XLi, listNo1 + 2)) = 0 Or Val(SharedState.SetugoKekka1(XLi, listNo1 + 2)) < Val(SharedState.KenkokuSetugo1(listNo2 + 1, 11)) Then             'RegNAL
                                    If SharedState.KenkokuSetugo1(listNo2 + 1, 11) < 0 Then              'RegEAL
                                        SharedState.SetugoKekka1(XLi, listNo1 + 2) = Fix(SharedState.KenkokuSetugo1(listNo2 + 1, 11) * 100 - 0.5) / 100
                                    Else                             'RegEAL
                                        SharedState.SetugoKekka1(XLi, listNo1 + 2) = Fix(SharedState.KenkokuSetugo1(listNo2 + 1, 11) * 100 + 0.5) / 100
                                    End If
                                    SharedState.Table3Result1(XLi, listNo1 + 2) = SharedState.KenkokuSetugo1(listNo2 + 1, 13)                   'RegTASE
                                End If
                            End If
                        Else
                            ' The column 23 path copies the value unrounded and takes its label
                            ' from column 26 instead of column 13.
                            If Val(SharedState.SetugoKekka1(XLi, listNo1 + 2)) = 0 Or Val(SharedState.SetugoKekka1(XLi, listNo1 + 2)) < Val(SharedState.KenkokuSetugo1(listNo2 + 1, 23)) Then
                                SharedState.SetugoKekka1(XLi, listNo1 + 2) = SharedState.KenkokuSetugo1(listNo2 + 1, 23) 'RegNL6DATA
                                SharedState.Table3Result1(XLi, listNo1 + 2) = SharedState.KenkokuSetugo1(listNo2 + 1, 26)         'RegTASE
                            End If
                        End If
                        ' Cells holding Messages.hnq are left untouched; otherwise the branches
                        ' run top to bottom and the first match sets the cell's code from flags 28
                        ' and 29 and the code already there.
                        If SharedState.SetugoSiyo1(XLi, listNo1 + 2) <> Messages.hnq Then
                            ' Example: an empty cell (Val 0) with flags 2 and 0 fails the first
                            ' five tests and matches the flag-2 test, giving 2. A cell already at
                            ' 1 stays 1 whatever the flags are.
                            If SharedState.KenkokuSetugo1(listNo2 + 1, 28) = 0 And SharedState.KenkokuSetugo1(listNo2 + 1, 29) = 0 And Val(SharedState.SetugoSiyo1(XLi, listNo1 + 2)) = 5 Then
                                SharedState.SetugoSiyo1(XLi, listNo1 + 2) = 5
                            ElseIf Val(SharedState.SetugoSiyo1(XLi, listNo1 + 2)) = 1 Then
                                SharedState.SetugoSiyo1(XLi, listNo1 + 2) = 1
                            ElseIf SharedState.KenkokuSetugo1(listNo2 + 1, 28) = 1 Or SharedState.KenkokuSetugo1(listNo2 + 1, 29) = 1 Then
                                SharedState.SetugoSiyo1(XLi, listNo1 + 2) = 1
                            ElseIf (SharedState.KenkokuSetugo1(listNo2 + 1, 28) > 2 Or SharedState.KenkokuSetugo1(listNo2 + 1, 29) > 2) And Val(SharedState.SetugoSiyo1(XLi, listNo1 + 2)) = 2 Then
                                SharedState.SetugoSiyo1(XLi, listNo1 + 2) = 2
                            ElseIf (SharedState.KenkokuSetugo1(listNo2 + 1, 28) = 0 Or SharedState.KenkokuSetugo1(listNo2 + 1, 29) = 0) And Val(SharedState.SetugoSiyo1(XLi, listNo1 + 2)) = 2 Then
                                SharedState.SetugoSiyo1(XLi, listNo1 + 2) = 2
                            ElseIf (SharedState.KenkokuSetugo1(listNo2 + 1, 28) = 2 Or SharedState.KenkokuSetugo1(listNo2 + 1, 29) = 2) And (Val(SharedState.SetugoSiyo1(XLi, listNo1 + 2)) >= 2 Or Val(SharedState.SetugoSiyo1(XLi, listNo1 + 2)) = 0) Then
                                SharedState.SetugoSiyo1(XLi, listNo1 + 2) = 2
                            ElseIf (SharedState.KenkokuSetugo1(listNo2 + 1, 28) > 3 Or SharedState.KenkokuSetugo1(listNo2 + 1, 29) > 3) And Val(SharedState.SetugoSiyo1(XLi, listNo1 + 2)) = 3 Then
                                SharedState.SetugoSiyo1(XLi, listNo1 + 2) = 3
                            ElseIf (SharedState.KenkokuSetugo1(listNo2 + 1, 28) = 0 Or SharedState.KenkokuSetugo1(listNo2 + 1, 29) = 0) And Val(SharedState.SetugoSiyo1(XLi, listNo1 + 2)) = 3 Then
                                SharedState.SetugoSiyo1(XLi, listNo1 + 2) = 3
                            ElseIf (SharedState.KenkokuSetugo1(listNo2 + 1, 28) = 3 Or SharedState.KenkokuSetugo1(listNo2 + 1, 29) = 3) And (Val(SharedState.SetugoSiyo1(XLi, listNo1 + 2)) >= 3 Or Val(SharedState.SetugoSiyo1(XLi, listNo1 + 2)) = 0) Then
                                SharedState.SetugoSiyo1(XLi, listNo1 + 2) = 3
                            Else
                                ' Any combination not caught above, such as flags 4 and 4 on an
                                ' empty cell, falls to 4.
                                SharedState.SetugoSiyo1(XLi, listNo1 + 2) = 4
                            End If

                        End If
                    End If
                    ' Same merge into the second tables, except that there is no column 23 branch
                    ' and the non-TasetuTiku-2 case reads column 10 rather than column 11.
                    If SharedState.SetugoKekka2(0, listNo1 + 2) = SharedState.KenkokuSetugo2(listNo2 + 1, 1) And setugolist2 = Messages.isr Then
                        If SharedState.TasetuTiku = 2 Then
                            If Val(SharedState.SetugoKekka2(XLi, listNo1 + 2)) = 0 Or Val(SharedState.SetugoKekka2(XLi, listNo1 + 2)) < Val(SharedState.KenkokuSetugo2(listNo2 + 1, 22)) Then             'RegNAL
                                If SharedState.KenkokuSetugo2(listNo2 + 1, 22) < 0 Then              'RegEAL
                                    SharedState.SetugoKekka2(XLi, listNo1 + 2) = Fix(SharedState.KenkokuSetugo2(listNo2 + 1, 22) * 100 - 0.5) / 100
                                Else                             'RegEAL
                                    SharedState.SetugoKekka2(XLi, listNo1 + 2) = Fix(SharedState.KenkokuSetugo2(listNo2 + 1, 22) * 100 + 0.5) / 100
                                End If
                                SharedState.Table3Result2(XLi, listNo1 + 2) = SharedState.KenkokuSetugo2(listNo2 + 1, 13)                   'RegTASE
                            End If
                        Else    '地震時せん断
                            If Val(SharedState.SetugoKekka2(XLi, listNo1 + 2)) = 0 Or Val(SharedState.SetugoKekka2(XLi, listNo1 + 2)) < Val(SharedState.KenkokuSetugo2(listNo2 + 1, 10)) Then             'RegNAL
                                If SharedState.KenkokuSetugo2(listNo2 + 1, 10) < 0 Then              'RegEAL
                                    SharedState.SetugoKekka2(XLi, listNo1 + 2) = Fix(SharedState.KenkokuSetugo2(listNo2 + 1, 10) * 100 - 0.5) / 100
                                Else                             'RegEAL
                                    SharedState.SetugoKekka2(XLi, listNo1 + 2) = Fix(SharedState.KenkokuSetugo2(listNo2 + 1, 10) * 100 + 0.5) / 100
                                End If
                                SharedState.Table3Result2(XLi, listNo1 + 2) = SharedState.KenkokuSetugo2(listNo2 + 1, 13)                   'RegTASE
                            End If
                        End If
                        ' Same code-selection chain as for SetugoSiyo1, driven by flags 28 and 29
                        ' of KenkokuSetugo2.
                        If SharedState.SetugoSiyo2(XLi, listNo1 + 2) <> Messages.hnq Then
                            If SharedState.KenkokuSetugo2(listNo2 + 1, 28) = 0 And SharedState.KenkokuSetugo2(listNo2 + 1, 29) = 0 And Val(SharedState.SetugoSiyo2(XLi, listNo1 + 2)) = 5 Then
                                SharedState.SetugoSiyo2(XLi, listNo1 + 2) = 5
                            ElseIf Val(SharedState.SetugoSiyo2(XLi, listNo1 + 2)) = 1 Then
                                SharedState.SetugoSiyo2(XLi, listNo1 + 2) = 1
                            ElseIf SharedState.KenkokuSetugo2(listNo2 + 1, 28) = 1 Or SharedState.KenkokuSetugo2(listNo2 + 1, 29) = 1 Then
                                SharedState.SetugoSiyo2(XLi, listNo1 + 2) = 1
                            ElseIf (SharedState.KenkokuSetugo2(listNo2 + 1, 28) > 2 Or SharedState.KenkokuSetugo2(listNo2 + 1, 29) > 2) And Val(SharedState.SetugoSiyo2(XLi, listNo1 + 2)) = 2 Then
                                SharedState.SetugoSiyo2(XLi, listNo1 + 2) = 2
                            ElseIf (SharedState.KenkokuSetugo2(listNo2 + 1, 28) = 0 Or SharedState.KenkokuSetugo2(listNo2 + 1, 29) = 0) And Val(SharedState.SetugoSiyo2(XLi, listNo1 + 2)) = 2 Then
                                SharedState.SetugoSiyo2(XLi, listNo1 + 2) = 2
                            ElseIf (SharedState.KenkokuSetugo2(listNo2 + 1, 28) = 2 Or SharedState.KenkokuSetugo2(listNo2 + 1, 29) = 2) And (Val(SharedState.SetugoSiyo2(XLi, listNo1 + 2)) >= 2 Or Val(SharedState.SetugoSiyo2(XLi, listNo1 + 2)) = 0) Then
                                SharedState.SetugoSiyo2(XLi, listNo1 + 2) = 2
                            ElseIf (SharedState.KenkokuSetugo2(listNo2 + 1, 28) > 3 Or SharedState.KenkokuSetugo2(listNo2 + 1, 29) > 3) And Val(SharedState.SetugoSiyo2(XLi, listNo1 + 2)) = 3 Then
                                SharedState.SetugoSiyo2(XLi, listNo1 + 2) = 3
                            ElseIf (SharedState.KenkokuSetugo2(listNo2 + 1, 28) = 0 Or SharedState.KenkokuSetugo2(listNo2 + 1, 29) = 0) And Val(SharedState.SetugoSiyo2(XLi, listNo1 + 2)) = 3 Then
                                SharedState.SetugoSiyo2(XLi, listNo1 + 2) = 3
                            ElseIf (SharedState.KenkokuSetugo2(listNo2 + 1, 28) = 3 Or SharedState.KenkokuSetugo2(listNo2 + 1, 29) = 3) And (Val(SharedState.SetugoSiyo2(XLi, listNo1 + 2)) >= 3 Or Val(SharedState.SetugoSiyo2(XLi, listNo1 + 2)) = 0) Then
                                SharedState.SetugoSiyo2(XLi, listNo1 + 2) = 3
                            Else
                                SharedState.SetugoSiyo2(XLi, listNo1 + 2) = 4
                            End If
                        End If
                    End If
                Next listNo2
            Next listNo1

            ' Reset before the search, so the Do loop ends unless a next grid line is found.
            HFlg = 0
            If SharedState.XTori < SharedState.XSinCount Then
                For j = 1 To SharedState.XSinCount - SharedState.XTori
                    For i = 1 To SharedState.SinCount
                        '地震
                        If SharedState.SinData(i, 0) = 1 And SharedState.SinData(i, 7) = 2 And SharedState.XTori + j = SharedState.SinData(i, 9) Then
                            SharedState.XTori = SharedState.SinData(i, 9)
                            ' Advances the progress bar once per grid line processed after the
                            ' first.
                            maincad.ProgressBar進捗.Value = maincad.ProgressBar進捗.Value + 20 / SharedState.XSinCount
                            HFlg = 1
                            Exit For
                        End If
                    Next i
                    If HFlg = 1 Then Exit For
                Next j
            End If
        Loop While HFlg = 1

        Dim rowNo As Integer, colNo As Integer
        For rowNo = 0 To 52
            For colNo = 0 To 52
                ' After all lines are merged, a cell in table 1 whose nonzero value is smaller
                ' than a nonzero table 2 value with a different label gets Messages.imu followed
                ' by table 2's label.
                If Val(SharedState.SetugoKekka1(rowNo, colNo)) <> 0 And Val(SharedState.SetugoKekka2(rowNo, colNo)) <> 0 And Val(SharedState.SetugoKekka1(rowNo, colNo)) < Val(SharedState.SetugoKekka2(rowNo, colNo)) AndAlso SharedState.Table3Result1(rowNo, colNo) <> SharedState.Table3Result2(rowNo, colNo) Then
                    SharedState.Table3Result1(rowNo, colNo) = Messages.imu & SharedState.Table3Result2(rowNo, colNo)
                End If
            Next colNo
        Next rowNo

        ' Only without any NanameSinCount entries are the marked table 1 values blanked; row and
        ' column 0 are skipped.
        If SharedState.NanameSinCount = 0 Then
            For rowNo = 1 To 52
                For colNo = 1 To 52
                    ' Compares only the first character of the label with Messages.imu.
                    If Strings.Left(SharedState.Table3Result1(rowNo, colNo), 1) = Messages.imu Then
                        SharedState.SetugoKekka1(rowNo, colNo) = ""
                    End If
                Next colNo
            Next rowNo
        End If
        ' The table count is capped at 50 with an information message; otherwise it equals the
        ' list's item count.
        If ListBox1.Items.Count > 50 Then
            SharedState.HyoList1Count = 50
            MessageBox.Show(Messages.lwu, Messages.lwv, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            SharedState.HyoList1Count = ListBox1.Items.Count
        End If
        If ListBox2.Items.Count > 50 Then
            SharedState.HyoList2Count = 50
            MessageBox.Show(Messages.lww, Messages.lwv, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            SharedState.HyoList2Count = ListBox2.Items.Count
        End If
    End Sub
End Class
End Namespace
