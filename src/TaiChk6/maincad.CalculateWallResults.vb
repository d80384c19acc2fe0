' Builds per-floor, per-direction wall rows from the CadData line table, but only when
' DanperUMUchk is set. CalculateWallResults walks CadData once and selects rows whose column 0 is
' 200. It reads the direction and factor from column 10 and the floor from column 8, then appends
' one row per accepted wall to the matching KabeSyuturyokuData table. As it appends, it keeps
' running weighted sums in form fields and SharedState, so each floor's GosinX/GosinY and
' GosinXK/GosinYK hold the weight-weighted mean of a CadData value over the walls accepted so far.
' Only DumperKasyo is zeroed here; row counts, weighted sums and the SumKabeRyo and SumZatuKabeRyo
' totals build on whatever they hold on entry.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits Form

    ''' <summary>
    ''' Each accepted line adds a weight of fan × DanperBairitu (and fan × DanperBairitu1) to its
    ''' floor and direction. Even column-10 codes feed the Y tables and odd codes feed the X tables,
    ''' so a line lands in at most one table. Lines with a column-10 code outside 0 to 7, or a floor
    ''' outside 1 to 3, pass through without any effect.
    ''' </summary>
    Private Sub CalculateWallResults()
        ' With DanperUMUchk False the empty Then branch is taken and the method returns with every
        ' shared array and accumulator untouched.
        If Not SharedState.DanperUMUchk Then
        Else
            Dim iz As Integer
            Dim jz As Integer
            ' 壁倍率計算個所数のカウントには段倍率高低を加味する
            'NEW  壁基準を軸組としたため
            For iz = 0 To 1
                ' Only DumperKasyo is reset. First index 0 collects X walls and 1 collects Y
                ' walls, and the second index is the floor 1 to 3. Floor slot 0 is cleared but
                ' never added to in this method.
                For jz = 0 To 3
                    SharedState.DumperKasyo(iz, jz) = 0
                Next jz
            Next iz
            ' CadData rows are read from 1 to LineCount, so row 0 is never read; a wall skipped
            ' for capacity re-enters the loop at the Line9830 label just before Next.
            For iz = 1 To SharedState.LineCount
                ' Only rows with 200 in column 0 are handled; every other row falls straight
                ' through to the next line.
                If SharedState.CadData(iz, 0) = 200 Then

                    ' Even codes 0, 2, 4 and 6 in column 10 send the line to the Y tables; codes 0
                    ' and 2 give a factor of 1, and 4 and 6 give 2.
                    If SharedState.CadData(iz, 10) = 0 Or SharedState.CadData(iz, 10) = 2 Or _
                                SharedState.CadData(iz, 10) = 4 Or SharedState.CadData(iz, 10) = 6 Then

                        ' fan scales every weight written below; for example, code 4 with
                        ' DanperBairitu 1.5 puts 3 into columns 10 and 20 of the row.
                        If SharedState.CadData(iz, 10) = 0 Or SharedState.CadData(iz, 10) = 2 Then
                            fan = 1
                        Else
                            fan = 2
                        End If
                        ' These W* values are set identically for every wall except WWCount, which
                        ' takes the floor, and WKabeTiryoku; only WKisoBunRui and WSetugoNo are
                        ' copied into the rows written here.
                        SharedState.WWCount = SharedState.CadData(iz, 8)
                        SharedState.WSetugoNo = 1
                        SharedState.WRekaNo = 1
                        SharedState.WKaikoHaba = 0
                        SharedState.WKaikoBetu = 0
                        ' WKabeTiryoku equals the weight written into columns 10 and 20 of the row
                        ' below.
                        SharedState.WKabeTiryoku = fan * SharedState.DanperBairitu
                        SharedState.WKisoBunRui = 1

                        ' Column 8 picks the floor. With no Case Else, a floor outside 1 to 3
                        ' writes no row and changes no total, although the W* values above have
                        ' already been overwritten.
                        Select Case SharedState.CadData(iz, 8)
                            Case 1  ' １Ｆの壁
                                ' Each floor table holds at most 200 rows because the check comes
                                ' before the increment. Once the count reads 200, this wall and
                                ' every later Y wall on the same floor are dropped by jumping to
                                ' the next line.
                                If SharedState.KabeMaisuDataY(1) = 200 Then
                                    GoTo Line9830
                                Else
                                End If

                                ' DumperKasyo counts factor units, not walls: two walls with codes
                                ' 0 and 4 add 1 + 2 = 3 to DumperKasyo(1, 1).
                                SharedState.DumperKasyo(1, 1) = SharedState.DumperKasyo(1, 1) + fan
                                SharedState.KabeMaisuDataY(1) = SharedState.KabeMaisuDataY(1) + 1
                                ' The row index is the new count, so rows are 1-based and row 0 is
                                ' never written. For Y walls, column 0 takes CadData column 1 and
                                ' column 8 takes CadData column 2; the X branch stores these two
                                ' the other way round.
                                SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 0) = SharedState.CadData(iz, 1)
                                SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 1) = 200
                                ' Columns 1, 7, 16 to 19 and 22 get the same values for every
                                ' wall. Columns 10 and 20 both take the DanperBairitu weight, and
                                ' columns 11 and 21 both take the DanperBairitu1 weight.
                                SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 7) = 8
                                SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 8) = SharedState.CadData(iz, 2)
                                SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 10) = fan * SharedState.DanperBairitu
                                SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 11) = fan * SharedState.DanperBairitu1
                                SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 22) = SharedState.WKisoBunRui
                                SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 16) = SharedState.WSetugoNo
                                SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 18) = 1
                                SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 17) = 1
                                SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 19) = 1
                                SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 20) = fan * SharedState.DanperBairitu
                                SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 21) = fan * SharedState.DanperBairitu1


                                ' Columns 23 and 26 are weight × CadData column 1, truncated
                                ' toward zero by Fix before dividing by 1000, so only digits below
                                ' 1 are lost. For example, weight 1.5 at 1001 gives Fix(1501.5) /
                                ' 1000 = 1.501.
                                SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 23) = Fix(SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 20) * SharedState.CadData(iz, 1)) / 1000
                                SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 26) = Fix(SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 21) * SharedState.CadData(iz, 1)) / 1000

                                ' The column-21 (DanperBairitu1) sums are kept only when
                                ' TaiShindan is 2, whereas the column-20 sums further down are
                                ' kept in every mode.
                                If SharedState.TaiShindan = 2 Then
                                    ' _badgeSlots sums weight × CadData column 1 and _edgeItems
                                    ' sums the weight, so their quotient is a weighted mean. For
                                    ' example, weight 2 at 1000 and weight 1 at 4000 give Fix(6000
                                    ' / 3) = 2000 for GosinX.
                                    _badgeSlots(1) = _badgeSlots(1) + _
                                            Fix(SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 21) * SharedState.CadData(iz, 1))
                                    _edgeItems(1) = _edgeItems(1) + _
                                          SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 21)

                                    ' A positive CadData column 20 also adds this wall's weight to
                                    ' SumZatuKabeRyoY; zero or a negative value leaves that total
                                    ' unchanged.
                                    If SharedState.CadData(iz, 20) > 0 Then
                                        SharedState.SumZatuKabeRyoY(1) = _
                                        SharedState.SumZatuKabeRyoY(1) + SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 21)
                                    Else
                                    End If
                                    ' While the summed weight is not positive, GosinX keeps its
                                    ' previous value and no division takes place; otherwise Fix
                                    ' truncates the mean toward zero.
                                    If _edgeItems(1) > 0 Then
                                        SharedState.GosinX(1) = Fix(_badgeSlots(1) / _edgeItems(1))
                                    End If
                                    ' SumKabeRyoY is overwritten with the running sum rather than
                                    ' added to, so after the loop it equals _edgeItems for this
                                    ' floor.
                                    SharedState.SumKabeRyoY(1) = _edgeItems(1)
                                End If


                                ' This is the same weighted mean built from the column-20
                                ' (DanperBairitu) weight. It is recomputed after every accepted
                                ' wall, so GosinXK and SumKabeRyoYK cover all accepted walls once
                                ' the loop ends.
                                _overlaySlots(1) = _overlaySlots(1) + _
                                Fix(SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 20) * SharedState.CadData(iz, 1))
                                _highlightItems(1) = _highlightItems(1) + _
                                    SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 20)

                                If SharedState.CadData(iz, 20) > 0 Then
                                    SharedState.SumZatuKabeRyoYK(1) = _
                                    SharedState.SumZatuKabeRyoYK(1) + SharedState.KabeSyuturyokuData1Y(SharedState.KabeMaisuDataY(1), 20)
                                End If
                                SharedState.GosinXK(1) = Fix(_overlaySlots(1) / _highlightItems(1))

                                SharedState.SumKabeRyoYK(1) = _highlightItems(1)

                            ' Floors 2 and 3 repeat the floor 1 steps with their own table, row
                            ' count, DumperKasyo slot and accumulator index. A change to one block
                            ' has to be made in all three, and in the matching X blocks as well.
                            Case 2  ' ２Ｆの壁
                                If SharedState.KabeMaisuDataY(2) = 200 Then
                                    GoTo Line9830
                                Else
                                End If

                                SharedState.DumperKasyo(1, 2) = SharedState.DumperKasyo(1, 2) + fan
                                SharedState.KabeMaisuDataY(2) = SharedState.KabeMaisuDataY(2) + 1
                                SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 0) = SharedState.CadData(iz, 1)
                                SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 1) = 200
                                SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 7) = 8
                                SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 8) = SharedState.CadData(iz, 2)
                                SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 10) = fan * SharedState.DanperBairitu
                                SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 11) = fan * SharedState.DanperBairitu1
                                SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 22) = SharedState.WKisoBunRui
                                SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 16) = SharedState.WSetugoNo
                                SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 18) = 1
                                SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 17) = 1
                                SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 19) = 1
                                SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 20) = fan * SharedState.DanperBairitu
                                SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 21) = fan * SharedState.DanperBairitu1
                                'NEW add
                                SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 23) = Fix(SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 20) * SharedState.CadData(iz, 1)) / 1000
                                SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 26) = Fix(SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 21) * SharedState.CadData(iz, 1)) / 1000
                                'NEW add

                                If SharedState.TaiShindan = 2 Then
                                    ' Floor 2 uses slot 2 of each accumulator, so its mean is
                                    ' independent of the other floors.
                                    _badgeSlots(2) = _badgeSlots(2) + _
                                            Fix(SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 21) * SharedState.CadData(iz, 1))
                                    _edgeItems(2) = _edgeItems(2) + _
                                          SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 21)

                                    If SharedState.CadData(iz, 20) > 0 Then
                                        SharedState.SumZatuKabeRyoY(2) = _
                                        SharedState.SumZatuKabeRyoY(2) + SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 21)
                                    Else
                                    End If
                                    If _edgeItems(2) > 0 Then
                                        SharedState.GosinX(2) = Fix(_badgeSlots(2) / _edgeItems(2))
                                    End If
                                    SharedState.SumKabeRyoY(2) = _edgeItems(2)
                                End If


                                _overlaySlots(2) = _overlaySlots(2) + _
                                Fix(SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 20) * SharedState.CadData(iz, 1))
                                _highlightItems(2) = _highlightItems(2) + _
                                    SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 20)
                                If SharedState.CadData(iz, 20) > 0 Then
                                    SharedState.SumZatuKabeRyoYK(2) = _
                                    SharedState.SumZatuKabeRyoYK(2) + SharedState.KabeSyuturyokuData2Y(SharedState.KabeMaisuDataY(2), 20)
                                End If
                                SharedState.GosinXK(2) = Fix(_overlaySlots(2) / _highlightItems(2))

                                SharedState.SumKabeRyoYK(2) = _highlightItems(2)

                            ' Floor 3 writes to KabeSyuturyokuData3Y and uses slot 3 of every
                            ' counter and sum.
                            Case 3  ' ３Ｆの壁
                                If SharedState.KabeMaisuDataY(3) = 200 Then
                                    GoTo Line9830
                                Else
                                End If

                                SharedState.DumperKasyo(1, 3) = SharedState.DumperKasyo(1, 3) + fan
                                SharedState.KabeMaisuDataY(3) = SharedState.KabeMaisuDataY(3) + 1
                                SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 0) = SharedState.CadData(iz, 1)
                                SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 1) = 200
                                SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 7) = 8
                                SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 8) = SharedState.CadData(iz, 2)
                                SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 10) = fan * SharedState.DanperBairitu
                                SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 11) = fan * SharedState.DanperBairitu1
                                SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 22) = SharedState.WKisoBunRui
                                SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 16) = SharedState.WSetugoNo
                                SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 18) = 1
                                SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 17) = 1
                                SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 19) = 1
                                SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 20) = fan * SharedState.DanperBairitu
                                SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 21) = fan * SharedState.DanperBairitu1
                                'NEW add
                                SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 23) = Fix(SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 20) * SharedState.CadData(iz, 1)) / 1000
                                SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 26) = Fix(SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 21) * SharedState.CadData(iz, 1)) / 1000
                                'NEW add

                                If SharedState.TaiShindan = 2 Then
                                    _badgeSlots(3) = _badgeSlots(3) + _
                                            Fix(SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 21) * SharedState.CadData(iz, 1))
                                    _edgeItems(3) = _edgeItems(3) + _
                                          SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 21)

                                    If SharedState.CadData(iz, 20) > 0 Then
                                        SharedState.SumZatuKabeRyoY(3) = _
                                        SharedState.SumZatuKabeRyoY(3) + SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 21)
                                    Else
                                    End If
                                    If _edgeItems(3) > 0 Then
                                        SharedState.GosinX(3) = Fix(_badgeSlots(3) / _edgeItems(3))
                                    End If
                                    SharedState.SumKabeRyoY(3) = _edgeItems(3)
                                End If


                                _overlaySlots(3) = _overlaySlots(3) + _
                                Fix(SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 20) * SharedState.CadData(iz, 1))
                                _highlightItems(3) = _highlightItems(3) + _
                                    SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 20)
                                If SharedState.CadData(iz, 20) > 0 Then
                                    SharedState.SumZatuKabeRyoYK(3) = _
                                    SharedState.SumZatuKabeRyoYK(3) + SharedState.KabeSyuturyokuData3Y(SharedState.KabeMaisuDataY(3), 20)
                                End If
                                SharedState.GosinXK(3) = Fix(_overlaySlots(3) / _highlightItems(3))

                                SharedState.SumKabeRyoYK(3) = _highlightItems(3)


                        End Select
                    End If

                    ' Odd codes 1, 3, 5 and 7 send the line to the X tables; codes 1 and 3 give
                    ' factor 1, and 5 and 7 give 2. The even and odd sets are disjoint, so this
                    ' block and the Y block never both run for one line.
                    If SharedState.CadData(iz, 10) = 1 Or SharedState.CadData(iz, 10) = 3 Or _
                               SharedState.CadData(iz, 10) = 5 Or SharedState.CadData(iz, 10) = 7 Then

                        If SharedState.CadData(iz, 10) = 1 Or SharedState.CadData(iz, 10) = 3 Then
                            fan = 1
                        Else
                            fan = 2
                        End If
                        ' The per-wall W* settings match the Y branch, with WWCount again taking
                        ' the floor.
                        SharedState.WWCount = SharedState.CadData(iz, 8)
                        SharedState.WSetugoNo = 1
                        SharedState.WRekaNo = 1
                        SharedState.WKaikoHaba = 0
                        SharedState.WKaikoBetu = 0
                        SharedState.WKabeTiryoku = fan * SharedState.DanperBairitu
                        SharedState.WKisoBunRui = 1

                        Select Case SharedState.CadData(iz, 8)
                            Case 1  ' １Fの壁
                                ' The 200-row limit is counted separately for X, so a full Y table
                                ' on this floor does not block X walls.
                                If SharedState.KabeMaisuDataX(1) = 200 Then
                                    GoTo Line9830
                                Else
                                End If

                                ' X walls add their factor to DumperKasyo first index 0, and Y
                                ' walls add theirs to index 1.
                                SharedState.DumperKasyo(0, 1) = SharedState.DumperKasyo(0, 1) + fan
                                SharedState.KabeMaisuDataX(1) = SharedState.KabeMaisuDataX(1) + 1
                                ' Relative to the Y tables, columns 0 and 8 are swapped: column 0
                                ' takes CadData column 2 and column 8 takes CadData column 1.
                                SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 0) = SharedState.CadData(iz, 2)
                                SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 1) = 200
                                SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 7) = 8
                                SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 8) = SharedState.CadData(iz, 1)
                                SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 10) = fan * SharedState.DanperBairitu
                                SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 11) = fan * SharedState.DanperBairitu1
                                SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 22) = SharedState.WKisoBunRui
                                SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 16) = SharedState.WSetugoNo
                                SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 18) = 1
                                SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 17) = 1
                                SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 19) = 1
                                SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 20) = fan * SharedState.DanperBairitu
                                SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 21) = fan * SharedState.DanperBairitu1

                                ' Columns 23 and 26 still multiply by CadData column 1, which is
                                ' the value stored in column 8 of this row.
                                SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 23) = Fix(SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 20) * SharedState.CadData(iz, 1)) / 1000
                                SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 26) = Fix(SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 21) * SharedState.CadData(iz, 1)) / 1000

                                If SharedState.TaiShindan = 2 Then
                                    ' For X walls the weighted mean runs over CadData column 2 and
                                    ' goes into GosinY. For example, weight 1 at 0 and weight 1 at
                                    ' 3640 give GosinY = Fix(3640 / 2) = 1820.
                                    _iconSlots(1) = _iconSlots(1) + _
                                            Fix(SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 21) * SharedState.CadData(iz, 2))
                                    _cornerItems(1) = _cornerItems(1) + _
                                          SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 21)

                                    If SharedState.CadData(iz, 20) > 0 Then
                                        SharedState.SumZatuKabeRyoX(1) = _
                                        SharedState.SumZatuKabeRyoX(1) + SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 21)
                                    Else
                                    End If
                                    ' GosinY keeps its previous value while _cornerItems is not
                                    ' positive.
                                    If _cornerItems(1) > 0 Then
                                        SharedState.GosinY(1) = Fix(_iconSlots(1) / _cornerItems(1))
                                    End If
                                    SharedState.SumKabeRyoX(1) = _cornerItems(1)
                                End If


                                ' This is the column-20 weighted mean of CadData column 2, kept in
                                ' every mode: _markerSlots sums weight × that value, _shadowItems
                                ' sums the weight, and GosinYK is their truncated quotient.
                                _markerSlots(1) = _markerSlots(1) + _
                                Fix(SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 20) * SharedState.CadData(iz, 2))
                                _shadowItems(1) = _shadowItems(1) + _
                                    SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 20)
                                If SharedState.CadData(iz, 20) > 0 Then
                                    SharedState.SumZatuKabeRyoXK(1) = _
                                    SharedState.SumZatuKabeRyoXK(1) + SharedState.KabeSyuturyokuData1X(SharedState.KabeMaisuDataX(1), 20)
                                End If
                                SharedState.GosinYK(1) = Fix(_markerSlots(1) / _shadowItems(1))

                                SharedState.SumKabeRyoXK(1) = _shadowItems(1)

                            ' Floors 2 and 3 of the X branch mirror floor 1, each with its own
                            ' table, count, DumperKasyo(0, floor) slot and accumulator index.
                            Case 2  ' ２Ｆの壁
                                If SharedState.KabeMaisuDataX(2) = 200 Then
                                    GoTo Line9830
                                Else
                                End If

                                SharedState.DumperKasyo(0, 2) = SharedState.DumperKasyo(0, 2) + fan
                                SharedState.KabeMaisuDataX(2) = SharedState.KabeMaisuDataX(2) + 1
                                SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 0) = SharedState.CadData(iz, 2)
                                SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 1) = 200
                                SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 7) = 8
                                SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 8) = SharedState.CadData(iz, 1)
                                SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 10) = fan * SharedState.DanperBairitu
                                SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 11) = fan * SharedState.DanperBairitu1
                                SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 22) = SharedState.WKisoBunRui
                                SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 16) = SharedState.WSetugoNo
                                SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 18) = 1
                                SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 17) = 1
                                SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 19) = 1
                                SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 20) = fan * SharedState.DanperBairitu
                                SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 21) = fan * SharedState.DanperBairitu1
                                'NEW add
                                SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 23) = Fix(SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 20) * SharedState.CadData(iz, 1)) / 1000
                                SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 26) = Fix(SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 21) * SharedState.CadData(iz, 1)) / 1000

                                'NEW ADD

                                If SharedState.TaiShindan = 2 Then
                                    _iconSlots(2) = _iconSlots(2) + _
                                            Fix(SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 21) * SharedState.CadData(iz, 2))
                                    _cornerItems(2) = _cornerItems(2) + _
                                          SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 21)

                                    If SharedState.CadData(iz, 20) > 0 Then
                                        SharedState.SumZatuKabeRyoX(2) = _
                                        SharedState.SumZatuKabeRyoX(2) + SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 21)
                                    Else
                                    End If
                                    If _cornerItems(2) > 0 Then
                                        SharedState.GosinY(2) = Fix(_iconSlots(2) / _cornerItems(2))
                                    End If
                                    SharedState.SumKabeRyoX(2) = _cornerItems(2)
                                End If


                                _markerSlots(2) = _markerSlots(2) + _
                                Fix(SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 20) * SharedState.CadData(iz, 2))
                                _shadowItems(2) = _shadowItems(2) + _
                                    SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 20)
                                If SharedState.CadData(iz, 20) > 0 Then
                                    SharedState.SumZatuKabeRyoXK(2) = _
                                    SharedState.SumZatuKabeRyoXK(2) + SharedState.KabeSyuturyokuData2X(SharedState.KabeMaisuDataX(2), 20)
                                End If
                                SharedState.GosinYK(2) = Fix(_markerSlots(2) / _shadowItems(2))

                                SharedState.SumKabeRyoXK(2) = _shadowItems(2)

                            Case 3  ' ３Ｆの壁
                                If SharedState.KabeMaisuDataX(3) = 200 Then
                                    GoTo Line9830
                                Else
                                End If

                                SharedState.DumperKasyo(0, 3) = SharedState.DumperKasyo(0, 3) + fan
                                SharedState.KabeMaisuDataX(3) = SharedState.KabeMaisuDataX(3) + 1
                                ' The row is written at the new count, using the X column order
                                ' with CadData column 2 in column 0.
                                SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 0) = SharedState.CadData(iz, 2)
                                SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 1) = 200
                                SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 7) = 8
                                SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 8) = SharedState.CadData(iz, 1)
                                SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 10) = fan * SharedState.DanperBairitu
                                SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 11) = fan * SharedState.DanperBairitu1
                                SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 22) = SharedState.WKisoBunRui
                                SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 16) = SharedState.WSetugoNo
                                SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 18) = 1
                                SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 17) = 1
                                SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 19) = 1
                                SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 20) = fan * SharedState.DanperBairitu
                                SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 21) = fan * SharedState.DanperBairitu1
                                'NEW add
                                SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 23) = Fix(SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 20) * SharedState.CadData(iz, 1)) / 1000
                                SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 26) = Fix(SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 21) * SharedState.CadData(iz, 1)) / 1000

                                'NEW ADD

                                If SharedState.TaiShindan = 2 Then
                                    _iconSlots(3) = _iconSlots(3) + _
                                            Fix(SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 21) * SharedState.CadData(iz, 2))
                                    _cornerItems(3) = _cornerItems(3) + _
                                          SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 21)

                                    If SharedState.CadData(iz, 20) > 0 Then
                                        SharedState.SumZatuKabeRyoX(3) = _
                                        SharedState.SumZatuKabeRyoX(3) + SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 21)
                                    Else
                                    End If
                                    If _cornerItems(3) > 0 Then
                                        SharedState.GosinY(3) = Fix(_iconSlots(3) / _cornerItems(3))
                                    End If
                                    SharedState.SumKabeRyoX(3) = _cornerItems(3)
                                End If


                                _markerSlots(3) = _markerSlots(3) + _
                                Fix(SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 20) * SharedState.CadData(iz, 2))
                                _shadowItems(3) = _shadowItems(3) + _
                                    SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 20)
                                If SharedState.CadData(iz, 20) > 0 Then
                                    SharedState.SumZatuKabeRyoXK(3) = _
                                    SharedState.SumZatuKabeRyoXK(3) + SharedState.KabeSyuturyokuData3X(SharedState.KabeMaisuDataX(3), 20)
                                End If
                                ' After the last line, this holds the weighted mean of CadData
                                ' column 2 over every accepted X wall on floor 3.
                                SharedState.GosinYK(3) = Fix(_markerSlots(3) / _shadowItems(3))

                                SharedState.SumKabeRyoXK(3) = _shadowItems(3)

                        End Select
                    End If
                End If
' Every capacity skip lands here and moves straight on to the next CadData line. A full table
' therefore drops only walls for that floor and direction, and processing of the rest continues.
Line9830:
            Next iz
        End If
    End Sub

End Class
End Namespace
