' Handles clicks on the main tab strip and prepares whichever page is selected, based on
' SharedState flags such as TaiShindan, TaiShindanKOHO, TairyokuKeisan and Kaidate. The wall-spec
' page fills three combo boxes through LoadWallSpecList1, LoadWallSpecList2 and LoadComboItems.
' These share the _loadFailed flag, and any failure ends in closing the form. Other pages reset
' wall-ratio state, check typed floor areas against computed ones, show or hide weight labels, or
' load report fields. CompactAreaRecords separately packs the shared area and wall-length tables
' so that no deleted rows remain.
Imports System.IO
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to zero each time the wall-spec page opens, just before DrawDiagnosisSheet runs.
    ''' </summary>
    Private ItemOffset As Integer
    ''' <summary>
    ''' Read after the diagnosis sheet is drawn; when True, the wall-spec page shows a warning whose
    ''' text depends on TaiShindan.
    ''' </summary>
    Private HasWallMatch As Boolean
    ''' <summary>
    ''' VB file number from FreeFile, shared by both list loaders; each success path closes it
    ''' before returning.
    ''' </summary>
    Private _fileNumber As Integer

    ''' <summary>
    ''' Removes rows whose column 0 is zero from MensekiData and KabetyoData, packing the kept rows
    ''' to the top. Area rows are also regrouped so their group numbers in column 8 run 1, 2, 3…
    ''' with no gaps. teisei_data is a scratch table used by both passes.
    ''' </summary>
    Private Sub CompactAreaRecords()

        '-------------------------------設定見積もり用
        Dim teisei_data(1001, 19) As Object
        Dim k As Integer
        Dim m As Integer
        ' Zero the scratch table so any row not copied into it holds 0.
        For i = 0 To 1001
            For j = 0 To 19
                teisei_data(i, j) = 0
            Next
        Next


        If SharedState.KobetuMensekiCount > 0 Then

            ' k is the last filled scratch row (-1 means none yet); m is the next compact group
            ' number to hand out.
            k = -1
            m = 1
            For n = 1 To SharedState.KobetuMensekiCount
                Dim juyo_chk As Integer = 0
                For i = 0 To SharedState.MensekiCount - 1
                    ' Only rows in group n with a nonzero column 0 are kept. Rows whose column 8
                    ' lies outside 1..KobetuMensekiCount are never picked up and so are dropped.
                    If SharedState.MensekiData(i, 8) = n AndAlso SharedState.MensekiData(i, 0) <> 0 Then
                        k = k + 1
                        For j = 0 To 9
                            teisei_data(k, j) = SharedState.MensekiData(i, j)
                        Next
                        ' Example: groups 1, 2 and 3 where group 2 has no live rows. Group 1 rows
                        ' get 1 and group 3 rows get 2.
                        teisei_data(k, 8) = m
                        juyo_chk = 1
                    End If
                Next
                ' m moves on only if group n kept a row, so empty groups leave no gap in the
                ' numbering.
                If juyo_chk = 1 Then
                    m = m + 1
                End If
            Next
            ' Clears rows 0 to 100, columns 0 to 9, before the copy-back, so rows past the new
            ' count read as zero.
            For i = 0 To 100
                For j = 0 To 9
                    SharedState.MensekiData(i, j) = 0
                Next
            Next

            If k > -1 Then
                For i = 0 To k
                    For j = 0 To 9
                        SharedState.MensekiData(i, j) = teisei_data(i, j)
                    Next
                    ' Rows were written group by group, so the last row holds the highest new
                    ' group number. That number becomes the new group count (2 in the example
                    ' above).
                    SharedState.KobetuMensekiCount = SharedState.MensekiData(i, 8)
                Next
                SharedState.MensekiCount = k + 1
            Else
                SharedState.MensekiCount = 0
                SharedState.KobetuMensekiCount = 0
            End If
        End If

        ' Wall-length rows are packed in their original order with no grouping. The scratch table
        ' is reused, and only rows 0..k are copied back, so rows left over from the area pass do
        ' no harm.
        If SharedState.KabetyoCount > 0 Then

            k = -1
            For i = 0 To SharedState.KabetyoCount - 1
                If SharedState.KabetyoData(i, 0) <> 0 Then
                    k = k + 1
                    For j = 0 To 9
                        teisei_data(k, j) = SharedState.KabetyoData(i, j)
                    Next
                End If
            Next
            For i = 0 To 100
                For j = 0 To 9
                    SharedState.KabetyoData(i, j) = 0
                Next
            Next

            If k > -1 Then
                For i = 0 To k
                    For j = 0 To 9
                        SharedState.KabetyoData(i, j) = teisei_data(i, j)
                    Next
                Next
                SharedState.KabetyoCount = k + 1
            Else
                SharedState.KabetyoCount = 0
            End If
        End If


    End Sub

#Region "壁仕様設定画面_入力"
    '壁仕設新設定画面_入力
    Private Sub OnTabControlClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.Click
        ' Runs on every click of TabControl1, not only on a page change. The meaning of an index
        ' depends on TaiShindan and TairyokuKeisan, so the order of the ElseIf tests decides which
        ' page setup runs.
        Dim kai, m As Integer
        If TabControl1.SelectedIndex = 0 Then

            '----------木造建物概要書
            '--2014/10/14
            Panel設計概要.Focus()


            '-----------------------------
            '壁仕様設定新
        ElseIf TabControl1.SelectedIndex = 1 Then


            ' Runs before any of the wall-spec page is set up.
            Call CheckFileSizeAndExit()

            If SharedState.TaiShindan = 1 Then
                Label378.Text = Messages.osx()
            End If
            If SharedState.TaiShindan = 2 Then
                Label378.Text = Messages.osy()
            End If



            Panel5.Visible = True
            Group制震金具.Visible = False
            ' Centres the three panels on the form width, minus 3 pixels, all at top 70 so they
            ' overlay one another.
            Panel壁仕様設定新.Left = Int(((Width) - Panel壁仕様設定新.Width) / 2 - 3)
            Panel壁仕様設定新.Top = 70
            Panel壁仕様変更表.Left = Int(((Width) - Panel壁仕様変更表.Width) / 2 - 3)
            Panel壁仕様変更表.Top = 70
            Panel壁仕様複写.Left = Int(((Width) - Panel壁仕様複写.Width) / 2 - 3)
            Panel壁仕様複写.Top = 70

            Button壁仕設新12.Text = Messages.nsl()
            Button壁仕設新32.Text = Messages.nsm()
            ToolTip1.SetToolTip(Button壁仕設新12, Messages.nsw())
            ToolTip1.SetToolTip(Button壁仕設新32, Messages.nsn())

            ' With TaiShindanKOHO 3, both buttons are disabled; any other value enables them
            ' again.
            If SharedState.TaiShindanKOHO = 3 Then
                Button壁仕設新12.Enabled = False
                Button壁仕設新32.Enabled = False
            Else
                Button壁仕設新12.Enabled = True
                Button壁仕設新32.Enabled = True
            End If


            ' Cleared first so that clicking the tab again does not add each list a second time.
            WallSpecCombo1.Items.Clear()
            WallSpecCombo2.Items.Clear()
            WallSpecCombo3.Items.Clear()

            ' Reset before loading. A loader that sets it True sends control to jump, which closes
            ' the form.
            _loadFailed = False
            Call LoadWallSpecList1()
            If _loadFailed = True Then GoTo jump

            ' The second list is skipped only when TaiShindanKOHO is 3 and TaiShindan is 1,
            ' leaving WallSpecCombo2 empty.
            If SharedState.TaiShindanKOHO = 3 AndAlso SharedState.TaiShindan = 1 Then
            Else
                Call LoadWallSpecList2()
                If _loadFailed = True Then GoTo jump
            End If

            Call LoadComboItems()
            If _loadFailed = True Then GoTo jump
            '条件読み込みここで
            Call PrepareWallCheck()

            ItemOffset = 0
            Button仕様複写.Enabled = False
            Call DrawDiagnosisSheet()

            If HasWallMatch = True Then
                If SharedState.TaiShindan = 1 Then
                    MessageBox.Show(Messages.obb(), Messages.obc(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ElseIf SharedState.TaiShindan = 2 Then
                    MessageBox.Show(Messages.obe(), Messages.obc(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If

            Picture特殊壁.Focus()

            '-------------------------------
            '床面積
        ElseIf SharedState.TaiShindan = 1 And TabControl1.SelectedIndex = 2 Then
            '-------------木造
            Panel2.Focus()

        ElseIf (SharedState.TaiShindan = 1 And TabControl1.SelectedIndex = 3) Or _
            (SharedState.TaiShindan = 2 And TabControl1.SelectedIndex = 2) Then
            '-------------非木造

            If SharedState.KisoBunRui = 1 Then
                ' KisoBunRui 1, 2 or 3 picks the foundation label text; any other value keeps the
                ' old text. This page is index 3 when TaiShindan is 1 and index 2 when it is 2.
                Label基礎仕様DF.Text = Messages.nmx()
            ElseIf SharedState.KisoBunRui = 2 Then
                Label基礎仕様DF.Text = Messages.nvc()
            ElseIf SharedState.KisoBunRui = 3 Then
                Label基礎仕様DF.Text = Messages.nvd()
            End If

            Panel3.Focus()

        ElseIf SharedState.TaiShindan = 2 And TabControl1.SelectedIndex = 3 Then
            '-------------ＲＣ
            Panel4.Focus()


            '応力度検討-----------------------------------
        ElseIf TabControl1.SelectedIndex = 4 Then

            ' Index 4 is tested before any TairyokuKeisan-based branch, so this setup runs for
            ' both diagnosis types.
            Call CalculateFloorDiagnosis()
            Call UpdateAreaInputs()
            If SharedState.TaiShindan = 1 Then

                ' Both branches do the same reset: untick the wall-ratio check, clear its flag,
                ' and zero the 4×4 MaxKaberituMenseki table.
                CheckＤＦ壁率比面積.Checked = False
                SharedState.TyokuKaberituMensekiChk = False
                For kai = 0 To 3
                    For m = 0 To 3
                        SharedState.MaxKaberituMenseki(kai, m) = 0
                    Next
                Next

            Else

                '2015/03/11
                CheckＤＦ壁率比面積.Checked = False
                SharedState.TyokuKaberituMensekiChk = False
                For kai = 0 To 3
                    For m = 0 To 3
                        SharedState.MaxKaberituMenseki(kai, m) = 0
                    Next
                Next
            End If
            Call ResetWallRatioControls()


            ' The wall-ratio group is disabled when all three floor areas are zero, or when
            ' TairyokuKeisan is not 3. Otherwise its enabled state is left as it was.
            If SharedState.SumYukaMenseki(1) = 0 And SharedState.SumYukaMenseki(2) = 0 And SharedState.SumYukaMenseki(3) = 0 Then

                Group壁率比面積.Enabled = False
                CheckＤＦ壁率比面積.Checked = False

            Else

                If SharedState.TairyokuKeisan = 3 Then
                Else

                    Group壁率比面積.Enabled = False
                    CheckＤＦ壁率比面積.Checked = False
                End If
            End If

            '----------------2015/01/27　床面積チェック---------------------
            If CheckＤＦ床面積.Checked = True Then

                ' The typed area is cut to hundredths, while the computed label value is rounded
                ' up to hundredths unless its third decimal is below 0.1. Example: label 12.345
                ' gives 1234.5 + 0.9 = 1235.4, truncated to 12.35; typed 12.30 differs by 0.05, so
                ' the check stays on. Val gives 0 for text it cannot parse.
                If Math.Abs(Fix(FirstFloorAreaUpDown.Value * 100) / 100 - ((Fix(Val(DfFirstFloorAreaLabel.Text) * 100 + 0.9)) / 100)) > 0.4 Then
                    SharedState.TyokuYukaMensekiChk = False
                    CheckＤＦ床面積.Checked = False
                Else
                    ' Kaidate 0 compares only the first floor. A nonzero value adds the second
                    ' floor, and any value other than 0 or 1 adds the third. The first mismatch
                    ' over 0.4 unticks the check and clears TyokuYukaMensekiChk.
                    If SharedState.Kaidate <> 0 Then
                        If CheckＤＦ床面積.Checked = True Then
                            If Math.Abs(Fix(SecondFloorAreaUpDown.Value * 100) / 100 - ((Fix(Val(DfSecondFloorAreaLabel.Text) * 100 + 0.9)) / 100)) > 0.4 Then
                                SharedState.TyokuYukaMensekiChk = False
                                CheckＤＦ床面積.Checked = False
                            Else
                                If SharedState.Kaidate <> 1 Then
                                    If CheckＤＦ床面積.Checked = True Then
                                        If Math.Abs(Fix(ThirdFloorAreaUpDown.Value * 100) / 100 - ((Fix(Val(DfThirdFloorAreaLabel.Text) * 100 + 0.9)) / 100)) > 0.4 Then
                                            SharedState.TyokuYukaMensekiChk = False
                                            CheckＤＦ床面積.Checked = False
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            Panel床面積.Focus()

            '-------------------
            '重量建物がRCの時
        ElseIf SharedState.TaiShindan = 2 And SharedState.TairyokuKeisan = 11 And TabControl1.SelectedIndex = 5 Then


        ElseIf SharedState.TaiShindan = 2 And SharedState.TairyokuKeisan = 11 And TabControl1.SelectedIndex = 6 Then
            '以下2015/03/04
            If Check非木造割増1.Checked = False Then
                ' Mixed-structure labels and the height box show only when Check非木造割増1 is ticked;
                ' unticking it also clears the height text.
                Label一般木造住宅.Visible = True
                Label混構造住宅1.Visible = False
                Label混構造住宅2.Visible = False
                Text混構造住宅高.Visible = False
                Text混構造住宅高.Text = ""
            Else
                Label一般木造住宅.Visible = False
                Label混構造住宅1.Visible = True
                Label混構造住宅2.Visible = True
                Text混構造住宅高.Visible = True
            End If


            ' All four RC weight labels start hidden and both groups narrow (435). They are then
            ' shown, and the group widened to 620, only where the matching weight is above zero.
            SeismicWeightRoofRc2Label.Visible = False
            SeismicWeightRoofRcLabel.Visible = False
            SeismicWeight3StoryRc2Label.Visible = False
            SeismicWeight3StoryRcLabel.Visible = False

            GroupBox94.Width = 435
            GroupBox90.Width = 435
            ' Check非木造割増2 takes precedence, showing only the roof row. Under Check非木造割増1, Kaidate
            ' 2 can show both rows, Kaidate 1 only the roof row, and other values neither.
            If Check非木造割増2.Checked = True Then
                If Val(SeismicWeightRoofRcLabel.Text) > 0 Then
                    SeismicWeightRoofRc2Label.Visible = True
                    SeismicWeightRoofRcLabel.Visible = True
                    GroupBox94.Width = 620
                End If
            ElseIf Check非木造割増1.Checked = True Then
                If SharedState.Kaidate = 2 Then
                    If Val(SeismicWeightRoofRcLabel.Text) > 0 Then
                        SeismicWeightRoofRc2Label.Visible = True
                        SeismicWeightRoofRcLabel.Visible = True
                        GroupBox94.Width = 620
                    End If
                    If Val(SeismicWeight3StoryRcLabel.Text) > 0 Then
                        SeismicWeight3StoryRc2Label.Visible = True
                        SeismicWeight3StoryRcLabel.Visible = True
                        GroupBox90.Width = 620
                    End If
                ElseIf SharedState.Kaidate = 1 Then
                    If Val(SeismicWeightRoofRcLabel.Text) > 0 Then
                        SeismicWeightRoofRc2Label.Visible = True
                        SeismicWeightRoofRcLabel.Visible = True
                        GroupBox94.Width = 620
                    End If
                End If
            End If

            '------2015/03/04

        ElseIf (SharedState.TaiShindan = 1 And (SharedState.TaiShindanKOHO = 1 Or SharedState.TaiShindanKOHO = 3) And _
            TabControl1.SelectedIndex = 5) Or _
            (SharedState.TaiShindan = 2 And SharedState.TairyokuKeisan = 1 And TabControl1.SelectedIndex = 5) Or _
           (SharedState.TaiShindan = 2 And SharedState.TairyokuKeisan = 11 And TabControl1.SelectedIndex = 7) Then


            ' Report page: index 5 for TaiShindan 1 with TaiShindanKOHO 1 or 3, or TaiShindan 2
            ' with TairyokuKeisan 1; index 7 for TaiShindan 2 with TairyokuKeisan 11.
            Label報告申込氏名.Text = Messages.maa() & SharedState.EhimeSyosiki(3)
            Label報告申込住所.Text = Messages.maa() & SharedState.EhimeSyosiki(4)
            ' Label229 is enabled only while the name field is blank or whitespace.
            If Trim(SharedState.EhimeSyosiki(3)) = "" Then
                Label229.Enabled = True
            Else
                Label229.Enabled = False
            End If

            ' HokokusyoBango 1 to 4 selects the matching radio button; any other value leaves the
            ' selection unchanged.
            If SharedState.HokokusyoBango = 1 Then
                ReportRadio1.Checked = True
            End If
            If SharedState.HokokusyoBango = 2 Then
                ReportRadio2.Checked = True
            End If
            If SharedState.HokokusyoBango = 3 Then
                ReportFormRadio.Checked = True
            End If
            If SharedState.HokokusyoBango = 4 Then
                ReportRadio4.Checked = True
            End If

            Panel7.Focus()
        ElseIf (SharedState.TaiShindan = 2 And SharedState.TairyokuKeisan = 1 And TabControl1.SelectedIndex = 6) Or _
            (SharedState.TaiShindan = 2 And SharedState.TairyokuKeisan = 11 And TabControl1.SelectedIndex = 8) Then
        Else
            ' Tabs that match no branch go to jump1, which simply ends. The empty branch just
            ' above also does nothing.
            GoTo jump1

        End If
        ' Keeps the normal paths from falling through into the close below.
        Exit Sub
jump:
        ' Reached only when a wall-spec list or the combo items fail to load.
        Me.Close()
        Exit Sub
jump1:


    End Sub
    ''' <summary>
    ''' Picks the first wall-spec list file from TaiShindanKOHO and TaiShindan and adds each line to
    ''' WallSpecCombo1. The file in KihonFolder is preferred. If it is absent, the copy beside the
    ''' application is first copied into KihonFolder and then read from there. Paths are built by
    ''' plain concatenation, so folder and name must together form a full path.
    ''' </summary>
    Private Sub LoadWallSpecList1()
        'WallSpecCombo1
        Dim shiyou As String

        If SharedState.TaiShindanKOHO = 3 Then
            If SharedState.TaiShindan = 1 Then
                shiyou = Messages.nso()
            Else
                shiyou = Messages.nsp()
            End If
        Else
            If SharedState.TaiShindan = 1 Then
                shiyou = Messages.nsx()
            Else
                shiyou = Messages.nsy()
            End If
        End If

        ' Dir returns "" when the file does not exist. An existing file is read and the method
        ' returns at once, skipping the fallback.
        If Dir(SharedState.KihonFolder + shiyou) = "" Then

        Else
            _fileNumber = FreeFile()
            FileOpen(_fileNumber, SharedState.KihonFolder + shiyou, OpenMode.Input)

            Do Until EOF(_fileNumber)
                WallSpecCombo1.Items.Add(LineInput(_fileNumber))
            Loop
            FileClose(_fileNumber)
            Exit Sub
        End If

        ' Fallback: the application folder must hold the file, or the load is marked failed.
        If Dir(Application.StartupPath + shiyou) <> "" Then
            If SharedState.FozonHenkoChk2 = True Then
                ' With FozonHenkoChk2 set, File.Copy overwrites any existing target; otherwise the
                ' VB FileCopy routine is used.
                File.Copy(Application.StartupPath + shiyou, SharedState.KihonFolder + shiyou, True)
            Else
                FileCopy(Application.StartupPath + shiyou, SharedState.KihonFolder + shiyou)
            End If

            _fileNumber = FreeFile()
            FileOpen(_fileNumber, SharedState.KihonFolder + shiyou, OpenMode.Input)

            Do Until EOF(_fileNumber)
                WallSpecCombo1.Items.Add(LineInput(_fileNumber))
            Loop
            FileClose(_fileNumber)
        Else
            ' The message box appears before _loadFailed is set; the caller then closes the form.
            MessageBox.Show(Messages.nzr(), Messages.imf(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            _loadFailed = True
        End If
    End Sub
    ''' <summary>
    ''' Same lookup, fallback copy and failure handling as LoadWallSpecList1, but fills
    ''' WallSpecCombo2.
    ''' </summary>
    Private Sub LoadWallSpecList2()
        'WallSpecCombo2
        Dim shiyou As String

        ' With TaiShindanKOHO 3, one file name is used whatever TaiShindan is; otherwise
        ' TaiShindan picks between two names.
        If SharedState.TaiShindanKOHO = 3 Then
            shiyou = Messages.nwa()
        Else
            If SharedState.TaiShindan = 1 Then
                shiyou = Messages.nwb()
            Else
                shiyou = Messages.nwc()
            End If
        End If

        If Dir(SharedState.KihonFolder + shiyou) = "" Then

        Else
            _fileNumber = FreeFile()
            FileOpen(_fileNumber, SharedState.KihonFolder + shiyou, OpenMode.Input)

            Do Until EOF(_fileNumber)
                WallSpecCombo2.Items.Add(LineInput(_fileNumber))
            Loop
            FileClose(_fileNumber)
            Exit Sub
        End If

        If Dir(Application.StartupPath + shiyou) <> "" Then
            If SharedState.FozonHenkoChk2 = True Then
                File.Copy(Application.StartupPath + shiyou, SharedState.KihonFolder + shiyou, True)
            Else
                FileCopy(Application.StartupPath + shiyou, SharedState.KihonFolder + shiyou)
            End If

            _fileNumber = FreeFile()
            FileOpen(_fileNumber, SharedState.KihonFolder + shiyou, OpenMode.Input)

            Do Until EOF(_fileNumber)
                WallSpecCombo2.Items.Add(LineInput(_fileNumber))
            Loop
            FileClose(_fileNumber)
        Else
            MessageBox.Show(Messages.nzr(), Messages.imf(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            _loadFailed = True
        End If
    End Sub
#End Region


End Class
End Namespace
