' Draws the fixed frame of a printed sheet in millimetres: a program title and version header, a
' notice line chosen by SharedState.SindanNaiyoChk, five large silver watermark copies stacked
' down the page, and optionally a page number. Margins are worked out first into SharedState.PLeft
' and PTop, and every later position is an offset from them. When page printing is checked,
' _pageNumber is read and then advanced on each call, so the method must run once per printed
' page, in page order. A single Font variable is disposed and recreated before each text block.
Imports Microsoft.Win32
Imports Microsoft.Win32.Registry
Imports System
Imports System.Drawing.Drawing2D
Imports Microsoft.VisualBasic.PowerPacks
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form
#Region " 印刷（画面印刷）関連"

    ''''''''''''''''''''''''''''''''''''''''
    '''表紙、目次　印刷用
    ''''''''''''''''''''''''''''''''''''''''

    Private Sub DrawBuildingOutlineFrame(ByVal ev As System.Drawing.Graphics)
        Dim pn As New Pen(ColorTranslator.FromOle(RGB(&H0, &H0, &H0)))
        Dim br As New SolidBrush(ColorTranslator.FromOle(RGB(&H0, &H0, &H0)))
        Dim fnt As Font
        Dim fntsize As Single = 9
        '描画に使用するフォントを指定
        fnt = New Font(SharedState.InsatuFont, fntsize, FontStyle.Regular)

        Dim a, b As Single
        Dim stringFt As New System.Drawing.StringFormat

        ' Every coordinate below is in millimetres, so PTop + 275 means 275 mm below the top of
        ' the page area.
        ev.PageUnit = GraphicsUnit.Millimeter

        ' Worked example: _leftOffset 3 gives PLeft 17, and any offset above 5 gives 15.
        ' _topOffset 5 gives PTop 10, and any larger offset also gives 10, so PTop never falls
        ' below 10.
        If _leftOffset <= 5 Then SharedState.PLeft = 20 - _leftOffset Else SharedState.PLeft = 15
        If _topOffset <= 5 Then SharedState.PTop = 15 - _topOffset Else SharedState.PTop = 10
        ' Moves the frame 4 mm left when the page number is centred at the bottom.
        If Check頁印刷中央下.Checked = True Then SharedState.PLeft = SharedState.PLeft - 4

        Dim bs1 As SizeF
        Dim moji As String = ""
        ' Mid from position 5 drops the first four characters of VERSION.
        moji = Messages.HeaderVersionLabel() & Mid(SharedState.VERSION, 5)
        ' Val yields 0 for an empty or non-numeric prefix, so only a numeric, non-zero prefix is
        ' put in front of the title.
        If Val(_versionPrefix) = 0 Then
            _currentText = Messages.HeaderTitle() & moji & SharedState.VERSIONSUB _
                            & Messages.HeaderSuffix()
        Else
            _currentText = _versionPrefix & Messages.HeaderTitleAfterPrefix() & moji & SharedState.VERSIONSUB _
                            & Messages.HeaderSuffix()
        End If

        'フォントを描画
        fnt.Dispose()
        fntsize = 8
        ' When the print font is the standard font, the small header uses the substitute font
        ' instead.
        If SharedState.InsatuFont = Messages.StandardFontName() Then
            fnt = New Font(Messages.SubstituteFontName(), fntsize, FontStyle.Regular)
        Else
            fnt = New Font(Messages.HeaderFontName(), fntsize, FontStyle.Regular)
        End If
        a = SharedState.PLeft
        ' The header sits 10 mm above PTop, and the notice line below sits 7 mm above it.
        b = SharedState.PTop - 10
        ev.DrawString(_currentText, fnt, Brushes.Black, a, b)

        fnt.Dispose()
        fnt = New Font(SharedState.InsatuFont, fntsize, FontStyle.Regular)
        ' Only values 0 to 5 set new text. Any other value leaves _currentText holding the header
        ' string, which is then drawn again on the notice line.
        If SharedState.SindanNaiyoChk = 0 Then
            _currentText = Messages.NoticePrefix() & SharedState.EhimeSyosiki(3) & Messages.NoticeSuffix0()
        ElseIf SharedState.SindanNaiyoChk = 1 Then
            _currentText = Messages.NoticePrefix() & SharedState.EhimeSyosiki(3) & Messages.NoticeSuffix1()
        ElseIf SharedState.SindanNaiyoChk = 2 Then
            _currentText = Messages.NoticePrefix() & SharedState.EhimeSyosiki(3) & Messages.NoticeSuffix2()
        ElseIf SharedState.SindanNaiyoChk = 3 Then
            _currentText = Messages.NoticePrefix() & SharedState.EhimeSyosiki(3) & Messages.NoticeSuffix3()
        ElseIf SharedState.SindanNaiyoChk = 4 Then
            _currentText = Messages.NoticePrefix() & SharedState.EhimeSyosiki(3) & Messages.NoticeSuffix4()
        ElseIf SharedState.SindanNaiyoChk = 5 Then
            _currentText = Messages.NoticePrefix() & SharedState.EhimeSyosiki(3) & Messages.NoticeSuffix5()
        End If

        a = SharedState.PLeft
        b = SharedState.PTop - 7
        ev.DrawString(_currentText, fnt, Brushes.Black, a, b)

        fnt.Dispose()
        ' Layout mode 1.4 centres the watermark at x = 205 mm, and every other mode centres it at
        ' 105 mm. The 5000 mm layout width keeps the measured text on one line.
        If _layoutMode = 1.4 Then
            fntsize = 72
            fnt = New Font(Messages.StandardFontName(), fntsize, FontStyle.Bold)
            _currentText = Messages.WatermarkTextWide()
            bs1 = ev.MeasureString(_currentText, fnt, 5000, stringFt)
            a = 205 - bs1.Width / 2
            ' The copies sit at PTop + 40, 90, 140, 190 and 240 mm. Subtracting half the measured
            ' height centres each copy vertically on that mark.
            b = SharedState.PTop + 40 - bs1.Height / 2
            ev.DrawString(_currentText, fnt, Brushes.Silver, a, b)
            a = 205 - bs1.Width / 2
            b = SharedState.PTop + 90 - bs1.Height / 2
            ev.DrawString(_currentText, fnt, Brushes.Silver, a, b)
            a = 205 - bs1.Width / 2
            b = SharedState.PTop + 140 - bs1.Height / 2
            ev.DrawString(_currentText, fnt, Brushes.Silver, a, b)
            a = 205 - bs1.Width / 2
            b = SharedState.PTop + 190 - bs1.Height / 2
            ev.DrawString(_currentText, fnt, Brushes.Silver, a, b)
            a = 205 - bs1.Width / 2
            b = SharedState.PTop + 240 - bs1.Height / 2
            ev.DrawString(_currentText, fnt, Brushes.Silver, a, b)
        Else
            fntsize = 72
            fnt = New Font(Messages.StandardFontName(), fntsize, FontStyle.Bold)
            _currentText = Messages.WatermarkText()
            bs1 = ev.MeasureString(_currentText, fnt, 5000, stringFt)
            a = 105 - bs1.Width / 2
            b = SharedState.PTop + 40 - bs1.Height / 2
            ev.DrawString(_currentText, fnt, Brushes.Silver, a, b)
            a = 105 - bs1.Width / 2
            b = SharedState.PTop + 90 - bs1.Height / 2
            ev.DrawString(_currentText, fnt, Brushes.Silver, a, b)
            a = 105 - bs1.Width / 2
            b = SharedState.PTop + 140 - bs1.Height / 2
            ev.DrawString(_currentText, fnt, Brushes.Silver, a, b)
            a = 105 - bs1.Width / 2
            b = SharedState.PTop + 190 - bs1.Height / 2
            ev.DrawString(_currentText, fnt, Brushes.Silver, a, b)
            a = 105 - bs1.Width / 2
            b = SharedState.PTop + 240 - bs1.Height / 2
            ev.DrawString(_currentText, fnt, Brushes.Silver, a, b)
        End If

        fnt.Dispose()
        fntsize = 10.5
        fnt = New Font(SharedState.InsatuFont, fntsize, FontStyle.Regular)
        If Checkページ印刷.Checked = True Then

            ' A page number is only jumped forward here, never back. Example: _sheetCounts(5) = 4
            ' and _pageNumber = 3 give the label 5, and _pageNumber ends at 6 after the increment
            ' below. The check that the number is above 0 rejects counts of -1 or less.
            If _sheetKind = 31 And Check平面図.Checked = True _
                    And _sheetCounts(5) + 1 > 0 And _sheetCounts(5) + 1 > _pageNumber Then
                _currentText = Messages.PageLabel() & _sheetCounts(5) + 1
                _pageNumber = _sheetCounts(5) + 1
            ElseIf _sheetKind = 32 And Check金物一覧表.Checked = True And Check平面図金物.Checked = True _
                    And _sheetCounts(17) + SharedState.Kaidate + 1 > 0 And _sheetCounts(17) + SharedState.Kaidate + 1 > _pageNumber Then
                _currentText = Messages.PageLabel() & _sheetCounts(17) + SharedState.Kaidate + 1
                _pageNumber = _sheetCounts(17) + SharedState.Kaidate + 1
            ElseIf _sheetKind = 32 And Check金物一覧表.Checked = False And Check平面図金物.Checked = True _
                    And _sheetCounts(17) + 1 > 0 And _sheetCounts(17) + 1 > _pageNumber Then
                _currentText = Messages.PageLabel() & _sheetCounts(17) + 1
                _pageNumber = _sheetCounts(17) + 1
            Else
                ' With a cover, or a start number of 0 or less, the raw counter is printed.
                ' Otherwise the counter is shifted: start 11 with counter 1 prints 11.
                If Check表紙.Checked = True Then
                    _currentText = Messages.PageLabel() & CStr(_pageNumber)
                ElseIf Fix(Val(Text印刷開始番号.Text)) <= 0 Then
                    _currentText = Messages.PageLabel() & CStr(_pageNumber)
                Else
                    _currentText = Messages.PageLabel() & CStr(_pageNumber + Fix(Val(Text印刷開始番号.Text)) - 1)
                End If
            End If
            ' The counter advances after the label is built, so the next call prints the following
            ' number.
            _pageNumber += 1

            ' Centred numbers have their midpoint at PLeft + 90 mm in mode 1, or at PLeft + 180 mm
            ' otherwise. Their bottom edge sits at PTop + 275 mm.
            If Check頁印刷中央下.Checked = True Then
                _currentText = _currentText & Messages.PageSuffix()
                bs1 = ev.MeasureString(_currentText, fnt, 1000, stringFt)
                If _layoutMode = 1 Then
                    a = SharedState.PLeft + 90 - bs1.Width / 2
                Else
                    a = SharedState.PLeft + 180 - bs1.Width / 2
                End If
                b = SharedState.PTop + 275 - bs1.Height

                ev.DrawString(_currentText, fnt, Brushes.Black, a, b)

            Else
                ' Numbers that are not centred are right-aligned at PLeft + 175 mm in mode 1, or
                ' at PLeft + 385 mm otherwise, on the same line as the header.
                bs1 = ev.MeasureString(_currentText, fnt, 1000, stringFt)
                If _layoutMode = 1 Then
                    a = SharedState.PLeft + 175 - bs1.Width
                Else
                    a = SharedState.PLeft + 385 - bs1.Width
                End If
                b = SharedState.PTop - 10
                ev.DrawString(_currentText, fnt, Brushes.Black, a, b)
            End If
        End If

        ' The last font is released here because each branch above left one undisposed.
        fnt.Dispose()
        pn.Dispose()
        br.Dispose()
        stringFt.Dispose()
    End Sub
#End Region
End Class
End Namespace
