' Draws the fixed decorations of one printed page onto a Graphics in millimetre units: a two-line
' header with a version title and a diagnosis line, five large silver text stamps down the page,
' and an optional page number. It first works out the print origin into SharedState.PLeft and PTop
' from _leftOffset and _topOffset, so any other drawing that reads those shared values depends on
' this running first. When page printing is on, each call advances _pageNumber by one and may
' first jump it forward to a sheet count, so it has to be called once per page, in page order.
Option Strict Off
Option Explicit On
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
	Inherits System.Windows.Forms.Form
	' 印刷処理

    Private Sub PaintPrintPage(ByVal g As Graphics)
        Dim mFont2, mFont9 As Font
        Dim mPen As New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim myBrush As New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim mSize As Single

        mSize = 9
        mFont9 = New Font(SharedState.InsatuFont, mSize, FontStyle.Regular)
        Dim iX, iY As Single
        Dim newStringFormat As New StringFormat()

        'ページの単位を設定
        g.PageUnit = GraphicsUnit.Millimeter
        ' プリント位置指定処理
        If _leftOffset <= 5 Then
            ' Small offsets are subtracted from a 20 mm margin, e.g. offset 3 gives 17 mm; at
            ' offset 5 this reaches 15, which is also the fixed value used for any larger offset,
            ' so the margin never jumps.
            SharedState.PLeft = 20 - _leftOffset
        Else
            SharedState.PLeft = 15
        End If
        If _topOffset <= 5 Then
            ' Same rule for the top: offset 2 gives 13 mm, and anything above 5 gives the fixed 10
            ' mm.
            SharedState.PTop = 15 - _topOffset
        Else
            SharedState.PTop = 10
        End If
        If Check頁印刷中央下.Checked = True Then
            ' The centred page number shifts the whole layout 4 mm left, because the header and
            ' stamps are also placed from PLeft.
            SharedState.PLeft = SharedState.PLeft - 4
        End If

        Dim iSize As SizeF
        Dim tmphokaku As String = ""

        ' Mid from position 5 keeps VERSION from its fifth character onward.
        tmphokaku = Messages.hokaku() + Mid(SharedState.VERSION, 5)

        ' タイトルの印刷
        If Val(_versionPrefix) = 0 Then
            ' A prefix whose Val is 0, including non-numeric text, is left out and the plain
            ' hokaku1 wording is used.
            _currentText = Messages.hokaku1() & tmphokaku & SharedState.VERSIONSUB & Messages.hokaku2()
        Else
            _currentText = _versionPrefix & Messages.hokaku1k() & tmphokaku & SharedState.VERSIONSUB & Messages.hokaku2()
        End If
        mSize = 8

        mFont9.Dispose()
        If SharedState.InsatuFont = Messages.ehimehokanyobo一() Then
            mFont9 = New Font(Messages.ehimehokanyobo三(), mSize, FontStyle.Regular)
        Else
            mFont9 = New Font(Messages.ehimehokanyobo二(), mSize, FontStyle.Regular)
        End If
        iX = SharedState.PLeft
        iY = SharedState.PTop - 10
        g.DrawString(_currentText, mFont9, Brushes.Black, iX, iY)

        mFont9.Dispose()
        mFont9 = New Font(SharedState.InsatuFont, mSize, FontStyle.Regular)

        ' Values 0 to 5 choose the ending of the diagnosis line; any other value leaves
        ' _currentText holding the title, which is then drawn a second time at PTop - 7.
        If SharedState.SindanNaiyoChk = 0 Then
            _currentText = Messages.kstr0() & SharedState.EhimeSyosiki(3) & Messages.kstr0e()
        ElseIf SharedState.SindanNaiyoChk = 1 Then
            _currentText = Messages.kstr0() & SharedState.EhimeSyosiki(3) & Messages.kstr1e()
        ElseIf SharedState.SindanNaiyoChk = 2 Then
            _currentText = Messages.kstr0() & SharedState.EhimeSyosiki(3) & Messages.kstr2e()
        ElseIf SharedState.SindanNaiyoChk = 3 Then
            _currentText = Messages.kstr0() & SharedState.EhimeSyosiki(3) & Messages.kstr3e()
        ElseIf SharedState.SindanNaiyoChk = 4 Then
            _currentText = Messages.kstr0() & SharedState.EhimeSyosiki(3) & Messages.kstr4e()
        ElseIf SharedState.SindanNaiyoChk = 5 Then
            _currentText = Messages.kstr0() & SharedState.EhimeSyosiki(3) & Messages.kstr5e()
        End If
        iX = SharedState.PLeft
        iY = SharedState.PTop - 7
        g.DrawString(_currentText, mFont9, Brushes.Black, iX, iY)
        ' The test is for exactly 1.4; every other value, 1 included, takes the Else branch and
        ' centres the stamps at x = 105 mm instead of 205 mm.
        If _layoutMode = 1.4 Then

            mSize = 72
            mFont2 = New Font(Messages.ehimehokanyobo一(), mSize, FontStyle.Bold)
            _currentText = Messages.inden一()
            iSize = g.MeasureString(_currentText, mFont2, 5000, newStringFormat)
            iX = 205 - (iSize.Width / 2)
            ' Each copy is centred on its point by subtracting half the measured size; with PTop
            ' 15 the centres fall at y = 55, 105, 155, 205 and 255 mm.
            iY = SharedState.PTop + 40 - (iSize.Height / 2)
            g.DrawString(_currentText, mFont2, Brushes.Silver, iX, iY)
            iX = 205 - (iSize.Width / 2)
            iY = SharedState.PTop + 90 - (iSize.Height / 2)
            g.DrawString(_currentText, mFont2, Brushes.Silver, iX, iY)
            iX = 205 - (iSize.Width / 2)
            iY = SharedState.PTop + 140 - (iSize.Height / 2)
            g.DrawString(_currentText, mFont2, Brushes.Silver, iX, iY)
            iX = 205 - (iSize.Width / 2)
            iY = SharedState.PTop + 190 - (iSize.Height / 2)
            g.DrawString(_currentText, mFont2, Brushes.Silver, iX, iY)
            iX = 205 - (iSize.Width / 2)
            iY = SharedState.PTop + 240 - (iSize.Height / 2)
            g.DrawString(_currentText, mFont2, Brushes.Silver, iX, iY)

        Else

            mSize = 72
            mFont2 = New Font(Messages.ehimehokanyobo一(), mSize, FontStyle.Bold)
            _currentText = Messages.inden二()
            iSize = g.MeasureString(_currentText, mFont2, 5000, newStringFormat)
            iX = 105 - (iSize.Width / 2)
            iY = SharedState.PTop + 40 - (iSize.Height / 2)
            g.DrawString(_currentText, mFont2, Brushes.Silver, iX, iY)
            iX = 105 - (iSize.Width / 2)
            iY = SharedState.PTop + 90 - (iSize.Height / 2)
            g.DrawString(_currentText, mFont2, Brushes.Silver, iX, iY)
            iX = 105 - (iSize.Width / 2)
            iY = SharedState.PTop + 140 - (iSize.Height / 2)
            g.DrawString(_currentText, mFont2, Brushes.Silver, iX, iY)
            iX = 105 - (iSize.Width / 2)
            iY = SharedState.PTop + 190 - (iSize.Height / 2)
            g.DrawString(_currentText, mFont2, Brushes.Silver, iX, iY)
            iX = 105 - (iSize.Width / 2)
            iY = SharedState.PTop + 240 - (iSize.Height / 2)
            g.DrawString(_currentText, mFont2, Brushes.Silver, iX, iY)
        End If
        ' mFont2 is created in both branches, so it always exists when it is disposed here.
        mFont2.Dispose()

        ' 頁印刷

        ' フォントの指定
        mFont9.Dispose()
        mSize = 10.5
        mFont9 = New Font(SharedState.InsatuFont, mSize, FontStyle.Regular)
        If Checkページ印刷.Checked Then
            ' Because these conditions use And rather than AndAlso, every part is evaluated. If
            ' the sheet count plus one is ahead of the running page number, numbering jumps to
            ' that value.
            If _sheetKind = 31 And Check平面図.Checked = True And _sheetCounts(5) + 1 > 0 And _sheetCounts(5) + 1 > _pageNumber Then
                _currentText = Messages.hokaku3() & _sheetCounts(5) + 1
                _pageNumber = _sheetCounts(5) + 1
            ElseIf _sheetKind = 32 And Check金物一覧表.Checked = True And Check平面図金物.Checked = True And _sheetCounts(17) + SharedState.Kaidate + 1 > 0 And _sheetCounts(17) + SharedState.Kaidate + 1 > _pageNumber Then
                _currentText = Messages.hokaku3() & _sheetCounts(17) + SharedState.Kaidate + 1
                _pageNumber = _sheetCounts(17) + SharedState.Kaidate + 1
            ElseIf _sheetKind = 32 And Check金物一覧表.Checked = False And Check平面図金物.Checked = True And _sheetCounts(17) + 1 > 0 And _sheetCounts(17) + 1 > _pageNumber Then
                _currentText = Messages.hokaku3() & _sheetCounts(17) + 1
                _pageNumber = _sheetCounts(17) + 1
            Else

                ' A start number is applied only without a cover page and when it is above 0; Fix
                ' truncates it, so page 3 with start "10.7" prints 12.
                If Check表紙.Checked = True Then
                    _currentText = Messages.hokaku3() & _pageNumber
                ElseIf Fix(Val(Text印刷開始番号.Text)) <= 0 Then
                    _currentText = Messages.hokaku3() & _pageNumber
                Else
                    _currentText = Messages.hokaku3() & (_pageNumber + Fix(Val(Text印刷開始番号.Text)) - 1)
                End If

            End If
            ' The increment follows the jump, so after jumping to N the next page becomes N + 1.
            _pageNumber = _pageNumber + 1
            ' 頁中央下
            If Check頁印刷中央下.Checked = True Then
                _currentText = _currentText & Messages.hokaku4()
                iSize = g.MeasureString(_currentText, mFont9, 1000, newStringFormat)
                If _layoutMode = 1 Then
                    iX = SharedState.PLeft + 90 - (iSize.Width / 2)
                Else
                    iX = SharedState.PLeft + 180 - (iSize.Width / 2)
                End If
                ' Bottom-centre placement: the text's lower edge sits at PTop + 275, centred on
                ' PLeft + 90, or PLeft + 180 outside layout mode 1.
                iY = SharedState.PTop + 275 - iSize.Height
                g.DrawString(_currentText, mFont9, Brushes.Black, iX, iY)
            Else
                iSize = g.MeasureString(_currentText, mFont9, 1000, newStringFormat)
                If _layoutMode = 1 Then
                    ' Top-right placement on the title row: the right edge of the text ends at
                    ' PLeft + 175, or PLeft + 385 outside layout mode 1.
                    iX = SharedState.PLeft + 175 - iSize.Width
                Else
                    iX = SharedState.PLeft + 385 - iSize.Width
                End If
                iY = SharedState.PTop - 10
                g.DrawString(_currentText, mFont9, Brushes.Black, iX, iY)
            End If
        End If
        ' Every font, pen, brush and string format created in this method is disposed here, while
        ' the stock Brushes.Black and Brushes.Silver are left untouched.
        mFont9.Dispose()
        mPen.Dispose()
        myBrush.Dispose()
        newStringFormat.Dispose()
    End Sub
End Class
End Namespace
