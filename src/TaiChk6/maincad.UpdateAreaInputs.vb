Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits Form

    ''' <summary>
    ''' This method refreshes the floor-area panel from SharedState. It computes the drawn
    ''' application area per storey, picks the row layout, and clamps the stored manual corrections
    ''' to ±0.04 m² of the rounded drawn values. It then loads those corrections into the spinners
    ''' and computes the corrected application area. It writes SharedState as well as the controls.
    ''' </summary>
    Private Sub UpdateAreaInputs()
        ' These arrays hold the rounded drawn values per storey, at index 1 to 3; index 0 is never
        ' used. They are untyped, and each entry is filled in the same storey block that reads it.
        Dim floorAreas(3)        '床面積
        ' Holds the truncated sum of attic and removed-attic area per storey. It is compared
        ' against TyokuKoyaMenseki, and it sets the window of each attic spinner.
        Dim atticAreas(3)        '小屋裏
        ' Holds the truncated balcony sum. It is filled for storey 1 in the Kaidate 1 and 2
        ' layouts and for storey 2 only in the Kaidate 2 layout.
        Dim balconyAreas(3)      'BAL
        ' Holds the truncated overhang sum. It is filled for the same storeys and layouts as
        ' balconyAreas.
        Dim overhangAreas(3)     'OH
        ' Holds the truncated porch sum. Only index 1 is ever filled, because only storey 1 has a
        ' porch spinner.
        Dim porchAreas(3)        'ポーチ
        ' Holds the truncated atrium sum (SumHukiMenseki). It is filled for storey 2 in the
        ' Kaidate 1 and 2 layouts and for storey 3 in the Kaidate 2 layout.
        Dim atriumAreas(3)       '吹抜け
        ' Holds the truncated excluded-floor sum (SumKoryoMenseki). It is filled for the same
        ' storeys as atriumAreas.
        Dim excludedAreas(3)     '考無床
        ' Holds the truncated replaced-excluded sum (SumKoryoHoseiMenseki). It is filled for
        ' storey 1 in the Kaidate 1 and 2 layouts and for storey 2 only in the Kaidate 2 layout.
        Dim replacedAreas(3)     '考無床、置換

        ' UtiwakeYukaSiyoChk stays True for the whole update and is cleared only at the end, just
        ' before UpdateSupportFloorLabels. A Return or Exit Sub added anywhere in between would
        ' leave it set.
        SharedState.UtiwakeYukaSiyoChk = True
        '【申請床面積の合計】
        If SharedState.YukamensekiKoryoChk And SharedState.TairyokuKeisan > 1 Then
            ' This is the drawn, uncorrected application area for storey 1: floor minus balcony,
            ' attic, removed attic, overhang and porch. The replaced-excluded area is added back
            ' only when YukamensekiKoryoChk is on and TairyokuKeisan exceeds 1. Example: 80 − 4 −
            ' 6 − 0 − 2 − 3 + 1.5 = 66.5 m².
            SharedState.SumSinseiMenseki(1) = SharedState.SumYukaMensekiB(1) - SharedState.SumBalMenseki(1) - SharedState.SumKoyauraMenseki(1) - SharedState.SumKoyauraSakujoMenseki(1) - SharedState.SumOHMenseki(1) - SharedState.SumPochMenseki(1) + SharedState.SumKoryoHoseiMenseki(1)
        Else
            ' Without the switch, or when TairyokuKeisan is 1 or less, the replaced-excluded area
            ' is not added back. The same inputs as above then give 80 − 4 − 6 − 0 − 2 − 3 = 65
            ' m².
            SharedState.SumSinseiMenseki(1) = SharedState.SumYukaMensekiB(1) - SharedState.SumBalMenseki(1) - SharedState.SumKoyauraMenseki(1) - SharedState.SumKoyauraSakujoMenseki(1) - SharedState.SumOHMenseki(1) - SharedState.SumPochMenseki(1)
        End If
        ' Kaidate 0 fills only index 1, Kaidate 1 adds index 2, and Kaidate 2 adds index 3.
        ' SumSinseiMenseki entries beyond the current layout keep whatever value they already
        ' held.
        If SharedState.Kaidate = 0 Then
        Else
            ' With the switch on, storey 2 also subtracts its excluded area and the atrium sum
            ' SumHukiMenseki(2). For example, 70 floor − 8 excluded − 3 balcony − 5 attic − 0
            ' removed attic − 1 overhang − 4 atrium + 2 replaced = 51 m².
            If SharedState.YukamensekiKoryoChk And SharedState.TairyokuKeisan > 1 Then
                ' Storey 2 has no porch term. SumKoryoMenseki(2) is subtracted only in the same
                ' case that adds SumKoryoHoseiMenseki(2) back.
                SharedState.SumSinseiMenseki(2) = SharedState.SumYukaMensekiB(2) - SharedState.SumKoryoMenseki(2) - SharedState.SumBalMenseki(2) - SharedState.SumKoyauraMenseki(2) - SharedState.SumKoyauraSakujoMenseki(2) - SharedState.SumOHMenseki(2) - SharedState.SumHukiMenseki(2) + SharedState.SumKoryoHoseiMenseki(2)
            Else
                ' Without the switch, the excluded and replaced terms both drop out. The same
                ' storey then gives 70 − 3 − 5 − 0 − 1 − 4 = 57 m².
                SharedState.SumSinseiMenseki(2) = SharedState.SumYukaMensekiB(2) - SharedState.SumBalMenseki(2) - SharedState.SumKoyauraMenseki(2) - SharedState.SumKoyauraSakujoMenseki(2) - SharedState.SumOHMenseki(2) - SharedState.SumHukiMenseki(2)
            End If
            ' Kaidate 1 stops after storey 2. SumSinseiMenseki(3) is therefore computed for any
            ' Kaidate value other than 0 or 1.
            If SharedState.Kaidate = 1 Then
            Else
                ' The same switch condition as for the lower storeys decides whether
                ' SumKoryoMenseki(3) is subtracted.
                If SharedState.YukamensekiKoryoChk And SharedState.TairyokuKeisan > 1 Then
                    ' Storey 3 has no balcony, overhang, porch or replaced term. Only the excluded
                    ' area depends on the switch.
                    SharedState.SumSinseiMenseki(3) = SharedState.SumYukaMensekiB(3) - SharedState.SumKoryoMenseki(3) - SharedState.SumKoyauraMenseki(3) - SharedState.SumHukiMenseki(3)
                Else
                    ' Without the switch, the excluded area stays in. For example, 45 floor − 4
                    ' attic − 1 atrium = 40 m², where the switched case with a 5 m² excluded area
                    ' would give 35 m².
                    SharedState.SumSinseiMenseki(3) = SharedState.SumYukaMensekiB(3) - SharedState.SumKoyauraMenseki(3) - SharedState.SumHukiMenseki(3)
                End If
            End If
        End If

        ' All replaced-excluded controls start disabled and grey. Only the Kaidate 1 and 2
        ' branches further down enable them again.
        FirstFloorReplacedExcludedUpDown.Enabled = False
        ' Here each spinner and its Df label are disabled as a pair. The zero-value checks further
        ' down disable only the spinner and leave the label enabled.
        DfFirstFloorReplacedExcludedLabel.Enabled = False
        SecondFloorReplacedExcludedUpDown.Enabled = False
        DfSecondFloorReplacedExcludedLabel.Enabled = False
        FirstFloorReplacedExcludedUpDown.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
        DfFirstFloorReplacedExcludedLabel.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
        SecondFloorReplacedExcludedUpDown.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
        DfSecondFloorReplacedExcludedLabel.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
        ' The support-weight group is hidden first. Only the two TairyokuKeisan ≤ 1 paths below
        ' show it again, so in every other path it stays hidden.
        Group支持重量計算.Visible = False
        ' The excluded-floor sums of storeys 2 and 3 pick the layout. When both are exactly zero,
        ' every excluded and replaced-excluded row is hidden and the application row moves up to
        ' 241. Any nonzero sum, however small, selects the other layout.
        If SharedState.SumKoryoMenseki(2) = 0.0! And SharedState.SumKoryoMenseki(3) = 0.0! Then
            '物置等の床がないとき
            If SharedState.TairyokuKeisan > 1 Then
                ' With TairyokuKeisan above 1 and no excluded floor, only the first method line is
                ' shown, with the same Messages.one() text as the one-storey switched case further
                ' down. Label算定方法２ is hidden after this If, while Label算定方法３ to ５ keep the
                ' visibility they already had.
                Label76.Visible = True
                Label算定方法１.Visible = True
                Label算定方法１.Text = Messages.one()
            Else
                Group支持重量計算.Visible = True
                Label76.Visible = False
                Label算定方法１.Visible = False
                Label算定方法３.Visible = False
                Label算定方法４.Visible = False
                Label算定方法５.Visible = False
                ' Every support-area label is blanked and painted light yellow (255, 255, 192)
                ' first, so values from an earlier pass never remain. Storeys outside the layout
                ' are greyed afterwards.
                Label支持１階面1.Text = ""
                ' The Text blanking covers all four columns of all four label rows. The two
                ' support blocks in this method refill only columns 3 and 4, from SumKakuMenseki
                ' columns 7 and 8.
                Label支持１階面2.Text = ""
                Label支持１階面3.Text = ""
                Label支持１階面4.Text = ""
                Label支持１層面1.Text = ""
                Label支持１層面2.Text = ""
                Label支持１層面3.Text = ""
                Label支持１層面4.Text = ""
                Label支持２層面1.Text = ""
                Label支持２層面2.Text = ""
                Label支持２層面3.Text = ""
                Label支持２層面4.Text = ""
                Label支持３層面1.Text = ""
                Label支持３層面2.Text = ""
                Label支持３層面3.Text = ""
                Label支持３層面4.Text = ""
                Label支持１階面1.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                Label支持１階面2.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                Label支持１階面3.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                Label支持１階面4.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                Label支持１層面1.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                Label支持１層面2.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                Label支持１層面3.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                Label支持１層面4.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                Label支持２層面1.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                Label支持２層面2.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                Label支持２層面3.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                Label支持２層面4.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                Label支持３層面1.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                Label支持３層面2.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                Label支持３層面3.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                Label支持３層面4.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                ' Only positive SumKakuMenseki values are written; a zero or negative value leaves
                ' the label blank. For storey 3 only column 8 is shown.
                If SharedState.SumKakuMenseki(1, 7) > 0 Then Label支持１層面3.Text = Format(SharedState.SumKakuMenseki(1, 7), Messages.ieo())
                ' Each label is filled only when its SumKakuMenseki entry is above zero.
                ' Label支持１階面1 to 4 and columns 1 and 2 of every 層面 row therefore always stay blank
                ' in this method.
                If SharedState.SumKakuMenseki(1, 8) > 0 Then Label支持１層面4.Text = Format(SharedState.SumKakuMenseki(1, 8), Messages.ieo())
                If SharedState.SumKakuMenseki(2, 7) > 0 Then Label支持２層面3.Text = Format(SharedState.SumKakuMenseki(2, 7), Messages.ieo())
                If SharedState.SumKakuMenseki(2, 8) > 0 Then Label支持２層面4.Text = Format(SharedState.SumKakuMenseki(2, 8), Messages.ieo())
                ' Storey 3 fills only column 4, from SumKakuMenseki(3, 8). Its column 3 stays
                ' blank even when SumKakuMenseki(3, 7) holds a value.
                If SharedState.SumKakuMenseki(3, 8) > 0 Then Label支持３層面4.Text = Format(SharedState.SumKakuMenseki(3, 8), Messages.ieo())
                ' Kaidate 0 greys the rows of storeys 2 and 3, Kaidate 1 greys only storey 3, and
                ' Kaidate 2 keeps all three yellow.
                If SharedState.Kaidate = 0 Then
                    ' The greying runs after the yellow fill, so it wins for every storey above
                    ' the current layout. Label text written just above is kept and is only shown
                    ' on a grey background.
                    Label支持３層面1.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                    Label支持３層面2.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                    Label支持３層面3.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                    Label支持３層面4.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                    Label支持２層面1.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                    Label支持２層面2.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                    Label支持２層面3.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                    Label支持２層面4.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                ElseIf SharedState.Kaidate = 1 Then
                    ' For two storeys, only the storey-3 row is greyed, and the storey-2 row keeps
                    ' the yellow set above.
                    Label支持３層面1.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                    Label支持３層面2.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                    Label支持３層面3.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                    Label支持３層面4.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                ElseIf SharedState.Kaidate = 2 Then
                End If
            End If
            ' These hides run in both TairyokuKeisan paths of the no-excluded-floor layout.
            ' Without an excluded floor there is no second method line to show.
            Label算定方法２.Visible = False
            ' Label73, Label81 and Label87 belong with the excluded rows. They are hidden here and
            ' shown again together with those rows at the end of the excluded-floor branch.
            Label73.Visible = False
            Label81.Visible = False
            Label87.Visible = False
            ' The excluded spinners and their Df labels for storeys 2 and 3 are hidden but not
            ' disabled. The Enabled state set by the Kaidate blocks further down still applies to
            ' them.
            SecondFloorExcludedUpDown.Visible = False
            DfSecondFloorExcludedLabel.Visible = False
            ThirdFloorExcludedUpDown.Visible = False
            DfThirdFloorExcludedLabel.Visible = False
            ' The replaced-excluded rows are hidden in this layout whatever the switches say. Only
            ' the excluded-floor branch with the switch on and TairyokuKeisan above 1 shows them.
            FirstFloorReplacedExcludedUpDown.Visible = False
            DfFirstFloorReplacedExcludedLabel.Visible = False
            SecondFloorReplacedExcludedUpDown.Visible = False
            DfSecondFloorReplacedExcludedLabel.Visible = False
            ' Label108, Label117, Label74 and Label84 are shown and hidden together with the
            ' replaced-excluded rows in every layout.
            Label108.Visible = False
            Label117.Visible = False
            Label74.Visible = False
            Label84.Visible = False
            ' Three layouts place the application-area row, one 30-pixel row apart: 241 with no
            ' excluded rows, 271 with excluded rows only, and 301 with replaced-excluded rows as
            ' well. Labels moved together must keep the same Top.
            Label75.Top = 241
            ' The same seven controls are moved in all three layouts: Label75, plus the corrected
            ' and drawn application labels of each storey.
            FirstFloorApplicationAreaLabel.Top = 241
            DfFirstFloorApplicationLabel.Top = 241
            SecondFloorApplicationAreaLabel.Top = 241
            DfSecondFloorApplicationLabel.Top = 241
            ThirdFloorApplicationAreaLabel.Top = 241
            LabelＤＦ３階申請床.Top = 241
            ' Without an excluded floor the checkbox is unchecked and locked, so it cannot stay
            ' set from an earlier plan.
            Check考慮無床面有.Checked = False
            ' The checkbox is enabled again only in the branch below, where an excluded floor
            ' exists.
            Check考慮無床面有.Enabled = False

        Else
            '物置等の床があるとき
            Check考慮無床面有.Enabled = True
            ' Replaced-excluded rows and the worked method text appear only when
            ' YukamensekiKoryoChk is on and TairyokuKeisan exceeds 1. This is the same condition
            ' that adds the replaced term to the drawn totals at the top.
            If SharedState.YukamensekiKoryoChk And SharedState.TairyokuKeisan > 1 Then
                ' The method text is picked by Kaidate. Each case fills only the labels it shows
                ' and hides the rest, except Label算定方法１, which is already visible for every
                ' Kaidate.
                Label算定方法１.Visible = True
                If SharedState.Kaidate = 0 Then
                    ' One storey needs a single line, so it uses the same Messages.one() text as
                    ' the paths without an excluded floor.
                    Label算定方法１.Text = Messages.one()
                    Label算定方法２.Visible = False
                    Label算定方法３.Visible = False
                    Label算定方法４.Visible = False
                    Label算定方法５.Visible = False
                ElseIf SharedState.Kaidate = 1 Then
                    ' For two storeys the first two lines hold fixed texts, and the third holds
                    ' the worked storey-2 reduction.
                    Label算定方法１.Text = Messages.onf()
                    Label算定方法２.Text = Messages.ong()
                    ' The text ends with SumKoryoMenseki(2) × (1 − HituyoTAK(2) / HituyoTAK(1)).
                    ' For example, 10.00 × (1 − 30 / 40) = 2.50. HituyoTAK(1) must be nonzero for
                    ' this to give a finite number.
                    Label算定方法３.Text = Messages.onh() & Format(SharedState.SumKoryoMenseki(2), Messages.jqt()) & Messages.jzc() & CStr(SharedState.HituyoTAK(2)) & Messages.iky() & CStr(SharedState.HituyoTAK(1)) & Messages.jzd() & Format(SharedState.SumKoryoMenseki(2) * (1.0! - SharedState.HituyoTAK(2) / SharedState.HituyoTAK(1)), Messages.jqt())
                    Label算定方法２.Visible = True
                    Label算定方法３.Visible = True
                    Label算定方法４.Visible = False
                    Label算定方法５.Visible = False
                ElseIf SharedState.Kaidate = 2 Then
                    Label算定方法１.Text = Messages.oni()
                    Label算定方法２.Text = Messages.onj()
                    Label算定方法３.Text = Messages.ong()
                    Label算定方法４.Text = Messages.onk() & Format(SharedState.SumKoryoMenseki(2), Messages.jqt()) & Messages.jzc() & CStr(SharedState.HituyoTAK(2)) & Messages.iky() & CStr(SharedState.HituyoTAK(1)) & Messages.jzd() & Format(SharedState.SumKoryoMenseki(2) * (1.0! - SharedState.HituyoTAK(2) / SharedState.HituyoTAK(1)), Messages.jqt())
                    ' Storey 3 uses the ratio of HituyoTAK(3) to HituyoTAK(2). For example, 4.00 ×
                    ' (1 − 20 / 25) = 0.80. HituyoTAK(2) must be nonzero.
                    Label算定方法５.Text = Messages.onl() & Format(SharedState.SumKoryoMenseki(3), Messages.jqt()) & Messages.jzc() & CStr(SharedState.HituyoTAK(3)) & Messages.iky() & CStr(SharedState.HituyoTAK(2)) & Messages.jzd() & Format(SharedState.SumKoryoMenseki(3) * (1.0! - SharedState.HituyoTAK(3) / SharedState.HituyoTAK(2)), Messages.jqt())
                    Label算定方法２.Visible = True
                    Label算定方法３.Visible = True
                    Label算定方法４.Visible = True
                    Label算定方法５.Visible = True
                End If
                ' Showing these rows is what pushes the application row down to 301.
                FirstFloorReplacedExcludedUpDown.Visible = True
                DfFirstFloorReplacedExcludedLabel.Visible = True
                SecondFloorReplacedExcludedUpDown.Visible = True
                DfSecondFloorReplacedExcludedLabel.Visible = True
                Label108.Visible = True
                Label117.Visible = True
                ' Label74 and Label84 are enabled as well as shown, because the other
                ' excluded-floor path disables them when it hides them.
                Label74.Enabled = True
                Label84.Enabled = True
                Label74.Visible = True
                Label84.Visible = True
                ' The application row sits two 30-pixel rows below the 241 layout because both the
                ' excluded row and the replaced-excluded row are visible.
                Label75.Top = 301
                FirstFloorApplicationAreaLabel.Top = 301
                DfFirstFloorApplicationLabel.Top = 301
                SecondFloorApplicationAreaLabel.Top = 301
                DfSecondFloorApplicationLabel.Top = 301
                ThirdFloorApplicationAreaLabel.Top = 301
                LabelＤＦ３階申請床.Top = 301
            Else
                ' This path runs when an excluded floor exists but the switch is off or
                ' TairyokuKeisan is 1 or less. The replaced-excluded rows are hidden here, and the
                ' excluded rows stay visible.
                If SharedState.TairyokuKeisan > 1 Then
                    ' It is the same single-line method display as in the no-excluded-floor layout
                    ' with TairyokuKeisan above 1.
                    Label76.Visible = True
                    Label算定方法１.Visible = True
                    Label算定方法１.Text = Messages.one()
                Else
                    ' This is the same support-weight setup as in the no-excluded-floor branch
                    ' above. Changes to one copy must be mirrored in the other.
                    Group支持重量計算.Visible = True
                    Label76.Visible = False
                    Label算定方法１.Visible = False
                    Label算定方法３.Visible = False
                    Label算定方法４.Visible = False
                    Label算定方法５.Visible = False
                    Label支持１階面1.Text = ""
                    Label支持１階面2.Text = ""
                    Label支持１階面3.Text = ""
                    Label支持１階面4.Text = ""
                    Label支持１層面1.Text = ""
                    Label支持１層面2.Text = ""
                    Label支持１層面3.Text = ""
                    Label支持１層面4.Text = ""
                    Label支持２層面1.Text = ""
                    Label支持２層面2.Text = ""
                    Label支持２層面3.Text = ""
                    Label支持２層面4.Text = ""
                    Label支持３層面1.Text = ""
                    Label支持３層面2.Text = ""
                    Label支持３層面3.Text = ""
                    Label支持３層面4.Text = ""
                    Label支持１階面1.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                    Label支持１階面2.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                    Label支持１階面3.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                    Label支持１階面4.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                    Label支持１層面1.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                    Label支持１層面2.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                    Label支持１層面3.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                    Label支持１層面4.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                    Label支持２層面1.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                    Label支持２層面2.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                    Label支持２層面3.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                    Label支持２層面4.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                    Label支持３層面1.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                    Label支持３層面2.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                    Label支持３層面3.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                    Label支持３層面4.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                    ' The same column rule holds as in the first copy: only columns 7 and 8 of
                    ' storeys 1 and 2 and column 8 of storey 3 are written, and only when
                    ' positive.
                    If SharedState.SumKakuMenseki(1, 7) > 0 Then Label支持１層面3.Text = Format(SharedState.SumKakuMenseki(1, 7), Messages.ieo())
                    If SharedState.SumKakuMenseki(1, 8) > 0 Then Label支持１層面4.Text = Format(SharedState.SumKakuMenseki(1, 8), Messages.ieo())
                    If SharedState.SumKakuMenseki(2, 7) > 0 Then Label支持２層面3.Text = Format(SharedState.SumKakuMenseki(2, 7), Messages.ieo())
                    If SharedState.SumKakuMenseki(2, 8) > 0 Then Label支持２層面4.Text = Format(SharedState.SumKakuMenseki(2, 8), Messages.ieo())
                    If SharedState.SumKakuMenseki(3, 8) > 0 Then Label支持３層面4.Text = Format(SharedState.SumKakuMenseki(3, 8), Messages.ieo())
                    ' The same Kaidate greying follows the yellow fill as in the first copy.
                    If SharedState.Kaidate = 0 Then
                        Label支持３層面1.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                        Label支持３層面2.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                        Label支持３層面3.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                        Label支持３層面4.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                        Label支持２層面1.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                        Label支持２層面2.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                        Label支持２層面3.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                        Label支持２層面4.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                    ElseIf SharedState.Kaidate = 1 Then
                        Label支持３層面1.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                        Label支持３層面2.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                        Label支持３層面3.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                        Label支持３層面4.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                    ElseIf SharedState.Kaidate = 2 Then
                    End If
                End If
                Label算定方法２.Visible = False
                Label算定方法３.Visible = False
                Label算定方法４.Visible = False
                Label算定方法５.Visible = False
                ' The replaced-excluded spinners and labels are hidden but not disabled. Their
                ' Enabled state comes from the Kaidate blocks further down.
                FirstFloorReplacedExcludedUpDown.Visible = False
                DfFirstFloorReplacedExcludedLabel.Visible = False
                SecondFloorReplacedExcludedUpDown.Visible = False
                DfSecondFloorReplacedExcludedLabel.Visible = False
                Label108.Visible = False
                Label117.Visible = False
                ' Label74 and Label84 are disabled and hidden, which reverses what the switched
                ' path does.
                Label74.Enabled = False
                Label84.Enabled = False
                Label74.Visible = False
                Label84.Visible = False
                ' Excluded rows stay visible but replaced-excluded rows are hidden, so the
                ' application row sits one row below the 241 layout.
                Label75.Top = 271
                ' All seven application-row controls move to 271 together, so they stay level.
                FirstFloorApplicationAreaLabel.Top = 271
                DfFirstFloorApplicationLabel.Top = 271
                SecondFloorApplicationAreaLabel.Top = 271
                DfSecondFloorApplicationLabel.Top = 271
                ThirdFloorApplicationAreaLabel.Top = 271
                LabelＤＦ３階申請床.Top = 271
            End If
            ' Excluded rows for storeys 2 and 3 appear whenever an excluded floor exists, whether
            ' or not YukamensekiKoryoChk is on.
            Label73.Visible = True
            ' These are the same controls that the no-excluded-floor branch hides. Their Enabled
            ' state and colours are set later by the Kaidate blocks.
            Label81.Visible = True
            Label87.Visible = True
            SecondFloorExcludedUpDown.Visible = True
            DfSecondFloorExcludedLabel.Visible = True
            ThirdFloorExcludedUpDown.Visible = True
            DfThirdFloorExcludedLabel.Visible = True
        End If

        ' Only the storey-1 total is tested. When it is zero, every storey is cleared and
        ' disabled, even if storeys 2 or 3 carry area.
        If SharedState.SumYukaMenseki(1) = 0 Then
            '床面積が0のとき
            CheckＤＦ床面積.Checked = False
            ' The checkbox and the restore button stay disabled until storey 1 has a drawn area.
            CheckＤＦ床面積.Enabled = False
            ' Only the controls are cleared in this branch. The stored corrections and totals in
            ' SharedState keep the values they already held.
            ButtonＤＦ元.Enabled = False
            ' These three labels are enabled again per Kaidate in the other branch: Label83 for
            ' every layout, Label119 from two storeys up, and Label120 only for three storeys.
            Label83.Enabled = False
            Label119.Enabled = False
            Label120.Enabled = False
            ' Label76 is greyed here and set back to white in the other branch.
            Label76.Enabled = False
            Label76.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)

            Label算定方法１.Enabled = False
            Label算定方法２.Enabled = False
            ' Label67 is grey here and cyan when storey 1 has area.
            Label67.Enabled = False
            Label67.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Label68.Enabled = False
            Label69.Enabled = False
            Label70.Enabled = False
            Label71.Enabled = False
            Label72.Enabled = False
            Label73.Enabled = False
            ' Label75 moves with the application row, and it turns grey here and light yellow in
            ' the other branch.
            Label75.Enabled = False
            Label75.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)

            ' Every storey-1 spinner is disabled with its drawn label, including the
            ' replaced-excluded pair that the top of the method already disabled.
            FirstFloorAreaUpDown.Enabled = False
            DfFirstFloorAreaLabel.Enabled = False
            FirstFloorAtticUpDown.Enabled = False
            DfFirstFloorAtticLabel.Enabled = False
            FirstFloorBalconyUpDown.Enabled = False
            DfFirstFloorBalconyLabel.Enabled = False
            FirstFloorOverhangUpDown.Enabled = False
            DfFirstFloorOverhangLabel.Enabled = False
            FirstFloorPorchUpDown.Enabled = False
            DfFirstFloorPorchLabel.Enabled = False
            FirstFloorReplacedExcludedUpDown.Enabled = False
            DfFirstFloorReplacedExcludedLabel.Enabled = False
            FirstFloorApplicationAreaLabel.Enabled = False
            DfFirstFloorApplicationLabel.Enabled = False
            ' Grey backgrounds mark the whole storey as unavailable. The other branch repaints
            ' them per Kaidate.
            FirstFloorAreaUpDown.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            DfFirstFloorAreaLabel.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            FirstFloorAtticUpDown.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            DfFirstFloorAtticLabel.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            FirstFloorBalconyUpDown.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            DfFirstFloorBalconyLabel.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            FirstFloorOverhangUpDown.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            DfFirstFloorOverhangLabel.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            FirstFloorPorchUpDown.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            DfFirstFloorPorchLabel.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            FirstFloorReplacedExcludedUpDown.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            DfFirstFloorReplacedExcludedLabel.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            FirstFloorApplicationAreaLabel.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            DfFirstFloorApplicationLabel.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            ' The range is widened to 0..1000 before Value is reset to 0. A window left by an
            ' earlier pass (e.g. 52.31..52.39) would not contain 0, and NumericUpDown would throw.
            FirstFloorAreaUpDown.Minimum = 0
            ' The same 0 to 1000 widening is applied to every storey-1 spinner so that the Value
            ' resets below cannot fall outside the range.
            FirstFloorAtticUpDown.Minimum = 0
            FirstFloorBalconyUpDown.Minimum = 0
            FirstFloorOverhangUpDown.Minimum = 0
            FirstFloorPorchUpDown.Minimum = 0
            FirstFloorReplacedExcludedUpDown.Minimum = 0
            FirstFloorAreaUpDown.Maximum = 1000
            FirstFloorAtticUpDown.Maximum = 1000
            FirstFloorBalconyUpDown.Maximum = 1000
            FirstFloorOverhangUpDown.Maximum = 1000
            FirstFloorPorchUpDown.Maximum = 1000
            FirstFloorReplacedExcludedUpDown.Maximum = 1000
            ' Clearing both the spinner and its drawn label leaves no value from the previous plan
            ' on screen.
            FirstFloorAreaUpDown.Value = 0
            DfFirstFloorAreaLabel.Text = ""
            FirstFloorAtticUpDown.Value = 0
            DfFirstFloorAtticLabel.Text = ""
            FirstFloorBalconyUpDown.Value = 0
            DfFirstFloorBalconyLabel.Text = ""
            FirstFloorOverhangUpDown.Value = 0
            DfFirstFloorOverhangLabel.Text = ""
            FirstFloorPorchUpDown.Value = 0
            DfFirstFloorPorchLabel.Text = ""
            ' The replaced-excluded spinner is reset along with the others, even when it is
            ' hidden.
            FirstFloorReplacedExcludedUpDown.Value = 0
            DfFirstFloorReplacedExcludedLabel.Text = ""
            ' The application labels have no spinner. Clearing their Text is all they need.
            FirstFloorApplicationAreaLabel.Text = ""
            DfFirstFloorApplicationLabel.Text = ""

            ' Storey 2 goes through the same disable, grey, widen and reset steps as storey 1. It
            ' adds atrium and excluded rows and has no porch row.
            SecondFloorAreaUpDown.Enabled = False
            DfSecondFloorAreaLabel.Enabled = False
            SecondFloorAtticUpDown.Enabled = False
            DfSecondFloorAtticLabel.Enabled = False
            SecondFloorBalconyUpDown.Enabled = False
            DfSecondFloorBalconyLabel.Enabled = False
            SecondFloorOverhangUpDown.Enabled = False
            DfSecondFloorOverhangLabel.Enabled = False
            SecondFloorAtriumUpDown.Enabled = False
            DfSecondFloorAtriumLabel.Enabled = False
            SecondFloorExcludedUpDown.Enabled = False
            DfSecondFloorExcludedLabel.Enabled = False
            SecondFloorReplacedExcludedUpDown.Enabled = False
            DfSecondFloorReplacedExcludedLabel.Enabled = False
            SecondFloorApplicationAreaLabel.Enabled = False
            DfSecondFloorApplicationLabel.Enabled = False
            SecondFloorAreaUpDown.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            DfSecondFloorAreaLabel.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            SecondFloorAtticUpDown.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            DfSecondFloorAtticLabel.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            SecondFloorBalconyUpDown.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            DfSecondFloorBalconyLabel.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            SecondFloorOverhangUpDown.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            DfSecondFloorOverhangLabel.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            SecondFloorAtriumUpDown.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            DfSecondFloorAtriumLabel.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            SecondFloorExcludedUpDown.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            DfSecondFloorExcludedLabel.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            SecondFloorReplacedExcludedUpDown.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            DfSecondFloorReplacedExcludedLabel.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            SecondFloorApplicationAreaLabel.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            DfSecondFloorApplicationLabel.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            ' The range is widened before the Value resets for the same reason as on storey 1.
            SecondFloorAreaUpDown.Minimum = 0
            SecondFloorAtticUpDown.Minimum = 0
            SecondFloorBalconyUpDown.Minimum = 0
            SecondFloorOverhangUpDown.Minimum = 0
            SecondFloorAtriumUpDown.Minimum = 0
            SecondFloorExcludedUpDown.Minimum = 0
            SecondFloorReplacedExcludedUpDown.Minimum = 0
            SecondFloorAreaUpDown.Maximum = 1000
            SecondFloorAtticUpDown.Maximum = 1000
            SecondFloorBalconyUpDown.Maximum = 1000
            SecondFloorOverhangUpDown.Maximum = 1000
            SecondFloorAtriumUpDown.Maximum = 1000
            SecondFloorExcludedUpDown.Maximum = 1000
            SecondFloorReplacedExcludedUpDown.Maximum = 1000
            ' Each storey-2 spinner is set to 0 with its drawn label blanked.
            SecondFloorAreaUpDown.Value = 0
            DfSecondFloorAreaLabel.Text = ""
            SecondFloorAtticUpDown.Value = 0
            DfSecondFloorAtticLabel.Text = ""
            SecondFloorBalconyUpDown.Value = 0
            DfSecondFloorBalconyLabel.Text = ""
            SecondFloorOverhangUpDown.Value = 0
            DfSecondFloorOverhangLabel.Text = ""
            SecondFloorAtriumUpDown.Value = 0
            DfSecondFloorAtriumLabel.Text = ""
            SecondFloorExcludedUpDown.Value = 0
            DfSecondFloorExcludedLabel.Text = ""
            SecondFloorReplacedExcludedUpDown.Value = 0
            DfSecondFloorReplacedExcludedLabel.Text = ""
            SecondFloorApplicationAreaLabel.Text = ""
            DfSecondFloorApplicationLabel.Text = ""

            ' Storey 3 has only floor, attic, atrium and excluded spinners, plus the two
            ' application labels.
            ThirdFloorAreaUpDown.Enabled = False
            DfThirdFloorAreaLabel.Enabled = False
            ThirdFloorAtticUpDown.Enabled = False
            DfThirdFloorAtticLabel.Enabled = False
            ThirdFloorAtriumUpDown.Enabled = False
            DfThirdFloorAtriumLabel.Enabled = False
            ThirdFloorExcludedUpDown.Enabled = False
            DfThirdFloorExcludedLabel.Enabled = False
            ThirdFloorApplicationAreaLabel.Enabled = False
            LabelＤＦ３階申請床.Enabled = False
            ThirdFloorAreaUpDown.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            DfThirdFloorAreaLabel.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            ThirdFloorAtticUpDown.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            DfThirdFloorAtticLabel.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            ThirdFloorAtriumUpDown.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            DfThirdFloorAtriumLabel.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            ThirdFloorExcludedUpDown.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            DfThirdFloorExcludedLabel.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            ThirdFloorApplicationAreaLabel.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            LabelＤＦ３階申請床.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
            ' The range is widened before Value is set to 0, as for the lower storeys.
            ThirdFloorAreaUpDown.Minimum = 0
            ThirdFloorAtticUpDown.Minimum = 0
            ThirdFloorAtriumUpDown.Minimum = 0
            ThirdFloorExcludedUpDown.Minimum = 0
            ThirdFloorAreaUpDown.Maximum = 1000
            ThirdFloorAtticUpDown.Maximum = 1000
            ThirdFloorAtriumUpDown.Maximum = 1000
            ThirdFloorExcludedUpDown.Maximum = 1000
            ' With these resets, storey 3 is blank on screen as well.
            ThirdFloorAreaUpDown.Value = 0
            DfThirdFloorAreaLabel.Text = ""
            ThirdFloorAtticUpDown.Value = 0
            DfThirdFloorAtticLabel.Text = ""
            ThirdFloorAtriumUpDown.Value = 0
            DfThirdFloorAtriumLabel.Text = ""
            ThirdFloorExcludedUpDown.Value = 0
            DfThirdFloorExcludedLabel.Text = ""
            ThirdFloorApplicationAreaLabel.Text = ""
            LabelＤＦ３階申請床.Text = ""
        Else
            ' Everything disabled in the zero-area branch is enabled again here. Rows not present
            ' in the current Kaidate are disabled again further down.
            CheckＤＦ床面積.Enabled = True
            ' The restore button follows the same rule as the checkbox: it is usable whenever
            ' storey 1 has drawn area.
            ButtonＤＦ元.Enabled = True
            Label67.Enabled = True
            ' Label67 is cyan here, where the zero-area branch paints it grey.
            Label67.BackColor = Color.Cyan
            Label68.Enabled = True
            Label69.Enabled = True
            Label70.Enabled = True
            Label71.Enabled = True
            Label72.Enabled = True
            Label73.Enabled = True
            Label75.Enabled = True
            ' Label75 returns to the light yellow used for drawn values.
            Label75.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
            Label76.Enabled = True
            Label76.BackColor = Color.White
            Label算定方法１.Enabled = True
            Label算定方法２.Enabled = True
            ' Each Kaidate case enables only the rows its storeys have: porch on storey 1 only,
            ' balcony and overhang on storeys 1 and 2, atrium and excluded on storeys 2 and 3, and
            ' replaced-excluded on storeys 1 and 2.
            If SharedState.Kaidate = 0 Then
                ' Kaidate 0 enables only the first of the three heading labels.
                Label83.Enabled = True
                Label119.Enabled = False
                Label120.Enabled = False

                ' Only the storey-1 floor pair is enabled. The storey-2 and storey-3 pairs are
                ' disabled and greyed even if they hold values from an earlier layout.
                FirstFloorAreaUpDown.Enabled = True
                DfFirstFloorAreaLabel.Enabled = True
                SecondFloorAreaUpDown.Enabled = False
                DfSecondFloorAreaLabel.Enabled = False
                ThirdFloorAreaUpDown.Enabled = False
                DfThirdFloorAreaLabel.Enabled = False
                ' White marks an editable correction and light yellow (255, 255, 192) its drawn
                ' counterpart. Control grey marks a row outside this layout.
                FirstFloorAreaUpDown.BackColor = Color.White
                DfFirstFloorAreaLabel.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                SecondFloorAreaUpDown.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                DfSecondFloorAreaLabel.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                ThirdFloorAreaUpDown.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                DfThirdFloorAreaLabel.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)

                ' The attic rows follow the same pattern, with only storey 1 active.
                FirstFloorAtticUpDown.Enabled = True
                DfFirstFloorAtticLabel.Enabled = True
                SecondFloorAtticUpDown.Enabled = False
                DfSecondFloorAtticLabel.Enabled = False
                ThirdFloorAtticUpDown.Enabled = False
                DfThirdFloorAtticLabel.Enabled = False
                FirstFloorAtticUpDown.BackColor = Color.White
                DfFirstFloorAtticLabel.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                SecondFloorAtticUpDown.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                DfSecondFloorAtticLabel.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                ThirdFloorAtticUpDown.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                DfThirdFloorAtticLabel.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)

                ' With Kaidate 0, the balcony and overhang rows stay disabled even on storey 1.
                ' This matches the zeroed corrections further down.
                FirstFloorBalconyUpDown.Enabled = False
                DfFirstFloorBalconyLabel.Enabled = False
                SecondFloorBalconyUpDown.Enabled = False
                DfSecondFloorBalconyLabel.Enabled = False
                FirstFloorBalconyUpDown.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                DfFirstFloorBalconyLabel.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                SecondFloorBalconyUpDown.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                DfSecondFloorBalconyLabel.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)

                ' The overhang rows are disabled for the same reason as the balcony rows: Kaidate
                ' 0 zeroes both corrections.
                FirstFloorOverhangUpDown.Enabled = False
                DfFirstFloorOverhangLabel.Enabled = False
                SecondFloorOverhangUpDown.Enabled = False
                DfSecondFloorOverhangLabel.Enabled = False
                FirstFloorOverhangUpDown.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                DfFirstFloorOverhangLabel.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                SecondFloorOverhangUpDown.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                DfSecondFloorOverhangLabel.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)

                ' The porch row exists only for storey 1 and is enabled in every layout.
                FirstFloorPorchUpDown.Enabled = True
                DfFirstFloorPorchLabel.Enabled = True
                FirstFloorPorchUpDown.BackColor = Color.White
                DfFirstFloorPorchLabel.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))

                ' The atrium rows start at storey 2, so the one-storey layout disables them all.
                SecondFloorAtriumUpDown.Enabled = False
                DfSecondFloorAtriumLabel.Enabled = False
                ThirdFloorAtriumUpDown.Enabled = False
                DfThirdFloorAtriumLabel.Enabled = False
                SecondFloorAtriumUpDown.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                DfSecondFloorAtriumLabel.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                ThirdFloorAtriumUpDown.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                DfThirdFloorAtriumLabel.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)

                ' The excluded rows also start at storey 2. They may still be visible when an
                ' excluded floor sum exists, but they are disabled here.
                SecondFloorExcludedUpDown.Enabled = False
                DfSecondFloorExcludedLabel.Enabled = False
                ThirdFloorExcludedUpDown.Enabled = False
                DfThirdFloorExcludedLabel.Enabled = False
                SecondFloorExcludedUpDown.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                DfSecondFloorExcludedLabel.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                ThirdFloorExcludedUpDown.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                DfThirdFloorExcludedLabel.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)

                ' Kaidate 0 leaves every replaced-excluded row disabled.
                FirstFloorReplacedExcludedUpDown.Enabled = False
                DfFirstFloorReplacedExcludedLabel.Enabled = False
                SecondFloorReplacedExcludedUpDown.Enabled = False
                DfSecondFloorReplacedExcludedLabel.Enabled = False
                FirstFloorReplacedExcludedUpDown.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                DfFirstFloorReplacedExcludedLabel.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                SecondFloorReplacedExcludedUpDown.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                DfSecondFloorReplacedExcludedLabel.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)

                ' Only the storey-1 application pair is active. Its corrected label is white like
                ' an editable field, though it only shows a computed total.
                FirstFloorApplicationAreaLabel.Enabled = True
                DfFirstFloorApplicationLabel.Enabled = True
                SecondFloorApplicationAreaLabel.Enabled = False
                DfSecondFloorApplicationLabel.Enabled = False
                ThirdFloorApplicationAreaLabel.Enabled = False
                LabelＤＦ３階申請床.Enabled = False
                FirstFloorApplicationAreaLabel.BackColor = Color.White
                DfFirstFloorApplicationLabel.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                SecondFloorApplicationAreaLabel.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                DfSecondFloorApplicationLabel.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                ThirdFloorApplicationAreaLabel.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                LabelＤＦ３階申請床.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)

                ' Inside this branch SumYukaMenseki(1) is nonzero, so this test only skips a
                ' negative total. The rounding below reads SumYukaMensekiB(1), not the value
                ' tested here.
                If SharedState.SumYukaMenseki(1) > 0 Then
                    ' The drawn floor area is rounded up to the next 0.01 m² unless the excess
                    ' over a hundredth is under 0.001 m². For example, 52.345 gives 5234.5 + 0.9 =
                    ' 5235.4, so 52.35, while 52.3405 gives 5234.95, so 52.34. Every deduction
                    ' below is truncated instead.
                    floorAreas(1) = Fix(SharedState.SumYukaMensekiB(1) * 100.0! + 0.9) / 100
                    ' Deductions are cut to 0.01 m² by Fix, which drops the fraction. An attic of
                    ' 3.456 gives 345.6, then 345, so 3.45. The label shows the attic and
                    ' removed-attic sums together, and this value and the stored correction use
                    ' that same combined figure.
                    atticAreas(1) = Fix((SharedState.SumKoyauraMenseki(1) + SharedState.SumKoyauraSakujoMenseki(1)) * 100.0!) / 100.0!
                    ' Porch area is truncated like every other deduction. For example, 2.349
                    ' becomes 234.9, then 234, so 2.34.
                    porchAreas(1) = Fix(SharedState.SumPochMenseki(1) * 100.0!) / 100.0!
                    ' A rounded floor area of zero or less takes the Else path and forces the
                    ' correction to 0.
                    If floorAreas(1) > 0 Then
                        ' A stored correction must stay within ±0.04 m² of the rounded drawn
                        ' value. The spinner gets the same window below. Without this clamp,
                        ' setting the spinner's Value could fall outside Minimum..Maximum, and
                        ' NumericUpDown throws ArgumentOutOfRangeException then. Example: a drawn
                        ' 52.35 with a stored 52.50 gives 52.39.
                        If SharedState.TyokuYukaMenseki(1) > floorAreas(1) + 0.04 Then
                            SharedState.TyokuYukaMenseki(1) = floorAreas(1) + 0.04
                        End If
                        ' This is the lower bound of the same window. A drawn 52.35 with a stored
                        ' 52.20 becomes 52.31.
                        If SharedState.TyokuYukaMenseki(1) < floorAreas(1) - 0.04 Then
                            SharedState.TyokuYukaMenseki(1) = floorAreas(1) - 0.04
                        End If
                    Else
                        ' With no drawn area there is nothing to correct, so the correction is
                        ' forced to 0 whatever was stored.
                        SharedState.TyokuYukaMenseki(1) = 0
                    End If
                    ' The attic is clamped against the combined attic and removed-attic figure. A
                    ' drawn 3.45 with a stored 3.60 becomes 3.49.
                    If atticAreas(1) > 0 Then
                        If SharedState.TyokuKoyaMenseki(1) > atticAreas(1) + 0.04 Then
                            SharedState.TyokuKoyaMenseki(1) = atticAreas(1) + 0.04
                        End If
                        If SharedState.TyokuKoyaMenseki(1) < atticAreas(1) - 0.04 Then
                            SharedState.TyokuKoyaMenseki(1) = atticAreas(1) - 0.04
                        End If
                    Else
                        ' With no attic area, the stored attic correction is zeroed, so it can
                        ' neither enter the application total nor fall outside the −0.04..0.04
                        ' window of the disabled spinner.
                        SharedState.TyokuKoyaMenseki(1) = 0
                    End If
                    ' The porch uses the same ±0.04 clamp. A drawn 2.34 allows corrections from
                    ' 2.30 to 2.38.
                    If porchAreas(1) > 0 Then
                        If SharedState.TyokuPochMenseki(1) > porchAreas(1) + 0.04 Then
                            SharedState.TyokuPochMenseki(1) = porchAreas(1) + 0.04
                        End If
                        If SharedState.TyokuPochMenseki(1) < porchAreas(1) - 0.04 Then
                            SharedState.TyokuPochMenseki(1) = porchAreas(1) - 0.04
                        End If
                    Else
                        SharedState.TyokuPochMenseki(1) = 0
                    End If
                    '修正時は、数値の変化をともなった行為発生行為変更のときだけ自動算定する
                    If Not SharedState.TyokuYukaMensekiChk Then
                        ' With TyokuYukaMensekiChk off, the clamped values above are thrown away
                        ' and every correction simply follows the drawn value, so no field is
                        ' highlighted. With it on, the clamped corrections are kept and compared
                        ' instead.
                        SharedState.TyokuYukaMenseki(1) = floorAreas(1)
                        ' In this reset, the attic correction takes the truncated combined attic
                        ' value, not the raw sums.
                        SharedState.TyokuKoyaMenseki(1) = atticAreas(1)
                        ' After this reset, every storey-1 correction equals its drawn value. The
                        ' cyan checks in the Else part therefore never run in this path.
                        SharedState.TyokuPochMenseki(1) = porchAreas(1)
                    Else
                        ' Light cyan (192, 255, 255) marks a field whose kept correction differs
                        ' from the drawn value. It overrides the white set for this Kaidate
                        ' earlier in the branch.
                        If SharedState.TyokuYukaMenseki(1) <> floorAreas(1) Then FirstFloorAreaUpDown.BackColor = Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
                        ' The comparison uses the clamped value. A stored 3.60 against a drawn
                        ' 3.45 becomes 3.49 and still differs, so the attic field turns cyan.
                        If SharedState.TyokuKoyaMenseki(1) <> atticAreas(1) Then FirstFloorAtticUpDown.BackColor = Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
                        If SharedState.TyokuPochMenseki(1) <> porchAreas(1) Then FirstFloorPorchUpDown.BackColor = Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
                    End If

                    ' In the one-storey layout the balcony and overhang spinners are disabled, so
                    ' their corrections are zeroed and left out. Example: 60.00 floor − 5.00 attic
                    ' − 2.00 porch = 53.00 m². The drawn total in SumSinseiMenseki(1) still
                    ' subtracts SumBalMenseki(1) and SumOHMenseki(1).
                    SharedState.TyokuSinseiMenseki(1) = SharedState.TyokuYukaMenseki(1) - SharedState.TyokuKoyaMenseki(1) - SharedState.TyokuPochMenseki(1)
                    SharedState.TyokuBalMenseki(1) = 0
                    ' The overhang correction is zeroed for the same reason as the balcony
                    ' correction.
                    SharedState.TyokuOHMenseki(1) = 0

                    ' Lowering each Minimum to 0 here resets the low end before the new window is
                    ' set a few steps below.
                    FirstFloorAreaUpDown.Minimum = 0
                    FirstFloorAtticUpDown.Minimum = 0
                    FirstFloorPorchUpDown.Minimum = 0
                    ' A spinner whose drawn value is zero is disabled, overriding the Enabled =
                    ' True set for this Kaidate above. Its correction was already forced to 0 by
                    ' the clamp.
                    If floorAreas(1) > 0 Then
                    Else
                        ' Only the spinner is disabled. Its drawn label stays enabled and still
                        ' shows the unrounded sum.
                        FirstFloorAreaUpDown.Enabled = False
                    End If
                    If atticAreas(1) > 0 Then
                    Else
                        FirstFloorAtticUpDown.Enabled = False
                    End If
                    If porchAreas(1) > 0 Then
                    Else
                        FirstFloorPorchUpDown.Enabled = False
                    End If
                    ' The spinner window is the drawn value ±0.04, e.g. 52.31 to 52.39 for a drawn
                    ' 52.35. NumericUpDown raises Maximum when a new Minimum exceeds it, so moving
                    ' the window upward does not throw. A zero drawn value gives −0.04 to 0.04 on
                    ' a disabled spinner.
                    FirstFloorAreaUpDown.Minimum = floorAreas(1) - 0.04
                    FirstFloorAtticUpDown.Minimum = atticAreas(1) - 0.04
                    FirstFloorPorchUpDown.Minimum = porchAreas(1) - 0.04
                    FirstFloorAreaUpDown.Maximum = floorAreas(1) + 0.04
                    FirstFloorAtticUpDown.Maximum = atticAreas(1) + 0.04
                    FirstFloorPorchUpDown.Maximum = porchAreas(1) + 0.04
                    ' Value is set only after the window is in place, because it must lie inside
                    ' Minimum..Maximum. The clamp above keeps the stored correction inside that
                    ' same window.
                    FirstFloorAreaUpDown.Value = SharedState.TyokuYukaMenseki(1)
                    FirstFloorAtticUpDown.Value = SharedState.TyokuKoyaMenseki(1)
                    ' The porch Value is loaded last. It already lies inside its window through
                    ' the clamp or the reset above.
                    FirstFloorPorchUpDown.Value = SharedState.TyokuPochMenseki(1)
                    ' Corrected values are formatted with ieo and drawn values with jqt.
                    FirstFloorApplicationAreaLabel.Text = Format(SharedState.TyokuSinseiMenseki(1), Messages.ieo())
                    ' The drawn-value labels are formatted from the unrounded sums, not from the
                    ' rounded arrays the spinners use.
                    DfFirstFloorAreaLabel.Text = Format(SharedState.SumYukaMensekiB(1), Messages.jqt())
                    ' The drawn attic label shows the two attic sums added together, matching the
                    ' combined value the spinner and correction use.
                    DfFirstFloorAtticLabel.Text = Format(SharedState.SumKoyauraMenseki(1) + SharedState.SumKoyauraSakujoMenseki(1), Messages.jqt())
                    DfFirstFloorPorchLabel.Text = Format(SharedState.SumPochMenseki(1), Messages.jqt())
                    ' The drawn application label shows SumSinseiMenseki(1), computed at the top
                    ' of the method, so it may include the balcony, overhang and replaced terms
                    ' that the corrected one-storey total leaves out.
                    DfFirstFloorApplicationLabel.Text = Format(SharedState.SumSinseiMenseki(1), Messages.jqt())
                End If
            ElseIf SharedState.Kaidate = 1 Then
                ' Two storeys enable Label83 and Label119 but not Label120.
                Label83.Enabled = True
                Label119.Enabled = True
                Label120.Enabled = False

                ' The floor pairs of storeys 1 and 2 are enabled and storey 3 is greyed. The attic
                ' rows that follow use the same split.
                FirstFloorAreaUpDown.Enabled = True
                DfFirstFloorAreaLabel.Enabled = True
                SecondFloorAreaUpDown.Enabled = True
                DfSecondFloorAreaLabel.Enabled = True
                ThirdFloorAreaUpDown.Enabled = False
                DfThirdFloorAreaLabel.Enabled = False
                FirstFloorAreaUpDown.BackColor = Color.White
                DfFirstFloorAreaLabel.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                SecondFloorAreaUpDown.BackColor = Color.White
                DfSecondFloorAreaLabel.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                ThirdFloorAreaUpDown.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                DfThirdFloorAreaLabel.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)

                FirstFloorAtticUpDown.Enabled = True
                DfFirstFloorAtticLabel.Enabled = True
                SecondFloorAtticUpDown.Enabled = True
                DfSecondFloorAtticLabel.Enabled = True
                ThirdFloorAtticUpDown.Enabled = False
                DfThirdFloorAtticLabel.Enabled = False
                FirstFloorAtticUpDown.BackColor = Color.White
                DfFirstFloorAtticLabel.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                SecondFloorAtticUpDown.BackColor = Color.White
                DfSecondFloorAtticLabel.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                ThirdFloorAtticUpDown.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                DfThirdFloorAtticLabel.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)

                ' In the two-storey layout, balcony and overhang are editable on storey 1 only.
                FirstFloorBalconyUpDown.Enabled = True
                DfFirstFloorBalconyLabel.Enabled = True
                SecondFloorBalconyUpDown.Enabled = False
                DfSecondFloorBalconyLabel.Enabled = False
                FirstFloorBalconyUpDown.BackColor = Color.White
                DfFirstFloorBalconyLabel.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                SecondFloorBalconyUpDown.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                DfSecondFloorBalconyLabel.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)

                FirstFloorOverhangUpDown.Enabled = True
                DfFirstFloorOverhangLabel.Enabled = True
                SecondFloorOverhangUpDown.Enabled = False
                DfSecondFloorOverhangLabel.Enabled = False
                FirstFloorOverhangUpDown.BackColor = Color.White
                DfFirstFloorOverhangLabel.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                SecondFloorOverhangUpDown.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                DfSecondFloorOverhangLabel.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)

                ' The porch row is storey 1 only, as in every layout.
                FirstFloorPorchUpDown.Enabled = True
                DfFirstFloorPorchLabel.Enabled = True
                FirstFloorPorchUpDown.BackColor = Color.White
                DfFirstFloorPorchLabel.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))

                ' Atrium and excluded rows are active on storey 2 only. Storey 3 is greyed.
                SecondFloorAtriumUpDown.Enabled = True
                DfSecondFloorAtriumLabel.Enabled = True
                ThirdFloorAtriumUpDown.Enabled = False
                DfThirdFloorAtriumLabel.Enabled = False
                SecondFloorAtriumUpDown.BackColor = Color.White
                DfSecondFloorAtriumLabel.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                ThirdFloorAtriumUpDown.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                DfThirdFloorAtriumLabel.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)

                SecondFloorExcludedUpDown.Enabled = True
                DfSecondFloorExcludedLabel.Enabled = True
                ThirdFloorExcludedUpDown.Enabled = False
                DfThirdFloorExcludedLabel.Enabled = False
                SecondFloorExcludedUpDown.BackColor = Color.White
                DfSecondFloorExcludedLabel.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                ThirdFloorExcludedUpDown.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                DfThirdFloorExcludedLabel.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)

                ' The storey-1 replaced-excluded row is enabled here whatever the switch says. The
                ' top of the method has already hidden it when the switch path is not taken.
                FirstFloorReplacedExcludedUpDown.Enabled = True
                DfFirstFloorReplacedExcludedLabel.Enabled = True
                SecondFloorReplacedExcludedUpDown.Enabled = False
                DfSecondFloorReplacedExcludedLabel.Enabled = False
                FirstFloorReplacedExcludedUpDown.BackColor = Color.White
                DfFirstFloorReplacedExcludedLabel.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                SecondFloorReplacedExcludedUpDown.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                DfSecondFloorReplacedExcludedLabel.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)

                ' Both lower application pairs are active, and storey 3 is greyed.
                FirstFloorApplicationAreaLabel.Enabled = True
                DfFirstFloorApplicationLabel.Enabled = True
                SecondFloorApplicationAreaLabel.Enabled = True
                DfSecondFloorApplicationLabel.Enabled = True
                ThirdFloorApplicationAreaLabel.Enabled = False
                LabelＤＦ３階申請床.Enabled = False
                FirstFloorApplicationAreaLabel.BackColor = Color.White
                DfFirstFloorApplicationLabel.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                SecondFloorApplicationAreaLabel.BackColor = Color.White
                DfSecondFloorApplicationLabel.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                ThirdFloorApplicationAreaLabel.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)
                LabelＤＦ３階申請床.BackColor = Color.FromKnownColor(System.Drawing.KnownColor.Control)

                If SharedState.SumYukaMenseki(1) > 0 Then
                    ' This uses the same rounding as the one-storey case, now also for balcony,
                    ' overhang and replaced-excluded areas.
                    floorAreas(1) = Fix(SharedState.SumYukaMensekiB(1) * 100.0! + 0.9) / 100
                    atticAreas(1) = Fix((SharedState.SumKoyauraMenseki(1) + SharedState.SumKoyauraSakujoMenseki(1)) * 100.0!) / 100.0!
                    balconyAreas(1) = Fix(SharedState.SumBalMenseki(1) * 100.0!) / 100.0!
                    overhangAreas(1) = Fix(SharedState.SumOHMenseki(1) * 100.0!) / 100.0!
                    porchAreas(1) = Fix(SharedState.SumPochMenseki(1) * 100.0!) / 100.0!
                    ' The replaced-excluded area is truncated like any deduction, even though it
                    ' is added to the total rather than subtracted.
                    replacedAreas(1) = Fix(SharedState.SumKoryoHoseiMenseki(1) * 100.0!) / 100.0!
                    If floorAreas(1) > 0 Then
                        ' This is the same ±0.04 clamp as in the one-storey case, with a zero
                        ' drawn value forcing the correction to 0.
                        If SharedState.TyokuYukaMenseki(1) > floorAreas(1) + 0.04 Then
                            SharedState.TyokuYukaMenseki(1) = floorAreas(1) + 0.04
                        End If
                        If SharedState.TyokuYukaMenseki(1) < floorAreas(1) - 0.04 Then
                            SharedState.TyokuYukaMenseki(1) = floorAreas(1) - 0.04
                        End If
                    Else
                        SharedState.TyokuYukaMenseki(1) = 0
                    End If
                    If atticAreas(1) > 0 Then
                        If SharedState.TyokuKoyaMenseki(1) > atticAreas(1) + 0.04 Then
                            SharedState.TyokuKoyaMenseki(1) = atticAreas(1) + 0.04
                        End If
                        If SharedState.TyokuKoyaMenseki(1) < atticAreas(1) - 0.04 Then
                            SharedState.TyokuKoyaMenseki(1) = atticAreas(1) - 0.04
                        End If
                    Else
                        SharedState.TyokuKoyaMenseki(1) = 0
                    End If
                    ' The balcony clamp works like the floor clamp. A drawn 4.00 with a stored
                    ' 3.90 becomes 3.96.
                    If balconyAreas(1) > 0 Then
                        If SharedState.TyokuBalMenseki(1) > balconyAreas(1) + 0.04 Then
                            SharedState.TyokuBalMenseki(1) = balconyAreas(1) + 0.04
                        End If
                        If SharedState.TyokuBalMenseki(1) < balconyAreas(1) - 0.04 Then
                            SharedState.TyokuBalMenseki(1) = balconyAreas(1) - 0.04
                        End If
                    Else
                        SharedState.TyokuBalMenseki(1) = 0
                    End If
                    ' The overhang clamp works the same way, with a zero drawn value forcing the
                    ' correction to 0.
                    If overhangAreas(1) > 0 Then
                        If SharedState.TyokuOHMenseki(1) > overhangAreas(1) + 0.04 Then
                            SharedState.TyokuOHMenseki(1) = overhangAreas(1) + 0.04
                        End If
                        If SharedState.TyokuOHMenseki(1) < overhangAreas(1) - 0.04 Then
                            SharedState.TyokuOHMenseki(1) = overhangAreas(1) - 0.04
                        End If
                    Else
                        SharedState.TyokuOHMenseki(1) = 0
                    End If
                    If porchAreas(1) > 0 Then
                        ' The porch clamp checks against the same drawn porch value ±0.04 that the
                        ' porch spinner gets further down.
                        If SharedState.TyokuPochMenseki(1) > Val(porchAreas(1)) + 0.04 Then
                            SharedState.TyokuPochMenseki(1) = Val(porchAreas(1)) + 0.04
                        End If
                        If SharedState.TyokuPochMenseki(1) < Val(porchAreas(1)) - 0.04 Then
                            SharedState.TyokuPochMenseki(1) = Val(porchAreas(1)) - 0.04
                        End If
                    Else
                        SharedState.TyokuPochMenseki(1) = 0
                    End If
                    ' The replaced-excluded correction is clamped even when YukamensekiKoryoChk is
                    ' off. In that case this method neither loads it into a spinner nor adds it to
                    ' the application area.
                    If replacedAreas(1) > 0 Then
                        If SharedState.TyokuKoryoHoseiMenseki(1) > replacedAreas(1) + 0.04 Then
                            SharedState.TyokuKoryoHoseiMenseki(1) = replacedAreas(1) + 0.04
                        End If
                        If SharedState.TyokuKoryoHoseiMenseki(1) < replacedAreas(1) - 0.04 Then
                            SharedState.TyokuKoryoHoseiMenseki(1) = replacedAreas(1) - 0.04
                        End If
                    Else
                        SharedState.TyokuKoryoHoseiMenseki(1) = 0
                    End If
                    '修正時は、数値の変化をともなった行為発生行為変更のときだけ自動算定する
                    If Not SharedState.TyokuYukaMensekiChk Then
                        ' The replaced-excluded correction is not reset in this block. That reset
                        ' happens further down, and only when YukamensekiKoryoChk is on.
                        SharedState.TyokuYukaMenseki(1) = floorAreas(1)
                        SharedState.TyokuKoyaMenseki(1) = atticAreas(1)
                        ' Unlike the one-storey layout, balcony and overhang corrections follow
                        ' their drawn values here instead of being zeroed.
                        SharedState.TyokuBalMenseki(1) = balconyAreas(1)
                        SharedState.TyokuOHMenseki(1) = overhangAreas(1)
                        SharedState.TyokuPochMenseki(1) = porchAreas(1)
                    Else
                        ' No replaced-excluded spinner is ever painted cyan by this method, even
                        ' when its kept correction differs from the drawn value.
                        If SharedState.TyokuYukaMenseki(1) <> floorAreas(1) Then FirstFloorAreaUpDown.BackColor = Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
                        If SharedState.TyokuKoyaMenseki(1) <> atticAreas(1) Then FirstFloorAtticUpDown.BackColor = Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
                        If SharedState.TyokuBalMenseki(1) <> balconyAreas(1) Then FirstFloorBalconyUpDown.BackColor = Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
                        If SharedState.TyokuOHMenseki(1) <> overhangAreas(1) Then FirstFloorOverhangUpDown.BackColor = Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
                        If SharedState.TyokuPochMenseki(1) <> porchAreas(1) Then FirstFloorPorchUpDown.BackColor = Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
                    End If

                    ' With YukamensekiKoryoChk on, the replaced-excluded correction is added to
                    ' the application area. Its spinner gets the same ±0.04 window as the others.
                    If SharedState.YukamensekiKoryoChk Then
                        ' A zero replaced area disables the spinner. The clamp has already forced
                        ' its correction to 0, which fits the −0.04..0.04 window.
                        If replacedAreas(1) > 0 Then
                        Else
                            FirstFloorReplacedExcludedUpDown.Enabled = False
                        End If
                        FirstFloorReplacedExcludedUpDown.Minimum = replacedAreas(1) - 0.04
                        FirstFloorReplacedExcludedUpDown.Maximum = replacedAreas(1) + 0.04
                        ' The correction is reset to the drawn value only when TyokuYukaMensekiChk
                        ' is off, mirroring the reset block above.
                        If Not SharedState.TyokuYukaMensekiChk Then
                            SharedState.TyokuKoryoHoseiMenseki(1) = replacedAreas(1)
                        End If
                        ' Value is set after the window so a stored correction outside the
                        ' previous range cannot make NumericUpDown throw.
                        FirstFloorReplacedExcludedUpDown.Value = SharedState.TyokuKoryoHoseiMenseki(1)
                        ' The drawn replaced-excluded label is written only in this switched path.
                        ' Otherwise it keeps whatever text it held before.
                        DfFirstFloorReplacedExcludedLabel.Text = Format(SharedState.SumKoryoHoseiMenseki(1), Messages.jqt())
                        ' Example: 80.00 floor − 4.00 balcony − 6.00 attic − 2.00 overhang − 3.00
                        ' porch + 1.50 replaced = 66.50 m².
                        SharedState.TyokuSinseiMenseki(1) = SharedState.TyokuYukaMenseki(1) - SharedState.TyokuBalMenseki(1) - SharedState.TyokuKoyaMenseki(1) - SharedState.TyokuOHMenseki(1) - SharedState.TyokuPochMenseki(1) + SharedState.TyokuKoryoHoseiMenseki(1)
                    Else
                        ' Without YukamensekiKoryoChk the replaced-excluded correction is left out
                        ' entirely, whatever value it holds.
                        SharedState.TyokuSinseiMenseki(1) = SharedState.TyokuYukaMenseki(1) - SharedState.TyokuBalMenseki(1) - SharedState.TyokuKoyaMenseki(1) - SharedState.TyokuOHMenseki(1) - SharedState.TyokuPochMenseki(1)
                    End If
                    ' Minima are lowered first; the final window is set after the Enabled checks.
                    FirstFloorAreaUpDown.Minimum = 0
                    FirstFloorAtticUpDown.Minimum = 0
                    FirstFloorBalconyUpDown.Minimum = 0
                    FirstFloorOverhangUpDown.Minimum = 0
                    FirstFloorPorchUpDown.Minimum = 0
                    ' Each zero-valued row disables its spinner only. These checks follow the
                    ' Enabled = True set for Kaidate 1 above.
                    If floorAreas(1) > 0 Then
                    Else
                        FirstFloorAreaUpDown.Enabled = False
                    End If
                    If atticAreas(1) > 0 Then
                    Else
                        FirstFloorAtticUpDown.Enabled = False
                    End If
                    If balconyAreas(1) > 0 Then
                    Else
                        FirstFloorBalconyUpDown.Enabled = False
                    End If
                    If overhangAreas(1) > 0 Then
                    Else
                        FirstFloorOverhangUpDown.Enabled = False
                    End If
                    If porchAreas(1) > 0 Then
                    Else
                        FirstFloorPorchUpDown.Enabled = False
                    End If
                    ' Each spinner gets a ±0.04 window around its own drawn value.
                    FirstFloorAreaUpDown.Minimum = floorAreas(1) - 0.04
                    FirstFloorAtticUpDown.Minimum = atticAreas(1) - 0.04
                    FirstFloorBalconyUpDown.Minimum = balconyAreas(1) - 0.04
                    FirstFloorOverhangUpDown.Minimum = overhangAreas(1) - 0.04
                    FirstFloorPorchUpDown.Minimum = porchAreas(1) - 0.04
                    FirstFloorAreaUpDown.Maximum = floorAreas(1) + 0.04
                    FirstFloorAtticUpDown.Maximum = atticAreas(1) + 0.04
                    FirstFloorBalconyUpDown.Maximum = balconyAreas(1) + 0.04
                    FirstFloorOverhangUpDown.Maximum = overhangAreas(1) + 0.04
                    FirstFloorPorchUpDown.Maximum = porchAreas(1) + 0.04
                    ' Every value set here already lies inside its window, either through the
                    ' clamp or because it equals the drawn value.
                    FirstFloorAreaUpDown.Value = SharedState.TyokuYukaMenseki(1)
                    FirstFloorAtticUpDown.Value = SharedState.TyokuKoyaMenseki(1)
                    FirstFloorBalconyUpDown.Value = SharedState.TyokuBalMenseki(1)
                    FirstFloorOverhangUpDown.Value = SharedState.TyokuOHMenseki(1)
                    FirstFloorPorchUpDown.Value = SharedState.TyokuPochMenseki(1)
                    ' The corrected total is formatted with ieo, like the other application
                    ' labels.
                    FirstFloorApplicationAreaLabel.Text = Format(SharedState.TyokuSinseiMenseki(1), Messages.ieo())
                    DfFirstFloorAreaLabel.Text = Format(SharedState.SumYukaMensekiB(1), Messages.jqt())
                    DfFirstFloorAtticLabel.Text = Format(SharedState.SumKoyauraMenseki(1) + SharedState.SumKoyauraSakujoMenseki(1), Messages.jqt())
                    ' The balcony and overhang drawn labels are filled in the two- and
                    ' three-storey layouts only.
                    DfFirstFloorBalconyLabel.Text = Format(SharedState.SumBalMenseki(1), Messages.jqt())
                    DfFirstFloorOverhangLabel.Text = Format(SharedState.SumOHMenseki(1), Messages.jqt())
                    DfFirstFloorPorchLabel.Text = Format(SharedState.SumPochMenseki(1), Messages.jqt())
                    ' The drawn total here comes from SumSinseiMenseki(1) at the top of the
                    ' method, which adds the replaced term only when the switch is on and
                    ' TairyokuKeisan exceeds 1.
                    DfFirstFloorApplicationLabel.Text = Format(SharedState.SumSinseiMenseki(1), Messages.jqt())
                End If
                ' Storey 2 in the two-storey layout has only floor, attic, atrium and excluded
                ' spinners.
                If SharedState.SumYukaMenseki(2) > 0 Then
                    ' Storey 2 uses the same round-up for the floor and truncation for the
                    ' deductions as storey 1. For example, 70.012 gives 7001.2 + 0.9 = 7002.1, so
                    ' 70.02.
                    floorAreas(2) = Fix(SharedState.SumYukaMensekiB(2) * 100.0! + 0.9) / 100
                    atticAreas(2) = Fix((SharedState.SumKoyauraMenseki(2) + SharedState.SumKoyauraSakujoMenseki(2)) * 100.0!) / 100.0!
                    ' The atrium area is truncated to 0.01 m². For example, 4.567 gives 4.56.
                    atriumAreas(2) = Fix(SharedState.SumHukiMenseki(2) * 100.0!) / 100.0!
                    ' The excluded area is truncated the same way. Its correction is subtracted
                    ' only when YukamensekiKoryoChk is on.
                    excludedAreas(2) = Fix(SharedState.SumKoryoMenseki(2) * 100.0!) / 100.0!
                    If floorAreas(2) > 0 Then
                        ' This is the same ±0.04 clamp as for storey 1.
                        If SharedState.TyokuYukaMenseki(2) > floorAreas(2) + 0.04 Then
                            SharedState.TyokuYukaMenseki(2) = floorAreas(2) + 0.04
                        End If
                        If SharedState.TyokuYukaMenseki(2) < floorAreas(2) - 0.04 Then
                            SharedState.TyokuYukaMenseki(2) = floorAreas(2) - 0.04
                        End If
                    Else
                        ' With no rounded floor area on storey 2, its correction is forced to 0.
                        SharedState.TyokuYukaMenseki(2) = 0
                    End If
                    If atticAreas(2) > 0 Then
                        If SharedState.TyokuKoyaMenseki(2) > atticAreas(2) + 0.04 Then
                            SharedState.TyokuKoyaMenseki(2) = atticAreas(2) + 0.04
                        End If
                        If SharedState.TyokuKoyaMenseki(2) < atticAreas(2) - 0.04 Then
                            SharedState.TyokuKoyaMenseki(2) = atticAreas(2) - 0.04
                        End If
                    Else
                        SharedState.TyokuKoyaMenseki(2) = 0
                    End If
                    ' The atrium clamp keeps the correction within ±0.04 of the truncated atrium
                    ' value.
                    If atriumAreas(2) > 0 Then
                        If SharedState.TyokuHukiMenseki(2) > atriumAreas(2) + 0.04 Then
                            SharedState.TyokuHukiMenseki(2) = atriumAreas(2) + 0.04
                        End If
                        If SharedState.TyokuHukiMenseki(2) < atriumAreas(2) - 0.04 Then
                            SharedState.TyokuHukiMenseki(2) = atriumAreas(2) - 0.04
                        End If
                    Else
                        SharedState.TyokuHukiMenseki(2) = 0
                    End If
                    ' The excluded clamp runs whether or not YukamensekiKoryoChk is on. The switch
                    ' only decides whether the value enters the total.
                    If excludedAreas(2) > 0 Then
                        If SharedState.TyokuKoryoMenseki(2) > excludedAreas(2) + 0.04 Then
                            SharedState.TyokuKoryoMenseki(2) = excludedAreas(2) + 0.04
                        End If
                        If SharedState.TyokuKoryoMenseki(2) < excludedAreas(2) - 0.04 Then
                            SharedState.TyokuKoryoMenseki(2) = excludedAreas(2) - 0.04
                        End If
                    Else
                        SharedState.TyokuKoryoMenseki(2) = 0
                    End If
                    '修正時は、数値の変化をともなった行為発生行為変更のときだけ自動算定する
                    If Not SharedState.TyokuYukaMensekiChk Then
                        ' With TyokuYukaMensekiChk off, all four storey-2 corrections follow their
                        ' drawn values, so no storey-2 field is highlighted.
                        SharedState.TyokuYukaMenseki(2) = floorAreas(2)
                        SharedState.TyokuKoyaMenseki(2) = atticAreas(2)
                        SharedState.TyokuHukiMenseki(2) = atriumAreas(2)
                        SharedState.TyokuKoryoMenseki(2) = excludedAreas(2)
                    Else
                        ' Each kept correction that differs from its truncated or rounded drawn
                        ' value paints its spinner light cyan over the white set above.
                        If SharedState.TyokuYukaMenseki(2) <> floorAreas(2) Then SecondFloorAreaUpDown.BackColor = Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
                        If SharedState.TyokuKoyaMenseki(2) <> atticAreas(2) Then SecondFloorAtticUpDown.BackColor = Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
                        If SharedState.TyokuHukiMenseki(2) <> atriumAreas(2) Then SecondFloorAtriumUpDown.BackColor = Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
                        If SharedState.TyokuKoryoMenseki(2) <> excludedAreas(2) Then SecondFloorExcludedUpDown.BackColor = Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
                    End If

                    If SharedState.YukamensekiKoryoChk Then
                        ' With YukamensekiKoryoChk on, the corrected excluded area of storey 2 is
                        ' subtracted too. This layout adds no replaced-excluded term for storey 2.
                        SharedState.TyokuSinseiMenseki(2) = SharedState.TyokuYukaMenseki(2) - SharedState.TyokuKoryoMenseki(2) - SharedState.TyokuBalMenseki(2) - SharedState.TyokuKoyaMenseki(2) - SharedState.TyokuOHMenseki(2) - SharedState.TyokuHukiMenseki(2)
                    Else
                        ' Without the switch, the excluded correction is left out. For example, 70
                        ' − 5 attic − 4 atrium = 61 m², with the balcony and overhang corrections
                        ' adding whatever they hold.
                        SharedState.TyokuSinseiMenseki(2) = SharedState.TyokuYukaMenseki(2) - SharedState.TyokuBalMenseki(2) - SharedState.TyokuKoyaMenseki(2) - SharedState.TyokuOHMenseki(2) - SharedState.TyokuHukiMenseki(2)
                    End If

                    ' Minima are lowered first; the final window is set after the Enabled checks.
                    SecondFloorAreaUpDown.Minimum = 0
                    SecondFloorAtticUpDown.Minimum = 0
                    SecondFloorAtriumUpDown.Minimum = 0
                    SecondFloorExcludedUpDown.Minimum = 0
                    ' A zero drawn value disables only the spinner, and only after the Kaidate
                    ' block above has enabled it.
                    If floorAreas(2) > 0 Then
                    Else
                        SecondFloorAreaUpDown.Enabled = False
                    End If
                    If atticAreas(2) > 0 Then
                    Else
                        SecondFloorAtticUpDown.Enabled = False
                    End If
                    If atriumAreas(2) > 0 Then
                    Else
                        SecondFloorAtriumUpDown.Enabled = False
                    End If
                    If excludedAreas(2) > 0 Then
                    Else
                        SecondFloorExcludedUpDown.Enabled = False
                    End If
                    ' Each spinner gets a ±0.04 window around the drawn value, and Value follows
                    ' only after the window is in place.
                    SecondFloorAreaUpDown.Minimum = floorAreas(2) - 0.04
                    SecondFloorAtticUpDown.Minimum = atticAreas(2) - 0.04
                    SecondFloorAtriumUpDown.Minimum = atriumAreas(2) - 0.04
                    SecondFloorExcludedUpDown.Minimum = excludedAreas(2) - 0.04
                    SecondFloorAreaUpDown.Maximum = floorAreas(2) + 0.04
                    SecondFloorAtticUpDown.Maximum = atticAreas(2) + 0.04
                    SecondFloorAtriumUpDown.Maximum = atriumAreas(2) + 0.04
                    SecondFloorExcludedUpDown.Maximum = excludedAreas(2) + 0.04
                    SecondFloorAreaUpDown.Value = SharedState.TyokuYukaMenseki(2)
                    SecondFloorAtticUpDown.Value = SharedState.TyokuKoyaMenseki(2)
                    SecondFloorAtriumUpDown.Value = SharedState.TyokuHukiMenseki(2)
                    SecondFloorExcludedUpDown.Value = SharedState.TyokuKoryoMenseki(2)

                    ' The corrected storey-2 total uses ieo, and the drawn labels below use jqt.
                    SecondFloorApplicationAreaLabel.Text = Format(SharedState.TyokuSinseiMenseki(2), Messages.ieo())
                    DfSecondFloorAreaLabel.Text = Format(SharedState.SumYukaMensekiB(2), Messages.jqt())
                    DfSecondFloorAtticLabel.Text = Format(SharedState.SumKoyauraMenseki(2) + SharedState.SumKoyauraSakujoMenseki(2), Messages.jqt())
                    DfSecondFloorAtriumLabel.Text = Format(SharedState.SumHukiMenseki(2), Messages.jqt())
                    ' The drawn excluded label shows the unrounded SumKoryoMenseki(2).
                    DfSecondFloorExcludedLabel.Text = Format(SharedState.SumKoryoMenseki(2), Messages.jqt())
                    ' The drawn storey-2 total comes from the top of the method, where the switch
                    ' and TairyokuKeisan decide whether the excluded and replaced terms apply.
                    DfSecondFloorApplicationLabel.Text = Format(SharedState.SumSinseiMenseki(2), Messages.jqt())
                End If

            ElseIf SharedState.Kaidate = 2 Then
                ' Three storeys enable all three heading labels.
                Label83.Enabled = True
                Label119.Enabled = True
                Label120.Enabled = True

                ' Every storey's floor pair is active in this layout.
                FirstFloorAreaUpDown.Enabled = True
                DfFirstFloorAreaLabel.Enabled = True
                SecondFloorAreaUpDown.Enabled = True
                DfSecondFloorAreaLabel.Enabled = True
                ThirdFloorAreaUpDown.Enabled = True
                DfThirdFloorAreaLabel.Enabled = True
                FirstFloorAreaUpDown.BackColor = Color.White
                DfFirstFloorAreaLabel.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                SecondFloorAreaUpDown.BackColor = Color.White
                DfSecondFloorAreaLabel.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                ThirdFloorAreaUpDown.BackColor = Color.White
                DfThirdFloorAreaLabel.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))

                FirstFloorAtticUpDown.Enabled = True
                DfFirstFloorAtticLabel.Enabled = True
                SecondFloorAtticUpDown.Enabled = True
                DfSecondFloorAtticLabel.Enabled = True
                ThirdFloorAtticUpDown.Enabled = True
                DfThirdFloorAtticLabel.Enabled = True
                FirstFloorAtticUpDown.BackColor = Color.White
                DfFirstFloorAtticLabel.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                SecondFloorAtticUpDown.BackColor = Color.White
                DfSecondFloorAtticLabel.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                ThirdFloorAtticUpDown.BackColor = Color.White
                DfThirdFloorAtticLabel.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))

                ' Overhang and balcony rows are active on storeys 1 and 2 here. Storey 3 has no
                ' such rows.
                FirstFloorOverhangUpDown.Enabled = True
                DfFirstFloorOverhangLabel.Enabled = True
                SecondFloorOverhangUpDown.Enabled = True
                DfSecondFloorOverhangLabel.Enabled = True
                FirstFloorOverhangUpDown.BackColor = Color.White
                DfFirstFloorOverhangLabel.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                SecondFloorOverhangUpDown.BackColor = Color.White
                DfSecondFloorOverhangLabel.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))

                FirstFloorBalconyUpDown.Enabled = True
                DfFirstFloorBalconyLabel.Enabled = True
                SecondFloorBalconyUpDown.Enabled = True
                DfSecondFloorBalconyLabel.Enabled = True
                FirstFloorBalconyUpDown.BackColor = Color.White
                DfFirstFloorBalconyLabel.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                SecondFloorBalconyUpDown.BackColor = Color.White
                DfSecondFloorBalconyLabel.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))

                ' The porch row stays storey 1 only.
                FirstFloorPorchUpDown.Enabled = True
                DfFirstFloorPorchLabel.Enabled = True
                FirstFloorPorchUpDown.BackColor = Color.White
                DfFirstFloorPorchLabel.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))

                ' Atrium and excluded rows are active on storeys 2 and 3.
                SecondFloorAtriumUpDown.Enabled = True
                DfSecondFloorAtriumLabel.Enabled = True
                ThirdFloorAtriumUpDown.Enabled = True
                DfThirdFloorAtriumLabel.Enabled = True
                SecondFloorAtriumUpDown.BackColor = Color.White
                DfSecondFloorAtriumLabel.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                ThirdFloorAtriumUpDown.BackColor = Color.White
                DfThirdFloorAtriumLabel.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                SecondFloorExcludedUpDown.Enabled = True
                DfSecondFloorExcludedLabel.Enabled = True
                ThirdFloorExcludedUpDown.Enabled = True
                DfThirdFloorExcludedLabel.Enabled = True
                SecondFloorExcludedUpDown.BackColor = Color.White
                DfSecondFloorExcludedLabel.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                ThirdFloorExcludedUpDown.BackColor = Color.White
                DfThirdFloorExcludedLabel.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))

                ' Replaced-excluded rows are enabled on storeys 1 and 2. A zero drawn value
                ' disables them again further down, but only when YukamensekiKoryoChk is on.
                FirstFloorReplacedExcludedUpDown.Enabled = True
                DfFirstFloorReplacedExcludedLabel.Enabled = True
                SecondFloorReplacedExcludedUpDown.Enabled = True
                DfSecondFloorReplacedExcludedLabel.Enabled = True
                FirstFloorReplacedExcludedUpDown.BackColor = Color.White
                DfFirstFloorReplacedExcludedLabel.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                SecondFloorReplacedExcludedUpDown.BackColor = Color.White
                DfSecondFloorReplacedExcludedLabel.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))

                ' All three application pairs are active, including the storey-3 drawn label
                ' LabelＤＦ３階申請床.
                FirstFloorApplicationAreaLabel.Enabled = True
                DfFirstFloorApplicationLabel.Enabled = True
                SecondFloorApplicationAreaLabel.Enabled = True
                DfSecondFloorApplicationLabel.Enabled = True
                ThirdFloorApplicationAreaLabel.Enabled = True
                LabelＤＦ３階申請床.Enabled = True
                FirstFloorApplicationAreaLabel.BackColor = Color.White
                DfFirstFloorApplicationLabel.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                SecondFloorApplicationAreaLabel.BackColor = Color.White
                DfSecondFloorApplicationLabel.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                ThirdFloorApplicationAreaLabel.BackColor = Color.White
                LabelＤＦ３階申請床.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                ' This is the same storey-1 handling as in the two-storey layout.
                If SharedState.SumYukaMenseki(1) > 0 Then
                    ' The storey-1 block repeats the two-storey version step for step. A change to
                    ' either copy must be made in both.
                    floorAreas(1) = Fix(SharedState.SumYukaMensekiB(1) * 100.0! + 0.9) / 100
                    atticAreas(1) = Fix((SharedState.SumKoyauraMenseki(1) + SharedState.SumKoyauraSakujoMenseki(1)) * 100.0!) / 100.0!
                    balconyAreas(1) = Fix(SharedState.SumBalMenseki(1) * 100.0!) / 100.0!
                    overhangAreas(1) = Fix(SharedState.SumOHMenseki(1) * 100.0!) / 100.0!
                    porchAreas(1) = Fix(SharedState.SumPochMenseki(1) * 100.0!) / 100.0!
                    replacedAreas(1) = Fix(SharedState.SumKoryoHoseiMenseki(1) * 100.0!) / 100.0!
                    If floorAreas(1) > 0 Then
                        ' This is the same ±0.04 clamp as for the other layouts.
                        If SharedState.TyokuYukaMenseki(1) > floorAreas(1) + 0.04 Then
                            SharedState.TyokuYukaMenseki(1) = floorAreas(1) + 0.04
                        End If
                        If SharedState.TyokuYukaMenseki(1) < floorAreas(1) - 0.04 Then
                            SharedState.TyokuYukaMenseki(1) = floorAreas(1) - 0.04
                        End If
                    Else
                        SharedState.TyokuYukaMenseki(1) = 0
                    End If
                    If atticAreas(1) > 0 Then
                        If SharedState.TyokuKoyaMenseki(1) > atticAreas(1) + 0.04 Then
                            SharedState.TyokuKoyaMenseki(1) = atticAreas(1) + 0.04
                        End If
                        If SharedState.TyokuKoyaMenseki(1) < atticAreas(1) - 0.04 Then
                            SharedState.TyokuKoyaMenseki(1) = atticAreas(1) - 0.04
                        End If
                    Else
                        SharedState.TyokuKoyaMenseki(1) = 0
                    End If
                    If balconyAreas(1) > 0 Then
                        If SharedState.TyokuBalMenseki(1) > balconyAreas(1) + 0.04 Then
                            SharedState.TyokuBalMenseki(1) = balconyAreas(1) + 0.04
                        End If
                        If SharedState.TyokuBalMenseki(1) < balconyAreas(1) - 0.04 Then
                            SharedState.TyokuBalMenseki(1) = balconyAreas(1) - 0.04
                        End If
                    Else
                        SharedState.TyokuBalMenseki(1) = 0
                    End If
                    If overhangAreas(1) > 0 Then
                        If SharedState.TyokuOHMenseki(1) > overhangAreas(1) + 0.04 Then
                            SharedState.TyokuOHMenseki(1) = overhangAreas(1) + 0.04
                        End If
                        If SharedState.TyokuOHMenseki(1) < overhangAreas(1) - 0.04 Then
                            SharedState.TyokuOHMenseki(1) = overhangAreas(1) - 0.04
                        End If
                    Else
                        SharedState.TyokuOHMenseki(1) = 0
                    End If
                    If porchAreas(1) > 0 Then
                        If SharedState.TyokuPochMenseki(1) > porchAreas(1) + 0.04 Then
                            SharedState.TyokuPochMenseki(1) = porchAreas(1) + 0.04
                        End If
                        If SharedState.TyokuPochMenseki(1) < porchAreas(1) - 0.04 Then
                            SharedState.TyokuPochMenseki(1) = porchAreas(1) - 0.04
                        End If
                    Else
                        SharedState.TyokuPochMenseki(1) = 0
                    End If
                    ' The replaced-excluded correction is clamped here even when the switch is off
                    ' and its spinner is hidden.
                    If replacedAreas(1) > 0 Then
                        If SharedState.TyokuKoryoHoseiMenseki(1) > replacedAreas(1) + 0.04 Then
                            SharedState.TyokuKoryoHoseiMenseki(1) = replacedAreas(1) + 0.04
                        End If
                        If SharedState.TyokuKoryoHoseiMenseki(1) < replacedAreas(1) - 0.04 Then
                            SharedState.TyokuKoryoHoseiMenseki(1) = replacedAreas(1) - 0.04
                        End If
                    Else
                        SharedState.TyokuKoryoHoseiMenseki(1) = 0
                    End If
                    '修正時は、数値の変化をともなった行為発生行為変更のときだけ自動算定する
                    If Not SharedState.TyokuYukaMensekiChk Then
                        ' The replaced-excluded correction for storey 1 is not reset here. Only
                        ' the switched block below resets it.
                        SharedState.TyokuYukaMenseki(1) = floorAreas(1)
                        SharedState.TyokuKoyaMenseki(1) = atticAreas(1)
                        SharedState.TyokuBalMenseki(1) = balconyAreas(1)
                        SharedState.TyokuOHMenseki(1) = overhangAreas(1)
                        SharedState.TyokuPochMenseki(1) = porchAreas(1)
                    Else
                        ' Storey 1 has the same cyan checks as the two-storey layout, with none
                        ' for the replaced-excluded spinner.
                        If SharedState.TyokuYukaMenseki(1) <> floorAreas(1) Then FirstFloorAreaUpDown.BackColor = Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
                        If SharedState.TyokuKoyaMenseki(1) <> atticAreas(1) Then FirstFloorAtticUpDown.BackColor = Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
                        If SharedState.TyokuBalMenseki(1) <> balconyAreas(1) Then FirstFloorBalconyUpDown.BackColor = Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
                        If SharedState.TyokuOHMenseki(1) <> overhangAreas(1) Then FirstFloorOverhangUpDown.BackColor = Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
                        If SharedState.TyokuPochMenseki(1) <> porchAreas(1) Then FirstFloorPorchUpDown.BackColor = Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
                    End If

                    ' The switch decides both whether the replaced spinner is loaded and whether
                    ' its correction enters the storey-1 total.
                    If SharedState.YukamensekiKoryoChk Then
                        If replacedAreas(1) > 0 Then
                        Else
                            FirstFloorReplacedExcludedUpDown.Enabled = False
                        End If
                        ' The window is set before Value so a correction outside the old range
                        ' does not throw.
                        FirstFloorReplacedExcludedUpDown.Minimum = replacedAreas(1) - 0.04
                        FirstFloorReplacedExcludedUpDown.Maximum = replacedAreas(1) + 0.04
                        ' This reset mirrors the one in the two-storey layout and runs only when
                        ' TyokuYukaMensekiChk is off.
                        If Not SharedState.TyokuYukaMensekiChk Then
                            SharedState.TyokuKoryoHoseiMenseki(1) = replacedAreas(1)
                        End If
                        ' The Value always lies in the window set just above, through the earlier
                        ' clamp or this reset.
                        FirstFloorReplacedExcludedUpDown.Value = SharedState.TyokuKoryoHoseiMenseki(1)
                        DfFirstFloorReplacedExcludedLabel.Text = Format(SharedState.SumKoryoHoseiMenseki(1), Messages.jqt())
                        ' This is the same storey-1 corrected total as in the two-storey layout.
                        SharedState.TyokuSinseiMenseki(1) = SharedState.TyokuYukaMenseki(1) - SharedState.TyokuBalMenseki(1) - SharedState.TyokuKoyaMenseki(1) - SharedState.TyokuOHMenseki(1) - SharedState.TyokuPochMenseki(1) + SharedState.TyokuKoryoHoseiMenseki(1)

                    Else
                        ' Without the switch, the replaced correction is ignored whatever value it
                        ' holds.
                        SharedState.TyokuSinseiMenseki(1) = SharedState.TyokuYukaMenseki(1) - SharedState.TyokuBalMenseki(1) - SharedState.TyokuKoyaMenseki(1) - SharedState.TyokuOHMenseki(1) - SharedState.TyokuPochMenseki(1)
                    End If
                    ' Each Minimum is lowered to 0 before the final window is set, as in the other
                    ' layouts.
                    FirstFloorAreaUpDown.Minimum = 0
                    FirstFloorAtticUpDown.Minimum = 0
                    FirstFloorBalconyUpDown.Minimum = 0
                    FirstFloorOverhangUpDown.Minimum = 0
                    FirstFloorPorchUpDown.Minimum = 0
                    ' A zero drawn value disables only the spinner, overriding the Enabled = True
                    ' set above.
                    If floorAreas(1) > 0 Then
                    Else
                        FirstFloorAreaUpDown.Enabled = False
                    End If
                    If atticAreas(1) > 0 Then
                    Else
                        FirstFloorAtticUpDown.Enabled = False
                    End If
                    If balconyAreas(1) > 0 Then
                    Else
                        FirstFloorBalconyUpDown.Enabled = False
                    End If
                    If overhangAreas(1) > 0 Then
                    Else
                        FirstFloorOverhangUpDown.Enabled = False
                    End If
                    If porchAreas(1) > 0 Then
                    Else
                        FirstFloorPorchUpDown.Enabled = False
                    End If
                    ' Every storey-1 spinner gets the window of its drawn value ±0.04.
                    FirstFloorAreaUpDown.Minimum = floorAreas(1) - 0.04
                    FirstFloorAtticUpDown.Minimum = atticAreas(1) - 0.04
                    FirstFloorBalconyUpDown.Minimum = balconyAreas(1) - 0.04
                    FirstFloorOverhangUpDown.Minimum = overhangAreas(1) - 0.04
                    FirstFloorPorchUpDown.Minimum = porchAreas(1) - 0.04
                    FirstFloorAreaUpDown.Maximum = floorAreas(1) + 0.04
                    FirstFloorAtticUpDown.Maximum = atticAreas(1) + 0.04
                    FirstFloorBalconyUpDown.Maximum = balconyAreas(1) + 0.04
                    FirstFloorOverhangUpDown.Maximum = overhangAreas(1) + 0.04
                    FirstFloorPorchUpDown.Maximum = porchAreas(1) + 0.04
                    ' Each Value lies inside its new window, through the clamp or the reset.
                    FirstFloorAreaUpDown.Value = SharedState.TyokuYukaMenseki(1)
                    FirstFloorAtticUpDown.Value = SharedState.TyokuKoyaMenseki(1)
                    FirstFloorBalconyUpDown.Value = SharedState.TyokuBalMenseki(1)
                    FirstFloorOverhangUpDown.Value = SharedState.TyokuOHMenseki(1)
                    FirstFloorPorchUpDown.Value = SharedState.TyokuPochMenseki(1)
                    ' The corrected and drawn storey-1 totals are written with their usual ieo and
                    ' jqt formats.
                    FirstFloorApplicationAreaLabel.Text = Format(SharedState.TyokuSinseiMenseki(1), Messages.ieo())
                    DfFirstFloorAreaLabel.Text = Format(SharedState.SumYukaMensekiB(1), Messages.jqt())
                    DfFirstFloorAtticLabel.Text = Format(SharedState.SumKoyauraMenseki(1) + SharedState.SumKoyauraSakujoMenseki(1), Messages.jqt())
                    DfFirstFloorBalconyLabel.Text = Format(SharedState.SumBalMenseki(1), Messages.jqt())
                    DfFirstFloorOverhangLabel.Text = Format(SharedState.SumOHMenseki(1), Messages.jqt())
                    DfFirstFloorPorchLabel.Text = Format(SharedState.SumPochMenseki(1), Messages.jqt())
                    DfFirstFloorApplicationLabel.Text = Format(SharedState.SumSinseiMenseki(1), Messages.jqt())
                End If
                ' In the three-storey layout, storey 2 also gains balcony, overhang and
                ' replaced-excluded spinners.
                If SharedState.SumYukaMenseki(2) > 0 Then
                    ' Storey 2 rounds its floor up and truncates every deduction, now including
                    ' balcony, overhang and replaced-excluded.
                    floorAreas(2) = Fix(SharedState.SumYukaMensekiB(2) * 100.0! + 0.9) / 100
                    atticAreas(2) = Fix((SharedState.SumKoyauraMenseki(2) + SharedState.SumKoyauraSakujoMenseki(2)) * 100.0!) / 100.0!
                    balconyAreas(2) = Fix(SharedState.SumBalMenseki(2) * 100.0!) / 100.0!
                    overhangAreas(2) = Fix(SharedState.SumOHMenseki(2) * 100.0!) / 100.0!
                    atriumAreas(2) = Fix(SharedState.SumHukiMenseki(2) * 100.0!) / 100.0!
                    excludedAreas(2) = Fix(SharedState.SumKoryoMenseki(2) * 100.0!) / 100.0!
                    ' The storey-2 replaced-excluded value is read only in the three-storey
                    ' layout.
                    replacedAreas(2) = Fix(SharedState.SumKoryoHoseiMenseki(2) * 100.0!) / 100.0!
                    If floorAreas(2) > 0 Then
                        ' This is the same ±0.04 clamp as for storey 1.
                        If SharedState.TyokuYukaMenseki(2) > floorAreas(2) + 0.04 Then
                            SharedState.TyokuYukaMenseki(2) = floorAreas(2) + 0.04
                        End If
                        If SharedState.TyokuYukaMenseki(2) < floorAreas(2) - 0.04 Then
                            SharedState.TyokuYukaMenseki(2) = floorAreas(2) - 0.04
                        End If
                    Else
                        ' With no rounded floor area on storey 2, its correction is forced to 0.
                        SharedState.TyokuYukaMenseki(2) = 0
                    End If
                    If atticAreas(2) > 0 Then
                        If SharedState.TyokuKoyaMenseki(2) > atticAreas(2) + 0.04 Then
                            SharedState.TyokuKoyaMenseki(2) = atticAreas(2) + 0.04
                        End If
                        If SharedState.TyokuKoyaMenseki(2) < atticAreas(2) - 0.04 Then
                            SharedState.TyokuKoyaMenseki(2) = atticAreas(2) - 0.04
                        End If
                    Else
                        SharedState.TyokuKoyaMenseki(2) = 0
                    End If
                    ' The balcony and overhang clamps for storey 2 exist only in this layout.
                    If balconyAreas(2) > 0 Then
                        If SharedState.TyokuBalMenseki(2) > balconyAreas(2) + 0.04 Then
                            SharedState.TyokuBalMenseki(2) = balconyAreas(2) + 0.04
                        End If
                        If SharedState.TyokuBalMenseki(2) < balconyAreas(2) - 0.04 Then
                            SharedState.TyokuBalMenseki(2) = balconyAreas(2) - 0.04
                        End If
                    Else
                        SharedState.TyokuBalMenseki(2) = 0
                    End If
                    If overhangAreas(2) > 0 Then
                        If SharedState.TyokuOHMenseki(2) > overhangAreas(2) + 0.04 Then
                            SharedState.TyokuOHMenseki(2) = overhangAreas(2) + 0.04
                        End If
                        If SharedState.TyokuOHMenseki(2) < overhangAreas(2) - 0.04 Then
                            SharedState.TyokuOHMenseki(2) = overhangAreas(2) - 0.04
                        End If
                    Else
                        SharedState.TyokuOHMenseki(2) = 0
                    End If
                    ' The atrium clamp is the same as in the two-storey layout.
                    If atriumAreas(2) > 0 Then
                        If SharedState.TyokuHukiMenseki(2) > atriumAreas(2) + 0.04 Then
                            SharedState.TyokuHukiMenseki(2) = atriumAreas(2) + 0.04
                        End If
                        If SharedState.TyokuHukiMenseki(2) < atriumAreas(2) - 0.04 Then
                            SharedState.TyokuHukiMenseki(2) = atriumAreas(2) - 0.04
                        End If
                    Else
                        SharedState.TyokuHukiMenseki(2) = 0
                    End If
                    ' The excluded clamp runs whatever the switch state.
                    If excludedAreas(2) > 0 Then
                        If SharedState.TyokuKoryoMenseki(2) > excludedAreas(2) + 0.04 Then
                            SharedState.TyokuKoryoMenseki(2) = excludedAreas(2) + 0.04
                        End If
                        If SharedState.TyokuKoryoMenseki(2) < excludedAreas(2) - 0.04 Then
                            SharedState.TyokuKoryoMenseki(2) = excludedAreas(2) - 0.04
                        End If
                    Else
                        SharedState.TyokuKoryoMenseki(2) = 0
                    End If
                    ' The storey-2 replaced-excluded correction is clamped to ±0.04 of its
                    ' truncated drawn value, or forced to 0 when that value is zero.
                    If replacedAreas(2) > 0 Then
                        If SharedState.TyokuKoryoHoseiMenseki(2) > replacedAreas(2) + 0.04 Then
                            SharedState.TyokuKoryoHoseiMenseki(2) = replacedAreas(2) + 0.04
                        End If
                        If SharedState.TyokuKoryoHoseiMenseki(2) < replacedAreas(2) - 0.04 Then
                            SharedState.TyokuKoryoHoseiMenseki(2) = replacedAreas(2) - 0.04
                        End If
                    Else
                        SharedState.TyokuKoryoHoseiMenseki(2) = 0
                    End If
                    '修正時は、数値の変化をともなった行為発生行為変更のときだけ自動算定する
                    If Not SharedState.TyokuYukaMensekiChk Then
                        ' Unlike storey 1, the storey-2 replaced-excluded correction is reset to
                        ' its drawn value here. It is reset again below when YukamensekiKoryoChk
                        ' is on.
                        SharedState.TyokuYukaMenseki(2) = floorAreas(2)
                        SharedState.TyokuKoyaMenseki(2) = atticAreas(2)
                        SharedState.TyokuBalMenseki(2) = balconyAreas(2)
                        SharedState.TyokuOHMenseki(2) = overhangAreas(2)
                        SharedState.TyokuHukiMenseki(2) = atriumAreas(2)
                        SharedState.TyokuKoryoMenseki(2) = excludedAreas(2)
                        SharedState.TyokuKoryoHoseiMenseki(2) = replacedAreas(2)
                    Else
                        ' A correction that differs from its drawn value turns its spinner light
                        ' cyan. The replaced-excluded spinner is not checked.
                        If SharedState.TyokuYukaMenseki(2) <> floorAreas(2) Then SecondFloorAreaUpDown.BackColor = Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
                        If SharedState.TyokuKoyaMenseki(2) <> atticAreas(2) Then SecondFloorAtticUpDown.BackColor = Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
                        If SharedState.TyokuBalMenseki(2) <> balconyAreas(2) Then SecondFloorBalconyUpDown.BackColor = Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
                        If SharedState.TyokuOHMenseki(2) <> overhangAreas(2) Then SecondFloorOverhangUpDown.BackColor = Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
                        If SharedState.TyokuHukiMenseki(2) <> atriumAreas(2) Then SecondFloorAtriumUpDown.BackColor = Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
                        If SharedState.TyokuHukiMenseki(2) <> atriumAreas(2) Then SecondFloorAtriumUpDown.BackColor = Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
                        If SharedState.TyokuKoryoMenseki(2) <> excludedAreas(2) Then SecondFloorExcludedUpDown.BackColor = Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
                    End If

                    If SharedState.YukamensekiKoryoChk Then
                        ' A zero replaced area disables the storey-2 replaced spinner, whose
                        ' correction the clamp has already set to 0.
                        If replacedAreas(2) > 0 Then
                        Else
                            SecondFloorReplacedExcludedUpDown.Enabled = False
                        End If
                        ' The window is set before Value, as for storey 1.
                        SecondFloorReplacedExcludedUpDown.Minimum = replacedAreas(2) - 0.04
                        SecondFloorReplacedExcludedUpDown.Maximum = replacedAreas(2) + 0.04
                        If Not SharedState.TyokuYukaMensekiChk Then
                            SharedState.TyokuKoryoHoseiMenseki(2) = replacedAreas(2)
                        End If
                        ' The Value lies inside the window set just above.
                        SecondFloorReplacedExcludedUpDown.Value = SharedState.TyokuKoryoHoseiMenseki(2)
                        ' The drawn storey-2 replaced label is written only in this switched path.
                        DfSecondFloorReplacedExcludedLabel.Text = Format(SharedState.SumKoryoHoseiMenseki(2), Messages.jqt())
                        ' The terms are in a different order than for storey 1 but do the same
                        ' thing: floor plus replaced, minus excluded, balcony, attic, overhang and
                        ' atrium. Example: 70 + 2 − 8 − 3 − 5 − 1 − 4 = 51 m².
                        SharedState.TyokuSinseiMenseki(2) = SharedState.TyokuYukaMenseki(2) + SharedState.TyokuKoryoHoseiMenseki(2) - SharedState.TyokuKoryoMenseki(2) - SharedState.TyokuBalMenseki(2) - SharedState.TyokuKoyaMenseki(2) - SharedState.TyokuOHMenseki(2) - SharedState.TyokuHukiMenseki(2)
                    Else
                        ' Without the switch, both excluded and replaced corrections are left out.
                        ' The same input as above gives 70 − 3 − 5 − 1 − 4 = 57 m².
                        SharedState.TyokuSinseiMenseki(2) = SharedState.TyokuYukaMenseki(2) - SharedState.TyokuBalMenseki(2) - SharedState.TyokuKoyaMenseki(2) - SharedState.TyokuOHMenseki(2) - SharedState.TyokuHukiMenseki(2)

                    End If
                    ' The replaced-excluded spinner is not part of this reset and window step. Its
                    ' window is set only in the switched block above.
                    SecondFloorAreaUpDown.Minimum = 0
                    SecondFloorAtticUpDown.Minimum = 0
                    SecondFloorBalconyUpDown.Minimum = 0
                    SecondFloorOverhangUpDown.Minimum = 0
                    SecondFloorAtriumUpDown.Minimum = 0
                    SecondFloorExcludedUpDown.Minimum = 0
                    ' A zero drawn value disables the spinner alone and leaves its Df label
                    ' enabled.
                    If floorAreas(2) > 0 Then
                    Else
                        SecondFloorAreaUpDown.Enabled = False
                    End If
                    If atticAreas(2) > 0 Then
                    Else
                        SecondFloorAtticUpDown.Enabled = False
                    End If
                    If balconyAreas(2) > 0 Then
                    Else
                        SecondFloorBalconyUpDown.Enabled = False
                    End If
                    If overhangAreas(2) > 0 Then
                    Else
                        SecondFloorOverhangUpDown.Enabled = False
                    End If
                    If atriumAreas(2) > 0 Then
                    Else
                        SecondFloorAtriumUpDown.Enabled = False
                    End If
                    If excludedAreas(2) > 0 Then
                    Else
                        SecondFloorExcludedUpDown.Enabled = False
                    End If
                    ' Each spinner gets a ±0.04 window around the drawn value, and Value follows
                    ' only after the window is in place.
                    SecondFloorAreaUpDown.Minimum = floorAreas(2) - 0.04
                    SecondFloorAtticUpDown.Minimum = atticAreas(2) - 0.04
                    SecondFloorBalconyUpDown.Minimum = balconyAreas(2) - 0.04
                    SecondFloorOverhangUpDown.Minimum = overhangAreas(2) - 0.04
                    SecondFloorAtriumUpDown.Minimum = atriumAreas(2) - 0.04
                    SecondFloorExcludedUpDown.Minimum = excludedAreas(2) - 0.04
                    SecondFloorAreaUpDown.Maximum = floorAreas(2) + 0.04
                    SecondFloorAtticUpDown.Maximum = atticAreas(2) + 0.04
                    SecondFloorBalconyUpDown.Maximum = balconyAreas(2) + 0.04
                    SecondFloorOverhangUpDown.Maximum = overhangAreas(2) + 0.04
                    SecondFloorAtriumUpDown.Maximum = atriumAreas(2) + 0.04
                    SecondFloorExcludedUpDown.Maximum = excludedAreas(2) + 0.04
                    ' Each Value is loaded after its window, as the window must already contain
                    ' it.
                    SecondFloorAreaUpDown.Value = SharedState.TyokuYukaMenseki(2)
                    SecondFloorAtticUpDown.Value = SharedState.TyokuKoyaMenseki(2)
                    SecondFloorBalconyUpDown.Value = SharedState.TyokuBalMenseki(2)
                    SecondFloorOverhangUpDown.Value = SharedState.TyokuOHMenseki(2)
                    SecondFloorAtriumUpDown.Value = SharedState.TyokuHukiMenseki(2)
                    SecondFloorExcludedUpDown.Value = SharedState.TyokuKoryoMenseki(2)
                    ' The corrected storey-2 total is written with ieo.
                    SecondFloorApplicationAreaLabel.Text = Format(SharedState.TyokuSinseiMenseki(2), Messages.ieo())
                    DfSecondFloorAreaLabel.Text = Format(SharedState.SumYukaMensekiB(2), Messages.jqt())
                    DfSecondFloorAtticLabel.Text = Format(SharedState.SumKoyauraMenseki(2) + SharedState.SumKoyauraSakujoMenseki(2), Messages.jqt())
                    ' The balcony and overhang drawn labels for storey 2 are filled only in this
                    ' layout.
                    DfSecondFloorBalconyLabel.Text = Format(SharedState.SumBalMenseki(2), Messages.jqt())
                    DfSecondFloorOverhangLabel.Text = Format(SharedState.SumOHMenseki(2), Messages.jqt())
                    DfSecondFloorAtriumLabel.Text = Format(SharedState.SumHukiMenseki(2), Messages.jqt())
                    DfSecondFloorExcludedLabel.Text = Format(SharedState.SumKoryoMenseki(2), Messages.jqt())
                    ' The drawn storey-2 total comes from the top of the method.
                    DfSecondFloorApplicationLabel.Text = Format(SharedState.SumSinseiMenseki(2), Messages.jqt())
                End If

                ' Storey 3 has only floor, attic, atrium and excluded areas; there are no balcony,
                ' overhang, porch or replaced terms.
                If SharedState.SumYukaMenseki(3) > 0 Then
                    ' The floor rounds up and the deductions truncate, as for the lower storeys.
                    floorAreas(3) = Fix(SharedState.SumYukaMensekiB(3) * 100.0! + 0.9) / 100
                    ' The attic again combines attic and removed-attic sums before truncation.
                    atticAreas(3) = Fix((SharedState.SumKoyauraMenseki(3) + SharedState.SumKoyauraSakujoMenseki(3)) * 100.0!) / 100.0!
                    ' The atrium and excluded values for storey 3 are truncated to 0.01 m².
                    atriumAreas(3) = Fix(SharedState.SumHukiMenseki(3) * 100.0!) / 100.0!
                    excludedAreas(3) = Fix(SharedState.SumKoryoMenseki(3) * 100.0!) / 100.0!
                    If floorAreas(3) > 0 Then
                        ' This is the same ±0.04 clamp as for the lower storeys.
                        If SharedState.TyokuYukaMenseki(3) > floorAreas(3) + 0.04 Then
                            SharedState.TyokuYukaMenseki(3) = floorAreas(3) + 0.04
                        End If
                        If SharedState.TyokuYukaMenseki(3) < floorAreas(3) - 0.04 Then
                            SharedState.TyokuYukaMenseki(3) = floorAreas(3) - 0.04
                        End If
                    Else
                        ' With no rounded floor area on storey 3, its correction is forced to 0.
                        SharedState.TyokuYukaMenseki(3) = 0
                    End If
                    ' The attic, atrium and excluded clamps each use the ±0.04 window, or force 0
                    ' when the drawn value is zero.
                    If atticAreas(3) > 0 Then
                        If SharedState.TyokuKoyaMenseki(3) > atticAreas(3) + 0.04 Then
                            SharedState.TyokuKoyaMenseki(3) = atticAreas(3) + 0.04
                        End If
                        If SharedState.TyokuKoyaMenseki(3) < atticAreas(3) - 0.04 Then
                            SharedState.TyokuKoyaMenseki(3) = atticAreas(3) - 0.04
                        End If
                    Else
                        SharedState.TyokuKoyaMenseki(3) = 0
                    End If
                    If atriumAreas(3) > 0 Then
                        If SharedState.TyokuHukiMenseki(3) > atriumAreas(3) + 0.04 Then
                            SharedState.TyokuHukiMenseki(3) = atriumAreas(3) + 0.04
                        End If
                        If SharedState.TyokuHukiMenseki(3) < atriumAreas(3) - 0.04 Then
                            SharedState.TyokuHukiMenseki(3) = atriumAreas(3) - 0.04
                        End If
                    Else
                        SharedState.TyokuHukiMenseki(3) = 0
                    End If
                    If excludedAreas(3) > 0 Then
                        If SharedState.TyokuKoryoMenseki(3) > excludedAreas(3) + 0.04 Then
                            SharedState.TyokuKoryoMenseki(3) = excludedAreas(3) + 0.04
                        End If
                        If SharedState.TyokuKoryoMenseki(3) < excludedAreas(3) - 0.04 Then
                            SharedState.TyokuKoryoMenseki(3) = excludedAreas(3) - 0.04
                        End If
                    Else
                        SharedState.TyokuKoryoMenseki(3) = 0
                    End If
                    '修正時は、数値の変化をともなった行為発生行為変更のときだけ自動算定する
                    If Not SharedState.TyokuYukaMensekiChk Then
                        ' With TyokuYukaMensekiChk off, the storey-3 corrections follow their
                        ' drawn values, so no storey-3 field turns cyan.
                        SharedState.TyokuYukaMenseki(3) = floorAreas(3)
                        SharedState.TyokuKoyaMenseki(3) = atticAreas(3)
                        SharedState.TyokuHukiMenseki(3) = atriumAreas(3)
                        SharedState.TyokuKoryoMenseki(3) = excludedAreas(3)
                    Else
                        ' A kept storey-3 correction that differs from its drawn value paints its
                        ' spinner light cyan.
                        If SharedState.TyokuYukaMenseki(3) <> floorAreas(3) Then ThirdFloorAreaUpDown.BackColor = Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
                        If SharedState.TyokuKoyaMenseki(3) <> atticAreas(3) Then ThirdFloorAtticUpDown.BackColor = Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
                        If SharedState.TyokuHukiMenseki(3) <> atriumAreas(3) Then ThirdFloorAtriumUpDown.BackColor = Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
                        If SharedState.TyokuKoryoMenseki(3) <> excludedAreas(3) Then ThirdFloorExcludedUpDown.BackColor = Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
                    End If

                    If SharedState.YukamensekiKoryoChk Then
                        ' Example: 40.00 floor − 6.00 excluded − 3.00 attic − 2.00 atrium = 29.00
                        ' m². Without YukamensekiKoryoChk the same input gives 35.00.
                        SharedState.TyokuSinseiMenseki(3) = SharedState.TyokuYukaMenseki(3) - SharedState.TyokuKoryoMenseki(3) - SharedState.TyokuKoyaMenseki(3) - SharedState.TyokuHukiMenseki(3)
                    Else
                        ' Without the switch, the storey-3 total ignores the excluded correction.
                        SharedState.TyokuSinseiMenseki(3) = SharedState.TyokuYukaMenseki(3) - SharedState.TyokuKoyaMenseki(3) - SharedState.TyokuHukiMenseki(3)
                    End If
                    ' The minima are lowered first, and the final windows follow the Enabled
                    ' checks.
                    ThirdFloorAreaUpDown.Minimum = 0
                    ThirdFloorAtticUpDown.Minimum = 0
                    ThirdFloorAtriumUpDown.Minimum = 0
                    ThirdFloorExcludedUpDown.Minimum = 0
                    ' A zero drawn value disables only the spinner.
                    If floorAreas(3) > 0 Then
                    Else
                        ThirdFloorAreaUpDown.Enabled = False
                    End If
                    If atticAreas(3) > 0 Then
                    Else
                        ThirdFloorAtticUpDown.Enabled = False
                    End If
                    If atriumAreas(3) > 0 Then
                    Else
                        ThirdFloorAtriumUpDown.Enabled = False
                    End If
                    If excludedAreas(3) > 0 Then
                    Else
                        ThirdFloorExcludedUpDown.Enabled = False
                    End If
                    ' Each spinner gets a ±0.04 window around the drawn value, and Value follows
                    ' only after the window is in place.
                    ThirdFloorAreaUpDown.Minimum = floorAreas(3) - 0.04
                    ThirdFloorAtticUpDown.Minimum = atticAreas(3) - 0.04
                    ThirdFloorAtriumUpDown.Minimum = atriumAreas(3) - 0.04
                    ThirdFloorExcludedUpDown.Minimum = excludedAreas(3) - 0.04
                    ThirdFloorAreaUpDown.Maximum = floorAreas(3) + 0.04
                    ThirdFloorAtticUpDown.Maximum = atticAreas(3) + 0.04
                    ThirdFloorAtriumUpDown.Maximum = atriumAreas(3) + 0.04
                    ThirdFloorExcludedUpDown.Maximum = excludedAreas(3) + 0.04
                    ' Each storey-3 Value lies inside its window through the clamp or the reset.
                    ThirdFloorAreaUpDown.Value = SharedState.TyokuYukaMenseki(3)
                    ThirdFloorAtticUpDown.Value = SharedState.TyokuKoyaMenseki(3)
                    ThirdFloorAtriumUpDown.Value = SharedState.TyokuHukiMenseki(3)
                    ThirdFloorExcludedUpDown.Value = SharedState.TyokuKoryoMenseki(3)
                    ' The corrected storey-3 total is formatted with ieo.
                    ThirdFloorApplicationAreaLabel.Text = Format(SharedState.TyokuSinseiMenseki(3), Messages.ieo())
                    DfThirdFloorAreaLabel.Text = Format(SharedState.SumYukaMensekiB(3), Messages.jqt())
                    DfThirdFloorAtticLabel.Text = Format(SharedState.SumKoyauraMenseki(3) + SharedState.SumKoyauraSakujoMenseki(3), Messages.jqt())
                    DfThirdFloorAtriumLabel.Text = Format(SharedState.SumHukiMenseki(3), Messages.jqt())
                    DfThirdFloorExcludedLabel.Text = Format(SharedState.SumKoryoMenseki(3), Messages.jqt())
                    ' LabelＤＦ３階申請床 is the drawn storey-3 total. It shows SumSinseiMenseki(3),
                    ' which the top of the method computes only when Kaidate is neither 0 nor 1.
                    LabelＤＦ３階申請床.Text = Format(SharedState.SumSinseiMenseki(3), Messages.jqt())
                End If

            End If
        End If

        ' The flag is cleared before UpdateSupportFloorLabels runs, so that call sees it off.
        SharedState.UtiwakeYukaSiyoChk = False
        UpdateSupportFloorLabels()
    End Sub

End Class
End Namespace
