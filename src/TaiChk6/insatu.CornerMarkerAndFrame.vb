' Draws two kinds of printed output with GDI+: the page furniture of a sheet, and a circled corner
' marker with a caption on a frame drawing. The page furniture is a heading, a diagnosis-type
' line, a column of large silver text and an optional page number. Both routines read their
' settings from SharedState, from the form's check boxes and from the class fields _layoutMode,
' _sectionIndex, _labelSource and _sheetCounts. The page routine also writes SharedState.PLeft and
' PTop and advances _pageNumber, so each call uses up one page number.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits Form

    '============================================================================
    '頁数を印刷
    '============================================================================
    Private Sub DrawWallSpec1LowerOrA3PlanPage(ByVal g As System.Drawing.Graphics)

        Dim objPen As New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim objBrush As New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim TextFonts As Font
        Dim TFontSize As Single

        TFontSize = 9
        TextFonts = New Font(SharedState.InsatuFont, TFontSize, FontStyle.Regular)

        Dim Str印刷番号位置X As Single
        Dim Str印刷番号位置Y As Single
        Dim infmt As New StringFormat

        '描画位置の単位をミリに設定（これしないとピクセル単位になる）
        g.PageUnit = GraphicsUnit.Millimeter

        ' Left margin in millimetres: small offsets are compensated, e.g. _leftOffset 3 gives 20 -
        ' 3 = 17, while any offset above 5 falls back to a fixed 15.
        If _leftOffset <= 5 Then
            SharedState.PLeft = 20 - _leftOffset
        Else
            SharedState.PLeft = 15
        End If

        ' Same rule for the top margin: _topOffset 2 gives 13, anything above 5 gives 10.
        If _topOffset <= 5 Then
            SharedState.PTop = 15 - _topOffset
        Else
            SharedState.PTop = 10
        End If

        ' Bottom-centre numbering moves the whole page 4 mm left, heading included, not just the
        ' number.
        If Check頁印刷中央下.Checked = True Then
            SharedState.PLeft = SharedState.PLeft - 4
        End If

        Dim SSS As SizeF
        Dim Str計算書見出し As String = ""

        ' Mid from position 5 drops the first four characters of VERSION.
        Str計算書見出し = Messages.ikw() & Mid(SharedState.VERSION, 5)

        ' Val returns 0 for an empty or non-numeric prefix, so only a numeric prefix is placed in
        ' front of the heading.
        If Val(_versionPrefix) = 0 Then
            _currentText = Messages.ikx() & Str計算書見出し & SharedState.VERSIONSUB & Messages.iky()
        Else
            _currentText = _versionPrefix & Messages.ikz() & Str計算書見出し & SharedState.VERSIONSUB & Messages.iky()
        End If
        TFontSize = 8
        TextFonts.Dispose()
        ' The heading font depends on which printing font is selected, not on the text itself.
        If SharedState.InsatuFont = Messages.ә() Then
            TextFonts = New Font(Messages.hqg(), TFontSize, FontStyle.Regular)
        Else
            TextFonts = New Font(Messages.idx(), TFontSize, FontStyle.Regular)
        End If

        Str印刷番号位置X = CSng(SharedState.PLeft)
        ' The heading sits 10 mm above the top margin; with PTop 13 it is drawn at y = 3 mm.
        Str印刷番号位置Y = CSng(SharedState.PTop - 10)
        g.DrawString(_currentText, TextFonts, Brushes.Black, Str印刷番号位置X, Str印刷番号位置Y)

        '頁数の表示
        TextFonts.Dispose()
        TextFonts = New Font(SharedState.InsatuFont, TFontSize, FontStyle.Regular)
        ' Each of the six diagnosis kinds picks its own suffix. Any other value leaves
        ' _currentText holding the heading, which is then printed again on the second line.
        If SharedState.SindanNaiyoChk = 0 Then          '詳   細
            _currentText = Messages.ila() & SharedState.EhimeSyosiki(3) & Messages.ilb()
        ElseIf SharedState.SindanNaiyoChk = 1 Then      '標   準
            _currentText = Messages.ila() & SharedState.EhimeSyosiki(3) & Messages.ilc()
        ElseIf SharedState.SindanNaiyoChk = 2 Then      '概   算
            _currentText = Messages.ila() & SharedState.EhimeSyosiki(3) & Messages.ild()
        ElseIf SharedState.SindanNaiyoChk = 3 Then      '詳細Ⅱ
            _currentText = Messages.ila() & SharedState.EhimeSyosiki(3) & Messages.ile()
        ElseIf SharedState.SindanNaiyoChk = 4 Then      '保証基本
            _currentText = Messages.ila() & SharedState.EhimeSyosiki(3) & Messages.ilf()
        ElseIf SharedState.SindanNaiyoChk = 5 Then      '接合部
            _currentText = Messages.ila() & SharedState.EhimeSyosiki(3) & Messages.ilg()
        End If
        Str印刷番号位置X = CSng(SharedState.PLeft)
        ' At PTop - 7 this line sits 3 mm below the heading.
        Str印刷番号位置Y = CSng(SharedState.PTop - 7)
        g.DrawString(_currentText, TextFonts, Brushes.Black, Str印刷番号位置X, Str印刷番号位置Y)
        ' The font must be recreated in both branches below because it is disposed here.
        TextFonts.Dispose()

        ' Five copies of the same text are stacked 50 mm apart, from PTop + 40 to PTop + 240. Each
        ' copy is centred on x = 205 mm for the 1.4 layout and on x = 105 mm otherwise.
        If _layoutMode = 1.4 Then
            TFontSize = 72
            TextFonts = New Font(Messages.ә(), TFontSize, FontStyle.Bold)
            _currentText = Messages.ilh()
            SSS = g.MeasureString(_currentText, TextFonts, 5000, infmt)
            ' Integer division: 400 \ 2 + 5 = 205. Subtracting half the measured width centres the
            ' text on that line.
            Str印刷番号位置X = CSng(400 \ 2 + 5 - (SSS.Width / 2))
            Str印刷番号位置Y = CSng(SharedState.PTop + 40 - SSS.Height / 2)
            g.DrawString(_currentText, TextFonts, Brushes.Silver, Str印刷番号位置X, Str印刷番号位置Y)

            Str印刷番号位置X = CSng(400 \ 2 + 5 - (SSS.Width / 2))
            Str印刷番号位置Y = CSng(SharedState.PTop + 90 - SSS.Height / 2)
            g.DrawString(_currentText, TextFonts, Brushes.Silver, Str印刷番号位置X, Str印刷番号位置Y)

            Str印刷番号位置X = CSng(400 \ 2 + 5 - (SSS.Width / 2))
            Str印刷番号位置Y = CSng(SharedState.PTop + 140 - SSS.Height / 2)
            g.DrawString(_currentText, TextFonts, Brushes.Silver, Str印刷番号位置X, Str印刷番号位置Y)

            Str印刷番号位置X = CSng(400 \ 2 + 5 - (SSS.Width / 2))
            Str印刷番号位置Y = CSng(SharedState.PTop + 190 - SSS.Height / 2)
            g.DrawString(_currentText, TextFonts, Brushes.Silver, Str印刷番号位置X, Str印刷番号位置Y)

            Str印刷番号位置X = CSng(400 \ 2 + 5 - (SSS.Width / 2))
            Str印刷番号位置Y = CSng(SharedState.PTop + 240 - SSS.Height / 2)
            g.DrawString(_currentText, TextFonts, Brushes.Silver, Str印刷番号位置X, Str印刷番号位置Y)
        Else
            TFontSize = 72
            TextFonts = New Font(Messages.ә(), TFontSize, FontStyle.Bold)
            _currentText = Messages.ili()
            SSS = g.MeasureString(_currentText, TextFonts, 5000, infmt)
            ' 400 \ 4 + 5 = 105 gives the centre line for the narrower layout.
            Str印刷番号位置X = CSng(400 \ 4 + 5 - (SSS.Width / 2))
            Str印刷番号位置Y = CSng(SharedState.PTop + 40 - SSS.Height / 2)
            g.DrawString(_currentText, TextFonts, Brushes.Silver, Str印刷番号位置X, Str印刷番号位置Y)

            Str印刷番号位置X = CSng(400 \ 4 + 5 - (SSS.Width / 2))
            Str印刷番号位置Y = CSng(SharedState.PTop + 90 - SSS.Height / 2)
            g.DrawString(_currentText, TextFonts, Brushes.Silver, Str印刷番号位置X, Str印刷番号位置Y)

            Str印刷番号位置X = CSng(400 \ 4 + 5 - (SSS.Width / 2))
            Str印刷番号位置Y = CSng(SharedState.PTop + 140 - SSS.Height / 2)
            g.DrawString(_currentText, TextFonts, Brushes.Silver, Str印刷番号位置X, Str印刷番号位置Y)

            Str印刷番号位置X = CSng(400 \ 4 + 5 - (SSS.Width / 2))
            Str印刷番号位置Y = CSng(SharedState.PTop + 190 - SSS.Height / 2)
            g.DrawString(_currentText, TextFonts, Brushes.Silver, Str印刷番号位置X, Str印刷番号位置Y)
            Str印刷番号位置X = CSng(400 \ 4 + 5 - (SSS.Width / 2))
            Str印刷番号位置Y = CSng(SharedState.PTop + 240 - SSS.Height / 2)
            g.DrawString(_currentText, TextFonts, Brushes.Silver, Str印刷番号位置X, Str印刷番号位置Y)
        End If

        'ページ数の印刷
        TFontSize = 10.5
        TextFonts.Dispose()
        ' The page number uses 10.5 pt in the printing font.
        TextFonts = New Font(SharedState.InsatuFont, TFontSize, FontStyle.Regular)

        If Checkページ印刷.Checked = True Then


            '平面図の場合頁印刷をする その時に行う処理
            If _sheetKind = 31 And Check平面図.Checked = True And _sheetCounts(5) + 1 > 0 And _sheetCounts(5) + 1 > _pageNumber Then
                _currentText = Messages.inp() & (_sheetCounts(5) + 1)
                'ページ数の登録
                _pageNumber = CInt(_sheetCounts(5) + 1)
            ElseIf _sheetKind = 32 And Check金物一覧表.Checked = True And Check平面図金物.Checked = True And _sheetCounts(17) + SharedState.Kaidate + 1 > 0 And _sheetCounts(17) + SharedState.Kaidate + 1 > _pageNumber Then
                _currentText = Messages.inp() & (_sheetCounts(17) + SharedState.Kaidate + 1)
                'ページ数の登録
                _pageNumber = CInt(_sheetCounts(17) + SharedState.Kaidate + 1)
            ElseIf _sheetKind = 32 And Check金物一覧表.Checked = False And Check平面図金物.Checked = True And _sheetCounts(17) + 1 > 0 And _sheetCounts(17) + 1 > _pageNumber Then
                _currentText = Messages.inp() & (_sheetCounts(17) + 1)
                'ページ数の登録
                _pageNumber = CInt(_sheetCounts(17) + 1)
            Else
                ' Otherwise the running counter is used. A user start number shifts it only when
                ' no cover is printed and the start number is positive. Fix(Val(...)) turns blank
                ' or text input into 0 and truncates decimals.
                If Check表紙.Checked = True Then
                    _currentText = Messages.inp() & _pageNumber
                ElseIf Fix(Val(Text印刷開始番号.Text)) <= 0 Then
                    _currentText = Messages.inp() & _pageNumber
                Else
                    ' For example, _pageNumber 3 with a start number of 10 prints 3 + 10 - 1 = 12.
                    _currentText = Messages.inp() & (_pageNumber + Fix(Val(Text印刷開始番号.Text)) - 1)
                End If
            End If
            ' The counter advances after the text is built, so the next call prints the following
            ' number.
            _pageNumber = _pageNumber + 1

            If Check頁印刷中央下.Checked = True Then
                '頁数をページの中央下
                _currentText = _currentText & Messages.inq()
                SSS = g.MeasureString(_currentText, TextFonts, 1000, infmt)
                ' Layout 1 centres the number on PLeft + 90; other layouts centre it on PLeft +
                ' 180, the middle of a page twice as wide.
                If _layoutMode = 1 Then
                    Str印刷番号位置X = CSng(SharedState.PLeft + 90 - (SSS.Width / 2))
                Else
                    Str印刷番号位置X = CSng(SharedState.PLeft + 180 - (SSS.Width / 2))
                End If
                ' Subtracting the text height puts the bottom of the text at PTop + 275.
                Str印刷番号位置Y = CSng(SharedState.PTop + 275 - SSS.Height)
                g.DrawString(_currentText, TextFonts, Brushes.Black, Str印刷番号位置X, Str印刷番号位置Y)
            Else
                ' The top-right number is aligned on its right edge, so its full width is
                ' subtracted from the edge position.
                SSS = g.MeasureString(_currentText, TextFonts, 1000, infmt)
                'ページ数をページの右上
                If _layoutMode = 1 Then
                    ' Layout 1 places the right edge at PLeft + 175; other layouts place it at
                    ' PLeft + 385.
                    Str印刷番号位置X = CSng(SharedState.PLeft + 175 - (SSS.Width / 1))
                Else
                    Str印刷番号位置X = CSng(SharedState.PLeft + 385 - (SSS.Width / 1))
                End If
                ' The number shares the heading's baseline row, 10 mm above the top margin.
                Str印刷番号位置Y = CSng(SharedState.PTop - 10)
                g.DrawString(_currentText, TextFonts, Brushes.Black, Str印刷番号位置X, Str印刷番号位置Y)
            End If
        End If
        ' Every object created in this method is released here before returning.
        TextFonts.Dispose()
        objPen.Dispose()
        objBrush.Dispose()
        infmt.Dispose()
    End Sub

    '============================================================================
    '軸組図　引抜き力の確認
    '============================================================================
    Private Sub DrawCircleMarkers(ByVal g As System.Drawing.Graphics)
        Dim objPen As New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim objBrush As New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim PT(4) As Single
        Dim TextFonts As Font

        Dim TFontSize As Single

        TFontSize = 9
        TextFonts = New Font(SharedState.InsatuFont, TFontSize, FontStyle.Regular)

        Dim Str印刷番号位置X As Single
        Dim Str印刷番号位置Y As Single

        Dim InfoFmt As New StringFormat

        ' The Finally block also runs on the early Exit Sub statements below, so the font, pen,
        ' brush and format are always disposed.
        Try
        '当該階に外周部データがない場合ここでは表示しない
        If _sectionIndex = 1 And My.Forms.maincad.Check非木造割増1.Checked = True Then
            Exit Sub
        End If
        If _sectionIndex = 2 And My.Forms.maincad.Check非木造割増2.Checked = True Then
            Exit Sub
        End If

        ' Size 800 matches the drawing's own world units rather than points on paper. The 1.4
        ' layout shrinks it to Fix(800 / 1.4) = 571.
        TFontSize = 800
        If _layoutMode = 1.4 Then TFontSize = Fix(TFontSize / 1.4)

        TextFonts.Dispose()
        If SharedState.InsatuFont = Messages.ә() Then
            TextFonts = New Font(Messages.hqg(), TFontSize, FontStyle.Regular)
        Else
            TextFonts = New Font(Messages.idx(), TFontSize, FontStyle.Regular)
        End If

        ' The same caption is used for all four corners.
        _currentText = Messages.jbz()
        Dim objSize As SizeF
        ' The black pen and brush created at the start are replaced by the colour chosen for the
        ' selected corner.
        objPen.Dispose()
        objBrush.Dispose()
        ' _labelSource selects the corner from the section's extents: X1 or X2 for left or right,
        ' Y1 or Y2 for upper or lower. Values outside 1 to 4 draw nothing.
        If _labelSource = 1 Then   '（・）の描画指定　左上角部
            If Checkカラー印刷.Checked = True Then
                objPen = New Pen(Brushes.Red)
                objBrush = New SolidBrush(Color.Red)
            Else
                objPen = New Pen(Brushes.Black)
                objBrush = New SolidBrush(Color.Black)
            End If
            ' A 30-unit ring whose 100-unit bounding box is centred on the corner point, so the
            ' circle has radius 50.
            objPen.Width = 30
            PT(1) = SharedState.MaxWidthX1(_sectionIndex)
            PT(2) = SharedState.MaxWidthY1(_sectionIndex)
            g.DrawEllipse(objPen, PT(1) - 50, PT(2) - 50, 100, 100)
            ' The Y axis is flipped so the text is not drawn mirrored. Because of the flip, Y
            ' positions are negated for the text.
            g.ScaleTransform(1, -1)
            objSize = g.MeasureString(_currentText, TextFonts, 1000, InfoFmt)
            ' For left corners the caption ends 80 units left of the corner, so its measured width
            ' is subtracted to keep it clear of the ring.
            Str印刷番号位置X = SharedState.MaxWidthX1(_sectionIndex) - objSize.Width - 80
            Str印刷番号位置Y = -SharedState.MaxWidthY1(_sectionIndex) + 80
            g.DrawString(_currentText, TextFonts, objBrush, Str印刷番号位置X, Str印刷番号位置Y)
            ' Applying the same flip again restores the previous transform for any drawing done
            ' after this call.
            g.ScaleTransform(1, -1)

        ElseIf _labelSource = 2 Then   '（・）の描画指定　左下角部
            If Checkカラー印刷.Checked = True Then
                objPen = New Pen(Brushes.Red)
                objBrush = New SolidBrush(Color.Red)
            Else
                objPen = New Pen(Brushes.Black)
                objBrush = New SolidBrush(Color.Black)
            End If
            objPen.Width = 30
            PT(1) = SharedState.MaxWidthX1(_sectionIndex)
            PT(2) = SharedState.MaxWidthY2(_sectionIndex)
            g.DrawEllipse(objPen, PT(1) - 50, PT(2) - 50, 100, 100)
            g.ScaleTransform(1, -1)
            objSize = g.MeasureString(_currentText, TextFonts, 1000, InfoFmt)
            Str印刷番号位置X = SharedState.MaxWidthX1(_sectionIndex) - 80 - objSize.Width
            ' Lower corners also subtract the text height, so the caption's edge, not its origin,
            ' sits 80 units from the corner in flipped space.
            Str印刷番号位置Y = -SharedState.MaxWidthY2(_sectionIndex) - 80 - objSize.Height
            g.DrawString(_currentText, TextFonts, objBrush, Str印刷番号位置X, Str印刷番号位置Y)
            g.ScaleTransform(1, -1)

        ElseIf _labelSource = 3 Then   '（・）の描画指定　右下角部
            If Checkカラー印刷.Checked = True Then
                objPen = New Pen(Brushes.Red)
                objBrush = New SolidBrush(Color.Red)
            Else
                objPen = New Pen(Brushes.Black)
                objBrush = New SolidBrush(Color.Black)
            End If
            objPen.Width = 30

            PT(1) = SharedState.MaxWidthX2(_sectionIndex)
            PT(2) = SharedState.MaxWidthY2(_sectionIndex)
            g.DrawEllipse(objPen, PT(1) - 50, PT(2) - 50, 100, 100)
            g.ScaleTransform(1, -1)
            objSize = g.MeasureString(_currentText, TextFonts, 1000, InfoFmt)
            ' For right corners the caption starts 80 units right of the corner, so no width is
            ' subtracted.
            Str印刷番号位置X = SharedState.MaxWidthX2(_sectionIndex) + 80
            Str印刷番号位置Y = -SharedState.MaxWidthY2(_sectionIndex) - 80 - objSize.Height
            g.DrawString(_currentText, TextFonts, objBrush, Str印刷番号位置X, Str印刷番号位置Y)
            g.ScaleTransform(1, -1)

        ElseIf _labelSource = 4 Then   '（・）の描画指定　右上角部
            If Checkカラー印刷.Checked = True Then
                objPen = New Pen(Brushes.Red)
                objBrush = New SolidBrush(Color.Red)
            Else
                objPen = New Pen(Brushes.Black)
                objBrush = New SolidBrush(Color.Black)
            End If
            objPen.Width = 30
            PT(1) = SharedState.MaxWidthX2(_sectionIndex)
            PT(2) = SharedState.MaxWidthY1(_sectionIndex)
            g.DrawEllipse(objPen, PT(1) - 50, PT(2) - 50, 100, 100)
            g.ScaleTransform(1, -1)
            objSize = g.MeasureString(_currentText, TextFonts, 1000, InfoFmt)
            Str印刷番号位置X = SharedState.MaxWidthX2(_sectionIndex) + 80
            Str印刷番号位置Y = -SharedState.MaxWidthY1(_sectionIndex) + 80
            g.DrawString(_currentText, TextFonts, objBrush, Str印刷番号位置X, Str印刷番号位置Y)
            g.ScaleTransform(1, -1)
        End If

        Finally
            ' The pen and brush disposed here are whichever objects the selected branch created.
            TextFonts.Dispose()
            objPen.Dispose()
            objBrush.Dispose()
            InfoFmt.Dispose()
        End Try
    End Sub

End Class
End Namespace
