' Draws one bordered table of computed values onto a print Graphics, with each value read from a
' SharedState array at position _sectionIndex. _isAlternate picks which title, labels and arrays
' are used, and _sectionIndex (1 to 3) picks the title and array slot. A shared vertical cursor,
' _currentY, advances by 3 page units per half-row. The method also records _startY, _blockStartY
' and _bottomOffset in fields, so the caller must set _currentY, _sectionIndex and _isAlternate
' before calling. Each row has a label at PLeft+5, a number right-aligned to PLeft+170 and, on
' most rows, a unit at PLeft+173. Any runtime error jumps to a handler that prints a large silver
' message instead of finishing the table.
Imports System.Drawing.Printing
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rows are separated by horizontal rules spanning PLeft to PLeft+181. The outer vertical edges
    ''' are drawn only at the end, from the saved _startY down to the final cursor.
    ''' </summary>
    Private Sub DrawGeneralEccentricityTable(ByVal g As Graphics)
        Dim prnFont As Font
        Dim fontSize As Single 'フォントサイズ
        ' The pen starts at the default 1-unit width, and its width is reset before each group of
        ' rules that follows.
        Dim linePen As New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim blackBrush As New System.Drawing.SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim strFormat As System.Drawing.StringFormat
        Dim textSize As System.Drawing.SizeF
        Dim drawX As Single   '描画位置X
        Dim drawY As Single   '描画位置Y
        fontSize = 9
        prnFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
        strFormat = New System.Drawing.StringFormat()
        ' Errors raised from here on are caught. The font created just above is outside this
        ' protection.
        On Error GoTo PrnErHandle    'エラー処理
        _currentY = _currentY + 5
        linePen.Width = 0.3
        ' Saves the table's top edge so that the closing vertical borders can reach back to it.
        _startY = _currentY
        g.DrawLine(linePen, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 181), _currentY)
        fontSize = 9
        prnFont.Dispose()
        prnFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
        _currentY = _currentY + 3
        ' If _sectionIndex is outside 1 to 3, no title is chosen and _currentText keeps whatever
        ' text it held before this call.
        If _isAlternate = True Then
            If _sectionIndex = 1 Then _currentText = Messages.jkp()
            If _sectionIndex = 2 Then _currentText = Messages.jkq()
            If _sectionIndex = 3 Then _currentText = Messages.jkr()
        Else
            If _sectionIndex = 1 Then _currentText = Messages.jks()
            If _sectionIndex = 2 Then _currentText = Messages.jkt()
            If _sectionIndex = 3 Then _currentText = Messages.jku()
        End If
        textSize = g.MeasureString(_currentText, prnFont, 5000, strFormat)
        ' Centres the title within the 181-unit width. For example, a 61-unit-wide title gets
        ' drawX = PLeft + 60.
        drawX = SharedState.PLeft + (181 - textSize.Width) / 2
        ' Text is drawn with its vertical midpoint on the cursor line, so each row sits halfway
        ' between the rules placed 3 units above and below it.
        drawY = CSng(_currentY - textSize.Height / 2)
        g.DrawString(_currentText, prnFont, Brushes.Black, drawX, drawY)
        ' The inner rules use a thinner 0.1 pen. The heavier 0.3 pen is used again only for the
        ' outer frame at the end.
        linePen.Width = 0.1
        _currentY = _currentY + 3
        ' _bottomOffset holds the cursor just under the title rule. It is overwritten later with
        ' the bottom of the two-tier row.
        _bottomOffset = _currentY
        g.DrawLine(linePen, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 181), _currentY)
        _currentY = _currentY + 3

        If _isAlternate = True Then
            ' The first label is chosen when Kaidate is 0, when Kaidate is 1 on section 2, or when
            ' Kaidate is 2 on section 3. Every other combination gets the second label.
            If SharedState.Kaidate = 0 Or (SharedState.Kaidate = 1 And _sectionIndex = 2) Or (SharedState.Kaidate = 2 And _sectionIndex = 3) Then
                _currentText = Messages.jkv()
            Else
                _currentText = Messages.jkw()
            End If
            drawX = SharedState.PLeft + 5
            ' Vertical centring reuses the height of the title, which was measured in the same
            ' 9-point font, because the label itself is never measured.
            drawY = CSng(_currentY - textSize.Height / 2)
            g.DrawString(_currentText, prnFont, Brushes.Black, drawX, drawY)
            ' Stored values are divided by 1000 before formatting. For example, 4550 becomes 4.55,
            ' which is then formatted with the ihk pattern.
            _currentText = Format(SharedState.JusinY(_sectionIndex) / 1000, Messages.ihk())
            textSize = g.MeasureString(_currentText, prnFont, 5000, strFormat)
            drawX = SharedState.PLeft + 170 - textSize.Width
            drawY = CSng(_currentY - textSize.Height / 2)
            g.DrawString(_currentText, prnFont, Brushes.Black, drawX, drawY)
        Else
            If SharedState.Kaidate = 0 Or (SharedState.Kaidate = 1 And _sectionIndex = 2) Or (SharedState.Kaidate = 2 And _sectionIndex = 3) Then
                _currentText = Messages.jkx()
            Else
                _currentText = Messages.jky()
            End If
            drawX = SharedState.PLeft + 5
            drawY = CSng(_currentY - textSize.Height / 2)
            g.DrawString(_currentText, prnFont, Brushes.Black, drawX, drawY)
            _currentText = Format(SharedState.JusinX(_sectionIndex) / 1000, Messages.ihk())
            ' Left-pads the number with spaces to 13 characters. If the formatted text is longer
            ' than 13 characters, Space receives a negative count and raises an error, which sends
            ' control to the error handler.
            _currentText = Space(13 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, prnFont, 5000, strFormat)
            drawX = SharedState.PLeft + 170 - textSize.Width
            drawY = CSng(_currentY - textSize.Height / 2)
            g.DrawString(_currentText, prnFont, Brushes.Black, drawX, drawY)
        End If
        ' Unit text goes at a fixed x just right of the 170 right edge used for the numbers.
        _currentText = Messages.ige()
        drawX = SharedState.PLeft + 173
        drawY = CSng(_currentY - textSize.Height / 2)
        g.DrawString(_currentText, prnFont, Brushes.Black, drawX, drawY)
        _currentY = _currentY + 3
        g.DrawLine(linePen, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 181), _currentY)
        _currentY = _currentY + 3

        If _isAlternate = True Then
            If SharedState.TaiShindan = 1 Then
                _currentText = Messages.jlm()
            Else
                _currentText = Messages.jlm()
            End If
            drawX = SharedState.PLeft + 5
            drawY = CSng(_currentY - textSize.Height / 2)
            g.DrawString(_currentText, prnFont, Brushes.Black, drawX, drawY)
            ' In the _isAlternate branch this row reads GosinYK, and the other branch reads
            ' GosinXK.
            _currentText = Format(SharedState.GosinYK(_sectionIndex) / 1000, Messages.ihk())
            _currentText = Space(13 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, prnFont, 5000, strFormat)
            drawX = SharedState.PLeft + 170 - textSize.Width
            drawY = CSng(_currentY - textSize.Height / 2)
            g.DrawString(_currentText, prnFont, Brushes.Black, drawX, drawY)
        Else
            If SharedState.TaiShindan = 1 Then
                _currentText = Messages.jln()
            Else
                _currentText = Messages.jln()
            End If
            drawX = SharedState.PLeft + 5
            drawY = CSng(_currentY - textSize.Height / 2)
            g.DrawString(_currentText, prnFont, Brushes.Black, drawX, drawY)
            _currentText = Format(SharedState.GosinXK(_sectionIndex) / 1000, Messages.ihk())
            _currentText = Space(13 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, prnFont, 5000, strFormat)
            drawX = SharedState.PLeft + 170 - textSize.Width
            drawY = CSng(_currentY - textSize.Height / 2)
            g.DrawString(_currentText, prnFont, Brushes.Black, drawX, drawY)
        End If
        _currentText = Messages.ige()
        drawX = SharedState.PLeft + 173
        drawY = CSng(_currentY - textSize.Height / 2)
        g.DrawString(_currentText, prnFont, Brushes.Black, drawX, drawY)
        _currentY = _currentY + 3
        g.DrawLine(linePen, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 181), _currentY)

        _currentY = _currentY + 3
        If _isAlternate = True Then
            _currentText = Messages.jlb()
            drawX = SharedState.PLeft + 5
            drawY = CSng(_currentY - textSize.Height / 2)
            g.DrawString(_currentText, prnFont, Brushes.Black, drawX, drawY)
            ' In the _isAlternate branch this row reads HensinKyoriXK, and the other branch reads
            ' HensinKyoriYK. Both values are scaled by 1/1000 like the rows above.
            _currentText = Format(SharedState.HensinKyoriXK(_sectionIndex) / 1000, Messages.ihk())
            _currentText = Space(13 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, prnFont, 5000, strFormat)
            drawX = SharedState.PLeft + 170 - textSize.Width
            drawY = CSng(_currentY - textSize.Height / 2)
            g.DrawString(_currentText, prnFont, Brushes.Black, drawX, drawY)
        Else
            _currentText = Messages.jlc()
            drawX = SharedState.PLeft + 5
            drawY = CSng(_currentY - textSize.Height / 2)
            g.DrawString(_currentText, prnFont, Brushes.Black, drawX, drawY)
            _currentText = Format(SharedState.HensinKyoriYK(_sectionIndex) / 1000, Messages.ihk())
            _currentText = Space(13 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, prnFont, 5000, strFormat)
            drawX = SharedState.PLeft + 170 - textSize.Width
            drawY = CSng(_currentY - textSize.Height / 2)
            g.DrawString(_currentText, prnFont, Brushes.Black, drawX, drawY)
        End If
        _currentText = Messages.ige()
        drawX = SharedState.PLeft + 173
        drawY = CSng(_currentY - textSize.Height / 2)
        g.DrawString(_currentText, prnFont, Brushes.Black, drawX, drawY)
        _currentY = _currentY + 3
        ' Remembers the top of the two-tier row that follows. Its upper rule is drawn only after
        ' the row is finished.
        _blockStartY = _currentY
        _currentY = _currentY + 3
        If SharedState.TaiShindan = 1 Then
            _currentText = Messages.jlo()
        Else
            _currentText = Messages.jlo()
        End If
        drawX = SharedState.PLeft + 5
        drawY = CSng(_currentY - textSize.Height / 2)
        g.DrawString(_currentText, prnFont, Brushes.Black, drawX, drawY)
        _currentText = Messages.jle()
        textSize = g.MeasureString(_currentText, prnFont, 5000, strFormat)
        ' The jle caption is right-aligned at two column positions (PLeft+58 and PLeft+82.5) and
        ' lifted so that its bottom sits 1.5 units above the row centre.
        drawX = SharedState.PLeft + 58 - textSize.Width
        drawY = CSng(_currentY - textSize.Height - 1.5)
        g.DrawString(_currentText, prnFont, Brushes.Black, drawX, drawY)
        drawX = SharedState.PLeft + 82.5 - textSize.Width
        drawY = CSng(_currentY - textSize.Height - 1.5)
        g.DrawString(_currentText, prnFont, Brushes.Black, drawX, drawY)

        ' Switches to a 7-point font for the small hno marks, then restores 9 point. The old Font
        ' is disposed each time it is replaced.
        fontSize = 7
        prnFont.Dispose()
        prnFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
        _currentText = Messages.hno()
        textSize = g.MeasureString(_currentText, prnFont, 5000, strFormat)
        ' Each small mark starts just left of where the preceding jle text ended, with its bottom
        ' on the cursor line.
        drawX = SharedState.PLeft + 57.5
        drawY = CSng(_currentY - textSize.Height)
        g.DrawString(_currentText, prnFont, Brushes.Black, drawX, drawY)
        drawX = SharedState.PLeft + 82
        drawY = CSng(_currentY - textSize.Height)
        g.DrawString(_currentText, prnFont, Brushes.Black, drawX, drawY)
        fontSize = 9
        prnFont.Dispose()
        prnFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)

        ' The value is SumKabeNejiriXK plus SumKabeNejiriYK for the section, without the 1/1000
        ' scaling. For example, 1.2 + 0.8 prints 2 in the ihk format.
        _currentText = Format((SharedState.SumKabeNejiriXK(_sectionIndex) + SharedState.SumKabeNejiriYK(_sectionIndex)), Messages.ihk())
        _currentText = Space(13 - Len(_currentText)) & _currentText
        ' The string is re-measured in 9 point so that the following rows centre on a 9-point
        ' height rather than the 7-point one.
        textSize = g.MeasureString(_currentText, prnFont, 5000, strFormat)
        drawX = SharedState.PLeft + 170 - textSize.Width
        drawY = CSng(_currentY - textSize.Height / 2)
        g.DrawString(_currentText, prnFont, Brushes.Black, drawX, drawY)
        _currentY = _currentY + 3

        _bottomOffset = _currentY
        g.DrawLine(linePen, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 181), _currentY)
        ' Draws the upper rule of the two-tier row at the position saved before the row began.
        g.DrawLine(linePen, CSng(SharedState.PLeft), _blockStartY, CSng(SharedState.PLeft + 181), _blockStartY)
        _currentY = _currentY + 3
        If _isAlternate = True Then
            If SharedState.TaiShindan = 1 Then
                _currentText = Messages.jlp()
            Else
                _currentText = Messages.jlp()
            End If
            drawX = SharedState.PLeft + 5
            drawY = CSng(_currentY - textSize.Height / 2)
            g.DrawString(_currentText, prnFont, Brushes.Black, drawX, drawY)
            ' DanryokuHankeiXK and DanryokuHankeiYK are printed as stored, without dividing by
            ' 1000.
            _currentText = Format(SharedState.DanryokuHankeiXK(_sectionIndex), Messages.ihk())
            _currentText = Space(13 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, prnFont, 5000, strFormat)
            drawX = SharedState.PLeft + 170 - textSize.Width
            drawY = CSng(_currentY - textSize.Height / 2)
            g.DrawString(_currentText, prnFont, Brushes.Black, drawX, drawY)
        Else
            If SharedState.TaiShindan = 1 Then
                _currentText = Messages.jlq()
            Else
                _currentText = Messages.jlq()
            End If
            drawX = SharedState.PLeft + 5
            drawY = CSng(_currentY - textSize.Height / 2)
            g.DrawString(_currentText, prnFont, Brushes.Black, drawX, drawY)
            _currentText = Format(SharedState.DanryokuHankeiYK(_sectionIndex), Messages.ihk())
            _currentText = Space(13 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, prnFont, 5000, strFormat)
            drawX = SharedState.PLeft + 170 - textSize.Width
            drawY = CSng(_currentY - textSize.Height / 2)
            g.DrawString(_currentText, prnFont, Brushes.Black, drawX, drawY)
        End If
        _currentText = Messages.ige()
        drawX = SharedState.PLeft + 173
        drawY = CSng(_currentY - textSize.Height / 2)
        g.DrawString(_currentText, prnFont, Brushes.Black, drawX, drawY)
        _currentY = _currentY + 3
        g.DrawLine(linePen, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 181), _currentY)
        _currentY = _currentY + 3
        '変心率の計算
        If _isAlternate = True Then
            _currentText = Messages.jlh()
            drawX = SharedState.PLeft + 5
            drawY = CSng(_currentY - textSize.Height / 2)
            g.DrawString(_currentText, prnFont, Brushes.Black, drawX, drawY)
            ' HensinRituXK and HensinRituYK are also printed unscaled. The same value drives the
            ' band selection below.
            _currentText = Format(SharedState.HensinRituXK(_sectionIndex), Messages.ihk())
            _currentText = Space(13 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, prnFont, 5000, strFormat)
            drawX = SharedState.PLeft + 170 - textSize.Width
            drawY = CSng(_currentY - textSize.Height / 2)
            g.DrawString(_currentText, prnFont, Brushes.Black, drawX, drawY)
        Else
            _currentText = Messages.jli()
            drawX = SharedState.PLeft + 5
            drawY = CSng(_currentY - textSize.Height / 2)
            g.DrawString(_currentText, prnFont, Brushes.Black, drawX, drawY)
            _currentText = Format(SharedState.HensinRituYK(_sectionIndex), Messages.ihk())
            _currentText = Space(13 - Len(_currentText)) & _currentText
            textSize = g.MeasureString(_currentText, prnFont, 5000, strFormat)
            drawX = SharedState.PLeft + 170 - textSize.Width
            drawY = CSng(_currentY - textSize.Height / 2)
            g.DrawString(_currentText, prnFont, Brushes.Black, drawX, drawY)
        End If
        ' This row has no unit text after the number.
        _currentY = _currentY + 3
        g.DrawLine(linePen, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 181), _currentY)
        _currentY = _currentY + 3
        '変心率による設計
        _currentText = Messages.jlr()

        ' The value is sorted into five bands using strict less-than tests, so a boundary value
        ' goes to the higher band. For example, 0.32 gives jlu and exactly 0.15 gives jlt. Zero
        ' and negative values fall into the jls band.
        If _isAlternate = True Then
            If SharedState.HensinRituXK(_sectionIndex) < 0.15 Then
                _currentText = _currentText & Messages.jls()
            ElseIf SharedState.HensinRituXK(_sectionIndex) < 0.3 Then
                _currentText = _currentText & Messages.jlt()
            ElseIf SharedState.HensinRituXK(_sectionIndex) < 0.45 Then
                _currentText = _currentText & Messages.jlu()
            ElseIf SharedState.HensinRituXK(_sectionIndex) < 0.6 Then
                _currentText = _currentText & Messages.jlv()
            Else
                _currentText = _currentText & Messages.jlw()
            End If
        Else
            If SharedState.HensinRituYK(_sectionIndex) < 0.15 Then
                _currentText = _currentText & Messages.jls()
            ElseIf SharedState.HensinRituYK(_sectionIndex) < 0.3 Then
                _currentText = _currentText & Messages.jlt()
            ElseIf SharedState.HensinRituYK(_sectionIndex) < 0.45 Then
                _currentText = _currentText & Messages.jlu()
            ElseIf SharedState.HensinRituYK(_sectionIndex) < 0.6 Then
                _currentText = _currentText & Messages.jlv()
            Else
                _currentText = _currentText & Messages.jlw()
            End If
        End If
        ' WFloorUse 1 and 2 each add their own text. Any other value, including 0, adds jlz.
        If SharedState.WFloorUse = 1 Then
            _currentText = _currentText & Messages.jlx()
        ElseIf SharedState.WFloorUse = 2 Then
            _currentText = _currentText & Messages.jly()
        Else
            _currentText = _currentText & Messages.jlz()
        End If
        ' The jma text is appended only when WYukaSiyoHukinuke is set, after the band text and the
        ' floor text.
        If SharedState.WYukaSiyoHukinuke = True Then
            _currentText = _currentText & Messages.jma()
        End If

        drawX = SharedState.PLeft + 5
        drawY = CSng(_currentY - textSize.Height / 2)
        g.DrawString(_currentText, prnFont, Brushes.Black, drawX, drawY)

        If _isAlternate = True Then
            ' The HaitiTeigen value shares the row with the descriptive text and is right-aligned
            ' to 170 with jmb before it and ilp after it. It has no padding and no separate unit.
            _currentText = Messages.jmb() & Format(SharedState.HaitiTeigenX(_sectionIndex), Messages.ihk()) & Messages.ilp()
        Else
            _currentText = Messages.jmb() & Format(SharedState.HaitiTeigenY(_sectionIndex), Messages.ihk()) & Messages.ilp()
        End If
        textSize = g.MeasureString(_currentText, prnFont, 5000, strFormat)
        drawX = SharedState.PLeft + 170 - textSize.Width
        drawY = CSng(_currentY - textSize.Height / 2)
        g.DrawString(_currentText, prnFont, Brushes.Black, drawX, drawY)
        _currentY = _currentY + 3
        ' The bottom rule and both side edges are drawn with the heavier pen, closing the frame
        ' started at _startY.
        linePen.Width = 0.3
        g.DrawLine(linePen, CSng(SharedState.PLeft), _currentY, CSng(SharedState.PLeft + 181), _currentY)

        g.DrawLine(linePen, CSng(SharedState.PLeft), _startY, CSng(SharedState.PLeft), _currentY)
        g.DrawLine(linePen, CSng(SharedState.PLeft + 181), _startY, CSng(SharedState.PLeft + 181), _currentY)

        prnFont.Dispose()
        linePen.Dispose()
        blackBrush.Dispose()
        ' Exit Sub stops normal completion from running on into the error handler.
        Exit Sub
' Errors raised anywhere after On Error land here. The cursor fields are left wherever drawing
' stopped.
PrnErHandle:
        fontSize = 72
        prnFont.Dispose()
        ' Replaces the font with a 72-point bold face whose name comes from Messages.ә.
        prnFont = New Font(Messages.ә(), fontSize, FontStyle.Bold)
        _currentText = Messages.iqx()
        textSize = g.MeasureString(_currentText, prnFont, 5000, strFormat)
        ' The x position is fixed at 105 minus half the text width, not measured from PLeft. The y
        ' position is centred on PTop + 140.
        drawX = 105 - textSize.Width / 2
        drawY = CSng(SharedState.PTop + 140 - textSize.Height / 2)
        g.DrawString(_currentText, prnFont, Brushes.Silver, drawX, drawY)
        prnFont.Dispose()
        linePen.Dispose()
        blackBrush.Dispose()

    End Sub

End Class
End Namespace
