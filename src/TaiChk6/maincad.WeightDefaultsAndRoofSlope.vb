Imports System.IO
Imports Microsoft.VisualBasic.FileIO
Imports TaiChk6.KENCOM
Imports TaiChk6.MODULE1
Imports TaiChk6.CAMPUS2000
Imports TaiChk6.CONV
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits Form

    Private Sub SaveExteriorOpeningRatio(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button外壁開口面積率登録.Click

        Dim Buff As String = ""
        Dim pBuff As String = ""

        If MessageBox.Show(My.Resources.WA5.MAL, msg35, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        SharedState.ChitairyokuKankyo(49) = Val(Text外壁開口率1.Text)

        pBuff = SharedState.KihonFolder & My.Resources.WA5.MAM
        Buff = Dir(pBuff)

        ' The old file is removed first because opening an existing file in Binary mode does not
        ' shorten it, so a shorter write would leave stale bytes from the previous content at its
        ' end.
        If Buff <> "" Then
            ' Both branches remove the same file; FozonHenkoChk2 only chooses whether File.Delete
            ' or the Visual Basic Kill statement does it.
            If SharedState.FozonHenkoChk2 = True Then
                File.Delete(pBuff)
            Else
                Kill(pBuff)
            End If
        End If

        ' FreeFile hands out an unused file number, kept in the shared _fileNumber field that the
        ' drawing writers in this class also use, so this file must be closed before another
        ' routine opens with that field.
        _fileNumber = FreeFile()

        FileOpen(_fileNumber, pBuff, OpenMode.Binary, OpenAccess.Write)

        ' ChitairyokuSiyo is written straight after ChitairyokuKankyo, so this order fixes the
        ' file layout and any reader must take the two arrays back in the same order.
        FilePut(_fileNumber, SharedState.ChitairyokuKankyo) '地域環境

        FilePut(_fileNumber, SharedState.ChitairyokuSiyo) '地域使用

        ' Closing releases the file number and completes the write; without it the next FreeFile
        ' call and the next save would meet an open file.
        FileClose(_fileNumber)

    End Sub

    ''' <summary>
    ''' Same confirm, store, delete and rewrite flow as the exterior ratio save, but the value goes
    ''' to slot 56, and every other slot held in memory is written along with it.
    ''' </summary>
    Private Sub SaveInteriorOpeningRatio(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button内壁開口面積率登録.Click

        Dim Buff As String = ""
        Dim pBuff As String = ""

        If MessageBox.Show(My.Resources.WA5.MAN, msg35, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        SharedState.ChitairyokuKankyo(56) = Val(Text内壁開口率1.Text)

        pBuff = SharedState.KihonFolder & My.Resources.WA5.MAM
        Buff = Dir(pBuff)

        If Buff <> "" Then
            If SharedState.FozonHenkoChk2 = True Then
                File.Delete(pBuff)
            Else
                Kill(pBuff)
            End If
        End If

        _fileNumber = FreeFile()

        FileOpen(_fileNumber, pBuff, OpenMode.Binary, OpenAccess.Write)

        FilePut(_fileNumber, SharedState.ChitairyokuKankyo) '地域環境

        FilePut(_fileNumber, SharedState.ChitairyokuSiyo) '地域使用

        FileClose(_fileNumber)

    End Sub

    ''' <summary>
    ''' The radio buttons choose which three slots receive the three weight boxes: option 11 fills
    ''' slots 50 to 52 and option 12 fills 53 to 55. Option 10 leaves without saving; with none of
    ''' the three checked nothing is stored, but the file is still rewritten.
    ''' </summary>
    Private Sub SaveInteriorFinishWeight(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button地耐力登録5.Click

        Dim Buff As String = ""
        Dim pBuff As String = ""

        If Radio内壁仕上11.Checked = True Then
            ' Each option has its own prompt text, and answering No leaves both memory and the
            ' file unchanged.
            If MessageBox.Show(My.Resources.WA5.MAO, msg35, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If

            SharedState.ChitairyokuKankyo(50) = Val(Text内壁仕上重量11.Text)
            SharedState.ChitairyokuKankyo(51) = Val(Text内壁仕上重量12.Text)
            SharedState.ChitairyokuKankyo(52) = Val(Text内壁仕上重量13.Text)

        ElseIf Radio内壁仕上12.Checked = True Then
            If MessageBox.Show(My.Resources.WA5.MAP, msg35, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If

            ' The same three text boxes feed both slot sets, so whichever set is selected receives
            ' the values currently on screen.
            SharedState.ChitairyokuKankyo(53) = Val(Text内壁仕上重量11.Text)
            SharedState.ChitairyokuKankyo(54) = Val(Text内壁仕上重量12.Text)
            SharedState.ChitairyokuKankyo(55) = Val(Text内壁仕上重量13.Text)

        ElseIf Radio内壁仕上10.Checked = True Then
            Exit Sub
        End If

        pBuff = SharedState.KihonFolder & My.Resources.WA5.MAM
        Buff = Dir(pBuff)

        If Buff <> "" Then
            If SharedState.FozonHenkoChk2 = True Then
                File.Delete(pBuff)
            Else
                Kill(pBuff)
            End If
        End If

        _fileNumber = FreeFile()

        FileOpen(_fileNumber, pBuff, OpenMode.Binary, OpenAccess.Write)

        FilePut(_fileNumber, SharedState.ChitairyokuKankyo) '地域環境

        FilePut(_fileNumber, SharedState.ChitairyokuSiyo) '地域使用

        FileClose(_fileNumber)

    End Sub

    ''' <summary>
    ''' Floor finish weights follow the interior wall pattern: option 11 fills slots 60 to 62,
    ''' option 12 fills 63 to 65, and option 10 exits before anything is stored.
    ''' </summary>
    Private Sub SaveFloorFinishWeight(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button地耐力登録6.Click

        Dim Buff As String = ""
        Dim pBuff As String = ""

        If Radio床仕上11.Checked = True Then
            If MessageBox.Show(My.Resources.WA5.MAQ, msg35, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If

            SharedState.ChitairyokuKankyo(60) = Val(Text床仕上重量11.Text)
            SharedState.ChitairyokuKankyo(61) = Val(Text床仕上重量12.Text)
            SharedState.ChitairyokuKankyo(62) = Val(Text床仕上重量13.Text)

        ElseIf Radio床仕上12.Checked = True Then
            If MessageBox.Show(My.Resources.WA5.MAR, msg35, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If

            SharedState.ChitairyokuKankyo(63) = Val(Text床仕上重量11.Text)
            SharedState.ChitairyokuKankyo(64) = Val(Text床仕上重量12.Text)
            SharedState.ChitairyokuKankyo(65) = Val(Text床仕上重量13.Text)

        ElseIf Radio床仕上10.Checked = True Then
            Exit Sub
        End If

        ' Reached after either of the first two options, so the seismic live load in slot 67 is
        ' saved with both slot sets; option 10 never gets here.
        SharedState.ChitairyokuKankyo(67) = Val(Text床地震時積載荷重1.Text)

        pBuff = SharedState.KihonFolder & My.Resources.WA5.MAM
        Buff = Dir(pBuff)

        If Buff <> "" Then
            If SharedState.FozonHenkoChk2 = True Then
                File.Delete(pBuff)
            Else
                Kill(pBuff)
            End If
        End If

        _fileNumber = FreeFile()

        FileOpen(_fileNumber, pBuff, OpenMode.Binary, OpenAccess.Write)

        FilePut(_fileNumber, SharedState.ChitairyokuKankyo) '地域環境

        FilePut(_fileNumber, SharedState.ChitairyokuSiyo) '地域使用

        FileClose(_fileNumber)

    End Sub

    ''' <summary>
    ''' The three balcony values go to slots 70, 71 and 72 under a single confirmation, so they are
    ''' saved together or not at all.
    ''' </summary>
    Private Sub SaveBalconyLoads(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button地耐力登録7.Click

        Dim Buff As String = ""
        Dim pBuff As String = ""

        If MessageBox.Show(My.Resources.WA5.MAS, msg35, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If


        SharedState.ChitairyokuKankyo(70) = Val(Textバル荷重1.Text)
        SharedState.ChitairyokuKankyo(71) = Val(Textバル積載1.Text)
        SharedState.ChitairyokuKankyo(72) = Val(Textバル地震時積載1.Text)

        pBuff = SharedState.KihonFolder & My.Resources.WA5.MAM
        Buff = Dir(pBuff)

        If Buff <> "" Then
            If SharedState.FozonHenkoChk2 = True Then
                File.Delete(pBuff)
            Else
                Kill(pBuff)
            End If
        End If

        _fileNumber = FreeFile()

        FileOpen(_fileNumber, pBuff, OpenMode.Binary, OpenAccess.Write)

        FilePut(_fileNumber, SharedState.ChitairyokuKankyo) '地域環境

        FilePut(_fileNumber, SharedState.ChitairyokuSiyo) '地域使用

        FileClose(_fileNumber)

    End Sub


    ''' <summary>
    ''' The solar panel load is kept in slot 26, well apart from the wall, floor and balcony slots,
    ''' and is saved through the same whole-file rewrite.
    ''' </summary>
    Private Sub SaveSolarPanelLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button地耐力登録10.Click

        Dim Buff As String = ""
        Dim pBuff As String = ""

        If MessageBox.Show(My.Resources.WA5.MAL, msg35, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        SharedState.ChitairyokuKankyo(26) = Val(Text太陽Ｐ荷重1.Text)

        pBuff = SharedState.KihonFolder & My.Resources.WA5.MAM
        Buff = Dir(pBuff)

        If Buff <> "" Then
            If SharedState.FozonHenkoChk2 = True Then
                File.Delete(pBuff)
            Else
                Kill(pBuff)
            End If
        End If

        _fileNumber = FreeFile()

        FileOpen(_fileNumber, pBuff, OpenMode.Binary, OpenAccess.Write)

        FilePut(_fileNumber, SharedState.ChitairyokuKankyo) '地域環境

        FilePut(_fileNumber, SharedState.ChitairyokuSiyo) '地域使用

        FileClose(_fileNumber)

    End Sub

    ''' <summary>
    ''' Turns the slope in text box 1 into sqrt(slope² + 100) / 10, treating the entry as rise per
    ''' 10 horizontal units, so the result is sloped length per unit of plan length.
    ''' </summary>
    Private Sub CalculateRoofSlopeFactor1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button屋根勾配計算1.Click

        Dim tyutikan, w1_data As Single

        w1_data = 0 : tyutikan = 0

        ' Val also gives 0 for blank or non-numeric text, so all of these get the warning and no
        ' factor is produced.
        If Val(Text屋根勾配1.Text) = 0 Then
            System.Windows.Forms.MessageBox.Show(My.Resources.WA5.LAF, My.Resources.WA2.KSM, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        ' Slopes below 1, negative ones included, need an explicit OK; OK is the default button
        ' here.
        If Val(Text屋根勾配1.Text) < 1 Then
            If MessageBox.Show(My.Resources.WA5.MAT, msg35, MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> DialogResult.OK Then Exit Sub
        End If


        w1_data = Val(Text屋根勾配1.Text)

        ' Only a negative slope the user accepted can reach this test, and it clears the factor
        ' box instead of computing one.
        If w1_data <= 0 Then
            Text屋根勾配係数1.Text = "" : Exit Sub
        End If

        tyutikan = Math.Sqrt(Math.Pow(w1_data, 2) + 100) / 10
        ' Adding 0.9 before Fix rounds up to two decimals unless the part beyond the second
        ' decimal is under 0.001, which is dropped. For slope 4: sqrt(116) / 10 = 1.0770, times
        ' 100 is 107.70, plus 0.9 is 108.60, and Fix gives 108, so 1.08 is shown.
        Text屋根勾配係数1.Text = Format(Fix(tyutikan * 100 + 0.9) / 100, My.Resources.WA2.CWZ)


    End Sub


    ''' <summary>
    ''' Same checks and formula as the first slope button, reading slope box 2 and writing factor
    ''' box 2.
    ''' </summary>
    Private Sub CalculateRoofSlopeFactor2(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button屋根勾配計算2.Click

        Dim tyutikan, w1_data As Single

        w1_data = 0 : tyutikan = 0

        If Val(Text屋根勾配2.Text) = 0 Then
            System.Windows.Forms.MessageBox.Show(My.Resources.WA5.LAF, My.Resources.WA2.KSM, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        If Val(Text屋根勾配2.Text) < 1 Then
            If MessageBox.Show(My.Resources.WA5.MAT, msg35, MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> DialogResult.OK Then Exit Sub
        End If


        w1_data = Val(Text屋根勾配2.Text)

        If w1_data <= 0 Then
            Text屋根勾配係数2.Text = "" : Exit Sub
        End If

        tyutikan = Math.Sqrt(Math.Pow(w1_data, 2) + 100) / 10
        ' For slope 10: sqrt(200) / 10 = 1.41421, times 100 plus 0.9 is 142.321, and Fix gives
        ' 142, so 1.42 is shown.
        Text屋根勾配係数2.Text = Format(Fix(tyutikan * 100 + 0.9) / 100, My.Resources.WA2.CWZ)

    End Sub

    ''' <summary>
    ''' Same checks and formula again, for slope box 3 and factor box 3.
    ''' </summary>
    Private Sub CalculateRoofSlopeFactor3(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button屋根勾配計算3.Click

        Dim tyutikan, w1_data As Single

        w1_data = 0 : tyutikan = 0

        If Val(Text屋根勾配3.Text) = 0 Then
            System.Windows.Forms.MessageBox.Show(My.Resources.WA5.LAF, My.Resources.WA2.KSM, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        If Val(Text屋根勾配3.Text) < 1 Then
            If MessageBox.Show(My.Resources.WA5.MAT, msg35, MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> DialogResult.OK Then Exit Sub
        End If


        w1_data = Val(Text屋根勾配3.Text)

        If w1_data <= 0 Then
            Text屋根勾配係数3.Text = "" : Exit Sub
        End If

        tyutikan = Math.Sqrt(Math.Pow(w1_data, 2) + 100) / 10
        ' For slope 3: sqrt(109) / 10 = 1.04403, times 100 plus 0.9 is 105.303, and Fix gives 105,
        ' so 1.05 is shown.
        Text屋根勾配係数3.Text = Format(Fix(tyutikan * 100 + 0.9) / 100, My.Resources.WA2.CWZ)

    End Sub

    ''' <summary>
    ''' Five buttons share this handler and the sender's Tag picks the case. Tags 1 to 3 copy roof
    ''' slope 1, 2 or 3 into the panel, tags 4 and 5 hide the slope fields, and every tag sets
    ''' 積雪算定No to the tag plus one.
    ''' </summary>
    Private Sub ApplySnowDepth(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button屋根積雪計算3.Click, Button屋根積雪計算2.Click, Button屋根積雪計算1.Click, Buttonバル積雪計算2.Click, Buttonバル積雪計算1.Click

        Dim w_jisin As String = ""

        ' A blank or zero maximum snow depth changes nothing, and no panel opens.
        If Val(Text最深積雪量.Text) = 0 Then Exit Sub

        ' The depth is kept as a number in SekisetuHukasa, while the label repeats the text
        ' exactly as typed.
        SharedState.SekisetuHukasa = Val(Text最深積雪量.Text) : Label300.Text = "検討に用いる積 雪の厚さは、積雪の最深値" & Text最深積雪量.Text & "cm" & "です"

        ' A unit snow weight of 0 counts as unset and is replaced by 3 before it is shown.
        If SharedState.SekisetuTaniJ = 0 Then
            SharedState.SekisetuTaniJ = 3
        End If

        Text積割増計1.Text = Format(SharedState.SekisetuTaniJ, My.Resources.WA2.CWZ) '積雪単位重量
        ' SekisetuJisin is read as text, so only an empty value counts as unset; then 0.35 is both
        ' shown and stored.
        w_jisin = SharedState.SekisetuJisin
        If w_jisin <> "" Then
            Text積割増計4.Text = Format(SharedState.SekisetuJisin, My.Resources.WA2.CWZ) '係数
        Else
            Text積割増計4.Text = 0.35
            SharedState.SekisetuJisin = 0.35
        End If

        ' The slope label and box are made visible before the Select so cases 1 to 3 keep them;
        ' cases 4 and 5 hide them again.
        Label296.Visible = True : Text積割増計2.Visible = True

        ' A Tag outside 1 to 5 matches no case, so the defaults above are applied but the panel
        ' stays hidden.
        Select Case sender.tag

            Case = 1

                SharedState.積雪算定No = 2
                ' The panel sits 100 below the tab control's top and is centred across its width;
                ' for example, left 10, width 800 and panel width 400 give Left = 10 + (800 − 400)
                ' / 2 = 210.
                Panel積雪割増.Top = TabControl1.Top + 100
                Panel積雪割増.Left = Int(TabControl1.Left + (TabControl1.Width - Panel積雪割増.Width) / 2)
                ' With the tab control disabled while the panel is visible, input can only go to
                ' the panel.
                TabControl1.Enabled = False
                Label297.Visible = False : Text積割増計3.Visible = False : Text積割増計3.Text = ""
                ' Formatting Val of the slope means a blank slope box shows up as a formatted
                ' zero, not as an empty field.
                Text積割増計2.Text = Format(Val(Text屋根勾配1.Text), My.Resources.WA2.CWZ)
                Text積割増計5.Text = ""
                Panel積雪割増.Visible = True

            Case = 2

                SharedState.積雪算定No = 3
                Panel積雪割増.Top = TabControl1.Top + 100
                Panel積雪割増.Left = Int(TabControl1.Left + (TabControl1.Width - Panel積雪割増.Width) / 2)
                TabControl1.Enabled = False
                Label297.Visible = False : Text積割増計3.Visible = False : Text積割増計3.Text = ""
                Text積割増計2.Text = Format(Val(Text屋根勾配2.Text), My.Resources.WA2.CWZ)
                Text積割増計5.Text = ""
                Panel積雪割増.Visible = True

            Case = 3
                SharedState.積雪算定No = 4
                Panel積雪割増.Top = TabControl1.Top + 100
                Panel積雪割増.Left = Int(TabControl1.Left + (TabControl1.Width - Panel積雪割増.Width) / 2)
                TabControl1.Enabled = False
                Label297.Visible = False : Text積割増計3.Visible = False : Text積割増計3.Text = ""
                Text積割増計2.Text = Format(Val(Text屋根勾配3.Text), My.Resources.WA2.CWZ)
                Text積割増計5.Text = ""
                Panel積雪割増.Visible = True

            Case = 4

                SharedState.積雪算定No = 5
                Panel積雪割増.Top = TabControl1.Top + 100
                Panel積雪割増.Left = Int(TabControl1.Left + (TabControl1.Width - Panel積雪割増.Width) / 2)
                TabControl1.Enabled = False
                ' These two cases use no slope, so both slope controls are hidden and cleared
                ' along with the third field.
                Label296.Visible = False : Label297.Visible = False : Text積割増計3.Visible = False : Text積割増計2.Visible = False
                Text積割増計3.Text = "" : Text積割増計2.Text = ""
                Text積割増計5.Text = ""
                Panel積雪割増.Visible = True
            Case = 5
                SharedState.積雪算定No = 6
                Panel積雪割増.Top = TabControl1.Top + 100
                Panel積雪割増.Left = Int(TabControl1.Left + (TabControl1.Width - Panel積雪割増.Width) / 2)
                TabControl1.Enabled = False
                Label296.Visible = False : Label297.Visible = False : Text積割増計3.Visible = False : Text積割増計2.Visible = False
                Text積割増計3.Text = "" : Text積割増計2.Text = ""
                Text積割増計5.Text = ""
                Panel積雪割増.Visible = True

        End Select

    End Sub

    ''' <summary>
    ''' Only shows an information message; nothing is stored or changed.
    ''' </summary>
    Private Sub ShowNoticeMessage(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button太陽光Ｐ説明.Click
        System.Windows.Forms.MessageBox.Show(My.Resources.WA5.MAU, My.Resources.WA2.KSI, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
    End Sub

    ''' <summary>
    ''' After a confirmation whose default is Yes, calls SharedState.建物重量デフォルト値 unless
    ''' _isCalculating2 is True, then tints the weight groups that still read zero if the check box
    ''' is ticked.
    ''' </summary>
    Private Sub HighlightUncalculatedWeights(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button初期化.Click

        If MessageBox.Show(My.Resources.WAx3.MAK, msg35, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.No Then Exit Sub

        If _isCalculating2 = False Then
            SharedState.建物重量デフォルト値()
        End If

        ' Each weight group whose text box reads 0, blank included, is tinted pale green, and the
        ' check box itself turns green. Colours are only set here, never restored, so a group
        ' tinted earlier stays tinted after its value is filled in.
        If Check未計算.Checked Then

            Check未計算.BackColor = Color.FromArgb(0, 192, 0)

            If Val(Text屋根地震時重量1.Text) = 0 Then Group屋根重量1.BackColor = Color.FromArgb(230, 255, 230)
            If Val(Text外壁重量1.Text) = 0 Then Group外壁重量1.BackColor = Color.FromArgb(230, 255, 230)
            If Val(Text内壁重量1.Text) = 0 Then Group内壁重量1.BackColor = Color.FromArgb(230, 255, 230)
            If Val(Text床地震時重量1.Text) = 0 Then Group床重量1.BackColor = Color.FromArgb(230, 255, 230)
            If Val(Textバル地震時重量1.Text) = 0 Then Groupバルコニー重量1.BackColor = Color.FromArgb(230, 255, 230)

            If Val(Text屋根地震時重量2.Text) = 0 Then Group屋根重量2.BackColor = Color.FromArgb(230, 255, 230)
            If Val(Text外壁重量2.Text) = 0 Then Group外壁重量2.BackColor = Color.FromArgb(230, 255, 230)
            If Val(Text内壁重量2.Text) = 0 Then Group内壁重量2.BackColor = Color.FromArgb(230, 255, 230)
            If Val(Text床地震時重量2.Text) = 0 Then Group床重量2.BackColor = Color.FromArgb(230, 255, 230)
            If Val(Textバル地震時重量2.Text) = 0 Then Groupバルコニー重量2.BackColor = Color.FromArgb(230, 255, 230)

            ' The third level has only roof, exterior and interior groups, so floor and balcony
            ' weights are checked on the first two levels only.
            If Val(Text屋根地震時重量3.Text) = 0 Then Group屋根重量3.BackColor = Color.FromArgb(230, 255, 230)
            If Val(Text外壁重量3.Text) = 0 Then Group外壁重量3.BackColor = Color.FromArgb(230, 255, 230)
            If Val(Text内壁重量3.Text) = 0 Then Group内壁重量3.BackColor = Color.FromArgb(230, 255, 230)

        End If


    End Sub

End Class
End Namespace
