' Draws the fixed text shared by each printed page onto a Graphics in millimetre units: a version
' line, a diagnosis-type line, a large silver watermark and, optionally, a page number. It first
' writes the page margins into SharedState.PLeft and PTop, and every later position in the method
' is measured from them, so they must be set first. The page-number step reads the sheet counters
' and advances _pageNumber, so each call consumes one page number.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    Private Sub DrawXAxisFramePage(ByVal aa As System.Drawing.Graphics)
        Dim ab As System.Drawing.Font 'フォントの定義
        Dim ac As Single 'フォントサイズ
        Dim ad As System.Drawing.SolidBrush
        Dim ae As New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))
        ad = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))

        ac = 9
        ab = New Font(SharedState.InsatuFont, ac, FontStyle.Regular)

        Dim af As Single 'X座標
        Dim ag As Single 'Y座標
        Dim ah As New System.Drawing.StringFormat

        ' Every coordinate below is in millimetres, not pixels.
        aa.PageUnit = GraphicsUnit.Millimeter

        ' Offsets of 5 or less are subtracted from a base margin, and larger ones fall back to a
        ' fixed margin that equals the offset-5 result; e.g. a left offset of 3 gives PLeft 17,
        ' while 5 and above both give 15.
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
        ' With the page number printed at bottom centre, the whole layout moves 4 mm left.
        If Check頁印刷中央下.Checked = True Then
            SharedState.PLeft -= 4
        End If
        Dim ai As SizeF
        Dim aj As String = ""
        ' Mid from position 5 drops the first four characters of the version string.
        aj = Messages.ikw() & Strings.Mid(SharedState.VERSION, 5)
        ' The prefix is used only when Val reads a nonzero number from it; text that is empty or
        ' not numeric counts as 0.
        If Val(_versionPrefix) = 0 Then
            _currentText = Messages.ikx() & aj & SharedState.VERSIONSUB & Messages.iky()
        Else
            _currentText = _versionPrefix & Messages.ikz() & aj & SharedState.VERSIONSUB & Messages.iky()
        End If
        ab.Dispose()
        ac = 8
        If SharedState.InsatuFont = Messages.ә() Then
            ab = New Font(Messages.hqg(), ac, FontStyle.Regular)
        Else
            ab = New Font(Messages.idx(), ac, FontStyle.Regular)
        End If
        af = SharedState.PLeft
        ' The version line sits 10 mm above the top margin, and the diagnosis line below it 7 mm
        ' above.
        ag = SharedState.PTop - 10
        aa.DrawString(_currentText, ab, Brushes.Black, af, ag)

        ab.Dispose()
        ab = New Font(SharedState.InsatuFont, ac, FontStyle.Regular)
        ' Only values 0 to 5 build a new line; for any other value _currentText still holds the
        ' version text, which is then drawn again here.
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
        af = SharedState.PLeft
        ag = SharedState.PTop - 7
        aa.DrawString(_currentText, ab, Brushes.Black, af, ag)

        ab.Dispose()
        ' This is an exact match on 1.4. It centres the watermark horizontally at 205 mm, and the
        ' other branch at 105 mm.
        If _layoutMode = 1.4 Then

            ac = 72
            ab = New Font(Messages.ә(), ac, FontStyle.Bold)


            _currentText = Messages.ilh()
            ' The text is measured once and reused for all five copies, which are centred 50 mm
            ' apart from PTop+40 to PTop+240; with PTop 10 the centres fall at 50, 100, 150, 200
            ' and 250 mm.
            ai = aa.MeasureString(_currentText, ab, 5000, ah)
            af = 205 - ai.Width / 2
            ag = (SharedState.PTop + 40) - (ai.Height / 2)
            aa.DrawString(_currentText, ab, Brushes.Silver, af, ag)
            af = 205 - ai.Width / 2
            ag = (SharedState.PTop + 90) - (ai.Height / 2)
            aa.DrawString(_currentText, ab, Brushes.Silver, af, ag)
            af = 205 - ai.Width / 2
            ag = (SharedState.PTop + 140) - (ai.Height / 2)
            aa.DrawString(_currentText, ab, Brushes.Silver, af, ag)
            af = 205 - ai.Width / 2
            ag = (SharedState.PTop + 190) - (ai.Height / 2)
            aa.DrawString(_currentText, ab, Brushes.Silver, af, ag)
            af = 205 - ai.Width / 2
            ag = (SharedState.PTop + 240) - (ai.Height / 2)
            aa.DrawString(_currentText, ab, Brushes.Silver, af, ag)

        Else

            ac = 72
            ab = New Font(Messages.ә(), ac, FontStyle.Bold)


            _currentText = Messages.ili()
            ai = aa.MeasureString(_currentText, ab, 5000, ah)
            af = 105 - ai.Width / 2
            ag = (SharedState.PTop + 40) - (ai.Height / 2)
            aa.DrawString(_currentText, ab, Brushes.Silver, af, ag)
            af = 105 - ai.Width / 2
            ag = (SharedState.PTop + 90) - (ai.Height / 2)
            aa.DrawString(_currentText, ab, Brushes.Silver, af, ag)
            af = 105 - ai.Width / 2
            ag = (SharedState.PTop + 140) - (ai.Height / 2)
            aa.DrawString(_currentText, ab, Brushes.Silver, af, ag)
            af = 105 - ai.Width / 2
            ag = (SharedState.PTop + 190) - (ai.Height / 2)
            aa.DrawString(_currentText, ab, Brushes.Silver, af, ag)
            af = 105 - ai.Width / 2
            ag = (SharedState.PTop + 240) - (ai.Height / 2)
            aa.DrawString(_currentText, ab, Brushes.Silver, af, ag)

        End If

        ab.Dispose()
        ac = 10.5
        ab = New Font(SharedState.InsatuFont, ac, FontStyle.Regular)
        If Me.Checkページ印刷.Checked = True Then
            If _sheetKind = 31 And Check平面図.Checked And _sheetCounts(5) + 1 > 0 And _sheetCounts(5) + 1 > _pageNumber Then
                _currentText = Messages.inp() & (_sheetCounts(5) + 1)
                _pageNumber = _sheetCounts(5) + 1
            ElseIf _sheetKind = 32 And Check金物一覧表.Checked And Check平面図金物.Checked And _sheetCounts(17) + SharedState.Kaidate + 1 > 0 And _sheetCounts(17) + SharedState.Kaidate + 1 > _pageNumber Then
                _currentText = Messages.inp() & (_sheetCounts(17) + SharedState.Kaidate + 1)
                _pageNumber = _sheetCounts(17) + SharedState.Kaidate + 1
            ElseIf _sheetKind = 32 And Check金物一覧表.Checked = False And Check平面図金物.Checked And _sheetCounts(17) + 1 > 0 And _sheetCounts(17) + 1 > _pageNumber Then
                _currentText = Messages.inp() & (_sheetCounts(17) + 1)
                _pageNumber = _sheetCounts(17) + 1
            ElseIf Check表紙.Checked = True Then
                _currentText = Messages.inp() & CStr(_pageNumber)
            ElseIf Fix(Val(Text印刷開始番号.Text)) <= 0 Then
                _currentText = Messages.inp() & CStr(_pageNumber)
            Else
                ' The count is shifted by start−1; e.g. _pageNumber 1 with start 5 prints 5.
                _currentText = Messages.inp() & CStr(_pageNumber + Fix(Val(Text印刷開始番号.Text)) - 1)
            End If
            ' The increment runs after the text is built, whichever branch chose the number.
            _pageNumber = _pageNumber + 1

            ' Bottom-centre numbers are centred at PLeft+90 in layout mode 1 (otherwise +180),
            ' with their bottom edge at PTop+275.
            If Check頁印刷中央下.Checked Then
                _currentText = _currentText & Messages.inq()
                ai = aa.MeasureString(_currentText, ab, 1000, ah) '文字列のサイズを取得
                If _layoutMode = 1 Then
                    af = SharedState.PLeft + 90 - ai.Width / 2
                Else
                    af = SharedState.PLeft + 180 - ai.Width / 2
                End If
                ag = (SharedState.PTop + 275) - ai.Height
                aa.DrawString(_currentText, ab, Brushes.Black, af, ag)
            Else
                ' Otherwise the number is right-aligned at PLeft+175 or PLeft+385 on the
                ' version-line row.
                ai = aa.MeasureString(_currentText, ab, 1000, ah) '文字列のサイズを取得
                If _layoutMode = 1 Then
                    af = SharedState.PLeft + 175 - ai.Width
                Else
                    af = SharedState.PLeft + 385 - ai.Width
                End If
                ag = SharedState.PTop - 10
                aa.DrawString(_currentText, ab, Brushes.Black, af, ag)
            End If
        End If
        ab.Dispose()
        ae.Dispose()
        ad.Dispose()
    End Sub

End Class

End Namespace
