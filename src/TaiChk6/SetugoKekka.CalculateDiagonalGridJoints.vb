' Runs the joint calculation once for each diagonal plane and folds every computed joint into two
' result grids. A joint lands in a grid cell when its coordinates match that cell's row and column
' headers within the drawing tolerance. A matched cell keeps the largest value seen, rounded to
' two decimals, together with a label, and a parallel grid of codes is narrowed toward lower
' codes. All data passes through SharedState: NTori names the plane, the two calls fill
' KenkokuSetugo1 and KenkokuSetugo2, and this method then reads those tables. A final pass
' compares the two grids cell by cell, marks the first grid's labels where the second grid holds
' the larger value, and blanks the values of marked cells.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.PowerPacks
Imports StructuralCalc
Namespace TaiChk6
Partial Public Class SetugoKekka
    Inherits System.Windows.Forms.Form
	
	Private Sub CalculateDiagonalGridJoints()
		
		Dim J, K As Integer
        Dim N As Integer
		Dim WKari1, WKari2, WKari3 As String
		Dim WCnt1, WCnt2 As Object
		Dim I As Integer
		
		WKari1 = ""
		WKari2 = ""
		WKari3 = ""
		' With no diagonal planes nothing is changed, not even AxisDisplay.
		If SharedState.NanameSinCount = 0 Then Exit Sub
		SharedState.AxisDisplay = 3
		
		' J walks the grid rows and K the grid columns; each value sits at cell (J+2, K+2), with
		' header coordinates in row 0 and column 0. For example, 30 items gives WCnt1 29, while 51
		' or more items gives 49, so at most 50 entries per axis are scanned.
		If ListBox1.Items.Count < 51 Then
			WCnt1 = ListBox1.Items.Count - 1
		Else
			WCnt1 = 49
		End If
		
		If ListBox2.Items.Count < 51 Then
			WCnt2 = ListBox2.Items.Count - 1
		Else
			WCnt2 = 49
		End If
		
		For N = 1 To SharedState.NanameSinCount
			' Each plane adds 20 / NanameSinCount to the bar; with 4 planes that is 5 per plane,
			' 20 in all.
			maincad.ProgressBar進捗.Value = maincad.ProgressBar進捗.Value + 20 / SharedState.NanameSinCount
			'この鉛直面情報２について処理を行います
			For J = 0 To 53
				For K = 0 To 29
					SharedState.KenkokuSetugo1(J, K) = 0
					SharedState.KenkokuSetugo2(J, K) = 0
				Next 
			Next 
			
			' NTori carries the current plane number in shared state for the two calls that
			' follow, which run in this order before their tables are read below.
			SharedState.NTori = N
			Call BuildDiagonalGridJointTable()
			
			Call RunJoinCalculation()
			
			' Rows start at 1, so row 0 of the working tables is never matched. Each entry is
			' tested against every scanned cell, so one entry can update several cells whose
			' headers all fall within tolerance.
			For I = 1 To SharedState.KenkokuSetugoCount
				
				For J = 0 To WCnt1
					
					For K = 0 To WCnt2
						
						' The column 15 text is kept only when Val reads it as zero, that is, text
						' without a leading number, or zero itself. Any numeric text leaves WKari1
						' empty, and the cell matches only if WKari1 equals Messages.isr().
						WKari1 = ""
						If Val(SharedState.KenkokuSetugo1(I, 15)) = 0 Then
							WKari1 = SharedState.KenkokuSetugo1(I, 15)
						End If
						
						WKari2 = ""
						If Val(SharedState.KenkokuSetugo2(I, 15)) = 0 Then
							WKari2 = SharedState.KenkokuSetugo2(I, 15)
						End If
						
						' A cell matches when its row header is within ±SakuzuGosa of column 1 and
						' its column header is within ±SakuzuGosa of column 16. For example, with
						' SakuzuGosa 0.01 a header of 3.005 matches an entry of 3.0 or 3.01 but
						' not 3.02.
						If (Val(SharedState.SetugoKekka1(J + 2, 0)) >= Val(SharedState.KenkokuSetugo1(I, 1)) - SharedState.SakuzuGosa And Val(SharedState.SetugoKekka1(J + 2, 0)) <= Val(SharedState.KenkokuSetugo1(I, 1)) + SharedState.SakuzuGosa) And (Val(SharedState.SetugoKekka1(0, K + 2)) >= Val(SharedState.KenkokuSetugo1(I, 16)) - SharedState.SakuzuGosa And Val(SharedState.SetugoKekka1(0, K + 2)) <= Val(SharedState.KenkokuSetugo1(I, 16)) + SharedState.SakuzuGosa) And (WKari1 = Messages.isr()) Then
							
							'1----------------------------------------------------------------------------------------
							
							If Val(SharedState.KenkokuSetugo1(I, 23)) = 0 Then
								' This branch is reached only when column 23 reads as zero.
								' TasetuTiku 2 takes the value from column 22; any other setting
								' takes it from column 11.
								If SharedState.TasetuTiku = 2 Then
									' A value is written when the cell is empty (zero) or smaller,
									' so the cell keeps the maximum; a negative cell value can be
									' replaced by any larger one.
									If Val(SharedState.SetugoKekka1(J + 2, K + 2)) = 0 Or Val(SharedState.SetugoKekka1(J + 2, K + 2)) < Val(SharedState.KenkokuSetugo1(I, 22)) Then
										If SharedState.KenkokuSetugo1(I, 22) < 0 Then
											' Rounds to two decimals, half away from zero. For
											' example, 0.125 gives Fix(13.0)/100 = 0.13, 0.124
											' gives Fix(12.9)/100 = 0.12, and -0.125 gives
											' Fix(-13.0)/100 = -0.13.
											SharedState.SetugoKekka1(J + 2, K + 2) = Fix(SharedState.KenkokuSetugo1(I, 22) * 100 - 0.5) / 100
										Else
											SharedState.SetugoKekka1(J + 2, K + 2) = Fix(SharedState.KenkokuSetugo1(I, 22) * 100 + 0.5) / 100
										End If
										' The column 13 label is written together with the value,
										' so the label always belongs to the entry that set the
										' cell.
										SharedState.Table3Result1(J + 2, K + 2) = SharedState.KenkokuSetugo1(I, 13)
									End If
								Else
									If Val(SharedState.SetugoKekka1(J + 2, K + 2)) = 0 Or Val(SharedState.SetugoKekka1(J + 2, K + 2)) < Val(SharedState.KenkokuSetugo1(I, 11)) Then
										If SharedState.KenkokuSetugo1(I, 11) < 0 Then
											SharedState.SetugoKekka1(J + 2, K + 2) = Fix(SharedState.KenkokuSetugo1(I, 11) * 100 - 0.5) / 100
										Else
											SharedState.SetugoKekka1(J + 2, K + 2) = Fix(SharedState.KenkokuSetugo1(I, 11) * 100 + 0.5) / 100
										End If
										SharedState.Table3Result1(J + 2, K + 2) = SharedState.KenkokuSetugo1(I, 13)
									End If
								End If
							Else
								If Val(SharedState.SetugoKekka1(J + 2, K + 2)) = 0 Or Val(SharedState.SetugoKekka1(J + 2, K + 2)) < Val(SharedState.KenkokuSetugo1(I, 23)) Then
									' When column 23 is nonzero, its value is stored without
									' rounding and the label comes from column 26 instead of
									' column 13.
									SharedState.SetugoKekka1(J + 2, K + 2) = SharedState.KenkokuSetugo1(I, 23)
									SharedState.Table3Result1(J + 2, K + 2) = SharedState.KenkokuSetugo1(I, 26)
								End If
							End If
							
							' Cells equal to Messages.hnq() are left untouched. Otherwise the
							' chain keeps or lowers the code using columns 28 and 29. Code 1 is
							' kept, and it is set whenever either column is 1. Code 5 survives
							' only when both columns are 0. Codes 2 and 3 are kept or set under
							' the conditions below, and anything else becomes 4. For example, a
							' current 4 with column 28 at 3 becomes 3, and a current 0 with column
							' 28 at 2 becomes 2.
							If SharedState.SetugoSiyo1(J + 2, K + 2) <> Messages.hnq() Then
								If SharedState.KenkokuSetugo1(I, 28) = 0 And SharedState.KenkokuSetugo1(I, 29) = 0 And Val(SharedState.SetugoSiyo1(J + 2, K + 2)) = 5 Then
									SharedState.SetugoSiyo1(J + 2, K + 2) = 5
									
								ElseIf Val(SharedState.SetugoSiyo1(J + 2, K + 2)) = 1 Then 
									SharedState.SetugoSiyo1(J + 2, K + 2) = 1
									
								ElseIf (SharedState.KenkokuSetugo1(I, 28) = 1 Or SharedState.KenkokuSetugo1(I, 29) = 1) Then 
									SharedState.SetugoSiyo1(J + 2, K + 2) = 1
									
								ElseIf (SharedState.KenkokuSetugo1(I, 28) > 2 Or SharedState.KenkokuSetugo1(I, 29) > 2) And Val(SharedState.SetugoSiyo1(J + 2, K + 2)) = 2 Then 
									SharedState.SetugoSiyo1(J + 2, K + 2) = 2
									
								ElseIf (SharedState.KenkokuSetugo1(I, 28) = 0 Or SharedState.KenkokuSetugo1(I, 29) = 0) And Val(SharedState.SetugoSiyo1(J + 2, K + 2)) = 2 Then 
									SharedState.SetugoSiyo1(J + 2, K + 2) = 2
									
								ElseIf (SharedState.KenkokuSetugo1(I, 28) = 2 Or SharedState.KenkokuSetugo1(I, 29) = 2) And (Val(SharedState.SetugoSiyo1(J + 2, K + 2)) >= 2 Or Val(SharedState.SetugoSiyo1(J + 2, K + 2)) = 0) Then 
									SharedState.SetugoSiyo1(J + 2, K + 2) = 2
									
								ElseIf (SharedState.KenkokuSetugo1(I, 28) > 3 Or SharedState.KenkokuSetugo1(I, 29) > 3) And Val(SharedState.SetugoSiyo1(J + 2, K + 2)) = 3 Then 
									SharedState.SetugoSiyo1(J + 2, K + 2) = 3
									
								ElseIf (SharedState.KenkokuSetugo1(I, 28) = 0 Or SharedState.KenkokuSetugo1(I, 29) = 0) And Val(SharedState.SetugoSiyo1(J + 2, K + 2)) = 3 Then 
									SharedState.SetugoSiyo1(J + 2, K + 2) = 3
									
								ElseIf (SharedState.KenkokuSetugo1(I, 28) = 3 Or SharedState.KenkokuSetugo1(I, 29) = 3) And (Val(SharedState.SetugoSiyo1(J + 2, K + 2)) >= 3 Or Val(SharedState.SetugoSiyo1(J + 2, K + 2)) = 0) Then 
									SharedState.SetugoSiyo1(J + 2, K + 2) = 3
									
								Else
									SharedState.SetugoSiyo1(J + 2, K + 2) = 4
								End If
							End If
						End If
						
						'2----------------------------------------------------------------------------------------
						
						If (Val(SharedState.SetugoKekka2(J + 2, 0)) >= Val(SharedState.KenkokuSetugo2(I, 1)) - SharedState.SakuzuGosa And Val(SharedState.SetugoKekka2(J + 2, 0)) <= Val(SharedState.KenkokuSetugo2(I, 1)) + SharedState.SakuzuGosa) And (Val(SharedState.SetugoKekka2(0, K + 2)) >= Val(SharedState.KenkokuSetugo2(I, 16)) - SharedState.SakuzuGosa And Val(SharedState.SetugoKekka2(0, K + 2)) <= Val(SharedState.KenkokuSetugo2(I, 16)) + SharedState.SakuzuGosa) And (WKari2 = Messages.isr()) Then
							
							' The second grid uses the same matching and rounding but has no
							' column 23 branch. When TasetuTiku is not 2, it takes column 10
							' rather than column 11.
							If SharedState.TasetuTiku = 2 Then
								
								If Val(SharedState.SetugoKekka2(J + 2, K + 2)) = 0 Or Val(SharedState.SetugoKekka2(J + 2, K + 2)) < Val(SharedState.KenkokuSetugo2(I, 22)) Then
									If SharedState.KenkokuSetugo2(I, 22) < 0 Then
										SharedState.SetugoKekka2(J + 2, K + 2) = Fix(SharedState.KenkokuSetugo2(I, 22) * 100 - 0.5) / 100
									Else
										SharedState.SetugoKekka2(J + 2, K + 2) = Fix(SharedState.KenkokuSetugo2(I, 22) * 100 + 0.5) / 100
									End If
									SharedState.Table3Result2(J + 2, K + 2) = SharedState.KenkokuSetugo2(I, 13)
								End If
								
							Else
								
								If Val(SharedState.SetugoKekka2(J + 2, K + 2)) = 0 Or Val(SharedState.SetugoKekka2(J + 2, K + 2)) < Val(SharedState.KenkokuSetugo2(I, 10)) Then
									If SharedState.KenkokuSetugo2(I, 10) < 0 Then
										SharedState.SetugoKekka2(J + 2, K + 2) = Fix(SharedState.KenkokuSetugo2(I, 10) * 100 - 0.5) / 100
									Else
										SharedState.SetugoKekka2(J + 2, K + 2) = Fix(SharedState.KenkokuSetugo2(I, 10) * 100 + 0.5) / 100
									End If
									SharedState.Table3Result2(J + 2, K + 2) = SharedState.KenkokuSetugo2(I, 13)
								End If
								
							End If
							
							' Applies the same code-narrowing chain to SetugoSiyo2, driven by
							' columns 28 and 29 of the second table.
							If SharedState.SetugoSiyo2(J + 2, K + 2) <> Messages.hnq() Then
								If SharedState.KenkokuSetugo2(I, 28) = 0 And SharedState.KenkokuSetugo2(I, 29) = 0 And Val(SharedState.SetugoSiyo2(J + 2, K + 2)) = 5 Then
									SharedState.SetugoSiyo2(J + 2, K + 2) = 5
									
								ElseIf Val(SharedState.SetugoSiyo2(J + 2, K + 2)) = 1 Then 
									SharedState.SetugoSiyo2(J + 2, K + 2) = 1
									
								ElseIf (SharedState.KenkokuSetugo2(I, 28) = 1 Or SharedState.KenkokuSetugo2(I, 29) = 1) Then 
									SharedState.SetugoSiyo2(J + 2, K + 2) = 1
									
								ElseIf (SharedState.KenkokuSetugo2(I, 28) > 2 Or SharedState.KenkokuSetugo2(I, 29) > 2) And Val(SharedState.SetugoSiyo2(J + 2, K + 2)) = 2 Then 
									SharedState.SetugoSiyo2(J + 2, K + 2) = 2
									
								ElseIf (SharedState.KenkokuSetugo2(I, 28) = 0 Or SharedState.KenkokuSetugo2(I, 29) = 0) And Val(SharedState.SetugoSiyo2(J + 2, K + 2)) = 2 Then 
									SharedState.SetugoSiyo2(J + 2, K + 2) = 2
									
								ElseIf (SharedState.KenkokuSetugo2(I, 28) = 2 Or SharedState.KenkokuSetugo2(I, 29) = 2) And (Val(SharedState.SetugoSiyo2(J + 2, K + 2)) >= 2 Or Val(SharedState.SetugoSiyo2(J + 2, K + 2)) = 0) Then 
									SharedState.SetugoSiyo2(J + 2, K + 2) = 2
									
								ElseIf (SharedState.KenkokuSetugo2(I, 28) > 3 Or SharedState.KenkokuSetugo2(I, 29) > 3) And Val(SharedState.SetugoSiyo2(J + 2, K + 2)) = 3 Then 
									SharedState.SetugoSiyo2(J + 2, K + 2) = 3
									
								ElseIf (SharedState.KenkokuSetugo2(I, 28) = 0 Or SharedState.KenkokuSetugo2(I, 29) = 0) And Val(SharedState.SetugoSiyo2(J + 2, K + 2)) = 3 Then 
									SharedState.SetugoSiyo2(J + 2, K + 2) = 3
									
								ElseIf (SharedState.KenkokuSetugo2(I, 28) = 3 Or SharedState.KenkokuSetugo2(I, 29) = 3) And (Val(SharedState.SetugoSiyo2(J + 2, K + 2)) >= 3 Or Val(SharedState.SetugoSiyo2(J + 2, K + 2)) = 0) Then 
									SharedState.SetugoSiyo2(J + 2, K + 2) = 3
									
								Else
									SharedState.SetugoSiyo2(J + 2, K + 2) = 4
								End If
							End If
						End If
					Next 
				Next 
			Next 
		Next 
		
		' Runs after all planes. Where both grids hold nonzero values and the first is smaller, a
		' first-grid label that differs from the second becomes Messages.imu() followed by the
		' second grid's label. Indices start at 0, so header row 0 and header column 0 are
		' compared too.
		For J = 0 To 52
			For K = 0 To 52
				If Not (Val(SharedState.SetugoKekka1(J, K)) = 0) And Not (Val(SharedState.SetugoKekka2(J, K)) = 0) And Val(SharedState.SetugoKekka1(J, K)) < Val(SharedState.SetugoKekka2(J, K)) Then
					
					If SharedState.Table3Result1(J, K) <> SharedState.Table3Result2(J, K) Then
						SharedState.Table3Result1(J, K) = Messages.imu() & SharedState.Table3Result2(J, K)
					End If
				End If
			Next 
		Next 
		
		' Cells whose label's first character equals Messages.imu() lose their first-grid value,
		' leaving only the label. This pass starts at 1, so the row 0 and column 0 headers are
		' kept.
		For J = 1 To 52
			For K = 1 To 52
				If VB.Left(SharedState.Table3Result1(J, K), 1) = Messages.imu() Then
					SharedState.SetugoKekka1(J, K) = ""
				End If
			Next 
		Next 
		
	End Sub
	
End Class
End Namespace
