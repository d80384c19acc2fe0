' Works out, for up to three floors in each of the X and Y directions, a label value from the
' Text無開壁長 and Text無開建長 boxes, or shows "Ok" when that floor's checkbox is ticked. The calculate
' button fills the 建長 boxes from floor extents held in SharedState. It fills the 壁長 boxes from
' CalculateWallRatios, one floor at a time, with the floor chosen through _rowIndex. Writing those
' boxes fires the TextChanged handlers, which recompute the matching Labelαw label. The checkbox
' handler recomputes the same label when a box is unticked, and every handler sets
' SharedState.HozonCHK.
Imports Microsoft.VisualBasic.PowerPacks
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
    Inherits System.Windows.Forms.Form

    'ADD-----------------------------------------------
    Dim _shearRatioY As Object, _shearRatioX As Object

    'ADD 2021/08/06 ------------------
	Private Sub UpdateSectionWallLabels(sender As System.Object, e As System.EventArgs) Handles Checkαwx3.CheckedChanged, Checkαwx2.CheckedChanged, Checkαwx1.CheckedChanged, Checkαwy3.CheckedChanged, Checkαwy2.CheckedChanged, Checkαwy1.CheckedChanged
	
		' Any change in this section raises the HozonCHK flag in SharedState, as the text handlers
		' below also do.
		SharedState.HozonCHK = True 'ADD 2021/07/15

		' The late-bound Tag picks the row: 1–3 are X floors 1–3 and 4–6 are Y floors 1–3. A
		' checkbox whose Tag is anything else changes only the flag.
		Select Case sender.tag
			Case 1
				' Unticking restores the default colour and recomputes the value. Unlike the text
				' handlers, this path blanks the label when either the wall or the building length
				' is zero.
				If Checkαwx1.Checked = False Then
					Checkαwx1.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
					If Val(Text無開建長X1.Text) = 0 Or Val(Text無開壁長X1.Text) = 0 Then
						Labelαwx1.Text = "" '2021/08/20 ADD
					Else
						' Adding 0.1 before Fix keeps a product such as 16.9999 from truncating to
						' 16. For example, wall 4 and building 10 give 0.25-0.08=0.17, then 17.1,
						' Fix 17, and 0.17. Fix truncates toward zero, so wall 20 and building 10
						' give -14.9, then -14, and -0.14.
						Labelαwx1.Text = Format(Fix((0.25 - 0.2 * Val(Text無開壁長X1.Text) / Val(Text無開建長X1.Text)) * 100 + 0.1) / 100, 許容壁倍率) '2021/08/20 ADD
					End If

				ElseIf Checkαwx1.Checked = True Then
					' A ticked box is tinted and the computed value is replaced by "Ok". The 壁長
					' and 建長 boxes are left as they are.
					Checkαwx1.BackColor = Color.FromArgb(192, 255, 255)
					Labelαwx1.Text = "Ok"

				End If
			Case 2
				If Checkαwx2.Checked = False Then
					Checkαwx2.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
					If Val(Text無開建長X2.Text) = 0 Or Val(Text無開壁長X2.Text) = 0 Then
						Labelαwx2.Text = "" '2021/08/20 ADD
					Else
						Labelαwx2.Text = Format(Fix((0.25 - 0.2 * Val(Text無開壁長X2.Text) / Val(Text無開建長X2.Text)) * 100 + 0.1) / 100, 許容壁倍率) '2021/08/20 ADD
					End If

				ElseIf Checkαwx2.Checked = True Then
					Checkαwx2.BackColor = Color.FromArgb(192, 255, 255)
					Labelαwx2.Text = "Ok"
				End If
            Case 3
                If Checkαwx3.Checked = False Then
                    Checkαwx3.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
                    If Val(Text無開建長X3.Text) = 0 Or Val(Text無開壁長X3.Text) = 0 Then
                        Labelαwx3.Text = "" '2021/08/20 ADD
                    Else
                        Labelαwx3.Text = Format(Fix((0.25 - 0.2 * Val(Text無開壁長X3.Text) / Val(Text無開建長X3.Text)) * 100 + 0.1) / 100, 許容壁倍率) '2021/08/20 ADD
                    End If

			ElseIf Checkαwx3.Checked = True Then
					Checkαwx3.BackColor = Color.FromArgb(192, 255, 255)
					Labelαwx3.Text = "Ok"
				End If

			Case 4
				If Checkαwy1.Checked = False Then
					Checkαwy1.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
					If Val(Text無開建長Y1.Text) = 0 Or Val(Text無開壁長Y1.Text) = 0 Then
						Labelαwy1.Text = "" '2021/08/20 ADD
					Else
						Labelαwy1.Text = Format(Fix((0.25 - 0.2 * Val(Text無開壁長Y1.Text) / Val(Text無開建長Y1.Text)) * 100 + 0.1) / 100, 許容壁倍率) '2021/08/20 ADD
					End If

				ElseIf Checkαwy1.Checked = True Then
					Checkαwy1.BackColor = Color.FromArgb(192, 255, 255)
					Labelαwy1.Text = "Ok"
				End If

			Case 5
				If Checkαwy2.Checked = False Then
					Checkαwy2.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
					If Val(Text無開建長Y2.Text) = 0 Or Val(Text無開壁長Y2.Text) = 0 Then
						Labelαwy2.Text = "" '2021/08/20 ADD
					Else
						Labelαwy2.Text = Format(Fix((0.25 - 0.2 * Val(Text無開壁長Y2.Text) / Val(Text無開建長Y2.Text)) * 100 + 0.1) / 100, 許容壁倍率) '2021/08/20 ADD
					End If

				ElseIf Checkαwy2.Checked = True Then
					Checkαwy2.BackColor = Color.FromArgb(192, 255, 255)
					Labelαwy2.Text = "Ok"
				End If

			Case 6
				If Checkαwy3.Checked = False Then
					Checkαwy3.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
                    If Val(Text無開建長Y3.Text) = 0 Or Val(Text無開壁長Y3.Text) = 0 Then
                        Labelαwy3.Text = "" '2021/08/20 ADD
                    Else
                        Labelαwy3.Text = Format(Fix((0.25 - 0.2 * Val(Text無開壁長Y3.Text) / Val(Text無開建長Y3.Text)) * 100 + 0.1) / 100, 許容壁倍率) '2021/08/20 ADD
                    End If

                ElseIf Checkαwy3.Checked = True Then
					Checkαwy3.BackColor = Color.FromArgb(192, 255, 255)
					Labelαwy3.Text = "Ok"

                End If

        End Select

    End Sub

    'ADD----------------- 2019.03.09 -----------------
    Private Sub OnCalculateClick(sender As System.Object, e As System.EventArgs) Handles Button無開口率建物長.Click
        ' The wait cursor covers only the four preparation calls and is reset before any box is
        ' written.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

		' _isCalculating stays True only while the four preparation routines run, and they run in
		' this fixed order.
		_isCalculating = True
		Call 緒凝床面積()		'ADD 2020/02/19
		Call ProcessCadData()		'ADD 2020/02/19
		Call UpdateFloorExtents()
		Call UpdateWallExtents()

		_isCalculating = False
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

		' A zero total in SharedState.SumYukaMenseki(1) ends the click here and leaves every box
		' unchanged.
		If SharedState.SumYukaMenseki(1) = 0 Then Exit Sub


		' Kaidate selects the floors: 0 fills only floor 1, 1 fills floors 2 and 1, and any other
		' value fills floors 3, 2 and 1. They are filled top floor first.
		If SharedState.Kaidate = 0 Then
		Else
			If SharedState.Kaidate = 1 Then
			Else
				If SharedState.Kaidate = 2 Then
				End If

				'**** Mode3 ****
				If (SharedState.MaxWidthX1(3) - SharedState.MaxWidthX2(3)) <> 0 And (SharedState.MaxWidthY1(3) - SharedState.MaxWidthY2(3)) <> 0 Then
					' The extent difference is truncated and then divided by 1000. For example,
					' edges at 0 and 9100 give 9.1, which is then formatted with MMMLTR.
					Text無開建長X3.Text = Format(Fix(Math.Abs(SharedState.MaxWidthX2(3) - SharedState.MaxWidthX1(3))) / 1000, MMMLTR)
					Text無開建長Y3.Text = Format(Fix(Math.Abs(SharedState.MaxWidthY2(3) - SharedState.MaxWidthY1(3))) / 1000, MMMLTR)
					' _rowIndex tells CalculateWallRatios which floor to work on and is set back
					' to 1 after the results are read.
					_rowIndex = 3
					Call CalculateWallRatios()
					' _shearRatioY goes to the X wall box and _shearRatioX to the Y wall box. Each
					' write fires that row's TextChanged handler, so the label is recomputed from
					' the 建長 value written just above.
					Text無開壁長X3.Text = _shearRatioY
					Text無開壁長Y3.Text = _shearRatioX
					_rowIndex = 1

				Else
					' A floor whose X or Y extent is zero has all four of its boxes blanked. Those
					' handlers then show スキップ.
					Text無開建長X3.Text = ""
					Text無開建長Y3.Text = ""
					Text無開壁長X3.Text = ""
					Text無開壁長Y3.Text = ""
				End If
			End If

			'**** Mode2 ****
			If (SharedState.MaxWidthX1(2) - SharedState.MaxWidthX2(2)) <> 0 And (SharedState.MaxWidthY1(2) - SharedState.MaxWidthY2(2)) <> 0 Then
				Text無開建長X2.Text = Format(Fix(Math.Abs(SharedState.MaxWidthX2(2) - SharedState.MaxWidthX1(2))) / 1000, MMMLTR)
				Text無開建長Y2.Text = Format(Fix(Math.Abs(SharedState.MaxWidthY2(2) - SharedState.MaxWidthY1(2))) / 1000, MMMLTR)
				_rowIndex = 2
				Call CalculateWallRatios()
				Text無開壁長X2.Text = _shearRatioY
				Text無開壁長Y2.Text = _shearRatioX
				_rowIndex = 1

			Else
				Text無開建長X2.Text = ""
				Text無開建長Y2.Text = ""
				Text無開壁長X2.Text = ""
				Text無開壁長Y2.Text = ""
			End If
		End If

        '**** Mode1 ****
        If (SharedState.MaxWidthX1(1) - SharedState.MaxWidthX2(1)) <> 0 And (SharedState.MaxWidthY1(1) - SharedState.MaxWidthY2(1)) <> 0 Then
            ' Floor 1 is handled on every click that passes the floor-area check, whatever the
            ' value of Kaidate.
            Text無開建長X1.Text = Format(Fix(Math.Abs(SharedState.MaxWidthX2(1) - SharedState.MaxWidthX1(1))) / 1000, MMMLTR)
            Text無開建長Y1.Text = Format(Fix(Math.Abs(SharedState.MaxWidthY2(1) - SharedState.MaxWidthY1(1))) / 1000, MMMLTR)
            _rowIndex = 1
            Call CalculateWallRatios()
            Text無開壁長X1.Text = _shearRatioY
            Text無開壁長Y1.Text = _shearRatioX
			_rowIndex = 1

        Else
            ' Blanking floor 1 does not touch _rowIndex, so the message below depends on the value
            ' it held before the click.
            Text無開建長X1.Text = ""
            Text無開建長Y1.Text = ""
            Text無開壁長X1.Text = ""
            Text無開壁長Y1.Text = ""
        End If

        ' Every filled floor leaves _rowIndex at 1, so the completion message follows any
        ' calculation.
        If _rowIndex = 1 Then
            MessageBox.Show(Messages.WallLengthDoneText(), Messages.InformationCaption(), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

	End Sub

	'****************************************************************************************************
	Private Sub OnWallRatioX1Changed(sender As System.Object, e As System.EventArgs) Handles Text無開壁長X1.TextChanged, Text無開建長X1.TextChanged
		' Shared shape of the six text handlers: each recomputes one label from its own pair of
		' boxes whenever either box changes, including changes made by the calculate button.
		SharedState.HozonCHK = True 'ADD 2021/07/15
		
		' A ticked checkbox overrides the computation, so edits to the lengths keep showing "Ok".
		If Checkαwx1.Checked = True Then
			Labelαwx1.Text = "Ok"
	
		ElseIf Val(Text無開建長X1.Text) = 0 Then
			' Only a zero building length is skipped here, which avoids the division below. A zero
			' wall length still computes 0.25.
			Labelαwx1.Text = スキップ
		Else
			' Same rounding as the checkbox handler. Wall 2.73 and building 9.1 give
			' 0.25-0.06=0.19, then 19.1, Fix 19, and 0.19.
			Labelαwx1.Text = Format(Fix((0.25 - 0.2 * Val(Text無開壁長X1.Text) / Val(Text無開建長X1.Text)) * 100 + 0.1) / 100, 許容壁倍率)
	
		End If
	End Sub

	''' <summary>
	''' Same rules as the X1 handler, applied to the X floor 2 boxes and label.
	''' </summary>
	Private Sub OnWallRatioX2Changed(sender As System.Object, e As System.EventArgs) Handles Text無開壁長X2.TextChanged, Text無開建長X2.TextChanged
		SharedState.HozonCHK = True 'ADD 2021/07/15

		If Checkαwx2.Checked = True Then
			Labelαwx2.Text = "Ok"

		ElseIf Val(Text無開建長X2.Text) = 0 Then
            Labelαwx2.Text = スキップ
		Else
			Labelαwx2.Text = Format(Fix((0.25 - 0.2 * Val(Text無開壁長X2.Text) / Val(Text無開建長X2.Text)) * 100 + 0.1) / 100, 許容壁倍率)
		End If
	End Sub

    '****************************************************************************************************
    Private Sub OnWallRatioX3Changed(sender As System.Object, e As System.EventArgs) Handles Text無開壁長X3.TextChanged, Text無開建長X3.TextChanged
        ' X floor 3 follows the same rules and also sets the save flag.
        SharedState.HozonCHK = True

        If Checkαwx3.Checked = True Then
            Labelαwx3.Text = "Ok"

        ElseIf Val(Text無開建長X3.Text) = 0 Then
            Labelαwx3.Text = スキップ
        Else
            Labelαwx3.Text = Format(Fix((0.25 - 0.2 * Val(Text無開壁長X3.Text) / Val(Text無開建長X3.Text)) * 100 + 0.1) / 100, 許容壁倍率)
        End If
    End Sub


    '****************************************************************************************************
    Private Sub OnWallRatioY1Changed(sender As System.Object, e As System.EventArgs) Handles Text無開壁長Y1.TextChanged, Text無開建長Y1.TextChanged
		' Y-direction handlers mirror the X ones, reading the Y boxes and Checkαwy checkboxes for
		' the same floor.
		SharedState.HozonCHK = True 'ADD 2021/07/15
		
		If Checkαwy1.Checked = True Then
			Labelαwy1.Text = "Ok"

		ElseIf Val(Text無開建長Y1.Text) = 0 Then
			Labelαwy1.Text = スキップ
		Else
			Labelαwy1.Text = Format(Fix((0.25 - 0.2 * Val(Text無開壁長Y1.Text) / Val(Text無開建長Y1.Text)) * 100 + 0.1) / 100, 許容壁倍率)
		End If
	End Sub

	''' <summary>
	''' Y floor 2 follows the same rules as Y floor 1.
	''' </summary>
	Private Sub OnWallRatioY2Changed(sender As System.Object, e As System.EventArgs) Handles Text無開壁長Y2.TextChanged, Text無開建長Y2.TextChanged
		SharedState.HozonCHK = True 'ADD 2021/07/15
		
		If Checkαwy2.Checked = True Then
			Labelαwy2.Text = "Ok"

		ElseIf Val(Text無開建長Y2.Text) = 0 Then
			Labelαwy2.Text = スキップ
		Else
			Labelαwy2.Text = Format(Fix((0.25 - 0.2 * Val(Text無開壁長Y2.Text) / Val(Text無開建長Y2.Text)) * 100 + 0.1) / 100, 許容壁倍率)
		End If
	End Sub

    '****************************************************************************************************
    Private Sub OnWallRatioY3Changed(sender As System.Object, e As System.EventArgs) Handles Text無開壁長Y3.TextChanged, Text無開建長Y3.TextChanged
        ' Y floor 3 follows the same rules as Y floor 1.
        SharedState.HozonCHK = True 'ADD 2021/07/15

        If Checkαwy3.Checked = True Then
            Labelαwy3.Text = "Ok"

        ElseIf Val(Text無開建長Y3.Text) = 0 Then
            ' The skip text appears whenever Y floor 3 has a zero building length, including after
            ' the calculate button blanks that floor.
            Labelαwy3.Text = スキップ
        Else
            ' A negative result is possible when the wall length exceeds 1.25 times the building
            ' length. Fix then rounds it toward zero.
            Labelαwy3.Text = Format(Fix((0.25 - 0.2 * Val(Text無開壁長Y3.Text) / Val(Text無開建長Y3.Text)) * 100 + 0.1) / 100, 許容壁倍率)
        End If
    End Sub

End Class
End Namespace
