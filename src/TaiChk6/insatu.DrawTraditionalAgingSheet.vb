Imports StructuralCalc

Namespace TaiChk6
Partial Public Class insatu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws the whole page top-down by advancing _currentY. Every border and divider is placed
    ''' from SharedState.PLeft across a fixed 180-unit width, so widening a table means changing
    ''' every hard-coded x offset together. Any exception after the error trap jumps to exit_sub,
    ''' and nothing already drawn is undone.
    ''' </summary>
    Private Sub DrawTraditionalAgingSheet(ByVal g As Graphics)

        ' Scratch values for the grey band rectangle; FillRectangle is handed indices 1 to 4 one
        ' by one, so the array itself is never passed anywhere.
        Dim rectValues() As Single
        Dim textFont As System.Drawing.Font
        ' Counter for the wrapped remark lines, counting from 1; each remark loop turns it into a
        ' zero-based index into _lineBuffer.
        Dim lineNo As Integer
        ' Point size for the next Font built; changing it has no effect on textFont by itself,
        ' which is why every size change is followed by constructing a new Font.
        Dim fontSize As Single
        Dim fillBrush As SolidBrush

        Dim linePen As Pen
        ' One black pen serves every rule and divider on the page; only its Width changes
        ' afterwards, and each title branch sets that width before its first line.
        linePen = New Pen(ColorTranslator.FromOle(RGB(0, 0, 0)))
        ' One brush serves both grey title bands; its Color is assigned just before each
        ' FillRectangle call, so the fills do not depend on this starting colour.
        fillBrush = New SolidBrush(ColorTranslator.FromOle(RGB(0, 0, 0)))
        fontSize = 9
        ' A Font's size cannot be changed once built, so each later switch between 16, 12, 9 and 8
        ' pt disposes this object and constructs a new one in the SharedState.InsatuFont family.
        textFont = New System.Drawing.Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)

        Dim textX, textY As Single
        ' Default format passed only to MeasureString; the DrawString calls take no format, so
        ' every string is drawn with its top-left corner at (textX, textY).
        Dim strFormat As New StringFormat
        ' Holds whichever MeasureString ran last. Widths from it centre text across a cell,
        ' heights centre it on a line, and the value stays until the next measurement replaces it.
        Dim textSize As Drawing.SizeF

        ' Only indices 1 to 4 are filled, as x, y, width and height; index 0 is never used.
        ReDim rectValues(4)

        '---------------------------------------------------------------------
        '　Ｗ20Ａ
        '---------------------------------------------------------------------
        On Error GoTo exit_sub

        ' HokokusyoBango = 2 gives a plain title: 12 pt, left-aligned, between two rules with no
        ' fill and no side borders. Any other value gives a grey 10-unit band with a centred 16 pt
        ' title, boxed on all four sides.
        If SharedState.HokokusyoBango = 2 Then
            linePen.Width = 0.3
            ' _currentY restarts from SharedState.PTop here, so whatever the field held before
            ' this call has no effect on where the page begins.
            _currentY = SharedState.PTop
            _startY = _currentY
            g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

            fontSize = 12
            ' The old Font is disposed before the variable is pointed at the new one, so its
            ' handle is released here rather than left for the finalizer.
            textFont.Dispose()
            textFont = New System.Drawing.Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)

            ' The plain branch draws Messages.jzg and the boxed branch draws Messages.jzh, so the
            ' two layouts differ in heading text as well as in style.
            _currentText = Messages.jzg
            ' Only the height of this measurement is used here: the plain title is left-aligned at
            ' a fixed x, so its width plays no part.
            textSize = g.MeasureString(_currentText, textFont, 5000, strFormat)

            textX = SharedState.PLeft + 5
            ' The title band is 10 units tall, so +5 is its centre line; subtracting half the
            ' measured height centres the text on it.
            textY = _currentY + 5 - textSize.Height / 2
            ' Text is drawn with the shared Brushes.Black, not fillBrush, so changing fillBrush's
            ' colour for the band never affects text colour, and this brush is not disposed here.
            g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

            ' Steps to the band's bottom edge; with PTop at 20, for example, the two title rules
            ' sit at 20 and 30 and the title text is centred on 25.
            _currentY = _currentY + 10
            g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        Else
            linePen.Width = 0.3
            ' The boxed title starts at the same y as the plain one, and both are 10 units tall,
            ' so with the 4-unit gap either layout puts the caption box top at PTop + 14.
            _currentY = SharedState.PTop
            _startY = _currentY
            ' The fill is painted before the rules and text so they end up on top of it.
            fillBrush.Color = ColorTranslator.FromOle(RGB(208, 208, 208))
            ' The fill starts at the band's top edge and is exactly the title height, so the grey
            ' ends on the bottom rule drawn after the title text.
            rectValues(1) = SharedState.PLeft : rectValues(2) = _currentY : rectValues(3) = 180.0F : rectValues(4) = 10.0F
            g.FillRectangle(fillBrush, rectValues(1), rectValues(2), rectValues(3), rectValues(4))
            g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

            fontSize = 16
            textFont.Dispose()
            textFont = New System.Drawing.Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)

            _currentText = Messages.jzh
            ' In this branch both dimensions of the measurement are used: the width for horizontal
            ' centring and the height for vertical centring.
            textSize = g.MeasureString(_currentText, textFont, 5000, strFormat)

            ' Centres the title across the 180 width. For example, a title 60 wide starts at PLeft
            ' + 60.
            textX = SharedState.PLeft + (180 - textSize.Width) / 2
            textY = _currentY + 5 - textSize.Height / 2
            g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

            _currentY = _currentY + 10
            g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

            ' The side borders run from _startY, saved at the band's top, down to the bottom rule,
            ' so they enclose exactly the 10-unit grey fill.
            g.DrawLine(linePen, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
            g.DrawLine(linePen, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)

        End If

        ' The title changed the font size; the caption box below goes back to 9 pt.
        fontSize = 9
        ' Whichever title font was made, 12 or 16 pt, is released here before the 9 pt font is
        ' built for the caption box.
        textFont.Dispose()
        textFont = New System.Drawing.Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)

        linePen.Width = 0.3
        ' Leaves a 4-unit gap under the title. _startY marks the top of this box for the side
        ' borders drawn when it closes.
        _currentY = _currentY + 4
        _startY = _currentY
        g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        ' Steps from the top rule to the centre line of the first text line; with the box top at
        ' Y0, Messages.iqy and Messages.jzi are centred on Y0 + 5.
        _currentY = _currentY + 5

        _currentText = Messages.iqy
        ' Messages.jzi on the same line is drawn without its own measurement, so it is centred
        ' with this height as well.
        textSize = g.MeasureString(_currentText, textFont, 5000, strFormat)

        textX = SharedState.PLeft + 15
        ' Text is positioned by its centre: _currentY is the line's mid-height and half the
        ' measured height is taken off.
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        _currentText = Messages.jzi
        textX = SharedState.PLeft + 20
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        ' Lines inside a row are 4 apart, tighter than the 5-unit steps from the rules; the three
        ' lines of the first row sit at Y0 + 5, Y0 + 9 and Y0 + 13.
        _currentY = _currentY + 4

        ' This pattern repeats for every mark and option: a cell equal to Messages.hnq selects the
        ' first message, and any other value selects the second.
        If SharedState.SyvovanSyosiki(130) = Messages.hnq Then
            _currentText = Messages.jzj
        Else
            _currentText = Messages.jzk
        End If

        ' The mark is measured after the choice so its own width drives the centring; its height
        ' also centres the two text lines after it, which are not measured.
        textSize = g.MeasureString(_currentText, textFont, 5000, strFormat)

        ' Centres the mark in the 10-unit left column, whose divider is at PLeft + 10.
        textX = SharedState.PLeft + 5 - textSize.Width / 2
        textY = _currentY - textSize.Height / 2
        ' The mark is on the middle of the three lines, at Y0 + 9, which is the centre of the
        ' 18-unit first row, so it sits midway beside the three lines of text.
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        _currentText = Messages.jzl()
        textX = SharedState.PLeft + 20
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        _currentY = _currentY + 4

        _currentText = Messages.jzm
        textX = SharedState.PLeft + 20
        textY = _currentY - textSize.Height / 2
        ' Third line of the first row at Y0 + 13; the thin inner rule lands 5 further down, at Y0
        ' + 18.
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        linePen.Width = 0.1
        _currentY = _currentY + 5
        ' _bottomOffset records this inner rule so the PLeft + 120 divider starts here and spans
        ' only the second row.
        _bottomOffset = _currentY
        g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        ' Centre of the 10-unit second row, at Y0 + 23, so its single line of text and its mark
        ' sit midway between the rules.
        _currentY = _currentY + 5

        If SharedState.SyvovanSyosiki(131) = Messages.hnq Then
            _currentText = Messages.jzj
        Else
            _currentText = Messages.jzk
        End If

        ' Measured again because the mark chosen here may differ in width from the first row's
        ' mark.
        textSize = g.MeasureString(_currentText, textFont, 5000, strFormat)

        textX = SharedState.PLeft + 5 - textSize.Width / 2
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)


        ' The second row repeats the first row's horizontal layout: mark in the left column,
        ' Messages.iqz at 15 and its text from 20.
        _currentText = Messages.iqz
        textX = SharedState.PLeft + 15
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        _currentText = Messages.jzn
        textX = SharedState.PLeft + 20
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        _currentText = Messages.jzo
        ' Messages.jzo starts 5 units right of the PLeft + 120 divider, which exists only in this
        ' second row.
        textX = SharedState.PLeft + 125
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        ' The SyvovanSyosiki(53) value is printed as it stands, followed by Messages.jzp, without
        ' wrapping.
        _currentText = SharedState.SyvovanSyosiki(53) & Messages.jzp
        textX = SharedState.PLeft + 140
        textY = _currentY - textSize.Height / 2

        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        ' Outer borders use 0.3 and inner dividers 0.1. The width is switched before each group,
        ' so moving a DrawLine across a switch changes its weight.
        linePen.Width = 0.3
        ' Traced through, the box is 28 units tall: rules at Y0, Y0 + 18 and Y0 + 28, giving an
        ' 18-unit first row and a 10-unit second row.
        _currentY = _currentY + 5
        g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        g.DrawLine(linePen, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
        g.DrawLine(linePen, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)
        linePen.Width = 0.1
        ' The left column divider runs the full box height from _startY.
        g.DrawLine(linePen, SharedState.PLeft + 10, _startY, SharedState.PLeft + 10, _currentY)
        g.DrawLine(linePen, SharedState.PLeft + 120, _bottomOffset, SharedState.PLeft + 120, _currentY)




        ' Repeats the title choice from the top of the page for the next part; the extra 10 units
        ' leave a gap above it.
        If SharedState.HokokusyoBango = 2 Then
            linePen.Width = 0.3
            _currentY = _currentY + 10
            _startY = _currentY
            g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

            fontSize = 12
            textFont.Dispose()
            textFont = New System.Drawing.Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)

            _currentText = Messages.jzq
            ' Measured for its height only, since this plain title is left-aligned like the first
            ' one.
            textSize = g.MeasureString(_currentText, textFont, 5000, strFormat)

            textX = SharedState.PLeft + 5
            ' Same vertical placement as the first title: 5 down to the band's middle line, less
            ' half the text height.
            textY = _currentY + 5 - textSize.Height / 2
            g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)
            _currentY = _currentY + 10
            g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        Else
            linePen.Width = 0.3
            _currentY = _currentY + 10
            _startY = _currentY
            ' The same grey is assigned before both fills, so the two boxed title bands match.
            fillBrush.Color = ColorTranslator.FromOle(RGB(208, 208, 208))
            rectValues(1) = SharedState.PLeft : rectValues(2) = _currentY : rectValues(3) = 180.0F : rectValues(4) = 10.0F
            g.FillRectangle(fillBrush, rectValues(1), rectValues(2), rectValues(3), rectValues(4))
            g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

            fontSize = 16
            textFont.Dispose()
            textFont = New System.Drawing.Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)

            _currentText = Messages.jzr
            textSize = g.MeasureString(_currentText, textFont, 5000, strFormat)

            ' Centred like the first boxed title; a title measured wider than 180 gets a negative
            ' offset and starts left of PLeft.
            textX = SharedState.PLeft + (180 - textSize.Width) / 2
            textY = _currentY + 5 - textSize.Height / 2
            g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)
            _currentY = _currentY + 10
            g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

            g.DrawLine(linePen, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
            g.DrawLine(linePen, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)

        End If

        ' The caption after the title uses 9 pt, so the title font is replaced again before the
        ' caption is measured.
        fontSize = 9
        textFont.Dispose()
        textFont = New System.Drawing.Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)

        ' The section caption sits 7 units below the previous box and 3 units above the table top.
        _currentY = _currentY + 7
        _currentText = Messages.jzs
        ' This 9 pt measurement serves only the caption; the header is measured again at 8 pt
        ' before any table text relies on textSize.
        textSize = g.MeasureString(_currentText, textFont, 5000, strFormat)

        textX = SharedState.PLeft + 5
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)


        linePen.Width = 0.3
        _currentY = _currentY + 3
        ' _startY now marks this table's top rule; the outer sides and the dividers at 25, 50 and
        ' 65 all start from it when they are drawn at the end.
        _startY = _currentY
        g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        ' Table rows are 5 units tall. The first +2.5 reaches a row's centre line for text, and
        ' the next +2.5 reaches its bottom rule.
        _currentY = _currentY + 2.5

        ' Table bodies use 8 pt. The textSize measured here is reused for vertical centring of
        ' later cells that are not measured, which holds only while every cell uses this same
        ' font.
        fontSize = 8
        textFont.Dispose()
        textFont = New System.Drawing.Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)


        _currentText = Messages.jih
        ' Each header cell is measured on its own because its width sets its centring; the last of
        ' these, Messages.jij at 8 pt, is the height the first data row's labels are centred with.
        textSize = g.MeasureString(_currentText, textFont, 5000, strFormat)
        ' Header cells are centred in fixed columns: 0–25 at 12.5, 25–50 at 37.5, 50–65 at 57.5,
        ' and 65–180 at 122.5.
        textX = SharedState.PLeft + 12.5 - textSize.Width / 2
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        _currentText = Messages.jii
        textSize = g.MeasureString(_currentText, textFont, 5000, strFormat)
        textX = SharedState.PLeft + 37.5 - textSize.Width / 2
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        _currentText = Messages.jzt
        textSize = g.MeasureString(_currentText, textFont, 5000, strFormat)
        textX = SharedState.PLeft + 57.5 - textSize.Width / 2
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        _currentText = Messages.jij
        textSize = g.MeasureString(_currentText, textFont, 5000, strFormat)
        textX = SharedState.PLeft + 122.5 - textSize.Width / 2
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        linePen.Width = 0.1
        ' With the table top at T, the header text is centred on T + 2.5 and this header rule
        ' falls at T + 5.
        _currentY = _currentY + 2.5
        ' _bottomOffset marks the bottom of the header row, so option dividers that start here do
        ' not cut through the header text.
        _bottomOffset = _currentY
        g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        ' A 3-unit step instead of 2.5 puts the first row's text at T + 8 and its bottom rule at T
        ' + 10.5, so this row is 5.5 tall while later rows are 5.
        _currentY = _currentY + 3

        ' Labels start 3 units inside their cells, at PLeft + 3 and PLeft + 28.
        _currentText = Messages.jip
        textX = SharedState.PLeft + 3
        ' Not measured, so it is centred with the header's last measured height, which is still
        ' the 8 pt Messages.jij measurement.
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        _currentText = Messages.jiq
        textX = SharedState.PLeft + 28
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        ' In this table the marks read SyvovanSyosiki(140) to (148), one per row, and the options
        ' read (149) to (193), in the order they appear on the page.
        If SharedState.SyvovanSyosiki(140) = Messages.hnq Then
            _currentText = Messages.jzj
        Else
            _currentText = Messages.jzk
        End If

        ' The mark is measured so it can be centred at 57.5 in the 50–65 column.
        textSize = g.MeasureString(_currentText, textFont, 5000, strFormat)
        textX = SharedState.PLeft + 57.5 - textSize.Width / 2
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(149) = Messages.hnq Then
            _currentText = Messages.jzu
        Else
            _currentText = Messages.jzv
        End If

        ' Option columns are 16 wide starting at 65, with dividers at 65, 81, 97, 113, 129, 145
        ' and 161. Each text starts 1 unit right of its divider. A row with fewer options uses
        ' wider cells, and the dividers in its way are stopped above it.
        textX = SharedState.PLeft + 66
        textY = _currentY - textSize.Height / 2
        ' Options are not measured: they are left-aligned at a fixed x, and their vertical
        ' centring reuses the mark's 8 pt measurement from this row.
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(150) = Messages.hnq Then
            _currentText = Messages.jzw
        Else
            _currentText = Messages.jzx
        End If

        textX = SharedState.PLeft + 82
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(151) = Messages.hnq Then
            _currentText = Messages.jzy
        Else
            _currentText = Messages.jzz
        End If

        textX = SharedState.PLeft + 98
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)


        If SharedState.SyvovanSyosiki(152) = Messages.hnq Then
            _currentText = Messages.kaa
        Else
            _currentText = Messages.kab
        End If

        textX = SharedState.PLeft + 114
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)


        If SharedState.SyvovanSyosiki(153) = Messages.hnq Then
            _currentText = Messages.kac
        Else
            _currentText = Messages.kad
        End If

        textX = SharedState.PLeft + 130
        textY = _currentY - textSize.Height / 2
        ' This row fills five option cells, 66 to 130; the cells from 145 and from 161 stay empty,
        ' though both dividers cross this row.
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        _currentY = _currentY + 2.5
        ' The rule starts at PLeft + 25 so the first column has no rule here and its label spans
        ' these rows until a full-width rule closes the group.
        g.DrawLine(linePen, SharedState.PLeft + 25, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 2.5

        _currentText = Messages.jis
        textX = SharedState.PLeft + 28
        textY = _currentY - textSize.Height / 2
        ' Only the second column gets a label on this row; the first column belongs to the
        ' Messages.jip cell merged from the row above.
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)


        If SharedState.SyvovanSyosiki(141) = Messages.hnq Then
            _currentText = Messages.jzj
        Else
            _currentText = Messages.jzk
        End If

        textSize = g.MeasureString(_currentText, textFont, 5000, strFormat)
        textX = SharedState.PLeft + 57.5 - textSize.Width / 2
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)


        If SharedState.SyvovanSyosiki(154) = Messages.hnq Then
            _currentText = Messages.kae
        Else
            _currentText = Messages.kaf
        End If

        textX = SharedState.PLeft + 66
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)


        If SharedState.SyvovanSyosiki(155) = Messages.hnq Then
            _currentText = Messages.kag
        Else
            _currentText = Messages.kah
        End If

        textX = SharedState.PLeft + 82
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)


        If SharedState.SyvovanSyosiki(156) = Messages.hnq Then
            _currentText = Messages.kaa
        Else
            _currentText = Messages.kab
        End If

        textX = SharedState.PLeft + 98
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(157) = Messages.hnq Then
            _currentText = Messages.kai
        Else
            _currentText = Messages.kaj
        End If

        textX = SharedState.PLeft + 114
        textY = _currentY - textSize.Height / 2
        ' Four options in this row, at 66, 82, 98 and 114; the cells from 129 rightward stay
        ' empty.
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        _currentY = _currentY + 2.5
        ' This full-width rule closes the group that began with Messages.jip, including its merged
        ' first cell.
        g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 2.5

        _currentText = Messages.jiu
        textX = SharedState.PLeft + 3
        textY = _currentY - textSize.Height / 2
        ' Messages.jiu opens a two-row group; the rule under its first row starts at 25, so this
        ' label's cell spans both rows.
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        _currentText = Messages.jiv
        textX = SharedState.PLeft + 28
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)


        If SharedState.SyvovanSyosiki(142) = Messages.hnq Then
            _currentText = Messages.jzj
        Else
            _currentText = Messages.jzk
        End If

        textSize = g.MeasureString(_currentText, textFont, 5000, strFormat)
        textX = SharedState.PLeft + 57.5 - textSize.Width / 2
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(158) = Messages.hnq Then
            _currentText = Messages.jzu
        Else
            _currentText = Messages.jzv
        End If
        textX = SharedState.PLeft + 66
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)


        If SharedState.SyvovanSyosiki(159) = Messages.hnq Then
            _currentText = Messages.jzw
        Else
            _currentText = Messages.jzx
        End If

        textX = SharedState.PLeft + 82
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)


        If SharedState.SyvovanSyosiki(160) = Messages.hnq Then
            _currentText = Messages.kae
        Else
            _currentText = Messages.kaf
        End If

        textX = SharedState.PLeft + 98
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(161) = Messages.hnq Then
            _currentText = Messages.kaa
        Else
            _currentText = Messages.kab
        End If

        textX = SharedState.PLeft + 114
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(162) = Messages.hnq Then
            _currentText = Messages.kai
        Else
            _currentText = Messages.kaj
        End If


        textX = SharedState.PLeft + 130
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        _currentY = _currentY + 2.5
        ' Starts at 25 to keep the Messages.jiu cell merged across its two rows.
        g.DrawLine(linePen, SharedState.PLeft + 25, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 2.5

        _currentText = Messages.jiw
        textX = SharedState.PLeft + 28
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)


        If SharedState.SyvovanSyosiki(143) = Messages.hnq Then
            _currentText = Messages.jzj
        Else
            _currentText = Messages.jzk
        End If

        textSize = g.MeasureString(_currentText, textFont, 5000, strFormat)
        textX = SharedState.PLeft + 57.5 - textSize.Width / 2
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(163) = Messages.hnq Then
            _currentText = Messages.jzu
        Else
            _currentText = Messages.jzv
        End If
        textX = SharedState.PLeft + 66
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)


        If SharedState.SyvovanSyosiki(164) = Messages.hnq Then
            _currentText = Messages.jzw
        Else
            _currentText = Messages.jzx
        End If

        textX = SharedState.PLeft + 82
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)


        If SharedState.SyvovanSyosiki(165) = Messages.hnq Then
            _currentText = Messages.kae
        Else
            _currentText = Messages.kaf
        End If

        textX = SharedState.PLeft + 98
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)


        If SharedState.SyvovanSyosiki(166) = Messages.hnq Then
            _currentText = Messages.kaa
        Else
            _currentText = Messages.kab
        End If

        textX = SharedState.PLeft + 114
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)


        If SharedState.SyvovanSyosiki(167) = Messages.hnq Then
            _currentText = Messages.kai
        Else
            _currentText = Messages.kaj
        End If

        textX = SharedState.PLeft + 130
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        _currentY = _currentY + 2.5
        ' A full-width rule: the Messages.jiu group ends after two rows, and the next group starts
        ' a new first-column cell.
        g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 2.5

        _currentText = Messages.jix
        textX = SharedState.PLeft + 3
        textY = _currentY - textSize.Height / 2
        ' Messages.jix opens the largest group of this table, four rows labelled Messages.jiy,
        ' Messages.jjb, Messages.jjd and Messages.jjg, all sharing this first-column cell.
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        _currentText = Messages.jiy
        textX = SharedState.PLeft + 28
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(144) = Messages.hnq Then
            _currentText = Messages.jzj
        Else
            _currentText = Messages.jzk
        End If

        textSize = g.MeasureString(_currentText, textFont, 5000, strFormat)

        textX = SharedState.PLeft + 57.5 - textSize.Width / 2
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(168) = Messages.hnq Then
            _currentText = Messages.kak
        Else
            _currentText = Messages.kal
        End If


        textX = SharedState.PLeft + 66
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(169) = Messages.hnq Then
            _currentText = Messages.kam
        Else
            _currentText = Messages.kan
        End If

        textX = SharedState.PLeft + 82
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(170) = Messages.hnq Then
            _currentText = Messages.kae
        Else
            _currentText = Messages.kaf
        End If

        textX = SharedState.PLeft + 98
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(171) = Messages.hnq Then
            _currentText = Messages.kao
        Else
            _currentText = Messages.kap
        End If

        textX = SharedState.PLeft + 114
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(172) = Messages.hnq Then
            _currentText = Messages.kaa
        Else
            _currentText = Messages.kab
        End If

        textX = SharedState.PLeft + 130
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)


        If SharedState.SyvovanSyosiki(173) = Messages.hnq Then
            _currentText = Messages.kaq
        Else
            _currentText = Messages.kar
        End If

        textX = SharedState.PLeft + 146
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        _currentY = _currentY + 2.5
        g.DrawLine(linePen, SharedState.PLeft + 25, _currentY, SharedState.PLeft + 180, _currentY)
        ' Only the row above uses the column at 146, so this divider runs from the header down to
        ' that row and no further.
        g.DrawLine(linePen, SharedState.PLeft + 145, _bottomOffset, SharedState.PLeft + 145, _currentY)

        _currentY = _currentY + 2.5

        _currentText = Messages.jjb
        textX = SharedState.PLeft + 28
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(145) = Messages.hnq Then
            _currentText = Messages.jzj
        Else
            _currentText = Messages.jzk
        End If


        textSize = g.MeasureString(_currentText, textFont, 5000, strFormat)

        textX = SharedState.PLeft + 57.5 - textSize.Width / 2
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)


        If SharedState.SyvovanSyosiki(174) = Messages.hnq Then
            _currentText = Messages.kam
        Else
            _currentText = Messages.kan
        End If

        textX = SharedState.PLeft + 66
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(175) = Messages.hnq Then
            _currentText = Messages.kae
        Else
            _currentText = Messages.kaf
        End If

        textX = SharedState.PLeft + 82
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(176) = Messages.hnq Then
            _currentText = Messages.kaa
        Else
            _currentText = Messages.kab
        End If

        textX = SharedState.PLeft + 98
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(177) = Messages.hnq Then
            _currentText = Messages.kai
        Else
            _currentText = Messages.kaj
        End If

        textX = SharedState.PLeft + 114
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)


        If SharedState.SyvovanSyosiki(178) = Messages.hnq Then
            _currentText = Messages.kas
        Else
            _currentText = Messages.kat
        End If


        textX = SharedState.PLeft + 130
        textY = _currentY - textSize.Height / 2
        ' Last option of this row; no 145 divider crosses this row, so the cell that starts at 129
        ' runs on to the 161 divider.
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        _currentY = _currentY + 2.5
        ' _blockStartY remembers where the next row starts, so a divider drawn later can cover
        ' only the rows from here down.
        _blockStartY = _currentY
        g.DrawLine(linePen, SharedState.PLeft + 25, _currentY, SharedState.PLeft + 180, _currentY)

        _currentY = _currentY + 2.5

        _currentText = Messages.jjd
        textX = SharedState.PLeft + 28
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(146) = Messages.hnq Then
            _currentText = Messages.jzj
        Else
            _currentText = Messages.jzk
        End If

        textSize = g.MeasureString(_currentText, textFont, 5000, strFormat)

        textX = SharedState.PLeft + 57.5 - textSize.Width / 2
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(179) = Messages.hnq Then
            _currentText = Messages.jzu
        Else
            _currentText = Messages.jzv
        End If

        textX = SharedState.PLeft + 66
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(180) = Messages.hnq Then
            _currentText = Messages.jzw
        Else
            _currentText = Messages.jzx
        End If

        textX = SharedState.PLeft + 82
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(181) = Messages.hnq Then
            _currentText = Messages.jzy
        Else
            _currentText = Messages.jzz
        End If

        textX = SharedState.PLeft + 98
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(182) = Messages.hnq Then
            _currentText = Messages.kaa
        Else
            _currentText = Messages.kab
        End If

        textX = SharedState.PLeft + 114
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(183) = Messages.hnq Then
            _currentText = Messages.kac
        Else
            _currentText = Messages.kad
        End If

        textX = SharedState.PLeft + 130
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(184) = Messages.hnq Then
            _currentText = Messages.kau
        Else
            _currentText = Messages.kav
        End If

        textX = SharedState.PLeft + 146
        textY = _currentY - textSize.Height / 2
        ' This row is the widest, filling all seven option cells from 66 to 162.
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(185) = Messages.hnq Then
            _currentText = Messages.kas
        Else
            _currentText = Messages.kat
        End If

        textX = SharedState.PLeft + 162
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        _currentY = _currentY + 2.5
        g.DrawLine(linePen, SharedState.PLeft + 25, _currentY, SharedState.PLeft + 180, _currentY)
        ' The next row has an option starting at 82 that runs past 97, so the 97 divider stops
        ' here and is drawn again only over the last row.
        g.DrawLine(linePen, SharedState.PLeft + 97, _bottomOffset, SharedState.PLeft + 97, _currentY)

        _currentY = _currentY + 2.5

        _currentText = Messages.jjg
        textX = SharedState.PLeft + 28
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(147) = Messages.hnq Then
            _currentText = Messages.jzj
        Else
            _currentText = Messages.jzk
        End If

        textSize = g.MeasureString(_currentText, textFont, 5000, strFormat)

        textX = SharedState.PLeft + 57.5 - textSize.Width / 2
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(186) = Messages.hnq Then
            _currentText = Messages.kam
        Else
            _currentText = Messages.kan
        End If


        textX = SharedState.PLeft + 66
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(187) = Messages.hnq Then
            _currentText = Messages.kaw
        Else
            _currentText = Messages.kax
        End If

        textX = SharedState.PLeft + 82
        textY = _currentY - textSize.Height / 2
        ' With the 97 divider stopped above this row, this cell spans 81 to 113, twice the usual
        ' 16-unit width.
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(188) = Messages.hnq Then
            _currentText = Messages.kay
        Else
            _currentText = Messages.kaz
        End If

        textX = SharedState.PLeft + 114
        textY = _currentY - textSize.Height / 2
        ' The last option here starts at 114; the cells from 129 on are not written in this row.
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        _currentY = _currentY + 2.5
        ' Full width, closing the four-row Messages.jix group before the merged-cell divider is
        ' drawn.
        g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        ' The merged first-column divider is drawn once the group has closed, because its length
        ' is known only now; it starts at the table top, so it also divides the header.
        g.DrawLine(linePen, SharedState.PLeft + 25, _startY, SharedState.PLeft + 25, _currentY)


        _currentY = _currentY + 2.5

        _currentText = Messages.jji
        textX = SharedState.PLeft + 3
        textY = _currentY - textSize.Height / 2
        ' Messages.jji forms a single-row group; the 25 divider ended at the rule above, so its
        ' cell runs from PLeft to the 50 divider and no second-column label is drawn.
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(148) = Messages.hnq Then
            _currentText = Messages.jzj
        Else
            _currentText = Messages.jzk
        End If

        textSize = g.MeasureString(_currentText, textFont, 5000, strFormat)

        textX = SharedState.PLeft + 57.5 - textSize.Width / 2
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(189) = Messages.hnq Then
            _currentText = Messages.kak
        Else
            _currentText = Messages.kal
        End If

        textX = SharedState.PLeft + 66
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(190) = Messages.hnq Then
            _currentText = Messages.kam
        Else
            _currentText = Messages.kan
        End If

        textX = SharedState.PLeft + 82
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(191) = Messages.hnq Then
            _currentText = Messages.kaq
        Else
            _currentText = Messages.kar
        End If

        textX = SharedState.PLeft + 98
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(192) = Messages.hnq Then
            _currentText = Messages.kba
        Else
            _currentText = Messages.kbb
        End If

        textX = SharedState.PLeft + 114
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(193) = Messages.hnq Then
            _currentText = Messages.kbc
        Else
            _currentText = Messages.kbd
        End If

        textX = SharedState.PLeft + 130
        textY = _currentY - textSize.Height / 2
        ' Five options, 66 to 130, on the last option row before the remarks row.
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        ' Bottom rule of the last option row; the remarks row below stays inside the same outer
        ' border.
        _currentY = _currentY + 2.5
        g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        ' Column dividers are drawn after all rows because each starts at a different recorded y,
        ' depending on which rows use that column. Drawing them earlier would need those starting
        ' points before they are known.
        g.DrawLine(linePen, SharedState.PLeft + 65, _startY, SharedState.PLeft + 65, _currentY)
        ' The 81, 113, 129 and 161 dividers start at the header rule and run down through every
        ' data row of this table.
        g.DrawLine(linePen, SharedState.PLeft + 81, _bottomOffset, SharedState.PLeft + 81, _currentY)
        ' Covers only the row just drawn, since one row is 5 units tall.
        g.DrawLine(linePen, SharedState.PLeft + 97, _currentY - 5, SharedState.PLeft + 97, _currentY)
        g.DrawLine(linePen, SharedState.PLeft + 113, _bottomOffset, SharedState.PLeft + 113, _currentY)
        g.DrawLine(linePen, SharedState.PLeft + 129, _bottomOffset, SharedState.PLeft + 129, _currentY)
        ' Starts at _blockStartY, so this divider spans only the rows from the Messages.jjd row
        ' down.
        g.DrawLine(linePen, SharedState.PLeft + 145, _blockStartY, SharedState.PLeft + 145, _currentY)
        g.DrawLine(linePen, SharedState.PLeft + 161, _bottomOffset, SharedState.PLeft + 161, _currentY)

        ' Enters the remarks row: with its top rule at R, the first label and the first remark
        ' line are centred on R + 3.
        _currentY = _currentY + 3

        _currentText = Messages.kbe
        textX = SharedState.PLeft + 3
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        _currentText = Messages.kbf
        textX = SharedState.PLeft + 3
        ' Messages.kbf is centred 4 below Messages.kbe, the same offset as the second wrapped
        ' remark line, so the two stay level.
        textY = _currentY + 4 - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        ' The first table's remarks come from SyvovanSyosiki(60); this is the only text on the
        ' page that is wrapped, every other cell being a single draw.
        _currentText = SharedState.SyvovanSyosiki(60)
        ' WrapTextToLines works from _currentText and _byteLimit and leaves its result in
        ' _lineCount and _lineBuffer, so both inputs must be set just before each call. The same
        ' limit of 84 is used for every remarks cell, which starts at PLeft + 51 and runs to the
        ' right border.
        _byteLimit = 84
        WrapTextToLines()
        ' Lines past the third are dropped rather than drawn; the row stays the same height
        ' however long the text is.
        If _lineCount > 3 Then
            _lineCount = 3
        End If

        ' If WrapTextToLines leaves _lineCount at 0, the loop body does not run and the remarks
        ' cell stays blank.
        For lineNo = 1 To _lineCount
            ' Remark lines start 1 unit right of the 50 divider, the same 1-unit inset used for
            ' the option cells.
            textX = SharedState.PLeft + 51
            ' Line n is centred 4 × (n − 1) below the first; for example, the third line sits 8
            ' units down.
            textY = (_currentY + (4 * (lineNo - 1))) - textSize.Height / 2
            ' lineNo counts from 1 while _lineBuffer is read from 0, so the first line comes from
            ' _lineBuffer(0).
            g.DrawString(_lineBuffer(lineNo - 1), textFont, Brushes.Black, textX, textY)
        Next lineNo

        linePen.Width = 0.3

        ' With the 3 added before the text, the remarks row is 14 units tall, leaving room under
        ' the third line at +8.
        _currentY = _currentY + 11
        g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        ' The outer sides run from the table's top rule at _startY, so one pair of lines borders
        ' the header, every row and the remarks.
        g.DrawLine(linePen, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
        g.DrawLine(linePen, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)
        linePen.Width = 0.1
        ' Separates the remarks label from the wrapped text and, starting at _startY, also crosses
        ' the header row.
        g.DrawLine(linePen, SharedState.PLeft + 50, _startY, SharedState.PLeft + 50, _currentY)



        ' This second table repeats the layout above. Marks come from SyvovanSyosiki(194) to
        ' (198), options from (199) to (222), and remarks from (61).
        fontSize = 9
        textFont.Dispose()
        textFont = New System.Drawing.Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)

        ' The second caption sits 7 below the first table's bottom rule, the same spacing the
        ' first caption had below the title.
        _currentY = _currentY + 7
        _currentText = Messages.kbg
        textSize = g.MeasureString(_currentText, textFont, 5000, strFormat)
        textX = SharedState.PLeft + 5
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)
        ' Released right after the caption; nothing is drawn before the 8 pt font is created, so
        ' the disposed font is never used in between.
        textFont.Dispose()


        linePen.Width = 0.3
        _currentY = _currentY + 3
        _startY = _currentY
        g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 2.5

        fontSize = 8
        textFont = New System.Drawing.Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)


        _currentText = Messages.jih
        ' Re-measuring matters here: textSize still holds the 9 pt caption's size, and the
        ' unmeasured labels below take their height from whichever measurement came last.
        textSize = g.MeasureString(_currentText, textFont, 5000, strFormat)
        textX = SharedState.PLeft + 12.5 - textSize.Width / 2
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        _currentText = Messages.jii
        textSize = g.MeasureString(_currentText, textFont, 5000, strFormat)
        textX = SharedState.PLeft + 37.5 - textSize.Width / 2
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        _currentText = Messages.jzt
        textSize = g.MeasureString(_currentText, textFont, 5000, strFormat)
        textX = SharedState.PLeft + 57.5 - textSize.Width / 2
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        _currentText = Messages.jij
        textSize = g.MeasureString(_currentText, textFont, 5000, strFormat)
        textX = SharedState.PLeft + 122.5 - textSize.Width / 2
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        linePen.Width = 0.1
        _currentY = _currentY + 2.5
        ' _bottomOffset is overwritten for this table; every divider of the first table that read
        ' it has already been drawn.
        _bottomOffset = _currentY
        g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        ' The same 3-unit step as in the first table, so this table's first row is again 5.5 tall.
        _currentY = _currentY + 3

        _currentText = Messages.jjp
        textX = SharedState.PLeft + 3
        textY = _currentY - textSize.Height / 2
        ' Messages.jjp opens a four-row group, rows Messages.jiy to Messages.jjq; the rules
        ' between those rows start at 25, so this cell stays merged.
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        _currentText = Messages.jiy
        textX = SharedState.PLeft + 28
        textY = _currentY - textSize.Height / 2
        ' Messages.jiy is reused here; in the first table it labelled the first row of the
        ' Messages.jix group.
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(194) = Messages.hnq Then
            _currentText = Messages.jzj
        Else
            _currentText = Messages.jzk
        End If

        textSize = g.MeasureString(_currentText, textFont, 5000, strFormat)
        textX = SharedState.PLeft + 57.5 - textSize.Width / 2
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(199) = Messages.hnq Then
            _currentText = Messages.kak
        Else
            _currentText = Messages.kal
        End If

        textX = SharedState.PLeft + 66
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(200) = Messages.hnq Then
            _currentText = Messages.kam
        Else
            _currentText = Messages.kan
        End If

        textX = SharedState.PLeft + 82
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(201) = Messages.hnq Then
            _currentText = Messages.kae
        Else
            _currentText = Messages.kaf
        End If

        textX = SharedState.PLeft + 98
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(202) = Messages.hnq Then
            _currentText = Messages.kao
        Else
            _currentText = Messages.kap
        End If

        textX = SharedState.PLeft + 114
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(203) = Messages.hnq Then
            _currentText = Messages.kaa
        Else
            _currentText = Messages.kab
        End If

        textX = SharedState.PLeft + 130
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)


        If SharedState.SyvovanSyosiki(204) = Messages.hnq Then
            _currentText = Messages.kaq
        Else
            _currentText = Messages.kar
        End If

        textX = SharedState.PLeft + 146
        textY = _currentY - textSize.Height / 2
        ' Seven options, 66 to 146; the cell from 161 is left empty in this row.
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        _currentY = _currentY + 2.5
        g.DrawLine(linePen, SharedState.PLeft + 25, _currentY, SharedState.PLeft + 180, _currentY)
        ' As in the first table, the 145 divider covers only the header and the one row that uses
        ' that column.
        g.DrawLine(linePen, SharedState.PLeft + 145, _bottomOffset, SharedState.PLeft + 145, _currentY)

        _currentY = _currentY + 2.5

        _currentText = Messages.jjb
        textX = SharedState.PLeft + 28
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(195) = Messages.hnq Then
            _currentText = Messages.jzj
        Else
            _currentText = Messages.jzk
        End If


        textSize = g.MeasureString(_currentText, textFont, 5000, strFormat)

        textX = SharedState.PLeft + 57.5 - textSize.Width / 2
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)


        If SharedState.SyvovanSyosiki(205) = Messages.hnq Then
            _currentText = Messages.kam
        Else
            _currentText = Messages.kan
        End If

        textX = SharedState.PLeft + 66
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(206) = Messages.hnq Then
            _currentText = Messages.kae
        Else
            _currentText = Messages.kaf
        End If

        textX = SharedState.PLeft + 82
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(207) = Messages.hnq Then
            _currentText = Messages.kaa
        Else
            _currentText = Messages.kab
        End If

        textX = SharedState.PLeft + 98
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(208) = Messages.hnq Then
            _currentText = Messages.kai
        Else
            _currentText = Messages.kaj
        End If

        textX = SharedState.PLeft + 114
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)


        If SharedState.SyvovanSyosiki(209) = Messages.hnq Then
            _currentText = Messages.kas
        Else
            _currentText = Messages.kat
        End If

        textX = SharedState.PLeft + 130
        textY = _currentY - textSize.Height / 2
        ' Six options ending at 130; with no 145 divider across this row, that last cell runs on
        ' to the 161 divider.
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        _currentY = _currentY + 2.5
        ' Records the start of the Messages.jjd row for the 145 divider drawn when the group
        ' closes.
        _blockStartY = _currentY
        g.DrawLine(linePen, SharedState.PLeft + 25, _currentY, SharedState.PLeft + 180, _currentY)

        _currentY = _currentY + 2.5

        _currentText = Messages.jjd
        textX = SharedState.PLeft + 28
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(196) = Messages.hnq Then
            _currentText = Messages.jzj
        Else
            _currentText = Messages.jzk
        End If

        textSize = g.MeasureString(_currentText, textFont, 5000, strFormat)

        textX = SharedState.PLeft + 57.5 - textSize.Width / 2
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(210) = Messages.hnq Then
            _currentText = Messages.jzu
        Else
            _currentText = Messages.jzv
        End If


        textX = SharedState.PLeft + 66
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(211) = Messages.hnq Then
            _currentText = Messages.jzw
        Else
            _currentText = Messages.jzx
        End If

        textX = SharedState.PLeft + 82
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(212) = Messages.hnq Then
            _currentText = Messages.jzy
        Else
            _currentText = Messages.jzz
        End If

        textX = SharedState.PLeft + 98
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(213) = Messages.hnq Then
            _currentText = Messages.kaa
        Else
            _currentText = Messages.kab
        End If

        textX = SharedState.PLeft + 114
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(214) = Messages.hnq Then
            _currentText = Messages.kac
        Else
            _currentText = Messages.kad
        End If

        textX = SharedState.PLeft + 130
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(215) = Messages.hnq Then
            _currentText = Messages.kau
        Else
            _currentText = Messages.kav
        End If

        textX = SharedState.PLeft + 146
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(216) = Messages.hnq Then
            _currentText = Messages.kas
        Else
            _currentText = Messages.kat
        End If

        textX = SharedState.PLeft + 162
        textY = _currentY - textSize.Height / 2
        ' Eight cells, 66 to 162, the most of any row in this table.
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        _currentY = _currentY + 2.5
        g.DrawLine(linePen, SharedState.PLeft + 25, _currentY, SharedState.PLeft + 180, _currentY)
        ' The next row's options start at 66 and 146 and run past 81, 97 and 161, so those
        ' dividers stop here.
        g.DrawLine(linePen, SharedState.PLeft + 81, _bottomOffset, SharedState.PLeft + 81, _currentY)
        g.DrawLine(linePen, SharedState.PLeft + 97, _bottomOffset, SharedState.PLeft + 97, _currentY)
        g.DrawLine(linePen, SharedState.PLeft + 161, _bottomOffset, SharedState.PLeft + 161, _currentY)

        _currentY = _currentY + 2.5

        _currentText = Messages.jjq
        textX = SharedState.PLeft + 28
        textY = _currentY - textSize.Height / 2
        ' Messages.jjq is the last row of the Messages.jjp group; the full-width rule under it
        ' ends the merged cell.
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(197) = Messages.hnq Then
            _currentText = Messages.jzj
        Else
            _currentText = Messages.jzk
        End If

        textSize = g.MeasureString(_currentText, textFont, 5000, strFormat)

        textX = SharedState.PLeft + 57.5 - textSize.Width / 2
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(217) = Messages.hnq Then
            _currentText = Messages.ªª
        Else
            _currentText = Messages.kbh
        End If


        textX = SharedState.PLeft + 66
        textY = _currentY - textSize.Height / 2
        ' With the 81 and 97 dividers stopped above, this cell spans 65 to 113.
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(218) = Messages.hnq Then
            _currentText = Messages.kbi
        Else
            _currentText = Messages.kbj
        End If

        textX = SharedState.PLeft + 114
        textY = _currentY - textSize.Height / 2
        ' Starts at 114; the 129 divider still crosses this row, so this cell is the usual 16
        ' wide.
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(219) = Messages.hnq Then
            _currentText = Messages.kbk
        Else
            _currentText = Messages.kbl
        End If

        textX = SharedState.PLeft + 130
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(220) = Messages.hnq Then
            _currentText = Messages.kbm
        Else
            _currentText = Messages.kbn
        End If

        textX = SharedState.PLeft + 146
        textY = _currentY - textSize.Height / 2
        ' The 161 divider ended above this row, so the cell starting at 146 runs to the right
        ' border.
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        _currentY = _currentY + 2.5
        g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        ' These dividers start at different recorded rows, and each runs down to the rule just
        ' drawn.
        g.DrawLine(linePen, SharedState.PLeft + 25, _startY, SharedState.PLeft + 25, _currentY)
        ' 129 ends with the Messages.jjp group, so the final row has no divider there.
        g.DrawLine(linePen, SharedState.PLeft + 129, _bottomOffset, SharedState.PLeft + 129, _currentY)
        g.DrawLine(linePen, SharedState.PLeft + 145, _blockStartY, SharedState.PLeft + 145, _currentY)

        _currentY = _currentY + 2.5

        _currentText = Messages.jjt()
        textX = SharedState.PLeft + 3
        textY = _currentY - textSize.Height / 2
        ' Messages.jjt forms a single-row group; with the 25 divider ended above, its label cell
        ' runs from PLeft to the 50 divider.
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(198) = Messages.hnq Then
            _currentText = Messages.jzj
        Else
            _currentText = Messages.jzk
        End If

        textSize = g.MeasureString(_currentText, textFont, 5000, strFormat)

        textX = SharedState.PLeft + 57.5 - textSize.Width / 2
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(221) = Messages.hnq Then
            _currentText = Messages.ªµ
        Else
            _currentText = Messages.kbo
        End If

        textX = SharedState.PLeft + 66
        textY = _currentY - textSize.Height / 2
        ' This cell spans 65 to 113; the next one starts at 114 and runs to the 161 divider, which
        ' covers only this last row.
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(222) = Messages.hnq Then
            _currentText = Messages.kbp
        Else
            _currentText = Messages.kbq
        End If

        textX = SharedState.PLeft + 114
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        _currentY = _currentY + 2.5
        g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        ' The 65 divider separates the marks from the options through every row, including the
        ' header.
        g.DrawLine(linePen, SharedState.PLeft + 65, _startY, SharedState.PLeft + 65, _currentY)
        g.DrawLine(linePen, SharedState.PLeft + 113, _bottomOffset, SharedState.PLeft + 113, _currentY)
        ' Covers only the last row, one 5-unit step.
        g.DrawLine(linePen, SharedState.PLeft + 161, _currentY - 5, SharedState.PLeft + 161, _currentY)

        _currentY = _currentY + 3

        _currentText = Messages.kbe
        textX = SharedState.PLeft + 3
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        _currentText = Messages.kbf
        textX = SharedState.PLeft + 3
        textY = _currentY + 4 - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        ' The second table's remarks, wrapped with the same three-line cap and 4-unit line spacing
        ' as the first.
        _currentText = SharedState.SyvovanSyosiki(61)
        _byteLimit = 84
        WrapTextToLines()
        If _lineCount > 3 Then
            _lineCount = 3
        End If

        For lineNo = 1 To _lineCount
            textX = SharedState.PLeft + 51
            textY = (_currentY + (4 * (lineNo - 1))) - textSize.Height / 2
            g.DrawString(_lineBuffer(lineNo - 1), textFont, Brushes.Black, textX, textY)
        Next lineNo

        linePen.Width = 0.3

        ' The same 11-unit step as the first table's remarks row, so both remark rows have the
        ' same height.
        _currentY = _currentY + 11
        g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        g.DrawLine(linePen, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
        g.DrawLine(linePen, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)
        linePen.Width = 0.1
        g.DrawLine(linePen, SharedState.PLeft + 50, _startY, SharedState.PLeft + 50, _currentY)


        '---------------------------------------------------------------------
        '　Ｗ21Ａ
        '---------------------------------------------------------------------

        fontSize = 9
        ' The third table follows the same pattern. Marks come from SyvovanSyosiki(223) to (229),
        ' options from (230) to (251), and remarks from (62).
        textFont.Dispose()
        textFont = New System.Drawing.Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)


        _currentY = _currentY + 7
        _currentText = Messages.kbr
        textSize = g.MeasureString(_currentText, textFont, 5000, strFormat)
        textX = SharedState.PLeft + 5
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)
        ' Released after the caption and rebuilt at 8 pt after the top rule, as in the second
        ' table.
        textFont.Dispose()


        linePen.Width = 0.3
        _currentY = _currentY + 3
        _startY = _currentY
        g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 2.5

        fontSize = 8
        textFont = New System.Drawing.Font(SharedState.InsatuFont, fontSize, FontStyle.Regular)


        _currentText = Messages.jih
        ' Re-measured at 8 pt for the same reason as in the second table: textSize still held the
        ' 9 pt caption size.
        textSize = g.MeasureString(_currentText, textFont, 5000, strFormat)
        textX = SharedState.PLeft + 12.5 - textSize.Width / 2
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        _currentText = Messages.jii
        textSize = g.MeasureString(_currentText, textFont, 5000, strFormat)
        textX = SharedState.PLeft + 37.5 - textSize.Width / 2
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        _currentText = Messages.jzt
        textSize = g.MeasureString(_currentText, textFont, 5000, strFormat)
        textX = SharedState.PLeft + 57.5 - textSize.Width / 2
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        _currentText = Messages.jij
        textSize = g.MeasureString(_currentText, textFont, 5000, strFormat)
        textX = SharedState.PLeft + 122.5 - textSize.Width / 2
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        linePen.Width = 0.1
        _currentY = _currentY + 2.5
        _bottomOffset = _currentY
        g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)
        _currentY = _currentY + 3

        ' This table adds a 10-unit column at the left, with text at PLeft + 1 and PLeft + 13; its
        ' divider at PLeft + 10 starts at _bottomOffset.
        _currentText = Messages.ªº
        textX = SharedState.PLeft + 1
        textY = _currentY - textSize.Height / 2
        ' This cell is left of the PLeft + 10 divider; the rules under the next rows start at 10
        ' or 25, so it spans three rows until the full-width rule.
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        _currentText = Messages.jjx
        textX = SharedState.PLeft + 13
        textY = _currentY - textSize.Height / 2
        ' The rule under this row starts at 10, so the Messages.jjx cell at 13 covers this row
        ' only.
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        _currentText = Messages.jjy
        textX = SharedState.PLeft + 28
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(223) = Messages.hnq Then
            _currentText = Messages.jzj
        Else
            _currentText = Messages.jzk
        End If

        textSize = g.MeasureString(_currentText, textFont, 5000, strFormat)
        textX = SharedState.PLeft + 57.5 - textSize.Width / 2
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(230) = Messages.hnq Then
            _currentText = Messages.kak
        Else
            _currentText = Messages.kal
        End If

        textX = SharedState.PLeft + 66
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(231) = Messages.hnq Then
            _currentText = Messages.kbs
        Else
            _currentText = Messages.kbt
        End If

        textX = SharedState.PLeft + 82
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(232) = Messages.hnq Then
            _currentText = Messages.kbu
        Else
            _currentText = Messages.kbv
        End If

        textX = SharedState.PLeft + 98
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)


        If SharedState.SyvovanSyosiki(233) = Messages.hnq Then
            _currentText = Messages.kbw
        Else
            _currentText = Messages.ªΈ
        End If

        textX = SharedState.PLeft + 114
        textY = _currentY - textSize.Height / 2
        ' Four options, 66 to 114; the cells from 129 on stay empty in this row.
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        _currentY = _currentY + 2.5
        ' The rule starts at PLeft + 10 so the leftmost cell stays merged with the rows below it.
        g.DrawLine(linePen, SharedState.PLeft + 10, _currentY, SharedState.PLeft + 180, _currentY)
        ' The next row's options at 66 and 98 span past 81 and 113, so these dividers stop here.
        g.DrawLine(linePen, SharedState.PLeft + 81, _bottomOffset, SharedState.PLeft + 81, _currentY)
        g.DrawLine(linePen, SharedState.PLeft + 113, _bottomOffset, SharedState.PLeft + 113, _currentY)
        _currentY = _currentY + 2.5

        _currentText = Messages.jka
        textX = SharedState.PLeft + 13
        textY = _currentY - textSize.Height / 2
        ' The rule under this row starts at 25, so the Messages.jka cell spans this row and the
        ' Messages.jkd row below it.
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        _currentText = Messages.jkb
        textX = SharedState.PLeft + 28
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(224) = Messages.hnq Then
            _currentText = Messages.jzj
        Else
            _currentText = Messages.jzk
        End If

        textSize = g.MeasureString(_currentText, textFont, 5000, strFormat)
        textX = SharedState.PLeft + 57.5 - textSize.Width / 2
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(234) = Messages.hnq Then
            _currentText = Messages.ªΉ
        Else
            _currentText = Messages.ªΊ
        End If

        textX = SharedState.PLeft + 66
        textY = _currentY - textSize.Height / 2
        ' The 81 divider stopped above this row, so this cell spans 65 to 97.
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(235) = Messages.hnq Then
            _currentText = Messages.ªΌ
        Else
            _currentText = Messages.ªΎ
        End If

        textX = SharedState.PLeft + 98
        textY = _currentY - textSize.Height / 2
        ' The 113 divider also stopped above, so this cell spans 97 to 129; the cells from 129 on
        ' are empty in this row.
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        _currentY = _currentY + 2.5
        ' Records this rule so the 81 and 113 dividers, absent from the Messages.jka row, start
        ' again from here.
        _blockStartY = _currentY
        ' The rule starts at PLeft + 25, so the cells to the left of it stay merged across rows.
        g.DrawLine(linePen, SharedState.PLeft + 25, _currentY, SharedState.PLeft + 180, _currentY)

        _currentY = _currentY + 2.5

        _currentText = Messages.jkd
        textX = SharedState.PLeft + 28
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(225) = Messages.hnq Then
            _currentText = Messages.jzj
        Else
            _currentText = Messages.jzk
        End If

        textSize = g.MeasureString(_currentText, textFont, 5000, strFormat)

        textX = SharedState.PLeft + 57.5 - textSize.Width / 2
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(236) = Messages.hnq Then
            _currentText = Messages.kak
        Else
            _currentText = Messages.kal
        End If

        textX = SharedState.PLeft + 66
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(237) = Messages.hnq Then
            _currentText = Messages.ªΏ
        Else
            _currentText = Messages.ªΐ
        End If

        textX = SharedState.PLeft + 82
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(238) = Messages.hnq Then
            _currentText = Messages.kbu
        Else
            _currentText = Messages.kbv
        End If

        textX = SharedState.PLeft + 98
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(239) = Messages.hnq Then
            _currentText = Messages.kbw
        Else
            _currentText = Messages.ªΈ
        End If

        textX = SharedState.PLeft + 114
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(240) = Messages.hnq Then
            _currentText = Messages.kaq
        Else
            _currentText = Messages.kar
        End If

        textX = SharedState.PLeft + 130
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)


        If SharedState.SyvovanSyosiki(241) = Messages.hnq Then
            _currentText = Messages.kbc
        Else
            _currentText = Messages.kbd
        End If

        textX = SharedState.PLeft + 146
        textY = _currentY - textSize.Height / 2
        ' Seven options, 66 to 146, in the row that closes the first left-column group.
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        ' This full-width rule closes the first left-column group; the next group starts with
        ' Messages.ipx.
        _currentY = _currentY + 2.5
        g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        ' The following rows use a wide cell from 82 to 114, so the 97 divider ends here and
        ' starts again only below _columnWidth.
        g.DrawLine(linePen, SharedState.PLeft + 97, _bottomOffset, SharedState.PLeft + 97, _currentY)

        _currentY = _currentY + 2.5

        _currentText = Messages.ipx
        textX = SharedState.PLeft + 3
        textY = _currentY - textSize.Height / 2
        ' Messages.ipx heads the second left-column group, which runs four rows down to the
        ' table's bottom rule.
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        _currentText = Messages.jkg
        textX = SharedState.PLeft + 13
        textY = _currentY - textSize.Height / 2
        ' The rule under this row starts at 25, so the Messages.jkg cell spans this row and the
        ' Messages.jki row.
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        _currentText = Messages.jjx
        textX = SharedState.PLeft + 28
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(226) = Messages.hnq Then
            _currentText = Messages.jzj
        Else
            _currentText = Messages.jzk
        End If

        textSize = g.MeasureString(_currentText, textFont, 5000, strFormat)
        textX = SharedState.PLeft + 57.5 - textSize.Width / 2
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(242) = Messages.hnq Then
            _currentText = Messages.ªΑ
        Else
            _currentText = Messages.ªΒ
        End If

        textX = SharedState.PLeft + 66
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(243) = Messages.hnq Then
            _currentText = Messages.ªΓ
        Else
            _currentText = Messages.ªΔ
        End If

        textX = SharedState.PLeft + 82
        textY = _currentY - textSize.Height / 2
        ' The 97 divider is absent from this row, so this cell spans 81 to 113.
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(244) = Messages.hnq Then
            _currentText = Messages.ªΕ
        Else
            _currentText = Messages.ªΖ
        End If

        textX = SharedState.PLeft + 114
        textY = _currentY - textSize.Height / 2
        ' Cells from 129 on are not written in this row.
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        _currentY = _currentY + 2.5
        g.DrawLine(linePen, SharedState.PLeft + 25, _currentY, SharedState.PLeft + 180, _currentY)

        _currentY = _currentY + 2.5

        _currentText = Messages.jki
        textX = SharedState.PLeft + 28
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(227) = Messages.hnq Then
            _currentText = Messages.jzj
        Else
            _currentText = Messages.jzk
        End If

        textSize = g.MeasureString(_currentText, textFont, 5000, strFormat)

        textX = SharedState.PLeft + 57.5 - textSize.Width / 2
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(245) = Messages.hnq Then
            _currentText = Messages.ªΑ
        Else
            _currentText = Messages.ªΒ
        End If

        textX = SharedState.PLeft + 66
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(246) = Messages.hnq Then
            _currentText = Messages.ªΓ
        Else
            _currentText = Messages.ªΔ
        End If

        textX = SharedState.PLeft + 82
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(247) = Messages.hnq Then
            _currentText = Messages.ªΕ
        Else
            _currentText = Messages.ªΖ
        End If

        textX = SharedState.PLeft + 114
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        _currentY = _currentY + 2.5
        ' _columnWidth holds a y position here. It records this rule so that the PLeft + 97
        ' divider later covers only the rows below it.
        _columnWidth = _currentY
        g.DrawLine(linePen, SharedState.PLeft + 10, _currentY, SharedState.PLeft + 180, _currentY)

        _currentY = _currentY + 2.5

        _currentText = Messages.jkj
        textX = SharedState.PLeft + 13
        textY = _currentY - textSize.Height / 2
        ' The rule under this row starts at 25, so the Messages.jkj cell spans this row and the
        ' Messages.ªΗ row.
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        _currentText = Messages.joy
        textX = SharedState.PLeft + 28
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(228) = Messages.hnq Then
            _currentText = Messages.jzj
        Else
            _currentText = Messages.jzk
        End If

        textSize = g.MeasureString(_currentText, textFont, 5000, strFormat)

        textX = SharedState.PLeft + 57.5 - textSize.Width / 2
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(248) = Messages.hnq Then
            _currentText = Messages.kbu
        Else
            _currentText = Messages.kbv
        End If

        textX = SharedState.PLeft + 66
        textY = _currentY - textSize.Height / 2
        ' The only option in this row; the other option cells stay empty.
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        _currentY = _currentY + 2.5
        g.DrawLine(linePen, SharedState.PLeft + 25, _currentY, SharedState.PLeft + 180, _currentY)

        _currentY = _currentY + 2.5

        _currentText = Messages.ªΗ
        textX = SharedState.PLeft + 28
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(229) = Messages.hnq Then
            _currentText = Messages.jzj
        Else
            _currentText = Messages.jzk
        End If

        textSize = g.MeasureString(_currentText, textFont, 5000, strFormat)

        textX = SharedState.PLeft + 57.5 - textSize.Width / 2
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(249) = Messages.hnq Then
            _currentText = Messages.kaq
        Else
            _currentText = Messages.kar
        End If


        textX = SharedState.PLeft + 66
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(250) = Messages.hnq Then
            _currentText = Messages.kba
        Else
            _currentText = Messages.kbb
        End If

        textX = SharedState.PLeft + 82
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        If SharedState.SyvovanSyosiki(251) = Messages.hnq Then
            _currentText = Messages.kbc
        Else
            _currentText = Messages.kbd
        End If

        textX = SharedState.PLeft + 98
        textY = _currentY - textSize.Height / 2
        ' Three options, 66 to 98, on the last option row of this table.
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        _currentY = _currentY + 2.5
        g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        ' Each divider starts at the y recorded for the first row that uses its column:
        ' _bottomOffset, _startY, _blockStartY or _columnWidth.
        g.DrawLine(linePen, SharedState.PLeft + 10, _bottomOffset, SharedState.PLeft + 10, _currentY)
        ' The 25 and 65 dividers run the full table height from _startY, header included.
        g.DrawLine(linePen, SharedState.PLeft + 25, _startY, SharedState.PLeft + 25, _currentY)
        g.DrawLine(linePen, SharedState.PLeft + 65, _startY, SharedState.PLeft + 65, _currentY)
        ' 81 and 113 restart at _blockStartY, the rule under the Messages.jka row; their earlier
        ' segments were drawn where those dividers stopped.
        g.DrawLine(linePen, SharedState.PLeft + 81, _blockStartY, SharedState.PLeft + 81, _currentY)
        g.DrawLine(linePen, SharedState.PLeft + 97, _columnWidth, SharedState.PLeft + 97, _currentY)
        g.DrawLine(linePen, SharedState.PLeft + 113, _blockStartY, SharedState.PLeft + 113, _currentY)
        g.DrawLine(linePen, SharedState.PLeft + 129, _bottomOffset, SharedState.PLeft + 129, _currentY)
        g.DrawLine(linePen, SharedState.PLeft + 145, _bottomOffset, SharedState.PLeft + 145, _currentY)
        g.DrawLine(linePen, SharedState.PLeft + 161, _bottomOffset, SharedState.PLeft + 161, _currentY)

        _currentY = _currentY + 3

        _currentText = Messages.kbe
        textX = SharedState.PLeft + 3
        textY = _currentY - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        _currentText = Messages.kbf
        textX = SharedState.PLeft + 3
        textY = _currentY + 4 - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Black, textX, textY)

        ' Remarks for this table come from SyvovanSyosiki(62); the earlier tables used (60) and
        ' (61).
        _currentText = SharedState.SyvovanSyosiki(62)
        _byteLimit = 84
        WrapTextToLines()
        If _lineCount > 3 Then
            _lineCount = 3
        End If

        For lineNo = 1 To _lineCount
            textX = SharedState.PLeft + 51
            textY = (_currentY + (4 * (lineNo - 1))) - textSize.Height / 2
            g.DrawString(_lineBuffer(lineNo - 1), textFont, Brushes.Black, textX, textY)
        Next lineNo

        linePen.Width = 0.3

        _currentY = _currentY + 11
        g.DrawLine(linePen, SharedState.PLeft, _currentY, SharedState.PLeft + 180, _currentY)

        g.DrawLine(linePen, SharedState.PLeft, _startY, SharedState.PLeft, _currentY)
        g.DrawLine(linePen, SharedState.PLeft + 180, _startY, SharedState.PLeft + 180, _currentY)
        linePen.Width = 0.1
        g.DrawLine(linePen, SharedState.PLeft + 50, _startY, SharedState.PLeft + 50, _currentY)

        ' Only the font, pen, brush and format created in this method are released; the Graphics
        ' object g is not disposed here.
        textFont.Dispose()
        linePen.Dispose()
        fillBrush.Dispose()
        strFormat.Dispose()

        ' Leaves before the handler; without it every finished page would also receive the notice.
        Exit Sub

' Reached only through the error trap. Shapes drawn before the failure stay on the page, so the
' notice is laid over a partly built report rather than replacing it.
exit_sub:
        ' 72 pt bold, drawn in silver so the notice stands out from the black report text.
        fontSize = 72
        ' Disposes the font that was current when the error occurred before the large notice font
        ' replaces it.
        textFont.Dispose()
        ' The notice uses the family named by Messages.ә rather than SharedState.InsatuFont, and
        ' bold instead of regular.
        textFont = New System.Drawing.Font(Messages.ә, fontSize, FontStyle.Bold)
        _currentText = Messages.iqx()
        ' Measured so the notice can be centred both across and down on a fixed point.
        textSize = g.MeasureString(_currentText, textFont, 5000, strFormat)

        ' Unlike everything above, x here is absolute and not offset by SharedState.PLeft; the
        ' notice is centred on x = 105. For example, a 120-wide string starts at 45.
        textX = 105 - textSize.Width / 2
        ' The vertical position is tied to PTop, not _currentY, so the notice lands in the same
        ' place however far the page had been drawn.
        textY = SharedState.PTop + 140 - textSize.Height / 2
        g.DrawString(_currentText, textFont, Brushes.Silver, textX, textY)
        textFont.Dispose()
        ' These disposals are repeated here because a jump to the handler skips the ones at the
        ' end of the normal path.
        linePen.Dispose()
        fillBrush.Dispose()
        strFormat.Dispose()

    End Sub


End Class
End Namespace
