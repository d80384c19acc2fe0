' Draws a bordered ten-row table onto the supplied Graphics, filling it from rows 20 to 29 of
' SharedState.KabeYoso and advancing the shared _currentY field so the caller can keep printing
' below it. Each table row is split into four sub-rows, with a label column and up to two value
' columns; the second value column is filled only when SharedState.TaiShindan is 2. Text is placed
' by measuring it and then centring it on, or right-aligning it to, fixed x offsets from
' SharedState.PLeft. The vertical dividers and outer frame are drawn last, once the bottom y is
' known. Any runtime error after the On Error statement abandons the rest of the table and prints
' one large silver message instead.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Drawing.Font
Imports System.Drawing.Drawing2D
Imports System.Drawing.Color
Imports System.Drawing.Text
Imports Microsoft.VisualBasic.PowerPacks
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits Form

    ''' <summary>
    ''' Relies on _currentY holding the y position where printing continues, and overwrites both
    ''' _currentY and _startY. The header is 9 units high and each of the ten rows adds 22.6, so a
    ''' normal run moves _currentY down by 12 + 234.8 = 246.8 and leaves it on the bottom border.
    ''' </summary>
    Private Sub DrawWallSpec2UpperTable(ByVal 専用Graphics_pv As System.Drawing.Graphics)

        Dim hanpi_p As Pen
        Dim tinyBrush_p As SolidBrush

        Dim PrintFont_p As System.Drawing.Font
        Dim PrintFont_pp As Single
        Dim StFormat_p As StringFormat
        Dim ST_Center_pSize As SizeF
        Dim ST_Center_pV As Single, ST_Center_pH As Single
        Dim iti_p As Single()

        Dim i_p As Integer

        hanpi_p = New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        tinyBrush_p = New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
        PrintFont_pp = 9
        PrintFont_p = New System.Drawing.Font(SharedState.InsatuFont, PrintFont_pp, FontStyle.Regular)
        StFormat_p = New StringFormat
        ' Slot 0 is never read. Slots 1 to 4 hold either two line endpoints or a rectangle's x, y,
        ' width and height, depending on the draw call that follows.
        ReDim iti_p(0 To 4)

        ' Only errors from here on reach ErrHand. A failure while creating the pen, brush, font or
        ' format above goes to the caller.
        On Error GoTo ErrHand
        PrintFont_pp = 9
        PrintFont_p.Dispose()
        PrintFont_p = New System.Drawing.Font(SharedState.InsatuFont, PrintFont_pp, FontStyle.Regular)

        ' The top border uses width 0.3, and the loop drops to 0.1 for inner lines.
        hanpi_p.Width = 0.3
        _currentY += 12
        ' _startY marks the top border, and every vertical line drawn at the end runs from it down
        ' to the final _currentY.
        _startY = _currentY
        専用Graphics_pv.DrawLine(hanpi_p, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY += 3
        _currentText = Messages.ins() 'No.
        ' The 5000-wide layout area keeps the text from wrapping. The measured size is used only
        ' to centre the text.
        ST_Center_pSize = 専用Graphics_pv.MeasureString(_currentText, PrintFont_p, 5000, StFormat_p)
        ' Titles that span both header lines are centred vertically at startY + 4.5, the middle of
        ' the 9-unit header. Horizontally they are centred on their column, here the 0 to 15
        ' column, so at 7.5.
        ST_Center_pH = SharedState.PLeft + 7.5 - ST_Center_pSize.Width / 2
        ST_Center_pV = _currentY + 1.5 - ST_Center_pSize.Height / 2
        専用Graphics_pv.DrawString(_currentText, PrintFont_p, System.Drawing.Brushes.Black, ST_Center_pH, ST_Center_pV)
        _currentText = Messages.jtb() '高さ方向配筋本数
        ST_Center_pSize = 専用Graphics_pv.MeasureString(_currentText, PrintFont_p, 5000, StFormat_p)
        ST_Center_pH = SharedState.PLeft + 22.5 - ST_Center_pSize.Width / 2
        ST_Center_pV = _currentY + 1.5 - ST_Center_pSize.Height / 2
        専用Graphics_pv.DrawString(_currentText, PrintFont_p, System.Drawing.Brushes.Black, ST_Center_pH, ST_Center_pV)
        _currentText = Messages.jtc() '鉄筋断面積
        ST_Center_pSize = 専用Graphics_pv.MeasureString(_currentText, PrintFont_p, 5000, StFormat_p)
        ' Centred at x 80 within the wide middle column, which runs from 30 to 140.
        ST_Center_pH = SharedState.PLeft + 80 - ST_Center_pSize.Width / 2
        ST_Center_pV = _currentY + 1.5 - ST_Center_pSize.Height / 2
        専用Graphics_pv.DrawString(_currentText, PrintFont_p, System.Drawing.Brushes.Black, ST_Center_pH, ST_Center_pV)
        _currentText = Messages.jpy() '①ピッチ
        ST_Center_pSize = 専用Graphics_pv.MeasureString(_currentText, PrintFont_p, 5000, StFormat_p)
        ST_Center_pH = SharedState.PLeft + 150 - ST_Center_pSize.Width / 2
        ' Pitch headings sit on the upper header line at startY + 3. x 150 and 170 are the centres
        ' of the 140-160 and 160-180 columns.
        ST_Center_pV = _currentY - ST_Center_pSize.Height / 2
        専用Graphics_pv.DrawString(_currentText, PrintFont_p, System.Drawing.Brushes.Black, ST_Center_pH, ST_Center_pV)
        ' The 160-180 column gets a heading and values only when TaiShindan is 2. Its grid lines
        ' are drawn in every case.
        If SharedState.TaiShindan = 2 Then
            _currentText = Messages.jss() '②ピッチ
            ST_Center_pSize = 専用Graphics_pv.MeasureString(_currentText, PrintFont_p, 5000, StFormat_p)
            ST_Center_pH = SharedState.PLeft + 170 - ST_Center_pSize.Width / 2
            ST_Center_pV = _currentY - ST_Center_pSize.Height / 2
            専用Graphics_pv.DrawString(_currentText, PrintFont_p, System.Drawing.Brushes.Black, ST_Center_pH, ST_Center_pV)
        End If

        _currentY += 3
        ' Unit line placed under each pitch heading at startY + 6.
        _currentText = Messages.jmw() '（㎝）
        ST_Center_pSize = 専用Graphics_pv.MeasureString(_currentText, PrintFont_p, 5000, StFormat_p)
        ST_Center_pH = SharedState.PLeft + 150 - ST_Center_pSize.Width / 2
        ST_Center_pV = _currentY - ST_Center_pSize.Height / 2
        専用Graphics_pv.DrawString(_currentText, PrintFont_p, System.Drawing.Brushes.Black, ST_Center_pH, ST_Center_pV)
        If SharedState.TaiShindan = 2 Then
            _currentText = Messages.jmx() '（㎝）
            ST_Center_pSize = 専用Graphics_pv.MeasureString(_currentText, PrintFont_p, 5000, StFormat_p)
            ST_Center_pH = SharedState.PLeft + 170 - ST_Center_pSize.Width / 2
            ST_Center_pV = _currentY - ST_Center_pSize.Height / 2
            専用Graphics_pv.DrawString(_currentText, PrintFont_p, System.Drawing.Brushes.Black, ST_Center_pH, ST_Center_pV)
        End If

        ' Each pass draws one table row for KabeYoso row i_p + 20. Grid lines are drawn for every
        ' row, but all text and grey cells require Val of column 6 to be positive. A row whose
        ' column 6 is empty or zero therefore prints as a blank ruled block.
        For i_p = 0 To 9
            hanpi_p.Width = 0.1
            ' For the first row this full-width line sits at startY + 9 and closes the header.
            ' Later rows use it as the separator from the row above.
            _currentY += 3
            専用Graphics_pv.DrawLine(hanpi_p, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)  '横線
            ' Moves to the vertical centre of a 5.6-high sub-row. The four sub-rows are centred
            ' 2.8, 8.4, 14 and 19.6 below the row's top line, and the next row's top line falls at
            ' 22.6.
            _currentY = _currentY + 2.8

            ' First sub-row: a fixed caption, the column 0 text left-aligned at PLeft + 35, and
            ' column 3 (plus column 8 for the second pitch) right-aligned in the pitch columns.
            If Val(SharedState.KabeYoso(i_p + 20, 6)) > 0 Then
                _currentText = Messages.jns() '―のピッチ
                ST_Center_pSize = 専用Graphics_pv.MeasureString(_currentText, PrintFont_p, 5000, StFormat_p)
                ST_Center_pH = SharedState.PLeft + 22.5 - ST_Center_pSize.Width / 2
                ST_Center_pV = _currentY - ST_Center_pSize.Height / 2
                専用Graphics_pv.DrawString(_currentText, PrintFont_p, System.Drawing.Brushes.Black, ST_Center_pH, ST_Center_pV)
                _currentText = SharedState.KabeYoso(i_p + 20, 0) '縦横方向
                ' Reuses the caption's measured height. Only the left edge positions this text, so
                ' no width is needed.
                ST_Center_pH = SharedState.PLeft + 35
                ST_Center_pV = _currentY - ST_Center_pSize.Height / 2
                専用Graphics_pv.DrawString(_currentText, PrintFont_p, System.Drawing.Brushes.Black, ST_Center_pH, ST_Center_pV)
                If Val(SharedState.KabeYoso(i_p + 20, 3)) > 0 Then
                    _currentText = Format(SharedState.KabeYoso(i_p + 20, 3), Messages.ieo()) 'pv直下率

                    ' Pads the formatted value to 10 characters with leading spaces. Space raises
                    ' an error for a negative count, so a value longer than 10 characters sends
                    ' control to ErrHand.
                    _currentText = Space(10 - Len(_currentText)) + _currentText
                    ST_Center_pSize = 専用Graphics_pv.MeasureString(_currentText, PrintFont_p, 5000, StFormat_p)
                    ' Right-aligns by subtracting the full measured width. The text therefore ends
                    ' at PLeft + 153, 3 units right of the column centre 150, whatever its length.
                    ST_Center_pH = SharedState.PLeft + 153 - ST_Center_pSize.Width
                    ST_Center_pV = _currentY - ST_Center_pSize.Height / 2
                    専用Graphics_pv.DrawString(_currentText, PrintFont_p, System.Drawing.Brushes.Black, ST_Center_pH, ST_Center_pV)
                End If
                If SharedState.TaiShindan = 2 Then
                    If Val(SharedState.KabeYoso(i_p + 20, 8)) > 0 Then
                        ' Unlike column 3, the column 8 text is printed as stored, without Format.
                        _currentText = SharedState.KabeYoso(i_p + 20, 8) 'pv直下率

                        _currentText = Space(10 - Len(_currentText)) + _currentText
                        ST_Center_pSize = 専用Graphics_pv.MeasureString(_currentText, PrintFont_p, 5000, StFormat_p)
                        ST_Center_pH = SharedState.PLeft + 173 - ST_Center_pSize.Width
                        ST_Center_pV = _currentY - ST_Center_pSize.Height / 2
                        専用Graphics_pv.DrawString(_currentText, PrintFont_p, System.Drawing.Brushes.Black, ST_Center_pH, ST_Center_pV)
                    End If
                End If
            End If

            ' This divider starts at PLeft + 15, which leaves the first column merged across all
            ' four sub-rows of the row.
            _currentY = _currentY + 2.8
            専用Graphics_pv.DrawLine(hanpi_p, SharedState.PLeft + 15, _currentY, SharedState.PLeft + 180, _currentY) '横線
            _currentY = _currentY + 2.8

            If Val(SharedState.KabeYoso(i_p + 20, 6)) > 0 Then
                ' Picks the row label by position, with one message for each row index from 0 to
                ' 9.
                If i_p = 0 Then _currentText = Messages.iur()
                If i_p = 1 Then _currentText = Messages.ius()
                If i_p = 2 Then _currentText = Messages.iut()
                If i_p = 3 Then _currentText = Messages.iuu()
                If i_p = 4 Then _currentText = Messages.iuv()
                If i_p = 5 Then _currentText = Messages.iuw()
                If i_p = 6 Then _currentText = Messages.iux()
                If i_p = 7 Then _currentText = Messages.iuy()
                If i_p = 8 Then _currentText = Messages.iuz()
                If i_p = 9 Then _currentText = Messages.iva()
                ST_Center_pSize = 専用Graphics_pv.MeasureString(_currentText, PrintFont_p, 5000, StFormat_p)
                ST_Center_pH = SharedState.PLeft + 7.5 - ST_Center_pSize.Width / 2
                ST_Center_pV = _currentY - ST_Center_pSize.Height / 2
                専用Graphics_pv.DrawString(_currentText, PrintFont_p, System.Drawing.Brushes.Black, ST_Center_pH, ST_Center_pV)
                _currentText = Messages.jph() 'pv平面配筋種別
                ST_Center_pSize = 専用Graphics_pv.MeasureString(_currentText, PrintFont_p, 5000, StFormat_p)
                ST_Center_pH = SharedState.PLeft + 22.5 - ST_Center_pSize.Width / 2
                ST_Center_pV = _currentY - ST_Center_pSize.Height / 2
                専用Graphics_pv.DrawString(_currentText, PrintFont_p, System.Drawing.Brushes.Black, ST_Center_pH, ST_Center_pV)

                ' Second sub-row shows the column 1 text. The formulas below also search this text
                ' with InStr to choose their base constants.
                _currentText = SharedState.KabeYoso(i_p + 20, 1) '縦横方向
                ST_Center_pH = SharedState.PLeft + 35
                ST_Center_pV = _currentY - ST_Center_pSize.Height / 2
                専用Graphics_pv.DrawString(_currentText, PrintFont_p, System.Drawing.Brushes.Black, ST_Center_pH, ST_Center_pV)


                If SharedState.KabeYoso(i_p + 20, 12) = 1 Or SharedState.KabeYoso(i_p + 20, 12) = 2 Or SharedState.KabeYoso(i_p + 20, 12) = 3 Then

                    PrintFont_pp = 7
                    ' The old font is disposed before each replacement. Both branches end with the
                    ' 9-point font, so later sub-rows and rows keep the base size.
                    PrintFont_p.Dispose()
                    PrintFont_p = New System.Drawing.Font(SharedState.InsatuFont, PrintFont_pp, FontStyle.Regular)


                    If SharedState.KabeYoso(i_p + 20, 12) = 1 Then _currentText = Messages.jtd() '千鳥１
                    If SharedState.KabeYoso(i_p + 20, 12) = 2 Then _currentText = Messages.jte() '千鳥２
                    If SharedState.KabeYoso(i_p + 20, 12) = 3 Then _currentText = Messages.jtf() '千鳥３

                    ST_Center_pSize = 専用Graphics_pv.MeasureString(_currentText, PrintFont_p, 5000, StFormat_p)
                    ' These two lines are right-aligned at PLeft + 138, just left of the 140
                    ' divider, inside the wide middle column.
                    ST_Center_pH = SharedState.PLeft + 138 - ST_Center_pSize.Width
                    ST_Center_pV = _currentY - 1.3 - ST_Center_pSize.Height / 2
                    専用Graphics_pv.DrawString(_currentText, PrintFont_p, System.Drawing.Brushes.Black, ST_Center_pH, ST_Center_pV)

                    ' The lower line shows column 7, which is the factor k used in the formulas
                    ' below.
                    _currentText = Messages.jtg() & Format(SharedState.KabeYoso(i_p + 20, 7), Messages.idb()) 'pv直下率間隔
                    ST_Center_pSize = 専用Graphics_pv.MeasureString(_currentText, PrintFont_p, 5000, StFormat_p)
                    ST_Center_pH = SharedState.PLeft + 138 - ST_Center_pSize.Width
                    ST_Center_pV = _currentY + 1.3 - ST_Center_pSize.Height / 2

                    専用Graphics_pv.DrawString(_currentText, PrintFont_p, System.Drawing.Brushes.Black, ST_Center_pH, ST_Center_pV)

                    If Val(SharedState.KabeYoso(i_p + 20, 4)) > 0 Then
                        _currentText = Messages.jql() & Format(SharedState.KabeYoso(i_p + 20, 4), Messages.ieo()) 'pv直下率'千鳥
                        _currentText = Space(10 - Len(_currentText)) + _currentText
                        ST_Center_pSize = 専用Graphics_pv.MeasureString(_currentText, PrintFont_p, 5000, StFormat_p)
                        ' Width is measured before the suffix is appended. The value part
                        ' therefore ends at PLeft + 153, and the suffix extends past it to the
                        ' right.
                        _currentText += Messages.ihu()
                        ST_Center_pH = SharedState.PLeft + 153 - ST_Center_pSize.Width
                        ST_Center_pV = _currentY - 1.3 - ST_Center_pSize.Height / 2
                        専用Graphics_pv.DrawString(_currentText, PrintFont_p, System.Drawing.Brushes.Black, ST_Center_pH, ST_Center_pV)
                        ' Derives a value from column 4 (v) and column 7 (k) as b + (v - b) * k.
                        ' The base b comes from the first message text found in column 1, tested
                        ' in order: 2.4, 2.8, 3.5, 3.9, or 0 when none match, which gives v * k.
                        ' Multiplying by 100, adding 0.01 and applying Fix truncates to two
                        ' decimals while absorbing floating-point error. Example: v = 5, k = 0.5,
                        ' b = 2.4 gives 2.4 + 2.6 * 0.5 = 3.7, then Fix(370.01) / 100 = 3.7.
                        If InStr(SharedState.KabeYoso(i_p + 20, 1), Messages.jth) > 0 Then
                            _currentText = Format(Fix((((Val(SharedState.KabeYoso(i_p + 20, 4)) - 2.4) * Val(SharedState.KabeYoso(i_p + 20, 7))) + 2.4) * 100 + 0.01) / 100, Messages.ieo()) '上段段数
                        ElseIf InStr(SharedState.KabeYoso(i_p + 20, 1), Messages.jti) > 0 Then
                            _currentText = Format(Fix((((Val(SharedState.KabeYoso(i_p + 20, 4)) - 2.8) * Val(SharedState.KabeYoso(i_p + 20, 7))) + 2.8) * 100 + 0.01) / 100, Messages.ieo()) '上段段数
                        ElseIf InStr(SharedState.KabeYoso(i_p + 20, 1), Messages.jtj) > 0 Then
                            _currentText = Format(Fix((((Val(SharedState.KabeYoso(i_p + 20, 4)) - 3.5) * Val(SharedState.KabeYoso(i_p + 20, 7))) + 3.5) * 100 + 0.01) / 100, Messages.ieo()) '上段段数
                        ElseIf InStr(SharedState.KabeYoso(i_p + 20, 1), Messages.jtk) > 0 Then
                            _currentText = Format(Fix((((Val(SharedState.KabeYoso(i_p + 20, 4)) - 3.9) * Val(SharedState.KabeYoso(i_p + 20, 7))) + 3.9) * 100 + 0.01) / 100, Messages.ieo()) '上段段数
                        Else
                            _currentText = Format(Fix((Val(SharedState.KabeYoso(i_p + 20, 4)) * Val(SharedState.KabeYoso(i_p + 20, 7))) * 100 + 0.01) / 100, Messages.ieo()) '上段段数
                        End If
                        _currentText = Space(10 - Len(_currentText)) + _currentText
                        ST_Center_pSize = 専用Graphics_pv.MeasureString(_currentText, PrintFont_p, 5000, StFormat_p)
                        ST_Center_pH = SharedState.PLeft + 153 - ST_Center_pSize.Width
                        ST_Center_pV = _currentY + 1.3 - ST_Center_pSize.Height / 2
                        専用Graphics_pv.DrawString(_currentText, PrintFont_p, System.Drawing.Brushes.Black, ST_Center_pH, ST_Center_pV)
                    End If
                    ' Second-pitch counterpart using column 9, with the same two-line layout but
                    ' right-aligned at PLeft + 173 for the 160-180 column.
                    If SharedState.TaiShindan = 2 AndAlso Val(SharedState.KabeYoso(i_p + 20, 9)) > 0 Then
                        _currentText = Messages.jql() & SharedState.KabeYoso(i_p + 20, 9) 'pv直下率'千鳥
                        _currentText = Space(10 - Len(_currentText)) + _currentText
                        ST_Center_pSize = 専用Graphics_pv.MeasureString(_currentText, PrintFont_p, 5000, StFormat_p)
                        _currentText += Messages.ihu()
                        ST_Center_pH = SharedState.PLeft + 173 - ST_Center_pSize.Width
                        ST_Center_pV = _currentY - 1.3 - ST_Center_pSize.Height / 2
                        専用Graphics_pv.DrawString(_currentText, PrintFont_p, System.Drawing.Brushes.Black, ST_Center_pH, ST_Center_pV)
                        ' Applies the same interpolation to column 9, using whole-number bases
                        ' 480, 560, 680 and 750 (0 when none match), and truncates to an integer.
                        ' Example: v = 800, k = 0.5, b = 480 gives 160 + 480.01, so Fix yields
                        ' 640. Under Option Strict Off the number becomes text on assignment.
                        If InStr(SharedState.KabeYoso(i_p + 20, 1), Messages.jth) > 0 Then
                            _currentText = Fix((Val(SharedState.KabeYoso(i_p + 20, 9)) - 480) * Val(SharedState.KabeYoso(i_p + 20, 7)) + 480.01)
                        ElseIf InStr(SharedState.KabeYoso(i_p + 20, 1), Messages.jti) > 0 Then
                            _currentText = Fix((Val(SharedState.KabeYoso(i_p + 20, 9)) - 560) * Val(SharedState.KabeYoso(i_p + 20, 7)) + 560.01)
                        ElseIf InStr(SharedState.KabeYoso(i_p + 20, 1), Messages.jtj) > 0 Then
                            _currentText = Fix((Val(SharedState.KabeYoso(i_p + 20, 9)) - 680) * Val(SharedState.KabeYoso(i_p + 20, 7)) + 680.01)
                        ElseIf InStr(SharedState.KabeYoso(i_p + 20, 1), Messages.jtk) > 0 Then
                            _currentText = Fix((Val(SharedState.KabeYoso(i_p + 20, 9)) - 750) * Val(SharedState.KabeYoso(i_p + 20, 7)) + 750.01)
                        Else
                            _currentText = Fix((Val(SharedState.KabeYoso(i_p + 20, 9)) * Val(SharedState.KabeYoso(i_p + 20, 7))) + 0.01)
                        End If

                        _currentText = Space(10 - Len(_currentText)) + _currentText

                        ST_Center_pSize = 専用Graphics_pv.MeasureString(_currentText, PrintFont_p, 5000, StFormat_p)
                        ST_Center_pH = SharedState.PLeft + 173 - ST_Center_pSize.Width
                        ST_Center_pV = _currentY + 1.3 - ST_Center_pSize.Height / 2
                        専用Graphics_pv.DrawString(_currentText, PrintFont_p, System.Drawing.Brushes.Black, ST_Center_pH, ST_Center_pV)
                    End If
                    PrintFont_pp = 9
                    PrintFont_p.Dispose()
                    PrintFont_p = New System.Drawing.Font(SharedState.InsatuFont, PrintFont_pp, FontStyle.Regular)
                Else
                    ' Single-line branch: resets to 9 point, then right-aligns column 4
                    ' (formatted) and, when TaiShindan is 2, column 9 (as stored) in their pitch
                    ' columns.
                    PrintFont_pp = 9
                    PrintFont_p.Dispose()
                    PrintFont_p = New System.Drawing.Font(SharedState.InsatuFont, PrintFont_pp, FontStyle.Regular)
                    If Val(SharedState.KabeYoso(i_p + 20, 4)) > 0 Then
                        _currentText = Format(SharedState.KabeYoso(i_p + 20, 4), Messages.idb()) 'pv直下率'千鳥
                        _currentText = Space(10 - Len(_currentText)) + _currentText
                        ST_Center_pSize = 専用Graphics_pv.MeasureString(_currentText, PrintFont_p, 5000, StFormat_p)
                        ST_Center_pH = SharedState.PLeft + 153 - ST_Center_pSize.Width
                        ST_Center_pV = _currentY - ST_Center_pSize.Height / 2
                        専用Graphics_pv.DrawString(_currentText, PrintFont_p, System.Drawing.Brushes.Black, ST_Center_pH, ST_Center_pV)
                    End If
                    If SharedState.TaiShindan = 2 AndAlso Val(SharedState.KabeYoso(i_p + 20, 9)) > 0 Then
                        _currentText = SharedState.KabeYoso(i_p + 20, 9) 'pv直下率'千鳥
                        _currentText = Space(10 - Len(_currentText)) + _currentText
                        ST_Center_pSize = 専用Graphics_pv.MeasureString(_currentText, PrintFont_p, 5000, StFormat_p)
                        ST_Center_pH = SharedState.PLeft + 173 - ST_Center_pSize.Width
                        ST_Center_pV = _currentY - ST_Center_pSize.Height / 2
                        専用Graphics_pv.DrawString(_currentText, PrintFont_p, System.Drawing.Brushes.Black, ST_Center_pH, ST_Center_pV)
                    End If

                End If
            End If
            ' Divider between the second and third sub-rows, again starting at PLeft + 15.
            _currentY = _currentY + 2.8
            専用Graphics_pv.DrawLine(hanpi_p, SharedState.PLeft + 15, _currentY, SharedState.PLeft + 180, _currentY) '横線
            _currentY = _currentY + 2.8

            If Val(SharedState.KabeYoso(i_p + 20, 6)) > 0 Then
                ' Third sub-row follows the first sub-row's pattern: a caption, the column 2 text,
                ' then columns 5 and 10 in the pitch columns.
                _currentText = Messages.jjw() '溶接ふかさ
                ST_Center_pSize = 専用Graphics_pv.MeasureString(_currentText, PrintFont_p, 5000, StFormat_p)
                ST_Center_pH = SharedState.PLeft + 22.5 - ST_Center_pSize.Width / 2
                ST_Center_pV = _currentY - ST_Center_pSize.Height / 2
                専用Graphics_pv.DrawString(_currentText, PrintFont_p, System.Drawing.Brushes.Black, ST_Center_pH, ST_Center_pV)
                _currentText = SharedState.KabeYoso(i_p + 20, 2) '縦横方向
                ST_Center_pH = SharedState.PLeft + 35
                ST_Center_pV = _currentY - ST_Center_pSize.Height / 2
                専用Graphics_pv.DrawString(_currentText, PrintFont_p, System.Drawing.Brushes.Black, ST_Center_pH, ST_Center_pV)
                If Val(SharedState.KabeYoso(i_p + 20, 5)) > 0 Then
                    _currentText = Format(SharedState.KabeYoso(i_p + 20, 5), Messages.ieo()) 'pv直下率
                    _currentText = Space(10 - Len(_currentText)) + _currentText
                    ST_Center_pSize = 専用Graphics_pv.MeasureString(_currentText, PrintFont_p, 5000, StFormat_p)
                    ST_Center_pH = SharedState.PLeft + 153 - ST_Center_pSize.Width
                    ST_Center_pV = _currentY - ST_Center_pSize.Height / 2
                    専用Graphics_pv.DrawString(_currentText, PrintFont_p, System.Drawing.Brushes.Black, ST_Center_pH, ST_Center_pV)
                End If
                If SharedState.TaiShindan = 2 Then
                    If Val(SharedState.KabeYoso(i_p + 20, 10)) > 0 Then
                        _currentText = SharedState.KabeYoso(i_p + 20, 10) 'pv直下率
                        _currentText = Space(10 - Len(_currentText)) + _currentText
                        ST_Center_pSize = 専用Graphics_pv.MeasureString(_currentText, PrintFont_p, 5000, StFormat_p)
                        ST_Center_pH = SharedState.PLeft + 173 - ST_Center_pSize.Width
                        ST_Center_pV = _currentY - ST_Center_pSize.Height / 2
                        専用Graphics_pv.DrawString(_currentText, PrintFont_p, System.Drawing.Brushes.Black, ST_Center_pH, ST_Center_pV)
                    End If
                End If
            End If

            ' Two steps with no divider between them. The line separating the third and fourth
            ' sub-rows is drawn after the fourth sub-row's contents, at _currentY - 2.8.
            _currentY = _currentY + 2.8
            _currentY = _currentY + 2.8

            If Val(SharedState.KabeYoso(i_p + 20, 6)) > 0 Then
                _currentText = Messages.joe() '上段段数
                ST_Center_pSize = 専用Graphics_pv.MeasureString(_currentText, PrintFont_p, 5000, StFormat_p)
                ' When KanaKeisanCHK is 0, the caption sits in the second column. Otherwise it is
                ' centred at PLeft + 132.5 in a 125-140 cell, closed by a vertical line at PLeft +
                ' 125 that spans this sub-row only.
                If SharedState.KanaKeisanCHK = 0 Then
                    ST_Center_pH = SharedState.PLeft + 22.5 - ST_Center_pSize.Width / 2
                    ST_Center_pV = _currentY - ST_Center_pSize.Height / 2
                    専用Graphics_pv.DrawString(_currentText, PrintFont_p, System.Drawing.Brushes.Black, ST_Center_pH, ST_Center_pV)
                Else
                    ST_Center_pH = SharedState.PLeft + 132.5 - ST_Center_pSize.Width / 2
                    ST_Center_pV = _currentY - ST_Center_pSize.Height / 2
                    専用Graphics_pv.DrawString(_currentText, PrintFont_p, System.Drawing.Brushes.Black, ST_Center_pH, ST_Center_pV)

                    iti_p(1) = SharedState.PLeft + 125 '改行位置Ｘ
                    iti_p(2) = _currentY - 2.8 '改行位置Ｙ
                    iti_p(3) = SharedState.PLeft + 125 '改行位置Ｘ
                    iti_p(4) = _currentY + 2.8 '改行位置Ｙ
                    専用Graphics_pv.DrawLine(hanpi_p, iti_p(1), iti_p(2), iti_p(3), iti_p(4))
                End If
                ' Fills the 140-160 cell of this sub-row light grey: x from PLeft + 140, width 20,
                ' height 5.6 from the sub-row top. The fill comes before the text, so the value
                ' prints over it.
                tinyBrush_p.Color = ColorTranslator.FromOle(RGB(208, 208, 208))
                iti_p(1) = SharedState.PLeft + 140 '改行位置Ｘ
                iti_p(2) = _currentY - 2.8 '改行位置Ｙ
                iti_p(3) = 20 '改行位置Ｘ
                iti_p(4) = 5.6 '改行位置Ｙ
                専用Graphics_pv.FillRectangle(tinyBrush_p, iti_p(1), iti_p(2), iti_p(3), iti_p(4))
                If Val(SharedState.KabeYoso(i_p + 20, 6)) > 0 Then
                    ' When column 18 exceeds column 6, both values are printed as one string
                    ' centred at x 150 in 8 point. Otherwise column 6 alone is right-aligned at
                    ' 153 in 9 point. Example: 6 and 8 take the first branch, while 8 and 6, or
                    ' equal values, take the second.
                    If Val(SharedState.KabeYoso(i_p + 20, 18)) > Val(SharedState.KabeYoso(i_p + 20, 6)) Then
                        PrintFont_pp = 8
                        PrintFont_p.Dispose()
                        PrintFont_p = New System.Drawing.Font(SharedState.InsatuFont, PrintFont_pp, FontStyle.Regular)

                        _currentText = Format(SharedState.KabeYoso(i_p + 20, 6), Messages.ieo()) & Messages.jql() & Format(SharedState.KabeYoso(i_p + 20, 18), Messages.ieo()) & Messages.ihu() 'pv直下率

                        ST_Center_pSize = 専用Graphics_pv.MeasureString(_currentText, PrintFont_p, 5000, StFormat_p)
                        ST_Center_pH = SharedState.PLeft + 150 - ST_Center_pSize.Width / 2
                        ST_Center_pV = _currentY - ST_Center_pSize.Height / 2
                        専用Graphics_pv.DrawString(_currentText, PrintFont_p, System.Drawing.Brushes.Black, ST_Center_pH, ST_Center_pV)

                        PrintFont_pp = 9
                        PrintFont_p.Dispose()
                        PrintFont_p = New System.Drawing.Font(SharedState.InsatuFont, PrintFont_pp, FontStyle.Regular)
                    Else
                        _currentText = Format(SharedState.KabeYoso(i_p + 20, 6), Messages.ieo()) 'pv直下率

                        _currentText = Space(10 - Len(_currentText)) + _currentText
                        ST_Center_pSize = 専用Graphics_pv.MeasureString(_currentText, PrintFont_p, 5000, StFormat_p)
                        ST_Center_pH = SharedState.PLeft + 153 - ST_Center_pSize.Width
                        ST_Center_pV = _currentY - ST_Center_pSize.Height / 2
                        専用Graphics_pv.DrawString(_currentText, PrintFont_p, System.Drawing.Brushes.Black, ST_Center_pH, ST_Center_pV)
                    End If
                End If
                ' Same grey cell for the 160-180 column, with column 11 printed as stored.
                If SharedState.TaiShindan = 2 Then
                    tinyBrush_p.Color = ColorTranslator.FromOle(RGB(208, 208, 208))
                    iti_p(1) = SharedState.PLeft + 160 '改行位置Ｘ
                    iti_p(2) = _currentY - 2.8 '改行位置Ｙ
                    iti_p(3) = 20 '改行位置Ｘ
                    iti_p(4) = 5.6 '改行位置Ｙ
                    専用Graphics_pv.FillRectangle(tinyBrush_p, iti_p(1), iti_p(2), iti_p(3), iti_p(4))
                    If Val(SharedState.KabeYoso(i_p + 20, 11)) > 0 Then
                        _currentText = SharedState.KabeYoso(i_p + 20, 11) 'pv直下率
                        _currentText = Space(10 - Len(_currentText)) + _currentText
                        ST_Center_pSize = 専用Graphics_pv.MeasureString(_currentText, PrintFont_p, 5000, StFormat_p)
                        ST_Center_pH = SharedState.PLeft + 173 - ST_Center_pSize.Width
                        ST_Center_pV = _currentY - ST_Center_pSize.Height / 2
                        専用Graphics_pv.DrawString(_currentText, PrintFont_p, System.Drawing.Brushes.Black, ST_Center_pH, ST_Center_pV)
                    End If
                End If
            End If
            ' Drawn for every row, after the fills, so the divider stays visible along the top
            ' edge of the grey cells.
            iti_p(1) = SharedState.PLeft + 15 '改行位置Ｘ
            iti_p(2) = _currentY - 2.8 '改行位置Ｙ
            iti_p(3) = SharedState.PLeft + 180 '改行位置Ｘ
            iti_p(4) = _currentY - 2.8 '改行位置Ｙ
            専用Graphics_pv.DrawLine(hanpi_p, iti_p(1), iti_p(2), iti_p(3), iti_p(4))
        Next i_p

        hanpi_p.Width = 0.3
        _currentY = _currentY + 2.8
        専用Graphics_pv.DrawLine(hanpi_p, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        専用Graphics_pv.DrawLine(hanpi_p, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
        専用Graphics_pv.DrawLine(hanpi_p, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)

        ' Thin dividers at 15, 30, 140 and 160 run the full height, through the header, whichever
        ' rows held data.
        hanpi_p.Width = 0.1
        専用Graphics_pv.DrawLine(hanpi_p, SharedState.PLeft + 15, _startY, SharedState.PLeft + 15, _currentY)
        専用Graphics_pv.DrawLine(hanpi_p, SharedState.PLeft + 30, _startY, SharedState.PLeft + 30, _currentY)
        専用Graphics_pv.DrawLine(hanpi_p, SharedState.PLeft + 140, _startY, SharedState.PLeft + 140, _currentY)
        専用Graphics_pv.DrawLine(hanpi_p, SharedState.PLeft + 160, _startY, SharedState.PLeft + 160, _currentY)

        ' Disposes every GDI object created above. The error path repeats these calls.
        hanpi_p.Dispose()
        tinyBrush_p.Dispose()
        PrintFont_p.Dispose()
        StFormat_p.Dispose()
        Exit Sub
ErrHand:
        ' Error path: whatever was already drawn stays on the page, and a single 72-point bold
        ' message is printed in silver, centred at x 105 and at y PTop + 140. An error raised
        ' inside this handler is not caught here and reaches the caller.
        PrintFont_pp = 72
        PrintFont_p.Dispose()
        PrintFont_p = New System.Drawing.Font(Messages.ә(), PrintFont_pp, FontStyle.Bold)
        _currentText = Messages.iqx()
        '標準補強端部暫定
        ST_Center_pSize = 専用Graphics_pv.MeasureString(_currentText, PrintFont_p, 5000, StFormat_p)
        ST_Center_pH = 105 - ST_Center_pSize.Width / 2
        ST_Center_pV = SharedState.PTop + 140 - ST_Center_pSize.Height / 2
        専用Graphics_pv.DrawString(_currentText, PrintFont_p, System.Drawing.Brushes.Silver, ST_Center_pH, ST_Center_pV)
        hanpi_p.Dispose()
        tinyBrush_p.Dispose()
        PrintFont_p.Dispose()
        StFormat_p.Dispose()
    End Sub

End Class
End Namespace
