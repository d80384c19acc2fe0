' Provides a small dialog with two layouts, chosen by FromZokuseiHensyu1 when the form loads. Mode
' 1 asks for an X/Y move amount, confirms it and applies it to the drawing through GentenIDOALL.
' Mode 3 is a five-field adding calculator shown beside AttributeEditForm. While the dialog is
' open, ZokuseiHensyu1FormChk is set and maincad's Timer2 is stopped. On close, the mode decides
' which window gets control back and whether maincad's menus, panels and timer are restored.
Imports StructuralCalc

Namespace TaiChk6
Public Class zokuseihensyu1

    ''' <summary>
    ''' One-shot flag raised when a text box gains focus while a mouse button is down. The next
    ''' MouseDown on a text box consumes it to repeat the select-all.
    ''' </summary>
    Dim FormMouseSet As Boolean = False
    Dim 基準点情報変更の備考欄書込中チェック As Boolean

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    ''' <summary>
    ''' Turns Enter into Tab so Enter moves between fields. Mode 3 sets KeyPreview, so this
    ''' form-level handler sees keys typed into the text boxes there.
    ''' </summary>
    Private Sub zokuseiETC_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            e.Handled = True
            SendKeys.Send(Messages.TabKey)
        End If
    End Sub

    ''' <summary>
    ''' Places the form 75 pixels from maincad's corner first, so every mode starts from a known
    ''' position before the mode-specific layout below.
    ''' </summary>
    Private Sub 基準点情報変更(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '表示位置を微調整
        Me.TopMost = True
        Me.Top = maincad.Top + 75
        Me.Left = maincad.Left + 75

        ZokuseiHensyu1FormChk = True

        maincad.Timer2.Enabled = False

        Select Case FromZokuseiHensyu1
            Case 1
                '元点操作で呼ばれている場合
                If KoFormSettei(8, 0) = 0 Then
                    Me.Left = maincad.Left + 75
                Else
                    Me.Left = KoFormSettei(8, 0)
                End If
                If KoFormSettei(8, 1) = 0 Then
                    Me.Top = maincad.Top + 75
                Else
                    Me.Top = KoFormSettei(8, 1)
                End If

                Me.Text = Messages.Gentenheirtsm
                Me.Width = 271
                Me.Height = 120
                ' Checks the window against the screen area held in HyojiGamenW/HyojiGamenH. If
                ' any edge is off screen, both the saved position and the window fall back to the
                ' default. For example, Left 1900 with width 271 on a 2000-wide area gives 2171,
                ' so it is reset.
                If HyojiGamenW < Width + Left Or HyojiGamenH < Height + Top Or Left < 0 Or Top < 0 Then
                    KoFormSettei(8, 0) = 0
                    Me.Left = maincad.Left + 75
                    KoFormSettei(8, 1) = 0
                    Me.Top = maincad.Top + 75
                End If
                ButtonＯＫ.Left = 172
                ButtonＯＫ.Top = 10
                Buttonキャンセル.Left = 172
                Buttonキャンセル.Top = 35
                Button図示.Left = 172
                Button図示.Top = 60
                Button図示.Text = Messages.Zokuseihensyu4
                Group移動量.Left = 8
                Group移動量.Top = 4
                Group移動量.Visible = True

                '前回の移動量を移動量Ｘ及び移動量Ｙに入力
                If GenTenSousaCHK = True Then
                    GenTenSousaCHK = False
                End If
                Text移動Ｘ.Text = GenTenSousaX
                Text移動Ｙ.Text = GenTenSousaY
            Case 2

            Case 3
                'ＣＡＤ上で計算ボタンが押された場合

                KeyPreview = True
                Me.Text = Messages.Zokuseihensyu3
                Me.Width = 175
                Me.Height = 185
                ' Mode 3 docks 10 pixels to the right of AttributeEditForm, aligned with its top
                ' edge.
                Me.Left = AttributeEditForm.Left + AttributeEditForm.Width + 10
                Me.Top = AttributeEditForm.Top
                Group計算.Visible = True
                Group計算.Left = 8
                Group計算.Top = 4

                TopMost = True
        End Select
    End Sub
    Private Sub 基準点情報変更_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim HZKMSG As String

        HZKMSG = ""

        ' Mode 3 only hands control back to AttributeEditForm. The maincad controls are restored
        ' only in other modes, because only that path re-enables them here.
        If FromZokuseiHensyu1 = 3 Then
            ZokuseiHensyu1FormChk = False
            ZokuseiHensyuFormChk = True
            AttributeEditForm.BringToFront()
        Else
            maincad.ファイルToolStripMenuItem.Enabled = True
            If KOJIFOLDACount > 0 Then
                maincad.読込履歴ToolStripMenuItem.Enabled = True
            End If
            maincad.編集ToolStripMenuItem.Enabled = True
            maincad.表示ToolStripMenuItem.Enabled = True
            maincad.環境設定ToolStripMenuItem.Enabled = True
            maincad.ヘルプToolStripMenuItem.Enabled = True
            ' Lets pending messages run between enabling the menus and enabling the panels and the
            ' drawing board.
            Call Application.DoEvents()
            maincad.Panel入力状態.Enabled = True
            maincad.GroupBox1.Enabled = True
            maincad.GroupBox2.Enabled = True
            maincad.ToolStrip1.Enabled = True
            maincad.main_bord.Enabled = True

            If FromZokuseiHensyu1 = 1 And GenTenSousaCHK = True Then

            End If

            ZokuseiHensyu1FormChk = False

            '位置条件を記憶
            If FromZokuseiHensyu1 = 1 Then
                '位置を記録
                KoFormSettei(8, 0) = Left
                KoFormSettei(8, 1) = Top
            End If
            ' Timer2 was stopped on Load, so it is restarted only when JidoHozonChk is set.
            If JidoHozonChk = True Then
                maincad.Timer2.Enabled = True
            Else
                maincad.Timer2.Enabled = False
            End If

            maincad.GamenSaihyoji()
        End If
    End Sub
    ''' <summary>
    ''' Sets HozonCHK and runs GentenIDOALL to apply the move. It then enables the 前に戻す menu item so
    ''' the change can be taken back.
    ''' </summary>
    Private Sub 基準点情報変更_Button備考()
        '図面へ反映
        HozonCHK = True
        基準点情報変更の備考欄書込中チェック = True
        GentenIDOALL()
        maincad.前に戻すToolStripMenuItem.Enabled = True
    End Sub
    Private Sub zokuseikihon_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text移動Ｙ.KeyPress, Text移動Ｘ.KeyPress, Text基準Ｙ.KeyPress, Text基準Ｘ.KeyPress, Text計算1.KeyPress, Text計算5.KeyPress, Text計算4.KeyPress, Text計算3.KeyPress, Text計算2.KeyPress, Text合計.KeyPress

        ' Characters from ZeroKey to EmKey pass, plus minus, plus, period and backspace. Other
        ' keys are swallowed. Pasted text is not filtered, so later code reads the fields with
        ' Val, which stops at the first non-numeric character.
        If e.KeyChar < Messages.ZeroKey Or e.KeyChar > Messages.EmKey Then
            'マイナス記号及び小数点を有効とする
            If e.KeyChar = Messages.MinusKey Then
            ElseIf e.KeyChar = Messages.PlusKey Then
            ElseIf e.KeyChar = Messages.Piriod Then
            ElseIf e.KeyChar = ControlChars.Back Then
            Else
                'それ以外の場合無効
                e.Handled = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' The button Tag chooses the action: 0 applies the move, 1 stops Timer1 and clears
    ''' GentenIDOChk, and 2 flags the on-drawing operation. Every path ends in Close, except a
    ''' rejected amount or a No answer.
    ''' </summary>
    Private Sub 基準点情報変更_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Buttonキャンセル.Click, ButtonＯＫ.Click, Button図示.Click

        '⇛ボタン入力が行われた場合の処理

        If FromZokuseiHensyu1 <> 0 Then
            If FromZokuseiHensyu1 = 1 Then
                If sender.Tag = 1 Then
                    GentenIDOChk = False
                    maincad.Timer1.Enabled = False

                ElseIf sender.tag = 2 Then
                    '一座標基準点⇛元点操作ボタン押下により図面上にて座標操作方法選択
                    GenTenSousaCHK = True
                    maincad.ToolStripStatusLabel1.Text = Messages.GenTenstslhj
                    maincad.ToolStripStatusLabel2.Text = Messages.Zokuseihensyu2
                ElseIf sender.Tag = 0 Then
                    '移動量をチェック
                    If Math.Abs(Val(Text移動Ｘ.Text)) > 15000 Or Math.Abs(Val(Text移動Ｙ.Text)) > 15000 Then
                        MessageBox.Show(Messages.Zokuseihensyumsg1, Messages.TheMseg001, _
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    Else
                        ' Truncates toward zero to one decimal. For example, 12.37 becomes 123.7,
                        ' then 123, then 12.3, and -12.37 becomes -12.3. The amount itself has no
                        ' rounding up.
                        GentenIDOX = Fix(Val(Text移動Ｘ.Text) * 10) / 10
                        GentenIDOY = Fix(Val(Text移動Ｙ.Text) * 10) / 10
                    End If
                    Dim ido As String() = {Messages.GentenYoteinituki, Text移動Ｘ.Text, Messages.GentenYoteiutosikos, Text移動Ｙ.Text, Messages.GentenYoteikaikaunokusa}
                    ' Defaults to No so an accidental Enter does not move the drawing.
                    If MessageBox.Show(String.Concat(ido), Messages.GentenIDOPM, _
                    MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                    MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                        '"いいえ"ボタンがクリックされたとき
                        Exit Sub
                    End If


                    ' A zero move in both axes skips the apply step and Timer1, but the form still
                    ' closes below.
                    If Not (GentenIDOX = 0 And GentenIDOY = 0) Then
                        maincad.Timer1.Enabled = True
                        maincad.Timer1.Interval = 500
                        基準点情報変更_Button備考()

                        GentenIDOChk = True
                    End If
                End If
            ElseIf FromZokuseiHensyu1 = 2 Then

            End If
        End If

        System.Windows.Forms.Application.DoEvents()

        Me.Close()
    End Sub
    ''' <summary>
    ''' Each text box is identified by its Tag (1–4 for the point and move fields, 21–26 for the
    ''' calculator). An unlisted Tag selects nothing.
    ''' </summary>
    Private Sub 基準点情報変更_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text移動Ｙ.Enter, Text移動Ｘ.Enter, Text基準Ｙ.Enter, Text基準Ｘ.Enter, Text計算1.Enter, Text計算5.Enter, Text計算4.Enter, Text計算3.Enter, Text計算2.Enter, Text合計.Enter
        '⇛テキスト枠に移った場合にテキスト値を全選択
        If sender.tag = 1 Then
            Text基準Ｘ.SelectAll()
        ElseIf sender.tag = 2 Then
            Text基準Ｙ.SelectAll()

        ElseIf sender.tag = 3 Then
            Text移動Ｘ.SelectAll()
        ElseIf sender.tag = 4 Then
            Text移動Ｙ.SelectAll()

        ElseIf sender.tag = 21 Then
            Text計算1.SelectAll()
        ElseIf sender.tag = 22 Then
            Text計算2.SelectAll()
        ElseIf sender.tag = 23 Then
            Text計算3.SelectAll()
        ElseIf sender.tag = 24 Then
            Text計算4.SelectAll()
        ElseIf sender.tag = 25 Then
            Text計算5.SelectAll()
        ElseIf sender.tag = 26 Then
            Text合計.SelectAll()
        End If
        ' Enter fires before a click has set the caret. Recording a mouse-initiated focus lets
        ' MouseDown select the text again.
        If Control.MouseButtons <> MouseButtons.None Then
            FormMouseSet = True
        End If
    End Sub
    Private Sub 基準点情報変更_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Text移動Ｙ.MouseDown, Text移動Ｘ.MouseDown, Text基準Ｙ.MouseDown, Text基準Ｘ.MouseDown, Text計算1.MouseDown, Text計算5.MouseDown, Text計算4.MouseDown, Text計算3.MouseDown, Text計算2.MouseDown, Text合計.MouseDown

        '⇛テキスト枠がフォーカスされている場合にテキスト値を全選択
        If FormMouseSet = True Then
            If sender.tag = 1 Then
                Text基準Ｘ.SelectAll()
            ElseIf sender.tag = 2 Then
                Text基準Ｙ.SelectAll()

            ElseIf sender.tag = 3 Then
                Text移動Ｘ.SelectAll()
            ElseIf sender.tag = 4 Then
                Text移動Ｙ.SelectAll()

            ElseIf sender.tag = 21 Then
                Text計算1.SelectAll()
            ElseIf sender.tag = 22 Then
                Text計算2.SelectAll()
            ElseIf sender.tag = 23 Then
                Text計算3.SelectAll()
            ElseIf sender.tag = 24 Then
                Text計算4.SelectAll()
            ElseIf sender.tag = 25 Then
                Text計算5.SelectAll()
            ElseIf sender.tag = 26 Then
                Text合計.SelectAll()
            End If
            FormMouseSet = False
        End If
    End Sub
    Private Sub Text計算3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text計算1.TextChanged, Text計算2.TextChanged, Text計算3.TextChanged, Text計算4.TextChanged, Text計算5.TextChanged
        ' Val treats empty text as 0 and reads only the leading number. For example, "1.5", "2",
        ' "", "", "-0.5" totals 3. Every change in any of the five fields recomputes the total.
        Text合計.Text = Val(Text計算1.Text) + Val(Text計算2.Text) + Val(Text計算3.Text) + Val(Text計算4.Text) + Val(Text計算5.Text)
    End Sub
    Private Sub 基準点情報変更_Clear(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Buttonクリア.Click
        '⇛計算機能
        Text計算1.Text = ""
        Text計算2.Text = ""
        Text計算3.Text = ""
        Text計算4.Text = ""
        Text計算5.Text = ""
    End Sub
End Class
End Namespace
