' Draws the fixed parts of each printed page onto a Graphics measured in millimetres. It first
' stores left and top margins in SharedState.PLeft and SharedState.PTop from the printer offsets.
' It then prints a version header line and a form-name line inside the top margin, and stamps five
' large silver watermarks down the page. When page printing is checked, it also prints a page
' number at top right or bottom centre. The running counter _pageNumber advances once per call,
' but only in that case, and can jump forward to sheet counts for sheet kinds 31 and 32.
Option Explicit On

Imports System
Imports System.Drawing
Imports System.Drawing.Text
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic.PowerPacks
Imports System.Drawing.Drawing2D
Imports StructuralCalc


Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form


    '**** ページヘッダー印刷
    Private Sub DrawPreciseScorePage(ByVal g As System.Drawing.Graphics)
        Dim fnt As Font
        Dim brs As SolidBrush
        Dim rPrn As SizeF
        Dim fY As Single
        Dim pen As New System.Drawing.Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        brs = New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))

        Dim fFontSize As Single
        fFontSize = 9

        fnt = New System.Drawing.Font(SharedState.InsatuFont, fFontSize, FontStyle.Regular)

        Dim fX As Single
        Dim sFormat As New StringFormat
        ' From here on every coordinate, including the margins and the 105, 205 and 275 constants,
        ' is in millimetres.
        g.PageUnit = System.Drawing.GraphicsUnit.Millimeter

        ' An offset of 3 gives PLeft 17. The two branches meet at the boundary, because an offset
        ' of 5 gives 15, the same as the fixed value.
        If _leftOffset <= 5 Then
            SharedState.PLeft = 20 - _leftOffset
        Else
            SharedState.PLeft = 15
        End If

        ' The same rule applies to the top: an offset of 2 gives PTop 13, and an offset of 5 gives
        ' 10, matching the else branch.
        If _topOffset <= 5 Then
            SharedState.PTop = 15 - _topOffset
        Else
            SharedState.PTop = 10
        End If

        ' Bottom-centre numbering moves the whole left margin 4 mm further left.
        If Check頁印刷中央下.Checked = True Then
            SharedState.PLeft = SharedState.PLeft - 4 '--20120902 修正
        End If


        'ページヘッダーの印字
        Dim sPrintHead As String = ""
        ' Mid from position 5 keeps the version string from its fifth character onward.
        sPrintHead = Messages.HeaderTitle() & Mid(SharedState.VERSION, 5)

        ' Val returns 0 for an empty or non-numeric prefix, so any such prefix is replaced by the
        ' lead text.
        If Val(_versionPrefix) = 0 Then
            _currentText = Messages.HeaderLeadText() & sPrintHead & SharedState.VERSIONSUB & Messages.HeaderTrailText()
        Else
            _currentText = _versionPrefix & Messages.HeaderSeparator() & sPrintHead & SharedState.VERSIONSUB & Messages.HeaderTrailText()
        End If

        fFontSize = 8
        fnt.Dispose()

        ' The header font depends on whether the print font is the base font, but both choices are
        ' 8 pt.
        If SharedState.InsatuFont = Messages.BaseFontName() Then
            Dim ffs As Font
            ffs = New System.Drawing.Font(Messages.HeaderFontName(), fFontSize, FontStyle.Regular)
            fnt = ffs
        Else
            Dim ff As Font
            ff = New System.Drawing.Font(Messages.HeaderAltFontName(), fFontSize, FontStyle.Regular)
            fnt = ff
        End If

        fX = SharedState.PLeft
        ' The header sits 10 mm above the top margin, and the form-name line goes 3 mm below it at
        ' PTop - 7.
        fY = SharedState.PTop - 10


        g.DrawString(_currentText, fnt, Brushes.Black, fX, fY)

        fnt.Dispose()
        ' The form-name line reuses the 8 pt size but switches back to the print font.
        fnt = New System.Drawing.Font(SharedState.InsatuFont, fFontSize, FontStyle.Regular)
        ' If SindanNaiyoChk is outside 0 to 5, _currentText still holds the header text, which is
        ' then drawn again on the form-name line.
        If SharedState.SindanNaiyoChk = 0 Then
            _currentText = Messages.FormPrefix() & SharedState.EhimeSyosiki(3) & Messages.FormName1()
        ElseIf SharedState.SindanNaiyoChk = 1 Then
            _currentText = Messages.FormPrefix() & SharedState.EhimeSyosiki(3) & Messages.FormName2()
        ElseIf SharedState.SindanNaiyoChk = 2 Then
            _currentText = Messages.FormPrefix() & SharedState.EhimeSyosiki(3) & Messages.FormName3()
        ElseIf SharedState.SindanNaiyoChk = 3 Then
            _currentText = Messages.FormPrefix() & SharedState.EhimeSyosiki(3) & Messages.FormName4()
        ElseIf SharedState.SindanNaiyoChk = 4 Then
            _currentText = Messages.FormPrefix() & SharedState.EhimeSyosiki(3) & Messages.FormName5()
        ElseIf SharedState.SindanNaiyoChk = 5 Then
            _currentText = Messages.FormPrefix() & SharedState.EhimeSyosiki(3) & Messages.FormName6()
        End If

        fX = SharedState.PLeft
        fY = SharedState.PTop - 7
        g.DrawString(_currentText, fnt, Brushes.Black, fX, fY)

        fnt.Dispose()
        ' Wide layout centres the watermarks on x = 205 mm, and any other mode centres them on 105
        ' mm.
        If _layoutMode = 1.4 Then
            fFontSize = 72
            fnt = New System.Drawing.Font(Messages.BaseFontName(), fFontSize, FontStyle.Bold)
            _currentText = Messages.WideWatermark()
            ' The 5000 mm layout width keeps the watermark from wrapping. Each copy is centred
            ' vertically on PTop + 40, 90, 140, 190 and 240. For example, with PTop 13 and a
            ' measured height of 25, the first copy's top is at 40.5.
            rPrn = g.MeasureString(_currentText, fnt, 5000, sFormat)
            fY = SharedState.PTop + 40 - (rPrn.Height / 2)
            fX = 205 - (rPrn.Width / 2)
            g.DrawString(_currentText, fnt, Brushes.Silver, fX, fY)

            fY = SharedState.PTop + 90 - (rPrn.Height / 2)
            fX = 205 - (rPrn.Width / 2)
            g.DrawString(_currentText, fnt, Brushes.Silver, fX, fY)

            fY = SharedState.PTop + 140 - (rPrn.Height / 2)
            fX = 205 - (rPrn.Width / 2)
            g.DrawString(_currentText, fnt, Brushes.Silver, fX, fY)

            fY = SharedState.PTop + 190 - (rPrn.Height / 2)
            fX = 205 - (rPrn.Width / 2)
            g.DrawString(_currentText, fnt, Brushes.Silver, fX, fY)

            fY = SharedState.PTop + 240 - (rPrn.Height / 2)
            fX = 205 - (rPrn.Width / 2)
            g.DrawString(_currentText, fnt, Brushes.Silver, fX, fY)

        Else

            ' This branch draws the same five rows as the wide branch, using the standard
            ' watermark text.
            fFontSize = 72
            fnt = New System.Drawing.Font(Messages.BaseFontName(), fFontSize, FontStyle.Bold)
            _currentText = Messages.StandardWatermark()
            rPrn = g.MeasureString(_currentText, fnt, 5000, sFormat)
            fY = SharedState.PTop + 40 - (rPrn.Height / 2)
            fX = 105 - (rPrn.Width / 2)
            g.DrawString(_currentText, fnt, Brushes.Silver, fX, fY)

            fY = SharedState.PTop + 90 - (rPrn.Height / 2)
            fX = 105 - (rPrn.Width / 2)
            g.DrawString(_currentText, fnt, Brushes.Silver, fX, fY)

            fY = SharedState.PTop + 140 - (rPrn.Height / 2)
            fX = 105 - (rPrn.Width / 2)
            g.DrawString(_currentText, fnt, Brushes.Silver, fX, fY)

            fY = SharedState.PTop + 190 - (rPrn.Height / 2)
            fX = 105 - (rPrn.Width / 2)
            g.DrawString(_currentText, fnt, Brushes.Silver, fX, fY)

            fY = SharedState.PTop + 240 - (rPrn.Height / 2)
            fX = 105 - (rPrn.Width / 2)
            g.DrawString(_currentText, fnt, Brushes.Silver, fX, fY)

        End If

        fFontSize = 10.5
        ' The watermark font is released here, and the 10.5 pt font below is used only for the
        ' page number.
        fnt.Dispose()
        fnt = New System.Drawing.Font(SharedState.InsatuFont, fFontSize, FontStyle.Regular)


        If Checkページ印刷.Checked = True Then
            ' Jumps the counter to the plan-view sheet count plus one only when that is ahead of
            ' it. For example, with a count of 4 and a counter of 2, it prints 5, and the counter
            ' ends at 6 after the increment below.
            If _sheetKind = 31 And Check平面図.Checked = True And _sheetCounts(5) + 1 > 0 And _sheetCounts(5) + 1 > _pageNumber Then
                _currentText = Messages.PagePrefix() & (_sheetCounts(5) + 1)
                _pageNumber = _sheetCounts(5) + 1
                '---20120424↓---------------------------------
            ElseIf _sheetKind = 32 And Check金物一覧表.Checked = True And Check平面図金物.Checked = True And (_sheetCounts(17) + SharedState.Kaidate) + 1 > 0 And (_sheetCounts(17) + SharedState.Kaidate) + 1 > _pageNumber Then
                ' With the hardware list also printed, the floor count Kaidate is added before the
                ' plus one.
                _currentText = Messages.PagePrefix() & ((_sheetCounts(17) + SharedState.Kaidate) + 1)
                _pageNumber = (_sheetCounts(17) + SharedState.Kaidate) + 1
                '---20120424↑---------------------------------
            ElseIf _sheetKind = 32 And Check金物一覧表.Checked = False And Check平面図金物.Checked = True And (_sheetCounts(17)) + 1 > 0 And (_sheetCounts(17)) + 1 > _pageNumber Then
                ' Without the hardware list, only the sheet count is used.
                _currentText = Messages.PagePrefix() & ((_sheetCounts(17)) + 1)
                _pageNumber = (_sheetCounts(17)) + 1
            ElseIf Check表紙.Checked = True Then
                ' When a cover page is printed, the start-number box is ignored.
                _currentText = Messages.PagePrefix() & CStr(_pageNumber)
            Else
                ' A start number of 0 or less, or one that is not numeric, leaves the counter as
                ' is. A start of 10 with a counter of 3 prints 12.
                If Fix(Val(Text印刷開始番号.Text)) <= 0 Then
                    _currentText = Messages.PagePrefix() & CStr(_pageNumber)
                Else
                    _currentText = Messages.PagePrefix() & CStr(_pageNumber + Fix(Val(Text印刷開始番号.Text)) - 1)
                End If
            End If
            ' The counter advances only when page printing is on.
            _pageNumber = _pageNumber + 1

            '頁の下に頁印刷ONの場合作成
            If Check頁印刷中央下.Checked = True Then
                _currentText = _currentText & Messages.PageSuffix()
                rPrn = g.MeasureString(_currentText, fnt, 1000, sFormat)

                If _layoutMode = 1 Then
                    ' The text is centred on PLeft + 90 for mode 1, so with PLeft 13 and a width
                    ' of 20 the x position is 93.
                    fX = SharedState.PLeft + 90 - (rPrn.Width / 2)
                Else
                    fX = SharedState.PLeft + 180 - (rPrn.Width / 2) 'A3横時
                End If

                ' Subtracting the height puts the bottom of the text at PTop + 275.
                fY = SharedState.PTop + 275 - rPrn.Height
                g.DrawString(_currentText, fnt, Brushes.Black, fX, fY)
            Else
                rPrn = g.MeasureString(_currentText, fnt, 1000, sFormat)
                If _layoutMode = 1 Then
                    ' The text is right-aligned to PLeft + 175, or PLeft + 385 in the wide layout,
                    ' on the same line as the header.
                    fX = SharedState.PLeft + 175 - rPrn.Width
                Else
                    fX = SharedState.PLeft + 385 - rPrn.Width 'A3横時
                End If
                fY = SharedState.PTop - 10
                g.DrawString(_currentText, fnt, Brushes.Black, fX, fY)
            End If
            fnt.Dispose()
            pen.Dispose()
            brs.Dispose()
            sFormat.Dispose()
            ' Both exit paths release the same four objects, and Exit Sub keeps the second release
            ' below from running twice.
            Exit Sub
        End If
        fnt.Dispose()
        pen.Dispose()
        brs.Dispose()
        sFormat.Dispose()


    End Sub


End Class
End Namespace
