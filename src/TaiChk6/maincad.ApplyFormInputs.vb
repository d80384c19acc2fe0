' Copies the main form's inputs into SharedState so other code can use them, clamping out-of-range
' numbers and writing the clamped values back into their text boxes. It sets the window title,
' turns radio choices into numeric codes, stores the designer and project text in Komoku, and sets
' the ground, shape, snow and shear multipliers. It then classifies the 40 wall element entries in
' KabeYoso, loads or clears the special floor specs in TokuYukaSiyo, and pushes element properties
' and opening reductions into the CadData rows. Step order matters: KabeYoso columns 8–11 are
' zeroed in the TaiShindan = 1 branch before the wall pass copies them into CadData, so those rows
' get zero reductions.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits Form

    ''' <summary>
    ''' Works only through side effects on SharedState, CadData, KabeYoso and some controls. When no
    ''' radio button in a group is checked, the matching SharedState code is left unchanged, so a
    ''' value from an earlier run survives.
    ''' </summary>
    Private Sub ApplyFormInputs()
        ' i and j are loop counters. Before the floor-row scan, j also serves as a flag that at
        ' least one row was reset.
        Dim i, j As Integer
        ' YosunX holds one wall row's per-side reductions. Row 0 comes from CadData column 35 and
        ' row 1 from column 36. Column 0 is subtracted from KabeYoso column 6 and column 1 from
        ' KabeYoso column 11.
        Dim YosunX(1, 1) As Double
        Dim ed As Double 'puとして入力されるから、これで割った後×100で小数点１位パーセントに直す

        i = 0
        j = 0
        ' SindanNaiyoChk values 1 to 5 each pick their own title suffix, and any other value uses
        ' nqg alone or with knv. The name part is SyvovanSyosiki(3) when FormNameChk is False,
        ' otherwise FileName.
        If SharedState.SindanNaiyoChk = 1 Then
            If SharedState.FormNameChk = False Then
                If SharedState.SyvovanSyosiki(3) <> "" Then
                    Me.Text = Messages.nqg() & SharedState.SyvovanSyosiki(3) & Messages.nqh()
                Else
                    Me.Text = Messages.nqi()
                End If
            Else
                Me.Text = Messages.nqg() & SharedState.FileName & Messages.nqj()
            End If
        ElseIf SharedState.SindanNaiyoChk = 2 Then
            If SharedState.FormNameChk = False Then
                If SharedState.SyvovanSyosiki(3) <> "" Then
                    Me.Text = Messages.nqg() & SharedState.SyvovanSyosiki(3) & Messages.nqk()
                Else
                    Me.Text = Messages.nql()
                End If
            Else
                Me.Text = Messages.nqg() & SharedState.FileName & Messages.nqm()
            End If
        ElseIf SharedState.SindanNaiyoChk = 3 Then
            If SharedState.FormNameChk = False Then
                If SharedState.SyvovanSyosiki(3) <> "" Then
                    Me.Text = Messages.nqg() & SharedState.SyvovanSyosiki(3) & Messages.nqn()
                Else
                    Me.Text = Messages.nqo()
                End If
            Else
                Me.Text = Messages.nqg() & SharedState.FileName & Messages.nqp()
            End If
        ElseIf SharedState.SindanNaiyoChk = 4 Then
            If SharedState.FormNameChk = False Then
                If SharedState.SyvovanSyosiki(3) <> "" Then
                    Me.Text = Messages.nqg() & SharedState.SyvovanSyosiki(3) & Messages.nqq()
                Else
                    Me.Text = Messages.nqr()
                End If
            Else
                Me.Text = Messages.nqg() & SharedState.FileName & Messages.nqs()
            End If
        ElseIf SharedState.SindanNaiyoChk = 5 Then
            If SharedState.FormNameChk = False Then
                If SharedState.SyvovanSyosiki(3) <> "" Then
                    Me.Text = Messages.nqg() & SharedState.SyvovanSyosiki(3) & Messages.nqt()
                Else
                    Me.Text = Messages.nqu()
                End If
            Else
                Me.Text = Messages.nqg() & SharedState.FileName & Messages.nqv()
            End If
        Else
            If SharedState.FormNameChk = False Then
                If SharedState.SyvovanSyosiki(3) <> "" Then
                    Me.Text = Messages.nqg() & SharedState.SyvovanSyosiki(3) & Messages.knv()
                Else
                    Me.Text = Messages.nqg()
                End If
            Else
                Me.Text = Messages.nqg() & SharedState.FileName
            End If
        End If

        ' Only warns; processing goes on with a zero depth. Val reads the leading number of the
        ' text and gives 0 for empty or non-numeric text, so those cases also raise the message.
        If Radio積雪多雪.Checked = True AndAlso Val(Text最深積雪量.Text) = 0 Then
            MessageBox.Show(Messages.ohp(), Messages.imf(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
        End If

        ' YaneSyurui becomes 0, 1 or 2 for the three building-weight options, and the label shows
        ' the matching text.
        If Radio軽い建物.Checked = True Then
            SharedState.YaneSyurui = 0
            Label建物仕様.Text = Messages.jde()
        ElseIf Radio重い建物.Checked = True Then
            SharedState.YaneSyurui = 1
            Label建物仕様.Text = Messages.jdf()
        ElseIf Radio非常に重い建物.Checked = True Then
            SharedState.YaneSyurui = 2
            Label建物仕様.Text = Messages.nzl()
        End If

        'ファイル保存用
        SharedState.Komoku(1) = Text設計郵便.Text
        ' Only Komoku slots 1–7, 10, 11 and 14–19 are filled here; slots 8, 9, 12 and 13 are left
        ' as they were.
        SharedState.Komoku(2) = Text設計住所１.Text
        SharedState.Komoku(3) = ProjectNameTextBox1.Text
        SharedState.Komoku(4) = Text設計氏名.Text
        SharedState.Komoku(5) = Text設計電話.Text
        SharedState.Komoku(6) = Text設計事登録.Text
        SharedState.Komoku(7) = Text設計資格.Text
        SharedState.Komoku(10) = Text設計住所２.Text
        SharedState.Komoku(11) = ProjectNameTextBox2.Text

        SharedState.Komoku(14) = Text建物仕様屋根.Text
        SharedState.Komoku(15) = Text建物仕様外壁.Text

        SharedState.Komoku(16) = TextCylatixConsultant1.Text
        SharedState.Komoku(17) = TextCylatixConsultant2.Text
        SharedState.Komoku(18) = TextCylatixConsultant3.Text
        SharedState.Komoku(19) = TextCylatixConsultant4.Text

        ' The soft-ground multiplier applies only when JibanSyurui is 2 and the box is ticked; in
        ' every other case it is forced to 1. Plain And and Or evaluate all of their operands.
        If SharedState.JibanSyurui = 2 And Me.Check軟弱地盤.Checked = True Then
            ' Empty text, values below 1 and values above 1.5 all fall back to the maximum of 1.5,
            ' not to 1; for example, 0.8 and 1.8 both become 1.5.
            If Text軟弱地盤割増.Text = "" Or Val(Text軟弱地盤割増.Text) < 1 Or Val(Text軟弱地盤割増.Text) > 1.5 Then
                SharedState.JibanBairitu = 1.5
            Else
                ' Truncates rather than rounds, to two decimals, doing the multiply in Decimal:
                ' 1.257 gives 125.7, Fix gives 125, and the result is 1.25.
                SharedState.JibanBairitu = CDbl(Fix(CDec(Val(Text軟弱地盤割増.Text)) * 100) / 100)
            End If
            ' Writes the accepted value back in the Messages.ieo() format, so the box shows the
            ' number actually used.
            Me.Text軟弱地盤割増.Text = Format(SharedState.JibanBairitu, Messages.ieo())
        Else
            SharedState.JibanBairitu = 1
        End If

        ' Both result labels show the multiplier, which is 1 whenever soft ground does not apply.
        Me.Label必耐軟弱地.Text = Format(SharedState.JibanBairitu, Messages.ieo())
        Me.Label精必耐軟弱地.Text = Format(SharedState.JibanBairitu, Messages.ieo())

        ' Val parses only the label's leading number and yields 0 when there is none.
        SharedState.WWWRekaTeigen = Val(Label劣化計算値.Text)

        ' Maps the four calculation-method radios to the codes 1, 11, 2 and 22.
        If Radio必耐基準施行.Checked = True Then
            SharedState.TairyokuKeisan = 1
        ElseIf Radio必耐精算重量.Checked = True Then
            SharedState.TairyokuKeisan = 11
        ElseIf Radio必耐略算偏心1.Checked = True Then
            SharedState.TairyokuKeisan = 2
        ElseIf Radio必耐略算偏心2.Checked = True Then
            SharedState.TairyokuKeisan = 22
        End If

        ' Per-floor shape multipliers have a floor of 1: a value below 1 (empty text included) is
        ' stored as 1 and the box is reset to Messages.ioz(). A disabled box leaves
        ' DfTanpenWarimasi for that floor unchanged.
        If Text形状割増１階.Enabled = True And (Val(Text形状割増１階.Text) >= 1) Then
            SharedState.DfTanpenWarimasi(1) = Val(Text形状割増１階.Text)
        ElseIf Text形状割増１階.Enabled = True And (Val(Text形状割増１階.Text) < 1) Then
            SharedState.DfTanpenWarimasi(1) = 1
            Text形状割増１階.Text = Messages.ioz()
        End If
        If Text形状割増２階.Enabled = True And (Val(Text形状割増２階.Text) >= 1) Then
            SharedState.DfTanpenWarimasi(2) = Val(Text形状割増２階.Text)
        ElseIf Text形状割増２階.Enabled = True And (Val(Text形状割増２階.Text) < 1) Then
            SharedState.DfTanpenWarimasi(2) = 1
            Text形状割増２階.Text = Messages.ioz()
        End If
        If Text形状割増３階.Enabled = True And (Val(Text形状割増３階.Text) >= 1) Then
            SharedState.DfTanpenWarimasi(3) = Val(Text形状割増３階.Text)
        ElseIf Text形状割増３階.Enabled = True And (Val(Text形状割増３階.Text) < 1) Then
            SharedState.DfTanpenWarimasi(3) = 1
            Text形状割増３階.Text = Messages.ioz()
        End If

        ' For TaiShindan = 2, C0sendanryoku comes from the stored string Sekoreikaju(21).
        If SharedState.TaiShindan = 2 Then
            ' Only values strictly above 1 are kept. Exactly 1, anything lower, or empty text
            ' gives 1, and the stored string is reset to Messages.ioz().
            If Val(SharedState.Sekoreikaju(21)) > 1 Then
                SharedState.C0sendanryoku = Val(SharedState.Sekoreikaju(21))
            Else
                SharedState.Sekoreikaju(21) = Messages.ioz()
                SharedState.C0sendanryoku = 1
            End If
            ' Layout changes are skipped while GoPrintChk is set.
            If SharedState.GoPrintChk = False Then
                壁入替ToolStripMenuItem.Text = Messages.nuv()
                If Button接合金物一覧.Visible = False Then
                    ' With the button hidden, the free height runs from the bottom of GroupBox2
                    ' down to the bottom of main_bord, less 3. SwitchWallRadioSet is called only
                    ' when Group精密Box is taller than that.
                    If Group精密Box.Height > main_bord.Top + main_bord.Height - GroupBox2.Top - GroupBox2.Height - 3 Then
                        SwitchWallRadioSet()
                    End If
                Else
                    ' With the button shown, the free height ends 6 above the button's top instead
                    ' of at the board's bottom.
                    If Group精密Box.Height > (Button接合金物一覧.Top - GroupBox2.Top - GroupBox2.Height - 6) Then
                        SwitchWallRadioSet()
                    End If
                End If
            End If
        End If
        ' Snow depth is used only when TasetuTiku is 2 and is clamped to the range 1 to 2.5; the
        ' box is rewritten only when a clamp occurs.
        If SharedState.TasetuTiku = 2 Then
            ' For example, 1.8 is kept, 0.5 becomes 1 and the text jvs, and 3 becomes 2.5 and the
            ' text oeh.
            If Val(Text最深積雪量.Text) >= 1 And Val(Text最深積雪量.Text) <= 2.5 Then
                SharedState.SekisetuHukasa = Val(Text最深積雪量.Text)
            ElseIf Val(Text最深積雪量.Text) < 1 Then
                SharedState.SekisetuHukasa = 1
                Text最深積雪量.Text = Messages.jvs()
            ElseIf Val(Text最深積雪量.Text) > 2.5 Then
                SharedState.SekisetuHukasa = 2.5
                Text最深積雪量.Text = Messages.oeh()
            End If
        Else
            ' Any TasetuTiku other than 2 is normalised to 1, and the snow strength is reset to 0.
            SharedState.TasetuTiku = 1
            SharedState.SekisetuTairyoku = 0
        End If
        ' While _isCalculating is set, the focus flag and input-panel state are left alone; the
        ' data steps below still run.
        If (_isCalculating = True) Then

        Else
            SharedState.FocusCHK = False
            If SharedState.GoPrintChk = False Then
                ' With Kaidate 0 the three floor-selection radios are disabled. Otherwise the
                ' current-floor radio is selected, and the disabled state is not undone here.
                If SharedState.Kaidate = 0 Then
                    RadioButton下階.Enabled = False
                    RadioButton当階.Enabled = False
                    RadioButton上階.Enabled = False
                Else
                    RadioButton当階.Checked = True
                End If
                ' Only KisoBunRui values 1 to 3 select a foundation radio; other values leave the
                ' current selection.
                If SharedState.KisoBunRui = 1 Then
                    Radio精密基礎1.Checked = True
                End If
                If SharedState.KisoBunRui = 2 Then
                    Radio精密基礎2.Checked = True
                End If
                If SharedState.KisoBunRui = 3 Then
                    Radio精密基礎3.Checked = True
                End If
                GroupBox1.Visible = True
                GroupBox2.Visible = True
                ' Lets pending window messages, such as repaints of the now-visible groups, be
                ' processed before and after the input panel is enabled.
                Application.DoEvents()
                Panel入力状態.Enabled = True
                Application.DoEvents()
            End If
        End If

        ' Every one of the 40 wall entries is classified the same way in both branches. This
        ' branch also clears columns 8–11 and the special floor specs.
        If SharedState.TaiShindan = 1 Then
            For i = 0 To 39
                ' InStr with a binary compare is case-sensitive and returns 0 when there is no
                ' match. If column 1 contains any of the five markers ixm, ixn, ivl, ivm or ivn,
                ' column 14 becomes 2 when it also contains npj, and 1 otherwise.
                If InStr(SharedState.KabeYoso(i, 1), Messages.ixm, CompareMethod.Binary) <> 0 Then
                    If InStr(SharedState.KabeYoso(i, 1), Messages.npj, CompareMethod.Binary) <> 0 Then
                        SharedState.KabeYoso(i, 14) = 2
                    Else
                        SharedState.KabeYoso(i, 14) = 1
                    End If
                ElseIf InStr(SharedState.KabeYoso(i, 1), Messages.ixn, CompareMethod.Binary) <> 0 Then
                    If InStr(SharedState.KabeYoso(i, 1), Messages.npj, CompareMethod.Binary) <> 0 Then
                        SharedState.KabeYoso(i, 14) = 2
                    Else
                        SharedState.KabeYoso(i, 14) = 1
                    End If
                ElseIf InStr(SharedState.KabeYoso(i, 1), Messages.ivl, CompareMethod.Binary) <> 0 Then
                    If InStr(SharedState.KabeYoso(i, 1), Messages.npj, CompareMethod.Binary) <> 0 Then
                        SharedState.KabeYoso(i, 14) = 2
                    Else
                        SharedState.KabeYoso(i, 14) = 1
                    End If
                ElseIf InStr(SharedState.KabeYoso(i, 1), Messages.ivm, CompareMethod.Binary) <> 0 Then
                    If InStr(SharedState.KabeYoso(i, 1), Messages.npj, CompareMethod.Binary) <> 0 Then
                        SharedState.KabeYoso(i, 14) = 2
                    Else
                        SharedState.KabeYoso(i, 14) = 1
                    End If
                ElseIf InStr(SharedState.KabeYoso(i, 1), Messages.ivn, CompareMethod.Binary) <> 0 Then
                    If InStr(SharedState.KabeYoso(i, 1), Messages.npj, CompareMethod.Binary) <> 0 Then
                        SharedState.KabeYoso(i, 14) = 2
                    Else
                        SharedState.KabeYoso(i, 14) = 1
                    End If
                Else
                    ' An entry with none of the markers has columns 13, 14 and 15 zeroed, so it
                    ' adds nothing to the rows copied below.
                    SharedState.KabeYoso(i, 14) = 0
                    SharedState.KabeYoso(i, 13) = 0
                    SharedState.KabeYoso(i, 15) = 0
                End If
                ' Zeroing these before the wall pass means the reductions read from columns 8 and
                ' 10, and the value copied from column 11, are all 0 when TaiShindan is 1.
                SharedState.KabeYoso(i, 8) = 0
                SharedState.KabeYoso(i, 9) = 0
                SharedState.KabeYoso(i, 10) = 0
                SharedState.KabeYoso(i, 11) = 0
            Next

            ' Clears the specs and multipliers of all five special floor slots, so the floor-row
            ' scan in the other branch has nothing to refer to.
            SharedState.TokuYukaSiyo(0, 0) = ""
            SharedState.TokuYukaSiyo(1, 0) = ""
            SharedState.TokuYukaSiyo(2, 0) = ""
            SharedState.TokuYukaSiyo(3, 0) = ""
            SharedState.TokuYukaSiyo(4, 0) = ""
            SharedState.TokuYukaSiyo(0, 1) = ""
            SharedState.TokuYukaSiyo(1, 1) = ""
            SharedState.TokuYukaSiyo(2, 1) = ""
            SharedState.TokuYukaSiyo(3, 1) = ""
            SharedState.TokuYukaSiyo(4, 1) = ""
        Else
            ' Same marker classification as above, except that columns 8–11 keep their values.
            For i = 0 To 39
                If InStr(SharedState.KabeYoso(i, 1), Messages.ixm, CompareMethod.Binary) <> 0 Then
                    If InStr(SharedState.KabeYoso(i, 1), Messages.npj, CompareMethod.Binary) <> 0 Then
                        SharedState.KabeYoso(i, 14) = 2
                    Else
                        SharedState.KabeYoso(i, 14) = 1
                    End If
                ElseIf InStr(SharedState.KabeYoso(i, 1), Messages.ixn, CompareMethod.Binary) <> 0 Then
                    If InStr(SharedState.KabeYoso(i, 1), Messages.npj, CompareMethod.Binary) <> 0 Then
                        SharedState.KabeYoso(i, 14) = 2
                    Else
                        SharedState.KabeYoso(i, 14) = 1
                    End If
                ElseIf InStr(SharedState.KabeYoso(i, 1), Messages.ivl, CompareMethod.Binary) <> 0 Then
                    If InStr(SharedState.KabeYoso(i, 1), Messages.npj, CompareMethod.Binary) <> 0 Then
                        SharedState.KabeYoso(i, 14) = 2
                    Else
                        SharedState.KabeYoso(i, 14) = 1
                    End If
                ElseIf InStr(SharedState.KabeYoso(i, 1), Messages.ivm, CompareMethod.Binary) <> 0 Then
                    If InStr(SharedState.KabeYoso(i, 1), Messages.npj, CompareMethod.Binary) <> 0 Then
                        SharedState.KabeYoso(i, 14) = 2
                    Else
                        SharedState.KabeYoso(i, 14) = 1
                    End If
                ElseIf InStr(SharedState.KabeYoso(i, 1), Messages.ivn, CompareMethod.Binary) <> 0 Then
                    If InStr(SharedState.KabeYoso(i, 1), Messages.npj, CompareMethod.Binary) <> 0 Then
                        SharedState.KabeYoso(i, 14) = 2
                    Else
                        SharedState.KabeYoso(i, 14) = 1
                    End If
                Else
                    SharedState.KabeYoso(i, 14) = 0
                    SharedState.KabeYoso(i, 13) = 0
                    SharedState.KabeYoso(i, 15) = 0
                End If
            Next

            ' Column 0 of each of the five slots holds a spec text and column 1 its multiplier
            ' text.
            SharedState.TokuYukaSiyo(0, 0) = Text床倍率仕様1.Text
            SharedState.TokuYukaSiyo(1, 0) = Text床倍率仕様2.Text
            SharedState.TokuYukaSiyo(2, 0) = Text床倍率仕様3.Text
            SharedState.TokuYukaSiyo(3, 0) = Text床倍率仕様4.Text
            SharedState.TokuYukaSiyo(4, 0) = Text床倍率仕様5.Text

            SharedState.TokuYukaSiyo(0, 1) = Text床倍率1.Text
            SharedState.TokuYukaSiyo(1, 1) = Text床倍率2.Text
            SharedState.TokuYukaSiyo(2, 1) = Text床倍率3.Text
            SharedState.TokuYukaSiyo(3, 1) = Text床倍率4.Text
            SharedState.TokuYukaSiyo(4, 1) = Text床倍率5.Text
            ' Positive multipliers are truncated to two decimals: 2.456 becomes 2.45. Zero,
            ' negative or non-numeric entries are left exactly as typed.
            For i = 0 To 4
                If Val(SharedState.TokuYukaSiyo(i, 1)) > 0 Then
                    SharedState.TokuYukaSiyo(i, 1) = CDbl(Fix(CDec(Val(SharedState.TokuYukaSiyo(i, 1))) * 100) / 100)
                End If
            Next
            ' Only positive multipliers are rewritten in the Messages.ieo() format; other boxes
            ' keep their raw text.
            If Val(SharedState.TokuYukaSiyo(0, 1)) > 0 Then
                Text床倍率1.Text = Format(Val(SharedState.TokuYukaSiyo(0, 1)), Messages.ieo())
            End If
            If Val(SharedState.TokuYukaSiyo(1, 1)) > 0 Then
                Text床倍率2.Text = Format(Val(SharedState.TokuYukaSiyo(1, 1)), Messages.ieo())
            End If
            If Val(SharedState.TokuYukaSiyo(2, 1)) > 0 Then
                Text床倍率3.Text = Format(Val(SharedState.TokuYukaSiyo(2, 1)), Messages.ieo())
            End If
            If Val(SharedState.TokuYukaSiyo(3, 1)) > 0 Then
                Text床倍率4.Text = Format(Val(SharedState.TokuYukaSiyo(3, 1)), Messages.ieo())
            End If
            If Val(SharedState.TokuYukaSiyo(4, 1)) > 0 Then
                Text床倍率5.Text = Format(Val(SharedState.TokuYukaSiyo(4, 1)), Messages.ieo())
            End If

            ' j is reset so it can flag whether any floor row below had to be reset.
            j = 0
            For i = 1 To SharedState.LineCount
                ' Selects rows of type 13 whose column 10 is 20 or more (Val minus 1 of at least
                ' 19). Such rows refer to special floor slot (value − 20), so 20 to 24 map to
                ' slots 0 to 4.
                If SharedState.CadData(i, 0) = 13 And Val(SharedState.CadData(i, 10)) - 1 >= 19 Then
                    ' A slot with empty spec text or a zero multiplier cannot be used, so the
                    ' row's multiplier in column 6 is zeroed and column 10 is set back to 19.
                    If SharedState.TokuYukaSiyo(CInt(Val(SharedState.CadData(i, 10)) - 20), 0) = "" Or Val(SharedState.TokuYukaSiyo(CInt(Val(SharedState.CadData(i, 10)) - 20), 1)) = 0 Then
                        SharedState.CadData(i, 6) = 0
                        SharedState.CadData(i, 10) = 19
                        j = 1
                    Else
                        ' Otherwise the row takes the slot's multiplier, which was already
                        ' truncated to two decimals above.
                        SharedState.CadData(i, 6) = SharedState.TokuYukaSiyo(CInt(Val(SharedState.CadData(i, 10)) - 20), 1)
                    End If
                End If
            Next
            ' A single warning is shown after the scan, however many rows were reset.
            If j = 1 Then
                MessageBox.Show(Messages.ohn(), Messages.imf, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End If

        ' Wall rows are refreshed from their element entry only when KabeSujiHoseiChk is False and
        ' at least one CadData row exists.
        If SharedState.KabeSujiHoseiChk = False Then
            If SharedState.LineCount <> 0 Then
                For i = 1 To SharedState.LineCount
                    ' Rows of type 4 hold in column 9 a 1-based element number, so value k matches
                    ' KabeYoso entry k − 1. A value outside 1 to 40 matches nothing, and the row
                    ' is left as it was.
                    If SharedState.CadData(i, 0) = 4 Then
                        For j = 0 To 39
                            If SharedState.CadData(i, 9) = j + 1 Then
                                ' Columns 14 and 15 first get the element's full values, before
                                ' any opening reduction below.
                                SharedState.CadData(i, 14) = SharedState.KabeYoso(j, 6)
                                SharedState.CadData(i, 15) = SharedState.KabeYoso(j, 11)
                                ' For columns 30, 31, 43, 44 and 49, non-positive or non-numeric
                                ' element values are stored as 0.
                                If Val(SharedState.KabeYoso(j, 13)) > 0 Then
                                    SharedState.CadData(i, 30) = SharedState.KabeYoso(j, 13)
                                Else
                                    SharedState.CadData(i, 30) = 0
                                End If
                                If Val(SharedState.KabeYoso(j, 15)) > 0 Then
                                    SharedState.CadData(i, 31) = SharedState.KabeYoso(j, 15)
                                Else
                                    SharedState.CadData(i, 31) = 0
                                End If
                                If Val(SharedState.KabeYoso(j, 16)) > 0 Then
                                    SharedState.CadData(i, 10) = SharedState.KabeYoso(j, 16)
                                Else
                                    SharedState.CadData(i, 10) = 0
                                End If
                                If Val(SharedState.KabeYoso(j, 19)) > 0 Then
                                    SharedState.CadData(i, 43) = SharedState.KabeYoso(j, 19)
                                Else
                                    SharedState.CadData(i, 43) = 0
                                End If
                                If Val(SharedState.KabeYoso(j, 20)) > 0 Then
                                    SharedState.CadData(i, 44) = SharedState.KabeYoso(j, 20)
                                Else
                                    SharedState.CadData(i, 44) = 0
                                End If
                                If Val(SharedState.KabeYoso(j, 18)) > 0 Then
                                    SharedState.CadData(i, 49) = SharedState.KabeYoso(j, 18)
                                Else
                                    SharedState.CadData(i, 49) = 0
                                End If

                                ' Reductions are reset for each row, so a side that does not
                                ' qualify below subtracts nothing.
                                YosunX(0, 0) = 0
                                YosunX(0, 1) = 0
                                YosunX(1, 0) = 0
                                YosunX(1, 1) = 0
                                ' No reduction is made when both side values are zero or when
                                ' column 32 is below 1. This guard also rules out dividing by a
                                ' zero column 32 in the ratios below.
                                If Val(SharedState.CadData(i, 35)) = 0 And Val(SharedState.CadData(i, 36)) = 0 Then

                                ElseIf Val(SharedState.CadData(i, 32)) < 1 Then

                                Else
                                    ' A side counts only if its value is positive and less than
                                    ' column 32, with a ratio to column 32 above 0.7, so the ratio
                                    ' lies between 0.7 and 1.
                                    If Val(SharedState.CadData(i, 35)) > 0 AndAlso Val(SharedState.CadData(i, 35)) < Val(SharedState.CadData(i, 32)) AndAlso Val(SharedState.CadData(i, 35)) / Val(SharedState.CadData(i, 32)) > 0.7 Then
                                        ' ed is 0.9 times the ratio, truncated to three decimals.
                                        ' For example, with column 35 at 8 and column 32 at 10,
                                        ' the ratio is 0.8 and ed is Fix(720)/1000 = 0.72.
                                        ed = Fix(Val(SharedState.CadData(i, 35)) / Val(SharedState.CadData(i, 32)) * 0.9 * 1000) / 1000   'puとして入力されるから、これで割った後×100で小数点１位パーセントに直す
                                        ' The column-3 value scaled by (1 − ed) is truncated to
                                        ' two decimals. The +0.01 keeps a product such as 69.99999
                                        ' from dropping to 69. With ed 0.72 and 2.5, the result is
                                        ' 0.70.
                                        YosunX(0, 0) = Fix((Val(SharedState.KabeYoso(j, 3))) * (1 - ed) * 100 + 0.01) / 100
                                        ' The column-8 value scaled by (1 − ed) is truncated to a
                                        ' whole number: 500 × 0.28 = 140.
                                        YosunX(0, 1) = Fix((Val(SharedState.KabeYoso(j, 8))) * (1 - ed) + 0.01)
                                    End If
                                    ' Same calculation for the other side, using column 36 with
                                    ' element columns 5 and 10.
                                    If Val(SharedState.CadData(i, 36)) > 0 AndAlso Val(SharedState.CadData(i, 36)) < Val(SharedState.CadData(i, 32)) AndAlso Val(SharedState.CadData(i, 36)) / Val(SharedState.CadData(i, 32)) > 0.7 Then
                                        ed = Fix(Val(SharedState.CadData(i, 36)) / Val(SharedState.CadData(i, 32)) * 0.9 * 1000) / 1000 'puとして入力されるから、これで割った後×100で小数点１位パーセントに直す
                                        YosunX(1, 0) = Fix((Val(SharedState.KabeYoso(j, 5))) * (1 - ed) * 100 + 0.01) / 100
                                        YosunX(1, 1) = Fix((Val(SharedState.KabeYoso(j, 10))) * (1 - ed) + 0.01)
                                    End If
                                    ' Both sides' reductions are subtracted from the full element
                                    ' values. Continuing the example, a column-6 value of 5 with
                                    ' no second side gives 5 − 0.70 = 4.3.
                                    SharedState.CadData(i, 14) = Val(SharedState.KabeYoso(j, 6)) - Val(YosunX(0, 0)) - Val(YosunX(1, 0))
                                    SharedState.CadData(i, 15) = Val(SharedState.KabeYoso(j, 11)) - Val(YosunX(0, 1)) - Val(YosunX(1, 1))
                                End If

                                ' This runs after the filtered assignment above, so column 10 ends
                                ' up holding the element's column-16 value unchanged, non-positive
                                ' values included.
                                SharedState.CadData(i, 10) = SharedState.KabeYoso(j, 16)
                                ' Column 13 is reconciled with the element's code 1, 4 or 7. A row
                                ' already holding the paired code 2, 5 or 8 for that same code
                                ' keeps it.
                                If SharedState.KabeYoso(j, 17) = 1 And SharedState.CadData(i, 13) = 2 Then
                                ElseIf SharedState.KabeYoso(j, 17) = 4 And SharedState.CadData(i, 13) = 5 Then
                                ElseIf SharedState.KabeYoso(j, 17) = 7 And SharedState.CadData(i, 13) = 8 Then
                                ElseIf SharedState.KabeYoso(j, 17) = 1 And (SharedState.CadData(i, 13) = 5 Or SharedState.CadData(i, 13) = 8) Then
                                    SharedState.CadData(i, 13) = 2
                                ElseIf SharedState.KabeYoso(j, 17) = 4 And (SharedState.CadData(i, 13) = 2 Or SharedState.CadData(i, 13) = 8) Then
                                    SharedState.CadData(i, 13) = 5
                                ElseIf SharedState.KabeYoso(j, 17) = 7 And (SharedState.CadData(i, 13) = 2 Or SharedState.CadData(i, 13) = 5) Then
                                    SharedState.CadData(i, 13) = 8
                                Else
                                    ' Any other combination simply takes the element's column-17
                                    ' value; for example, element 4 with a row value of 3 gives 4.
                                    SharedState.CadData(i, 13) = SharedState.KabeYoso(j, 17)
                                End If
                            End If
                        Next
                    End If
                Next
            End If
        End If

        ' All six extra flags take the current HozonCHK value.
        SharedState.ExtraFlagA = SharedState.HozonCHK
        SharedState.ExtraFlagB = SharedState.HozonCHK
        SharedState.ExtraFlagC = SharedState.HozonCHK
        SharedState.ExtraFlagD = SharedState.HozonCHK
        SharedState.ExtraFlagE = SharedState.HozonCHK
        SharedState.ExtraFlagF = SharedState.HozonCHK
    End Sub

End Class
End Namespace
