' Collects the distinct X and Y coordinates of the plan grid from axis lines (SinData), diagonal
' lines (NanameSinData) and CAD entities (CadData), then writes them as row and column headers of
' four shared tables and marks the grid cells that certain CAD entities sit on. listBox1 and
' listBox2 are working lists for X and Y values; each value is stored as coordinate*10+500000 and
' is added only if no stored value is within SakuzuGosa of it. X values come from entity endpoints
' lying on type-2 lines, visited in ascending line number, plus the X of each type-1 line. Y
' values are gathered the other way round, and endpoints on diagonals feed both lists. The headers
' must be filled before the last step, which looks entity positions up in them and writes into
' ToshiHasira, SumiHashira1 and SumiHashira2.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits Form

    ''' <summary>
    ''' Expects SinData, CadData, NanameSinData, their counts and SakuzuGosa to be loaded already.
    ''' It clears both list boxes first, so each call rebuilds the coordinate lists from nothing and
    ''' does not add to an earlier run.
    ''' </summary>
    Private Sub BuildJunctionTables()
        listBox1.Items.Clear() 'X軸
        listBox2.Items.Clear() 'Y軸
        Dim ZS As Integer
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        ' XINCB holds dy/dx for a type-3 diagonal and YINCB holds dx/dy for a type-4 diagonal.
        ' Each predicts one coordinate from the coordinate the line is ranged on.
        Dim XINCB As Single 'X入力勾配
        Dim YINCB As Single 'Y入力勾配
        ' DFLG1 and DFLG2 become 1 when the candidate already has an entry within SakuzuGosa in
        ' listBox1 or listBox2, and that blocks the add.
        Dim DFLG1 As Integer
        Dim DFLG2 As Integer
        '基準点座標読込
        SharedState.AxisDisplay = 1 'Y軸座標基準表示
        ' YTori becomes the smallest column-9 number among type-2 lines whose column 7 is 2, with
        ' 0 meaning none found yet. Example: numbers 3, 1, 5 leave YTori = 1.
        SharedState.YTori = 0
        For i = 1 To SharedState.SinCount
            If SharedState.SinData(i, 0) = 2 And SharedState.SinData(i, 7) = 2 Then
                If SharedState.YTori = 0 Then
                    SharedState.YTori = SharedState.SinData(i, 9)
                Else
                    If SharedState.YTori > SharedState.SinData(i, 9) Then
                        SharedState.YTori = SharedState.SinData(i, 9)
                    End If
                End If
            End If
        Next i
' The GoTo below jumps back here once for each line number. A pass handles every type-2 line
' carrying the current YTori, and column 7 is not checked here.
YTOU1:
        '平面図芯線 第一パス
        For i = 1 To SharedState.SinCount
            If SharedState.SinData(i, 0) = 2 And SharedState.SinData(i, 9) = SharedState.YTori Then
                For k = 1 To SharedState.LineCount
                    ' Only entity types 4, 41 and 6 take part. The start point (columns 1,2) is
                    ' tested for all three types, the end point (columns 3,4) only for 4 and 41.
                    If SharedState.CadData(k, 0) = 4 Or SharedState.CadData(k, 0) = 41 Or SharedState.CadData(k, 0) = 6 Then 'Line
                        'Y軸より操作
                        If SharedState.CadData(k, 2) >= (SharedState.SinData(i, 2) - SharedState.SakuzuGosa) And SharedState.CadData(k, 2) <= (SharedState.SinData(i, 2) + SharedState.SakuzuGosa) Then
                            ' The start Y lies within ±SakuzuGosa of the line's Y, bounds
                            ' included, so the start X is a candidate. The scan decodes each
                            ' stored item and only sets the flag; it does not stop at the first
                            ' hit.
                            DFLG1 = 0
                            For ZS = 0 To listBox1.Items.Count - 1 Step 1
                                ' Decoding example: X 1250.5 is stored as 1250.5*10+500000 =
                                ' 512505 and read back as (512505-500000)/10 = 1250.5. With
                                ' SakuzuGosa 1, a later X of 1251 counts as the same coordinate
                                ' and is not added.
                                If (Val(listBox1.Items(ZS).ToString) - 500000) / 10 >= SharedState.CadData(k, 1) - SharedState.SakuzuGosa And (Val(listBox1.Items(ZS).ToString) - 500000) / 10 <= SharedState.CadData(k, 1) + SharedState.SakuzuGosa Then
                                    DFLG1 = 1
                                End If
                            Next ZS
                            If DFLG1 = 0 Then
                                ' The encoded value stays positive for any coordinate above
                                ' -50000. For example, -3000 is stored as 470000.
                                listBox1.Items.Add(SharedState.CadData(k, 1) * 10 + 500000)
                            End If
                        End If
                        ' For types 4 and 41, an end Y (column 4) on the line makes the end X
                        ' (column 3) a candidate.
                        If (SharedState.CadData(k, 0) = 4 Or SharedState.CadData(k, 0) = 41) And SharedState.CadData(k, 4) >= (SharedState.SinData(i, 2) - SharedState.SakuzuGosa) And SharedState.CadData(k, 4) <= (SharedState.SinData(i, 2) + SharedState.SakuzuGosa) Then
                            DFLG1 = 0
                            For ZS = 0 To listBox1.Items.Count - 1 Step 1
                                If (Val(listBox1.Items(ZS).ToString) - 500000) / 10 >= SharedState.CadData(k, 3) - SharedState.SakuzuGosa And (Val(listBox1.Items(ZS).ToString) - 500000) / 10 <= SharedState.CadData(k, 3) + SharedState.SakuzuGosa Then
                                    DFLG1 = 1
                                End If
                            Next ZS
                            If DFLG1 = 0 Then
                                listBox1.Items.Add(SharedState.CadData(k, 3) * 10 + 500000)
                            End If
                        End If
                    End If
                Next k
            End If
        Next i
        ' Walks the numbers upward. It searches YTori+1, YTori+2, … up to YSinCount for a type-2
        ' line whose column 7 is 2, reruns the pass for the first number found, and so skips gaps.
        ' Example: YTori 1 with numbers 1, 2, 4 present runs passes for 1, 2 and then 4. When no
        ' higher number exists, or YTori has reached YSinCount, Exit While ends the walk.
        While SharedState.YTori < SharedState.YSinCount
            For j = 1 To SharedState.YSinCount - SharedState.YTori Step 1
                For i = 1 To SharedState.SinCount
                    If SharedState.SinData(i, 0) = 2 And SharedState.SinData(i, 7) = 2 And SharedState.YTori + j = SharedState.SinData(i, 9) Then
                        SharedState.YTori = SharedState.SinData(i, 9)
                        ' The GoTo leaves both For loops and the While. After the pass the While
                        ' starts again, so j restarts at 1 from the new YTori.
                        GoTo YTOU1
                    End If
                Next i
            Next j
            Exit While
        End While
        '芯だし
        For i = 1 To SharedState.SinCount
            ' Each type-1 line whose column 7 is 2 adds its own X (column 1). A line with no
            ' entity endpoints on the type-2 lines therefore still gets a row.
            If SharedState.SinData(i, 0) = 1 And SharedState.SinData(i, 7) = 2 Then
                DFLG1 = 0
                For ZS = 0 To listBox1.Items.Count - 1 Step 1
                    If (Val(listBox1.Items(ZS).ToString) - 500000) / 10 >= SharedState.SinData(i, 1) - SharedState.SakuzuGosa And (Val(listBox1.Items(ZS).ToString) - 500000) / 10 <= SharedState.SinData(i, 1) + SharedState.SakuzuGosa Then
                        DFLG1 = 1
                    End If
                Next ZS
                If DFLG1 = 0 Then
                    listBox1.Items.Add(SharedState.SinData(i, 1) * 10 + 500000)
                End If
            End If
        Next i
        '基準点座標読込
        SharedState.AxisDisplay = 2 'X軸座標基準表示
        ' This is the same minimum search over type-1 lines whose column 7 is 2, and it gives the
        ' first number for the XTOU1 walk.
        SharedState.XTori = 0
        For i = 1 To SharedState.SinCount
            If SharedState.SinData(i, 0) = 1 And SharedState.SinData(i, 7) = 2 Then
                If SharedState.XTori = 0 Then
                    SharedState.XTori = SharedState.SinData(i, 9)
                Else
                    If SharedState.XTori > SharedState.SinData(i, 9) Then
                        SharedState.XTori = SharedState.SinData(i, 9)
                    End If
                End If
            End If
        Next i
' Mirrors the YTOU1 pass. For type-1 lines numbered XTori, entity endpoints whose X matches the
' line's X (column 1) add their Y to listBox2.
XTOU1:
        '平面図芯線 第一パス
        For i = 1 To SharedState.SinCount
            If SharedState.AxisDisplay = 2 And SharedState.SinData(i, 0) = 1 And SharedState.SinData(i, 9) = SharedState.XTori Then
                For k = 1 To SharedState.LineCount
                    If SharedState.CadData(k, 0) = 4 Or SharedState.CadData(k, 0) = 41 Or SharedState.CadData(k, 0) = 6 Then 'Line
                        'X軸より操作 
                        If SharedState.CadData(k, 1) >= (SharedState.SinData(i, 1) - SharedState.SakuzuGosa) And SharedState.CadData(k, 1) <= (SharedState.SinData(i, 1) + SharedState.SakuzuGosa) Then
                            ' The start X lies on the line, so the start Y (column 2) is the
                            ' candidate.
                            DFLG2 = 0
                            For ZS = 0 To listBox2.Items.Count - 1 Step 1
                                If (Val(listBox2.Items(ZS).ToString) - 500000) / 10 >= SharedState.CadData(k, 2) - SharedState.SakuzuGosa And (Val(listBox2.Items(ZS).ToString) - 500000) / 10 <= SharedState.CadData(k, 2) + SharedState.SakuzuGosa Then
                                    DFLG2 = 1
                                End If
                            Next ZS
                            If DFLG2 = 0 Then
                                listBox2.Items.Add(SharedState.CadData(k, 2) * 10 + 500000)
                            End If
                        End If
                        ' For types 4 and 41, an end X (column 3) on the line makes the end Y
                        ' (column 4) the candidate.
                        If (SharedState.CadData(k, 0) = 4 Or SharedState.CadData(k, 0) = 41) And SharedState.CadData(k, 3) >= (SharedState.SinData(i, 1) - SharedState.SakuzuGosa) And SharedState.CadData(k, 3) <= (SharedState.SinData(i, 1) + SharedState.SakuzuGosa) Then
                            DFLG2 = 0
                            For ZS = 0 To listBox2.Items.Count - 1 Step 1
                                If (Val(listBox2.Items(ZS).ToString) - 500000) / 10 >= SharedState.CadData(k, 4) - SharedState.SakuzuGosa And (Val(listBox2.Items(ZS).ToString) - 500000) / 10 <= SharedState.CadData(k, 4) + SharedState.SakuzuGosa Then
                                    DFLG2 = 1
                                End If
                            Next ZS
                            If DFLG2 = 0 Then
                                listBox2.Items.Add(SharedState.CadData(k, 4) * 10 + 500000)
                            End If
                        End If
                    End If
                Next k
            End If
        Next i
        ' This is the same upward number walk as for YTori, bounded by XSinCount. Each number
        ' found reruns the XTOU1 pass.
        While SharedState.XTori < SharedState.XSinCount
            For j = 1 To SharedState.XSinCount - SharedState.XTori Step 1
                For i = 1 To SharedState.SinCount
                    If SharedState.SinData(i, 0) = 1 And SharedState.SinData(i, 7) = 2 And SharedState.XTori + j = SharedState.SinData(i, 9) Then
                        SharedState.XTori = SharedState.SinData(i, 9)
                        GoTo XTOU1
                    End If
                Next i
            Next j
            Exit While
        End While
        '芯だし
        For i = 1 To SharedState.SinCount
            ' Each type-2 line whose column 7 is 2 adds its own Y (column 2) to listBox2.
            If SharedState.AxisDisplay = 2 And SharedState.SinData(i, 0) = 2 And SharedState.SinData(i, 7) = 2 Then
                DFLG2 = 0
                For ZS = 0 To listBox2.Items.Count - 1 Step 1
                    If (Val(listBox2.Items(ZS).ToString) - 500000) / 10 >= SharedState.SinData(i, 2) - SharedState.SakuzuGosa And (Val(listBox2.Items(ZS).ToString) - 500000) / 10 <= SharedState.SinData(i, 2) + SharedState.SakuzuGosa Then
                        DFLG2 = 1
                    End If
                Next ZS
                If DFLG2 = 0 Then
                    listBox2.Items.Add(SharedState.SinData(i, 2) * 10 + 500000)
                End If
            End If
        Next i
        ' Handles diagonal lines. An entity endpoint lying on a diagonal adds its X to listBox1
        ' and its Y to listBox2, each under its own duplicate check.
        If SharedState.NanameSinCount <> 0 Then
            For i = 1 To SharedState.NanameSinCount
                If SharedState.NanameSinData(i, 0) = 3 Then
                    ' Type 3 is ranged on X, and its slope dy/dx comes from the points (columns
                    ' 1,2) and (3,4). Example: (0,0) to (100,50) gives XINCB 0.5, so a point at X
                    ' 40 is on the line if its Y is within SakuzuGosa of 0+40*0.5 = 20.
                    XINCB = (SharedState.NanameSinData(i, 4) - SharedState.NanameSinData(i, 2)) / (SharedState.NanameSinData(i, 3) - SharedState.NanameSinData(i, 1))
                    '平面図芯線 第一パス
                    For k = 1 To SharedState.LineCount
                        'Y軸より操作
                        If (SharedState.CadData(k, 0) = 4 Or SharedState.CadData(k, 0) = 41 Or SharedState.CadData(k, 0) = 6) And SharedState.CadData(k, 1) >= (SharedState.NanameSinData(i, 1) - SharedState.SakuzuGosa) And SharedState.CadData(k, 1) <= (SharedState.NanameSinData(i, 3) + SharedState.SakuzuGosa) Then 'Line or Arc
                            ' The X range test above runs from column 1 to column 3, widened by
                            ' SakuzuGosa, so it can match only when column 1 is not greater than
                            ' column 3. This line then compares the start Y with the diagonal's Y
                            ' at the start X.
                            If SharedState.CadData(k, 2) >= (SharedState.CadData(k, 1) - SharedState.NanameSinData(i, 1)) * XINCB + SharedState.NanameSinData(i, 2) - SharedState.SakuzuGosa And SharedState.CadData(k, 2) <= (SharedState.CadData(k, 1) - SharedState.NanameSinData(i, 1)) * XINCB + SharedState.NanameSinData(i, 2) + SharedState.SakuzuGosa Then
                                DFLG1 = 0
                                For ZS = 0 To listBox1.Items.Count - 1 Step 1
                                    If (Val(listBox1.Items(ZS).ToString) - 500000) / 10 >= SharedState.CadData(k, 1) - SharedState.SakuzuGosa And (Val(listBox1.Items(ZS).ToString) - 500000) / 10 <= SharedState.CadData(k, 1) + SharedState.SakuzuGosa Then
                                        DFLG1 = 1
                                    End If
                                Next ZS
                                If DFLG1 = 0 Then
                                    listBox1.Items.Add(SharedState.CadData(k, 1) * 10 + 500000)
                                End If
                                ' The Y is checked separately from the X, because either may
                                ' already be present from the axis passes.
                                DFLG2 = 0
                                For ZS = 0 To listBox2.Items.Count - 1 Step 1
                                    If (Val(listBox2.Items(ZS).ToString) - 500000) / 10 >= SharedState.CadData(k, 2) - SharedState.SakuzuGosa And (Val(listBox2.Items(ZS).ToString) - 500000) / 10 <= SharedState.CadData(k, 2) + SharedState.SakuzuGosa Then
                                        DFLG2 = 1
                                    End If
                                Next ZS
                                If DFLG2 = 0 Then
                                    listBox2.Items.Add(SharedState.CadData(k, 2) * 10 + 500000)
                                End If
                            End If
                        End If
                        ' For types 4 and 41, the end point (columns 3,4) is tested the same way.
                        If (SharedState.CadData(k, 0) = 4 Or SharedState.CadData(k, 0) = 41) And SharedState.CadData(k, 3) >= (SharedState.NanameSinData(i, 1) - SharedState.SakuzuGosa) And SharedState.CadData(k, 3) <= (SharedState.NanameSinData(i, 3) + SharedState.SakuzuGosa) Then 'Line or Arc
                            If SharedState.CadData(k, 4) >= (SharedState.CadData(k, 3) - SharedState.NanameSinData(i, 1)) * XINCB + SharedState.NanameSinData(i, 2) - SharedState.SakuzuGosa And SharedState.CadData(k, 4) <= (SharedState.CadData(k, 3) - SharedState.NanameSinData(i, 1)) * XINCB + SharedState.NanameSinData(i, 2) + SharedState.SakuzuGosa Then
                                DFLG1 = 0
                                For ZS = 0 To listBox1.Items.Count - 1 Step 1
                                    If (Val(listBox1.Items(ZS).ToString) - 500000) / 10 >= SharedState.CadData(k, 3) - SharedState.SakuzuGosa And (Val(listBox1.Items(ZS).ToString) - 500000) / 10 <= SharedState.CadData(k, 3) + SharedState.SakuzuGosa Then
                                        DFLG1 = 1
                                    End If
                                Next ZS
                                If DFLG1 = 0 Then
                                    listBox1.Items.Add(SharedState.CadData(k, 3) * 10 + 500000)
                                End If
                                DFLG2 = 0
                                For ZS = 0 To listBox2.Items.Count - 1 Step 1
                                    If (Val(listBox2.Items(ZS).ToString) - 500000) / 10 >= SharedState.CadData(k, 4) - SharedState.SakuzuGosa And (Val(listBox2.Items(ZS).ToString) - 500000) / 10 <= SharedState.CadData(k, 4) + SharedState.SakuzuGosa Then
                                        DFLG2 = 1
                                    End If
                                Next ZS
                                If DFLG2 = 0 Then
                                    listBox2.Items.Add(SharedState.CadData(k, 4) * 10 + 500000)
                                End If
                            End If
                        End If
                    Next k
                ElseIf SharedState.NanameSinData(i, 0) = 4 Then
                    ' Type 4 is ranged on Y, and the expected X at a given Y is column 1 + (Y -
                    ' column 2)*YINCB. Example: (10,0) to (30,100) gives YINCB 0.2, so at Y 50 the
                    ' expected X is 10+50*0.2 = 20.
                    YINCB = (SharedState.NanameSinData(i, 3) - SharedState.NanameSinData(i, 1)) / (SharedState.NanameSinData(i, 4) - SharedState.NanameSinData(i, 2))
                    '平面図芯線 第一パス
                    For k = 1 To SharedState.LineCount
                        'X軸より操作 
                        If (SharedState.CadData(k, 0) = 4 Or SharedState.CadData(k, 0) = 41 Or SharedState.CadData(k, 0) = 6) And SharedState.CadData(k, 2) >= (SharedState.NanameSinData(i, 2) - SharedState.SakuzuGosa) And SharedState.CadData(k, 2) <= (SharedState.NanameSinData(i, 4) + SharedState.SakuzuGosa) Then 'Line or Arc
                            ' The Y range runs from column 2 to column 4 plus tolerance, so it
                            ' matches only when column 2 is not greater than column 4. Here the
                            ' start X is compared with the predicted X.
                            If SharedState.CadData(k, 1) >= (SharedState.CadData(k, 2) - SharedState.NanameSinData(i, 2)) * YINCB + SharedState.NanameSinData(i, 1) - SharedState.SakuzuGosa And SharedState.CadData(k, 1) <= (SharedState.CadData(k, 2) - SharedState.NanameSinData(i, 2)) * YINCB + SharedState.NanameSinData(i, 1) + SharedState.SakuzuGosa Then
                                DFLG1 = 0
                                For ZS = 0 To listBox1.Items.Count - 1 Step 1
                                    If (Val(listBox1.Items(ZS).ToString) - 500000) / 10 >= SharedState.CadData(k, 1) - SharedState.SakuzuGosa And (Val(listBox1.Items(ZS).ToString) - 500000) / 10 <= SharedState.CadData(k, 1) + SharedState.SakuzuGosa Then
                                        DFLG1 = 1
                                    End If
                                Next ZS
                                If DFLG1 = 0 Then
                                    listBox1.Items.Add(SharedState.CadData(k, 1) * 10 + 500000)
                                End If
                                DFLG2 = 0
                                For ZS = 0 To listBox2.Items.Count - 1 Step 1
                                    If (Val(listBox2.Items(ZS).ToString) - 500000) / 10 >= SharedState.CadData(k, 2) - SharedState.SakuzuGosa And (Val(listBox2.Items(ZS).ToString) - 500000) / 10 <= SharedState.CadData(k, 2) + SharedState.SakuzuGosa Then
                                        DFLG2 = 1
                                    End If
                                Next ZS
                                If DFLG2 = 0 Then
                                    listBox2.Items.Add(SharedState.CadData(k, 2) * 10 + 500000)
                                End If
                            End If
                        End If
                        ' For types 4 and 41, the end point is tested against the same diagonal.
                        If (SharedState.CadData(k, 0) = 4 Or SharedState.CadData(k, 0) = 41) And SharedState.CadData(k, 4) >= (SharedState.NanameSinData(i, 2) - SharedState.SakuzuGosa) And SharedState.CadData(k, 4) <= (SharedState.NanameSinData(i, 4) + SharedState.SakuzuGosa) Then 'Line or Arc
                            If SharedState.CadData(k, 3) >= (SharedState.CadData(k, 4) - SharedState.NanameSinData(i, 2)) * YINCB + SharedState.NanameSinData(i, 1) - SharedState.SakuzuGosa And SharedState.CadData(k, 3) <= (SharedState.CadData(k, 4) - SharedState.NanameSinData(i, 2)) * YINCB + SharedState.NanameSinData(i, 1) + SharedState.SakuzuGosa Then
                                DFLG1 = 0
                                For ZS = 0 To listBox1.Items.Count - 1 Step 1
                                    If (Val(listBox1.Items(ZS).ToString) - 500000) / 10 >= SharedState.CadData(k, 3) - SharedState.SakuzuGosa And (Val(listBox1.Items(ZS).ToString) - 500000) / 10 <= SharedState.CadData(k, 3) + SharedState.SakuzuGosa Then
                                        DFLG1 = 1
                                    End If
                                Next ZS
                                If DFLG1 = 0 Then
                                    listBox1.Items.Add(SharedState.CadData(k, 3) * 10 + 500000)
                                End If
                                DFLG2 = 0
                                For ZS = 0 To listBox2.Items.Count - 1 Step 1
                                    If (Val(listBox2.Items(ZS).ToString) - 500000) / 10 >= SharedState.CadData(k, 4) - SharedState.SakuzuGosa And (Val(listBox2.Items(ZS).ToString) - 500000) / 10 <= SharedState.CadData(k, 4) + SharedState.SakuzuGosa Then
                                        DFLG2 = 1
                                    End If
                                Next ZS
                                If DFLG2 = 0 Then
                                    listBox2.Items.Add(SharedState.CadData(k, 4) * 10 + 500000)
                                End If
                            End If
                        End If
                    Next k
                End If
            Next i
        End If
        'X座標数設定
        SharedState.SetugoTenX = listBox1.Items.Count
        ' Each axis gets at most 50 header slots, and listBox1 items past the 50th are dropped. In
        ' every table, column 0 of rows 2 and up holds X values and column 1 holds their labels.
        If SharedState.SetugoTenX > 50 Then
            SharedState.SetugoTenX = 50
        End If
        ' X values are written in listBox1 order, and all four tables receive identical headers.
        ' Example: three X values fill rows 2, 3 and 4.
        For ZS = 0 To SharedState.SetugoTenX - 1 Step 1
            SharedState.SetugoKekka1(ZS + 2, 0) = (Val(listBox1.Items(ZS).ToString) - 500000) / 10
            SharedState.SetugoKekka2(ZS + 2, 0) = (Val(listBox1.Items(ZS).ToString) - 500000) / 10
            SharedState.Table3Result1(ZS + 2, 0) = (Val(listBox1.Items(ZS).ToString) - 500000) / 10
            SharedState.Table3Result2(ZS + 2, 0) = (Val(listBox1.Items(ZS).ToString) - 500000) / 10
            For i = 1 To SharedState.SinCount
                ' Any type-1 line whose X is within SakuzuGosa labels the row with Messages.ist()
                ' followed by its column-9 number. If several lines match, the last one wins. A
                ' row with no match keeps whatever its label cell held before.
                If SharedState.SinData(i, 0) = 1 And SharedState.SinData(i, 1) >= (Val(listBox1.Items(ZS).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(i, 1) <= (Val(listBox1.Items(ZS).ToString) - 500000) / 10 + SharedState.SakuzuGosa Then
                    SharedState.SetugoKekka1(ZS + 2, 1) = Messages.ist() & SharedState.SinData(i, 9)
                    SharedState.SetugoKekka2(ZS + 2, 1) = Messages.ist() & SharedState.SinData(i, 9)
                    SharedState.Table3Result1(ZS + 2, 1) = Messages.ist() & SharedState.SinData(i, 9)
                    SharedState.Table3Result2(ZS + 2, 1) = Messages.ist() & SharedState.SinData(i, 9)
                End If
            Next i
        Next ZS
        ' Rows SetugoTenX+2 through 52 are set to 999999, so the arrays must accept index 52. The
        ' entity lookup below always reads 50 slots, and this value keeps unused slots from
        ' matching unless an entity is within SakuzuGosa of 999999. Example: three X values leave
        ' rows 5 to 52 at 999999.
        For ZS = SharedState.SetugoTenX To 50 Step 1
            SharedState.SetugoKekka1(ZS + 2, 0) = 999999
            SharedState.SetugoKekka2(ZS + 2, 0) = 999999
            SharedState.Table3Result1(ZS + 2, 0) = 999999
            SharedState.Table3Result2(ZS + 2, 0) = 999999
        Next ZS
        'Y座標数設定
        SharedState.SetugoTenY = listBox2.Items.Count
        If SharedState.SetugoTenY > 50 Then
            SharedState.SetugoTenY = 50
        End If
        For ZS = 0 To SharedState.SetugoTenY - 1 Step 1
            ' Y values go in row 0, columns 2 and up, read from listBox2 back to front. Example:
            ' items for 0, 600 and 1200, in that order, give columns 2, 3 and 4 = 1200, 600 and 0.
            SharedState.SetugoKekka1(0, ZS + 2) = (Val(listBox2.Items(listBox2.Items.Count - 1 - ZS).ToString) - 500000) / 10
            SharedState.SetugoKekka2(0, ZS + 2) = (Val(listBox2.Items(listBox2.Items.Count - 1 - ZS).ToString) - 500000) / 10
            SharedState.Table3Result1(0, ZS + 2) = (Val(listBox2.Items(listBox2.Items.Count - 1 - ZS).ToString) - 500000) / 10
            SharedState.Table3Result2(0, ZS + 2) = (Val(listBox2.Items(listBox2.Items.Count - 1 - ZS).ToString) - 500000) / 10
            For i = 1 To SharedState.SinCount
                ' Any type-2 line whose Y (column 2) is within SakuzuGosa labels the column with
                ' Messages.isu() plus its number, and the last match wins.
                If SharedState.SinData(i, 0) = 2 And SharedState.SinData(i, 2) >= (Val(listBox2.Items(listBox2.Items.Count - 1 - ZS).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(i, 2) <= (Val(listBox2.Items(listBox2.Items.Count - 1 - ZS).ToString) - 500000) / 10 + SharedState.SakuzuGosa Then
                    SharedState.SetugoKekka1(1, ZS + 2) = Messages.isu() & SharedState.SinData(i, 9)
                    SharedState.SetugoKekka2(1, ZS + 2) = Messages.isu() & SharedState.SinData(i, 9)
                    SharedState.Table3Result1(1, ZS + 2) = Messages.isu() & SharedState.SinData(i, 9)
                    SharedState.Table3Result2(1, ZS + 2) = Messages.isu() & SharedState.SinData(i, 9)
                End If
            Next i
        Next ZS
        ' Columns SetugoTenY+2 through 52 of row 0 get the same 999999 fill.
        For ZS = SharedState.SetugoTenY To 50 Step 1
            SharedState.SetugoKekka1(0, ZS + 2) = 999999
            SharedState.SetugoKekka2(0, ZS + 2) = 999999
            SharedState.Table3Result1(0, ZS + 2) = 999999
            SharedState.Table3Result2(0, ZS + 2) = 999999
        Next ZS
        'ListBoxの数計算
        SharedState.HyoList1Count = SharedState.SetugoTenX
        SharedState.HyoList2Count = SharedState.SetugoTenY
        '図面芯柱番取り設定
        Dim ZS1 As Integer
        Dim ZS2 As Integer
        Dim ZF1 As Integer
        Dim ZF2 As Integer
        ' For each type-8 entity, one scan over slots 0 to 49 finds the row whose X header matches
        ' column 1 and the column whose Y header matches column 2. Indices are kept 1-based
        ' (slot+1), so they do not count the two header positions. An entity that matches on only
        ' one axis marks nothing.
        For k = 1 To SharedState.LineCount
            If SharedState.CadData(k, 0) = 8 Then '符号
                ZF1 = 0
                ZF2 = 0
                For ZS = 0 To 49 Step 1
                    If SharedState.CadData(k, 1) >= Val(SharedState.SetugoKekka1(ZS + 2, 0)) - SharedState.SakuzuGosa And SharedState.CadData(k, 1) <= Val(SharedState.SetugoKekka1(ZS + 2, 0)) + SharedState.SakuzuGosa Then
                        ZS1 = ZS + 1
                        ZF1 = 1
                    End If
                    If SharedState.CadData(k, 2) >= Val(SharedState.SetugoKekka1(0, ZS + 2)) - SharedState.SakuzuGosa And SharedState.CadData(k, 2) <= Val(SharedState.SetugoKekka1(0, ZS + 2)) + SharedState.SakuzuGosa Then
                        ZS2 = ZS + 1
                        ZF2 = 1
                    End If
                    ' X and Y can match at different slots, and the mark is written as soon as
                    ' both have matched. Example: a Y hit at slot 0 sets ZS2 = 1, an X hit at slot
                    ' 3 sets ZS1 = 4, and ToshiHasira(4,1) is marked.
                    If ZF1 = 1 And ZF2 = 1 Then
                        SharedState.ToshiHasira(ZS1, ZS2) = Messages.isr()
                        GoTo SHOJI1
                    End If
                Next ZS
' The jump lands here, so no further slots are tested for this entity once its cell is marked.
SHOJI1:
            End If
        Next k
        For k = 1 To SharedState.LineCount
            ' Type-9 entities use the same lookup. Column 8 picks the target: 1 marks
            ' SumiHashira1, 2 marks SumiHashira2, and any other value marks neither, although the
            ' scan still stops.
            If SharedState.CadData(k, 0) = 9 Then '直交点
                ZF1 = 0
                ZF2 = 0
                For ZS = 0 To 49 Step 1
                    If SharedState.CadData(k, 1) >= Val(SharedState.SetugoKekka1(ZS + 2, 0)) - SharedState.SakuzuGosa And SharedState.CadData(k, 1) <= Val(SharedState.SetugoKekka1(ZS + 2, 0)) + SharedState.SakuzuGosa Then
                        ZS1 = ZS + 1
                        ZF1 = 1
                    End If
                    If SharedState.CadData(k, 2) >= Val(SharedState.SetugoKekka1(0, ZS + 2)) - SharedState.SakuzuGosa And SharedState.CadData(k, 2) <= Val(SharedState.SetugoKekka1(0, ZS + 2)) + SharedState.SakuzuGosa Then
                        ZS2 = ZS + 1
                        ZF2 = 1
                    End If
                    If ZF1 = 1 And ZF2 = 1 Then
                        If SharedState.CadData(k, 8) = 1 Then '済印
                            SharedState.SumiHashira1(ZS1, ZS2) = Messages.isr()
                        ElseIf SharedState.CadData(k, 8) = 2 Then
                            SharedState.SumiHashira2(ZS1, ZS2) = Messages.isr()
                        End If
                        GoTo SHOJI2
                    End If
                Next ZS
SHOJI2:
            End If
        Next k
        For k = 1 To SharedState.LineCount
            If SharedState.CadData(k, 0) = 400 Then '直交点
                ZF1 = 0
                ZF2 = 0
                For ZS = 0 To 49 Step 1
                    If SharedState.CadData(k, 1) >= Val(SharedState.SetugoKekka1(ZS + 2, 0)) - SharedState.SakuzuGosa And SharedState.CadData(k, 1) <= Val(SharedState.SetugoKekka1(ZS + 2, 0)) + SharedState.SakuzuGosa Then
                        ZS1 = ZS + 1
                        ZF1 = 1
                    End If
                    If SharedState.CadData(k, 2) >= Val(SharedState.SetugoKekka1(0, ZS + 2)) - SharedState.SakuzuGosa And SharedState.CadData(k, 2) <= Val(SharedState.SetugoKekka1(0, ZS + 2)) + SharedState.SakuzuGosa Then
                        ZS2 = ZS + 1
                        ZF2 = 1
                    End If
                    If ZF1 = 1 And ZF2 = 1 Then
                        GoTo SHOJI3
                    End If
                Next ZS
SHOJI3:
            End If
        Next k
    End Sub

End Class
End Namespace
