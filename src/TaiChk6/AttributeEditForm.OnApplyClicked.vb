Imports Microsoft.VisualBasic.CompilerServices
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class AttributeEditForm
    Inherits System.Windows.Forms.Form

    '設定
    Private Sub OnApplyClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button設定.Click, Button終了.Click

        ' Shared handler for Apply and Exit. On Apply it checks the input for the current mode,
        ' writes the edits into SharedState.CadData or SharedState.SutiNyurokuData and, in numeric
        ' input mode, builds the preview points. Every failed check shows a message and leaves
        ' with Exit Sub, so nothing after that check is written.
        Dim i As Integer
        ' kaku is the display zoom factor. Every preview point below is multiplied by scaleFactor
        ' and then by kaku before Int truncates it to a pixel, so the same world coordinate lands
        ' on different pixels at different zoom steps.
        Dim kaku As Single
        ' j scans CadData in the damper and face-material loops. m counts the matching edge rows
        ' in the room and storage loops, so that each successive match is given the next side of
        ' the rectangle.
        Dim j, m As Integer
        Dim temp(,) As Double
        Dim WKYCHK As Double
        ' temp1 takes a KabeYoso face entry as a string, so that an empty entry can be told apart
        ' from a filled one inside the bulk loop.
        Dim temp1 As String

        WKYCHK = 0
        ReDim temp(1, 1)

        kaku = 0
        ' Turns the zoom step into a factor: steps 1 to 5 give 1.0 to 2.0 in 0.25 increments. Any
        ' other step leaves kaku at 0, and every preview point then comes out as 0.
        If SharedState.HyojiKakudairitu = 1 Then
            ' Step 1 is the unscaled view. Points map through scaleFactor alone, so with
            ' scaleFactor 10 the world x 3.64 becomes Int(36.4) = 36.
            kaku = 1.0
        ElseIf SharedState.HyojiKakudairitu = 2 Then
            ' Example for step 2: with scaleFactor 10, the world x 2.0 gives Int(2.0 * 10 * 1.25)
            ' = 25 pixels.
            kaku = 1.25
        ElseIf SharedState.HyojiKakudairitu = 3 Then
            ' Example for step 3: with scaleFactor 10, the world x 2.0 gives Int(30.0) = 30
            ' pixels, and 3.64 gives Int(54.6) = 54.
            kaku = 1.5
        ElseIf SharedState.HyojiKakudairitu = 4 Then
            ' Example for step 4: with scaleFactor 10, the world x 2.0 gives Int(35.0) = 35
            ' pixels.
            kaku = 1.75
        ElseIf SharedState.HyojiKakudairitu = 5 Then
            ' Step 5 doubles the unscaled result. With scaleFactor 10, the world x 2.0 gives
            ' Int(40.0) = 40 pixels.
            kaku = 2.0
        End If

        ' Cleared on every click. Only the opening branch sets it back to True, so after any other
        ' Apply it stays False.
        SharedState.DokurituHenkoChk = False

        ' The value that picks the branch is read late-bound from the sender, through the property
        ' named by Messages.ilo. 0 runs the apply path and 1 the exit path; any other value does
        ' nothing at all.
        Select Case CallByName(sender, Messages.ilo, CallType.Get)
            ' This is the Apply path. Bulk wall mode validates, writes every matching row and
            ' closes. The single-row and per-task branches each validate and write one target, and
            ' then either return with the dialog still open or set up a preview and close it.
            Case 0
                ' Set before any validation. An Apply that is later rejected still leaves HozonCHK
                ' True.
                SharedState.HozonCHK = True
                ' Bulk mode. Every wall row with CadData(i, 7) = 5 and CadData(i, 0) = 4 gets the
                ' checked attributes, and unchecked groups keep their stored values.
                If SharedState.WorkSentakuSyile = 1 And SharedState.WorkStyle = 112 Then
                    ' Each attribute group in bulk mode is gated by its own check box. Only
                    ' checked groups are validated, so an out-of-range value in a group whose box
                    ' is unticked is ignored here and is also not written by the loop.
                    If Check壁内法高.Checked = True Then
                        ' Val reads only the leading numeric part of the text, and an empty box
                        ' reads as 0. Heights above 4 are rejected here and in the checks that
                        ' follow.
                        If Val(Text壁内法高.Text) > 4 Then
                            ' Example: 4.2 is refused, while exactly 4 passes, because the test is
                            ' strictly greater than 4. Nothing is zero-checked here, so a blank
                            ' box reads as 0 and passes this test. The clear height is clamped
                            ' later, inside the row loop, against 構造横架 for the current floor.
                            MessageBox.Show(Messages.kyk, Messages.imf, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                            Exit Sub
                        End If
                    End If
                    ' The outer face height is checked only while its box is both ticked and
                    ' enabled. A disabled box is skipped here, and also in the write loop below,
                    ' so its text never reaches column 35.
                    If Check外面材要素高.Checked = True Then
                        If Text外面材要素高.Enabled = True Then
                            If Val(Text外面材要素高.Text) > 4 Then
                                MessageBox.Show(Messages.kyl, Messages.imf, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                Exit Sub
                            End If
                        End If
                    End If
                    ' The inner face follows the same rule as the outer face, with its own
                    ' message, so the user can tell which box failed.
                    If Check内面材要素高.Checked = True Then
                        If Text内面材要素高.Enabled = True Then
                            If Val(Text内面材要素高.Text) > 4 Then
                                MessageBox.Show(Messages.kyt, Messages.imf, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                Exit Sub
                            End If
                            ' The floor-height test sits inside the inner-face branch, so it runs
                            ' only when the inner-face group is ticked and its box is enabled.
                            ' With the inner face unticked, a floor height above 4 passes this
                            ' stage, and the loop still writes it to column 39 when Check横架材上端上端
                            ' is ticked.
                            If Check横架材上端上端.Checked = True Then
                                If Val(Text階高変更.Text) > 4 Then
                                    MessageBox.Show(Messages.kym, Messages.imf, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                    Exit Sub

                                End If
                            End If
                        End If
                    End If
                    ' The opening-height limits apply only when 耐力低減計算 is 2 and the opening-method
                    ' box is ticked. In any other mode the two opening boxes are not examined at
                    ' all before the loop.
                    If SharedState.耐力低減計算 = 2 Then
                        If Check開口低減方法.Checked = True Then
                            ' An empty box or a zero counts as "not given" and is cleared, so
                            ' later Val calls read 0. Any other value must lie within 0.36 to 3
                            ' inclusive. For example, 0.3 and 3.1 are rejected, while 0.36 and 3
                            ' pass.
                            If Text開口垂れ壁.Text = "" Or Val(Text開口垂れ壁.Text) = 0 Then
                                Text開口垂れ壁.Text = ""
                            Else
                                ' In this Else branch the box holds a nonzero value, so only the
                                ' numeric bounds decide. Example: 0.35 is refused with the
                                ' lower-bound message for the 垂れ壁 box, and 3.2 with the
                                ' upper-bound message.
                                If Text開口垂れ壁.Text <> "" And Val(Text開口垂れ壁.Text) < 0.36 Then
                                    MessageBox.Show(Messages.kyn, Messages.imf, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                    Exit Sub
                                End If
                                If Text開口垂れ壁.Text <> "" And Val(Text開口垂れ壁.Text) > 3 Then
                                    MessageBox.Show(Messages.kyo, Messages.imf, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                    Exit Sub
                                End If
                            End If
                            ' The 腰壁 box is checked separately from the 垂れ壁 box. Blanking one box
                            ' never blanks the other, so a single valid height with the other box
                            ' empty is accepted.
                            If Text開口腰壁.Text = "" Or Val(Text開口腰壁.Text) = 0 Then
                                Text開口腰壁.Text = ""
                            Else
                                ' Example: 0.2 in the 腰壁 box is refused. 0.36 passes, because the
                                ' test is strictly less than 0.36.
                                If Text開口腰壁.Text <> "" And Val(Text開口腰壁.Text) < 0.36 Then
                                    MessageBox.Show(Messages.kyp, Messages.imf, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                    Exit Sub
                                End If
                                If Text開口腰壁.Text <> "" And Val(Text開口腰壁.Text) > 3 Then
                                    MessageBox.Show(Messages.kyq, Messages.imf, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                    Exit Sub
                                End If
                            End If
                            ' Both boxes may be blank on their own, but not together: the opening
                            ' reduction needs at least one nonzero height.
                            If Val(Text開口垂れ壁.Text) = 0 And Val(Text開口腰壁.Text) = 0 Then
                                ' Example: 垂れ壁 blank with 腰壁 set to 0 both read as 0, so the Apply
                                ' stops. 垂れ壁 0.5 with 腰壁 blank passes, and the loop then stores
                                ' 0.5 and 0 in columns 62 and 63.
                                MessageBox.Show(Messages.kyr, Messages.imf, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                Exit Sub
                            End If
                        End If
                    End If
                    ' The joint group asks for confirmation only in mode 2, which is also the only
                    ' mode in which the loop writes the short-term tension to column 27. In other
                    ' modes nothing in this group is validated before the loop.
                    If Check接合部仕様.Checked = True Then
                        If SharedState.耐力低減計算 = 2 Then
                            ' A zero short-term tension value is not an error. It only asks for
                            ' confirmation, and any answer but Yes cancels the whole Apply.
                            If Val(Text接合部短期引張.Text) = 0 Then
                                ' An answer other than Yes returns before the loop runs. No row
                                ' then receives any of the checked groups, including groups that
                                ' had already passed their own checks.
                                If MessageBox.Show(Messages.kys, Messages.ilu, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> System.Windows.Forms.DialogResult.Yes Then
                                    Exit Sub
                                End If
                            End If
                        End If
                    End If
                    ' q and r count the walls whose element has an outer or an inner face. In the
                    ' code shown they are only incremented.
                    Dim q, r As Integer
                    q = 0
                    r = 0

                    ' The scan covers rows 1 to LineCount, so row 0 is never visited. Each row is
                    ' tested on its own, which means every qualifying row takes the same values
                    ' from the form in the same pass.
                    For i = 1 To SharedState.LineCount
                        If SharedState.CadData(i, 7) = 5 And SharedState.CadData(i, 0) = 4 Then

                            If Check壁番号.Checked = True Then
                                ' Column 9 holds the element number as _itemTwo + 1, which is
                                ' 1-based. KabeYoso rows are 0-based, which is why the face
                                ' lookups further down subtract 1. If Check壁番号 is unchecked, those
                                ' lookups use the number already stored on the row.
                                SharedState.CadData(i, 9) = _itemTwo + 1
                                ' Columns 10, 13, 14 and 15 copy KabeYoso columns 16, 17, 6 and 11
                                ' of the chosen element. The single-wall path uses the same
                                ' mapping, except that it keeps a flipped brace code in column 13
                                ' where this path copies the element code directly.
                                SharedState.CadData(i, 10) = SharedState.KabeYoso(_itemTwo, 16)
                                SharedState.CadData(i, 13) = SharedState.KabeYoso(_itemTwo, 17)
                                SharedState.CadData(i, 14) = SharedState.KabeYoso(_itemTwo, 6)
                                SharedState.CadData(i, 15) = SharedState.KabeYoso(_itemTwo, 11)
                            End If

                            ' In bulk mode, the opening width and type in columns 20 and 21 and
                            ' the reduction columns 62 to 64 all sit under this one check box. The
                            ' single-wall path writes columns 20 and 21 on every Apply instead.
                            If Check開口低減の根拠.Checked = True Then

                                ' Radio開口幅1 clears both columns 20 and 21. Otherwise column 20 is
                                ' set only by Radio開口幅2, and column 21 only by one of the type
                                ' radios. With none of those checked, the old values stay.
                                If Radio開口幅1.Checked = True Then
                                    SharedState.CadData(i, 20) = 0
                                    SharedState.CadData(i, 21) = 0
                                Else
                                    If Radio開口幅2.Checked = True Then
                                        SharedState.CadData(i, 20) = 1
                                    End If
                                    If Radio開口種1.Checked = True Then
                                        SharedState.CadData(i, 21) = 1
                                    ElseIf Radio開口種2.Checked = True Then
                                        SharedState.CadData(i, 21) = 2
                                    End If
                                End If
                                ' Columns 62 to 64 change only when 耐力低減計算 is 1 or 2. Mode 1
                                ' always zeroes them, and any other mode leaves them as stored.
                                If SharedState.耐力低減計算 = 1 Then
                                    SharedState.CadData(i, 62) = 0
                                    SharedState.CadData(i, 63) = 0
                                    SharedState.CadData(i, 64) = 0
                                ElseIf SharedState.耐力低減計算 = 2 Then
                                    If Check開口低減方法.Checked = True Then
                                        ' Val of the validated text is stored here, so a box that
                                        ' was cleared above stores 0 while the other box may hold
                                        ' a height between 0.36 and 3.
                                        SharedState.CadData(i, 62) = Val(Text開口垂れ壁.Text)
                                        SharedState.CadData(i, 63) = Val(Text開口腰壁.Text)
                                        ' Column 64 becomes 1 only together with the two heights,
                                        ' and it returns to 0 whenever columns 62 and 63 are
                                        ' zeroed. The three columns therefore always change as a
                                        ' set.
                                        SharedState.CadData(i, 64) = 1
                                    Else
                                        SharedState.CadData(i, 62) = 0
                                        SharedState.CadData(i, 63) = 0
                                        SharedState.CadData(i, 64) = 0
                                    End If
                                End If
                            End If

                            If Check接合部仕様.Checked = True Then
                                ' W2SetugoNo is read from SharedState, not from a control on this
                                ' form, so the joint choice must already be stored there when
                                ' Apply is pressed. Every matching row gets that same number.
                                SharedState.CadData(i, 16) = SharedState.W2SetugoNo
                                ' When the group is ticked, the retrofit flag is rewritten every
                                ' time: 1 if Check接仕変改修 is ticked and 0 otherwise. An unticked
                                ' group leaves column 25 as stored.
                                If Check接仕変改修.Checked = True Then
                                    SharedState.CadData(i, 25) = 1
                                Else
                                    SharedState.CadData(i, 25) = 0
                                End If
                                If SharedState.耐力低減計算 = 2 Then
                                    ' Column 27 is written only in mode 2, which matches the
                                    ' zero-value confirmation above. A blank tension box stores 0
                                    ' once the user has confirmed.
                                    SharedState.CadData(i, 27) = Val(Text接合部短期引張.Text)
                                End If
                            End If
                            If Check基礎仕様.Checked = True Then
                                ' Foundation choice and retrofit flag apply only when Kaisu = 1.
                                ' For any other floor, column 23 is forced to 1 and column 26 to
                                ' 0, whatever the radios say.
                                If SharedState.Kaisu = 1 Then
                                    ' On the first floor with no foundation radio checked, column
                                    ' 23 keeps its stored value, while column 26 is still
                                    ' rewritten from Check基仕変改修.
                                    If Radio基仕変1.Checked = True Then
                                        SharedState.CadData(i, 23) = 1
                                    ElseIf Radio基仕変2.Checked = True Then
                                        SharedState.CadData(i, 23) = 2
                                    ElseIf Radio基仕変3.Checked = True Then
                                        SharedState.CadData(i, 23) = 3
                                    End If
                                    If Check基仕変改修.Checked = True Then
                                        SharedState.CadData(i, 26) = 1
                                    Else
                                        SharedState.CadData(i, 26) = 0
                                    End If
                                Else
                                    SharedState.CadData(i, 23) = 1
                                    SharedState.CadData(i, 26) = 0
                                End If
                            End If
                            If SharedState.TaiShindan = 2 Then

                            End If
                            If Check壁内法高.Checked = True Then
                                ' Clear height is clamped. A value below 1.0 or above 構造横架(Kaisu)
                                ' is replaced by 構造横架(Kaisu) in both the box and the data.
                                ' Example: with 構造横架 at 2.73, an input of 0.5 or 3.0 becomes 2.73.
                                If Val(Text壁内法高.Text) < 1.0 Or Val(Text壁内法高.Text) > SharedState.構造横架(SharedState.Kaisu) Then
                                    Text壁内法高.Text = Format(SharedState.構造横架(SharedState.Kaisu), Messages.ihk)
                                    SharedState.CadData(i, 32) = SharedState.構造横架(SharedState.Kaisu)
                                Else
                                    SharedState.CadData(i, 32) = Val(Text壁内法高.Text)
                                End If
                            End If
                            If Check外面材要素高.Checked = True And Text外面材要素高.Enabled = True Then
                                ' Column 0 of the wall's KabeYoso row is the outer face entry.
                                ' When it is empty, the outer face height is forced to 0 whatever
                                ' was typed.
                                temp1 = SharedState.KabeYoso(SharedState.CadData(i, 9) - 1, 0)
                                If temp1 <> "" Then
                                    q = q + 1
                                    ' Both branches store Val of the text, and a zero result
                                    ' stores 0. Unlike the single-wall path, bulk mode stores the
                                    ' face height without the 70% test against the clear height.
                                    If Val(Text外面材要素高.Text) = 0 Then
                                        SharedState.CadData(i, 35) = 0
                                    Else
                                        ' Example: typing 2.5 stores 2.5 on every matching wall
                                        ' whose element has an outer face entry. Walls without
                                        ' that entry get 0.
                                        SharedState.CadData(i, 35) = Val(Text外面材要素高.Text)
                                    End If
                                Else
                                    SharedState.CadData(i, 35) = 0

                                End If
                            End If
                            If Check内面材要素高.Checked = True And Text内面材要素高.Enabled = True Then
                                ' Column 2 of the wall's KabeYoso row is the inner face entry. The
                                ' same rule applies: an empty entry forces the height to 0.
                                temp1 = SharedState.KabeYoso(SharedState.CadData(i, 9) - 1, 2)
                                If temp1 <> "" Then
                                    r = r + 1
                                    If Val(Text内面材要素高.Text) = 0 Then
                                        SharedState.CadData(i, 36) = 0
                                    Else
                                        SharedState.CadData(i, 36) = Val(Text内面材要素高.Text)
                                    End If
                                Else
                                    SharedState.CadData(i, 36) = 0
                                End If
                            End If

                            ' Column 39 takes the floor height as entered. A blank or zero box
                            ' stores 0, and the value itself is not clamped against 構造横架 the way
                            ' column 32 is.
                            If Check横架材上端上端.Checked = True Then
                                If Val(Text階高変更.Text) = 0 Then
                                    SharedState.CadData(i, 39) = 0
                                Else
                                    ' Every matching row gets the same floor height, because the
                                    ' text is read again on each pass and nothing in the loop
                                    ' changes it.
                                    SharedState.CadData(i, 39) = Val(Text階高変更.Text)
                                End If
                            End If
                        End If
                    Next i
                Else

                    ' Single-row edit of the line at WWorkLine. WorkStyle 35 is excluded here
                    ' because the numeric input branch below handles it.
                    If SharedState.WWorkLine <> 0 And SharedState.WorkSentakuSyile = 1 And SharedState.WorkStyle <> TypeWorkStyle.StairView Then
                        '印刷物の時は部屋名の変更はしない（旧プログラムでは部屋名の変更をしていたが）
                        If SharedState.CadData(SharedState.WWorkLine, 12) = 1 Then
                            ' Column 12 is the direction code: 1 for a line with equal y, 2 for
                            ' equal x. Length plus change must stay positive. Example: length 1.82
                            ' with change -2.0 gives -0.18 and is rejected.
                            If Val(TextXDirectionLength.Text) + Val(TextXDirectionChange.Text) <= 0 Then
                                MessageBox.Show(Messages.kxy, Messages.imf, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                Exit Sub
                            End If
                        ElseIf SharedState.CadData(SharedState.WWorkLine, 12) = 2 Then
                            ' Direction code 2 checks the Y pair in the same way. Codes 3 and 4,
                            ' which are given to lines with neither coordinate pair equal, skip
                            ' both length checks.
                            If Val(TextYDirectionLength.Text) + Val(TextYDirectionChange.Text) <= 0 Then
                                MessageBox.Show(Messages.kxy, Messages.imf, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                Exit Sub
                            End If
                        End If
                        ' The opening rules repeat those of bulk mode. Here they run whenever the
                        ' opening-method box is ticked in mode 2, without any dependence on
                        ' Check開口低減の根拠.
                        If SharedState.耐力低減計算 = 2 Then
                            If Check開口低減方法.Checked = True Then
                                If Text開口垂れ壁.Text = "" Or Val(Text開口垂れ壁.Text) = 0 Then
                                    Text開口垂れ壁.Text = ""
                                Else
                                    If Text開口垂れ壁.Text <> "" And Val(Text開口垂れ壁.Text) < 0.36 Then
                                        MessageBox.Show(Messages.kyn, Messages.imf, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                        Exit Sub
                                    End If
                                    If Text開口垂れ壁.Text <> "" And Val(Text開口垂れ壁.Text) > 3 Then
                                        MessageBox.Show(Messages.kyo, Messages.imf, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                        Exit Sub
                                    End If
                                End If
                                If Text開口腰壁.Text = "" Or Val(Text開口腰壁.Text) = 0 Then
                                    Text開口腰壁.Text = ""
                                Else
                                    If Text開口腰壁.Text <> "" And Val(Text開口腰壁.Text) < 0.36 Then
                                        MessageBox.Show(Messages.kyp, Messages.imf, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                        Exit Sub
                                    End If
                                    If Text開口腰壁.Text <> "" And Val(Text開口腰壁.Text) > 3 Then
                                        MessageBox.Show(Messages.kyq, Messages.imf, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                        Exit Sub
                                    End If
                                End If
                                If Val(Text開口垂れ壁.Text) = 0 And Val(Text開口腰壁.Text) = 0 Then
                                    MessageBox.Show(Messages.kyr, Messages.imf, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                    Exit Sub
                                End If
                            End If
                        End If

                        ' Stored before the wall-type test, so it applies to every row type in
                        ' this branch. A zero or negative value clears the box.
                        SharedState.CadData(SharedState.WWorkLine, 39) = Val(Text階高変更.Text)
                        If Val(Text階高変更.Text) > 0 Then
                            ' Reformatting reads the stored column back, so the box shows the
                            ' stored number in the Messages.ihk format. Example: 2.9 stays 2.9,
                            ' but shown in that format.
                            Text階高変更.Text = Format(Val(SharedState.CadData(SharedState.WWorkLine, 39)), Messages.ihk)
                        Else
                            Text階高変更.Text = ""
                        End If
                        If SharedState.耐力低減計算 = 2 Then
                            ' Column 27 is written here for every row type, and the wall branch
                            ' below writes the same value again. A non-wall row in mode 2
                            ' therefore still receives the tension value.
                            SharedState.CadData(SharedState.WWorkLine, 27) = Val(Text接合部短期引張.Text)
                        End If

                        ' ComputeBounds leaves x1, x2, y1, y2 in _bounds(0) to _bounds(3).
                        ComputeBounds()

                        ' Type 4 selects the wall branch, and every write in it targets the single
                        ' row at WWorkLine. Any other row type only has columns 1 to 4 moved, in
                        ' the Else branch.
                        If SharedState.CadData(SharedState.WWorkLine, 0) = 4 Then
                            ' CadData stores them as column 1 = x1, 2 = y1, 3 = x2, 4 = y2. Int
                            ' floors, so Int(v * 10 + 0.1) / 10 cuts to one decimal after a small
                            ' upward nudge. Examples: 3.695 gives Int(37.05) = 37, so 3.7; 3.64
                            ' gives 3.6; -1.25 gives Int(-12.4) = -13, so -1.3.
                            SharedState.CadData(SharedState.WWorkLine, 1) = Int(_bounds(0) * 10 + 0.1) / 10
                            SharedState.CadData(SharedState.WWorkLine, 2) = Int(_bounds(2) * 10 + 0.1) / 10
                            SharedState.CadData(SharedState.WWorkLine, 3) = Int(_bounds(1) * 10 + 0.1) / 10
                            SharedState.CadData(SharedState.WWorkLine, 4) = Int(_bounds(3) * 10 + 0.1) / 10

                            ' The direction code is recomputed from the new bounds. It is 1 for
                            ' equal y and 2 for equal x. Otherwise the x span and the y span are
                            ' compared through the System.Math method named by Messages.idw,
                            ' called late-bound. A result of greater than or equal gives 3, so a
                            ' tie goes to 3, and anything else gives 4.
                            If _bounds(2) = _bounds(3) Then
                                SharedState.CadData(SharedState.WWorkLine, 12) = 1
                            ElseIf _bounds(0) = _bounds(1) Then
                                SharedState.CadData(SharedState.WWorkLine, 12) = 2
                            ElseIf NewLateBinding.LateGet(Nothing, GetType(System.Math), Messages.idw, New Object() {_bounds(0) - _bounds(1)}, Nothing, Nothing, Nothing) >= NewLateBinding.LateGet(Nothing, GetType(System.Math), Messages.idw, New Object() {_bounds(2) - _bounds(3)}, Nothing, Nothing, Nothing) Then
                                SharedState.CadData(SharedState.WWorkLine, 12) = 3
                            Else
                                SharedState.CadData(SharedState.WWorkLine, 12) = 4
                            End If

                            ' Taken from column 7 before any of the writes below.
                            SharedState.KabeColor = SharedState.CadData(SharedState.WWorkLine, 7)

                            ' _itemTwo is a 0-based element index. Storing it plus one keeps
                            ' column 9 1-based, as in the bulk path, so _itemTwo 0 stores 1.
                            SharedState.CadData(SharedState.WWorkLine, 9) = _itemTwo + 1

                            ' Column 14 is read back later as the multiplier in the column 40
                            ' formula, so it must be written before that formula runs. Changing
                            ' the element therefore changes the derived value in the same Apply.
                            SharedState.CadData(SharedState.WWorkLine, 14) = SharedState.KabeYoso(_itemTwo, 6)
                            SharedState.CadData(SharedState.WWorkLine, 15) = SharedState.KabeYoso(_itemTwo, 11)

                            SharedState.CadData(SharedState.WWorkLine, 16) = SharedState.W2SetugoNo
                            SharedState.CadData(SharedState.WWorkLine, 10) = SharedState.KabeYoso(_itemTwo, 16)
                            ' If the wall already holds brace code 2, 5 or 8 and the new element
                            ' gives 1, 4 or 7, the stored code becomes 2, 5 or 8 instead. This
                            ' keeps the flipped orientation across an element change. Example:
                            ' stored 5 with element code 4 stays 5. In every other case the
                            ' element's code is copied.
                            If SharedState.CadData(SharedState.WWorkLine, 13) = 2 Or SharedState.CadData(SharedState.WWorkLine, 13) = 5 Or SharedState.CadData(SharedState.WWorkLine, 13) = 8 Then
                                If SharedState.KabeYoso(_itemTwo, 17) = 1 Then
                                    ' Example: stored code 2 with element code 1 stays 2. Stored
                                    ' code 2 with element code 3 takes 3, because 3 is not one of
                                    ' the three remapped codes.
                                    SharedState.CadData(SharedState.WWorkLine, 13) = 2
                                ElseIf SharedState.KabeYoso(_itemTwo, 17) = 4 Then
                                    SharedState.CadData(SharedState.WWorkLine, 13) = 5
                                ElseIf SharedState.KabeYoso(_itemTwo, 17) = 7 Then
                                    SharedState.CadData(SharedState.WWorkLine, 13) = 8
                                Else
                                    ' Here the element gives a code other than 1, 4 or 7, so the
                                    ' element's code replaces the stored flipped code even though
                                    ' that code was 2, 5 or 8.
                                    SharedState.CadData(SharedState.WWorkLine, 13) = SharedState.KabeYoso(_itemTwo, 17)
                                End If
                            Else
                                SharedState.CadData(SharedState.WWorkLine, 13) = SharedState.KabeYoso(_itemTwo, 17)
                            End If


                            ' Writes column 16 a second time with the same value as above.
                            SharedState.CadData(SharedState.WWorkLine, 16) = SharedState.W2SetugoNo

                            If SharedState.耐力低減計算 = 2 Then
                                SharedState.CadData(SharedState.WWorkLine, 27) = Val(Text接合部短期引張.Text)
                            End If
                            ' Deterioration fields are written only when TaiShindan = 2. If no
                            ' radio in a group is checked, that group's column keeps its old
                            ' value.
                            If SharedState.TaiShindan = 2 Then
                                ' The axis group stores 5, 6 or 7 in column 50, while the outer,
                                ' middle and inner groups store 1, 2 or 3 in columns 53, 56 and
                                ' 59. If more than one radio in a group were checked, the later If
                                ' would win, because each test runs in turn.
                                If Radio軸劣変1.Checked = True Then
                                    SharedState.CadData(SharedState.WWorkLine, 50) = 5
                                End If
                                If Radio軸劣変2.Checked = True Then
                                    SharedState.CadData(SharedState.WWorkLine, 50) = 6
                                End If
                                If Radio軸劣変3.Checked = True Then
                                    SharedState.CadData(SharedState.WWorkLine, 50) = 7
                                End If
                                ' The outer group mirrors the axis group, with its own radios
                                ' feeding column 53.
                                If Radio外劣変1.Checked = True Then
                                    SharedState.CadData(SharedState.WWorkLine, 53) = 1
                                End If
                                If Radio外劣変2.Checked = True Then
                                    SharedState.CadData(SharedState.WWorkLine, 53) = 2
                                End If
                                If Radio外劣変3.Checked = True Then
                                    SharedState.CadData(SharedState.WWorkLine, 53) = 3
                                End If
                                If Radio中劣変1.Checked = True Then
                                    SharedState.CadData(SharedState.WWorkLine, 56) = 1
                                End If
                                If Radio中劣変2.Checked = True Then
                                    SharedState.CadData(SharedState.WWorkLine, 56) = 2
                                End If
                                If Radio中劣変3.Checked = True Then
                                    SharedState.CadData(SharedState.WWorkLine, 56) = 3
                                End If
                                If Radio内劣変1.Checked = True Then
                                    SharedState.CadData(SharedState.WWorkLine, 59) = 1
                                End If
                                If Radio内劣変2.Checked = True Then
                                    SharedState.CadData(SharedState.WWorkLine, 59) = 2
                                End If
                                If Radio内劣変3.Checked = True Then
                                    SharedState.CadData(SharedState.WWorkLine, 59) = 3
                                End If
                                ' The three deterioration amounts go to columns 54, 57 and 60 as
                                ' Val of their boxes. A blank or non-numeric box stores 0, and no
                                ' range is checked.
                                SharedState.CadData(SharedState.WWorkLine, 54) = Val(Me.Text外面劣化.Text)
                                SharedState.CadData(SharedState.WWorkLine, 57) = Val(Me.Text中面劣化.Text)
                                SharedState.CadData(SharedState.WWorkLine, 60) = Val(Me.Text内面劣化.Text)
                                ' Each retrofit check writes 1 or 0 to its own column: axis 52,
                                ' outer 55, middle 58 and inner 61. Columns 55, 58 and 61 are
                                ' written again further down whatever the TaiShindan value.
                                If Me.Check軸劣変改修.Checked = True Then
                                    SharedState.CadData(SharedState.WWorkLine, 52) = 1
                                Else
                                    SharedState.CadData(SharedState.WWorkLine, 52) = 0
                                End If
                                If Me.Check外劣変改修.Checked = True Then
                                    SharedState.CadData(SharedState.WWorkLine, 55) = 1
                                Else
                                    SharedState.CadData(SharedState.WWorkLine, 55) = 0
                                End If
                                If Check中劣変改修.Checked = True Then
                                    SharedState.CadData(SharedState.WWorkLine, 58) = 1
                                Else
                                    SharedState.CadData(SharedState.WWorkLine, 58) = 0
                                End If
                                If Check内劣変改修.Checked = True Then
                                    SharedState.CadData(SharedState.WWorkLine, 61) = 1
                                Else
                                    SharedState.CadData(SharedState.WWorkLine, 61) = 0
                                End If
                            End If

                            ' Unlike bulk mode, the opening width and type are written on every
                            ' single-wall Apply, not only under a check box.
                            If Radio開口幅1.Checked = True Then
                                SharedState.CadData(SharedState.WWorkLine, 20) = 0
                                SharedState.CadData(SharedState.WWorkLine, 21) = 0
                            Else
                                If Radio開口幅2.Checked = True Then
                                    SharedState.CadData(SharedState.WWorkLine, 20) = 1
                                End If
                                If Radio開口種1.Checked = True Then
                                    SharedState.CadData(SharedState.WWorkLine, 21) = 1
                                ElseIf Radio開口種2.Checked = True Then
                                    SharedState.CadData(SharedState.WWorkLine, 21) = 2
                                End If
                            End If
                            ' Mode 1 zeroes columns 62 to 64. A mode other than 1 or 2 leaves
                            ' them, and column 40, as stored.
                            If SharedState.耐力低減計算 = 1 Then
                                SharedState.CadData(SharedState.WWorkLine, 62) = 0
                                SharedState.CadData(SharedState.WWorkLine, 63) = 0
                                SharedState.CadData(SharedState.WWorkLine, 64) = 0
                            ElseIf SharedState.耐力低減計算 = 2 Then
                                If Check開口低減方法.Checked = True Then
                                    ' Columns 62 and 63 are written before column 40 is derived
                                    ' from them. Keep this order.
                                    SharedState.CadData(SharedState.WWorkLine, 62) = Val(Text開口垂れ壁.Text)
                                    SharedState.CadData(SharedState.WWorkLine, 63) = Val(Text開口腰壁.Text)
                                    SharedState.CadData(SharedState.WWorkLine, 64) = 1
                                    ' Column 40 is derived only when TaiShindan is 1. For any
                                    ' other value it keeps whatever was stored before this Apply,
                                    ' even though columns 62 and 63 have just changed.
                                    If SharedState.TaiShindan = 1 Then
                                        ' The > 0 test keeps the stored column 32 out of the
                                        ' divisor when it is zero or blank. 構造横架 for the current
                                        ' floor is used in that case instead.
                                        If Val(SharedState.CadData(SharedState.WWorkLine, 32)) > 0 Then
                                            ' Column 40 = Fix(col14 * 0.6 * (col62 + col63) * 10 /
                                            ' col32 + 0.5) / 10, which rounds a positive result
                                            ' half up to one decimal. Example: col14 2.5, col62
                                            ' 0.5, col63 0.9, col32 2.8 gives 2.5 * 0.6 * 1.4 * 10
                                            ' / 2.8 = 7.5; adding 0.5 makes 8, so 0.8. Column 32
                                            ' still holds the value from before this Apply,
                                            ' because the new clear height is written further
                                            ' down.
                                            SharedState.CadData(SharedState.WWorkLine, 40) = (Fix((Val(SharedState.CadData(SharedState.WWorkLine, 14)) * 0.6) * (Val(SharedState.CadData(SharedState.WWorkLine, 62)) + Val(SharedState.CadData(SharedState.WWorkLine, 63))) * 10 / Val(SharedState.CadData(SharedState.WWorkLine, 32)) + 0.5)) / 10
                                        Else
                                            ' Without a stored clear height, the divisor is 構造横架
                                            ' for the current floor.
                                            SharedState.CadData(SharedState.WWorkLine, 40) = (Fix((Val(SharedState.CadData(SharedState.WWorkLine, 14)) * 0.6) * (Val(SharedState.CadData(SharedState.WWorkLine, 62)) + Val(SharedState.CadData(SharedState.WWorkLine, 63))) * 10 / SharedState.構造横架(SharedState.Kaisu) + 0.5)) / 10
                                        End If


                                    ElseIf SharedState.TaiShindan = 2 Then

                                    End If

                                Else
                                    ' Unticking the opening method clears columns 62 to 64 but
                                    ' leaves column 40 as last derived, because no write to column
                                    ' 40 happens on this path.
                                    SharedState.CadData(SharedState.WWorkLine, 62) = 0
                                    SharedState.CadData(SharedState.WWorkLine, 63) = 0
                                    SharedState.CadData(SharedState.WWorkLine, 64) = 0
                                End If
                            End If
                            ' Same floor rule as in bulk mode: only Kaisu = 1 takes the foundation
                            ' radios.
                            If SharedState.Kaisu = 1 Then
                                If Radio基仕変1.Checked = True Then
                                    SharedState.CadData(SharedState.WWorkLine, 23) = 1
                                ElseIf Radio基仕変2.Checked = True Then
                                    SharedState.CadData(SharedState.WWorkLine, 23) = 2
                                ElseIf Radio基仕変3.Checked = True Then
                                    SharedState.CadData(SharedState.WWorkLine, 23) = 3
                                End If
                            Else
                                SharedState.CadData(SharedState.WWorkLine, 23) = 1
                            End If
                            ' Column 25 is written on every single-wall Apply here, while in bulk
                            ' mode it needs Check接合部仕様 to be ticked.
                            If Check接仕変改修.Checked = True Then
                                SharedState.CadData(SharedState.WWorkLine, 25) = 1
                            Else
                                SharedState.CadData(SharedState.WWorkLine, 25) = 0
                            End If
                            ' Columns 55, 58 and 61 are written here for every TaiShindan value,
                            ' not only inside the deterioration block above.
                            If Check外劣変改修.Checked = True Then
                                SharedState.CadData(SharedState.WWorkLine, 55) = 1
                            Else
                                SharedState.CadData(SharedState.WWorkLine, 55) = 0
                            End If
                            If Check中劣変改修.Checked = True Then
                                SharedState.CadData(SharedState.WWorkLine, 58) = 1
                            Else
                                SharedState.CadData(SharedState.WWorkLine, 58) = 0
                            End If
                            If Check内劣変改修.Checked = True Then
                                SharedState.CadData(SharedState.WWorkLine, 61) = 1
                            Else
                                SharedState.CadData(SharedState.WWorkLine, 61) = 0
                            End If
                            ' On any floor but the first, column 26 is 0 whatever Check基仕変改修 says.
                            ' This matches the column 23 rule just above.
                            If SharedState.Kaisu = 1 Then
                                If Check基仕変改修.Checked = True Then
                                    SharedState.CadData(SharedState.WWorkLine, 26) = 1
                                Else
                                    SharedState.CadData(SharedState.WWorkLine, 26) = 0
                                End If
                            Else
                                ' Upper floors always clear the foundation retrofit flag, even
                                ' when it was set earlier.
                                SharedState.CadData(SharedState.WWorkLine, 26) = 0
                            End If

                            ' Here the clamp runs without Check壁内法高, so every single-wall Apply
                            ' rewrites column 32.
                            If Val(Text壁内法高.Text) < 1.0 Or Val(Text壁内法高.Text) > SharedState.構造横架(SharedState.Kaisu) Then
                                ' Example: with 構造横架 at 2.73, a blank box reads 0, which is below
                                ' 1.0, so the box is rewritten to 2.73 in the Messages.ihk format
                                ' and 2.73 is stored.
                                Text壁内法高.Text = Format(SharedState.構造横架(SharedState.Kaisu), Messages.ihk)
                                SharedState.CadData(SharedState.WWorkLine, 32) = SharedState.構造横架(SharedState.Kaisu)
                            Else
                                SharedState.CadData(SharedState.WWorkLine, 32) = Val(Text壁内法高.Text)
                            End If


                            ' A face height is kept only when it is at least 70% of the clear
                            ' height. Example: clear height 2.6 with a face of 1.82 gives exactly
                            ' 0.7 and is kept; 1.8 gives about 0.69 and is cleared. The > 0 test
                            ' keeps the division off a zero clear height.
                            If Val(Text壁内法高.Text) > 0 And Val(Text外面材要素高.Text) / Val(Text壁内法高.Text) >= 0.7 Then
                                SharedState.CadData(SharedState.WWorkLine, 35) = Val(Text外面材要素高.Text)
                                ' A kept face height is reformatted into the box. A rejected one
                                ' blanks the box and stores 0, so the user can see that it was
                                ' dropped.
                                Text外面材要素高.Text = Format(Val(Text外面材要素高.Text), Messages.ihk)
                            Else
                                Text外面材要素高.Text = ""
                                SharedState.CadData(SharedState.WWorkLine, 35) = 0
                            End If

                            ' Both ratio tests read Text壁内法高 after the clamp above has rewritten
                            ' it. An out-of-range clear height is therefore judged as 構造横架.
                            ' Example: 構造横架 2.73 with an inner face of 1.82 gives about 0.667, so
                            ' the face is cleared.
                            If Val(Text壁内法高.Text) > 0 And Val(Me.Text内面材要素高.Text) / Val(Text壁内法高.Text) >= 0.7 Then
                                SharedState.CadData(SharedState.WWorkLine, 36) = Val(Text内面材要素高.Text)
                                Text内面材要素高.Text = Format(Val(Text内面材要素高.Text), Messages.ihk)
                            Else
                                Text内面材要素高.Text = ""
                                SharedState.CadData(SharedState.WWorkLine, 36) = 0
                            End If

                            ' The damper row is type 201 with column 25 equal to this wall's
                            ' column 11. Only the first match is updated. Column 5 receives the
                            ' raw text, while columns 14 and 15 receive Val of the text.
                            For j = 1 To SharedState.LineCount
                                ' Column 11 of the wall is the link key. If no type-201 row
                                ' matches it, the damper fields are left unchanged and nothing
                                ' reports it.
                                If SharedState.CadData(j, 0) = 201 And SharedState.CadData(j, 25) = SharedState.CadData(SharedState.WWorkLine, 11) Then
                                    SharedState.CadData(j, 5) = Me.Text制震金具1.Text
                                    SharedState.CadData(j, 14) = Val(Me.Text制震金具2.Text)
                                    ' Column 15 of the damper row is written only for TaiShindan
                                    ' 2. Columns 5 and 14 are written in every case.
                                    If SharedState.TaiShindan = 2 Then
                                        SharedState.CadData(j, 15) = Val(Me.Text制震金具3.Text)
                                    End If
                                    ' Leaving at the first match means a later type-201 row with
                                    ' the same key keeps its old values.
                                    Exit For
                                End If
                            Next
                        Else
                            ' Rows that are not walls get only their coordinates. No wall
                            ' attributes are written for them.
                            SharedState.CadData(SharedState.WWorkLine, 1) = Int(_bounds(0) * 10 + 0.1) / 10
                            SharedState.CadData(SharedState.WWorkLine, 2) = Int(_bounds(2) * 10 + 0.1) / 10
                            SharedState.CadData(SharedState.WWorkLine, 3) = Int(_bounds(1) * 10 + 0.1) / 10
                            SharedState.CadData(SharedState.WWorkLine, 4) = Int(_bounds(3) * 10 + 0.1) / 10
                        End If

                        ' Flipping the brace direction swaps the code pairs 1↔2, 4↔5 and 7↔8. Any
                        ' other code is unchanged.
                        If Radio筋かい変更有.Checked = True Then
                            ' This runs after the wall branch may have set column 13 from the
                            ' element, so the flip acts on the new code. Example: element code 4
                            ' is stored first, then flipped to 5.
                            If SharedState.CadData(SharedState.WWorkLine, 13) = 1 Then
                                SharedState.CadData(SharedState.WWorkLine, 13) = 2
                            ElseIf SharedState.CadData(SharedState.WWorkLine, 13) = 2 Then
                                SharedState.CadData(SharedState.WWorkLine, 13) = 1
                            ElseIf SharedState.CadData(SharedState.WWorkLine, 13) = 4 Then
                                SharedState.CadData(SharedState.WWorkLine, 13) = 5
                            ElseIf SharedState.CadData(SharedState.WWorkLine, 13) = 5 Then
                                SharedState.CadData(SharedState.WWorkLine, 13) = 4
                            ElseIf SharedState.CadData(SharedState.WWorkLine, 13) = 7 Then
                                SharedState.CadData(SharedState.WWorkLine, 13) = 8
                            ElseIf SharedState.CadData(SharedState.WWorkLine, 13) = 8 Then
                                SharedState.CadData(SharedState.WWorkLine, 13) = 7
                            End If
                        End If

                        ' Resetting the radio means a second Apply does not flip the braces back.
                        Me.Radio筋かい変更無.Checked = True
                        ' ZokuHenkoChk is set True on every accepted single-row Apply, whether the
                        ' row is a wall or not.
                        SharedState.ZokuHenkoChk = True

                        ' WWCoord receives the unrounded bounds, while CadData columns 1 to 4 hold
                        ' the values rounded to one decimal. The two can therefore differ by up to
                        ' about 0.1.
                        SharedState.WWCoordX1 = _bounds(0)
                        SharedState.WWCoordX2 = _bounds(1)
                        SharedState.WWCoordY1 = _bounds(2)
                        SharedState.WWCoordY2 = _bounds(3)
                        ' The size and base-coordinate groups are made visible after each accepted
                        ' single-row Apply.
                        Me.Group大きさ.Visible = True
                        Me.Group基準座標.Visible = True

                        ' CheckWallSpecMatch sets _flagFour, which decides whether the
                        ' brace-direction group is enabled.
                        CheckWallSpecMatch()

                        If _flagFour = True Then
                            Me.Group筋かい方向.Enabled = True
                            Me.Radio筋かい変更無.Enabled = True
                            Me.Radio筋かい変更有.Enabled = True
                        Else
                            ' Only the group is disabled here. The two radios inside it keep their
                            ' own Enabled state, so they show as enabled again the next time the
                            ' group is enabled.
                            Me.Group筋かい方向.Enabled = False
                        End If
                        '印刷物の時は部屋名の変更はしない
                    ElseIf SharedState.WorkSentakuSyile = 1 And SharedState.WorkStyle = TypeWorkStyle.StairView Then
                        ' Numeric input mode. SutiNyurokuData(0) = 0 checks the X length and 1
                        ' checks the Y length.
                        If SharedState.SutiNyurokuData(0) = 0 Then
                            If Val(TextXDirectionLength.Text) + Val(TextXDirectionChange.Text) <= 0 Then
                                MessageBox.Show(Messages.kxy, Messages.imf, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                Exit Sub
                            End If
                        ElseIf SharedState.SutiNyurokuData(0) = 1 Then
                            If Val(TextYDirectionLength.Text) + Val(TextYDirectionChange.Text) <= 0 Then
                                MessageBox.Show(Messages.kxy, Messages.imf, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                Exit Sub
                            End If
                        End If
                        ' Numeric input mode checks each height against 4 under its own check box
                        ' only, without the Enabled test that bulk mode applies to the face boxes.
                        If Check壁内法高.Checked = True Then
                            If Val(Text壁内法高.Text) > 4 Then
                                MessageBox.Show(Messages.kyk, Messages.imf, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                Exit Sub
                            End If
                        End If
                        If Check外面材要素高.Checked = True Then
                            If Val(Text外面材要素高.Text) > 4 Then
                                MessageBox.Show(Messages.kyl, Messages.imf, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                Exit Sub
                            End If
                        End If
                        If Check内面材要素高.Checked = True Then
                            If Val(Text内面材要素高.Text) > 4 Then
                                MessageBox.Show(Messages.kyt, Messages.imf, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                Exit Sub
                            End If
                        End If
                        ' The floor-height check here is independent of the inner-face group,
                        ' unlike bulk mode, so a value above 4 is refused whenever Check横架材上端上端 is
                        ' ticked.
                        If Check横架材上端上端.Checked = True Then
                            If Val(Text階高変更.Text) > 4 Then
                                MessageBox.Show(Messages.kym, Messages.imf, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                Exit Sub
                            End If
                        End If
                        If SharedState.耐力低減計算 = 2 Then
                            If Check開口低減方法.Checked = True Then
                                If Text開口垂れ壁.Text = "" Or Val(Text開口垂れ壁.Text) = 0 Then
                                    Text開口垂れ壁.Text = ""
                                Else
                                    If Text開口垂れ壁.Text <> "" And Val(Text開口垂れ壁.Text) < 0.36 Then
                                        MessageBox.Show(Messages.kyn, Messages.imf, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                        Exit Sub
                                    End If
                                    If Text開口垂れ壁.Text <> "" And Val(Text開口垂れ壁.Text) > 3 Then
                                        MessageBox.Show(Messages.kyo, Messages.imf, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                        Exit Sub
                                    End If
                                End If
                                If Text開口腰壁.Text = "" Or Val(Text開口腰壁.Text) = 0 Then
                                    Text開口腰壁.Text = ""
                                Else
                                    If Text開口腰壁.Text <> "" And Val(Text開口腰壁.Text) < 0.36 Then
                                        MessageBox.Show(Messages.kyp, Messages.imf, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                        Exit Sub
                                    End If
                                    If Text開口腰壁.Text <> "" And Val(Text開口腰壁.Text) > 3 Then
                                        MessageBox.Show(Messages.kyq, Messages.imf, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                        Exit Sub
                                    End If
                                End If
                                If Val(Text開口垂れ壁.Text) = 0 And Val(Text開口腰壁.Text) = 0 Then
                                    MessageBox.Show(Messages.kyr, Messages.imf, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                    Exit Sub
                                End If
                            End If
                        End If
                        ' The offsets go into slots 21 and 22 before ComputeBounds runs, and the
                        ' lengths into slots 3 and 4 after it.
                        SharedState.SutiNyurokuData(21) = Val(TextXDirectionChange.Text)
                        SharedState.SutiNyurokuData(22) = Val(TextYDirectionChange.Text)
                        ComputeBounds()
                        SharedState.SutiNyurokuData(3) = Val(TextXDirectionLength.Text)
                        SharedState.SutiNyurokuData(4) = Val(TextYDirectionLength.Text)
                        ' Check接仕変改修 goes to slot 23 and Check基仕変改修 to slot 24, as 1 or 0,
                        ' whatever the floor. Unlike the CadData paths, the foundation flag is not
                        ' forced to 0 above the first floor.
                        If Check接仕変改修.Checked = True Then
                            SharedState.SutiNyurokuData(23) = 1
                        Else
                            SharedState.SutiNyurokuData(23) = 0
                        End If

                        If Check基仕変改修.Checked = True Then
                            SharedState.SutiNyurokuData(24) = 1
                        Else
                            SharedState.SutiNyurokuData(24) = 0
                        End If

                        If SharedState.TaiShindan = 2 Then

                            ' With TaiShindan 2, the retrofit checks go to slots 33 to 35, the
                            ' W2RekaNo2 to W2RekaNo4 values to slots 30 to 32, and the amounts to
                            ' slots 36 to 38. Slots 25 and 29 are not written on this path and
                            ' keep their earlier contents.
                            If Check外劣変改修.Checked = True Then
                                SharedState.SutiNyurokuData(33) = 1
                            Else
                                SharedState.SutiNyurokuData(33) = 0
                            End If
                            If Check中劣変改修.Checked = True Then
                                SharedState.SutiNyurokuData(34) = 1
                            Else
                                SharedState.SutiNyurokuData(34) = 0
                            End If
                            If Check内劣変改修.Checked = True Then
                                SharedState.SutiNyurokuData(35) = 1
                            Else
                                SharedState.SutiNyurokuData(35) = 0
                            End If
                            SharedState.SutiNyurokuData(30) = SharedState.W2RekaNo2
                            SharedState.SutiNyurokuData(31) = SharedState.W2RekaNo3
                            SharedState.SutiNyurokuData(32) = SharedState.W2RekaNo4
                            SharedState.SutiNyurokuData(36) = Val(Text外面劣化.Text)
                            SharedState.SutiNyurokuData(37) = Val(Text中面劣化.Text)
                            SharedState.SutiNyurokuData(38) = Val(Text内面劣化.Text)

                        Else
                            ' Without TaiShindan = 2, the deterioration slots are filled with 1
                            ' instead of being taken from the form.
                            SharedState.SutiNyurokuData(25) = 1
                            ' Slots 33 to 35 also receive 1 here, so every deterioration retrofit
                            ' flag reads as set when TaiShindan is not 2.
                            SharedState.SutiNyurokuData(33) = 1
                            SharedState.SutiNyurokuData(34) = 1
                            SharedState.SutiNyurokuData(35) = 1

                            SharedState.SutiNyurokuData(29) = 1
                            SharedState.SutiNyurokuData(30) = 1
                            SharedState.SutiNyurokuData(31) = 1
                            SharedState.SutiNyurokuData(32) = 1
                            SharedState.SutiNyurokuData(36) = 1
                            SharedState.SutiNyurokuData(37) = 1
                            SharedState.SutiNyurokuData(38) = 1
                        End If
                        ' Slots 39 to 41 are touched only when 耐力低減計算 = 2. Otherwise they keep
                        ' their earlier contents.
                        If SharedState.耐力低減計算 = 2 Then
                            If Check開口低減方法.Checked = True Then
                                SharedState.SutiNyurokuData(39) = 1
                                SharedState.SutiNyurokuData(40) = Val(Me.Text開口垂れ壁.Text)
                                SharedState.SutiNyurokuData(41) = Val(Me.Text開口腰壁.Text)
                            Else
                                SharedState.SutiNyurokuData(39) = 0
                                SharedState.SutiNyurokuData(40) = 0
                                SharedState.SutiNyurokuData(41) = 0
                            End If
                        End If

                        ' The heights are stored raw as Val of the boxes, without the clamp or the
                        ' 70% test of the single-wall path. A blank box stores 0.
                        SharedState.SutiNyurokuData(26) = Val(Text壁内法高.Text)
                        SharedState.SutiNyurokuData(27) = Val(Text外面材要素高.Text)
                        SharedState.SutiNyurokuData(28) = Val(Text内面材要素高.Text)
                        SharedState.SutiNyurokuData(42) = Val(Text階高変更.Text)

                        ' And binds tighter than Or, so this reads as (X chosen and zero x span)
                        ' or (Y chosen and zero y span).
                        If RadioButtonXDirection.Checked = True And _bounds(0) = _bounds(1) Or RadioButtonYDirection.Checked = True And _bounds(2) = _bounds(3) Then
                            ' Example: X chosen with x bounds 2.0 and 2.0 is refused. Y chosen
                            ' with those same x bounds but distinct y bounds passes.
                            MessageBox.Show(Messages.kyu, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If
                        ' With rotation, the preview corners come from row 0 of _gridCells as
                        ' filled by UpdateRotatedCorners, not from _bounds.
                        If Check回転.Checked = True Then
                            ' Slot 20 records whether rotation was applied: 1 here, 0 in the Else
                            ' branch.
                            SharedState.SutiNyurokuData(20) = 1
                            ' UpdateRotatedCorners calls ComputeBounds again, may rewrite Text回転角度
                            ' with the angle it actually used, and writes the angle and lengths
                            ' into SutiNyurokuData slots 17 to 19 and the corners into
                            ' SutiNyurokuZahyo.
                            UpdateRotatedCorners()
                            ' Only the first two rotated corners, built from (b0,b3) and (b1,b3),
                            ' become the preview segment. The unrotated branch uses (b0,b2) to
                            ' (b1,b3) instead.
                            SharedState.WWCoordX1 = _gridCells(0, 0)
                            SharedState.WWCoordY1 = _gridCells(0, 1)
                            SharedState.WWCoordX2 = _gridCells(0, 2)
                            SharedState.WWCoordY2 = _gridCells(0, 3)
                        Else
                            ' Without rotation, slot 20 is 0 and the preview runs straight from
                            ' (x1,y1) to (x2,y2) of the bounds.
                            SharedState.SutiNyurokuData(20) = 0
                            SharedState.WWCoordX1 = _bounds(0)
                            SharedState.WWCoordX2 = _bounds(1)
                            SharedState.WWCoordY1 = _bounds(2)
                            SharedState.WWCoordY2 = _bounds(3)
                        End If

                        ' Colour code from the element index. Below 10 it adds 10, otherwise 40.
                        ' Example: _itemTwo 3 gives 13, and 12 gives 52.
                        If _itemTwo < 10 Then
                            SharedState.KabeColor = _itemTwo + 10
                        Else
                            SharedState.KabeColor = _itemTwo + 40
                        End If
                        ' A count of 2 means that only ptSakuzu 0 and 1 are filled for this
                        ' preview.
                        SharedState.SutiNyurokuDataCount = 2
                        ' World to pixel: multiply by scaleFactor and kaku, then truncate. Y is
                        ' negated because screen y grows downward. Example: scaleFactor 10, kaku
                        ' 1.5 and x 3.64 give Int(54.6) = 54.
                        SharedState.ptSakuzu(0).x = Int(SharedState.WWCoordX1 * SharedState.scaleFactor * kaku)
                        SharedState.ptSakuzu(0).y = -Int(SharedState.WWCoordY1 * SharedState.scaleFactor * kaku)
                        SharedState.ptSakuzu(1).x = Int(SharedState.WWCoordX2 * SharedState.scaleFactor * kaku)
                        SharedState.ptSakuzu(1).y = -Int(SharedState.WWCoordY2 * SharedState.scaleFactor * kaku)
                        ' drawFlag is set only after both points are filled.
                        SharedState.drawFlag = True
                        ' -500000 puts the end point far outside any drawing.
                        SharedState.ptEnd.x = -500000
                        SharedState.ptEnd.y = -500000
                        'hozonチェック
                        _flagOne = False
                        ' When the closing handler reaches its WorkStyle 35 branch, _flagOne set
                        ' to False skips the block that sets drawFlag back to False and re-enables
                        ' the main form's menus. The preview just set up therefore survives the
                        ' Close.
                        Me.Close()
                    ElseIf SharedState.WorkSentakuSyile = 0 Then

                        ' The room name is checked against three names from Messages, combined
                        ' with Kaidate and the current floor Kaisu. Some names are refused on some
                        ' floors, and each refusal has its own message.
                        SharedState.Situmei = Combo部屋名.Text
                        ' Example: with Kaidate 0, any of the three names is refused on every
                        ' floor.
                        If SharedState.Kaidate = 0 And (SharedState.Situmei = Messages.ifj Or SharedState.Situmei = Messages.kyi Or SharedState.Situmei = Messages.kyj) Then
                            MessageBox.Show(Messages.kyv, Messages.imf, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If
                        ' With Kaidate 1, the first two names are refused on floor 2, and the
                        ' third name is refused only on floor 1.
                        If SharedState.Kaidate = 1 And SharedState.Kaisu = 2 And (SharedState.Situmei = Messages.ifj Or SharedState.Situmei = Messages.kyi) Then
                            MessageBox.Show(Messages.kyw, Messages.imf, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If
                        If SharedState.Kaidate = 1 And SharedState.Kaisu = 1 And SharedState.Situmei = Messages.kyj Then
                            MessageBox.Show(Messages.kyx, Messages.imf, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If
                        ' Kaidate 2 follows the same pattern: the first two names are refused on
                        ' floor 3 and the third on floor 1. Floor 2 accepts all three names.
                        If SharedState.Kaidate = 2 And SharedState.Kaisu = 3 And (SharedState.Situmei = Messages.ifj Or SharedState.Situmei = Messages.kyi) Then
                            MessageBox.Show(Messages.kyy, Messages.imf, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If
                        If SharedState.Kaidate = 2 And SharedState.Kaisu = 1 And SharedState.Situmei = Messages.kyj Then
                            MessageBox.Show(Messages.kyz, Messages.imf, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If

                        ' Row type 1 only has its coordinates moved. The dialog stays open.
                        If SharedState.CadData(SharedState.WWorkLine, 0) = 1 Then

                            ' Type-1 rows run ComputeBounds without the length check that the
                            ' other room cases apply, so a non-positive length is not refused on
                            ' this path.
                            ComputeBounds()
                            SharedState.CadData(SharedState.WWorkLine, 1) = Int(_bounds(0) * 10 + 0.1) / 10
                            SharedState.CadData(SharedState.WWorkLine, 2) = Int(_bounds(2) * 10 + 0.1) / 10
                            SharedState.CadData(SharedState.WWorkLine, 3) = Int(_bounds(1) * 10 + 0.1) / 10
                            SharedState.CadData(SharedState.WWorkLine, 4) = Int(_bounds(3) * 10 + 0.1) / 10
                            SharedState.WWCoordX1 = _bounds(0)
                            SharedState.WWCoordX2 = _bounds(1)
                            SharedState.WWCoordY1 = _bounds(2)
                            SharedState.WWCoordY2 = _bounds(3)

                            ' No room name, hide flag or floor attribute is written for a type-1
                            ' row, only its rounded coordinates and WWCoord.
                            Exit Sub
                        Else

                            ' With a type-5 selection, or a rotated type-2 room, the size check
                            ' and ComputeBounds are skipped, and _bounds keeps its previous
                            ' contents.
                            If SharedState.SentakuKaku3Count <> 0 Or (SharedState.SentakuKaku4Count <> 0 And SharedState.KaitenChk = True) Then
                            Else
                                ' Example: an X length of 3.64 with a change of -3.64 gives 0 and
                                ' is refused. Both pairs must be positive, because a room needs
                                ' both a width and a depth.
                                If Val(TextXDirectionLength.Text) + Val(TextXDirectionChange.Text) <= 0 Or Val(TextYDirectionLength.Text) + Val(TextYDirectionChange.Text) <= 0 Then
                                    MessageBox.Show(Messages.kza, Messages.imf, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                    Exit Sub
                                End If

                                ' The offsets are stored only in numeric input mode, and in that
                                ' mode they are written to slots 21 and 22 before ComputeBounds
                                ' runs.
                                If SharedState.WorkStyle = TypeWorkStyle.StairView Then
                                    SharedState.SutiNyurokuData(21) = Val(TextXDirectionChange.Text)
                                    SharedState.SutiNyurokuData(22) = Val(TextYDirectionChange.Text)
                                End If
                                ComputeBounds()
                            End If

                            ' Outside numeric input mode, the room name, hide flag and floor
                            ' attribute go to every matching edge row.
                            If SharedState.WorkStyle <> TypeWorkStyle.StairView Then
                                ' FloorAttribute changes only when one of the three radios is
                                ' checked.
                                If Radio面積重心考慮有.Checked = True Then
                                    SharedState.FloorAttribute = 0
                                End If
                                If Radio面積考慮有重心考慮無.Checked = True Then
                                    SharedState.FloorAttribute = 1

                                End If
                                If Radio面積重心考慮無.Checked = True Then
                                    SharedState.FloorAttribute = 2
                                End If

                                ' m counts the matching edge rows in CadData order. The 1st
                                ' becomes the vertical line at x1, the 2nd the one at x2, the 3rd
                                ' the horizontal line at y1 and the 4th the one at y2. From a 5th
                                ' match on, the row gets the case-4 coordinates again.
                                m = 0
                                ' This case needs a type-4 selection, no type-5 selection and
                                ' KaitenChk False. Column 11 equal to 0 picks the rows that this
                                ' case moves, while the next case takes the rows with a nonzero
                                ' column 11.
                                If SharedState.SentakuKaku4Count > 0 And SharedState.SentakuKaku3Count = 0 And SharedState.KaitenChk = False Then
                                    For i = 1 To SharedState.LineCount
                                        ' A row must also belong to the selection through column 9
                                        ' and to the current floor through column 8. Rows on other
                                        ' floors with the same column 9 are left alone.
                                        If SharedState.CadData(i, 9) = SharedState.SentakuKaku4Count And _
                                            SharedState.CadData(i, 0) = 2 And SharedState.CadData(i, 8) = SharedState.Kaisu And _
                                            SharedState.CadData(i, 11) = 0 Then
                                            m = m + 1
                                            Select Case m
                                                Case 1
                                                    ' Example: with x bounds 1.0 to 4.0 and y bounds 0
                                                    ' to 3.0, the first match becomes (1.0,0)-(1.0,3.0),
                                                    ' the second (4.0,0)-(4.0,3.0), the third
                                                    ' (1.0,0)-(4.0,0) and the fourth
                                                    ' (1.0,3.0)-(4.0,3.0).
                                                    SharedState.WWCoordX1 = _bounds(0)
                                                    SharedState.WWCoordX2 = _bounds(0)
                                                    SharedState.WWCoordY1 = _bounds(2)
                                                    SharedState.WWCoordY2 = _bounds(3)
                                                Case 2
                                                    SharedState.WWCoordX1 = _bounds(1)
                                                    SharedState.WWCoordX2 = _bounds(1)
                                                    SharedState.WWCoordY1 = _bounds(2)
                                                    SharedState.WWCoordY2 = _bounds(3)
                                                Case 3
                                                    SharedState.WWCoordX1 = _bounds(0)
                                                    SharedState.WWCoordX2 = _bounds(1)
                                                    SharedState.WWCoordY1 = _bounds(2)
                                                    SharedState.WWCoordY2 = _bounds(2)
                                                Case 4
                                                    SharedState.WWCoordX1 = _bounds(0)
                                                    SharedState.WWCoordX2 = _bounds(1)
                                                    SharedState.WWCoordY1 = _bounds(3)
                                                    SharedState.WWCoordY2 = _bounds(3)
                                            End Select

                                            ' Each edge is rounded like the single-row
                                            ' coordinates, cut to one decimal after the 0.1 nudge,
                                            ' so 3.695 stores 3.7 and 3.64 stores 3.6.
                                            SharedState.CadData(i, 1) = Int(SharedState.WWCoordX1 * 10 + 0.1) / 10
                                            SharedState.CadData(i, 2) = Int(SharedState.WWCoordY1 * 10 + 0.1) / 10
                                            SharedState.CadData(i, 3) = Int(SharedState.WWCoordX2 * 10 + 0.1) / 10
                                            SharedState.CadData(i, 4) = Int(SharedState.WWCoordY2 * 10 + 0.1) / 10
                                            ' The name is written from the combo text. Situmei
                                            ' holds the same text at this point, because it was
                                            ' set from the combo before the name checks.
                                            SharedState.CadData(i, 5) = Combo部屋名.Text
                                            If Check部屋名非表示.Checked = True Then
                                                SharedState.CadData(i, 14) = 1
                                                ' SitumeiHyoji ends up with the flag of the last
                                                ' matching row.
                                                SharedState.SitumeiHyoji = 1
                                            Else
                                                SharedState.CadData(i, 14) = 0
                                                SharedState.SitumeiHyoji = 0
                                            End If
                                            ' If no floor-attribute radio was checked,
                                            ' FloorAttribute keeps its prior value, and that value
                                            ' is what goes to column 15.
                                            SharedState.CadData(i, 15) = SharedState.FloorAttribute
                                        End If
                                    Next
                                    ' WWCoordX1 to Y2 were overwritten inside the loop, so they
                                    ' are set back to the full rectangle here.
                                    SharedState.WWCoordX1 = _bounds(0)
                                    SharedState.WWCoordX2 = _bounds(1)
                                    SharedState.WWCoordY1 = _bounds(2)
                                    SharedState.WWCoordY2 = _bounds(3)

                                ElseIf SharedState.SentakuKaku4Count > 0 And SharedState.SentakuKaku3Count = 0 And SharedState.KaitenChk = True Then
                                    ' Rotated rooms keep their geometry. Only the name, hide flag
                                    ' and floor attribute are rewritten.
                                    For i = 1 To SharedState.LineCount
                                        If SharedState.CadData(i, 9) = SharedState.SentakuKaku4Count And _
                                            SharedState.CadData(i, 0) = 2 And SharedState.CadData(i, 8) = SharedState.Kaisu And _
                                            SharedState.CadData(i, 11) <> 0 Then

                                            SharedState.CadData(i, 5) = Combo部屋名.Text
                                            If Check部屋名非表示.Checked = True Then
                                                SharedState.CadData(i, 14) = 1
                                                SharedState.SitumeiHyoji = 1
                                            Else
                                                SharedState.CadData(i, 14) = 0
                                                SharedState.SitumeiHyoji = 0
                                            End If
                                            SharedState.CadData(i, 15) = SharedState.FloorAttribute
                                        End If
                                    Next
                                ElseIf SharedState.SentakuKaku4Count = 0 And SharedState.SentakuKaku3Count > 0 Then

                                    ' Type-5 rows of the selection also get only the name and
                                    ' flags.
                                    For i = 1 To SharedState.LineCount
                                        ' Type-5 rows match on column 9 equal to SentakuKaku3Count
                                        ' and on the current floor, with no test on column 11.
                                        If SharedState.CadData(i, 9) = SharedState.SentakuKaku3Count And _
                                            SharedState.CadData(i, 0) = 5 And SharedState.CadData(i, 8) = SharedState.Kaisu Then
                                            SharedState.CadData(i, 5) = Combo部屋名.Text
                                            If Check部屋名非表示.Checked = True Then
                                                SharedState.CadData(i, 14) = 1
                                                SharedState.SitumeiHyoji = 1
                                            Else
                                                SharedState.CadData(i, 14) = 0
                                                SharedState.SitumeiHyoji = 0
                                            End If
                                            SharedState.CadData(i, 15) = SharedState.FloorAttribute
                                        End If
                                    Next
                                End If
                                SharedState.Situmei = Combo部屋名.Text
                            Else

                                ' A zero width or zero height is refused before anything is
                                ' stored.
                                If _bounds(0) = _bounds(1) Or _bounds(2) = _bounds(3) Then
                                    ' Example: x bounds 2.0 and 2.0 give a zero width and stop
                                    ' here, before slot 20 or the shape code changes.
                                    MessageBox.Show(Messages.kzb, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    Exit Sub
                                End If
                                If Check回転.Checked = True Then
                                    UpdateRotatedCorners()
                                End If
                                ' UpdateRotatedCorners stores the angle in slot 17, and that slot
                                ' decides below whether the preview uses the rotated corner table.
                                If Check回転.Checked = True Then
                                    SharedState.SutiNyurokuData(20) = 1
                                Else
                                    SharedState.SutiNyurokuData(20) = 0
                                End If

                                ' Slot 16 is the shape code. 0 is the full rectangle with four
                                ' preview points; 1 to 4 give three points. If no radio is
                                ' checked, the old code stays.
                                If RadioButton9.Checked = True Then
                                    SharedState.SutiNyurokuData(16) = 0
                                End If
                                If RadioButton10.Checked = True Then
                                    SharedState.SutiNyurokuData(16) = 1
                                End If
                                If RadioButton11.Checked = True Then
                                    SharedState.SutiNyurokuData(16) = 2
                                End If
                                If RadioButton12.Checked = True Then
                                    SharedState.SutiNyurokuData(16) = 3
                                End If
                                If RadioButton13.Checked = True Then
                                    SharedState.SutiNyurokuData(16) = 4

                                End If
                                ' The room lengths go to slots 7 and 8 and the name to slot 9. The
                                ' storage path uses slots 10 and 11 for its lengths instead.
                                SharedState.SutiNyurokuData(7) = Val(TextXDirectionLength.Text)
                                SharedState.SutiNyurokuData(8) = Val(TextYDirectionLength.Text)
                                SharedState.SutiNyurokuData(9) = Combo部屋名.Text

                                SharedState.WWCoordX1 = _bounds(0)
                                SharedState.WWCoordX2 = _bounds(1)
                                SharedState.WWCoordY1 = _bounds(2)
                                SharedState.WWCoordY2 = _bounds(3)

                                SharedState.Situmei = Combo部屋名.Text

                                ' The hide flag goes to SitumeiHyoji1 here, not to SitumeiHyoji as
                                ' in the edge-row loops.
                                If Check部屋名非表示.Checked = True Then
                                    SharedState.SitumeiHyoji1 = 1
                                Else
                                    SharedState.SitumeiHyoji1 = 0
                                End If


                                ' When slot 17 is nonzero, the points come from the
                                ' SutiNyurokuZahyo corner table. Shape 1 uses corners 0, 1, 3;
                                ' shape 2 uses 0, 2, 3; shape 3 uses 0, 1, 2; shape 4 uses 1, 2,
                                ' 3.
                                If SharedState.SutiNyurokuData(17) <> 0 Then
                                    ' Slot 17 is refreshed only when Check回転 is ticked, so without
                                    ' rotation a nonzero angle left by an earlier Apply still
                                    ' selects this table. A blank angle, or one outside -90 to 90,
                                    ' stores 0 and takes the unrotated path.
                                    If SharedState.SutiNyurokuData(16) = 0 Then
                                        ' Shape 0 draws all four corners in table order, which are
                                        ' (b0,b3), (b1,b3), (b1,b2) and (b0,b2), each one rotated.
                                        SharedState.SutiNyurokuDataCount = 4
                                        SharedState.ptSakuzu(0).x = Int(SharedState.SutiNyurokuZahyo(0, 0) * SharedState.scaleFactor * kaku)
                                        SharedState.ptSakuzu(0).y = -Int(SharedState.SutiNyurokuZahyo(0, 1) * SharedState.scaleFactor * kaku)
                                        SharedState.ptSakuzu(1).x = Int(SharedState.SutiNyurokuZahyo(1, 0) * SharedState.scaleFactor * kaku)
                                        SharedState.ptSakuzu(1).y = -Int(SharedState.SutiNyurokuZahyo(1, 1) * SharedState.scaleFactor * kaku)
                                        SharedState.ptSakuzu(2).x = Int(SharedState.SutiNyurokuZahyo(2, 0) * SharedState.scaleFactor * kaku)
                                        SharedState.ptSakuzu(2).y = -Int(SharedState.SutiNyurokuZahyo(2, 1) * SharedState.scaleFactor * kaku)
                                        SharedState.ptSakuzu(3).x = Int(SharedState.SutiNyurokuZahyo(3, 0) * SharedState.scaleFactor * kaku)
                                        SharedState.ptSakuzu(3).y = -Int(SharedState.SutiNyurokuZahyo(3, 1) * SharedState.scaleFactor * kaku)
                                    ElseIf SharedState.SutiNyurokuData(16) = 1 Then
                                        ' Shape 1 leaves out corner 2, which is the rotated
                                        ' (b1,b2), or (x2,y1).
                                        SharedState.SutiNyurokuDataCount = 3
                                        SharedState.ptSakuzu(0).x = Int(SharedState.SutiNyurokuZahyo(0, 0) * SharedState.scaleFactor * kaku)
                                        SharedState.ptSakuzu(0).y = -Int(SharedState.SutiNyurokuZahyo(0, 1) * SharedState.scaleFactor * kaku)
                                        SharedState.ptSakuzu(1).x = Int(SharedState.SutiNyurokuZahyo(1, 0) * SharedState.scaleFactor * kaku)
                                        SharedState.ptSakuzu(1).y = -Int(SharedState.SutiNyurokuZahyo(1, 1) * SharedState.scaleFactor * kaku)
                                        SharedState.ptSakuzu(2).x = Int(SharedState.SutiNyurokuZahyo(3, 0) * SharedState.scaleFactor * kaku)
                                        SharedState.ptSakuzu(2).y = -Int(SharedState.SutiNyurokuZahyo(3, 1) * SharedState.scaleFactor * kaku)
                                    ElseIf SharedState.SutiNyurokuData(16) = 2 Then
                                        ' Shape 2 leaves out corner 1, which is the rotated
                                        ' (b1,b3), or (x2,y2).
                                        SharedState.SutiNyurokuDataCount = 3
                                        SharedState.ptSakuzu(0).x = Int(SharedState.SutiNyurokuZahyo(0, 0) * SharedState.scaleFactor * kaku)
                                        SharedState.ptSakuzu(0).y = -Int(SharedState.SutiNyurokuZahyo(0, 1) * SharedState.scaleFactor * kaku)
                                        SharedState.ptSakuzu(1).x = Int(SharedState.SutiNyurokuZahyo(2, 0) * SharedState.scaleFactor * kaku)
                                        SharedState.ptSakuzu(1).y = -Int(SharedState.SutiNyurokuZahyo(2, 1) * SharedState.scaleFactor * kaku)
                                        SharedState.ptSakuzu(2).x = Int(SharedState.SutiNyurokuZahyo(3, 0) * SharedState.scaleFactor * kaku)
                                        SharedState.ptSakuzu(2).y = -Int(SharedState.SutiNyurokuZahyo(3, 1) * SharedState.scaleFactor * kaku)
                                    ElseIf SharedState.SutiNyurokuData(16) = 3 Then
                                        ' Shape 3 leaves out corner 3, which is the rotated
                                        ' (b0,b2), or (x1,y1).
                                        SharedState.SutiNyurokuDataCount = 3
                                        SharedState.ptSakuzu(0).x = Int(SharedState.SutiNyurokuZahyo(0, 0) * SharedState.scaleFactor * kaku)
                                        SharedState.ptSakuzu(0).y = -Int(SharedState.SutiNyurokuZahyo(0, 1) * SharedState.scaleFactor * kaku)
                                        SharedState.ptSakuzu(1).x = Int(SharedState.SutiNyurokuZahyo(1, 0) * SharedState.scaleFactor * kaku)
                                        SharedState.ptSakuzu(1).y = -Int(SharedState.SutiNyurokuZahyo(1, 1) * SharedState.scaleFactor * kaku)
                                        SharedState.ptSakuzu(2).x = Int(SharedState.SutiNyurokuZahyo(2, 0) * SharedState.scaleFactor * kaku)
                                        SharedState.ptSakuzu(2).y = -Int(SharedState.SutiNyurokuZahyo(2, 1) * SharedState.scaleFactor * kaku)
                                    ElseIf SharedState.SutiNyurokuData(16) = 4 Then
                                        ' Shape 4 leaves out corner 0, which is the rotated
                                        ' (b0,b3), or (x1,y2).
                                        SharedState.SutiNyurokuDataCount = 3
                                        SharedState.ptSakuzu(0).x = Int(SharedState.SutiNyurokuZahyo(1, 0) * SharedState.scaleFactor * kaku)
                                        SharedState.ptSakuzu(0).y = -Int(SharedState.SutiNyurokuZahyo(1, 1) * SharedState.scaleFactor * kaku)
                                        SharedState.ptSakuzu(1).x = Int(SharedState.SutiNyurokuZahyo(2, 0) * SharedState.scaleFactor * kaku)
                                        SharedState.ptSakuzu(1).y = -Int(SharedState.SutiNyurokuZahyo(2, 1) * SharedState.scaleFactor * kaku)
                                        SharedState.ptSakuzu(2).x = Int(SharedState.SutiNyurokuZahyo(3, 0) * SharedState.scaleFactor * kaku)
                                        SharedState.ptSakuzu(2).y = -Int(SharedState.SutiNyurokuZahyo(3, 1) * SharedState.scaleFactor * kaku)
                                    End If


                                Else

                                    ' If none of the nine base radios is checked, no branch below
                                    ' runs, so SutiNyurokuDataCount and ptSakuzu keep their
                                    ' earlier values.
                                    If SharedState.SutiNyurokuData(16) = 0 Then
                                        ' Base radios in the top row (u) mirror the Y2 points
                                        ' about TextYCoordBase, the bottom row (d) mirrors the Y1
                                        ' points, and the middle row (m) mirrors nothing. Int((Y -
                                        ' 2 * base) * s) is the negated screen y of the mirrored
                                        ' point. Example: base 1.0 and Y2 3.0 mirror to y -1.0,
                                        ' which is screen +1.0 * s, and (3.0 - 2.0) * s gives the
                                        ' same. For a non-integer product, Int floors toward
                                        ' minus, so these points can sit one pixel off the
                                        ' -Int(...) points.
                                        If RadioBaseLu.Checked = True Or RadioBaseCu.Checked = True Or RadioBaseRu.Checked = True Then
                                            ' The point order is (X1,Y1), (X1,Y2), (X2,Y2),
                                            ' (X2,Y1) in every base row. Only the choice of which
                                            ' y values are mirrored changes.
                                            SharedState.SutiNyurokuDataCount = 4
                                            SharedState.ptSakuzu(0).x = Int(SharedState.WWCoordX1 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(0).y = -Int(SharedState.WWCoordY1 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(1).x = Int(SharedState.WWCoordX1 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(1).y = Int((SharedState.WWCoordY2 - Val(TextYCoordBase.Text) * 2) * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(2).x = Int(SharedState.WWCoordX2 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(2).y = Int((SharedState.WWCoordY2 - Val(TextYCoordBase.Text) * 2) * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(3).x = Int(SharedState.WWCoordX2 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(3).y = -Int(SharedState.WWCoordY1 * SharedState.scaleFactor * kaku)
                                        ElseIf RadioBaseLm.Checked = True Or RadioBaseCm.Checked = True Or RadioBaseRm.Checked = True Then
                                            ' The middle row draws the plain rectangle with no
                                            ' mirroring, each y simply negated for the screen.
                                            SharedState.SutiNyurokuDataCount = 4
                                            SharedState.ptSakuzu(0).x = Int(SharedState.WWCoordX1 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(0).y = -Int(SharedState.WWCoordY1 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(1).x = Int(SharedState.WWCoordX1 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(1).y = -Int(SharedState.WWCoordY2 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(2).x = Int(SharedState.WWCoordX2 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(2).y = -Int(SharedState.WWCoordY2 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(3).x = Int(SharedState.WWCoordX2 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(3).y = -Int(SharedState.WWCoordY1 * SharedState.scaleFactor * kaku)
                                        ElseIf RadioBaseLd.Checked = True Or RadioBaseCd.Checked = True Or RadioBaseRd.Checked = True Then
                                            ' In the bottom row, only the two Y1 points are
                                            ' mirrored about the base.
                                            SharedState.SutiNyurokuDataCount = 4
                                            SharedState.ptSakuzu(0).x = Int(SharedState.WWCoordX1 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(0).y = Int((SharedState.WWCoordY1 - Val(TextYCoordBase.Text) * 2) * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(1).x = Int(SharedState.WWCoordX1 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(1).y = -Int(SharedState.WWCoordY2 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(2).x = Int(SharedState.WWCoordX2 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(2).y = -Int(SharedState.WWCoordY2 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(3).x = Int(SharedState.WWCoordX2 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(3).y = Int((SharedState.WWCoordY1 - Val(TextYCoordBase.Text) * 2) * SharedState.scaleFactor * kaku)
                                        End If

                                    ElseIf SharedState.SutiNyurokuData(16) = 1 Then
                                        If RadioBaseLu.Checked = True Or RadioBaseCu.Checked = True Or RadioBaseRu.Checked = True Then
                                            ' Shape 1 keeps (X1,Y2), (X2,Y2) and (X1,Y1) and drops
                                            ' (X2,Y1), the same corner the rotated table drops. In
                                            ' the top row, both Y2 points are mirrored.
                                            SharedState.SutiNyurokuDataCount = 3

                                            SharedState.ptSakuzu(0).x = Int(SharedState.WWCoordX1 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(0).y = Int((SharedState.WWCoordY2 - Val(TextYCoordBase.Text) * 2) * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(1).x = Int(SharedState.WWCoordX2 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(1).y = Int((SharedState.WWCoordY2 - Val(TextYCoordBase.Text) * 2) * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(2).x = Int(SharedState.WWCoordX1 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(2).y = -Int(SharedState.WWCoordY1 * SharedState.scaleFactor * kaku)
                                        ElseIf RadioBaseLm.Checked = True Or RadioBaseCm.Checked = True Or RadioBaseRm.Checked = True Then
                                            ' The middle row gives the same three points as the
                                            ' top row, unmirrored.
                                            SharedState.SutiNyurokuDataCount = 3

                                            SharedState.ptSakuzu(0).x = Int(SharedState.WWCoordX1 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(0).y = -Int(SharedState.WWCoordY2 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(1).x = Int(SharedState.WWCoordX2 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(1).y = -Int(SharedState.WWCoordY2 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(2).x = Int(SharedState.WWCoordX1 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(2).y = -Int(SharedState.WWCoordY1 * SharedState.scaleFactor * kaku)

                                        ElseIf RadioBaseLd.Checked = True Or RadioBaseCd.Checked = True Or RadioBaseRd.Checked = True Then
                                            ' In the bottom row, only the (X1,Y1) point is
                                            ' mirrored.
                                            SharedState.SutiNyurokuDataCount = 3

                                            SharedState.ptSakuzu(0).x = Int(SharedState.WWCoordX1 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(0).y = -Int(SharedState.WWCoordY2 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(1).x = Int(SharedState.WWCoordX2 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(1).y = -Int(SharedState.WWCoordY2 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(2).x = Int(SharedState.WWCoordX1 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(2).y = Int((SharedState.WWCoordY1 - Val(TextYCoordBase.Text) * 2) * SharedState.scaleFactor * kaku)
                                        End If

                                    ElseIf SharedState.SutiNyurokuData(16) = 2 Then
                                        If RadioBaseLu.Checked = True Or RadioBaseCu.Checked = True Or RadioBaseRu.Checked = True Then
                                            ' Shape 2 keeps (X1,Y2), (X2,Y1) and (X1,Y1) and drops
                                            ' (X2,Y2). In the top row, only the Y2 point is
                                            ' mirrored.
                                            SharedState.SutiNyurokuDataCount = 3

                                            SharedState.ptSakuzu(0).x = Int(SharedState.WWCoordX1 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(0).y = Int((SharedState.WWCoordY2 - Val(TextYCoordBase.Text) * 2) * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(1).x = Int(SharedState.WWCoordX2 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(1).y = -Int(SharedState.WWCoordY1 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(2).x = Int(SharedState.WWCoordX1 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(2).y = -Int(SharedState.WWCoordY1 * SharedState.scaleFactor * kaku)
                                        ElseIf RadioBaseLm.Checked = True Or RadioBaseCm.Checked = True Or RadioBaseRm.Checked = True Then
                                            SharedState.SutiNyurokuDataCount = 3

                                            SharedState.ptSakuzu(0).x = Int(SharedState.WWCoordX1 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(0).y = -Int(SharedState.WWCoordY2 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(1).x = Int(SharedState.WWCoordX2 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(1).y = -Int(SharedState.WWCoordY1 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(2).x = Int(SharedState.WWCoordX1 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(2).y = -Int(SharedState.WWCoordY1 * SharedState.scaleFactor * kaku)
                                        ElseIf RadioBaseLd.Checked = True Or RadioBaseCd.Checked = True Or RadioBaseRd.Checked = True Then
                                            SharedState.SutiNyurokuDataCount = 3

                                            SharedState.ptSakuzu(0).x = Int(SharedState.WWCoordX1 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(0).y = -Int(SharedState.WWCoordY2 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(1).x = Int(SharedState.WWCoordX2 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(1).y = Int((SharedState.WWCoordY1 - Val(TextYCoordBase.Text) * 2) * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(2).x = Int(SharedState.WWCoordX1 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(2).y = Int((SharedState.WWCoordY1 - Val(TextYCoordBase.Text) * 2) * SharedState.scaleFactor * kaku)
                                        End If
                                    ElseIf SharedState.SutiNyurokuData(16) = 3 Then
                                        If RadioBaseLu.Checked = True Or RadioBaseCu.Checked = True Or RadioBaseRu.Checked = True Then
                                            ' Shape 3 keeps (X2,Y2), (X2,Y1) and (X1,Y2) and drops
                                            ' (X1,Y1). In the top row, both Y2 points are
                                            ' mirrored.
                                            SharedState.SutiNyurokuDataCount = 3

                                            SharedState.ptSakuzu(0).x = Int(SharedState.WWCoordX2 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(0).y = Int((SharedState.WWCoordY2 - Val(TextYCoordBase.Text) * 2) * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(1).x = Int(SharedState.WWCoordX2 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(1).y = -Int(SharedState.WWCoordY1 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(2).x = Int(SharedState.WWCoordX1 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(2).y = Int((SharedState.WWCoordY2 - Val(TextYCoordBase.Text) * 2) * SharedState.scaleFactor * kaku)
                                        ElseIf RadioBaseLm.Checked = True Or RadioBaseCm.Checked = True Or RadioBaseRm.Checked = True Then
                                            SharedState.SutiNyurokuDataCount = 3

                                            SharedState.ptSakuzu(0).x = Int(SharedState.WWCoordX2 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(0).y = -Int(SharedState.WWCoordY2 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(1).x = Int(SharedState.WWCoordX2 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(1).y = -Int(SharedState.WWCoordY1 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(2).x = Int(SharedState.WWCoordX1 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(2).y = -Int(SharedState.WWCoordY2 * SharedState.scaleFactor * kaku)
                                        ElseIf RadioBaseLd.Checked = True Or RadioBaseCd.Checked = True Or RadioBaseRd.Checked = True Then
                                            SharedState.SutiNyurokuDataCount = 3

                                            SharedState.ptSakuzu(0).x = Int(SharedState.WWCoordX2 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(0).y = -Int(SharedState.WWCoordY2 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(1).x = Int(SharedState.WWCoordX2 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(1).y = Int((SharedState.WWCoordY1 - Val(TextYCoordBase.Text) * 2) * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(2).x = Int(SharedState.WWCoordX1 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(2).y = -Int(SharedState.WWCoordY2 * SharedState.scaleFactor * kaku)
                                        End If
                                    ElseIf SharedState.SutiNyurokuData(16) = 4 Then
                                        If RadioBaseLu.Checked = True Or RadioBaseCu.Checked = True Or RadioBaseRu.Checked = True Then
                                            ' Shape 4 keeps (X2,Y2), (X2,Y1) and (X1,Y1) and drops
                                            ' (X1,Y2). In the top row, only the Y2 point is
                                            ' mirrored.
                                            SharedState.SutiNyurokuDataCount = 3

                                            SharedState.ptSakuzu(0).x = Int(SharedState.WWCoordX2 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(0).y = Int((SharedState.WWCoordY2 - Val(TextYCoordBase.Text) * 2) * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(1).x = Int(SharedState.WWCoordX2 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(1).y = -Int(SharedState.WWCoordY1 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(2).x = Int(SharedState.WWCoordX1 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(2).y = -Int(SharedState.WWCoordY1 * SharedState.scaleFactor * kaku)
                                        ElseIf RadioBaseLm.Checked = True Or RadioBaseCm.Checked = True Or RadioBaseRm.Checked = True Then
                                            SharedState.SutiNyurokuDataCount = 3

                                            SharedState.ptSakuzu(0).x = Int(SharedState.WWCoordX2 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(0).y = -Int(SharedState.WWCoordY2 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(1).x = Int(SharedState.WWCoordX2 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(1).y = -Int(SharedState.WWCoordY1 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(2).x = Int(SharedState.WWCoordX1 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(2).y = -Int(SharedState.WWCoordY1 * SharedState.scaleFactor * kaku)
                                        ElseIf RadioBaseLd.Checked = True Or RadioBaseCd.Checked = True Or RadioBaseRd.Checked = True Then
                                            SharedState.SutiNyurokuDataCount = 3

                                            SharedState.ptSakuzu(0).x = Int(SharedState.WWCoordX2 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(0).y = -Int(SharedState.WWCoordY2 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(1).x = Int(SharedState.WWCoordX2 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(1).y = Int((SharedState.WWCoordY1 - Val(TextYCoordBase.Text) * 2) * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(2).x = Int(SharedState.WWCoordX1 * SharedState.scaleFactor * kaku)
                                            SharedState.ptSakuzu(2).y = Int((SharedState.WWCoordY1 - Val(TextYCoordBase.Text) * 2) * SharedState.scaleFactor * kaku)
                                        End If
                                    End If

                                End If
                                ' The ending matches the numeric wall path: drawFlag is set, ptEnd
                                ' is moved far away and _flagOne is set to False, and only then is
                                ' the form closed.
                                SharedState.drawFlag = True
                                SharedState.ptEnd.x = -500000
                                SharedState.ptEnd.y = -500000
                                _flagOne = False
                                Me.Close()
                            End If

                        End If
                        ' Every room edit ends here, so the common Exit Sub and the WorkStyle 112
                        ' Close below are never reached from this branch.
                        Exit Sub
                    ElseIf SharedState.WorkSentakuSyile = 6 Then
                        ' Storage edit. Both lengths plus changes must be positive, since a
                        ' storage space is a rectangle.
                        If Val(TextXDirectionLength.Text) + Val(TextXDirectionChange.Text) <= 0 Or Val(TextYDirectionLength.Text) + Val(TextYDirectionChange.Text) <= 0 Then
                            MessageBox.Show(Messages.kza, Messages.imf, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If
                        If SharedState.WorkStyle = TypeWorkStyle.StairView Then
                            SharedState.SutiNyurokuData(21) = Val(TextXDirectionChange.Text)
                            SharedState.SutiNyurokuData(22) = Val(TextYDirectionChange.Text)
                        End If

                        ' ComputeBounds always runs here, after the offsets are stored. In the
                        ' room path, by contrast, a selection can skip it.
                        ComputeBounds()
                        If SharedState.WorkStyle <> TypeWorkStyle.StairView Then
                            ' m restarts at 0, so the first matching type-10 row is again the x1
                            ' edge, with the same order as for rooms.
                            m = 0
                            For i = 1 To SharedState.LineCount
                                ' The same edge-order rule as for rooms applies to type-10 rows.
                                If SharedState.CadData(i, 9) = SharedState.SentakuKaku4Count And _
                                    SharedState.CadData(i, 0) = 10 And SharedState.CadData(i, 8) = SharedState.Kaisu And _
                                    SharedState.CadData(i, 11) = 0 Then
                                    m = m + 1
                                    Select Case m
                                        Case 1
                                            SharedState.WWCoordX1 = _bounds(0)
                                            SharedState.WWCoordX2 = _bounds(0)
                                            SharedState.WWCoordY1 = _bounds(2)
                                            SharedState.WWCoordY2 = _bounds(3)
                                        Case 2
                                            SharedState.WWCoordX1 = _bounds(1)
                                            SharedState.WWCoordX2 = _bounds(1)
                                            SharedState.WWCoordY1 = _bounds(2)
                                            SharedState.WWCoordY2 = _bounds(3)
                                        Case 3
                                            SharedState.WWCoordX1 = _bounds(0)
                                            SharedState.WWCoordX2 = _bounds(1)
                                            SharedState.WWCoordY1 = _bounds(2)
                                            SharedState.WWCoordY2 = _bounds(2)
                                        Case 4
                                            SharedState.WWCoordX1 = _bounds(0)
                                            SharedState.WWCoordX2 = _bounds(1)
                                            SharedState.WWCoordY1 = _bounds(3)
                                            SharedState.WWCoordY2 = _bounds(3)
                                    End Select

                                    SharedState.CadData(i, 1) = Int(SharedState.WWCoordX1 * 10 + 0.1) / 10
                                    SharedState.CadData(i, 2) = Int(SharedState.WWCoordY1 * 10 + 0.1) / 10
                                    SharedState.CadData(i, 3) = Int(SharedState.WWCoordX2 * 10 + 0.1) / 10
                                    SharedState.CadData(i, 4) = Int(SharedState.WWCoordY2 * 10 + 0.1) / 10

                                    ' The height is entered in mm and capped: above 2100 the box
                                    ' is replaced by Messages.kzc. It is stored in m as Fix(mm) /
                                    ' 1000. Example: 1850.7 gives Fix 1850, so 1.85.
                                    If Val(Text物置高.Text) > 2100.0 Then
                                        ' Example: 2500 is above 2100, so the box is set to
                                        ' Messages.kzc and column 5 stores Fix of Val of that text
                                        ' divided by 1000.
                                        Text物置高.Text = Messages.kzc
                                    End If
                                    SharedState.CadData(i, 5) = Fix(Val(Text物置高.Text)) / 1000

                                ElseIf SharedState.CadData(i, 9) = SharedState.SentakuKaku4Count And _
                                    SharedState.CadData(i, 0) = 10 And SharedState.CadData(i, 8) = SharedState.Kaisu And SharedState.CadData(i, 11) <> 0 Then
                                    ' Rows with a nonzero column 11 get only the height, not new
                                    ' coordinates.
                                    If Val(Text物置高.Text) > 2100.0 Then
                                        Text物置高.Text = Messages.kzc
                                    End If
                                    SharedState.CadData(i, 5) = Fix(Val(Text物置高.Text)) / 1000
                                End If
                            Next
                            SharedState.WWCoordX1 = _bounds(0)
                            SharedState.WWCoordX2 = _bounds(1)
                            SharedState.WWCoordY1 = _bounds(2)
                            SharedState.WWCoordY2 = _bounds(3)

                            ' KoyaTakasa uses the same Fix(mm) / 1000 conversion.
                            SharedState.KoyaTakasa = Fix(Val(Text物置高.Text)) / 1000

                        Else

                            ' A zero width or depth is refused before slot 20, the lengths or
                            ' KoyaTakasa are written.
                            If _bounds(0) = _bounds(1) Or _bounds(2) = _bounds(3) Then
                                MessageBox.Show(Messages.kzb, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Exit Sub
                            End If
                            ' In numeric input mode a zero storage height is refused.
                            If Val(Text物置高.Text) = 0 Then
                                MessageBox.Show(Messages.kzd, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Exit Sub
                            End If

                            If Check回転.Checked = True Then
                                UpdateRotatedCorners()
                            End If
                            If Check回転.Checked = True Then
                                SharedState.SutiNyurokuData(20) = 1
                            Else
                                SharedState.SutiNyurokuData(20) = 0
                            End If

                            SharedState.SutiNyurokuData(10) = Val(TextXDirectionLength.Text)
                            SharedState.SutiNyurokuData(11) = Val(TextYDirectionLength.Text)
                            ' The shape code is forced to 0, so storage is always the four-point
                            ' rectangle.
                            SharedState.SutiNyurokuData(16) = 0

                            SharedState.WWCoordX1 = _bounds(0)
                            SharedState.WWCoordX2 = _bounds(1)
                            SharedState.WWCoordY1 = _bounds(2)
                            SharedState.WWCoordY2 = _bounds(3)

                            SharedState.KoyaTakasa = Fix(Val(Text物置高.Text)) / 1000



                            ' This is the same rotated-table test as for rooms. With the shape
                            ' fixed at 0, all four rotated corners are used.
                            If SharedState.SutiNyurokuData(17) <> 0 Then
                                SharedState.SutiNyurokuDataCount = 4
                                SharedState.ptSakuzu(0).x = Int(SharedState.SutiNyurokuZahyo(0, 0) * SharedState.scaleFactor * kaku)
                                SharedState.ptSakuzu(0).y = -Int(SharedState.SutiNyurokuZahyo(0, 1) * SharedState.scaleFactor * kaku)
                                SharedState.ptSakuzu(1).x = Int(SharedState.SutiNyurokuZahyo(1, 0) * SharedState.scaleFactor * kaku)
                                SharedState.ptSakuzu(1).y = -Int(SharedState.SutiNyurokuZahyo(1, 1) * SharedState.scaleFactor * kaku)
                                SharedState.ptSakuzu(2).x = Int(SharedState.SutiNyurokuZahyo(2, 0) * SharedState.scaleFactor * kaku)
                                SharedState.ptSakuzu(2).y = -Int(SharedState.SutiNyurokuZahyo(2, 1) * SharedState.scaleFactor * kaku)
                                SharedState.ptSakuzu(3).x = Int(SharedState.SutiNyurokuZahyo(3, 0) * SharedState.scaleFactor * kaku)
                                SharedState.ptSakuzu(3).y = -Int(SharedState.SutiNyurokuZahyo(3, 1) * SharedState.scaleFactor * kaku)
                            Else
                                ' The base rows mirror Y2 in the top row or Y1 in the bottom row,
                                ' exactly as for a shape-0 room, and the middle row draws the
                                ' plain rectangle.
                                If RadioBaseLu.Checked = True Or RadioBaseCu.Checked = True Or RadioBaseRu.Checked = True Then
                                    SharedState.SutiNyurokuDataCount = 4
                                    SharedState.ptSakuzu(0).x = Int(SharedState.WWCoordX1 * SharedState.scaleFactor * kaku)
                                    SharedState.ptSakuzu(0).y = -Int(SharedState.WWCoordY1 * SharedState.scaleFactor * kaku)
                                    SharedState.ptSakuzu(1).x = Int(SharedState.WWCoordX1 * SharedState.scaleFactor * kaku)
                                    SharedState.ptSakuzu(1).y = Int((SharedState.WWCoordY2 - Val(TextYCoordBase.Text) * 2) * SharedState.scaleFactor * kaku)
                                    SharedState.ptSakuzu(2).x = Int(SharedState.WWCoordX2 * SharedState.scaleFactor * kaku)
                                    SharedState.ptSakuzu(2).y = Int((SharedState.WWCoordY2 - Val(TextYCoordBase.Text) * 2) * SharedState.scaleFactor * kaku)
                                    SharedState.ptSakuzu(3).x = Int(SharedState.WWCoordX2 * SharedState.scaleFactor * kaku)
                                    SharedState.ptSakuzu(3).y = -Int(SharedState.WWCoordY1 * SharedState.scaleFactor * kaku)
                                ElseIf RadioBaseLm.Checked = True Or RadioBaseCm.Checked = True Or RadioBaseRm.Checked = True Then
                                    SharedState.SutiNyurokuDataCount = 4
                                    SharedState.ptSakuzu(0).x = Int(SharedState.WWCoordX1 * SharedState.scaleFactor * kaku)
                                    SharedState.ptSakuzu(0).y = -Int(SharedState.WWCoordY1 * SharedState.scaleFactor * kaku)
                                    SharedState.ptSakuzu(1).x = Int(SharedState.WWCoordX1 * SharedState.scaleFactor * kaku)
                                    SharedState.ptSakuzu(1).y = -Int(SharedState.WWCoordY2 * SharedState.scaleFactor * kaku)
                                    SharedState.ptSakuzu(2).x = Int(SharedState.WWCoordX2 * SharedState.scaleFactor * kaku)
                                    SharedState.ptSakuzu(2).y = -Int(SharedState.WWCoordY2 * SharedState.scaleFactor * kaku)
                                    SharedState.ptSakuzu(3).x = Int(SharedState.WWCoordX2 * SharedState.scaleFactor * kaku)
                                    SharedState.ptSakuzu(3).y = -Int(SharedState.WWCoordY1 * SharedState.scaleFactor * kaku)
                                ElseIf RadioBaseLd.Checked = True Or RadioBaseCd.Checked = True Or RadioBaseRd.Checked = True Then
                                    SharedState.SutiNyurokuDataCount = 4
                                    SharedState.ptSakuzu(0).x = Int(SharedState.WWCoordX1 * SharedState.scaleFactor * kaku)
                                    SharedState.ptSakuzu(0).y = Int((SharedState.WWCoordY1 - Val(TextYCoordBase.Text) * 2) * SharedState.scaleFactor * kaku)
                                    SharedState.ptSakuzu(1).x = Int(SharedState.WWCoordX1 * SharedState.scaleFactor * kaku)
                                    SharedState.ptSakuzu(1).y = -Int(SharedState.WWCoordY2 * SharedState.scaleFactor * kaku)
                                    SharedState.ptSakuzu(2).x = Int(SharedState.WWCoordX2 * SharedState.scaleFactor * kaku)
                                    SharedState.ptSakuzu(2).y = -Int(SharedState.WWCoordY2 * SharedState.scaleFactor * kaku)
                                    SharedState.ptSakuzu(3).x = Int(SharedState.WWCoordX2 * SharedState.scaleFactor * kaku)
                                    SharedState.ptSakuzu(3).y = Int((SharedState.WWCoordY1 - Val(TextYCoordBase.Text) * 2) * SharedState.scaleFactor * kaku)
                                End If
                            End If

                            SharedState.drawFlag = True
                            SharedState.ptEnd.x = -500000
                            SharedState.ptEnd.y = -500000
                            _flagOne = False
                            Me.Close()
                        End If
                        Exit Sub
                    ElseIf SharedState.WorkSentakuSyile = 3 Then
                        '開口
                        SharedState.CadData(SharedState.WWorkLine, 1) = Val(Me.TextXCoordBase.Text) + Val(Me.TextXCoordOffset.Text)
                        ' The opening is a single point: base plus offset, unrounded, stored in
                        ' CadData columns 1 and 2 and in WWCoord. Example: a base of 3.64 with an
                        ' offset of 0.91 gives 4.55.
                        SharedState.CadData(SharedState.WWorkLine, 2) = Val(Me.TextYCoordBase.Text) + Val(Me.TextYCoordOffset.Text)
                        SharedState.WWCoordX1 = Val(Me.TextXCoordBase.Text) + Val(Me.TextXCoordOffset.Text)
                        SharedState.WWCoordY1 = Val(Me.TextYCoordBase.Text) + Val(Me.TextYCoordOffset.Text)
                        ' Zero in the opening's settings means "not chosen" and stores a default
                        ' instead: column 9 gets 3, column 10 gets 2, column 11 gets 1.
                        If _itemEleven = 0 Then
                            SharedState.CadData(SharedState.WWorkLine, 9) = 3
                        Else
                            SharedState.CadData(SharedState.WWorkLine, 9) = _itemEleven
                        End If
                        If _beamChangeCount = 0 Then
                            SharedState.CadData(SharedState.WWorkLine, 10) = 2
                        Else
                            SharedState.CadData(SharedState.WWorkLine, 10) = _beamChangeCount
                        End If
                        ' W2RekaNo is set by the shared radio handler to the radio's read value
                        ' plus one. A value of 0 here stores the default 1.
                        If SharedState.W2RekaNo = 0 Then
                            SharedState.CadData(SharedState.WWorkLine, 11) = 1
                        Else
                            SharedState.CadData(SharedState.WWorkLine, 11) = SharedState.W2RekaNo
                        End If

                        ' Check劣変改修 goes to column 13 of the opening row as 1 or 0.
                        If Check劣変改修.Checked = True Then
                            SharedState.CadData(SharedState.WWorkLine, 13) = 1
                        Else
                            SharedState.CadData(SharedState.WWorkLine, 13) = 0
                        End If
                        ' Columns 15 to 17 and 22 to 24 take the form's fields as they stand, with
                        ' no default and no range check.
                        SharedState.CadData(SharedState.WWorkLine, 15) = _itemThirteen
                        SharedState.CadData(SharedState.WWorkLine, 16) = _itemSeventeen
                        SharedState.CadData(SharedState.WWorkLine, 17) = _itemFifteen


                        SharedState.CadData(SharedState.WWorkLine, 22) = _itemFourteen
                        SharedState.CadData(SharedState.WWorkLine, 23) = _itemEighteen
                        SharedState.CadData(SharedState.WWorkLine, 24) = _itemSixteen

                        ' After the move is stored, the offset boxes are reset to Messages.idb, so
                        ' a repeated Apply starts from the reset offsets.
                        Me.TextXCoordOffset.Text = Messages.idb
                        ' Only the offset boxes are reset. The base coordinates stay as entered,
                        ' so the next Apply starts from the point that was just stored.
                        Me.TextYCoordOffset.Text = Messages.idb

                        SharedState.DokurituHenkoChk = True
                        ' ReportCadViolations runs after the row is fully written, so it sees the
                        ' opening's new position and settings.
                        ReportCadViolations()
                        Exit Sub
                    ElseIf SharedState.WorkSentakuSyile = 4 Then
                        ' For an axis line the direction comes from the stored coordinates: equal
                        ' y checks the X length, and equal x checks the Y length.
                        If SharedState.CadData(SharedState.WWorkLine, 2) = SharedState.CadData(SharedState.WWorkLine, 4) Then
                            If Val(TextXDirectionLength.Text) + Val(TextXDirectionChange.Text) <= 0 Then
                                MessageBox.Show(Messages.kxy, Messages.imf, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                Exit Sub
                            End If
                        ElseIf SharedState.CadData(SharedState.WWorkLine, 1) = SharedState.CadData(SharedState.WWorkLine, 3) Then
                            If Val(TextYDirectionLength.Text) + Val(TextYDirectionChange.Text) <= 0 Then
                                MessageBox.Show(Messages.kxy, Messages.imf, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                Exit Sub
                            End If
                        End If
                        ' When neither coordinate pair of the stored line is equal, no length
                        ' check runs, but ComputeBounds still does.
                        ComputeBounds()
                        If _bounds(2) = _bounds(3) Then

                            ' The stored axis always runs from the smaller to the larger
                            ' coordinate. Example: x bounds 5.46 and 1.82 are stored as 1.82 to
                            ' 5.46.
                            If _bounds(0) <= _bounds(1) Then
                                ' Example: equal y bounds of 3.0 with x bounds 1.82 and 5.46 store
                                ' (1.8,3.0)-(5.4,3.0), since Int(54.7) is 54.
                                SharedState.CadData(SharedState.WWorkLine, 1) = Int(_bounds(0) * 10 + 0.1) / 10
                                SharedState.CadData(SharedState.WWorkLine, 2) = Int(_bounds(2) * 10 + 0.1) / 10
                                SharedState.CadData(SharedState.WWorkLine, 3) = Int(_bounds(1) * 10 + 0.1) / 10
                                SharedState.CadData(SharedState.WWorkLine, 4) = Int(_bounds(3) * 10 + 0.1) / 10
                            Else
                                ' Here the x bounds are reversed, so b1 goes to column 1 and b0 to
                                ' column 3. Example: 5.46 then 1.82 also store
                                ' (1.8,3.0)-(5.4,3.0).
                                SharedState.CadData(SharedState.WWorkLine, 1) = Int(_bounds(1) * 10 + 0.1) / 10
                                SharedState.CadData(SharedState.WWorkLine, 2) = Int(_bounds(2) * 10 + 0.1) / 10
                                SharedState.CadData(SharedState.WWorkLine, 3) = Int(_bounds(0) * 10 + 0.1) / 10
                                SharedState.CadData(SharedState.WWorkLine, 4) = Int(_bounds(3) * 10 + 0.1) / 10
                            End If
                        ElseIf _bounds(0) = _bounds(1) Then
                            If _bounds(2) <= _bounds(3) Then
                                ' A vertical axis keeps the x columns from b0 and b1 and orders
                                ' the y values from the smaller to the larger.
                                SharedState.CadData(SharedState.WWorkLine, 1) = Int(_bounds(0) * 10 + 0.1) / 10
                                SharedState.CadData(SharedState.WWorkLine, 2) = Int(_bounds(2) * 10 + 0.1) / 10
                                SharedState.CadData(SharedState.WWorkLine, 3) = Int(_bounds(1) * 10 + 0.1) / 10
                                SharedState.CadData(SharedState.WWorkLine, 4) = Int(_bounds(3) * 10 + 0.1) / 10
                            Else
                                ' Here the y bounds are reversed, so b3 goes to column 2 and b2 to
                                ' column 4.
                                SharedState.CadData(SharedState.WWorkLine, 1) = Int(_bounds(0) * 10 + 0.1) / 10
                                SharedState.CadData(SharedState.WWorkLine, 2) = Int(_bounds(3) * 10 + 0.1) / 10
                                SharedState.CadData(SharedState.WWorkLine, 3) = Int(_bounds(1) * 10 + 0.1) / 10
                                SharedState.CadData(SharedState.WWorkLine, 4) = Int(_bounds(2) * 10 + 0.1) / 10
                            End If
                        End If
                        ' If neither pair of bounds is equal, columns 1 to 4 keep their stored
                        ' values, yet WWCoord is still updated from the bounds.
                        SharedState.WWCoordX1 = _bounds(0)
                        SharedState.WWCoordX2 = _bounds(1)
                        SharedState.WWCoordY1 = _bounds(2)
                        SharedState.WWCoordY2 = _bounds(3)
                        Exit Sub
                    ElseIf SharedState.WorkSentakuSyile = 11 Then
                        ' Row type 12 has nothing to write here.
                        If SharedState.CadData(SharedState.WWorkLine, 0) = 12 Then
                            Exit Sub
                        ElseIf SharedState.CadData(SharedState.WWorkLine, 0) = 13 Then
                            ' Face-material radios map to indexes 0 to 23. Radio面材0 maps to 18,
                            ' and 31 to 35 map to 19 to 23. Column 10 stores index + 1. With none
                            ' checked, i keeps its prior value.
                            If Radio面材1.Checked = True Then i = 0
                            If Radio面材2.Checked = True Then i = 1
                            If Radio面材3.Checked = True Then i = 2
                            If Radio面材4.Checked = True Then i = 3
                            If Radio面材5.Checked = True Then i = 4
                            If Radio面材6.Checked = True Then i = 5
                            If Radio面材7.Checked = True Then i = 6
                            If Radio面材8.Checked = True Then i = 7
                            If Radio面材9.Checked = True Then i = 8
                            If Radio面材10.Checked = True Then i = 9
                            If Radio面材11.Checked = True Then i = 10
                            If Radio面材12.Checked = True Then i = 11
                            If Radio面材13.Checked = True Then i = 12
                            If Radio面材14.Checked = True Then i = 13
                            If Radio面材15.Checked = True Then i = 14
                            If Radio面材16.Checked = True Then i = 15
                            If Radio面材17.Checked = True Then i = 16
                            If Radio面材18.Checked = True Then i = 17
                            If Radio面材0.Checked = True Then i = 18
                            If Radio面材31.Checked = True Then i = 19
                            If Radio面材32.Checked = True Then i = 20
                            If Radio面材33.Checked = True Then i = 21
                            If Radio面材34.Checked = True Then i = 22
                            If Radio面材35.Checked = True Then i = 23
                            ' Example: Radio面材5 gives i = 4, so column 10 stores 5 on every
                            ' matching type-13 row.
                            For j = 1 To SharedState.LineCount
                                ' Every type-13 row that shares column 9 with the edited row gets
                                ' the same material.
                                If SharedState.CadData(j, 0) = 13 And SharedState.CadData(j, 9) = SharedState.CadData(SharedState.WWorkLine, 9) Then
                                    ' Column 6 takes _itemFour for every row in the group,
                                    ' whichever row was clicked.
                                    SharedState.CadData(j, 6) = _itemFour
                                    SharedState.CadData(j, 10) = i + 1
                                End If
                            Next
                            ' Brace radios 19 to 27 map to 0 to 8 and Radio火打無 to 9. Column 12
                            ' stores i + 17, for example 火打23 gives 21. With none checked, i still
                            ' holds the face-material index, and column 12 gets that index plus
                            ' 17.
                            If Radio火打19.Checked = True Then i = 0
                            If Radio火打20.Checked = True Then i = 1
                            If Radio火打21.Checked = True Then i = 2
                            If Radio火打22.Checked = True Then i = 3
                            If Radio火打23.Checked = True Then i = 4
                            If Radio火打24.Checked = True Then i = 5
                            If Radio火打25.Checked = True Then i = 6
                            If Radio火打26.Checked = True Then i = 7
                            If Radio火打27.Checked = True Then i = 8
                            If Radio火打無.Checked = True Then i = 9
                            ' The second scan repeats the same match on type 13 and column 9, this
                            ' time writing columns 12 and 13.
                            For j = 1 To SharedState.LineCount
                                If SharedState.CadData(j, 0) = 13 And SharedState.CadData(j, 9) = SharedState.CadData(SharedState.WWorkLine, 9) Then
                                    SharedState.CadData(j, 13) = _itemFive
                                    SharedState.CadData(j, 12) = i + 17
                                End If
                            Next
                            ' Returning here skips the common exit. A task-11 edit of any row type
                            ' other than 12 or 13 falls through to the common Exit Sub instead.
                            Exit Sub
                        End If
                    ElseIf SharedState.WorkSentakuSyile = 2 And SharedState.WorkStyle = 6 Then
                        ' A blank or all-space name stores Messages.П instead.
                        If Trim(Text任意軸名.Text) = "" Then
                            SharedState.SinData(SharedState.SinWorkLine, 18) = Messages.П
                        Else
                            ' A name that is not blank is stored as typed, without trimming, so
                            ' leading and trailing spaces are kept.
                            SharedState.SinData(SharedState.SinWorkLine, 18) = Text任意軸名.Text
                        End If
                        ' Cleared after an axis name change.
                        SharedState.SetugoKekkaKeisanCHK = False
                    ElseIf SharedState.WorkSentakuSyile = 12 And SharedState.WorkStyle = 6 Then
                        ' Task 12 in WorkStyle 6 only moves the row to the new bounds, rounded to
                        ' one decimal, and keeps the form open.
                        ComputeBounds()
                        SharedState.CadData(SharedState.WWorkLine, 1) = Int(_bounds(0) * 10 + 0.1) / 10
                        SharedState.CadData(SharedState.WWorkLine, 2) = Int(_bounds(2) * 10 + 0.1) / 10
                        SharedState.CadData(SharedState.WWorkLine, 3) = Int(_bounds(1) * 10 + 0.1) / 10
                        SharedState.CadData(SharedState.WWorkLine, 4) = Int(_bounds(3) * 10 + 0.1) / 10

                        SharedState.WWCoordX1 = _bounds(0)
                        SharedState.WWCoordX2 = _bounds(1)
                        SharedState.WWCoordY1 = _bounds(2)
                        SharedState.WWCoordY2 = _bounds(3)
                        Exit Sub
                    End If
                    ' Every non-bulk branch ends here without closing, except the branches that
                    ' call Me.Close themselves.
                    Exit Sub
                End If
                ' Only the bulk path reaches this point. It already requires WorkStyle 112, so it
                ' always closes.
                If SharedState.WorkStyle = 112 Then
                    Me.Close()
                End If

            Case 1
                '終了の場合はhozonチェックはしない

                _flagOne = True
                ' Exit skips all validation and the HozonCHK flag. It only zeroes the two offset
                ' slots before closing.
                SharedState.SutiNyurokuData(21) = 0
                ' Clearing slots 21 and 22 removes any offsets stored by an earlier Apply in
                ' numeric input mode, so they do not carry into the next numeric input.
                SharedState.SutiNyurokuData(22) = 0
                ' _flagOne set to True before Close lets HandleFormClosing re-enable the main
                ' form's menus and controls. In its WorkStyle 35 branch it also clears drawFlag
                ' and checks RadioButton選択.
                Me.Close()
                Exit Sub
        End Select

    End Sub

End Class
End Namespace
