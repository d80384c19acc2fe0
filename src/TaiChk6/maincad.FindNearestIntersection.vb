' Finds the first drawing segment that lies within a growing tolerance radius of the click point
' held in ClickX and BaseOffset. At each radius it searches CadData rows first, then MensekiData
' rows, then KabetyoData rows. Whether a CadData row is eligible depends on
' SharedState.WorkSentakuSyile, WorkStyle and CopyMoveChk, on the row's type code in column 0, and
' on its level in column 8 compared with Kaisu. A hit is recorded in _hitIndex, _areaIndex or
' _wallIndex and ends the search. On a hit the click point may be moved to the foot of the
' perpendicular from the click onto the segment, truncated to one decimal; this happens on every
' area or wall hit, but on CadData hits only in certain modes.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits Form

    ''' <summary>
    ''' Nothing is returned: the outcome is the three index fields plus a possibly moved ClickX and
    ''' BaseOffset, and any pending rows stay written into CadData afterwards.
    ''' </summary>
    Private Sub FindNearestIntersection()
        Dim Kakudo As Double
        Dim i, j As Integer
        Dim NaibuKaku As Double
        Dim shori As Object
        Dim EndFor As Object
        Dim A As Double
        Dim C As Double
        Dim D As Double
        Dim E As Double
        Dim F As Double
        Dim PX(1) As Object
        Dim PY(1) As Object


        Dim GX, GY As Double
        Dim Point As Double
        Dim Xpa1 As Double
        Dim Ypa1 As Double
        Dim Xpa As Double = 0
        Dim Ypa As Double = 0

        Dim Xpb As Double = 0
        Dim Ypb As Double = 0

        Dim kari1 As Double
        Dim kari2 As Double
        Dim kari_i As Double
        Dim 画面拡大率 As Double


        ' In WorkStyle 1, 2, 4, 5 and 18 the search below always runs. In any other work style, a
        ' checked バックデータ表示ToolStripMenuItem hands the lookup to FindHitSegment, and none of the
        ' indices are reset here.
        If SharedState.WorkStyle = 1 Or SharedState.WorkStyle = 2 Or SharedState.WorkStyle = 4 Or SharedState.WorkStyle = 5 Or SharedState.WorkStyle = 18 Then

        Else
            If バックデータ表示ToolStripMenuItem.Checked = True Then
                FindHitSegment()
                Exit Sub
            End If
        End If

        ' These are reset before searching, so a miss leaves -1 in both the area and wall indices.
        _areaIndex = -1
        _wallIndex = -1


        ' CadData rows are scanned from 1, so 0 here never names a real row and means no line was
        ' hit.
        _hitIndex = 0


        ' This is the threshold for the discriminant test below. It also rejects zero-length
        ' segments, where C and E are both 0 and so is the discriminant.
        Point = 0.000001

        ' The original click is kept in Xpa1/Ypa1 because ClickX and BaseOffset are overwritten on
        ' a hit, while every distance test must use the unmoved click.
        Xpa1 = ClickX
        Ypa1 = BaseOffset

        ' Uncommitted rows are written into CadData just past LineCount (columns 1 to 8 only) so
        ' they are searched along with committed rows. For example, LineCount 20 with 3 pending
        ' fills rows 21 to 23.
        If _pendingLineCount <> 0 Then
            For i = 1 To _pendingLineCount

                For j = 1 To 8
                    SharedState.CadData(SharedState.LineCount + i, j) = SavedCadData(i, j)

                Next
            Next
        End If


        ' With no committed or pending rows the method returns at once, so the area and wall
        ' tables are not searched either and ClickX and BaseOffset stay untouched.
        shori = SharedState.LineCount + _pendingLineCount
        Select Case shori
            Case 0
                Exit Sub
        End Select
        ' This is the pass counter used by WorkSentakuSyile 1. Only the retry at the bottom moves
        ' it to 2, and only once.
        EndFor = 1

Syori_Retry:
        ' The tolerance radius grows in steps of 10 up to SharedState.Gosa. A segment 5 away is
        ' found at radius 10, and one 15 away only at radius 20. Within one radius the
        ' lowest-index eligible row wins, not the closest. If Gosa is below 10 the body never runs
        ' and nothing is found.
        For 画面拡大率 = 10 To SharedState.Gosa Step 10
            For i = 1 To shori


                ' While 補助線表示ToolStripMenuItem is unchecked, type 1 rows are excluded in every
                ' mode.
                If 補助線表示ToolStripMenuItem.Checked = False And SharedState.CadData(i, 0) = 1 Then
                    GoTo Syori
                End If


                ' While _clickCount is positive, only type 1 rows qualify, whatever
                ' WorkSentakuSyile is, and they still face the level check at Syori_End1.
                If _clickCount > 0 Then
                    If SharedState.CadData(i, 0) <> 1 Then
                        GoTo Syori
                    End If

                ElseIf SharedState.WorkSentakuSyile = 1 Then

                    ' In WorkStyle 48, type 4 rows go to the level check before the pass filters
                    ' run, so they qualify in both passes.
                    If SharedState.WorkStyle = 48 And SharedState.CadData(i, 0) = 4 Then
                        GoTo Syori_End1
                    End If


                    ' Pass 1 ignores types 1, 2, 5, 7, 10, 12, 13 and 14, and pass 2 ignores type
                    ' 4. Type 4 and other unlisted types are therefore tried over the whole radius
                    ' sweep before the listed types get a sweep of their own.
                    If EndFor = 1 And (SharedState.CadData(i, 0) = 1 Or SharedState.CadData(i, 0) = 2 Or SharedState.CadData(i, 0) = 5 Or SharedState.CadData(i, 0) = 7 Or SharedState.CadData(i, 0) = 10 Or SharedState.CadData(i, 0) = 12 Or SharedState.CadData(i, 0) = 13 Or SharedState.CadData(i, 0) = 14) Then
                        GoTo Syori
                    End If
                    If EndFor = 2 And SharedState.CadData(i, 0) = 4 Then
                        GoTo Syori
                    End If
                    ' Rows that survive the pass filter go to the level check only for the work
                    ' style and type pairs tested here and just below.
                    If (SharedState.WorkStyle = 1 Or SharedState.WorkStyle = 6) And (SharedState.CadData(i, 0) = 1 Or SharedState.CadData(i, 0) = 4) Then
                        GoTo Syori_End1
                    End If

                    If (SharedState.WorkStyle = 0 Or SharedState.WorkStyle >= 8 And SharedState.WorkStyle <= 17 Or SharedState.WorkStyle >= 38 And SharedState.WorkStyle <= 47 Or SharedState.WorkStyle >= 49 And SharedState.WorkStyle <= 68 Or SharedState.WorkStyle = 111) And (SharedState.CadData(i, 0) = 1 Or SharedState.CadData(i, 0) = 2 Or SharedState.CadData(i, 0) = 4 Or SharedState.CadData(i, 0) = 5) Then
                        GoTo Syori_End1
                    End If

                    ' In WorkStyle 18, CopyMoveChk 0 accepts types 1, 2 and 4, and CopyMoveChk 1
                    ' accepts types 1 and 4. Any other CopyMoveChk value lets every type through
                    ' to the level check. Every other work style reaching this point is skipped.
                    If SharedState.WorkStyle = 18 Then
                        If SharedState.CopyMoveChk = 0 Then
                            If SharedState.CadData(i, 0) <> 1 Then
                                If SharedState.CadData(i, 0) <> 2 Then
                                    If SharedState.CadData(i, 0) <> 4 Then
                                        GoTo Syori
                                    End If
                                End If
                            End If
                        Else
                            If SharedState.CopyMoveChk = 1 Then
                                If SharedState.CadData(i, 0) <> 1 Then
                                    If SharedState.CadData(i, 0) <> 4 Then
                                        GoTo Syori
                                    End If
                                End If
                            End If
                        End If
                    Else
                        GoTo Syori
                    End If

                ElseIf SharedState.WorkSentakuSyile = 12 Then

                    ' Modes 12 and 13 share this type whitelist. They differ in the level rules at
                    ' Syori_End1 and in which of the area or wall tables is filtered by level
                    ' further down.
                    If SharedState.CadData(i, 0) = 1 Or SharedState.CadData(i, 0) = 2 Or SharedState.CadData(i, 0) = 5 Or SharedState.CadData(i, 0) = 21 Or SharedState.CadData(i, 0) = 51 Or SharedState.CadData(i, 0) = 500 Then

                    Else
                        GoTo Syori
                    End If

                ElseIf SharedState.WorkSentakuSyile = 13 Then
                    If SharedState.CadData(i, 0) = 1 Or SharedState.CadData(i, 0) = 2 Or SharedState.CadData(i, 0) = 5 Or SharedState.CadData(i, 0) = 21 Or SharedState.CadData(i, 0) = 51 Or SharedState.CadData(i, 0) = 500 Then

                    Else
                        GoTo Syori
                    End If

                ElseIf SharedState.WorkSentakuSyile = 0 Then

                    ' An empty branch means the row is accepted. Only the listed work style and
                    ' type pairs pass in mode 0.
                    If (SharedState.WorkStyle = 18 And SharedState.CopyMoveChk = 0) And (SharedState.CadData(i, 0) = 1 Or SharedState.CadData(i, 0) = 2 Or SharedState.CadData(i, 0) = 5) Then

                    ElseIf (SharedState.WorkStyle = 18 And SharedState.CopyMoveChk = 1) And SharedState.CadData(i, 0) = 1 Then

                    ElseIf SharedState.WorkStyle = 1 And SharedState.CadData(i, 0) = 1 Then

                    ElseIf (SharedState.WorkStyle = 110 Or SharedState.WorkStyle = 111) And (SharedState.CadData(i, 0) = 1 Or SharedState.CadData(i, 0) = 2 Or SharedState.CadData(i, 0) = 5) Then

                    ElseIf (SharedState.WorkStyle = 0 Or SharedState.WorkStyle = 3 Or SharedState.WorkStyle = 7 Or SharedState.WorkStyle = 35) And (SharedState.CadData(i, 0) = 1 Or SharedState.CadData(i, 0) = 2 Or SharedState.CadData(i, 0) = 5) Then

                    Else
                        GoTo Syori
                    End If
                ElseIf SharedState.WorkSentakuSyile = 2 Then
                    ' When _clickCount is 0, mode 2 jumps straight to the geometry, so rows of any
                    ' type and level are considered, subject only to the type 1 menu filter above.
                    GoTo Syori1
                ElseIf SharedState.WorkSentakuSyile = 4 Then

                    ' And binds tighter than Or, so types 74 and 75 go to the level check
                    ' regardless of TaiShindanKOHO or WorkStyle.
                    If (SharedState.TaiShindanKOHO = 2 And SharedState.WorkStyle = 1 And SharedState.CadData(i, 0) = 1) Or SharedState.CadData(i, 0) = 74 Or SharedState.CadData(i, 0) = 75 Then
                        GoTo Syori_End1
                    End If

                    ' With VB precedence this reads as ((TaiShindanKOHO 1 or 3) And WorkStyle 1
                    ' And type 1) Or type 7. Type 7 rows are therefore accepted in any work style,
                    ' and anything else not already sent to the level check is skipped.
                    If (SharedState.TaiShindanKOHO = 1 Or SharedState.TaiShindanKOHO = 3) And SharedState.WorkStyle = 1 And SharedState.CadData(i, 0) = 1 Or SharedState.CadData(i, 0) = 7 Then
                    Else
                        GoTo Syori
                    End If


                ElseIf SharedState.WorkSentakuSyile = 6 Then
                    If (SharedState.WorkStyle = 0 Or SharedState.WorkStyle = 1 Or SharedState.WorkStyle = 3 Or SharedState.WorkStyle = 6) And (SharedState.CadData(i, 0) = 1 Or SharedState.CadData(i, 0) = 2 Or SharedState.CadData(i, 0) = 4 Or SharedState.CadData(i, 0) = 5 Or SharedState.CadData(i, 0) = 10) Then

                    ElseIf (SharedState.WorkStyle = 18 And SharedState.CopyMoveChk = 0) And (SharedState.CadData(i, 0) = 1 Or SharedState.CadData(i, 0) = 2 Or SharedState.CadData(i, 0) = 5 Or SharedState.CadData(i, 0) = 10) Then

                    ElseIf (SharedState.WorkStyle = 18 And SharedState.CopyMoveChk = 1) And SharedState.CadData(i, 0) = 1 Then

                    ElseIf (SharedState.WorkStyle = 110 Or SharedState.WorkStyle = 111) And (SharedState.CadData(i, 0) = 2 Or SharedState.CadData(i, 0) = 5) Then

                    Else
                        GoTo Syori
                    End If

                ElseIf SharedState.WorkSentakuSyile = 11 Then




                    ' Mode 11 has two similar rule sets, chosen by this menu item together with
                    ' Kaisu 1. Only the first has the level shortcut for other work styles, and
                    ' only the second accepts WorkStyle 0 and 31.
                    If 床小屋裏床剛性入力時柱壁表示ToolStripMenuItem.Checked = False And SharedState.Kaisu = 1 Then

                        If SharedState.WorkStyle = 1 Then
                            If SharedState.CadData(i, 0) = 1 Or SharedState.CadData(i, 0) = 12 Or SharedState.CadData(i, 0) = 13 Then

                            Else
                                GoTo Syori
                            End If

                        ElseIf SharedState.WorkStyle = 6 Then
                            If SharedState.CadData(i, 0) = 13 Then

                            Else
                                GoTo Syori
                            End If

                        ElseIf SharedState.WorkStyle = 18 Then
                            If SharedState.CopyMoveChk = 0 And (SharedState.CadData(i, 0) = 1 Or SharedState.CadData(i, 0) = 2 Or SharedState.CadData(i, 0) = 5 Or SharedState.CadData(i, 0) = 21 Or SharedState.CadData(i, 0) = 51) Then

                            ElseIf SharedState.CopyMoveChk = 1 And SharedState.CadData(i, 0) = 1 Then

                            Else
                                GoTo Syori
                            End If

                        Else
                            ' These rows jump to Syori1 and bypass the level check. For example, a
                            ' type 2 or 5 row on level 2 can still be hit while Kaisu is 1.
                            If (SharedState.CadData(i, 0) = 1 And SharedState.CadData(i, 8) = 1) Or ((SharedState.CadData(i, 0) = 2 Or SharedState.CadData(i, 0) = 5) And (SharedState.CadData(i, 8) = 1 Or SharedState.CadData(i, 8) = 2)) Then
                                GoTo Syori1
                            Else
                                GoTo Syori
                            End If
                        End If
                    Else
                        If SharedState.WorkStyle = 1 Then
                            If SharedState.CadData(i, 0) = 1 Or SharedState.CadData(i, 0) = 12 Or SharedState.CadData(i, 0) = 13 Then

                            Else
                                GoTo Syori
                            End If
                        ElseIf SharedState.WorkStyle = 6 Then
                            If SharedState.CadData(i, 0) = 13 Then

                            Else
                                GoTo Syori
                            End If
                        ElseIf SharedState.WorkStyle = 18 Then
                            If SharedState.CopyMoveChk = 0 And (SharedState.CadData(i, 0) = 1 Or SharedState.CadData(i, 0) = 2 Or SharedState.CadData(i, 0) = 5 Or SharedState.CadData(i, 0) = 21 Or SharedState.CadData(i, 0) = 51) Then

                            ElseIf SharedState.CopyMoveChk = 1 And SharedState.CadData(i, 0) = 1 Then

                            Else
                                GoTo Syori
                            End If

                        ElseIf SharedState.WorkStyle = 31 Or SharedState.WorkStyle = 0 Then
                            If SharedState.CadData(i, 0) = 1 Or SharedState.CadData(i, 0) = 2 Or SharedState.CadData(i, 0) = 4 Or SharedState.CadData(i, 0) = 5 Or SharedState.CadData(i, 0) = 12 Or SharedState.CadData(i, 0) = 13 Then

                            Else
                                GoTo Syori
                            End If
                        Else
                            ' In the second rule set, mode 11 skips every row in work styles other
                            ' than 1, 6, 18, 31 and 0.
                            GoTo Syori
                        End If
                    End If
                End If

Syori_End1:
                ' Rows arrive here either accepted by a mode filter or from a WorkSentakuSyile
                ' value with no type filter at all, such as 3. Every mode except 12 then requires
                ' column 8 to equal Kaisu.
                If SharedState.WorkSentakuSyile = 12 Then
                    If SharedState.CadData(i, 0) = 1 Then
                        If SharedState.Kaisu <> SharedState.CadData(i, 8) Then
                            GoTo Syori
                        End If
                    Else
                        If SharedState.CadData(i, 0) = 2 Or SharedState.CadData(i, 0) = 5 Or SharedState.CadData(i, 0) = 500 Or SharedState.CadData(i, 0) = 21 Or SharedState.CadData(i, 0) = 51 Then
                            ' For mode 12, the remaining types map Kaisu to allowed levels through
                            ' Kaidate. Kaidate 0 always needs level 1. Kaidate 1 maps Kaisu 1, 2,
                            ' 4 to levels {1}, {1,2}, {2}. Kaidate 2 maps Kaisu 1, 2, 3, 4 to {1},
                            ' {1,2}, {2,3}, {3}. A Kaisu or Kaidate outside these lists applies no
                            ' level filter.
                            If SharedState.Kaidate = 0 Then
                                If SharedState.CadData(i, 8) <> 1 Then
                                    GoTo Syori
                                End If
                            ElseIf SharedState.Kaidate = 1 Then
                                If SharedState.Kaisu = 1 Then
                                    If SharedState.CadData(i, 8) <> 1 Then
                                        GoTo Syori
                                    End If
                                ElseIf SharedState.Kaisu = 2 Then
                                    If SharedState.CadData(i, 8) <> 1 And SharedState.CadData(i, 8) <> 2 Then
                                        GoTo Syori
                                    End If
                                ElseIf SharedState.Kaisu = 4 Then
                                    If SharedState.CadData(i, 8) <> 2 Then
                                        GoTo Syori
                                    End If
                                End If
                            ElseIf SharedState.Kaidate = 2 Then
                                If SharedState.Kaisu = 1 Then
                                    If SharedState.CadData(i, 8) <> 1 Then
                                        GoTo Syori
                                    End If
                                ElseIf SharedState.Kaisu = 2 Then
                                    If SharedState.CadData(i, 8) <> 1 And SharedState.CadData(i, 8) <> 2 Then
                                        GoTo Syori
                                    End If
                                ElseIf SharedState.Kaisu = 3 Then
                                    If SharedState.CadData(i, 8) <> 2 And SharedState.CadData(i, 8) <> 3 Then
                                        GoTo Syori
                                    End If
                                ElseIf SharedState.Kaisu = 4 Then
                                    If SharedState.CadData(i, 8) <> 3 Then
                                        GoTo Syori
                                    End If
                                End If
                            End If
                        Else
                            GoTo Syori
                        End If
                    End If
                Else
                    If SharedState.Kaisu <> SharedState.CadData(i, 8) Then
                        GoTo Syori
                    End If

                End If

Syori1:

                ' Columns 1 to 4 of a CadData row hold the segment's two end points.
                Xpa = SharedState.CadData(i, 1)
                Ypa = SharedState.CadData(i, 2)

                Xpb = SharedState.CadData(i, 3)
                Ypb = SharedState.CadData(i, 4)

                ' For segment P to Q and click K: C is |PQ|², E is the cross product PQ×PK and D
                ' is the dot product PQ·PK. r²C − E² is positive exactly when the perpendicular
                ' distance |E|/√C is below the radius r.
                A = Xpb - Xpa
                F = Ypb - Ypa
                C = (A ^ 2 + F ^ 2)
                kari1 = Xpa1 - Xpa
                kari2 = Ypa1 - Ypa
                E = A * kari2 - F * kari1
                D = A * kari1 + F * kari2



                ' Example: segment (0,0)-(100,0) and click (30,5) give A 100, F 0, C 10000, E 500,
                ' D 3000. At radius 10 the value is 100*10000 − 250000 = 750000, which is a hit.
                kari_i = ((画面拡大率 ^ 2) * C) - (E ^ 2)
                If kari_i > Point Then

                    ' Beyond the distance test, a horizontal or vertical segment needs the click
                    ' strictly between its end coordinates along its own axis, so a click level
                    ' with an end point or beyond it fails. A sloped segment only needs the click
                    ' inside its bounding box widened by 100 on every side.
                    If Ypa = Ypb Then
                        If (Xpa <= Xpb) And (Xpa < Xpa1) And (Xpb > Xpa1) Then
                        ElseIf (Xpa >= Xpb) And (Xpa > Xpa1) And (Xpb < Xpa1) Then
                        Else
                            GoTo Loop1
                        End If
                    ElseIf Xpa = Xpb Then
                        If Ypa <= Ypb And Ypa < Ypa1 And Ypb > Ypa1 Then
                        ElseIf Ypa >= Ypb And Ypa > Ypa1 And Ypb < Ypa1 Then
                        Else
                            GoTo Loop1
                        End If
                    Else
                        If (Xpa <= Xpb) And (Xpa - 100 < Xpa1) And (Xpb + 100 > Xpa1) Then
                        ElseIf (Xpa >= Xpb) And (Xpa + 100 > Xpa1) And (Xpb - 100 < Xpa1) Then
                        Else
                            GoTo Loop1
                        End If
                        If Ypa <= Ypb And Ypa - 100 < Ypa1 And Ypb + 100 > Ypa1 Then
                        ElseIf Ypa >= Ypb And Ypa + 100 > Ypa1 And Ypb - 100 < Ypa1 Then
                        Else
                            GoTo Loop1
                        End If
                    End If

                    ' The row index is recorded whether or not the click is moved. Outside the
                    ' modes tested next, ClickX and BaseOffset keep the raw click.
                    _hitIndex = i


                    ' In the listed work styles, a CadData hit snaps the click only when
                    ' PointStyle is 5.
                    If (SharedState.WorkStyle = 0 Or SharedState.WorkStyle = 3 Or SharedState.WorkStyle = 7 Or SharedState.WorkStyle = 8 Or SharedState.WorkStyle = 9 Or SharedState.WorkStyle = 10 Or SharedState.WorkStyle = 11 Or SharedState.WorkStyle = 12 Or
                        SharedState.WorkStyle = 13 Or SharedState.WorkStyle = 14 Or SharedState.WorkStyle = 15 Or SharedState.WorkStyle = 16 Or SharedState.WorkStyle = 17 Or SharedState.WorkStyle = 38 Or
                        SharedState.WorkStyle = 39 Or SharedState.WorkStyle = 40 Or SharedState.WorkStyle = 41 Or SharedState.WorkStyle = 42 Or SharedState.WorkStyle = 43 Or
                        SharedState.WorkStyle = 44 Or SharedState.WorkStyle = 45 Or SharedState.WorkStyle = 46 Or SharedState.WorkStyle = 47 Or SharedState.WorkStyle = 49 Or SharedState.WorkStyle = 50 Or SharedState.WorkStyle = 51 Or
                        SharedState.WorkStyle = 52 Or SharedState.WorkStyle = 53 Or SharedState.WorkStyle = 54 Or SharedState.WorkStyle = 55 Or SharedState.WorkStyle = 56 Or SharedState.WorkStyle = 57 Or
                        SharedState.WorkStyle = 58 Or SharedState.WorkStyle = 59 Or SharedState.WorkStyle = 60 Or SharedState.WorkStyle = 61 Or SharedState.WorkStyle = 62 Or SharedState.WorkStyle = 63 Or
                        SharedState.WorkStyle = 64 Or SharedState.WorkStyle = 65 Or SharedState.WorkStyle = 66 Or SharedState.WorkStyle = 67 Or SharedState.WorkStyle = 68 Or
                        SharedState.WorkStyle = 110 Or SharedState.WorkStyle = 111) And SharedState.PointStyle = 5 Then
                        kari_i = Math.Sqrt(kari_i)


                        For j = 0 To 1
                            If j = 0 Then
                                NaibuKaku = kari_i
                            Else


                                NaibuKaku = -kari_i
                            End If

                            ' Each root t = (D ± √disc)/C is where the radius circle cuts the
                            ' line. In the example, √750000 ≈ 866.03, so t ≈ 0.3866 and 0.2134,
                            ' giving points at x ≈ 38.66 and 21.34 with y 0.
                            Kakudo = (D + NaibuKaku) / C
                            GX = Xpa + A * Kakudo
                            GY = Ypa + F * Kakudo

                            PX(j) = GX
                            PY(j) = GY


                        Next

                        ' The midpoint of the two crossings, t = D/C, is the perpendicular foot,
                        ' here (30, 0). Fix truncates toward zero at one decimal, so 38.66 becomes
                        ' 38.6 and −12.37 becomes −12.3.
                        ClickX = Fix((PX(0) + PX(1)) / 2 * 10) / 10
                        BaseOffset = Fix((PY(0) + PY(1)) / 2 * 10) / 10

                    End If


                    ' WorkStyle 18 or a positive _clickCount also moves the click to the midpoint
                    ' of the two crossings, whatever PointStyle is.
                    If SharedState.WorkStyle = 18 Or _clickCount > 0 Then
                        kari_i = Math.Sqrt(kari_i)
                        For j = 0 To 1
                            If j = 0 Then
                                NaibuKaku = kari_i
                            Else
                                NaibuKaku = -kari_i
                            End If

                            Kakudo = (D + NaibuKaku) / C
                            GX = Xpa + A * Kakudo
                            GY = Ypa + F * Kakudo

                            PX(j) = GX
                            PY(j) = GY


                        Next

                        ClickX = Fix((PX(0) + PX(1)) / 2 * 10) / 10
                        BaseOffset = Fix((PY(0) + PY(1)) / 2 * 10) / 10

                    End If

                    ' An accepted CadData hit ends the whole search, so area and wall rows are
                    ' reached at a radius only when no CadData row qualified there.
                    GoTo Syori_End

                End If


Syori:
Loop1:
            Next

            If SharedState.MensekiCount <> 0 Then
                For i = 0 To SharedState.MensekiCount - 1
                    ' Area rows are filtered by level only in mode 12, where column 0 must equal
                    ' Kaisu. Every other mode considers all of them.
                    If SharedState.WorkSentakuSyile <> 12 Then
                        GoTo Loop4
                    End If


                    If SharedState.MensekiData(i, 0) <> SharedState.Kaisu Then



                        GoTo Loop2

                    End If

Loop4:
                    ' Area and wall rows keep their end points in columns 1, 2 and 4, 5, and
                    ' column 3 is not read.
                    Xpa = SharedState.MensekiData(i, 1)
                    Ypa = SharedState.MensekiData(i, 2)

                    Xpb = SharedState.MensekiData(i, 4)
                    Ypb = SharedState.MensekiData(i, 5)

                    A = Xpb - Xpa
                    F = Ypb - Ypa
                    C = (A ^ 2 + F ^ 2)
                    kari1 = Xpa1 - Xpa
                    kari2 = Ypa1 - Ypa
                    E = A * kari2 - F * kari1
                    D = A * kari1 + F * kari2


                    kari_i = ((画面拡大率 ^ 2) * C) - (E ^ 2)
                    If kari_i > Point Then

                        If Ypa = Ypb Then
                            If (Xpa <= Xpb) And (Xpa < Xpa1) And (Xpb > Xpa1) Then
                            ElseIf (Xpa >= Xpb) And (Xpa > Xpa1) And (Xpb < Xpa1) Then
                            Else
                                GoTo Loop2
                            End If
                        ElseIf Xpa = Xpb Then
                            If Ypa <= Ypb And Ypa < Ypa1 And Ypb > Ypa1 Then
                            ElseIf Ypa >= Ypb And Ypa > Ypa1 And Ypb < Ypa1 Then
                            Else
                                GoTo Loop2
                            End If
                        Else
                            If (Xpa <= Xpb) And (Xpa - 100 < Xpa1) And (Xpb + 100 > Xpa1) Then
                            ElseIf (Xpa >= Xpb) And (Xpa + 100 > Xpa1) And (Xpb - 100 < Xpa1) Then
                            Else
                                GoTo Loop2
                            End If
                            If Ypa <= Ypb And Ypa - 100 < Ypa1 And Ypb + 100 > Ypa1 Then
                            ElseIf Ypa >= Ypb And Ypa + 100 > Ypa1 And Ypb - 100 < Ypa1 Then
                            Else
                                GoTo Loop2
                            End If
                        End If


                        ' An area hit uses the same geometry and bounds tests as above, and it
                        ' moves the click to the truncated perpendicular foot unconditionally.
                        _areaIndex = i

                        kari_i = Math.Sqrt(kari_i)




                        For j = 0 To 1
                            If j = 0 Then
                                NaibuKaku = kari_i
                            Else
                                NaibuKaku = -kari_i
                            End If

                            Kakudo = (D + NaibuKaku) / C
                            GX = Xpa + A * Kakudo
                            GY = Ypa + F * Kakudo

                            PX(j) = GX
                            PY(j) = GY


                        Next


                        ClickX = Fix((PX(0) + PX(1)) / 2 * 10) / 10
                        BaseOffset = Fix((PY(0) + PY(1)) / 2 * 10) / 10

                        GoTo Syori_End

                    End If
Loop2:
                Next
            End If


            If SharedState.KabetyoCount <> 0 Then
                For i = 0 To SharedState.KabetyoCount - 1
                    ' Wall rows mirror the area rows, with mode 13 as the one mode that filters
                    ' them by the level in column 0.
                    If SharedState.WorkSentakuSyile <> 13 Then
                        GoTo Loop5

                    End If


                    If SharedState.KabetyoData(i, 0) <> SharedState.Kaisu Then
                        GoTo Loop3
                    End If


Loop5:
                    Xpa = SharedState.KabetyoData(i, 1)
                    Ypa = SharedState.KabetyoData(i, 2)

                    Xpb = SharedState.KabetyoData(i, 4)
                    Ypb = SharedState.KabetyoData(i, 5)

                    A = Xpb - Xpa
                    F = Ypb - Ypa
                    C = (A ^ 2 + F ^ 2)
                    kari1 = Xpa1 - Xpa
                    kari2 = Ypa1 - Ypa
                    E = A * kari2 - F * kari1
                    D = A * kari1 + F * kari2


                    kari_i = ((画面拡大率 ^ 2) * C) - (E ^ 2)
                    If kari_i > Point Then

                        If Ypa = Ypb Then
                            If (Xpa <= Xpb) And (Xpa < Xpa1) And (Xpb > Xpa1) Then
                            ElseIf (Xpa >= Xpb) And (Xpa > Xpa1) And (Xpb < Xpa1) Then
                            Else
                                GoTo Loop3
                            End If
                        ElseIf Xpa = Xpb Then
                            If Ypa <= Ypb And Ypa < Ypa1 And Ypb > Ypa1 Then
                            ElseIf Ypa >= Ypb And Ypa > Ypa1 And Ypb < Ypa1 Then
                            Else
                                GoTo Loop3
                            End If
                        Else
                            If (Xpa <= Xpb) And (Xpa - 100 < Xpa1) And (Xpb + 100 > Xpa1) Then
                            ElseIf (Xpa >= Xpb) And (Xpa + 100 > Xpa1) And (Xpb - 100 < Xpa1) Then
                            Else
                                GoTo Loop3
                            End If
                            If Ypa <= Ypb And Ypa - 100 < Ypa1 And Ypb + 100 > Ypa1 Then
                            ElseIf Ypa >= Ypb And Ypa + 100 > Ypa1 And Ypb - 100 < Ypa1 Then
                            Else
                                GoTo Loop3
                            End If
                        End If


                        ' A wall hit is reached only if no CadData or area row qualified at this
                        ' radius, and it always snaps the click.
                        _wallIndex = i
                        kari_i = Math.Sqrt(kari_i)


                        For j = 0 To 1
                            If j = 0 Then
                                NaibuKaku = kari_i
                            Else
                                NaibuKaku = -kari_i
                            End If

                            Kakudo = (D + NaibuKaku) / C
                            GX = Xpa + A * Kakudo
                            GY = Ypa + F * Kakudo

                            PX(j) = GX
                            PY(j) = GY
                        Next


                        ClickX = Fix((PX(0) + PX(1)) / 2 * 10) / 10
                        BaseOffset = Fix((PY(0) + PY(1)) / 2 * 10) / 10

                        GoTo Syori_End

                    End If

Loop3:

                Next
            End If

        Next

        ' In mode 1, a pass-1 sweep that found nothing at any radius triggers one more full sweep
        ' with the pass-2 type filter. EndFor 2 prevents a third sweep.
        If SharedState.WorkSentakuSyile = 1 And EndFor = 1 Then
            EndFor = 2
            GoTo Syori_Retry
        End If

' Every hit jumps here, skipping the mode 1 retry, so the first hit found is final.
Syori_End:
    End Sub

End Class
End Namespace
