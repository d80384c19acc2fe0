' Moves keyboard focus between the main form's text boxes along fixed routes for the arrow keys
' and Enter, and limits which characters some of the boxes accept. Each routed box has a KeyDown
' handler for the four arrow keys, and most also have a KeyPress handler for Enter. Up and Down
' step backward and forward along a route, and several routes are closed rings, so leaving the
' last box wraps to the first. In most groups Enter follows the same order as Down; the floor grid
' instead zigzags across its two columns. The damper groups check whether their 剛性 box is Enabled
' before sending focus there, and the handlers share no state beyond the controls themselves.
Namespace TaiChk6
    Partial Public Class maincad
        Inherits System.Windows.Forms.Form

        'メインフォームキー操作制御
        Private Sub NavigateArrowsFromAddress2(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text設計住所２.KeyDown
            ' Up returns to Text設計住所１ and Down continues to Text設計事登録. Left and Right are marked
            ' handled without moving focus, which keeps the text box from running its own
            ' arrow-key processing, so the caret does not move. Every KeyDown handler in this file
            ' uses that pattern for the horizontal arrows unless it names another target.
            Select Case e.KeyCode
                Case Keys.Up
                    Text設計住所１.Focus()
                    e.Handled = True
                Case Keys.Left
                    e.Handled = True
                Case Keys.Right
                    e.Handled = True
                Case Keys.Down
                    ' Down must lead to the same box as Enter in the KeyPress handler below, so
                    ' the two keys agree; change both together.
                    Text設計事登録.Focus()
                    e.Handled = True
            End Select
        End Sub
        Private Sub NavigateEnterToBusinessReg(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text設計住所２.KeyPress
            ' ChrW(Keys.Enter) is character 13, the carriage return that KeyPress reports for the
            ' Enter key. Marking it handled keeps the character from reaching the text box after
            ' focus has already moved.
            If e.KeyChar = ChrW(Keys.Enter) Then
                Text設計事登録.Focus()
                e.Handled = True
            End If
        End Sub

        Private Sub NavigateArrowsFromBusinessReg(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text設計事登録.KeyDown
            ' Arrow keys raise KeyDown but produce no KeyPress character, and Enter is not tested
            ' here, so this handler and the KeyPress handler on the same box never act on the same
            ' key.
            Select Case e.KeyCode
                Case Keys.Up
                    Text設計住所２.Focus()
                    e.Handled = True
                Case Keys.Left
                    e.Handled = True
                Case Keys.Right
                    e.Handled = True
                Case Keys.Down
                    ' Down from Text設計事登録 and Enter in the next handler both lead to
                    ' ProjectNameTextBox1.
                    ProjectNameTextBox1.Focus()
                    e.Handled = True
            End Select
        End Sub
        Private Sub NavigateEnterToBusinessName1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text設計事登録.KeyPress
            ' Enter from Text設計事登録 moves on to ProjectNameTextBox1, matching Down above.
            If e.KeyChar = ChrW(Keys.Enter) Then
                ProjectNameTextBox1.Focus()
                e.Handled = True
            End If
        End Sub

        Private Sub NavigateArrowsFromBusinessName1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ProjectNameTextBox1.KeyDown
            ' Up goes back to Text設計事登録, mirroring that box's Down, so stepping down and then up
            ' returns to the start.
            Select Case e.KeyCode
                Case Keys.Up
                    Text設計事登録.Focus()
                    e.Handled = True
                Case Keys.Left
                    e.Handled = True
                Case Keys.Right
                    e.Handled = True
                Case Keys.Down
                    ' Down from ProjectNameTextBox1 goes to ProjectNameTextBox2, and Up from there
                    ' comes back here.
                    ProjectNameTextBox2.Focus()
                    e.Handled = True
            End Select
        End Sub
        Private Sub NavigateEnterToBusinessName2(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ProjectNameTextBox1.KeyPress
            ' Enter follows the same step as Down, from ProjectNameTextBox1 to
            ' ProjectNameTextBox2.
            If e.KeyChar = ChrW(Keys.Enter) Then
                ProjectNameTextBox2.Focus()
                e.Handled = True
            End If
        End Sub

        Private Sub NavigateArrowsFromBusinessName2(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ProjectNameTextBox2.KeyDown
            ' ProjectNameTextBox2 passes the chain on to Text設計資格, and Up returns to
            ' ProjectNameTextBox1.
            Select Case e.KeyCode
                Case Keys.Up
                    ProjectNameTextBox1.Focus()
                    e.Handled = True
                Case Keys.Left
                    e.Handled = True
                Case Keys.Right
                    e.Handled = True
                Case Keys.Down
                    Text設計資格.Focus()
                    e.Handled = True
            End Select
        End Sub
        Private Sub NavigateEnterToQualification(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ProjectNameTextBox2.KeyPress
            ' Enter from ProjectNameTextBox2 goes to Text設計資格, the same target as Down.
            If e.KeyChar = ChrW(Keys.Enter) Then
                Text設計資格.Focus()
                e.Handled = True
            End If
        End Sub

        Private Sub NavigateArrowsFromQualification(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text設計資格.KeyDown
            ' Text設計資格 sits between ProjectNameTextBox2 above and Text設計氏名 below.
            Select Case e.KeyCode
                Case Keys.Up
                    ProjectNameTextBox2.Focus()
                    e.Handled = True
                Case Keys.Left
                    e.Handled = True
                Case Keys.Right
                    e.Handled = True
                Case Keys.Down
                    Text設計氏名.Focus()
                    e.Handled = True
            End Select
        End Sub
        Private Sub NavigateEnterToName(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text設計資格.KeyPress
            ' Enter from Text設計資格 goes to Text設計氏名, matching Down.
            If e.KeyChar = ChrW(Keys.Enter) Then
                Text設計氏名.Focus()
                e.Handled = True
            End If
        End Sub

        Private Sub NavigateArrowsFromName(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text設計氏名.KeyDown
            ' Text設計氏名 sits between Text設計資格 above and Text設計電話 below.
            Select Case e.KeyCode

                Case Keys.Up
                    Text設計資格.Focus()
                    e.Handled = True
                Case Keys.Left
                    e.Handled = True
                Case Keys.Right
                    e.Handled = True
                Case Keys.Down
                    Text設計電話.Focus()
                    e.Handled = True
            End Select
        End Sub
        Private Sub NavigateEnterToPhone(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text設計氏名.KeyPress
            ' Enter from Text設計氏名 goes to Text設計電話, matching Down.
            If e.KeyChar = ChrW(Keys.Enter) Then
                Text設計電話.Focus()
                e.Handled = True
            End If
        End Sub

        Private Sub NavigateArrowsFromPhone(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text設計電話.KeyDown
            ' Down and Enter from Text設計電話 pass focus on to Text設計郵便, while Up returns to
            ' Text設計氏名. The chain from Text設計住所２ through here does not wrap.
            Select Case e.KeyCode

                Case Keys.Up
                    Text設計氏名.Focus()
                    e.Handled = True
                Case Keys.Left
                    e.Handled = True
                Case Keys.Right
                    e.Handled = True
                Case Keys.Down
                    Text設計郵便.Focus()
                    e.Handled = True
            End Select
        End Sub
        Private Sub NavigateEnterToPostal(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text設計電話.KeyPress
            ' Enter from Text設計電話 goes to Text設計郵便, matching Down.
            If e.KeyChar = ChrW(Keys.Enter) Then
                Text設計郵便.Focus()
                e.Handled = True
            End If
        End Sub

        Private Sub NavigateArrowsFromCylatixConsultant1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextCylatixConsultant1.KeyDown
            ' The four TextCylatixConsultant boxes form a ring. Down runs 1→2→3→4→1 and Up runs
            ' the other way, so Up from box 1 wraps to box 4.
            Select Case e.KeyCode
                Case Keys.Up
                    TextCylatixConsultant4.Focus()
                    e.Handled = True
                Case Keys.Left
                    e.Handled = True
                Case Keys.Right
                    e.Handled = True
                Case Keys.Down
                    TextCylatixConsultant2.Focus()
                    e.Handled = True
            End Select
        End Sub

        Private Sub NavigateArrowsFromCylatixConsultant2(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextCylatixConsultant2.KeyDown
            ' Box 2 steps up to box 1 and down to box 3.
            Select Case e.KeyCode
                Case Keys.Up
                    TextCylatixConsultant1.Focus()
                    e.Handled = True
                Case Keys.Left
                    e.Handled = True
                Case Keys.Right
                    e.Handled = True
                Case Keys.Down
                    TextCylatixConsultant3.Focus()
                    e.Handled = True
            End Select
        End Sub

        Private Sub NavigateArrowsFromCylatixConsultant3(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextCylatixConsultant3.KeyDown
            ' Box 3 steps up to box 2 and down to box 4.
            Select Case e.KeyCode
                Case Keys.Up
                    TextCylatixConsultant2.Focus()
                    e.Handled = True
                Case Keys.Left
                    e.Handled = True
                Case Keys.Right
                    e.Handled = True
                Case Keys.Down
                    TextCylatixConsultant4.Focus()
                    e.Handled = True
            End Select
        End Sub

        Private Sub NavigateArrowsFromCylatixConsultant4(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextCylatixConsultant4.KeyDown
            ' Box 4 steps up to box 3. Down wraps to box 1, which closes the ring.
            Select Case e.KeyCode
                Case Keys.Up
                    TextCylatixConsultant3.Focus()
                    e.Handled = True
                Case Keys.Left
                    e.Handled = True
                Case Keys.Right
                    e.Handled = True
                Case Keys.Down
                    TextCylatixConsultant1.Focus()
                    e.Handled = True
            End Select
        End Sub

        Private Sub NavigateEnterToCylatixConsultant2(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextCylatixConsultant1.KeyPress
            ' The Enter handlers for the ring move 1→2, 2→3, 3→4 and 4→1, the same order as Down.
            ' None of these boxes filter characters.
            If e.KeyChar = ChrW(Keys.Enter) Then
                TextCylatixConsultant2.Focus()
                e.Handled = True
            End If
        End Sub
        Private Sub NavigateEnterToCylatixConsultant3(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextCylatixConsultant2.KeyPress
            If e.KeyChar = ChrW(Keys.Enter) Then
                TextCylatixConsultant3.Focus()
                e.Handled = True
            End If
        End Sub
        Private Sub NavigateEnterToCylatixConsultant4(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextCylatixConsultant3.KeyPress
            If e.KeyChar = ChrW(Keys.Enter) Then
                TextCylatixConsultant4.Focus()
                e.Handled = True
            End If
        End Sub
        Private Sub NavigateEnterToCylatixConsultant1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextCylatixConsultant4.KeyPress
            ' Enter from box 4 wraps to box 1, like Down.
            If e.KeyChar = ChrW(Keys.Enter) Then
                TextCylatixConsultant1.Focus()
                e.Handled = True
            End If
        End Sub

        Private Sub NavigateArrowsFromWallDampStiffness(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text制震壁付.KeyDown
            ' Text制震壁付, Text制震壁付耐力 and Text制震壁付剛性 form a ring of three in that Down order. Focus()
            ' on a disabled control does not take focus, so whenever the route would reach
            ' Text制震壁付剛性 it first checks Enabled. When that box is disabled, the ring shrinks to
            ' the other two boxes.
            Select Case e.KeyCode
                Case Keys.Up
                    ' Up from the first box wraps to the last enabled box of the ring. For
                    ' example, with 剛性 disabled, Up goes to 耐力, which is also where Down goes, so
                    ' both keys just toggle between the two remaining boxes.
                    If Text制震壁付剛性.Enabled Then
                        Text制震壁付剛性.Focus()
                    Else
                        Text制震壁付耐力.Focus()
                    End If
                    e.Handled = True
                Case Keys.Left
                    e.Handled = True
                Case Keys.Right
                    e.Handled = True
                Case Keys.Down
                    Text制震壁付耐力.Focus()
                    e.Handled = True
            End Select
        End Sub

        Private Sub NavigateArrowsFromWallDamp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text制震壁付耐力.KeyDown
            ' Up from Text制震壁付耐力 always returns to Text制震壁付, which is always part of the ring.
            Select Case e.KeyCode
                Case Keys.Up
                    Text制震壁付.Focus()
                    e.Handled = True
                Case Keys.Left
                    e.Handled = True
                Case Keys.Right
                    e.Handled = True
                Case Keys.Down
                    ' Down goes to 剛性 when it is enabled. Otherwise it wraps straight back to
                    ' Text制震壁付, skipping the disabled box.
                    If Text制震壁付剛性.Enabled Then
                        Text制震壁付剛性.Focus()
                    Else
                        Text制震壁付.Focus()
                    End If
                    e.Handled = True
            End Select
        End Sub

        Private Sub NavigateArrowsFromWallDampStrength(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text制震壁付剛性.KeyDown
            ' A disabled control cannot hold focus, so this handler only runs while Text制震壁付剛性 is
            ' enabled and needs no Enabled check. Up goes to 耐力 and Down wraps to Text制震壁付.
            Select Case e.KeyCode
                Case Keys.Up
                    Text制震壁付耐力.Focus()
                    e.Handled = True
                Case Keys.Left
                    e.Handled = True
                Case Keys.Right
                    e.Handled = True
                Case Keys.Down
                    Text制震壁付.Focus()
                    e.Handled = True
            End Select
        End Sub

        Private Sub NavigateArrowsFromJointDampStiffness(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text制震仕口.KeyDown
            ' The 仕口 trio mirrors the 壁付 trio exactly: Text制震仕口, then Text制震仕口耐力, then Text制震仕口剛性
            ' when it is enabled, then back to the start.
            Select Case e.KeyCode
                Case Keys.Up
                    ' Up wraps to 剛性 if it can take focus; otherwise it wraps to 耐力, the last
                    ' enabled box.
                    If Text制震仕口剛性.Enabled Then
                        Text制震仕口剛性.Focus()
                    Else
                        Text制震仕口耐力.Focus()
                    End If
                    e.Handled = True
                Case Keys.Left
                    e.Handled = True
                Case Keys.Right
                    e.Handled = True
                Case Keys.Down
                    Text制震仕口耐力.Focus()
                    e.Handled = True
            End Select
        End Sub

        Private Sub NavigateArrowsFromJointDamp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text制震仕口耐力.KeyDown
            ' Text制震仕口耐力 steps up to Text制震仕口.
            Select Case e.KeyCode
                Case Keys.Up
                    Text制震仕口.Focus()
                    e.Handled = True
                Case Keys.Left
                    e.Handled = True
                Case Keys.Right
                    e.Handled = True
                Case Keys.Down
                    ' If Text制震仕口剛性 is disabled, Down skips it and wraps to Text制震仕口.
                    If Text制震仕口剛性.Enabled Then
                        Text制震仕口剛性.Focus()
                    Else
                        Text制震仕口.Focus()
                    End If
                    e.Handled = True
            End Select
        End Sub

        Private Sub NavigateArrowsFromJointDampStrength(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text制震仕口剛性.KeyDown
            ' This handler only runs while Text制震仕口剛性 is enabled, because a disabled box cannot
            ' hold focus. Down wraps to Text制震仕口.
            Select Case e.KeyCode
                Case Keys.Up
                    Text制震仕口耐力.Focus()
                    e.Handled = True
                Case Keys.Left
                    e.Handled = True
                Case Keys.Right
                    e.Handled = True
                Case Keys.Down
                    Text制震仕口.Focus()
                    e.Handled = True
            End Select
        End Sub

        Private Sub NavigateEnterToWallDampStrength(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text制震壁付.KeyPress
            ' Enter in the 壁付 trio follows the Down ring. Only Text制震壁付 accepts any character; the
            ' 耐力 and 剛性 boxes below also filter what is typed.
            If e.KeyChar = ChrW(Keys.Enter) Then
                Text制震壁付耐力.Focus()
                e.Handled = True
            End If
        End Sub

        Private Sub NavigateEnterToWallDampStiffness(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text制震壁付耐力.KeyPress
            If e.KeyChar = ChrW(Keys.Enter) Then
                ' This is the same Enabled test as the Down arrow, so Enter and Down skip a
                ' disabled 剛性 box in the same way.
                If Text制震壁付剛性.Enabled Then
                    Text制震壁付剛性.Focus()
                Else
                    Text制震壁付.Focus()
                End If
                e.Handled = True
            ElseIf (e.KeyChar < StructuralCalc.Messages.П() Or e.KeyChar > StructuralCalc.Messages.hrp()) AndAlso (e.KeyChar <> StructuralCalc.Messages.ilm() And e.KeyChar <> StructuralCalc.Messages.iln()) Then
                e.Handled = True         '特定のキー以外をキャンセル
            End If
        End Sub

        Private Sub NavigateEnterToWallDamp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text制震壁付剛性.KeyPress
            ' Enter from Text制震壁付剛性 wraps to Text制震壁付, like Down.
            If e.KeyChar = ChrW(Keys.Enter) Then
                Text制震壁付.Focus()
                e.Handled = True
            ElseIf (e.KeyChar < StructuralCalc.Messages.П() Or e.KeyChar > StructuralCalc.Messages.hrp()) AndAlso (e.KeyChar <> StructuralCalc.Messages.ilm() And e.KeyChar <> StructuralCalc.Messages.iln()) Then
                e.Handled = True         '特定のキー以外をキャンセル
            End If
        End Sub

        Private Sub NavigateEnterToJointDampStrength(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text制震仕口.KeyPress
            ' Enter in the 仕口 trio follows its Down ring. Text制震仕口 itself has no character filter.
            If e.KeyChar = ChrW(Keys.Enter) Then
                Text制震仕口耐力.Focus()
                e.Handled = True
            End If
        End Sub

        Private Sub NavigateEnterToJointDampStiffness(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text制震仕口耐力.KeyPress
            If e.KeyChar = ChrW(Keys.Enter) Then
                If Text制震仕口剛性.Enabled Then
                    Text制震仕口剛性.Focus()
                Else
                    Text制震仕口.Focus()
                End If
                e.Handled = True
            ElseIf (e.KeyChar < StructuralCalc.Messages.П() Or e.KeyChar > StructuralCalc.Messages.hrp()) AndAlso (e.KeyChar <> StructuralCalc.Messages.ilm() And e.KeyChar <> StructuralCalc.Messages.iln()) Then
                e.Handled = True         '特定のキー以外をキャンセル
            End If
        End Sub

        Private Sub NavigateEnterToJointDamp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text制震仕口剛性.KeyPress
            ' Enter wraps from 剛性 to Text制震仕口, and the same filter applies to this box.
            If e.KeyChar = ChrW(Keys.Enter) Then
                Text制震仕口.Focus()
                e.Handled = True
            ElseIf (e.KeyChar < StructuralCalc.Messages.П() Or e.KeyChar > StructuralCalc.Messages.hrp()) AndAlso (e.KeyChar <> StructuralCalc.Messages.ilm() And e.KeyChar <> StructuralCalc.Messages.iln()) Then
                e.Handled = True         '特定のキー以外をキャンセル
            End If
        End Sub

        Private Sub NavigateArrowsFromFoundationNotes(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text地盤注意事項.KeyDown
            ' The three notes boxes form a ring. Down runs
            ' Text地盤注意事項→Text地形注意事項→Text基礎注意事項→Text地盤注意事項, and Up runs the other way. They have no
            ' KeyPress handlers, so Enter gets no routing in these boxes.
            Select Case e.KeyCode
                Case Keys.Up
                    Text基礎注意事項.Focus()
                    e.Handled = True
                Case Keys.Left
                    e.Handled = True
                Case Keys.Right
                    e.Handled = True
                Case Keys.Down
                    Text地形注意事項.Focus()
                    e.Handled = True
            End Select
        End Sub

        Private Sub NavigateArrowsFromGroundNotes(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text地形注意事項.KeyDown
            ' From Text地形注意事項, Up goes to Text地盤注意事項 and Down goes to Text基礎注意事項.
            Select Case e.KeyCode
                Case Keys.Up
                    Text地盤注意事項.Focus()
                    e.Handled = True
                Case Keys.Left
                    e.Handled = True
                Case Keys.Right
                    e.Handled = True
                Case Keys.Down
                    Text基礎注意事項.Focus()
                    e.Handled = True
            End Select
        End Sub

        Private Sub NavigateArrowsFromTerrainNotes(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text基礎注意事項.KeyDown
            ' From Text基礎注意事項, Down wraps to Text地盤注意事項, closing the ring.
            Select Case e.KeyCode
                Case Keys.Up
                    Text地形注意事項.Focus()
                    e.Handled = True
                Case Keys.Left
                    e.Handled = True
                Case Keys.Right
                    e.Handled = True
                Case Keys.Down
                    Text地盤注意事項.Focus()
                    e.Handled = True
            End Select
        End Sub

        Private Sub NavigateArrowsFromFloorRatioSpec1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text床倍率仕様1.KeyDown
            ' The floor grid has five rows, each with a 仕様 box and a 床倍率 box of the same number.
            ' With only two columns, Left and Right both jump to the other box in the same row. Up
            ' and Down stay in the same column and wrap.
            Select Case e.KeyCode
                Case Keys.Up
                    ' Up from row 1 wraps to row 5 in the 仕様 column.
                    Text床倍率仕様5.Focus()
                    e.Handled = True
                Case Keys.Left
                    Text床倍率1.Focus()
                    e.Handled = True
                Case Keys.Right
                    Text床倍率1.Focus()
                    e.Handled = True
                Case Keys.Down
                    Text床倍率仕様2.Focus()
                    e.Handled = True
            End Select
        End Sub
        Private Sub NavigateArrowsFromFloorRatio1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text床倍率1.KeyDown
            ' This is the 床倍率 column: Up from row 1 wraps to Text床倍率5, and Left or Right returns
            ' to Text床倍率仕様1.
            Select Case e.KeyCode
                Case Keys.Up
                    Text床倍率5.Focus()
                    e.Handled = True
                Case Keys.Left
                    Text床倍率仕様1.Focus()
                    e.Handled = True
                Case Keys.Right
                    Text床倍率仕様1.Focus()
                    e.Handled = True
                Case Keys.Down
                    Text床倍率2.Focus()
                    e.Handled = True
            End Select
        End Sub

        Private Sub NavigateArrowsFromFloorRatioSpec2(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text床倍率仕様2.KeyDown
            ' In row 2, Up and Down move within the 仕様 column, and the horizontal arrows toggle
            ' with Text床倍率2.
            Select Case e.KeyCode
                Case Keys.Up
                    Text床倍率仕様1.Focus()
                    e.Handled = True
                Case Keys.Left
                    Text床倍率2.Focus()
                    e.Handled = True
                Case Keys.Right
                    Text床倍率2.Focus()
                    e.Handled = True
                Case Keys.Down
                    Text床倍率仕様3.Focus()
                    e.Handled = True
            End Select
        End Sub
        Private Sub NavigateArrowsFromFloorRatio2(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text床倍率2.KeyDown
            ' In row 2 of the 床倍率 column, Up goes to row 1 and Down goes to row 3.
            Select Case e.KeyCode
                Case Keys.Up
                    Text床倍率1.Focus()
                    e.Handled = True
                Case Keys.Left
                    Text床倍率仕様2.Focus()
                    e.Handled = True
                Case Keys.Right
                    Text床倍率仕様2.Focus()
                    e.Handled = True
                Case Keys.Down
                    Text床倍率3.Focus()
                    e.Handled = True
            End Select
        End Sub

        Private Sub NavigateArrowsFromFloorRatioSpec3(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text床倍率仕様3.KeyDown
            ' Row 3 of the 仕様 column pairs with Text床倍率3.
            Select Case e.KeyCode
                Case Keys.Up
                    Text床倍率仕様2.Focus()
                    e.Handled = True
                Case Keys.Left
                    Text床倍率3.Focus()
                    e.Handled = True
                Case Keys.Right
                    Text床倍率3.Focus()
                    e.Handled = True
                Case Keys.Down
                    Text床倍率仕様4.Focus()
                    e.Handled = True
            End Select
        End Sub

        Private Sub NavigateArrowsFromFloorRatio3(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text床倍率3.KeyDown
            ' Row 3 of the 床倍率 column pairs with Text床倍率仕様3.
            Select Case e.KeyCode
                Case Keys.Up
                    Text床倍率2.Focus()
                    e.Handled = True
                Case Keys.Left
                    Text床倍率仕様3.Focus()
                    e.Handled = True
                Case Keys.Right
                    Text床倍率仕様3.Focus()
                    e.Handled = True
                Case Keys.Down
                    Text床倍率4.Focus()
                    e.Handled = True
            End Select
        End Sub

        Private Sub NavigateArrowsFromFloorRatioSpec4(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text床倍率仕様4.KeyDown
            ' Row 4 of the 仕様 column pairs with Text床倍率4.
            Select Case e.KeyCode
                Case Keys.Up
                    Text床倍率仕様3.Focus()
                    e.Handled = True
                Case Keys.Left
                    Text床倍率4.Focus()
                    e.Handled = True
                Case Keys.Right
                    Text床倍率4.Focus()
                    e.Handled = True
                Case Keys.Down
                    Text床倍率仕様5.Focus()
                    e.Handled = True
            End Select
        End Sub

        Private Sub NavigateArrowsFromFloorRatio4(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text床倍率4.KeyDown
            ' Row 4 of the 床倍率 column pairs with Text床倍率仕様4.
            Select Case e.KeyCode
                Case Keys.Up
                    Text床倍率3.Focus()
                    e.Handled = True
                Case Keys.Left
                    Text床倍率仕様4.Focus()
                    e.Handled = True
                Case Keys.Right
                    Text床倍率仕様4.Focus()
                    e.Handled = True
                Case Keys.Down
                    Text床倍率5.Focus()
                    e.Handled = True
            End Select
        End Sub

        Private Sub NavigateArrowsFromFloorRatioSpec5(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text床倍率仕様5.KeyDown
            ' Row 5 of the 仕様 column pairs with Text床倍率5.
            Select Case e.KeyCode
                Case Keys.Up
                    Text床倍率仕様4.Focus()
                    e.Handled = True
                Case Keys.Left
                    Text床倍率5.Focus()
                    e.Handled = True
                Case Keys.Right
                    Text床倍率5.Focus()
                    e.Handled = True
                Case Keys.Down
                    ' Down from row 5 wraps to Text床倍率仕様1.
                    Text床倍率仕様1.Focus()
                    e.Handled = True
            End Select
        End Sub

        Private Sub NavigateArrowsFromFloorRatio5(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text床倍率5.KeyDown
            Select Case e.KeyCode
                Case Keys.Up
                    Text床倍率4.Focus()
                    e.Handled = True
                Case Keys.Left
                    Text床倍率仕様5.Focus()
                    e.Handled = True
                Case Keys.Right
                    Text床倍率仕様5.Focus()
                    e.Handled = True
                Case Keys.Down
                    ' Down from Text床倍率5 wraps to Text床倍率1, closing the second column.
                    Text床倍率1.Focus()
                    e.Handled = True
            End Select
        End Sub
        Private Sub NavigateEnterToFloorRatio1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text床倍率仕様1.KeyPress
            ' Enter walks the grid row by row rather than down a column: 仕様1→床倍率1→仕様2→床倍率2 and so
            ' on, up to 床倍率5→仕様1, which makes a ring of ten stops. For example, pressing Enter
            ' three times starting in Text床倍率仕様1 lands in Text床倍率2.
            If e.KeyChar = ChrW(Keys.Enter) Then
                Text床倍率1.Focus()
                e.Handled = True
            End If
        End Sub

        Private Sub NavigateEnterToFloorRatioSpec2(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text床倍率1.KeyPress
            ' Enter in a 床倍率 box moves to the next row's 仕様 box. These boxes also apply the same
            ' character filter as the damper value boxes, while the 仕様 boxes accept any character.
            If e.KeyChar = ChrW(Keys.Enter) Then
                Text床倍率仕様2.Focus()
                e.Handled = True
            ElseIf (e.KeyChar < StructuralCalc.Messages.П() Or e.KeyChar > StructuralCalc.Messages.hrp()) AndAlso (e.KeyChar <> StructuralCalc.Messages.ilm() And e.KeyChar <> StructuralCalc.Messages.iln()) Then
                e.Handled = True         '特定のキー以外をキャンセル
            End If
        End Sub

        Private Sub NavigateEnterToFloorRatio2(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text床倍率仕様2.KeyPress
            ' Enter from 仕様2 goes across to 床倍率2 in the same row.
            If e.KeyChar = ChrW(Keys.Enter) Then
                Text床倍率2.Focus()
                e.Handled = True
            End If
        End Sub

        Private Sub NavigateEnterToFloorRatioSpec3(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text床倍率2.KeyPress
            ' Enter from 床倍率2 goes down to 仕様3, and other characters pass through the shared
            ' filter.
            If e.KeyChar = ChrW(Keys.Enter) Then
                Text床倍率仕様3.Focus()
                e.Handled = True
            ElseIf (e.KeyChar < StructuralCalc.Messages.П() Or e.KeyChar > StructuralCalc.Messages.hrp()) AndAlso (e.KeyChar <> StructuralCalc.Messages.ilm() And e.KeyChar <> StructuralCalc.Messages.iln()) Then
                e.Handled = True         '特定のキー以外をキャンセル
            End If
        End Sub

        Private Sub NavigateEnterToFloorRatio3(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text床倍率仕様3.KeyPress
            ' Enter from 仕様3 goes across to 床倍率3.
            If e.KeyChar = ChrW(Keys.Enter) Then
                Text床倍率3.Focus()
                e.Handled = True
            End If
        End Sub

        Private Sub NavigateEnterToFloorRatioSpec4(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text床倍率3.KeyPress
            ' Enter from 床倍率3 goes down to 仕様4, using the same filter.
            If e.KeyChar = ChrW(Keys.Enter) Then
                Text床倍率仕様4.Focus()
                e.Handled = True
            ElseIf (e.KeyChar < StructuralCalc.Messages.П() Or e.KeyChar > StructuralCalc.Messages.hrp()) AndAlso (e.KeyChar <> StructuralCalc.Messages.ilm() And e.KeyChar <> StructuralCalc.Messages.iln()) Then
                e.Handled = True         '特定のキー以外をキャンセル
            End If
        End Sub

        Private Sub NavigateEnterToFloorRatio4(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text床倍率仕様4.KeyPress
            ' Enter from 仕様4 goes across to 床倍率4.
            If e.KeyChar = ChrW(Keys.Enter) Then
                Text床倍率4.Focus()
                e.Handled = True
            End If
        End Sub

        Private Sub NavigateEnterToFloorRatioSpec5(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text床倍率4.KeyPress
            ' Enter from 床倍率4 goes down to 仕様5, using the same filter.
            If e.KeyChar = ChrW(Keys.Enter) Then
                Text床倍率仕様5.Focus()
                e.Handled = True
            ElseIf (e.KeyChar < StructuralCalc.Messages.П() Or e.KeyChar > StructuralCalc.Messages.hrp()) AndAlso (e.KeyChar <> StructuralCalc.Messages.ilm() And e.KeyChar <> StructuralCalc.Messages.iln()) Then
                e.Handled = True         '特定のキー以外をキャンセル
            End If
        End Sub

        Private Sub NavigateEnterToFloorRatio5(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text床倍率仕様5.KeyPress
            ' Enter from 仕様5 goes across to 床倍率5, the last stop before the wrap.
            If e.KeyChar = ChrW(Keys.Enter) Then
                Text床倍率5.Focus()
                e.Handled = True
            End If
        End Sub

        Private Sub NavigateEnterToFloorRatioSpec1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text床倍率5.KeyPress
            ' Enter from Text床倍率5 wraps to Text床倍率仕様1, closing the ten-stop ring, and it still
            ' applies the character filter.
            If e.KeyChar = ChrW(Keys.Enter) Then
                Text床倍率仕様1.Focus()
                e.Handled = True
            ElseIf (e.KeyChar < StructuralCalc.Messages.П() Or e.KeyChar > StructuralCalc.Messages.hrp()) AndAlso (e.KeyChar <> StructuralCalc.Messages.ilm() And e.KeyChar <> StructuralCalc.Messages.iln()) Then
                e.Handled = True         '特定のキー以外をキャンセル
            End If
        End Sub
    End Class
End Namespace
