' Scans the CAD line table and turns each qualifying wall line into at most one Y-direction row
' and one X-direction row in the shared per-floor tables, together with running width totals for
' floors 1 to 3. A line is considered only when column 0 is 6. Column 22 then decides whether it
' yields a Y row and column 15 whether it yields an X row, so one line can yield both. Before each
' row is filled, the line's opening key and x values are copied into form fields and either
' ApplyScoreTable or UpdateDiagnosisValues runs; the row then stores the widths, grid values and
' reduction value current after that call. Each row also updates width sums and a width-weighted
' mean coordinate for its floor, and when TaiShindan is 1 or 2 it stores the EvaluateJudgement
' result in column 60.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits Form

    ''' <summary>
    ''' Walks CadData rows 1 through LineCount, so row 0 is never read; if LineCount is zero or
    ''' less, the body never runs and nothing changes. The row counters and the form's accumulator
    ''' arrays are only ever added to here, never cleared, so every total builds on whatever it held
    ''' on entry.
    ''' </summary>
    Private Sub CollectWallLoads()
        For i As Integer = 1 To SharedState.LineCount
            '見つけたい数値
            If SharedState.CadData(i, 0) = 6 Then

                '無開口または腰窓の線のとき処理スル
                If SharedState.CadData(i, 22) = 1 Or SharedState.CadData(i, 22) = 2 Then

                    ' These five values are copied from the line before the helper is called, so
                    ' they are already in place when ApplyScoreTable or UpdateDiagnosisValues
                    ' runs. WRekaNo is shared state and still holds column 11 of the last
                    ' qualifying line after the method ends.
                    SharedState.WRekaNo = SharedState.CadData(i, 11)    '外壁のとき
                    _openingKey = SharedState.CadData(i, 9)
                    _invertedPiX = SharedState.CadData(i, 10)
                    ' The Y block takes its right-hand x values from columns 24 and 23, while the
                    ' X block reads columns 17 and 16. The two rows of one line can therefore
                    ' differ in columns 5 and 6.
                    _lowerRightX = SharedState.CadData(i, 24)
                    _upperRightX = SharedState.CadData(i, 23)
                    ' _verticalWidth, _horizontalWidth, _gridX, _gridY and WRekaTeigen are read
                    ' only after this call. The row therefore records whatever those values hold
                    ' once the chosen helper returns.
                    If SharedState.CadData(i, 22) = 2 Then
                        ApplyScoreTable() '腰窓の宣言とかのサブ
                    Else
                        UpdateDiagnosisValues() '宣言とかのサブ
                    End If
                    ' Column 8 picks the floor, and only 1, 2 and 3 have cases. A line with any
                    ' other value fills no row and adds nothing to the totals, even though the
                    ' helper above has already run for it.
                    Select Case SharedState.CadData(i, 8)
                        Case 1
                            ' When floor 1's Y table is full (200 rows), this Y row records
                            ' nothing, and this same line's X-direction check further down still
                            ' runs.
                            If SharedState.KabeMaisuDataY(1) = 200 Then
                            Else
                                ' The counter is raised before it is used as the row index, so
                                ' rows fill from 1 upward, row 0 is never written here, and the
                                ' count equals the last row written; with the cap, the highest row
                                ' this block writes is 200.
                                SharedState.KabeMaisuDataY(1) = SharedState.KabeMaisuDataY(1) + 1

                                ' For a Y row, column 0 takes CadData column 1 and column 8 takes
                                ' column 2; X rows swap these two. CadData column 1 is also the
                                ' coordinate that weights columns 23 and 26 and the means below.
                                SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 0) = SharedState.CadData(i, 1)  'タイテキスト　シスコン
                                SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 8) = SharedState.CadData(i, 2)    ''タイテキスト
                                ' Every row this method writes, in all six blocks, gets the same
                                ' constant 100 in column 1.
                                SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 1) = 100  '数字にするため、半角数字＋１００とする　10　＝　１１０
                                If SharedState.CadData(i, 22) = 2 Then
                                    SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 7) = 30 '特殊２
                                Else
                                    SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 7) = 3 '開口
                                End If


                                ' Columns 3 to 6 copy the four line values taken above. They are
                                ' read back further down as SecondGrade, ThirdGrade and
                                ' FirstGrade, and in mode 2 column 4 is also read as
                                ' CategoryLevel.
                                SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 3) = _openingKey    'カイコウキー　シスコン　キーコード　1~27で８πとか１９πとか
                                SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 4) = _invertedPiX  '逆Πのx値
                                SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 5) = _lowerRightX '右下x値
                                SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 6) = _upperRightX '右上x値

                                ' The grid values are written twice, to columns 54 and 55 and
                                ' again to columns 10 and 11, so either pair reads the same.
                                SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 54) = _gridX  'メモリX
                                SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 55) = _gridY 'メモリY
                                SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 10) = _gridX 'メモリX　シスコン
                                SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 11) = _gridY 'メモリY　非シスコン　XY，2014/07/dd

                                ' Column 18 takes this line's WRekaNo. Columns 17 and 19 both take
                                ' WRekaTeigen as it stands after the helper call; this method
                                ' never assigns WRekaTeigen itself.
                                SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 18) = SharedState.WRekaNo   '外壁REKAG
                                SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 17) = SharedState.WRekaTeigen
                                SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 19) = SharedState.WRekaTeigen
                                ' The raw widths go in first and are then rounded in place, so
                                ' once the row is done, columns 20 and 21 no longer hold the
                                ' unrounded values.
                                SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 20) = _verticalWidth  'タテハバ
                                ' Next, column 20 becomes Fix(v*100+0.1)/100. For 1.2345 that is
                                ' Fix(123.55) = 123, giving 1.23; for 1.2391 it is Fix(124.01) =
                                ' 124, giving 1.24. Only a hundredths remainder of 0.9 or more
                                ' rounds up. The added 0.1 also stops a stored 1.229999 from
                                ' dropping to 1.22.
                                SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 21) = _horizontalWidth   'ヨコハバ

                                'mm単位数字にする 2016
                                SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 20) = Fix(SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 20) * 100 + 0.1) / 100 'v2.1 1mmをこえる場合切り上げタテ
                                ' Column 21 is cut to a whole number toward zero: 3.7 becomes 3
                                ' and -3.7 becomes -3. This must happen before the next two lines,
                                ' which multiply the rounded widths and not the raw ones.
                                SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 21) = Fix(SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 21)) 'v2.1 ヨコ
                                ' Each product of a rounded width and the line's coordinate is cut
                                ' toward zero and then divided by 1000. For example, width 1.23 at
                                ' coordinate 4550 gives 5596.5, Fix gives 5596, and 5.596 is
                                ' stored.
                                SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 23) = Fix(SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 20) * SharedState.CadData(i, 1)) / 1000
                                SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 26) = Fix(SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 21) * SharedState.CadData(i, 1)) / 1000

                                ' The horizontal-width totals are kept only when TaiShindan is 2.
                                ' In any other mode, GosinX and SumKabeRyoY for this floor are not
                                ' touched here.
                                If SharedState.TaiShindan = 2 Then
                                    ' _badgeSlots sums horizontal width times coordinate and
                                    ' _edgeItems sums horizontal width, both for the Y rows of
                                    ' floor 1. Their ratio below is a width-weighted mean
                                    ' coordinate.
                                    _badgeSlots(1) = _badgeSlots(1) + Fix(SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 21) * SharedState.CadData(i, 1))
                                    _edgeItems(1) = _edgeItems(1) + SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 21)
                                    SharedState.SumHasiraRyoY(1) = SharedState.SumHasiraRyoY(1) + SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 21)  'v2.0

                                    ' The mean is recomputed after every row, so after the loop it
                                    ' covers every Y row of floor 1 added so far. Example: width 3
                                    ' at coordinate 1000 and width 1 at 5000 give (3000 + 5000) /
                                    ' 4 = 2000. A Y-row mean lands in GosinX, and X rows feed
                                    ' GosinY.
                                    SharedState.GosinX(1) = Fix(_badgeSlots(1) / _edgeItems(1))
                                    ' SumKabeRyoY is set equal to _edgeItems, while SumHasiraRyoY
                                    ' is raised by the same width on its own. The two match only
                                    ' if both started from the same value.
                                    SharedState.SumKabeRyoY(1) = _edgeItems(1) 'v2.0.3
                                End If

                                ' These vertical-width totals run in every mode, including when
                                ' TaiShindan is neither 1 nor 2, unlike the horizontal ones above.
                                _overlaySlots(1) = _overlaySlots(1) + Fix(SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 20) * SharedState.CadData(i, 1))
                                _highlightItems(1) = _highlightItems(1) + SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 20)
                                SharedState.SumHasiraRyoYK(1) = SharedState.SumHasiraRyoYK(1) + SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 20)  'v2.0

                                ' This is the same weighted mean built from vertical widths.
                                ' Example: width 0.5 at 2000 and width 1.5 at 6000 give (1000 +
                                ' 9000) / 2.0 = 5000. Each product is cut by Fix before it is
                                ' summed, so the sum can sit slightly below the exact weighted
                                ' total.
                                SharedState.GosinXK(1) = Fix(_overlaySlots(1) / _highlightItems(1))
                                SharedState.SumKabeRyoYK(1) = _highlightItems(1) 'v2.0.3

                                ' The judgement runs only for TaiShindan 1 or 2; for any other
                                ' value, this code leaves column 60 unwritten. The inputs pass
                                ' through form fields, so they are set just before
                                ' EvaluateJudgement and the result is stored just after, before
                                ' the next row overwrites them.
                                If SharedState.TaiShindan = 1 Then
                                    FirstGrade = SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 6)
                                    SecondGrade = SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 3)
                                    ThirdGrade = SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 5)
                                    SpanLength = SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 7)
                                    ' JudgeResult is cleared before each call. If
                                    ' EvaluateJudgement leaves it untouched, the row gets 0 rather
                                    ' than the previous row's result.
                                    JudgeResult = 0
                                    EvaluateJudgement()
                                    SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 60) = JudgeResult
                                ElseIf SharedState.TaiShindan = 2 Then
                                    ' Mode 2 passes one input more than mode 1: column 4, the x
                                    ' value from CadData column 10, goes in as CategoryLevel. In
                                    ' mode 1, CategoryLevel keeps whatever it last held.
                                    CategoryLevel = SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 4)
                                    FirstGrade = SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 6)
                                    SecondGrade = SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 3)
                                    ThirdGrade = SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 5)
                                    SpanLength = SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 7)
                                    JudgeResult = 0
                                    EvaluateJudgement()
                                    SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 60) = JudgeResult
                                End If

                            End If
                        Case 2
                            ' As on floor 1, a full table skips only this Y row and keeps this
                            ' line's X-direction check.
                            If SharedState.KabeMaisuDataY(2) = 200 Then
                            Else
                                ' Floor 2 repeats the floor 1 steps column for column, using index
                                ' 2 in every counter, table and total. A change to one block has
                                ' to be carried into all six blocks to keep the floors and
                                ' directions consistent.
                                SharedState.KabeMaisuDataY(2) = SharedState.KabeMaisuDataY(2) + 1

                                ' Y rows of floor 2 go to KabeSyuturyokuData2Y. The table is
                                ' picked by the Case, not by an index, so no table exists for a
                                ' floor number outside 1 to 3.
                                SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 0) = SharedState.CadData(i, 1)  'タイテキスト　シスコン
                                SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 8) = SharedState.CadData(i, 2)    ''タイテキスト
                                SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 1) = 100  '数字にするため、半角数字＋１００とする　10　＝　１１０
                                ' This tests column 22, the same flag that let the line in, so 30
                                ' marks a flag of 2 and 3 marks a flag of 1.
                                If SharedState.CadData(i, 22) = 2 Then
                                    SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 7) = 30 '特殊２
                                Else
                                    SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 7) = 3 '開口
                                End If


                                SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 3) = _openingKey    'カイコウキー　シスコン　キーコード　1~27で８πとか１９πとか
                                SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 4) = _invertedPiX  '逆Πのx値
                                SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 5) = _lowerRightX '右下x値
                                SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 6) = _upperRightX '右上x値

                                SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 54) = _gridX  'メモリX
                                SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 55) = _gridY 'メモリY
                                SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 10) = _gridX 'メモリX　シスコン
                                SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 11) = _gridY 'メモリY　非シスコン　XY，2014/07/dd

                                SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 18) = SharedState.WRekaNo   '外壁REKAG
                                SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 17) = SharedState.WRekaTeigen
                                SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 19) = SharedState.WRekaTeigen
                                SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 20) = _verticalWidth  'タテハバ
                                SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 21) = _horizontalWidth   'ヨコハバ

                                'mm単位数字にする 2016
                                SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 20) = Fix(SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 20) * 100 + 0.1) / 100 'v2.1 1mmをこえる場合切り上げタテ
                                ' The width is cut to a whole number before the products below, so
                                ' column 26 uses the cut value. For example, width 2.9 at
                                ' coordinate 3000 gives 2 × 3000 = 6000, stored as 6, not 8.7.
                                SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 21) = Fix(SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 21)) 'v2.1 ヨコ
                                SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 23) = Fix(SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 20) * SharedState.CadData(i, 1)) / 1000
                                SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 26) = Fix(SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 21) * SharedState.CadData(i, 1)) / 1000

                                If SharedState.TaiShindan = 2 Then
                                    _badgeSlots(2) = _badgeSlots(2) + Fix(SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 21) * SharedState.CadData(i, 1))
                                    _edgeItems(2) = _edgeItems(2) + SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 21)
                                    SharedState.SumHasiraRyoY(2) = SharedState.SumHasiraRyoY(2) + SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 21)  'v2.0

                                    ' Floor 2's mean uses only floor 2's entries in each array; no
                                    ' total is shared between floors.
                                    SharedState.GosinX(2) = Fix(_badgeSlots(2) / _edgeItems(2))
                                    SharedState.SumKabeRyoY(2) = _edgeItems(2) 'v2.0.3
                                End If

                                _overlaySlots(2) = _overlaySlots(2) + Fix(SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 20) * SharedState.CadData(i, 1))
                                _highlightItems(2) = _highlightItems(2) + SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 20)
                                SharedState.SumHasiraRyoYK(2) = SharedState.SumHasiraRyoYK(2) + SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 20)  'v2.0

                                ' GosinXK for floor 2 is rewritten on every floor 2 Y row,
                                ' whatever the diagnosis mode.
                                SharedState.GosinXK(2) = Fix(_overlaySlots(2) / _highlightItems(2))
                                SharedState.SumKabeRyoYK(2) = _highlightItems(2) 'v2.0.3

                                If SharedState.TaiShindan = 1 Then
                                    FirstGrade = SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 6)
                                    SecondGrade = SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 3)
                                    ThirdGrade = SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 5)
                                    SpanLength = SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 7)
                                    JudgeResult = 0
                                    EvaluateJudgement()
                                    ' Column 60 holds the judgement for this row alone. Rows
                                    ' stored while TaiShindan was neither 1 nor 2 keep whatever
                                    ' that column already held.
                                    SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 60) = JudgeResult
                                ElseIf SharedState.TaiShindan = 2 Then
                                    CategoryLevel = SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 4)
                                    FirstGrade = SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 6)
                                    SecondGrade = SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 3)
                                    ThirdGrade = SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 5)
                                    SpanLength = SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 7)
                                    JudgeResult = 0
                                    EvaluateJudgement()
                                    SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 60) = JudgeResult
                                End If
                            End If

                        Case 3
                            ' As on floor 1, a full table skips only this Y row and keeps this
                            ' line's X-direction check.
                            If SharedState.KabeMaisuDataY(3) = 200 Then
                            Else
                                ' Floor 3 follows the same pattern. Its row index is the counter
                                ' after it is raised, so the first floor 3 Y row is row 1 of
                                ' KabeSyuturyokuData3Y.
                                SharedState.KabeMaisuDataY(3) = SharedState.KabeMaisuDataY(3) + 1

                                SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 0) = SharedState.CadData(i, 1)  'タイテキスト　シスコン
                                SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 8) = SharedState.CadData(i, 2)    ''タイテキスト
                                SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 1) = 100  '数字にするため、半角数字＋１００とする　10　＝　１１０
                                If SharedState.CadData(i, 22) = 2 Then
                                    SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 7) = 30 '特殊２
                                Else
                                    SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 7) = 3 '開口
                                End If


                                SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 3) = _openingKey    'カイコウキー　シスコン　キーコード　1~27で８πとか１９πとか
                                SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 4) = _invertedPiX  '逆Πのx値
                                SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 5) = _lowerRightX '右下x値
                                SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 6) = _upperRightX '右上x値

                                SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 54) = _gridX  'メモリX
                                SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 55) = _gridY 'メモリY
                                SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 10) = _gridX 'メモリX　シスコン
                                SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 11) = _gridY 'メモリY　非シスコン　XY，2014/07/dd

                                SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 18) = SharedState.WRekaNo   '外壁REKAG
                                SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 17) = SharedState.WRekaTeigen
                                SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 19) = SharedState.WRekaTeigen
                                SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 20) = _verticalWidth  'タテハバ
                                SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 21) = _horizontalWidth   'ヨコハバ

                                'mm単位数字にする 2016
                                SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 20) = Fix(SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 20) * 100 + 0.1) / 100 'v2.1 1mmをこえる場合切り上げタテ
                                SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 21) = Fix(SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 21)) 'v2.1 ヨコ
                                ' If CadData column 1 is 0, both products and both stored values
                                ' here are 0.
                                SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 23) = Fix(SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 20) * SharedState.CadData(i, 1)) / 1000
                                SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 26) = Fix(SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 21) * SharedState.CadData(i, 1)) / 1000

                                If SharedState.TaiShindan = 2 Then
                                    ' A line whose coordinate is 0 adds nothing to _badgeSlots but
                                    ' still adds its width to _edgeItems, so it pulls the floor 3
                                    ' mean toward 0.
                                    _badgeSlots(3) = _badgeSlots(3) + Fix(SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 21) * SharedState.CadData(i, 1))
                                    _edgeItems(3) = _edgeItems(3) + SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 21)
                                    SharedState.SumHasiraRyoY(3) = SharedState.SumHasiraRyoY(3) + SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 21)  'v2.0

                                    ' The mean divides by the running width sum, not by the row
                                    ' count. A row with zero horizontal width therefore adds
                                    ' nothing to either sum and leaves the mean unchanged.
                                    SharedState.GosinX(3) = Fix(_badgeSlots(3) / _edgeItems(3))
                                    SharedState.SumKabeRyoY(3) = _edgeItems(3) 'v2.0.3
                                End If

                                _overlaySlots(3) = _overlaySlots(3) + Fix(SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 20) * SharedState.CadData(i, 1))
                                _highlightItems(3) = _highlightItems(3) + SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 20)
                                SharedState.SumHasiraRyoYK(3) = SharedState.SumHasiraRyoYK(3) + SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 20)  'v2.0

                                SharedState.GosinXK(3) = Fix(_overlaySlots(3) / _highlightItems(3))
                                SharedState.SumKabeRyoYK(3) = _highlightItems(3) 'v2.0.3

                                If SharedState.TaiShindan = 1 Then
                                    FirstGrade = SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 6)
                                    SecondGrade = SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 3)
                                    ThirdGrade = SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 5)
                                    SpanLength = SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 7)
                                    JudgeResult = 0
                                    EvaluateJudgement()
                                    SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 60) = JudgeResult
                                ElseIf SharedState.TaiShindan = 2 Then
                                    ' The judgement for floor 3 reads the same columns as the
                                    ' other floors, so the rounded and copied values above are
                                    ' what EvaluateJudgement sees.
                                    CategoryLevel = SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 4)
                                    FirstGrade = SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 6)
                                    SecondGrade = SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 3)
                                    ThirdGrade = SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 5)
                                    SpanLength = SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 7)
                                    JudgeResult = 0
                                    EvaluateJudgement()
                                    SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 60) = JudgeResult
                                End If
                            End If
                    End Select

                End If

                ' Column 15 is the X-direction flag and is checked on its own after the Y part has
                ' finished. A line with both flags set yields one Y row and one X row, and a
                ' helper runs once for each.
                If SharedState.CadData(i, 15) = 1 Or SharedState.CadData(i, 15) = 2 Then
                    ' WRekaNo, the opening key and the first x value come from the same columns as
                    ' for the Y row. Only the two right-hand x values come from different columns.
                    SharedState.WRekaNo = SharedState.CadData(i, 11)    '外壁のとき
                    _openingKey = SharedState.CadData(i, 9)
                    _invertedPiX = SharedState.CadData(i, 10)
                    _lowerRightX = SharedState.CadData(i, 17)
                    _upperRightX = SharedState.CadData(i, 16)
                    ' Here the helper is chosen by column 15, not column 22. One line can
                    ' therefore take the score-table helper for one direction and the other helper
                    ' for the other direction.
                    If SharedState.CadData(i, 15) = 2 Then
                        ApplyScoreTable() '腰窓の宣言とかのサブ
                    Else
                        UpdateDiagnosisValues() '宣言とかのサブ
                    End If
                    ' The floor again comes from column 8, so a line's Y and X rows always land on
                    ' the same floor.
                    Select Case SharedState.CadData(i, 8)
                        Case 1
                            ' Once 200 X rows are used for floor 1, further X lines for it record
                            ' nothing and add nothing to the totals; as on the Y side, the
                            ' iteration simply runs to its end.
                            If SharedState.KabeMaisuDataX(1) = 200 Then
                            Else
                                ' X rows use their own counters, KabeMaisuDataX. A floor's Y and X
                                ' tables therefore fill up, and reach the 200 cap, independently.
                                SharedState.KabeMaisuDataX(1) = SharedState.KabeMaisuDataX(1) + 1

                                ' For X rows, column 0 takes CadData column 2 and column 8 takes
                                ' column 1, the reverse of the Y rows. Column 2 is also the
                                ' coordinate that weights the X totals.
                                SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 0) = SharedState.CadData(i, 2)  'タイテキスト　シスコン
                                SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 8) = SharedState.CadData(i, 1)    ''タイテキスト
                                SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 1) = 100  '数字にするため、半角数字＋１００とする　10　＝　１１０
                                If SharedState.CadData(i, 15) = 2 Then
                                    SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 7) = 30 '特殊２
                                Else
                                    SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 7) = 3 '開口
                                End If


                                SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 3) = _openingKey    'カイコウキー　シスコン　キーコード　1~27で８πとか１９πとか
                                SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 4) = _invertedPiX  '逆Πのx値
                                SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 5) = _lowerRightX '右下x値
                                SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 6) = _upperRightX '右上x値

                                SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 54) = _gridX  'メモリX
                                SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 55) = _gridY 'メモリY
                                SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 10) = _gridX 'メモリX　シスコン
                                SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 11) = _gridY 'メモリY　非シスコン　XY，2014/07/dd

                                SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 18) = SharedState.WRekaNo   '外壁REKAG
                                SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 17) = SharedState.WRekaTeigen
                                SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 19) = SharedState.WRekaTeigen
                                SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 20) = _verticalWidth  'タテハバ
                                SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 21) = _horizontalWidth   'ヨコハバ
                                'mm単位数字にする 2016
                                SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 20) = Fix(SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 20) * 100 + 0.1) / 100 'v2.1 1mmをこえる場合切り上げタテ
                                SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 21) = Fix(SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 21)) 'v2.1 ヨコ
                                ' The scaling is the same as for Y rows but uses CadData column 2.
                                ' For example, width 0.91 at coordinate 1820 gives 1656.2, Fix
                                ' gives 1656, and 1.656 is stored.
                                SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 23) = Fix(SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 20) * SharedState.CadData(i, 2)) / 1000 'v4.4
                                SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 26) = Fix(SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 21) * SharedState.CadData(i, 2)) / 1000

                                If SharedState.TaiShindan = 2 Then
                                    ' Horizontal X totals go to _iconSlots and _cornerItems and
                                    ' feed GosinY and SumKabeRyoX. They are kept only when
                                    ' TaiShindan is 2.
                                    _iconSlots(1) = _iconSlots(1) + Fix(SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 21) * SharedState.CadData(i, 2))
                                    _cornerItems(1) = _cornerItems(1) + SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 21)
                                    SharedState.SumHasiraRyoX(1) = SharedState.SumHasiraRyoX(1) + SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 21)  'v2.0

                                    SharedState.GosinY(1) = Fix(_iconSlots(1) / _cornerItems(1))
                                    SharedState.SumKabeRyoX(1) = _cornerItems(1) 'v2.0.3
                                End If

                                ' Vertical X totals go to _markerSlots and _shadowItems in every
                                ' mode and feed GosinYK and SumKabeRyoXK.
                                _markerSlots(1) = _markerSlots(1) + Fix(SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 20) * SharedState.CadData(i, 2))
                                _shadowItems(1) = _shadowItems(1) + SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 20)
                                SharedState.SumHasiraRyoXK(1) = SharedState.SumHasiraRyoXK(1) + SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 20)  'v2.0
                                ' This is the same weighted mean as on the Y side. Example: width
                                ' 1 at 910 and width 1 at 2730 give (910 + 2730) / 2 = 1820.
                                SharedState.GosinYK(1) = Fix(_markerSlots(1) / _shadowItems(1))
                                SharedState.SumKabeRyoXK(1) = _shadowItems(1) 'v2.0.3

                                ' The inputs are read from the stored row, so EvaluateJudgement
                                ' sees the copied grade values and the 3 or 30 in column 7.
                                If SharedState.TaiShindan = 1 Then
                                    FirstGrade = SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 6)
                                    SecondGrade = SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 3)
                                    ThirdGrade = SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 5)
                                    SpanLength = SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 7)
                                    JudgeResult = 0
                                    EvaluateJudgement()
                                    SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 60) = JudgeResult
                                ElseIf SharedState.TaiShindan = 2 Then
                                    CategoryLevel = SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 4)
                                    FirstGrade = SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 6)
                                    SecondGrade = SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 3)
                                    ThirdGrade = SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 5)
                                    SpanLength = SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 7)
                                    JudgeResult = 0
                                    EvaluateJudgement()
                                    SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 60) = JudgeResult
                                End If

                            End If
                        Case 2
                            ' When KabeMaisuDataX(2) is already 200, the floor 2 X row is skipped
                            ' and no X totals change for this line.
                            If SharedState.KabeMaisuDataX(2) = 200 Then
                            Else
                                SharedState.KabeMaisuDataX(2) = SharedState.KabeMaisuDataX(2) + 1

                                ' X rows of floor 2 go to KabeSyuturyokuData2X, with the same
                                ' column swap as on floor 1.
                                SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 0) = SharedState.CadData(i, 2)  'タイテキスト　シスコン
                                SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 8) = SharedState.CadData(i, 1)    ''タイテキスト
                                SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 1) = 100  '数字にするため、半角数字＋１００とする　10　＝　１１０
                                If SharedState.CadData(i, 15) = 2 Then
                                    SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 7) = 30 '特殊２
                                Else
                                    SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 7) = 3 '開口
                                End If


                                SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 3) = _openingKey    'カイコウキー　シスコン　キーコード　1~27で８πとか１９πとか
                                SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 4) = _invertedPiX  '逆Πのx値
                                SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 5) = _lowerRightX '右下x値
                                SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 6) = _upperRightX '右上x値

                                SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 54) = _gridX  'メモリX
                                SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 55) = _gridY 'メモリY
                                SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 10) = _gridX 'メモリX　シスコン
                                SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 11) = _gridY 'メモリY　非シスコン　XY，2014/07/dd

                                SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 18) = SharedState.WRekaNo   '外壁REKAG
                                SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 17) = SharedState.WRekaTeigen
                                SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 19) = SharedState.WRekaTeigen
                                SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 20) = _verticalWidth  'タテハバ
                                SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 21) = _horizontalWidth   'ヨコハバ

                                'mm単位数字にする 2016
                                SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 20) = Fix(SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 20) * 100 + 0.1) / 100 'v2.1 1mmをこえる場合切り上げタテ
                                ' As on the Y side, the whole-number horizontal width is what
                                ' column 26 and the GosinY sums use.
                                SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 21) = Fix(SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 21)) 'v2.1 ヨコ
                                SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 23) = Fix(SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 20) * SharedState.CadData(i, 2)) / 1000 'v4.4
                                SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 26) = Fix(SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 21) * SharedState.CadData(i, 2)) / 1000

                                If SharedState.TaiShindan = 2 Then
                                    _iconSlots(2) = _iconSlots(2) + Fix(SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 21) * SharedState.CadData(i, 2))
                                    _cornerItems(2) = _cornerItems(2) + SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 21)
                                    SharedState.SumHasiraRyoX(2) = SharedState.SumHasiraRyoX(2) + SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 21)  'v2.0

                                    ' GosinY for floor 2 is built only from floor 2 X rows added
                                    ' while TaiShindan was 2.
                                    SharedState.GosinY(2) = Fix(_iconSlots(2) / _cornerItems(2))
                                    SharedState.SumKabeRyoX(2) = _cornerItems(2) 'v2.0.3
                                End If

                                _markerSlots(2) = _markerSlots(2) + Fix(SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 20) * SharedState.CadData(i, 2))
                                _shadowItems(2) = _shadowItems(2) + SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 20)
                                SharedState.SumHasiraRyoXK(2) = SharedState.SumHasiraRyoXK(2) + SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 20)  'v2.0
                                ' The floor 2 vertical mean is rewritten on every floor 2 X row,
                                ' so its last value reflects all such rows added so far.
                                SharedState.GosinYK(2) = Fix(_markerSlots(2) / _shadowItems(2))
                                SharedState.SumKabeRyoXK(2) = _shadowItems(2) 'v2.0.3

                                If SharedState.TaiShindan = 1 Then
                                    FirstGrade = SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 6)
                                    SecondGrade = SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 3)
                                    ThirdGrade = SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 5)
                                    SpanLength = SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 7)
                                    JudgeResult = 0
                                    EvaluateJudgement()
                                    SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 60) = JudgeResult
                                ElseIf SharedState.TaiShindan = 2 Then
                                    CategoryLevel = SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 4)
                                    FirstGrade = SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 6)
                                    SecondGrade = SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 3)
                                    ThirdGrade = SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 5)
                                    SpanLength = SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 7)
                                    JudgeResult = 0
                                    EvaluateJudgement()
                                    SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 60) = JudgeResult
                                End If
                            End If
                        Case 3
                            ' When the floor 3 X table is full, the row and its totals are
                            ' dropped, and the loop still goes on to the next line.
                            If SharedState.KabeMaisuDataX(3) = 200 Then
                            Else
                                SharedState.KabeMaisuDataX(3) = SharedState.KabeMaisuDataX(3) + 1

                                ' X rows of floor 3 go to KabeSyuturyokuData3X, with column 0
                                ' holding CadData column 2.
                                SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 0) = SharedState.CadData(i, 2)  'タイテキスト　シスコン
                                SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 8) = SharedState.CadData(i, 1)    ''タイテキスト
                                SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 1) = 100  '数字にするため、半角数字＋１００とする　10　＝　１１０
                                If SharedState.CadData(i, 15) = 2 Then
                                    SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 7) = 30 '特殊２
                                Else
                                    SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 7) = 3 '開口
                                End If


                                SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 3) = _openingKey    'カイコウキー　シスコン　キーコード　1~27で８πとか１９πとか
                                SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 4) = _invertedPiX  '逆Πのx値
                                SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 5) = _lowerRightX '右下x値
                                SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 6) = _upperRightX '右上x値

                                SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 54) = _gridX  'メモリX
                                SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 55) = _gridY 'メモリY
                                SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 10) = _gridX 'メモリX　シスコン
                                SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 11) = _gridY 'メモリY　非シスコン　XY，2014/07/dd

                                SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 18) = SharedState.WRekaNo   '外壁REKAG
                                SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 17) = SharedState.WRekaTeigen
                                SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 19) = SharedState.WRekaTeigen
                                SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 20) = _verticalWidth  'タテハバ
                                SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 21) = _horizontalWidth   'ヨコハバ

                                'mm単位数字にする 2016
                                SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 20) = Fix(SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 20) * 100 + 0.1) / 100 'v2.1 1mmをこえる場合切り上げタテ
                                SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 21) = Fix(SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 21)) 'v2.1 ヨコ
                                ' Column 23 uses the rounded vertical width from column 20 times
                                ' CadData column 2, cut toward zero and then divided by 1000.
                                SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 23) = Fix(SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 20) * SharedState.CadData(i, 2)) / 1000 'v4.4
                                SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 26) = Fix(SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 21) * SharedState.CadData(i, 2)) / 1000

                                If SharedState.TaiShindan = 2 Then
                                    _iconSlots(3) = _iconSlots(3) + Fix(SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 21) * SharedState.CadData(i, 2))
                                    _cornerItems(3) = _cornerItems(3) + SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 21)
                                    SharedState.SumHasiraRyoX(3) = SharedState.SumHasiraRyoX(3) + SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 21)  'v2.0

                                    ' The floor 3 horizontal mean for X rows goes to GosinY(3) and
                                    ' is updated only in mode 2.
                                    SharedState.GosinY(3) = Fix(_iconSlots(3) / _cornerItems(3))
                                    SharedState.SumKabeRyoX(3) = _cornerItems(3) 'v2.0.3
                                End If

                                _markerSlots(3) = _markerSlots(3) + Fix(SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 20) * SharedState.CadData(i, 2))
                                _shadowItems(3) = _shadowItems(3) + SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 20)
                                SharedState.SumHasiraRyoXK(3) = SharedState.SumHasiraRyoXK(3) + SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 20)  'v2.0

                                ' The floor 3 vertical mean for X rows goes to GosinYK(3) in every
                                ' mode.
                                SharedState.GosinYK(3) = Fix(_markerSlots(3) / _shadowItems(3))
                                SharedState.SumKabeRyoXK(3) = _shadowItems(3) 'v2.0.3

                                ' This is the last judgement in the loop. Its result is stored in
                                ' column 60 of this floor 3 X row before the loop moves on to the
                                ' next CAD line.
                                If SharedState.TaiShindan = 1 Then
                                    FirstGrade = SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 6)
                                    SecondGrade = SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 3)
                                    ThirdGrade = SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 5)
                                    SpanLength = SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 7)
                                    JudgeResult = 0
                                    EvaluateJudgement()
                                    SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 60) = JudgeResult
                                ElseIf SharedState.TaiShindan = 2 Then
                                    CategoryLevel = SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 4)
                                    FirstGrade = SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 6)
                                    SecondGrade = SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 3)
                                    ThirdGrade = SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 5)
                                    SpanLength = SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 7)
                                    JudgeResult = 0
                                    EvaluateJudgement()
                                    SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 60) = JudgeResult
                                End If
                            End If
                    End Select

                End If
            End If

        Next i 'CADDATA検索終了（梁絵欠け除く）


    End Sub

End Class
End Namespace
