' Handles two mouse actions on the CAD form: deleting a clicked line, and selecting a line or an
' enclosed area. DeleteLineAtPoint tests the click point (ClickX, BaseOffset) against a padded box
' around each type-7 line on the current Kaisu, then saves and zeroes the first hit before calling
' ProcessCadData. HandleSelection redraws the screen and finds a hit index with
' FindNearestIntersection or SelectEnclosingLoop, depending on WorkSentakuSyile and WorkStyle. It
' then marks the hit and publishes the result through StructuralCalc.SharedState (SentakuZumiChk,
' WWorkLine, WWCoord*) and the form fields _rowIndex and _hitIndex. Both methods read and write
' the shared CadData table, where column 0 holds a line type and column 8 is compared with Kaisu.
Namespace TaiChk6
    Partial Public Class maincad
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Deletes at most one line, the first row in table order whose padded box contains the
        ''' click. It beeps when nothing is hit.
        ''' </summary>
        Private Sub DeleteLineAtPoint()
            Dim w1X1 As Object
            Dim w1X2 As Object
            Dim w1Y1 As Object
            Dim w1Y2 As Object

            ' Rows are scanned from 1 to LineCount, so row 0 of CadData is never tested.
            For cw_i As Integer = 1 To StructuralCalc.SharedState.LineCount

                If StructuralCalc.SharedState.CadData(cw_i, 8) = StructuralCalc.SharedState.Kaisu And StructuralCalc.SharedState.CadData(cw_i, 0) = 7 Then
                    ' The first endpoint is moved down by 60 and the second up by 60 before the
                    ' values are ordered. For example, (100,200)-(400,200) gives X 40..460 and Y
                    ' 140..260, so a click up to 60 units off the line still counts.
                    StructuralCalc.SharedState.WCoordX1 = StructuralCalc.SharedState.CadData(cw_i, 1) - 60
                    StructuralCalc.SharedState.WCoordY1 = StructuralCalc.SharedState.CadData(cw_i, 2) - 60
                    StructuralCalc.SharedState.WCoordX2 = StructuralCalc.SharedState.CadData(cw_i, 3) + 60
                    StructuralCalc.SharedState.WCoordY2 = StructuralCalc.SharedState.CadData(cw_i, 4) + 60
                    'X1<X2
                    If StructuralCalc.SharedState.WCoordX1 < StructuralCalc.SharedState.WCoordX2 Then
                        w1X1 = StructuralCalc.SharedState.WCoordX1
                        w1X2 = StructuralCalc.SharedState.WCoordX2
                    Else
                        w1X2 = StructuralCalc.SharedState.WCoordX1
                        w1X1 = StructuralCalc.SharedState.WCoordX2
                    End If
                    If StructuralCalc.SharedState.WCoordY1 < StructuralCalc.SharedState.WCoordY2 Then
                        w1Y1 = StructuralCalc.SharedState.WCoordY1
                        w1Y2 = StructuralCalc.SharedState.WCoordY2
                    Else
                        w1Y2 = StructuralCalc.SharedState.WCoordY1
                        w1Y1 = StructuralCalc.SharedState.WCoordY2
                    End If

                    ' The comparisons are strict, so a click exactly on the padded edge misses.
                    ' BaseOffset is used as the vertical click coordinate.
                    If w1X1 < ClickX And ClickX < w1X2 And
                                    w1Y1 < BaseOffset And BaseOffset < w1Y2 Then
                        'クリックかどうかの判定

                        '再編集後のReDoを追加 05/06/10
                        For t As Integer = 0 To 79
                            ' All 80 columns go into slot 1 of SavedCadData, replacing whatever
                            ' was there, so only the most recently deleted line is kept for redo.
                            ' The row itself stays in the table, with every column set to 0.
                            SavedCadData(1, t) = StructuralCalc.SharedState.CadData(cw_i, t)
                            StructuralCalc.SharedState.CadData(cw_i, t) = 0
                        Next t

                        ' UNDO(05/02/05)
                        StructuralCalc.SharedState.TansenSakujoChk = True
                        ' TansenSakujoChk and _pendingLineCount = 1 are set before ProcessCadData
                        ' runs, so that call sees the state of this deletion.
                        _pendingLineCount = 1
                        ProcessCadData()
                        ' Jumping to PASS_P20 ends the scan after the first hit and skips the miss
                        ' handling below. Any later overlapping line is left in place.
                        GoTo PASS_P20
                    End If
                End If
            Next cw_i
            ' Reached only when no row matched. The pending count is reset to 0 so that no
            ' deletion is reported.
            _pendingLineCount = 0
            Console.Beep()
PASS_P20:
        End Sub


        ''' <summary>
        ''' Resolves the clicked element into _hitIndex (0 means nothing) and applies the selection
        ''' for the current WorkSentakuSyile and WorkStyle. Enclosed areas are confirmed through
        ''' dialogs. A chosen line is flagged by writing 5 into CadData column 7 and publishing
        ''' SentakuZumiChk.
        ''' </summary>
        Private Sub HandleSelection()
            ' With no lines there is nothing to select, and the screen is not redrawn.
            If StructuralCalc.SharedState.LineCount = 0 Then
                Exit Sub
            End If

            ' _rowIndex is reset and the screen redrawn before any search, which clears the
            ' previous selection's display.
            _rowIndex = 0

            GamenSaihyoji()
            ApplyCadColors()

            ' In modes 8, 11 and 12 under WorkStyle 110, the nearest-line search is skipped, so
            ' the selection must come from the enclosing-loop search below.
            If (StructuralCalc.SharedState.WorkSentakuSyile = 8 Or StructuralCalc.SharedState.WorkSentakuSyile = 11 Or StructuralCalc.SharedState.WorkSentakuSyile = 12) And StructuralCalc.SharedState.WorkStyle = 110 Then
                _hitIndex = 0
                GoTo PASSC20
            End If

            FindNearestIntersection()
PASSC20:
            'フェースとび梁のループ処理（会話窓表示）

            If _hitIndex = 0 And (StructuralCalc.SharedState.WorkSentakuSyile = 8 Or StructuralCalc.SharedState.WorkSentakuSyile = 11) Then
                'フェースとび梁処理
                SelectEnclosingLoop()

                ' If no loop was found either and the attribute edit form is open, its 水平構面 and
                ' 火打梁 groups are disabled. Execution then continues to the beep and the mode-11
                ' fallback further down.
                If _hitIndex = 0 Then
                    If StructuralCalc.SharedState.ZokuseiHensyuFormChk = True Then

                        AttributeEditForm.Group水平構面.Enabled = False
                        AttributeEditForm.Group火打梁.Enabled = False

                    End If
                End If

            ElseIf _hitIndex = 0 And StructuralCalc.SharedState.WorkSentakuSyile = 12 And StructuralCalc.SharedState.WorkStyle = 110 Then
                ' _rowIndex = 1 is set before SelectEnclosingLoop. The retry below sets it to one
                ' past the rejected hit before calling again.
                _rowIndex = 1
                SelectEnclosingLoop()

                If _hitIndex > 0 Then

                    ' Area rows whose column 8 equals the hit and whose column 0 equals Kaisu get
                    ' 5 in column 9. The redraw that follows shows them as the candidate.
                    For w1 As Integer = 0 To StructuralCalc.SharedState.MensekiCount - 1
                        If StructuralCalc.SharedState.MensekiData(w1, 8) = _hitIndex And StructuralCalc.SharedState.MensekiData(w1, 0) = StructuralCalc.SharedState.Kaisu Then
                            StructuralCalc.SharedState.MensekiData(w1, 9) = 5
                        End If
                    Next w1


                    GamenSaihyoji()
                    ' Button2 makes No the default, so pressing Enter rejects the candidate and
                    ' moves on to the next loop rather than confirming.
                    Select Case MessageBox.Show(StructuralCalc.Messages.FaceSpanBeamConfirm(), StructuralCalc.Messages.MessageCaption(),
                                    MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                        ' Confirming sets SentakuZumiChk, leaves the candidate rows at 5 and
                        ' clears _hitIndex. Control then leaves through the Exit Sub after the
                        ' Select.
                        Case Windows.Forms.DialogResult.Yes
                            StructuralCalc.SharedState.SentakuZumiChk = True

                            _hitIndex = 0

                        Case Windows.Forms.DialogResult.No

                            ' Rejected rows are set back to 1 by column 8 alone; unlike the
                            ' marking above, the Kaisu check is not applied.
                            For w1 As Integer = 0 To StructuralCalc.SharedState.MensekiCount - 1
                                If StructuralCalc.SharedState.MensekiData(w1, 8) = _hitIndex Then StructuralCalc.SharedState.MensekiData(w1, 9) = 1
                            Next w1
                            GamenSaihyoji()

                            ' Searching again from one past the rejected index offers the next
                            ' enclosing loop. Example: a hit of 4 restarts at row 5.
                            _rowIndex = _hitIndex + 1
                            SelectEnclosingLoop()

                            If _hitIndex > 0 Then

                                For w1 As Integer = 0 To StructuralCalc.SharedState.MensekiCount - 1
                                    If StructuralCalc.SharedState.MensekiData(w1, 8) = _hitIndex Then StructuralCalc.SharedState.MensekiData(w1, 9) = 5
                                Next w1
                                GamenSaihyoji()

                                ' The second candidate gets only Yes or No, again with No as the
                                ' default. No further loop is offered after it.
                                Select Case MessageBox.Show(StructuralCalc.Messages.MultiLayerFaceSpanBeamConfirm(), StructuralCalc.Messages.MessageCaption(),
                                        MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                                    Case Windows.Forms.DialogResult.Yes
                                        StructuralCalc.SharedState.SentakuZumiChk = True

                                        _hitIndex = 0
                                        Exit Sub

                                    Case Windows.Forms.DialogResult.No
                                        For w1 As Integer = 0 To StructuralCalc.SharedState.MensekiCount - 1
                                            If StructuralCalc.SharedState.MensekiData(w1, 8) = _hitIndex Then StructuralCalc.SharedState.MensekiData(w1, 9) = 1
                                        Next w1
                                End Select

                            Else
                                ' No second enclosing loop was found, so the click is rejected
                                ' with a beep.
                                Console.Beep()
                            End If
                            ' Every outcome of the No branch ends here with no hit and a redraw.
                            _hitIndex = 0
                            GamenSaihyoji()

                        Case Else

                            ' Cancel, or closing the dialog, removes the candidate marking the
                            ' same way No does, but does not search again.
                            For w1 As Integer = 0 To StructuralCalc.SharedState.MensekiCount - 1
                                If StructuralCalc.SharedState.MensekiData(w1, 8) = _hitIndex Then StructuralCalc.SharedState.MensekiData(w1, 9) = 1
                            Next w1

                            _hitIndex = 0
                            GamenSaihyoji()
                    End Select
                Else
                    Console.Beep()
                End If
                ' This branch always returns here, so mode 12 with WorkStyle 110 never reaches the
                ' line-selection code below.
                Exit Sub

            Else
                ' Mode 12 under WorkStyle 6 only accepts a line from the nearest-line search. A
                ' miss beeps and ends the handler.
                If _hitIndex = 0 And StructuralCalc.SharedState.WorkSentakuSyile = 12 And StructuralCalc.SharedState.WorkStyle = 6 Then
                    Console.Beep()
                    Exit Sub
                End If

            End If


            ' A beep warns of a miss in these modes but does not return, so the mode-8 and mode-11
            ' fallback at the end still runs.
            If _hitIndex = 0 And (StructuralCalc.SharedState.WorkSentakuSyile = 1 Or StructuralCalc.SharedState.WorkSentakuSyile = 8 Or
                              StructuralCalc.SharedState.WorkSentakuSyile = 9 Or StructuralCalc.SharedState.WorkSentakuSyile = 11 Or StructuralCalc.SharedState.WorkSentakuSyile = 12) Then
                Console.Beep()

            End If

            If _hitIndex > 0 Then

                ' In modes 0 and 12, only lines of type 1 (column 0) can be selected. Any other
                ' type exits without changing the selection state.
                If StructuralCalc.SharedState.WorkSentakuSyile = 0 Or
                   StructuralCalc.SharedState.WorkSentakuSyile = 12 Then
                    If StructuralCalc.SharedState.CadData(_hitIndex, 0) = 1 Then

                        '控え追加
                        StructuralCalc.SharedState.CadData(_hitIndex, 7) = 5
                    Else
                        Exit Sub
                    End If
                Else
                    If (StructuralCalc.SharedState.WorkSentakuSyile = 12 And StructuralCalc.SharedState.WorkStyle = 110) Then

                    ElseIf ((StructuralCalc.SharedState.WorkSentakuSyile = 1) And StructuralCalc.SharedState.ShiftDownChk = True And StructuralCalc.SharedState.WorkStyle = 6) Then

                        ' With Shift held in mode 1 under WorkStyle 6, the line is flagged only
                        ' when KanaKeisanCHK is not 1. When it is 1, the Shift-click toggles
                        ' column 13 below instead.
                        If StructuralCalc.SharedState.KanaKeisanCHK = 1 Then

                        Else
                            StructuralCalc.SharedState.CadData(_hitIndex, 7) = 5
                        End If

                    Else
                        '控え追加
                        StructuralCalc.SharedState.CadData(_hitIndex, 7) = 5

                    End If
                End If

                ' Under WorkStyle 6, the hit line's endpoints are copied into the WWCoord values
                ' in a normalized order for later work on WWorkLine.
                If StructuralCalc.SharedState.WorkStyle = 6 Then

                    StructuralCalc.SharedState.WWorkLine = _hitIndex

                    'GL-L=ｙ軸上での長さと認識(05/03/14)進行方向右を認
                    If StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 1) = StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 3) Then
                        ' For a vertical line (equal X), the endpoints are ordered by ascending Y.
                        ' For example, (100,500)-(100,200) gives WWCoordY1 = 200 and WWCoordY2 =
                        ' 500.
                        If StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 2) < StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 4) Then
                            StructuralCalc.SharedState.WWCoordX1 = StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 1)
                            StructuralCalc.SharedState.WWCoordX2 = StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 3)
                            StructuralCalc.SharedState.WWCoordY1 = StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 2)
                            StructuralCalc.SharedState.WWCoordY2 = StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 4)
                        Else
                            StructuralCalc.SharedState.WWCoordX1 = StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 3)
                            StructuralCalc.SharedState.WWCoordX2 = StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 1)
                            StructuralCalc.SharedState.WWCoordY1 = StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 4)
                            StructuralCalc.SharedState.WWCoordY2 = StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 2)
                        End If
                    ElseIf StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 2) = StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 4) Then
                        ' For a horizontal line (equal Y), the endpoints are ordered by ascending
                        ' X, swapping Y together with X.
                        If StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 1) < StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 3) Then
                            StructuralCalc.SharedState.WWCoordX1 = StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 1)
                            StructuralCalc.SharedState.WWCoordX2 = StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 3)
                            StructuralCalc.SharedState.WWCoordY1 = StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 2)
                            StructuralCalc.SharedState.WWCoordY2 = StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 4)
                        Else
                            StructuralCalc.SharedState.WWCoordX1 = StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 3)
                            StructuralCalc.SharedState.WWCoordX2 = StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 1)
                            StructuralCalc.SharedState.WWCoordY1 = StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 4)
                            StructuralCalc.SharedState.WWCoordY2 = StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 2)
                        End If
                    Else
                        ' For a diagonal line, the endpoints are copied in their stored order
                        ' without sorting.
                        StructuralCalc.SharedState.WWCoordX1 = StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 1)
                        StructuralCalc.SharedState.WWCoordX2 = StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 3)
                        StructuralCalc.SharedState.WWCoordY1 = StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 2)
                        StructuralCalc.SharedState.WWCoordY2 = StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 4)

                    End If

                    ' A Shift-click with KanaKeisanCHK = 1 flips column 13 within the pairs 1↔2,
                    ' 4↔5 and 7↔8; any other value is left unchanged. This path keeps _hitIndex
                    ' and does not set SentakuZumiChk.
                    If StructuralCalc.SharedState.KanaKeisanCHK = 1 And StructuralCalc.SharedState.ShiftDownChk = True Then

                        If StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 13) = 1 Then
                            'パラメータ設定(1:Left 2:Top)
                            StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 13) = 2
                        ElseIf StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 13) = 2 Then
                            'パラメータ設定(1:Left 2:Top)
                            StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 13) = 1
                        ElseIf StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 13) = 4 Then
                            'パラメータ設定(4:Top-Left 5:Bottom-Right)
                            StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 13) = 5
                        ElseIf StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 13) = 5 Then
                            'パラメータ設定(4:Top-Left 5:Bottom-Right)
                            StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 13) = 4
                        ElseIf StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 13) = 7 Then
                            'パラメータ設定(7:Top-Right 8:Bottom-Left)
                            StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 13) = 8
                        ElseIf StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 13) = 8 Then
                            'パラメータ設定(7:Top-Right 8:Bottom-Left)
                            StructuralCalc.SharedState.CadData(StructuralCalc.SharedState.WWorkLine, 13) = 7
                        End If
                        ' SetugoKekkaKeisanCHK is cleared before the redraw because column 13 has
                        ' just changed.
                        StructuralCalc.SharedState.SetugoKekkaKeisanCHK = False
                        GamenSaihyoji()
                    Else
                        ' _rowIndex carries the selected row into DrawWallElements or
                        ' GamenSaihyoji. Mode 11 uses the wall drawing instead of the general
                        ' redraw.
                        _rowIndex = _hitIndex
                        If StructuralCalc.SharedState.WorkSentakuSyile = 11 Then
                            DrawWallElements()

                        Else
                            GamenSaihyoji()
                        End If

                        属性編集ToolStripMenuItem.Enabled = True

                        ' Publishing SentakuZumiChk and clearing _hitIndex completes the
                        ' selection, so a later call starts with no pending hit.
                        StructuralCalc.SharedState.SentakuZumiChk = True

                        _hitIndex = 0
                    End If

                Else


                    ' Outside WorkStyle 6, the same publish sequence runs without normalizing the
                    ' endpoints.
                    _rowIndex = _hitIndex


                    If StructuralCalc.SharedState.WorkSentakuSyile = 11 Then
                        DrawWallElements()
                    Else
                        GamenSaihyoji()
                    End If


                    属性編集ToolStripMenuItem.Enabled = True

                    StructuralCalc.SharedState.SentakuZumiChk = True

                    _hitIndex = 0
                End If
            Else
                ' With no hit, mode 8 does nothing further; its loop search has already run above.
                If StructuralCalc.SharedState.WorkSentakuSyile = 8 Then

                ElseIf StructuralCalc.SharedState.WorkSentakuSyile = 11 Then

                    ' Mode 11 falls back to SelectYukaGosei when neither the line search nor the
                    ' loop search found anything.
                    SelectYukaGosei()

                End If
            End If


        End Sub

    End Class
End Namespace
