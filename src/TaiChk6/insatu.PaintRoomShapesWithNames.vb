' Draws the plan outlines and name labels of the current section's rooms onto a print Graphics,
' reading line records from SharedState.CadData. Three passes run in order: quadrilaterals whose
' column 11 is zero are drawn as rectangles from the bounding box of their four lines,
' quadrilaterals with nonzero column 11 are drawn as polygons from each line's start point, and
' triangles (record type 5) are drawn as polygons. Each shape is filled white unless grid printing
' is on, hatched when it carries the balcony label and balcony printing is off, outlined with a
' 20-wide pen, and then labelled at its centre. The pen, brushes and font are recreated for each
' shape and disposed at the end, and the triangle pass also writes marker values back into
' CadData.
Option Strict Off
Option Explicit On
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
	Inherits System.Windows.Forms.Form
	
	Private Sub PaintRoomShapesWithNames(ByVal g As Graphics)
		
		Dim p02, p03 As Integer
		' Cp3 and Kaku4Int hold the truncated Y and X of the current corners; they are sized for
		' four corners and are reused by the triangle pass.
		Dim Cp3() As Single
		Dim Kaku4Int() As Single
		
		Dim KN As Integer
		Dim Ct As Integer
		
		Dim Pen_Renamed As New Pen(ColorTranslator.FromOle(RGB(0, 0, 0))) 'を生成 
		Dim brush As New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
		Dim hatch_brush As New System.Drawing.Drawing2D.HatchBrush(System.Drawing.Drawing2D.HatchStyle.ForwardDiagonal, Color.Black, Color.White)
		
		Dim SisesenFnt As Single = 9
		Dim fnt As New Font(SharedState.InsatuFont, SisesenFnt, FontStyle.Regular)
		
		Dim StIpoint() As System.Drawing.Point
		Dim Rect As System.Drawing.Rectangle
		Dim P1 As System.Drawing.Point
		Dim P2 As System.Drawing.Point
		Dim P3 As System.Drawing.Point
		Dim P4 As System.Drawing.Point
		
		ReDim Kaku4Int(3)
		ReDim Cp3(3)
		
		StIpoint = New System.Drawing.Point() {New System.Drawing.Point(-3000, -3000), New System.Drawing.Point(-1000, -3000), New System.Drawing.Point(-2500, -500)}
		
		'ポインタ設定(文字列用)
		Dim sf As New System.Drawing.StringFormat
		Dim Sizef As SizeF
		Dim CornerpointX, CornerpointY As Single
		' From here on, any runtime error makes execution continue at the next statement, so a bad
		' record or a failed font creation skips that step instead of aborting the page, and the
		' final Dispose calls still run.
		On Error Resume Next
		
		'ソリッドコーナーポイントが無い場合はスルー
		If SharedState.LineCount <> 0 And SharedState.Kaku4Count <> 0 Then
			' Shapes are numbered 1 to Kaku4Count, and each pass rescans all LineCount records for
			' the rows of shape KN, so the work grows with shape count times record count.
			For KN = 1 To SharedState.Kaku4Count
				' p03 counts the matching rows found so far for this shape; it is reset for each
				' shape so that the fourth row of every shape triggers drawing.
				p03 = 0
				For p02 = 1 To SharedState.LineCount
					
					' A row belongs to this shape when column 9 holds the shape number, column 8
					' the current section, column 0 is 2 and column 11 is zero; rows with a
					' nonzero column 11 are left to the polygon pass below.
					If SharedState.CadData(p02, 9) = KN And SharedState.CadData(p02, 8) = _sectionIndex And SharedState.CadData(p02, 0) = 2 And SharedState.CadData(p02, 11) = 0 Then
						p03 = p03 + 1
						
						' The first row seeds the bounding box in SharedState.WCoordX1..Y2, with
						' its endpoints ordered so that X1<=X2 and Y1<=Y2; rows two to four only
						' widen it.
						If (p03 = 1) Then
							If (SharedState.CadData(p02, 1) <= SharedState.CadData(p02, 3)) Then
								SharedState.WCoordX1 = SharedState.CadData(p02, 1)
								SharedState.WCoordX2 = SharedState.CadData(p02, 3)
							Else
								SharedState.WCoordX2 = SharedState.CadData(p02, 1)
								SharedState.WCoordX1 = SharedState.CadData(p02, 3)
							End If
							If (SharedState.CadData(p02, 2) <= SharedState.CadData(p02, 4)) Then
								SharedState.WCoordY1 = SharedState.CadData(p02, 2)
								SharedState.WCoordY2 = SharedState.CadData(p02, 4)
							Else
								SharedState.WCoordY2 = SharedState.CadData(p02, 2)
								SharedState.WCoordY1 = SharedState.CadData(p02, 4)
							End If
						ElseIf (p03 = 2 Or p03 = 3 Or p03 = 4) Then 
							If (SharedState.CadData(p02, 1) <= SharedState.CadData(p02, 3)) Then
								If (SharedState.WCoordX1 > SharedState.CadData(p02, 1)) Then SharedState.WCoordX1 = SharedState.CadData(p02, 1)
								If (SharedState.WCoordX2 < SharedState.CadData(p02, 3)) Then SharedState.WCoordX2 = SharedState.CadData(p02, 3)
							Else
								If (SharedState.WCoordX1 > SharedState.CadData(p02, 3)) Then SharedState.WCoordX1 = SharedState.CadData(p02, 3)
								If (SharedState.WCoordX2 < SharedState.CadData(p02, 1)) Then SharedState.WCoordX2 = SharedState.CadData(p02, 1)
							End If
							If (SharedState.CadData(p02, 2) <= SharedState.CadData(p02, 4)) Then
								If (SharedState.WCoordY1 > SharedState.CadData(p02, 2)) Then SharedState.WCoordY1 = SharedState.CadData(p02, 2)
								If (SharedState.WCoordY2 < SharedState.CadData(p02, 4)) Then SharedState.WCoordY2 = SharedState.CadData(p02, 4)
								
							Else
								If (SharedState.WCoordY1 > SharedState.CadData(p02, 4)) Then SharedState.WCoordY1 = SharedState.CadData(p02, 4)
								If (SharedState.WCoordY2 < SharedState.CadData(p02, 2)) Then SharedState.WCoordY2 = SharedState.CadData(p02, 2)
							End If
						End If
						
						' Drawing happens only on the fourth matching row, and a fifth or later
						' row neither widens the box nor draws again. Example: lines spanning x
						' 100..1100 and y 200..700 give a Rect at (100,200) that is 1000 wide and
						' 500 high.
						If (p03 = 4) Then
							Rect.X = Int(Val(SharedState.WCoordX1))
							Rect.Y = Int(Val(SharedState.WCoordY1))
							Rect.Width = Int(System.Math.Abs(Val(SharedState.WCoordX1) - Val(SharedState.WCoordX2)))
							Rect.Height = Int(System.Math.Abs(Val(SharedState.WCoordY1) - Val(SharedState.WCoordY2)))
							
							
							' The white fill blanks whatever lies under the room unless grid
							' printing is selected, in which case the grid stays visible.
							brush.Dispose()
							brush = New SolidBrush(Color.White)
							If SharedState.GRIDinsatuCHK = False Then
								g.FillRectangle(brush, Rect)
							End If
							If Checkカラー印刷.Checked = True Then
								' The hatch is laid over the white fill only when this row's label
								' equals the balcony label and BalconyPrintChk is off; the label
								' compared is the one on the fourth row.
								If SharedState.CadData(p02, 5) = Messages.BalconyLabel And SharedState.BalconyPrintChk = False Then
									hatch_brush.Dispose()
									hatch_brush = New System.Drawing.Drawing2D.HatchBrush(System.Drawing.Drawing2D.HatchStyle.ForwardDiagonal, Color.Black, Color.White)
									g.FillRectangle(hatch_brush, Rect)
								End If
								
								' The brush is left in the outline colour, so the label drawn
								' below has the same colour as the border.
								brush.Dispose()
								brush = New SolidBrush(ColorTranslator.FromOle(RGB(51, 0, 204)))
								Pen_Renamed.Dispose()
								Pen_Renamed = New Pen(ColorTranslator.FromOle(RGB(51, 0, 204))) 'を生成 
								Pen_Renamed.Width = 20
								g.DrawRectangle(Pen_Renamed, Rect)
							Else
								If SharedState.CadData(p02, 5) = Messages.BalconyLabel And SharedState.BalconyPrintChk = False Then
									hatch_brush.Dispose()
									hatch_brush = New System.Drawing.Drawing2D.HatchBrush(System.Drawing.Drawing2D.HatchStyle.ForwardDiagonal, Color.Black, Color.White)
									g.FillRectangle(hatch_brush, Rect)
								End If
								
								brush.Dispose()
								brush = New SolidBrush(Color.Black)
								Pen_Renamed.Dispose()
								Pen_Renamed = New Pen(Brushes.Black) 'を生成 
								Pen_Renamed.Width = 20
								g.DrawRectangle(Pen_Renamed, Rect)
							End If
							
							
							' The label size shrinks as _scale grows. With _scale 3 it is 800/4 =
							' 200, and in layout mode 1.4 it becomes Fix(200/1.4) = 142.
							SisesenFnt = 800 / (1 + _scale)
							If _layoutMode = 1.4 Then
								SisesenFnt = Fix(SisesenFnt / 1.4)
							End If
							fnt.Dispose()
							
							
							If SharedState.InsatuFont = Messages.MSGOTHIC Then
								fnt = New Font(Messages.MSGothicFnt, SisesenFnt, FontStyle.Regular)
							Else
								fnt = New Font(Messages.MSMinchoFnt, SisesenFnt, FontStyle.Regular)
							End If
							
							' A value of 1 in column 14 suppresses the label. The Y axis is
							' flipped for the text and flipped back afterwards; the two
							' ScaleTransform calls must stay paired, or every later shape would be
							' drawn mirrored.
							If SharedState.CadData(p02, 14) <> 1 Then
								g.ScaleTransform(1, -1)
								_currentText = SharedState.CadData(p02, 5)
								Sizef = g.MeasureString(_currentText, fnt, 2000, sf)
								' The label is centred on the box by subtracting half the measured
								' text size from the box centre, and Y is negated so that it
								' addresses the same point on the flipped axis.
								CornerpointX = Int((Val(SharedState.WCoordX1) + Val(SharedState.WCoordX2)) / 2) - Sizef.Width / 2
								CornerpointY = -Int((Val(SharedState.WCoordY1) + Val(SharedState.WCoordY2)) / 2) - Sizef.Height / 2
								g.DrawString(_currentText, fnt, brush, CornerpointX, CornerpointY)
								g.ScaleTransform(1, -1)
							End If
						End If
					End If
				Next 
			Next 
			
			
			'文字列表示確認処理
			For KN = 1 To SharedState.Kaku4Count
				p03 = 0
				For p02 = 1 To SharedState.LineCount
					
					' This uses the same row selection as the first pass, but for a nonzero column
					' 11. Each row contributes only its start point (columns 1 and 2), so the
					' order of the four rows sets the polygon's corner order.
					If SharedState.CadData(p02, 9) = KN And SharedState.CadData(p02, 8) = _sectionIndex And SharedState.CadData(p02, 0) = 2 And SharedState.CadData(p02, 11) <> 0 Then
						p03 = p03 + 1
						
						If (p03 = 1) Then
							_xCoords(0) = SharedState.CadData(p02, 1)
							_yCoords(0) = SharedState.CadData(p02, 2)
							
							' Slot 4 keeps a closing copy of the first corner, but this method
							' draws only slots 0 to 3.
							_xCoords(4) = SharedState.CadData(p02, 1)
							_yCoords(4) = SharedState.CadData(p02, 2)
							
							CornerCoords(0, 0) = SharedState.CadData(p02, 1)
							CornerCoords(0, 1) = SharedState.CadData(p02, 2)
						ElseIf (p03 = 2) Then 
							_xCoords(1) = SharedState.CadData(p02, 1)
							_yCoords(1) = SharedState.CadData(p02, 2)
							
							CornerCoords(1, 0) = SharedState.CadData(p02, 1)
							CornerCoords(1, 1) = SharedState.CadData(p02, 2)
						ElseIf (p03 = 3) Then 
							_xCoords(2) = SharedState.CadData(p02, 1)
							_yCoords(2) = SharedState.CadData(p02, 2)
							
							CornerCoords(2, 0) = SharedState.CadData(p02, 1)
							CornerCoords(2, 1) = SharedState.CadData(p02, 2)
						Else
							' The enclosing Else runs for the fourth and every later matching row.
							' Only the fourth row stores a corner, so any further row draws the
							' same polygon again with its own label.
							If (p03 = 4) Then
								_xCoords(3) = SharedState.CadData(p02, 1)
								_yCoords(3) = SharedState.CadData(p02, 2)
								
								CornerCoords(3, 0) = SharedState.CadData(p02, 1)
								CornerCoords(3, 1) = SharedState.CadData(p02, 2)
							End If
							
							' Corners are truncated to whole units before they are turned into
							' Points.
							For Ct = 0 To 3
								Kaku4Int(Ct) = Int(Val(_xCoords(Ct)))
								Cp3(Ct) = Int(Val(_yCoords(Ct)))
							Next 
							
							
							' Each brush and pen is disposed before it is replaced, so only one of
							' each stays alive. The fill is white in both colour modes; only the
							' outline colour differs.
							brush.Dispose()
							Pen_Renamed.Dispose()
							If Checkカラー印刷.Checked = True Then
								brush = New SolidBrush(Color.White)
								Pen_Renamed = New Pen(ColorTranslator.FromOle(RGB(51, 0, 204))) 'を生成 
							Else
								
								brush = New SolidBrush(Color.White)
								Pen_Renamed = New Pen(Brushes.Black) 'を生成 
							End If
							
							Pen_Renamed.Width = 20 '20
							Pen_Renamed.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
							P1 = New Point(CType(Kaku4Int(0), Integer), CType(Cp3(0), Integer))
							P2 = New Point(CType(Kaku4Int(1), Integer), CType(Cp3(1), Integer))
							P3 = New Point(CType(Kaku4Int(2), Integer), CType(Cp3(2), Integer))
							P4 = New Point(CType(Kaku4Int(3), Integer), CType(Cp3(3), Integer))
							StIpoint = New System.Drawing.Point() {P1, P2, P3, P4}
							
							If SharedState.GRIDinsatuCHK = False Then
								g.FillPolygon(brush, StIpoint)
							End If
							
							If SharedState.CadData(p02, 5) = Messages.BalconyLabel And SharedState.BalconyPrintChk = False Then
								hatch_brush.Dispose()
								hatch_brush = New System.Drawing.Drawing2D.HatchBrush(System.Drawing.Drawing2D.HatchStyle.ForwardDiagonal, Color.Black, Color.White)
								g.FillPolygon(hatch_brush, StIpoint)
							End If
							
							g.DrawPolygon(Pen_Renamed, StIpoint)
							
							
							
							brush.Dispose()
							Pen_Renamed.Dispose()
							If Checkカラー印刷.Checked = True Then
								brush = New SolidBrush(ColorTranslator.FromOle(RGB(51, 0, 204)))
								Pen_Renamed = New Pen(ColorTranslator.FromOle(RGB(51, 0, 204)))
							Else
								brush = New SolidBrush(Color.Black)
								Pen_Renamed = New Pen(Brushes.Black)
							End If
							
							
							SisesenFnt = 800 / (1 + _scale)
							If _layoutMode = 1.4 Then
								SisesenFnt = Fix(SisesenFnt / 1.4)
							End If
							
							
							fnt.Dispose()
							If SharedState.InsatuFont = Messages.MSGOTHIC Then
								fnt = New Font(Messages.MSGothicFnt, SisesenFnt, FontStyle.Regular)
							Else
								fnt = New Font(Messages.MSMinchoFnt, SisesenFnt, FontStyle.Regular)
							End If
							
							If SharedState.CadData(p02, 14) <> 1 Then
								g.ScaleTransform(1, -1)
								_currentText = SharedState.CadData(p02, 5)
								Sizef = g.MeasureString(_currentText, fnt, 2000, sf)
								' The label is centred on the midpoint of the diagonal from corner
								' 0 to corner 2; for example, corners (0,0) and (1000,500) put it
								' at (500,250) before half the text size is subtracted.
								CornerpointX = Int((Val(CornerCoords(0, 0)) + Val(CornerCoords(2, 0))) / 2) - Sizef.Width / 2
								CornerpointY = -Int((Val(CornerCoords(0, 1)) + Val(CornerCoords(2, 1))) / 2) - Sizef.Height / 2
								g.DrawString(_currentText, fnt, brush, CornerpointX, CornerpointY)
								g.ScaleTransform(1, -1)
							End If
							
						End If
					End If
				Next 
			Next 
			
		End If

		' The triangle pass runs only when both records and triangles exist. It does not check
		' column 11, so every type 5 row of the shape in this section counts.
		If SharedState.LineCount > 0 And SharedState.Kaku3Count > 0 Then
			'三角文字列表示確認処理
			
			For KN = 1 To SharedState.Kaku3Count
				p03 = 0
				For p02 = 1 To SharedState.LineCount
					
					If SharedState.CadData(p02, 9) = KN And SharedState.CadData(p02, 8) = _sectionIndex And SharedState.CadData(p02, 0) = 5 Then
						p03 = p03 + 1
						
						If (p03 = 1) Then
							_xCoords(0) = SharedState.CadData(p02, 1)
							_yCoords(0) = SharedState.CadData(p02, 2)
							_xCoords(3) = SharedState.CadData(p02, 1)
							_yCoords(3) = SharedState.CadData(p02, 2)
							
							' Every matching triangle row gets column 7 set to 7 and column 10 set
							' to 8, so this print routine changes the shared CadData it reads.
							SharedState.CadData(p02, 7) = 7
							SharedState.CadData(p02, 10) = 8
						ElseIf (p03 = 2) Then 
							_xCoords(1) = SharedState.CadData(p02, 1)
							_yCoords(1) = SharedState.CadData(p02, 2)
							
							SharedState.CadData(p02, 7) = 7
							SharedState.CadData(p02, 10) = 8
						Else
							' The enclosing Else covers the third and all later rows, but only the
							' third stores a corner. SitumeiHyoji takes column 14 of the current
							' row and decides below whether the label is printed.
							If (p03 = 3) Then
								_xCoords(2) = SharedState.CadData(p02, 1)
								_yCoords(2) = SharedState.CadData(p02, 2)
							End If
							SharedState.CadData(p02, 7) = 7
							SharedState.CadData(p02, 10) = 8
							
							_currentText = SharedState.CadData(p02, 5)
							SharedState.SitumeiHyoji = SharedState.CadData(p02, 14)
							
							
							For Ct = 0 To 2
								Kaku4Int(Ct) = Int(Val(_xCoords(Ct)))
								Cp3(Ct) = Int(Val(_yCoords(Ct)))
							Next 
							
							brush.Dispose()
							Pen_Renamed.Dispose()
							If Checkカラー印刷.Checked = True Then
								brush = New SolidBrush(Color.White)
								Pen_Renamed = New Pen(ColorTranslator.FromOle(RGB(51, 0, 204))) 'を生成 
							Else
								
								brush = New SolidBrush(Color.White)
								Pen_Renamed = New Pen(Brushes.Black) 'を生成 
							End If
							
							
							Pen_Renamed.Width = 20 '20
							Pen_Renamed.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
							P1 = New Point(CType(Kaku4Int(0), Integer), CType(Cp3(0), Integer))
							P2 = New Point(CType(Kaku4Int(1), Integer), CType(Cp3(1), Integer))
							P3 = New Point(CType(Kaku4Int(2), Integer), CType(Cp3(2), Integer))
							StIpoint = New System.Drawing.Point() {P1, P2, P3}
							
							If SharedState.GRIDinsatuCHK = False Then
								g.FillPolygon(brush, StIpoint)
							End If
							
							If SharedState.CadData(p02, 5) = Messages.BalconyLabel And SharedState.BalconyPrintChk = False Then
								hatch_brush.Dispose()
								hatch_brush = New System.Drawing.Drawing2D.HatchBrush(System.Drawing.Drawing2D.HatchStyle.ForwardDiagonal, Color.Black, Color.White)
								g.FillPolygon(hatch_brush, StIpoint)
							End If
							
							g.DrawPolygon(Pen_Renamed, StIpoint)
							
							
							brush.Dispose()
							Pen_Renamed.Dispose()
							If Checkカラー印刷.Checked = True Then
								brush = New SolidBrush(ColorTranslator.FromOle(RGB(51, 0, 204)))
								Pen_Renamed = New Pen(ColorTranslator.FromOle(RGB(51, 0, 204)))
							Else
								brush = New SolidBrush(Color.Black)
								Pen_Renamed = New Pen(Brushes.Black)
							End If
							
							
							SisesenFnt = 800 / (1 + _scale)
							If _layoutMode = 1.4 Then
								SisesenFnt = Fix(SisesenFnt / 1.4)
							End If
							
							
							fnt.Dispose()
							If SharedState.InsatuFont = Messages.MSGOTHIC Then
								fnt = New Font(Messages.MSGothicFnt, SisesenFnt, FontStyle.Regular)
							Else
								fnt = New Font(Messages.MSMinchoFnt, SisesenFnt, FontStyle.Regular)
							End If
							
							If SharedState.SitumeiHyoji <> 1 Then
								g.ScaleTransform(1, -1)
								_currentText = SharedState.CadData(p02, 5)
								Sizef = g.MeasureString(_currentText, fnt, 2000, sf)
								' The label sits on the centroid of the three corners; for
								' example, (0,0), (900,0) and (0,600) give (300,200) before half
								' the text size is subtracted.
								CornerpointX = Int((Val(_xCoords(0)) + Val(_xCoords(1)) + Val(_xCoords(2))) / 3) - Sizef.Width / 2
								CornerpointY = -Int((Val(_yCoords(0)) + Val(_yCoords(1)) + Val(_yCoords(2))) / 3) - Sizef.Height / 2
								g.DrawString(_currentText, fnt, brush, CornerpointX, CornerpointY)
								g.ScaleTransform(1, -1)
							End If
							
						End If
					End If
				Next 
			Next 
			
		End If
		
		' These calls release the last pen, brushes, font and string format. Every earlier
		' replacement disposed the object it replaced, so these are the only ones still alive.
		Pen_Renamed.Dispose()
		brush.Dispose()
		hatch_brush.Dispose()
		fnt.Dispose()
		sf.Dispose()
	End Sub
	
End Class
End Namespace
