' Turns stored text and edited form fields into shared calculation state held in SharedState. Two
' small helpers each replace a Base64 string in SharedState with its UTF-8 decoding.
' ValidateStructureInputs compares values kept under Ju-prefixed fields against current ones and
' may warn the user. 出力テキストセット sets the window title, copies text boxes into SharedState, limits
' numeric inputs and rewrites them in their display format, and then classifies wall rows and
' floor-spec references in the CAD line data.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Decodes SharedState.acettaa in place, replacing the Base64 text with the decoded UTF-8
    ''' string.
    ''' </summary>
    Private Sub DecodeFirstStoredText()
        Dim buf As Byte()
        Dim str As String

        'Base64からバイトの配列に変換
        str = SharedState.acettaa
        ' FromBase64String throws FormatException when the text is not valid Base64. This includes
        ' a value this method has already decoded, so each stored value should pass through here
        ' only once.
        buf = Convert.FromBase64String(str)

        'バイトの配列から文字列に変換
        SharedState.acettaa = System.Text.Encoding.UTF8.GetString(buf)


    End Sub
    ''' <summary>
    ''' Compares values held in the Ju-prefixed SharedState fields with the current building values.
    ''' The GoTo labels do not end the flow: unless the snow-depth match jumps to Err2, control
    ''' reaches the Err1 block whether or not a mismatch was found.
    ''' </summary>
    Private Sub ValidateStructureInputs()
        Dim i As Integer

        ' Val returns 0 for blank or non-numeric text, so an empty third-layer correction weight
        ' skips every check below.
        If Val(Text補正重量３層.Text) = 0 Then
        Else
            For i = 1 To 3
                ' Only storeys taller than 3.2 are compared. For example, a current height of 3.5
                ' with a Ju value of 3.2 jumps to Err1, while a height of 3.0 is never checked.
                If SharedState.構造階高(i) > 3.2 Then
                    If SharedState.Jukaidaka(i) <> SharedState.構造階高(i) Then
                        GoTo Err1
                    End If
                End If
            Next i
            ' The roof-type comparison only decides whether the snow checks run. When the roof
            ' types differ, control falls straight through to Err1.
            If SharedState.JuYaneSyurui <> SharedState.YaneSyurui Then
            Else
                If SharedState.JuTasetuTiku <> SharedState.TasetuTiku Then
                    GoTo Err1
                End If
                ' An unchanged snow depth jumps past the warning block entirely.
                If SharedState.JuSekisetu = Val(Text最深積雪量.Text) Then
                    GoTo Err2
                End If
            End If
Err1:
            ' The warning is suppressed while _isCalculating2 is True. Otherwise _retryCount
            ' alternates between 1 and 0: the 1st, 3rd, 5th and later odd arrivals show the
            ' message and clear the three labels, and the even arrivals only reset the count.
            If _isCalculating2 = False Then
                _retryCount = _retryCount + 1
                If _retryCount = 1 Then
                    MessageBox.Show(Messages.oho(), Messages.imf(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    Label建物の仕様.Text = ""
                    Label３層名.Text = ""
                    Label補正積雪.Text = ""
                Else
                    _retryCount = 0
                End If
            End If
        End If
' Err2 is the exit that skips the warning without touching _retryCount.
Err2:
    End Sub
    ''' <summary>
    ''' Pushes the form's inputs into SharedState before output. On the way it normalises several
    ''' numeric text boxes in place and may rewrite CadData rows that reference undefined floor
    ''' specs.
    ''' </summary>
    Private Sub 出力テキストセット()
        Dim muki As Integer
        Dim change_fat3 As Integer

        muki = 0
        change_fat3 = 0

        ' The title is chosen by SindanNaiyoChk 1 to 5, and any other value takes the last branch.
        ' Inside each branch, FormNameChk True uses FileName. False uses EhimeSyosiki(3) when it
        ' is non-empty, otherwise a fixed message.
        If SharedState.SindanNaiyoChk = 1 Then
            If SharedState.FormNameChk = False Then
                If SharedState.EhimeSyosiki(3) <> "" Then
                    Me.Text = Messages.nqg() & SharedState.EhimeSyosiki(3) & Messages.nqh()
                Else
                    Me.Text = Messages.nqi()
                End If
            Else
                Me.Text = Messages.nqg() & SharedState.FileName & Messages.nqj()
            End If
        ElseIf SharedState.SindanNaiyoChk = 2 Then
            If SharedState.FormNameChk = False Then
                If SharedState.EhimeSyosiki(3) <> "" Then
                    Me.Text = Messages.nqg() & SharedState.EhimeSyosiki(3) & Messages.nqk()
                Else
                    Me.Text = Messages.nql()
                End If
            Else
                Me.Text = Messages.nqg() & SharedState.FileName & Messages.nqm()
            End If
        ElseIf SharedState.SindanNaiyoChk = 3 Then
            If SharedState.FormNameChk = False Then
                If SharedState.EhimeSyosiki(3) <> "" Then
                    Me.Text = Messages.nqg() & SharedState.EhimeSyosiki(3) & Messages.nqn()
                Else
                    Me.Text = Messages.nqo()
                End If
            Else
                Me.Text = Messages.nqg() & SharedState.FileName & Messages.nqp()
            End If
        ElseIf SharedState.SindanNaiyoChk = 4 Then
            If SharedState.FormNameChk = False Then
                If SharedState.EhimeSyosiki(3) <> "" Then
                    Me.Text = Messages.nqg() & SharedState.EhimeSyosiki(3) & Messages.nqq()
                Else
                    Me.Text = Messages.nqr()
                End If
            Else
                Me.Text = Messages.nqg() & SharedState.FileName & Messages.nqs()
            End If
        ElseIf SharedState.SindanNaiyoChk = 5 Then
            If SharedState.FormNameChk = False Then
                If SharedState.EhimeSyosiki(3) <> "" Then
                    Me.Text = Messages.nqg() & SharedState.EhimeSyosiki(3) & Messages.nqt()
                Else
                    Me.Text = Messages.nqu()
                End If
            Else
                Me.Text = Messages.nqg() & SharedState.FileName & Messages.nqv()
            End If
        Else
            If SharedState.FormNameChk = False Then
                If SharedState.EhimeSyosiki(3) <> "" Then
                    Me.Text = Messages.nqg() & SharedState.EhimeSyosiki(3) & Messages.knv()
                Else
                    Me.Text = Messages.nqg()
                End If
            Else
                Me.Text = Messages.nqg() & SharedState.FileName
            End If
        End If

        ' Only Komoku slots 1 to 7, 10, 11 and 14 to 19 are filled here; the other slots keep
        ' whatever they already held.
        SharedState.Komoku(1) = Text設計郵便.Text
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

        ' VB's And and Or evaluate both sides. A soft-ground multiplier outside 1 to 1.5, or a
        ' blank one, becomes 1.5 rather than the nearest bound, so 0.8 also becomes 1.5.
        If SharedState.JibanSyurui = 2 And Check軟弱地盤.Checked = True Then
            If Text軟弱地盤割増.Text = "" Or Val(Text軟弱地盤割増.Text) < 1 Or Val(Text軟弱地盤割増.Text) > 1.5 Then
                SharedState.JibanBairitu = 1.5
            Else
                ' Truncates to two decimals through Decimal, so binary rounding cannot shift the
                ' digit. For example, 1.237 becomes 123.7, Fix gives 123, and the result is 1.23.
                SharedState.JibanBairitu = CDbl(Fix(CDec(Val(Text軟弱地盤割増.Text)) * 100) / 100)
            End If
            ' Writes the accepted multiplier back so the box shows exactly what will be used.
            Text軟弱地盤割増.Text = Format(SharedState.JibanBairitu, Messages.ieo())
        Else
            ' Any other ground type, or the box unchecked, means no soft-ground increase.
            SharedState.JibanBairitu = 1
        End If

        Label必耐軟弱地.Text = Format(SharedState.JibanBairitu, Messages.ieo())
        Label精必耐軟弱地.Text = Format(SharedState.JibanBairitu, Messages.ieo())

        SharedState.WWWRekaTeigen = Val(Label劣化計算値.Text)

        ' Maps the selected radio button to calculation codes 1, 11, 2 or 22. If none is checked,
        ' TairyokuKeisan keeps its previous value.
        If Radio必耐基準施行.Checked = True Then
            SharedState.TairyokuKeisan = 1
        ElseIf Radio必耐精算重量.Checked = True Then
            SharedState.TairyokuKeisan = 11
        ElseIf Radio必耐略算偏心1.Checked = True Then
            SharedState.TairyokuKeisan = 2
        ElseIf Radio必耐略算偏心2.Checked = True Then
            SharedState.TairyokuKeisan = 22
        End If

        ' Each per-floor shape multiplier is read only while its box is enabled. A value below 1,
        ' such as 0.9, becomes 1 and the box text is reset. A disabled box leaves DfTanpenWarimasi
        ' untouched.
        If Text形状割増１階.Enabled And Val(Text形状割増１階.Text) >= 1 Then
            SharedState.DfTanpenWarimasi(1) = Val(Text形状割増１階.Text)
        ElseIf Text形状割増１階.Enabled And Val(Text形状割増１階.Text) < 1 Then
            SharedState.DfTanpenWarimasi(1) = 1
            Text形状割増１階.Text = Messages.ioz()
        End If
        If Text形状割増２階.Enabled And Val(Text形状割増２階.Text) >= 1 Then
            SharedState.DfTanpenWarimasi(2) = Val(Text形状割増２階.Text)
        ElseIf Text形状割増２階.Enabled And Val(Text形状割増２階.Text) < 1 Then
            SharedState.DfTanpenWarimasi(2) = 1
            Text形状割増２階.Text = Messages.ioz()
        End If
        If Text形状割増３階.Enabled And Val(Text形状割増３階.Text) >= 1 Then
            SharedState.DfTanpenWarimasi(3) = Val(Text形状割増３階.Text)
        ElseIf Text形状割増３階.Enabled And Val(Text形状割増３階.Text) < 1 Then
            SharedState.DfTanpenWarimasi(3) = 1
            Text形状割増３階.Text = Messages.ioz()
        End If
        If SharedState.TaiShindan = 2 Then
            ' Only values strictly above 1 are kept. Exactly 1, blank or non-numeric text resets
            ' the stored text and uses 1.
            If Val(SharedState.Sekoreikaju(21)) > 1 Then
                SharedState.C0sendanryoku = Val(SharedState.Sekoreikaju(21))
            Else
                SharedState.Sekoreikaju(21) = Messages.ioz()
                SharedState.C0sendanryoku = 1
            End If
            ' The wall-switch menu text and radio set are refreshed only when not printing.
            If SharedState.GoPrintChk = False Then
                壁入替ToolStripMenuItem.Text = Messages.nuv()
                SwitchWallRadioSet()
            End If
        End If
        If SharedState.TasetuTiku = 2 Then

            ' Snow depth is clamped to the range 1 to 2.5, and the box text is replaced when
            ' clamped. For example, 3 becomes 2.5 and 0.5 becomes 1.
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
            ' Any TasetuTiku other than 2 is forced to 1 and the snow capacity is cleared.
            SharedState.TasetuTiku = 1
            SharedState.SekisetuTairyoku = 0
        End If

        ' A non-zero Kaidate disables the lower-floor choice and forces the current-floor option.
        If SharedState.Kaidate = 0 Then
        Else
            RadioButton下階.Enabled = False
            RadioButton当階.Enabled = True
            RadioButton上階.Enabled = True
            RadioButton当階.Checked = True
        End If

        ' Both branches classify the 40 wall rows identically, and only the floor-spec handling
        ' differs. Column 14 becomes 2 when column 1 contains one of five markers plus the npj
        ' marker, and 1 with a marker alone. With no marker, columns 13, 14 and 15 are zeroed.
        If SharedState.TaiShindan = 1 Then
            For muki = 0 To 39
                If InStr(SharedState.KabeYoso(muki, 1), Messages.ixm()) <> 0 Then
                    If InStr(SharedState.KabeYoso(muki, 1), Messages.npj()) <> 0 Then
                        SharedState.KabeYoso(muki, 14) = 2
                    Else
                        SharedState.KabeYoso(muki, 14) = 1
                    End If
                ElseIf InStr(SharedState.KabeYoso(muki, 1), Messages.ixn()) <> 0 Then
                    If InStr(SharedState.KabeYoso(muki, 1), Messages.npj()) <> 0 Then
                        SharedState.KabeYoso(muki, 14) = 2
                    Else
                        SharedState.KabeYoso(muki, 14) = 1
                    End If
                ElseIf InStr(SharedState.KabeYoso(muki, 1), Messages.ivl()) <> 0 Then
                    If InStr(SharedState.KabeYoso(muki, 1), Messages.npj()) <> 0 Then
                        SharedState.KabeYoso(muki, 14) = 2
                    Else
                        SharedState.KabeYoso(muki, 14) = 1
                    End If
                ElseIf InStr(SharedState.KabeYoso(muki, 1), Messages.ivm()) <> 0 Then
                    If InStr(SharedState.KabeYoso(muki, 1), Messages.npj()) <> 0 Then
                        SharedState.KabeYoso(muki, 14) = 2
                    Else
                        SharedState.KabeYoso(muki, 14) = 1
                    End If
                ElseIf InStr(SharedState.KabeYoso(muki, 1), Messages.ivn()) <> 0 Then
                    If InStr(SharedState.KabeYoso(muki, 1), Messages.npj()) <> 0 Then
                        SharedState.KabeYoso(muki, 14) = 2
                    Else
                        SharedState.KabeYoso(muki, 14) = 1
                    End If
                Else
                    SharedState.KabeYoso(muki, 14) = 0
                    SharedState.KabeYoso(muki, 13) = 0
                    SharedState.KabeYoso(muki, 15) = 0
                End If
            Next muki
            ' With TaiShindan 1 the five floor specs are blanked, and the CadData pass below is
            ' not run.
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
            For muki = 0 To 39
                If InStr(SharedState.KabeYoso(muki, 1), Messages.ixm()) <> 0 Then
                    If InStr(SharedState.KabeYoso(muki, 1), Messages.npj()) <> 0 Then
                        SharedState.KabeYoso(muki, 14) = 2
                    Else
                        SharedState.KabeYoso(muki, 14) = 1
                    End If
                ElseIf InStr(SharedState.KabeYoso(muki, 1), Messages.ixn()) <> 0 Then
                    If InStr(SharedState.KabeYoso(muki, 1), Messages.npj()) <> 0 Then
                        SharedState.KabeYoso(muki, 14) = 2
                    Else
                        SharedState.KabeYoso(muki, 14) = 1
                    End If
                ElseIf InStr(SharedState.KabeYoso(muki, 1), Messages.ivl()) <> 0 Then
                    If InStr(SharedState.KabeYoso(muki, 1), Messages.npj()) <> 0 Then
                        SharedState.KabeYoso(muki, 14) = 2
                    Else
                        SharedState.KabeYoso(muki, 14) = 1
                    End If
                ElseIf InStr(SharedState.KabeYoso(muki, 1), Messages.ivm()) <> 0 Then
                    If InStr(SharedState.KabeYoso(muki, 1), Messages.npj()) <> 0 Then
                        SharedState.KabeYoso(muki, 14) = 2
                    Else
                        SharedState.KabeYoso(muki, 14) = 1
                    End If
                ElseIf InStr(SharedState.KabeYoso(muki, 1), Messages.ivn()) <> 0 Then
                    If InStr(SharedState.KabeYoso(muki, 1), Messages.npj()) <> 0 Then
                        SharedState.KabeYoso(muki, 14) = 2
                    Else
                        SharedState.KabeYoso(muki, 14) = 1
                    End If
                Else
                    SharedState.KabeYoso(muki, 14) = 0
                    SharedState.KabeYoso(muki, 13) = 0
                    SharedState.KabeYoso(muki, 15) = 0
                End If
            Next muki

            ' Column 0 of TokuYukaSiyo holds each spec's name text and column 1 holds its
            ' multiplier text.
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

            For muki = 0 To 4
                ' Positive multipliers are truncated to two decimals in the same way as the
                ' soft-ground value. Zero, negative or non-numeric entries are left as typed.
                If Val(SharedState.TokuYukaSiyo(muki, 1)) > 0 Then
                    SharedState.TokuYukaSiyo(muki, 1) = CDbl(Fix(CDec(Val(SharedState.TokuYukaSiyo(muki, 1))) * 100) / 100)
                End If
            Next muki
            ' Only positive values are reformatted into their boxes, so blank boxes stay blank.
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

            change_fat3 = 0

            ' Rows of kind 13 whose column 10 is 18 or more refer to floor-spec slot column 10
            ' minus 18. For example, 18 refers to slot 0 and 22 refers to slot 4.
            For muki = 1 To SharedState.LineCount
                If SharedState.CadData(muki, 0) = 13 And Val(SharedState.CadData(muki, 10)) - 1 >= 17 Then
                    ' Or evaluates both tests. A slot with a blank name or a zero multiplier
                    ' counts as undefined.
                    If SharedState.TokuYukaSiyo(Val(SharedState.CadData(muki, 10)) - 18, 0) = "" Or Val(SharedState.TokuYukaSiyo(Val(SharedState.CadData(muki, 10)) - 18, 1)) = 0 Then
                        ' An undefined reference is turned back into kind 17 with a zero value,
                        ' and the change is flagged for the message below.
                        SharedState.CadData(muki, 6) = 0
                        SharedState.CadData(muki, 10) = 17
                        change_fat3 = 1
                    Else
                        ' A defined slot copies its truncated multiplier into the row's column 6.
                        SharedState.CadData(muki, 6) = SharedState.TokuYukaSiyo(Val(SharedState.CadData(muki, 10)) - 18, 1)
                    End If
                End If
            Next muki

            ' A single warning is shown however many rows were reset.
            If change_fat3 = 1 Then
                MessageBox.Show(Messages.ohn(), Messages.imf(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Decodes SharedState.WorkKeyF in place, with the same once-only rule as
    ''' DecodeFirstStoredText, because a second pass would feed decoded text back to the Base64
    ''' decoder.
    ''' </summary>
    Private Sub DecodeSecondStoredText()
        Dim buf As Byte()
        Dim str As String

        'Base64からバイトの配列に変換
        str = SharedState.WorkKeyF
        buf = Convert.FromBase64String(str)

        'バイトの配列から文字列に変換
        SharedState.WorkKeyF = System.Text.Encoding.UTF8.GetString(buf)

    End Sub
End Class
End Namespace
