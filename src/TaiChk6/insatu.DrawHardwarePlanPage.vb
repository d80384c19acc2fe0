' Draws one printed page onto a Graphics in millimetres: a small version header, a line chosen by
' SharedState.SindanNaiyoChk, a large silver text repeated five times down the page, and
' optionally a page number. Margins are derived from _leftOffset and _topOffset and stored in
' SharedState.PLeft and PTop, which other drawing code reads as well. _pageNumber is read and
' advanced on every call, so pages must be drawn in print order for the numbers to run correctly.
' Horizontal positions depend on _layoutMode.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic.PowerPacks
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
	Inherits System.Windows.Forms.Form
	
	Private Sub DrawHardwarePlanPage(ByVal g As System.Drawing.Graphics)
		
		Dim textFont As Font
		Dim fontSize As Single
		Dim textBrush As System.Drawing.SolidBrush
		Dim linePen As New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))
		textBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))
		fontSize = 9
		textFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
		Dim x, y As Single
		
		Dim format As New StringFormat
		
		
		' Every coordinate and font placement below is in millimetres because of this unit.
		g.PageUnit = Drawing.GraphicsUnit.Millimeter
		
		' Small offsets are compensated, so an offset of 3 gives PLeft 17. Anything above 5 falls
		' back to a fixed 15 mm. The top margin below works the same way, so an offset of 2 gives
		' PTop 13.
		If _leftOffset <= 5 Then
			SharedState.PLeft = 20 - _leftOffset
		Else
			SharedState.PLeft = 15
		End If
		
		If _topOffset <= 5 Then
			SharedState.PTop = 15 - _topOffset
		Else
			SharedState.PTop = 10
		End If
		
		' Centred bottom page numbering pulls the whole page 4 mm further left.
		If Check頁印刷中央下.Checked = True Then
			SharedState.PLeft = SharedState.PLeft - 4
		End If
		
		Dim textSize As SizeF
		Dim versionText As String = ""
		' Mid from position 5 drops the first four characters of VERSION.
		versionText = Messages.ikw() & Mid(SharedState.VERSION, 5)

		' Val reads only leading digits, so an empty or non-numeric prefix counts as 0 and the
		' prefix is left out.
		If Val(_versionPrefix) = 0 Then
			_currentText = Messages.ikx() & versionText & SharedState.VERSIONSUB & Messages.iky()
		Else
			_currentText = _versionPrefix & Messages.ikz() & versionText & SharedState.VERSIONSUB & Messages.iky()
		End If
		
		fontSize = 8
		textFont.Dispose()
		' The header font depends on which printing font is selected and is restored to InsatuFont
		' right after the header is drawn.
		If SharedState.InsatuFont = Messages.ә() Then
			textFont = New Font(Messages.hqg(), fontSize, FontStyle.Regular)
		Else
			textFont = New Font(Messages.idx(), fontSize, FontStyle.Regular)
		End If
		
		x = SharedState.PLeft
		' The header sits 10 mm above the top margin, and the next line sits 7 mm above it.
		y = SharedState.PTop - 10
		g.DrawString(_currentText, textFont, Brushes.Black, x, y)
		
		textFont.Dispose()
		textFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
		
		' A value outside 0 to 5 leaves _currentText holding the version header, so that text is
		' drawn a second time here.
		If SharedState.SindanNaiyoChk = 0 Then
			_currentText = Messages.ila() & SharedState.EhimeSyosiki(3) & Messages.ilb()
		ElseIf SharedState.SindanNaiyoChk = 1 Then 
			_currentText = Messages.ila() & SharedState.EhimeSyosiki(3) & Messages.ilc()
		ElseIf SharedState.SindanNaiyoChk = 2 Then 
			_currentText = Messages.ila() & SharedState.EhimeSyosiki(3) & Messages.ild()
		ElseIf SharedState.SindanNaiyoChk = 3 Then 
			_currentText = Messages.ila() & SharedState.EhimeSyosiki(3) & Messages.ile()
		ElseIf SharedState.SindanNaiyoChk = 4 Then 
			_currentText = Messages.ila() & SharedState.EhimeSyosiki(3) & Messages.ilf()
		ElseIf SharedState.SindanNaiyoChk = 5 Then 
			_currentText = Messages.ila() & SharedState.EhimeSyosiki(3) & Messages.ilg()
		End If
		
		x = SharedState.PLeft
		y = SharedState.PTop - 7
		g.DrawString(_currentText, textFont, Brushes.Black, x, y)
		
		textFont.Dispose()
		' Each of the five copies is centred on its point using the measured size. The horizontal
		' centre is 205 mm in this mode and 105 mm otherwise. The vertical centres are spaced 50
		' mm apart, from PTop+40 to PTop+240.
		If _layoutMode = 1.4 Then
			
			fontSize = 72
			textFont = New Font(Messages.ә(), fontSize, FontStyle.Bold)
			
			_currentText = Messages.ilh()
			textSize = g.MeasureString(_currentText, textFont, 5000, format)
			x = 205 - textSize.Width / 2
			y = SharedState.PTop + 40 - textSize.Height / 2
			g.DrawString(_currentText, textFont, Brushes.Silver, x, y)
			
			x = 205 - textSize.Width / 2
			y = SharedState.PTop + 90 - textSize.Height / 2
			g.DrawString(_currentText, textFont, Brushes.Silver, x, y)
			
			x = 205 - textSize.Width / 2
			y = SharedState.PTop + 140 - textSize.Height / 2
			g.DrawString(_currentText, textFont, Brushes.Silver, x, y)
			
			x = 205 - textSize.Width / 2
			y = SharedState.PTop + 190 - textSize.Height / 2
			g.DrawString(_currentText, textFont, Brushes.Silver, x, y)
			
			x = 205 - textSize.Width / 2
			y = SharedState.PTop + 240 - textSize.Height / 2
			g.DrawString(_currentText, textFont, Brushes.Silver, x, y)
			
		Else
			
			fontSize = 72
			textFont = New Font(Messages.ә(), fontSize, FontStyle.Bold)
			
			_currentText = Messages.ili()
			textSize = g.MeasureString(_currentText, textFont, 5000, format)
			x = 105 - textSize.Width / 2
			y = SharedState.PTop + 40 - textSize.Height / 2
			g.DrawString(_currentText, textFont, Brushes.Silver, x, y)
			
			x = 105 - textSize.Width / 2
			y = SharedState.PTop + 90 - textSize.Height / 2
			g.DrawString(_currentText, textFont, Brushes.Silver, x, y)
			
			x = 105 - textSize.Width / 2
			y = SharedState.PTop + 140 - textSize.Height / 2
			g.DrawString(_currentText, textFont, Brushes.Silver, x, y)
			
			x = 105 - textSize.Width / 2
			y = SharedState.PTop + 190 - textSize.Height / 2
			g.DrawString(_currentText, textFont, Brushes.Silver, x, y)
			
			x = 105 - textSize.Width / 2
			y = SharedState.PTop + 240 - textSize.Height / 2
			g.DrawString(_currentText, textFont, Brushes.Silver, x, y)
			
		End If
		
		
		fontSize = 10.5
		textFont.Dispose()
		textFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
		
		If Checkページ印刷.Checked = True Then
			
			' For these sheet kinds, numbering jumps to the sheet count plus one when that is
			' higher. For example, with _sheetCounts(5)=4 and _pageNumber=3, the page prints 5 and
			' _pageNumber becomes 5, then 6 after the increment below.
			If _sheetKind = 31 And Check平面図.Checked = True And _sheetCounts(5) + 1 > 0 And _sheetCounts(5) + 1 > _pageNumber Then
				_currentText = Messages.inp() & _sheetCounts(5) + 1
				_pageNumber = _sheetCounts(5) + 1
				
			ElseIf _sheetKind = 32 And Check金物一覧表.Checked = True And Check平面図金物.Checked = True And _sheetCounts(17) + SharedState.Kaidate + 1 > 0 And _sheetCounts(17) + SharedState.Kaidate + 1 > _pageNumber Then
				_currentText = Messages.inp() & _sheetCounts(17) + SharedState.Kaidate + 1
				_pageNumber = _sheetCounts(17) + SharedState.Kaidate + 1
				
			ElseIf _sheetKind = 32 And Check金物一覧表.Checked = False And Check平面図金物.Checked = True And _sheetCounts(17) + 1 > 0 And _sheetCounts(17) + 1 > _pageNumber Then
				_currentText = Messages.inp() & _sheetCounts(17) + 1
				_pageNumber = _sheetCounts(17) + 1
				
			ElseIf Check表紙.Checked = True Then 
				_currentText = Messages.inp() & _pageNumber
				
			ElseIf Fix(Val(Text印刷開始番号.Text)) <= 0 Then 
				_currentText = Messages.inp() & _pageNumber
			Else
				_currentText = Messages.inp() & _pageNumber + Fix(Val(Text印刷開始番号.Text)) - 1
			End If
			' The counter advances after every numbered page, whichever branch produced the text.
			_pageNumber = _pageNumber + 1
			
			If Check頁印刷中央下.Checked = True Then 
				_currentText = _currentText & Messages.inq()
				textSize = g.MeasureString(_currentText, textFont, 1000, format)
				' The number is centred on PLeft+90 or PLeft+180, and its bottom edge sits at
				' PTop+275.
				If _layoutMode = 1 Then 
					x = SharedState.PLeft + 90 - textSize.Width / 2
				Else
					x = SharedState.PLeft + 180 - textSize.Width / 2
				End If
				y = SharedState.PTop + 275 - textSize.Height
				g.DrawString(_currentText, textFont, Brushes.Black, x, y)
			Else
				textSize = g.MeasureString(_currentText, textFont, 1000, format)
				' Otherwise the number is right-aligned, with its right edge at PLeft+175 or
				' PLeft+385, on the header line.
				If _layoutMode = 1 Then 
					x = SharedState.PLeft + 175 - textSize.Width
				Else
					x = SharedState.PLeft + 385 - textSize.Width
				End If
				y = SharedState.PTop - 10
				g.DrawString(_currentText, textFont, Brushes.Black, x, y)
			End If
		End If
		' Every GDI object created in this method is released here, including ones that go unused
		' on some paths.
		textFont.Dispose()
		format.Dispose()
		textBrush.Dispose()
		linePen.Dispose()
	End Sub
End Class
End Namespace
