' Handles clicks on the three floor radio buttons: it highlights the clicked one and redraws the
' form for the chosen floor. Which redraw runs depends on SharedState.KekkaFormChk: mode 0 counts
' and draws joint results, modes 4 and 5 rebuild a paged result list and sheet, and mode 10 also
' resizes the form and builds a wall list and report. Each branch stores the floor in
' SharedState.FloorDisplay before its fill and draw calls, so those calls read the new floor.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class SetugoKekka
    Inherits System.Windows.Forms.Form

    Private Sub FloorRadioChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Radio２階.Click, Radio１階.Click, Radio３階.Click

        ' All three buttons go back to Standard style first, so only the clicked one shows the
        ' Popup look.
        Radio１階.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio２階.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio３階.FlatStyle = Windows.Forms.FlatStyle.Standard

        ' Each button's Tag (0, 1 or 2) holds its floor index, and that index is compared with
        ' FloorDisplay.
        If sender.Tag = 0 Then Radio１階.FlatStyle = Windows.Forms.FlatStyle.Popup
        If sender.Tag = 1 Then Radio２階.FlatStyle = Windows.Forms.FlatStyle.Popup
        If sender.Tag = 2 Then Radio３階.FlatStyle = Windows.Forms.FlatStyle.Popup

        'ラジオボタンイベント
        '表示する階を変更

        If SharedState.KekkaFormChk = 0 Then
            ' Mode 0 has cases only for tags 0 and 1.
            Select Case sender.Tag
                Case 0
                    ' The handler stops if the clicked button is not checked, so nothing is
                    ' redrawn in that case.
                    If Radio１階.Checked = False Then Exit Sub
                    Panel1.HorizontalScroll.Value = 0 : Panel1.VerticalScroll.Value = 0
                    ' The correction button stays visible on the first floor only when Kaidate is
                    ' 1.
                    SharedState.FloorDisplay = 0 : If SharedState.Kaidate = 1 Then Button２階からの補正.Visible = True
                Case 1
                    If Radio２階.Checked = False Then Exit Sub
                    Panel1.HorizontalScroll.Value = 0 : Panel1.VerticalScroll.Value = 0
                    SharedState.FloorDisplay = 1 : Button２階からの補正.Visible = False
            End Select

            Call CountJoinResults()
            Call DrawJointResults()

        ElseIf SharedState.KekkaFormChk = 4 Or SharedState.KekkaFormChk = 5 Then

            Select Case sender.Tag
                Case 0
                    If Radio１階.Checked = False Then Exit Sub
                    Panel1.HorizontalScroll.Value = 0 : Panel1.VerticalScroll.Value = 0
                    SharedState.FloorDisplay = 0
                Case 1
                    If Radio２階.Checked = False Then Exit Sub
                    Panel1.HorizontalScroll.Value = 0 : Panel1.VerticalScroll.Value = 0
                    SharedState.FloorDisplay = 1
                Case 2
                    If Radio３階.Checked = False Then Exit Sub
                    Panel1.HorizontalScroll.Value = 0 : Panel1.VerticalScroll.Value = 0
                    SharedState.FloorDisplay = 2
            End Select

            ' Paging starts again at page 1 for the new floor's list.
            _pageIndex = 1
            Call PopulateResultList()

            ' The paging buttons are enabled only when the list has more than 20 items. For
            ' example, 20 items disables both buttons, and 21 items enables them.
            If ListBox4.Items.Count <= 20 Then
                Button前頁.Enabled = False
                Button次頁.Enabled = False
            Else
                Button前頁.Enabled = True
                Button次頁.Enabled = True
            End If
            Panel1.AutoScrollPosition = New System.Drawing.Point(0, 0)
            Call DrawResultSheet()

        ElseIf SharedState.KekkaFormChk = 10 Then

            ' The form is sized and placed from maincad's current bounds each time this runs.
            Me.Width = 826
            Me.Height = maincad.Height - 20
            Me.Left = maincad.Left + 15
            Me.Top = maincad.Top + 10
            Me.Text = Messages.lwx()
            GroupBox1.Visible = True

            Select Case sender.Tag
                Case 0
                    If Radio１階.Checked = False Then Exit Sub
                    SharedState.FloorDisplay = 0
                Case 1
                    If Radio２階.Checked = False Then Exit Sub
                    SharedState.FloorDisplay = 1
                Case 2
                    If Radio３階.Checked = False Then Exit Sub
                    SharedState.FloorDisplay = 2
            End Select

            Panel1.HorizontalScroll.Value = 0
            Panel1.VerticalScroll.Value = 0

            _pageIndex = 1
            Call FillWallList()

            ' Here the paging threshold is 18 items, not 20.
            If ListBox4.Items.Count <= 18 Then
                Button前頁.Enabled = False
                Button次頁.Enabled = False
            Else
                Button前頁.Enabled = True
                Button次頁.Enabled = True
            End If
            Panel1.AutoScrollPosition = New System.Drawing.Point(0, 0)
            Call DrawReport()

            ' Kaidate decides which upper floors can be chosen. For example, 1 enables the 2nd
            ' floor and disables the 3rd.
            Select Case SharedState.Kaidate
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

            ' SumYukaMenseki is indexed 1 to 3, unlike FloorDisplay's 0 to 2. A floor with zero
            ' total is disabled even if Kaidate enabled it.
            If SharedState.SumYukaMenseki(1) = 0 Then Radio１階.Enabled = False
            If SharedState.SumYukaMenseki(2) = 0 Then Radio２階.Enabled = False
            If SharedState.SumYukaMenseki(3) = 0 Then Radio３階.Enabled = False

        End If

        ' Focus moves to PictureBox1, away from the radio buttons.
        PictureBox1.Select()

    End Sub

End Class
End Namespace
