' Event handlers for one partial form class. They highlight whichever wall or display radio button
' raised the event, enable or disable related controls when save or magnification options change,
' and refill the hardware text boxes with default texts. One handler validates three per-floor
' values and writes them into the shared CAD table. A private routine tallies, for each label in
' row 0 of SharedState.KanaITIRAN, how many cells in two result tables match it. The display
' handler also uses the class fields _isReady and _currentIndex, which are declared elsewhere in
' the class.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class kankyo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One handler serves all twenty wall radios. It runs whenever any of them changes state, in
    ''' either direction, and it decides which button to mark only from sender.Tag.
    ''' </summary>
    Private Sub UpdateWallRadioStyles(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Radio壁T.CheckedChanged, Radio壁S.CheckedChanged, Radio壁R.CheckedChanged, Radio壁Q.CheckedChanged, Radio壁P.CheckedChanged, Radio壁O.CheckedChanged, Radio壁N.CheckedChanged, Radio壁M.CheckedChanged, Radio壁L.CheckedChanged, Radio壁K.CheckedChanged, Radio壁J.CheckedChanged, Radio壁I.CheckedChanged, Radio壁H.CheckedChanged, Radio壁G.CheckedChanged, Radio壁F.CheckedChanged, Radio壁E.CheckedChanged, Radio壁D.CheckedChanged, Radio壁C.CheckedChanged, Radio壁B.CheckedChanged, Radio壁A.CheckedChanged
        '           壁ボタンのチェックの状態を変更
        'インプット  sender,イベントe
        'ボタンのチェック・前面色の初期化
        Radio壁A.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio壁B.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio壁C.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio壁D.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio壁E.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio壁F.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio壁G.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio壁H.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio壁I.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio壁J.FlatStyle = Windows.Forms.FlatStyle.Standard

        Radio壁K.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio壁L.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio壁M.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio壁N.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio壁O.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio壁P.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio壁Q.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio壁R.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio壁S.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio壁T.FlatStyle = Windows.Forms.FlatStyle.Standard
        '壁ボタンの前面色の設定
        Select Case sender.Tag
            ' Tag 0 maps to A and each step moves one letter, so Tag 3 gives Radio壁D Popup style
            ' and Tag 19 gives Radio壁T. A Tag outside 0 to 19 matches no case, so all twenty
            ' buttons stay Standard.
            Case 0
                Radio壁A.FlatStyle = Windows.Forms.FlatStyle.Popup
            Case 1
                Radio壁B.FlatStyle = Windows.Forms.FlatStyle.Popup
            Case 2
                Radio壁C.FlatStyle = Windows.Forms.FlatStyle.Popup
            Case 3
                Radio壁D.FlatStyle = Windows.Forms.FlatStyle.Popup
            Case 4
                Radio壁E.FlatStyle = Windows.Forms.FlatStyle.Popup
            Case 5
                Radio壁F.FlatStyle = Windows.Forms.FlatStyle.Popup
            Case 6
                Radio壁G.FlatStyle = Windows.Forms.FlatStyle.Popup
            Case 7
                Radio壁H.FlatStyle = Windows.Forms.FlatStyle.Popup
            Case 8
                Radio壁I.FlatStyle = Windows.Forms.FlatStyle.Popup
            Case 9
                Radio壁J.FlatStyle = Windows.Forms.FlatStyle.Popup
            Case 10
                Radio壁K.FlatStyle = Windows.Forms.FlatStyle.Popup
            Case 11
                Radio壁L.FlatStyle = Windows.Forms.FlatStyle.Popup
            Case 12
                Radio壁M.FlatStyle = Windows.Forms.FlatStyle.Popup
            Case 13
                Radio壁N.FlatStyle = Windows.Forms.FlatStyle.Popup
            Case 14
                Radio壁O.FlatStyle = Windows.Forms.FlatStyle.Popup
            Case 15
                Radio壁P.FlatStyle = Windows.Forms.FlatStyle.Popup
            Case 16
                Radio壁Q.FlatStyle = Windows.Forms.FlatStyle.Popup
            Case 17
                Radio壁R.FlatStyle = Windows.Forms.FlatStyle.Popup
            Case 18
                Radio壁S.FlatStyle = Windows.Forms.FlatStyle.Popup
            Case 19
                Radio壁T.FlatStyle = Windows.Forms.FlatStyle.Popup
        End Select
    End Sub

    ''' <summary>
    ''' Each floor value goes through Val, which reads only the leading number. Empty or non-numeric
    ''' text gives 0, and "0.5" is below 1, so both fail the check. The first floor that fails shows
    ''' its own message and ends the handler, so nothing is asked or written until all three floors
    ''' give at least 1.
    ''' </summary>
    Private Sub ValidateAndApplyInnerWallSizes(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim rt As Integer

        '入力が為されているかどうかのチェック
        If Val(Text壁内法１階.Text) < 1 Then
            MessageBox.Show(Messages.msg_doo(), Messages.msg_imm(), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        '２階
        If Val(Text壁内法２階.Text) < 1 Then
            MessageBox.Show(Messages.msg_du(), Messages.msg_imm(), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        '3階
        If Val(Text壁内法３階.Text) < 1 Then
            MessageBox.Show(Messages.msg_dui(), Messages.msg_imm(), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' The second button, No, is the default, so pressing Enter leaves the CAD data unchanged.
        rt = MessageBox.Show(Messages.msg_due(), Messages.msg_nng(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        '反映する場合
        If rt = DialogResult.Yes Then
            ' Rows are scanned from 1 to LineCount, so row 0 is never written. A LineCount of 0
            ' skips the scan even when the user answers Yes.
            If SharedState.LineCount <> 0 Then
                For n As Integer = 1 To SharedState.LineCount
                    ' Only rows whose column 0 holds 4 are changed. Column 8 picks the floor, and
                    ' column 32 gets that floor's value. For example, a row with 4 in column 0 and
                    ' 2 in column 8 gets Val(Text壁内法２階.Text), while a row whose column 8 is 0 or 4
                    ' keeps its old column 32.
                    If SharedState.CadData(n, 0) = 4 Then
                        If SharedState.CadData(n, 8) = 1 Then
                            SharedState.CadData(n, 32) = Val(Text壁内法１階.Text)
                        End If
                        If SharedState.CadData(n, 8) = 2 Then
                            SharedState.CadData(n, 32) = Val(Text壁内法２階.Text)
                        End If
                        If SharedState.CadData(n, 8) = 3 Then
                            SharedState.CadData(n, 32) = Val(Text壁内法３階.Text)
                        End If
                    End If
                Next n
            End If
        End If

    End Sub


    Private Sub HandleNoOpA(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button関連付設定.Click

    End Sub

    Private Sub HandleNoOpB(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button関連付解除.Click

    End Sub

    ''' <summary>
    ''' Row 0 of KanaITIRAN holds the labels to match and is left as it is. Rows 1 and 2, columns 0
    ''' to 10, are rebuilt as counts: row 1 from Table3Result1 and row 2 from Table3Result2. Both
    ''' tables are read at (ai + 1, Wd + 1), so their row 0 and column 0 are never counted.
    ''' </summary>
    Private Sub CountKanaMatches()
        Dim W3 As Integer
        Dim W4 As Integer
        Dim Wd As Integer
        Dim ai As Integer
        Dim We As String
        Dim curr As String

        ' Zero the two count rows first, because the loop below only adds to them.
        W4 = 1
        Do While W4 <= 2
            W3 = 0
            Do While W3 <= 10
                SharedState.KanaITIRAN(W4, W3) = 0
                W3 = W3 + 1
            Loop
            W4 = W4 + 1
        Loop
        For Wd = 1 To SharedState.HyoList2Count
            ' When HyoList1Count is 0, no cell is visited and every count stays 0.
            If SharedState.HyoList1Count <> 0 Then
                For ai = 1 To SharedState.HyoList1Count

                    '接合部仕様のチェックがオンの場合は接合部仕様欄のチェックをおこなう。
                    If My.Forms.maincad.接合部仕様ToolStripMenuItem.Checked Then
                        ' With the menu option checked, a cell is counted only when its
                        ' SetugoSiyo1 entry equals Messages.sm(). Any other cell becomes "", which
                        ' matches only a row-0 label that is itself empty.
                        If SharedState.SetugoSiyo1(ai + 1, Wd + 1) = Messages.sm() Then
                            curr = SharedState.Table3Result1(ai + 1, Wd + 1)
                        Else
                            curr = ""
                        End If
                    Else
                        curr = SharedState.Table3Result1(ai + 1, Wd + 1)
                    End If
                    We = curr

                    ' A single leading character equal to Messages.imu() is removed, so imu()
                    ' followed by a label counts toward that same label. Left on an empty string
                    ' returns "", so blank cells pass through unchanged.
                    If Strings.Left(We, 1) = Messages.imu() Then
                        We = Mid(We, 2)
                    End If
                    W3 = 0
                    Do While W3 <= 10
                        ' Every one of the eleven labels is compared, so a value that appears
                        ' twice in row 0 adds to both columns.
                        If We = SharedState.KanaITIRAN(0, W3) Then
                            'カウントする（合計）
                            SharedState.KanaITIRAN(1, W3) = SharedState.KanaITIRAN(1, W3) + 1
                        End If
                        W3 = W3 + 1
                    Loop

                    If My.Forms.maincad.接合部仕様ToolStripMenuItem.Checked Then
                        ' Same selection and prefix stripping as above, using SetugoSiyo2 and
                        ' Table3Result2, with the counts going into row 2.
                        If SharedState.SetugoSiyo2(ai + 1, Wd + 1) = Messages.sm() Then
                            curr = SharedState.Table3Result2(ai + 1, Wd + 1)
                        Else
                            curr = ""
                        End If
                    Else
                        curr = SharedState.Table3Result2(ai + 1, Wd + 1)
                    End If
                    We = curr
                    If Strings.Left(We, 1) = Messages.imu() Then
                        We = Mid(We, 2)
                    End If
                    W3 = 0
                    Do While W3 <= 10
                        If We = SharedState.KanaITIRAN(0, W3) Then
                            SharedState.KanaITIRAN(2, W3) = SharedState.KanaITIRAN(2, W3) + 1
                        End If
                        W3 = W3 + 1
                    Loop

                Next ai
            End If
        Next Wd
    End Sub

    ''' <summary>
    ''' Checking this box disables and unchecks Check保存方法変更. That in turn raises its own
    ''' CheckedChanged, which disables Label23. Both branches leave Label23 disabled, so after this
    ''' box is unchecked the label returns only when Check保存方法変更 is checked again.
    ''' </summary>
    Private Sub ToggleSaveMethodCheck(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check保存方式変更.CheckedChanged
        If Check保存方式変更.Checked Then
            Check保存方法変更.Enabled = False
            Check保存方法変更.Checked = False
            Label23.Enabled = False
        Else
            Check保存方法変更.Enabled = True
            Label23.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Label23 is enabled exactly when Check保存方法変更 is checked.
    ''' </summary>
    Private Sub UpdateSaveMethodLabelState(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check保存方法変更.CheckedChanged
        If Check保存方法変更.Checked Then
            Label23.Enabled = True
        Else
            Label23.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' All five backgrounds go back to the Control colour, then the button whose Tag is 1 to 5 gets
    ''' the light cyan colour (192, 255, 255). Any other Tag leaves all five plain.
    ''' </summary>
    Private Sub HighlightSelectedDisplayRadio(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Radio表示5.CheckedChanged, Radio表示4.CheckedChanged, Radio表示3.CheckedChanged, Radio表示2.CheckedChanged, Radio表示1.CheckedChanged
        '初期化
        Radio表示1.BackColor = Color.FromKnownColor(KnownColor.Control)
        Radio表示2.BackColor = Color.FromKnownColor(KnownColor.Control)
        Radio表示3.BackColor = Color.FromKnownColor(KnownColor.Control)
        Radio表示4.BackColor = Color.FromKnownColor(KnownColor.Control)
        Radio表示5.BackColor = Color.FromKnownColor(KnownColor.Control)
        Select Case sender.Tag
            Case 1
                Radio表示1.BackColor = Color.FromArgb(192, 255, 255)
            Case 2
                Radio表示2.BackColor = Color.FromArgb(192, 255, 255)
            Case 3
                Radio表示3.BackColor = Color.FromArgb(192, 255, 255)
            Case 4
                Radio表示4.BackColor = Color.FromArgb(192, 255, 255)
            Case 5
                Radio表示5.BackColor = Color.FromArgb(192, 255, 255)
        End Select

        'チェックをプログラムでおこなう場合は下の5行を無視する
        If _isReady Then Exit Sub

        ' When Radio表示1 is checked, nothing further happens. Otherwise _currentIndex works as a
        ' one-shot latch. The first event from a button with Tag above 1 shows the message and
        ' sets it to 1, and the next event resets it to 0. So switching between two such buttons,
        ' which raises two events, shows the message once.
        If Radio表示1.Checked Then
        Else
            If _currentIndex = 0 And sender.Tag > 1 Then
                MessageBox.Show(Messages.msg_rmu(), Messages.msg_imm(), MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                _currentIndex = 1
            Else
                _currentIndex = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Either radio changing resyncs the controls from Radio壁倍率変換１ alone. When it is checked,
    ''' Label28 and Check壁倍率３位 are enabled and Label29 and Group壁仕様算定 are disabled; otherwise the
    ''' reverse.
    ''' </summary>
    Private Sub UpdateWallMagnificationControls(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Radio壁倍率変換２.CheckedChanged, Radio壁倍率変換１.CheckedChanged
        If Radio壁倍率変換１.Checked Then
            Label28.Enabled = True
            Check壁倍率３位.Enabled = True
            Label29.Enabled = False
            Group壁仕様算定.Enabled = False
        Else
            Label28.Enabled = False
            Check壁倍率３位.Enabled = False
            Label29.Enabled = True
            Group壁仕様算定.Enabled = True
        End If
    End Sub

    Private Sub ResetHardwareTexts(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button金物等Def.Click
        Dim rt As Integer

        ' Yes is the default button here. On Yes, boxes 1 to 10 get their message texts and box 11
        ' is cleared.
        rt = MessageBox.Show(Messages.msg_het(), Messages.msg_ilu(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
        '反映する場合
        If rt = DialogResult.Yes Then
            Text仕様１金物１.Text = Messages.msg_ora()
            Text仕様１金物２.Text = Messages.msg_orb()
            Text仕様１金物３.Text = Messages.msg_orc()
            Text仕様１金物４.Text = Messages.msg_ord()
            Text仕様１金物５.Text = Messages.msg_ore()

            Text仕様１金物６.Text = Messages.msg_orf()
            Text仕様１金物７.Text = Messages.msg_org()
            Text仕様１金物８.Text = Messages.msg_orh()
            Text仕様１金物９.Text = Messages.msg_ori()
            Text仕様１金物１０.Text = Messages.msg_orj()
            Text仕様１金物１１.Text = ""

        End If
    End Sub
End Class
End Namespace
