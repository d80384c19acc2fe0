' Walks the joint rows of SharedState.SinData whose columns 0 and 7 are both 2, level by level,
' starting from the lowest column-9 value and moving to each next higher value present, and writes
' one result column per level. For each level it clears the two KenkokuSetugo work arrays, then
' calls WidthSantei, BuildYGridJointTable and RunJoinCalculation in that order. It then finds the
' result column whose header matches YTori and copies matching work rows into SetugoKekka1/2,
' Table3Result1/2 and SetugoSiyo1/2. YTori carries the current level from one pass to the next.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class SetugoKekka
    Inherits System.Windows.Forms.Form

    Private Sub CalculateYGridJoints()
        Dim LoopCount As Integer
        Dim gcnt1 As Integer
        Dim gcnt2 As Integer
        Dim RetuCount As Integer

        Dim tmp$
        Dim tmp2$

        tmp$ = ""
        tmp2$ = ""

        SharedState.AxisDisplay = 1
        '基準位置を定める
        SharedState.YTori = 0
        ' A YTori of 0 counts as unset, so a qualifying row at level 0 is replaced by the next
        ' qualifying row; if no row qualifies, YTori stays 0 and level 0 is still processed once.
        For ScanCount = 1 To SharedState.SinCount
            '節のデータから構造種類１が２（上弦材）で、方向が２（Y方向）なら
            If SharedState.SinData(ScanCount, 0) = 2 And SharedState.SinData(ScanCount, 7) = 2 Then
                '最初の１つ目か
                If SharedState.YTori = 0 Then
                    '節ナンバーをYの基準位置にする
                    SharedState.YTori = SharedState.SinData(ScanCount, 9)
                Else
                    'すでに基準位置が存在する
                    '今読み込んでいる高さより低いなら（つまり一番低い節が基準）
                    If SharedState.YTori > SharedState.SinData(ScanCount, 9) Then
                        SharedState.YTori = SharedState.SinData(ScanCount, 9)

                    End If
                End If
            End If
        Next '節ナンバー計算終了

        ' Jumps straight into the loop body, so the lowest level is processed before the Loop
        ' condition is first tested.
        GoTo OOK

        Do While SharedState.YTori < SharedState.YSinCount
            ' Tries each higher level in turn and takes the first one present, so gaps are
            ' skipped; e.g. YTori=2, YSinCount=5, rows at 2 and 4: k=1 finds no level 3, k=2 finds
            ' 4.
            For k = 1 To SharedState.YSinCount - SharedState.YTori


                For ScanCount = 1 To SharedState.SinCount '節の数だけループ
                    '節のデータから、Y方向が基準位置のものを検索
                    If SharedState.SinData(ScanCount, 0) = 2 And SharedState.SinData(ScanCount, 7) = 2 And SharedState.YTori + k = SharedState.SinData(ScanCount, 9) Then
                        SharedState.YTori = SharedState.SinData(ScanCount, 9)
                        ' The progress bar moves by 20/YSinCount for each level after the first,
                        ' since the first level enters through the GoTo above.
                        My.Forms.maincad.ProgressBar進捗.Value = My.Forms.maincad.ProgressBar進捗.Value + (20 / SharedState.YSinCount)

                        GoTo OOK
                    End If
                Next
            Next

            ' Reached only when no qualifying row lies above YTori, which ends the walk.
            Exit Sub
OOK:


            'Line 1
            For i = 0 To 53
                ' The work arrays are cleared before the calls below so that no rows from the
                ' previous level carry over.
                For j = 0 To 29
                    SharedState.KenkokuSetugo1(i, j) = 0
                    SharedState.KenkokuSetugo2(i, j) = 0

                Next
            Next

            '最大応力度を探す
            SharedState.WidthSantei()

            ' Line 1

            Call BuildYGridJointTable()
            ' Line 1作成終了

            Call RunJoinCalculation()

            ' Caps the header search at 51 columns, columns 2 to 52 of SetugoKekka1 row 1.
            If ListBox2.Items.Count < 51 Then
                gcnt2 = ListBox2.Items.Count - 1
            Else
                gcnt2 = 50
            End If
            ' The result column is the one whose row-1 header, read from its second character on,
            ' equals YTori. If none matches, RetuCount stays 0 and the level writes nothing.
            RetuCount = 0
            For gcnt1 = 0 To gcnt2 'カレントスケジュールシートの列数分繰り返し
                '基準位置が節番号を算出する
                If SharedState.YTori = Val(Mid(CStr(SharedState.SetugoKekka1(1, gcnt1 + 2)), 2)) Then
                    RetuCount = gcnt1 + 2
                    Exit For
                End If
            Next


            If ListBox1.Items.Count < 51 Then
                gcnt2 = ListBox1.Items.Count - 1
            Else
                ' Rows i+2 of the result tables and rows j+1 of the work arrays share this bound,
                ' so each side has at most 50 rows.
                gcnt2 = 49
            End If
            ' With no matching column, the -1 bound skips both loops, so this level writes
            ' nothing.
            If RetuCount = 0 Then gcnt2 = -1
            For i = 0 To gcnt2 'カレントスケジュールシートの列数分繰り返し
                For j = 0 To gcnt2 '健全性リストデータの行数分繰り返し
                    tmp$ = ""
                    ' Column 15 is kept only when Val reads it as zero, that is when it is zero or
                    ' does not begin with a number, so a row whose column 15 is a nonzero number
                    ' can never match below.
                    If Val(SharedState.KenkokuSetugo1(j + 1, 15)) = 0 Then
                        tmp$ = SharedState.KenkokuSetugo1(j + 1, 15)
                    End If
                    tmp2$ = ""
                    If Val(SharedState.KenkokuSetugo2(j + 1, 15)) = 0 Then
                        tmp2$ = SharedState.KenkokuSetugo2(j + 1, 15)
                    End If


                    ' A row matches when its column 1 equals the key in column 0 of result row i+2
                    ' and its column 15 text equals Messages.isr().
                    If (SharedState.SetugoKekka1(i + 2, 0) = SharedState.KenkokuSetugo1(j + 1, 1) And tmp = Messages.isr()) Then
                        '断面の計算判定なしなら
                        If Val(SharedState.KenkokuSetugo1(j + 1, 23)) = 0 Then
                            '引っ張りかどうか
                            If SharedState.TasetuTiku = 2 Then
                                '引っ張り節
                                If SharedState.KenkokuSetugo1(j + 1, 22) < 0 Then
                                    '下の値で結束
                                    SharedState.SetugoKekka1(i + 2, RetuCount) = Fix(SharedState.KenkokuSetugo1(j + 1, 22) * 100 - 0.5) / 100
                                Else
                                    '上の値で結束
                                    SharedState.SetugoKekka1(i + 2, RetuCount) = Fix(SharedState.KenkokuSetugo1(j + 1, 22) * 100 + 0.5) / 100
                                End If
                            Else
                                '短い側の値を選択
                                If SharedState.KenkokuSetugo1(j + 1, 11) < 0 Then
                                    '下の値で結束
                                    SharedState.SetugoKekka1(i + 2, RetuCount) = Fix(SharedState.KenkokuSetugo1(j + 1, 11) * 100 - 0.5) / 100
                                Else
                                    '上の値で結束
                                    SharedState.SetugoKekka1(i + 2, RetuCount) = Fix(SharedState.KenkokuSetugo1(j + 1, 11) * 100 + 0.5) / 100
                                End If

                            End If
                            ' With no value in column 23, the rounded stress comes from column 22
                            ' when TasetuTiku is 2 and from column 11 otherwise, paired with
                            ' column 13; a nonzero column 23 is copied unrounded, paired with
                            ' column 26.
                            SharedState.Table3Result1(i + 2, RetuCount) = SharedState.KenkokuSetugo1(j + 1, 13)
                        Else
                            '断面判定が既にあるならそれを参照（G3Q3からの計算による場合があり、重複を避ける
                            SharedState.SetugoKekka1(i + 2, RetuCount) = SharedState.KenkokuSetugo1(j + 1, 23)
                            SharedState.Table3Result1(i + 2, RetuCount) = SharedState.KenkokuSetugo1(j + 1, 26)
                        End If


                        '施工方法
                        '結果＝0＝しない(白)、結果=1マルテン、結果=2ひよせ結束、結果=3フレア直続ぎ

                        If SharedState.KenkokuSetugo1(j + 1, 28) = 0 And SharedState.KenkokuSetugo1(j + 1, 29) = 0 Then
                            ' Both columns 28 and 29 at zero give 5; otherwise the first branch in
                            ' the order 1, 2, 3 that either column meets wins, e.g. 28=2 and 29=1
                            ' gives 1, and 28=0 and 29=3 gives 3; any other pair gives 4.
                            SharedState.SetugoSiyo1(i + 2, RetuCount) = 5
                        ElseIf SharedState.KenkokuSetugo1(j + 1, 28) = 1 Or SharedState.KenkokuSetugo1(j + 1, 29) = 1 Then
                            SharedState.SetugoSiyo1(i + 2, RetuCount) = 1
                        ElseIf SharedState.KenkokuSetugo1(j + 1, 28) = 2 Or SharedState.KenkokuSetugo1(j + 1, 29) = 2 Then
                            SharedState.SetugoSiyo1(i + 2, RetuCount) = 2
                        ElseIf SharedState.KenkokuSetugo1(j + 1, 28) = 3 Or SharedState.KenkokuSetugo1(j + 1, 29) = 3 Then
                            SharedState.SetugoSiyo1(i + 2, RetuCount) = 3
                        Else
                            SharedState.SetugoSiyo1(i + 2, RetuCount) = 4
                        End If

                    End If

                    ' The second list has no column-23 branch, and outside TasetuTiku 2 it reads
                    ' column 10 rather than column 11.
                    If (SharedState.SetugoKekka2(i + 2, 0) = SharedState.KenkokuSetugo2(j + 1, 1) And tmp2 = Messages.isr()) Then
                        If SharedState.TasetuTiku = 2 Then
                            '引っ張り方向なら計算応力度（圧絶対値、長さ比率）を参照
                            If SharedState.KenkokuSetugo2(j + 1, 22) < 0 Then
                                ' Adding or subtracting 0.5 before Fix rounds half away from zero
                                ' to two decimals: 1.236 gives 123.6+0.5=124.1, Fix 124, so 1.24;
                                ' -1.236 gives -124.1, Fix -124, so -1.24.
                                SharedState.SetugoKekka2(i + 2, RetuCount) = Fix(SharedState.KenkokuSetugo2(j + 1, 22) * 100 - 0.5) / 100
                            Else
                                SharedState.SetugoKekka2(i + 2, RetuCount) = Fix(SharedState.KenkokuSetugo2(j + 1, 22) * 100 + 0.5) / 100
                            End If
                        Else
                            '短い側の値を選択
                            If SharedState.KenkokuSetugo2(j + 1, 10) < 0 Then
                                SharedState.SetugoKekka2(i + 2, RetuCount) = Fix(SharedState.KenkokuSetugo2(j + 1, 10) * 100 - 0.5) / 100
                            Else
                                SharedState.SetugoKekka2(i + 2, RetuCount) = Fix(SharedState.KenkokuSetugo2(j + 1, 10) * 100 + 0.5) / 100
                            End If
                        End If
                        ' The column-13 value goes into the same cell of Table3Result2 as the
                        ' rounded stress in SetugoKekka2.
                        SharedState.Table3Result2(i + 2, RetuCount) = SharedState.KenkokuSetugo2(j + 1, 13)

                        ' Uses the same mapping from columns 28 and 29 as the first list.
                        If SharedState.KenkokuSetugo2(j + 1, 28) = 0 And SharedState.KenkokuSetugo2(j + 1, 29) = 0 Then
                            SharedState.SetugoSiyo2(i + 2, RetuCount) = 5
                        ElseIf SharedState.KenkokuSetugo2(j + 1, 28) = 1 Or SharedState.KenkokuSetugo2(j + 1, 29) = 1 Then
                            SharedState.SetugoSiyo2(i + 2, RetuCount) = 1
                        ElseIf SharedState.KenkokuSetugo2(j + 1, 28) = 2 Or SharedState.KenkokuSetugo2(j + 1, 29) = 2 Then
                            SharedState.SetugoSiyo2(i + 2, RetuCount) = 2
                        ElseIf SharedState.KenkokuSetugo2(j + 1, 28) = 3 Or SharedState.KenkokuSetugo2(j + 1, 29) = 3 Then
                            SharedState.SetugoSiyo2(i + 2, RetuCount) = 3
                        Else
                            SharedState.SetugoSiyo2(i + 2, RetuCount) = 4
                        End If

                    End If



                Next
            Next
        Loop

    End Sub


End Class
End Namespace
