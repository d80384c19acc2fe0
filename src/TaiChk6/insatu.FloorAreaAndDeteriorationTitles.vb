' Draws parts of a printed report page onto a Graphics surface, working in millimetres.
' DrawFloorAreaTitle and DrawSummaryBlock each draw a 10 mm heading band at SharedState.PTop and
' move the shared _currentY to the band's lower edge, so later drawing on the page continues below
' it. DrawDeteriorationPage sets SharedState.PLeft and PTop from the offset fields, which the
' heading methods then read; it therefore has to run first when both are used. It also writes
' header text into the top margin, a large silver text repeated five times down the page, and a
' page number taken from the shared _pageNumber counter. Each method creates its own pen, brush,
' font and StringFormat and disposes them before returning.
Imports StructuralCalc
Imports VB = Microsoft.VisualBasic

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    '------------------------------------------------------------------------------------------
    Private Sub DrawFloorAreaTitle(ByVal g As System.Drawing.Graphics)
        ' Pen and brush start out black, and the 9 pt font is replaced before any text is drawn.
        Dim ppendashi As New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(VB.RGB(0, 0, 0))) 'PenShapeの設定。実線を指定
        Dim Brush As New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(VB.RGB(0, 0, 0)))
        Dim fontsize As Single = 9
        Dim sfont As System.Drawing.Font = New System.Drawing.Font(SharedState.InsatuFont, fontsize, FontStyle.Regular)
        Dim x As Single
        Dim y As Single
        Dim sformat As New System.Drawing.StringFormat
        Dim strSize, wSize As SizeF
        Dim polyPionts() As Point = New Point() {New Point(-3000, -3000), New Point(-1000, -3000), New Point(-2500, -500)}
        Dim mypoint() As Single
        ' ReDim gives indices 0 to 4; only 1 to 4 are used, as the x, y, width and height of the
        ' grey fill.
        ReDim mypoint(4)
        ' From here on every coordinate, the 180 mm width, the 10 mm band and the 0.3 pen width
        ' are in millimetres, and MeasureString also returns millimetres.
        g.PageUnit = GraphicsUnit.Millimeter

        ' Report type 2 gets only top and bottom rules with left-aligned 12 pt text; any other
        ' value gets a grey, fully boxed band with a centred 16 pt title.
        If SharedState.HokokusyoBango = 2 Then
            ppendashi.Width = 0.3 '実線太さの設定
            _currentY = SharedState.PTop
            ' _startY keeps the band's top edge so the vertical sides can be drawn once _currentY
            ' has moved down.
            _startY = _currentY
            g.DrawLine(ppendashi, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY) '長方形表示
            fontsize = 12
            sfont.Dispose()
            sfont = New System.Drawing.Font(SharedState.InsatuFont, fontsize, FontStyle.Regular)
            _currentText = Messages.iyg

            strSize = g.MeasureString(_currentText, sfont, 5000, sformat)
            x = SharedState.PLeft + 5
            ' Centres the text vertically on the band's midline at _currentY + 5; for example, a
            ' text height of 4.2 mm gives y = PTop + 2.9.
            y = _currentY + 5 - strSize.Height / 2
            g.DrawString(_currentText, sfont, Brushes.Black, x, y)
            ' Moves _currentY to the band's lower edge, which is where the caller's next block
            ' starts.
            _currentY = _currentY + 10
            g.DrawLine(ppendashi, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY) '長方形表示
        Else
            ppendashi.Width = 0.3 '実線太さの設定
            _currentY = SharedState.PTop
            _startY = _currentY
            ' The brush is turned light grey only for the fill; the text is drawn with
            ' Brushes.Black.
            Brush.Color = System.Drawing.ColorTranslator.FromOle(VB.RGB(208, 208, 208))
            mypoint(1) = SharedState.PLeft
            mypoint(2) = _currentY
            mypoint(3) = 180
            mypoint(4) = 10
            ' The fill is drawn before the rules so that the lines stay visible on top of it.
            g.FillRectangle(Brush, mypoint(1), mypoint(2), mypoint(3), mypoint(4))
            g.DrawLine(ppendashi, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY) '長方形表示
            fontsize = 16
            sfont.Dispose()
            sfont = New System.Drawing.Font(SharedState.InsatuFont, fontsize, FontStyle.Regular)
            _currentText = Messages.ind

            strSize = g.MeasureString(_currentText, sfont, 5000, sformat)
            ' Centres the title across the 180 mm width; for example, a 40 mm wide string starts
            ' at PLeft + 70.
            x = SharedState.PLeft + ((180 - strSize.Width) / 2)
            y = _currentY + 5 - strSize.Height / 2
            g.DrawString(_currentText, sfont, Brushes.Black, x, y)
            _currentY = _currentY + 10
            g.DrawLine(ppendashi, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY) '長方形表示
            ' These two vertical sides, from _startY to _currentY, close the box; the type 2
            ' branch has no sides.
            g.DrawLine(ppendashi, SharedState.PLeft, _startY, SharedState.PLeft, _currentY) '長方形表示
            g.DrawLine(ppendashi, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY) '長方形表示
        End If
        sfont.Dispose()
        ppendashi.Dispose()
        Brush.Dispose()
        sformat.Dispose()
    End Sub
    ''' <summary>
    ''' Sets the page margins, draws the header lines and the repeated large silver text, then
    ''' prints the page number and advances _pageNumber by one.
    ''' </summary>
    Private Sub DrawDeteriorationPage(ByVal g As System.Drawing.Graphics)
        Dim ppendashi As New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(VB.RGB(0, 0, 0))) 'PenShapeの設定。実線を指定
        Dim Brush As New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(VB.RGB(0, 0, 0)))
        Dim fontsize As Single = 9
        Dim sfont As System.Drawing.Font = New System.Drawing.Font(SharedState.InsatuFont, fontsize, FontStyle.Regular)
        Dim x As Single
        Dim y As Single
        Dim sformat As New System.Drawing.StringFormat
        Dim strSize As SizeF
        Dim DSBtm, shr As String
        g.PageUnit = GraphicsUnit.Millimeter

        ' With _leftOffset at 3, PLeft = 17; any offset above 5 gives a fixed 15, and both rules
        ' give 15 at exactly 5. PTop works the same way: 15 - offset, or a fixed 10.
        If _leftOffset <= 5 Then SharedState.PLeft = 20 - _leftOffset Else SharedState.PLeft = 15
        If _topOffset <= 5 Then SharedState.PTop = 15 - _topOffset Else SharedState.PTop = 10
        'ｐＰＰダッシュの微調整
        If Check頁印刷中央下.Checked = True Then SharedState.PLeft -= 4

        '説明書き
        Dim tname As String = ""
        ' Mid with a start of 5 keeps SharedState.VERSION from its fifth character onward.
        tname = Messages.ikw + Mid(SharedState.VERSION, 5)
        ' Val reads only a leading number, so a prefix that does not begin with a nonzero number
        ' uses the ikx wording, and any other prefix is placed in front of the ikz wording.
        If Val(_versionPrefix) = 0 Then _currentText = Messages.ikx + tname + SharedState.VERSIONSUB + Messages.iky Else _currentText = _versionPrefix & Messages.ikz & tname & SharedState.VERSIONSUB & Messages.iky
        fontsize = 8
        sfont.Dispose()
        ' The font for this header line depends on whether SharedState.InsatuFont equals
        ' Messages.ә.
        If SharedState.InsatuFont = Messages.ә Then
            sfont = New System.Drawing.Font(Messages.hqg, fontsize, FontStyle.Regular)
        Else
            sfont = New System.Drawing.Font(Messages.idx, fontsize, FontStyle.Regular)
        End If

        x = SharedState.PLeft
        ' This line sits 10 mm above PTop, inside the top margin; the next line goes 3 mm lower,
        ' at PTop - 7.
        y = SharedState.PTop - 10
        g.DrawString(_currentText, sfont, Brushes.Black, x, y)

        '説明書き
        sfont.Dispose()
        sfont = New System.Drawing.Font(SharedState.InsatuFont, fontsize, FontStyle.Regular)
        ' Only SindanNaiyoChk values 0 to 5 replace _currentText; any other value leaves the
        ' version line in place, and it is drawn again at PTop - 7.
        If SharedState.SindanNaiyoChk = 0 Then
            _currentText = (Messages.ila & SharedState.EhimeSyosiki(3) & Messages.ilb)
        ElseIf SharedState.SindanNaiyoChk = 1 Then
            _currentText = (Messages.ila & SharedState.EhimeSyosiki(3) & Messages.ilc)
        ElseIf SharedState.SindanNaiyoChk = 2 Then
            _currentText = (Messages.ila & SharedState.EhimeSyosiki(3) & Messages.ild)
        ElseIf SharedState.SindanNaiyoChk = 3 Then
            _currentText = (Messages.ila & SharedState.EhimeSyosiki(3) & Messages.ile)
        ElseIf SharedState.SindanNaiyoChk = 4 Then
            _currentText = (Messages.ila & SharedState.EhimeSyosiki(3) & Messages.ilf)
        ElseIf SharedState.SindanNaiyoChk = 5 Then
            _currentText = (Messages.ila & SharedState.EhimeSyosiki(3) & Messages.ilg)
        End If
        x = SharedState.PLeft
        y = SharedState.PTop - 7
        g.DrawString(_currentText, sfont, Brushes.Black, x, y)

        '検査(報告書)
        If _layoutMode = 1.4 Then
            fontsize = 72
            sfont.Dispose()
            sfont = New System.Drawing.Font(Messages.ә, fontsize, FontStyle.Bold)
            _currentText = Messages.ilh
            strSize = g.MeasureString(_currentText, sfont, 5000, sformat)
            ' Each copy is centred on the point; for example, a 60 mm wide string at centre 205
            ' starts at x = 175.
            x = 205 - strSize.Width / 2
            y = SharedState.PTop + 40 - strSize.Height / 2
            g.DrawString(_currentText, sfont, Brushes.Silver, x, y)
            x = 205 - strSize.Width / 2
            y = SharedState.PTop + 90 - strSize.Height / 2
            g.DrawString(_currentText, sfont, Brushes.Silver, x, y)
            x = 205 - strSize.Width / 2
            y = SharedState.PTop + 140 - strSize.Height / 2
            g.DrawString(_currentText, sfont, Brushes.Silver, x, y)
            x = 205 - strSize.Width / 2
            y = SharedState.PTop + 190 - strSize.Height / 2
            g.DrawString(_currentText, sfont, Brushes.Silver, x, y)
            x = 205 - strSize.Width / 2
            y = SharedState.PTop + 240 - strSize.Height / 2
            g.DrawString(_currentText, sfont, Brushes.Silver, x, y)

        Else
            fontsize = 72
            sfont.Dispose()
            sfont = New System.Drawing.Font(Messages.ә, fontsize, FontStyle.Bold)
            _currentText = Messages.ili
            strSize = g.MeasureString(_currentText, sfont, 5000, sformat)
            x = 105 - strSize.Width / 2
            y = SharedState.PTop + 40 - strSize.Height / 2
            g.DrawString(_currentText, sfont, Brushes.Silver, x, y)
            x = 105 - strSize.Width / 2
            y = SharedState.PTop + 90 - strSize.Height / 2
            g.DrawString(_currentText, sfont, Brushes.Silver, x, y)
            x = 105 - strSize.Width / 2
            y = SharedState.PTop + 140 - strSize.Height / 2
            g.DrawString(_currentText, sfont, Brushes.Silver, x, y)
            x = 105 - strSize.Width / 2
            y = SharedState.PTop + 190 - strSize.Height / 2
            g.DrawString(_currentText, sfont, Brushes.Silver, x, y)
            x = 105 - strSize.Width / 2
            y = SharedState.PTop + 240 - strSize.Height / 2
            g.DrawString(_currentText, sfont, Brushes.Silver, x, y)
        End If

        fontsize = 10.5
        sfont.Dispose()
        sfont = New System.Drawing.Font(SharedState.InsatuFont, fontsize, FontStyle.Regular)

        ' The first three cases jump the number to a sheet count plus one when that is larger than
        ' _pageNumber. For example, with _sheetCounts(5) = 3 and _pageNumber = 2, the page prints
        ' as 4 and the counter ends at 5 after the increment below. VB's And evaluates every
        ' operand, so the sheet counts are read even when the kind test fails.
        If Checkページ印刷.Checked = True Then
            If (_sheetKind = 31 And Check平面図.Checked = True) And (_sheetCounts(5) + 1 > 0) And (_sheetCounts(5) + 1 > _pageNumber) Then
                _currentText = Messages.inp & _sheetCounts(5) + 1
                _pageNumber = _sheetCounts(5) + 1
            ElseIf (_sheetKind = 32 And Check金物一覧表.Checked = True And Check平面図金物.Checked = True) And (_sheetCounts(17) + SharedState.Kaidate + 1 > 0) And (_sheetCounts(17) + SharedState.Kaidate + 1 > _pageNumber) Then
                _currentText = Messages.inp & _sheetCounts(17) + SharedState.Kaidate + 1
                _pageNumber = _sheetCounts(17) + SharedState.Kaidate + 1
            ElseIf (_sheetKind = 32 And Check金物一覧表.Checked = False And Check平面図金物.Checked = True) And (_sheetCounts(17) + 1 > 0) And (_sheetCounts(17) + 1 > _pageNumber) Then
                _currentText = Messages.inp & _sheetCounts(17) + 1
                _pageNumber = _sheetCounts(17) + 1
            ElseIf Check表紙.Checked = True Then
                _currentText = Messages.inp & _pageNumber
            ElseIf Fix(Val(Text印刷開始番号.Text)) <= 0 Then
                _currentText = Messages.inp & _pageNumber
            Else
                ' Shifts numbering by the start number; for example, a start of 10 with
                ' _pageNumber = 3 prints 12.
                _currentText = Messages.inp & (_pageNumber + Fix(Val(Text印刷開始番号.Text)) - 1)
            End If
            ' The counter persists between calls, so each page drawn moves it on by one.
            _pageNumber = _pageNumber + 1

            If Check頁印刷中央下.Checked = True Then
                _currentText = _currentText + Messages.inq

                strSize = g.MeasureString(_currentText, sfont, 1000, sformat)
                ' _layoutMode 1 centres the number at PLeft + 90; any other value centres it at
                ' PLeft + 180.
                If _layoutMode = 1 Then
                    x = SharedState.PLeft + 90 - (strSize.Width / 2)
                Else
                    x = SharedState.PLeft + 180 - (strSize.Width / 2)
                End If
                ' Subtracting the measured height puts the bottom of the text at PTop + 275.
                y = SharedState.PTop + 275 - strSize.Height
                g.DrawString(_currentText, sfont, Brushes.Black, x, y)
            Else
                ' Without bottom-centre placement, the number is right-aligned at PLeft + 175 (or
                ' + 385 outside mode 1) and placed level with the version line, at PTop - 10.
                strSize = g.MeasureString(_currentText, sfont, 1000, sformat)
                If _layoutMode = 1 Then
                    x = SharedState.PLeft + 175 - strSize.Width
                Else
                    x = SharedState.PLeft + 385 - strSize.Width
                End If
                y = SharedState.PTop - 10
                g.DrawString(_currentText, sfont, Brushes.Black, x, y)
            End If
        End If
        sfont.Dispose()
        ppendashi.Dispose()
        Brush.Dispose()
        sformat.Dispose()
    End Sub
    ''' <summary>
    ''' Draws the 10 mm summary heading band at PTop and leaves _currentY at its lower edge; it also
    ''' clears the _isPrinting flag when that flag is set.
    ''' </summary>
    Private Sub DrawSummaryBlock(ByVal g As System.Drawing.Graphics)
        Dim ppendashi As New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(VB.RGB(0, 0, 0))) 'PenShapeの設定。実線を指定
        Dim Brush As New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(VB.RGB(0, 0, 0)))
        Dim fontsize As Single = 9
        Dim sfont As System.Drawing.Font = New System.Drawing.Font(SharedState.InsatuFont, fontsize, FontStyle.Regular)
        Dim x As Single
        Dim y As Single
        Dim sformat As New System.Drawing.StringFormat
        Dim strSize, wSize As SizeF
        Dim polyPionts() As Point = New Point() {New Point(-3000, -3000), New Point(-1000, -3000), New Point(-2500, -500)}
        Dim mypoint() As Single
        ReDim mypoint(4)
        g.PageUnit = GraphicsUnit.Millimeter

        ' Same layout as DrawFloorAreaTitle but 181 mm wide, so its edges do not line up with that
        ' block.
        If SharedState.HokokusyoBango = 2 Then
            ppendashi.Width = 0.3 '実線太さの設定
            _currentY = SharedState.PTop
            _startY = _currentY
            g.DrawLine(ppendashi, SharedState.PLeft, _currentY, SharedState.PLeft + 181, _currentY) '長方形表示
            fontsize = 12
            sfont.Dispose()
            sfont = New System.Drawing.Font(SharedState.InsatuFont, fontsize, FontStyle.Regular)
            _currentText = Messages.iyf

            strSize = g.MeasureString(_currentText, sfont, 5000, sformat)
            x = SharedState.PLeft + 5
            y = _currentY + 5 - strSize.Height / 2
            g.DrawString(_currentText, sfont, Brushes.Black, x, y)
            _currentY = _currentY + 10
            g.DrawLine(ppendashi, SharedState.PLeft, _currentY, SharedState.PLeft + 181, _currentY) '長方形表示
        Else
            ppendashi.Width = 0.3 '実線太さの設定
            _currentY = SharedState.PTop
            _startY = _currentY
            Brush.Color = System.Drawing.ColorTranslator.FromOle(VB.RGB(208, 208, 208))
            mypoint(1) = SharedState.PLeft
            mypoint(2) = _currentY
            mypoint(3) = 181
            mypoint(4) = 10
            g.FillRectangle(Brush, mypoint(1), mypoint(2), mypoint(3), mypoint(4))
            g.DrawLine(ppendashi, SharedState.PLeft, _currentY, SharedState.PLeft + 181, _currentY) '長方形表示
            fontsize = 16
            sfont.Dispose()
            sfont = New System.Drawing.Font(SharedState.InsatuFont, fontsize, FontStyle.Regular)
            _currentText = Messages.ine

            strSize = g.MeasureString(_currentText, sfont, 5000, sformat)
            ' Centres the title across the 181 mm width; for example, a 41 mm wide string starts
            ' at PLeft + 70.
            x = SharedState.PLeft + ((181 - strSize.Width) / 2)
            y = _currentY + 5 - strSize.Height / 2
            g.DrawString(_currentText, sfont, Brushes.Black, x, y)
            _currentY = _currentY + 10
            g.DrawLine(ppendashi, SharedState.PLeft, _currentY, SharedState.PLeft + 181, _currentY) '長方形表示
            g.DrawLine(ppendashi, SharedState.PLeft, _startY, SharedState.PLeft, _currentY) '長方形表示
            g.DrawLine(ppendashi, SharedState.PLeft + 181, _startY, SharedState.PLeft + 181, _currentY) '長方形表示
        End If
        ' A new 8 pt font is created here and disposed straight away, without being used for any
        ' drawing.
        fontsize = 8
        sfont.Dispose()
        sfont = New System.Drawing.Font(SharedState.InsatuFont, fontsize, FontStyle.Regular)
        sfont.Dispose()
        ppendashi.Dispose()
        Brush.Dispose()
        sformat.Dispose()

        ' Resets _isPrinting to False, so a later check of the flag sees that this block has been
        ' drawn.
        If _isPrinting = True Then
            _isPrinting = False
            Exit Sub
        End If
    End Sub

End Class
End Namespace
