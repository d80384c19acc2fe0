' Lays out one printed page onto a Graphics surface as a stack of ruled boxes, each 160 page units
' wide and starting at a computed left margin. A vertical cursor, _currentY, walks down the page.
' For each row the code draws a horizontal rule, moves the cursor to the row's middle, centers the
' text on it, and moves on to the next rule. _startY keeps the top of the current box, so its
' vertical borders can be drawn once the bottom is known. The check box and SharedState flags
' choose the title style and an optional upper box. The body always lists eleven rows taken from
' SharedState.KanaITIRAN and SharedState.Kanamono, followed by a fixed block of message text.
Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Besides drawing on hp, this writes the page margins into SharedState.PLeft and
    ''' SharedState.PTop. It also leaves _currentY, _startY and _bottomOffset holding the last
    ''' positions used, so code that reads them afterwards sees this page's values.
    ''' </summary>
    Private Sub DrawSupplementaryPage(ByVal hp As Graphics)
        Dim Cn() As Single
        Dim mjUFG As Font
        Dim sz As Single
        ' One pen and one brush serve the whole page. The pen's width changes per section and the
        ' brush's colour changes only for the grey title band. All drawing objects are disposed at
        ' the end of the method.
        Dim mpen As New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        Dim mBrush As New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))

        ' The 600-point font is only a placeholder. Every section disposes the current font and
        ' creates its own size before measuring or drawing, so this size never reaches the page.
        sz = 600
        mjUFG = New Font(SharedState.InsatuFont, sz, FontStyle.Regular)
        Dim px, py As Single
        ' One default StringFormat is passed to every MeasureString call and is disposed together
        ' with the other drawing objects.
        Dim sf As New StringFormat
        Dim SZ2 As SizeF


        ' Only elements 1 to 4 are used: the x, y, width and height of the grey title rectangle.
        ' Element 0 stays empty.
        ReDim Cn(4)

        ' Left margin rule: an offset of 5 or less is subtracted from 30, so _leftOffset 2 gives
        ' PLeft 28 and 5 gives 25. Any larger offset, such as 8, falls back to 25. A negative
        ' offset pushes the margin past 30, for example -3 gives 33.
        If _leftOffset <= 5 Then
            SharedState.PLeft = 30 - _leftOffset
        Else
            SharedState.PLeft = 25
        End If

        ' Same rule for the top margin: _topOffset 3 gives PTop 12, 5 gives 10, and anything above
        ' 5 also gives 10.
        If _topOffset <= 5 Then
            SharedState.PTop = 15 - _topOffset
        Else
            SharedState.PTop = 10
        End If

        ' With the check box ticked, the page gets a title, a six-row two-column box and a
        ' one-line caption box before the main table. Otherwise only the title is drawn before the
        ' main table.
        If Check接合.Checked = True Then
            ' Report number 2 gets an unframed title: two horizontal rules 10 units apart, with
            ' 12-point text left-aligned 5 units in. Any other number gets the grey, framed,
            ' centered 16-point title in the Else part.
            If SharedState.HokokusyoBango = 2 Then
                mpen.Width = 0.3
                ' Both cursors start at the top margin. _startY marks where the later vertical
                ' borders of this band begin.
                _currentY = SharedState.PTop
                _startY = _currentY

                hp.DrawLine(mpen, SharedState.PLeft, _currentY, SharedState.PLeft + 160, _currentY)

                ' The placeholder font is disposed before it is replaced, so only one font object
                ' is alive at a time.
                sz = 12
                mjUFG.Dispose()
                mjUFG = New Font(SharedState.InsatuFont, sz, FontStyle.Regular)

                _currentText = Messages.isv()
                SZ2 = hp.MeasureString(_currentText, mjUFG, 5000, sf)
                px = SharedState.PLeft + 5
                ' Adding 5, half the 10-unit band, and then subtracting half the text height
                ' centers the text vertically in the band. For example, PTop 10 and a measured
                ' height of 6 put the text's top at 12.
                py = _currentY + 5 - SZ2.Height / 2
                hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

                ' The band is 10 units tall. This closing rule is the only frame in this style; no
                ' side borders are drawn.
                _currentY = _currentY + 10
                hp.DrawLine(mpen, SharedState.PLeft, _currentY, SharedState.PLeft + 160, _currentY)
            Else
                mpen.Width = 0.3
                _currentY = SharedState.PTop
                _startY = _currentY

                ' The grey rectangle is filled before any rules are drawn, so the black lines stay
                ' visible on top of it instead of being painted over.
                mBrush.Color = ColorTranslator.FromOle(RGB(208, 208, 208))
                Cn(1) = SharedState.PLeft
                Cn(2) = _currentY
                ' Width 160 and height 10 match exactly the band that the rules and side borders
                ' outline below.
                Cn(3) = 160
                Cn(4) = 10

                hp.FillRectangle(mBrush, Cn(1), Cn(2), Cn(3), Cn(4))

                hp.DrawLine(mpen, SharedState.PLeft, _currentY, SharedState.PLeft + 160, _currentY)

                sz = 16
                mjUFG.Dispose()
                mjUFG = New Font(SharedState.InsatuFont, sz, FontStyle.Regular)

                _currentText = Messages.isw()
                SZ2 = hp.MeasureString(_currentText, mjUFG, 5000, sf)
                ' Centers the text in the 160-unit band. With PLeft 25 and a measured width of 40,
                ' px = 25 + (160 - 40) / 2 = 85, so the text spans 85 to 125 around the midpoint
                ' 105.
                px = SharedState.PLeft + (160 - SZ2.Width) / 2
                py = _currentY + 5 - SZ2.Height / 2
                hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

                _currentY = _currentY + 10
                hp.DrawLine(mpen, SharedState.PLeft, _currentY, SharedState.PLeft + 160, _currentY)

                ' Side borders come only after the bottom rule, because they run from _startY down
                ' to the bottom _currentY, which is known only now.
                hp.DrawLine(mpen, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
                hp.DrawLine(mpen, SharedState.PLeft + 160, _startY, SharedState.PLeft + 160, _currentY)
            End If
            ' A 4-unit gap separates the title from the next box, whose top rule becomes the new
            ' _startY.
            _currentY = _currentY + 4
            _startY = _currentY

            hp.DrawLine(mpen, SharedState.PLeft, _currentY, SharedState.PLeft + 160, _currentY)

            ' Rows in this box are 6 units high. The cursor moves 3 to the row's middle, the text
            ' is centered on it, and the cursor moves 3 more to the next rule. For example, a rule
            ' at 40 puts the text's center at 43 and the next rule at 46.
            _currentY = _currentY + 3

            sz = 8
            mjUFG.Dispose()
            mjUFG = New Font(SharedState.InsatuFont, sz, FontStyle.Regular)

            _currentText = Messages.isx()
            ' The layout width of 2000 is far wider than the table, so short labels are measured
            ' on a single line.
            SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
            ' First-column labels are centered on PLeft + 13, the middle of the 26-unit column
            ' that the divider drawn after the last row closes off.
            px = SharedState.PLeft + 13 - SZ2.Width / 2
            py = _currentY - SZ2.Height / 2
            hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

            _currentText = Messages.isy()
            SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
            ' The first row's second text is centered on the full 160 width rather than inside the
            ' right column.
            px = SharedState.PLeft + (160 - SZ2.Width) / 2
            py = _currentY - SZ2.Height / 2
            hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

            _currentY = _currentY + 3
            hp.DrawLine(mpen, SharedState.PLeft, _currentY, SharedState.PLeft + 160, _currentY)
            _currentY = _currentY + 3

            _currentText = Messages.isz()
            SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
            px = SharedState.PLeft + 13 - SZ2.Width / 2
            py = _currentY - SZ2.Height / 2
            hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

            _currentText = Messages.ita()
            SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
            ' Right-column text starts at the fixed PLeft + 28, 2 units past the divider at +26,
            ' so it is left-aligned rather than positioned by its measured width.
            px = SharedState.PLeft + 28
            py = _currentY - SZ2.Height / 2
            hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

            _currentY = _currentY + 3
            hp.DrawLine(mpen, SharedState.PLeft, _currentY, SharedState.PLeft + 160, _currentY)
            _currentY = _currentY + 3

            _currentText = Messages.irz()
            SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
            px = SharedState.PLeft + 13 - SZ2.Width / 2
            py = _currentY - SZ2.Height / 2
            hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

            _currentText = Messages.itb()
            SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
            px = SharedState.PLeft + 28
            py = _currentY - SZ2.Height / 2
            hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

            _currentY = _currentY + 3
            hp.DrawLine(mpen, SharedState.PLeft, _currentY, SharedState.PLeft + 160, _currentY)
            _currentY = _currentY + 3

            _currentText = Messages.isa()
            SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
            px = SharedState.PLeft + 13 - SZ2.Width / 2
            py = _currentY - SZ2.Height / 2
            hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

            _currentText = Messages.itc()
            SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
            px = SharedState.PLeft + 28
            py = _currentY - SZ2.Height / 2
            hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

            _currentY = _currentY + 3
            hp.DrawLine(mpen, SharedState.PLeft, _currentY, SharedState.PLeft + 160, _currentY)
            _currentY = _currentY + 3

            _currentText = Messages.isb()
            SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
            px = SharedState.PLeft + 13 - SZ2.Width / 2
            py = _currentY - SZ2.Height / 2
            hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

            _currentText = Messages.itd()
            SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
            px = SharedState.PLeft + 28
            py = _currentY - SZ2.Height / 2
            hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

            _currentY = _currentY + 3
            hp.DrawLine(mpen, SharedState.PLeft, _currentY, SharedState.PLeft + 160, _currentY)
            _currentY = _currentY + 3

            _currentText = Messages.isc()
            SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
            px = SharedState.PLeft + 13 - SZ2.Width / 2
            py = _currentY - SZ2.Height / 2
            hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

            _currentText = Messages.ite()
            SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
            px = SharedState.PLeft + 28
            py = _currentY - SZ2.Height / 2
            hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

            _currentY = _currentY + 3
            hp.DrawLine(mpen, SharedState.PLeft, _currentY, SharedState.PLeft + 160, _currentY)

            ' The column divider and the outer borders are drawn only after the sixth row's bottom
            ' rule, spanning from this box's _startY to that rule.
            hp.DrawLine(mpen, SharedState.PLeft + 26, _startY, SharedState.PLeft + 26, _currentY)

            hp.DrawLine(mpen, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
            hp.DrawLine(mpen, SharedState.PLeft + 160, _startY, SharedState.PLeft + 160, _currentY)
            ' The caption box starts 4 units further down, and its single text row is 8 units
            ' high.
            _currentY = _currentY + 4
            _startY = _currentY

            hp.DrawLine(mpen, SharedState.PLeft, _currentY, SharedState.PLeft + 160, _currentY)

            _currentY = _currentY + 4

            sz = 8
            mjUFG.Dispose()
            mjUFG = New Font(SharedState.InsatuFont, sz, FontStyle.Regular)

            ' Calls the same ita message used in the second row's right column, this time centered
            ' across the whole width.
            _currentText = Messages.ita()
            SZ2 = hp.MeasureString(_currentText, mjUFG, 1000, sf)
            px = SharedState.PLeft + (160 - SZ2.Width) / 2
            py = _currentY - SZ2.Height / 2
            hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

            ' Only the side borders are drawn here. No closing rule follows because the main
            ' table's first rule, drawn later at this same _currentY, closes the box.
            _currentY = _currentY + 4
            hp.DrawLine(mpen, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
            hp.DrawLine(mpen, SharedState.PLeft + 160, _startY, SharedState.PLeft + 160, _currentY)

        Else
            ' Without the check box, the same two title styles are drawn. SharedState.KanaKanriCHK
            ' switches each style to an alternate message.
            If SharedState.HokokusyoBango = 2 Then
                mpen.Width = 0.3
                _currentY = SharedState.PTop
                _startY = _currentY

                hp.DrawLine(mpen, SharedState.PLeft, _currentY, SharedState.PLeft + 160, _currentY)

                sz = 12
                mjUFG.Dispose()
                mjUFG = New Font(SharedState.InsatuFont, sz, FontStyle.Regular)

                If SharedState.KanaKanriCHK Then
                    _currentText = Messages.itf()
                Else
                    _currentText = Messages.isv()
                End If
                SZ2 = hp.MeasureString(_currentText, mjUFG, 5000, sf)
                px = SharedState.PLeft + 5
                py = _currentY + 5 - SZ2.Height / 2
                hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

                _currentY = _currentY + 10

                hp.DrawLine(mpen, SharedState.PLeft, _currentY, SharedState.PLeft + 160, _currentY)
            Else
                mpen.Width = 0.3
                _currentY = SharedState.PTop
                _startY = _currentY

                mBrush.Color = ColorTranslator.FromOle(RGB(208, 208, 208))
                Cn(1) = SharedState.PLeft
                Cn(2) = _currentY
                Cn(3) = 160
                Cn(4) = 10

                hp.FillRectangle(mBrush, Cn(1), Cn(2), Cn(3), Cn(4))

                hp.DrawLine(mpen, SharedState.PLeft, _currentY, SharedState.PLeft + 160, _currentY)

                sz = 16
                mjUFG.Dispose()
                mjUFG = New Font(SharedState.InsatuFont, sz, FontStyle.Regular)

                If SharedState.KanaKanriCHK Then
                    _currentText = Messages.itg()
                Else
                    _currentText = Messages.isw()
                End If
                SZ2 = hp.MeasureString(_currentText, mjUFG, 5000, sf)
                px = SharedState.PLeft + (160 - SZ2.Width) / 2
                py = _currentY + 5 - SZ2.Height / 2
                hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

                _currentY = _currentY + 10
                hp.DrawLine(mpen, SharedState.PLeft, _currentY, SharedState.PLeft + 160, _currentY)

                hp.DrawLine(mpen, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
                hp.DrawLine(mpen, SharedState.PLeft + 160, _startY, SharedState.PLeft + 160, _currentY)
            End If

            ' A 3-unit gap follows the title. On this path the main table's top rule is therefore
            ' separate from the title box, unlike the checked path, where it doubles as the
            ' caption box's bottom.
            _currentY = _currentY + 3
        End If


        ' The main table uses a thinner 0.1 pen. _startY records the table's top for the column
        ' dividers drawn after the last data row.
        mpen.Width = 0.1
        _startY = _currentY
        hp.DrawLine(mpen, SharedState.PLeft, _currentY, SharedState.PLeft + 160, _currentY)
        ' The header row is 10 units high, and its text is centered on the middle, 5 units below
        ' the rule.
        _currentY = _currentY + 5

        sz = 8
        mjUFG.Dispose()
        mjUFG = New Font(SharedState.InsatuFont, sz, FontStyle.Regular)

        _currentText = Messages.ith()
        SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
        ' The first header is centered on PLeft + 8, the middle of the column that ends at the
        ' divider at +16.
        px = SharedState.PLeft + 8 - SZ2.Width / 2
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        ' The second and third header cells each hold two lines, placed 2 units above and below
        ' the row's middle. KanaKanriCHK chooses which pair of texts fills the second cell, which
        ' is centered on PLeft + 21, between the dividers at +16 and +26.
        If SharedState.KanaKanriCHK = True Then
            _currentText = Messages.iti()
            SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
            px = SharedState.PLeft + 21 - SZ2.Width / 2
            py = _currentY - 2 - SZ2.Height / 2
            hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

            _currentText = Messages.hyk()
            SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
            px = SharedState.PLeft + 21 - SZ2.Width / 2
            py = _currentY + 2 - SZ2.Height / 2
            hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)
        Else
            _currentText = Messages.itj()
            SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
            px = SharedState.PLeft + 21 - SZ2.Width / 2
            py = _currentY - 2 - SZ2.Height / 2
            hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

            _currentText = Messages.ids()
            SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
            px = SharedState.PLeft + 21 - SZ2.Width / 2
            py = _currentY + 2 - SZ2.Height / 2
            hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)
        End If

        _currentText = Messages.hyg()
        SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
        ' Centered on PLeft + 34, the midpoint between the dividers at +26 and +42.
        px = SharedState.PLeft + 34 - SZ2.Width / 2
        py = _currentY - 2 - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentText = Messages.itk()
        SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
        px = SharedState.PLeft + 34 - SZ2.Width / 2
        py = _currentY + 2 - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)


        _currentText = Messages.itl()
        SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
        ' The last header is centered on PLeft + 101, the middle of the wide column from +42 to
        ' +160.
        px = SharedState.PLeft + 101 - SZ2.Width / 2
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentY = _currentY + 5
        hp.DrawLine(mpen, SharedState.PLeft, _currentY, SharedState.PLeft + 160, _currentY)
        ' Eleven data rows follow, indexed 0 to 10, each 6 units high. Each row has its own fixed
        ' label at PLeft + 2, SharedState.KanaITIRAN(0, n) centered in the second column, a
        ' message right-aligned in the third, and SharedState.Kanamono(n) in the last.
        _currentY = _currentY + 3

        _currentText = Messages.hxu()
        SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
        px = SharedState.PLeft + 2
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        ' Only the first index of KanaITIRAN is used here. It must reach (0, 10), and Kanamono
        ' must reach index 10, or the later rows raise an index error.
        _currentText = CStr(SharedState.KanaITIRAN(0, 0))
        SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
        px = SharedState.PLeft + 21 - SZ2.Width / 2
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentText = Messages.idb()
        ' Left-pads the message to ten characters. Space needs a non-negative count, so each
        ' third-column message must be at most ten characters long. The right alignment itself
        ' comes from px below, not from the padding.
        _currentText = Space(10 - Len(_currentText)) & _currentText
        SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
        ' Subtracting the full measured width right-aligns the text so it ends at PLeft + 39, 3
        ' units inside the divider at +42. For example, a width of 12 with PLeft 25 gives px = 52.
        px = SharedState.PLeft + 39 - SZ2.Width
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        ' The height of the imu message sets the vertical position, not the Kanamono value that is
        ' actually drawn. Both use the same font, so the offset is the same for every row whatever
        ' the value contains.
        _currentText = Messages.imu()
        SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
        _currentText = SharedState.Kanamono(0)
        ' Values start at the fixed PLeft + 44, 2 units past the last divider. A point-based
        ' DrawString does not clip them to the table's width.
        px = SharedState.PLeft + 44
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentY = _currentY + 3
        hp.DrawLine(mpen, SharedState.PLeft, _currentY, SharedState.PLeft + 160, _currentY)
        _currentY = _currentY + 3

        _currentText = Messages.hvq()
        SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
        px = SharedState.PLeft + 2
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentText = CStr(SharedState.KanaITIRAN(0, 1))
        SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
        px = SharedState.PLeft + 21 - SZ2.Width / 2
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentText = Messages.hws()
        _currentText = Space(10 - Len(_currentText)) & _currentText
        SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
        px = SharedState.PLeft + 39 - SZ2.Width
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentText = Messages.imu()
        SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
        _currentText = SharedState.Kanamono(1)
        px = SharedState.PLeft + 44
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentY = _currentY + 3
        hp.DrawLine(mpen, SharedState.PLeft, _currentY, SharedState.PLeft + 160, _currentY)
        _currentY = _currentY + 3

        _currentText = Messages.hvo()
        SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
        px = SharedState.PLeft + 2
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentText = CStr(SharedState.KanaITIRAN(0, 2))
        SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
        px = SharedState.PLeft + 21 - SZ2.Width / 2
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentText = Messages.hwq()
        _currentText = Space(10 - Len(_currentText)) & _currentText
        SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
        px = SharedState.PLeft + 39 - SZ2.Width
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentText = Messages.imu()
        SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
        _currentText = SharedState.Kanamono(2)
        px = SharedState.PLeft + 44
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentY = _currentY + 3
        hp.DrawLine(mpen, SharedState.PLeft, _currentY, SharedState.PLeft + 160, _currentY)
        _currentY = _currentY + 3

        _currentText = Messages.hvm()
        SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
        px = SharedState.PLeft + 2
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentText = CStr(SharedState.KanaITIRAN(0, 3))
        SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
        px = SharedState.PLeft + 21 - SZ2.Width / 2
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentText = Messages.hwo()
        _currentText = Space(10 - Len(_currentText)) & _currentText
        SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
        px = SharedState.PLeft + 39 - SZ2.Width
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentText = Messages.imu()
        SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
        _currentText = SharedState.Kanamono(3)
        px = SharedState.PLeft + 44
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentY = _currentY + 3
        hp.DrawLine(mpen, SharedState.PLeft, _currentY, SharedState.PLeft + 160, _currentY)
        _currentY = _currentY + 3

        _currentText = Messages.hvk()
        SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
        px = SharedState.PLeft + 2
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentText = CStr(SharedState.KanaITIRAN(0, 4))
        SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
        px = SharedState.PLeft + 21 - SZ2.Width / 2
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentText = Messages.hwm()
        _currentText = Space(10 - Len(_currentText)) & _currentText
        SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
        px = SharedState.PLeft + 39 - SZ2.Width
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentText = Messages.imu()
        SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
        _currentText = SharedState.Kanamono(4)
        px = SharedState.PLeft + 44
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentY = _currentY + 3
        hp.DrawLine(mpen, SharedState.PLeft, _currentY, SharedState.PLeft + 160, _currentY)
        _currentY = _currentY + 3

        _currentText = Messages.hvi()
        SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
        px = SharedState.PLeft + 2
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentText = CStr(SharedState.KanaITIRAN(0, 5))
        SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
        px = SharedState.PLeft + 21 - SZ2.Width / 2
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentText = Messages.hwk()
        _currentText = Space(10 - Len(_currentText)) & _currentText
        SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
        px = SharedState.PLeft + 39 - SZ2.Width
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentText = Messages.imu()
        SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
        _currentText = SharedState.Kanamono(5)
        px = SharedState.PLeft + 44
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentY = _currentY + 3
        hp.DrawLine(mpen, SharedState.PLeft, _currentY, SharedState.PLeft + 160, _currentY)
        _currentY = _currentY + 3

        _currentText = Messages.hvg()
        SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
        px = SharedState.PLeft + 2
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentText = CStr(SharedState.KanaITIRAN(0, 6))
        SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
        px = SharedState.PLeft + 21 - SZ2.Width / 2
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentText = Messages.hwi()
        _currentText = Space(10 - Len(_currentText)) & _currentText
        SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
        px = SharedState.PLeft + 39 - SZ2.Width
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentText = Messages.imu()
        SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
        _currentText = SharedState.Kanamono(6)
        px = SharedState.PLeft + 44
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentY = _currentY + 3
        hp.DrawLine(mpen, SharedState.PLeft, _currentY, SharedState.PLeft + 160, _currentY)
        _currentY = _currentY + 3

        _currentText = Messages.hve()
        SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
        px = SharedState.PLeft + 2
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentText = CStr(SharedState.KanaITIRAN(0, 7))
        SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
        px = SharedState.PLeft + 21 - SZ2.Width / 2
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentText = Messages.hwg()
        _currentText = Space(10 - Len(_currentText)) & _currentText
        SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
        px = SharedState.PLeft + 39 - SZ2.Width
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentText = Messages.imu()
        SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
        _currentText = SharedState.Kanamono(7)
        px = SharedState.PLeft + 44
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentY = _currentY + 3
        hp.DrawLine(mpen, SharedState.PLeft, _currentY, SharedState.PLeft + 160, _currentY)
        _currentY = _currentY + 3

        _currentText = Messages.hvc()
        SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
        px = SharedState.PLeft + 2
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentText = CStr(SharedState.KanaITIRAN(0, 8))
        SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
        px = SharedState.PLeft + 21 - SZ2.Width / 2
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentText = Messages.hwe()
        _currentText = Space(10 - Len(_currentText)) & _currentText
        SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
        px = SharedState.PLeft + 39 - SZ2.Width
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentText = Messages.imu()
        SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
        _currentText = SharedState.Kanamono(8)
        px = SharedState.PLeft + 44
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentY = _currentY + 3
        hp.DrawLine(mpen, SharedState.PLeft, _currentY, SharedState.PLeft + 160, _currentY)
        _currentY = _currentY + 3

        _currentText = Messages.hva()
        SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
        px = SharedState.PLeft + 2
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentText = CStr(SharedState.KanaITIRAN(0, 9))
        SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
        px = SharedState.PLeft + 21 - SZ2.Width / 2
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentText = Messages.hwc()
        _currentText = Space(10 - Len(_currentText)) & _currentText
        SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
        px = SharedState.PLeft + 39 - SZ2.Width
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentText = Messages.imu()
        SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
        _currentText = SharedState.Kanamono(9)
        px = SharedState.PLeft + 44
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentY = _currentY + 3
        hp.DrawLine(mpen, SharedState.PLeft, _currentY, SharedState.PLeft + 160, _currentY)
        _currentY = _currentY + 3

        _currentText = Messages.hww()
        SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
        px = SharedState.PLeft + 2
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentText = CStr(SharedState.KanaITIRAN(0, 10))
        SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
        px = SharedState.PLeft + 21 - SZ2.Width / 2
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentText = Messages.hwa()
        _currentText = Space(10 - Len(_currentText)) & _currentText
        SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
        px = SharedState.PLeft + 39 - SZ2.Width
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentText = Messages.imu()
        SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
        _currentText = SharedState.Kanamono(10)
        px = SharedState.PLeft + 44
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        ' This rule closes row 10. The three dividers at +16, +26 and +42 and both outer borders
        ' then run from the header's top at _startY down to here.
        _currentY = _currentY + 3
        hp.DrawLine(mpen, SharedState.PLeft, _currentY, SharedState.PLeft + 160, _currentY)

        hp.DrawLine(mpen, SharedState.PLeft + 16, _startY, SharedState.PLeft + 16, _currentY)
        hp.DrawLine(mpen, SharedState.PLeft + 26, _startY, SharedState.PLeft + 26, _currentY)
        hp.DrawLine(mpen, SharedState.PLeft + 42, _startY, SharedState.PLeft + 42, _currentY)
        hp.DrawLine(mpen, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
        hp.DrawLine(mpen, SharedState.PLeft + 160, _startY, SharedState.PLeft + 160, _currentY)

        ' The notes section starts 4 units lower, with a heading row centered on PLeft + 80, the
        ' table's midpoint.
        _currentY = _currentY + 4
        _startY = _currentY

        hp.DrawLine(mpen, SharedState.PLeft, _currentY, SharedState.PLeft + 160, _currentY)
        _currentY = _currentY + 4

        _currentText = Messages.itm()
        SZ2 = hp.MeasureString(_currentText, mjUFG, 4000, sf)
        px = SharedState.PLeft + 80 - SZ2.Width / 2
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)
        _currentY = _currentY + 4
        ' _bottomOffset holds the rule under the heading, so the +25 divider drawn at the end
        ' starts below the heading and leaves it undivided. The outer borders still start at
        ' _startY.
        _bottomOffset = _currentY

        hp.DrawLine(mpen, SharedState.PLeft, _currentY, SharedState.PLeft + 160, _currentY)
        _currentY = _currentY + 4

        ' Note lines are 4 units apart. Each group opens with a label at PLeft + 3 and continues
        ' in the right column at PLeft + 28, and full-width rules separate the groups.
        _currentText = Messages.itn()
        SZ2 = hp.MeasureString(_currentText, mjUFG, 3000, sf)
        px = SharedState.PLeft + 3
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        ' As in the table rows, imu is measured only to obtain the text height. The ito text drawn
        ' here is never measured.
        _currentText = Messages.imu()
        SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
        _currentText = Messages.ito()
        px = SharedState.PLeft + 28
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentY = _currentY + 4

        _currentText = Messages.imu()
        SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
        _currentText = Messages.itp()
        px = SharedState.PLeft + 28
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentY = _currentY + 4
        hp.DrawLine(mpen, SharedState.PLeft, _currentY, SharedState.PLeft + 160, _currentY)
        _currentY = _currentY + 4

        _currentText = Messages.imu()
        SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
        _currentText = Messages.itq()
        px = SharedState.PLeft + 3
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        ' No new measurement is made: SZ2 still holds the imu height from just above. It centers
        ' this and the following lines of the group, all drawn in the same 8-point font.
        _currentText = Messages.itr()
        px = SharedState.PLeft + 28
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentY = _currentY + 4

        _currentText = Messages.its()
        px = SharedState.PLeft + 3
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentText = Messages.itt()
        px = SharedState.PLeft + 28
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentY = _currentY + 4

        _currentText = Messages.itu()
        px = SharedState.PLeft + 28
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentY = _currentY + 4

        ' L1HasiraCHK chooses which of two messages fills this line. The line count and spacing
        ' stay the same either way.
        If SharedState.L1HasiraCHK Then
            _currentText = Messages.itv()
        Else
            _currentText = Messages.itw()
        End If
        px = SharedState.PLeft + 28
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentY = _currentY + 4
        hp.DrawLine(mpen, SharedState.PLeft, _currentY, SharedState.PLeft + 160, _currentY)
        _currentY = _currentY + 4

        _currentText = Messages.imu()
        SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
        _currentText = Messages.itx()
        px = SharedState.PLeft + 3
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentText = Messages.ity()
        px = SharedState.PLeft + 28
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentY = _currentY + 4

        _currentText = Messages.itz()
        px = SharedState.PLeft + 28
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentY = _currentY + 4
        hp.DrawLine(mpen, SharedState.PLeft, _currentY, SharedState.PLeft + 160, _currentY)
        _currentY = _currentY + 4

        _currentText = Messages.imu()
        SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
        _currentText = Messages.iua()
        px = SharedState.PLeft + 3
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentText = Messages.iub()
        px = SharedState.PLeft + 28
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentY = _currentY + 4

        _currentText = Messages.iuc()
        px = SharedState.PLeft + 28
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentY = _currentY + 4

        ' These two lines are indented to PLeft + 38, 10 units deeper than the rest of the group.
        _currentText = Messages.iud()
        px = SharedState.PLeft + 38
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentY = _currentY + 4

        _currentText = Messages.iue()
        px = SharedState.PLeft + 38
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentY = _currentY + 4

        _currentText = Messages.iuf()
        px = SharedState.PLeft + 28
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentY = _currentY + 4
        hp.DrawLine(mpen, SharedState.PLeft, _currentY, SharedState.PLeft + 160, _currentY)
        _currentY = _currentY + 4

        _currentText = Messages.imu()
        SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
        _currentText = Messages.iug()
        px = SharedState.PLeft + 3
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentText = Messages.iuh()
        px = SharedState.PLeft + 28
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentY = _currentY + 4

        _currentText = Messages.iui()
        px = SharedState.PLeft + 28
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentY = _currentY + 4

        _currentText = Messages.iuj()
        px = SharedState.PLeft + 28
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentY = _currentY + 4
        hp.DrawLine(mpen, SharedState.PLeft, _currentY, SharedState.PLeft + 160, _currentY)

        _currentY = _currentY + 4

        _currentText = Messages.imu()
        SZ2 = hp.MeasureString(_currentText, mjUFG, 2000, sf)
        _currentText = Messages.iuk()
        px = SharedState.PLeft + 3
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentText = Messages.iul()
        px = SharedState.PLeft + 28
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentY = _currentY + 4

        _currentText = Messages.ium()
        px = SharedState.PLeft + 28
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentY = _currentY + 4

        _currentText = Messages.iun()
        px = SharedState.PLeft + 28
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentY = _currentY + 4

        _currentText = Messages.iuo()
        px = SharedState.PLeft + 28
        py = _currentY - SZ2.Height / 2
        hp.DrawString(_currentText, mjUFG, Brushes.Black, px, py)

        _currentY = _currentY + 4
        hp.DrawLine(mpen, SharedState.PLeft, _currentY, SharedState.PLeft + 160, _currentY)

        ' The closing rule above is the notes section's last line. The divider runs between the
        ' left labels and the right column below the heading, and the outer borders enclose the
        ' whole section.
        hp.DrawLine(mpen, SharedState.PLeft + 25, _bottomOffset, SharedState.PLeft + 25, _currentY)
        hp.DrawLine(mpen, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
        hp.DrawLine(mpen, SharedState.PLeft + 160, _startY, SharedState.PLeft + 160, _currentY)

        ' Disposes the last font along with the pen, brush and StringFormat. The Graphics passed
        ' in belongs to the caller and is not disposed here.
        mjUFG.Dispose()
        mpen.Dispose()
        mBrush.Dispose()
        sf.Dispose()
    End Sub

End Class
End Namespace
