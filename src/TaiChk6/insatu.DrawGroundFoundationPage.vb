' Draws one fixed-layout printed page onto the Graphics passed in. The page has a title band whose
' form depends on SharedState.HokokusyoBango, then a check table, a three-row option grid and a
' ground-type table. These are filled from check boxes and radio buttons on My.Forms.maincad and
' from SharedState.JibanSyurui. All vertical placement runs through the class-level cursor
' _currentY, which starts at SharedState.PTop and moves down by fixed steps. _startY remembers the
' top of the current table so its borders can be drawn after its rows, and _bottomOffset marks an
' inner boundary where a partial divider begins. Any runtime error jumps to a handler that
' overlays a large silver message.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes only the target Graphics. Every printed value comes from SharedState, Messages and the
    ''' controls on My.Forms.maincad, so those must hold their current values before this runs. All
    ''' coordinates are in whatever page unit g already uses, since this method never sets one, and
    ''' x positions are offsets from SharedState.PLeft across a 180-unit width.
    ''' </summary>
    Private Sub DrawGroundFoundationPage(ByVal g As Graphics)
        Dim myfont As Font, hpos As Integer, fontSize As Single
        Dim fillBrush As SolidBrush
        ' Pen and brush both start black. The pen width is switched between 0.3 for outer frame
        ' rules and 0.1 for inner dividers, and each DrawLine uses whatever width was set last, so
        ' moving a line can change its thickness.
        Dim linePen As Pen = New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        fillBrush = New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
        fontSize = 9
        ' Each later size change disposes the current font before creating the next. Only one Font
        ' is alive at a time, and the closing Dispose calls release the last one.
        myfont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
        Dim xpos As Single, ypos As Single

        ' fmt is a default StringFormat reused for every measurement, always with a 5000-wide
        ' layout box. mP is sized 0 to 4; only indexes 1 to 4 are used, as x, y, width and height
        ' of the grey title fill.
        Dim fmt As New StringFormat, mP(4) As Single

        ' From here on, any runtime error abandons the rest of the drawing and continues at hell.
        ' Whatever was already drawn stays on the page under the fallback message.
        On Error GoTo hell
        Dim mySize As SizeF
        ' A HokokusyoBango of 2 gives a plain ruled header row with two label and value pairs. Any
        ' other value gives a grey filled band with one centred title. Both branches leave
        ' _currentY exactly 10 below PTop.
        If SharedState.HokokusyoBango = 2 Then
            linePen.Width = 0.3
            _currentY = SharedState.PTop
            '-タイトル-
            _startY = _currentY
            ' Top rule of the 10-unit header row. The row's bottom rule and its dividers are drawn
            ' after the text, once _currentY has moved down.
            g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
            ' The left label is drawn at 12 point, then the font goes back to 9 point for the cell
            ' labels and values.
            fontSize = 12
            myfont.Dispose() : myfont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
            _currentText = Messages.kiz()
            mySize = g.MeasureString(_currentText, myfont, 5000, fmt)
            xpos = SharedState.PLeft + 5
            ' Centres the text on the row's midline, 5 below its top. For example, with a measured
            ' height of 4 the string's box starts at _currentY + 3.
            ypos = _currentY + 5 - mySize.Height / 2
            g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)

            fontSize = 9
            myfont.Dispose() : myfont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
            _currentText = Messages.ªΙ()
            mySize = g.MeasureString(_currentText, myfont, 5000, fmt)
            ' Centred on x = 116.5, the midpoint of the cell between the dividers at 110 and 123
            ' drawn further down. The value after it starts at 125, 2 units inside the next cell.
            xpos = SharedState.PLeft + 116.5 - mySize.Width / 2
            ypos = _currentY + 5 - mySize.Height / 2
            g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)
            _currentText = SharedState.EhimeSyosiki(454)
            mySize = g.MeasureString(_currentText, myfont, 5000, fmt)
            xpos = SharedState.PLeft + 125
            ypos = _currentY + 5 - mySize.Height / 2
            g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)
            _currentText = Messages.ªΚ()
            mySize = g.MeasureString(_currentText, myfont, 5000, fmt)
            ' Same layout as the first pair, shifted right: the label is centred on 151.5, between
            ' the dividers at 145 and 158, and its value starts at 160.
            xpos = SharedState.PLeft + 151.5 - mySize.Width / 2
            ypos = _currentY + 5 - mySize.Height / 2
            g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)
            _currentText = SharedState.EhimeSyosiki(455)
            mySize = g.MeasureString(_currentText, myfont, 5000, fmt)
            xpos = SharedState.PLeft + 160
            ypos = _currentY + 5 - mySize.Height / 2
            g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)

            '枠１
            _currentY = _currentY + 10
            g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
            ' These dividers are thin and span only the 10-unit header row, from _currentY - 10 to
            ' _currentY. The one at 180 also serves as the row's right edge.
            linePen.Width = 0.1
            g.DrawLine(linePen, SharedState.PLeft + 110, _currentY - 10, SharedState.PLeft + 110, _currentY)
            g.DrawLine(linePen, SharedState.PLeft + 123, _currentY - 10, SharedState.PLeft + 123, _currentY)
            g.DrawLine(linePen, SharedState.PLeft + 145, _currentY - 10, SharedState.PLeft + 145, _currentY)
            g.DrawLine(linePen, SharedState.PLeft + 158, _currentY - 10, SharedState.PLeft + 158, _currentY)
            g.DrawLine(linePen, SharedState.PLeft + 180, _currentY - 10, SharedState.PLeft + 180, _currentY)
        Else
            linePen.Width = 0.3
            _currentY = SharedState.PTop
            '-タイトル-枠
            _startY = _currentY
            ' The fill goes down before the frame rules so the rules stay visible on top of the
            ' grey.
            fillBrush.Color = ColorTranslator.FromOle(RGB(208, 208, 208))
            ' A 180 by 10 band starting at the page's top-left corner.
            mP(1) = SharedState.PLeft : mP(2) = _currentY : mP(3) = 180 : mP(4) = 10
            g.FillRectangle(fillBrush, mP(1), mP(2), mP(3), mP(4))
            g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
            fontSize = 16 : myfont.Dispose() : myfont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
            _currentText = Messages.kja()
            mySize = g.MeasureString(_currentText, myfont, 5000, fmt)
            ' Centres the title across the full width. For example, a 60-wide string starts at
            ' PLeft + 60.
            xpos = SharedState.PLeft + (180 - mySize.Width) / 2
            ypos = _currentY + 5 - mySize.Height / 2
            g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)

            _currentY = _currentY + 10
            '外枠
            g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
            ' The side borders run from _startY, saved at the band's top, down to the bottom rule
            ' just drawn.
            g.DrawLine(linePen, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
            g.DrawLine(linePen, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)
        End If

        _currentY = _currentY + 5
        fontSize = 10.5 : myfont.Dispose() : myfont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
        _currentText = Messages.kjb()
        mySize = g.MeasureString(_currentText, myfont, 5000, fmt)
        xpos = SharedState.PLeft : ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)

        fontSize = 9 : myfont.Dispose() : myfont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
        ' Messages.iyv is measured but never drawn. The measurement only sets mySize.Height to a
        ' 9-point line height for the note lines below, which are not measured themselves.
        _currentText = Messages.iyv()
        mySize = g.MeasureString(_currentText, myfont, 5000, fmt)

        ' Two note lines indented 5 from the left edge, the first 4 below the heading and the
        ' second 5 below that.
        _currentY = _currentY + 4
        _currentText = Messages.kjc()
        xpos = SharedState.PLeft + 5 : ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)
        _currentY = _currentY + 5
        _currentText = Messages.kjd()
        xpos = SharedState.PLeft + 5 : ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)

        '枠２
        linePen.Width = 0.3
        ' Top of the check table. _startY marks it so the outer border and the mark-column divider
        ' can be drawn down to the table's bottom after all rows.
        _currentY = _currentY + 2.5 : _startY = _currentY
        g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        ' Each row is 7 units tall: 3.5 down to the text midline, then 3.5 to the next rule.
        _currentY = _currentY + 3.5
        _currentText = Messages.kje()
        ' The item label starts at 20, right of the 15-unit mark column. Its vertical offset
        ' reuses whatever height mySize still holds from the last measurement at this font.
        xpos = SharedState.PLeft + 20 : ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)
        ' The check box chooses one of two message strings for the mark column. The same pattern
        ' repeats row by row for boxes 1 to 6, each with its own label.
        If My.Forms.maincad.PrecisionGroundCheck1.Checked = True Then
            _currentText = Messages.jzj()
        Else
            _currentText = Messages.jzk()
        End If
        mySize = g.MeasureString(_currentText, myfont, 5000, fmt)
        ' Centred on x = 7.5, the middle of the 0 to 15 mark column bounded by the divider drawn
        ' at the end of the table.
        xpos = SharedState.PLeft + 7.5 - mySize.Width / 2
        ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)

        linePen.Width = 0.1
        _currentY = _currentY + 3.5
        g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 3.5
        _currentText = Messages.kjf()
        xpos = SharedState.PLeft + 20 : ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)
        If My.Forms.maincad.PrecisionGroundCheck2.Checked = True Then
            _currentText = Messages.jzj()
        Else
            _currentText = Messages.jzk()
        End If
        mySize = g.MeasureString(_currentText, myfont, 5000, fmt)
        xpos = SharedState.PLeft + 7.5 - mySize.Width / 2
        ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)

        _currentY = _currentY + 3.5
        g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 3.5
        _currentText = Messages.kjg()
        xpos = SharedState.PLeft + 20 : ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)
        If My.Forms.maincad.PrecisionGroundCheck3.Checked = True Then
            _currentText = Messages.jzj()
        Else
            _currentText = Messages.jzk()
        End If
        mySize = g.MeasureString(_currentText, myfont, 5000, fmt)
        xpos = SharedState.PLeft + 7.5 - mySize.Width / 2
        ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)

        _currentY = _currentY + 3.5
        g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 3.5
        _currentText = Messages.kjh()
        xpos = SharedState.PLeft + 20 : ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)
        If My.Forms.maincad.PrecisionGroundCheck4.Checked = True Then
            _currentText = Messages.jzj()
        Else
            _currentText = Messages.jzk()
        End If
        mySize = g.MeasureString(_currentText, myfont, 5000, fmt)
        xpos = SharedState.PLeft + 7.5 - mySize.Width / 2
        ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)

        _currentY = _currentY + 3.5
        g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 3.5
        _currentText = Messages.kji()
        xpos = SharedState.PLeft + 20 : ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)
        If My.Forms.maincad.PrecisionGroundCheck5.Checked = True Then
            _currentText = Messages.jzj()
        Else
            _currentText = Messages.jzk()
        End If
        mySize = g.MeasureString(_currentText, myfont, 5000, fmt)
        xpos = SharedState.PLeft + 7.5 - mySize.Width / 2
        ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)
        _currentY = _currentY + 3.5
        g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 3.5
        _currentText = Messages.kjj()
        xpos = SharedState.PLeft + 20 : ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)
        If My.Forms.maincad.PrecisionGroundCheck6.Checked = True Then
            _currentText = Messages.jzj()
        Else
            _currentText = Messages.jzk()
        End If
        mySize = g.MeasureString(_currentText, myfont, 5000, fmt)
        xpos = SharedState.PLeft + 7.5 - mySize.Width / 2
        ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)

        ' _bottomOffset records the top rule of the last row, where the divider at 65 will begin.
        ' That divider splits only this row into a label part and a remarks part.
        _currentY = _currentY + 3.5 : _bottomOffset = _currentY
        g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        _currentY = _currentY + 3.5
        _currentText = Messages.khz()
        xpos = SharedState.PLeft + 20 : ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)
        ' Only when box 7 is checked does this row get the first mark and the free text from
        ' Text精密地盤所見. Otherwise it gets the alternative mark and the remarks area stays empty.
        If My.Forms.maincad.PrecisionGroundCheck7.Checked = True Then
            _currentText = Messages.jzj()
            mySize = g.MeasureString(_currentText, myfont, 5000, fmt)
            xpos = SharedState.PLeft + 7.5 - mySize.Width / 2
            ypos = _currentY - mySize.Height / 2
            g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)
            '特記
            _currentText = My.Forms.maincad.Text精密地盤所見.Text
            ' The remarks go through WrapTextToLines with _byteLimit set to 66, and the loop reads
            ' _lineCount and zero-based _lineBuffer afterwards. Capping the count at 2 keeps the
            ' printed lines inside this row, which has room for two.
            _byteLimit = 66 : WrapTextToLines()
            If _lineCount > 2 Then _lineCount = 2
            For hpos = 1 To _lineCount
                xpos = SharedState.PLeft + 67
                ' The first line sits on the row midline and the second 4 lower. Both fit because
                ' the row is 3.5 above the midline and 7.5 below it, 11 units in all.
                ypos = _currentY + 4 * (hpos - 1) - mySize.Height / 2
                g.DrawString(_lineBuffer(hpos - 1), myfont, Brushes.Black, xpos, ypos)
            Next hpos
        Else
            _currentText = Messages.jzk()
            mySize = g.MeasureString(_currentText, myfont, 5000, fmt)
            xpos = SharedState.PLeft + 7.5 - mySize.Width / 2
            ypos = _currentY - mySize.Height / 2
            g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)
        End If
        linePen.Width = 0.3
        ' The last row is 11 tall instead of 7 to hold two remark lines, and the thick rule closes
        ' the table.
        _currentY = _currentY + 7.5
        g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        '外枠
        g.DrawLine(linePen, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
        g.DrawLine(linePen, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)
        '枠
        linePen.Width = 0.1
        ' The mark-column divider runs the whole table from _startY. The one at 65 starts at
        ' _bottomOffset and so only splits the remarks row, leaving the row labels above it
        ' unbroken.
        g.DrawLine(linePen, SharedState.PLeft + 15, _startY, SharedState.PLeft + 15, _currentY)
        g.DrawLine(linePen, SharedState.PLeft + 65, _bottomOffset, SharedState.PLeft + 65, _currentY)

        _currentY = _currentY + 5
        fontSize = 10.5 : myfont.Dispose() : myfont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
        _currentText = Messages.kjk()
        mySize = g.MeasureString(_currentText, myfont, 5000, fmt)
        xpos = SharedState.PLeft : ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)

        ' As before, iyv is measured only to reset mySize.Height to the 9-point line height after
        ' the 10.5-point heading changed it.
        fontSize = 9 : myfont.Dispose() : myfont = New Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)
        _currentText = Messages.iyv()
        mySize = g.MeasureString(_currentText, myfont, 5000, fmt)

        _currentY = _currentY + 4
        _currentText = Messages.kjl()
        xpos = SharedState.PLeft + 5 : ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)
        _currentY = _currentY + 4
        _currentText = Messages.kjm()
        xpos = SharedState.PLeft + 5 : ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)

        linePen.Width = 0.3
        ' Top of the option grid, whose header is 14 tall. The first and last header texts are
        ' drawn 3.5 lower than the cursor, at the header's vertical middle. The middle header sits
        ' in the upper half, above a partial rule.
        _currentY = _currentY + 3.5 : _startY = _currentY
        g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 3.5
        _currentText = Messages.kjn()
        mySize = g.MeasureString(_currentText, myfont, 5000, fmt)
        xpos = SharedState.PLeft + 15 - mySize.Width / 2 : ypos = _currentY + 3.5 - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)
        _currentText = Messages.kjo()
        mySize = g.MeasureString(_currentText, myfont, 5000, fmt)
        ' Centred on 80, the middle of the span from 30 to 130 that covers the grid's two middle
        ' columns.
        xpos = SharedState.PLeft + 80 - mySize.Width / 2 : ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)
        _currentText = Messages.kjp()
        mySize = g.MeasureString(_currentText, myfont, 5000, fmt)
        xpos = SharedState.PLeft + 155 - mySize.Width / 2 : ypos = _currentY + 3.5 - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)

        linePen.Width = 0.1
        _currentY = _currentY + 3.5 : _bottomOffset = _currentY
        ' This thin rule covers only 30 to 130, separating kjo above from the two sub-headers
        ' below. _bottomOffset keeps its height so the divider at 80 can start here without
        ' cutting through kjo.
        g.DrawLine(linePen, SharedState.PLeft + 30, _currentY, SharedState.PLeft + 130, _currentY)
        _currentY = _currentY + 3.5
        _currentText = Messages.kjq()
        mySize = g.MeasureString(_currentText, myfont, 5000, fmt)
        ' The sub-headers are centred on 55 and 105, the middles of the 30 to 80 and 80 to 130
        ' columns.
        xpos = SharedState.PLeft + 55 - mySize.Width / 2 : ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)
        _currentText = Messages.kjr()
        mySize = g.MeasureString(_currentText, myfont, 5000, fmt)
        xpos = SharedState.PLeft + 105 - mySize.Width / 2 : ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)

        _currentY = _currentY + 3.5
        g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 3.5
        _currentText = Messages.kjs()
        mySize = g.MeasureString(_currentText, myfont, 5000, fmt)
        xpos = SharedState.PLeft + 15 - mySize.Width / 2 : ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)
        ' Each grid cell shows one of two marks chosen by a radio button, centred on x = 33, 83 or
        ' 133 just right of the dividers at 30, 80 and 130. The cell's label starts at 35, 85 or
        ' 135.
        If My.Forms.maincad.BasicGoodRadio1.Checked = True Then
            _currentText = Messages.isc()
        Else
            _currentText = Messages.jnu()
        End If
        mySize = g.MeasureString(_currentText, myfont, 5000, fmt)
        xpos = SharedState.PLeft + 33 - mySize.Width / 2 : ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)

        _currentText = Messages.kjt()
        ' The label's vertical offset reuses the mark's measured height, since the label itself is
        ' not measured.
        xpos = SharedState.PLeft + 35 : ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)

        If My.Forms.maincad.BasicGoodRadio2.Checked = True Then
            _currentText = Messages.isc()
        Else
            _currentText = Messages.jnu()
        End If
        mySize = g.MeasureString(_currentText, myfont, 5000, fmt)
        xpos = SharedState.PLeft + 83 - mySize.Width / 2 : ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)

        _currentText = Messages.kju()
        xpos = SharedState.PLeft + 85 : ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)

        If My.Forms.maincad.BasicGoodRadio3.Checked = True Then
            _currentText = Messages.isc()
        Else
            _currentText = Messages.jnu()
        End If
        mySize = g.MeasureString(_currentText, myfont, 5000, fmt)
        xpos = SharedState.PLeft + 133 - mySize.Width / 2 : ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)

        _currentText = Messages.kjv()
        xpos = SharedState.PLeft + 135 : ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)

        ' Second text line of the third cell, 4 below the first.
        _currentText = Messages.kjw()
        xpos = SharedState.PLeft + 135 : ypos = _currentY + 4 - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)

        ' The next rule comes 7.5 below the midline, so each of these rows is 11 tall and fits two
        ' text lines.
        _currentY = _currentY + 7.5
        g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 3.5
        _currentText = Messages.kjx()
        mySize = g.MeasureString(_currentText, myfont, 5000, fmt)
        xpos = SharedState.PLeft + 15 - mySize.Width / 2 : ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)
        If My.Forms.maincad.BasicSomewhatPoorRadio1.Checked = True Then
            _currentText = Messages.isc()
        Else
            _currentText = Messages.jnu()
        End If
        mySize = g.MeasureString(_currentText, myfont, 5000, fmt)
        xpos = SharedState.PLeft + 33 - mySize.Width / 2 : ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)

        _currentText = Messages.kju()
        xpos = SharedState.PLeft + 35 : ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)

        If My.Forms.maincad.BasicSomewhatPoorRadio2.Checked = True Then
            _currentText = Messages.isc()
        Else
            _currentText = Messages.jnu()
        End If
        mySize = g.MeasureString(_currentText, myfont, 5000, fmt)
        xpos = SharedState.PLeft + 83 - mySize.Width / 2 : ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)

        _currentText = Messages.kjy()
        xpos = SharedState.PLeft + 85 : ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)

        If My.Forms.maincad.BasicSomewhatPoorRadio3.Checked = True Then
            _currentText = Messages.isc()
        Else
            _currentText = Messages.jnu()
        End If
        mySize = g.MeasureString(_currentText, myfont, 5000, fmt)
        xpos = SharedState.PLeft + 133 - mySize.Width / 2 : ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)

        _currentText = Messages.kjv()
        xpos = SharedState.PLeft + 135 : ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)

        _currentText = Messages.kjw()
        xpos = SharedState.PLeft + 135 : ypos = _currentY + 4 - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)

        _currentY = _currentY + 7.5
        g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 3.5
        _currentText = Messages.kjz()
        mySize = g.MeasureString(_currentText, myfont, 5000, fmt)
        xpos = SharedState.PLeft + 15 - mySize.Width / 2 : ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)
        ' The last row is taller because its cells carry up to three text lines.
        If My.Forms.maincad.BasicVeryPoorRadio1.Checked = True Then
            _currentText = Messages.isc()
        Else
            _currentText = Messages.jnu()
        End If
        mySize = g.MeasureString(_currentText, myfont, 5000, fmt)
        xpos = SharedState.PLeft + 33 - mySize.Width / 2 : ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)
        _currentText = Messages.kju()
        xpos = SharedState.PLeft + 35 : ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)
        _currentText = Messages.kka()
        xpos = SharedState.PLeft + 35 : ypos = _currentY + 4 - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)
        If My.Forms.maincad.BasicVeryPoorRadio2.Checked = True Then
            _currentText = Messages.isc()
        Else
            _currentText = Messages.jnu()
        End If
        mySize = g.MeasureString(_currentText, myfont, 5000, fmt)
        xpos = SharedState.PLeft + 83 - mySize.Width / 2 : ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)
        _currentText = Messages.kkb()
        xpos = SharedState.PLeft + 85 : ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)
        _currentText = Messages.kkc()
        xpos = SharedState.PLeft + 85 : ypos = _currentY + 4 - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)
        ' The third cell of this row is driven by RadioFoundationVeryPoor3 rather than a control
        ' in the BasicVeryPoorRadio series used for the first two cells.
        If My.Forms.maincad.RadioFoundationVeryPoor3.Checked = True Then
            _currentText = Messages.isc()
        Else
            _currentText = Messages.jnu()
        End If
        mySize = g.MeasureString(_currentText, myfont, 5000, fmt)
        xpos = SharedState.PLeft + 133 - mySize.Width / 2 : ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)
        _currentText = Messages.kkd()
        xpos = SharedState.PLeft + 135 : ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)
        _currentText = Messages.kke()
        xpos = SharedState.PLeft + 135 : ypos = _currentY + 4 - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)
        ' A third line at +8 is the deepest text in the grid, which is why the closing step below
        ' is 11.5 rather than 7.5.
        _currentText = Messages.kkc()
        xpos = SharedState.PLeft + 135 : ypos = _currentY + 8 - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)

        linePen.Width = 0.3
        ' 11.5 below the midline puts the closing rule 15 below the row's top rule, fitting text
        ' lines at offsets 0, 4 and 8 from the midline.
        _currentY = _currentY + 11.5
        g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        '外枠
        g.DrawLine(linePen, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
        g.DrawLine(linePen, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)
        '枠
        linePen.Width = 0.1
        ' Dividers at 30 and 130 run from the grid's top. The one at 80 starts only at
        ' _bottomOffset so the spanning middle header stays whole.
        g.DrawLine(linePen, SharedState.PLeft + 30, _startY, SharedState.PLeft + 30, _currentY)
        g.DrawLine(linePen, SharedState.PLeft + 80, _bottomOffset, SharedState.PLeft + 80, _currentY)
        g.DrawLine(linePen, SharedState.PLeft + 130, _startY, SharedState.PLeft + 130, _currentY)


        ' The caption for the ground-type table is drawn 3.5 below the grid, using the height last
        ' left in mySize.
        _currentY = _currentY + 3.5
        _currentText = Messages.kkf()
        xpos = SharedState.PLeft + 5 : ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)

        _currentY = _currentY + 3.5
        linePen.Width = 0.3 : _startY = _currentY
        g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        ' The header row of this table is only 5 tall, with its three texts centred 2.5 below the
        ' top rule on x = 15, 90 and 165.
        _currentY = _currentY + 2.5
        _currentText = Messages.kkg()
        mySize = g.MeasureString(_currentText, myfont, 5000, fmt)
        xpos = SharedState.PLeft + 15 - mySize.Width / 2 : ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)
        _currentText = Messages.kkh()
        mySize = g.MeasureString(_currentText, myfont, 5000, fmt)
        xpos = SharedState.PLeft + 90 - mySize.Width / 2 : ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)
        _currentText = Messages.kki()
        mySize = g.MeasureString(_currentText, myfont, 5000, fmt)
        xpos = SharedState.PLeft + 165 - mySize.Width / 2 : ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)

        linePen.Width = 0.1
        _currentY = _currentY + 2.5
        _bottomOffset = _currentY
        g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 2.5
        _currentText = Messages.ªЋ()
        mySize = g.MeasureString(_currentText, myfont, 5000, fmt)
        xpos = SharedState.PLeft + 33 : ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)
        _currentText = Messages.kkj()
        mySize = g.MeasureString(_currentText, myfont, 5000, fmt)
        xpos = SharedState.PLeft + 165 - mySize.Width / 2 : ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)

        ' JibanSyurui chooses which group's right-hand cell gets the mark: 0 here, 1 and 2 further
        ' down. Each test stands alone, so a value outside 0 to 2 marks nothing. The mark is
        ' right-aligned to x = 156, left of the label centred on 165.
        If SharedState.JibanSyurui = 0 Then
            _currentText = Messages.isc()
            mySize = g.MeasureString(_currentText, myfont, 5000, fmt)
            xpos = SharedState.PLeft + 156 - mySize.Width : ypos = _currentY - mySize.Height / 2
            g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)
        End If

        ' A short rule from 150 to 180, 2 below the midline, closes a cell in the right-hand
        ' column. The group separators on the left stop at 150, so the right column's cells can
        ' end at heights independent of them.
        g.DrawLine(linePen, SharedState.PLeft + 150, _currentY + 2, SharedState.PLeft + 180, _currentY + 2)

        _currentY = _currentY + 3.5
        _currentText = Messages.kkk()
        mySize = g.MeasureString(_currentText, myfont, 5000, fmt)
        xpos = SharedState.PLeft + 15 - mySize.Width / 2 : ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)
        _currentText = Messages.kkl()
        mySize = g.MeasureString(_currentText, myfont, 5000, fmt)
        xpos = SharedState.PLeft + 33 : ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)

        _currentY = _currentY + 3.5
        _currentText = Messages.ªЎ()
        mySize = g.MeasureString(_currentText, myfont, 5000, fmt)
        xpos = SharedState.PLeft + 33 : ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)
        _currentY = _currentY + 3.5
        _currentText = Messages.kkm()
        mySize = g.MeasureString(_currentText, myfont, 5000, fmt)
        xpos = SharedState.PLeft + 33 : ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)

        _currentY = _currentY + 2.5
        ' Group separator spanning only the description columns, from PLeft to 150.
        g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 150, _currentY)
        _currentY = _currentY + 2.5
        _currentText = Messages.kkn()
        mySize = g.MeasureString(_currentText, myfont, 5000, fmt)
        xpos = SharedState.PLeft + 15 - mySize.Width / 2 : ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)
        _currentText = Messages.kko()
        mySize = g.MeasureString(_currentText, myfont, 5000, fmt)
        xpos = SharedState.PLeft + 33 : ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)

        _currentY = _currentY + 2.5
        g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 150, _currentY)
        _currentY = _currentY + 2.5
        _currentText = Messages.kkp()
        mySize = g.MeasureString(_currentText, myfont, 5000, fmt)
        xpos = SharedState.PLeft + 33 : ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)
        _currentText = Messages.kkq()
        mySize = g.MeasureString(_currentText, myfont, 5000, fmt)
        xpos = SharedState.PLeft + 165 - mySize.Width / 2 : ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)

        ' Mark for a JibanSyurui of 1, placed the same way as the one for 0.
        If SharedState.JibanSyurui = 1 Then
            _currentText = Messages.isc()
            mySize = g.MeasureString(_currentText, myfont, 5000, fmt)
            xpos = SharedState.PLeft + 156 - mySize.Width : ypos = _currentY - mySize.Height / 2
            g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)
        End If

        _currentY = _currentY + 3.5
        _currentText = Messages.kjx()
        mySize = g.MeasureString(_currentText, myfont, 5000, fmt)
        xpos = SharedState.PLeft + 15 - mySize.Width / 2 : ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)
        _currentText = Messages.kkr()
        mySize = g.MeasureString(_currentText, myfont, 5000, fmt)
        xpos = SharedState.PLeft + 33 : ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)

        _currentY = _currentY + 3.5
        _currentText = Messages.kks()
        mySize = g.MeasureString(_currentText, myfont, 5000, fmt)
        xpos = SharedState.PLeft + 33 : ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)

        _currentY = _currentY + 3.5
        _currentText = Messages.kkt()
        mySize = g.MeasureString(_currentText, myfont, 5000, fmt)
        xpos = SharedState.PLeft + 33 : ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)

        _currentY = _currentY + 2.5
        g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 150, _currentY)

        _currentY = _currentY + 2.5
        _currentText = Messages.kku()
        mySize = g.MeasureString(_currentText, myfont, 5000, fmt)
        xpos = SharedState.PLeft + 33 : ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)
        ' Closes the second right-hand cell, again 2 below the current midline and only between
        ' 150 and 180.
        g.DrawLine(linePen, SharedState.PLeft + 150, _currentY + 2, SharedState.PLeft + 180, _currentY + 2)
        _currentY = _currentY + 3.5
        _currentText = Messages.kjz()
        mySize = g.MeasureString(_currentText, myfont, 5000, fmt)
        xpos = SharedState.PLeft + 15 - mySize.Width / 2 : ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)
        _currentText = Messages.kkv()
        mySize = g.MeasureString(_currentText, myfont, 5000, fmt)
        xpos = SharedState.PLeft + 33 : ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)

        _currentY = _currentY + 3.5
        _currentText = Messages.kkw()
        mySize = g.MeasureString(_currentText, myfont, 5000, fmt)
        ' This label is raised 2 units above the row's midline.
        xpos = SharedState.PLeft + 165 - mySize.Width / 2 : ypos = _currentY - 2 - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)

        ' Mark for a JibanSyurui of 2, on the same midline as the text drawn next.
        If SharedState.JibanSyurui = 2 Then
            _currentText = Messages.isc()
            mySize = g.MeasureString(_currentText, myfont, 5000, fmt)
            xpos = SharedState.PLeft + 156 - mySize.Width : ypos = _currentY - mySize.Height / 2
            g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)
        End If

        _currentText = Messages.kkx()
        mySize = g.MeasureString(_currentText, myfont, 5000, fmt)
        xpos = SharedState.PLeft + 33 : ypos = _currentY - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Black, xpos, ypos)

        linePen.Width = 0.3
        _currentY = _currentY + 2.5
        ' The thick rule closes the table. The outer borders then run up to _startY, and the thin
        ' dividers at 30 and 150 split it into its three columns for the full height.
        g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        '外枠
        g.DrawLine(linePen, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
        g.DrawLine(linePen, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)
        '枠
        linePen.Width = 0.1
        g.DrawLine(linePen, SharedState.PLeft + 30, _startY, SharedState.PLeft + 30, _currentY)
        g.DrawLine(linePen, SharedState.PLeft + 150, _startY, SharedState.PLeft + 150, _currentY)

        ' The normal path releases the pen, brush, format and font, then leaves before the handler
        ' label.
        linePen.Dispose() : fillBrush.Dispose() : fmt.Dispose() : myfont.Dispose()
        Exit Sub
hell:
        ' The handler replaces the font with a 72-point bold one whose family comes from
        ' Messages.ә. It draws Messages.iqx in silver, centred at the absolute x = 105 (not offset
        ' by PLeft) and 140 below PTop, then releases the same objects as the normal path.
        fontSize = 72 : myfont.Dispose() : myfont = New Font(Messages.ә(), fontSize, FontStyle.Bold)
        _currentText = Messages.iqx()
        mySize = g.MeasureString(_currentText, myfont, 5000, fmt)
        xpos = 105 - mySize.Width / 2 : ypos = SharedState.PTop + 140 - mySize.Height / 2
        g.DrawString(_currentText, myfont, Brushes.Silver, xpos, ypos)
        linePen.Dispose() : fillBrush.Dispose() : fmt.Dispose() : myfont.Dispose()
    End Sub

End Class
End Namespace
