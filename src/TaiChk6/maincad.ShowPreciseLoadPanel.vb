' Shows the precise floor-load panel. The button handler first disables the menus, group boxes,
' tool strip and tab control, then fills the panel's text boxes and labels from values held in
' StructuralCalc.SharedState. Boxes for floors the building does not have are cleared, and the
' snow fields are set up, with missing defaults written back into shared state. LoadValues is then
' cleared, and ReadInputFile fills it line by line from the file named by Messages.nzq. If that
' file is missing from both folders the form closes; otherwise the panel is centred and made
' visible. The handler itself never re-enables the controls it disables.
Namespace TaiChk6
Partial Public Class maincad
    Inherits Form


    ''' <summary>
    ''' The order of steps matters: controls are disabled first, shared-state values are copied in,
    ''' boxes for absent floors are then cleared, and the file is read last. Because of this order,
    ''' the Kaidate clearing overrides values loaded earlier in this method.
    ''' </summary>
    Private Sub Button基準施行床荷重_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button基準施行床荷重.Click
        ファイルToolStripMenuItem.Enabled = False
        読込履歴ToolStripMenuItem.Enabled = False
        編集ToolStripMenuItem.Enabled = False
        表示ToolStripMenuItem.Enabled = False
        表示２ToolStripMenuItem.Enabled = False
        印刷ToolStripMenuItem.Enabled = False
        環境設定ToolStripMenuItem.Enabled = False
        ヘルプToolStripMenuItem.Enabled = False
        GroupBox1.Enabled = False
        GroupBox2.Enabled = False
        ' DoEvents handles pending window messages at this point, so the disabled menus and group
        ' boxes are repainted before the long fill below. Any input already queued is also handled
        ' here.
        Application.DoEvents()
        Panel入力状態.Enabled = False
        ToolStrip1.Enabled = False
        TabControl1.Enabled = False
        ' Val gives 0 for blank or non-numeric text, so a box is only overwritten when the stored
        ' value is positive; otherwise its current text stays. Indices 3 to 5 are reformatted with
        ' Messages.ihk, while the load entries below are copied as raw text.
        If Val(StructuralCalc.SharedState.Sekoreikaju(3)) > 0 Then
            PreciseFirstFloorHeightBox.Text = Format(Val(StructuralCalc.SharedState.Sekoreikaju(3)), StructuralCalc.Messages.ihk)
        End If
        If Val(StructuralCalc.SharedState.Sekoreikaju(4)) > 0 Then
            PreciseSecondFloorHeightBox.Text = Format(Val(StructuralCalc.SharedState.Sekoreikaju(4)), StructuralCalc.Messages.ihk)
        End If
        If Val(StructuralCalc.SharedState.Sekoreikaju(5)) > 0 Then
            PreciseThirdFloorHeightBox.Text = Format(Val(StructuralCalc.SharedState.Sekoreikaju(5)), StructuralCalc.Messages.ihk)
        End If
        If Val(StructuralCalc.SharedState.Sekoreikaju(6)) > 0 Then '精密仮想床設定荷重１-1
            ' The raw string is copied, not the parsed number. For example, "12abc" has Val 12,
            ' passes the test, and appears in the box as "12abc".
            CargoSetting1Floor1Box.Text = StructuralCalc.SharedState.Sekoreikaju(6)
        End If
        If Val(StructuralCalc.SharedState.Sekoreikaju(7)) > 0 Then '精密仮想床設定荷重１-2
            CargoSetting1Floor2Box.Text = StructuralCalc.SharedState.Sekoreikaju(7)
        End If
        If Val(StructuralCalc.SharedState.Sekoreikaju(8)) > 0 Then '精密仮想床設定荷重１-3
            PreciseLoadFloor1Input3.Text = StructuralCalc.SharedState.Sekoreikaju(8)
        End If
        If Val(StructuralCalc.SharedState.Sekoreikaju(9)) > 0 Then '精密仮想床設定荷重１-4
            PreciseLoadFloor1Input4.Text = StructuralCalc.SharedState.Sekoreikaju(9)
        End If
        If Val(StructuralCalc.SharedState.Sekoreikaju(10)) > 0 Then '精密仮想床設定荷重１-5
            PreciseLoadFloor1Input5.Text = StructuralCalc.SharedState.Sekoreikaju(10)
        End If
        If Val(StructuralCalc.SharedState.Sekoreikaju(11)) > 0 Then '精密仮想床設定荷重２-1
            CargoSetting2Floor1Box.Text = StructuralCalc.SharedState.Sekoreikaju(11)
        End If
        If Val(StructuralCalc.SharedState.Sekoreikaju(12)) > 0 Then '精密仮想床設定荷重２-2
            CargoSetting2Floor2Box.Text = StructuralCalc.SharedState.Sekoreikaju(12)
        End If
        If Val(StructuralCalc.SharedState.Sekoreikaju(13)) > 0 Then '精密仮想床設定荷重２-3
            CargoSetting2Floor3Box.Text = StructuralCalc.SharedState.Sekoreikaju(13)
        End If
        If Val(StructuralCalc.SharedState.Sekoreikaju(14)) > 0 Then '精密仮想床設定荷重２-4
            PreciseLoadFloor2Input4.Text = StructuralCalc.SharedState.Sekoreikaju(14)
        End If
        If Val(StructuralCalc.SharedState.Sekoreikaju(15)) > 0 Then '精密仮想床設定荷重２-5
            PreciseLoadFloor2Input5.Text = StructuralCalc.SharedState.Sekoreikaju(15)
        End If
        ' Indices 16 to 20 fill the third set of five inputs, following the same pattern as sets
        ' one and two above.
        If Val(StructuralCalc.SharedState.Sekoreikaju(16)) > 0 Then
            CargoSetting3Floor1Box.Text = StructuralCalc.SharedState.Sekoreikaju(16)
        End If
        If Val(StructuralCalc.SharedState.Sekoreikaju(17)) > 0 Then
            CargoSetting3Floor2Box.Text = StructuralCalc.SharedState.Sekoreikaju(17)
        End If
        If Val(StructuralCalc.SharedState.Sekoreikaju(18)) > 0 Then
            CargoSetting3Floor3Box.Text = StructuralCalc.SharedState.Sekoreikaju(18)
        End If
        If Val(StructuralCalc.SharedState.Sekoreikaju(19)) > 0 Then
            PreciseLoadFloor3Input4.Text = StructuralCalc.SharedState.Sekoreikaju(19)
        End If
        If Val(StructuralCalc.SharedState.Sekoreikaju(20)) > 0 Then
            PreciseLoadFloor3Input5.Text = StructuralCalc.SharedState.Sekoreikaju(20)
        End If
        If Val(StructuralCalc.SharedState.Sekoreikaju(21)) > 0 Then
            ' Index 21 goes to Text精密荷せん断. Indices 22 to 27 then supply inputs 6 and 7 in pairs
            ' for floors 1, 2 and 3.
            Text精密荷せん断.Text = StructuralCalc.SharedState.Sekoreikaju(21)
        End If
        If Val(StructuralCalc.SharedState.Sekoreikaju(22)) > 0 Then
            PreciseLoadFloor1Input6.Text = StructuralCalc.SharedState.Sekoreikaju(22)
        End If
        If Val(StructuralCalc.SharedState.Sekoreikaju(23)) > 0 Then
            PreciseLoadFloor1Input7.Text = StructuralCalc.SharedState.Sekoreikaju(23)
        End If
        If Val(StructuralCalc.SharedState.Sekoreikaju(24)) > 0 Then
            PreciseLoadFloor2Input6.Text = StructuralCalc.SharedState.Sekoreikaju(24)
        End If
        If Val(StructuralCalc.SharedState.Sekoreikaju(25)) > 0 Then
            PreciseLoadFloor2Input7.Text = StructuralCalc.SharedState.Sekoreikaju(25)
        End If
        If Val(StructuralCalc.SharedState.Sekoreikaju(26)) > 0 Then
            PreciseLoadFloor3Input6.Text = StructuralCalc.SharedState.Sekoreikaju(26)
        End If
        If Val(StructuralCalc.SharedState.Sekoreikaju(27)) > 0 Then
            PreciseLoadFloor3Input7.Text = StructuralCalc.SharedState.Sekoreikaju(27)
        End If

        ' Indices 28 to 31 fill the four face boxes. Indices 32 to 43 fill four boxes per layer
        ' for layers 1 to 3, so layer n, box k comes from index 28 + 4n + k.
        If Val(StructuralCalc.SharedState.Sekoreikaju(28)) > 0 Then
            FirstFloorFaceStraight1Box.Text = StructuralCalc.SharedState.Sekoreikaju(28)
        End If
        If Val(StructuralCalc.SharedState.Sekoreikaju(29)) > 0 Then
            FirstFloorFaceStraight2Box.Text = StructuralCalc.SharedState.Sekoreikaju(29)
        End If
        If Val(StructuralCalc.SharedState.Sekoreikaju(30)) > 0 Then
            FirstFloorFaceStraight3Box.Text = StructuralCalc.SharedState.Sekoreikaju(30)
        End If
        If Val(StructuralCalc.SharedState.Sekoreikaju(31)) > 0 Then
            Face1Direct4Box.Text = StructuralCalc.SharedState.Sekoreikaju(31)
        End If
        If Val(StructuralCalc.SharedState.Sekoreikaju(32)) > 0 Then
            Layer1Direct1Box.Text = StructuralCalc.SharedState.Sekoreikaju(32)
        End If
        If Val(StructuralCalc.SharedState.Sekoreikaju(33)) > 0 Then
            Layer1Direct2Box.Text = StructuralCalc.SharedState.Sekoreikaju(33)
        End If
        If Val(StructuralCalc.SharedState.Sekoreikaju(34)) > 0 Then
            Layer1Direct3Box.Text = StructuralCalc.SharedState.Sekoreikaju(34)
        End If
        If Val(StructuralCalc.SharedState.Sekoreikaju(35)) > 0 Then
            Layer1Direct4Box.Text = StructuralCalc.SharedState.Sekoreikaju(35)
        End If
        If Val(StructuralCalc.SharedState.Sekoreikaju(36)) > 0 Then
            Layer2Direct1Box.Text = StructuralCalc.SharedState.Sekoreikaju(36)
        End If
        If Val(StructuralCalc.SharedState.Sekoreikaju(37)) > 0 Then
            Layer2Direct2Box.Text = StructuralCalc.SharedState.Sekoreikaju(37)
        End If
        If Val(StructuralCalc.SharedState.Sekoreikaju(38)) > 0 Then
            Layer2Direct3Box.Text = StructuralCalc.SharedState.Sekoreikaju(38)
        End If
        If Val(StructuralCalc.SharedState.Sekoreikaju(39)) > 0 Then
            Layer2Direct4Box.Text = StructuralCalc.SharedState.Sekoreikaju(39)
        End If
        If Val(StructuralCalc.SharedState.Sekoreikaju(40)) > 0 Then
            Layer3Direct1Box.Text = StructuralCalc.SharedState.Sekoreikaju(40)
        End If
        If Val(StructuralCalc.SharedState.Sekoreikaju(41)) > 0 Then
            Layer3Direct2Box.Text = StructuralCalc.SharedState.Sekoreikaju(41)
        End If
        If Val(StructuralCalc.SharedState.Sekoreikaju(42)) > 0 Then
            Layer3Direct3Box.Text = StructuralCalc.SharedState.Sekoreikaju(42)
        End If
        If Val(StructuralCalc.SharedState.Sekoreikaju(43)) > 0 Then
            Layer3Direct4Box.Text = StructuralCalc.SharedState.Sekoreikaju(43)
        End If
        ' LoadCase takes YaneSyuruiKaju, while the building label follows YaneSyurui. Only 0, 1
        ' and 2 select a message; any other value leaves the label text unchanged.
        LoadCase = StructuralCalc.SharedState.YaneSyuruiKaju
        If StructuralCalc.SharedState.YaneSyurui = 0 Then
            Label精密建物仕.Text = StructuralCalc.Messages.jde
        ElseIf StructuralCalc.SharedState.YaneSyurui = 1 Then
            Label精密建物仕.Text = StructuralCalc.Messages.jdf
        ElseIf StructuralCalc.SharedState.YaneSyurui = 2 Then
            Label精密建物仕.Text = StructuralCalc.Messages.nzl
        End If
        ' The load label is only set when the first load entry, index 6, is positive, and it uses
        ' YaneSyuruiKaju rather than YaneSyurui. If the entry is not positive, the label is
        ' blanked.
        If Val(StructuralCalc.SharedState.Sekoreikaju(6)) > 0 Then
            If StructuralCalc.SharedState.YaneSyuruiKaju = 0 Then
                Label精密設定荷.Text = StructuralCalc.Messages.jde
            ElseIf StructuralCalc.SharedState.YaneSyuruiKaju = 1 Then
                Label精密設定荷.Text = StructuralCalc.Messages.jdf
            ElseIf StructuralCalc.SharedState.YaneSyuruiKaju = 2 Then
                Label精密設定荷.Text = StructuralCalc.Messages.nzl
            End If
        Else
            Label精密設定荷.Text = ""
        End If
        ' Kaidate 0 blanks every second- and third-floor box, and Kaidate 1 blanks only the
        ' third-floor boxes. Any other value keeps everything, and first-floor boxes are never
        ' cleared here.
        If StructuralCalc.SharedState.Kaidate = 0 Then
            PreciseSecondFloorHeightBox.Text = ""
            PreciseThirdFloorHeightBox.Text = ""
            CargoSetting2Floor1Box.Text = ""
            CargoSetting2Floor2Box.Text = ""
            CargoSetting2Floor3Box.Text = ""
            PreciseLoadFloor2Input4.Text = ""
            PreciseLoadFloor2Input5.Text = ""
            CargoSetting3Floor1Box.Text = ""
            CargoSetting3Floor2Box.Text = ""
            CargoSetting3Floor3Box.Text = ""
            PreciseLoadFloor3Input4.Text = ""
            PreciseLoadFloor3Input5.Text = ""
            PreciseLoadFloor2Input6.Text = ""
            PreciseLoadFloor2Input7.Text = ""
            PreciseLoadFloor3Input6.Text = ""
            PreciseLoadFloor3Input7.Text = ""

            Layer2Direct1Box.Text = ""
            Layer2Direct2Box.Text = ""
            Layer2Direct3Box.Text = ""
            Layer2Direct4Box.Text = ""
            Layer3Direct1Box.Text = ""
            Layer3Direct2Box.Text = ""
            Layer3Direct3Box.Text = ""
            Layer3Direct4Box.Text = ""

        ElseIf StructuralCalc.SharedState.Kaidate = 1 Then
            PreciseThirdFloorHeightBox.Text = ""
            CargoSetting3Floor1Box.Text = ""
            CargoSetting3Floor2Box.Text = ""
            CargoSetting3Floor3Box.Text = ""
            PreciseLoadFloor3Input4.Text = ""
            PreciseLoadFloor3Input5.Text = ""
            PreciseLoadFloor3Input6.Text = ""
            PreciseLoadFloor3Input7.Text = ""
            Layer3Direct1Box.Text = ""
            Layer3Direct2Box.Text = ""
            Layer3Direct3Box.Text = ""
            Layer3Direct4Box.Text = ""
        End If
        ' The checkbox and the transfer button always follow KakuMensekiKeisan together, so the
        ' button is usable only while the box is ticked.
        If StructuralCalc.SharedState.KakuMensekiKeisan = True Then
            Check精層面直入.Checked = True
            Button床面積内訳転写.Enabled = True
        Else
            Check精層面直入.Checked = False
            Button床面積内訳転写.Enabled = False
        End If

        ' Unlike the load boxes, this box is explicitly blanked when the value is not positive, so
        ' stale text never remains.
        If Val(StructuralCalc.SharedState.SaikoTakasa) > 0 Then
            Text施行令最高高.Text = Format(Val(StructuralCalc.SharedState.SaikoTakasa), StructuralCalc.Messages.ihk)
        Else
            Text施行令最高高.Text = ""
        End If
        ' TasetuTiku 1 disables the snow group and blanks the extra-snow box. Every other value
        ' enables the group and fills its fields, writing defaults back into shared state where a
        ' value is zero.
        If StructuralCalc.SharedState.TasetuTiku = 1 Then '----------------------------------------------------[A-418]
            GroupBox20.Enabled = False
            Text積雪割増.Text = ""
        Else
            Label296.Visible = True
            Text積割増計2.Visible = True
            Label297.Visible = True
            Text積割増計3.Visible = True
            GroupBox20.Enabled = True
            Text積雪割増.Text = Format(StructuralCalc.SharedState.SekisetuTuika, StructuralCalc.Messages.ieo)
            If StructuralCalc.SharedState.SekisetuTaniJ = 0 Then
                ' The default is stored in shared state, so it persists after the panel closes.
                StructuralCalc.SharedState.SekisetuTaniJ = 3 '根拠は？　0.3がよい。
            End If
            Text積割増計1.Text = Format(StructuralCalc.SharedState.SekisetuTaniJ, StructuralCalc.Messages.ieo)
            If StructuralCalc.SharedState.SekisetuYane = 0 Then
                StructuralCalc.SharedState.SekisetuYane = 0.45
            End If
            ' The stored value is shown multiplied by ten. For example, the 0.45 default appears
            ' as 4.5 formatted with Messages.ieo.
            Text積割増計2.Text = Format(StructuralCalc.SharedState.SekisetuYane * 10, StructuralCalc.Messages.ieo)
            Text積割増計5.Text = Format(StructuralCalc.SharedState.SekisetuTuika, StructuralCalc.Messages.ieo)
            Text積割増計3.Text = StructuralCalc.SharedState.SekisetuNoki
            ' When the string form of SekisetuJisin is empty, 0.35 is both shown and stored. Any
            ' other value is only formatted for display.
            Select Case CStr(StructuralCalc.SharedState.SekisetuJisin)
                Case ""
                    Text積割増計4.Text = 0.35
                    StructuralCalc.SharedState.SekisetuJisin = 0.35
                Case Else
                    Text積割増計4.Text = Format(StructuralCalc.SharedState.SekisetuJisin, StructuralCalc.Messages.ieo)
            End Select
            ' Val parses the box text, so non-numeric text stores 0. The label, by contrast, shows
            ' the raw text placed between Messages.jwa and Messages.jwb.
            StructuralCalc.SharedState.SekisetuHukasa = Val(Text最深積雪量.Text)
            Label300.Text = StructuralCalc.Messages.jwa + (Text最深積雪量.Text) + StructuralCalc.Messages.jwb
        End If

        Dim cnt As Integer

        ' Entries 0 to 30 are blanked so that a file with fewer lines than before leaves no stale
        ' values from an earlier read.
        For cnt = 0 To 30
            LoadValues(cnt) = ""
        Next
        ' The flag is reset before each read, because ReadInputFile only ever sets it to True and
        ' never back to False.
        _loadFailed = False
        Call ReadInputFile()
        If _loadFailed = True Then
            ' Closing here means the panel is never shown when neither copy of the file exists.
            Me.Close()
            Exit Sub
        End If

        ' The panel is centred horizontally and shifted 3 pixels left. For example, with a form
        ' width of 1000 and a panel width of 600, Int(200 - 3) gives Left = 197. Top is fixed at
        ' 70.
        Panel精密荷重設定.Left = Int((Width - Panel精密荷重設定.Width) / 2 - 3)
        Panel精密荷重設定.Top = 70
        Panel精密荷重設定.Visible = True '20110829
        Exit Sub

    End Sub
    '精密設定荷重
    Private Sub ReadInputFile()

        ' The working copy in KihonFolder is preferred. When it is missing, the file is copied
        ' there from the startup folder and read from the copy, so later calls find it directly.
        ' If the startup folder lacks it too, a warning is shown and _loadFailed is set.
        Dim sd As String
        Dim cnt As Integer
        sd = StructuralCalc.Messages.nzq
        If Dir(StructuralCalc.SharedState.KihonFolder & sd, FileAttribute.Normal) = "" Then
        Else
            ' FreeFile returns an unused file number, which is kept in the _fileNumber field for
            ' the open, read and close calls below.
            _fileNumber = FreeFile()

            FileOpen(_fileNumber, StructuralCalc.SharedState.KihonFolder & sd, OpenMode.Input)
            cnt = 0
            Do Until EOF(_fileNumber)
                ' Lines fill LoadValues from index 0 in file order. Entries beyond the file's last
                ' line keep the blanks set by the caller.
                LoadValues(cnt) = LineInput(_fileNumber) ' Read line of data.
                cnt = cnt + 1
            Loop

            FileClose(_fileNumber)
            ' Exiting here skips the startup-folder fallback once the working copy has been read.
            Exit Sub
        End If
        If Dir(Application.StartupPath & sd, FileAttribute.Normal) = "" Then
            MessageBox.Show(StructuralCalc.Messages.nzr, StructuralCalc.Messages.imf, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            _loadFailed = True
            Exit Sub
        End If

        '改良仕様
        If StructuralCalc.SharedState.FozonHenkoChk2 Then
            ' File.Copy with overwrite True replaces any existing destination file.
            System.IO.File.Copy(Application.StartupPath & sd, StructuralCalc.SharedState.KihonFolder & sd, True)
        Else
            FileCopy(Application.StartupPath & sd, StructuralCalc.SharedState.KihonFolder & sd)
        End If

        ' The read uses the new copy in KihonFolder, not the startup-folder original, so both
        ' paths read from the same location.
        _fileNumber = FreeFile()

        FileOpen(_fileNumber, StructuralCalc.SharedState.KihonFolder & sd, OpenMode.Input)
        cnt = 0
        Do Until EOF(_fileNumber)
            LoadValues(cnt) = LineInput(_fileNumber) ' Read line of data.
            cnt = cnt + 1
        Loop

        FileClose(_fileNumber)


    End Sub
End Class
End Namespace
