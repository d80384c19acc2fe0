' Builds joint rows for one Y grid line by matching drawn lines against coordinates taken from
' ListBox1. When AxisDisplay is 1, each SinData row of type 2 on axis YTori is checked against up
' to the first 50 ListBox1 items, each decoded into an X coordinate. Each CadData line of type 4,
' 41 or 6 with an endpoint on that grid line at that coordinate writes into row k + 1 of
' KenkokuSetugo1 (CadData column 8 equal to 1) or KenkokuSetugo2 (equal to 2). Every match uses
' inclusive ±SakuzuGosa windows, later matches overwrite earlier ones in the same row, and
' KenkokuSetugoCount is set from SetugoTenX last.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class SetugoKekka
    Inherits Form

    ''' <summary>
    ''' Reads SinData, CadData, ListBox1 and the setting fields, and writes only the two
    ''' KenkokuSetugo tables, SumSyahen and KenkokuSetugoCount; nothing is returned.
    ''' </summary>
    Private Sub BuildYGridJointTable()


        ' i indexes CadData lines, j and x index SinData rows, and k indexes ListBox1 items.
        Dim i, j, k, x As Integer
        ' j starts at 1, so SinData row 0 is never scanned; the same row range is searched again
        ' by x below.
        For j = 1 To SinCount Step 1
            ' VB And does not short-circuit, so all three tests run for each row. AxisDisplay does
            ' not change with j, so when it is not 1 no row qualifies and only the final count
            ' assignment has any effect. SinData(j, 2) of the chosen row is the grid line's Y used
            ' by every match below.
            If AxisDisplay = 1 And SinData(j, 0) = 2 And SinData(j, 9) = YTori Then
                ' k is the zero-based list index and results go to row k + 1, so item 0 fills row
                ' 1.
                For k = 0 To ListBox1.Items.Count - 1 Step 1
                    ' Index 50 jumps past all three loops, so at most items 0 to 49 are filled,
                    ' and any later qualifying j rows are not visited either.
                    If k = 50 Then
                        GoTo lbl_SetugoGaisou1
                    End If
                    ' Every CadData line is tested against every item with no exit after a match,
                    ' so a later matching line overwrites the columns an earlier one wrote.
                    For i = 1 To LineCount Step 1
                        ' Only types 4, 41 and 6 are examined; column 8 then picks the target
                        ' table, and lines whose column 8 is neither 1 nor 2 are ignored.
                        If CadData(i, 0) = 4 Or CadData(i, 0) = 41 Or CadData(i, 0) = 6 Then
                            ' The column 8 = 2 branch below repeats this whole structure against
                            ' KenkokuSetugo2 and 構造横階高(2).
                            If CadData(i, 8) = 1 Then
                                ' Start-point case for a type-4 line lying along the grid line:
                                ' both Y values (columns 2 and 4) must be within SakuzuGosa of
                                ' SinData(j, 2), and the start X (column 1) must be within
                                ' SakuzuGosa of the decoded item. Decoding is (Val(item) - 500000)
                                ' / 10, so item "512000" gives 1200, and with SakuzuGosa 1 the
                                ' window is 1199 to 1201 inclusive. This case is tested first, so
                                ' a line whose start and end both match is handled here, not by
                                ' the end-point case.
                                If CadData(i, 0) = 4 And CadData(i, 2) >= SinData(j, 2) - SakuzuGosa And CadData(i, 2) <= SinData(j, 2) + SakuzuGosa And CadData(i, 4) >= SinData(j, 2) - SakuzuGosa And CadData(i, 4) <= SinData(j, 2) + SakuzuGosa And CadData(i, 1) >= (Val(ListBox1.Items.Item(k).ToString()) - 500000.0R) / 10.0R - SakuzuGosa And CadData(i, 1) <= (Val(ListBox1.Items.Item(k).ToString()) - 500000.0R) / 10.0R + SakuzuGosa Then
                                    ' Looks for a type-1 SinData row at the same coordinate; there
                                    ' is no exit, so the last such row wins, and if none matches,
                                    ' columns 0 and 20 keep their previous values.
                                    For x = 1 To SinCount
                                        If SinData(x, 0) = 1 And SinData(x, 1) >= (Val(ListBox1.Items.Item(k).ToString()) - 500000.0R) / 10.0R - SakuzuGosa And SinData(x, 1) <= (Val(ListBox1.Items.Item(k).ToString()) - 500000.0R) / 10.0R + SakuzuGosa Then
                                            KenkokuSetugo1(k + 1, 0) = SinData(x, 9)
                                            KenkokuSetugo1(k + 1, 20) = SinData(x, 18)
                                        End If
                                    Next
                                    ' Column 1 always records the decoded coordinate, even when
                                    ' the length check below skips the member columns.
                                    KenkokuSetugo1(k + 1, 1) = (Val(ListBox1.Items.Item(k).ToString()) - 500000.0R) / 10.0R
                                    ' Line length from columns 1 to 4, truncated toward zero by
                                    ' Fix: a line from (0, 0) to (600, 800) gives 1000, and a
                                    ' length of 898.7 gives 898.
                                    SumSyahen = Fix(Math.Sqrt(((CadData(i, 3) - CadData(i, 1)) ^ 2) + ((CadData(i, 4) - CadData(i, 2)) ^ 2)))
                                    ' The minimum length is 899 when Miman900Chk is False and 599
                                    ' when it is True. A shorter line skips columns 2, 3, 28 and
                                    ' 30 if DFRenkabe is False or column 33 evaluates to 5, so it
                                    ' is kept only when DFRenkabe is True and column 33 is not 5.
                                    ' For example, with Miman900Chk False, a 700-long line with
                                    ' DFRenkabe True and column 33 equal to 3 is still recorded.
                                    If Miman900Chk = False Then
                                        If SumSyahen < 899 Then
                                            If Not DFRenkabe Then
                                                GoTo lbl_kLoopFar
                                            End If
                                            If Val(CadData(i, 33)) = 5 Then
                                                GoTo lbl_kLoopFar
                                            End If
                                        End If
                                    Else
                                        If SumSyahen < 599 Then
                                            If Not DFRenkabe Then
                                                GoTo lbl_kLoopFar
                                            End If
                                            If Val(CadData(i, 33)) = 5 Then
                                                GoTo lbl_kLoopFar
                                            End If
                                        End If
                                    End If
                                    ' Columns 2 and 3 are written only when CadData column 20 is
                                    ' 0; otherwise they keep whatever an earlier line or pass
                                    ' left. Column 3 is column 13 offset by 30, so 5 stores 35.
                                    If CadData(i, 20) = 0 Then
                                        KenkokuSetugo1(k + 1, 2) = CadData(i, 65)
                                        KenkokuSetugo1(k + 1, 3) = 30 + CadData(i, 13)
                                    End If
                                    ' Column 28 is written whatever column 20 holds.
                                    KenkokuSetugo1(k + 1, 28) = CadData(i, 16)
                                    ' Val gives 0 for an empty column 39 or one with no leading
                                    ' number, and that falls back to 構造横階高(1); a value equal to
                                    ' 構造横階高(1) stores the same number, and any other value is
                                    ' copied. With 構造横階高(1) at 3000, a column 39 of 2800 stores
                                    ' 2800.
                                    If Val(CadData(i, 39)) = 0 Or Val(CadData(i, 39)) = 構造横階高(1) Then
                                        KenkokuSetugo1(k + 1, 30) = 構造横階高(1)
                                    Else
                                        KenkokuSetugo1(k + 1, 30) = CadData(i, 39)
                                    End If
' Skipped short lines land here, so column 15 is refreshed for each matched line whether or not
' the member columns were filled.
lbl_kLoopFar:
                                    KenkokuSetugo1(k + 1, 15) = Messages.isr()
                                ElseIf CadData(i, 0) = 4 And CadData(i, 2) >= SinData(j, 2) - SakuzuGosa And CadData(i, 2) <= SinData(j, 2) + SakuzuGosa And CadData(i, 4) >= SinData(j, 2) - SakuzuGosa And CadData(i, 4) <= SinData(j, 2) + SakuzuGosa And CadData(i, 3) >= (Val(ListBox1.Items.Item(k).ToString()) - 500000.0R) / 10.0R - SakuzuGosa And CadData(i, 3) <= (Val(ListBox1.Items.Item(k).ToString()) - 500000.0R) / 10.0R + SakuzuGosa Then
                                    For x = 1 To SinCount Step 1
                                        If SinData(x, 0) = 1 And SinData(x, 1) >= (Val(ListBox1.Items.Item(k).ToString()) - 500000.0R) / 10.0R - SakuzuGosa And SinData(x, 1) <= (Val(ListBox1.Items.Item(k).ToString()) - 500000.0R) / 10.0R + SakuzuGosa Then
                                            KenkokuSetugo1(k + 1, 0) = SinData(x, 9)
                                            KenkokuSetugo1(k + 1, 20) = SinData(x, 18)
                                        End If
                                    Next
                                    KenkokuSetugo1(k + 1, 1) = (Val(ListBox1.Items.Item(k).ToString()) - 500000.0R) / 10.0R
                                    SumSyahen = Fix(Math.Sqrt(((CadData(i, 3) - CadData(i, 1)) ^ 2) + ((CadData(i, 4) - CadData(i, 2)) ^ 2)))
                                    If Miman900Chk = False Then
                                        If SumSyahen < 899 Then
                                            If Not DFRenkabe Then
                                                GoTo lbl_kLoopNear
                                            End If
                                            If Val(CadData(i, 33)) = 5 Then
                                                GoTo lbl_kLoopNear
                                            End If
                                        End If
                                    Else
                                        If SumSyahen < 599 Then
                                            If Not DFRenkabe Then
                                                GoTo lbl_kLoopNear
                                            End If
                                            If Val(CadData(i, 33)) = 5 Then
                                                GoTo lbl_kLoopNear
                                            End If
                                        End If
                                    End If
                                    If CadData(i, 20) = 0 Then
                                        KenkokuSetugo1(k + 1, 4) = CadData(i, 65)
                                        KenkokuSetugo1(k + 1, 5) = 30 + CadData(i, 13)
                                    End If
                                    KenkokuSetugo1(k + 1, 29) = CadData(i, 16)
                                    If Val(CadData(i, 39)) = 0 Or Val(CadData(i, 39)) = 構造横階高(1) Then
                                        KenkokuSetugo1(k + 1, 31) = 構造横階高(1)
                                    Else
                                        KenkokuSetugo1(k + 1, 31) = CadData(i, 39)
                                    End If
lbl_kLoopNear:
                                    KenkokuSetugo1(k + 1, 15) = Messages.isr()
                                ElseIf (CadData(i, 0) = 4 Or CadData(i, 0) = 41) And ((CadData(i, 2) >= SinData(j, 2) - SakuzuGosa And CadData(i, 2) <= SinData(j, 2) + SakuzuGosa And CadData(i, 1) >= (Val(ListBox1.Items.Item(k).ToString()) - 500000.0R) / 10.0R - SakuzuGosa And CadData(i, 1) <= (Val(ListBox1.Items.Item(k).ToString()) - 500000.0R) / 10.0R + SakuzuGosa) Or (CadData(i, 4) >= SinData(j, 2) - SakuzuGosa And CadData(i, 4) <= SinData(j, 2) + SakuzuGosa And CadData(i, 3) >= (Val(ListBox1.Items.Item(k).ToString()) - 500000.0R) / 10.0R - SakuzuGosa And CadData(i, 3) <= (Val(ListBox1.Items.Item(k).ToString()) - 500000.0R) / 10.0R + SakuzuGosa)) Then
                                    For x = 1 To SinCount Step 1
                                        If SinData(x, 0) = 1 And SinData(x, 1) >= (Val(ListBox1.Items.Item(k).ToString()) - 500000.0R) / 10.0R - SakuzuGosa And SinData(x, 1) <= (Val(ListBox1.Items.Item(k).ToString()) - 500000.0R) / 10.0R + SakuzuGosa Then
                                            KenkokuSetugo1(k + 1, 0) = SinData(x, 9)
                                            KenkokuSetugo1(k + 1, 20) = SinData(x, 18)
                                        End If
                                    Next
                                    KenkokuSetugo1(k + 1, 1) = (Val(ListBox1.Items.Item(k).ToString()) - 500000.0R) / 10.0R
                                    KenkokuSetugo1(k + 1, 15) = Messages.isr()
                                ElseIf CadData(i, 0) = 6 And CadData(i, 2) >= SinData(j, 2) - SakuzuGosa And CadData(i, 2) <= SinData(j, 2) + SakuzuGosa And CadData(i, 1) >= (Val(ListBox1.Items.Item(k).ToString()) - 500000.0R) / 10.0R - SakuzuGosa And CadData(i, 1) <= (Val(ListBox1.Items.Item(k).ToString()) - 500000.0R) / 10.0R + SakuzuGosa Then
                                    For x = 1 To SinCount Step 1
                                        If SinData(x, 0) = 1 And SinData(x, 1) >= (Val(ListBox1.Items.Item(k).ToString()) - 500000.0R) / 10.0R - SakuzuGosa And SinData(x, 1) <= (Val(ListBox1.Items.Item(k).ToString()) - 500000.0R) / 10.0R + SakuzuGosa Then
                                            KenkokuSetugo1(k + 1, 0) = SinData(x, 9)
                                            KenkokuSetugo1(k + 1, 20) = SinData(x, 18)
                                        End If
                                    Next
                                    KenkokuSetugo1(k + 1, 1) = (Val(ListBox1.Items.Item(k).ToString()) - 500000.0R) / 10.0R
                                    KenkokuSetugo1(k + 1, 15) = Messages.isr()
                                End If
                            ElseIf CadData(i, 8) = 2 Then
                                ' Same four cases as the column 8 = 1 branch, written to
                                ' KenkokuSetugo2; the k2 labels keep each skip inside its own
                                ' case.
                                If CadData(i, 0) = 4 And CadData(i, 2) >= SinData(j, 2) - SakuzuGosa And CadData(i, 2) <= SinData(j, 2) + SakuzuGosa And CadData(i, 4) >= SinData(j, 2) - SakuzuGosa And CadData(i, 4) <= SinData(j, 2) + SakuzuGosa And CadData(i, 1) >= (Val(ListBox1.Items.Item(k).ToString()) - 500000.0R) / 10.0R - SakuzuGosa And CadData(i, 1) <= (Val(ListBox1.Items.Item(k).ToString()) - 500000.0R) / 10.0R + SakuzuGosa Then
                                    For x = 1 To SinCount
                                        If SinData(x, 0) = 1 And SinData(x, 1) >= (Val(ListBox1.Items.Item(k).ToString()) - 500000.0R) / 10.0R - SakuzuGosa And SinData(x, 1) <= (Val(ListBox1.Items.Item(k).ToString()) - 500000.0R) / 10.0R + SakuzuGosa Then
                                            KenkokuSetugo2(k + 1, 0) = SinData(x, 9)
                                            KenkokuSetugo2(k + 1, 20) = SinData(x, 18)
                                        End If
                                    Next
                                    KenkokuSetugo2(k + 1, 1) = (Val(ListBox1.Items.Item(k).ToString()) - 500000.0R) / 10.0R
                                    SumSyahen = Fix(Math.Sqrt(((CadData(i, 3) - CadData(i, 1)) ^ 2) + ((CadData(i, 4) - CadData(i, 2)) ^ 2)))
                                    If Miman900Chk = False Then
                                        If SumSyahen < 899 Then
                                            If Not DFRenkabe Then
                                                GoTo lbl_k2LoopFar
                                            End If
                                            If Val(CadData(i, 33)) = 5 Then
                                                GoTo lbl_k2LoopFar
                                            End If
                                        End If
                                    Else
                                        If SumSyahen < 599 Then
                                            If Not DFRenkabe Then
                                                GoTo lbl_k2LoopFar
                                            End If
                                            If Val(CadData(i, 33)) = 5 Then
                                                GoTo lbl_k2LoopFar
                                            End If
                                        End If
                                    End If
                                    If CadData(i, 20) = 0 Then
                                        KenkokuSetugo2(k + 1, 2) = CadData(i, 65)
                                        KenkokuSetugo2(k + 1, 3) = 30 + CadData(i, 13)
                                    End If
                                    KenkokuSetugo2(k + 1, 28) = CadData(i, 16)
                                    ' Floor-height fallback for table 2 uses 構造横階高(2) instead of
                                    ' 構造横階高(1).
                                    If Val(CadData(i, 39)) = 0 Or Val(CadData(i, 39)) = 構造横階高(2) Then
                                        KenkokuSetugo2(k + 1, 30) = 構造横階高(2)
                                    Else
                                        KenkokuSetugo2(k + 1, 30) = CadData(i, 39)
                                    End If
lbl_k2LoopFar:
                                    KenkokuSetugo2(k + 1, 15) = Messages.isr()
                                ElseIf CadData(i, 0) = 4 And CadData(i, 2) >= SinData(j, 2) - SakuzuGosa And CadData(i, 2) <= SinData(j, 2) + SakuzuGosa And CadData(i, 4) >= SinData(j, 2) - SakuzuGosa And CadData(i, 4) <= SinData(j, 2) + SakuzuGosa And CadData(i, 3) >= (Val(ListBox1.Items.Item(k).ToString()) - 500000.0R) / 10.0R - SakuzuGosa And CadData(i, 3) <= (Val(ListBox1.Items.Item(k).ToString()) - 500000.0R) / 10.0R + SakuzuGosa Then
                                    For x = 1 To SinCount Step 1
                                        If SinData(x, 0) = 1 And SinData(x, 1) >= (Val(ListBox1.Items.Item(k).ToString()) - 500000.0R) / 10.0R - SakuzuGosa And SinData(x, 1) <= (Val(ListBox1.Items.Item(k).ToString()) - 500000.0R) / 10.0R + SakuzuGosa Then
                                            KenkokuSetugo2(k + 1, 0) = SinData(x, 9)
                                            KenkokuSetugo2(k + 1, 20) = SinData(x, 18)
                                        End If
                                    Next
                                    KenkokuSetugo2(k + 1, 1) = (Val(ListBox1.Items.Item(k).ToString()) - 500000.0R) / 10.0R
                                    SumSyahen = Fix(Math.Sqrt(((CadData(i, 3) - CadData(i, 1)) ^ 2) + ((CadData(i, 4) - CadData(i, 2)) ^ 2)))
                                    If Miman900Chk = False Then
                                        If SumSyahen < 899 Then
                                            If Not DFRenkabe Then
                                                GoTo lbl_k2LoopNear
                                            End If
                                            If Val(CadData(i, 33)) = 5 Then
                                                GoTo lbl_k2LoopNear
                                            End If
                                        End If
                                    Else
                                        If SumSyahen < 599 Then
                                            If Not DFRenkabe Then
                                                GoTo lbl_k2LoopNear
                                            End If
                                            If Val(CadData(i, 33)) = 5 Then
                                                GoTo lbl_k2LoopNear
                                            End If
                                        End If
                                    End If
                                    If CadData(i, 20) = 0 Then
                                        KenkokuSetugo2(k + 1, 4) = CadData(i, 65)
                                        KenkokuSetugo2(k + 1, 5) = 30 + CadData(i, 13)
                                    End If
                                    KenkokuSetugo2(k + 1, 29) = CadData(i, 16)
                                    If Val(CadData(i, 39)) = 0 Or Val(CadData(i, 39)) = 構造横階高(2) Then
                                        KenkokuSetugo2(k + 1, 31) = 構造横階高(2)
                                    Else
                                        KenkokuSetugo2(k + 1, 31) = CadData(i, 39)
                                    End If
lbl_k2LoopNear:
                                    KenkokuSetugo2(k + 1, 15) = Messages.isr()
                                ElseIf (CadData(i, 0) = 4 Or CadData(i, 0) = 41) And ((CadData(i, 2) >= SinData(j, 2) - SakuzuGosa And CadData(i, 2) <= SinData(j, 2) + SakuzuGosa And CadData(i, 1) >= (Val(ListBox1.Items.Item(k).ToString()) - 500000.0R) / 10.0R - SakuzuGosa And CadData(i, 1) <= (Val(ListBox1.Items.Item(k).ToString()) - 500000.0R) / 10.0R + SakuzuGosa) Or (CadData(i, 4) >= SinData(j, 2) - SakuzuGosa And CadData(i, 4) <= SinData(j, 2) + SakuzuGosa And CadData(i, 3) >= (Val(ListBox1.Items.Item(k).ToString()) - 500000.0R) / 10.0R - SakuzuGosa And CadData(i, 3) <= (Val(ListBox1.Items.Item(k).ToString()) - 500000.0R) / 10.0R + SakuzuGosa)) Then
                                    For x = 1 To SinCount Step 1
                                        If SinData(x, 0) = 1 And SinData(x, 1) >= (Val(ListBox1.Items.Item(k).ToString()) - 500000.0R) / 10.0R - SakuzuGosa And SinData(x, 1) <= (Val(ListBox1.Items.Item(k).ToString()) - 500000.0R) / 10.0R + SakuzuGosa Then
                                            KenkokuSetugo2(k + 1, 0) = SinData(x, 9)
                                            KenkokuSetugo2(k + 1, 20) = SinData(x, 18)
                                        End If
                                    Next
                                    KenkokuSetugo2(k + 1, 1) = (Val(ListBox1.Items.Item(k).ToString()) - 500000.0R) / 10.0R
                                    KenkokuSetugo2(k + 1, 15) = Messages.isr()
                                ElseIf CadData(i, 0) = 6 And CadData(i, 2) >= SinData(j, 2) - SakuzuGosa And CadData(i, 2) <= SinData(j, 2) + SakuzuGosa And CadData(i, 1) >= (Val(ListBox1.Items.Item(k).ToString()) - 500000.0R) / 10.0R - SakuzuGosa And CadData(i, 1) <= (Val(ListBox1.Items.Item(k).ToString()) - 500000.0R) / 10.0R + SakuzuGosa Then
                                    For x = 1 To SinCount Step 1
                                        If SinData(x, 0) = 1 And SinData(x, 1) >= (Val(ListBox1.Items.Item(k).ToString()) - 500000.0R) / 10.0R - SakuzuGosa And SinData(x, 1) <= (Val(ListBox1.Items.Item(k).ToString()) - 500000.0R) / 10.0R + SakuzuGosa Then
                                            KenkokuSetugo2(k + 1, 0) = SinData(x, 9)
                                            KenkokuSetugo2(k + 1, 20) = SinData(x, 18)
                                        End If
                                    Next
                                    KenkokuSetugo2(k + 1, 1) = (Val(ListBox1.Items.Item(k).ToString()) - 500000.0R) / 10.0R
                                    KenkokuSetugo2(k + 1, 15) = Messages.isr()
                                End If
                            End If
                        End If
                    Next i
                Next k
            End If
        Next j
' Both normal completion and the jump at index 50 end here, so KenkokuSetugoCount is set from
' SetugoTenX either way, whatever number of rows was filled.
lbl_SetugoGaisou1:
        KenkokuSetugoCount = SetugoTenX
    End Sub
End Class
End Namespace
