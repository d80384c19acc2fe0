Imports StructuralCalc

Namespace TaiChk6
    Partial Public Class maincad
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Recomputes every bearing-wall line whose storey exceeds 3.2 or whose openings reduce it.
        ''' Results go into CadData and into one table per floor, the walls are counted, and the
        ''' result form is offered. Walls with neither condition are left untouched and get no row.
        ''' </summary>
        Private Sub CalculateHeightReductions(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 階高変更低減ToolStripMenuItem.Click
            '階高変更低減
            Dim Kekkak As Single
            ' Decides which first confirmation is shown. Together with DataonFH it also decides
            ' whether the Yes/No/Cancel storey-height choice is asked; when neither is set, that
            ' choice is skipped and OptionHoseiChk stays False.
            Dim FanH As Boolean
            ' i walks CadData rows from 1 to LineCount in every scan here, so row 0 is never read.
            ' j is used only to clear the columns of the three floor tables.
            Dim i, j As Integer
            ' Holds only 0 or 1 during the prompt selection. Every branch of that selection tests
            ' for exactly those two values, so any other value would match no prompt and fall
            ' through without asking.
            Dim tmoti As Integer = 0
            ' Written to column 12 of a floor table row only for height-corrected walls when
            ' TaiShindan is not 1. Other rows put KabeYoso column 15 in that column instead.
            Dim upHosei As Single '階高変更時の補正数値
            ' Used only for rows where HaeikataChange is True. Rows with HaeikataChange False read
            ' KabeYoso column 13 directly into columns 9 and 10.
            Dim RadioHeigen As Single '横架材高さ
            ' Written to column 11 for height-corrected walls when TaiShindan is not 1. It keeps
            ' the CadData 31 value as it was before scaling by over8.
            Dim RadioHeigen_down As Single
            ' A separate copy is needed because Heigen is reassigned to the second-stage base when
            ' TaiShindan is 2. Column 10 must still show the reduced first-stage value.
            Dim up_Heigen As Single
            Dim up_Heigen_down As Single
            ' Starts as the unscaled base from the wall-type table. It is replaced by its scaled,
            ' one-decimal value before it is added to the leftover in Kekkak.
            Dim Heigen As Single '横架材高さ（小さい方を基準に）
            Dim up_Gakuchu As Single
            ' Declared outside the loop but reset for each wall. It selects between the reduced
            ' before/after columns and the plain KabeYoso columns when the table row is written.
            Dim HaeikataChange As Boolean '補正数値の代入を行った際にtrue
            Dim Kit4up As Single
            Dim GozaShou As Single
            ' Assembled for each row from a base caption picked by CadData 9, followed by the
            ' suffixes picked by CadData 16 and CadData 23. It is stored in column 5.
            Dim kabeKabeKabe As String = ""
            ' Filled from the storey box that matches the wall's floor. On the height-correction
            ' path it may be replaced by CadData 39 or truncated to three decimals. It is then
            ' written to CadData 39 and to column 7.
            Dim KaidateFL As Single '階高の数値
            ' The first index is the side: 0 comes from CadData 35, 1 from CadData 36. The second
            ' index is the stage: 0 for the first, 1 for the second, filled only when TaiShindan
            ' is 2.
            Dim KazeWall(1, 1) As Double
            ' The reduction factor per side, with the same side order as KazeWall. Zero means that
            ' side has no reduction.
            Dim errchk(1) As Double
            ' Single value truncated to two decimals. Values above 1 leave the wall's base
            ' unscaled; values of 1 or less multiply the base. Example: 0.91 turns a base of 2.5
            ' into 2.3.
            Dim over8 As Single
            ' Receives the answer to the closing prompt. Only a Yes answer locks the form and
            ' opens the result form.
            Dim MsgBuaff As MsgBoxResult
            Dim CautionCHK As Integer = 0
            ' Drives the closing messages. Zero gives the message that no wall was counted; any
            ' other value is shown as the count and sets HozonCHK.
            Dim Allcount As Integer = 0

            ' True only after Yes in the storey-height prompt. When that prompt is not shown
            ' because nothing exceeds 3.2, the value stays False and CadData 39 can still decide
            ' the height per wall.
            Dim OptionHoseiChk As Boolean = False

            ' When Radio枠組工法 is checked, the command does nothing.
            If Radio枠組工法.Checked = True Then
                Exit Sub
            End If
            ' Holds the answer to the first confirmation. In every branch, only Yes lets the
            ' method continue; any other answer returns before any data changes.
            Dim result As DialogResult
            ' Reflects only the storey boxes, never the walls' own heights. A tall storey box
            ' alone is enough to offer the storey-height choice, even when no wall carries a
            ' height in CadData 39.
            Dim DataonFH As Boolean = False

            FanH = False
            ' FanH is set when any wall already carries its own height above 3.2 in CadData 39.
            For i = 1 To LineCount
                ' Every scan in this method considers type-4 rows only. Other row types are never
                ' counted, reduced or written to the tables.
                If CadData(i, 0) = 4 Then
                    ' Val turns an empty or non-numeric cell into 0, so such a wall never sets
                    ' FanH.
                    If Val(CadData(i, 39)) > 3.2 Then
                        FanH = True
                        ' One tall wall is enough, so the scan stops at the first match.
                        Exit For
                    End If
                End If
            Next
            ' With no lines the opening scan is skipped, tmoti stays 0, and the prompt choice
            ' depends on FanH and DataonFH alone.
            If LineCount <> 0 Then
                tmoti = 0
                ' tmoti is set when any wall has a positive value in CadData 35 or 36, the inputs
                ' of the opening reduction.
                For i = 1 To LineCount
                    If CadData(i, 0) = 4 Then
                        ' One side with a positive opening value is enough. Whether that value
                        ' later passes the ratio test does not matter for this flag.
                        If Val(CadData(i, 35)) > 0 Or Val(CadData(i, 36)) > 0 Then
                            tmoti = 1
                            Exit For
                        End If
                    End If
                Next
            End If

            DataonFH = False
            ' Kaidate 0 checks only the first storey box, 1 the first two, 2 all three. Val
            ' returns 0 for empty or non-numeric text, so such a box never counts as tall.
            If Kaidate = 0 And Val(BeamStoryHeightFirstFloorTextBox.Text) > 3.2 Then
                ' Storeys above the value of Kaidate are ignored. For example, with Kaidate 0 a
                ' third-storey box of 3.5 does not set the flag.
                DataonFH = True
            ElseIf Kaidate = 1 And (Val(BeamStoryHeightFirstFloorTextBox.Text) > 3.2 Or Val(BeamStoryHeightSecondFloorTextBox.Text) > 3.2) Then
                DataonFH = True
            ElseIf Kaidate = 2 And (Val(BeamStoryHeightFirstFloorTextBox.Text) > 3.2 Or Val(BeamStoryHeightSecondFloorTextBox.Text) > 3.2 Or Val(BeamStoryHeightThirdFloorTextBox.Text) > 3.2) Then
                DataonFH = True
            End If

            ' Every combination asks Yes/No except the one with no tall storey and no openings,
            ' which only warns and returns. Answering No returns before any table has been
            ' cleared, so earlier results stay.
            If FanH = True Then
                If tmoti = 0 Then
                    ' When FanH is set, the choice between the two prompts depends only on tmoti.
                    ' DataonFH is not consulted in this branch.
                    result = MessageBox.Show(Msg4KeKeY, msgTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                    ' The Yes branch is empty on purpose, so execution simply continues. Only the
                    ' Else path acts, and it ends the command.
                    If result = DialogResult.Yes Then
                    Else
                        Exit Sub
                    End If
                ElseIf tmoti = 1 Then
                    ' Used when walls carry their own tall heights and at least one wall has
                    ' opening inputs.
                    result = MessageBox.Show(Msg4KeKeH, msgTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                    If result = DialogResult.Yes Then
                    Else
                        Exit Sub
                    End If
                End If
            Else
                ' Without tall wall heights, the four branches together cover every combination of
                ' tmoti and DataonFH, so exactly one of them runs.
                If tmoti = 0 And DataonFH = False Then
                    ' Returning here also leaves KabeSujiHoseiChk, HozonCHK and all CadData result
                    ' columns untouched, because they are written only further down.
                    MessageBox.Show(Msg4RaKeC, imsg1, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    Exit Sub
                ElseIf tmoti = 1 And DataonFH = True Then
                    ' Used when a storey box is tall and openings are present as well.
                    result = MessageBox.Show(Msg4RaKeK, msgTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                    If result = DialogResult.Yes Then
                    Else
                        Exit Sub
                    End If
                ElseIf tmoti = 1 And DataonFH = False Then
                    ' Used when there are openings only. No storey-height prompt follows, because
                    ' neither FanH nor DataonFH is set.
                    result = MessageBox.Show(Msg4RaKsH, msgTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                    If result = DialogResult.Yes Then
                    Else
                        Exit Sub
                    End If
                ElseIf tmoti = 0 And DataonFH = True Then
                    ' Used when a storey box is tall but no wall has opening inputs.
                    result = MessageBox.Show(Msg4RaKeH, msgTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                    If result = DialogResult.Yes Then
                    Else
                        Exit Sub
                    End If
                End If
            End If


            ' Yes forces the storey box height on every wall of a tall storey. No lets a wall's
            ' own CadData 39 take precedence. Cancel returns before the tables below are
            ' cleared, so earlier results stay.
            If FanH = True Or DataonFH = True Then

                Dim KAJYOU As DialogResult
                ' Asked only when some height exceeds 3.2. The answer sets OptionHoseiChk, which
                ' later decides whether CadData 39 is consulted for each wall on a tall storey.
                KAJYOU = MessageBox.Show(Msg4RaKoC, msgTitle, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                Select Case KAJYOU
                    Case DialogResult.Yes
                        ' Besides forcing the storey box height, Yes also selects the closing
                        ' message branch that always reports the plain count.
                        OptionHoseiChk = True
                    Case DialogResult.No
                        ' No leaves the choice per wall: CadData 39 is used when above 3.2, the
                        ' storey box when it is 0, and no height correction for any other value.
                        OptionHoseiChk = False
                    Case Else
                        ' Any answer other than Yes or No, including closing the dialog, ends the
                        ' command with the tables and CadData untouched.
                        Exit Sub
                End Select
            End If

            ' The clearing covers rows 0 to 100 and columns 0 to 35 of all three floor tables. It
            ' runs only after the user has confirmed.
            For i = 0 To 100
                ' Columns 0 to 35 cover every column written below, the highest being 34. Rows are
                ' filled from 1 upward, and this clearing reaches row 100.
                For j = 0 To 35
                    ' Cleared to empty strings, not "0". Cells never written for a row, such as
                    ' column 20 when TaiShindan is 1, therefore read as empty.
                    KabeTeigen1(i, j) = ""
                    KabeTeigen2(i, j) = ""
                    KabeTeigen3(i, j) = ""
                Next
            Next


            ' Each count is also the last filled row of its table. ReorderWallRows and the closing
            ' checks read these counts.
            KabeTeigen1Count = 0
            KabeTeigen2Count = 0
            KabeTeigen3Count = 0

            ' With no lines the loop and the reorder are skipped, and Allcount stays 0, which
            ' leads to the message that no wall was counted.
            If LineCount <> 0 Then
                For i = 1 To LineCount
                    If CadData(i, 0) = 4 Then '耐力壁線データの場合
                        ' Starts False for every wall. Only the full height-correction path, with
                        ' a ratio of 1 or less and a usable base, turns it True.
                        HaeikataChange = False
                        ' errchk and KazeWall are declared once outside the loop. Without this
                        ' reset, a wall with no openings would carry the previous wall's reduction
                        ' into its row.
                        errchk(0) = 0
                        errchk(1) = 0
                        KazeWall(0, 0) = 0
                        KazeWall(0, 1) = 0
                        KazeWall(1, 0) = 0
                        KazeWall(1, 1) = 0

                        ' Side values are worked out only when at least one side has a positive
                        ' opening input. Otherwise the zeros set just above stand for both sides.
                        If Val(CadData(i, 35)) > 0 Or Val(CadData(i, 36)) > 0 Then
                            ' Side 0 compares the CadData 35 opening input against CadData 32 and
                            ' uses KabeYoso columns 3 and 8.
                            If Val(CadData(i, 35)) > 0 Then
                                ' VB's And evaluates both sides, so the division runs even when
                                ' CadData 32 is zero. Val returns Double, so the result is
                                ' infinity, not an exception, and the first test has already
                                ' failed. The ratio must lie in [0.7, 1); anything else clears
                                ' this side.
                                If Val(CadData(i, 35)) < Val(CadData(i, 32)) And Val(CadData(i, 35)) / Val(CadData(i, 32)) >= 0.7 Then
                                    ' The factor is ratio times 0.9, truncated to three decimals.
                                    ' Example: 800 against 1000 gives 0.8 × 0.9 = 0.72. Zero in
                                    ' errchk means no opening reduction on this side, and every
                                    ' later test relies on that.
                                    errchk(0) = Fix(Val(CadData(i, 35)) / Val(CadData(i, 32)) * 0.9 * 1000) / 1000
                                    ' Rounded half up to one decimal. Example: table value 2.5 ×
                                    ' 0.72 = 1.8.
                                    KazeWall(0, 0) = Fix(Val(KabeYoso(CadData(i, 9) - 1, 3)) * errchk(0) * 10 + 0.5) / 10
                                    ' The second-stage value exists only when TaiShindan is 2. For
                                    ' other values it stays at the zero set during the reset.
                                    If TaiShindan = 2 Then
                                        ' The second-stage value is truncated to a whole number;
                                        ' the 0.01 absorbs float error such as 2.9999 becoming 2.
                                        KazeWall(0, 1) = Fix(Val(KabeYoso(CadData(i, 9) - 1, 8)) * errchk(0) + 0.01)
                                    End If
                                Else
                                    ' Clears the side even though the reset already did so, which
                                    ' keeps a failed ratio test equal to having no opening on this
                                    ' side.
                                    errchk(0) = 0
                                    KazeWall(0, 0) = 0
                                    KazeWall(0, 1) = 0
                                End If
                            End If

                            ' Side 1 repeats the side-0 steps, using CadData 36 and KabeYoso
                            ' columns 5 and 10 in place of CadData 35 and columns 3 and 8.
                            If Val(CadData(i, 36)) > 0 Then
                                ' Examples: 690 against 1000 gives 0.69 and fails; 1000 against
                                ' 1000 fails the strict less-than test; 700 against 1000 gives
                                ' exactly 0.7 and passes.
                                If Val(CadData(i, 36)) < Val(CadData(i, 32)) And Val(CadData(i, 36)) / Val(CadData(i, 32)) >= 0.7 Then
                                    ' Same truncation as side 0. A ratio of 0.75 gives a factor of
                                    ' about 0.675, kept to three decimals.
                                    errchk(1) = Fix(Val(CadData(i, 36)) / Val(CadData(i, 32)) * 0.9 * 1000) / 1000
                                    ' The KabeYoso row is CadData 9 minus 1, so wall type 1 reads
                                    ' row 0. CadData 9 must therefore be at least 1 for this
                                    ' lookup.
                                    KazeWall(1, 0) = Fix(Val(KabeYoso(CadData(i, 9) - 1, 5)) * errchk(1) * 10 + 0.5) / 10
                                    If TaiShindan = 2 Then
                                        ' Like side 0, this is truncated to a whole number after
                                        ' adding 0.01.
                                        KazeWall(1, 1) = Fix(Val(KabeYoso(CadData(i, 9) - 1, 10)) * errchk(1) + 0.01)
                                    End If
                                Else
                                    ' A failed ratio test on this side clears its factor and both
                                    ' stage values, so later tests treat this side as having no
                                    ' opening.
                                    errchk(1) = 0
                                    KazeWall(1, 0) = 0
                                    KazeWall(1, 1) = 0
                                End If
                            End If
                        End If

                        ' tmoti is reused as scratch here; the opening check above has already
                        ' served its purpose.
                        tmoti = 0

                        ' The storey height comes from the box for the wall's floor in CadData 8.
                        If CadData(i, 8) = 1 Then
                            ' Val gives 0 for an empty box, which is 3.2 or less. Such a wall can
                            ' then reach the tables only through an opening reduction.
                            KaidateFL = Val(BeamStoryHeightFirstFloorTextBox.Text)
                        ElseIf CadData(i, 8) = 2 Then
                            ' Second-floor walls take the second storey box.
                            KaidateFL = Val(BeamStoryHeightSecondFloorTextBox.Text)
                        ElseIf CadData(i, 8) = 3 Then
                            ' Third-floor walls take the third storey box. For any other CadData 8
                            ' value none of these branches runs and KaidateFL keeps its earlier
                            ' value.
                            KaidateFL = Val(BeamStoryHeightThirdFloorTextBox.Text)
                        End If

                        ' On storeys of 3.2 or less, a wall enters the tables only when it has an
                        ' opening reduction, and then with HaeikataChange False. All other walls
                        ' skip counting and tables.
                        If KaidateFL <= 3.2 Then
                            ' errchk is positive only after a side passed the ratio test, so this
                            ' is the opening-only route into the tables.
                            If errchk(0) > 0 Or errchk(1) > 0 Then
                                ' Rows reached this way show "0" for height and ratio, and the
                                ' unscaled KabeYoso base in columns 9 and 10.
                                HaeikataChange = False
                            Else
                                ' This jump skips the count and the table row altogether.
                                GoTo next_ztmp
                            End If

                        Else
                            '階高補正があり
                            If OptionHoseiChk = False Then
                                ' With the No choice, a wall's own height in CadData 39 wins over
                                ' the storey box when it is above 3.2. Zero falls back to the
                                ' storey box. Any other value means no height correction for this
                                ' wall.
                                If Val(CadData(i, 39)) > 3.2 Then
                                    ' The wall's own height is used as it stands, without the
                                    ' three-decimal truncation applied to the storey box value.
                                    KaidateFL = Val(CadData(i, 39))
                                ElseIf Val(CadData(i, 39)) = 0 Then
                                    ' Truncated to three decimals; the 0.01 keeps a Single such as
                                    ' 3.4999998 from dropping to 3.499.
                                    KaidateFL = Fix(KaidateFL * 1000 + 0.01) / 1000
                                Else
                                    ' Reached for a CadData 39 value between 0 and 3.2, or a
                                    ' negative one. The wall then skips the height correction and
                                    ' is kept only for its openings.
                                    If errchk(0) = 0 And errchk(1) = 0 Then
                                        ' No openings and no usable height: the wall gets no row
                                        ' and is not counted.
                                        GoTo next_ztmp
                                    Else
                                        HaeikataChange = False
                                        ' The wall still gets a row, but with the unreduced base
                                        ' values, because HaeikataChange stays False.
                                        GoTo continue_next_ztmp
                                    End If
                                End If
                            Else
                                ' With the Yes choice, every wall on a tall storey uses the storey
                                ' box height and ignores CadData 39.
                                KaidateFL = Fix(KaidateFL * 1000 + 0.01) / 1000
                            End If
                            ' Length in metres, truncated to whole coordinate units first.
                            ' Example: from (0,0) to (910,0) gives 910, then 0.91. SumSyahen is
                            ' only set on this path; walls that reach the tables by the
                            ' opening-only route keep the previous value.
                            SumSyahen = Fix(Math.Sqrt((CadData(i, 3) - CadData(i, 1)) ^ 2 + (CadData(i, 4) - CadData(i, 2)) ^ 2) + 0.01) / 1000
                            ' Ratio of 3.5 × length to storey height, truncated to two decimals.
                            ' Example: 0.91 m at 3.5 m gives 0.91; 1.82 m at 3.6 m gives 1.76.
                            ' KaidateFL is above 3.2 here, so there is no division by zero.
                            over8 = Fix(3.5 * SumSyahen / KaidateFL * 100) / 100
                            ' Only a ratio of 1 or less reduces the wall. A ratio of exactly 1
                            ' still passes through the reduction but leaves the value unchanged.
                            If over8 > 1 Then
                                ' A ratio above 1 means the wall keeps its full base. It is kept
                                ' in the tables only if it has an opening reduction.
                                If errchk(0) = 0 And errchk(1) = 0 Then
                                    ' No openings and nothing to reduce, so the wall is neither
                                    ' counted nor given a row.
                                    GoTo next_ztmp
                                Else
                                    ' With openings the wall falls through to the table step. Its
                                    ' row shows "0" for height and ratio, and the unscaled base.
                                    HaeikataChange = False
                                End If
                            Else
                                ' Kekkak starts from the wall's CadData 14 value. Below, it is
                                ' split into the part above the base, then rebuilt with the
                                ' reduced base.
                                Kekkak = Val(CadData(i, 14))
                                ' Uses the same KabeYoso row lookup as the side values, CadData 9
                                ' minus 1.
                                Heigen = Val(KabeYoso(CadData(i, 9) - 1, 13))
                                ' A missing or zero base value in KabeYoso column 13 means there
                                ' is nothing to scale.
                                If Heigen > 0 Then

                                Else
                                    ' Without a base and without openings the wall is dropped from
                                    ' the tables.
                                    If errchk(0) = 0 And errchk(1) = 0 Then
                                        GoTo next_ztmp
                                    Else
                                        ' With openings but no base, the wall is still listed with
                                        ' the unreduced values, as it is when the ratio is above
                                        ' 1.
                                        HaeikataChange = False
                                        GoTo continue_next_ztmp
                                    End If
                                End If
                                ' From here on the wall's row records the reduced values, and
                                ' CadData 39 to 41 are rewritten.
                                HaeikataChange = True '補正を実行するのでtrue
                                If Val(CadData(i, 43)) > 0 Then
                                    up_Gakuchu = Val(CadData(i, 43))
                                Else
                                    up_Gakuchu = 0
                                End If
                                If KanaKeisanCHK = 1 Then
                                    Kit4up = CDbl(Val(CadData(i, 10)) * 1.96)
                                End If
                                ' Taken before Heigen is scaled. Column 9 shows this as the before
                                ' value, and column 10 shows up_Heigen as the after value.
                                RadioHeigen = Heigen
                                ' Kekkak keeps only the part of CadData 14 above the base value.
                                ' Equal means nothing remains. A value between zero and the base,
                                ' or a negative one, ends the height correction below.
                                If Kekkak = Heigen Then
                                    ' Example: CadData 14 of 2.5 against a base of 2.5 leaves
                                    ' nothing, so the new total is just the reduced base.
                                    Kekkak = 0
                                ElseIf Kekkak > Heigen Then
                                    ' Example: CadData 14 of 3.0 against a base of 2.5 keeps 0.5,
                                    ' which is added back after the base is scaled.
                                    Kekkak = Kekkak - Heigen
                                ElseIf Kekkak = 0 And Heigen > 0 Then
                                Else
                                    ' Reached when CadData 14 lies strictly between zero and the
                                    ' base, or is negative. Such a value cannot be split, so the
                                    ' correction stops for this wall.
                                    If errchk(0) = 0 And errchk(1) = 0 Then
                                        GoTo next_ztmp
                                    Else
                                        HaeikataChange = False
                                        GoTo continue_next_ztmp
                                    End If
                                End If

                                If KanaKeisanCHK = 1 Then
                                    GozaShou = Fix(Heigen * (1 - over8) * 10 + 0.5) / 10
                                    If errchk(0) = 0 And errchk(1) = 0 Then
                                        Kit4up = Fix((Kit4up - GozaShou) * 10 / 1.96 + 0.5) / 10
                                    Else
                                        Kit4up = Fix((Kit4up + KazeWall(0, 0) + KazeWall(1, 0) - GozaShou) * 10 / 1.96 + 0.5) / 10
                                    End If

                                End If
                                ' The base value is scaled by the ratio and rounded half up to one
                                ' decimal. Example: 2.5 × 0.91 = 2.275 becomes 2.3.
                                Heigen = Fix(Heigen * over8 * 10 + 0.5) / 10
                                ' Heigen is overwritten by the second-stage base when TaiShindan
                                ' is 2, so this copy is the one that reaches column 10.
                                up_Heigen = Heigen

                                If errchk(0) = 0 And errchk(1) = 0 Then
                                    ' The new total is the leftover part plus the reduced base.
                                    ' Example: leftover 0.5 plus 2.3 gives 2.8.
                                    Kekkak = Kekkak + Heigen
                                Else
                                    ' With openings, both side reductions from the first stage are
                                    ' added as well.
                                    Kekkak = Kekkak + Heigen + KazeWall(0, 0) + KazeWall(1, 0)
                                End If

                                ' CadData 40 is overwritten again by the clamped table value for
                                ' floors 1 to 3 further down. This rounded value only survives for
                                ' rows on no listed floor.
                                CadData(i, 39) = KaidateFL
                                ' Rounded half up to one decimal. Example: a total of 2.84 gives
                                ' Fix(28.9) / 10 = 2.8.
                                CadData(i, 40) = Fix(Kekkak * 10 + 0.5) / 10

                                ' The second stage repeats the leftover-and-scale steps on CadData
                                ' 15 and CadData 31. It uses the over8 already found for the first
                                ' stage.
                                If TaiShindan = 2 Then
                                    '二段
                                    Kekkak = Val(CadData(i, 15))
                                    ' The second stage reads its base from CadData 31, not from
                                    ' KabeYoso.
                                    Heigen = Val(CadData(i, 31))
                                    If Val(CadData(i, 44)) > 0 Then
                                        upHosei = Val(CadData(i, 44))
                                    Else
                                        upHosei = 0
                                    End If
                                    ' Kept before scaling so that column 11 can show the original
                                    ' second-stage base.
                                    RadioHeigen_down = Heigen '元の高さ
                                    ' Same split as the first stage but without an early exit. A
                                    ' CadData 15 below the base, or zero, stays whole and is added
                                    ' to the reduced base.
                                    If Kekkak = Heigen Then
                                        Kekkak = 0
                                    ElseIf Kekkak > Heigen Then '補正の元が両方にある場合
                                        ' Example: 2.5 against a base of 2.0 keeps 0.5 as the
                                        ' leftover.
                                        Kekkak = Kekkak - Heigen
                                    Else    '補正の元が片方にある場合
                                    End If
                                    ' Scaled and rounded half up to one decimal, as in the first
                                    ' stage. Example: 2.0 × 0.91 = 1.82 gives Fix(18.7) / 10 =
                                    ' 1.8.
                                    Heigen = Fix(Heigen * over8 * 10 + 0.5) / 10
                                    up_Heigen_down = Kekkak
                                    ' The value read from CadData 44 is replaced here, so upHosei
                                    ' always holds the reduced second-stage base after this line.
                                    upHosei = Heigen
                                    ' Example without openings: a leftover of 0.4 plus a reduced
                                    ' base of 1.8 gives 2.2.
                                    If errchk(0) = 0 And errchk(1) = 0 Then
                                        Kekkak = Kekkak + upHosei
                                    Else
                                        ' With openings, both second-stage side values are added,
                                        ' including a zero from a side that has no opening.
                                        Kekkak = Kekkak + upHosei + KazeWall(0, 1) + KazeWall(1, 1)
                                    End If

                                    ' Truncated to a whole number, so 3.9 becomes 3. When
                                    ' TaiShindan is not 1, the table step below overwrites this
                                    ' for floors 1 to 3.
                                    CadData(i, 41) = Fix(Kekkak)
                                End If
                            End If
                        End If
                        '階高補正有りの場合
continue_next_ztmp:
                        ' Allcount counts every wall that reaches this point, including one whose
                        ' floor matches none of the three tables.
                        Allcount += 1

                        ' The table is chosen by CadData 8. A counted wall with any other floor
                        ' value writes no row, and CadData 40 to 42 and 66 to 71 are not refreshed
                        ' from a table for it.
                        If CadData(i, 8) = 1 Then
                            ' The counter is raised before use, so table rows start at 1 and row 0
                            ' stays empty.
                            KabeTeigen1Count += 1
                            ' For CadData 12 values 3 and 4, the start point is taken as it is.
                            ' Otherwise each column takes the smaller of the two end values.
                            If CadData(i, 12) = 3 Or CadData(i, 12) = 4 Then
                                ' Columns 1 and 2 hold CadData 2 and CadData 1 in metres. Example:
                                ' 3640 becomes 3.64.
                                KabeTeigen1(KabeTeigen1Count, 1) = Val(CadData(i, 2)) / 1000
                                KabeTeigen1(KabeTeigen1Count, 2) = Val(CadData(i, 1)) / 1000
                            Else
                                ' Column 1 takes the smaller of the two CadData 2 and 4 ends.
                                ' Example: ends at 2730 and 910 give 0.91.
                                If Val(CadData(i, 2)) <= Val(CadData(i, 4)) Then
                                    KabeTeigen1(KabeTeigen1Count, 1) = Val(CadData(i, 2)) / 1000
                                Else
                                    KabeTeigen1(KabeTeigen1Count, 1) = Val(CadData(i, 4)) / 1000
                                End If
                                ' Column 2 takes the smaller of the CadData 1 and 3 ends in the
                                ' same way.
                                If Val(CadData(i, 1)) <= Val(CadData(i, 3)) Then
                                    KabeTeigen1(KabeTeigen1Count, 2) = Val(CadData(i, 1)) / 1000
                                Else
                                    KabeTeigen1(KabeTeigen1Count, 2) = Val(CadData(i, 3)) / 1000
                                End If
                            End If
                            ' Column 3 is a fixed caption for the floor. Floors 2 and 3 use their
                            ' own captions.
                            KabeTeigen1(KabeTeigen1Count, 3) = 耐力壁_通り芯

                            ' Ends equal within SakuzuGosa on CadData 1 and 3 give 耐力壁_中 with the
                            ' length from CadData 2 and 4. Ends equal on 2 and 4 give 耐力壁_右. The
                            ' first test wins when both hold. Lengths are truncated to whole units
                            ' before dividing by 1000.
                            If CadData(i, 1) >= CadData(i, 3) - SakuzuGosa And CadData(i, 1) <= CadData(i, 3) + SakuzuGosa Then
                                KabeTeigen1(KabeTeigen1Count, 4) = 耐力壁_中
                                ' Example: from (910, 0) to (910, 2730) the CadData 1 and 3 ends
                                ' match, so the length is 2730, stored as 2.73.
                                KabeTeigen1(KabeTeigen1Count, 6) = Fix(Math.Abs(CadData(i, 4) - CadData(i, 2)) + 0.01) / 1000
                            ElseIf CadData(i, 2) >= CadData(i, 4) - SakuzuGosa And CadData(i, 2) <= CadData(i, 4) + SakuzuGosa Then
                                KabeTeigen1(KabeTeigen1Count, 4) = 耐力壁_右
                                ' Example: from (0, 1820) to (3640, 1820) the CadData 2 and 4 ends
                                ' match, giving 3.64.
                                KabeTeigen1(KabeTeigen1Count, 6) = Fix(Math.Abs(CadData(i, 3) - CadData(i, 1)) + 0.01) / 1000
                            Else
                                KabeTeigen1(KabeTeigen1Count, 4) = 耐力壁_無し
                                ' Neither pair matches, so the straight-line length is used.
                                ' Example: from (0, 0) to (3000, 4000) gives 5000, stored as 5.
                                KabeTeigen1(KabeTeigen1Count, 6) = Fix(Math.Sqrt((CadData(i, 3) - CadData(i, 1)) ^ 2 + (CadData(i, 4) - CadData(i, 2)) ^ 2) + 0.01) / 1000
                            End If

                            ' Only CadData 9 values 1 to 40 select a base label.
                            If Val(CadData(i, 9)) = 1 Then
                                ' These forty tests are independent Ifs on the same value, so at
                                ' most one of them matches for a row.
                                kabeKabeKabe = 耐力壁_1
                            End If
                            If Val(CadData(i, 9)) = 2 Then
                                kabeKabeKabe = 耐力壁_2
                            End If
                            If Val(CadData(i, 9)) = 3 Then
                                kabeKabeKabe = 耐力壁_3
                            End If
                            If Val(CadData(i, 9)) = 4 Then
                                kabeKabeKabe = 耐力壁_4
                            End If
                            If Val(CadData(i, 9)) = 5 Then
                                kabeKabeKabe = 耐力壁_5
                            End If
                            If Val(CadData(i, 9)) = 6 Then
                                kabeKabeKabe = 耐力壁_6
                            End If
                            If Val(CadData(i, 9)) = 7 Then
                                kabeKabeKabe = 耐力壁_7
                            End If
                            If Val(CadData(i, 9)) = 8 Then
                                kabeKabeKabe = 耐力壁_8
                            End If
                            If Val(CadData(i, 9)) = 9 Then
                                kabeKabeKabe = 耐力壁_9
                            End If
                            If Val(CadData(i, 9)) = 10 Then
                                kabeKabeKabe = 耐力壁_10
                            End If
                            If Val(CadData(i, 9)) = 11 Then
                                kabeKabeKabe = 耐力壁_11
                            End If
                            If Val(CadData(i, 9)) = 12 Then
                                kabeKabeKabe = 耐力壁_12
                            End If
                            If Val(CadData(i, 9)) = 13 Then
                                kabeKabeKabe = 耐力壁_13
                            End If
                            If Val(CadData(i, 9)) = 14 Then
                                kabeKabeKabe = 耐力壁_14
                            End If
                            If Val(CadData(i, 9)) = 15 Then
                                kabeKabeKabe = 耐力壁_15
                            End If
                            If Val(CadData(i, 9)) = 16 Then
                                kabeKabeKabe = 耐力壁_16
                            End If
                            If Val(CadData(i, 9)) = 17 Then
                                kabeKabeKabe = 耐力壁_17
                            End If
                            If Val(CadData(i, 9)) = 18 Then
                                kabeKabeKabe = 耐力壁_18
                            End If
                            If Val(CadData(i, 9)) = 19 Then
                                kabeKabeKabe = 耐力壁_19
                            End If
                            If Val(CadData(i, 9)) = 20 Then
                                kabeKabeKabe = 耐力壁_20
                            End If
                            If Val(CadData(i, 9)) = 21 Then
                                kabeKabeKabe = 耐力壁_21
                            End If
                            If Val(CadData(i, 9)) = 22 Then
                                kabeKabeKabe = 耐力壁_22
                            End If
                            If Val(CadData(i, 9)) = 23 Then
                                kabeKabeKabe = 耐力壁_23
                            End If
                            If Val(CadData(i, 9)) = 24 Then
                                kabeKabeKabe = 耐力壁_24
                            End If
                            If Val(CadData(i, 9)) = 25 Then
                                kabeKabeKabe = 耐力壁_25
                            End If
                            If Val(CadData(i, 9)) = 26 Then
                                kabeKabeKabe = 耐力壁_26
                            End If
                            If Val(CadData(i, 9)) = 27 Then
                                kabeKabeKabe = 耐力壁_27
                            End If
                            If Val(CadData(i, 9)) = 28 Then
                                kabeKabeKabe = 耐力壁_28
                            End If
                            If Val(CadData(i, 9)) = 29 Then
                                kabeKabeKabe = 耐力壁_29
                            End If
                            If Val(CadData(i, 9)) = 30 Then
                                kabeKabeKabe = 耐力壁_30
                            End If
                            If Val(CadData(i, 9)) = 31 Then
                                kabeKabeKabe = 耐力壁_31
                            End If
                            If Val(CadData(i, 9)) = 32 Then
                                kabeKabeKabe = 耐力壁_32
                            End If
                            If Val(CadData(i, 9)) = 33 Then
                                kabeKabeKabe = 耐力壁_33
                            End If
                            If Val(CadData(i, 9)) = 34 Then
                                kabeKabeKabe = 耐力壁_34
                            End If
                            If Val(CadData(i, 9)) = 35 Then
                                kabeKabeKabe = 耐力壁_35
                            End If
                            If Val(CadData(i, 9)) = 36 Then
                                kabeKabeKabe = 耐力壁_36
                            End If
                            If Val(CadData(i, 9)) = 37 Then
                                kabeKabeKabe = 耐力壁_37
                            End If
                            If Val(CadData(i, 9)) = 38 Then
                                kabeKabeKabe = 耐力壁_38
                            End If
                            If Val(CadData(i, 9)) = 39 Then
                                kabeKabeKabe = 耐力壁_39
                            End If
                            If Val(CadData(i, 9)) = 40 Then
                                kabeKabeKabe = 耐力壁_40
                            End If

                            ' Suffixes from CadData 16 are appended to the base label. CadData 23
                            ' suffixes are used only when TaiShindan is 1; otherwise
                            ' Msg1NasiBefore is appended.
                            If Val(CadData(i, 16)) = 1 Then '補正中＆補正後壁種類追加
                                ' Suffixes are appended in order: first the one for CadData 16,
                                ' then the one for CadData 23 or Msg1NasiBefore.
                                kabeKabeKabe += Msg1UP1
                            End If
                            If Val(CadData(i, 16)) = 2 Then '補正中＆補正後壁種類追加
                                kabeKabeKabe += Msg1UP2
                            End If
                            If Val(CadData(i, 16)) = 3 Then '補正中＆補正後壁種類追加
                                kabeKabeKabe += Msg1UP3
                            End If
                            If Val(CadData(i, 16)) = 4 Then '補正中＆補正後壁種類追加
                                ' CadData 16 value 4 appends Msg1NasiAfter, not one of the
                                ' numbered suffixes.
                                kabeKabeKabe += Msg1NasiAfter
                            End If
                            ' For TaiShindan 1, a CadData 23 value outside 1 to 3 appends nothing.
                            ' Every other TaiShindan always appends Msg1NasiBefore.
                            If TaiShindan = 1 Then
                                If Val(CadData(i, 23)) = 1 Then '補正中＆補正後壁種類追加
                                    kabeKabeKabe += Msg1UP1
                                End If
                                If Val(CadData(i, 23)) = 2 Then '補正中＆補正後壁種類追加
                                    kabeKabeKabe += Msg1UP2
                                End If
                                If Val(CadData(i, 23)) = 3 Then '補正中＆補正後壁種類追加
                                    kabeKabeKabe += Msg1UP3
                                End If
                            Else
                                kabeKabeKabe += Msg1NasiBefore
                            End If
                            ' Column 5 holds the finished caption. Each floor table builds it the
                            ' same way.
                            KabeTeigen1(KabeTeigen1Count, 5) = kabeKabeKabe


                            ' A height-corrected wall records storey height, ratio, and original
                            ' and reduced base. Any other row shows "0" for height and ratio and
                            ' the KabeYoso base twice.
                            If HaeikataChange = True Then
                                ' KaidateFL here is the storey box value truncated to three
                                ' decimals, or the wall's own CadData 39 height.
                                KabeTeigen1(KabeTeigen1Count, 7) = KaidateFL    '補正前階高さ
                                ' over8 is stored as the two-decimal ratio that scaled the base.
                                KabeTeigen1(KabeTeigen1Count, 8) = over8

                                ' Columns 9 and 10 hold the before and after base. Here they come
                                ' from the correction variables; in the other branch both come
                                ' from KabeYoso.
                                KabeTeigen1(KabeTeigen1Count, 9) = CStr(RadioHeigen) '階高補正前横架材高さ（基本モジュールから引き持ってきた寸法）

                                KabeTeigen1(KabeTeigen1Count, 10) = CStr(up_Heigen)

                                ' Column 13 is the KabeYoso column 19 value in both branches, so
                                ' it never depends on the height correction.
                                KabeTeigen1(KabeTeigen1Count, 13) = Val(KabeYoso(CadData(i, 9) - 1, 19))
                            Else
                                ' A "0" in columns 7 and 8 marks a row that was listed without a
                                ' height correction.
                                KabeTeigen1(KabeTeigen1Count, 7) = ("0") '補正前階高さ
                                KabeTeigen1(KabeTeigen1Count, 8) = ("0")

                                ' Both base columns repeat the same KabeYoso value, so column 21
                                ' sums the unreduced base.
                                KabeTeigen1(KabeTeigen1Count, 9) = Val(KabeYoso(CadData(i, 9) - 1, 13)) '階高補正前横架材高さ（基本モジュールから引き持ってきた寸法）

                                KabeTeigen1(KabeTeigen1Count, 10) = Val(KabeYoso(CadData(i, 9) - 1, 13)) '補正前横架材高さ

                                KabeTeigen1(KabeTeigen1Count, 13) = Val(KabeYoso(CadData(i, 9) - 1, 19))
                            End If
                            '壁名称
                            KabeTeigen1(KabeTeigen1Count, 15) = Val(KabeYoso(CadData(i, 9) - 1, 3))
                            ' Columns 15, 17 and 19 copy KabeYoso columns 3, 5 and 6 as they are,
                            ' whatever reduction applies.
                            KabeTeigen1(KabeTeigen1Count, 17) = Val(KabeYoso(CadData(i, 9) - 1, 5))
                            KabeTeigen1(KabeTeigen1Count, 19) = Val(KabeYoso(CadData(i, 9) - 1, 6))

                            ' Column 25 holds CadData 32, the length the openings are compared
                            ' against, but only when at least one side was reduced.
                            If errchk(0) = 0 And errchk(1) = 0 Then
                                KabeTeigen1(KabeTeigen1Count, 25) = ("0")
                            Else
                                ' One reduced side is enough for this column, even when the other
                                ' side is zero.
                                KabeTeigen1(KabeTeigen1Count, 25) = Val(CadData(i, 32))
                            End If

                            ' Without a reduction on this side, column 28 falls back to the
                            ' KabeYoso value, so column 21 always includes both sides.
                            If errchk(0) = 0 Then
                                KabeTeigen1(KabeTeigen1Count, 26) = ("0")
                                KabeTeigen1(KabeTeigen1Count, 27) = ("0")
                                KabeTeigen1(KabeTeigen1Count, 28) = Val(KabeYoso(CadData(i, 9) - 1, 3))
                            Else
                                ' Column 26 holds the opening input, column 27 the three-decimal
                                ' factor, and column 28 the reduced first-stage side value.
                                KabeTeigen1(KabeTeigen1Count, 26) = Val(CadData(i, 35))
                                KabeTeigen1(KabeTeigen1Count, 27) = errchk(0)
                                KabeTeigen1(KabeTeigen1Count, 28) = KazeWall(0, 0)
                            End If

                            ' Side 1 fills columns 30 to 32 the same way, with KabeYoso column 5
                            ' as the fallback.
                            If errchk(1) = 0 Then
                                KabeTeigen1(KabeTeigen1Count, 30) = ("0")
                                KabeTeigen1(KabeTeigen1Count, 31) = ("0")
                                KabeTeigen1(KabeTeigen1Count, 32) = Val(KabeYoso(CadData(i, 9) - 1, 5))
                            Else
                                KabeTeigen1(KabeTeigen1Count, 30) = Val(CadData(i, 36))
                                KabeTeigen1(KabeTeigen1Count, 31) = errchk(1)
                                KabeTeigen1(KabeTeigen1Count, 32) = KazeWall(1, 0)
                            End If

                            ' Total of reduced base, KabeYoso 19, and both side values, truncated
                            ' to two decimals. Example: 2.3 + 0.5 + 1.8 + 0 = 4.6.
                            KabeTeigen1(KabeTeigen1Count, 21) = Fix((Val(KabeTeigen1(KabeTeigen1Count, 10)) + Val(KabeTeigen1(KabeTeigen1Count, 13)) + Val(KabeTeigen1(KabeTeigen1Count, 28)) + Val(KabeTeigen1(KabeTeigen1Count, 32))) * 100 + 0.01) / 100


                            ' Column 23 copies CadData 10 as it stands. It plays no part in the
                            ' sums.
                            KabeTeigen1(KabeTeigen1Count, 23) = Val(CadData(i, 10)) '補正前耐力壁長さ(実長)

                            ' Example: 4.6 gives 4.6 × 10 / 1.96 = 23.47, plus 0.5 gives 23.97,
                            ' truncated to 23, so 2.3. This is computed from column 21 before it
                            ' is clamped below.
                            KabeTeigen1(KabeTeigen1Count, 24) = Fix((Val(KabeTeigen1(KabeTeigen1Count, 21)) * 10 / 1.96) + 0.5) / 10
                            ' CadData 42 takes the converted value, so it reflects the total
                            ' before the cap is applied.
                            CadData(i, 42) = Val(KabeTeigen1(KabeTeigen1Count, 24))
                            ' Column 34 and CadData 49 keep the unclamped total. They must be
                            ' written before the clamp, or the uncapped value is lost.
                            KabeTeigen1(KabeTeigen1Count, 34) = (Val(KabeTeigen1(KabeTeigen1Count, 21)))
                            ' CadData 49 receives the same uncapped total as column 34.
                            CadData(i, 49) = Val(KabeTeigen1(KabeTeigen1Count, 21))

                            ' Column 21 is capped at 10 when TaiShindan is 1 and at 14 otherwise.
                            ' CadData 40 takes the capped value.
                            If TaiShindan = 1 Then

                                ' Example: a total of 12.3 is stored as 10 when TaiShindan is 1.
                                ' With any other TaiShindan it would stay, since it is under 14.
                                If Val(KabeTeigen1(KabeTeigen1Count, 21)) > 10 Then
                                    KabeTeigen1(KabeTeigen1Count, 21) = 10
                                End If
                            Else
                                If Val(KabeTeigen1(KabeTeigen1Count, 21)) > 14 Then
                                    KabeTeigen1(KabeTeigen1Count, 21) = 14
                                End If
                            End If

                            ' This replaces the rounded total written during the height
                            ' correction. For floors 1 to 3, CadData 40 ends as the capped table
                            ' value.
                            CadData(i, 40) = Val(KabeTeigen1(KabeTeigen1Count, 21))

                            ' CadData 66 and 68 take the two side values from columns 28 and 32,
                            ' which are reduced or fall back to KabeYoso.
                            CadData(i, 66) = Val(KabeTeigen1(KabeTeigen1Count, 28))
                            ' CadData 67 holds the base part without the side values. 66 and 68
                            ' hold the two sides separately.
                            CadData(i, 67) = (Val(KabeTeigen1(KabeTeigen1Count, 10))) + (Val(KabeTeigen1(KabeTeigen1Count, 13)))
                            ' CadData 66 to 68 together split column 21 into side, base and side,
                            ' before the cap.
                            CadData(i, 68) = Val(KabeTeigen1(KabeTeigen1Count, 32))


                            ' With TaiShindan 1 the second-stage columns are set to "0". Column 20
                            ' is left as cleared at the start.
                            If TaiShindan = 1 Then
                                '一段
                                KabeTeigen1(KabeTeigen1Count, 11) = ("0")
                                ' The "0" strings keep these columns numeric for readers that use
                                ' Val, unlike column 20, which stays empty.
                                KabeTeigen1(KabeTeigen1Count, 12) = ("0")
                                KabeTeigen1(KabeTeigen1Count, 14) = ("0")
                                KabeTeigen1(KabeTeigen1Count, 16) = ("0")
                                KabeTeigen1(KabeTeigen1Count, 18) = ("0")
                                KabeTeigen1(KabeTeigen1Count, 22) = ("0")
                                KabeTeigen1(KabeTeigen1Count, 29) = ("0") '補正上壁
                                KabeTeigen1(KabeTeigen1Count, 33) = ("0") '補正下壁
                            Else
                                ' Only a height-corrected wall shows its original and reduced
                                ' second-stage base. Otherwise both columns repeat KabeYoso 15.
                                If HaeikataChange = True Then
                                    '二段
                                    KabeTeigen1(KabeTeigen1Count, 11) = RadioHeigen_down
                                    ' For a height-corrected wall, upHosei holds the reduced
                                    ' second-stage base, so columns 11 and 12 show before and
                                    ' after.
                                    KabeTeigen1(KabeTeigen1Count, 12) = upHosei
                                    ' Column 14 takes KabeYoso column 20 in both branches,
                                    ' matching how column 13 uses column 19 in the first stage.
                                    KabeTeigen1(KabeTeigen1Count, 14) = Val(KabeYoso(CadData(i, 9) - 1, 20))

                                Else
                                    KabeTeigen1(KabeTeigen1Count, 11) = Val(KabeYoso(CadData(i, 9) - 1, 15))
                                    KabeTeigen1(KabeTeigen1Count, 12) = Val(KabeYoso(CadData(i, 9) - 1, 15))
                                    KabeTeigen1(KabeTeigen1Count, 14) = Val(KabeYoso(CadData(i, 9) - 1, 20))
                                End If
                                ' Columns 16, 18 and 20 copy KabeYoso columns 8, 10 and 11
                                ' unreduced, alongside the reduced values in 29 and 33.
                                KabeTeigen1(KabeTeigen1Count, 16) = Val(KabeYoso(CadData(i, 9) - 1, 8))
                                KabeTeigen1(KabeTeigen1Count, 18) = Val(KabeYoso(CadData(i, 9) - 1, 10))
                                KabeTeigen1(KabeTeigen1Count, 20) = Val(KabeYoso(CadData(i, 9) - 1, 11))

                                ' Columns 29 and 33 take the second-stage opening value when
                                ' errchk shows a reduction on their side, otherwise the table
                                ' value, as columns 28 and 32 do.
                                If errchk(0) > 0 Then
                                    ' KazeWall(0, 1) holds a value here only when TaiShindan is 2,
                                    ' which this branch ensures.
                                    KabeTeigen1(KabeTeigen1Count, 29) = KazeWall(0, 1)
                                Else
                                    KabeTeigen1(KabeTeigen1Count, 29) = Val(KabeYoso(CadData(i, 9) - 1, 8)) '補正上壁
                                End If
                                If errchk(1) > 0 Then
                                    KabeTeigen1(KabeTeigen1Count, 33) = KazeWall(1, 1)
                                Else
                                    KabeTeigen1(KabeTeigen1Count, 33) = Val(KabeYoso(CadData(i, 9) - 1, 10)) '補正下壁
                                End If

                                ' This sum is not rounded, unlike column 21.
                                KabeTeigen1(KabeTeigen1Count, 22) = Val(KabeTeigen1(KabeTeigen1Count, 12)) + Val(KabeTeigen1(KabeTeigen1Count, 14)) + Val(KabeTeigen1(KabeTeigen1Count, 29)) + Val(KabeTeigen1(KabeTeigen1Count, 33))

                                ' This replaces the truncated value written during the height
                                ' correction.
                                CadData(i, 41) = KabeTeigen1(KabeTeigen1Count, 22)
                                ' CadData 69 to 71 split the second-stage total into side, base
                                ' and side, as CadData 66 to 68 do for the first stage.
                                CadData(i, 69) = Val(KabeTeigen1(KabeTeigen1Count, 29)) '補正上壁
                                CadData(i, 70) = (Val(KabeTeigen1(KabeTeigen1Count, 12))) + (Val(KabeTeigen1(KabeTeigen1Count, 14)))
                                CadData(i, 71) = Val(KabeTeigen1(KabeTeigen1Count, 33))
                            End If

                        ElseIf CadData(i, 8) = 2 Then
                            ' The second- and third-floor blocks repeat the first-floor steps on
                            ' their own tables and 通り芯 labels. A change to one block needs the
                            ' same change in the other two.
                            KabeTeigen2Count += 1

                            ' The floor-2 table uses the same start-point rule for CadData 12
                            ' values 3 and 4 as floor 1.
                            If CadData(i, 12) = 3 Or CadData(i, 12) = 4 Then
                                KabeTeigen2(KabeTeigen2Count, 1) = Val(CadData(i, 2)) / 1000
                                KabeTeigen2(KabeTeigen2Count, 2) = Val(CadData(i, 1)) / 1000
                            Else
                                If Val(CadData(i, 2)) <= Val(CadData(i, 4)) Then
                                    KabeTeigen2(KabeTeigen2Count, 1) = Val(CadData(i, 2)) / 1000
                                Else
                                    KabeTeigen2(KabeTeigen2Count, 1) = Val(CadData(i, 4)) / 1000
                                End If
                                If Val(CadData(i, 1)) <= Val(CadData(i, 3)) Then
                                    KabeTeigen2(KabeTeigen2Count, 2) = Val(CadData(i, 1)) / 1000
                                Else
                                    KabeTeigen2(KabeTeigen2Count, 2) = Val(CadData(i, 3)) / 1000
                                End If
                            End If
                            ' Only the axis caption differs from the first-floor row. The column
                            ' layout is the same.
                            KabeTeigen2(KabeTeigen2Count, 3) = 耐力壁_二階通り芯

                            ' The tolerance is SakuzuGosa on either side, so ends 5 apart still
                            ' count as equal when SakuzuGosa is 5 or more.
                            If CadData(i, 1) >= CadData(i, 3) - SakuzuGosa And CadData(i, 1) <= CadData(i, 3) + SakuzuGosa Then
                                KabeTeigen2(KabeTeigen2Count, 4) = 耐力壁_中
                                KabeTeigen2(KabeTeigen2Count, 6) = Fix(Math.Abs(CadData(i, 4) - CadData(i, 2)) + 0.01) / 1000
                            ElseIf CadData(i, 2) >= CadData(i, 4) - SakuzuGosa And CadData(i, 2) <= CadData(i, 4) + SakuzuGosa Then
                                KabeTeigen2(KabeTeigen2Count, 4) = 耐力壁_右
                                KabeTeigen2(KabeTeigen2Count, 6) = Fix(Math.Abs(CadData(i, 3) - CadData(i, 1)) + 0.01) / 1000
                            Else
                                KabeTeigen2(KabeTeigen2Count, 4) = 耐力壁_無し
                                KabeTeigen2(KabeTeigen2Count, 6) = Fix(Math.Sqrt((CadData(i, 3) - CadData(i, 1)) ^ 2 + (CadData(i, 4) - CadData(i, 2)) ^ 2) + 0.01) / 1000
                            End If


                            ' Uses the same forty captions as floor 1, indexed by CadData 9.
                            If Val(CadData(i, 9)) = 1 Then
                                kabeKabeKabe = 耐力壁_1
                            End If
                            If Val(CadData(i, 9)) = 2 Then
                                kabeKabeKabe = 耐力壁_2
                            End If
                            If Val(CadData(i, 9)) = 3 Then
                                kabeKabeKabe = 耐力壁_3
                            End If
                            If Val(CadData(i, 9)) = 4 Then
                                kabeKabeKabe = 耐力壁_4
                            End If
                            If Val(CadData(i, 9)) = 5 Then
                                kabeKabeKabe = 耐力壁_5
                            End If
                            If Val(CadData(i, 9)) = 6 Then
                                kabeKabeKabe = 耐力壁_6
                            End If
                            If Val(CadData(i, 9)) = 7 Then
                                kabeKabeKabe = 耐力壁_7
                            End If
                            If Val(CadData(i, 9)) = 8 Then
                                kabeKabeKabe = 耐力壁_8
                            End If
                            If Val(CadData(i, 9)) = 9 Then
                                kabeKabeKabe = 耐力壁_9
                            End If
                            If Val(CadData(i, 9)) = 10 Then
                                kabeKabeKabe = 耐力壁_10
                            End If
                            If Val(CadData(i, 9)) = 11 Then
                                kabeKabeKabe = 耐力壁_11
                            End If
                            If Val(CadData(i, 9)) = 12 Then
                                kabeKabeKabe = 耐力壁_12
                            End If
                            If Val(CadData(i, 9)) = 13 Then
                                kabeKabeKabe = 耐力壁_13
                            End If
                            If Val(CadData(i, 9)) = 14 Then
                                kabeKabeKabe = 耐力壁_14
                            End If
                            If Val(CadData(i, 9)) = 15 Then
                                kabeKabeKabe = 耐力壁_15
                            End If
                            If Val(CadData(i, 9)) = 16 Then
                                kabeKabeKabe = 耐力壁_16
                            End If
                            If Val(CadData(i, 9)) = 17 Then
                                kabeKabeKabe = 耐力壁_17
                            End If
                            If Val(CadData(i, 9)) = 18 Then
                                kabeKabeKabe = 耐力壁_18
                            End If
                            If Val(CadData(i, 9)) = 19 Then
                                kabeKabeKabe = 耐力壁_19
                            End If
                            If Val(CadData(i, 9)) = 20 Then
                                kabeKabeKabe = 耐力壁_20
                            End If
                            If Val(CadData(i, 9)) = 21 Then
                                kabeKabeKabe = 耐力壁_21
                            End If
                            If Val(CadData(i, 9)) = 22 Then
                                kabeKabeKabe = 耐力壁_22
                            End If
                            If Val(CadData(i, 9)) = 23 Then
                                kabeKabeKabe = 耐力壁_23
                            End If
                            If Val(CadData(i, 9)) = 24 Then
                                kabeKabeKabe = 耐力壁_24
                            End If
                            If Val(CadData(i, 9)) = 25 Then
                                kabeKabeKabe = 耐力壁_25
                            End If
                            If Val(CadData(i, 9)) = 26 Then
                                kabeKabeKabe = 耐力壁_26
                            End If
                            If Val(CadData(i, 9)) = 27 Then
                                kabeKabeKabe = 耐力壁_27
                            End If
                            If Val(CadData(i, 9)) = 28 Then
                                kabeKabeKabe = 耐力壁_28
                            End If
                            If Val(CadData(i, 9)) = 29 Then
                                kabeKabeKabe = 耐力壁_29
                            End If
                            If Val(CadData(i, 9)) = 30 Then
                                kabeKabeKabe = 耐力壁_30
                            End If
                            If Val(CadData(i, 9)) = 31 Then
                                kabeKabeKabe = 耐力壁_31
                            End If
                            If Val(CadData(i, 9)) = 32 Then
                                kabeKabeKabe = 耐力壁_32
                            End If
                            If Val(CadData(i, 9)) = 33 Then
                                kabeKabeKabe = 耐力壁_33
                            End If
                            If Val(CadData(i, 9)) = 34 Then
                                kabeKabeKabe = 耐力壁_34
                            End If
                            If Val(CadData(i, 9)) = 35 Then
                                kabeKabeKabe = 耐力壁_35
                            End If
                            If Val(CadData(i, 9)) = 36 Then
                                kabeKabeKabe = 耐力壁_36
                            End If
                            If Val(CadData(i, 9)) = 37 Then
                                kabeKabeKabe = 耐力壁_37
                            End If
                            If Val(CadData(i, 9)) = 38 Then
                                kabeKabeKabe = 耐力壁_38
                            End If
                            If Val(CadData(i, 9)) = 39 Then
                                kabeKabeKabe = 耐力壁_39
                            End If
                            If Val(CadData(i, 9)) = 40 Then
                                kabeKabeKabe = 耐力壁_40
                            End If
                            If Val(CadData(i, 16)) = 1 Then '補正中＆補正後壁種類追加
                                kabeKabeKabe += Msg1UP1
                            End If
                            If Val(CadData(i, 16)) = 2 Then '補正中＆補正後壁種類追加
                                kabeKabeKabe += Msg1UP2
                            End If
                            If Val(CadData(i, 16)) = 3 Then '補正中＆補正後壁種類追加
                                kabeKabeKabe += Msg1UP3
                            End If
                            If Val(CadData(i, 16)) = 4 Then '補正中＆補正後壁種類追加
                                kabeKabeKabe += Msg1NasiAfter
                            End If

                            ' TaiShindan decides the second suffix here as on floor 1.
                            If TaiShindan = 1 Then
                                If Val(CadData(i, 23)) = 1 Then '補正中＆補正後壁種類追加
                                    kabeKabeKabe += Msg1UP1
                                End If
                                If Val(CadData(i, 23)) = 2 Then '補正中＆補正後壁種類追加
                                    kabeKabeKabe += Msg1UP2
                                End If
                                If Val(CadData(i, 23)) = 3 Then '補正中＆補正後壁種類追加
                                    kabeKabeKabe += Msg1UP3
                                End If
                            Else
                                kabeKabeKabe += Msg1NasiBefore
                            End If

                            KabeTeigen2(KabeTeigen2Count, 5) = kabeKabeKabe

                            ' Same before/after choice as floor 1, driven by the HaeikataChange
                            ' value for this wall.
                            If HaeikataChange = True Then
                                KabeTeigen2(KabeTeigen2Count, 7) = KaidateFL    '補正前階高さ
                                KabeTeigen2(KabeTeigen2Count, 8) = over8
                                KabeTeigen2(KabeTeigen2Count, 9) = CStr(RadioHeigen) '階高補正前横架材高さ（基本モジュールから引き持ってきた寸法）
                                KabeTeigen2(KabeTeigen2Count, 10) = CStr(up_Heigen)
                                KabeTeigen2(KabeTeigen2Count, 13) = Val(KabeYoso(CadData(i, 9) - 1, 19))
                            Else
                                KabeTeigen2(KabeTeigen2Count, 7) = ("0") '補正前階高さ
                                KabeTeigen2(KabeTeigen2Count, 8) = ("0")
                                KabeTeigen2(KabeTeigen2Count, 9) = Val(KabeYoso(CadData(i, 9) - 1, 13)) '階高補正前横架材高さ（基本モジュールから引き持ってきた寸法）
                                KabeTeigen2(KabeTeigen2Count, 10) = Val(KabeYoso(CadData(i, 9) - 1, 13)) '補正前横架材高さ
                                KabeTeigen2(KabeTeigen2Count, 13) = Val(KabeYoso(CadData(i, 9) - 1, 19))
                            End If

                            KabeTeigen2(KabeTeigen2Count, 15) = Val(KabeYoso(CadData(i, 9) - 1, 3))
                            KabeTeigen2(KabeTeigen2Count, 17) = Val(KabeYoso(CadData(i, 9) - 1, 5))
                            KabeTeigen2(KabeTeigen2Count, 19) = Val(KabeYoso(CadData(i, 9) - 1, 6))

                            ' Column 25 again holds CadData 32 only when a side was reduced.
                            If errchk(0) = 0 And errchk(1) = 0 Then
                                KabeTeigen2(KabeTeigen2Count, 25) = ("0")
                            Else
                                KabeTeigen2(KabeTeigen2Count, 25) = Val(CadData(i, 32))
                            End If

                            If errchk(0) = 0 Then
                                KabeTeigen2(KabeTeigen2Count, 26) = ("0")
                                KabeTeigen2(KabeTeigen2Count, 27) = ("0")
                                KabeTeigen2(KabeTeigen2Count, 28) = Val(KabeYoso(CadData(i, 9) - 1, 3))
                            Else
                                KabeTeigen2(KabeTeigen2Count, 26) = Val(CadData(i, 35))
                                KabeTeigen2(KabeTeigen2Count, 27) = errchk(0)
                                KabeTeigen2(KabeTeigen2Count, 28) = KazeWall(0, 0)
                            End If

                            If errchk(1) = 0 Then
                                KabeTeigen2(KabeTeigen2Count, 30) = ("0")
                                KabeTeigen2(KabeTeigen2Count, 31) = ("0")
                                KabeTeigen2(KabeTeigen2Count, 32) = Val(KabeYoso(CadData(i, 9) - 1, 5))
                            Else
                                KabeTeigen2(KabeTeigen2Count, 30) = Val(CadData(i, 36))
                                KabeTeigen2(KabeTeigen2Count, 31) = errchk(1)
                                KabeTeigen2(KabeTeigen2Count, 32) = KazeWall(1, 0)
                            End If

                            ' Example: a base of 2.5, column 13 of 0, and side values 1 and 1.5
                            ' give 5.
                            KabeTeigen2(KabeTeigen2Count, 21) = Fix((Val(KabeTeigen2(KabeTeigen2Count, 10)) + Val(KabeTeigen2(KabeTeigen2Count, 13)) + Val(KabeTeigen2(KabeTeigen2Count, 28)) + Val(KabeTeigen2(KabeTeigen2Count, 32))) * 100 + 0.01) / 100

                            KabeTeigen2(KabeTeigen2Count, 23) = Val(CadData(i, 10)) '補正前耐力壁長さ(実長)

                            ' Example: a total of 10 gives 100 / 1.96 = 51.02, plus 0.5, truncated
                            ' to 51, so 5.1.
                            KabeTeigen2(KabeTeigen2Count, 24) = Fix((Val(KabeTeigen2(KabeTeigen2Count, 21)) * 10 / 1.96) + 0.5) / 10
                            CadData(i, 42) = Val(KabeTeigen2(KabeTeigen2Count, 24))
                            KabeTeigen2(KabeTeigen2Count, 34) = (Val(KabeTeigen2(KabeTeigen2Count, 21)))
                            ' Written before the cap below, so CadData 49 keeps the uncapped
                            ' floor-2 total.
                            CadData(i, 49) = Val(KabeTeigen2(KabeTeigen2Count, 21))

                            If TaiShindan = 1 Then
                                If Val(KabeTeigen2(KabeTeigen2Count, 21)) > 10 Then
                                    KabeTeigen2(KabeTeigen2Count, 21) = 10
                                End If
                            Else
                                ' With TaiShindan other than 1, the cap is 14 on this floor too.
                                If Val(KabeTeigen2(KabeTeigen2Count, 21)) > 14 Then
                                    KabeTeigen2(KabeTeigen2Count, 21) = 14
                                End If
                            End If
                            CadData(i, 40) = Val(KabeTeigen2(KabeTeigen2Count, 21))

                            CadData(i, 66) = Val(KabeTeigen2(KabeTeigen2Count, 28))
                            CadData(i, 67) = (Val(KabeTeigen2(KabeTeigen2Count, 10))) + (Val(KabeTeigen2(KabeTeigen2Count, 13)))
                            CadData(i, 68) = Val(KabeTeigen2(KabeTeigen2Count, 32))


                            If TaiShindan = 1 Then
                                '一段
                                KabeTeigen2(KabeTeigen2Count, 11) = ("0")
                                KabeTeigen2(KabeTeigen2Count, 12) = ("0")
                                KabeTeigen2(KabeTeigen2Count, 14) = ("0")
                                KabeTeigen2(KabeTeigen2Count, 16) = ("0")
                                KabeTeigen2(KabeTeigen2Count, 18) = ("0")
                                KabeTeigen2(KabeTeigen2Count, 22) = ("0")
                                KabeTeigen2(KabeTeigen2Count, 29) = ("0") '補正上壁
                                KabeTeigen2(KabeTeigen2Count, 33) = ("0") '補正下壁
                            Else
                                ' The second-stage before/after columns follow the same rule as on
                                ' floor 1.
                                If HaeikataChange = True Then
                                    '二段
                                    KabeTeigen2(KabeTeigen2Count, 11) = RadioHeigen_down
                                    KabeTeigen2(KabeTeigen2Count, 12) = upHosei
                                    KabeTeigen2(KabeTeigen2Count, 14) = Val(KabeYoso(CadData(i, 9) - 1, 20))

                                Else
                                    KabeTeigen2(KabeTeigen2Count, 11) = Val(KabeYoso(CadData(i, 9) - 1, 15))
                                    KabeTeigen2(KabeTeigen2Count, 12) = Val(KabeYoso(CadData(i, 9) - 1, 15))
                                    KabeTeigen2(KabeTeigen2Count, 14) = Val(KabeYoso(CadData(i, 9) - 1, 20))
                                End If
                                KabeTeigen2(KabeTeigen2Count, 16) = Val(KabeYoso(CadData(i, 9) - 1, 8))
                                KabeTeigen2(KabeTeigen2Count, 18) = Val(KabeYoso(CadData(i, 9) - 1, 10))
                                KabeTeigen2(KabeTeigen2Count, 20) = Val(KabeYoso(CadData(i, 9) - 1, 11))

                                If errchk(0) > 0 Then
                                    KabeTeigen2(KabeTeigen2Count, 29) = KazeWall(0, 1)
                                Else
                                    KabeTeigen2(KabeTeigen2Count, 29) = Val(KabeYoso(CadData(i, 9) - 1, 8)) '補正上壁
                                End If
                                If errchk(1) > 0 Then
                                    KabeTeigen2(KabeTeigen2Count, 33) = KazeWall(1, 1)
                                Else
                                    KabeTeigen2(KabeTeigen2Count, 33) = Val(KabeYoso(CadData(i, 9) - 1, 10)) '補正下壁
                                End If

                                ' Example: 1.8 + 0.5 + 1 + 1 gives 4.3, stored without rounding.
                                KabeTeigen2(KabeTeigen2Count, 22) = Val(KabeTeigen2(KabeTeigen2Count, 12)) + Val(KabeTeigen2(KabeTeigen2Count, 14)) + Val(KabeTeigen2(KabeTeigen2Count, 29)) + Val(KabeTeigen2(KabeTeigen2Count, 33))

                                ' Replaces the truncated second-stage value, as on floor 1.
                                CadData(i, 41) = KabeTeigen2(KabeTeigen2Count, 22)
                                CadData(i, 69) = Val(KabeTeigen2(KabeTeigen2Count, 29)) '補正上壁
                                CadData(i, 70) = (Val(KabeTeigen2(KabeTeigen2Count, 12))) + (Val(KabeTeigen2(KabeTeigen2Count, 14)))
                                CadData(i, 71) = Val(KabeTeigen2(KabeTeigen2Count, 33))
                            End If

                        ElseIf CadData(i, 8) = 3 Then
                            ' Third-floor rows also start at row 1 of their own table.
                            KabeTeigen3Count += 1

                            If CadData(i, 12) = 3 Or CadData(i, 12) = 4 Then
                                KabeTeigen3(KabeTeigen3Count, 1) = Val(CadData(i, 2)) / 1000
                                KabeTeigen3(KabeTeigen3Count, 2) = Val(CadData(i, 1)) / 1000
                            Else
                                If Val(CadData(i, 2)) <= Val(CadData(i, 4)) Then
                                    KabeTeigen3(KabeTeigen3Count, 1) = Val(CadData(i, 2)) / 1000
                                Else
                                    KabeTeigen3(KabeTeigen3Count, 1) = Val(CadData(i, 4)) / 1000
                                End If

                                If Val(CadData(i, 1)) <= Val(CadData(i, 3)) Then
                                    KabeTeigen3(KabeTeigen3Count, 2) = Val(CadData(i, 1)) / 1000
                                Else
                                    KabeTeigen3(KabeTeigen3Count, 2) = Val(CadData(i, 3)) / 1000
                                End If
                            End If

                            ' Floor 3 uses its own axis caption. The rest of the row follows floor
                            ' 1.
                            KabeTeigen3(KabeTeigen3Count, 3) = 耐力壁_三階通り芯

                            If CadData(i, 1) >= CadData(i, 3) - SakuzuGosa And CadData(i, 1) <= CadData(i, 3) + SakuzuGosa Then
                                KabeTeigen3(KabeTeigen3Count, 4) = 耐力壁_中
                                KabeTeigen3(KabeTeigen3Count, 6) = Fix(Math.Abs(CadData(i, 4) - CadData(i, 2)) + 0.01) / 1000
                            ElseIf CadData(i, 2) >= CadData(i, 4) - SakuzuGosa And CadData(i, 2) <= CadData(i, 4) + SakuzuGosa Then
                                KabeTeigen3(KabeTeigen3Count, 4) = 耐力壁_右
                                KabeTeigen3(KabeTeigen3Count, 6) = Fix(Math.Abs(CadData(i, 3) - CadData(i, 1)) + 0.01) / 1000
                            Else
                                KabeTeigen3(KabeTeigen3Count, 4) = 耐力壁_無し
                                KabeTeigen3(KabeTeigen3Count, 6) = Fix(Math.Sqrt((CadData(i, 3) - CadData(i, 1)) ^ 2 + (CadData(i, 4) - CadData(i, 2)) ^ 2) + 0.01) / 1000
                            End If

                            If Val(CadData(i, 9)) = 1 Then
                                kabeKabeKabe = 耐力壁_1
                            End If
                            If Val(CadData(i, 9)) = 2 Then
                                kabeKabeKabe = 耐力壁_2
                            End If
                            If Val(CadData(i, 9)) = 3 Then
                                kabeKabeKabe = 耐力壁_3
                            End If
                            If Val(CadData(i, 9)) = 4 Then
                                kabeKabeKabe = 耐力壁_4
                            End If
                            If Val(CadData(i, 9)) = 5 Then
                                kabeKabeKabe = 耐力壁_5
                            End If
                            If Val(CadData(i, 9)) = 6 Then
                                kabeKabeKabe = 耐力壁_6
                            End If
                            If Val(CadData(i, 9)) = 7 Then
                                kabeKabeKabe = 耐力壁_7
                            End If
                            If Val(CadData(i, 9)) = 8 Then
                                kabeKabeKabe = 耐力壁_8
                            End If
                            If Val(CadData(i, 9)) = 9 Then
                                kabeKabeKabe = 耐力壁_9
                            End If
                            If Val(CadData(i, 9)) = 10 Then
                                kabeKabeKabe = 耐力壁_10
                            End If
                            If Val(CadData(i, 9)) = 11 Then
                                kabeKabeKabe = 耐力壁_11
                            End If
                            If Val(CadData(i, 9)) = 12 Then
                                kabeKabeKabe = 耐力壁_12
                            End If
                            If Val(CadData(i, 9)) = 13 Then
                                kabeKabeKabe = 耐力壁_13
                            End If
                            If Val(CadData(i, 9)) = 14 Then
                                kabeKabeKabe = 耐力壁_14
                            End If
                            If Val(CadData(i, 9)) = 15 Then
                                kabeKabeKabe = 耐力壁_15
                            End If
                            If Val(CadData(i, 9)) = 16 Then
                                kabeKabeKabe = 耐力壁_16
                            End If
                            If Val(CadData(i, 9)) = 17 Then
                                kabeKabeKabe = 耐力壁_17
                            End If
                            If Val(CadData(i, 9)) = 18 Then
                                kabeKabeKabe = 耐力壁_18
                            End If
                            If Val(CadData(i, 9)) = 19 Then
                                kabeKabeKabe = 耐力壁_19
                            End If
                            If Val(CadData(i, 9)) = 20 Then
                                kabeKabeKabe = 耐力壁_20
                            End If
                            If Val(CadData(i, 9)) = 21 Then
                                kabeKabeKabe = 耐力壁_21
                            End If
                            If Val(CadData(i, 9)) = 22 Then
                                kabeKabeKabe = 耐力壁_22
                            End If
                            If Val(CadData(i, 9)) = 23 Then
                                kabeKabeKabe = 耐力壁_23
                            End If
                            If Val(CadData(i, 9)) = 24 Then
                                kabeKabeKabe = 耐力壁_24
                            End If
                            If Val(CadData(i, 9)) = 25 Then
                                kabeKabeKabe = 耐力壁_25
                            End If
                            If Val(CadData(i, 9)) = 26 Then
                                kabeKabeKabe = 耐力壁_26
                            End If
                            If Val(CadData(i, 9)) = 27 Then
                                kabeKabeKabe = 耐力壁_27
                            End If
                            If Val(CadData(i, 9)) = 28 Then
                                kabeKabeKabe = 耐力壁_28
                            End If
                            If Val(CadData(i, 9)) = 29 Then
                                kabeKabeKabe = 耐力壁_29
                            End If
                            If Val(CadData(i, 9)) = 30 Then
                                kabeKabeKabe = 耐力壁_30
                            End If
                            If Val(CadData(i, 9)) = 31 Then
                                kabeKabeKabe = 耐力壁_31
                            End If
                            If Val(CadData(i, 9)) = 32 Then
                                kabeKabeKabe = 耐力壁_32
                            End If
                            If Val(CadData(i, 9)) = 33 Then
                                kabeKabeKabe = 耐力壁_33
                            End If
                            If Val(CadData(i, 9)) = 34 Then
                                kabeKabeKabe = 耐力壁_34
                            End If
                            If Val(CadData(i, 9)) = 35 Then
                                kabeKabeKabe = 耐力壁_35
                            End If
                            If Val(CadData(i, 9)) = 36 Then
                                kabeKabeKabe = 耐力壁_36
                            End If
                            If Val(CadData(i, 9)) = 37 Then
                                kabeKabeKabe = 耐力壁_37
                            End If
                            If Val(CadData(i, 9)) = 38 Then
                                kabeKabeKabe = 耐力壁_38
                            End If
                            If Val(CadData(i, 9)) = 39 Then
                                kabeKabeKabe = 耐力壁_39
                            End If
                            If Val(CadData(i, 9)) = 40 Then
                                kabeKabeKabe = 耐力壁_40
                            End If
                            If Val(CadData(i, 16)) = 1 Then '補正中＆補正後壁種類追加
                                kabeKabeKabe += Msg1UP1
                            End If
                            If Val(CadData(i, 16)) = 2 Then '補正中＆補正後壁種類追加
                                kabeKabeKabe += Msg1UP2
                            End If
                            If Val(CadData(i, 16)) = 3 Then '補正中＆補正後壁種類追加
                                kabeKabeKabe += Msg1UP3
                            End If
                            If Val(CadData(i, 16)) = 4 Then '補正中＆補正後壁種類追加
                                kabeKabeKabe += Msg1NasiAfter
                            End If

                            If TaiShindan = 1 Then
                                If Val(CadData(i, 23)) = 1 Then '補正中＆補正後壁種類追加
                                    kabeKabeKabe += Msg1UP1
                                End If
                                If Val(CadData(i, 23)) = 2 Then '補正中＆補正後壁種類追加
                                    kabeKabeKabe += Msg1UP2
                                End If
                                If Val(CadData(i, 23)) = 3 Then '補正中＆補正後壁種類追加
                                    kabeKabeKabe += Msg1UP3
                                End If
                            Else
                                kabeKabeKabe += Msg1NasiBefore
                            End If
                            KabeTeigen3(KabeTeigen3Count, 5) = kabeKabeKabe

                            ' Same before/after choice as the other two floors.
                            If HaeikataChange = True Then
                                KabeTeigen3(KabeTeigen3Count, 7) = KaidateFL    '補正前階高さ
                                KabeTeigen3(KabeTeigen3Count, 8) = over8
                                KabeTeigen3(KabeTeigen3Count, 9) = CStr(RadioHeigen) '階高補正前横架材高さ（基本モジュールから引き持ってきた寸法）
                                KabeTeigen3(KabeTeigen3Count, 10) = CStr(up_Heigen)
                                KabeTeigen3(KabeTeigen3Count, 13) = Val(KabeYoso(CadData(i, 9) - 1, 19))
                            Else
                                KabeTeigen3(KabeTeigen3Count, 7) = ("0") '補正前階高さ
                                KabeTeigen3(KabeTeigen3Count, 8) = ("0")
                                KabeTeigen3(KabeTeigen3Count, 9) = Val(KabeYoso(CadData(i, 9) - 1, 13)) '階高補正前横架材高さ（基本モジュールから引き持ってきた寸法）
                                KabeTeigen3(KabeTeigen3Count, 10) = Val(KabeYoso(CadData(i, 9) - 1, 13)) '補正前横架材高さ
                                KabeTeigen3(KabeTeigen3Count, 13) = Val(KabeYoso(CadData(i, 9) - 1, 19))
                            End If


                            KabeTeigen3(KabeTeigen3Count, 15) = Val(KabeYoso(CadData(i, 9) - 1, 3))
                            KabeTeigen3(KabeTeigen3Count, 17) = Val(KabeYoso(CadData(i, 9) - 1, 5))
                            KabeTeigen3(KabeTeigen3Count, 19) = Val(KabeYoso(CadData(i, 9) - 1, 6))

                            If errchk(0) = 0 And errchk(1) = 0 Then
                                KabeTeigen3(KabeTeigen3Count, 25) = ("0")
                            Else
                                KabeTeigen3(KabeTeigen3Count, 25) = Val(CadData(i, 32))
                            End If

                            If errchk(0) = 0 Then
                                KabeTeigen3(KabeTeigen3Count, 26) = ("0")
                                KabeTeigen3(KabeTeigen3Count, 27) = ("0")
                                KabeTeigen3(KabeTeigen3Count, 28) = Val(KabeYoso(CadData(i, 9) - 1, 3))
                            Else
                                KabeTeigen3(KabeTeigen3Count, 26) = Val(CadData(i, 35))
                                KabeTeigen3(KabeTeigen3Count, 27) = errchk(0)
                                KabeTeigen3(KabeTeigen3Count, 28) = KazeWall(0, 0)
                            End If

                            If errchk(1) = 0 Then
                                KabeTeigen3(KabeTeigen3Count, 30) = ("0")
                                KabeTeigen3(KabeTeigen3Count, 31) = ("0")
                                KabeTeigen3(KabeTeigen3Count, 32) = Val(KabeYoso(CadData(i, 9) - 1, 5))
                            Else
                                KabeTeigen3(KabeTeigen3Count, 30) = Val(CadData(i, 36))
                                KabeTeigen3(KabeTeigen3Count, 31) = errchk(1)
                                KabeTeigen3(KabeTeigen3Count, 32) = KazeWall(1, 0)
                            End If

                            ' Same two-decimal total as the other floors, worked from columns 10,
                            ' 13, 28 and 32 of this row.
                            KabeTeigen3(KabeTeigen3Count, 21) = Fix((Val(KabeTeigen3(KabeTeigen3Count, 10)) + Val(KabeTeigen3(KabeTeigen3Count, 13)) + Val(KabeTeigen3(KabeTeigen3Count, 28)) + Val(KabeTeigen3(KabeTeigen3Count, 32))) * 100 + 0.01) / 100


                            KabeTeigen3(KabeTeigen3Count, 23) = Val(CadData(i, 10)) '補正前耐力壁長さ(実長)

                            ' Example: a total of 14 gives 140 / 1.96 = 71.43, plus 0.5, truncated
                            ' to 71, so 7.1.
                            KabeTeigen3(KabeTeigen3Count, 24) = Fix((Val(KabeTeigen3(KabeTeigen3Count, 21)) * 10 / 1.96) + 0.5) / 10
                            CadData(i, 42) = Val(KabeTeigen3(KabeTeigen3Count, 24))
                            KabeTeigen3(KabeTeigen3Count, 34) = (Val(KabeTeigen3(KabeTeigen3Count, 21)))
                            ' Kept uncapped, like column 34, before the cap below is applied.
                            CadData(i, 49) = Val(KabeTeigen3(KabeTeigen3Count, 21))

                            If TaiShindan = 1 Then
                                If Val(KabeTeigen3(KabeTeigen3Count, 21)) > 10 Then
                                    KabeTeigen3(KabeTeigen3Count, 21) = 10
                                End If
                            Else
                                If Val(KabeTeigen3(KabeTeigen3Count, 21)) > 14 Then
                                    KabeTeigen3(KabeTeigen3Count, 21) = 14
                                End If
                            End If

                            ' CadData 40 takes the capped third-floor total.
                            CadData(i, 40) = Val(KabeTeigen3(KabeTeigen3Count, 21))

                            CadData(i, 66) = Val(KabeTeigen3(KabeTeigen3Count, 28))
                            CadData(i, 67) = (Val(KabeTeigen3(KabeTeigen3Count, 10))) + (Val(KabeTeigen3(KabeTeigen3Count, 13)))
                            CadData(i, 68) = Val(KabeTeigen3(KabeTeigen3Count, 32))

                            If TaiShindan = 1 Then
                                '一段
                                KabeTeigen3(KabeTeigen3Count, 11) = ("0")
                                KabeTeigen3(KabeTeigen3Count, 12) = ("0")
                                KabeTeigen3(KabeTeigen3Count, 14) = ("0")
                                KabeTeigen3(KabeTeigen3Count, 16) = ("0")
                                KabeTeigen3(KabeTeigen3Count, 18) = ("0")
                                KabeTeigen3(KabeTeigen3Count, 22) = ("0")
                                KabeTeigen3(KabeTeigen3Count, 29) = ("0") '補正上壁
                                KabeTeigen3(KabeTeigen3Count, 33) = ("0") '補正下壁

                            Else
                                ' Same second-stage rule as the other floors.
                                If HaeikataChange = True Then
                                    '二段
                                    KabeTeigen3(KabeTeigen3Count, 11) = RadioHeigen_down
                                    KabeTeigen3(KabeTeigen3Count, 12) = upHosei
                                    KabeTeigen3(KabeTeigen3Count, 14) = Val(KabeYoso(CadData(i, 9) - 1, 20))

                                Else
                                    KabeTeigen3(KabeTeigen3Count, 11) = Val(KabeYoso(CadData(i, 9) - 1, 15))
                                    KabeTeigen3(KabeTeigen3Count, 12) = Val(KabeYoso(CadData(i, 9) - 1, 15))
                                    KabeTeigen3(KabeTeigen3Count, 14) = Val(KabeYoso(CadData(i, 9) - 1, 20))
                                End If
                                KabeTeigen3(KabeTeigen3Count, 16) = Val(KabeYoso(CadData(i, 9) - 1, 8))
                                KabeTeigen3(KabeTeigen3Count, 18) = Val(KabeYoso(CadData(i, 9) - 1, 10))
                                KabeTeigen3(KabeTeigen3Count, 20) = Val(KabeYoso(CadData(i, 9) - 1, 11))

                                If errchk(0) > 0 Then
                                    KabeTeigen3(KabeTeigen3Count, 29) = KazeWall(0, 1)
                                Else
                                    KabeTeigen3(KabeTeigen3Count, 29) = Val(KabeYoso(CadData(i, 9) - 1, 8)) '補正上壁
                                End If
                                If errchk(1) > 0 Then
                                    KabeTeigen3(KabeTeigen3Count, 33) = KazeWall(1, 1)
                                Else
                                    KabeTeigen3(KabeTeigen3Count, 33) = Val(KabeYoso(CadData(i, 9) - 1, 10)) '補正下壁
                                End If


                                KabeTeigen3(KabeTeigen3Count, 22) = Val(KabeTeigen3(KabeTeigen3Count, 12)) + Val(KabeTeigen3(KabeTeigen3Count, 14)) + Val(KabeTeigen3(KabeTeigen3Count, 29)) + Val(KabeTeigen3(KabeTeigen3Count, 33))
                                ' Column 22 is stored as text; CadData 41 receives it converted by
                                ' assignment, without Val.
                                CadData(i, 41) = KabeTeigen3(KabeTeigen3Count, 22)
                                CadData(i, 69) = Val(KabeTeigen3(KabeTeigen3Count, 29)) '補正上壁
                                CadData(i, 70) = (Val(KabeTeigen3(KabeTeigen3Count, 12))) + (Val(KabeTeigen3(KabeTeigen3Count, 14)))
                                CadData(i, 71) = Val(KabeTeigen3(KabeTeigen3Count, 33))
                            End If
                        End If
                    End If '階高補正で変化させるべき壁の時に通る部分
' Placed at the end of the loop body, so a jump here moves to the next row without counting the
' wall or writing any table.
next_ztmp:
                Next '耐力壁線がない場合ここに

                ' Rows are reordered only when at least one floor table has entries.
                If KabeTeigen1Count > 0 Or KabeTeigen2Count > 0 Or KabeTeigen3Count > 0 Then
                    ' Runs once, after the last row, so it sees the complete tables and their
                    ' final counts.
                    Call ReorderWallRows()
                End If
            End If

            ' Zero means no wall met either condition; the tables were cleared and stay empty.
            If Allcount = 0 Then
                ' Shown when no wall reached the table step, including the case of no lines at
                ' all.
                MessageBox.Show(Msg1KeC, imsg2, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                KabeSujiHoseiChk = False
            Else
                ' With the No choice, or when no storey-height prompt was shown, the message
                ' depends on CautionCHK.
                If OptionHoseiChk = False Then
                    If CautionCHK = 0 Then

                        ' The count is shown in front of the Msg1KeY1 text.
                        MessageBox.Show(CStr(Allcount) & Msg1KeY1, imsg2, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

                    Else

                        MessageBox.Show(kmsg22016 & CStr(Allcount - CautionCHK) & Msg1KeY2 & CStr(CautionCHK), imsg2, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

                    End If
                Else
                    ' The Yes choice always shows the plain count.
                    MessageBox.Show(CStr(Allcount) & Msg1KeY1, imsg2, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    KabeSujiHoseiChk = True
                End If

                ' Set only when at least one wall was counted.
                HozonCHK = True
            End If


            ' Whatever was set above, KabeSujiHoseiChk ends True exactly when any floor table has
            ' rows.
            KabeSujiHoseiChk = False

            ' Counts can be zero even when Allcount is not, because a wall on a floor other than 1
            ' to 3 is counted without a table row.
            If KabeTeigen1Count > 0 Or KabeTeigen2Count > 0 Or KabeTeigen3Count > 0 Then
                KabeSujiHoseiChk = True
                ' Answering No leaves the form enabled, with the tables and CadData already
                ' updated.
                MsgBuaff = MessageBox.Show(Msg1NoWallTest, msgTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                ' MessageBox.Show returns a DialogResult; comparing it with MsgBoxResult.Yes works
                ' because both Yes members share the value 6.
                If MsgBuaff = MsgBoxResult.Yes Then
                    ファイルToolStripMenuItem.Enabled = False
                    読込履歴ToolStripMenuItem.Enabled = False
                    編集ToolStripMenuItem.Enabled = False
                    表示ToolStripMenuItem.Enabled = False
                    表示２ToolStripMenuItem.Enabled = False
                    印刷ToolStripMenuItem.Enabled = False
                    環境設定ToolStripMenuItem.Enabled = False
                    ヘルプToolStripMenuItem.Enabled = False
                    ' DoEvents lets the menu bar repaint in its disabled state before the result
                    ' form opens.
                    System.Windows.Forms.Application.DoEvents()

                    ' Unlike the panel lock, TabControl1 is left as it is here.
                    Panel入力状態.Enabled = False
                    GroupBox1.Enabled = False
                    GroupBox2.Enabled = False
                    ToolStrip1.Enabled = False

                    ' Nothing in this method re-enables these controls; SetugoKekka is opened
                    ' non-modally with Show, so this method returns at once.
                    main_bord.Enabled = False
                    ' Set before Show, so the value is already in place when the result form
                    ' opens.
                    KekkaFormChk = 10
                    ' The form is shown without waiting, so this method ends while SetugoKekka is
                    ' still open.
                    SetugoKekka.Show()

                End If
            End If

        End Sub
    End Class
End Namespace
