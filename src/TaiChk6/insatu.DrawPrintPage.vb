Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits Form

    ''' <summary>
    ''' Print handler for the whole report. Each call prints one page and leaves state for the next
    ''' call. _sheetKind picks the section, 1 to 20 in the order of the Kasyonaisiyou labels.
    ''' SubStepIndex picks the page kind inside that section, and _sectionIndex the floor or axis
    ''' being printed. PartIndex, BatchIndex, ResetMarker and _isAlternate hold finer positions. A
    ''' call that reaches a page label draws it, sets e.HasMorePages and exits. A call that only
    ''' skips sections jumps back to SAIDO without drawing. The paths that end the job set
    ''' HasMorePages to False and usually park the state fields at 100, with _pageNumber back at 1
    ''' and _pageCounter at 0.
    ''' </summary>
    Private Sub DrawPrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' i, j and k are shared by all the loops below. Several loops are left with GoTo, so no
        ' later step may rely on their values.
        Dim i As Integer = 0
        ' j is the inner index of the 53 by 53 clearing loops in section 18. It is also the step
        ' count in the X and Y axis searches, where it is added to YTori or XTori to form the next
        ' number to look for.
        Dim j As Integer = 0
        ' k only walks _sheetCounts(1) to (30) when _endPage is worked out before a contents page.
        ' No code reads it after those loops.
        Dim k As Integer = 0
        ' CheckAbdttaaFileSize is called once at the top of every PrintPage call. It runs before
        ' the 直下率 test and before any section is chosen, so it also runs for calls that only park
        ' the state and draw nothing.
        CheckAbdttaaFileSize()
        ' The preview toolbar and its print item are looked up by key on every page. When the key
        ' finds no ToolStrip, TryCast gives Nothing and the item is left as it is.
        Dim previewToolStrip As System.Windows.Forms.ToolStrip = TryCast(PrintPreviewDialog1.Controls(Messages.ToolStripKey()), System.Windows.Forms.ToolStrip)
        If previewToolStrip IsNot Nothing Then
            ' The item is disabled and hidden again on every page. Setting the same two properties
            ' a second time leaves them as they were, so later pages never make it visible again.
            previewToolStrip.Items(Messages.PrintItemKey()).Enabled = False
            previewToolStrip.Items(Messages.PrintItemKey()).Visible = False
        End If

        ' A ticked 直下率 box replaces the whole report: only the Chokkaritu page for each floor is
        ' printed, and no other section is visited.
        If Check直下率.Checked = True Then
            ' This jump goes straight past SAIDO. While 直下率 is ticked, _sheetKind, SubStepIndex
            ' and the other section boxes are never read, and only _sectionIndex and _pageCounter
            ' change.
            GoTo Chokkaritu
        End If
SAIDO:
        ' Section dispatcher. A section with nothing to print increments _sheetKind and jumps back
        ' here, so several sections can be passed over in one call before a page is drawn.
        If _sheetKind = 1 Then
            ' Each Kasyonaisiyou label is a section entry. It either jumps to a page label, which
            ' draws and exits, or changes _sheetKind or SubStepIndex and comes back here within
            ' the same call.
            GoTo Kasyonaisiyou1
        ElseIf _sheetKind = 2 Then
            GoTo Kasyonaisiyou2
        ElseIf _sheetKind = 3 Then
            GoTo Kasyonaisiyou3
        ElseIf _sheetKind = 4 Then
            GoTo Kasyonaisiyou4
        ElseIf _sheetKind = 5 Then
            GoTo Kasyonaisiyou5
        ElseIf _sheetKind = 6 Then
            GoTo Kasyonaisiyou6
        ElseIf _sheetKind = 7 Then
            GoTo Kasyonaisiyou7
        ElseIf _sheetKind = 8 Then
            GoTo Kasyonaisiyou8
        ElseIf _sheetKind = 9 Then
            GoTo Kasyonaisiyou9
        ElseIf _sheetKind = 10 Then
            GoTo Kasyonaisiyou10
        ElseIf _sheetKind = 11 Then
            GoTo Kasyonaisiyou11
        ElseIf _sheetKind = 12 Then
            GoTo Kasyonaisiyou12
        ElseIf _sheetKind = 13 Then
            GoTo Kasyonaisiyou13
        ElseIf _sheetKind = 14 Then
            GoTo Kasyonaisiyou14
        ElseIf _sheetKind = 15 Then
            GoTo Kasyonaisiyou15
        ElseIf _sheetKind = 16 Then
            GoTo Kasyonaisiyou16
        ElseIf _sheetKind = 17 Then
            GoTo Kasyonaisiyou17
        ElseIf _sheetKind = 18 Then
            GoTo Kasyonaisiyou18
        ElseIf _sheetKind = 19 Then
            GoTo Kasyonaisiyou19
        ElseIf _sheetKind = 20 Then
            GoTo Kasyonaisiyou20
        End If
        GoTo SAIDO

' The cover section owns two pages, chosen by SubStepIndex. It moves _sheetKind on by itself only
' when both the cover and 目次印刷 are unticked. In every other case the page handler it jumps to
' moves the section on.
Kasyonaisiyou1:
        '表紙
        If Check表紙.Checked = True Then
            ' SubStepIndex 1 prints the cover, and 2 prints the contents page that follows it when
            ' 目次印刷 is ticked. HokokusyoBango 2 and 4 choose the two other cover layouts; any other
            ' value prints Hyousi1.
            If SubStepIndex = 1 Then
                ' HokokusyoBango 2 draws DrawSealOmittedCover and 4 draws DrawDiagnosisPage. Both
                ' handlers then run the same end test and the same choice of next page as Hyousi1,
                ' so only the drawing differs between the three covers.
                If SharedState.HokokusyoBango = 2 Then
                    GoTo Hyousi2
                ElseIf SharedState.HokokusyoBango = 4 Then
                    GoTo Hyousi_2nobori
                End If
                GoTo Hyousi1
            ElseIf SubStepIndex = 2 Then
                ' SubStepIndex 2 is set by a cover handler only when 目次印刷 is ticked, so this
                ' branch is taken on the call after a cover page.
                GoTo Hyousi_mokuji
            End If
            GoTo SAIDO
        ElseIf Check表紙.Checked = False And Check目次印刷.Checked = True Then
            ' With the cover unticked, a ticked 目次印刷 still puts the contents page first.
            GoTo Hyousi_mokuji
        End If
        ' Reached only with both the cover and 目次印刷 unticked. The dispatcher then tries section 2
        ' in this same call.
        _sheetKind = _sheetKind + 1
        GoTo SAIDO

Kasyonaisiyou2:
        '総合評価
        If Check総合評価.Checked = True Then
            ' TaiShindan 1 gives one evaluation page. TaiShindan 2 gives three pages, stepped by
            ' SubStepIndex 1 to 3 through the NItoukei labels.
            If SharedState.TaiShindan = 1 Then
                ' IKkatu_2 draws the single evaluation page, records the section start and moves
                ' straight to section 3. SubStepIndex is not read on this path.
                GoTo IKkatu_2
            ElseIf SharedState.TaiShindan = 2 Then
                If SubStepIndex = 1 Then
                    GoTo NItoukei_2
                ElseIf SubStepIndex = 2 Then
                    GoTo NItoukei_3
                ElseIf SubStepIndex = 3 Then
                    GoTo NItoukei_4
                End If
            End If
            GoTo SAIDO
        End If
        _sheetKind = _sheetKind + 1
        GoTo SAIDO

Kasyonaisiyou3:
        '建物概要調査
        If Check建物概要調査.Checked = True Then
            ' The survey section is skipped when neither sheet A nor sheet B is ticked, even if
            ' the section box itself is ticked.
            If Check建物概要調査Ａ.Checked = False And Check建物概要調査Ｂ.Checked = False Then
                _sheetKind = _sheetKind + 1
                GoTo SAIDO
            End If
            ' SubStepIndex 1 is sheet A and 2 is sheet B. An unticked sheet only moves the index
            ' on. SubStepIndex returns to 1 when the section ends, so the next section starts at
            ' its first page.
            If SubStepIndex = 1 Then
                If Check建物概要調査Ａ.Checked = True Then
                    ' AtoB_shindan_A sets SubStepIndex 2 itself when sheet B is ticked. It moves
                    ' the section on when sheet B is not ticked, so this label prints sheet A once
                    ' per job.
                    GoTo AtoB_shindan_A
                End If
                SubStepIndex = 2
            ElseIf SubStepIndex = 2 Then
                If Check建物概要調査Ｂ.Checked = True Then
                    GoTo AtoB_shindan_B
                End If
                SubStepIndex = 1
                _sheetKind = _sheetKind + 1
            End If
            GoTo SAIDO
        End If
        ' SubStepIndex is reset on the skip path too, so section 4 and later sections start from
        ' their first page even when this section printed nothing.
        SubStepIndex = 1
        _sheetKind = _sheetKind + 1
        GoTo SAIDO

Kasyonaisiyou4:
        '聞取調査
        If Check聞取調査.Checked = True Then
            ' Kikitori draws a single page, records the section start and decides by itself
            ' whether the job ends or moves to section 5.
            GoTo Kikitori
        End If
        _sheetKind = _sheetKind + 1
        GoTo SAIDO

Kasyonaisiyou5:
        '伝統老朽度
        If Check伝統老朽度.Checked = True Then
            ' Rokyudo is also a single page. Its end test depends on whether A3 plans are ticked,
            ' because the A3 plan path runs section 6 even with the plan box unticked.
            GoTo Rokyudo
        End If
        _sheetKind = _sheetKind + 1
        GoTo SAIDO

' Floor plans use SubStepIndex 1 to 8 for these kinds, in order: base plan, 改修, 接合, 基礎, 劣化, 壁高さ,
' 外内壁高 and the 面積壁長 line diagrams. An unticked kind only bumps SubStepIndex and retries. The page
' handlers can therefore set the next index without checking whether that kind is ticked.
Kasyonaisiyou6:
        '平面図
        If Check平面図Ａ３.Checked = False Then
            ' With A4 plans, all eight plan kinds are drawn in this section. The A3 branch further
            ' down draws only kinds 6 to 8 and counts the others.
            If Check平面図.Checked = True Then
                If SubStepIndex = 1 Then
                    ' Heimen_1 walks the floors with _sectionIndex and moves SubStepIndex to 2
                    ' after the top floor. It leaves the section at once when no later plan kind
                    ' is ticked.
                    GoTo Heimen_1
                End If
                If SubStepIndex = 2 Then
                    If Check平面改修.Checked = True Then
                        GoTo Heimen_kaisyu
                    End If
                    SubStepIndex = 3
                    GoTo SAIDO
                End If
                If SubStepIndex = 3 Then
                    If Check平面接合.Checked = True Then
                        GoTo Heimen_setugo
                    End If
                    SubStepIndex = 4
                    GoTo SAIDO
                End If
                If SubStepIndex = 4 Then
                    If Check平面基礎.Checked = True Then
                        GoTo Heimen_kiso
                    End If
                    SubStepIndex = 5
                    GoTo SAIDO
                End If
                If SubStepIndex = 5 Then
                    If Check平面劣化.Checked = True Then
                        GoTo Heimen_rekka
                    End If
                    SubStepIndex = 6
                    GoTo SAIDO
                End If
                If SubStepIndex = 6 Then
                    If Check平面壁高さ.Checked = True Then
                        GoTo Heimen_kabe_daka
                    End If
                    SubStepIndex = 7
                    GoTo SAIDO
                End If
                If SubStepIndex = 7 Then
                    If Check平面外内壁高.Checked = True Then
                        GoTo Heimen_LGS_10m
                    End If
                    SubStepIndex = 8
                    GoTo SAIDO
                End If
                If SubStepIndex <> 8 Then
                    GoTo SAIDO
                End If
                If Check面積壁長ライン図.Checked = True Then
                    GoTo Heimen_line
                End If
                ' The line diagrams are the last plan kind. Leaving here sets SubStepIndex 1 for
                ' section 7 and retries the dispatcher in this same call.
                SubStepIndex = 1
                _sheetKind = _sheetKind + 1
                GoTo SAIDO
            End If
            ' Plans unticked: if nothing after this section is ticked either, the job ends here
            ' without printing anything for this section.
            If Check水平構面.Checked = False And Check建物概要.Checked = False And Check壁仕様一覧.Checked = False And _
                   Check床面積.Checked = False And Check耐力要素.Checked = False And Check劣化度低減.Checked = False And Check必要保有耐力.Checked = False And _
                   Check注意事項.Checked = False And Check軸組Ｘ方向.Checked = False And Check軸組Ｙ方向.Checked = False And Check軸組斜め方向.Checked = False And _
                   CheckＮ値一覧.Checked = False And Check補足説明.Checked = False And Check目次印刷.Checked = False Then
                ' Nothing is left to print. The 100 values park the position fields, and
                ' _pageNumber 1 and _pageCounter 0 restart the numbering for the next job.
                ColumnIndex = 100
                _sheetKind = 100
                PartIndex = 100
                SubStepIndex = 100
                _sectionIndex = 100
                ResetMarker = 100
                SharedState.FloorPartitionDirection = 100
                _pageNumber = 1
                BatchIndex = 0
                _pageCounter = 0
                ' HasMorePages False makes this the last page of the job. No drawing call ran in
                ' this call, so the page handed to this event carries nothing.
                e.HasMorePages = False
                Exit Sub
            Else
                ' Something after the plans is ticked, so the dispatcher moves to section 7 in
                ' this same call and a page is drawn before the call ends.
                SubStepIndex = 1
                _sheetKind = _sheetKind + 1
            End If
            GoTo SAIDO
        End If
        ' With A3 plans ticked, the first five plan kinds are not drawn here, but their pages
        ' still count. _pageNumber is advanced by the pages they would take, and printing goes on
        ' with kind 6. Each per-floor kind takes Kaidate + 1 pages and 基礎 takes one. So with
        ' Kaidate 1 and 改修, 接合, 基礎 and 劣化 all ticked, the skip is 2 + 2 + 2 + 1 + 2 = 9 pages.
        If SubStepIndex = 1 Then
            ' _sheetCounts(n) holds the page number before the first page of section n + 1; here
            ' that is section 6, the plans. The index is _sheetKind - 1 in every section. It is
            ' only written while still 0, so later pages of the same section never move it.
            If _sheetCounts(5) = 0 Then _sheetCounts(5) = _pageNumber - 1
            ' The base plan always counts, one page per floor. With Kaidate 1 that is 2 pages, so
            ' a _pageNumber of 5 becomes 7 before the ticked kinds are added.
            _pageNumber = _pageNumber + SharedState.Kaidate + 1
            If Check平面改修.Checked = True Then _pageNumber = _pageNumber + SharedState.Kaidate + 1
            If Check平面接合.Checked = True Then _pageNumber = _pageNumber + SharedState.Kaidate + 1
            ' Only one page is reserved for 基礎, matching Heimen_kiso, which prints a single page
            ' whatever the floor count.
            If Check平面基礎.Checked = True Then _pageNumber = _pageNumber + 1
            If Check平面劣化.Checked = True Then _pageNumber = _pageNumber + SharedState.Kaidate + 1
            ' SubStepIndex jumps from 1 straight to 6, so indices 2 to 5 are never visited on the
            ' A3 path. Their pages exist only as the gap in _pageNumber.
            SubStepIndex = 6
        End If
        ' From here on, the A3 path uses the same kinds 6 to 8 and the same page handlers as the
        ' A4 path. Those handlers set the next SubStepIndex in the same way.
        If SubStepIndex = 6 Then
            If Check平面壁高さ.Checked = True Then
                GoTo Heimen_kabe_daka
            End If
            ' Unlike the A4 branch, an unticked kind here falls through to the GoTo SAIDO at the
            ' bottom instead of jumping at once. The retry is the same.
            SubStepIndex = 7
        ElseIf SubStepIndex = 7 Then
            If Check平面外内壁高.Checked = True Then
                GoTo Heimen_LGS_10m
            End If
            SubStepIndex = 8
        ElseIf SubStepIndex = 8 Then
            If Check面積壁長ライン図.Checked = True Then
                GoTo Heimen_line
            End If
            SubStepIndex = 1
            _sheetKind = _sheetKind + 1
        End If
        GoTo SAIDO

Kasyonaisiyou7:
        '水平構面
        If Check水平構面.Checked = True Then
            ' SubStepIndex 1 is the per-floor diaphragm plan and 2 is the list page that ends the
            ' section. Suihei_1 moves the index from 1 to 2 after the top floor.
            If SubStepIndex = 1 Then
                GoTo Suihei_1
            ElseIf SubStepIndex = 2 Then
                GoTo Suihei_2
            End If
            GoTo SAIDO
        End If
        SubStepIndex = 1
        _sheetKind = _sheetKind + 1
        GoTo SAIDO

Kasyonaisiyou8:
        '建物概要
        If Check建物概要.Checked = True Then
            ' Tatemono draws a single page and then chooses between ending the job and moving to
            ' section 9.
            GoTo Tatemono
        End If
        _sheetKind = _sheetKind + 1
        GoTo SAIDO

Kasyonaisiyou9:
        '壁仕様一覧
        If Check壁仕様一覧.Checked = True Then
            ' With neither sheet ticked, no wall list page and no damper page is printed, whatever
            ' the damper flags and the KabeYoso data say.
            If Check壁仕様１.Checked = False And Check壁仕様２.Checked = False Then
                _sheetKind = _sheetKind + 1
                GoTo SAIDO
            End If
            ' SubStepIndex 1 to 4 are the four blocks in order and 5 is the damper page. Each
            ' visit either jumps to a page or moves the index on and retries through SAIDO.
            If SubStepIndex = 1 Then
                If Check壁仕様１.Checked = True Then
                    ' The wall list is split into four blocks of ten KabeYoso rows: 0-9 and 10-19
                    ' for sheet 1 (upper and lower half), and 20-29 and 30-39 for sheet 2. A block
                    ' prints only when at least one of its rows has column 6 above 0. Empty blocks
                    ' are passed over.
                    For i = 0 To 9
                        ' The first row with column 6 above 0 ends the scan. Which row matched is
                        ' not kept; only whether any row from 0 to 9 qualifies decides whether the
                        ' upper half prints.
                        If SharedState.KabeYoso(i, 6) > 0 Then
                            GoTo Kabe1_ue
                        End If
                    Next
                    ' Sheet 1 is ticked but its upper block is empty, so the lower block is tried
                    ' on the next retry through SAIDO.
                    SubStepIndex = 2
                Else
                    ' With sheet 1 unticked, both of its blocks are skipped and the next retry
                    ' starts at the first sheet 2 block.
                    SubStepIndex = 3
                End If
            ElseIf SubStepIndex = 2 Then
                If Check壁仕様１.Checked = True Then
                    For i = 10 To 19
                        If SharedState.KabeYoso(i, 6) > 0 Then
                            GoTo Kabe1_sita
                        End If
                    Next
                    SubStepIndex = 3
                Else
                    SubStepIndex = 3
                End If
            ElseIf SubStepIndex = 3 Then
                If Check壁仕様２.Checked = True Then
                    For i = 20 To 29
                        If SharedState.KabeYoso(i, 6) > 0 Then
                            GoTo Kabe2_ue
                        End If
                    Next
                    SubStepIndex = 4
                Else
                    ' With sheet 2 unticked, both of its blocks are skipped and the next retry
                    ' goes straight to the damper step.
                    SubStepIndex = 5
                End If
            ElseIf SubStepIndex = 4 Then
                If Check壁仕様２.Checked = True Then
                    For i = 30 To 39
                        If SharedState.KabeYoso(i, 6) > 0 Then
                            GoTo Kabe2_sita
                        End If
                    Next
                    SubStepIndex = 5
                Else
                    SubStepIndex = 5
                End If
            ElseIf SubStepIndex = 5 Then
                ' SubStepIndex 5 is the damper page. It needs one of the two damper flags and also
                ' _isLeftSide or _isRightSide; otherwise the section ends here.
                If SharedState.DanperUMUchk = False And SharedState.Danper2UMUchk = False Then
                    ' Neither damper flag is set, so the section ends with no damper page, and
                    ' section 10 is tried in the same call.
                    SubStepIndex = 1
                    _sheetKind = _sheetKind + 1
                Else
                    ' The damper page also needs _isLeftSide or _isRightSide. Neither field is set
                    ' in this method, so their values come from outside it.
                    If _isLeftSide = True Or _isRightSide = True Then
                        GoTo Kabe_danper
                    End If
                    SubStepIndex = 1
                    _sheetKind = _sheetKind + 1
                End If
            End If
            GoTo SAIDO
        End If
        SubStepIndex = 1
        _sheetKind = _sheetKind + 1
        GoTo SAIDO

Kasyonaisiyou10:
        '床面積
        If Check床面積.Checked = True Then
            ' SetugoCalcDone works here as a first-entry flag. The sheet count and per-floor flags
            ' are worked out once, and later pages of this section go straight to Yuka.
            If SetugoCalcDone = True Then
                GoTo Yuka
            End If
            SetugoCalcDone = True
            ' For a Kaidate other than 1 or 2, _sheetCount stays 1. With Kaidate 0 the countdown
            ' starts at floor 1, so the section is a single Yuka page.
            _sheetCount = 1
            ' The countdown starts at the top floor, Kaidate + 1.
            _documentData = SharedState.Kaidate + 1
            If SharedState.Kaidate = 1 Then
                ' Decides whether the area tables of the two floors fit on one sheet. Each row
                ' counts 3, plus a fixed 139 (110 for Kaidate 2), against a limit of 270. For
                ' example, 20 + 15 rows give 35 * 3 + 139 = 244, one sheet; 20 + 25 rows give 274,
                ' two sheets.
                If ((SharedState.YukaMaisu(1) + SharedState.YukaMaisu(2)) * 3 + 139) <= 270 Then
                    _sheetCount = 1
                Else
                    _sheetCount = 2
                End If
            ElseIf SharedState.Kaidate = 2 Then
                ' For Kaidate 2 only floors 2 and 3 are counted: 50 rows give 50 * 3 + 110 = 260,
                ' so one sheet.
                If ((SharedState.YukaMaisu(2) + SharedState.YukaMaisu(3)) * 3 + 110) <= 270 Then
                    _sheetCount = 1
                Else
                    _sheetCount = 2
                End If
            End If
            ' Indices 0 and 1 are only cleared; only floors 2 and 3 get flags from their rows.
            ' Type 1 in column 9 sets _pageSelected and type 2 sets _floorSelected; other types
            ' set neither. A floor with no rows leaves both False.
            For i = 0 To 3
                _pageSelected(i) = False
                _floorSelected(i) = False
            Next
            For i = 1 To SharedState.YukaMaisu(2) '２階床面積
                ' A floor can end with both flags set when its rows include both type 1 and type
                ' 2. A later row never clears a flag set by an earlier one.
                If SharedState.YukaSyuturyokuData2(i, 9) = 1 Then '種別
                    _pageSelected(2) = True
                ElseIf SharedState.YukaSyuturyokuData2(i, 9) = 2 Then '種別
                    _floorSelected(2) = True
                End If
            Next i
            For i = 1 To SharedState.YukaMaisu(3) '３階床面積
                If SharedState.YukaSyuturyokuData3(i, 9) = 1 Then '種別
                    _pageSelected(3) = True
                ElseIf SharedState.YukaSyuturyokuData3(i, 9) = 2 Then '種別
                    _floorSelected(3) = True
                End If
            Next i
            ' This first visit also prints the first Yuka page, the top floor, in the same call as
            ' the counting.
            GoTo Yuka
        End If
        _sheetKind = _sheetKind + 1
        ' Clearing SetugoCalcDone on the skip path lets section 11 run its own first-entry setup,
        ' which also tests this flag.
        SetugoCalcDone = False
        GoTo SAIDO

Kasyonaisiyou11:
        '耐力要素
        If Check耐力要素.Checked = False Then
            _sheetKind = _sheetKind + 1
            ' SetugoCalcDone is also read by the hardware table setup in section 18, which runs
            ' only while the flag is False. Clearing it here keeps that setup possible when
            ' section 11 is skipped.
            SetugoCalcDone = False
            GoTo SAIDO
        End If
        ' TaiShindan 1 prints the first-diagnosis tables through Tairyoku1 and Tairyoku1_tuzuki.
        ' TaiShindan 2 uses Tairyoku2 to Tairyoku4 further down. Both start with the optional
        ' ListBox4 list pages.
        If SharedState.TaiShindan = 1 Then
            '１次診断
            If SubStepIndex = 1 Then
                ' KabeSujiHoseiChk adds list pages from ListBox4 before the tables, 15 items per
                ' page. _pageCounter is raised before each list page and must be 0 when the
                ' section starts.
                If SharedState.KabeSujiHoseiChk = True Then
                    ' Tairyoku_ListBox4 compares _pageCounter + 1 with the same rounded total to
                    ' decide whether another list page follows or SubStepIndex moves to 2.
                    _pageCounter = _pageCounter + 1
                    ' With 15 or fewer items, a single list page is drawn and Tairyoku_ListBox4
                    ' then moves to the tables. Even an empty list gets this one page, because the
                    ' total of 0 is only checked after the page is drawn.
                    If ListBox4.Items.Count <= 15 Then
                        GoTo Tairyoku_ListBox4
                    End If
                    ' Rounds the list page count up: 31 items give Fix(2.07 + 0.99) = 3 pages, and
                    ' 30 items give Fix(2.99) = 2. An item count of 15 or less always gets one
                    ' page.
                    If _pageCounter <= Fix(ListBox4.Items.Count / 15 + 0.99) Then
                        GoTo Tairyoku_ListBox4
                    End If
                    GoTo SAIDO
                End If
                ' With KabeSujiHoseiChk False there are no list pages, so the tables start in this
                ' same call, with SubStepIndex now 2.
                SubStepIndex = 2
            ElseIf SubStepIndex <> 2 Then
                GoTo SAIDO
            End If
            ' Floors 1 and 2 are skipped when the matching 非木造割増 box on maincad is ticked. The
            ' second test sees the result of the first, so with both ticked a start at floor 1
            ' goes straight to floor 3. These tests only act while _sectionIndex is 1 or 2.
            If _sectionIndex = 1 And My.Forms.maincad.Check非木造割増1.Checked = True Then
                _sectionIndex = 2
            End If
            If _sectionIndex = 2 And My.Forms.maincad.Check非木造割増2.Checked = True Then
                _sectionIndex = 3
            End If
            ' Each section starts with _sheetCount 1 and _isAlternate True, so the first floor
            ' begins with its X table. SetugoCalcDone stays True until the section ends, which
            ' keeps this step from running again between pages.
            If SetugoCalcDone = False Then
                SetugoCalcDone = True
                _sheetCount = 1
                _isAlternate = True
            End If
            ' _sheetCount carries a table that runs over more than one page. 2 sends this call to
            ' the Tairyoku1_tuzuki follow-on page, and 3 prints Tairyoku1 again with the value 4.
            ' Only 1 lets Tairyoku1 move on to the next direction or floor.
            If _sheetCount = 2 Then
                ' _sheetCount is set back to 1 before the jump. The follow-on page then ends the
                ' table and changes direction or floor, as Tairyoku1 does with 1.
                _sheetCount = 1
                GoTo Tairyoku1_tuzuki
            End If
            If _sheetCount = 3 Then
                _sheetCount = 4
                GoTo Tairyoku1
            End If
            ' _isAlternate True selects the X wall count and False the Y count.
            If _isAlternate = True Then
                ' With TairyokuKeisan 3 there is no two-page case: up to 67 walls is 1, more is 3.
                ' Otherwise up to 50 walls is 1, 51 to 67 is 2 (main page plus follow-on) and 68
                ' or more is 3. For example, 60 X walls print Tairyoku1 and then Tairyoku1_tuzuki.
                If SharedState.TairyokuKeisan = 3 Then
                    If SharedState.KabeMaisuDataX(_sectionIndex) <= 67 Then
                        _sheetCount = 1
                        GoTo Tairyoku1
                    End If
                    _sheetCount = 3
                    GoTo Tairyoku1
                End If
                If SharedState.KabeMaisuDataX(_sectionIndex) <= 50 Then
                    _sheetCount = 1
                ElseIf SharedState.KabeMaisuDataX(_sectionIndex) <= 67 Then
                    _sheetCount = 2
                Else
                    _sheetCount = 3
                End If
                GoTo Tairyoku1
            End If
            ' The Y table uses the same limits as X and reads KabeMaisuDataY for the same floor.
            ' For example, 55 Y walls give _sheetCount 2, a Tairyoku1 page and then its follow-on
            ' page.
            If SharedState.TairyokuKeisan = 3 Then
                If SharedState.KabeMaisuDataY(_sectionIndex) <= 67 Then
                    _sheetCount = 1
                Else
                    _sheetCount = 3
                End If
            ElseIf SharedState.KabeMaisuDataY(_sectionIndex) <= 50 Then
                _sheetCount = 1
            ElseIf SharedState.KabeMaisuDataY(_sectionIndex) <= 67 Then
                _sheetCount = 2
            Else
                _sheetCount = 3
            End If
            GoTo Tairyoku1
        End If
        ' Second diagnosis uses SubStepIndex 2 for the main table (Tairyoku2), 3 for its overflow
        ' pages (Tairyoku3) and 4 for the single Tairyoku4 page. The list pages at SubStepIndex 1
        ' work as in the first diagnosis.
        If SharedState.TaiShindan <> 2 Then
            GoTo SAIDO
        End If
        '２次診断
        If SubStepIndex = 1 Then
            If SharedState.KabeSujiHoseiChk = True Then
                _pageCounter = _pageCounter + 1
                If ListBox4.Items.Count <= 15 Then
                    GoTo Tairyoku_ListBox4
                End If
                If _pageCounter <= Fix(ListBox4.Items.Count / 15 + 0.99) Then
                    GoTo Tairyoku_ListBox4
                End If
                GoTo SAIDO
            End If
            SubStepIndex = 2
        ElseIf SubStepIndex <> 2 Then
            ' Any SubStepIndex other than 1 or 2 goes to the overflow and final pages.
            GoTo Tairyoku_lf3
        End If
        ' The 非木造割増 floor skips on maincad apply to the second-diagnosis tables as well, with the
        ' same order of tests.
        If _sectionIndex = 1 And My.Forms.maincad.Check非木造割増1.Checked = True Then
            _sectionIndex = 2
        End If
        If _sectionIndex = 2 And My.Forms.maincad.Check非木造割増2.Checked = True Then
            _sectionIndex = 3
        End If
        If SetugoCalcDone = False Then
            SetugoCalcDone = True
            _sheetCount = 1
            _isAlternate = True
        End If
        ' Here 2 means a second Tairyoku2 page is pending. It is printed with the value 3, so this
        ' branch is not taken again.
        If _sheetCount = 2 Then
            _sheetCount = 3
            GoTo Tairyoku2
        End If
        ' Up to 67 walls in the current direction fit one Tairyoku2 page; more need two.
        If _isAlternate = True Then
            If SharedState.KabeMaisuDataX(_sectionIndex) <= 67 Then
                ' With 67 or fewer walls, one Tairyoku2 page ends the table. Tairyoku2 then
                ' chooses between Tairyoku3 overflow pages (more than 24 walls) and the next
                ' Tairyoku2 table.
                _sheetCount = 1
                GoTo Tairyoku2
            End If
            _sheetCount = 2
            GoTo Tairyoku2
        End If
        If SharedState.KabeMaisuDataY(_sectionIndex) <= 67 Then
            _sheetCount = 1
        Else
            _sheetCount = 2
        End If
        GoTo Tairyoku2
Tairyoku_lf3:
        ' Overflow tables page the same way as the first diagnosis: 2 leads to Tairyoku3_tuzuki,
        ' and 3 prints Tairyoku3 again with the value 4.
        If SubStepIndex = 3 Then
            ' When Tairyoku2 led here, SetugoCalcDone is already True, so _isAlternate and
            ' _sectionIndex keep the direction and floor the main table was on.
            If SetugoCalcDone = False Then
                SetugoCalcDone = True
                _sheetCount = 1
                _isAlternate = True
            End If
            If _sheetCount = 2 Then
                _sheetCount = 1
                GoTo Tairyoku3_tuzuki
            End If
            If _sheetCount = 3 Then
                _sheetCount = 4
                GoTo Tairyoku3
            End If
            If _isAlternate = True Then
                ' For example, 30 X walls make Tairyoku2 send this direction here (30 is above
                ' 24), and they then fit one Tairyoku3 page with _sheetCount 1.
                If SharedState.KabeMaisuDataX(_sectionIndex) <= 50 Then
                    _sheetCount = 1
                    GoTo Tairyoku3
                End If
                If SharedState.KabeMaisuDataX(_sectionIndex) <= 67 Then
                    _sheetCount = 2
                    GoTo Tairyoku3
                End If
                _sheetCount = 3
                GoTo Tairyoku3
            End If
            ' The Y limit for one sheet is 49 walls where X uses 50, so 50 Y walls take two
            ' sheets.
            If SharedState.KabeMaisuDataY(_sectionIndex) <= 49 Then
                _sheetCount = 1
            ElseIf SharedState.KabeMaisuDataY(_sectionIndex) <= 67 Then
                _sheetCount = 2
            Else
                _sheetCount = 3
            End If
            GoTo Tairyoku3
        End If
        If SubStepIndex = 4 Then
            ' Only SubStepIndex 4 reaches Tairyoku4; any other value goes back to the dispatcher.
            GoTo Tairyoku4
        End If
        GoTo SAIDO

Kasyonaisiyou12:
        '劣化度低減
        If Check劣化度低減.Checked = True Then
            ' Rekka draws a single page and its end test starts from 必要保有耐力, the section after it.
            GoTo Rekka
        End If
        _sheetKind = _sheetKind + 1
        GoTo SAIDO

Kasyonaisiyou13:
        '必要保有耐力
        If Check必要保有耐力.Checked = True Then
            ' TaiShindan 1 gives the single Hituyo1 page. TaiShindan 2 gives one or two pages,
            ' stepped by SubStepIndex through Hituyo2_1 and Hituyo2_2.
            If SharedState.TaiShindan = 1 Then
                GoTo Hituyo1
            ElseIf SharedState.TaiShindan = 2 Then
                If SubStepIndex = 1 Then
                    GoTo Hituyo2_1
                ElseIf SubStepIndex = 2 Then
                    GoTo Hituyo2_2
                End If
            End If
            GoTo SAIDO
        End If
        _sheetKind = _sheetKind + 1
        GoTo SAIDO

Kasyonaisiyou14:
        '注意事項
        If Check注意事項.Checked = True Then
            ' Tyuui is a single page whose end test starts from the X frames.
            GoTo Tyuui
        End If
        _sheetKind = _sheetKind + 1
        GoTo SAIDO

Kasyonaisiyou15:
        '軸組図Ｘ方向
        If Check軸組Ｘ方向.Checked = True Then
            ' JikuX asks for another page with _sectionIndex 2 when it finds another axis. Each
            ' axis page therefore comes back through this entry with _sheetKind still 15.
            GoTo JikuX
        End If
        _sheetKind = _sheetKind + 1
        GoTo SAIDO

Kasyonaisiyou16:
        '軸組図Ｙ方向
        If Check軸組Ｙ方向.Checked = True Then
            ' JikuY works the same way for the Y frames, advancing XTori instead of YTori.
            GoTo JikuY
        End If
        _sheetKind = _sheetKind + 1
        GoTo SAIDO

Kasyonaisiyou17:
        '軸組図斜め方向
        If Check軸組斜め方向.Checked = True Then
            ' JikuN first prints the diagonal plan page and then one frame page per diagonal axis,
            ' in NTori order.
            GoTo JikuN
        End If
        _sheetKind = _sheetKind + 1
        GoTo SAIDO

Kasyonaisiyou18:
        '金物一覧表
        If Check平面図Ａ３.Checked = False Then
            ' A4 plans: the list (SubStepIndex 1) and then the hardware plan (SubStepIndex 2) are
            ' printed here. With both unticked, the section is skipped.
            If CheckＮ値一覧.Checked = True Then
                ' With both the list and the plan unticked, the section is passed over before the
                ' table setup, so the nine tables keep their contents.
                If Check金物一覧表.Checked = False And Check平面図金物.Checked = False Then
                    _sheetKind = _sheetKind + 1
                    GoTo SAIDO
                End If
                '初期化処理
                If SetugoCalcDone = False AndAlso SharedState.SetugoKekkaKeisanCHK = False Then
                    ' All nine 53 by 53 tables, indices 0 to 52, are blanked before the five
                    ' builders run, so no entry from an earlier run is left. This runs on each
                    ' visit while both SetugoCalcDone and SetugoKekkaKeisanCHK are False.
                    For i = 0 To 52
                        For j = 0 To 52
                            SharedState.SetugoKekka1(i, j) = ""
                            SharedState.SetugoKekka2(i, j) = ""
                            SharedState.Table3Result1(i, j) = ""
                            SharedState.Table3Result2(i, j) = ""
                            SharedState.ToshiHasira(i, j) = ""
                            SharedState.SumiHashira1(i, j) = ""
                            SharedState.SumiHashira2(i, j) = ""
                            SharedState.SetugoSiyo1(i, j) = ""
                            SharedState.SetugoSiyo2(i, j) = ""
                        Next
                    Next
                    ' The five builders run in this fixed order right after the clearing, before
                    ' any hardware page is drawn in this call.
                    BuildJunctionTables()
                    BuildResultTables()
                    CalculateResults()
                    ResolveJunctions()
                    FillKanaCounts()
                End If
                ' SubStepIndex 1 with the list ticked prints the list. Kanamono_A_kara sets
                ' SubStepIndex 2 after its last floor when the plan is ticked.
                If Check金物一覧表.Checked = True And SubStepIndex = 1 Then
                    GoTo Kanamono_A_kara
                ElseIf Check金物一覧表.Checked = False And SubStepIndex = 1 Then
                    ' With the list unticked, the plan is printed at SubStepIndex 2 in this same
                    ' call.
                    SubStepIndex = 2
                    GoTo Kanamono_Aduke
                ElseIf Check平面図金物.Checked = True And SubStepIndex = 2 Then
                    GoTo Kanamono_Aduke
                End If
                GoTo SAIDO
            End If
            ' With N値一覧 unticked, the whole hardware section is passed over, including the table
            ' setup.
            _sheetKind = _sheetKind + 1
            GoTo SAIDO
        End If
        ' A3 plans: the hardware list can still print here, but the hardware plan is only counted.
        ' Kaidate + 1 pages are added to _pageNumber, so later sections are numbered as if it had
        ' been printed.
        If CheckＮ値一覧.Checked = True Then
            If Check金物一覧表.Checked = False And Check平面図金物.Checked = False Then
                ' Neither list nor plan is ticked, so the section adds no pages and reserves no
                ' page numbers.
                _sheetKind = _sheetKind + 1
            Else
                '初期化処理
                If SetugoCalcDone = False AndAlso SharedState.SetugoKekkaKeisanCHK = False Then
                    For i = 0 To 52
                        For j = 0 To 52
                            SharedState.SetugoKekka1(i, j) = ""
                            SharedState.SetugoKekka2(i, j) = ""
                            SharedState.Table3Result1(i, j) = ""
                            SharedState.Table3Result2(i, j) = ""
                            SharedState.ToshiHasira(i, j) = ""
                            SharedState.SumiHashira1(i, j) = ""
                            SharedState.SumiHashira2(i, j) = ""
                            SharedState.SetugoSiyo1(i, j) = ""
                            SharedState.SetugoSiyo2(i, j) = ""
                        Next
                    Next
                    BuildJunctionTables()
                    BuildResultTables()
                    CalculateResults()
                    ResolveJunctions()
                    FillKanaCounts()
                End If
                If Check金物一覧表.Checked = True And SubStepIndex = 1 Then
                    GoTo Kanamono_A_kara
                ElseIf Check金物一覧表.Checked = False And SubStepIndex = 1 Then
                    ' With the list unticked, the reserved plan pages start right after the last
                    ' printed page. With _pageNumber 12 and Kaidate 1, 11 is recorded and the
                    ' counter moves to 14.
                    If _sheetCounts(17) = 0 Then _sheetCounts(17) = _pageNumber - 1
                    _pageNumber = _pageNumber + SharedState.Kaidate + 1
                    ' _sheetKind moves on while SubStepIndex stays 1, and the dispatcher continues
                    ' in this same call.
                    _sheetKind = _sheetKind + 1
                ElseIf Check平面図金物.Checked = True And SubStepIndex = 2 Then
                    ' Reached after Kanamono_A_kara's last floor set SubStepIndex 2. The list has
                    ' already recorded _sheetCounts(17), so only the plan's Kaidate + 1 pages are
                    ' added here.
                    If _sheetCounts(17) = 0 Then _sheetCounts(17) = _pageNumber - 1
                    _pageNumber = _pageNumber + SharedState.Kaidate + 1
                    ' When 補足説明 or 目次印刷 follows, the next section is chosen in this same call.
                    If Check補足説明.Checked = True Or Check目次印刷.Checked = True Then
                        _sheetKind = _sheetKind + 1
                    Else
                        ' With nothing after this section ticked, the job ends here and the
                        ' position fields are set to 1 rather than 100.
                        ColumnIndex = 1
                        _sheetKind = 1
                        PartIndex = 1
                        SubStepIndex = 1
                        _sectionIndex = 1
                        ResetMarker = 1
                        SharedState.FloorPartitionDirection = 1
                        _pageNumber = 1
                        _pageCounter = 0
                        e.HasMorePages = False
                        Exit Sub
                    End If
                End If
            End If
        Else
            _sheetKind = _sheetKind + 1
        End If
        GoTo SAIDO

Kasyonaisiyou19:
        '補足説明
        If Check補足説明.Checked = True Then
            ' Hosoku prints one page and then decides by itself between ending the job and going
            ' on to the contents page.
            GoTo Hosoku
        End If
        ' With 補足説明 and 目次印刷 both unticked, the job ends here with nothing drawn in this call.
        If Check目次印刷.Checked = False Then
            ColumnIndex = 100
            _sheetKind = 100
            PartIndex = 100
            SubStepIndex = 100
            _sectionIndex = 100
            ResetMarker = 100
            SharedState.FloorPartitionDirection = 100
            _pageNumber = 1
            BatchIndex = 0
            _pageCounter = 0
            e.HasMorePages = False
            Exit Sub
        End If
        ' _endPage becomes the largest recorded start page in _sheetCounts(1) to (30); entries of
        ' 0 belong to sections that were not printed. For example, entries 0, 4 and 9 give 9. The
        ' contents page is printed only when this differs from _startPage; otherwise the job ends
        ' here.
        _endPage = 0
        For k = 1 To 30
            If Val(_sheetCounts(k)) > 0 And _endPage < Val(_sheetCounts(k)) Then
                _endPage = Val(_sheetCounts(k))
            End If
        Next
        ' _startPage is not set in this method. The comparison uses whatever value it holds for
        ' this job.
        If _startPage <> _endPage Then
            ' Moving to section 20 prints the contents page in this same call.
            _sheetKind = _sheetKind + 1
        Else
            ColumnIndex = 100
            _sheetKind = 100
            PartIndex = 100
            SubStepIndex = 100
            _sectionIndex = 100
            ResetMarker = 100
            SharedState.FloorPartitionDirection = 100
            _pageNumber = 1
            _pageCounter = 0
            e.HasMorePages = False
            Exit Sub
        End If
        GoTo SAIDO

Kasyonaisiyou20:
        '目次
        If Check目次印刷.Checked = True Then
            ' Mokuji_A3zu draws the contents page and always ends the job. Every path that prints
            ' it comes through this entry.
            GoTo Mokuji_A3zu
        End If
        _pageNumber = 1
        _pageCounter = 0
        e.HasMorePages = False
        GoTo SAIDO

Hyousi1:
        ' DrawCoverPage draws into this call's page. The tests after it only choose what the next
        ' call prints.
        DrawCoverPage(e.Graphics)
        ' After the cover, the job ends at once when no other section and no contents page is
        ' ticked. Each later page handler repeats this test using only the sections that follow
        ' it.
        If Check総合評価.Checked = False And Check建物概要調査.Checked = False And Check聞取調査.Checked = False And Check伝統老朽度.Checked = False And _
                       Check平面図.Checked = False And Check水平構面.Checked = False And Check建物概要.Checked = False And Check壁仕様一覧.Checked = False And _
                       Check床面積.Checked = False And Check耐力要素.Checked = False And Check劣化度低減.Checked = False And Check必要保有耐力.Checked = False And _
                       Check注意事項.Checked = False And Check軸組Ｘ方向.Checked = False And Check軸組Ｙ方向.Checked = False And Check軸組斜め方向.Checked = False And _
                       CheckＮ値一覧.Checked = False And Check補足説明.Checked = False And Check目次印刷.Checked = False Then
            ColumnIndex = 100
            _sheetKind = 100
            PartIndex = 100
            SubStepIndex = 100
            _sectionIndex = 100
            ResetMarker = 100
            SharedState.FloorPartitionDirection = 100
            _pageNumber = 1
            BatchIndex = 0
            _pageCounter = 0
            e.HasMorePages = False
            Exit Sub
        End If
        ' A contents page right after the cover is printed as SubStepIndex 2 of this section;
        ' otherwise the job moves on to section 2.
        If Check目次印刷.Checked = False Then
            ' Without a contents page, the next call starts at section 2 with SubStepIndex still
            ' 1.
            _sheetKind = _sheetKind + 1
        Else
            SubStepIndex = 2
        End If
        ' Returning with HasMorePages True is what makes the PrintDocument raise PrintPage again
        ' for the next page.
        e.HasMorePages = True
        Exit Sub
Hyousi2:
        '印鑑省略あり
        DrawSealOmittedCover(e.Graphics)
        ' This is the same end test as Hyousi1; only the cover layout differs.
        If Check総合評価.Checked = False And Check建物概要調査.Checked = False And Check聞取調査.Checked = False And Check伝統老朽度.Checked = False And _
                       Check平面図.Checked = False And Check水平構面.Checked = False And Check建物概要.Checked = False And Check壁仕様一覧.Checked = False And _
                       Check床面積.Checked = False And Check耐力要素.Checked = False And Check劣化度低減.Checked = False And Check必要保有耐力.Checked = False And _
                       Check注意事項.Checked = False And Check軸組Ｘ方向.Checked = False And Check軸組Ｙ方向.Checked = False And Check軸組斜め方向.Checked = False And _
                       CheckＮ値一覧.Checked = False And Check補足説明.Checked = False And Check目次印刷.Checked = False Then
            ColumnIndex = 100
            _sheetKind = 100
            PartIndex = 100
            SubStepIndex = 100
            _sectionIndex = 100
            ResetMarker = 100
            SharedState.FloorPartitionDirection = 100
            _pageNumber = 1
            BatchIndex = 0
            _pageCounter = 0
            e.HasMorePages = False
            Exit Sub
        End If
        If Check目次印刷.Checked = False Then
            _sheetKind = _sheetKind + 1
        Else
            SubStepIndex = 2
        End If
        e.HasMorePages = True
        Exit Sub
Hyousi_2nobori:
        ' This cover is drawn for HokokusyoBango 4. The end test and the next-page choice match
        ' the other two covers.
        DrawDiagnosisPage(e.Graphics)
        If Check総合評価.Checked = False And Check建物概要調査.Checked = False And Check聞取調査.Checked = False And Check伝統老朽度.Checked = False And _
                       Check平面図.Checked = False And Check水平構面.Checked = False And Check建物概要.Checked = False And Check壁仕様一覧.Checked = False And _
                       Check床面積.Checked = False And Check耐力要素.Checked = False And Check劣化度低減.Checked = False And Check必要保有耐力.Checked = False And _
                       Check注意事項.Checked = False And Check軸組Ｘ方向.Checked = False And Check軸組Ｙ方向.Checked = False And Check軸組斜め方向.Checked = False And _
                       CheckＮ値一覧.Checked = False And Check補足説明.Checked = False And Check目次印刷.Checked = False Then
            ColumnIndex = 100
            _sheetKind = 100
            PartIndex = 100
            SubStepIndex = 100
            _sectionIndex = 100
            ResetMarker = 100
            SharedState.FloorPartitionDirection = 100
            _pageNumber = 1
            BatchIndex = 0
            _pageCounter = 0
            e.HasMorePages = False
            Exit Sub
        End If
        If Check目次印刷.Checked = False Then
            _sheetKind = _sheetKind + 1
        Else
            SubStepIndex = 2
        End If
        e.HasMorePages = True
        Exit Sub
Hyousi_mokuji:
        '目次
        DrawTableOfContentsPage(e.Graphics)
        If Check総合評価.Checked = False And Check建物概要調査.Checked = False And Check聞取調査.Checked = False And Check伝統老朽度.Checked = False And _
                       Check平面図.Checked = False And Check水平構面.Checked = False And Check建物概要.Checked = False And Check壁仕様一覧.Checked = False And _
                       Check床面積.Checked = False And Check耐力要素.Checked = False And Check劣化度低減.Checked = False And Check必要保有耐力.Checked = False And _
                       Check注意事項.Checked = False And Check軸組Ｘ方向.Checked = False And Check軸組Ｙ方向.Checked = False And Check軸組斜め方向.Checked = False And _
                       CheckＮ値一覧.Checked = False And Check補足説明.Checked = False And Check目次印刷.Checked = False Then
            ColumnIndex = 100
            _sheetKind = 100
            PartIndex = 100
            SubStepIndex = 100
            _sectionIndex = 100
            ResetMarker = 100
            SharedState.FloorPartitionDirection = 100
            _pageNumber = 1
            _pageCounter = 0
            e.HasMorePages = False
            Exit Sub
        End If
        ' After the contents page, the next call starts section 2 at its first page.
        _sheetKind = _sheetKind + 1
        SubStepIndex = 1
        e.HasMorePages = True
        Exit Sub
IKkatu_2:
        '総合評価
        DrawGeneralEvaluationPage(e.Graphics)
        ' The section start is recorded between the header call and the body call. Every section
        ' follows this order.
        If _sheetCounts(1) = 0 Then _sheetCounts(1) = _pageNumber - 1
        DrawGeneralOverallEvaluation(e.Graphics)
        If Check建物概要調査.Checked = False And Check聞取調査.Checked = False And Check伝統老朽度.Checked = False And _
                       Check平面図.Checked = False And Check水平構面.Checked = False And Check建物概要.Checked = False And Check壁仕様一覧.Checked = False And _
                       Check床面積.Checked = False And Check耐力要素.Checked = False And Check劣化度低減.Checked = False And Check必要保有耐力.Checked = False And _
                       Check注意事項.Checked = False And Check軸組Ｘ方向.Checked = False And Check軸組Ｙ方向.Checked = False And Check軸組斜め方向.Checked = False And _
                       CheckＮ値一覧.Checked = False And Check補足説明.Checked = False And Check目次印刷.Checked = False Then
            ColumnIndex = 100
            _sheetKind = 100
            PartIndex = 100
            SubStepIndex = 100
            _sectionIndex = 100
            ResetMarker = 100
            SharedState.FloorPartitionDirection = 100
            _pageNumber = 1
            BatchIndex = 0
            _pageCounter = 0
            e.HasMorePages = False
            Exit Sub
        End If
        SubStepIndex = 1
        _sheetKind = _sheetKind + 1
        e.HasMorePages = True
        Exit Sub
NItoukei_2:
        DrawPreciseEvaluationPage(e.Graphics)
        ' Only NItoukei_2 records the section start; the two pages after it belong to the same
        ' section.
        If _sheetCounts(1) = 0 Then _sheetCounts(1) = _pageNumber - 1
        DrawPreciseOverallEvaluation(e.Graphics)
        ' The three TaiShindan 2 pages always print together: NItoukei_2 sets 2, NItoukei_3 sets
        ' 3, and only NItoukei_4 runs the end test.
        SubStepIndex = 2
        e.HasMorePages = True
        Exit Sub
NItoukei_3:
        DrawGroundFoundationFrame(e.Graphics)
        DrawGroundFoundationPage(e.Graphics)
        SubStepIndex = 3
        e.HasMorePages = True
        Exit Sub
NItoukei_4:
        DrawPreciseScorePage(e.Graphics)
        DrawPreciseScoreTable(e.Graphics)
        If Check建物概要調査.Checked = False And Check聞取調査.Checked = False And Check伝統老朽度.Checked = False And _
                      Check平面図.Checked = False And Check水平構面.Checked = False And Check建物概要.Checked = False And Check壁仕様一覧.Checked = False And _
                      Check床面積.Checked = False And Check耐力要素.Checked = False And Check劣化度低減.Checked = False And Check必要保有耐力.Checked = False And _
                      Check注意事項.Checked = False And Check軸組Ｘ方向.Checked = False And Check軸組Ｙ方向.Checked = False And Check軸組斜め方向.Checked = False And _
                      CheckＮ値一覧.Checked = False And Check補足説明.Checked = False And Check目次印刷.Checked = False Then
            ColumnIndex = 100
            _sheetKind = 100
            PartIndex = 100
            SubStepIndex = 100
            _sectionIndex = 100
            ResetMarker = 100
            SharedState.FloorPartitionDirection = 100
            _pageNumber = 1
            BatchIndex = 0
            _pageCounter = 0
            e.HasMorePages = False
            Exit Sub
        End If
        SubStepIndex = 1
        _sheetKind = _sheetKind + 1
        e.HasMorePages = True
        Exit Sub
AtoB_shindan_A:
        '建物概要調査Ａ
        DrawBuildingSurveyAPage(e.Graphics)
        If _sheetCounts(2) = 0 Then _sheetCounts(2) = _pageNumber - 1
        DrawBuildingSurveySheetA(e.Graphics)
        ' With sheet B ticked, the next call prints it as SubStepIndex 2 of the same section.
        If Check建物概要調査Ｂ.Checked = False Then
            ' With sheet B unticked this is the last page of the section, so the job either ends
            ' or moves to section 4.
            If Check聞取調査.Checked = False And Check伝統老朽度.Checked = False And _
            Check平面図.Checked = False And Check水平構面.Checked = False And Check建物概要.Checked = False And Check壁仕様一覧.Checked = False And _
            Check床面積.Checked = False And Check耐力要素.Checked = False And Check劣化度低減.Checked = False And Check必要保有耐力.Checked = False And _
            Check注意事項.Checked = False And Check軸組Ｘ方向.Checked = False And Check軸組Ｙ方向.Checked = False And Check軸組斜め方向.Checked = False And _
            CheckＮ値一覧.Checked = False And Check補足説明.Checked = False And Check目次印刷.Checked = False Then
                ColumnIndex = 100
                _sheetKind = 100
                PartIndex = 100
                SubStepIndex = 100
                _sectionIndex = 100
                ResetMarker = 100
                SharedState.FloorPartitionDirection = 100
                _pageNumber = 1
                BatchIndex = 0
                _pageCounter = 0
                e.HasMorePages = False
                Exit Sub
            Else
                SubStepIndex = 1
                _sheetKind = _sheetKind + 1
                e.HasMorePages = True
                Exit Sub
            End If
        Else
            SubStepIndex = 2
        End If
        e.HasMorePages = True
        Exit Sub
AtoB_shindan_B:
        '建物概要調査Ｂ
        DrawBuildingSurveyBPage(e.Graphics)
        ' The section start is recorded here only when sheet A is unticked; otherwise sheet A has
        ' already recorded it.
        If Check建物概要調査Ａ.Checked = False And _sheetCounts(2) = 0 Then _sheetCounts(2) = _pageNumber - 1
        DrawBuildingSurveySheetB(e.Graphics)
        If Check聞取調査.Checked = False And Check伝統老朽度.Checked = False And _
                            Check平面図.Checked = False And Check水平構面.Checked = False And Check建物概要.Checked = False And Check壁仕様一覧.Checked = False And _
                            Check床面積.Checked = False And Check耐力要素.Checked = False And Check劣化度低減.Checked = False And Check必要保有耐力.Checked = False And _
                            Check注意事項.Checked = False And Check軸組Ｘ方向.Checked = False And Check軸組Ｙ方向.Checked = False And Check軸組斜め方向.Checked = False And _
                            CheckＮ値一覧.Checked = False And Check補足説明.Checked = False And Check目次印刷.Checked = False Then
            ColumnIndex = 100
            _sheetKind = 100
            PartIndex = 100
            SubStepIndex = 100
            _sectionIndex = 100
            ResetMarker = 100
            SharedState.FloorPartitionDirection = 100
            _pageNumber = 1
            BatchIndex = 0
            _pageCounter = 0
            e.HasMorePages = False
            Exit Sub
        End If
        SubStepIndex = 1
        _sheetKind = _sheetKind + 1
        e.HasMorePages = True
        Exit Sub
Kikitori:
        '聞取調査票
        DrawInterviewPage(e.Graphics)
        ' Kikitori records section 4 as _sheetCounts(3), keeping the index at _sheetKind - 1.
        If _sheetCounts(3) = 0 Then _sheetCounts(3) = _pageNumber - 1
        DrawForm(e.Graphics)
        If Check伝統老朽度.Checked = False And _
                       Check平面図.Checked = False And Check水平構面.Checked = False And Check建物概要.Checked = False And Check壁仕様一覧.Checked = False And _
                       Check床面積.Checked = False And Check耐力要素.Checked = False And Check劣化度低減.Checked = False And Check必要保有耐力.Checked = False And _
                       Check注意事項.Checked = False And Check軸組Ｘ方向.Checked = False And Check軸組Ｙ方向.Checked = False And Check軸組斜め方向.Checked = False And _
                       CheckＮ値一覧.Checked = False And Check補足説明.Checked = False And Check目次印刷.Checked = False Then
            ColumnIndex = 100
            _sheetKind = 100
            PartIndex = 100
            SubStepIndex = 100
            _sectionIndex = 100
            ResetMarker = 100
            SharedState.FloorPartitionDirection = 100
            _pageNumber = 1
            BatchIndex = 0
            _pageCounter = 0
            e.HasMorePages = False
            Exit Sub
        End If
        SubStepIndex = 1
        _sheetKind = _sheetKind + 1
        e.HasMorePages = True
        Exit Sub
Rokyudo:
        '伝統老朽度
        DrawTraditionalAgingPage(e.Graphics)
        If _sheetCounts(4) = 0 Then _sheetCounts(4) = _pageNumber - 1
        DrawTraditionalAgingSheet(e.Graphics)
        ' With A3 plans, the plan section always runs from kind 6 (see Kasyonaisiyou6), so the
        ' plan box itself is left out of the test below.
        If Check平面図Ａ３.Checked = True Then
            If Check水平構面.Checked = False And Check建物概要.Checked = False And Check壁仕様一覧.Checked = False And _
                   Check床面積.Checked = False And Check耐力要素.Checked = False And Check劣化度低減.Checked = False And Check必要保有耐力.Checked = False And _
                   Check注意事項.Checked = False And Check軸組Ｘ方向.Checked = False And Check軸組Ｙ方向.Checked = False And Check軸組斜め方向.Checked = False And _
                   CheckＮ値一覧.Checked = False And Check補足説明.Checked = False And Check目次印刷.Checked = False Then
                ColumnIndex = 100
                _sheetKind = 100
                PartIndex = 100
                SubStepIndex = 100
                _sectionIndex = 100
                ResetMarker = 100
                SharedState.FloorPartitionDirection = 100
                _pageNumber = 1
                BatchIndex = 0
                _pageCounter = 0
                e.HasMorePages = False
                Exit Sub
            End If
            ' With A3 plans, section 6 runs next even when Check平面図 is unticked, and it reserves
            ' the page numbers of the plan kinds it does not draw.
            SubStepIndex = 1
            _sheetKind = _sheetKind + 1
            e.HasMorePages = True
            Exit Sub
        End If
        If Check平面図.Checked = False And Check水平構面.Checked = False And Check建物概要.Checked = False And Check壁仕様一覧.Checked = False And _
               Check床面積.Checked = False And Check耐力要素.Checked = False And Check劣化度低減.Checked = False And Check必要保有耐力.Checked = False And _
               Check注意事項.Checked = False And Check軸組Ｘ方向.Checked = False And Check軸組Ｙ方向.Checked = False And Check軸組斜め方向.Checked = False And _
               CheckＮ値一覧.Checked = False And Check補足説明.Checked = False And Check目次印刷.Checked = False Then
            ColumnIndex = 100
            _sheetKind = 100
            PartIndex = 100
            SubStepIndex = 100
            _sectionIndex = 100
            ResetMarker = 100
            SharedState.FloorPartitionDirection = 100
            _pageNumber = 1
            BatchIndex = 0
            _pageCounter = 0
            e.HasMorePages = False
        Else
            SubStepIndex = 1
            _sheetKind = _sheetKind + 1
            e.HasMorePages = True
        End If
        Exit Sub
Heimen_1:
        '平面図
        DrawHeaderFooter(e.Graphics)
        ' The entry is 0 only on the first floor's page, so the plan section start is recorded
        ' there and nowhere later in the section.
        If _sheetCounts(5) = 0 Then _sheetCounts(5) = _pageNumber - 1
        DrawDiagramSheet(e.Graphics)
        DrawPlot(e.Graphics)
        PaintRoomShapesWithNames(e.Graphics)
        DrawCadLines(e.Graphics)
        DrawCadShapes(e.Graphics)
        DrawCenterMarkers(e.Graphics)
        DrawCircleMarkers(e.Graphics)
        DrawPlanMarks(e.Graphics)
        ' KanaKeisanCHK 1 adds the axis labels. Every plan page below repeats this test just
        ' before ApplyPanelOffset.
        If SharedState.KanaKeisanCHK = 1 Then
            DrawAxisLabels(e.Graphics)
        End If
        ' ApplyPanelOffset comes after all the drawing calls on every plan-style page in this
        ' method.
        ApplyPanelOffset(e.Graphics)
        ' One plan page per floor, _sectionIndex 1 to Kaidate + 1. After the last floor, the next
        ' plan kind follows only if a later kind is ticked; otherwise the plan section ends.
        If _sectionIndex = SharedState.Kaidate + 1 Then
            ' Every later plan kind is checked here, so an unticked 改修 with a ticked later kind
            ' still continues inside the plan section.
            If Check平面改修.Checked = False And Check平面接合.Checked = False And Check平面基礎.Checked = False And Check平面劣化.Checked = False And _
                   Check平面壁高さ.Checked = False And Check平面外内壁高.Checked = False And Check面積壁長ライン図.Checked = False Then
                ' _sectionIndex goes back to 1 before the end test, so whichever section follows
                ' starts at the first floor.
                _sectionIndex = 1
                If Check水平構面.Checked = False And Check建物概要.Checked = False And Check壁仕様一覧.Checked = False And _
                       Check床面積.Checked = False And Check耐力要素.Checked = False And Check劣化度低減.Checked = False And Check必要保有耐力.Checked = False And _
                       Check注意事項.Checked = False And Check軸組Ｘ方向.Checked = False And Check軸組Ｙ方向.Checked = False And Check軸組斜め方向.Checked = False And _
                       CheckＮ値一覧.Checked = False And Check補足説明.Checked = False And Check目次印刷.Checked = False Then
                    ColumnIndex = 100
                    _sheetKind = 100
                    PartIndex = 100
                    SubStepIndex = 100
                    _sectionIndex = 100
                    ResetMarker = 100
                    SharedState.FloorPartitionDirection = 100
                    _pageNumber = 1
                    BatchIndex = 0
                    _pageCounter = 0
                    e.HasMorePages = False
                    Exit Sub
                End If
                SubStepIndex = 1
                _sheetKind = _sheetKind + 1
                e.HasMorePages = True
                Exit Sub
            End If
            _sectionIndex = 1
            ' SubStepIndex 2 is set even when 改修 is unticked; the dispatcher passes over unticked
            ' kinds.
            SubStepIndex = 2
            e.HasMorePages = True
            Exit Sub
        End If
        ' With Kaidate 1 there are floors 1 and 2. The first call draws floor 1 and sets 2; the
        ' second draws floor 2 and leaves the floor loop.
        _sectionIndex = _sectionIndex + 1
        e.HasMorePages = True
        Exit Sub
Heimen_kaisyu:
        '平面改修
        DrawRetrofitOrA3BasePlanPage(e.Graphics)
        DrawRetrofitPlanHeading(e.Graphics)
        DrawPlot(e.Graphics)
        PaintRoomShapesWithNames(e.Graphics)
        DrawCadLines(e.Graphics)
        DrawCadShapes(e.Graphics)
        DrawCenterMarkers(e.Graphics)
        DrawCircleMarkers(e.Graphics)
        DrawPlanMarks(e.Graphics)
        If SharedState.KanaKeisanCHK = 1 Then
            DrawAxisLabels(e.Graphics)
        End If
        ApplyPanelOffset(e.Graphics)
        If _sectionIndex = SharedState.Kaidate + 1 Then
            ' Only the kinds after 改修 are checked here, because the retrofit plan itself is the
            ' page just drawn.
            If Check平面接合.Checked = False And Check平面基礎.Checked = False And Check平面劣化.Checked = False And _
                   Check平面壁高さ.Checked = False And Check平面外内壁高.Checked = False And Check面積壁長ライン図.Checked = False Then
                _sectionIndex = 1
                If Check水平構面.Checked = False And Check建物概要.Checked = False And Check壁仕様一覧.Checked = False And _
                       Check床面積.Checked = False And Check耐力要素.Checked = False And Check劣化度低減.Checked = False And Check必要保有耐力.Checked = False And _
                       Check注意事項.Checked = False And Check軸組Ｘ方向.Checked = False And Check軸組Ｙ方向.Checked = False And Check軸組斜め方向.Checked = False And _
                       CheckＮ値一覧.Checked = False And Check補足説明.Checked = False And Check目次印刷.Checked = False Then
                    ColumnIndex = 100
                    _sheetKind = 100
                    PartIndex = 100
                    SubStepIndex = 100
                    _sectionIndex = 100
                    ResetMarker = 100
                    SharedState.FloorPartitionDirection = 100
                    _pageNumber = 1
                    BatchIndex = 0
                    _pageCounter = 0
                    e.HasMorePages = False
                    Exit Sub
                End If
                SubStepIndex = 1
                _sheetKind = _sheetKind + 1
                e.HasMorePages = True
                Exit Sub
            End If
            _sectionIndex = 1
            ' SubStepIndex 3 is the 接合 kind. If it is unticked, the dispatcher moves on to the
            ' next ticked kind on the next call.
            SubStepIndex = 3
            e.HasMorePages = True
            Exit Sub
        End If
        _sectionIndex = _sectionIndex + 1
        e.HasMorePages = True
        Exit Sub
Heimen_setugo:
        '平面接合
        DrawJointPlanPage(e.Graphics)
        DrawJointPlanTitle(e.Graphics)
        DrawPlot(e.Graphics)
        PaintRoomShapesWithNames(e.Graphics)
        DrawCadLines(e.Graphics)
        DrawCadShapes(e.Graphics)
        DrawCenterMarkers(e.Graphics)
        DrawCircleMarkers(e.Graphics)
        DrawPlanMarks(e.Graphics)
        If SharedState.KanaKeisanCHK = 1 Then
            DrawAxisLabels(e.Graphics)
        End If
        ApplyPanelOffset(e.Graphics)
        If _sectionIndex = SharedState.Kaidate + 1 Then
            ' Only 基礎 and the kinds after it are checked before leaving the plan section from 接合.
            If Check平面基礎.Checked = False And Check平面劣化.Checked = False And _
                   Check平面壁高さ.Checked = False And Check平面外内壁高.Checked = False And Check面積壁長ライン図.Checked = False Then
                _sectionIndex = 1
                If Check水平構面.Checked = False And Check建物概要.Checked = False And Check壁仕様一覧.Checked = False And _
                       Check床面積.Checked = False And Check耐力要素.Checked = False And Check劣化度低減.Checked = False And Check必要保有耐力.Checked = False And _
                       Check注意事項.Checked = False And Check軸組Ｘ方向.Checked = False And Check軸組Ｙ方向.Checked = False And Check軸組斜め方向.Checked = False And _
                       CheckＮ値一覧.Checked = False And Check補足説明.Checked = False And Check目次印刷.Checked = False Then
                    ColumnIndex = 100
                    _sheetKind = 100
                    PartIndex = 100
                    SubStepIndex = 100
                    _sectionIndex = 100
                    ResetMarker = 100
                    SharedState.FloorPartitionDirection = 100
                    _pageNumber = 1
                    BatchIndex = 0
                    _pageCounter = 0
                    e.HasMorePages = False
                    Exit Sub
                End If
                SubStepIndex = 1
                _sheetKind = _sheetKind + 1
                e.HasMorePages = True
                Exit Sub
            End If
            _sectionIndex = 1
            SubStepIndex = 4
            e.HasMorePages = True
            Exit Sub
        End If
        _sectionIndex = _sectionIndex + 1
        e.HasMorePages = True
        Exit Sub
Heimen_kiso:
        '平面基礎
        DrawFoundationPlanPage(e.Graphics)
        ' The foundation plan is a single page drawn with _sectionIndex 1, whatever the floor
        ' count.
        _sectionIndex = 1
        DrawLayoutWithDanper(e.Graphics)
        DrawPlot(e.Graphics)
        PaintRoomShapesWithNames(e.Graphics)
        DrawCadLines(e.Graphics)
        DrawCadShapes(e.Graphics)
        DrawCenterMarkers(e.Graphics)
        DrawCircleMarkers(e.Graphics)
        DrawPlanMarks(e.Graphics)
        If SharedState.KanaKeisanCHK = 1 Then
            DrawAxisLabels(e.Graphics)
        End If
        ApplyPanelOffset(e.Graphics)
        ' There is no floor test here: the single foundation page is always the last page of its
        ' kind.
        If Check平面劣化.Checked = False And Check平面壁高さ.Checked = False And Check平面外内壁高.Checked = False And Check面積壁長ライン図.Checked = False Then
            _sectionIndex = 1
            If Check水平構面.Checked = False And Check建物概要.Checked = False And Check壁仕様一覧.Checked = False And _
                   Check床面積.Checked = False And Check耐力要素.Checked = False And Check劣化度低減.Checked = False And Check必要保有耐力.Checked = False And _
                   Check注意事項.Checked = False And Check軸組Ｘ方向.Checked = False And Check軸組Ｙ方向.Checked = False And Check軸組斜め方向.Checked = False And _
                   CheckＮ値一覧.Checked = False And Check補足説明.Checked = False And Check目次印刷.Checked = False Then
                ColumnIndex = 100
                _sheetKind = 100
                PartIndex = 100
                SubStepIndex = 100
                _sectionIndex = 100
                ResetMarker = 100
                SharedState.FloorPartitionDirection = 100
                _pageNumber = 1
                BatchIndex = 0
                _pageCounter = 0
                e.HasMorePages = False
                Exit Sub
            End If
            SubStepIndex = 1
            _sheetKind = _sheetKind + 1
            e.HasMorePages = True
            Exit Sub
        End If
        _sectionIndex = 1
        SubStepIndex = 5
        e.HasMorePages = True
        Exit Sub
Heimen_rekka:
        '平面劣化
        DrawPlanPageFrame(e.Graphics)
        DrawSectionHeader(e.Graphics)
        DrawPlot(e.Graphics)
        PaintRoomShapesWithNames(e.Graphics)
        DrawCadLines(e.Graphics)
        DrawCadShapes(e.Graphics)
        DrawCenterMarkers(e.Graphics)
        DrawCircleMarkers(e.Graphics)
        DrawPlanMarks(e.Graphics)
        If SharedState.KanaKeisanCHK = 1 Then
            DrawAxisLabels(e.Graphics)
        End If
        ApplyPanelOffset(e.Graphics)
        If _sectionIndex = SharedState.Kaidate + 1 Then
            If Check平面壁高さ.Checked = False And Check平面外内壁高.Checked = False And Check面積壁長ライン図.Checked = False Then
                _sectionIndex = 1
                If Check水平構面.Checked = False And Check建物概要.Checked = False And Check壁仕様一覧.Checked = False And _
                       Check床面積.Checked = False And Check耐力要素.Checked = False And Check劣化度低減.Checked = False And Check必要保有耐力.Checked = False And _
                       Check注意事項.Checked = False And Check軸組Ｘ方向.Checked = False And Check軸組Ｙ方向.Checked = False And Check軸組斜め方向.Checked = False And _
                       CheckＮ値一覧.Checked = False And Check補足説明.Checked = False And Check目次印刷.Checked = False Then
                    ColumnIndex = 100
                    _sheetKind = 100
                    PartIndex = 100
                    SubStepIndex = 100
                    _sectionIndex = 100
                    ResetMarker = 100
                    SharedState.FloorPartitionDirection = 100
                    _pageNumber = 1
                    BatchIndex = 0
                    _pageCounter = 0
                    e.HasMorePages = False
                    Exit Sub
                End If
                SubStepIndex = 1
                _sheetKind = _sheetKind + 1
                e.HasMorePages = True
                Exit Sub
            End If
            _sectionIndex = 1
            ' Kind 6 is the wall-height plan, which adds a height test per floor after the first.
            SubStepIndex = 6
            e.HasMorePages = True
            Exit Sub
        End If
        _sectionIndex = _sectionIndex + 1
        e.HasMorePages = True
        Exit Sub
Heimen_kabe_daka:
        '平面壁高さ
        DrawPlanPageFrame(e.Graphics)
        DrawWallHeightPlanHeading(e.Graphics)
        DrawPlot(e.Graphics)
        PaintRoomShapesWithNames(e.Graphics)
        DrawCadLines(e.Graphics)
        DrawCadShapes(e.Graphics)
        DrawCenterMarkers(e.Graphics)
        DrawCircleMarkers(e.Graphics)
        DrawPlanMarks(e.Graphics)
        If SharedState.KanaKeisanCHK = 1 Then
            DrawAxisLabels(e.Graphics)
        End If
        ApplyPanelOffset(e.Graphics)
        ' The top-floor test runs before the height test, so the top floor ends this kind whatever
        ' its 構造横階高.
        If _sectionIndex = SharedState.Kaidate + 1 Then
            If Check平面外内壁高.Checked = False And Check面積壁長ライン図.Checked = False Then
                _sectionIndex = 1
                If Check水平構面.Checked = False And Check建物概要.Checked = False And Check壁仕様一覧.Checked = False And _
                       Check床面積.Checked = False And Check耐力要素.Checked = False And Check劣化度低減.Checked = False And Check必要保有耐力.Checked = False And _
                       Check注意事項.Checked = False And Check軸組Ｘ方向.Checked = False And Check軸組Ｙ方向.Checked = False And Check軸組斜め方向.Checked = False And _
                       CheckＮ値一覧.Checked = False And Check補足説明.Checked = False And Check目次印刷.Checked = False Then
                    ColumnIndex = 100
                    _sheetKind = 100
                    PartIndex = 100
                    SubStepIndex = 100
                    _sectionIndex = 100
                    ResetMarker = 100
                    SharedState.FloorPartitionDirection = 100
                    _pageNumber = 1
                    BatchIndex = 0
                    _pageCounter = 0
                    e.HasMorePages = False
                    Exit Sub
                End If
                SubStepIndex = 1
                _sheetKind = _sheetKind + 1
                e.HasMorePages = True
                Exit Sub
            End If
            _sectionIndex = 1
            SubStepIndex = 7
            e.HasMorePages = True
            Exit Sub
        End If
        _sectionIndex = _sectionIndex + 1
        ' After the first floor, a floor gets a wall-height page only when its 構造横階高 is above 3.2.
        ' The first floor that is not ends this plan kind, so floors above it are not checked even
        ' if they would qualify.
        If SharedState.構造横階高(_sectionIndex) > 3.2 Then
            ' For example, with Kaidate 2 and 構造横階高 of 3.5 for floor 2 and 3.0 for floor 3, floors
            ' 1 and 2 print and floor 3 does not.
            e.HasMorePages = True
        Else
            _sectionIndex = 1
            ' This path asks for another page without the end test. Later unticked kinds and
            ' sections are passed over by the dispatcher on the next call.
            SubStepIndex = 7
            e.HasMorePages = True
        End If
        Exit Sub
Heimen_LGS_10m:
        '平面外内壁高
        DrawPlanPageFrame(e.Graphics)
        DrawOuterInnerWallPlanHeading(e.Graphics)
        DrawPlot(e.Graphics)
        PaintRoomShapesWithNames(e.Graphics)
        DrawCadLines(e.Graphics)
        DrawCadShapes(e.Graphics)
        DrawCenterMarkers(e.Graphics)
        DrawCircleMarkers(e.Graphics)
        DrawPlanMarks(e.Graphics)
        If SharedState.KanaKeisanCHK = 1 Then
            DrawAxisLabels(e.Graphics)
        End If
        ApplyPanelOffset(e.Graphics)
        If _sectionIndex = SharedState.Kaidate + 1 Then
            If Check面積壁長ライン図.Checked = False Then
                _sectionIndex = 1
                If Check水平構面.Checked = False And Check建物概要.Checked = False And Check壁仕様一覧.Checked = False And _
                       Check床面積.Checked = False And Check耐力要素.Checked = False And Check劣化度低減.Checked = False And Check必要保有耐力.Checked = False And _
                       Check注意事項.Checked = False And Check軸組Ｘ方向.Checked = False And Check軸組Ｙ方向.Checked = False And Check軸組斜め方向.Checked = False And _
                       CheckＮ値一覧.Checked = False And Check補足説明.Checked = False And Check目次印刷.Checked = False Then
                    ColumnIndex = 100
                    _sheetKind = 100
                    PartIndex = 100
                    SubStepIndex = 100
                    _sectionIndex = 100
                    ResetMarker = 100
                    SharedState.FloorPartitionDirection = 100
                    _pageNumber = 1
                    BatchIndex = 0
                    _pageCounter = 0
                    e.HasMorePages = False
                    Exit Sub
                End If
                SubStepIndex = 1
                _sheetKind = _sheetKind + 1
                e.HasMorePages = True
                Exit Sub
            End If
            _sectionIndex = 1
            ' SubStepIndex 8 is the line diagrams, the last plan kind.
            SubStepIndex = 8
            e.HasMorePages = True
            Exit Sub
        End If
        _sectionIndex = _sectionIndex + 1
        e.HasMorePages = True
        Exit Sub
' Line diagrams print in two passes, PartIndex 1 then 2, each over floors 1 to Kaidate + 1. After
' the last floor, the first pass adds one more page drawn with _sectionIndex 4. With Kaidate 1
' that is floors 1, 2 and then 4, followed by 1 and 2 again: five pages. PartIndex must be 1 when
' this kind starts.
Heimen_line:
        '面積壁長ライン図
        If PartIndex = 1 Then
            ' Both passes draw with the same five calls. PartIndex and _sectionIndex are the only
            ' differences between the pages of the two passes.
            DrawPlanPageFrame(e.Graphics)
            DrawLineDiagramHeading(e.Graphics)
            DrawLineDiagramGrid(e.Graphics)
            DrawFloorPlan(e.Graphics)
            RestoreTransform(e.Graphics)
            If _sectionIndex = SharedState.Kaidate + 1 Then
                _sectionIndex = 4
                PartIndex = 1
                e.HasMorePages = True
                Exit Sub
            End If
            ' _sectionIndex 4 is the extra page of the first pass; after it the second pass starts
            ' again at floor 1.
            If _sectionIndex = 4 Then
                _sectionIndex = 1
                PartIndex = 2
                e.HasMorePages = True
                Exit Sub
            End If
            PartIndex = 1
            _sectionIndex = _sectionIndex + 1
            e.HasMorePages = True
            Exit Sub
        End If
        ' Only PartIndex 2 reaches the second pass below.
        If PartIndex <> 2 Then
            Exit Sub
        End If
        DrawPlanPageFrame(e.Graphics)
        DrawLineDiagramHeading(e.Graphics)
        DrawLineDiagramGrid(e.Graphics)
        DrawFloorPlan(e.Graphics)
        RestoreTransform(e.Graphics)
        ' The second pass ends at the top floor, and the extra page 4 of the first pass is not
        ' repeated.
        If _sectionIndex = SharedState.Kaidate + 1 Then
            _sectionIndex = 1
            If Check水平構面.Checked = False And Check建物概要.Checked = False And Check壁仕様一覧.Checked = False And _
                   Check床面積.Checked = False And Check耐力要素.Checked = False And Check劣化度低減.Checked = False And Check必要保有耐力.Checked = False And _
                   Check注意事項.Checked = False And Check軸組Ｘ方向.Checked = False And Check軸組Ｙ方向.Checked = False And Check軸組斜め方向.Checked = False And _
                   CheckＮ値一覧.Checked = False And Check補足説明.Checked = False And Check目次印刷.Checked = False Then
                ColumnIndex = 100
                _sheetKind = 100
                PartIndex = 100
                SubStepIndex = 100
                _sectionIndex = 100
                ResetMarker = 100
                SharedState.FloorPartitionDirection = 100
                _pageNumber = 1
                BatchIndex = 0
                _pageCounter = 0
                e.HasMorePages = False
            Else
                SubStepIndex = 1
                _sheetKind = _sheetKind + 1
                e.HasMorePages = True
            End If
        Else
            _sectionIndex = _sectionIndex + 1
            e.HasMorePages = True
        End If
        Exit Sub
Suihei_1:
        '水平構面
        DrawDiaphragmOrA3DeteriorationPlanPage(e.Graphics)
        If _sheetCounts(6) = 0 Then _sheetCounts(6) = _pageNumber - 1
        DrawDiaphragmPlanHeading(e.Graphics)
        DrawPlot(e.Graphics)
        ' Diaphragm plans use DrawPolygons, DrawLines and PaintDrawing instead of the room shapes
        ' and markers of the floor plans.
        DrawPolygons(e.Graphics)
        DrawLines(e.Graphics)
        DrawCadLines(e.Graphics)
        PaintDrawing(e.Graphics)
        If SharedState.KanaKeisanCHK = 1 Then
            DrawAxisLabels(e.Graphics)
        End If
        ApplyPanelOffset(e.Graphics)
        ' Horizontal diaphragm: one Suihei_1 page per floor, then the single Suihei_2 page.
        If _sectionIndex = SharedState.Kaidate + 1 Then
            _sectionIndex = 1
            SubStepIndex = 2
            e.HasMorePages = True
            Exit Sub
        End If
        _sectionIndex = _sectionIndex + 1
        e.HasMorePages = True
        Exit Sub
Suihei_2:
        DrawDiaphragmListOrA3HardwarePlanPage(e.Graphics)
        ' The list page ends the section, so its end test starts from 建物概要, the section after it.
        DrawDiaphragmListTitle(e.Graphics)
        DrawDiaphragmSpecTable(e.Graphics)
        If Check建物概要.Checked = False And Check壁仕様一覧.Checked = False And _
                           Check床面積.Checked = False And Check耐力要素.Checked = False And Check劣化度低減.Checked = False And Check必要保有耐力.Checked = False And _
                           Check注意事項.Checked = False And Check軸組Ｘ方向.Checked = False And Check軸組Ｙ方向.Checked = False And Check軸組斜め方向.Checked = False And _
                           CheckＮ値一覧.Checked = False And Check補足説明.Checked = False And Check目次印刷.Checked = False Then
            ColumnIndex = 100
            _sheetKind = 100
            PartIndex = 100
            SubStepIndex = 100
            _sectionIndex = 100
            ResetMarker = 100
            SharedState.FloorPartitionDirection = 100
            _pageNumber = 1
            BatchIndex = 0
            _pageCounter = 0
            e.HasMorePages = False
            Exit Sub
        End If
        SubStepIndex = 1
        _sheetKind = _sheetKind + 1
        e.HasMorePages = True
        Exit Sub
Tatemono:
        '建物概要
        DrawBuildingOutlineFrame(e.Graphics)
        If _sheetCounts(7) = 0 Then _sheetCounts(7) = _pageNumber - 1
        DrawSubtitleBlock(e.Graphics)
        DrawBuildingOutlineTables(e.Graphics)
        If Check壁仕様一覧.Checked = False And _
                      Check床面積.Checked = False And Check耐力要素.Checked = False And Check劣化度低減.Checked = False And Check必要保有耐力.Checked = False And _
                      Check注意事項.Checked = False And Check軸組Ｘ方向.Checked = False And Check軸組Ｙ方向.Checked = False And Check軸組斜め方向.Checked = False And _
                      CheckＮ値一覧.Checked = False And Check補足説明.Checked = False And Check目次印刷.Checked = False Then
            ColumnIndex = 100
            _sheetKind = 100
            PartIndex = 100
            SubStepIndex = 100
            _sectionIndex = 100
            ResetMarker = 100
            SharedState.FloorPartitionDirection = 100
            _pageNumber = 1
            BatchIndex = 0
            _pageCounter = 0
            e.HasMorePages = False
            Exit Sub
        End If
        SubStepIndex = 1
        _sheetKind = _sheetKind + 1
        e.HasMorePages = True
        Exit Sub
Kabe1_ue:
        '壁仕様一覧 1ページ目 上段
        PaintPrintPage(e.Graphics)
        If _sheetCounts(8) = 0 Then _sheetCounts(8) = _pageNumber - 1
        DrawReportBox(e.Graphics)
        DrawWallSpec1UpperTable(e.Graphics)
        ' After the upper half, the next page is chosen by scanning the remaining blocks directly.
        ' The order is the lower half of sheet 1, then the sheet 2 blocks when 壁仕様２ is ticked,
        ' then the damper page.
        For i = 10 To 19
            If SharedState.KabeYoso(i, 6) > 0 Then
                SubStepIndex = 2
                e.HasMorePages = True
                Exit Sub
            End If
        Next
        ' The sheet 2 blocks are only looked at when 壁仕様２ is ticked. The upper block is tried
        ' before the lower one.
        If Check壁仕様２.Checked = True Then
            For i = 20 To 29
                If SharedState.KabeYoso(i, 6) > 0 Then
                    SubStepIndex = 3
                    e.HasMorePages = True
                    Exit Sub
                End If
            Next
            ' When the upper block of sheet 2 is empty, the lower block is chosen directly and
            ' Kabe2_ue is passed over.
            For i = 30 To 39
                If SharedState.KabeYoso(i, 6) > 0 Then
                    SubStepIndex = 4
                    e.HasMorePages = True
                    Exit Sub
                End If
            Next
        End If
        ' The empty Then branch is the no-damper case; it falls through to the end-of-section
        ' test.
        If SharedState.DanperUMUchk = False And SharedState.Danper2UMUchk = False Then
        Else
            If _isLeftSide = True Or _isRightSide = True Then
                SubStepIndex = 5
                e.HasMorePages = True
                Exit Sub
            End If
        End If
        ' No further wall page is due, so the job ends or moves to section 10 with SubStepIndex 1.
        If Check床面積.Checked = False And Check耐力要素.Checked = False And Check劣化度低減.Checked = False And Check必要保有耐力.Checked = False And _
                      Check注意事項.Checked = False And Check軸組Ｘ方向.Checked = False And Check軸組Ｙ方向.Checked = False And Check軸組斜め方向.Checked = False And _
                      CheckＮ値一覧.Checked = False And Check補足説明.Checked = False And Check目次印刷.Checked = False Then
            ColumnIndex = 100
            _sheetKind = 100
            PartIndex = 100
            SubStepIndex = 100
            _sectionIndex = 100
            ResetMarker = 100
            SharedState.FloorPartitionDirection = 100
            _pageNumber = 1
            BatchIndex = 0
            _pageCounter = 0
            e.HasMorePages = False
            Exit Sub
        End If
        SubStepIndex = 1
        _sheetKind = _sheetKind + 1
        e.HasMorePages = True
        Exit Sub
Kabe1_sita:
        '壁仕様一覧 1ページ目 下段
        DrawWallSpec1LowerOrA3PlanPage(e.Graphics)
        ' Kabe1_sita also records the section start. This covers the case where the upper block
        ' was empty and this is the first wall page.
        If _sheetCounts(8) = 0 Then _sheetCounts(8) = _pageNumber - 1
        DrawReportBox(e.Graphics)
        DrawWallSpec1LowerTable(e.Graphics)
        ' From the lower half of sheet 1, the search for the next page starts at the sheet 2
        ' blocks.
        If Check壁仕様２.Checked = True Then
            For i = 20 To 29
                If SharedState.KabeYoso(i, 6) > 0 Then
                    SubStepIndex = 3
                    e.HasMorePages = True
                    Exit Sub
                End If
            Next
            For i = 30 To 39
                If SharedState.KabeYoso(i, 6) > 0 Then
                    SubStepIndex = 4
                    e.HasMorePages = True
                    Exit Sub
                End If
            Next
        End If
        If SharedState.DanperUMUchk = False And SharedState.Danper2UMUchk = False Then
        Else
            If _isLeftSide = True Or _isRightSide = True Then
                SubStepIndex = 5
                e.HasMorePages = True
                Exit Sub
            End If
        End If
        If Check床面積.Checked = False And Check耐力要素.Checked = False And Check劣化度低減.Checked = False And Check必要保有耐力.Checked = False And _
                      Check注意事項.Checked = False And Check軸組Ｘ方向.Checked = False And Check軸組Ｙ方向.Checked = False And Check軸組斜め方向.Checked = False And _
                      CheckＮ値一覧.Checked = False And Check補足説明.Checked = False And Check目次印刷.Checked = False Then
            ColumnIndex = 100
            _sheetKind = 100
            PartIndex = 100
            SubStepIndex = 100
            _sectionIndex = 100
            ResetMarker = 100
            SharedState.FloorPartitionDirection = 100
            _pageNumber = 1
            BatchIndex = 0
            _pageCounter = 0
            e.HasMorePages = False
            Exit Sub
        End If
        SubStepIndex = 1
        _sheetKind = _sheetKind + 1
        e.HasMorePages = True
        Exit Sub
Kabe2_ue:
        '壁仕様一覧 2ページ目以降 上段
        DrawWallSpec2UpperPage(e.Graphics)
        ' Sheet 2 records the section start only when sheet 1 is unticked; otherwise sheet 1 has
        ' already recorded it.
        If Check壁仕様１.Checked = False And _sheetCounts(8) = 0 Then _sheetCounts(8) = _pageNumber - 1
        DrawReportBox(e.Graphics)
        DrawWallSpec2UpperTable(e.Graphics)
        If Check壁仕様２.Checked = True Then
            For i = 30 To 39
                If SharedState.KabeYoso(i, 6) > 0 Then
                    SubStepIndex = 4
                    e.HasMorePages = True
                    Exit Sub
                End If
            Next
        End If
        If SharedState.DanperUMUchk = False And SharedState.Danper2UMUchk = False Then
        Else
            If _isLeftSide = True Or _isRightSide = True Then
                SubStepIndex = 5
                e.HasMorePages = True
                Exit Sub
            End If
        End If
        If Check床面積.Checked = False And Check耐力要素.Checked = False And Check劣化度低減.Checked = False And Check必要保有耐力.Checked = False And _
                      Check注意事項.Checked = False And Check軸組Ｘ方向.Checked = False And Check軸組Ｙ方向.Checked = False And Check軸組斜め方向.Checked = False And _
                      CheckＮ値一覧.Checked = False And Check補足説明.Checked = False And Check目次印刷.Checked = False Then
            ColumnIndex = 100
            _sheetKind = 100
            PartIndex = 100
            SubStepIndex = 100
            _sectionIndex = 100
            ResetMarker = 100
            SharedState.FloorPartitionDirection = 100
            _pageNumber = 1
            BatchIndex = 0
            _pageCounter = 0
            e.HasMorePages = False
            Exit Sub
        End If
        SubStepIndex = 1
        _sheetKind = _sheetKind + 1
        e.HasMorePages = True
        Exit Sub
Kabe2_sita:
        '壁仕様一覧 2ページ目以降 下段
        DrawWallSpec2LowerPage(e.Graphics)
        If Check壁仕様１.Checked = False And _sheetCounts(8) = 0 Then _sheetCounts(8) = _pageNumber - 1
        DrawReportBox(e.Graphics)
        DrawWallSpec2LowerTable(e.Graphics)
        ' After the last block, only the damper page can follow.
        If SharedState.DanperUMUchk = False And SharedState.Danper2UMUchk = False Then
        Else
            If _isLeftSide = True Or _isRightSide = True Then
                SubStepIndex = 5
                e.HasMorePages = True
                Exit Sub
            End If
        End If
        If Check床面積.Checked = False And Check耐力要素.Checked = False And Check劣化度低減.Checked = False And Check必要保有耐力.Checked = False And _
                      Check注意事項.Checked = False And Check軸組Ｘ方向.Checked = False And Check軸組Ｙ方向.Checked = False And Check軸組斜め方向.Checked = False And _
                      CheckＮ値一覧.Checked = False And Check補足説明.Checked = False And Check目次印刷.Checked = False Then
            ColumnIndex = 100
            _sheetKind = 100
            PartIndex = 100
            SubStepIndex = 100
            _sectionIndex = 100
            ResetMarker = 100
            SharedState.FloorPartitionDirection = 100
            _pageNumber = 1
            BatchIndex = 0
            _pageCounter = 0
            e.HasMorePages = False
            Exit Sub
        End If
        SubStepIndex = 1
        _sheetKind = _sheetKind + 1
        e.HasMorePages = True
        Exit Sub
Kabe_danper:
        ' The damper page uses DrawReportBoxPlain where the block pages use DrawReportBox.
        DrawDamperPage(e.Graphics)
        If Check壁仕様１.Checked = False And _sheetCounts(8) = 0 Then _sheetCounts(8) = _pageNumber - 1
        DrawReportBoxPlain(e.Graphics)
        PaintDiagnosisSheet(e.Graphics)
        If Check床面積.Checked = False And Check耐力要素.Checked = False And Check劣化度低減.Checked = False And Check必要保有耐力.Checked = False And _
                      Check注意事項.Checked = False And Check軸組Ｘ方向.Checked = False And Check軸組Ｙ方向.Checked = False And Check軸組斜め方向.Checked = False And _
                      CheckＮ値一覧.Checked = False And Check補足説明.Checked = False And Check目次印刷.Checked = False Then
            ColumnIndex = 100
            _sheetKind = 100
            PartIndex = 100
            SubStepIndex = 100
            _sectionIndex = 100
            ResetMarker = 100
            SharedState.FloorPartitionDirection = 100
            _pageNumber = 1
            BatchIndex = 0
            _pageCounter = 0
            e.HasMorePages = False
            Exit Sub
        End If
        SubStepIndex = 1
        _sheetKind = _sheetKind + 1
        e.HasMorePages = True
        Exit Sub
Yuka:
        '床面積
        DrawFloorAreaPage(e.Graphics)
        If _sheetCounts(9) = 0 Then _sheetCounts(9) = _pageNumber - 1
        ' Yuka prints the floor named by _documentData, which counts down from Kaidate + 1 to 1.
        _sectionIndex = _documentData
        DrawFloorAreaTitle(e.Graphics)
        DrawFloorAreaTable(e.Graphics)
        ' When the tables fit one sheet, the page for the top floor also draws the floor below it,
        ' and the countdown skips that floor. With Kaidate 2 on one sheet, page 1 shows floors 3
        ' and 2 and page 2 shows floor 1. On two sheets this takes three pages; with Kaidate 1 it
        ' takes one or two.
        If SharedState.Kaidate = 1 And _sectionIndex = 2 And _sheetCount = 1 Then
            _documentData = 1
            _sectionIndex = 1
            ' DrawFloorAreaTable is called a second time on the same page, now with the lower
            ' floor in _sectionIndex.
            DrawFloorAreaTable(e.Graphics)
        ElseIf SharedState.Kaidate = 2 And _sectionIndex = 3 And _sheetCount = 1 Then
            _documentData = 2
            _sectionIndex = 2
            DrawFloorAreaTable(e.Graphics)
        End If
        ' Floor 1 is always the last page of this section. Leaving the section clears
        ' SetugoCalcDone, so the next section can use it as its own first-entry flag.
        If _documentData = 1 Then
            _sectionIndex = 1
            If Check耐力要素.Checked = False And Check劣化度低減.Checked = False And Check必要保有耐力.Checked = False And _
               Check注意事項.Checked = False And Check軸組Ｘ方向.Checked = False And Check軸組Ｙ方向.Checked = False And Check軸組斜め方向.Checked = False And _
               CheckＮ値一覧.Checked = False And Check補足説明.Checked = False And Check目次印刷.Checked = False Then
                ColumnIndex = 100
                _sheetKind = 100
                PartIndex = 100
                SubStepIndex = 100
                _sectionIndex = 100
                ResetMarker = 100
                SharedState.FloorPartitionDirection = 100
                _pageNumber = 1
                SetugoCalcDone = False
                BatchIndex = 0
                _pageCounter = 0
                e.HasMorePages = False
                Exit Sub
            End If
            SubStepIndex = 1
            _sheetKind = _sheetKind + 1
            SetugoCalcDone = False
            e.HasMorePages = True
            Exit Sub
        End If
        ' With Kaidate 1 on two sheets, the first call draws floor 2 and counts down to 1. The
        ' second call draws floor 1 and ends the section.
        _documentData = _documentData - 1
        e.HasMorePages = True
        Exit Sub
Tairyoku1:
        '耐力要素 １次診断
        DrawGeneralWallElementPage(e.Graphics)
        If _sheetCounts(10) = 0 Then _sheetCounts(10) = _pageNumber - 1
        DrawSummaryBlock(e.Graphics)
        DrawWallElementTable(e.Graphics)
        ' Only _sheetCount 1 finishes a table. Any other value returns with more pages, and on the
        ' next call the dispatcher picks the follow-on page from _sheetCount.
        If _sheetCount = 1 Then
            ' DrawGeneralEccentricityTable is drawn only on the page that completes a table. On a
            ' follow-on page, Tairyoku1_tuzuki draws it instead.
            DrawGeneralEccentricityTable(e.Graphics)
            ' The last table of the section is the Y table of the top floor.
            If _isAlternate = False And _sectionIndex = SharedState.Kaidate + 1 Then
                ' With TairyokuKeisan 3 the handler returns here without setting HasMorePages or
                ' any position field.
                If SharedState.TairyokuKeisan = 3 Then
                    Exit Sub
                End If
                _sectionIndex = 1
                If Check劣化度低減.Checked = False And Check必要保有耐力.Checked = False And _
                       Check注意事項.Checked = False And Check軸組Ｘ方向.Checked = False And Check軸組Ｙ方向.Checked = False And Check軸組斜め方向.Checked = False And _
                       CheckＮ値一覧.Checked = False And Check補足説明.Checked = False And Check目次印刷.Checked = False Then
                    ColumnIndex = 100
                    _sheetKind = 100
                    PartIndex = 100
                    SubStepIndex = 100
                    _sectionIndex = 100
                    ResetMarker = 100
                    SharedState.FloorPartitionDirection = 100
                    _pageNumber = 1
                    SetugoCalcDone = False
                    BatchIndex = 0
                    _pageCounter = 0
                    e.HasMorePages = False
                ElseIf Check劣化度低減.Checked = False And Check必要保有耐力.Checked = False And _
                       Check注意事項.Checked = False And Check軸組Ｘ方向.Checked = False And Check軸組Ｙ方向.Checked = False And Check軸組斜め方向.Checked = False And _
                       CheckＮ値一覧.Checked = False And Check補足説明.Checked = False And Check目次印刷.Checked = True Then
                    ' Only the contents page is left to follow. It is printed only when _endPage
                    ' differs from _startPage, as in Kasyonaisiyou19.
                    _endPage = 0
                    For k = 1 To 30
                        If Val(_sheetCounts(k)) > 0 And _endPage < Val(_sheetCounts(k)) Then
                            _endPage = Val(_sheetCounts(k))
                        End If
                    Next
                    If _startPage <> _endPage Then
                        SubStepIndex = 1
                        _sheetKind = _sheetKind + 1
                        e.HasMorePages = True
                    Else
                        ColumnIndex = 100
                        _sheetKind = 100
                        PartIndex = 100
                        SubStepIndex = 100
                        _sectionIndex = 100
                        ResetMarker = 100
                        SharedState.FloorPartitionDirection = 100
                        _pageNumber = 1
                        _pageCounter = 0
                        e.HasMorePages = False
                        BatchIndex = 0
                    End If
                Else
                    ' A later section is ticked. It starts at its first page and floor, and
                    ' SetugoCalcDone is cleared for the section 18 setup.
                    _sectionIndex = 1
                    SubStepIndex = 1
                    _sheetKind = _sheetKind + 1
                    SetugoCalcDone = False
                    e.HasMorePages = True
                End If
                Exit Sub
            End If
            ' After X, the same floor continues with its Y table. After Y, the next floor starts
            ' with X.
            If _isAlternate = True Then
                _isAlternate = False
                e.HasMorePages = True
                Exit Sub
            End If
            _isAlternate = True
            ' For example, with Kaidate 1 and small wall counts the pages run floor 1 X, floor 1
            ' Y, floor 2 X and floor 2 Y, and the last one ends the section.
            _sectionIndex = _sectionIndex + 1
            e.HasMorePages = True
            Exit Sub
        End If
        e.HasMorePages = True
        Exit Sub
Tairyoku1_tuzuki:
        DrawGeneralWallElementPage(e.Graphics)
        ' _isPrinting is set True only on the two follow-on pages, before their summary block and
        ' eccentricity table are drawn.
        _isPrinting = True
        DrawSummaryBlock(e.Graphics)
        DrawGeneralEccentricityTable(e.Graphics)
        ' The follow-on page ends a table the same way Tairyoku1 does.
        If _isAlternate = False And _sectionIndex = SharedState.Kaidate + 1 Then
            If SharedState.TairyokuKeisan = 3 Then
                Exit Sub
            End If
            _sectionIndex = 1
            If Check劣化度低減.Checked = False And Check必要保有耐力.Checked = False And _
                   Check注意事項.Checked = False And Check軸組Ｘ方向.Checked = False And Check軸組Ｙ方向.Checked = False And Check軸組斜め方向.Checked = False And _
                   CheckＮ値一覧.Checked = False And Check補足説明.Checked = False And Check目次印刷.Checked = False Then
                ColumnIndex = 100
                _sheetKind = 100
                PartIndex = 100
                SubStepIndex = 100
                _sectionIndex = 100
                ResetMarker = 100
                SharedState.FloorPartitionDirection = 100
                _pageNumber = 1
                SetugoCalcDone = False
                BatchIndex = 0
                _pageCounter = 0
                e.HasMorePages = False
            ElseIf Check劣化度低減.Checked = False And Check必要保有耐力.Checked = False And _
                   Check注意事項.Checked = False And Check軸組Ｘ方向.Checked = False And Check軸組Ｙ方向.Checked = False And Check軸組斜め方向.Checked = False And _
                   CheckＮ値一覧.Checked = False And Check補足説明.Checked = False And Check目次印刷.Checked = True Then
                _endPage = 0
                For k = 1 To 30
                    If Val(_sheetCounts(k)) > 0 And _endPage < Val(_sheetCounts(k)) Then
                        _endPage = Val(_sheetCounts(k))
                    End If
                Next
                If _startPage <> _endPage Then
                    SubStepIndex = 1
                    _sheetKind = _sheetKind + 1
                    e.HasMorePages = True
                Else
                    ColumnIndex = 100
                    _sheetKind = 100
                    PartIndex = 100
                    SubStepIndex = 100
                    _sectionIndex = 100
                    ResetMarker = 100
                    SharedState.FloorPartitionDirection = 100
                    _pageNumber = 1
                    _pageCounter = 0
                    e.HasMorePages = False
                    BatchIndex = 0
                End If
            Else
                _sectionIndex = 1
                SubStepIndex = 1
                _sheetKind = _sheetKind + 1
                SetugoCalcDone = False
                e.HasMorePages = True
            End If
            Exit Sub
        End If
        If _isAlternate = True Then
            _isAlternate = False
            e.HasMorePages = True
            Exit Sub
        End If
        _isAlternate = True
        _sectionIndex = _sectionIndex + 1
        e.HasMorePages = True
        Exit Sub
Tairyoku_ListBox4:
        DrawWallReductionListPage(e.Graphics)
        ' This page records the section start when the list pages are on, which puts them first.
        ' Tairyoku2 records it only when they are off.
        If SharedState.KabeSujiHoseiChk = True Then
            If _sheetCounts(10) = 0 Then _sheetCounts(10) = _pageNumber - 1
        End If
        DrawDiagnosisBlock(e.Graphics)
        DrawResultSheet(e.Graphics)
        ' Another list page follows while the next count is still within the rounded-up total.
        If _pageCounter + 1 <= Fix(ListBox4.Items.Count / 15 + 0.99) Then
            e.HasMorePages = True
            Exit Sub
        End If
        ' The next call enters the tables through the SubStepIndex 2 path of section 11.
        SubStepIndex = 2   'ページ送り
        e.HasMorePages = True
        Exit Sub
Tairyoku2:
        '耐力要素 ２次診断
        DrawPreciseWallElementPage(e.Graphics)
        ' When ページ印刷 is ticked, DrawPreciseWallElementPage has already raised _pageNumber by one.
        ' _pageNumber - 1 is then the counter value this page was numbered with.
        If SharedState.KabeSujiHoseiChk = False Then
            If _sheetCounts(10) = 0 Then _sheetCounts(10) = _pageNumber - 1
        End If
        DrawSummaryBlock(e.Graphics)
        DrawPreciseWallElementTable(e.Graphics)
        If _sheetCount = 1 Then
            ' Section end: the Y table of the top floor with no overflow pending.
            If _isAlternate = False And _sectionIndex = SharedState.Kaidate + 1 Then
                If Check劣化度低減.Checked = False And Check必要保有耐力.Checked = False And _
                       Check注意事項.Checked = False And Check軸組Ｘ方向.Checked = False And Check軸組Ｙ方向.Checked = False And Check軸組斜め方向.Checked = False And _
                       CheckＮ値一覧.Checked = False And Check補足説明.Checked = False And Check目次印刷.Checked = False Then
                    ColumnIndex = 100
                    _sheetKind = 100
                    PartIndex = 100
                    SubStepIndex = 100
                    _sectionIndex = 100
                    ResetMarker = 100
                    SharedState.FloorPartitionDirection = 100
                    _pageNumber = 1
                    SetugoCalcDone = False
                    BatchIndex = 0
                    _pageCounter = 0
                    e.HasMorePages = False
                    Exit Sub
                End If
                ' Only the contents page is still to come, so _endPage decides whether it prints,
                ' as in Kasyonaisiyou19.
                If Check劣化度低減.Checked = False And Check必要保有耐力.Checked = False And _
                       Check注意事項.Checked = False And Check軸組Ｘ方向.Checked = False And Check軸組Ｙ方向.Checked = False And Check軸組斜め方向.Checked = False And _
                       CheckＮ値一覧.Checked = False And Check補足説明.Checked = False And Check目次印刷.Checked = True Then
                    _endPage = 0
                    For k = 1 To 30
                        If Val(_sheetCounts(k)) > 0 And _endPage < Val(_sheetCounts(k)) Then
                            _endPage = Val(_sheetCounts(k))
                        End If
                    Next
                    If _startPage <> _endPage Then
                        SubStepIndex = 1
                        _sheetKind = _sheetKind + 1
                        e.HasMorePages = True
                        Exit Sub
                    End If
                    ColumnIndex = 100
                    _sheetKind = 100
                    PartIndex = 100
                    SubStepIndex = 100
                    _sectionIndex = 100
                    ResetMarker = 100
                    SharedState.FloorPartitionDirection = 100
                    _pageNumber = 1
                    _pageCounter = 0
                    e.HasMorePages = False
                    BatchIndex = 0
                    Exit Sub
                End If
                _sectionIndex = 1
                SubStepIndex = 1
                _sheetKind = _sheetKind + 1
                SetugoCalcDone = False
                e.HasMorePages = True
                Exit Sub
            End If
            If _isAlternate = True Then
                ' More than 24 walls in this direction need Tairyoku3 pages at SubStepIndex 3
                ' before the direction changes. With 24 or fewer, the next Tairyoku2 table follows
                ' at SubStepIndex 2.
                If SharedState.KabeMaisuDataX(_sectionIndex) > 24 Then
                    SubStepIndex = 3  '継続
                    e.HasMorePages = True
                    Exit Sub
                End If
                SubStepIndex = 2   'ページ送り
                _isAlternate = False
                e.HasMorePages = True
                Exit Sub
            End If
            If SharedState.KabeMaisuDataY(_sectionIndex) > 24 Then
                ' A Y overflow keeps _isAlternate False, so Tairyoku3 goes on with the Y direction
                ' of the same floor.
                SubStepIndex = 3  '継続
                e.HasMorePages = True
            Else
                SubStepIndex = 2   'ページ送り
                _isAlternate = True
                ' The Y table fits, so the next floor begins with its X table on the next
                ' Tairyoku2 page.
                _sectionIndex = _sectionIndex + 1
                e.HasMorePages = True
            End If
            Exit Sub
        End If
        e.HasMorePages = True
        Exit Sub
Tairyoku3:
        ' Overflow pages draw PrintWallReport in place of the main table drawn by Tairyoku2.
        DrawPreciseWallElementOverflowPage(e.Graphics)
        DrawSummaryBlock(e.Graphics)
        PrintWallReport(e.Graphics)
        If _sheetCount = 1 Then
            ' With _sheetCount 1, the eccentricity table closes the direction on this overflow
            ' page.
            DrawPreciseEccentricityTable(e.Graphics)
            If _isAlternate = False And _sectionIndex = SharedState.Kaidate + 1 Then
                If Check劣化度低減.Checked = False And Check必要保有耐力.Checked = False And _
                       Check注意事項.Checked = False And Check軸組Ｘ方向.Checked = False And Check軸組Ｙ方向.Checked = False And Check軸組斜め方向.Checked = False And _
                       CheckＮ値一覧.Checked = False And Check補足説明.Checked = False And Check目次印刷.Checked = False Then
                    ColumnIndex = 100
                    _sheetKind = 100
                    PartIndex = 100
                    SubStepIndex = 100
                    _sectionIndex = 100
                    ResetMarker = 100
                    SharedState.FloorPartitionDirection = 100
                    _pageNumber = 1
                    SetugoCalcDone = False
                    BatchIndex = 0
                    _pageCounter = 0
                    e.HasMorePages = False
                    Exit Sub
                End If
                If Check劣化度低減.Checked = False And Check必要保有耐力.Checked = False And _
                       Check注意事項.Checked = False And Check軸組Ｘ方向.Checked = False And Check軸組Ｙ方向.Checked = False And Check軸組斜め方向.Checked = False And _
                       CheckＮ値一覧.Checked = False And Check補足説明.Checked = False And Check目次印刷.Checked = True Then
                    _endPage = 0
                    For k = 1 To 30
                        If Val(_sheetCounts(k)) > 0 And _endPage < Val(_sheetCounts(k)) Then
                            _endPage = Val(_sheetCounts(k))
                        End If
                    Next
                    If _startPage <> _endPage Then
                        SubStepIndex = 1
                        _sheetKind = _sheetKind + 1
                        e.HasMorePages = True
                        Exit Sub
                    End If
                    ColumnIndex = 100
                    _sheetKind = 100
                    PartIndex = 100
                    SubStepIndex = 100
                    _sectionIndex = 100
                    ResetMarker = 100
                    SharedState.FloorPartitionDirection = 100
                    _pageNumber = 1
                    _pageCounter = 0
                    e.HasMorePages = False
                    BatchIndex = 0
                    Exit Sub
                End If
                _sectionIndex = 1
                SubStepIndex = 1
                _sheetKind = _sheetKind + 1
                SetugoCalcDone = False
                e.HasMorePages = True
                Exit Sub
            End If
            ' After the overflow pages, Tairyoku2 resumes for the other direction, or after Y for
            ' the next floor.
            If _isAlternate = True Then
                SubStepIndex = 2   'ページ送り
                _isAlternate = False
                e.HasMorePages = True
                Exit Sub
            End If
            SubStepIndex = 2   'ページ送り
            _isAlternate = True
            _sectionIndex = _sectionIndex + 1
            e.HasMorePages = True
            Exit Sub
        End If
        e.HasMorePages = True
        Exit Sub
Tairyoku3_tuzuki:
        ' Tairyoku3_tuzuki draws only a header, the summary block and the eccentricity table, and
        ' always ends the current direction.
        PrintPageHeader(e.Graphics)
        _isPrinting = True
        DrawSummaryBlock(e.Graphics)
        DrawPreciseEccentricityTable(e.Graphics)
        If _isAlternate = False And _sectionIndex = SharedState.Kaidate + 1 Then
            If Check劣化度低減.Checked = False And Check必要保有耐力.Checked = False And _
                Check注意事項.Checked = False And Check軸組Ｘ方向.Checked = False And Check軸組Ｙ方向.Checked = False And Check軸組斜め方向.Checked = False And _
                CheckＮ値一覧.Checked = False And Check補足説明.Checked = False And Check目次印刷.Checked = False Then
                ColumnIndex = 100
                _sheetKind = 100
                PartIndex = 100
                SubStepIndex = 100
                _sectionIndex = 100
                ResetMarker = 100
                SharedState.FloorPartitionDirection = 100
                _pageNumber = 1
                SetugoCalcDone = False
                BatchIndex = 0
                _pageCounter = 0
                e.HasMorePages = False
                Exit Sub
            End If
            If Check劣化度低減.Checked = False And Check必要保有耐力.Checked = False And _
                Check注意事項.Checked = False And Check軸組Ｘ方向.Checked = False And Check軸組Ｙ方向.Checked = False And Check軸組斜め方向.Checked = False And _
                CheckＮ値一覧.Checked = False And Check補足説明.Checked = False And Check目次印刷.Checked = True Then
                _endPage = 0
                For k = 1 To 30
                    If Val(_sheetCounts(k)) > 0 And _endPage < Val(_sheetCounts(k)) Then
                        _endPage = Val(_sheetCounts(k))
                    End If
                Next
                If _startPage <> _endPage Then
                    SubStepIndex = 1
                    _sheetKind = _sheetKind + 1
                    e.HasMorePages = True
                    Exit Sub
                End If
                ColumnIndex = 100
                _sheetKind = 100
                PartIndex = 100
                SubStepIndex = 100
                _sectionIndex = 100
                ResetMarker = 100
                SharedState.FloorPartitionDirection = 100
                _pageNumber = 1
                _pageCounter = 0
                e.HasMorePages = False
                BatchIndex = 0
                Exit Sub
            End If
            _sectionIndex = 1
            SubStepIndex = 1
            _sheetKind = _sheetKind + 1
            SetugoCalcDone = False
            e.HasMorePages = True
            Exit Sub
        End If
        If _isAlternate = True Then
            _isAlternate = False
            e.HasMorePages = True
            Exit Sub
        End If
        _isAlternate = True
        _sectionIndex = _sectionIndex + 1
        e.HasMorePages = True
        Exit Sub
Tairyoku4:
        ' Tairyoku4 is a single page that ends section 11 in the second diagnosis.
        DrawPreciseWallAmountPage(e.Graphics)
        DrawWallAmountTable(e.Graphics)
        If Check劣化度低減.Checked = False And Check必要保有耐力.Checked = False And _
            Check注意事項.Checked = False And Check軸組Ｘ方向.Checked = False And Check軸組Ｙ方向.Checked = False And Check軸組斜め方向.Checked = False And _
            CheckＮ値一覧.Checked = False And Check補足説明.Checked = False And Check目次印刷.Checked = False Then
            ColumnIndex = 100
            _sheetKind = 100
            PartIndex = 100
            SubStepIndex = 100
            _sectionIndex = 100
            ResetMarker = 100
            SharedState.FloorPartitionDirection = 100
            _pageNumber = 1
            SetugoCalcDone = False
            BatchIndex = 0
            _pageCounter = 0
            e.HasMorePages = False
            Exit Sub
        End If
        If Check劣化度低減.Checked = False And Check必要保有耐力.Checked = False And _
            Check注意事項.Checked = False And Check軸組Ｘ方向.Checked = False And Check軸組Ｙ方向.Checked = False And Check軸組斜め方向.Checked = False And _
            CheckＮ値一覧.Checked = False And Check補足説明.Checked = False And Check目次印刷.Checked = True Then
            _endPage = 0
            For k = 1 To 30
                If Val(_sheetCounts(k)) > 0 And _endPage < Val(_sheetCounts(k)) Then
                    _endPage = Val(_sheetCounts(k))
                End If
            Next
            If _startPage <> _endPage Then
                SubStepIndex = 1
                _sheetKind = _sheetKind + 1
                e.HasMorePages = True
                Exit Sub
            End If
            ColumnIndex = 100
            _sheetKind = 100
            PartIndex = 100
            SubStepIndex = 100
            _sectionIndex = 100
            ResetMarker = 100
            SharedState.FloorPartitionDirection = 100
            _pageNumber = 1
            _pageCounter = 0
            e.HasMorePages = False
            BatchIndex = 0
            Exit Sub
        End If
        _sectionIndex = 1
        SubStepIndex = 1
        _sheetKind = _sheetKind + 1
        SetugoCalcDone = False
        e.HasMorePages = True
        Exit Sub
Rekka:
        '劣化度低減
        DrawDeteriorationPage(e.Graphics)
        If _sheetCounts(11) = 0 Then _sheetCounts(11) = _pageNumber - 1
        DrawDeteriorationTable(e.Graphics)
        If Check必要保有耐力.Checked = False And Check注意事項.Checked = False And _
               Check軸組Ｘ方向.Checked = False And Check軸組Ｙ方向.Checked = False And _
               Check軸組斜め方向.Checked = False And CheckＮ値一覧.Checked = False And _
               Check補足説明.Checked = False And Check目次印刷.Checked = False Then
            ColumnIndex = 100
            _sheetKind = 100
            PartIndex = 100
            SubStepIndex = 100
            _sectionIndex = 100
            ResetMarker = 100
            SharedState.FloorPartitionDirection = 100
            _pageNumber = 1
            BatchIndex = 0
            _pageCounter = 0
            e.HasMorePages = False
            Exit Sub
        End If
        If Check必要保有耐力.Checked = False And Check注意事項.Checked = False And _
               Check軸組Ｘ方向.Checked = False And Check軸組Ｙ方向.Checked = False And _
               Check軸組斜め方向.Checked = False And CheckＮ値一覧.Checked = False And _
               Check補足説明.Checked = False And Check目次印刷.Checked = True Then
            _endPage = 0
            For k = 1 To 30
                If Val(_sheetCounts(k)) > 0 And _endPage < Val(_sheetCounts(k)) Then
                    _endPage = Val(_sheetCounts(k))
                End If
            Next
            If _startPage <> _endPage Then
                SubStepIndex = 1
                _sheetKind = _sheetKind + 1
                e.HasMorePages = True
                Exit Sub
            End If
            ColumnIndex = 100
            _sheetKind = 100
            PartIndex = 100
            SubStepIndex = 100
            _sectionIndex = 100
            ResetMarker = 100
            SharedState.FloorPartitionDirection = 100
            _pageNumber = 1
            _pageCounter = 0
            e.HasMorePages = False
            BatchIndex = 0
            Exit Sub
        End If
        _sectionIndex = 1
        SubStepIndex = 1
        _sheetKind = _sheetKind + 1
        e.HasMorePages = True
        Exit Sub
Hituyo1:
        '必要保有耐力 １次診断
        DrawGeneralRequiredStrengthPage(e.Graphics)
        If _sheetCounts(12) = 0 Then _sheetCounts(12) = _pageNumber - 1
        DrawSectionDiagram(e.Graphics)
        If Check注意事項.Checked = False And _
                   Check軸組Ｘ方向.Checked = False And Check軸組Ｙ方向.Checked = False And _
                   Check軸組斜め方向.Checked = False And CheckＮ値一覧.Checked = False And _
                   Check補足説明.Checked = False And Check目次印刷.Checked = False Then
            ColumnIndex = 100
            _sheetKind = 100
            PartIndex = 100
            SubStepIndex = 100
            _sectionIndex = 100
            ResetMarker = 100
            SharedState.FloorPartitionDirection = 100
            _pageNumber = 1
            BatchIndex = 0
            _pageCounter = 0
            e.HasMorePages = False
            Exit Sub
        End If
        If Check注意事項.Checked = False And _
                   Check軸組Ｘ方向.Checked = False And Check軸組Ｙ方向.Checked = False And _
                   Check軸組斜め方向.Checked = False And CheckＮ値一覧.Checked = False And _
                   Check補足説明.Checked = False And Check目次印刷.Checked = True Then
            _endPage = 0
            For k = 1 To 30
                If Val(_sheetCounts(k)) > 0 And _endPage < Val(_sheetCounts(k)) Then
                    _endPage = Val(_sheetCounts(k))
                End If
            Next
            If _startPage <> _endPage Then
                SubStepIndex = 1
                _sheetKind = _sheetKind + 1
                e.HasMorePages = True
                Exit Sub
            End If
            ColumnIndex = 100
            _sheetKind = 100
            PartIndex = 100
            SubStepIndex = 100
            _sectionIndex = 100
            ResetMarker = 100
            SharedState.FloorPartitionDirection = 100
            _pageNumber = 1
            _pageCounter = 0
            e.HasMorePages = False
            BatchIndex = 0
            Exit Sub
        End If
        _sectionIndex = 1
        SubStepIndex = 1
        _sheetKind = _sheetKind + 1
        e.HasMorePages = True
        Exit Sub
Hituyo2_1:
        '必要保有耐力 ２次診断
        DrawPreciseRequiredStrengthPage(e.Graphics)
        ' Only TairyokuKeisan 1 records the start on this page. Other values record it on the
        ' Hituyo2_2 page.
        If SharedState.TairyokuKeisan = 1 AndAlso _sheetCounts(12) = 0 Then
            _sheetCounts(12) = _pageNumber - 1
        End If
        ' With TairyokuKeisan 1 the section spans two pages: DrawReportSheet here, then Hituyo2_2
        ' on the next call.
        If SharedState.TairyokuKeisan = 1 Then
            DrawReportSheet(e.Graphics)
            SubStepIndex = 2
            e.HasMorePages = True
            Exit Sub
        End If
        ' With TairyokuKeisan 11 and Kaidate 2, _sectionIndex 1 draws DrawRoofDetails. Any other
        ' floor index draws DrawRequiredStrengthPage and goes to Hituyo2_2 next.
        If SharedState.TairyokuKeisan = 11 Then
            If SharedState.Kaidate = 2 Then
                If _sectionIndex = 1 Then
                    DrawRoofDetails(e.Graphics)
                    If _sectionIndex = 5 Then
                        e.HasMorePages = True
                        Exit Sub
                    End If
                Else
                    DrawRequiredStrengthPage(e.Graphics)
                    SubStepIndex = 2
                    e.HasMorePages = True
                    Exit Sub
                End If
            Else
                DrawRequiredStrengthPage(e.Graphics)
                ' _sectionIndex 5 asks for another page without changing SubStepIndex, so the next
                ' call draws Hituyo2_1 again.
                If _sectionIndex = 5 Then
                    e.HasMorePages = True
                    Exit Sub
                End If
                SubStepIndex = 2
                e.HasMorePages = True
                Exit Sub
            End If
        End If
' Cases above that do not exit fall through to here, so Hituyo2_2 is drawn on the same page as
' Hituyo2_1.
Hituyo2_2:
        ' TairyokuKeisan values other than 1 and 11 come here straight after
        ' DrawPreciseRequiredStrengthPage, so the section is one page.
        DrawPageContent(e.Graphics)
        If _sheetCounts(12) = 0 Then _sheetCounts(12) = _pageNumber - 1
        DrawRequiredCapacityTables(e.Graphics)
        If Check注意事項.Checked = False And _
                   Check軸組Ｘ方向.Checked = False And Check軸組Ｙ方向.Checked = False And _
                   Check軸組斜め方向.Checked = False And CheckＮ値一覧.Checked = False And _
                   Check補足説明.Checked = False And Check目次印刷.Checked = False Then
            ColumnIndex = 100
            _sheetKind = 100
            PartIndex = 100
            SubStepIndex = 100
            _sectionIndex = 100
            ResetMarker = 100
            SharedState.FloorPartitionDirection = 100
            _pageNumber = 1
            BatchIndex = 0
            _pageCounter = 0
            e.HasMorePages = False
            Exit Sub
        End If
        If Check注意事項.Checked = False And _
                   Check軸組Ｘ方向.Checked = False And Check軸組Ｙ方向.Checked = False And _
                   Check軸組斜め方向.Checked = False And CheckＮ値一覧.Checked = False And _
                   Check補足説明.Checked = False And Check目次印刷.Checked = True Then
            _endPage = 0
            For k = 1 To 30
                If Val(_sheetCounts(k)) > 0 And _endPage < Val(_sheetCounts(k)) Then
                    _endPage = Val(_sheetCounts(k))
                End If
            Next
            If _startPage <> _endPage Then
                SubStepIndex = 1
                _sheetKind = _sheetKind + 1
                e.HasMorePages = True
                Exit Sub
            End If
            ColumnIndex = 100
            _sheetKind = 100
            PartIndex = 100
            SubStepIndex = 100
            _sectionIndex = 100
            ResetMarker = 100
            SharedState.FloorPartitionDirection = 100
            _pageNumber = 1
            _pageCounter = 0
            e.HasMorePages = False
            BatchIndex = 0
            Exit Sub
        End If
        _sectionIndex = 1
        SubStepIndex = 1
        _sheetKind = _sheetKind + 1
        e.HasMorePages = True
        Exit Sub
Tyuui:
        '注意事項
        DrawPage(e.Graphics)
        If _sheetCounts(13) = 0 Then _sheetCounts(13) = _pageNumber - 1
        DrawNotesSheet(e.Graphics)
        If Check軸組Ｘ方向.Checked = False And Check軸組Ｙ方向.Checked = False And _
                   Check軸組斜め方向.Checked = False And CheckＮ値一覧.Checked = False And _
                   Check補足説明.Checked = False And Check目次印刷.Checked = False Then
            ColumnIndex = 100
            _sheetKind = 100
            PartIndex = 100
            SubStepIndex = 100
            _sectionIndex = 100
            ResetMarker = 100
            SharedState.FloorPartitionDirection = 100
            _pageNumber = 1
            BatchIndex = 0
            _pageCounter = 0
            e.HasMorePages = False
            Exit Sub
        End If
        If Check軸組Ｘ方向.Checked = False And Check軸組Ｙ方向.Checked = False And _
                   Check軸組斜め方向.Checked = False And CheckＮ値一覧.Checked = False And _
                   Check補足説明.Checked = False And Check目次印刷.Checked = True Then
            _endPage = 0
            For k = 1 To 30
                If Val(_sheetCounts(k)) > 0 And _endPage < Val(_sheetCounts(k)) Then
                    _endPage = Val(_sheetCounts(k))
                End If
            Next
            If _startPage <> _endPage Then
                SubStepIndex = 1
                _sheetKind = _sheetKind + 1
                e.HasMorePages = True
                Exit Sub
            End If
            ColumnIndex = 100
            _sheetKind = 100
            PartIndex = 100
            SubStepIndex = 100
            _sectionIndex = 100
            ResetMarker = 100
            SharedState.FloorPartitionDirection = 100
            _pageNumber = 1
            _pageCounter = 0
            e.HasMorePages = False
            BatchIndex = 0
            Exit Sub
        End If
        _sectionIndex = 1
        SubStepIndex = 1
        _sheetKind = _sheetKind + 1
        e.HasMorePages = True
        Exit Sub
JikuX:
        '軸組図Ｘ方向
        DrawXAxisFramePage(e.Graphics)
        ' The X frame section start is recorded on its first page only; later axis pages find the
        ' entry already set.
        If _sheetCounts(14) = 0 Then _sheetCounts(14) = _pageNumber - 1
' JikuX_loop can be re-entered in the same call to draw a second frame on the same page; see
' JikuX_hozon.
JikuX_loop:
        ' The skip test and the axis search below both check AxisDisplay 1, so they act only in
        ' the X section.
        SharedState.AxisDisplay = 1
        DrawAxisFrameGrid(e.Graphics)
        DrawAxisFrameBeams(e.Graphics)
        DrawXAxisFrameWalls(e.Graphics)
        ' The joint tables are rebuilt for each frame drawn, including the second frame of a
        ' paired page, before KenkokuSetugoCount is read.
        BuildJointTable()
        CalculateAllMatches()
        ' KenkokuSetugoCount is read after BuildJointTable and CalculateAllMatches and then
        ' limited for this page. Below 26 joints the whole list goes on one page. From 26 to 50,
        ' the first page gets 25 with _orientation 0 and sets BatchIndex 1; the next page runs
        ' with the full count and _orientation 25. For example, 40 joints give a first page with
        ' count 25 and a second with count 40 from 25. _isCollated True marks the last part for
        ' this axis.
        _paperSize = SharedState.KenkokuSetugoCount
        If _paperSize < 26 And BatchIndex = 0 Then
            SharedState.KenkokuSetugoCount = _paperSize
            _orientation = 0
            _isCollated = True
        ElseIf _paperSize >= 26 And BatchIndex = 0 Then
            SharedState.KenkokuSetugoCount = 25
            _orientation = 0
            BatchIndex = 1
        ElseIf _paperSize >= 26 And _paperSize < 51 And BatchIndex = 1 Then
            SharedState.KenkokuSetugoCount = _paperSize
            _orientation = 25
            _isCollated = True
        End If
        DrawDimensionTable(e.Graphics)
        ' When XWidth2(0) equals XWidth2(1) and HariXWidth2 is 0, DrawAxisFrameDetail is left out,
        ' but the paging below still runs.
        If SharedState.AxisDisplay = 1 And SharedState.XWidth2(0) = SharedState.XWidth2(1) And SharedState.HariXWidth2 = 0 Then
            If _isCollated = True Then
                GoTo JikuX_set
            Else
                GoTo JikuX_hozon
            End If
        End If
        DrawAxisFrameDetail(e.Graphics)
        If _isCollated = False Then
            GoTo JikuX_hozon
        End If
JikuX_set:
        ' A non-zero _axisValue limits the section to the axis already drawn; no next axis is
        ' searched for.
        If _axisValue <> 0 Then
            _sectionIndex = 1
            GoTo JikuX_end
        End If
        ' Finds the next axis: the lowest column-9 number above YTori among SinData rows with
        ' column 0 = 2 and column 7 = 2. Values are tried one at a time from YTori + 1 up to
        ' YSinCount. With YTori 3 and rows numbered 5 and 7, j = 2 finds 5. A hit restarts the
        ' joint paging for the new axis and sets _sectionIndex 2, meaning another page follows.
        If SharedState.AxisDisplay = 1 And SharedState.YTori < SharedState.YSinCount Then
            For j = 1 To SharedState.YSinCount - SharedState.YTori
                For i = 1 To SharedState.SinCount
                    If SharedState.SinData(i, 0) = 2 And SharedState.SinData(i, 7) = 2 And SharedState.YTori + j = SharedState.SinData(i, 9) Then
                        SharedState.YTori = SharedState.SinData(i, 9)
                        BatchIndex = 0
                        _isCollated = False
                        _sectionIndex = 2
                        GoTo JikuX_hozon
                    End If
                Next
            Next
        End If
        _sectionIndex = 1
        GoTo JikuX_end
JikuX_hozon:
        ' Paging setting 0 with a split joint list: the rest goes on the next page. That call
        ' re-enters JikuX for the same axis with BatchIndex 1.
        If _cachedFeedSetting = 0 And BatchIndex = 1 Then
            e.HasMorePages = True
            Exit Sub
        End If
        ' Paging setting 1 puts two frames on each page. ResetMarker 1 means the first slot is
        ' used, so the loop draws the next frame on the same Graphics. At 2 the page is complete
        ' and the marker goes back to 1. At any other value, such as the parked 100, each frame
        ' gets its own page.
        If _cachedFeedSetting = 1 Then
            If ResetMarker = 2 Then
                ResetMarker = 1
            ElseIf ResetMarker = 1 Then
                ResetMarker = 2
                GoTo JikuX_loop
            End If
        End If
JikuX_end:
        ' _sectionIndex 2 means another axis was found and gets its own page; 1 means the X frames
        ' are done.
        If _sectionIndex = 2 Then
            e.HasMorePages = True
            Exit Sub
        End If
        ' Even when the job ends here, the YTori reset below still runs before the method returns.
        If Check軸組Ｙ方向.Checked = False And _
              Check軸組斜め方向.Checked = False And CheckＮ値一覧.Checked = False And _
              Check補足説明.Checked = False And Check目次印刷.Checked = False Then
            ColumnIndex = 100
            _sheetKind = 100
            PartIndex = 100
            SubStepIndex = 100
            _sectionIndex = 100
            ResetMarker = 100
            SharedState.FloorPartitionDirection = 100
            _pageNumber = 1
            BatchIndex = 0
            _pageCounter = 0
            e.HasMorePages = False
        ElseIf Check軸組Ｙ方向.Checked = False And _
                              Check軸組斜め方向.Checked = False And CheckＮ値一覧.Checked = False And _
                              Check補足説明.Checked = False And Check目次印刷.Checked = True Then
            _endPage = 0
            For k = 1 To 30
                If Val(_sheetCounts(k)) > 0 And _endPage < Val(_sheetCounts(k)) Then
                    _endPage = Val(_sheetCounts(k))
                End If
            Next
            If _startPage <> _endPage Then
                SubStepIndex = 1
                _sheetKind = _sheetKind + 1
                e.HasMorePages = True
            Else
                ColumnIndex = 100
                _sheetKind = 100
                PartIndex = 100
                SubStepIndex = 100
                _sectionIndex = 100
                ResetMarker = 100
                SharedState.FloorPartitionDirection = 100
                _pageNumber = 1
                BatchIndex = 0
                _pageCounter = 0
                e.HasMorePages = False
            End If
        Else
            ' ResetMarker 1 starts the two-frames-per-page pairing afresh for the Y section.
            ResetMarker = 1
            _sheetKind = _sheetKind + 1
            _sectionIndex = 1
            e.HasMorePages = True
        End If
        ' YTori is advanced while the frames print. Here it is set back to the lowest matching
        ' column-9 number, or 0 when no row matches, so a later pass starts from the lowest number
        ' again. For rows numbered 3, 1 and 5 it becomes 1.
        SharedState.YTori = 0
        For i = 1 To SharedState.SinCount
            If SharedState.SinData(i, 0) = 2 And SharedState.SinData(i, 7) = 2 Then
                If SharedState.YTori = 0 Then
                    SharedState.YTori = SharedState.SinData(i, 9)
                ElseIf SharedState.YTori > SharedState.SinData(i, 9) Then
                    SharedState.YTori = SharedState.SinData(i, 9)
                End If
            End If
        Next
        Exit Sub
JikuY:
        '軸組図Ｙ方向
        PrintPage(e.Graphics)
        If _sheetCounts(15) = 0 Then _sheetCounts(15) = _pageNumber - 1
JikuY_loop:
        ' AxisDisplay 2 selects the Y forms of the skip test and the axis search below.
        SharedState.AxisDisplay = 2
        DrawAxisFrameGrid(e.Graphics)
        DrawAxisFrameBeams(e.Graphics)
        DrawYAxisFrameWalls(e.Graphics)
        BuildJointTable()
        CalculateAllMatches()
        _paperSize = SharedState.KenkokuSetugoCount
        If _paperSize < 26 And BatchIndex = 0 Then
            SharedState.KenkokuSetugoCount = _paperSize
            _orientation = 0
            _isCollated = True
        ElseIf _paperSize >= 26 And BatchIndex = 0 Then
            SharedState.KenkokuSetugoCount = 25
            _orientation = 0
            BatchIndex = 1
        ElseIf _paperSize >= 26 And _paperSize < 51 And BatchIndex = 1 Then
            SharedState.KenkokuSetugoCount = _paperSize
            _orientation = 25
            _isCollated = True
        End If
        DrawDimensionTable(e.Graphics)
        ' Y frames use the same skip rule with the Y widths and HariYWidth2.
        If SharedState.AxisDisplay = 2 And SharedState.YWidth2(0) = SharedState.YWidth2(1) And SharedState.HariYWidth2 = 0 Then
            If _isCollated = True Then
                GoTo JikuY_set
            Else
                GoTo JikuY_hozon
            End If
        End If
        DrawAxisFrameDetail(e.Graphics)
        If _isCollated = False Then
            GoTo JikuY_hozon
        End If
JikuY_set:
        ' A non-zero _axisValue stops the Y section after one axis as well.
        If _axisValue <> 0 Then
            _sectionIndex = 1
            GoTo JikuY_end
        End If
        ' Y frames walk the lines with column 0 = 1 using XTori, the same way X frames walk YTori.
        If SharedState.AxisDisplay = 2 And SharedState.XTori < SharedState.XSinCount Then
            For j = 1 To SharedState.XSinCount - SharedState.XTori
                For i = 1 To SharedState.SinCount
                    If SharedState.SinData(i, 0) = 1 And SharedState.SinData(i, 7) = 2 And SharedState.XTori + j = SharedState.SinData(i, 9) Then
                        SharedState.XTori = SharedState.SinData(i, 9)
                        BatchIndex = 0
                        _isCollated = False
                        _sectionIndex = 2
                        GoTo JikuY_hozon
                    End If
                Next
            Next
        End If
        _sectionIndex = 1
        GoTo JikuY_end
JikuY_hozon:
        If _cachedFeedSetting = 0 And BatchIndex = 1 Then
            e.HasMorePages = True
            Exit Sub
        End If
        If _cachedFeedSetting = 1 Then
            If ResetMarker = 2 Then
                ResetMarker = 1
            ElseIf ResetMarker = 1 Then
                ResetMarker = 2
                GoTo JikuY_loop
            End If
        End If
JikuY_end:
        If _sectionIndex = 2 Then
            e.HasMorePages = True
            Exit Sub
        End If
        If Check軸組斜め方向.Checked = False And CheckＮ値一覧.Checked = False And _
              Check補足説明.Checked = False And Check目次印刷.Checked = False Then
            ColumnIndex = 100
            _sheetKind = 100
            PartIndex = 100
            SubStepIndex = 100
            _sectionIndex = 100
            ResetMarker = 100
            SharedState.FloorPartitionDirection = 100
            _pageNumber = 1
            BatchIndex = 0
            _pageCounter = 0
            e.HasMorePages = False
        ElseIf Check軸組斜め方向.Checked = False And CheckＮ値一覧.Checked = False And _
            Check補足説明.Checked = False And Check目次印刷.Checked = True Then
            _endPage = 0
            For k = 1 To 30
                If Val(_sheetCounts(k)) > 0 And _endPage < Val(_sheetCounts(k)) Then
                    _endPage = Val(_sheetCounts(k))
                End If
            Next
            If _startPage <> _endPage Then
                SubStepIndex = 1
                _sheetKind = _sheetKind + 1
                e.HasMorePages = True
            Else
                ColumnIndex = 100
                _sheetKind = 100
                PartIndex = 100
                SubStepIndex = 100
                _sectionIndex = 100
                ResetMarker = 100
                SharedState.FloorPartitionDirection = 100
                _pageNumber = 1
                BatchIndex = 0
                _pageCounter = 0
                e.HasMorePages = False
            End If
        Else
            ResetMarker = 1
            _sheetKind = _sheetKind + 1
            _sectionIndex = 1
            e.HasMorePages = True
        End If
        ' XTori goes back to its lowest number after the Y frames, as YTori does after the X
        ' frames.
        SharedState.XTori = 0
        For i = 1 To SharedState.SinCount
            If SharedState.SinData(i, 0) = 1 And SharedState.SinData(i, 7) = 2 Then
                If SharedState.XTori = 0 Then
                    SharedState.XTori = SharedState.SinData(i, 9)
                ElseIf SharedState.XTori > SharedState.SinData(i, 9) Then
                    SharedState.XTori = SharedState.SinData(i, 9)
                End If
            End If
        Next
        Exit Sub
' The first page of the diagonal section is the plan; the frames start at SubStepIndex 2.
JikuN:
        '軸組図斜め方向
        If SubStepIndex = 1 Then
            DrawDiagonalAxisPlanPage(e.Graphics)
            If _sheetCounts(16) = 0 Then _sheetCounts(16) = _pageNumber - 1
            DrawTitle(e.Graphics)
            DrawPlot(e.Graphics)
            DrawAllFloorRoomShapes(e.Graphics)
            DrawPlan(e.Graphics)
            If SharedState.KanaKeisanCHK = 1 Then
                DrawAxisLabels(e.Graphics)
            End If
            ApplyPanelOffset(e.Graphics)
            ' The frames start on the next call, with whatever NTori holds at that point.
            SubStepIndex = 2
            e.HasMorePages = True
            Exit Sub
        End If
        ' DrawDiagonalAxisFramePage is called once per page. JikuN_loop may add a second frame to
        ' the same page.
        DrawDiagonalAxisFramePage(e.Graphics)
JikuN_loop:
        SharedState.AxisDisplay = 3
        DrawDiagonalAxisFrameGrid(e.Graphics)
        ' Column 0 of the current diagonal row selects the drawing. 3 uses DrawCadPage and the X
        ' widths in the test below; 4 uses DrawCadData and the Y widths.
        If SharedState.NanameSinData(SharedState.NTori, 0) = 3 Then
            DrawCadPage(e.Graphics)
        End If
        If SharedState.NanameSinData(SharedState.NTori, 0) = 4 Then
            DrawCadData(e.Graphics)
        End If
        ' Diagonal frames rebuild their tables with RebuildKenkokuTables, where the X and Y frames
        ' call BuildJointTable.
        RebuildKenkokuTables()
        DrawDiagonalAxisFrameBeams(e.Graphics)
        CalculateAllMatches()
        _paperSize = SharedState.KenkokuSetugoCount
        ' Unlike X and Y, the diagonal count is capped at 50 first. For 60 joints the pages then
        ' get 25, and then a count of 50 from 25.
        If _paperSize > 50 Then _paperSize = 50
        If _paperSize < 26 And BatchIndex = 0 Then
            SharedState.KenkokuSetugoCount = _paperSize
            _orientation = 0
            _isCollated = True
        ElseIf _paperSize >= 26 And BatchIndex = 0 Then
            SharedState.KenkokuSetugoCount = 25
            _orientation = 0
            BatchIndex = 1
        ElseIf _paperSize >= 26 And _paperSize < 51 And BatchIndex = 1 Then
            SharedState.KenkokuSetugoCount = _paperSize
            _orientation = 25
            _isCollated = True
        End If
        DrawDimensionTable(e.Graphics)
        ' The skip test uses the X widths for type 3 rows and the Y widths for type 4. No Hari
        ' width is checked here.
        If SharedState.AxisDisplay = 3 And _
            ((SharedState.NanameSinData(SharedState.NTori, 0) = 3 And SharedState.XWidth2(0) = SharedState.XWidth2(1)) Or _
            (SharedState.NanameSinData(SharedState.NTori, 0) = 4 And SharedState.YWidth2(0) = SharedState.YWidth2(1))) Then
            If _isCollated = True Then
                GoTo JikuN_set
            Else
                GoTo JikuN_hozon
            End If
        End If
        DrawAxisFrameDetail(e.Graphics)
        If _isCollated = False Then
            GoTo JikuN_hozon
        End If
JikuN_set:
        If _axisValue <> 0 Then
            _sectionIndex = 1
            GoTo JikuN_end
        End If
        ' Diagonal axes are taken in plain NTori order, one step at a time up to NanameSinCount,
        ' instead of by a number search.
        If SharedState.NTori < SharedState.NanameSinCount Then
            SharedState.NTori = SharedState.NTori + 1
            BatchIndex = 0
            _isCollated = False
            _sectionIndex = 2
        Else
            _sectionIndex = 1
            GoTo JikuN_end
        End If
JikuN_hozon:
        ' Same early page break for a split joint list and two-frames-per-page pairing as
        ' JikuX_hozon.
        If _cachedFeedSetting = 0 And BatchIndex = 1 Then
            e.HasMorePages = True
            Exit Sub
        End If
        If _cachedFeedSetting = 1 And ResetMarker = 2 Then
            ResetMarker = 1
        ElseIf _cachedFeedSetting = 1 And ResetMarker = 1 Then
            ResetMarker = 2
            GoTo JikuN_loop
        End If
JikuN_end:
        ' _sectionIndex 2 asks for the next diagonal axis page, and the X and Y cursor resets
        ' below still run.
        If _sectionIndex = 2 Then
            e.HasMorePages = True
        ElseIf CheckＮ値一覧.Checked = False And _
            Check補足説明.Checked = False And Check目次印刷.Checked = False Then
            SetugoCalcDone = False
            ColumnIndex = 100
            _sheetKind = 100
            PartIndex = 100
            SubStepIndex = 100
            _sectionIndex = 100
            ResetMarker = 100
            SharedState.FloorPartitionDirection = 100
            _pageNumber = 1
            BatchIndex = 0
            _pageCounter = 0
            e.HasMorePages = False
        Else
            ' Moving to section 18 clears SetugoCalcDone. The hardware tables are then set up on
            ' its first visit, provided SetugoKekkaKeisanCHK is also False.
            SetugoCalcDone = False
            ResetMarker = 1
            SubStepIndex = 1
            _sheetKind = _sheetKind + 1
            _sectionIndex = 1
            e.HasMorePages = True
        End If
        ' After the diagonal frames, YTori and XTori are both set back to their lowest numbers, as
        ' at the end of the X and Y sections.
        SharedState.YTori = 0
        For i = 1 To SharedState.SinCount
            If SharedState.SinData(i, 0) = 2 And SharedState.SinData(i, 7) = 2 Then
                If SharedState.YTori = 0 Then
                    SharedState.YTori = SharedState.SinData(i, 9)
                ElseIf SharedState.YTori > SharedState.SinData(i, 9) Then
                    SharedState.YTori = SharedState.SinData(i, 9)
                End If
            End If
        Next
        SharedState.XTori = 0
        For i = 1 To SharedState.SinCount
            If SharedState.SinData(i, 0) = 1 And SharedState.SinData(i, 7) = 2 Then
                If SharedState.XTori = 0 Then
                    SharedState.XTori = SharedState.SinData(i, 9)
                ElseIf SharedState.XTori > SharedState.SinData(i, 9) Then
                    SharedState.XTori = SharedState.SinData(i, 9)
                End If
            End If
        Next
        Exit Sub
Kanamono_A_kara:
        '金物一覧表
        DrawHardwareListPage(e.Graphics)
        If _sheetCounts(17) = 0 Then _sheetCounts(17) = _pageNumber - 1
        DrawHardwareListTable(e.Graphics)
        ' BatchIndex 1 keeps the current floor for another list page.
        If BatchIndex = 1 Then
            e.HasMorePages = True
            Exit Sub
        End If
        ' After the last floor, the hardware plan follows at SubStepIndex 2 when it is ticked.
        If _sectionIndex = SharedState.Kaidate + 1 Then
            If Check平面図金物.Checked = True Then
                _sectionIndex = 1
                SubStepIndex = 2
                ' With A4 plans the hardware plan is printed next. With A3 plans another page is
                ' requested only when 補足説明 or 目次印刷 follows.
                If Check平面図Ａ３.Checked = False Then
                    ' With A4 plans, the next call prints Kanamono_Aduke through section 18's
                    ' SubStepIndex 2 branch.
                    e.HasMorePages = True
                ElseIf Check補足説明.Checked = True Or Check目次印刷.Checked = True Then
                    e.HasMorePages = True
                Else
                    e.HasMorePages = False
                End If
            ElseIf Check補足説明.Checked = False And Check目次印刷.Checked = False Then
                SetugoCalcDone = False
                ColumnIndex = 100
                _sheetKind = 100
                PartIndex = 100
                SubStepIndex = 100
                _sectionIndex = 100
                ResetMarker = 100
                SharedState.FloorPartitionDirection = 100
                _pageNumber = 1
                BatchIndex = 0
                _pageCounter = 0
                e.HasMorePages = False
            ElseIf Check補足説明.Checked = False And Check目次印刷.Checked = True Then
                _endPage = 0
                For k = 1 To 30
                    If Val(_sheetCounts(k)) > 0 And _endPage < Val(_sheetCounts(k)) Then
                        _endPage = Val(_sheetCounts(k))
                    End If
                Next
                If _startPage <> _endPage Then
                    SubStepIndex = 1
                    _sheetKind = _sheetKind + 1
                    e.HasMorePages = True
                Else
                    ColumnIndex = 100
                    _sheetKind = 100
                    PartIndex = 100
                    SubStepIndex = 100
                    _sectionIndex = 100
                    ResetMarker = 100
                    SharedState.FloorPartitionDirection = 100
                    _pageNumber = 1
                    BatchIndex = 0
                    _pageCounter = 0
                    e.HasMorePages = False
                End If
            Else
                SetugoCalcDone = False
                _sectionIndex = 1
                SubStepIndex = 1
                _sheetKind = _sheetKind + 1
                e.HasMorePages = True
            End If
            ' The axis cursors are set back on every path that leaves the hardware list at its
            ' last floor.
            SharedState.YTori = 0
            For i = 1 To SharedState.SinCount
                If SharedState.SinData(i, 0) = 2 And SharedState.SinData(i, 7) = 2 Then
                    If SharedState.YTori = 0 Then
                        SharedState.YTori = SharedState.SinData(i, 9)
                    ElseIf SharedState.YTori > SharedState.SinData(i, 9) Then
                        SharedState.YTori = SharedState.SinData(i, 9)
                    End If
                End If
            Next
            SharedState.XTori = 0
            For i = 1 To SharedState.SinCount
                If SharedState.SinData(i, 0) = 1 And SharedState.SinData(i, 7) = 2 Then
                    If SharedState.XTori = 0 Then
                        SharedState.XTori = SharedState.SinData(i, 9)
                    ElseIf SharedState.XTori > SharedState.SinData(i, 9) Then
                        SharedState.XTori = SharedState.SinData(i, 9)
                    End If
                End If
            Next
        Else
            ' Another floor follows; the list runs from the current _sectionIndex up to Kaidate +
            ' 1.
            _sectionIndex = _sectionIndex + 1
            e.HasMorePages = True
        End If
        Exit Sub
' IsDrawingFrame is True only while this plan is drawn. One page is printed per floor up to
' Kaidate + 1.
Kanamono_Aduke:
        '平面図金物
        IsDrawingFrame = True
        DrawHardwarePlanPage(e.Graphics)
        If _sheetCounts(17) = 0 Then _sheetCounts(17) = _pageNumber - 1
        DrawHardwarePlanHeading(e.Graphics)
        DrawPlot(e.Graphics)
        ' The hardware plan uses PaintRoomShapes and DrawCells in place of the room names and
        ' markers of the floor plans.
        PaintRoomShapes(e.Graphics)
        DrawCadLines(e.Graphics)
        DrawCells(e.Graphics)
        DrawPlanMarks(e.Graphics)
        If SharedState.KanaKeisanCHK = 1 Then
            DrawAxisLabels(e.Graphics)
        End If
        ApplyPanelOffset(e.Graphics)
        IsDrawingFrame = False
        ' _isReady is cleared after every hardware plan page, together with IsDrawingFrame.
        _isReady = False
        If _sectionIndex = SharedState.Kaidate + 1 Then
            If Check補足説明.Checked = False And Check目次印刷.Checked = False Then
                SetugoCalcDone = False
                ColumnIndex = 100
                _sheetKind = 100
                PartIndex = 100
                SubStepIndex = 100
                _sectionIndex = 100
                ResetMarker = 100
                SharedState.FloorPartitionDirection = 100
                _pageNumber = 1
                BatchIndex = 0
                _pageCounter = 0
                e.HasMorePages = False
            ElseIf Check補足説明.Checked = False And Check目次印刷.Checked = True Then
                _endPage = 0
                For k = 1 To 30
                    If Val(_sheetCounts(k)) > 0 And _endPage < Val(_sheetCounts(k)) Then
                        _endPage = Val(_sheetCounts(k))
                    End If
                Next
                If _startPage <> _endPage Then
                    SubStepIndex = 1
                    _sheetKind = _sheetKind + 1
                    e.HasMorePages = True
                Else
                    ColumnIndex = 100
                    _sheetKind = 100
                    PartIndex = 100
                    SubStepIndex = 100
                    _sectionIndex = 100
                    ResetMarker = 100
                    SharedState.FloorPartitionDirection = 100
                    _pageNumber = 1
                    BatchIndex = 0
                    _pageCounter = 0
                    e.HasMorePages = False
                End If
            Else
                SetugoCalcDone = False
                _sectionIndex = 1
                SubStepIndex = 1
                _sheetKind = _sheetKind + 1
                e.HasMorePages = True
            End If
            SharedState.YTori = 0
            For i = 1 To SharedState.SinCount
                If SharedState.SinData(i, 0) = 2 And SharedState.SinData(i, 7) = 2 Then
                    If SharedState.YTori = 0 Then
                        SharedState.YTori = SharedState.SinData(i, 9)
                    ElseIf SharedState.YTori > SharedState.SinData(i, 9) Then
                        SharedState.YTori = SharedState.SinData(i, 9)
                    End If
                End If
            Next
            SharedState.XTori = 0
            For i = 1 To SharedState.SinCount
                If SharedState.SinData(i, 0) = 1 And SharedState.SinData(i, 7) = 2 Then
                    If SharedState.XTori = 0 Then
                        SharedState.XTori = SharedState.SinData(i, 9)
                    ElseIf SharedState.XTori > SharedState.SinData(i, 9) Then
                        SharedState.XTori = SharedState.SinData(i, 9)
                    End If
                End If
            Next
            Exit Sub
        End If
        _sectionIndex = _sectionIndex + 1
        e.HasMorePages = True
        Exit Sub
Hosoku:
        '補足説明
        DrawPageContents(e.Graphics)
        ' 補足説明 is section 19 and is recorded as _sheetCounts(18).
        If _sheetCounts(18) = 0 Then _sheetCounts(18) = _pageNumber - 1
        DrawSupplementaryPage(e.Graphics)
        If Check目次印刷.Checked = False Then
            ColumnIndex = 100
            _sheetKind = 100
            PartIndex = 100
            SubStepIndex = 100
            _sectionIndex = 100
            ResetMarker = 100
            SharedState.FloorPartitionDirection = 100
            _pageNumber = 1
            BatchIndex = 0
            _pageCounter = 0
            e.HasMorePages = False
            Exit Sub
        End If
        _endPage = 0
        For k = 1 To 30
            If Val(_sheetCounts(k)) > 0 And _endPage < Val(_sheetCounts(k)) Then
                _endPage = Val(_sheetCounts(k))
            End If
        Next
        ' This is the same contents decision as Kasyonaisiyou19. It is made after this page has
        ' recorded _sheetCounts(18), so that entry is part of the maximum.
        If _startPage <> _endPage Then
            ' Section 20 runs on the next call and prints the contents page.
            _sheetKind = _sheetKind + 1
            e.HasMorePages = True
        Else
            ColumnIndex = 100
            _sheetKind = 100
            PartIndex = 100
            SubStepIndex = 100
            _sectionIndex = 100
            ResetMarker = 100
            SharedState.FloorPartitionDirection = 100
            _pageNumber = 1
            _pageCounter = 0
            e.HasMorePages = False
            BatchIndex = 0
        End If
        Exit Sub
Mokuji_A3zu:
        ' The contents page is always the last page, and the position fields are parked before the
        ' finish message appears.
        DrawRecordedContentsPage(e.Graphics)
        ColumnIndex = 100
        _sheetKind = 100
        PartIndex = 100
        SubStepIndex = 100
        _sectionIndex = 100
        ResetMarker = 100
        SharedState.FloorPartitionDirection = 100
        _pageNumber = 1
        _pageCounter = 0
        e.HasMorePages = False
        ' MessageBox.Show is modal, so this PrintPage call, and the print or preview it belongs
        ' to, waits until the box is closed.
        System.Windows.Forms.MessageBox.Show(Messages.FinishedMessage(), Messages.FinishedTitle(), System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation, System.Windows.Forms.MessageBoxDefaultButton.Button1)
        Exit Sub

Chokkaritu:
        '直下率
        DrawDirectSupportFrame(e.Graphics)
        DrawDirectSupportTable(e.Graphics)
        DrawPlot(e.Graphics)
        PaintRoomShapesWithNames(e.Graphics)
        DrawCadLines(e.Graphics)
        DrawDirectSupportPlan(e.Graphics)
        If SharedState.KanaKeisanCHK = 1 Then
            DrawAxisLabels(e.Graphics)
        End If
        ApplyPanelOffset(e.Graphics)
        ' One page per floor from the current _sectionIndex up to Kaidate + 1, so _sectionIndex
        ' must be 1 when the job starts.
        If _sectionIndex = SharedState.Kaidate + 1 Then
            _pageCounter = 0
            e.HasMorePages = False
        Else
            ' For example, with Kaidate 1 the 直下率 job prints floors 1 and 2 and then ends.
            _sectionIndex = _sectionIndex + 1
            e.HasMorePages = True
        End If
    End Sub

End Class
End Namespace
