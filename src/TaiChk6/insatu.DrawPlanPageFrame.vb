' Draws the fixed text of a plan-drawing print page onto a Graphics in millimetres: a version
' header, a second header line chosen by SharedState.SindanNaiyoChk, a column of five large silver
' watermark strings, and an optional page number. It first sets the shared margins
' SharedState.PLeft and PTop from the printer offsets, and every later position is measured from
' them, so that step must come first. Each call with page printing on advances the form's
' _pageNumber, and the counts in _sheetCounts can make it jump ahead.
Imports System.Drawing.Printing
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    Private Sub DrawPlanPageFrame(ByVal g As System.Drawing.Graphics)
        Dim myPen As New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0))) '黒色
        Dim myBrush As New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0))) '黒色

        Dim pf As Single = 9
        Dim sz As New System.Drawing.Font(SharedState.InsatuFont, pf, System.Drawing.FontStyle.Regular)
        Dim px, py As Single
        Dim sf As New System.Drawing.StringFormat

        ''印刷中
        g.PageUnit = System.Drawing.GraphicsUnit.Millimeter
        'プリンタ枠向き有り
        If _leftOffset <= 5 Then
            ' A small printer offset is compensated, e.g. a left offset of 3 gives PLeft 20 - 3 =
            ' 17; offsets above 5 fall back to a fixed margin of 15.
            SharedState.PLeft = 20 - _leftOffset
        Else
            SharedState.PLeft = 15
        End If
        If _topOffset <= 5 Then
            ' The top margin works the same way: an offset of 4 gives PTop 11, anything above 5
            ' gives 10.
            SharedState.PTop = 15 - _topOffset
        Else
            SharedState.PTop = 10
        End If

        If Me.Check頁印刷中央下.Checked And _layoutMode = 1 Then
            ' This shift is written to SharedState, so it also moves the bottom-centred page
            ' number computed later from PLeft.
            SharedState.PLeft = SharedState.PLeft - 4
        End If
        'キー情報
        Dim ss1 As System.Drawing.SizeF

        'KEY情報
        Dim ele_num As String = ""

        ele_num = Messages.ikw + Mid(SharedState.VERSION, 5)

        ' A zero or non-numeric _versionPrefix yields Val = 0 and a default lead-in text;
        ' otherwise the prefix text leads the header.
        If Val(_versionPrefix) = 0 Then
            _currentText = Messages.ikx + ele_num + SharedState.VERSIONSUB + Messages.iky
        Else
            _currentText = _versionPrefix & Messages.ikz & ele_num & SharedState.VERSIONSUB & Messages.iky
        End If
        pf = 8
        sz.Dispose()
        ' The header face depends on whether the print font equals Messages.ә; the 8 pt print font
        ' is rebuilt afterwards for the second header line.
        If SharedState.InsatuFont = Messages.ә Then
            sz = New System.Drawing.Font(Messages.hqg, pf, System.Drawing.FontStyle.Regular)
        Else
            sz = New System.Drawing.Font(Messages.idx, pf, System.Drawing.FontStyle.Regular)
        End If
        px = SharedState.PLeft '起点　X座標
        py = SharedState.PTop - 10 '起点　Y座標
        g.DrawString(_currentText, sz, System.Drawing.Brushes.Black, px, py)
        sz.Dispose()
        sz = New System.Drawing.Font(SharedState.InsatuFont, pf, System.Drawing.FontStyle.Regular)

        ' For a SindanNaiyoChk outside 0 to 5 no branch matches, and _currentText still holds the
        ' version header, which is then drawn again on this line.
        If SharedState.SindanNaiyoChk = 0 Then
            _currentText = Messages.ila & SharedState.EhimeSyosiki(3) & Messages.ilb '診断所
        ElseIf SharedState.SindanNaiyoChk = 1 Then
            _currentText = Messages.ila & SharedState.EhimeSyosiki(3) & Messages.ilc '診断所
        ElseIf SharedState.SindanNaiyoChk = 2 Then
            _currentText = Messages.ila & SharedState.EhimeSyosiki(3) & Messages.ild '診断所
        ElseIf SharedState.SindanNaiyoChk = 3 Then
            _currentText = Messages.ila & SharedState.EhimeSyosiki(3) & Messages.ile '診断所
        ElseIf SharedState.SindanNaiyoChk = 4 Then
            _currentText = Messages.ila & SharedState.EhimeSyosiki(3) & Messages.ilf '診断所
        ElseIf SharedState.SindanNaiyoChk = 5 Then
            _currentText = Messages.ila & SharedState.EhimeSyosiki(3) & Messages.ilg '診断所
        End If

        px = SharedState.PLeft '起点　X座標
        py = SharedState.PTop - 7 '起点　Y座標
        g.DrawString(_currentText, sz, System.Drawing.Brushes.Black, px, py)

        '---フロアー
        sz.Dispose()
        ' Five copies of the watermark are drawn at PTop + 40, 90, 140, 190 and 240 mm, each
        ' centred on that point by subtracting half the measured width and height; the centre
        ' column is x 205 mm for layout 1.4 and 105 mm otherwise. The 5000 mm layout width keeps
        ' the 72 pt text on one line.
        If _layoutMode = 1.4 Then
            pf = 72
            sz = New System.Drawing.Font(Messages.ә, pf, System.Drawing.FontStyle.Bold)
            _currentText = Messages.ilh
            ss1 = g.MeasureString(_currentText, sz, 5000, sf)

            px = 205 - ss1.Width / 2 '起点　X座標
            py = SharedState.PTop + 40 - ss1.Height / 2 '起点　Y座標
            g.DrawString(_currentText, sz, System.Drawing.Brushes.Silver, px, py)

            px = 205 - ss1.Width / 2 '起点　X座標
            py = SharedState.PTop + 90 - ss1.Height / 2 '起点　Y座標
            g.DrawString(_currentText, sz, System.Drawing.Brushes.Silver, px, py)

            px = 205 - ss1.Width / 2 '起点　X座標
            py = SharedState.PTop + 140 - ss1.Height / 2 '起点　Y座標
            g.DrawString(_currentText, sz, System.Drawing.Brushes.Silver, px, py)

            px = 205 - ss1.Width / 2 '起点　X座標
            py = SharedState.PTop + 190 - ss1.Height / 2 '起点　Y座標
            g.DrawString(_currentText, sz, System.Drawing.Brushes.Silver, px, py)

            px = 205 - ss1.Width / 2 '起点　X座標
            py = SharedState.PTop + 240 - ss1.Height / 2 '起点　Y座標
            g.DrawString(_currentText, sz, System.Drawing.Brushes.Silver, px, py)

        Else
            pf = 72
            sz = New System.Drawing.Font(Messages.ә, pf, System.Drawing.FontStyle.Bold)
            _currentText = Messages.ili
            ss1 = g.MeasureString(_currentText, sz, 5000, sf)

            px = 105 - ss1.Width / 2 '起点　X座標
            py = SharedState.PTop + 40 - ss1.Height / 2 '起点　Y座標
            g.DrawString(_currentText, sz, System.Drawing.Brushes.Silver, px, py)

            px = 105 - ss1.Width / 2 '起点　X座標
            py = SharedState.PTop + 90 - ss1.Height / 2 '起点　Y座標
            g.DrawString(_currentText, sz, System.Drawing.Brushes.Silver, px, py)

            px = 105 - ss1.Width / 2 '起点　X座標
            py = SharedState.PTop + 140 - ss1.Height / 2 '起点　Y座標
            g.DrawString(_currentText, sz, System.Drawing.Brushes.Silver, px, py)

            px = 105 - ss1.Width / 2 '起点　X座標
            py = SharedState.PTop + 190 - ss1.Height / 2 '起点　Y座標
            g.DrawString(_currentText, sz, System.Drawing.Brushes.Silver, px, py)

            px = 105 - ss1.Width / 2 '起点　X座標
            py = SharedState.PTop + 240 - ss1.Height / 2 '起点　Y座標
            g.DrawString(_currentText, sz, System.Drawing.Brushes.Silver, px, py)
        End If
        '---
        pf = 10.5
        sz.Dispose()
        sz = New System.Drawing.Font(SharedState.InsatuFont, pf, System.Drawing.FontStyle.Regular)
        If Checkページ印刷.Checked = True Then
            ' A sheet-kind branch only takes over when its count + 1 exceeds the running counter,
            ' e.g. _sheetCounts(5) = 4 with _pageNumber 3 prints 5 and sets the counter to 5,
            ' which becomes 6 below.
            If (_sheetKind = 31 And Check平面図.Checked = True) And _sheetCounts(5) + 1 > 0 And _sheetCounts(5) + 1 > _pageNumber Then
                _currentText = Messages.inp & (_sheetCounts(5) + 1)
                _pageNumber = _sheetCounts(5) + 1
            ElseIf (_sheetKind = 32 And Check金物一覧表.Checked = True And Check平面図金物.Checked = True) And _sheetCounts(17) + SharedState.Kaidate + 1 > 0 And _sheetCounts(17) + SharedState.Kaidate + 1 > _pageNumber Then
                _currentText = Messages.inp & (_sheetCounts(17) + SharedState.Kaidate + 1)
                _pageNumber = _sheetCounts(17) + SharedState.Kaidate + 1
            ElseIf (_sheetKind = 32 And Check金物一覧表.Checked = False And Check平面図金物.Checked = True) And _sheetCounts(17) + 1 > 0 And _sheetCounts(17) + 1 > _pageNumber Then
                '32の場合(1頁のみ)
                _currentText = Messages.inp & (_sheetCounts(17) + 1)
                _pageNumber = _sheetCounts(17) + 1
            Else
                If Check表紙.Checked = True Then
                    _currentText = Messages.inp & _pageNumber
                Else
                    ' The start number shifts the counter: a start of 10 with _pageNumber 1 prints
                    ' 10; zero, negative or non-numeric input prints the raw counter, and a
                    ' checked cover sheet ignores the start number.
                    If Fix(Val(Text印刷開始番号.Text)) <= 0 Then
                        _currentText = Messages.inp & _pageNumber
                    Else
                        _currentText = Messages.inp & (_pageNumber + Fix(Val(Text印刷開始番号.Text)) - 1)
                    End If
                End If
            End If
            ' The counter advances after every numbered page, whichever branch chose the number.
            _pageNumber = _pageNumber + 1
            If Check頁印刷中央下.Checked Then
                _currentText = _currentText + Messages.inq '頁座標変更
                ' The bottom-centred number is centred on PLeft + 90 (layout 1) or PLeft + 180,
                ' with its bottom edge at PTop + 275.
                ss1 = g.MeasureString(_currentText, sz, 1000, sf)
                If _layoutMode = 1 Then
                    px = SharedState.PLeft + 90 - ss1.Width / 2 '起点　X座標
                Else
                    px = SharedState.PLeft + 180 - ss1.Width / 2 '起点　X座標
                End If
                py = SharedState.PTop + 275 - ss1.Height '起点　Y座標

                g.DrawString(_currentText, sz, System.Drawing.Brushes.Black, px, py)
            Else
                ' The top-right number is right-aligned at PLeft + 175 (layout 1) or PLeft + 385,
                ' on the same baseline as the version header.
                ss1 = g.MeasureString(_currentText, sz, 1000, sf)
                If _layoutMode = 1 Then
                    px = SharedState.PLeft + 175 - ss1.Width '起点　X座標
                Else
                    px = SharedState.PLeft + 385 - ss1.Width '起点　X座標
                End If
                py = SharedState.PTop - 10 '起点　Y座標
                g.DrawString(_currentText, sz, System.Drawing.Brushes.Black, px, py)
            End If
        End If
        ' The last font, the StringFormat and the pen and brush are released here; the font from
        ' each earlier block was disposed before the next one was created.
        sz.Dispose()
        sf.Dispose()
        myBrush.Dispose()
        myPen.Dispose()

    End Sub

End Class
End Namespace
