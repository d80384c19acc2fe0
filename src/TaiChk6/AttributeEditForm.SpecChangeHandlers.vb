' Event handlers for a wall attribute edit form that keep its radio buttons, check boxes and text
' boxes consistent with each other and copy the chosen options into SharedState (W2SetugoNo,
' W2KisoBunRui, W2RekaNo1–4, W2KaikoHaba, W2KaikoBetu). Each spec check box enables its radio
' group and, for WorkStyle 6 or 112, preselects a radio from the current CadData row (WWorkLine)
' or from SharedState; unchecking clears and disables the group. Radio handlers turn sender.Tag
' into a 1-based code with Tag + 1, and allow a 改修 check box only for the first option. The
' opening handlers end by calling RefreshWallList.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class AttributeEditForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The If chain reads every radio's Checked state instead of using sender, so only the radio
    ''' that is currently checked writes W2SetugoNo. The code is the radio's own number, so
    ''' Radio接仕変21 gives 21.
    ''' </summary>
    Private Sub OnJointSpecChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Radio接仕変21.CheckedChanged, Radio接仕変4.CheckedChanged, Radio接仕変3.CheckedChanged, Radio接仕変2.CheckedChanged, Radio接仕変1.CheckedChanged
        If Radio接仕変1.Checked = True Then SharedState.W2SetugoNo = 1
        If Radio接仕変21.Checked = True Then SharedState.W2SetugoNo = 21
        If Radio接仕変2.Checked = True Then SharedState.W2SetugoNo = 2
        If Radio接仕変3.Checked = True Then SharedState.W2SetugoNo = 3
        If Radio接仕変4.Checked = True Then SharedState.W2SetugoNo = 4

        ' Only when 耐力低減計算 is 2 is the short-term tension box refilled. 接合部KN is indexed by
        ' position in the order 1, 21, 2, 3, 4, so choosing Radio接仕変3 shows 接合部KN(4), formatted
        ' with the pattern from Messages.idb().
        If SharedState.耐力低減計算 = 2 Then
            If Radio接仕変1.Checked = True Then Text接合部短期引張.Text = Format(SharedState.接合部KN(1), Messages.idb())
            If Radio接仕変21.Checked = True Then Text接合部短期引張.Text = Format(SharedState.接合部KN(2), Messages.idb())
            If Radio接仕変2.Checked = True Then Text接合部短期引張.Text = Format(SharedState.接合部KN(3), Messages.idb())
            If Radio接仕変3.Checked = True Then Text接合部短期引張.Text = Format(SharedState.接合部KN(4), Messages.idb())
            If Radio接仕変4.Checked = True Then Text接合部短期引張.Text = Format(SharedState.接合部KN(5), Messages.idb())
        End If

        ' 改修 and the 建告1460 button are offered only for options 1 and 21. For any other option the
        ' check is also cleared, so a hidden checked state cannot remain.
        If Radio接仕変1.Checked = True Or Radio接仕変21.Checked = True Then
            Check接仕変改修.Enabled = True
            Button建告1460呼出.Enabled = True
        Else
            Check接仕変改修.Enabled = False
            Check接仕変改修.Checked = False
            Button建告1460呼出.Enabled = False
        End If

        ' Setting the four deterioration radios raises their CheckedChanged handlers, which update
        ' W2RekaNo1–4 and the face texts. OnFoundationClassChanged repeats this rule, so it
        ' applies whichever group is changed last.
        If (Radio接仕変1.Checked = True Or Radio接仕変21.Checked = True) And Radio基仕変1.Checked = True Then
            Radio軸劣変1.Checked = True
            Radio外劣変1.Checked = True
            Radio中劣変1.Checked = True
            Radio内劣変1.Checked = True
        End If
    End Sub

    Private Sub OnFoundationClassChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Radio基仕変2.CheckedChanged, Radio基仕変1.CheckedChanged, Radio基仕変3.CheckedChanged
        ' sender.Tag is read late-bound, so Tags 0, 1 and 2 give W2KisoBunRui 1, 2 and 3.
        SharedState.W2KisoBunRui = sender.Tag + 1
        ' Only the radio with Tag 0 allows the foundation 改修 check. Any other Tag clears it as
        ' well as disabling it.
        If sender.Tag = 0 Then
            Check基仕変改修.Enabled = True
        Else
            Check基仕変改修.Enabled = False
            Check基仕変改修.Checked = False
        End If

        If (Radio接仕変1.Checked = True Or Radio接仕変21.Checked = True) And Radio基仕変1.Checked Then
            Radio軸劣変1.Checked = True
            Radio外劣変1.Checked = True
            Radio中劣変1.Checked = True
            Radio内劣変1.Checked = True
        End If
    End Sub

    Private Sub OnDeteriorationLevel1Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Radio軸劣変2.CheckedChanged, Radio軸劣変1.CheckedChanged, Radio軸劣変3.CheckedChanged
        ' Tags 0–2 become W2RekaNo1 values 1–3. For Tag 0, 改修 is enabled only while Group劣化程度1
        ' itself is enabled.
        SharedState.W2RekaNo1 = sender.Tag + 1
        If sender.Tag = 0 Then
            If Group劣化程度1.Enabled = True Then
                Check軸劣変改修.Enabled = True
            Else
                Check軸劣変改修.Enabled = False
            End If
        Else
            Check軸劣変改修.Enabled = False
            Check軸劣変改修.Checked = False
        End If
    End Sub

    Private Sub OnDeteriorationLevel2Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Radio外劣変2.CheckedChanged, Radio外劣変1.CheckedChanged, Radio外劣変3.CheckedChanged
        Dim M As String
        ' Item 1 of ListBox7 is tested for Messages.kxp(). ListBox7 must hold at least two items,
        ' or Items(1) throws ArgumentOutOfRangeException.
        M = ListBox7.Items(1).ToString
        SharedState.W2RekaNo2 = sender.Tag + 1
        If sender.Tag = 0 Then
            If Group劣化程度2.Enabled = True Then
                Check外劣変改修.Enabled = True
            Else
                Check外劣変改修.Enabled = False
            End If
            Text外面劣化.Text = Messages.jvs()
        ElseIf sender.Tag = 1 Then
            Check外劣変改修.Enabled = False
            Check外劣変改修.Checked = False
            ' When the item contains kxp, each option shows the text the next Tag would show
            ' without a match. For example, Tag 1 shows kxq rather than jvu, and Tag 2 shows idb
            ' rather than kxq.
            If InStr(M, Messages.kxp()) > 0 Then
                Text外面劣化.Text = Messages.kxq()
            Else
                Text外面劣化.Text = Messages.jvu()
            End If
        ElseIf sender.Tag = 2 Then
            Check外劣変改修.Enabled = False
            Check外劣変改修.Checked = False
            If InStr(M, Messages.kxp()) > 0 Then
                Text外面劣化.Text = Messages.idb()
            Else
                Text外面劣化.Text = Messages.kxq()
            End If
        End If
    End Sub

    Private Sub OnDeteriorationLevel3Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Radio中劣変2.CheckedChanged, Radio中劣変1.CheckedChanged, Radio中劣変3.CheckedChanged
        ' Unlike the outer and inner faces, this face does not consult ListBox7, so the text
        ' mapping is fixed: Tag 0 gives jvs, Tag 1 gives kxq and Tag 2 gives idb.
        SharedState.W2RekaNo3 = sender.Tag + 1
        If sender.Tag = 0 Then
            If Group劣化程度3.Enabled = True Then
                Check中劣変改修.Enabled = True
            Else
                Check中劣変改修.Enabled = False
            End If
            Text中面劣化.Text = Messages.jvs()

        ElseIf sender.Tag = 1 Then
            Check中劣変改修.Enabled = False
            Check中劣変改修.Checked = False
            Text中面劣化.Text = Messages.kxq()
        ElseIf sender.Tag = 2 Then
            Check中劣変改修.Enabled = False
            Check中劣変改修.Checked = False
            Text中面劣化.Text = Messages.idb()
        End If
    End Sub

    Private Sub OnDeteriorationLevel4Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Radio内劣変2.CheckedChanged, Radio内劣変1.CheckedChanged, Radio内劣変3.CheckedChanged
        Dim M As String
        ' The inner face reads item 3 of ListBox7, so four items are needed. Otherwise it follows
        ' the same text mapping as the outer face.
        M = ListBox7.Items(3).ToString
        SharedState.W2RekaNo4 = sender.Tag + 1
        If sender.Tag = 0 Then
            If Group劣化程度4.Enabled = True Then
                Check内劣変改修.Enabled = True
            Else
                Check内劣変改修.Enabled = False
            End If
            Text内面劣化.Text = Messages.jvs()
        ElseIf sender.Tag = 1 Then
            Check内劣変改修.Enabled = False
            Check内劣変改修.Checked = False
            If InStr(M, Messages.kxp()) > 0 Then
                Text内面劣化.Text = Messages.kxq()
            Else
                Text内面劣化.Text = Messages.jvu()
            End If
        ElseIf sender.Tag = 2 Then
            Check内劣変改修.Enabled = False
            Check内劣変改修.Checked = False
            If InStr(M, Messages.kxp()) > 0 Then
                Text内面劣化.Text = Messages.idb()
            Else
                Text内面劣化.Text = Messages.kxq()
            End If
        End If
    End Sub

    Private Sub OnOpeningWidthChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Radio開口幅2.CheckedChanged, Radio開口幅1.CheckedChanged
        ' Radio開口幅1 means no opening. Unchecking the type radios raises OnOpeningTypeChanged,
        ' which writes Tag + 1 into W2KaikoBetu, so the reset to 0 must come after those lines.
        If Radio開口幅1.Checked = True Then
            Radio開口種1.Checked = False
            Radio開口種2.Checked = False
            Radio開口種1.Enabled = False
            Radio開口種2.Enabled = False
            SharedState.W2KaikoHaba = 0
            SharedState.W2KaikoBetu = 0
            Group開口低減方法面材高.Enabled = False
            Check開口低減方法.Checked = False
        ElseIf Radio開口幅2.Checked = True Then
            ' If _flagFour is True after CheckWallSpecMatch, a message is shown and the selection
            ' reverts to Radio開口幅1. That re-enters this handler and runs the no-opening branch,
            ' and Exit Sub stops this outer call before RefreshWallList.
            CheckWallSpecMatch()
            If _flagFour Then
                MessageBox.Show(Messages.kxo(), Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Information)
                Radio開口幅1.Checked = True
                Exit Sub
            End If
            Radio開口種1.Enabled = True
            Radio開口種2.Enabled = True
            ' The 面材高 reduction-method group is usable only when 耐力低減計算 is 2.
            If SharedState.耐力低減計算 = 2 Then
                Group開口低減方法面材高.Enabled = True
            Else
                Group開口低減方法面材高.Enabled = False
            End If

            SharedState.W2KaikoHaba = 1
            ' A W2KaikoBetu of 0 means no type was set yet, so type 1 becomes the default. The
            ' explicit assignment fixes the value at 1 whatever the type handler wrote.
            If SharedState.W2KaikoBetu = 0 Then
                Radio開口種1.Checked = True
                SharedState.W2KaikoBetu = 1
            End If

            ' Choosing an opening width always starts with the 垂れ壁 and 腰壁 entries empty and
            ' disabled, together with their labels.
            Text開口垂れ壁.Enabled = False
            Text開口腰壁.Enabled = False
            Text開口垂れ壁.Text = ""
            Text開口腰壁.Text = ""
            Label29.Enabled = False
            Label32.Enabled = False
            Label33.Enabled = False
            Label34.Enabled = False
        End If
        RefreshWallList()
    End Sub

    Private Sub OnOpeningTypeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Radio開口種2.CheckedChanged, Radio開口種1.CheckedChanged
        ' Both radios are returned to the standard flat style on every change.
        Radio開口種1.FlatStyle = FlatStyle.Standard
        Radio開口種2.FlatStyle = FlatStyle.Standard

        SharedState.W2KaikoBetu = sender.Tag + 1 'Tag=0:開口種1 Tag=1:開口種2

        ' The 垂れ壁 and 腰壁 entries are editable only while Check開口低減方法 is checked. Type 1 allows
        ' both entries; type 2 allows only 垂れ壁 and empties 腰壁, so a stale height is not kept.
        If Check開口低減方法.Checked = True Then

            If Radio開口種1.Checked = True Then  '孔の種別-->掃き出しと窓の場合
                Text開口垂れ壁.Enabled = True
                Text開口腰壁.Enabled = True
                Label29.Enabled = True
                Label32.Enabled = True
                Label33.Enabled = True
                Label34.Enabled = True
            ElseIf Radio開口種2.Checked = True Then '孔の種別-->欄間の場合
                Text開口垂れ壁.Enabled = True
                Text開口腰壁.Enabled = False
                Text開口腰壁.Text = ""
                Label29.Enabled = True
                Label32.Enabled = False
                Label33.Enabled = True
                Label34.Enabled = False
            End If
        Else
            Text開口垂れ壁.Enabled = False
            Text開口腰壁.Enabled = False
            Text開口垂れ壁.Text = ""
            Text開口腰壁.Text = ""
            Label29.Enabled = False
            Label32.Enabled = False
            Label33.Enabled = False
            Label34.Enabled = False
            ' With no reduction method chosen, the entries are cleared and GroupBox3 and GroupBox4
            ' are enabled again.
            GroupBox3.Enabled = True
            GroupBox4.Enabled = True
        End If
        RefreshWallList()
    End Sub

    Private Sub OnJointSpecCheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check接合部仕様.CheckedChanged
        If Check接合部仕様.Checked = True Then
            Radio接仕変1.Enabled = True
            Radio接仕変21.Enabled = True
            Radio接仕変2.Enabled = True
            Radio接仕変3.Enabled = True
            Radio接仕変4.Enabled = True
            ' Val of CadData column 16 picks the radio: 2, 3 and 4 select the matching radio, and
            ' anything else selects option 1. That includes 0, empty or non-numeric text.
            ' Radio接仕変21 is never preselected here. For example, "3" checks Radio接仕変3, and
            ' OnJointSpecChanged then sets W2SetugoNo to 3.
            If Val(SharedState.CadData(SharedState.WWorkLine, 16)) = 2 Then
                Radio接仕変2.Checked = True
            ElseIf Val(SharedState.CadData(SharedState.WWorkLine, 16)) = 3 Then
                Radio接仕変3.Checked = True
            ElseIf Val(SharedState.CadData(SharedState.WWorkLine, 16)) = 4 Then
                Radio接仕変4.Checked = True
            Else
                Radio接仕変1.Checked = True
            End If

            ' The stored 改修 flag from column 25 is restored only for WorkStyle 6. It runs after
            ' the radio is chosen, so OnJointSpecChanged has already set the check box's Enabled
            ' state.
            If SharedState.WorkStyle = 6 And Val(SharedState.CadData(SharedState.WWorkLine, 25)) = 1 Then
                Check接仕変改修.Checked = True
            End If
            Text接合部短期引張.Enabled = True
        Else
            Radio接仕変1.Enabled = False
            Radio接仕変21.Enabled = False
            Radio接仕変2.Enabled = False
            Radio接仕変3.Enabled = False
            Radio接仕変4.Enabled = False

            ' Unchecking all five radios raises OnJointSpecChanged with none checked. W2SetugoNo
            ' keeps its last value, and that handler's else branch disables 改修.
            Radio接仕変1.Checked = False
            Radio接仕変21.Checked = False
            Radio接仕変2.Checked = False
            Radio接仕変3.Checked = False
            Radio接仕変4.Checked = False

            Check接仕変改修.Checked = False
            Check接仕変改修.Enabled = False
            Text接合部短期引張.Enabled = False
            Text接合部短期引張.Text = ""
        End If

    End Sub

    Private Sub OnFoundationSpecCheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check基礎仕様.CheckedChanged

        If Check基礎仕様.Checked = True Then
            Radio基仕変1.Enabled = True
            Radio基仕変2.Enabled = True
            Radio基仕変3.Enabled = True
            ' In WorkStyle 6, column 23 selects the radio (2 or 3, anything else gives 1), and
            ' column 26 equal to 1 restores 改修.
            If SharedState.WorkStyle = 6 Then
                If Val(SharedState.CadData(SharedState.WWorkLine, 23)) = 2 Then
                    Radio基仕変2.Checked = True
                ElseIf Val(SharedState.CadData(SharedState.WWorkLine, 23)) = 3 Then
                    Radio基仕変3.Checked = True
                Else
                    Radio基仕変1.Checked = True
                End If
                If Val(SharedState.CadData(SharedState.WWorkLine, 26)) = 1 Then
                    Check基仕変改修.Checked = True
                End If
            ElseIf SharedState.WorkStyle = 112 Then
                If SharedState.KisoBunRui = 1 Then
                    Radio基仕変1.Checked = True
                End If
                If SharedState.KisoBunRui = 2 Then
                    Radio基仕変2.Checked = True
                End If
                If SharedState.KisoBunRui = 3 Then
                    Radio基仕変3.Checked = True
                End If
            End If
        Else
            Radio基仕変1.Enabled = False
            Radio基仕変2.Enabled = False
            Radio基仕変3.Enabled = False

            Radio基仕変1.Checked = False
            Radio基仕変2.Checked = False
            Radio基仕変3.Checked = False
            Check基仕変改修.Checked = False
            Check基仕変改修.Enabled = False
        End If

    End Sub

    Private Sub OnWallHeightCheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check壁内法高.CheckedChanged
        If Check壁内法高.Checked = True Then
            Text壁内法高.Enabled = True
            If SharedState.WorkStyle = 6 Then
                ' A column 32 value below 1 (zero, empty or non-numeric) means no stored height.
                ' The default is then taken from UtinoriKabeTaka, indexed by column 8 (1–3); any
                ' other column 8 value leaves the text unchanged.
                If Val(SharedState.CadData(SharedState.WWorkLine, 32)) < 1 Then
                    If SharedState.CadData(SharedState.WWorkLine, 8) = 1 Then
                        Text壁内法高.Text = SharedState.UtinoriKabeTaka(1)
                    End If
                    If SharedState.CadData(SharedState.WWorkLine, 8) = 2 Then
                        Text壁内法高.Text = SharedState.UtinoriKabeTaka(2)
                    End If
                    If SharedState.CadData(SharedState.WWorkLine, 8) = 3 Then
                        Text壁内法高.Text = SharedState.UtinoriKabeTaka(3)
                    End If
                Else
                    ' A stored height is shown using the format pattern from Messages.ihk().
                    Text壁内法高.Text = Format(Val(SharedState.CadData(SharedState.WWorkLine, 32)), Messages.ihk())
                End If
            End If
            Label22.Enabled = True '壁内法高 m
            Buttonデフォルト横架材間複写.Enabled = True
        Else
            Text壁内法高.Enabled = False
            Text壁内法高.Text = ""
            Label22.Enabled = False '壁内法高 m
            Buttonデフォルト横架材間複写.Enabled = False
        End If
    End Sub

    Private Sub OnOuterMaterialHeightCheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check外面材要素高.CheckedChanged
        ' In WorkStyle 112 the KabeYoso test is skipped. While Check壁番号 is checked nothing changes
        ' at all; otherwise the box simply follows the check, and Exit Sub prevents the general
        ' branch from running.
        If SharedState.WorkStyle = 112 Then
            If Check壁番号.Checked = True Then Exit Sub
            If Check外面材要素高.Checked = True Then
                Text外面材要素高.Enabled = True
                Label25.Enabled = True
            Else
                Text外面材要素高.Enabled = False
                Text外面材要素高.Text = ""
                Label25.Enabled = False
            End If
            Exit Sub
        End If
        ' Outer material height is allowed only when KabeYoso(_countThree - 1, 3) is positive;
        ' otherwise the check is forced off. _countThree must be at least 1 for the row index to
        ' be valid.
        If Val(SharedState.KabeYoso(_countThree - 1, 3)) > 0 Then
            If Check外面材要素高.Checked = True Then
                Text外面材要素高.Enabled = True
                If SharedState.WorkStyle = 6 Then
                    ' In WorkStyle 6 a zero in column 35 is shown as an empty box rather than "0".
                    ' Any nonzero value is formatted with Messages.ihk().
                    If Val(SharedState.CadData(SharedState.WWorkLine, 35)) = 0 Then
                        Text外面材要素高.Text = ""
                    Else
                        Text外面材要素高.Text = Format(Val(SharedState.CadData(SharedState.WWorkLine, 35)), Messages.ihk())
                    End If
                End If
                Label25.Enabled = True
            Else
                Text外面材要素高.Enabled = False
                Text外面材要素高.Text = ""
                Label25.Enabled = False
            End If
        Else
            Check外面材要素高.Checked = False
        End If
    End Sub

    Private Sub OnInnerMaterialHeightCheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check内面材要素高.CheckedChanged
        ' This mirrors the outer handler for the inner face, including the early exit while
        ' Check壁番号 is checked.
        If SharedState.WorkStyle = 112 Then
            If Check壁番号.Checked = True Then Exit Sub
            If Check内面材要素高.Checked = True Then
                Text内面材要素高.Enabled = True
                Label26.Enabled = True
            Else
                Text内面材要素高.Enabled = False
                Text内面材要素高.Text = ""
                Label26.Enabled = False
            End If
            Exit Sub
        End If

        ' The inner face uses KabeYoso column 5 for the gate and CadData column 36 for the stored
        ' height. A zero again leaves the box empty.
        If Val(SharedState.KabeYoso(_countThree - 1, 5)) > 0 Then
            If Check内面材要素高.Checked = True Then
                Text内面材要素高.Enabled = True
                If SharedState.WorkStyle = 6 Then
                    If Val(SharedState.CadData(SharedState.WWorkLine, 36)) = 0 Then
                        Text内面材要素高.Text = ""
                    Else
                        Text内面材要素高.Text = Format(Val(SharedState.CadData(SharedState.WWorkLine, 36)), Messages.ihk())
                    End If
                End If
                Label26.Enabled = True
            Else
                Text内面材要素高.Enabled = False
                Text内面材要素高.Text = ""
                Label26.Enabled = False
            End If
        Else
            Check内面材要素高.Checked = False
        End If
    End Sub

End Class
End Namespace
