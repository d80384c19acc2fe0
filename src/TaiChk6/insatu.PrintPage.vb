' Draws the fixed parts of one printed page in millimetres: a version header, a caption for the
' diagnosis kind, five large silver watermark lines and, optionally, a page number. The margins
' PLeft and PTop are first worked out from the printer offsets and stored in SharedState, and
' every later position is measured from them. Each call reads the running counter _pageNumber, may
' move it forward, and then adds one to it, so calls must follow the print order of the pages.
' _currentText is reused as the scratch string for each piece of text.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits Form

    ''' <summary>
    ''' Takes the page's Graphics and changes its PageUnit, so callers that draw after it get
    ''' millimetre units too.
    ''' </summary>
    Private Sub PrintPage(ByVal g As Graphics)

        '－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
        Dim fePageLine As Font                  'ページ用フォント設定
        Dim fp As Single                        '出力フォントサイズ設定
        Dim sb As SolidBrush
        '2014/04/10 v
        'Pen設定
        Dim op As New Pen(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))
        sb = New SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))

        fp = 9
        'v222 'v223
        fePageLine = New System.Drawing.Font(SharedState.InsatuFont, fp, FontStyle.Regular) 'v.1.1.5

        Dim ptx As Single
        Dim pty As Single

        Dim sf As New StringFormat
        Dim pSize As SizeF

        ' From here on, every coordinate and layout width below is in millimetres.
        g.PageUnit = GraphicsUnit.Millimeter
        '図面プリンタ へ出力 v222

        '------------------------------------------------------------------1.0.2.5.2

        '2014/06/20 v
        'A4横　印刷位置
        If _leftOffset <= 5 Then
            ' A small offset is made up inside a 20 mm margin. An offset of 3 gives 17, and an
            ' offset of 5 gives 15, which meets the fixed 15 used for larger offsets.
            SharedState.PLeft = 20 - _leftOffset 'v 2014/11/05
        Else
            SharedState.PLeft = 15 'v 2014/11/05
        End If
        If _topOffset <= 5 Then
            ' Same rule for the top margin against 15 mm: an offset of 3 gives 12, and any offset
            ' above 5 gives 10.
            SharedState.PTop = 15 - _topOffset '2014/11/05
        Else
            SharedState.PTop = 10 '2014/11/05
        End If
        'sg v
        If Check頁印刷中央下.Checked = True Then
            ' Centred bottom page numbers pull the whole page 4 mm left, so a margin of 17 becomes
            ' 13.
            SharedState.PLeft = SharedState.PLeft - 4    'v 2014/11/05
        End If
        'sg ^

        '2014/06/20 ^

        Dim pnum As String = ""
        ' Mid from position 5 keeps the version string from its fifth character to the end.
        pnum = Messages.ikw() & Mid(SharedState.VERSION, 5)

        ' A prefix that does not parse to a nonzero number drops the prefix and uses a different
        ' leading text.
        If Val(_versionPrefix) = 0 Then
            _currentText = Messages.ikx() & pnum & SharedState.VERSIONSUB & Messages.iky()
        Else
            _currentText = _versionPrefix & Messages.ikz() & pnum & SharedState.VERSIONSUB & Messages.iky()
        End If


        '2018/02/09 v
        fp = 8
        ' Each font is disposed before the variable gets a new one, so only one font object is
        ' live at a time.
        fePageLine.Dispose()
        ' The 8 pt header font is picked by comparing the current print font name with a fixed
        ' name.
        If SharedState.InsatuFont = Messages.ә() Then
            fePageLine = New System.Drawing.Font(Messages.hqg(), fp, FontStyle.Regular) 'v.1.1.5
        Else
            fePageLine = New System.Drawing.Font(Messages.idx(), fp, FontStyle.Regular) 'v.1.1.5
        End If
        '2018/02/09 ^

        ptx = SharedState.PLeft
        ' The header sits 10 mm above the top margin, and the caption below sits 3 mm lower, at 7
        ' mm above it.
        pty = SharedState.PTop - 10
        g.DrawString(_currentText, fePageLine, Brushes.Black, ptx, pty)

        fePageLine.Dispose()
        fePageLine = New System.Drawing.Font(SharedState.InsatuFont, fp, FontStyle.Regular) 'v.1.1.5

        ' Values 0 to 5 each pick a caption suffix. Any other value leaves _currentText holding
        ' the version header, which is then drawn again at this position.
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

        ptx = SharedState.PLeft
        pty = SharedState.PTop - 7
        g.DrawString(_currentText, fePageLine, Brushes.Black, ptx, pty)

        '-------------------------------------------------------------------------------0ｑ
        '非耐力透かし入れ
        fePageLine.Dispose()
        ' Layout 1.4 centres the watermark at x = 205 mm, and every other layout centres it at 105
        ' mm. The five copies are centred 40, 90, 140, 190 and 240 mm below PTop, so a PTop of 10
        ' puts their centres at 50 to 250 mm.
        If _layoutMode = 1.4 Then
            fp = 72
            fePageLine = New System.Drawing.Font(Messages.ә(), fp, System.Drawing.FontStyle.Bold)


            _currentText = Messages.ilh() 'v 2014/11/05
            ' The 5000 mm layout width keeps the 72 pt text on one line, so the measured size is
            ' that of a single unwrapped line.
            pSize = g.MeasureString(_currentText, fePageLine, 5000, sf)

            ptx = 205 - (pSize.Width / 2)
            pty = SharedState.PTop + 40 - (pSize.Height / 2)
            g.DrawString(_currentText, fePageLine, Brushes.Silver, ptx, pty)


            ptx = 205 - (pSize.Width / 2)
            pty = SharedState.PTop + 90 - (pSize.Height / 2)
            g.DrawString(_currentText, fePageLine, Brushes.Silver, ptx, pty)

            ptx = 205 - (pSize.Width / 2)
            pty = SharedState.PTop + 140 - (pSize.Height / 2)
            g.DrawString(_currentText, fePageLine, Brushes.Silver, ptx, pty)

            ptx = 205 - (pSize.Width / 2)
            pty = SharedState.PTop + 190 - (pSize.Height / 2)
            g.DrawString(_currentText, fePageLine, Brushes.Silver, ptx, pty)

            ptx = 205 - (pSize.Width / 2)
            pty = SharedState.PTop + 240 - (pSize.Height / 2)
            g.DrawString(_currentText, fePageLine, Brushes.Silver, ptx, pty)
        Else
            fp = 72
            fePageLine = New System.Drawing.Font(Messages.ә(), fp, System.Drawing.FontStyle.Bold)


            _currentText = Messages.ili() 'v 2014/11/05
            pSize = g.MeasureString(_currentText, fePageLine, 5000, sf)

            ptx = 105 - (pSize.Width / 2)
            pty = SharedState.PTop + 40 - (pSize.Height / 2)
            g.DrawString(_currentText, fePageLine, Brushes.Silver, ptx, pty)


            ptx = 105 - (pSize.Width / 2)
            pty = SharedState.PTop + 90 - (pSize.Height / 2)
            g.DrawString(_currentText, fePageLine, Brushes.Silver, ptx, pty)

            ptx = 105 - (pSize.Width / 2)
            pty = SharedState.PTop + 140 - (pSize.Height / 2)
            g.DrawString(_currentText, fePageLine, Brushes.Silver, ptx, pty)

            ptx = 105 - (pSize.Width / 2)
            pty = SharedState.PTop + 190 - (pSize.Height / 2)
            g.DrawString(_currentText, fePageLine, Brushes.Silver, ptx, pty)

            ptx = 105 - (pSize.Width / 2)
            pty = SharedState.PTop + 240 - (pSize.Height / 2)
            g.DrawString(_currentText, fePageLine, Brushes.Silver, ptx, pty)
        End If
        '++++++===============================================================================0ｑ

        '枚数採番
        '         @Text印刷開始番号
        '2011/11/30 v 印刷開始頁
        fp = 10.5                  '印刷文字サイズ
        fePageLine.Dispose()
        fePageLine = New System.Drawing.Font(SharedState.InsatuFont, fp, FontStyle.Regular) 'v.1.1.5

        If (Checkページ印刷.Checked = True) Then


            ' A sheet of kind 31 with the plan box checked jumps the counter to count(5)+1, but
            ' only when this is ahead of the counter. With count 3 and a counter of 2, it prints
            ' 4, sets the counter to 4, and after the increment below the counter is 5.
            If (_sheetKind = 31 And Check平面図.Checked = True) And (_sheetCounts(5) + 1 > 0) And (_sheetCounts(5) + 1 > _pageNumber) Then
                _currentText = Messages.inp() & (_sheetCounts(5) + 1)
                _pageNumber = _sheetCounts(5) + 1

            ElseIf (_sheetKind = 32 And Check金物一覧表.Checked = True And Check平面図金物.Checked = True) And (_sheetCounts(17) + SharedState.Kaidate + 1 > 0) And (_sheetCounts(17) + SharedState.Kaidate + 1 > _pageNumber) Then
                ' Kind 32 with both boxes checked adds Kaidate to count(17) before the same
                ' forward-only jump.
                _currentText = Messages.inp() & (_sheetCounts(17) + SharedState.Kaidate + 1)
                _pageNumber = _sheetCounts(17) + SharedState.Kaidate + 1
            ElseIf (_sheetKind = 32 And Check金物一覧表.Checked = False And Check平面図金物.Checked = True) And (_sheetCounts(17) + 1 > 0) And (_sheetCounts(17) + 1 > _pageNumber) Then
                _currentText = Messages.inp() & (_sheetCounts(17) + 1)
                _pageNumber = _sheetCounts(17) + 1
            Else
                If Check表紙.Checked = True Then
                    _currentText = Messages.inp() & _pageNumber
                Else

                    ' A start number of zero or less, or one that does not parse, prints the raw
                    ' counter. Otherwise it shifts the counter: a start of 5 with a counter of 1
                    ' prints 5. A checked cover box skips this shift.
                    If Fix(Val(Text印刷開始番号.Text)) <= 0 Then
                        _currentText = Messages.inp() & _pageNumber
                    Else
                        _currentText = Messages.inp() & (_pageNumber + Fix(Val(Text印刷開始番号.Text)) - 1)
                    End If

                End If
            End If

            ' This runs after the text is built and for every page while page printing is on. It
            ' also follows the jump branches, so the next page continues from the jumped value.
            _pageNumber = _pageNumber + 1 'v 2014/08/25

            If Check頁印刷中央下.Checked = True Then
                _currentText = _currentText & Messages.inq()
                ' The number plus its suffix is centred on PLeft+90 (layout 1) or PLeft+180, with
                ' its bottom edge 275 mm below PTop. With PLeft 13 and a width of 20, x is 93.
                pSize = g.MeasureString(_currentText, fePageLine, 1000, sf)
                If _layoutMode = 1 Then
                    ptx = SharedState.PLeft + 90 - (pSize.Width / 2)
                Else
                    ptx = SharedState.PLeft + 180 - (pSize.Width / 2)
                End If
                pty = SharedState.PTop + 275 - pSize.Height
                g.DrawString(_currentText, fePageLine, Brushes.Black, ptx, pty)

            Else
                pSize = g.MeasureString(_currentText, fePageLine, 1000, sf)
                If _layoutMode = 1 Then
                    ' Otherwise the number is right-aligned to PLeft+175 or PLeft+385 on the
                    ' header line, 10 mm above PTop.
                    ptx = SharedState.PLeft + 175 - pSize.Width
                Else
                    ptx = SharedState.PLeft + 385 - pSize.Width
                End If
                pty = SharedState.PTop - 10
                g.DrawString(_currentText, fePageLine, Brushes.Black, ptx, pty)
            End If
        End If
        '2011/11/30 ^

        fePageLine.Dispose()
        ' The string format, brush and pen made at the start are released here, together with the
        ' last font.
        sf.Dispose()
        sb.Dispose()
        op.Dispose()

    End Sub


End Class
End Namespace
