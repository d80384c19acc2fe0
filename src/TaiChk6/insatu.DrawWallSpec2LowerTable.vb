' Draws a ten-row bordered grid onto a Graphics surface, filling it from rows 30 to 39 of
' SharedState.KabeYoso with labels, formatted numbers and adjusted values. Each row has four
' sub-lines, and a row's cells are printed only when its column 6 is positive. The drawing
' position comes from the shared _currentY field, which the method moves down as it draws and
' leaves below the table for whatever is drawn next, while _startY records the table's top edge
' for the vertical rules. SharedState.TaiShindan = 2 turns on an extra column between PLeft+160
' and PLeft+180. Any runtime error jumps to a handler that draws a large silver message instead.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form


    Private Sub DrawWallSpec2LowerTable(ByVal g As Graphics)
        ' The pen and brush start black. The brush is recoloured grey later for the shaded cells.
        Dim linePen As Pen = New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim fillBrush As SolidBrush = New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim fontSize As Single = 9
        Dim textFont As Font = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
        Dim x, y As Single

        Dim strFmt As New StringFormat
        ' Only indexes 1 to 4 are used, as the x1/y1/x2/y2 or x/y/width/height arguments for the
        ' line and rectangle calls.
        Dim coords(4) As Single
        Dim row As Integer
        ' From here on, any runtime error (a failed Format, a negative Space length, a bad
        ' KabeYoso value) skips the rest of the table and runs the exitkGOTO block, which still
        ' disposes the drawing objects.
        On Error GoTo exitkGOTO


        fontSize = 9
        textFont.Dispose()
        textFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
        linePen.Width = 0.3
        ' _currentY is shared with the other drawing methods of this class. The 12-unit gap
        ' separates this table from whatever was drawn above it, and _startY stores the top border
        ' so the vertical rules drawn after the loop span the full table.
        _currentY = _currentY + 12
        _startY = _currentY
        g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 3

        _currentText = Messages.ins()
        Dim textSize As SizeF = g.MeasureString(_currentText, textFont, 5000, strFmt)
        ' Header labels are centred by subtracting half the measured width from a column's
        ' midpoint. The columns are bounded by PLeft, +15, +30, +140, +160 and +180, so 7.5 is the
        ' middle of the first column and 22.5 the middle of the second.
        x = (SharedState.PLeft + 7.5) - (textSize.Width / 2)
        y = (_currentY + 1.5) - (textSize.Height / 2)
        g.DrawString(_currentText, textFont, Brushes.Black, x, y)
        _currentText = Messages.jtb()
        textSize = g.MeasureString(_currentText, textFont, 5000, strFmt)
        x = (SharedState.PLeft + 22.5) - (textSize.Width / 2)
        y = (_currentY + 1.5) - (textSize.Height / 2)
        g.DrawString(_currentText, textFont, Brushes.Black, x, y)
        _currentText = Messages.jtc()
        textSize = g.MeasureString(_currentText, textFont, 5000, strFmt)
        x = (SharedState.PLeft + 80) - (textSize.Width / 2)
        y = (_currentY + 1.5) - (textSize.Height / 2)
        g.DrawString(_currentText, textFont, Brushes.Black, x, y)
        _currentText = Messages.jpy()
        textSize = g.MeasureString(_currentText, textFont, 5000, strFmt)
        x = (SharedState.PLeft + 150) - (textSize.Width / 2)
        ' This header is drawn at _currentY rather than _currentY+1.5 because it is the upper half
        ' of a two-line heading. The lower half (jmw, jmx) is drawn 3 units further down.
        y = (_currentY) - (textSize.Height / 2)
        g.DrawString(_currentText, textFont, Brushes.Black, x, y)
        ' The second value column (centre PLeft+170) is labelled only in mode 2, matching the data
        ' cells that are filled only in that mode.
        If SharedState.TaiShindan = 2 Then
            _currentText = Messages.jss()
            textSize = g.MeasureString(_currentText, textFont, 5000, strFmt)
            x = (SharedState.PLeft + 170) - (textSize.Width / 2)
            y = (_currentY) - (textSize.Height / 2)
            g.DrawString(_currentText, textFont, Brushes.Black, x, y)
        End If
        _currentY = _currentY + 3
        _currentText = Messages.jmw()
        textSize = g.MeasureString(_currentText, textFont, 5000, strFmt)
        x = (SharedState.PLeft + 150) - (textSize.Width / 2)
        y = (_currentY) - (textSize.Height / 2)
        g.DrawString(_currentText, textFont, Brushes.Black, x, y)
        If SharedState.TaiShindan = 2 Then
            _currentText = Messages.jmx()
            textSize = g.MeasureString(_currentText, textFont, 5000, strFmt)
            x = (SharedState.PLeft + 170) - (textSize.Width / 2)
            y = (_currentY) - (textSize.Height / 2)
            g.DrawString(_currentText, textFont, Brushes.Black, x, y)
        End If

        ' Each of the ten iterations advances _currentY by 3 + 7 × 2.8 = 22.6. The horizontal
        ' rules are drawn even when the row has no data, so the grid always has ten rows.
        For row = 0 To 9
            linePen.Width = 0.1
            _currentY = _currentY + 3
            g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
            _currentY = _currentY + 2.8

            ' Val turns an empty or non-numeric entry into 0, so such rows print nothing but still
            ' keep their ruled space. The same column-6 test guards all four sub-lines.
            If Val(SharedState.KabeYoso(row + 30, 6)) > 0 Then
                _currentText = Messages.jns()
                textSize = g.MeasureString(_currentText, textFont, 5000, strFmt)
                x = (SharedState.PLeft + 22.5) - (textSize.Width / 2)
                y = (_currentY) - (textSize.Height / 2)
                g.DrawString(_currentText, textFont, Brushes.Black, x, y)

                _currentText = SharedState.KabeYoso(row + 30, 0)
                x = SharedState.PLeft + 35
                ' The height is reused from the label just measured. Both strings use the same
                ' font, so the vertical centring still holds for this left-aligned text at
                ' PLeft+35.
                y = (_currentY) - (textSize.Height / 2)
                g.DrawString(_currentText, textFont, Brushes.Black, x, y)

                If Val(SharedState.KabeYoso(row + 30, 3)) > 0 Then
                    _currentText = Format(SharedState.KabeYoso(row + 30, 3), Messages.ieo)
                    ' Numbers are padded to ten characters and then right-aligned by subtracting
                    ' the measured width from the right edge, PLeft+153 here. A string longer than
                    ' ten characters gives Space a negative length, which raises an error and
                    ' falls into exitkGOTO.
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    textSize = g.MeasureString(_currentText, textFont, 5000, strFmt)
                    x = (SharedState.PLeft + 153) - textSize.Width
                    y = (_currentY) - (textSize.Height / 2)
                    g.DrawString(_currentText, textFont, Brushes.Black, x, y)
                End If
                If SharedState.TaiShindan = 2 Then
                    If Val(SharedState.KabeYoso(row + 30, 8)) > 0 Then
                        _currentText = SharedState.KabeYoso(row + 30, 8)
                        _currentText = Space(10 - Len(_currentText)) & _currentText
                        textSize = g.MeasureString(_currentText, textFont, 5000, strFmt)
                        x = (SharedState.PLeft + 173) - textSize.Width
                        y = (_currentY) - (textSize.Height / 2)
                        g.DrawString(_currentText, textFont, Brushes.Black, x, y)
                    End If
                End If
            End If
            _currentY = _currentY + 2.8
            g.DrawLine(linePen, SharedState.PLeft + 15, _currentY, SharedState.PLeft + 180, _currentY)
            _currentY = _currentY + 2.8
            If Val(SharedState.KabeYoso(row + 30, 6)) > 0 Then
                ' The row index selects one of ten fixed labels, centred in the merged first
                ' column on the row's second sub-line.
                If row = 0 Then _currentText = Messages.ivb()
                If row = 1 Then _currentText = Messages.ivc()
                If row = 2 Then _currentText = Messages.ivd()
                If row = 3 Then _currentText = Messages.ive()
                If row = 4 Then _currentText = Messages.ivf()
                If row = 5 Then _currentText = Messages.ivg()
                If row = 6 Then _currentText = Messages.ivh()
                If row = 7 Then _currentText = Messages.ivi()
                If row = 8 Then _currentText = Messages.ivj()
                If row = 9 Then _currentText = Messages.ivk()
                textSize = g.MeasureString(_currentText, textFont, 5000, strFmt)
                x = (SharedState.PLeft + 7.5) - (textSize.Width / 2)
                y = (_currentY) - (textSize.Height / 2)
                g.DrawString(_currentText, textFont, Brushes.Black, x, y)

                _currentText = Messages.jph()
                textSize = g.MeasureString(_currentText, textFont, 5000, strFmt)
                x = (SharedState.PLeft + 22.5) - (textSize.Width / 2)
                y = (_currentY) - (textSize.Height / 2)
                g.DrawString(_currentText, textFont, Brushes.Black, x, y)

                _currentText = SharedState.KabeYoso(row + 30, 1)
                x = SharedState.PLeft + 35
                y = (_currentY) - (textSize.Height / 2)
                g.DrawString(_currentText, textFont, Brushes.Black, x, y)

                If SharedState.KabeYoso(row + 30, 12) = 1 Or SharedState.KabeYoso(row + 30, 12) = 2 Or SharedState.KabeYoso(row + 30, 12) = 3 Then
                    fontSize = 7
                    textFont.Dispose()
                    textFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)

                    If SharedState.KabeYoso(row + 30, 12) = 1 Then _currentText = Messages.jtd()
                    If SharedState.KabeYoso(row + 30, 12) = 2 Then _currentText = Messages.jte()
                    If SharedState.KabeYoso(row + 30, 12) = 3 Then _currentText = Messages.jtf()

                    textSize = g.MeasureString(_currentText, textFont, 5000, strFmt)
                    x = (SharedState.PLeft + 138) - (textSize.Width)
                    y = (_currentY - 1.3) - (textSize.Height / 2)
                    g.DrawString(_currentText, textFont, Brushes.Black, x, y)

                    ' The second stacked line in the middle column shows Messages.jtg followed by
                    ' column 7, formatted with Messages.idb.
                    _currentText = Messages.jtg & Format(SharedState.KabeYoso(row + 30, 7), Messages.idb)
                    textSize = g.MeasureString(_currentText, textFont, 5000, strFmt)
                    x = (SharedState.PLeft + 138) - (textSize.Width)
                    y = (_currentY + 1.3) - (textSize.Height / 2)
                    g.DrawString(_currentText, textFont, Brushes.Black, x, y)

                    If Val(SharedState.KabeYoso(row + 30, 4)) > 0 Then
                        _currentText = Messages.jql & Format(SharedState.KabeYoso(row + 30, 4), Messages.ieo)
                        _currentText = Space(10 - Len(_currentText)) & _currentText
                        textSize = g.MeasureString(_currentText, textFont, 5000, strFmt)
                        ' The suffix is appended after measuring, so the right alignment at
                        ' PLeft+153 applies only to the padded number, and the Messages.ihu text
                        ' extends to the right of that edge.
                        _currentText = _currentText + Messages.ihu
                        x = (SharedState.PLeft + 153) - (textSize.Width)
                        y = (_currentY - 1.3) - (textSize.Height / 2)
                        g.DrawString(_currentText, textFont, Brushes.Black, x, y)
                        ' The base value subtracted and added back depends on which marker string
                        ' column 1 contains: 2.4, 2.8, 3.5 or 3.9, checked in that order. Only the
                        ' first match applies. Example: column 4 = 3.0, column 7 = 0.5 with jth
                        ' gives (3.0 − 2.4) × 0.5 + 2.4 = 2.7.
                        If InStr(SharedState.KabeYoso(row + 30, 1), Messages.jth, vbBinaryCompare) > 0 Then
                            ' Multiplying by 100, adding 0.01, applying Fix and dividing by 100
                            ' truncates to two decimals. The 0.01 keeps a product like 269.9999
                            ' from dropping to 269, so 2.7 stays 2.7 instead of becoming 2.69.
                            _currentText = Format(Fix((((Val(SharedState.KabeYoso(row + 30, 4)) - 2.4) * Val(SharedState.KabeYoso(row + 30, 7))) + 2.4) * 100 + 0.01) / 100, Messages.ieo)
                        ElseIf InStr(SharedState.KabeYoso(row + 30, 1), Messages.jti, vbBinaryCompare) > 0 Then
                            _currentText = Format(Fix((((Val(SharedState.KabeYoso(row + 30, 4)) - 2.8) * Val(SharedState.KabeYoso(row + 30, 7))) + 2.8) * 100 + 0.01) / 100, Messages.ieo)
                        ElseIf InStr(SharedState.KabeYoso(row + 30, 1), Messages.jtj, vbBinaryCompare) > 0 Then
                            _currentText = Format(Fix((((Val(SharedState.KabeYoso(row + 30, 4)) - 3.5) * Val(SharedState.KabeYoso(row + 30, 7))) + 3.5) * 100 + 0.01) / 100, Messages.ieo)
                        ElseIf InStr(SharedState.KabeYoso(row + 30, 1), Messages.jtk, vbBinaryCompare) > 0 Then
                            _currentText = Format(Fix((((Val(SharedState.KabeYoso(row + 30, 4)) - 3.9) * Val(SharedState.KabeYoso(row + 30, 7))) + 3.9) * 100 + 0.01) / 100, Messages.ieo)
                        Else
                            ' With no marker string matched, column 4 is simply scaled by column
                            ' 7. For example, 4.0 × 0.5 gives 2.00 after the same two-decimal
                            ' truncation.
                            _currentText = Format(Fix((Val(SharedState.KabeYoso(row + 30, 4)) * Val(SharedState.KabeYoso(row + 30, 7))) * 100 + 0.01) / 100, Messages.ieo)
                        End If
                        _currentText = Space(10 - Len(_currentText)) & _currentText
                        textSize = g.MeasureString(_currentText, textFont, 5000, strFmt)
                        x = (SharedState.PLeft + 153) - textSize.Width
                        y = (_currentY + 1.3) - (textSize.Height / 2)
                        g.DrawString(_currentText, textFont, Brushes.Black, x, y)
                    End If
                    ' This is the mode-2 counterpart of the block above, using column 9 and
                    ' whole-number bases 480, 560, 680 and 750 in the same marker order.
                    If SharedState.TaiShindan = 2 AndAlso Val(SharedState.KabeYoso(row + 30, 9)) > 0 Then
                        _currentText = Messages.jql & SharedState.KabeYoso(row + 30, 9)
                        _currentText = Space(10 - Len(_currentText)) & _currentText
                        textSize = g.MeasureString(_currentText, textFont, 5000, strFmt)
                        _currentText = _currentText + Messages.ihu
                        x = (SharedState.PLeft + 173) - (textSize.Width)
                        y = (_currentY - 1.3) - (textSize.Height / 2)
                        g.DrawString(_currentText, textFont, Brushes.Black, x, y)
                        If InStr(SharedState.KabeYoso(row + 30, 1), Messages.jth, vbBinaryCompare) > 0 Then
                            ' Fix truncates to a whole number, and the extra 0.01 absorbs
                            ' floating-point shortfall. Example: column 9 = 600, column 7 = 0.5
                            ' gives (600 − 480) × 0.5 + 480.01 = 540.01, shown as 540. The Double
                            ' result becomes text through implicit conversion.
                            _currentText = Fix(((Val(SharedState.KabeYoso(row + 30, 9)) - 480) * Val(SharedState.KabeYoso(row + 30, 7))) + 480.01)
                        ElseIf InStr(SharedState.KabeYoso(row + 30, 1), Messages.jti, vbBinaryCompare) > 0 Then
                            _currentText = Fix(((Val(SharedState.KabeYoso(row + 30, 9)) - 560) * Val(SharedState.KabeYoso(row + 30, 7))) + 560.01)
                        ElseIf InStr(SharedState.KabeYoso(row + 30, 1), Messages.jtj, vbBinaryCompare) > 0 Then
                            _currentText = Fix(((Val(SharedState.KabeYoso(row + 30, 9)) - 680) * Val(SharedState.KabeYoso(row + 30, 7))) + 680.01)
                        ElseIf InStr(SharedState.KabeYoso(row + 30, 1), Messages.jtk, vbBinaryCompare) > 0 Then
                            _currentText = Fix(((Val(SharedState.KabeYoso(row + 30, 9)) - 750) * Val(SharedState.KabeYoso(row + 30, 7))) + 750.01)
                        Else
                            _currentText = Fix(Val(SharedState.KabeYoso(row + 30, 9)) * Val(SharedState.KabeYoso(row + 30, 7)) + 0.01)
                        End If
                        _currentText = Space(10 - Len(_currentText)) & _currentText
                        textSize = g.MeasureString(_currentText, textFont, 5000, strFmt)
                        x = (SharedState.PLeft + 173) - textSize.Width
                        y = (_currentY + 1.3) - (textSize.Height / 2)
                        g.DrawString(_currentText, textFont, Brushes.Black, x, y)
                    End If

                    ' The 9-point font is restored so the following sub-lines and rows are not
                    ' drawn at 7 points.
                    fontSize = 9
                    textFont.Dispose()
                    textFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)

                Else
                    fontSize = 9
                    textFont.Dispose()
                    textFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
                    If Val(SharedState.KabeYoso(row + 30, 4)) > 0 Then
                        ' In the single-line case, column 4 is formatted with Messages.idb rather
                        ' than the Messages.ieo used in the stacked case.
                        _currentText = Format(SharedState.KabeYoso(row + 30, 4), Messages.idb)
                        _currentText = Space(10 - Len(_currentText)) & _currentText
                        textSize = g.MeasureString(_currentText, textFont, 5000, strFmt)
                        x = (SharedState.PLeft + 153) - textSize.Width
                        y = (_currentY) - (textSize.Height / 2)
                        g.DrawString(_currentText, textFont, Brushes.Black, x, y)
                    End If

                    If SharedState.TaiShindan = 2 AndAlso Val(SharedState.KabeYoso(row + 30, 9)) > 0 Then
                        ' Mode-2 values from columns 9, 8, 10 and 11 are printed as stored,
                        ' without Format, and only padded and right-aligned at PLeft+173.
                        _currentText = SharedState.KabeYoso(row + 30, 9)
                        _currentText = Space(10 - Len(_currentText)) & _currentText
                        textSize = g.MeasureString(_currentText, textFont, 5000, strFmt)
                        x = (SharedState.PLeft + 173) - textSize.Width
                        y = (_currentY) - (textSize.Height / 2)
                        g.DrawString(_currentText, textFont, Brushes.Black, x, y)
                    End If
                End If
            End If
            _currentY = _currentY + 2.8
            g.DrawLine(linePen, SharedState.PLeft + 15, _currentY, SharedState.PLeft + 180, _currentY)
            _currentY = _currentY + 2.8
            If Val(SharedState.KabeYoso(row + 30, 6)) > 0 Then
                _currentText = Messages.jjw()
                textSize = g.MeasureString(_currentText, textFont, 5000, strFmt)
                x = (SharedState.PLeft + 22.5) - (textSize.Width / 2)
                y = (_currentY) - (textSize.Height / 2)
                g.DrawString(_currentText, textFont, Brushes.Black, x, y)

                ' The third sub-line mirrors the first, but uses columns 2, 5 and 10 instead of 0,
                ' 3 and 8.
                _currentText = SharedState.KabeYoso(row + 30, 2)
                x = SharedState.PLeft + 35
                y = (_currentY) - (textSize.Height / 2)
                g.DrawString(_currentText, textFont, Brushes.Black, x, y)

                If Val(SharedState.KabeYoso(row + 30, 5)) > 0 Then
                    _currentText = Format(SharedState.KabeYoso(row + 30, 5), Messages.ieo)
                    _currentText = Space(10 - Len(_currentText)) & _currentText
                    textSize = g.MeasureString(_currentText, textFont, 5000, strFmt)
                    x = (SharedState.PLeft + 153) - textSize.Width
                    y = (_currentY) - (textSize.Height / 2)
                    g.DrawString(_currentText, textFont, Brushes.Black, x, y)
                End If
                If SharedState.TaiShindan = 2 Then
                    If Val(SharedState.KabeYoso(row + 30, 10)) > 0 Then
                        _currentText = SharedState.KabeYoso(row + 30, 10)
                        _currentText = Space(10 - Len(_currentText)) & _currentText
                        textSize = g.MeasureString(_currentText, textFont, 5000, strFmt)
                        x = (SharedState.PLeft + 173) - textSize.Width
                        y = (_currentY) - (textSize.Height / 2)
                        g.DrawString(_currentText, textFont, Brushes.Black, x, y)
                    End If
                End If
            End If
            _currentY = _currentY + 2.8

            _currentY = _currentY + 2.8
            If Val(SharedState.KabeYoso(row + 30, 6)) > 0 Then
                _currentText = Messages.joe()
                textSize = g.MeasureString(_currentText, textFont, 5000, strFmt)
                ' When KanaKeisanCHK is 0, the label goes in the second column. Otherwise it is
                ' centred at PLeft+132.5, beside the shaded cell, and a short vertical divider at
                ' PLeft+125 spans just this sub-line (_currentY ± 2.8).
                If SharedState.KanaKeisanCHK = 0 Then
                    x = (SharedState.PLeft + 22.5) - (textSize.Width / 2)
                    y = (_currentY) - (textSize.Height / 2)
                    g.DrawString(_currentText, textFont, Brushes.Black, x, y)
                Else
                    x = (SharedState.PLeft + 132.5) - (textSize.Width / 2)
                    y = (_currentY) - (textSize.Height / 2)
                    g.DrawString(_currentText, textFont, Brushes.Black, x, y)
                    coords(1) = SharedState.PLeft + 125
                    coords(2) = _currentY - 2.8
                    coords(3) = SharedState.PLeft + 125
                    coords(4) = _currentY + 2.8
                    g.DrawLine(linePen, coords(1), coords(2), coords(3), coords(4))
                End If

                ' The grey box covers the PLeft+140 to +160 cell of this sub-line exactly (height
                ' 5.6 = 2 × 2.8). It is filled before the text so the value is drawn on top of it.
                fillBrush.Color = ColorTranslator.FromOle(RGB(208, 208, 208))
                coords(1) = SharedState.PLeft + 140
                coords(2) = _currentY - 2.8
                coords(3) = 20
                coords(4) = 5.6
                g.FillRectangle(fillBrush, coords(1), coords(2), coords(3), coords(4))
                If Val(SharedState.KabeYoso(row + 30, 6)) > 0 Then

                    ' When column 18 exceeds column 6, both values are shown together in an
                    ' 8-point line centred at PLeft+150 (column 6, jql, column 18, ihu). Otherwise
                    ' column 6 alone is right-aligned like the other numbers.
                    If Val(SharedState.KabeYoso(row + 30, 18)) > Val(SharedState.KabeYoso(row + 30, 6)) Then
                        fontSize = 8
                        textFont.Dispose()
                        textFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
                        _currentText = Format(SharedState.KabeYoso(row + 30, 6), Messages.ieo) & Messages.jql & Format(SharedState.KabeYoso(row + 30, 18), Messages.ieo) & Messages.ihu
                        textSize = g.MeasureString(_currentText, textFont, 5000, strFmt)
                        x = (SharedState.PLeft + 150) - (textSize.Width / 2)
                        y = (_currentY) - (textSize.Height / 2)
                        g.DrawString(_currentText, textFont, Brushes.Black, x, y)
                        ' The 9-point font is restored immediately so the shrink applies only to
                        ' this combined value.
                        fontSize = 9
                        textFont.Dispose()
                        textFont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
                    Else
                        _currentText = Format(SharedState.KabeYoso(row + 30, 6), Messages.ieo)
                        _currentText = Space(10 - Len(_currentText)) & _currentText
                        textSize = g.MeasureString(_currentText, textFont, 5000, strFmt)
                        x = (SharedState.PLeft + 153) - textSize.Width
                        y = (_currentY) - (textSize.Height / 2)
                        g.DrawString(_currentText, textFont, Brushes.Black, x, y)
                    End If

                End If
                ' In mode 2, the PLeft+160 to +180 cell of the same sub-line is shaded too, and
                ' column 11 is printed over it.
                If SharedState.TaiShindan = 2 Then
                    fillBrush.Color = ColorTranslator.FromOle(RGB(208, 208, 208))
                    coords(1) = SharedState.PLeft + 160
                    coords(2) = _currentY - 2.8
                    coords(3) = 20
                    coords(4) = 5.6
                    g.FillRectangle(fillBrush, coords(1), coords(2), coords(3), coords(4))
                    If Val(SharedState.KabeYoso(row + 30, 11)) > 0 Then
                        _currentText = SharedState.KabeYoso(row + 30, 11)
                        _currentText = Space(10 - Len(_currentText)) & _currentText
                        textSize = g.MeasureString(_currentText, textFont, 5000, strFmt)
                        x = (SharedState.PLeft + 173) - textSize.Width
                        y = (_currentY) - (textSize.Height / 2)
                        g.DrawString(_currentText, textFont, Brushes.Black, x, y)
                    End If
                End If
            End If
            ' This rule sits at the top of the fourth sub-line. It is drawn after that sub-line's
            ' grey fills, so the fills do not cover it.
            coords(1) = SharedState.PLeft + 15
            coords(2) = _currentY - 2.8
            coords(3) = SharedState.PLeft + 180
            coords(4) = _currentY - 2.8

            g.DrawLine(linePen, coords(1), coords(2), coords(3), coords(4))

        Next

        linePen.Width = 0.3
        ' The closing step finishes the last row's fourth sub-line. The heavier 0.3 pen then draws
        ' the bottom border and the two outer side borders from _startY.
        _currentY = _currentY + 2.8
        g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        g.DrawLine(linePen, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
        g.DrawLine(linePen, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)

        linePen.Width = 0.1
        ' The inner column rules are drawn once, after all rows, from the top border to the
        ' bottom, so they cross every horizontal rule. The PLeft+160 rule is drawn even when the
        ' mode-2 column is left empty.
        g.DrawLine(linePen, SharedState.PLeft + 15, _startY, SharedState.PLeft + 15, _currentY)
        g.DrawLine(linePen, SharedState.PLeft + 30, _startY, SharedState.PLeft + 30, _currentY)
        g.DrawLine(linePen, SharedState.PLeft + 140, _startY, SharedState.PLeft + 140, _currentY)
        g.DrawLine(linePen, SharedState.PLeft + 160, _startY, SharedState.PLeft + 160, _currentY)
        linePen.Dispose()
        fillBrush.Dispose()
        textFont.Dispose()
        strFmt.Dispose()
        ' Exit Sub keeps the normal path from falling through into the error block below.
        Exit Sub


' Reached only through On Error. It draws a 72-point bold Messages.iqx text in silver, centred at
' x = 105 and y = PTop + 140. These are page positions, not offsets from PLeft. It then releases
' the same drawing objects as the normal path.
exitkGOTO:

        fontSize = 72
        textFont.Dispose()
        textFont = New Font(Messages.nil, fontSize, FontStyle.Bold)
        _currentText = Messages.iqx()
        textSize = g.MeasureString(_currentText, textFont, 5000, strFmt)
        x = 105 - (textSize.Width / 2)
        y = (SharedState.PTop + 140) - (textSize.Height / 2)
        g.DrawString(_currentText, textFont, Brushes.Silver, x, y)
        linePen.Dispose()
        fillBrush.Dispose()
        textFont.Dispose()
        strFmt.Dispose()

    End Sub


End Class
End Namespace
