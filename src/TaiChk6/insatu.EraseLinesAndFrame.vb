' Draws one printed page's header lines, a large silver string repeated down the page and the page
' number onto a Graphics in millimetres, and paints white over selected CAD segments.
' DrawWallSpec2LowerPage writes the page origin into SharedState.PLeft and PTop from the printer
' offsets and places every string relative to it. It reads _pageNumber and always increments it,
' so calls must come in page order. DrawCadLines picks rows of SharedState.CadData that belong to
' _sectionIndex and overdraws them with a wide white pen.
Imports System.Drawing.Drawing2D
Imports StructuralCalc

Namespace TaiChk6
    Partial Public Class insatu
        Inherits System.Windows.Forms.Form

        '------------------------------------------------------------------------
        'タイトル
        '------------------------------------------------------------------------
        Private Sub DrawWallSpec2LowerPage(ByVal g As Graphics)

            Dim ft As System.Drawing.Font
            Dim Fs As Single
            Dim br As SolidBrush

            Dim ForeColorPName As System.Drawing.Pen
            ForeColorPName = New System.Drawing.Pen( _
               System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))
            br = New SolidBrush( _
               System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))
            Fs = 9.0
            ft = New System.Drawing.Font(SharedState.InsatuFont, Fs, System.Drawing.FontStyle.Regular)

            Dim sf2 As New StringFormat
            Dim TS As SizeF

            ' Setting millimetres first matters because MeasureString below returns sizes in the
            ' page unit, so the centring and right-alignment arithmetic is all in mm.
            g.PageUnit = GraphicsUnit.Millimeter
            ' ページの境界とプリンタの余白を変更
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

            ' With the bottom-centre page number option, the whole page content shifts 4 mm left.
            If Check頁印刷中央下.Checked Then
                SharedState.PLeft = SharedState.PLeft - 4
            End If

            Dim ZyutyuStr As String = ""
            ' Mid is 1-based, so this takes VERSION from its fifth character on; a VERSION shorter
            ' than five characters yields an empty string.
            ZyutyuStr = Messages.ikw() + Mid(SharedState.VERSION, 5)
            ' Val returns 0 for an empty or non-numeric prefix, so such prefixes take the first
            ' form without the prefix text.
            If Val(_versionPrefix) = 0 Then
                _currentText = Messages.ikx() + ZyutyuStr + SharedState.VERSIONSUB + Messages.iky()
            Else
                _currentText = _versionPrefix & Messages.ikz() & ZyutyuStr & SharedState.VERSIONSUB & Messages.iky()
            End If

            Fs = 8.0
            ft.Dispose()
            ' The version line uses one of two fixed fonts, chosen by whether the user's print
            ' font equals a particular name.
            If SharedState.InsatuFont = Messages.ә() Then
                ft = New System.Drawing.Font(Messages.hqg(), Fs, System.Drawing.FontStyle.Regular)
            Else
                ft = New System.Drawing.Font(Messages.idx(), Fs, System.Drawing.FontStyle.Regular)
            End If

            Dim CX, CY As Single
            CX = SharedState.PLeft
            ' The version line sits 10 mm above the top margin, e.g. PTop 15 gives y = 5 mm; the
            ' next line sits 3 mm lower.
            CY = SharedState.PTop - 10
            g.DrawString(_currentText, ft, System.Drawing.Brushes.Black, CX, CY)

            ft.Dispose()
            ft = New System.Drawing.Font(SharedState.InsatuFont, Fs, System.Drawing.FontStyle.Regular)
            ' Values 0 to 5 each pick a different suffix. Any other value leaves _currentText
            ' holding the version text, which is then drawn again at PTop - 7.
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

            CX = SharedState.PLeft
            CY = SharedState.PTop - 7
            g.DrawString(_currentText, ft, System.Drawing.Brushes.Black, CX, CY)

            ft.Dispose()
            ' The string is measured once and drawn at five heights 50 mm apart (PTop + 40 through
            ' PTop + 240), each time centred on x = 205 here or x = 105 in the other branch; e.g.
            ' a 60 mm wide string starts at x = 175.
            If _layoutMode = 1.4 Then
                Fs = 72.0
                ft = New System.Drawing.Font(Messages.ә(), Fs, System.Drawing.FontStyle.Bold)
                _currentText = Messages.ilh()
                TS = g.MeasureString(_currentText, ft, 5000, sf2)
                CX = 205 - (TS.Width / 2)
                CY = SharedState.PTop + 40 - (TS.Height / 2)

                g.DrawString(_currentText, ft, System.Drawing.Brushes.Silver, CX, CY)

                CX = 205 - (TS.Width / 2)
                CY = SharedState.PTop + 90 - (TS.Height / 2)
                g.DrawString(_currentText, ft, System.Drawing.Brushes.Silver, CX, CY)

                CX = 205 - (TS.Width / 2)
                CY = SharedState.PTop + 140 - (TS.Height / 2)
                g.DrawString(_currentText, ft, System.Drawing.Brushes.Silver, CX, CY)

                CX = 205 - (TS.Width / 2)
                CY = SharedState.PTop + 190 - (TS.Height / 2)
                g.DrawString(_currentText, ft, System.Drawing.Brushes.Silver, CX, CY)

                CX = 205 - (TS.Width / 2)
                CY = SharedState.PTop + 240 - (TS.Height / 2)
                g.DrawString(_currentText, ft, System.Drawing.Brushes.Silver, CX, CY)
            Else
                Fs = 72.0
                ft = New System.Drawing.Font(Messages.ә(), Fs, System.Drawing.FontStyle.Bold)
                _currentText = Messages.ili()
                TS = g.MeasureString(_currentText, ft, 5000, sf2)
                CX = 105 - (TS.Width / 2)
                CY = SharedState.PTop + 40 - (TS.Height / 2)

                g.DrawString(_currentText, ft, System.Drawing.Brushes.Silver, CX, CY)

                CX = 105 - (TS.Width / 2)
                CY = SharedState.PTop + 90 - (TS.Height / 2)
                g.DrawString(_currentText, ft, System.Drawing.Brushes.Silver, CX, CY)

                CX = 105 - (TS.Width / 2)
                CY = SharedState.PTop + 140 - (TS.Height / 2)
                g.DrawString(_currentText, ft, System.Drawing.Brushes.Silver, CX, CY)

                CX = 105 - (TS.Width / 2)
                CY = SharedState.PTop + 190 - (TS.Height / 2)
                g.DrawString(_currentText, ft, System.Drawing.Brushes.Silver, CX, CY)

                CX = 105 - (TS.Width / 2)
                CY = SharedState.PTop + 240 - (TS.Height / 2)
                g.DrawString(_currentText, ft, System.Drawing.Brushes.Silver, CX, CY)
            End If

            '頁用印刷（中央、下、上）----------------------------------------------------------------------
            Fs = 10.5
            ' This disposes the 72-point font created in whichever branch ran above.
            ft.Dispose()
            ft = New System.Drawing.Font(SharedState.InsatuFont, Fs, System.Drawing.FontStyle.Regular)
            If Checkページ印刷.Checked Then
                ' Each of these branches jumps the page number forward to a computed page when
                ' that page is ahead of the current one. For example, with _sheetKind 31,
                ' _sheetCounts(5) = 4 and _pageNumber = 3, it prints 5 and sets _pageNumber to 5,
                ' which the increment below turns into 6.
                If (_sheetKind = 31 And Check平面図.Checked) And _sheetCounts(5) + 1 > 0 And _sheetCounts(5) + 1 > _pageNumber Then
                    '(金物なし,平面図あり,平面図金属拾い出ししない）
                    _currentText = Messages.inp() & (_sheetCounts(5) + 1)
                    _pageNumber = _sheetCounts(5) + 1
                ElseIf (_sheetKind = 32 And Check金物一覧表.Checked And Check平面図金物.Checked) And _sheetCounts(17) + SharedState.Kaidate + 1 > 0 And _sheetCounts(17) + SharedState.Kaidate + 1 > _pageNumber Then
                    '(金物あり、平面図と平面図金物を連結して印刷をする場合)
                    _currentText = Messages.inp() & (_sheetCounts(17) + SharedState.Kaidate + 1)
                    _pageNumber = _sheetCounts(17) + SharedState.Kaidate + 1
                ElseIf (_sheetKind = 32 And Check金物一覧表.Checked = False And Check平面図金物.Checked) And _sheetCounts(17) + 1 > 0 And _sheetCounts(17) + 1 > _pageNumber Then
                    '(金物あり、平面図と平面図金物を連結して印刷をする場合)
                    _currentText = Messages.inp() & (_sheetCounts(17) + 1)
                    _pageNumber = _sheetCounts(17) + 1
                Else
                    ' Otherwise, the current number is printed unchanged when there is a cover, or
                    ' when the start number box is empty, non-numeric or not positive. If not, the
                    ' number is offset by the start number: a start of 10 on page 1 prints 10. Fix
                    ' truncates a start such as 3.7 to 3.
                    If Check表紙.Checked = True Then
                        '表紙がある
                        _currentText = Messages.inp() & _pageNumber
                    ElseIf Fix(Val(Text印刷開始番号.Text)) <= 0 Then
                        _currentText = Messages.inp() & _pageNumber
                    Else
                        _currentText = Messages.inp() & (_pageNumber + Fix(Val(Text印刷開始番号.Text)) - 1)
                    End If
                End If
                ' This runs after every numbered page, including those whose number was reset
                ' above, so the next call prints the following number.
                _pageNumber = _pageNumber + 1
                If Check頁印刷中央下.Checked Then
                    _currentText = _currentText & Messages.inq()

                    TS = g.MeasureString(_currentText, ft, 1000, sf2)
                    ' The footer form is centred on PLeft + 90 in layout mode 1, otherwise on
                    ' PLeft + 180. Its bottom edge is at PTop + 275.
                    If _layoutMode = 1 Then
                        CX = SharedState.PLeft + 90 - (TS.Width / 2)
                    Else
                        CX = SharedState.PLeft + 180 - (TS.Width / 2)
                    End If
                    CY = SharedState.PTop + 275 - TS.Height
                    g.DrawString(_currentText, ft, System.Drawing.Brushes.Black, CX, CY)
                Else
                    ' The header form is right-aligned to PLeft + 175 in layout mode 1, otherwise
                    ' to PLeft + 385. It shares the version line's height of PTop - 10.
                    TS = g.MeasureString(_currentText, ft, 1000, sf2)
                    If _layoutMode = 1 Then
                        CX = SharedState.PLeft + 175 - TS.Width
                    Else
                        CX = SharedState.PLeft + 385 - TS.Width
                    End If
                    CY = SharedState.PTop - 10
                    g.DrawString(_currentText, ft, System.Drawing.Brushes.Black, CX, CY)
                End If
            End If
            ft.Dispose()
            sf2.Dispose()
            br.Dispose()
            ForeColorPName.Dispose()
        End Sub

        Private Sub DrawCadLines(ByVal g As Graphics)
            Dim ForeColorPName As System.Drawing.Pen
            Dim i As Integer
            Dim Lx(4) As Single
            ForeColorPName = New System.Drawing.Pen( _
               System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))

            ' Rows run from index 1 through LineCount, so row 0 is never read. A row is used only
            ' when column 8 matches the current section and column 0 is 11.
            For i = 1 To SharedState.LineCount
                If SharedState.CadData(i, 8) = _sectionIndex And SharedState.CadData(i, 0) = 11 Then
                    ' Columns 1 to 4 hold x1, y1, x2, y2 as text; Val turns any non-numeric entry
                    ' into 0.
                    Lx(1) = Val(SharedState.CadData(i, 1))
                    Lx(2) = Val(SharedState.CadData(i, 2))
                    Lx(3) = Val(SharedState.CadData(i, 3))
                    Lx(4) = Val(SharedState.CadData(i, 4))
                    ' The black pen made above is replaced before its first use, and a fresh white
                    ' pen is made for each matching row. Drawing a solid white line paints over
                    ' whatever lies along the segment.
                    ForeColorPName.Dispose()
                    ForeColorPName = New System.Drawing.Pen( _
                    System.Drawing.Brushes.White)
                    ' The width is in g's current page unit, so after the page frame has set millimetres it is 50 mm.
                    ForeColorPName.Width = 50.0
                    ForeColorPName.DashStyle = DashStyle.Solid
                    g.DrawLine(ForeColorPName, Lx(1), Lx(2), Lx(3), Lx(4))
                End If
            Next
            ' Disposes the last pen, which is the initial black pen if no row matched.
            ForeColorPName.Dispose()
        End Sub

    End Class
End Namespace
