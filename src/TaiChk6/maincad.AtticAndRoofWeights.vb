' Event handlers for the main form's attic, roof and exterior-wall section. They read the shared
' drawing tables in SharedState or the form's own text boxes, compute an attic area, attic and
' roof seismic weights, or an exterior wall length, and write the result as a formatted figure.
' Every result uses the same Fix(x*100+0.9)/100 round-up to hundredths. Fields that depend on a
' new result are blanked so old totals are not left on screen. When Check未計算 is ticked, the
' affected group boxes are tinted light green.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
	Inherits System.Windows.Forms.Form
	
	
	''' <summary>
	''' Computes attic area 3 from the closed outlines in MensekiData, one per group number
	''' 1..KobetuMensekiCount. If no matching segment exists, it falls back to
	''' SharedState.重小屋裏面積(1).
	''' </summary>
	Private Sub CalculateAtticArea(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button小屋裏面積計算3.Click
		Dim i As Integer
		Dim j As Integer
		
		Dim Temp As Double
		Dim KobetuSum As Double
		
		Temp = 0
		KobetuSum = 0
		
		' Pre-scan only: a single row with type 2, kind 3 and any valid group number is enough to
		' jump to the polygon calculation.
		For j = 1 To SharedState.KobetuMensekiCount
			For i = 0 To SharedState.MensekiCount - 1
				If SharedState.MensekiData(i, 0) = 2 And SharedState.MensekiData(i, 7) = 3 And SharedState.MensekiData(i, 8) = j Then
					GoTo 計算開始
				End If
			Next 
		Next 
		
		' Fallback path: a zero stored area is reported as an error and the area box is emptied;
		' otherwise the stored value is shown after a confirmation message.
		If SharedState.重小屋裏面積(1) = 0 Then
			MessageBox.Show(MSG_ID.ｺﾔｳﾗﾒﾝｾｷｹｲｻﾝｴﾗｰ, MSG_ID.ｶｸﾆﾝ, MessageBoxButtons.OK, MessageBoxIcon.Information)
			Text小屋裏面積3.Text = ""
		Else
			MessageBox.Show(MSG_ID.CADｶｲｾｷｹｲｻﾝｺﾝﾌｧｰﾑ, MSG_ID.ｶｸﾆﾝ, MessageBoxButtons.OK, MessageBoxIcon.Information)
			KobetuSum = SharedState.重小屋裏面積(1)

			' Rounds up to hundredths unless the excess is under 0.001, e.g. 1.234 gives
			' 123.4+0.9=124.3, truncated to 124, so 1.24; 1.2305 gives 123.95, so 1.23.
			KobetuSum = Fix(KobetuSum * 100 + 0.9) / 100
			Text小屋裏面積3.Text = VB.Format(KobetuSum, 数値ﾌｫｰﾏｯﾄ)
		End If
		
		' Attic seismic weight and both roof weights are derived from this area, so they are
		' blanked and must be recalculated.
		Text小屋裏地震時重量3.Text = ""
		Text屋根採用重量3.Text = ""
		Text屋根地震時重量3.Text = ""
		
		
		If Check未計算.Checked = True Then
			Group屋根重量3.BackColor = System.Drawing.Color.FromArgb(230, 255, 230)
		End If
		Exit Sub
		
計算開始:
		'----------------------------------------------------------------------
		'   計算式
		'----------------------------------------------------------------------
		For j = 1 To SharedState.KobetuMensekiCount
			' TakakuX/TakakuY are rebuilt for each group, and TakakuCount always holds the next
			' free vertex slot.
			SharedState.TakakuCount = 1
			Temp = 0
			For i = 0 To SharedState.MensekiCount - 1
				If SharedState.MensekiData(i, 0) = 2 And SharedState.MensekiData(i, 7) = 3 And SharedState.MensekiData(i, 8) = j Then
					' The first segment supplies both endpoints as vertices 1 and 2. Each later
					' segment adds only its end point, so segments must appear in chain order.
					If SharedState.TakakuCount = 1 Then
						SharedState.TakakuX(1) = SharedState.MensekiData(i, 1)
						SharedState.TakakuY(1) = SharedState.MensekiData(i, 2)
						SharedState.TakakuX(2) = SharedState.MensekiData(i, 4)
						SharedState.TakakuY(2) = SharedState.MensekiData(i, 5)
						SharedState.TakakuCount = 3
					Else
						SharedState.TakakuX(SharedState.TakakuCount) = SharedState.MensekiData(i, 4)
						SharedState.TakakuY(SharedState.TakakuCount) = SharedState.MensekiData(i, 5)
						SharedState.TakakuCount = SharedState.TakakuCount + 1
					End If
				End If
			Next 
			
			
			If SharedState.TakakuCount > 1 Then
				' If the last vertex lies within SakuzuGosa of vertex 1, it is the closing point:
				' it is snapped to vertex 1 and dropped from the count, so vertices
				' 1..TakakuCount-1 are distinct.
				If SharedState.TakakuX((SharedState.TakakuCount - 1)) >= SharedState.TakakuX(1) - SharedState.SakuzuGosa And SharedState.TakakuX((SharedState.TakakuCount - 1)) <= SharedState.TakakuX(1) + SharedState.SakuzuGosa And SharedState.TakakuY((SharedState.TakakuCount - 1)) >= SharedState.TakakuY(1) - SharedState.SakuzuGosa And SharedState.TakakuY((SharedState.TakakuCount - 1)) <= SharedState.TakakuY(1) + SharedState.SakuzuGosa Then
					SharedState.TakakuX((SharedState.TakakuCount - 1)) = SharedState.TakakuX(1)
					SharedState.TakakuY((SharedState.TakakuCount - 1)) = SharedState.TakakuY(1)
					SharedState.TakakuCount = SharedState.TakakuCount - 1
				Else
					' Otherwise a copy of vertex 1 is written past the end, but TakakuCount is not
					' raised, so the loop below never reads it.
					SharedState.TakakuX(SharedState.TakakuCount) = SharedState.TakakuX(1)
					SharedState.TakakuY(SharedState.TakakuCount) = SharedState.TakakuY(1)
				End If
				
				
				' Shoelace sum over vertices 1..n (n = TakakuCount-1), with n and 1 as wrap-around
				' neighbours. For the square (0,0),(1000,0),(1000,1000),(0,1000), the terms are 0,
				' 0, -1e6 and -1e6, giving Temp = -2e6.
				For i = 1 To SharedState.TakakuCount - 1
					If i = 1 Then
						Temp = (SharedState.TakakuX(i + 1) - SharedState.TakakuX((SharedState.TakakuCount - 1))) * SharedState.TakakuY(i)
					ElseIf i = SharedState.TakakuCount - 1 Then 
						Temp = Temp + (SharedState.TakakuX(1) - SharedState.TakakuX(i - 1)) * SharedState.TakakuY(i)
					Else
						Temp = Temp + (SharedState.TakakuX(i + 1) - SharedState.TakakuX(i - 1)) * SharedState.TakakuY(i)
					End If
				Next 
				' The absolute value makes clockwise and anticlockwise outlines count alike, and
				' the areas of all groups are summed.
				KobetuSum = KobetuSum + System.Math.Abs(Temp)
			End If
			
		Next 
		
		' Halves the doubled shoelace total and divides by 1,000,000, so the square above gives
		' 2e6/2e6 = 1.00.
		KobetuSum = KobetuSum / 2000000
		
		KobetuSum = Fix(KobetuSum * 100 + 0.9) / 100
		Text小屋裏面積3.Text = VB.Format(KobetuSum, 数値ﾌｫｰﾏｯﾄ)
		Text小屋裏地震時重量3.Text = ""
		Text屋根採用重量3.Text = ""
		Text屋根地震時重量3.Text = ""
		If Check未計算.Checked = True Then
			Group屋根重量3.BackColor = System.Drawing.Color.FromArgb(230, 255, 230)
		End If
		
	End Sub
	
	
	''' <summary>
	''' Attic seismic weight 1 = (attic load + seismic loading) × attic area, all read with Val, so
	''' a blank or non-numeric box counts as 0.
	''' </summary>
	Private Sub RecalcAtticWeight1(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button小屋裏重量計算1.Click
		Dim KobetuSum As Single
		
		KobetuSum = 0
		
		KobetuSum = VB.Val(Text小屋裏荷重1.Text) + VB.Val(Text小屋裏地震時積載1.Text)
		
		KobetuSum = KobetuSum * VB.Val(Text小屋裏面積1.Text)
		
		KobetuSum = Fix(KobetuSum * 100 + 0.9) / 100
		
		Text小屋裏地震時重量1.Text = VB.Format(KobetuSum, 数値ﾌｫｰﾏｯﾄ)
		
		' Only the roof seismic weight depends on this value, so only it is cleared before
		' recalculation.
		Text屋根地震時重量1.Text = ""
        If Check未計算.Checked = True Then
            Group屋根重量1.BackColor = System.Drawing.Color.FromArgb(230, 255, 230)
            GroupBox64.BackColor = System.Drawing.Color.FromArgb(230, 255, 230)
        End If
	End Sub
	
	
	Private Sub RecalcAtticWeight2(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button小屋裏重量計算2.Click
		Dim KobetuSum As Single
		
		KobetuSum = 0
		
		KobetuSum = VB.Val(Text小屋裏荷重2.Text) + VB.Val(Text小屋裏地震時積載2.Text)
		
		KobetuSum = KobetuSum * VB.Val(Text小屋裏面積2.Text)
		
		KobetuSum = Fix(KobetuSum * 100 + 0.9) / 100
		
		Text小屋裏地震時重量2.Text = VB.Format(KobetuSum, 数値ﾌｫｰﾏｯﾄ)
		
		' Same as weight 1 for column 2, without the extra group tint.
		Text屋根地震時重量2.Text = ""
        If Check未計算.Checked = True Then
			Group屋根重量2.BackColor = System.Drawing.Color.FromArgb(230, 255, 230)
		End If
	End Sub
	
	Private Sub RecalcAtticWeight3(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button小屋裏重量計算3.Click
		Dim KobetuSum As Single
		
		KobetuSum = 0
		
		KobetuSum = VB.Val(Text小屋裏荷重3.Text) + VB.Val(Text小屋裏地震時積載3.Text)
		
		KobetuSum = KobetuSum * VB.Val(Text小屋裏面積3.Text)
		
		KobetuSum = Fix(KobetuSum * 100 + 0.9) / 100
		
		Text小屋裏地震時重量3.Text = VB.Format(KobetuSum, 数値ﾌｫｰﾏｯﾄ)
		
		
		' In column 3 the adopted roof weight is also cleared along with the roof seismic weight.
		Text屋根採用重量3.Text = ""
		Text屋根地震時重量3.Text = ""
		If Check未計算.Checked = True Then
			Group屋根重量3.BackColor = System.Drawing.Color.FromArgb(230, 255, 230)
		End If
	End Sub
	
	
	
	''' <summary>
	''' Roof seismic weight 1. It refuses to compute when solar panel data is incomplete, or when
	''' the drawing has a qualifying line but no attic area has been entered.
	''' </summary>
	Private Sub CalculateRoofWeight1(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button屋根重量計算1.Click
		Dim i As Integer
		Dim KobetuSum As Single
		Dim 庇Sum1 As Single
		Dim Check小屋裏 As Integer
		
		Check小屋裏 = 0
		
		' Looks for a CadData line with type 10, column 8 equal to 2 and column 15 equal to 0; the
		' first hit sets Check小屋裏.
		For i = 1 To SharedState.LineCount
			If SharedState.CadData(i, 0) = 10 And SharedState.CadData(i, 8) = 2 Then
				If SharedState.CadData(i, 15) = 0 Then
					Check小屋裏 = 1
					Exit For
				End If
			End If
		Next 
		
		If VB.Val(Text太陽Ｐ面積1.Text) > 0 And VB.Val(Text太陽Ｐ重量1.Text) = 0 Then
			MessageBox.Show(MSG_ID.屋根太陽光数値ｴﾗｰ, MSG_ID.再入力, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
			Exit Sub
		End If
		
		
		If Check小屋裏 = 1 And VB.Val(Text小屋裏面積1.Text) = 0 Then
			MessageBox.Show(MSG_ID.小屋ﾗｰｸﾞ3数値ｴﾗｰ, MSG_ID.再入力, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
			Exit Sub
		End If
		
		
		' Seismic unit weight × roof area plus unit weight 11 × roof floor area.
		KobetuSum = VB.Val(Text屋根地震時単位重量1.Text) * VB.Val(Text屋根面積1.Text) + VB.Val(Text屋根単位重量11.Text) * VB.Val(Text屋根床面積1.Text)
		
		' With the heavy-snow option, finishing weight 15 × roof area is added on top.
		If Radio積雪多雪.Checked = True Then
			庇Sum1 = VB.Val(Text屋根仕上重量15.Text) * VB.Val(Text屋根面積1.Text)
			KobetuSum = KobetuSum + 庇Sum1
		End If
		
		
		KobetuSum = Fix(KobetuSum * 100 + 0.9) / 100
		
		
		Text屋根地震時重量1.Text = VB.Format(KobetuSum, 数値ﾌｫｰﾏｯﾄ)
		' The tint is reset only when the rounded result is above zero, so a zero result keeps the
		' "not calculated" colour.
		If VB.Val(Text屋根地震時重量1.Text) > 0 Then
			Group屋根重量1.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
		End If
		
		' _isCalculating2 is set only while RefreshWeightDisplay runs and is cleared right after.
		_isCalculating2 = True
		Call RefreshWeightDisplay()
		_isCalculating2 = False
	End Sub
	
	''' <summary>
	''' Mirrors CalculateRoofWeight1 for column 2, but scans for CadData column 8 equal to 1.
	''' </summary>
	Private Sub CalculateRoofWeight2(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button屋根重量計算2.Click
		Dim i As Integer
		Dim KobetuSum As Single
		Dim 庇Sum1 As Single
		Dim Check小屋裏 As Integer
		
		Check小屋裏 = 0
		
		For i = 1 To SharedState.LineCount
			If SharedState.CadData(i, 0) = 10 And SharedState.CadData(i, 8) = 1 Then
				If SharedState.CadData(i, 15) = 0 Then
					Check小屋裏 = 1
					Exit For
				End If
			End If
		Next 
		
		If VB.Val(Text太陽Ｐ面積2.Text) > 0 And VB.Val(Text太陽Ｐ重量2.Text) = 0 Then
			MessageBox.Show(MSG_ID.屋根太陽光数値ｴﾗｰ, MSG_ID.再入力, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
			Exit Sub
		End If
		
		
		If Check小屋裏 = 1 And VB.Val(Text小屋裏面積2.Text) = 0 Then
			MessageBox.Show(MSG_ID.小屋ﾗｰｸﾞ3数値ｴﾗｰ, MSG_ID.再入力, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
			Exit Sub
		End If
		
		
		KobetuSum = VB.Val(Text屋根地震時単位重量2.Text) * VB.Val(Text屋根面積2.Text) + VB.Val(Text屋根単位重量21.Text) * VB.Val(Text屋根床面積2.Text)
		
		If Radio積雪多雪.Checked = True Then
			庇Sum1 = VB.Val(Text屋根仕上重量25.Text) * VB.Val(Text屋根面積2.Text)
			KobetuSum = KobetuSum + 庇Sum1
		End If
		
		
		KobetuSum = Fix(KobetuSum * 100 + 0.9) / 100
		
		
		Text屋根地震時重量2.Text = VB.Format(KobetuSum, 数値ﾌｫｰﾏｯﾄ)
		If VB.Val(Text屋根地震時重量2.Text) > 0 Then
			Group屋根重量2.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
		End If
		
		_isCalculating2 = True
		Call RefreshWeightDisplay()
		_isCalculating2 = False
		
	End Sub
	
	''' <summary>
	''' Column 3 has no attic check, no floor-area term and no snow term: only seismic unit weight ×
	''' roof area.
	''' </summary>
	Private Sub CalculateRoofWeight3(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button屋根重量計算3.Click
		Dim KobetuSum As Single
		
		
		If VB.Val(Text太陽Ｐ面積3.Text) > 0 And VB.Val(Text太陽Ｐ重量3.Text) = 0 Then
			MessageBox.Show(MSG_ID.屋根太陽光数値ｴﾗｰ, MSG_ID.再入力, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
			Exit Sub
		End If
		
		KobetuSum = VB.Val(Text屋根地震時単位重量3.Text) * VB.Val(Text屋根面積3.Text)
		
		
		KobetuSum = Fix(KobetuSum * 100 + 0.9) / 100
		
		
		Text屋根地震時重量3.Text = VB.Format(KobetuSum, 数値ﾌｫｰﾏｯﾄ)
		If VB.Val(Text屋根地震時重量3.Text) > 0 Then
			Group屋根重量3.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
		End If
		_isCalculating2 = True
		Call RefreshWeightDisplay()
		_isCalculating2 = False
		
		' GroupBox67 is reset unconditionally, unlike the group tint above.
		GroupBox67.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
	End Sub
	
	''' <summary>
	''' Sums the exterior wall segments of one floor from KabetyoData into wall length 1.
	''' </summary>
	Private Sub CalculateExteriorWallLength1(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button外壁長計算1.Click
		Dim i As Integer
		Dim j As Integer
		Dim TempX As Single
		Dim KobetuSum As Single
		Dim n As Integer
		
		KobetuSum = 0
		
		' The floor number is Kaidate+1, and it selects which "no walls" message is shown.
		n = SharedState.Kaidate + 1
		_isCalculating2 = True
		
        ' _isCalculating2 was set above and is cleared on both exit paths.
        For i = 0 To SharedState.KabetyoCount - 1
            If SharedState.KabetyoData(i, 0) = n And SharedState.KabetyoData(i, 7) = 1 Then
                GoTo 外壁計算
            End If
        Next

		' Floor numbers other than 1 to 3 show no message but still clear the fields.
		If n = 3 Then
			MessageBox.Show(MSG_ID.ｿﾄｶﾍﾞﾅｼ, MSG_ID.ｶｸﾆﾝ, MessageBoxButtons.OK, MessageBoxIcon.Information)
		ElseIf n = 2 Then 
			MessageBox.Show(MSG_ID.ﾁｭｳｶﾍﾞﾅｼ, MSG_ID.ｶｸﾆﾝ, MessageBoxButtons.OK, MessageBoxIcon.Information)
		ElseIf n = 1 Then 
			MessageBox.Show(MSG_ID.ﾃｲｶﾍﾞﾅｼ, MSG_ID.ｶｸﾆﾝ, MessageBoxButtons.OK, MessageBoxIcon.Information)
		End If
		
		Text外壁重量1.Text = ""
		Text外壁長1.Text = ""
		Text外壁面積1.Text = ""
		Text外壁開口面積1.Text = ""
		If Check未計算.Checked = True Then
			Group外壁重量1.BackColor = System.Drawing.Color.FromArgb(230, 255, 230)
		End If
		_isCalculating2 = False
		Exit Sub
		
外壁計算:
        For j = 0 To SharedState.KabetyoCount - 1
            If SharedState.KabetyoData(j, 0) = n And SharedState.KabetyoData(j, 7) = 1 Then
                ' Horizontal and vertical segments use the coordinate difference directly; any
                ' other segment uses its Euclidean length.
                If SharedState.KabetyoData(j, 2) = SharedState.KabetyoData(j, 5) Then
                    KobetuSum = KobetuSum + System.Math.Abs((SharedState.KabetyoData(j, 1) - SharedState.KabetyoData(j, 4)))
                ElseIf SharedState.KabetyoData(j, 1) = SharedState.KabetyoData(j, 4) Then 
                    KobetuSum = KobetuSum + System.Math.Abs((SharedState.KabetyoData(j, 2) - SharedState.KabetyoData(j, 5)))
                Else
                    TempX = System.Math.Sqrt(System.Math.Abs((SharedState.KabetyoData(j, 1) - SharedState.KabetyoData(j, 4))) ^ 2 + System.Math.Abs((SharedState.KabetyoData(j, 2) - SharedState.KabetyoData(j, 5))) ^ 2)
                    KobetuSum = KobetuSum + TempX

                End If
            End If
        Next
		
		' Divides the total by 1000 with the same round-up, e.g. 12345 gives 1234.5+0.9=1235.4,
		' truncated to 1235, so 12.35.
		KobetuSum = Fix(KobetuSum / 10 + 0.9) / 100
		
		Text外壁長1.Text = VB.Format(KobetuSum, 数値ﾌｫｰﾏｯﾄ)
		
		Text外壁重量1.Text = ""
		Text外壁面積1.Text = ""
		Text外壁開口面積1.Text = ""
		
		If Check未計算.Checked = True Then
			Group外壁重量1.BackColor = System.Drawing.Color.FromArgb(230, 255, 230)
		End If
		' Wall weight, wall area and opening area depend on this length, so they were blanked
		' above and must be recalculated.
		_isCalculating2 = False
		
	End Sub
End Class
End Namespace
