' Handles a click during line deletion by finding the hit row in the shared CadData table and,
' depending on the work mode in WorkSentakuSyile and the row's type code in column 0, copying that
' row (or its whole group sharing column 9) into SavedCadData or _movedLines and zeroing the
' originals. A successful removal ends with ProcessCadData and TansenSakujoChk set True. When no
' row is hit, the label, room polygon and triangle hit tests are tried in turn. If none leaves
' _pendingLineCount nonzero, the selection is cleared and a beep is given. Unsupported type codes
' beep and return without processing.
Option Strict Off
Option Explicit On
Namespace TaiChk6
Partial Public Class maincad
	Inherits System.Windows.Forms.Form

	'指定線の削除
	Private _movedCount As Integer

	''' <summary>
	''' Rows are copied before being zeroed, so the saved copy keeps the original values; zeroing
	''' rather than removing keeps every other row index and LineCount unchanged.
	''' </summary>
	Private Sub ProcessSelection()

		Dim i, j, ik As Integer
		' Only column 9 of CDT, the grouping key, is read back; with Option Strict Off the
		' comparison against CadData is late bound.
		Dim CDT(79) As Object

		' _hitIndex is read right after this call, and 0 sends control to the no-hit fallback at
		' ProcessSelection_01.
		Call FindNearestIntersection()


		If _hitIndex = 0 Then GoTo ProcessSelection_01

		' Mode 1 moves the whole row whatever its type and leaves _pendingLineCount untouched.
		If StructuralCalc.SharedState.WorkSentakuSyile = 1 Then
			For i = 0 To 79
				SavedCadData(1, i) = StructuralCalc.SharedState.CadData(_hitIndex, i)
				StructuralCalc.SharedState.CadData(_hitIndex, i) = 0
			Next


		Else

			' Modes 12 and 13 accept only type 1 rows and move just columns 0 to 15, so columns 16
			' to 79 keep their values; they jump to ProcessSelection_04, so _hitIndex is still set
			' when ProcessCadData runs.
			If StructuralCalc.SharedState.WorkSentakuSyile = 12 Then
				' A row of another type is not moved, but ProcessCadData still runs.
				If Not (StructuralCalc.SharedState.CadData(_hitIndex, 0) = 1) Then GoTo ProcessSelection_03

				For i = 0 To 15
					SavedCadData(1, i) = StructuralCalc.SharedState.CadData(_hitIndex, i)
					StructuralCalc.SharedState.CadData(_hitIndex, i) = 0
				Next

				_pendingLineCount = 1
				GoTo ProcessSelection_04

			Else

				If StructuralCalc.SharedState.WorkSentakuSyile = 13 Then
					If Not (StructuralCalc.SharedState.CadData(_hitIndex, 0) = 1) Then GoTo ProcessSelection_03

					For i = 0 To 15
						SavedCadData(1, i) = StructuralCalc.SharedState.CadData(_hitIndex, i)
						StructuralCalc.SharedState.CadData(_hitIndex, i) = 0
					Next

					_pendingLineCount = 1
					GoTo ProcessSelection_04

				Else

					' For types 12 and 13, mode 11 fills the undo buffer _movedLines instead of
					' SavedCadData and enables both undo controls.
					If StructuralCalc.SharedState.WorkSentakuSyile = 11 Then
						If StructuralCalc.SharedState.CadData(_hitIndex, 0) = 1 Then
							For i = 0 To 79
								SavedCadData(1, i) = StructuralCalc.SharedState.CadData(_hitIndex, i)
								StructuralCalc.SharedState.CadData(_hitIndex, i) = 0
							Next
							_pendingLineCount = 1
							GoTo ProcessSelection_03
						ElseIf StructuralCalc.SharedState.CadData(_hitIndex, 0) = 12 Then
							' Only row 1 of _movedLines is cleared, because only row 1 is
							' refilled.
							_movedCount = 0
							For j = 0 To 79
								_movedLines(1, j) = 0
							Next
							For i = 0 To 79
								_movedLines(1, i) = StructuralCalc.SharedState.CadData(_hitIndex, i)
								StructuralCalc.SharedState.CadData(_hitIndex, i) = 0
							Next
							_movedCount = 1
							ToolStrip戻る.Enabled = True
							戻るToolStripMenuItem.Enabled = True
							GoTo ProcessSelection_03

						ElseIf StructuralCalc.SharedState.CadData(_hitIndex, 0) = 13 Then
							'データクリアーしてからセット
							_movedCount = 0
							' Rows 0 to 100 are cleared so no member of an earlier moved group
							' survives past the new count.
							For i = 0 To 100
								For j = 0 To 79
									_movedLines(i, j) = 0
								Next
							Next
							CDT(9) = StructuralCalc.SharedState.CadData(_hitIndex, 9)
							ik = 0
							' Every type 13 row whose column 9 matches the hit row is gathered in
							' table order. For example, matches at rows 4, 9 and 20 land in
							' _movedLines rows 1, 2 and 3, and _movedCount becomes 3.
							For i = 1 To StructuralCalc.SharedState.LineCount
								If StructuralCalc.SharedState.CadData(i, 0) = 13 And StructuralCalc.SharedState.CadData(i, 9) = CDT(9) Then
									ik = ik + 1
									For j = 0 To 79
										_movedLines(ik, j) = StructuralCalc.SharedState.CadData(i, j)
										StructuralCalc.SharedState.CadData(i, j) = 0
									Next
								End If
							Next
							_movedCount = ik
							ToolStrip戻る.Enabled = True
							戻るToolStripMenuItem.Enabled = True
							GoTo ProcessSelection_03
						Else
							' An unsupported type resets _hitIndex, beeps and leaves through
							' ProcessSelection_02 without calling ProcessCadData.
							_hitIndex = 0
							Console.Beep()
							GoTo ProcessSelection_02
						End If
					Else
						' Mode 4 moves the hit row without checking its type.
						If StructuralCalc.SharedState.WorkSentakuSyile = 4 Then
							For i = 0 To 79
								SavedCadData(1, i) = StructuralCalc.SharedState.CadData(_hitIndex, i)
								StructuralCalc.SharedState.CadData(_hitIndex, i) = 0
							Next
						Else
							If StructuralCalc.SharedState.WorkSentakuSyile = 0 Then
								If StructuralCalc.SharedState.CadData(_hitIndex, 0) = 1 Then
									For i = 0 To 79
										SavedCadData(1, i) = StructuralCalc.SharedState.CadData(_hitIndex, i)
										StructuralCalc.SharedState.CadData(_hitIndex, i) = 0
									Next
									_pendingLineCount = 1
									GoTo ProcessSelection_03

								Else
									' Type 2 rows are gathered as a group sharing column 9 into
									' SavedCadData rows 1 to 4. _pendingLineCount becomes 4 only
									' when a fourth member is found; with fewer, it keeps its
									' earlier value, while the members found are still zeroed.
									If StructuralCalc.SharedState.CadData(_hitIndex, 0) = 2 Then
										CheckＤＦ床面積.Checked = False
										For i = 0 To 79
											CDT(i) = StructuralCalc.SharedState.CadData(_hitIndex, i)
										Next
										ik = 0
										For i = 1 To StructuralCalc.SharedState.LineCount
											If StructuralCalc.SharedState.CadData(i, 0) = 2 And StructuralCalc.SharedState.CadData(i, 9) = CDT(9) Then
												ik = ik + 1
												For j = 0 To 79
													SavedCadData(ik, j) = StructuralCalc.SharedState.CadData(i, j)
													StructuralCalc.SharedState.CadData(i, j) = 0
												Next
												If ik = 4 Then
													_pendingLineCount = 4
													GoTo ProcessSelection_03
												End If
											End If
										Next
										GoTo ProcessSelection_03
									Else
										' Type 5 works the same way with groups of three. For
										' example, members at rows 2, 7 and 8 fill SavedCadData
										' rows 1 to 3 and end the scan with _pendingLineCount = 3.
										If StructuralCalc.SharedState.CadData(_hitIndex, 0) = 5 Then
											CheckＤＦ床面積.Checked = False
											For i = 0 To 79
												CDT(i) = StructuralCalc.SharedState.CadData(_hitIndex, i)
											Next
											ik = 0
											For i = 1 To StructuralCalc.SharedState.LineCount
												If StructuralCalc.SharedState.CadData(i, 0) = 5 And StructuralCalc.SharedState.CadData(i, 9) = CDT(9) Then
													ik = ik + 1
													For j = 0 To 79
														SavedCadData(ik, j) = StructuralCalc.SharedState.CadData(i, j)
														StructuralCalc.SharedState.CadData(i, j) = 0
													Next
													If ik = 3 Then
														_pendingLineCount = 3
														GoTo ProcessSelection_03
													End If
												End If
											Next
											GoTo ProcessSelection_03
										Else
											_hitIndex = 0
											Console.Beep()
											GoTo ProcessSelection_02
										End If
									End If
								End If
							Else
								' Mode 6 handles single type 1 rows and type 10 groups of four;
								' Exit For stops the scan at the fourth member, and control then
								' falls through to ProcessSelection_03.
								If StructuralCalc.SharedState.WorkSentakuSyile = 6 Then
									If StructuralCalc.SharedState.CadData(_hitIndex, 0) = 1 Then
										For i = 0 To 79
											SavedCadData(1, i) = StructuralCalc.SharedState.CadData(_hitIndex, i)
											StructuralCalc.SharedState.CadData(_hitIndex, i) = 0
										Next
										_pendingLineCount = 1

									ElseIf StructuralCalc.SharedState.CadData(_hitIndex, 0) = 10 Then
										CheckＤＦ床面積.Checked = False
										For i = 0 To 79
											CDT(i) = StructuralCalc.SharedState.CadData(_hitIndex, i)
										Next
										ik = 0
										For i = 1 To StructuralCalc.SharedState.LineCount
											If StructuralCalc.SharedState.CadData(i, 0) = 10 And StructuralCalc.SharedState.CadData(i, 9) = CDT(9) Then
												ik = ik + 1
												For j = 0 To 79
													SavedCadData(ik, j) = StructuralCalc.SharedState.CadData(i, j)
													StructuralCalc.SharedState.CadData(i, j) = 0
												Next
												If ik = 4 Then
													_pendingLineCount = 4
													Exit For
												End If
											End If
										Next

									Else

										_hitIndex = 0
										Console.Beep()
										GoTo ProcessSelection_02
									End If
								End If
							End If
						End If
					End If
				End If
			End If
		End If

' Reached by every handled hit and by any mode value not tested above; _hitIndex is cleared before
' processing except on the mode 12 and 13 jumps.
ProcessSelection_03:

		_hitIndex = 0
ProcessSelection_04:

		Call ProcessCadData()

		' Set True on every path that reaches ProcessCadData.
		StructuralCalc.SharedState.TansenSakujoChk = True
		Exit Sub

ProcessSelection_01:

		' With no row hit in mode 0 or 6 and a nonzero Kaku4Count, the label hit test runs first
		' and then the room polygon hit test. A nonzero _pendingLineCount after either call is
		' treated as a selection and processed.
		If (StructuralCalc.SharedState.WorkSentakuSyile = 0 Or StructuralCalc.SharedState.WorkSentakuSyile = 6) And StructuralCalc.SharedState.Kaku4Count <> 0 Then
			Call PaintCadLabels()
			If _pendingLineCount <> 0 Then
				CheckＤＦ床面積.Checked = False
				Call ProcessCadData()
				StructuralCalc.SharedState.TansenSakujoChk = True
				Exit Sub
			End If

			Call DrawRoomPolygons()
			If _pendingLineCount <> 0 Then
				CheckＤＦ床面積.Checked = False
				Call ProcessCadData()
				StructuralCalc.SharedState.TansenSakujoChk = True
				Exit Sub
			End If
		End If

		' Mode 0 also tries the triangle hit test when Kaku3Count is nonzero, after emptying
		' Situmei2.
		If StructuralCalc.SharedState.WorkSentakuSyile = 0 And StructuralCalc.SharedState.Kaku3Count <> 0 Then
			StructuralCalc.SharedState.Situmei2 = ""
			Call SelectTriangleAtClick()
			If _pendingLineCount <> 0 Then
				CheckＤＦ床面積.Checked = False
				Call ProcessCadData()
				StructuralCalc.SharedState.TansenSakujoChk = True
				Exit Sub
			End If
		End If

		' Nothing matched, so row 1 of SavedCadData is emptied, the flag is cleared and
		' _pendingLineCount is reset before the beep.
		For i = 0 To 79
			SavedCadData(1, i) = 0
		Next

		StructuralCalc.SharedState.TansenSakujoChk = False
		_pendingLineCount = 0
		Console.Beep()
ProcessSelection_02:
	End Sub
End Class
End Namespace
