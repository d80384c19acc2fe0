' Prints one page of a diagonal axis frame from a single routine: a title, a scaled frame with
' centre axes and level lines, axis and level labels, and numbered grid ticks. Layout comes from
' SharedState (margins, extents, grid pitch, storey flag) and from form fields such as
' _leftOffset, _topOffset, _cachedFeedSetting and ResetMarker. The work follows a fixed order of
' Graphics transforms: translate to the page centre, scale with Y pointing up to draw lines, then
' flip Y back each time text is drawn so that glyphs stay upright.
Imports Microsoft.VisualBasic.CompilerServices
Imports StructuralCalc

Namespace TaiChk6
	Partial Public Class insatu
		Inherits System.Windows.Forms.Form

		Private Sub DrawDiagonalAxisFrameGrid(ByVal g1 As System.Drawing.Graphics)

			Dim drawStartValues() As Single
			Dim ForePen As New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))
			Dim ForeBrush As New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0))) 'Brush 作成

			Dim fon As Single
			fon = 9
			Dim Fonts1 As New System.Drawing.Font(SharedState.InsatuFont, fon, System.Drawing.FontStyle.Regular) 'Font 作成

			Dim Abc() As System.Drawing.Point
			Dim Format1 As New System.Drawing.StringFormat

			Dim LenString As System.Drawing.SizeF

			Dim offsetX, offsetY As Single

			Dim p11, p12, p13 As System.Drawing.Point

			ReDim Abc(2)

			p11 = New System.Drawing.Point(-3000, -3000)
			Abc(0) = p11
			p12 = New System.Drawing.Point(-1000, -3000)
			Abc(1) = p12
			p13 = New System.Drawing.Point(-2500, -500)
			Abc(2) = p13

			ReDim drawStartValues(4)

			' From here on, a runtime error in any statement skips to the next statement, so a
			' failed draw leaves the page partly drawn instead of raising.
			On Error Resume Next

			' Left and top margins for the title shrink as the offsets grow. An offset of 3 gives
			' PLeft 17 and PTop 12, and any offset above 5 uses the fixed 15 and 10.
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

			_currentText = Messages.iwo() & SharedState.NTori & Messages.iwp()

			fon = 12
			Fonts1.Dispose()
			Fonts1 = New System.Drawing.Font(SharedState.InsatuFont, fon, System.Drawing.FontStyle.Regular)

			LenString = g1.MeasureString(_currentText, Fonts1, 4000, Format1)

			' The title is centred in a 170-unit band starting at PLeft. A 90-wide string gives
			' PLeft + 40.
			offsetX = SharedState.PLeft + Math.Round((170 - LenString.Width) / 2, 0)
			' This 135-unit shift matches the 185 versus 50 vertical translation below, so the
			' title moves together with the second drawing on the sheet.
			If _cachedFeedSetting = 1 And ResetMarker = 2 Then 'お尻
				offsetY = SharedState.PTop + 135
			Else
				offsetY = SharedState.PTop
			End If

			g1.DrawString(_currentText, Fonts1, System.Drawing.Brushes.Black, offsetX, offsetY) 'printstring


			_scale = 1
			' When every extent stays inside ±9000, the frame half-width is 10000 and the scale
			' stays 1. Otherwise the largest idw-transformed extent minus 9000 sets how far the
			' frame must grow.
			If SharedState.MaxWidthX1(1) > -9000 And SharedState.MaxWidthX2(1) < 9000 And SharedState.MaxWidthY1(1) > -9000 And SharedState.MaxWidthY2(1) < 9000 Then
				_originX = 10000
				_originY = 10000
			Else
				_drawingContext = NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.MaxWidthX1(1)}, Nothing, Nothing, Nothing) - 9000
				If _drawingContext < NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.MaxWidthX2(1)}, Nothing, Nothing, Nothing) - 9000 Then
					_drawingContext = NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.MaxWidthX2(1)}, Nothing, Nothing, Nothing) - 9000
				End If
				If _drawingContext < NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.MaxWidthY1(1)}, Nothing, Nothing, Nothing) - 9000 Then
					_drawingContext = NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.MaxWidthY1(1)}, Nothing, Nothing, Nothing) - 9000
				End If
				If _drawingContext < NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.MaxWidthY2(1)}, Nothing, Nothing, Nothing) - 9000 Then
					_drawingContext = NewLateBinding.LateGet(Nothing, GetType(Math), Messages.idw(), New Object() {SharedState.MaxWidthY2(1)}, Nothing, Nothing, Nothing) - 9000
				End If
				' The excess is truncated to whole thousands and 1000 is added. An excess of 2500
				' gives 10000 + 2000 + 1000 = 13000, and the scale becomes 10000 / 13000, about
				' 0.77, so the frame keeps the same printed width.
				_originX = 10000 + Fix(_drawingContext / 1000) * 1000 + 1000
				_originY = 10000 + Fix(_drawingContext / 1000) * 1000 + 1000
				_scale = 10000 / _originX
			End If

			If _cachedFeedSetting = 1 Then
				_scale = _scale / 2
			End If
			' The scale converts model units to page units. With scale 1 and no halving, the
			' half-width of 10000 prints as 85, and with _cachedFeedSetting 1 it prints as 42.5.
			_scale = _scale * 0.0085

			' The margins are recomputed smaller because the drawing origin is placed relative to
			' the canvas centre, not to the title block.
			If _leftOffset <= 5 Then
				SharedState.PLeft = 5 - _leftOffset
			Else
				SharedState.PLeft = 0
			End If
			If _topOffset <= 5 Then
				SharedState.PTop = 5 - _topOffset
			Else
				SharedState.PTop = 0
			End If

			' Copies the drawings to the Pagespace
			If _cachedFeedSetting = 1 Then
				If ResetMarker = 1 Then
					g1.TranslateTransform(_canvasWidth / 2, 50 + SharedState.PTop)
				Else
					g1.TranslateTransform(_canvasWidth / 2, 185 + SharedState.PTop)
				End If
			Else
				g1.TranslateTransform(_canvasWidth / 2, 85 + SharedState.PTop)
			End If
			' The negative Y scale makes model Y increase upward on the page for all line drawing
			' that follows.
			g1.ScaleTransform(_scale, -_scale)

			System.Threading.Thread.Sleep(100)
			System.Windows.Forms.Application.DoEvents()

			drawStartValues(1) = _originX
			drawStartValues(2) = 2000
			drawStartValues(3) = 7500

			ForePen.Dispose()
			If Checkカラー印刷.Checked = True Then
				ForePen = New System.Drawing.Pen(System.Drawing.Brushes.Orange)
			Else
				ForePen = New System.Drawing.Pen(System.Drawing.Brushes.Black)
			End If
			ForePen.Width = 20 '0.4mm
			ForePen.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid

			' The thick frame spans x from -originX to +originX and y from -2000 to 7500.
			g1.DrawLine(ForePen, -drawStartValues(1), -drawStartValues(2), -drawStartValues(1), drawStartValues(3))
			g1.DrawLine(ForePen, (drawStartValues(1)), (-drawStartValues(2)), (drawStartValues(1)), drawStartValues(3))
			g1.DrawLine(ForePen, -drawStartValues(1), -drawStartValues(2), drawStartValues(1), -drawStartValues(2))
			g1.DrawLine(ForePen, -drawStartValues(1), drawStartValues(3), drawStartValues(1), drawStartValues(3))

			ForePen.Width = 10
			ForePen.DashStyle = System.Drawing.Drawing2D.DashStyle.DashDot

			' Dash-dot centre axes are drawn at x = 0 and y = 0.
			g1.DrawLine(ForePen, 0, -drawStartValues(2), 0, drawStartValues(3))
			g1.DrawLine(ForePen, -drawStartValues(1), 0, drawStartValues(1), 0)

			ForePen.Dispose()
			ForePen = New System.Drawing.Pen(System.Drawing.Brushes.Black)

			ForePen.Width = 5
			ForePen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot

			' Dotted level lines are drawn at heights 500 and 3300, plus 6300 when Kaidate is 1,
			' and each gets a label further down.
			g1.DrawLine(ForePen, -drawStartValues(1), 500, drawStartValues(1), 500)
			g1.DrawLine(ForePen, -drawStartValues(1), 3300, drawStartValues(1), 3300)
			If SharedState.Kaidate = 1 Then
				g1.DrawLine(ForePen, -drawStartValues(1), 6300, drawStartValues(1), 6300)
			End If

			' Y is flipped back so that text is not mirrored. Model height h is now at y = -h,
			' which is why the labels below use negative offsets.
			g1.ScaleTransform(1, -1)

			fon = 1000
			Fonts1.Dispose()
			If SharedState.InsatuFont = Messages.ә() Then
				Fonts1 = New System.Drawing.Font(Messages.hqg(), fon, System.Drawing.FontStyle.Regular) 'Font 作成
			Else
				Fonts1 = New System.Drawing.Font(Messages.idx(), fon, System.Drawing.FontStyle.Regular) 'Font 作成
			End If
			ForeBrush.Dispose()
			If Checkカラー印刷.Checked = True Then
				ForeBrush = New System.Drawing.SolidBrush(System.Drawing.Color.Red)
			Else
				ForeBrush = New System.Drawing.SolidBrush(System.Drawing.Color.Black)
			End If

			' The caption under the frame depends on the first NanameSinData entry for the current
			' NTori, with separate cases for 3 and 4.
			If SharedState.NanameSinData(SharedState.NTori, 0) = 3 Then
				_currentText = Messages.idy()
			ElseIf SharedState.NanameSinData(SharedState.NTori, 0) = 4 Then
				_currentText = Messages.idz()
			End If

			LenString = g1.MeasureString(_currentText, Fonts1, 2000, Format1)
			offsetX = -LenString.Width / 2
			' In the flipped space, y = 2000 lies below the frame bottom, so the caption sits just
			' under it, centred on x = 0.
			offsetY = 2000 + LenString.Height / 2

			g1.DrawString(_currentText, Fonts1, ForeBrush, offsetX, offsetY) 'printstring

			_currentText = Messages.iwq()
			LenString = g1.MeasureString(_currentText, Fonts1, 2000, Format1)

			' Labels start 100 units right of the frame edge and are vertically centred on their
			' line. Only this first label uses the colour brush, and the rest are black.
			offsetX = _originX + 100
			offsetY = -LenString.Height / 2

			g1.DrawString(_currentText, Fonts1, ForeBrush, offsetX, offsetY) 'printstring

			ForeBrush.Dispose()
			ForeBrush = New System.Drawing.SolidBrush(System.Drawing.Color.Black)
			_currentText = Messages.iwr()
			LenString = g1.MeasureString(_currentText, Fonts1, 2000, Format1)

			offsetX = _originX + 100
			offsetY = -500 - LenString.Height / 2

			g1.DrawString(_currentText, Fonts1, ForeBrush, offsetX, offsetY) 'printstring

			' With Kaidate 0 only the 3300 line is labelled with iws. With Kaidate 1 the 3300 line
			' takes iwt and iws moves up to the 6300 line.
			If SharedState.Kaidate = 0 Then
				_currentText = Messages.iws()
				LenString = g1.MeasureString(_currentText, Fonts1, 2000, Format1)
				offsetX = _originX + 100
				offsetY = -3300 - LenString.Height / 2

				g1.DrawString(_currentText, Fonts1, ForeBrush, offsetX, offsetY) 'printstring
			ElseIf SharedState.Kaidate = 1 Then
				_currentText = Messages.iwt()
				LenString = g1.MeasureString(_currentText, Fonts1, 2000, Format1)
				offsetX = _originX + 100
				offsetY = -3300 - LenString.Height / 2

				g1.DrawString(_currentText, Fonts1, ForeBrush, offsetX, offsetY) 'printstring

				_currentText = Messages.iws()
				LenString = g1.MeasureString(_currentText, Fonts1, 2000, Format1)
				offsetX = _originX + 100
				offsetY = -6300 - LenString.Height / 2

				g1.DrawString(_currentText, Fonts1, ForeBrush, offsetX, offsetY) 'printstring
			End If

			' Y-up orientation is restored so that the tick loop can flip locally for each label.
			g1.ScaleTransform(1, -1)

			ForeBrush.Dispose()
			ForeBrush = New System.Drawing.SolidBrush(System.Drawing.Color.Black)
			fon = 800
			Fonts1.Dispose()
			If SharedState.InsatuFont = Messages.ә() Then
				Fonts1 = New System.Drawing.Font(Messages.hqg(), fon, System.Drawing.FontStyle.Regular) 'Font 作成
			Else
				Fonts1 = New System.Drawing.Font(Messages.idx(), fon, System.Drawing.FontStyle.Regular) 'Font 作成
			End If
			Dim wa As Integer
			Dim i2 As Integer
			Dim kaisuu As Single
			wa = 1
			' Ticks step by GRID, with values truncated to integers, and stop once a value passes
			' the frame half-width. The loop is capped at 100 steps.
			For i2 = 1 To 100
				kaisuu = Int(i2 * SharedState.GRID)
				If kaisuu > _originX Then Exit For
				' Since wa starts at 1, odd steps only reset the toggle and even steps draw. With
				' GRID 910, labels appear at ±1820, ±3640 and so on.
				If wa = 0 Then
					wa = 1
					g1.ScaleTransform(1, -1)
					_currentText = kaisuu
					LenString = g1.MeasureString(_currentText, Fonts1, 2000, Format1)

					' Each tick value is printed centred on +kaisuu and on -kaisuu below the
					' frame, inside its own flip pair so that the Y-up state is unchanged
					' afterwards.
					offsetX = kaisuu - LenString.Width / 2
					offsetY = 2000 + LenString.Height / 2

					g1.DrawString(_currentText, Fonts1, ForeBrush, offsetX, offsetY) 'printstring

					_currentText = -kaisuu
					LenString = g1.MeasureString(_currentText, Fonts1, 2000, Format1)

					offsetX = -kaisuu - LenString.Width / 2
					offsetY = 2000 + LenString.Height / 2

					g1.DrawString(_currentText, Fonts1, ForeBrush, offsetX, offsetY) 'printstring

					g1.ScaleTransform(1, -1)

					If Checkグリッド印刷.Checked = True Then
						ForePen.Dispose()
						ForePen = New System.Drawing.Pen(System.Drawing.Brushes.Black)
						ForePen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
						ForePen.Width = 5

						' drawStartValues is reused here with a different meaning: a bottom of
						' 2000, a top of 7500 and the tick x. The dotted verticals span the full
						' frame height at ±kaisuu.
						drawStartValues(1) = 2000
						drawStartValues(2) = 7500
						drawStartValues(3) = kaisuu
						g1.DrawLine(ForePen, drawStartValues(3), -drawStartValues(1), drawStartValues(3), drawStartValues(2))
						g1.DrawLine(ForePen, -drawStartValues(3), -drawStartValues(1), -drawStartValues(3), drawStartValues(2))
					End If
				Else
					wa = 0
				End If
			Next

			' Only the pen, brush, font and format are released here. The translate and scale
			' transforms stay applied to g1.
			ForePen.Dispose()
			ForeBrush.Dispose()
			Fonts1.Dispose()
			Format1.Dispose()
		End Sub

	End Class
End Namespace
