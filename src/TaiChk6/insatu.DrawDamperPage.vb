' Draws one printed page's fixed furniture in millimetre units: a version line and a
' diagnosis-type line above the origin, five large silver watermark lines, and an optional page
' label. It first sets the page origin SharedState.PLeft and SharedState.PTop from the printer
' offsets and the centred-page-number option, and every later position is derived from it. Page
' numbering lives in _pageNumber. Each call with page printing on advances it by one, and for
' sheet kinds 31 and 32 it can first jump forward to a count held in _sheetCounts.
Option Strict Off
Option Explicit On

Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
	Inherits System.Windows.Forms.Form

	'印刷関連


	Private Sub DrawDamperPage(ByVal g As Graphics)
		
		'印刷１
		
		'ペン作成
		Dim p As New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))	'黒色カラーでPenオブジェクト作成
		Dim myBrush As New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
		
		Dim myFont As Font
		Dim myFontSize As Single = 9
		myFont = New Font(SharedState.InsatuFont, myFontSize, FontStyle.Regular)
		
		Dim Pline As Single
		Dim Ptop As Single
		
		'文字列描画のためのStringFormatオブジェクト
		Dim format As New StringFormat()
		
		'単位をmm（ミリメートル）にする
		g.PageUnit = GraphicsUnit.Millimeter
		
		'X軸の原点を設定する
		If _leftOffset <= 5 Then
			' A small left offset is subtracted from a 20 mm margin, e.g. _leftOffset 3 gives
			' PLeft 17. Offsets above 5 use a fixed 15.
			SharedState.PLeft = 20 - _leftOffset
		Else
			SharedState.PLeft = 15
		End If
		
		'Y軸の原点を設定する
		If _topOffset <= 5 Then
			' Same rule vertically: _topOffset 2 gives PTop 13, and offsets above 5 give 10.
			SharedState.PTop = 15 - _topOffset
		Else
			SharedState.PTop = 10
		End If
		
		If Check頁印刷中央下.Checked = True Then
			' Centring the page number at the bottom moves the whole origin 4 mm left, e.g. 17
			' becomes 13.
			SharedState.PLeft = SharedState.PLeft - 4
		End If
		
		'文字列のサイズを格納するためのSizeF構造体
		Dim sizeF As SizeF
		Dim PrStr As String = ""
		' Mid from position 5 drops the first four characters of the version string.
		PrStr = Messages.ikw() & Mid(SharedState.VERSION, 5)  'バージョン頭除き
		'バージョン情報
		If Val(_versionPrefix) = 0 Then
			' Val returns 0 for an empty or non-numeric prefix, so those cases also take this
			' branch.
			_currentText = Messages.ikx() & PrStr & SharedState.VERSIONSUB & Messages.iky()
		Else
			_currentText = _versionPrefix & Messages.ikz() & PrStr & SharedState.VERSIONSUB & Messages.iky()
		End If
		
		'フォントサイズ変更
		myFont.Dispose()
		myFontSize = 8
		If SharedState.InsatuFont = Messages.ә() Then
			myFont = New Font(Messages.hqg(), myFontSize, FontStyle.Regular)
		Else
			myFont = New Font(Messages.idx(), myFontSize, FontStyle.Regular)
		End If
		
		Pline = SharedState.PLeft
		Ptop = SharedState.PTop - 10
		g.DrawString(_currentText, myFont, Brushes.Black, Pline, Ptop)
		myFont.Dispose()
		myFont = New Font(SharedState.InsatuFont, myFontSize, FontStyle.Regular)
		'バージョン設定表示ここまで
		'診断内容
		If SharedState.SindanNaiyoChk = 0 Then
			' Only values 0 to 5 replace the text. Any other value leaves _currentText holding the
			' version text, which is then drawn again on the diagnosis row.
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
		
		Pline = SharedState.PLeft
		Ptop = SharedState.PTop - 7
		g.DrawString(_currentText, myFont, Brushes.Black, Pline, Ptop)
		
		myFont.Dispose()
		' Watermark lines are centred on an absolute x of 205 mm in this mode, otherwise 105 mm,
		' not offset by PLeft. Rows are centred at PTop+40, 90, 140, 190 and 240, 50 mm apart.
		If _layoutMode = 1.4 Then
			myFontSize = 72
			myFont = New Font(Messages.ә(), myFontSize, FontStyle.Bold)
			
			_currentText = Messages.ilh()
			'文字列の大きさを取得
			sizeF = g.MeasureString(_currentText, myFont, 5000, format)
			'文字列描画の原点を取得
			Pline = 205 - (sizeF.Width / 2)
			' Example: PTop 13 and a text height of 30 give a top of 13+40-15 = 38.
			Ptop = SharedState.PTop + 40 - (sizeF.Height / 2)
			'文字列の描画
			g.DrawString(_currentText, myFont, Brushes.Silver, Pline, Ptop)
			
			Pline = 205 - (sizeF.Width / 2)
			Ptop = SharedState.PTop + 90 - (sizeF.Height / 2)
			'文字列の描画
			g.DrawString(_currentText, myFont, Brushes.Silver, Pline, Ptop)
			
			Pline = 205 - (sizeF.Width / 2)
			Ptop = SharedState.PTop + 140 - (sizeF.Height / 2)
			'文字列の描画
			g.DrawString(_currentText, myFont, Brushes.Silver, Pline, Ptop)
			
			Pline = 205 - (sizeF.Width / 2)
			Ptop = SharedState.PTop + 190 - (sizeF.Height / 2)
			'文字列の描画
			g.DrawString(_currentText, myFont, Brushes.Silver, Pline, Ptop)
			
			Pline = 205 - (sizeF.Width / 2)
			Ptop = SharedState.PTop + 240 - (sizeF.Height / 2)
			'文字列の描画
			g.DrawString(_currentText, myFont, Brushes.Silver, Pline, Ptop)
		Else
			myFontSize = 72
			myFont = New Font(Messages.ә(), myFontSize, FontStyle.Bold)
			
			_currentText = Messages.ili()
			'文字列の大きさを取得
			sizeF = g.MeasureString(_currentText, myFont, 5000, format)
			'文字列描画の原点を取得
			Pline = 105 - (sizeF.Width / 2)
			Ptop = SharedState.PTop + 40 - (sizeF.Height / 2)
			'文字列の描画
			g.DrawString(_currentText, myFont, Brushes.Silver, Pline, Ptop)
			
			Pline = 105 - (sizeF.Width / 2)
			Ptop = SharedState.PTop + 90 - (sizeF.Height / 2)
			
			'文字列の描画
			g.DrawString(_currentText, myFont, Brushes.Silver, Pline, Ptop)
			
			Pline = 105 - (sizeF.Width / 2)
			Ptop = SharedState.PTop + 140 - (sizeF.Height / 2)
			'文字列の描画
			g.DrawString(_currentText, myFont, Brushes.Silver, Pline, Ptop)
			
			Pline = 105 - (sizeF.Width / 2)
			Ptop = SharedState.PTop + 190 - (sizeF.Height / 2)
			'文字列の描画
			g.DrawString(_currentText, myFont, Brushes.Silver, Pline, Ptop)
			
			Pline = 105 - (sizeF.Width / 2)
			Ptop = SharedState.PTop + 240 - (sizeF.Height / 2)
			'文字列の描画
			g.DrawString(_currentText, myFont, Brushes.Silver, Pline, Ptop)
		End If
		
		myFont.Dispose()
		myFontSize = 10.5
		' The page label is drawn at 10.5 pt.
		myFont = New Font(SharedState.InsatuFont, myFontSize, FontStyle.Regular)
		'頁毎文字列取得
		If Checkページ印刷.Checked Then
			'平面図
			If (_sheetKind = 31 And Check平面図.Checked = True) And (_sheetCounts(5) + 1) > 0 And (_sheetCounts(5) + 1) > _pageNumber Then
				' In VB, + binds tighter than &, so the number is summed before concatenation.
				' Example: _sheetCounts(5)=4 and _pageNumber=3 give the label 5, and _pageNumber
				' becomes 5, then 6 after the increment below.
				_currentText = Messages.inp() & _sheetCounts(5) + 1
				'次のページ位置設定
				_pageNumber = _sheetCounts(5) + 1
				'金物2
			ElseIf (_sheetKind = 32 And Check金物一覧表.Checked = True And Check平面図金物.Checked = True) And (_sheetCounts(17) + SharedState.Kaidate + 1) > 0 And (_sheetCounts(17) + SharedState.Kaidate + 1) > _pageNumber Then
				' When the list checkbox is also on, Kaidate is added to the jump target.
				_currentText = Messages.inp() & _sheetCounts(17) + SharedState.Kaidate + 1
				'次のページ位置設定
				_pageNumber = _sheetCounts(17) + SharedState.Kaidate + 1
				'金物
			ElseIf (_sheetKind = 32 And Check金物一覧表.Checked = False And Check平面図金物.Checked = True) And (_sheetCounts(17) + 1) > 0 And (_sheetCounts(17) + 1) > _pageNumber Then
				_currentText = Messages.inp() & _sheetCounts(17) + 1
				'次のページ位置設定
				_pageNumber = _sheetCounts(17) + 1
			ElseIf Check表紙.Checked = True Then  '表紙
				' With the cover option on, the start number in the text box is ignored.
				_currentText = Messages.inp() & _pageNumber
			Else
				' Blank or non-numeric input gives 0 here, so the raw counter is used.
				If Fix(Val(Text印刷開始番号.Text)) <= 0 Then
					_currentText = Messages.inp() & _pageNumber
				Else
					' Fix truncates the start number, e.g. "10.7" with _pageNumber 1 prints 10.
					_currentText = Messages.inp() & _pageNumber + Fix(Val(Text印刷開始番号.Text)) - 1
				End If
			End If
			
			'設定したら+1
			_pageNumber = _pageNumber + 1
			If Check頁印刷中央下.Checked = True Then
				_currentText = _currentText & Messages.inq()
				sizeF = g.MeasureString(_currentText, myFont, 1000, format) '文字列の大きさを取得
				'文字列の描画
				If _layoutMode = 1 Then
					' Centred horizontally on PLeft+90 in layout 1, else PLeft+180. The bottom
					' edge of the text sits at PTop+275.
					Pline = SharedState.PLeft + 90 - (sizeF.Width / 2)
				Else
					Pline = SharedState.PLeft + 180 - (sizeF.Width / 2)
				End If
				Ptop = SharedState.PTop + 275 - sizeF.Height
				g.DrawString(_currentText, myFont, Brushes.Black, Pline, Ptop)
			Else
				sizeF = g.MeasureString(_currentText, myFont, 1000, format) '文字列の大きさを取得
				'文字列の描画
				If _layoutMode = 1 Then
					' Right-aligned so the text ends at PLeft+175, or PLeft+385 in the other
					' layout, on the same row as the version line.
					Pline = SharedState.PLeft + 175 - sizeF.Width
				Else
					Pline = SharedState.PLeft + 385 - sizeF.Width
				End If
				Ptop = SharedState.PTop - 10
				g.DrawString(_currentText, myFont, Brushes.Black, Pline, Ptop)
			End If
		End If
		
		' The GDI+ objects created here are released before returning.
		myFont.Dispose()
		format.Dispose()
		myBrush.Dispose()
		p.Dispose()
	End Sub

	
End Class
End Namespace
