' Walks every CAD row and, for each row whose type code in column 0 is 201, builds a per-level
' wall record and updates running centroid and length totals, held in SharedState or in this
' form's accumulator arrays. Column 12 picks the path: 2 files the wall into the Y lists (placed
' by column 1, sized from columns 29 and 27), 1 files it into the X lists (placed by column 2,
' sized from columns 28 and 26), and any other value marks a diagonal wall that only gets its
' length and a flag. Each path loads the W* working fields, may call CheckCadIntersections, then
' calls SharedState.KabeTairyokuTeigen and only afterwards reads WSetugoTeigen, so that order must
' hold. Column 8 selects level 1 to 3, and each level's list stops growing at 200 walls. The
' accumulator arrays are only added to here, never cleared, so each call continues from whatever
' values they already hold.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.PowerPacks
Imports Microsoft.VisualBasic.CompilerServices
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Takes no arguments and returns nothing; every input comes from SharedState.CadData and
    ''' flags, and every result is written back into SharedState arrays, CadData columns 17 and 65,
    ''' and the form's accumulator fields. Within one row the steps run in a fixed order: load the
    ''' working fields, run the optional intersection check, compute the factors, then fill the
    ''' output row and update the totals.
    ''' </summary>
    Private Sub CalculateWallLoads()
        ' The whole pass is skipped unless Danper2UMUchk is set, leaving all lists and totals
        ' exactly as they were.
        If Not SharedState.Danper2UMUchk Then Exit Sub
        ' With no rows there is nothing to scan; this also keeps the For loop below from running
        ' with an upper bound of 0.
        If SharedState.LineCount = 0 Then Exit Sub
        Dim num As Integer
        ' Rows are numbered from 1 to LineCount, so row 0 of CadData is never read here.
        For num = 1 To SharedState.LineCount
            ' Only rows whose column 0 holds 201 are treated as walls; all other rows fall through
            ' to the label and are ignored.
            If SharedState.CadData(num, 0) = 201 Then       '//壁
                ' Column 12 equal to 2 sends the wall to the Y-direction lists; its position is
                ' column 1 and its length comes from the difference of columns 29 and 27.
                If SharedState.CadData(num, 12) = 2 Then
                    ' The W* fields are shared working inputs, reloaded from this row before
                    ' KabeTairyokuTeigen runs; opening width and opening kind are reset to 0 for
                    ' each wall.
                    SharedState.WWCount = SharedState.CadData(num, 8)
                    SharedState.WSetugoNo = SharedState.CadData(num, 16)
                    SharedState.WKaikoHaba = 0
                    SharedState.WKaikoBetu = 0
                    SharedState.WKabeTiryoku = SharedState.CadData(num, 14)
                    ' A row whose column 23 evaluates to 0 through Val (empty or non-numeric text
                    ' included) falls back to the model-wide KisoBunRui; any other value overrides
                    ' it for this wall only.
                    If Val(SharedState.CadData(num, 23)) = 0 Then
                        SharedState.WKisoBunRui = SharedState.KisoBunRui
                    Else
                        SharedState.WKisoBunRui = SharedState.CadData(num, 23)
                    End If
                    ' When JokaiChk1 is on, JokaiChk2 is raised and _rowIndex is set to the
                    ' current row before any CheckCadIntersections call; otherwise JokaiChk2 is
                    ' cleared so a value left from an earlier row does not carry over.
                    If SharedState.JokaiChk1 Then
                        _rowIndex = num
                        SharedState.JokaiChk2 = True
                        ' Kaidate 1 checks only level-1 walls and Kaidate 2 checks levels 1 and 2;
                        ' because Kaidate cannot be both values, at most one of these two calls
                        ' runs per row.
                        If SharedState.Kaidate = 1 And SharedState.CadData(num, 8) = 1 Then
                            CheckCadIntersections()
                        End If
                        If SharedState.Kaidate = 2 And SharedState.CadData(num, 8) <= 2 Then
                            CheckCadIntersections()
                        End If
                    Else
                        SharedState.JokaiChk2 = False
                    End If

                    ' WSetugoTeigen is read only after this call returns; it is written back into
                    ' column 17 of the CAD row even when the level cap below later skips the
                    ' output row.
                    SharedState.KabeTairyokuTeigen()
                    SharedState.CadData(num, 17) = SharedState.WSetugoTeigen
                    ' Column 8 is the level. Values other than 1, 2 or 3 match no Case, so the row
                    ' adds nothing to any list or total.
                    Select Case SharedState.CadData(num, 8)
                        Case 1
                            ' Each level list holds at most 200 walls; once the count is 200 the
                            ' row jumps to the end of the loop body and is dropped from the list
                            ' and every total.
                            If SharedState.KabeMaisuDataY(1) = 200 Then GoTo jumpbtn1
                            ' The count is raised before any column is written, so records fill
                            ' rows 1 to 200 and the current count is always the index of the
                            ' newest record.
                            SharedState.KabeMaisuDataY(1) = SharedState.KabeMaisuDataY(1) + 1                '//壁枚数Y方向加算
                            ' For a Y-direction wall, column 0 of the record holds the CAD X
                            ' coordinate from column 1; the moment columns 23 and 26 below use the
                            ' same coordinate.
                            SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 0) = SharedState.CadData(num, 1)         '//始点座標Ｘ
                            SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 1) = 201        '//種類
                            SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 8) = SharedState.CadData(num, 2)         '//始点座標Ｙ
                            ' Column 2 stores the result of the Math member whose name
                            ' Messages.idw() returns, called late-bound on the difference between
                            ' CAD columns 29 and 27; Option Strict Off is what lets this Object
                            ' result be stored and divided.
                            SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 2) = NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.CadData(num, 29) - SharedState.CadData(num, 27)}, Nothing, Nothing, Nothing) '//始点座標Ｘ)
                            ' Column 15 is the same value divided by 1000, for example 1820
                            ' becoming 1.82, and is the length that columns 20 and 21 multiply by.
                            SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 15) = NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.CadData(num, 29) - SharedState.CadData(num, 27)}, Nothing, Nothing, Nothing) / 1000
                            ' Columns 1 and 7 get fixed codes 201 and 7 in every record, whatever
                            ' the level or direction.
                            SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 7) = 7      '//種類
                            SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 10) = SharedState.CadData(num, 14)          '//壁倍率
                            SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 11) = SharedState.CadData(num, 15)          '//種類
                            SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 31) = SharedState.CadData(num, 39)          '//始点座標Ｘ
                            SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 34) = SharedState.CadData(num, 9)           '//始点座標Ｙ
                            SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 33) = SharedState.CadData(num, 36)    '//始点座標Ｘ部分２
                            SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 44) = SharedState.CadData(num, 35)         '//集計フラグ
                            ' Columns 22, 16, 63, 17 and 19 keep a snapshot of the working values
                            ' for this wall; column 19 is copied before the TaiShindan reset
                            ' below, so it keeps the value KabeTairyokuTeigen left.
                            SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 22) = SharedState.WKisoBunRui             '//基礎分類
                            SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 16) = SharedState.WSetugoNo      '//接合部No
                            SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 63) = SharedState.WW部分階数検討
                            SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 17) = SharedState.WSetugoTeigen          '//接合部係数
                            SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 19) = SharedState.WRekaTeigen        '//劣化係数
                            ' Column 20 is column 10 times length, truncated to two decimals: 2
                            ' times 1.5 gives 300 after scaling by 100, so 3.00. Fix truncates
                            ' toward zero rather than rounding.
                            SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 20) = Fix(SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 10) * SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 15) * 100) / 100
                            ' Column 21 is column 11 times length truncated to a whole number: 200
                            ' times 1.5 gives 300.
                            SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 21) = Fix(SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 11) * SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 15))
                            ' The larger of columns 14 and 49 (both read through Val) feeds the
                            ' capacity in column 49; on a tie column 14 is used, which gives the
                            ' same number.
                            If Val(SharedState.CadData(num, 14)) >= Val(SharedState.CadData(num, 49)) Then   '//壁輪加地耐力の直行距離による最大耐力
                                ' Rounds half up to one decimal by adding 0.5 before Fix: with
                                ' 1.96 and WSetugoTeigen 1, the quotient is 1, times 10 plus 0.5
                                ' is 10.5, Fix gives 10, so 1.0.
                                SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 49) = Fix((Val(SharedState.CadData(num, 14)) * SharedState.WSetugoTeigen / 1.96) * 10 + 0.5) / 10
                            Else
                                SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 49) = Fix((Val(SharedState.CadData(num, 49)) * SharedState.WSetugoTeigen / 1.96) * 10 + 0.5) / 10
                            End If
                            ' The same capacity is written back into CAD column 65, so the source
                            ' row carries it for later use.
                            SharedState.CadData(num, 65) = SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 49)
                            ' When TaiShindan is 1, WRekaTeigen is overwritten in SharedState with
                            ' 1, so only WSetugoTeigen can reduce the values below, while column
                            ' 19 still holds the earlier value.
                            If SharedState.TaiShindan = 1 Then
                                SharedState.WRekaTeigen = 1
                            End If
                            ' Multiplies by the smaller of the two factors. With WSetugoTeigen 0.5
                            ' and WRekaTeigen 0.75, column 20 goes from 3.00 to 1.50 and column 21
                            ' from 300 to 150; on a tie the WRekaTeigen branch is taken, which
                            ' gives the same result.
                            If SharedState.WSetugoTeigen < SharedState.WRekaTeigen Then    '//接合部倍率＜劣化耐力
                                SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 20) = Fix(SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 20) * SharedState.WSetugoTeigen * 100) / 100
                                SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 21) = Fix(SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 21) * SharedState.WSetugoTeigen)
                            Else
                                SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 20) = Fix(SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 20) * SharedState.WRekaTeigen * 100) / 100
                                SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 21) = Fix(SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 21) * SharedState.WRekaTeigen)
                            End If
                            ' Truncates both columns once more to two decimals and whole numbers;
                            ' for values already produced by the step above this is normally a
                            ' no-op.
                            SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 20) = Fix(SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 20) * 100) / 100
                            SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 21) = Fix(SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 21))
                            ' Column 23 is the moment of column 20 about the origin, Fix(value
                            ' times coordinate) divided by 1000; 1.5 at 4000 gives 6000, so 6.
                            ' Column 26 does the same with column 21.
                            SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 23) = Fix(SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 20) * SharedState.CadData(num, 1)) / 1000
                            SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 26) = Fix(SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 21) * SharedState.CadData(num, 1)) / 1000
                            ' The wall-calculation totals based on column 21 are kept only when
                            ' TaiShindan is 2; the frame totals further down are kept for every
                            ' TaiShindan.
                            If SharedState.TaiShindan = 2 Then
                                ' The sum of column 21 times position over the sum of column 21 is
                                ' the weighted centre: walls of 100 at 0 and 300 at 4000 give
                                ' 1,200,000 over 400, so GosinX becomes 3000.
                                _badgeSlots(1) += Fix(SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 21) * SharedState.CadData(num, 1))         '//壁算定用応力中心計算用(X)
                                _edgeItems(1) += SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 21)       '//壁算定用長さ計算用(X)
                                ' Walls flagged in CAD column 20 with a positive value are also
                                ' added to the separate SumZatuKabeRyoY total, on top of the main
                                ' total.
                                If SharedState.CadData(num, 20) > 0 Then              '//雑壁
                                    SharedState.SumZatuKabeRyoY(1) += SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 21)
                                End If
                                ' GosinX is only recomputed while the running length is positive;
                                ' otherwise it keeps its previous value. SumKabeRyoY is still
                                ' overwritten with the running total either way.
                                If _edgeItems(1) > 0 Then                                                              '//壁算定用応力中心計算用(X)
                                    SharedState.GosinX(1) = Fix(_badgeSlots(1) / _edgeItems(1))                              '//垂壁算定用応力中心
                                End If
                                SharedState.SumKabeRyoY(1) = _edgeItems(1)                                           '//壁算定用長さ計算用(X)
                            End If
                            ' Frame totals use column 20 instead of column 21, so the two centres
                            ' can differ for the same set of walls.
                            _overlaySlots(1) += Fix(SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 20) * SharedState.CadData(num, 1))     '//壁軸組抵抗応力中心計算用
                            _highlightItems(1) += SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 20)         '//壁軸組算定用長さ計算用(X)
                            If SharedState.CadData(num, 20) > 0 Then              '//雑壁
                                SharedState.SumZatuKabeRyoYK(1) += SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 20)
                            End If
                            ' GosinXK and SumKabeRyoYK are overwritten after every wall added, so
                            ' once the loop ends they reflect all walls seen on this level.
                            SharedState.GosinXK(1) = Fix(_overlaySlots(1) / _highlightItems(1))             '//軸組算定用応力中心
                            SharedState.SumKabeRyoYK(1) = _highlightItems(1)                                          '//軸組算定用長さ計算用(X)
                        ' Level 2 repeats level 1 with index 2 and the level-2 list; columns are
                        ' written in a slightly different order, but each column gets the same
                        ' value as in level 1.
                        Case 2
                            ' Same 200-wall cap as level 1, counted separately per level.
                            If SharedState.KabeMaisuDataY(2) = 200 Then GoTo jumpbtn1
                            SharedState.KabeMaisuDataY(2) = SharedState.KabeMaisuDataY(2) + 1                '//壁枚数Y方向加算
                            SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 0) = SharedState.CadData(num, 1)         '//始点座標Ｘ
                            SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 1) = 201        '//種類
                            SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 2) = NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.CadData(num, 29) - SharedState.CadData(num, 27)}, Nothing, Nothing, Nothing) '//始点座標Ｘ)
                            SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 15) = NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.CadData(num, 29) - SharedState.CadData(num, 27)}, Nothing, Nothing, Nothing) / 1000
                            SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 8) = SharedState.CadData(num, 2)         '//始点座標Ｙ
                            SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 7) = 7      '//種類
                            SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 10) = SharedState.CadData(num, 14)          '//壁倍率
                            SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 11) = SharedState.CadData(num, 15)          '//種類
                            SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 31) = SharedState.CadData(num, 39)          '//始点座標Ｘ
                            SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 34) = SharedState.CadData(num, 9)           '//始点座標Ｙ
                            SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 33) = SharedState.CadData(num, 36)    '//始点座標Ｘ部分２
                            SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 44) = SharedState.CadData(num, 35)         '//集計フラグ
                            SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 22) = SharedState.WKisoBunRui             '//基礎分類
                            SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 16) = SharedState.WSetugoNo      '//接合部No
                            SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 63) = SharedState.WW部分階数検討
                            SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 17) = SharedState.WSetugoTeigen          '//接合部係数
                            SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 19) = SharedState.WRekaTeigen        '//劣化係数
                            ' Same derivation as level 1: column 20 is strength per length times
                            ' length to two decimals, column 21 is the same using column 11,
                            ' rounded down to a whole number.
                            SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 20) = Fix(SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 10) * SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 15) * 100) / 100
                            SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 21) = Fix(SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 11) * SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 15))
                            ' Picks the larger of columns 14 and 49, then rounds to one decimal
                            ' exactly as for level 1.
                            If Val(SharedState.CadData(num, 14)) >= Val(SharedState.CadData(num, 49)) Then   '//壁輪加地耐力の直行距離による最大耐力
                                SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 49) = Fix((Val(SharedState.CadData(num, 14)) * SharedState.WSetugoTeigen / 1.96) * 10 + 0.5) / 10
                            Else
                                SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 49) = Fix((Val(SharedState.CadData(num, 49)) * SharedState.WSetugoTeigen / 1.96) * 10 + 0.5) / 10
                            End If
                            SharedState.CadData(num, 65) = SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 49)
                            ' As in level 1, TaiShindan 1 forces WRekaTeigen to 1 before the
                            ' smaller-factor choice.
                            If SharedState.TaiShindan = 1 Then
                                SharedState.WRekaTeigen = 1
                            End If
                            ' Like level 1 of the Y branch, level 2 applies no opening factor;
                            ' only the smaller of the joint and deterioration factors reduces the
                            ' values.
                            If SharedState.WSetugoTeigen < SharedState.WRekaTeigen Then    '//接合部倍率＜劣化耐力
                                SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 20) = Fix(SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 20) * SharedState.WSetugoTeigen * 100) / 100
                                SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 21) = Fix(SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 21) * SharedState.WSetugoTeigen)
                            Else
                                SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 20) = Fix(SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 20) * SharedState.WRekaTeigen * 100) / 100
                                SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 21) = Fix(SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 21) * SharedState.WRekaTeigen)
                            End If
                            ' Re-truncates to two decimals and to a whole number, then moments
                            ' about column 1 are stored in columns 23 and 26.
                            SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 20) = Fix(SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 20) * 100) / 100
                            SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 21) = Fix(SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 21))
                            SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 23) = Fix(SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 20) * SharedState.CadData(num, 1)) / 1000
                            SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 26) = Fix(SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 21) * SharedState.CadData(num, 1)) / 1000
                            ' Level-2 wall-calculation centre and length, kept only for TaiShindan
                            ' 2, with the same positive-length guard.
                            If SharedState.TaiShindan = 2 Then
                                _badgeSlots(2) += Fix(SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 21) * SharedState.CadData(num, 1))          '//壁算定用応力中心計算用(X)
                                _edgeItems(2) += SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 21)         '//壁算定用長さ計算用(X)
                                If SharedState.CadData(num, 20) > 0 Then              '//雑壁
                                    SharedState.SumZatuKabeRyoY(2) += SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 21)
                                End If
                                If _edgeItems(2) > 0 Then                                                              '//壁算定用応力中心計算用(X)
                                    SharedState.GosinX(2) = Fix(_badgeSlots(2) / _edgeItems(2))                              '//垂壁算定用応力中心
                                End If
                                SharedState.SumKabeRyoY(2) = _edgeItems(2)                                           '//壁算定用長さ計算用(X)
                            End If
                            ' Level-2 frame totals, accumulated for every TaiShindan and used to
                            ' refresh GosinXK(2) and SumKabeRyoYK(2).
                            _overlaySlots(2) += Fix(SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 20) * SharedState.CadData(num, 1))      '//壁軸組抵抗応力中心計算用
                            _highlightItems(2) += SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 20)         '//壁軸組算定用長さ計算用(X)
                            If SharedState.CadData(num, 20) > 0 Then              '//雑壁
                                SharedState.SumZatuKabeRyoYK(2) += SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 20)
                            End If
                            SharedState.GosinXK(2) = Fix(_overlaySlots(2) / _highlightItems(2))             '//軸組算定用応力中心
                            SharedState.SumKabeRyoYK(2) = _highlightItems(2)                                          '//軸組算定用長さ計算用(X)
                        ' Level 3 matches levels 1 and 2 except that it also applies the opening
                        ' factor WKaikoTeigen before the joint and deterioration factor.
                        Case 3
                            ' Same 200-wall cap, counted only for level 3 in the Y direction.
                            If SharedState.KabeMaisuDataY(3) = 200 Then GoTo jumpbtn1
                            SharedState.KabeMaisuDataY(3) = SharedState.KabeMaisuDataY(3) + 1                '//壁枚数Y方向加算
                            SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 0) = SharedState.CadData(num, 1)         '//始点座標Ｘ
                            SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 1) = 201        '//種類
                            SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 2) = NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.CadData(num, 29) - SharedState.CadData(num, 27)}, Nothing, Nothing, Nothing) '//始点座標Ｘ)
                            SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 15) = NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.CadData(num, 29) - SharedState.CadData(num, 27)}, Nothing, Nothing, Nothing) / 1000
                            SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 8) = SharedState.CadData(num, 2)         '//始点座標Ｙ
                            SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 7) = 7      '//種類
                            SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 10) = SharedState.CadData(num, 14)          '//壁倍率
                            SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 11) = SharedState.CadData(num, 15)          '//種類
                            SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 31) = SharedState.CadData(num, 39)          '//始点座標Ｘ
                            SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 34) = SharedState.CadData(num, 9)           '//始点座標Ｙ
                            SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 33) = SharedState.CadData(num, 36)    '//始点座標Ｘ部分２
                            SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 44) = SharedState.CadData(num, 35)         '//集計フラグ
                            SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 22) = SharedState.WKisoBunRui             '//基礎分類
                            SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 16) = SharedState.WSetugoNo      '//接合部No
                            SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 63) = SharedState.WW部分階数検討
                            SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 17) = SharedState.WSetugoTeigen          '//接合部係数
                            SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 19) = SharedState.WRekaTeigen        '//劣化係数
                            ' Same column 20 and 21 derivation as the other levels, before any
                            ' reduction.
                            SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 20) = Fix(SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 10) * SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 15) * 100) / 100
                            SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 21) = Fix(SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 11) * SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 15))
                            ' Larger of columns 14 and 49, rounded half up to one decimal after
                            ' dividing by 1.96.
                            If Val(SharedState.CadData(num, 14)) >= Val(SharedState.CadData(num, 49)) Then   '//壁輪加地耐力の直行距離による最大耐力
                                SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 49) = Fix((Val(SharedState.CadData(num, 14)) * SharedState.WSetugoTeigen / 1.96) * 10 + 0.5) / 10
                            Else
                                SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 49) = Fix((Val(SharedState.CadData(num, 49)) * SharedState.WSetugoTeigen / 1.96) * 10 + 0.5) / 10
                            End If
                            SharedState.CadData(num, 65) = SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 49)
                            ' The opening factor applies only when it lies strictly between 0 and
                            ' 1; 0, 1, negative or larger values leave the columns alone. With
                            ' 0.5, column 20 goes from 3.00 to 1.50 and column 21 from 300 to 150.
                            If SharedState.WKaikoTeigen > 0 And SharedState.WKaikoTeigen < 1 Then            '//基礎の開口補正(短辺方向に開口がある場合のみ)
                                SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 20) = Fix(SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 20) * SharedState.WKaikoTeigen * 100) / 100
                                SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 21) = Fix(SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 21) * SharedState.WKaikoTeigen)
                            End If
                            ' The deterioration reset runs after the opening reduction; both
                            ' reductions then multiply together, so 0.5 here and a smaller factor
                            ' of 0.5 turn 3.00 into 0.75.
                            If SharedState.TaiShindan = 1 Then
                                SharedState.WRekaTeigen = 1
                            End If
                            ' Multiplies by the smaller of WSetugoTeigen and WRekaTeigen, as at
                            ' the other levels.
                            If SharedState.WSetugoTeigen < SharedState.WRekaTeigen Then    '//接合部倍率＜劣化耐力
                                SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 20) = Fix(SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 20) * SharedState.WSetugoTeigen * 100) / 100
                                SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 21) = Fix(SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 21) * SharedState.WSetugoTeigen)
                            Else
                                SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 20) = Fix(SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 20) * SharedState.WRekaTeigen * 100) / 100
                                SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 21) = Fix(SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 21) * SharedState.WRekaTeigen)
                            End If
                            ' Final truncation, then the moments about the X coordinate in columns
                            ' 23 and 26.
                            SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 20) = Fix(SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 20) * 100) / 100
                            SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 21) = Fix(SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 21))
                            SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 23) = Fix(SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 20) * SharedState.CadData(num, 1)) / 1000
                            SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 26) = Fix(SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 21) * SharedState.CadData(num, 1)) / 1000
                            ' Level-3 wall-calculation totals and centre, kept only when
                            ' TaiShindan is 2.
                            If SharedState.TaiShindan = 2 Then
                                _badgeSlots(3) += Fix(SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 21) * SharedState.CadData(num, 1))         '//壁算定用応力中心計算用(X)
                                _edgeItems(3) += SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 21)       '//壁算定用長さ計算用(X)
                                If SharedState.CadData(num, 20) > 0 Then              '//雑壁
                                    SharedState.SumZatuKabeRyoY(3) += SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 21)
                                End If
                                If _edgeItems(3) > 0 Then                                                              '//壁算定用応力中心計算用(X)
                                    SharedState.GosinX(3) = Fix(_badgeSlots(3) / _edgeItems(3))                              '//垂壁算定用応力中心
                                End If
                                SharedState.SumKabeRyoY(3) = _edgeItems(3)                                           '//壁算定用長さ計算用(X)
                            End If
                            ' Level-3 frame totals, always kept; GosinXK(3) is the
                            ' column-20-weighted mean position.
                            _overlaySlots(3) += Fix(SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 20) * SharedState.CadData(num, 1))     '//壁軸組抵抗応力中心計算用
                            _highlightItems(3) += SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 20)         '//壁軸組算定用長さ計算用(X)
                            If SharedState.CadData(num, 20) > 0 Then              '//雑壁
                                SharedState.SumZatuKabeRyoYK(3) += SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 20)
                            End If
                            ' The frame centre and total are overwritten after each level-3 wall,
                            ' so they hold the running result.
                            SharedState.GosinXK(3) = Fix(_overlaySlots(3) / _highlightItems(3))             '//軸組算定用応力中心
                            SharedState.SumKabeRyoYK(3) = _highlightItems(3)                                          '//軸組算定用長さ計算用(X)
                    End Select
                ElseIf SharedState.CadData(num, 12) = 1 Then
                    ' Column 12 equal to 1 sends the wall to the X-direction lists. It loads the
                    ' same working fields as the Y branch, but the record's position is CAD column
                    ' 2 and its length comes from the difference of columns 28 and 26.
                    SharedState.WWCount = SharedState.CadData(num, 8)
                    SharedState.WSetugoNo = SharedState.CadData(num, 16)
                    SharedState.WKaikoHaba = 0
                    SharedState.WKaikoBetu = 0
                    SharedState.WKabeTiryoku = SharedState.CadData(num, 14)
                    If Val(SharedState.CadData(num, 23)) = 0 Then
                        SharedState.WKisoBunRui = SharedState.KisoBunRui
                    Else
                        SharedState.WKisoBunRui = SharedState.CadData(num, 23)
                    End If
                    ' Same intersection-check rules as the Y branch: _rowIndex and JokaiChk2 are
                    ' set first, and at most one call runs depending on Kaidate and level.
                    If SharedState.JokaiChk1 Then
                        _rowIndex = num
                        SharedState.JokaiChk2 = True
                        If SharedState.Kaidate = 1 And SharedState.CadData(num, 8) = 1 Then
                            CheckCadIntersections()
                        End If
                        If SharedState.Kaidate = 2 And SharedState.CadData(num, 8) <= 2 Then
                            CheckCadIntersections()
                        End If
                    Else
                        SharedState.JokaiChk2 = False
                    End If

                    ' As in the Y branch, WSetugoTeigen is taken after this call and saved to
                    ' column 17 whether or not the wall makes it into a list.
                    SharedState.KabeTairyokuTeigen()
                    SharedState.CadData(num, 17) = SharedState.WSetugoTeigen

                    ' Level selects the X list; values outside 1 to 3 add nothing.
                    Select Case SharedState.CadData(num, 8)
                        Case 1
                            ' Each X-direction level list has its own 200-wall cap, separate from
                            ' the Y counts.
                            If SharedState.KabeMaisuDataX(1) = 200 Then GoTo jumpbtn1
                            SharedState.KabeMaisuDataX(1) = SharedState.KabeMaisuDataX(1) + 1                '//壁枚数X方向加算
                            ' For an X-direction wall, column 0 holds the CAD Y coordinate (column
                            ' 2) and column 8 holds the X coordinate (column 1), the reverse of
                            ' the Y branch.
                            SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 0) = SharedState.CadData(num, 2)         '//始点座標Ｙ
                            SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 1) = 201        '//種類
                            ' Length comes from the same late-bound Math member named by
                            ' Messages.idw(), here applied to CAD column 28 minus column 26;
                            ' column 15 is that value divided by 1000.
                            SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 2) = NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.CadData(num, 28) - SharedState.CadData(num, 26)}, Nothing, Nothing, Nothing) '//始点座標Ｙ
                            SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 15) = NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.CadData(num, 28) - SharedState.CadData(num, 26)}, Nothing, Nothing, Nothing) / 1000
                            SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 8) = SharedState.CadData(num, 1)         '//始点座標Ｙ
                            SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 7) = 7      '//種類
                            SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 10) = SharedState.CadData(num, 14)          '//壁倍率
                            SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 11) = SharedState.CadData(num, 15)          '//種類
                            SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 31) = SharedState.CadData(num, 39)          '//始点座標Ｘ
                            SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 34) = SharedState.CadData(num, 9)           '//始点座標Ｙ
                            SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 33) = SharedState.CadData(num, 36)    '//始点座標Ｘ部分２
                            SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 44) = SharedState.CadData(num, 35)         '//集計フラグ
                            SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 22) = SharedState.WKisoBunRui             '//基礎分類
                            SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 16) = SharedState.WSetugoNo      '//接合部No
                            SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 63) = SharedState.WW部分階数検討
                            SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 17) = SharedState.WSetugoTeigen          '//接合部係数
                            SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 19) = SharedState.WRekaTeigen        '//劣化係数
                            ' Same column 20 and column 21 derivation as the Y branch, using the
                            ' X-direction length in column 15.
                            SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 20) = Fix(SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 10) * SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 15) * 100) / 100
                            SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 21) = Fix(SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 11) * SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 15))
                            ' Capacity uses the larger of columns 14 and 49, rounded half up to
                            ' one decimal, and is written back to CAD column 65.
                            If Val(SharedState.CadData(num, 14)) >= Val(SharedState.CadData(num, 49)) Then   '//壁輪加地耐力の直行距離による最大耐力
                                SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 49) = Fix((Val(SharedState.CadData(num, 14)) * SharedState.WSetugoTeigen / 1.96) * 10 + 0.5) / 10
                            Else
                                SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 49) = Fix((Val(SharedState.CadData(num, 49)) * SharedState.WSetugoTeigen / 1.96) * 10 + 0.5) / 10
                            End If
                            SharedState.CadData(num, 65) = SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 49)
                            ' Unlike level 1 of the Y branch, level 1 here also applies the
                            ' opening factor when it is strictly between 0 and 1.
                            If SharedState.WKaikoTeigen > 0 And SharedState.WKaikoTeigen < 1 Then            '//基礎の開口補正(短辺方向に開口がある場合のみ)
                                SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 20) = Fix(SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 20) * SharedState.WKaikoTeigen * 100) / 100
                                SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 21) = Fix(SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 21) * SharedState.WKaikoTeigen)
                            End If
                            ' TaiShindan 1 sets WRekaTeigen to 1 after column 19 has been stored,
                            ' so only the joint factor can reduce values here.
                            If SharedState.TaiShindan = 1 Then
                                SharedState.WRekaTeigen = 1
                            End If
                            ' Smaller of the two factors again: 0.5 against 0.75 multiplies by
                            ' 0.5.
                            If SharedState.WSetugoTeigen < SharedState.WRekaTeigen Then    '//接合部倍率＜劣化耐力
                                SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 20) = Fix(SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 20) * SharedState.WSetugoTeigen * 100) / 100
                                SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 21) = Fix(SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 21) * SharedState.WSetugoTeigen)
                            Else
                                SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 20) = Fix(SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 20) * SharedState.WRekaTeigen * 100) / 100
                                SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 21) = Fix(SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 21) * SharedState.WRekaTeigen)
                            End If
                            SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 20) = Fix(SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 20) * 100) / 100
                            SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 21) = Fix(SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 21))
                            ' Moments use the Y coordinate, column 2, because X-direction walls
                            ' are balanced along Y; 1.5 at 2000 gives 3000, so 3.
                            SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 23) = Fix(SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 20) * SharedState.CadData(num, 2)) / 1000
                            SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 26) = Fix(SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 21) * SharedState.CadData(num, 2)) / 1000                   '//X(m)単位
                            ' The Y-direction wall-calculation centre is kept only for TaiShindan
                            ' 2 and uses column 21 weights.
                            If SharedState.TaiShindan = 2 Then
                                ' _iconSlots collects column 21 times Y position and _cornerItems
                                ' collects column 21; their ratio becomes GosinY, for example
                                ' 1,200,000 over 400 gives 3000.
                                _iconSlots(1) += Fix(SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 21) * SharedState.CadData(num, 2))         '//壁算定用応力中心計算用(Y)
                                _cornerItems(1) += SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 21)       '//壁算定用長さ計算用(Y)
                                If SharedState.CadData(num, 20) > 0 Then              '//雑壁
                                    SharedState.SumZatuKabeRyoX(1) += SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 21)         '//壁算定用長さ計算用(Y)
                                End If
                                If _cornerItems(1) > 0 Then                                                              '//壁算定用応力中心計算用(Y)
                                    SharedState.GosinY(1) = Fix(_iconSlots(1) / _cornerItems(1))                              '//垂壁算定用応力中心
                                End If
                                SharedState.SumKabeRyoX(1) = _cornerItems(1)
                            End If
                            ' Frame totals for X-direction walls use column 20 and the Y
                            ' coordinate, refreshing GosinYK and SumKabeRyoXK after each wall.
                            _markerSlots(1) += Fix(SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 20) * SharedState.CadData(num, 2))     '//壁軸組抵抗応力中心計算用
                            _shadowItems(1) += SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 20)         '//壁軸組算定用長さ計算用(Y)
                            If SharedState.CadData(num, 20) > 0 Then              '//雑壁
                                SharedState.SumZatuKabeRyoXK(1) += SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 20)         '//雑壁軸組長さ計算用(Y)
                            End If
                            ' The frame centre is recomputed from the running sums after each
                            ' level-1 X wall.
                            SharedState.GosinYK(1) = Fix(_markerSlots(1) / _shadowItems(1))             '//軸組算定用応力中心
                            SharedState.SumKabeRyoXK(1) = _shadowItems(1)
                        ' Level 2 in the X direction follows level 1, except that the TaiShindan
                        ' reset comes before the opening factor; the two steps touch different
                        ' factors, so the order gives the same numbers.
                        Case 2
                            ' Same 200-wall cap, for level 2 of the X lists.
                            If SharedState.KabeMaisuDataX(2) = 200 Then GoTo jumpbtn1
                            SharedState.KabeMaisuDataX(2) = SharedState.KabeMaisuDataX(2) + 1                '//壁枚数X方向加算
                            SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 0) = SharedState.CadData(num, 2)         '//始点座標Ｙ
                            SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 1) = 201        '//種類
                            SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 2) = NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.CadData(num, 28) - SharedState.CadData(num, 26)}, Nothing, Nothing, Nothing) '//始点座標Ｙ
                            SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 15) = NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.CadData(num, 28) - SharedState.CadData(num, 26)}, Nothing, Nothing, Nothing) / 1000
                            SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 8) = SharedState.CadData(num, 1)         '//始点座標Ｙ
                            SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 7) = 7      '//種類
                            SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 10) = SharedState.CadData(num, 14)          '//壁倍率
                            SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 11) = SharedState.CadData(num, 15)          '//種類
                            SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 31) = SharedState.CadData(num, 39)          '//始点座標Ｘ
                            SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 34) = SharedState.CadData(num, 9)           '//始点座標Ｙ
                            SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 33) = SharedState.CadData(num, 36)    '//始点座標Ｘ部分２
                            SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 44) = SharedState.CadData(num, 35)         '//集計フラグ
                            SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 22) = SharedState.WKisoBunRui             '//基礎分類
                            SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 16) = SharedState.WSetugoNo       '//接合部No
                            SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 63) = SharedState.WW部分階数検討
                            SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 17) = SharedState.WSetugoTeigen          '//接合部係数
                            SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 19) = SharedState.WRekaTeigen        '//劣化係数
                            ' Same unreduced column 20 and 21 values, using the X-direction
                            ' length.
                            SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 20) = Fix(SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 10) * SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 15) * 100) / 100
                            SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 21) = Fix(SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 11) * SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 15))
                            ' Larger of columns 14 and 49, divided by 1.96 after the joint factor
                            ' and rounded to one decimal.
                            If Val(SharedState.CadData(num, 14)) >= Val(SharedState.CadData(num, 49)) Then   '//壁輪加地耐力の直行距離による最大耐力
                                SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 49) = Fix((Val(SharedState.CadData(num, 14)) * SharedState.WSetugoTeigen / 1.96) * 10 + 0.5) / 10
                            Else
                                SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 49) = Fix((Val(SharedState.CadData(num, 49)) * SharedState.WSetugoTeigen / 1.96) * 10 + 0.5) / 10
                            End If
                            SharedState.CadData(num, 65) = SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 49)
                            If SharedState.TaiShindan = 1 Then
                                SharedState.WRekaTeigen = 1
                            End If
                            ' The opening factor applies only strictly between 0 and 1 and
                            ' multiplies together with the smaller joint or deterioration factor
                            ' below.
                            If SharedState.WKaikoTeigen > 0 And SharedState.WKaikoTeigen < 1 Then            '//基礎の開口補正(短辺方向に開口がある場合のみ)
                                SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 20) = Fix(SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 20) * SharedState.WKaikoTeigen * 100) / 100
                                SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 21) = Fix(SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 21) * SharedState.WKaikoTeigen)
                            End If
                            ' Smaller of WSetugoTeigen and WRekaTeigen; on a tie the WRekaTeigen
                            ' branch runs with the same value.
                            If SharedState.WSetugoTeigen < SharedState.WRekaTeigen Then    '//接合部倍率＜劣化耐力
                                SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 20) = Fix(SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 20) * SharedState.WSetugoTeigen * 100) / 100
                                SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 21) = Fix(SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 21) * SharedState.WSetugoTeigen)
                            Else
                                SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 20) = Fix(SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 20) * SharedState.WRekaTeigen * 100) / 100
                                SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 21) = Fix(SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 21) * SharedState.WRekaTeigen)
                            End If
                            ' Final truncation, then moments about column 2 stored in columns 23
                            ' and 26.
                            SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 20) = Fix(SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 20) * 100) / 100
                            SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 21) = Fix(SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 21))
                            SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 23) = Fix(SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 20) * SharedState.CadData(num, 2)) / 1000
                            SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 26) = Fix(SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 21) * SharedState.CadData(num, 2)) / 1000       '//X(m)単位
                            ' Level-2 Y centre and total for wall calculation, only when
                            ' TaiShindan is 2.
                            If SharedState.TaiShindan = 2 Then
                                _iconSlots(2) += Fix(SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 21) * SharedState.CadData(num, 2))          '//壁算定用応力中心計算用(Y)
                                _cornerItems(2) += SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 21)         '//壁算定用長さ計算用(Y)
                                If SharedState.CadData(num, 20) > 0 Then              '//雑壁
                                    SharedState.SumZatuKabeRyoX(2) += SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 21)         '//壁算定用長さ計算用(Y)
                                End If
                                If _cornerItems(2) > 0 Then                                                              '//壁算定用応力中心計算用(Y)
                                    SharedState.GosinY(2) = Fix(_iconSlots(2) / _cornerItems(2))                              '//垂壁算定用応力中心
                                End If
                                SharedState.SumKabeRyoX(2) = _cornerItems(2)
                            End If
                            ' Level-2 frame totals for X walls, accumulated for every TaiShindan.
                            _markerSlots(2) += Fix(SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 20) * SharedState.CadData(num, 2))      '//壁軸組抵抗応力中心計算用
                            _shadowItems(2) += SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 20)         '//壁軸組算定用長さ計算用(Y)
                            If SharedState.CadData(num, 20) > 0 Then              '//雑壁
                                SharedState.SumZatuKabeRyoXK(2) += SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 20)         '//雑壁軸組長さ計算用(Y)
                            End If
                            ' GosinYK(2) is overwritten with the running weighted mean after each
                            ' wall.
                            SharedState.GosinYK(2) = Fix(_markerSlots(2) / _shadowItems(2))             '//軸組算定用応力中心
                            SharedState.SumKabeRyoXK(2) = _shadowItems(2)
                        ' Level 3 in the X direction: opening factor first, then the TaiShindan
                        ' reset and the smaller-factor step, as in level 3 of the Y branch.
                        Case 3
                            ' Same 200-wall cap for level 3 of the X lists.
                            If SharedState.KabeMaisuDataX(3) = 200 Then GoTo jumpbtn1
                            SharedState.KabeMaisuDataX(3) = SharedState.KabeMaisuDataX(3) + 1                '//壁枚数X方向加算
                            SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 0) = SharedState.CadData(num, 2)         '//始点座標Ｙ
                            SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 1) = 201        '//種類
                            SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 2) = NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.CadData(num, 28) - SharedState.CadData(num, 26)}, Nothing, Nothing, Nothing) '//始点座標Ｙ
                            SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 15) = NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.CadData(num, 28) - SharedState.CadData(num, 26)}, Nothing, Nothing, Nothing) / 1000
                            SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 8) = SharedState.CadData(num, 1)         '//始点座標Ｙ
                            SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 7) = 7      '//種類
                            SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 10) = SharedState.CadData(num, 14)          '//壁倍率
                            SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 11) = SharedState.CadData(num, 15)          '//種類
                            SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 31) = SharedState.CadData(num, 39)          '//始点座標Ｘ
                            SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 34) = SharedState.CadData(num, 9)           '//始点座標Ｙ
                            SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 33) = SharedState.CadData(num, 36)    '//始点座標Ｘ部分２
                            SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 44) = SharedState.CadData(num, 35)         '//集計フラグ
                            SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 22) = SharedState.WKisoBunRui             '//基礎分類
                            SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 16) = SharedState.WSetugoNo       '//接合部No
                            SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 63) = SharedState.WW部分階数検討
                            SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 17) = SharedState.WSetugoTeigen          '//接合部係数
                            SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 19) = SharedState.WRekaTeigen        '//劣化係数
                            ' Same unreduced column 20 and 21 values from strength per length and
                            ' the X length.
                            SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 20) = Fix(SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 10) * SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 15) * 100) / 100
                            SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 21) = Fix(SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 11) * SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 15))
                            ' Capacity from the larger of columns 14 and 49, rounded half up to
                            ' one decimal.
                            If Val(SharedState.CadData(num, 14)) >= Val(SharedState.CadData(num, 49)) Then   '//壁輪加地耐力の直行距離による最大耐力
                                SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 49) = Fix((Val(SharedState.CadData(num, 14)) * SharedState.WSetugoTeigen / 1.96) * 10 + 0.5) / 10
                            Else
                                SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 49) = Fix((Val(SharedState.CadData(num, 49)) * SharedState.WSetugoTeigen / 1.96) * 10 + 0.5) / 10
                            End If
                            SharedState.CadData(num, 65) = SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 49)
                            ' Opening reduction only strictly between 0 and 1; with 0.5, column 20
                            ' goes from 3.00 to 1.50.
                            If SharedState.WKaikoTeigen > 0 And SharedState.WKaikoTeigen < 1 Then            '//基礎の開口補正(短辺方向に開口がある場合のみ)
                                SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 20) = Fix(SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 20) * SharedState.WKaikoTeigen * 100) / 100
                                SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 21) = Fix(SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 21) * SharedState.WKaikoTeigen)
                            End If
                            ' TaiShindan 1 forces the deterioration factor to 1 before the
                            ' smaller-factor choice.
                            If SharedState.TaiShindan = 1 Then
                                SharedState.WRekaTeigen = 1
                            End If
                            ' Smaller of the joint and deterioration factors reduces columns 20
                            ' and 21.
                            If SharedState.WSetugoTeigen < SharedState.WRekaTeigen Then    '//接合部倍率＜劣化耐力
                                SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 20) = Fix(SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 20) * SharedState.WSetugoTeigen * 100) / 100
                                SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 21) = Fix(SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 21) * SharedState.WSetugoTeigen)
                            Else
                                SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 20) = Fix(SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 20) * SharedState.WRekaTeigen * 100) / 100
                                SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 21) = Fix(SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 21) * SharedState.WRekaTeigen)
                            End If
                            SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 20) = Fix(SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 20) * 100) / 100
                            SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 21) = Fix(SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 21))
                            ' Moments about the Y coordinate in columns 23 and 26, in the same
                            ' units as the other levels.
                            SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 23) = Fix(SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 20) * SharedState.CadData(num, 2)) / 1000
                            SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 26) = Fix(SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 21) * SharedState.CadData(num, 2)) / 1000        'X(m)単位
                            ' Level-3 wall-calculation totals and GosinY(3), kept only for
                            ' TaiShindan 2, with the positive-length guard.
                            If SharedState.TaiShindan = 2 Then
                                _iconSlots(3) += Fix(SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 21) * SharedState.CadData(num, 2))          '//壁算定用応力中心計算用(Y)
                                _cornerItems(3) += SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 21)         '//壁算定用長さ計算用(Y)
                                If SharedState.CadData(num, 20) > 0 Then              '//雑壁
                                    SharedState.SumZatuKabeRyoX(3) += SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 21)         '//雑壁軸組長さ計算用(Y)
                                End If
                                If _cornerItems(3) > 0 Then                                                              '//壁算定用応力中心計算用(Y)
                                    SharedState.GosinY(3) = Fix(_iconSlots(3) / _cornerItems(3))                              '//垂壁算定用応力中心
                                End If
                                SharedState.SumKabeRyoX(3) = _cornerItems(3)
                            End If
                            ' Level-3 frame totals; GosinYK(3) and SumKabeRyoXK(3) are refreshed
                            ' after each wall.
                            _markerSlots(3) += Fix(SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 20) * SharedState.CadData(num, 2))      '//壁軸組抵抗応力中心計算用
                            _shadowItems(3) += SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 20)         '//壁軸組算定用長さ計算用(Y)
                            If SharedState.CadData(num, 20) > 0 Then              '//雑壁
                                SharedState.SumZatuKabeRyoXK(3) += SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 20)         '//雑壁軸組長さ計算用(Y)
                            End If
                            SharedState.GosinYK(3) = Fix(_markerSlots(3) / _shadowItems(3))             '//軸組算定用応力中心
                            SharedState.SumKabeRyoXK(3) = _shadowItems(3)
                    End Select
                Else
                    ' Any column 12 value other than 1 or 2 is treated as a diagonal wall. Its
                    ' straight-line length is the square root of the squared column differences,
                    ' truncated: dx 3000 and dy 4000 give 5000. It is stored only in SumSyahen, so
                    ' each diagonal wall overwrites the previous one.
                    SharedState.SumSyahen = Fix(Math.Sqrt((((SharedState.CadData(num, 28) - SharedState.CadData(num, 26)) ^ 2) + ((SharedState.CadData(num, 29) - SharedState.CadData(num, 27)) ^ 2))))
                    ' Diagonal walls load the same working fields and run the same intersection
                    ' check as the other two paths, but get no output record and add nothing to
                    ' any total.
                    SharedState.WWCount = SharedState.CadData(num, 8)
                    SharedState.WSetugoNo = SharedState.CadData(num, 16)
                    SharedState.WKaikoHaba = 0
                    SharedState.WKaikoBetu = 0
                    SharedState.WKabeTiryoku = SharedState.CadData(num, 14)
                    If Val(SharedState.CadData(num, 23)) = 0 Then
                        SharedState.WKisoBunRui = SharedState.KisoBunRui
                    Else
                        SharedState.WKisoBunRui = SharedState.CadData(num, 23)
                    End If
                    ' Same JokaiChk1 handling as the straight walls, including _rowIndex and the
                    ' Kaidate and level tests.
                    If SharedState.JokaiChk1 Then
                        _rowIndex = num
                        SharedState.JokaiChk2 = True
                        If SharedState.Kaidate = 1 And SharedState.CadData(num, 8) = 1 Then
                            CheckCadIntersections()
                        End If
                        If SharedState.Kaidate = 2 And SharedState.CadData(num, 8) <= 2 Then
                            CheckCadIntersections()
                        End If
                    Else
                        SharedState.JokaiChk2 = False
                    End If
                    ' The joint factor is still computed and saved to column 17 of the row, so
                    ' diagonal rows carry it like the others.
                    SharedState.KabeTairyokuTeigen()
                    SharedState.CadData(num, 17) = SharedState.WSetugoTeigen      '//接合部係数

                    ' NanameKabeUMU is only ever set True here, never cleared, so after the loop
                    ' it shows whether at least one diagonal wall was seen in this or an earlier
                    ' call.
                    SharedState.NanameKabeUMU = True
                    ' _diagonalWallRow keeps only the last diagonal row index found, since each
                    ' later diagonal row overwrites it.
                    _diagonalWallRow = num
                End If
' Target of the 200-wall cap jumps; reaching it skips the rest of that row's list and total
' updates, but column 17 was already written.
jumpbtn1:
            End If
        Next
    End Sub
End Class
End Namespace
