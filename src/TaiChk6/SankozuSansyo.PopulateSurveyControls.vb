Imports StructuralCalc

Namespace TaiChk6
Partial Public Class SankozuSansyo
    Inherits Form

    ''' <summary>
    ''' Copies the positional string array SharedState.EhimeSyosiki into the survey controls. Slots
    ''' up to 486 are read, so the array must have at least 487 entries or IndexOutOfRangeException
    ''' stops the load. The mapping between slots and controls lives only in this code. Besides
    ''' filling controls, it writes defaults into slots 72 to 78 and clears and disables detail
    ''' boxes whose parent box is off.
    ''' </summary>
    Private Sub PopulateSurveyControls()
        ' Year, month and day are separate slots 0 to 2, copied without any date check. The report
        ' dates at slots 34 to 36 and 65 to 67 follow the same pattern.
        Text調査年.Text = SharedState.EhimeSyosiki(0)
        ' Month slot 1 is copied as text with no padding or range check. "4" and "04" both reach
        ' the box exactly as stored, and a value such as "13" is shown without complaint.
        Text調査月.Text = SharedState.EhimeSyosiki(1)
        Text調査日.Text = SharedState.EhimeSyosiki(2)
        ' Slots 3 to 8 hold the applicant and building text in a fixed order. Every slot is just a
        ' string, so shifting an index here moves a value into the wrong box with no error raised.
        Text調査申込氏名.Text = SharedState.EhimeSyosiki(3)
        Text調査申込住所.Text = SharedState.EhimeSyosiki(4)
        Text調査申込郵番.Text = SharedState.EhimeSyosiki(5)
        Text調査申込電話.Text = SharedState.EhimeSyosiki(6)
        Text調査申込名称.Text = SharedState.EhimeSyosiki(7)
        Text調査申込所在地.Text = SharedState.EhimeSyosiki(8)
        ' Span and column size in slots 9 and 10 are copied as text. Unlike the floor areas at
        ' slots 16 to 18, no Val parsing or Messages.ieo formatting is applied, so "3.64" and
        ' "3.640" show differently.
        Text調査柱スパン.Text = SharedState.EhimeSyosiki(9)
        Text調査柱径.Text = SharedState.EhimeSyosiki(10)
        ' Completion year slot 11 is loaded separately from the completion month in slot 482 and
        ' the era radio group from slots 285 to 288 and 310. This method never checks them against
        ' each other.
        Text調査竣工年.Text = SharedState.EhimeSyosiki(11)
        ' Building age in slot 12 is loaded as stored, not computed from the completion year in
        ' slot 11.
        Text調査竣工築年.Text = SharedState.EhimeSyosiki(12)
        ' Storey counts in slots 13 and 14 are plain text. A blank basement count stays blank here
        ' instead of becoming "0", and a non-numeric entry is shown unchanged.
        Text調査階数地上.Text = SharedState.EhimeSyosiki(13)
        Text調査階数地下.Text = SharedState.EhimeSyosiki(14)
        ' Slot 15 is free structural text copied as stored. It is independent of the Check調査構造
        ' boxes read from slots 80 to 83, and neither affects the other during load.
        Text調査構造特記.Text = SharedState.EhimeSyosiki(15)
        ' Val reads the leading number and stops at the first character it can't use. "12.5 m2"
        ' gives 12.5 and "1,234" gives 1. Zero, negative, empty or non-numeric text all give a
        ' value of 0 or less and show a blank box, not "0". Positive values are reformatted with
        ' Messages.ieo, so the screen may differ from the stored text.
        If Val(SharedState.EhimeSyosiki(16)) > 0 Then
            ' Val runs twice on the same slot, once for the test and once for the shown value.
            ' Both calls see the same string, so the formatted number is exactly the one that
            ' passed the test. For "85.3" the test passes and Format renders 85.3 with the pattern
            ' from Messages.ieo.
            Text調査２階床.Text = Format(Val(SharedState.EhimeSyosiki(16)), Messages.ieo)
        Else
            Text調査２階床.Text = ""
        End If
        If Val(SharedState.EhimeSyosiki(17)) > 0 Then
            ' Slot 17 follows the same Val > 0 rule as slot 16. A stored "abc" gives Val 0 and a
            ' blank box, so the slot's actual text cannot be seen on this form.
            Text調査１階床.Text = Format(Val(SharedState.EhimeSyosiki(17)), Messages.ieo)
        Else
            Text調査１階床.Text = ""
        End If
        If Val(SharedState.EhimeSyosiki(18)) > 0 Then
            ' Slot 18 uses the same rule. A negative value such as "-20" gives Val −20, fails the
            ' test and appears blank instead of showing its sign.
            Text調査地階床.Text = Format(Val(SharedState.EhimeSyosiki(18)), Messages.ieo)
        Else
            Text調査地階床.Text = ""
        End If
        ' Total floor area is copied as stored text. Unlike the per-floor areas, zero or
        ' non-numeric text appears as it is instead of as a blank.
        Text調査延べ床.Text = SharedState.EhimeSyosiki(19)
        ' Slot 20 is the short-side span as text. The ShortSpanRadio buttons set later from slots
        ' 291 to 293 form a separate group and are not derived from this value.
        Text調査短辺スパン.Text = SharedState.EhimeSyosiki(20)
        ' The four work rows each take three consecutive slots, in the order type, execution,
        ' detail, starting at 21 + 3 × (row − 1). Row 2 therefore reads slots 24, 25 and 26, and
        ' row 4 reads 30, 31 and 32.
        SurveyWorkType1Text.Text = SharedState.EhimeSyosiki(21)
        SurveyWorkExecution1Text.Text = SharedState.EhimeSyosiki(22)
        SurveyWorkDetail1Text.Text = SharedState.EhimeSyosiki(23)
        SurveyWorkType2Text.Text = SharedState.EhimeSyosiki(24)
        SurveyWorkExecution2Text.Text = SharedState.EhimeSyosiki(25)
        SurveyWorkDetail2Text.Text = SharedState.EhimeSyosiki(26)
        SurveyWorkType3Text.Text = SharedState.EhimeSyosiki(27)
        SurveyWorkExecution3Text.Text = SharedState.EhimeSyosiki(28)
        ' Row 3 detail lands at 21 + 3 × 2 + 2 = 29, which places it directly before the row 4
        ' type at slot 30 even though the control names switch naming style here.
        Text調査工事内容３.Text = SharedState.EhimeSyosiki(29)
        Text調査工事種別４.Text = SharedState.EhimeSyosiki(30)
        Text調査工事施工４.Text = SharedState.EhimeSyosiki(31)
        Text調査工事内容４.Text = SharedState.EhimeSyosiki(32)
        ' Slot 33 comes after the last work row. No radio button gates it, so it is shown even
        ' when the work pairs from slots 294 to 301 fall back to their defaults.
        Text調査工事特記.Text = SharedState.EhimeSyosiki(33)
        ' The first report date takes slots 34 to 36 and is copied like the survey date.
        ' Combo報告年1, which sits with it on the form, is filled from slot 73 after the defaulting
        ' step further down.
        Text報告年.Text = SharedState.EhimeSyosiki(34)
        Text報告月.Text = SharedState.EhimeSyosiki(35)
        Text報告日.Text = SharedState.EhimeSyosiki(36)
        If Val(SharedState.EhimeSyosiki(37)) > 0 Then
            ' Slots 37 and 38 use the same Val > 0 rule as the floor areas. Their third-floor
            ' counterpart reads slot 486 at the end of the method instead of sitting next to
            ' these.
            Text調査２階小屋.Text = Format(Val(SharedState.EhimeSyosiki(37)), Messages.ieo)
        Else
            Text調査２階小屋.Text = ""
        End If
        If Val(SharedState.EhimeSyosiki(38)) > 0 Then
            Text調査１階小屋.Text = Format(Val(SharedState.EhimeSyosiki(38)), Messages.ieo)
        Else
            Text調査１階小屋.Text = ""
        End If
        ' Slot 39 is not read by this method. The two values here come from slots 40 and 41.
        Text調査吹抜縦.Text = SharedState.EhimeSyosiki(40)
        ' Slots 40 and 41 are copied as text. The RadioAtrium pair read from slots 347 and 348 is
        ' set independently, so these boxes are filled even when that pair is at its default.
        Text調査吹抜横.Text = SharedState.EhimeSyosiki(41)
        ' Slot 42 holds remarks. Slots 43 and 44 are skipped, so the next value read is slot 45.
        Text調査備考.Text = SharedState.EhimeSyosiki(42)
        ' An empty or Nothing slot 45 shows Messages.hnq() in the combo. Unlike slots 72 to 78
        ' below, SharedState is left unchanged, so the stored slot stays empty.
        If SharedState.EhimeSyosiki(45) = "" Then
            ' The fallback text comes from a fresh call to Messages.hnq() on each load. A record
            ' whose slot 45 is empty therefore shows whatever that call returns at the moment the
            ' form is filled.
            ComboBox1.Text = Messages.hnq()  '事務所名
        Else
            ComboBox1.Text = SharedState.EhimeSyosiki(45)  '事務所名
        End If
        ' Slots 50 to 54 hold interview text. Slot 54 is written into Text聞取他 here but can be
        ' blanked again near the end of the method, depending on how CheckInterviewOther7 is set
        ' from slot 266.
        Text聞取筋１.Text = SharedState.EhimeSyosiki(50)
        Text聞取筋２.Text = SharedState.EhimeSyosiki(51)
        Text聞取土塗厚.Text = SharedState.EhimeSyosiki(52)
        Text伝統柱寸法.Text = SharedState.EhimeSyosiki(53)
        Text聞取他.Text = SharedState.EhimeSyosiki(54)
        ' Slots 60 to 62 are loaded unconditionally. The related ageing check groups further down
        ' are cleared when their parent box is off, but this method never clears these three text
        ' boxes.
        Text老朽外存事象.Text = SharedState.EhimeSyosiki(60)
        Text老朽Ｂ存事象.Text = SharedState.EhimeSyosiki(61)
        Text老朽内存事象.Text = SharedState.EhimeSyosiki(62)
        ' The second report date at slots 65 to 67 is shown beside Combo報告年2, which is filled from
        ' slot 74 only after the defaulting step.
        Text報告年2.Text = SharedState.EhimeSyosiki(65)
        Text報告月2.Text = SharedState.EhimeSyosiki(66)
        Text報告日2.Text = SharedState.EhimeSyosiki(67)
        ' The western-year labels show slots 70 and 71 as stored. Nothing in this method derives
        ' them from the era buttons or the year boxes.
        Label調査西暦年.Text = SharedState.EhimeSyosiki(70)
        ' Slot 71 is independent of slot 70. A record can show a completion western year with no
        ' survey western year, or the reverse.
        Label調査竣工西暦年.Text = SharedState.EhimeSyosiki(71)

        ' Empty slots 72 to 78 get Messages.lzu() written back into SharedState itself, not only
        ' onto the screen. The default therefore stays in the record once this form has loaded.
        ' Nothing counts as empty here too, because VB string equality treats Nothing as "".
        If SharedState.EhimeSyosiki(72) = "" Then
            ' Each slot is tested on its own. A slot that already holds any text, even a single
            ' space, keeps it, because " " is not equal to "" under VB string comparison.
            SharedState.EhimeSyosiki(72) = Messages.lzu()
        End If
        If SharedState.EhimeSyosiki(73) = "" Then
            ' Because the default is written into SharedState and not only into the combo,
            ' anything that later reads slot 73 sees the default even if the user never opens this
            ' combo.
            SharedState.EhimeSyosiki(73) = Messages.lzu()
        End If
        If SharedState.EhimeSyosiki(74) = "" Then
            SharedState.EhimeSyosiki(74) = Messages.lzu()
        End If
        If SharedState.EhimeSyosiki(75) = "" Then
            SharedState.EhimeSyosiki(75) = Messages.lzu()
        End If
        If SharedState.EhimeSyosiki(76) = "" Then
            SharedState.EhimeSyosiki(76) = Messages.lzu()
        End If
        If SharedState.EhimeSyosiki(77) = "" Then
            SharedState.EhimeSyosiki(77) = Messages.lzu()
        End If
        If SharedState.EhimeSyosiki(78) = "" Then
            SharedState.EhimeSyosiki(78) = Messages.lzu()
        End If
        ' These assignments must follow the defaulting above. Moved earlier, they would show blank
        ' combos for records that never stored these values.
        Combo調査年.Text = SharedState.EhimeSyosiki(72)
        ' Slots 73 and 74 feed the two report-year combos. A record that holds report dates at 34
        ' to 36 and 65 to 67 but nothing in these slots shows the Messages.lzu() default in both
        ' combos.
        Combo報告年1.Text = SharedState.EhimeSyosiki(73)
        Combo報告年2.Text = SharedState.EhimeSyosiki(74)
        ' Slots 75 to 77 feed the three registration combos and slot 78 the receipt combo. Each is
        ' filled independently and none is checked against the text boxes loaded earlier.
        Combo事務所登録.Text = SharedState.EhimeSyosiki(75)
        Combo診断事務所登録.Text = SharedState.EhimeSyosiki(76)
        Combo診断技術者登録.Text = SharedState.EhimeSyosiki(77)
        Combo受付年月日.Text = SharedState.EhimeSyosiki(78)

        ' Only a value that Val reads as exactly 1 checks the box. "1", " 1" and "1.0" all check
        ' it. "", "0", "-1" and "True" leave it unchecked, because Val("True") is 0. Flags must
        ' therefore be stored as digits, not as Boolean text.
        If Val(SharedState.EhimeSyosiki(80)) = 1 Then
            ' The flags in slots 80 to 83 are independent check boxes, not a radio group, so any
            ' number of them can be checked at once. A stored "2" gives Val 2, which is not 1, so
            ' the box stays unchecked.
            Check調査構造１.Checked = True
        Else
            Check調査構造１.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(81)) = 1 Then
            Check調査構造２.Checked = True
        Else
            Check調査構造２.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(82)) = 1 Then
            Check調査構造３.Checked = True
        Else
            Check調査構造３.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(83)) = 1 Then
            Check調査構造４.Checked = True
        Else
            Check調査構造４.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(84)) = 1 Then
            ' Roof boxes 1 to 4 read slots 84 to 87. The fifth roof box reads slot 107, well after
            ' this run, because slots 88 to 106 are taken by the boxes loaded in between.
            Check調査屋根材１.Checked = True
        Else
            Check調査屋根材１.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(85)) = 1 Then
            Check調査屋根材２.Checked = True
        Else
            Check調査屋根材２.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(86)) = 1 Then
            Check調査屋根材３.Checked = True
        Else
            Check調査屋根材３.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(87)) = 1 Then
            Check調査屋根材４.Checked = True
        Else
            Check調査屋根材４.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(88)) = 1 Then
            ' Wall boxes 1 to 6 take slots 88 to 93 and box 7 takes slot 108. Only box 7 controls
            ' a text field, Text調査外壁材, which is handled near the end of the method.
            Check調査外壁材１.Checked = True
        Else
            Check調査外壁材１.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(89)) = 1 Then
            Check調査外壁材２.Checked = True
        Else
            Check調査外壁材２.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(90)) = 1 Then
            Check調査外壁材３.Checked = True
        Else
            Check調査外壁材３.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(91)) = 1 Then
            Check調査外壁材４.Checked = True
        Else
            Check調査外壁材４.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(92)) = 1 Then
            Check調査外壁材５.Checked = True
        Else
            Check調査外壁材５.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(93)) = 1 Then
            Check調査外壁材６.Checked = True
        Else
            Check調査外壁材６.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(94)) = 1 Then
            ' Gutter boxes 1 and 2 read slots 94 and 95. Box 3 reads slot 109 and is the only one
            ' of the three that gates a text box.
            Check調査樋材１.Checked = True
        Else
            Check調査樋材１.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(95)) = 1 Then
            Check調査樋材２.Checked = True
        Else
            Check調査樋材２.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(96)) = 1 Then
            ' The Check調査露出躯 boxes read slots 96 to 98. None of them enables or disables another
            ' control in this method.
            Check調査露出躯１.Checked = True
        Else
            Check調査露出躯１.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(97)) = 1 Then
            Check調査露出躯２.Checked = True
        Else
            Check調査露出躯２.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(98)) = 1 Then
            Check調査露出躯３.Checked = True
        Else
            Check調査露出躯３.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(99)) = 1 Then
            ' DisasterCheck1 and DisasterCheck2 read slots 99 and 100 with the same exact-1 rule.
            ' Both can be checked together, since nothing here makes them exclusive.
            DisasterCheck1.Checked = True
        Else
            DisasterCheck1.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(100)) = 1 Then
            DisasterCheck2.Checked = True
        Else
            DisasterCheck2.Checked = False
        End If

        If Val(SharedState.EhimeSyosiki(101)) = 1 Then
            ' DrawingCheck1 to 6 read slots 101 to 106. They are separate from the
            ' DrawingPresenceRadio group set from slots 304 to 308, and this method does nothing
            ' to make the two agree.
            DrawingCheck1.Checked = True
        Else
            DrawingCheck1.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(102)) = 1 Then
            DrawingCheck2.Checked = True
        Else
            DrawingCheck2.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(103)) = 1 Then
            DrawingCheck3.Checked = True
        Else
            DrawingCheck3.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(104)) = 1 Then
            DrawingCheck4.Checked = True
        Else
            DrawingCheck4.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(105)) = 1 Then
            DrawingCheck5.Checked = True
        Else
            DrawingCheck5.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(106)) = 1 Then
            DrawingCheck6.Checked = True
        Else
            DrawingCheck6.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(107)) = 1 Then
            ' Slot 107 sets the box that later decides whether the free text in slot 480 is shown.
            ' If this assignment moved below that test, the text box would follow whatever state
            ' the box had before this method ran.
            Check調査屋根材５.Checked = True
        Else
            Check調査屋根材５.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(108)) = 1 Then
            ' Slot 108 must be loaded before the Check調査外壁材７ test near the end of the method,
            ' because that test decides whether slot 481 reaches the screen.
            Check調査外壁材７.Checked = True
        Else
            Check調査外壁材７.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(109)) = 1 Then
            ' After slot 109 the next flag read is slot 120. Slot 110 is read only through the
            ' gate below, and slots 111 to 119 are not read.
            Check調査樋材３.Checked = True
        Else
            Check調査樋材３.Checked = False
        End If

        ' This must come after Check調査樋材３ is set from slot 109. Slot 110 is read only while that
        ' box is checked, so text stored under an unchecked box is dropped from the screen and the
        ' field is disabled.
        If Check調査樋材３.Checked Then
            Text調査樋材.Text = SharedState.EhimeSyosiki(110)
            ' Unlike the ageing child boxes, this text box is explicitly re-enabled when its box
            ' is checked. Its Enabled state therefore matches the check box after every load,
            ' whatever it was before.
            Text調査樋材.Enabled = True
        Else
            ' Only the screen is blanked. Slot 110 in SharedState keeps its stored text, so the
            ' record and the form can differ after load.
            Text調査樋材.Text = ""
            Text調査樋材.Enabled = False
        End If

        If Val(SharedState.EhimeSyosiki(120)) = 1 Then
            ' Retaining-wall flags read slots 120 to 123 and cliff flags read slots 124 to 127.
            ' Neither set has a parent box, so none of them is cleared or disabled after loading.
            CheckRetainingWall1.Checked = True
        Else
            CheckRetainingWall1.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(121)) = 1 Then
            CheckRetainingWall2.Checked = True
        Else
            CheckRetainingWall2.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(122)) = 1 Then
            CheckRetainingWall3.Checked = True
        Else
            CheckRetainingWall3.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(123)) = 1 Then
            CheckRetainingWall4.Checked = True
        Else
            CheckRetainingWall4.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(124)) = 1 Then
            CheckCliff1.Checked = True
        Else
            CheckCliff1.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(125)) = 1 Then
            CheckCliff2.Checked = True
        Else
            CheckCliff2.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(126)) = 1 Then
            CheckCliff3.Checked = True
        Else
            CheckCliff3.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(127)) = 1 Then
            CheckCliff4.Checked = True
        Else
            CheckCliff4.Checked = False
        End If

        If Val(SharedState.EhimeSyosiki(130)) = 1 Then
            ' The two Check伝統構法 boxes read slots 130 and 131. Slots 128, 129 and 132 to 139 are
            ' not read by this method.
            Check伝統構法１.Checked = True
        Else
            Check伝統構法１.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(131)) = 1 Then
            Check伝統構法２.Checked = True
        Else
            Check伝統構法２.Checked = False
        End If

        ' Parents 10 to 90 take slots 140 to 148. Children follow from 149 in group order:
        ' 5+4+5+5+6+5+7+3+5 = 45 slots, ending at 193. For example, AgedStorageCheck51 is the 20th
        ' child and reads slot 168.
        If Val(SharedState.EhimeSyosiki(140)) = 1 Then
            AgedStorageCheck10.Checked = True
        Else
            AgedStorageCheck10.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(141)) = 1 Then
            AgedStorageCheck20.Checked = True
        Else
            AgedStorageCheck20.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(142)) = 1 Then
            AgedStorageCheck30.Checked = True
        Else
            AgedStorageCheck30.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(143)) = 1 Then
            AgedStorageCheck40.Checked = True
        Else
            AgedStorageCheck40.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(144)) = 1 Then
            AgedStorageCheck50.Checked = True
        Else
            AgedStorageCheck50.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(145)) = 1 Then
            AgedStorageCheck60.Checked = True
        Else
            AgedStorageCheck60.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(146)) = 1 Then
            AgedStorageCheck70.Checked = True
        Else
            AgedStorageCheck70.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(147)) = 1 Then
            AgedStorageCheck80.Checked = True
        Else
            AgedStorageCheck80.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(148)) = 1 Then
            AgedStorageCheck90.Checked = True
        Else
            AgedStorageCheck90.Checked = False
        End If

        ' Group 10's children, 11 to 15, open the child block at slot 149, directly after the last
        ' parent at slot 148.
        If Val(SharedState.EhimeSyosiki(149)) = 1 Then
            AgedStorageCheck11.Checked = True
        Else
            AgedStorageCheck11.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(150)) = 1 Then
            AgedStorageCheck12.Checked = True
        Else
            AgedStorageCheck12.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(151)) = 1 Then
            AgedStorageCheck13.Checked = True
        Else
            AgedStorageCheck13.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(152)) = 1 Then
            AgedStorageCheck14.Checked = True
        Else
            AgedStorageCheck14.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(153)) = 1 Then
            AgedStorageCheck15.Checked = True
        Else
            AgedStorageCheck15.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(154)) = 1 Then
            ' Group 20 has only four children, 21 to 24, in slots 154 to 157. Group 30 therefore
            ' starts at slot 158 and not at 159, as a five-child pattern would suggest.
            AgedStorageCheck21.Checked = True
        Else
            AgedStorageCheck21.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(155)) = 1 Then
            AgedStorageCheck22.Checked = True
        Else
            AgedStorageCheck22.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(156)) = 1 Then
            AgedStorageCheck23.Checked = True
        Else
            AgedStorageCheck23.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(157)) = 1 Then
            AgedStorageCheck24.Checked = True
        Else
            AgedStorageCheck24.Checked = False
        End If

        If Val(SharedState.EhimeSyosiki(158)) = 1 Then
            ' Group 30's children, 31 to 35, take slots 158 to 162.
            AgedStorageCheck31.Checked = True
        Else
            AgedStorageCheck31.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(159)) = 1 Then
            AgedStorageCheck32.Checked = True
        Else
            AgedStorageCheck32.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(160)) = 1 Then
            AgedStorageCheck33.Checked = True
        Else
            AgedStorageCheck33.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(161)) = 1 Then
            AgedStorageCheck34.Checked = True
        Else
            AgedStorageCheck34.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(162)) = 1 Then
            AgedStorageCheck35.Checked = True
        Else
            AgedStorageCheck35.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(163)) = 1 Then
            ' Group 40's children, 41 to 45, take slots 163 to 167, which puts group 50's first
            ' child at slot 168.
            AgedStorageCheck41.Checked = True
        Else
            AgedStorageCheck41.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(164)) = 1 Then
            AgedStorageCheck42.Checked = True
        Else
            AgedStorageCheck42.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(165)) = 1 Then
            AgedStorageCheck43.Checked = True
        Else
            AgedStorageCheck43.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(166)) = 1 Then
            AgedStorageCheck44.Checked = True
        Else
            AgedStorageCheck44.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(167)) = 1 Then
            AgedStorageCheck45.Checked = True
        Else
            AgedStorageCheck45.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(168)) = 1 Then
            AgedStorageCheck51.Checked = True
        Else
            AgedStorageCheck51.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(169)) = 1 Then
            AgedStorageCheck52.Checked = True
        Else
            AgedStorageCheck52.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(170)) = 1 Then
            AgedStorageCheck53.Checked = True
        Else
            AgedStorageCheck53.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(171)) = 1 Then
            AgedStorageCheck54.Checked = True
        Else
            AgedStorageCheck54.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(172)) = 1 Then
            AgedStorageCheck55.Checked = True
        Else
            AgedStorageCheck55.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(173)) = 1 Then
            AgedStorageCheck56.Checked = True
        Else
            AgedStorageCheck56.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(174)) = 1 Then
            ' Group 60's children, 61 to 65, take slots 174 to 178, following group 50's six slots
            ' 168 to 173.
            AgedStorageCheck61.Checked = True
        Else
            AgedStorageCheck61.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(175)) = 1 Then
            AgedStorageCheck62.Checked = True
        Else
            AgedStorageCheck62.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(176)) = 1 Then
            AgedStorageCheck63.Checked = True
        Else
            AgedStorageCheck63.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(177)) = 1 Then
            AgedStorageCheck64.Checked = True
        Else
            AgedStorageCheck64.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(178)) = 1 Then
            AgedStorageCheck65.Checked = True
        Else
            AgedStorageCheck65.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(179)) = 1 Then
            ' Group 70 is the largest group, with children 71 to 77 in slots 179 to 185.
            AgedStorageCheck71.Checked = True
        Else
            AgedStorageCheck71.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(180)) = 1 Then
            AgedStorageCheck72.Checked = True
        Else
            AgedStorageCheck72.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(181)) = 1 Then
            AgedStorageCheck73.Checked = True
        Else
            AgedStorageCheck73.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(182)) = 1 Then
            AgedStorageCheck74.Checked = True
        Else
            AgedStorageCheck74.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(183)) = 1 Then
            AgedStorageCheck75.Checked = True
        Else
            AgedStorageCheck75.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(184)) = 1 Then
            AgedStorageCheck76.Checked = True
        Else
            AgedStorageCheck76.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(185)) = 1 Then
            AgedStorageCheck77.Checked = True
        Else
            AgedStorageCheck77.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(186)) = 1 Then
            ' Group 80 has only three children, 81 to 83, in slots 186 to 188, so group 90 begins
            ' at slot 189.
            AgedStorageCheck81.Checked = True
        Else
            AgedStorageCheck81.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(187)) = 1 Then
            AgedStorageCheck82.Checked = True
        Else
            AgedStorageCheck82.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(188)) = 1 Then
            AgedStorageCheck83.Checked = True
        Else
            AgedStorageCheck83.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(189)) = 1 Then
            ' Group 90's children, 91 to 95, fill slots 189 to 193, the end of this block. The
            ' next block begins at slot 194.
            AgedStorageCheck91.Checked = True
        Else
            AgedStorageCheck91.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(190)) = 1 Then
            AgedStorageCheck92.Checked = True
        Else
            AgedStorageCheck92.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(191)) = 1 Then
            AgedStorageCheck93.Checked = True
        Else
            AgedStorageCheck93.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(192)) = 1 Then
            AgedStorageCheck94.Checked = True
        Else
            AgedStorageCheck94.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(193)) = 1 Then
            AgedStorageCheck95.Checked = True
        Else
            AgedStorageCheck95.Checked = False
        End If


        ' This runs after every child flag has been loaded. A child stored as 1 under an unchecked
        ' parent is therefore unchecked and disabled again, and moving this block above the loads
        ' would let those stored flags through. Only Enabled = False is ever set. When the parent
        ' is checked, its children keep whatever Enabled state they already had. The groups differ
        ' in size: 10 has five children, 20 has four, 50 has six, 70 has seven and 80 has three.
        If Not AgedStorageCheck10.Checked Then
            AgedStorageCheck11.Checked = False
            AgedStorageCheck12.Checked = False
            AgedStorageCheck13.Checked = False
            AgedStorageCheck14.Checked = False
            AgedStorageCheck15.Checked = False
            ' The stored 1 values in slots 149 to 153 stay in SharedState. Only the controls are
            ' cleared, so a record can keep child flags that this form never shows.
            AgedStorageCheck11.Enabled = False
            AgedStorageCheck12.Enabled = False
            AgedStorageCheck13.Enabled = False
            AgedStorageCheck14.Enabled = False
            AgedStorageCheck15.Enabled = False
        End If
        If Not AgedStorageCheck20.Checked Then
            AgedStorageCheck21.Checked = False
            AgedStorageCheck22.Checked = False
            AgedStorageCheck23.Checked = False
            AgedStorageCheck24.Checked = False
            AgedStorageCheck21.Enabled = False
            AgedStorageCheck22.Enabled = False
            AgedStorageCheck23.Enabled = False
            AgedStorageCheck24.Enabled = False
        End If
        If Not AgedStorageCheck30.Checked Then
            AgedStorageCheck31.Checked = False
            AgedStorageCheck32.Checked = False
            AgedStorageCheck33.Checked = False
            AgedStorageCheck34.Checked = False
            AgedStorageCheck35.Checked = False
            AgedStorageCheck31.Enabled = False
            AgedStorageCheck32.Enabled = False
            AgedStorageCheck33.Enabled = False
            AgedStorageCheck34.Enabled = False
            AgedStorageCheck35.Enabled = False
        End If
        If Not AgedStorageCheck40.Checked Then
            AgedStorageCheck41.Checked = False
            AgedStorageCheck42.Checked = False
            AgedStorageCheck43.Checked = False
            AgedStorageCheck44.Checked = False
            AgedStorageCheck45.Checked = False
            AgedStorageCheck41.Enabled = False
            AgedStorageCheck42.Enabled = False
            AgedStorageCheck43.Enabled = False
            AgedStorageCheck44.Enabled = False
            AgedStorageCheck45.Enabled = False
        End If
        If Not AgedStorageCheck50.Checked Then
            AgedStorageCheck51.Checked = False
            AgedStorageCheck52.Checked = False
            AgedStorageCheck53.Checked = False
            AgedStorageCheck54.Checked = False
            AgedStorageCheck55.Checked = False
            AgedStorageCheck56.Checked = False
            ' Group 50 has six children, so its clearing list runs one longer than groups 10, 30,
            ' 40 and 90. Any child added to a group must be added both to the load run and to this
            ' list.
            AgedStorageCheck51.Enabled = False
            AgedStorageCheck52.Enabled = False
            AgedStorageCheck53.Enabled = False
            AgedStorageCheck54.Enabled = False
            AgedStorageCheck55.Enabled = False
            AgedStorageCheck56.Enabled = False
        End If
        If Not AgedStorageCheck60.Checked Then
            AgedStorageCheck61.Checked = False
            AgedStorageCheck62.Checked = False
            AgedStorageCheck63.Checked = False
            AgedStorageCheck64.Checked = False
            AgedStorageCheck65.Checked = False
            AgedStorageCheck61.Enabled = False
            AgedStorageCheck62.Enabled = False
            AgedStorageCheck63.Enabled = False
            AgedStorageCheck64.Enabled = False
            AgedStorageCheck65.Enabled = False
        End If
        If Not AgedStorageCheck70.Checked Then
            AgedStorageCheck71.Checked = False
            AgedStorageCheck72.Checked = False
            AgedStorageCheck73.Checked = False
            AgedStorageCheck74.Checked = False
            AgedStorageCheck75.Checked = False
            AgedStorageCheck76.Checked = False
            AgedStorageCheck77.Checked = False
            AgedStorageCheck71.Enabled = False
            AgedStorageCheck72.Enabled = False
            AgedStorageCheck73.Enabled = False
            AgedStorageCheck74.Enabled = False
            AgedStorageCheck75.Enabled = False
            AgedStorageCheck76.Enabled = False
            AgedStorageCheck77.Enabled = False
        End If
        If Not AgedStorageCheck80.Checked Then
            AgedStorageCheck81.Checked = False
            AgedStorageCheck82.Checked = False
            AgedStorageCheck83.Checked = False
            ' Group 80 clears only three children, matching the three slots 186 to 188 loaded for
            ' it.
            AgedStorageCheck81.Enabled = False
            AgedStorageCheck82.Enabled = False
            AgedStorageCheck83.Enabled = False
        End If
        If Not AgedStorageCheck90.Checked Then
            AgedStorageCheck91.Checked = False
            AgedStorageCheck92.Checked = False
            AgedStorageCheck93.Checked = False
            AgedStorageCheck94.Checked = False
            AgedStorageCheck95.Checked = False
            AgedStorageCheck91.Enabled = False
            AgedStorageCheck92.Enabled = False
            AgedStorageCheck93.Enabled = False
            AgedStorageCheck94.Enabled = False
            AgedStorageCheck95.Enabled = False
        End If


        ' Parents 10, 20 and 30 take slots 194 to 196, and parents 40 and 50 take 197 and 198.
        ' Children run 11–16, 21–25, 31–37, 41–44 and 51–52, which is 6+5+7+4+2 = 24 slots from
        ' 199 to 222. For example, AgedStorageBCheck31 reads slot 210.
        If Val(SharedState.EhimeSyosiki(194)) = 1 Then
            ' The first parent of this second set reads slot 194, immediately after the last child
            ' of the first set at slot 193.
            Check老朽Ｂ存１０.Checked = True
        Else
            Check老朽Ｂ存１０.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(195)) = 1 Then
            Check老朽Ｂ存２０.Checked = True
        Else
            Check老朽Ｂ存２０.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(196)) = 1 Then
            Check老朽Ｂ存３０.Checked = True
        Else
            Check老朽Ｂ存３０.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(197)) = 1 Then
            AgedStorageBCheck40.Checked = True
        Else
            AgedStorageBCheck40.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(198)) = 1 Then
            AgedStorageBCheck50.Checked = True
        Else
            AgedStorageBCheck50.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(199)) = 1 Then
            ' Children 11 to 16 read slots 199 to 204. That is six slots, so group 20 begins at
            ' slot 205.
            AgedStorageBCheck11.Checked = True
        Else
            AgedStorageBCheck11.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(200)) = 1 Then
            AgedStorageBCheck12.Checked = True
        Else
            AgedStorageBCheck12.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(201)) = 1 Then
            AgedStorageBCheck13.Checked = True
        Else
            AgedStorageBCheck13.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(202)) = 1 Then
            AgedStorageBCheck14.Checked = True
        Else
            AgedStorageBCheck14.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(203)) = 1 Then
            AgedStorageBCheck15.Checked = True
        Else
            AgedStorageBCheck15.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(204)) = 1 Then
            AgedStorageBCheck16.Checked = True
        Else
            AgedStorageBCheck16.Checked = False
        End If

        If Val(SharedState.EhimeSyosiki(205)) = 1 Then
            ' Group 20's children, 21 to 25, read slots 205 to 209.
            AgedStorageBCheck21.Checked = True
        Else
            AgedStorageBCheck21.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(206)) = 1 Then
            AgedStorageBCheck22.Checked = True
        Else
            AgedStorageBCheck22.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(207)) = 1 Then
            AgedStorageBCheck23.Checked = True
        Else
            AgedStorageBCheck23.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(208)) = 1 Then
            AgedStorageBCheck24.Checked = True
        Else
            AgedStorageBCheck24.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(209)) = 1 Then
            AgedStorageBCheck25.Checked = True
        Else
            AgedStorageBCheck25.Checked = False
        End If

        If Val(SharedState.EhimeSyosiki(210)) = 1 Then
            AgedStorageBCheck31.Checked = True
        Else
            AgedStorageBCheck31.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(211)) = 1 Then
            AgedStorageBCheck32.Checked = True
        Else
            AgedStorageBCheck32.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(212)) = 1 Then
            AgedStorageBCheck33.Checked = True
        Else
            AgedStorageBCheck33.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(213)) = 1 Then
            AgedStorageBCheck34.Checked = True
        Else
            AgedStorageBCheck34.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(214)) = 1 Then
            AgedStorageBCheck35.Checked = True
        Else
            AgedStorageBCheck35.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(215)) = 1 Then
            AgedStorageBCheck36.Checked = True
        Else
            AgedStorageBCheck36.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(216)) = 1 Then
            AgedStorageBCheck37.Checked = True
        Else
            AgedStorageBCheck37.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(217)) = 1 Then
            ' Children 41 to 44 read slots 217 to 220, after group 30's seven slots 210 to 216.
            AgedStorageBCheck41.Checked = True
        Else
            AgedStorageBCheck41.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(218)) = 1 Then
            AgedStorageBCheck42.Checked = True
        Else
            AgedStorageBCheck42.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(219)) = 1 Then
            AgedStorageBCheck43.Checked = True
        Else
            AgedStorageBCheck43.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(220)) = 1 Then
            AgedStorageBCheck44.Checked = True
        Else
            AgedStorageBCheck44.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(221)) = 1 Then
            ' Group 50 has only two children, 51 and 52, at slots 221 and 222, the end of this
            ' set.
            AgedStorageBCheck51.Checked = True
        Else
            AgedStorageBCheck51.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(222)) = 1 Then
            AgedStorageBCheck52.Checked = True
        Else
            AgedStorageBCheck52.Checked = False
        End If


        ' This uses the same rule as the ageing groups above. The parents for 10 to 30 are the
        ' Check老朽Ｂ存 boxes, while those for 40 and 50 are AgedStorageBCheck boxes, even though all
        ' five read consecutive slots.
        If Not Check老朽Ｂ存１０.Checked Then
            AgedStorageBCheck11.Checked = False
            AgedStorageBCheck12.Checked = False
            AgedStorageBCheck13.Checked = False
            AgedStorageBCheck14.Checked = False
            AgedStorageBCheck15.Checked = False
            AgedStorageBCheck16.Checked = False
            ' As in the first set, the stored flags in slots 199 to 204 are not reset. Only the
            ' controls are unchecked and disabled.
            AgedStorageBCheck11.Enabled = False
            AgedStorageBCheck12.Enabled = False
            AgedStorageBCheck13.Enabled = False
            AgedStorageBCheck14.Enabled = False
            AgedStorageBCheck15.Enabled = False
            AgedStorageBCheck16.Enabled = False
        End If
        If Not Check老朽Ｂ存２０.Checked Then
            AgedStorageBCheck21.Checked = False
            AgedStorageBCheck22.Checked = False
            AgedStorageBCheck23.Checked = False
            AgedStorageBCheck24.Checked = False
            AgedStorageBCheck25.Checked = False
            AgedStorageBCheck21.Enabled = False
            AgedStorageBCheck22.Enabled = False
            AgedStorageBCheck23.Enabled = False
            AgedStorageBCheck24.Enabled = False
            AgedStorageBCheck25.Enabled = False
        End If
        If Not Check老朽Ｂ存３０.Checked Then
            AgedStorageBCheck31.Checked = False
            AgedStorageBCheck32.Checked = False
            AgedStorageBCheck33.Checked = False
            AgedStorageBCheck34.Checked = False
            AgedStorageBCheck35.Checked = False
            AgedStorageBCheck36.Checked = False
            AgedStorageBCheck37.Checked = False
            AgedStorageBCheck31.Enabled = False
            AgedStorageBCheck32.Enabled = False
            AgedStorageBCheck33.Enabled = False
            AgedStorageBCheck34.Enabled = False
            AgedStorageBCheck35.Enabled = False
            AgedStorageBCheck36.Enabled = False
            AgedStorageBCheck37.Enabled = False
        End If
        If Not AgedStorageBCheck40.Checked Then
            AgedStorageBCheck41.Checked = False
            AgedStorageBCheck42.Checked = False
            AgedStorageBCheck43.Checked = False
            AgedStorageBCheck44.Checked = False
            ' Group 40 here has four children, while group 40 of the first set has five. The two
            ' sets do not share a layout, so their lists cannot be copied from one to the other.
            AgedStorageBCheck41.Enabled = False
            AgedStorageBCheck42.Enabled = False
            AgedStorageBCheck43.Enabled = False
            AgedStorageBCheck44.Enabled = False
        End If
        If Not AgedStorageBCheck50.Checked Then
            AgedStorageBCheck51.Checked = False
            AgedStorageBCheck52.Checked = False
            AgedStorageBCheck51.Enabled = False
            AgedStorageBCheck52.Enabled = False
        End If


        ' Parents 10 to 70 take slots 223 to 229. Children run 11–14, 21–22, 31–36, 41–43, 51–53,
        ' 61 and 71–73, which is 4+2+6+3+3+1+3 = 22 slots from 230 to 251. For example,
        ' Check老朽内存４１ reads slot 242.
        If Val(SharedState.EhimeSyosiki(223)) = 1 Then
            ' The seven interior parents read slots 223 to 229, continuing straight after the
            ' second set ends at slot 222.
            Check老朽内存１０.Checked = True
        Else
            Check老朽内存１０.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(224)) = 1 Then
            Check老朽内存２０.Checked = True
        Else
            Check老朽内存２０.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(225)) = 1 Then
            Check老朽内存３０.Checked = True
        Else
            Check老朽内存３０.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(226)) = 1 Then
            Check老朽内存４０.Checked = True
        Else
            Check老朽内存４０.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(227)) = 1 Then
            Check老朽内存５０.Checked = True
        Else
            Check老朽内存５０.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(228)) = 1 Then
            Check老朽内存６０.Checked = True
        Else
            Check老朽内存６０.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(229)) = 1 Then
            Check老朽内存７０.Checked = True
        Else
            Check老朽内存７０.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(230)) = 1 Then
            ' Children 11 to 14 read slots 230 to 233.
            Check老朽内存１１.Checked = True
        Else
            Check老朽内存１１.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(231)) = 1 Then
            Check老朽内存１２.Checked = True
        Else
            Check老朽内存１２.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(232)) = 1 Then
            Check老朽内存１３.Checked = True
        Else
            Check老朽内存１３.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(233)) = 1 Then
            Check老朽内存１４.Checked = True
        Else
            Check老朽内存１４.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(234)) = 1 Then
            ' Group 20's two children read slots 234 and 235, so group 30 starts at slot 236.
            Check老朽内存２１.Checked = True
        Else
            Check老朽内存２１.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(235)) = 1 Then
            Check老朽内存２２.Checked = True
        Else
            Check老朽内存２２.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(236)) = 1 Then
            ' Group 30 has six children, 31 to 36, at slots 236 to 241.
            Check老朽内存３１.Checked = True
        Else
            Check老朽内存３１.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(237)) = 1 Then
            Check老朽内存３２.Checked = True
        Else
            Check老朽内存３２.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(238)) = 1 Then
            Check老朽内存３３.Checked = True
        Else
            Check老朽内存３３.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(239)) = 1 Then
            Check老朽内存３４.Checked = True
        Else
            Check老朽内存３４.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(240)) = 1 Then
            Check老朽内存３５.Checked = True
        Else
            Check老朽内存３５.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(241)) = 1 Then
            Check老朽内存３６.Checked = True
        Else
            Check老朽内存３６.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(242)) = 1 Then
            Check老朽内存４１.Checked = True
        Else
            Check老朽内存４１.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(243)) = 1 Then
            Check老朽内存４２.Checked = True
        Else
            Check老朽内存４２.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(244)) = 1 Then
            Check老朽内存４３.Checked = True
        Else
            Check老朽内存４３.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(245)) = 1 Then
            ' Group 50's children, 51 to 53, read slots 245 to 247.
            Check老朽内存５１.Checked = True
        Else
            Check老朽内存５１.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(246)) = 1 Then
            Check老朽内存５２.Checked = True
        Else
            Check老朽内存５２.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(247)) = 1 Then
            Check老朽内存５３.Checked = True
        Else
            Check老朽内存５３.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(248)) = 1 Then
            ' Group 60's single child reads slot 248, and group 70's three children fill slots 249
            ' to 251.
            Check老朽内存６１.Checked = True
        Else
            Check老朽内存６１.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(249)) = 1 Then
            Check老朽内存７１.Checked = True
        Else
            Check老朽内存７１.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(250)) = 1 Then
            Check老朽内存７２.Checked = True
        Else
            Check老朽内存７２.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(251)) = 1 Then
            Check老朽内存７３.Checked = True
        Else
            Check老朽内存７３.Checked = False
        End If

        ' This uses the same parent rule for the interior findings. Group 60 has a single child,
        ' 61, and group 20 has only 21 and 22.
        If Not Check老朽内存１０.Checked Then
            Check老朽内存１１.Checked = False
            Check老朽内存１２.Checked = False
            Check老朽内存１３.Checked = False
            Check老朽内存１４.Checked = False
            Check老朽内存１１.Enabled = False
            Check老朽内存１２.Enabled = False
            Check老朽内存１３.Enabled = False
            Check老朽内存１４.Enabled = False
        End If

        If Not Check老朽内存２０.Checked Then
            Check老朽内存２１.Checked = False
            Check老朽内存２２.Checked = False
            Check老朽内存２１.Enabled = False
            Check老朽内存２２.Enabled = False
        End If

        If Not Check老朽内存３０.Checked Then
            Check老朽内存３１.Checked = False
            Check老朽内存３２.Checked = False
            Check老朽内存３３.Checked = False
            Check老朽内存３４.Checked = False
            Check老朽内存３５.Checked = False
            Check老朽内存３６.Checked = False
            Check老朽内存３１.Enabled = False
            Check老朽内存３２.Enabled = False
            Check老朽内存３３.Enabled = False
            Check老朽内存３４.Enabled = False
            Check老朽内存３５.Enabled = False
            Check老朽内存３６.Enabled = False
        End If

        If Not Check老朽内存４０.Checked Then
            Check老朽内存４１.Checked = False
            Check老朽内存４２.Checked = False
            Check老朽内存４３.Checked = False
            Check老朽内存４１.Enabled = False
            Check老朽内存４２.Enabled = False
            Check老朽内存４３.Enabled = False
        End If

        If Not Check老朽内存５０.Checked Then
            Check老朽内存５１.Checked = False
            Check老朽内存５２.Checked = False
            Check老朽内存５３.Checked = False
            Check老朽内存５１.Enabled = False
            Check老朽内存５２.Enabled = False
            Check老朽内存５３.Enabled = False
        End If

        If Not Check老朽内存６０.Checked Then
            Check老朽内存６１.Checked = False
            ' With only one child, group 60 clears and disables just Check老朽内存６１. The stored slot
            ' 248 is left untouched.
            Check老朽内存６１.Enabled = False
        End If

        If Not Check老朽内存７０.Checked Then
            Check老朽内存７１.Checked = False
            Check老朽内存７２.Checked = False
            Check老朽内存７３.Checked = False
            Check老朽内存７１.Enabled = False
            Check老朽内存７２.Enabled = False
            Check老朽内存７３.Enabled = False
        End If

        If Val(SharedState.EhimeSyosiki(260)) = 1 Then
            ' The seven CheckInterviewOther boxes read slots 260 to 266. Slots 252 to 259 are not
            ' read, and only box 7 gates another control.
            CheckInterviewOther1.Checked = True
        Else
            CheckInterviewOther1.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(261)) = 1 Then
            CheckInterviewOther2.Checked = True
        Else
            CheckInterviewOther2.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(262)) = 1 Then
            CheckInterviewOther3.Checked = True
        Else
            CheckInterviewOther3.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(263)) = 1 Then
            CheckInterviewOther4.Checked = True
        Else
            CheckInterviewOther4.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(264)) = 1 Then
            CheckInterviewOther5.Checked = True
        Else
            CheckInterviewOther5.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(265)) = 1 Then
            CheckInterviewOther6.Checked = True
        Else
            CheckInterviewOther6.Checked = False
        End If
        If Val(SharedState.EhimeSyosiki(266)) = 1 Then
            CheckInterviewOther7.Checked = True
        Else
            CheckInterviewOther7.Checked = False
        End If

        ' Text聞取他 was already filled from slot 54 above. When CheckInterviewOther7 is off, that
        ' text is wiped here. When it is on, the text is kept as loaded, not read again. This
        ' block must stay after the box is set from slot 266.
        If CheckInterviewOther7.Checked Then
            Text聞取他.Enabled = True
            ' Label103 and Label105 are switched together with Text聞取他 in both branches, so their
            ' Enabled state always follows CheckInterviewOther7 after load.
            Label103.Enabled = True
            Label105.Enabled = True
        Else
            ' This replaces the slot 54 text written into the box earlier in the method. Slot 54
            ' in SharedState keeps its value.
            Text聞取他.Text = ""
            Text聞取他.Enabled = False
            Label103.Enabled = False
            Label105.Enabled = False
        End If

        '建物の状態（聞取り）
        If SharedState.EhimeSyosiki(280) <> Messages.jue And SharedState.EhimeSyosiki(281) <> Messages.jue Then
            ' This branch is reached only when no slot of the group equals Messages.jue. The
            ' chosen default differs from group to group, here 持家, so each default has to be kept
            ' when a group is edited.
            Radio調査申込持家.Checked = True
        Else
            ' Each slot of the group is converted to Boolean implicitly, which needs Option Strict
            ' Off. Every slot must therefore hold text that converts, such as "True", "False" or a
            ' number. An empty string or other text throws InvalidCastException and ends the load
            ' part way. If several slots convert to True and the buttons share a container, the
            ' button assigned last stays checked, because setting False on a later button never
            ' unchecks an earlier one.
            Radio調査申込持家.Checked = SharedState.EhimeSyosiki(280)
            Radio調査申込借家.Checked = SharedState.EhimeSyosiki(281)
        End If
        If SharedState.EhimeSyosiki(282) <> Messages.jue And SharedState.EhimeSyosiki(283) <> Messages.jue And SharedState.EhimeSyosiki(284) <> Messages.jue Then
            ' The use group reads slots 282 to 284 and falls back to its first button, 専住, when
            ' none of them equals Messages.jue.
            Radio調査申込専住.Checked = True
        Else
            Radio調査申込専住.Checked = SharedState.EhimeSyosiki(282)
            Radio調査申込併住.Checked = SharedState.EhimeSyosiki(283)
            Radio調査申込他.Checked = SharedState.EhimeSyosiki(284)
        End If
        If SharedState.EhimeSyosiki(285) <> Messages.jue And SharedState.EhimeSyosiki(286) <> Messages.jue And SharedState.EhimeSyosiki(287) <> Messages.jue And SharedState.EhimeSyosiki(288) <> Messages.jue And SharedState.EhimeSyosiki(310) <> Messages.jue Then
            ' The completion-era group uses slots 285 to 288 plus 310, because 289 and 290 belong
            ' to the attic group. With no slot matching, 令和 is selected.
            Radio調査竣工令和.Checked = True
        Else
            ' For example, if slots 285 and 310 both convert to True, 令和 is assigned last and ends
            ' checked, even though 明治 was also set True moments before.
            Radio調査竣工明治.Checked = SharedState.EhimeSyosiki(285)
            Radio調査竣工大正.Checked = SharedState.EhimeSyosiki(286)
            Radio調査竣工昭和.Checked = SharedState.EhimeSyosiki(287)
            Radio調査竣工平成.Checked = SharedState.EhimeSyosiki(288)
            Radio調査竣工令和.Checked = SharedState.EhimeSyosiki(310)
        End If

        If SharedState.EhimeSyosiki(289) <> Messages.jue And SharedState.EhimeSyosiki(290) <> Messages.jue Then
            ' The attic pair reads slots 289 and 290 and falls back to its second button.
            Radio調査小屋裏２.Checked = True
        Else
            Radio調査小屋裏１.Checked = SharedState.EhimeSyosiki(289)
            Radio調査小屋裏２.Checked = SharedState.EhimeSyosiki(290)
        End If
        If SharedState.EhimeSyosiki(291) <> Messages.jue And SharedState.EhimeSyosiki(292) <> Messages.jue And SharedState.EhimeSyosiki(293) <> Messages.jue Then
            ' ShortSpanRadio1 is the fallback even when slot 20 holds a span value, because the
            ' radio group and that text are never compared.
            ShortSpanRadio1.Checked = True
        Else
            ShortSpanRadio1.Checked = SharedState.EhimeSyosiki(291)
            ShortSpanRadio2.Checked = SharedState.EhimeSyosiki(292)
            ShortSpanRadio3.Checked = SharedState.EhimeSyosiki(293)
        End If

        '工事変更（旧）
        If SharedState.EhimeSyosiki(294) <> Messages.jue And SharedState.EhimeSyosiki(295) <> Messages.jue Then
            ' Each work pair, slots 294/295 through 300/301, defaults to its second button when
            ' neither slot matches.
            SurveyWorkRadio12.Checked = True
        Else
            ' Pair 1 reads slots 294 and 295, pair 2 slots 296 and 297, pair 3 slots 298 and 299,
            ' and pair 4 slots 300 and 301. Each pair is tested separately, so one pair can load
            ' from its slots while another falls back to its default.
            SurveyWorkRadio11.Checked = SharedState.EhimeSyosiki(294)
            SurveyWorkRadio12.Checked = SharedState.EhimeSyosiki(295)
        End If
        If SharedState.EhimeSyosiki(296) <> Messages.jue And SharedState.EhimeSyosiki(297) <> Messages.jue Then
            SurveyWorkRadio22.Checked = True
        Else
            SurveyWorkRadio21.Checked = SharedState.EhimeSyosiki(296)
            SurveyWorkRadio22.Checked = SharedState.EhimeSyosiki(297)
        End If
        If SharedState.EhimeSyosiki(298) <> Messages.jue And SharedState.EhimeSyosiki(299) <> Messages.jue Then
            Radio調査工事３２.Checked = True
        Else
            Radio調査工事３１.Checked = SharedState.EhimeSyosiki(298)
            Radio調査工事３２.Checked = SharedState.EhimeSyosiki(299)
        End If
        If SharedState.EhimeSyosiki(300) <> Messages.jue And SharedState.EhimeSyosiki(301) <> Messages.jue Then
            Radio調査工事４２.Checked = True
        Else
            Radio調査工事４１.Checked = SharedState.EhimeSyosiki(300)
            Radio調査工事４２.Checked = SharedState.EhimeSyosiki(301)
        End If

        If SharedState.EhimeSyosiki(302) <> Messages.jue And SharedState.EhimeSyosiki(303) <> Messages.jue Then
            ' The PublicLoanRadio pair reads slots 302 and 303 and falls back to its second
            ' button.
            PublicLoanRadio2.Checked = True
        Else
            PublicLoanRadio1.Checked = SharedState.EhimeSyosiki(302)
            PublicLoanRadio2.Checked = SharedState.EhimeSyosiki(303)
        End If

        If SharedState.EhimeSyosiki(304) <> Messages.jue And SharedState.EhimeSyosiki(305) <> Messages.jue And SharedState.EhimeSyosiki(306) <> Messages.jue _
            And SharedState.EhimeSyosiki(307) <> Messages.jue And SharedState.EhimeSyosiki(308) <> Messages.jue Then
            ' With none of slots 304 to 308 matching, the middle button, DrawingPresenceRadio3
            ' (slot 306), is chosen, not the first or the last.
            DrawingPresenceRadio3.Checked = True
        Else
            ' Slot 309 is not read anywhere in this method, and slot 310 belongs to the
            ' completion-era group.
            DrawingPresenceRadio1.Checked = SharedState.EhimeSyosiki(304)
            DrawingPresenceRadio2.Checked = SharedState.EhimeSyosiki(305)
            DrawingPresenceRadio3.Checked = SharedState.EhimeSyosiki(306)
            DrawingPresenceRadio4.Checked = SharedState.EhimeSyosiki(307)
            DrawingPresenceRadio5.Checked = SharedState.EhimeSyosiki(308)
        End If

        If SharedState.EhimeSyosiki(320) <> Messages.jue And SharedState.EhimeSyosiki(321) <> Messages.jue And SharedState.EhimeSyosiki(322) <> Messages.jue Then
            ' Slots 311 to 319 are not read. The two AxisCrack groups read slots 320 to 322 and
            ' 323 to 325, and each falls back to its third button on its own.
            AxisCrackRadio13.Checked = True
        Else
            AxisCrackRadio11.Checked = SharedState.EhimeSyosiki(320)
            AxisCrackRadio12.Checked = SharedState.EhimeSyosiki(321)
            AxisCrackRadio13.Checked = SharedState.EhimeSyosiki(322)
        End If

        If SharedState.EhimeSyosiki(323) <> Messages.jue And SharedState.EhimeSyosiki(324) <> Messages.jue And SharedState.EhimeSyosiki(325) <> Messages.jue Then
            AxisCrackRadio23.Checked = True
        Else
            AxisCrackRadio21.Checked = SharedState.EhimeSyosiki(323)
            AxisCrackRadio22.Checked = SharedState.EhimeSyosiki(324)
            AxisCrackRadio23.Checked = SharedState.EhimeSyosiki(325)
        End If

        '接合部分の腐朽・虫害or土台-基礎のかかり代長さ
        If SharedState.EhimeSyosiki(326) <> Messages.jue And SharedState.EhimeSyosiki(327) <> Messages.jue And SharedState.EhimeSyosiki(328) <> Messages.jue Then
            ' This group reads slots 326 to 328 and falls back to AxisJointRadio13. The
            ' AxisJointRadio2x buttons that follow use a different rule.
            AxisJointRadio13.Checked = True
        Else
            AxisJointRadio11.Checked = SharedState.EhimeSyosiki(326)
            AxisJointRadio12.Checked = SharedState.EhimeSyosiki(327)
            AxisJointRadio13.Checked = SharedState.EhimeSyosiki(328)
        End If
        '欠損状態（甚大）
        If SharedState.EhimeSyosiki(329) = Messages.jue Then
            ' Slots 329 to 332 are each tested on their own for equality with Messages.jue, with
            ' no Boolean conversion and no default. When none matches, all four buttons end
            ' unchecked. Setting False on one button does not clear another, so the last match is
            ' not guaranteed to be the only one checked.
            AxisJointRadio21.Checked = True
        Else
            ' Each button in this run is set explicitly to False when its slot does not match, so
            ' a button checked before this method ran does not stay checked through a non-matching
            ' slot.
            AxisJointRadio21.Checked = False
        End If
        '欠損状態（一定）
        If SharedState.EhimeSyosiki(330) = Messages.jue Then
            AxisJointRadio22.Checked = True
        Else
            AxisJointRadio22.Checked = False
        End If
        '欠損状態（全てない）
        If SharedState.EhimeSyosiki(331) = Messages.jue Then
            AxisJointRadio23.Checked = True
        Else
            AxisJointRadio23.Checked = False
        End If
        '欠損状態（不明）
        If SharedState.EhimeSyosiki(332) = Messages.jue Then
            AxisJointRadio24.Checked = True
        Else
            AxisJointRadio24.Checked = False
        End If


        If SharedState.EhimeSyosiki(333) <> Messages.jue And SharedState.EhimeSyosiki(334) <> Messages.jue And SharedState.EhimeSyosiki(335) <> Messages.jue Then
            ' The footing group reads slots 333 to 335 and falls back to its third button.
            FootingRadio3.Checked = True
        Else
            FootingRadio1.Checked = SharedState.EhimeSyosiki(333)
            FootingRadio2.Checked = SharedState.EhimeSyosiki(334)
            FootingRadio3.Checked = SharedState.EhimeSyosiki(335)
        End If

        If SharedState.EhimeSyosiki(336) <> Messages.jue And SharedState.EhimeSyosiki(337) <> Messages.jue And SharedState.EhimeSyosiki(338) <> Messages.jue Then
            ' The reinforcement group reads slots 336 to 338 and falls back to its third button.
            ReinforcementRadio3.Checked = True
        Else
            ReinforcementRadio1.Checked = SharedState.EhimeSyosiki(336)
            ReinforcementRadio2.Checked = SharedState.EhimeSyosiki(337)
            ReinforcementRadio3.Checked = SharedState.EhimeSyosiki(338)
        End If
        If SharedState.EhimeSyosiki(339) <> Messages.jue And SharedState.EhimeSyosiki(340) <> Messages.jue And SharedState.EhimeSyosiki(341) <> Messages.jue Then
            ' The RadioFireBrace1x group reads slots 339 to 341 with the usual fallback to its
            ' third button, unlike RadioFireBrace21 and 22 just below.
            RadioFireBrace13.Checked = True
        Else
            RadioFireBrace11.Checked = SharedState.EhimeSyosiki(339)
            RadioFireBrace12.Checked = SharedState.EhimeSyosiki(340)
            RadioFireBrace13.Checked = SharedState.EhimeSyosiki(341)
        End If

        If SharedState.EhimeSyosiki(342) = Messages.jue Then   '痕跡のみ
            ' Slots 342 and 343 follow the same one-by-one equality test as slots 329 to 332, with
            ' no default. If neither matches, both buttons end unchecked, separate from the 339 to
            ' 341 group just above.
            RadioFireBrace21.Checked = True
        Else
            RadioFireBrace21.Checked = False
        End If
        If SharedState.EhimeSyosiki(343) = Messages.jue Then   '取付なし
            RadioFireBrace22.Checked = True
        Else
            RadioFireBrace22.Checked = False
        End If

        If SharedState.EhimeSyosiki(344) <> Messages.jue And SharedState.EhimeSyosiki(345) <> Messages.jue And SharedState.EhimeSyosiki(346) <> Messages.jue Then
            ' The plywood group reads slots 344 to 346 and falls back to its third button.
            RadioPlywood3.Checked = True
        Else
            RadioPlywood1.Checked = SharedState.EhimeSyosiki(344)
            RadioPlywood2.Checked = SharedState.EhimeSyosiki(345)
            RadioPlywood3.Checked = SharedState.EhimeSyosiki(346)
        End If

        If SharedState.EhimeSyosiki(347) <> Messages.jue And SharedState.EhimeSyosiki(348) <> Messages.jue Then
            ' The atrium pair reads slots 347 and 348 and falls back to its second button.
            RadioAtrium2.Checked = True
        Else
            RadioAtrium1.Checked = SharedState.EhimeSyosiki(347)
            RadioAtrium2.Checked = SharedState.EhimeSyosiki(348)
        End If

        If SharedState.EhimeSyosiki(349) <> Messages.jue And SharedState.EhimeSyosiki(350) <> Messages.jue And SharedState.EhimeSyosiki(351) <> Messages.jue Then
            ' RadioLowerRoofMetal reads slots 349 to 351 and falls back to its third button.
            RadioLowerRoofMetal3.Checked = True
        Else
            RadioLowerRoofMetal1.Checked = SharedState.EhimeSyosiki(349)
            RadioLowerRoofMetal2.Checked = SharedState.EhimeSyosiki(350)
            RadioLowerRoofMetal3.Checked = SharedState.EhimeSyosiki(351)
        End If

        If SharedState.EhimeSyosiki(352) <> Messages.jue And SharedState.EhimeSyosiki(353) <> Messages.jue And SharedState.EhimeSyosiki(354) <> Messages.jue Then
            ' Unlike most three-way groups here, which default to the third button, the
            ' block-fence group defaults to its first.
            RadioConcreteBlockFence1.Checked = True
        Else
            ' Slots 355 to 369 are not read. The next group starts at slot 370.
            RadioConcreteBlockFence1.Checked = SharedState.EhimeSyosiki(352)
            RadioConcreteBlockFence2.Checked = SharedState.EhimeSyosiki(353)
            RadioConcreteBlockFence3.Checked = SharedState.EhimeSyosiki(354)
        End If

        If SharedState.EhimeSyosiki(370) <> Messages.jue And SharedState.EhimeSyosiki(371) <> Messages.jue And SharedState.EhimeSyosiki(372) <> Messages.jue Then
            ' The interview brace group reads slots 370 to 372 and falls back to its third button.
            RadioInterviewBrace3.Checked = True
        Else
            RadioInterviewBrace1.Checked = SharedState.EhimeSyosiki(370)
            RadioInterviewBrace2.Checked = SharedState.EhimeSyosiki(371)
            RadioInterviewBrace3.Checked = SharedState.EhimeSyosiki(372)
        End If
        If SharedState.EhimeSyosiki(373) <> Messages.jue And SharedState.EhimeSyosiki(374) <> Messages.jue And SharedState.EhimeSyosiki(375) <> Messages.jue Then
            ' The Radio聞取土塗 group reads slots 373 to 375 and falls back to ３.
            Radio聞取土塗３.Checked = True
        Else
            Radio聞取土塗１.Checked = SharedState.EhimeSyosiki(373)
            Radio聞取土塗２.Checked = SharedState.EhimeSyosiki(374)
            Radio聞取土塗３.Checked = SharedState.EhimeSyosiki(375)
        End If
        '基礎構法
        If SharedState.EhimeSyosiki(376) <> Messages.jue And SharedState.EhimeSyosiki(377) <> Messages.jue And SharedState.EhimeSyosiki(378) <> Messages.jue And SharedState.EhimeSyosiki(379) <> Messages.jue Then
            ' The foundation group has four buttons on slots 376 to 379 and falls back to its
            ' last, ４.
            Radio聞取基礎４.Checked = True
        Else
            Radio聞取基礎１.Checked = SharedState.EhimeSyosiki(376)
            Radio聞取基礎２.Checked = SharedState.EhimeSyosiki(377)
            Radio聞取基礎３.Checked = SharedState.EhimeSyosiki(378)
            Radio聞取基礎４.Checked = SharedState.EhimeSyosiki(379)
        End If
        '白蟻
        If SharedState.EhimeSyosiki(380) <> Messages.jue And SharedState.EhimeSyosiki(381) <> Messages.jue And SharedState.EhimeSyosiki(382) <> Messages.jue _
                    And SharedState.EhimeSyosiki(383) <> Messages.jue And SharedState.EhimeSyosiki(384) <> Messages.jue Then
            ' The termite group has five buttons on slots 380 to 384 and falls back to its last,
            ' ５. The condition spans two source lines but is a single And chain.
            Radio聞取白蟻５.Checked = True
        Else
            Radio聞取白蟻１.Checked = SharedState.EhimeSyosiki(380)
            Radio聞取白蟻２.Checked = SharedState.EhimeSyosiki(381)
            Radio聞取白蟻３.Checked = SharedState.EhimeSyosiki(382)
            Radio聞取白蟻４.Checked = SharedState.EhimeSyosiki(383)
            Radio聞取白蟻５.Checked = SharedState.EhimeSyosiki(384)
        End If
        '地盤
        If SharedState.EhimeSyosiki(385) <> Messages.jue And SharedState.EhimeSyosiki(386) <> Messages.jue And SharedState.EhimeSyosiki(387) <> Messages.jue And SharedState.EhimeSyosiki(388) <> Messages.jue Then
            ' The ground group reads slots 385 to 388 and falls back to ４.
            Radio聞取地盤４.Checked = True
        Else
            Radio聞取地盤１.Checked = SharedState.EhimeSyosiki(385)
            Radio聞取地盤２.Checked = SharedState.EhimeSyosiki(386)
            Radio聞取地盤３.Checked = SharedState.EhimeSyosiki(387)
            Radio聞取地盤４.Checked = SharedState.EhimeSyosiki(388)
        End If
        '地形種別
        If SharedState.EhimeSyosiki(389) <> Messages.jue And SharedState.EhimeSyosiki(390) <> Messages.jue And SharedState.EhimeSyosiki(391) <> Messages.jue And SharedState.EhimeSyosiki(392) <> Messages.jue Then
            ' The topography group reads slots 389 to 392 and falls back to ４. Slots 393 to 409
            ' are not read, and the next group starts at slot 410.
            Radio聞取地形４.Checked = True
        Else
            Radio聞取地形１.Checked = SharedState.EhimeSyosiki(389)
            Radio聞取地形２.Checked = SharedState.EhimeSyosiki(390)
            Radio聞取地形３.Checked = SharedState.EhimeSyosiki(391)
            Radio聞取地形４.Checked = SharedState.EhimeSyosiki(392)
        End If

        If SharedState.EhimeSyosiki(410) <> Messages.jue And SharedState.EhimeSyosiki(411) <> Messages.jue And SharedState.EhimeSyosiki(412) <> Messages.jue And SharedState.EhimeSyosiki(413) <> Messages.jue _
            And SharedState.EhimeSyosiki(414) <> Messages.jue And SharedState.EhimeSyosiki(415) <> Messages.jue And SharedState.EhimeSyosiki(416) <> Messages.jue And SharedState.EhimeSyosiki(417) <> Messages.jue _
            And SharedState.EhimeSyosiki(422) <> Messages.jue And SharedState.EhimeSyosiki(423) <> Messages.jue And SharedState.EhimeSyosiki(424) <> Messages.jue Then
            ' Ground-condition slots are 410 to 417 and 422 to 424. Slots 418 to 421 between them
            ' belong to the topography group below. Buttons 10 to 12 read slots 422 to 424. When
            ' no slot matches, the default is ４, which reads slot 413.
            Radio地盤状況４.Checked = True
        Else
            ' The eleven buttons are assigned in slot order. Button ８ reads slot 417 and the next
            ' assignment, Radio地盤状況10, reads slot 422, and no button numbered 9 is set here. If
            ' several slots convert to True, Radio地盤状況12 is assigned last.
            Radio地盤状況１.Checked = SharedState.EhimeSyosiki(410)
            Radio地盤状況２.Checked = SharedState.EhimeSyosiki(411)
            Radio地盤状況３.Checked = SharedState.EhimeSyosiki(412)
            Radio地盤状況４.Checked = SharedState.EhimeSyosiki(413)
            Radio地盤状況５.Checked = SharedState.EhimeSyosiki(414)
            Radio地盤状況６.Checked = SharedState.EhimeSyosiki(415)
            Radio地盤状況７.Checked = SharedState.EhimeSyosiki(416)
            Radio地盤状況８.Checked = SharedState.EhimeSyosiki(417)
            Radio地盤状況10.Checked = SharedState.EhimeSyosiki(422)
            Radio地盤状況11.Checked = SharedState.EhimeSyosiki(423)
            Radio地盤状況12.Checked = SharedState.EhimeSyosiki(424)
        End If
        If SharedState.EhimeSyosiki(418) <> Messages.jue And SharedState.EhimeSyosiki(419) <> Messages.jue And SharedState.EhimeSyosiki(420) <> Messages.jue And SharedState.EhimeSyosiki(421) <> Messages.jue Then
            ' The topography group reads slots 418 to 421 and defaults to its first button. The
            ' ground-condition group above defaults to its fourth.
            Radio地形状況１.Checked = True
        Else
            ' If slots 418 and 421 both convert to True, Radio地形状況４ is assigned last and ends
            ' checked.
            Radio地形状況１.Checked = SharedState.EhimeSyosiki(418)
            Radio地形状況２.Checked = SharedState.EhimeSyosiki(419)
            Radio地形状況３.Checked = SharedState.EhimeSyosiki(420)
            Radio地形状況４.Checked = SharedState.EhimeSyosiki(421)
        End If


        ' Slots 425 to 439 are not read. The fourteen Text診断技術者 boxes read slots 440 to 453 in
        ' control-number order, with no gating.
        Text診断技術者１.Text = SharedState.EhimeSyosiki(440)
        Text診断技術者２.Text = SharedState.EhimeSyosiki(441)
        Text診断技術者３.Text = SharedState.EhimeSyosiki(442)
        Text診断技術者４.Text = SharedState.EhimeSyosiki(443)
        Text診断技術者５.Text = SharedState.EhimeSyosiki(444)
        Text診断技術者６.Text = SharedState.EhimeSyosiki(445)
        Text診断技術者７.Text = SharedState.EhimeSyosiki(446)
        Text診断技術者８.Text = SharedState.EhimeSyosiki(447)
        Text診断技術者９.Text = SharedState.EhimeSyosiki(448)
        Text診断技術者１０.Text = SharedState.EhimeSyosiki(449)
        Text診断技術者１１.Text = SharedState.EhimeSyosiki(450)
        Text診断技術者１２.Text = SharedState.EhimeSyosiki(451)
        Text診断技術者１３.Text = SharedState.EhimeSyosiki(452)
        Text診断技術者１４.Text = SharedState.EhimeSyosiki(453)

        ' The reception boxes numbered 1, 3, 4, 5 and 6 read slots 454 to 458 in that order.
        Text市町村受付１.Text = SharedState.EhimeSyosiki(454)
        Text市町村受付３.Text = SharedState.EhimeSyosiki(455)
        Text市町村受付４.Text = SharedState.EhimeSyosiki(456)
        Text市町村受付５.Text = SharedState.EhimeSyosiki(457)
        Text市町村受付６.Text = SharedState.EhimeSyosiki(458)

        ' 受付２ reads slot 459, after 受付６ at 458. Slot order does not follow the control numbers
        ' here: 受付１ is 454 and 受付３ to 受付６ are 455 to 458.
        Text市町村受付２.Text = SharedState.EhimeSyosiki(459)

        If SharedState.EhimeSyosiki(470) <> Messages.jue And SharedState.EhimeSyosiki(471) <> Messages.jue And SharedState.EhimeSyosiki(472) <> Messages.jue Then
            ' Slots 460 to 469 are not read. The architect group reads slots 470 to 472 and falls
            ' back to its first button.
            Radio建築士１.Checked = True
        Else
            Radio建築士１.Checked = SharedState.EhimeSyosiki(470)
            Radio建築士２.Checked = SharedState.EhimeSyosiki(471)
            Radio建築士３.Checked = SharedState.EhimeSyosiki(472)
        End If

        If Check調査屋根材５.Checked Then
            ' This depends on Check調査屋根材５ having been set from slot 107 above. The free text in
            ' slot 480 is shown only while that box is checked, and is otherwise blanked and
            ' disabled.
            Text調査屋根材.Text = SharedState.EhimeSyosiki(480)
            ' Re-enabled explicitly, like Text調査樋材, so after every load its Enabled state matches
            ' Check調査屋根材５.
            Text調査屋根材.Enabled = True
        Else
            ' Only the screen is blanked. Slot 480 keeps its stored text.
            Text調査屋根材.Text = ""
            Text調査屋根材.Enabled = False
        End If

        If Check調査外壁材７.Checked Then
            ' This depends on Check調査外壁材７ having been set from slot 108 above. Slot 481 is shown
            ' only while that box is checked.
            Text調査外壁材.Text = SharedState.EhimeSyosiki(481)
            ' Enabled is restored here as well, so a box disabled by an earlier load becomes
            ' usable again once slot 108 reads as 1.
            Text調査外壁材.Enabled = True
        Else
            ' Only the screen is blanked. Slot 481 keeps its text in SharedState.
            Text調査外壁材.Text = ""
            Text調査外壁材.Enabled = False
        End If

        ' The completion month is read from slot 482 as text, far from the completion year at slot
        ' 11. Slots 483 and 484 are not read.
        Text調査竣工月.Text = SharedState.EhimeSyosiki(482)

        If Val(SharedState.EhimeSyosiki(485)) > 0 Then       '2017/4/26
            ' The third-floor areas use slots 485 and 486, outside the block used for the other
            ' floors, with the same Val > 0 rule.
            Text調査３階床.Text = Format(Val(SharedState.EhimeSyosiki(485)), Messages.ieo)
        Else
            ' Zero, negative or non-numeric text leaves the third-floor area blank, matching the
            ' other floor areas.
            Text調査３階床.Text = ""
        End If

        If Val(SharedState.EhimeSyosiki(486)) > 0 Then       '2017/4/26
            ' This applies the same rule as the lower attic slots 37 and 38. For "12" the box
            ' shows 12 formatted with Messages.ieo, and for "0" it stays blank.
            Text調査３階小屋.Text = Format(Val(SharedState.EhimeSyosiki(486)), Messages.ieo)
        Else
            Text調査３階小屋.Text = ""
        End If

    End Sub

End Class
End Namespace
