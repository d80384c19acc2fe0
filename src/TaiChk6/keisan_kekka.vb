' A results window for structural calculation. It shows two list views of result columns and radio
' buttons for choosing floors one to three. Loading it sizes and places the window, stops the main
' form's Timer2, sets SharedState.KeisanKekkaFormChk and sets the floor buttons from Kaisu,
' Kaidate and SumYukaMenseki. Closing it turns the main form's menus, panels and tools back on and
' resets the toolbar images with the current floor marked. It turns Timer2 back on only when
' JidoHozonChk is set, clears the flag and saves the window position in slot 7 of KoFormSettei for
' the next load.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class keisan_kekka
    Inherits System.Windows.Forms.Form

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox14 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox13 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox16 As System.Windows.Forms.GroupBox
    Friend WithEvents Radio３階 As System.Windows.Forms.RadioButton
    Friend WithEvents Radio２階 As System.Windows.Forms.RadioButton
    Friend WithEvents Radio１階 As System.Windows.Forms.RadioButton
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents ListView2 As System.Windows.Forms.ListView
    Friend WithEvents ListView3 As System.Windows.Forms.ListView
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents LineShape1 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ShapeContainer2 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents LineShape2 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents ListView4 As System.Windows.Forms.ListView
    Friend WithEvents ListView5 As System.Windows.Forms.ListView
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents ListView8 As System.Windows.Forms.ListView
    Friend WithEvents ListView9 As System.Windows.Forms.ListView
    Friend WithEvents ListView13 As System.Windows.Forms.ListView
    Friend WithEvents ListView12 As System.Windows.Forms.ListView
    Friend WithEvents ListView11 As System.Windows.Forms.ListView
    Friend WithEvents ListView10 As System.Windows.Forms.ListView
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents ListBox2 As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label

    ''' <summary>
    ''' Runs on Load. It turns off Timer2 for as long as this form is open, and
    ''' keisan_kekka_FormClosing decides whether it runs again.
    ''' </summary>
    Private Sub InitializeResultForm(sender As Object, e As EventArgs) Handles MyBase.Load
        maincad.Timer2.Enabled = False

        '2014/8/20

        If SharedState.TaiShindan = 1 Then
            ' Both branches give 738 by 511, so the TaiShindan value does not change the size
            ' here.
            Me.Width = 738
            Me.Height = 511
        Else
            Me.Width = 738
            Me.Height = 511
        End If

        ' A stored value of 0 means no saved position, so the form is centred over maincad. For
        ' example, maincad.Left 100 and Width 1000 give Int(100 + (1000 - 738) / 2) = 231. A
        ' maincad narrower than 738 near the screen edge can give a negative result, which is
        ' clamped to 0.
        If SharedState.KoFormSettei(7, 0) = 0 Then
            Me.Left = Int(maincad.Left + (maincad.Width - Me.Width) / 2)
            If Me.Left < 0 Then Me.Left = 0
        Else
            Me.Left = SharedState.KoFormSettei(7, 0)
        End If
        If SharedState.KoFormSettei(7, 1) = 0 Then
            ' With no saved top, the form sits 10 pixels below the top of maincad.
            Me.Top = maincad.Top + 10
        Else
            Me.Top = SharedState.KoFormSettei(7, 1)
        End If

        ' If the saved or computed position runs past the HyojiGamenW by HyojiGamenH area, or lies
        ' above or left of it, the saved values are cleared and the default placement is used. For
        ' example, with HyojiGamenW 1280, a saved Left of 600 gives 600 + 738 = 1338, which is
        ' over the limit, so the form is recentred.
        If SharedState.HyojiGamenW < Me.Width + Me.Left Or SharedState.HyojiGamenH < Me.Height + Me.Top Or Me.Left < 0 Or Me.Top < 0 Then
            SharedState.KoFormSettei(7, 0) = 0
            Me.Left = Int(maincad.Left + (maincad.Width - Me.Width) / 2)
            If Me.Left < 0 Then Me.Left = 0
            SharedState.KoFormSettei(7, 1) = 0
            Me.Top = maincad.Top + 10
        End If


        'リストビュー 柱
        ListView1.Items.Clear()
        ' Seven columns with empty header text. The first is 1 pixel wide, so its text is
        ' practically hidden, and the visible columns start with the second. ListView2 below gets
        ' the same layout.
        ListView1.Columns.Add("", 1, HorizontalAlignment.Right)
        ListView1.Columns.Add("", 50, HorizontalAlignment.Right)
        ListView1.Columns.Add("", 50, HorizontalAlignment.Left)
        ListView1.Columns.Add("", 44, HorizontalAlignment.Right)
        ListView1.Columns.Add("", 51, HorizontalAlignment.Right)
        ListView1.Columns.Add("", 51, HorizontalAlignment.Right)
        ListView1.Columns.Add("", 66, HorizontalAlignment.Right)


        'リストビュー 横架材
        ListView2.Items.Clear()
        ListView2.Columns.Add("", 1, HorizontalAlignment.Right)
        ListView2.Columns.Add("", 50, HorizontalAlignment.Right)
        ListView2.Columns.Add("", 50, HorizontalAlignment.Left)
        ListView2.Columns.Add("", 44, HorizontalAlignment.Right)
        ListView2.Columns.Add("", 51, HorizontalAlignment.Right)
        ListView2.Columns.Add("", 51, HorizontalAlignment.Right)
        ListView2.Columns.Add("", 66, HorizontalAlignment.Right)

        ' Set while this form is open, and set back to False in FormClosing.
        SharedState.KeisanKekkaFormChk = True

        ' Only a Kaisu of 1, 2 or 3 checks a button. Any other value leaves all three unchecked.
        If SharedState.Kaisu = 1 Then
            Radio１階.Checked = True
        End If

        If SharedState.Kaisu = 2 Then
            Radio２階.Checked = True
        End If

        If SharedState.Kaisu = 3 Then
            Radio３階.Checked = True
        End If

        '2013/12/18
        Select Case SharedState.Kaidate
            ' Kaidate 0 turns off floors 2 and 3, 1 turns off only floor 3, and 2 turns on both.
            ' Other values keep the designer's Enabled state, and floor 1 is not touched here.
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

        ' These checks come after the Kaidate switch so that a floor with zero total area stays
        ' disabled. If they came first, Kaidate 2 would turn floor 3 back on even when
        ' SumYukaMenseki(3) is 0.
        If SharedState.SumYukaMenseki(1) = 0 Then
            Radio１階.Enabled = False
        End If

        If SharedState.SumYukaMenseki(2) = 0 Then
            Radio２階.Enabled = False
        End If

        If SharedState.SumYukaMenseki(3) = 0 Then
            Radio３階.Enabled = False
        End If


        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Undoes the load-time state on the main form and stores where the user left this window.
    ''' </summary>
    Private Sub keisan_kekka_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Dim rr As String = ""

        maincad.ファイルToolStripMenuItem.Enabled = True
        ' The load-history menu is turned on only when KOJIFOLDACount is above zero.
        If SharedState.KOJIFOLDACount > 0 Then maincad.読込履歴ToolStripMenuItem.Enabled = True
        maincad.編集ToolStripMenuItem.Enabled = True
        maincad.表示ToolStripMenuItem.Enabled = True
        maincad.環境設定ToolStripMenuItem.Enabled = True
        maincad.ヘルプToolStripMenuItem.Enabled = True
        ' Processes pending window messages after the menus are turned on and before the panels
        ' and tools.
        Application.DoEvents()
        maincad.Panel入力状態.Enabled = True
        maincad.GroupBox1.Enabled = True
        maincad.GroupBox2.Enabled = True
        ' The floor frame panel is shown again only in wall input mode. Otherwise its visibility
        ' is left as it is.
        If maincad.RadioButton壁入力.Checked = True Then
            maincad.Panel上下階枠.Visible = True
        End If
        maincad.Button接合金物一覧.Enabled = True
        maincad.ToolStrip1.Enabled = True
        maincad.Panel座標面積.Enabled = True
        maincad.main_bord.Enabled = True
        maincad.TabControl1.Enabled = True
        SharedState.KeisanKekkaFormChk = False
        maincad.ToolStrip計算結果.Checked = False
        ' Every toolbar image is reset to its first variant. The Select below then gives only the
        ' current floor's button its second image and checked state, so a Kaisu outside 1 to 3
        ' leaves no floor button marked.
        maincad.ToolStrip概要.Image = My.Resources.Settei1
        maincad.ToolStrip１階.Image = My.Resources.Group1Image1
        maincad.ToolStrip２階.Image = My.Resources.Group2Image1
        maincad.ToolStrip３階.Image = My.Resources.Group3Image1
        maincad.ToolStrip計算結果.Image = My.Resources.keisan01
        maincad.ToolStripＸ方向軸組.Image = My.Resources.Xjiku1
        maincad.YAxisFrameButton.Image = My.Resources.Yjiku1
        maincad.ToolStrip斜め軸組.Image = My.Resources.Njiku1
        '2014/2/18
        Select Case SharedState.Kaisu
            Case 1
                maincad.ToolStrip１階.Checked = True
                maincad.ToolStrip１階.Image = My.Resources.Group1Image2
            Case 2
                maincad.ToolStrip２階.Checked = True
                maincad.ToolStrip２階.Image = My.Resources.Group2Image2
            Case 3
                maincad.ToolStrip３階.Checked = True
                maincad.ToolStrip３階.Image = My.Resources.Group3Image2
        End Select

        ' Auto-save timing resumes only when JidoHozonChk is set. This mirrors the load handler,
        ' which turns it off unconditionally.
        If SharedState.JidoHozonChk = True Then
            maincad.Timer2.Enabled = True
        Else
            maincad.Timer2.Enabled = False
        End If

        ' マウスでドラッグして動かしたフォーム位置の記録
        SharedState.KoFormSettei(7, 0) = Me.Left
        ' The load handler reads these values next time. A form closed exactly at Left 0 or Top 0
        ' stores 0, which the load handler treats as no saved position and places by default
        ' instead.
        SharedState.KoFormSettei(7, 1) = Me.Top

    End Sub
End Class
End Namespace
