' Draws one bordered table of the printed report, 181 page units wide, starting at
' SharedState.PLeft. Its numbers come from SharedState arrays indexed by _sectionIndex, and its
' labels come from Messages. _isAlternate picks which set of labels and arrays each row uses. The
' shared field _currentY is a vertical cursor: the caller sets it before the call, and the method
' leaves it below the table's bottom border. Any runtime error jumps to a handler that stamps a
' large grey message on the page instead of finishing the table.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits Form

    ''' <summary>
    ''' Running vertical drawing position shared by the class's drawing methods. Each row here adds
    ''' 3 to reach the row's text centre line and another 3 to reach its lower rule, so a row is 6
    ''' units tall.
    ''' </summary>
    Dim _currentY As Single

#Region "自己付加 Koumoku追加"
    ''' <summary>
    ''' Each data row has the same layout: a label at PLeft+5, a value right-aligned to PLeft+170,
    ''' and usually a unit label at PLeft+173. Text is vertically centred by subtracting half its
    ''' measured height from the row centre.
    ''' </summary>
    Private Sub DrawPreciseEccentricityTable(ByVal g As Graphics)

        Dim Pen1 As New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim Brush1 As New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))

        Dim BingFont As Font

        Dim BingSize As Single

        BingSize = 9

        BingFont = New Font(SharedState.InsatuFont, BingSize, FontStyle.Regular)

        Dim FirstPoint As Single
        Dim SecondPoint As Single

        Dim StrFormat As New StringFormat
        Dim DrawSize As SizeF


        ' Any failure below, including a Space call given a negative count, skips to Koumoku_Err.
        ' Whatever was already drawn stays on the page.
        On Error GoTo Koumoku_Err

        _currentY = _currentY + 5
        Pen1.Width = 0.3
        ' _startY keeps the table's top edge so the left and right borders can be drawn once the
        ' final height is known at the end.
        _startY = _currentY
        g.DrawLine(Pen1, SharedState.PLeft, _currentY, SharedState.PLeft + 181, _currentY)
        '震度判定
        BingSize = 9
        BingFont.Dispose()
        BingFont = New Font(SharedState.InsatuFont, BingSize, FontStyle.Regular)
        _currentY = _currentY + 3
        ' The heading text depends on both the direction flag and the section. A _sectionIndex
        ' outside 1 to 3 leaves _currentText holding whatever it held before.
        If _isAlternate = True Then
            If _sectionIndex = 1 Then
                _currentText = Messages.jkp
            End If
            If _sectionIndex = 2 Then
                _currentText = Messages.jkq
            End If
            If _sectionIndex = 3 Then
                _currentText = Messages.jkr
            End If

        Else
            If _sectionIndex = 1 Then
                _currentText = Messages.jks
            End If
            If _sectionIndex = 2 Then
                _currentText = Messages.jkt
            End If
            If _sectionIndex = 3 Then
                _currentText = Messages.jku
            End If
        End If
        DrawSize = g.MeasureString(_currentText, BingFont, 5000, StrFormat)

        ' Centres the heading across the 181-wide table. For example, a measured width of 61 gives
        ' PLeft + (181 - 61) / 2 = PLeft + 60.
        FirstPoint = SharedState.PLeft + (181 - DrawSize.Width) / 2
        SecondPoint = _currentY - DrawSize.Height / 2
        g.DrawString(_currentText, BingFont, Brushes.Black, FirstPoint, SecondPoint)
        ' Inner rules use the thin 0.1 pen, while the table's top and bottom edges and its side
        ' borders use 0.3.
        Pen1.Width = 0.1

        _currentY = _currentY + 3
        _bottomOffset = _currentY

        g.DrawLine(Pen1, SharedState.PLeft, _currentY, SharedState.PLeft + 181, _currentY)

        _currentY = _currentY + 3
        If _isAlternate = True Then
            ' The first label is used when Kaidate is 0, or when Kaidate is 1 with section 2, or
            ' when Kaidate is 2 with section 3. Every other combination gets the second label.
            If SharedState.Kaidate = 0 Or (SharedState.Kaidate = 1 And _sectionIndex = 2) Or (SharedState.Kaidate = 2 And _sectionIndex = 3) Then
                _currentText = Messages.jkv
            Else
                _currentText = Messages.jkw
            End If

            FirstPoint = SharedState.PLeft + 5
            ' DrawSize still holds the heading measurement in the same 9-point font, so its height
            ' centres this label correctly. The label itself is not measured.
            SecondPoint = _currentY - DrawSize.Height / 2
            g.DrawString(_currentText, BingFont, Brushes.Black, FirstPoint, SecondPoint)

            ' The array value is divided by 1000 before formatting. The same scaling applies to
            ' the next two rows, but not to the torsion, radius, ratio or factor rows.
            _currentText = Format(SharedState.JusinY(_sectionIndex) / 1000, Messages.ihk)
            ' Left-pads the number to 13 characters. For example, "12.345" (6 characters) gets 7
            ' leading spaces. A formatted string longer than 13 characters makes Space receive a
            ' negative count and raise an error.
            _currentText = Space(13 - Len(_currentText)) & _currentText

            DrawSize = g.MeasureString(_currentText, BingFont, 5000, StrFormat)

            ' Right-aligns the value so that its right edge sits at PLeft+170, leaving room for
            ' the unit label at PLeft+173.
            FirstPoint = SharedState.PLeft + 170 - DrawSize.Width
            SecondPoint = _currentY - DrawSize.Height / 2
            g.DrawString(_currentText, BingFont, Brushes.Black, FirstPoint, SecondPoint)

        Else


            If SharedState.Kaidate = 0 Or (SharedState.Kaidate = 1 And _sectionIndex = 2) Or (SharedState.Kaidate = 2 And _sectionIndex = 3) Then
                _currentText = Messages.jkx
            Else
                _currentText = Messages.jky
            End If
            FirstPoint = SharedState.PLeft + 5
            SecondPoint = _currentY - DrawSize.Height / 2
            g.DrawString(_currentText, BingFont, Brushes.Black, FirstPoint, SecondPoint)

            _currentText = Format(SharedState.JusinX(_sectionIndex) / 1000, Messages.ihk)
            _currentText = Space(13 - Len(_currentText)) & _currentText

            DrawSize = g.MeasureString(_currentText, BingFont, 5000, StrFormat)

            FirstPoint = SharedState.PLeft + 170 - DrawSize.Width
            SecondPoint = _currentY - DrawSize.Height / 2
            g.DrawString(_currentText, BingFont, Brushes.Black, FirstPoint, SecondPoint)

        End If


        ' The same unit label follows the value in this row and in the next two rows.
        _currentText = Messages.ige
        FirstPoint = SharedState.PLeft + 173
        SecondPoint = _currentY - DrawSize.Height / 2
        g.DrawString(_currentText, BingFont, Brushes.Black, FirstPoint, SecondPoint)

        _currentY = _currentY + 3

        g.DrawLine(Pen1, SharedState.PLeft, _currentY, SharedState.PLeft + 181, _currentY)



        _currentY = _currentY + 3
        If _isAlternate = True Then
            _currentText = Messages.jkz
            FirstPoint = SharedState.PLeft + 5
            SecondPoint = _currentY - DrawSize.Height / 2
            g.DrawString(_currentText, BingFont, Brushes.Black, FirstPoint, SecondPoint)

            _currentText = Format(SharedState.GosinY(_sectionIndex) / 1000, Messages.ihk)
            _currentText = Space(13 - Len(_currentText)) & _currentText

            DrawSize = g.MeasureString(_currentText, BingFont, 5000, StrFormat)

            FirstPoint = SharedState.PLeft + 170 - DrawSize.Width
            SecondPoint = _currentY - DrawSize.Height / 2
            g.DrawString(_currentText, BingFont, Brushes.Black, FirstPoint, SecondPoint)
        Else
            _currentText = Messages.jla
            FirstPoint = SharedState.PLeft + 5
            SecondPoint = _currentY - DrawSize.Height / 2
            g.DrawString(_currentText, BingFont, Brushes.Black, FirstPoint, SecondPoint)

            _currentText = Format(SharedState.GosinX(_sectionIndex) / 1000, Messages.ihk)
            _currentText = Space(13 - Len(_currentText)) & _currentText

            DrawSize = g.MeasureString(_currentText, BingFont, 5000, StrFormat)

            FirstPoint = SharedState.PLeft + 170 - DrawSize.Width
            SecondPoint = _currentY - DrawSize.Height / 2
            g.DrawString(_currentText, BingFont, Brushes.Black, FirstPoint, SecondPoint)
        End If


        _currentText = Messages.ige
        FirstPoint = SharedState.PLeft + 173
        SecondPoint = _currentY - DrawSize.Height / 2
        g.DrawString(_currentText, BingFont, Brushes.Black, FirstPoint, SecondPoint)

        _currentY = _currentY + 3

        g.DrawLine(Pen1, SharedState.PLeft, _currentY, SharedState.PLeft + 181, _currentY)


        _currentY = _currentY + 3
        If _isAlternate = True Then
            _currentText = Messages.jlb
            FirstPoint = SharedState.PLeft + 5
            SecondPoint = _currentY - DrawSize.Height / 2
            g.DrawString(_currentText, BingFont, Brushes.Black, FirstPoint, SecondPoint)

            _currentText = Format(SharedState.HensinKyoriX(_sectionIndex) / 1000, Messages.ihk)
            _currentText = Space(13 - Len(_currentText)) & _currentText

            DrawSize = g.MeasureString(_currentText, BingFont, 5000, StrFormat)

            FirstPoint = SharedState.PLeft + 170 - DrawSize.Width
            SecondPoint = _currentY - DrawSize.Height / 2
            g.DrawString(_currentText, BingFont, Brushes.Black, FirstPoint, SecondPoint)

        Else

            _currentText = Messages.jlc
            FirstPoint = SharedState.PLeft + 5
            SecondPoint = _currentY - DrawSize.Height / 2
            g.DrawString(_currentText, BingFont, Brushes.Black, FirstPoint, SecondPoint)

            _currentText = Format(SharedState.HensinKyoriY(_sectionIndex) / 1000, Messages.ihk)
            _currentText = Space(13 - Len(_currentText)) & _currentText

            DrawSize = g.MeasureString(_currentText, BingFont, 5000, StrFormat)

            FirstPoint = SharedState.PLeft + 170 - DrawSize.Width
            SecondPoint = _currentY - DrawSize.Height / 2
            g.DrawString(_currentText, BingFont, Brushes.Black, FirstPoint, SecondPoint)
        End If


        _currentText = Messages.ige
        FirstPoint = SharedState.PLeft + 173
        SecondPoint = _currentY - DrawSize.Height / 2
        g.DrawString(_currentText, BingFont, Brushes.Black, FirstPoint, SecondPoint)

        _currentY = _currentY + 3

        ' Marks the top of the torsion row. No rule is drawn here yet; the line at this position
        ' is drawn only after the row's contents are in place.
        _blockStartY = _currentY

        _currentY = _currentY + 3

        _currentText = Messages.jld

        FirstPoint = SharedState.PLeft + 5
        SecondPoint = _currentY - DrawSize.Height / 2
        g.DrawString(_currentText, BingFont, Brushes.Black, FirstPoint, SecondPoint)


        _currentText = Messages.jle

        DrawSize = g.MeasureString(_currentText, BingFont, 5000, StrFormat)

        ' Draws the same label twice in the upper part of the row, right-aligned to PLeft+58 and
        ' PLeft+82.5. It is placed a further 1.5 units above the row's top half.
        FirstPoint = SharedState.PLeft + 58 - DrawSize.Width
        SecondPoint = _currentY - DrawSize.Height - 1.5
        g.DrawString(_currentText, BingFont, Brushes.Black, FirstPoint, SecondPoint)
        FirstPoint = SharedState.PLeft + 82.5 - DrawSize.Width
        SecondPoint = _currentY - DrawSize.Height - 1.5
        g.DrawString(_currentText, BingFont, Brushes.Black, FirstPoint, SecondPoint)

        ' Switches to a 7-point font so the next text sits as a smaller mark just right of each of
        ' the two labels drawn above.
        BingSize = 7
        BingFont.Dispose()
        BingFont = New Font(SharedState.InsatuFont, BingSize, FontStyle.Regular)

        _currentText = Messages.hno
        DrawSize = g.MeasureString(_currentText, BingFont, 5000, StrFormat)
        FirstPoint = SharedState.PLeft + 57.5
        SecondPoint = _currentY - DrawSize.Height
        g.DrawString(_currentText, BingFont, Brushes.Black, FirstPoint, SecondPoint)

        FirstPoint = SharedState.PLeft + 82
        SecondPoint = _currentY - DrawSize.Height
        g.DrawString(_currentText, BingFont, Brushes.Black, FirstPoint, SecondPoint)

        ' Restores the 9-point font and remeasures before reuse, so later rows do not centre
        ' themselves on the 7-point height.
        BingSize = 9
        BingFont.Dispose()
        BingFont = New Font(SharedState.InsatuFont, BingSize, FontStyle.Regular)

        ' This row shows the sum of the X and Y arrays for the section. It is not scaled by 1000.
        _currentText = Format(SharedState.SumKabeNejiriX(_sectionIndex) + SharedState.SumKabeNejiriY(_sectionIndex), Messages.ihk)

        ' Unlike the other rows, padding happens only when the string is shorter than 13
        ' characters, so a longer value is drawn as is rather than raising an error.
        If Len(_currentText) < 13 Then
            _currentText = Space(13 - Len(_currentText)) & _currentText
        End If

        DrawSize = g.MeasureString(_currentText, BingFont, 5000, StrFormat)

        FirstPoint = SharedState.PLeft + 170 - DrawSize.Width
        SecondPoint = _currentY - DrawSize.Height / 2
        g.DrawString(_currentText, BingFont, Brushes.Black, FirstPoint, SecondPoint)
        _currentY = _currentY + 3

        ' _bottomOffset is overwritten here with the lower edge of the torsion row, replacing the
        ' heading-row value stored earlier.
        _bottomOffset = _currentY

        g.DrawLine(Pen1, SharedState.PLeft, _currentY, SharedState.PLeft + 181, _currentY)

        ' Draws the rule at the top of the torsion row, using the position saved in _blockStartY.
        g.DrawLine(Pen1, SharedState.PLeft, _blockStartY, SharedState.PLeft + 181, _blockStartY)

        _currentY = _currentY + 3
        If _isAlternate = True Then
            _currentText = Messages.jlf
            FirstPoint = SharedState.PLeft + 5
            SecondPoint = _currentY - DrawSize.Height / 2
            g.DrawString(_currentText, BingFont, Brushes.Black, FirstPoint, SecondPoint)

            ' This row and the next format their values directly, without the divide by 1000 used
            ' in the first three data rows.
            _currentText = Format(SharedState.DanryokuHankeiX(_sectionIndex), Messages.ihk)
            _currentText = Space(13 - Len(_currentText)) & _currentText

            DrawSize = g.MeasureString(_currentText, BingFont, 5000, StrFormat)

            FirstPoint = SharedState.PLeft + 170 - DrawSize.Width
            SecondPoint = _currentY - DrawSize.Height / 2
            g.DrawString(_currentText, BingFont, Brushes.Black, FirstPoint, SecondPoint)


        Else
            _currentText = Messages.jlg
            FirstPoint = SharedState.PLeft + 5
            SecondPoint = _currentY - DrawSize.Height / 2
            g.DrawString(_currentText, BingFont, Brushes.Black, FirstPoint, SecondPoint)

            _currentText = Format(SharedState.DanryokuHankeiY(_sectionIndex), Messages.ihk)
            _currentText = Space(13 - Len(_currentText)) & _currentText

            DrawSize = g.MeasureString(_currentText, BingFont, 5000, StrFormat)
            FirstPoint = SharedState.PLeft + 170 - DrawSize.Width
            SecondPoint = _currentY - DrawSize.Height / 2
            g.DrawString(_currentText, BingFont, Brushes.Black, FirstPoint, SecondPoint)

        End If

        _currentText = Messages.ige
        FirstPoint = SharedState.PLeft + 173
        SecondPoint = _currentY - DrawSize.Height / 2
        g.DrawString(_currentText, BingFont, Brushes.Black, FirstPoint, SecondPoint)

        _currentY = _currentY + 3

        g.DrawLine(Pen1, SharedState.PLeft, _currentY, SharedState.PLeft + 181, _currentY)

        _currentY = _currentY + 3

        ' The ratio row has no unit label after its value.
        If _isAlternate = True Then
            _currentText = Messages.jlh
            FirstPoint = SharedState.PLeft + 5
            SecondPoint = _currentY - DrawSize.Height / 2
            g.DrawString(_currentText, BingFont, Brushes.Black, FirstPoint, SecondPoint)

            _currentText = Format(SharedState.HensinRituX(_sectionIndex), Messages.ihk)
            _currentText = Space(13 - Len(_currentText)) & _currentText

            DrawSize = g.MeasureString(_currentText, BingFont, 5000, StrFormat)

            FirstPoint = SharedState.PLeft + 170 - DrawSize.Width
            SecondPoint = _currentY - DrawSize.Height / 2
            g.DrawString(_currentText, BingFont, Brushes.Black, FirstPoint, SecondPoint)

        Else
            _currentText = Messages.jli
            FirstPoint = SharedState.PLeft + 5
            SecondPoint = _currentY - DrawSize.Height / 2
            g.DrawString(_currentText, BingFont, Brushes.Black, FirstPoint, SecondPoint)

            _currentText = Format(SharedState.HensinRituY(_sectionIndex), Messages.ihk)
            _currentText = Space(13 - Len(_currentText)) & _currentText

            DrawSize = g.MeasureString(_currentText, BingFont, 5000, StrFormat)

            FirstPoint = SharedState.PLeft + 170 - DrawSize.Width
            SecondPoint = _currentY - DrawSize.Height / 2
            g.DrawString(_currentText, BingFont, Brushes.Black, FirstPoint, SecondPoint)
        End If

        _currentY = _currentY + 3

        g.DrawLine(Pen1, SharedState.PLeft, _currentY, SharedState.PLeft + 181, _currentY)

        _currentY = _currentY + 3

        _currentText = Messages.jlj
        FirstPoint = SharedState.PLeft + 5
        SecondPoint = _currentY - DrawSize.Height / 2
        g.DrawString(_currentText, BingFont, Brushes.Black, FirstPoint, SecondPoint)
        ' The factor row builds its value text from a Messages prefix plus the formatted array
        ' value. The result is right-aligned as one string at PLeft+170.
        If _isAlternate = True Then
            _currentText = Messages.jlk & Format(SharedState.FepHensinX(_sectionIndex), Messages.ihk)
        Else
            _currentText = Messages.jlk & Format(SharedState.FepHensinY(_sectionIndex), Messages.ihk)
        End If

        DrawSize = g.MeasureString(_currentText, BingFont, 5000, StrFormat)
        FirstPoint = SharedState.PLeft + 170 - DrawSize.Width
        SecondPoint = _currentY - DrawSize.Height / 2
        g.DrawString(_currentText, BingFont, Brushes.Black, FirstPoint, SecondPoint)

        ' Column 4 of Yukabairitu for this section is formatted with its own format string and
        ' drawn starting at PLeft+100. SecondPoint reuses the height just measured for the factor
        ' text.
        _currentText = Messages.jll & Format(SharedState.Yukabairitu(_sectionIndex, 4), Messages.ieo) & Messages.ihu
        FirstPoint = SharedState.PLeft + 100
        SecondPoint = _currentY - DrawSize.Height / 2
        g.DrawString(_currentText, BingFont, Brushes.Black, FirstPoint, SecondPoint)


        _currentY = _currentY + 3
        ' Switches back to the heavy pen for the bottom edge and the two side borders. The side
        ' borders run from _startY to the final cursor position, so they span every row drawn
        ' above.
        Pen1.Width = 0.3

        g.DrawLine(Pen1, SharedState.PLeft, _currentY, SharedState.PLeft + 181, _currentY)

        g.DrawLine(Pen1, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)

        g.DrawLine(Pen1, SharedState.PLeft + 181, _startY, SharedState.PLeft + 181, _currentY)

        ' Releases the GDI objects created at the start. The error handler below repeats these
        ' releases because this exit is skipped on that path.
        Pen1.Dispose()
        Brush1.Dispose()
        BingFont.Dispose()
        StrFormat.Dispose()
        Exit Sub
Koumoku_Err:

        BingFont.Dispose()
        ' Replaces the table font with a 72-point bold font whose family name comes from Messages.
        ' The message is drawn in silver, centred horizontally on 105 and vertically on PTop+140.
        BingFont = New Font(Messages.ә, 72, FontStyle.Bold)
        _currentText = Messages.iqx
        DrawSize = g.MeasureString(_currentText, BingFont, 5000, StrFormat)
        FirstPoint = 105 - DrawSize.Width / 2
        SecondPoint = SharedState.PTop + 140 - DrawSize.Height / 2
        g.DrawString(_currentText, BingFont, Brushes.Silver, FirstPoint, SecondPoint)
        ' Disposes the same objects as the normal path. This leaves _currentY wherever the failure
        ' happened.
        Pen1.Dispose()
        Brush1.Dispose()
        BingFont.Dispose()
        StrFormat.Dispose()

    End Sub
#End Region
End Class
End Namespace
