' Runs once as the main form loads, preparing everything the editor needs before the user sees it.
' It first loads or creates the per-user settings files in KihonFolder and derives flags from
' KankyoSettei. It then keeps a two-line launch counter file under _basePath, places the panels
' and button columns at fixed coordinates, and fills the room-name list while copying up to 17
' bundled files. After that it shows reminder dialogs that stop after a few showings, and opens a
' project passed on the command line behind a hidden lock file. Prompts can jump to 画面調整 to skip
' the load but still finish the screen setup, while 中断 closes the form when ReadImportHeader sets
' _closeRequested.
Imports System.IO
Imports StructuralCalc
Imports StructuralCalc.SharedState

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs straight through once per form instance, with GoTo labels giving three exits from the
    ''' command-line section: 画面調整 (skip the load but finish the screen), 中断 (close the form) and
    ''' the normal end.
    ''' </summary>
    Private Sub HandleFormLoad(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim P_No As Integer
        Dim i As Integer
        Dim R As Integer

        Dim Rec_No As Integer
        Dim x As Integer
        Dim Str1 As String = ""
        Dim Str2 As String = ""
        Dim Str3 As String = ""
        Dim AA As Integer

        Dim myproc As System.Diagnostics.Process

        Dim day2 As Date
        Dim tt As Date
        ' dTimer holds DateAndTime.Timer in seconds as captured at the start of loading, and the
        ' wait loop further down measures its one-second pause from this value.
        Dim dTimer As Single
        Dim CreateDay As Date

        ' RecMax starts at 0 but is reused below as a layout height, not as a record count.
        Dim RecMax As Integer
        Dim Rec_noChk As Integer


        ' Captured before any other work, so the wait loop further down only pauses for whatever
        ' part of the first second the startup work has not already used.
        dTimer = DateAndTime.Timer
        ReservedDrawStep()
        RecMax = 0
        _lastSaveDate = Now
        _startTime = System.DateTime.Now
        _settingsDirty = True

        _settingsDirty = True

        VERSION = Messages.qjw()
        VERSIONSUB = Messages.pbz()




        ' The primary screen's full bounds are stored in fields for later use, independent of
        ' where this form is shown.
        HyojiGamenH = Screen.PrimaryScreen.Bounds.Height
        HyojiGamenW = Screen.PrimaryScreen.Bounds.Width

        ' The trailing backslash lets every later path be built by plain concatenation, as in
        ' KihonFolder & "室名一覧.csv".
        KihonFolder = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\サポートツール\"

        ' Created when missing so the Dir checks and file writes that follow have a folder to work
        ' in.
        If System.IO.Directory.Exists(KihonFolder) = False Then
            System.IO.Directory.CreateDirectory(KihonFolder)
        End If

        ' A missing CSV selects SetDefaultEnvironmentSettings and an existing one selects
        ' LoadEnvironmentSettings, and both run before the KankyoSettei reads below.
        If Dir(KihonFolder & "事前調査表.csv") = "" Then
            Call SetDefaultEnvironmentSettings()
        Else
            Call LoadEnvironmentSettings()
        End If

        If Dir(KihonFolder & "事前調査データ.xls") = "" Then
            Call WriteDefaultChitairyokuFile()
        Else
            Call LoadRegionSettings()
        End If


        ' Entry 90 must equal "標準" exactly to set FozonHenkoChk, and any other text clears it.
        If KankyoSettei(90) = "標準" Then
            FozonHenkoChk = True
        Else
            FozonHenkoChk = False
        End If

        ' Only the exact text "自動削除" in entry 91 clears FozonHenkoChk2, so an empty or unexpected
        ' value sets it.
        If KankyoSettei(91) = "自動削除" Then
            FozonHenkoChk2 = False
        Else
            FozonHenkoChk2 = True
        End If

        ' FozonHenkoChk2 wins over entry 90. For example, with 90 = "標準" and 91 = "",
        ' FozonHenkoChk ends False and entry 90 is rewritten to "自動削除", so both entries agree
        ' afterwards.
        If FozonHenkoChk2 = True Then
            FozonHenkoChk = False
            KankyoSettei(90) = "自動削除"
        End If

        '「設計支援for CW.exe」が走っていない場合は、
        '_basePath & "FTATEMONO.DAT"を削除して次回また作成させる
        For Each myproc In System.Diagnostics.Process.GetProcesses
            ' Each process is checked inside its own Try, so one process that ends during the scan
            ' does not stop the loop.
            Try
                ' A match jumps over the deletion below, so the counter file survives and its
                ' counts keep rising while that program runs.
                If myproc.ProcessName = "設計支援for CW" Then
                    GoTo プロセス確認済
                End If
            Catch ex As InvalidOperationException ' ended since the list was taken: no name, passed over
            End Try
        Next
        ' Both branches delete FTATEMONO.DAT when it exists, and FozonHenkoChk2 only decides
        ' whether File.Delete or Kill does the deletion.
        If FozonHenkoChk2 = True Then
            If Dir(_basePath & "FTATEMONO.DAT") <> "" Then
                System.IO.File.Delete(_basePath & "FTATEMONO.DAT")
            End If
        Else
            If Dir(_basePath & "FTATEMONO.DAT") <> "" Then
                Kill(_basePath & "FTATEMONO.DAT")
            End If
        End If
プロセス確認済:

        'ここからFTATEMONO.DAT作成 2016.11

        If Dir(_basePath & "FTATEMONO.DAT") <> "" Then
            ' The file's creation time is compared with Datechk, and a gap of one day or more in
            ' either direction (Math.Abs) removes the file, so the counters below restart at 1.
            CreateDay = File.GetCreationTime(_basePath & "FTATEMONO.DAT")
            If FozonHenkoChk2 = True Then
                If Math.Abs(DateDiff("d", Datechk, CreateDay, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)) >= 1 Then
                    System.IO.File.Delete(_basePath & "FTATEMONO.DAT")
                End If
            Else
                If Math.Abs(DateDiff("d", Datechk, CreateDay, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)) >= 1 Then
                    Kill(_basePath & "FTATEMONO.DAT")
                End If
            End If
        End If

        ' FTATEMONO2.DAT is aged out by the same one-day rule, but this handler neither reads nor
        ' writes it.
        If Dir(_basePath & "FTATEMONO2.DAT") <> "" Then
            CreateDay = File.GetCreationTime(_basePath & "FTATEMONO2.DAT")
            If FozonHenkoChk2 = True Then
                If Math.Abs(DateDiff("d", Datechk, CreateDay, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)) >= 1 Then
                    System.IO.File.Delete(_basePath & "FTATEMONO2.DAT")
                End If
            Else
                If Math.Abs(DateDiff("d", Datechk, CreateDay, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)) >= 1 Then
                    Kill(_basePath & "FTATEMONO2.DAT")
                End If
            End If
        End If


        ' The file must hold two lines that CInt can read as integers: the launch count first,
        ' then the file index.
        If Dir(_basePath & "FTATEMONO.DAT") <> "" Then
            _fileNumber = FreeFile()
            FileOpen(_fileNumber, _basePath & "FTATEMONO.DAT", OpenMode.Input)

            'データ内容をすべて読み込む
            _launchCount = CInt(LineInput(_fileNumber))
            _fileIndex = CInt(LineInput(_fileNumber))

            FileClose(_fileNumber)
            ' Both counts rise by one per launch, so a file holding 3 and 7 is rewritten below as
            ' 4 and 8.
            _launchCount += 1
            _fileIndex += 1
        Else
            ' A missing file, including one deleted by the checks above, restarts both counters at
            ' 1.
            _launchCount = 1
            _fileIndex = 1
        End If


        ' The old file is removed and rewritten in Output mode, so it always holds exactly the two
        ' updated values.
        If Dir(_basePath & "FTATEMONO.DAT") <> "" Then
            System.IO.File.Delete(_basePath & "FTATEMONO.DAT")
        End If

        _fileNumber = FreeFile()
        FileOpen(_fileNumber, _basePath & "FTATEMONO.DAT", OpenMode.Output)

        'ファイルに書き込み
        PrintLine(_fileNumber, _launchCount)
        PrintLine(_fileNumber, _fileIndex)

        FileClose(_fileNumber)

        ' PTypeChk is set to 4 here, and the later checks for 1 and for one other specific value
        ' read it.
        PTypeChk = 4

        day2 = Now
        ' Busy-waits until more than one second has passed since dTimer was captured.
        Do
            '何もしないが、1秒まつ
        Loop Until DateAndTime.Timer - dTimer > 1

        ' The Start form is shown, painted once by Refresh, then closed and disposed at once, and
        ' the same sequence repeats further down after the combo setup.
        Dim f1 As New Start
        With f1
            .Show()
            .Refresh()
            .Close()
            .Dispose()
        End With

        ' Lets queued window messages, such as the repaint after Start closes, run before the
        ' layout work.
        System.Windows.Forms.Application.DoEvents()

        ' The fixed 860 by 700 size feeds the centering formulas below that read Me.Width and
        ' Me.Height.
        Me.Width = 860
        Me.Height = 700
        Me.MinimumSize = New Size(100, 100)


        GroupBox1.Left = 9 'Control4
        GroupBox1.Top = 49 'Control4
        GroupBox1.Height = 130 'Control4


        Call DecodeStoredPassword2()

        GroupBox2.Left = 9 'Control3
        ' Stacks GroupBox2 directly under GroupBox1, so its Top is 49 + 130 = 179.
        GroupBox2.Top = GroupBox1.Top + GroupBox1.Height 'Control4
        GroupBox2.Width = 55 'Control3
        GroupBox2.Height = 130 'Control3


        Panel座標面積.Left = 75 'Control3
        Panel座標面積.Top = 55 'Control3
        Panel座標面積.Width = 765 'Control3
        Panel座標面積.Height = 21 'Control3

        Call DecodeStoredPassword3()

        main_bord.Left = 75 'Control3
        main_bord.Top = 78 'Control3
        main_bord.Width = 765 'Control3
        main_bord.Height = 555 'Control3

        ' ListBox7 sits at the same point as main_bord, so the two overlap.
        ListBox7.Left = 75 'Control3
        ListBox7.Top = 78 'Control3
        Call DecodeStoredText()

        List室名一覧.Left = 4 'Control3
        List室名一覧.Width = 68 'Control3
        ' Bottom-aligns the button with main_bord, whose bottom edge is at 78 + 555 = 633.
        Button接合金物一覧.Top = main_bord.Top + main_bord.Height - Button接合金物一覧.Height
        Button接合金物一覧.Left = 9
        Call DecodeStoredPassword()

        sub_bord.Left = 75 'Control3
        sub_bord.Top = 55 'Control3
        sub_bord.Width = 765 'Control3
        ' The height spanned from Panel座標面積's top to main_bord's bottom: 78 + 555 − 55 = 578.
        RecMax = main_bord.Top + main_bord.Height - Panel座標面積.Top

        ' Splits that span into two equal halves with a 10-pixel gap: (578 − 10) / 2 = 284.
        sub_bord.Height = (RecMax - 10) / 2 'Control3

        ShigutiMainBord.Left = 75 'Control3
        ' Places ShigutiMainBord under sub_bord after the gap, so its Top is 55 + 284 + 10 = 349,
        ' and it gets the same 284 height.
        ShigutiMainBord.Top = sub_bord.Top + sub_bord.Height + 10 'Control3
        ShigutiMainBord.Width = 765
        ShigutiMainBord.Height = (RecMax - 10) / 2

        Call DecodeStoredSettings()


        GroupBox3.Top = 49 'Control13
        GroupBox3.Left = 4 'Control13

        TabControl1.Top = 55
        TabControl1.Width = 850
        TabControl1.Height = 600
        ' Centers TabControl1 in the 860-wide form and then shifts it 7 pixels left: Int((860 −
        ' 850) / 2 − 7) = −2.
        TabControl1.Left = Int((Me.Width - TabControl1.Width) / 2 - 7)

        Panel設計概要.Left = 10
        Panel設計概要.Top = 0
        Panel設計概要.Width = 800
        Panel設計概要.Height = 625
        ' Transparent backgrounds let the tab page behind show through these panels.
        Panel設計概要.BackColor = System.Drawing.Color.Transparent

        Panel床面積.Left = 10
        Panel床面積.Top = 0
        Panel床面積.Height = 510 'Control3
        Panel床面積.BackColor = System.Drawing.Color.Transparent


        Panel2.Left = 45 'Control3
        Panel3.Left = 25 'Control3
        Panel4.Left = 10 'Control3
        Call DecodeBase64Field()
        Panel5.Left = 3 'Control3
        Panel5.Top = 47 'Control3


        Group制震金具.Left = 103
        Group制震金具.Top = 60

        Panel特殊壁.Left = 20
        Panel特殊壁.Top = 0
        Panel特殊壁.BackColor = System.Drawing.Color.Transparent

        Picture特殊壁.Left = 0 'Control3
        Picture特殊壁.Top = 0 'Control3


        '↓進捗状況のパネルズ↓
        Panel進捗.Left = Int((Me.Width - Panel進捗.Width) / 2 - 3)
        Panel進捗.Top = Int((Me.Height - Panel進捗.Height) / 2)
        '↑進捗状況のパネルズ↑

        Panel積雪割増.Visible = False
        Group支持重量計算.Left = 156
        Group支持重量計算.Top = 380
        Call DecodeClipboardText()
        ' The 一般 and 精密 groups share exactly the same position, so they overlap and only their
        ' visibility tells them apart.
        Group上部構造評点一般.Left = 10 'Control13
        Group上部構造評点一般.Top = 455 'Control13

        Group上部構造評点精密.Left = 10 'Control13
        Group上部構造評点精密.Top = 455 'Control13

        Panel精密接合部仕様.Width = 202
        Panel精密接合部仕様.Height = 72
        Panel精密接合部仕様.Left = 2
        Panel精密接合部仕様.Top = 13

        Group接合部仕様.Left = 10 'Control3
        Group接合部仕様.Top = 86 'Control3
        Group接合部仕様.Width = 210
        Group接合部仕様.Height = 87

        ' As with the score groups, the two 必要耐力 groups are placed on top of each other.
        Group必要耐力一般.Left = 449 'Control3
        Group必要耐力一般.Top = 5 'Control3
        Group必要耐力精密.Left = 449 'Control3
        Group必要耐力精密.Top = 5 'Control3


        ' Centers the control in TabControl1's 850-pixel width: a control 400 pixels wide gets
        ' Left = Int(450 / 2) = 225.
        Group特殊床倍率.Left = Int((TabControl1.Width - Group特殊床倍率.Width) / 2)
        Call ResetState()

        GroupBox32.Left = Int((TabControl1.Width - GroupBox32.Width) / 2)
        GroupBox33.Left = Int((TabControl1.Width - GroupBox33.Width) / 2)
        ' Overrides the Left of 103 given to Group制震金具 earlier, so only this centered value takes
        ' effect.
        Group制震金具.Left = Int((TabControl1.Width - Group制震金具.Width) / 2)

        Panel8.Left = Int((TabControl1.Width - Panel8.Width) / 2)
        Panel9.Left = Int((TabControl1.Width - Panel9.Width) / 2)


        Call DecodeFirstStoredText()

        ' Sending these two controls to the back lets the panels placed over them stay visible.
        TabControl1.SendToBack()
        main_bord.SendToBack()

        ' These direction labels all start hidden.
        Face1Direct1Label.Visible = False
        Face1Direct2Label.Visible = False
        Face1Direct3Label.Visible = False
        Face1Direct4Label.Visible = False
        Layer1Direct1Label.Visible = False
        Layer1Direct2Label.Visible = False
        Layer1Direct3Label.Visible = False
        Layer1Direct4Label.Visible = False
        Layer2Direct1Label.Visible = False
        Layer2Direct2Label.Visible = False
        Layer2Direct3Label.Visible = False
        Layer2Direct4Label.Visible = False
        Layer3Direct1Label.Visible = False
        Layer3Direct2Label.Visible = False
        Layer3Direct3Label.Visible = False
        Layer3Direct4Label.Visible = False
        Label318.Visible = False
        Label319.Visible = False
        Label320.Visible = False
        Label321.Visible = False
        Label322.Visible = False

        '【mov】
        For R = 0 To 19
            'cmdボタンの位置がコントロールの上端から１４の位置にくるよう設定
            Dim kariD As Object = 14 + R * 114
            ' kariD is the vertical center of row R, spaced 114 pixels apart: 108 for row 0, 222
            ' for row 1, and 2274 for row 19.
            kariD += 94

            ' Each case moves one row's three buttons into the fixed columns at 107, 234 and 309,
            ' with the same formula in every row.
            Select Case R
                Case 0
                    ' Subtracting half the height centers the button on kariD, so a 23-pixel
                    ' button in row 0 gets Top = Int(108 − 11.5) = 96.
                    Button壁仕様Ａ.Top = Int(kariD - Button壁仕様Ａ.Height / 2)
                    Button壁仕様Ａ.Left = 107
                    Button壁複写Ａ.Top = Int(kariD - Button壁複写Ａ.Height / 2)
                    Button壁複写Ａ.Left = 309
                    WallCorrectionAButton.Top = Int(kariD - WallCorrectionAButton.Height / 2)
                    WallCorrectionAButton.Left = 234
                Case 1
                    Button壁仕様Ｂ.Top = Int(kariD - Button壁仕様Ｂ.Height / 2)
                    Button壁仕様Ｂ.Left = 107
                    Button壁複写Ｂ.Top = Int(kariD - Button壁複写Ｂ.Height / 2)
                    Button壁複写Ｂ.Left = 309
                    WallCorrectionBButton.Top = Int(kariD - WallCorrectionBButton.Height / 2)
                    WallCorrectionBButton.Left = 234
                Case 2
                    Button壁仕様Ｃ.Top = Int(kariD - Button壁仕様Ｃ.Height / 2)
                    Button壁仕様Ｃ.Left = 107
                    Button壁複写Ｃ.Top = Int(kariD - Button壁複写Ｃ.Height / 2)
                    Button壁複写Ｃ.Left = 309
                    WallCorrectionCButton.Top = Int(kariD - WallCorrectionCButton.Height / 2)
                    WallCorrectionCButton.Left = 234
                Case 3
                    Button壁仕様Ｄ.Top = Int(kariD - Button壁仕様Ｄ.Height / 2)
                    Button壁仕様Ｄ.Left = 107
                    Button壁複写Ｄ.Top = Int(kariD - Button壁複写Ｄ.Height / 2)
                    Button壁複写Ｄ.Left = 309
                    WallCorrectionDButton.Top = Int(kariD - WallCorrectionDButton.Height / 2)
                    WallCorrectionDButton.Left = 234
                Case 4
                    Button壁仕様Ｅ.Top = Int(kariD - Button壁仕様Ｅ.Height / 2)
                    Button壁仕様Ｅ.Left = 107
                    Button壁複写Ｅ.Top = Int(kariD - Button壁複写Ｅ.Height / 2)
                    Button壁複写Ｅ.Left = 309
                    WallCorrectionEButton.Top = Int(kariD - WallCorrectionEButton.Height / 2)
                    WallCorrectionEButton.Left = 234
                Case 5
                    Button壁仕様Ｆ.Top = Int(kariD - Button壁仕様Ｆ.Height / 2)
                    Button壁仕様Ｆ.Left = 107
                    Button壁複写Ｆ.Top = Int(kariD - Button壁複写Ｆ.Height / 2)
                    Button壁複写Ｆ.Left = 309
                    WallCorrectionFButton.Top = Int(kariD - WallCorrectionFButton.Height / 2)
                    WallCorrectionFButton.Left = 234
                Case 6
                    Button壁仕様Ｇ.Top = Int(kariD - Button壁仕様Ｇ.Height / 2)
                    Button壁仕様Ｇ.Left = 107
                    Button壁複写Ｇ.Top = Int(kariD - Button壁複写Ｇ.Height / 2)
                    Button壁複写Ｇ.Left = 309
                    WallCorrectionGButton.Top = Int(kariD - WallCorrectionGButton.Height / 2)
                    WallCorrectionGButton.Left = 234
                Case 7
                    Button壁仕様Ｈ.Top = Int(kariD - Button壁仕様Ｈ.Height / 2)
                    Button壁仕様Ｈ.Left = 107
                    Button壁複写Ｈ.Top = Int(kariD - Button壁複写Ｈ.Height / 2)
                    Button壁複写Ｈ.Left = 309
                    WallCorrectionHButton.Top = Int(kariD - WallCorrectionHButton.Height / 2)
                    WallCorrectionHButton.Left = 234
                Case 8
                    Button壁仕様Ｉ.Top = Int(kariD - Button壁仕様Ｉ.Height / 2)
                    Button壁仕様Ｉ.Left = 107
                    Button壁複写Ｉ.Top = Int(kariD - Button壁複写Ｉ.Height / 2)
                    Button壁複写Ｉ.Left = 309
                    WallCorrectionIButton.Top = Int(kariD - WallCorrectionIButton.Height / 2)
                    WallCorrectionIButton.Left = 234
                Case 9
                    Button壁仕様Ｊ.Top = Int(kariD - Button壁仕様Ｊ.Height / 2)
                    Button壁仕様Ｊ.Left = 107
                    Button壁複写Ｊ.Top = Int(kariD - Button壁複写Ｊ.Height / 2)
                    Button壁複写Ｊ.Left = 309
                    WallCorrectionJButton.Top = Int(kariD - WallCorrectionJButton.Height / 2)
                    WallCorrectionJButton.Left = 234
                Case 10
                    Button壁仕様Ｋ.Top = Int(kariD - Button壁仕様Ｋ.Height / 2)
                    Button壁仕様Ｋ.Left = 107
                    Button壁複写Ｋ.Top = Int(kariD - Button壁複写Ｋ.Height / 2)
                    Button壁複写Ｋ.Left = 309
                    WallCorrectionKButton.Top = Int(kariD - WallCorrectionKButton.Height / 2)
                    WallCorrectionKButton.Left = 234
                Case 11
                    Button壁仕様Ｌ.Top = Int(kariD - Button壁仕様Ｌ.Height / 2)
                    Button壁仕様Ｌ.Left = 107
                    Button壁複写Ｌ.Top = Int(kariD - Button壁複写Ｌ.Height / 2)
                    Button壁複写Ｌ.Left = 309
                    WallCorrectionLButton.Top = Int(kariD - WallCorrectionLButton.Height / 2)
                    WallCorrectionLButton.Left = 234
                Case 12
                    Button壁仕様Ｍ.Top = Int(kariD - Button壁仕様Ｍ.Height / 2)
                    Button壁仕様Ｍ.Left = 107
                    Button壁複写Ｍ.Top = Int(kariD - Button壁複写Ｍ.Height / 2)
                    Button壁複写Ｍ.Left = 309
                    WallCorrectionMButton.Top = Int(kariD - WallCorrectionMButton.Height / 2)
                    WallCorrectionMButton.Left = 234
                Case 13
                    Button壁仕様Ｎ.Top = Int(kariD - Button壁仕様Ｎ.Height / 2)
                    Button壁仕様Ｎ.Left = 107
                    Button壁複写Ｎ.Top = Int(kariD - Button壁複写Ｎ.Height / 2)
                    Button壁複写Ｎ.Left = 309
                    WallCorrectionNButton.Top = Int(kariD - WallCorrectionNButton.Height / 2)
                    WallCorrectionNButton.Left = 234
                Case 14
                    Button壁仕様Ｏ.Top = Int(kariD - Button壁仕様Ｏ.Height / 2)
                    Button壁仕様Ｏ.Left = 107
                    Button壁複写Ｏ.Top = Int(kariD - Button壁複写Ｏ.Height / 2)
                    Button壁複写Ｏ.Left = 309
                    WallCorrectionOButton.Top = Int(kariD - WallCorrectionOButton.Height / 2)
                    WallCorrectionOButton.Left = 234
                Case 15
                    Button壁仕様Ｐ.Top = Int(kariD - Button壁仕様Ｐ.Height / 2)
                    Button壁仕様Ｐ.Left = 107
                    Button壁複写Ｐ.Top = Int(kariD - Button壁複写Ｐ.Height / 2)
                    Button壁複写Ｐ.Left = 309
                    WallCorrectionPButton.Top = Int(kariD - WallCorrectionPButton.Height / 2)
                    WallCorrectionPButton.Left = 234
                Case 16
                    Button壁仕様Ｑ.Top = Int(kariD - Button壁仕様Ｑ.Height / 2)
                    Button壁仕様Ｑ.Left = 107
                    Button壁複写Ｑ.Top = Int(kariD - Button壁複写Ｑ.Height / 2)
                    Button壁複写Ｑ.Left = 309
                    WallCorrectionQButton.Top = Int(kariD - WallCorrectionQButton.Height / 2)
                    WallCorrectionQButton.Left = 234
                Case 17
                    Button壁仕様Ｒ.Top = Int(kariD - Button壁仕様Ｒ.Height / 2)
                    Button壁仕様Ｒ.Left = 107
                    Button壁複写Ｒ.Top = Int(kariD - Button壁複写Ｒ.Height / 2)
                    Button壁複写Ｒ.Left = 309
                    WallCorrectionRButton.Top = Int(kariD - WallCorrectionRButton.Height / 2)
                    WallCorrectionRButton.Left = 234
                Case 18
                    Button壁仕様Ｓ.Top = Int(kariD - Button壁仕様Ｓ.Height / 2)
                    Button壁仕様Ｓ.Left = 107
                    Button壁複写Ｓ.Top = Int(kariD - Button壁複写Ｓ.Height / 2)
                    Button壁複写Ｓ.Left = 309
                    WallCorrectionSButton.Top = Int(kariD - WallCorrectionSButton.Height / 2)
                    WallCorrectionSButton.Left = 234
                Case 19
                    Button壁仕様Ｔ.Top = Int(kariD - Button壁仕様Ｔ.Height / 2)
                    Button壁仕様Ｔ.Left = 107
                    Button壁複写Ｔ.Top = Int(kariD - Button壁複写Ｔ.Height / 2)
                    Button壁複写Ｔ.Left = 309
                    WallCorrectionTButton.Top = Int(kariD - WallCorrectionTButton.Height / 2)
                    WallCorrectionTButton.Left = 234

            End Select


        Next R
        '【movEND】

        Call DecodeSecondStoredText()
        ' The radio buttons form a two-column grid of five rows, stepping 23 pixels from 125 to
        ' 217, with each numbered pair sharing a row.
        RadioButton壁01.Top = 125
        RadioButton壁02.Top = 125
        RadioButton壁03.Top = 148
        RadioButton壁04.Top = 148
        RadioButton壁05.Top = 171
        RadioButton壁06.Top = 171
        RadioButton壁07.Top = 194
        RadioButton壁08.Top = 194
        RadioButton壁09.Top = 217
        RadioButton壁10.Top = 217

        RadioButton壁11.Top = 125
        RadioButton壁12.Top = 125
        RadioButton壁13.Top = 148
        RadioButton壁14.Top = 148
        RadioButton壁15.Top = 171
        RadioButton壁16.Top = 171
        RadioButton壁17.Top = 194
        RadioButton壁18.Top = 194
        RadioButton壁19.Top = 217
        RadioButton壁20.Top = 217


        ' Only buttons 11 to 20 get their columns here (4 and 27), while 01 to 10 keep their
        ' designed Left.
        RadioButton壁11.Left = 4
        RadioButton壁12.Left = 27
        RadioButton壁13.Left = 4
        RadioButton壁14.Left = 27
        RadioButton壁15.Left = 4
        RadioButton壁16.Left = 27
        RadioButton壁17.Left = 4
        RadioButton壁18.Left = 27
        RadioButton壁19.Left = 4
        RadioButton壁20.Left = 27


        ' The 特殊 buttons use the same grid as the 壁 buttons, so the two sets line up at the same
        ' positions.
        RadioButton特殊A.Left = 4
        RadioButton特殊B.Left = 27
        RadioButton特殊C.Left = 4
        RadioButton特殊D.Left = 27
        RadioButton特殊E.Left = 4
        RadioButton特殊F.Left = 27
        RadioButton特殊G.Left = 4
        RadioButton特殊H.Left = 27
        RadioButton特殊I.Left = 4
        RadioButton特殊J.Left = 27

        RadioButton特殊K.Left = 4
        RadioButton特殊L.Left = 27
        RadioButton特殊M.Left = 4
        RadioButton特殊N.Left = 27
        RadioButton特殊O.Left = 4
        RadioButton特殊P.Left = 27
        RadioButton特殊Q.Left = 4
        RadioButton特殊R.Left = 27
        RadioButton特殊S.Left = 4
        RadioButton特殊T.Left = 27


        RadioButton特殊A.Top = 125
        RadioButton特殊B.Top = 125
        RadioButton特殊C.Top = 148
        RadioButton特殊D.Top = 148
        RadioButton特殊E.Top = 171
        RadioButton特殊F.Top = 171
        RadioButton特殊G.Top = 194
        RadioButton特殊H.Top = 194
        RadioButton特殊I.Top = 217
        RadioButton特殊J.Top = 217

        RadioButton特殊K.Top = 125
        RadioButton特殊L.Top = 125
        RadioButton特殊M.Top = 148
        RadioButton特殊N.Top = 148
        RadioButton特殊O.Top = 171
        RadioButton特殊P.Top = 171
        RadioButton特殊Q.Top = 194
        RadioButton特殊R.Top = 194
        RadioButton特殊S.Top = 217
        RadioButton特殊T.Top = 217


        ' RadioButton梁配置 and Button通り芯一括 are placed at the same point and overlap.
        RadioButton梁配置.Top = 33
        RadioButton梁配置.Left = 27

        Button通り芯一括.Top = 33
        Button通り芯一括.Left = 27


        '【保存処理・軸組】
        For P_No = 0 To 4
            ' Clears the five SetugoKekkaGamen slots and both SankozuGamen arrays to 0 before any
            ' file is opened.
            SetugoKekkaGamen(P_No) = 0
        Next P_No
        SankozuGamen(0) = 0
        SankozuGamen(1) = 0
        SankozuGamen2(0) = 0
        SankozuGamen2(1) = 0
        SankozuGamen2(2) = 0
        '【保存処理・軸組END】

        Panel設計概要.Visible = False


        ' OwnerDrawFixed makes DrawComboItem paint each entry, and ItemHeight 17 only takes effect
        ' in this mode.
        WallSpecCombo1.DrawMode = DrawMode.OwnerDrawFixed
        WallSpecCombo1.ItemHeight = 17

        ' The handler is attached here in code rather than with Handles, so running this Load code
        ' again would attach it a second time.
        AddHandler WallSpecCombo1.DrawItem, AddressOf Me.DrawComboItem

        WallSpecCombo2.DrawMode = DrawMode.OwnerDrawFixed
        WallSpecCombo2.ItemHeight = 17

        AddHandler WallSpecCombo2.DrawItem, AddressOf Me.DrawComboItem

        WallSpecCombo3.DrawMode = DrawMode.OwnerDrawFixed
        WallSpecCombo3.ItemHeight = 17

        AddHandler WallSpecCombo3.DrawItem, AddressOf Me.DrawComboItem


        ' Gives pending messages a chance to run before the second Start display.
        System.Windows.Forms.Application.DoEvents()

        ' Siyoban only gets its text when PTypeChk is 1.
        If PTypeChk = 1 Then
            Siyoban = "太枠内の数字を半角で入力するシートです。"
        End If

        Dim f2 As New Start
        With f2
            .Show()
            .Refresh()
            .Close()
            .Dispose()
        End With

        ' Created only after all the layout above is done, and it wraps TabControl1.
        _tabHelper = New SharedState.TabPageVisibility(TabControl1)


        ' ApplyEnvironmentSettings runs before DATADRIVE is checked.
        Call ApplyEnvironmentSettings()

        If System.IO.Directory.Exists(DATADRIVE) = False Then
            ' An empty DATADRIVE falls back to KihonFolder silently, while a non-empty path to a
            ' missing folder shows the warning first.
            If DATADRIVE <> "" Then
                MessageBox.Show("データフォルダ中断時は自分のホームフォルダに保存します。", Messages.imf(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            DATADRIVE = KihonFolder
        End If


        ' Values 3 to 6 choose the list width, and any other value keeps the 68 set during layout.
        If SitumeiHyoHaba = 3 Then
            List室名一覧.Width = 68
        ElseIf SitumeiHyoHaba = 4 Then
            List室名一覧.Width = 78
        ElseIf SitumeiHyoHaba = 5 Then
            List室名一覧.Width = 89
        ElseIf SitumeiHyoHaba = 6 Then
            List室名一覧.Width = 100
        End If


        '【O次元②】
        If GyokanChk = True Then
            ' The owner-draw mode and the 17-pixel item height are set once here, as the existing
            ' note explains, and only when GyokanChk is on.
            List室名一覧.DrawMode = DrawMode.OwnerDrawFixed
            List室名一覧.ItemHeight = 17
            '最初DrawMode = 0 や ItemHeight = 255 で設定してしまったため
            '設定した後でコードをコメントアウトしてみて DrawMode = 2 と ItemHeight = 17 を
            '読み込み時に一度だけ設定する事で問題が解決したため
            'Private Sub Form_Load() で設定するようにした。
        Else
            List室名一覧.DrawMode = DrawMode.Normal
        End If


        ' Empties the list so that WriteDataFile and LoadRoomNames fill it from a clean state.
        List室名一覧.Items.Clear()

        '【H15.9追加】
        Call WriteDataFile()

        '【H15.9追加】
        Call LoadRoomNames()


        '部屋がかぶっているのをコントロールする処理
        Rec_No = 0
        AA = List室名一覧.FindStringExact(Messages.kyi())
        If AA = -1 Then
            List室名一覧.Items.Add(Messages.kyi())
            Rec_No = 1
        End If
        AA = List室名一覧.FindStringExact(Messages.lvy())
        If AA = -1 Then
            List室名一覧.Items.Add(Messages.lvy())
            Rec_No = 1
        End If

        ' When a name was added, the room CSV is deleted and rewritten so the file includes the
        ' new entries.
        If Rec_No = 1 Then
            If FozonHenkoChk2 = True Then
                If Dir(KihonFolder & "室名一覧.csv") <> "" Then
                    System.IO.File.Delete(KihonFolder & "室名一覧.csv")
                End If
            Else
                If Dir(KihonFolder & "室名一覧.csv") <> "" Then
                    Kill(KihonFolder & "室名一覧.csv")
                End If
            End If

            _fileNumber = FreeFile()

            FileOpen(_fileNumber, KihonFolder & "室名一覧.csv", OpenMode.Output)

            ' Writing starts at index 1, so item 0 is never written to the file.
            For i = 1 To List室名一覧.Items.Count - 1
                PrintLine(_fileNumber, List室名一覧.Items(i).ToString)
            Next i
            FileClose(_fileNumber)
        End If
        ' This entry and the blank line after it are added only after the save, so they never
        ' reach 室名一覧.csv.
        List室名一覧.Items.Add(Messages.ifj())

        List室名一覧.Items.Add("")

        ' x runs from 1 to 17, and each value picks one file name from Messages into Str1.
        x = 1

        Do
            If x = 1 Then
                Str1 = Messages.nsy()
            End If
            If x = 2 Then
                Str1 = Messages.nsx()
            End If
            If x = 3 Then
                Str1 = Messages.nsr()
            End If
            If x = 4 Then
                Str1 = Messages.nsq()
            End If
            If x = 5 Then
                Str1 = Messages.nwc()
            End If
            If x = 6 Then
                Str1 = Messages.nwb()
            End If
            If x = 7 Then
                Str1 = Messages.nzq()
            End If
            If x = 8 Then
                Str1 = Messages.nmm()
            End If
            If x = 9 Then
                Str1 = Messages.nsp()
            End If
            If x = 10 Then
                Str1 = Messages.nso()
            End If
            If x = 11 Then
                Str1 = Messages.nwa()
            End If
            If x = 12 Then
                Str1 = Messages.pce()
            End If
            If x = 13 Then
                Str1 = Messages.pcf()
            End If
            If x = 14 Then
                Str1 = Messages.pcg()
            End If
            If x = 15 Then
                Str1 = Messages.pch()
            End If
            If x = 16 Then
                Str1 = Messages.pci()
            End If
            If x = 17 Then
                Str1 = Messages.pcj()
            End If

            ' When entry 9 reads below 1 through Val, every bundled file found beside the
            ' executable overwrites the copy in KihonFolder; otherwise a file is copied only when
            ' KihonFolder lacks it.
            If Val(KankyoSettei(9)) < 1 Then
                If Dir(Application.StartupPath & Str1) <> "" Then
                    System.IO.File.Copy(Application.StartupPath & Str1, KihonFolder & Str1, True)
                End If
            Else
                If Dir(Application.StartupPath & Str1) <> "" AndAlso Dir(KihonFolder & Str1) = "" Then
                    System.IO.File.Copy(Application.StartupPath & Str1, KihonFolder & Str1, True)
                End If
            End If

            x = x + 1

        Loop Until x > 17

        ' Entry 9 is set to this text after the copy loop finishes.
        KankyoSettei(9) = "更新済み"

        Call LoadHistory()

        ' Autosave ticks once a second when enabled, with HozonTime reset to 0 as the starting
        ' count.
        If JidoHozonChk = True Then
            Timer2.Enabled = True
            Timer2.Interval = 1000
            HozonTime = 0
        Else
            Timer2.Enabled = False
        End If

        _autoSaveSuspended = False

        KaberyoSaiKeisanChk = False

        Tuukasi_Siti = False

        '補助線補正前後比較初期表示をチェックする変数
        Saisyo1Chk = False

        _firstScaleCheck = False

        '補助線補正・梁芯合わせチェック
        SaisyoScaleChk = False


        '編集ファイル呼び出し中断時のフラグ
        YomikomiFormChk = False


        HozonCHK = False

        ' The six extra flags all copy HozonCHK, which is False at this point.
        ExtraFlagA = HozonCHK
        ExtraFlagB = HozonCHK
        ExtraFlagC = HozonCHK
        ExtraFlagD = HozonCHK
        ExtraFlagE = HozonCHK
        ExtraFlagF = HozonCHK

        List室名一覧.Visible = False

        '表示倍率・元画面
        scaleFactor = 0.033
        ' FileNew sets up a blank project before the title and grid flag are applied.
        FileNew()
        Text = Messages.lvb()
        AxisDisplay = 4 '軸組グリッドの表示フラグをONに

        TabControl1.Focus()

        _excelApp1 = ""

        _excelApp2 = ""

        _excelApp3 = ""

        Panel設計概要.Visible = True
        ' lrrrr is reused by all four reminder blocks, and each block reloads it from its own
        ' KankyoSettei entry.
        Dim lrrrr As Integer = 0


        ' Each reminder entry holds a show count, and the dialog runs while it reads below 3. A
        ' stored 1 becomes 2, and the message reports 3 − 2 = 1 showing left.
        If Val(KankyoSettei(478)) < 3 Then
            lrrrr = CInt(Val(KankyoSettei(478)))
            ' This reminder only appears while at least one of the two text-display flags is off.
            If NanameMojiHyojiChk = False Or YWallTextDisplayChk = False Then
                lrrrr = lrrrr + 1
                KankyoSettei(478) = CStr(lrrrr)
                ' Yes turns both flags on and writes Messages.hnq() into entries 59 and 69. No
                ' keeps only the raised count.
                Select Case MessageBox.Show("「ななめ文字に」文字と「Y壁文字」文字の表示を正の表示に戻し、文字列の表示がない場合には、文字の表示を削除します。" & CStr(3 - lrrrr) & "回の削除実行により以後表示されなくなります。削除しますか？", "文字の消失を避けるための確認", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                    Case Windows.Forms.DialogResult.Yes
                        NanameMojiHyojiChk = True
                        KankyoSettei(59) = Messages.hnq()
                        YWallTextDisplayChk = True
                        KankyoSettei(69) = Messages.hnq()
                    Case Windows.Forms.DialogResult.No
                    Case Else
                        ' Cancel stores 5, which is not below 3, so this reminder never appears
                        ' again.
                        KankyoSettei(478) = 5
                End Select
            End If
        End If

        If Val(KankyoSettei(473)) < 3 Then
            lrrrr = CInt(Val(KankyoSettei(473)))
            lrrrr = lrrrr + 1
            KankyoSettei(473) = CStr(lrrrr)

            ' Any answer other than OK stores 5 and ends the reminder at once. OK lets it run
            ' until the count reaches 3.
            If MessageBox.Show("登録済み軸組パターンの読込後１～２秒間は小屋筋交い・登り梁小屋束・棟木・母屋その他の補助線を補正時に移動指定できません。移動指定をする場合は軸組図を表示し直してから読み込んでください。" & CStr(3 - lrrrr) & "回の表示実行により以後表示されなくなります。今後も表示しますか？", Messages.imf(), MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1) <> Windows.Forms.DialogResult.OK Then
                KankyoSettei(473) = 5
            End If
        End If

        If Val(KankyoSettei(475)) < 3 Then
            lrrrr = CInt(Val(KankyoSettei(475)))
            lrrrr = lrrrr + 1
            KankyoSettei(475) = CStr(lrrrr)

            If MessageBox.Show("図面下部に表示される文字の凡例は「室名・継図番※・組母屋番は室名一覧の表に入力された数字に対応しています。" & CStr(3 - lrrrr) & "回の表示実行により以後表示されなくなります。今後も表示しますか？", Messages.imm(), MessageBoxButtons.OKCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) <> Windows.Forms.DialogResult.OK Then
                KankyoSettei(475) = 5
            End If
        End If

        If Val(KankyoSettei(474)) < 3 Then
            lrrrr = CInt(Val(KankyoSettei(474)))
            lrrrr = lrrrr + 1
            KankyoSettei(474) = CStr(lrrrr)

            If MessageBox.Show("上小屋伏図及び通常伏図の室名一覧に表示される図面下部に表示される文字の凡例は「室名・上小屋伏図の記号」は室名一覧の表に入力された数字に対応しています。" & CStr(3 - lrrrr) & "回の表示実行により以後表示されなくなります。今後も表示しますか？", Messages.imm(), MessageBoxButtons.OKCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) <> Windows.Forms.DialogResult.OK Then
                KankyoSettei(474) = 5
            End If
        End If


        ' The form stays topmost during startup unless PTypeChk is 1, and TopMost is cleared again
        ' near the end.
        If PTypeChk <> 1 Then
            TopMost = True
        End If
        CMDname = ""

        'ファイルをD&Dした時用
        For Each Str3 In My.Application.CommandLineArgs
            ' Every argument is echoed to the console, but only the last one stays in CMDname.
            Console.WriteLine(Str3)
            CMDname = Str3
        Next


        'ファイル呼び出し処理
        If CMDname <> "" Then
            ' Rebuilds the zoom from HyojunBairitu, so a value of 4 gives 0.043 and a value of 2
            ' gives the default 0.033.
            scaleFactor = HyojunBairitu * 0.005 + 0.023
            GentenX = 0
            GentenY = 0
            ' Clears every view toggle before the file is loaded.
            ToolStrip概要.Checked = False
            ToolStrip１階.Checked = False
            ToolStrip２階.Checked = False
            ToolStrip３階.Checked = False
            ToolStrip計算結果.Checked = False
            ToolStripＸ方向軸組.Checked = False
            YAxisFrameButton.Checked = False
            ToolStrip斜め軸組.Checked = False

            ' _isCreatingNewFile is True only while this FileNew call runs, and it is cleared
            ' again at 画面調整.
            _isCreatingNewFile = True
            FileNew()
            _isCreatingNewFile = False

            ' LCase makes the extension check ignore case, so ".LTC" is accepted too. Any other
            ' extension skips the load but still runs the folder, title and history steps below.
            If LCase(Strings.Right(CMDname, 4)) = ".ltc" Then
                Str1 = CMDname
                ' Each pass strips one "\"-separated segment. A path with up to 10 separators
                ' reaches 通しナンバー有, while 11 or more exhausts the loop and the path is rejected.
                ' For example, "C:\a\b.ltc" has 2 separators and passes on the third pass.
                For P_No = 1 To 11
                    If InStr(Str1, "\") > 0 Then
                        'Str1をさらに分解
                        Rec_noChk = InStr(Str1, "\")
                        Str1 = Mid(Str1, Rec_noChk + 1)
                    Else
                        GoTo 通しナンバー有
                    End If
                Next

                MessageBox.Show("ファイルアドレスが長すぎます。細かすぎる階層でのファイル移動の可能性が考えられます。", Messages.imf(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                GoTo 画面調整
通しナンバー有:
                ' The lock file sits beside the project and differs only in extension, so
                ' "D:\work\house.ltc" is guarded by "D:\work\house.zaj". Dir is given vbHidden
                ' because the lock is written hidden and would not be found otherwise.
                YomikomiFileName = Strings.Left(CMDname, Len(CMDname) - 4)
                YomikomiFileName = YomikomiFileName & ".zaj"

                Str1 = Dir(YomikomiFileName, vbHidden)
                tt = DateTime.Now
                _lastSaveDate = CDate(tt.ToLongDateString)
                KidoTime = tt.ToLongTimeString
                ' No lock file exists, so this machine takes the lock and writes three lines: host
                ' name, date and time.
                If Str1 = "" Then '指定ファイルの存在がない場合

                    ' Uses fixed file number 1 rather than FreeFile.
                    FileOpen(1, YomikomiFileName, OpenMode.Output)
                    PrintLine(1, Hostname)
                    PrintLine(1, _lastSaveDate)
                    PrintLine(1, KidoTime)
                    FileClose(1)
                    ' Marks the lock hidden, which is why the Dir call above passes vbHidden.
                    SetAttr(YomikomiFileName, vbHidden)
                    ' HAYAIMONOGATI is True whenever this machine holds the lock, and KanriPCname
                    ' keeps the lock file's path.
                    HAYAIMONOGATI = True

                    KanriPCname = YomikomiFileName

                Else    '指定ファイルの存在があるとき
                    _closeRequested = False
                    ' ReadImportHeader reads the existing lock, and it can set _closeRequested,
                    ' which sends control to 中断 and closes the form.
                    ReadImportHeader()
                    If _closeRequested = True Then GoTo 中断

                    ' When the name ReadImportHeader left in _fileNames(0) equals this host, two
                    ' confirmations follow. Both default to No, and declining either jumps to 画面調整
                    ' without loading.
                    If Hostname = _fileNames(0) Then
                        If MessageBox.Show("ファイルを開いた時自動的にロックされます。" & vbCrLf & "よろしいですか？同時にファイルを開くと" & vbCrLf & "一方の保存がもう一方を上書きします！", Messages.ilu(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then GoTo 画面調整
                        If MessageBox.Show("手動でロックを外さない限り編集画面に表示されます。" & vbCrLf & "よろしいですか？", Messages.ilu(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then GoTo 画面調整

                        HAYAIMONOGATI = True

                        KanriPCname = YomikomiFileName

                    ElseIf Hostname <> _fileNames(0) Then
                        ' The lock belongs to another machine: a single prompt that defaults to
                        ' Yes decides, and going on sets HAYAIMONOGATI False.
                        If MessageBox.Show("ファイルを開こうとすると「" & _fileNames(0) & "」で使用されていることをメッセージに表示します。新規作成ですか？", Messages.imm(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then GoTo 画面調整
                        HAYAIMONOGATI = False

                        KanriPCname = YomikomiFileName

                    End If
                End If
                ' Autosave is turned off while ファイル読込 runs and restored from JidoHozonChk
                ' afterwards.
                Timer2.Enabled = False
                FileChk = 1
                Call ファイル読込()
                If JidoHozonChk = True Then
                    Timer2.Enabled = True
                Else
                    Timer2.Enabled = False
                End If
                _autoSaveSuspended = False

                HozonTime = 0
            End If

            ' Rebuilds DATADRIVE as the folder part of the argument, replacing the fallback set
            ' earlier. "D:\work\house.ltc" gives DATADRIVE "D:\work" with the trailing separator
            ' dropped, and FileName "house.ltc" with its extension kept. This step is skipped when
            ' a prompt jumps to 画面調整.
            DATADRIVE = ""

            Str1 = CMDname
            RirekiName = CMDname
            ' Each pass appends one folder segment, separator included, to DATADRIVE, and eleven
            ' passes cover the ten separators the length check allows.
            For P_No = 0 To 10
                If InStr(Str1, "\") > 0 Then
                    DATADRIVE = DATADRIVE + Strings.Left(Str1, InStr(Str1, "\"))
                    Str1 = Mid(Str1, InStr(Str1, "\") + 1)
                Else
                    Exit For
                End If


            Next
            ' The guard handles a bare file name with no separator: DATADRIVE stays "" and
            ' FileName becomes the whole argument.
            If Len(DATADRIVE) > 0 Then
                DATADRIVE = Strings.Left(DATADRIVE, Len(DATADRIVE) - 1)
            End If
            FileName = Str1
            ' SindanNaiyoChk 1 to 5 each pick their own title suffixes, and any other value uses
            ' the plain layout below. In every case FormNameChk chooses between EhimeSyosiki(3),
            ' when it is non-empty, and FileName.
            If SindanNaiyoChk = 1 Then
                If FormNameChk = False Then
                    If EhimeSyosiki(3) <> "" Then
                        Me.Text = Messages.nqg() & EhimeSyosiki(3) & Messages.nqh()
                    Else
                        Me.Text = Messages.nqi()
                    End If
                Else
                    Me.Text = Messages.nqg() & FileName & Messages.nqj()
                End If
            ElseIf SindanNaiyoChk = 2 Then
                If FormNameChk = False Then
                    If EhimeSyosiki(3) <> "" Then
                        Me.Text = Messages.nqg() & EhimeSyosiki(3) & Messages.nqk()
                    Else
                        Me.Text = Messages.nql()
                    End If
                Else
                    Me.Text = Messages.nqg() & FileName & Messages.nqm()
                End If
            ElseIf SindanNaiyoChk = 3 Then
                If FormNameChk = False Then
                    If EhimeSyosiki(3) <> "" Then
                        Me.Text = Messages.nqg() & EhimeSyosiki(3) & Messages.nqn()
                    Else
                        Me.Text = Messages.nqo()
                    End If
                Else
                    Me.Text = Messages.nqg() & FileName & Messages.nqp()
                End If
            ElseIf SindanNaiyoChk = 4 Then
                If FormNameChk = False Then
                    If EhimeSyosiki(3) <> "" Then
                        Me.Text = Messages.nqg() & EhimeSyosiki(3) & Messages.nqq()
                    Else
                        Me.Text = Messages.nqr()
                    End If
                Else
                    Me.Text = Messages.nqg() & FileName & Messages.nqs()
                End If
            ElseIf SindanNaiyoChk = 5 Then
                If FormNameChk = False Then
                    If EhimeSyosiki(3) <> "" Then
                        Me.Text = Messages.nqg() & EhimeSyosiki(3) & Messages.nqt()
                    Else
                        Me.Text = Messages.nqu()
                    End If
                Else
                    Me.Text = Messages.nqg() & FileName & Messages.nqv()
                End If
            Else
                If FormNameChk = False Then
                    If EhimeSyosiki(3) <> "" Then
                        Me.Text = Messages.nqg() & EhimeSyosiki(3) & "様　木造住宅筋かい量検討シート"
                    Else
                        Me.Text = Messages.nqg()
                    End If
                Else
                    Me.Text = Messages.nqg() & FileName
                End If
            End If
            ' Runs after RirekiName was set to the full argument above.
            Call AddToHistory()

            ' For the listed sample names in trial mode nothing happens. Otherwise a
            ' ThreeStoryNCheck of 0 shows the notice and sets HozonCHK, and any other value is
            ' just reset to 0.
            If 体験版Chk = True And _
                (FileName = "九州テストA棟新" Or _
                FileName = "サンプルデータ1" Or _
                FileName = "サンプルデータ2" Or _
                FileName = "田中様b棟" Or _
                FileName = Messages.nra()) Then

                '体験版ではYes Noの問題であけてはいけない問題

            ElseIf ThreeStoryNCheck = 0 Then
                MessageBox.Show("３階の可能性がある軸組が出来上がっていません。" & vbCrLf & "後からの変更の場合、入力された項目が保持されないため" & vbCrLf & "調査表上部に表示される土台通り芯と間柱面の不一致が" & vbCrLf & "再表示されますので、保持できる方法を選択してください：" & vbCrLf & vbCrLf & "（対応案１）" & vbCrLf & "「室名一覧」、「床面積等」、「軸組詳細」欄の設定項目を" & vbCrLf & "事前にすべて入力してください。" & vbCrLf & vbCrLf & "（対応案２）" & vbCrLf & "「台帳ID(ファイル名)」入力窓の上の調査表の選択及び新規作成行為を行った後に", Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

                HozonCHK = True

            Else
                ThreeStoryNCheck = 0
            End If


            ' This warning for the sample names is shown whether or not trial mode is on.
            If FileName = "九州テストA棟新" Or _
                FileName = "サンプルデータ1" Or _
                FileName = "サンプルデータ2" Then

                MessageBox.Show("「卸工場さま費用見積り」、「サンプル木造住宅単価表から住宅表示単価の単価アップ」、「金物リスト未使用のサンプル」以外は保存できません。", Messages.imf(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)

            End If

        End If
画面調整:
        ' Reached on the normal path and by every jump to 画面調整, so the screen setup from here on
        ' runs in all cases except 中断.
        GroupBox1.SendToBack()
        TabControl1.SendToBack()

        Panel積雪割増.BringToFront()
        Panel属性移動.BringToFront()

        ' The drop panel is made 830 wide and as tall as TabControl1, with Left = Int(30 / 2) − 8
        ' = 7. It is brought to the front last so it covers everything else.
        Panelドラッグドロップ.Width = Me.Width - 30
        Panelドラッグドロップ.Height = TabControl1.Height
        Panelドラッグドロップ.Left = Int((Me.Width - Panelドラッグドロップ.Width) / 2) - 8
        Panelドラッグドロップ.Top = 55
        Panelドラッグドロップ.BringToFront()

        ' CMDname is cleared so later code does not see the startup argument again.
        CMDname = ""

        HozonTime = 0

        Panel設計概要.Focus()
        _isCreatingNewFile = False

        ToolTip2.ToolTipIcon = ToolTipIcon.Info
        ToolTip2.ToolTipTitle = Messages.jml()

        ' The history menu is only rebuilt when KOJIFOLDACount is above 0.
        If KOJIFOLDACount > 0 Then Call RefreshHistoryMenu()
        ' Activates the window titled with Messages.lvb(), the same text given to Me.Text after
        ' FileNew.
        AppActivate(Messages.lvb())

        ' Clears the TopMost set earlier, so the two message boxes that follow are shown over a
        ' normal window.
        TopMost = False

        MessageBox.Show(Messages.pct(), Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        MessageBox.Show(Messages.pcu(), Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

        ' Screen.FromControl picks the screen that holds the largest part of this form, which may
        ' not be the primary screen.
        Dim xxx As Screen = Screen.FromControl(Me)

        ' The longer tooltips are only set on screens taller than 800 pixels.
        If xxx.Bounds.Height > 800 Then
            表示座標範囲線表示ToolStripMenuItem.ToolTipText = _
                "作成中のものに表示座標範囲線を表示する場合と表示しない場合の差を印刷できます"

            建物外周３ｍ線表示ToolStripMenuItem.ToolTipText = _
                "作成中のものに建物外周3m区切り線を表示する場合と表示しない場合の差を印刷できます"
        End If


        ' The two auxiliary-line menu items are enabled only when PTypeChk holds this exact value.
        If PTypeChk = 859746225 Then
            補助線延長ToolStripMenuItem.Enabled = True
            補助線連結ToolStripMenuItem.Enabled = True
        Else
            補助線延長ToolStripMenuItem.Enabled = False
            補助線連結ToolStripMenuItem.Enabled = False
        End If

        Panel設計概要.Focus()
        ' Exit Sub keeps the normal path from falling through into 中断.
        Exit Sub
中断:
        ' Reached only when ReadImportHeader asked for the form to close.
        Me.Close()
    End Sub


End Class
End Namespace
