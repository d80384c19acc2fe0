' Builds the coordinate grid for the joint result tables from the shared CAD and axis data, then
' marks column symbols at grid cells. X positions are gathered in ListBox1 and Y positions in
' ListBox2. Each value is added only when no stored value lies within SharedState.SakuzuGosa of
' it, and values are held as value*10+500000 and decoded as (Val(text)-500000)/10. The sources are
' member end points on straight axes (visited in ascending axis index), the axis coordinates
' themselves, and end points on diagonal axes. The collected values become the headers of four
' shared result tables, which the final pass uses to place marks for CAD entries of type 8 and 9,
' advancing the main form's progress bar between stages.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class SetugoKekka
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Needs SharedState's axis, diagonal-axis and CAD arrays and their counts loaded first. It
    ''' rewrites AxisDisplay, YTori, XTori, SetugoTenX, SetugoTenY and the header cells of
    ''' SetugoKekka1, SetugoKekka2, Table3Result1 and Table3Result2. It only adds marks to
    ''' ToshiHasira and the SumiHashira tables and never clears them.
    ''' </summary>
    Private Sub BuildSetugoTables()
        ' kx and ky are found-flags for the duplicate checks; kk walks the list items; m, n and p
        ' are reused as loop counters and as match flags in the symbol pass.
        Dim i, k, m, n, p, kk, kx, ky As Integer
        ' dm holds the slope of the diagonal axis being processed; aa and bb hold the 1-based grid
        ' indices found in the symbol pass.
        Dim dm As Single
        Dim aa, bb As Integer

        '組み合わせ結果の出力


        ListBox1.Items.Clear()     '柱芯組み合わせ
        ' Both lists start empty, so each call rebuilds the coordinate sets, and the duplicate
        ' checks compare only against values added during this call.
        ListBox2.Items.Clear()     '梁成組み合わせ

        ' AxisDisplay is 1 during the X pass and 2 from the Y pass on, so it is 2 when the method
        ' returns.
        SharedState.AxisDisplay = 1
        SharedState.YTori = 0

        ' Finds the smallest column-9 index among entries with column 0 = 2 and column 7 = 2. A
        ' YTori of 0 counts as not yet set, and it stays 0 if no entry qualifies.
        For m = 1 To SharedState.SinCount
            If SharedState.SinData(m, 0) = 2 And SharedState.SinData(m, 7) = 2 Then
                If SharedState.YTori = 0 Then
                    SharedState.YTori = SharedState.SinData(m, 9)
                ElseIf SharedState.YTori > SharedState.SinData(m, 9) Then
                    SharedState.YTori = SharedState.SinData(m, 9)
                End If
            End If
        Next
        ' Each pass handles every axis whose index equals YTori, then moves YTori to the next
        ' larger index that a qualifying entry carries. With indices 1, 2 and 4, passes run for 1,
        ' 2 and 4, and 3 is skipped.
        Do
            For k = 1 To SharedState.SinCount
                ' This match does not test column 7, unlike the search for YTori, so every
                ' column-0 = 2 entry with the current index is processed.
                If SharedState.SinData(k, 0) = 2 And SharedState.SinData(k, 9) = SharedState.YTori Then
                    For m = 1 To SharedState.LineCount
                        ' Only CAD types 4, 41 and 6 are used. Columns 1 and 2 are the start
                        ' point's X and Y, and columns 3 and 4 are the end point, which is checked
                        ' for types 4 and 41 only.
                        If SharedState.CadData(m, 0) = 4 Or SharedState.CadData(m, 0) = 41 Or SharedState.CadData(m, 0) = 6 Then
                            ' A start point lies on the axis when its Y is within SakuzuGosa of
                            ' the axis Y in column 2; its X is then a candidate position.
                            If SharedState.CadData(m, 2) >= SharedState.SinData(k, 2) - SharedState.SakuzuGosa _
                                And SharedState.CadData(m, 2) <= SharedState.SinData(k, 2) + SharedState.SakuzuGosa Then
                                ' kx becomes 1 if any stored value decodes to within SakuzuGosa of
                                ' the candidate. With tolerance 5, stored 512345 decodes to
                                ' 1234.5, so 1238 is dropped, while 1240 is added as 512400.
                                kx = 0
                                For kk = 0 To ListBox1.Items.Count - 1
                                    If (Val(ListBox1.Items(kk).ToString) - 500000) / 10 >= _
                                        SharedState.CadData(m, 1) - SharedState.SakuzuGosa And _
                                        (Val(ListBox1.Items(kk).ToString) - 500000) / 10 <= _
                                        SharedState.CadData(m, 1) + SharedState.SakuzuGosa Then
                                        kx = 1
                                    End If
                                Next
                                If kx = 0 Then
                                    ListBox1.Items.Add(SharedState.CadData(m, 1) * 10 + 500000)
                                End If
                            End If
                            ' For types 4 and 41 the end point is tested the same way, so a member
                            ' touching the axis at either end contributes that end's X.
                            If (SharedState.CadData(m, 0) = 4 Or SharedState.CadData(m, 0) = 41) And SharedState.CadData(m, 4) >= _
                                  SharedState.SinData(k, 2) - SharedState.SakuzuGosa And SharedState.CadData(m, 4) <= SharedState.SinData(k, 2) + SharedState.SakuzuGosa Then
                                kx = 0
                                For kk = 0 To ListBox1.Items.Count - 1
                                    If (Val(ListBox1.Items(kk).ToString) - 500000) / 10 >= _
                                        SharedState.CadData(m, 3) - SharedState.SakuzuGosa And _
                                         (Val(ListBox1.Items(kk).ToString) - 500000) / 10 <= _
                                          SharedState.CadData(m, 3) + SharedState.SakuzuGosa Then
                                        kx = 1
                                    End If
                                Next
                                If kx = 0 Then
                                    ListBox1.Items.Add(SharedState.CadData(m, 3) * 10 + 500000)
                                End If
                            End If
                        End If
                    Next
                End If
            Next

            ' Ends the walk once YTori has reached YSinCount, so indices above YSinCount are never
            ' visited.
            If Not (SharedState.YTori < SharedState.YSinCount) Then Exit Do
            ' Searches YTori+1 up to YSinCount for the nearest index carried by a qualifying
            ' entry. Continue Do restarts the outer loop with that index; if none is found,
            ' control falls through to Exit Do.
            For n = 1 To SharedState.YSinCount - SharedState.YTori
                For m = 1 To SharedState.SinCount
                    If SharedState.SinData(m, 0) = 2 And SharedState.SinData(m, 7) = 2 And SharedState.YTori + n = SharedState.SinData(m, 9) Then
                        SharedState.YTori = SharedState.SinData(m, 9)
                        Continue Do
                    End If
                Next
            Next
            Exit Do
        Loop

        ' Progress values 12, 14, 16 and 18 mark the end of the X pass, the Y pass, the diagonal
        ' pass and the header fill.
        My.Forms.maincad.ProgressBar進捗.Value = 12
        For k = 1 To SharedState.SinCount
            ' Adds the X of every column-0 = 1, column-7 = 2 axis even when no member ends on it,
            ' so such axes still receive a header position.
            If SharedState.SinData(k, 0) = 1 And SharedState.SinData(k, 7) = 2 Then
                kx = 0
                For kk = 0 To ListBox1.Items.Count - 1
                    If (Val(ListBox1.Items(kk).ToString) - 500000) / 10 >= _
                        SharedState.SinData(k, 1) - SharedState.SakuzuGosa And _
                        (Val(ListBox1.Items(kk).ToString) - 500000) / 10 <= _
                        SharedState.SinData(k, 1) + SharedState.SakuzuGosa Then
                        kx = 1
                    End If
                Next
                If kx = 0 Then
                    ListBox1.Items.Add(SharedState.SinData(k, 1) * 10 + 500000)
                End If
            End If
        Next

        '==================梁成=======================

        SharedState.AxisDisplay = 2
        ' The Y pass mirrors the X pass with roles swapped. Axes with column 0 = 1 are visited by
        ' ascending XTori and matched on their X in column 1, and member Ys go to ListBox2.
        SharedState.XTori = 0
        For m = 1 To SharedState.SinCount
            If SharedState.SinData(m, 0) = 1 And SharedState.SinData(m, 7) = 2 Then
                If SharedState.XTori = 0 Then
                    SharedState.XTori = SharedState.SinData(m, 9)
                ElseIf SharedState.XTori > SharedState.SinData(m, 9) Then
                    SharedState.XTori = SharedState.SinData(m, 9)
                End If
            End If
        Next
        Do
            For k = 1 To SharedState.SinCount
                ' AxisDisplay was just set to 2, so that part of the test always passes here.
                If SharedState.AxisDisplay = 2 And SharedState.SinData(k, 0) = 1 And SharedState.SinData(k, 9) = SharedState.XTori Then
                    For m = 1 To SharedState.LineCount
                        If SharedState.CadData(m, 0) = 4 Or SharedState.CadData(m, 0) = 41 Or SharedState.CadData(m, 0) = 6 Then
                            ' A start point is on this axis when its X is within SakuzuGosa of the
                            ' axis X; its Y becomes the candidate.
                            If SharedState.CadData(m, 1) >= SharedState.SinData(k, 1) - SharedState.SakuzuGosa _
                                And SharedState.CadData(m, 1) <= SharedState.SinData(k, 1) + SharedState.SakuzuGosa Then
                                ky = 0
                                For kk = 0 To ListBox2.Items.Count - 1
                                    If (Val(ListBox2.Items(kk).ToString) - 500000) / 10 >= _
                                        SharedState.CadData(m, 2) - SharedState.SakuzuGosa And _
                                        (Val(ListBox2.Items(kk).ToString) - 500000) / 10 <= _
                                        SharedState.CadData(m, 2) + SharedState.SakuzuGosa Then
                                        ky = 1
                                    End If
                                Next
                                If ky = 0 Then
                                    ListBox2.Items.Add(SharedState.CadData(m, 2) * 10 + 500000)
                                End If
                            End If
                            ' For types 4 and 41, the end X in column 3 is matched against the
                            ' axis and the end Y in column 4 is stored.
                            If (SharedState.CadData(m, 0) = 4 Or SharedState.CadData(m, 0) = 41) And SharedState.CadData(m, 3) >= _
        SharedState.SinData(k, 1) - SharedState.SakuzuGosa And SharedState.CadData(m, 3) <= SharedState.SinData(k, 1) + SharedState.SakuzuGosa Then
                                ky = 0
                                For kk = 0 To ListBox2.Items.Count - 1
                                    If (Val(ListBox2.Items(kk).ToString) - 500000) / 10 >= _
                                        SharedState.CadData(m, 4) - SharedState.SakuzuGosa And _
                                         (Val(ListBox2.Items(kk).ToString) - 500000) / 10 <= _
                                          SharedState.CadData(m, 4) + SharedState.SakuzuGosa Then
                                        ky = 1
                                    End If
                                Next
                                If ky = 0 Then
                                    ListBox2.Items.Add(SharedState.CadData(m, 4) * 10 + 500000)
                                End If
                            End If
                        End If
                    Next
                End If
            Next

            ' XTori advances exactly as YTori did, stopping at XSinCount or when no higher index
            ' exists.
            If Not (SharedState.XTori < SharedState.XSinCount) Then Exit Do
            For n = 1 To SharedState.XSinCount - SharedState.XTori
                For m = 1 To SharedState.SinCount
                    If SharedState.SinData(m, 0) = 1 And SharedState.SinData(m, 7) = 2 And SharedState.XTori + n = SharedState.SinData(m, 9) Then
                        SharedState.XTori = SharedState.SinData(m, 9)
                        Continue Do
                    End If
                Next
            Next
            Exit Do
        Loop

        My.Forms.maincad.ProgressBar進捗.Value = 14
        '通り心だけの切断線
        For k = 1 To SharedState.SinCount
            ' Adds the Y of each column-0 = 2, column-7 = 2 axis to ListBox2 when no stored value
            ' is within tolerance, even if no member ends on it.
            If SharedState.AxisDisplay = 2 And SharedState.SinData(k, 0) = 2 And SharedState.SinData(k, 7) = 2 Then
                ky = 0
                For kk = 0 To ListBox2.Items.Count - 1
                    If (Val(ListBox2.Items(kk).ToString) - 500000) / 10 >= _
                        SharedState.SinData(k, 2) - SharedState.SakuzuGosa And _
                         (Val(ListBox2.Items(kk).ToString) - 500000) / 10 <= _
                        SharedState.SinData(k, 2) + SharedState.SakuzuGosa Then
                    ky = 1
                    End If
                Next
                If ky = 0 Then
                    ListBox2.Items.Add(SharedState.SinData(k, 2) * 10 + 500000)
                End If
            End If
        Next

        ' Each diagonal axis adds both coordinates of every matching end point, X to ListBox1 and
        ' Y to ListBox2, each with its own duplicate check.
        If SharedState.NanameSinCount <> 0 Then
            For m = 1 To SharedState.NanameSinCount
                If SharedState.NanameSinData(m, 0) = 3 Then
                    ' Type 3 treats the axis as Y in terms of X, using the points (column 1,
                    ' column 2) and (column 3, column 4). From (0,0) to (1000,500), dm = 500/1000
                    ' = 0.5.
                    dm = (SharedState.NanameSinData(m, 4) - SharedState.NanameSinData(m, 2)) / (SharedState.NanameSinData(m, 3) - SharedState.NanameSinData(m, 1))
                    For i = 1 To SharedState.LineCount
                        ' A start point qualifies when its X lies between column 1 minus
                        ' SakuzuGosa and column 3 plus SakuzuGosa, and its Y is within SakuzuGosa
                        ' of the line at that X. On the example axis, a point at X = 400 needs Y
                        ' near 400*0.5 = 200.
                        If ((SharedState.CadData(i, 0) = 4 Or SharedState.CadData(i, 0) = 41 Or SharedState.CadData(i, 0) = 6) And SharedState.CadData(i, 1) >= SharedState.NanameSinData(m, 1) - _
                            SharedState.SakuzuGosa And SharedState.CadData(i, 1) <= SharedState.NanameSinData(m, 3) + SharedState.SakuzuGosa) AndAlso (SharedState.CadData(i, 2) >= _
                            (SharedState.CadData(i, 1) - SharedState.NanameSinData(m, 1)) * dm + SharedState.NanameSinData(m, 2) - SharedState.SakuzuGosa And SharedState.CadData(i, 2) <= _
                            (SharedState.CadData(i, 1) - SharedState.NanameSinData(m, 1)) * dm + SharedState.NanameSinData(m, 2) + SharedState.SakuzuGosa) Then

                            kx = 0
                            For kk = 0 To ListBox1.Items.Count - 1
                                If (Val(ListBox1.Items(kk).ToString) - 500000) / 10 >= _
                                    SharedState.CadData(i, 1) - SharedState.SakuzuGosa And _
                                    (Val(ListBox1.Items(kk).ToString) - 500000) / 10 <= _
                                    SharedState.CadData(i, 1) + SharedState.SakuzuGosa Then
                                    kx = 1
                                End If
                            Next
                            If kx = 0 Then
                                ListBox1.Items.Add(SharedState.CadData(i, 1) * 10 + 500000)
                            End If

                            ' The same point's Y goes to ListBox2, so one diagonal crossing can
                            ' supply a header value on both table axes.
                            ky = 0
                            For kk = 0 To ListBox2.Items.Count - 1
                                If (Val(ListBox2.Items(kk).ToString) - 500000) / 10 >= _
                                    SharedState.CadData(i, 2) - SharedState.SakuzuGosa And _
                                    (Val(ListBox2.Items(kk).ToString) - 500000) / 10 <= _
                                    SharedState.CadData(i, 2) + SharedState.SakuzuGosa Then
                                    ky = 1
                                End If
                            Next
                            If ky = 0 Then
                                ListBox2.Items.Add(SharedState.CadData(i, 2) * 10 + 500000)
                            End If
                        End If

                        ' End points of types 4 and 41 are tested against the same line using
                        ' columns 3 and 4.
                        If ((SharedState.CadData(i, 0) = 4 Or SharedState.CadData(i, 0) = 41) And SharedState.CadData(i, 3) >= SharedState.NanameSinData(m, 1) - _
                            SharedState.SakuzuGosa And SharedState.CadData(i, 3) <= SharedState.NanameSinData(m, 3) + SharedState.SakuzuGosa) AndAlso (SharedState.CadData(i, 4) >= _
                            (SharedState.CadData(i, 3) - SharedState.NanameSinData(m, 1)) * dm + SharedState.NanameSinData(m, 2) - SharedState.SakuzuGosa And SharedState.CadData(i, 4) <= _
                            (SharedState.CadData(i, 3) - SharedState.NanameSinData(m, 1)) * dm + SharedState.NanameSinData(m, 2) + SharedState.SakuzuGosa) Then

                            kx = 0
                            For kk = 0 To ListBox1.Items.Count - 1
                                If (Val(ListBox1.Items(kk).ToString) - 500000) / 10 >= _
                                    SharedState.CadData(i, 3) - SharedState.SakuzuGosa And _
                                    (Val(ListBox1.Items(kk).ToString) - 500000) / 10 <= _
                                    SharedState.CadData(i, 3) + SharedState.SakuzuGosa Then
                                    kx = 1
                                End If
                            Next
                            If kx = 0 Then
                                ListBox1.Items.Add(SharedState.CadData(i, 3) * 10 + 500000)
                            End If

                            ky = 0
                            For kk = 0 To ListBox2.Items.Count - 1
                                If (Val(ListBox2.Items(kk).ToString) - 500000) / 10 >= _
                                    SharedState.CadData(i, 4) - SharedState.SakuzuGosa And _
                                    (Val(ListBox2.Items(kk).ToString) - 500000) / 10 <= _
                                    SharedState.CadData(i, 4) + SharedState.SakuzuGosa Then
                                    ky = 1
                                End If
                            Next
                            If ky = 0 Then
                                ListBox2.Items.Add(SharedState.CadData(i, 4) * 10 + 500000)
                            End If
                        End If
                    Next
                ElseIf SharedState.NanameSinData(m, 0) = 4 Then
                    ' Type 4 treats the axis as X in terms of Y, with dm = (x2 - x1)/(y2 - y1),
                    ' and bounds the point by the Y range from column 2 to column 4.
                    dm = (SharedState.NanameSinData(m, 3) - SharedState.NanameSinData(m, 1)) / (SharedState.NanameSinData(m, 4) - SharedState.NanameSinData(m, 2))
                    For i = 1 To SharedState.LineCount
                        ' For an axis from (0,0) to (200,1000), dm = 0.2, so a start point at Y =
                        ' 500 qualifies when its X is within SakuzuGosa of 100.
                        If ((SharedState.CadData(i, 0) = 4 Or SharedState.CadData(i, 0) = 41 Or SharedState.CadData(i, 0) = 6) And SharedState.CadData(i, 2) >= SharedState.NanameSinData(m, 2) - _
                            SharedState.SakuzuGosa And SharedState.CadData(i, 2) <= SharedState.NanameSinData(m, 4) + SharedState.SakuzuGosa) AndAlso (SharedState.CadData(i, 1) >= _
                            (SharedState.CadData(i, 2) - SharedState.NanameSinData(m, 2)) * dm + SharedState.NanameSinData(m, 1) - SharedState.SakuzuGosa And SharedState.CadData(i, 1) <= _
                            (SharedState.CadData(i, 2) - SharedState.NanameSinData(m, 2)) * dm + SharedState.NanameSinData(m, 1) + SharedState.SakuzuGosa) Then
                            kx = 0
                            For kk = 0 To ListBox1.Items.Count - 1
                                If (Val(ListBox1.Items(kk).ToString) - 500000) / 10 >= _
                                    SharedState.CadData(i, 1) - SharedState.SakuzuGosa And _
                                    (Val(ListBox1.Items(kk).ToString) - 500000) / 10 <= _
                                    SharedState.CadData(i, 1) + SharedState.SakuzuGosa Then
                                    kx = 1
                                End If
                            Next
                            If kx = 0 Then
                                ListBox1.Items.Add(SharedState.CadData(i, 1) * 10 + 500000)
                            End If

                            ky = 0
                            For kk = 0 To ListBox2.Items.Count - 1
                                If (Val(ListBox2.Items(kk).ToString) - 500000) / 10 >= _
                                    SharedState.CadData(i, 2) - SharedState.SakuzuGosa And _
                                    (Val(ListBox2.Items(kk).ToString) - 500000) / 10 <= _
                                    SharedState.CadData(i, 2) + SharedState.SakuzuGosa Then
                                    ky = 1
                                End If
                            Next
                            If ky = 0 Then
                                ListBox2.Items.Add(SharedState.CadData(i, 2) * 10 + 500000)
                            End If
                        End If

                        ' End points of types 4 and 41 are tested against the same line using
                        ' columns 4 and 3.
                        If ((SharedState.CadData(i, 0) = 4 Or SharedState.CadData(i, 0) = 41) And SharedState.CadData(i, 4) >= SharedState.NanameSinData(m, 2) - _
                            SharedState.SakuzuGosa And SharedState.CadData(i, 4) <= SharedState.NanameSinData(m, 4) + SharedState.SakuzuGosa) AndAlso (SharedState.CadData(i, 3) >= _
                            (SharedState.CadData(i, 4) - SharedState.NanameSinData(m, 2)) * dm + SharedState.NanameSinData(m, 1) - SharedState.SakuzuGosa And SharedState.CadData(i, 3) <= _
                            (SharedState.CadData(i, 4) - SharedState.NanameSinData(m, 2)) * dm + SharedState.NanameSinData(m, 1) + SharedState.SakuzuGosa) Then
                            kx = 0
                            For kk = 0 To ListBox1.Items.Count - 1
                                If (Val(ListBox1.Items(kk).ToString) - 500000) / 10 >= _
                                    SharedState.CadData(i, 3) - SharedState.SakuzuGosa And _
                                    (Val(ListBox1.Items(kk).ToString) - 500000) / 10 <= _
                                    SharedState.CadData(i, 3) + SharedState.SakuzuGosa Then
                                    kx = 1
                                End If
                            Next
                            If kx = 0 Then
                                ListBox1.Items.Add(SharedState.CadData(i, 3) * 10 + 500000)
                            End If

                            ky = 0
                            For kk = 0 To ListBox2.Items.Count - 1
                                If (Val(ListBox2.Items(kk).ToString) - 500000) / 10 >= _
                                    SharedState.CadData(i, 4) - SharedState.SakuzuGosa And _
                                    (Val(ListBox2.Items(kk).ToString) - 500000) / 10 <= _
                                    SharedState.CadData(i, 4) + SharedState.SakuzuGosa Then
                                    ky = 1
                                End If
                            Next
                            If ky = 0 Then
                                ListBox2.Items.Add(SharedState.CadData(i, 4) * 10 + 500000)
                            End If
                        End If
                    Next
                End If
            Next
        End If
        '柱芯結果出力
        My.Forms.maincad.ProgressBar進捗.Value = 16
        ' At most 50 X positions are used; items after the first 50 are ignored.
        If ListBox1.Items.Count < 51 Then
            SharedState.SetugoTenX = ListBox1.Items.Count
        Else
            SharedState.SetugoTenX = 50
        End If
        ' Each X fills header cell (k+2, 0) in all four tables, so the first value lands at index
        ' 2; cell (k+2, 1) receives the axis label below.
        For k = 0 To SharedState.SetugoTenX - 1
            SharedState.SetugoKekka1(k + 2, 0) = (Val(ListBox1.Items(k).ToString) - 500000) / 10
            SharedState.SetugoKekka2(k + 2, 0) = (Val(ListBox1.Items(k).ToString) - 500000) / 10
            SharedState.Table3Result1(k + 2, 0) = (Val(ListBox1.Items(k).ToString) - 500000) / 10
            SharedState.Table3Result2(k + 2, 0) = (Val(ListBox1.Items(k).ToString) - 500000) / 10
            For m = 1 To SharedState.SinCount
                ' When a column-0 = 1 axis lies within tolerance of this X, its label is
                ' Messages.ist() followed by the axis's column-9 index. If several axes match, the
                ' last one wins. If none match, the label cell keeps whatever it held before.
                If SharedState.SinData(m, 0) = 1 And SharedState.SinData(m, 1) >= (Val(ListBox1.Items(k).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(m, 1) <= (Val(ListBox1.Items(k).ToString) - 500000) / 10 + SharedState.SakuzuGosa Then
                    SharedState.SetugoKekka1(k + 2, 1) = Messages.ist() & SharedState.SinData(m, 9)
                    SharedState.SetugoKekka2(k + 2, 1) = Messages.ist() & SharedState.SinData(m, 9)
                    SharedState.Table3Result1(k + 2, 1) = Messages.ist() & SharedState.SinData(m, 9)
                    SharedState.Table3Result2(k + 2, 1) = Messages.ist() & SharedState.SinData(m, 9)
                End If

            Next
        Next
        ' Indices from SetugoTenX+2 through 52 are set to 999999, so the lookups below match them
        ' only for a coordinate within SakuzuGosa of that value. The tables must allow index 52.
        For k = SharedState.SetugoTenX To 50
            SharedState.SetugoKekka1(k + 2, 0) = 999999
            SharedState.SetugoKekka2(k + 2, 0) = 999999
            SharedState.Table3Result1(k + 2, 0) = 999999
            SharedState.Table3Result2(k + 2, 0) = 999999
        Next

        '梁中結果出力
        If ListBox2.Items.Count < 51 Then
            SharedState.SetugoTenY = ListBox2.Items.Count
        Else
            SharedState.SetugoTenY = 50
        End If
        For k = 0 To SharedState.SetugoTenY - 1
            ' Y headers are read from the end of ListBox2 backward: (0, 2) gets the last item and
            ' (0, 3) the one before it. With more than 50 items, only the last 50 are used.
            SharedState.SetugoKekka1(0, k + 2) = (Val(ListBox2.Items(ListBox2.Items.Count - 1 - k).ToString) - 500000) / 10
            SharedState.SetugoKekka2(0, k + 2) = (Val(ListBox2.Items(ListBox2.Items.Count - 1 - k).ToString) - 500000) / 10
            SharedState.Table3Result1(0, k + 2) = (Val(ListBox2.Items(ListBox2.Items.Count - 1 - k).ToString) - 500000) / 10
            SharedState.Table3Result2(0, k + 2) = (Val(ListBox2.Items(ListBox2.Items.Count - 1 - k).ToString) - 500000) / 10
            For m = 1 To SharedState.SinCount
                ' Labels come from column-0 = 2 axes whose Y matches, written as Messages.isu()
                ' plus the column-9 index, with the same last-match-wins rule.
                If SharedState.SinData(m, 0) = 2 And SharedState.SinData(m, 2) >= (Val(ListBox2.Items(ListBox2.Items.Count - 1 - k).ToString) - 500000) / 10 - SharedState.SakuzuGosa And SharedState.SinData(m, 2) <= (Val(ListBox2.Items(ListBox2.Items.Count - 1 - k).ToString) - 500000) / 10 + SharedState.SakuzuGosa Then
                    SharedState.SetugoKekka1(1, k + 2) = Messages.isu() & SharedState.SinData(m, 9)
                    SharedState.SetugoKekka2(1, k + 2) = Messages.isu() & SharedState.SinData(m, 9)
                    SharedState.Table3Result1(1, k + 2) = Messages.isu() & SharedState.SinData(m, 9)
                    SharedState.Table3Result2(1, k + 2) = Messages.isu() & SharedState.SinData(m, 9)
                End If

            Next
        Next
        ' Unused Y header cells up to index 52 get the same 999999 filler as the X side.
        For k = SharedState.SetugoTenY To 50
            SharedState.SetugoKekka1(0, k + 2) = 999999
            SharedState.SetugoKekka2(0, k + 2) = 999999
            SharedState.Table3Result1(0, k + 2) = 999999
            SharedState.Table3Result2(0, k + 2) = 999999
        Next

        '======================記号==================================================
        My.Forms.maincad.ProgressBar進捗.Value = 18
        ' Each type-8 CAD entry is located by scanning p = 0 to 49 (header index p+2) for an X
        ' match and a Y match. aa and bb store p+1, so the mark tables are indexed from 1. Entries
        ' matching neither fully are not marked.
        For i = 1 To SharedState.LineCount
            If SharedState.CadData(i, 0) = 8 Then
                m = 0
                n = 0
                p = 0
                Do
                    ' A later X match may overwrite aa until the Y match is also found, and the
                    ' scan stops at the first p where both flags are set. If X matches at p = 3
                    ' and Y at p = 5, the mark goes to (4, 6) when p reaches 5.
                    If SharedState.CadData(i, 1) >= Val(SharedState.SetugoKekka1(p + 2, 0)) - SharedState.SakuzuGosa And SharedState.CadData(i, 1) <= Val(SharedState.SetugoKekka1(p + 2, 0)) + SharedState.SakuzuGosa Then
                        aa = p + 1 : m = 1
                    End If
                    If SharedState.CadData(i, 2) >= Val(SharedState.SetugoKekka1(0, p + 2)) - SharedState.SakuzuGosa And SharedState.CadData(i, 2) <= Val(SharedState.SetugoKekka1(0, p + 2)) + SharedState.SakuzuGosa Then
                        bb = p + 1 : n = 1
                    End If
                    If m = 1 And n = 1 Then
                        SharedState.ToshiHasira(aa, bb) = Messages.isr()
                        Exit Do
                    End If
                    p = p + 1
                Loop Until p > 49
            End If
        Next
        For i = 1 To SharedState.LineCount
            ' Type-9 entries use the same lookup. Column 8 = 1 marks SumiHashira1 and 2 marks
            ' SumiHashira2, while any other value ends the scan without a mark.
            If SharedState.CadData(i, 0) = 9 Then
                m = 0
                n = 0
                p = 0
                Do
                    If SharedState.CadData(i, 1) >= Val(SharedState.SetugoKekka1(p + 2, 0)) - SharedState.SakuzuGosa And SharedState.CadData(i, 1) <= Val(SharedState.SetugoKekka1(p + 2, 0)) + SharedState.SakuzuGosa Then
                        aa = p + 1 : m = 1
                    End If
                    If SharedState.CadData(i, 2) >= Val(SharedState.SetugoKekka1(0, p + 2)) - SharedState.SakuzuGosa And SharedState.CadData(i, 2) <= Val(SharedState.SetugoKekka1(0, p + 2)) + SharedState.SakuzuGosa Then
                        bb = p + 1 : n = 1
                    End If
                    If m = 1 And n = 1 Then
                        If SharedState.CadData(i, 8) = 1 Then
                            SharedState.SumiHashira1(aa, bb) = Messages.isr()
                        ElseIf SharedState.CadData(i, 8) = 2 Then
                            SharedState.SumiHashira2(aa, bb) = Messages.isr()
                        End If
                        Exit Do
                    End If
                    p = p + 1
                Loop Until p > 49
            End If
        Next

        ' Repeats the column 8 = 2 case against the SetugoKekka2 headers. This method filled those
        ' headers with the same values as SetugoKekka1, so it reaches the same cell as the loop
        ' above.
        For i = 1 To SharedState.LineCount
            If SharedState.CadData(i, 8) = 2 And SharedState.CadData(i, 0) = 9 Then
                m = 0
                n = 0
                p = 0
                Do
                    If SharedState.CadData(i, 1) >= Val(SharedState.SetugoKekka2(p + 2, 0)) - SharedState.SakuzuGosa And SharedState.CadData(i, 1) <= Val(SharedState.SetugoKekka2(p + 2, 0)) + SharedState.SakuzuGosa Then
                        aa = p + 1 : m = 1
                    End If
                    If SharedState.CadData(i, 2) >= Val(SharedState.SetugoKekka2(0, p + 2)) - SharedState.SakuzuGosa And SharedState.CadData(i, 2) <= Val(SharedState.SetugoKekka2(0, p + 2)) + SharedState.SakuzuGosa Then
                        bb = p + 1 : n = 1
                    End If
                    If m = 1 And n = 1 Then
                        SharedState.SumiHashira2(aa, bb) = Messages.isr()
                        Exit Do
                    End If
                    p = p + 1
                Loop Until p > 49
            End If
        Next
    End Sub
End Class
End Namespace
