' Draws the header, the repeated background text and the optional page number for one printed page
' onto a Graphics set to millimetre units. It first sets the margins SharedState.PLeft and PTop
' from the printer offsets, then places every element relative to them. The header text comes from
' firstread.ATENA strings and version values, and the second header line is picked by
' SharedState.SindanNaiyoChk. Each call with page printing checked advances _pageNumber, so calls
' must run once per page in print order.
Imports StructuralCalc

Namespace TaiChk6
    Partial Public Class insatu
        Inherits System.Windows.Forms.Form


#Region "印刷"
        Private Sub DrawA3JointPlanPage(ByVal g As Graphics)
            Dim ALLFont As Font             ' 文字フォント
            Dim ALLSize As Single           ' 文字サイズ

            Dim P1 As New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))                    ' 枠線 ペン生成
            Dim B1 As New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))

            ALLSize = 9
            ALLFont = New Font(SharedState.InsatuFont, ALLSize, Drawing.FontStyle.Regular)

            Dim Ipx As Single               ' X座標
            Dim Ipy As Single               ' Y座標

            Dim d As New System.Drawing.StringFormat ' 書式ｺｰﾄﾞ

            ' ページ単位をミリメートルに設定
            g.PageUnit = GraphicsUnit.Millimeter

            '//左マージン補正
            If (_leftOffset <= 5) Then
                ' Offsets of 5 or less shrink the margin, so an offset of 3 gives 17 mm. Larger
                ' offsets fall back to a fixed 15 mm, and the two branches meet at an offset of 5.
                SharedState.PLeft = 20 - _leftOffset
            Else
                SharedState.PLeft = 15
            End If
            '上マージン
            If (_topOffset <= 5) Then
                ' Same rule for the top: an offset of 4 gives 11 mm, and anything above 5 gives 10
                ' mm.
                SharedState.PTop = 15 - _topOffset
            Else
                SharedState.PTop = 10
            End If

            ' Bottom-centred numbering in layout 1 moves the whole page 4 mm left. Because this
            ' shifts PLeft, every X position below moves with it.
            If (Check頁印刷中央下.Checked And (_layoutMode = 1)) Then
                SharedState.PLeft = SharedState.PLeft - 4
            End If

            Dim sf As System.Drawing.SizeF
            Dim WkIn As String = ""

            '印影
            WkIn = firstread.ATENA.Text6 & Mid(SharedState.VERSION, 5)

            ' Val returns 0 for an empty or non-numeric prefix, so only a numeric prefix is
            ' prepended, and then Text4 is used in place of Text5.
            If (Val(_versionPrefix) = 0) Then
                _currentText = firstread.ATENA.Text5 & WkIn & SharedState.VERSIONSUB & firstread.ATENA.Text7
            Else
                _currentText = _versionPrefix & firstread.ATENA.Text4 & WkIn & SharedState.VERSIONSUB & firstread.ATENA.Text7
            End If

            ALLSize = 8
            ALLFont.Dispose()
            ' The small header uses Text11 when the chosen print font equals Text10; otherwise it
            ' uses Medium1.
            If SharedState.InsatuFont = firstread.ATENA.Text10 Then
                ALLFont = New Font(firstread.ATENA.Text11, ALLSize, Drawing.FontStyle.Regular)
            Else
                ALLFont = New Font(Medium1, ALLSize, Drawing.FontStyle.Regular)
            End If

            Ipx = SharedState.PLeft                                 ' X座標位置
            Ipy = SharedState.PTop - 10                             ' Y座標位置
            g.DrawString(_currentText, ALLFont, Brushes.Black, Ipx, Ipy)

            ALLFont.Dispose()
            ALLFont = New Font(SharedState.InsatuFont, ALLSize, Drawing.FontStyle.Regular)

            ' If SindanNaiyoChk is outside 0 to 5, no branch runs and _currentText keeps the first
            ' header's text, which is then drawn a second time.
            If SharedState.SindanNaiyoChk = 0 Then
                _currentText = firstread.ATENA.Text17 & SharedState.EhimeSyosiki(3) & firstread.ATENA.Text18
            ElseIf SharedState.SindanNaiyoChk = 1 Then
                _currentText = firstread.ATENA.Text17 & SharedState.EhimeSyosiki(3) & firstread.ATENA.Text19
            ElseIf SharedState.SindanNaiyoChk = 2 Then
                _currentText = firstread.ATENA.Text17 & SharedState.EhimeSyosiki(3) & firstread.ATENA.Text20
            ElseIf SharedState.SindanNaiyoChk = 3 Then
                _currentText = firstread.ATENA.Text17 & SharedState.EhimeSyosiki(3) & firstread.ATENA.Text21
            ElseIf SharedState.SindanNaiyoChk = 4 Then
                _currentText = firstread.ATENA.Text17 & SharedState.EhimeSyosiki(3) & firstread.ATENA.Text22
            ElseIf SharedState.SindanNaiyoChk = 5 Then
                _currentText = firstread.ATENA.Text17 & SharedState.EhimeSyosiki(3) & firstread.ATENA.Text23
            End If

            Ipx = SharedState.PLeft
            Ipy = SharedState.PTop - 7

            g.DrawString(_currentText, ALLFont, Brushes.Black, Ipx, Ipy)

            ' The two branches differ only in the text and its horizontal centre: x = 205 mm here
            ' and x = 105 mm otherwise.
            If _layoutMode = 1.4 Then

                ALLSize = 72
                ALLFont.Dispose()
                ALLFont = New Font(firstread.ATENA.Text10, ALLSize, Drawing.FontStyle.Bold)
                _currentText = firstread.ATENA.Text24
                ' 文字エリアの取得
                sf = g.MeasureString(_currentText, ALLFont, 5000, d)
                ' Each copy is centred on a point, so a 60 mm wide text starts at 205 - 30 = 175.
                ' The five centres run from PTop + 40 to PTop + 240 in 50 mm steps.
                Ipx = 205 - sf.Width / 2
                Ipy = SharedState.PTop + 40 - sf.Height / 2
                g.DrawString(_currentText, ALLFont, Brushes.Silver, Ipx, Ipy)
                Ipx = 205 - sf.Width / 2
                Ipy = SharedState.PTop + 90 - sf.Height / 2
                g.DrawString(_currentText, ALLFont, Brushes.Silver, Ipx, Ipy)
                Ipx = 205 - sf.Width / 2
                Ipy = SharedState.PTop + 140 - sf.Height / 2
                g.DrawString(_currentText, ALLFont, Brushes.Silver, Ipx, Ipy)
                Ipx = 205 - sf.Width / 2
                Ipy = SharedState.PTop + 190 - sf.Height / 2
                g.DrawString(_currentText, ALLFont, Brushes.Silver, Ipx, Ipy)
                Ipx = 205 - sf.Width / 2
                Ipy = SharedState.PTop + 240 - sf.Height / 2
                g.DrawString(_currentText, ALLFont, Brushes.Silver, Ipx, Ipy)
            Else
                ALLSize = 72
                ALLFont.Dispose()
                ALLFont = New Font(firstread.ATENA.Text10, ALLSize, Drawing.FontStyle.Bold)
                _currentText = firstread.ATENA.Text25
                ' 文字エリアの取得
                sf = g.MeasureString(_currentText, ALLFont, 5000, d)

                Ipx = 105 - sf.Width / 2
                Ipy = SharedState.PTop + 40 - sf.Height / 2
                g.DrawString(_currentText, ALLFont, Brushes.Silver, Ipx, Ipy)
                Ipx = 105 - sf.Width / 2
                Ipy = SharedState.PTop + 90 - sf.Height / 2
                g.DrawString(_currentText, ALLFont, Brushes.Silver, Ipx, Ipy)
                Ipx = 105 - sf.Width / 2
                Ipy = SharedState.PTop + 140 - sf.Height / 2
                g.DrawString(_currentText, ALLFont, Brushes.Silver, Ipx, Ipy)
                Ipx = 105 - sf.Width / 2
                Ipy = SharedState.PTop + 190 - sf.Height / 2
                g.DrawString(_currentText, ALLFont, Brushes.Silver, Ipx, Ipy)
                Ipx = 105 - sf.Width / 2
                Ipy = SharedState.PTop + 240 - sf.Height / 2
                g.DrawString(_currentText, ALLFont, Brushes.Silver, Ipx, Ipy)

            End If


            ' ---- ページ番号
            ALLSize = 10.5

            ALLFont.Dispose()
            ALLFont = New Font(SharedState.InsatuFont, ALLSize, Drawing.FontStyle.Regular)

            If Checkページ印刷.Checked = True Then
                ' For sheet kind 31, the number jumps forward to _sheetCounts(5) + 1 only when
                ' that is larger than the current page. For example, count 3 with _pageNumber 2
                ' prints 4, stores 4, and then becomes 5 at the increment below.
                If (_sheetKind = 31) And (Check平面図.Checked = True) And (_sheetCounts(5) + 1 > 0) And (_sheetCounts(5) + 1 > _pageNumber) Then
                    _currentText = firstread.ATENA.Text8 & (_sheetCounts(5) + 1)

                    _pageNumber = _sheetCounts(5) + 1
                ElseIf (_sheetKind = 32) And (Check金物一覧表.Checked = True) And (Check平面図金物.Checked = True) And (_sheetCounts(17) + SharedState.Kaidate + 1 > 0) And (_sheetCounts(17) + SharedState.Kaidate + 1 > _pageNumber) Then
                    _currentText = firstread.ATENA.Text8 & (_sheetCounts(17) + SharedState.Kaidate + 1)

                    _pageNumber = _sheetCounts(17) + SharedState.Kaidate + 1
                ElseIf (_sheetKind = 32) And (Check金物一覧表.Checked = False) And (Check平面図金物.Checked = True) And (_sheetCounts(17) + 1 > 0) And (_sheetCounts(17) + 1 > _pageNumber) Then
                    _currentText = firstread.ATENA.Text8 & (_sheetCounts(17) + 1)

                    _pageNumber = _sheetCounts(17) + 1
                ElseIf Check表紙.Checked = True Then
                    _currentText = firstread.ATENA.Text8 & _pageNumber
                Else
                    ' A start number of 10 on counter page 1 prints 10, since 1 + 10 - 1 = 10. A
                    ' zero, negative or non-numeric entry prints the counter unchanged.
                    If Fix(Val(Text印刷開始番号.Text)) <= 0 Then
                        _currentText = firstread.ATENA.Text8 & _pageNumber ' 現在ページ
                    Else
                        _currentText = firstread.ATENA.Text8 & (_pageNumber + Fix(Val(Text印刷開始番号.Text)) - 1)
                    End If
                End If

                ' The increment runs whichever branch chose the text, so the next call prints the
                ' following number.
                _pageNumber = _pageNumber + 1    ' ページ更新

                ' The number is centred at PLeft + 90 (layout 1) or PLeft + 180. Subtracting the
                ' height puts its bottom edge at PTop + 275.
                If Check頁印刷中央下.Checked = True Then
                    _currentText = _currentText & firstread.ATENA.Text9
                    sf = g.MeasureString(_currentText, ALLFont, 1000, d)
                    If _layoutMode = 1 Then
                        Ipx = SharedState.PLeft + 90 - sf.Width / 2
                    Else
                        Ipx = SharedState.PLeft + 180 - sf.Width / 2
                    End If
                    Ipy = SharedState.PTop + 275 - sf.Height
                    g.DrawString(_currentText, ALLFont, Brushes.Black, Ipx, Ipy)
                Else
                    ' Otherwise the number is right-aligned, ending at PLeft + 175 or PLeft + 385,
                    ' on the same row as the first header line.
                    sf = g.MeasureString(_currentText, ALLFont, 1000, d)
                    If _layoutMode = 1 Then
                        Ipx = SharedState.PLeft + 175 - sf.Width
                    Else
                        Ipx = SharedState.PLeft + 385 - sf.Width
                    End If
                    Ipy = SharedState.PTop - 10
                    g.DrawString(_currentText, ALLFont, Brushes.Black, Ipx, Ipy)
                End If

            End If
            ALLFont.Dispose()
            P1.Dispose()
            B1.Dispose()
        End Sub
#End Region

    End Class
End Namespace
