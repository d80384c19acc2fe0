Option Explicit On
Imports StructuralCalc

Namespace TaiChk6
    Partial Public Class maincad
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Labels the segment in row _rowIndex of CadData on _graphics. It marks both ends, skips
        ''' hidden walls, builds up to two label strings from the display mode and menu choice, then
        ''' places them according to column 12.
        ''' </summary>
        Private Sub DrawWallLabels()
            ' Tx and Ty hold the top-left point passed to DrawString in the flipped coordinate
            ' system. Every layout branch below reuses them, so each branch sets both before it
            ' draws.
            Dim Tx, Ty As Single
            ' Only indices 1 to 4 are filled: start x, start y, end x and end y, taken from
            ' CadData columns 1 to 4. Index 0 is never written.
            Dim t(4) As Integer
            ' Textframe holds the MeasureString size used to centre or align the text against the
            ' wall. Every draw measures it again because STR0 and STR1 differ in length.
            Dim Textframe As SizeF
            ' FNT is created once per call, shared by both labels and disposed in the Finally
            ' block.
            Dim FNT As System.Drawing.Font
            ' Text size in drawing units. Above a scale of 0.04 it shrinks in inverse proportion,
            ' so a scale of 0.08 gives Fix(220 × 0.04 / 0.08) = 110. At 0.04 or below it stays
            ' 220.
            Dim fntSize As Integer = 220 '文字の大きさ
            If SharedState.scaleFactor > 0.04 Then
                ' Fix truncates rather than rounds. At a scale of 0.07, 220 × 0.04 / 0.07 = 125.7,
                ' which becomes 125.
                fntSize = Fix(fntSize * 0.04 / SharedState.scaleFactor)
            End If
            ' The family name comes from Messages.hqg(). The font is built before the Try, so the
            ' Finally block can dispose it on every exit path, including each early Exit Sub
            ' below.
            FNT = New System.Drawing.Font(Messages.hqg(), fntSize, Drawing.FontStyle.Regular)

            ' Format1 is a default StringFormat passed only to MeasureString with a 3000-unit
            ' width limit. The DrawString calls below do not receive it.
            Dim Format1 As New System.Drawing.StringFormat

            ' L1 is reused for unrelated values: the diagonal length in display mode 7, the
            ' reduced strength value in the calculation branch, and the slope and then the angle
            ' in the diagonal layout.
            Dim L1 As Double
            Dim linePen As System.Drawing.Pen
            Dim textBrush As System.Drawing.SolidBrush
            ' STR0 is the main label. STR1 is filled only by display mode 8 for non-openings. Both
            ' start empty, and several layout branches test for an empty string before they
            ' measure and draw.
            Dim STR0 As String = ""
            Dim STR1 As String = ""

            linePen = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(51, 0, 204)))
            ' The brush is recoloured in place by the mode checks below rather than replaced. The
            ' end markers and the label text therefore share this one object, which is disposed at
            ' the end.
            textBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(245, 255, 255)))
            ' Everything after the GDI objects exist sits inside this Try, so every Exit Sub still
            ' passes through the Finally block.
            Try
            ' The default text colour is near-white. Modes 1, 3 and 4 draw black and mode 0 draws
            ' grey; any other value keeps the near-white default.
            If SharedState.WorkSentakuSyile = 1 Or SharedState.WorkSentakuSyile = 3 Or SharedState.WorkSentakuSyile = 4 Then
                textBrush.Color = Color.Black
            ElseIf SharedState.WorkSentakuSyile = 0 Then
                ' Grey 100 for work mode 0. That mode never reaches the label code, so it affects
                ' only the end markers drawn next.
                textBrush.Color = System.Drawing.ColorTranslator.FromOle(RGB(100, 100, 100))
            End If

            '建具ボックス
            If SharedState.TaiShindanKOHO < 3 Then
                Dim I As Integer
                For I = 1 To 4
                    ' Int floors toward negative infinity, so negative coordinates round down, not
                    ' toward zero.
                    t(I) = Int(Val(SharedState.CadData(_rowIndex, I)))
                Next
                ' Each marker is a 160 by 160 square centred on an end point, 80 units each way,
                ' filled with the colour chosen above. Markers are drawn before every exit test
                ' below, so walls that end up unlabelled still show them. They are drawn only when
                ' TaiShindanKOHO is below 3.
                _graphics.FillRectangle(textBrush, t(1) - 80, t(2) - 80, 160, 160)
                ' Same square at the end point (column 3, column 4).
                _graphics.FillRectangle(textBrush, t(3) - 80, t(4) - 80, 160, 160)
            End If

            ' With KanaHyojiCHK = 2 the method stops here, so only the end markers appear.
            If SharedState.KanaHyojiCHK = 2 Then
                '文字表示無し（位置を手動指定）の設定の為表示しない
                Exit Sub
            End If

            ' A column 14 value of 0 means no label; the end markers above are already drawn.
            If Val(SharedState.CadData(_rowIndex, 14)) = 0 Then
                Exit Sub
            End If

            ' Truncated segment length, kept in shared state rather than a local. For example,
            ' (0,0)-(600,800) gives 1000.
            SharedState.SumSyahen = Fix(System.Math.Sqrt((Val(SharedState.CadData(_rowIndex, 3)) - Val(SharedState.CadData(_rowIndex, 1))) ^ 2 + (Val(SharedState.CadData(_rowIndex, 4)) - Val(SharedState.CadData(_rowIndex, 2))) ^ 2))
            ' With Miman900Chk off, walls shorter than 899 are hidden; with it on, the limit drops
            ' to 599. A short wall is still labelled only when DFRenkabe is set and RenkabeChk
            ' reports Renkabe true.
            If SharedState.Miman900Chk = False Then
                ' The comparison is strict, so a length of exactly 899 is labelled. A wall of
                ' 898.9 truncates to 898 and is hidden unless the connected-wall test passes.
                If SharedState.SumSyahen < 899 Then
                    ' Without DFRenkabe there is no second chance: every short wall is hidden.
                    If SharedState.DFRenkabe = False Then
                        Exit Sub
                    End If
                    ' RenkabeDATAChk is filled from this row immediately before RenkabeChk. Keep
                    ' this order so the check never sees a previous row's values. Slot 5 takes
                    ' column 8 and slot 6 takes column 12.
                    SharedState.RenkabeDATAChk(0) = Val(SharedState.CadData(_rowIndex, 0))
                    SharedState.RenkabeDATAChk(1) = Val(SharedState.CadData(_rowIndex, 1))
                    SharedState.RenkabeDATAChk(2) = Val(SharedState.CadData(_rowIndex, 2))
                    SharedState.RenkabeDATAChk(3) = Val(SharedState.CadData(_rowIndex, 3))
                    SharedState.RenkabeDATAChk(4) = Val(SharedState.CadData(_rowIndex, 4))
                    SharedState.RenkabeDATAChk(5) = Val(SharedState.CadData(_rowIndex, 8))
                    SharedState.RenkabeDATAChk(6) = Val(SharedState.CadData(_rowIndex, 12)) '点表示フラグ
                    ' Renkabe is tested immediately after this call. A False value hides the label
                    ' for this row.
                    SharedState.RenkabeChk()
                    If SharedState.Renkabe = False Then
                        Exit Sub
                    End If
                End If
            Else
                ' Same structure as the branch above with the lower limit. For example, a length
                ' of 598 is hidden here unless the connected-wall test passes, while 599 is
                ' labelled.
                If SharedState.SumSyahen < 599 Then
                    If SharedState.DFRenkabe = False Then
                        Exit Sub
                    End If
                    ' This seven-slot load repeats the one in the other branch. Any change to
                    ' which columns go into which slot has to be made in both.
                    SharedState.RenkabeDATAChk(0) = Val(SharedState.CadData(_rowIndex, 0))
                    SharedState.RenkabeDATAChk(1) = Val(SharedState.CadData(_rowIndex, 1))
                    SharedState.RenkabeDATAChk(2) = Val(SharedState.CadData(_rowIndex, 2))
                    SharedState.RenkabeDATAChk(3) = Val(SharedState.CadData(_rowIndex, 3))
                    SharedState.RenkabeDATAChk(4) = Val(SharedState.CadData(_rowIndex, 4))
                    SharedState.RenkabeDATAChk(5) = Val(SharedState.CadData(_rowIndex, 8))
                    SharedState.RenkabeDATAChk(6) = Val(SharedState.CadData(_rowIndex, 12))  '点表示フラグ 削除対象区分
                    SharedState.RenkabeChk()
                    If SharedState.Renkabe = False Then
                        Exit Sub
                    End If
                End If
            End If

            '開口壁チェックしない分
            If Val(SharedState.CadData(_rowIndex, 20)) > 0 Then
                ' Rows with a positive column 20 are treated as openings. Slots 0 to 6 are loaded
                ' exactly as in the short-wall test, and slot 7 adds the column 20 value.
                SharedState.RenkabeDATAChk(0) = Val(SharedState.CadData(_rowIndex, 0))
                SharedState.RenkabeDATAChk(1) = Val(SharedState.CadData(_rowIndex, 1))
                SharedState.RenkabeDATAChk(2) = Val(SharedState.CadData(_rowIndex, 2))
                SharedState.RenkabeDATAChk(3) = Val(SharedState.CadData(_rowIndex, 3))
                SharedState.RenkabeDATAChk(4) = Val(SharedState.CadData(_rowIndex, 4))
                SharedState.RenkabeDATAChk(5) = Val(SharedState.CadData(_rowIndex, 8))
                SharedState.RenkabeDATAChk(6) = Val(SharedState.CadData(_rowIndex, 12))  '点表示フラグ 削除対象区分
                SharedState.RenkabeDATAChk(7) = Val(SharedState.CadData(_rowIndex, 20))
                ' With 耐力低減計算 = 1, RunLineChecks always decides. With 2, column 64 picks the
                ' check. Any other value skips this filter, so the opening is always labelled.
                If SharedState.耐力低減計算 = 1 Then
                    ' KaikokabeKeisanChk is read right after this call. A False value hides the
                    ' label.
                    Call RunLineChecks()
                    If SharedState.KaikokabeKeisanChk = False Then
                        Exit Sub
                    End If
                ElseIf SharedState.耐力低減計算 = 2 Then
                    ' Column 64 = 1 routes to RunKaikokabeCheck and its separate flag
                    ' KaikokabeKeisanChk2. Any other value falls back to RunLineChecks, the same
                    ' as mode 1.
                    If Val(SharedState.CadData(_rowIndex, 64)) = 1 Then
                        Call RunKaikokabeCheck()
                        If SharedState.KaikokabeKeisanChk2 = False Then
                            Exit Sub
                        End If
                    Else
                        Call RunLineChecks()
                        If SharedState.KaikokabeKeisanChk = False Then
                            Exit Sub
                        End If
                    End If
                End If
            End If


            '添字表示

            If SharedState.WorkSentakuSyile = 1 Or SharedState.WorkSentakuSyile = 3 Or SharedState.WorkSentakuSyile = 4 Then
                ' Label text is produced only for work modes 1, 3 and 4. In any other mode nothing
                ' more is drawn after the end markers and the filters. Column 20 = 0 marks a
                ' non-opening wall here.
                If Val(SharedState.CadData(_rowIndex, 20)) = 0 Then
                    ' A non-opening wall on floor 1 in display mode 0 is red when column 23 is set
                    ' and differs from KisoBunRui. A column 23 of 0 counts as a match. Openings
                    ' and other display modes are grey.
                    If SharedState.WallUsageDisplay = 0 Then
                        ' Only floor 1 can turn red. Non-opening walls on other floors in display
                        ' mode 0 are black.
                        If SharedState.Kaisu = 1 Then
                            '1階の時
                            If (SharedState.WallUsageDisplay = 0 Or SharedState.WallUsageDisplay = 3) Then
                                '文字表示が「記号」か「定型化係数」の時、「構造」の項目に何も無いか対象区分と一致
                                If Val(Val(SharedState.CadData(_rowIndex, 23))) = 0 Or Val(SharedState.CadData(_rowIndex, 23)) = SharedState.KisoBunRui Then
                                    textBrush.Color = Color.Black
                                Else
                                    textBrush.Color = Color.Red
                                End If
                            Else
                                textBrush.Color = Color.Black
                            End If
                        Else
                            textBrush.Color = Color.Black
                        End If
                    Else
                        ' Non-opening walls in any display mode other than 0 are drawn in grey
                        ' 128.
                        textBrush.Color = System.Drawing.ColorTranslator.FromOle(RGB(128, 128, 128))
                    End If

                Else
                    ' Any non-zero column 20, negative values included, gives grey 128 at this
                    ' point.
                    textBrush.Color = System.Drawing.ColorTranslator.FromOle(RGB(128, 128, 128))
                End If

                ' When none of the three wall-spec menu items is checked, the label comes from
                ' whichever of the other menu items is checked. If none is checked, the label
                ' stays empty.
                If 壁仕様接合ToolStripMenuItem.Checked = True Or 壁仕様ToolStripMenuItem.Checked = True Or 壁仕様精密窓掃出ToolStripMenuItem.Checked Then
                    '壁仕様接合 の場合
                    If SharedState.TaiShindan = 1 And Val(SharedState.CadData(_rowIndex, 20)) >= 1 Then

                        ' Indoor/outdoor text comes from column 21 (1 or 2). Under TaiShindan 1
                        ' the sum of columns 62 and 63 is appended only when TairyokuKeisan = 22;
                        ' under TaiShindan 2 it is appended whenever the sum is positive.
                        If Val(SharedState.CadData(_rowIndex, 21)) = 1 Then STR0 = Messages.ixd
                        ' If column 21 is neither 1 nor 2, STR0 stays empty and only the formatted
                        ' sum can appear.
                        If Val(SharedState.CadData(_rowIndex, 21)) = 2 Then STR0 = Messages.ixe
                        ' For example, columns 62 = 1 and 63 = 2 append 3, formatted with the
                        ' Messages.ieo pattern. A sum of 0 or less appends nothing.
                        If SharedState.TairyokuKeisan = 22 And Val(SharedState.CadData(_rowIndex, 62)) + Val(SharedState.CadData(_rowIndex, 63)) > 0 Then
                            STR0 = STR0 &
                                   Format(Val(SharedState.CadData(_rowIndex, 62)) + Val(SharedState.CadData(_rowIndex, 63)), Messages.ieo)
                        End If

                    ElseIf SharedState.TaiShindan = 2 And Val(SharedState.CadData(_rowIndex, 20)) >= 1 Then
                        ' TaiShindan 2 openings get the same indoor or outdoor text as TaiShindan
                        ' 1, but without the TairyokuKeisan test.
                        If Val(SharedState.CadData(_rowIndex, 21)) = 1 Then STR0 = Messages.ixd
                        If Val(SharedState.CadData(_rowIndex, 21)) = 2 Then STR0 = Messages.ixe
                        ' Here the sum is appended whenever it is positive, whatever the
                        ' TairyokuKeisan value.
                        If Val(SharedState.CadData(_rowIndex, 62)) + Val(SharedState.CadData(_rowIndex, 63)) > 0 Then
                            STR0 = STR0 &
                                   Format(Val(SharedState.CadData(_rowIndex, 62)) + Val(SharedState.CadData(_rowIndex, 63)), Messages.ieo)
                        End If
                    Else
                        ' Column 9 codes 1 to 40 each select one text. Any other code leaves STR0
                        ' empty.
                        If Val(SharedState.CadData(_rowIndex, 9)) = 1 Then STR0 = Messages.iqy
                        ' These are independent If statements rather than ElseIf, so all forty
                        ' comparisons run for every row. Each one tests equality with a different
                        ' code, so at most one of them assigns.
                        If Val(SharedState.CadData(_rowIndex, 9)) = 2 Then STR0 = Messages.iqz
                        If Val(SharedState.CadData(_rowIndex, 9)) = 3 Then STR0 = Messages.ira
                        If Val(SharedState.CadData(_rowIndex, 9)) = 4 Then STR0 = Messages.irb
                        If Val(SharedState.CadData(_rowIndex, 9)) = 5 Then STR0 = Messages.irc
                        If Val(SharedState.CadData(_rowIndex, 9)) = 6 Then STR0 = Messages.ird
                        If Val(SharedState.CadData(_rowIndex, 9)) = 7 Then STR0 = Messages.ire
                        If Val(SharedState.CadData(_rowIndex, 9)) = 8 Then STR0 = Messages.irf
                        If Val(SharedState.CadData(_rowIndex, 9)) = 9 Then STR0 = Messages.irg
                        If Val(SharedState.CadData(_rowIndex, 9)) = 10 Then STR0 = Messages.irh
                        If Val(SharedState.CadData(_rowIndex, 9)) = 11 Then STR0 = Messages.iri
                        If Val(SharedState.CadData(_rowIndex, 9)) = 12 Then STR0 = Messages.irj
                        If Val(SharedState.CadData(_rowIndex, 9)) = 13 Then STR0 = Messages.irk
                        If Val(SharedState.CadData(_rowIndex, 9)) = 14 Then STR0 = Messages.qib

                        ' Codes 15 to 18 follow the same one-code-one-text rule as the codes
                        ' above.
                        If Val(SharedState.CadData(_rowIndex, 9)) = 15 Then STR0 = Messages.irl
                        If Val(SharedState.CadData(_rowIndex, 9)) = 16 Then STR0 = Messages.irm
                        If Val(SharedState.CadData(_rowIndex, 9)) = 17 Then STR0 = Messages.irn
                        If Val(SharedState.CadData(_rowIndex, 9)) = 18 Then STR0 = Messages.iro

                        ' Codes 19 to 40 continue the same mapping. A code of 0, a negative code
                        ' or a code above 40 leaves STR0 as it was.
                        If Val(SharedState.CadData(_rowIndex, 9)) = 19 Then STR0 = Messages.iup
                        If Val(SharedState.CadData(_rowIndex, 9)) = 20 Then STR0 = Messages.iuq
                        If Val(SharedState.CadData(_rowIndex, 9)) = 21 Then STR0 = Messages.iur
                        If Val(SharedState.CadData(_rowIndex, 9)) = 22 Then STR0 = Messages.ius
                        If Val(SharedState.CadData(_rowIndex, 9)) = 23 Then STR0 = Messages.iut
                        If Val(SharedState.CadData(_rowIndex, 9)) = 24 Then STR0 = Messages.iuu
                        If Val(SharedState.CadData(_rowIndex, 9)) = 25 Then STR0 = Messages.iuv
                        If Val(SharedState.CadData(_rowIndex, 9)) = 26 Then STR0 = Messages.iuw
                        If Val(SharedState.CadData(_rowIndex, 9)) = 27 Then STR0 = Messages.iux
                        If Val(SharedState.CadData(_rowIndex, 9)) = 28 Then STR0 = Messages.iuy
                        If Val(SharedState.CadData(_rowIndex, 9)) = 29 Then STR0 = Messages.iuz
                        If Val(SharedState.CadData(_rowIndex, 9)) = 30 Then STR0 = Messages.iva
                        If Val(SharedState.CadData(_rowIndex, 9)) = 31 Then STR0 = Messages.ivb
                        If Val(SharedState.CadData(_rowIndex, 9)) = 32 Then STR0 = Messages.ivc
                        If Val(SharedState.CadData(_rowIndex, 9)) = 33 Then STR0 = Messages.ivd
                        If Val(SharedState.CadData(_rowIndex, 9)) = 34 Then STR0 = Messages.ive
                        If Val(SharedState.CadData(_rowIndex, 9)) = 35 Then STR0 = Messages.ivf
                        If Val(SharedState.CadData(_rowIndex, 9)) = 36 Then STR0 = Messages.ivg
                        If Val(SharedState.CadData(_rowIndex, 9)) = 37 Then STR0 = Messages.ivh
                        If Val(SharedState.CadData(_rowIndex, 9)) = 38 Then STR0 = Messages.ivi
                        If Val(SharedState.CadData(_rowIndex, 9)) = 39 Then STR0 = Messages.ivj
                        If Val(SharedState.CadData(_rowIndex, 9)) = 40 Then STR0 = Messages.ivk
                    End If

                    ' For TaiShindan 2 openings, everything below is skipped, so the label built
                    ' just above is kept as is. For all other rows, the display mode below may
                    ' replace or extend STR0.
                    If Not (SharedState.TaiShindan = 2 And Val(SharedState.CadData(_rowIndex, 20)) >= 1) Then
                        ' A column 16 code outside 1, 2, 3, 4 and 21 keeps the column 9 text from
                        ' above, and the column 25 suffix is then appended to it.
                        If SharedState.WallUsageDisplay = 1 Then
                            ' In display mode 1, column 16 codes 1, 2, 3, 4 and 21 replace the
                            ' column 9 text outright. The order of these tests does not matter,
                            ' because each one compares a single value for equality.
                            If Val(SharedState.CadData(_rowIndex, 16)) = 1 Then STR0 = Messages.isz
                            If Val(SharedState.CadData(_rowIndex, 16)) = 21 Then STR0 = Messages.ixi
                            If Val(SharedState.CadData(_rowIndex, 16)) = 2 Then STR0 = Messages.irz
                            If Val(SharedState.CadData(_rowIndex, 16)) = 3 Then STR0 = Messages.isa
                            If Val(SharedState.CadData(_rowIndex, 16)) = 4 Then STR0 = Messages.isb

                            ' The suffix is appended to whatever STR0 holds at this point, even an
                            ' empty string.
                            If Val(SharedState.CadData(_rowIndex, 25)) = 1 Then STR0 = STR0 & Messages.ixj
                        ElseIf SharedState.WallUsageDisplay = 2 Then
                            ' The Kaidate overrides below run after the column 26 suffix, so when
                            ' they apply they also drop that suffix.
                            If Val(SharedState.CadData(_rowIndex, 23)) = 1 Then STR0 = Messages.isz
                            ' Column 23 codes 1 to 3 replace the column 9 text. Other codes keep
                            ' it.
                            If Val(SharedState.CadData(_rowIndex, 23)) = 2 Then STR0 = Messages.irz
                            If Val(SharedState.CadData(_rowIndex, 23)) = 3 Then STR0 = Messages.isa
                            ' The column 26 suffix goes onto the column 23 text or onto the kept
                            ' column 9 text.
                            If Val(SharedState.CadData(_rowIndex, 26)) = 1 Then STR0 = STR0 & Messages.ixj

                            ' Kaidate 2 tests column 8 = 3 and Kaidate 1 tests column 8 = 2. Both
                            ' set the same Messages.isz text that column 23 = 1 gives. Other
                            ' Kaidate values leave STR0 unchanged.
                            If SharedState.Kaidate = 2 Then
                                '片側の場合の表示
                                If Val(SharedState.CadData(_rowIndex, 8)) = 3 Then STR0 = Messages.isz
                            ElseIf SharedState.Kaidate = 1 Then
                                'pc側の場合の表示
                                If Val(SharedState.CadData(_rowIndex, 8)) = 2 Then STR0 = Messages.isz
                            End If

                        ElseIf SharedState.WallUsageDisplay = 3 Then
                            '階数表示
                            If Val(SharedState.CadData(_rowIndex, 9)) > SharedState.FloorDisplayNo + 20 And Val(SharedState.CadData(_rowIndex, 25)) = 1 Then
                                ' The threshold is FloorDisplayNo + 20. With FloorDisplayNo = 2,
                                ' column 9 codes above 22 qualify. Both conditions true appends
                                ' ixf, only the code appends ixg, only column 25 = 1 appends ixh,
                                ' and neither leaves STR0 unchanged.
                                STR0 = STR0 & Messages.ixf
                            ElseIf Val(SharedState.CadData(_rowIndex, 9)) > SharedState.FloorDisplayNo + 20 Then
                                STR0 = STR0 & Messages.ixg
                            ElseIf Val(SharedState.CadData(_rowIndex, 25)) = 1 Then
                                STR0 = STR0 & Messages.ixh
                            End If
                        ElseIf SharedState.WallUsageDisplay = 4 Then
                            '通り芯
                            If Val(SharedState.CadData(_rowIndex, 50)) = 6 Then
                                ' Display mode 4 discards the column 9 text and picks from column
                                ' 50: 6 gives iqz, 7 gives ira and anything else gives iqy. These
                                ' are the same three texts as column 9 codes 2, 3 and 1.
                                STR0 = Messages.iqz
                            ElseIf Val(SharedState.CadData(_rowIndex, 50)) = 7 Then
                                STR0 = Messages.ira
                            Else
                                STR0 = Messages.iqy
                            End If
                        ElseIf SharedState.WallUsageDisplay = 6 Then
                            '枠無し '引出線を消す

                        ElseIf SharedState.WallUsageDisplay = 7 Then
                            '詳細表示（木造壁）
                            If InStr(SharedState.KabeYoso(SharedState.CadData(_rowIndex, 9) - 1, 1), Messages.jnp, vbBinaryCompare) > 0 Then
                                ' The KabeYoso row is the column 9 code minus 1, so code 1 reads
                                ' row 0, and only its column 1 text is searched. vbBinaryCompare
                                ' makes each InStr test case-sensitive. The spec text must contain
                                ' Messages.jnp and at least one of ivl, ivm and ivn, or the label
                                ' is cleared.
                                If InStr(SharedState.KabeYoso(SharedState.CadData(_rowIndex, 9) - 1, 1), Messages.ivl, vbBinaryCompare) > 0 Or InStr(SharedState.KabeYoso(SharedState.CadData(_rowIndex, 9) - 1, 1), Messages.ivm, vbBinaryCompare) > 0 Or InStr(SharedState.KabeYoso(SharedState.CadData(_rowIndex, 9) - 1, 1), Messages.ivn, vbBinaryCompare) > 0 Then
                                    ' Equal x values mean a vertical wall, so the length is the y
                                    ' difference alone.
                                    If Val(SharedState.CadData(_rowIndex, 1)) = Val(SharedState.CadData(_rowIndex, 3)) Then
                                        ' Shows column 39 × 1000 divided by the wall length,
                                        ' truncated to one decimal and only when above 3.5. For
                                        ' example, 2.8 × 1000 / 700 = 4.0 is shown; 2.8 × 1000 /
                                        ' 1000 = 2.8 gives an empty label.
                                        If Val(SharedState.CadData(_rowIndex, 39)) * 1000 / Math.Abs(Val(SharedState.CadData(_rowIndex, 2)) - Val(SharedState.CadData(_rowIndex, 4))) > 3.5 Then
                                            ' The Double is assigned to the String through VB's
                                            ' implicit conversion, not a format pattern. The
                                            ' existing example 4.0 therefore appears as 4.
                                            STR0 = Fix(Val(SharedState.CadData(_rowIndex, 39)) * 1000 / Math.Abs(Val(SharedState.CadData(_rowIndex, 2)) - Val(SharedState.CadData(_rowIndex, 4))) * 10) / 10
                                        Else
                                            STR0 = ""
                                        End If
                                    ElseIf Val(SharedState.CadData(_rowIndex, 2)) = Val(SharedState.CadData(_rowIndex, 4)) Then
                                        ' Equal y values mean a horizontal wall, so the length is
                                        ' the x difference.
                                        If Val(SharedState.CadData(_rowIndex, 39)) * 1000 / Math.Abs(Val(SharedState.CadData(_rowIndex, 1)) - Val(SharedState.CadData(_rowIndex, 3))) > 3.5 Then
                                            STR0 = Fix(Val(SharedState.CadData(_rowIndex, 39)) * 1000 / Math.Abs(Val(SharedState.CadData(_rowIndex, 1)) - Val(SharedState.CadData(_rowIndex, 3))) * 10) / 10
                                        Else
                                            STR0 = ""
                                        End If
                                    Else
                                        ' For a diagonal wall the length is the Euclidean distance
                                        ' truncated to a whole unit.
                                        L1 = Fix(Math.Sqrt((Val(SharedState.CadData(_rowIndex, 1)) - Val(SharedState.CadData(_rowIndex, 3))) ^ 2 + (Val(SharedState.CadData(_rowIndex, 2)) - Val(SharedState.CadData(_rowIndex, 4))) ^ 2))
                                        ' For (0,0)-(600,800), L1 = 1000. A column 39 of 4 then
                                        ' gives 4.0, which is above 3.5, so 4 is shown.
                                        If Val(SharedState.CadData(_rowIndex, 39)) * 1000 / L1 > 3.5 Then
                                            STR0 = Fix(Val(SharedState.CadData(_rowIndex, 39)) * 1000 / L1 * 10) / 10
                                        Else
                                            STR0 = ""
                                        End If
                                    End If
                                Else
                                    ' The spec text has Messages.jnp but none of the three
                                    ' required markers.
                                    STR0 = ""

                                End If
                            Else
                                ' The spec text lacks Messages.jnp, so display mode 7 shows
                                ' nothing for this wall.
                                STR0 = ""

                            End If
                        ElseIf SharedState.WallUsageDisplay = 8 Then
                            ' Mode 8 can produce two labels. Openings show indoor/outdoor text
                            ' plus the sum of columns 62 and 63 when positive. Other walls put
                            ' column 35 in STR0 and column 36 in STR1, each only when positive.
                            ' STR1 is drawn on the opposite side of the wall.
                            If Val(SharedState.CadData(_rowIndex, 20)) > 0 Then
                                '開口壁
                                If SharedState.CadData(_rowIndex, 21) = 1 Then
                                    '室内外区分 1 屋内
                                    STR0 = Messages.ixd()
                                Else
                                    '室内外区分 2 屋外
                                    STR0 = Messages.ixe()
                                End If
                                ' For example, columns 62 = 0.5 and 63 = 0.25 append 0.75 in the
                                ' Messages.ieo format.
                                If Val(SharedState.CadData(_rowIndex, 62)) + Val(SharedState.CadData(_rowIndex, 63)) > 0 Then
                                    STR0 = STR0 &
                                           Format(Val(SharedState.CadData(_rowIndex, 62)) + Val(SharedState.CadData(_rowIndex, 63)), Messages.ieo)
                                End If
                            Else
                                '標準壁（開口での詳細壁のTextをセット）
                                If Val(SharedState.CadData(_rowIndex, 35)) > 0 Then
                                    ' The test converts with Val, but Format receives the raw
                                    ' column value.
                                    STR0 = Format(SharedState.CadData(_rowIndex, 35), Messages.ieo)
                                Else
                                    STR0 = ""

                                End If
                                ' STR1 is set only on this path. Every layout branch draws it only
                                ' when display mode 8 is active.
                                If Val(SharedState.CadData(_rowIndex, 36)) > 0 Then
                                    STR1 = Format(SharedState.CadData(_rowIndex, 36), Messages.ieo)
                                Else
                                    STR1 = ""

                                End If

                            End If
                        ElseIf SharedState.WallUsageDisplay = 9 Then
                            ' A column 39 of 0 falls back to the floor-wide value 構造横階高(Kaisu).
                            If Val(SharedState.CadData(_rowIndex, 39)) = 0 Then
                                ' 構造横階高 is indexed by the current floor Kaisu, so every row on a
                                ' floor shares this fallback.
                                STR0 = Format(SharedState.構造横階高(SharedState.Kaisu), Messages.ieo)
                            Else
                                STR0 = Format(SharedState.CadData(_rowIndex, 39), Messages.ieo)
                            End If

                        ElseIf SharedState.TaiShindan = 2 And 壁仕様ToolStripMenuItem.Checked = False Then

                            ' Str puts a leading space before non-negative numbers and Trim
                            ' removes it; for example, Str(3) gives " 3" and then "3". On a text
                            ' match with Messages.ixk(), the Messages.ixl() text stands in for the
                            ' code. The column 21 value is appended in both cases.
                            If Trim(Str(SharedState.CadData(_rowIndex, 16))) = Messages.ixk() Then
                                STR0 = STR0 & Messages.ixl() & Trim(Str(SharedState.CadData(_rowIndex, 21)))
                            Else
                                STR0 = STR0 & Trim(Str(SharedState.CadData(_rowIndex, 16))) & Trim(Str(SharedState.CadData(_rowIndex, 21)))
                            End If
                            ' The column 50 suffix follows the same 6, 7, other split as display
                            ' mode 4: hno, hnl or hnq. Here + acts as string concatenation.
                            If Val(SharedState.CadData(_rowIndex, 50)) = 6 Then
                                STR0 = STR0 + Messages.hno
                            ElseIf Val(SharedState.CadData(_rowIndex, 50)) = 7 Then
                                STR0 = STR0 + Messages.hnl
                            Else
                                STR0 = STR0 + Messages.hnq
                            End If
                        ElseIf SharedState.TaiShindan = 1 And 壁仕様ToolStripMenuItem.Checked = False Then
                            ' Only non-openings get this label. Column 16 = 0 falls back to the
                            ' floor default WWSetugoNo(Kaisu), and column 23 = 0 falls back to
                            ' KisoBunRui.
                            If Val(SharedState.CadData(_rowIndex, 20)) = 0 Then
                                ' Non-opening walls only. Openings under TaiShindan 1 keep
                                ' whatever STR0 already held.
                                If Val(SharedState.CadData(_rowIndex, 16)) = 0 Then
                                    STR0 = STR0 & Trim(Str(SharedState.WWSetugoNo(SharedState.Kaisu)))
                                ElseIf Trim(Str(SharedState.CadData(_rowIndex, 16))) = Messages.ixk() Then
                                    STR0 = STR0 & Messages.ixl()
                                Else
                                    STR0 = STR0 & Trim(Str(SharedState.CadData(_rowIndex, 16)))
                                End If
                                ' The foundation class is appended only when column 8 = 1. Any
                                ' other column 8 value stops at the joint number.
                                If Val(SharedState.CadData(_rowIndex, 8)) = 1 Then
                                    If Val(SharedState.CadData(_rowIndex, 23)) = 0 Then
                                        STR0 = STR0 & Trim(Str(SharedState.KisoBunRui))
                                    Else
                                        STR0 = STR0 & Trim(Str(SharedState.CadData(_rowIndex, 23)))
                                    End If
                                End If
                            End If
                        End If
                    End If
                Else
                    ' None of the three wall-spec items is checked here. The first checked of 壁基準,
                    ' 壁算定, 壁倍率 and Ta壁端柱 decides, in that order.
                    If 壁基準ToolStripMenuItem.Checked Then
                        ' This test and the column 21 tests below compare raw CadData values
                        ' without Val, unlike most tests in this method.
                        If SharedState.CadData(_rowIndex, 20) = 0 Then
                            ' Column 14 is truncated to one decimal, so 2.57 shows as 2.5.
                            STR0 = Format(Fix(Val(SharedState.CadData(_rowIndex, 14)) * 10) / 10, Messages.idb)
                        ElseIf SharedState.TaiShindan = 1 Then
                            '開口の場合書き込む文字を記号＋添字に
                            If SharedState.CadData(_rowIndex, 21) = 1 Then
                                ' Indoor openings show ipo and outdoor openings show iph. Any
                                ' other column 21 value leaves STR0 empty.
                                STR0 = Messages.ipo '記号
                            End If
                            If SharedState.CadData(_rowIndex, 21) = 2 Then
                                STR0 = Messages.iph '記号
                            End If

                        Else
                            ' Length in thousandths of the plan units: the axis difference for
                            ' vertical or horizontal walls, the truncated diagonal otherwise. It
                            ' is capped at 3 below.
                            Dim W_L As Single
                            If SharedState.CadData(_rowIndex, 1) = SharedState.CadData(_rowIndex, 3) Then
                                W_L = Math.Abs(Val(SharedState.CadData(_rowIndex, 4)) - Val(SharedState.CadData(_rowIndex, 2))) / 1000
                            ElseIf SharedState.CadData(_rowIndex, 2) = SharedState.CadData(_rowIndex, 4) Then
                                W_L = Math.Abs(Val(SharedState.CadData(_rowIndex, 3)) - Val(SharedState.CadData(_rowIndex, 1))) / 1000
                            Else
                                W_L = Fix(Math.Sqrt((Val(SharedState.CadData(_rowIndex, 3)) - Val(SharedState.CadData(_rowIndex, 1))) ^ 2 + (Val(SharedState.CadData(_rowIndex, 4)) - Val(SharedState.CadData(_rowIndex, 2))) ^ 2)) / 1000
                            End If
                            If W_L > 3 Then
                                W_L = 3
                            End If
                            ' W_Bai is first the length factor and is then overwritten with the
                            ' product of that factor and column 14.
                            Dim W_Bai As Single
                            If SharedState.CadData(_rowIndex, 21) = 1 Then
                                ' The factor is 40 for indoor (column 21 = 1) and 20 otherwise,
                                ' divided by the length and truncated to hundredths. For a length
                                ' of 1.8: Fix(22.2) = 22, so 0.22; with column 14 = 5 the label is
                                ' 1.1.
                                W_Bai = Fix(40 / W_L) / 100
                            Else
                                ' Outdoor example for a length of 1.8: 20 / 1.8 = 11.1, Fix gives
                                ' 11, so the factor is 0.11. With column 14 = 5 the label is 0.55.
                                ' A capped length of 3 gives Fix(6.67) / 100 = 0.06.
                                W_Bai = Fix(20 / W_L) / 100
                            End If
                            ' The product is truncated, not rounded, to two decimals.
                            W_Bai = Fix(Val(SharedState.CadData(_rowIndex, 14)) * W_Bai * 100) / 100
                            ' The result uses the Messages.ieo pattern, unlike the Messages.idb
                            ' pattern of the non-opening line above.
                            STR0 = Format(W_Bai, Messages.ieo)
                        End If
                    ElseIf 壁算定ToolStripMenuItem.Checked Then

                        '開口幅が１つの場合真ん中に書き込む
                        '文字の内容［記号　添字］
                        Dim W_PL As Object
                        ' The opening width and the indoor/outdoor flag are copied here as well as
                        ' the wall values.
                        SharedState.WWCount = Val(SharedState.CadData(_rowIndex, 8))
                        ' Columns 16, 18, 20, 21, 14 and 27 fill the W* fields that
                        ' KabeTairyokuTeigen runs with, along with the length set below.
                        SharedState.WSetugoNo = Val(SharedState.CadData(_rowIndex, 16))
                        SharedState.WRekaNo = Val(SharedState.CadData(_rowIndex, 18))
                        SharedState.WKaikoHaba = Val(SharedState.CadData(_rowIndex, 20))
                        SharedState.WKaikoBetu = Val(SharedState.CadData(_rowIndex, 21))
                        SharedState.WKabeTiryoku = Val(SharedState.CadData(_rowIndex, 14))
                        SharedState.WHasiraSetugoTa = Val(SharedState.CadData(_rowIndex, 27))
                        ' WKabeNagasa uses the same three-way length rule as W_L in the 壁基準
                        ' branch, in thousandths of the plan units.
                        If SharedState.CadData(_rowIndex, 1) = SharedState.CadData(_rowIndex, 3) Then
                            SharedState.WKabeNagasa = Math.Abs(Val(SharedState.CadData(_rowIndex, 4)) - Val(SharedState.CadData(_rowIndex, 2))) / 1000
                        ElseIf SharedState.CadData(_rowIndex, 2) = SharedState.CadData(_rowIndex, 4) Then
                            SharedState.WKabeNagasa = Math.Abs(Val(SharedState.CadData(_rowIndex, 3)) - Val(SharedState.CadData(_rowIndex, 1))) / 1000
                        Else
                            SharedState.WKabeNagasa = Fix(Math.Sqrt((Val(SharedState.CadData(_rowIndex, 3)) - Val(SharedState.CadData(_rowIndex, 1))) ^ 2 + (Val(SharedState.CadData(_rowIndex, 4)) - Val(SharedState.CadData(_rowIndex, 2))) ^ 2)) / 1000
                        End If
                        ' The length is capped at 3, so walls longer than 3000 units count as 3.
                        ' W_PL keeps the capped value for the products below.
                        If SharedState.WKabeNagasa > 3 Then
                            SharedState.WKabeNagasa = 3
                        End If
                        ' W_PL is declared As Object, so W_PL <> 1 and the products below are
                        ' resolved at run time on the boxed number.
                        W_PL = SharedState.WKabeNagasa
                        ' A column 23 of 0 means no foundation class is set for the row, and the
                        ' global KisoBunRui is used instead.
                        If Val(SharedState.CadData(_rowIndex, 23)) = 0 Then
                            SharedState.WKisoBunRui = SharedState.KisoBunRui
                        Else
                            SharedState.WKisoBunRui = Val(SharedState.CadData(_rowIndex, 23))
                        End If
                        ' JokaiChk2 mirrors JokaiChk1. CheckCadIntersections runs only for Kaidate
                        ' 1 with column 8 = 1, or Kaidate 2 with column 8 of 2 or less.
                        If SharedState.JokaiChk1 = True Then
                            ' JokaiChk2 is set on both branches, so it always matches JokaiChk1
                            ' before the reduction call.
                            SharedState.JokaiChk2 = True
                            If SharedState.Kaidate = 1 And Val(SharedState.CadData(_rowIndex, 8)) = 1 Then
                                ' At most one of the two calls can run, since they need different
                                ' Kaidate values. Either one comes before KabeTairyokuTeigen, so
                                ' any shared state it changes is already set when the reduction
                                ' runs.
                                Call CheckCadIntersections()
                            End If
                            ' Kaidate 2 accepts column 8 values of 1 and 2, and also 0 or
                            ' negatives. Kaidate 1 accepts only 1.
                            If SharedState.Kaidate = 2 And Val(SharedState.CadData(_rowIndex, 8)) <= 2 Then
                                Call CheckCadIntersections()
                            End If
                        Else
                            ' With JokaiChk1 off, the intersection check is skipped for every row.
                            SharedState.JokaiChk2 = False
                        End If

                        ' The shared W* fields are loaded from this row before KabeTairyokuTeigen
                        ' is called. WKaikoTeigen, WSetugoTeigen and WRekaTeigen are read after it
                        ' returns, so keep the loading above this call.
                        SharedState.KabeTairyokuTeigen()
                        '低減後の壁倍率を表示するにはここでフラグで分ける必要がある
                        If W_PL <> 1 Then
                            ' For example, column 14 = 2.5 with a capped length of 1.8 gives 4.5.
                            ' When W_PL is exactly 1, both branches give the same value.
                            L1 = Val(SharedState.CadData(_rowIndex, 14)) * W_PL
                        Else
                            L1 = Val(SharedState.CadData(_rowIndex, 14))
                        End If

                        ' The opening reduction is applied only when it lies strictly between 0
                        ' and 1. A value of 0 or 1 or more leaves L1 unchanged.
                        If SharedState.WKaikoTeigen > 0 And SharedState.WKaikoTeigen < 1 Then
                            ' Continuing the example, WKaikoTeigen = 0.6 turns 4.5 into 2.7.
                            L1 = L1 * SharedState.WKaikoTeigen
                        End If

                        ' Under TaiShindan 1, WRekaTeigen is forced to 1 after the reduction call.
                        ' The smaller-factor test below then applies only WSetugoTeigen, and only
                        ' when it is below 1.
                        If SharedState.TaiShindan = 1 Then
                            SharedState.WRekaTeigen = 1
                        End If

                        ' Only the smaller factor is applied. With WSetugoTeigen = 0.8 and
                        ' WRekaTeigen = 1, 2.7 becomes 2.16. Under TaiShindan 1 a joint factor of
                        ' 1.2 fails the test, so L1 is multiplied by 1. Under TaiShindan 2 the
                        ' smaller factor applies even when both are above 1.
                        If SharedState.WSetugoTeigen < SharedState.WRekaTeigen Then
                            L1 = L1 * SharedState.WSetugoTeigen
                        Else
                            L1 = L1 * SharedState.WRekaTeigen
                        End If

                        If SharedState.TaiShindan = 1 Then
                            If SharedState.CadData(_rowIndex, 20) = 0 Then
                                ' Adding 0.1 before Fix absorbs floating error at the second
                                ' decimal. For example, 1.2899999 becomes 128.99999 + 0.1,
                                ' truncated to 129, giving 1.29 rather than 1.28.
                                L1 = Fix(L1 * 100 + 0.1) / 100
                                ' Appending "" leaves the formatted text unchanged.
                                STR0 = Format(L1, Messages.ieo) & ""
                            Else
                                ' Openings under TaiShindan 1 ignore the reductions and show a
                                ' fixed 0.6 (indoor) or 0.3 (outdoor), times the capped length.
                                ' For a length of 1.8 that gives 1.08 and 0.54.
                                If Val(SharedState.CadData(_rowIndex, 21)) = 1 Then
                                    If W_PL <> 1 Then
                                        ' Column 14 and all the reduction factors are ignored for
                                        ' these openings.
                                        L1 = 0.6 * W_PL
                                    Else
                                        L1 = 0.6
                                    End If
                                    L1 = Fix(L1 * 100 + 0.1) / 100
                                    STR0 = Format(L1, Messages.ieo)
                                End If
                                ' Column 21 values other than 1 and 2 leave STR0 empty for the
                                ' opening.
                                If Val(SharedState.CadData(_rowIndex, 21)) = 2 Then
                                    If W_PL <> 1 Then
                                        L1 = 0.3 * W_PL
                                    Else
                                        L1 = 0.3
                                    End If
                                    L1 = Fix(L1 * 100 + 0.1) / 100
                                    STR0 = Format(L1, Messages.ieo)
                                End If

                            End If
                        ElseIf SharedState.TaiShindan = 2 Then
                            ' Under TaiShindan 2, openings and walls alike show the reduced L1.
                            ' Any TaiShindan other than 1 or 2 leaves STR0 empty.
                            L1 = Fix(L1 * 100 + 0.1) / 100
                            STR0 = Format(L1, Messages.ieo)
                        End If

                    ElseIf 壁倍率ToolStripMenuItem.Checked Then

                        If SharedState.CadData(_rowIndex, 20) = 0 Then
                            ' Non-opening walls show column 65 in the Messages.idb pattern.
                            ' Openings show only the indoor or outdoor text.
                            STR0 = Format(SharedState.CadData(_rowIndex, 65), Messages.idb)
                        Else
                            If Val(SharedState.CadData(_rowIndex, 21)) = 1 Then
                                STR0 = Messages.ixd
                            End If
                            If Val(SharedState.CadData(_rowIndex, 21)) = 2 Then
                                STR0 = Messages.ixe
                            End If

                        End If

                    ElseIf Ta壁端柱ToolStripMenuItem.Checked Then
                        '16/12/1 壁端柱追加
                        STR0 = Format(SharedState.CadData(_rowIndex, 27), Messages.idb)

                    End If
                End If
                ' This flips the y axis so that text is not drawn upside down. From here on, every
                ' y coordinate is negated (-y). The matching ScaleTransform at the end of this
                ' block undoes the flip. No exit lies between the two calls, so the transform is
                ' always restored.
                _graphics.ScaleTransform(1, -1)

                ' Mode 8 opening labels switch to grey 100, replacing the colour picked earlier.
                If SharedState.WallUsageDisplay = 8 Then
                    ' Only positive column 20 values count as openings here.
                    If Val(SharedState.CadData(_rowIndex, 20)) > 0 Then
                        textBrush.Color = System.Drawing.ColorTranslator.FromOle(RGB(100, 100, 100))
                    End If
                End If

                ' Column 12 selects the layout: 1 horizontal above the wall, 2 vertical, 3 and 4
                ' offset from the midpoint. Any other value draws only when NanameMojiHyojiChk is
                ' set.
                If Val(SharedState.CadData(_rowIndex, 12)) = 1 Then
                    ' An empty STR0 skips measuring and drawing, but STR1 can still be drawn
                    ' below.
                    If STR0 <> "" Then
                        '点を表示するタイプの時の文字の向き（水平方向）
                        Textframe = _graphics.MeasureString(STR0, FNT, 3000, Format1)
                        ' The text is centred on the midpoint x. For x1 = 0 and x2 = 2000 with a
                        ' width of 400, Tx = 800.
                        Tx = (Val(SharedState.CadData(_rowIndex, 1)) + Val(SharedState.CadData(_rowIndex, 3))) / 2 - Textframe.Width / 2
                        ' With Y flipped, -y2 - 50 - height places the text bottom 50 units above
                        ' the wall end. STR1 uses +340 and lands below the wall.
                        Ty = -Val(SharedState.CadData(_rowIndex, 4)) - 50 - Textframe.Height
                        _graphics.DrawString(STR0, FNT, textBrush, Tx, Ty)
                    End If
                    ' STR1 is drawn only in display mode 8, whatever the row type.
                    If SharedState.WallUsageDisplay = 8 Then '開口のテキスト
                        '開口なら更に
                        If STR1 <> "" Then
                            Textframe = _graphics.MeasureString(STR1, FNT, 3000, Format1)
                            Tx = (Val(SharedState.CadData(_rowIndex, 1)) + Val(SharedState.CadData(_rowIndex, 3))) / 2 - Textframe.Width / 2
                            ' The top edge sits at -y2 + 340 - height. A measured height of 250
                            ' puts it 90 units past -y2.
                            Ty = -Val(SharedState.CadData(_rowIndex, 4)) + 340 - Textframe.Height
                            _graphics.DrawString(STR1, FNT, textBrush, Tx, Ty)
                        End If
                    End If
                ElseIf Val(SharedState.CadData(_rowIndex, 12)) = 2 Then
                    ' Vertical walls with YWallTextDisplayChk are rotated -90° about (x2, mid-Y)
                    ' and centred along the wall. Otherwise the text stays horizontal, ending 50
                    ' units left of x2 and vertically centred.
                    If SharedState.YWallTextDisplayChk Then
                        '水平上の壁のテキスト表示チェック
                        If STR0 <> "" Then
                            '点を表示するタイプの時の文字の向き（垂直方向)
                            Textframe = _graphics.MeasureString(STR0, FNT, 3000, Format1)
                            ' The pivot is the end x and the midpoint y. For a vertical wall both
                            ' x values are equal, so this is on the wall line.
                            Tx = Val(SharedState.CadData(_rowIndex, 3))
                            Ty = -(Val(SharedState.CadData(_rowIndex, 2)) + Val(SharedState.CadData(_rowIndex, 4))) / 2
                            _graphics.TranslateTransform(Tx, Ty)
                            ' After the -90 turn the drawing's x axis runs along the wall.
                            ' -Textframe.Width / 2 centres the text along it, and
                            ' -Textframe.Height - 50 keeps it 50 units off the line.
                            _graphics.RotateTransform(-90) '回転角度の指定
                            _graphics.DrawString(STR0, FNT, textBrush, -Textframe.Width / 2, -Textframe.Height - 50)
                            ' The rotation and then the translation are undone in reverse order,
                            ' so later draws and the final flip see the transform as it was.
                            _graphics.RotateTransform(90) '回転を元に戻す
                            _graphics.TranslateTransform(-Tx, -Ty)

                        End If

                        If SharedState.WallUsageDisplay = 8 Then '開口のテキスト
                            '開口なら更に
                            If STR1 <> "" Then
                                Textframe = _graphics.MeasureString(STR1, FNT, 3000, Format1)
                                Tx = Val(SharedState.CadData(_rowIndex, 3))
                                Ty = -(Val(SharedState.CadData(_rowIndex, 2)) + Val(SharedState.CadData(_rowIndex, 4))) / 2
                                _graphics.TranslateTransform(Tx, Ty)
                                _graphics.RotateTransform(-90) '回転角度の指定
                                ' -Textframe.Height + 300 puts STR1 on the other side of the wall
                                ' line from STR0.
                                _graphics.DrawString(STR1, FNT, textBrush, -Textframe.Width / 2, -Textframe.Height + 300)
                                _graphics.RotateTransform(90) '回転を元に戻す
                                _graphics.TranslateTransform(-Tx, -Ty)

                            End If
                        End If


                    Else

                        ' Unlike the rotated branch, this one has no empty-string test before
                        ' measuring and drawing STR0.
                        Textframe = _graphics.MeasureString(STR0, FNT, 3000, Format1)
                        ' For x2 = 3000 and a width of 400, Tx = 2950 - 400 = 2550, so the text
                        ' ends 50 units left of x2.
                        Tx = Int(Val(SharedState.CadData(_rowIndex, 3)) - 50) - Math.Round(Textframe.Width, 0)
                        ' For y1 = 0, y2 = 1000 and a height of 200, Ty = -500 - 30 - 100 = -630.
                        Ty = -Int((Val(SharedState.CadData(_rowIndex, 2)) + Val(SharedState.CadData(_rowIndex, 4))) / 2) - 30 - Math.Round(Textframe.Height / 2, 0)
                        _graphics.DrawString(STR0, FNT, textBrush, Tx, Ty)
                        If SharedState.WallUsageDisplay = 8 Then '開口のテキスト
                            '開口なら更に
                            If STR1 <> "" Then
                                Textframe = _graphics.MeasureString(STR1, FNT, 3000, Format1)
                                ' STR1 goes to the right of the wall. For x2 = 3000 and a width of
                                ' 400, Tx = 3200 + 400 = 3600.
                                Tx = Int(Val(SharedState.CadData(_rowIndex, 3)) + 200) + Math.Round(Textframe.Width, 0)
                                Ty = -Int((Val(SharedState.CadData(_rowIndex, 2)) + Val(SharedState.CadData(_rowIndex, 4))) / 2) - 30 - Math.Round(Textframe.Height / 2, 0)
                                _graphics.DrawString(STR1, FNT, textBrush, Tx, Ty)
                            End If
                        End If
                    End If

                ElseIf SharedState.NanameMojiHyojiChk Then
                    ' This test comes before the column 12 = 3 and 4 cases. When
                    ' NanameMojiHyojiChk is set, rows with those values also use this rotated
                    ' layout.
                    If STR0 <> "" Then
                        '点を表示するタイプの時の文字の向き（斜め表示）
                        Textframe = _graphics.MeasureString(STR0, FNT, 3000, Format1)
                        ' The slope is dy / dx of the segment. Math.Atan maps it to radians
                        ' strictly between -π/2 and π/2.
                        L1 = (Val(SharedState.CadData(_rowIndex, 4)) - Val(SharedState.CadData(_rowIndex, 2))) / (Val(SharedState.CadData(_rowIndex, 3)) - Val(SharedState.CadData(_rowIndex, 1)))
                        L1 = Math.Atan(L1) 'ラジアンで算定
                        ' The angle is truncated to 0.1 degree. Angles between -90 and -45
                        ' exclusive are turned by 180 so steep descending walls keep readable
                        ' text. For example, a slope of -2 gives -63.4, drawn at 116.6.
                        Dim Degree As Double = Fix(L1 * 1800 / System.Math.PI) / 10   'ラジアンを度の単位に変換
                        ' Angles from -45 up to 90 are used as computed. Only the -90 to -45 range
                        ' is turned over.
                        If Degree < -45 And Degree > -90 Then Degree = 180 + Degree
                        Tx = (Val(SharedState.CadData(_rowIndex, 1)) + Val(SharedState.CadData(_rowIndex, 3))) / 2
                        Ty = -(Val(SharedState.CadData(_rowIndex, 2)) + Val(SharedState.CadData(_rowIndex, 4))) / 2
                        _graphics.TranslateTransform(Tx, Ty)
                        ' The angle is negated because the y axis is flipped: a rising wall has to
                        ' rotate the text counter-clockwise on screen.
                        _graphics.RotateTransform(-Degree) '回転角度の指定
                        _graphics.DrawString(STR0, FNT, textBrush, -Textframe.Width / 2, -Textframe.Height - 50)
                        ' Undoing the rotation before the translation restores the transform
                        ' exactly for the STR1 draw and the final flip.
                        _graphics.RotateTransform(Degree) '回転を元に戻す
                        _graphics.TranslateTransform(-Tx, -Ty)
                    End If
                    If SharedState.WallUsageDisplay = 8 Then '開口のテキスト
                        '開口なら更に
                        If STR1 <> "" Then
                            Textframe = _graphics.MeasureString(STR1, FNT, 3000, Format1)
                            L1 = (Val(SharedState.CadData(_rowIndex, 4)) - Val(SharedState.CadData(_rowIndex, 2))) / (Val(SharedState.CadData(_rowIndex, 3)) - Val(SharedState.CadData(_rowIndex, 1)))
                            L1 = Math.Atan(L1) 'ラジアンで算定
                            ' The angle is computed again in exactly the same way as for STR0, so
                            ' both labels share one orientation.
                            Dim Degree As Double = Fix(L1 * 1800 / System.Math.PI) / 10   'ラジアンを度の単位に変換
                            If Degree < -45 And Degree > -90 Then Degree = 180 + Degree
                            Tx = (Val(SharedState.CadData(_rowIndex, 1)) + Val(SharedState.CadData(_rowIndex, 3))) / 2
                            Ty = -(Val(SharedState.CadData(_rowIndex, 2)) + Val(SharedState.CadData(_rowIndex, 4))) / 2
                            _graphics.TranslateTransform(Tx, Ty)
                            _graphics.RotateTransform(-Degree) '回転角度の指定
                            ' +300 puts STR1 on the opposite side of the wall line from STR0.
                            _graphics.DrawString(STR1, FNT, textBrush, -Textframe.Width / 2, -Textframe.Height + 300)
                            _graphics.RotateTransform(Degree) '回転を元に戻す
                            _graphics.TranslateTransform(-Tx, -Ty)

                        End If
                    End If

                ElseIf Val(SharedState.CadData(_rowIndex, 12)) = 3 Then
                    ' Column 12 = 3 draws STR0 without an empty test and never draws STR1.
                    Textframe = _graphics.MeasureString(STR0, FNT, 3000, Format1)
                    '上下入れ換え(base内図面)
                    If Val(SharedState.CadData(_rowIndex, 2)) < Val(SharedState.CadData(_rowIndex, 4)) Then
                        ' When y1 < y2 the text ends at the midpoint x. Otherwise it starts there.
                        ' In both cases it sits 30 units above the midpoint y.
                        Tx = (Val(SharedState.CadData(_rowIndex, 1)) + Val(SharedState.CadData(_rowIndex, 3))) / 2 - Textframe.Width
                        Ty = -(Val(SharedState.CadData(_rowIndex, 2)) + Val(SharedState.CadData(_rowIndex, 4))) / 2 - 30 - Textframe.Height
                        _graphics.DrawString(STR0, FNT, textBrush, Tx, Ty)
                    Else

                        Tx = (Val(SharedState.CadData(_rowIndex, 1)) + Val(SharedState.CadData(_rowIndex, 3))) / 2
                        Ty = -(Val(SharedState.CadData(_rowIndex, 2)) + Val(SharedState.CadData(_rowIndex, 4))) / 2 - 30 - Textframe.Height
                        _graphics.DrawString(STR0, FNT, textBrush, Tx, Ty)
                    End If

                ElseIf Val(SharedState.CadData(_rowIndex, 12)) = 4 Then
                    Textframe = _graphics.MeasureString(STR0, FNT, 3000, Format1)
                    '点左上、下入れ換え
                    Tx = (Val(SharedState.CadData(_rowIndex, 1)) + Val(SharedState.CadData(_rowIndex, 3))) / 2 - 50 - Textframe.Width
                    ' The text ends 50 units left of the midpoint x and is raised 30 units.
                    Ty = -(Val(SharedState.CadData(_rowIndex, 2)) + Val(SharedState.CadData(_rowIndex, 4))) / 2 - 30 - Textframe.Height / 2

                    _graphics.DrawString(STR0, FNT, textBrush, Tx, Ty)

                    If SharedState.WallUsageDisplay = 8 Then
                        ' 開口が５地点の場合 両サイドに添字表示に変更
                        Textframe = _graphics.MeasureString(STR1, FNT, 3000, Format1)
                        ' These use half the coordinate differences rather than midpoints. For
                        ' (0,0)-(1000,0) with a 300 by 200 frame, Tx = 500 + 50 + 300 = 850 and Ty
                        ' = 0 + 30 + 100 = 130.
                        Tx = -(Val(SharedState.CadData(_rowIndex, 1)) - Val(SharedState.CadData(_rowIndex, 3))) / 2 + 50 + Textframe.Width
                        Ty = (Val(SharedState.CadData(_rowIndex, 2)) - Val(SharedState.CadData(_rowIndex, 4))) / 2 + 30 + Textframe.Height / 2
                        _graphics.DrawString(STR1, FNT, textBrush, Tx, Ty)
                    End If
                End If
                ' This second flip cancels the one at the top of the block. The Graphics transform
                ' is back to its state on entry, so the caller's next row draws correctly.
                _graphics.ScaleTransform(1, -1)
            End If
            Finally
                ' The Finally block disposes all four GDI objects on every path, including each
                ' Exit Sub inside the Try.
                FNT.Dispose()
                Format1.Dispose()
                linePen.Dispose()
                textBrush.Dispose()
            End Try
        End Sub
    End Class
End Namespace
