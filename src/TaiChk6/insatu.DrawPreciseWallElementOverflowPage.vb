' Draws the fixed parts of one preview page onto the given Graphics in millimetre units. It sets
' the shared left and top margins, writes a version line and a title line above the top margin,
' then draws one large bold silver text five times down the page. Optionally it adds a page
' number, either centred at the bottom or right-aligned at the top, and advances the page counter
' held in `_pageNumber`. Each later call therefore prints the next number.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.PowerPacks
Imports VB = Microsoft.VisualBasic
Imports StructuralCalc
Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

#Region "プレビュー関連"

    '============================================================================
    '   プレビュ画面描画
    '
    '   【変数】   aa    : 描画オブジェクト
    '
    '============================================================================
    Private Sub DrawPreciseWallElementOverflowPage(ByVal aa As Drawing.Graphics)
        Dim bb As New Drawing.Pen(Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim jj As New Drawing.SolidBrush(Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))
        '文字の単位サイズ設定
        Dim FontSize As Single = 9
        Dim ss As Font = New Font(SharedState.InsatuFont, FontSize, FontStyle.Regular)
        Dim mx As Single
        Dim my As Single
        Dim sf As New System.Drawing.StringFormat
        Dim sizeData As System.Drawing.SizeF
        'ページ単位　ミリメートルに設定
        aa.PageUnit = System.Drawing.GraphicsUnit.Millimeter

        ' The margin is stored in SharedState, and every position below is measured from it. For
        ' example, an offset of 3 gives 20 - 3 = 17 mm, and any offset above 5 gives a fixed 15
        ' mm.
        If _leftOffset <= 5 Then
            SharedState.PLeft = 20 - _leftOffset
        Else
            SharedState.PLeft = 15
        End If

        ' The top margin works the same way. An offset of 2 gives 15 - 2 = 13 mm, and any offset
        ' above 5 gives 10 mm.
        If _topOffset <= 5 Then
            SharedState.PTop = 15 - _topOffset
        Else
            SharedState.PTop = 10
        End If

        ' Bottom-centred numbering moves the whole page 4 mm left, so a margin of 17 becomes 13
        ' before anything is placed.
        If Check頁印刷中央下.Checked = True Then
            SharedState.PLeft = SharedState.PLeft - 4
        End If
        Dim T As String = ""
        'バージョン
        T = Messages.ikw & Mid$(SharedState.VERSION, 5)

        ' `Val` returns 0 for an empty or non-numeric prefix, so such a prefix selects the form
        ' without it.
        If Val(_versionPrefix) = 0 Then
            _currentText = Messages.ikx & T & SharedState.VERSIONSUB & Messages.iky
        Else
            _currentText = _versionPrefix & Messages.ikz & T & SharedState.VERSIONSUB & Messages.iky
        End If

        FontSize = 8
        ss.Dispose()

        ' The header line uses one of two fixed fonts, chosen by comparing the print font with a
        ' message constant.
        If SharedState.InsatuFont = Messages.ә Then
            ss = New Font(Messages.hqg, FontSize, FontStyle.Regular)
        Else
            ss = New Font(Messages.idx, FontSize, FontStyle.Regular)
        End If

        mx = SharedState.PLeft
        ' The version line sits 10 mm above the top margin, and the title line below sits 3 mm
        ' lower, at PTop - 7.
        my = SharedState.PTop - 10
        aa.DrawString(_currentText, ss, Brushes.Black, mx, my)

        ss.Dispose()
        ss = New Font(SharedState.InsatuFont, FontSize, FontStyle.Regular)

        ' Values 0 to 5 each select a different suffix. Any other value leaves `_currentText`
        ' holding the version line, which is then drawn again at the title position.
        If SharedState.SindanNaiyoChk = 0 Then
            _currentText = Messages.ila & SharedState.EhimeSyosiki(3) & Messages.ilb
        ElseIf SharedState.SindanNaiyoChk = 1 Then
            _currentText = Messages.ila & SharedState.EhimeSyosiki(3) & Messages.ilc
        ElseIf SharedState.SindanNaiyoChk = 2 Then
            _currentText = Messages.ila & SharedState.EhimeSyosiki(3) & Messages.ild
        ElseIf SharedState.SindanNaiyoChk = 3 Then
            _currentText = Messages.ila & SharedState.EhimeSyosiki(3) & Messages.ile
        ElseIf SharedState.SindanNaiyoChk = 4 Then
            _currentText = Messages.ila & SharedState.EhimeSyosiki(3) & Messages.ilf
        ElseIf SharedState.SindanNaiyoChk = 5 Then
            _currentText = Messages.ila & SharedState.EhimeSyosiki(3) & Messages.ilg
        End If

        mx = SharedState.PLeft
        my = SharedState.PTop - 7

        aa.DrawString(_currentText, ss, Brushes.Black, mx, my)

        ss.Dispose()
        ' The mode is compared exactly with 1.4, which centres the text at x = 205 mm instead of
        ' 105 mm. The five copies are centred on PTop + 40, 90, 140, 190 and 240, which are 50 mm
        ' apart.
        If _layoutMode = 1.4 Then
            FontSize = 72
            ss = New Font(Messages.ә, FontSize, FontStyle.Bold)
            _currentText = Messages.ilh

            ' A measuring width of 5000 keeps the text on one line, so the width can be halved to
            ' centre it.
            sizeData = aa.MeasureString(_currentText, ss, 5000, sf)
            mx = 205 - (sizeData.Width / 2)
            my = SharedState.PTop + 40 - (sizeData.Height / 2)
            aa.DrawString(_currentText, ss, Brushes.Silver, mx, my)

            mx = 205 - (sizeData.Width / 2)
            my = SharedState.PTop + 90 - (sizeData.Height / 2)
            aa.DrawString(_currentText, ss, Brushes.Silver, mx, my)

            mx = 205 - (sizeData.Width / 2)
            my = SharedState.PTop + 140 - (sizeData.Height / 2)
            aa.DrawString(_currentText, ss, Brushes.Silver, mx, my)

            mx = 205 - (sizeData.Width / 2)
            my = SharedState.PTop + 190 - (sizeData.Height / 2)
            aa.DrawString(_currentText, ss, Brushes.Silver, mx, my)

            mx = 205 - (sizeData.Width / 2)
            my = SharedState.PTop + 240 - (sizeData.Height / 2)
            aa.DrawString(_currentText, ss, Brushes.Silver, mx, my)
        Else
            FontSize = 72
            ss = New Font(Messages.ә, FontSize, FontStyle.Bold)
            _currentText = Messages.ili

            sizeData = aa.MeasureString(_currentText, ss, 5000, sf)
            mx = 105 - (sizeData.Width / 2)
            my = SharedState.PTop + 40 - (sizeData.Height / 2)
            aa.DrawString(_currentText, ss, Brushes.Silver, mx, my)

            mx = 105 - (sizeData.Width / 2)
            my = SharedState.PTop + 90 - (sizeData.Height / 2)
            aa.DrawString(_currentText, ss, Brushes.Silver, mx, my)

            mx = 105 - (sizeData.Width / 2)
            my = SharedState.PTop + 140 - (sizeData.Height / 2)
            aa.DrawString(_currentText, ss, Brushes.Silver, mx, my)

            mx = 105 - (sizeData.Width / 2)
            my = SharedState.PTop + 190 - (sizeData.Height / 2)
            aa.DrawString(_currentText, ss, Brushes.Silver, mx, my)

            mx = 105 - (sizeData.Width / 2)
            my = SharedState.PTop + 240 - (sizeData.Height / 2)
            aa.DrawString(_currentText, ss, Brushes.Silver, mx, my)
        End If

        ' The page number is drawn at 10.5 pt in the print font.
        FontSize = 10.5
        ss.Dispose()
        ss = New Font(SharedState.InsatuFont, FontSize, FontStyle.Regular)
        '-----------------------
        '【ページ印刷】
        '-----------------------
        If Checkページ印刷.Checked = True Then

            ' For sheet kind 31, the number jumps to the count plus one, but only when that is
            ' ahead of the current page. For example, a count of 4 and page 3 print 5 and set the
            ' page to 5, and the increment below makes it 6.
            If _sheetKind = 31 And Check平面図.Checked = True And
                _sheetCounts(5) + 1 > 0 And _sheetCounts(5) + 1 > _pageNumber Then
                _currentText = Messages.inp & (_sheetCounts(5) + 1)
                _pageNumber = _sheetCounts(5) + 1
            ElseIf _sheetKind = 32 And Check金物一覧表.Checked = True And Check平面図金物.Checked = True And
                    _sheetCounts(17) + SharedState.Kaidate + 1 > 0 And _sheetCounts(17) + SharedState.Kaidate + 1 > _pageNumber Then
                ' When the hardware list is also printed, the floor count `Kaidate` is added to
                ' the jump target.
                _currentText = Messages.inp & (_sheetCounts(17) + SharedState.Kaidate + 1)
                _pageNumber = _sheetCounts(17) + SharedState.Kaidate + 1

            ElseIf _sheetKind = 32 And Check金物一覧表.Checked = False And Check平面図金物.Checked = True And
                    _sheetCounts(17) + 1 > 0 And _sheetCounts(17) + 1 > _pageNumber Then
                _currentText = Messages.inp & (_sheetCounts(17) + 1)
                _pageNumber = _sheetCounts(17) + 1
            ElseIf Check表紙.Checked = True Then
                ' With a cover page, the start-number box is ignored.
                _currentText = Messages.inp & CStr(_pageNumber)
            Else

                ' A start number of 0 or less, or one that is not numeric, is ignored. Otherwise
                ' it shifts the printed value: page 2 with start 10 prints 11.
                If Fix(Val(Text印刷開始番号.Text)) <= 0 Then
                    _currentText = Messages.inp & CStr(_pageNumber)
                Else
                    _currentText = Messages.inp & CStr(_pageNumber + Fix(Val(Text印刷開始番号.Text)) - 1)
                End If

            End If
            ' The counter always moves on after a number is drawn, so each call prints the next
            ' number.
            _pageNumber = _pageNumber + 1

            If Check頁印刷中央下.Checked = True Then

                _currentText = _currentText & Messages.inq
                sizeData = aa.MeasureString(_currentText, ss, 1000, sf)

                ' Mode 1 centres the number at PLeft + 90, and other modes centre it at PLeft +
                ' 180. Subtracting the full height makes the text end at PTop + 275.
                If _layoutMode = 1 Then
                    mx = SharedState.PLeft + 90 - (sizeData.Width / 2)
                Else
                    mx = SharedState.PLeft + 180 - (sizeData.Width / 2)
                End If

                my = SharedState.PTop + 275 - (sizeData.Height)
                aa.DrawString(_currentText, ss, Brushes.Black, mx, my)
            Else
                sizeData = aa.MeasureString(_currentText, ss, 1000, sf)

                ' The number is right-aligned so that it ends at PLeft + 175 in mode 1, or at
                ' PLeft + 385 otherwise.
                If _layoutMode = 1 Then
                    mx = SharedState.PLeft + 175 - sizeData.Width
                Else
                    mx = SharedState.PLeft + 385 - sizeData.Width
                End If

                my = SharedState.PTop - 10
                aa.DrawString(_currentText, ss, Brushes.Black, mx, my)

            End If
        End If
        ' Every drawing object created here is disposed before returning.
        ss.Dispose()
        sf.Dispose()
        bb.Dispose()
        jj.Dispose()
    End Sub


#End Region


End Class
End Namespace
