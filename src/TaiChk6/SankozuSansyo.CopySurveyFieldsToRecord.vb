' Copies the current state of the SankozuSansyo form's controls into the shared array
' StructuralCalc.SharedState.SyvovanSyosiki, where the values live once the method returns. The
' single method reads each control once and writes one array element for it. Text boxes, labels
' and combo boxes give their Text, check boxes give an explicit 1 or 0, and radio buttons give
' their Checked Boolean. The form itself is only read, never changed, so the method can run any
' number of times, and each run overwrites the same slots with whatever the controls show at that
' moment.
Imports Microsoft.VisualBasic.PowerPacks
Imports Microsoft.VisualBasic.FileIO

Namespace TaiChk6
Partial Public Class SankozuSansyo
    Inherits System.Windows.Forms.Form

    '******************************************************************************
    Private Sub CopySurveyFieldsToRecord()

        ' Copies every control on the form into StructuralCalc.SharedState.SyvovanSyosiki by fixed
        ' slot number. The slot number alone ties a control to its saved and printed value. No
        ' slot is written twice, so reordering these lines changes nothing, but changing a number
        ' moves the value into another field. Text is copied exactly as shown, with no trimming or
        ' checks, so an empty box stores an empty string. Slots with no line here keep whatever
        ' they held before the call; this method never clears them. Those slots are 39, 43-44,
        ' 46-49, 55-59, 63-64, 68-69, 79, 111-119, 128-129, 132-139, 252-259, 267-279, 309,
        ' 311-319, 355-369, 393-409, 425-439, 460-469, 473-479 and 483-484.
        StructuralCalc.SharedState.SyvovanSyosiki(0) = Text調査年.Text
        ' Slots 0 to 2 hold three separate boxes rather than one parsed date, so nothing here
        ' checks that they form a real date. A box showing "05" is stored as the string "05", not
        ' the number 5, and an empty box is stored as "". The controls must already exist when
        ' this runs, because a Nothing control raises NullReferenceException. Writes happen one at
        ' a time, so an exception part way through leaves the earlier slots updated and the later
        ' ones still holding their old values.
        StructuralCalc.SharedState.SyvovanSyosiki(1) = Text調査月.Text
        StructuralCalc.SharedState.SyvovanSyosiki(2) = Text調査日.Text
        ' Slots 3 to 8 are free text copied character for character. Any embedded line breaks or
        ' surrounding spaces the user typed go into the array unchanged.
        StructuralCalc.SharedState.SyvovanSyosiki(3) = Text調査申込氏名.Text
        StructuralCalc.SharedState.SyvovanSyosiki(4) = Text調査申込住所.Text
        StructuralCalc.SharedState.SyvovanSyosiki(5) = Text調査申込郵番.Text
        StructuralCalc.SharedState.SyvovanSyosiki(6) = Text調査申込電話.Text
        StructuralCalc.SharedState.SyvovanSyosiki(7) = Text調査申込名称.Text
        StructuralCalc.SharedState.SyvovanSyosiki(8) = Text調査申込所在地.Text
        ' Slots 9 to 20 come from boxes that may hold numbers, but they are stored as the text
        ' typed, with no conversion. "3.6" stays the string "3.6", and a non-numeric or empty
        ' entry is stored without complaint. Slot 11 and slot 482 come from the two boxes
        ' Text調査竣工年 and Text調査竣工月, and these two slots are far apart.
        StructuralCalc.SharedState.SyvovanSyosiki(9) = Text調査柱スパン.Text
        StructuralCalc.SharedState.SyvovanSyosiki(10) = Text調査柱径.Text
        StructuralCalc.SharedState.SyvovanSyosiki(11) = Text調査竣工年.Text
        StructuralCalc.SharedState.SyvovanSyosiki(12) = Text調査竣工築年.Text
        StructuralCalc.SharedState.SyvovanSyosiki(13) = Text調査階数地上.Text
        StructuralCalc.SharedState.SyvovanSyosiki(14) = Text調査階数地下.Text
        StructuralCalc.SharedState.SyvovanSyosiki(15) = Text調査構造特記.Text
        ' The floor boxes take slots 16 to 18, with slot 19 right after them. The matching
        ' third-floor box does not follow on at slot 19. It is stored at 485, near the end of the
        ' method, because 19 and the slots after it are already used.
        StructuralCalc.SharedState.SyvovanSyosiki(16) = Text調査２階床.Text
        StructuralCalc.SharedState.SyvovanSyosiki(17) = Text調査１階床.Text
        StructuralCalc.SharedState.SyvovanSyosiki(18) = Text調査地階床.Text
        StructuralCalc.SharedState.SyvovanSyosiki(19) = Text調査延べ床.Text
        StructuralCalc.SharedState.SyvovanSyosiki(20) = Text調査短辺スパン.Text
        ' Slots 21 to 32 form four consecutive sets of three, one set per numbered work entry. Set
        ' n starts at slot 21 + 3 × (n − 1). For set 3 that gives 21 + 6 = 27, and for set 4 it
        ' gives 21 + 9 = 30, which is Text調査工事種別４. The control names switch between English and
        ' Japanese partway through, which has no effect here, because only the literal index
        ' decides the slot.
        StructuralCalc.SharedState.SyvovanSyosiki(21) = SurveyWorkType1Text.Text
        StructuralCalc.SharedState.SyvovanSyosiki(22) = SurveyWorkExecution1Text.Text
        StructuralCalc.SharedState.SyvovanSyosiki(23) = SurveyWorkDetail1Text.Text
        StructuralCalc.SharedState.SyvovanSyosiki(24) = SurveyWorkType2Text.Text
        StructuralCalc.SharedState.SyvovanSyosiki(25) = SurveyWorkExecution2Text.Text
        StructuralCalc.SharedState.SyvovanSyosiki(26) = SurveyWorkDetail2Text.Text
        StructuralCalc.SharedState.SyvovanSyosiki(27) = SurveyWorkType3Text.Text
        StructuralCalc.SharedState.SyvovanSyosiki(28) = SurveyWorkExecution3Text.Text
        ' Slot 29 closes set 3 even though its control is named in the Japanese pattern while the
        ' other two in that set use English names. The radio pair for each set lives separately,
        ' at slots 294 to 301.
        StructuralCalc.SharedState.SyvovanSyosiki(29) = Text調査工事内容３.Text
        StructuralCalc.SharedState.SyvovanSyosiki(30) = Text調査工事種別４.Text
        StructuralCalc.SharedState.SyvovanSyosiki(31) = Text調査工事施工４.Text
        StructuralCalc.SharedState.SyvovanSyosiki(32) = Text調査工事内容４.Text
        ' Slot 33 is a single free-text box that follows the four work sets. Slots 34 to 36 then
        ' start a new three-box group.
        StructuralCalc.SharedState.SyvovanSyosiki(33) = Text調査工事特記.Text
        ' Slots 34 to 36 hold the first of two separate three-box groups. The second group, from
        ' the boxes ending in 2, is stored at 65 to 67, so the two groups are not adjacent in the
        ' array.
        StructuralCalc.SharedState.SyvovanSyosiki(34) = Text報告年.Text
        StructuralCalc.SharedState.SyvovanSyosiki(35) = Text報告月.Text
        StructuralCalc.SharedState.SyvovanSyosiki(36) = Text報告日.Text
        ' Slots 37 and 38 are followed by a jump to 40, so slot 39 keeps whatever it held before.
        ' Their third-floor counterpart, Text調査３階小屋, is stored at 486.
        StructuralCalc.SharedState.SyvovanSyosiki(37) = Text調査２階小屋.Text
        StructuralCalc.SharedState.SyvovanSyosiki(38) = Text調査１階小屋.Text
        StructuralCalc.SharedState.SyvovanSyosiki(40) = Text調査吹抜縦.Text
        StructuralCalc.SharedState.SyvovanSyosiki(41) = Text調査吹抜横.Text
        ' Slot 42 is a free-text box. Slots 43 and 44 after it are not written, and slot 45 comes
        ' next from a combo box.
        StructuralCalc.SharedState.SyvovanSyosiki(42) = Text調査備考.Text
        ' A combo box's Text is the string it currently displays. In an editable combo this can be
        ' typed text that matches no list item, and with nothing selected or typed it is "". The
        ' selected index is not stored anywhere.
        StructuralCalc.SharedState.SyvovanSyosiki(45) = ComboBox1.Text
        ' Slots 50 to 54 are copied as raw text like the other boxes. Slots 55 to 59 are left
        ' untouched before the next group starts at 60.
        StructuralCalc.SharedState.SyvovanSyosiki(50) = Text聞取筋１.Text
        StructuralCalc.SharedState.SyvovanSyosiki(51) = Text聞取筋２.Text
        StructuralCalc.SharedState.SyvovanSyosiki(52) = Text聞取土塗厚.Text
        StructuralCalc.SharedState.SyvovanSyosiki(53) = Text伝統柱寸法.Text
        StructuralCalc.SharedState.SyvovanSyosiki(54) = Text聞取他.Text
        ' Slots 60 to 62 are three free-text boxes. Each has its own run of check boxes later in
        ' the method: the AgedStorage run at 140 to 193, the B run at 194 to 222 and the 内 run at
        ' 223 to 251.
        StructuralCalc.SharedState.SyvovanSyosiki(60) = Text老朽外存事象.Text
        StructuralCalc.SharedState.SyvovanSyosiki(61) = Text老朽Ｂ存事象.Text
        StructuralCalc.SharedState.SyvovanSyosiki(62) = Text老朽内存事象.Text
        ' Slots 65 to 67 hold the second three-box group, whose control names end in 2.
        StructuralCalc.SharedState.SyvovanSyosiki(65) = Text報告年2.Text
        StructuralCalc.SharedState.SyvovanSyosiki(66) = Text報告月2.Text
        StructuralCalc.SharedState.SyvovanSyosiki(67) = Text報告日2.Text
        ' Slots 70 and 71 read Label controls, which the user cannot type into. They therefore
        ' capture whatever text other code on the form last placed in those labels. If the labels
        ' were not refreshed after the related boxes changed, the saved text is the old text.
        StructuralCalc.SharedState.SyvovanSyosiki(70) = Label調査西暦年.Text
        StructuralCalc.SharedState.SyvovanSyosiki(71) = Label調査竣工西暦年.Text
        ' Slots 72 to 78 store each combo box's displayed Text, as slot 45 does, so an empty or
        ' unlisted entry is kept as the string it shows.
        StructuralCalc.SharedState.SyvovanSyosiki(72) = Combo調査年.Text
        StructuralCalc.SharedState.SyvovanSyosiki(73) = Combo報告年1.Text
        StructuralCalc.SharedState.SyvovanSyosiki(74) = Combo報告年2.Text
        StructuralCalc.SharedState.SyvovanSyosiki(75) = Combo事務所登録.Text
        StructuralCalc.SharedState.SyvovanSyosiki(76) = Combo診断事務所登録.Text
        StructuralCalc.SharedState.SyvovanSyosiki(77) = Combo診断技術者登録.Text
        StructuralCalc.SharedState.SyvovanSyosiki(78) = Combo受付年月日.Text
        ' From here to slot 266, every check box is written on each call as the literal integer 1
        ' when checked and 0 when not. Both branches assign, so these slots never keep a value
        ' from an earlier call. CheckBox.Checked is also True when a three-state box is in the
        ' Indeterminate state, and that state therefore stores 1 as well.
        If Check調査構造１.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(80) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(80) = 0
        End If
        If Check調査構造２.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(81) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(81) = 0
        End If
        If Check調査構造３.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(82) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(82) = 0
        End If
        If Check調査構造４.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(83) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(83) = 0
        End If
        ' The roof-material boxes numbered 1 to 4 take slots 84 to 87, but the box numbered 5 goes
        ' to 107, not 88. Slot 88 already belongs to the wall-material run that starts right after
        ' slot 87.
        If Check調査屋根材１.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(84) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(84) = 0
        End If
        If Check調査屋根材２.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(85) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(85) = 0
        End If
        If Check調査屋根材３.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(86) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(86) = 0
        End If
        If Check調査屋根材４.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(87) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(87) = 0
        End If
        ' The wall-material boxes numbered 1 to 6 fill slots 88 to 93, and the box numbered 7 is
        ' stored separately at slot 108 for the same reason as the fifth roof box.
        If Check調査外壁材１.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(88) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(88) = 0
        End If
        If Check調査外壁材２.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(89) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(89) = 0
        End If
        If Check調査外壁材３.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(90) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(90) = 0
        End If
        If Check調査外壁材４.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(91) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(91) = 0
        End If
        If Check調査外壁材５.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(92) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(92) = 0
        End If
        If Check調査外壁材６.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(93) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(93) = 0
        End If
        ' The two boxes here take slots 94 and 95. Their third box, Check調査樋材３, is stored at slot
        ' 109, and the related text box at slot 110.
        If Check調査樋材１.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(94) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(94) = 0
        End If
        If Check調査樋材２.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(95) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(95) = 0
        End If
        ' Slots 96 to 98 take three consecutive check boxes, so a fourth box in this group would
        ' need a slot outside the range 96 to 98.
        If Check調査露出躯１.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(96) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(96) = 0
        End If
        If Check調査露出躯２.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(97) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(97) = 0
        End If
        If Check調査露出躯３.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(98) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(98) = 0
        End If
        ' Slots 99 and 100 are a two-box group. Nothing in the code links the two boxes, so both
        ' may be 1 or both 0.
        If DisasterCheck1.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(99) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(99) = 0
        End If
        If DisasterCheck2.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(100) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(100) = 0
        End If
        ' DrawingCheck1 to DrawingCheck6 map to slots 101 to 106 in order, so slot = 100 + n, and
        ' DrawingCheck4 lands at 104. The five DrawingPresenceRadio buttons are stored much later,
        ' at 304 to 308.
        If DrawingCheck1.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(101) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(101) = 0
        End If
        If DrawingCheck2.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(102) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(102) = 0
        End If
        If DrawingCheck3.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(103) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(103) = 0
        End If
        If DrawingCheck4.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(104) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(104) = 0
        End If
        If DrawingCheck5.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(105) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(105) = 0
        End If
        If DrawingCheck6.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(106) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(106) = 0
        End If
        ' Slots 107 to 109 gather the extra box from each of three groups that had no room left in
        ' their own runs: the fifth roof box, the seventh wall box and the third box of the 94–95
        ' group.
        If Check調査屋根材５.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(107) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(107) = 0
        End If
        If Check調査外壁材７.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(108) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(108) = 0
        End If
        If Check調査樋材３.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(109) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(109) = 0
        End If
        ' Slot 110 is a text value placed in the middle of the numeric flag range. Code reading
        ' slots 80 to 127 cannot assume every entry is 1 or 0. The text boxes for the roof and
        ' wall groups are stored even further away, at 480 and 481.
        StructuralCalc.SharedState.SyvovanSyosiki(110) = Text調査樋材.Text
        ' Slots 120 to 123 take CheckRetainingWall1 to CheckRetainingWall4, and slots 124 to 127
        ' take CheckCliff1 to CheckCliff4. Slots 111 to 119 are skipped and keep their earlier
        ' contents.
        If CheckRetainingWall1.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(120) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(120) = 0
        End If
        If CheckRetainingWall2.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(121) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(121) = 0
        End If
        If CheckRetainingWall3.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(122) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(122) = 0
        End If
        If CheckRetainingWall4.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(123) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(123) = 0
        End If
        If CheckCliff1.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(124) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(124) = 0
        End If
        If CheckCliff2.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(125) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(125) = 0
        End If
        If CheckCliff3.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(126) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(126) = 0
        End If
        If CheckCliff4.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(127) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(127) = 0
        End If
        ' Slots 130 and 131 are two flags after another gap. Slots 128, 129 and 132 to 139 are not
        ' written.
        If Check伝統構法１.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(130) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(130) = 0
        End If
        If Check伝統構法２.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(131) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(131) = 0
        End If
        ' Slots 140 to 193 are assigned in the order the boxes are listed, not from the digits in
        ' their names. The first nine boxes are the ones ending in 0 (10 to 90), at 140 to 148.
        ' The 11-series then starts at 149. As a worked example, AgedStorageCheck33 is the 21st
        ' box in the run: 140 + 20 = 160, which matches its assignment below.
        If AgedStorageCheck10.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(140) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(140) = 0
        End If
        If AgedStorageCheck20.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(141) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(141) = 0
        End If
        If AgedStorageCheck30.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(142) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(142) = 0
        End If
        If AgedStorageCheck40.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(143) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(143) = 0
        End If
        If AgedStorageCheck50.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(144) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(144) = 0
        End If
        If AgedStorageCheck60.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(145) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(145) = 0
        End If
        If AgedStorageCheck70.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(146) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(146) = 0
        End If
        If AgedStorageCheck80.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(147) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(147) = 0
        End If
        If AgedStorageCheck90.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(148) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(148) = 0
        End If
        ' The 11-series starts at slot 149, right after AgedStorageCheck90. The series lengths
        ' differ: 5, 4, 5, 5, 6, 5, 7, 3 and 5 boxes for the 1x to 9x series. A box's slot
        ' therefore cannot be computed from its name, and each one has to be looked up.
        If AgedStorageCheck11.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(149) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(149) = 0
        End If
        If AgedStorageCheck12.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(150) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(150) = 0
        End If
        If AgedStorageCheck13.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(151) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(151) = 0
        End If
        If AgedStorageCheck14.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(152) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(152) = 0
        End If
        If AgedStorageCheck15.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(153) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(153) = 0
        End If
        ' The 2x series has only four boxes (21 to 24, slots 154 to 157), so the 3x series begins
        ' at 158 rather than 159.
        If AgedStorageCheck21.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(154) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(154) = 0
        End If
        If AgedStorageCheck22.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(155) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(155) = 0
        End If
        If AgedStorageCheck23.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(156) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(156) = 0
        End If
        If AgedStorageCheck24.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(157) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(157) = 0
        End If
        If AgedStorageCheck31.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(158) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(158) = 0
        End If
        If AgedStorageCheck32.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(159) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(159) = 0
        End If
        If AgedStorageCheck33.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(160) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(160) = 0
        End If
        If AgedStorageCheck34.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(161) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(161) = 0
        End If
        If AgedStorageCheck35.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(162) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(162) = 0
        End If
        If AgedStorageCheck41.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(163) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(163) = 0
        End If
        If AgedStorageCheck42.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(164) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(164) = 0
        End If
        If AgedStorageCheck43.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(165) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(165) = 0
        End If
        If AgedStorageCheck44.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(166) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(166) = 0
        End If
        If AgedStorageCheck45.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(167) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(167) = 0
        End If
        ' The 5x series is the only one in this run with six boxes, at slots 168 to 173.
        ' AgedStorageCheck56 therefore sits at 173, and the 6x series starts at 174.
        If AgedStorageCheck51.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(168) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(168) = 0
        End If
        If AgedStorageCheck52.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(169) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(169) = 0
        End If
        If AgedStorageCheck53.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(170) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(170) = 0
        End If
        If AgedStorageCheck54.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(171) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(171) = 0
        End If
        If AgedStorageCheck55.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(172) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(172) = 0
        End If
        If AgedStorageCheck56.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(173) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(173) = 0
        End If
        If AgedStorageCheck61.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(174) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(174) = 0
        End If
        If AgedStorageCheck62.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(175) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(175) = 0
        End If
        If AgedStorageCheck63.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(176) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(176) = 0
        End If
        If AgedStorageCheck64.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(177) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(177) = 0
        End If
        If AgedStorageCheck65.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(178) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(178) = 0
        End If
        ' The 7x series is the longest, with seven boxes from 71 to 77 at slots 179 to 185. The 8x
        ' series after it has only three, at 186 to 188.
        If AgedStorageCheck71.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(179) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(179) = 0
        End If
        If AgedStorageCheck72.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(180) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(180) = 0
        End If
        If AgedStorageCheck73.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(181) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(181) = 0
        End If
        If AgedStorageCheck74.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(182) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(182) = 0
        End If
        If AgedStorageCheck75.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(183) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(183) = 0
        End If
        If AgedStorageCheck76.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(184) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(184) = 0
        End If
        If AgedStorageCheck77.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(185) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(185) = 0
        End If
        If AgedStorageCheck81.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(186) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(186) = 0
        End If
        If AgedStorageCheck82.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(187) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(187) = 0
        End If
        If AgedStorageCheck83.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(188) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(188) = 0
        End If
        If AgedStorageCheck91.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(189) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(189) = 0
        End If
        If AgedStorageCheck92.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(190) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(190) = 0
        End If
        If AgedStorageCheck93.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(191) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(191) = 0
        End If
        If AgedStorageCheck94.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(192) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(192) = 0
        End If
        ' AgedStorageCheck95 takes slot 193, which ends this run. Slot 194 already belongs to the
        ' next run, so a new box in this run cannot take the next number without moving a
        ' neighbour.
        If AgedStorageCheck95.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(193) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(193) = 0
        End If
        ' Slots 194 to 222 form the B run. Its first five slots hold the boxes ending in 0, and
        ' two naming patterns are mixed within them: Check老朽Ｂ存１０ to ３０ at 194 to 196, and
        ' AgedStorageBCheck40 and 50 at 197 and 198. The series after that have 6, 5, 7, 4 and 2
        ' boxes. For example, AgedStorageBCheck31 is at 210.
        If Check老朽Ｂ存１０.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(194) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(194) = 0
        End If
        If Check老朽Ｂ存２０.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(195) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(195) = 0
        End If
        If Check老朽Ｂ存３０.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(196) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(196) = 0
        End If
        If AgedStorageBCheck40.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(197) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(197) = 0
        End If
        If AgedStorageBCheck50.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(198) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(198) = 0
        End If
        If AgedStorageBCheck11.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(199) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(199) = 0
        End If
        If AgedStorageBCheck12.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(200) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(200) = 0
        End If
        If AgedStorageBCheck13.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(201) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(201) = 0
        End If
        If AgedStorageBCheck14.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(202) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(202) = 0
        End If
        If AgedStorageBCheck15.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(203) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(203) = 0
        End If
        ' AgedStorageBCheck16 at slot 204 ends the six-box 1x series of the B run. The 2x series
        ' starts at 205 with AgedStorageBCheck21.
        If AgedStorageBCheck16.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(204) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(204) = 0
        End If
        If AgedStorageBCheck21.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(205) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(205) = 0
        End If
        If AgedStorageBCheck22.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(206) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(206) = 0
        End If
        If AgedStorageBCheck23.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(207) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(207) = 0
        End If
        If AgedStorageBCheck24.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(208) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(208) = 0
        End If
        If AgedStorageBCheck25.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(209) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(209) = 0
        End If
        If AgedStorageBCheck31.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(210) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(210) = 0
        End If
        If AgedStorageBCheck32.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(211) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(211) = 0
        End If
        If AgedStorageBCheck33.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(212) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(212) = 0
        End If
        If AgedStorageBCheck34.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(213) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(213) = 0
        End If
        If AgedStorageBCheck35.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(214) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(214) = 0
        End If
        ' The 3x series of the B run has seven boxes (31 to 37, slots 210 to 216).
        ' AgedStorageBCheck37 at 216 therefore comes right before AgedStorageBCheck41 at 217.
        If AgedStorageBCheck36.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(215) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(215) = 0
        End If
        If AgedStorageBCheck37.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(216) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(216) = 0
        End If
        If AgedStorageBCheck41.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(217) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(217) = 0
        End If
        If AgedStorageBCheck42.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(218) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(218) = 0
        End If
        If AgedStorageBCheck43.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(219) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(219) = 0
        End If
        If AgedStorageBCheck44.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(220) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(220) = 0
        End If
        If AgedStorageBCheck51.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(221) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(221) = 0
        End If
        If AgedStorageBCheck52.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(222) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(222) = 0
        End If
        ' Slots 223 to 251 form the 内 run. It uses the same listing-order rule with series lengths
        ' 7, 4, 2, 6, 3, 3, 1 and 3, which account for all 29 slots. As a check, Check老朽内存３１ is
        ' the 14th box: 223 + 13 = 236.
        If Check老朽内存１０.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(223) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(223) = 0
        End If
        If Check老朽内存２０.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(224) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(224) = 0
        End If
        If Check老朽内存３０.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(225) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(225) = 0
        End If
        If Check老朽内存４０.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(226) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(226) = 0
        End If
        If Check老朽内存５０.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(227) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(227) = 0
        End If
        If Check老朽内存６０.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(228) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(228) = 0
        End If
        If Check老朽内存７０.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(229) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(229) = 0
        End If
        If Check老朽内存１１.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(230) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(230) = 0
        End If
        If Check老朽内存１２.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(231) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(231) = 0
        End If
        If Check老朽内存１３.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(232) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(232) = 0
        End If
        If Check老朽内存１４.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(233) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(233) = 0
        End If
        If Check老朽内存２１.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(234) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(234) = 0
        End If
        If Check老朽内存２２.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(235) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(235) = 0
        End If
        If Check老朽内存３１.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(236) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(236) = 0
        End If
        If Check老朽内存３２.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(237) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(237) = 0
        End If
        If Check老朽内存３３.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(238) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(238) = 0
        End If
        If Check老朽内存３４.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(239) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(239) = 0
        End If
        If Check老朽内存３５.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(240) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(240) = 0
        End If
        If Check老朽内存３６.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(241) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(241) = 0
        End If
        If Check老朽内存４１.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(242) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(242) = 0
        End If
        If Check老朽内存４２.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(243) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(243) = 0
        End If
        If Check老朽内存４３.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(244) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(244) = 0
        End If
        If Check老朽内存５１.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(245) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(245) = 0
        End If
        If Check老朽内存５２.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(246) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(246) = 0
        End If
        If Check老朽内存５３.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(247) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(247) = 0
        End If
        ' Check老朽内存６１ is the only box in its series, at slot 248. Slots 249 to 251 then hold the
        ' 7x series, and slots 252 to 259 are left untouched.
        If Check老朽内存６１.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(248) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(248) = 0
        End If
        If Check老朽内存７１.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(249) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(249) = 0
        End If
        If Check老朽内存７２.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(250) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(250) = 0
        End If
        If Check老朽内存７３.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(251) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(251) = 0
        End If
        ' CheckInterviewOther1 to CheckInterviewOther7 map to slots 260 to 266, so slot = 259 + n.
        ' This is the last check box in the method. Slots 267 to 279 are not written.
        If CheckInterviewOther1.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(260) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(260) = 0
        End If
        If CheckInterviewOther2.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(261) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(261) = 0
        End If
        If CheckInterviewOther3.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(262) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(262) = 0
        End If
        If CheckInterviewOther4.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(263) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(263) = 0
        End If
        If CheckInterviewOther5.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(264) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(264) = 0
        End If
        If CheckInterviewOther6.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(265) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(265) = 0
        End If
        If CheckInterviewOther7.Checked Then
            StructuralCalc.SharedState.SyvovanSyosiki(266) = 1
        Else
            StructuralCalc.SharedState.SyvovanSyosiki(266) = 0
        End If
        '**************  Radio (0~1)  *******************************************
        StructuralCalc.SharedState.SyvovanSyosiki(280) = Radio調査申込持家.Checked
        ' From slot 280 onward, the radio buttons assign their Checked Boolean directly instead of
        ' an explicit 1 or 0. The stored form depends on the array's element type. Visual Basic
        ' turns True into -1 when converting to a number and into "True" when converting to a
        ' string, so these slots match the 1/0 of the check-box slots only if the array keeps the
        ' Boolean as it is.
        StructuralCalc.SharedState.SyvovanSyosiki(281) = Radio調査申込借家.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(282) = Radio調査申込専住.Checked
        ' Slots 280 and 281 form one pair, and slots 282 to 284 form a second group of three. If
        ' each group's buttons share a container with AutoCheck on, at most one slot per group is
        ' True. If none was ever chosen, all of them are False.
        StructuralCalc.SharedState.SyvovanSyosiki(283) = Radio調査申込併住.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(284) = Radio調査申込他.Checked
        ' The era radio buttons take slots 285 to 288, and the fifth, Radio調査竣工令和, takes slot 310
        ' because 289 onward was already used. Code that needs the selected era has to check slot
        ' 310 as well as 285 to 288.
        StructuralCalc.SharedState.SyvovanSyosiki(285) = Radio調査竣工明治.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(286) = Radio調査竣工大正.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(287) = Radio調査竣工昭和.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(288) = Radio調査竣工平成.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(310) = Radio調査竣工令和.Checked

        ' Slots 289 and 290 are a pair. ShortSpanRadio1 to ShortSpanRadio3 follow at slots 291 to
        ' 293.
        StructuralCalc.SharedState.SyvovanSyosiki(289) = Radio調査小屋裏１.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(290) = Radio調査小屋裏２.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(291) = ShortSpanRadio1.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(292) = ShortSpanRadio2.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(293) = ShortSpanRadio3.Checked
        ' Each of the four work sets stored at 21 to 32 has a radio pair here. Set n's pair starts
        ' at slot 294 + 2 × (n − 1), so set 3 gives 298, which is Radio調査工事３１, and set 4 gives
        ' 300.
        StructuralCalc.SharedState.SyvovanSyosiki(294) = SurveyWorkRadio11.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(295) = SurveyWorkRadio12.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(296) = SurveyWorkRadio21.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(297) = SurveyWorkRadio22.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(298) = Radio調査工事３１.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(299) = Radio調査工事３２.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(300) = Radio調査工事４１.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(301) = Radio調査工事４２.Checked
        ' PublicLoanRadio1 and PublicLoanRadio2 are at slots 302 and 303. DrawingPresenceRadio1 to
        ' DrawingPresenceRadio5 are at 304 to 308, so slot = 303 + n. Slot 309 is skipped, and 310
        ' was already written with the era group.
        StructuralCalc.SharedState.SyvovanSyosiki(302) = PublicLoanRadio1.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(303) = PublicLoanRadio2.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(304) = DrawingPresenceRadio1.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(305) = DrawingPresenceRadio2.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(306) = DrawingPresenceRadio3.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(307) = DrawingPresenceRadio4.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(308) = DrawingPresenceRadio5.Checked
        ' Slots 320 to 325 hold two groups of three AxisCrackRadio buttons, one group for each
        ' first digit of the suffix. Slots 326 to 332 hold AxisJointRadio groups of three and then
        ' four, so AxisJointRadio24 ends at 332.
        StructuralCalc.SharedState.SyvovanSyosiki(320) = AxisCrackRadio11.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(321) = AxisCrackRadio12.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(322) = AxisCrackRadio13.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(323) = AxisCrackRadio21.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(324) = AxisCrackRadio22.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(325) = AxisCrackRadio23.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(326) = AxisJointRadio11.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(327) = AxisJointRadio12.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(328) = AxisJointRadio13.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(329) = AxisJointRadio21.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(330) = AxisJointRadio22.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(331) = AxisJointRadio23.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(332) = AxisJointRadio24.Checked
        ' FootingRadio1 to FootingRadio3 and ReinforcementRadio1 to ReinforcementRadio3 are at
        ' slots 333 to 338, three buttons each.
        StructuralCalc.SharedState.SyvovanSyosiki(333) = FootingRadio1.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(334) = FootingRadio2.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(335) = FootingRadio3.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(336) = ReinforcementRadio1.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(337) = ReinforcementRadio2.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(338) = ReinforcementRadio3.Checked
        ' The fire-brace buttons take 339 to 343, a group of three and then a group of two. The
        ' buttons at 344 to 354 come in groups of 3, 2, 3 and 3. Slots 355 to 369 are left
        ' untouched.
        StructuralCalc.SharedState.SyvovanSyosiki(339) = RadioFireBrace11.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(340) = RadioFireBrace12.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(341) = RadioFireBrace13.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(342) = RadioFireBrace21.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(343) = RadioFireBrace22.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(344) = RadioPlywood1.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(345) = RadioPlywood2.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(346) = RadioPlywood3.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(347) = RadioAtrium1.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(348) = RadioAtrium2.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(349) = RadioLowerRoofMetal1.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(350) = RadioLowerRoofMetal2.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(351) = RadioLowerRoofMetal3.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(352) = RadioConcreteBlockFence1.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(353) = RadioConcreteBlockFence2.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(354) = RadioConcreteBlockFence3.Checked
        ' Slots 370 to 392 hold six consecutive groups of radio buttons with 3, 3, 4, 5, 4 and 4
        ' buttons. For example, the fifth button of the 白蟻 group is at 380 + 4 = 384.
        StructuralCalc.SharedState.SyvovanSyosiki(370) = RadioInterviewBrace1.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(371) = RadioInterviewBrace2.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(372) = RadioInterviewBrace3.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(373) = Radio聞取土塗１.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(374) = Radio聞取土塗２.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(375) = Radio聞取土塗３.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(376) = Radio聞取基礎１.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(377) = Radio聞取基礎２.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(378) = Radio聞取基礎３.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(379) = Radio聞取基礎４.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(380) = Radio聞取白蟻１.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(381) = Radio聞取白蟻２.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(382) = Radio聞取白蟻３.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(383) = Radio聞取白蟻４.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(384) = Radio聞取白蟻５.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(385) = Radio聞取地盤１.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(386) = Radio聞取地盤２.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(387) = Radio聞取地盤３.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(388) = Radio聞取地盤４.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(389) = Radio聞取地形１.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(390) = Radio聞取地形２.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(391) = Radio聞取地形３.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(392) = Radio聞取地形４.Checked

        ' The 地盤状況 radio buttons numbered 1 to 8 take slots 410 to 417, and the 地形状況 buttons
        ' numbered 1 to 4 take 418 to 421.
        StructuralCalc.SharedState.SyvovanSyosiki(410) = Radio地盤状況１.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(411) = Radio地盤状況２.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(412) = Radio地盤状況３.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(413) = Radio地盤状況４.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(414) = Radio地盤状況５.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(415) = Radio地盤状況６.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(416) = Radio地盤状況７.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(417) = Radio地盤状況８.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(418) = Radio地形状況１.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(419) = Radio地形状況２.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(420) = Radio地形状況３.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(421) = Radio地形状況４.Checked

        ' No control numbered 9 is written. 地盤状況10 goes to slot 422, not 419, and 11 and 12 go to
        ' 423 and 424, so the name number and the slot offset stop matching here.
        StructuralCalc.SharedState.SyvovanSyosiki(422) = Radio地盤状況10.Checked

        StructuralCalc.SharedState.SyvovanSyosiki(423) = Radio地盤状況11.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(424) = Radio地盤状況12.Checked
        ' Text診断技術者１ to Text診断技術者１４ are copied in order to slots 440 to 453, so slot = 439 + n,
        ' and the 14th box lands at 453. Like the other text slots, these are raw strings.
        StructuralCalc.SharedState.SyvovanSyosiki(440) = Text診断技術者１.Text
        StructuralCalc.SharedState.SyvovanSyosiki(441) = Text診断技術者２.Text
        StructuralCalc.SharedState.SyvovanSyosiki(442) = Text診断技術者３.Text
        StructuralCalc.SharedState.SyvovanSyosiki(443) = Text診断技術者４.Text
        StructuralCalc.SharedState.SyvovanSyosiki(444) = Text診断技術者５.Text
        StructuralCalc.SharedState.SyvovanSyosiki(445) = Text診断技術者６.Text
        StructuralCalc.SharedState.SyvovanSyosiki(446) = Text診断技術者７.Text
        StructuralCalc.SharedState.SyvovanSyosiki(447) = Text診断技術者８.Text
        StructuralCalc.SharedState.SyvovanSyosiki(448) = Text診断技術者９.Text
        StructuralCalc.SharedState.SyvovanSyosiki(449) = Text診断技術者１０.Text
        StructuralCalc.SharedState.SyvovanSyosiki(450) = Text診断技術者１１.Text
        StructuralCalc.SharedState.SyvovanSyosiki(451) = Text診断技術者１２.Text
        StructuralCalc.SharedState.SyvovanSyosiki(452) = Text診断技術者１３.Text
        StructuralCalc.SharedState.SyvovanSyosiki(453) = Text診断技術者１４.Text
        ' The 市町村受付 boxes are not stored in name order: 1 goes to 454, 3 to 6 go to 455 to 458,
        ' and 2 goes last to 459. Anything matching slots to these boxes has to use this exact
        ' mapping.
        StructuralCalc.SharedState.SyvovanSyosiki(454) = Text市町村受付１.Text
        StructuralCalc.SharedState.SyvovanSyosiki(455) = Text市町村受付３.Text
        StructuralCalc.SharedState.SyvovanSyosiki(456) = Text市町村受付４.Text
        StructuralCalc.SharedState.SyvovanSyosiki(457) = Text市町村受付５.Text
        StructuralCalc.SharedState.SyvovanSyosiki(458) = Text市町村受付６.Text
        StructuralCalc.SharedState.SyvovanSyosiki(459) = Text市町村受付２.Text
        ' Three radio buttons at slots 470 to 472, following the Boolean rule of the radio block.
        ' Slots 473 to 479 are not written.
        StructuralCalc.SharedState.SyvovanSyosiki(470) = Radio建築士１.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(471) = Radio建築士２.Checked
        StructuralCalc.SharedState.SyvovanSyosiki(472) = Radio建築士３.Checked
        ' Slots 480 and 481 hold the text boxes for the roof and wall groups, whose check boxes
        ' are at 84 to 93, 107 and 108. Slot 482 is the Text調査竣工月 box, which pairs with the box at
        ' slot 11.
        StructuralCalc.SharedState.SyvovanSyosiki(480) = Text調査屋根材.Text
        StructuralCalc.SharedState.SyvovanSyosiki(481) = Text調査外壁材.Text
        StructuralCalc.SharedState.SyvovanSyosiki(482) = Text調査竣工月.Text
        ' Slots 485 and 486 hold the third-floor counterparts of the values at 16 to 18 and 37 to
        ' 38. Index 486 is the highest written, so the array needs at least 487 elements. With a
        ' smaller array, IndexOutOfRangeException is raised after all the earlier slots have
        ' already been updated.
        StructuralCalc.SharedState.SyvovanSyosiki(485) = Text調査３階床.Text
        StructuralCalc.SharedState.SyvovanSyosiki(486) = Text調査３階小屋.Text
    End Sub
    '****************************************************************************************
End Class
End Namespace
