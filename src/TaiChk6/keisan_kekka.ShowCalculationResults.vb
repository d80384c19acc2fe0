Imports StructuralCalc

Namespace TaiChk6
Partial Public Class keisan_kekka
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the whole results window for the chosen floor. That covers the summary and
    ''' direction lists (ListView3, 4, 5, 8, 9), the labels, and the per-wall lists for X
    ''' (ListView1) and Y (ListView2). CheckedChanged fires both for the button being unchecked and
    ''' for the one being checked, so one click can run this twice. Each run works from its own
    ''' sender alone, and the last run decides what stays on screen.
    ''' </summary>
    Private Sub ShowCalculationResults(ByVal sender As Object, ByVal e As System.EventArgs) Handles Radio３階.CheckedChanged, Radio２階.CheckedChanged, Radio１階.CheckedChanged

        ' VB array sizes are upper indexes, so taTG(10) has slots 0 to 10 and 安全率X(5) has slots 0
        ' to 5. Slots never assigned stay Nothing.
        Dim taTG(10), taTGX(10), taTGY(10) As String
        ' Slot k of 安全率X becomes visible cell k + 1 of row 2 in ListView8, and 安全率Y does the same
        ' for ListView9, so slot order is column order under the 壁量 to 充足率 headers. Slot 4 holds
        ' the Hantei quantity and slot 5 the ratio built from it. That is why slot 4 is filled
        ' before the zero test on HituyoTairyoku: it shows up even when the ratio cell is left
        ' blank.
        Dim 安全率X(5), 安全率Y(5) As String
        ' 飛び holds the raw Hantei over Hituyo quotient, first for X and then again for Y. It is
        ' read only to choose between the two truncation forms under TaiShindan 1. The text stored
        ' in slot 5 is recomputed from the arrays rather than from 飛び, so its value never reaches
        ' the screen directly.
        Dim 飛び As Double = 0.0
        ' After the Select Case below, startcolumn is the zero-based floor: 0, 1 or 2. No branch
        ' sets any other value, and an Integer starts at 0. Floor arrays are read at startcolumn +
        ' 1, the final Select Case uses it to pick the per-wall data tables, and the GroupBox rule
        ' tests it directly. i is the row counter shared by the per-wall loops.
        Dim i, startcolumn As Integer
        ' keisan is scratch text reused for every cell. Its initial empty string is what row 1
        ' shows when Kouzoutai matches none of the cases.
        Dim keisan As String = ""

        ' All three buttons are reset first, so only the selected floor keeps the Popup look.
        Radio１階.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio２階.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio３階.FlatStyle = Windows.Forms.FlatStyle.Standard

        ' CallByName reads, by late binding, the property whose name Messages supplies, and
        ' expects 1, 2 or 3. Any other value leaves startcolumn at 0, so floor 1 is shown with no
        ' radio button marked.
        Select Case CallByName(sender, Messages.階番号プロパティ名(), CallType.Get)
            ' The late-bound property value is compared with 1. A match gives the first floor's
            ' button the Popup look, and the floor arrays below are read at index 1. The same
            ' startcolumn of 0 later selects the KabeSyuturyokuData1X and KabeSyuturyokuData1Y
            ' tables for the per-wall lists.
            Case 1
                Radio１階.FlatStyle = Windows.Forms.FlatStyle.Popup
                startcolumn = 0
            ' Floor 2 sets startcolumn to 1, so arrays are read at index 2. At the end, the
            ' per-wall loops switch to KabeSyuturyokuData2X and KabeSyuturyokuData2Y, with row
            ' counts from KabeMaisuDataX(2) and KabeMaisuDataY(2).
            Case 2
                Radio２階.FlatStyle = Windows.Forms.FlatStyle.Popup
                startcolumn = 1
            ' Floor 3 sets startcolumn to 2, which means array index 3. The GroupBox hiding rule
            ' further down tests only startcolumn 0 and 1, so picking this floor sends it to the
            ' Else branch, and GroupBox4 to GroupBox8 are made visible.
            Case 3
                Radio３階.FlatStyle = Windows.Forms.FlatStyle.Popup
                startcolumn = 2
        End Select

        ' Per-floor arrays are indexed by floor number, which is startcolumn + 1. A floor whose
        ' summed area (SumYukaMenseki) is zero leaves the method at once. That happens before the
        ' per-wall lists are cleared and before _currentIndex and RefreshResults are touched, so
        ' the window keeps what it showed before. When KakuMensekiKeisan is set, the area counts
        ' parts 0 and 1 in full, part 2 at 0.4, and part 3 scaled by MaxKoyaTakasa / 2.1. For
        ' example, 50 + 10 + 5 × 0.4 + 8 × 1.05 / 2.1 = 66.
        If startcolumn < 3 Then

            '各階床面積が存在しなかったら抜ける
            If SumYukaMenseki(startcolumn + 1) = 0 Then Exit Sub

            '各階床面積の計算
            If KakuMensekiKeisan = True Then
                '各階床面積を計算する
                taTG(0) = Format(SumKakuMenseki(startcolumn + 1, 0) + SumKakuMenseki(startcolumn + 1, 1) +
                                  SumKakuMenseki(startcolumn + 1, 2) * 0.4 + SumKakuMenseki(startcolumn + 1, 3) * MaxKoyaTakasa(startcolumn + 1) / 2.1, Messages.解析寸法の表示フォーマット())
            Else
                ' A directly entered area takes precedence over the summed area when
                ' TyokuYukaMensekiChk is set.
                If TyokuYukaMensekiChk Then
                    ' taTG(0) becomes the first visible cell of ListView3 row 2. With
                    ' TyokuYukaMensekiChk set, the entered area is shown even when it is zero,
                    ' because the zero test above looked only at SumYukaMenseki.
                    taTG(0) = Format(TyokuYukaMenseki(startcolumn + 1), Messages.解析寸法の表示フォーマット())
                Else
                    ' The area shown here is the same SumYukaMenseki value that passed the zero
                    ' test, so on this path the value being formatted is nonzero.
                    taTG(0) = Format(SumYukaMenseki(startcolumn + 1), Messages.解析寸法の表示フォーマット())
                End If
            End If

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''
            '地震力求解
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''
            '必要耐力

            If maincad.Check非木造割増1.Checked = True And startcolumn + 1 = 1 Then
                ' On floor 1 with Check非木造割増1 ticked, the required strength cell shows a fixed
                ' text instead of a number.
                taTG(6) = Messages.非木造割増１テキスト()
            Else
                ' HituyoTairyoku is the requirement shown in the last cell of ListView3 row 2. It
                ' is also the divisor for the X and Y ratios below. The fixed text replaces only
                ' what is displayed, so on floor 1 with the box ticked, the ratios are still
                ' computed from the number.
                taTG(6) = Format(HituyoTairyoku(startcolumn + 1), Messages.解析寸法の表示フォーマット())
            End If

            '''''''''''''''''''''''''''''
            'X方向換算軸組長さ
            '''''''''''''''''''''''''''''
            If TaiShindan = 1 Then
                ' TaiShindan 1 counts 雑壁 into the displayed total; other modes show the wall
                ' quantity alone.
                taTGX(0) = Format(SumKabeRyoXK(startcolumn + 1) + SumZatuKabeRyoXK(startcolumn + 1), Messages.解析寸法の表示フォーマット())
                ' taTGX(0) and taTGY(0) reach the screen only through Label16 and Label19, and
                ' only while Check偏心充足計算 is unticked. For example, under TaiShindan 1 a wall
                ' quantity of 12.5 and a 雑壁 quantity of 1.5 give 14 before formatting.
                taTGY(0) = Format(SumKabeRyoYK(startcolumn + 1) + SumZatuKabeRyoYK(startcolumn + 1), Messages.解析寸法の表示フォーマット())
            Else
                ' Outside TaiShindan 1, 雑壁 is left out of this figure. The same inputs as in the
                ' example above would therefore give 12.5 before formatting.
                taTGX(0) = Format(SumKabeRyoXK(startcolumn + 1), Messages.解析寸法の表示フォーマット())
                taTGY(0) = Format(SumKabeRyoYK(startcolumn + 1), Messages.解析寸法の表示フォーマット())
            End If

            '''''''''''''''''''''''''''''
            '等価な壁量
            '''''''''''''''''''''''''''''
            安全率X(4) = Format(HanteiKabeRyoXK(startcolumn + 1), Messages.解析寸法の表示フォーマット())
            ' A required strength of zero or less shows a blank ratio instead of being divided by;
            ' 安全率X(4) above is filled either way.
            If HituyoTairyoku(startcolumn + 1) > 0 Then
                ' For TaiShindan 1 the shown ratio is Fix(Hantei × 100 / Hituyo + 0.01) / 100. The
                ' 0.01 lifts a product such as 28.999999999999996 back to 29, so 0.29 shows as
                ' 0.29 rather than 0.28. TaiShindan 2 adds 0.1 instead, so anything within 0.001
                ' below the next hundredth rounds up: 0.9991 gives Fix(99.91 + 0.1) = 100, shown
                ' as 1.00. Any other TaiShindan leaves 安全率X(5) unassigned.
                If TaiShindan = 1 Then
                    飛び = HanteiKabeRyoXK(startcolumn + 1) / HituyoTairyoku(startcolumn + 1)
                    ' Ratios in [0.999, 1) are truncated with no nudge, so a ratio just under 1
                    ' never shows as 1.00. For example, 0.99992 gives 99.992 and shows 0.99, while
                    ' the nudged form would give Fix(100.002) and show 1.00.
                    If 飛び >= 0.999 And 飛び < 1 Then
                        安全率X(5) = Format(Fix(HanteiKabeRyoXK(startcolumn + 1) * 100 / HituyoTairyoku(startcolumn + 1)) / 100, Messages.解析寸法の表示フォーマット())
                    Else
                        安全率X(5) = Format(Fix(HanteiKabeRyoXK(startcolumn + 1) * 100 / HituyoTairyoku(startcolumn + 1) + 0.01) / 100, Messages.解析寸法の表示フォーマット())
                    End If
                ElseIf TaiShindan = 2 Then
                    安全率X(5) = Format((Fix(HanteiKabeRyoXK(startcolumn + 1) * 100 / HituyoTairyoku(startcolumn + 1) + 0.1)) / 100, Messages.解析寸法の表示フォーマット())
                End If
            Else
                安全率X(5) = ""
            End If

            '''''''''''''''''''''''''''''
            'Y方向換算軸組長さ
            '''''''''''''''''''''''''''''
            安全率Y(4) = Format(HanteiKabeRyoYK(startcolumn + 1), Messages.解析寸法の表示フォーマット())
            ' Blank ratio when the requirement is zero or less, as for X.
            If HituyoTairyoku(startcolumn + 1) > 0 Then
                ' Same rounding rules as the X ratio, including the guard for values just under 1;
                ' both directions must change together to stay comparable.
                If TaiShindan = 1 Then
                    飛び = HanteiKabeRyoYK(startcolumn + 1) / HituyoTairyoku(startcolumn + 1)
                    ' Y uses the same [0.999, 1) window as X. For example, Hantei 9.996 over
                    ' Hituyo 10 gives 0.9996, so the plain form is taken: Fix(99.96) / 100 = 0.99.
                    ' Under TaiShindan 2, the line further down turns 7.495 over 10 into Fix(74.95
                    ' + 0.1) / 100 = 0.75, while 7.48 over 10 gives Fix(74.8 + 0.1) / 100 = 0.74.
                    If 飛び >= 0.999 And 飛び < 1 Then
                        安全率Y(5) = Format(Fix(HanteiKabeRyoYK(startcolumn + 1) * 100 / HituyoTairyoku(startcolumn + 1)) / 100, Messages.解析寸法の表示フォーマット())
                    Else
                        安全率Y(5) = Format(Fix(HanteiKabeRyoYK(startcolumn + 1) * 100 / HituyoTairyoku(startcolumn + 1) + 0.01) / 100, Messages.解析寸法の表示フォーマット())
                    End If
                ElseIf TaiShindan = 2 Then
                    安全率Y(5) = Format((Fix(HanteiKabeRyoYK(startcolumn + 1) * 100 / HituyoTairyoku(startcolumn + 1) + 0.1)) / 100, Messages.解析寸法の表示フォーマット())
                End If
            Else
                安全率Y(5) = ""
            End If

            ' TaiShindan 1 reads the K-suffixed arrays, and the Else branch reads the arrays
            ' without K. Both branches must fill taTG 1 to 9 and taTGX/taTGY 1 to 6, because the
            ' lists below read all of them.
            If TaiShindan = 1 Then
                ' In the TaiShindan 1 branch, taTG(1) to taTG(4) fill cells 2 to 5 of ListView3
                ' row 2. Those cells sit under the header names chosen for TaiShindan 1 in row 0.
                taTG(1) = Format(HituyoTAK(startcolumn + 1), Messages.解析寸法の表示フォーマット())
                ' SekisetuTairyoku, JisinTiikiKeisu, JibanBairitu and KonKozoWarimasi are read
                ' without a floor index. Switching floors leaves those four cells of row 2
                ' unchanged.
                taTG(2) = Format(SekisetuTairyoku, Messages.解析寸法の表示フォーマット())
                taTG(3) = Format(JisinTiikiKeisu, Messages.解析寸法の表示フォーマット())
                taTG(4) = Format(JibanBairitu, Messages.解析寸法の表示フォーマット())
                ' taTG(5) shows the larger of TanpenWarimasi and DfTanpenWarimasi unless Check形状割増
                ' is ticked, which forces DfTanpenWarimasi. Ties also show DfTanpenWarimasi. For
                ' example, 1.2 against 1.0 shows 1.2 unticked and 1.0 ticked.
                If maincad.Check形状割増.Checked = False Then
                    If TanpenWarimasi(startcolumn + 1) > DfTanpenWarimasi(startcolumn + 1) Then
                        taTG(5) = Format(TanpenWarimasi(startcolumn + 1), Messages.解析寸法の表示フォーマット())
                    Else
                        taTG(5) = Format(DfTanpenWarimasi(startcolumn + 1), Messages.解析寸法の表示フォーマット())
                    End If
                Else
                    taTG(5) = Format(DfTanpenWarimasi(startcolumn + 1), Messages.解析寸法の表示フォーマット())
                End If

                ' Stored values are divided by 1000 before formatting, so 4550 becomes 4.55.
                ' taTG(7) takes the Y-named value and taTG(8) the X-named one, and they appear in
                ' row 3 in that order.
                taTG(7) = Format(JusinY(startcolumn + 1) / 1000, Messages.数値の表示フォーマット())
                ' taTG(8) goes into row 3 right after the 剛性率 label, and taTG(7) right after the
                ' 塔状比 label, so the two values end up in cells 6 and 2.
                taTG(8) = Format(JusinX(startcolumn + 1) / 1000, Messages.数値の表示フォーマット())

                ' taTG(9) ends up in the sixth visible cell of row 2, ahead of taTG(5) and
                ' taTG(6), even though it is filled after them here.
                taTG(9) = Format(KonKozoWarimasi, Messages.解析寸法の表示フォーマット())

                ' taTGX(1) goes into ListView4 row 0 beside the たて label. It is the only value in
                ' that list formatted with 耐力壁の表示フォーマット, and the only one padded to 13 rather than
                ' 15.
                taTGX(1) = Format(SumKabeKryoriXK(startcolumn + 1), Messages.耐力壁の表示フォーマット())
                ' DanryokuHankeiXK goes unscaled into ListView4 row 1. The centre and distance on
                ' the next lines are divided by 1000, and those scaled values appear in the 剛心Ｘ
                ' and 偏心距離Ｘ rows.
                taTGX(2) = Format(DanryokuHankeiXK(startcolumn + 1), Messages.数値の表示フォーマット())
                ' X rows take the Y-named centre and the X-named distance, and Y rows the reverse.
                ' Swapping them changes which coordinate each list shows.
                taTGX(3) = Format(GosinYK(startcolumn + 1) / 1000, Messages.数値の表示フォーマット())
                taTGX(4) = Format(HensinKyoriXK(startcolumn + 1) / 1000, Messages.数値の表示フォーマット())
                ' taTGX(5) is not placed in ListView4. It appears only in Label17, which is set
                ' from it whichever state Check偏心充足計算 is in.
                taTGX(5) = Format(SumKabeNejiriXK(startcolumn + 1), Messages.解析寸法の表示フォーマット())
                ' HensinRituXK is formatted without scaling and goes into ListView4 row 4, the
                ' last row, beside the 偏心率 label.
                taTGX(6) = Format(HensinRituXK(startcolumn + 1), Messages.数値の表示フォーマット())

                ' The Y side mirrors the X assignments slot for slot. taTGY(1), (2), (3), (4) and
                ' (6) fill ListView5 rows 0 to 4, and taTGY(5) feeds only Label20.
                taTGY(1) = Format(SumKabeKryoriYK(startcolumn + 1), Messages.耐力壁の表示フォーマット())
                taTGY(2) = Format(DanryokuHankeiYK(startcolumn + 1), Messages.数値の表示フォーマット())
                taTGY(3) = Format(GosinXK(startcolumn + 1) / 1000, Messages.数値の表示フォーマット())
                taTGY(4) = Format(HensinKyoriYK(startcolumn + 1) / 1000, Messages.数値の表示フォーマット())
                taTGY(5) = Format(SumKabeNejiriYK(startcolumn + 1), Messages.解析寸法の表示フォーマット())
                taTGY(6) = Format(HensinRituYK(startcolumn + 1), Messages.数値の表示フォーマット())

                ' TaiShindanKOHO 2 splits the wall quantity into walls less columns, and columns
                ' alone. Otherwise the full wall quantity and 雑壁 are shown side by side, and this
                ' branch does not reduce the wall figure by 雑壁.
                If TaiShindanKOHO = 2 Then
                    安全率X(0) = Format(SumKabeRyoXK(startcolumn + 1) - SumHasiraRyoXK(startcolumn + 1), Messages.解析寸法の表示フォーマット())
                    安全率X(1) = Format(SumHasiraRyoXK(startcolumn + 1), Messages.解析寸法の表示フォーマット())
                Else
                    安全率X(0) = Format(SumKabeRyoXK(startcolumn + 1), Messages.解析寸法の表示フォーマット())
                    安全率X(1) = Format(SumZatuKabeRyoXK(startcolumn + 1), Messages.解析寸法の表示フォーマット())
                End If
                安全率X(2) = Format(HaitiTeigenX(startcolumn + 1), Messages.数値の表示フォーマット())
                ' The fixed message replaces the value only when RekkaHokyoChk is set and
                ' WWWRekaTeigen exceeds 0.9; at exactly 0.9 the number is shown. The same
                ' WWWRekaTeigen feeds both X and Y.
                If RekkaHokyoChk And WWWRekaTeigen > 0.9 Then
                    安全率X(3) = Messages.比較偏心率梁強制的に適用()
                Else
                    安全率X(3) = Format(WWWRekaTeigen, Messages.解析寸法の表示フォーマット())
                End If

                ' For example, under TaiShindanKOHO 2, a Y wall quantity of 10 and a column
                ' quantity of 3 put 7 in 安全率Y(0) and 3 in 安全率Y(1) before formatting. With
                ' Check偏心充足計算 ticked, the ListView9 step later subtracts the reparsed 3 again,
                ' leaving 4 in the list. Label19 still takes the 7.
                If TaiShindanKOHO = 2 Then
                    安全率Y(0) = Format(SumKabeRyoYK(startcolumn + 1) - SumHasiraRyoYK(startcolumn + 1), Messages.解析寸法の表示フォーマット())
                    安全率Y(1) = Format(SumHasiraRyoYK(startcolumn + 1), Messages.解析寸法の表示フォーマット())
                Else
                    安全率Y(0) = Format(SumKabeRyoYK(startcolumn + 1), Messages.解析寸法の表示フォーマット())
                    安全率Y(1) = Format(SumZatuKabeRyoYK(startcolumn + 1), Messages.解析寸法の表示フォーマット())
                End If
                安全率Y(2) = Format(HaitiTeigenY(startcolumn + 1), Messages.数値の表示フォーマット())
                ' Neither WWWRekaTeigen nor RekkaHokyoChk has a floor index, so under TaiShindan 1
                ' every floor gets the same slot 3 text. For example, 0.95 shows the fixed message
                ' when RekkaHokyoChk is set and the number when it is not.
                If RekkaHokyoChk And WWWRekaTeigen > 0.9 Then
                    安全率Y(3) = Messages.比較偏心率梁強制的に適用()
                Else
                    安全率Y(3) = Format(WWWRekaTeigen, Messages.解析寸法の表示フォーマット())
                End If
            Else
                ' Outside TaiShindan 1, with TaiShindanKOHO other than 2, 安全率X(0) and 安全率Y(0) are
                ' the wall quantity less 雑壁. The TaiShindan 1 branch shows the full wall quantity
                ' there instead.
                If TaiShindanKOHO = 2 Then
                    安全率X(0) = Format(SumKabeRyoXK(startcolumn + 1) - SumHasiraRyoXK(startcolumn + 1), Messages.解析寸法の表示フォーマット())
                    安全率Y(0) = Format(SumKabeRyoYK(startcolumn + 1) - SumHasiraRyoYK(startcolumn + 1), Messages.解析寸法の表示フォーマット())
                    安全率X(1) = Format(SumHasiraRyoXK(startcolumn + 1), Messages.解析寸法の表示フォーマット())
                    安全率Y(1) = Format(SumHasiraRyoYK(startcolumn + 1), Messages.解析寸法の表示フォーマット())
                Else
                    安全率X(0) = Format(SumKabeRyoXK(startcolumn + 1) - SumZatuKabeRyoXK(startcolumn + 1), Messages.解析寸法の表示フォーマット())
                    安全率Y(0) = Format(SumKabeRyoYK(startcolumn + 1) - SumZatuKabeRyoYK(startcolumn + 1), Messages.解析寸法の表示フォーマット())
                    安全率X(1) = Format(SumZatuKabeRyoXK(startcolumn + 1), Messages.解析寸法の表示フォーマット())
                    安全率Y(1) = Format(SumZatuKabeRyoYK(startcolumn + 1), Messages.解析寸法の表示フォーマット())
                End If

                ' TairyokuKeisan 1 or 11 takes the first two factors from HituyoQD columns 12 and
                ' 15, with column 15 in the number format. Other values show HituyoTAK and
                ' SekisetuTairyoku, as the TaiShindan 1 branch does.
                If TairyokuKeisan = 1 Or TairyokuKeisan = 11 Then
                    ' In this branch, taTG(1) comes from column 12 of the floor's HituyoQD row
                    ' rather than from HituyoTAK. The second cell of ListView3 row 2 therefore
                    ' changes source with TairyokuKeisan, while the header above it changes only
                    ' with TaiShindan.
                    taTG(1) = Format(HituyoQD(startcolumn + 1, 12), Messages.解析寸法の表示フォーマット())
                    taTG(2) = Format(HituyoQD(startcolumn + 1, 15), Messages.数値の表示フォーマット())
                    ' taTG(3) to taTG(9), apart from taTG(6), are filled here exactly as in the
                    ' TaiShindan 1 branch and in the Else just below. The three copies have to
                    ' stay the same for a given cell to hold the same quantity across modes.
                    taTG(3) = Format(JisinTiikiKeisu, Messages.解析寸法の表示フォーマット())
                    taTG(4) = Format(JibanBairitu, Messages.解析寸法の表示フォーマット())
                    If maincad.Check形状割増.Checked = False Then
                        If TanpenWarimasi(startcolumn + 1) > DfTanpenWarimasi(startcolumn + 1) Then
                            taTG(5) = Format(TanpenWarimasi(startcolumn + 1), Messages.解析寸法の表示フォーマット())
                        Else
                            taTG(5) = Format(DfTanpenWarimasi(startcolumn + 1), Messages.解析寸法の表示フォーマット())
                        End If
                    Else
                        taTG(5) = Format(DfTanpenWarimasi(startcolumn + 1), Messages.解析寸法の表示フォーマット())
                    End If

                    taTG(7) = Format(JusinY(startcolumn + 1) / 1000, Messages.数値の表示フォーマット())
                    taTG(8) = Format(JusinX(startcolumn + 1) / 1000, Messages.数値の表示フォーマット())

                    taTG(9) = Format(KonKozoWarimasi, Messages.解析寸法の表示フォーマット())
                Else
                    'X方向の最低必要耐力
                    taTG(1) = Format(HituyoTAK(startcolumn + 1), Messages.解析寸法の表示フォーマット())
                    ' In this Else, taTG(2) is SekisetuTairyoku in the 解析寸法 format. The 1 or 11
                    ' branch formats HituyoQD column 15 with the number format instead, so cell 3
                    ' can change both source and precision when TairyokuKeisan changes.
                    taTG(2) = Format(SekisetuTairyoku, Messages.解析寸法の表示フォーマット())
                    taTG(3) = Format(JisinTiikiKeisu, Messages.解析寸法の表示フォーマット())
                    taTG(4) = Format(JibanBairitu, Messages.解析寸法の表示フォーマット())
                    If maincad.Check形状割増.Checked = False Then
                        If TanpenWarimasi(startcolumn + 1) > DfTanpenWarimasi(startcolumn + 1) Then
                            taTG(5) = Format(TanpenWarimasi(startcolumn + 1), Messages.解析寸法の表示フォーマット())
                        Else
                            taTG(5) = Format(DfTanpenWarimasi(startcolumn + 1), Messages.解析寸法の表示フォーマット())
                        End If
                    Else
                        taTG(5) = Format(DfTanpenWarimasi(startcolumn + 1), Messages.解析寸法の表示フォーマット())
                    End If

                    taTG(7) = Format(JusinY(startcolumn + 1) / 1000, Messages.数値の表示フォーマット())
                    taTG(8) = Format(JusinX(startcolumn + 1) / 1000, Messages.数値の表示フォーマット())

                    taTG(9) = Format(KonKozoWarimasi, Messages.解析寸法の表示フォーマット())
                End If

                ' From here on, this branch reads the arrays without K for the direction lists
                ' whatever TairyokuKeisan is. ListView4 and ListView5 therefore depend on
                ' TaiShindan but not on TairyokuKeisan.
                taTGX(1) = Format(SumKabeKryoriX(startcolumn + 1), Messages.耐力壁の表示フォーマット())
                taTGX(2) = Format(DanryokuHankeiX(startcolumn + 1), Messages.数値の表示フォーマット())
                ' The X list takes GosinY and the Y list below takes GosinX, each divided by 1000
                ' as in the K branch. For example, 3640 becomes 3.64.
                taTGX(3) = Format(GosinY(startcolumn + 1) / 1000, Messages.数値の表示フォーマット())
                taTGX(4) = Format(HensinKyoriX(startcolumn + 1) / 1000, Messages.数値の表示フォーマット())
                ' taTGX(5) uses 耐力壁の表示フォーマット here but 解析寸法の表示フォーマット in the TaiShindan 1 branch, so
                ' the two modes can show different precision for the same cell; taTGY(5) follows
                ' the same split.
                taTGX(5) = Format(SumKabeNejiriX(startcolumn + 1), Messages.耐力壁の表示フォーマット())
                ' HensinRituX goes to ListView4 row 4. The 安全率X(2) and 安全率X(3) slots filled after
                ' the Y lines come from GoseiTeigenX column 3 and FepHensinX. Under TaiShindan 1
                ' they come from HaitiTeigenX and WWWRekaTeigen.
                taTGX(6) = Format(HensinRituX(startcolumn + 1), Messages.数値の表示フォーマット())

                ' taTGY(1) to taTGY(6) mirror the X slots and read the Y-named arrays, apart from
                ' taTGY(3), which takes GosinX.
                taTGY(1) = Format(SumKabeKryoriY(startcolumn + 1), Messages.耐力壁の表示フォーマット())
                taTGY(2) = Format(DanryokuHankeiY(startcolumn + 1), Messages.数値の表示フォーマット())
                taTGY(3) = Format(GosinX(startcolumn + 1) / 1000, Messages.数値の表示フォーマット())
                taTGY(4) = Format(HensinKyoriY(startcolumn + 1) / 1000, Messages.数値の表示フォーマット())
                taTGY(5) = Format(SumKabeNejiriY(startcolumn + 1), Messages.耐力壁の表示フォーマット())
                taTGY(6) = Format(HensinRituY(startcolumn + 1), Messages.数値の表示フォーマット())

                安全率X(2) = Format(GoseiTeigenX(startcolumn + 1, 3), Messages.数値の表示フォーマット())
                安全率X(3) = Format(FepHensinX(startcolumn + 1), Messages.数値の表示フォーマット())
                安全率Y(2) = Format(GoseiTeigenY(startcolumn + 1, 3), Messages.数値の表示フォーマット())
                安全率Y(3) = Format(FepHensinY(startcolumn + 1), Messages.数値の表示フォーマット())
            End If

            ' And binds tighter than Or, so this reads as (floor 1 with Check非木造割増1) or (floor 2
            ' with Check非木造割増2). The third floor never hides these groups.
            If startcolumn = 0 And maincad.Check非木造割増1.Checked = True Or startcolumn = 1 And maincad.Check非木造割増2.Checked = True Then
                ' Only visibility changes here. The values for the lists inside these groups are
                ' still computed and written whether or not the groups are shown.
                GroupBox4.Visible = False
                GroupBox5.Visible = False
                GroupBox6.Visible = False
                GroupBox7.Visible = False
                GroupBox8.Visible = False
            Else
                ' Visibility persists on the form from one run to the next, so the groups have to
                ' be made visible again here. Without this branch, moving from floor 1 with
                ' Check非木造割増1 ticked to floor 3 would keep them hidden.
                GroupBox4.Visible = True
                GroupBox5.Visible = True
                GroupBox6.Visible = True
                GroupBox7.Visible = True
                GroupBox8.Visible = True
            End If

            '''''''''''''''''''''''''''''
            'ListView3 筋違変位角計算リストボックス
            '''''''''''''''''''''''''''''
            ListView3.Clear()
            ' The first column is 1 pixel wide because every row is added with an empty item text;
            ' all visible values live in SubItems.
            ListView3.Columns.Add("", 1, HorizontalAlignment.Left)
            ' Eight 84-pixel value columns follow the 1-pixel first column, one for each of the
            ' eight cells in the header and data rows.
            ListView3.Columns.Add("", 84, HorizontalAlignment.Center)
            ListView3.Columns.Add("", 84, HorizontalAlignment.Center)
            ListView3.Columns.Add("", 84, HorizontalAlignment.Center)
            ListView3.Columns.Add("", 84, HorizontalAlignment.Center)
            ListView3.Columns.Add("", 84, HorizontalAlignment.Center)
            ListView3.Columns.Add("", 84, HorizontalAlignment.Center)
            ListView3.Columns.Add("", 84, HorizontalAlignment.Center)
            ListView3.Columns.Add("", 84, HorizontalAlignment.Center)

            ' Rows 0 and 1 are header rows, and only TaiShindan 1 or 2 adds them. The data rows
            ' below are addressed as Items(2) and Items(3), which assumes both header rows exist,
            ' so TaiShindan must be 1 or 2 by this point.
            If TaiShindan = 2 Then
                ' In the TaiShindan 2 header row, cells 2 and 3 carry 偏心寸法 and 横補正係数, where
                ' TaiShindan 1 uses 必要壁量比率 and 地震力確認. The other six header cells are the same in
                ' both modes.
                ListView3.Items.Add("")
                ListView3.Items(0).SubItems.Add(Messages.非木造割増x())
                ListView3.Items(0).SubItems.Add(Messages.偏心寸法())
                ListView3.Items(0).SubItems.Add(Messages.横補正係数())
                ListView3.Items(0).SubItems.Add(Messages.地震時割増())
                ListView3.Items(0).SubItems.Add(Messages.建物基礎())
                ListView3.Items(0).SubItems.Add(Messages.局所的割増率())
                ListView3.Items(0).SubItems.Add(Messages.スパン割増())
                ListView3.Items(0).SubItems.Add(Messages.建物補正係数())
                ' The Control background colour marks the two header rows. Data rows keep the
                ' list's default colour.
                ListView3.Items(0).BackColor = System.Drawing.Color.FromKnownColor(Drawing.KnownColor.Control)
                ' Kouzoutai is compared exactly with 1, 1.25 and 1.5. Any other value leaves
                ' keisan as its initial empty string, which gives an empty cell in row 1.
                If Kouzoutai = 1 Then
                    ' keisan is set here only for row 1, cell 3. The per-wall loops later begin
                    ' each row by assigning keisan the formatted position, so this text does not
                    ' carry into ListView1 or ListView2.
                    keisan = Messages.柱脚充足()
                ElseIf Kouzoutai = 1.25 Then
                    keisan = Messages.柱脚軸検討()
                ElseIf Kouzoutai = 1.5 Then
                    keisan = Messages.柱脚必要()
                End If
                ' Row 1 has eight cells to line up with row 0. The two empty strings keep 短期設計荷重
                ' in cell 6 and 柱間隔補正係数 in cell 8.
                ListView3.Items.Add("")
                ListView3.Items(1).SubItems.Add(Messages.標準地面積())
                ListView3.Items(1).SubItems.Add(Messages.基礎高さ())
                ListView3.Items(1).SubItems.Add(keisan)
                ListView3.Items(1).SubItems.Add(Messages.基礎断面())
                ListView3.Items(1).SubItems.Add("")
                ListView3.Items(1).SubItems.Add(Messages.短期設計荷重())
                ListView3.Items(1).SubItems.Add("")
                ListView3.Items(1).SubItems.Add(Messages.柱間隔補正係数())
                ListView3.Items(1).BackColor = System.Drawing.Color.FromKnownColor(Drawing.KnownColor.Control)
            ElseIf TaiShindan = 1 Then
                ' Under TaiShindan 1, row 1 does not depend on Kouzoutai. Cells 2 and 3 both show
                ' 基礎高さ確認, and keisan is not used in this branch.
                ListView3.Items.Add("")
                ListView3.Items(0).SubItems.Add(Messages.非木造割増x())
                ListView3.Items(0).SubItems.Add(Messages.必要壁量比率())
                ListView3.Items(0).SubItems.Add(Messages.地震力確認())
                ListView3.Items(0).SubItems.Add(Messages.地震時割増())
                ListView3.Items(0).SubItems.Add(Messages.建物基礎())
                ListView3.Items(0).SubItems.Add(Messages.局所的割増率())
                ListView3.Items(0).SubItems.Add(Messages.スパン割増())
                ListView3.Items(0).SubItems.Add(Messages.建物補正係数())
                ListView3.Items(0).BackColor = System.Drawing.Color.FromKnownColor(Drawing.KnownColor.Control)

                ListView3.Items.Add("")
                ListView3.Items(1).SubItems.Add(Messages.標準地面積())
                ListView3.Items(1).SubItems.Add(Messages.基礎高さ確認())
                ListView3.Items(1).SubItems.Add(Messages.基礎高さ確認())
                ListView3.Items(1).SubItems.Add(Messages.基礎断面())
                ListView3.Items(1).SubItems.Add("")
                ListView3.Items(1).SubItems.Add(Messages.短期設計荷重())
                ListView3.Items(1).SubItems.Add("")
                ListView3.Items(1).SubItems.Add(Messages.柱間隔補正係数())
                ListView3.Items(1).BackColor = System.Drawing.Color.FromKnownColor(Drawing.KnownColor.Control)
            End If

            ' Row 2 is added whatever TaiShindan is, and its eight cells are taTG values in the
            ' order below.
            ListView3.Items.Add("")
            ' Row 2 must line up with the header rows: taTG(9) sits between taTG(4) and taTG(5),
            ' so the cell order is not the index order.
            ListView3.Items(2).SubItems.Add(taTG(0))
            ListView3.Items(2).SubItems.Add(taTG(1))
            ListView3.Items(2).SubItems.Add(taTG(2))
            ListView3.Items(2).SubItems.Add(taTG(3))
            ListView3.Items(2).SubItems.Add(taTG(4))
            ' This alignment puts taTG(9) under the 局所的割増率 header, taTG(5) under スパン割増 and taTG(6)
            ' under 建物補正係数.
            ListView3.Items(2).SubItems.Add(taTG(9))
            ListView3.Items(2).SubItems.Add(taTG(5))
            ListView3.Items(2).SubItems.Add(taTG(6))

            ' Row 3 holds two label and value pairs. The 塔状比 label and taTG(7) fill cells 1 and 2,
            ' two blanks follow, then the 剛性率 label and taTG(8) fill cells 5 and 6. The last two
            ' cells depend on Kouzoutai.
            ListView3.Items.Add("")
            ListView3.Items(3).SubItems.Add(Messages.塔状比())
            ListView3.Items(3).SubItems.Add(taTG(7))
            ListView3.Items(3).SubItems.Add("")
            ListView3.Items(3).SubItems.Add("")
            ListView3.Items(3).SubItems.Add(Messages.剛性率())
            ListView3.Items(3).SubItems.Add(taTG(8))
            ' For a Kouzoutai other than 1, 1.25 or 1.5, row 3 gets two fewer cells than the
            ' header rows.
            If Kouzoutai = 1.5 Then
                ' Kouzoutai 1.5 and 1.25 share the 筋違変位 label in cell 7 and differ only in cell 8.
                ' Kouzoutai 1 fills both cells with empty strings, so the row still has eight
                ' cells.
                ListView3.Items(3).SubItems.Add(Messages.筋違変位())
                ListView3.Items(3).SubItems.Add(Messages.筋違検討())
            ElseIf Kouzoutai = 1.25 Then
                ListView3.Items(3).SubItems.Add(Messages.筋違変位())
                ListView3.Items(3).SubItems.Add(Messages.筋違軸力検討())
            ElseIf Kouzoutai = 1 Then
                ListView3.Items(3).SubItems.Add("")
                ListView3.Items(3).SubItems.Add("")
            End If

            ' Label16 is filled here, before 安全率X(0) is reduced again for ListView8. With
            ' Check偏心充足計算 on, the label and the list can therefore show different figures.
            If maincad.Check偏心充足計算.Checked Then '2016/8
                Label16.Text = 安全率X(0)
            Else
                ' With the check unticked, the label shows taTGX(0), which under TaiShindan 1
                ' includes 雑壁.
                Label16.Text = taTGX(0)
            End If
            ' Label17 takes taTGX(5) in both states of Check偏心充足計算, so Label16 is the only one of
            ' the pair that switches source.
            Label17.Text = taTGX(5)

            '''''''''''''''''''''''''''''
            'ListView4 X方向計算判定ListView
            '''''''''''''''''''''''''''''
            ListView4.Clear()
            ' Clear removes the columns as well as the items, which is why the three columns are
            ' added again on every run.
            ListView4.Columns.Add("", 1, HorizontalAlignment.Left)
            ListView4.Columns.Add("", 145, HorizontalAlignment.Left)
            ListView4.Columns.Add("", 188, HorizontalAlignment.Left)

            ' Five rows follow, each holding a label from Messages and one padded value. Rows are
            ' addressed by position, so inserting a row means renumbering the Items indexes that
            ' come after it.
            ListView4.Items.Add("")
            ListView4.Items(0).SubItems.Add(Messages.たて())
            ' PadLeft pads to 13 or 15 characters so the numbers sit to the right inside a
            ' left-aligned column; text already longer is left as is.
            ListView4.Items(0).SubItems.Add(taTGX(1).PadLeft(13))
            ListView4.Items.Add("")
            ListView4.Items(1).SubItems.Add(Messages.耐力壁変形())
            ListView4.Items(1).SubItems.Add(taTGX(2).PadLeft(15))
            ListView4.Items.Add("")
            ListView4.Items(2).SubItems.Add(Messages.剛心Ｘ())
            ListView4.Items(2).SubItems.Add(taTGX(3).PadLeft(15))
            ListView4.Items.Add("")
            ListView4.Items(3).SubItems.Add(Messages.偏心距離Ｘ())
            ListView4.Items(3).SubItems.Add(taTGX(4).PadLeft(15))
            ListView4.Items.Add("")
            ListView4.Items(4).SubItems.Add(Messages.偏心率())
            ListView4.Items(4).SubItems.Add(taTGX(6).PadLeft(15))

            ' As with Label16, Label19 takes 安全率Y(0) before the ListView9 reduction below.
            If maincad.Check偏心充足計算.Checked Then '2016/8
                Label19.Text = 安全率Y(0)
            Else
                Label19.Text = taTGY(0)
            End If
            ' Label20 mirrors Label17, taking taTGY(5) in both states of the check.
            Label20.Text = taTGY(5)

            '''''''''''''''''''''''''''''
            'ListView5 Y方向計算判定ListView
            '''''''''''''''''''''''''''''
            ListView5.Clear()
            ' ListView5 uses the same three widths as ListView4, so padded values line up the same
            ' way in both.
            ListView5.Columns.Add("", 1, HorizontalAlignment.Left)
            ListView5.Columns.Add("", 145, HorizontalAlignment.Left)
            ListView5.Columns.Add("", 188, HorizontalAlignment.Left)

            ' The rows follow ListView4's order, with the よこ, 剛心Ｙ and 偏心距離Ｙ labels in place of the
            ' X ones.
            ListView5.Items.Add("")
            ListView5.Items(0).SubItems.Add(Messages.よこ())
            ListView5.Items(0).SubItems.Add(taTGY(1).PadLeft(13))
            ListView5.Items.Add("")
            ListView5.Items(1).SubItems.Add(Messages.耐力壁変形())
            ListView5.Items(1).SubItems.Add(taTGY(2).PadLeft(15))
            ListView5.Items.Add("")
            ListView5.Items(2).SubItems.Add(Messages.剛心Ｙ())
            ListView5.Items(2).SubItems.Add(taTGY(3).PadLeft(15))
            ListView5.Items.Add("")
            ListView5.Items(3).SubItems.Add(Messages.偏心距離Ｙ())
            ListView5.Items(3).SubItems.Add(taTGY(4).PadLeft(15))
            ListView5.Items.Add("")
            ListView5.Items(4).SubItems.Add(Messages.偏心率())
            ListView5.Items(4).SubItems.Add(taTGY(6).PadLeft(15))

            '''''''''''''''''''''''''''''
            'ListView8  X方向計算ListView
            '''''''''''''''''''''''''''''
            ListView8.Clear()
            ' Six value columns follow the 1-pixel one: four of 55 pixels, then 60 and 50. Their
            ' count matches the six 安全率X slots placed in row 2.
            ListView8.Columns.Add("", 1, HorizontalAlignment.Left)
            ListView8.Columns.Add("", 55, HorizontalAlignment.Center)
            ListView8.Columns.Add("", 55, HorizontalAlignment.Center)
            ListView8.Columns.Add("", 55, HorizontalAlignment.Center)
            ListView8.Columns.Add("", 55, HorizontalAlignment.Center)
            ListView8.Columns.Add("", 60, HorizontalAlignment.Center)
            ListView8.Columns.Add("", 50, HorizontalAlignment.Center)

            ' Two header rows come first, so the values land in Items(2). Unlike ListView3, these
            ' header rows are added in every mode.
            ListView8.Items.Add("")
            ListView8.Items(0).SubItems.Add(Messages.壁量())
            ListView8.Items(0).SubItems.Add(Messages.筋違などに負担する軸組長さ())
            ListView8.Items(0).SubItems.Add(Messages.長さ倍率())
            ListView8.Items(0).SubItems.Add(Messages.存在率())
            ListView8.Items(0).SubItems.Add(Messages.存在壁量())
            ListView8.Items(0).SubItems.Add(Messages.充足率())
            ListView8.Items(0).BackColor = System.Drawing.Color.FromKnownColor(Drawing.KnownColor.Control)
            ListView8.Items.Add("")
            ListView8.Items(1).SubItems.Add(Messages.量当たり耐力())
            ListView8.Items(1).SubItems.Add(Messages.偏心率悪化率())
            ListView8.Items(1).SubItems.Add(Messages.施工状態低減())
            ListView8.Items(1).SubItems.Add(Messages.平面混構造低減())
            ListView8.Items(1).SubItems.Add(Messages.立面混構造低減())
            ' The empty cell keeps row 1 at six visible cells, matching row 0 and the data row.
            ListView8.Items(1).SubItems.Add("")
            ListView8.Items(1).BackColor = System.Drawing.Color.FromKnownColor(Drawing.KnownColor.Control)

            ' Subtracts 安全率X(1) from 安全率X(0) by reparsing their formatted text, so it works on the
            ' displayed, already rounded values. Val stops at the first character it cannot read
            ' as part of a number, so a format that adds group separators would cut the operand
            ' short.
            If maincad.Check偏心充足計算.Checked Then '2016/8
                安全率X(0) = Format(Val(安全率X(0)) - Val(安全率X(1)), Messages.解析寸法の表示フォーマット()) '2016/8
            End If

            ' Row 2 receives 安全率X(0) to 安全率X(5) in slot order. For example, with the check ticked,
            ' a slot 0 text of 12.50 and a slot 1 text of 2.00 leave 10.5 in slot 0 before
            ' formatting.
            ListView8.Items.Add("")
            ListView8.Items(2).SubItems.Add(安全率X(0))
            ListView8.Items(2).SubItems.Add(安全率X(1))
            ListView8.Items(2).SubItems.Add(安全率X(2))
            ListView8.Items(2).SubItems.Add(安全率X(3))
            ListView8.Items(2).SubItems.Add(安全率X(4))
            ListView8.Items(2).SubItems.Add(安全率X(5))

            '''''''''''''''''''''''''''''
            'ListView9  Y方向計算ListView
            '''''''''''''''''''''''''''''
            ListView9.Clear()
            ' ListView9 uses the same six widths as ListView8, so the X and Y rows line up column
            ' for column.
            ListView9.Columns.Add("", 1, HorizontalAlignment.Left)
            ListView9.Columns.Add("", 55, HorizontalAlignment.Center)
            ListView9.Columns.Add("", 55, HorizontalAlignment.Center)
            ListView9.Columns.Add("", 55, HorizontalAlignment.Center)
            ListView9.Columns.Add("", 55, HorizontalAlignment.Center)
            ListView9.Columns.Add("", 60, HorizontalAlignment.Center)
            ListView9.Columns.Add("", 50, HorizontalAlignment.Center)

            ' The header rows are the same as ListView8's and come in the same order.
            ListView9.Items.Add("")
            ListView9.Items(0).SubItems.Add(Messages.壁量())
            ListView9.Items(0).SubItems.Add(Messages.筋違などに負担する軸組長さ())
            ListView9.Items(0).SubItems.Add(Messages.長さ倍率())
            ListView9.Items(0).SubItems.Add(Messages.存在率())
            ListView9.Items(0).SubItems.Add(Messages.存在壁量())
            ListView9.Items(0).SubItems.Add(Messages.充足率())
            ListView9.Items(0).BackColor = System.Drawing.Color.FromKnownColor(Drawing.KnownColor.Control)
            ListView9.Items.Add("")
            ListView9.Items(1).SubItems.Add(Messages.量当たり耐力())
            ListView9.Items(1).SubItems.Add(Messages.偏心率悪化率())
            ListView9.Items(1).SubItems.Add(Messages.施工状態低減())
            ListView9.Items(1).SubItems.Add(Messages.平面混構造低減())
            ListView9.Items(1).SubItems.Add(Messages.立面混構造低減())
            ListView9.Items(1).SubItems.Add("")
            ListView9.Items(1).BackColor = System.Drawing.Color.FromKnownColor(Drawing.KnownColor.Control)
            ' Same reduction for Y as for X, on the formatted text.
            If maincad.Check偏心充足計算.Checked Then '2016/8
                安全率Y(0) = Format(Val(安全率Y(0)) - Val(安全率Y(1)), Messages.解析寸法の表示フォーマット()) '2016/8
            End If
            ' When HituyoTairyoku is zero or less, slot 5 holds an empty string, so the last cell
            ' of this row is blank.
            ListView9.Items.Add("")
            ListView9.Items(2).SubItems.Add(安全率Y(0))
            ListView9.Items(2).SubItems.Add(安全率Y(1))
            ListView9.Items(2).SubItems.Add(安全率Y(2))
            ListView9.Items(2).SubItems.Add(安全率Y(3))
            ListView9.Items(2).SubItems.Add(安全率Y(4))
            ListView9.Items(2).SubItems.Add(安全率Y(5))

        End If

        ' Both per-wall lists are cleared on every run, so Items(i) in the loops below addresses
        ' the row added in the same pass.
        ListView1.Items.Clear()
        ' Items.Clear keeps the columns of ListView1 and ListView2, unlike the Clear calls on the
        ' summary lists, so only the rows are rebuilt here. This step sits outside the startcolumn
        ' < 3 block, yet the early Exit Sub above still skips it.
        ListView2.Items.Clear()

        '''''''''''''''''''''''''''''
        '耐力壁集計表示
        '''''''''''''''''''''''''''''
        Select Case startcolumn
            ' Each floor case has its own pair of loops over its own tables. The loops differ in
            ' the table names, the row counts and how field 22 is handled.
            Case 0

                ' Row i of ListView1 shows data row i + 1, since the data arrays start at 1.
                ' Items(i) is the row just added only because ListView1 was cleared first. A count
                ' of zero adds no rows.
                For i = 0 To KabeMaisuDataX(1) - 1
                    ' Each row gets the empty item text and then six cells, in this order:
                    ' position, name, value, length, field 20, and strength.
                    ListView1.Items.Add("")
                    ' Field 0 is divided by 1000 for the first visible cell, so 1820 becomes 1.82.
                    keisan = Format((KabeSyuturyokuData1X(i + 1, 0) / 1000), Messages.数値の表示フォーマット())
                    ListView1.Items(i).SubItems.Add(keisan)
                    ' Codes 1 to 40 each pick a fixed name. Any other code leaves keisan
                    ' unchanged, and at this point keisan holds the formatted position from the
                    ' line above. That text then flows into the name column unless codes 100, 200
                    ' or 201 override it further down.
                    If KabeSyuturyokuData1X(i + 1, 1) = 1 Then keisan = Messages.耐力要素壁()
                    ' Field 1 is the code. Any code not listed here, and not 100, 200 or 201,
                    ' leaves the name cell starting with the same text as the position cell,
                    ' followed by whatever suffixes the mode adds.
                    If KabeSyuturyokuData1X(i + 1, 1) = 2 Then keisan = Messages.耐力要素筋交３０()
                    If KabeSyuturyokuData1X(i + 1, 1) = 3 Then keisan = Messages.耐力要素筋交４５()
                    If KabeSyuturyokuData1X(i + 1, 1) = 4 Then keisan = Messages.耐力要素筋交９０()
                    If KabeSyuturyokuData1X(i + 1, 1) = 5 Then keisan = Messages.耐力要素真壁()
                    If KabeSyuturyokuData1X(i + 1, 1) = 6 Then keisan = Messages.耐力要素片筋交たすき掛()
                    If KabeSyuturyokuData1X(i + 1, 1) = 7 Then keisan = Messages.耐力要素ローコス１()
                    If KabeSyuturyokuData1X(i + 1, 1) = 8 Then keisan = Messages.耐力要素ローコス２()
                    If KabeSyuturyokuData1X(i + 1, 1) = 9 Then keisan = Messages.耐力要素ローコス破風()
                    If KabeSyuturyokuData1X(i + 1, 1) = 10 Then keisan = Messages.耐力要素真壁たすき()
                    If KabeSyuturyokuData1X(i + 1, 1) = 11 Then keisan = Messages.耐力要素筋交ザンバラ()
                    If KabeSyuturyokuData1X(i + 1, 1) = 12 Then keisan = Messages.旧規定片筋交い()
                    If KabeSyuturyokuData1X(i + 1, 1) = 13 Then keisan = Messages.耐力要素筋交たすき()
                    If KabeSyuturyokuData1X(i + 1, 1) = 14 Then keisan = Messages.耐力要素1000kgf1m改定()
                    If KabeSyuturyokuData1X(i + 1, 1) = 15 Then keisan = Messages.耐力要素筋交二重筋()
                    If KabeSyuturyokuData1X(i + 1, 1) = 16 Then keisan = Messages.耐力要素木造モーメント()
                    If KabeSyuturyokuData1X(i + 1, 1) = 17 Then keisan = Messages.耐力要素鉄筋棒鋼筋交()
                    If KabeSyuturyokuData1X(i + 1, 1) = 18 Then keisan = Messages.耐力要素木鉄混構造２()
                    If KabeSyuturyokuData1X(i + 1, 1) = 19 Then keisan = Messages.片側大開口２点５ｍ未満()
                    If KabeSyuturyokuData1X(i + 1, 1) = 20 Then keisan = Messages.片側大開口２点５ｍ以上()
                    If KabeSyuturyokuData1X(i + 1, 1) = 21 Then keisan = Messages.両側大開口２点５ｍ未満()
                    If KabeSyuturyokuData1X(i + 1, 1) = 22 Then keisan = Messages.両側大開口２点５ｍ以上()
                    If KabeSyuturyokuData1X(i + 1, 1) = 23 Then keisan = Messages.延長１ｍ未満()
                    If KabeSyuturyokuData1X(i + 1, 1) = 24 Then keisan = Messages.延長１ｍ以上()
                    If KabeSyuturyokuData1X(i + 1, 1) = 25 Then keisan = Messages.袖壁()
                    If KabeSyuturyokuData1X(i + 1, 1) = 26 Then keisan = Messages.袖壁筋交着き()
                    If KabeSyuturyokuData1X(i + 1, 1) = 27 Then keisan = Messages.二方向筋交い１ｍ未満袖壁()
                    If KabeSyuturyokuData1X(i + 1, 1) = 28 Then keisan = Messages.二方向筋交い１ｍ以上袖壁()
                    If KabeSyuturyokuData1X(i + 1, 1) = 29 Then keisan = Messages.袖壁オリジナル筋交い２から３倍()
                    If KabeSyuturyokuData1X(i + 1, 1) = 30 Then keisan = Messages.袖壁オリジナル筋交い２倍未満()
                    If KabeSyuturyokuData1X(i + 1, 1) = 31 Then keisan = Messages.柱とまぐさに囲まれた１ｍ以下の腰壁()
                    If KabeSyuturyokuData1X(i + 1, 1) = 32 Then keisan = Messages.柱とまぐさに囲まれた１ｍ以上１点５ｍ以下の腰壁()
                    If KabeSyuturyokuData1X(i + 1, 1) = 33 Then keisan = Messages.柱とまぐさに囲まれた１点５ｍ以上の大きな腰壁()
                    If KabeSyuturyokuData1X(i + 1, 1) = 34 Then keisan = Messages.柱とまぐさにかすがい筋交片方の袖壁オリジナル()
                    If KabeSyuturyokuData1X(i + 1, 1) = 35 Then keisan = Messages.柱とまぐさに囲まれて筋交二重１ｍ未満()
                    If KabeSyuturyokuData1X(i + 1, 1) = 36 Then keisan = Messages.柱とまぐさに囲まれて筋交二重１ｍ以上()
                    If KabeSyuturyokuData1X(i + 1, 1) = 37 Then keisan = Messages.軸組筋交二重１ｍ未満()
                    If KabeSyuturyokuData1X(i + 1, 1) = 38 Then keisan = Messages.軸組筋交二重１ｍ以上()
                    If KabeSyuturyokuData1X(i + 1, 1) = 39 Then keisan = Messages.土塗壁奥行３０cm()
                    ' These are separate If statements rather than an ElseIf chain, so field 1 is
                    ' compared 40 times for each row. Each test checks a different value, so at
                    ' most one of them assigns keisan.
                    If KabeSyuturyokuData1X(i + 1, 1) = 40 Then keisan = Messages.土塗壁奥行９０cm()
                    ' TaiShindan 2 appends fields 16, 12, 13 and 18 as digits. Str puts a leading
                    ' space before non-negative numbers, which Trim removes, and always writes the
                    ' decimal point as a period. Field 22 is appended only when it differs from
                    ' KisoBunRui.
                    If TaiShindan = 2 Then
                        ' For example, fields 16, 12, 13 and 18 holding 2, 1, 2 and 0 append 2120.
                        ' A value such as 1.5 appends 1.5, and a negative value appends its minus
                        ' sign, so the suffix has no fixed width.
                        keisan = keisan + Trim(Str(KabeSyuturyokuData1X(i + 1, 16))) + Trim(Str(KabeSyuturyokuData1X(i + 1, 12))) + Trim(Str(KabeSyuturyokuData1X(i + 1, 13))) + Trim(Str(KabeSyuturyokuData1X(i + 1, 18)))

                        ' A field 22 equal to KisoBunRui adds nothing. With KisoBunRui at 1, a
                        ' field 22 of 2 appends 2 and a field 22 of 1 appends nothing.
                        If KabeSyuturyokuData1X(i + 1, 22) <> KisoBunRui Then
                            keisan = keisan + Trim(Str(KabeSyuturyokuData1X(i + 1, 22)))
                        End If
                    Else
                        ' In other modes, a positive field 12 replaces the whole name with the
                        ' left- or right-rising brace name chosen by field 13. Field 13 must be 1
                        ' or 2; any other value keeps the text built so far. Otherwise, on the
                        ' first floor, fields 16 and 22 are both appended with no comparison.
                        If Val(KabeSyuturyokuData1X(i + 1, 12)) > 0 Then
                            ' With field 12 positive and field 13 set to 1 or 2, the code name is
                            ' discarded and the brace name takes its place, and no suffix is added
                            ' in this mode.
                            If KabeSyuturyokuData1X(i + 1, 13) = 1 Then keisan = Messages.名称筋交い左上がり()
                            If KabeSyuturyokuData1X(i + 1, 13) = 2 Then keisan = Messages.名称筋交い右上がり()
                        Else
                            ' For example, fields 16 and 22 holding 3 and 1 append 31 to the code
                            ' name. A field 22 of 0 still appends 0, because this branch makes no
                            ' KisoBunRui comparison.
                            keisan = keisan + Trim(Str(KabeSyuturyokuData1X(i + 1, 16)))
                            keisan = keisan + Trim(Str(KabeSyuturyokuData1X(i + 1, 22)))
                        End If
                    End If
                    ' These overrides run after the name and suffixes are built, so for codes 100,
                    ' 200 and 201 that text is discarded. Code 100 only changes the name when
                    ' field 7 is 3 or 30; for other field 7 values the built text stays.
                    If KabeSyuturyokuData1X(i + 1, 1) = 100 Then
                        ' Field 7 of 3 selects 軸力あり筋交い引き側 and 30 selects 軸力あり筋交い押し側. These checks
                        ' look only at code 100 rows.
                        If KabeSyuturyokuData1X(i + 1, 7) = 3 Then keisan = Messages.軸力あり筋交い引き側()
                        If KabeSyuturyokuData1X(i + 1, 7) = 30 Then keisan = Messages.軸力あり筋交い押し側()
                    End If
                    ' Codes 200 and 201 replace the name in both TaiShindan modes, because these
                    ' tests come after the mode branch.
                    If KabeSyuturyokuData1X(i + 1, 1) = 200 Then keisan = Messages.片筋交い押し側()
                    If KabeSyuturyokuData1X(i + 1, 1) = 201 Then keisan = Messages.片筋交い引き側()
                    ' The name goes in as the second visible cell, after the position cell added
                    ' before the code checks.
                    ListView1.Items(i).SubItems.Add(keisan)
                    ' With TaiShindan 2 and a positive field 12, the value column is field 10
                    ' times field 14; for example, 0.91 × 2.5 = 2.275 before formatting. Otherwise
                    ' field 10 is shown alone.
                    If TaiShindan = 2 And KabeSyuturyokuData1X(i + 1, 12) > 0 Then
                        keisan = Format(KabeSyuturyokuData1X(i + 1, 10) * KabeSyuturyokuData1X(i + 1, 14), Messages.解析寸法の表示フォーマット())
                    Else
                        ' This branch covers every TaiShindan other than 2. It also covers
                        ' TaiShindan 2 rows whose field 12 is zero or negative.
                        keisan = Format(KabeSyuturyokuData1X(i + 1, 10), Messages.解析寸法の表示フォーマット())
                    End If
                    ListView1.Items(i).SubItems.Add(keisan)

                    ' Codes 100 and 200 show no length, while code 201 still does. KetaHyojiChk
                    ' only switches the display format of field 2 divided by 1000.
                    If KabeSyuturyokuData1X(i + 1, 1) = 100 Or KabeSyuturyokuData1X(i + 1, 1) = 200 Then
                        ' The empty string still adds a cell, so field 20 and the strength value
                        ' keep their column positions.
                        keisan = ""
                    Else
                        If KetaHyojiChk = True Then
                            ' KetaHyojiChk changes only the format. The value is field 2 over 1000
                            ' either way, so 910 becomes 0.91.
                            keisan = Format((KabeSyuturyokuData1X(i + 1, 2) / 1000), Messages.梁間隔計算法表示フォーマット())
                        Else
                            keisan = Format((KabeSyuturyokuData1X(i + 1, 2) / 1000), Messages.数値の表示フォーマット())
                        End If
                    End If
                    ListView1.Items(i).SubItems.Add(keisan)
                    ' Field 20 is shown unscaled with 解析寸法の表示フォーマット whatever the mode or check
                    ' state.
                    keisan = Format(KabeSyuturyokuData1X(i + 1, 20), Messages.解析寸法の表示フォーマット())
                    ListView1.Items(i).SubItems.Add(keisan)

                    ' Strength column precedence: TaiShindan 2 shows field 28. Otherwise,
                    ' Check偏心充足計算 shows field 25 for every row. Failing both, field 25 is shown
                    ' only for rows whose field 12 is zero, and the rest are blank.
                    If TaiShindan = 2 Then
                        ' Under TaiShindan 2 both the source field and the format change, to field
                        ' 28 with 耐力壁の表示フォーマット.
                        keisan = Format(KabeSyuturyokuData1X(i + 1, 28), Messages.耐力壁の表示フォーマット())
                    ElseIf maincad.Check偏心充足計算.Checked Then '2016/8
                        keisan = Format(KabeSyuturyokuData1X(i + 1, 25), Messages.解析寸法の表示フォーマット())
                    Else
                        ' A nonzero field 12 blanks this cell. The name branch above tests field
                        ' 12 > 0, so a row with a negative field 12 keeps its suffixed code name
                        ' yet gets a blank strength cell.
                        If Val(KabeSyuturyokuData1X(i + 1, 12)) = 0 Then
                            keisan = Format(KabeSyuturyokuData1X(i + 1, 25), Messages.解析寸法の表示フォーマット())
                        Else
                            keisan = ""
                        End If
                    End If
                    ' The strength cell is the last cell of the row. The next pass adds a new row
                    ' before keisan is assigned again.
                    ListView1.Items(i).SubItems.Add(keisan)
                Next i

                ' Y walls follow the X rules above field for field. A change to one loop needs the
                ' same change in the other, and in the floor 2 and floor 3 cases.
                For i = 0 To KabeMaisuDataY(1) - 1
                    ' Y rows go into ListView2 with the same cell order as ListView1, so both
                    ' lists can share one column layout.
                    ListView2.Items.Add("")
                    keisan = Format((KabeSyuturyokuData1Y(i + 1, 0) / 1000), Messages.数値の表示フォーマット())
                    ListView2.Items(i).SubItems.Add(keisan)
                    If KabeSyuturyokuData1Y(i + 1, 1) = 1 Then keisan = Messages.耐力要素壁()
                    If KabeSyuturyokuData1Y(i + 1, 1) = 2 Then keisan = Messages.耐力要素筋交３０()
                    If KabeSyuturyokuData1Y(i + 1, 1) = 3 Then keisan = Messages.耐力要素筋交４５()
                    If KabeSyuturyokuData1Y(i + 1, 1) = 4 Then keisan = Messages.耐力要素筋交９０()
                    If KabeSyuturyokuData1Y(i + 1, 1) = 5 Then keisan = Messages.耐力要素真壁()
                    If KabeSyuturyokuData1Y(i + 1, 1) = 6 Then keisan = Messages.耐力要素片筋交たすき掛()
                    If KabeSyuturyokuData1Y(i + 1, 1) = 7 Then keisan = Messages.耐力要素ローコス１()
                    If KabeSyuturyokuData1Y(i + 1, 1) = 8 Then keisan = Messages.耐力要素ローコス２()
                    If KabeSyuturyokuData1Y(i + 1, 1) = 9 Then keisan = Messages.耐力要素ローコス破風()
                    If KabeSyuturyokuData1Y(i + 1, 1) = 10 Then keisan = Messages.耐力要素真壁たすき()
                    If KabeSyuturyokuData1Y(i + 1, 1) = 11 Then keisan = Messages.耐力要素筋交ザンバラ()
                    If KabeSyuturyokuData1Y(i + 1, 1) = 12 Then keisan = Messages.旧規定片筋交い()
                    If KabeSyuturyokuData1Y(i + 1, 1) = 13 Then keisan = Messages.耐力要素筋交たすき()
                    If KabeSyuturyokuData1Y(i + 1, 1) = 14 Then keisan = Messages.耐力要素1000kgf1m改定()
                    If KabeSyuturyokuData1Y(i + 1, 1) = 15 Then keisan = Messages.耐力要素筋交二重筋()
                    If KabeSyuturyokuData1Y(i + 1, 1) = 16 Then keisan = Messages.耐力要素木造モーメント()
                    If KabeSyuturyokuData1Y(i + 1, 1) = 17 Then keisan = Messages.耐力要素鉄筋棒鋼筋交()
                    If KabeSyuturyokuData1Y(i + 1, 1) = 18 Then keisan = Messages.耐力要素木鉄混構造２()
                    If KabeSyuturyokuData1Y(i + 1, 1) = 19 Then keisan = Messages.片側大開口２点５ｍ未満()
                    If KabeSyuturyokuData1Y(i + 1, 1) = 20 Then keisan = Messages.片側大開口２点５ｍ以上()
                    If KabeSyuturyokuData1Y(i + 1, 1) = 21 Then keisan = Messages.両側大開口２点５ｍ未満()
                    If KabeSyuturyokuData1Y(i + 1, 1) = 22 Then keisan = Messages.両側大開口２点５ｍ以上()
                    If KabeSyuturyokuData1Y(i + 1, 1) = 23 Then keisan = Messages.延長１ｍ未満()
                    If KabeSyuturyokuData1Y(i + 1, 1) = 24 Then keisan = Messages.延長１ｍ以上()
                    If KabeSyuturyokuData1Y(i + 1, 1) = 25 Then keisan = Messages.袖壁()
                    If KabeSyuturyokuData1Y(i + 1, 1) = 26 Then keisan = Messages.袖壁筋交着き()
                    If KabeSyuturyokuData1Y(i + 1, 1) = 27 Then keisan = Messages.二方向筋交い１ｍ未満袖壁()
                    If KabeSyuturyokuData1Y(i + 1, 1) = 28 Then keisan = Messages.二方向筋交い１ｍ以上袖壁()
                    If KabeSyuturyokuData1Y(i + 1, 1) = 29 Then keisan = Messages.袖壁オリジナル筋交い２から３倍()
                    If KabeSyuturyokuData1Y(i + 1, 1) = 30 Then keisan = Messages.袖壁オリジナル筋交い２倍未満()
                    If KabeSyuturyokuData1Y(i + 1, 1) = 31 Then keisan = Messages.柱とまぐさに囲まれた１ｍ以下の腰壁()
                    If KabeSyuturyokuData1Y(i + 1, 1) = 32 Then keisan = Messages.柱とまぐさに囲まれた１ｍ以上１点５ｍ以下の腰壁()
                    If KabeSyuturyokuData1Y(i + 1, 1) = 33 Then keisan = Messages.柱とまぐさに囲まれた１点５ｍ以上の大きな腰壁()
                    If KabeSyuturyokuData1Y(i + 1, 1) = 34 Then keisan = Messages.柱とまぐさにかすがい筋交片方の袖壁オリジナル()
                    If KabeSyuturyokuData1Y(i + 1, 1) = 35 Then keisan = Messages.柱とまぐさに囲まれて筋交二重１ｍ未満()
                    If KabeSyuturyokuData1Y(i + 1, 1) = 36 Then keisan = Messages.柱とまぐさに囲まれて筋交二重１ｍ以上()
                    If KabeSyuturyokuData1Y(i + 1, 1) = 37 Then keisan = Messages.軸組筋交二重１ｍ未満()
                    If KabeSyuturyokuData1Y(i + 1, 1) = 38 Then keisan = Messages.軸組筋交二重１ｍ以上()
                    If KabeSyuturyokuData1Y(i + 1, 1) = 39 Then keisan = Messages.土塗壁奥行３０cm()
                    If KabeSyuturyokuData1Y(i + 1, 1) = 40 Then keisan = Messages.土塗壁奥行９０cm()
                    If TaiShindan = 2 Then
                        keisan = keisan + Trim(Str(KabeSyuturyokuData1Y(i + 1, 16))) + Trim(Str(KabeSyuturyokuData1Y(i + 1, 12))) + Trim(Str(KabeSyuturyokuData1Y(i + 1, 13))) + Trim(Str(KabeSyuturyokuData1Y(i + 1, 18)))
                        ' Floor 1 is the only floor whose TaiShindan 2 branch compares field 22
                        ' with KisoBunRui. The floor 2 and floor 3 loops omit field 22.
                        If KabeSyuturyokuData1Y(i + 1, 22) <> KisoBunRui Then
                            keisan = keisan + Trim(Str(KabeSyuturyokuData1Y(i + 1, 22)))
                        End If
                    Else
                        If Val(KabeSyuturyokuData1Y(i + 1, 12)) > 0 Then
                            If KabeSyuturyokuData1Y(i + 1, 13) = 1 Then keisan = Messages.名称筋交い左上がり()
                            If KabeSyuturyokuData1Y(i + 1, 13) = 2 Then keisan = Messages.名称筋交い右上がり()
                        Else
                            ' On floor 1, both field 16 and field 22 are appended here, whatever
                            ' field 22 holds.
                            keisan = keisan + Trim(Str(KabeSyuturyokuData1Y(i + 1, 16)))
                            keisan = keisan + Trim(Str(KabeSyuturyokuData1Y(i + 1, 22)))
                        End If
                    End If
                    If KabeSyuturyokuData1Y(i + 1, 1) = 100 Then
                        If KabeSyuturyokuData1Y(i + 1, 7) = 3 Then keisan = Messages.軸力あり筋交い引き側()
                        If KabeSyuturyokuData1Y(i + 1, 7) = 30 Then keisan = Messages.軸力あり筋交い押し側()
                    End If
                    If KabeSyuturyokuData1Y(i + 1, 1) = 200 Then keisan = Messages.片筋交い押し側()
                    If KabeSyuturyokuData1Y(i + 1, 1) = 201 Then keisan = Messages.片筋交い引き側()
                    ListView2.Items(i).SubItems.Add(keisan)
                    ' For example, under TaiShindan 2 with field 12 at 1, a field 10 of 1.82 and a
                    ' field 14 of 1.5 give 2.73 before formatting.
                    If TaiShindan = 2 And KabeSyuturyokuData1Y(i + 1, 12) > 0 Then
                        keisan = Format(KabeSyuturyokuData1Y(i + 1, 10) * KabeSyuturyokuData1Y(i + 1, 14), Messages.解析寸法の表示フォーマット())
                    Else
                        keisan = Format(KabeSyuturyokuData1Y(i + 1, 10), Messages.解析寸法の表示フォーマット())
                    End If
                    ListView2.Items(i).SubItems.Add(keisan)

                    ' Codes 100 and 200 blank the length cell for Y rows too. Code 201 goes on to
                    ' the KetaHyojiChk formats.
                    If KabeSyuturyokuData1Y(i + 1, 1) = 100 Or KabeSyuturyokuData1Y(i + 1, 1) = 200 Then
                        keisan = ""
                    Else
                        If KetaHyojiChk = True Then
                            keisan = Format(KabeSyuturyokuData1Y(i + 1, 2) / 1000, Messages.梁間隔計算法表示フォーマット())
                        Else
                            keisan = Format(KabeSyuturyokuData1Y(i + 1, 2) / 1000, Messages.数値の表示フォーマット())
                        End If
                    End If
                    ListView2.Items(i).SubItems.Add(keisan)
                    keisan = Format(KabeSyuturyokuData1Y(i + 1, 20), Messages.解析寸法の表示フォーマット())
                    ListView2.Items(i).SubItems.Add(keisan)

                    ' The precedence is the same as in the X strength column: field 28 under
                    ' TaiShindan 2, then field 25 when Check偏心充足計算 is ticked, then field 25 only
                    ' where field 12 is zero.
                    If TaiShindan = 2 Then
                        keisan = Format(KabeSyuturyokuData1Y(i + 1, 28), Messages.耐力壁の表示フォーマット())
                    ElseIf maincad.Check偏心充足計算.Checked Then '2016/8
                        keisan = Format(KabeSyuturyokuData1Y(i + 1, 25), Messages.解析寸法の表示フォーマット())
                    Else
                        If Val(KabeSyuturyokuData1Y(i + 1, 12)) = 0 Then
                            keisan = Format(KabeSyuturyokuData1Y(i + 1, 25), Messages.解析寸法の表示フォーマット())
                        Else
                            keisan = ""
                        End If
                    End If
                    ListView2.Items(i).SubItems.Add(keisan)
                Next i

            ' Floor 2 reads KabeSyuturyokuData2X and KabeSyuturyokuData2Y, with row counts from
            ' index 2 of KabeMaisuDataX and KabeMaisuDataY.
            Case 1

                ' Floor 2 takes its row count from index 2 of KabeMaisuDataX. A count of 0 skips
                ' the loop and leaves ListView1 empty after the clear above.
                For i = 0 To KabeMaisuDataX(2) - 1
                    ListView1.Items.Add("")
                    keisan = Format((KabeSyuturyokuData2X(i + 1, 0) / 1000), Messages.数値の表示フォーマット())
                    ListView1.Items(i).SubItems.Add(keisan)
                    If KabeSyuturyokuData2X(i + 1, 1) = 1 Then keisan = Messages.耐力要素壁()
                    If KabeSyuturyokuData2X(i + 1, 1) = 2 Then keisan = Messages.耐力要素筋交３０()
                    If KabeSyuturyokuData2X(i + 1, 1) = 3 Then keisan = Messages.耐力要素筋交４５()
                    If KabeSyuturyokuData2X(i + 1, 1) = 4 Then keisan = Messages.耐力要素筋交９０()
                    If KabeSyuturyokuData2X(i + 1, 1) = 5 Then keisan = Messages.耐力要素真壁()
                    If KabeSyuturyokuData2X(i + 1, 1) = 6 Then keisan = Messages.耐力要素片筋交たすき掛()
                    If KabeSyuturyokuData2X(i + 1, 1) = 7 Then keisan = Messages.耐力要素ローコス１()
                    If KabeSyuturyokuData2X(i + 1, 1) = 8 Then keisan = Messages.耐力要素ローコス２()
                    If KabeSyuturyokuData2X(i + 1, 1) = 9 Then keisan = Messages.耐力要素ローコス破風()
                    If KabeSyuturyokuData2X(i + 1, 1) = 10 Then keisan = Messages.耐力要素真壁たすき()
                    If KabeSyuturyokuData2X(i + 1, 1) = 11 Then keisan = Messages.耐力要素筋交ザンバラ()
                    If KabeSyuturyokuData2X(i + 1, 1) = 12 Then keisan = Messages.旧規定片筋交い()
                    If KabeSyuturyokuData2X(i + 1, 1) = 13 Then keisan = Messages.耐力要素筋交たすき()
                    If KabeSyuturyokuData2X(i + 1, 1) = 14 Then keisan = Messages.耐力要素1000kgf1m改定()
                    If KabeSyuturyokuData2X(i + 1, 1) = 15 Then keisan = Messages.耐力要素筋交二重筋()
                    If KabeSyuturyokuData2X(i + 1, 1) = 16 Then keisan = Messages.耐力要素木造モーメント()
                    If KabeSyuturyokuData2X(i + 1, 1) = 17 Then keisan = Messages.耐力要素鉄筋棒鋼筋交()
                    If KabeSyuturyokuData2X(i + 1, 1) = 18 Then keisan = Messages.耐力要素木鉄混構造２()
                    If KabeSyuturyokuData2X(i + 1, 1) = 19 Then keisan = Messages.片側大開口２点５ｍ未満()
                    If KabeSyuturyokuData2X(i + 1, 1) = 20 Then keisan = Messages.片側大開口２点５ｍ以上()
                    If KabeSyuturyokuData2X(i + 1, 1) = 21 Then keisan = Messages.両側大開口２点５ｍ未満()
                    If KabeSyuturyokuData2X(i + 1, 1) = 22 Then keisan = Messages.両側大開口２点５ｍ以上()
                    If KabeSyuturyokuData2X(i + 1, 1) = 23 Then keisan = Messages.延長１ｍ未満()
                    If KabeSyuturyokuData2X(i + 1, 1) = 24 Then keisan = Messages.延長１ｍ以上()
                    If KabeSyuturyokuData2X(i + 1, 1) = 25 Then keisan = Messages.袖壁()
                    If KabeSyuturyokuData2X(i + 1, 1) = 26 Then keisan = Messages.袖壁筋交着き()
                    If KabeSyuturyokuData2X(i + 1, 1) = 27 Then keisan = Messages.二方向筋交い１ｍ未満袖壁()
                    If KabeSyuturyokuData2X(i + 1, 1) = 28 Then keisan = Messages.二方向筋交い１ｍ以上袖壁()
                    If KabeSyuturyokuData2X(i + 1, 1) = 29 Then keisan = Messages.袖壁オリジナル筋交い２から３倍()
                    If KabeSyuturyokuData2X(i + 1, 1) = 30 Then keisan = Messages.袖壁オリジナル筋交い２倍未満()
                    If KabeSyuturyokuData2X(i + 1, 1) = 31 Then keisan = Messages.柱とまぐさに囲まれた１ｍ以下の腰壁()
                    If KabeSyuturyokuData2X(i + 1, 1) = 32 Then keisan = Messages.柱とまぐさに囲まれた１ｍ以上１点５ｍ以下の腰壁()
                    If KabeSyuturyokuData2X(i + 1, 1) = 33 Then keisan = Messages.柱とまぐさに囲まれた１点５ｍ以上の大きな腰壁()
                    If KabeSyuturyokuData2X(i + 1, 1) = 34 Then keisan = Messages.柱とまぐさにかすがい筋交片方の袖壁オリジナル()
                    If KabeSyuturyokuData2X(i + 1, 1) = 35 Then keisan = Messages.柱とまぐさに囲まれて筋交二重１ｍ未満()
                    If KabeSyuturyokuData2X(i + 1, 1) = 36 Then keisan = Messages.柱とまぐさに囲まれて筋交二重１ｍ以上()
                    If KabeSyuturyokuData2X(i + 1, 1) = 37 Then keisan = Messages.軸組筋交二重１ｍ未満()
                    If KabeSyuturyokuData2X(i + 1, 1) = 38 Then keisan = Messages.軸組筋交二重１ｍ以上()
                    If KabeSyuturyokuData2X(i + 1, 1) = 39 Then keisan = Messages.土塗壁奥行３０cm()
                    If KabeSyuturyokuData2X(i + 1, 1) = 40 Then keisan = Messages.土塗壁奥行９０cm()
                    ' Unlike the first floor, the upper floors never append field 22, neither here
                    ' nor in the branch below. Only field 16 is added when field 12 is not
                    ' positive.
                    If TaiShindan = 2 Then
                        ' For example, fields 16, 12, 13 and 18 holding 1, 0, 0 and 2 append 1002
                        ' on floor 2, with nothing for field 22 whatever KisoBunRui is.
                        keisan = keisan + Trim(Str(KabeSyuturyokuData2X(i + 1, 16))) + Trim(Str(KabeSyuturyokuData2X(i + 1, 12))) + Trim(Str(KabeSyuturyokuData2X(i + 1, 13))) + Trim(Str(KabeSyuturyokuData2X(i + 1, 18)))
                    Else
                        If Val(KabeSyuturyokuData2X(i + 1, 12)) > 0 Then
                            If KabeSyuturyokuData2X(i + 1, 13) = 1 Then keisan = Messages.名称筋交い左上がり()
                            If KabeSyuturyokuData2X(i + 1, 13) = 2 Then keisan = Messages.名称筋交い右上がり()
                        Else
                            ' Only field 16 is appended here, so a value of 4 gives the code name
                            ' followed by 4.
                            keisan = keisan + Trim(Str(KabeSyuturyokuData2X(i + 1, 16)))
                        End If
                    End If
                    If KabeSyuturyokuData2X(i + 1, 1) = 100 Then
                        If KabeSyuturyokuData2X(i + 1, 7) = 3 Then keisan = Messages.軸力あり筋交い引き側()
                        If KabeSyuturyokuData2X(i + 1, 7) = 30 Then keisan = Messages.軸力あり筋交い押し側()
                    End If
                    If KabeSyuturyokuData2X(i + 1, 1) = 200 Then keisan = Messages.片筋交い押し側()
                    If KabeSyuturyokuData2X(i + 1, 1) = 201 Then keisan = Messages.片筋交い引き側()
                    ListView1.Items(i).SubItems.Add(keisan)
                    If TaiShindan = 2 And KabeSyuturyokuData2X(i + 1, 12) > 0 Then
                        keisan = Format(KabeSyuturyokuData2X(i + 1, 10) * KabeSyuturyokuData2X(i + 1, 14), Messages.解析寸法の表示フォーマット())
                    Else
                        keisan = Format(KabeSyuturyokuData2X(i + 1, 10), Messages.解析寸法の表示フォーマット())
                    End If
                    ListView1.Items(i).SubItems.Add(keisan)

                    ' As on floor 1, codes 100 and 200 show an empty length.
                    If KabeSyuturyokuData2X(i + 1, 1) = 100 Or KabeSyuturyokuData2X(i + 1, 1) = 200 Then
                        keisan = ""
                    Else
                        If KetaHyojiChk = True Then
                            keisan = Format(KabeSyuturyokuData2X(i + 1, 2) / 1000, Messages.梁間隔計算法表示フォーマット())
                        Else
                            keisan = Format(KabeSyuturyokuData2X(i + 1, 2) / 1000, Messages.数値の表示フォーマット())
                        End If
                    End If
                    ListView1.Items(i).SubItems.Add(keisan)
                    keisan = Format(KabeSyuturyokuData2X(i + 1, 20), Messages.解析寸法の表示フォーマット())
                    ListView1.Items(i).SubItems.Add(keisan)

                    ' The strength column uses the same three-way precedence as on floor 1.
                    If TaiShindan = 2 Then
                        keisan = Format(KabeSyuturyokuData2X(i + 1, 28), Messages.耐力壁の表示フォーマット())
                    ElseIf maincad.Check偏心充足計算.Checked Then '2016/8
                        keisan = Format(KabeSyuturyokuData2X(i + 1, 25), Messages.解析寸法の表示フォーマット())
                    Else
                        If Val(KabeSyuturyokuData2X(i + 1, 12)) = 0 Then
                            keisan = Format(KabeSyuturyokuData2X(i + 1, 25), Messages.解析寸法の表示フォーマット())
                        Else
                            keisan = ""
                        End If
                    End If
                    ListView1.Items(i).SubItems.Add(keisan)
                Next i

                '''''''''''''''''''''''''''''
                For i = 0 To KabeMaisuDataY(2) - 1
                    ' The floor 2 Y rows are counted by KabeMaisuDataY(2) and read
                    ' KabeSyuturyokuData2Y, with the same cell order as the X rows.
                    ListView2.Items.Add("")
                    keisan = Format((KabeSyuturyokuData2Y(i + 1, 0) / 1000), Messages.数値の表示フォーマット())
                    ListView2.Items(i).SubItems.Add(keisan)
                    If KabeSyuturyokuData2Y(i + 1, 1) = 1 Then keisan = Messages.耐力要素壁()
                    If KabeSyuturyokuData2Y(i + 1, 1) = 2 Then keisan = Messages.耐力要素筋交３０()
                    If KabeSyuturyokuData2Y(i + 1, 1) = 3 Then keisan = Messages.耐力要素筋交４５()
                    If KabeSyuturyokuData2Y(i + 1, 1) = 4 Then keisan = Messages.耐力要素筋交９０()
                    If KabeSyuturyokuData2Y(i + 1, 1) = 5 Then keisan = Messages.耐力要素真壁()
                    If KabeSyuturyokuData2Y(i + 1, 1) = 6 Then keisan = Messages.耐力要素片筋交たすき掛()
                    If KabeSyuturyokuData2Y(i + 1, 1) = 7 Then keisan = Messages.耐力要素ローコス１()
                    If KabeSyuturyokuData2Y(i + 1, 1) = 8 Then keisan = Messages.耐力要素ローコス２()
                    If KabeSyuturyokuData2Y(i + 1, 1) = 9 Then keisan = Messages.耐力要素ローコス破風()
                    If KabeSyuturyokuData2Y(i + 1, 1) = 10 Then keisan = Messages.耐力要素真壁たすき()
                    If KabeSyuturyokuData2Y(i + 1, 1) = 11 Then keisan = Messages.耐力要素筋交ザンバラ()
                    If KabeSyuturyokuData2Y(i + 1, 1) = 12 Then keisan = Messages.旧規定片筋交い()
                    If KabeSyuturyokuData2Y(i + 1, 1) = 13 Then keisan = Messages.耐力要素筋交たすき()
                    If KabeSyuturyokuData2Y(i + 1, 1) = 14 Then keisan = Messages.耐力要素1000kgf1m改定()
                    If KabeSyuturyokuData2Y(i + 1, 1) = 15 Then keisan = Messages.耐力要素筋交二重筋()
                    If KabeSyuturyokuData2Y(i + 1, 1) = 16 Then keisan = Messages.耐力要素木造モーメント()
                    If KabeSyuturyokuData2Y(i + 1, 1) = 17 Then keisan = Messages.耐力要素鉄筋棒鋼筋交()
                    If KabeSyuturyokuData2Y(i + 1, 1) = 18 Then keisan = Messages.耐力要素木鉄混構造２()
                    If KabeSyuturyokuData2Y(i + 1, 1) = 19 Then keisan = Messages.片側大開口２点５ｍ未満()
                    If KabeSyuturyokuData2Y(i + 1, 1) = 20 Then keisan = Messages.片側大開口２点５ｍ以上()
                    If KabeSyuturyokuData2Y(i + 1, 1) = 21 Then keisan = Messages.両側大開口２点５ｍ未満()
                    If KabeSyuturyokuData2Y(i + 1, 1) = 22 Then keisan = Messages.両側大開口２点５ｍ以上()
                    If KabeSyuturyokuData2Y(i + 1, 1) = 23 Then keisan = Messages.延長１ｍ未満()
                    If KabeSyuturyokuData2Y(i + 1, 1) = 24 Then keisan = Messages.延長１ｍ以上()
                    If KabeSyuturyokuData2Y(i + 1, 1) = 25 Then keisan = Messages.袖壁()
                    If KabeSyuturyokuData2Y(i + 1, 1) = 26 Then keisan = Messages.袖壁筋交着き()
                    If KabeSyuturyokuData2Y(i + 1, 1) = 27 Then keisan = Messages.二方向筋交い１ｍ未満袖壁()
                    If KabeSyuturyokuData2Y(i + 1, 1) = 28 Then keisan = Messages.二方向筋交い１ｍ以上袖壁()
                    If KabeSyuturyokuData2Y(i + 1, 1) = 29 Then keisan = Messages.袖壁オリジナル筋交い２から３倍()
                    If KabeSyuturyokuData2Y(i + 1, 1) = 30 Then keisan = Messages.袖壁オリジナル筋交い２倍未満()
                    If KabeSyuturyokuData2Y(i + 1, 1) = 31 Then keisan = Messages.柱とまぐさに囲まれた１ｍ以下の腰壁()
                    If KabeSyuturyokuData2Y(i + 1, 1) = 32 Then keisan = Messages.柱とまぐさに囲まれた１ｍ以上１点５ｍ以下の腰壁()
                    If KabeSyuturyokuData2Y(i + 1, 1) = 33 Then keisan = Messages.柱とまぐさに囲まれた１点５ｍ以上の大きな腰壁()
                    If KabeSyuturyokuData2Y(i + 1, 1) = 34 Then keisan = Messages.柱とまぐさにかすがい筋交片方の袖壁オリジナル()
                    If KabeSyuturyokuData2Y(i + 1, 1) = 35 Then keisan = Messages.柱とまぐさに囲まれて筋交二重１ｍ未満()
                    If KabeSyuturyokuData2Y(i + 1, 1) = 36 Then keisan = Messages.柱とまぐさに囲まれて筋交二重１ｍ以上()
                    If KabeSyuturyokuData2Y(i + 1, 1) = 37 Then keisan = Messages.軸組筋交二重１ｍ未満()
                    If KabeSyuturyokuData2Y(i + 1, 1) = 38 Then keisan = Messages.軸組筋交二重１ｍ以上()
                    If KabeSyuturyokuData2Y(i + 1, 1) = 39 Then keisan = Messages.土塗壁奥行３０cm()
                    If KabeSyuturyokuData2Y(i + 1, 1) = 40 Then keisan = Messages.土塗壁奥行９０cm()
                    If TaiShindan = 2 Then
                        keisan = keisan + Trim(Str(KabeSyuturyokuData2Y(i + 1, 16))) + Trim(Str(KabeSyuturyokuData2Y(i + 1, 12))) + Trim(Str(KabeSyuturyokuData2Y(i + 1, 13))) + Trim(Str(KabeSyuturyokuData2Y(i + 1, 18)))
                    Else
                        If Val(KabeSyuturyokuData2Y(i + 1, 12)) > 0 Then
                            If KabeSyuturyokuData2Y(i + 1, 13) = 1 Then keisan = Messages.名称筋交い左上がり()
                            If KabeSyuturyokuData2Y(i + 1, 13) = 2 Then keisan = Messages.名称筋交い右上がり()
                        Else
                            ' On floor 2 the Y name also gets only the field 16 suffix here.
                            keisan = keisan + Trim(Str(KabeSyuturyokuData2Y(i + 1, 16)))
                        End If
                    End If
                    If KabeSyuturyokuData2Y(i + 1, 1) = 100 Then
                        If KabeSyuturyokuData2Y(i + 1, 7) = 3 Then keisan = Messages.軸力あり筋交い引き側()
                        If KabeSyuturyokuData2Y(i + 1, 7) = 30 Then keisan = Messages.軸力あり筋交い押し側()
                    End If
                    If KabeSyuturyokuData2Y(i + 1, 1) = 200 Then keisan = Messages.片筋交い押し側()
                    If KabeSyuturyokuData2Y(i + 1, 1) = 201 Then keisan = Messages.片筋交い引き側()
                    ListView2.Items(i).SubItems.Add(keisan)
                    If TaiShindan = 2 And KabeSyuturyokuData2Y(i + 1, 12) > 0 Then
                        keisan = Format(KabeSyuturyokuData2Y(i + 1, 10) * KabeSyuturyokuData2Y(i + 1, 14), Messages.解析寸法の表示フォーマット())
                    Else
                        keisan = Format(KabeSyuturyokuData2Y(i + 1, 10), Messages.解析寸法の表示フォーマット())
                    End If
                    ListView2.Items(i).SubItems.Add(keisan)

                    If KabeSyuturyokuData2Y(i + 1, 1) = 100 Or KabeSyuturyokuData2Y(i + 1, 1) = 200 Then
                        keisan = ""
                    Else
                        If KetaHyojiChk = True Then
                            keisan = Format(KabeSyuturyokuData2Y(i + 1, 2) / 1000, Messages.梁間隔計算法表示フォーマット())
                        Else
                            keisan = Format(KabeSyuturyokuData2Y(i + 1, 2) / 1000, Messages.数値の表示フォーマット())
                        End If
                    End If
                    ListView2.Items(i).SubItems.Add(keisan)
                    keisan = Format(KabeSyuturyokuData2Y(i + 1, 20), Messages.解析寸法の表示フォーマット())
                    ListView2.Items(i).SubItems.Add(keisan)

                    ' Strength precedence for floor 2 Y rows is the same as for the X rows above.
                    If TaiShindan = 2 Then
                        keisan = Format(KabeSyuturyokuData2Y(i + 1, 28), Messages.耐力壁の表示フォーマット())
                    ElseIf maincad.Check偏心充足計算.Checked Then '2016/8
                        keisan = Format(KabeSyuturyokuData2Y(i + 1, 25), Messages.解析寸法の表示フォーマット())
                    Else
                        If Val(KabeSyuturyokuData2Y(i + 1, 12)) = 0 Then
                            keisan = Format(KabeSyuturyokuData2Y(i + 1, 25), Messages.解析寸法の表示フォーマット())
                        Else
                            keisan = ""
                        End If
                    End If
                    ListView2.Items(i).SubItems.Add(keisan)
                Next i

            ' Floor 3 reads KabeSyuturyokuData3X and KabeSyuturyokuData3Y, with row counts from
            ' index 3.
            Case 2

                ' Floor 3 takes its row count from KabeMaisuDataX(3), and each row reads
                ' KabeSyuturyokuData3X at i + 1.
                For i = 0 To KabeMaisuDataX(3) - 1
                    ListView1.Items.Add("")
                    keisan = Format((KabeSyuturyokuData3X(i + 1, 0) / 1000), Messages.数値の表示フォーマット())
                    ListView1.Items(i).SubItems.Add(keisan)
                    If KabeSyuturyokuData3X(i + 1, 1) = 1 Then keisan = Messages.耐力要素壁()
                    If KabeSyuturyokuData3X(i + 1, 1) = 2 Then keisan = Messages.耐力要素筋交３０()
                    If KabeSyuturyokuData3X(i + 1, 1) = 3 Then keisan = Messages.耐力要素筋交４５()
                    If KabeSyuturyokuData3X(i + 1, 1) = 4 Then keisan = Messages.耐力要素筋交９０()
                    If KabeSyuturyokuData3X(i + 1, 1) = 5 Then keisan = Messages.耐力要素真壁()
                    If KabeSyuturyokuData3X(i + 1, 1) = 6 Then keisan = Messages.耐力要素片筋交たすき掛()
                    If KabeSyuturyokuData3X(i + 1, 1) = 7 Then keisan = Messages.耐力要素ローコス１()
                    If KabeSyuturyokuData3X(i + 1, 1) = 8 Then keisan = Messages.耐力要素ローコス２()
                    If KabeSyuturyokuData3X(i + 1, 1) = 9 Then keisan = Messages.耐力要素ローコス破風()
                    If KabeSyuturyokuData3X(i + 1, 1) = 10 Then keisan = Messages.耐力要素真壁たすき()
                    If KabeSyuturyokuData3X(i + 1, 1) = 11 Then keisan = Messages.耐力要素筋交ザンバラ()
                    If KabeSyuturyokuData3X(i + 1, 1) = 12 Then keisan = Messages.旧規定片筋交い()
                    If KabeSyuturyokuData3X(i + 1, 1) = 13 Then keisan = Messages.耐力要素筋交たすき()
                    If KabeSyuturyokuData3X(i + 1, 1) = 14 Then keisan = Messages.耐力要素1000kgf1m改定()
                    If KabeSyuturyokuData3X(i + 1, 1) = 15 Then keisan = Messages.耐力要素筋交二重筋()
                    If KabeSyuturyokuData3X(i + 1, 1) = 16 Then keisan = Messages.耐力要素木造モーメント()
                    If KabeSyuturyokuData3X(i + 1, 1) = 17 Then keisan = Messages.耐力要素鉄筋棒鋼筋交()
                    If KabeSyuturyokuData3X(i + 1, 1) = 18 Then keisan = Messages.耐力要素木鉄混構造２()
                    If KabeSyuturyokuData3X(i + 1, 1) = 19 Then keisan = Messages.片側大開口２点５ｍ未満()
                    If KabeSyuturyokuData3X(i + 1, 1) = 20 Then keisan = Messages.片側大開口２点５ｍ以上()
                    If KabeSyuturyokuData3X(i + 1, 1) = 21 Then keisan = Messages.両側大開口２点５ｍ未満()
                    If KabeSyuturyokuData3X(i + 1, 1) = 22 Then keisan = Messages.両側大開口２点５ｍ以上()
                    If KabeSyuturyokuData3X(i + 1, 1) = 23 Then keisan = Messages.延長１ｍ未満()
                    If KabeSyuturyokuData3X(i + 1, 1) = 24 Then keisan = Messages.延長１ｍ以上()
                    If KabeSyuturyokuData3X(i + 1, 1) = 25 Then keisan = Messages.袖壁()
                    If KabeSyuturyokuData3X(i + 1, 1) = 26 Then keisan = Messages.袖壁筋交着き()
                    If KabeSyuturyokuData3X(i + 1, 1) = 27 Then keisan = Messages.二方向筋交い１ｍ未満袖壁()
                    If KabeSyuturyokuData3X(i + 1, 1) = 28 Then keisan = Messages.二方向筋交い１ｍ以上袖壁()
                    If KabeSyuturyokuData3X(i + 1, 1) = 29 Then keisan = Messages.袖壁オリジナル筋交い２から３倍()
                    If KabeSyuturyokuData3X(i + 1, 1) = 30 Then keisan = Messages.袖壁オリジナル筋交い２倍未満()
                    If KabeSyuturyokuData3X(i + 1, 1) = 31 Then keisan = Messages.柱とまぐさに囲まれた１ｍ以下の腰壁()
                    If KabeSyuturyokuData3X(i + 1, 1) = 32 Then keisan = Messages.柱とまぐさに囲まれた１ｍ以上１点５ｍ以下の腰壁()
                    If KabeSyuturyokuData3X(i + 1, 1) = 33 Then keisan = Messages.柱とまぐさに囲まれた１点５ｍ以上の大きな腰壁()
                    If KabeSyuturyokuData3X(i + 1, 1) = 34 Then keisan = Messages.柱とまぐさにかすがい筋交片方の袖壁オリジナル()
                    If KabeSyuturyokuData3X(i + 1, 1) = 35 Then keisan = Messages.柱とまぐさに囲まれて筋交二重１ｍ未満()
                    If KabeSyuturyokuData3X(i + 1, 1) = 36 Then keisan = Messages.柱とまぐさに囲まれて筋交二重１ｍ以上()
                    If KabeSyuturyokuData3X(i + 1, 1) = 37 Then keisan = Messages.軸組筋交二重１ｍ未満()
                    If KabeSyuturyokuData3X(i + 1, 1) = 38 Then keisan = Messages.軸組筋交二重１ｍ以上()
                    If KabeSyuturyokuData3X(i + 1, 1) = 39 Then keisan = Messages.土塗壁奥行３０cm()
                    If KabeSyuturyokuData3X(i + 1, 1) = 40 Then keisan = Messages.土塗壁奥行９０cm()
                    ' The third floor follows the second-floor rules, with no field 22 suffix in
                    ' either mode.
                    If TaiShindan = 2 Then
                        ' For example, fields 16, 12, 13 and 18 holding 0, 2, 1 and 3 append 0213
                        ' to the code name on floor 3, with no field 22.
                        keisan = keisan + Trim(Str(KabeSyuturyokuData3X(i + 1, 16))) + Trim(Str(KabeSyuturyokuData3X(i + 1, 12))) + Trim(Str(KabeSyuturyokuData3X(i + 1, 13))) + Trim(Str(KabeSyuturyokuData3X(i + 1, 18)))
                    Else
                        If Val(KabeSyuturyokuData3X(i + 1, 12)) > 0 Then
                            If KabeSyuturyokuData3X(i + 1, 13) = 1 Then keisan = Messages.名称筋交い左上がり()
                            If KabeSyuturyokuData3X(i + 1, 13) = 2 Then keisan = Messages.名称筋交い右上がり()
                        Else
                            ' Only field 16 is appended, matching floor 2.
                            keisan = keisan + Trim(Str(KabeSyuturyokuData3X(i + 1, 16)))
                        End If
                    End If
                    If KabeSyuturyokuData3X(i + 1, 1) = 100 Then
                        If KabeSyuturyokuData3X(i + 1, 7) = 3 Then keisan = Messages.軸力あり筋交い引き側()
                        If KabeSyuturyokuData3X(i + 1, 7) = 30 Then keisan = Messages.軸力あり筋交い押し側()
                    End If
                    If KabeSyuturyokuData3X(i + 1, 1) = 200 Then keisan = Messages.片筋交い押し側()
                    If KabeSyuturyokuData3X(i + 1, 1) = 201 Then keisan = Messages.片筋交い引き側()
                    ListView1.Items(i).SubItems.Add(keisan)
                    If TaiShindan = 2 And KabeSyuturyokuData3X(i + 1, 12) > 0 Then
                        keisan = Format(KabeSyuturyokuData3X(i + 1, 10) * KabeSyuturyokuData3X(i + 1, 14), Messages.解析寸法の表示フォーマット())
                    Else
                        keisan = Format(KabeSyuturyokuData3X(i + 1, 10), Messages.解析寸法の表示フォーマット())
                    End If
                    ListView1.Items(i).SubItems.Add(keisan)

                    If KabeSyuturyokuData3X(i + 1, 1) = 100 Or KabeSyuturyokuData3X(i + 1, 1) = 200 Then
                        keisan = ""
                    Else
                        If KetaHyojiChk = True Then
                            keisan = Format(KabeSyuturyokuData3X(i + 1, 2) / 1000, Messages.梁間隔計算法表示フォーマット())
                        Else
                            keisan = Format(KabeSyuturyokuData3X(i + 1, 2) / 1000, Messages.数値の表示フォーマット())
                        End If
                    End If
                    ListView1.Items(i).SubItems.Add(keisan)
                    keisan = Format(KabeSyuturyokuData3X(i + 1, 20), Messages.解析寸法の表示フォーマット())
                    ListView1.Items(i).SubItems.Add(keisan)

                    ' The floor 3 X strength column uses the same precedence as the other floors.
                    If TaiShindan = 2 Then
                        keisan = Format(KabeSyuturyokuData3X(i + 1, 28), Messages.耐力壁の表示フォーマット())
                    ElseIf maincad.Check偏心充足計算.Checked Then '2016/8
                        keisan = Format(KabeSyuturyokuData3X(i + 1, 25), Messages.解析寸法の表示フォーマット())
                    Else
                        If Val(KabeSyuturyokuData3X(i + 1, 12)) = 0 Then
                            keisan = Format(KabeSyuturyokuData3X(i + 1, 25), Messages.解析寸法の表示フォーマット())
                        Else
                            keisan = ""
                        End If
                    End If

                    ListView1.Items(i).SubItems.Add(keisan)
                Next i

                '''''''''''''''''''''''''''''
                For i = 0 To KabeMaisuDataY(3) - 1
                    ' The floor 3 Y rows are counted by KabeMaisuDataY(3) and go into ListView2.
                    ListView2.Items.Add("")
                    keisan = Format((KabeSyuturyokuData3Y(i + 1, 0) / 1000), Messages.数値の表示フォーマット())
                    ListView2.Items(i).SubItems.Add(keisan)
                    If KabeSyuturyokuData3Y(i + 1, 1) = 1 Then keisan = Messages.耐力要素壁()
                    If KabeSyuturyokuData3Y(i + 1, 1) = 2 Then keisan = Messages.耐力要素筋交３０()
                    If KabeSyuturyokuData3Y(i + 1, 1) = 3 Then keisan = Messages.耐力要素筋交４５()
                    If KabeSyuturyokuData3Y(i + 1, 1) = 4 Then keisan = Messages.耐力要素筋交９０()
                    If KabeSyuturyokuData3Y(i + 1, 1) = 5 Then keisan = Messages.耐力要素真壁()
                    If KabeSyuturyokuData3Y(i + 1, 1) = 6 Then keisan = Messages.耐力要素片筋交たすき掛()
                    If KabeSyuturyokuData3Y(i + 1, 1) = 7 Then keisan = Messages.耐力要素ローコス１()
                    If KabeSyuturyokuData3Y(i + 1, 1) = 8 Then keisan = Messages.耐力要素ローコス２()
                    If KabeSyuturyokuData3Y(i + 1, 1) = 9 Then keisan = Messages.耐力要素ローコス破風()
                    If KabeSyuturyokuData3Y(i + 1, 1) = 10 Then keisan = Messages.耐力要素真壁たすき()
                    If KabeSyuturyokuData3Y(i + 1, 1) = 11 Then keisan = Messages.耐力要素筋交ザンバラ()
                    If KabeSyuturyokuData3Y(i + 1, 1) = 12 Then keisan = Messages.旧規定片筋交い()
                    If KabeSyuturyokuData3Y(i + 1, 1) = 13 Then keisan = Messages.耐力要素筋交たすき()
                    If KabeSyuturyokuData3Y(i + 1, 1) = 14 Then keisan = Messages.耐力要素1000kgf1m改定()
                    If KabeSyuturyokuData3Y(i + 1, 1) = 15 Then keisan = Messages.耐力要素筋交二重筋()
                    If KabeSyuturyokuData3Y(i + 1, 1) = 16 Then keisan = Messages.耐力要素木造モーメント()
                    If KabeSyuturyokuData3Y(i + 1, 1) = 17 Then keisan = Messages.耐力要素鉄筋棒鋼筋交()
                    If KabeSyuturyokuData3Y(i + 1, 1) = 18 Then keisan = Messages.耐力要素木鉄混構造２()
                    If KabeSyuturyokuData3Y(i + 1, 1) = 19 Then keisan = Messages.片側大開口２点５ｍ未満()
                    If KabeSyuturyokuData3Y(i + 1, 1) = 20 Then keisan = Messages.片側大開口２点５ｍ以上()
                    If KabeSyuturyokuData3Y(i + 1, 1) = 21 Then keisan = Messages.両側大開口２点５ｍ未満()
                    If KabeSyuturyokuData3Y(i + 1, 1) = 22 Then keisan = Messages.両側大開口２点５ｍ以上()
                    If KabeSyuturyokuData3Y(i + 1, 1) = 23 Then keisan = Messages.延長１ｍ未満()
                    If KabeSyuturyokuData3Y(i + 1, 1) = 24 Then keisan = Messages.延長１ｍ以上()
                    If KabeSyuturyokuData3Y(i + 1, 1) = 25 Then keisan = Messages.袖壁()
                    If KabeSyuturyokuData3Y(i + 1, 1) = 26 Then keisan = Messages.袖壁筋交着き()
                    If KabeSyuturyokuData3Y(i + 1, 1) = 27 Then keisan = Messages.二方向筋交い１ｍ未満袖壁()
                    If KabeSyuturyokuData3Y(i + 1, 1) = 28 Then keisan = Messages.二方向筋交い１ｍ以上袖壁()
                    If KabeSyuturyokuData3Y(i + 1, 1) = 29 Then keisan = Messages.袖壁オリジナル筋交い２から３倍()
                    If KabeSyuturyokuData3Y(i + 1, 1) = 30 Then keisan = Messages.袖壁オリジナル筋交い２倍未満()
                    If KabeSyuturyokuData3Y(i + 1, 1) = 31 Then keisan = Messages.柱とまぐさに囲まれた１ｍ以下の腰壁()
                    If KabeSyuturyokuData3Y(i + 1, 1) = 32 Then keisan = Messages.柱とまぐさに囲まれた１ｍ以上１点５ｍ以下の腰壁()
                    If KabeSyuturyokuData3Y(i + 1, 1) = 33 Then keisan = Messages.柱とまぐさに囲まれた１点５ｍ以上の大きな腰壁()
                    If KabeSyuturyokuData3Y(i + 1, 1) = 34 Then keisan = Messages.柱とまぐさにかすがい筋交片方の袖壁オリジナル()
                    If KabeSyuturyokuData3Y(i + 1, 1) = 35 Then keisan = Messages.柱とまぐさに囲まれて筋交二重１ｍ未満()
                    If KabeSyuturyokuData3Y(i + 1, 1) = 36 Then keisan = Messages.柱とまぐさに囲まれて筋交二重１ｍ以上()
                    If KabeSyuturyokuData3Y(i + 1, 1) = 37 Then keisan = Messages.軸組筋交二重１ｍ未満()
                    If KabeSyuturyokuData3Y(i + 1, 1) = 38 Then keisan = Messages.軸組筋交二重１ｍ以上()
                    If KabeSyuturyokuData3Y(i + 1, 1) = 39 Then keisan = Messages.土塗壁奥行３０cm()
                    If KabeSyuturyokuData3Y(i + 1, 1) = 40 Then keisan = Messages.土塗壁奥行９０cm()
                    If TaiShindan = 2 Then
                        ' The floor 3 Y suffix follows the X rule: fields 16, 12, 13 and 18 in
                        ' that order, with nothing for field 22.
                        keisan = keisan + Trim(Str(KabeSyuturyokuData3Y(i + 1, 16))) + Trim(Str(KabeSyuturyokuData3Y(i + 1, 12))) + Trim(Str(KabeSyuturyokuData3Y(i + 1, 13))) + Trim(Str(KabeSyuturyokuData3Y(i + 1, 18)))
                    Else
                        If Val(KabeSyuturyokuData3Y(i + 1, 12)) > 0 Then
                            If KabeSyuturyokuData3Y(i + 1, 13) = 1 Then keisan = Messages.名称筋交い左上がり()
                            If KabeSyuturyokuData3Y(i + 1, 13) = 2 Then keisan = Messages.名称筋交い右上がり()
                        Else
                            keisan = keisan + Trim(Str(KabeSyuturyokuData3Y(i + 1, 16)))
                        End If
                    End If
                    If KabeSyuturyokuData3Y(i + 1, 1) = 100 Then
                        If KabeSyuturyokuData3Y(i + 1, 7) = 3 Then keisan = Messages.軸力あり筋交い引き側()
                        If KabeSyuturyokuData3Y(i + 1, 7) = 30 Then keisan = Messages.軸力あり筋交い押し側()
                    End If
                    If KabeSyuturyokuData3Y(i + 1, 1) = 200 Then keisan = Messages.片筋交い押し側()
                    If KabeSyuturyokuData3Y(i + 1, 1) = 201 Then keisan = Messages.片筋交い引き側()
                    ListView2.Items(i).SubItems.Add(keisan)
                    If TaiShindan = 2 And KabeSyuturyokuData3Y(i + 1, 12) > 0 Then
                        keisan = Format(KabeSyuturyokuData3Y(i + 1, 10) * KabeSyuturyokuData3Y(i + 1, 14), Messages.解析寸法の表示フォーマット())
                    Else
                        keisan = Format(KabeSyuturyokuData3Y(i + 1, 10), Messages.解析寸法の表示フォーマット())
                    End If
                    ListView2.Items(i).SubItems.Add(keisan)
                    ' Codes 100 and 200 blank the length cell. Code 201 shows field 2 over 1000 in
                    ' the format chosen by KetaHyojiChk.
                    If KabeSyuturyokuData3Y(i + 1, 1) = 100 Or KabeSyuturyokuData3Y(i + 1, 1) = 200 Then
                        keisan = ""
                    Else
                        If KetaHyojiChk = True Then
                            keisan = Format(KabeSyuturyokuData3Y(i + 1, 2) / 1000, Messages.梁間隔計算法表示フォーマット())
                        Else
                            keisan = Format(KabeSyuturyokuData3Y(i + 1, 2) / 1000, Messages.数値の表示フォーマット())
                        End If
                    End If
                    ListView2.Items(i).SubItems.Add(keisan)
                    keisan = Format(KabeSyuturyokuData3Y(i + 1, 20), Messages.解析寸法の表示フォーマット())
                    ListView2.Items(i).SubItems.Add(keisan)

                    ' This is the last strength column, with the same precedence as the five loops
                    ' before it.
                    If TaiShindan = 2 Then
                        keisan = Format(KabeSyuturyokuData3Y(i + 1, 28), Messages.耐力壁の表示フォーマット())
                    ElseIf maincad.Check偏心充足計算.Checked Then '2016/8
                        keisan = Format(KabeSyuturyokuData3Y(i + 1, 25), Messages.解析寸法の表示フォーマット())
                    Else
                        If Val(KabeSyuturyokuData3Y(i + 1, 12)) = 0 Then
                            keisan = Format(KabeSyuturyokuData3Y(i + 1, 25), Messages.解析寸法の表示フォーマット())
                        Else
                            keisan = ""
                        End If
                    End If
                    ListView2.Items(i).SubItems.Add(keisan)
                Next i
        End Select
        ' _currentIndex holds the floor number 1 to 3, not the zero-based startcolumn, and is set
        ' before RefreshResults is called.
        _currentIndex = startcolumn + 1
        ' RefreshResults runs after both per-wall lists are rebuilt. It reads SharedState at the
        ' floor number just stored, refills ListView10 to ListView13, and writes that floor's pass
        ' text and side ratios back into SharedState. Those stored results are therefore
        ' recomputed on every run that gets past the area check.
        Call RefreshResults()
    End Sub

End Class
End Namespace
