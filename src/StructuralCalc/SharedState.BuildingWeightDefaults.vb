' Resets the maincad form's weight and seismic-shear controls to a starting state in two passes.
' First it blanks every text box and result label across the three numbered sets (suffix 1, 2, 3)
' and the R層, 3層 and 2層 story labels. Then it refills selected inputs from the indexed values
' ChitairyokuKankyo and KankyoSettei, formatted through Messages. Between the passes it resets
' radio selections, hides the optional slope, eaves and detailed-length controls, and returns
' group backgrounds to the system control color. The routine only writes to the form and reads
' those values, so it can be called again at any time, but it relies on the values being loaded
' first. Later writes overwrite earlier ones, so a default moved above the blanking pass would be
' erased.
Namespace StructuralCalc
Partial Module SharedState
    ''' <summary>
    ''' Takes no arguments and returns nothing; every effect lands on the maincad default instance,
    ''' which My.Forms creates on first access if it does not exist yet. The same field groups
    ''' repeat for each numbered set, and set 3 has no 床 or バル fields here, so a change to one set
    ''' usually needs the matching change in the others.
    ''' </summary>
    Public Sub 建物重量デフォルト値()

        ' First pass begins here: every default written later in the routine comes after this
        ' blanking, so this block must stay ahead of the set sections or the defaults would be
        ' wiped.
        My.Forms.maincad.Text屋根仕上10.Text = ""
        My.Forms.maincad.Text屋根仕上20.Text = ""
        My.Forms.maincad.Text屋根仕上30.Text = ""

        ' Only 小屋裏荷重11 is refilled later, from slot 30; 小屋裏荷重21 and both 小屋裏面積 boxes in this group
        ' end the routine blank.
        My.Forms.maincad.Text小屋裏荷重11.Text = ""
        My.Forms.maincad.Text小屋裏荷重21.Text = ""
        My.Forms.maincad.Text小屋裏面積11.Text = ""
        My.Forms.maincad.Text小屋裏面積21.Text = ""

        My.Forms.maincad.Text屋根勾配1.Text = ""
        My.Forms.maincad.Text屋根勾配2.Text = ""
        My.Forms.maincad.Text屋根勾配3.Text = ""

        My.Forms.maincad.Text軒の出1.Text = ""
        My.Forms.maincad.Text軒の出2.Text = ""
        My.Forms.maincad.Text軒の出3.Text = ""

        ' These detailed length boxes are blanked again inside each set section, where their
        ' Group詳細建物辺長 container is also hidden.
        My.Forms.maincad.Text詳細建物短辺長1.Text = ""
        My.Forms.maincad.Text詳細建物長辺長1.Text = ""
        My.Forms.maincad.Text詳細建物短辺長2.Text = ""
        My.Forms.maincad.Text詳細建物長辺長2.Text = ""
        My.Forms.maincad.Text詳細建物短辺長3.Text = ""
        My.Forms.maincad.Text詳細建物長辺長3.Text = ""

        ' Each set has five 屋根仕上重量 boxes. Boxes 1 to 4 are refilled later from slots 10, 11, 12
        ' and 24, and box 5 stays blank, so all three sets start with the same four values.
        My.Forms.maincad.Text屋根仕上重量11.Text = ""
        My.Forms.maincad.Text屋根仕上重量12.Text = ""
        My.Forms.maincad.Text屋根仕上重量13.Text = ""
        My.Forms.maincad.Text屋根仕上重量14.Text = ""
        My.Forms.maincad.Text屋根仕上重量15.Text = ""
        My.Forms.maincad.Text屋根仕上重量21.Text = ""
        My.Forms.maincad.Text屋根仕上重量22.Text = ""
        My.Forms.maincad.Text屋根仕上重量23.Text = ""
        My.Forms.maincad.Text屋根仕上重量24.Text = ""
        My.Forms.maincad.Text屋根仕上重量25.Text = ""
        My.Forms.maincad.Text屋根仕上重量31.Text = ""
        My.Forms.maincad.Text屋根仕上重量32.Text = ""
        My.Forms.maincad.Text屋根仕上重量33.Text = ""
        My.Forms.maincad.Text屋根仕上重量34.Text = ""
        My.Forms.maincad.Text屋根仕上重量35.Text = ""

        ' Intermediate and result boxes for the roof. 屋根地震時積載 is refilled only when slot 23 is
        ' nonzero, and the 勾配係数 and 軒の出係数 boxes receive Messages text again in the set sections.
        My.Forms.maincad.Text屋根積載1.Text = ""
        My.Forms.maincad.Text屋根積載2.Text = ""
        My.Forms.maincad.Text屋根積載3.Text = ""
        My.Forms.maincad.Text屋根地震時積載1.Text = ""
        My.Forms.maincad.Text屋根地震時積載2.Text = ""
        My.Forms.maincad.Text屋根地震時積載3.Text = ""
        My.Forms.maincad.Text屋根勾配係数1.Text = ""
        My.Forms.maincad.Text屋根勾配係数2.Text = ""
        My.Forms.maincad.Text屋根勾配係数3.Text = ""
        My.Forms.maincad.Text屋根単位重量1.Text = ""
        My.Forms.maincad.Text屋根単位重量2.Text = ""
        My.Forms.maincad.Text屋根単位重量3.Text = ""
        My.Forms.maincad.Text屋根地震時単位重量1.Text = ""
        My.Forms.maincad.Text屋根地震時単位重量2.Text = ""
        My.Forms.maincad.Text屋根地震時単位重量3.Text = ""
        My.Forms.maincad.Text屋根面積01.Text = ""
        My.Forms.maincad.Text屋根面積02.Text = ""
        My.Forms.maincad.Text屋根面積03.Text = ""
        My.Forms.maincad.Text軒の出係数1.Text = ""
        My.Forms.maincad.Text軒の出係数2.Text = ""
        My.Forms.maincad.Text軒の出係数3.Text = ""
        My.Forms.maincad.Text屋根面積1.Text = ""
        My.Forms.maincad.Text屋根面積2.Text = ""
        My.Forms.maincad.Text屋根面積3.Text = ""
        My.Forms.maincad.Text屋根単位重量11.Text = ""
        My.Forms.maincad.Text屋根単位重量21.Text = ""
        My.Forms.maincad.Text屋根単位重量31.Text = ""
        My.Forms.maincad.Text屋根床面積1.Text = ""
        My.Forms.maincad.Text屋根床面積2.Text = ""
        My.Forms.maincad.Text屋根床面積3.Text = ""
        ' The Label屋根重量 labels are cleared here and again in each set section, alongside the
        ' Text屋根重量 and Text屋根採用重量 boxes.
        My.Forms.maincad.Label屋根重量1.Text = ""
        My.Forms.maincad.Label屋根重量2.Text = ""
        My.Forms.maincad.Label屋根重量3.Text = ""
        My.Forms.maincad.Text屋根地震時重量1.Text = ""
        My.Forms.maincad.Text屋根地震時重量2.Text = ""
        My.Forms.maincad.Text屋根地震時重量3.Text = ""
        My.Forms.maincad.Text屋根重量1.Text = ""
        My.Forms.maincad.Text屋根重量2.Text = ""
        My.Forms.maincad.Text屋根重量3.Text = ""
        My.Forms.maincad.Text屋根採用重量1.Text = ""
        My.Forms.maincad.Text屋根採用重量2.Text = ""
        My.Forms.maincad.Text屋根採用重量3.Text = ""

        ' Only 太陽Ｐ荷重 gets a default later (slot 26, the same for every set); the area and weight
        ' boxes stay blank.
        My.Forms.maincad.Text太陽Ｐ荷重1.Text = ""
        My.Forms.maincad.Text太陽Ｐ荷重2.Text = ""
        My.Forms.maincad.Text太陽Ｐ荷重3.Text = ""
        My.Forms.maincad.Text太陽Ｐ面積1.Text = ""
        My.Forms.maincad.Text太陽Ｐ面積2.Text = ""
        My.Forms.maincad.Text太陽Ｐ面積3.Text = ""
        My.Forms.maincad.Text太陽Ｐ重量1.Text = ""
        My.Forms.maincad.Text太陽Ｐ重量2.Text = ""
        My.Forms.maincad.Text太陽Ｐ重量3.Text = ""

        ' Later defaults for these boxes: 荷重 from slot 30, 積載 from slot 31, 地震時積載 from slot 32.
        ' 面積, 重量 and 地震時重量 stay blank.
        My.Forms.maincad.Text小屋裏荷重1.Text = ""
        My.Forms.maincad.Text小屋裏荷重2.Text = ""
        My.Forms.maincad.Text小屋裏荷重3.Text = ""
        My.Forms.maincad.Text小屋裏積載1.Text = ""
        My.Forms.maincad.Text小屋裏積載2.Text = ""
        My.Forms.maincad.Text小屋裏積載3.Text = ""
        My.Forms.maincad.Text小屋裏地震時積載1.Text = ""
        My.Forms.maincad.Text小屋裏地震時積載2.Text = ""
        My.Forms.maincad.Text小屋裏地震時積載3.Text = ""
        My.Forms.maincad.Text小屋裏面積1.Text = ""
        My.Forms.maincad.Text小屋裏面積2.Text = ""
        My.Forms.maincad.Text小屋裏面積3.Text = ""
        My.Forms.maincad.Text小屋裏重量1.Text = ""
        My.Forms.maincad.Text小屋裏重量2.Text = ""
        My.Forms.maincad.Text小屋裏重量3.Text = ""
        My.Forms.maincad.Text小屋裏地震時重量1.Text = ""
        My.Forms.maincad.Text小屋裏地震時重量2.Text = ""
        My.Forms.maincad.Text小屋裏地震時重量3.Text = ""

        ' Exterior wall finish boxes 1 to 4 of each set are refilled from slots 40, 41, 42 and 25,
        ' and box 5 stays blank. 開口率 is refilled from slot 49, while 長, 面積, 重量 and 採用重量 remain
        ' empty.
        My.Forms.maincad.Text外壁仕上重量11.Text = ""
        My.Forms.maincad.Text外壁仕上重量12.Text = ""
        My.Forms.maincad.Text外壁仕上重量13.Text = ""
        My.Forms.maincad.Text外壁仕上重量14.Text = ""
        My.Forms.maincad.Text外壁仕上重量15.Text = ""
        My.Forms.maincad.Text外壁仕上重量21.Text = ""
        My.Forms.maincad.Text外壁仕上重量22.Text = ""
        My.Forms.maincad.Text外壁仕上重量23.Text = ""
        My.Forms.maincad.Text外壁仕上重量24.Text = ""
        My.Forms.maincad.Text外壁仕上重量25.Text = ""
        My.Forms.maincad.Text外壁仕上重量31.Text = ""
        My.Forms.maincad.Text外壁仕上重量32.Text = ""
        My.Forms.maincad.Text外壁仕上重量33.Text = ""
        My.Forms.maincad.Text外壁仕上重量34.Text = ""
        My.Forms.maincad.Text外壁仕上重量35.Text = ""
        My.Forms.maincad.Text外壁長1.Text = ""
        My.Forms.maincad.Text外壁長2.Text = ""
        My.Forms.maincad.Text外壁長3.Text = ""
        My.Forms.maincad.Text外壁開口率1.Text = ""
        My.Forms.maincad.Text外壁開口率2.Text = ""
        My.Forms.maincad.Text外壁開口率3.Text = ""
        My.Forms.maincad.Text外壁面積1.Text = ""
        My.Forms.maincad.Text外壁面積2.Text = ""
        My.Forms.maincad.Text外壁面積3.Text = ""
        My.Forms.maincad.Text外壁重量1.Text = ""
        My.Forms.maincad.Text外壁重量2.Text = ""
        My.Forms.maincad.Text外壁重量3.Text = ""
        My.Forms.maincad.Text外壁採用重量1.Text = ""
        My.Forms.maincad.Text外壁採用重量2.Text = ""
        My.Forms.maincad.Text外壁採用重量3.Text = ""

        ' Neither 開口面積 nor any of the six 軒上壁面積 boxes gets a default. The 軒上壁面積 boxes are cleared
        ' a second time inside the set 1 section, including those with set 2 and set 3 suffixes.
        My.Forms.maincad.Text外壁開口面積1.Text = ""
        My.Forms.maincad.Text外壁開口面積2.Text = ""
        My.Forms.maincad.Text外壁開口面積3.Text = ""
        My.Forms.maincad.Text軒上壁面積11.Text = ""
        My.Forms.maincad.Text軒上壁面積12.Text = ""
        My.Forms.maincad.Text軒上壁面積21.Text = ""
        My.Forms.maincad.Text軒上壁面積22.Text = ""
        My.Forms.maincad.Text軒上壁面積31.Text = ""
        My.Forms.maincad.Text軒上壁面積32.Text = ""

        ' Interior walls have three finish boxes per set (slots 50, 51, 52) and a 開口率 from slot
        ' 56, with no fourth finish box and no check box.
        My.Forms.maincad.Text内壁仕上重量11.Text = ""
        My.Forms.maincad.Text内壁仕上重量12.Text = ""
        My.Forms.maincad.Text内壁仕上重量13.Text = ""
        My.Forms.maincad.Text内壁仕上重量21.Text = ""
        My.Forms.maincad.Text内壁仕上重量22.Text = ""
        My.Forms.maincad.Text内壁仕上重量23.Text = ""
        My.Forms.maincad.Text内壁仕上重量31.Text = ""
        My.Forms.maincad.Text内壁仕上重量32.Text = ""
        My.Forms.maincad.Text内壁仕上重量33.Text = ""
        My.Forms.maincad.Text内壁長1.Text = ""
        My.Forms.maincad.Text内壁長2.Text = ""
        My.Forms.maincad.Text内壁長3.Text = ""
        My.Forms.maincad.Text内壁開口率1.Text = ""
        My.Forms.maincad.Text内壁開口率2.Text = ""
        My.Forms.maincad.Text内壁開口率3.Text = ""
        My.Forms.maincad.Text内壁面積1.Text = ""
        My.Forms.maincad.Text内壁面積2.Text = ""
        My.Forms.maincad.Text内壁面積3.Text = ""
        My.Forms.maincad.Text内壁重量1.Text = ""
        My.Forms.maincad.Text内壁重量2.Text = ""
        My.Forms.maincad.Text内壁重量3.Text = ""
        My.Forms.maincad.Text内壁採用重量1.Text = ""
        My.Forms.maincad.Text内壁採用重量2.Text = ""
        My.Forms.maincad.Text内壁採用重量3.Text = ""

        ' 床 fields exist only for suffixes 1 and 2. Later defaults are finish slots 60, 61 and 62
        ' and 積載荷重 from slot 66.
        My.Forms.maincad.Text床仕上重量11.Text = ""
        My.Forms.maincad.Text床仕上重量12.Text = ""
        My.Forms.maincad.Text床仕上重量13.Text = ""
        My.Forms.maincad.Text床仕上重量21.Text = ""
        My.Forms.maincad.Text床仕上重量22.Text = ""
        My.Forms.maincad.Text床仕上重量23.Text = ""
        My.Forms.maincad.Text床積載荷重1.Text = ""
        My.Forms.maincad.Text床積載荷重2.Text = ""
        My.Forms.maincad.Text床面積1.Text = ""
        My.Forms.maincad.Text床面積2.Text = ""
        My.Forms.maincad.Text床重量1.Text = ""
        My.Forms.maincad.Text床重量2.Text = ""
        My.Forms.maincad.Text床採用重量1.Text = ""
        My.Forms.maincad.Text床採用重量2.Text = ""

        ' バル fields also exist only for suffixes 1 and 2. 荷重 comes from slot 70, 積載 from 71 and
        ' 断熱荷重 from 73; slot 72 goes to the separate バル地震時積載 boxes. 積雪荷重 never receives a default.
        My.Forms.maincad.Textバル荷重1.Text = ""
        My.Forms.maincad.Textバル荷重2.Text = ""
        My.Forms.maincad.Textバル断熱荷重1.Text = ""
        My.Forms.maincad.Textバル断熱荷重2.Text = ""
        My.Forms.maincad.Textバル積雪荷重1.Text = ""
        My.Forms.maincad.Textバル積雪荷重2.Text = ""
        My.Forms.maincad.Textバル積載1.Text = ""
        My.Forms.maincad.Textバル積載2.Text = ""
        My.Forms.maincad.Textバル面積1.Text = ""
        My.Forms.maincad.Textバル面積2.Text = ""
        My.Forms.maincad.Textバル重量1.Text = ""
        My.Forms.maincad.Textバル重量2.Text = ""
        My.Forms.maincad.Textバル採用重量1.Text = ""
        My.Forms.maincad.Textバル採用重量2.Text = ""

        ' The first three boxes are blanked here and rewritten further down from KankyoSettei and
        ' Messages. Label振動特性係数Rt, Label固有周期 and the three height boxes are not refilled and end
        ' blank.
        My.Forms.maincad.Text建物地震地域係数.Text = ""
        My.Forms.maincad.Text標準せん断力係数.Text = ""
        My.Forms.maincad.Text調整係数.Text = ""
        My.Forms.maincad.Label振動特性係数Rt.Text = ""
        My.Forms.maincad.Label固有周期.Text = ""
        My.Forms.maincad.Text建物高h.Text = ""
        My.Forms.maincad.Text建物最高高.Text = ""
        My.Forms.maincad.Text建物軒高.Text = ""

        ' The per-story result labels are grouped as R層, 3層 and 2層. This routine has no 1層 labels
        ' to clear.
        My.Forms.maincad.Label屋根重量R層.Text = ""
        My.Forms.maincad.Label太陽Ｐ重量R層.Text = ""
        My.Forms.maincad.Label小屋裏重量R層.Text = ""
        My.Forms.maincad.Label外壁重量R層軒上.Text = ""
        My.Forms.maincad.Label外壁重量R層.Text = ""
        My.Forms.maincad.Label内壁重量R層.Text = ""
        My.Forms.maincad.Label小計重量R層.Text = ""
        My.Forms.maincad.LabelΣＷR層.Text = ""
        My.Forms.maincad.LabelαR層.Text = ""
        My.Forms.maincad.LabelＡR層.Text = ""
        My.Forms.maincad.LabelＣR層.Text = ""
        My.Forms.maincad.LabelＱR層.Text = ""
        ' Only the two non-"2" SeismicWeight labels have their text cleared, but all four are
        ' hidden. The two "2" labels keep whatever text they held while invisible.
        My.Forms.maincad.SeismicWeightRoofRcLabel.Text = ""
        My.Forms.maincad.SeismicWeight3StoryRcLabel.Text = ""
        My.Forms.maincad.SeismicWeightRoofRc2Label.Visible = False
        My.Forms.maincad.SeismicWeightRoofRcLabel.Visible = False
        My.Forms.maincad.SeismicWeight3StoryRc2Label.Visible = False
        My.Forms.maincad.SeismicWeight3StoryRcLabel.Visible = False

        ' Both group boxes are forced back to the same fixed pixel width on every reset, so any
        ' width assigned to them elsewhere is undone here.
        My.Forms.maincad.GroupBox94.Width = 435
        My.Forms.maincad.GroupBox90.Width = 435

        ' ShearQ3FloorLabel takes the place that the LabelＱ…層 name pattern holds in the R層 and 2層
        ' lists, so a search for that pattern misses the 3層 shear label.
        My.Forms.maincad.Label屋根重量3層.Text = ""
        My.Forms.maincad.Label太陽Ｐ重量3層.Text = ""
        My.Forms.maincad.Label小屋裏重量3層.Text = ""
        My.Forms.maincad.Label床重量3層.Text = ""
        My.Forms.maincad.Labelバル重量3層.Text = ""
        My.Forms.maincad.Label上外壁重量3層.Text = ""
        My.Forms.maincad.Label上内壁重量3層.Text = ""
        My.Forms.maincad.Label下外壁重量3層軒上.Text = ""
        My.Forms.maincad.Label下外壁重量3層.Text = ""
        My.Forms.maincad.Label下内壁重量3層.Text = ""
        My.Forms.maincad.Label小計重量3層.Text = ""
        My.Forms.maincad.LabelΣＷ3層.Text = ""
        My.Forms.maincad.Labelα3層.Text = ""
        My.Forms.maincad.LabelＡ3層.Text = ""
        My.Forms.maincad.LabelＣ3層.Text = ""
        My.Forms.maincad.ShearQ3FloorLabel.Text = ""

        ' Same list as the 3層 block, with 2層 suffixes and LabelＱ2層 for the shear value.
        My.Forms.maincad.Label屋根重量2層.Text = ""
        My.Forms.maincad.Label太陽Ｐ重量2層.Text = ""
        My.Forms.maincad.Label小屋裏重量2層.Text = ""
        My.Forms.maincad.Label床重量2層.Text = ""
        My.Forms.maincad.Labelバル重量2層.Text = ""
        My.Forms.maincad.Label上外壁重量2層.Text = ""
        My.Forms.maincad.Label上内壁重量2層.Text = ""
        My.Forms.maincad.Label下外壁重量2層軒上.Text = ""
        My.Forms.maincad.Label下外壁重量2層.Text = ""
        My.Forms.maincad.Label下内壁重量2層.Text = ""
        My.Forms.maincad.Label小計重量2層.Text = ""
        My.Forms.maincad.LabelΣＷ2層.Text = ""
        My.Forms.maincad.Labelα2層.Text = ""
        My.Forms.maincad.LabelＡ2層.Text = ""
        My.Forms.maincad.LabelＣ2層.Text = ""
        My.Forms.maincad.LabelＱ2層.Text = ""

        '▲▲▲2012/07/16
        My.Forms.maincad.Text建物地震地域係数.Text = Format(Val(KankyoSettei(285)), Messages.ZoneFactorFormat())
        ' Val reads the leading numeric part of each KankyoSettei entry, so a stored "0.8x"
        ' becomes 0.8, and text that does not start with a number formats as zero. The zone box
        ' uses ZoneFactorFormat, while the shear box uses the ValueFormat shared with the other
        ' defaults.
        My.Forms.maincad.Text標準せん断力係数.Text = Format(Val(KankyoSettei(286)), Messages.ValueFormat())
        ' The adjustment box takes fixed text from Messages rather than a stored setting, so
        ' editing KankyoSettei does not change it.
        My.Forms.maincad.Text調整係数.Text = Messages.AdjustmentFactorText()
        '▲▲▲
        My.Forms.maincad.Check未計算.BackColor = Color.Gray

        ' Any background previously assigned to these groups is replaced by the system Control
        ' color. Set 3 lists only the 屋根, 外壁 and 内壁 groups, matching the absence of 床 and バル
        ' fields for that set.
        My.Forms.maincad.Group屋根重量1.BackColor = Color.FromKnownColor(KnownColor.Control)
        My.Forms.maincad.GroupBox64.BackColor = Color.FromKnownColor(KnownColor.Control)
        My.Forms.maincad.Group外壁重量1.BackColor = Color.FromKnownColor(KnownColor.Control)
        My.Forms.maincad.Group内壁重量1.BackColor = Color.FromKnownColor(KnownColor.Control)
        My.Forms.maincad.Group床重量1.BackColor = Color.FromKnownColor(KnownColor.Control)
        My.Forms.maincad.Groupバルコニー重量1.BackColor = Color.FromKnownColor(KnownColor.Control)
        My.Forms.maincad.Group屋根重量2.BackColor = Color.FromKnownColor(KnownColor.Control)
        My.Forms.maincad.Group外壁重量2.BackColor = Color.FromKnownColor(KnownColor.Control)
        My.Forms.maincad.Group内壁重量2.BackColor = Color.FromKnownColor(KnownColor.Control)
        My.Forms.maincad.Group床重量2.BackColor = Color.FromKnownColor(KnownColor.Control)
        My.Forms.maincad.Groupバルコニー重量2.BackColor = Color.FromKnownColor(KnownColor.Control)
        My.Forms.maincad.Group屋根重量3.BackColor = Color.FromKnownColor(KnownColor.Control)
        My.Forms.maincad.Group外壁重量3.BackColor = Color.FromKnownColor(KnownColor.Control)
        My.Forms.maincad.Group内壁重量3.BackColor = Color.FromKnownColor(KnownColor.Control)

        '■1階   
        My.Forms.maincad.Radio屋根仕上11.Checked = True
        ' Setting Radio屋根仕上11.Checked clears the other radio buttons in its container and, if the
        ' state changed, raises CheckedChanged before this line runs. The blanking and hiding that
        ' follow therefore decide the text box's final state regardless of what a handler did.
        My.Forms.maincad.Text屋根仕上10.Text = ""
        My.Forms.maincad.Text屋根仕上10.Visible = False

        ' After the slope radio is reset, the coefficient gets Messages.CoefficientText and the
        ' manual slope box, its calculate button and its label are hidden. The coefficient is
        ' written again in the later defaults block with the same text.
        My.Forms.maincad.Radio屋根勾配10.Checked = True
        My.Forms.maincad.Text屋根勾配係数1.Text = Messages.CoefficientText()
        My.Forms.maincad.Text屋根勾配1.Text = ""
        My.Forms.maincad.Text屋根勾配1.Visible = False '0415
        My.Forms.maincad.Button屋根勾配計算1.Visible = False
        My.Forms.maincad.Label屋根勾配1.Visible = False '0415

        ' The eaves radio follows the same pattern, and the detailed length group is hidden with
        ' both of its boxes blanked, so stale lengths cannot resurface when the group is shown
        ' again.
        My.Forms.maincad.Radio軒の出10.Checked = True
        My.Forms.maincad.Text軒の出係数1.Text = Messages.CoefficientText()
        My.Forms.maincad.Text軒の出1.Text = ""
        My.Forms.maincad.Text軒の出1.Visible = False '0415
        My.Forms.maincad.Button詳細建物辺長計算1.Visible = False
        My.Forms.maincad.Label軒の出1.Visible = False '0415
        My.Forms.maincad.Text詳細建物短辺長1.Text = ""
        My.Forms.maincad.Text詳細建物長辺長1.Text = ""
        My.Forms.maincad.Group詳細建物辺長1.Visible = False

        ' The 外壁, 内壁 and 床 finish radios return to their first option for set 1, each raising
        ' CheckedChanged only if its state changes.
        My.Forms.maincad.Radio外壁仕上11.Checked = True
        My.Forms.maincad.Radio内壁仕上11.Checked = True
        My.Forms.maincad.Radio床仕上11.Checked = True

        '■2階   
        My.Forms.maincad.Radio屋根仕上21.Checked = True
        ' The 2階 block repeats the 1階 sequence with suffix 2, so the hide and blank lines again
        ' run after the radio change.
        My.Forms.maincad.Text屋根仕上20.Text = ""
        My.Forms.maincad.Text屋根仕上20.Visible = False

        My.Forms.maincad.Radio屋根勾配20.Checked = True
        My.Forms.maincad.Text屋根勾配係数2.Text = Messages.CoefficientText()
        My.Forms.maincad.Text屋根勾配2.Text = ""
        My.Forms.maincad.Text屋根勾配2.Visible = False '0415
        My.Forms.maincad.Button屋根勾配計算2.Visible = False
        My.Forms.maincad.Label屋根勾配2.Visible = False '0415

        My.Forms.maincad.Radio軒の出20.Checked = True
        My.Forms.maincad.Text軒の出係数2.Text = Messages.CoefficientText()
        My.Forms.maincad.Text軒の出2.Text = ""
        My.Forms.maincad.Text軒の出2.Visible = False '0415
        My.Forms.maincad.Button詳細建物辺長計算2.Visible = False
        My.Forms.maincad.Label軒の出2.Visible = False '0415
        My.Forms.maincad.Text詳細建物短辺長2.Text = ""
        My.Forms.maincad.Text詳細建物長辺長2.Text = ""
        My.Forms.maincad.Group詳細建物辺長2.Visible = False

        My.Forms.maincad.Radio外壁仕上21.Checked = True
        My.Forms.maincad.Radio内壁仕上21.Checked = True
        My.Forms.maincad.Radio床仕上21.Checked = True

        '■3階   
        My.Forms.maincad.Radio屋根仕上31.Checked = True
        ' The 3階 block repeats the pattern but has no 床 finish radio, consistent with set 3 having
        ' no floor fields in this routine.
        My.Forms.maincad.Text屋根仕上30.Text = ""
        My.Forms.maincad.Text屋根仕上30.Visible = False


        My.Forms.maincad.Radio屋根勾配30.Checked = True
        My.Forms.maincad.Text屋根勾配係数3.Text = Messages.CoefficientText()
        My.Forms.maincad.Text屋根勾配3.Text = ""
        My.Forms.maincad.Text屋根勾配3.Visible = False '0415
        My.Forms.maincad.Button屋根勾配計算3.Visible = False
        My.Forms.maincad.Label屋根勾配3.Visible = False '0415

        My.Forms.maincad.Radio軒の出30.Checked = True
        My.Forms.maincad.Text軒の出係数3.Text = Messages.CoefficientText()
        My.Forms.maincad.Text軒の出3.Text = ""
        My.Forms.maincad.Text軒の出3.Visible = False '0412
        My.Forms.maincad.Button詳細建物辺長計算3.Visible = False
        My.Forms.maincad.Label軒の出3.Visible = False '0415
        My.Forms.maincad.Text詳細建物短辺長3.Text = ""
        My.Forms.maincad.Text詳細建物長辺長3.Text = ""
        My.Forms.maincad.Group詳細建物辺長3.Visible = False

        My.Forms.maincad.Radio外壁仕上31.Checked = True
        My.Forms.maincad.Radio内壁仕上31.Checked = True


        ' Slot 23 is the only default tested for zero. When it is zero, all three 屋根地震時積載 boxes
        ' stay blank; any other value, for example 600, is formatted into all three. Every other
        ' slot below is formatted even when it is zero, so those boxes show a formatted zero
        ' instead of a blank.
        If ChitairyokuKankyo(23) = 0 Then
            My.Forms.maincad.Text屋根地震時積載1.Text = ""
            My.Forms.maincad.Text屋根地震時積載2.Text = ""
            My.Forms.maincad.Text屋根地震時積載3.Text = ""
        Else
            My.Forms.maincad.Text屋根地震時積載1.Text = Format(ChitairyokuKankyo(23), Messages.ValueFormat())
            My.Forms.maincad.Text屋根地震時積載2.Text = Format(ChitairyokuKankyo(23), Messages.ValueFormat())
            My.Forms.maincad.Text屋根地震時積載3.Text = Format(ChitairyokuKankyo(23), Messages.ValueFormat())
        End If

        '------------------------------------------------------
        My.Forms.maincad.Text屋根地震時単位重量1.Text = ""
        My.Forms.maincad.Text屋根地震時重量1.Text = ""

        ' 小屋裏地震時積載 takes slot 32 in every set. The 床 and バル seismic boxes below, filled from slots
        ' 67 and 72, were not touched in the first pass, so these lines are their only reset.
        My.Forms.maincad.Text小屋裏地震時積載1.Text = Format(ChitairyokuKankyo(32), Messages.ValueFormat())
        My.Forms.maincad.Text小屋裏地震時重量1.Text = ""

        My.Forms.maincad.Text床地震時積載荷重1.Text = Format(ChitairyokuKankyo(67), Messages.ValueFormat())
        My.Forms.maincad.Text床地震時重量1.Text = ""

        My.Forms.maincad.Textバル地震時積載1.Text = Format(ChitairyokuKankyo(72), Messages.ValueFormat())
        My.Forms.maincad.Textバル地震時重量1.Text = ""

        '------------------------------------------------------
        My.Forms.maincad.Text屋根地震時単位重量2.Text = ""
        My.Forms.maincad.Text屋根地震時重量2.Text = ""

        My.Forms.maincad.Text小屋裏地震時積載2.Text = Format(ChitairyokuKankyo(32), Messages.ValueFormat())
        My.Forms.maincad.Text小屋裏地震時重量2.Text = ""

        My.Forms.maincad.Text床地震時積載荷重2.Text = Format(ChitairyokuKankyo(67), Messages.ValueFormat())
        My.Forms.maincad.Text床地震時重量2.Text = ""

        My.Forms.maincad.Textバル地震時積載2.Text = Format(ChitairyokuKankyo(72), Messages.ValueFormat())
        My.Forms.maincad.Textバル地震時重量2.Text = ""

        '------------------------------------------------------
        My.Forms.maincad.Text屋根地震時単位重量3.Text = ""
        My.Forms.maincad.Text屋根地震時重量3.Text = ""

        My.Forms.maincad.Text小屋裏地震時積載3.Text = Format(ChitairyokuKankyo(32), Messages.ValueFormat())
        My.Forms.maincad.Text小屋裏地震時重量3.Text = ""

        ' The fifth roof finish boxes and both バル積雪荷重 boxes are cleared again and never refilled,
        ' so they end blank.
        My.Forms.maincad.Text屋根仕上重量15.Text = ""
        My.Forms.maincad.Text屋根仕上重量25.Text = ""
        My.Forms.maincad.Text屋根仕上重量35.Text = ""

        My.Forms.maincad.Textバル積雪荷重1.Text = ""
        My.Forms.maincad.Textバル積雪荷重2.Text = ""

        ' Set 1 roof finish defaults come from slots 10, 11 and 12 and then slot 24. Sets 2 and 3
        ' reuse exactly these four slots further down.
        My.Forms.maincad.Text屋根仕上重量11.Text = Format(ChitairyokuKankyo(10), Messages.ValueFormat())
        My.Forms.maincad.Text屋根仕上重量12.Text = Format(ChitairyokuKankyo(11), Messages.ValueFormat())
        My.Forms.maincad.Text屋根仕上重量13.Text = Format(ChitairyokuKankyo(12), Messages.ValueFormat())
        My.Forms.maincad.Text屋根仕上重量14.Text = Format(ChitairyokuKankyo(24), Messages.ValueFormat())

        ' For sets 1 and 2 this second CoefficientText write is the value that remains. Set 3 is
        ' handled differently in its own block.
        My.Forms.maincad.Text屋根勾配係数1.Text = Messages.CoefficientText()
        My.Forms.maincad.Text軒の出係数1.Text = Messages.CoefficientText()
        My.Forms.maincad.Text屋根単位重量1.Text = ""

        '0706ここから
        My.Forms.maincad.Text屋根面積1.Text = ""
        My.Forms.maincad.Text屋根面積01.Text = ""
        '0706ここから

        My.Forms.maincad.Label屋根重量1.Text = ""
        My.Forms.maincad.Text屋根重量1.Text = ""
        My.Forms.maincad.Text屋根採用重量1.Text = ""

        My.Forms.maincad.Text屋根単位重量11.Text = ""
        My.Forms.maincad.Text屋根床面積1.Text = ""

        ' 小屋裏荷重11 shares slot 30 with 小屋裏荷重1, so the two show the same default. 小屋裏荷重21 has no
        ' matching assignment.
        My.Forms.maincad.Text小屋裏荷重11.Text = Format(ChitairyokuKankyo(30), Messages.ValueFormat())
        My.Forms.maincad.Text小屋裏面積11.Text = ""

        My.Forms.maincad.Text小屋裏荷重1.Text = Format(ChitairyokuKankyo(30), Messages.ValueFormat())
        My.Forms.maincad.Text小屋裏積載1.Text = Format(ChitairyokuKankyo(31), Messages.ValueFormat())
        My.Forms.maincad.Text小屋裏面積1.Text = ""
        My.Forms.maincad.Text小屋裏重量1.Text = ""


        ' Exterior wall defaults read slots 40, 41, 42 and then 25, the same order used for sets 2
        ' and 3.
        My.Forms.maincad.Text外壁仕上重量11.Text = Format(ChitairyokuKankyo(40), Messages.ValueFormat())
        My.Forms.maincad.Text外壁仕上重量12.Text = Format(ChitairyokuKankyo(41), Messages.ValueFormat())
        My.Forms.maincad.Text外壁仕上重量13.Text = Format(ChitairyokuKankyo(42), Messages.ValueFormat())
        My.Forms.maincad.Text外壁仕上重量14.Text = Format(ChitairyokuKankyo(25), Messages.ValueFormat())

        My.Forms.maincad.Text外壁長1.Text = "" ' 0720変更
        ' All six 軒上壁面積 boxes are cleared here, including those for sets 2 and 3, which have no
        ' such lines in their own sections.
        My.Forms.maincad.Text軒上壁面積11.Text = ""
        My.Forms.maincad.Text軒上壁面積12.Text = ""
        My.Forms.maincad.Text軒上壁面積21.Text = ""
        My.Forms.maincad.Text軒上壁面積22.Text = ""
        My.Forms.maincad.Text軒上壁面積31.Text = ""
        My.Forms.maincad.Text軒上壁面積32.Text = ""
        ' The check box is turned on before the 開口率 box is filled from slot 49, and 開口面積 is
        ' blanked. Sets 2 and 3 repeat this order.
        My.Forms.maincad.Check外壁開口面積率1.Checked = True
        My.Forms.maincad.Text外壁開口率1.Text = Format(ChitairyokuKankyo(49), Messages.ValueFormat())
        My.Forms.maincad.Text外壁開口面積1.Text = ""
        My.Forms.maincad.Text外壁面積1.Text = ""
        My.Forms.maincad.Text外壁重量1.Text = ""
        My.Forms.maincad.Text外壁採用重量1.Text = ""


        ' Interior wall defaults: finishes from slots 50 to 52 and 開口率 from slot 56, with length,
        ' area and weights left blank.
        My.Forms.maincad.Text内壁仕上重量11.Text = Format(ChitairyokuKankyo(50), Messages.ValueFormat())
        My.Forms.maincad.Text内壁仕上重量12.Text = Format(ChitairyokuKankyo(51), Messages.ValueFormat())
        My.Forms.maincad.Text内壁仕上重量13.Text = Format(ChitairyokuKankyo(52), Messages.ValueFormat())
        My.Forms.maincad.Text内壁長1.Text = ""
        My.Forms.maincad.Text内壁開口率1.Text = Format(ChitairyokuKankyo(56), Messages.ValueFormat())
        My.Forms.maincad.Text内壁面積1.Text = ""
        My.Forms.maincad.Text内壁重量1.Text = ""
        My.Forms.maincad.Text内壁採用重量1.Text = ""

        ' Floor defaults: finishes from slots 60 to 62 and 積載荷重 from slot 66. The 面積 and weight
        ' boxes stay blank until filled in.
        My.Forms.maincad.Text床仕上重量11.Text = Format(ChitairyokuKankyo(60), Messages.ValueFormat())
        My.Forms.maincad.Text床仕上重量12.Text = Format(ChitairyokuKankyo(61), Messages.ValueFormat())
        My.Forms.maincad.Text床仕上重量13.Text = Format(ChitairyokuKankyo(62), Messages.ValueFormat())
        My.Forms.maincad.Text床面積1.Text = ""
        My.Forms.maincad.Text床積載荷重1.Text = Format(ChitairyokuKankyo(66), Messages.ValueFormat())
        My.Forms.maincad.Text床重量1.Text = ""
        My.Forms.maincad.Text床採用重量1.Text = ""

        ' Balcony defaults read slots 70, 71 and 73; slot 72 is skipped here because it feeds
        ' バル地震時積載 in the seismic block above.
        My.Forms.maincad.Textバル荷重1.Text = Format(ChitairyokuKankyo(70), Messages.ValueFormat())
        My.Forms.maincad.Textバル積載1.Text = Format(ChitairyokuKankyo(71), Messages.ValueFormat())
        My.Forms.maincad.Textバル断熱荷重1.Text = Format(ChitairyokuKankyo(73), Messages.ValueFormat())
        My.Forms.maincad.Textバル面積1.Text = ""
        My.Forms.maincad.Textバル重量1.Text = ""
        My.Forms.maincad.Textバル採用重量1.Text = ""

        ' 太陽Ｐ荷重 takes slot 26, and its area and weight boxes are left blank.
        My.Forms.maincad.Text太陽Ｐ荷重1.Text = Format(ChitairyokuKankyo(26), Messages.ValueFormat())
        My.Forms.maincad.Text太陽Ｐ面積1.Text = ""
        My.Forms.maincad.Text太陽Ｐ重量1.Text = ""

        ' Set 2 repeats the set 1 defaults slot for slot, so both sets start identical.
        My.Forms.maincad.Text屋根仕上重量21.Text = Format(ChitairyokuKankyo(10), Messages.ValueFormat())
        My.Forms.maincad.Text屋根仕上重量22.Text = Format(ChitairyokuKankyo(11), Messages.ValueFormat())
        My.Forms.maincad.Text屋根仕上重量23.Text = Format(ChitairyokuKankyo(12), Messages.ValueFormat())
        My.Forms.maincad.Text屋根仕上重量24.Text = Format(ChitairyokuKankyo(24), Messages.ValueFormat())

        My.Forms.maincad.Text屋根勾配係数2.Text = Messages.CoefficientText()
        My.Forms.maincad.Text軒の出係数2.Text = Messages.CoefficientText()
        My.Forms.maincad.Text屋根単位重量2.Text = ""

        '0706ここから
        My.Forms.maincad.Text屋根面積2.Text = ""
        My.Forms.maincad.Text屋根面積02.Text = ""
        '0706ここから

        My.Forms.maincad.Label屋根重量2.Text = ""
        My.Forms.maincad.Text屋根重量2.Text = ""
        My.Forms.maincad.Text屋根採用重量2.Text = ""

        My.Forms.maincad.Text屋根単位重量21.Text = ""
        My.Forms.maincad.Text屋根床面積2.Text = ""

        My.Forms.maincad.Text小屋裏荷重2.Text = Format(ChitairyokuKankyo(30), Messages.ValueFormat())
        My.Forms.maincad.Text小屋裏積載2.Text = Format(ChitairyokuKankyo(31), Messages.ValueFormat())
        My.Forms.maincad.Text小屋裏面積2.Text = ""
        My.Forms.maincad.Text小屋裏重量2.Text = ""


        My.Forms.maincad.Text外壁仕上重量21.Text = Format(ChitairyokuKankyo(40), Messages.ValueFormat())
        My.Forms.maincad.Text外壁仕上重量22.Text = Format(ChitairyokuKankyo(41), Messages.ValueFormat())
        My.Forms.maincad.Text外壁仕上重量23.Text = Format(ChitairyokuKankyo(42), Messages.ValueFormat())
        My.Forms.maincad.Text外壁仕上重量24.Text = Format(ChitairyokuKankyo(25), Messages.ValueFormat())

        My.Forms.maincad.Text外壁長2.Text = "" ' 0720変更
        My.Forms.maincad.Check外壁開口面積率2.Checked = True
        My.Forms.maincad.Text外壁開口率2.Text = Format(ChitairyokuKankyo(49), Messages.ValueFormat())
        My.Forms.maincad.Text外壁開口面積2.Text = ""
        My.Forms.maincad.Text外壁面積2.Text = ""
        My.Forms.maincad.Text外壁重量2.Text = ""
        My.Forms.maincad.Text外壁採用重量2.Text = ""

        My.Forms.maincad.Text内壁仕上重量21.Text = Format(ChitairyokuKankyo(50), Messages.ValueFormat())
        My.Forms.maincad.Text内壁仕上重量22.Text = Format(ChitairyokuKankyo(51), Messages.ValueFormat())
        My.Forms.maincad.Text内壁仕上重量23.Text = Format(ChitairyokuKankyo(52), Messages.ValueFormat())
        My.Forms.maincad.Text内壁長2.Text = ""
        My.Forms.maincad.Text内壁開口率2.Text = Format(ChitairyokuKankyo(56), Messages.ValueFormat())
        My.Forms.maincad.Text内壁面積2.Text = ""
        My.Forms.maincad.Text内壁重量2.Text = ""
        My.Forms.maincad.Text内壁採用重量2.Text = ""

        My.Forms.maincad.Text床仕上重量21.Text = Format(ChitairyokuKankyo(60), Messages.ValueFormat())
        My.Forms.maincad.Text床仕上重量22.Text = Format(ChitairyokuKankyo(61), Messages.ValueFormat())
        My.Forms.maincad.Text床仕上重量23.Text = Format(ChitairyokuKankyo(62), Messages.ValueFormat())
        My.Forms.maincad.Text床面積2.Text = ""
        My.Forms.maincad.Text床積載荷重2.Text = Format(ChitairyokuKankyo(66), Messages.ValueFormat())
        My.Forms.maincad.Text床重量2.Text = ""
        My.Forms.maincad.Text床採用重量2.Text = ""

        My.Forms.maincad.Textバル荷重2.Text = Format(ChitairyokuKankyo(70), Messages.ValueFormat())
        My.Forms.maincad.Textバル積載2.Text = Format(ChitairyokuKankyo(71), Messages.ValueFormat())
        My.Forms.maincad.Textバル断熱荷重2.Text = Format(ChitairyokuKankyo(73), Messages.ValueFormat())
        My.Forms.maincad.Textバル面積2.Text = ""
        My.Forms.maincad.Textバル重量2.Text = ""
        My.Forms.maincad.Textバル採用重量2.Text = ""

        My.Forms.maincad.Text太陽Ｐ荷重2.Text = Format(ChitairyokuKankyo(26), Messages.ValueFormat())
        My.Forms.maincad.Text太陽Ｐ面積2.Text = ""
        My.Forms.maincad.Text太陽Ｐ重量2.Text = ""

        My.Forms.maincad.Text屋根仕上重量31.Text = Format(ChitairyokuKankyo(10), Messages.ValueFormat())
        My.Forms.maincad.Text屋根仕上重量32.Text = Format(ChitairyokuKankyo(11), Messages.ValueFormat())
        My.Forms.maincad.Text屋根仕上重量33.Text = Format(ChitairyokuKankyo(12), Messages.ValueFormat())
        My.Forms.maincad.Text屋根仕上重量34.Text = Format(ChitairyokuKankyo(24), Messages.ValueFormat())


        ' Set 3 coefficients come from SlopeCoefficientText3 and EavesCoefficientText3, replacing
        ' the CoefficientText written in the 3階 block. Set 3 can therefore start with different
        ' coefficient text from sets 1 and 2.
        My.Forms.maincad.Text屋根勾配係数3.Text = Messages.SlopeCoefficientText3()
        My.Forms.maincad.Text軒の出係数3.Text = Messages.EavesCoefficientText3()
        My.Forms.maincad.Text屋根単位重量3.Text = ""

        '0706ここから
        My.Forms.maincad.Text屋根面積3.Text = ""
        My.Forms.maincad.Text屋根面積03.Text = ""
        '0706ここから

        My.Forms.maincad.Label屋根重量3.Text = ""
        My.Forms.maincad.Text屋根重量3.Text = ""
        My.Forms.maincad.Text屋根採用重量3.Text = ""

        My.Forms.maincad.Text屋根単位重量31.Text = ""
        My.Forms.maincad.Text屋根床面積3.Text = ""

        ' Set 3 小屋裏 defaults use slots 30 and 31 like the other sets.
        My.Forms.maincad.Text小屋裏荷重3.Text = Format(ChitairyokuKankyo(30), Messages.ValueFormat())
        My.Forms.maincad.Text小屋裏積載3.Text = Format(ChitairyokuKankyo(31), Messages.ValueFormat())
        My.Forms.maincad.Text小屋裏面積3.Text = ""
        My.Forms.maincad.Text小屋裏重量3.Text = ""


        My.Forms.maincad.Text外壁仕上重量31.Text = Format(ChitairyokuKankyo(40), Messages.ValueFormat())
        My.Forms.maincad.Text外壁仕上重量32.Text = Format(ChitairyokuKankyo(41), Messages.ValueFormat())
        My.Forms.maincad.Text外壁仕上重量33.Text = Format(ChitairyokuKankyo(42), Messages.ValueFormat())
        My.Forms.maincad.Text外壁仕上重量34.Text = Format(ChitairyokuKankyo(25), Messages.ValueFormat())

        ' Set 3 exterior wall defaults mirror sets 1 and 2, including the checked 開口面積率 box and
        ' 開口率 from slot 49.
        My.Forms.maincad.Text外壁長3.Text = ""
        My.Forms.maincad.Check外壁開口面積率3.Checked = True
        My.Forms.maincad.Text外壁開口率3.Text = Format(ChitairyokuKankyo(49), Messages.ValueFormat())
        My.Forms.maincad.Text外壁開口面積3.Text = ""
        My.Forms.maincad.Text外壁面積3.Text = ""
        My.Forms.maincad.Text外壁重量3.Text = ""
        My.Forms.maincad.Text外壁採用重量3.Text = ""


        My.Forms.maincad.Text内壁仕上重量31.Text = Format(ChitairyokuKankyo(50), Messages.ValueFormat())
        My.Forms.maincad.Text内壁仕上重量32.Text = Format(ChitairyokuKankyo(51), Messages.ValueFormat())
        My.Forms.maincad.Text内壁仕上重量33.Text = Format(ChitairyokuKankyo(52), Messages.ValueFormat())
        My.Forms.maincad.Text内壁長3.Text = ""
        My.Forms.maincad.Text内壁開口率3.Text = Format(ChitairyokuKankyo(56), Messages.ValueFormat())
        My.Forms.maincad.Text内壁面積3.Text = ""
        My.Forms.maincad.Text内壁重量3.Text = ""
        My.Forms.maincad.Text内壁採用重量3.Text = ""

        ' Set 3 ends with 太陽Ｐ; it receives no 床 or バル defaults because it has no such fields here.
        My.Forms.maincad.Text太陽Ｐ荷重3.Text = Format(ChitairyokuKankyo(26), Messages.ValueFormat())
        My.Forms.maincad.Text太陽Ｐ面積3.Text = ""
        My.Forms.maincad.Text太陽Ｐ重量3.Text = ""

        '0706ここから
        My.Forms.maincad.Text屋根面積01.Text = ""
        My.Forms.maincad.Text屋根面積02.Text = ""
        My.Forms.maincad.Text屋根面積03.Text = ""
        '0706ここから

    End Sub
End Module
End Namespace
