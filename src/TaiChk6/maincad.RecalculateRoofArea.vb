' Handles a button click that works out two values and puts them in form text boxes: a roof area
' and a roof floor area. For the roof area it uses segment outlines drawn per floor in
' SharedState.MensekiData whenever any exist; otherwise it uses the difference of 重床面積(1) and
' 重床面積(2), adjusted by the eave factor. The roof floor area then comes from floor outlines less
' void outlines, but only when both kinds exist; otherwise it uses the same 重床面積 difference. GoTo
' labels set the order of these steps. The polygon steps use the shared TakakuX, TakakuY and
' TakakuCount as scratch buffers, so afterwards those hold the last outline built.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits Form

    ''' <summary>
    ''' Runs top to bottom through labelled blocks: a roof area from either 重床面積 or polygons, then
    ''' ﾁｪｯｸ不要 for the roof floor area, then ﾄﾞｰﾏｰ面積計算地震重量, which every path reaches last. Each path
    ''' writes its results straight into the text boxes.
    ''' </summary>
    Private Sub RecalculateRoofArea(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button屋根面積計算3.Click

        ' area is carried from block to block; the polygon branch relies on it still being 0 from
        ' here, because the jump into that branch happens before area is first assigned.
        Dim polygonSum, area, voidPolygonSum, voidArea As Double
        ' floorHits and voidHits act as 0/1 flags in the ﾁｪｯｸ不要 check, and as counts of floors
        ' with an outline in the polygon floor pass.
        Dim i, j, floorHits, voidHits, floorNo As Integer
        polygonSum = 0
        area = 0
        voidPolygonSum = 0
        voidArea = 0
        floorHits = 0
        voidHits = 0
        floorNo = 0
        '入力チェック
        '階ごとにチェック
        For floorNo = 1 To SharedState.KobetuMensekiCount
            '各面積に対して
            For i = 0 To SharedState.MensekiCount - 1
                ' A row with column 0 = 2, column 7 = 4 and column 8 equal to the floor number
                ' marks a roof outline segment. The first one found on any floor leaves both loops
                ' and switches the roof area to the polygon calculation.
                If (SharedState.MensekiData(i, 0) = 2) And (SharedState.MensekiData(i, 7) = 4) And (SharedState.MensekiData(i, 8) = floorNo) Then
                    GoTo ﾁｪｯｸ相違あり
                End If
            Next i
        Next floorNo

        '上記以外の場合
        If SharedState.重床面積(1) = 0 And SharedState.重床面積(2) = 0 Then
            ' With neither 重床面積 value entered, no roof area can be derived, so the roof fields are
            ' reset and the roof floor area step is skipped as well.
            MessageBox.Show(Messages.ºІ(), Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Text屋根床面積3.Text = ""
            Text屋根地震時重量3.Text = Messages.П()
            Text屋根面積03.Text = Messages.П()
            Text屋根面積3.Text = Messages.П()
            GoTo ﾁｪｯｸ不要
        Else
            '重床面積1・2は入力されている
            area = Val(SharedState.重床面積(1)) - Val(SharedState.重床面積(2))
        End If

'=================================================================================================================
        If area <= 0 Then '底面積が0負値の場合
            '値が0の場合
            If area = 0 Then MessageBox.Show(Messages.ºЇ(), Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Information)
            '値がマイナスの場合
            If area < 0 Then MessageBox.Show(Messages.ºЈ(), Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            ' A zero or negative difference fills both roof area boxes with Messages.ieo(), the
            ' same value used as the format pattern elsewhere. The jump target runs its own area
            ' <= 0 test, so it shows the same message again and fills Text屋根床面積3 the same way.
            Text屋根面積03.Text = Messages.ieo()                                     '計算結果のクリア
            Text屋根面積3.Text = Messages.ieo()                                     '計算結果のクリア
            Label150.Text = Messages.ºЉ()
            GoTo ﾄﾞｰﾏｰ面積計算
        End If
        ' The choice of message depends only on Radio軒の出30; the calculation that follows is the
        ' same either way.
        If Radio軒の出30.Checked Then
            MessageBox.Show(Messages.ºЊ(), Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        Else
            MessageBox.Show(Messages.ºЋ(), Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        '公式オプション用（Fix関数）
        area = Fix(area * 100 + 0.9) / 100
        ' The rounding just above adds 0.9 hundredths and then truncates. 12.341 becomes 1234.1 +
        ' 0.9 = 1235, so 12.35; 12.3405 becomes 1234.95, which truncates to 12.34. Only a
        ' remainder of at least 0.1 hundredth rounds up.
        Text屋根面積03.Text = Format(area, Messages.ieo())

        '軒の出係数の考慮
        area = Fix(area * Val(Text軒の出係数2.Text) * 100 + 0.9) / 100
        ' Val turns the eave factor text into a number, and empty or non-numeric text gives 0,
        ' which sends area to 0 for the next block. Example: 12.35 × 1.1 = 13.585, then 1358.5 +
        ' 0.9 = 1359.4, truncated to 13.59.
        Text屋根面積3.Text = Format(area, Messages.ieo())
        ' Label150 shows Messages.ºЌ() after a successful 重床面積 calculation and Messages.ºЉ() after
        ' a zero or negative one.
        Label150.Text = Messages.ºЌ()
ﾄﾞｰﾏｰ面積計算:
'=================================================================================================================

        '底面積が0負値の場合
        If area <= 0 Then
            '値が0の場合
            If area = 0 Then MessageBox.Show(Messages.ºЇ(), Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Information)
            '値がマイナスの場合
            If area < 0 Then MessageBox.Show(Messages.ºЈ(), Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            ' Here area is either the eave-adjusted roof area or the zero or negative difference,
            ' so the roof floor area box takes whichever value reached this block.
            Text屋根床面積3.Text = Messages.ieo()                                     '計算結果のクリア
        Else
            ' The rounding below leaves a value that already has two decimals unchanged: 13.59
            ' gives 1359 + 0.9, which truncates back to 1359.
            MessageBox.Show(Messages.ºЎ(), Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Information)
            '公式オプション用（Fix関数）
            area = Fix(area * 100 + 0.9) / 100
            Text屋根床面積3.Text = Format(area, Messages.ieo())
        End If
        ' Skips the polygon roof branch, because the roof area is already set from 重床面積.
        GoTo ﾁｪｯｸ不要

ﾁｪｯｸ相違あり:
        ' Polygon roof branch. Each floor's column 7 = 4 segments are chained into one outline,
        ' and the absolute areas are summed over floors.
        MessageBox.Show(Messages.ºЏ(), Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        '面積の計算
        For floorNo = 1 To SharedState.KobetuMensekiCount
            ' TakakuCount is the next free slot, counted from 1 with slot 0 unused; the value 1
            ' means no point has been stored for this floor yet.
            SharedState.TakakuCount = 1
            polygonSum = 0
            For i = 0 To SharedState.MensekiCount - 1
                If (SharedState.MensekiData(i, 0) = 2) And (SharedState.MensekiData(i, 7) = 4) And (SharedState.MensekiData(i, 8) = floorNo) Then
                    If SharedState.TakakuCount = 1 Then
                        ' The first segment gives both its start (columns 1, 2) and its end
                        ' (columns 4, 5); each later one adds only its end. Rows are read in
                        ' MensekiData order, so the outline is correct only if that order follows
                        ' the chain with each start meeting the previous end.
                        SharedState.TakakuX(1) = SharedState.MensekiData(i, 1)       'データ１をコピーする
                        SharedState.TakakuY(1) = SharedState.MensekiData(i, 2)       'データ１をコピーする
                        SharedState.TakakuX(2) = SharedState.MensekiData(i, 4)       'データ２をコピーする
                        SharedState.TakakuY(2) = SharedState.MensekiData(i, 5)       'データ２をコピーする
                        SharedState.TakakuCount = 3
                    Else
                        ' Appends the segment's end point and moves the free slot forward.
                        SharedState.TakakuX(SharedState.TakakuCount) = SharedState.MensekiData(i, 4)       'データ２をコピーする
                        SharedState.TakakuY(SharedState.TakakuCount) = SharedState.MensekiData(i, 5)       'データ２をコピーする
                        SharedState.TakakuCount += 1
                    End If
                End If
            Next i
'=================================================================================================================
            '各座標にデータがある場合
            If SharedState.TakakuCount > 1 Then
                '始点と終点を一つに決定する
                If (SharedState.TakakuX(SharedState.TakakuCount - 1) >= (SharedState.TakakuX(1) - SharedState.SakuzuGosa) And
                    SharedState.TakakuX(SharedState.TakakuCount - 1) <= (SharedState.TakakuX(1) + SharedState.SakuzuGosa)) And
                   (SharedState.TakakuY(SharedState.TakakuCount - 1) >= (SharedState.TakakuY(1) - SharedState.SakuzuGosa) And
                    SharedState.TakakuY(SharedState.TakakuCount - 1) <= (SharedState.TakakuY(1) + SharedState.SakuzuGosa)) Then
                    ' If the last point is within SakuzuGosa of the first in both X and Y, it is
                    ' snapped onto the first and the count drops by one. With points in slots 1 to
                    ' n and a count of n+1, this leaves vertices 1 to n−1 with slot n as the
                    ' closing copy.
                    SharedState.TakakuX(SharedState.TakakuCount - 1) = SharedState.TakakuX(1)
                    SharedState.TakakuY(SharedState.TakakuCount - 1) = SharedState.TakakuY(1)
                    SharedState.TakakuCount = SharedState.TakakuCount - 1
                Else
                    ' Otherwise a closing copy of the first point goes into the free slot and the
                    ' count is kept. In both cases the vertices are slots 1 to TakakuCount−1.
                    SharedState.TakakuX(SharedState.TakakuCount) = SharedState.TakakuX(1)
                    SharedState.TakakuY(SharedState.TakakuCount) = SharedState.TakakuY(1)
                End If

                '面積を算出する
                For i = 1 To SharedState.TakakuCount - 1
                    If i = 1 Then
                        ' Shoelace sum of x(i+1) − x(i−1) times y(i), with index 1 wrapping to the
                        ' last vertex and the last wrapping to 1; the result is twice the signed
                        ' area. For the square (0,0), (1000,0), (1000,1000), (0,1000) the terms
                        ' are 0, 0, −1,000,000 and −1,000,000, giving −2,000,000.
                        polygonSum = (SharedState.TakakuX(i + 1) - SharedState.TakakuX(SharedState.TakakuCount - 1)) * SharedState.TakakuY(i)
                    ElseIf i = (SharedState.TakakuCount - 1) Then
                        polygonSum += (SharedState.TakakuX(1) - SharedState.TakakuX(i - 1)) * SharedState.TakakuY(i)
                    Else
                        polygonSum += (SharedState.TakakuX(i + 1) - SharedState.TakakuX(i - 1)) * SharedState.TakakuY(i)
                    End If
                Next i
                ' Taking the absolute value makes clockwise and counter-clockwise outlines add the
                ' same amount.
                area += System.Math.Abs(polygonSum)   '面積の加算
            End If
        Next floorNo

        ' Halves the shoelace sum and scales by 1,000,000: the square in the example gives
        ' 2,000,000 / 2,000,000 = 1.00.
        area = area / 2000000

        '公式オプション用（Fix関数）
        area = Fix(area * 100 + 0.9) / 100
        Text屋根面積03.Text = Format(area, Messages.ieo())
        ' This branch applies no eave factor, so Text屋根面積3 receives the same text as Text屋根面積03.
        ' Control then falls through into ﾁｪｯｸ不要.
        Radio軒の出30.Checked = True
        Text屋根面積3.Text = Text屋根面積03.Text
'=================================================================================================================

ﾁｪｯｸ不要:
        ' Both roof paths arrive here. A floor outline is column 0 = 1 with column 7 = 1, and a
        ' void outline is column 0 = 2 with column 7 = 1; each flag is set if any floor has one.
        floorHits = 0
        voidHits = 0
        For floorNo = 1 To SharedState.KobetuMensekiCount
            For i = 0 To SharedState.MensekiCount - 1
                '入力のある面積種別の存在チェック
                If (SharedState.MensekiData(i, 0) = 1) And (SharedState.MensekiData(i, 7) = 1) And (SharedState.MensekiData(i, 8) = floorNo) Then floorHits = 1
                '入力のある面積種別の存在チェック
                If (SharedState.MensekiData(i, 0) = 2) And (SharedState.MensekiData(i, 7) = 1) And (SharedState.MensekiData(i, 8) = floorNo) Then voidHits = 1
            Next i
        Next floorNo
        ' The polygon floor calculation runs only when both kinds exist. If only one kind exists,
        ' the 重床面積 values are used instead.
        If floorHits = 1 And voidHits = 1 Then GoTo 吹抜メッセージ表示
        '上記以外の場合
        If SharedState.重床面積(1) = 0 And SharedState.重床面積(2) = 0 Then
            ' With neither 重床面積 value entered, all four boxes are emptied, including roof areas
            ' just written by the polygon branch.
            MessageBox.Show(Messages.ºА(), Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Text屋根床面積3.Text = ""
            Text屋根地震時重量3.Text = ""
            Text屋根面積03.Text = ""
            Text屋根面積3.Text = ""
            GoTo ﾄﾞｰﾏｰ面積計算地震重量
        Else
            '重床面積1・2は入力されている
            area = Val(SharedState.重床面積(1)) - Val(SharedState.重床面積(2))
        End If

'=================================================================================================================
        If area <= 0 Then '底面積が0負値の場合
            '値が0の場合
            If area = 0 Then MessageBox.Show(Messages.ºЇ(), Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Information)
            '値がマイナスの場合
            If area < 0 Then MessageBox.Show(Messages.ºЈ(), Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            ' A zero or negative difference puts Messages.ieo() in the roof floor box and goes
            ' straight to the final step.
            Text屋根床面積3.Text = Messages.ieo()                                     '計算結果のクリア
            GoTo ﾄﾞｰﾏｰ面積計算地震重量
        End If
        MessageBox.Show(Messages.ºЎ(), Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Information)

        '公式オプション用（Fix関数）
        area = Fix(area * 100 + 0.9) / 100
        ' Rounded with the same add-0.9-hundredths truncation used for the roof area.
        Text屋根床面積3.Text = Format(area, Messages.ieo())
        GoTo ﾄﾞｰﾏｰ面積計算地震重量
'=================================================================================================================
吹抜メッセージ表示:
        MessageBox.Show(Messages.ºБ(), Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

        floorHits = 0
        voidHits = 0
        ' area is reset because at this point it still holds the roof area.
        area = 0
        '床面積の計算
        For floorNo = 1 To SharedState.KobetuMensekiCount
            SharedState.TakakuCount = 1
            polygonSum = 0
            voidPolygonSum = 0
            For i = 0 To SharedState.MensekiCount - 1
                ' Collects floor outline segments using the same chaining, closing and shoelace
                ' steps as the roof branch.
                If (SharedState.MensekiData(i, 0) = 1) And (SharedState.MensekiData(i, 7) = 1) And (SharedState.MensekiData(i, 8) = floorNo) Then
                    If SharedState.TakakuCount = 1 Then
                        SharedState.TakakuX(1) = SharedState.MensekiData(i, 1)       'データ１をコピーする
                        SharedState.TakakuY(1) = SharedState.MensekiData(i, 2)       'データ１をコピーする
                        SharedState.TakakuX(2) = SharedState.MensekiData(i, 4)       'データ２をコピーする
                        SharedState.TakakuY(2) = SharedState.MensekiData(i, 5)       'データ２をコピーする
                        SharedState.TakakuCount = 3
                    Else
                        SharedState.TakakuX(SharedState.TakakuCount) = SharedState.MensekiData(i, 4)       'データ２をコピーする
                        SharedState.TakakuY(SharedState.TakakuCount) = SharedState.MensekiData(i, 5)       'データ２をコピーする
                        SharedState.TakakuCount += 1
                    End If
                End If
            Next i
            '各座標にデータがある場合
            If SharedState.TakakuCount > 1 Then
                '始点と終点を一つに決定する
                If (SharedState.TakakuX(SharedState.TakakuCount - 1) >= (SharedState.TakakuX(1) - SharedState.SakuzuGosa) And
                    SharedState.TakakuX(SharedState.TakakuCount - 1) <= (SharedState.TakakuX(1) + SharedState.SakuzuGosa)) And
                   (SharedState.TakakuY(SharedState.TakakuCount - 1) >= (SharedState.TakakuY(1) - SharedState.SakuzuGosa) And
                    SharedState.TakakuY(SharedState.TakakuCount - 1) <= (SharedState.TakakuY(1) + SharedState.SakuzuGosa)) Then
                    SharedState.TakakuX(SharedState.TakakuCount - 1) = SharedState.TakakuX(1)
                    SharedState.TakakuY(SharedState.TakakuCount - 1) = SharedState.TakakuY(1)
                    SharedState.TakakuCount = SharedState.TakakuCount - 1
                Else
                    SharedState.TakakuX(SharedState.TakakuCount) = SharedState.TakakuX(1)
                    SharedState.TakakuY(SharedState.TakakuCount) = SharedState.TakakuY(1)
                End If

                '面積を算出する
                For i = 1 To SharedState.TakakuCount - 1
                    If i = 1 Then
                        polygonSum = (SharedState.TakakuX(i + 1) - SharedState.TakakuX(SharedState.TakakuCount - 1)) * SharedState.TakakuY(i)
                    ElseIf i = (SharedState.TakakuCount - 1) Then
                        polygonSum += (SharedState.TakakuX(1) - SharedState.TakakuX(i - 1)) * SharedState.TakakuY(i)
                    Else
                        polygonSum += (SharedState.TakakuX(i + 1) - SharedState.TakakuX(i - 1)) * SharedState.TakakuY(i)
                    End If
                Next i
                ' Counts floors that had a floor outline; the total area sums the absolute values
                ' over those floors.
                floorHits += 1
                area += System.Math.Abs(polygonSum)   '床面積の加算
            End If
        Next floorNo


        For floorNo = 1 To SharedState.KobetuMensekiCount
            SharedState.TakakuCount = 1
            polygonSum = 0
            voidPolygonSum = 0
            For i = 0 To SharedState.MensekiCount - 1
                ' Same steps for void outlines, summed into voidArea, which is still 0 because
                ' nothing before this point assigns it.
                If (SharedState.MensekiData(i, 0) = 2) And (SharedState.MensekiData(i, 7) = 1) And (SharedState.MensekiData(i, 8) = floorNo) Then
                    If SharedState.TakakuCount = 1 Then
                        SharedState.TakakuX(1) = SharedState.MensekiData(i, 1)       'データ１をコピーする
                        SharedState.TakakuY(1) = SharedState.MensekiData(i, 2)       'データ１をコピーする
                        SharedState.TakakuX(2) = SharedState.MensekiData(i, 4)       'データ２をコピーする
                        SharedState.TakakuY(2) = SharedState.MensekiData(i, 5)       'データ２をコピーする
                        SharedState.TakakuCount = 3
                    Else
                        SharedState.TakakuX(SharedState.TakakuCount) = SharedState.MensekiData(i, 4)       'データ２をコピーする
                        SharedState.TakakuY(SharedState.TakakuCount) = SharedState.MensekiData(i, 5)       'データ２をコピーする
                        SharedState.TakakuCount += 1
                    End If
                End If
            Next i
            '各座標にデータがある場合
            If SharedState.TakakuCount > 1 Then
                '始点と終点を一つに決定する
                If (SharedState.TakakuX(SharedState.TakakuCount - 1) >= (SharedState.TakakuX(1) - SharedState.SakuzuGosa) And
                    SharedState.TakakuX(SharedState.TakakuCount - 1) <= (SharedState.TakakuX(1) + SharedState.SakuzuGosa)) And
                   (SharedState.TakakuY(SharedState.TakakuCount - 1) >= (SharedState.TakakuY(1) - SharedState.SakuzuGosa) And
                    SharedState.TakakuY(SharedState.TakakuCount - 1) <= (SharedState.TakakuY(1) + SharedState.SakuzuGosa)) Then
                    SharedState.TakakuX(SharedState.TakakuCount - 1) = SharedState.TakakuX(1)
                    SharedState.TakakuY(SharedState.TakakuCount - 1) = SharedState.TakakuY(1)
                    SharedState.TakakuCount = SharedState.TakakuCount - 1
                Else
                    SharedState.TakakuX(SharedState.TakakuCount) = SharedState.TakakuX(1)
                    SharedState.TakakuY(SharedState.TakakuCount) = SharedState.TakakuY(1)
                End If

                '面積を算出する
                For i = 1 To SharedState.TakakuCount - 1
                    If i = 1 Then
                        voidPolygonSum = (SharedState.TakakuX(i + 1) - SharedState.TakakuX(SharedState.TakakuCount - 1)) * SharedState.TakakuY(i)
                    ElseIf i = (SharedState.TakakuCount - 1) Then
                        voidPolygonSum += (SharedState.TakakuX(1) - SharedState.TakakuX(i - 1)) * SharedState.TakakuY(i)
                    Else
                        voidPolygonSum += (SharedState.TakakuX(i + 1) - SharedState.TakakuX(i - 1)) * SharedState.TakakuY(i)
                    End If
                Next i
                voidHits += 1
                voidArea += System.Math.Abs(voidPolygonSum)   '吹き抜け面積の加算
            End If
        Next floorNo
        '公式オプション用（Fix関数）
        If area > 0 Then
            ' Floor and void totals are each scaled and rounded before being subtracted. For
            ' example, 50.004 becomes 50.01 and 10.2 stays 10.20, giving 39.81.
            area = area / 2000000
            area = Fix(area * 100 + 0.9) / 100
        End If

        If voidArea > 0 Then
            voidArea = voidArea / 2000000
            voidArea = Fix(voidArea * 100 + 0.9) / 100
        End If
        ' Only a positive net area is shown; voids equal to or larger than the floor area show a
        ' message and leave the box empty.
        If area - voidArea > 0 Then
            Text屋根床面積3.Text = Format(area - voidArea, Messages.ieo())
        Else
            MessageBox.Show(Messages.ºВ(), Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Text屋根床面積3.Text = ""
        End If
'=================================================================================================================
ﾄﾞｰﾏｰ面積計算地震重量:
        ' Every path clears the seismic weight box, so the weight must be worked out again after
        ' any change in area.
        Text屋根地震時重量3.Text = ""
        ' When Check未計算 is ticked, the roof weight group is tinted light green.
        If Check未計算.Checked Then Group屋根重量3.BackColor = Color.FromArgb(230, 255, 230)
    End Sub

End Class
End Namespace
