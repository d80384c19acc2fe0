' Draws a ten-row bordered table of wall entries onto the supplied Graphics. It takes every value
' from rows 10 to 19 of the two-dimensional SharedState.KabeYoso and every label from Messages.
' The vertical cursor _currentY is read on entry and advanced as each header line, row and
' sub-line is drawn, and it is left at the table's bottom border. _startY keeps the top so the
' vertical column rules can be drawn last, over the full height. When SharedState.TaiShindan is 2
' an extra value column at PLeft+160..180 is filled; otherwise that column stays empty but its
' rules are still drawn. Any runtime error jumps to a handler that overlays a large silver
' message.
Imports StructuralCalc

Namespace TaiChk6
    Partial Public Class insatu
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Column layout, as offsets from SharedState.PLeft: rules at 0, 15, 30, 140, 160 and 180.
        ''' Labels are centred in 0–15 and 15–30, names start at 35, and numbers are right-aligned
        ''' at 153 and 173, seven units inside the 160 and 180 rules.
        ''' </summary>
        Private Sub DrawWallSpec1LowerTable(ByVal g As Graphics)

            Dim fnt As Font
            Dim idx As Integer
            Dim fontSize As Single
            Dim fillBrush As SolidBrush
            ' RGB yields an OLE colour value, so ColorTranslator.FromOle turns it into a Color for
            ' the pen and brush.
            Dim linePen As New Pen(ColorTranslator.FromOle(RGB(0, 0, 0))) '実線
            fillBrush = New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
            fontSize = 9
            fnt = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
            Dim x, y As Single
            Dim strFormat As New StringFormat
            ' Scratch coordinates for lines and rectangles; indexes 1 to 4 are the ones used.
            Dim pts(4) As Single

            ' Set before any drawing, so a failure anywhere below lands in err_ with the table
            ' partly drawn. That includes Space getting a negative count when a value is longer
            ' than 10 characters.
            On Error GoTo err_

            ' Every size change below disposes the previous Font before creating the next, so one
            ' Font is held at a time.
            fontSize = 9
            fnt.Dispose()
            fnt = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
            linePen.Width = 0.3
            ' Leaves a 12-unit gap below whatever was drawn before; _startY fixes the top rule's y
            ' for the vertical rules drawn after the loop.
            _currentY = _currentY + 12
            _startY = _currentY
            g.DrawLine(linePen, CType(SharedState.PLeft, Single), _currentY, SharedState.PLeft + 180, _currentY)   '縦方向最上部 横
            _currentY = _currentY + 3
            _currentText = Messages.ins()
            ' A layout width of 5000 keeps MeasureString from wrapping; each string is measured so
            ' x can be computed from its width.
            Dim textSize As SizeF = g.MeasureString(_currentText, fnt, 5000, strFormat)
            x = SharedState.PLeft + 7.5 - textSize.Width / 2
            ' The +1.5 centres these headers midway between the header lines at _currentY and
            ' _currentY+3, so they span both lines.
            y = CType(_currentY + 1.5 - textSize.Height / 2, Single)
            g.DrawString(_currentText, fnt, Brushes.Black, x, y)
            _currentText = Messages.jtb()
            textSize = g.MeasureString(_currentText, fnt, 5000, strFormat)
            x = SharedState.PLeft + 22.5 - textSize.Width / 2
            y = CType(_currentY + 1.5 - textSize.Height / 2, Single)
            g.DrawString(_currentText, fnt, Brushes.Black, x, y)
            _currentText = Messages.jtc()
            textSize = g.MeasureString(_currentText, fnt, 5000, strFormat)
            x = SharedState.PLeft + 80 - textSize.Width / 2
            y = CType(_currentY + 1.5 - textSize.Height / 2, Single)
            g.DrawString(_currentText, fnt, Brushes.Black, x, y)
            _currentText = Messages.jpy()
            textSize = g.MeasureString(_currentText, fnt, 5000, strFormat)
            x = SharedState.PLeft + 150 - textSize.Width / 2
            ' Headers over the two value columns have no +1.5: they sit on the first header line,
            ' and a second header line follows once the cursor moves down 3.
            y = CType(_currentY - textSize.Height / 2, Single)
            g.DrawString(_currentText, fnt, Brushes.Black, x, y)
            ' TaiShindan = 2 enables the extra column at PLeft+160..180, both in the header and in
            ' every row below.
            If SharedState.TaiShindan = 2 Then
                _currentText = Messages.jss()
                textSize = g.MeasureString(_currentText, fnt, 5000, strFormat)
                x = SharedState.PLeft + 170 - textSize.Width / 2
                y = CType(_currentY - textSize.Height / 2, Single)
                g.DrawString(_currentText, fnt, Brushes.Black, x, y)
            End If
            _currentY = _currentY + 3
            _currentText = Messages.jmw()
            textSize = g.MeasureString(_currentText, fnt, 5000, strFormat)
            x = SharedState.PLeft + 150 - textSize.Width / 2
            y = CType(_currentY - textSize.Height / 2, Single)
            g.DrawString(_currentText, fnt, Brushes.Black, x, y)
            If SharedState.TaiShindan = 2 Then
                _currentText = Messages.jmx()
                textSize = g.MeasureString(_currentText, fnt, 5000, strFormat)
                x = SharedState.PLeft + 170 - textSize.Width / 2
                y = CType(_currentY - textSize.Height / 2, Single)
                g.DrawString(_currentText, fnt, Brushes.Black, x, y)
            End If
            ' Ten fixed row slots read from KabeYoso rows 10 to 19. Each slot is 3 + 7 × 2.8 =
            ' 22.6 units tall and its rules are drawn even when empty. The height is therefore
            ' fixed: 6 header + 226 rows + 2.8 closing = 234.8 below _startY.
            For idx = 0 To 9

                linePen.Width = 0.1
                _currentY = _currentY + 3
                g.DrawLine(linePen, CType(SharedState.PLeft, Single), _currentY, SharedState.PLeft + 180, _currentY)   '縦方向最上部 横
                _currentY = _currentY + 2.8
                ' A positive column 6 marks a row as used. Val turns blank or non-numeric cells
                ' into 0, so such rows get grid lines only. The same test guards each of the four
                ' sub-lines.
                If Val(SharedState.KabeYoso(idx + 10, 6)) > 0 Then 'タイトル
                    _currentText = Messages.jns()
                    textSize = g.MeasureString(_currentText, fnt, 5000, strFormat)
                    x = SharedState.PLeft + 22.5 - textSize.Width / 2
                    y = CType(_currentY - textSize.Height / 2, Single)
                    g.DrawString(_currentText, fnt, Brushes.Black, x, y)
                    ' Column 0 text is left-aligned at PLeft+35 without its own measurement; it
                    ' reuses the height just measured for the label to centre it vertically.
                    _currentText = CStr(SharedState.KabeYoso(idx + 10, 0))
                    x = SharedState.PLeft + 35
                    y = CType(_currentY - textSize.Height / 2, Single)
                    g.DrawString(_currentText, fnt, Brushes.Black, x, y)
                    If Val(SharedState.KabeYoso(idx + 10, 3)) > 0 Then
                        _currentText = Format(SharedState.KabeYoso(idx + 10, 3), Messages.ieo)
                        ' Left-pads to 10 characters; the alignment itself comes from subtracting
                        ' the measured width from PLeft+153.
                        _currentText = Space(10 - Len(_currentText)) & _currentText
                        textSize = g.MeasureString(_currentText, fnt, 5000, strFormat)
                        x = SharedState.PLeft + 153 - textSize.Width
                        y = CType(_currentY - textSize.Height / 2, Single)
                        g.DrawString(_currentText, fnt, Brushes.Black, x, y)
                    End If
                    If SharedState.TaiShindan = 2 Then
                        ' Column 8 goes to the extra column as stored text, with no format
                        ' applied.
                        If Val(SharedState.KabeYoso(idx + 10, 8)) > 0 Then
                            _currentText = CStr(SharedState.KabeYoso(idx + 10, 8))
                            _currentText = Space(10 - Len(_currentText)) & _currentText
                            textSize = g.MeasureString(_currentText, fnt, 5000, strFormat)
                            x = SharedState.PLeft + 173 - textSize.Width
                            y = CType(_currentY - textSize.Height / 2, Single)
                            g.DrawString(_currentText, fnt, Brushes.Black, x, y)
                        End If
                    End If
                End If
                _currentY = _currentY + 2.8
                ' Inner sub-line rules start at PLeft+15, so the first column stays one cell per
                ' row and holds the slot label drawn below.
                g.DrawLine(linePen, SharedState.PLeft + 15, _currentY, SharedState.PLeft + 180, _currentY)  '縦方向2段目
                _currentY = _currentY + 2.8
                If Val(SharedState.KabeYoso(idx + 10, 6)) > 0 Then
                    ' Picks one of ten fixed labels by slot index; the trailing numbers give the
                    ' slot each belongs to.
                    If idx = 0 Then _currentText = Messages.iri() '1
                    If idx = 1 Then _currentText = Messages.irj() '2
                    If idx = 2 Then _currentText = Messages.irk() '3
                    If idx = 3 Then _currentText = Messages.qib() '4
                    If idx = 4 Then _currentText = Messages.irl() '5
                    If idx = 5 Then _currentText = Messages.irm() '6
                    If idx = 6 Then _currentText = Messages.irn() '7
                    If idx = 7 Then _currentText = Messages.iro() '8
                    If idx = 8 Then _currentText = Messages.iup() '9
                    If idx = 9 Then _currentText = Messages.iuq() '10
                    textSize = g.MeasureString(_currentText, fnt, 5000, strFormat)
                    x = SharedState.PLeft + 7.5 - textSize.Width / 2
                    y = CType(_currentY - textSize.Height / 2, Single)
                    g.DrawString(_currentText, fnt, Brushes.Black, x, y)
                    _currentText = Messages.jph()
                    textSize = g.MeasureString(_currentText, fnt, 5000, strFormat)
                    x = SharedState.PLeft + 22.5 - textSize.Width / 2
                    y = CType(_currentY - textSize.Height / 2, Single)
                    g.DrawString(_currentText, fnt, Brushes.Black, x, y)
                    _currentText = CStr(SharedState.KabeYoso(idx + 10, 1))
                    x = SharedState.PLeft + 35
                    y = CType(_currentY - textSize.Height / 2, Single)
                    g.DrawString(_currentText, fnt, Brushes.Black, x, y)
                    If SharedState.KabeYoso(idx + 10, 12) = 1 Or SharedState.KabeYoso(idx + 10, 12) = 2 Or SharedState.KabeYoso(idx + 10, 12) = 3 Then
                        fontSize = 7
                        fnt.Dispose()
                        fnt = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
                        If SharedState.KabeYoso(idx + 10, 12) = 1 Then _currentText = Messages.jtd()
                        If SharedState.KabeYoso(idx + 10, 12) = 2 Then _currentText = Messages.jte()
                        If SharedState.KabeYoso(idx + 10, 12) = 3 Then _currentText = Messages.jtf()
                        textSize = g.MeasureString(_currentText, fnt, 5000, strFormat)
                        ' Right-aligned at PLeft+138, just left of the 140 rule.
                        x = SharedState.PLeft + 138 - textSize.Width
                        y = CType(_currentY - 1.3 - textSize.Height / 2, Single)
                        g.DrawString(_currentText, fnt, Brushes.Black, x, y)

                        _currentText = Messages.jtg() & Format(SharedState.KabeYoso(idx + 10, 7), Messages.idb)
                        textSize = g.MeasureString(_currentText, fnt, 5000, strFormat)
                        x = SharedState.PLeft + 138 - textSize.Width
                        y = CType(_currentY + 1.3 - textSize.Height / 2, Single)
                        g.DrawString(_currentText, fnt, Brushes.Black, x, y)
                        If Val(SharedState.KabeYoso(idx + 10, 4)) > 0 Then
                            _currentText = Messages.jql() & Format(SharedState.KabeYoso(idx + 10, 4), Messages.ieo)
                            _currentText = Space(10 - Len(_currentText)) & _currentText
                            textSize = g.MeasureString(_currentText, fnt, 5000, strFormat)
                            ' Measured before the suffix is appended, so the right edge of the
                            ' padded number lands at PLeft+153 and the suffix runs past it.
                            _currentText = _currentText & Messages.ihu()
                            x = SharedState.PLeft + 153 - textSize.Width
                            y = CType(_currentY - 1.3 - textSize.Height / 2, Single)
                            g.DrawString(_currentText, fnt, Brushes.Black, x, y)
                            ' The first marker found in the column 1 text wins, in the order jth,
                            ' jti, jtj, jtk. Only the part of column 4 above a base is scaled:
                            ' base + (value − base) × factor. Example: base 2.4, value 3.0, factor
                            ' 0.5 gives 2.7; ×100 = 270, +0.01 = 270.01, Fix gives 270, /100 =
                            ' 2.7. The +0.01 keeps 269.9999 from truncating low.
                            If InStr(CType(SharedState.KabeYoso(idx + 10, 1), String), Messages.jth) > 0 Then
                                _currentText = Format(Fix((((Val(SharedState.KabeYoso(idx + 10, 4)) - 2.4) * Val(SharedState.KabeYoso(idx + 10, 7))) + 2.4) * 100 + 0.01) / 100, Messages.ieo)
                            ElseIf InStr(CType(SharedState.KabeYoso(idx + 10, 1), String), Messages.jti) > 0 Then
                                _currentText = Format(Fix((((Val(SharedState.KabeYoso(idx + 10, 4)) - 2.8) * Val(SharedState.KabeYoso(idx + 10, 7))) + 2.8) * 100 + 0.01) / 100, Messages.ieo)
                            ElseIf InStr(CType(SharedState.KabeYoso(idx + 10, 1), String), Messages.jtj) > 0 Then
                                _currentText = Format(Fix((((Val(SharedState.KabeYoso(idx + 10, 4)) - 3.5) * Val(SharedState.KabeYoso(idx + 10, 7))) + 3.5) * 100 + 0.01) / 100, Messages.ieo)
                            ElseIf InStr(CType(SharedState.KabeYoso(idx + 10, 1), String), Messages.jtk) > 0 Then
                                _currentText = Format(Fix((((Val(SharedState.KabeYoso(idx + 10, 4)) - 3.9) * Val(SharedState.KabeYoso(idx + 10, 7))) + 3.9) * 100 + 0.01) / 100, Messages.ieo)
                            Else
                                ' Without a marker the whole value is scaled, e.g. 2.0 × 0.75 =
                                ' 1.5.
                                _currentText = Format(Fix((Val(SharedState.KabeYoso(idx + 10, 4)) * Val(SharedState.KabeYoso(idx + 10, 7))) * 100 + 0.01) / 100, Messages.ieo)
                            End If
                            _currentText = Space(10 - Len(_currentText)) & _currentText
                            textSize = g.MeasureString(_currentText, fnt, 5000, strFormat)
                            x = SharedState.PLeft + 153 - textSize.Width
                            y = CType(_currentY + 1.3 - textSize.Height / 2, Single)
                            g.DrawString(_currentText, fnt, Brushes.Black, x, y)
                        End If
                        ' The column 9 pair appears only when TaiShindan is 2 and the value is
                        ' positive. It is laid out like the column 4 pair but right-aligned at
                        ' PLeft+173.
                        If SharedState.TaiShindan = 2 AndAlso Val(SharedState.KabeYoso(idx + 10, 9)) > 0 Then
                            _currentText = Messages.jql() & SharedState.KabeYoso(idx + 10, 9)
                            _currentText = Space(10 - Len(_currentText)) & _currentText
                            textSize = g.MeasureString(_currentText, fnt, 5000, strFormat)
                            _currentText = _currentText & Messages.ihu()
                            x = SharedState.PLeft + 173 - textSize.Width
                            y = CType(_currentY - 1.3 - textSize.Height / 2, Single)
                            g.DrawString(_currentText, fnt, Brushes.Black, x, y)
                            ' Same marker order as for column 4, with bases 480, 560, 680 and 750,
                            ' truncated to a whole number. For example, base 480, value 600 and
                            ' factor 0.5 give (120 × 0.5) + 480.01 = 540.01, shown as 540.
                            If InStr(CType(SharedState.KabeYoso(idx + 10, 1), String), Messages.jth) > 0 Then
                                _currentText = Fix(((Val(SharedState.KabeYoso(idx + 10, 9)) - 480) * Val(SharedState.KabeYoso(idx + 10, 7))) + 480.01)
                            ElseIf InStr(CType(SharedState.KabeYoso(idx + 10, 1), String), Messages.jti) > 0 Then
                                _currentText = Fix(((Val(SharedState.KabeYoso(idx + 10, 9)) - 560) * Val(SharedState.KabeYoso(idx + 10, 7))) + 560.01)
                            ElseIf InStr(CType(SharedState.KabeYoso(idx + 10, 1), String), Messages.jtj) > 0 Then
                                _currentText = Fix(((Val(SharedState.KabeYoso(idx + 10, 9)) - 680) * Val(SharedState.KabeYoso(idx + 10, 7))) + 680.01)
                            ElseIf InStr(CType(SharedState.KabeYoso(idx + 10, 1), String), Messages.jtk) > 0 Then
                                _currentText = Fix(((Val(SharedState.KabeYoso(idx + 10, 9)) - 750) * Val(SharedState.KabeYoso(idx + 10, 7))) + 750.01)
                            Else
                                ' With no marker the whole value is scaled, e.g. 500 × 0.8 + 0.01
                                ' = 400.01, shown as 400.
                                _currentText = Fix(Val(SharedState.KabeYoso(idx + 10, 9)) * Val(SharedState.KabeYoso(idx + 10, 7)) + 0.01)
                            End If
                            _currentText = Space(10 - Len(_currentText)) & _currentText
                            textSize = g.MeasureString(_currentText, fnt, 5000, strFormat)
                            x = SharedState.PLeft + 173 - textSize.Width
                            y = CType(_currentY + 1.3 - textSize.Height / 2, Single)
                            g.DrawString(_currentText, fnt, Brushes.Black, x, y)
                        End If
                        ' Both branches leave fnt at 9 pt for the following sub-lines.
                        fontSize = 9
                        fnt.Dispose()
                        fnt = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
                    Else
                        fontSize = 9
                        fnt.Dispose()
                        fnt = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
                        If Val(SharedState.KabeYoso(idx + 10, 4)) > 0 Then
                            ' Plain layout: column 4 is formatted with Messages.idb and
                            ' right-aligned at PLeft+153.
                            _currentText = Format(SharedState.KabeYoso(idx + 10, 4), Messages.idb)
                            _currentText = Space(10 - Len(_currentText)) & _currentText
                            textSize = g.MeasureString(_currentText, fnt, 5000, strFormat)
                            x = SharedState.PLeft + 153 - textSize.Width
                            y = CType(_currentY - textSize.Height / 2, Single)
                            g.DrawString(_currentText, fnt, Brushes.Black, x, y)
                        End If

                        If SharedState.TaiShindan = 2 AndAlso Val(SharedState.KabeYoso(idx + 10, 9)) > 0 Then
                            ' Column 9 is printed as stored, unlike column 4, which goes through a
                            ' format.
                            _currentText = SharedState.KabeYoso(idx + 10, 9)
                            _currentText = Space(10 - Len(_currentText)) & _currentText
                            textSize = g.MeasureString(_currentText, fnt, 5000, strFormat)
                            x = SharedState.PLeft + 173 - textSize.Width
                            y = CType(_currentY - textSize.Height / 2, Single)
                            g.DrawString(_currentText, fnt, Brushes.Black, x, y)
                        End If
                    End If
                End If
                _currentY = _currentY + 2.8
                g.DrawLine(linePen, SharedState.PLeft + 15, _currentY, SharedState.PLeft + 180, _currentY)  '縦方向3段目
                _currentY = _currentY + 2.8
                If Val(SharedState.KabeYoso(idx + 10, 6)) > 0 Then
                    _currentText = Messages.jjw()
                    textSize = g.MeasureString(_currentText, fnt, 5000, strFormat)
                    x = SharedState.PLeft + 22.5 - textSize.Width / 2
                    y = CType(_currentY - textSize.Height / 2, Single)
                    g.DrawString(_currentText, fnt, Brushes.Black, x, y)
                    ' Third sub-line: column 2 text, with column 5 and, for TaiShindan 2, column
                    ' 10 values.
                    _currentText = SharedState.KabeYoso(idx + 10, 2)
                    x = SharedState.PLeft + 35
                    y = CType(_currentY - textSize.Height / 2, Single)
                    g.DrawString(_currentText, fnt, Brushes.Black, x, y)
                    If Val(SharedState.KabeYoso(idx + 10, 5)) > 0 Then
                        _currentText = Format(SharedState.KabeYoso(idx + 10, 5), Messages.ieo)
                        _currentText = Space(10 - Len(_currentText)) & _currentText
                        textSize = g.MeasureString(_currentText, fnt, 5000, strFormat)
                        x = SharedState.PLeft + 153 - textSize.Width
                        y = CType(_currentY - textSize.Height / 2, Single)
                        g.DrawString(_currentText, fnt, Brushes.Black, x, y)
                    End If
                    If SharedState.TaiShindan = 2 Then
                        If Val(SharedState.KabeYoso(idx + 10, 10)) > 0 Then
                            _currentText = SharedState.KabeYoso(idx + 10, 10)
                            _currentText = Space(10 - Len(_currentText)) & _currentText
                            textSize = g.MeasureString(_currentText, fnt, 5000, strFormat)
                            x = SharedState.PLeft + 173 - textSize.Width
                            y = CType(_currentY - textSize.Height / 2, Single)
                            g.DrawString(_currentText, fnt, Brushes.Black, x, y)
                        End If
                    End If
                End If
                ' The first step reaches the rule position between the third and fourth sub-lines,
                ' the second the centre of the fourth. That rule is drawn after the shading, at
                ' the end of the loop body.
                _currentY = _currentY + 2.8
                _currentY = _currentY + 2.8
                If Val(SharedState.KabeYoso(idx + 10, 6)) > 0 Then
                    _currentText = Messages.joe()
                    textSize = g.MeasureString(_currentText, fnt, 5000, strFormat)
                    ' KanaKeisanCHK decides where the fourth sub-line label goes: centred in 15–30
                    ' when 0. Otherwise it is centred at PLeft+132.5, in a cell bounded by an
                    ' extra rule at PLeft+125.
                    If SharedState.KanaKeisanCHK = 0 Then
                        x = SharedState.PLeft + 22.5 - textSize.Width / 2
                        y = CType(_currentY - textSize.Height / 2, Single)
                        g.DrawString(_currentText, fnt, Brushes.Black, x, y)
                    Else
                        x = SharedState.PLeft + 132.5 - textSize.Width / 2
                        y = CType(_currentY - textSize.Height / 2, Single)
                        g.DrawString(_currentText, fnt, Brushes.Black, x, y)
                        pts(1) = SharedState.PLeft + 125
                        pts(2) = _currentY - 2.8
                        pts(3) = SharedState.PLeft + 125
                        pts(4) = _currentY + 2.8
                        g.DrawLine(linePen, pts(1), pts(2), pts(3), pts(4))
                    End If
                    ' The brush created black is recoloured light gray and used only for these
                    ' fills; text is drawn after filling so it stays visible.
                    fillBrush.Color = ColorTranslator.FromOle(RGB(208, 208, 208))
                    pts(1) = SharedState.PLeft + 140
                    pts(2) = _currentY - 2.8
                    pts(3) = 20
                    pts(4) = 5.6
                    g.FillRectangle(fillBrush, pts(1), pts(2), pts(3), pts(4))
                    If Val(SharedState.KabeYoso(idx + 10, 6)) > 0 Then
                        ' When column 18 exceeds column 6, both are shown joined by jql and
                        ' followed by ihu, at 8 pt, centred in the 140–160 cell instead of
                        ' right-aligned. The font returns to 9 pt afterwards.
                        If Val(SharedState.KabeYoso(idx + 10, 18)) > Val(SharedState.KabeYoso(idx + 10, 6)) Then
                            fontSize = 8
                            fnt.Dispose()
                            fnt = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
                            _currentText = Format(SharedState.KabeYoso(idx + 10, 6), Messages.ieo) + Messages.jql() + Format(SharedState.KabeYoso(idx + 10, 18), Messages.ieo) + Messages.ihu
                            textSize = g.MeasureString(_currentText, fnt, 5000, strFormat)
                            x = SharedState.PLeft + 150 - textSize.Width / 2
                            y = CType(_currentY - textSize.Height / 2, Single)
                            g.DrawString(_currentText, fnt, Brushes.Black, x, y)
                            fontSize = 9
                            fnt.Dispose()
                            fnt = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
                        Else
                            _currentText = Format(SharedState.KabeYoso(idx + 10, 6), Messages.ieo)
                            _currentText = Space(10 - Len(_currentText)) & _currentText
                            textSize = g.MeasureString(_currentText, fnt, 5000, strFormat)
                            x = SharedState.PLeft + 153 - textSize.Width
                            y = CType(_currentY - textSize.Height / 2, Single)
                            g.DrawString(_currentText, fnt, Brushes.Black, x, y)
                        End If
                    End If
                    ' The extra column's fourth sub-line gets the same gray cell at 160–180, with
                    ' column 11 right-aligned at 173.
                    If SharedState.TaiShindan = 2 Then
                        fillBrush.Color = ColorTranslator.FromOle(RGB(208, 208, 208))
                        pts(1) = SharedState.PLeft + 160
                        pts(2) = _currentY - 2.8
                        pts(3) = 20
                        pts(4) = 5.6
                        g.FillRectangle(fillBrush, pts(1), pts(2), pts(3), pts(4))
                        If Val(SharedState.KabeYoso(idx + 10, 11)) > 0 Then
                            _currentText = SharedState.KabeYoso(idx + 10, 11)
                            _currentText = Space(10 - Len(_currentText)) & _currentText
                            textSize = g.MeasureString(_currentText, fnt, 5000, strFormat)
                            x = SharedState.PLeft + 173 - textSize.Width
                            y = CType(_currentY - textSize.Height / 2, Single)
                            g.DrawString(_currentText, fnt, Brushes.Black, x, y)
                        End If
                    End If
                End If
                ' Drawn after the gray fills, whose top edge is at this y, so the fill does not
                ' paint over the rule.
                pts(1) = SharedState.PLeft + 15
                pts(2) = _currentY - 2.8
                pts(3) = SharedState.PLeft + 180
                pts(4) = _currentY - 2.8
                g.DrawLine(linePen, pts(1), pts(2), pts(3), pts(4))
            Next
            ' A closing rule 2.8 below the last centre, then heavier outer verticals and thinner
            ' inner rules from _startY down; the cursor is left at this bottom edge.
            linePen.Width = 0.3
            _currentY = _currentY + 2.8
            g.DrawLine(linePen, CType(SharedState.PLeft, Single), _currentY, SharedState.PLeft + 180, _currentY)
            g.DrawLine(linePen, CType(SharedState.PLeft, Single), _startY, CType(SharedState.PLeft, Single), _currentY)
            g.DrawLine(linePen, CType(SharedState.PLeft + 180, Single), _startY, SharedState.PLeft + 180, _currentY)
            linePen.Width = 0.1
            g.DrawLine(linePen, CType(SharedState.PLeft + 15, Single), _startY, SharedState.PLeft + 15, _currentY)
            g.DrawLine(linePen, CType(SharedState.PLeft + 30, Single), _startY, SharedState.PLeft + 30, _currentY)
            g.DrawLine(linePen, CType(SharedState.PLeft + 140, Single), _startY, SharedState.PLeft + 140, _currentY)
            g.DrawLine(linePen, CType(SharedState.PLeft + 160, Single), _startY, SharedState.PLeft + 160, _currentY)
            ' The pen, brush, font and StringFormat are disposed on both the normal path and in
            ' the handler.
            fnt.Dispose()
            linePen.Dispose()
            fillBrush.Dispose()
            strFormat.Dispose()
            Exit Sub
' Draws a 72 pt bold silver message from Messages.iqx, centred on x 105 and PTop+140, over
' whatever was drawn, then disposes the objects. _currentY stays where the failure happened.
err_:
            fontSize = 72
            fnt.Dispose()
            fnt = New Font(Messages.ә, fontSize, FontStyle.Bold)
            _currentText = Messages.iqx()
            textSize = g.MeasureString(_currentText, fnt, 5000, strFormat)
            x = 105 - textSize.Width / 2
            y = CType(SharedState.PTop + 140 - textSize.Height / 2, Single)
            g.DrawString(_currentText, fnt, Brushes.Silver, x, y)
            fnt.Dispose()
            linePen.Dispose()
            fillBrush.Dispose()
            strFormat.Dispose()
        End Sub
    End Class
End Namespace
