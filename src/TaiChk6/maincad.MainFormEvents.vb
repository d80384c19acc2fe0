' Handles the main form's lifecycle: seeding and reading settings files under KihonFolder, keeping
' open child windows in front, laying out panels when the form resizes, and saving state when it
' closes. Text files are written and read line by line with the Visual Basic FileOpen, PrintLine
' and LineInput functions. Settings arrays are stored raw with FilePut and read back with FileGet,
' so each reader must match its writer's order and shape. On closing, the counter in SaveCount.dat
' decides the path: at 1 the settings are written and shared files removed; otherwise the counter
' is only decremented.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When True, the closing handler rewrites the TekuWinFileName settings file; when False, the
    ''' KankyoSettei values gathered at closing are not written.
    ''' </summary>
    Dim _settingsDirty As Boolean
    ''' <summary>
    ''' Counter read from the first line of SaveCount.dat at closing. A value of 1, or a missing
    ''' file, selects the full save path; any other value is decremented and written back.
    ''' </summary>
    Dim _launchCount As Integer

    ''' <summary>
    ''' Seeds KankyoFile1 with 29 values, one per line, only when the file does not exist yet, so an
    ''' existing file is never overwritten. LoadRoomNames and LoadRoomNameText read this same file
    ''' line by line, so the order here is the order they see.
    ''' </summary>
    Private Sub WriteDataFile()

        If Dir(KihonFolder & KankyoFile1) = "" Then

            _fileNumber = FreeFile()
            FileOpen(_fileNumber, KihonFolder & KankyoFile1, OpenMode.Output)
            PrintLine(_fileNumber, TenkaiKasyo)
            PrintLine(_fileNumber, TenkaiYobi)
            PrintLine(_fileNumber, KEN_SYUSOU)
            PrintLine(_fileNumber, InsatuSEITA)
            PrintLine(_fileNumber, MadoTenkyoMemori)
            PrintLine(_fileNumber, ShindokeiKakudo)
            PrintLine(_fileNumber, ShindokeiTenstyle)
            PrintLine(_fileNumber, PrinterName)
            PrintLine(_fileNumber, PrinterKamiSize)
            PrintLine(_fileNumber, PrinterYok)
            PrintLine(_fileNumber, InsatuTateYoko)
            PrintLine(_fileNumber, BaseAREAinside1)
            PrintLine(_fileNumber, BaseAREAinside2)
            PrintLine(_fileNumber, BaseAREAinside3)
            PrintLine(_fileNumber, BaseAREAinside4)
            PrintLine(_fileNumber, BaseAREAinside5)
            PrintLine(_fileNumber, BaseAREAinside6)
            PrintLine(_fileNumber, BaseAREAinside7)
            PrintLine(_fileNumber, BaseAREAinside8)
            PrintLine(_fileNumber, BaseAREAinside9)
            PrintLine(_fileNumber, BaseAREAinside10)
            PrintLine(_fileNumber, BaseAREAinside11)
            PrintLine(_fileNumber, BaseAREAinside12)
            PrintLine(_fileNumber, BaseAREAinside13)
            PrintLine(_fileNumber, BaseAREAinside14)
            PrintLine(_fileNumber, BaseAREAinside15)
            PrintLine(_fileNumber, BaseAREAinside16)
            PrintLine(_fileNumber, BaseAREAinside17)
            PrintLine(_fileNumber, BaseAREAinside18)
            FileClose(_fileNumber)
        End If

    End Sub

    ''' <summary>
    ''' Adds a blank first entry, then one item per line of KankyoFile1, so item n+1 holds line n.
    ''' An empty file leaves just the blank entry, and items are added to whatever the list already
    ''' holds.
    ''' </summary>
    Private Sub LoadRoomNames()

        Dim FNAME As String = KihonFolder & KankyoFile1
        _fileNumber = FreeFile()
        FileOpen(_fileNumber, FNAME, OpenMode.Input)
        List室名一覧.Items.Add("")
        While Not EOF(_fileNumber)
            List室名一覧.Items.Add(LineInput(_fileNumber))
        End While
        FileClose(_fileNumber)

    End Sub

    ''' <summary>
    ''' Appends each line of KankyoFile1, followed by RC_CODE, to the text box's existing contents;
    ''' lines "A" and "B" add "A" &amp; RC_CODE &amp; "B" &amp; RC_CODE.
    ''' </summary>
    Private Sub LoadRoomNameText()

        Dim Stat As String
        Dim FNAME As String = KihonFolder & KankyoFile1

        _fileNumber = FreeFile()
        FileOpen(_fileNumber, FNAME, OpenMode.Input)
        While Not EOF(_fileNumber)
            Stat = LineInput(_fileNumber)
            Text部屋名編集.Text = Text部屋名編集.Text & Stat & RC_CODE
        End While
        FileClose(_fileNumber)

    End Sub

    ''' <summary>
    ''' Reads KankyoSettei back from the binary file that the closing handler writes with FilePut,
    ''' so both sides must agree on the array's element type and size.
    ''' </summary>
    Private Sub LoadEnvironmentSettings()

        Dim FNAME As String = KihonFolder & TekuWinFileName
        _fileNumber = FreeFile()
        FileOpen(_fileNumber, FNAME, OpenMode.Binary, OpenAccess.Read)
        FileGet(_fileNumber, KankyoSettei)
        FileClose(_fileNumber)

    End Sub

    Private Sub LoadRegionSettings()

        Dim FNAME As String = KihonFolder & ChikairyokuKankyoFile
        _fileNumber = FreeFile()
        FileOpen(_fileNumber, FNAME, OpenMode.Binary, OpenAccess.Read)
        ' ChitairyokuSiyo is read straight after ChitairyokuKankyo because the two values follow
        ' each other in the binary file; swapping these calls would misread both.
        FileGet(_fileNumber, ChitairyokuKankyo)
        FileGet(_fileNumber, ChitairyokuSiyo)
        FileClose(_fileNumber)

    End Sub

    ''' <summary>
    ''' Loads the first three lines of YomikomiFileName into _fileNames(0) to (2), clearing the
    ''' slots first. The file is given normal attributes for the read and made hidden again
    ''' afterwards. LineInput throws if the file holds fewer than three lines.
    ''' </summary>
    Private Sub ReadImportHeader()

        _fileNames(0) = ""
        _fileNames(1) = ""
        _fileNames(2) = ""
        SetAttr(YomikomiFileName, vbNormal)
        FileOpen(1, YomikomiFileName, OpenMode.Input)
        _fileNames(0) = LineInput(1)
        _fileNames(1) = LineInput(1)
        _fileNames(2) = LineInput(1)
        FileClose(1)
        SetAttr(YomikomiFileName, vbHidden)

    End Sub

    ''' <summary>
    ''' Performs the same three-line read into _fileNames as ReadImportHeader.
    ''' </summary>
    Private Sub ReadImportHeaderSecond()

        _fileNames(0) = ""
        _fileNames(1) = ""
        _fileNames(2) = ""
        SetAttr(YomikomiFileName, vbNormal)
        FileOpen(1, YomikomiFileName, OpenMode.Input)
        _fileNames(0) = LineInput(1)
        _fileNames(1) = LineInput(1)
        _fileNames(2) = LineInput(1)
        FileClose(1)
        SetAttr(YomikomiFileName, vbHidden)

    End Sub

    ''' <summary>
    ''' On each activation, brings forward the first open child form in the order checked here and
    ''' returns. Only when none of them applies is the canvas redrawn and focus given to a board.
    ''' </summary>
    Private Sub BringFormToFront(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        If HelpFormChk Then
            Call HelpForm.BringToFront()
            Return
        End If

        If VersionFormChk Then
            Call Versionaa.BringToFront()
            Return
        End If

        If SekeiFormChk Then
            Call sekeisya.BringToFront()
            Return
        End If

        If KeisanKekkaFormChk Then
            Call keisan_kekka.BringToFront()
            Return
        End If

        If KankyoFormChk Then
            Call kankyo.BringToFront()
            Return
        End If

        If SetugoKekkaFormChk Then
            Call SetugoKekka.BringToFront()
            Return
        End If


        ' With SankoFormChk set and ReferenceDrawing equal to 100, nothing happens: the print form
        ' check and the redraw below sit in the Else branch and are skipped.
        If SankoFormChk Then
            If ReferenceDrawing <> 100 Then
                Call SankozuSansyo.BringToFront()
                Return
            End If
        Else

            If InsatuFormChk Then
                Call insatu.BringToFront()
                Return
            End If

            ' AxisDisplay 0 redraws through MatchSinData and then GamenSaihyoji; values 1 to 3 act
            ' on sub_bord; any other value does nothing. Without DxfDisplayChk, the 1 to 3 case
            ' only moves focus and does not redraw.
            If DxfDisplayChk Then
                If AxisDisplay = 0 Then
                    Call MatchSinData()
                    Call GamenSaihyoji()
                ElseIf (AxisDisplay = 1 Or AxisDisplay = 2 Or AxisDisplay = 3) Then
                    Call RedrawCanvas()
                    Call sub_bord.Focus()
                End If
            Else
                If AxisDisplay = 0 Then
                    Call MatchSinData()
                    Call GamenSaihyoji()
                    Call main_bord.Focus()
                ElseIf (AxisDisplay = 1 Or AxisDisplay = 2 Or AxisDisplay = 3) Then
                    Call sub_bord.Focus()
                End If
            End If
        End If

    End Sub

    Private Sub OnMainFormResize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        Dim Taka As Integer = 0

        ' Centres the progress panel. With a form width of 1000 and a panel width of 400, Left =
        ' Int(600 / 2) - 3 = 297.
        Panel進捗.Left = Int((Me.Width - Panel進捗.Width) / 2) - 3
        Panel進捗.Top = Int((Me.Height - Panel進捗.Height) / 2)

        Panelドラッグドロップ.Width = Me.Width - 30
        Panelドラッグドロップ.Height = TabControl1.Height
        Panelドラッグドロップ.Left = Int((Me.Width - Panelドラッグドロップ.Width) / 2) - 8
        Panelドラッグドロップ.Top = 55

        ' Taka is the height from Panel座標面積's top down to main_bord's bottom edge; the two stacked
        ' boards below share it, with a 10-pixel gap between them.
        Taka = main_bord.Top + main_bord.Height - Panel座標面積.Top

        ' The Double result is converted to the Integer height with banker's rounding: Taka 611
        ' gives 601 / 2 = 300.5, which is stored as 300.
        sub_bord.Height = (Taka - 10) / 2

        ' Placed 10 pixels below sub_bord, so the two halves plus the gap fill Taka.
        ShigutiMainBord.Top = sub_bord.Top + sub_bord.Height + 10
        ShigutiMainBord.Height = (Taka - 10) / 2

        ' Panel筋かい表 is pinned to the top-right corner of whichever board the AxisDisplay value
        ' selects; in mode 0, _isExporting is set before the redraw.
        If AxisDisplay = 0 Then
            _isExporting = True
            Call GamenSaihyoji()
            Panel筋かい表.Left = main_bord.Left + main_bord.Width - Panel筋かい表.Width
            Panel筋かい表.Top = main_bord.Top
        ElseIf (AxisDisplay = 1 Or AxisDisplay = 2 Or AxisDisplay = 3) Then
            Call RedrawCanvas()
            Panel筋かい表.Left = sub_bord.Left + sub_bord.Width - Panel筋かい表.Width
            Panel筋かい表.Top = sub_bord.Top
        End If

        ' Group精密Box goes below GroupBox2 when it fits in the remaining height, otherwise beside
        ' it with the wall panel collapsed. Example: main_bord Top 50 and Height 600, GroupBox2
        ' Top 60 and Height 200 give 650 - 260 - 3 = 387, so a box 400 high moves beside
        ' GroupBox2.
        If WorkSentakuSyile = 1 Then
            If Button接合金物一覧.Visible = False Then
                If Group精密Box.Height > (main_bord.Top + main_bord.Height - GroupBox2.Top - GroupBox2.Height - 3) Then
                    Group精密Box.Top = GroupBox2.Top
                    Group精密Box.Left = (GroupBox2.Left + GroupBox2.Width)

                    Call CollapseWallPanel()
                Else
                    Group精密Box.Top = (GroupBox2.Top + GroupBox2.Height) + 3
                    Group精密Box.Left = GroupBox2.Left - 5
                    Call ExpandWallPanel()
                End If

            Else
                ' With the button visible, the available space ends at the button's top, and the
                ' margin is 6 pixels instead of 3.
                If Group精密Box.Height > (Button接合金物一覧.Top - GroupBox2.Top - GroupBox2.Height - 6) Then
                    Group精密Box.Top = GroupBox2.Top
                    Group精密Box.Left = (GroupBox2.Left + GroupBox2.Width)
                    Call CollapseWallPanel()
                Else
                    Group精密Box.Top = (GroupBox2.Top + GroupBox2.Height) + 3
                    Group精密Box.Left = GroupBox2.Left - 5
                    Call ExpandWallPanel()
                End If
            End If

        Else
            ' For any other WorkSentakuSyile value, only GroupBox2's width is reset and Group精密Box
            ' is not moved.
            GroupBox2.Width = 55
        End If

    End Sub

    ''' <summary>
    ''' Unless a flag bypasses it, the user confirms closing with Yes or No, and No is the default
    ''' button. No cancels the close and returns before any child form is closed. Yes saves history,
    ''' removes the stage file, then follows the SaveCount.dat counter.
    ''' </summary>
    Private Sub OnMainFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Dim FNAME As String = ""
        Dim Dfname As String = ""
        Dim DfS As String = ""
        Dim CountS As Integer = 0

        ' With AP終了Chk set, an error message is shown and the close proceeds with no confirmation
        ' and no saving. With 接続稼働Chk set, the save block is skipped silently.
        If AP終了Chk Then
            MessageBox.Show(MB_M2, MB_M3, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Else
            If 接続稼働Chk Then
            Else

                If DialogResult.Yes = MessageBox.Show(MB_M4, TEKU, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) Then
                    _isCreatingNewFile = True

                    If KOJIFOLDACount > 0 Then
                        Call SaveHistory()
                    End If
                    Call DeleteStageFile()
                    ' SaveCount.dat holds the counter on its first line and _fileIndex on its
                    ' second; a missing file is treated as a counter of 1.
                    If Dir(_basePath & "SaveCount.dat") <> "" Then
                        _fileNumber = FreeFile()
                        FileOpen(_fileNumber, _basePath & "SaveCount.dat", OpenMode.Input)
                        _launchCount = LineInput(_fileNumber)
                        _fileIndex = LineInput(_fileNumber)
                        FileClose(_fileNumber)
                    Else
                        _launchCount = 1
                    End If

                    ' At a counter of 1, the file is removed and window bounds, drive paths and
                    ' child-form settings are copied into KankyoSettei. Any other value, such as
                    ' 3, is written back as 2 with _fileIndex unchanged, and nothing else is
                    ' saved.
                    If _launchCount = 1 Then
                        If Dir(_basePath & "SaveCount.dat") <> "" Then
                            If FozonHenkoChk2 Then
                                System.IO.File.Delete(_basePath & "SaveCount.dat")
                            Else
                                Kill(_basePath & "SaveCount.dat")
                            End If
                        Else
                        End If


                        ' A minimized window records neither state nor bounds, so the values
                        ' already in KankyoSettei stay. Bounds are copied only when the state
                        ' equals MainWindowNM.
                        If Me.WindowState <> System.Windows.Forms.FormWindowState.Minimized Then


                            KankyoSettei(4) = CInt(Me.WindowState)

                            If KankyoSettei(4) = MainWindowNM Then
                                KankyoSettei(0) = Me.Left
                                KankyoSettei(1) = Me.Top
                                KankyoSettei(2) = Me.Width
                                KankyoSettei(3) = Me.Height
                            Else
                            End If


                        End If

                        KankyoSettei(39) = WallstatDRIVE
                        KankyoSettei(45) = DATADRIVE
                        KankyoSettei(46) = DxfDrive
                        KankyoSettei(47) = WEEDRIVE
                        KankyoSettei(48) = T3DATADRIVE
                        KankyoSettei(49) = TaihiDRIVE

                        ' Each KoFormSettei row fills two consecutive slots starting at 420. Row 7
                        ' is not copied, so rows 8 to 12 land in slots 434 to 443.
                        KankyoSettei(420) = KoFormSettei(0, 0)
                        KankyoSettei(421) = KoFormSettei(0, 1)
                        KankyoSettei(422) = KoFormSettei(1, 0)
                        KankyoSettei(423) = KoFormSettei(1, 1)
                        KankyoSettei(424) = KoFormSettei(2, 0)
                        KankyoSettei(425) = KoFormSettei(2, 1)
                        KankyoSettei(426) = KoFormSettei(3, 0)
                        KankyoSettei(427) = KoFormSettei(3, 1)
                        KankyoSettei(428) = KoFormSettei(4, 0)
                        KankyoSettei(429) = KoFormSettei(4, 1)
                        KankyoSettei(430) = KoFormSettei(5, 0)
                        KankyoSettei(431) = KoFormSettei(5, 1)
                        KankyoSettei(432) = KoFormSettei(6, 0)
                        KankyoSettei(433) = KoFormSettei(6, 1)
                        KankyoSettei(434) = KoFormSettei(8, 0)
                        KankyoSettei(435) = KoFormSettei(8, 1)
                        KankyoSettei(436) = KoFormSettei(9, 0)
                        KankyoSettei(437) = KoFormSettei(9, 1)
                        KankyoSettei(438) = KoFormSettei(10, 0)
                        KankyoSettei(439) = KoFormSettei(10, 1)
                        KankyoSettei(440) = KoFormSettei(11, 0)
                        KankyoSettei(441) = KoFormSettei(11, 1)
                        KankyoSettei(442) = KoFormSettei(12, 0)
                        KankyoSettei(443) = KoFormSettei(12, 1)


                        If _settingsDirty Then

                            FNAME = KihonFolder & TekuWinFileName
                            Dfname = Dir$(FNAME)


                            ' The existing file is deleted first. The two branches differ only in
                            ' which delete call is used, chosen by FozonHenkoChk2.
                            If Dfname <> "" Then

                                If FozonHenkoChk2 Then
                                    System.IO.File.Delete(FNAME)
                                Else
                                    Kill(FNAME)
                                End If
                            End If

                            _fileNumber = FreeFile()
                            ' Writes the whole array in the binary layout that
                            ' LoadEnvironmentSettings reads back with FileGet.
                            FileOpen(_fileNumber, FNAME, OpenMode.Binary, OpenAccess.Write)
                            FilePut(_fileNumber, KankyoSettei)
                            FileClose(_fileNumber)

                        End If

                        ' OwnerBordFileName is deleted on this path whether or not the settings
                        ' were written.
                        FNAME = KihonFolder & OwnerBordFileName
                        Dfname = Dir$(FNAME)
                        If Dfname <> "" Then

                            If FozonHenkoChk2 Then
                                System.IO.File.Delete(FNAME)
                            Else
                                Kill(FNAME)
                            End If
                        End If
                    Else
                        _launchCount = _launchCount - 1
                        _fileNumber = FreeFile()
                        FileOpen(_fileNumber, _basePath & "SaveCount.dat", OpenMode.Output)
                        PrintLine(_fileNumber, _launchCount)
                        PrintLine(_fileNumber, _fileIndex)
                        FileClose(_fileNumber)
                    End If


                Else
                    ' Cancelling keeps the form open, and Exit Sub also leaves every child form
                    ' open.
                    e.Cancel = True
                    Exit Sub
                End If

            End If
        End If

        ' Each open child form is closed after the save logic, including on the AP終了Chk path.
        If SankoFormChk Then
            Call SankozuSansyo.Close()
        End If

        If ZokuseiHensyuFormChk Then
            Call AttributeEditForm.Close()
        End If

        If ZokuseiHensyu1FormChk Then
            Call zokuseihensyu1.Close()
        End If

        If KeisanKekkaFormChk Then
            Call keisan_kekka.Close()
        End If

        If KankyoFormChk Then
            Call kankyo.Close()
        End If

        If InsatuFormChk Then
            Call insatu.Close()
        End If

        If ParallelCopyChk Then
            Call OffsetBord.Close()
        End If


        If SekeiFormChk Then
            Call sekeisya.Close()
        End If

        If SetugoKekkaFormChk Then
            Call SetugoKekka.Close()
        End If

        If HAYAIMONOGATI Then

            ' Dir$ with the Hidden attribute also matches a hidden file; its attribute is reset to
            ' normal before File.Delete.
            DfS = Dir$(KanriPCname, FileAttribute.Hidden)
            If DfS <> "" Then
                SetAttr(KanriPCname, vbNormal)
                System.IO.File.Delete(KanriPCname)
            End If

        End If

    End Sub

End Class
End Namespace
