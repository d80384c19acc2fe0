' Computes a roof area and a roof floor area for the roof-load group on this form. It prefers
' areas measured from drawn outlines and falls back to differences of the stored per-storey floor
' areas. The handler picks the top storey from SharedState.Kaidate, then looks in
' SharedState.MensekiData for roof outline segments (column 7 = 4) on that storey. It either
' traces them into polygons or subtracts entries of SharedState.重床面積, and shows the result in
' Text屋根面積02 and Text屋根面積2. It then does the same for floor outlines (column 7 = 1) on the storey
' below the top and the one above it, and shows lower minus upper in Text屋根床面積2. Polygon vertices
' are staged in the shared TakakuX, TakakuY and TakakuCount buffers, which are overwritten for
' each area number; GoTo labels route control between the polygon paths and the join points
' FloorArea and Finish.
Option Strict Off
Option Explicit On

Imports StructuralCalc

Namespace TaiChk6
Partial Public Class maincad
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Every path ends at the Finish label, so a seismic weight shown in Text屋根地震時重量2 is cleared
	''' whenever the areas are recalculated.
	''' </summary>
	Private Sub CalculateRoofLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button屋根面積計算2.Click
		Dim i As Integer
		Dim lowerCount As Integer
		Dim upperCount As Integer
		Dim areaNo As Integer
		Dim floorNo As Integer
		Dim lowerSum As Double
		Dim area As Double
		Dim upperSum As Double
		Dim upperArea As Double
		
		i = 0
		lowerCount = 0
		upperCount = 0
		areaNo = 0
		floorNo = 0
		lowerSum = 0
		area = 0
		upperSum = 0
		upperArea = 0
		' Kaidate 0, 1 and 2 map to storeys 1, 2 and 3. Any other value leaves floorNo at 0, which
		' matches neither storey branch below.
		If SharedState.Kaidate = 2 Then
			floorNo = 3
		ElseIf SharedState.Kaidate = 1 Then 
			floorNo = 2
		ElseIf SharedState.Kaidate = 0 Then 
			floorNo = 1
		End If
		
		' This only asks whether any roof segment exists on this storey for an area number from 1
		' to KobetuMensekiCount. The first hit jumps to the polygon path while area is still 0, so
		' that path can accumulate into it.
		For areaNo = 1 To SharedState.KobetuMensekiCount
			For i = 0 To SharedState.MensekiCount - 1
				If (SharedState.MensekiData(i, 0) = floorNo) And (SharedState.MensekiData(i, 7) = 4) And (SharedState.MensekiData(i, 8) = areaNo) Then
					GoTo RoofPolygonArea
				End If
			Next 
		Next 
		
		' This fallback runs when no roof segments are drawn: the roof area is the floor area of
		' the storey below minus this storey's floor area. floorNo 1 has no branch here, so
		' nothing is written for the roof and control goes on to FloorArea.
		If floorNo = 3 Then
			' Both entries being zero is treated as having no floor data, so the roof fields are
			' blanked instead of showing a zero difference.
			If (SharedState.重床面積(2) = 0) And (SharedState.重床面積(3) = 0) Then
				MessageBox.Show(Messages.ºГ, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information)
				Text屋根地震時重量2.Text = ""
				Text屋根面積02.Text = ""
				Text屋根面積2.Text = ""
				Label150.Text = Messages.ºЉ
			Else
				' For example, 重床面積(2) = 80.5 and 重床面積(3) = 62.25 give an area of 18.25.
				area = Val(SharedState.重床面積(2)) - Val(SharedState.重床面積(3))
				' A zero or negative difference gets its own message and a Messages.ieo text in
				' both area boxes instead of a number.
				If area <= 0 Then
					If area = 0 Then
						MessageBox.Show(Messages.ºД, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information)
					End If
					If area < 0 Then
						MessageBox.Show(Messages.ºЕ, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
					End If
					Text屋根面積02.Text = Messages.ieo
					Text屋根面積2.Text = Messages.ieo
					Label150.Text = Messages.ºЉ
				Else
					' Only the message depends on Radio軒の出20; the calculation below is the same
					' either way.
					If Radio軒の出20.Checked = True Then
						MessageBox.Show(Messages.ºЖ, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
					Else
						MessageBox.Show(Messages.ºЗ, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information)
					End If
					' Fix(x * 100 + 0.9) / 100 cuts to hundredths after adding 0.009, so any
					' remainder of 0.001 or more rounds up. For example, 18.2512 becomes 18.26,
					' while 18.2505 stays 18.25.
					area = Fix(area * 100 + 0.9) / 100
					Text屋根面積02.Text = Format(area, Messages.ieo)
					' The rounded base area is scaled by the eave coefficient typed into
					' Text軒の出係数2 and rounded the same way; for example, 18.25 × 1.1 = 20.075 gives
					' 20.08. Val gives 0 for non-numeric text, which makes the result 0.
					area = Fix(area * Val(Text軒の出係数2.Text) * 100 + 0.9) / 100
					Text屋根面積2.Text = Format(area, Messages.ieo)
					Label150.Text = Messages.ºИ
				End If
			End If
		ElseIf floorNo = 2 Then 
			' This mirrors the three-storey branch for a two-storey top, using 重床面積(1) minus
			' 重床面積(2) and its own messages.
			If (SharedState.重床面積(1) = 0) And (SharedState.重床面積(2) = 0) Then
				MessageBox.Show(Messages.ºЙ, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information)
				Text屋根地震時重量2.Text = ""
				Text屋根面積02.Text = ""
				Text屋根面積2.Text = ""
				Label150.Text = Messages.ºЉ
			Else
				area = Val(SharedState.重床面積(1)) - Val(SharedState.重床面積(2))
				If area <= 0 Then
					If area = 0 Then
						MessageBox.Show(Messages.ºЇ, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information)
					End If
					If area < 0 Then
						MessageBox.Show(Messages.ºЈ, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
					End If
					Text屋根面積02.Text = Messages.ieo
					Text屋根面積2.Text = Messages.ieo
					Label150.Text = Messages.ºЉ
				Else
					If Radio軒の出20.Checked = True Then
						MessageBox.Show(Messages.ºЊ, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
					Else
						MessageBox.Show(Messages.ºЋ, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information)
					End If
					area = Fix(area * 100 + 0.9) / 100
					Text屋根面積02.Text = Format(area, Messages.ieo)
					area = Fix(area * Val(Text軒の出係数2.Text) * 100 + 0.9) / 100
					Text屋根面積2.Text = Format(area, Messages.ieo)
					Label150.Text = Messages.ºЌ
				End If
			End If
		End If
		' The fallback path skips the polygon tracing and goes straight on to the floor-area step.
		GoTo FloorArea
' This is reached only from the search above. No message is shown for floorNo 1, but its polygons
' are still traced.
RoofPolygonArea: 
		If floorNo = 3 Then
			MessageBox.Show(Messages.ºК, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
		ElseIf floorNo = 2 Then
			MessageBox.Show(Messages.ºЛ, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
		End If
		Label150.Text = Messages.ºЉ
		
		For areaNo = 1 To SharedState.KobetuMensekiCount
			' Slot 1 is the first vertex and TakakuCount is the next free slot; slot 0 is never
			' used.
			SharedState.TakakuCount = 1
			lowerSum = 0
			For i = 0 To SharedState.MensekiCount - 1
				If (SharedState.MensekiData(i, 0) = floorNo) And (SharedState.MensekiData(i, 7) = 4) And (SharedState.MensekiData(i, 8) = areaNo) Then
					' The first matching row supplies both its start point (columns 1, 2) and its
					' end point (columns 4, 5). Later rows add only their end point, so the
					' segments must sit in MensekiData in chain order, each starting where the
					' previous one ended.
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
			' A count above 1 means at least one segment was found. Area numbers with no segments
			' add nothing.
			If SharedState.TakakuCount > 1 Then
				' If the last end point lies within SakuzuGosa of vertex 1 in both X and Y, the
				' outline is already closed. It is snapped onto vertex 1 and dropped from the
				' count, so that vertex 1 stays in the next slot as the closing copy.
				If ((SharedState.TakakuX(SharedState.TakakuCount - 1) >= SharedState.TakakuX(1) - SharedState.SakuzuGosa) And (SharedState.TakakuX(SharedState.TakakuCount - 1) <= SharedState.TakakuX(1) + SharedState.SakuzuGosa)) And ((SharedState.TakakuY(SharedState.TakakuCount - 1) >= SharedState.TakakuY(1) - SharedState.SakuzuGosa) And (SharedState.TakakuY(SharedState.TakakuCount - 1) <= SharedState.TakakuY(1) + SharedState.SakuzuGosa)) Then
					SharedState.TakakuX(SharedState.TakakuCount - 1) = SharedState.TakakuX(1)
					SharedState.TakakuY(SharedState.TakakuCount - 1) = SharedState.TakakuY(1)
					SharedState.TakakuCount = SharedState.TakakuCount - 1
				Else
					' For an outline that does not close, a copy of vertex 1 is appended after the
					' last vertex. In both cases TakakuCount - 1 distinct vertices are followed by
					' a copy of vertex 1.
					SharedState.TakakuX(SharedState.TakakuCount) = SharedState.TakakuX(1)
					SharedState.TakakuY(SharedState.TakakuCount) = SharedState.TakakuY(1)
				End If
				' This is the shoelace sum of y(i) × (x(i+1) − x(i−1)) with wraparound, which
				' equals twice the signed area. For the square (0,0), (10,0), (10,10), (0,10) the
				' terms are 0, 0, −100 and −100, which sum to −200 = 2 × 100.
				For i = 1 To SharedState.TakakuCount - 1
					If i = 1 Then
						' For i = 1 the previous vertex wraps to the last distinct vertex, and the
						' sum restarts by assignment.
						lowerSum = (SharedState.TakakuX(i + 1) - SharedState.TakakuX(SharedState.TakakuCount - 1)) * SharedState.TakakuY(i)
					ElseIf i = SharedState.TakakuCount - 1 Then
						' For the last vertex the next vertex wraps to vertex 1.
						lowerSum = lowerSum + (SharedState.TakakuX(1) - SharedState.TakakuX(i - 1)) * SharedState.TakakuY(i)
					Else
						lowerSum = lowerSum + (SharedState.TakakuX(i + 1) - SharedState.TakakuX(i - 1)) * SharedState.TakakuY(i)
					End If
				Next 
				' Taking Math.Abs makes clockwise and counter-clockwise outlines count alike, and
				' outlines of different area numbers are added together. A lone open segment has
				' two vertices whose terms cancel, so it adds 0.
				area = area + Math.Abs(lowerSum)
			End If
		Next 
		' Dividing by 2,000,000 halves the doubled sum and divides by a million. For example, a
		' 3000 by 4000 rectangle gives a sum of 24,000,000 and an area of 12.
		area = area / 2000000
		area = Fix(area * 100 + 0.9) / 100
		Text屋根面積02.Text = Format(area, Messages.ieo)
		' On the polygon path the Radio軒の出20 option is forced on, and the unscaled area is copied
		' into Text屋根面積2 without the eave coefficient.
		Radio軒の出20.Checked = True
		Text屋根面積2.Text = Text屋根面積02.Text
' Both roof paths join here before the floor-area step.
FloorArea: 
		
		' The floor step moves to the storey below the top. For Kaidate 0, floorNo stays 1 from
		' the roof step.
		If SharedState.Kaidate = 2 Then
			floorNo = 2
		ElseIf SharedState.Kaidate = 1 Then
			floorNo = 1
		End If
		lowerCount = 0
		upperCount = 0
		' lowerCount and upperCount act as flags here: each is set to 1 if floor outline segments
		' exist on storeys 1 and 2 respectively.
		If floorNo = 1 Then
			For areaNo = 1 To SharedState.KobetuMensekiCount
				For i = 0 To SharedState.MensekiCount - 1
					If (SharedState.MensekiData(i, 0) = 1) And (SharedState.MensekiData(i, 7) = 1) And (SharedState.MensekiData(i, 8) = areaNo) Then
						lowerCount = 1
					End If
					If (SharedState.MensekiData(i, 0) = 2) And (SharedState.MensekiData(i, 7) = 1) And (SharedState.MensekiData(i, 8) = areaNo) Then
						upperCount = 1
					End If
				Next 
			Next 
			' Outlines are traced only when both storeys have them. Otherwise the stored floor
			' areas are used.
			If (lowerCount = 1) And (upperCount = 1) Then
				GoTo FloorPolygonArea
			End If
			' Both entries being zero is treated as having no data, and every roof field is
			' blanked.
			If (SharedState.重床面積(1) = 0) And (SharedState.重床面積(2) = 0) Then
				MessageBox.Show(Messages.ºА, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information)
				Text屋根床面積2.Text = ""
				Text屋根地震時重量2.Text = ""
				Text屋根面積02.Text = ""
				Text屋根面積2.Text = ""
			Else
				' The roof floor area is storey 1 minus storey 2; for example, 100 − 64.3 gives
				' 35.7 after rounding.
				area = Val(SharedState.重床面積(1)) - Val(SharedState.重床面積(2))
				If area <= 0 Then
					If area = 0 Then
						MessageBox.Show(Messages.ºЇ, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information)
					End If
					If area < 0 Then
						MessageBox.Show(Messages.ºЈ, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
					End If
					' A zero or negative difference shows the Messages.ieo text rather than a
					' number.
					Text屋根床面積2.Text = Messages.ieo
				Else
					MessageBox.Show(Messages.ºЎ, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information)
					area = Fix(area * 100 + 0.9) / 100
					Text屋根床面積2.Text = Format(area, Messages.ieo)
				End If
			End If
		ElseIf floorNo = 2 Then
			' This branch handles the same check for storeys 2 and 3.
			For areaNo = 1 To SharedState.KobetuMensekiCount
				For i = 0 To SharedState.MensekiCount - 1
					If (SharedState.MensekiData(i, 0) = 2) And (SharedState.MensekiData(i, 7) = 1) And (SharedState.MensekiData(i, 8) = areaNo) Then
						lowerCount = 1
					End If
					If (SharedState.MensekiData(i, 0) = 3) And (SharedState.MensekiData(i, 7) = 1) And (SharedState.MensekiData(i, 8) = areaNo) Then
						upperCount = 1
					End If
				Next 
			Next 
			If (lowerCount = 1) And (upperCount = 1) Then
				GoTo FloorPolygonArea
			Else
				If (SharedState.重床面積(2) = 0) And (SharedState.重床面積(3) = 0) Then
					MessageBox.Show(Messages.ºА, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information)
					Text屋根床面積2.Text = ""
					Text屋根地震時重量2.Text = ""
					Text屋根面積02.Text = ""
					Text屋根面積2.Text = ""
				Else
					' The fallback here uses 重床面積(2) minus 重床面積(3), rounded up to hundredths as
					' elsewhere.
					area = Val(SharedState.重床面積(2)) - Val(SharedState.重床面積(3))
					If area <= 0 Then
						If area = 0 Then
							MessageBox.Show(Messages.ºД, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information)
						End If
						If area < 0 Then
							MessageBox.Show(Messages.ºЕ, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
						End If
						Text屋根床面積2.Text = Messages.ieo
					Else
						MessageBox.Show(Messages.ºМ, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information)
						area = Fix(area * 100 + 0.9) / 100
						Text屋根床面積2.Text = Format(area, Messages.ieo)
					End If
				End If
			End If
		End If
		' The fallback results skip the outline tracing.
		GoTo Finish
FloorPolygonArea: 
		
		' area is reset because the roof step may have left a value in it. upperArea is assigned
		' only in this section, so it still holds its initial 0.
		area = 0
		' The same trace-and-shoelace procedure as for the roof runs twice: once on the lower
		' storey's floor outlines into area, then on the upper storey's into upperArea.
		If floorNo = 1 Then
			MessageBox.Show(Messages.ºБ, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
			lowerCount = 0
			upperCount = 0
			For areaNo = 1 To SharedState.KobetuMensekiCount
				SharedState.TakakuCount = 1
				lowerSum = 0
				upperSum = 0
				For i = 0 To SharedState.MensekiCount - 1
					If (SharedState.MensekiData(i, 0) = 1) And (SharedState.MensekiData(i, 7) = 1) And (SharedState.MensekiData(i, 8) = areaNo) Then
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
					If ((SharedState.TakakuX(SharedState.TakakuCount - 1) >= SharedState.TakakuX(1) - SharedState.SakuzuGosa) And (SharedState.TakakuX(SharedState.TakakuCount - 1) <= SharedState.TakakuX(1) + SharedState.SakuzuGosa)) And ((SharedState.TakakuY(SharedState.TakakuCount - 1) >= SharedState.TakakuY(1) - SharedState.SakuzuGosa) And (SharedState.TakakuY(SharedState.TakakuCount - 1) <= SharedState.TakakuY(1) + SharedState.SakuzuGosa)) Then
						SharedState.TakakuX(SharedState.TakakuCount - 1) = SharedState.TakakuX(1)
						SharedState.TakakuY(SharedState.TakakuCount - 1) = SharedState.TakakuY(1)
						SharedState.TakakuCount = SharedState.TakakuCount - 1
					Else
						SharedState.TakakuX(SharedState.TakakuCount) = SharedState.TakakuX(1)
						SharedState.TakakuY(SharedState.TakakuCount) = SharedState.TakakuY(1)
					End If
					For i = 1 To SharedState.TakakuCount - 1
						If i = 1 Then
							lowerSum = (SharedState.TakakuX(i + 1) - SharedState.TakakuX(SharedState.TakakuCount - 1)) * SharedState.TakakuY(i)
						ElseIf i = SharedState.TakakuCount - 1 Then
							lowerSum = lowerSum + (SharedState.TakakuX(1) - SharedState.TakakuX(i - 1)) * SharedState.TakakuY(i)
						Else
							lowerSum = lowerSum + (SharedState.TakakuX(i + 1) - SharedState.TakakuX(i - 1)) * SharedState.TakakuY(i)
						End If
					Next 
					lowerCount = lowerCount + 1
					area = area + Math.Abs(lowerSum)
				End If
			Next 
			' This pass reuses the Takaku buffers and collects the upper storey's outlines into
			' upperSum and upperArea.
			For areaNo = 1 To SharedState.KobetuMensekiCount
				SharedState.TakakuCount = 1
				lowerSum = 0
				upperSum = 0
				For i = 0 To SharedState.MensekiCount - 1
					If (SharedState.MensekiData(i, 0) = 2) And (SharedState.MensekiData(i, 7) = 1) And (SharedState.MensekiData(i, 8) = areaNo) Then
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
					If ((SharedState.TakakuX(SharedState.TakakuCount - 1) >= SharedState.TakakuX(1) - SharedState.SakuzuGosa) And (SharedState.TakakuX(SharedState.TakakuCount - 1) <= SharedState.TakakuX(1) + SharedState.SakuzuGosa)) And ((SharedState.TakakuY(SharedState.TakakuCount - 1) >= SharedState.TakakuY(1) - SharedState.SakuzuGosa) And (SharedState.TakakuY(SharedState.TakakuCount - 1) <= SharedState.TakakuY(1) + SharedState.SakuzuGosa)) Then
						SharedState.TakakuX(SharedState.TakakuCount - 1) = SharedState.TakakuX(1)
						SharedState.TakakuY(SharedState.TakakuCount - 1) = SharedState.TakakuY(1)
						SharedState.TakakuCount = SharedState.TakakuCount - 1
					Else
						SharedState.TakakuX(SharedState.TakakuCount) = SharedState.TakakuX(1)
						SharedState.TakakuY(SharedState.TakakuCount) = SharedState.TakakuY(1)
					End If
					For i = 1 To SharedState.TakakuCount - 1
						If i = 1 Then
							upperSum = (SharedState.TakakuX(i + 1) - SharedState.TakakuX(SharedState.TakakuCount - 1)) * SharedState.TakakuY(i)
						ElseIf i = SharedState.TakakuCount - 1 Then
							upperSum = upperSum + (SharedState.TakakuX(1) - SharedState.TakakuX(i - 1)) * SharedState.TakakuY(i)
						Else
							upperSum = upperSum + (SharedState.TakakuX(i + 1) - SharedState.TakakuX(i - 1)) * SharedState.TakakuY(i)
						End If
					Next 
					upperCount = upperCount + 1
					upperArea = upperArea + Math.Abs(upperSum)
				End If
			Next 
		ElseIf floorNo = 2 Then
			' This is the two-storey case: storey 2 outlines go into area and storey 3 outlines
			' into upperArea.
			MessageBox.Show(Messages.ºН, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
			lowerCount = 0
			upperCount = 0
			For areaNo = 1 To SharedState.KobetuMensekiCount
				SharedState.TakakuCount = 1
				lowerSum = 0
				upperSum = 0
				For i = 0 To SharedState.MensekiCount - 1
					If (SharedState.MensekiData(i, 0) = 2) And (SharedState.MensekiData(i, 7) = 1) And (SharedState.MensekiData(i, 8) = areaNo) Then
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
					If ((SharedState.TakakuX(SharedState.TakakuCount - 1) >= SharedState.TakakuX(1) - SharedState.SakuzuGosa) And (SharedState.TakakuX(SharedState.TakakuCount - 1) <= SharedState.TakakuX(1) + SharedState.SakuzuGosa)) And ((SharedState.TakakuY(SharedState.TakakuCount - 1) >= SharedState.TakakuY(1) - SharedState.SakuzuGosa) And (SharedState.TakakuY(SharedState.TakakuCount - 1) <= SharedState.TakakuY(1) + SharedState.SakuzuGosa)) Then
						SharedState.TakakuX(SharedState.TakakuCount - 1) = SharedState.TakakuX(1)
						SharedState.TakakuY(SharedState.TakakuCount - 1) = SharedState.TakakuY(1)
						SharedState.TakakuCount = SharedState.TakakuCount - 1
					Else
						SharedState.TakakuX(SharedState.TakakuCount) = SharedState.TakakuX(1)
						SharedState.TakakuY(SharedState.TakakuCount) = SharedState.TakakuY(1)
					End If
					For i = 1 To SharedState.TakakuCount - 1
						If i = 1 Then
							lowerSum = (SharedState.TakakuX(i + 1) - SharedState.TakakuX(SharedState.TakakuCount - 1)) * SharedState.TakakuY(i)
						ElseIf i = SharedState.TakakuCount - 1 Then
							lowerSum = lowerSum + (SharedState.TakakuX(1) - SharedState.TakakuX(i - 1)) * SharedState.TakakuY(i)
						Else
							lowerSum = lowerSum + (SharedState.TakakuX(i + 1) - SharedState.TakakuX(i - 1)) * SharedState.TakakuY(i)
						End If
					Next 
					lowerCount = lowerCount + 1
					area = area + Math.Abs(lowerSum)
				End If
			Next 
			' This is the second pass over the storey 3 floor outlines for the upper total.
			For areaNo = 1 To SharedState.KobetuMensekiCount
				SharedState.TakakuCount = 1
				lowerSum = 0
				upperSum = 0
				For i = 0 To SharedState.MensekiCount - 1
					If (SharedState.MensekiData(i, 0) = 3) And (SharedState.MensekiData(i, 7) = 1) And (SharedState.MensekiData(i, 8) = areaNo) Then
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
					If ((SharedState.TakakuX(SharedState.TakakuCount - 1) >= SharedState.TakakuX(1) - SharedState.SakuzuGosa) And (SharedState.TakakuX(SharedState.TakakuCount - 1) <= SharedState.TakakuX(1) + SharedState.SakuzuGosa)) And ((SharedState.TakakuY(SharedState.TakakuCount - 1) >= SharedState.TakakuY(1) - SharedState.SakuzuGosa) And (SharedState.TakakuY(SharedState.TakakuCount - 1) <= SharedState.TakakuY(1) + SharedState.SakuzuGosa)) Then
						SharedState.TakakuX(SharedState.TakakuCount - 1) = SharedState.TakakuX(1)
						SharedState.TakakuY(SharedState.TakakuCount - 1) = SharedState.TakakuY(1)
						SharedState.TakakuCount = SharedState.TakakuCount - 1
					Else
						SharedState.TakakuX(SharedState.TakakuCount) = SharedState.TakakuX(1)
						SharedState.TakakuY(SharedState.TakakuCount) = SharedState.TakakuY(1)
					End If
					For i = 1 To SharedState.TakakuCount - 1
						If i = 1 Then
							upperSum = (SharedState.TakakuX(i + 1) - SharedState.TakakuX(SharedState.TakakuCount - 1)) * SharedState.TakakuY(i)
						ElseIf i = SharedState.TakakuCount - 1 Then
							upperSum = upperSum + (SharedState.TakakuX(1) - SharedState.TakakuX(i - 1)) * SharedState.TakakuY(i)
						Else
							upperSum = upperSum + (SharedState.TakakuX(i + 1) - SharedState.TakakuX(i - 1)) * SharedState.TakakuY(i)
						End If
					Next 
					upperCount = upperCount + 1
					upperArea = upperArea + Math.Abs(upperSum)
				End If
			Next 
		End If
		' Each total is scaled and rounded on its own before the subtraction, so the displayed
		' difference is a difference of rounded values. A total of 0 is left as it is.
		If area > 0 Then
			area = area / 2000000
			area = Fix(area * 100 + 0.9) / 100
		End If
		If upperArea > 0 Then
			upperArea = upperArea / 2000000
			upperArea = Fix(upperArea * 100 + 0.9) / 100
		End If
		' For example, area 120.34 and upperArea 80.10 show 40.24. A zero or negative result gives
		' a storey-specific message and leaves the box blank.
		If area - upperArea > 0 Then
			Text屋根床面積2.Text = Format(area - upperArea, Messages.ieo)
		Else
			If floorNo = 1 Then
				MessageBox.Show(Messages.ºВ, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
			ElseIf floorNo = 2 Then
				MessageBox.Show(Messages.ºО, Messages.imm, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
			End If
			Text屋根床面積2.Text = ""
		End If
' All paths meet here. The seismic weight is cleared because it depends on the areas just changed.
Finish: 
		Text屋根地震時重量2.Text = ""
		' While Check未計算 is ticked, the roof weight group is tinted light green (RGB 230, 255,
		' 230).
		If Check未計算.Checked = True Then
			Group屋根重量2.BackColor = System.Drawing.Color.FromArgb(230, 255, 230)
		End If
	End Sub

End Class
End Namespace
