' Responds to a choice among forty wall-specification radio buttons on the attribute edit form. It
' highlights the chosen button, records its index, and enables, clears or resets the related
' bracing, element-height and opening controls. The chosen value is read by name from a property
' of the sending control. Values 1 to 20 map to buttons 01–20 and 21 to 40 to buttons A–T. Apart
' from the controls, the code here writes only _itemTwo, SutiNyurokuData(5) and _countThree. The
' handler stores the one-based value in _countThree before calling RefreshWallList, which reads it
' back to pick the KabeYoso row shown in ListBox7.
Option Strict Off
Option Explicit On

Imports StructuralCalc

Namespace TaiChk6
Partial Public Class AttributeEditForm
    Inherits System.Windows.Forms.Form
#Region "壁複仕様"
	
	''' <summary>
	''' One handler serves all forty buttons. CheckedChanged is raised whenever a button's Checked
	''' value changes, in either direction, and the sender's Checked state is not tested here. Every
	''' step below therefore keys only off the sender's numeric property.
	''' </summary>
	Private Sub OnWallSpecRadioCheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Radio壁複仕様20.CheckedChanged, Radio壁複仕様19.CheckedChanged, Radio壁複仕様18.CheckedChanged, Radio壁複仕様17.CheckedChanged, Radio壁複仕様16.CheckedChanged, Radio壁複仕様15.CheckedChanged, Radio壁複仕様14.CheckedChanged, Radio壁複仕様13.CheckedChanged, Radio壁複仕様12.CheckedChanged, Radio壁複仕様11.CheckedChanged, Radio壁複仕様10.CheckedChanged, Radio壁複仕様09.CheckedChanged, Radio壁複仕様08.CheckedChanged, Radio壁複仕様07.CheckedChanged, Radio壁複仕様06.CheckedChanged, Radio壁複仕様05.CheckedChanged, Radio壁複仕様04.CheckedChanged, Radio壁複仕様03.CheckedChanged, Radio壁複仕様02.CheckedChanged, Radio壁複仕様01.CheckedChanged, Radio壁複仕様T.CheckedChanged, Radio壁複仕様S.CheckedChanged, Radio壁複仕様R.CheckedChanged, Radio壁複仕様Q.CheckedChanged, Radio壁複仕様P.CheckedChanged, Radio壁複仕様O.CheckedChanged, Radio壁複仕様N.CheckedChanged, Radio壁複仕様M.CheckedChanged, Radio壁複仕様L.CheckedChanged, Radio壁複仕様K.CheckedChanged, Radio壁複仕様J.CheckedChanged, Radio壁複仕様I.CheckedChanged, Radio壁複仕様H.CheckedChanged, Radio壁複仕様G.CheckedChanged, Radio壁複仕様F.CheckedChanged, Radio壁複仕様E.CheckedChanged, Radio壁複仕様D.CheckedChanged, Radio壁複仕様C.CheckedChanged, Radio壁複仕様B.CheckedChanged, Radio壁複仕様A.CheckedChanged
		Dim Yosokei As String

        ' All forty buttons are reset to Standard first, so at most one button ends up with the
        ' Popup highlight set further down, whichever one had it before.
        Radio壁複仕様01.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio壁複仕様02.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio壁複仕様03.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio壁複仕様04.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio壁複仕様05.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio壁複仕様06.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio壁複仕様07.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio壁複仕様08.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio壁複仕様09.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio壁複仕様10.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio壁複仕様11.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio壁複仕様12.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio壁複仕様13.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio壁複仕様14.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio壁複仕様15.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio壁複仕様16.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio壁複仕様17.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio壁複仕様18.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio壁複仕様19.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio壁複仕様20.FlatStyle = Windows.Forms.FlatStyle.Standard

        Radio壁複仕様A.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio壁複仕様B.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio壁複仕様C.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio壁複仕様D.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio壁複仕様E.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio壁複仕様F.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio壁複仕様G.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio壁複仕様H.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio壁複仕様I.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio壁複仕様J.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio壁複仕様K.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio壁複仕様L.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio壁複仕様M.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio壁複仕様N.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio壁複仕様O.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio壁複仕様P.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio壁複仕様Q.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio壁複仕様R.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio壁複仕様S.FlatStyle = Windows.Forms.FlatStyle.Standard
        Radio壁複仕様T.FlatStyle = Windows.Forms.FlatStyle.Standard

        Yosokei = ""
        ' The property named by Messages.ilo() is one-based, and subtracting 1 gives the
        ' zero-based row used for KabeYoso. For example, value 23 (button C) gives 22. The call is
        ' late-bound and is read again for each test below rather than cached.
        _itemTwo = CallByName(eventSender, Messages.ilo(), CallType.Get) - 1

        ' The same zero-based index is copied into slot 5 of SutiNyurokuData.
        SutiNyurokuData(5) = CallByName(eventSender, Messages.ilo(), CallType.Get) - 1

		' The bracing-change choice is offered only when the picked spec equals column 9 of the
		' CadData row for WWorkLine. Both sides are reduced by 1, so this is the same as comparing
		' the raw values. Otherwise 変更無 is checked before both are disabled, so no change stays
		' selected while the pair is greyed out.
		If CallByName(eventSender, Messages.ilo(), CallType.Get) - 1 = CadData(WWorkLine, 9) - 1 Then
            Radio筋かい変更無.Enabled = True
            Radio筋かい変更有.Enabled = True
        Else
            Radio筋かい変更無.Checked = True
            Radio筋かい変更無.Enabled = False
            Radio筋かい変更有.Enabled = False
        End If

        ' Values 1–20 map to the numbered buttons 01–20. A value outside 1–40 leaves every button
        ' Standard.
        If CallByName(eventSender, Messages.ilo(), CallType.Get) = 1 Then
            Radio壁複仕様01.FlatStyle = Windows.Forms.FlatStyle.Popup
        End If
        If CallByName(eventSender, Messages.ilo(), CallType.Get) = 2 Then
            Radio壁複仕様02.FlatStyle = Windows.Forms.FlatStyle.Popup
        End If
        If CallByName(eventSender, Messages.ilo(), CallType.Get) = 3 Then
            Radio壁複仕様03.FlatStyle = Windows.Forms.FlatStyle.Popup
        End If
        If CallByName(eventSender, Messages.ilo(), CallType.Get) = 4 Then
            Radio壁複仕様04.FlatStyle = Windows.Forms.FlatStyle.Popup
        End If
        If CallByName(eventSender, Messages.ilo(), CallType.Get) = 5 Then
            Radio壁複仕様05.FlatStyle = Windows.Forms.FlatStyle.Popup
        End If
        If CallByName(eventSender, Messages.ilo(), CallType.Get) = 6 Then
            Radio壁複仕様06.FlatStyle = Windows.Forms.FlatStyle.Popup
        End If
        If CallByName(eventSender, Messages.ilo(), CallType.Get) = 7 Then
            Radio壁複仕様07.FlatStyle = Windows.Forms.FlatStyle.Popup
        End If
        If CallByName(eventSender, Messages.ilo(), CallType.Get) = 8 Then
            Radio壁複仕様08.FlatStyle = Windows.Forms.FlatStyle.Popup
        End If
        If CallByName(eventSender, Messages.ilo(), CallType.Get) = 9 Then
            Radio壁複仕様09.FlatStyle = Windows.Forms.FlatStyle.Popup
        End If
        If CallByName(eventSender, Messages.ilo(), CallType.Get) = 10 Then
            Radio壁複仕様10.FlatStyle = Windows.Forms.FlatStyle.Popup
        End If
        If CallByName(eventSender, Messages.ilo(), CallType.Get) = 11 Then
            Radio壁複仕様11.FlatStyle = Windows.Forms.FlatStyle.Popup
        End If
        If CallByName(eventSender, Messages.ilo(), CallType.Get) = 12 Then
            Radio壁複仕様12.FlatStyle = Windows.Forms.FlatStyle.Popup
        End If
        If CallByName(eventSender, Messages.ilo(), CallType.Get) = 13 Then
            Radio壁複仕様13.FlatStyle = Windows.Forms.FlatStyle.Popup
        End If
        If CallByName(eventSender, Messages.ilo(), CallType.Get) = 14 Then
            Radio壁複仕様14.FlatStyle = Windows.Forms.FlatStyle.Popup
        End If
        If CallByName(eventSender, Messages.ilo(), CallType.Get) = 15 Then
            Radio壁複仕様15.FlatStyle = Windows.Forms.FlatStyle.Popup
        End If
        If CallByName(eventSender, Messages.ilo(), CallType.Get) = 16 Then
            Radio壁複仕様16.FlatStyle = Windows.Forms.FlatStyle.Popup
        End If
        If CallByName(eventSender, Messages.ilo(), CallType.Get) = 17 Then
            Radio壁複仕様17.FlatStyle = Windows.Forms.FlatStyle.Popup
        End If
        If CallByName(eventSender, Messages.ilo(), CallType.Get) = 18 Then
            Radio壁複仕様18.FlatStyle = Windows.Forms.FlatStyle.Popup
        End If
        If CallByName(eventSender, Messages.ilo(), CallType.Get) = 19 Then
            Radio壁複仕様19.FlatStyle = Windows.Forms.FlatStyle.Popup
        End If
        If CallByName(eventSender, Messages.ilo(), CallType.Get) = 20 Then
            Radio壁複仕様20.FlatStyle = Windows.Forms.FlatStyle.Popup
        End If
        ' Values 21–40 continue on the lettered buttons, so 21 is A and 40 is T.
        If CallByName(eventSender, Messages.ilo(), CallType.Get) = 21 Then
            Radio壁複仕様A.FlatStyle = Windows.Forms.FlatStyle.Popup
        End If
        If CallByName(eventSender, Messages.ilo(), CallType.Get) = 22 Then
            Radio壁複仕様B.FlatStyle = Windows.Forms.FlatStyle.Popup
        End If
        If CallByName(eventSender, Messages.ilo(), CallType.Get) = 23 Then
            Radio壁複仕様C.FlatStyle = Windows.Forms.FlatStyle.Popup
        End If
        If CallByName(eventSender, Messages.ilo(), CallType.Get) = 24 Then
            Radio壁複仕様D.FlatStyle = Windows.Forms.FlatStyle.Popup
        End If
        If CallByName(eventSender, Messages.ilo(), CallType.Get) = 25 Then
            Radio壁複仕様E.FlatStyle = Windows.Forms.FlatStyle.Popup
        End If
        If CallByName(eventSender, Messages.ilo(), CallType.Get) = 26 Then
            Radio壁複仕様F.FlatStyle = Windows.Forms.FlatStyle.Popup
        End If
        If CallByName(eventSender, Messages.ilo(), CallType.Get) = 27 Then
            Radio壁複仕様G.FlatStyle = Windows.Forms.FlatStyle.Popup
        End If
        If CallByName(eventSender, Messages.ilo(), CallType.Get) = 28 Then
            Radio壁複仕様H.FlatStyle = Windows.Forms.FlatStyle.Popup
        End If
        If CallByName(eventSender, Messages.ilo(), CallType.Get) = 29 Then
            Radio壁複仕様I.FlatStyle = Windows.Forms.FlatStyle.Popup
        End If
        If CallByName(eventSender, Messages.ilo(), CallType.Get) = 30 Then
            Radio壁複仕様J.FlatStyle = Windows.Forms.FlatStyle.Popup
        End If
        If CallByName(eventSender, Messages.ilo(), CallType.Get) = 31 Then
            Radio壁複仕様K.FlatStyle = Windows.Forms.FlatStyle.Popup
        End If
        If CallByName(eventSender, Messages.ilo(), CallType.Get) = 32 Then
            Radio壁複仕様L.FlatStyle = Windows.Forms.FlatStyle.Popup
        End If
        If CallByName(eventSender, Messages.ilo(), CallType.Get) = 33 Then
            Radio壁複仕様M.FlatStyle = Windows.Forms.FlatStyle.Popup
        End If
        If CallByName(eventSender, Messages.ilo(), CallType.Get) = 34 Then
            Radio壁複仕様N.FlatStyle = Windows.Forms.FlatStyle.Popup
        End If
        If CallByName(eventSender, Messages.ilo(), CallType.Get) = 35 Then
            Radio壁複仕様O.FlatStyle = Windows.Forms.FlatStyle.Popup
        End If
        If CallByName(eventSender, Messages.ilo(), CallType.Get) = 36 Then
            Radio壁複仕様P.FlatStyle = Windows.Forms.FlatStyle.Popup
        End If
        If CallByName(eventSender, Messages.ilo(), CallType.Get) = 37 Then
            Radio壁複仕様Q.FlatStyle = Windows.Forms.FlatStyle.Popup
        End If
        If CallByName(eventSender, Messages.ilo(), CallType.Get) = 38 Then
            Radio壁複仕様R.FlatStyle = Windows.Forms.FlatStyle.Popup
        End If
        If CallByName(eventSender, Messages.ilo(), CallType.Get) = 39 Then
            Radio壁複仕様S.FlatStyle = Windows.Forms.FlatStyle.Popup
        End If
        If CallByName(eventSender, Messages.ilo(), CallType.Get) = 40 Then
            Radio壁複仕様T.FlatStyle = Windows.Forms.FlatStyle.Popup
        End If


		If WorkStyle = 112 Then '全面開口に変更時要素高クリア
			Check外面材要素高.Checked = False
			Check内面材要素高.Checked = False
			Text外面材要素高.Text = ""
			Text内面材要素高.Text = ""
		Else
			' Column 3 of the selected KabeYoso row governs the outer element-height box and
			' column 5 the inner one. Val of an empty or non-numeric string is 0, so such a row
			' clears and disables its box. In the WorkStyle 112 branch above, the boxes' Enabled
			' state is left as it was.
			If Val(KabeYoso(CInt(CallByName(eventSender, Messages.ilo(), CallType.Get) - 1), 3)) > 0 Then
				Text外面材要素高.Enabled = True
			Else
				Text外面材要素高.Text = ""
				Text外面材要素高.Enabled = False
			End If
			If Val(KabeYoso(CInt(CallByName(eventSender, Messages.ilo(), CallType.Get) - 1), 5)) > 0 Then
				Text内面材要素高.Enabled = True
			Else
				Text内面材要素高.Text = ""
				Text内面材要素高.Enabled = False
			End If
		End If
		' This call runs after the element-height boxes are settled and before the _flagFour test
		' below, which therefore reads _flagFour as it stands after this call.
		Call CheckWallSpecMatch()

        ' When _flagFour is true, the second opening width is refused. A message box tells the
        ' user and Radio開口幅1 is checked instead, which changes the branch RefreshWallList takes.
        If Radio開口幅2.Checked = True And _flagFour = True Then
            MessageBox.Show(Messages.kxo(), Messages.imm(), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Radio開口幅1.Checked = True
        End If

		' The bracing-direction group is touched only for a non-zero work line, WorkSentakuSyile 1
		' and a WorkStyle other than StairView. In every other case it keeps its current Enabled
		' state.
		If WWorkLine <> 0 And WorkSentakuSyile = 1 And WorkStyle <> TypeWorkStyle.StairView Then
            If _flagFour = True Then
                Group筋かい方向.Enabled = True
            Else
                Group筋かい方向.Enabled = False
            End If
        End If

        ' Unlike _itemTwo, this is stored one-based, because RefreshWallList subtracts 1 itself.
        ' It must be assigned before that call.
        _countThree = CInt(Val(CallByName(eventSender, Messages.ilo(), CallType.Get)))
        Call RefreshWallList()
	End Sub

	''' <summary>
	''' Rebuilds ListBox7 from the KabeYoso row picked by _countThree. The handler above calls it
	''' after every spec change, with _countThree from 1 to 40 so the row index is 0 to 39.
	''' </summary>
	Private Sub RefreshWallList()
		Dim wallIndex As Integer
		Dim valueText As String = ""
		Dim itemText As String = ""

		' For example, _countThree 23 gives row 22, the same row as _itemTwo.
		wallIndex = CInt(Val(_countThree) - 1)
		' The list is cleared first, so a state that matches none of the three branches leaves it
		' empty.
		ListBox7.Items.Clear()
		' The opening-reduction check box takes precedence over the TaiShindan tests below. This
		' branch and the next add the same four lines, so any change to what is listed has to be
		' made in both.
		If Check開口低減方法.Checked Then
			' The first line is the kxr label plus column 6 formatted with the Messages.ieo()
			' pattern, or the bare label when column 6 is empty. With TaiShindan 2, the kxs label
			' and the numeric value of column 11 are appended, and Val turns an empty column 11
			' into 0.
			valueText = CStr(KabeYoso(wallIndex, 6))
			If valueText = "" Then
				itemText = Messages.kxr()
			Else
				itemText = Messages.kxr() & Format(Val(valueText), Messages.ieo())
				If TaiShindan = 2 Then
					itemText = itemText & Messages.kxs() & CStr(Val(KabeYoso(wallIndex, 11)))
				End If
			End If
			ListBox7.Items.Add(itemText)
			' Columns 0, 1 and 2 follow, each on its own line with its label (kxt, kxu, kxv) and
			' the raw text appended. The label stands alone when that column is empty.
			If KabeYoso(wallIndex, 0) = "" Then
				ListBox7.Items.Add(Messages.kxt())
			Else
				ListBox7.Items.Add(Messages.kxt() & KabeYoso(wallIndex, 0))
			End If
			If KabeYoso(wallIndex, 1) = "" Then
				ListBox7.Items.Add(Messages.kxu())
			Else
				ListBox7.Items.Add(Messages.kxu() & KabeYoso(wallIndex, 1))
			End If
			If KabeYoso(wallIndex, 2) = "" Then
				ListBox7.Items.Add(Messages.kxv())
			Else
				ListBox7.Items.Add(Messages.kxv() & KabeYoso(wallIndex, 2))
			End If
		ElseIf (TaiShindan = 1 And Radio開口幅1.Checked) Or TaiShindan = 2 Then
			' Same construction as the first line of the branch above: column 6 formatted, plus
			' column 11 for TaiShindan 2.
			valueText = CStr(KabeYoso(wallIndex, 6))
			If valueText = "" Then
				itemText = Messages.kxr()
			Else
				itemText = Messages.kxr() & Format(Val(valueText), Messages.ieo())
				If TaiShindan = 2 Then
					itemText = itemText & Messages.kxs() & CStr(Val(KabeYoso(wallIndex, 11)))
				End If
			End If
			ListBox7.Items.Add(itemText)
			' Columns 0 to 2 are listed as in the branch above.
			If KabeYoso(wallIndex, 0) = "" Then
				ListBox7.Items.Add(Messages.kxt())
			Else
				ListBox7.Items.Add(Messages.kxt() & KabeYoso(wallIndex, 0))
			End If
			If KabeYoso(wallIndex, 1) = "" Then
				ListBox7.Items.Add(Messages.kxu())
			Else
				ListBox7.Items.Add(Messages.kxu() & KabeYoso(wallIndex, 1))
			End If
			If KabeYoso(wallIndex, 2) = "" Then
				ListBox7.Items.Add(Messages.kxv())
			Else
				ListBox7.Items.Add(Messages.kxv() & KabeYoso(wallIndex, 2))
			End If
		ElseIf TaiShindan = 1 And Radio開口幅2.Checked Then
			If Radio開口種1.Checked Then
				ListBox7.Items.Add(Messages.kxw())
			Else
				ListBox7.Items.Add(Messages.kxx())
			End If
		End If
	End Sub
#End Region
End Class
End Namespace
