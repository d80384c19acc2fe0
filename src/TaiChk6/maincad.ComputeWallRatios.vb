' Fills indices 1 and 2 of SharedState.TyokaKabeRituX and TyokaKabeRituY from the line rows 1
' through LineCount of SharedState.CadData. For each slot it first sums the lengths of rows with
' column 0 equal to 4, column 20 equal to 0 and a given column 8 value. It then sums how much of
' that length lines up, within SakuzuGosa, with rows whose column 8 value is one lower. Each
' result is the second sum over the first, truncated to two decimals. Kaidate decides how many
' slots get computed: 0 gives none, 1 gives only index 1, any other value gives both.
Imports StructuralCalc

Namespace TaiChk6
    Partial Public Class maincad
        Inherits Form

        '各段ごとの結果取得サブルーチン
        Private Sub ComputeWallRatios()
            Dim i As Integer, j As Integer

            ' Every slot, index 0 included, is cleared first, so any early exit leaves zeros
            ' rather than stale results. Index 0 is never written again below.
            For i = 0 To 2
                SharedState.TyokaKabeRituX(i) = 0
                SharedState.TyokaKabeRituY(i) = 0
            Next i
            ' With Kaidate at 0 the method returns here and all six results stay 0.
            If SharedState.Kaidate = 0 Then Exit Sub

            ' CadData rows are read from 1 to LineCount, so row 0 is never examined. An empty
            ' table leaves all results at zero.
            If SharedState.LineCount <> 0 Then

                '' X方向 一段目

                Dim xxken As Object = 0
                ' Both accumulators are Object, so the += and the division below are late-bound.
                ' They are reset to 0 before each of the four passes.
                Dim xxkabe As Object = 0
                For i = 1 To SharedState.LineCount
                    ' Row i qualifies for the X ratio of slot 1 when column 8 is 2, column 0 is 4,
                    ' column 20 is 0 and columns 2 and 4 are equal. That last test means the row
                    ' runs along columns 1 and 3 with a constant second coordinate.
                    If SharedState.CadData(i, 8) = 2 And SharedState.CadData(i, 0) = 4 And SharedState.CadData(i, 20) = 0 And SharedState.CadData(i, 2) = SharedState.CadData(i, 4) Then
                        ' The denominator gets every qualifying row's full length, whether or not
                        ' any matching row is found below it.
                        xxken += Math.Abs(SharedState.CadData(i, 1) - SharedState.CadData(i, 3))

                        ' Each row i is compared with every row j. Rows with equal column 8 values
                        ' never pair, because j must carry 1 where i carries 2.
                        For j = 1 To SharedState.LineCount
                            ' Row j must also have constant columns 2 and 4, and its column 2 must
                            ' lie within SakuzuGosa of row i's. For example, with a tolerance of
                            ' 5, rows at 100 and 103 pair, while rows at 100 and 106 do not.
                            If SharedState.CadData(j, 8) = 1 And SharedState.CadData(j, 0) = 4 And SharedState.CadData(j, 20) = 0 And SharedState.CadData(j, 2) = SharedState.CadData(j, 4) And SharedState.CadData(j, 2) >= SharedState.CadData(i, 2) - SharedState.SakuzuGosa And SharedState.CadData(j, 2) <= SharedState.CadData(i, 2) + SharedState.SakuzuGosa Then
                                ' This branch handles a row j stored with column 1 below column 3.
                                ' The Else branch mirrors the same tests with j's endpoints
                                ' swapped.
                                If SharedState.CadData(j, 1) < SharedState.CadData(j, 3) Then
                                    ' Both endpoints of i lie inside j's span, widened by
                                    ' SakuzuGosa on each side, so i's whole length counts as
                                    ' matched. Spans that only partly overlap satisfy neither this
                                    ' test nor the ElseIf, and add nothing.
                                    If SharedState.CadData(i, 1) >= SharedState.CadData(j, 1) - SharedState.SakuzuGosa And SharedState.CadData(i, 3) >= SharedState.CadData(j, 1) - SharedState.SakuzuGosa And SharedState.CadData(i, 1) <= SharedState.CadData(j, 3) + SharedState.SakuzuGosa And SharedState.CadData(i, 3) <= SharedState.CadData(j, 3) + SharedState.SakuzuGosa Then
                                        xxkabe += Math.Abs(SharedState.CadData(i, 1) - SharedState.CadData(i, 3))
                                    ElseIf SharedState.CadData(j, 1) >= SharedState.CadData(i, 1) - SharedState.SakuzuGosa And SharedState.CadData(j, 3) >= SharedState.CadData(i, 1) - SharedState.SakuzuGosa And SharedState.CadData(j, 1) <= SharedState.CadData(i, 3) + SharedState.SakuzuGosa And SharedState.CadData(j, 3) <= SharedState.CadData(i, 3) + SharedState.SakuzuGosa Then
                                        ' Row j lies inside row i's span, widened by SakuzuGosa,
                                        ' so only j's length counts. Each matching j adds on its
                                        ' own, so several j rows under one i all add to the
                                        ' numerator.
                                        xxkabe += Math.Abs(SharedState.CadData(j, 1) - SharedState.CadData(j, 3))
                                    End If
                                Else
                                    ' Row j runs from a larger column 1 to a smaller column 3, so
                                    ' column 3 becomes the lower bound and column 1 the upper
                                    ' bound.
                                    If SharedState.CadData(i, 1) >= SharedState.CadData(j, 3) - SharedState.SakuzuGosa And SharedState.CadData(i, 3) >= SharedState.CadData(j, 3) - SharedState.SakuzuGosa And SharedState.CadData(i, 1) <= SharedState.CadData(j, 1) + SharedState.SakuzuGosa And SharedState.CadData(i, 3) <= SharedState.CadData(j, 1) + SharedState.SakuzuGosa Then
                                        xxkabe += Math.Abs(SharedState.CadData(i, 1) - SharedState.CadData(i, 3))
                                    ElseIf SharedState.CadData(j, 1) >= SharedState.CadData(i, 3) - SharedState.SakuzuGosa And SharedState.CadData(j, 3) >= SharedState.CadData(i, 3) - SharedState.SakuzuGosa And SharedState.CadData(j, 1) <= SharedState.CadData(i, 1) + SharedState.SakuzuGosa And SharedState.CadData(j, 3) <= SharedState.CadData(i, 1) + SharedState.SakuzuGosa Then
                                        xxkabe += Math.Abs(SharedState.CadData(j, 1) - SharedState.CadData(j, 3))
                                    End If
                                End If

                            End If
                        Next j
                    End If
                Next i

                ' Fix truncates toward zero after scaling by 100, giving two decimals without
                ' rounding. For example, xxkabe 7 over xxken 9 gives 77.77…, which Fix turns into
                ' 77, stored as 0.77. A zero denominator stores 0 instead of dividing.
                If xxken = 0 Then SharedState.TyokaKabeRituX(1) = 0 Else SharedState.TyokaKabeRituX(1) = Fix(xxkabe / xxken * 100) / 100


                ' The same accumulators are reused for the Y ratio of slot 1, so they must be
                ' cleared here.
                xxken = 0
                xxkabe = 0
                For i = 1 To SharedState.LineCount
                    ' This pass uses rows whose columns 1 and 3 are equal, so a row's length runs
                    ' along columns 2 and 4. Its pairing rows are matched on column 1 within
                    ' SakuzuGosa.
                    If SharedState.CadData(i, 8) = 2 And SharedState.CadData(i, 0) = 4 And SharedState.CadData(i, 20) = 0 And SharedState.CadData(i, 1) = SharedState.CadData(i, 3) Then
                        xxken += Math.Abs(SharedState.CadData(i, 2) - SharedState.CadData(i, 4))

                        For j = 1 To SharedState.LineCount
                            If SharedState.CadData(j, 8) = 1 And SharedState.CadData(j, 0) = 4 And SharedState.CadData(j, 20) = 0 And SharedState.CadData(j, 1) = SharedState.CadData(j, 3) And SharedState.CadData(j, 1) >= SharedState.CadData(i, 1) - SharedState.SakuzuGosa And SharedState.CadData(j, 1) <= SharedState.CadData(i, 1) + SharedState.SakuzuGosa Then
                                ' The same containment tests as in the X pass, applied to columns
                                ' 2 and 4 instead of 1 and 3.
                                If SharedState.CadData(j, 2) < SharedState.CadData(j, 4) Then
                                    If SharedState.CadData(i, 2) >= SharedState.CadData(j, 2) - SharedState.SakuzuGosa And SharedState.CadData(i, 4) >= SharedState.CadData(j, 2) - SharedState.SakuzuGosa And SharedState.CadData(i, 2) <= SharedState.CadData(j, 4) + SharedState.SakuzuGosa And SharedState.CadData(i, 4) <= SharedState.CadData(j, 4) + SharedState.SakuzuGosa Then
                                        xxkabe += Math.Abs(SharedState.CadData(i, 2) - SharedState.CadData(i, 4))
                                    ElseIf SharedState.CadData(j, 2) >= SharedState.CadData(i, 2) - SharedState.SakuzuGosa And SharedState.CadData(j, 4) >= SharedState.CadData(i, 2) - SharedState.SakuzuGosa And SharedState.CadData(j, 2) <= SharedState.CadData(i, 4) + SharedState.SakuzuGosa And SharedState.CadData(j, 4) <= SharedState.CadData(i, 4) + SharedState.SakuzuGosa Then
                                        xxkabe += Math.Abs(SharedState.CadData(j, 2) - SharedState.CadData(j, 4))
                                    End If
                                Else
                                    If SharedState.CadData(i, 2) >= SharedState.CadData(j, 4) - SharedState.SakuzuGosa And SharedState.CadData(i, 4) >= SharedState.CadData(j, 4) - SharedState.SakuzuGosa And SharedState.CadData(i, 2) <= SharedState.CadData(j, 2) + SharedState.SakuzuGosa And SharedState.CadData(i, 4) <= SharedState.CadData(j, 2) + SharedState.SakuzuGosa Then
                                        xxkabe += Math.Abs(SharedState.CadData(i, 2) - SharedState.CadData(i, 4))
                                    ElseIf SharedState.CadData(j, 2) >= SharedState.CadData(i, 4) - SharedState.SakuzuGosa And SharedState.CadData(j, 4) >= SharedState.CadData(i, 4) - SharedState.SakuzuGosa And SharedState.CadData(j, 2) <= SharedState.CadData(i, 2) + SharedState.SakuzuGosa And SharedState.CadData(j, 4) <= SharedState.CadData(i, 2) + SharedState.SakuzuGosa Then
                                        xxkabe += Math.Abs(SharedState.CadData(j, 2) - SharedState.CadData(j, 4))
                                    End If
                                End If
                            End If
                        Next j
                    End If
                Next i

                ' Truncated to two decimals the same way as in the X pass, and 0 when no
                ' qualifying row exists.
                If xxken = 0 Then SharedState.TyokaKabeRituY(1) = 0 Else SharedState.TyokaKabeRituY(1) = Fix(xxkabe / xxken * 100) / 100

                '' X方向 二段目

                If SharedState.Kaidate = 1 Then Exit Sub

                ' Slot 2 repeats slot 1 one step higher: row i needs column 8 equal to 3 and row j
                ' needs 2. It is reached only when Kaidate is neither 0 nor 1.
                xxken = 0
                xxkabe = 0
                For i = 1 To SharedState.LineCount
                    If SharedState.CadData(i, 8) = 3 And SharedState.CadData(i, 0) = 4 And SharedState.CadData(i, 20) = 0 And SharedState.CadData(i, 2) = SharedState.CadData(i, 4) Then
                        xxken += Math.Abs(SharedState.CadData(i, 1) - SharedState.CadData(i, 3))

                        For j = 1 To SharedState.LineCount
                            ' A row with column 8 equal to 2 can serve as row i in slot 1 and as
                            ' row j here.
                            If SharedState.CadData(j, 8) = 2 And SharedState.CadData(j, 0) = 4 And SharedState.CadData(j, 20) = 0 And SharedState.CadData(j, 2) = SharedState.CadData(j, 4) And SharedState.CadData(j, 2) >= SharedState.CadData(i, 2) - SharedState.SakuzuGosa And SharedState.CadData(j, 2) <= SharedState.CadData(i, 2) + SharedState.SakuzuGosa Then
                                If SharedState.CadData(j, 1) < SharedState.CadData(j, 3) Then
                                    If SharedState.CadData(i, 1) >= SharedState.CadData(j, 1) - SharedState.SakuzuGosa And SharedState.CadData(i, 3) >= SharedState.CadData(j, 1) - SharedState.SakuzuGosa And SharedState.CadData(i, 1) <= SharedState.CadData(j, 3) + SharedState.SakuzuGosa And SharedState.CadData(i, 3) <= SharedState.CadData(j, 3) + SharedState.SakuzuGosa Then
                                        xxkabe += Math.Abs(SharedState.CadData(i, 1) - SharedState.CadData(i, 3))
                                    ElseIf SharedState.CadData(j, 1) >= SharedState.CadData(i, 1) - SharedState.SakuzuGosa And SharedState.CadData(j, 3) >= SharedState.CadData(i, 1) - SharedState.SakuzuGosa And SharedState.CadData(j, 1) <= SharedState.CadData(i, 3) + SharedState.SakuzuGosa And SharedState.CadData(j, 3) <= SharedState.CadData(i, 3) + SharedState.SakuzuGosa Then
                                        xxkabe += Math.Abs(SharedState.CadData(j, 1) - SharedState.CadData(j, 3))
                                    End If
                                Else
                                    If SharedState.CadData(i, 1) >= SharedState.CadData(j, 3) - SharedState.SakuzuGosa And SharedState.CadData(i, 3) >= SharedState.CadData(j, 3) - SharedState.SakuzuGosa And SharedState.CadData(i, 1) <= SharedState.CadData(j, 1) + SharedState.SakuzuGosa And SharedState.CadData(i, 3) <= SharedState.CadData(j, 1) + SharedState.SakuzuGosa Then
                                        xxkabe += Math.Abs(SharedState.CadData(i, 1) - SharedState.CadData(i, 3))
                                    ElseIf SharedState.CadData(j, 1) >= SharedState.CadData(i, 3) - SharedState.SakuzuGosa And SharedState.CadData(j, 3) >= SharedState.CadData(i, 3) - SharedState.SakuzuGosa And SharedState.CadData(j, 1) <= SharedState.CadData(i, 1) + SharedState.SakuzuGosa And SharedState.CadData(j, 3) <= SharedState.CadData(i, 1) + SharedState.SakuzuGosa Then
                                        xxkabe += Math.Abs(SharedState.CadData(j, 1) - SharedState.CadData(j, 3))
                                    End If
                                End If

                            End If
                        Next j
                    End If
                Next i

                ' The X result for slot 2, truncated to two decimals as before.
                If xxken = 0 Then SharedState.TyokaKabeRituX(2) = 0 Else SharedState.TyokaKabeRituX(2) = Fix(xxkabe / xxken * 100) / 100


                xxken = 0
                xxkabe = 0
                For i = 1 To SharedState.LineCount
                    If SharedState.CadData(i, 8) = 3 And SharedState.CadData(i, 0) = 4 And SharedState.CadData(i, 20) = 0 And SharedState.CadData(i, 1) = SharedState.CadData(i, 3) Then
                        xxken += Math.Abs(SharedState.CadData(i, 2) - SharedState.CadData(i, 4))

                        For j = 1 To SharedState.LineCount
                            ' Vertical rows carrying 2 in column 8 must share row i's column 1
                            ' within SakuzuGosa before the span tests apply.
                            If SharedState.CadData(j, 8) = 2 And SharedState.CadData(j, 0) = 4 And SharedState.CadData(j, 20) = 0 And SharedState.CadData(j, 1) = SharedState.CadData(j, 3) And SharedState.CadData(j, 1) >= SharedState.CadData(i, 1) - SharedState.SakuzuGosa And SharedState.CadData(j, 1) <= SharedState.CadData(i, 1) + SharedState.SakuzuGosa Then
                                If SharedState.CadData(j, 2) < SharedState.CadData(j, 4) Then
                                    If SharedState.CadData(i, 2) >= SharedState.CadData(j, 2) - SharedState.SakuzuGosa And SharedState.CadData(i, 4) >= SharedState.CadData(j, 2) - SharedState.SakuzuGosa And SharedState.CadData(i, 2) <= SharedState.CadData(j, 4) + SharedState.SakuzuGosa And SharedState.CadData(i, 4) <= SharedState.CadData(j, 4) + SharedState.SakuzuGosa Then
                                        xxkabe += Math.Abs(SharedState.CadData(i, 2) - SharedState.CadData(i, 4))
                                    ElseIf SharedState.CadData(j, 2) >= SharedState.CadData(i, 2) - SharedState.SakuzuGosa And SharedState.CadData(j, 4) >= SharedState.CadData(i, 2) - SharedState.SakuzuGosa And SharedState.CadData(j, 2) <= SharedState.CadData(i, 4) + SharedState.SakuzuGosa And SharedState.CadData(j, 4) <= SharedState.CadData(i, 4) + SharedState.SakuzuGosa Then
                                        xxkabe += Math.Abs(SharedState.CadData(j, 2) - SharedState.CadData(j, 4))
                                    End If
                                Else
                                    If SharedState.CadData(i, 2) >= SharedState.CadData(j, 4) - SharedState.SakuzuGosa And SharedState.CadData(i, 4) >= SharedState.CadData(j, 4) - SharedState.SakuzuGosa And SharedState.CadData(i, 2) <= SharedState.CadData(j, 2) + SharedState.SakuzuGosa And SharedState.CadData(i, 4) <= SharedState.CadData(j, 2) + SharedState.SakuzuGosa Then
                                        xxkabe += Math.Abs(SharedState.CadData(i, 2) - SharedState.CadData(i, 4))
                                    ElseIf SharedState.CadData(j, 2) >= SharedState.CadData(i, 4) - SharedState.SakuzuGosa And SharedState.CadData(j, 4) >= SharedState.CadData(i, 4) - SharedState.SakuzuGosa And SharedState.CadData(j, 2) <= SharedState.CadData(i, 2) + SharedState.SakuzuGosa And SharedState.CadData(j, 4) <= SharedState.CadData(i, 2) + SharedState.SakuzuGosa Then
                                        xxkabe += Math.Abs(SharedState.CadData(j, 2) - SharedState.CadData(j, 4))
                                    End If
                                End If
                            End If
                        Next j
                    End If
                Next i

                ' The last result. When LineCount is 0, the method ends with every slot still at
                ' the zero set at the start.
                If xxken = 0 Then SharedState.TyokaKabeRituY(2) = 0 Else SharedState.TyokaKabeRituY(2) = Fix(xxkabe / xxken * 100) / 100

            End If

        End Sub

    End Class
End Namespace
