' Draws the header, page-number footer and large repeated silver text of one printed page onto a
' caller-supplied Graphics, working in millimetres. It reads and writes shared margins in
' SharedState and keeps the running page counter in _pageNumber, so calls must come in page order
' for the numbering to advance. _currentText is reused as the scratch string for every piece of
' text drawn.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each call consumes one page number when page printing is on, and disposes every font, pen
    ''' and brush it creates before returning.
    ''' </summary>
    Private Sub DrawInterviewPage(ByVal aa As Graphics)
        Dim printFont As System.Drawing.Font
        Dim Pitch As Single
        Dim MyBrush As SolidBrush
        Dim MyPen As New System.Drawing.Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        MyBrush = New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Pitch = 9
        printFont = New System.Drawing.Font(SharedState.InsatuFont, Pitch, FontStyle.Regular)

        Dim PNowX, PNowY As Single
        Dim astrFormat As New StringFormat
        ' From here on every coordinate and MeasureString result is in millimetres, while font
        ' sizes stay in points.
        aa.PageUnit = GraphicsUnit.Millimeter
        ' Small printer offsets are subtracted from the default margin, so an offset of 3 gives
        ' PLeft 17. Anything above 5 falls back to 15, which is the same value offset 5 produces,
        ' so the margin does not jump at the threshold.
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
        ' When the page number is centred at the bottom, the whole page shifts 4 mm left.
        If Check頁印刷中央下.Checked = True Then
            SharedState.PLeft = SharedState.PLeft - 4
        End If

        Dim SzPage As SizeF
        Dim V1 As String = ""
        ' Mid from position 5 drops the first four characters of VERSION before the remainder is
        ' appended to the version text.
        V1 = Messages.ikw() & VB.Mid(SharedState.VERSION, 5)
        ' A prefix whose numeric value is zero, including a non-numeric one, takes the first form;
        ' any other prefix is printed in front of the version.
        If Val(_versionPrefix) = 0 Then
            _currentText = Messages.ikx() & V1 & SharedState.VERSIONSUB & Messages.iky()
        Else
            _currentText = _versionPrefix & Messages.ikz() & V1 & SharedState.VERSIONSUB & Messages.iky()
        End If

        Pitch = 8
        printFont.Dispose()
        ' The header font depends on whether the chosen print font matches this particular font
        ' name.
        If SharedState.InsatuFont = Messages.ә() Then
            printFont = New System.Drawing.Font(Messages.hqg(), Pitch, FontStyle.Regular)
        Else
            printFont = New System.Drawing.Font(Messages.idx(), Pitch, FontStyle.Regular)
        End If
        PNowX = SharedState.PLeft
        PNowY = SharedState.PTop - 10
        aa.DrawString(_currentText, printFont, Brushes.Black, PNowX, PNowY)

        printFont.Dispose()
        printFont = New System.Drawing.Font(SharedState.InsatuFont, Pitch, FontStyle.Regular)
        ' Each value from 0 to 5 picks a different suffix after the same lead text and
        ' EhimeSyosiki(3). Values outside 0–5 leave _currentText unchanged before the draw below.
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

        PNowX = SharedState.PLeft
        PNowY = SharedState.PTop - 7
        aa.DrawString(_currentText, printFont, Brushes.Black, PNowX, PNowY)

        printFont.Dispose()
        ' This is an exact floating-point comparison, so only a _layoutMode of exactly 1.4 centres
        ' on x 205. Every other mode centres on x 105.
        If _layoutMode = 1.4 Then
            Pitch = 72
            printFont = New System.Drawing.Font(Messages.ә(), Pitch, FontStyle.Bold)
            _currentText = Messages.ilh()
            ' The measured size centres each copy: a 40 mm-wide string gets PNowX 185 here. The
            ' five copies sit 50 mm apart, starting 40 mm below PTop.
            SzPage = aa.MeasureString(_currentText, printFont, 5000, astrFormat)
            PNowX = 205 - SzPage.Width / 2
            PNowY = SharedState.PTop + 40 - SzPage.Height / 2
            aa.DrawString(_currentText, printFont, Brushes.Silver, PNowX, PNowY)
            PNowX = 205 - SzPage.Width / 2
            PNowY = SharedState.PTop + 90 - SzPage.Height / 2
            aa.DrawString(_currentText, printFont, Brushes.Silver, PNowX, PNowY)
            PNowX = 205 - SzPage.Width / 2
            PNowY = SharedState.PTop + 140 - SzPage.Height / 2
            aa.DrawString(_currentText, printFont, Brushes.Silver, PNowX, PNowY)
            PNowX = 205 - SzPage.Width / 2
            PNowY = SharedState.PTop + 190 - SzPage.Height / 2
            aa.DrawString(_currentText, printFont, Brushes.Silver, PNowX, PNowY)
            PNowX = 205 - SzPage.Width / 2
            PNowY = SharedState.PTop + 240 - SzPage.Height / 2
            aa.DrawString(_currentText, printFont, Brushes.Silver, PNowX, PNowY)
        Else
            Pitch = 72
            printFont = New System.Drawing.Font(Messages.ә(), Pitch, FontStyle.Bold)
            _currentText = Messages.ili()
            SzPage = aa.MeasureString(_currentText, printFont, 5000, astrFormat)
            PNowX = 105 - SzPage.Width / 2
            PNowY = SharedState.PTop + 40 - SzPage.Height / 2
            aa.DrawString(_currentText, printFont, Brushes.Silver, PNowX, PNowY)
            PNowX = 105 - SzPage.Width / 2
            PNowY = SharedState.PTop + 90 - SzPage.Height / 2
            aa.DrawString(_currentText, printFont, Brushes.Silver, PNowX, PNowY)
            PNowX = 105 - SzPage.Width / 2
            PNowY = SharedState.PTop + 140 - SzPage.Height / 2
            aa.DrawString(_currentText, printFont, Brushes.Silver, PNowX, PNowY)
            PNowX = 105 - SzPage.Width / 2
            PNowY = SharedState.PTop + 190 - SzPage.Height / 2
            aa.DrawString(_currentText, printFont, Brushes.Silver, PNowX, PNowY)
            PNowX = 105 - SzPage.Width / 2
            PNowY = SharedState.PTop + 240 - SzPage.Height / 2
            aa.DrawString(_currentText, printFont, Brushes.Silver, PNowX, PNowY)
        End If

        Pitch = 10.5
        printFont.Dispose()
        printFont = New System.Drawing.Font(SharedState.InsatuFont, Pitch, FontStyle.Regular)
        If Checkページ印刷.Checked = True Then
            ' A page is raised to the sheet count plus one only when that is higher than the
            ' current counter. For example, _sheetCounts(5) = 3 and _pageNumber 2 prints 4 and
            ' sets the counter to 4, which the increment below makes 5.
            If _sheetKind = 31 And Check平面図.Checked = True And (_sheetCounts(5) + 1) > 0 And (_sheetCounts(5) + 1) > _pageNumber Then
                _currentText = Messages.inp() & (_sheetCounts(5) + 1)  '基礎伏図
                _pageNumber = _sheetCounts(5) + 1
            ElseIf _sheetKind = 32 And Check金物一覧表.Checked = True And Check平面図金物.Checked = True And (_sheetCounts(17) + SharedState.Kaidate + 1) > 0 And (_sheetCounts(17) + SharedState.Kaidate + 1) > _pageNumber Then
                _currentText = Messages.inp() & (_sheetCounts(17) + SharedState.Kaidate + 1)  '金物伏図
                _pageNumber = _sheetCounts(17) + SharedState.Kaidate + 1
            ElseIf _sheetKind = 32 And Check金物一覧表.Checked = False And Check平面図金物.Checked = True And (_sheetCounts(17) + 1) > 0 And (_sheetCounts(17) + 1) > _pageNumber Then
                _currentText = Messages.inp() & (_sheetCounts(17) + 1)  '金物伏図
                _pageNumber = _sheetCounts(17) + 1
            ElseIf Check表紙.Checked = True Then
                _currentText = Messages.inp() & _pageNumber
            Else
                ' A blank, zero or negative start number prints the counter as is. Otherwise the
                ' counter is offset so page 1 prints as the start number.
                If Fix(Val(Text印刷開始番号.Text)) <= 0 Then
                    _currentText = Messages.inp() & _pageNumber
                Else
                    ' Addition binds tighter than &, so the sum is computed first: counter 1 with
                    ' start 10 prints 10.
                    _currentText = Messages.inp() & _pageNumber + Fix(Val(Text印刷開始番号.Text)) - 1
                End If
            End If
            ' The counter advances for every printed page, including the sheet-count cases above.
            _pageNumber = _pageNumber + 1
            If Check頁印刷中央下.Checked = True Then
                _currentText = _currentText & Messages.inq()
                ' Centred footer: with mode 1 the centre is PLeft + 90, otherwise PLeft + 180. The
                ' bottom edge of the text sits at PTop + 275.
                SzPage = aa.MeasureString(_currentText, printFont, 1000, astrFormat)
                If _layoutMode = 1 Then
                    PNowX = SharedState.PLeft + 90 - SzPage.Width / 2
                Else
                    PNowX = SharedState.PLeft + 180 - SzPage.Width / 2
                End If
                PNowY = SharedState.PTop + 275 - SzPage.Height
                aa.DrawString(_currentText, printFont, Brushes.Black, PNowX, PNowY)
            Else
                ' Without centring, the number is right-aligned on the header line, ending at
                ' PLeft + 175 for mode 1 or PLeft + 385 otherwise.
                SzPage = aa.MeasureString(_currentText, printFont, 1000, astrFormat)
                If _layoutMode = 1 Then
                    PNowX = SharedState.PLeft + 175 - SzPage.Width
                Else
                    PNowX = SharedState.PLeft + 385 - SzPage.Width
                End If
                PNowY = SharedState.PTop - 10
                aa.DrawString(_currentText, printFont, Brushes.Black, PNowX, PNowY)
            End If
        End If


        ' Only the last font is still alive here; each earlier one was disposed before being
        ' replaced.
        printFont.Dispose()
        MyPen.Dispose()
        MyBrush.Dispose()
    End Sub
End Class
End Namespace
