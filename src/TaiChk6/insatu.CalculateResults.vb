' Builds the two result grids for the printout by repeating one pass for each qualifying SinData
' column 9 value, from the smallest upward. Each pass clears the KenkokuSetugo1 and KenkokuSetugo2
' work tables and refills them through WidthSantei, FillSetugoTable and CalculateAllMatches. It
' then finds the SetugoKekka1 row labelled with the current value and merges matching entries into
' that row of SetugoKekka1/2, Table3Result1/2 and SetugoSiyo1/2. Those grids are not cleared
' between passes, so each pass writes only its own row. A final step compares the two grids cell
' by cell and marks Table3Result1 where set 2 holds the larger value.
Imports StructuralCalc.SharedState
Imports StructuralCalc.Messages

Namespace TaiChk6
Partial Public Class insatu
    Inherits Form

    ''' <summary>
    ''' Takes no arguments and returns nothing; it reads and writes fields and arrays held outside
    ''' the method.
    ''' </summary>
    Private Sub CalculateResults()
        Dim Row1 As Integer
        Dim KijunRetu As Object

        Dim ItemSUB1 As Integer
        Dim ItemSUB2 As Integer

        Dim AItem1 As String = ""
        Dim AItem2 As String = ""

        '罫線表示なし
        AxisDisplay = 2
        ' XTori becomes the smallest column 9 value among SinData rows 1 to SinCount with column 0
        ' = 1 and column 7 = 2, and stays 0 if no row qualifies; e.g. qualifying values 3, 1, 2
        ' give 1.
        XTori = 0
        For ItemSUB1 = 1 To SinCount
            If SinData(ItemSUB1, 0) = 1 And SinData(ItemSUB1, 7) = 2 Then
                If XTori = 0 Then
                    XTori = SinData(ItemSUB1, 9)
                ElseIf XTori > SinData(ItemSUB1, 9) Then
                    XTori = SinData(ItemSUB1, 9)
                End If
            End If
        Next ItemSUB1

        ' Each pass handles one XTori value; the Continue Do near the end restarts the pass with
        ' the next larger value, and Exit Do ends it.
        Do
            ' Cleared before every pass so entries from the previous pass are not matched again;
            ' the three calls that follow must refill them before the merge reads them.
            For ItemSUB1 = 0 To 53
                For ItemSUB2 = 0 To 29
                    KenkokuSetugo1(ItemSUB1, ItemSUB2) = 0
                    KenkokuSetugo2(ItemSUB1, ItemSUB2) = 0
                Next ItemSUB2
            Next ItemSUB1
            WidthSantei()
            Call FillSetugoTable()
            CalculateAllMatches()

            ' At most 50 rows are scanned, and result rows start at index 2.
            If ListBox1.Items.Count > 50 Then
                KijunRetu = 50
            Else
                KijunRetu = ListBox1.Items.Count
            End If

            ' Row1 is the first row whose column 1 label, with its first character dropped, reads
            ' as XTori; e.g. a label whose text after the first character is 3 matches XTori 3.
            ' Row1 stays 0 when none matches.
            Row1 = 0
            For ItemSUB1 = 0 To KijunRetu - 1
                If XTori = Val(Mid(SetugoKekka1(ItemSUB1 + 2, 1), 2)) Then
                    Row1 = ItemSUB1 + 2
                    Exit For
                End If
            Next ItemSUB1

            If ListBox2.Items.Count > 50 Then
                KijunRetu = 50
            Else
                KijunRetu = ListBox2.Items.Count
            End If
            ' Without a matching row the count drops to 0, so the merge loops do nothing in this
            ' pass.
            If Row1 = 0 Then KijunRetu = 0

            ' ItemSUB1 walks result columns (index ItemSUB1 + 2, header in row 0) and ItemSUB2
            ' walks work-table entries (index ItemSUB2 + 1), both bounded by the capped ListBox2
            ' count.
            For ItemSUB1 = 0 To KijunRetu - 1
                For ItemSUB2 = 0 To KijunRetu - 1

                    ' AItem1 holds the entry's column 15 text only when it does not read as a
                    ' nonzero number; the entry is merged only if AItem1 equals isr() and its
                    ' column 1 equals the column header.
                    AItem1 = ""
                    If Val(KenkokuSetugo1(ItemSUB2 + 1, 15)) = 0 Then
                        AItem1 = KenkokuSetugo1(ItemSUB2 + 1, 15)
                    End If

                    AItem2 = ""
                    If Val(KenkokuSetugo2(ItemSUB2 + 1, 15)) = 0 Then
                        AItem2 = KenkokuSetugo2(ItemSUB2 + 1, 15)
                    End If

                    If SetugoKekka1(0, ItemSUB1 + 2) = KenkokuSetugo1(ItemSUB2 + 1, 1) And AItem1 = isr() Then

                        ' When column 23 reads as zero the value comes from column 22 (TasetuTiku
                        ' = 2) or column 11 and is rounded, with its label from column 13;
                        ' otherwise column 23 is copied unrounded with its label from column 26.
                        If Val(KenkokuSetugo1(ItemSUB2 + 1, 23)) = 0 Then

                            If TasetuTiku = 2 Then
                                ' A cell that reads as 0 counts as empty, so the largest matching
                                ' value wins and its label goes with it.
                                If Val(SetugoKekka1(Row1, ItemSUB1 + 2)) = 0 Or Val(SetugoKekka1(Row1, ItemSUB1 + 2)) < Val(KenkokuSetugo1(ItemSUB2 + 1, 22)) Then

                                    ' Rounds to two decimals, halves away from zero: 1.236 gives
                                    ' Fix(124.1)/100 = 1.24, and -1.236 gives Fix(-124.1)/100 =
                                    ' -1.24.
                                    If KenkokuSetugo1(ItemSUB2 + 1, 22) < 0 Then
                                        SetugoKekka1(Row1, ItemSUB1 + 2) = Fix(KenkokuSetugo1(ItemSUB2 + 1, 22) * 100 - 0.5) / 100
                                    Else
                                        SetugoKekka1(Row1, ItemSUB1 + 2) = Fix(KenkokuSetugo1(ItemSUB2 + 1, 22) * 100 + 0.5) / 100
                                    End If
                                    Table3Result1(Row1, ItemSUB1 + 2) = KenkokuSetugo1(ItemSUB2 + 1, 13)
                                End If
                            Else
                                If Val(SetugoKekka1(Row1, ItemSUB1 + 2)) = 0 Or Val(SetugoKekka1(Row1, ItemSUB1 + 2)) < Val(KenkokuSetugo1(ItemSUB2 + 1, 11)) Then

                                    If KenkokuSetugo1(ItemSUB2 + 1, 11) < 0 Then
                                        SetugoKekka1(Row1, ItemSUB1 + 2) = Fix(KenkokuSetugo1(ItemSUB2 + 1, 11) * 100 - 0.5) / 100
                                    Else
                                        SetugoKekka1(Row1, ItemSUB1 + 2) = Fix(KenkokuSetugo1(ItemSUB2 + 1, 11) * 100 + 0.5) / 100
                                    End If
                                    Table3Result1(Row1, ItemSUB1 + 2) = KenkokuSetugo1(ItemSUB2 + 1, 13)
                                End If

                            End If

                        Else
                            If Val(SetugoKekka1(Row1, ItemSUB1 + 2)) = 0 Or Val(SetugoKekka1(Row1, ItemSUB1 + 2)) < Val(KenkokuSetugo1(ItemSUB2 + 1, 23)) Then
                                SetugoKekka1(Row1, ItemSUB1 + 2) = KenkokuSetugo1(ItemSUB2 + 1, 23)
                                Table3Result1(Row1, ItemSUB1 + 2) = KenkokuSetugo1(ItemSUB2 + 1, 26)
                            End If
                        End If

                        ' Cells equal to hnq() are left alone. Otherwise the first matching branch
                        ' wins, judged from the entry's columns 28 and 29 and the current code; a
                        ' code of 1 is kept once set, and either column equal to 1 forces 1. E.g.
                        ' current 0 with 2 and 0 reaches the branch giving 2; current 5 with 4 and
                        ' 0 matches no branch and gives 4.
                        If SetugoSiyo1(Row1, ItemSUB1 + 2) <> hnq() Then
                            If KenkokuSetugo1(ItemSUB2 + 1, 28) = 0 And KenkokuSetugo1(ItemSUB2 + 1, 29) = 0 And Val(SetugoSiyo1(Row1, ItemSUB1 + 2)) = 5 Then
                                SetugoSiyo1(Row1, ItemSUB1 + 2) = 5
                            ElseIf Val(SetugoSiyo1(Row1, ItemSUB1 + 2)) = 1 Then
                                SetugoSiyo1(Row1, ItemSUB1 + 2) = 1
                            ElseIf KenkokuSetugo1(ItemSUB2 + 1, 28) = 1 Or KenkokuSetugo1(ItemSUB2 + 1, 29) = 1 Then
                                SetugoSiyo1(Row1, ItemSUB1 + 2) = 1
                            ElseIf (KenkokuSetugo1(ItemSUB2 + 1, 28) > 2 Or KenkokuSetugo1(ItemSUB2 + 1, 29) > 2) And Val(SetugoSiyo1(Row1, ItemSUB1 + 2)) = 2 Then
                                SetugoSiyo1(Row1, ItemSUB1 + 2) = 2
                            ElseIf (KenkokuSetugo1(ItemSUB2 + 1, 28) = 0 Or KenkokuSetugo1(ItemSUB2 + 1, 29) = 0) And Val(SetugoSiyo1(Row1, ItemSUB1 + 2)) = 2 Then
                                SetugoSiyo1(Row1, ItemSUB1 + 2) = 2
                            ElseIf (KenkokuSetugo1(ItemSUB2 + 1, 28) = 2 Or KenkokuSetugo1(ItemSUB2 + 1, 29) = 2) And (Val(SetugoSiyo1(Row1, ItemSUB1 + 2)) >= 2 Or Val(SetugoSiyo1(Row1, ItemSUB1 + 2)) = 0) Then
                                SetugoSiyo1(Row1, ItemSUB1 + 2) = 2
                            ElseIf (KenkokuSetugo1(ItemSUB2 + 1, 28) > 3 Or KenkokuSetugo1(ItemSUB2 + 1, 29) > 3) And Val(SetugoSiyo1(Row1, ItemSUB1 + 2)) = 3 Then
                                SetugoSiyo1(Row1, ItemSUB1 + 2) = 3
                            ElseIf (KenkokuSetugo1(ItemSUB2 + 1, 28) = 0 Or KenkokuSetugo1(ItemSUB2 + 1, 29) = 0) And Val(SetugoSiyo1(Row1, ItemSUB1 + 2)) = 3 Then
                                SetugoSiyo1(Row1, ItemSUB1 + 2) = 3
                            ElseIf (KenkokuSetugo1(ItemSUB2 + 1, 28) = 3 Or KenkokuSetugo1(ItemSUB2 + 1, 29) = 3) And (Val(SetugoSiyo1(Row1, ItemSUB1 + 2)) >= 3 Or Val(SetugoSiyo1(Row1, ItemSUB1 + 2)) = 0) Then
                                SetugoSiyo1(Row1, ItemSUB1 + 2) = 3
                            Else
                                SetugoSiyo1(Row1, ItemSUB1 + 2) = 4
                            End If
                        End If
                    End If

                    ' Set 2 follows set 1's rules except it has no column 23 path and, when
                    ' TasetuTiku is not 2, reads column 10 rather than 11.
                    If SetugoKekka2(0, ItemSUB1 + 2) = KenkokuSetugo2(ItemSUB2 + 1, 1) And AItem2 = isr() Then

                        If TasetuTiku = 2 Then
                            If Val(SetugoKekka2(Row1, ItemSUB1 + 2)) = 0 Or Val(SetugoKekka2(Row1, ItemSUB1 + 2)) < Val(KenkokuSetugo2(ItemSUB2 + 1, 22)) Then

                                If KenkokuSetugo2(ItemSUB2 + 1, 22) < 0 Then
                                    SetugoKekka2(Row1, ItemSUB1 + 2) = Fix(KenkokuSetugo2(ItemSUB2 + 1, 22) * 100 - 0.5) / 100
                                Else
                                    SetugoKekka2(Row1, ItemSUB1 + 2) = Fix(KenkokuSetugo2(ItemSUB2 + 1, 22) * 100 + 0.5) / 100
                                End If
                                Table3Result2(Row1, ItemSUB1 + 2) = KenkokuSetugo2(ItemSUB2 + 1, 13)
                            End If
                        Else
                            If Val(SetugoKekka2(Row1, ItemSUB1 + 2)) = 0 Or Val(SetugoKekka2(Row1, ItemSUB1 + 2)) < Val(KenkokuSetugo2(ItemSUB2 + 1, 10)) Then

                                If KenkokuSetugo2(ItemSUB2 + 1, 10) < 0 Then
                                    SetugoKekka2(Row1, ItemSUB1 + 2) = Fix(KenkokuSetugo2(ItemSUB2 + 1, 10) * 100 - 0.5) / 100
                                Else
                                    SetugoKekka2(Row1, ItemSUB1 + 2) = Fix(KenkokuSetugo2(ItemSUB2 + 1, 10) * 100 + 0.5) / 100
                                End If
                                Table3Result2(Row1, ItemSUB1 + 2) = KenkokuSetugo2(ItemSUB2 + 1, 13)
                            End If
                        End If

                        ' Same code cascade as for SetugoSiyo1, driven by this set's columns 28
                        ' and 29.
                        If SetugoSiyo2(Row1, ItemSUB1 + 2) <> hnq() Then
                            If KenkokuSetugo2(ItemSUB2 + 1, 28) = 0 And KenkokuSetugo2(ItemSUB2 + 1, 29) = 0 And Val(SetugoSiyo2(Row1, ItemSUB1 + 2)) = 5 Then
                                SetugoSiyo2(Row1, ItemSUB1 + 2) = 5
                            ElseIf Val(SetugoSiyo2(Row1, ItemSUB1 + 2)) = 1 Then
                                SetugoSiyo2(Row1, ItemSUB1 + 2) = 1
                            ElseIf KenkokuSetugo2(ItemSUB2 + 1, 28) = 1 Or KenkokuSetugo2(ItemSUB2 + 1, 29) = 1 Then
                                SetugoSiyo2(Row1, ItemSUB1 + 2) = 1
                            ElseIf (KenkokuSetugo2(ItemSUB2 + 1, 28) > 2 Or KenkokuSetugo2(ItemSUB2 + 1, 29) > 2) And Val(SetugoSiyo2(Row1, ItemSUB1 + 2)) = 2 Then
                                SetugoSiyo2(Row1, ItemSUB1 + 2) = 2
                            ElseIf (KenkokuSetugo2(ItemSUB2 + 1, 28) = 0 Or KenkokuSetugo2(ItemSUB2 + 1, 29) = 0) And Val(SetugoSiyo2(Row1, ItemSUB1 + 2)) = 2 Then
                                SetugoSiyo2(Row1, ItemSUB1 + 2) = 2
                            ElseIf (KenkokuSetugo2(ItemSUB2 + 1, 28) = 2 Or KenkokuSetugo2(ItemSUB2 + 1, 29) = 2) And (Val(SetugoSiyo2(Row1, ItemSUB1 + 2)) >= 2 Or Val(SetugoSiyo2(Row1, ItemSUB1 + 2)) = 0) Then
                                SetugoSiyo2(Row1, ItemSUB1 + 2) = 2
                            ElseIf (KenkokuSetugo2(ItemSUB2 + 1, 28) > 3 Or KenkokuSetugo2(ItemSUB2 + 1, 29) > 3) And Val(SetugoSiyo2(Row1, ItemSUB1 + 2)) = 3 Then
                                SetugoSiyo2(Row1, ItemSUB1 + 2) = 3
                            ElseIf (KenkokuSetugo2(ItemSUB2 + 1, 28) = 0 Or KenkokuSetugo2(ItemSUB2 + 1, 29) = 0) And Val(SetugoSiyo2(Row1, ItemSUB1 + 2)) = 3 Then
                                SetugoSiyo2(Row1, ItemSUB1 + 2) = 3
                            ElseIf (KenkokuSetugo2(ItemSUB2 + 1, 28) = 3 Or KenkokuSetugo2(ItemSUB2 + 1, 29) = 3) And (Val(SetugoSiyo2(Row1, ItemSUB1 + 2)) >= 3 Or Val(SetugoSiyo2(Row1, ItemSUB1 + 2)) = 0) Then
                                SetugoSiyo2(Row1, ItemSUB1 + 2) = 3
                            Else
                                SetugoSiyo2(Row1, ItemSUB1 + 2) = 4
                            End If
                        End If
                    End If

                Next ItemSUB2
            Next ItemSUB1

            ' Searches upward from XTori + 1 to XSinCount for the next qualifying column 9 value;
            ' the first hit becomes XTori and Continue Do leaves both For loops and restarts the
            ' pass. E.g. XTori 1, XSinCount 4 and qualifying values 1 and 3: offset 1 finds
            ' nothing, offset 2 finds 3.
            If XTori < XSinCount Then
                For ItemSUB2 = 1 To XSinCount - XTori
                    For ItemSUB1 = 1 To SinCount
                        If SinData(ItemSUB1, 0) = 1 And SinData(ItemSUB1, 7) = 2 And XTori + ItemSUB2 = SinData(ItemSUB1, 9) Then
                            XTori = SinData(ItemSUB1, 9)
                            Continue Do
                        End If
                    Next ItemSUB1
                Next ItemSUB2
            End If
            ' Reached when XTori is already at least XSinCount or no larger qualifying value
            ' exists.
            Exit Do
        Loop

        '判定決定
        For ItemSUB1 = 0 To 52
            ' Covers rows and columns 0 to 52. Where both grids hold nonzero values, set 1 is
            ' smaller and the labels differ, Table3Result1 becomes imu() followed by set 2's
            ' label; e.g. 1.2 against 1.5 with labels A and B gives imu() & B.
            For ItemSUB2 = 0 To 52
                If Val(SetugoKekka1(ItemSUB1, ItemSUB2)) <> 0 And Val(SetugoKekka2(ItemSUB1, ItemSUB2)) <> 0 Then
                    If Val(SetugoKekka1(ItemSUB1, ItemSUB2)) < Val(SetugoKekka2(ItemSUB1, ItemSUB2)) Then
                        If Table3Result1(ItemSUB1, ItemSUB2) <> Table3Result2(ItemSUB1, ItemSUB2) Then
                            Table3Result1(ItemSUB1, ItemSUB2) = imu() & Table3Result2(ItemSUB1, ItemSUB2)
                        End If
                    End If
                End If
            Next ItemSUB2
        Next ItemSUB1

        ' Only when NanameSinCount is 0, the set 1 value is blanked in cells 1 to 52 whose label's
        ' first character equals imu(), so those cells keep the combined label without a value.
        If NanameSinCount = 0 Then
            For ItemSUB1 = 1 To 52
                For ItemSUB2 = 1 To 52
                    If Strings.Left(Table3Result1(ItemSUB1, ItemSUB2), 1) = imu() Then
                        SetugoKekka1(ItemSUB1, ItemSUB2) = ""
                    End If
                Next ItemSUB2
            Next ItemSUB1
        End If

    End Sub

End Class
End Namespace
