Imports System.Math
Imports System.IO
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads a saved project into the main screen. Two 36001-slot arrays are read from one binary
    ''' file, settings and controls are restored, older data is converted, and warnings are shown.
    ''' FileChk selects the source: 100 is the file under KihonFolder, 110 is the first ListBox1
    ''' item, and 111 is RirekiName. Any other value uses _pendingFilePath when it is set, or the
    ''' dialog's file otherwise. A missing file jumps to label 3 and skips the restore above it, but
    ''' the checks after it still run.
    ''' </summary>
    Private Sub LoadBuildingFile()

        ' i and j are loop indexes reused by every block below. groupNo and counter are also
        ' reused for unrelated jobs: type-5 group numbering, the type-13 code shift, the warning
        ' flag and the clean-up flag. Each block assigns them before it reads them.
        Dim i, j, groupNo, counter As Integer
        ' renkabeChange stays 0 unless the DFRenkabe check sets 1, 2 or 3. Only 1 and 2 are read
        ' again, by the messages shown after loading.
        Dim renkabeChange As Object

        ' Both arrays are read in the same order they lie in the file, base first, so swapping the
        ' FileGet calls would misplace every slot used below.
        Dim baseData(36000), extData(36000) As Object
        ' buf later holds the recomputed degradation value and then the text of slot 250. bufA
        ' only receives the Dir result for the control file.
        Dim buf, bufA As String
        ' ba and bb are Single scratch values for the wall value and wall height rebuilt in the
        ' precision-diagnosis block after label 3.
        Dim ba, bb As Single

        ' buf must start empty. The degradation comparison leaves it untouched when the chosen
        ' total is zero, and the label text is then compared with this empty string.
        buf = ""
        ' A starting value of 0 matches neither 1 nor 2, so no DFRenkabe message appears unless
        ' the check below records a real change.
        renkabeChange = 0

        '愛媛県用診断計算書文字格納配列を初期化する
        For i = 0 To 500
            ' The 501 text slots are cleared before the source file is checked. A missing-file
            ' jump to label 3 therefore leaves them empty instead of holding text from the
            ' previous project.
            SyvovanSyosiki(i) = ""
        Next

        ' The wait cursor stays up until the restore ends. Each missing-file branch restores the
        ' default cursor before its message box, so the dialog is not shown under a wait cursor.
        Cursor.Current = Cursors.WaitCursor
        ' bufs holds the path chosen by FileChk. It is used for both the existence test and
        ' FileOpen, so the tested file is the one that is read.
        Dim bufs As String
        ' The four branches differ in where the path comes from. Each repeats the same existence
        ' test, progress-panel setup and two-array read, so a change to the read sequence has to
        ' be made in all four to keep them alike. Only this first branch also removes the control
        ' file and blanks KanriPCname and YomikomiFileName.
        If FileChk = 100 Then
            ' 大臣基準かどうか判別するため、大臣基準ファイル名を作成する
            bufs = KihonFolder & ogf()
            ' Dir returns "" for a missing path.
            If Dir(bufs, vbNormal) = "" Then
                Cursor.Current = Cursors.Default
                MessageBox.Show(ofa(), imf(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' On this path the progress panel is never shown. The code after label 3 still
                ' hides it and shows Panel設計概要, so the screen ends in the same layout as after a
                ' successful load.
                GoTo 3
            End If
            ' 編集か早いもの勝ちかを判別して、必要なら管理ファイルを削除する
            If HAYAIMONOGATI = True Then
                ' The hidden control file has its attributes cleared first, because File.Delete
                ' fails on a read-only file.
                bufA = Dir$(KanriPCname, vbHidden)
                ' Dir$ with vbHidden returns "" when the control file does not exist, so SetAttr
                ' and File.Delete run only for a file that is present.
                If bufA <> "" Then
                    SetAttr(KanriPCname, FileAttribute.Normal)
                    File.Delete(KanriPCname)
                End If
            End If
            ' After this point the flag reads as False whatever it held before, and both file-name
            ' fields are blank. Only the FileChk 100 branch resets these three values.
            HAYAIMONOGATI = False 'FALSE=編集中、TRUE=一般終了
            KanriPCname = ""
            YomikomiFileName = ""
            ' BringToFront puts the progress panel above the design overview, which is hidden a
            ' few steps later. The progress bar is then visible for the whole restore.
            Panel進捗.BringToFront()
            ' The bar starts at 0 and rises in steps of 10 as blocks of the restore finish. It
            ' reaches 100 just before the panel is hidden after label 3.
            ProgressBar進捗.Value = 0
            Panel進捗.Visible = True
            Label進捗.Text = ogg()
            ' DoEvents lets the progress panel paint before the blocking read.
            System.Windows.Forms.Application.DoEvents()
            ' The overview panel and both score groups are hidden while data is being pushed into
            ' controls. The overview panel is shown again near the end, and only the score group
            ' that matches TaiShindan is made visible.
            Panel設計概要.Visible = False
            Group上部構造評点一般.Visible = False
            Group上部構造評点精密.Visible = False
            ' The file is closed as soon as both arrays are in, so it is not held open during the
            ' dialogs below.
            _fileNumber = FreeFile()
            ' FreeFile returns an unused file number. It is kept in the class field _fileNumber,
            ' and the file is opened read-only in binary mode.
            FileOpen(_fileNumber, bufs, OpenMode.Binary, OpenAccess.Read)
            ' FileGet on an Object array fills every slot in order from the current file position.
            ' After this call the position sits at the start of the second array, which the next
            ' call then reads.
            FileGet(_fileNumber, baseData)
            FileGet(_fileNumber, extData)
            FileClose(_fileNumber)

        ElseIf FileChk = 110 Then
            ' ListBox1 must contain at least one item. Its first item is taken as the full path of
            ' the file to open.
            bufs = ListBox1.Items(0).ToString
            If Dir(bufs, vbNormal) = "" Then
                Cursor.Current = Cursors.Default
                MessageBox.Show(ofa(), imf(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                GoTo 3
            End If
            Panel進捗.BringToFront()
            ProgressBar進捗.Value = 0
            Panel進捗.Visible = True
            Label進捗.Text = ogg()
            System.Windows.Forms.Application.DoEvents()
            Panel設計概要.Visible = False
            Group上部構造評点一般.Visible = False
            Group上部構造評点精密.Visible = False
            _fileNumber = FreeFile()
            FileOpen(_fileNumber, bufs, OpenMode.Binary, OpenAccess.Read)
            FileGet(_fileNumber, baseData)
            FileGet(_fileNumber, extData)
            FileClose(_fileNumber)
        ElseIf FileChk = 111 Then
            ' RirekiName must already hold a full path. It goes through the same existence test as
            ' the other sources.
            bufs = RirekiName
            If Dir(bufs, vbNormal) = "" Then
                Cursor.Current = Cursors.Default
                MessageBox.Show(ofa(), imf(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                GoTo 3
            End If
            Panel進捗.BringToFront()
            ProgressBar進捗.Value = 0
            Panel進捗.Visible = True
            Label進捗.Text = ogg()
            System.Windows.Forms.Application.DoEvents()
            Panel設計概要.Visible = False
            Group上部構造評点一般.Visible = False
            Group上部構造評点精密.Visible = False
            _fileNumber = FreeFile()
            FileOpen(_fileNumber, bufs, OpenMode.Binary, OpenAccess.Read)
            FileGet(_fileNumber, baseData)
            FileGet(_fileNumber, extData)
            FileClose(_fileNumber)
        Else
            ' A non-empty _pendingFilePath takes priority over the dialog's file name. The
            ' truncation test on the file extension further down still reads
            ' OpenFileDialog1.FileName, whichever path was loaded.
            If _pendingFilePath <> "" Then
                bufs = _pendingFilePath
            Else
                bufs = OpenFileDialog1.FileName
            End If
            If Dir(bufs, vbNormal) = "" Then
                Cursor.Current = Cursors.Default
                MessageBox.Show(ofa(), imf(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                GoTo 3
            End If
            Panel進捗.BringToFront()
            ProgressBar進捗.Value = 0
            Panel進捗.Visible = True
            Label進捗.Text = ogg()
            System.Windows.Forms.Application.DoEvents()
            Panel設計概要.Visible = False
            Group上部構造評点一般.Visible = False
            Group上部構造評点精密.Visible = False
            _fileNumber = FreeFile()
            FileOpen(_fileNumber, bufs, OpenMode.Binary, OpenAccess.Read)
            FileGet(_fileNumber, baseData)
            FileGet(_fileNumber, extData)
            FileClose(_fileNumber)
        End If
        ' From here on both arrays are in memory and the file is closed. Every later step works
        ' only on baseData and extData.
        ProgressBar進捗.Value = 10
        ' Stays True until near the end, where every path that gets that far resets it to False.
        _isCalculating2 = True

        '床配置面積・床面積外6面積
        For i = 1 To 3
            ' Each floor's nine area values sit in a block of ten slots starting at 35600. Floor 2
            ' starts at 35610 and floor 3 at 35620, so the floor-2 porch area is slot 35614. Val
            ' turns blank slots into 0. The same block is read again after label 3 when slot 35590
            ' holds jue or iss.
            TyokuYukaMenseki(i) = Val(extData(35600 + (i - 1) * 10)) '床面積
            TyokuBalMenseki(i) = Val(extData(35601 + (i - 1) * 10)) '縁側面積
            TyokuKoyaMenseki(i) = Val(extData(35602 + (i - 1) * 10)) 'ｺｰﾔﾊｳｽ面積
            TyokuOHMenseki(i) = Val(extData(35603 + (i - 1) * 10)) 'OH面積
            TyokuPochMenseki(i) = Val(extData(35604 + (i - 1) * 10)) 'ポーチ面積
            TyokuHukiMenseki(i) = Val(extData(35605 + (i - 1) * 10)) '吹抜面積
            TyokuKoryoMenseki(i) = Val(extData(35606 + (i - 1) * 10)) '床面積考慮面積
            TyokuSinseiMenseki(i) = Val(extData(35607 + (i - 1) * 10)) '申請期面積
            TyokuKoryoHoseiMenseki(i) = Val(extData(35608 + (i - 1) * 10)) '考慮面積補正面積
        Next
        ' SaisyoChk is switched between False and True around several control changes below. It
        ' ends the restore set to True, just before the flags copied from HozonCHK.
        SaisyoChk = False
        ' These settings are copied from baseData without conversion, so they keep whatever type
        ' the file stored. The radio buttons further down choose by comparing these values with 0,
        ' 1 and 2.
        YaneSyurui = baseData(100)
        Kaidate = baseData(101)
        JibanSyurui = baseData(102)
        JibanBairitu = baseData(103)
        JisinTiikiKeisu = baseData(104)
        TasetuTiku = baseData(105)
        SekisetuHukasa = baseData(106)
        ' The snow values in slots 155–159 are read again from the same slots just before the
        ' snow-depth text box is filled, so both reads give the same result.
        SekisetuNoki = baseData(155)
        SekisetuJisin = baseData(156)
        SekisetuTaniJ = baseData(157)
        SekisetuYane = baseData(158)
        SekisetuTuika = baseData(159)
        JisinTiikiKeisuButton = baseData(107)
        ' Only jue changes the setting. Any other value leaves WYukaSiyoHukinuke and the checkbox
        ' as they were.
        If baseData(108) = jue Then
            ' The slot has just been found equal to jue, so WYukaSiyoHukinuke receives that same
            ' value.
            WYukaSiyoHukinuke = baseData(108)
            Check４ｍ吹抜.Checked = True
        End If
        ' Only 1 and 2 are accepted. Anything else warns and falls back to general diagnosis.
        If baseData(110) = 1 Or baseData(110) = 2 Then
            TaiShindan = baseData(110)
        Else
            ' The warning is shown before TaiShindan is used. The fallback value 1 then steers the
            ' joint values, the wall-value caps and the score display through their
            ' general-diagnosis paths.
            MessageBox.Show(ogh(), imf(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            TaiShindan = 1
        End If
        ' TairyokuKeisan is read from slot 115 again later. After CheckAndReport it is overwritten
        ' to suit the diagnosis type, so the stored value mainly affects the choices made during
        ' the restore.
        TairyokuKeisan = baseData(115)
        ' YaneSyuruiKaju changes only for a stored 0, 1 or 2. Other values keep the previous
        ' value.
        If TairyokuKeisan = 1 Then
            ' Val turns a blank or non-numeric slot into 0, so a blank slot sets YaneSyuruiKaju to
            ' 0. It is not kept. When TairyokuKeisan is not 1, slot 109 is ignored.
            If Val(baseData(109)) = 0 Then
                YaneSyuruiKaju = 0
            ElseIf Val(baseData(109)) = 1 Then
                YaneSyuruiKaju = 1
            ElseIf Val(baseData(109)) = 2 Then
                YaneSyuruiKaju = 2
            End If
        End If
        ' The range test below runs straight after this assignment. Every later use, including the
        ' construction-method radios, therefore sees a value from 1 to 3.
        TaiShindanKOHO = baseData(111)
        ' Values outside 1–3 fall back to 1.
        If TaiShindanKOHO < 1 Or TaiShindanKOHO > 3 Then
            TaiShindanKOHO = 1
        End If
        WFloorUse = baseData(112)
        ' KakuMensekiKeisan is reloaded from slot 116 only when TairyokuKeisan is 1. Otherwise it
        ' is set to False further down.
        KakuMensekiKeisan = baseData(116)
        ' General diagnosis shares one joint value across all floors. Precision diagnosis keeps
        ' one per floor in slots 117–119.
        If TaiShindan = 1 Then
            ' Slot 113 is copied to all three floors. The general joint radios later read floor 1
            ' only, while the saved baseline for change detection copies all three.
            WWSetugoNo(1) = baseData(113)
            WWSetugoNo(2) = baseData(113)
            WWSetugoNo(3) = baseData(113)
        Else
            WWSetugoNo(1) = baseData(117)
            WWSetugoNo(2) = baseData(118)
            WWSetugoNo(3) = baseData(119)
        End If

        ' Floor i reads slots 120 + i, 130 + i and 140 + i. Example: floor 3 reads 123, 133 and
        ' 143.
        For i = 1 To 3
            ' A zero HituyoTairyoku for a floor later blanks that floor's score and verdict labels
            ' in general diagnosis. A blank slot has that effect because Val gives 0.
            HituyoTairyoku(i) = Val(baseData(120 + i)) '各階必用耐力
            SumKabeRyoXK(i) = Val(baseData(130 + i)) 'Ｘ方向面積倍率
            SumKabeRyoYK(i) = Val(baseData(140 + i)) 'Ｙ方向面積倍率
        Next

        '過去見え消し許容応力度格納処理
        If Val(Mid$(baseData(1), 5)) >= 1.2 Then
            ' The test above takes slot 1 from its fifth character on. Val reads only the leading
            ' number of that tail, and only that number is compared with 1.2. Below that,
            ' SyokiGoseiTeigen keeps its current contents. Slots 160–167 fill rows 0–3 in pairs,
            ' column 2 first.
            SyokiGoseiTeigen(0, 2) = CDbl(Val(baseData(160)))
            SyokiGoseiTeigen(0, 3) = CDbl(Val(baseData(161)))
            SyokiGoseiTeigen(1, 2) = CDbl(Val(baseData(162)))
            SyokiGoseiTeigen(1, 3) = CDbl(Val(baseData(163)))
            SyokiGoseiTeigen(2, 2) = CDbl(Val(baseData(164)))
            SyokiGoseiTeigen(2, 3) = CDbl(Val(baseData(165)))
            SyokiGoseiTeigen(3, 2) = CDbl(Val(baseData(166)))
            SyokiGoseiTeigen(3, 3) = CDbl(Val(baseData(167)))
            ' Zero, including blank slots, falls back to 0.7 for rows 0–1 and 1 for rows 2–3.
            If SyokiGoseiTeigen(0, 2) = 0 Then SyokiGoseiTeigen(0, 2) = 0.7
            If SyokiGoseiTeigen(0, 3) = 0 Then SyokiGoseiTeigen(0, 3) = 0.7
            If SyokiGoseiTeigen(1, 2) = 0 Then SyokiGoseiTeigen(1, 2) = 0.7
            If SyokiGoseiTeigen(1, 3) = 0 Then SyokiGoseiTeigen(1, 3) = 0.7
            If SyokiGoseiTeigen(2, 2) = 0 Then SyokiGoseiTeigen(2, 2) = 1
            If SyokiGoseiTeigen(2, 3) = 0 Then SyokiGoseiTeigen(2, 3) = 1
            If SyokiGoseiTeigen(3, 2) = 0 Then SyokiGoseiTeigen(3, 2) = 1
            If SyokiGoseiTeigen(3, 3) = 0 Then SyokiGoseiTeigen(3, 3) = 1
        End If

        ' LineCount is taken from the file as is. It is capped to 1000 only after the line rows
        ' have been copied.
        LineCount = baseData(200) 'ラインカウント
        Kaku4Count = baseData(201) '角度補正4カウント
        DfGRID = baseData(202) '１間寸法グリッド
        YukaGoseiCount = baseData(203) '床組数
        ' KyoyoHensinRitu later ticks the 30% radio only when it is exactly 0.3. Any other stored
        ' value, including blank, ticks the 15% radio.
        KyoyoHensinRitu = baseData(204) '偏心率
        ' Miman900Chk is read here so that the DFRenkabe check below can use it. It is read again
        ' from slot 205 before its checkbox is set.
        Miman900Chk = baseData(205) '900未満たすき算定
        SaisyoChk = False
        ' Only a stored 1 ticks the shape-increase box. The next test may clear and disable it
        ' again.
        If baseData(206) = 1 Then '形状割増
            Check形状割増.Checked = True
        Else
            Check形状割増.Checked = False
        End If
        ' This must come after the slot-206 restore. With TairyokuKeisan 1, the box ends cleared
        ' and disabled whatever the file said.
        If TairyokuKeisan = 1 Then
            Check形状割増.Enabled = False
            Check形状割増.Checked = False
        Else
            Check形状割増.Enabled = True
        End If
        ' renkabeChange records how the file changed DFRenkabe. 1 means the file turned it on
        ' while it was off, 2 means it turned it off while it was on, and 3 means the slot held
        ' neither jue nor iss and DFRenkabe was kept. It is checked only when Miman900Chk is
        ' False. The later message uses values 1 and 2.
        If Not Miman900Chk Then
            If baseData(207) = jue Then '偏心充足計算適用
                If DFRenkabe = False Then
                    renkabeChange = 1
                End If
                DFRenkabe = True
            ElseIf baseData(207) = iss Then
                If DFRenkabe = True Then
                    renkabeChange = 2
                End If
                DFRenkabe = False
            Else
                renkabeChange = 3
            End If
        End If
        ProgressBar進捗.Value = 20
        '壁仕様数と充足判定個所
        If Val(baseData(208)) > 0 Then
            ' Only a positive value is copied. Blank or negative slots give 0, and a KabeCount of
            ' 0 suppresses the DFRenkabe messages after loading.
            KabeCount = baseData(208)
        Else
            KabeCount = 0
        End If
        SaisyoChk = True
        HokokusyoBango = baseData(210) '報告書No
        SaisyoChk = False
        ' Slot 236 also decides later whether the checkbox text colour is compared with the 0.9
        ' limit. Any value other than jue clears both the checkbox and RekkaHokyoChk.
        If baseData(236) = jue Then
            Check劣化補強後09.Checked = True
            RekkaHokyoChk = True
        Else
            Check劣化補強後09.Checked = False
            RekkaHokyoChk = False
        End If
        SaisyoChk = True
        ' The eccentricity-sufficiency box is always ticked at this point. In precision diagnosis
        ' it is disabled and cleared again near the end.
        Check偏心充足計算.Checked = True
        ' Each of the 10 wall entries uses 11 slots. Fields 0–2 are copied only when they are not
        ' П, so П keeps the current text. Fields 8–11 come from offsets 7–10 and the ratio in
        ' field 7 from 410 + i. Example: entry 2 reads 322–332 plus 412.
        For i = 0 To 9
            If baseData(300 + i * 11) <> П Then
                ' Fields 0–2 keep their stored text without Val. A П slot leaves the field holding
                ' what it held before the load, so values from the previous project can survive
                ' there.
                KabeYoso(i, 0) = baseData(300 + i * 11)
            End If
            If baseData(301 + i * 11) <> П Then
                KabeYoso(i, 1) = baseData(301 + i * 11)
            End If
            If baseData(302 + i * 11) <> П Then
                KabeYoso(i, 2) = baseData(302 + i * 11)
            End If
            ' Fields 3–6 and 8–11 go through Val, so blank or non-numeric slots become 0. A stored
            ' field 6 or 11 is kept only if the ratio test below fails.
            KabeYoso(i, 3) = Val(baseData(303 + i * 11))
            KabeYoso(i, 4) = Val(baseData(304 + i * 11))
            KabeYoso(i, 5) = Val(baseData(305 + i * 11))
            KabeYoso(i, 6) = Val(baseData(306 + i * 11))
            KabeYoso(i, 8) = Val(baseData(307 + i * 11))
            KabeYoso(i, 9) = Val(baseData(308 + i * 11))
            KabeYoso(i, 10) = Val(baseData(309 + i * 11))
            KabeYoso(i, 11) = Val(baseData(310 + i * 11))
            ' The ten ratios sit in slots 410–419, straight after the 110-slot block 300–409 used
            ' by the entries. Field 7 therefore does not share the 11-slot stride.
            KabeYoso(i, 7) = Val(baseData(410 + i))
            ' A ratio in field 7 strictly between 0 and 1 recomputes field 6. The result is a base
            ' value plus (field 4 − base) × ratio, plus fields 3 and 5. The base depends on which
            ' marker field 1 contains, and the first marker that matches wins. jnp uses a base of
            ' zero. If no marker matches, field 6 keeps the stored value. Example with jth: field
            ' 3 = 0.5, field 4 = 3.4, field 5 = 0, ratio 0.5 gives 0.5 + 2.4 + 1.0 × 0.5 = 3.4.
            ' The +0.01 before Fix stops a float such as 339.99999 from truncating to 3.39. The
            ' result is rounded down to two decimals.
            If Val(KabeYoso(i, 7)) > 0 And Val(KabeYoso(i, 7)) < 1 Then
                ' InStr finds each marker anywhere in the field-1 text. If a text contains several
                ' markers, the first test in the order jth, jti, jtj, jtk, jnp decides the base.
                If InStr(KabeYoso(i, 1), jth) > 0 Then
                    KabeYoso(i, 6) = Fix((Val(KabeYoso(i, 3)) + 2.4 + (Val(KabeYoso(i, 4)) - 2.4) * Val(KabeYoso(i, 7)) + Val(KabeYoso(i, 5))) * 100 + 0.01) / 100
                ElseIf InStr(KabeYoso(i, 1), jti) > 0 Then
                    KabeYoso(i, 6) = Fix((Val(KabeYoso(i, 3)) + 2.8 + (Val(KabeYoso(i, 4)) - 2.8) * Val(KabeYoso(i, 7)) + Val(KabeYoso(i, 5))) * 100 + 0.01) / 100
                ElseIf InStr(KabeYoso(i, 1), jtj) > 0 Then
                    KabeYoso(i, 6) = Fix((Val(KabeYoso(i, 3)) + 3.5 + (Val(KabeYoso(i, 4)) - 3.5) * Val(KabeYoso(i, 7)) + Val(KabeYoso(i, 5))) * 100 + 0.01) / 100
                ElseIf InStr(KabeYoso(i, 1), jtk) > 0 Then
                    ' Another example with jtk: field 3 = 0, field 4 = 5.9, field 5 = 0.2 and
                    ' ratio 0.25 give 0 + 3.9 + 2.0 × 0.25 + 0.2 = 4.6. That becomes 460.01 after
                    ' ×100 + 0.01, Fix makes it 460, and the result is 4.6.
                    KabeYoso(i, 6) = Fix((Val(KabeYoso(i, 3)) + 3.9 + (Val(KabeYoso(i, 4)) - 3.9) * Val(KabeYoso(i, 7)) + Val(KabeYoso(i, 5))) * 100 + 0.01) / 100
                ElseIf InStr(KabeYoso(i, 1), jnp) > 0 Then
                    ' With jnp there is no base. For example, field 3 = 0, field 4 = 2.5, field 5
                    ' = 0 and ratio 0.4 give 1.0.
                    KabeYoso(i, 6) = Fix((Val(KabeYoso(i, 3)) + Val(KabeYoso(i, 4)) * Val(KabeYoso(i, 7)) + Val(KabeYoso(i, 5))) * 100 + 0.01) / 100
                End If
                ' The caps apply only inside this ratio branch. Field 6 values read straight from
                ' the file keep whatever size they have. General diagnosis (1) caps at 10 and
                ' precision diagnosis (2) caps at 14.
                If TaiShindan = 1 And KabeYoso(i, 6) > 10 Then
                    ' The cap is tested after the marker chain. A field 6 left unchanged because
                    ' no marker matched is still capped if it exceeds the limit.
                    KabeYoso(i, 6) = 10
                End If
                '２精密診断時の場合の２階までで梁下710から外れる場合の処理
                If TaiShindan = 2 And KabeYoso(i, 6) > 14 Then
                    KabeYoso(i, 6) = 14
                End If
                '高さ変更対応
                If InStr(KabeYoso(i, 1), jth) > 0 Then
                    ' Field 11 uses the same pattern as field 6, with bases 480, 560, 680 and 750
                    ' and no ×100 scaling. Example with jti: field 8 = 0, field 9 = 760, field 10
                    ' = 0 and ratio 0.5 give 560 + 200 × 0.5 = 660.
                    KabeYoso(i, 11) = Val(KabeYoso(i, 8)) + 480 + (Val(KabeYoso(i, 9)) - 480) * Val(KabeYoso(i, 7)) + Val(KabeYoso(i, 10))
                ElseIf InStr(KabeYoso(i, 1), jti) > 0 Then
                    KabeYoso(i, 11) = Val(KabeYoso(i, 8)) + 560 + (Val(KabeYoso(i, 9)) - 560) * Val(KabeYoso(i, 7)) + Val(KabeYoso(i, 10))
                ElseIf InStr(KabeYoso(i, 1), jtj) > 0 Then
                    KabeYoso(i, 11) = Val(KabeYoso(i, 8)) + 680 + (Val(KabeYoso(i, 9)) - 680) * Val(KabeYoso(i, 7)) + Val(KabeYoso(i, 10))
                ElseIf InStr(KabeYoso(i, 1), jtk) > 0 Then
                    KabeYoso(i, 11) = Val(KabeYoso(i, 8)) + 750 + (Val(KabeYoso(i, 9)) - 750) * Val(KabeYoso(i, 7)) + Val(KabeYoso(i, 10))
                ElseIf InStr(KabeYoso(i, 1), jnp) > 0 Then
                    KabeYoso(i, 11) = Val(KabeYoso(i, 8)) + Val(KabeYoso(i, 9)) * Val(KabeYoso(i, 7)) + Val(KabeYoso(i, 10))
                End If
                ' The result is rounded down to a whole number, with 0.01 added first. For
                ' example, 659.996 becomes 660 and 660.6 becomes 660.
                KabeYoso(i, 11) = Fix(KabeYoso(i, 11) + 0.01)
            End If
        Next
        ' Entries 10–19 come from extData 13700 + i × 11, with ratios from 13810 + i.
        For i = 0 To 9 'Ｘ方向
            ' The rules from the first block apply unchanged. Only the source array and offsets
            ' differ, so a change to a formula or cap has to be repeated in all four blocks.
            If extData(13700 + i * 11) <> П Then
                KabeYoso(i + 10, 0) = extData(13700 + i * 11)
            End If
            If extData(13701 + i * 11) <> П Then
                KabeYoso(i + 10, 1) = extData(13701 + i * 11)
            End If
            If extData(13702 + i * 11) <> П Then
                KabeYoso(i + 10, 2) = extData(13702 + i * 11)
            End If
            KabeYoso(i + 10, 3) = Val(extData(13703 + i * 11))
            KabeYoso(i + 10, 4) = Val(extData(13704 + i * 11))
            KabeYoso(i + 10, 5) = Val(extData(13705 + i * 11))
            KabeYoso(i + 10, 6) = Val(extData(13706 + i * 11))
            KabeYoso(i + 10, 8) = Val(extData(13707 + i * 11))
            KabeYoso(i + 10, 9) = Val(extData(13708 + i * 11))
            KabeYoso(i + 10, 10) = Val(extData(13709 + i * 11))
            KabeYoso(i + 10, 11) = Val(extData(13710 + i * 11))
            KabeYoso(i + 10, 7) = Val(extData(13810 + i))
            ' The ratio test, caps and height rule match the first block. Field 11 keeps its
            ' stored value when field 1 carries none of the five markers.
            If Val(KabeYoso(i + 10, 7)) > 0 And Val(KabeYoso(i + 10, 7)) < 1 Then
                If InStr(KabeYoso(i + 10, 1), jth) > 0 Then
                    KabeYoso(i + 10, 6) = Fix((Val(KabeYoso(i + 10, 3)) + 2.4 + (Val(KabeYoso(i + 10, 4)) - 2.4) * Val(KabeYoso(i + 10, 7)) + Val(KabeYoso(i + 10, 5))) * 100 + 0.01) / 100
                ElseIf InStr(KabeYoso(i + 10, 1), jti) > 0 Then
                    KabeYoso(i + 10, 6) = Fix((Val(KabeYoso(i + 10, 3)) + 2.8 + (Val(KabeYoso(i + 10, 4)) - 2.8) * Val(KabeYoso(i + 10, 7)) + Val(KabeYoso(i + 10, 5))) * 100 + 0.01) / 100
                ElseIf InStr(KabeYoso(i + 10, 1), jtj) > 0 Then
                    KabeYoso(i + 10, 6) = Fix((Val(KabeYoso(i + 10, 3)) + 3.5 + (Val(KabeYoso(i + 10, 4)) - 3.5) * Val(KabeYoso(i + 10, 7)) + Val(KabeYoso(i + 10, 5))) * 100 + 0.01) / 100
                ElseIf InStr(KabeYoso(i + 10, 1), jtk) > 0 Then
                    KabeYoso(i + 10, 6) = Fix((Val(KabeYoso(i + 10, 3)) + 3.9 + (Val(KabeYoso(i + 10, 4)) - 3.9) * Val(KabeYoso(i + 10, 7)) + Val(KabeYoso(i + 10, 5))) * 100 + 0.01) / 100
                ElseIf InStr(KabeYoso(i + 10, 1), jnp) > 0 Then
                    KabeYoso(i + 10, 6) = Fix((Val(KabeYoso(i + 10, 3)) + Val(KabeYoso(i + 10, 4)) * Val(KabeYoso(i + 10, 7)) + Val(KabeYoso(i + 10, 5))) * 100 + 0.01) / 100
                End If
                If TaiShindan = 1 And KabeYoso(i + 10, 6) > 10 Then
                    KabeYoso(i + 10, 6) = 10
                End If
                '２精密診断時の場合の２階までで梁下710から外れる場合の処理
                If TaiShindan = 2 And KabeYoso(i + 10, 6) > 14 Then
                    KabeYoso(i + 10, 6) = 14
                End If
                '高さ変更対応
                If InStr(KabeYoso(i + 10, 1), jth) > 0 Then
                    KabeYoso(i + 10, 11) = Val(KabeYoso(i + 10, 8)) + 480 + (Val(KabeYoso(i + 10, 9)) - 480) * Val(KabeYoso(i + 10, 7)) + Val(KabeYoso(i + 10, 10))
                ElseIf InStr(KabeYoso(i + 10, 1), jti) > 0 Then
                    KabeYoso(i + 10, 11) = Val(KabeYoso(i + 10, 8)) + 560 + (Val(KabeYoso(i + 10, 9)) - 560) * Val(KabeYoso(i + 10, 7)) + Val(KabeYoso(i + 10, 10))
                ElseIf InStr(KabeYoso(i + 10, 1), jtj) > 0 Then
                    KabeYoso(i + 10, 11) = Val(KabeYoso(i + 10, 8)) + 680 + (Val(KabeYoso(i + 10, 9)) - 680) * Val(KabeYoso(i + 10, 7)) + Val(KabeYoso(i + 10, 10))
                ElseIf InStr(KabeYoso(i + 10, 1), jtk) > 0 Then
                    KabeYoso(i + 10, 11) = Val(KabeYoso(i + 10, 8)) + 750 + (Val(KabeYoso(i + 10, 9)) - 750) * Val(KabeYoso(i + 10, 7)) + Val(KabeYoso(i + 10, 10))
                ElseIf InStr(KabeYoso(i + 10, 1), jnp) > 0 Then
                    KabeYoso(i + 10, 11) = Val(KabeYoso(i + 10, 8)) + Val(KabeYoso(i + 10, 9)) * Val(KabeYoso(i + 10, 7)) + Val(KabeYoso(i + 10, 10))
                End If
                KabeYoso(i + 10, 11) = Fix(KabeYoso(i + 10, 11) + 0.01)
            End If
        Next
        ' Entries 20–29 come from extData 13900 + i × 11, with ratios from 14010 + i.
        For i = 0 To 9 'Ｙ方向
            ' The Y-direction entries come from slots 13900–14009, with their ratios just after
            ' them. The layout per entry is the same as for the X block.
            If extData(13900 + i * 11) <> П Then
                KabeYoso(i + 20, 0) = extData(13900 + i * 11)
            End If
            If extData(13901 + i * 11) <> П Then
                KabeYoso(i + 20, 1) = extData(13901 + i * 11)
            End If
            If extData(13902 + i * 11) <> П Then
                KabeYoso(i + 20, 2) = extData(13902 + i * 11)
            End If
            KabeYoso(i + 20, 3) = Val(extData(13903 + i * 11))
            KabeYoso(i + 20, 4) = Val(extData(13904 + i * 11))
            KabeYoso(i + 20, 5) = Val(extData(13905 + i * 11))
            KabeYoso(i + 20, 6) = Val(extData(13906 + i * 11))
            KabeYoso(i + 20, 8) = Val(extData(13907 + i * 11))
            KabeYoso(i + 20, 9) = Val(extData(13908 + i * 11))
            KabeYoso(i + 20, 10) = Val(extData(13909 + i * 11))
            KabeYoso(i + 20, 11) = Val(extData(13910 + i * 11))
            KabeYoso(i + 20, 7) = Val(extData(14010 + i))
            If Val(KabeYoso(i + 20, 7)) > 0 And Val(KabeYoso(i + 20, 7)) < 1 Then
                If InStr(KabeYoso(i + 20, 1), jth) > 0 Then
                    KabeYoso(i + 20, 6) = Fix((Val(KabeYoso(i + 20, 3)) + 2.4 + (Val(KabeYoso(i + 20, 4)) - 2.4) * Val(KabeYoso(i + 20, 7)) + Val(KabeYoso(i + 20, 5))) * 100 + 0.01) / 100
                ElseIf InStr(KabeYoso(i + 20, 1), jti) > 0 Then
                    KabeYoso(i + 20, 6) = Fix((Val(KabeYoso(i + 20, 3)) + 2.8 + (Val(KabeYoso(i + 20, 4)) - 2.8) * Val(KabeYoso(i + 20, 7)) + Val(KabeYoso(i + 20, 5))) * 100 + 0.01) / 100
                ElseIf InStr(KabeYoso(i + 20, 1), jtj) > 0 Then
                    KabeYoso(i + 20, 6) = Fix((Val(KabeYoso(i + 20, 3)) + 3.5 + (Val(KabeYoso(i + 20, 4)) - 3.5) * Val(KabeYoso(i + 20, 7)) + Val(KabeYoso(i + 20, 5))) * 100 + 0.01) / 100
                ElseIf InStr(KabeYoso(i + 20, 1), jtk) > 0 Then
                    KabeYoso(i + 20, 6) = Fix((Val(KabeYoso(i + 20, 3)) + 3.9 + (Val(KabeYoso(i + 20, 4)) - 3.9) * Val(KabeYoso(i + 20, 7)) + Val(KabeYoso(i + 20, 5))) * 100 + 0.01) / 100
                ElseIf InStr(KabeYoso(i + 20, 1), jnp) > 0 Then
                    KabeYoso(i + 20, 6) = Fix((Val(KabeYoso(i + 20, 3)) + Val(KabeYoso(i + 20, 4)) * Val(KabeYoso(i + 20, 7)) + Val(KabeYoso(i + 20, 5))) * 100 + 0.01) / 100
                End If
                If TaiShindan = 1 And KabeYoso(i + 20, 6) > 10 Then
                    KabeYoso(i + 20, 6) = 10
                End If
                '２精密診断時の場合の２階までで梁下710から外れる場合の処理
                If TaiShindan = 2 And KabeYoso(i + 20, 6) > 14 Then
                    KabeYoso(i + 20, 6) = 14
                End If
                '高さ変更対応
                If InStr(KabeYoso(i + 20, 1), jth) > 0 Then
                    KabeYoso(i + 20, 11) = Val(KabeYoso(i + 20, 8)) + 480 + (Val(KabeYoso(i + 20, 9)) - 480) * Val(KabeYoso(i + 20, 7)) + Val(KabeYoso(i + 20, 10))
                ElseIf InStr(KabeYoso(i + 20, 1), jti) > 0 Then
                    KabeYoso(i + 20, 11) = Val(KabeYoso(i + 20, 8)) + 560 + (Val(KabeYoso(i + 20, 9)) - 560) * Val(KabeYoso(i + 20, 7)) + Val(KabeYoso(i + 20, 10))
                ElseIf InStr(KabeYoso(i + 20, 1), jtj) > 0 Then
                    KabeYoso(i + 20, 11) = Val(KabeYoso(i + 20, 8)) + 680 + (Val(KabeYoso(i + 20, 9)) - 680) * Val(KabeYoso(i + 20, 7)) + Val(KabeYoso(i + 20, 10))
                ElseIf InStr(KabeYoso(i + 20, 1), jtk) > 0 Then
                    KabeYoso(i + 20, 11) = Val(KabeYoso(i + 20, 8)) + 750 + (Val(KabeYoso(i + 20, 9)) - 750) * Val(KabeYoso(i + 20, 7)) + Val(KabeYoso(i + 20, 10))
                ElseIf InStr(KabeYoso(i + 20, 1), jnp) > 0 Then
                    KabeYoso(i + 20, 11) = Val(KabeYoso(i + 20, 8)) + Val(KabeYoso(i + 20, 9)) * Val(KabeYoso(i + 20, 7)) + Val(KabeYoso(i + 20, 10))
                End If
                KabeYoso(i + 20, 11) = Fix(KabeYoso(i + 20, 11) + 0.01)
            End If
        Next
        ' Entries 30–39 come from extData 14100 + i × 11, with ratios from 14210 + i.
        For i = 0 To 9 '斜め方向
            ' The diagonal entries occupy 14100–14209 and their ratios 14210–14219. These are the
            ' last wall slots before the line-data ranges further up in extData.
            If extData(14100 + i * 11) <> П Then
                KabeYoso(i + 30, 0) = extData(14100 + i * 11)
            End If
            If extData(14101 + i * 11) <> П Then
                KabeYoso(i + 30, 1) = extData(14101 + i * 11)
            End If
            If extData(14102 + i * 11) <> П Then
                KabeYoso(i + 30, 2) = extData(14102 + i * 11)
            End If
            KabeYoso(i + 30, 3) = Val(extData(14103 + i * 11))
            KabeYoso(i + 30, 4) = Val(extData(14104 + i * 11))
            KabeYoso(i + 30, 5) = Val(extData(14105 + i * 11))
            KabeYoso(i + 30, 6) = Val(extData(14106 + i * 11))
            KabeYoso(i + 30, 8) = Val(extData(14107 + i * 11))
            KabeYoso(i + 30, 9) = Val(extData(14108 + i * 11))
            KabeYoso(i + 30, 10) = Val(extData(14109 + i * 11))
            KabeYoso(i + 30, 11) = Val(extData(14110 + i * 11))
            KabeYoso(i + 30, 7) = Val(extData(14210 + i))
            If Val(KabeYoso(i + 30, 7)) > 0 And Val(KabeYoso(i + 30, 7)) < 1 Then
                If InStr(KabeYoso(i + 30, 1), jth) > 0 Then
                    ' The field-6 formulas in this block are the same as in the other three. Only
                    ' the height chain below differs.
                    KabeYoso(i + 30, 6) = Fix((Val(KabeYoso(i + 30, 3)) + 2.4 + (Val(KabeYoso(i + 30, 4)) - 2.4) * Val(KabeYoso(i + 30, 7)) + Val(KabeYoso(i + 30, 5))) * 100 + 0.01) / 100
                ElseIf InStr(KabeYoso(i + 30, 1), jti) > 0 Then
                    KabeYoso(i + 30, 6) = Fix((Val(KabeYoso(i + 30, 3)) + 2.8 + (Val(KabeYoso(i + 30, 4)) - 2.8) * Val(KabeYoso(i + 30, 7)) + Val(KabeYoso(i + 30, 5))) * 100 + 0.01) / 100
                ElseIf InStr(KabeYoso(i + 30, 1), jtj) > 0 Then
                    KabeYoso(i + 30, 6) = Fix((Val(KabeYoso(i + 30, 3)) + 3.5 + (Val(KabeYoso(i + 30, 4)) - 3.5) * Val(KabeYoso(i + 30, 7)) + Val(KabeYoso(i + 30, 5))) * 100 + 0.01) / 100
                ElseIf InStr(KabeYoso(i + 30, 1), jtk) > 0 Then
                    KabeYoso(i + 30, 6) = Fix((Val(KabeYoso(i + 30, 3)) + 3.9 + (Val(KabeYoso(i + 30, 4)) - 3.9) * Val(KabeYoso(i + 30, 7)) + Val(KabeYoso(i + 30, 5))) * 100 + 0.01) / 100
                ElseIf InStr(KabeYoso(i + 30, 1), jnp) > 0 Then
                    KabeYoso(i + 30, 6) = Fix((Val(KabeYoso(i + 30, 3)) + Val(KabeYoso(i + 30, 4)) * Val(KabeYoso(i + 30, 7)) + Val(KabeYoso(i + 30, 5))) * 100 + 0.01) / 100
                End If
                If TaiShindan = 1 And KabeYoso(i + 30, 6) > 10 Then
                    KabeYoso(i + 30, 6) = 10
                End If
                If TaiShindan = 2 And KabeYoso(i + 30, 6) > 14 Then
                    KabeYoso(i + 30, 6) = 14
                End If
                '高さ変更対応
                If InStr(KabeYoso(i + 30, 1), jth) > 0 Then
                    KabeYoso(i + 30, 11) = Val(KabeYoso(i + 30, 8)) + 480 + (Val(KabeYoso(i + 30, 9)) - 480) * Val(KabeYoso(i + 30, 7)) + Val(KabeYoso(i + 30, 10))
                ElseIf InStr(KabeYoso(i + 30, 1), jti) > 0 Then
                    KabeYoso(i + 30, 11) = Val(KabeYoso(i + 30, 8)) + 560 + (Val(KabeYoso(i + 30, 9)) - 560) * Val(KabeYoso(i + 30, 7)) + Val(KabeYoso(i + 30, 10))
                ElseIf InStr(KabeYoso(i + 30, 1), jtj) > 0 Then
                    KabeYoso(i + 30, 11) = Val(KabeYoso(i + 30, 8)) + 680 + (Val(KabeYoso(i + 30, 9)) - 680) * Val(KabeYoso(i + 30, 7)) + Val(KabeYoso(i + 30, 10))
                ElseIf InStr(KabeYoso(i + 30, 1), jtk) > 0 Then
                    ' In the diagonal block, any field 1 without the four jth–jtk markers takes
                    ' the zero-base height formula. The X and Y blocks instead leave field 11
                    ' unchanged when no marker matches.
                    KabeYoso(i + 30, 11) = Val(KabeYoso(i + 30, 8)) + 750 + (Val(KabeYoso(i + 30, 9)) - 750) * Val(KabeYoso(i + 30, 7)) + Val(KabeYoso(i + 30, 10))
                Else
                    KabeYoso(i + 30, 11) = Val(KabeYoso(i + 30, 8)) + Val(KabeYoso(i + 30, 9)) * Val(KabeYoso(i + 30, 7)) + Val(KabeYoso(i + 30, 10))
                End If
                ' As in the other blocks, the height is rounded down to a whole number after the
                ' 0.01 nudge. This runs only for ratios strictly between 0 and 1.
                KabeYoso(i + 30, 11) = Fix(KabeYoso(i + 30, 11) + 0.01)
            End If
        Next

        '階段追加の無限ループ対応
        For i = 0 To 39
            ' Field 12 for all 40 entries comes from baseData 440–479 in direct order, including
            ' the entries whose other fields come from extData. Nothing recomputes it during the
            ' load.
            KabeYoso(i, 12) = baseData(440 + i)
        Next
        ProgressBar進捗.Value = 30
        ' The three note text boxes take the stored text without conversion.
        Text地盤注意事項.Text = baseData(600)
        Text地形注意事項.Text = baseData(601)
        Text基礎注意事項.Text = baseData(602)
        ' Each radio takes its stored value in turn. When the file ticks more than one radio in a
        ' group that WinForms links, the assignment made last wins.
        Radio地盤良い.Checked = baseData(610)
        Radio地盤普通.Checked = baseData(611)
        GroundBadRadio1.Checked = baseData(612)
        GroundBadRadio2.Checked = baseData(613)
        GroundBadRadio3.Checked = baseData(614)
        ' If the file ticks none of the group, the first choice is ticked so the group always has
        ' a selection.
        If Radio地盤良い.Checked = False And
        Radio地盤普通.Checked = False And
        GroundBadRadio1.Checked = False And
        GroundBadRadio2.Checked = False And
        GroundBadRadio3.Checked = False Then
            ' The ground group has five choices. The fallback ticks only the first one, and only
            ' when all five are False.
            Radio地盤良い.Checked = True
        End If
        Radio地形平坦.Checked = baseData(615)
        TerrainCutRadio1.Checked = baseData(616)
        TerrainCutRadio2.Checked = baseData(617)
        TerrainCutRadio3.Checked = baseData(618)
        If Radio地形平坦.Checked = False And
        TerrainCutRadio1.Checked = False And
        TerrainCutRadio2.Checked = False And
        TerrainCutRadio3.Checked = False Then
            Radio地形平坦.Checked = True
        End If
        ' The seven foundation choices come from slots 619–625. The fallback after them ticks the
        ' first rebar choice.
        FoundationRebarRadio1.Checked = baseData(619)
        FoundationRebarRadio2.Checked = baseData(620)
        FoundationPlainRadio1.Checked = baseData(621)
        FoundationPlainRadio2.Checked = baseData(622)
        FoundationCobbleRadio1.Checked = baseData(623)
        FoundationCobbleRadio2.Checked = baseData(624)
        Radio基礎その他.Checked = baseData(625)
        If FoundationRebarRadio1.Checked = False And
        FoundationRebarRadio2.Checked = False And
        FoundationPlainRadio1.Checked = False And
        FoundationPlainRadio2.Checked = False And
        FoundationCobbleRadio1.Checked = False And
        FoundationCobbleRadio2.Checked = False And
        Radio基礎その他.Checked = False Then
            FoundationRebarRadio1.Checked = True
        End If

        ' Sekoreikaju(3..27) comes from slots 650–674. Entries 52–66 are then per-item totals.
        ' Example: entry 53 is 7 + 8.
        For i = 3 To 27
            ' The slots map one to one. For example, i = 3 reads slot 650 and i = 27 reads slot
            ' 674. The values keep the type stored in the file until the totals below pass them
            ' through Val.
            Sekoreikaju(i) = baseData(650 + i - 3)
        Next
        ' Entries 52–66 are always rebuilt from the loaded entries and are never read from the
        ' file. Changing an entry in 6–27 therefore changes its total on the next load.
        Sekoreikaju(52) = Val(Sekoreikaju(6))
        Sekoreikaju(53) = Val(Sekoreikaju(7)) + Val(Sekoreikaju(8))
        Sekoreikaju(54) = Val(Sekoreikaju(9)) + Val(Sekoreikaju(10))
        Sekoreikaju(55) = Val(Sekoreikaju(11))
        Sekoreikaju(56) = Val(Sekoreikaju(12)) + Val(Sekoreikaju(13))
        Sekoreikaju(57) = Val(Sekoreikaju(14)) + Val(Sekoreikaju(15))
        Sekoreikaju(58) = Val(Sekoreikaju(16))
        Sekoreikaju(59) = Val(Sekoreikaju(17)) + Val(Sekoreikaju(18))
        Sekoreikaju(60) = Val(Sekoreikaju(19)) + Val(Sekoreikaju(20))
        Sekoreikaju(61) = Val(Sekoreikaju(22))
        Sekoreikaju(62) = Val(Sekoreikaju(23))
        Sekoreikaju(63) = Val(Sekoreikaju(24))
        Sekoreikaju(64) = Val(Sekoreikaju(25))
        Sekoreikaju(65) = Val(Sekoreikaju(26))
        Sekoreikaju(66) = Val(Sekoreikaju(27))

        ' SaikoTakasa is the sum of entries 3, 4 and 5 after Val. For example, 1.2, 0.8 and 0.5
        ' give 2.5. A blank entry adds 0.
        SaikoTakasa = (Val(Sekoreikaju(3)) + Val(Sekoreikaju(4)) + Val(Sekoreikaju(5)))
        '精密診断地盤クリア（精密診断用）
        If baseData(900) = 1 Then
            ' Each of these boxes is ticked only for a stored 1. Any other value, blank included,
            ' clears it. The same rule applies to the plane, framing, roof-tile and part checks in
            ' slots 907–927.
            PrecisionGroundCheck1.Checked = True
        Else
            PrecisionGroundCheck1.Checked = False
        End If
        If baseData(901) = 1 Then
            PrecisionGroundCheck2.Checked = True
        Else
            PrecisionGroundCheck2.Checked = False
        End If
        If baseData(902) = 1 Then
            PrecisionGroundCheck3.Checked = True
        Else
            PrecisionGroundCheck3.Checked = False
        End If
        If baseData(903) = 1 Then
            PrecisionGroundCheck4.Checked = True
        Else
            PrecisionGroundCheck4.Checked = False
        End If
        If baseData(904) = 1 Then
            PrecisionGroundCheck5.Checked = True
        Else
            PrecisionGroundCheck5.Checked = False
        End If
        If baseData(905) = 1 Then
            PrecisionGroundCheck6.Checked = True
        Else
            PrecisionGroundCheck6.Checked = False
        End If
        If baseData(906) = 1 Then
            PrecisionGroundCheck7.Checked = True
        Else
            PrecisionGroundCheck7.Checked = False
        End If
        '精密診断構面クリア
        If baseData(907) = 1 Then
            PrecisionPlaneCheck1.Checked = True
        Else
            PrecisionPlaneCheck1.Checked = False
        End If
        If baseData(908) = 1 Then
            PrecisionPlaneCheck2.Checked = True
        Else
            PrecisionPlaneCheck2.Checked = False
        End If
        If baseData(909) = 1 Then
            PrecisionPlaneCheck3.Checked = True
        Else
            PrecisionPlaneCheck3.Checked = False
        End If
        If baseData(910) = 1 Then
            PrecisionPlaneCheck4.Checked = True
        Else
            PrecisionPlaneCheck4.Checked = False
        End If
        If baseData(911) = 1 Then
            PrecisionPlaneCheck5.Checked = True
        Else
            PrecisionPlaneCheck5.Checked = False
        End If
        If baseData(912) = 1 Then
            PrecisionPlaneCheck6.Checked = True
        Else
            PrecisionPlaneCheck6.Checked = False
        End If
        '精密診断横架材クリア
        If baseData(913) = 1 Then
            CheckPrecisionBeamMaterial1.Checked = True
        Else
            CheckPrecisionBeamMaterial1.Checked = False
        End If
        If baseData(914) = 1 Then
            PrecisionFramingCheck2.Checked = True
        Else
            PrecisionFramingCheck2.Checked = False
        End If
        If baseData(915) = 1 Then
            PrecisionFramingCheck3.Checked = True
        Else
            PrecisionFramingCheck3.Checked = False
        End If
        If baseData(916) = 1 Then
            PrecisionFramingCheck4.Checked = True
        Else
            PrecisionFramingCheck4.Checked = False
        End If
        '精密診断屋根瓦クリア
        If baseData(917) = 1 Then
            RoofFallingRidgeTile1CheckBox.Checked = True
        Else
            RoofFallingRidgeTile1CheckBox.Checked = False
        End If
        If baseData(918) = 1 Then
            RoofFallingRidgeTile2CheckBox.Checked = True
        Else
            RoofFallingRidgeTile2CheckBox.Checked = False
        End If
        If baseData(919) = 1 Then
            RoofFallingFlatTile1CheckBox.Checked = True
        Else
            RoofFallingFlatTile1CheckBox.Checked = False
        End If
        If baseData(920) = 1 Then
            RoofFallingFlatTile2CheckBox.Checked = True
        Else
            RoofFallingFlatTile2CheckBox.Checked = False
        End If
        If baseData(921) = 1 Then
            RoofFallingFlatTile3CheckBox.Checked = True
        Else
            RoofFallingFlatTile3CheckBox.Checked = False
        End If
        '精密診断部位クリア
        If baseData(922) = 1 Then
            CheckPrecisionPart1.Checked = True
        Else
            CheckPrecisionPart1.Checked = False
        End If
        If baseData(923) = 1 Then
            CheckPrecisionPart2.Checked = True
        Else
            CheckPrecisionPart2.Checked = False
        End If
        If baseData(924) = 1 Then
            CheckPrecisionPart3.Checked = True
        Else
            CheckPrecisionPart3.Checked = False
        End If
        If baseData(925) = 1 Then
            CheckPrecisionPart4.Checked = True
        Else
            CheckPrecisionPart4.Checked = False
        End If
        If baseData(926) = 1 Then
            CheckPrecisionPart5.Checked = True
        Else
            CheckPrecisionPart5.Checked = False
        End If
        If baseData(927) = 1 Then
            CheckPrecisionPart6.Checked = True
        Else
            CheckPrecisionPart6.Checked = False
        End If

        ' Slots 930–941 set these radios directly, with no fallback. If the file holds False in
        ' every slot of a group, that group ends with nothing ticked.
        BasicGoodRadio1.Checked = baseData(930)
        BasicSomewhatPoorRadio1.Checked = baseData(931)
        BasicVeryPoorRadio1.Checked = baseData(932)
        BasicGoodRadio2.Checked = baseData(933)
        BasicSomewhatPoorRadio2.Checked = baseData(934)
        BasicVeryPoorRadio2.Checked = baseData(935)
        BasicGoodRadio3.Checked = baseData(936)
        BasicSomewhatPoorRadio3.Checked = baseData(937)
        RadioFoundationVeryPoor3.Checked = baseData(938)
        Radio屋根落下瓦.Checked = baseData(939)
        Radio屋根落下金属.Checked = baseData(940)
        Radio屋根落下該当無.Checked = baseData(941)
        ' The precision findings text boxes take slots 950–958 as stored text.
        Text精密地盤所見.Text = baseData(950)
        Text精密構面所見.Text = baseData(951)
        Text精密横架材所見.Text = baseData(952)
        TextPrecisionPartFinding1.Text = baseData(953)
        TextPrecisionPartFinding2.Text = baseData(954)
        TextPrecisionPartFinding3.Text = baseData(955)
        TextPrecisionPartFinding4.Text = baseData(956)
        TextPrecisionPartFinding5.Text = baseData(957)
        TextPrecisionPartFinding6.Text = baseData(958)


        '「愛媛県診断計算書文字データ」格納配列に保存されているデータを格納配列に埋め戻す
        For i = 0 To 500
            ' These slots sit at 13000–13500, below the wall blocks that start at 13700.
            SyvovanSyosiki(i) = extData(13000 + i)
        Next
        '印字対象が未設定の場合に初期値を設定する
        If SyvovanSyosiki(72) = "" Then
            ' Only entries 72–78 get the lzo() default, and each one separately. A file that
            ' filled some of them keeps those texts, and other empty entries stay "".
            SyvovanSyosiki(72) = lzo()
        End If
        If SyvovanSyosiki(73) = "" Then
            SyvovanSyosiki(73) = lzo()
        End If
        If SyvovanSyosiki(74) = "" Then
            SyvovanSyosiki(74) = lzo()
        End If
        If SyvovanSyosiki(75) = "" Then
            SyvovanSyosiki(75) = lzo()
        End If
        If SyvovanSyosiki(76) = "" Then
            SyvovanSyosiki(76) = lzo()
        End If
        If SyvovanSyosiki(77) = "" Then
            SyvovanSyosiki(77) = lzo()
        End If
        If SyvovanSyosiki(78) = "" Then
            SyvovanSyosiki(78) = lzo()
        End If
        ' Val turns a blank slot into 0, which ticks Radio加筆無し. A value such as 2.5 matches none
        ' of the six tests.
        SindanNaiyoChk = Val(baseData(234))
        ' Values other than 0–5 leave all six radios as they were.
        If SindanNaiyoChk = 0 Then
            Radio加筆無し.Checked = True
        End If
        If SindanNaiyoChk = 1 Then
            Radio加筆補強前.Checked = True
        End If
        If SindanNaiyoChk = 2 Then
            Radio加筆補強後.Checked = True
        End If
        If SindanNaiyoChk = 3 Then
            Radio加筆診断時.Checked = True
        End If
        If SindanNaiyoChk = 4 Then
            Radio加筆改診断.Checked = True
        End If
        If SindanNaiyoChk = 5 Then
            Radio加筆改完了.Checked = True
        End If
        ' The loads from here on come mainly from extData, apart from the line rows and a few
        ' settings.
        ProgressBar進捗.Value = 40
        '真壁壁追加・削除・床追加・削除用内蔵データ
        For i = 1 To 100
            For j = 0 To 18
                ' Stride 20 with 19 fields per entry. Example: entry 1 field 0 is slot 33020, and
                ' entry 100 ends at 35018.
                SinData(i, j) = extData(33000 + i * 20 + j)
            Next
        Next
        ' The diagonal count is in the slot just before the diagonal block. Because i starts at 1,
        ' slots 35100–35109 are not read.
        NanameSinCount = extData(35099) '斜め壁内蔵数
        For i = 1 To 20
            For j = 0 To 9
                ' NanameSinData(i, j) is slot 35100 + i × 10 + j. Entries 1–20 cover 35110–35309.
                NanameSinData(i, j) = extData(35100 + i * 10 + j)
            Next
        Next
        ' Both axis labels and SinGenten go through Val, so blank slots give 0. The labels are
        ' stored on the shared SharedState object, not on this form.
        SharedState.XAxisLabel = Val(extData(35320))
        SharedState.YAxisLabel = Val(extData(35321))
        SinGenten = Val(extData(35322))

        ' Only an exact 1 turns fitting calculation on. KanaKeisanCHK = 1 is one of the conditions
        ' for the L1 column question and for the axis-name scan after loading.
        If Val(extData(35324)) = 1 Then
            KanaKeisanCHK = 1
            Radio接合金物計算有.Checked = True
            表示２ToolStripMenuItem.Visible = True
            表示２ToolStripMenuItem.Enabled = False
        Else
            KanaKeisanCHK = 0
            Radio接合金物計算無.Checked = True
            表示２ToolStripMenuItem.Visible = False
        End If
        '### 追加2012.02.13 環境設定内容あるいは　任意軸名 ###
        If extData(35325) = jue Or extData(35325) = iss Then
            任意軸名ToolStripMenuItem.Checked = extData(35325)
            ' Only jue or iss in slot 35325 changes the menu. In both cases the default item is
            ' cleared, and the other two items take opposite states. Any other value leaves all
            ' three menu items as they were.
            If 任意軸名ToolStripMenuItem.Checked = True Then
                環境設定内容ToolStripMenuItem.Checked = False
                デフォルトToolStripMenuItem.Checked = False
            Else
                環境設定内容ToolStripMenuItem.Checked = True
                デフォルトToolStripMenuItem.Checked = False
            End If
        End If

        If extData(35326) = jue Then
            Check接合.Checked = True
            ' The pale cyan background marks the on state. The off branch returns the checkbox to
            ' the system Control colour.
            Check接合.BackColor = Color.FromArgb(192, 255, 255)
            接合部仕様ToolStripMenuItem.Checked = True
            Check概要接合部.Checked = True
            SetugoSiyoChk = True
        Else
            Check接合.Checked = False
            Check接合.BackColor = Color.FromKnownColor(KnownColor.Control)
            接合部仕様ToolStripMenuItem.Checked = False
            Check概要接合部.Checked = False
            SetugoSiyoChk = False
        End If
        ' SinCount later bounds the axis-name scan. DFSinCount keeps a copy of the loaded count.
        SinCount = extData(35330) '真壁壁数
        XSinCount = extData(35331) 'Ｘ方向壁数
        YSinCount = extData(35332) 'Ｙ方向壁数
        DFSinCount = SinCount
        For i = 0 To 39 '変更対応
            ' Field 14 is not restored here.
            KabeYoso(i, 13) = extData(35710 + i) '高さ変更の場合の壁高さ
            ' Fields 13 and 15 are restored here for all 40 entries. In precision diagnosis they
            ' may be recomputed after label 3 when field 13 is zero and the ratio lies strictly
            ' between 0 and 1.
            KabeYoso(i, 15) = extData(35750 + i) '高さ変更の場合の梁下面
            KabeYoso(i, 16) = extData(35400 + i) '高さ変更の場合の東面高さ
            KabeYoso(i, 17) = extData(35440 + i) '高さ変更の場合の東面梁下面
        Next
        ' Any value other than jue, blank included, turns the wall-ratio area option off.
        If extData(35539) = jue Then
            TyokuKaberituMensekiChk = True
        Else
            TyokuKaberituMensekiChk = False
        End If
        ' The on state tints the box and uses the obh() text, while the off state resets the
        ' colour and uses obg(). The checkbox is set last in the off branch but first in the on
        ' branch.
        If TyokuKaberituMensekiChk = True Then
            CheckＤＦ壁率比面積.Checked = True
            CheckＤＦ壁率比面積.BackColor = Color.FromArgb(192, 255, 255)
            CheckＤＦ壁率比面積.Text = obh()
        Else
            CheckＤＦ壁率比面積.BackColor = Color.FromKnownColor(KnownColor.Control)
            CheckＤＦ壁率比面積.Text = obg()
            CheckＤＦ壁率比面積.Checked = False
        End If
        ' Rows use a stride of 10 slots, and only the first four of each ten are read. Row 0 is
        ' 35540–35543 and row 3 is 35570–35573.
        For i = 0 To 3

            For j = 0 To 3

                ' Example: (2,3) reads slot 35563.
                MaxKaberituMenseki(i, j) = extData(35540 + i * 10 + j)
            Next j
        Next


        '見え消し表記
        If extData(35700) = jue Or extData(35700) = iss Then
            ' FloorDisplayChk takes the stored value, and FloorDisplayNo goes through Val. Any
            ' other value in slot 35700 leaves both as they were.
            FloorDisplayChk = extData(35700)
            FloorDisplayNo = Val(extData(35701))
        End If
        '見え消し特有床倍率仕様
        TokuYukaSiyo(0, 0) = extData(35800)
        ' The five pairs occupy 35800–35809 in row order. Column 0 is shown as text as is, and
        ' column 1 is treated as a number below.
        TokuYukaSiyo(0, 1) = extData(35801)
        TokuYukaSiyo(1, 0) = extData(35802)
        TokuYukaSiyo(1, 1) = extData(35803)
        TokuYukaSiyo(2, 0) = extData(35804)
        TokuYukaSiyo(2, 1) = extData(35805)
        TokuYukaSiyo(3, 0) = extData(35806)
        TokuYukaSiyo(3, 1) = extData(35807)
        TokuYukaSiyo(4, 0) = extData(35808)
        TokuYukaSiyo(4, 1) = extData(35809)

        Text床倍率仕様1.Text = TokuYukaSiyo(0, 0)
        Text床倍率仕様2.Text = TokuYukaSiyo(1, 0)
        Text床倍率仕様3.Text = TokuYukaSiyo(2, 0)
        Text床倍率仕様4.Text = TokuYukaSiyo(3, 0)
        Text床倍率仕様5.Text = TokuYukaSiyo(4, 0)
        For i = 0 To 4
            ' Positive values are rounded down to two decimals, for example 1.257 to 1.25. Zero or
            ' negative values leave the text box untouched.
            If Val(TokuYukaSiyo(i, 1)) > 0 Then
                ' The value goes through Decimal before ×100, so binary float error does not cost
                ' a digit. As a Double, 1.15 × 100 can come out just under 115, and Fix would then
                ' give 1.14. CDec gives exactly 115.
                TokuYukaSiyo(i, 1) = CDbl(Fix(CDec(Val(TokuYukaSiyo(i, 1))) * 100) / 100)
            End If
        Next
        If Val(TokuYukaSiyo(0, 1)) > 0 Then
            ' ieo is the format string used throughout for these numbers. Zero or negative factors
            ' skip the assignment, so the text box keeps its earlier text.
            Text床倍率1.Text = Format(Val(TokuYukaSiyo(0, 1)), ieo)
        End If
        If Val(TokuYukaSiyo(1, 1)) > 0 Then
            Text床倍率2.Text = Format(Val(TokuYukaSiyo(1, 1)), ieo)
        End If
        If Val(TokuYukaSiyo(2, 1)) > 0 Then
            Text床倍率3.Text = Format(Val(TokuYukaSiyo(2, 1)), ieo)
        End If
        If Val(TokuYukaSiyo(3, 1)) > 0 Then
            Text床倍率4.Text = Format(Val(TokuYukaSiyo(3, 1)), ieo)
        End If
        If Val(TokuYukaSiyo(4, 1)) > 0 Then
            Text床倍率5.Text = Format(Val(TokuYukaSiyo(4, 1)), ieo)
        End If
        '見え消し床格状頁内蔵データ
        For i = 0 To 4
            For j = 0 To 4
                ' The 5×5 grid uses a stride of 10 from 35820. For example, KyokaiData(2,3) reads
                ' slot 35843.
                KyokaiData(i, j) = extData(35820 + i * 10 + j)
            Next j
        Next i
        ' The value 1000 in KyokaiData(1,0) turns on the range-line menu items.
        If KyokaiData(1, 0) = 1000 Then
            表示座標範囲線削除ToolStripMenuItem.Enabled = True
            表示座標範囲線表示ToolStripMenuItem.Checked = True
        End If

        groupNo = 0
        '線分格納配列のワークエリアに内蔵データをコピーする
        For i = 1 To 700
            For j = 0 To 38
                ' Row i, column j of the first 700 rows is slot 1000 + 40i + j. Row 1 starts at
                ' 1040 and row 700 ends at 29038. Column 39 of each 40-slot block and row 0 are
                ' not loaded.
                CadData(i, j) = baseData(1000 + i * 40 + j)
            Next
        Next

        For i = 1 To 300
            For j = 0 To 38
                ' Rows 701–1000 use the same 40-slot layout starting from extData 40. Row 1000
                ' ends at slot 12038, below the text slots at 13000.
                CadData(i + 700, j) = extData(i * 40 + j)
            Next
        Next

        ProgressBar進捗.Value = 50
        ' Only 1000 rows are loaded, so a larger stored count is capped.
        If LineCount > 1000 Then
            ' The cap keeps every later loop within the 1000 loaded rows. A file with a count of
            ' 1200 is treated as holding 1000 lines.
            LineCount = 1000
        End If

        If LineCount <> 0 Then
            For i = 1 To LineCount
                ' Type-6 lines always get 26 in column 7.
                If CadData(i, 0) = 6 And CadData(i, 7) <> 26 Then
                    CadData(i, 7) = 26
                End If
            Next i
        End If

        ' Type-5 lines are renumbered into consecutive groups of three. For each old group number
        ' from 1 to 50, matching rows are taken in row order and given groupNo. After the third
        ' match, groupNo goes up by one and the search moves to the next old number. Example: old
        ' groups 4 and 9 with three lines each become groups 1 and 2. Only the first three matches
        ' of an old number are renumbered. An old group with fewer than three lines leaves counter
        ' unreset, so the next old group's lines fill the same new group. Kaku3Count ends as the
        ' last group number handed out.
        groupNo = 0
        counter = 0
        ' Only old group numbers 1 to 50 are renumbered. Type-5 lines carrying 0 or a number above
        ' 50 in column 9 keep their value.
        For j = 1 To 50
            For i = 1 To LineCount
                If CadData(i, 0) = 5 And CadData(i, 9) = j Then
                    ' This runs only on the very first match. After that groupNo counts from 1,
                    ' because it only ever increases.
                    If counter = 0 And groupNo = 0 Then
                        groupNo = 1
                    End If
                    counter += 1
                    CadData(i, 9) = groupNo
                    ' Kaku3Count is updated on every match. When no type-5 lines exist it keeps
                    ' the value it had before the load.
                    Kaku3Count = groupNo
                    If counter = 3 Then
                        groupNo += 1
                        counter = 0
                        ' Exit For leaves only the row loop. The outer loop then moves on to the
                        ' next old group number, and further lines of the current old number stay
                        ' as they are.
                        Exit For
                    End If
                End If
            Next i
        Next j

        ' Type-4 lines are normalised so the start point has the smaller coordinate. Vertical
        ' lines (equal X) swap Y, and horizontal lines (equal Y) swap X. Example:
        ' (100,500)-(100,200) becomes (100,200)-(100,500). Sloped lines are left alone.
        If LineCount <> 0 Then
            For i = 1 To LineCount
                If CadData(i, 0) = 4 And CadData(i, 1) = CadData(i, 3) And CadData(i, 2) > CadData(i, 4) Then
                    ' baseData(30000) lies above the last line slot (29038), so using it as swap
                    ' space does not touch loaded line data.
                    baseData(30000) = CadData(i, 2)
                    CadData(i, 2) = CadData(i, 4)
                    ' Only CadData columns 1–4 are exchanged. Other columns of the row, such as
                    ' type, floor and group, stay as loaded.
                    CadData(i, 4) = baseData(30000)
                ElseIf CadData(i, 0) = 4 And CadData(i, 2) = CadData(i, 4) And CadData(i, 1) > CadData(i, 3) Then
                    baseData(30000) = CadData(i, 1)
                    CadData(i, 1) = CadData(i, 3)
                    CadData(i, 3) = baseData(30000)
                End If
            Next
        End If

        '基本表示用物件情報取込
        For i = 0 To 19
            ' Komoku(0..19) comes from slots 20–39. Entries 0, 8, 9, 12 and 13 are loaded but not
            ' shown in any text box here.
            Komoku(i) = baseData(i + 20)
        Next
        Text設計郵便.Text = Komoku(1)
        Text設計住所１.Text = Komoku(2)
        ProjectNameTextBox1.Text = Komoku(3)
        Text設計氏名.Text = Komoku(4)
        Text設計電話.Text = Komoku(5)
        Text設計事登録.Text = Komoku(6)
        Text設計資格.Text = Komoku(7)
        Text設計住所２.Text = Komoku(10)
        ProjectNameTextBox2.Text = Komoku(11)
        Text建物仕様屋根.Text = Komoku(14)
        Text建物仕様外壁.Text = Komoku(15)
        TextCylatixConsultant1.Text = Komoku(16)
        TextCylatixConsultant2.Text = Komoku(17)
        TextCylatixConsultant3.Text = Komoku(18)
        TextCylatixConsultant4.Text = Komoku(19)

        '基本情報表示
        If YaneSyurui = 0 Then
            ' A value outside 0–2 ticks none of these radios and leaves the group as it was. The
            ' same applies to Kaidate and JibanSyurui below.
            Radio軽い建物.Checked = True
        ElseIf YaneSyurui = 1 Then
            Radio重い建物.Checked = True
        ElseIf YaneSyurui = 2 Then
            Radio非常に重い建物.Checked = True
        End If
        If Kaidate = 0 Then
            Radio平家建.Checked = True
        ElseIf Kaidate = 1 Then
            Radio２階建.Checked = True
        ElseIf Kaidate = 2 Then
            Radio３階建.Checked = True
        End If

        If JibanSyurui = 0 Then
            Radio１種地盤.Checked = True
        ElseIf JibanSyurui = 1 Then
            Radio２種地盤.Checked = True
        ElseIf JibanSyurui = 2 Then
            Radio３種地盤.Checked = True
        End If
        ProgressBar進捗.Value = 60
        ' JibanBairitu is read again from slot 103. Only an exact 1.5 ticks the soft-ground box,
        ' and the value is later formatted into two required-strength labels.
        JibanBairitu = baseData(103)
        If JibanBairitu = 1.5 Then
            Check軟弱地盤.Checked = True
        Else
            Check軟弱地盤.Checked = False
        End If

        ' Exactly 0.3 selects 30%. Every other value selects 15%.
        If KyoyoHensinRitu = 0.3 Then
            Radio偏心３０.Checked = True
        Else
            Radio偏心１５.Checked = True
        End If

        ' TaiShindanKOHO was already forced into 1–3, so exactly one of these three radios is
        ' always ticked.
        If TaiShindanKOHO = 1 Then
            Radio在来軸組.Checked = True
        ElseIf TaiShindanKOHO = 2 Then
            Radio伝統構法.Checked = True
        ElseIf TaiShindanKOHO = 3 Then
            Radio枠組工法.Checked = True
        End If
        ' WFloorUse has no range check. A value outside 1–3 ticks no floor-use radio.
        If WFloorUse = 1 Then
            Radio床仕様１.Checked = True
        ElseIf WFloorUse = 2 Then
            Radio床仕様２.Checked = True
        ElseIf WFloorUse = 3 Then
            Radio床仕様３.Checked = True
        End If
        ProgressBar進捗.Value = 70
        ' In general diagnosis WWSetugoNo(1) holds slot 113, and in precision diagnosis slot 117.
        ' The general radios are set from it either way.
        If WWSetugoNo(1) = 1 Then
            Radio接合一般1.Checked = True
        ElseIf WWSetugoNo(1) = 2 Then
            Radio接合一般2.Checked = True
        ElseIf WWSetugoNo(1) = 3 Then
            Radio接合一般3.Checked = True
        ElseIf WWSetugoNo(1) = 4 Then
            Radio接合一般4.Checked = True
        End If
        '多雪区域の設定
        If TasetuTiku = 2 Then
            ' Only a stored 2 selects the heavy-snow area. Every other value selects the general
            ' area.
            Radio積雪多雪.Checked = True
        Else
            Radio積雪一般.Checked = True
        End If
        SekisetuHukasa = baseData(106)
        SekisetuNoki = baseData(155)
        SekisetuJisin = baseData(156)
        SekisetuTaniJ = baseData(157)
        SekisetuYane = baseData(158)
        SekisetuTuika = baseData(159)
        ' Zero, blank included, shows an empty box rather than a formatted 0.
        If SekisetuHukasa = 0 Then
            Text最深積雪量.Text = ""
        Else
            Text最深積雪量.Text = Format(SekisetuHukasa, ieo)
        End If
        '１間寸法
        Text１間寸法.Text = Format(DfGRID, idb)
        Miman900Chk = baseData(205)
        ' Miman900Chk comes from slot 205 for the second time. Only a True value ticks the
        ' checkbox.
        If Miman900Chk = True Then
            Check９００未満算定.Checked = True
        Else
            Check９００未満算定.Checked = False
        End If
        ' A report number outside 1–4 ticks no report radio. Format 3 later changes the
        ' general-diagnosis colour bands.
        If HokokusyoBango = 1 Then
            ReportRadio1.Checked = True
        ElseIf HokokusyoBango = 2 Then
            ReportRadio2.Checked = True
        ElseIf HokokusyoBango = 3 Then
            ReportFormRadio.Checked = True
        ElseIf HokokusyoBango = 4 Then
            ReportRadio4.Checked = True
        End If
        ProgressBar進捗.Value = 80
        For i = 1 To 3
            ' Slots 151–153 hold the shape increases for floors 1–3. Only the fields for the
            ' storeys that exist are filled.
            DfTanpenWarimasi(i) = baseData(150 + i)
        Next
        Text形状割増１階.Text = Format(DfTanpenWarimasi(1), ieo)
        ' A one-storey house fills only the first-floor field.
        If Kaidate = 0 Then
        ElseIf Kaidate = 1 Then
            Text形状割増２階.Text = Format(DfTanpenWarimasi(2), ieo)
        Else
            Text形状割増２階.Text = Format(DfTanpenWarimasi(2), ieo)
            Text形状割増３階.Text = Format(DfTanpenWarimasi(3), ieo)
        End If
        TairyokuKeisan = baseData(115)
        ProgressBar進捗.Value = 90
        ' For example, 1.25 becomes 1, and a blank slot becomes 1 because Val gives 0. After this
        ' step only 1.2 or 1 remain.
        KonKozoWarimasi = baseData(114)
        ' Anything other than 1.2 is treated as no increase, 1.
        If Val(KonKozoWarimasi) <> 1.2 Then
            KonKozoWarimasi = 1
        End If
        If KonKozoWarimasi = 1.2 Then
            Check非木造割増1.Checked = True
        Else
            Check非木造割増1.Checked = False
        End If
        If TaiShindan = 1 Then
            Radio一般診断.Checked = True
        ElseIf TaiShindan = 2 Then
            Radio精密診断.Checked = True
            ' WWSetugoNo is read again from slots 117–119, the same values the precision branch
            ' near the start already used.
            WWSetugoNo(1) = baseData(117)
            WWSetugoNo(2) = baseData(118)
            WWSetugoNo(3) = baseData(119)
            ' A two-storey house sets floors 2 and 1. A one-storey house jumps to floor 1 only.
            ' Three storeys set floors 3, 2 and 1.
            If Kaidate = 1 Then
            ElseIf Kaidate = 0 Then
                ' The jump skips the third-floor and second-floor radios. A two-storey house
                ' passes through the empty branch, sets floor 2 and then floor 1.
                GoTo Floor1Joint
            Else
                If WWSetugoNo(3) = 1 Then
                    Radio接合精密３階1.Checked = True
                ElseIf WWSetugoNo(3) = 2 Then
                    Radio接合精密３階2.Checked = True
                ElseIf WWSetugoNo(3) = 3 Then
                    Radio接合精密３階3.Checked = True
                ElseIf WWSetugoNo(3) = 4 Then
                    Radio接合精密３階4.Checked = True
                End If
            End If
            If WWSetugoNo(2) = 1 Then
                JointPrecision2FRadio1.Checked = True
            ElseIf WWSetugoNo(2) = 2 Then
                JointPrecision2FRadio2.Checked = True
            ElseIf WWSetugoNo(2) = 3 Then
                JointPrecision2FRadio3.Checked = True
            ElseIf WWSetugoNo(2) = 4 Then
                JointPrecision2FRadio4.Checked = True
            End If
Floor1Joint:
            If WWSetugoNo(1) = 1 Then
                JointPrecision1FRadio1.Checked = True
            ElseIf WWSetugoNo(1) = 2 Then
                JointPrecision1FRadio2.Checked = True
            ElseIf WWSetugoNo(1) = 3 Then
                JointPrecision1FRadio3.Checked = True
            ElseIf WWSetugoNo(1) = 4 Then
                JointPrecision1FRadio4.Checked = True
            End If
        End If
        ' The 2×3 values come from 35501–35506 in row order. Slot 35500 is not read here. The
        ' length rows follow at 35510–35515 and 35520–35525.
        MukaikoKabeRitu(0, 0) = extData(35501)
        MukaikoKabeRitu(0, 1) = extData(35502)
        MukaikoKabeRitu(0, 2) = extData(35503)
        MukaikoKabeRitu(1, 0) = extData(35504)
        MukaikoKabeRitu(1, 1) = extData(35505)
        MukaikoKabeRitu(1, 2) = extData(35506)
        For i = 0 To 5
            MukaikoKabeYoNagasa(0, i) = extData(35510 + i)
            MukaikoKabeYoNagasa(1, i) = extData(35520 + i)
        Next i
        ' Zero or blank becomes 1. Values outside 1, 0.9, 0.8, 0.7 and 1.2 tick no radio.
        If Val(baseData(104)) = 0 Then
            JisinTiikiKeisu = 1
        Else
            JisinTiikiKeisu = baseData(104)
        End If
        ' The tests compare the stored value directly, so 0.9 written as a number matches 0.9. A
        ' value such as 0.85 leaves every area-coefficient radio as it was.
        If JisinTiikiKeisu = 1 Then
            Radio地域係数10.Checked = True
        ElseIf JisinTiikiKeisu = 0.9 Then
            Radio地域係数09.Checked = True
        ElseIf JisinTiikiKeisu = 0.8 Then
            Radio地域係数08.Checked = True
        ElseIf JisinTiikiKeisu = 0.7 Then
            Radio地域係数07.Checked = True
        ElseIf JisinTiikiKeisu = 1.2 Then
            Radio地域係数12.Checked = True
        End If
        ' Values below 1, including blank, become 1.
        If Val(baseData(170)) < 1 Then
            Kouzoutai = 1
        Else
            Kouzoutai = baseData(170)
        End If
        ' Only 1.5, 1.25 and 1 tick a radio. A stored 1.1 passes the lower-bound test but ticks
        ' none.
        If Kouzoutai = 1.5 Then
            Radio構造体分類1.Checked = True
        ElseIf Kouzoutai = 1.25 Then
            Radio構造体分類2.Checked = True
        ElseIf Kouzoutai = 1 Then
            Radio構造体分類3.Checked = True
        End If

        '必要耐力診断基準施行令計算時計算書不要耐力入力（新原紙）
        If TairyokuKeisan = 1 Then
            ' In this branch the direct-entry option and the entries 28–43 keep values from the
            ' file. The other branch clears them.
            KakuMensekiKeisan = baseData(116)
            If KakuMensekiKeisan = True Then
                Check精層面直入.Checked = True
            Else
                Check精層面直入.Checked = False
            End If

            For i = 28 To 43
                ' Slots 675–690 feed entries 28–43.
                Sekoreikaju(i) = Format(Val(baseData(650 + i - 3)), ieo)
            Next

            ' The 16 labels come from slots 630–645 in groups of four: the face row first, then
            ' layers 1 to 3. Val turns a blank slot into a formatted 0.
            Face1Direct1Label.Text = Format(Val(baseData(630)), ieo)
            Face1Direct2Label.Text = Format(Val(baseData(631)), ieo)
            Face1Direct3Label.Text = Format(Val(baseData(632)), ieo)
            Face1Direct4Label.Text = Format(Val(baseData(633)), ieo)
            Layer1Direct1Label.Text = Format(Val(baseData(634)), ieo)
            Layer1Direct2Label.Text = Format(Val(baseData(635)), ieo)
            Layer1Direct3Label.Text = Format(Val(baseData(636)), ieo)
            Layer1Direct4Label.Text = Format(Val(baseData(637)), ieo)
            Layer2Direct1Label.Text = Format(Val(baseData(638)), ieo)
            Layer2Direct2Label.Text = Format(Val(baseData(639)), ieo)
            Layer2Direct3Label.Text = Format(Val(baseData(640)), ieo)
            Layer2Direct4Label.Text = Format(Val(baseData(641)), ieo)
            Layer3Direct1Label.Text = Format(Val(baseData(642)), ieo)
            Layer3Direct2Label.Text = Format(Val(baseData(643)), ieo)
            Layer3Direct3Label.Text = Format(Val(baseData(644)), ieo)
            Layer3Direct4Label.Text = Format(Val(baseData(645)), ieo)
        Else
            KakuMensekiKeisan = False
            ' Going True then False forces a real change, so the unchecked state raises
            ' CheckedChanged even if the box was already clear.
            Check精層面直入.Checked = True
            Check精層面直入.Checked = False

            For i = 28 To 43
                ' The else branch stores numeric zeros, while the other branch stores formatted
                ' text in entries 28–43.
                Sekoreikaju(i) = 0
            Next
        End If
        ' A one-storey house cannot keep jue here. The switch to iss triggers the wall-position
        ' message further down.
        If baseData(233) = jue And Kaidate = 0 Then
            ' The change is only in memory, because the file is already closed. It is the value
            ' tested after loading to tick Radio壁位置階数 and show the wall-position message.
            baseData(233) = iss
        End If
        ' Anything other than True falls to the else branch and is normalised to False. Both
        ' radios are always set, so exactly one is ticked.
        HituyouTairyokuChk = baseData(235)
        If HituyouTairyokuChk = True Then
            Radio必要耐力切上.Checked = True
            Radio必要耐力４５.Checked = False
        Else
            HituyouTairyokuChk = False
            Radio必要耐力切上.Checked = False
            Radio必要耐力４５.Checked = True
        End If

        '劣化１０年未満・以上ラジオボタン
        If baseData(560) = jue Then
            ' Only jue selects the under-10-years radio. That choice later picks which total the
            ' degradation check divides by.
            DeteriorationUnder10YearsRadio.Checked = True
        Else
            DeteriorationOver10YearsRadio.Checked = True
        End If

        '劣化計算切り捨てチェック復帰処理
        If baseData(562) = jue Then
            ' Slot 562 also decides later whether the degradation comparison runs at all. jue or
            ' iss there means the comparison is skipped.
            Check劣化切捨.Checked = True
        Else
            Check劣化切捨.Checked = False
        End If

        ' The extension test reads OpenFileDialog1.FileName, not bufs. A four-character match
        ' keeps the restored state, while a three-character match forces truncation on.
        If LCase(Strings.Right(OpenFileDialog1.FileName, 4)) = nqc Then


        ElseIf LCase(Strings.Right(OpenFileDialog1.FileName, 3)) = nqd Then
            Check劣化切捨.Checked = True
        End If

        '劣化チェック項目
        If baseData(500) = 1 Then
            ' Only a stored 1 ticks each of these degradation checkboxes. Slots 500–508 are
            ' under-10-years items 1–9 and 509–521 are 10-years-and-over items 1–13. Slots 522–534
            ' are point items 1–13, and 535–538 are under-10-years items 10–13.
            CheckDegradation10Under1.Checked = True
        Else
            CheckDegradation10Under1.Checked = False
        End If
        If baseData(501) = 1 Then
            CheckDegradation10Under2.Checked = True
        Else
            CheckDegradation10Under2.Checked = False
        End If
        If baseData(502) = 1 Then
            DeteriorationUnder10Check3.Checked = True
        Else
            DeteriorationUnder10Check3.Checked = False
        End If
        If baseData(503) = 1 Then
            CheckDegradation10Under4.Checked = True
        Else
            CheckDegradation10Under4.Checked = False
        End If
        If baseData(504) = 1 Then
            CheckDegradation10Under5.Checked = True
        Else
            CheckDegradation10Under5.Checked = False
        End If
        If baseData(505) = 1 Then
            CheckDegradation10Under6.Checked = True
        Else
            CheckDegradation10Under6.Checked = False
        End If
        If baseData(506) = 1 Then
            CheckDegradation10Under7.Checked = True
        Else
            CheckDegradation10Under7.Checked = False
        End If
        If baseData(507) = 1 Then
            CheckDegradation10Under8.Checked = True
        Else
            CheckDegradation10Under8.Checked = False
        End If
        If baseData(508) = 1 Then
            CheckDegradation10Under9.Checked = True
        Else
            CheckDegradation10Under9.Checked = False
        End If
        If baseData(509) = 1 Then
            CheckDegradation10OrAbove1.Checked = True
        Else
            CheckDegradation10OrAbove1.Checked = False
        End If
        If baseData(510) = 1 Then
            CheckDegradation10OrAbove2.Checked = True
        Else
            CheckDegradation10OrAbove2.Checked = False
        End If
        If baseData(511) = 1 Then
            DeteriorationAtLeast10Check3.Checked = True
        Else
            DeteriorationAtLeast10Check3.Checked = False
        End If
        If baseData(512) = 1 Then
            CheckDegradation10OrAbove4.Checked = True
        Else
            CheckDegradation10OrAbove4.Checked = False
        End If
        If baseData(513) = 1 Then
            CheckDegradation10OrAbove5.Checked = True
        Else
            CheckDegradation10OrAbove5.Checked = False
        End If
        If baseData(514) = 1 Then
            CheckDegradation10OrAbove6.Checked = True
        Else
            CheckDegradation10OrAbove6.Checked = False
        End If
        If baseData(515) = 1 Then
            CheckDegradation10OrAbove7.Checked = True
        Else
            CheckDegradation10OrAbove7.Checked = False
        End If
        If baseData(516) = 1 Then
            CheckDegradation10OrAbove8.Checked = True
        Else
            CheckDegradation10OrAbove8.Checked = False
        End If
        If baseData(517) = 1 Then
            CheckDegradation10OrAbove9.Checked = True
        Else
            CheckDegradation10OrAbove9.Checked = False
        End If
        If baseData(518) = 1 Then
            CheckDegradation10OrAbove10.Checked = True
        Else
            CheckDegradation10OrAbove10.Checked = False
        End If
        If baseData(519) = 1 Then
            CheckDegradation10OrAbove11.Checked = True
        Else
            CheckDegradation10OrAbove11.Checked = False
        End If
        If baseData(520) = 1 Then
            CheckDegradation10OrAbove12.Checked = True
        Else
            CheckDegradation10OrAbove12.Checked = False
        End If
        If baseData(521) = 1 Then
            CheckDegradation10OrAbove13.Checked = True
        Else
            CheckDegradation10OrAbove13.Checked = False
        End If
        If baseData(522) = 1 Then
            CheckDegradationPoints1.Checked = True
        Else
            CheckDegradationPoints1.Checked = False
        End If
        If baseData(523) = 1 Then
            CheckDegradationPoints2.Checked = True
        Else
            CheckDegradationPoints2.Checked = False
        End If
        If baseData(524) = 1 Then
            DeteriorationPointsCheck3.Checked = True
        Else
            DeteriorationPointsCheck3.Checked = False
        End If
        If baseData(525) = 1 Then
            CheckDegradationPoints4.Checked = True
        Else
            CheckDegradationPoints4.Checked = False
        End If
        If baseData(526) = 1 Then
            CheckDegradationPoints5.Checked = True
        Else
            CheckDegradationPoints5.Checked = False
        End If
        If baseData(527) = 1 Then
            CheckDegradationPoints6.Checked = True
        Else
            CheckDegradationPoints6.Checked = False
        End If
        If baseData(528) = 1 Then
            CheckDegradationPoints7.Checked = True
        Else
            CheckDegradationPoints7.Checked = False
        End If
        If baseData(529) = 1 Then
            CheckDegradationPoints8.Checked = True
        Else
            CheckDegradationPoints8.Checked = False
        End If
        If baseData(530) = 1 Then
            CheckDegradationPoints9.Checked = True
        Else
            CheckDegradationPoints9.Checked = False
        End If
        If baseData(531) = 1 Then
            CheckDegradationPoints10.Checked = True
        Else
            CheckDegradationPoints10.Checked = False
        End If
        If baseData(532) = 1 Then
            CheckDegradationPoints11.Checked = True
        Else
            CheckDegradationPoints11.Checked = False
        End If
        If baseData(533) = 1 Then
            CheckDegradationPoints12.Checked = True
        Else
            CheckDegradationPoints12.Checked = False
        End If
        If baseData(534) = 1 Then
            CheckDegradationPoints13.Checked = True
        Else
            CheckDegradationPoints13.Checked = False
        End If
        If baseData(535) = 1 Then
            DeteriorationBelow10Check10.Checked = True
        Else
            DeteriorationBelow10Check10.Checked = False
        End If
        If baseData(536) = 1 Then
            DeteriorationBelow10Check11.Checked = True
        Else
            DeteriorationBelow10Check11.Checked = False
        End If
        If baseData(537) = 1 Then
            DeteriorationBelow10Check12.Checked = True
        Else
            DeteriorationBelow10Check12.Checked = False
        End If
        If baseData(538) = 1 Then
            DeteriorationBelow10Check13.Checked = True
        Else
            DeteriorationBelow10Check13.Checked = False
        End If

        ' 劣化値計算表示
        Label劣化計算.Text = baseData(550)

        ' 劣化１０年未満／以上計・点数表示
        LabelDegradationUnderTotal.Text = baseData(555)
        ' The totals and the points label take stored text without conversion. Every Val used
        ' later reads these label texts, not baseData.
        LabelDegradationOrAboveTotal.Text = baseData(556)
        Label劣化点数.Text = baseData(557)

        '耐力要素劣化補正比較色検討
        If baseData(236) = jue Then
            ' Red marks a computed value of 0.9 or more.
            If Val(Label劣化計算値.Text) >= 0.9 Then
                ' Label劣化計算値 is not assigned in this method. The colour test and the comparisons
                ' below use whatever text it already holds.
                Check劣化補強後09.ForeColor = Color.Red
            Else
                Check劣化補強後09.ForeColor = Color.Black
            End If
        End If

        '劣化計算補正点数計算
        If Val(Label劣化点数.Text) = 0 Then
            ' Zero points, blank text included, force truncation on, whatever slot 562 or the
            ' extension test decided before.
            Check劣化切捨.Checked = True
        Else
            ' Only an exact 0.7 takes the toggle below. Any other value goes to the stored-setting
            ' check.
            If Val(Label劣化計算値.Text) = 0.7 Then
                ' Setting False first makes the final True a real change, so CheckedChanged fires
                ' even when the box was already ticked. SaisyoChk is True only during that second
                ' change and is back to False afterwards.
                Check劣化切捨.Checked = False            'チェックボックス反転イベントトリガー
                SaisyoChk = True
                Check劣化切捨.Checked = True
                SaisyoChk = False

            Else
                ' A stored jue or iss means the checkbox state was already restored from the file,
                ' so it is left as is. Only files without either value get the recomputed
                ' comparison.
                If baseData(562) = jue Then
                ElseIf baseData(562) = iss Then
                Else
                    ' The expected degradation value is 1 − points / total, rounded down to two
                    ' decimals. Example: 2 points out of 7 gives 1 − 0.2857 = 0.71. The total used
                    ' is the under-10-years or the 10-years-and-over total, depending on the
                    ' selected radio. A zero total skips the division, and buf keeps its starting
                    ' "". The label text is compared as a string against that result.
                    If DeteriorationUnder10YearsRadio.Checked = True Then
                        If Val(LabelDegradationUnderTotal.Text) > 0 Then
                            ' Fix truncates toward zero after ×100. For example, 3 points out of 9
                            ' gives 1 − 0.3333 = 0.6667, which becomes 66 and then 0.66. The
                            ' Double result is stored into the String buf, and that text is what
                            ' gets compared.
                            buf = Fix(((1 - Val(Label劣化点数.Text) / Val(LabelDegradationUnderTotal.Text)) * 100)) / 100
                        End If
                    ElseIf DeteriorationOver10YearsRadio.Checked = True Then
                        If Val(LabelDegradationOrAboveTotal.Text) > 0 Then
                            buf = Fix(((1 - Val(Label劣化点数.Text) / Val(LabelDegradationOrAboveTotal.Text)) * 100)) / 100
                        End If
                    End If
                    ' SaisyoChk is cleared before the final checkbox change. The toggle path above
                    ' likewise leaves it False.
                    SaisyoChk = False
                    '劣化計算と劣化補正計算値の比較
                    If Label劣化計算値.Text <> buf Then
                        Check劣化切捨.Checked = False
                    Else
                        Check劣化切捨.Checked = True
                    End If
                End If
            End If
        End If

        TabControl1.Visible = True
        ' The first tab is selected, the overview button is checked, and every toolbar image is
        ' reset to its default resource, whatever view was open before.
        TabControl1.SelectedTab = TabControl1.TabPages(0)
        ToolStrip概要.Checked = True
        ToolStrip概要.Image = My.Resources.Settei2
        ToolStrip１階.Image = My.Resources.Group1Image1
        ToolStrip２階.Image = My.Resources.Group2Image1
        ToolStrip３階.Image = My.Resources.Group3Image1
        ToolStrip計算結果.Image = My.Resources.keisan01
        ToolStripＸ方向軸組.Image = My.Resources.Xjiku1
        YAxisFrameButton.Image = My.Resources.Yjiku1
        ToolStrip斜め軸組.Image = My.Resources.Njiku1
        ' Floor buttons are enabled up to the storey count. A Kaidate outside 0–2 matches no case
        ' and leaves them as they were.
        Select Case Kaidate
            Case 0
                ToolStrip１階.Enabled = True
                ToolStrip２階.Enabled = False
                ToolStrip３階.Enabled = False
            Case 1
                ToolStrip１階.Enabled = True
                ToolStrip２階.Enabled = True
                ToolStrip３階.Enabled = False
            Case 2
                ToolStrip１階.Enabled = True
                ToolStrip２階.Enabled = True
                ToolStrip３階.Enabled = True
        End Select
        Label必耐軟弱地.Text = Format(JibanBairitu, ieo)
        Label精必耐軟弱地.Text = Format(JibanBairitu, ieo)
        ' SaisyoChk is True from here until the degradation toggles, which are already done. It
        ' stays True through the rest of the load.
        SaisyoChk = True
        'ファイル読み込み時に初期値を設定する
        HozonCHK = False
        ' All six flags copy HozonCHK, which has just been set to False, so they all start False
        ' after every load that gets this far.
        ExtraFlagA = HozonCHK        '処理終了後の状況（概要姿図乗り換え時色設定）
        ExtraFlagB = HozonCHK           '変更前状況記憶（外壁右クリック時桁右クリック時の切り分けと復帰）
        ExtraFlagC = HozonCHK           '変更点記憶（内壁右クリック戻し確認）
        ExtraFlagD = HozonCHK           '変更時状況記憶（概要姿図色変え時取消検討）
        ExtraFlagE = HozonCHK           '変更前状況記憶（内壁右クリック時内壁・建設年代グリッドの切り分けと復帰）
        ExtraFlagF = HozonCHK           '変更前状況記憶（屋根右クリック時軒高・棟高グリッドの切り分けと復帰）
        GaiyoSetteiCHK = False
        ' The cursor returns to the default here. On a missing-file path this was already done
        ' before the message box.
        Cursor.Current = Cursors.Default
3:

        ' This also runs after a missing-file jump.
        If extData(35590) = jue Or extData(35590) = iss Then
            ' This block runs only for jue or iss in slot 35590. TyokuYukaMensekiChk then follows
            ' the slot, and the box colour and text follow that flag.
            If extData(35590) = jue Then
                TyokuYukaMensekiChk = True
            Else
                TyokuYukaMensekiChk = False
            End If
            ' The on state tints the box and shows the obj() text. The off state resets the colour
            ' and shows obi().
            If TyokuYukaMensekiChk = True Then
                CheckＤＦ床面積.BackColor = Color.FromArgb(192, 255, 255)
                CheckＤＦ床面積.Text = obj()
                CheckＤＦ床面積.Checked = True
            Else
                CheckＤＦ床面積.BackColor = Color.FromKnownColor(KnownColor.Control)
                CheckＤＦ床面積.Text = obi()
                CheckＤＦ床面積.Checked = False
            End If
            ' The consideration checkbox and YukamensekiKoryoChk follow slot 35592 only inside
            ' this block. Otherwise they keep their previous values.
            If extData(35592) = jue Then
                YukamensekiKoryoChk = True
                Check考慮無床面有.Checked = True
            Else
                YukamensekiKoryoChk = False
                Check考慮無床面有.Checked = False
            End If
            For i = 1 To 3
                ' This repeats the area load done right after the read, so both paths into label 3
                ' end with the same area values when the flag slot is set.
                TyokuYukaMenseki(i) = Val(extData(35600 + (i - 1) * 10)) '床面積
                TyokuBalMenseki(i) = Val(extData(35601 + (i - 1) * 10)) '縁側面積
                TyokuKoyaMenseki(i) = Val(extData(35602 + (i - 1) * 10)) 'ｺｰﾔﾊｳｽ面積
                TyokuOHMenseki(i) = Val(extData(35603 + (i - 1) * 10)) 'OH面積
                TyokuPochMenseki(i) = Val(extData(35604 + (i - 1) * 10)) 'ポーチ面積
                TyokuHukiMenseki(i) = Val(extData(35605 + (i - 1) * 10)) '吹抜面積
                TyokuKoryoMenseki(i) = Val(extData(35606 + (i - 1) * 10)) '床面積考慮面積
                TyokuSinseiMenseki(i) = Val(extData(35607 + (i - 1) * 10)) '申請期面積
                TyokuKoryoHoseiMenseki(i) = Val(extData(35608 + (i - 1) * 10)) '考慮面積補正面積
            Next
        End If

        ' 考慮率充足比較画面用データ作成
        If TaiShindan = 2 Then
            For i = 0 To 39
                ' Only walls with field 13 zero or blank and a ratio strictly between 0 and 1 are
                ' handled. ba is the ratio share of field 4 above the marker base, in two
                ' decimals. bb is the same share of field 9 above the height base, as a whole
                ' number. Example with jth: field 4 = 3.4, ratio 0.5 gives ba = 0.5, and field 9 =
                ' 680 gives bb = 100.
                If Val(KabeYoso(i, 13)) = 0 And Val(KabeYoso(i, 7)) > 0 And Val(KabeYoso(i, 7)) < 1 Then
                    If InStr(KabeYoso(i, 1), jth) > 0 Then
                        ba = Fix(((Val(KabeYoso(i, 4)) - 2.4) * Val(KabeYoso(i, 7))) * 100 + 0.01) / 100
                        bb = Fix((Val(KabeYoso(i, 9)) - 480) * Val(KabeYoso(i, 7)) + 0.01)
                    ElseIf InStr(KabeYoso(i, 1), jti) > 0 Then
                        ba = Fix(((Val(KabeYoso(i, 4)) - 2.8) * Val(KabeYoso(i, 7))) * 100 + 0.01) / 100
                        bb = Fix((Val(KabeYoso(i, 9)) - 560) * Val(KabeYoso(i, 7)) + 0.01)
                    ElseIf InStr(KabeYoso(i, 1), jtj) > 0 Then
                        ba = Fix(((Val(KabeYoso(i, 4)) - 3.5) * Val(KabeYoso(i, 7))) * 100 + 0.01) / 100
                        bb = Fix((Val(KabeYoso(i, 9)) - 680) * Val(KabeYoso(i, 7)) + 0.01)
                    ElseIf InStr(KabeYoso(i, 1), jtk) > 0 Then
                        ba = Fix(((Val(KabeYoso(i, 4)) - 3.9) * Val(KabeYoso(i, 7))) * 100 + 0.01) / 100
                        bb = Fix((Val(KabeYoso(i, 9)) - 750) * Val(KabeYoso(i, 7)) + 0.01)
                    ElseIf InStr(KabeYoso(i, 1), jnp) > 0 Then
                        ba = Fix((Val(KabeYoso(i, 4)) * Val(KabeYoso(i, 7))) * 100 + 0.01) / 100
                        bb = Fix(Val(KabeYoso(i, 9)) * Val(KabeYoso(i, 7)) + 0.01)
                    Else
                        ba = 0
                        bb = 0
                        ' When no marker matches, the jump skips both assignments, so fields 13
                        ' and 15 keep the values loaded from 35710 and 35750.
                        GoTo NextWall
                    End If
                    ' ba and bb are Single, so these fields receive single-precision values,
                    ' unlike the Double arithmetic used for field 6.
                    KabeYoso(i, 13) = ba
                    KabeYoso(i, 15) = bb

                End If
NextWall:
            Next i
        End If

        ProgressBar進捗.Value = 100

        If TaiShindan = 2 Then
            ' Precision diagnosis sets SonotaTrykChk to True here. General diagnosis leaves it as
            ' it was.
            SonotaTrykChk = True
        End If
        ' The progress panel is hidden and the overview panel shown before any of the following
        ' message boxes, so the dialogs appear over the loaded screen.
        Panel進捗.Visible = False
        Panel設計概要.Visible = True
        Panel設計概要.Focus()
        ' Any type-4 line that is not exactly axis-parallel but drifts by 100 or less on X or Y
        ' triggers a single information message. Example: (0,0)-(50,900) differs by 50 on X and
        ' triggers it. A difference of exactly 0 counts as parallel and is skipped.
        For i = 1 To LineCount
            If CadData(i, 0) = 4 Then
                If Math.Abs(CadData(i, 1) - CadData(i, 3)) <> 0 And Math.Abs(CadData(i, 1) - CadData(i, 3)) <= 100 Then
                    GoTo 5
                ElseIf Math.Abs(CadData(i, 2) - CadData(i, 4)) <> 0 And Math.Abs(CadData(i, 2) - CadData(i, 4)) <= 100 Then
                    GoTo 5
                End If
            End If
        Next
        ' When the loop finds no near-parallel type-4 line, this jump skips the message. A match
        ' jumps straight out of the loop, so the message appears at most once.
        GoTo 6
5:
        MessageBox.Show(ogi(), ogj(), MessageBoxButtons.OK, MessageBoxIcon.Information)
6:
        ' Messages appear only when walls exist, Miman900Chk is off, and loading actually flipped
        ' DFRenkabe.
        If KabeCount > 0 AndAlso Miman900Chk = False Then
            ' Slot 207 is checked again here because renkabeChange alone does not tell which
            ' message fits. A value of 3 or 0 shows nothing.
            If baseData(207) = jue Then
                If renkabeChange = 1 Then
                    MessageBox.Show(ogk(), jyg(), MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            ElseIf baseData(207) = iss Then
                If renkabeChange = 2 Then
                    MessageBox.Show(ogl(), jyg(), MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        End If

        ' The file flag decides which L1 column option is offered. A question is asked only for a
        ' two-storey house with fitting calculation on, when the current setting differs from the
        ' file. No is the default button. Without a question, the menu items simply follow the
        ' file flag.
        If extData(35323) = jue Then
            ' With the file flag jue, the question appears only when L1HasiraCHK is False, the
            ' house has two storeys and fitting calculation is on. Yes keeps False and ticks Ｌ１１２,
            ' while No or the default ticks Ｌ１１０.
            If L1HasiraCHK = False And Kaidate = 1 And KanaKeisanCHK = 1 Then
                If MessageBox.Show(ogm(),
                                     ogn(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                    L1HasiraCHK = False
                    Ｌ１１０ToolStripMenuItem.Checked = False
                    Ｌ１１２ToolStripMenuItem.Checked = True
                Else
                    L1HasiraCHK = True
                    Ｌ１１０ToolStripMenuItem.Checked = True
                    Ｌ１１２ToolStripMenuItem.Checked = False
                End If
            Else
                L1HasiraCHK = True
                Ｌ１１０ToolStripMenuItem.Checked = True
                Ｌ１１２ToolStripMenuItem.Checked = False
            End If
        Else
            ' This mirrors the branch above for a file flag other than jue. The question appears
            ' only when L1HasiraCHK is True, and Yes keeps True with Ｌ１１０ ticked.
            If L1HasiraCHK = True And Kaidate = 1 And KanaKeisanCHK = 1 Then
                If MessageBox.Show(ogo(),
                                 ogn(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                    L1HasiraCHK = True
                    Ｌ１１０ToolStripMenuItem.Checked = True
                    Ｌ１１２ToolStripMenuItem.Checked = False
                Else
                    L1HasiraCHK = False
                    Ｌ１１０ToolStripMenuItem.Checked = False
                    Ｌ１１２ToolStripMenuItem.Checked = True
                End If
            Else
                L1HasiraCHK = False
                Ｌ１１０ToolStripMenuItem.Checked = False
                Ｌ１１２ToolStripMenuItem.Checked = True
            End If
        End If

        ' Only the score group matching TaiShindan is shown. Both were hidden when the read began.
        If TaiShindan = 1 Then
            Group上部構造評点一般.Visible = True
        End If
        If TaiShindan = 2 Then
            Group上部構造評点精密.Visible = True
        End If

        '壁仕様と基礎仕様の初期値退避
        For i = 1 To 3
            ' These copies are the baseline for detecting later joint and foundation changes.
            KabeSiyoHenkoChk(i) = WWSetugoNo(i)
        Next i
        ' KisoBunRui is not assigned in this method. Its current value is copied as the foundation
        ' baseline.
        KisoSiyoHenkoChk = KisoBunRui

        '通り心情報格納処理
        If 任意軸名ToolStripMenuItem.Checked = True And KanaKeisanCHK > 0 Then
            If SinCount <> 0 Then
                For i = 1 To SinCount
                    ' The scan stops at the first wall whose field 18 holds real text. The menu
                    ' switches to the settings item, with a message, only when every entry from 1
                    ' to SinCount is П or blank. Example: SinCount 3 with entry 3 holding text
                    ' exits before the i = SinCount test.
                    If Not (SinData(i, 18) = П Or Trim(SinData(i, 18)) = "") Then
                        Exit For
                    End If
                    If i = SinCount Then
                        環境設定内容ToolStripMenuItem.Checked = True
                        任意軸名ToolStripMenuItem.Checked = False
                        デフォルトToolStripMenuItem.Checked = False
                        MessageBox.Show(ogp(), imm(), MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                Next i
            End If
        End If

        Label支持１階面1.Text = ""
        If TaiShindan = 2 Then
            ' In precision diagnosis the eccentricity box ticked during the restore is disabled
            ' and cleared again.
            Check偏心充足計算.Enabled = False
            Check偏心充足計算.Checked = False
            ' When the stored degradation setting differs from RekkaTeigenChk, the user chooses.
            ' Yes adopts the file's value and No keeps the current one. A final notice is shown
            ' either way.
            If baseData(237) <> RekkaTeigenChk Then
                If baseData(237) = jue Then
                    If MessageBox.Show(ogq(), ogr(),
                            MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) _
                            = DialogResult.Yes Then
                        MessageBox.Show(ogs(), ogr(), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        RekkaTeigenChk = True
                    Else
                        MessageBox.Show(ogt(), ogr(), MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                Else



                    If MessageBox.Show(ogu(), ogr(),
                        MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) _
                        = DialogResult.Yes Then
                        MessageBox.Show(ogv(), ogr(), MessageBoxButtons.OK, MessageBoxIcon.Information)

                        RekkaTeigenChk = False
                    Else
                        MessageBox.Show(ogt(), ogr(), MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
                ' This closing notice follows either answer, but only when slot 237 differs from
                ' RekkaTeigenChk.
                MessageBox.Show(ogw(), ogx(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End If
        ' CheckAndReport runs after all controls, line data and diagnosis messages are in place.
        ' The method forcing, line conversions and clean-up below all run after it.
        CheckAndReport()

        ' SaikoTakasa holds the sum of Sekoreikaju(3..5) only until CheckAndReport has run, then
        ' it is cleared.
        SaikoTakasa = 0
        ' The required-strength method is forced to suit the diagnosis type: precision always ends
        ' with 1 and general always ends with 2. The warning text depends on the stored method.
        If TaiShindan = 2 Then
            ' Precision diagnosis with a stored method of 1 shows ogy() and clears the
            ' building-height text. Any other stored method shows ogz(). Both then end with method
            ' 1.
            If TairyokuKeisan = 1 Then
                MessageBox.Show(ogy(),
                        imf(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Text施行令最高高.Text = ""
            Else
                MessageBox.Show(ogz(),
                        imf(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            End If
            TairyokuKeisan = 1
            Radio必耐基準施行.Checked = True
        ElseIf TaiShindan = 1 Then
            ' General diagnosis warns only when the stored method is 3. A stored 1 or 2 is
            ' switched to 2 without a message.
            If TairyokuKeisan = 3 Then
                MessageBox.Show(oha(),
                       imf(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            End If
            TairyokuKeisan = 2
            Radio必耐略算偏心1.Checked = True

        End If

        ' Floor-composition lines (type 13) in groups 1..YukaGoseiCount get their code in column
        ' 10 shifted. Codes 9–14 go up by 1 and codes 15 and above go up by 2. Example: 12 becomes
        ' 13 and 15 becomes 17. Codes below 9 are untouched. counter is reused here as scratch.
        If LineCount > 0 And YukaGoseiCount > 0 Then
            For j = 1 To YukaGoseiCount
                For i = 1 To LineCount
                    If CadData(i, 9) = j And CadData(i, 0) = 13 Then
                        counter = Val(CadData(i, 10))
                        ' Codes from 9 to 14 go up by 1, and codes of 15 or more go up by 2. For
                        ' example, 8 stays 8 and 14 becomes 15. Only type-13 lines whose column 9
                        ' lies between 1 and YukaGoseiCount are shifted.
                        If counter >= 9 Then
                            If counter < 15 Then
                                CadData(i, 10) = counter + 1        '300×300の追加に伴うコード変換処理
                            ElseIf counter >= 15 Then
                                CadData(i, 10) = counter + 2
                            End If
                        End If
                    End If
                Next i
            Next j
        End If

        groupNo = 0

        ' Each type-4 line moves its sequence number, type and wall height from columns 18, 19 and
        ' 24 into columns 50, 51 and 52. It then resets the originals and the fitting positions.
        ' Column 50 falls back to 1 when column 18 is zero or blank. Columns 50 and above lie
        ' beyond the 39 columns copied from the file, so they are filled only here.
        If LineCount > 0 Then
            For i = 1 To LineCount
                If CadData(i, 0) = 4 Then
                    ' 軸情報を初期化
                    CadData(i, 5) = 0
                    CadData(i, 6) = 0
                    ' 通り心方向と交点位置は管理情報に引き継ぐ

                    If Val(CadData(i, 18)) > 0 Then CadData(i, 50) = CadData(i, 18) Else CadData(i, 50) = 1
                    ' Columns 50–52 receive the values before columns 18, 19 and 24 are cleared a
                    ' few steps later. Moving the clearing earlier would lose the sequence number,
                    ' type and wall height.
                    CadData(i, 51) = CadData(i, 19)
                    CadData(i, 52) = CadData(i, 24)

                    ' 基礎耐力壁表示レベル
                    CadData(i, 53) = 1                                              '床位置壁線
                    ' 軸組表示を初期値に戻す
                    CadData(i, 56) = 1                                              '耐力壁属性
                    ' Columns 53, 56 and 59 are set to 1 for every type-4 line, whatever the file
                    ' held.
                    CadData(i, 59) = 1                                              '平面図見えがかり

                    ' 高さ情報を初期化
                    CadData(i, 18) = 0              'シーケンス番号
                    ' Columns 27–29 are cleared along with the moved fields. The type-4 rows then
                    ' carry their information only in columns 50 and above.
                    CadData(i, 19) = 0              '種類
                    CadData(i, 24) = 0              '壁高さ
                    CadData(i, 27) = 0              '0=上端部検討、１=下端部検討
                    CadData(i, 28) = 0              '金物位置1
                    CadData(i, 29) = 0              '金物位置2
                End If
            Next i
            ' This notice appears whenever LineCount is above zero, even if the loop found no
            ' type-4 line.
            MessageBox.Show(ohb(),
                        imm(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

            ' The default storey heights match the house's storey count. Three-storey houses use N
            ' value 0 on every floor, while one- and two-storey houses use 1.0.
            If Kaidate = 0 Then
                ' The text boxes take their strings from helper functions, while the numeric
                ' arrays are set directly. A one-storey house gets storey height 3.0, N value 1.0
                ' and beam span 2.895.
                StoryHeightFirstFloorTextBox.Text = 階高1_平屋用()
                BeamStoryHeightFirstFloorTextBox.Text = 階高1_平屋用()
                NCorrectionFirstFloorTextBox.Text = ioz()
                BeamSpanFirstFloorTextBox.Text = 横架材1_平屋用()
                構造階高(1) = 3.0
                構造横階高(1) = 3.0
                構造Ｎ値(1) = 1.0
                構造横架(1) = 2.895

            ElseIf Kaidate = 1 Then
                ' A two-storey house uses 2.88 for the first-floor beam span, and 2.9 storey
                ' height with a 2.795 span on floor 2.
                StoryHeightFirstFloorTextBox.Text = 階高1_平屋用()
                BeamStoryHeightFirstFloorTextBox.Text = 階高1_平屋用()
                NCorrectionFirstFloorTextBox.Text = ioz()
                BeamSpanFirstFloorTextBox.Text = 横架材1_２階用()
                StoryHeightSecondFloorTextBox.Text = 階高２_２階以上()
                BeamStoryHeightSecondFloorTextBox.Text = 階高２_２階以上()
                NCorrectionSecondFloorTextBox.Text = ioz()
                BeamSpanSecondFloorTextBox.Text = 横架材2_２階用()
                構造階高(1) = 3.0
                構造横階高(1) = 3.0
                構造Ｎ値(1) = 1.0
                構造横架(1) = 2.88
                構造階高(2) = 2.9
                構造横階高(2) = 2.9
                構造Ｎ値(2) = 1.0
                構造横架(2) = 2.795

            ElseIf Kaidate = 2 Then
                ' A three-storey house repeats the two-storey heights and spans on floor 3 and
                ' sets every N value to 0.
                StoryHeightFirstFloorTextBox.Text = 階高1_平屋用()
                BeamStoryHeightFirstFloorTextBox.Text = 階高1_平屋用()
                BeamSpanFirstFloorTextBox.Text = 横架材1_２階用()
                StoryHeightSecondFloorTextBox.Text = 階高２_２階以上()
                BeamStoryHeightSecondFloorTextBox.Text = 階高２_２階以上()
                BeamSpanSecondFloorTextBox.Text = 横架材2_２階用()
                StoryHeightThirdFloorTextBox.Text = 階高２_２階以上()
                BeamStoryHeightThirdFloorTextBox.Text = 階高２_２階以上()
                Text横架３階.Text = 横架材2_２階用()
                構造階高(1) = 3.0
                構造横階高(1) = 3.0
                構造Ｎ値(1) = 0.0
                構造横架(1) = 2.88
                構造階高(2) = 2.9
                構造横階高(2) = 2.9
                構造Ｎ値(2) = 0.0
                構造横架(2) = 2.795
                構造階高(3) = 2.9
                構造横階高(3) = 2.9
                構造Ｎ値(3) = 0.0
                構造横架(3) = 2.795
            End If

            If groupNo = 1 Then
                MessageBox.Show(ohc(),
                        imf(),
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            End If
        End If


        ' This notice is shown on every load that reaches this point, including one that took the
        ' missing-file jump.
        MessageBox.Show(ohd(),
                        imf(),
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
        ' counter is reused as a flag: a jnp wall whose text also contains nyf or ohe triggers one
        ' warning.
        counter = 0
        ' counter is only ever set to 1 inside the loop, so any number of matching walls gives a
        ' single warning.
        For i = 0 To 39
            If InStr(KabeYoso(i, 1), jnp) > 0 Then
                If InStr(KabeYoso(i, 1), nyf) > 0 Then
                    counter = 1
                ElseIf InStr(KabeYoso(i, 1), ohe) > 0 Then
                    counter = 1
                End If
            End If
        Next
        If counter = 1 Then
            MessageBox.Show(ohf(),
                        imf(),
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
        End If
        For i = 0 To 39
            ' One warning is shown when any wall contains nvz() and has text in field 0 or field
            ' 2.
            If InStr(KabeYoso(i, 1), nvz()) > 0 And (KabeYoso(i, 0) <> "" Or KabeYoso(i, 2) <> "") Then
                ' The jump leaves the loop at the first matching wall, so the warning appears at
                ' most once.
                GoTo ShowWallWarning
            End If
        Next

        GoTo AfterWallWarning

ShowWallWarning:
        MessageBox.Show(ohg(),
                        nvz(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

AfterWallWarning:

        ' This also fires when slot 233 was switched from jue to iss for a one-storey house
        ' earlier in the load.
        If baseData(233) = iss Then
            JokaiChk1 = True
            Radio壁位置階数.Checked = True
            MessageBox.Show(ohh(),
                        imf(),
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
        End If
        'テスト結果
        buf = baseData(250)
        ' A non-empty slot 250 reads the test values and then at once replaces them with True and
        ' zeros. The stored numbers never survive the load.
        If buf = "" Then
        Else
            ' The stored test values are copied first and then replaced, so after the load
            ' TSBairitudataChk is True and every count is 0.
            TSBairitudataChk = buf
            TSdataChk1 = baseData(251)
            TSdataChk2 = baseData(252)
            TSdataChk3 = baseData(253)

            DFTSBairitudataChk = True
            DFTSdataChk1 = 0
            DFTSdataChk2 = 0
            DFTSdataChk3 = 0
            TSBairitudataChk = True
            TSdataChk1 = 0
            TSdataChk2 = 0
            TSdataChk3 = 0


        End If


        '結果表示
        If TaiShindan = 1 Then
            ' 階別B-e-aの表示
            ' 評価点数が0の場合は表示しない
            If HituyoTairyoku(1) > 0 Then
                ' Scores below 0.7 show red, below 1 orange, and below 1.5 yellow; 1.5 and above
                ' shows cyan. Report format 3 has no cyan band and stays yellow from 1.0 up.
                ' Example: 1.6 is cyan, but yellow in format 3.
                If HokokusyoBango = 3 Then
                    If Val(Label評1階X点.Text) < 0.7 Then
                        Label評1階X判定.ForeColor = Color.FromKnownColor(KnownColor.Red)
                    ElseIf Val(Label評1階X点.Text) < 1 Then
                        Label評1階X判定.ForeColor = Color.FromArgb(255, 192, 128)
                    Else
                        Label評1階X判定.ForeColor = Color.FromKnownColor(KnownColor.Yellow)
                    End If
                    If Val(Label評1階Y点.Text) < 0.7 Then
                        Label評1階Y判定.ForeColor = Color.FromKnownColor(KnownColor.Red)
                    ElseIf Val(Label評1階Y点.Text) < 1 Then
                        Label評1階Y判定.ForeColor = Color.FromArgb(255, 192, 128)
                    Else
                        Label評1階Y判定.ForeColor = Color.FromKnownColor(KnownColor.Yellow)
                    End If
                Else
                    If Val(Label評1階X点.Text) < 0.7 Then
                        Label評1階X判定.ForeColor = Color.FromKnownColor(KnownColor.Red)
                    ElseIf Val(Label評1階X点.Text) < 1 Then
                        Label評1階X判定.ForeColor = Color.FromArgb(255, 192, 128)
                    ElseIf Val(Label評1階X点.Text) < 1.5 Then
                        Label評1階X判定.ForeColor = Color.FromKnownColor(KnownColor.Yellow)
                    Else
                        Label評1階X判定.ForeColor = Color.FromArgb(128, 255, 255)
                    End If
                    If Val(Label評1階Y点.Text) < 0.7 Then
                        Label評1階Y判定.ForeColor = Color.FromKnownColor(KnownColor.Red)
                    ElseIf Val(Label評1階Y点.Text) < 1 Then
                        Label評1階Y判定.ForeColor = Color.FromArgb(255, 192, 128)
                    ElseIf Val(Label評1階Y点.Text) < 1.5 Then
                        Label評1階Y判定.ForeColor = Color.FromKnownColor(KnownColor.Yellow)
                    Else
                        Label評1階Y判定.ForeColor = Color.FromArgb(128, 255, 255)
                    End If
                End If
                ' After the foreground colour is chosen, both verdict labels get a black
                ' background. This is the only place the verdict colours are set during the load.
                Label評1階X判定.BackColor = Color.FromKnownColor(KnownColor.Black)
                Label評1階Y判定.BackColor = Color.FromKnownColor(KnownColor.Black)
            Else
                ' A floor with no required strength has its score and verdict blanked.
                Label評1階X点.Text = ""
                ' The verdict backgrounds return to Control, so an empty floor shows no coloured
                ' band.
                Label評1階Y点.Text = ""
                Label評1階X判定.Text = ""
                Label評1階Y判定.Text = ""
                Label評1階X判定.BackColor = Color.FromKnownColor(KnownColor.Control)
                Label評1階Y判定.BackColor = Color.FromKnownColor(KnownColor.Control)
            End If
            ' Floor 2 follows the same bands and the format-3 exception as floor 1.
            If HituyoTairyoku(2) > 0 Then
                If HokokusyoBango = 3 Then
                    If Val(Label評2階X点.Text) < 0.7 Then
                        Label評2階X判定.ForeColor = Color.FromKnownColor(KnownColor.Red)
                    ElseIf Val(Label評2階X点.Text) < 1 Then
                        Label評2階X判定.ForeColor = Color.FromArgb(255, 192, 128)
                    Else
                        Label評2階X判定.ForeColor = Color.FromKnownColor(KnownColor.Yellow)
                    End If
                    If Val(Label評2階Y点.Text) < 0.7 Then
                        Label評2階Y判定.ForeColor = Color.FromKnownColor(KnownColor.Red)
                    ElseIf Val(Label評2階Y点.Text) < 1 Then
                        Label評2階Y判定.ForeColor = Color.FromArgb(255, 192, 128)
                    Else
                        Label評2階Y判定.ForeColor = Color.FromKnownColor(KnownColor.Yellow)
                    End If
                Else
                    If Val(Label評2階X点.Text) < 0.7 Then
                        Label評2階X判定.ForeColor = Color.FromKnownColor(KnownColor.Red)
                    ElseIf Val(Label評2階X点.Text) < 1 Then
                        Label評2階X判定.ForeColor = Color.FromArgb(255, 192, 128)
                    ElseIf Val(Label評2階X点.Text) < 1.5 Then
                        Label評2階X判定.ForeColor = Color.FromKnownColor(KnownColor.Yellow)
                    Else
                        Label評2階X判定.ForeColor = Color.FromArgb(128, 255, 255)
                    End If
                    If Val(Label評2階Y点.Text) < 0.7 Then
                        Label評2階Y判定.ForeColor = Color.FromKnownColor(KnownColor.Red)
                    ElseIf Val(Label評2階Y点.Text) < 1 Then
                        Label評2階Y判定.ForeColor = Color.FromArgb(255, 192, 128)
                    ElseIf Val(Label評2階Y点.Text) < 1.5 Then
                        Label評2階Y判定.ForeColor = Color.FromKnownColor(KnownColor.Yellow)
                    Else
                        Label評2階Y判定.ForeColor = Color.FromArgb(128, 255, 255)
                    End If
                End If
                Label評2階X判定.BackColor = Color.FromKnownColor(KnownColor.Black)
                Label評2階Y判定.BackColor = Color.FromKnownColor(KnownColor.Black)
            Else
                Label評2階X点.Text = ""
                Label評2階Y点.Text = ""
                Label評2階X判定.Text = ""
                Label評2階Y判定.Text = ""
                Label評2階X判定.BackColor = Color.FromKnownColor(KnownColor.Control)
                Label評2階Y判定.BackColor = Color.FromKnownColor(KnownColor.Control)
            End If
            ' Floor 3 uses the same rule. A house with fewer storeys normally has zero required
            ' strength there, so its labels are blanked.
            If HituyoTairyoku(3) > 0 Then
                If HokokusyoBango = 3 Then
                    If Val(Label評3階X点.Text) < 0.7 Then
                        Label評3階X判定.ForeColor = Color.FromKnownColor(KnownColor.Red)
                    ElseIf Val(Label評3階X点.Text) < 1 Then
                        Label評3階X判定.ForeColor = Color.FromArgb(255, 192, 128)
                    Else
                        Label評3階X判定.ForeColor = Color.FromKnownColor(KnownColor.Yellow)
                    End If
                    If Val(Label評3階Y点.Text) < 0.7 Then
                        Label評3階Y判定.ForeColor = Color.FromKnownColor(KnownColor.Red)
                    ElseIf Val(Label評3階Y点.Text) < 1 Then
                        Label評3階Y判定.ForeColor = Color.FromArgb(255, 192, 128)
                    Else
                        Label評3階Y判定.ForeColor = Color.FromKnownColor(KnownColor.Yellow)
                    End If
                Else
                    If Val(Label評3階X点.Text) < 0.7 Then
                        Label評3階X判定.ForeColor = Color.FromKnownColor(KnownColor.Red)
                    ElseIf Val(Label評3階X点.Text) < 1 Then
                        Label評3階X判定.ForeColor = Color.FromArgb(255, 192, 128)
                    ElseIf Val(Label評3階X点.Text) < 1.5 Then
                        Label評3階X判定.ForeColor = Color.FromKnownColor(KnownColor.Yellow)
                    Else
                        Label評3階X判定.ForeColor = Color.FromArgb(128, 255, 255)
                    End If
                    If Val(Label評3階Y点.Text) < 0.7 Then
                        Label評3階Y判定.ForeColor = Color.FromKnownColor(KnownColor.Red)
                    ElseIf Val(Label評3階Y点.Text) < 1 Then
                        Label評3階Y判定.ForeColor = Color.FromArgb(255, 192, 128)
                    ElseIf Val(Label評3階Y点.Text) < 1.5 Then
                        Label評3階Y判定.ForeColor = Color.FromKnownColor(KnownColor.Yellow)
                    Else
                        Label評3階Y判定.ForeColor = Color.FromArgb(128, 255, 255)
                    End If
                End If
                Label評3階X判定.BackColor = Color.FromKnownColor(KnownColor.Black)
                Label評3階Y判定.BackColor = Color.FromKnownColor(KnownColor.Black)
            Else
                Label評3階X点.Text = ""
                Label評3階Y点.Text = ""
                Label評3階X判定.Text = ""
                Label評3階Y判定.Text = ""
                Label評3階X判定.BackColor = Color.FromKnownColor(KnownColor.Control)
                Label評3階Y判定.BackColor = Color.FromKnownColor(KnownColor.Control)
            End If
        ElseIf TaiShindan = 2 Then

            '精密診断の場合

            If Val(Label精評1階X点.Text) < 0.7 Then
                ' Precision diagnosis colours all three floors without checking HituyoTairyoku and
                ' without the format-3 exception. A blank score label gives Val 0 and shows red.
                Label精評1階X判定.ForeColor = Color.FromKnownColor(KnownColor.Red)
            ElseIf Val(Label精評1階X点.Text) < 1 Then
                Label精評1階X判定.ForeColor = Color.FromArgb(255, 192, 128)
            ElseIf Val(Label精評1階X点.Text) < 1.5 Then
                Label精評1階X判定.ForeColor = Color.FromKnownColor(KnownColor.Yellow)
            Else
                Label精評1階X判定.ForeColor = Color.FromArgb(128, 255, 255)
            End If
            If Val(Label精評1階Y点.Text) < 0.7 Then
                Label精評1階Y判定.ForeColor = Color.FromKnownColor(KnownColor.Red)
            ElseIf Val(Label精評1階Y点.Text) < 1 Then
                Label精評1階Y判定.ForeColor = Color.FromArgb(255, 192, 128)
            ElseIf Val(Label精評1階Y点.Text) < 1.5 Then
                Label精評1階Y判定.ForeColor = Color.FromKnownColor(KnownColor.Yellow)
            Else
                Label精評1階Y判定.ForeColor = Color.FromArgb(128, 255, 255)
            End If
            Label精評1階X判定.BackColor = Color.FromKnownColor(KnownColor.Black)
            Label精評1階Y判定.BackColor = Color.FromKnownColor(KnownColor.Black)

            '精密診断評点部２階
            If Val(Label精評2階X点.Text) < 0.7 Then
                Label精評2階X判定.ForeColor = Color.FromKnownColor(KnownColor.Red)
            ElseIf Val(Label精評2階X点.Text) < 1 Then
                Label精評2階X判定.ForeColor = Color.FromArgb(255, 192, 128)
            ElseIf Val(Label精評2階X点.Text) < 1.5 Then
                Label精評2階X判定.ForeColor = Color.FromKnownColor(KnownColor.Yellow)
            Else
                Label精評2階X判定.ForeColor = Color.FromArgb(128, 255, 255)
            End If
            If Val(Label精評2階Y点.Text) < 0.7 Then
                Label精評2階Y判定.ForeColor = Color.FromKnownColor(KnownColor.Red)
            ElseIf Val(Label精評2階Y点.Text) < 1 Then
                Label精評2階Y判定.ForeColor = Color.FromArgb(255, 192, 128)
            ElseIf Val(Label精評2階Y点.Text) < 1.5 Then
                Label精評2階Y判定.ForeColor = Color.FromKnownColor(KnownColor.Yellow)
            Else
                Label精評2階Y判定.ForeColor = Color.FromArgb(128, 255, 255)
            End If
            Label精評2階X判定.BackColor = Color.FromKnownColor(KnownColor.Black)
            Label精評2階Y判定.BackColor = Color.FromKnownColor(KnownColor.Black)

            '精密診断評点部３階
            If Val(Label精評3階X点.Text) < 0.7 Then
                Label精評3階X判定.ForeColor = Color.FromKnownColor(KnownColor.Red)
            ElseIf Val(Label精評3階X点.Text) < 1 Then
                Label精評3階X判定.ForeColor = Color.FromArgb(255, 192, 128)
            ElseIf Val(Label精評3階X点.Text) < 1.5 Then
                Label精評3階X判定.ForeColor = Color.FromKnownColor(KnownColor.Yellow)
            Else
                Label精評3階X判定.ForeColor = Color.FromArgb(128, 255, 255)
            End If
            If Val(Label精評3階Y点.Text) < 0.7 Then
                Label精評3階Y判定.ForeColor = Color.FromKnownColor(KnownColor.Red)
            ElseIf Val(Label精評3階Y点.Text) < 1 Then
                Label精評3階Y判定.ForeColor = Color.FromArgb(255, 192, 128)
            ElseIf Val(Label精評3階Y点.Text) < 1.5 Then
                Label精評3階Y判定.ForeColor = Color.FromKnownColor(KnownColor.Yellow)
            Else
                Label精評3階Y判定.ForeColor = Color.FromArgb(128, 255, 255)
            End If
            Label精評3階X判定.BackColor = Color.FromKnownColor(KnownColor.Black)
            Label精評3階Y判定.BackColor = Color.FromKnownColor(KnownColor.Black)
        End If

        ' With the non-wood increase, first-floor figures are blanked and the kll() text is shown
        ' on black.
        If Check非木造割増1.Checked = True Then
            ' The non-wood increase blanks all first-floor score figures, overriding the colouring
            ' above. The verdict shows kll() in white on black.
            Label評1階XP.Text = ""
            Label評1階XE.Text = ""
            Label評1階XD.Text = ""
            Label評1階XPd.Text = ""
            Label評1階XQr.Text = ""
            Label評1階X点.Text = ""
            Label評1階YP.Text = ""
            Label評1階YE.Text = ""
            Label評1階YD.Text = ""
            Label評1階YPd.Text = ""
            Label評1階YQr.Text = ""
            Label評1階Y点.Text = ""
            Label評1階X判定.Text = kll()
            Label評1階Y判定.Text = kll()
            Label評1階X判定.BackColor = Color.Black
            Label評1階Y判定.BackColor = Color.Black
            Label評1階X判定.ForeColor = Color.White
            Label評1階Y判定.ForeColor = Color.White
        End If

        ' Check非木造割増2 is not set in this method, so this uses the state it already had.
        If Check非木造割増2.Checked = True Then
            Label評2階XP.Text = ""
            Label評2階XE.Text = ""
            Label評2階XD.Text = ""
            Label評2階XPd.Text = ""
            Label評2階XQr.Text = ""
            Label評2階X点.Text = ""
            Label評2階YP.Text = ""
            Label評2階YE.Text = ""
            Label評2階YD.Text = ""
            Label評2階YPd.Text = ""
            Label評2階YQr.Text = ""
            Label評2階Y点.Text = ""
            Label評2階X判定.Text = kll()
            Label評2階Y判定.Text = kll()
            Label評2階X判定.BackColor = Color.Black
            Label評2階Y判定.BackColor = Color.Black
            Label評2階X判定.ForeColor = Color.White
            Label評2階Y判定.ForeColor = Color.White
        End If
        体験版Chk = False
        ' _isCalculating2 is cleared before the line clean-up. It is therefore False also when the
        ' early exit below is taken.
        _isCalculating2 = False
        ' Without lines there is nothing to clean up.
        If LineCount = 0 Then
            ' The exit happens after every dialog and display step, so a file with no lines still
            ' gets the full set of messages.
            Exit Sub
        End If
        counter = 0
        ' counter becomes a flag that some line rows were cleared, and it triggers ProcessCadData
        ' at the end. Rows of type 200 or 201 have columns 0–38 zeroed. Columns 50 and above are
        ' not touched.
        For i = 0 To LineCount
            ' The scan starts at row 0, which is never loaded from the file. The first type-200 or
            ' type-201 row jumps out and triggers one message.
            If CadData(i, 0) = 200 Or CadData(i, 0) = 201 Then
                GoTo ClearSpecialLines
            End If
        Next i
        GoTo CheckFloorLevels

ClearSpecialLines:
        MessageBox.Show(ohi(),
                        imf(),
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
        ' counter is set to 1 even though the scan already proved at least one such row exists.
        ' That value makes ProcessCadData run at the end.
        counter = 1
        For i = 0 To LineCount
            If CadData(i, 0) = 200 Or CadData(i, 0) = 201 Then
                For j = 0 To 38
                    ' Only columns 0–38, the part loaded from the file, are zeroed. Columns 50 and
                    ' above keep what the type-4 conversion wrote.
                    CadData(i, j) = 0
                Next
            End If
        Next
CheckFloorLevels:
        ' This scan runs whether or not the special-line clean-up ran. Rows zeroed there hold
        ' floor 0 and do not trigger it.
        For i = 0 To LineCount
            ' Lines on floor Kaidate + 2 or higher do not exist in this house. Example: a
            ' two-storey house (Kaidate 1) clears floors 3 and up. Once that happens, type-8 lines
            ' are cleared as well.
            If CadData(i, 8) >= Kaidate + 2 Then
                ' The first row on too high a floor jumps out, so the message is shown once
                ' however many rows are affected.
                GoTo ClearUpperFloorLines
            End If
        Next i
        GoTo AfterLineCleanup

ClearUpperFloorLines:
        MessageBox.Show(ohj(),
                        imf(),
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        counter = 1
        For i = 0 To LineCount
            ' Type-8 rows are cleared on every floor once this block runs. Rows that only match
            ' the floor test are cleared whatever their type.
            If CadData(i, 8) >= Kaidate + 2 Or CadData(i, 0) = 8 Then
                For j = 0 To 38
                    CadData(i, j) = 0
                Next
            End If
        Next
AfterLineCleanup:
        ' ProcessCadData runs only when a clean-up above zeroed rows.
        If counter = 1 Then
            ' ProcessCadData runs once, after both clean-ups, whichever of them zeroed rows.
            ProcessCadData()
        End If
    End Sub
End Class
End Namespace
