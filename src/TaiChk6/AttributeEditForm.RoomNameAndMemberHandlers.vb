' Handles the attribute edit form's events for rotation, room names, dimension inputs, key
' filtering and radio-button groups. Most handlers read the sender's index through CallByName,
' using the property named by Messages.SenderIndexProperty(), so that one method serves a whole
' group of controls and branches on that index. The room-name handler uses the 101-slot _labels
' buffer and the _countFour file number. It rebuilds the room-name file under
' SharedState.KihonFolder, then refills both Combo部屋名 and maincad.List室名一覧 from that file. The
' radio handlers store index-derived codes in form fields such as _itemFive, _itemEleven and
' _itemFifteen.
Imports Microsoft.VisualBasic.CompilerServices
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class AttributeEditForm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' When SharedState.WorkSentakuSyile is 1, checking the box forces the X-direction radio and
    ''' disables the Y one. Unchecking re-enables Y but leaves X selected. Independently of that
    ''' mode, the angle box and Label12 and Label13 are enabled only while the box is checked.
    ''' </summary>
    Private Sub RotationCheckChanged(sender As System.Object, e As System.EventArgs) Handles Check回転.CheckedChanged

        If SharedState.WorkSentakuSyile = 1 Then
            If Check回転.Checked = True Then
                RadioButtonXDirection.Checked = True
                RadioButtonYDirection.Enabled = False
            Else
                RadioButtonYDirection.Enabled = True
            End If
        End If

        If Check回転.Checked = False Then
            Label12.Enabled = False
            Label13.Enabled = False
            Text回転角度.Enabled = False
        Else
            Label12.Enabled = True
            Label13.Enabled = True
            Text回転角度.Enabled = True
        End If

    End Sub

    Private Sub ValidateRoomName(sender As Object, e As System.EventArgs) Handles Combo部屋名.Click
        ' A roof name is refused only when SharedState.Kaidate is 0: if the combo text equals any
        ' of the three roof names from Messages, a warning is shown and the text is cleared.
        If SharedState.Kaidate = 0 And (Combo部屋名.Text = Messages.RoofNameN() Or Combo部屋名.Text = Messages.RoofNameA() Or Combo部屋名.Text = Messages.RoofNameB()) Then
            MessageBox.Show(Messages.RoofNotAllowed(), Messages.AppTitle(), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Combo部屋名.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' One handler serves three buttons, chosen by sender index. Index 0 adds the combo text to the
    ''' room-name file, 1 removes it, and 2 puts the N roof name in the combo (refused when Kaidate
    ''' is 0). Each call first reloads the file into _labels, and any runtime error jumps to L1.
    ''' </summary>
    Private Sub SaveRoomNameList(sender As Object, e As System.EventArgs) Handles ButtonRadio部屋名Bal.Click, Button部屋名追加.Click, Button部屋名削除.Click
        On Error GoTo L1
        Dim DataNo As Integer
        ' Count is declared Object, so the comparisons and the arithmetic on it below are
        ' late-bound.
        Dim Count As Object
        Dim Command, 現在の部屋名 As String

        '室名配列の初期化
        For DataNo = 0 To 100
            ' All 101 slots are blanked so that names from an earlier call can't linger. The scans
            ' below also treat the first empty slot as the end of the list.
            _labels(DataNo) = ""
        Next

        '既存のファイルを読みこむ
        If Dir(SharedState.KihonFolder & Messages.RoomNameFile(), FileAttribute.Normal) = "" Then
            ' With no file yet, deletion (index 1) has nothing to remove and stops here; the other
            ' indexes go on with an empty buffer.
            If CallByName(sender, Messages.SenderIndexProperty(), CallType.Get) = 1 Then
                Exit Sub
            End If
        Else
            _countFour = FreeFile()  ' 使われていないファイル番号を割り当てる
            Call FileOpen(_countFour, SharedState.KihonFolder & Messages.RoomNameFile(), OpenMode.Input) ' ファイルをオープンする
            DataNo = 0
            ' Reads one line per slot and stops after 101 lines, so _labels (0 to 100) can't be
            ' indexed past its end; any further lines are ignored.
            Do Until EOF(_countFour)
                _labels(DataNo) = LineInput(_countFour)
                DataNo = DataNo + 1
                If DataNo = 101 Then
                    Exit Do
                End If
            Loop
            Call FileClose(_countFour) ' ファイルをクローズする
        End If

        If CallByName(sender, Messages.SenderIndexProperty(), CallType.Get) = 0 Then
            ' 部屋名追加ボタンを押した時の処理
            If MessageBox.Show(Messages.ConfirmAddRoomName(), Messages.ConfirmTitle(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                Exit Sub
            End If
            Command = Dir(SharedState.KihonFolder & Messages.RoomNameFile(), FileAttribute.Normal)
            If Command <> "" Then
                ' Scans up to the first empty slot and aborts on a duplicate name. If no slot is
                ' empty, the loop ends with DataNo = 101, which means the list is full. Example: a
                ' file with 3 names leaves DataNo = 3, so the new name goes into slot 3 and Count
                ' becomes 4.
                For DataNo = 0 To 100
                    If _labels(DataNo) = "" Then
                        Exit For
                    ElseIf Combo部屋名.Text = _labels(DataNo) Then
                        MessageBox.Show(Messages.RoomNameExists(), Messages.NoticeTitle(), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                Next DataNo
                Count = DataNo
                If Count = 101 Then
                    MessageBox.Show(Messages.RoomNameOverLimit(), Messages.NoticeTitle(), MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            Else
                ' No file exists, so the new name becomes the only entry, in slot 0.
                Count = 0
            End If
            _labels(Count) = Combo部屋名.Text
            Count = Count + 1

            Combo部屋名.Items.Clear()
            'データ入力ファイルが既に存在する場合、削除する
            If Dir(SharedState.KihonFolder & Messages.RoomNameFile(), FileAttribute.Normal) <> "" Then
                ' The file is deleted and rewritten in full from _labels rather than appended to,
                ' so its order matches the buffer.
                System.IO.File.Delete(SharedState.KihonFolder & Messages.RoomNameFile())
            End If

            _countFour = FreeFile() ' 使われていないファイル番号を割り当てる
            Call FileOpen(_countFour, SharedState.KihonFolder & Messages.RoomNameFile(), OpenMode.Output) ' ファイルをオープン
            If Count = 0 Then
            Else
                ' Writes slots 0 to Count - 1 and refills the combo in the same order as the file.
                For DataNo = 0 To Count - 1
                    PrintLine(_countFour, _labels(DataNo))
                    Combo部屋名.Items.Add(_labels(DataNo))
                Next
            End If
            '各フォームに室名を描画
            Call FileClose(_countFour)
            ' Leaves the newly added name, the last slot written, showing in the combo.
            Combo部屋名.Text = _labels(Count - 1)

            ' The main list is rebuilt from the file just written: a leading blank, then the
            ' file's names, then the N roof name and a trailing blank.
            maincad.List室名一覧.Items.Clear()
            _countFour = FreeFile()                    ' 使われていないファイル番号を割り当てる
            Call FileOpen(_countFour, SharedState.KihonFolder & Messages.RoomNameFile(), OpenMode.Input) ' ファイルをオープンする
            maincad.List室名一覧.Items.Add("")
            Do Until EOF(_countFour)
                Call maincad.List室名一覧.Items.Add(LineInput(_countFour))
            Loop
            Call FileClose(_countFour)
            maincad.List室名一覧.Items.Add(Messages.RoofNameN())
            maincad.List室名一覧.Items.Add("")

            Exit Sub

        ElseIf CallByName(sender, Messages.SenderIndexProperty(), CallType.Get) = 1 Then
            ' 部屋名削除ボタンを押した時の処理
            If MessageBox.Show(Messages.ConfirmDeleteRoomName(), Messages.ConfirmTitle(), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                Exit Sub
            End If
            Command = Dir(SharedState.KihonFolder & Messages.RoomNameFile(), FileAttribute.Normal)
            If Command <> "" Then
                ' Searches all 101 slots for the combo text; DataNo = 101 after the loop means the
                ' name isn't listed. This check is skipped when the file doesn't exist.
                For DataNo = 0 To 100
                    If Combo部屋名.Text = _labels(DataNo) Then
                        Exit For
                    End If
                Next DataNo
                If DataNo = 101 Then
                    MessageBox.Show(Messages.RoomNameMissing(), Messages.NoticeTitle(), MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            End If

            現在の部屋名 = Combo部屋名.Text

            Combo部屋名.Items.Clear()
            'データ入力ファイルが既に存在する場合、削除する
            If Dir(SharedState.KihonFolder & Messages.RoomNameFile(), FileAttribute.Normal) <> "" Then
                System.IO.File.Delete(SharedState.KihonFolder & Messages.RoomNameFile())
            End If

            _countFour = FreeFile()      ' 使われていないファイル番号を割り当てる
            Call FileOpen(_countFour, SharedState.KihonFolder & Messages.RoomNameFile(), OpenMode.Output) ' ファイルをオープン

            ' Rewrites every entry up to the first blank except those equal to the removed name,
            ' so repeated copies of it are all dropped. The combo is refilled to match.
            For DataNo = 0 To 100
                If _labels(DataNo) = "" Then
                    Exit For
                ElseIf 現在の部屋名 <> _labels(DataNo) Then
                    PrintLine(_countFour, _labels(DataNo))
                    Combo部屋名.Items.Add(_labels(DataNo))
                Else
                    'プリントライン処理も加えない
                End If
            Next

            Call FileClose(_countFour)


            ' The main list is refreshed exactly as in the add branch, so both lists stay in step
            ' with the file.
            maincad.List室名一覧.Items.Clear()

            _countFour = FreeFile()                    ' 使われていないファイル番号を割り当てる
            Call FileOpen(_countFour, SharedState.KihonFolder & Messages.RoomNameFile(), OpenMode.Input) ' ファイルをオープンする
            maincad.List室名一覧.Items.Add("")
            Do Until EOF(_countFour)
                Call maincad.List室名一覧.Items.Add(LineInput(_countFour))
            Loop
            Call FileClose(_countFour)
            maincad.List室名一覧.Items.Add(Messages.RoofNameN())
            maincad.List室名一覧.Items.Add("")
            Exit Sub


        ElseIf CallByName(sender, Messages.SenderIndexProperty(), CallType.Get) = 2 Then
            ' Index 2 sets the roof name only when Kaidate is non-zero; otherwise it warns and
            ' clears the combo.
            If SharedState.Kaidate = 0 Then
                MessageBox.Show(Messages.RoofRoomNotAllowed(), Messages.AppTitle(), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Combo部屋名.Text = ""
            Else
                Combo部屋名.Text = Messages.RoofNameN()
            End If
        End If
        Exit Sub
' Reached through On Error from any failure above, including file I/O, and shows a generic error.
L1:
        MessageBox.Show(Messages.UnknownError(), Messages.ErrorTitle(), MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    Private Sub ApplyDimensionInputs(sender As System.Object, e As System.EventArgs) Handles Button1.Click, Button2.Click, Button3.Click, Button4.Click, Button5.Click, Button6.Click, Button7.Click
        ' Index 7 applies the diagonal increment. Indexes 1 to 3 store the X, Y and diagonal
        ' change boxes into SharedState.ZoGenChi(0..2), and 4 to 6 copy those stored values back
        ' into the boxes. Any other index does nothing.
        If CallByName(sender, Messages.SenderIndexProperty(), CallType.Get) = 7 Then
            ' The new diagonal must be positive: a length of 100 with a change of -150 gives -50,
            ' so a warning is shown.
            If Val(Text斜め軸長.Text) + Val(Text斜め軸増減.Text) <= 0 Then
                MessageBox.Show(Messages.DiagonalLengthError(), Messages.AppTitle(), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            ' A zero in any stored length stops the update quietly; _diagonalLength is the divisor
            ' below.
            If _itemSeven = 0 Or _itemEight = 0 Or _diagonalLength = 0 Then
                Exit Sub
            End If
            ' The text receives the numeric sum, and the change box is reset so the same increment
            ' is not applied twice.
            Text斜め軸長.Text = Val(Text斜め軸長.Text) + Val(Text斜め軸増減.Text)
            Text斜め軸増減.Text = Messages.ZeroFormat()
            ' X and Y are scaled by the ratio of the new to the old diagonal, which keeps their
            ' proportion. With _itemSeven 3, _itemEight 4, _diagonalLength 5 and a new diagonal of
            ' 10, X gets 3*10/5 = 6 and Y gets 8. Each result passes through the System.Math
            ' method named by Messages.RoundingMethodName() before formatting.
            TextXDirectionLength.Text = Format(NewLateBinding.LateGet(Nothing, GetType(System.Math), Messages.RoundingMethodName(), New Object() {_itemSeven * Val(Text斜め軸長.Text) / _diagonalLength}, Nothing, Nothing, Nothing), Messages.ZeroFormat())
            TextYDirectionLength.Text = Format(NewLateBinding.LateGet(Nothing, GetType(System.Math), Messages.RoundingMethodName(), New Object() {_itemEight * Val(Text斜め軸長.Text) / _diagonalLength}, Nothing, Nothing, Nothing), Messages.ZeroFormat())
            ' The stored values are refreshed from the text, truncated toward zero to one decimal:
            ' 6.37 gives Fix(63.7)/10 = 6.3. These become the base for the next increment.
            _itemSeven = Fix(Val(TextXDirectionLength.Text) * 10) / 10
            _itemEight = Fix(Val(TextYDirectionLength.Text) * 10) / 10
            _diagonalLength = Fix(Val(Text斜め軸長.Text) * 10) / 10
        ElseIf CallByName(sender, Messages.SenderIndexProperty(), CallType.Get) = 1 Then
            SharedState.ZoGenChi(0) = Val(TextXDirectionChange.Text)
        ElseIf CallByName(sender, Messages.SenderIndexProperty(), CallType.Get) = 2 Then
            SharedState.ZoGenChi(1) = Val(TextYDirectionChange.Text)
        ElseIf CallByName(sender, Messages.SenderIndexProperty(), CallType.Get) = 3 Then
            SharedState.ZoGenChi(2) = Val(Text斜め軸増減.Text)
        ElseIf CallByName(sender, Messages.SenderIndexProperty(), CallType.Get) = 4 Then
            TextXDirectionChange.Text = Format(SharedState.ZoGenChi(0), Messages.ZeroFormat())
        ElseIf CallByName(sender, Messages.SenderIndexProperty(), CallType.Get) = 5 Then
            TextYDirectionChange.Text = Format(SharedState.ZoGenChi(1), Messages.ZeroFormat())
        ElseIf CallByName(sender, Messages.SenderIndexProperty(), CallType.Get) = 6 Then
            Text斜め軸増減.Text = Format(SharedState.ZoGenChi(2), Messages.ZeroFormat())
        End If
    End Sub


    Private Sub FilterKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text内面材要素高.KeyPress, Text外面材要素高.KeyPress, Text壁内法高.KeyPress, Text制震金具2.KeyPress, Text制震金具3.KeyPress, Text回転角度.KeyPress, Text物置高.KeyPress, TextXCoordBase.KeyPress, TextXCoordOffset.KeyPress, TextYCoordBase.KeyPress, TextYCoordOffset.KeyPress, TextXDirectionLength.KeyPress, TextYDirectionLength.KeyPress, Text斜め軸長.KeyPress, TextXDirectionChange.KeyPress, TextYDirectionChange.KeyPress, Text斜め軸増減.KeyPress
        ' A key is suppressed unless its character, compared as a string, lies between
        ' Messages.KeyMin() and KeyMax() or equals one of the three allowed keys. Setting Handled
        ' keeps the character out of the text box.
        If (CStr(e.KeyChar) < Messages.KeyMin() Or CStr(e.KeyChar) > Messages.KeyMax()) And CStr(e.KeyChar) <> Messages.AllowedKey1() And CStr(e.KeyChar) <> Messages.AllowedKey2() And CStr(e.KeyChar) <> Messages.AllowedKey3() Then
            e.Handled = True
        End If
    End Sub


    '火打種類の場合わけ開始 ******************************************
    Private Sub HighlightBraceRadio(sender As System.Object, e As System.EventArgs) Handles Radio火打26.CheckedChanged, Radio火打21.CheckedChanged, Radio火打20.CheckedChanged, Radio火打19.CheckedChanged, Radio火打27.CheckedChanged, Radio火打25.CheckedChanged, Radio火打24.CheckedChanged, Radio火打23.CheckedChanged, Radio火打22.CheckedChanged, Radio火打無.CheckedChanged
        ' All ten radios are reset to the Control colour first, so only the one matching this
        ' call's index stays highlighted.
        Radio火打19.BackColor = Color.FromKnownColor(KnownColor.Control)
        Radio火打20.BackColor = Color.FromKnownColor(KnownColor.Control)
        Radio火打21.BackColor = Color.FromKnownColor(KnownColor.Control)
        Radio火打22.BackColor = Color.FromKnownColor(KnownColor.Control)
        Radio火打23.BackColor = Color.FromKnownColor(KnownColor.Control)
        Radio火打24.BackColor = Color.FromKnownColor(KnownColor.Control)
        Radio火打25.BackColor = Color.FromKnownColor(KnownColor.Control)
        Radio火打26.BackColor = Color.FromKnownColor(KnownColor.Control)
        Radio火打27.BackColor = Color.FromKnownColor(KnownColor.Control)
        Radio火打無.BackColor = Color.FromKnownColor(KnownColor.Control)

        ' Each index highlights its radio and sets _itemFive to a fixed value that falls from 0.8
        ' at index 0 to 0.15 at index 8; index 9 sets 0.
        Select Case CallByName(sender, Messages.SenderIndexProperty(), CallType.Get)
            Case 0
                Radio火打19.BackColor = Color.FromArgb(192, 255, 255)
                _itemFive = 0.8
            Case 1
                Radio火打20.BackColor = Color.FromArgb(192, 255, 255)
                _itemFive = 0.6
            Case 2
                Radio火打21.BackColor = Color.FromArgb(192, 255, 255)
                _itemFive = 0.5
            Case 3
                Radio火打22.BackColor = Color.FromArgb(192, 255, 255)
                _itemFive = 0.48
            Case 4
                Radio火打23.BackColor = Color.FromArgb(192, 255, 255)
                _itemFive = 0.36
            Case 5
                Radio火打24.BackColor = Color.FromArgb(192, 255, 255)
                _itemFive = 0.3
            Case 6
                Radio火打25.BackColor = Color.FromArgb(192, 255, 255)
                _itemFive = 0.24
            Case 7
                Radio火打26.BackColor = Color.FromArgb(192, 255, 255)
                _itemFive = 0.18
            Case 8
                Radio火打27.BackColor = Color.FromArgb(192, 255, 255)
                _itemFive = 0.15
            Case 9
                Radio火打無.BackColor = Color.FromArgb(192, 255, 255)
                _itemFive = 0
        End Select
    End Sub
    '火打種類の場合わけ終了******************************************


    '柱の場合わけ開始******************************************
    Private Sub UpdateWallRadioStates(sender As System.Object, e As System.EventArgs) Handles Radio柱小径1.CheckedChanged, Radio柱小径2.CheckedChanged, Radio柱小径3.CheckedChanged, Radio柱小径4.CheckedChanged, Radio柱小径5.CheckedChanged, Radio柱小径6.CheckedChanged
        ' _itemEleven stores the 1-based sender index, so index 0 stores 1. Index 0 also forces X3
        ' and Y3 and disables X1, X2, Y1 and Y2. Any other index re-enables them without changing
        ' the selection.
        _itemEleven = CallByName(sender, Messages.SenderIndexProperty(), CallType.Get) + 1
        If CallByName(sender, Messages.SenderIndexProperty(), CallType.Get) = 0 Then
            Radio垂腰壁X3.Checked = True
            Radio垂腰壁Y3.Checked = True
            Radio垂腰壁X1.Enabled = False
            Radio垂腰壁X2.Enabled = False
            Radio垂腰壁Y1.Enabled = False
            Radio垂腰壁Y2.Enabled = False
        Else
            Radio垂腰壁X1.Enabled = True
            Radio垂腰壁X2.Enabled = True
            Radio垂腰壁Y1.Enabled = True
            Radio垂腰壁Y2.Enabled = True
        End If
    End Sub

    Private Sub TrackBeamChanges(sender As System.Object, e As System.EventArgs) Handles Radio柱材質1.CheckedChanged, Radio柱材質2.CheckedChanged, Radio柱材質3.CheckedChanged
        ' Holds the 1-based index of the checked material radio, 1 to 3, and is overwritten on
        ' each change rather than counted up.
        _beamChangeCount = CallByName(sender, Messages.SenderIndexProperty(), CallType.Get) + 1
    End Sub
    '柱の場合わけ終了******************************************


    '垂壁腰壁制震拡張の場合わけ開始***************************************
    Private Sub TrackOpeningChanges(sender As System.Object, e As System.EventArgs) Handles Radio垂壁厚X1.CheckedChanged, Radio垂壁厚X2.CheckedChanged, Radio垂壁厚X3.CheckedChanged, Radio垂壁厚X4.CheckedChanged, Radio垂壁厚X5.CheckedChanged, Radio垂壁厚X6.CheckedChanged
        ' The 1-based index of the X thickness radio, 1 to 6, is overwritten on each
        ' CheckedChanged.
        _itemFifteen = CallByName(sender, Messages.SenderIndexProperty(), CallType.Get) + 1
    End Sub

    Private Sub TrackSlopeChanges(sender As System.Object, e As System.EventArgs) Handles Radio垂壁厚Y1.CheckedChanged, Radio垂壁厚Y2.CheckedChanged, Radio垂壁厚Y3.CheckedChanged, Radio垂壁厚Y4.CheckedChanged, Radio垂壁厚Y5.CheckedChanged, Radio垂壁厚Y6.CheckedChanged
        ' Same 1-based pattern for the Y thickness radios, giving 1 to 6.
        _itemSixteen = CallByName(sender, Messages.SenderIndexProperty(), CallType.Get) + 1
    End Sub

    Private Sub TrackPostChanges(sender As System.Object, e As System.EventArgs) Handles Radio垂壁LX1.CheckedChanged, Radio垂壁LX2.CheckedChanged
        ' Same 1-based pattern for the LX pair, giving 1 or 2.
        _itemSeventeen = CallByName(sender, Messages.SenderIndexProperty(), CallType.Get) + 1
    End Sub

    Private Sub TrackLintelChanges(sender As System.Object, e As System.EventArgs) Handles Radio垂壁LY1.CheckedChanged, Radio垂壁LY2.CheckedChanged
        ' Same 1-based pattern for the LY pair, giving 1 or 2.
        _itemEighteen = CallByName(sender, Messages.SenderIndexProperty(), CallType.Get) + 1
    End Sub

    '垂壁腰壁制震拡張の場合わけ終了***************************************
End Class
End Namespace
