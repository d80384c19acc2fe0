' Draws the fixed parts of one printed page onto the given Graphics, using millimetre units. These
' are a version header, a second header line chosen by SharedState.SindanNaiyoChk, one large
' silver text repeated five times down the page, and optionally a page number. The margins come
' from _leftOffset and _topOffset and are written into SharedState.PLeft and PTop, and every
' position below is measured from them. The page number reads and then advances the form field
' _pageNumber, so successive calls number successive pages.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.PowerPacks
Imports StructuralCalc
Namespace TaiChk6
Partial Public Class insatu
	Inherits System.Windows.Forms.Form

	Private Sub DrawGeneralWallElementPage(ByVal Printer As Graphics)
		Dim pn As Pen
		Dim t As Font
		Dim fSize As Single
		Dim br As SolidBrush

        pn = New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        br = New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
        pn.Dispose()
        br.Dispose()
        fSize = 9
        t = New Font(SharedState.InsatuFont, fSize, FontStyle.Regular)

        Dim sf As New StringFormat

		' Every coordinate after this point is in millimetres, including the fixed offsets such as
		' 205, 275 and 385.
		Printer.PageUnit = GraphicsUnit.Millimeter

        ' Small offsets are compensated. For example, _leftOffset 3 gives PLeft 17, and 6 or more
        ' gives a flat 15. A negative offset pushes the margin past 20.
        If _leftOffset <= 5 Then
            SharedState.PLeft = 20 - _leftOffset
        Else
            SharedState.PLeft = 15
        End If
        ' Same rule for the top margin. _topOffset 2 gives PTop 13, and anything above 5 gives 10.
        If _topOffset <= 5 Then
            SharedState.PTop = 15 - _topOffset
        Else
            SharedState.PTop = 10
        End If

        ' When the page number is centred at the bottom, the whole page shifts 4 mm left.
        If Check頁印刷中央下.Checked Then SharedState.PLeft -= 4

        ''Pﾘﾝﾄ設定への表示
        Dim a As String = ""
        ' Mid with start 5 keeps SharedState.VERSION from its fifth character onward.
        a = Messages.ikw() & Mid(SharedState.VERSION, 5)
        ' Val returns 0 for an empty or non-numeric prefix, so such a prefix selects the first
        ' form of the header.
        If Val(_versionPrefix) = 0 Then
            _currentText = Messages.ikx() & a & SharedState.VERSIONSUB & Messages.iky()
        Else
            _currentText = _versionPrefix & Messages.ikz() & a & SharedState.VERSIONSUB & Messages.iky()
        End If
        fSize = 8
        t.Dispose()
        ' The header font depends on which font name is configured for printing.
        If SharedState.InsatuFont = Messages.ә Then
            t = New Font(Messages.hqg, fSize, FontStyle.Regular)
        Else
            t = New Font(Messages.idx, fSize, FontStyle.Regular)
        End If
        Dim posX As Single = CSng(SharedState.PLeft)
        ' The version line sits 10 mm above the top margin, which puts it in the top border area.
        Dim posY As Single = CSng(SharedState.PTop - 10)
        Printer.DrawString(_currentText, t, Brushes.Black, posX, posY)

        t.Dispose()
        t = New Font(SharedState.InsatuFont, fSize, FontStyle.Regular)

        ' If SindanNaiyoChk is outside 0 to 5, no branch runs and _currentText still holds the
        ' version text, which is then drawn a second time here.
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
        ' The second header line is 3 mm below the version line.
        Dim posX2 As Single = CSng(SharedState.PLeft)
        Dim posY2 As Single = CSng(SharedState.PTop - 7)
        Printer.DrawString(_currentText, t, Brushes.Black, posX2, posY2)

        ' The repeated text is centred horizontally on x = 205 when _layoutMode is 1.4, and on x =
        ' 105 otherwise. A measured width of 60 gives x = 175 or 75.
        If _layoutMode = 1.4 Then
            fSize = 72
            t.Dispose()
            t = New Font(Messages.ә, fSize, FontStyle.Bold)
            _currentText = Messages.ilh()
            ' The text is measured once and that size is reused for all five copies. The copies
            ' are vertically centred on PTop + 40, 90, 140, 190 and 240, which spaces them 50 mm
            ' apart.
            Dim sizeF1 As SizeF = Printer.MeasureString(_currentText, t, 5000, sf)
            Dim posX3 As Single = 205 - CSng(sizeF1.Width / 2)
            Dim posY3 As Single = CSng(SharedState.PTop + 40 - sizeF1.Height / 2)
            Printer.DrawString(_currentText, t, Brushes.Silver, posX3, posY3)

            Dim posX4 As Single = 205 - CSng(sizeF1.Width / 2)
            Dim posY4 As Single = CSng(SharedState.PTop + 90 - sizeF1.Height / 2)
            Printer.DrawString(_currentText, t, Brushes.Silver, posX4, posY4)

            Dim posX5 As Single = 205 - CSng(sizeF1.Width / 2)
            Dim posY5 As Single = CSng(SharedState.PTop + 140 - sizeF1.Height / 2)
            Printer.DrawString(_currentText, t, Brushes.Silver, posX5, posY5)

            Dim posX6 As Single = 205 - CSng(sizeF1.Width / 2)
            Dim posY6 As Single = CSng(SharedState.PTop + 190 - sizeF1.Height / 2)
            Printer.DrawString(_currentText, t, Brushes.Silver, posX6, posY6)

            Dim posX7 As Single = 205 - CSng(sizeF1.Width / 2)
            Dim posY7 As Single = CSng(SharedState.PTop + 240 - sizeF1.Height / 2)
            Printer.DrawString(_currentText, t, Brushes.Silver, posX7, posY7)
        Else
            fSize = 72
            t.Dispose()
            t = New Font(Messages.ә, fSize, FontStyle.Bold)
            _currentText = Messages.ili()
            Dim sizeF1 As SizeF = Printer.MeasureString(_currentText, t, 5000, sf)
            Dim posX3 As Single = 105 - CSng(sizeF1.Width / 2)
            Dim posY3 As Single = CSng(SharedState.PTop + 40 - sizeF1.Height / 2)
            Printer.DrawString(_currentText, t, Brushes.Silver, posX3, posY3)

            Dim posX4 As Single = 105 - CSng(sizeF1.Width / 2)
            Dim posY4 As Single = CSng(SharedState.PTop + 90 - sizeF1.Height / 2)
            Printer.DrawString(_currentText, t, Brushes.Silver, posX4, posY4)

            Dim posX5 As Single = 105 - CSng(sizeF1.Width / 2)
            Dim posY5 As Single = CSng(SharedState.PTop + 140 - sizeF1.Height / 2)
            Printer.DrawString(_currentText, t, Brushes.Silver, posX5, posY5)

            Dim posX6 As Single = 105 - CSng(sizeF1.Width / 2)
            Dim posY6 As Single = CSng(SharedState.PTop + 190 - sizeF1.Height / 2)
            Printer.DrawString(_currentText, t, Brushes.Silver, posX6, posY6)

            Dim posX7 As Single = 105 - CSng(sizeF1.Width / 2)
            Dim posY7 As Single = CSng(SharedState.PTop + 240 - sizeF1.Height / 2)
            Printer.DrawString(_currentText, t, Brushes.Silver, posX7, posY7)
        End If

        fSize = 10.5
        t.Dispose()
        t = New Font(SharedState.InsatuFont, fSize, FontStyle.Regular)

        ' A page number is printed only when this box is checked, and _pageNumber advances only in
        ' that case.
        If Checkページ印刷.Checked Then

            '通し番号
            If _sheetKind = 31 And Check平面図.Checked And _sheetCounts(5) + 1 > 0 And (_sheetCounts(5) + 1 > _pageNumber) Then
                _currentText = Messages.inp() & (_sheetCounts(5) + 1)
                _pageNumber = CInt(_sheetCounts(5) + 1)
            ElseIf _sheetKind = 32 And Check金物一覧表.Checked And Check平面図金物.Checked And _sheetCounts(17) + SharedState.Kaidate + 1 > 0 And (_sheetCounts(17) + SharedState.Kaidate + 1 > _pageNumber) Then
                _currentText = Messages.inp() & (_sheetCounts(17) + SharedState.Kaidate + 1)
                _pageNumber = CInt(_sheetCounts(17) + SharedState.Kaidate + 1)
            ElseIf _sheetKind = 32 And (Not Check金物一覧表.Checked) And Check平面図金物.Checked And _sheetCounts(17) + 1 > 0 And (_sheetCounts(17) + 1 > _pageNumber) Then
                _currentText = Messages.inp() & (_sheetCounts(17) + 1)
                _pageNumber = CInt(_sheetCounts(17) + 1)
            ElseIf Check表紙.Checked Then
                _currentText = Messages.inp() & _pageNumber
            Else
                ' A start number shifts the printed value without changing the counter. Start 10
                ' with _pageNumber 3 prints 12. A non-numeric or zero entry gives no shift.
                ' Because + binds tighter than &, the sum is computed before it is joined to the
                ' text.
                If Fix(Val(Text印刷開始番号.Text)) <= 0 Then
                    _currentText = Messages.inp() & _pageNumber
                Else
                    _currentText = Messages.inp() & _pageNumber + Fix(Val(Text印刷開始番号.Text)) - 1
                End If
            End If
            ' The counter always advances by one after any branch, including after a jump above.
            _pageNumber = _pageNumber + 1
            '頁印刷中央下
            If Check頁印刷中央下.Checked Then
                _currentText = _currentText & Messages.inq()
                Dim sizeF1 As SizeF = Printer.MeasureString(_currentText, t, 1000, sf)

                ' The bottom-centred number is centred on PLeft+90 for _layoutMode 1 and on
                ' PLeft+180 otherwise. Its bottom edge sits at PTop+275.
                If _layoutMode = 1 Then
                    posX = CSng(SharedState.PLeft + 90 - sizeF1.Width / 2)
                    posY = CSng(SharedState.PTop + 275 - sizeF1.Height)
                    Printer.DrawString(_currentText, t, Brushes.Black, posX, posY)
                Else
                    posX = CSng(SharedState.PLeft + 180 - sizeF1.Width / 2)
                    posY = CSng(SharedState.PTop + 275 - sizeF1.Height)
                    Printer.DrawString(_currentText, t, Brushes.Black, posX, posY)
                End If
            Else
                ' Otherwise the number is right-aligned so that it ends at PLeft+175 or PLeft+385,
                ' on the same line as the version header.
                Dim sizeF1 As SizeF = Printer.MeasureString(_currentText, t, 1000, sf)

                If _layoutMode = 1 Then
                    posX = CSng(SharedState.PLeft + 175 - sizeF1.Width)
                    posY = CSng(SharedState.PTop - 10)
                    Printer.DrawString(_currentText, t, Brushes.Black, posX, posY)
                Else
                    posX = CSng(SharedState.PLeft + 385 - sizeF1.Width)
                    posY = CSng(SharedState.PTop - 10)
                    Printer.DrawString(_currentText, t, Brushes.Black, posX, posY)
                End If
            End If
        End If
        ' Only the last font is still undisposed here. Each earlier font was disposed before it
        ' was replaced.
        t.Dispose()
    End Sub
End Class
End Namespace
