Imports Microsoft.VisualBasic.PowerPacks
Imports System.Drawing.Printing
Imports System.IO.Ports
Imports System.Math
Imports System.Runtime.InteropServices
Imports StructuralCalc


Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    '''''''''''''''''''''''''''''''''''''''''' CAD連続データ出力処理 Ver4

    Private Sub WriteWallSpecPage1()
        Dim ii As Integer
        Dim jj As Integer
        Dim kk As Integer
        Dim r As Integer
        Dim ee As String = ""

        ' euw is the text height that every centering below depends on. Only the two-line branch
        ' changes it, and it restores the value before leaving.
        euw = 250 'Cw
        ' Scales the estimated character width in every centering when DxfCADType is not 1, and in
        ' the title offset.
        _labelText = 0.8 'Fac

        'タイトルブロック(ACADH02)
        WriteHeaderBlock()                                              '文字列定義
        ' The title's x depends only on DxfCADType, never on a text length. Its wording is the
        ' fixed Messages.ocl written in the text slot further down, not ee, so nothing here
        ' measures it.
        PrintLine(_fileNumber, Messages.obv())
        If SharedState.DxfCADType = 1 Then                       '基線点から
            ' Type 1 starts the title 280 units left of the 7880 that the other branch computes
            ' with the 0.8 factor.
            PrintLine(_fileNumber, _baseValue + 7600D)
        Else                                               '指定原点から
            ' Centers the title for a 2800-wide run on the 18000 sheet: (18000 − 2800 × 0.8) / 2 =
            ' 7880. Type 1 uses the fixed 7600 instead.
            PrintLine(_fileNumber, _baseValue + ((18000 - 2800 * _labelText) / 2))
        End If
        PrintLine(_fileNumber, Messages.obw())
        ' The title sits 400 below _baseX as this method finds it. That starting Y is whatever the
        ' caller left in the field, since nothing here sets it before this point.
        PrintLine(_fileNumber, _baseX - 400)
        PrintLine(_fileNumber, Messages.obx())
        ' In the title item, the height slot after obx gets Messages.oby instead of euw, and the
        ' text slot after obz gets Messages.ocl instead of ee. Both the height and the wording are
        ' therefore fixed strings.
        PrintLine(_fileNumber, Messages.oby())
        PrintLine(_fileNumber, Messages.obz())
        PrintLine(_fileNumber, Messages.ocl())
        ' WriteFooterBlock ends the title item. Every WriteHeaderBlock call below is paired with
        ' one WriteFooterBlock before the next item begins, and changing that pairing would run
        ' two items together in the output.
        WriteFooterBlock()

        ' _baseX holds the running Y and only decreases while moving down the sheet. This method
        ' leaves it at the bottom of the table and does not reset it.
        _baseX = _baseX - 300

        ' When TaiShindan is neither 1 nor 2, ee keeps its initial value, and that is what is
        ' written below.
        If SharedState.TaiShindan = 1 Then
            ' TaiShindan 1 and 2 choose different heading text here. Value 2 also turns on the
            ' extra headings and values at 17000 and 17300 further down.
            ee = Messages.iyc()
        End If
        If SharedState.TaiShindan = 2 Then
            ee = Messages.iyd()
        End If
        ' Each text item is a header block, then Messages lines alternating with x, Y, height and
        ' the text, closed by the footer block.
        WriteHeaderBlock()
        PrintLine(_fileNumber, Messages.obv())
        ' This heading starts at the fixed x 11000 with no centering, 500 below _baseX. By now
        ' _baseX is 300 lower than when the title was placed.
        PrintLine(_fileNumber, _baseValue + 11000)
        PrintLine(_fileNumber, Messages.obw())
        PrintLine(_fileNumber, _baseX - 500)
        PrintLine(_fileNumber, Messages.obx())
        PrintLine(_fileNumber, euw)
        PrintLine(_fileNumber, Messages.obz())
        PrintLine(_fileNumber, ee)
        WriteFooterBlock()

        ' This 600 drop, on top of the earlier 300, puts the table's top edge 900 below the Y this
        ' method started with.
        _baseX = _baseX - 600
        ' Records the Y of the table's top edge before the euy step. The vertical frame lines
        ' drawn after the loop start here.
        _rateValue = _baseX
        ' WriteTitleBlockA runs while _baseX still equals _rateValue. The euy step after it sets
        ' the Y that all headings on the first heading row share.
        WriteTitleBlockA()
        _baseX = _baseX - euy

        ' The headings are centred on x 750, 2250, 8000, 15000 and, for TaiShindan 2, 17000, all
        ' on one Y. Changing euw or _labelText moves every start point at once, because each is
        ' offset by half the estimated text width.
        WriteHeaderBlock()
        ee = Messages.ins()
        PrintLine(_fileNumber, Messages.obv())
        If SharedState.DxfCADType = 1 Then                       '基線点から
            ' Centers the text on x 750 by shifting left half its estimated width, Len × euw,
            ' scaled by _labelText unless DxfCADType is 1. Four characters at height 250 start at
            ' 750 − 500 = 250 for type 1, and at 750 − 400 = 350 otherwise.
            PrintLine(_fileNumber, _baseValue + 750 - (Len(ee) * euw / 2))
        Else                                               '指定原点から
            ' For a ten-character heading at height 250, the shift is 1250 for type 1 and 1000
            ' otherwise. The text therefore starts at base − 500 or base − 250, left of the
            ' table's x 0 edge.
            PrintLine(_fileNumber, _baseValue + 750 - (Len(ee) * euw * _labelText / 2))
        End If
        PrintLine(_fileNumber, Messages.obw())
        PrintLine(_fileNumber, _baseX)
        PrintLine(_fileNumber, Messages.obx())
        PrintLine(_fileNumber, euw)
        PrintLine(_fileNumber, Messages.obz())
        PrintLine(_fileNumber, ee)
        WriteFooterBlock()

        WriteHeaderBlock()
        ' 2250 is also the centre of the row labels jns, jph, jjw and joe, which each wall line
        ' writes under this heading. It is the midpoint of the frame lines at 1500 and 3000.
        ee = Messages.jtb()
        PrintLine(_fileNumber, Messages.obv())
        If SharedState.DxfCADType = 1 Then                       '基線点から
            PrintLine(_fileNumber, _baseValue + 2250 - (Len(ee) * euw / 2))
        Else                                               '指定原点から
            PrintLine(_fileNumber, _baseValue + 2250 - (Len(ee) * euw * _labelText / 2))
        End If
        PrintLine(_fileNumber, Messages.obw())
        PrintLine(_fileNumber, _baseX)
        PrintLine(_fileNumber, Messages.obx())
        PrintLine(_fileNumber, euw)
        PrintLine(_fileNumber, Messages.obz())
        PrintLine(_fileNumber, ee)
        WriteFooterBlock()

        WriteHeaderBlock()
        ' No row text is centred on 8000. The row text in this part of the table starts at the
        ' fixed x 3500 instead, so only this heading depends on the centering here.
        ee = Messages.jtc()
        PrintLine(_fileNumber, Messages.obv())
        If SharedState.DxfCADType = 1 Then                       '基線点から
            PrintLine(_fileNumber, _baseValue + 8000 - (Len(ee) * euw / 2))
        Else                                               '指定原点から
            PrintLine(_fileNumber, _baseValue + 8000 - (Len(ee) * euw * _labelText / 2))
        End If
        PrintLine(_fileNumber, Messages.obw())
        PrintLine(_fileNumber, _baseX)
        PrintLine(_fileNumber, Messages.obx())
        PrintLine(_fileNumber, euw)
        PrintLine(_fileNumber, Messages.obz())
        PrintLine(_fileNumber, ee)
        WriteFooterBlock()

        WriteHeaderBlock()
        ' 15000 is the midpoint of the frame lines at 14000 and 16000. The values in this column
        ' are centred on 15300, 300 to the right of the heading.
        ee = Messages.jpy()
        PrintLine(_fileNumber, Messages.obv())
        If SharedState.DxfCADType = 1 Then                       '基線点から
            PrintLine(_fileNumber, _baseValue + 15000 - (Len(ee) * euw / 2))
        Else                                               '指定原点から
            PrintLine(_fileNumber, _baseValue + 15000 - (Len(ee) * euw * _labelText / 2))
        End If
        PrintLine(_fileNumber, Messages.obw())
        PrintLine(_fileNumber, _baseX)
        PrintLine(_fileNumber, Messages.obx())
        PrintLine(_fileNumber, euw)
        PrintLine(_fileNumber, Messages.obz())
        PrintLine(_fileNumber, ee)
        WriteFooterBlock()

        ' Only TaiShindan 2 writes a heading over the 16000 to 18100 column. The frame lines
        ' around that column are drawn for every TaiShindan value.
        If SharedState.TaiShindan = 2 Then
            WriteHeaderBlock()
            ee = Messages.jss()
            PrintLine(_fileNumber, Messages.obv())
            If SharedState.DxfCADType = 1 Then                       '基線点から
                PrintLine(_fileNumber, _baseValue + 17000 - (Len(ee) * euw / 2))
            Else                                               '指定原点から
                PrintLine(_fileNumber, _baseValue + 17000 - (Len(ee) * euw * _labelText / 2))
            End If
            PrintLine(_fileNumber, Messages.obw())
            PrintLine(_fileNumber, _baseX)
            PrintLine(_fileNumber, Messages.obx())
            PrintLine(_fileNumber, euw)
            PrintLine(_fileNumber, Messages.obz())
            PrintLine(_fileNumber, ee)
            WriteFooterBlock()
        End If

        ' The second heading row sits 300 below the first. The loop's first euz step is measured
        ' from this Y.
        _baseX = _baseX - 300

        WriteHeaderBlock()
        ee = Messages.jmw()
        PrintLine(_fileNumber, Messages.obv())
        If SharedState.DxfCADType = 1 Then                       '基線点から
            ' Shifts left by a quarter of Len × euw, where the other headings use a half. Eight
            ' characters under type 1 move 500.
            PrintLine(_fileNumber, _baseValue + 15000 - (Len(ee) * euw / 4))
        Else                                               '指定原点から
            PrintLine(_fileNumber, _baseValue + 15000 - (Len(ee) * euw * _labelText / 4))
        End If
        PrintLine(_fileNumber, Messages.obw())
        PrintLine(_fileNumber, _baseX)
        PrintLine(_fileNumber, Messages.obx())
        PrintLine(_fileNumber, euw)
        PrintLine(_fileNumber, Messages.obz())
        PrintLine(_fileNumber, ee)
        WriteFooterBlock()

        ' This is the 17000 counterpart of jmw. It uses the same quarter-width shift and appears
        ' only for TaiShindan 2.
        If SharedState.TaiShindan = 2 Then
            WriteHeaderBlock()
            ee = Messages.jmx()
            PrintLine(_fileNumber, Messages.obv())
            If SharedState.DxfCADType = 1 Then                       '基線点から
                PrintLine(_fileNumber, _baseValue + 17000 - (Len(ee) * euw / 4))
            Else                                               '指定原点から
                PrintLine(_fileNumber, _baseValue + 17000 - (Len(ee) * euw * _labelText / 4))
            End If
            PrintLine(_fileNumber, Messages.obw())
            PrintLine(_fileNumber, _baseX)
            PrintLine(_fileNumber, Messages.obx())
            PrintLine(_fileNumber, euw)
            PrintLine(_fileNumber, Messages.obz())
            PrintLine(_fileNumber, ee)
            WriteFooterBlock()
        End If

        '壁線　開口入力
        For jj = 0 To 19                ' 壁数ループ

            ' Each wall line moves Y down by 1200 + 2 × euz + euy in total, through the steps here
            ' and below.
            _baseX = _baseX - euz        'Y位置移動
            ' WriteTitleBlockB runs once for each of the twenty wall lines, at the Y just lowered
            ' by euz. It runs before any of that line's text and whether or not the line is used.
            WriteTitleBlockB()                  '壁線表示
            ' The first text row of the wall line is 400 below the Y where WriteTitleBlockB was
            ' called.
            _baseX = _baseX - 400

            ' Column 6 above zero gates every text of this wall line. The Y steps and the
            ' separator line run regardless, so all twenty rows keep the same height and an unused
            ' line leaves blank rows. Val counts blank or non-numeric entries as zero.
            If Val(SharedState.KabeYoso(jj, 6)) > 0 Then

                ' jns labels the first row. It is centred on 2250 in the same way as the heading
                ' above it.
                ee = Messages.jns()
                WriteHeaderBlock()
                PrintLine(_fileNumber, Messages.obv())
                If SharedState.DxfCADType = 1 Then                       '基線点から
                    PrintLine(_fileNumber, _baseValue + 2250 - (Len(ee) * euw / 2))
                Else                                               '指定原点から
                    PrintLine(_fileNumber, _baseValue + 2250 - (Len(ee) * euw * _labelText / 2))
                End If
                PrintLine(_fileNumber, Messages.obw())
                PrintLine(_fileNumber, _baseX)
                PrintLine(_fileNumber, Messages.obx())
                PrintLine(_fileNumber, euw)
                PrintLine(_fileNumber, Messages.obz())
                PrintLine(_fileNumber, ee)
                WriteFooterBlock()

                ' Column 0 is written exactly as stored at x 3500, with no centering. Its start x
                ' therefore stays fixed whatever its length, and long text runs right toward the
                ' 14000 frame line.
                ee = SharedState.KabeYoso(jj, 0)
                WriteHeaderBlock()
                PrintLine(_fileNumber, Messages.obv())
                PrintLine(_fileNumber, _baseValue + 3500)
                PrintLine(_fileNumber, Messages.obw())
                PrintLine(_fileNumber, _baseX)
                PrintLine(_fileNumber, Messages.obx())
                PrintLine(_fileNumber, euw)
                PrintLine(_fileNumber, Messages.obz())
                PrintLine(_fileNumber, ee)
                WriteFooterBlock()

                ' Column 3 is written on the first row only when Val reads it as above zero. A
                ' zero, blank or negative entry leaves this cell empty while the row keeps its
                ' height.
                If Val(SharedState.KabeYoso(jj, 3)) > 0 Then
                    ee = Format(SharedState.KabeYoso(jj, 3), Messages.ieo())
                    ' Pads to 10 characters so that, after centering on Len(ee) = 10, every value
                    ' starts at the same x. That is base + 14050 for type 1 (15300 − 10 × 250 / 2)
                    ' and base + 14300 otherwise. A value longer than 10 characters gives Space a
                    ' negative count, which throws.
                    ee = Space(10 - Len(ee)) & ee
                    WriteHeaderBlock()
                    PrintLine(_fileNumber, Messages.obv())
                    If SharedState.DxfCADType = 1 Then                       '基線点から
                        PrintLine(_fileNumber, _baseValue + 15300 - (Len(ee) * euw / 2))
                    Else                                               '指定原点から
                        PrintLine(_fileNumber, _baseValue + 15300 - (Len(ee) * euw * _labelText / 2))
                    End If
                    PrintLine(_fileNumber, Messages.obw())
                    PrintLine(_fileNumber, _baseX)
                    PrintLine(_fileNumber, Messages.obx())
                    PrintLine(_fileNumber, euw)
                    PrintLine(_fileNumber, Messages.obz())
                    PrintLine(_fileNumber, ee)
                    WriteFooterBlock()
                End If

                ' TaiShindan = 2 adds a column with its headings at 17000 and its values at 17300,
                ' filled from columns 8, 10 and 11.
                If SharedState.TaiShindan = 2 Then
                    ' Column 8 is padded as stored, without Format. Columns 9, 10 and 11 below
                    ' work the same way, so their decimals follow the stored text rather than the
                    ' ieo pattern.
                    If Val(SharedState.KabeYoso(jj, 8)) > 0 Then
                        ee = SharedState.KabeYoso(jj, 8)
                        ee = Space(10 - Len(ee)) & ee
                        WriteHeaderBlock()
                        PrintLine(_fileNumber, Messages.obv())
                        If SharedState.DxfCADType = 1 Then                       '基線点から
                            PrintLine(_fileNumber, _baseValue + 17300 - (Len(ee) * euw / 2))
                        Else                                               '指定原点から
                            PrintLine(_fileNumber, _baseValue + 17300 - (Len(ee) * euw * _labelText / 2))
                        End If
                        PrintLine(_fileNumber, Messages.obw())
                        PrintLine(_fileNumber, _baseX)
                        PrintLine(_fileNumber, Messages.obx())
                        PrintLine(_fileNumber, euw)
                        PrintLine(_fileNumber, Messages.obz())
                        PrintLine(_fileNumber, ee)
                        WriteFooterBlock()
                    End If
                End If

            End If
            ' The second text row holds the wall's own label at 750, jph at 2250 and column 1 at
            ' 3500. It then holds the values chosen by TaiShindan and column 12.
            _baseX = _baseX - 400 'Y位置

            If Val(SharedState.KabeYoso(jj, 6)) > 0 Then
                ' Each index from 0 to 19 has its own label, so ee is always replaced here. A row
                ' added beyond 19 would need a label too, or the previous text would be written
                ' again.
                If jj = 0 Then ee = Messages.iqy()
                If jj = 1 Then ee = Messages.iqz()
                If jj = 2 Then ee = Messages.ira()
                If jj = 3 Then ee = Messages.irb()
                If jj = 4 Then ee = Messages.irc()
                If jj = 5 Then ee = Messages.ird()
                If jj = 6 Then ee = Messages.ire()
                If jj = 7 Then ee = Messages.irf()
                If jj = 8 Then ee = Messages.irg()
                If jj = 9 Then ee = Messages.irh()
                If jj = 10 Then ee = Messages.iri()
                If jj = 11 Then ee = Messages.irj()
                If jj = 12 Then ee = Messages.irk()
                If jj = 13 Then ee = Messages.qib()
                If jj = 14 Then ee = Messages.irl()
                If jj = 15 Then ee = Messages.irm()
                If jj = 16 Then ee = Messages.irn()
                If jj = 17 Then ee = Messages.iro()
                If jj = 18 Then ee = Messages.iup()
                If jj = 19 Then ee = Messages.iuq()

                ' The row label is centred on 750, the midpoint of the frame lines at 0 and 1500,
                ' under the first heading.
                WriteHeaderBlock()
                PrintLine(_fileNumber, Messages.obv())
                If SharedState.DxfCADType = 1 Then                       '基線点から
                    PrintLine(_fileNumber, _baseValue + 750 - (Len(ee) * euw / 2))
                Else                                               '指定原点から
                    PrintLine(_fileNumber, _baseValue + 750 - (Len(ee) * euw * _labelText / 2))
                End If
                PrintLine(_fileNumber, Messages.obw())
                PrintLine(_fileNumber, _baseX)
                PrintLine(_fileNumber, Messages.obx())
                PrintLine(_fileNumber, euw)
                PrintLine(_fileNumber, Messages.obz())
                PrintLine(_fileNumber, ee)
                WriteFooterBlock()

                ' jph labels the second row, centred on 2250 like every row label.
                ee = Messages.jph()
                WriteHeaderBlock()
                PrintLine(_fileNumber, Messages.obv())
                If SharedState.DxfCADType = 1 Then                       '基線点から
                    PrintLine(_fileNumber, _baseValue + 2250 - (Len(ee) * euw / 2))
                Else                                               '指定原点から
                    PrintLine(_fileNumber, _baseValue + 2250 - (Len(ee) * euw * _labelText / 2))
                End If
                PrintLine(_fileNumber, Messages.obw())
                PrintLine(_fileNumber, _baseX)
                PrintLine(_fileNumber, Messages.obx())
                PrintLine(_fileNumber, euw)
                PrintLine(_fileNumber, Messages.obz())
                PrintLine(_fileNumber, ee)
                WriteFooterBlock()

                ' Column 1 is shown as stored at 3500. The same text is later searched for jth,
                ' jti, jtj and jtk to choose the base of the adjusted values, so what is shown
                ' here decides that choice.
                ee = SharedState.KabeYoso(jj, 1)

                WriteHeaderBlock()
                PrintLine(_fileNumber, Messages.obv())
                PrintLine(_fileNumber, _baseValue + 3500)
                PrintLine(_fileNumber, Messages.obw())
                PrintLine(_fileNumber, _baseX)
                PrintLine(_fileNumber, Messages.obx())
                PrintLine(_fileNumber, euw)
                PrintLine(_fileNumber, Messages.obz())
                PrintLine(_fileNumber, ee)
                WriteFooterBlock()

                ' TaiShindan = 1 takes this branch whatever column 12 holds. The two-line layout
                ' therefore only appears for other TaiShindan values.
                If SharedState.TaiShindan = 1 Then
                    ' Under TaiShindan 1, column 4 is written at 15300 on the row Y without the
                    ' ihu suffix. The other two branches append ihu to column 4.
                    If Val(SharedState.KabeYoso(jj, 4)) > 0 Then
                        ee = Format(SharedState.KabeYoso(jj, 4), Messages.ieo())
                        ee = Space(10 - Len(ee)) & ee
                        WriteHeaderBlock()
                        PrintLine(_fileNumber, Messages.obv())
                        If SharedState.DxfCADType = 1 Then                       '基線点から
                            PrintLine(_fileNumber, _baseValue + 15300 - (Len(ee) * euw / 2))
                        Else                                               '指定原点から
                            PrintLine(_fileNumber, _baseValue + 15300 - (Len(ee) * euw * _labelText / 2))
                        End If
                        PrintLine(_fileNumber, Messages.obw())
                        PrintLine(_fileNumber, _baseX)
                        PrintLine(_fileNumber, Messages.obx())
                        PrintLine(_fileNumber, euw)
                        PrintLine(_fileNumber, Messages.obz())
                        PrintLine(_fileNumber, ee)
                        WriteFooterBlock()
                    End If

                ElseIf SharedState.KabeYoso(jj, 12) = 1 _
                    Or SharedState.KabeYoso(jj, 12) = 2 _
                    Or SharedState.KabeYoso(jj, 12) = 3 Then

                    ' Smaller text height so two lines fit in one 400 row, one at +160 and one at
                    ' −110 from the row Y. Every centering in this branch uses 180, so a
                    ' 10-character value at 15300 starts 900 to the left instead of 1250.
                    euw = 180
                    ' Column 12 codes 1, 2 and 3 select the upper-line text jtd, jte or jtf. The
                    ' enclosing test lets only those three codes in, so one of these assignments
                    ' always replaces ee.
                    If SharedState.KabeYoso(jj, 12) = 1 Then ee = Messages.jtd()
                    If SharedState.KabeYoso(jj, 12) = 2 Then ee = Messages.jte()
                    If SharedState.KabeYoso(jj, 12) = 3 Then ee = Messages.jtf()
                    WriteHeaderBlock()
                    PrintLine(_fileNumber, Messages.obv())
                    ' Both lines of this label start at the fixed x 11500 with no centering, 270
                    ' apart in Y. With _baseX at −5000, they sit at −4840 and −5110.
                    PrintLine(_fileNumber, _baseValue + 11500)
                    PrintLine(_fileNumber, Messages.obw())
                    PrintLine(_fileNumber, _baseX + 160)
                    PrintLine(_fileNumber, Messages.obx())
                    PrintLine(_fileNumber, euw)
                    PrintLine(_fileNumber, Messages.obz())
                    PrintLine(_fileNumber, ee)
                    WriteFooterBlock()

                    ' Lower line: jtg followed by column 7, the multiplier used in the adjusted
                    ' values below, formatted with idb.
                    ee = (Messages.jtg() & Format(SharedState.KabeYoso(jj, 7), Messages.idb()))
                    WriteHeaderBlock()
                    PrintLine(_fileNumber, Messages.obv())
                    PrintLine(_fileNumber, _baseValue + 11500)
                    PrintLine(_fileNumber, Messages.obw())
                    PrintLine(_fileNumber, _baseX - 110)
                    PrintLine(_fileNumber, Messages.obx())
                    PrintLine(_fileNumber, euw)
                    PrintLine(_fileNumber, Messages.obz())
                    PrintLine(_fileNumber, ee)
                    WriteFooterBlock()

                    ' The upper line at +160 shows column 4 with the jql prefix. The lower line at
                    ' −110 shows the adjusted value.
                    If Val(SharedState.KabeYoso(jj, 4)) > 0 Then '開口
                        ' The jql prefix counts toward the ten characters of padding. The number
                        ' part therefore gets fewer leading spaces than a bare value would, and a
                        ' longer prefix leaves less room before the count goes negative.
                        ee = (Messages.jql() & Format(SharedState.KabeYoso(jj, 4), Messages.ieo()))
                        ee = Space(10 - Len(ee)) & ee
                        WriteHeaderBlock()
                        PrintLine(_fileNumber, Messages.obv())
                        If SharedState.DxfCADType = 1 Then                       '基線点から
                            PrintLine(_fileNumber, _baseValue + 15300 - (Len(ee) * euw / 2))
                        Else                                               '指定原点から
                            PrintLine(_fileNumber, _baseValue + 15300 - (Len(ee) * euw * _labelText / 2))
                        End If
                        PrintLine(_fileNumber, Messages.obw())
                        PrintLine(_fileNumber, _baseX + 160)
                        PrintLine(_fileNumber, Messages.obx())
                        PrintLine(_fileNumber, euw)
                        PrintLine(_fileNumber, Messages.obz())
                        ' The suffix is added after x was computed, so it runs to the right
                        ' without moving the start of the number.
                        ee = ee & Messages.ihu()
                        PrintLine(_fileNumber, ee)
                        WriteFooterBlock()

                        ' These tests run in order, and the first string found in column 1 picks
                        ' the base. A name holding two of the strings uses the earlier one. With
                        ' no match, column 4 is scaled directly with no base.
                        If InStr(SharedState.KabeYoso(jj, 1), Messages.jth()) > 0 Then '入力種類
                            ' Adjusted value = (column 4 − base) × column 7 + base, cut to two
                            ' decimals. With base 2.4, column 4 = 3.0 and column 7 = 0.5 give (0.6
                            ' × 0.5 + 2.4) × 100 = 270. The + 0.01 lets a product stored as
                            ' 269.9999 still truncate to 270, shown as 2.70. A column 7 of 0 gives
                            ' the base itself.
                            ee = Format(Fix(((Val(SharedState.KabeYoso(jj, 4)) - 2.4) * Val(SharedState.KabeYoso(jj, 7)) + 2.4) * 100 + 0.01) / 100, Messages.ieo())
                        ElseIf InStr(SharedState.KabeYoso(jj, 1), Messages.jti()) > 0 Then
                            ee = Format(Fix(((Val(SharedState.KabeYoso(jj, 4)) - 2.8) * Val(SharedState.KabeYoso(jj, 7)) + 2.8) * 100 + 0.01) / 100, Messages.ieo())
                        ElseIf InStr(SharedState.KabeYoso(jj, 1), Messages.jtj()) > 0 Then
                            ' With base 3.5, column 4 = 4.5 and column 7 = 0.8 give (1.0 × 0.8 +
                            ' 3.5) × 100 + 0.01 = 430.01. Fix and the division leave 4.3 before
                            ' Format.
                            ee = Format(Fix(((Val(SharedState.KabeYoso(jj, 4)) - 3.5) * Val(SharedState.KabeYoso(jj, 7)) + 3.5) * 100 + 0.01) / 100, Messages.ieo())
                        ElseIf InStr(SharedState.KabeYoso(jj, 1), Messages.jtk()) > 0 Then
                            ee = Format(Fix(((Val(SharedState.KabeYoso(jj, 4)) - 3.9) * Val(SharedState.KabeYoso(jj, 7)) + 3.9) * 100 + 0.01) / 100, Messages.ieo())
                        Else
                            ' When no type string is found in column 1, the value is column 4 ×
                            ' column 7 truncated to two decimals. Here 3.0 and 0.5 give
                            ' Fix(150.01) / 100 = 1.5 before Format.
                            ee = Format(Fix(Val(SharedState.KabeYoso(jj, 4)) * Val(SharedState.KabeYoso(jj, 7)) * 100 + 0.01) / 100, Messages.ieo())
                        End If
                        ' The adjusted value is padded again and centred on 15300, the same x as
                        ' the upper line, but written on the lower line below the row Y.
                        ee = Space(10 - Len(ee)) & ee
                        WriteHeaderBlock()
                        PrintLine(_fileNumber, Messages.obv())
                        If SharedState.DxfCADType = 1 Then                       '基線点から
                            PrintLine(_fileNumber, _baseValue + 15300 - (Len(ee) * euw / 2))
                        Else                                               '指定原点から
                            PrintLine(_fileNumber, _baseValue + 15300 - (Len(ee) * euw * _labelText / 2))
                        End If
                        PrintLine(_fileNumber, Messages.obw())
                        PrintLine(_fileNumber, _baseX - 110)
                        PrintLine(_fileNumber, Messages.obx())
                        PrintLine(_fileNumber, euw)
                        PrintLine(_fileNumber, Messages.obz())
                        PrintLine(_fileNumber, ee)
                        WriteFooterBlock()
                    End If

                    ' Column 9 goes on the upper line at 17300 with the jql prefix and the ihu
                    ' suffix, mirroring column 4 at 15300. Its adjusted value follows on the lower
                    ' line.
                    If Val(SharedState.KabeYoso(jj, 9)) > 0 Then
                        ' Column 9 is joined as stored, without Format, while column 4 in the same
                        ' branch is passed through Format with ieo.
                        ee = Messages.jql() & SharedState.KabeYoso(jj, 9)
                        ee = Space(10 - Len(ee)) & ee
                        WriteHeaderBlock()
                        PrintLine(_fileNumber, Messages.obv())
                        If SharedState.DxfCADType = 1 Then                       '基線点から
                            PrintLine(_fileNumber, _baseValue + 17300 - (Len(ee) * euw / 2))
                        Else                                               '指定原点から
                            PrintLine(_fileNumber, _baseValue + 17300 - (Len(ee) * euw * _labelText / 2))
                        End If
                        PrintLine(_fileNumber, Messages.obw())
                        PrintLine(_fileNumber, _baseX + 160)
                        PrintLine(_fileNumber, Messages.obx())
                        PrintLine(_fileNumber, euw)
                        PrintLine(_fileNumber, Messages.obz())
                        ee = ee & Messages.ihu()
                        PrintLine(_fileNumber, ee)
                        WriteFooterBlock()

                        If InStr(SharedState.KabeYoso(jj, 1), Messages.jth()) > 0 Then '入力種類
                            ' Same rule on whole numbers with bases 480, 560, 680 and 750. Column
                            ' 9 = 600 with 0.5 gives (120 × 0.5) + 480.01 = 540.01, and Fix gives
                            ' 540. The Double result becomes text when it is assigned to ee.
                            ee = Fix((Val(SharedState.KabeYoso(jj, 9)) - 480) * Val(SharedState.KabeYoso(jj, 7)) + 480.01)
                        ElseIf InStr(SharedState.KabeYoso(jj, 1), Messages.jti()) > 0 Then
                            ' With base 560, a column 9 of 700 and a column 7 of 0.5 give (140 ×
                            ' 0.5) + 560.01 = 630.01, which Fix turns into 630.
                            ee = Fix((Val(SharedState.KabeYoso(jj, 9)) - 560) * Val(SharedState.KabeYoso(jj, 7)) + 560.01)
                        ElseIf InStr(SharedState.KabeYoso(jj, 1), Messages.jtj()) > 0 Then
                            ee = Fix((Val(SharedState.KabeYoso(jj, 9)) - 680) * Val(SharedState.KabeYoso(jj, 7)) + 680.01)
                        ElseIf InStr(SharedState.KabeYoso(jj, 1), Messages.jtk()) > 0 Then
                            ee = Fix((Val(SharedState.KabeYoso(jj, 9)) - 750) * Val(SharedState.KabeYoso(jj, 7)) + 750.01)
                        Else
                            ' When no type string matches, column 9 × column 7 is truncated to a
                            ' whole number: 600 × 0.5 gives Fix(300.01) = 300. A column 7 of 0
                            ' gives 0 here, whereas the branches with a base give the base itself.
                            ee = Fix(Val(SharedState.KabeYoso(jj, 9)) * Val(SharedState.KabeYoso(jj, 7)) + 0.01)
                        End If
                        ' Len is taken of the text form of the whole number. A result of 540
                        ' therefore gets seven leading spaces and three digits.
                        ee = Space(10 - Len(ee)) & ee
                        WriteHeaderBlock()
                        PrintLine(_fileNumber, Messages.obv())
                        If SharedState.DxfCADType = 1 Then                       '基線点から
                            PrintLine(_fileNumber, _baseValue + 17300 - (Len(ee) * euw / 2))
                        Else                                               '指定原点から
                            PrintLine(_fileNumber, _baseValue + 17300 - (Len(ee) * euw * _labelText / 2))
                        End If
                        PrintLine(_fileNumber, Messages.obw())
                        PrintLine(_fileNumber, _baseX - 110)
                        PrintLine(_fileNumber, Messages.obx())
                        PrintLine(_fileNumber, euw)
                        PrintLine(_fileNumber, Messages.obz())
                        PrintLine(_fileNumber, ee)
                        WriteFooterBlock()
                    End If
                    ' Restores the height before leaving the branch. The heading at 2250 and all
                    ' later rows read euw, and the TaiShindan = 1 branch never sets it.
                    euw = 250

                Else

                    '一般
                    euw = 250
                    ' In the general branch, column 4 and column 9 sit on the row's own Y with the
                    ' ihu suffix. They are not adjusted by column 7 and not split over two lines.
                    If Val(SharedState.KabeYoso(jj, 4)) > 0 Then '開口
                        ee = Format(SharedState.KabeYoso(jj, 4), Messages.ieo())
                        ee = Space(10 - Len(ee)) & ee
                        WriteHeaderBlock()
                        PrintLine(_fileNumber, Messages.obv())
                        If SharedState.DxfCADType = 1 Then                       '基線点から
                            PrintLine(_fileNumber, _baseValue + 15300 - (Len(ee) * euw / 2))
                        Else                                               '指定原点から
                            PrintLine(_fileNumber, _baseValue + 15300 - (Len(ee) * euw * _labelText / 2))
                        End If
                        PrintLine(_fileNumber, Messages.obw())
                        PrintLine(_fileNumber, _baseX)
                        PrintLine(_fileNumber, Messages.obx())
                        PrintLine(_fileNumber, euw)
                        PrintLine(_fileNumber, Messages.obz())
                        ee = ee & Messages.ihu()
                        PrintLine(_fileNumber, ee)
                        WriteFooterBlock()
                    End If

                    ' Column 9 is written at 17300 whenever TaiShindan is not 1, not only when it
                    ' is 2.
                    If Val(SharedState.KabeYoso(jj, 9)) > 0 Then
                        ee = SharedState.KabeYoso(jj, 9)
                        ee = Space(10 - Len(ee)) & ee
                        WriteHeaderBlock()
                        PrintLine(_fileNumber, Messages.obv())
                        If SharedState.DxfCADType = 1 Then                       '基線点から
                            PrintLine(_fileNumber, _baseValue + 17300 - (Len(ee) * euw / 2))
                        Else                                               '指定原点から
                            PrintLine(_fileNumber, _baseValue + 17300 - (Len(ee) * euw * _labelText / 2))
                        End If
                        PrintLine(_fileNumber, Messages.obw())
                        PrintLine(_fileNumber, _baseX)
                        PrintLine(_fileNumber, Messages.obx())
                        PrintLine(_fileNumber, euw)
                        PrintLine(_fileNumber, Messages.obz())
                        ee = ee & Messages.ihu()
                        PrintLine(_fileNumber, ee)
                        WriteFooterBlock()
                    End If

                End If
            End If

            ' The third text row is 400 below the second. It holds jjw at 2250, column 2 at 3500,
            ' column 5 at 15300 and, for TaiShindan 2, column 10 at 17300.
            _baseX = _baseX - 400        'Y位置

            If Val(SharedState.KabeYoso(jj, 6)) > 0 Then

                ee = Messages.jjw()
                WriteHeaderBlock()
                PrintLine(_fileNumber, Messages.obv())
                If SharedState.DxfCADType = 1 Then                       '基線点から
                    PrintLine(_fileNumber, _baseValue + 2250 - (Len(ee) * euw / 2))
                Else                                               '指定原点から
                    PrintLine(_fileNumber, _baseValue + 2250 - (Len(ee) * euw * _labelText / 2))
                End If
                PrintLine(_fileNumber, Messages.obw())
                PrintLine(_fileNumber, _baseX)
                PrintLine(_fileNumber, Messages.obx())
                PrintLine(_fileNumber, euw)
                PrintLine(_fileNumber, Messages.obz())
                PrintLine(_fileNumber, ee)
                WriteFooterBlock()

                ' Column 2 is written as stored at 3500, like columns 0 and 1 on the rows above,
                ' so all three start at the same x.
                ee = SharedState.KabeYoso(jj, 2)
                WriteHeaderBlock()
                PrintLine(_fileNumber, Messages.obv())
                PrintLine(_fileNumber, _baseValue + 3500)
                PrintLine(_fileNumber, Messages.obw())
                PrintLine(_fileNumber, _baseX)
                PrintLine(_fileNumber, Messages.obx())
                PrintLine(_fileNumber, euw)
                PrintLine(_fileNumber, Messages.obz())
                PrintLine(_fileNumber, ee)
                WriteFooterBlock()

                ' Column 5 goes through Format with ieo and the ten-character padding, and it gets
                ' no suffix.
                If Val(SharedState.KabeYoso(jj, 5)) > 0 Then
                    ee = Format(SharedState.KabeYoso(jj, 5), Messages.ieo())
                    ee = Space(10 - Len(ee)) & ee
                    WriteHeaderBlock()
                    PrintLine(_fileNumber, Messages.obv())
                    If SharedState.DxfCADType = 1 Then                       '基線点から
                        PrintLine(_fileNumber, _baseValue + 15300 - (Len(ee) * euw / 2))
                    Else                                               '指定原点から
                        PrintLine(_fileNumber, _baseValue + 15300 - (Len(ee) * euw * _labelText / 2))
                    End If
                    PrintLine(_fileNumber, Messages.obw())
                    PrintLine(_fileNumber, _baseX)
                    PrintLine(_fileNumber, Messages.obx())
                    PrintLine(_fileNumber, euw)
                    PrintLine(_fileNumber, Messages.obz())
                    PrintLine(_fileNumber, ee)
                    WriteFooterBlock()
                End If

                ' Column 10 fills the 17300 slot of the third row, and only for TaiShindan 2.
                If SharedState.TaiShindan = 2 Then
                    If Val(SharedState.KabeYoso(jj, 10)) > 0 Then
                        ee = SharedState.KabeYoso(jj, 10)
                        ee = Space(10 - Len(ee)) & ee
                        WriteHeaderBlock()
                        PrintLine(_fileNumber, Messages.obv())
                        If SharedState.DxfCADType = 1 Then                       '基線点から
                            PrintLine(_fileNumber, _baseValue + 17300 - (Len(ee) * euw / 2))
                        Else                                               '指定原点から
                            PrintLine(_fileNumber, _baseValue + 17300 - (Len(ee) * euw * _labelText / 2))
                        End If
                        PrintLine(_fileNumber, Messages.obw())
                        PrintLine(_fileNumber, _baseX)
                        PrintLine(_fileNumber, Messages.obx())
                        PrintLine(_fileNumber, euw)
                        PrintLine(_fileNumber, Messages.obz())
                        PrintLine(_fileNumber, ee)
                        WriteFooterBlock()
                    End If
                End If

            End If

            ' Row separator: seven setup lines, then a line from x 1500 to x 18100 at the current
            ' Y, closed by ocj.
            _baseX = _baseX - euz             'Y位置移動

            ' The separator is written directly with PrintLine rather than through
            ' WriteHeaderBlock and WriteFooterBlock. It carries two end points after obv/obw and
            ' och/oci, where a text item carries a height and a text.
            PrintLine(_fileNumber, Messages.ocb())
            PrintLine(_fileNumber, Messages.occ())
            PrintLine(_fileNumber, Messages.hrj())
            PrintLine(_fileNumber, Messages.ocd())
            PrintLine(_fileNumber, Messages.oce())
            PrintLine(_fileNumber, Messages.ocf())
            PrintLine(_fileNumber, Messages.ocg())

            PrintLine(_fileNumber, Messages.obv())
            ' Because the separator starts at 1500, the band from 0 to 1500 is not divided between
            ' wall lines. The bottom edge is the only horizontal line here that starts at x 0.
            PrintLine(_fileNumber, _baseValue + 1500)
            PrintLine(_fileNumber, Messages.obw())
            PrintLine(_fileNumber, _baseX)
            PrintLine(_fileNumber, Messages.och())
            PrintLine(_fileNumber, _baseValue + 18100)
            PrintLine(_fileNumber, Messages.oci())
            PrintLine(_fileNumber, _baseX)
            PrintLine(_fileNumber, Messages.ocj())                        '改行・コマンド終了

            ' The fourth text row is placed euy below the separator. It therefore lies under this
            ' wall line's own separator and above the next wall line's euz step and
            ' WriteTitleBlockB.
            _baseX = _baseX - euy             'Y位置

            If Val(SharedState.KabeYoso(jj, 6)) > 0 Then

                ' joe is set before the KanaKeisanCHK test because both branches write it. Only
                ' its centre x differs: 2250 in one branch, 13250 in the other.
                ee = Messages.joe()

                ' With KanaKeisanCHK at 0, only the label at 2250 is written. Otherwise the label
                ' moves to 13250, and column 16, when above zero, is written at 3500.
                If SharedState.KanaKeisanCHK = 0 Then
                    WriteHeaderBlock()
                    PrintLine(_fileNumber, Messages.obv())
                    If SharedState.DxfCADType = 1 Then                       '基線点から
                        PrintLine(_fileNumber, _baseValue + 2250 - (Len(ee) * euw / 2))
                    Else                                               '指定原点から
                        PrintLine(_fileNumber, _baseValue + 2250 - (Len(ee) * euw * _labelText / 2))
                    End If
                    PrintLine(_fileNumber, Messages.obw())
                    PrintLine(_fileNumber, _baseX)
                    PrintLine(_fileNumber, Messages.obx())
                    PrintLine(_fileNumber, euw)
                    PrintLine(_fileNumber, Messages.obz())
                    PrintLine(_fileNumber, ee)
                    WriteFooterBlock()

                Else

                    WriteHeaderBlock()
                    PrintLine(_fileNumber, Messages.obv())
                    If SharedState.DxfCADType = 1 Then                       '基線点から
                        PrintLine(_fileNumber, _baseValue + 13250 - (Len(ee) * euw / 2))
                    Else                                               '指定原点から
                        PrintLine(_fileNumber, _baseValue + 13250 - (Len(ee) * euw * _labelText / 2))
                    End If
                    PrintLine(_fileNumber, Messages.obw())
                    PrintLine(_fileNumber, _baseX)
                    PrintLine(_fileNumber, Messages.obx())
                    PrintLine(_fileNumber, euw)
                    PrintLine(_fileNumber, Messages.obz())
                    PrintLine(_fileNumber, ee)
                    WriteFooterBlock()

                    ' Column 16 is compared directly, without Val, unlike the other gates in this
                    ' method.
                    If SharedState.KabeYoso(jj, 16) > 0 Then
                        ' The text is the ocm prefix followed by column 16 formatted with ieo. A
                        ' suffix chosen by column 17 may follow, and the whole is written
                        ' uncentred at 3500.
                        ee = Messages.ocm() & Format(SharedState.KabeYoso(jj, 16), Messages.ieo())
                        ' Only codes 1, 3, 4, 6, 7 and 9 add a suffix. Code 0 and any other value
                        ' leave the text as formatted.
                        If SharedState.KabeYoso(jj, 17) = 0 Then
                        ElseIf SharedState.KabeYoso(jj, 17) = 1 Then
                            ee = ee + Messages.ocn()
                        ElseIf SharedState.KabeYoso(jj, 17) = 3 Then
                            ee = ee + Messages.oco()
                        ElseIf SharedState.KabeYoso(jj, 17) = 4 Then
                            ee = ee + Messages.ocp()
                        ElseIf SharedState.KabeYoso(jj, 17) = 6 Then
                            ee = ee + Messages.ocq()
                        ElseIf SharedState.KabeYoso(jj, 17) = 7 Then
                            ee = ee + Messages.ocr()
                        ElseIf SharedState.KabeYoso(jj, 17) = 9 Then
                            ee = ee + Messages.ocs()
                        End If
                        WriteHeaderBlock()
                        PrintLine(_fileNumber, Messages.obv())
                        PrintLine(_fileNumber, _baseValue + 3500)
                        PrintLine(_fileNumber, Messages.obw())
                        PrintLine(_fileNumber, _baseX)
                        PrintLine(_fileNumber, Messages.obx())
                        PrintLine(_fileNumber, euw)
                        PrintLine(_fileNumber, Messages.obz())
                        PrintLine(_fileNumber, ee)
                        WriteFooterBlock()
                    End If

                End If

            End If

            ' Column 6, which gates every text of the wall line, is itself written at 15300 on the
            ' fourth row. Any used line therefore shows it.
            If Val(SharedState.KabeYoso(jj, 6)) > 0 Then

                ee = Format(SharedState.KabeYoso(jj, 6), Messages.ieo())
                ee = Space(10 - Len(ee)) & ee
                WriteHeaderBlock()
                PrintLine(_fileNumber, Messages.obv())
                If SharedState.DxfCADType = 1 Then                       '基線点から
                    PrintLine(_fileNumber, _baseValue + 15300 - (Len(ee) * euw / 2))
                Else                                               '指定原点から
                    PrintLine(_fileNumber, _baseValue + 15300 - (Len(ee) * euw * _labelText / 2))
                End If
                PrintLine(_fileNumber, Messages.obw())
                PrintLine(_fileNumber, _baseX)
                PrintLine(_fileNumber, Messages.obx())
                PrintLine(_fileNumber, euw)
                PrintLine(_fileNumber, Messages.obz())
                PrintLine(_fileNumber, ee)
                WriteFooterBlock()

                ' Column 11 fills the 17300 slot of the fourth row, and only for TaiShindan 2.
                If SharedState.TaiShindan = 2 Then
                    If Val(SharedState.KabeYoso(jj, 11)) > 0 Then
                        ee = SharedState.KabeYoso(jj, 11)
                        ee = Space(10 - Len(ee)) & ee
                        WriteHeaderBlock()
                        PrintLine(_fileNumber, Messages.obv())
                        If SharedState.DxfCADType = 1 Then                       '基線点から
                            PrintLine(_fileNumber, _baseValue + 17300 - (Len(ee) * euw / 2))
                        Else                                               '指定原点から
                            PrintLine(_fileNumber, _baseValue + 17300 - (Len(ee) * euw * _labelText / 2))
                        End If
                        PrintLine(_fileNumber, Messages.obw())
                        PrintLine(_fileNumber, _baseX)
                        PrintLine(_fileNumber, Messages.obx())
                        PrintLine(_fileNumber, euw)
                        PrintLine(_fileNumber, Messages.obz())
                        PrintLine(_fileNumber, ee)
                        WriteFooterBlock()
                    End If
                End If

            End If

        Next jj

        ' One more euz step after the twentieth wall line leaves space below its fourth text row
        ' before the bottom edge.
        _baseX = _baseX - euz
        ' The bottom edge spans the full width from x 0 to 18100. It uses ock in place of the ocg
        ' used by the row separators.
        PrintLine(_fileNumber, Messages.ocb())
        PrintLine(_fileNumber, Messages.occ())
        PrintLine(_fileNumber, Messages.hrj())
        PrintLine(_fileNumber, Messages.ocd())
        PrintLine(_fileNumber, Messages.oce())
        PrintLine(_fileNumber, Messages.ocf())
        PrintLine(_fileNumber, Messages.ock())

        PrintLine(_fileNumber, Messages.obv())
        ' The bottom edge starts at x 0, not at 1500 like the separators, so it closes the label
        ' column at the bottom.
        PrintLine(_fileNumber, _baseValue)
        PrintLine(_fileNumber, Messages.obw())
        PrintLine(_fileNumber, _baseX)
        PrintLine(_fileNumber, Messages.och())
        PrintLine(_fileNumber, _baseValue + 18100)
        PrintLine(_fileNumber, Messages.oci())
        PrintLine(_fileNumber, _baseX)
        PrintLine(_fileNumber, Messages.ocj())

        ' Each vertical line gets its own seven setup lines before its end points, in the same
        ' order as the separators. Only the seventh line, ock or ocg, differs.
        PrintLine(_fileNumber, Messages.ocb())
        PrintLine(_fileNumber, Messages.occ())
        PrintLine(_fileNumber, Messages.hrj())
        PrintLine(_fileNumber, Messages.ocd())
        PrintLine(_fileNumber, Messages.oce())
        PrintLine(_fileNumber, Messages.ocf())
        PrintLine(_fileNumber, Messages.ock())

        ' Vertical lines run from _rateValue down to the final Y at x 0, 1500, 3000, 14000, 16000
        ' and 18100. The two outer ones use ock like the bottom edge, and the inner ones use ocg
        ' like the row separators.
        PrintLine(_fileNumber, Messages.obv())
        PrintLine(_fileNumber, _baseValue)
        PrintLine(_fileNumber, Messages.obw())
        ' _rateValue is the top of every vertical line, so the verticals also span the heading
        ' rows and the WriteTitleBlockA area.
        PrintLine(_fileNumber, _rateValue)
        PrintLine(_fileNumber, Messages.och())
        PrintLine(_fileNumber, _baseValue)
        PrintLine(_fileNumber, Messages.oci())
        ' _baseX now holds the bottom edge's Y, so each vertical ends exactly where the bottom
        ' edge is drawn.
        PrintLine(_fileNumber, _baseX)
        PrintLine(_fileNumber, Messages.ocj())

        PrintLine(_fileNumber, Messages.ocb())
        PrintLine(_fileNumber, Messages.occ())
        PrintLine(_fileNumber, Messages.hrj())
        PrintLine(_fileNumber, Messages.ocd())
        PrintLine(_fileNumber, Messages.oce())
        PrintLine(_fileNumber, Messages.ocf())
        PrintLine(_fileNumber, Messages.ocg())

        PrintLine(_fileNumber, Messages.obv())
        ' x 1500 is the right side of the row-label column, whose labels are centred on 750, and
        ' the point where every separator begins.
        PrintLine(_fileNumber, _baseValue + 1500)
        PrintLine(_fileNumber, Messages.obw())
        PrintLine(_fileNumber, _rateValue)
        PrintLine(_fileNumber, Messages.och())
        PrintLine(_fileNumber, _baseValue + 1500)
        PrintLine(_fileNumber, Messages.oci())
        PrintLine(_fileNumber, _baseX)
        PrintLine(_fileNumber, Messages.ocj())

        PrintLine(_fileNumber, Messages.ocb())
        PrintLine(_fileNumber, Messages.occ())
        PrintLine(_fileNumber, Messages.hrj())
        PrintLine(_fileNumber, Messages.ocd())
        PrintLine(_fileNumber, Messages.oce())
        PrintLine(_fileNumber, Messages.ocf())
        PrintLine(_fileNumber, Messages.ocg())

        PrintLine(_fileNumber, Messages.obv())
        ' x 3000 closes the column from 1500 to 3000, which is centred on 2250. The column 0, 1
        ' and 2 text starts 500 to its right, at 3500.
        PrintLine(_fileNumber, _baseValue + 3000)
        PrintLine(_fileNumber, Messages.obw())
        PrintLine(_fileNumber, _rateValue)
        PrintLine(_fileNumber, Messages.och())
        PrintLine(_fileNumber, _baseValue + 3000)
        PrintLine(_fileNumber, Messages.oci())
        PrintLine(_fileNumber, _baseX)
        PrintLine(_fileNumber, Messages.ocj())

        PrintLine(_fileNumber, Messages.ocb())
        PrintLine(_fileNumber, Messages.occ())
        PrintLine(_fileNumber, Messages.hrj())
        PrintLine(_fileNumber, Messages.ocd())
        PrintLine(_fileNumber, Messages.oce())
        PrintLine(_fileNumber, Messages.ocf())
        PrintLine(_fileNumber, Messages.ocg())

        PrintLine(_fileNumber, Messages.obv())
        ' x 14000 is the left side of the column from 14000 to 16000. Its headings centre on 15000
        ' and its values on 15300.
        PrintLine(_fileNumber, _baseValue + 14000)
        PrintLine(_fileNumber, Messages.obw())
        PrintLine(_fileNumber, _rateValue)
        PrintLine(_fileNumber, Messages.och())
        PrintLine(_fileNumber, _baseValue + 14000)
        PrintLine(_fileNumber, Messages.oci())
        PrintLine(_fileNumber, _baseX)
        PrintLine(_fileNumber, Messages.ocj())

        PrintLine(_fileNumber, Messages.ocb())
        PrintLine(_fileNumber, Messages.occ())
        PrintLine(_fileNumber, Messages.hrj())
        PrintLine(_fileNumber, Messages.ocd())
        PrintLine(_fileNumber, Messages.oce())
        PrintLine(_fileNumber, Messages.ocf())
        PrintLine(_fileNumber, Messages.ocg())

        PrintLine(_fileNumber, Messages.obv())
        ' x 16000 begins the last column, from 16000 to 18100, with headings at 17000 and values
        ' at 17300. This line is drawn for every TaiShindan value.
        PrintLine(_fileNumber, _baseValue + 16000)
        PrintLine(_fileNumber, Messages.obw())
        PrintLine(_fileNumber, _rateValue)
        PrintLine(_fileNumber, Messages.och())
        PrintLine(_fileNumber, _baseValue + 16000)
        PrintLine(_fileNumber, Messages.oci())
        PrintLine(_fileNumber, _baseX)
        PrintLine(_fileNumber, Messages.ocj())

        PrintLine(_fileNumber, Messages.ocb())
        PrintLine(_fileNumber, Messages.occ())
        PrintLine(_fileNumber, Messages.hrj())
        PrintLine(_fileNumber, Messages.ocd())
        PrintLine(_fileNumber, Messages.oce())
        PrintLine(_fileNumber, Messages.ocf())
        PrintLine(_fileNumber, Messages.ock())

        PrintLine(_fileNumber, Messages.obv())
        ' x 18100 is the right edge and matches the end x of the separators and the bottom edge.
        PrintLine(_fileNumber, _baseValue + 18100)
        PrintLine(_fileNumber, Messages.obw())
        PrintLine(_fileNumber, _rateValue)
        PrintLine(_fileNumber, Messages.och())
        PrintLine(_fileNumber, _baseValue + 18100)
        PrintLine(_fileNumber, Messages.oci())
        PrintLine(_fileNumber, _baseX)
        PrintLine(_fileNumber, Messages.ocj())

    End Sub

End Class
End Namespace
