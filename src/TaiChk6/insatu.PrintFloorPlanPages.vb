' Prints the floor-plan series one page per PrintPage event and keeps its position between calls
' in form fields. _sheetKind picks the series (31 for the plan variants, 32 for the hardware
' plan), SubStepIndex picks the variant within series 31 (1 to 5), and _sectionIndex counts pages
' of the current variant up to SharedState.Kaidate + 1. A dispatcher at label A1 skips variants
' whose checkbox is off and jumps to one of the drawing blocks PL1 to PL6. Each block draws a page
' with the same layered sequence of draw calls, then advances the counters and sets
' e.HasMorePages. When Check直下率 is checked, only the direct-support pages are printed.
Imports System.Drawing.Printing
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws exactly one page per call, so all progress lives in fields. Setting e.HasMorePages to
    ''' True makes PrintDocument raise this event again, and the next call resumes from the stored
    ''' _sheetKind, SubStepIndex and _sectionIndex.
    ''' </summary>
    Private Sub PrintFloorPlanPages(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles printDocument3.PrintPage
        CheckAcettaaFileSize()

        ' The plan series and the direct-support pages are exclusive. With Check直下率 checked,
        ' everything down to the direct-support block is skipped.
        If Check直下率.Checked = False Then
' Re-entry point of the dispatcher. Each skipped variant bumps SubStepIndex or _sheetKind and
' jumps back here until a drawing block is chosen or the job ends.
A1:
            Select Case _sheetKind
                Case 31
                    If Check平面図.Checked Then
                        ' Variants are tried in a fixed order: 1 base plan, 2 Check平面改修, 3
                        ' Check平面接合, 4 Check平面基礎, 5 Check平面劣化. Variant 1 always prints while
                        ' Check平面図 is on.
                        Select Case SubStepIndex
                            Case 1
                                GoTo PL1
                            Case 2
                                If Check平面改修.Checked Then GoTo PL2
                                SubStepIndex = 3
                                GoTo A1
                            Case 3
                                If Check平面接合.Checked Then GoTo PL3
                                SubStepIndex = 4
                                GoTo A1
                            Case 4
                                If Check平面基礎.Checked Then GoTo PL4
                                SubStepIndex = 5
                                GoTo A1
                            Case 5
                                ' When the last variant is off, series 31 is finished, so the next
                                ' pass through A1 lands in series 32 with SubStepIndex reset to 1.
                                If Check平面劣化.Checked Then GoTo PL5
                                SubStepIndex = 1
                                _sheetKind = _sheetKind + 1
                                GoTo A1
                            Case Else
                                GoTo A1
                        End Select
                    End If
                    ' Reached only when Check平面図 is off. The whole plan series is skipped and
                    ' control goes straight to series 32.
                    SubStepIndex = 1
                    _sheetKind = _sheetKind + 1
                    GoTo A1
                Case 32
                    ' Series 32 prints only when both CheckＮ値一覧 and Check平面図金物 are on. Otherwise
                    ' the job ends here without drawing a page.
                    If CheckＮ値一覧.Checked And Check平面図金物.Checked Then
                        ' The joint calculation runs once per pass through series 32. Later
                        ' hardware pages reuse its result because SetugoCalcDone stays True until
                        ' the job ends or the plan series hands over again.
                        If SetugoCalcDone Then GoTo PL6

                        ' When SharedState.SetugoKekkaKeisanCHK is already True, the existing
                        ' shared tables are kept as they are and no recalculation happens, but the
                        ' flag below is still set.
                        If SharedState.SetugoKekkaKeisanCHK = False Then
                            Dim Wi As Integer
                            Dim Wj As Integer
                            ' Blanks indices 0 through 52 in both dimensions of every result
                            ' table, so results from an earlier job cannot leak into the new
                            ' calculation.
                            For Wi = 0 To 52
                                For Wj = 0 To 52
                                    SharedState.SetugoKekka1(Wi, Wj) = ""
                                    SharedState.SetugoKekka2(Wi, Wj) = ""
                                    SharedState.Table3Result1(Wi, Wj) = ""
                                    SharedState.Table3Result2(Wi, Wj) = ""

                                    SharedState.ToshiHasira(Wi, Wj) = ""
                                    SharedState.SumiHashira1(Wi, Wj) = ""
                                    SharedState.SumiHashira2(Wi, Wj) = ""
                                    SharedState.SetugoSiyo1(Wi, Wj) = ""
                                    SharedState.SetugoSiyo2(Wi, Wj) = ""
                                Next
                            Next

                            ' These five steps run in this fixed order, and only after the tables
                            ' have been blanked.
                            BuildJunctionTables()
                            BuildResultTables()
                            CalculateResults()
                            ResolveJunctions()
                            FillKanaCounts()
                        End If

                        SetugoCalcDone = True
                        GoTo PL6
                    End If

                    ' The job-end reset assigns 100 to every counter. _sheetKind is then
                    ' overwritten with 31 so the next print job starts at the plan series. This
                    ' path leaves SetugoCalcDone and BatchIndex unchanged.
                    ColumnIndex = 100
                    _sheetKind = 100
                    PartIndex = 100
                    SubStepIndex = 100
                    _sectionIndex = 100
                    ResetMarker = 100
                    SharedState.FloorPartitionDirection = 100

                    _sheetKind = 31
                    _pageNumber = 1
                    ' No page is drawn on this call, yet the event ends with HasMorePages False,
                    ' which stops the job.
                    e.HasMorePages = False
                    Exit Sub
                Case Else
                    GoTo A1
            End Select

' Base plan page. The draw calls are ordered as layers: page frame and heading first, then grid,
' rooms, lines and markers, and the serial number last.
PL1:
            DrawRetrofitOrA3BasePlanPage(e.Graphics)
            DrawA3BasePlanHeading(e.Graphics)    '枠
            DrawA3PlanGrid(e.Graphics)
            PaintRoomShapesWithNames(e.Graphics) '枠

            DrawCadLines(e.Graphics)    '枠内タイトル
            DrawCadShapes(e.Graphics)    '枠内上段の住所名前印字部・ＳＰ２が条件に入る
            DrawCenterMarkers(e.Graphics)     'ページ数
            DrawCircleMarkers(e.Graphics)    '住所名前印字部・ＳＰ２(改修後)が条件に入る
            DrawWallSpec1LowerOrA3PlanPage(e.Graphics)
            ' Axis labels are drawn only when SharedState.KanaKeisanCHK equals 1.
            If SharedState.KanaKeisanCHK = 1 Then
                DrawAxisLabels(e.Graphics)
            End If

            CenterView(e.Graphics)   '通し番号
            ' The last section of this variant has been printed. For example, with Kaidate = 1,
            ' the pages at _sectionIndex 1 and 2 print, and the switch happens after the second.
            If _sectionIndex = SharedState.Kaidate + 1 Then
                ' When none of the later variants are selected, the plan series is complete. The
                ' job then either ends or moves to series 32.
                If Check平面改修.Checked = False And Check平面接合.Checked = False And _
                    Check平面基礎.Checked = False And Check平面劣化.Checked = False Then
                    _sectionIndex = 1

                    If CheckＮ値一覧.Checked = False Or (CheckＮ値一覧.Checked = True And Check平面図金物.Checked = False) Then
                        ColumnIndex = 100
                        _sheetKind = 100
                        PartIndex = 100
                        SubStepIndex = 100
                        _sectionIndex = 100
                        ResetMarker = 100
                        SharedState.FloorPartitionDirection = 100
                        _sheetKind = 31

                        ' SetugoCalcDone is cleared on every exit from the plan series. This way
                        ' the first hardware page of a later pass recalculates.
                        SetugoCalcDone = False
                        _pageNumber = 1
                        BatchIndex = 0
                        e.HasMorePages = False
                        Exit Sub
                    Else
                        SetugoCalcDone = False
                        SubStepIndex = 1
                        ' Hands over to series 32 for the next page. HasMorePages is True so the
                        ' event fires again and A1 dispatches to PL6.
                        _sheetKind = _sheetKind + 1
                        e.HasMorePages = True
                        Exit Sub
                    End If
                Else
                    ' Starts the next variant at section 1. If that variant is unchecked, the
                    ' dispatcher keeps stepping forward from SubStepIndex 2.
                    _sectionIndex = 1
                    SubStepIndex = 2
                    e.HasMorePages = True
                    Exit Sub
                End If
            Else
                ' More sections remain, so the same variant prints again on the next call.
                _sectionIndex = _sectionIndex + 1
                e.HasMorePages = True
                Exit Sub
            End If

' Retrofit plan page. Its end-of-variant logic mirrors PL1, but it checks only the variants after
' it.
PL2:
            DrawA3RetrofitPlanPage(e.Graphics)  ' 改修工事の項目が選択の場合の表
            DrawA3RetrofitPlanHeading(e.Graphics)

            DrawA3PlanGrid(e.Graphics)

            PaintRoomShapesWithNames(e.Graphics) '枠

            DrawCadLines(e.Graphics)    '枠内タイトル
            DrawCadShapes(e.Graphics)    '枠内上段の住所名前印字部・ＳＰ２が条件に入る
            DrawCenterMarkers(e.Graphics)     'ページ数
            DrawCircleMarkers(e.Graphics)    '住所名前印字部・ＳＰ２(改修後)が条件に入る
            DrawWallSpec1LowerOrA3PlanPage(e.Graphics)

            If SharedState.KanaKeisanCHK = 1 Then
                DrawAxisLabels(e.Graphics)
            End If

            CenterView(e.Graphics)   '通し番号
            ' On the last section, the joint, foundation and deterioration checkboxes decide
            ' whether to continue at SubStepIndex 3 or leave the series.
            If _sectionIndex = SharedState.Kaidate + 1 Then
                If Check平面接合.Checked = False And Check平面基礎.Checked = False _
                    And Check平面劣化.Checked = False Then
                    _sectionIndex = 1
                    If CheckＮ値一覧.Checked = False Or (CheckＮ値一覧.Checked = True And Check平面図金物.Checked = False) Then
                        ColumnIndex = 100
                        _sheetKind = 100
                        PartIndex = 100
                        SubStepIndex = 100
                        _sectionIndex = 100
                        ResetMarker = 100
                        SharedState.FloorPartitionDirection = 100
                        _sheetKind = 31

                        SetugoCalcDone = False
                        _pageNumber = 1
                        BatchIndex = 0
                        e.HasMorePages = False
                        Exit Sub
                    Else
                        SetugoCalcDone = False
                        SubStepIndex = 1
                        _sheetKind = _sheetKind + 1
                        e.HasMorePages = True
                        Exit Sub
                    End If
                Else
                    _sectionIndex = 1
                    SubStepIndex = 3
                    e.HasMorePages = True
                    Exit Sub
                End If
            Else
                _sectionIndex = _sectionIndex + 1
                e.HasMorePages = True
                Exit Sub
            End If

' Joint plan page. It continues to variant 4 only when Check平面基礎 or Check平面劣化 is on.
PL3:
            DrawA3JointPlanPage(e.Graphics)
            DrawA3JointPlanTitle(e.Graphics)

            DrawA3PlanGrid(e.Graphics)

            PaintRoomShapesWithNames(e.Graphics) '枠

            DrawCadLines(e.Graphics)    '枠内タイトル
            DrawCadShapes(e.Graphics)    '枠内上段の住所名前印字部・ＳＰ２が条件に入る
            DrawCenterMarkers(e.Graphics)     'ページ数
            DrawCircleMarkers(e.Graphics)    '住所名前印字部・ＳＰ２(改修後)が条件に入る
            DrawWallSpec1LowerOrA3PlanPage(e.Graphics)
            If SharedState.KanaKeisanCHK = 1 Then
                DrawAxisLabels(e.Graphics)
            End If

            CenterView(e.Graphics)   '通し番号

            If _sectionIndex = SharedState.Kaidate + 1 Then
                If Check平面基礎.Checked = False And Check平面劣化.Checked = False Then
                    _sectionIndex = 1
                    If CheckＮ値一覧.Checked = False Or (CheckＮ値一覧.Checked = True And Check平面図金物.Checked = False) Then
                        ColumnIndex = 100
                        _sheetKind = 100
                        PartIndex = 100
                        SubStepIndex = 100
                        _sectionIndex = 100
                        ResetMarker = 100
                        SharedState.FloorPartitionDirection = 100
                        _sheetKind = 31

                        SetugoCalcDone = False
                        _pageNumber = 1
                        BatchIndex = 0
                        e.HasMorePages = False
                        Exit Sub
                    Else
                        SetugoCalcDone = False
                        SubStepIndex = 1
                        _sheetKind = _sheetKind + 1
                        e.HasMorePages = True
                        Exit Sub
                    End If
                Else
                    _sectionIndex = 1
                    SubStepIndex = 4
                    e.HasMorePages = True
                    Exit Sub
                End If
            Else
                _sectionIndex = _sectionIndex + 1
                e.HasMorePages = True
                Exit Sub
            End If

' Foundation plan page. Unlike the other variants, it prints a single page regardless of
' SharedState.Kaidate.
PL4:
            DrawPlanPageFrame(e.Graphics)  '平面図基礎の図の印刷
            ' Forced to 1 before the remaining draw calls, so this page is always drawn as section
            ' 1.
            _sectionIndex = 1
            DrawLayoutSimple(e.Graphics)  '平面図基礎の金物一覧表
            DrawA3PlanGrid(e.Graphics)

            PaintRoomShapesWithNames(e.Graphics) '枠

            DrawCadLines(e.Graphics)    '枠内タイトル
            DrawCadShapes(e.Graphics)    '枠内上段の住所名前印字部・ＳＰ２が条件に入る
            DrawCenterMarkers(e.Graphics)     'ページ数
            DrawCircleMarkers(e.Graphics)    '住所名前印字部・ＳＰ２(改修後)が条件に入る
            DrawWallSpec1LowerOrA3PlanPage(e.Graphics)

            If SharedState.KanaKeisanCHK = 1 Then
                DrawAxisLabels(e.Graphics)
            End If

            CenterView(e.Graphics)   '通し番号

            ' With no section loop here, the only decision is whether the deterioration variant
            ' follows.
            If Check平面劣化.Checked = False Then
                _sectionIndex = 1
                If CheckＮ値一覧.Checked = False Or (CheckＮ値一覧.Checked = True And Check平面図金物.Checked = False) Then
                    ColumnIndex = 100
                    _sheetKind = 100
                    PartIndex = 100
                    SubStepIndex = 100
                    _sectionIndex = 100
                    ResetMarker = 100
                    SharedState.FloorPartitionDirection = 100
                    _sheetKind = 31

                    SetugoCalcDone = False
                    _pageNumber = 1
                    BatchIndex = 0
                    e.HasMorePages = False
                    Exit Sub
                Else
                    SetugoCalcDone = False
                    SubStepIndex = 1
                    _sheetKind = _sheetKind + 1
                    e.HasMorePages = True
                    Exit Sub
                End If
            Else
                _sectionIndex = 1
                SubStepIndex = 5
                e.HasMorePages = True
                Exit Sub
            End If

' Deterioration plan page. It is the last variant of series 31, so on its final section it always
' leaves the series.
PL5:
            DrawDiaphragmOrA3DeteriorationPlanPage(e.Graphics)
            DrawSectionTable(e.Graphics)
            DrawA3PlanGrid(e.Graphics)

            PaintRoomShapesWithNames(e.Graphics) '枠

            DrawCadLines(e.Graphics)    '枠内タイトル
            DrawCadShapes(e.Graphics)    '枠内上段の住所名前印字部・ＳＰ２が条件に入る
            DrawCenterMarkers(e.Graphics)     'ページ数
            DrawCircleMarkers(e.Graphics)    '住所名前印字部・ＳＰ２(改修後)が条件に入る
            DrawWallSpec1LowerOrA3PlanPage(e.Graphics)

            If SharedState.KanaKeisanCHK = 1 Then
                DrawAxisLabels(e.Graphics)
            End If

            CenterView(e.Graphics)  '通し番号

            ' Reaching Kaidate + 1 here ends the plan series. The job then either stops or
            ' continues into series 32.
            If _sectionIndex = SharedState.Kaidate + 1 Then
                _sectionIndex = 1
                If CheckＮ値一覧.Checked = False Or (CheckＮ値一覧.Checked = True And Check平面図金物.Checked = False) Then
                    ColumnIndex = 100
                    _sheetKind = 100
                    PartIndex = 100
                    SubStepIndex = 100
                    _sectionIndex = 100
                    ResetMarker = 100
                    SharedState.FloorPartitionDirection = 100
                    _sheetKind = 31

                    SetugoCalcDone = False
                    _pageNumber = 1
                    BatchIndex = 0
                    e.HasMorePages = False
                    Exit Sub
                Else
                    SetugoCalcDone = False
                    SubStepIndex = 1
                    _sheetKind = _sheetKind + 1
                    e.HasMorePages = True
                    Exit Sub
                End If
            Else
                _sectionIndex = _sectionIndex + 1
                e.HasMorePages = True
                Exit Sub
            End If

' Hardware plan page of series 32. It uses PaintRoomShapes and DrawCells in place of the named
' rooms and markers drawn on the plan variants.
PL6:
            ' IsDrawingFrame is True only while this page's draw calls run and is cleared right
            ' after the serial number is printed.
            IsDrawingFrame = True
            DrawDiaphragmListOrA3HardwarePlanPage(e.Graphics)
            DrawHardwarePlanHeading(e.Graphics)
            DrawA3PlanGrid(e.Graphics)

            PaintRoomShapes(e.Graphics)

            DrawCadLines(e.Graphics)    '枠内タイトル
            DrawCells(e.Graphics)
            DrawWallSpec1LowerOrA3PlanPage(e.Graphics)

            If SharedState.KanaKeisanCHK = 1 Then
                DrawAxisLabels(e.Graphics)
            End If

            CenterView(e.Graphics)   '通し番号
            IsDrawingFrame = False

            ' After the last section, the whole job ends. All counters are reset as in the other
            ' job-end paths, including SetugoCalcDone and BatchIndex.
            If _sectionIndex = SharedState.Kaidate + 1 Then
                ColumnIndex = 100
                _sheetKind = 100
                PartIndex = 100
                SubStepIndex = 100
                _sectionIndex = 100
                ResetMarker = 100
                SharedState.FloorPartitionDirection = 100
                _sheetKind = 31

                SetugoCalcDone = False
                _pageNumber = 1
                BatchIndex = 0
                e.HasMorePages = False
                Exit Sub
            Else
                _sectionIndex = _sectionIndex + 1
                e.HasMorePages = True
                Exit Sub
            End If
        End If

        ' Direct-support page, reached only when Check直下率 is checked. It uses its own frame and
        ' plan drawing but shares the grid, rooms and lines with the plan pages.
        DrawDirectSupportFrame(e.Graphics)
        DrawDiagram(e.Graphics)
        DrawA3PlanGrid(e.Graphics)
        PaintRoomShapesWithNames(e.Graphics) '枠
        DrawCadLines(e.Graphics)    '枠内タイトル
        DrawDirectSupportPlan(e.Graphics)
        CenterView(e.Graphics)   '通し番号

        ' Pages print until _sectionIndex reaches Kaidate + 1. This path only stops the job and
        ' does not reset _sectionIndex or the other counters.
        If _sectionIndex = SharedState.Kaidate + 1 Then
            e.HasMorePages = False
        Else
            _sectionIndex = _sectionIndex + 1
            e.HasMorePages = True
        End If
    End Sub

End Class
End Namespace
