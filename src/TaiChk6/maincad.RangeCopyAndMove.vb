' Implements rectangle selection for copying and moving drawing records on the current floor
' (Kaisu). XStart/XEnd/YStart/YEnd are normalized into the SharedState.WCoord rectangle, and only
' records whose reference point lies strictly inside it are examined. CheckHitsAndConfirm sets the
' three hit flags and asks the user when more than one record category is present.
' CollectSankakuData relies on it having run first, because its move path only accepts categories
' whose flag reached 100. CollectSankakuData either gathers unique auxiliary-line endpoints into
' SharedState.SankakuData (WorkStyle 110) or copies selected rows into SavedCadData and hands them
' to ProcessCadData.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits Form

    ''' <summary>
    ''' Per-category hit state shared by the two methods: 0 means no record of that category is
    ''' inside the rectangle, 1 means found but not confirmed, and 100 means confirmed for moving.
    ''' One covers type-6 records, Two covers type-8 records and Three covers type-9 records.
    ''' </summary>
    Dim _hitFlagOne As Integer
    Dim _hitFlagTwo As Integer
    Dim _hitFlagThree As Integer


    '複数選択
    Private Sub CheckHitsAndConfirm()
        ' Reset first so flags from a previous selection never carry into this one, since
        ' CollectSankakuData reads these values.
        _hitFlagOne = 0
        _hitFlagTwo = 0
        _hitFlagThree = 0

        ' Normalize the dragged rectangle so X1<X2 and Y1<Y2 whatever direction the drag went; for
        ' example XStart=10 and XEnd=2 give X1=2 and X2=10.
        If XStart < XEnd Then
            SharedState.WCoordX1 = XStart
            SharedState.WCoordX2 = XEnd
        Else
            SharedState.WCoordX1 = XEnd
            SharedState.WCoordX2 = XStart
        End If
        If YStart < YEnd Then
            SharedState.WCoordY1 = YStart
            SharedState.WCoordY2 = YEnd
        Else
            SharedState.WCoordY1 = YEnd
            SharedState.WCoordY2 = YStart
        End If

        ' Tests each record's point in columns 1 and 2 with strict comparisons, so a point lying
        ' exactly on an edge is not a hit. Types 6 and 9 must also be on the current floor (column
        ' 8 = Kaisu), while type 8 is accepted on any floor. Because of the ElseIf chain, one
        ' record sets at most one flag.
        For lineIndex = 1 To SharedState.LineCount
            If SharedState.CadData(lineIndex, 8) = SharedState.Kaisu And _
              SharedState.CadData(lineIndex, 0) = 6 And _
              SharedState.WCoordX1 < SharedState.CadData(lineIndex, 1) And _
              SharedState.WCoordX2 > SharedState.CadData(lineIndex, 1) And _
              SharedState.WCoordY1 < SharedState.CadData(lineIndex, 2) And _
              SharedState.WCoordY2 > SharedState.CadData(lineIndex, 2) Then
                _hitFlagOne = 1
            ElseIf SharedState.CadData(lineIndex, 0) = 8 And _
              SharedState.WCoordX1 < SharedState.CadData(lineIndex, 1) And _
              SharedState.WCoordX2 > SharedState.CadData(lineIndex, 1) And _
              SharedState.WCoordY1 < SharedState.CadData(lineIndex, 2) And _
              SharedState.WCoordY2 > SharedState.CadData(lineIndex, 2) Then
                _hitFlagTwo = 1
            ElseIf SharedState.CadData(lineIndex, 8) = SharedState.Kaisu And _
              SharedState.CadData(lineIndex, 0) = 9 And _
              SharedState.WCoordX1 < SharedState.CadData(lineIndex, 1) And _
              SharedState.WCoordX2 > SharedState.CadData(lineIndex, 1) And _
              SharedState.WCoordY1 < SharedState.CadData(lineIndex, 2) And _
              SharedState.WCoordY2 > SharedState.CadData(lineIndex, 2) Then
                _hitFlagThree = 1
            End If
        Next
        ' With nothing inside, all flags stay at 0, so the move path in CollectSankakuData skips
        ' every record.
        If _hitFlagOne = 0 And _hitFlagTwo = 0 And _hitFlagThree = 0 Then
            Exit Sub
        Else
            ' When only one category is present it is confirmed as 100 without asking.
            If _hitFlagOne = 1 And _hitFlagTwo = 0 And _hitFlagThree = 0 Then
                _hitFlagOne = 100
            ElseIf _hitFlagOne = 0 And _hitFlagTwo = 1 And _hitFlagThree = 0 Then
                _hitFlagTwo = 100
            ElseIf _hitFlagOne = 0 And _hitFlagTwo = 0 And _hitFlagThree = 1 Then
                _hitFlagThree = 100
            Else
                ' With mixed categories, each present category gets its own Yes/No prompt, and
                ' answering No leaves it at 1, which CollectSankakuData treats as not selected.
                ' For example, with types 6 and 9 present, answering Yes then No gives flags 100,
                ' 0, 1.
                If _hitFlagOne = 1 Then
                    If MessageBox.Show(Messages.心壁データを表示我中(), _
 Messages.登録確認(), MessageBoxButtons.YesNo, _
 MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                        _hitFlagOne = 100
                    End If
                End If
                If _hitFlagTwo = 1 Then
                    If MessageBox.Show(Messages.基礎伏図データを表示我中(), _
 Messages.登録確認(), MessageBoxButtons.YesNo, _
 MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                        _hitFlagTwo = 100
                    End If
                End If
                If _hitFlagThree = 1 Then
                    If MessageBox.Show(Messages.壁立面データを表示我中(), _
 Messages.登録確認(), MessageBoxButtons.YesNo, _
 MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                        _hitFlagThree = 100
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Walks every record once against the normalized rectangle and, only when WorkSentakuSyile is
    ''' 3, does one of two jobs chosen by SharedState.WorkStyle: collect triangle points, or gather
    ''' records for copy or move. Results are left in SharedState and form state rather than
    ''' returned.
    ''' </summary>
    Private Sub CollectSankakuData()
        ' pointCount counts distinct points collected into SankakuData, and movedCount counts rows
        ' saved into SavedCadData. As procedure locals they start at 0 on every call.
        Dim pointCount As Integer
        Dim movedCount As Integer
        Dim lineIndex As Integer
        Dim innerIndex As Integer
        ' Reset before the loop and set again only when rows were gathered; its value decides the
        ' closing branch.
        _pendingLineCount = 0
        If XStart < XEnd Then
            SharedState.WCoordX1 = XStart
            SharedState.WCoordX2 = XEnd
        Else
            SharedState.WCoordX1 = XEnd
            SharedState.WCoordX2 = XStart
        End If
        If YStart < YEnd Then
            SharedState.WCoordY1 = YStart
            SharedState.WCoordY2 = YEnd
        Else
            SharedState.WCoordY1 = YEnd
            SharedState.WCoordY2 = YStart
        End If
        movedCount = 0
        ' WWorkLine records the first row index marked during a WorkStyle 112 copy; 0 means none
        ' yet.
        SharedState.WWorkLine = 0
        '補助線間をコピーするときは三角オプション

        For lineIndex = 1 To SharedState.LineCount

            ' Every branch below sits inside this test, so with any other WorkSentakuSyile the
            ' loop changes nothing and the method ends in the redraw-and-beep branch.
            If SharedState.WorkSentakuSyile = 3 Then
                If SharedState.WorkStyle = 110 Then
                    ' Triangle option: only auxiliary lines (type 1) on the current floor count,
                    ' and only while 補助線表示ToolStripMenuItem is checked. This branch handles lines
                    ' whose start point (columns 1, 2) is inside, and the end point (columns 3, 4)
                    ' is tested after label_p001.
                    If SharedState.CadData(lineIndex, 8) = SharedState.Kaisu And 補助線表示ToolStripMenuItem.Checked = True And SharedState.CadData(lineIndex, 0) = 1 And _
                        SharedState.WCoordX1 < SharedState.CadData(lineIndex, 1) And _
                         SharedState.WCoordX2 > SharedState.CadData(lineIndex, 1) And _
                          SharedState.WCoordY1 < SharedState.CadData(lineIndex, 2) And _
                           SharedState.WCoordY2 > SharedState.CadData(lineIndex, 2) Then
                        If pointCount = 0 Then
                            pointCount = pointCount + 1
                            ' pointCount keeps counting past 100, but only the first 100 points
                            ' are written; the total is clamped after the loop.
                            If pointCount <= 100 Then
                                SharedState.SankakuData(pointCount, 1) = SharedState.CadData(lineIndex, 1)
                                SharedState.SankakuData(pointCount, 2) = SharedState.CadData(lineIndex, 2)
                            End If
                        Else
                            ' Linear search for a duplicate point. A match jumps to label_p001 so
                            ' the end point is still considered. For example, with (0,0) and (5,0)
                            ' stored, the line (5,0)-(5,5) skips its start, adds its end, and
                            ' pointCount becomes 3.
                            For innerIndex = 1 To pointCount

                                If SharedState.SankakuData(innerIndex, 1) = SharedState.CadData(lineIndex, 1) And SharedState.SankakuData(innerIndex, 2) = SharedState.CadData(lineIndex, 2) Then
                                    GoTo label_p001
                                End If
                            Next
                            pointCount = pointCount + 1
                            If pointCount <= 100 Then
                                SharedState.SankakuData(pointCount, 1) = SharedState.CadData(lineIndex, 1)
                                SharedState.SankakuData(pointCount, 2) = SharedState.CadData(lineIndex, 2)
                            End If

                        End If
label_p001:
                        If SharedState.CadData(lineIndex, 8) = SharedState.Kaisu And 補助線表示ToolStripMenuItem.Checked = True And SharedState.CadData(lineIndex, 0) = 1 And _
                    SharedState.WCoordX1 < SharedState.CadData(lineIndex, 3) And _
                     SharedState.WCoordX2 > SharedState.CadData(lineIndex, 3) And _
                      SharedState.WCoordY1 < SharedState.CadData(lineIndex, 4) And _
                       SharedState.WCoordY2 > SharedState.CadData(lineIndex, 4) Then
                            If pointCount = 0 Then
                                pointCount = pointCount + 1
                                If pointCount <= 100 Then
                                    SharedState.SankakuData(pointCount, 1) = SharedState.CadData(lineIndex, 3)
                                    SharedState.SankakuData(pointCount, 2) = SharedState.CadData(lineIndex, 4)

                                End If
                            Else
                                For innerIndex = 1 To pointCount
                                    If SharedState.SankakuData(innerIndex, 1) = SharedState.CadData(lineIndex, 3) And SharedState.SankakuData(innerIndex, 2) = SharedState.CadData(lineIndex, 4) Then
                                        GoTo label_p004
                                    End If

                                Next

                                pointCount = pointCount + 1
                                If pointCount <= 100 Then
                                    SharedState.SankakuData(pointCount, 1) = SharedState.CadData(lineIndex, 3)
                                    SharedState.SankakuData(pointCount, 2) = SharedState.CadData(lineIndex, 4)
                                End If

                            End If
                        End If
                    ElseIf SharedState.CadData(lineIndex, 8) = SharedState.Kaisu And 補助線表示ToolStripMenuItem.Checked = True And SharedState.CadData(lineIndex, 0) = 1 And _
                    SharedState.WCoordX1 < SharedState.CadData(lineIndex, 3) And _
                     SharedState.WCoordX2 > SharedState.CadData(lineIndex, 3) And _
                      SharedState.WCoordY1 < SharedState.CadData(lineIndex, 4) And _
                       SharedState.WCoordY2 > SharedState.CadData(lineIndex, 4) Then


                        ' Reached when the start point is outside but the end point is inside; the
                        ' end point is added with the same duplicate check.
                        If pointCount = 0 Then
                            pointCount = pointCount + 1

                            If pointCount <= 100 Then
                                SharedState.SankakuData(pointCount, 1) = SharedState.CadData(lineIndex, 3)
                                SharedState.SankakuData(pointCount, 2) = SharedState.CadData(lineIndex, 4)

                            End If
                        Else
                            For innerIndex = 1 To pointCount

                                If SharedState.SankakuData(innerIndex, 1) = SharedState.CadData(lineIndex, 3) And SharedState.SankakuData(innerIndex, 2) = SharedState.CadData(lineIndex, 4) Then
                                    GoTo label_p003
                                End If

                            Next
                            pointCount = pointCount + 1

                            If pointCount <= 100 Then
                                SharedState.SankakuData(pointCount, 1) = SharedState.CadData(lineIndex, 3)
                                SharedState.SankakuData(pointCount, 2) = SharedState.CadData(lineIndex, 4)
                            End If

                        End If
label_p003:
                        If SharedState.CadData(lineIndex, 8) = SharedState.Kaisu And 補助線表示ToolStripMenuItem.Checked = True And SharedState.CadData(lineIndex, 0) = 1 And _
                    SharedState.WCoordX1 < SharedState.CadData(lineIndex, 1) And _
                     SharedState.WCoordX2 > SharedState.CadData(lineIndex, 1) And _
                      SharedState.WCoordY1 < SharedState.CadData(lineIndex, 2) And _
                       SharedState.WCoordY2 > SharedState.CadData(lineIndex, 2) Then
                            If pointCount = 0 Then
                                pointCount = pointCount + 1
                                If pointCount <= 100 Then
                                    SharedState.SankakuData(pointCount, 1) = SharedState.CadData(lineIndex, 1)
                                    SharedState.SankakuData(pointCount, 2) = SharedState.CadData(lineIndex, 2)
                                End If

                            Else
                                For innerIndex = 1 To pointCount
                                    If SharedState.SankakuData(innerIndex, 1) = SharedState.CadData(lineIndex, 1) And SharedState.SankakuData(innerIndex, 2) = SharedState.CadData(lineIndex, 2) Then
                                        GoTo label_p004
                                    End If
                                Next
                                pointCount = pointCount + 1

                                If pointCount <= 100 Then
                                    SharedState.SankakuData(pointCount, 1) = SharedState.CadData(lineIndex, 1)
                                    SharedState.SankakuData(pointCount, 2) = SharedState.CadData(lineIndex, 2)
                                End If

                            End If
                        End If
                    Else
                        GoTo label_p004

                    End If
                    ' WorkStyle 110 only collects points, so every path here skips the copy and
                    ' move code below.
                    GoTo label_p004
                Else 'move-start
                    ' Move/copy selection: a type 6, 8 or 9 record inside the rectangle is taken
                    ' only if CheckHitsAndConfirm left its category at 100, and type 8 again
                    ' ignores the floor. Every other record is skipped.
                    If SharedState.CadData(lineIndex, 8) = SharedState.Kaisu And _
                     SharedState.CadData(lineIndex, 0) = 6 And _
                      SharedState.WCoordX1 < SharedState.CadData(lineIndex, 1) And _
                       SharedState.WCoordX2 > SharedState.CadData(lineIndex, 1) And _
                        SharedState.WCoordY1 < SharedState.CadData(lineIndex, 2) And _
                         SharedState.WCoordY2 > SharedState.CadData(lineIndex, 2) Then
                        If _hitFlagOne = 100 Then
                        Else
                            GoTo label_p004
                        End If
                    ElseIf SharedState.CadData(lineIndex, 0) = 8 And _
              SharedState.WCoordX1 < SharedState.CadData(lineIndex, 1) And _
              SharedState.WCoordX2 > SharedState.CadData(lineIndex, 1) And _
              SharedState.WCoordY1 < SharedState.CadData(lineIndex, 2) And _
              SharedState.WCoordY2 > SharedState.CadData(lineIndex, 2) Then
                        If _hitFlagTwo = 100 Then
                        Else
                            GoTo label_p004
                        End If
                    ElseIf SharedState.CadData(lineIndex, 8) = SharedState.Kaisu And _
              SharedState.CadData(lineIndex, 0) = 9 And _
              SharedState.WCoordX1 < SharedState.CadData(lineIndex, 1) And _
              SharedState.WCoordX2 > SharedState.CadData(lineIndex, 1) And _
              SharedState.WCoordY1 < SharedState.CadData(lineIndex, 2) And _
              SharedState.WCoordY2 > SharedState.CadData(lineIndex, 2) Then 'move end
                        If _hitFlagThree = 100 Then
                        Else
                            GoTo label_p004
                        End If
                    Else
                        GoTo label_p004
                    End If
                End If
                movedCount = movedCount + 1
                ' WorkStyle 112 keeps the original row, tags its column 7 with 5, and notes the
                ' first such row in WWorkLine. Any other style saves the row and then zeroes it in
                ' CadData, including its type code in column 0.
                If SharedState.WorkStyle = 112 Then
                    SharedState.CadData(lineIndex, 7) = 5
                    If SharedState.WWorkLine = 0 Then
                        SharedState.WWorkLine = lineIndex
                    End If

                    ' All 16 columns, 0 through 15, are copied to SavedCadData at position
                    ' movedCount, so saved rows are packed from index 1 in scan order.
                    For innerIndex = 0 To 15
                        SavedCadData(movedCount, innerIndex) = SharedState.CadData(lineIndex, innerIndex)
                    Next

                Else
                    For innerIndex = 0 To 15
                        SavedCadData(movedCount, innerIndex) = SharedState.CadData(lineIndex, innerIndex)
                        SharedState.CadData(lineIndex, innerIndex) = 0
                    Next
                End If


            End If

label_p004:

        Next
        ' Within one call only one of the two counts can be nonzero, because the point branch
        ' never reaches the move code. The number of gathered rows is placed in _pendingLineCount
        ' before ProcessCadData is called.
        If pointCount = 0 And movedCount > 0 Then
            _pendingLineCount = movedCount
            ProcessCadData()


        ElseIf pointCount > 0 And movedCount = 0 Then
            ' Clamp to the stored capacity: with 130 distinct points only slots 1 to 100 hold
            ' data, so SankakuDataCount becomes 100.
            If pointCount > 100 Then
                pointCount = 100
            End If
            SharedState.SankakuDataCount = pointCount
            SharedState.EriaSerchChk = True

            ' Leaves without the redraw and beep at the end.
            Exit Sub


        End If


        ' _pendingLineCount is read here after ProcessCadData has returned.
        If _pendingLineCount > 0 Then
            SharedState.EriaSerchChk = True
            ' When WorkSentakuSyile is 1 and SetugoKekkaKeisanCHK is set, that flag is cleared and
            ' KanaHyojiCHK becomes 3. The 金物 menu items and 接合部仕様ToolStripMenuItem are also
            ' unchecked and disabled.
            If SharedState.WorkSentakuSyile = 1 And SharedState.SetugoKekkaKeisanCHK = True Then
                SharedState.SetugoKekkaKeisanCHK = False
                SharedState.KanaHyojiCHK = 3
                金物平面表示ToolStripMenuItem.Checked = False
                金物Ｎ値平面表示ToolStripMenuItem.Checked = False
                金物い平面表示無ToolStripMenuItem.Checked = False
                金物平面表示ToolStripMenuItem.Enabled = False
                金物Ｎ値平面表示ToolStripMenuItem.Enabled = False
                金物い平面表示無ToolStripMenuItem.Enabled = False
                金物数量一覧ToolStripMenuItem.Enabled = False
                接合部仕様ToolStripMenuItem.Enabled = False
            End If

        Else
            ' Reached when nothing was gathered, for example when no record is inside the
            ' rectangle or WorkSentakuSyile is not 3; the screen is redrawn and a beep is sounded.
            GamenSaihyoji()
            Console.Beep()
        End If
    End Sub

End Class

End Namespace
