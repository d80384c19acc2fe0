' Paints one fixed printed sheet onto a supplied Graphics object in a single pass: a title band, a
' bordered table of check rows, a second title band and a second bordered table. A running
' vertical cursor, _currentY, moves down the page as each row is drawn. _startY and _bottomOffset
' remember the tops from which column dividers and outer borders are later drawn down to the
' cursor, so each table's lines can only be finished after its rows. Most table rows show a mark
' chosen by comparing an entry of SharedState.EhimeSyosiki with a Messages value, followed by
' fixed text from Messages. SharedState.HokokusyoBango selects between two header styles, and a
' runtime error abandons the layout and paints a large silver message instead.
Option Strict Off
Option Explicit On

Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Draws the whole sheet from top to bottom. Positions are offsets from SharedState.PLeft and
    ''' SharedState.PTop in the Graphics object's current page units, and both tables are 180 units
    ''' wide. The method overwrites _currentY, _startY, _bottomOffset and _currentText as it goes
    ''' and leaves _currentY at the bottom edge of the second table, so earlier values of these
    ''' fields do not survive a call.
    ''' </summary>
    Private Sub DrawForm(ByVal g As Drawing.Graphics)
        ' Fcc and TextY are the top-left corner passed to each DrawString call, and Kosa holds the
        ' size of the most recently measured string.
        Dim TextY, DaiNai() As Single
        Dim MyFont As Font
        Dim Kosa As SizeF
        Dim Fcc, Font_Size As Single
        Dim pB As SolidBrush
        ' The pen and the fill brush both start black. The brush is recoloured grey only in the
        ' shaded header branches.
        Dim p As New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        pB = New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
        ' Body text is 9 point. Headers switch to 12 or 16 point for their titles, and the font is
        ' rebuilt at 9 point afterwards.
        Font_Size = 9
        MyFont = New Font(SharedState.InsatuFont, Font_Size, FontStyle.Regular)
        ' This default StringFormat is passed only to MeasureString. The layout width of 5000
        ' keeps each measured label on one line for any realistic length.
        Dim sf As New StringFormat()
        ' DaiNai is sized 0 to 4, but only indices 1 to 4 are used. They hold the x, y, width and
        ' height of the grey header rectangle.
        ReDim DaiNai(4)
        ' From here on, any runtime error jumps to subroutineError and drawing stops wherever it
        ' has reached. The setup lines above are not covered by this handler.
        On Error GoTo subroutineError
        ' HokokusyoBango equal to 2 gives an unshaded 10-unit header row with a 12-point title on
        ' the left and two label/value cells on the right. Any other value gives a grey band with
        ' a centred 16-point title.
        If SharedState.HokokusyoBango = 2 Then
            p.Width = 0.3
            ' Both header styles start at PTop. _startY keeps that top so edges can be drawn from
            ' it after the cursor has moved down.
            _currentY = SharedState.PTop
            _startY = _currentY
            g.DrawLine(p, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
            Font_Size = 12
            ' The old Font is disposed before each replacement, so changing the size does not
            ' leave an undisposed font behind. Every later size change follows the same
            ' dispose-then-create order.
            MyFont.Dispose()
            MyFont = New Font(SharedState.InsatuFont, Font_Size, FontStyle.Regular)
            _currentText = Messages.ªΘ()
            Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
            Fcc = SharedState.PLeft + 5
            ' Centres the text vertically in the 10-unit band. With a measured height of 6, TextY
            ' is _currentY + 5 - 3 = _currentY + 2, so the text spans 2 to 8 inside the band.
            TextY = _currentY + 5 - Kosa.Height / 2
            g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
            Font_Size = 9
            MyFont.Dispose()
            MyFont = New Font(SharedState.InsatuFont, Font_Size, FontStyle.Regular)
            _currentText = Messages.ªΙ()
            Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
            ' Centres the label between the dividers drawn at 110 and 123, whose midpoint is
            ' 116.5. A label 8 units wide therefore starts at PLeft + 112.5.
            Fcc = SharedState.PLeft + 116.5 - Kosa.Width / 2
            TextY = _currentY + 5 - Kosa.Height / 2
            g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
            ' Entry 454 of EhimeSyosiki is printed as stored, left-aligned 2 units right of the
            ' divider at 123.
            _currentText = SharedState.EhimeSyosiki(300 + 154)
            Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
            Fcc = SharedState.PLeft + 125
            TextY = _currentY + 5 - Kosa.Height / 2
            g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
            _currentText = Messages.ªΚ()
            Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
            ' Uses the same centring for the cell between dividers 145 and 158, whose midpoint is
            ' 151.5.
            Fcc = SharedState.PLeft + 151.5 - Kosa.Width / 2
            TextY = _currentY + 5 - Kosa.Height / 2
            g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
            ' Entry 455 fills the last value cell, from 160 to the right edge at 180.
            _currentText = SharedState.EhimeSyosiki(300 + 155)
            Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
            Fcc = SharedState.PLeft + 160
            TextY = _currentY + 5 - Kosa.Height / 2
            g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
            ' Moves the cursor to the bottom edge of the 10-unit header band.
            _currentY = _currentY + 10
            g.DrawLine(p, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
            ' The dividers below are hairlines, while the band's horizontal edges stay at width
            ' 0.3. Each divider runs from the band's top (_currentY - 10) to its bottom.
            p.Width = 0.1
            g.DrawLine(p, SharedState.PLeft + 110, _currentY - 10, SharedState.PLeft + 110, _currentY)
            g.DrawLine(p, SharedState.PLeft + 123, _currentY - 10, SharedState.PLeft + 123, _currentY)
            g.DrawLine(p, SharedState.PLeft + 145, _currentY - 10, SharedState.PLeft + 145, _currentY)
            g.DrawLine(p, SharedState.PLeft + 158, _currentY - 10, SharedState.PLeft + 158, _currentY)
            ' The divider at 180 closes the right side of the band. This header style draws no
            ' left edge.
            g.DrawLine(p, SharedState.PLeft + 180, _currentY - 10, SharedState.PLeft + 180, _currentY)
        Else
            p.Width = 0.3
            _currentY = SharedState.PTop
            _startY = _currentY
            ' Recolours the brush light grey. The brush is used only for this fill and the
            ' matching fill in the second header.
            pB.Color = ColorTranslator.FromOle(RGB(208, 208, 208))
            DaiNai(1) = SharedState.PLeft
            DaiNai(2) = _currentY
            DaiNai(3) = 180
            DaiNai(4) = 10
            ' The fill is painted before the border lines and the title, so they are drawn over it
            ' rather than hidden under it.
            g.FillRectangle(pB, DaiNai(1), DaiNai(2), DaiNai(3), DaiNai(4))
            g.DrawLine(p, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
            Font_Size = 16
            MyFont.Dispose()
            MyFont = New Font(SharedState.InsatuFont, Font_Size, FontStyle.Regular)
            _currentText = Messages.ªΛ()
            Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
            ' Centres the title horizontally within the 180-unit width. A title 60 units wide
            ' starts at PLeft + (180 - 60) / 2 = PLeft + 60.
            Fcc = SharedState.PLeft + (180 - Kosa.Width) / 2
            TextY = _currentY + 5 - Kosa.Height / 2
            g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
            _currentY = _currentY + 10
            g.DrawLine(p, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
            ' The side edges run from _startY, saved at the top of the band, down to its bottom,
            ' which closes the grey band as a box.
            g.DrawLine(p, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
            g.DrawLine(p, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)
        End If
        ' Restores 9-point body text, because the grey-band branch leaves the font at 16 point.
        Font_Size = 9
        MyFont.Dispose()
        MyFont = New Font(SharedState.InsatuFont, Font_Size, FontStyle.Regular)
        p.Width = 0.3
        ' Leaves a 4-unit gap under the header. _startY now marks the top edge of the first table,
        ' and the outer borders and several column dividers are later drawn down from it.
        _currentY = _currentY + 4
        _startY = _currentY
        g.DrawLine(p, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        ' Rows are 5 units tall. The cursor moves 2.5 to the row's centre line, text is centred on
        ' that line, and the cursor then moves another 2.5 to the row's bottom, where the
        ' separator goes.
        _currentY = _currentY + 2.5
        ' Group labels sit at PLeft + 2 in the leftmost column. That column spans 0 to 25 across
        ' all rows of the group, because the separators start at 25.
        _currentText = Messages.ªΜ()
        Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
        Fcc = SharedState.PLeft + 2
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        ' Each mark is chosen by comparing one EhimeSyosiki entry with Messages.jue and is centred
        ' at 30, the midpoint of dividers 25 and 35. In this block the left half reads entries 370
        ' to 372 and the right half reads 373 to 375.
        If SharedState.EhimeSyosiki(300 + 70) = Messages.jue Then
            _currentText = Messages.ªΞ()
        Else
            _currentText = Messages.ªΟ()
        End If
        ' The chosen mark must be measured because the two candidate strings can differ in width,
        ' and the centring subtracts half of that width.
        Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
        Fcc = SharedState.PLeft + 30 - Kosa.Width / 2
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentText = Messages.ªΠ()
        ' Labels drawn without remeasuring reuse Kosa.Height from the last measured string at the
        ' same font size for their vertical centring. Item text starts at 36, one unit right of
        ' the divider at 35.
        Fcc = SharedState.PLeft + 36
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentText = Messages.ªΡ()
        Fcc = SharedState.PLeft + 92
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentText = Messages.ªΣ()
        Fcc = SharedState.PLeft + 92
        TextY = _currentY + 3.5 - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        If SharedState.EhimeSyosiki(300 + 73) = Messages.jue Then
            _currentText = Messages.ªΞ()
        Else
            _currentText = Messages.ªΟ()
        End If
        Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
        ' Right-half marks are centred at 120, the midpoint of dividers 115 and 125, and their
        ' item text starts at 126.
        Fcc = SharedState.PLeft + 120 - Kosa.Width / 2
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentText = Messages.ªΤ()
        Fcc = SharedState.PLeft + 126
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        ' Internal row separators are hairlines. Table edges and group boundaries are drawn at
        ' 0.3.
        p.Width = 0.1
        _currentY = _currentY + 2.5
        ' Separators are split into 25 to 90 and 115 to 180. This leaves the caption cell from 90
        ' to 115 and the group label column from 0 to 25 undivided.
        g.DrawLine(p, SharedState.PLeft + 25, _currentY, SharedState.PLeft + 90, _currentY)
        g.DrawLine(p, SharedState.PLeft + 115, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 2.5
        ' Applies the same mark rule with a different pair of strings. Entries 371 and 374 are
        ' compared with Messages.jue.
        If SharedState.EhimeSyosiki(300 + 71) = Messages.jue Then
            _currentText = Messages.ªΥ()
        Else
            _currentText = Messages.ªΦ()
        End If
        Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
        ' Every mark uses the x formula PLeft + 30 - width / 2. A mark 4 units wide therefore
        ' starts at PLeft + 28.
        Fcc = SharedState.PLeft + 30 - Kosa.Width / 2
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentText = Messages.ªΧ()
        Fcc = SharedState.PLeft + 36
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        If SharedState.EhimeSyosiki(300 + 74) = Messages.jue Then
            _currentText = Messages.ªΥ()
        Else
            _currentText = Messages.ªΦ()
        End If
        Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
        Fcc = SharedState.PLeft + 120 - Kosa.Width / 2
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentText = Messages.ªΨ()
        Fcc = SharedState.PLeft + 126
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentY = _currentY + 2.5
        g.DrawLine(p, SharedState.PLeft + 25, _currentY, SharedState.PLeft + 90, _currentY)
        g.DrawLine(p, SharedState.PLeft + 115, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 2.5
        ' The third row of the block uses a third string pair, chosen by entries 372 and 375.
        If SharedState.EhimeSyosiki(300 + 72) = Messages.jue Then
            _currentText = Messages.ªΩ()
        Else
            _currentText = Messages.ªΪ()
        End If
        Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
        Fcc = SharedState.PLeft + 30 - Kosa.Width / 2
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentText = Messages.ªΫ()
        Fcc = SharedState.PLeft + 36
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        If SharedState.EhimeSyosiki(300 + 75) = Messages.jue Then
            _currentText = Messages.ªΩ()
        Else
            _currentText = Messages.ªΪ()
        End If
        Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
        Fcc = SharedState.PLeft + 120 - Kosa.Width / 2
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentText = Messages.ªά()
        Fcc = SharedState.PLeft + 126
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentY = _currentY + 2.5
        g.DrawLine(p, SharedState.PLeft + 25, _currentY, SharedState.PLeft + 90, _currentY)
        g.DrawLine(p, SharedState.PLeft + 115, _currentY, SharedState.PLeft + 180, _currentY)
        ' The dividers at 35 and 125 stop here because the next row uses a different cell layout.
        ' _startY still holds the table's top edge.
        g.DrawLine(p, SharedState.PLeft + 35, _startY, SharedState.PLeft + 35, _currentY)
        g.DrawLine(p, SharedState.PLeft + 125, _startY, SharedState.PLeft + 125, _currentY)
        _currentY = _currentY + 2.5
        ' This row holds values: a caption at 26, entries 50 and 51 joined with fixed Messages
        ' strings at 52, a second caption at 116, and entry 52 with a suffix at 137. Entries are
        ' concatenated as stored, so an empty entry leaves only the fixed text.
        _currentText = Messages.ªέ()
        Fcc = SharedState.PLeft + 26
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentText = SharedState.EhimeSyosiki(50) & Messages.ªή() & SharedState.EhimeSyosiki(51) & Messages.jzp()
        Fcc = SharedState.PLeft + 52
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentText = Messages.ªί()
        Fcc = SharedState.PLeft + 116
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentText = SharedState.EhimeSyosiki(52) & Messages.jzp()
        Fcc = SharedState.PLeft + 137
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentY = _currentY + 2.5
        ' _bottomOffset records the bottom edge of the value row. Later dividers at 115 and 35
        ' start from here rather than from the table top.
        _bottomOffset = _currentY
        g.DrawLine(p, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        ' The dividers at 50 and 135 exist only within the value row, which is 5 units tall.
        g.DrawLine(p, SharedState.PLeft + 50, _currentY - 5, SharedState.PLeft + 50, _currentY)
        g.DrawLine(p, SharedState.PLeft + 135, _currentY - 5, SharedState.PLeft + 135, _currentY)
        ' The 90 and 115 dividers run from the table top through the value row. They enclose the
        ' caption cell of the first block and split the value row.
        g.DrawLine(p, SharedState.PLeft + 90, _startY, SharedState.PLeft + 90, _currentY)
        g.DrawLine(p, SharedState.PLeft + 115, _startY, SharedState.PLeft + 115, _currentY)
        ' Starts the next group, with its label at PLeft + 2 and rows for entries 376 to 379. Row
        ' separators run only from 25 to 115, because the area from 115 to 180 is a single cell.
        _currentY = _currentY + 2.5
        _currentText = Messages.jwk()
        Fcc = SharedState.PLeft + 2
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        If SharedState.EhimeSyosiki(300 + 76) = Messages.jue Then
            _currentText = Messages.ªΞ()
        Else
            _currentText = Messages.ªΟ()
        End If
        Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
        Fcc = SharedState.PLeft + 30 - Kosa.Width / 2
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentText = Messages.ªΰ()
        Fcc = SharedState.PLeft + 36
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        ' Three lines of text, stacked 3.5 units apart, fill the merged cell to the right of 115,
        ' starting level with the group's first row.
        _currentText = Messages.ªα()
        Fcc = SharedState.PLeft + 116
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentText = Messages.ªβ()
        Fcc = SharedState.PLeft + 116
        TextY = _currentY + 3.5 - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentText = Messages.ªγ()
        Fcc = SharedState.PLeft + 116
        TextY = _currentY + 7 - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentY = _currentY + 2.5
        ' The separator stops at 115 so it does not cut through the three stacked lines drawn in
        ' the cell to its right.
        g.DrawLine(p, SharedState.PLeft + 25, _currentY, SharedState.PLeft + 115, _currentY)
        _currentY = _currentY + 2.5
        If SharedState.EhimeSyosiki(300 + 77) = Messages.jue Then
            _currentText = Messages.ªΥ()
        Else
            _currentText = Messages.ªΦ()
        End If
        Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
        Fcc = SharedState.PLeft + 30 - Kosa.Width / 2
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentText = Messages.ªδ()
        Fcc = SharedState.PLeft + 36
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentY = _currentY + 2.5
        g.DrawLine(p, SharedState.PLeft + 25, _currentY, SharedState.PLeft + 115, _currentY)
        _currentY = _currentY + 2.5
        If SharedState.EhimeSyosiki(300 + 78) = Messages.jue Then
            _currentText = Messages.ªΩ()
        Else
            _currentText = Messages.ªΪ()
        End If
        Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
        Fcc = SharedState.PLeft + 30 - Kosa.Width / 2
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentText = Messages.ªε()
        Fcc = SharedState.PLeft + 36
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentY = _currentY + 2.5
        g.DrawLine(p, SharedState.PLeft + 25, _currentY, SharedState.PLeft + 115, _currentY)
        _currentY = _currentY + 2.5
        ' The fourth row of this group uses yet another pair of mark strings, chosen by entry 379.
        If SharedState.EhimeSyosiki(300 + 79) = Messages.jue Then
            _currentText = Messages.ªζ()
        Else
            _currentText = Messages.ªη()
        End If
        Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
        Fcc = SharedState.PLeft + 30 - Kosa.Width / 2
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentText = Messages.ªθ()
        Fcc = SharedState.PLeft + 36
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentY = _currentY + 2.5
        ' A full-width line closes each group. The divider at 115 runs from _bottomOffset only
        ' down to here, because the later groups have no cell boundary at 115.
        g.DrawLine(p, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        g.DrawLine(p, SharedState.PLeft + 115, _bottomOffset, SharedState.PLeft + 115, _currentY)
        ' This group has five rows, for entries 380 to 384, with separators from 25 to 180. The
        ' next two groups have four rows each, for entries 385 to 388 and 389 to 392.
        _currentY = _currentY + 2.5
        _currentText = Messages.ªι()
        Fcc = SharedState.PLeft + 2
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        If SharedState.EhimeSyosiki(300 + 80) = Messages.jue Then
            _currentText = Messages.ªΞ()
        Else
            _currentText = Messages.ªΟ()
        End If
        Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
        Fcc = SharedState.PLeft + 30 - Kosa.Width / 2
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentText = Messages.ªκ()
        Fcc = SharedState.PLeft + 36
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentY = _currentY + 2.5
        g.DrawLine(p, SharedState.PLeft + 25, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 2.5
        If SharedState.EhimeSyosiki(300 + 81) = Messages.jue Then
            _currentText = Messages.ªΥ()
        Else
            _currentText = Messages.ªΦ()
        End If
        Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
        Fcc = SharedState.PLeft + 30 - Kosa.Width / 2
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentText = Messages.ªλ()
        Fcc = SharedState.PLeft + 36
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentY = _currentY + 2.5
        g.DrawLine(p, SharedState.PLeft + 25, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 2.5
        If SharedState.EhimeSyosiki(300 + 82) = Messages.jue Then
            _currentText = Messages.ªΩ()
        Else
            _currentText = Messages.ªΪ()
        End If
        Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
        Fcc = SharedState.PLeft + 30 - Kosa.Width / 2
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentText = Messages.ªμ()
        Fcc = SharedState.PLeft + 36
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentY = _currentY + 2.5
        g.DrawLine(p, SharedState.PLeft + 25, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 2.5
        If SharedState.EhimeSyosiki(300 + 83) = Messages.jue Then
            _currentText = Messages.ªζ()
        Else
            _currentText = Messages.ªη()
        End If
        Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
        Fcc = SharedState.PLeft + 30 - Kosa.Width / 2
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentText = Messages.ªν()
        Fcc = SharedState.PLeft + 36
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentY = _currentY + 2.5
        g.DrawLine(p, SharedState.PLeft + 25, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 2.5
        ' The fifth row uses its own pair of mark strings.
        If SharedState.EhimeSyosiki(300 + 84) = Messages.jue Then
            _currentText = Messages.ªξ()
        Else
            _currentText = Messages.ªο()
        End If
        Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
        Fcc = SharedState.PLeft + 30 - Kosa.Width / 2
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentText = Messages.ªπ()
        Fcc = SharedState.PLeft + 36
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentY = _currentY + 2.5
        ' A full-width line closes the five-row group. The table's outer edges and its dividers at
        ' 25 and 35 are added only after the last group.
        g.DrawLine(p, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 2.5
        _currentText = Messages.ªρ()
        Fcc = SharedState.PLeft + 2
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        If SharedState.EhimeSyosiki(300 + 85) = Messages.jue Then
            _currentText = Messages.ªΞ()
        Else
            _currentText = Messages.ªΟ()
        End If
        Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
        Fcc = SharedState.PLeft + 30 - Kosa.Width / 2
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentText = Messages.ªς()
        Fcc = SharedState.PLeft + 36
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentY = _currentY + 2.5
        g.DrawLine(p, SharedState.PLeft + 25, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 2.5
        If SharedState.EhimeSyosiki(300 + 86) = Messages.jue Then
            _currentText = Messages.ªΥ()
        Else
            _currentText = Messages.ªΦ()
        End If
        Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
        Fcc = SharedState.PLeft + 30 - Kosa.Width / 2
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentText = Messages.ªσ()
        Fcc = SharedState.PLeft + 36
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentY = _currentY + 2.5
        g.DrawLine(p, SharedState.PLeft + 25, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 2.5
        If SharedState.EhimeSyosiki(300 + 87) = Messages.jue Then
            _currentText = Messages.ªΩ()
        Else
            _currentText = Messages.ªΪ()
        End If
        Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
        Fcc = SharedState.PLeft + 30 - Kosa.Width / 2
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentText = Messages.ªτ()
        Fcc = SharedState.PLeft + 36
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentY = _currentY + 2.5
        g.DrawLine(p, SharedState.PLeft + 25, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 2.5
        If SharedState.EhimeSyosiki(300 + 88) = Messages.jue Then
            _currentText = Messages.ªζ()
        Else
            _currentText = Messages.ªη()
        End If
        Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
        Fcc = SharedState.PLeft + 30 - Kosa.Width / 2
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentText = Messages.ªυ()
        Fcc = SharedState.PLeft + 36
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentY = _currentY + 2.5
        g.DrawLine(p, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 2.5
        ' Label for the group covering entries 389 to 392, drawn at PLeft + 2 like the others.
        _currentText = Messages.ªφ()
        Fcc = SharedState.PLeft + 2
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        If SharedState.EhimeSyosiki(300 + 89) = Messages.jue Then
            _currentText = Messages.ªΞ()
        Else
            _currentText = Messages.ªΟ()
        End If
        Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
        Fcc = SharedState.PLeft + 30 - Kosa.Width / 2
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentText = Messages.ªχ()
        Fcc = SharedState.PLeft + 36
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentY = _currentY + 2.5
        g.DrawLine(p, SharedState.PLeft + 25, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 2.5
        If SharedState.EhimeSyosiki(300 + 90) = Messages.jue Then
            _currentText = Messages.ªΥ()
        Else
            _currentText = Messages.ªΦ()
        End If
        Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
        Fcc = SharedState.PLeft + 30 - Kosa.Width / 2
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentText = Messages.ªψ()
        Fcc = SharedState.PLeft + 36
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentY = _currentY + 2.5
        g.DrawLine(p, SharedState.PLeft + 25, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 2.5
        If SharedState.EhimeSyosiki(300 + 91) = Messages.jue Then
            _currentText = Messages.ªΩ()
        Else
            _currentText = Messages.ªΪ()
        End If
        Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
        Fcc = SharedState.PLeft + 30 - Kosa.Width / 2
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentText = Messages.ªω()
        Fcc = SharedState.PLeft + 36
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentY = _currentY + 2.5
        g.DrawLine(p, SharedState.PLeft + 25, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 2.5
        If SharedState.EhimeSyosiki(300 + 92) = Messages.jue Then
            _currentText = Messages.ªζ()
        Else
            _currentText = Messages.ªη()
        End If
        Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
        Fcc = SharedState.PLeft + 30 - Kosa.Width / 2
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentText = Messages.ªϊ()
        Fcc = SharedState.PLeft + 36
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentY = _currentY + 2.5
        g.DrawLine(p, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        ' Starts the last group of the first table, which has seven rows for entries 260 to 266.
        _currentY = _currentY + 2.5
        _currentText = Messages.ªϋ()
        Fcc = SharedState.PLeft + 2
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        ' These rows compare with Messages.hnq instead of Messages.jue. Each chooses between the
        ' same two strings, jzj and jzk.
        If SharedState.EhimeSyosiki(260) = Messages.hnq Then
            _currentText = Messages.jzj()
        Else : _currentText = Messages.jzk()
        End If
        Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
        Fcc = SharedState.PLeft + 30 - Kosa.Width / 2
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentText = Messages.ªό()
        Fcc = SharedState.PLeft + 36
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentY = _currentY + 2.5
        g.DrawLine(p, SharedState.PLeft + 25, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 2.5
        If SharedState.EhimeSyosiki(261) = Messages.hnq Then
            _currentText = Messages.jzj()
        Else : _currentText = Messages.jzk()
        End If
        Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
        Fcc = SharedState.PLeft + 30 - Kosa.Width / 2
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentText = Messages.ªύ()
        Fcc = SharedState.PLeft + 36
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentY = _currentY + 2.5
        g.DrawLine(p, SharedState.PLeft + 25, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 2.5
        If SharedState.EhimeSyosiki(262) = Messages.hnq Then
            _currentText = Messages.jzj()
        Else : _currentText = Messages.jzk()
        End If
        Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
        Fcc = SharedState.PLeft + 30 - Kosa.Width / 2
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentText = Messages.ªώ()
        Fcc = SharedState.PLeft + 36
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentY = _currentY + 2.5
        g.DrawLine(p, SharedState.PLeft + 25, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 2.5
        If SharedState.EhimeSyosiki(263) = Messages.hnq Then
            _currentText = Messages.jzj()
        Else : _currentText = Messages.jzk()
        End If
        Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
        Fcc = SharedState.PLeft + 30 - Kosa.Width / 2
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentText = Messages.ªЁ()
        Fcc = SharedState.PLeft + 36
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentY = _currentY + 2.5
        g.DrawLine(p, SharedState.PLeft + 25, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 2.5
        If SharedState.EhimeSyosiki(264) = Messages.hnq Then
            _currentText = Messages.jzj()
        Else : _currentText = Messages.jzk()
        End If
        Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
        Fcc = SharedState.PLeft + 30 - Kosa.Width / 2
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentText = Messages.ªЂ()
        Fcc = SharedState.PLeft + 36
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentY = _currentY + 2.5
        g.DrawLine(p, SharedState.PLeft + 25, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 2.5
        If SharedState.EhimeSyosiki(265) = Messages.hnq Then
            _currentText = Messages.jzj()
        Else : _currentText = Messages.jzk()
        End If
        Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
        Fcc = SharedState.PLeft + 30 - Kosa.Width / 2
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentText = Messages.ªЃ()
        Fcc = SharedState.PLeft + 36
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentY = _currentY + 2.5
        g.DrawLine(p, SharedState.PLeft + 25, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 2.5
        If SharedState.EhimeSyosiki(266) = Messages.hnq Then
            _currentText = Messages.jzj()
        Else : _currentText = Messages.jzk()
        End If
        Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
        Fcc = SharedState.PLeft + 30 - Kosa.Width / 2
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentText = Messages.ªЄ()
        Fcc = SharedState.PLeft + 36
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        ' Extra text is drawn at 78 on this row only when entry 266 matches Messages.hnq. Nothing
        ' visible is drawn if entry 54 is empty or only spaces; an entry of "  " trims to "", so
        ' an empty string is drawn.
        If SharedState.EhimeSyosiki(266) = Messages.hnq Then
            If Trim(SharedState.EhimeSyosiki(54)) = "" Then
                _currentText = ""
            Else
                ' Messages.jql() and Messages.ihu bracket entry 54, and the entry itself is
                ' printed untrimmed.
                _currentText = Messages.jql() & SharedState.EhimeSyosiki(54) & Messages.ihu
            End If
            Fcc = SharedState.PLeft + 78
            TextY = _currentY - Kosa.Height / 2
            g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        End If
        ' The last row has no hairline separator. Its bottom is the table's 0.3 bottom edge, drawn
        ' together with the two side edges that run from _startY.
        p.Width = 0.3
        _currentY = _currentY + 2.5
        g.DrawLine(p, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        g.DrawLine(p, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
        g.DrawLine(p, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)
        p.Width = 0.1
        ' The divider at 25 runs the full table height. The divider at 35 starts at _bottomOffset,
        ' because the value row has no divider at 35 and the first block already drew its own.
        g.DrawLine(p, SharedState.PLeft + 25, _startY, SharedState.PLeft + 25, _currentY)
        g.DrawLine(p, SharedState.PLeft + 35, _bottomOffset, SharedState.PLeft + 35, _currentY)
        ' Draws the second header in the same two styles as the first, with different texts and a
        ' 4-unit gap above. The unshaded style here has no internal dividers.
        If SharedState.HokokusyoBango = 2 Then
            p.Width = 0.3
            _currentY = _currentY + 4
            _startY = _currentY
            g.DrawLine(p, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
            Font_Size = 12
            MyFont.Dispose()
            MyFont = New Font(SharedState.InsatuFont, Font_Size, FontStyle.Regular)
            _currentText = Messages.ªЅ()
            Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
            Fcc = SharedState.PLeft + 5
            TextY = _currentY + 5 - Kosa.Height / 2
            g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
            Font_Size = 9
            MyFont.Dispose()
            MyFont = New Font(SharedState.InsatuFont, Font_Size, FontStyle.Regular)
            _currentText = Messages.ªІ()
            Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
            ' Right-aligns the text to the table's right edge. A text 30 units wide starts at
            ' PLeft + 150.
            Fcc = SharedState.PLeft + 180 - Kosa.Width
            TextY = _currentY + 5 - Kosa.Height / 2
            g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
            ' Moves to the bottom of the 10-unit band and draws its lower edge. This style draws
            ' no side edges.
            _currentY = _currentY + 10
            g.DrawLine(p, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        Else
            p.Width = 0.3
            ' Builds the grey band exactly like the first header: fill first, then the lines, then
            ' a centred 16-point title.
            _currentY = _currentY + 4
            _startY = _currentY
            pB.Color = ColorTranslator.FromOle(RGB(208, 208, 208))
            DaiNai(1) = SharedState.PLeft
            DaiNai(2) = _currentY
            DaiNai(3) = 180
            DaiNai(4) = 10
            g.FillRectangle(pB, DaiNai(1), DaiNai(2), DaiNai(3), DaiNai(4))
            g.DrawLine(p, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
            Font_Size = 16
            MyFont.Dispose()
            MyFont = New Font(SharedState.InsatuFont, Font_Size, FontStyle.Regular)
            _currentText = Messages.ªЇ()
            Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
            ' Uses the same centring as the first header, so a 60-unit title starts at PLeft + 60.
            Fcc = SharedState.PLeft + (180 - Kosa.Width) / 2
            TextY = _currentY + 5 - Kosa.Height / 2
            g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
            _currentY = _currentY + 10
            g.DrawLine(p, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
            g.DrawLine(p, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
            g.DrawLine(p, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)
        End If
        ' Returns to 9 point and resets _startY to the top edge of the second table. This table's
        ' dividers at 10, 25 and 35 are drawn only at its end.
        Font_Size = 9
        MyFont.Dispose()
        MyFont = New Font(SharedState.InsatuFont, Font_Size, FontStyle.Regular)
        p.Width = 0.3
        _currentY = _currentY + 4
        _startY = _currentY
        g.DrawLine(p, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 2.5
        _currentText = Messages.ªЈ()
        Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
        Fcc = SharedState.PLeft + 5 - Kosa.Width / 2
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentText = Messages.ªЉ()
        ' Each label is measured separately because the centring at 5 subtracts half of that
        ' label's own width.
        Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
        Fcc = SharedState.PLeft + 5 - Kosa.Width / 2
        TextY = _currentY + 4 - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentText = Messages.ªЊ()
        Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
        ' Sub-group labels are centred at 17.5, the midpoint of dividers 10 and 25.
        Fcc = SharedState.PLeft + 17.5 - Kosa.Width / 2
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        ' Marks follow the same rule as in the first table, comparing entries from 410 onward with
        ' Messages.jue.
        If SharedState.EhimeSyosiki(300 + 110) = Messages.jue Then
            _currentText = Messages.ªΞ()
        Else
            _currentText = Messages.ªΟ()
        End If
        Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
        Fcc = SharedState.PLeft + 30 - Kosa.Width / 2
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentText = Messages.ªЋ()
        Fcc = SharedState.PLeft + 36
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        p.Width = 0.1
        _currentY = _currentY + 2.5
        ' Within a sub-group, separators run from 25. Between sub-groups they run from 10, which
        ' leaves each sub-group's label cell from 10 to 25 merged.
        g.DrawLine(p, SharedState.PLeft + 25, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 2.5
        If SharedState.EhimeSyosiki(300 + 111) = Messages.jue Then
            _currentText = Messages.ªΥ()
        Else
            _currentText = Messages.ªΦ()
        End If
        Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
        Fcc = SharedState.PLeft + 30 - Kosa.Width / 2
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentText = Messages.ªЌ()
        Fcc = SharedState.PLeft + 36
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentY = _currentY + 2.5
        g.DrawLine(p, SharedState.PLeft + 25, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 2.5
        ' Entry 422 is read here, between 411 and 412, so the entry index does not follow the row
        ' order.
        If SharedState.EhimeSyosiki(300 + 122) = Messages.jue Then
            _currentText = Messages.ªΩ()
        Else
            _currentText = Messages.ªΪ()
        End If
        Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
        Fcc = SharedState.PLeft + 30 - Kosa.Width / 2
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentText = Messages.ªЎ()
        Fcc = SharedState.PLeft + 36
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentY = _currentY + 2.5
        g.DrawLine(p, SharedState.PLeft + 25, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 2.5
        If SharedState.EhimeSyosiki(300 + 112) = Messages.jue Then
            _currentText = Messages.ªζ()
        Else
            _currentText = Messages.ªη()
        End If
        Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
        Fcc = SharedState.PLeft + 30 - Kosa.Width / 2
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentText = Messages.ªЏ()
        Fcc = SharedState.PLeft + 36
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentY = _currentY + 2.5
        ' A separator from 10 ends the first sub-group. The next sub-group has a single row, for
        ' entry 424.
        g.DrawLine(p, SharedState.PLeft + 10, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 2.5
        ' Label of the next sub-group, centred in the 10 to 25 column on this row.
        _currentText = Messages.ªА()
        Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
        Fcc = SharedState.PLeft + 17.5 - Kosa.Width / 2
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        If SharedState.EhimeSyosiki(300 + 124) = Messages.jue Then
            _currentText = Messages.ªξ()
        Else
            _currentText = Messages.ªο()
        End If
        Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
        Fcc = SharedState.PLeft + 30 - Kosa.Width / 2
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentText = Messages.ªБ()
        Fcc = SharedState.PLeft + 36
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentY = _currentY + 2.5
        g.DrawLine(p, SharedState.PLeft + 10, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 2.5
        ' This sub-group has three rows, for entries 413, 414 and 423, and each row has its own
        ' pair of mark strings.
        _currentText = Messages.ªВ()
        Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
        Fcc = SharedState.PLeft + 17.5 - Kosa.Width / 2
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        If SharedState.EhimeSyosiki(300 + 113) = Messages.jue Then
            _currentText = Messages.ªГ()
        Else
            _currentText = Messages.ªД()
        End If
        Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
        Fcc = SharedState.PLeft + 30 - Kosa.Width / 2
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentText = Messages.ªЕ()
        Fcc = SharedState.PLeft + 36
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentY = _currentY + 2.5
        g.DrawLine(p, SharedState.PLeft + 25, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 2.5
        If SharedState.EhimeSyosiki(300 + 114) = Messages.jue Then
            _currentText = Messages.ªЖ()
        Else
            _currentText = Messages.ªЗ()
        End If
        Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
        Fcc = SharedState.PLeft + 30 - Kosa.Width / 2
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentText = Messages.ªИ()
        Fcc = SharedState.PLeft + 36
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        ' A second line of item text, 3 units lower, makes this row 8 units tall instead of 5: 2.5
        ' to the first line, 3 more to the second, and 2.5 to the bottom.
        _currentY = _currentY + 3
        _currentText = Messages.ªЙ()
        Fcc = SharedState.PLeft + 36
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentY = _currentY + 2.5
        g.DrawLine(p, SharedState.PLeft + 25, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 2.5
        If SharedState.EhimeSyosiki(300 + 123) = Messages.jue Then
            _currentText = Messages.ªК()
        Else
            _currentText = Messages.ªЛ()
        End If
        Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
        Fcc = SharedState.PLeft + 30 - Kosa.Width / 2
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentText = Messages.ªМ()
        Fcc = SharedState.PLeft + 36
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        Dim kak As Single = 4
        _currentY = _currentY + 2.5
        g.DrawLine(p, SharedState.PLeft + 10, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 2.5
        ' The next sub-group label has two lines, on the centre line and 3 units below it. It
        ' reuses the Messages.ªВ text as its second line.
        _currentText = Messages.ªН()
        Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
        Fcc = SharedState.PLeft + 17.5 - Kosa.Width / 2
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentText = Messages.ªВ()
        Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
        Fcc = SharedState.PLeft + 17.5 - Kosa.Width / 2
        TextY = _currentY + 3 - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        ' This is another 8-unit row: the mark and the first text line sit on the centre line, and
        ' a second text line sits 3 below.
        If SharedState.EhimeSyosiki(300 + 116) = Messages.jue Then
            _currentText = Messages.ªО()
        Else
            _currentText = Messages.ªП()
        End If
        Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
        Fcc = SharedState.PLeft + 30 - Kosa.Width / 2
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentText = Messages.ªР()
        Fcc = SharedState.PLeft + 36
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentY = _currentY + 3
        _currentText = Messages.ªС()
        Fcc = SharedState.PLeft + 36
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentY = _currentY + 2.5
        g.DrawLine(p, SharedState.PLeft + 25, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 2.5
        ' Entry 415 is read after 416. This is the last row before the heavy separator.
        If SharedState.EhimeSyosiki(300 + 115) = Messages.jue Then
            _currentText = Messages.ªТ()
        Else
            _currentText = Messages.ªУ()
        End If
        Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
        Fcc = SharedState.PLeft + 30 - Kosa.Width / 2
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentText = Messages.ªФ()
        Fcc = SharedState.PLeft + 36
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentY = _currentY + 2.5
        ' A 0.3 line across the full width ends the first half of the second table.
        p.Width = 0.3
        g.DrawLine(p, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 2.5
        ' The second half repeats the Messages.ªЈ label in the 0 to 10 column, with a different
        ' second line.
        _currentText = Messages.ªЈ()
        Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
        Fcc = SharedState.PLeft + 5 - Kosa.Width / 2
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentText = Messages.ªЧ()
        Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
        Fcc = SharedState.PLeft + 5 - Kosa.Width / 2
        TextY = _currentY + 4 - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentText = Messages.ªЦ()
        Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
        Fcc = SharedState.PLeft + 17.5 - Kosa.Width / 2
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        ' Messages.ªА, also used for an earlier sub-group label, appears here as the second line
        ' under the label at 17.5.
        _currentText = Messages.ªА()
        Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
        Fcc = SharedState.PLeft + 17.5 - Kosa.Width / 2
        TextY = _currentY + 3 - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        If SharedState.EhimeSyosiki(300 + 118) = Messages.jue Then
            _currentText = Messages.ªΞ()
        Else
            _currentText = Messages.ªΟ()
        End If
        Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
        Fcc = SharedState.PLeft + 30 - Kosa.Width / 2
        ' The mark and its text sit 1.5 units below the centre line, so they fall midway between
        ' the two label lines drawn at +0 and +3.
        TextY = _currentY + 1.5 - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentText = Messages.qil()
        Fcc = SharedState.PLeft + 36
        TextY = _currentY + 1.5 - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        p.Width = 0.1
        ' Moving 5.5 units puts this row's bottom edge 8 units below its top. The mark, at top +
        ' 4, is then exactly at the row's midpoint.
        _currentY = _currentY + 5.5
        g.DrawLine(p, SharedState.PLeft + 10, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 2.5
        ' Starts the last sub-group: a two-line label at 17.5, followed by three 5-unit rows for
        ' entries 419, 420 and 421.
        _currentText = Messages.ªШ()
        Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
        Fcc = SharedState.PLeft + 17.5 - Kosa.Width / 2
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentText = Messages.ªЩ()
        Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
        Fcc = SharedState.PLeft + 17.5 - Kosa.Width / 2
        TextY = _currentY + 3 - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        If SharedState.EhimeSyosiki(300 + 119) = Messages.jue Then
            _currentText = Messages.ªΥ()
        Else
            _currentText = Messages.ªΦ()
        End If
        Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
        Fcc = SharedState.PLeft + 30 - Kosa.Width / 2
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentText = Messages.ªЪ()
        Fcc = SharedState.PLeft + 36
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentY = _currentY + 2.5
        g.DrawLine(p, SharedState.PLeft + 25, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 2.5
        If SharedState.EhimeSyosiki(300 + 120) = Messages.jue Then
            _currentText = Messages.ªΩ()
        Else
            _currentText = Messages.ªΪ()
        End If
        Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
        Fcc = SharedState.PLeft + 30 - Kosa.Width / 2
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentText = Messages.ªЫ()
        Fcc = SharedState.PLeft + 36
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentY = _currentY + 2.5
        g.DrawLine(p, SharedState.PLeft + 25, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 2.5
        If SharedState.EhimeSyosiki(300 + 121) = Messages.jue Then
            _currentText = Messages.ªζ()
        Else
            _currentText = Messages.ªη()
        End If
        Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
        Fcc = SharedState.PLeft + 30 - Kosa.Width / 2
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        _currentText = Messages.ªЬ()
        Fcc = SharedState.PLeft + 36
        TextY = _currentY - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Black, Fcc, TextY)
        ' Closes the second table with its outer edges from _startY, then draws hairline dividers
        ' at 10, 25 and 35 across its full height.
        p.Width = 0.3
        _currentY = _currentY + 2.5
        g.DrawLine(p, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        g.DrawLine(p, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
        g.DrawLine(p, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)
        p.Width = 0.1
        g.DrawLine(p, SharedState.PLeft + 10, _startY, SharedState.PLeft + 10, _currentY)
        g.DrawLine(p, SharedState.PLeft + 25, _startY, SharedState.PLeft + 25, _currentY)
        g.DrawLine(p, SharedState.PLeft + 35, _startY, SharedState.PLeft + 35, _currentY)
        ' Releases the font, pen, brush and string format created above. g belongs to the caller
        ' and is not disposed here.
        MyFont.Dispose()
        p.Dispose()
        pB.Dispose()
        sf.Dispose()
        ' Exit Sub keeps a successful pass from falling into the error handler below.
        Exit Sub
' On an error, whatever was already drawn stays on g. A 72-point bold message is then painted over
' it in silver, centred horizontally on x = 105 and vertically on PTop + 140, independent of
' PLeft.
subroutineError:
        Font_Size = 72
        MyFont.Dispose()
        MyFont = New Font(Messages.ә(), Font_Size, FontStyle.Bold)
        _currentText = Messages.iqx()
        Kosa = g.MeasureString(_currentText, MyFont, 5000, sf)
        ' With a measured width of 100, the message starts at 105 - 50 = 55.
        Fcc = 105.0! - Kosa.Width / 2
        TextY = SharedState.PTop + 140 - Kosa.Height / 2
        g.DrawString(_currentText, MyFont, Brushes.Silver, Fcc, TextY)
        MyFont.Dispose()
        ' Releases the same objects as the normal path; the method then ends without drawing the
        ' rest of the tables.
        p.Dispose()
        pB.Dispose()
        sf.Dispose()
    End Sub
End Class
End Namespace
