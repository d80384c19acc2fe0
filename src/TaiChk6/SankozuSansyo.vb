' Turns one shared form into one of several reference panels when it loads, choosing the layout
' and content from the global ReferenceDrawing code: a story panel (1), a tabbed survey sheet (2),
' free-text grids (10 and 11), a damping-fitting count table (30), a horizontal diaphragm spec
' list (100), eaves wall notes (230), and a 1460 calculation panel (240 and 241). The handler
' first places the form from positions saved in SankozuGamen, SankozuGamen2, KoFormSettei and
' KoFormWH, falling back to offsets from maincad. It then fills the chosen panel from global state
' such as CadData, Kaisu, Kaidate and the area sums. Finally it sets SankoFormChk to True.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class SankozuSansyo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The handler runs two If chains over the same ReferenceDrawing codes: the first only sets
    ''' position and size, and the second builds the content. A size set in the second chain
    ''' therefore overrides one from the first.
    ''' </summary>
    Private Sub SankozuSansyo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' These are two-slot counters for damping fittings on the current floor. Slot 0 collects
        ' CadData column 10 codes 0 to 3 and slot 1 collects codes 4 to 7. Mode 30 writes them
        ' straight into label text.
        Dim TategugaiSu(1) As Object
        Dim UdegugaiSu(1) As Object
        Dim i As Integer

        ' Timer2 on the main form is switched off while this form is shown, and nothing in this
        ' handler turns it back on.
        maincad.Timer2.Enabled = False

        'フォームの表示位置
        Group重心剛心.Left = 2
        Group重心剛心.Top = 3

        Group直下率.Left = 2
        Group直下率.Top = 3

        ' The corner-judgement table sits below three groups laid out side by side 106 px apart
        ' (left 100, 206 and 312).
        Panel隅部判定表.Left = 2
        Panel隅部判定表.Top = 80
        Group隅部両方向.Left = 100
        Group隅部両方向.Top = 3
        Group隅部片方向.Left = 206
        Group隅部片方向.Top = 3
        Group階数.Left = 312
        Group階数.Top = 3
        Panel制震金具表.Left = 2
        Panel制震金具表.Top = 3

        ' _isLoaded is True only while this handler runs and is cleared again at the very end.
        _isLoaded = True

        '任意文字　ＤａｔａＧｒｉｄＶｉｅｗ
        DataGridViewFreeX.Columns(0).ReadOnly = True
        DataGridViewFreeY.Columns(0).ReadOnly = True

        GroupFreeTextX.Left = 5
        GroupFreeTextX.Top = 5
        GroupFreeTextY.Left = 304
        GroupFreeTextY.Top = 5
        Button設定.Left = 196
        Button設定.Top = 161
        Button戻る.Left = 330
        Button戻る.Top = 161

        '水平構面入力用
        Group水平構面仕様.Left = 4
        Group水平構面仕様.Top = 3
        Group水平構面仕様.Width = 768

        ' Sending the tab control to the back keeps the groups placed at the same spot drawn above
        ' it when they are made visible.
        TabControl1.SendToBack()

        ' The horizontal diaphragm floor index is reset to 0 on every load, whatever the mode.
        HorizontalFloorNo = 0
        ' A saved coordinate of 0 means no position was stored. In that case the form goes 10 px
        ' right and 30 px down from the main form; for example, maincad.Left = 200 gives Left =
        ' 210. SankozuGamen values go through Val, while KoFormSettei values are assigned
        ' directly.
        If ReferenceDrawing = 1 Or ReferenceDrawing = 10 Or ReferenceDrawing = 11 Or ReferenceDrawing = 30 Then
            If SankozuGamen(0) = 0 Then
                Me.Left = maincad.Left + 10
            Else
                Me.Left = Val(SankozuGamen(0))
            End If

            If SankozuGamen(1) = 0 Then
                Me.Top = maincad.Top + 30
            Else
                Me.Top = Val(SankozuGamen(1))
            End If
        ElseIf ReferenceDrawing = 100 Then
            '水平構面入力
            If KoFormSettei(12, 0) = 0 Then
                Me.Left = maincad.Left + 10
            Else
                Me.Left = KoFormSettei(12, 0)
            End If

            If KoFormSettei(12, 1) = 0 Then
                Me.Top = maincad.Top + 30
            Else
                Me.Top = KoFormSettei(12, 1)
            End If
            Me.Width = 785
            ' The saved height in SankozuGamen2(2) drives the group height, kept 40 px smaller
            ' than the form. For example, a saved 400 gives a group of 360, and the default pair
            ' 290/250 keeps the same gap.
            If SankozuGamen2(2) = 0 Then
                Me.Height = 290
                Group水平構面仕様.Height = 250
            Else
                Me.Height = Val(SankozuGamen2(2))
                Group水平構面仕様.Height = Me.Height - 40
            End If
        ElseIf ReferenceDrawing = 230 Then
            '軒上外壁説明
            If KoFormSettei(13, 0) = 0 Then
                Me.Left = maincad.Left + 10
            Else
                Me.Left = KoFormSettei(13, 0)
            End If

            If KoFormSettei(13, 1) = 0 Then
                Me.Top = maincad.Top + 30
            Else
                Me.Top = KoFormSettei(13, 1)
            End If
        ElseIf ReferenceDrawing = 240 Or ReferenceDrawing = 241 Then
            '建告1460　計算書
            If KoFormSettei(12, 0) = 0 Then
                Me.Left = maincad.Left + 10
            Else
                Me.Left = KoFormSettei(12, 0)
            End If

            If KoFormSettei(12, 1) = 0 Then
                Me.Top = maincad.Top + 30
            Else
                Me.Top = KoFormSettei(12, 1)
            End If
            ' The fixed 800×360 size set here is only a default. KoFormWH row 12 replaces each
            ' dimension separately when its saved value is nonzero.
            Me.Width = 800
            Me.Height = 360

            Panel建告1460.Width = 785
            Panel建告1460.Height = 320
            Panel建告1460.Left = 5
            Panel建告1460.Top = 5

            If KoFormWH(12, 0) = 0 Then
                Me.Width = 800
            Else
                Me.Width = KoFormWH(12, 0)
            End If
            If KoFormWH(12, 1) = 0 Then
                Me.Height = 360
            Else
                Me.Height = KoFormWH(12, 1)
            End If
        End If

        ' Content setup starts here. The position chosen above is kept, but several branches set
        ' Width and Height again.
        If ReferenceDrawing = 1 Then
            ' When SetugoKekkaHyoji is 1 the form grows to 281 px to show the ratio and
            ' corner-judgement groups; otherwise it is 221 px high and shows the centroid group.
            If SetugoKekkaHyoji = 1 Then
                Me.Text = mal()
                Me.Width = 396
                Me.Height = 281
                Group階数.Visible = True
                '重心剛心用表示 直下率

                Group直下率.Visible = True
                '隅部判定表
                Group隅部両方向.Visible = True
                Group隅部片方向.Visible = True
                Panel隅部判定表.Visible = True
            Else
                Me.Text = mam()

                Me.Width = 396
                Me.Height = 221
                Group階数.Visible = True
                Group重心剛心.Visible = True

            End If
            ' Kaidate 0 leaves only floor 1 selectable, Kaidate 1 leaves floors 1 and 2, and any
            ' other value leaves all three. A Kaisu value outside 1 to 3 checks no radio button.
            If Kaidate = 0 Then
                Radio２階.Enabled = False
                Radio３階.Enabled = False
            ElseIf Kaidate = 1 Then
                Radio３階.Enabled = False
            End If
            If Kaisu = 1 Then
                Radio１階.Checked = True
            End If
            If Kaisu = 2 Then
                Radio２階.Checked = True
            End If
            If Kaisu = 3 Then
                Radio３階.Checked = True
            End If

            If NanameKabeUMU = True Then
                Label隅部注意書.Visible = True
            End If

        ElseIf ReferenceDrawing = 2 Then
            ' _surveyRecord wraps TabControl1 and is used below to hide tab page 5 when only one
            ' report date applies.
            _surveyRecord = New TabPageVisibility(TabControl1)

            ' The survey sheet takes the main form's height minus 20 and is centred on it
            ' horizontally. For example, maincad.Left = 0 and Width = 1250 give Left = Int((1250 -
            ' 850) / 2) = 200. Top is clamped to at least 5.
            Me.Width = 850
            Me.Height = maincad.Height - 20
            Me.Left = Int(maincad.Left + (maincad.Width - Me.Width) / 2)
            Me.Top = maincad.Top
            If Me.Top < 5 Then
                Me.Top = 5
            End If


            Me.Text = man()
            TabControl1.Visible = True
            TabControl1.Width = 810
            ' The tab control leaves an 80 px band at the bottom, and the settings-button panel is
            ' placed in that band at Height - 70.
            TabControl1.Height = Me.Height - 80
            TabControl1.Top = 10
            TabControl1.Left = Int((Me.Width - TabControl1.Width) / 2)

            Panel7.Left = Int((Me.Width - Panel7.Width) / 2)
            Panel7.Top = 100
            Panel7.Visible = False

            ComboBox1.Items.Clear()
            ComboBox1.Items.Add(hnq())
            ComboBox1.Items.Add(hno())
            ComboBox1.Items.Add(hnl())

            Panel設定ボタン.Visible = True
            Panel設定ボタン.Top = Me.Height - 70
            Panel設定ボタン.Left = Int((Me.Width - Panel設定ボタン.Width) / 2)

            ' Only TaiShindanKOHO values 1 to 3 replace the first survey checkbox caption; any
            ' other value keeps the caption the form already has.
            If TaiShindanKOHO = 1 Then
                Check調査構造１.Text = kep()
            ElseIf TaiShindanKOHO = 2 Then
                Check調査構造１.Text = keq()
            ElseIf TaiShindanKOHO = 3 Then
                Check調査構造１.Text = ker()
            End If

            ' Every date combo gets the same two entries before PopulateSurveyControls runs, so
            ' those entries exist when the controls are filled.
            Combo調査年.Items.Add(lzu())
            Combo調査年.Items.Add(lzo())
            Combo報告年1.Items.Add(lzu())
            Combo報告年1.Items.Add(lzo())
            Combo報告年2.Items.Add(lzu())
            Combo報告年2.Items.Add(lzo())
            Combo事務所登録.Items.Add(lzu())
            Combo事務所登録.Items.Add(lzo())
            Combo診断事務所登録.Items.Add(lzu())
            Combo診断事務所登録.Items.Add(lzo())
            Combo診断技術者登録.Items.Add(lzu())
            Combo診断技術者登録.Items.Add(lzo())
            Combo受付年月日.Items.Add(lzu())
            Combo受付年月日.Items.Add(lzo())
            PopulateSurveyControls()

            ' HokokusyoBango 2 shows the second report date controls and retitles the group. Any
            ' other value hides tab page 5 instead. Value 4 additionally shows the completion
            ' month field.
            If HokokusyoBango = 2 Then
                GroupBox2.Text = mao()
                Text報告年2.Visible = True
                Text報告月2.Visible = True
                Text報告日2.Visible = True
                Label203.Visible = True
                Label208.Visible = True
                Label209.Visible = True
                Combo報告年2.Visible = True

            Else
                _surveyRecord.ChangeTabPageVisible(5, False)

            End If
            If HokokusyoBango = 4 Then
                Text調査竣工月.Visible = True
                Label42.Visible = True

            End If


            ' The roof survey button is enabled only when this sum is positive; if every term is 0
            ' it stays disabled. The sum takes most area kinds from floors 1 and 2, porch area
            ' only from floor 1, and only SumKoyauraMenseki from floor 3.
            If (SumKoyauraMenseki(1) + SumKoyauraSakujoMenseki(1) + SumBalMenseki(1) + SumOHMenseki(1) + SumPochMenseki(1) + SumKoyauraMenseki(2) + SumKoyauraSakujoMenseki(2) + SumBalMenseki(2) + SumOHMenseki(2) + SumKoyauraMenseki(3)) > 0 Then
                Button調査小屋面.Enabled = True
            Else
                Button調査小屋面.Enabled = False
            End If
            ' Focus is moved to Panel1 once the survey sheet is set up.
            Panel1.Select()
        ElseIf ReferenceDrawing = 10 Then
            '任意　図面用文字
            Me.Text = map()

            Me.Width = 612
            Me.Height = 223


            GroupFreeTextX.Visible = True
            GroupFreeTextY.Visible = True

            Button設定.Visible = True
            Button戻る.Visible = True
            ' Mode 10 fills the grids with the headers they already have. Mode 11 below first
            ' renames headers and group titles, then calls FillAxisRowsWithTolerance instead.
            FillAxisRows()

        ElseIf ReferenceDrawing = 11 Then
            '任意　図面用文字
            Me.Text = maq()

            Me.Width = 612
            Me.Height = 223

            GroupFreeTextX.Visible = True
            GroupFreeTextY.Visible = True

            Button設定.Visible = True
            Button戻る.Visible = True

            DataGridViewFreeX.Columns(0).HeaderText = lfo()
            DataGridViewFreeX.Columns(1).HeaderText = jbd()
            DataGridViewFreeY.Columns(0).HeaderText = lfo()
            DataGridViewFreeY.Columns(1).HeaderText = jbf()

            GroupFreeTextX.Text = mar()
            GroupFreeTextY.Text = mas()
            FillAxisRowsWithTolerance()
        ElseIf ReferenceDrawing = 30 Then
            Me.Text = lrd()
            Me.Width = 396
            Me.Height = 130

            Panel制震金具表.Visible = True
            ' Both wall-count labels start from the same text. Each matching wall reads its label
            ' back through Val and adds one, so the label text itself serves as the counter.
            LabelSeismicWallXLocation.Text = П()
            LabelSeismicWallYLocation.Text = П()

            For i = 0 To 1
                TategugaiSu(i) = 0
                UdegugaiSu(i) = 0
            Next
            ' Only CadData rows 1 to LineCount whose column 8 equals the current Kaisu are
            ' counted. Type 200 rows are sorted by column 10 into the two slot pairs, and codes
            ' outside 0 to 7 are not counted. For example, codes 1, 3 and 4 give TategugaiSu(0) =
            ' 2 and UdegugaiSu(1) = 1.
            For i = 1 To LineCount
                If CadData(i, 8) = Kaisu And CadData(i, 0) = 200 Then
                    If CadData(i, 10) = 0 Or CadData(i, 10) = 2 Then
                        UdegugaiSu(0) = UdegugaiSu(0) + 1
                    ElseIf CadData(i, 10) = 1 Or CadData(i, 10) = 3 Then
                        TategugaiSu(0) = TategugaiSu(0) + 1
                    ElseIf CadData(i, 10) = 4 Or CadData(i, 10) = 6 Then
                        UdegugaiSu(1) = UdegugaiSu(1) + 1
                    ElseIf CadData(i, 10) = 5 Or CadData(i, 10) = 7 Then
                        TategugaiSu(1) = TategugaiSu(1) + 1
                    End If
                ElseIf CadData(i, 8) = Kaisu And CadData(i, 0) = 201 Then

                    ' For type 201 rows, a column 12 code of 1 or 3 counts toward the X label, and
                    ' every other code counts toward the Y label.
                    If CadData(i, 12) = 1 Or CadData(i, 12) = 3 Then
                        LabelSeismicWallXLocation.Text = Val(LabelSeismicWallXLocation.Text) + 1
                    Else
                        LabelSeismicWallYLocation.Text = Val(LabelSeismicWallYLocation.Text) + 1
                    End If
                End If
            Next i

            ' The second multiplier is always twice the first; for example, a main-form value of
            ' 1.5 shows 3 in its label before ieo() formatting. X counts come from TategugaiSu and
            ' Y counts from UdegugaiSu.
            Label制震１倍率.Text = Format(Val(maincad.Text制震仕口耐力.Text), ieo())
            Label制震２倍率.Text = Format(Val(maincad.Text制震仕口耐力.Text) * 2, ieo())
            Label制震壁倍率.Text = Format(Val(maincad.Text制震壁付耐力.Text), ieo())
            Label制震Ｘ１箇所.Text = TategugaiSu(0)
            Label制震Ｙ１箇所.Text = UdegugaiSu(0)

            Label制震Ｘ２箇所.Text = TategugaiSu(1)
            Label制震Ｙ２箇所.Text = UdegugaiSu(1)

        ElseIf ReferenceDrawing = 100 Then
            '任意　水平構面
            Me.Text = mat()

            ' Mode 100 turns the form into a resizable window with a taskbar entry. Because the
            ' group is anchored top, bottom and left, its height follows resizing while its width
            ' stays at 768.
            Panel7.Visible = False
            ShowInTaskbar = True
            ShowIcon = True
            FormBorderStyle = FormBorderStyle.Sizable
            Group水平構面仕様.Visible = True

            Check最前面.Checked = True
            Group水平構面仕様.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left
            Label仕様番号.Text = iqy()

            ' The first column is 1 px wide and every item's own text is empty, so the visible
            ' data lives in the three subitem columns.
            ListView3.Columns.Add("", 1, HorizontalAlignment.Left)
            ListView3.Columns.Add(ins(), 50, HorizontalAlignment.Center)
            ListView3.Columns.Add(mau(), 610, HorizontalAlignment.Left)
            ListView3.Columns.Add(inv(), 75, HorizontalAlignment.Center)

            ' Exactly 28 fixed rows are added, indexes 0 to 27, each with its subitems added right
            ' after. Row 18 repeats one value in all three cells, the same pattern used at row 28.
            ListView3.Items.Add("")
            ListView3.Items(0).SubItems.Add(iqy())
            ListView3.Items(0).SubItems.Add(inw())
            ListView3.Items(0).SubItems.Add(iox())
            ListView3.Items.Add("")
            ListView3.Items(1).SubItems.Add(iqz())
            ListView3.Items(1).SubItems.Add(inx())
            ListView3.Items(1).SubItems.Add(ioy())
            ListView3.Items.Add("")
            ListView3.Items(2).SubItems.Add(ira())
            ListView3.Items(2).SubItems.Add(iny())
            ListView3.Items(2).SubItems.Add(ioz())
            ListView3.Items.Add("")
            ListView3.Items(3).SubItems.Add(irb())
            ListView3.Items(3).SubItems.Add(inz())
            ListView3.Items(3).SubItems.Add(ipa())
            ListView3.Items.Add("")
            ListView3.Items(4).SubItems.Add(irc())
            ListView3.Items(4).SubItems.Add(ioa())
            ListView3.Items(4).SubItems.Add(ipb())
            ListView3.Items.Add("")
            ListView3.Items(5).SubItems.Add(ird())
            ListView3.Items(5).SubItems.Add(iob())
            ListView3.Items(5).SubItems.Add(ipc())

            ListView3.Items.Add("")
            ListView3.Items(6).SubItems.Add(ire())
            ListView3.Items(6).SubItems.Add(ioc())
            ListView3.Items(6).SubItems.Add(ipd())
            ListView3.Items.Add("")
            ListView3.Items(7).SubItems.Add(irf())
            ListView3.Items(7).SubItems.Add(iod())
            ListView3.Items(7).SubItems.Add(ipe())
            ListView3.Items.Add("")
            ListView3.Items(8).SubItems.Add(irg())
            ListView3.Items(8).SubItems.Add(ioe())
            ListView3.Items(8).SubItems.Add(ipf())
            ListView3.Items.Add("")
            ListView3.Items(9).SubItems.Add(irh())
            ListView3.Items(9).SubItems.Add(iof())
            ListView3.Items(9).SubItems.Add(ipg())

            ListView3.Items.Add("")
            ListView3.Items(10).SubItems.Add(iri())
            ListView3.Items(10).SubItems.Add(iog())
            ListView3.Items(10).SubItems.Add(iph())
            ListView3.Items.Add("")
            ListView3.Items(11).SubItems.Add(irj())
            ListView3.Items(11).SubItems.Add(ioh())
            ListView3.Items(11).SubItems.Add(ipi())
            ListView3.Items.Add("")
            ListView3.Items(12).SubItems.Add(irk())
            ListView3.Items(12).SubItems.Add(ioi())
            ListView3.Items(12).SubItems.Add(ipj())
            ListView3.Items.Add("")
            ListView3.Items(13).SubItems.Add(qib())
            ListView3.Items(13).SubItems.Add(ioj())
            ListView3.Items(13).SubItems.Add(ipc())
            ListView3.Items.Add("")
            ListView3.Items(14).SubItems.Add(irl())
            ListView3.Items(14).SubItems.Add(iok())
            ListView3.Items(14).SubItems.Add(ipf())

            ListView3.Items.Add("")
            ListView3.Items(15).SubItems.Add(irm())
            ListView3.Items(15).SubItems.Add(iol())
            ListView3.Items(15).SubItems.Add(ipk())
            ListView3.Items.Add("")
            ListView3.Items(16).SubItems.Add(irn())
            ListView3.Items(16).SubItems.Add(iom())
            ListView3.Items(16).SubItems.Add(ipl())
            ListView3.Items.Add("")
            ListView3.Items(17).SubItems.Add(iro())
            ListView3.Items(17).SubItems.Add(ion())
            ListView3.Items(17).SubItems.Add(ipm())
            ListView3.Items.Add("")
            ListView3.Items(18).SubItems.Add(ilp())
            ListView3.Items(18).SubItems.Add(ilp())
            ListView3.Items(18).SubItems.Add(ilp())
            ListView3.Items.Add("")
            ListView3.Items(19).SubItems.Add(hql())
            ListView3.Items(19).SubItems.Add(mav())
            ListView3.Items(19).SubItems.Add(ipn())
            ListView3.Items.Add("")
            ListView3.Items(20).SubItems.Add(lgs())
            ListView3.Items(20).SubItems.Add(maw())
            ListView3.Items(20).SubItems.Add(ipo())
            ListView3.Items.Add("")
            ListView3.Items(21).SubItems.Add(ixk())
            ListView3.Items(21).SubItems.Add(max())
            ListView3.Items(21).SubItems.Add(ipf())
            ListView3.Items.Add("")
            ListView3.Items(22).SubItems.Add(kwo())
            ListView3.Items(22).SubItems.Add(may())
            ListView3.Items(22).SubItems.Add(ipp())
            ListView3.Items.Add("")
            ListView3.Items(23).SubItems.Add(kwm())
            ListView3.Items(23).SubItems.Add(maz())
            ListView3.Items(23).SubItems.Add(ipq())
            ListView3.Items.Add("")
            ListView3.Items(24).SubItems.Add(kwk())
            ListView3.Items(24).SubItems.Add(mba())
            ListView3.Items(24).SubItems.Add(iph())
            ListView3.Items.Add("")
            ListView3.Items(25).SubItems.Add(kwi())
            ListView3.Items(25).SubItems.Add(mbb())
            ListView3.Items(25).SubItems.Add(ipj())
            ListView3.Items.Add("")
            ListView3.Items(26).SubItems.Add(kwg())
            ListView3.Items(26).SubItems.Add(mbc())
            ListView3.Items(26).SubItems.Add(ipr())
            ListView3.Items.Add("")
            ListView3.Items(27).SubItems.Add(lhy())
            ListView3.Items(27).SubItems.Add(mbd())
            ListView3.Items(27).SubItems.Add(ips())

            ' The loop stops at the first of the five TokuYukaSiyo entries that has a name or a
            ' positive value, then appends rows 28 to 33 covering all five entries and exits. The
            ' block is therefore added once at most, and not at all when no entry qualifies. Its
            ' fixed indexes rely on the 28 rows above.
            For i = 0 To 4
                If TokuYukaSiyo(i, 0) <> "" Or Val(TokuYukaSiyo(i, 1)) > 0 Then
                    ListView3.Items.Add("")
                    ListView3.Items(28).SubItems.Add(ilp())
                    ListView3.Items(28).SubItems.Add(ilp())
                    ListView3.Items(28).SubItems.Add(ilp())
                    ListView3.Items.Add("")
                    ListView3.Items(29).SubItems.Add(irp())
                    ' The name cell is added by invoking the method named by mbe() on the subitem
                    ' collection. The value cell then holds the ieo()-formatted value when it is
                    ' positive and ilp() otherwise.
                    CallByName(ListView3.Items(29).SubItems, mbe(), CallType.Method, TokuYukaSiyo(0, 0))
                    If Val(TokuYukaSiyo(0, 1)) > 0 Then
                        ListView3.Items(29).SubItems.Add(Format(Val(TokuYukaSiyo(0, 1)), ieo()))
                    Else
                        ListView3.Items(29).SubItems.Add(ilp())
                    End If

                    ListView3.Items.Add("")
                    ListView3.Items(30).SubItems.Add(irq())
                    CallByName(ListView3.Items(30).SubItems, mbe(), CallType.Method, TokuYukaSiyo(1, 0))
                    If Val(TokuYukaSiyo(1, 1)) > 0 Then
                        ListView3.Items(30).SubItems.Add(Format(Val(TokuYukaSiyo(1, 1)), ieo()))
                    Else
                        ListView3.Items(30).SubItems.Add(ilp())
                    End If

                    ListView3.Items.Add("")
                    ListView3.Items(31).SubItems.Add(irr())
                    CallByName(ListView3.Items(31).SubItems, mbe(), CallType.Method, TokuYukaSiyo(2, 0))
                    If Val(TokuYukaSiyo(2, 1)) > 0 Then
                        ListView3.Items(31).SubItems.Add(Format(Val(TokuYukaSiyo(2, 1)), ieo()))
                    Else
                        ListView3.Items(31).SubItems.Add(ilp())
                    End If

                    ListView3.Items.Add("")
                    ListView3.Items(32).SubItems.Add(irs())
                    CallByName(ListView3.Items(32).SubItems, mbe(), CallType.Method, TokuYukaSiyo(3, 0))
                    If Val(TokuYukaSiyo(3, 1)) > 0 Then
                        ListView3.Items(32).SubItems.Add(Format(Val(TokuYukaSiyo(3, 1)), ieo()))
                    Else
                        ListView3.Items(32).SubItems.Add(ilp())
                    End If

                    ListView3.Items.Add("")
                    ListView3.Items(33).SubItems.Add(irt())
                    CallByName(ListView3.Items(33).SubItems, mbe(), CallType.Method, TokuYukaSiyo(4, 0))
                    If Val(TokuYukaSiyo(4, 1)) > 0 Then
                        ListView3.Items(33).SubItems.Add(Format(Val(TokuYukaSiyo(4, 1)), ieo()))
                    Else
                        ListView3.Items(33).SubItems.Add(ilp())
                    End If
                    Exit For
                End If

            Next

        ElseIf ReferenceDrawing = 230 Then
            '軒上外壁説明
            Me.Width = 605
            Panel7.Visible = False

            ' The note text boxes are cleared and then loaded from the three eaves-note globals,
            ' so a note left empty shows as blank.
            Group軒上外壁説明.Left = 4
            Group軒上外壁説明.Top = 3
            Group軒上外壁説明.Visible = True
            Group軒上外壁説明.Width = 590

            Me.Text = mbf()
            ShowInTaskbar = True
            ShowIcon = True
            FormBorderStyle = FormBorderStyle.Sizable
            Text軒上外壁説明R.Text = ""
            Text軒上外壁説明3.Text = ""
            Text軒上外壁説明2.Text = ""
            Text軒上外壁説明R.Text = EavesRFloorWallNote
            Text軒上外壁説明3.Text = EavesThreeFloorWallNote
            Text軒上外壁説明2.Text = EavesTwoFloorWallNote

            ' Kaidate 0 hides the floor 3 and floor 2 note groups and shrinks the form, and
            ' Kaidate 1 hides only floor 3 and moves floor 2 up. Any other value keeps all three
            ' groups at a height of 410. In each case the form stays 35 px taller than the group,
            ' for example 165 against 200 and 270 against 305.
            If Kaidate = 0 Then
                Group軒上外壁説明3.Visible = False
                Group軒上外壁説明2.Visible = False
                Group軒上外壁説明.Height = 165
                Label10.Top = 120
                Button軒上外壁説明設定.Top = 130
                Button軒上外壁説明戻る.Top = 130
                Me.Height = 200
            ElseIf Kaidate = 1 Then
                Group軒上外壁説明3.Visible = False
                Group軒上外壁説明2.Left = 10
                Group軒上外壁説明2.Top = 120
                Group軒上外壁説明.Height = 270
                Label10.Top = 225
                Button軒上外壁説明設定.Top = 235
                Button軒上外壁説明戻る.Top = 235
                Me.Height = 305

            Else
                Me.Height = 410
            End If
        ElseIf ReferenceDrawing = 240 Or ReferenceDrawing = 241 Then
            '建告1460　計算書
            Me.Text = mbg()
            ShowInTaskbar = True
            ShowIcon = True
            FormBorderStyle = FormBorderStyle.Sizable

            Panel建告1460.Visible = True


            '最前面にする
            Me.TopMost = True

        End If

        ' SankoFormChk is set for every mode, including ReferenceDrawing values that match no
        ' branch and so leave the form with its existing layout.
        SankoFormChk = True

        ' Clearing _isLoaded here ends the window in which it was True.
        _isLoaded = False

    End Sub
End Class
End Namespace
