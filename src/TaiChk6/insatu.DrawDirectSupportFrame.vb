' Draws the fixed page furniture of a printed sheet onto the supplied Graphics in millimetre
' units. It first derives left and top margins from the instance offsets and stores them in
' SharedState, where they stay after the call. It then writes a small header line built from the
' version strings and a second line chosen by SindanNaiyoChk. Last, it stamps one large silver
' bold string five times down the page. The instance field _currentText is reused as scratch text
' for every line drawn.
Imports System.Drawing.Text
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    Private Sub DrawDirectSupportFrame(ByVal g As Graphics)
        Dim font1 As System.Drawing.Font
        Dim fontsize As Single
        Dim blacksb1 As SolidBrush
        Dim pen As New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        blacksb1 = New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
        fontsize = 9

        font1 = New System.Drawing.Font(SharedState.InsatuFont, fontsize, FontStyle.Regular)

        Dim x, y As Single
        '文字列をどのように描画するかを指定するStringFormatを作成
        Dim sf As New StringFormat()

        ' All later coordinates, font placement and MeasureString results are in millimetres, so
        ' this must come before any drawing or measuring.
        g.PageUnit = GraphicsUnit.Millimeter

        ' Small offsets are subtracted from a base margin and larger ones fall back to a fixed
        ' margin, e.g. an offset of 3 gives PLeft 17, while 8 gives 15.
        If _leftOffset <= 5 Then
            SharedState.PLeft = 20 - _leftOffset
        Else
            SharedState.PLeft = 15
        End If

        ' Same rule for the top margin: an offset of 2 gives PTop 13, and anything above 5 gives
        ' 10.
        If _topOffset <= 5 Then
            SharedState.PTop = 15 - _topOffset
        Else
            SharedState.PTop = 10
        End If

        Dim sizex As SizeF
        Dim string_append_temp As String = ""

        ' Mid takes VERSION from its fifth character on and yields an empty string when VERSION is
        ' shorter.
        string_append_temp = Messages.ikw() & Mid(SharedState.VERSION, 5)

        '文字を表示
        If Val(_versionPrefix) = 0 Then
            ' Val returns 0 for an empty or non-numeric prefix, so such a prefix is left out of
            ' the header.
            _currentText = Messages.ikx() & string_append_temp & SharedState.VERSIONSUB & Messages.iky()
        Else
            _currentText = _versionPrefix & Messages.ikz() & string_append_temp & SharedState.VERSIONSUB & Messages.iky()
        End If

        font1.Dispose()
        fontsize = 8
        ' The header font depends on whether the print font equals this particular message value.
        If SharedState.InsatuFont = Messages.ә() Then
            font1 = New Font(Messages.hqg(), fontsize, System.Drawing.FontStyle.Regular)
        Else
            font1 = New Font(Messages.idx(), fontsize, System.Drawing.FontStyle.Regular)
        End If

        x = SharedState.PLeft
        y = SharedState.PTop - 10
        g.DrawString(_currentText, font1, Brushes.Black, x, y)

        font1.Dispose()
        font1 = New System.Drawing.Font(SharedState.InsatuFont, fontsize, FontStyle.Regular)

        ' For any value outside 0 to 5, _currentText still holds the header text, and that text is
        ' drawn again on the second line.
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
        x = SharedState.PLeft
        y = SharedState.PTop - 7
        g.DrawString(_currentText, font1, Brushes.Black, x, y)

        font1.Dispose()
        ' This is an exact equality test on a fractional value. The two branches differ only in
        ' the stamped string and the horizontal centre, 205 mm or 105 mm.
        If _layoutMode = 1.4 Then
            fontsize = 72
            font1 = New Font(Messages.ә(), fontsize, FontStyle.Bold)
            _currentText = Messages.ilh()

            ' The 5000 mm width limit keeps the text on one line. The measured size centres each
            ' copy, e.g. a width of 60 at centre 105 gives x = 45.
            sizex = g.MeasureString(_currentText, font1, 5000, sf)
            x = 205 - sizex.Width / 2
            ' The five copies are centred vertically at 40, 90, 140, 190 and 240 mm below the top
            ' margin.
            y = SharedState.PTop + 40 - (sizex.Height / 2)
            g.DrawString(_currentText, font1, Brushes.Silver, x, y)

            x = 205 - sizex.Width / 2
            y = SharedState.PTop + 90 - (sizex.Height / 2)
            g.DrawString(_currentText, font1, Brushes.Silver, x, y)

            x = 205 - sizex.Width / 2
            y = SharedState.PTop + 140 - (sizex.Height / 2)
            g.DrawString(_currentText, font1, Brushes.Silver, x, y)

            x = 205 - sizex.Width / 2
            y = SharedState.PTop + 190 - (sizex.Height / 2)
            g.DrawString(_currentText, font1, Brushes.Silver, x, y)

            x = 205 - sizex.Width / 2
            y = SharedState.PTop + 240 - (sizex.Height / 2)
            g.DrawString(_currentText, font1, Brushes.Silver, x, y)
        Else
            fontsize = 72
            font1 = New Font(Messages.ә(), fontsize, FontStyle.Bold)
            _currentText = Messages.ili()

            sizex = g.MeasureString(_currentText, font1, 5000, sf)
            x = 105 - sizex.Width / 2
            y = SharedState.PTop + 40 - (sizex.Height / 2)
            g.DrawString(_currentText, font1, Brushes.Silver, x, y)

            x = 105 - sizex.Width / 2
            y = SharedState.PTop + 90 - (sizex.Height / 2)
            g.DrawString(_currentText, font1, Brushes.Silver, x, y)

            x = 105 - sizex.Width / 2
            y = SharedState.PTop + 140 - (sizex.Height / 2)
            g.DrawString(_currentText, font1, Brushes.Silver, x, y)

            x = 105 - sizex.Width / 2
            y = SharedState.PTop + 190 - (sizex.Height / 2)
            g.DrawString(_currentText, font1, Brushes.Silver, x, y)

            x = 105 - sizex.Width / 2
            y = SharedState.PTop + 240 - (sizex.Height / 2)
            g.DrawString(_currentText, font1, Brushes.Silver, x, y)
        End If

        ' Only the last font created here is still alive, since each earlier one was disposed
        ' before it was replaced.
        font1.Dispose()
        sf.Dispose()
        pen.Dispose()
        blacksb1.Dispose()
    End Sub
End Class
End Namespace
