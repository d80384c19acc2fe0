Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the building file that LoadBuildingFile reads: two 36001-slot arrays, base first,
    ''' put into one binary file. Each slot holds the value LoadBuildingFile reads from it. Flags
    ''' that the reader compares with jue are stored as jue or iss, and check boxes that it
    ''' compares with 1 as 1 or 0. The conversions the reader applies to the lines are undone
    ''' here, so a load gives back the lines as they are now.
    ''' </summary>
    Private Sub WriteBuildingFile(ByVal fileName As String)

        ' k serves two loops: in the wall loop it is the position within a block of ten, and in
        ' the line loop it is the floor code read from column 10.
        Dim i, j, k As Integer
        ' Both arrays run from index 0 to 36000. Any slot not assigned below, such as 0 and 2–19,
        ' stays Nothing when written.
        Dim baseData(36000), extData(36000) As Object
        ' row holds columns 0–38 of one line and is refilled from CadData on every pass, so a
        ' conversion made for one line never carries into the next.
        Dim row(38) As Object

        baseData(1) = SharedState.VERSION
        ' Komoku(0–19) fills slots 20–39 first, and the box values written next overwrite slots
        ' 21–27, 30, 31 and 34–39. So only slots 20, 28, 29, 32 and 33 keep Komoku values, and
        ' this loop must stay ahead of those assignments.
        For i = 0 To 19
            baseData(i + 20) = Komoku(i)
        Next
        ' The slots the reader puts into the 概要 boxes are taken from the boxes: Komoku follows
        ' them only once a calculation has run since they were typed or chosen in sekeisya.
        baseData(21) = Text設計郵便.Text : baseData(22) = Text設計住所１.Text : baseData(23) = ProjectNameTextBox1.Text
        baseData(24) = Text設計氏名.Text : baseData(25) = Text設計電話.Text : baseData(26) = Text設計事登録.Text
        baseData(27) = Text設計資格.Text : baseData(30) = Text設計住所２.Text : baseData(31) = ProjectNameTextBox2.Text
        baseData(34) = Text建物仕様屋根.Text : baseData(35) = Text建物仕様外壁.Text : baseData(36) = TextCylatixConsultant1.Text
        baseData(37) = TextCylatixConsultant2.Text : baseData(38) = TextCylatixConsultant3.Text : baseData(39) = TextCylatixConsultant4.Text
        baseData(100) = YaneSyurui
        baseData(101) = Kaidate
        baseData(102) = JibanSyurui
        baseData(103) = JibanBairitu
        baseData(104) = JisinTiikiKeisu
        baseData(105) = TasetuTiku
        baseData(106) = SekisetuHukasa
        baseData(107) = JisinTiikiKeisuButton
        If WYukaSiyoHukinuke Then baseData(108) = jue Else baseData(108) = iss
        baseData(109) = YaneSyuruiKaju
        baseData(110) = TaiShindan
        baseData(111) = TaiShindanKOHO
        baseData(112) = WFloorUse
        ' WWSetugoNo(1) is stored twice: here at slot 113, and again at slot 117 by the loop
        ' below.
        baseData(113) = WWSetugoNo(1)
        baseData(114) = KonKozoWarimasi
        baseData(115) = TairyokuKeisan
        baseData(116) = KakuMensekiKeisan
        ' With i from 1 to 3 the runs are 117–119, 121–123, 131–133, 141–143 and 151–153. Slot 116
        ' is left to KakuMensekiKeisan.
        For i = 1 To 3
            baseData(116 + i) = WWSetugoNo(i)
            baseData(120 + i) = HituyoTairyoku(i)
            baseData(130 + i) = SumKabeRyoXK(i)
            baseData(140 + i) = SumKabeRyoYK(i)
            baseData(150 + i) = DfTanpenWarimasi(i)
        Next
        baseData(155) = SekisetuNoki
        baseData(156) = SekisetuJisin
        baseData(157) = SekisetuTaniJ
        baseData(158) = SekisetuYane
        baseData(159) = SekisetuTuika
        ' Slots 160–167 hold columns 2 and 3 of rows 0–3.
        For i = 0 To 3
            baseData(160 + i * 2) = SyokiGoseiTeigen(i, 2)
            baseData(161 + i * 2) = SyokiGoseiTeigen(i, 3)
        Next
        baseData(170) = Kouzoutai

        ' LineCount also limits which line rows get the conversions in the line loop further down.
        baseData(200) = LineCount
        baseData(201) = Kaku4Count
        baseData(202) = DfGRID
        baseData(203) = YukaGoseiCount
        baseData(204) = KyoyoHensinRitu
        baseData(205) = Miman900Chk
        If Check形状割増.Checked Then baseData(206) = 1 Else baseData(206) = 0
        If DFRenkabe Then baseData(207) = jue Else baseData(207) = iss
        baseData(208) = KabeCount
        baseData(210) = HokokusyoBango
        ' The reader turns iss into JokaiChk1 = True (Radio壁位置階数), so jue stands for
        ' Radio建物階数.
        If JokaiChk1 Then baseData(233) = iss Else baseData(233) = jue
        baseData(234) = SindanNaiyoChk
        baseData(235) = HituyouTairyokuChk
        If RekkaHokyoChk Then baseData(236) = jue Else baseData(236) = iss
        If RekkaTeigenChk Then baseData(237) = jue Else baseData(237) = iss
        baseData(250) = TSBairitudataChk
        baseData(251) = TSdataChk1
        baseData(252) = TSdataChk2
        baseData(253) = TSdataChk3

        ' Wall entries 0–9 lie in baseData from 300 and entries 10–39 in three extData blocks
        ' from 13700, 13900 and 14100, 11 slots each. Offsets 0–6 hold fields 0–6 and offsets
        ' 7–10 fields 8–11. Field 7, the ratio, lies 110 slots after its block start plus the
        ' entry number. Example: entry 12 uses 13722–13732 and 13812.
        For i = 0 To 39
            ' For entries 0–9 the block is baseData from 300. For entry i of 10 or more, the block
            ' in extData starts at 13500 + (i \ 10) * 200, so entry 39 uses 14199–14209 and its
            ' ratio goes to 14219.
            k = i Mod 10
            For j = 0 To 10
                Dim field As Integer = j
                If j >= 7 Then field = j + 1
                If i < 10 Then
                    baseData(300 + k * 11 + j) = KabeYoso(i, field)
                Else
                    extData(13500 + (i \ 10) * 200 + k * 11 + j) = KabeYoso(i, field)
                End If
            Next
            If i < 10 Then
                baseData(410 + k) = KabeYoso(i, 7)
            Else
                extData(13610 + (i \ 10) * 200 + k) = KabeYoso(i, 7)
            End If
            ' Fields 12, 16, 17, 13 and 15 each get a run of 40 slots indexed straight by entry
            ' number. For example, entry 12's field 16 goes to extData(35412).
            baseData(440 + i) = KabeYoso(i, 12)
            extData(35400 + i) = KabeYoso(i, 16)
            extData(35440 + i) = KabeYoso(i, 17)
            extData(35710 + i) = KabeYoso(i, 13)
            extData(35750 + i) = KabeYoso(i, 15)
        Next

        '劣化チェック項目
        Dim deteriorationChecks As CheckBox() = {
            CheckDegradation10Under1, CheckDegradation10Under2, DeteriorationUnder10Check3,
            CheckDegradation10Under4, CheckDegradation10Under5, CheckDegradation10Under6,
            CheckDegradation10Under7, CheckDegradation10Under8, CheckDegradation10Under9,
            CheckDegradation10OrAbove1, CheckDegradation10OrAbove2, DeteriorationAtLeast10Check3,
            CheckDegradation10OrAbove4, CheckDegradation10OrAbove5, CheckDegradation10OrAbove6,
            CheckDegradation10OrAbove7, CheckDegradation10OrAbove8, CheckDegradation10OrAbove9,
            CheckDegradation10OrAbove10, CheckDegradation10OrAbove11, CheckDegradation10OrAbove12,
            CheckDegradation10OrAbove13, CheckDegradationPoints1, CheckDegradationPoints2,
            DeteriorationPointsCheck3, CheckDegradationPoints4, CheckDegradationPoints5,
            CheckDegradationPoints6, CheckDegradationPoints7, CheckDegradationPoints8,
            CheckDegradationPoints9, CheckDegradationPoints10, CheckDegradationPoints11,
            CheckDegradationPoints12, CheckDegradationPoints13, DeteriorationBelow10Check10,
            DeteriorationBelow10Check11, DeteriorationBelow10Check12, DeteriorationBelow10Check13}
        ' Slot 500 + i takes the box at position i of the array, so the array order fixes the
        ' slot. Inserting a box would shift every later slot. The 39 boxes fill 500–538.
        For i = 0 To 38
            If deteriorationChecks(i).Checked Then baseData(500 + i) = 1 Else baseData(500 + i) = 0
        Next
        ' The label texts are stored as strings, not as numbers.
        baseData(550) = Label劣化計算.Text
        baseData(555) = LabelDegradationUnderTotal.Text
        baseData(556) = LabelDegradationOrAboveTotal.Text
        baseData(557) = Label劣化点数.Text
        If DeteriorationUnder10YearsRadio.Checked Then baseData(560) = jue Else baseData(560) = iss
        If Check劣化切捨.Checked Then baseData(562) = jue Else baseData(562) = iss

        baseData(600) = Text地盤注意事項.Text
        baseData(601) = Text地形注意事項.Text
        baseData(602) = Text基礎注意事項.Text
        Dim groundRadios As RadioButton() = {
            Radio地盤良い, Radio地盤普通, GroundBadRadio1, GroundBadRadio2, GroundBadRadio3,
            Radio地形平坦, TerrainCutRadio1, TerrainCutRadio2, TerrainCutRadio3,
            FoundationRebarRadio1, FoundationRebarRadio2, FoundationPlainRadio1,
            FoundationPlainRadio2, FoundationCobbleRadio1, FoundationCobbleRadio2, Radio基礎その他}
        ' Radio buttons are stored as their Boolean Checked value, not as 1 or 0 like the check
        ' boxes. The 16 values fill 610–625.
        For i = 0 To 15
            baseData(610 + i) = groundRadios(i).Checked
        Next
        Dim directLabels As Label() = {
            Face1Direct1Label, Face1Direct2Label, Face1Direct3Label, Face1Direct4Label,
            Layer1Direct1Label, Layer1Direct2Label, Layer1Direct3Label, Layer1Direct4Label,
            Layer2Direct1Label, Layer2Direct2Label, Layer2Direct3Label, Layer2Direct4Label,
            Layer3Direct1Label, Layer3Direct2Label, Layer3Direct3Label, Layer3Direct4Label}
        ' Sixteen label texts fill slots 630–645 in array order.
        For i = 0 To 15
            baseData(630 + i) = directLabels(i).Text
        Next
        ' Sekoreikaju(3..43) lie in slots 650–690.
        For i = 3 To 43
            baseData(650 + i - 3) = Sekoreikaju(i)
        Next

        '精密診断地盤・構面・横架材・屋根瓦・部位クリア
        Dim precisionChecks As CheckBox() = {
            PrecisionGroundCheck1, PrecisionGroundCheck2, PrecisionGroundCheck3,
            PrecisionGroundCheck4, PrecisionGroundCheck5, PrecisionGroundCheck6,
            PrecisionGroundCheck7, PrecisionPlaneCheck1, PrecisionPlaneCheck2,
            PrecisionPlaneCheck3, PrecisionPlaneCheck4, PrecisionPlaneCheck5, PrecisionPlaneCheck6,
            CheckPrecisionBeamMaterial1, PrecisionFramingCheck2, PrecisionFramingCheck3,
            PrecisionFramingCheck4, RoofFallingRidgeTile1CheckBox, RoofFallingRidgeTile2CheckBox,
            RoofFallingFlatTile1CheckBox, RoofFallingFlatTile2CheckBox, RoofFallingFlatTile3CheckBox,
            CheckPrecisionPart1, CheckPrecisionPart2, CheckPrecisionPart3, CheckPrecisionPart4,
            CheckPrecisionPart5, CheckPrecisionPart6}
        ' The 28 boxes fill slots 900–927 in array order, as 1 or 0.
        For i = 0 To 27
            If precisionChecks(i).Checked Then baseData(900 + i) = 1 Else baseData(900 + i) = 0
        Next
        Dim basicRadios As RadioButton() = {
            BasicGoodRadio1, BasicSomewhatPoorRadio1, BasicVeryPoorRadio1,
            BasicGoodRadio2, BasicSomewhatPoorRadio2, BasicVeryPoorRadio2,
            BasicGoodRadio3, BasicSomewhatPoorRadio3, RadioFoundationVeryPoor3,
            Radio屋根落下瓦, Radio屋根落下金属, Radio屋根落下該当無}
        ' The twelve radios fill slots 930–941 as Boolean values.
        For i = 0 To 11
            baseData(930 + i) = basicRadios(i).Checked
        Next
        Dim findingTexts As TextBox() = {
            Text精密地盤所見, Text精密構面所見, Text精密横架材所見,
            TextPrecisionPartFinding1, TextPrecisionPartFinding2, TextPrecisionPartFinding3,
            TextPrecisionPartFinding4, TextPrecisionPartFinding5, TextPrecisionPartFinding6}
        ' Nine finding texts fill slots 950–958.
        For i = 0 To 8
            baseData(950 + i) = findingTexts(i).Text
        Next

        ' Line rows 1–700 go to baseData from 1040 and rows 701–1000 to extData from 40, 40
        ' slots a row, of which columns 0–38 are used.
        For i = 1 To 1000
            ' All 1000 rows are copied, including rows past LineCount. Only the copy in row is
            ' changed, and CadData itself is left as it is.
            For j = 0 To 38
                row(j) = CadData(i, j)
            Next
            ' Rows after LineCount are written exactly as they are in CadData, with no conversion.
            If i <= LineCount Then
                ' For code 4 the saved copy takes columns 50, 51 and 52 in place of 18, 19 and 24.
                ' The other columns stay as copied.
                If CadData(i, 0) = 4 Then
                    ' The reader moves columns 18, 19 and 24 of these lines into 50, 51 and 52.
                    row(18) = CadData(i, 50)
                    row(19) = CadData(i, 51)
                    row(24) = CadData(i, 52)
                ElseIf CadData(i, 0) = 13 And Val(CadData(i, 9)) >= 1 And Val(CadData(i, 9)) <= YukaGoseiCount Then
                    ' The reader raises codes 9–14 by 1 and codes from 15 by 2. Codes 9 and 16
                    ' have no stored form and are written as they are.
                    k = Val(CadData(i, 10))
                    ' This applies only when column 9 gives a floor number from 1 to
                    ' YukaGoseiCount. Example: code 12 is stored as 11 and code 20 as 18, and the
                    ' reader turns them back into 12 and 20.
                    If k >= 10 And k <= 15 Then
                        row(10) = k - 1
                    ElseIf k >= 17 Then
                        row(10) = k - 2
                    End If
                End If
            End If
            For j = 0 To 38
                ' Row 1 starts at baseData(1040), and row 700 ends at 1000 + 700 * 40 + 38 =
                ' 29038. Row 701 starts at extData(40), and row 1000 ends at extData(12038).
                If i <= 700 Then
                    baseData(1000 + i * 40 + j) = row(j)
                Else
                    extData((i - 700) * 40 + j) = row(j)
                End If
            Next
        Next

        '「愛媛県診断計算書文字データ」
        For i = 0 To 500
            ' The 501 entries fill 13000–13500 and end before the wall blocks that start at 13700.
            extData(13000 + i) = SyvovanSyosiki(i)
        Next
        '真壁壁追加・削除・床追加・削除用内蔵データ
        For i = 1 To 100
            ' Rows 1–100 are 20 slots apart with 19 used each, so row 100 ends at 35018, just
            ' before the count at 35099.
            For j = 0 To 18
                extData(33000 + i * 20 + j) = SinData(i, j)
            Next
        Next
        extData(35099) = NanameSinCount
        For i = 1 To 20
            For j = 0 To 9
                ' Rows 1–20 fill 35110–35309, ten slots each, and their count sits at 35099 just
                ' before them.
                extData(35100 + i * 10 + j) = NanameSinData(i, j)
            Next
        Next
        extData(35320) = SharedState.XAxisLabel
        extData(35321) = SharedState.YAxisLabel
        extData(35322) = SinGenten
        If L1HasiraCHK Then extData(35323) = jue Else extData(35323) = iss
        extData(35324) = KanaKeisanCHK
        If 任意軸名ToolStripMenuItem.Checked Then extData(35325) = jue Else extData(35325) = iss
        If SetugoSiyoChk Then extData(35326) = jue Else extData(35326) = iss
        extData(35330) = SinCount
        extData(35331) = XSinCount
        extData(35332) = YSinCount
        For i = 0 To 2
            ' Row 0 fills 35501–35503 and row 1 fills 35504–35506.
            extData(35501 + i) = MukaikoKabeRitu(0, i)
            extData(35504 + i) = MukaikoKabeRitu(1, i)
        Next
        For i = 0 To 5
            ' Row 0 fills 35510–35515 and row 1 fills 35520–35525.
            extData(35510 + i) = MukaikoKabeYoNagasa(0, i)
            extData(35520 + i) = MukaikoKabeYoNagasa(1, i)
        Next
        If TyokuKaberituMensekiChk Then extData(35539) = jue Else extData(35539) = iss
        For i = 0 To 3
            For j = 0 To 3
                ' Rows are ten slots apart with four used each, so the last value lands at 35573.
                extData(35540 + i * 10 + j) = MaxKaberituMenseki(i, j)
            Next
        Next
        If TyokuYukaMensekiChk Then extData(35590) = jue Else extData(35590) = iss
        If YukamensekiKoryoChk Then extData(35592) = jue Else extData(35592) = iss
        '床配置面積・床面積外6面積
        For i = 1 To 3
            ' Floor i gets nine slots from 35600 + 10 * (i - 1), so floor 3 uses 35620–35628.
            extData(35600 + (i - 1) * 10) = TyokuYukaMenseki(i)
            extData(35601 + (i - 1) * 10) = TyokuBalMenseki(i)
            extData(35602 + (i - 1) * 10) = TyokuKoyaMenseki(i)
            extData(35603 + (i - 1) * 10) = TyokuOHMenseki(i)
            extData(35604 + (i - 1) * 10) = TyokuPochMenseki(i)
            extData(35605 + (i - 1) * 10) = TyokuHukiMenseki(i)
            extData(35606 + (i - 1) * 10) = TyokuKoryoMenseki(i)
            extData(35607 + (i - 1) * 10) = TyokuSinseiMenseki(i)
            extData(35608 + (i - 1) * 10) = TyokuKoryoHoseiMenseki(i)
        Next
        If FloorDisplayChk Then extData(35700) = jue Else extData(35700) = iss
        extData(35701) = FloorDisplayNo
        For i = 0 To 4
            ' TokuYukaSiyo pairs fill 35800–35809 and KyokaiData rows fill 35820–35864, ten slots
            ' per row.
            extData(35800 + i * 2) = TokuYukaSiyo(i, 0)
            extData(35801 + i * 2) = TokuYukaSiyo(i, 1)
            For j = 0 To 4
                extData(35820 + i * 10 + j) = KyokaiData(i, j)
            Next
        Next

        ' Binary mode does not truncate an existing file, so the old file is deleted first.
        If Dir(fileName, vbNormal) <> "" Then
            IO.File.Delete(fileName)
        End If
        ' The number goes into the shared _fileNumber field, which the triangle writers of this
        ' class also print to.
        _fileNumber = FreeFile()
        FileOpen(_fileNumber, fileName, OpenMode.Binary, OpenAccess.Write)
        ' Both arrays are written in one open, base first and then ext, so the file holds them
        ' back to back in the order the reader expects.
        FilePut(_fileNumber, baseData)
        FilePut(_fileNumber, extData)
        ' The file is closed as soon as the two arrays are written, so the handle is not held
        ' after this method returns.
        FileClose(_fileNumber)

    End Sub
End Class
End Namespace
