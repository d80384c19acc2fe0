' Builds a fixed-layout inspection checklist as a bitmap and shows it in PictureBox1. It first
' scans SharedState.CadData and turns each row's code in column 0, and for some codes the type
' text in column 5, into presence flags. It then draws a title and a ruled three-column table with
' a running y cursor `top`. Each table row shows a category label, an item label, and a marker in
' the right column when that row's flag or a SharedState count is set. Option Strict Off is
' required because `top`, `yPos` and `yPos1` are Object values that are used in late-bound
' arithmetic and passed to DrawLine.
Option Strict Off
Option Explicit On

Imports StructuralCalc

Namespace TaiChk6
Partial Public Class SetugoKekka
	Inherits System.Windows.Forms.Form
	
	Private Sub DrawInspectionSheet()
		Dim bm As Bitmap
		Dim gr As Graphics
		Dim MojiFont As Font
		Dim sizeMoji As SizeF
		Dim strMoji As String = ""
		Dim strGyo1 As String = ""
		Dim strGyo2 As String = ""
		
		' Presence flags indexed by category. Any one matching CadData row sets a flag, and later
		' rows can never clear it, so duplicate rows change nothing. The drawing below reads only
		' indices 0 to 14.
		Dim blnKomaUmu(40) As Boolean
		Dim sf As StringFormat
		
		' Any runtime error skips to the next statement instead of leaving the method, so drawing
		' carries on past a failed step.
		On Error Resume Next
		
		' Messages.TatePrintFont supplies the font family name for every font in this method.
		MojiFont = New Font(Messages.TatePrintFont, 9, FontStyle.Regular)
		sf = New StringFormat
		
		Dim intI As Integer
		
		' Every slot starts False, so a row of the sheet stays blank unless some CadData row sets
		' its flag.
		For intI = 0 To 40
			blnKomaUmu(intI) = False
		Next 
		' CadData rows are read from 1 to LineCount, so row 0 is never scanned. Example: a row
		' with code 2 and column 5 equal to Messages.Type24H sets flags 1 and 13.
		For intI = 1 To SharedState.LineCount
			If SharedState.CadData(intI, 0) = 1 Then
				blnKomaUmu(0) = True
			ElseIf SharedState.CadData(intI, 0) = 2 Then
				blnKomaUmu(1) = True
				If SharedState.CadData(intI, 5) = Messages.Sokuji Then
					blnKomaUmu(11) = True
				ElseIf SharedState.CadData(intI, 5) = Messages.Anchor Or _
					SharedState.CadData(intI, 5) = Messages.TypeH1 Or _
					SharedState.CadData(intI, 5) = Messages.TypeH2 Or _
					SharedState.CadData(intI, 5) = Messages.TypeH3 Or _
					SharedState.CadData(intI, 5) = Messages.TypeH4 Or _
					SharedState.CadData(intI, 5) = Messages.TypeH5 Then 
					blnKomaUmu(12) = True
				ElseIf SharedState.CadData(intI, 5) = Messages.Type20H Or _
					SharedState.CadData(intI, 5) = Messages.Type24H Then 
					blnKomaUmu(13) = True
				ElseIf SharedState.CadData(intI, 5) = Messages.TypeH8 Then
					blnKomaUmu(14) = True
				End If
			ElseIf SharedState.CadData(intI, 0) = 5 Then
				blnKomaUmu(2) = True
				If SharedState.CadData(intI, 5) = Messages.Sokuji Then
					blnKomaUmu(11) = True
				ElseIf SharedState.CadData(intI, 5) = Messages.Anchor Or _
					SharedState.CadData(intI, 5) = Messages.TypeH1 Or _
					SharedState.CadData(intI, 5) = Messages.TypeH2 Or _
					SharedState.CadData(intI, 5) = Messages.TypeH3 Or _
					SharedState.CadData(intI, 5) = Messages.TypeH4 Or _
					SharedState.CadData(intI, 5) = Messages.TypeH5 Then 
					blnKomaUmu(12) = True
				ElseIf SharedState.CadData(intI, 5) = Messages.Type20H Or _
					SharedState.CadData(intI, 5) = Messages.Type24H Then 
					blnKomaUmu(13) = True
				ElseIf SharedState.CadData(intI, 5) = Messages.TypeH8 Then
					blnKomaUmu(14) = True
				End If
			ElseIf SharedState.CadData(intI, 0) = 10 Then
				blnKomaUmu(3) = True
			ElseIf SharedState.CadData(intI, 0) = 11 Then
				blnKomaUmu(10) = True
			ElseIf SharedState.CadData(intI, 0) = 4 Then
				blnKomaUmu(4) = True
			ElseIf SharedState.CadData(intI, 0) = 200 Then
				blnKomaUmu(5) = True
			ElseIf SharedState.CadData(intI, 0) = 6 Then
				blnKomaUmu(6) = True
			ElseIf SharedState.CadData(intI, 0) = 8 Then
				blnKomaUmu(7) = True
			ElseIf SharedState.CadData(intI, 0) = 9 Then
				blnKomaUmu(8) = True
			ElseIf SharedState.CadData(intI, 0) = 7 Then
				blnKomaUmu(9) = True
			ElseIf SharedState.CadData(intI, 0) = 21 Then
				blnKomaUmu(20) = True
				If SharedState.CadData(intI, 5) = Messages.Sokuji Then
					blnKomaUmu(31) = True
				Else
					blnKomaUmu(32) = True
				End If
			ElseIf SharedState.CadData(intI, 0) = 51 Then
				blnKomaUmu(21) = True
				If SharedState.CadData(intI, 5) = Messages.Sokuji Then
					blnKomaUmu(31) = True
				Else
					blnKomaUmu(32) = True
				End If
			ElseIf SharedState.CadData(intI, 0) = 41 Then
				blnKomaUmu(22) = True
			ElseIf SharedState.CadData(intI, 0) = 12 Then
				blnKomaUmu(23) = True
			ElseIf SharedState.CadData(intI, 0) = 13 Then
				blnKomaUmu(24) = True
			ElseIf SharedState.CadData(intI, 0) = 14 Then
				blnKomaUmu(25) = True
			End If
		Next 
		
		' The width of 554 matches the frame drawn from x 10 to 544, whose centre is 277. The
		' height of 2660 is a generous canvas; the box is shrunk to the drawn content at the end.
		PictureBox1.Width = 554
		PictureBox1.Height = 2660
		
		PictureBox1.Left = 0
		PictureBox1.Top = 0
		
		If PictureBox1.Width < 10 Then Exit Sub
		If PictureBox1.Height < 10 Then Exit Sub
		
		bm = New Bitmap(PictureBox1.Width, PictureBox1.Height)
		' The old image is detached from the box before it is disposed, so PictureBox1 never holds
		' a disposed image.
		Dim oldImage As Image = PictureBox1.Image
		PictureBox1.Image = bm
		If oldImage IsNot Nothing Then oldImage.Dispose()
		gr = Graphics.FromImage(PictureBox1.Image)
		gr.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAliasGridFit
		
		' The vertical cursor starts at 20. Each text row is centred on `top`, and the steps
		' between rows set the spacing.
		Dim top As Object
		top = 20
		
		strMoji = Messages.KoujiText6
		' The fonts are disposed before they are replaced. The title uses 12-point bold, and the
		' rest of the sheet reuses one 9-point regular font.
		MojiFont.Dispose()
		MojiFont = New Font(Messages.TatePrintFont, 12, FontStyle.Bold)
		sizeMoji = gr.MeasureString(strMoji, MojiFont, 1000, sf)
		Dim p1 As Single
		Dim p2 As Single
		' Subtracting half the measured width and height centres the text on (277, top). Example:
		' a width of 180 gives p1 = 277 - 90 = 187.
		p1 = 277 - Int(sizeMoji.Width / 2)
		p2 = top - Int(sizeMoji.Height / 2)
		gr.DrawString(strMoji, MojiFont, Brushes.Blue, p1, p2)
		
		top = top + 20
		
		Dim yPos As Object
		' The y of the first rule is kept so the outer vertical borders can start there, just
		' below the title.
		yPos = top
		gr.DrawLine(Pens.Black, 10, top, 544, top)
		
		top = top + 14
		
		strMoji = Messages.SetugoKoumoku
		MojiFont.Dispose()
		MojiFont = New Font(Messages.TatePrintFont, 9, FontStyle.Regular)
		sizeMoji = gr.MeasureString(strMoji, MojiFont, 1000, sf)
		p1 = 277 - Int(sizeMoji.Width / 2)
		p2 = top - Int(sizeMoji.Height / 2)
		gr.DrawString(strMoji, MojiFont, Brushes.Black, p1, p2)
		
		top = top + 14
		
		Dim yPos1 As Object
		' The y of the second rule is kept so the inner column dividers start below the full-width
		' heading band.
		yPos1 = top
		
		gr.DrawLine(Pens.Black, 10, top, 544, top)
		
		top = top + 14
		
		' Column headings are centred at x 110, 310 and 477. Data rows later left-align their item
		' labels at 244.
		strMoji = Messages.SetugoHandan
		sizeMoji = gr.MeasureString(strMoji, MojiFont, 1000, sf)
		p1 = 110 - Int(sizeMoji.Width / 2)
		p2 = top - Int(sizeMoji.Height / 2)
		gr.DrawString(strMoji, MojiFont, Brushes.Black, p1, p2)
		
		strMoji = Messages.SetugoMemo
		sizeMoji = gr.MeasureString(strMoji, MojiFont, 1000, sf)
		p1 = 310 - Int(sizeMoji.Width / 2)
		p2 = top - Int(sizeMoji.Height / 2)
		gr.DrawString(strMoji, MojiFont, Brushes.Black, p1, p2)
		
		strMoji = Messages.SetugoSyasin
		sizeMoji = gr.MeasureString(strMoji, MojiFont, 1000, sf)
		p1 = 477 - Int(sizeMoji.Width / 2)
		p2 = top - Int(sizeMoji.Height / 2)
		gr.DrawString(strMoji, MojiFont, Brushes.Black, p1, p2)
		
		top = top + 14
		gr.DrawLine(Pens.Black, 10, top, 544, top)
		top = top + 14
		
		' Each data row puts its category label centred at 110, but only on the first row of a
		' group. The item label starts at 244 and the marker is centred at 477. SetugoDP fills
		' both the category and item columns here.
		strMoji = Messages.SetugoDP
		sizeMoji = gr.MeasureString(strMoji, MojiFont, 1000, sf)
		p1 = 110 - Int(sizeMoji.Width / 2)
		p2 = top - Int(sizeMoji.Height / 2)
		gr.DrawString(strMoji, MojiFont, Brushes.Black, p1, p2)
		
		strMoji = Messages.SetugoDP
		sizeMoji = gr.MeasureString(strMoji, MojiFont, 1000, sf)
		p1 = 244
		p2 = top - Int(sizeMoji.Height / 2)
		gr.DrawString(strMoji, MojiFont, Brushes.Black, p1, p2)
		
		' When the flag is off, an empty string is measured and drawn. Nothing appears, but the
		' spacing that follows stays the same, so the layout never depends on the data.
		If blnKomaUmu(0) Then
			strMoji = Messages.SetugoAri
		Else
			strMoji = ""
		End If
		sizeMoji = gr.MeasureString(strMoji, MojiFont, 1000, sf)
		p1 = 477 - Int(sizeMoji.Width / 2)
		p2 = top - Int(sizeMoji.Height / 2)
		gr.DrawString(strMoji, MojiFont, Brushes.Black, p1, p2)
		top = top + 14
		gr.DrawLine(Pens.Black, 10, top, 544, top)
		
		top = top + 14
		
		strMoji = Messages.SetugoHoteTyou
		sizeMoji = gr.MeasureString(strMoji, MojiFont, 1000, sf)
		p1 = 110 - Int(sizeMoji.Width / 2)
		p2 = top - Int(sizeMoji.Height / 2)
		gr.DrawString(strMoji, MojiFont, Brushes.Black, p1, p2)
		
		strMoji = Messages.SimbiHoteTyou
		sizeMoji = gr.MeasureString(strMoji, MojiFont, 1000, sf)
		p1 = 244
		p2 = top - Int(sizeMoji.Height / 2)
		gr.DrawString(strMoji, MojiFont, Brushes.Black, p1, p2)
		
		If blnKomaUmu(1) Then
			strMoji = Messages.SetugoAri
		Else
			strMoji = ""
		End If
		sizeMoji = gr.MeasureString(strMoji, MojiFont, 1000, sf)
		p1 = 477 - Int(sizeMoji.Width / 2)
		p2 = top - Int(sizeMoji.Height / 2)
		gr.DrawString(strMoji, MojiFont, Brushes.Black, p1, p2)
		' Rows inside a group step by 20. Between groups the cursor steps 14, a rule is drawn,
		' then it steps 14 again.
		top = top + 20
		
		strMoji = Messages.SetugoHoteKanni
		sizeMoji = gr.MeasureString(strMoji, MojiFont, 1000, sf)
		p1 = 244
		p2 = top - Int(sizeMoji.Height / 2)
		gr.DrawString(strMoji, MojiFont, Brushes.Black, p1, p2)
		
		If blnKomaUmu(2) Then
			strMoji = Messages.SetugoAri
		Else
			strMoji = ""
		End If
		sizeMoji = gr.MeasureString(strMoji, MojiFont, 1000, sf)
		p1 = 477 - Int(sizeMoji.Width / 2)
		p2 = top - Int(sizeMoji.Height / 2)
		gr.DrawString(strMoji, MojiFont, Brushes.Black, p1, p2)
		top = top + 20
		
		' The item labels in these four rows are the same Messages values the scan compares
		' against column 5. The Anchor row also covers TypeH1 to TypeH5, and the Type20H row also
		' covers Type24H.
		strMoji = Messages.Sokuji
		sizeMoji = gr.MeasureString(strMoji, MojiFont, 1000, sf)
		p1 = 244
		p2 = top - Int(sizeMoji.Height / 2)
		gr.DrawString(strMoji, MojiFont, Brushes.Black, p1, p2)
		
		' These sub-type rows mark with SetugoAri2, while the other rows use SetugoAri.
		If blnKomaUmu(11) Then
			strMoji = Messages.SetugoAri2
		Else
			strMoji = ""
		End If
		sizeMoji = gr.MeasureString(strMoji, MojiFont, 1000, sf)
		p1 = 477 - Int(sizeMoji.Width / 2)
		p2 = top - Int(sizeMoji.Height / 2)
		gr.DrawString(strMoji, MojiFont, Brushes.Black, p1, p2)
		top = top + 20
		
		strMoji = Messages.Anchor
		sizeMoji = gr.MeasureString(strMoji, MojiFont, 1000, sf)
		p1 = 244
		p2 = top - Int(sizeMoji.Height / 2)
		gr.DrawString(strMoji, MojiFont, Brushes.Black, p1, p2)
		
		If blnKomaUmu(12) Then
			strMoji = Messages.SetugoAri2
		Else
			strMoji = ""
		End If
		sizeMoji = gr.MeasureString(strMoji, MojiFont, 1000, sf)
		p1 = 477 - Int(sizeMoji.Width / 2)
		p2 = top - Int(sizeMoji.Height / 2)
		gr.DrawString(strMoji, MojiFont, Brushes.Black, p1, p2)
		top = top + 20
		
		strMoji = Messages.Type20H
		sizeMoji = gr.MeasureString(strMoji, MojiFont, 1000, sf)
		p1 = 244
		p2 = top - Int(sizeMoji.Height / 2)
		gr.DrawString(strMoji, MojiFont, Brushes.Black, p1, p2)
		
		If blnKomaUmu(13) Then
			strMoji = Messages.SetugoAri2
		Else
			strMoji = ""
		End If
		sizeMoji = gr.MeasureString(strMoji, MojiFont, 1000, sf)
		p1 = 477 - Int(sizeMoji.Width / 2)
		p2 = top - Int(sizeMoji.Height / 2)
		gr.DrawString(strMoji, MojiFont, Brushes.Black, p1, p2)
		top = top + 20
		
		strMoji = Messages.TypeH8
		sizeMoji = gr.MeasureString(strMoji, MojiFont, 1000, sf)
		p1 = 244
		p2 = top - Int(sizeMoji.Height / 2)
		gr.DrawString(strMoji, MojiFont, Brushes.Black, p1, p2)
		
		If blnKomaUmu(14) Then
			strMoji = Messages.SetugoAri2
		Else
			strMoji = ""
		End If
		sizeMoji = gr.MeasureString(strMoji, MojiFont, 1000, sf)
		p1 = 477 - Int(sizeMoji.Width / 2)
		p2 = top - Int(sizeMoji.Height / 2)
		gr.DrawString(strMoji, MojiFont, Brushes.Black, p1, p2)
		top = top + 20
		
		strMoji = Messages.SetugoMizugaeri
		sizeMoji = gr.MeasureString(strMoji, MojiFont, 1000, sf)
		p1 = 244
		p2 = top - Int(sizeMoji.Height / 2)
		gr.DrawString(strMoji, MojiFont, Brushes.Black, p1, p2)
		
		' Flag 3 comes from code 10 and flag 10 from code 11, so the flag index does not follow
		' the code.
		If blnKomaUmu(3) Then
			strMoji = Messages.SetugoAri
		Else
			strMoji = ""
		End If
		sizeMoji = gr.MeasureString(strMoji, MojiFont, 1000, sf)
		p1 = 477 - Int(sizeMoji.Width / 2)
		p2 = top - Int(sizeMoji.Height / 2)
		gr.DrawString(strMoji, MojiFont, Brushes.Black, p1, p2)
		top = top + 20
		
		strMoji = Messages.SetugoHikae
		sizeMoji = gr.MeasureString(strMoji, MojiFont, 1000, sf)
		p1 = 244
		p2 = top - Int(sizeMoji.Height / 2)
		gr.DrawString(strMoji, MojiFont, Brushes.Black, p1, p2)
		
		If blnKomaUmu(10) Then
			strMoji = Messages.SetugoAri
		Else
			strMoji = ""
		End If
		sizeMoji = gr.MeasureString(strMoji, MojiFont, 1000, sf)
		p1 = 477 - Int(sizeMoji.Width / 2)
		p2 = top - Int(sizeMoji.Height / 2)
		gr.DrawString(strMoji, MojiFont, Brushes.Black, p1, p2)
		
		top = top + 14
		gr.DrawLine(Pens.Black, 10, top, 544, top)
		
		top = top + 14
		
		strMoji = Messages.SetugoTetutin
		sizeMoji = gr.MeasureString(strMoji, MojiFont, 1000, sf)
		p1 = 110 - Int(sizeMoji.Width / 2)
		p2 = top - Int(sizeMoji.Height / 2)
		gr.DrawString(strMoji, MojiFont, Brushes.Black, p1, p2)
		
		strMoji = Messages.SetugoSinge
		sizeMoji = gr.MeasureString(strMoji, MojiFont, 1000, sf)
		p1 = 244
		p2 = top - Int(sizeMoji.Height / 2)
		gr.DrawString(strMoji, MojiFont, Brushes.Black, p1, p2)
		
		' Flag 4 comes from code 4, and the next row's flag 5 comes from code 200.
		If blnKomaUmu(4) Then
			strMoji = Messages.SetugoAri
		Else
			strMoji = ""
		End If
		sizeMoji = gr.MeasureString(strMoji, MojiFont, 1000, sf)
		p1 = 477 - Int(sizeMoji.Width / 2)
		p2 = top - Int(sizeMoji.Height / 2)
		gr.DrawString(strMoji, MojiFont, Brushes.Black, p1, p2)
		top = top + 20
		
		strMoji = Messages.SetugoGokaku
		sizeMoji = gr.MeasureString(strMoji, MojiFont, 1000, sf)
		p1 = 244
		p2 = top - Int(sizeMoji.Height / 2)
		gr.DrawString(strMoji, MojiFont, Brushes.Black, p1, p2)
		
		If blnKomaUmu(5) Then
			strMoji = Messages.SetugoAri
		Else
			strMoji = ""
		End If
		sizeMoji = gr.MeasureString(strMoji, MojiFont, 1000, sf)
		p1 = 477 - Int(sizeMoji.Width / 2)
		p2 = top - Int(sizeMoji.Height / 2)
		gr.DrawString(strMoji, MojiFont, Brushes.Black, p1, p2)
		
		top = top + 14
		gr.DrawLine(Pens.Black, 10, top, 544, top)
		
		top = top + 14
		
		strMoji = Messages.SetugoTyoudomari
		sizeMoji = gr.MeasureString(strMoji, MojiFont, 1000, sf)
		p1 = 110 - Int(sizeMoji.Width / 2)
		p2 = top - Int(sizeMoji.Height / 2)
		gr.DrawString(strMoji, MojiFont, Brushes.Black, p1, p2)
		
		strMoji = Messages.SetugoKyoku
		sizeMoji = gr.MeasureString(strMoji, MojiFont, 1000, sf)
		p1 = 244
		p2 = top - Int(sizeMoji.Height / 2)
		gr.DrawString(strMoji, MojiFont, Brushes.Black, p1, p2)
		
		' Flags 6, 7 and 8 in this group come from codes 6, 8 and 9 respectively.
		If blnKomaUmu(6) Then
			strMoji = Messages.SetugoAri
		Else
			strMoji = ""
		End If
		sizeMoji = gr.MeasureString(strMoji, MojiFont, 1000, sf)
		p1 = 477 - Int(sizeMoji.Width / 2)
		p2 = top - Int(sizeMoji.Height / 2)
		gr.DrawString(strMoji, MojiFont, Brushes.Black, p1, p2)
		top = top + 20
		
		strMoji = Messages.SetugoNomikomi
		sizeMoji = gr.MeasureString(strMoji, MojiFont, 1000, sf)
		p1 = 244
		p2 = top - Int(sizeMoji.Height / 2)
		gr.DrawString(strMoji, MojiFont, Brushes.Black, p1, p2)
		
		If blnKomaUmu(7) Then
			strMoji = Messages.SetugoAri
		Else
			strMoji = ""
		End If
		sizeMoji = gr.MeasureString(strMoji, MojiFont, 1000, sf)
		p1 = 477 - Int(sizeMoji.Width / 2)
		p2 = top - Int(sizeMoji.Height / 2)
		gr.DrawString(strMoji, MojiFont, Brushes.Black, p1, p2)
		top = top + 20
		
		strMoji = Messages.SetugoDansa
		sizeMoji = gr.MeasureString(strMoji, MojiFont, 1000, sf)
		p1 = 244
		p2 = top - Int(sizeMoji.Height / 2)
		gr.DrawString(strMoji, MojiFont, Brushes.Black, p1, p2)
		
		If blnKomaUmu(8) Then
			strMoji = Messages.SetugoAri
		Else
			strMoji = ""
		End If
		sizeMoji = gr.MeasureString(strMoji, MojiFont, 1000, sf)
		p1 = 477 - Int(sizeMoji.Width / 2)
		p2 = top - Int(sizeMoji.Height / 2)
		gr.DrawString(strMoji, MojiFont, Brushes.Black, p1, p2)
		
		top = top + 14
		gr.DrawLine(Pens.Black, 10, top, 544, top)
		
		top = top + 14
		
		strMoji = Messages.SetugoMizukiri
		sizeMoji = gr.MeasureString(strMoji, MojiFont, 1000, sf)
		p1 = 110 - Int(sizeMoji.Width / 2)
		p2 = top - Int(sizeMoji.Height / 2)
		gr.DrawString(strMoji, MojiFont, Brushes.Black, p1, p2)
		
		strMoji = Messages.SetugoKyoku2
		sizeMoji = gr.MeasureString(strMoji, MojiFont, 1000, sf)
		p1 = 244
		p2 = top - Int(sizeMoji.Height / 2)
		gr.DrawString(strMoji, MojiFont, Brushes.Black, p1, p2)
		
		' Flag 9 comes from code 7.
		If blnKomaUmu(9) Then
			strMoji = Messages.SetugoAri
		Else
			strMoji = ""
		End If
		sizeMoji = gr.MeasureString(strMoji, MojiFont, 1000, sf)
		p1 = 477 - Int(sizeMoji.Width / 2)
		p2 = top - Int(sizeMoji.Height / 2)
		gr.DrawString(strMoji, MojiFont, Brushes.Black, p1, p2)
		
		top = top + 14
		gr.DrawLine(Pens.Black, 10, top, 544, top)
		
		top = top + 14
		
		strMoji = Messages.SetugoYukidome
		sizeMoji = gr.MeasureString(strMoji, MojiFont, 1000, sf)
		p1 = 110 - Int(sizeMoji.Width / 2)
		p2 = top - Int(sizeMoji.Height / 2)
		gr.DrawString(strMoji, MojiFont, Brushes.Black, p1, p2)
		
		strMoji = Messages.SetugoYSin
		sizeMoji = gr.MeasureString(strMoji, MojiFont, 1000, sf)
		p1 = 244
		p2 = top - Int(sizeMoji.Height / 2)
		gr.DrawString(strMoji, MojiFont, Brushes.Black, p1, p2)
		
		' This group does not use the CadData scan. A row is marked when the matching SharedState
		' count is positive, and a zero or negative count leaves it blank.
		If SharedState.YSinCount > 0 Then
			strMoji = Messages.SetugoAri
		Else
			strMoji = ""
		End If
		sizeMoji = gr.MeasureString(strMoji, MojiFont, 1000, sf)
		p1 = 477 - Int(sizeMoji.Width / 2)
		p2 = top - Int(sizeMoji.Height / 2)
		gr.DrawString(strMoji, MojiFont, Brushes.Black, p1, p2)
		top = top + 20
		
		strMoji = Messages.SetugoXSin
		sizeMoji = gr.MeasureString(strMoji, MojiFont, 1000, sf)
		p1 = 244
		p2 = top - Int(sizeMoji.Height / 2)
		gr.DrawString(strMoji, MojiFont, Brushes.Black, p1, p2)
		
		If SharedState.XSinCount > 0 Then
			strMoji = Messages.SetugoAri
		Else
			strMoji = ""
		End If
		sizeMoji = gr.MeasureString(strMoji, MojiFont, 1000, sf)
		p1 = 477 - Int(sizeMoji.Width / 2)
		p2 = top - Int(sizeMoji.Height / 2)
		gr.DrawString(strMoji, MojiFont, Brushes.Black, p1, p2)
		top = top + 20
		
		strMoji = Messages.SetugoNanameSin
		sizeMoji = gr.MeasureString(strMoji, MojiFont, 1000, sf)
		p1 = 244
		p2 = top - Int(sizeMoji.Height / 2)
		gr.DrawString(strMoji, MojiFont, Brushes.Black, p1, p2)
		
		If SharedState.NanameSinCount > 0 Then
			strMoji = Messages.SetugoAri
		Else
			strMoji = ""
		End If
		sizeMoji = gr.MeasureString(strMoji, MojiFont, 1000, sf)
		p1 = 477 - Int(sizeMoji.Width / 2)
		p2 = top - Int(sizeMoji.Height / 2)
		gr.DrawString(strMoji, MojiFont, Brushes.Black, p1, p2)
		
		top = top + 14
		gr.DrawLine(Pens.Black, 10, top, 544, top)
		
		' The outer borders at x 10 and 544 run from the rule under the title, while the dividers
		' at 210 and 410 start below the heading row, so the headings span the full width.
		gr.DrawLine(Pens.Black, 10, yPos, 10, top)
		gr.DrawLine(Pens.Black, 210, yPos1, 210, top)
		gr.DrawLine(Pens.Black, 410, yPos1, 410, top)
		gr.DrawLine(Pens.Black, 544, yPos, 544, top)
		
		' The fixed layout always ends with `top` at 504, so the box becomes 524 tall. The
		' 2660-high bitmap stays attached, and only its top part is visible.
		PictureBox1.Height = top + 20
		' The drawing objects created here are released, while the bitmap stays alive as
		' PictureBox1.Image.
		gr.Dispose()
		MojiFont.Dispose()
		sf.Dispose()
		
	End Sub
End Class
End Namespace
