' Lays out and fills the brace-count panel on the form, either as a colour-keyed table of two or
' four rows or as a small line diagram next to four count labels. The Show methods only rearrange
' shared controls: Panel筋かい表, GroupBox54, the four Label筋かい数 labels, the Label筋かい階 labels and
' LineShape3 to LineShape14. CountBraceTypes tallies rows of SharedState.CadData into
' SharedState.KataSujiHonsu and writes the four totals into the same labels. ShowBraceDiagram
' reads those stored totals, so it shows whatever CountBraceTypes last computed. RefreshAll runs
' the full recalculation sequence under a wait cursor and then clears the pending-change flag.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set True only while RefreshAll runs its calculation calls, and back to False once they
    ''' return.
    ''' </summary>
    Dim _isCalculating As Boolean
    ''' <summary>
    ''' Cleared by RefreshAll after a full recalculation; nothing in this file sets it to True.
    ''' </summary>
    Dim _hasPendingChanges As Boolean

    ''' <summary>
    ''' Two-row legend layout: only the first two count labels are shown, each with a colour swatch
    ''' and a text from Messages.
    ''' </summary>
    Private Sub ShowTwoBraceCounts()

        ' The group box is hidden first and shown again at the end, so every size, text and colour
        ' change is made while it is off screen.
        GroupBox54.Visible = False

        ' Lines LineShape3 to LineShape14 belong only to the diagram layouts, so every table
        ' layout hides them.
        LineShape3.Visible = False
        LineShape4.Visible = False
        LineShape5.Visible = False
        LineShape6.Visible = False
        LineShape7.Visible = False
        LineShape8.Visible = False
        LineShape9.Visible = False
        LineShape10.Visible = False
        LineShape11.Visible = False
        LineShape12.Visible = False
        LineShape13.Visible = False
        LineShape14.Visible = False

        Label筋かい階１.Visible = False
        Label筋かい階２.Visible = False
        Label筋かい階３.Visible = False
        Label筋かい階４.Visible = False


        ' The same 90/79 heights are used by all five layouts, so switching between them never
        ' resizes the panel.
        Panel筋かい表.Height = 90
        GroupBox54.Height = 79

        ' Right-aligns the panel with main_bord; e.g. Left 100, Width 600 and panel Width 90 give
        ' Left 610, so both right edges sit at 700.
        Panel筋かい表.Left = main_bord.Left + main_bord.Width - Panel筋かい表.Width
        Panel筋かい表.Top = main_bord.Top

        GroupBox54.Text = Messages.BraceTableTitleTwo()

        Label筋かい数１.Text = Messages.BraceTableTwoItem1()
        Label筋かい数２.Text = Messages.BraceTableTwoItem2()
        ' Rows three and four are blanked as well as hidden below, so no text from a four-row
        ' layout is left in them.
        Label筋かい数３.Text = ""
        Label筋かい数４.Text = ""

        ' RGB returns an OLE BGR value, and ColorTranslator.FromOle turns it back into a Color, so
        ' RGB(255, 0, 0) gives red.
        Label筋かい数１.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 0, 0))
        Label筋かい数２.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(208, 208, 208))

        ' Left 10 plus Width 68 puts the right edge of each label at 78, the same edge the diagram
        ' layouts reach with Left 46 and Width 32.
        Label筋かい数１.Left = 10
        Label筋かい数２.Left = 10
        Label筋かい数３.Left = 10
        Label筋かい数４.Left = 10

        Label筋かい数１.Width = 68
        Label筋かい数２.Width = 68
        Label筋かい数３.Width = 68
        Label筋かい数４.Width = 68

        Label筋かい数１.Visible = True
        Label筋かい数２.Visible = True
        Label筋かい数３.Visible = False
        Label筋かい数４.Visible = False
        ' BraceCountLabel is hidden in each table layout.
        BraceCountLabel.Visible = False

        GroupBox54.Visible = True

        Panel筋かい表.Visible = True

    End Sub

    ''' <summary>
    ''' Four-row legend layout, with all four count labels visible and each given its own title text
    ''' and swatch colour.
    ''' </summary>
    Private Sub ShowFourBraceCounts()

        GroupBox54.Visible = False

        LineShape3.Visible = False
        LineShape4.Visible = False
        LineShape5.Visible = False
        LineShape6.Visible = False
        LineShape7.Visible = False
        LineShape8.Visible = False
        LineShape9.Visible = False
        LineShape10.Visible = False
        LineShape11.Visible = False
        LineShape12.Visible = False
        LineShape13.Visible = False
        LineShape14.Visible = False

        Label筋かい階１.Visible = False
        Label筋かい階２.Visible = False
        Label筋かい階３.Visible = False
        Label筋かい階４.Visible = False

        Panel筋かい表.Height = 90
        GroupBox54.Height = 79

        Panel筋かい表.Left = main_bord.Left + main_bord.Width - Panel筋かい表.Width
        Panel筋かい表.Top = main_bord.Top

        GroupBox54.Text = Messages.BraceTableTitleFour

        Label筋かい数１.Text = Messages.BraceTableFourItem1
        Label筋かい数２.Text = Messages.BraceItemName1
        Label筋かい数３.Text = Messages.BraceItemName2
        Label筋かい数４.Text = Messages.BraceTableFourItem4

        ' Red, green, light cyan and grey, top to bottom.
        Label筋かい数１.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 0, 0))
        Label筋かい数２.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(0, 192, 0))
        Label筋かい数３.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(128, 255, 255))
        Label筋かい数４.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(208, 208, 208))

        Label筋かい数１.Left = 10
        Label筋かい数２.Left = 10
        Label筋かい数３.Left = 10
        Label筋かい数４.Left = 10

        Label筋かい数１.Width = 68
        Label筋かい数２.Width = 68
        Label筋かい数３.Width = 68
        Label筋かい数４.Width = 68

        Label筋かい数１.Visible = True
        Label筋かい数２.Visible = True
        Label筋かい数３.Visible = True
        Label筋かい数４.Visible = True
        BraceCountLabel.Visible = False

        GroupBox54.Visible = True

        Panel筋かい表.Visible = True

    End Sub

    ''' <summary>
    ''' Another four-row legend with different Messages texts. Its colour order (red, light cyan,
    ''' grey, white) is not the same as in ShowFourBraceCounts.
    ''' </summary>
    Private Sub ShowFourBraceCountsAlt()

        GroupBox54.Visible = False

        LineShape3.Visible = False
        LineShape4.Visible = False
        LineShape5.Visible = False
        LineShape6.Visible = False
        LineShape7.Visible = False
        LineShape8.Visible = False
        LineShape9.Visible = False
        LineShape10.Visible = False
        LineShape11.Visible = False
        LineShape12.Visible = False
        LineShape13.Visible = False
        LineShape14.Visible = False

        Label筋かい階１.Visible = False
        Label筋かい階２.Visible = False
        Label筋かい階３.Visible = False
        Label筋かい階４.Visible = False

        Panel筋かい表.Height = 90
        GroupBox54.Height = 79

        Panel筋かい表.Left = main_bord.Left + main_bord.Width - Panel筋かい表.Width
        Panel筋かい表.Top = main_bord.Top

        GroupBox54.Text = Messages.BraceTableTitleFourAlt

        Label筋かい数１.Text = Messages.BraceTableAltItem1
        Label筋かい数２.Text = Messages.BraceTableAltItem2
        Label筋かい数３.Text = Messages.BraceTableAltItem3
        Label筋かい数４.Text = Messages.BraceTableAltItem4

        Label筋かい数１.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 0, 0))
        Label筋かい数２.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(128, 255, 255))
        Label筋かい数３.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(208, 208, 208))
        Label筋かい数４.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 255, 255))

        Label筋かい数１.Left = 10
        Label筋かい数２.Left = 10
        Label筋かい数３.Left = 10
        Label筋かい数４.Left = 10

        Label筋かい数１.Width = 68
        Label筋かい数２.Width = 68
        Label筋かい数３.Width = 68
        Label筋かい数４.Width = 68

        Label筋かい数１.Visible = True
        Label筋かい数２.Visible = True
        Label筋かい数３.Visible = True
        Label筋かい数４.Visible = True
        BraceCountLabel.Visible = False

        GroupBox54.Visible = True

        Panel筋かい表.Visible = True

    End Sub

    ''' <summary>
    ''' Diagram layout against main_bord: two triangles are drawn from line shapes and each label
    ''' shows a number from SharedState.KataSujiHonsu instead of a legend text.
    ''' </summary>
    Private Sub ShowBraceDiagram()

        GroupBox54.Visible = False

        Label筋かい階１.Visible = False
        Label筋かい階２.Visible = False
        Label筋かい階３.Visible = False
        Label筋かい階４.Visible = False

        ' All twelve lines are shown, but only LineShape9 to LineShape14 are repositioned here;
        ' LineShape3 to LineShape8 keep their existing coordinates.
        LineShape3.Visible = True
        LineShape4.Visible = True
        LineShape5.Visible = True
        LineShape6.Visible = True
        LineShape7.Visible = True
        LineShape8.Visible = True
        LineShape9.Visible = True
        LineShape10.Visible = True
        LineShape11.Visible = True
        LineShape12.Visible = True
        LineShape13.Visible = True
        LineShape14.Visible = True

        Panel筋かい表.Height = 90
        GroupBox54.Height = 79

        Panel筋かい表.Left = main_bord.Left + main_bord.Width - Panel筋かい表.Width
        Panel筋かい表.Top = main_bord.Top

        GroupBox54.Text = Messages.BraceTableTitleDiagram

        ' White backgrounds, because the labels show plain numbers here rather than colour
        ' swatches.
        Label筋かい数１.BackColor = Color.White
        Label筋かい数２.BackColor = Color.White
        Label筋かい数３.BackColor = Color.White
        Label筋かい数４.BackColor = Color.White

        ' These values are the stored tallies. Call CountBraceTypes first if the CAD data has
        ' changed.
        Label筋かい数１.Text = SharedState.KataSujiHonsu(0)
        Label筋かい数２.Text = SharedState.KataSujiHonsu(1)
        Label筋かい数３.Text = SharedState.KataSujiHonsu(2)
        Label筋かい数４.Text = SharedState.KataSujiHonsu(3)


        ' The labels are narrowed and moved right (46 + 32 = 78) so the lines drawn between x 21
        ' and 33 stay to their left.
        Label筋かい数１.Left = 46
        Label筋かい数２.Left = 46
        Label筋かい数３.Left = 46
        Label筋かい数４.Left = 46

        Label筋かい数１.Width = 32
        Label筋かい数２.Width = 32
        Label筋かい数３.Width = 32
        Label筋かい数４.Width = 32


        ' LineShape9 to LineShape11 form an upward triangle: base from (21,42) to (33,42) and apex
        ' at (27,31).
        LineShape9.X1 = 21
        LineShape9.X2 = 27

        LineShape9.Y1 = 42
        LineShape9.Y2 = 31

        LineShape10.X1 = 21
        LineShape10.X2 = 33
        LineShape10.Y1 = 42
        LineShape10.Y2 = 42

        LineShape11.X1 = 27
        LineShape11.X2 = 33
        LineShape11.Y1 = 31
        LineShape11.Y2 = 42


        ' LineShape12 to LineShape14 form a downward triangle: base from (21,47) to (33,47) and
        ' apex at (27,58).
        LineShape12.X1 = 21
        LineShape12.X2 = 33
        LineShape12.Y1 = 47
        LineShape12.Y2 = 47

        LineShape13.X1 = 21
        LineShape13.X2 = 27
        LineShape13.Y1 = 47
        LineShape13.Y2 = 58

        LineShape14.X1 = 33
        LineShape14.X2 = 27
        LineShape14.Y1 = 47
        LineShape14.Y2 = 58


        GroupBox54.Visible = True

    End Sub

    ''' <summary>
    ''' Diagram layout for sub_bord, with the Label筋かい階 labels shown and the triangles pointing
    ''' sideways; the count labels keep their current text.
    ''' </summary>
    Private Sub ShowSubBorderBraceDiagram()

        GroupBox54.Visible = False

        Label筋かい階１.Visible = True
        Label筋かい階２.Visible = True
        Label筋かい階３.Visible = True
        Label筋かい階４.Visible = True

        LineShape3.Visible = True
        LineShape4.Visible = True
        LineShape5.Visible = True
        LineShape6.Visible = True
        LineShape7.Visible = True
        LineShape8.Visible = True
        LineShape9.Visible = True
        LineShape10.Visible = True
        LineShape11.Visible = True
        LineShape12.Visible = True
        LineShape13.Visible = True
        LineShape14.Visible = True


        Panel筋かい表.Height = 90
        GroupBox54.Height = 79

        ' Same right-alignment rule as in the main layouts, but measured against sub_bord.
        Panel筋かい表.Left = sub_bord.Left + sub_bord.Width - Panel筋かい表.Width
        Panel筋かい表.Top = sub_bord.Top

        GroupBox54.Text = Messages.BraceTableTitleDiagram
        Label筋かい数１.BackColor = Color.White
        Label筋かい数２.BackColor = Color.White
        Label筋かい数３.BackColor = Color.White
        Label筋かい数４.BackColor = Color.White

        Label筋かい数１.Left = 46
        Label筋かい数２.Left = 46
        Label筋かい数３.Left = 46
        Label筋かい数４.Left = 46

        Label筋かい数１.Width = 32
        Label筋かい数２.Width = 32
        Label筋かい数３.Width = 32
        Label筋かい数４.Width = 32


        ' LineShape9 to LineShape11 form a right-pointing triangle: a vertical side at x 21 from y
        ' 29 to 41, and a tip at (33,35).
        LineShape9.X1 = 21
        LineShape9.X2 = 21

        LineShape9.Y1 = 29
        LineShape9.Y2 = 41

        LineShape10.X1 = 21
        LineShape10.X2 = 33
        LineShape10.Y1 = 41
        LineShape10.Y2 = 35

        LineShape11.X1 = 21
        LineShape11.X2 = 33
        LineShape11.Y1 = 29
        LineShape11.Y2 = 35

        ' LineShape12 to LineShape14 form a left-pointing triangle: a vertical side at x 33 from y
        ' 43 to 55, and a tip at (21,49).
        LineShape12.X1 = 21
        LineShape12.X2 = 33
        LineShape12.Y1 = 49
        LineShape12.Y2 = 43

        LineShape13.X1 = 21
        LineShape13.X2 = 33
        LineShape13.Y1 = 49
        LineShape13.Y2 = 55

        LineShape14.X1 = 33
        LineShape14.X2 = 33
        LineShape14.Y1 = 43
        LineShape14.Y2 = 55

        GroupBox54.Visible = True

    End Sub

    ''' <summary>
    ''' Counts CadData rows into four slots. Only rows whose column 0 is 4 and whose column 12
    ''' equals AxisDisplay are counted. Column 8 chooses the slot pair and column 13 chooses the
    ''' slot within the pair.
    ''' </summary>
    Private Sub CountBraceTypes()


        ' Counters are zeroed on every call, so each run starts a fresh count. With LineCount 0
        ' the loop is skipped and every label shows 0.
        SharedState.KataSujiHonsu(0) = 0
        SharedState.KataSujiHonsu(1) = 0
        SharedState.KataSujiHonsu(2) = 0
        SharedState.KataSujiHonsu(3) = 0

        ' Rows are read from index 1 up to LineCount inclusive; row 0 is never examined.
        For i = 1 To SharedState.LineCount

            ' A column 8 value of 1 feeds slots 2 and 3; a value of 2 (below) feeds slots 0 and 1.
            ' Any other value is ignored.
            If SharedState.CadData(i, 8) = 1 And SharedState.CadData(i, 0) = 4 Then

                ' When AxisDisplay is 1, only rows whose column 12 is 1 are counted; when it is 2,
                ' only rows with 2 are counted. Any other AxisDisplay value counts nothing.
                If SharedState.AxisDisplay = 1 Then

                    ' Column 13 values 1, 4 or 7 go to the lower slot of the pair and 2, 5 or 8 go
                    ' to the upper one. Any other value, such as 3, is skipped.
                    If (SharedState.CadData(i, 13) = 1) Or (SharedState.CadData(i, 13) = 4) Or (SharedState.CadData(i, 13) = 7) Then
                        If SharedState.CadData(i, 12) = 1 Then
                            SharedState.KataSujiHonsu(2) = SharedState.KataSujiHonsu(2) + 1
                        End If
                    ElseIf (SharedState.CadData(i, 13) = 2) Or (SharedState.CadData(i, 13) = 5) Or (SharedState.CadData(i, 13) = 8) Then
                        If SharedState.CadData(i, 12) = 1 Then
                            SharedState.KataSujiHonsu(3) = SharedState.KataSujiHonsu(3) + 1
                        End If
                    End If

                ElseIf SharedState.AxisDisplay = 2 Then

                    If (SharedState.CadData(i, 13) = 1) Or (SharedState.CadData(i, 13) = 4) Or (SharedState.CadData(i, 13) = 7) Then
                        If SharedState.CadData(i, 12) = 2 Then
                            SharedState.KataSujiHonsu(2) = SharedState.KataSujiHonsu(2) + 1
                        End If
                    ElseIf (SharedState.CadData(i, 13) = 2) Or (SharedState.CadData(i, 13) = 5) Or (SharedState.CadData(i, 13) = 8) Then
                        If SharedState.CadData(i, 12) = 2 Then
                            SharedState.KataSujiHonsu(3) = SharedState.KataSujiHonsu(3) + 1
                        End If
                    End If

                End If

            ElseIf SharedState.CadData(i, 8) = 2 And SharedState.CadData(i, 0) = 4 Then

                ' Example: column 0 = 4, column 8 = 2, column 13 = 5, column 12 = 1, with
                ' AxisDisplay 1, adds one to KataSujiHonsu(1).
                If SharedState.AxisDisplay = 1 Then

                    If (SharedState.CadData(i, 13) = 1) Or (SharedState.CadData(i, 13) = 4) Or (SharedState.CadData(i, 13) = 7) Then
                        If SharedState.CadData(i, 12) = 1 Then
                            SharedState.KataSujiHonsu(0) = SharedState.KataSujiHonsu(0) + 1
                        End If
                    ElseIf (SharedState.CadData(i, 13) = 2) Or (SharedState.CadData(i, 13) = 5) Or (SharedState.CadData(i, 13) = 8) Then
                        If SharedState.CadData(i, 12) = 1 Then
                            SharedState.KataSujiHonsu(1) = SharedState.KataSujiHonsu(1) + 1
                        End If
                    End If

                ElseIf SharedState.AxisDisplay = 2 Then

                    If (SharedState.CadData(i, 13) = 1) Or (SharedState.CadData(i, 13) = 4) Or (SharedState.CadData(i, 13) = 7) Then
                        If SharedState.CadData(i, 12) = 2 Then
                            SharedState.KataSujiHonsu(0) = SharedState.KataSujiHonsu(0) + 1
                        End If
                    ElseIf (SharedState.CadData(i, 13) = 2) Or (SharedState.CadData(i, 13) = 5) Or (SharedState.CadData(i, 13) = 8) Then
                        If SharedState.CadData(i, 12) = 2 Then
                            SharedState.KataSujiHonsu(1) = SharedState.KataSujiHonsu(1) + 1
                        End If
                    End If

                End If

            End If

        Next

        ' The totals are written to the labels directly, whichever layout is showing at the time.
        Label筋かい数１.Text = CStr(SharedState.KataSujiHonsu(0))
        Label筋かい数２.Text = CStr(SharedState.KataSujiHonsu(1))
        Label筋かい数３.Text = CStr(SharedState.KataSujiHonsu(2))
        Label筋かい数４.Text = CStr(SharedState.KataSujiHonsu(3))


    End Sub

    ''' <summary>
    ''' Full recalculation: applies the form inputs, processes the CAD data, then runs the floor and
    ''' wall calculations, in that fixed order.
    ''' </summary>
    Private Sub RefreshAll()
        Cursor.Current = Cursors.WaitCursor

        ' Stays True for the span of the four calls below.
        _isCalculating = True
        ApplyFormInputs()
        ProcessCadData()

        CalculateFloorDiagnosis()
        CalculateWallDiagnosis()

        ' Reset only after all four calls have returned.
        _isCalculating = False
        _hasPendingChanges = False

        ' Copies SharedState.HozonCHK into all six ExtraFlag fields, so every one matches it after
        ' a refresh.
        SharedState.ExtraFlagA = SharedState.HozonCHK
        SharedState.ExtraFlagB = SharedState.HozonCHK
        SharedState.ExtraFlagC = SharedState.HozonCHK
        SharedState.ExtraFlagD = SharedState.HozonCHK
        SharedState.ExtraFlagE = SharedState.HozonCHK
        SharedState.ExtraFlagF = SharedState.HozonCHK

        ' Restores the normal cursor that was replaced by the wait cursor at the start.
        Cursor.Current = Cursors.Default
    End Sub

End Class
End Namespace
