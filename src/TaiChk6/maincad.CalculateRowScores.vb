' Scores one row of the shared wall table SharedState.KabeYoso. It picks the row index, clears
' columns 16 and 17, then builds column 16 as a sum of fixed increments chosen by which Messages
' substrings appear in column 1 and in columns 0 and 2, while column 17 is set from the column 1
' type alone. SharedState.TaiShindan chooses between two nearly identical rule sets, and the flags
' TSdataChk1 and TSdataChk2 switch extra groups of increments on. When TSBairitudataChk is True
' the summed value is replaced by one recomputed from column 18.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared without a type, so it is an Object; only the value 1 makes CalculateRowScores use
    ''' SelectedRow, and any other value falls back to _rowIndex.
    ''' </summary>
    Private _useManualRow

    ''' <summary>
    ''' Writes its result into the shared table instead of returning it; only columns 16 and 17 of a
    ''' single row are changed, and every other column is only read.
    ''' </summary>
    Private Sub CalculateRowScores()
        Dim wkColCnt1 As Integer
        Dim wkColCnt2 As Integer
        Dim wkKabetyousetu As Single
        wkKabetyousetu = 0
        '//UChk用データ格納カウント
        If _useManualRow = 1 Then
            ' The row picked here is the only row touched, and wkColCnt1 stays fixed for the rest
            ' of the method.
            wkColCnt1 = SelectedRow
        Else
            ' Neither index is range-checked, so an index outside the first dimension of KabeYoso
            ' raises IndexOutOfRangeException on the first access below.
            wkColCnt1 = _rowIndex
        End If


        '//耐震診断の場合
        If SharedState.TaiShindan = 1 Then
            ' Both outputs are cleared first because every rule below adds to column 16 instead of
            ' assigning it; without the reset, a second call on the same row would stack on the
            ' previous total.
            SharedState.KabeYoso(wkColCnt1, 16) = 0
            SharedState.KabeYoso(wkColCnt1, 17) = 0
            ' Column 1 is tested against the type strings in If/ElseIf order, and only the first
            ' match counts, so a text containing both ivl and ivm is scored as ivl; if none match,
            ' this chain adds nothing and column 17 stays 0.
            If InStr(SharedState.KabeYoso(wkColCnt1, 1), Messages.ivl) > 0 Then
                ' Within each of the first three types, npj in the same text picks the higher
                ' pair, e.g. ivl with npj gives 3 and 3, ivl alone gives 1.5 and 1.
                If InStr(SharedState.KabeYoso(wkColCnt1, 1), Messages.npj) > 0 Then
                    SharedState.KabeYoso(wkColCnt1, 16) = SharedState.KabeYoso(wkColCnt1, 16) + 3  '//筋かい・鉄骨
                    SharedState.KabeYoso(wkColCnt1, 17) = 3
                Else
                    SharedState.KabeYoso(wkColCnt1, 16) = SharedState.KabeYoso(wkColCnt1, 16) + 1.5 '//それ以外
                    SharedState.KabeYoso(wkColCnt1, 17) = 1
                End If
            ElseIf InStr(SharedState.KabeYoso(wkColCnt1, 1), Messages.ivm) > 0 Then
                If InStr(SharedState.KabeYoso(wkColCnt1, 1), Messages.npj) > 0 Then
                    ' ivm gives 4 and 6 with npj, and 2 and 4 without.
                    SharedState.KabeYoso(wkColCnt1, 16) = SharedState.KabeYoso(wkColCnt1, 16) + 4  '//筋かい・鉄骨
                    SharedState.KabeYoso(wkColCnt1, 17) = 6
                Else
                    SharedState.KabeYoso(wkColCnt1, 16) = SharedState.KabeYoso(wkColCnt1, 16) + 2 '//それ以外
                    SharedState.KabeYoso(wkColCnt1, 17) = 4
                End If
            ElseIf InStr(SharedState.KabeYoso(wkColCnt1, 1), Messages.ivn) > 0 Then
                If InStr(SharedState.KabeYoso(wkColCnt1, 1), Messages.npj) > 0 Then
                    ' ivn is the highest of the three graded types: 5 and 9 with npj, 3 and 7
                    ' without.
                    SharedState.KabeYoso(wkColCnt1, 16) = SharedState.KabeYoso(wkColCnt1, 16) + 5  '//筋かい・鉄骨
                    SharedState.KabeYoso(wkColCnt1, 17) = 9
                Else
                    SharedState.KabeYoso(wkColCnt1, 16) = SharedState.KabeYoso(wkColCnt1, 16) + 3 '//それ以外
                    SharedState.KabeYoso(wkColCnt1, 17) = 7
                End If
            ElseIf InStr(SharedState.KabeYoso(wkColCnt1, 1), Messages.ixm) > 0 Then
                ' The ixm and ixn types add to column 16 only and leave column 17 at its reset
                ' value of 0; their increments are identical, 2 with npj and 1 without.
                If InStr(SharedState.KabeYoso(wkColCnt1, 1), Messages.npj) > 0 Then
                    SharedState.KabeYoso(wkColCnt1, 16) = SharedState.KabeYoso(wkColCnt1, 16) + 2   '//筋かい・鉄骨
                Else
                    SharedState.KabeYoso(wkColCnt1, 16) = SharedState.KabeYoso(wkColCnt1, 16) + 1 '//それ以外
                End If
            ElseIf InStr(SharedState.KabeYoso(wkColCnt1, 1), Messages.ixn) > 0 Then
                If InStr(SharedState.KabeYoso(wkColCnt1, 1), Messages.npj) > 0 Then
                    SharedState.KabeYoso(wkColCnt1, 16) = SharedState.KabeYoso(wkColCnt1, 16) + 2  '//筋かい・鉄骨
                Else
                    SharedState.KabeYoso(wkColCnt1, 16) = SharedState.KabeYoso(wkColCnt1, 16) + 1  '//それ以外
                End If
            ElseIf InStr(SharedState.KabeYoso(wkColCnt1, 1), Messages.nvz) > 0 Then
                ' nvz is recognised only in this diagnosis branch, and the other branch gives it
                ' no base increment.
                SharedState.KabeYoso(wkColCnt1, 16) = SharedState.KabeYoso(wkColCnt1, 16) + 1
            End If
            ' This check is separate from the type chain, so it stacks on whichever type matched:
            ' 1.5 if oht or ohu is also present, otherwise 0.5.
            If InStr(SharedState.KabeYoso(wkColCnt1, 1), Messages.kff) > 0 Then
                If InStr(SharedState.KabeYoso(wkColCnt1, 1), Messages.oht) > 0 Or InStr(SharedState.KabeYoso(wkColCnt1, 1), Messages.ohu) > 0 Then
                    SharedState.KabeYoso(wkColCnt1, 16) = SharedState.KabeYoso(wkColCnt1, 16) + 1.5
                Else
                    SharedState.KabeYoso(wkColCnt1, 16) = SharedState.KabeYoso(wkColCnt1, 16) + 0.5
                End If
            End If
            ' wkColCnt2 * 2 visits columns 0 and 2, so each rule in the loop can fire once per
            ' column, and the same text in both columns counts twice. Example: column 1 holding
            ' ivm, npj, kff and ohu, column 0 holding ohw without ohx, column 2 empty, both flags
            ' 0, gives 4 + 1.5 + 2.5 = 8 in column 16 and 6 in column 17.
            For wkColCnt2 = 0 To 1
                ' ohv and ohw are exclusive here: ohv wins and adds 0.5, while ohw adds 0.5 when
                ' ohx is also in the text and 2.5 when it is not.
                If InStr(SharedState.KabeYoso(wkColCnt1, wkColCnt2 * 2), Messages.ohv) > 0 Then              'ﾎﾞﾄﾞ釘300-10
                    SharedState.KabeYoso(wkColCnt1, 16) = SharedState.KabeYoso(wkColCnt1, 16) + 0.5
                ElseIf InStr(SharedState.KabeYoso(wkColCnt1, wkColCnt2 * 2), Messages.ohw) > 0 Then          'ﾎﾞﾄﾞ釘
                    If InStr(SharedState.KabeYoso(wkColCnt1, wkColCnt2 * 2), Messages.ohx) > 0 Then         '胴差釘（腰壁がある場合
                        SharedState.KabeYoso(wkColCnt1, 16) = SharedState.KabeYoso(wkColCnt1, 16) + 0.5
                    Else
                        SharedState.KabeYoso(wkColCnt1, 16) = SharedState.KabeYoso(wkColCnt1, 16) + 2.5         '片翼（N81)
                    End If
                End If

                ' With TSdataChk1 set to 1, ohy in the column adds 0.5 alongside ohx and 1 without
                ' it.
                If SharedState.TSdataChk1 = 1 Then                                           '構造用合板
                    If InStr(SharedState.KabeYoso(wkColCnt1, wkColCnt2 * 2), Messages.ohy) > 0 Then          '厚合（腰壁がある場合）
                        If InStr(SharedState.KabeYoso(wkColCnt1, wkColCnt2 * 2), Messages.ohx) > 0 Then          '胴差がある場合
                            SharedState.KabeYoso(wkColCnt1, 16) = SharedState.KabeYoso(wkColCnt1, 16) + 0.5
                        Else
                            SharedState.KabeYoso(wkColCnt1, 16) = SharedState.KabeYoso(wkColCnt1, 16) + 1
                        End If
                    End If
                End If
                ' Each test under TSdataChk2 is an independent If, so one column can collect
                ' several increments; each adds 0.5 when ohx is present and its own larger amount,
                ' between 1 and 2.5, when ohx is absent.
                If SharedState.TSdataChk2 = 1 Then                                           '胴差がない場合の異種用途建物
                    If InStr(SharedState.KabeYoso(wkColCnt1, wkColCnt2 * 2), Messages.ohz) > 0 Then          '腰壁がある場合
                        If InStr(SharedState.KabeYoso(wkColCnt1, wkColCnt2 * 2), Messages.ohx) > 0 Then          '胴差がある場合
                            SharedState.KabeYoso(wkColCnt1, 16) = SharedState.KabeYoso(wkColCnt1, 16) + 0.5
                        Else
                            SharedState.KabeYoso(wkColCnt1, 16) = SharedState.KabeYoso(wkColCnt1, 16) + 2.5
                        End If
                    End If
                    ' oia and oib share one increment, so a column holding both still adds only
                    ' once here.
                    If InStr(SharedState.KabeYoso(wkColCnt1, wkColCnt2 * 2), Messages.oia) > 0 Or InStr(SharedState.KabeYoso(wkColCnt1, wkColCnt2 * 2), Messages.oib) > 0 Then            '片筋交いの場合
                        If InStr(SharedState.KabeYoso(wkColCnt1, wkColCnt2 * 2), Messages.ohx) > 0 Then          '胴差がある場合
                            SharedState.KabeYoso(wkColCnt1, 16) = SharedState.KabeYoso(wkColCnt1, 16) + 0.5
                        Else
                            SharedState.KabeYoso(wkColCnt1, 16) = SharedState.KabeYoso(wkColCnt1, 16) + 2
                        End If
                    End If
                    If InStr(SharedState.KabeYoso(wkColCnt1, wkColCnt2 * 2), Messages.oic) > 0 Then          '石膏ラスボード
                        If InStr(SharedState.KabeYoso(wkColCnt1, wkColCnt2 * 2), Messages.ohx) > 0 Then          '胴差がある場合
                            SharedState.KabeYoso(wkColCnt1, 16) = SharedState.KabeYoso(wkColCnt1, 16) + 0.5
                        Else
                            SharedState.KabeYoso(wkColCnt1, 16) = SharedState.KabeYoso(wkColCnt1, 16) + 2
                        End If
                    End If
                    If InStr(SharedState.KabeYoso(wkColCnt1, wkColCnt2 * 2), Messages.oid) > 0 Then          'モルタル外側

                        If InStr(SharedState.KabeYoso(wkColCnt1, wkColCnt2 * 2), Messages.ohx) > 0 Then          '胴差がある場合
                            SharedState.KabeYoso(wkColCnt1, 16) = SharedState.KabeYoso(wkColCnt1, 16) + 0.5
                        Else
                            SharedState.KabeYoso(wkColCnt1, 16) = SharedState.KabeYoso(wkColCnt1, 16) + 1.5
                        End If
                    End If
                    ' This branch tests oie, whereas the other branch tests oig at the same point
                    ' with the same amounts.
                    If InStr(SharedState.KabeYoso(wkColCnt1, wkColCnt2 * 2), Messages.oie) > 0 Then          '下見板（片面下見）
                        If InStr(SharedState.KabeYoso(wkColCnt1, wkColCnt2 * 2), Messages.ohx) > 0 Then          '胴差がある場合
                            SharedState.KabeYoso(wkColCnt1, 16) = SharedState.KabeYoso(wkColCnt1, 16) + 0.5
                        Else
                            SharedState.KabeYoso(wkColCnt1, 16) = SharedState.KabeYoso(wkColCnt1, 16) + 1
                        End If
                    End If
                    If InStr(SharedState.KabeYoso(wkColCnt1, wkColCnt2 * 2), Messages.oif) > 0 Then          '真壁土塗り
                        If InStr(SharedState.KabeYoso(wkColCnt1, wkColCnt2 * 2), Messages.ohx) > 0 Then          '胴差がある場合
                            SharedState.KabeYoso(wkColCnt1, 16) = SharedState.KabeYoso(wkColCnt1, 16) + 0.5
                        Else
                            SharedState.KabeYoso(wkColCnt1, 16) = SharedState.KabeYoso(wkColCnt1, 16) + 1
                        End If
                    End If
                End If
            Next
            ' When TSBairitudataChk is True, the accumulated total is discarded, and column 16
            ' becomes column 18 divided by 1.96, rounded half up to one decimal for non-negative
            ' values; column 17 keeps the value set above. Example: "2.5" gives 25 / 1.96 =
            ' 12.755, plus 0.5 is 13.255, Fix gives 13, so the result is 1.3. Val turns a
            ' non-numeric column 18 into 0, which gives 0.
            If SharedState.TSBairitudataChk = True Then
                SharedState.KabeYoso(wkColCnt1, 16) = Fix(Val(SharedState.KabeYoso(wkColCnt1, 18)) * 10 / 1.96 + 0.5) / 10
            End If
        Else
            '//その他の場合
            SharedState.KabeYoso(wkColCnt1, 16) = 0
            ' Same reset and same type table as the diagnosis branch; the differences are that nvz
            ' earns no increment here and the TSdataChk2 group tests oig instead of oie.
            SharedState.KabeYoso(wkColCnt1, 17) = 0
            If InStr(SharedState.KabeYoso(wkColCnt1, 1), Messages.ivl) > 0 Then
                If InStr(SharedState.KabeYoso(wkColCnt1, 1), Messages.npj) > 0 Then
                    SharedState.KabeYoso(wkColCnt1, 16) = SharedState.KabeYoso(wkColCnt1, 16) + 3  '//筋かい・鉄骨
                    SharedState.KabeYoso(wkColCnt1, 17) = 3
                Else
                    SharedState.KabeYoso(wkColCnt1, 16) = SharedState.KabeYoso(wkColCnt1, 16) + 1.5 '//それ以外
                    SharedState.KabeYoso(wkColCnt1, 17) = 1
                End If
            ElseIf InStr(SharedState.KabeYoso(wkColCnt1, 1), Messages.ivm) > 0 Then
                If InStr(SharedState.KabeYoso(wkColCnt1, 1), Messages.npj) > 0 Then
                    SharedState.KabeYoso(wkColCnt1, 16) = SharedState.KabeYoso(wkColCnt1, 16) + 4  '//筋かい・鉄骨
                    SharedState.KabeYoso(wkColCnt1, 17) = 6
                Else
                    SharedState.KabeYoso(wkColCnt1, 16) = SharedState.KabeYoso(wkColCnt1, 16) + 2 '//それ以外
                    SharedState.KabeYoso(wkColCnt1, 17) = 4
                End If
            ElseIf InStr(SharedState.KabeYoso(wkColCnt1, 1), Messages.ivn) > 0 Then
                If InStr(SharedState.KabeYoso(wkColCnt1, 1), Messages.npj) > 0 Then
                    SharedState.KabeYoso(wkColCnt1, 16) = SharedState.KabeYoso(wkColCnt1, 16) + 5  '//筋かい・鉄骨
                    SharedState.KabeYoso(wkColCnt1, 17) = 9
                Else
                    SharedState.KabeYoso(wkColCnt1, 16) = SharedState.KabeYoso(wkColCnt1, 16) + 3 '//それ以外
                    SharedState.KabeYoso(wkColCnt1, 17) = 7
                End If
            ElseIf InStr(SharedState.KabeYoso(wkColCnt1, 1), Messages.ixm) > 0 Then
                If InStr(SharedState.KabeYoso(wkColCnt1, 1), Messages.npj) > 0 Then
                    SharedState.KabeYoso(wkColCnt1, 16) = SharedState.KabeYoso(wkColCnt1, 16) + 2   '//筋かい・鉄骨
                Else
                    SharedState.KabeYoso(wkColCnt1, 16) = SharedState.KabeYoso(wkColCnt1, 16) + 1 '//それ以外
                End If
            ElseIf InStr(SharedState.KabeYoso(wkColCnt1, 1), Messages.ixn) > 0 Then
                If InStr(SharedState.KabeYoso(wkColCnt1, 1), Messages.npj) > 0 Then
                    SharedState.KabeYoso(wkColCnt1, 16) = SharedState.KabeYoso(wkColCnt1, 16) + 2  '//筋かい・鉄骨
                Else
                    SharedState.KabeYoso(wkColCnt1, 16) = SharedState.KabeYoso(wkColCnt1, 16) + 1  '//それ以外
                End If
            End If
            ' Identical to the diagnosis branch, so both modes give kff the same 0.5 or 1.5.
            If InStr(SharedState.KabeYoso(wkColCnt1, 1), Messages.kff) > 0 Then
                If InStr(SharedState.KabeYoso(wkColCnt1, 1), Messages.oht) > 0 Or InStr(SharedState.KabeYoso(wkColCnt1, 1), Messages.ohu) > 0 Then
                    SharedState.KabeYoso(wkColCnt1, 16) = SharedState.KabeYoso(wkColCnt1, 16) + 1.5
                Else
                    SharedState.KabeYoso(wkColCnt1, 16) = SharedState.KabeYoso(wkColCnt1, 16) + 0.5
                End If
            End If
            '//胴差釘（腰壁がない場合　 N75釘が0.5*2)
            For wkColCnt2 = 0 To 1
                If InStr(SharedState.KabeYoso(wkColCnt1, wkColCnt2 * 2), Messages.ohv) > 0 Then              'ﾎﾞﾄﾞ釘300-10
                    SharedState.KabeYoso(wkColCnt1, 16) = SharedState.KabeYoso(wkColCnt1, 16) + 0.5
                ElseIf InStr(SharedState.KabeYoso(wkColCnt1, wkColCnt2 * 2), Messages.ohw) > 0 Then          'ﾎﾞﾄﾞ釘
                    ' The <> 0 test behaves like the > 0 used elsewhere, since InStr returns 0
                    ' when the substring is absent and a positive position otherwise.
                    If InStr(SharedState.KabeYoso(wkColCnt1, wkColCnt2 * 2), Messages.ohx) <> 0 Then         '胴差釘（腰壁がある場合
                        SharedState.KabeYoso(wkColCnt1, 16) = SharedState.KabeYoso(wkColCnt1, 16) + 0.5
                    Else
                        SharedState.KabeYoso(wkColCnt1, 16) = SharedState.KabeYoso(wkColCnt1, 16) + 2.5         '片翼（N81)
                    End If
                End If

                ' Same TSdataChk1 rule as in the diagnosis branch: ohy adds 0.5 with ohx and 1
                ' without.
                If SharedState.TSdataChk1 = 1 Then                                           '構造用合板
                    If InStr(SharedState.KabeYoso(wkColCnt1, wkColCnt2 * 2), Messages.ohy) > 0 Then          '厚合（腰壁がある場合）
                        If InStr(SharedState.KabeYoso(wkColCnt1, wkColCnt2 * 2), Messages.ohx) > 0 Then          '胴差がある場合
                            SharedState.KabeYoso(wkColCnt1, 16) = SharedState.KabeYoso(wkColCnt1, 16) + 0.5
                        Else
                            SharedState.KabeYoso(wkColCnt1, 16) = SharedState.KabeYoso(wkColCnt1, 16) + 1
                        End If
                    End If
                End If
                '//異種用途建物
                '//腰壁・壁の仕様（筋かい）
                If SharedState.TSdataChk2 = 1 Then                                           '胴差がない場合の異種用途建物
                    ' These independent tests run in a different order than in the diagnosis
                    ' branch, but each only adds to column 16, so the total does not depend on the
                    ' order.
                    If InStr(SharedState.KabeYoso(wkColCnt1, wkColCnt2 * 2), Messages.oia) > 0 Or InStr(SharedState.KabeYoso(wkColCnt1, wkColCnt2 * 2), Messages.oib) > 0 Then            '片筋交いの場合
                        If InStr(SharedState.KabeYoso(wkColCnt1, wkColCnt2 * 2), Messages.ohx) > 0 Then          '胴差がある場合
                            SharedState.KabeYoso(wkColCnt1, 16) = SharedState.KabeYoso(wkColCnt1, 16) + 0.5
                        Else
                            SharedState.KabeYoso(wkColCnt1, 16) = SharedState.KabeYoso(wkColCnt1, 16) + 2
                        End If
                    End If
                    If InStr(SharedState.KabeYoso(wkColCnt1, wkColCnt2 * 2), Messages.ohz) > 0 Then          '腰壁がある場合
                        If InStr(SharedState.KabeYoso(wkColCnt1, wkColCnt2 * 2), Messages.ohx) > 0 Then          '胴差がある場合
                            SharedState.KabeYoso(wkColCnt1, 16) = SharedState.KabeYoso(wkColCnt1, 16) + 0.5
                        Else
                            SharedState.KabeYoso(wkColCnt1, 16) = SharedState.KabeYoso(wkColCnt1, 16) + 2.5
                        End If
                    End If
                    If InStr(SharedState.KabeYoso(wkColCnt1, wkColCnt2 * 2), Messages.oic) > 0 Then          '石膏ラスボード
                        If InStr(SharedState.KabeYoso(wkColCnt1, wkColCnt2 * 2), Messages.ohx) > 0 Then          '胴差がある場合
                            SharedState.KabeYoso(wkColCnt1, 16) = SharedState.KabeYoso(wkColCnt1, 16) + 0.5
                        Else
                            SharedState.KabeYoso(wkColCnt1, 16) = SharedState.KabeYoso(wkColCnt1, 16) + 2
                        End If
                    End If
                    If InStr(SharedState.KabeYoso(wkColCnt1, wkColCnt2 * 2), Messages.oid) > 0 Then          'モルタル外側
                        If InStr(SharedState.KabeYoso(wkColCnt1, wkColCnt2 * 2), Messages.ohx) > 0 Then          '胴差がある場合
                            SharedState.KabeYoso(wkColCnt1, 16) = SharedState.KabeYoso(wkColCnt1, 16) + 0.5
                        Else
                            SharedState.KabeYoso(wkColCnt1, 16) = SharedState.KabeYoso(wkColCnt1, 16) + 1.5
                        End If
                    End If
                    ' Only this branch looks at oig: 0.5 with ohx, 1 without.
                    If InStr(SharedState.KabeYoso(wkColCnt1, wkColCnt2 * 2), Messages.oig) > 0 Then          '下見板（両面下見）
                        If InStr(SharedState.KabeYoso(wkColCnt1, wkColCnt2 * 2), Messages.ohx) > 0 Then          '胴差がある場合
                            SharedState.KabeYoso(wkColCnt1, 16) = SharedState.KabeYoso(wkColCnt1, 16) + 0.5
                        Else
                            SharedState.KabeYoso(wkColCnt1, 16) = SharedState.KabeYoso(wkColCnt1, 16) + 1
                        End If
                    End If
                    If InStr(SharedState.KabeYoso(wkColCnt1, wkColCnt2 * 2), Messages.oif) > 0 Then          '真壁土塗り
                        If InStr(SharedState.KabeYoso(wkColCnt1, wkColCnt2 * 2), Messages.ohx) > 0 Then          '胴差がある場合
                            SharedState.KabeYoso(wkColCnt1, 16) = SharedState.KabeYoso(wkColCnt1, 16) + 0.5
                        Else
                            SharedState.KabeYoso(wkColCnt1, 16) = SharedState.KabeYoso(wkColCnt1, 16) + 1
                        End If
                    End If
                End If                                                                           '異種用途建物終わり
            Next
            ' Same override as the diagnosis branch: whenever TSBairitudataChk is True, column 18
            ' alone decides column 16, regardless of the strings matched above.
            If SharedState.TSBairitudataChk = True Then
                SharedState.KabeYoso(wkColCnt1, 16) = Fix(Val(SharedState.KabeYoso(wkColCnt1, 18)) * 10 / 1.96 + 0.5) / 10
            End If
        End If

    End Sub

End Class
End Namespace
