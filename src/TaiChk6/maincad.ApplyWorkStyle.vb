' Steps the drawing back by one unit of work, choosing what to remove from the current WorkStyle
' and WorkSentakuSyile held in StructuralCalc.SharedState. Depending on the mode, it reloads the
' saved plan, clears the last rows of CadData that match the kind of item just placed, removes the
' last point of a polygon being traced, or removes the latest group from the area or grid tables.
' Each branch also decides whether 戻るToolStripMenuItem and ToolStrip戻る stay enabled, and it
' switches them off as a pair. Most paths end by calling GamenSaihyoji and clearing
' _pendingLineCount, but the Exit Sub returns skip that tail.
Option Strict Off
Option Explicit On

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Row counts are not lowered when CadData rows are zeroed here. LineCount keeps its value, and
    ''' ProcessCadData is called afterwards. So every "last row" test reads row LineCount, and every
    ''' undo check compares WorkLineCount with LineCount minus the number of rows just cleared.
    ''' </summary>
    Private Sub ApplyWorkStyle()

        Dim i, id As Integer
        Dim k, j As Integer
        Dim originX, originY As Integer
        ' Set to True by branches that have already decided the undo state. This stops the general
        ' check on the preceding row from overriding that decision.
        Dim skipLineCheck As Boolean

        '作業行より前の状態へ移行の際
        If _clickCount > 0 Or _guideLineUndo Then
            ' With _clickCount above 0, or after 補助線延長/連結, the whole plan is reloaded from the
            ' saved copy instead of clearing rows. The stage file is then deleted and undo switched
            ' off, so this reload happens once.
            _guideLineUndo = False
            ' LoadCadData runs before DeleteStageFile, so the saved copy is read before it is
            ' removed.
            Call LoadCadData()
            Call DeleteStageFile()
            戻るToolStripMenuItem.Enabled = False
            ToolStrip戻る.Enabled = False
        Else
            ' Handles WorkStyle 0, 3, 5, 6 and 7. These either undo a copy jump or clear rows at
            ' the end of CadData according to the type code in column 0 of row LineCount.
            If StructuralCalc.SharedState.WorkStyle = 0 Or StructuralCalc.SharedState.WorkStyle = 3 Or StructuralCalc.SharedState.WorkStyle = 5 Or StructuralCalc.SharedState.WorkStyle = 6 Or StructuralCalc.SharedState.WorkStyle = 7 Then
                'データを１行とばし
                If StructuralCalc.SharedState.CopyMoveChk = 1 Then '複写ジャンプ
                    ' The copied row at _hitIndex gets back all 80 columns from row 1 of
                    ' SavedCadData. CopyMoveChk is reset, so a second undo does not repeat the
                    ' restore.
                    For i = 0 To 79
                        StructuralCalc.SharedState.CadData(_hitIndex, i) = SavedCadData(1, i)
                    Next i
                    StructuralCalc.SharedState.CopyMoveChk = 0
                    戻るToolStripMenuItem.Enabled = False
                    ToolStrip戻る.Enabled = False
                Else
                    ' Type 1 (通り芯ジャンプ) takes back a single row. Undo stays on only if
                    ' WorkLineCount is below LineCount - 1. For example, with LineCount 12 and
                    ' WorkLineCount 11, the button is switched off.
                    If StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 0) = 1 Then '通り芯ジャンプ
                        For i = 0 To 79
                            StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, i) = 0
                        Next i
                        If StructuralCalc.SharedState.WorkLineCount >= StructuralCalc.SharedState.LineCount - 1 Then
                            戻るToolStripMenuItem.Enabled = False
                            ToolStrip戻る.Enabled = False
                        End If
                        skipLineCheck = True
                    ElseIf StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 0) = 4 Or StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 0) = 41 Then '壁
                        ' At most WorkKabeLineCount rows are examined, counting back from
                        ' LineCount. Only rows typed 4 or 41 are zeroed, so other kinds inside
                        ' that window survive. With WorkKabeLineCount 3 and LineCount 20, rows 20,
                        ' 19 and 18 are checked.
                        For id = 0 To StructuralCalc.SharedState.WorkKabeLineCount - 1
                            If StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount - id, 0) = 4 Or StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount - id, 0) = 41 Then '壁
                                For j = 0 To 79
                                    StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount - id, j) = 0
                                Next j
                            End If
                        Next id
                        ' Compares against LineCount - WorkKabeLineCount. With LineCount 20 and
                        ' WorkKabeLineCount 3, undo is switched off when WorkLineCount is 17 or
                        ' more.
                        If StructuralCalc.SharedState.WorkLineCount >= StructuralCalc.SharedState.LineCount - StructuralCalc.SharedState.WorkKabeLineCount Then
                            戻るToolStripMenuItem.Enabled = False
                            ToolStrip戻る.Enabled = False
                        End If
                        skipLineCheck = True
                    ElseIf StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 0) = 2 Or StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 0) = 10 Then '建具
                        ' A window of four rows is checked for types 2 and 10 (建具). With LineCount
                        ' 30, rows 30 down to 27 are cleared where they match, and undo is
                        ' switched off if WorkLineCount is 26 or more.
                        For k = 0 To 3
                            If StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount - k, 0) = 2 Or StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount - k, 0) = 10 Then '建具
                                For j = 0 To 79
                                    StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount - k, j) = 0
                                Next j
                            End If
                        Next k
                        If StructuralCalc.SharedState.WorkLineCount >= StructuralCalc.SharedState.LineCount - 4 Then
                            戻るToolStripMenuItem.Enabled = False
                            ToolStrip戻る.Enabled = False
                        End If
                        skipLineCheck = True
                    ElseIf StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 0) = 5 Then '文字
                        ' Text (文字) uses a window of three rows. With LineCount 15, rows 15, 14
                        ' and 13 are checked, and undo is switched off once WorkLineCount reaches
                        ' 12.
                        For j = 0 To 2
                            If StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount - j, 0) = 5 Then '文字
                                For k = 0 To 79
                                    StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount - j, k) = 0
                                Next k
                            End If
                        Next j
                        If StructuralCalc.SharedState.WorkLineCount >= StructuralCalc.SharedState.LineCount - 3 Then
                            戻るToolStripMenuItem.Enabled = False
                            ToolStrip戻る.Enabled = False
                        End If
                        skipLineCheck = True
                    ElseIf StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 0) = 11 Then
                        For k = 0 To 79
                            StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, k) = 0
                        Next k
                    ElseIf StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 0) = 12 Then
                        For k = 0 To 79
                            StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, k) = 0
                        Next k
                    ElseIf StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 0) = 200 Then
                        For k = 0 To 79
                            StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, k) = 0
                        Next k
                    End If
                End If
                'データを１行と
                If Not skipLineCheck Then
                    ' Looks at row LineCount - 1, the row that would be taken back next. Undo
                    ' stays enabled only when that row has type 1, 4, 41, 12, 200 or 11 and lies
                    ' above WorkLineCount. Example: LineCount 10, WorkLineCount 8, row 9 of type 4
                    ' keeps the button on. Any other type turns it off.
                    If (StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount - 1, 0) = 1 Or StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount - 1, 0) = 4 Or StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount - 1, 0) = 41 Or StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount - 1, 0) = 12 Or StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount - 1, 0) = 200) And (StructuralCalc.SharedState.WorkLineCount < StructuralCalc.SharedState.LineCount - 1) Then
                    ElseIf (StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount - 1, 0) = 11) And (StructuralCalc.SharedState.WorkLineCount < StructuralCalc.SharedState.LineCount - 1) Then
                    Else
                        戻るToolStripMenuItem.Enabled = False
                        ToolStrip戻る.Enabled = False
                    End If
                End If
                ' The rows zeroed above are left for ProcessCadData and the floor diagnosis to
                ' read. That is why these calls come after the clearing.
                Call ProcessCadData()
                ' The floor area and its centre follow a floor taken back, as after drawing it.
                Call CalculateFloorDiagnosis()
            ElseIf (StructuralCalc.SharedState.WorkStyle >= 8 And StructuralCalc.SharedState.WorkStyle <= 17) Or (StructuralCalc.SharedState.WorkStyle >= 38 And StructuralCalc.SharedState.WorkStyle <= 47) Or (StructuralCalc.SharedState.WorkStyle >= 49 And StructuralCalc.SharedState.WorkStyle <= 68) Then        '開口・階段・穴・アール・カスタム名称付き開口
                ' These opening and stair styles only take back a wall row (type 4 or 41) at the
                ' end of the data. With any other last row, nothing is removed and only the
                ' redisplay at the end of the method runs.
                If StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 0) = 4 Or StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 0) = 41 Then
                    For j = 0 To 79
                        StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, j) = 0
                    Next j
                    ' A single row was cleared, so undo stays on only while WorkLineCount is below
                    ' LineCount - 1.
                    If StructuralCalc.SharedState.WorkLineCount >= StructuralCalc.SharedState.LineCount - 1 Then
                        戻るToolStripMenuItem.Enabled = False
                        ToolStrip戻る.Enabled = False
                    End If
                    Call ProcessCadData()
                    ' The wall amounts and the eccentricity follow a wall taken back, as after drawing it.
                    Call CalculateWallDiagnosis()
                End If
            ElseIf StructuralCalc.SharedState.WorkStyle = 4 Then             '壁
                ' In wall mode, ProcessCadData runs first. The shift below is then applied to the
                ' rows that exist after it.
                Call ProcessCadData()
                If _pendingLineCount <> 0 Then
                    ' Walks down over the last _pendingLineCount rows. With LineCount 40 and
                    ' _pendingLineCount 3, that is rows 40, 39 and 38. _dragStartX is subtracted
                    ' from columns 1 and 3, and _dragStartY from columns 2 and 4, so both end
                    ' points move by the same offset.
                    For j = StructuralCalc.SharedState.LineCount To (StructuralCalc.SharedState.LineCount - _pendingLineCount + 1) Step -1
                        StructuralCalc.SharedState.CadData(j, 1) = StructuralCalc.SharedState.CadData(j, 1) - _dragStartX
                        StructuralCalc.SharedState.CadData(j, 3) = StructuralCalc.SharedState.CadData(j, 3) - _dragStartX
                        StructuralCalc.SharedState.CadData(j, 2) = StructuralCalc.SharedState.CadData(j, 2) - _dragStartY
                        StructuralCalc.SharedState.CadData(j, 4) = StructuralCalc.SharedState.CadData(j, 4) - _dragStartY
                        ' _rowIndex is set to the current row just before DrawWallLabels is
                        ' called, and only rows of type 4 get labels.
                        If StructuralCalc.SharedState.CadData(j, 0) = 4 Then
                            _rowIndex = j
                            Call DrawWallLabels()
                        End If
                    Next j
                End If
                戻るToolStripMenuItem.Enabled = False
                ToolStrip戻る.Enabled = False
            ElseIf StructuralCalc.SharedState.WorkStyle = 19 Or StructuralCalc.SharedState.WorkStyle = 20 Or StructuralCalc.SharedState.WorkStyle = 23 Or StructuralCalc.SharedState.WorkStyle = 24 Or StructuralCalc.SharedState.WorkStyle = 37 Or StructuralCalc.SharedState.WorkStyle = 69 Then        '柱１・２・補強・パターンＣ・肘掛け・パターンK
                ' For the pillar and pattern styles, the last row is zeroed only if its type is 6,
                ' 7, 8, 9, 74 or 75.
                If StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 0) = 6 Or StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 0) = 7 Or StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 0) = 8 Or StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 0) = 9 Or StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 0) = 74 Or StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 0) = 75 Then 'パターンＣ
                    For j = 0 To 79
                        StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, j) = 0
                    Next j
                End If
                ' The same preceding-row rule as above, using the pillar type codes: undo stays on
                ' only when row LineCount - 1 holds one of those types and lies above
                ' WorkLineCount.
                If (StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount - 1, 0) = 6 Or StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount - 1, 0) = 7 Or StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount - 1, 0) = 8 Or StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount - 1, 0) = 9 Or StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount - 1, 0) = 74 Or StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount - 1, 0) = 75) And (StructuralCalc.SharedState.WorkLineCount < StructuralCalc.SharedState.LineCount - 1) Then
                Else
                    戻るToolStripMenuItem.Enabled = False
                    ToolStrip戻る.Enabled = False
                End If
                Call ProcessCadData()
            ElseIf StructuralCalc.SharedState.WorkSentakuSyile = 11 And StructuralCalc.SharedState.WorkStyle = 31 Then
                ' While a polygon is being traced (_isRecording), undo removes its last point
                ' instead of touching CadData.
                If _isRecording Then
                    Dim Tekan(6) As Integer
                    Dim KariTakasen As System.Drawing.Pen
                    KariTakasen = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(255, 0, 0)))
                    KariTakasen.Width = CInt(80.0R)

                    ' With drawFlag False, the pen is disposed and the method returns at once, so
                    ' the redisplay at the end of the method is skipped.
                    If StructuralCalc.SharedState.drawFlag = False Then KariTakasen.Dispose() : Exit Sub

                    ' Only a trace with more than two points is shortened. Otherwise the whole
                    ' trace is abandoned: the count returns to 0 and drawFlag, Sankaku and
                    ' _isRecording are reset.
                    If StructuralCalc.SharedState.TakakuCount > 2 Then
                        Call GamenSaihyoji()
                        StructuralCalc.SharedState.TakakuCount = StructuralCalc.SharedState.TakakuCount - 1
                        ' After the count is lowered, segments between points 1 and TakakuCount -
                        ' 1 are redrawn. Starting from TakakuCount 5, the count becomes 4,
                        ' segments 1-2 and 2-3 are drawn, and XStart and YStart come from point 3.
                        For i = 1 To StructuralCalc.SharedState.TakakuCount - 2
                            Tekan(1) = CInt(Int(Val(StructuralCalc.SharedState.TakakuX(i))))
                            Tekan(2) = CInt(Int(Val(StructuralCalc.SharedState.TakakuY(i))))
                            Tekan(3) = CInt(Int(Val(StructuralCalc.SharedState.TakakuX(i + 1))))
                            Tekan(4) = CInt(Int(Val(StructuralCalc.SharedState.TakakuY(i + 1))))
                            _graphics.DrawLine(KariTakasen, Tekan(1), Tekan(2), Tekan(3), Tekan(4))
                        Next i
                        KariTakasen.Dispose()
                        ' XStart and YStart are set to the new last point, so the next segment
                        ' continues from where the redrawn line ends.
                        XStart = StructuralCalc.SharedState.TakakuX(StructuralCalc.SharedState.TakakuCount - 1)
                        YStart = StructuralCalc.SharedState.TakakuY(StructuralCalc.SharedState.TakakuCount - 1)

                        ' The board size is divided by scaleFactor to get the visible extent in
                        ' plan units. Int rounds down here.
                        _scaledWidth = main_bord.Width
                        _boardHeight = main_bord.Height
                        _scaledWidth = CInt(Int(_scaledWidth / StructuralCalc.SharedState.scaleFactor))
                        _boardHeight = CInt(Int(_boardHeight / StructuralCalc.SharedState.scaleFactor))
                        ' Worked case: a board 800 by 600, scaleFactor 0.5 and GentenX = GentenY =
                        ' 0 give extents 1600 by 1200, originX -800 and originY 600. Int floors,
                        ' so a negative fractional value moves one unit further down.
                        originX = CInt(Int(-_scaledWidth / 2 - _scaledWidth * StructuralCalc.SharedState.GentenX))
                        originY = CInt(Int(_boardHeight / 2 + _boardHeight * StructuralCalc.SharedState.GentenY))  '20160618
                        ' Converts the plan point back to board pixels, with Y inverted. For the
                        ' plan point (100, 100) in the case above, ptStart is ((100 + 800) * 0.5,
                        ' (600 - 100) * 0.5) = (450, 250).
                        StructuralCalc.SharedState.ptStart.X = (StructuralCalc.SharedState.TakakuX(StructuralCalc.SharedState.TakakuCount - 1) - originX) * StructuralCalc.SharedState.scaleFactor
                        StructuralCalc.SharedState.ptStart.Y = (originY - StructuralCalc.SharedState.TakakuY(StructuralCalc.SharedState.TakakuCount - 1)) * StructuralCalc.SharedState.scaleFactor

                        StructuralCalc.SharedState.drawFlag = True

                        ' ptEnd is given a fixed far-negative value before returning, so no end
                        ' point is carried over from the removed segment.
                        StructuralCalc.SharedState.ptEnd.X = -500000
                        StructuralCalc.SharedState.ptEnd.Y = -500000

                        ' Returns early and skips both the redisplay at the end and the reset of
                        ' _pendingLineCount.
                        Exit Sub
                    Else
                        KariTakasen.Dispose()
                        StructuralCalc.SharedState.TakakuCount = 0
                        StructuralCalc.SharedState.drawFlag = False
                        StructuralCalc.SharedState.Sankaku = 0 : _isRecording = False
                    End If
                Else
                    ' Area rows (type 13) carry their group number in column 9. If the last row
                    ' belongs to the newest group, YukaGoseiCount, every row of that group
                    ' anywhere in CadData is zeroed and the group counter drops by one.
                    If StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 0) = 13 And StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 9) = StructuralCalc.SharedState.YukaGoseiCount Then '面積
                        For i = 1 To StructuralCalc.SharedState.LineCount
                            If StructuralCalc.SharedState.CadData(i, 0) = 13 And StructuralCalc.SharedState.CadData(i, 9) = StructuralCalc.SharedState.YukaGoseiCount Then '面積
                                For j = 0 To 79
                                    StructuralCalc.SharedState.CadData(i, j) = 0
                                Next j
                            End If
                        Next i
                        StructuralCalc.SharedState.YukaGoseiCount = StructuralCalc.SharedState.YukaGoseiCount - 1
                    End If
                    Call ProcessCadData()
                    ' Undo stays enabled only while the last row is still an area row of the
                    ' now-current group and lies above WorkLineCount.
                    If StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 0) = 13 And StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 9) = StructuralCalc.SharedState.YukaGoseiCount And StructuralCalc.SharedState.WorkLineCount < StructuralCalc.SharedState.LineCount Then
                    Else
                        戻るToolStripMenuItem.Enabled = False
                        ToolStrip戻る.Enabled = False
                    End If
                End If
            ElseIf StructuralCalc.SharedState.WorkSentakuSyile = 11 And StructuralCalc.SharedState.WorkStyle = 1 Then      '面積
                ' Re-appends the rows held in _movedLines after LineCount. When there is more than
                ' one, they become a new group: YukaGoseiCount rises first, and each appended row
                ' gets that number in column 9, so the type 13 undo above can remove them
                ' together.
                If _movedCount > 1 Then
                    StructuralCalc.SharedState.YukaGoseiCount = StructuralCalc.SharedState.YukaGoseiCount + 1
                    For i = 1 To _movedCount
                        StructuralCalc.SharedState.LineCount = StructuralCalc.SharedState.LineCount + 1
                        For j = 0 To 79
                            StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, j) = _movedLines(i, j)
                        Next j
                        StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, 9) = StructuralCalc.SharedState.YukaGoseiCount
                    Next i
                Else
                    ' A single moved row is appended as it is, and no group number is assigned.
                    If _movedCount = 1 Then
                        StructuralCalc.SharedState.LineCount = StructuralCalc.SharedState.LineCount + 1
                        For j = 0 To 79
                            StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.LineCount, j) = _movedLines(1, j)
                        Next j
                    End If
                End If
                Call GamenSaihyoji()
                戻るToolStripMenuItem.Enabled = False
                ToolStrip戻る.Enabled = False
            ElseIf StructuralCalc.SharedState.WorkSentakuSyile = 11 And StructuralCalc.SharedState.WorkStyle = 110 Then    '面積サブメニュー
                ' Undo in the area submenu only acts when SankakuDataCount is above 0. It reloads
                ' the saved plan, deletes the stage file and clears the count, so the reload
                ' happens once.
                If 0 < StructuralCalc.SharedState.SankakuDataCount Then
                    Call LoadCadData()
                    Call DeleteStageFile()
                    ' After the reload, column 7 of every type 13 row is set to 28.
                    For i = 1 To StructuralCalc.SharedState.LineCount
                        If StructuralCalc.SharedState.CadData(i, 0) = 13 Then
                            StructuralCalc.SharedState.CadData(i, 7) = 28
                        End If
                    Next i
                    StructuralCalc.SharedState.SankakuDataCount = 0
                    戻るToolStripMenuItem.Enabled = False
                    ToolStrip戻る.Enabled = False
                End If
            ElseIf (StructuralCalc.SharedState.WorkSentakuSyile = 0 Or StructuralCalc.SharedState.WorkSentakuSyile = 1 Or StructuralCalc.SharedState.WorkSentakuSyile = 3 Or StructuralCalc.SharedState.WorkSentakuSyile = 4 Or StructuralCalc.SharedState.WorkSentakuSyile = 6) And (StructuralCalc.SharedState.WorkStyle = 110) Then    '面積サブメニュー以外
                ' The same reload for WorkStyle 110 under selection modes 0, 1, 3, 4 and 6, but
                ' the area rows are left unchanged.
                If 0 < StructuralCalc.SharedState.SankakuDataCount Then
                    Call LoadCadData()
                    Call DeleteStageFile()
                    StructuralCalc.SharedState.SankakuDataCount = 0
                    戻るToolStripMenuItem.Enabled = False
                    ToolStrip戻る.Enabled = False
                End If
            ElseIf StructuralCalc.SharedState.WorkSentakuSyile = 2 And (StructuralCalc.SharedState.WorkStyle = 21 Or StructuralCalc.SharedState.WorkStyle = 22) Then  'シン
                ' Grid entries at or below DFSinCount cannot be taken back. Only those added after
                ' them are removed, one per call.
                If StructuralCalc.SharedState.SinCount > StructuralCalc.SharedState.DFSinCount Then
                    If StructuralCalc.SharedState.SinData(StructuralCalc.SharedState.SinCount, 0) = 1 Then
                        StructuralCalc.SharedState.XSinCount = StructuralCalc.SharedState.XSinCount - 1
                    ElseIf StructuralCalc.SharedState.SinData(StructuralCalc.SharedState.SinCount, 0) = 2 Then
                        StructuralCalc.SharedState.YSinCount = StructuralCalc.SharedState.YSinCount - 1
                    End If
                    ' The matching X or Y counter is lowered from the type in column 0 before the
                    ' 19 columns of the last SinData row are zeroed.
                    For i = 0 To 18
                        StructuralCalc.SharedState.SinData(StructuralCalc.SharedState.SinCount, i) = 0
                    Next i
                    StructuralCalc.SharedState.SinCount = StructuralCalc.SharedState.SinCount - 1
                    ' Once SinCount is back to DFSinCount, nothing removable is left, so undo is
                    ' switched off.
                    If StructuralCalc.SharedState.SinCount = StructuralCalc.SharedState.DFSinCount Then
                        ToolStrip戻る.Enabled = False
                        戻るToolStripMenuItem.Enabled = False
                    End If
                    ' MatchSinData runs after SinCount and the X/Y counters are updated, and
                    ' before the screen is redrawn.
                    Call MatchSinData()
                    Call GamenSaihyoji()
                Else
                    ToolStrip戻る.Enabled = False
                    戻るToolStripMenuItem.Enabled = False
                End If
            ElseIf StructuralCalc.SharedState.WorkSentakuSyile = 12 And StructuralCalc.SharedState.WorkStyle = 1 Then      '個別面積
                ' Appends _pendingLineCount rows as a new individual-area group. MensekiData is
                ' filled from index MensekiCount upward, so with MensekiCount 5 and three pending
                ' rows, indexes 5, 6 and 7 are written and MensekiCount becomes 8.
                StructuralCalc.SharedState.KobetuMensekiCount = StructuralCalc.SharedState.KobetuMensekiCount + 1
                For i = 1 To _pendingLineCount
                    For j = 0 To 9
                        ' Only the first ten columns are taken from rows 1 onward of SavedCadData.
                        ' Columns 8 and 9 are then overwritten with the group number and 1.
                        StructuralCalc.SharedState.MensekiData(StructuralCalc.SharedState.MensekiCount - 1 + i, j) = SavedCadData(i, j)
                    Next j
                    StructuralCalc.SharedState.MensekiData(StructuralCalc.SharedState.MensekiCount - 1 + i, 8) = StructuralCalc.SharedState.KobetuMensekiCount
                    StructuralCalc.SharedState.MensekiData(StructuralCalc.SharedState.MensekiCount - 1 + i, 9) = 1
                Next i
                StructuralCalc.SharedState.MensekiCount = StructuralCalc.SharedState.MensekiCount + _pendingLineCount
                ' _pendingLineCount is cleared, so the same pending rows cannot be appended twice.
                _pendingLineCount = 0
                戻るToolStripMenuItem.Enabled = False
                ToolStrip戻る.Enabled = False
            ElseIf StructuralCalc.SharedState.WorkSentakuSyile = 12 And (StructuralCalc.SharedState.WorkStyle = 120 Or StructuralCalc.SharedState.WorkStyle = 121 Or StructuralCalc.SharedState.WorkStyle = 122 Or StructuralCalc.SharedState.WorkStyle = 123) Then '個別サブメニュー
                If _isRecording Then
                    Dim tekan(6) As Integer
                    Dim kobetsutakasen As System.Drawing.Pen
                    kobetsutakasen = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(255, 0, 0)))
                    kobetsutakasen.Width = CInt(120.0R)

                    If StructuralCalc.SharedState.drawFlag = False Then kobetsutakasen.Dispose() : Exit Sub

                    ' The same last-point removal as the area trace, but drawn with a 120-wide pen
                    ' instead of 80.
                    If StructuralCalc.SharedState.TakakuCount > 2 Then
                        Call GamenSaihyoji()
                        StructuralCalc.SharedState.TakakuCount = StructuralCalc.SharedState.TakakuCount - 1
                        For i = 1 To StructuralCalc.SharedState.TakakuCount - 2
                            ' Int returns a Double here. Its assignment to an Integer element
                            ' depends on Option Strict Off.
                            tekan(1) = Int(StructuralCalc.SharedState.TakakuX(i))
                            tekan(2) = Int(StructuralCalc.SharedState.TakakuY(i))
                            tekan(3) = Int(StructuralCalc.SharedState.TakakuX(i + 1))
                            tekan(4) = Int(StructuralCalc.SharedState.TakakuY(i + 1))
                            _graphics.DrawLine(kobetsutakasen, tekan(1), tekan(2), tekan(3), tekan(4))
                        Next i
                        kobetsutakasen.Dispose()
                        XStart = StructuralCalc.SharedState.TakakuX(StructuralCalc.SharedState.TakakuCount - 1)
                        YStart = StructuralCalc.SharedState.TakakuY(StructuralCalc.SharedState.TakakuCount - 1)

                        _scaledWidth = main_bord.Width
                        _boardHeight = main_bord.Height
                        _scaledWidth = Int(_scaledWidth / StructuralCalc.SharedState.scaleFactor)
                        _boardHeight = Int(_boardHeight / StructuralCalc.SharedState.scaleFactor)
                        originX = Int(-_scaledWidth / 2 - _scaledWidth * StructuralCalc.SharedState.GentenX)
                        originY = Int(_boardHeight / 2 + _boardHeight * StructuralCalc.SharedState.GentenY)     '20160618
                        StructuralCalc.SharedState.ptStart.X = (StructuralCalc.SharedState.TakakuX(StructuralCalc.SharedState.TakakuCount - 1) - originX) * StructuralCalc.SharedState.scaleFactor
                        StructuralCalc.SharedState.ptStart.Y = (originY - StructuralCalc.SharedState.TakakuY(StructuralCalc.SharedState.TakakuCount - 1)) * StructuralCalc.SharedState.scaleFactor

                        StructuralCalc.SharedState.drawFlag = True

                        StructuralCalc.SharedState.ptEnd.X = -500000
                        StructuralCalc.SharedState.ptEnd.Y = -500000

                        ' Returns early, so the final redisplay and the reset of _pendingLineCount
                        ' are skipped.
                        Exit Sub
                    Else
                        kobetsutakasen.Dispose()
                        StructuralCalc.SharedState.TakakuCount = 0
                        StructuralCalc.SharedState.drawFlag = False
                        StructuralCalc.SharedState.Sankaku = 0 : _isRecording = False
                    End If
                Else
                    ' The AndAlso chain checks MensekiCount before MensekiCount - 1 is used as an
                    ' index. A group is removed only when the last record carries the current
                    ' KobetuMensekiCount in column 8. All records with that number are then zeroed
                    ' and the counter drops by one.
                    If StructuralCalc.SharedState.KobetuMensekiCount > 0 AndAlso StructuralCalc.SharedState.MensekiCount > 0 AndAlso StructuralCalc.SharedState.MensekiData(StructuralCalc.SharedState.MensekiCount - 1, 8) = StructuralCalc.SharedState.KobetuMensekiCount Then        '個別面積
                        For i = 0 To StructuralCalc.SharedState.MensekiCount - 1
                            If StructuralCalc.SharedState.MensekiData(i, 8) = StructuralCalc.SharedState.KobetuMensekiCount Then '個別面積
                                For j = 0 To 9
                                    StructuralCalc.SharedState.MensekiData(i, j) = 0
                                Next j
                            End If
                        Next i
                        StructuralCalc.SharedState.KobetuMensekiCount = StructuralCalc.SharedState.KobetuMensekiCount - 1
                    End If
                    ' CompactAreaRecords runs before the undo check below, and the check reads
                    ' MensekiCount and the last record after it.
                    Call CompactAreaRecords()
                    ' Undo stays enabled only if, after compaction, the last record still belongs
                    ' to the current group, which is the next one undo would remove.
                    If StructuralCalc.SharedState.KobetuMensekiCount > 0 AndAlso StructuralCalc.SharedState.MensekiCount > 0 AndAlso StructuralCalc.SharedState.MensekiData(StructuralCalc.SharedState.MensekiCount - 1, 8) = StructuralCalc.SharedState.KobetuMensekiCount Then
                    Else
                        戻るToolStripMenuItem.Enabled = False
                        ToolStrip戻る.Enabled = False
                    End If
                End If
                Call GamenSaihyoji()
                ' Ends here after its own GamenSaihyoji, so the redisplay below does not run twice
                ' and _pendingLineCount is not reset on this path.
                Exit Sub
            ElseIf StructuralCalc.SharedState.WorkSentakuSyile = 12 And StructuralCalc.SharedState.WorkStyle = 110 Then    '個別サブメニュー
                If 0 < StructuralCalc.SharedState.SankakuDataCount Then
                    Call LoadCadData()
                    Call DeleteStageFile()
                    StructuralCalc.SharedState.SankakuDataCount = 0
                    戻るToolStripMenuItem.Enabled = False
                    ToolStrip戻る.Enabled = False
                End If
            End If
        End If
        ' Every branch that reaches this point redraws once, after its data changes are complete.
        Call GamenSaihyoji()
        ' In selection mode 5, _pendingLineCount keeps its value across an undo. In every other
        ' mode it is cleared here.
        If StructuralCalc.SharedState.WorkSentakuSyile <> 5 Then
            _pendingLineCount = 0 '20130715
        End If
    End Sub
End Class
End Namespace
