' Applies a typed move to the drawing data. It reads X/Y offsets and optional X/Y target
' coordinates from four text boxes, each truncated to one decimal, and does nothing if all four
' are zero; otherwise it calls SaveCadData and dispatches on SharedState.WorkSentakuSyile and
' SharedState.WorkStyle. Under WorkStyle 110 it moves the endpoints of CadData rows, or
' MensekiData points, that lie within ±1 of the points in SankakuData: to the typed coordinate
' plus the offset when there is one point, or by the offset when there are several. Under
' WorkStyle 0 and the wall styles it instead appends one auxiliary-line or wall row whose end is
' the stored start plus the offsets, refusing at 1000 rows. WorkStyle 6 shifts whole rows matched
' by selection counters, and every other case appends the rows held in SavedCadData shifted by the
' offsets. All state is read from and written to SharedState and the form's own members, and paths
' that finish normally redraw through GamenSaihyoji and hide Panel属性移動.
Imports StructuralCalc

Namespace TaiChk6
    Partial Public Class maincad
        Inherits Form

        '属性移動

        Private Sub ApplyMoveOffset()
            '選択データの移動
            Dim i, j As Integer
            ' kk and k2 are used only by the MensekiData branch, as per-row flags that stop the
            ' first point (columns 1–2) and the second point (columns 4–5) of a row from being
            ' moved more than once.
            Dim kk, k2 As Integer
            ' S11 and S22 hold the typed target coordinate; only the single-point paths read them,
            ' setting a matched point to S11 + ClickX, S22 + BaseOffset rather than shifting it.
            Dim S11, S22 As Object
            ' ClickX and BaseOffset are not declared in this method, so they are class members
            ' whose values outlive the call; the copy branch at the end also stores them in
            ' _dragStartX and _dragStartY.
            ClickX = 0
            BaseOffset = 0
            S11 = 0
            S22 = 0
            ' Each box is parsed with Val and truncated toward zero to one decimal: 12.37 becomes
            ' Fix(123.7)/10 = 12.3, -12.37 becomes -12.3, and 0.04 becomes 0.
            ClickX = Fix(Val(Text属性移動Ｘ.Text) * 10) / 10
            BaseOffset = Fix(Val(Text属性移動Ｙ.Text) * 10) / 10
            S11 = Fix(Val(Text属性移動座標Ｘ.Text) * 10) / 10
            S22 = Fix(Val(Text属性移動座標Ｙ.Text) * 10) / 10
            ' When all four values are zero after truncation the method returns before
            ' SaveCadData, before any redraw and without hiding Panel属性移動.
            If ClickX = 0 And BaseOffset = 0 And S11 = 0 And S22 = 0 Then Exit Sub
            ' SaveCadData runs once, after the zero check and before any branch below changes
            ' CadData, MensekiData, SavedCadData or LineCount.
            SaveCadData()
            ' Branches are tested in order; the first five all need WorkStyle 110 and differ by
            ' WorkSentakuSyile: 0 moves rows whose column 0 is 5, 1 rows with column 0 = 4, 3/4/6
            ' only auxiliary rows with column 0 = 1, 11 rows with column 0 = 13, and 12 the
            ' MensekiData points. Each also requires CadData(j, 8) or MensekiData(j, 0) to equal
            ' Kaisu, so only the current floor is touched.
            If SharedState.WorkSentakuSyile = 0 And SharedState.WorkStyle = 110 Then
                '複線
                If SharedState.SankakuDataCount > 0 Then '四角内
                    ' With exactly one point in SankakuData a matched endpoint is placed at the
                    ' typed coordinate plus the offset; with several points (the Else further
                    ' down) matched endpoints are shifted by the offset and S11/S22 are ignored.
                    If SharedState.SankakuDataCount = 1 Then
                        ' When SentakuZumiChk is set only rows whose column 7 is 5 qualify;
                        ' otherwise column 7 is not tested and rows with column 0 = 1 also qualify
                        ' while 補助線表示ToolStripMenuItem is checked.
                        If SharedState.SentakuZumiChk = True Then
                            ' An endpoint matches when both its coordinates lie within ±1,
                            ' inclusive, of SankakuData(1, 1) and SankakuData(1, 2). For a point
                            ' at (100, 200), an endpoint at (100.5, 199.2) matches and one at
                            ' (101.5, 200) does not; Val is applied to the stored values before
                            ' comparing.
                            For j = 1 To SharedState.LineCount
                                '１点目
                                If SharedState.CadData(j, 8) = SharedState.Kaisu And SharedState.CadData(j, 0) = 5 And SharedState.CadData(j, 7) = 5 And
                                    SharedState.SankakuData(1, 1) - 1 <= Val(SharedState.CadData(j, 1)) And SharedState.SankakuData(1, 1) + 1 >= Val(SharedState.CadData(j, 1)) And
                                    SharedState.SankakuData(1, 2) - 1 <= Val(SharedState.CadData(j, 2)) And SharedState.SankakuData(1, 2) + 1 >= Val(SharedState.CadData(j, 2)) Then
                                    ' Absolute placement: with S11 = 300 and ClickX = 5 the first
                                    ' point's X becomes 305 whatever it was before.
                                    SharedState.CadData(j, 1) = S11 + ClickX
                                    SharedState.CadData(j, 2) = S22 + BaseOffset
                                ElseIf SharedState.CadData(j, 8) = SharedState.Kaisu And SharedState.CadData(j, 0) = 5 And SharedState.CadData(j, 7) = 5 And
                                    SharedState.SankakuData(1, 1) - 1 <= Val(SharedState.CadData(j, 3)) And SharedState.SankakuData(1, 1) + 1 >= Val(SharedState.CadData(j, 3)) And
                                    SharedState.SankakuData(1, 2) - 1 <= Val(SharedState.CadData(j, 4)) And SharedState.SankakuData(1, 2) + 1 >= Val(SharedState.CadData(j, 4)) Then '２点目
                                    ' Because the second point is tested in an ElseIf, a row whose
                                    ' two endpoints both lie in the window has only its first
                                    ' point moved.
                                    SharedState.CadData(j, 3) = S11 + ClickX
                                    SharedState.CadData(j, 4) = S22 + BaseOffset
                                End If
                            Next j
                        Else
                            ' Same window test as above but without the column-7 requirement;
                            ' auxiliary rows join only while the 補助線表示 menu item is checked.
                            For j = 1 To SharedState.LineCount
                                '１点目
                                If SharedState.CadData(j, 8) = SharedState.Kaisu And (SharedState.CadData(j, 0) = 5 Or (補助線表示ToolStripMenuItem.Checked And SharedState.CadData(j, 0) = 1)) And
                                    SharedState.SankakuData(1, 1) - 1 <= Val(SharedState.CadData(j, 1)) And SharedState.SankakuData(1, 1) + 1 >= Val(SharedState.CadData(j, 1)) And
                                    SharedState.SankakuData(1, 2) - 1 <= Val(SharedState.CadData(j, 2)) And SharedState.SankakuData(1, 2) + 1 >= Val(SharedState.CadData(j, 2)) Then
                                    SharedState.CadData(j, 1) = S11 + ClickX
                                    SharedState.CadData(j, 2) = S22 + BaseOffset
                                ElseIf SharedState.CadData(j, 8) = SharedState.Kaisu And (SharedState.CadData(j, 0) = 5 Or (補助線表示ToolStripMenuItem.Checked And SharedState.CadData(j, 0) = 1)) And
                                    SharedState.SankakuData(1, 1) - 1 <= Val(SharedState.CadData(j, 3)) And SharedState.SankakuData(1, 1) + 1 >= Val(SharedState.CadData(j, 3)) And
                                    SharedState.SankakuData(1, 2) - 1 <= Val(SharedState.CadData(j, 4)) And SharedState.SankakuData(1, 2) + 1 >= Val(SharedState.CadData(j, 4)) Then '２点目
                                    SharedState.CadData(j, 3) = S11 + ClickX
                                    SharedState.CadData(j, 4) = S22 + BaseOffset
                                End If
                            Next j
                        End If
                    Else
                        ' Several points: every row is tested against each point in turn, and a
                        ' matching endpoint is moved relative to where it currently is.
                        If SharedState.SentakuZumiChk = True Then
                            '複数選択
                            For i = 1 To SharedState.SankakuDataCount
                                For j = 1 To SharedState.LineCount
                                    '１点目
                                    If SharedState.CadData(j, 8) = SharedState.Kaisu And SharedState.CadData(j, 0) = 5 And SharedState.CadData(j, 7) = 5 And
                                        SharedState.SankakuData(i, 1) - 1 <= Val(SharedState.CadData(j, 1)) And SharedState.SankakuData(i, 1) + 1 >= Val(SharedState.CadData(j, 1)) And
                                        SharedState.SankakuData(i, 2) - 1 <= Val(SharedState.CadData(j, 2)) And SharedState.SankakuData(i, 2) + 1 >= Val(SharedState.CadData(j, 2)) Then
                                        ' Relative shift: an endpoint at (120, 40) with ClickX = 5
                                        ' and BaseOffset = -10 ends at (125, 30).
                                        SharedState.CadData(j, 1) = SharedState.CadData(j, 1) + ClickX
                                        SharedState.CadData(j, 2) = SharedState.CadData(j, 2) + BaseOffset
                                    ElseIf SharedState.CadData(j, 8) = SharedState.Kaisu And SharedState.CadData(j, 0) = 5 And SharedState.CadData(j, 7) = 5 And
                                        SharedState.SankakuData(i, 1) - 1 <= Val(SharedState.CadData(j, 3)) And SharedState.SankakuData(i, 1) + 1 >= Val(SharedState.CadData(j, 3)) And
                                        SharedState.SankakuData(i, 2) - 1 <= Val(SharedState.CadData(j, 4)) And SharedState.SankakuData(i, 2) + 1 >= Val(SharedState.CadData(j, 4)) Then '２点目
                                        ' The ElseIf limits each point's pass to one endpoint per
                                        ' row; the next point i can still match the row's other
                                        ' endpoint.
                                        SharedState.CadData(j, 3) = SharedState.CadData(j, 3) + ClickX
                                        SharedState.CadData(j, 4) = SharedState.CadData(j, 4) + BaseOffset
                                    End If
                                Next j
                            Next i
                        Else
                            '複数選択 未
                            For i = 1 To SharedState.SankakuDataCount
                                ' Unselected multi-point case: rows with column 0 = 5, plus
                                ' auxiliary rows while the 補助線表示 menu item is checked, with column
                                ' 7 not tested.
                                For j = 1 To SharedState.LineCount
                                    '１点目
                                    If SharedState.CadData(j, 8) = SharedState.Kaisu And (SharedState.CadData(j, 0) = 5 Or (補助線表示ToolStripMenuItem.Checked And SharedState.CadData(j, 0) = 1)) And
                                        SharedState.SankakuData(i, 1) - 1 <= Val(SharedState.CadData(j, 1)) And SharedState.SankakuData(i, 1) + 1 >= Val(SharedState.CadData(j, 1)) And
                                        SharedState.SankakuData(i, 2) - 1 <= Val(SharedState.CadData(j, 2)) And SharedState.SankakuData(i, 2) + 1 >= Val(SharedState.CadData(j, 2)) Then
                                        SharedState.CadData(j, 1) = SharedState.CadData(j, 1) + ClickX
                                        SharedState.CadData(j, 2) = SharedState.CadData(j, 2) + BaseOffset
                                    ElseIf SharedState.CadData(j, 8) = SharedState.Kaisu And (SharedState.CadData(j, 0) = 5 Or (補助線表示ToolStripMenuItem.Checked And SharedState.CadData(j, 0) = 1)) And
                                        SharedState.SankakuData(i, 1) - 1 <= Val(SharedState.CadData(j, 3)) And SharedState.SankakuData(i, 1) + 1 >= Val(SharedState.CadData(j, 3)) And
                                        SharedState.SankakuData(i, 2) - 1 <= Val(SharedState.CadData(j, 4)) And SharedState.SankakuData(i, 2) + 1 >= Val(SharedState.CadData(j, 4)) Then '２点目
                                        SharedState.CadData(j, 3) = SharedState.CadData(j, 3) + ClickX
                                        SharedState.CadData(j, 4) = SharedState.CadData(j, 4) + BaseOffset
                                    End If
                                Next j
                            Next i
                        End If
                    End If
                End If

                戻るToolStripMenuItem.Enabled = True
                ' With the line above, this tail re-enables the 戻る controls and ToolStrip1, sets
                ' HozonCHK and clears drawFlag and MoveCopyChk. It runs even when no row matched.
                ToolStrip戻る.Enabled = True
                ToolStrip1.Enabled = True
                SharedState.HozonCHK = True
                SharedState.drawFlag = False
                SharedState.MoveCopyChk = False
                ' This branch reports Messages.MultiMoveDone; the other WorkStyle 110 branches
                ' report Messages.MoveDone.
                ToolStripStatusLabel1.Text = Messages.MultiMoveDone()
            ElseIf SharedState.WorkSentakuSyile = 1 And SharedState.WorkStyle = 110 Then '複数壁伏せ図形指定移動

                ' WorkSentakuSyile 1: rows whose column 0 is 4, plus auxiliary rows while the
                ' 補助線表示 menu item is checked. There is no SentakuZumiChk variant here, so column 7
                ' is never tested.
                If SharedState.SankakuDataCount > 0 Then '四角内
                    If SharedState.SankakuDataCount = 1 Then
                        For j = 1 To SharedState.LineCount
                            '１点目
                            If SharedState.CadData(j, 8) = SharedState.Kaisu And (SharedState.CadData(j, 0) = 4 Or (補助線表示ToolStripMenuItem.Checked And SharedState.CadData(j, 0) = 1)) And
                                SharedState.SankakuData(1, 1) - 1 <= Val(SharedState.CadData(j, 1)) And SharedState.SankakuData(1, 1) + 1 >= Val(SharedState.CadData(j, 1)) And
                                SharedState.SankakuData(1, 2) - 1 <= Val(SharedState.CadData(j, 2)) And SharedState.SankakuData(1, 2) + 1 >= Val(SharedState.CadData(j, 2)) Then
                                ' Absolute placement of the first point; the orientation block
                                ' below then works from the new coordinates.
                                SharedState.CadData(j, 1) = S11 + ClickX
                                SharedState.CadData(j, 2) = S22 + BaseOffset
                            ElseIf SharedState.CadData(j, 8) = SharedState.Kaisu And (SharedState.CadData(j, 0) = 4 Or (補助線表示ToolStripMenuItem.Checked And SharedState.CadData(j, 0) = 1)) And
                                SharedState.SankakuData(1, 1) - 1 <= Val(SharedState.CadData(j, 3)) And SharedState.SankakuData(1, 1) + 1 >= Val(SharedState.CadData(j, 3)) And
                                SharedState.SankakuData(1, 2) - 1 <= Val(SharedState.CadData(j, 4)) And SharedState.SankakuData(1, 2) + 1 >= Val(SharedState.CadData(j, 4)) Then '２点目
                                SharedState.CadData(j, 3) = S11 + ClickX
                                SharedState.CadData(j, 4) = S22 + BaseOffset
                            End If
                            ' After the endpoint test, column 12 of each row with column 0 = 4 is
                            ' recomputed from its current coordinates. This has no Kaisu test, so
                            ' rows of other floors and rows that did not move are recomputed too.
                            If SharedState.CadData(j, 0) = 4 Then
                                ' Column 12 encodes orientation: 1 when both Y values are equal, 2
                                ' when both X values are equal, otherwise 3 or 4 depending on
                                ' which extent is larger.
                                If SharedState.CadData(j, 2) = SharedState.CadData(j, 4) Then
                                    SharedState.CadData(j, 12) = 1
                                Else
                                    If SharedState.CadData(j, 1) = SharedState.CadData(j, 3) Then
                                        SharedState.CadData(j, 12) = 2
                                    Else '傾き判定

                                        ' Ties go to 3: for (0, 0)–(10, 3), |dx| = 10 ≥ |dy| = 3
                                        ' gives 3, and (0, 0)–(4, 9) gives 4. Unlike the new-wall
                                        ' code further down, these equality tests compare
                                        ' unrounded values.
                                        If Math.Abs(SharedState.CadData(j, 1) - SharedState.CadData(j, 3)) >= Math.Abs(SharedState.CadData(j, 2) - SharedState.CadData(j, 4)) Then
                                            SharedState.CadData(j, 12) = 3 '横長
                                        Else
                                            SharedState.CadData(j, 12) = 4
                                        End If
                                    End If
                                End If
                            End If
                        Next j
                    Else
                        ' Several points: the orientation block sits inside the j loop, so column
                        ' 12 is recomputed after each row test for every point i, always from the
                        ' coordinates as they stand at that moment.
                        For i = 1 To SharedState.SankakuDataCount
                            For j = 1 To SharedState.LineCount
                                '１点目
                                If SharedState.CadData(j, 8) = SharedState.Kaisu And (SharedState.CadData(j, 0) = 4 Or (補助線表示ToolStripMenuItem.Checked And SharedState.CadData(j, 0) = 1)) And
                                    SharedState.SankakuData(i, 1) - 1 <= Val(SharedState.CadData(j, 1)) And SharedState.SankakuData(i, 1) + 1 >= Val(SharedState.CadData(j, 1)) And
                                    SharedState.SankakuData(i, 2) - 1 <= Val(SharedState.CadData(j, 2)) And SharedState.SankakuData(i, 2) + 1 >= Val(SharedState.CadData(j, 2)) Then
                                    ' Relative shift of the first point by (ClickX, BaseOffset).
                                    SharedState.CadData(j, 1) = SharedState.CadData(j, 1) + ClickX
                                    SharedState.CadData(j, 2) = SharedState.CadData(j, 2) + BaseOffset
                                ElseIf SharedState.CadData(j, 8) = SharedState.Kaisu And (SharedState.CadData(j, 0) = 4 Or (補助線表示ToolStripMenuItem.Checked And SharedState.CadData(j, 0) = 1)) And
                                    SharedState.SankakuData(i, 1) - 1 <= Val(SharedState.CadData(j, 3)) And SharedState.SankakuData(i, 1) + 1 >= Val(SharedState.CadData(j, 3)) And
                                    SharedState.SankakuData(i, 2) - 1 <= Val(SharedState.CadData(j, 4)) And SharedState.SankakuData(i, 2) + 1 >= Val(SharedState.CadData(j, 4)) Then '２点目
                                    SharedState.CadData(j, 3) = SharedState.CadData(j, 3) + ClickX
                                    SharedState.CadData(j, 4) = SharedState.CadData(j, 4) + BaseOffset
                                End If
                                If SharedState.CadData(j, 0) = 4 Then
                                    If SharedState.CadData(j, 2) = SharedState.CadData(j, 4) Then
                                        SharedState.CadData(j, 12) = 1
                                    Else
                                        If SharedState.CadData(j, 1) = SharedState.CadData(j, 3) Then
                                            SharedState.CadData(j, 12) = 2
                                        Else '傾き判定

                                            If Math.Abs(SharedState.CadData(j, 1) - SharedState.CadData(j, 3)) >= Math.Abs(SharedState.CadData(j, 2) - SharedState.CadData(j, 4)) Then
                                                SharedState.CadData(j, 12) = 3 '横長
                                            Else
                                                SharedState.CadData(j, 12) = 4
                                            End If
                                        End If
                                    End If
                                End If
                            Next j
                        Next i
                    End If
                End If

                戻るToolStripMenuItem.Enabled = True
                ToolStrip戻る.Enabled = True
                ToolStrip1.Enabled = True
                SharedState.HozonCHK = True
                SharedState.drawFlag = False
                SharedState.MoveCopyChk = False
                ToolStripStatusLabel1.Text = Messages.MoveDone()
            ElseIf (SharedState.WorkSentakuSyile = 3 Or SharedState.WorkSentakuSyile = 4 Or SharedState.WorkSentakuSyile = 6) And SharedState.WorkStyle = 110 Then

                ' WorkSentakuSyile 3, 4 or 6: only rows with column 0 = 1 can match, and only
                ' while the 補助線表示 menu item is checked. With it unchecked the loops change
                ' nothing, but the tail below still sets HozonCHK and the status text.
                If SharedState.SankakuDataCount > 0 Then '四角内
                    If SharedState.SankakuDataCount = 1 Then
                        For j = 1 To SharedState.LineCount
                            '１点目
                            If SharedState.CadData(j, 8) = SharedState.Kaisu And (補助線表示ToolStripMenuItem.Checked And SharedState.CadData(j, 0) = 1) And
                                SharedState.SankakuData(1, 1) - 1 <= Val(SharedState.CadData(j, 1)) And SharedState.SankakuData(1, 1) + 1 >= Val(SharedState.CadData(j, 1)) And
                                SharedState.SankakuData(1, 2) - 1 <= Val(SharedState.CadData(j, 2)) And SharedState.SankakuData(1, 2) + 1 >= Val(SharedState.CadData(j, 2)) Then
                                ' Single point: absolute placement, with the first point tested
                                ' before the second.
                                SharedState.CadData(j, 1) = S11 + ClickX
                                SharedState.CadData(j, 2) = S22 + BaseOffset
                            ElseIf SharedState.CadData(j, 8) = SharedState.Kaisu And (補助線表示ToolStripMenuItem.Checked And SharedState.CadData(j, 0) = 1) And
                                SharedState.SankakuData(1, 1) - 1 <= Val(SharedState.CadData(j, 3)) And SharedState.SankakuData(1, 1) + 1 >= Val(SharedState.CadData(j, 3)) And
                                SharedState.SankakuData(1, 2) - 1 <= Val(SharedState.CadData(j, 4)) And SharedState.SankakuData(1, 2) + 1 >= Val(SharedState.CadData(j, 4)) Then '２点目
                                SharedState.CadData(j, 3) = S11 + ClickX
                                SharedState.CadData(j, 4) = S22 + BaseOffset
                            End If
                        Next j
                    Else
                        For i = 1 To SharedState.SankakuDataCount
                            For j = 1 To SharedState.LineCount
                                '１点目
                                If SharedState.CadData(j, 8) = SharedState.Kaisu And (補助線表示ToolStripMenuItem.Checked And SharedState.CadData(j, 0) = 1) And
                                    SharedState.SankakuData(i, 1) - 1 <= Val(SharedState.CadData(j, 1)) And SharedState.SankakuData(i, 1) + 1 >= Val(SharedState.CadData(j, 1)) And
                                    SharedState.SankakuData(i, 2) - 1 <= Val(SharedState.CadData(j, 2)) And SharedState.SankakuData(i, 2) + 1 >= Val(SharedState.CadData(j, 2)) Then
                                    ' Several points: relative shift.
                                    SharedState.CadData(j, 1) = SharedState.CadData(j, 1) + ClickX
                                    SharedState.CadData(j, 2) = SharedState.CadData(j, 2) + BaseOffset
                                ElseIf SharedState.CadData(j, 8) = SharedState.Kaisu And (補助線表示ToolStripMenuItem.Checked And SharedState.CadData(j, 0) = 1) And
                                    SharedState.SankakuData(i, 1) - 1 <= Val(SharedState.CadData(j, 3)) And SharedState.SankakuData(i, 1) + 1 >= Val(SharedState.CadData(j, 3)) And
                                    SharedState.SankakuData(i, 2) - 1 <= Val(SharedState.CadData(j, 4)) And SharedState.SankakuData(i, 2) + 1 >= Val(SharedState.CadData(j, 4)) Then '２点目
                                    SharedState.CadData(j, 3) = SharedState.CadData(j, 3) + ClickX
                                    SharedState.CadData(j, 4) = SharedState.CadData(j, 4) + BaseOffset
                                End If
                            Next j
                        Next i
                    End If
                End If

                戻るToolStripMenuItem.Enabled = True
                ToolStrip戻る.Enabled = True
                ToolStrip1.Enabled = True
                SharedState.HozonCHK = True
                SharedState.drawFlag = False
                SharedState.MoveCopyChk = False
                ToolStripStatusLabel1.Text = Messages.MoveDone()
            ElseIf SharedState.WorkSentakuSyile = 11 And SharedState.WorkStyle = 110 Then
                ' WorkSentakuSyile 11: rows whose column 0 is 13. Here SentakuZumiChk is tested
                ' before the point count, the reverse of the WorkSentakuSyile 0 branch.
                If SharedState.SankakuDataCount > 0 Then '四角内
                    ' Preselected path: rows must also have column 7 equal to 5.
                    If SharedState.SentakuZumiChk = True Then
                        If SharedState.SankakuDataCount = 1 Then
                            For j = 1 To SharedState.LineCount
                                '１点目
                                If SharedState.CadData(j, 8) = SharedState.Kaisu And SharedState.CadData(j, 0) = 13 And SharedState.CadData(j, 7) = 5 And
                                    SharedState.SankakuData(1, 1) - 1 <= Val(SharedState.CadData(j, 1)) And SharedState.SankakuData(1, 1) + 1 >= Val(SharedState.CadData(j, 1)) And
                                    SharedState.SankakuData(1, 2) - 1 <= Val(SharedState.CadData(j, 2)) And SharedState.SankakuData(1, 2) + 1 >= Val(SharedState.CadData(j, 2)) Then
                                    SharedState.CadData(j, 1) = S11 + ClickX
                                    SharedState.CadData(j, 2) = S22 + BaseOffset
                                ElseIf SharedState.CadData(j, 8) = SharedState.Kaisu And SharedState.CadData(j, 0) = 13 And SharedState.CadData(j, 7) = 5 And
                                    SharedState.SankakuData(1, 1) - 1 <= Val(SharedState.CadData(j, 3)) And SharedState.SankakuData(1, 1) + 1 >= Val(SharedState.CadData(j, 3)) And
                                    SharedState.SankakuData(1, 2) - 1 <= Val(SharedState.CadData(j, 4)) And SharedState.SankakuData(1, 2) + 1 >= Val(SharedState.CadData(j, 4)) Then '２点目
                                    SharedState.CadData(j, 3) = S11 + ClickX
                                    SharedState.CadData(j, 4) = S22 + BaseOffset
                                End If
                            Next j
                        Else
                            For i = 1 To SharedState.SankakuDataCount
                                For j = 1 To SharedState.LineCount
                                    '１点目
                                    If SharedState.CadData(j, 8) = SharedState.Kaisu And SharedState.CadData(j, 0) = 13 And SharedState.CadData(j, 7) = 5 And
                                        SharedState.SankakuData(i, 1) - 1 <= Val(SharedState.CadData(j, 1)) And SharedState.SankakuData(i, 1) + 1 >= Val(SharedState.CadData(j, 1)) And
                                        SharedState.SankakuData(i, 2) - 1 <= Val(SharedState.CadData(j, 2)) And SharedState.SankakuData(i, 2) + 1 >= Val(SharedState.CadData(j, 2)) Then
                                        SharedState.CadData(j, 1) = SharedState.CadData(j, 1) + ClickX
                                        SharedState.CadData(j, 2) = SharedState.CadData(j, 2) + BaseOffset
                                    ElseIf SharedState.CadData(j, 8) = SharedState.Kaisu And SharedState.CadData(j, 0) = 13 And SharedState.CadData(j, 7) = 5 And
                                        SharedState.SankakuData(i, 1) - 1 <= Val(SharedState.CadData(j, 3)) And SharedState.SankakuData(i, 1) + 1 >= Val(SharedState.CadData(j, 3)) And
                                        SharedState.SankakuData(i, 2) - 1 <= Val(SharedState.CadData(j, 4)) And SharedState.SankakuData(i, 2) + 1 >= Val(SharedState.CadData(j, 4)) Then '２点目
                                        SharedState.CadData(j, 3) = SharedState.CadData(j, 3) + ClickX
                                        SharedState.CadData(j, 4) = SharedState.CadData(j, 4) + BaseOffset
                                    End If
                                Next j
                            Next i
                        End If
                        ' Only the preselected path runs ApplyCadColors, clears SentakuZumiChk and
                        ' resets _rowIndex. A second move with the same points therefore goes down
                        ' the unselected path, where column 7 is not tested.
                        Call ApplyCadColors()
                        SharedState.SentakuZumiChk = False
                        _rowIndex = 0
                    Else
                        ' Unselected path: rows with column 0 = 13 always qualify, and auxiliary
                        ' rows only while the 補助線表示 menu item is checked.
                        If SharedState.SankakuDataCount = 1 Then
                            For j = 1 To SharedState.LineCount
                                '１点目
                                If SharedState.CadData(j, 8) = SharedState.Kaisu And ((補助線表示ToolStripMenuItem.Checked And SharedState.CadData(j, 0) = 1) Or SharedState.CadData(j, 0) = 13) And
                                    SharedState.SankakuData(1, 1) - 1 <= Val(SharedState.CadData(j, 1)) And SharedState.SankakuData(1, 1) + 1 >= Val(SharedState.CadData(j, 1)) And
                                    SharedState.SankakuData(1, 2) - 1 <= Val(SharedState.CadData(j, 2)) And SharedState.SankakuData(1, 2) + 1 >= Val(SharedState.CadData(j, 2)) Then
                                    ' Absolute placement for the single point, as in the
                                    ' preselected path.
                                    SharedState.CadData(j, 1) = S11 + ClickX
                                    SharedState.CadData(j, 2) = S22 + BaseOffset
                                ElseIf SharedState.CadData(j, 8) = SharedState.Kaisu And ((補助線表示ToolStripMenuItem.Checked And SharedState.CadData(j, 0) = 1) Or SharedState.CadData(j, 0) = 13) And
                                    SharedState.SankakuData(1, 1) - 1 <= Val(SharedState.CadData(j, 3)) And SharedState.SankakuData(1, 1) + 1 >= Val(SharedState.CadData(j, 3)) And
                                    SharedState.SankakuData(1, 2) - 1 <= Val(SharedState.CadData(j, 4)) And SharedState.SankakuData(1, 2) + 1 >= Val(SharedState.CadData(j, 4)) Then '２点目
                                    SharedState.CadData(j, 3) = S11 + ClickX
                                    SharedState.CadData(j, 4) = S22 + BaseOffset
                                End If
                            Next j
                        Else
                            For i = 1 To SharedState.SankakuDataCount
                                For j = 1 To SharedState.LineCount
                                    '１点目
                                    If SharedState.CadData(j, 8) = SharedState.Kaisu And ((補助線表示ToolStripMenuItem.Checked And SharedState.CadData(j, 0) = 1) Or SharedState.CadData(j, 0) = 13) And
                                        SharedState.SankakuData(i, 1) - 1 <= Val(SharedState.CadData(j, 1)) And SharedState.SankakuData(i, 1) + 1 >= Val(SharedState.CadData(j, 1)) And
                                        SharedState.SankakuData(i, 2) - 1 <= Val(SharedState.CadData(j, 2)) And SharedState.SankakuData(i, 2) + 1 >= Val(SharedState.CadData(j, 2)) Then
                                        ' Relative shift for each of several points.
                                        SharedState.CadData(j, 1) = SharedState.CadData(j, 1) + ClickX
                                        SharedState.CadData(j, 2) = SharedState.CadData(j, 2) + BaseOffset
                                    ElseIf SharedState.CadData(j, 8) = SharedState.Kaisu And ((補助線表示ToolStripMenuItem.Checked And SharedState.CadData(j, 0) = 1) Or SharedState.CadData(j, 0) = 13) And
                                        SharedState.SankakuData(i, 1) - 1 <= Val(SharedState.CadData(j, 3)) And SharedState.SankakuData(i, 1) + 1 >= Val(SharedState.CadData(j, 3)) And
                                        SharedState.SankakuData(i, 2) - 1 <= Val(SharedState.CadData(j, 4)) And SharedState.SankakuData(i, 2) + 1 >= Val(SharedState.CadData(j, 4)) Then '２点目
                                        SharedState.CadData(j, 3) = SharedState.CadData(j, 3) + ClickX
                                        SharedState.CadData(j, 4) = SharedState.CadData(j, 4) + BaseOffset
                                    End If
                                Next j
                            Next i
                        End If
                    End If
                End If

                戻るToolStripMenuItem.Enabled = True
                ToolStrip戻る.Enabled = True
                ToolStrip1.Enabled = True
                SharedState.HozonCHK = True
                SharedState.drawFlag = False
                SharedState.MoveCopyChk = False
                ToolStripStatusLabel1.Text = Messages.MoveDone()
            ElseIf SharedState.WorkSentakuSyile = 12 And SharedState.WorkStyle = 110 Then '面線要素
                ' WorkSentakuSyile 12 works on MensekiData instead of CadData. Its rows run from 0
                ' to MensekiCount - 1, column 0 holds the floor compared with Kaisu, and the two
                ' points sit in columns 1–2 and 4–5.
                If SharedState.SankakuDataCount > 0 Then '四角内
                    ' Preselected path: a row must also have column 9 equal to 5.
                    If SharedState.SentakuZumiChk = True Then
                        If SharedState.SankakuDataCount = 1 Then
                            ' Zero-based loop; with MensekiCount = 0 it does not run.
                            For j = 0 To SharedState.MensekiCount - 1
                                ' The flags are reset for each row, so they only guard against
                                ' moving the same point twice within that row.
                                kk = 0
                                k2 = 0
                                '面積整列
                                If SharedState.MensekiData(j, 0) = SharedState.Kaisu And SharedState.MensekiData(j, 9) = 5 Then
                                    '１点目
                                    If kk = 0 And SharedState.SankakuData(1, 1) - 1 <= Val(SharedState.MensekiData(j, 1)) And SharedState.SankakuData(1, 1) + 1 >= Val(SharedState.MensekiData(j, 1)) And
                                        SharedState.SankakuData(1, 2) - 1 <= Val(SharedState.MensekiData(j, 2)) And SharedState.SankakuData(1, 2) + 1 >= Val(SharedState.MensekiData(j, 2)) Then
                                        ' The two points are tested with separate Ifs, not an
                                        ' ElseIf. A row whose two points both lie within ±1 of the
                                        ' single point gets both set to the same coordinate, S11 +
                                        ' ClickX, S22 + BaseOffset.
                                        SharedState.MensekiData(j, 1) = S11 + ClickX
                                        SharedState.MensekiData(j, 2) = S22 + BaseOffset
                                        kk = 1
                                    End If
                                    If k2 = 0 And SharedState.SankakuData(1, 1) - 1 <= Val(SharedState.MensekiData(j, 4)) And SharedState.SankakuData(1, 1) + 1 >= Val(SharedState.MensekiData(j, 4)) And
                                        SharedState.SankakuData(1, 2) - 1 <= Val(SharedState.MensekiData(j, 5)) And SharedState.SankakuData(1, 2) + 1 >= Val(SharedState.MensekiData(j, 5)) Then
                                        SharedState.MensekiData(j, 4) = S11 + ClickX
                                        SharedState.MensekiData(j, 5) = S22 + BaseOffset
                                        k2 = 1
                                    End If
                                End If

                            Next j
                        Else
                            ' Several points: the point loop sits inside the row loop, so the
                            ' kk/k2 flags, reset per row, cover all points i.
                            For j = 0 To SharedState.MensekiCount - 1
                                kk = 0
                                k2 = 0
                                For i = 1 To SharedState.SankakuDataCount
                                    '面積整列
                                    If SharedState.MensekiData(j, 0) = SharedState.Kaisu And SharedState.MensekiData(j, 9) = 5 Then
                                        '１点目
                                        If kk = 0 And SharedState.SankakuData(i, 1) - 1 <= Val(SharedState.MensekiData(j, 1)) And SharedState.SankakuData(i, 1) + 1 >= Val(SharedState.MensekiData(j, 1)) And
                                            SharedState.SankakuData(i, 2) - 1 <= Val(SharedState.MensekiData(j, 2)) And SharedState.SankakuData(i, 2) + 1 >= Val(SharedState.MensekiData(j, 2)) Then
                                            ' Once a point has been shifted its flag is 1. A point
                                            ' lying near both the first and second entries of
                                            ' SankakuData therefore moves by (ClickX, BaseOffset)
                                            ' once, not twice.
                                            SharedState.MensekiData(j, 1) = SharedState.MensekiData(j, 1) + ClickX
                                            SharedState.MensekiData(j, 2) = SharedState.MensekiData(j, 2) + BaseOffset
                                            kk = 1
                                        End If
                                        If k2 = 0 And SharedState.SankakuData(i, 1) - 1 <= Val(SharedState.MensekiData(j, 4)) And SharedState.SankakuData(i, 1) + 1 >= Val(SharedState.MensekiData(j, 4)) And
                                            SharedState.SankakuData(i, 2) - 1 <= Val(SharedState.MensekiData(j, 5)) And SharedState.SankakuData(i, 2) + 1 >= Val(SharedState.MensekiData(j, 5)) Then
                                            SharedState.MensekiData(j, 4) = SharedState.MensekiData(j, 4) + ClickX
                                            SharedState.MensekiData(j, 5) = SharedState.MensekiData(j, 5) + BaseOffset
                                            k2 = 1
                                        End If
                                    End If

                                Next i
                            Next j
                        End If
                        ' As in branch 11, only the preselected path recolours, clears
                        ' SentakuZumiChk and resets _rowIndex.
                        Call ApplyCadColors()
                        SharedState.SentakuZumiChk = False
                        _rowIndex = 0
                    Else
                        ' Unselected path: column 9 is not tested, and the floor test is folded
                        ' into each point's condition.
                        If SharedState.SankakuDataCount = 1 Then
                            For j = 0 To SharedState.MensekiCount - 1
                                kk = 0
                                k2 = 0
                                '面積整列 １点目
                                If kk = 0 And SharedState.MensekiData(j, 0) = SharedState.Kaisu And
                                    SharedState.SankakuData(1, 1) - 1 <= Val(SharedState.MensekiData(j, 1)) And SharedState.SankakuData(1, 1) + 1 >= Val(SharedState.MensekiData(j, 1)) And
                                    SharedState.SankakuData(1, 2) - 1 <= Val(SharedState.MensekiData(j, 2)) And SharedState.SankakuData(1, 2) + 1 >= Val(SharedState.MensekiData(j, 2)) Then
                                    ' Absolute placement of the first point, guarded by kk as in
                                    ' the preselected path.
                                    SharedState.MensekiData(j, 1) = S11 + ClickX
                                    SharedState.MensekiData(j, 2) = S22 + BaseOffset
                                    kk = 1
                                End If
                                If k2 = 0 And SharedState.MensekiData(j, 0) = SharedState.Kaisu And
                                    SharedState.SankakuData(1, 1) - 1 <= Val(SharedState.MensekiData(j, 4)) And SharedState.SankakuData(1, 1) + 1 >= Val(SharedState.MensekiData(j, 4)) And
                                    SharedState.SankakuData(1, 2) - 1 <= Val(SharedState.MensekiData(j, 5)) And SharedState.SankakuData(1, 2) + 1 >= Val(SharedState.MensekiData(j, 5)) Then
                                    SharedState.MensekiData(j, 4) = S11 + ClickX
                                    SharedState.MensekiData(j, 5) = S22 + BaseOffset
                                    k2 = 1
                                End If
                            Next j
                        Else
                            For j = 0 To SharedState.MensekiCount - 1
                                kk = 0
                                k2 = 0
                                ' Several points, unselected: same flag scheme, so each point of a
                                ' row shifts at most once.
                                For i = 1 To SharedState.SankakuDataCount
                                    '面積整列 １点目
                                    If kk = 0 And SharedState.MensekiData(j, 0) = SharedState.Kaisu And
                                        SharedState.SankakuData(i, 1) - 1 <= Val(SharedState.MensekiData(j, 1)) And SharedState.SankakuData(i, 1) + 1 >= Val(SharedState.MensekiData(j, 1)) And
                                        SharedState.SankakuData(i, 2) - 1 <= Val(SharedState.MensekiData(j, 2)) And SharedState.SankakuData(i, 2) + 1 >= Val(SharedState.MensekiData(j, 2)) Then
                                        SharedState.MensekiData(j, 1) = SharedState.MensekiData(j, 1) + ClickX
                                        SharedState.MensekiData(j, 2) = SharedState.MensekiData(j, 2) + BaseOffset
                                        kk = 1
                                    End If
                                    If k2 = 0 And SharedState.MensekiData(j, 0) = SharedState.Kaisu And
                                        SharedState.SankakuData(i, 1) - 1 <= Val(SharedState.MensekiData(j, 4)) And SharedState.SankakuData(i, 1) + 1 >= Val(SharedState.MensekiData(j, 4)) And
                                        SharedState.SankakuData(i, 2) - 1 <= Val(SharedState.MensekiData(j, 5)) And SharedState.SankakuData(i, 2) + 1 >= Val(SharedState.MensekiData(j, 5)) Then
                                        SharedState.MensekiData(j, 4) = SharedState.MensekiData(j, 4) + ClickX
                                        SharedState.MensekiData(j, 5) = SharedState.MensekiData(j, 5) + BaseOffset
                                        k2 = 1
                                    End If
                                Next i
                            Next j
                        End If
                    End If
                End If

                戻るToolStripMenuItem.Enabled = True
                ' Same tail as the other WorkStyle 110 branches, following the menu item
                ' re-enabled on the line above.
                ToolStrip戻る.Enabled = True
                ToolStrip1.Enabled = True
                SharedState.HozonCHK = True
                SharedState.drawFlag = False
                SharedState.MoveCopyChk = False
                ToolStripStatusLabel1.Text = Messages.MoveDone()
            ElseIf SharedState.WorkSentakuSyile <> 7 And SharedState.WorkStyle = 0 Then
                '補助線選択
                If SharedState.ptEnd.X <> -500000 Then '補助線描画

                    ' WorkSentakuSyile other than 7 with WorkStyle 0 adds one auxiliary row
                    ' (column 0 = 1). DrawScaledSelection is called first whenever ptEnd.X differs
                    ' from -500000.
                    Call DrawScaledSelection(SharedState.ptStart, SharedState.ptEnd) '２点目

                End If

                ' The end point is the stored start plus the typed offsets; S11/S22 are not used.
                ' With XStart = 50 and ClickX = 30, XEnd is 80.
                XEnd = XStart + ClickX
                YEnd = YStart + BaseOffset

                ' The limit is checked before the increment, so this path never takes LineCount
                ' past 1000. It warns, hides the panel, redraws and returns before the common end
                ' of the method; SaveCadData has already run.
                If SharedState.LineCount = 1000 Then
                    MessageBox.Show(Messages.LineLimitReached(), Messages.WarningTitle(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Panel属性移動.Visible = False
                    SharedState.drawFlag = False
                    Call GamenSaihyoji()
                    Exit Sub
                End If
                ' The new row goes directly after the last one, at the new LineCount.
                SharedState.LineCount = SharedState.LineCount + 1
                SharedState.CadData(SharedState.LineCount, 0) = 1
                ' NormalizeLineCoordinates is called after column 0 is set and before the
                ' remaining columns are written.
                Call NormalizeLineCoordinates()
                ' Columns of the new auxiliary row: 5 = 0, 6 = 1, 7 = 6, and 8 = Kaisu, which puts
                ' it on the current floor for the Kaisu tests used throughout this method.
                SharedState.CadData(SharedState.LineCount, 5) = 0
                SharedState.CadData(SharedState.LineCount, 6) = 1
                SharedState.CadData(SharedState.LineCount, 7) = 6
                SharedState.CadData(SharedState.LineCount, 8) = SharedState.Kaisu

                ' Success path only: report the added line, set HozonCHK, re-enable the 戻る
                ' controls and ToolStrip1 and clear drawFlag.
                ToolStripStatusLabel1.Text = Messages.LineAdded()
                SharedState.HozonCHK = True
                ToolStrip戻る.Enabled = True
                戻るToolStripMenuItem.Enabled = True
                ToolStrip1.Enabled = True
                SharedState.drawFlag = False

                ' Only the offset boxes are cleared; the coordinate boxes keep their text.
                Text属性移動Ｘ.Text = ""
                Text属性移動Ｙ.Text = ""
            ElseIf SharedState.WorkSentakuSyile = 1 And (SharedState.WorkStyle > 7 And SharedState.WorkStyle < 18 Or SharedState.WorkStyle > 37 And SharedState.WorkStyle < 48 Or SharedState.WorkStyle > 48 And SharedState.WorkStyle < 69) Then
                '補助線選択
                If SharedState.ptEnd.X <> -500000 Then '補助線描画

                    ' Reached for WorkSentakuSyile 1 with WorkStyle 8–17, 38–47 or 49–68 (48
                    ' excluded), and adds one wall row (column 0 = 4). The start of this branch
                    ' mirrors the auxiliary-line branch above.
                    Call DrawScaledSelection(SharedState.ptStart, SharedState.ptEnd) '２点目

                End If

                ' End point is start plus offsets, as above.
                XEnd = XStart + ClickX
                YEnd = YStart + BaseOffset

                ' Same 1000-row refusal as for auxiliary lines.
                If SharedState.LineCount = 1000 Then
                    MessageBox.Show(Messages.LineLimitReached(), Messages.WarningTitle(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Panel属性移動.Visible = False
                    SharedState.drawFlag = False
                    Call GamenSaihyoji()
                    Exit Sub
                End If

                ' When Check非木造割増1 is checked and Kaisu is 1, no row is added and the method
                ' returns as it does at the row limit.
                If Check非木造割増1.Checked = True And SharedState.Kaisu = 1 Then
                    ' This check comes after the row-limit test, so at 1000 rows the limit message
                    ' is shown instead.
                    MessageBox.Show(Messages.NonWoodFirstFloor(), Messages.WarningTitle(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Panel属性移動.Visible = False
                    SharedState.drawFlag = False
                    Call GamenSaihyoji()
                    Exit Sub
                Else

                    ' LineCount and KabeCount both grow by one; KabeCount becomes the wall number
                    ' stored in column 11.
                    SharedState.LineCount = SharedState.LineCount + 1
                    SharedState.KabeCount = SharedState.KabeCount + 1
                    SharedState.CadData(SharedState.LineCount, 0) = 4

                    ' Coordinates are normalised before orientation is judged from XStart/XEnd and
                    ' YStart/YEnd.
                    Call NormalizeLineCoordinates()

                    '傾き判定
                    If Fix(YStart * 10) / 10 = Fix(YEnd * 10) / 10 Then
                        ' Start and end are compared after truncation to one decimal, so YStart =
                        ' 10.04 and YEnd = 10.07 both become 10.0 and the wall counts as
                        ' horizontal (column 12 = 1). Kello is 1 when the governing coordinate
                        ' increases from start to end and 2 otherwise, including when they are
                        ' equal.
                        If XStart < XEnd Then
                            ' Kello is not declared in this method; every path of this block sets
                            ' it, and the column-13 adjustment below reads it.
                            Kello = 1
                        Else
                            Kello = 2
                        End If
                        SharedState.CadData(SharedState.LineCount, 12) = 1
                    ElseIf Fix(XStart * 10) / 10 = Fix(XEnd * 10) / 10 Then
                        If YStart < YEnd Then
                            Kello = 1
                        Else
                            Kello = 2
                        End If
                        SharedState.CadData(SharedState.LineCount, 12) = 2
                    Else
                        ' Diagonal walls: the larger extent decides, with ties going to the X
                        ' axis. (0, 0) to (-8, 5) gives column 12 = 3 and Kello = 2, since XStart
                        ' is not less than XEnd.
                        If Math.Abs(XStart - XEnd) >= Math.Abs(YStart - YEnd) Then
                            '横長
                            If XStart < XEnd Then
                                Kello = 1
                            Else
                                Kello = 2
                            End If
                            SharedState.CadData(SharedState.LineCount, 12) = 3
                        Else
                            If YStart < YEnd Then
                                Kello = 1
                            Else
                                Kello = 2
                            End If
                            SharedState.CadData(SharedState.LineCount, 12) = 4
                        End If
                    End If

                    ' Column 5 = 0, column 6 = 2 (walls) and column 8 = Kaisu.
                    SharedState.CadData(SharedState.LineCount, 5) = 0
                    SharedState.CadData(SharedState.LineCount, 6) = 2
                    SharedState.CadData(SharedState.LineCount, 8) = SharedState.Kaisu

                    SharedState.CadData(SharedState.LineCount, 5) = 0
                    SharedState.CadData(SharedState.LineCount, 6) = 2
                    SharedState.CadData(SharedState.LineCount, 8) = SharedState.Kaisu

                    ' Column 11 gets the running wall number and column 32 the 構造横架 entry for the
                    ' current floor.
                    SharedState.CadData(SharedState.LineCount, 11) = SharedState.KabeCount '壁番号
                    SharedState.CadData(SharedState.LineCount, 32) = SharedState.構造横架(SharedState.Kaisu)
                    '倍率表示
                    If SharedState.WorkStyle < 38 Then
                        ' WorkStyle 8–17 maps to KabeYoso rows 0–9, column 7 values 10–19 and
                        ' column 9 values 1–10. For WorkStyle 8: row 0, column 7 = 10, column 9 =
                        ' 1.
                        SharedState.CadData(SharedState.LineCount, 7) = SharedState.WorkStyle + 2
                        SharedState.CadData(SharedState.LineCount, 9) = SharedState.WorkStyle - 7
                        ' KabeYoso columns 6, 11, 16 and 17 are copied into CadData columns 14,
                        ' 15, 10 and 13.
                        SharedState.CadData(SharedState.LineCount, 14) = SharedState.KabeYoso(SharedState.WorkStyle - 8, 6)
                        SharedState.CadData(SharedState.LineCount, 15) = SharedState.KabeYoso(SharedState.WorkStyle - 8, 11)
                        SharedState.CadData(SharedState.LineCount, 10) = SharedState.KabeYoso(SharedState.WorkStyle - 8, 16)
                        SharedState.CadData(SharedState.LineCount, 13) = SharedState.KabeYoso(SharedState.WorkStyle - 8, 17)
                        ' When the wall runs backwards (Kello = 2), a KabeYoso column-17 value of
                        ' 1, 4 or 7 is stored one higher, as 2, 5 or 8; other values are stored
                        ' unchanged.
                        If Kello = 2 And (SharedState.KabeYoso(SharedState.WorkStyle - 8, 17) = 1 Or SharedState.KabeYoso(SharedState.WorkStyle - 8, 17) = 4 Or SharedState.KabeYoso(SharedState.WorkStyle - 8, 17) = 7) Then '左
                            SharedState.CadData(SharedState.LineCount, 13) = SharedState.KabeYoso(SharedState.WorkStyle - 8, 17) + 1
                        End If
                        ' KabeYoso columns 13, 15, 18, 19 and 20 go to CadData columns 30, 31, 49,
                        ' 43 and 44.
                        SharedState.CadData(SharedState.LineCount, 30) = SharedState.KabeYoso(SharedState.WorkStyle - 8, 13)
                        SharedState.CadData(SharedState.LineCount, 31) = SharedState.KabeYoso(SharedState.WorkStyle - 8, 15)
                        SharedState.CadData(SharedState.LineCount, 49) = SharedState.KabeYoso(SharedState.WorkStyle - 8, 18)
                        SharedState.CadData(SharedState.LineCount, 43) = SharedState.KabeYoso(SharedState.WorkStyle - 8, 19)
                        SharedState.CadData(SharedState.LineCount, 44) = SharedState.KabeYoso(SharedState.WorkStyle - 8, 20)

                    ElseIf SharedState.WorkStyle < 48 Then
                        ' WorkStyle 38–47 maps to KabeYoso rows 10–19, column 7 values 50–59 and
                        ' column 9 values 11–20. WorkStyle 38 gives row 10, column 7 = 50, column
                        ' 9 = 11.
                        SharedState.CadData(SharedState.LineCount, 7) = SharedState.WorkStyle + 12
                        SharedState.CadData(SharedState.LineCount, 9) = SharedState.WorkStyle - 27
                        SharedState.CadData(SharedState.LineCount, 14) = SharedState.KabeYoso(SharedState.WorkStyle - 28, 6)
                        SharedState.CadData(SharedState.LineCount, 15) = SharedState.KabeYoso(SharedState.WorkStyle - 28, 11)
                        SharedState.CadData(SharedState.LineCount, 10) = SharedState.KabeYoso(SharedState.WorkStyle - 28, 16)
                        SharedState.CadData(SharedState.LineCount, 13) = SharedState.KabeYoso(SharedState.WorkStyle - 28, 17)
                        If Kello = 2 And (SharedState.KabeYoso(SharedState.WorkStyle - 28, 17) = 1 Or SharedState.KabeYoso(SharedState.WorkStyle - 28, 17) = 4 Or SharedState.KabeYoso(SharedState.WorkStyle - 28, 17) = 7) Then '左
                            SharedState.CadData(SharedState.LineCount, 13) = SharedState.KabeYoso(SharedState.WorkStyle - 28, 17) + 1
                        End If
                        SharedState.CadData(SharedState.LineCount, 30) = SharedState.KabeYoso(SharedState.WorkStyle - 28, 13)
                        SharedState.CadData(SharedState.LineCount, 31) = SharedState.KabeYoso(SharedState.WorkStyle - 28, 15)
                        SharedState.CadData(SharedState.LineCount, 49) = SharedState.KabeYoso(SharedState.WorkStyle - 28, 18)
                        SharedState.CadData(SharedState.LineCount, 43) = SharedState.KabeYoso(SharedState.WorkStyle - 28, 19)
                        SharedState.CadData(SharedState.LineCount, 44) = SharedState.KabeYoso(SharedState.WorkStyle - 28, 20)
                    Else
                        ' WorkStyle 49–68 maps to KabeYoso rows 20–39, column 9 values 21–40 and a
                        ' fixed column 7 of 20. In all three ranges column 9 is the KabeYoso row
                        ' plus one.
                        SharedState.CadData(SharedState.LineCount, 7) = 20
                        SharedState.CadData(SharedState.LineCount, 9) = SharedState.WorkStyle - 28
                        SharedState.CadData(SharedState.LineCount, 14) = SharedState.KabeYoso(SharedState.WorkStyle - 29, 6)
                        SharedState.CadData(SharedState.LineCount, 15) = SharedState.KabeYoso(SharedState.WorkStyle - 29, 11)
                        SharedState.CadData(SharedState.LineCount, 10) = SharedState.KabeYoso(SharedState.WorkStyle - 29, 16)
                        SharedState.CadData(SharedState.LineCount, 13) = SharedState.KabeYoso(SharedState.WorkStyle - 29, 17)
                        If Kello = 2 And (SharedState.KabeYoso(SharedState.WorkStyle - 29, 17) = 1 Or SharedState.KabeYoso(SharedState.WorkStyle - 29, 17) = 4 Or SharedState.KabeYoso(SharedState.WorkStyle - 29, 17) = 7) Then '左
                            SharedState.CadData(SharedState.LineCount, 13) = SharedState.KabeYoso(SharedState.WorkStyle - 29, 17) + 1
                        End If
                        SharedState.CadData(SharedState.LineCount, 30) = SharedState.KabeYoso(SharedState.WorkStyle - 29, 13)
                        SharedState.CadData(SharedState.LineCount, 31) = SharedState.KabeYoso(SharedState.WorkStyle - 29, 15)
                        SharedState.CadData(SharedState.LineCount, 49) = SharedState.KabeYoso(SharedState.WorkStyle - 29, 18)
                        SharedState.CadData(SharedState.LineCount, 43) = SharedState.KabeYoso(SharedState.WorkStyle - 29, 19)
                        SharedState.CadData(SharedState.LineCount, 44) = SharedState.KabeYoso(SharedState.WorkStyle - 29, 20)
                    End If
                    ' Column 16 follows the 精密接合 radio buttons, tested in the order 1, 21, 2, 3,
                    ' 4. If more than one were checked the last one tested would win; if none is
                    ' checked column 16 is not written here.
                    If Radio精密接合1.Checked = True Then
                        SharedState.CadData(SharedState.LineCount, 16) = 1
                    End If
                    If Radio精密接合21.Checked = True Then
                        SharedState.CadData(SharedState.LineCount, 16) = 21
                    End If
                    If Radio精密接合2.Checked = True Then
                        SharedState.CadData(SharedState.LineCount, 16) = 2
                    End If
                    If Radio精密接合3.Checked = True Then
                        SharedState.CadData(SharedState.LineCount, 16) = 3
                    End If
                    If Radio精密接合4.Checked = True Then
                        SharedState.CadData(SharedState.LineCount, 16) = 4
                    End If
                    ' With 耐力低減計算 = 2 the radio handler is invoked directly with Nothing for both
                    ' arguments. Text式低減Ta is read into column 27 only after that handler returns.
                    If SharedState.耐力低減計算 = 2 Then
                        Radio精密接合RadioCheckedChanged(Nothing, Nothing)
                        SharedState.CadData(SharedState.LineCount, 27) = Val(Text式低減Ta.Text)
                    End If

                    ' Columns 50, 53, 56 and 59 start at 1 for every new wall.
                    SharedState.CadData(SharedState.LineCount, 50) = 1
                    SharedState.CadData(SharedState.LineCount, 53) = 1
                    SharedState.CadData(SharedState.LineCount, 56) = 1
                    SharedState.CadData(SharedState.LineCount, 59) = 1

                    '精密基礎
                    If SharedState.Kaisu = 1 Then
                        ' Column 23 follows the 精密基礎 radio buttons only on floor 1 (Kaisu = 1); on
                        ' every other floor it is fixed at 1.
                        If Radio精密基礎1.Checked = True Then   'ラジオボタン
                            SharedState.CadData(SharedState.LineCount, 23) = 1
                        End If
                        If Radio精密基礎2.Checked = True Then   'ラジオボタン
                            SharedState.CadData(SharedState.LineCount, 23) = 2
                        End If
                        If Radio精密基礎3.Checked = True Then   'ラジオボタン
                            SharedState.CadData(SharedState.LineCount, 23) = 3
                        End If
                    Else
                        SharedState.CadData(SharedState.LineCount, 23) = 1
                    End If

                    ' With 精密開口無, columns 20 and 21 are both 0. Otherwise column 20 becomes 1 only
                    ' if 精密開口有 is checked, and column 21 becomes 1 for 窓 or 2 for 掃出, the later
                    ' test winning.
                    If Radio精密開口無.Checked = True Then
                        SharedState.CadData(SharedState.LineCount, 20) = 0
                        SharedState.CadData(SharedState.LineCount, 21) = 0
                    Else
                        If Radio精密開口有.Checked = True Then
                            SharedState.CadData(SharedState.LineCount, 20) = 1
                        End If
                        If Radio精密開口窓.Checked = True Then
                            SharedState.CadData(SharedState.LineCount, 21) = 1
                        End If
                        If Radio精密開口掃出.Checked = True Then
                            SharedState.CadData(SharedState.LineCount, 21) = 2
                        End If
                    End If
                    ' Offset boxes are cleared only after the wall row is complete.
                    Text属性移動Ｘ.Text = ""
                    Text属性移動Ｙ.Text = ""
                End If

                ' Reached only when the wall was added, since both refusals above exit first.
                ToolStripStatusLabel1.Text = Messages.LineAdded()
                ' Adding a wall clears SetugoKekkaKeisanCHK, sets KanaHyojiCHK to 3, and unticks
                ' and disables the 金物 display, list and 接合部仕様 menu items.
                If SharedState.SetugoKekkaKeisanCHK = True Then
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
                ' RemoveOverlappingLine runs before the redraw and before CalculateWallDiagnosis,
                ' so both see the data as it stands after that call; GamenSaihyoji runs again at
                ' the end of the method.
                RemoveOverlappingLine()
                Call GamenSaihyoji()
                CalculateWallDiagnosis()

                ' With the menu item on the next line, re-enables the 戻る controls, then sets
                ' HozonCHK and clears drawFlag.
                ToolStrip戻る.Enabled = True
                戻るToolStripMenuItem.Enabled = True
                ToolStrip1.Enabled = True
                SharedState.HozonCHK = True
                SharedState.drawFlag = False
            ElseIf SharedState.WorkStyle = 6 Then '２点移動
                ' WorkStyle 6 shifts both endpoints of each matching row by the offsets. Rows are
                ' matched on column 9 against the SentakuKaku counters, not by a point window, and
                ' nothing happens unless SentakuZumiChk is set. Unlike the other branches it does
                ' not set HozonCHK or re-enable the 戻る controls.
                If SharedState.WorkSentakuSyile = 0 Then
                    '複数角度移動
                    If SharedState.SentakuZumiChk = True Then
                        For j = 1 To SharedState.LineCount
                            ' WorkSentakuSyile 0: rows with column 0 = 2 must have column 9 equal
                            ' to SentakuKaku4Count, and rows with column 0 = 5 must match
                            ' SentakuKaku3Count. Example: (10, 10)–(20, 10) with offsets (5, -2)
                            ' becomes (15, 8)–(25, 8).
                            If SharedState.CadData(j, 8) = SharedState.Kaisu And SharedState.CadData(j, 0) = 2 Then
                                If SharedState.CadData(j, 9) = SharedState.SentakuKaku4Count Then
                                    SharedState.CadData(j, 1) = SharedState.CadData(j, 1) + ClickX
                                    SharedState.CadData(j, 2) = SharedState.CadData(j, 2) + BaseOffset
                                    SharedState.CadData(j, 3) = SharedState.CadData(j, 3) + ClickX
                                    SharedState.CadData(j, 4) = SharedState.CadData(j, 4) + BaseOffset
                                End If
                            ElseIf SharedState.CadData(j, 8) = SharedState.Kaisu And SharedState.CadData(j, 0) = 5 Then
                                If SharedState.CadData(j, 9) = SharedState.SentakuKaku3Count Then
                                    SharedState.CadData(j, 1) = SharedState.CadData(j, 1) + ClickX
                                    SharedState.CadData(j, 2) = SharedState.CadData(j, 2) + BaseOffset
                                    SharedState.CadData(j, 3) = SharedState.CadData(j, 3) + ClickX
                                    SharedState.CadData(j, 4) = SharedState.CadData(j, 4) + BaseOffset
                                End If
                            End If
                        Next j
                    End If
                ElseIf SharedState.WorkSentakuSyile = 6 Then
                    If SharedState.SentakuZumiChk = True Then
                        ' WorkSentakuSyile 6: only rows with column 0 = 10, matched against
                        ' SentakuKaku4Count. Other WorkSentakuSyile values leave the data
                        ' unchanged.
                        For j = 1 To SharedState.LineCount
                            If SharedState.CadData(j, 8) = SharedState.Kaisu And SharedState.CadData(j, 0) = 10 Then
                                If SharedState.CadData(j, 9) = SharedState.SentakuKaku4Count Then
                                    SharedState.CadData(j, 1) = SharedState.CadData(j, 1) + ClickX
                                    SharedState.CadData(j, 2) = SharedState.CadData(j, 2) + BaseOffset
                                    SharedState.CadData(j, 3) = SharedState.CadData(j, 3) + ClickX
                                    SharedState.CadData(j, 4) = SharedState.CadData(j, 4) + BaseOffset
                                End If
                            End If
                        Next j
                    End If
                End If
            Else '２点複写
                ' Every remaining case appends the _pendingLineCount rows held in SavedCadData,
                ' rows 1 to _pendingLineCount. For WorkStyle 5 without ShiteiIdo those rows are
                ' first appended unchanged, before any offset is applied.
                If SharedState.WorkStyle = 5 And Not ShiteiIdo Then
                    '複写
                    For i = 1 To _pendingLineCount
                        ' Columns 0–79 are copied, so both arrays must have at least 80 columns
                        ' per row.
                        For j = 0 To 79
                            SharedState.CadData(SharedState.LineCount + i, j) = SavedCadData(i, j)
                        Next j
                    Next i

                    ' LineCount is advanced here so the shifted copies land after the unchanged
                    ' ones. With LineCount = 10 and _pendingLineCount = 3, rows 11–13 get
                    ' unchanged data, rows 14–16 shifted data, and LineCount ends at 16.
                    SharedState.LineCount = SharedState.LineCount + _pendingLineCount
                End If
                ' SavedCadData itself is shifted in place, so its endpoints keep the offset after
                ' this call.
                For i = 1 To _pendingLineCount
                    SavedCadData(i, 1) = SavedCadData(i, 1) + ClickX
                    SavedCadData(i, 3) = SavedCadData(i, 3) + ClickX
                    SavedCadData(i, 2) = SavedCadData(i, 2) + BaseOffset
                    SavedCadData(i, 4) = SavedCadData(i, 4) + BaseOffset
                    ' For WorkStyle 5 with WorkSentakuSyile 0, 6 or 10, copied rows with column 0
                    ' = 2, 10 or 21 get column 9 = Kaku4Count, and rows with column 0 = 5 get
                    ' Kaku3Count, replacing the value taken from SavedCadData.
                    If (SharedState.WorkSentakuSyile = 0 Or SharedState.WorkSentakuSyile = 6 Or SharedState.WorkSentakuSyile = 10) AndAlso SharedState.WorkStyle = 5 Then
                        If SavedCadData(i, 0) = 2 Or SavedCadData(i, 0) = 10 Or SavedCadData(i, 0) = 21 Then
                            SavedCadData(i, 9) = SharedState.Kaku4Count
                        ElseIf SavedCadData(i, 0) = 5 Then
                            SavedCadData(i, 9) = SharedState.Kaku3Count
                        End If
                    End If

                    ' Each shifted row is written at LineCount + i; LineCount is advanced only
                    ' after the loop.
                    For j = 0 To 79
                        SharedState.CadData(SharedState.LineCount + i, j) = SavedCadData(i, j)
                    Next j
                Next i
                ' After this, LineCount covers all appended rows.
                SharedState.LineCount = SharedState.LineCount + _pendingLineCount
                ' Undo of a move (WorkStyle 4) shifts the last _pendingLineCount rows back by these.
                _dragStartX = ClickX
                _dragStartY = BaseOffset

                戻るToolStripMenuItem.Enabled = True
                ToolStrip戻る.Enabled = True
                ToolStrip1.Enabled = True
                SharedState.HozonCHK = True
                SharedState.drawFlag = False
                SharedState.MoveCopyChk = False
                ' Selection kinds 0, 6 and 10 report CopyDone; any other reports WallCopyDone.
                If SharedState.WorkSentakuSyile = 0 Or SharedState.WorkSentakuSyile = 6 Or SharedState.WorkSentakuSyile = 10 Then
                    ToolStripStatusLabel1.Text = Messages.CopyDone()
                Else
                    ToolStripStatusLabel1.Text = Messages.WallCopyDone()
                End If

                ' For WorkSentakuSyile 1, ProcessCadData runs with MojiKesi set to True, and
                ' MojiKesi is set back to False afterwards.
                If SharedState.WorkSentakuSyile = 1 Then
                    MojiKesi = True
                    Call ProcessCadData()
                    MojiKesi = False
                End If
            End If
            ' Common end for each branch that did not exit early: SetugoKekkaKeisanCHK is cleared,
            ' the screen is redrawn and Panel属性移動 is hidden.
            SharedState.SetugoKekkaKeisanCHK = False
            Call GamenSaihyoji()
            Panel属性移動.Visible = False
        End Sub

    End Class
End Namespace
