' Draws one printed page in millimetres. It first fixes the page origin in SharedState.PLeft and
' PTop from the offsets, then writes two small header lines at the top and tiles one large silver
' text five times down the page. If page printing is on, it ends with a page number, either
' centred at the bottom or right-aligned at the top. _currentText is reused as scratch text for
' every string, and _pageNumber advances by one on each numbered page, so callers must call this
' once per page in print order.
Option Strict Off
Option Explicit On

Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    Private Sub DrawPreciseRequiredStrengthPage(ByVal p As Graphics)
        Dim 書式 As SolidBrush
        Dim brushcolor As Font
        Dim pencolor As Pen
        Dim size As Single

        pencolor = New Pen(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))
        書式 = New SolidBrush(System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0)))

        size = 9 'MS 明朝,MS 太明朝
        brushcolor = New Font(SharedState.InsatuFont, size, FontStyle.Regular)

        Dim px As Single
        Dim py As Single
        Dim pbox As New StringFormat '文字印刷用
        ' Every coordinate below is in millimetres only because the unit is set here, before any
        ' drawing or measuring.
        p.PageUnit = GraphicsUnit.Millimeter
        '______________________________________________________________________
        '――外枠なし
        '______________________________________________________________________

        '基本位置"マスタ登録"^_^ 
        If _leftOffset <= 5 Then
            ' An offset of 5 or less moves the origin by that amount, e.g. _leftOffset 3 gives
            ' PLeft 17 and _leftOffset -2 gives 22; larger offsets fall back to the fixed 15 and
            ' 10.
            SharedState.PLeft = 20 - _leftOffset
        Else
            SharedState.PLeft = 15
        End If
        If _topOffset <= 5 Then
            SharedState.PTop = 15 - _topOffset
        Else
            SharedState.PTop = 10
        End If
        If Check頁印刷中央下.Checked = True Then
            ' Bottom-centred numbering shifts the whole origin 4 mm left, so every later position
            ' on this page moves with it.
            SharedState.PLeft = SharedState.PLeft - 4
        End If
        Dim size1 As SizeF
        Dim vmode As String = ""

        '20230602 edit v26 debug item1
        vmode = Messages.ikw() & Mid(SharedState.VERSION, 5)
        ' Val yields 0 when the prefix does not begin with a nonzero number, and only then is the
        ' prefix left out of the header.
        If Val(_versionPrefix) = 0 Then
            _currentText = Messages.ikx() & vmode & SharedState.VERSIONSUB & Messages.iky()

        Else
            _currentText = _versionPrefix & Messages.ikz() & vmode & SharedState.VERSIONSUB & Messages.iky()

        End If
        'END 20230602 v26 debug item1
        '基本位置"マスタ登録"^_^ 

        size = 8
        brushcolor.Dispose()
        ' The header font depends only on whether the configured print font equals this message
        ' value.
        If SharedState.InsatuFont = Messages.ә() Then
            brushcolor = New Font(Messages.hqg(), size, FontStyle.Regular)
        Else
            brushcolor = New Font(Messages.idx(), size, FontStyle.Regular)
        End If
        px = SharedState.PLeft
        py = SharedState.PTop - 10

        p.DrawString(_currentText, brushcolor, Brushes.Black, px, py)
        brushcolor.Dispose()
        brushcolor = New Font(SharedState.InsatuFont, size, FontStyle.Regular)
        ' Values 0 to 5 pick the title's ending; for any other value _currentText still holds the
        ' header text, and that text is drawn again on the second line.
        If SharedState.SindanNaiyoChk = 0 Then
            _currentText = Messages.ila() & SharedState.SyvovanSyosiki(3) & Messages.ilb()
        ElseIf SharedState.SindanNaiyoChk = 1 Then
            _currentText = Messages.ila() & SharedState.SyvovanSyosiki(3) & Messages.ilc()
        ElseIf SharedState.SindanNaiyoChk = 2 Then
            _currentText = Messages.ila() & SharedState.SyvovanSyosiki(3) & Messages.ild()
        ElseIf SharedState.SindanNaiyoChk = 3 Then
            _currentText = Messages.ila() & SharedState.SyvovanSyosiki(3) & Messages.ile()
        ElseIf SharedState.SindanNaiyoChk = 4 Then
            _currentText = Messages.ila() & SharedState.SyvovanSyosiki(3) & Messages.ilf()
        ElseIf SharedState.SindanNaiyoChk = 5 Then
            _currentText = Messages.ila() & SharedState.SyvovanSyosiki(3) & Messages.ilg()
        End If
        px = SharedState.PLeft
        py = SharedState.PTop - 7

        p.DrawString(_currentText, brushcolor, Brushes.Black, px, py)

        brushcolor.Dispose()
        ' This choice sets the horizontal centre of the tiled text at 205 mm or 105 mm. For
        ' example, a measured width of 120 gives px = 205 - 60 = 145.
        If _layoutMode = 1.4 Then
            size = 72
            brushcolor = New Font(Messages.ә(), size, FontStyle.Bold)
            _currentText = Messages.ilh()
            ' The 5000 mm layout width keeps the measurement to a single unwrapped line, so the
            ' centring maths uses its full width.
            size1 = p.MeasureString(_currentText, brushcolor, 5000, pbox)

            px = 205 - (size1.Width / 2)
            ' The five copies are centred 50 mm apart, at PTop+40 through PTop+240.
            py = SharedState.PTop + 40 - (size1.Height / 2)

            p.DrawString(_currentText, brushcolor, Brushes.Silver, px, py)
            px = 205 - (size1.Width / 2)
            py = SharedState.PTop + 90 - (size1.Height / 2)

            p.DrawString(_currentText, brushcolor, Brushes.Silver, px, py)
            px = 205 - (size1.Width / 2)
            py = SharedState.PTop + 140 - (size1.Height / 2)

            p.DrawString(_currentText, brushcolor, Brushes.Silver, px, py)
            px = 205 - (size1.Width / 2)
            py = SharedState.PTop + 190 - (size1.Height / 2)

            p.DrawString(_currentText, brushcolor, Brushes.Silver, px, py)
            px = 205 - (size1.Width / 2)
            py = SharedState.PTop + 240 - (size1.Height / 2)

            p.DrawString(_currentText, brushcolor, Brushes.Silver, px, py)
        Else
            size = 72
            brushcolor = New Font(Messages.ә(), size, FontStyle.Bold)
            _currentText = Messages.ili()
            size1 = p.MeasureString(_currentText, brushcolor, 5000, pbox)

            px = 105 - (size1.Width / 2)
            py = SharedState.PTop + 40 - (size1.Height / 2)

            p.DrawString(_currentText, brushcolor, Brushes.Silver, px, py)
            px = 105 - (size1.Width / 2)
            py = SharedState.PTop + 90 - (size1.Height / 2)

            p.DrawString(_currentText, brushcolor, Brushes.Silver, px, py)
            px = 105 - (size1.Width / 2)
            py = SharedState.PTop + 140 - (size1.Height / 2)

            p.DrawString(_currentText, brushcolor, Brushes.Silver, px, py)
            px = 105 - (size1.Width / 2)
            py = SharedState.PTop + 190 - (size1.Height / 2)

            p.DrawString(_currentText, brushcolor, Brushes.Silver, px, py)
            px = 105 - (size1.Width / 2)
            py = SharedState.PTop + 240 - (size1.Height / 2)

            p.DrawString(_currentText, brushcolor, Brushes.Silver, px, py)
        End If

        brushcolor.Dispose()
        size = 10.5
        brushcolor = New Font(SharedState.InsatuFont, size, FontStyle.Regular)

        '番号印刷
        If Checkページ印刷.Checked = True Then

            ' For these sheet kinds the number jumps forward to a count-based page only when that
            ' page is larger than the current one. E.g. _sheetCounts(5)=3 and _pageNumber=2 prints
            ' 4, and _pageNumber ends at 5 after the increment below. In VB, + binds tighter than
            ' &, so the sum is formed before concatenation.
            If _sheetKind = 31 And Check平面図.Checked = True And _sheetCounts(5) + 1 > 0 And _sheetCounts(5) + 1 > _pageNumber Then
                _currentText = Messages.inp() & _sheetCounts(5) + 1
                _pageNumber = _sheetCounts(5) + 1
            ElseIf _sheetKind = 32 And Check金物一覧表.Checked = True And Check平面図金物.Checked = True And _sheetCounts(17) + SharedState.Kaidate + 1 > 0 And _sheetCounts(17) + SharedState.Kaidate + 1 > _pageNumber Then
                _currentText = Messages.inp() & (_sheetCounts(17) + SharedState.Kaidate + 1)
                _pageNumber = _sheetCounts(17) + SharedState.Kaidate + 1
            ElseIf _sheetKind = 32 And Check金物一覧表.Checked = False And Check平面図金物.Checked = True And _sheetCounts(17) + 1 > 0 And _sheetCounts(17) + 1 > _pageNumber Then
                _currentText = Messages.inp() & _sheetCounts(17) + 1
                _pageNumber = _sheetCounts(17) + 1

            ElseIf Check表紙.Checked = True Then
                _currentText = Messages.inp() & _pageNumber
            Else
                ' Fix(Val()) turns the start-number box into a whole number. A value of 0 or less
                ' means no offset, and e.g. start 10 on page 1 prints 10.
                If Fix(Val(Text印刷開始番号.Text)) <= 0 Then
                    _currentText = Messages.inp() & _pageNumber
                Else
                    _currentText = Messages.inp() & _pageNumber + Fix(Val(Text印刷開始番号.Text)) - 1
                End If
            End If

            ' The increment runs for every branch, including the jump branches above, which set
            ' _pageNumber first.
            _pageNumber = _pageNumber + 1
            If Check頁印刷中央下.Checked = True Then
                _currentText = _currentText & Messages.inq()
                size1 = p.MeasureString(_currentText, brushcolor, 1000, pbox)
                ' Layout mode 1 centres under 90 mm from the left origin; any other mode uses 180
                ' mm. Subtracting the full height puts the text's bottom edge at PTop+275.
                If _layoutMode = 1 Then
                    px = (SharedState.PLeft + 90) - (size1.Width / 2)
                Else
                    px = (SharedState.PLeft + 180) - (size1.Width / 2)
                End If
                py = (SharedState.PTop + 275) - size1.Height
                p.DrawString(_currentText, brushcolor, Brushes.Black, px, py)
            Else
                size1 = p.MeasureString(_currentText, brushcolor, 1000, pbox)
                If _layoutMode = 1 Then
                    ' Right alignment: the text's right edge ends at PLeft+175 mm, or at 385 mm
                    ' outside mode 1, on the same row as the version header.
                    px = (SharedState.PLeft + 175) - size1.Width
                Else
                    px = (SharedState.PLeft + 385) - size1.Width
                End If
                py = SharedState.PTop - 10
                p.DrawString(_currentText, brushcolor, Brushes.Black, px, py)
            End If
        End If

        ' Everything created in this call is released here.
        brushcolor.Dispose()
        pbox.Dispose()
        pencolor.Dispose()
        書式.Dispose()
    End Sub


End Class
End Namespace
