' Fills rows 1 to 50 of SharedState.KenkokuSetugo1 and KenkokuSetugo2 by matching the positions
' listed in ListBox2 against the CAD lines in CadData and the rows of SinData. Matching runs only
' when AxisDisplay is 2, and only for SinData rows of type 1 whose column 9 equals XTori. Each
' list entry is decoded into a coordinate, and every CAD line of type 4, 41 or 6 that lies on that
' SinData row's column-1 value and touches the coordinate is matched; column 8 of the line picks
' table 1 or table 2. A match writes a SinData column 9 value, the position and a Messages.isr()
' marker into the entry's row. Type-4 lines whose start or end point hit also copy top, processing
' and height values, unless the line counts as short. All data is read from and written to
' SharedState, and KenkokuSetugoCount is set at the end to the same 50-capped count.
Imports System.Math
Imports System.Runtime.InteropServices
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits Form

    ''' <summary>
    ''' Rows are written at koun1 + 1, so list entry 0 fills row 1 and only rows 1 to 50 are
    ''' touched. Nothing here clears a row first, so a row whose entry matches no line keeps
    ''' whatever it held before.
    ''' </summary>
    Private Sub FillSetugoTable()
        '構梁牽引設定
        Dim ListMax As Object
        ' Caps the number of processed entries at 50. With 73 items only the first 50 are used;
        ' with 0 items the entry loop does not run at all.
        If ListBox2.Items.Count > 50 Then
            ListMax = 50
        Else
            ListMax = ListBox2.Items.Count
        End If
        ' Every SinData row is tested. If several pass the filter, later passes overwrite values
        ' written by earlier ones.
        For kiz As Integer = 1 To SharedState.SinCount
            ' AxisDisplay is tested inside the loop, so when it is not 2 no row is written, but
            ' the count at the end is still set. SinData(kiz, 1) is the coordinate that line
            ' columns 1 and 3 are compared against.
            If SharedState.AxisDisplay = 2 And SharedState.SinData(kiz, 0) = 1 And SharedState.SinData(kiz, 9) = SharedState.XTori Then
                ' Each pass handles one list entry and its table row koun1 + 1.
                For koun1 As Integer = 0 To ListMax - 1
                    For cz1 As Integer = 1 To SharedState.LineCount
                        ' Only line types 4, 41 and 6 are considered. Type 41 can match only
                        ' through the either-endpoint branch, and type 6 only through the
                        ' first-point branch.
                        If SharedState.CadData(cz1, 0) = 4 Or SharedState.CadData(cz1, 0) = 41 Or SharedState.CadData(cz1, 0) = 6 Then
                            ' Column 8 selects the target table. A value of 1 writes
                            ' KenkokuSetugo1 and uses 構造横階高(1), and 2 writes KenkokuSetugo2 and
                            ' uses 構造横階高(2). Any other value leaves the line unused.
                            If SharedState.CadData(cz1, 8) = 1 Then
                                ' The list text is decoded as (Val(text) - 500000) / 10, so
                                ' "512000" gives 1200, and text Val cannot read gives 0 and hence
                                ' -50000. This branch needs columns 1 and 3 both within SakuzuGosa
                                ' of the coordinate, and start column 2 within SakuzuGosa of the
                                ' position. All the bounds are inclusive.
                                If SharedState.CadData(cz1, 0) = 4 And SharedState.CadData(cz1, 1) >= SharedState.SinData(kiz, 1) - SharedState.SakuzuGosa And SharedState.CadData(cz1, 1) <= SharedState.SinData(kiz, 1) + SharedState.SakuzuGosa And SharedState.CadData(cz1, 3) >= SharedState.SinData(kiz, 1) - SharedState.SakuzuGosa And SharedState.CadData(cz1, 3) <= SharedState.SinData(kiz, 1) + SharedState.SakuzuGosa _
                                    And SharedState.CadData(cz1, 2) >= (Val(ListBox2.Items(koun1).ToString()) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(cz1, 2) <= (Val(ListBox2.Items(koun1).ToString()) - 500000) / 10 + SharedState.SakuzuGosa Then
                                    ' Scans the SinData rows of type 2 whose column 2 is within
                                    ' tolerance of the position. There is no early exit, so when
                                    ' several match, the last one's columns 9 and 18 land in row
                                    ' columns 0 and 20. When none match, those columns keep their
                                    ' earlier values.
                                    For ZAIR As Integer = 1 To SharedState.SinCount
                                        If SharedState.SinData(ZAIR, 0) = 2 And SharedState.SinData(ZAIR, 2) >= (Val(ListBox2.Items(koun1).ToString()) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(ZAIR, 2) <= (Val(ListBox2.Items(koun1).ToString()) - 500000) / 10 + SharedState.SakuzuGosa Then
                                            SharedState.KenkokuSetugo1(koun1 + 1, 0) = SharedState.SinData(ZAIR, 9) '柱番号
                                            SharedState.KenkokuSetugo1(koun1 + 1, 20) = SharedState.SinData(ZAIR, 18) 'XM柱構対象
                                        End If
                                    Next
                                    SharedState.KenkokuSetugo1(koun1 + 1, 1) = (Val(ListBox2.Items(koun1).ToString()) - 500000) / 10 'X軸通り位置
                                    ' SumSyahen is the distance from (column 1, column 2) to
                                    ' (column 3, column 4), truncated by Fix. For example, a line
                                    ' from (0, 0) to (0, 898.7) gives 898. The value stays in
                                    ' SharedState after this method ends.
                                    SharedState.SumSyahen = Fix(Sqrt(((SharedState.CadData(cz1, 3) - SharedState.CadData(cz1, 1)) ^ 2) + ((SharedState.CadData(cz1, 4) - SharedState.CadData(cz1, 2)) ^ 2)))
                                    ' Short-line rule: when Miman900Chk is False, a line is short
                                    ' if SumSyahen < 899; when it is True, the limit is 599. A
                                    ' length of 700 is short under the first limit but not under
                                    ' the second. A short line skips the value writes below by
                                    ' jumping to the label.
                                    If SharedState.Miman900Chk = False Then
                                        If SharedState.SumSyahen < 899 Then
                                            ' With DFRenkabe True, a short line is skipped only
                                            ' when Val of column 33 is 5. With DFRenkabe False,
                                            ' every short line is skipped.
                                            If SharedState.DFRenkabe = True Then
                                                If Val(SharedState.CadData(cz1, 33)) = 5 Then GoTo toushoku
                                            Else
                                                GoTo toushoku
                                            End If
                                        End If
                                    Else
                                        If SharedState.SumSyahen < 599 Then
                                            If SharedState.DFRenkabe = True Then
                                                ' Only this table-1 start-point branch also skips
                                                ' when the text of column 33 equals Messages.iss().
                                                ' That text is assigned to CurrentText as a side
                                                ' effect.
                                                CurrentText = SharedState.CadData(cz1, 33)
                                                If CurrentText = Messages.iss() Then
                                                    GoTo toushoku
                                                End If
                                                If Val(SharedState.CadData(cz1, 33)) = 5 Then GoTo toushoku
                                            Else
                                                GoTo toushoku
                                            End If
                                        End If
                                    End If

                                    ' Top values are copied only when column 20 is 0. Otherwise
                                    ' columns 2 and 3 keep their earlier values, while columns 28
                                    ' and 30 are still written.
                                    If SharedState.CadData(cz1, 20) = 0 Then
                                        SharedState.KenkokuSetugo1(koun1 + 1, 2) = SharedState.CadData(cz1, 65) '天端設定
                                        ' Stored as 30 plus column 13, so a column 13 value of 5
                                        ' is stored as 35.
                                        SharedState.KenkokuSetugo1(koun1 + 1, 3) = 30 + SharedState.CadData(cz1, 13) '天端レベル設定 No13追加 Vb2010 18.10.08
                                    End If
                                    SharedState.KenkokuSetugo1(koun1 + 1, 28) = SharedState.CadData(cz1, 16) '設定線加工 
                                    ' The height falls back to 構造横階高(1) when column 39 is 0 (which
                                    ' includes text that Val reads as 0) or already equals it. Any
                                    ' other value is copied unchanged: 0 becomes 構造横階高(1), and
                                    ' 2800 stays 2800.
                                    If Val(SharedState.CadData(cz1, 39)) = 0 Or Val(SharedState.CadData(cz1, 39)) = SharedState.構造横階高(1) Then
                                        SharedState.KenkokuSetugo1(koun1 + 1, 30) = SharedState.構造横階高(1) '2013.3.2　梁下架構高さがきめられてなかった
                                    Else
                                        SharedState.KenkokuSetugo1(koun1 + 1, 30) = SharedState.CadData(cz1, 39)
                                    End If
' Short lines that were skipped jump here, so column 15 gets the Messages.isr() marker whether or
' not the values above were written.
toushoku:
                                    SharedState.KenkokuSetugo1(koun1 + 1, 15) = Messages.isr()
                                ElseIf SharedState.CadData(cz1, 0) = 4 And SharedState.CadData(cz1, 1) >= SharedState.SinData(kiz, 1) - SharedState.SakuzuGosa And SharedState.CadData(cz1, 1) <= SharedState.SinData(kiz, 1) + SharedState.SakuzuGosa And SharedState.CadData(cz1, 3) >= SharedState.SinData(kiz, 1) - SharedState.SakuzuGosa And SharedState.CadData(cz1, 3) <= SharedState.SinData(kiz, 1) + SharedState.SakuzuGosa _
                                    And SharedState.CadData(cz1, 4) >= (Val(ListBox2.Items(koun1).ToString()) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(cz1, 4) <= (Val(ListBox2.Items(koun1).ToString()) - 500000) / 10 + SharedState.SakuzuGosa Then
                                    ' End-point branch: it is reached only when the start-point
                                    ' branch failed. It requires columns 1 and 3 on the coordinate
                                    ' and end column 4 on the position. It writes the mirror
                                    ' columns 4, 5, 29 and 31 instead of 2, 3, 28 and 30.
                                    For ZAIR As Integer = 1 To SharedState.SinCount
                                        If SharedState.SinData(ZAIR, 0) = 2 And SharedState.SinData(ZAIR, 2) >= (Val(ListBox2.Items(koun1).ToString()) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(ZAIR, 2) <= (Val(ListBox2.Items(koun1).ToString()) - 500000) / 10 + SharedState.SakuzuGosa Then
                                            SharedState.KenkokuSetugo1(koun1 + 1, 0) = SharedState.SinData(ZAIR, 9) '柱No設定
                                            SharedState.KenkokuSetugo1(koun1 + 1, 20) = SharedState.SinData(ZAIR, 18) 'XM柱構
                                        End If
                                    Next
                                    SharedState.KenkokuSetugo1(koun1 + 1, 1) = (Val(ListBox2.Items(koun1).ToString()) - 500000) / 10 'X軸設定
                                    SharedState.SumSyahen = Fix(Sqrt(((SharedState.CadData(cz1, 3) - SharedState.CadData(cz1, 1)) ^ 2) + ((SharedState.CadData(cz1, 4) - SharedState.CadData(cz1, 2)) ^ 2)))
                                    ' Applies the same short-line rule as the start-point branch,
                                    ' but without the Messages.iss() text test.
                                    If SharedState.Miman900Chk = False Then
                                        If SharedState.SumSyahen < 899 Then
                                            If SharedState.DFRenkabe = True Then
                                                If Val(SharedState.CadData(cz1, 33)) = 5 Then GoTo tuusyoku
                                            Else
                                                GoTo tuusyoku
                                            End If
                                        End If
                                    Else
                                        If SharedState.SumSyahen < 599 Then
                                            If SharedState.DFRenkabe = True Then
                                                If Val(SharedState.CadData(cz1, 33)) = 5 Then GoTo tuusyoku
                                            Else
                                                GoTo tuusyoku
                                            End If
                                        End If
                                    End If

                                    ' Same column-20 gate as the start side. A non-zero value
                                    ' leaves columns 4 and 5 unchanged.
                                    If SharedState.CadData(cz1, 20) = 0 Then
                                        SharedState.KenkokuSetugo1(koun1 + 1, 4) = SharedState.CadData(cz1, 65)
                                        SharedState.KenkokuSetugo1(koun1 + 1, 5) = 30 + SharedState.CadData(cz1, 13) 'No13追加 Vb2010 18.10.08
                                    End If
                                    SharedState.KenkokuSetugo1(koun1 + 1, 29) = SharedState.CadData(cz1, 16) '設定線加工 　
                                    ' Same fallback rule as column 30, applied to the end-side
                                    ' column 31.
                                    If Val(SharedState.CadData(cz1, 39)) = 0 Or Val(SharedState.CadData(cz1, 39)) = SharedState.構造横階高(1) Then
                                        SharedState.KenkokuSetugo1(koun1 + 1, 31) = SharedState.構造横階高(1) '2013.3.2　梁下架構高さがきめられてなかった
                                    Else
                                        SharedState.KenkokuSetugo1(koun1 + 1, 31) = SharedState.CadData(cz1, 39)
                                    End If
' Skipped end-side lines still reach the column 15 marker.
tuusyoku:
                                    SharedState.KenkokuSetugo1(koun1 + 1, 15) = Messages.isr() 'No15,30追加 Vb2010 18.10.08
                                ElseIf (SharedState.CadData(cz1, 0) = 4 Or SharedState.CadData(cz1, 0) = 41) And ((SharedState.CadData(cz1, 1) >= SharedState.SinData(kiz, 1) - SharedState.SakuzuGosa And SharedState.CadData(cz1, 1) <= SharedState.SinData(kiz, 1) + SharedState.SakuzuGosa _
                                    And SharedState.CadData(cz1, 2) >= (Val(ListBox2.Items(koun1).ToString()) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(cz1, 2) <= (Val(ListBox2.Items(koun1).ToString()) - 500000) / 10 + SharedState.SakuzuGosa) _
                                    Or (SharedState.CadData(cz1, 3) >= SharedState.SinData(kiz, 1) - SharedState.SakuzuGosa And SharedState.CadData(cz1, 3) <= SharedState.SinData(kiz, 1) + SharedState.SakuzuGosa And SharedState.CadData(cz1, 4) >= (Val(ListBox2.Items(koun1).ToString()) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(cz1, 4) <= (Val(ListBox2.Items(koun1).ToString()) - 500000) / 10 + SharedState.SakuzuGosa)) Then
                                    ' Fallback for types 4 and 41: either (column 1, column 2) or
                                    ' (column 3, column 4) must sit within tolerance of the
                                    ' coordinate and the position. A type-4 line reaches this
                                    ' branch only when its other endpoint's column 1 or 3 lies off
                                    ' the coordinate. Only columns 0, 1, 20 and 15 are written,
                                    ' with no length test and no top or height values.
                                    For ZAIR As Integer = 1 To SharedState.SinCount
                                        If SharedState.SinData(ZAIR, 0) = 2 And SharedState.SinData(ZAIR, 2) >= (Val(ListBox2.Items(koun1).ToString()) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(ZAIR, 2) <= (Val(ListBox2.Items(koun1).ToString()) - 500000) / 10 + SharedState.SakuzuGosa Then
                                            SharedState.KenkokuSetugo1(koun1 + 1, 0) = SharedState.SinData(ZAIR, 9) '柱No一般設定
                                            SharedState.KenkokuSetugo1(koun1 + 1, 20) = SharedState.SinData(ZAIR, 18) 'XM柱構対象
                                        End If
                                    Next
                                    SharedState.KenkokuSetugo1(koun1 + 1, 1) = (Val(ListBox2.Items(koun1).ToString()) - 500000) / 10
                                    SharedState.KenkokuSetugo1(koun1 + 1, 15) = Messages.isr()
                                ElseIf SharedState.CadData(cz1, 0) = 6 And SharedState.CadData(cz1, 1) >= SharedState.SinData(kiz, 1) - SharedState.SakuzuGosa And SharedState.CadData(cz1, 1) <= SharedState.SinData(kiz, 1) + SharedState.SakuzuGosa And SharedState.CadData(cz1, 2) >= (Val(ListBox2.Items(koun1).ToString()) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(cz1, 2) <= (Val(ListBox2.Items(koun1).ToString()) - 500000) / 10 + SharedState.SakuzuGosa Then
                                    ' A type-6 line is matched by its first point (columns 1 and
                                    ' 2) only. Like the fallback branch, it writes just columns 0,
                                    ' 1, 20 and 15.
                                    For ZAIR As Integer = 1 To SharedState.SinCount
                                        If SharedState.SinData(ZAIR, 0) = 2 And SharedState.SinData(ZAIR, 2) >= (Val(ListBox2.Items(koun1).ToString()) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(ZAIR, 2) <= (Val(ListBox2.Items(koun1).ToString()) - 500000) / 10 + SharedState.SakuzuGosa Then
                                            SharedState.KenkokuSetugo1(koun1 + 1, 0) = SharedState.SinData(ZAIR, 9) '柱No設定
                                            SharedState.KenkokuSetugo1(koun1 + 1, 20) = SharedState.SinData(ZAIR, 18) 'XM柱構
                                        End If
                                    Next
                                    SharedState.KenkokuSetugo1(koun1 + 1, 1) = (Val(ListBox2.Items(koun1).ToString()) - 500000) / 10 'X軸設定
                                    SharedState.KenkokuSetugo1(koun1 + 1, 15) = Messages.isr() 'No15,30追加 Vb2010 18.10.08
                                End If
                            ElseIf SharedState.CadData(cz1, 8) = 2 Then
                                ' The table-2 branches repeat the four table-1 cases with the same
                                ' conditions, but write KenkokuSetugo2 and compare heights with
                                ' 構造横階高(2).
                                If SharedState.CadData(cz1, 0) = 4 And SharedState.CadData(cz1, 1) >= SharedState.SinData(kiz, 1) - SharedState.SakuzuGosa And SharedState.CadData(cz1, 1) <= SharedState.SinData(kiz, 1) + SharedState.SakuzuGosa And SharedState.CadData(cz1, 3) >= SharedState.SinData(kiz, 1) - SharedState.SakuzuGosa And SharedState.CadData(cz1, 3) <= SharedState.SinData(kiz, 1) + SharedState.SakuzuGosa _
                                    And SharedState.CadData(cz1, 2) >= (Val(ListBox2.Items(koun1).ToString()) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(cz1, 2) <= (Val(ListBox2.Items(koun1).ToString()) - 500000) / 10 + SharedState.SakuzuGosa Then
                                    For ZAIR As Integer = 1 To SharedState.SinCount
                                        If SharedState.SinData(ZAIR, 0) = 2 And SharedState.SinData(ZAIR, 2) >= (Val(ListBox2.Items(koun1).ToString()) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(ZAIR, 2) <= (Val(ListBox2.Items(koun1).ToString()) - 500000) / 10 + SharedState.SakuzuGosa Then
                                            SharedState.KenkokuSetugo2(koun1 + 1, 0) = SharedState.SinData(ZAIR, 9) 'スミ柱構
                                            SharedState.KenkokuSetugo2(koun1 + 1, 20) = SharedState.SinData(ZAIR, 18) 'XM柱構対象
                                        End If
                                    Next
                                    SharedState.KenkokuSetugo2(koun1 + 1, 1) = (Val(ListBox2.Items(koun1).ToString()) - 500000) / 10
                                    SharedState.SumSyahen = Fix(Sqrt(((SharedState.CadData(cz1, 3) - SharedState.CadData(cz1, 1)) ^ 2) + ((SharedState.CadData(cz1, 4) - SharedState.CadData(cz1, 2)) ^ 2)))
                                    ' Unlike the table-1 start-point branch, this branch does not
                                    ' compare the text of column 33 with Messages.iss(), so only a
                                    ' column 33 value of 5 or DFRenkabe False causes a skip.
                                    If SharedState.Miman900Chk = False Then
                                        If SharedState.SumSyahen < 899 Then
                                            If SharedState.DFRenkabe = True Then
                                                If Val(SharedState.CadData(cz1, 33)) = 5 Then GoTo tousyoku
                                            Else
                                                GoTo tousyoku
                                            End If
                                        End If
                                    Else
                                        If SharedState.SumSyahen < 599 Then
                                            If SharedState.DFRenkabe = True Then
                                                If Val(SharedState.CadData(cz1, 33)) = 5 Then GoTo tousyoku
                                            Else
                                                GoTo tousyoku
                                            End If
                                        End If
                                    End If

                                    ' Top values for table 2 are copied only when column 20 is 0.
                                    ' Otherwise columns 2 and 3 keep their earlier values.
                                    If SharedState.CadData(cz1, 20) = 0 Then
                                        SharedState.KenkokuSetugo2(koun1 + 1, 2) = SharedState.CadData(cz1, 65) '天端設定
                                        SharedState.KenkokuSetugo2(koun1 + 1, 3) = 30 + SharedState.CadData(cz1, 13) 'No13追加 Vb2010 18.10.08
                                    End If
                                    SharedState.KenkokuSetugo2(koun1 + 1, 28) = SharedState.CadData(cz1, 16) '設定線加工 
                                    ' Column 39 at 0 or equal to 構造横階高(2) gives 構造横階高(2); any
                                    ' other value is copied.
                                    If Val(SharedState.CadData(cz1, 39)) = 0 Or Val(SharedState.CadData(cz1, 39)) = SharedState.構造横階高(2) Then
                                        SharedState.KenkokuSetugo2(koun1 + 1, 30) = SharedState.構造横階高(2) '2013.3.2　梁下架構高さがきめられてなかった
                                    Else
                                        SharedState.KenkokuSetugo2(koun1 + 1, 30) = SharedState.CadData(cz1, 39)
                                    End If
' Short table-2 start-side lines jump here and still receive the column 15 marker.
tousyoku:
                                    SharedState.KenkokuSetugo2(koun1 + 1, 15) = Messages.isr() 'No15,30追加 Vb2010 18.10.08
                                ElseIf SharedState.CadData(cz1, 0) = 4 And SharedState.CadData(cz1, 1) >= SharedState.SinData(kiz, 1) - SharedState.SakuzuGosa And SharedState.CadData(cz1, 1) <= SharedState.SinData(kiz, 1) + SharedState.SakuzuGosa And SharedState.CadData(cz1, 3) >= SharedState.SinData(kiz, 1) - SharedState.SakuzuGosa And SharedState.CadData(cz1, 3) <= SharedState.SinData(kiz, 1) + SharedState.SakuzuGosa _
                                    And SharedState.CadData(cz1, 4) >= (Val(ListBox2.Items(koun1).ToString()) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(cz1, 4) <= (Val(ListBox2.Items(koun1).ToString()) - 500000) / 10 + SharedState.SakuzuGosa Then
                                    ' Table-2 end-point case: reached only when the start-point
                                    ' case above failed. It writes columns 4, 5, 29 and 31.
                                    For ZAIR As Integer = 1 To SharedState.SinCount
                                        If SharedState.SinData(ZAIR, 0) = 2 And SharedState.SinData(ZAIR, 2) >= (Val(ListBox2.Items(koun1).ToString()) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(ZAIR, 2) <= (Val(ListBox2.Items(koun1).ToString()) - 500000) / 10 + SharedState.SakuzuGosa Then
                                            SharedState.KenkokuSetugo2(koun1 + 1, 0) = SharedState.SinData(ZAIR, 9) 'スミ柱構
                                            SharedState.KenkokuSetugo2(koun1 + 1, 20) = SharedState.SinData(ZAIR, 18) 'XM柱構対象
                                        End If
                                    Next
                                    SharedState.KenkokuSetugo2(koun1 + 1, 1) = (Val(ListBox2.Items(koun1).ToString()) - 500000) / 10
                                    SharedState.SumSyahen = Fix(Sqrt(((SharedState.CadData(cz1, 3) - SharedState.CadData(cz1, 1)) ^ 2) + ((SharedState.CadData(cz1, 4) - SharedState.CadData(cz1, 2)) ^ 2)))
                                    If SharedState.Miman900Chk = False Then
                                        If SharedState.SumSyahen < 899 Then
                                            If SharedState.DFRenkabe = True Then
                                                If Val(SharedState.CadData(cz1, 33)) = 5 Then GoTo tuusyoku2
                                            Else
                                                GoTo tuusyoku2
                                            End If
                                        End If
                                    Else
                                        If SharedState.SumSyahen < 599 Then
                                            If SharedState.DFRenkabe = True Then
                                                If Val(SharedState.CadData(cz1, 33)) = 5 Then GoTo tuusyoku2
                                            Else
                                                GoTo tuusyoku2
                                            End If
                                        End If
                                    End If

                                    If SharedState.CadData(cz1, 20) = 0 Then
                                        SharedState.KenkokuSetugo2(koun1 + 1, 4) = SharedState.CadData(cz1, 65)
                                        SharedState.KenkokuSetugo2(koun1 + 1, 5) = 30 + SharedState.CadData(cz1, 13) 'No13追加 Vb2010 18.10.08
                                    End If
                                    SharedState.KenkokuSetugo2(koun1 + 1, 29) = SharedState.CadData(cz1, 16) '設定線加工 　
                                    ' Uses the same fallback as column 30, based on 構造横階高(2).
                                    If Val(SharedState.CadData(cz1, 39)) = 0 Or Val(SharedState.CadData(cz1, 39)) = SharedState.構造横階高(2) Then
                                        SharedState.KenkokuSetugo2(koun1 + 1, 31) = SharedState.構造横階高(2) '2013.3.2　梁下架構高さがきめられてなかった
                                    Else
                                        SharedState.KenkokuSetugo2(koun1 + 1, 31) = SharedState.CadData(cz1, 39)
                                    End If
' Short table-2 end-side lines jump here and still receive the column 15 marker.
tuusyoku2:
                                    SharedState.KenkokuSetugo2(koun1 + 1, 15) = Messages.isr() 'No15,30追加 Vb2010 18.10.08
                                ElseIf (SharedState.CadData(cz1, 0) = 4 Or SharedState.CadData(cz1, 0) = 41) And ((SharedState.CadData(cz1, 1) >= SharedState.SinData(kiz, 1) - SharedState.SakuzuGosa And SharedState.CadData(cz1, 1) <= SharedState.SinData(kiz, 1) + SharedState.SakuzuGosa _
                                    And SharedState.CadData(cz1, 2) >= (Val(ListBox2.Items(koun1).ToString()) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(cz1, 2) <= (Val(ListBox2.Items(koun1).ToString()) - 500000) / 10 + SharedState.SakuzuGosa) _
                                    Or (SharedState.CadData(cz1, 3) >= SharedState.SinData(kiz, 1) - SharedState.SakuzuGosa And SharedState.CadData(cz1, 3) <= SharedState.SinData(kiz, 1) + SharedState.SakuzuGosa And SharedState.CadData(cz1, 4) >= (Val(ListBox2.Items(koun1).ToString()) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(cz1, 4) <= (Val(ListBox2.Items(koun1).ToString()) - 500000) / 10 + SharedState.SakuzuGosa)) Then
                                    ' Table-2 either-endpoint fallback for types 4 and 41. It
                                    ' writes only columns 0, 1, 20 and 15.
                                    For ZAIR As Integer = 1 To SharedState.SinCount
                                        If SharedState.SinData(ZAIR, 0) = 2 And SharedState.SinData(ZAIR, 2) >= (Val(ListBox2.Items(koun1).ToString()) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(ZAIR, 2) <= (Val(ListBox2.Items(koun1).ToString()) - 500000) / 10 + SharedState.SakuzuGosa Then
                                            SharedState.KenkokuSetugo2(koun1 + 1, 0) = SharedState.SinData(ZAIR, 9) 'スミ柱構
                                            SharedState.KenkokuSetugo2(koun1 + 1, 20) = SharedState.SinData(ZAIR, 18) 'XM柱構対象
                                        End If
                                    Next
                                    SharedState.KenkokuSetugo2(koun1 + 1, 1) = (Val(ListBox2.Items(koun1).ToString()) - 500000) / 10
                                    SharedState.KenkokuSetugo2(koun1 + 1, 15) = Messages.isr() 'No15,30追加 Vb2010 18.10.08
                                ElseIf SharedState.CadData(cz1, 0) = 6 And SharedState.CadData(cz1, 1) >= SharedState.SinData(kiz, 1) - SharedState.SakuzuGosa And SharedState.CadData(cz1, 1) <= SharedState.SinData(kiz, 1) + SharedState.SakuzuGosa And SharedState.CadData(cz1, 2) >= (Val(ListBox2.Items(koun1).ToString()) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.CadData(cz1, 2) <= (Val(ListBox2.Items(koun1).ToString()) - 500000) / 10 + SharedState.SakuzuGosa Then
                                    ' Table-2 type-6 case, matched by the first point only.
                                    For ZAIR As Integer = 1 To SharedState.SinCount
                                        If SharedState.SinData(ZAIR, 0) = 2 And SharedState.SinData(ZAIR, 2) >= (Val(ListBox2.Items(koun1).ToString()) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(ZAIR, 2) <= (Val(ListBox2.Items(koun1).ToString()) - 500000) / 10 + SharedState.SakuzuGosa Then
                                            SharedState.KenkokuSetugo2(koun1 + 1, 0) = SharedState.SinData(ZAIR, 9) 'スミ柱構
                                            SharedState.KenkokuSetugo2(koun1 + 1, 20) = SharedState.SinData(ZAIR, 18) 'XM柱構対象
                                        End If
                                    Next
                                    SharedState.KenkokuSetugo2(koun1 + 1, 1) = (Val(ListBox2.Items(koun1).ToString()) - 500000) / 10 'X軸設定
                                    SharedState.KenkokuSetugo2(koun1 + 1, 15) = Messages.isr() 'No15,30追加 Vb2010 18.10.08
                                End If
                            End If
                        End If
                    Next
                Next
            End If
        Next
        ' The count comes from the full list length, not from the number of rows that matched. It
        ' is capped at 50 like ListMax, so it equals the number of rows the loop could write: 73
        ' items give 50, and 12 items give 12.
        SharedState.KenkokuSetugoCount = ListBox2.Items.Count
        If SharedState.KenkokuSetugoCount > 50 Then
            SharedState.KenkokuSetugoCount = 50
        End If
    End Sub
End Class
End Namespace
