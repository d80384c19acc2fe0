' Prepares a results window whose content depends on the mode value in KekkaFormChk, which is read
' once when the form loads. Mode 0 runs the joint calculation in a fixed order, unless a flag
' records that it already succeeded: it clears the result arrays, builds the tables, then works
' through the Y, X and diagonal grids while updating the progress controls on maincad. It then
' sizes the drawing area from the result counts, restores or derives the window geometry, and
' counts and draws the results. Mode 3 shows a fixed-size sheet. Modes 4, 5 and 10 fill a paged
' list for the floor chosen by Kaisu.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class SetugoKekka
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set False when this load ran the calculation and True when the calculation was passed over
    ''' because SetugoKekkaKeisanCHK was already True.
    ''' </summary>
    Private _calcSkipped As Boolean
    ''' <summary>
    ''' Reset to 1 each time a paged list mode loads, before the list is filled.
    ''' </summary>
    Private _pageIndex As Integer

    Private Sub OnSetugoKekkaLoad(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        ' With this in effect, a failing statement is passed over and the next one runs, so the
        ' load always reaches the end; the calculation is marked done only if no step failed.
        On Error Resume Next
        ' Errors raised before the Err.Clear further down are wiped by that call, so only errors
        ' from the clearing and calculation steps can set this.
        Dim calcFailed As Boolean = False

        maincad.Timer2.Enabled = False

        SetugoKekkaFormChk = True

        PictureBox1.BackColor = Color.White

        ' Modes other than 0 keep this position; mode 0 moves the checkbox to 63 further down.
        Check接合.Top = 78

        If KekkaFormChk = 0 Then
            Text = 接合計算結果()

            If Kaidate = 0 Then
                Radio２階.Enabled = False
            End If

            GroupBox16.Height = 59
            Radio３階.Visible = False
            Check接合.Visible = True

            Check接合.Top = 63
            If Kaidate = 1 Then
                Button２階からの補正.Visible = True
            End If

            Button２階からの補正.Top = 117

            If SetugoSiyoChk = True Then
                Check接合.Checked = True
                Check接合.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
                ToolTip1.SetToolTip(Check接合, Check接合説明())
            Else
                Check接合.Checked = False
                Check接合.BackColor = System.Drawing.Color.FromKnownColor(KnownColor.Control)
                ToolTip1.SetToolTip(Check接合, Check接合説明使用不可())
            End If

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            ' When a run succeeds, the flag is set True at the end of the load, so a later load of
            ' mode 0 redraws the stored results without recalculating. A failed run leaves the
            ' flag False, so the next load tries again.
            If SetugoKekkaKeisanCHK = False Then
                Err.Clear()

                ' Both bounds are inclusive, so each of the nine arrays has 53 by 53 entries reset
                ' before the new results are written.
                For i = 0 To 52
                    For j = 0 To 52
                        SetugoKekka1(i, j) = ""
                        SetugoKekka2(i, j) = ""
                        Table3Result1(i, j) = ""
                        Table3Result2(i, j) = ""
                        ToshiHasira(i, j) = ""
                        SumiHashira1(i, j) = ""
                        SumiHashira2(i, j) = ""
                        SetugoSiyo1(i, j) = ""
                        SetugoSiyo2(i, j) = ""
                    Next
                Next

                ' Each progress value and label is set after the step before it has finished, so
                ' the bar moves through 10, 20, 40, 60, 80 and 100 as the steps complete.
                maincad.ProgressBar進捗.Value = 10
                BuildSetugoTables()
                maincad.Label進捗.Text = 接合計算中メッセージ()
                maincad.ProgressBar進捗.Value = 20

                ' Lets the window repaint so the progress change shows before the next long step
                ' starts.
                Application.DoEvents()

                CalculateYGridJoints()
                maincad.Label進捗.Text = 補正中()
                maincad.ProgressBar進捗.Value = 40

                Application.DoEvents()

                CalculateXGridJoints()
                maincad.Label進捗.Text = 壁長さ中メッセージ()
                maincad.ProgressBar進捗.Value = 60

                Application.DoEvents()

                CalculateDiagonalGridJoints()
                maincad.Label進捗.Text = 軸組み中メッセージ()
                maincad.ProgressBar進捗.Value = 80

                Application.DoEvents()


                maincad.ProgressBar進捗.Value = 100

                ' Any error that Err still holds after the Err.Clear above marks the whole run as
                ' failed, even though the later steps still ran.
                If Err.Number <> 0 Then calcFailed = True

                _calcSkipped = False

            Else
                _calcSkipped = True
            End If

            ' Below 16 columns the width stays at 780, which equals 100 + (14 + 2) * 40. At 20
            ' columns it becomes 100 + 22 * 40 = 980.
            If HyoList1Count < 16 Then
                PictureBox1.Width = 780
            Else
                PictureBox1.Width = 100 + (HyoList1Count + 2) * 40
            End If

            ' For example, 10 rows give 67 + 11 * 34 + 17 + 40 = 498.
            PictureBox1.Height = 67 + (HyoList2Count + 1) * 34 + 17 + 40

            ' A nonzero first entry restores a saved window state. Otherwise, entries 1 to 4
            ' supply width, height, left and top, and a zero in any of them means that value is
            ' derived instead.
            If SetugoKekkaGamen(0) = 0 Then

                If SetugoKekkaGamen(1) = 0 Then
                    ' The window is the picture width plus 65 when that fits inside maincad. For
                    ' example, a 980 picture gives a 1045 window; if it does not fit, the window
                    ' is capped at maincad's width minus 10.
                    If (PictureBox1.Width + 65) < maincad.Width Then
                        Me.Width = PictureBox1.Width + 65
                    Else
                        Me.Width = maincad.Width - 10
                    End If

                Else
                    Me.Width = SetugoKekkaGamen(1)
                End If

                If SetugoKekkaGamen(2) = 0 Then
                    If (PictureBox1.Height + 60) < maincad.Height Then
                        Me.Height = PictureBox1.Height + 60
                    Else
                        Me.Height = maincad.Height - 10
                    End If

                Else
                    Me.Height = SetugoKekkaGamen(2)
                End If

                If SetugoKekkaGamen(3) = 0 Then
                    Me.Left = maincad.Left + 10
                Else
                    Me.Left = SetugoKekkaGamen(3)
                End If

                If SetugoKekkaGamen(4) = 0 Then
                    Me.Top = maincad.Top + 10
                Else
                    Me.Top = SetugoKekkaGamen(4)
                End If
            Else
                WindowState = CInt(SetugoKekkaGamen(0))

            End If


            maincad.Panel進捗.Visible = False


            ' When the calculation was passed over, calcFailed is still False, so a flag that was
            ' already True stays True.
            SetugoKekkaKeisanCHK = Not calcFailed


            System.Windows.Forms.Cursor.Current = Cursors.Default

            ' The first floor is selected and FloorDisplay is set to 0 before counting and
            ' drawing, so the first drawing after a load is always for floor index 0.
            Radio１階.Checked = True
            Radio１階.FlatStyle = FlatStyle.Popup
            FloorDisplay = 0

            CountJoinResults()
            DrawJointResults()

        ElseIf KekkaFormChk = 3 Then

            Width = 605
            Height = 555

            Panel1.Width = Me.Width - 28

            ' Centres the form horizontally on maincad. For example, a maincad width of 1205
            ' places the form 300 pixels in from maincad's left edge.
            Left = Int(maincad.Left + (maincad.Width - Width) / 2)
            Top = maincad.Top + 70

            Text = 接合壁面倍率()

            GroupBox16.Visible = False

            DrawInspectionSheet()

        ElseIf KekkaFormChk = 4 Or KekkaFormChk = 5 Then

            Me.Width = 826
            Me.Height = maincad.Height - 20

            Me.Left = maincad.Left + 15
            Me.Top = maincad.Top + 10

            Text = 結果表印刷()
            GroupBox1.Visible = True

            ' Kaisu values 1, 2 and 3 select FloorDisplay 0, 1 and 2. Any other value leaves the
            ' radio buttons and FloorDisplay as they were.
            If Kaisu = 1 Then
                Radio１階.Checked = True
                Radio１階.FlatStyle = FlatStyle.Popup
                FloorDisplay = 0
            ElseIf Kaisu = 2 Then
                Radio２階.Checked = True
                Radio２階.FlatStyle = FlatStyle.Popup
                FloorDisplay = 1
            ElseIf Kaisu = 3 Then
                Radio３階.Checked = True
                Radio３階.FlatStyle = FlatStyle.Popup
                FloorDisplay = 2
            End If

            Panel1.HorizontalScroll.Value = 0
            Panel1.VerticalScroll.Value = 0

            _pageIndex = 1

            PopulateResultList()


            ' Paging is enabled only when the list holds more than 20 items. Mode 10 below uses 15
            ' instead.
            If ListBox4.Items.Count <= 20 Then
                Button前頁.Enabled = False
                Button次頁.Enabled = False
            Else
                Button前頁.Enabled = True
                Button次頁.Enabled = True
            End If

            Panel1.AutoScrollPosition = New System.Drawing.Point(0, 0)

            DrawResultSheet()

            ' The area checks below run after this block, so a floor with zero total area is
            ' disabled even when Kaidate would enable it.
            Select Case Kaidate
                Case 0
                    Radio２階.Enabled = False
                    Radio３階.Enabled = False
                Case 1
                    Radio２階.Enabled = True
                    Radio３階.Enabled = False
                Case 2
                    Radio２階.Enabled = True
                    Radio３階.Enabled = True
            End Select

            If SumYukaMenseki(1) = 0 Then
                Radio１階.Enabled = False
            End If

            If SumYukaMenseki(2) = 0 Then
                Radio２階.Enabled = False
            End If

            If SumYukaMenseki(3) = 0 Then
                Radio３階.Enabled = False
            End If

        ElseIf KekkaFormChk = 10 Then

            Me.Width = 826
            Me.Height = maincad.Height - 20

            Me.Left = maincad.Left + 15
            Me.Top = maincad.Top + 10

            Text = 耐震設計支援一覧()
            GroupBox1.Visible = True

            If Kaisu = 1 Then
                Radio１階.Checked = True
                Radio１階.FlatStyle = FlatStyle.Popup
                FloorDisplay = 0
            ElseIf Kaisu = 2 Then
                Radio２階.Checked = True
                Radio２階.FlatStyle = FlatStyle.Popup
                FloorDisplay = 1
            ElseIf Kaisu = 3 Then
                Radio３階.Checked = True
                Radio３階.FlatStyle = FlatStyle.Popup
                FloorDisplay = 2
            End If

            Panel1.HorizontalScroll.Value = 0
            Panel1.VerticalScroll.Value = 0

            _pageIndex = 1

            FillWallList()

            ' Same paging rule as modes 4 and 5, but with a limit of 15 items.
            If ListBox4.Items.Count <= 15 Then
                Button前頁.Enabled = False
                Button次頁.Enabled = False
            Else
                Button前頁.Enabled = True
                Button次頁.Enabled = True
            End If


            Panel1.AutoScrollPosition = New System.Drawing.Point(0, 0)

            DrawReport()

            Select Case Kaidate
                Case 0
                    Radio２階.Enabled = False
                    Radio３階.Enabled = False
                Case 1
                    Radio２階.Enabled = True
                    Radio３階.Enabled = False
                Case 2
                    Radio２階.Enabled = True
                    Radio３階.Enabled = True
            End Select

            If SumYukaMenseki(1) = 0 Then
                Radio１階.Enabled = False
            End If

            If SumYukaMenseki(2) = 0 Then
                Radio２階.Enabled = False
            End If

            If SumYukaMenseki(3) = 0 Then
                Radio３階.Enabled = False
            End If

        End If

        ' Runs in every mode, so the picture box takes focus once loading ends.
        PictureBox1.Select()

    End Sub

End Class
End Namespace
